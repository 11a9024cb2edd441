''' <summary>
''' Holds shared read-only values and constants used across the program: sentinel and range-limit
''' dates, date format strings, setting key names with their default values, and size and row
''' limits. DatabaseHelper.NullableDate returns NullDate in place of Nothing or DBNull, so code
''' reading those dates checks for NullDate rather than for Nothing.
''' </summary>
Public NotInheritable Class Constants
    Public Sub New()
    End Sub

#Region "Members"

    ''' <summary>
    ''' NullDate and MinDate hold the same value, so a real date equal to MinDate looks the same as
    ''' a NULL read through NullableDate.
    ''' </summary>
    Public Shared ReadOnly NullDate As Date = #1/1/1900#
    Public Shared ReadOnly MinDate As Date = #1/1/1900#
    Public Shared ReadOnly MaxDate As Date = #12/31/2070#
    ''' <summary>
    ''' The date picker range is narrower than MinDate to MaxDate on both ends.
    ''' </summary>
    Public Shared ReadOnly DatePickerMinDate As Date = #1/1/1950#
    Public Shared ReadOnly DatePickerMaxDate As Date = #12/31/2049#
    Public Shared ReadOnly WRBASEDATE As Date = #11/6/1949# 'Base date for WorkReport
    ''' <summary>
    ''' This is Nothing, not an empty string, so a check with Is Nothing matches it.
    ''' </summary>
    Public Const NullString As String = Nothing
    Public Const Unknown As String = "Unknown"

    Public Const ShortDateOnlyFormat As String = "MMM dd, yyyy"
    Public Const LongDateOnlyFormat As String = "MMMM dd, yyyy"
    Public Const UniversalDateFormat As String = "dd MMM yyyy"

    Public Const Use_Default_Printer As String = "Use Default Printer"

    ''' <summary>
    ''' The Obsolete attribute makes the compiler warn on each use and points callers to the
    ''' MachineSpecificSettings enumeration.
    ''' </summary>
    <Obsolete("Use MachineSpecificSettings Enumeration")>
    Public Const LedgerReceipt_PrinterName As String = "LedgerReceiptPrinterName"
    Public Const LedgerReceipt_IsZebraPrinter As String = "False"
    Public Const LedgerReceipt_ZebraPrinterSize As String = "2"
    Public Const LedgerReceipt_ZebraHasCutter As String = "False"
    <Obsolete("Use MachineSpecificSettings Enumeration")>
    Public Const LedgerReceipt_PrinterDriver As String = "PrinterDriver"
    Public Const LedgerReceipt_FontName As String = "Arial"

    <Obsolete("Use MachineSpecificSettings Enumeration")>
    Public Const Paycheck_PrinterName As String = "PaycheckPrinterName"
    Public Const Paycheck_FontName As String = "Arial"

    <Obsolete("Use MachineSpecificSettings Enumeration")>
    Public Const Letters_PrinterName As String = "LettersPrinterName"
    Public Const Letters_FontName As String = "Arial"

    ''' <summary>Constant utilized for MaxRow SELECT statements/Searches/ListBox populate...</summary>
    Public Const ROWCOUNT As Integer = 500
    Public Const MAX_DAYS As Integer = 90

    <Obsolete("Use MachineSpecificSettings Enumeration")>
    Public Const Default_Docs_Directory As String = "DefaultDocsDirectory"
    Public Const Do_Not_Show_Holiday_Images As String = "DoNotShowHolidayImages"
    Public Const Receptionist_Door_Controller_Commport As String = "Off"
    Public Const Receptionist_Door_Controller_Duration As String = "Off"
    Public Const CheckPrinter_Offset_X As String = "0"
    Public Const CheckPrinter_Offset_Y As String = "0"
    Public Const PDF_Max_FileSize As String = "PDF_Max_FileSize"
    ''' <summary>
    ''' 1024 * 1024 * 5 = 5,242,880 bytes. The product is computed as an Integer, far below
    ''' Integer.MaxValue, and then widened to Long.
    ''' </summary>
    Public Const PDF_Max_FileSize_Default As Long = 1024I * 1024 * 5
    Public Const TC_NewLine As String = vbCrLf
    Public Const GL_AR_Account As String = "GL_AR_Account"
    Public Const GL_PandL_Account As String = "GL_PandL_Account"
    Public Const GL_AP_Account As String = "GL_AP_Account"
    Public Const GL_PP_Account As String = "GL_PP_Account"

    ''' <summary>Character 30</summary>
    Public Const char30 As Char = ChrW(&H1E)
    ''' <summary>
    ''' This is a Long that holds Integer.MaxValue, which is 2,147,483,647.
    ''' </summary>
    Public Const PROBABILITY_ONE As Long = Integer.MaxValue

    Public Const Startup_Utilities As String = "Startup_Utilities"
#End Region

End Class
