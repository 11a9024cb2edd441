''' <summary>
''' Holds shared state and helpers for the whole program: an enum of record kinds, mutable shared
''' settings (data path, FTP host, port and credentials, user info), user-facing message texts, and
''' shared functions that build upload and error-report file names and open help. Other code assigns
''' the settings and reads them. Nothing here fills them in, so they must be set before they are
''' used. For example, CreateCenterErrorsFileName prefixes MyDataPath, which starts out empty.
''' </summary>
Friend NotInheritable Class IxreLioShared

    Public Enum RecType
        RECTYPE_SCHOOL_IS_SELECTED = 1
        RECTYPE_CHILD_IS_SELECTED = 2
        RECTYPE_COMPANY_CREDENTIAL = 3
        RECTYPE_FTP_CREDENTIAL = 4
        RECTYPE_LEGACY_CHILD_ID = 5
        RECTYPE_LEGACY_GUARDIAN_ID = 6
        RECTYPE_LEGACY_ID_DATA_SAVED = 7
        RECTYPE_PAPERWORK_DONE = 8
        RECTYPE_FP_ENROLLDATE = 9
    End Enum

    Friend Const EXTRA_ID As Integer = 2
    Friend Shared RegionSchoolList As New ComponentModel.BindingList(Of DataObjects.RegionSchool)
    Friend Shared ComputerName As String = String.Empty
    Friend Shared MyDataPath As String = String.Empty
    Friend Shared FTPHostName As String = String.Empty
    Friend Shared FTPDirectoryPath As String = String.Empty
    Friend Shared FTPPort As Integer = 0
    Friend Shared FTPCredentials As DataObjects.Credential
    Friend Shared MyVersion As String = String.Empty
    Friend Shared CompanyCredentials As DataObjects.Credential

    Friend Shared InstallationId As String = String.Empty
    Friend Shared ZalnevelUserInfoInstance As DataObjects.ZalnevelUserInfo
    Friend Shared ErrInstructions As String = "Helpful Hints…
The lines above represent all the errors that occurred during the last processing of this school.  When an error occurs for a given child record then that child’s record is Not added to the file.  It is very important that you fix these errors because your data transmission will Not be complete until all the errors are fixed.  In most cases you will simply need to supply the missing or invalid value in Zalnevel.

The data record for each child requires several fields for the child's guardian.  The guardian is determined to be the top-most relationship for the given child.  The program will use the guardian's top-most address and phone number.  It is very important therefore that you order the child relationships on the Child Information and Relationships screen accordingly.  Remember: if an error refers to the guardian it will always be the child's top-most relationship that is being referenced."
    Friend Shared ErrNoRecordsAdded As String = "THERE WERE NO RECORDS ADDED TO THE FILE.

Records with data errors are not added to the file."
    ''' <summary>
    ''' {0} takes the record count; ErrRecordsAdded1 covers the singular case.
    ''' </summary>
    Friend Shared ErrRecordsAdded As String = "THERE WERE {0} RECORDS ADDED TO THE FILE."
    Friend Shared ErrRecordsAdded1 As String = "THERE WAS 1 RECORD ADDED TO THE FILE."

    Friend Shared SpecialFoodProgramEnrollDate As New DataObjects.SpecialFPEnrollDate

    Friend Const ZalnevelNullDate As Date = #1/1/1900# 'this is how Zalnevel defaults NULL dates

    Friend Shared IxreLioProgramTrackingCatID As Integer = -1
    Friend Shared StartUpSchoolId As Integer = -1

    Friend Const EVENT_LOG_FORMAT As String = "Transmitted {0} IxreLio records for {1}. {2}"

    Friend Const MARQUEE_ANIMATION_SPEED As Integer = 14

    Friend Shared Function CreateUploadFtpFileName(ClientIdentifier As String) As String
        Dim id As Integer
        ' The identifier must be 4 or 5 characters and parse as an Integer, or the call throws.
        ' Integer.TryParse also accepts a leading sign, so "-123" passes.
        If ClientIdentifier.Length < 4 OrElse ClientIdentifier.Length > 5 OrElse Not Integer.TryParse(ClientIdentifier, id) Then
            Throw New ArgumentOutOfRangeException("ClientIdentifier")
        End If
        ' The name uses local time, so two calls in the same second give the same name.
        Dim dnow As DateTime = DateTime.Now
        ' The name is the identifier, a hyphen, then a four-digit year and a two-digit month, day,
        ' hour, minute and second. For example, identifier "1234" gives "1234-" followed by 14
        ' digits and ".xml".
        Return String.Format("{0}-{1}{2}{3}{4}{5}{6}.xml", ClientIdentifier, dnow.Year, dnow.Month.ToString("00"), dnow.Day.ToString("00"), dnow.Hour.ToString("00"), dnow.Minute.ToString("00"), dnow.Second.ToString("00"))
    End Function

    Friend Shared Function CreateCenterErrorsFileName(schoolId As Integer, centerName As String) As String
        Dim fileName As String = $"ERR-{centerName}{schoolId}.txt"
        Dim hyphen As Char = "-"c
        Dim period As Char = "."c
        Dim newFileName As String = String.Empty
        ' Only letters, digits, hyphens and periods are kept, so a center "Main St." with id 7
        ' gives "ERR-MainSt.7.txt". Char.IsLetter also keeps non-ASCII letters.
        For Each cha In fileName.ToCharArray()
            If Char.IsLetter(cha) OrElse Char.IsNumber(cha) OrElse cha = hyphen OrElse cha = period Then
                newFileName += cha
            End If
        Next
        ' The strings are joined directly, so MyDataPath must already end with a path separator.
        Return MyDataPath & newFileName
    End Function

    Friend Shared Function CleanPathPart(pathPart As String) As String
        If String.IsNullOrEmpty(pathPart) Then
            Return String.Empty
        Else
            ' Whitespace is trimmed before the slashes, so " /in/out\ " becomes "in/out", but "/ a
            ' /" becomes " a ".
            pathPart = pathPart.Trim()
            Dim trimVals() As Char = {"/"c, "\"c}
            pathPart = pathPart.TrimStart(trimVals)
            pathPart = pathPart.TrimEnd(trimVals)
            Return pathPart
        End If
    End Function


    Friend Shared Sub ShowHelp(formName As String)
        Dim URL_FORMAT As String = "https://support.example/desktop/en/search?query={0}"

        Try
            ' Passing a URL to Process.Start opens it with the default handler. Any failure is
            ' swallowed and replaced by a warning box.
            System.Diagnostics.Process.Start(String.Format(URL_FORMAT, formName))
        Catch ex As Exception

            MessageBox.Show("An unexpected error was encountered while launching the help link.",
                                "Help",
                                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

End Class
