''' <summary>
''' A form that copies legacy child and guardian IDs from the IxreLio web service into Zalnevel for
''' one school chosen from a filtered combo box. A button handler collects CX credentials and calls
''' StartImportProcess, which disables the UI and queues PerformConversionAsync on the thread pool.
''' That worker downloads children and guardians, builds `_mmChildData` and a sorted list of paired
''' child and guardian `ConversionMap` rows, and loads the Zalnevel people for `_schoolId`. It then
''' either shows the error on the UI thread or hands over to PerformConversionComplete, which
''' marshals itself onto the UI thread, binds and matches the pairs in the grid, and either writes a
''' test report file or saves through SaveMappedLegacyIDs. The fields are shared by the worker and
''' the UI thread, and each run rebuilds them in StartImportProcess.
''' </summary>
Public Class frmDataConversion

    ''' <summary>
    ''' School IDs passed by the caller; LoadSchools only lists schools whose ID appears in this
    ''' list.
    ''' </summary>
    Private _filteredSchoolIds As List(Of Integer)

    ''' <summary>
    ''' Stays -1 until a school is picked in cmbSchools, and IsSchoolSelected treats -1 as "no
    ''' selection".
    ''' </summary>
    Private _schoolId As Integer = -1     ' value is per Zalnevel saved school
    ''' <summary>
    ''' Schools already marked as done in the database; refreshed from StoredProcedures before a
    ''' skip or a real import, and checked again by SaveMappedLegacyIDs so the indicator is only
    ''' written once.
    ''' </summary>
    Private _listOfDoneSchools As New List(Of Integer)
    Private _isLoading As Boolean
    ''' <summary>
    ''' True for a test run; PerformConversionComplete then writes `_sbTesting` to a file instead of
    ''' saving, and StopProgressBar leaves btnNotepad enabled.
    ''' </summary>
    Private _isTesting As Boolean

    ''' <summary>
    ''' Collects the tab-separated report lines built from the FMT_ formats; it is recreated for
    ''' each test run.
    ''' </summary>
    Private _sbTesting As Text.StringBuilder        ' for testing only
    ''' <summary>
    ''' Emptied by GetCredentials before each run, so GetIxreLioRawData always requests a fresh
    ''' token.
    ''' </summary>
    Private _schoolAuthToken As String = String.Empty
    Private _mmSchoolUserName As String = String.Empty
    Private _mmSchoolPassword As String = String.Empty
    ''' <summary>
    ''' Built up by SaveMappedLegacyIDs for matched children that lack an external child or family
    ''' ID, and shown once the save finishes.
    ''' </summary>
    Private _silentSaveDataErrors As String = String.Empty
    ''' <summary>
    ''' Raw downloads from the web service. PerformConversionAsync joins them on ChildGuardianId.
    ''' </summary>
    Private _listOfChildren As List(Of jsonChild)
    Private _listOfGuardians As List(Of jsonGuardian)
    ''' <summary>
    ''' Set in the worker's catch; a non-empty value sends the run to ShowWebServiceError instead of
    ''' PerformConversionComplete.
    ''' </summary>
    Private _webServiceErrorDescription As String = String.Empty
    ''' <summary>
    ''' Zalnevel children of `_schoolId`, each with one guardian name and person ID; matched against
    ''' the web service children by name and birth date.
    ''' </summary>
    Private _listOfZalnevelPeople As List(Of DataObjects.ZalnevelChildConversionData)
    ''' <summary>
    ''' Keyed by the web service ChildId and holding only children with every required field set,
    ''' each with at most one guardian record.
    ''' </summary>
    Private _mmChildData As Dictionary(Of Integer, jsonChildData)
    ''' <summary>
    ''' Two entries per child in `_mmChildData`: RecType 0 for the child and RecType 1 for its
    ''' guardian. It is the grid's data source, so the matching loop edits the entries behind the
    ''' grid rows.
    ''' </summary>
    Private _conversionMap As List(Of ConversionMap)

    ''' <summary>
    ''' Groups a username, password and school token set together through the constructor.
    ''' </summary>
    Private Class MMSchoolCreds
        Public Username As String = String.Empty
        Public Password As String = String.Empty
        Public SchoolToken As String = String.Empty
        Public Sub New(user As String, pass As String, token As String)
            Username = user
            Password = pass
            SchoolToken = token
        End Sub
    End Class

    ''' <summary>
    ''' Row styles built in frmDataConversion_Load. The WHITE pair is used for every row after
    ''' binding, and the RED pair overwrites unmatched rows in RedHighlightResults.
    ''' </summary>
    Private STYLE_WHITE As New DataGridViewCellStyle()
    Private STYLE_WHITE_BOLD As New DataGridViewCellStyle()
    Private STYLE_RED As New DataGridViewCellStyle()
    Private STYLE_RED_BOLD As New DataGridViewCellStyle()

    ''' <summary>
    ''' Report lines start with a 1 or 0 flag and a tab, saying whether the child was matched. The
    ''' unmatched-child line is followed by an FMT_GUARDIANS line.
    ''' </summary>
    Private Const FMT_CHILD_NOT_FOUND = "0" & vbTab & "Child Not Found:" & vbTab & "{0}, {1}" & vbNewLine
    Private Const FMT_GUARDIANS = "0" & vbTab & "Guardians:" & vbTab & vbTab & "{0}" & " for Zalnevel Relationship: " & "{1}" & vbNewLine & vbNewLine
    ''' <summary>
    ''' Written for a matched child whose guardian did not match, and always followed by
    ''' FMT_GUARDIAN_NOT_FOUND.
    ''' </summary>
    Private Const FMT_CHILD_FOUND = "1" & vbTab & "Child Found:" & vbTab & vbTab & "{0}, {1}" & vbNewLine
    Private Const FMT_GUARDIAN_NOT_FOUND = "0" & vbTab & "Guardian Not Found:" & vbTab & "{0}" & " for Zalnevel Relationship: " & "{1}" & vbNewLine & vbNewLine

    Public Sub New(filteredSchoolIds As List(Of Integer))
        InitializeComponent()
        _filteredSchoolIds = filteredSchoolIds
    End Sub

    Private Sub frmDataConversion_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The progress bar and the action buttons stay hidden until btnInstructionsContinue_Click,
        ' so nothing can start before the instructions are dismissed.
        ProgBarTop.MarqueeAnimationSpeed = 0
        ProgBarTop.Visible = False

        btnSkipConversion.Visible = False
        btnTestImport.Visible = False
        btnNotepad.Visible = False
        btnNotepad.Enabled = False
        btnDoConversion.Visible = False
        Label3.Visible = False
        Label5.Visible = False
        Label4.Visible = False
        ' The wait labels sit on top of other controls; StartImportProcess shows them and
        ' StopProgressBar or the binding step hides them.
        lblWait1.BringToFront()
        lblWait2.BringToFront()

        ' MM name and birth date are shown to the left of the Zalnevel columns.
        GridView1.Columns("colMMName").DisplayIndex = 0
        GridView1.Columns("colMMDob").DisplayIndex = 1
        GridView1.Columns("colPCName").DisplayIndex = 2
        GridView1.Columns("colPCDob").DisplayIndex = 3

        ' Selection colours match the back colours, so selecting a row does not hide the white or
        ' pink pattern.
        STYLE_WHITE.BackColor = Color.White
        STYLE_WHITE.ForeColor = Color.Black
        STYLE_WHITE.SelectionBackColor = Color.White
        STYLE_WHITE.SelectionForeColor = Color.Black

        STYLE_WHITE_BOLD.BackColor = Color.White
        STYLE_WHITE_BOLD.ForeColor = Color.Black
        STYLE_WHITE_BOLD.Font = New Font(GridView1.Font, FontStyle.Bold)
        STYLE_WHITE_BOLD.SelectionBackColor = Color.White
        STYLE_WHITE_BOLD.SelectionForeColor = Color.Black

        STYLE_RED.BackColor = Color.LightPink
        STYLE_RED.ForeColor = Color.Black
        STYLE_RED.SelectionBackColor = Color.LightPink
        STYLE_RED.SelectionForeColor = Color.Black

        STYLE_RED_BOLD.BackColor = Color.LightPink
        STYLE_RED_BOLD.ForeColor = Color.Black
        STYLE_RED_BOLD.Font = New Font(GridView1.Font, FontStyle.Bold)
        STYLE_RED_BOLD.SelectionBackColor = Color.LightPink
        STYLE_RED_BOLD.SelectionForeColor = Color.Black

    End Sub

    Private Sub frmDataConversion_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        lblTopInfo.Text = "Retrieve form IxreLio servers the legacy IDs for Children and Guardians"
        ' Without school IDs, or with none of them present in RegionSchoolList, the form closes
        ' itself before the instructions panel appears.
        If _filteredSchoolIds Is Nothing OrElse _filteredSchoolIds.Count = 0 Then
            MessageBox.Show(Me, "Oops - you didn't give me any SchoolIDs", "Configuration Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Close()
            Exit Sub
        Else
            If Not LoadSchools(_filteredSchoolIds) Then

                MessageBox.Show(Me, "There are no Schools exposed to the current user or there are no Schools configured in Zalnevel.", "Configuration Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Close()
                Exit Sub
            End If
            Dim message As String = vbNewLine _
                    & "Purpose:" & vbNewLine & "Import existing Child and Guardian IDs from IxreLio to Zalnevel." & vbNewLine & vbNewLine _
                    & "Before You Begin:" & vbNewLine & "Know how to use IxreLio CX to acquire the login/password for each school." & vbNewLine & vbNewLine _
                    & "Important:" & vbNewLine & "Follow the instructions carefully to avoid duplicating records in IxreLio. Duplicate records are problematic and time consuming to remove."
            txtInstructions.Text = message
            ' The instructions panel is placed over GroupBox1 and the school list stays disabled
            ' until the user presses Continue.
            GroupBoxInstructions.Location = New Point(GroupBox1.Left, GroupBox1.Top)
            GroupBoxInstructions.Visible = True
            GroupBox1.Enabled = False
            btnInstructionsContinue.Focus()
            btnInstructionsContinue.Invalidate()
            btnInstructionsContinue.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' F1 opens the same help PDF as btnHelp, through ShowHelp.
    ''' </summary>
    Private Sub frmDataConversion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Locates the key pressed.
        If e.KeyCode = Keys.F1 Then
            ShowHelp()
        End If
    End Sub

    Private Sub btnSkipConversion_Click(sender As Object, e As EventArgs) Handles btnSkipConversion.Click
        ' Only marks the school as done; no data is downloaded or changed.
        If IsSchoolSelected("Skip This Center") Then
            Dim msgAreYouSure As String = "Are you really sure that there is no need to import Legacy IDs from the IxreLio System?"
            ' The done list is read fresh from the database. An already-done school goes straight
            ' to the "Value saved." message without a prompt, and answering No writes nothing and
            ' shows nothing.
            _listOfDoneSchools = StoredProcedures.GetLegacyIDSavedValues()
            Dim skipDone As Boolean
            If Not _listOfDoneSchools.Contains(_schoolId) Then
                Dim response As DialogResult = MessageBox.Show(Me, msgAreYouSure, "Skip This Center", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = Windows.Forms.DialogResult.Yes Then
                    Try
                        ' A database failure shows an error and leaves skipDone False, so the
                        ' success message is not shown.
                        StoredProcedures.SaveLegacyIDsSavedIndicator(_schoolId)
                        skipDone = True
                    Catch ex As Exception
                        MessageBox.Show(Me, "Unexpected error saving value to database.", "Skip This Center", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        skipDone = False
                    End Try
                End If
            Else
                skipDone = True
            End If
            If skipDone Then
                btnNotepad.Enabled = False
                MessageBox.Show(Me, "Value saved.", "Skip This Center", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pipeline as btnDoConversion_Click, but with `_isTesting` True, so
    ''' PerformConversionComplete writes a report file instead of saving IDs.
    ''' </summary>
    Private Sub btnTestImport_Click(sender As Object, e As EventArgs) Handles btnTestImport.Click
        If IsSchoolSelected("Test Import Process") Then
            ' GetCredentials returns False on cancel or on an empty username or password, and no
            ' run is started.
            If Not GetCredentials() Then
                Exit Sub
            End If
            ClearGrid()
            _isTesting = True
            ' A fresh builder per test run keeps a report from holding lines from an earlier run.
            _sbTesting = New Text.StringBuilder(6000)
            ClearGrid()

            StartImportProcess()

            ' will callback to PerformConversionComplete()
        End If
    End Sub

    ''' <summary>
    ''' A real import. A school already in the done list needs a Yes confirmation before the IDs are
    ''' imported again.
    ''' </summary>
    Private Sub btnDoConversion_Click(sender As Object, e As EventArgs) Handles btnDoConversion.Click
        If IsSchoolSelected("Import Existing IDs") Then
            If Not GetCredentials() Then
                Exit Sub
            End If
            _listOfDoneSchools = StoredProcedures.GetLegacyIDSavedValues()
            If _listOfDoneSchools.Contains(_schoolId) Then
                Dim msg As String = "This process has already been run for this school." & vbNewLine & vbNewLine & "Are you sure you want to do this again?"
                Dim response As DialogResult = MessageBox.Show(Me, msg, "Import Existing IDs", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            ClearGrid()
            _isTesting = False
            ' Cleared so that the error message shown after the save only covers this run.
            _silentSaveDataErrors = String.Empty

            btnNotepad.Enabled = False
            ClearGrid()

            StartImportProcess()

            ' will callback to PerformConversionComplete()
        End If
    End Sub

    ''' <summary>
    ''' Opens the test report whose path PerformConversionComplete stored in the button's Tag;
    ''' nothing happens when the Tag is empty or the file is missing.
    ''' </summary>
    Private Sub btnNotepad_Click(sender As Object, e As EventArgs) Handles btnNotepad.Click
        ' param: fn - Specify the name and location of the text file to open
        Dim fn As String = btnNotepad.Tag
        If Not String.IsNullOrEmpty(btnNotepad.Tag) Then
            If IO.File.Exists(fn) Then
                Try
                    ' Process.Start on a file path opens it with the program the shell associates
                    ' with that file type.
                    Process.Start(fn)
                Catch ex As Exception
                    MessageBox.Show(Me, "Unable to open file:" & vbNewLine & fn & vbNewLine & vbNewLine & ex.Message, "Show Import Test File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' Cancel is the result the caller sees when the user leaves through Exit.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Shows the credentials dialog for the school shown in cmbSchools and stores the entered
    ''' username and password for GetIxreLioRawData.
    ''' </summary>
    Private Function GetCredentials() As Boolean
        ' The token is cleared along with the credentials, which forces a new authentication with
        ' whatever was just entered.
        _mmSchoolUserName = String.Empty
        _mmSchoolPassword = String.Empty
        _schoolAuthToken = String.Empty
        Using f As New frmMMCxSchoolUserAndPass(cmbSchools.Text)
            f.ShowDialog(Me)
            If f.DialogResult = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            ' A dialog closed with any result other than Cancel but with an empty field still
            ' returns False.
            If f.UserName <> String.Empty AndAlso f.Password <> String.Empty Then
                _mmSchoolUserName = f.UserName
                _mmSchoolPassword = f.Password
                Return True
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Runs on the UI thread. It locks every control that could start another run or close the
    ''' form, because the work continues on a pool thread.
    ''' </summary>
    Private Sub StartImportProcess()
        ProgBarTop.Visible = True
        ProgBarTop.MarqueeAnimationSpeed = IxreLioShared.MARQUEE_ANIMATION_SPEED
        Label3.Enabled = False
        Label5.Enabled = False
        Label4.Enabled = False
        btnSkipConversion.Enabled = False
        btnTestImport.Enabled = False
        btnNotepad.Enabled = False
        btnDoConversion.Enabled = False
        btnHelp.Enabled = False
        btnExit.Enabled = False
        GroupBox1.Enabled = False
        lblWait1.Enabled = True
        lblWait2.Enabled = True
        lblWait1.Visible = True
        lblWait2.Visible = True

        ' New collections for each run. The worker fills them, and the grid later binds to
        ' `_conversionMap`.
        _mmChildData = New Dictionary(Of Integer, jsonChildData)(99)
        _conversionMap = New List(Of ConversionMap)

        ' From here on the work runs on a thread-pool thread; every path back to the UI goes
        ' through Invoke, either directly or inside PerformConversionComplete.
        Threading.ThreadPool.QueueUserWorkItem(AddressOf PerformConversionAsync)

    End Sub

    ''' <summary>
    ''' Worker-thread body. It downloads the data, filters the children, pairs each child with one
    ''' guardian, builds the two-row map per child and reads the Zalnevel people, all before any UI
    ''' is touched.
    ''' </summary>
    Private Sub PerformConversionAsync(state As Object)
        ' get MM data and build the conversion map and list of zalnevel people
        Try
            _webServiceErrorDescription = String.Empty
            ' Throws on failed authentication or on empty downloads; the catch below turns this
            ' into the error description.
            GetIxreLioRawData()

            For Each child As jsonChild In _listOfChildren
                ' Concatenating with "" turns Nothing into an empty string, so missing and empty
                ' values are both rejected. Children missing any of these fields are left out of
                ' the map entirely.
                If (child.ExternalChildId & "") <> "" Then
                    If (child.ExternalFamilyId & "") <> "" Then
                        ' Compares against the type's default value, so a child without a guardian
                        ' link is also skipped.
                        If child.ChildGuardianId <> Nothing Then
                            If (child.LastName & "") <> "" Then
                                If (child.FirstName & "") <> "" Then
                                    If (child.BirthDate & "") <> "" Then
                                        ' Dictionary.Add throws on a repeated ChildId; that
                                        ' exception ends the whole run through the catch below.
                                        _mmChildData.Add(child.ChildId, New jsonChildData(child))
                                        ' Takes the first guardian record with the child's
                                        ' ChildGuardianId that has a complete mother, father or
                                        ' alternate name pair. Each branch adds the same record
                                        ' and exits, so a child gets at most one guardian here.
                                        For Each g As jsonGuardian In _listOfGuardians
                                            If g.ChildGuardianId = child.ChildGuardianId Then
                                                ' mom?
                                                If (g.MotherFirstName & "") <> "" Then
                                                    If (g.MotherLastName & "") <> "" Then
                                                        _mmChildData(child.ChildId).AddGuardian(g)
                                                        Exit For
                                                    End If
                                                End If
                                                ' dad?
                                                If (g.FatherFirstName & "") <> "" Then
                                                    If (g.FatherLastName & "") <> "" Then
                                                        _mmChildData(child.ChildId).AddGuardian(g)
                                                        Exit For
                                                    End If
                                                End If
                                                ' alt person
                                                If (g.AlternateFirstName & "") <> "" Then
                                                    If (g.AlternateLastName & "") <> "" Then
                                                        _mmChildData(child.ChildId).AddGuardian(g)
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        Next
                                        ' A child without a usable guardian gets a placeholder
                                        ' whose mother name is "<missing>", so the matching loop
                                        ' always has a record to scan.
                                        If _mmChildData(child.ChildId).MMGuardians.Count = 0 Then
                                            Dim mg As New jsonGuardian
                                            mg.MotherFirstName = "<missing>"
                                            mg.MotherLastName = "<missing>"
                                            _mmChildData(child.ChildId).AddGuardian(mg)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' For each child, the RecType 0 entry carries the web service ID, name and birth date.
            ' The RecType 1 entry only shares the family and child keys until matching fills in
            ' the guardian.
            Dim cm As ConversionMap
            For Each id As Integer In _mmChildData.Keys
                cm = New ConversionMap
                cm.FamilyLastName = _mmChildData(id).MMChild.LastName & ""
                cm.MMFamilyId = _mmChildData(id).MMChild.ExternalFamilyId & ""
                cm.MMChildId = id
                ' RecType 0 becomes the "PC_row" and RecType 1 the "MM_row" in the pairing loops.
                cm.RecType = 0
                cm.MMId = _mmChildData(id).MMChild.ExternalChildId & ""
                cm.MMName = GetIxreLioName(_mmChildData(id))
                cm.MMDob = _mmChildData(id).MMChild.BirthDate & ""
                _conversionMap.Add(cm)

                cm = New ConversionMap
                cm.FamilyLastName = _mmChildData(id).MMChild.LastName & ""
                cm.MMFamilyId = _mmChildData(id).MMChild.ExternalFamilyId & ""
                cm.MMChildId = id
                cm.RecType = 1
                _conversionMap.Add(cm)

            Next
            ' The pairing loops in PerformConversionComplete and SaveMappedLegacyIDs rely on this
            ' order still placing each child's RecType 0 row directly before its RecType 1 row.
            _conversionMap.Sort()

            ' Also read on the worker thread, so the UI step has both sides loaded before it
            ' starts.
            _listOfZalnevelPeople = StoredProcedures.GetZalneVelPeopleForConversion(_schoolId)

        Catch ex As Exception
            ' The exception message is kept so the user sees the specific cause, such as a failed
            ' authentication or a failed download.
            _webServiceErrorDescription = "An unexpected error occurred while retrieving or processing data from the IxreLio servers." & vbNewLine & vbNewLine & ex.Message
        End Try
        ' Every failure in the try, including authentication and empty downloads from
        ' GetIxreLioRawData, ends here as a non-empty description. PerformConversionComplete
        ' therefore runs only after a full download.
        If _webServiceErrorDescription <> String.Empty Then
            ' MessageBox and control changes must run on the UI thread, so the error is shown
            ' through the delegate with Invoke.
            Invoke(ShowWebServiceErrorDel, New Object() {_webServiceErrorDescription})
        Else
            PerformConversionComplete()
        End If

    End Sub
    ''' <summary>
    ''' Delegate used by PerformConversionAsync to run ShowWebServiceError on the UI thread.
    ''' </summary>
    Private Delegate Sub DelegateShowWebServiceError(msg As String)
    Private ShowWebServiceErrorDel As New DelegateShowWebServiceError(AddressOf ShowWebServiceError)
    ''' <summary>
    ''' Re-enables the form before showing the error, so the user can retry with other credentials.
    ''' </summary>
    Private Sub ShowWebServiceError(msg As String)
        StopProgressBar()
        MessageBox.Show(Me, msg, "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' When called from the worker it re-posts itself to the UI thread and returns; the body below
    ''' always runs on the UI thread.
    ''' </summary>
    Private Sub PerformConversionComplete()

        ' Invoke blocks the worker until the UI-thread call finishes.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf PerformConversionComplete))
            Exit Sub
        End If

        ' Counts children matched to a Zalnevel child; used below to judge whether the credentials
        ' fit the selected school.
        Dim mappedChildCount As Integer
        Dim abortDueToNoData As Boolean = False
        ' Each empty source shows its own message; a run with no Zalnevel children can show that
        ' message alongside one of the others.
        If _listOfChildren.Count = 0 Then
            MessageBox.Show(Me, "Web service call to IxreLio servers was successful however no data was returned for Children.  Please check your username and password for this IxreLio CX center.", "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Error)
            abortDueToNoData = True
        End If
        If Not abortDueToNoData AndAlso _listOfGuardians.Count = 0 Then
            MessageBox.Show(Me, "Web service call to IxreLio servers was successful however no data was returned for Guardians.  Please check your username and password for this IxreLio CX center.", "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Error)
            abortDueToNoData = True
        End If
        If _listOfZalnevelPeople.Count = 0 Then
            MessageBox.Show(Me, "Web service call to IxreLio servers was successful however there are no Children configured in Zalnevel for this center.  Please recheck your School selection.", "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Error)
            abortDueToNoData = True
        End If
        ' Children can all be dropped by the field filter in PerformConversionAsync even when the
        ' download was not empty.
        If Not abortDueToNoData AndAlso _mmChildData.Count = 0 Then
            MessageBox.Show(Me, "Web service call to IxreLio servers was successful however there are no Children tp process. This could be because the data records are missing external IDs.", "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Error)
            abortDueToNoData = True
        End If

        If abortDueToNoData Then
            StopProgressBar()
            Exit Sub
        End If

        ' proceed
        Try
            ' Binding through a BindingSource makes each grid row's DataBoundItem the matching
            ' ConversionMap entry, so changes made to the entries below show in the grid after a
            ' refresh.
            Dim bs As New BindingSource()
            bs.DataSource = _conversionMap
            GridView1.DataSource = bs
            GridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' Steps 1 and 3 are bold and steps 2 and 4 plain, so rows 0, 1, 2, 3 come out bold,
            ' plain, bold, plain: every child row is bold and every guardian row plain.
            Dim styleStep As Integer = 1
            For Each row As DataGridViewRow In GridView1.Rows
                Select Case styleStep
                    Case 1
                        row.DefaultCellStyle = STYLE_WHITE_BOLD
                    Case 2
                        row.DefaultCellStyle = STYLE_WHITE
                    Case 3
                        row.DefaultCellStyle = STYLE_WHITE_BOLD
                    Case 4
                        row.DefaultCellStyle = STYLE_WHITE
                End Select
                styleStep += 1
                If styleStep = 5 Then styleStep = 1
            Next

            lblWait1.Visible = False
            lblWait2.Visible = False

            ' These hold the names from the last child and guardian examined, and are reused after
            ' the search for the grid text and the test report.
            Dim MM_childLast As String = String.Empty
            Dim MM_childFirst As String = String.Empty
            Dim MM_childDOB As Date
            Dim PC_guardianLast As String = String.Empty
            Dim PC_guardianFirst As String = String.Empty
            Dim MM_momLast As String = String.Empty
            Dim MM_momFirst As String = String.Empty
            Dim MM_dadLast As String = String.Empty
            Dim MM_dadFirst As String = String.Empty
            Dim MM_altLast As String = String.Empty
            Dim MM_altFirst As String = String.Empty

            ' Walks the pairs: row n is a child's RecType 0 entry and row n+1 its RecType 1 entry.
            For n As Integer = 0 To GridView1.RowCount - 1 Step 2
                Dim PC_row As ConversionMap = GridView1.Rows(n).DataBoundItem
                Dim MM_row As ConversionMap = GridView1.Rows(n + 1).DataBoundItem
                ' The external child ID on the child row is what ties the pair back to its
                ' `_mmChildData` entry.
                Dim MM_extId As String = PC_row.MMId

                ' Guardian names are reset per pair, so a child with no match reports empty
                ' guardian names.
                PC_guardianLast = String.Empty
                PC_guardianFirst = String.Empty
                MM_momLast = String.Empty
                MM_momFirst = String.Empty
                MM_dadLast = String.Empty
                MM_dadFirst = String.Empty
                MM_altLast = String.Empty
                MM_altFirst = String.Empty

                ' A linear scan over the keys for the entry whose ExternalChildId equals this
                ' row's MMId; only the first hit is used.
                For Each extId As Integer In _mmChildData.Keys
                    If _mmChildData(extId).MMChild.ExternalChildId = MM_extId Then
                        MM_childLast = _mmChildData(extId).MMChild.LastName.Trim()
                        MM_childFirst = _mmChildData(extId).MMChild.FirstName.Trim()
                        ' BirthDate is converted to a Date here, and that Date must equal the
                        ' Zalnevel ChildDob exactly for a match.
                        MM_childDOB = _mmChildData(extId).MMChild.BirthDate
                        ' Searches the Zalnevel people for the first name and birth date match
                        ' whose external ID passes IsExternalIDValid.
                        For Each PC_row2 As DataObjects.ZalnevelChildConversionData In _listOfZalnevelPeople
                            ' Matching compares last name and first name without regard to case,
                            ' plus the exact birth date. MM names are trimmed first; Zalnevel names
                            ' are compared as stored.
                            If MM_childLast.ToLower() = PC_row2.ChildLast.ToLower AndAlso
                               MM_childFirst.ToLower() = PC_row2.ChildFirst.ToLower AndAlso
                               MM_childDOB = PC_row2.ChildDob Then

                                ' A numeric external ID below 1 marks the row and keeps searching
                                ' the other Zalnevel people, since IsMapped stays False.
                                If IsExternalIDValid(MM_extId) Then

                                    ' found child matching record in zalnevel
                                    PC_row.PCName = (PC_row2.ChildLast & " " & PC_row2.ChildFirst).Trim
                                    ' Fixed yyyy-MM-dd text, e.g. 2015-03-07, so the dates in both
                                    ' columns read the same way.
                                    PC_row.PCDob = PC_row2.ChildDob.ToString("yyyy-MM-dd")
                                    PC_row.PCId = PC_row2.ChildSchoolID.ToString
                                    ' The child is counted as matched even if its guardian is not;
                                    ' the two rows of a pair are judged separately.
                                    PC_row.IsMapped = True
                                    mappedChildCount += 1
                                    ' now find the best guardian.
                                    PC_guardianLast = PC_row2.GuardianLast.Trim
                                    ' Each Zalnevel row carries exactly one guardian, and only
                                    ' that guardian is looked for among the web service names.
                                    PC_guardianFirst = PC_row2.GuardianFirst.Trim
                                    Dim PC_peopleId As Integer = PC_row2.GuardianPersonId

                                    ' cycle through the MM guardians
                                    For Each rr As jsonGuardian In _mmChildData(extId).MMGuardians

                                        ' The mother, father and alternate names are checked in
                                        ' that order. The first name match decides the row and
                                        ' exits the loop, even when its ID is missing or below 1.
                                        MM_momLast = (rr.MotherLastName & "").Trim()
                                        MM_momFirst = (rr.MotherFirstName & "").Trim()
                                        MM_dadLast = (rr.FatherLastName & "").Trim()
                                        MM_dadFirst = (rr.FatherFirstName & "").Trim()
                                        MM_altLast = (rr.AlternateLastName & "").Trim()
                                        MM_altFirst = (rr.AlternateFirstName & "").Trim()

                                        ' is mom
                                        If MM_momLast.ToLower() = PC_guardianLast.ToLower() AndAlso MM_momFirst.ToLower() = PC_guardianFirst.ToLower() Then
                                            ' A name match without an ID, or with a numeric ID
                                            ' below 1, only puts a marker into MMName. IsMapped
                                            ' stays False, so the guardian is not saved.
                                            If rr.ExternalMotherId <> String.Empty Then
                                                If IsExternalIDValid(rr.ExternalMotherId) Then
                                                    MM_row.PCName = PC_row2.GuardianLast & " " & PC_row2.GuardianFirst
                                                    MM_row.MMName = MM_momLast & " " & MM_momFirst
                                                    MM_row.MMId = rr.ExternalMotherId
                                                    MM_row.PCId = PC_peopleId.ToString
                                                    MM_row.IsMapped = True
                                                Else
                                                    MM_row.MMName = "<ExternalId less than 1>"
                                                End If
                                            Else
                                                MM_row.MMName = "<No ExternalId>"
                                            End If
                                            Exit For
                                        End If
                                        ' is dad?
                                        If Not MM_row.IsMapped AndAlso MM_dadLast.ToLower() = PC_guardianLast.ToLower() AndAlso MM_dadFirst.ToLower() = PC_guardianFirst.ToLower() Then
                                            ' Reached only when the mother's name did not match
                                            ' this record; the IsMapped test keeps an already
                                            ' matched row from being overwritten.
                                            If rr.ExternalFatherId <> String.Empty Then
                                                If IsExternalIDValid(rr.ExternalFatherId) Then
                                                    MM_row.PCName = PC_row2.GuardianLast & " " & PC_row2.GuardianFirst
                                                    MM_row.MMName = MM_dadLast & " " & MM_dadFirst
                                                    MM_row.MMId = rr.ExternalFatherId
                                                    MM_row.PCId = PC_peopleId.ToString
                                                    MM_row.IsMapped = True
                                                Else
                                                    MM_row.MMName = "<ExternalId less than 1>"
                                                End If
                                            Else
                                                MM_row.MMName = "<No ExternalId>"
                                            End If
                                            Exit For
                                        End If
                                        ' is alt?
                                        If Not MM_row.IsMapped AndAlso MM_altLast.ToLower() = PC_guardianLast.ToLower() AndAlso MM_altFirst.ToLower() = PC_guardianFirst.ToLower() Then
                                            ' Last of the three checks. If no name matches, MM_row
                                            ' stays unmatched and the name variables still hold
                                            ' this record's values.
                                            If rr.ExternalAlternateId <> String.Empty Then
                                                If IsExternalIDValid(rr.ExternalAlternateId) Then
                                                    MM_row.PCName = PC_row2.GuardianLast & " " & PC_row2.GuardianFirst
                                                    MM_row.MMName = MM_altLast & " " & MM_altFirst
                                                    MM_row.MMId = rr.ExternalAlternateId
                                                    MM_row.PCId = PC_peopleId.ToString()
                                                    MM_row.IsMapped = True
                                                Else
                                                    MM_row.MMName = "<ExternalId less than 1>"
                                                End If
                                            Else
                                                MM_row.MMName = "<No ExternalId>"
                                            End If
                                            Exit For
                                        End If
                                    Next
                                Else
                                    ' Marks the child row instead of matching it; the loop keeps
                                    ' searching, so a later Zalnevel person with the same name and
                                    ' birth date is still checked.
                                    PC_row.MMId = "<ExternalId less than 1>"
                                End If
                            End If
                            ' Stops at the first matched Zalnevel person, so duplicates in
                            ' Zalnevel never give two matches for one child.
                            If PC_row.IsMapped Then
                                Exit For    ' quit looking for a Zalnevel child name/dob match to current MM record
                            End If
                        Next
                        ' Leaves the key scan after the first entry with this external ID, whether
                        ' or not a Zalnevel person matched.
                        Exit For ' quit looking for the extid matching current PC record
                    End If
                Next

                ' For an unmatched child the guardian row is blanked, since there is no Zalnevel
                ' guardian to compare.
                If Not PC_row.IsMapped Then
                    PC_row.PCName = "<NotFound>"
                    MM_row.MMName = String.Empty
                    MM_row.PCName = String.Empty
                Else
                    ' A matched child with an unmatched guardian shows the Zalnevel guardian name
                    ' beside the web service guardian names, so the user can see why they differ.
                    If Not MM_row.IsMapped Then
                        MM_row.PCName = PC_guardianLast & " " & PC_guardianFirst
                        ' "<No ExternalId>" stays visible; otherwise the cell shows the list built
                        ' by GetMMGuardianStr.
                        If MM_row.MMName <> "<No ExternalId>" Then
                            MM_row.MMName = GetMMGuardianStr(MM_momLast,
                                                             MM_momFirst,
                                                             MM_dadLast,
                                                             MM_dadFirst,
                                                             MM_altLast,
                                                             MM_altFirst)
                        End If
                    End If
                End If

                ' Only problems go into the report. A pair where both rows matched adds no lines.
                If _isTesting Then
                    If Not PC_row.IsMapped Then
                        Dim mGuards As String = GetMMGuardianStr(MM_momLast,
                                                                 MM_momFirst,
                                                                 MM_dadLast,
                                                                 MM_dadFirst,
                                                                 MM_altLast,
                                                                 MM_altFirst)
                        ' The marker is appended to the birth date text, so the report says why a
                        ' child with a name and date match was still rejected.
                        If PC_row.MMId = "<ExternalId less than 1>" Then
                            _sbTesting.AppendFormat(FMT_CHILD_NOT_FOUND, MM_childLast & " " & MM_childFirst, MM_childDOB.ToString("yyyy-MM-dd") & " " & PC_row.MMId)
                        Else
                            _sbTesting.AppendFormat(FMT_CHILD_NOT_FOUND, MM_childLast & " " & MM_childFirst, MM_childDOB.ToString("yyyy-MM-dd"))
                        End If
                        _sbTesting.AppendFormat(FMT_GUARDIANS, mGuards, PC_guardianLast & " " & PC_guardianFirst)
                    Else
                        ' A matched child with a matched guardian writes nothing; only guardian
                        ' mismatches are reported.
                        If Not MM_row.IsMapped Then
                            Dim mGuards As String = String.Empty
                            ' Marker texts are reported as they are; otherwise the report lists
                            ' the guardian names from the web service.
                            If MM_row.MMName <> "<No ExternalId>" AndAlso MM_row.MMName <> "<ExternalId less than 1>" Then
                                mGuards = GetMMGuardianStr(MM_momLast,
                                                           MM_momFirst,
                                                           MM_dadLast,
                                                           MM_dadFirst,
                                                           MM_altLast,
                                                           MM_altFirst)
                            Else
                                mGuards = MM_row.MMName
                            End If
                            _sbTesting.AppendFormat(FMT_CHILD_FOUND, MM_childLast & " " & MM_childFirst, MM_childDOB.ToString("yyyy-MM-dd"))
                            _sbTesting.AppendFormat(FMT_GUARDIAN_NOT_FOUND, mGuards, PC_guardianLast & " " & PC_guardianFirst)
                        End If
                    End If
                End If

                ' The loop runs on the UI thread, so DoEvents after each pair lets the grid
                ' repaint while the matching proceeds.
                GridView1.Refresh()
                Application.DoEvents()
            Next
            GridView1.Refresh()
            Application.DoEvents()
            ' A test run ends here, with a report file and red highlighting, and nothing is
            ' written to the database.
            If _isTesting Then
                StopProgressBar()
                Dim fileHeader As String = cmbSchools.Text & vbNewLine & "School UserName: " & _mmSchoolUserName & vbNewLine & DateTime.Now & vbNewLine & vbNewLine
                ' The file goes to MyDataPath and is named after the school text and username, so
                ' a later test with the same pair overwrites it.
                Dim fileName As String = MyDataPath & cmbSchools.Text & "-" & _mmSchoolUserName & "-test.txt"
                btnNotepad.Tag = fileName

                Try
                    ' An empty report means every pair matched fully.
                    If _sbTesting.Length > 0 Then
                        IO.File.WriteAllText(fileName, fileHeader & _sbTesting.ToString())
                    Else
                        IO.File.WriteAllText(fileName, fileHeader & "All records were matched.")
                    End If
                    MessageBox.Show(Me, "Import Test file created:" & vbNewLine & vbNewLine & fileName, "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    btnNotepad.Enabled = True
                Catch ex As Exception
                    MessageBox.Show(Me, "Unexpected Error creating Import Test file:" & vbNewLine & vbNewLine & fileName, "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                ' Red highlighting is applied after the file is written, in either outcome of the
                ' write.
                RedHighlightResults()

            Else
                ' No matched children at all stops the save without asking.
                If mappedChildCount = 0 Then
                    StopProgressBar()
                    Dim m As String = "There were no children found in the IxreLio data for this Zalnevel school.  Please verify that the CX username and password that you used are really for this Zalnevel School."
                    MessageBox.Show(Me, m, "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ElseIf (mappedChildCount * 100) \ _mmChildData.Count < 10 Then
                    Dim m As String = "Less than 10% of the Child records in the IxreLio data were actually mapped to a Zalnevel Child record.  Are you really sure that you used the correct CX username and password for the selected Zalnevel School?"
                    Dim response As DialogResult = MessageBox.Show(Me, m, "Import Existing IDs", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    If response = Windows.Forms.DialogResult.No Then
                        StopProgressBar()
                        Exit Sub
                    End If
                    ' continue the save
                    SaveMappedLegacyIDs()
                Else
                    ' Also reached after a Yes in the branch above; answering No there returns
                    ' without saving.
                    SaveMappedLegacyIDs()
                End If

                ' Filled by SaveMappedLegacyIDs for children that matched but lack an external
                ' child or family ID. Those children are not saved.
                If _silentSaveDataErrors <> String.Empty Then
                    StopProgressBar()
                    MessageBox.Show(Me, "Some External IDs may not have been included in the Json raw data." & vbNewLine & vbNewLine & _silentSaveDataErrors, "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        Catch ex As Exception
            StopProgressBar()
            MessageBox.Show(Me, "Unexpected Error Saving the Legacy Ids." & vbNewLine & vbNewLine & ex.Message, "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Non-numeric IDs, including an empty string, count as valid; only numeric values below 1 are
    ''' rejected. For example, "abc" and "" give True, "12" gives True, and "0" and "-3" give False.
    ''' </summary>
    Private Function IsExternalIDValid(id As String) As Boolean
        Dim test As Integer
        ' TryParse fails for text that is not an integer, and the function then returns True.
        If Integer.TryParse(id, test) Then
            If test < 1 Then
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds the display list of web service guardian names, skipping any role whose first or last
    ''' name is empty.
    ''' </summary>
    Private Function GetMMGuardianStr(momL As String,
                                      momF As String,
                                      dadL As String,
                                      dadF As String,
                                      altL As String,
                                      altF As String) As String
        ' For example, mother "L M" plus alternate "L A" gives "L M, L A". Mother alone gives "L
        ' M, ", and the Trim and TrimEnd below reduce it to "L M".
        Dim s As String = String.Empty
        If (momL <> String.Empty) AndAlso (momF <> String.Empty) Then
            s = momL & " " & momF & ", "
        End If
        If (dadL <> String.Empty) AndAlso (dadF <> String.Empty) Then
            s &= dadL & " " & dadF & ", "
        End If
        If (altL <> String.Empty) AndAlso (altF <> String.Empty) Then
            s &= altL & " " & altF
        End If
        ' Trim removes the trailing space first, so TrimEnd can then reach the trailing comma.
        Return s.Trim.TrimEnd(",")
    End Function

    ''' <summary>
    ''' Undoes StartImportProcess; called on every path that ends a run, including errors.
    ''' </summary>
    Private Sub StopProgressBar()
        ProgBarTop.MarqueeAnimationSpeed = 0
        ProgBarTop.Visible = False
        Label3.Enabled = True
        Label5.Enabled = True
        Label4.Enabled = True
        btnSkipConversion.Enabled = True
        btnTestImport.Enabled = True
        ' After a test run the report button stays enabled; after an import it is disabled.
        If _isTesting Then
            btnNotepad.Enabled = True
        Else
            btnNotepad.Enabled = False
        End If

        btnDoConversion.Enabled = True
        btnHelp.Enabled = True
        btnExit.Enabled = True
        GroupBox1.Enabled = True
        lblWait1.Visible = False
        lblWait2.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the matched pairs. It merges them into the school's existing legacy ID records and
    ''' sets the done indicator for the school.
    ''' </summary>
    Private Sub SaveMappedLegacyIDs()
        ' Existing records are keyed by Zalnevel child school ID, so children saved before are
        ' updated rather than added again.
        Dim c As Dictionary(Of Integer, DataObjects.LegacyIDs) = StoredProcedures.GetLegacyChildIdValues(_schoolId)

        Dim PC_row As ConversionMap
        Dim MM_row As ConversionMap
        ' Uses the same two-row pairing as PerformConversionComplete, reading the bound entries
        ' back from the grid.
        For n As Integer = 0 To GridView1.RowCount - 1 Step 2
            PC_row = GridView1.Rows(n).DataBoundItem
            MM_row = GridView1.Rows(n + 1).DataBoundItem
            ' Only child rows with a Zalnevel match are saved; an unmatched child's pair is
            ' skipped, whatever its guardian row holds.
            If PC_row.IsMapped AndAlso Not String.IsNullOrEmpty(PC_row.PCId) Then
                ' PCId holds the Zalnevel child school ID as text and is converted to the Integer
                ' key here.
                If c.ContainsKey(PC_row.PCId) Then
                    'add to existing child record
                    If Not String.IsNullOrEmpty(MM_row.MMId) AndAlso Not String.IsNullOrEmpty(MM_row.PCId) Then
                        ' For an existing child record only the guardian IDs are replaced, and
                        ' only when the guardian row has both IDs.
                        c(PC_row.PCId).ZalneVelGuardianId = MM_row.PCId
                        c(PC_row.PCId).LegacyGuardianId = MM_row.MMId
                    End If
                Else
                    ' Add a new child record
                    If (PC_row.MMId & "") <> "" AndAlso (PC_row.MMFamilyId & "") <> "" Then
                        ' A new record needs both the external child ID and the family ID;
                        ' otherwise the child is named in `_silentSaveDataErrors` and not saved.
                        Dim r As New DataObjects.LegacyIDs()
                        r.LegacyChildId = PC_row.MMId
                        r.LegacyChildFamilyId = PC_row.MMFamilyId
                        If MM_row.IsMapped AndAlso Not String.IsNullOrEmpty(MM_row.PCId) Then
                            r.ZalneVelGuardianId = MM_row.PCId
                            r.LegacyGuardianId = MM_row.MMId
                        End If
                        ' The child's key comes from PCId, set from ChildSchoolID during matching.
                        c.Add(PC_row.PCId, r)
                    Else
                        ' Shown to the user by PerformConversionComplete after the save.
                        _silentSaveDataErrors &= "Missing ExternalChildID or ExternalFamilyId from IxreLio data for: " & PC_row.MMName & vbNewLine
                    End If
                End If
            End If
        Next

        ' Lets the UI repaint before the database call, which runs on the UI thread.
        Application.DoEvents()

        ' Saved the good data.
        StoredProcedures.SaveLegacyChildIdValues(_schoolId, c)
        ' Uses the done list read in btnDoConversion_Click, so a rerun does not write the
        ' indicator again.
        If Not _listOfDoneSchools.Contains(_schoolId) Then
            StoredProcedures.SaveLegacyIDsSavedIndicator(_schoolId)
        End If

        ' Unmatched rows turn pink after a save as well, so the user sees which rows were left
        ' out.
        RedHighlightResults()

        StopProgressBar()
        MessageBox.Show(Me, "All Done.", "Import Existing IDs", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Repaints unmatched rows in pink and keeps the bold/plain pattern of the binding step;
    ''' matched rows keep their white style.
    ''' </summary>
    Private Sub RedHighlightResults()
        ' The counter moves on for every row, matched or not, so row parity still picks bold for
        ' child rows.
        Dim n As Integer = 1
        For Each row As DataGridViewRow In GridView1.Rows
            Dim r As ConversionMap = row.DataBoundItem
            ' This test applies to child and guardian rows alike; a matched child with an
            ' unmatched guardian gives one white row and one pink row.
            If Not r.IsMapped Then
                Select Case n
                    Case 1
                        row.DefaultCellStyle = STYLE_RED_BOLD
                    Case 2
                        row.DefaultCellStyle = STYLE_RED
                    Case 3
                        row.DefaultCellStyle = STYLE_RED_BOLD
                    Case 4
                        row.DefaultCellStyle = STYLE_RED
                End Select

            End If
            n += 1
            If n = 5 Then n = 1
        Next
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It authenticates if needed, fetches both lists with the token,
    ''' and throws if either list comes back empty.
    ''' </summary>
    Private Sub GetIxreLioRawData()
        ' Perform th web service call to get the ixrelio child and guardian info.
        Dim mm As New JsonWebCalls()
        ' The token is always empty here, because GetCredentials clears it before each run.
        If _schoolAuthToken = String.Empty Then
            Dim authRes As JsonAuthResult = mm.GetToken(_mmSchoolUserName, _mmSchoolPassword)
            ' On failure the credentials are cleared and the exception ends the run in the catch
            ' of PerformConversionAsync.
            If Not authRes.IsAuthenticated Then
                ' Clearing the credentials means the user must enter them again through
                ' GetCredentials.
                _schoolAuthToken = String.Empty
                _mmSchoolUserName = String.Empty
                _mmSchoolPassword = String.Empty
                Throw New ApplicationException("Unable to authenticate on IxreLio web service.")
            End If
            _schoolAuthToken = authRes.Token
        End If
        ' Children and guardians are fetched with the same token, one call after the other.
        If _schoolAuthToken <> String.Empty Then
            _listOfChildren = mm.GetChildren(_schoolAuthToken)
            _listOfGuardians = mm.GetGuardians(_schoolAuthToken)
        End If
        ' Nothing and an empty list are treated the same, as a failed download.
        If _listOfChildren Is Nothing OrElse _listOfChildren.Count = 0 Then
            Throw New ApplicationException("Unable to download Children records from IxreLio web service.")
        End If
        If _listOfGuardians Is Nothing OrElse _listOfGuardians.Count = 0 Then
            Throw New ApplicationException("Unable to download Guardian records from IxreLio web service.")
        End If
    End Sub

    ''' <summary>
    ''' Last, first and middle names joined by spaces. Trim removes the edge spaces, so a missing
    ''' middle name leaves no trailing space.
    ''' </summary>
    Private Function GetIxreLioName(jc As jsonChildData) As String
        ' The concatenation turns Nothing name parts into empty text.
        Dim s As String = jc.MMChild.LastName & " " & jc.MMChild.FirstName & " " & jc.MMChild.MiddleName & ""
        Return s.Trim()
    End Function

    ''' <summary>
    ''' Fills cmbSchools from the shared RegionSchoolList, showing "region, school" text with the
    ''' school ID as the value. Returns False when no school passed the filter.
    ''' </summary>
    Private Function LoadSchools(filteredSchoolIds As List(Of Integer)) As Boolean
        ' The combo keeps the order of RegionSchoolList, and IDs that do not appear there are
        ' ignored.
        For Each rs As DataObjects.RegionSchool In RegionSchoolList
            If filteredSchoolIds.Contains(rs.SchoolID) Then
                cmbSchools.Items.Add(New DataObjects.ComboBoxItem(rs.RegionName & ", " & rs.SchoolName, rs.SchoolID, ""))
            End If
        Next
        cmbSchools.DisplayMember = "Description"
        cmbSchools.ValueMember = "ID"
        ' Adding items does not select one, so `_schoolId` stays -1 until the user picks a school.
        If cmbSchools.Items.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Keeps `_schoolId` in step with the combo; every action handler reads `_schoolId`, not the
    ''' combo.
    ''' </summary>
    Private Sub cmbSchools_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSchools.SelectedIndexChanged
        'This is the representation of the combobox item
        Dim cmbi As DataObjects.ComboBoxItem = cmbSchools.SelectedItem
        _schoolId = cmbi.ID
    End Sub

    ''' <summary>
    ''' Hides the instructions, unlocks the school list and shows the action buttons that
    ''' frmDataConversion_Load hid.
    ''' </summary>
    Private Sub btnInstructionsContinue_Click(sender As Object, e As EventArgs) Handles btnInstructionsContinue.Click
        GroupBoxInstructions.Visible = False
        ' Moves the panel back to its design-time spot after it was placed over GroupBox1.
        GroupBoxInstructions.Location = New Point(12, 474)   ' make ready for when it is invisible
        GroupBox1.Enabled = True
        btnSkipConversion.Visible = True
        btnNotepad.Visible = True
        btnTestImport.Visible = True
        btnDoConversion.Visible = True
        Label3.Visible = True
        Label5.Visible = True
        Label4.Visible = True
    End Sub

#Region " Helper Functions"

    ''' <summary>
    ''' Shows a warning titled with the calling button's text and returns False while no school is
    ''' chosen.
    ''' </summary>
    Private Function IsSchoolSelected(btnTxt As String) As Boolean
        If _schoolId = -1 Then
            Dim msg As String = "Please select a school from the Schools list Box."
            MessageBox.Show(Me, msg, btnTxt, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Detaches the grid and empties the map. StartImportProcess replaces `_conversionMap` anyway,
    ''' so the grid never shows rows from an earlier run.
    ''' </summary>
    Public Sub ClearGrid()
        ' The data source is only reset when rows are shown, i.e. after a completed run.
        If GridView1.Rows.Count > 0 Then
            GridView1.DataSource = Nothing
        End If
        If _conversionMap IsNot Nothing Then
            _conversionMap.Clear()
        End If
        GridView1.Refresh()
        ' Forces a repaint before the long-running steps that follow in the button handlers.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the help PDF from MyDataPath with the program associated with PDF files; failures are
    ''' shown to the user rather than thrown.
    ''' </summary>
    Private Sub ShowHelp()
        ' param: fn - Specify the name and location of the PDF file to open
        Dim fn As String = MyDataPath & "IxreLio-Reconcile-Family-Info.pdf"
        ' Process.Start throws when the file is missing or no program is registered for it, and
        ' the catch reports the path and the error text.
        Try
            Process.Start(fn)
        Catch ex As Exception
            MessageBox.Show(Me, "Unable to open file:" & vbNewLine & fn & vbNewLine & vbNewLine & ex.Message, "Show Help File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
