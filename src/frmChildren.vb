' Shows the children of one chosen school in GridView1 and lets the user flag them, filter them
' and save the flags. Load fills cmbSchools without touching the grid. Shown then selects the
' first school, and cmbSchools_SelectedIndexChanged fetches that school's children into _childList
' and binds them to the grid. Clicks, the space bar and chkAll change the bound ZalnevelChild
' objects directly, and the radio buttons show or hide grid rows by their cell values. _schoolId
' and _childList always name the school and list on screen, and both save paths read them.
Imports System.ComponentModel
Imports IxreLio.DataObjects

''' <summary>
''' Grid edits change the ZalnevelChild objects in _childList, which is bound to GridView1. They are
''' written only when the form closes with OK or when another center is chosen.
''' </summary>
Friend NotInheritable Class frmChildren


#Region "Class Members"

    ''' <summary>
    ''' Stays 0 until a center is chosen. Both save paths require it to be above 0, or not 0, before
    ''' writing.
    ''' </summary>
    Private _schoolId As Integer
    ''' <summary>
    ''' While True, cmbSchools_SelectedIndexChanged returns at once. Load sets it only around
    ''' LoadData.
    ''' </summary>
    Private _isLoadingComboBoxes As Boolean
    Private _isLoadingGrid As Boolean
    Private _isClosing As Boolean

    ''' <summary>
    ''' The list bound to GridView1 and counted by CountSelected. It is Nothing until the first
    ''' center is chosen and is replaced on each later choice.
    ''' </summary>
    Private _childList As List(Of ZalnevelChild)
    ''' <summary>
    ''' Holds the name of the radio button last applied by rbAll_CheckedChanged. It is Nothing
    ''' before that, and then ApplyExistingFilter matches no case and does nothing.
    ''' </summary>
    Private _currentFilter As String
    ''' <summary>
    ''' Flipped before each sort on its column, so the first click sorts with True, the next with
    ''' False, and so on.
    ''' </summary>
    Private _directionEnrollDate As Boolean
    Private _directionChildName As Boolean

    ''' <summary>
    ''' Set just before code unchecks chkAll, so chkAll_CheckedChanged clears it and returns without
    ''' changing any child.
    ''' </summary>
    Private _toggleCheckWithoutModifyRecords As Boolean

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Stops early with a message when the shared school list is missing or empty. Closing inside
    ''' Load still ends the form.
    ''' </summary>
    Private Sub frmChildren_Load(sender As Object, e As EventArgs) Handles Me.Load

        If (IxreLioShared.RegionSchoolList Is Nothing OrElse
            IxreLioShared.RegionSchoolList.Count < 1) Then

            MessageBox.Show(Me,
                            "There are no Schools exposed to the current user or there are no Schools configured in Zalnevel or there are no schools selected on the Configure Centers screen.",
                            "Configuration Required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Me.Close()
            Return
        End If

        SetGridSettings()
        lblSelected.Text = String.Empty
        lblIncluded.Text = String.Empty

        _isLoadingComboBoxes = True

        ' Adding items does not select one. The first grid load waits for frmChildren_Shown.
        Dim hasSchools As Boolean = LoadData()

        ' With no usable school, a label sized and placed like the grid covers its spot. Only
        ' btnExit is left to leave the form.
        If Not hasSchools Then

            GridView1.Visible = False

            Dim label As New Label()
            label.Parent = GroupBox1
            label.Size = GridView1.Size
            label.TextAlign = ContentAlignment.MiddleCenter
            label.Text =
                "There are no centers selected for processing.  Please use the Configure Centers screen to select the centers that you will process on a regular basis."
            label.Location = GridView1.Location
            label.Visible = True

            btnCancel.Visible = False
            cmbSchools.Enabled = False

        End If

        _isLoadingComboBoxes = False

        ShowCheckAllcheckbox(False)

    End Sub


    ''' <summary>
    ''' Writes only when the form closes through btnExit (DialogResult OK) with a non-empty list. A
    ''' save error is shown, but e.Cancel is not set, so the form still closes.
    ''' </summary>
    Private Sub frmChildren_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If DialogResult = DialogResult.OK AndAlso
            _schoolId > 0 AndAlso
            _childList IsNot Nothing AndAlso
            _childList.Count > 0 Then
                SaveIxreLioChildIDLinks(_schoolId, _childList)
            End If

        Catch ex As Exception
            MessageBox.Show(Me, "An error occurred during the Save operation: " & vbCrLf & ex.Message, "Exit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Moving the selection from no item to index 0 raises SelectedIndexChanged, which loads the
    ''' first school's children.
    ''' </summary>
    Private Sub frmChildren_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If cmbSchools.Items.Count > 0 Then
            cmbSchools.SelectedIndex = 0
        End If

    End Sub


    Private Sub frmChildren_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        IxreLioShared.ShowHelp("frmIxreLioMain")
    End Sub

    Private Sub frmChildren_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then
            IxreLioShared.ShowHelp("frmIxreLioMain")
        End If

    End Sub


    Private Sub SetGridSettings()

        colExtrasDataData1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

    End Sub

#End Region

#Region "Control Events"

    Private Sub FocusGrid()

        If GridView1.RowCount > 0 Then
            GridView1.Focus()
            GridView1.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Draws the current cell's normal parts plus a focus rectangle, but only while the grid has
    ''' focus. e.Handled = True stops the grid's default painting of that cell.
    ''' </summary>
    Private Sub Grid1_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles GridView1.CellPainting
        If e Is Nothing OrElse GridView1.CurrentCell Is Nothing OrElse GridView1.Focused = False Then Return
        If e.ColumnIndex = GridView1.CurrentCell.ColumnIndex AndAlso e.RowIndex = GridView1.CurrentCell.RowIndex Then   'this is focused cell
            e.Paint(e.CellBounds,
            DataGridViewPaintParts.SelectionBackground Or
            DataGridViewPaintParts.ContentBackground Or
            DataGridViewPaintParts.ContentForeground Or
            DataGridViewPaintParts.Border Or
            DataGridViewPaintParts.Background)

            ' One pixel is taken off the width and height so the rectangle's right and bottom
            ' edges stay inside the cell.
            Dim rect As New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 1, e.CellBounds.Height - 1)
            System.Windows.Forms.ControlPaint.DrawFocusRectangle(e.Graphics, rect)
            e.Handled = True
        End If
    End Sub

    Private Sub Grid1_CurrentCellChanged(sender As Object, e As EventArgs) Handles GridView1.CurrentCellChanged
    End Sub

    Private Sub Grid1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GridView1.CellMouseDown

        'we need to skip clicks on th checkbox, since grid issues checkbox click, mouse down and mouse up,
        'fro a mouse click on teh checkbox
        If e.X > 27 And e.X < 41 Then Return

        ' RowIndex is -1 for header clicks, so only data rows toggle a flag. CountSelected still
        ' runs for every mouse down.
        If e.RowIndex > -1 Then

            ' A click elsewhere in the Include or Paperwork cell toggles the bound ZalnevelChild
            ' directly. EndEdit runs first to commit any pending edit, so that edit cannot
            ' overwrite the toggled value.
            If e.ColumnIndex = 10 Then
                GridView1.EndEdit()
                Dim selectedChild As ZalnevelChild = GridView1.Rows(e.RowIndex).DataBoundItem
                selectedChild.ExtrasDataData1 = Not selectedChild.ExtrasDataData1
                ' Lets waiting window messages, such as the repaint after the change, run before
                ' the count is updated.
                Application.DoEvents()
            End If

            If e.ColumnIndex = 14 Then
                GridView1.EndEdit()
                Dim selectedChild As ZalnevelChild = GridView1.Rows(e.RowIndex).DataBoundItem
                selectedChild.ExtrasDataPaperworkData1 = Not selectedChild.ExtrasDataPaperworkData1
                Application.DoEvents()
            End If

        End If

        CountSelected()

    End Sub

    ''' <summary>
    ''' EndEdit commits the checkbox state the grid itself changed to the bound ZalnevelChild, so
    ''' the count that follows includes it.
    ''' </summary>
    Private Sub GridView1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GridView1.CellMouseUp

        'this is for checkbox cells, since grid fires CellMouseDown, CellValueChanged, CurrentCellDirtyStateChanged
        'and then CellMouseUp,so if we process this in CellValueChanged ot CurrentCellDirtyStateChanged, we get toggle of chekc values twice
        If e.X > 27 And e.X < 41 Then
            GridView1.EndEdit()
            CountSelected()
        End If

    End Sub

    Private Sub Grid1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridView1.CellContentClick

        'do not remove. it does nothing except ensure that in Grid Cell with CheckBox, upon the mouse click checkbox and the row
        'with the squared image do disappear
        If e.RowIndex = -1 Then Return
        If TypeOf Me.GridView1.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
            If Me.GridView1.Columns(e.ColumnIndex).Name = "colExtrasDataData1" Then
                ' Marking the cell dirty and ending the edit pushes the new checkbox value into
                ' ExtrasDataData1 at once, instead of when the cell loses focus. UpdateCellValue
                ' then repaints it.
                GridView1.NotifyCurrentCellDirty(True)
                Me.GridView1.EndEdit()
                Me.GridView1.UpdateCellValue(e.ColumnIndex, e.RowIndex)
            End If
        End If
        Application.DoEvents()

        CountSelected()

    End Sub


    ''' <summary>
    ''' Space in the two flag columns toggles the bound child itself, and e.Handled keeps the grid
    ''' from toggling it a second time. Tab leaves the grid for btnCancel instead of moving cell to
    ''' cell.
    ''' </summary>
    Private Sub Grid1_KeyDown(sender As Object, e As KeyEventArgs) Handles GridView1.KeyDown

        If GridView1.CurrentRow IsNot Nothing AndAlso GridView1.CurrentRow.Index > -1 Then

            'handling spacebar press
            If e.KeyCode = Keys.Space Then

                If GridView1.CurrentCell.ColumnIndex = 10 Then
                    e.Handled = True
                    GridView1.EndEdit()
                    Dim selectedChild As ZalnevelChild = GridView1.CurrentRow.DataBoundItem
                    selectedChild.ExtrasDataData1 = Not selectedChild.ExtrasDataData1
                End If

                If GridView1.CurrentCell.ColumnIndex = 14 Then
                    e.Handled = True
                    GridView1.EndEdit()
                    Dim selectedChild As ZalnevelChild = GridView1.CurrentRow.DataBoundItem
                    selectedChild.ExtrasDataPaperworkData1 = Not selectedChild.ExtrasDataPaperworkData1
                End If

            ElseIf e.KeyCode = Keys.Tab Then
                e.Handled = True
                GridView1.EndEdit()
                btnCancel.Focus()
            End If

        End If

        CountSelected()

    End Sub


    ''' <summary>
    ''' Shows the binding error text and sets ThrowException to False, so the grid keeps running
    ''' instead of raising the exception.
    ''' </summary>
    Private Sub GridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles GridView1.DataError

        MsgBox(e.Exception.Message)
        e.ThrowException = False

    End Sub

    ''' <summary>
    ''' Lists only schools marked Selected. Admins get all of these, other users only the one whose
    ''' SchoolID equals StartUpSchoolId. For example, three selected schools for a non-admin whose
    ''' start-up school is one of them give one item, shown as "RegionName, SchoolName". Returns
    ''' True when at least one item was added.
    ''' </summary>
    Private Function LoadData() As Boolean

        lblTopInfo.Text = "For each school select all children that participate in a IxreLio program."

        For Each rs As RegionSchool In IxreLioShared.RegionSchoolList
            If rs.Selected Then

                If IxreLioShared.ZalnevelUserInfoInstance.IsIxreLioAdmin OrElse
                    rs.SchoolID = IxreLioShared.StartUpSchoolId Then
                    cmbSchools.Items.Add(
                        New ComboBoxItem(rs.RegionName & ", " & rs.SchoolName, rs.SchoolID, String.Empty))
                End If
            End If
        Next


        cmbSchools.DisplayMember = "Description"
        cmbSchools.ValueMember = "ID"

        If cmbSchools.Items.Count > 0 Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' The stored procedures are given the fields _schoolId and _childList. The childList argument
    ''' is only tested for Nothing.
    ''' </summary>
    Private Sub SaveIxreLioChildIDLinks(schoolId As Integer, childList As Generic.List(Of ZalnevelChild))

        'ensure user has selection to save and user has added row.
        If _schoolId > 0 AndAlso childList IsNot Nothing Then

            'save childid, selected indicators
            StoredProcedures.SaveChildIdIsSelectedValues(_schoolId, _childList)

            'save paperwork indicatiors
            If IxreLioShared.ZalnevelUserInfoInstance.IsIxreLioAdmin Then
                ' Paperwork flags are written only for admins. For other users only the included
                ' flags are saved.
                StoredProcedures.SavePaperworkDoneValues(_schoolId, _childList)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Counts across the whole list, hidden rows included. Children flagged True, False, True show
    ''' "2 Included". Nothing happens before a list is loaded.
    ''' </summary>
    Public Sub CountSelected()
        If _childList IsNot Nothing Then
            Dim count As Integer = 0
            For Each child As ZalnevelChild In _childList
                If child.ExtrasDataData1 Then
                    count += 1
                End If
            Next

            lblIncluded.Text = count.ToString & " Included"
        End If

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves the previous school's list before _schoolId and _childList are replaced. After the
    ''' swap, those fields point at the new school, and the old edits can no longer be written.
    ''' </summary>
    Private Sub cmbSchools_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSchools.SelectedIndexChanged

        'Do not process when loading combo box items
        If _isLoadingComboBoxes Then
            Return
        End If

        _isLoadingGrid = True

        Dim selectedCenter As ComboBoxItem = CType(cmbSchools.SelectedItem, ComboBoxItem)

        If _childList IsNot Nothing AndAlso
            _childList.Count > 0 AndAlso
            selectedCenter IsNot Nothing AndAlso
            _schoolId <> 0 Then

            'we save the data even if _childList grid has no user changes.
            'this will ensure that the IxreLioConfigLog table will have a record of each used, maybe in the future 
            'generate statistics reports who and when open this screen.
            SaveIxreLioChildIDLinks(_schoolId, _childList)

        End If
        _schoolId = selectedCenter.ID

        _childList = StoredProcedures.GetChildrenForSchool(_schoolId)

        _isLoadingGrid = False

        ' An empty school gets a label over the grid's spot, and the counts are hidden. The
        ' filters and focus steps below need rows, so they are skipped.
        If _childList.Count = 0 Then

            GridView1.Visible = False

            Dim label As New Label()
            label.Parent = GroupBox1
            label.Size = GridView1.Size
            label.TextAlign = ContentAlignment.MiddleCenter
            label.Text = "There are no Children in this Center."
            label.Location = GridView1.Location
            label.Visible = True

            lblSelected.Visible = False
            lblIncluded.Visible = False

            'no children records, hence there is no need to check paperwork done or not
            Return

        Else

            GridView1.Visible = True
            ' Binding the List itself means grid row n always shows _childList(n). Sorting the
            ' list later changes which child each row shows.
            GridView1.DataSource = _childList

            lblSelected.Visible = True
            lblIncluded.Visible = True

            CountSelected()

            ' Fixes the on-screen order of six columns by DisplayIndex. The Cells(n) indexes used
            ' elsewhere in the form are not affected.
            GridView1.Columns("colMinuteNenuChildIdentifier").DisplayIndex = 0
            GridView1.Columns("colDisplayName").DisplayIndex = 1
            GridView1.Columns("colEnrollmentStatus").DisplayIndex = 2
            GridView1.Columns("colEnrollDate").DisplayIndex = 3
            GridView1.Columns("colExtrasDataData1").DisplayIndex = 4
            GridView1.Columns("colExtrasDataPaperworkData1").DisplayIndex = 5

            FocusGrid()

            ' Makes the first row's colExtrasDataData1 cell current, so the space bar can toggle
            ' it right away.
            If GridView1.Rows.Count > 0 Then
                GridView1.Rows(0).Cells(GridView1.Columns("colExtrasDataData1").Index).Selected = True
                GridView1.CurrentCell = GridView1.Rows(0).Cells(GridView1.Columns("colExtrasDataData1").Index)
                GridView1.Refresh()
            End If

            ' The filter is chosen from the radio buttons as they stand now, not from
            ' _currentFilter. This way a new school is shown with the same filter as the old one.
            If rbAll.Checked = False Then
                If rbEnrolled.Checked Then
                    ShowEnrolled(True)
                ElseIf rbNotEnrolled.Checked Then
                    ShowEnrolled(False)
                ElseIf rbPending.Checked Then
                    ShowPending()
                End If
            Else
                lblSelected.Text = GridView1.Rows.Count.ToString & " Records"
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles all four radio buttons, so it runs for the one losing its check and the one gaining
    ''' it. _currentFilter keeps the same filter from running twice. Each run also resets chkAll
    ''' through ShowCheckAllcheckbox.
    ''' </summary>
    Private Sub rbAll_CheckedChanged(sender As Object, e As EventArgs) Handles rbAll.CheckedChanged, rbEnrolled.CheckedChanged, rbNotEnrolled.CheckedChanged, rbPending.CheckedChanged
        If GridView1 IsNot Nothing AndAlso GridView1.Rows.Count >= 1 Then
            If rbAll.Checked Then
                If _currentFilter <> "rbAll" Then
                    ShowAll()
                End If
                _currentFilter = "rbAll"
                ShowCheckAllcheckbox(False)
            ElseIf rbEnrolled.Checked Then
                If _currentFilter <> "rbEnrolled" Then
                    ShowEnrolled(True)
                End If
                _currentFilter = "rbEnrolled"
                ShowCheckAllcheckbox(True)
            ElseIf rbNotEnrolled.Checked Then
                If _currentFilter <> "rbNotEnrolled" Then
                    ShowEnrolled(False)
                End If
                _currentFilter = "rbNotEnrolled"
                ShowCheckAllcheckbox(True)
            ElseIf rbPending.Checked Then
                If _currentFilter <> "rbPending" Then
                    ShowPending()
                End If
                _currentFilter = "rbPending"
                ShowCheckAllcheckbox(True)
            End If

        End If
    End Sub


    ''' <summary>
    ''' Runs again whichever filter rbAll_CheckedChanged last applied. After a sort, row n shows a
    ''' different child, so row visibility has to be recomputed.
    ''' </summary>
    Private Sub ApplyExistingFilter()

        Select Case _currentFilter

            Case "rbAll"
                ShowAll()

            Case "rbEnrolled"
                ShowEnrolled(True)

            Case "rbNotEnrolled"
                ShowEnrolled(False)

            Case "rbPending"
                ShowPending()
        End Select

    End Sub


    ''' <summary>
    ''' Makes every row visible and shows the total row count.
    ''' </summary>
    Private Sub ShowAll()

        Try
            GridView1.SuspendLayout()

            For Each row As DataGridViewRow In GridView1.Rows
                row.Visible = True
            Next

            GridView1.ResumeLayout()

            lblSelected.Text = GridView1.Rows.Count.ToString & " Records"

        Catch ex As Exception
            MessageBox.Show(Me, "Unable to filter records.", "Filter Show All", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub ShowEnrolled(status As Boolean)

        Dim statusCount As Integer
        Try
            ' WinForms will not hide the row holding the current cell, so the current cell is
            ' cleared before any row is hidden.
            GridView1.CurrentCell = Nothing
            ' Under Mono, the currency manager's position is first moved onto a row the filter
            ' will keep. Elsewhere the call does nothing.
            KeepPositionOnShownRow(Function(r) CType(r.Cells(16).Value, Boolean) = status)
            GridView1.SuspendLayout()

            For Each row As DataGridViewRow In GridView1.Rows
                'column 16 is enrollment status column
                If CType(row.Cells(16).Value, Boolean) = status Then
                    row.Visible = True
                    statusCount += 1
                ElseIf row.Visible Then
                    row.Visible = False
                End If
            Next

            GridView1.ResumeLayout()
            lblSelected.Text = statusCount.ToString & " Filtered Records"
        Catch ex As Exception
            MessageBox.Show(Me, "Unable to filter records.", "Filter Enrolled", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Under Mono the row at the currency manager's position cannot be hidden even with no current
    ''' cell, and the position always names a row. So the first row that the filter keeps is shown and
    ''' made the position; when no row is kept, the last row is hidden first and made the position, and
    ''' rows already hidden are not hidden again.
    ''' </summary>
    Private Sub KeepPositionOnShownRow(isShown As Func(Of DataGridViewRow, Boolean))
        ' Type.GetType("Mono.Runtime") finds a type only when running on Mono. On .NET Framework
        ' the method returns without doing anything.
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        Dim rows = GridView1.Rows.Cast(Of DataGridViewRow).ToList()
        Dim manager = BindingContext(GridView1.DataSource)
        Dim kept = rows.FirstOrDefault(isShown)
        If kept Is Nothing Then
            ' Every row is shown before the last one is hidden. This way the filter loop that
            ' follows finds the position row already hidden and never tries to hide it again.
            rows.ForEach(Sub(r) r.Visible = True)
            If manager.Position = rows.Count - 1 Then manager.Position = 0
            kept = rows.Last()
            kept.Visible = False
        Else
            kept.Visible = True
        End If
        manager.Position = kept.Index
    End Sub

    Private Sub ShowPending()

        Dim pendingRecordCount As Integer

        Try

            If GridView1.CurrentCell IsNot Nothing Then
                GridView1.CurrentCell = Nothing
            End If

            ' The grid is disabled while the rows change and enabled again afterwards. The
            ' predicate given to KeepPositionOnShownRow repeats the loop's test, so the row it
            ' keeps is one the loop also shows.
            GridView1.Enabled = False
            KeepPositionOnShownRow(Function(r) CType(r.Cells(10).Value, Boolean) AndAlso CType(r.Cells(16).Value, Boolean) AndAlso Not CType(r.Cells(14).Value, Boolean))

            For Each row As DataGridViewRow In GridView1.Rows

                'column 10 is include record flag
                'column 14 is paperwork done flag for the child
                'column 16 is enrollment status column

                If CType(row.Cells(10).Value, Boolean) = True AndAlso
                CType(row.Cells(16).Value, Boolean) = True AndAlso
                CType(row.Cells(14).Value, Boolean) = False Then

                    row.Visible = True
                    pendingRecordCount += 1
                ElseIf row.Visible Then
                    row.Visible = False
                End If

            Next
            GridView1.Enabled = True

            lblSelected.Text = pendingRecordCount.ToString & " Filtered Records"

        Catch ex As Exception
            MessageBox.Show(Me, "Unable to filter records.", "Filter Pending", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

#Region "Check All functoinality"

    ''' <summary>
    ''' Unchecking chkAll here sets _toggleCheckWithoutModifyRecords first, so no child is changed.
    ''' The flag is set only when Checked really changes, because a flag left set would swallow the
    ''' user's next click.
    ''' </summary>
    Private Sub ShowCheckAllcheckbox(value As Boolean)

        'always uncheck chkAll without changing records
        If IxreLioShared.ZalnevelUserInfoInstance.IsIxreLioAdmin = False AndAlso chkAll.Visible Then
            If chkAll.Checked Then
                _toggleCheckWithoutModifyRecords = True
                chkAll.Checked = False
            End If
            chkAll.Visible = False
        End If

        If chkAll.Visible <> value Then
            chkAll.Visible = value
        End If

        If chkAll.Checked Then
            _toggleCheckWithoutModifyRecords = True
            chkAll.Checked = False
        End If

    End Sub


    ''' <summary>
    ''' Sorts the list behind the grid for column 6 (SortChildrenByName) and column 17
    ''' (SortChildrenByEnrollDate), each flipping its own direction field. Refresh then shows the
    ''' new order, and the current filter is applied again to the rows. Other header clicks only
    ''' refresh.
    ''' </summary>
    Private Sub GridView1_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GridView1.ColumnHeaderMouseClick

        If _childList Is Nothing OrElse _childList.Count <= 0 Then
            Return
        End If

        GridView1.SuspendLayout()

        Select Case e.ColumnIndex

            Case 6

                _directionChildName = Not _directionChildName
                _childList.Sort(New SortChildrenByName(_directionChildName))
                ApplyExistingFilter()

            Case 17

                _directionEnrollDate = Not _directionEnrollDate
                _childList.Sort(New SortChildrenByEnrollDate(_directionEnrollDate))
                ApplyExistingFilter()
        End Select

        GridView1.ResumeLayout(True)
        GridView1.Refresh()
    End Sub


    ''' <summary>
    ''' Acts only for admins, and only when a filter other than rbAll is checked. It then sets both
    ''' flags of each child in a visible row to chkAll's new state. Hidden rows keep their values.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        If _toggleCheckWithoutModifyRecords Then
            _toggleCheckWithoutModifyRecords = False
            Return
        End If

        If GridView1 Is Nothing OrElse GridView1.Rows.Count < 1 Then
            Return
        End If

        Dim userCanCheckAll As Boolean = False

        If rbEnrolled.Checked OrElse
            rbNotEnrolled.Checked OrElse
            rbPending.Checked Then

            If IxreLioShared.ZalnevelUserInfoInstance.IsIxreLioAdmin Then
                userCanCheckAll = True
            End If
        End If

        If Not userCanCheckAll Then
            Return
        End If

        Dim isChecked As Boolean = chkAll.Checked
        GridView1.SuspendLayout()

        For Each row As DataGridViewRow In GridView1.Rows
            If row.Visible Then
                Dim child As ZalnevelChild = CType(row.DataBoundItem, ZalnevelChild)
                child.ExtrasDataData1 = isChecked
                child.ExtrasDataPaperworkData1 = isChecked
            End If
        Next

        GridView1.ResumeLayout(True)
        GridView1.Refresh()
    End Sub

#End Region

End Class
