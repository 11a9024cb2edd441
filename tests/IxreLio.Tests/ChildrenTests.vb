''' <summary>
''' Exercises the Configure Children form: which schools it offers, how include and paperwork
''' toggles are counted, filtered and sorted, and what Exit or Cancel leaves in the database.
''' OpenChildren stores a school selection before the form opens, so the form's school list comes
''' from that stored choice. Flags reads results back from the database as
''' "childId:include/paperwork" strings, one per child.
''' </summary>
Public Class ChildrenTests

    ''' <summary>Starts the program as the given user with these schools chosen in Configure Centers, and opens Configure Children.</summary>
    Private Shared Function OpenChildren(userId As Integer, schoolId As Integer, ParamArray selected As Integer()) As frmChildren
        Host.StartMain(userId, schoolId)
        For Each school In IxreLioShared.RegionSchoolList
            school.Selected = selected.Contains(school.SchoolID)
        Next
        ' Saving before the form is created matters, because the form reads the stored selection
        ' when it loads.
        StoredProcedures.SaveSchoolIsSelectedValues(IxreLioShared.RegionSchoolList)
        Dim f As New frmChildren()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub Toggle(f As frmChildren, row As Integer, column As DataGridViewColumn)
        f.GridView1.CurrentCell = f.GridView1.Rows(row).Cells(column.Index)
        Host.PressKey(f, "Grid1_KeyDown", f.GridView1, Keys.Space)
    End Sub

    Private Shared Function Flags(schoolId As Integer) As String()
        Return StoredProcedures.GetChildrenForSchool(schoolId).Select(Function(c) $"{c.ChildSchoolId}:{c.ExtrasDataData1}/{c.ExtrasDataPaperworkData1}").ToArray()
    End Function

    <Fact>
    Public Sub IncludeAndPaperworkAreSavedOnSwitchAndExit()
        Host.FreshDatabase()
        Using f = OpenChildren(1, 101, 101, 102)
            ' User 1 gets one entry for each of the two selected schools.
            Assert.Equal(2, f.cmbSchools.Items.Count)
            Assert.Equal("6 Records", f.lblSelected.Text)
            ' The child identifier is formed as school id, dash, child id, and the display name as
            ' last name then first name.
            Assert.Equal("101-1001", f.GridView1.Rows(0).Cells(f.colMinuteNenuChildIdentifier.Index).Value)
            Assert.Equal("Brooks Ava", f.GridView1.Rows(0).Cells(f.colDisplayName.Index).Value)
            Toggle(f, 0, f.colExtrasDataData1)
            Toggle(f, 0, f.colExtrasDataPaperworkData1)
            Toggle(f, 1, f.colExtrasDataData1)
            ' Only include toggles count here: two rows were included, and the paperwork toggle on
            ' row 0 does not change the count.
            Assert.Equal("2 Included", f.lblIncluded.Text)
            ' Switching loads school 102's children into the grid. The later Flags(101) check
            ' proves the first school's toggles were kept.
            f.cmbSchools.SelectedIndex = 1
            Application.DoEvents()
            Toggle(f, 0, f.colExtrasDataData1)
            f.btnExit.PerformClick()
        End Using
        Assert.Empty(Host.Messages)
        ' 1001 got both flags and 1002 only include; the other four children are stored
        ' False/False.
        Assert.Equal({"1001:True/True", "1002:True/False", "1003:False/False", "1004:False/False", "1005:False/False", "1006:False/False"}, Flags(101))
        Assert.Equal("1101:True/False", Flags(102)(0))
    End Sub

    <Fact>
    Public Sub FiltersSortAndCheckAll()
        Host.FreshDatabase()
        Using f = OpenChildren(1, 101, 101)
            f.rbPending.Checked = True
            Application.DoEvents()
            ' With nothing marked, the Pending filter shows no rows.
            Assert.Equal("0 Filtered Records", f.lblSelected.Text)
            f.rbAll.Checked = True
            Toggle(f, 0, f.colExtrasDataData1)
            Toggle(f, 2, f.colExtrasDataData1)
            Toggle(f, 4, f.colExtrasDataData1)
            Toggle(f, 4, f.colExtrasDataPaperworkData1)
            f.rbPending.Checked = True
            Application.DoEvents()
            Dim shown = Function() f.GridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells(f.colMinuteNenuChildIdentifier.Index).Value)).ToArray()
            ' Rows 0, 2 and 4 were included, and row 4 also got paperwork. Pending keeps only
            ' 1001: 1003 is the child not enrolled, and 1005 already has paperwork.
            Assert.Equal({"101-1001"}, shown())
            Assert.Equal("1 Filtered Records", f.lblSelected.Text)
            f.rbNotEnrolled.Checked = True
            Application.DoEvents()
            ' This filter shows 1003, the single child whose EnrollStatus is false.
            Assert.Equal({"101-1003"}, shown())
            f.rbEnrolled.Checked = True
            Host.Raise(f, "GridView1_ColumnHeaderMouseClick", f.GridView1, New DataGridViewCellMouseEventArgs(f.colDisplayName.Index, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            ' Enrolled hides 1003, and the header click leaves the other five in the order shown
            ' here.
            Assert.Equal({"101-1006", "101-1005", "101-1004", "101-1002", "101-1001"}, shown())
            f.chkAll.Checked = True
            ' Check All sets both flags on every enrolled child in the bound list.
            Assert.True(CType(f.GridView1.DataSource, List(Of DataObjects.ZalnevelChild)).Where(Function(c) c.EnrollStatus).All(Function(c) c.ExtrasDataData1 AndAlso c.ExtrasDataPaperworkData1))
            ' The child who is not enrolled gets no paperwork flag from Check All.
            Assert.False(CType(f.GridView1.DataSource, List(Of DataObjects.ZalnevelChild)).Single(Function(c) Not c.EnrollStatus).ExtrasDataPaperworkData1)
            f.btnCancel.PerformClick()
        End Using
        ' Cancel stores none of the toggles, so every child remains False/False.
        Assert.All(Flags(101), Sub(x) Assert.EndsWith("False/False", x))
    End Sub

    <Fact>
    Public Sub NonAdminSeesStartUpSchoolAndSavesIncludeOnly()
        Host.FreshDatabase()
        Using f = OpenChildren(2, 102, 102)
            Assert.Equal(1, f.cmbSchools.Items.Count)
            Toggle(f, 0, f.colExtrasDataData1)
            Toggle(f, 0, f.colExtrasDataPaperworkData1)
            f.btnExit.PerformClick()
        End Using
        ' For user 2, only the include toggle reaches the database; the paperwork toggle is not
        ' saved.
        Assert.Equal("1101:True/False", Flags(102)(0))
    End Sub

End Class
