' Sets up a dialog over the shared RegionSchoolList and two shared credential objects. On load it
' builds each school's display ID, binds the grid to that list and copies the stored client and
' ftp credentials into the text boxes. Mouse clicks, Space and the header check box all flip
' Selected on the bound school objects, then bring chkAll and the count label back in line.
' FormClosing then either writes everything through StoredProcedures or restores each object's
' AsLoaded values. The buttons set the closing flags and DialogResult before calling Close, so
' FormClosing can tell which path to take.
Imports DataObjects

''' <summary>
''' Dialog for choosing the schools that take part in a IxreLio program and for editing the client
''' and ftp credentials. Changes go to the store only when the form closes through Exit; every other
''' way of closing rolls the shared objects back to their loaded values.
''' </summary>
Friend NotInheritable Class frmCentersConfig

    ''' <summary>
    ''' True only while Load runs, so that grid events raised by data binding do nothing.
    ''' </summary>
    Private _isLoading As Boolean
    ''' <summary>
    ''' Set by both buttons and cleared when closing fails; together with _isLoading it silences
    ''' CurrentCellChanged.
    ''' </summary>
    Private _isClosing As Boolean
    ''' <summary>
    ''' When True, a change to chkAll counts as a user click and is applied to every school.
    ''' Handlers set it False around their own chkAll.Checked updates so that showing the grid state
    ''' does not overwrite every row.
    ''' </summary>
    Private _isCheckingAll As Boolean = True
    ''' <summary>
    ''' Set True only by btnExit; FormClosing saves only when this is True and DialogResult is OK.
    ''' </summary>
    Private _isSaving As Boolean
    
    Private Const _heightWithDatePicker As Integer = 513
    Private Const _heightWithoutDatePicker As Integer = 476

#Region "Form Events"

    Private Sub frmCentersConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Close is called from Load, so Return is needed to skip the rest of the setup.
        If RegionSchoolList Is Nothing OrElse RegionSchoolList.Count < 1 Then
            MessageBox.Show(Me, "There are no Schools exposed to the current user or there are no Schools configured in Zalnevel.", "Configuration Required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Return
        End If

        ' Binding the grid raises CurrentCellChanged; this flag keeps that handler from sending
        ' keys during load.
        _isLoading = True

        GridView1.DataSource = Nothing
        LoadGridData()

        chkAll.Checked = AreAllSelected()
        CountSelected()

        ' The picker allows dates from ZalnevelNullDate up to seven days after today.
        dtEnrollmentDate.Value = ZalnevelNullDate
        dtEnrollmentDate.MinDate = ZalnevelNullDate
        dtEnrollmentDate.MaxDate = Date.Today.AddDays(7)

        ' The picker is shown and enabled only when a stored enrollment date later than the null
        ' date exists. Otherwise the form shrinks to the shorter height.
        If SpecialFoodProgramEnrollDate.FPEnrollDate > ZalnevelNullDate Then
            Me.Height = _heightWithDatePicker
            dtEnrollmentDate.Enabled = True
            dtEnrollmentDate.Value = SpecialFoodProgramEnrollDate.FPEnrollDate
        Else
            Me.Height = _heightWithoutDatePicker
            dtEnrollmentDate.Enabled = False
        End If

        _isLoading = False
    End Sub

    Private Sub frmCentersConfig_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Puts the current cell on the first row's selection column.
        GridView1.Rows(0).Cells(GridView1.Columns("colSelected").Index).Selected = True
        GridView1.Refresh()

        PositionCheckAllCheckBox()
    End Sub

    Private Sub frmCentersConfig_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Both tests are needed because only btnExit sets them. Cancel, the title-bar close
            ' button or any other close takes the rollback path.
            If _isSaving AndAlso DialogResult = DialogResult.OK Then
                SaveValues()
            Else
                RollbackUnsavedChanges()
            End If
        Catch ex As Exception
            ' e.Cancel is never set, so the form still closes after this message, with Cancel as
            ' its result.
            DialogResult = DialogResult.Cancel
            MessageBox.Show(Me, "Error in frmCentersConfig_FormClosing: " & ControlChars.NewLine & ControlChars.NewLine & ex.Message, "IxreLio Program", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _isClosing = False
        End Try
    End Sub

    Private Sub frmCentersConfig_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ShowHelp("frmIxreLioMain")
    End Sub
    
    Private Sub frmCentersConfig_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ShowHelp("frmIxreLioMain")
        ElseIf (e.Control Or e.Alt) AndAlso e.KeyCode = Keys.I Then
            If dtEnrollmentDate.Enabled Then
                Me.Height = _heightWithoutDatePicker
                dtEnrollmentDate.Enabled = False
            Else
                Me.Height = _heightWithDatePicker
                dtEnrollmentDate.Enabled = True
            End If
        End If
    End Sub

#End Region

#Region "Load/Save Data"

    Private Sub LoadGridData()
        For Each school As RegionSchool In RegionSchoolList
            ' A display ID is built only when it is empty, so schools that already have one keep
            ' it.
            If school.IxreLioDisplaySchoolID = String.Empty Then
                Dim suffixString As String = String.Empty
                '   --  Set IxreLioDisplaySchool ID
                Dim IxreLioTrackingProgID As Integer = StoredProcedures.GetIxreLioProgramTrackingCatId(school.SchoolID)
                ' -1 means the school has no tracking category, so the plain IxreLio school ID is
                ' used. With suffixes "A" and "B", suffixString becomes "-A-B" and ID 123 is shown
                ' as "123 (-A-B)".
                If IxreLioTrackingProgID <> -1 Then  
                    Dim suffixList As List(Of String) = StoredProcedures.GetDefinedSchoolSuffixes(IxreLioTrackingProgID)

                    For Each suffix As String In suffixList
                        suffixString &= "-" & suffix
                    Next

                    If suffixString <> String.Empty Then
                        school.IxreLioDisplaySchoolID = school.IxreLioSchoolID & " (" & suffixString & ")"
                    Else
                        school.IxreLioDisplaySchoolID = school.IxreLioSchoolID
                    End If
                Else
                    school.IxreLioDisplaySchoolID = school.IxreLioSchoolID
                End If
            End If
        Next school

        ' The grid binds to the shared list itself, so toggling a row changes the same
        ' RegionSchool objects that SaveValues stores and RollbackUnsavedChanges restores.
        Dim bsrcRegionsAndSchools As New BindingSource
        bsrcRegionsAndSchools.DataSource = RegionSchoolList
        GridView1.DataSource = bsrcRegionsAndSchools


        GridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        GridView1.Columns("colIxreLioDisplaySchoolID").DisplayIndex = 0
        GridView1.Columns("colDisplayRegion").DisplayIndex = 1
        GridView1.Columns("colDisplaySchool").DisplayIndex = 2
        GridView1.Columns("colSelected").DisplayIndex = 3

        ' Making the grid the parent lets PositionCheckAllCheckBox place chkAll in grid
        ' coordinates, over the column header.
        chkAll.Parent = GridView1

        lblTopInfo.Text = "Select each school that participates in a IxreLio program."

        ' The credentials go into shared objects; RollbackUnsavedChanges restores them from their
        ' AsLoaded fields.
        CompanyCredentials = StoredProcedures.GetCredential(RecType.RECTYPE_COMPANY_CREDENTIAL)
        txtUserName.Text = CompanyCredentials.Identifier
        txtPassword.Text = CompanyCredentials.Credential

        FTPCredentials = StoredProcedures.GetCredential(RecType.RECTYPE_FTP_CREDENTIAL)
        txtFtpUserName.Text = FTPCredentials.Identifier
        txtFtpPassword.Text = FTPCredentials.Credential

    End Sub

    Private Sub SaveValues()
        ' Commits any pending cell edit so the last toggle is included in the saved selections.
        GridView1.EndEdit()
        StoredProcedures.SaveSchoolIsSelectedValues(RegionSchoolList)

        ' Each value is trimmed, shown back in its text box, copied into the credential object and
        ' then saved.
        txtUserName.Text = txtUserName.Text.Trim
        txtPassword.Text = txtPassword.Text.Trim
        CompanyCredentials.Identifier = txtUserName.Text
        CompanyCredentials.Credential = txtPassword.Text
        StoredProcedures.SaveCredentials(RecType.RECTYPE_COMPANY_CREDENTIAL, CompanyCredentials)

        txtFtpUserName.Text = txtFtpUserName.Text.Trim
        txtFtpPassword.Text = txtFtpPassword.Text.Trim
        FTPCredentials.Identifier = txtFtpUserName.Text
        FTPCredentials.Credential = txtFtpPassword.Text
        StoredProcedures.SaveCredentials(RecType.RECTYPE_FTP_CREDENTIAL, FTPCredentials)

        ' The date is written only while the picker is enabled; afterwards the stored date is read
        ' back.
        If dtEnrollmentDate.Enabled Then
            SpecialFoodProgramEnrollDate.FPEnrollDate = dtEnrollmentDate.Value
            StoredProcedures.SaveSpecialFoodProgramEnrollDate()
            StoredProcedures.GetFpEnrollDate()
        End If

        ' Runs last, after all saves, with the current user's ID.
        StoredProcedures.GetRegionsAndSchools(ZalnevelUserInfoInstance.UserId)

    End Sub

    ''' <summary>
    ''' Recounts from the list rather than the grid; for example, 3 of 5 schools selected gives "3
    ''' Selected". Nothing changes when the list is Nothing.
    ''' </summary>
    Public Sub CountSelected()
        ' -- Updates count of selected schools
        If RegionSchoolList IsNot Nothing Then
            Dim selectedCount As Integer = 0
            For Each SchoolUnit As RegionSchool In RegionSchoolList
                If SchoolUnit.Selected Then
                    selectedCount = selectedCount + 1
                End If
            Next
            lblSelected.Text = selectedCount.ToString & " Selected"
        End If
    End Sub

    Private Sub PositionCheckAllCheckBox()
        ' The box is centred over the last column, then moved left by the width of any visible
        ' vertical scroll bar. For example, with grid 400, column 60 and box 14: 340 + 23 = 363,
        ' and with a 17-pixel scroll bar the box goes to x 346, y 5.
        Dim newChkXPos As Integer = (GridView1.Width - colSelected.Width) + ((colSelected.Width - chkAll.Width) \ 2)

        Dim vsbW As Integer = 0
        For Each ctrl As Control In GridView1.Controls
            If TypeOf ctrl Is VScrollBar AndAlso ctrl.Visible Then
                vsbW = ctrl.Width
            End If
        Next
        chkAll.SetBounds(newChkXPos - vsbW, 5, chkAll.Width, chkAll.Height)

    End Sub

#End Region

#Region "Grid Events"

    Private Sub Grid1_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles GridView1.CellPainting
        ' In the focused grid, the current cell is painted without its focus cue and error icon
        ' (Xor removes those bits from All). A focus rectangle one pixel smaller is then drawn,
        ' and Handled stops the default painting.
        If GridView1.Focused AndAlso e.ColumnIndex = GridView1.CurrentCell.ColumnIndex AndAlso e.RowIndex = GridView1.CurrentCell.RowIndex Then
            e.Paint(e.CellBounds, DataGridViewPaintParts.All Xor (DataGridViewPaintParts.Focus Or DataGridViewPaintParts.ErrorIcon))

            Dim rect As Rectangle = New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 1, e.CellBounds.Height - 1)
            ControlPaint.DrawFocusRectangle(e.Graphics, rect)
            e.Handled = True
        End If
    End Sub

    Private Sub Grid1_CurrentCellChanged(sender As Object, e As EventArgs) Handles GridView1.CurrentCellChanged
        If Not _isLoading AndAlso Not _isClosing Then
            Try
                Dim activeColumn As Integer = GridView1.CurrentCellAddress.X
                ' Landing on column index 21, 22 or 26 sends 2, 1 or 3 Right keystrokes; any
                ' exception is ignored.
                If activeColumn = 21 Then
                    SendKeys.Send("{Right 2}")  '  sledge hammer...
                ElseIf activeColumn = 22 Then
                    SendKeys.Send("{Right 1}")  '  sledge hammer...
                ElseIf activeColumn = 26 Then
                    SendKeys.Send("{Right 3}")  '  sledge hammer...
                End If
            Catch
            End Try
        End If
    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles GridView1.CellContentClick
        If TypeOf GridView1.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
            If GridView1.Columns(e.ColumnIndex).Name = "colSelected" Then
                ' Marking the cell dirty and ending the edit commits the click at once, so
                ' Selected changes without leaving the cell.
                GridView1.NotifyCurrentCellDirty(True)
                GridView1.EndEdit()
                GridView1.UpdateCellValue(e.ColumnIndex, e.RowIndex)
                GridView1.Refresh()
                _isCheckingAll = False
                chkAll.Checked = AreAllSelected()
                _isCheckingAll = True
                Application.DoEvents()
            End If
        End If
        
        ' The count is refreshed after every content click, including those outside the check box
        ' column.
        Me.Invoke(New MethodInvoker(AddressOf CountSelected))
    End Sub

    Private Sub GridView1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GridView1.CellMouseUp
        ' e.X is measured within the cell. This range matches the one CellMouseDown leaves to the
        ' check box, so the box's own toggle is committed and counted here.
        If e.X > 27 And e.X < 41 Then  'Just catching when checkbox is clicked
            GridView1.EndEdit()
            CountSelected()
        End If
    End Sub

    Private Sub Grid1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GridView1.CellMouseDown
        If e.ColumnIndex = colSelected.Index And e.X > 27 And e.X < 41 Then  'Just catching when click is on checkbox directly and not right side of grid
            Exit Sub
        End If

        ' Row -1 is the header. A mouse-down anywhere else in a row flips that school's Selected,
        ' so clicking any cell toggles the row.
        If e.RowIndex > -1 Then
            GridView1.EndEdit()
            Dim unit As RegionSchool = GridView1.Rows(e.RowIndex).DataBoundItem
            unit.Selected = Not unit.Selected
            GridView1.Refresh()
            _isCheckingAll = False
            chkAll.Checked = AreAllSelected()
            _isCheckingAll = True
            Application.DoEvents()
        End If

        Me.Invoke(New MethodInvoker(AddressOf CountSelected))
    End Sub

    Private Sub Grid1_KeyDown(sender As Object, e As KeyEventArgs) Handles GridView1.KeyDown
        If GridView1.CurrentRow.Index > -1 Then
            ' Handled stops the grid's own Space and Tab behaviour. Space toggles the current row;
            ' Tab leaves the grid for the user name box.
            If e.KeyCode = Keys.Space Then
                e.Handled = True
                GridView1.EndEdit()
                Dim unit As RegionSchool = GridView1.CurrentRow.DataBoundItem
                unit.Selected = Not unit.Selected
                GridView1.Refresh()
                _isCheckingAll = False
                chkAll.Checked = AreAllSelected()
                _isCheckingAll = True
                Application.DoEvents()
            ElseIf e.KeyCode = Keys.Tab Then
                e.Handled = True
                GridView1.EndEdit()
                txtUserName.Focus()
            End If
        End If

        Me.Invoke(New MethodInvoker(AddressOf CountSelected))
    End Sub

    Private Sub GridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles GridView1.DataError
        ' Shows the message and keeps the grid from throwing the exception.
        MsgBox(e.Exception.Message)
        e.ThrowException = False
    End Sub

    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        ' Only a user click on chkAll reaches SetCheckState. The flag is set True again afterwards
        ' so the next user click is applied.
        If _isCheckingAll Then
            If chkAll.Checked Then
                SetCheckState(True)
            Else
                SetCheckState(False)
            End If
        End If
        _isCheckingAll = True
        CountSelected()
    End Sub

    Private Sub SetCheckState(state As Boolean)
        For Each unit As RegionSchool In RegionSchoolList
            unit.Selected = state
        Next

        ' RefreshEdit reloads a cell that is being edited from the changed objects before the grid
        ' repaints.
        GridView1.RefreshEdit()
        GridView1.Refresh()

    End Sub

    ''' <summary>
    ''' Stops at the first unselected school; an empty list gives True.
    ''' </summary>
    Private Function AreAllSelected() As Boolean
        For Each unit As RegionSchool In RegionSchoolList
            If Not unit.Selected Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Only selections and credentials are restored. The enrollment date is copied into
    ''' SpecialFoodProgramEnrollDate only inside SaveValues, so it needs no rollback.
    ''' </summary>
    Private Sub RollbackUnsavedChanges()
        For Each school As RegionSchool In RegionSchoolList
            school.Selected = school.AsLoadedIsSelected
        Next

        CompanyCredentials.Identifier = CompanyCredentials.AsLoadedIdentifier
        CompanyCredentials.Credential = CompanyCredentials.AsLoadedCredential

        FTPCredentials.Identifier = FTPCredentials.AsLoadedIdentifier
        FTPCredentials.Credential = FTPCredentials.AsLoadedCredential
    End Sub

#End Region

#Region "Button Events"

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' The flags and DialogResult must be set before Close because FormClosing reads them.
        _isClosing = True
        _isSaving = False
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        _isClosing = True
        _isSaving = True
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

#Region "Filter Key Entries"

    Private Sub txtUserName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUserName.KeyPress
        ' Only numeric characters and control keys such as Backspace reach the user name box.
        If Not Char.IsControl(e.KeyChar) Then
            If Not Char.IsNumber(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

#End Region

End Class
