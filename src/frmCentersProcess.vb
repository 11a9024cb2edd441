' Lets the user pick which listed schools to process, then builds, uploads and logs IxreLio import
' data for each picked school on a thread-pool thread while the grid shows a status light for each
' one. LoadGridData copies the eligible schools into _regionSchoolProcessingList, which is both
' the grid's data source and the list the worker walks. btnProcess_Click checks legacy IDs,
' credentials and settings, posts tracking and asks for confirmation before queuing
' ProcessAllSchoolsAsync. That worker calls ProcessSchool for each selected school; ProcessSchool
' writes a per-school error file and calls UploadFile for every program that produced records.
' Every grid or control change made from the worker is marshalled back to the form thread with
' Invoke, and _isProcessing blocks closing the form while the worker runs.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Text
Imports Tamir.SharpSsh
Imports System.Threading
Imports System.Data.SqlClient
Imports System.IO
Imports Newtonsoft.Json
Imports System.Xml.Serialization

Friend NotInheritable Class frmCentersProcess

    ''' <summary>
    ''' True only while Load binds the grid, so Grid1_CurrentCellChanged ignores the cell changes
    ''' that binding causes.
    ''' </summary>
    Private _isLoading As Boolean
    Private _isClosing As Boolean

    ''' <summary>
    ''' Grid rows and worker input at once: the worker reads each item's Selected flag and writes
    ''' its status image and ID through ShowStatusIcon.
    ''' </summary>
    Private ReadOnly _regionSchoolProcessingList As New BindingList(Of DataObjects.RegionSchool)
    ''' <summary>
    ''' WithEvents so the transfer's start, progress and end events reach the handlers below; it is
    ''' set only for the length of one UploadFile call.
    ''' </summary>
    Private WithEvents _ftpTransfer As SecureFileTransfer
    Private WithEvents _tmr As System.Windows.Forms.Timer
    ''' <summary>
    ''' Set by _tmr_Tick and polled by UploadFile's wait loop.
    ''' </summary>
    Private _timeElapsed As Boolean
    ''' <summary>
    ''' Cleared when a run starts and set when any school ends red; ProcessAllSchoolsComplete uses
    ''' it to pick the closing message.
    ''' </summary>
    Private _processingErrors As Boolean
    ''' <summary>
    ''' True from the worker's start to its end; FormClosing cancels every close request while it is
    ''' set.
    ''' </summary>
    Private _isProcessing As Boolean


    ''' <summary>
    ''' Member names match the status light colours; ShowStatusIcon stores one in
    ''' RegionSchool.ProcessingStatusID, and a Red value makes a click on the status cell open that
    ''' school's error file.
    ''' </summary>
    Private Enum ProcessingStatus
        White
        Yellow
        Green
        Red
    End Enum

    Private Class ErrorDetail
        Public SchoolName As String
        Public ErrorText As String
        Public Sub New(ByVal schoolName As String, ByVal errortext As String)
            Me.SchoolName = schoolName
            Me.ErrorText = errortext
        End Sub
    End Class

    ''' <summary>
    ''' Typed delegates let Me.Invoke pass arguments in an object array whose length and order match
    ''' each target's parameters.
    ''' </summary>
    Private Delegate Sub DelegateOnTransferStart(ByVal totalBytes As Integer)
    Private Delegate Sub DelegateOnTransferProgress(ByVal transferredBytes As Integer)
    Private Delegate Sub DelegateShowStatusIcon(ByVal rs As DataObjects.RegionSchool, ByVal icon As String)
    Private OnTransferStartDel As New DelegateOnTransferStart(AddressOf OnTransferStart)
    Private OnTransferProgressDel As New DelegateOnTransferProgress(AddressOf OnTransferProgress)
    Private ShowStatusIconDel As New DelegateShowStatusIcon(AddressOf ShowStatusIcon)


    ''' <summary>
    ''' Cancelling here also stops the Exit button, since btnCancel_Click ends in Me.Close.
    ''' </summary>
    Private Sub frmCentersProcess_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If _isProcessing Then
            e.Cancel = True
        End If
    End Sub
    Private Sub frmCentersProcess_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        IxreLioShared.ShowHelp("frmIxreLioMain")
    End Sub
    Private Sub frmCentersProcess_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            IxreLioShared.ShowHelp("frmIxreLioMain")
        ElseIf e.KeyCode = Keys.I AndAlso e.Modifiers = (Keys.Alt Or Keys.Control) Then
            ShowImportLegacyIDsForAllSchools()
        End If
    End Sub
    Private Sub frmCenters_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no schools in the shared list the form closes before any grid set-up runs.
        If IxreLioShared.RegionSchoolList Is Nothing OrElse IxreLioShared.RegionSchoolList.Count < 1 Then
            MessageBox.Show(Me, "There are no Schools exposed to the current user or there are no Schools configured in Zalnevel.",
                         "Configuration Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Return
        End If
        _isLoading = True
        GridView1.DataSource = Nothing
        LoadGridData()
        _isLoading = False
    End Sub
    Private Sub frmCenters_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The top marquee bar runs only while a batch is queued; btnProcess_Click starts it and
        ' ProcessAllSchoolsComplete stops it.
        ProgBarTop.MarqueeAnimationSpeed = 0
        ProgBarTop.Visible = False
        ' Puts the first row's check box cell in focus so Space and the focus rectangle work at
        ' once.
        If GridView1.RowCount > 0 Then
            GridView1.Rows(0).Cells(GridView1.Columns.Item("colSelected").Index).Selected = True
            GridView1.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Binds the grid to a fresh copy of the eligible schools, or swaps the grid for an explanatory
    ''' label when none qualify.
    ''' </summary>
    Private Sub LoadGridData()
        Dim bs As New BindingSource

        colProcessingStatus.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        colSelected.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        '-- Set Display Order for columns in the grid.
        GridView1.Columns.Item("colDisplayRegion").DisplayIndex = 0
        GridView1.Columns.Item("colDisplaySchool").DisplayIndex = 1
        GridView1.Columns.Item("colProcessingStatus").DisplayIndex = 2
        GridView1.Columns.Item("colSelected").DisplayIndex = 3

        GridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' A school is listed only if it is marked Selected in the shared list and is either the
        ' startup school or the user is an IxreLio admin. For example, an admin with three
        ' selected schools sees all three, while other users see only the startup school.
        For Each item In IxreLioShared.RegionSchoolList
            If item.Selected Then
                If (item.SchoolID = IxreLioShared.StartUpSchoolId) OrElse IxreLioShared.ZalnevelUserInfoInstance.IsIxreLioAdmin Then
                    Dim rs As New DataObjects.RegionSchool
                    rs.RegionCode = item.RegionCode
                    rs.RegionName = item.RegionName
                    rs.SchoolID = item.SchoolID
                    rs.SchoolCode = item.SchoolCode
                    rs.SchoolName = item.SchoolName
                    rs.ProcessingStatus = My.Resources.LightWhite_16
                    ' Only the startup school carries its Selected flag across; the other copies
                    ' keep the value a new RegionSchool starts with, so the user picks them here.
                    If item.SchoolID = IxreLioShared.StartUpSchoolId Then
                        rs.Selected = item.Selected
                    End If
                    _regionSchoolProcessingList.Add(rs)
                End If

            End If
        Next
        ' The label takes the grid's size and place inside GroupBox1, and hiding btnProcess leaves
        ' Cancel as the only action.
        If _regionSchoolProcessingList.Count = 0 Then
            GridView1.Visible = False
            Dim newlabel As New Label
            newlabel.Parent = GroupBox1
            newlabel.Size = GridView1.Size
            newlabel.TextAlign = ContentAlignment.MiddleCenter
            newlabel.Text = "There are no centers selected for processing.  Please use the Configure Centers screen to select the centers that you will process on a regular basis."
            newlabel.Location = GridView1.Location
            newlabel.Visible = True
            Me.btnProcess.Visible = False
            Return
        End If

        '-- Set the original datasource to equal the module level variable.

        bs.DataSource = _regionSchoolProcessingList
        ' Going through a BindingSource lets changes to the list's items appear in the grid.
        GridView1.DataSource = bs

    End Sub
    ''' <summary>
    ''' EndEdit commits any pending check box edit first, so the loop reads the grid's latest
    ''' Selected values; the button is enabled as soon as one selected school is found.
    ''' </summary>
    Private Sub UpdateProcessBtnStatus()
        GridView1.EndEdit()
        For Each item In _regionSchoolProcessingList
            If item.Selected Then
                btnProcess.Enabled = True
                Return
            End If
        Next
        btnProcess.Enabled = False
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread and so reaches every control through Invoke. Each selected
    ''' school is shown yellow, processed, then shown red or green; unselected rows keep their
    ''' light.
    ''' </summary>
    Private Sub ProcessAllSchoolsAsync(ByVal state As Object)
        _isProcessing = True
        _processingErrors = False
        For Each rs In _regionSchoolProcessingList
            Dim args(1) As Object
            args(0) = rs
            If rs.Selected Then
                args(1) = "yellow"
                Me.Invoke(ShowStatusIconDel, args)
                ' ProcessSchool only ever returns Green or Red, so any other outcome counts as
                ' success here.
                If ProcessSchool(rs.SchoolID, rs.SchoolName) = ProcessingStatus.Red Then
                    args(1) = "red"
                    Me.Invoke(ShowStatusIconDel, args)
                    _processingErrors = True
                Else
                    args(1) = "green"
                    Me.Invoke(ShowStatusIconDel, args)
                End If

            End If
        Next
        ' Called before _isProcessing is cleared; its Invoke waits for the message box, so the
        ' form stays unclosable until the user dismisses it.
        ProcessAllSchoolsComplete()
        _isProcessing = False
    End Sub
    ''' <summary>
    ''' Builds and uploads one data set for each program suffix of the school and returns Red if any
    ''' program had errors or added no records, or if anything threw. The school's error file is
    ''' rebuilt from scratch on every call.
    ''' </summary>
    Private Function ProcessSchool(schoolId As Integer, schoolName As String) As frmCentersProcess.ProcessingStatus
        ' Starts as Green and is only ever changed to Red, so a single failing program marks the
        ' whole school.
        Dim returnValue As ProcessingStatus = ProcessingStatus.Green

        ' NOTE THAT ON THIS SCREEN WE ALWAYS PROCESS ALL PROGRAMS FOR THE SELECTED SCHOOLS

        ' The following variable contains program tracking descriptions.
        ' If a school has no MM program defined then the single entry will be empty.
        Dim programList As New List(Of String)

        Dim programNameForDisplays As String = String.Empty
        Dim countOfDefinedMmPrograms As Integer = 0
        Dim someErrors As Boolean

        ' Every failure inside is caught below, so one school's failure never stops the batch.
        Try
            '-- Remove any previous ERR file for this school for starters.
            DelPrevErrFile(schoolId, schoolName)

            ' programCatId is also handed to CreateData for each pass.
            Dim programCatId = StoredProcedures.GetIxreLioProgramTrackingCatId(schoolId)
            ' A value of -1 means the school has no IxreLio program category. The list
            ' then holds one empty entry, so the loop below makes one pass with no program
            ' suffix.
            If programCatId <> -1 Then
                ' Each suffix is stored with a leading "-"; for suffixes "A" and "B" the list
                ' becomes "-A", "-B", and the loop runs twice.
                Dim items = StoredProcedures.GetDefinedSchoolSuffixes(programCatId)
                For Each item In items
                    programList.Add("-" & item)
                    countOfDefinedMmPrograms += 1
                Next
                ' A category that exists but yields no suffixes is treated as an error for the
                ' whole school.
                If programList.Count < 1 Then
                    Throw New ApplicationException("Unable to retrieve the tracking item descriptions for the ""IxreLio Program"" tracking category that is defined for this school.")
                End If
            Else
                programList.Add("")
            End If

            ' An empty entry, the no-category case, gives one pass with no program name in
            ' messages.
            For Each trackItem In programList

                If trackItem <> String.Empty Then
                    ' "-A" becomes ": A", which follows the school name in error text. Replace
                    ' removes every "-", not just the leading one.
                    programNameForDisplays = ": " & trackItem.Replace("-", "") ' Remove the leading "-" that we place in programList.
                Else
                    programNameForDisplays = String.Empty
                End If

                ' A new IxreLioImportData for each program, so SchoolErrors and
                ' CountOfAddedRecords cover only this program.
                Dim md As New IxreLioImportData
                Dim importData = md.CreateData(schoolId, schoolName, programCatId, trackItem)

                ' Errors with some records added still upload those records below; the error file
                ' notes how many were added.
                If md.SchoolErrors.Length > 0 Then
                    Dim sb As New StringBuilder(md.SchoolErrors.Length + 1000)
                    someErrors = True
                    returnValue = ProcessingStatus.Red


                    sb.AppendLine(schoolName & programNameForDisplays)
                    ' The program name appears only when the school has defined programs.
                    If countOfDefinedMmPrograms > 0 Then
                        sb.Append("Errors for program" & programNameForDisplays & "..." & vbCrLf & vbCrLf & md.SchoolErrors.ToString)
                    Else
                        sb.Append("Errors..." & vbCrLf & vbCrLf & md.SchoolErrors.ToString)
                    End If

                    If md.CountOfAddedRecords = 0 Then
                        sb.Append(IxreLioShared.ErrNoRecordsAdded)
                        sb.AppendLine()
                    ElseIf md.CountOfAddedRecords = 1 Then
                        sb.Append(String.Format(IxreLioShared.ErrRecordsAdded1, md.CountOfAddedRecords))
                    Else
                        sb.Append(String.Format(IxreLioShared.ErrRecordsAdded, md.CountOfAddedRecords))
                    End If
                    sb.AppendLine()
                    sb.AppendLine()
                    sb.AppendLine()
                    AppendToErrFile(schoolId, schoolName, sb)


                ElseIf md.CountOfAddedRecords = 0 Then
                    ' No errors but nothing added still counts as a failure and gets its own error
                    ' entry.
                    Dim sb As New StringBuilder(300)
                    someErrors = True
                    returnValue = ProcessingStatus.Red

                    sb.AppendLine(schoolName & programNameForDisplays)
                    sb.AppendLine()
                    sb.Append(IxreLioShared.ErrNoRecordsAdded)
                    sb.AppendLine()
                    sb.AppendLine()
                    sb.AppendLine()
                    sb.AppendLine()
                    AppendToErrFile(schoolId, schoolName, sb)
                End If

                ' Upload and event log depend only on the record count, so a partly failed program
                ' is still sent.
                If md.CountOfAddedRecords > 0 Then

                    ' The same temp file name is used for every program and school, so each pass
                    ' overwrites the previous pass's data before uploading it.
                    Dim tempFilePath = IxreLioShared.MyDataPath & "ixreLioTempData.txt"
                    Dim ser As New XmlSerializer(importData.GetType)
                    Using tw As TextWriter = New StreamWriter(tempFilePath)
                        ser.Serialize(tw, importData)
                        tw.Flush()
                        tw.Close()
                    End Using
                    ' UploadFile is given a FileInfo built from the path just written.
                    Dim fi As New FileInfo(tempFilePath)
                    UploadFile(fi)
                    Dim messageOutcome As String = String.Empty
                    ' The event log entry says whether records were skipped, using the same
                    ' SchoolErrors check as above.
                    If md.SchoolErrors.Length > 0 Then
                        messageOutcome = "Some records were skipped due to processing errors!"
                    Else
                        messageOutcome = "All records were processed successfully."
                    End If
                    Dim message As String = String.Format(IxreLioShared.EVENT_LOG_FORMAT, md.CountOfAddedRecords, schoolName, messageOutcome)
                    StoredProcedures.WriteEventLog(schoolId, message)
                Else
                    Dim messageOutcome As String = "No records were added to the file!"
                    Dim message As String = String.Format(IxreLioShared.EVENT_LOG_FORMAT, 0, schoolName, messageOutcome)
                    StoredProcedures.WriteEventLog(schoolId, message)
                End If
            Next
            ' The instructions are appended once per school, after all program entries.
            If someErrors Then
                AppendToErrFile(schoolId, schoolName, IxreLioShared.ErrInstructions)
            End If

        Catch ex As Exception
            ' NOTE that we do not throw a fatal ecxption here because the app is running
            ' in batch mode.  Just record the error and continue.
            returnValue = ProcessingStatus.Red

            ' programNameForDisplays still holds the program being worked on when the exception
            ' arose, or is empty if it arose before the loop.
            Dim sb As New StringBuilder(ex.Message.Length + 1000)
            sb.AppendLine(schoolName & programNameForDisplays)
            sb.AppendLine()
            sb.AppendLine("Unable to transmit data for this school.")
            sb.AppendLine()
            sb.Append(ex.ToString)
            sb.AppendLine()

            AppendToErrFile(schoolId, schoolName, sb)
        End Try
        Return returnValue
    End Function
    ''' <summary>
    ''' Any exception is discarded, so a file that cannot be deleted leaves old entries to which new
    ''' ones are appended.
    ''' </summary>
    Private Sub DelPrevErrFile(schoolId As Integer, schoolName As String)
        Try
            Dim fileName = IxreLioShared.CreateCenterErrorsFileName(schoolId, schoolName)
            If File.Exists(fileName) Then
                File.Delete(fileName)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Both overloads build the file name from school ID and name exactly as ShowErrFile does, and
    ''' discard any exception so error logging never ends a run.
    ''' </summary>
    Private Sub AppendToErrFile(schoolId As Integer, schoolName As String, sb As StringBuilder)
        Try
            Dim fileName = IxreLioShared.CreateCenterErrorsFileName(schoolId, schoolName)
            File.AppendAllText(fileName, sb.ToString)
        Catch
        End Try
    End Sub
    Private Sub AppendToErrFile(schoolId As Integer, schoolName As String, msg As String)
        Try
            Dim fileName = IxreLioShared.CreateCenterErrorsFileName(schoolId, schoolName)
            File.AppendAllText(fileName, msg)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the worker thread and re-enters itself on the form thread. Once processing ends,
    ''' Process stays disabled and Cancel becomes Exit.
    ''' </summary>
    Private Sub ProcessAllSchoolsComplete()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf ProcessAllSchoolsComplete))
        Else
            ProgBarTop.MarqueeAnimationSpeed = 0
            ProgBarTop.Visible = False
            btnProcess.Enabled = False
            btnCancel.Text = "Exit"
            btnCancel.Image = My.Resources.ExitForm_24
            btnCancel.Enabled = True
            ' _processingErrors is cleared when each run starts, so this reports this run only.
            If _processingErrors Then
                ' picError and lblError stay visible after a failed run to point the user to the
                ' red icons.
                Dim msg = "Unexpected errors occurred." & vbCrLf & vbCrLf &
                          "Centers with red icons may not have processed at all or may have only partially processed!"
                MessageBox.Show(Me, msg, "Process Schools", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                picError.Visible = True
                lblError.Visible = True
            Else
                MessageBox.Show(Me, "All Done." & vbCrLf & vbCrLf &
                                "Please check your email in a few minutes for the IxreLio response.",
                             "Process Schools", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Process.Start hands the path to the system to open with the program linked to its file type;
    ''' any failure, such as a file that was never written, is shown rather than thrown.
    ''' </summary>
    Private Sub ShowErrFile(schoolId As Integer, schoolName As String)

        Dim errFile = IxreLioShared.CreateCenterErrorsFileName(schoolId, schoolName)
        Try
            Process.Start(errFile)
        Catch ex As Exception
            MessageBox.Show(Me, "Unable to open: " & errFile & vbCrLf & vbCrLf & ex.Message,
                         "Show Error File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Called from the worker thread during UploadFile, so it marshals itself onto the form thread.
    ''' </summary>
    Private Sub ShowFtpProgBar()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf ShowFtpProgBar))
        Else
            lblProgress.Text = "Transferring..."
            lblProgress.Visible = True
            ProgBar1.Value = 0
            ProgBar1.Visible = True
            Me.Refresh()
        End If
    End Sub
    Private Sub HideFtpProgBar()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf HideFtpProgBar))
        Else
            lblProgress.Visible = False
            ProgBar1.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Sends one file over secure FTP under a name built from the company identifier, then waits
    ''' for the one-second timer before returning.
    ''' </summary>
    Private Sub UploadFile(localFile As FileInfo)
        Dim companyId = IxreLioShared.CompanyCredentials.Identifier
        Dim ftpId = IxreLioShared.FTPCredentials.Identifier
        Dim ftpPw = IxreLioShared.FTPCredentials.Credential

        Dim uploadedFileName = IxreLioShared.CreateUploadFtpFileName(companyId)
        ShowFtpProgBar()
        Try
            ' putFile raises the transfer events while it runs, and the handlers below forward
            ' them to the progress bar.
            _ftpTransfer = New SecureFileTransfer(IxreLioShared.FTPHostName, IxreLioShared.FTPPort, ftpId, ftpPw)
            _ftpTransfer.putFile(localFile.FullName, IxreLioShared.FTPDirectoryPath & "/" & uploadedFileName)
            ' Cleared before the timer starts so the wait loop cannot exit early on a value left
            ' from an earlier upload.
            _timeElapsed = False
            If _tmr Is Nothing Then
                _tmr = New System.Windows.Forms.Timer
            End If
            ' The loop below spins until _tmr_Tick sets _timeElapsed, so each upload ends at least
            ' about one second after putFile returns.
            _tmr.Interval = 1000
            ' Gives this worker thread its message queue first; under Mono a timer started on a
            ' thread without one never ticks.
            Application.DoEvents()
            _tmr.Start()
            While (Not _timeElapsed)
                Application.DoEvents()
            End While
        Catch ex As Exception
            ' Rethrowing leaves the exception to ProcessSchool's handler, which marks the school
            ' red.
            Throw
        Finally
            HideFtpProgBar()
            ' The connection is closed and the field cleared even when putFile throws, so each
            ' upload opens a new connection.
            _ftpTransfer?.CloseConnection()
            _ftpTransfer = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Transfer events arrive on the uploading thread; the Nothing check drops any event raised
    ''' after UploadFile has released the transfer.
    ''' </summary>
    Private Sub _ftpTransfer_onTransferStart(source As String, destination As String, transferredBytes As Integer, totalBytes As Integer, message As String) Handles _ftpTransfer.onTransferStart
        If _ftpTransfer IsNot Nothing Then
            Dim args(0) As Object
            args(0) = totalBytes
            Me.Invoke(OnTransferStartDel, args)
        End If
    End Sub
    ''' <summary>
    ''' Sizes the bar to the byte count of the file so progress values map directly onto it.
    ''' </summary>
    Private Sub OnTransferStart(ByVal totalBytes As Integer)
        ProgBar1.Minimum = 0
        ProgBar1.Maximum = totalBytes
    End Sub
    Private Sub _ftpTransfer_onTransferProgress(source As String, destination As String, transferredBytes As Integer, totalBytes As Integer, message As String) Handles _ftpTransfer.onTransferProgress
        If _ftpTransfer IsNot Nothing Then
            Dim args(0) As Object
            args(0) = transferredBytes
            Me.Invoke(OnTransferProgressDel, args)
        End If
    End Sub
    ''' <summary>
    ''' Refresh repaints right away, since the form thread may be kept busy by Invoke calls.
    ''' </summary>
    Private Sub OnTransferProgress(ByVal transferredBytes As Integer)
        ProgBar1.Value = transferredBytes
        ProgBar1.Refresh()
        lblProgress.Refresh()
    End Sub
    Private Sub _ftpTransfer_onTransferEnd(source As String, destination As String, transferredBytes As Integer, totalBytes As Integer, message As String) Handles _ftpTransfer.onTransferEnd
        If _ftpTransfer IsNot Nothing Then
            Me.Invoke(New MethodInvoker(AddressOf OnTransferEnd))
        End If
    End Sub
    Private Sub OnTransferEnd()
        lblProgress.Text = "Transfer complete!"
    End Sub
    ''' <summary>
    ''' Maps a colour word to both the image the grid shows and the ProcessingStatusID that mouse
    ''' clicks test; any other word changes nothing.
    ''' </summary>
    Private Sub ShowStatusIcon(rs As DataObjects.RegionSchool, icon As String)

        ' The BeginEdit and EndEdit pair around the change makes the grid take the new image when
        ' Refresh repaints.
        GridView1.BeginEdit(False)
        Select Case icon
            Case "white"
                rs.ProcessingStatus = My.Resources.LightWhite_16
                rs.ProcessingStatusID = ProcessingStatus.White
            Case "yellow"
                rs.ProcessingStatus = My.Resources.LightYellow_16
                rs.ProcessingStatusID = ProcessingStatus.Yellow
            Case "green"
                rs.ProcessingStatus = My.Resources.LightGreen_16
                rs.ProcessingStatusID = ProcessingStatus.Green
            Case "red"
                rs.ProcessingStatus = My.Resources.LightRed_16
                rs.ProcessingStatusID = ProcessingStatus.Red
        End Select
        GridView1.EndEdit()
        GridView1.Refresh()
    End Sub
    ''' <summary>
    ''' Stops after one tick so each upload waits for one interval only.
    ''' </summary>
    Private Sub _tmr_Tick(sender As Object, e As EventArgs) Handles _tmr.Tick
        _timeElapsed = True
        _tmr.Stop()
    End Sub


#Region "GridView1 Events"

    ''' <summary>
    ''' When the grid has focus, draws the current cell in full plus a dotted focus rectangle.
    ''' </summary>
    Private Sub Grid1_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles GridView1.CellPainting
        If GridView1.Focused AndAlso
            e.ColumnIndex = GridView1.CurrentCell.ColumnIndex AndAlso
            e.RowIndex = GridView1.CurrentCell.RowIndex Then

            ' The rectangle is shrunk by one pixel in width and height so it lies inside the cell;
            ' Handled stops the default painting from drawing over it.
            e.Paint(e.CellBounds,
            DataGridViewPaintParts.Border Or
            DataGridViewPaintParts.Background Or
            DataGridViewPaintParts.SelectionBackground Or
            DataGridViewPaintParts.ContentBackground Or
            DataGridViewPaintParts.ContentForeground)

            '-- Calculate the rectangle.
            Dim r As New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 1, e.CellBounds.Height - 1)
            '-- Draw the focus rectangle.
            ControlPaint.DrawFocusRectangle(e.Graphics, r)
            e.Handled = True

        End If
    End Sub
    Private Sub Grid1_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridView1.CurrentCellChanged
        ' Skipped while binding or closing, when cell changes come from code, not the user.
        If _isLoading OrElse _isClosing Then
            Return
        End If

        '-- Force Non-Current Columns to Advance when one is Selected
        '-- This is recommended by MS Dot Net Knowledge Base Article
        '-- AROP801407, and implemented by the developers as a way
        '-- to resolve a strange behavior with the DataGridView control
        '-- where some events (Column Changed) aren't processed for
        '-- NON-current columns.
        Try
            ' The keystrokes go through SendKeys, so they act on whatever control has focus when
            ' they are processed.
            Dim idx As Integer = GridView1.CurrentCellAddress.X
            If idx = 21 Then
                System.Windows.Forms.SendKeys.Send("{Right 3}")
            ElseIf idx = 22 Then
                System.Windows.Forms.SendKeys.Send("{Right 2}")
            ElseIf idx = 24 Then
                System.Windows.Forms.SendKeys.Send("{Right 1}")
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' A mouse press on a red status light opens that school's error file; a press anywhere else in
    ''' a row, outside the check box band, toggles that school's selection.
    ''' </summary>
    Private Sub Grid1_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles GridView1.CellMouseDown
        If e.ColumnIndex = colProcessingStatus.Index AndAlso e.RowIndex > -1 Then
            Dim rs As DataObjects.RegionSchool = CType(GridView1.Rows(e.RowIndex).DataBoundItem, DataObjects.RegionSchool)
            ' Returning here keeps the click from also toggling the row.
            If rs.ProcessingStatusID = ProcessingStatus.Red Then
                ShowErrFile(rs.SchoolID, rs.SchoolName)
                Return
            End If
        End If

        ' e.X is measured from the cell's left edge. Clicks from 28 to 40 pixels in colSelected
        ' do not toggle here. That band is the middle of the 70-pixel colSelected column,
        ' where the centred check box is, and clicks on the box itself are left to
        ' CellContentClick.
        If (e.X <= 27) OrElse (e.X >= 41) OrElse e.ColumnIndex <> colSelected.Index Then
            If e.RowIndex > -1 Then
                ' Committing any edit first keeps the grid from writing a pending check box value
                ' over the toggle below.
                GridView1.EndEdit()
                Dim rs As DataObjects.RegionSchool = CType(GridView1.Rows(e.RowIndex).DataBoundItem, DataObjects.RegionSchool)
                rs.Selected = Not rs.Selected
                Application.DoEvents()
                UpdateProcessBtnStatus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles clicks on the check box itself: marking the cell dirty and ending the edit commits
    ''' the new value to the bound item at once, not when the cell loses focus.
    ''' </summary>
    Private Sub Grid1_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles GridView1.CellContentClick
        If e.RowIndex = -1 Then
            Return
        End If
        If TypeOf (GridView1.Columns(e.ColumnIndex)) Is DataGridViewCheckBoxColumn Then
            If GridView1.Columns(e.ColumnIndex).Name = "colSelected" Then
                GridView1.NotifyCurrentCellDirty(True)
                GridView1.EndEdit()
                GridView1.UpdateCellValue(e.ColumnIndex, e.RowIndex)
                UpdateProcessBtnStatus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Space toggles the current row like a click; Tab jumps straight to the Process button rather
    ''' than moving between cells.
    ''' </summary>
    Private Sub Grid1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GridView1.KeyDown
        If GridView1.CurrentRow.Index > -1 Then
            If e.KeyCode = Keys.Space Then
                e.Handled = True
                GridView1.EndEdit()
                Dim rs As DataObjects.RegionSchool = CType(GridView1.CurrentRow.DataBoundItem, DataObjects.RegionSchool)
                rs.Selected = Not rs.Selected
                UpdateProcessBtnStatus()
            ElseIf e.KeyCode = Keys.Tab Then
                e.Handled = True
                GridView1.EndEdit()
                btnProcess.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the binding error and sets ThrowException to False so the grid carries on instead of
    ''' raising it.
    ''' </summary>
    Private Sub GridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles GridView1.DataError
        MsgBox(e.Exception.Message)
        e.ThrowException = False
    End Sub

#End Region

#Region "Button Events"

    ''' <summary>
    ''' While a batch runs, FormClosing cancels this close.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Takes every school in the grid, whatever its Selected state.
    ''' </summary>
    Private Sub ShowImportLegacyIDsForAllSchools()
        Dim lst As New List(Of Integer)
        For Each item In _regionSchoolProcessingList
            lst.Add(item.SchoolID)
        Next
        Using frm As New frmDataConversion(lst)
            frm.ShowDialog(Me)
        End Using
    End Sub
    ''' <summary>
    ''' Returns True after showing the import dialog for any selected school whose ID is not in the
    ''' saved list; the caller then stops, so the user must press Process again after the import.
    ''' </summary>
    Private Function DoWeNeedToImportLegacyIDs() As Boolean

        ' Get a list of those schools that have had their legacy IDs imported.
        Dim importedSchoolIds = StoredProcedures.GetLegacyIDSavedValues()

        ' Get a list of the selected schools.
        Dim selectedSchoolIds As New List(Of Integer)
        For Each item In _regionSchoolProcessingList
            If item.Selected Then
                If Not importedSchoolIds.Contains(item.SchoolID) Then
                    selectedSchoolIds.Add(item.SchoolID)
                End If
            End If

        Next
        If selectedSchoolIds.Count > 0 Then
            Using frm As New frmDataConversion(selectedSchoolIds)
                frm.ShowDialog(Me)
            End Using
            Return True
        Else
            Return False
        End If


    End Function
    ''' <summary>
    ''' Checks run in order, legacy IDs, company credentials, FTP credentials, FTP settings and then
    ''' tracking, and the first failure stops the click. Only the confirmation at the end queues the
    ''' worker.
    ''' </summary>
    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click

        '-- Test for a very rare condition.  It should never happen that a center
        '-- is selected to be processed, but has not had its legacy IDs imported.
        '-- However, this condition could occur if a bug exists in the config code
        '-- or if the user performs a very unusual series of operations.
        If DoWeNeedToImportLegacyIDs() Then
            Return
        End If

        ' Both buttons stay disabled from here until a check fails, the user declines, or the
        ' worker finishes.
        btnProcess.Enabled = False
        btnCancel.Enabled = False

        '-- Make sure all credentials have already been set.
        Dim companyId = IxreLioShared.CompanyCredentials.Identifier
        Dim companyPw = IxreLioShared.CompanyCredentials.Credential
        If companyId = String.Empty OrElse companyPw = String.Empty Then
            MessageBox.Show(Me, "The Company Credentials have not been set." & vbCrLf & vbCrLf &
                         "Use the Configure Centers screen to set these values.",
                         "Ftp Transfer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnProcess.Enabled = False
            btnCancel.Enabled = True
            Return
        End If

        Dim ftpId = IxreLioShared.FTPCredentials.Identifier
        Dim ftpPw = IxreLioShared.FTPCredentials.Credential
        If ftpId = String.Empty OrElse ftpPw = String.Empty Then
            MessageBox.Show(Me, "The FTP Credentials have not been set." & vbCrLf & vbCrLf &
                         "Use the Configure Centers screen to set these values.",
                         "Ftp Transfer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnProcess.Enabled = False
            btnCancel.Enabled = True
            Return
        End If

        If (IxreLioShared.FTPHostName = String.Empty) OrElse (IxreLioShared.FTPDirectoryPath = String.Empty) Then
            MessageBox.Show(Me, "The FTP settings are missing from the IxreLio.exe.config file." & vbCrLf & vbCrLf &
                         "The settings are: FTPHostAddress and FTPDirectoryPath",
                         "Ftp Transfer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnProcess.Enabled = False
            btnCancel.Enabled = True
            Return
        End If

        ' The tracking ID is the first eight characters of the installation ID's text with hyphens
        ' removed; for example, text "12345678-9abc-..." gives "12345678" and so 12345678.
        If Not ExtraTracking.PostExtraTrackingRecord(CInt(IxreLioShared.InstallationId.ToString.Replace("-", "").Substring(0, 8)),
                                                2,
                                                IxreLioShared.StartUpSchoolId,
                                                IxreLioShared.ZalnevelUserInfoInstance.UserName,
                                                "", "", IxreLioShared.MyVersion) Then
            Dim msg = ExtraTracking.AccessDeniedMessage
            MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        Dim logTrackAction = 17 ' Export Info for IxreLio
        ExtraTracking.LogToZalnevel(0, 0, logTrackAction, IxreLioShared.ZalnevelUserInfoInstance.UserId, IxreLioShared.StartUpSchoolId, "Exported information  [" & IxreLioShared.ZalnevelUserInfoInstance.UserName & "]", DatabaseHelper.GetConnectionString)

        Dim answer = MessageBox.Show(Me, "You are about to export information about some particular schools." _
                                     & vbCrLf & vbCrLf & "Are you sure?", "Export", MessageBoxButtons.YesNo)

        ' Only an explicit No restores the buttons; any other answer starts the batch.
        If answer <> Windows.Forms.DialogResult.No Then
            ProgBarTop.Visible = True
            ProgBarTop.MarqueeAnimationSpeed = IxreLioShared.MARQUEE_ANIMATION_SPEED
            ' The worker sets _isProcessing itself once it starts.
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf ProcessAllSchoolsAsync))
        Else
            btnProcess.Enabled = True
            btnCancel.Enabled = True
        End If
    End Sub


#End Region

End Class
