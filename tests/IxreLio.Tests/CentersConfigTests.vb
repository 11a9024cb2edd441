Public Class CentersConfigTests

    Private Shared Function OpenConfig() As frmCentersConfig
        Dim f As New frmCentersConfig()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub ToggleRow(f As frmCentersConfig, row As Integer)
        ' Space on the display-school column is what toggles a row's selection; setting
        ' CurrentCell first gives the handler its target row.
        f.GridView1.CurrentCell = f.GridView1.Rows(row).Cells(f.colDisplaySchool.Index)
        Host.PressKey(f, "Grid1_KeyDown", f.GridView1, Keys.Space)
    End Sub

    <Fact>
    Public Sub ExitStoresSelectionsCredentialsAndEnrollDate()
        Host.FreshDatabase()
        Using main = Host.StartMain(1, 101)
            Using f = OpenConfig()
                ' The order here fixes which schools rows 0 and 2 stand for: 101 and 103.
                Assert.Equal({"48217730-101 (-A-B)", "48217730-102", "48217730-103"}, IxreLioShared.RegionSchoolList.Select(Function(s) s.IxreLioDisplaySchoolID))
                ToggleRow(f, 0)
                ToggleRow(f, 2)
                Assert.Equal("2 Selected", f.lblSelected.Text)
                f.txtUserName.Text = "12345 "
                f.txtPassword.Text = " secret "
                f.txtFtpUserName.Text = "uploader"
                f.txtFtpPassword.Text = "ftp pw"
                Host.PressKey(f, "frmCentersConfig_KeyDown", f, Keys.Control Or Keys.I)
                f.dtEnrollmentDate.Value = Date.Today.AddDays(-3)
                f.btnExit.PerformClick()
            End Using
            ' An empty list means Exit raised no message box, so validation passed.
            Assert.Empty(Host.Messages)
            ' Selections are stored keyed by school id, so only the two toggled rows appear.
            Assert.Equal({"101", "103"}, StoredProcedures.GetExtrasDataRecords(IxreLioShared.RecType.RECTYPE_SCHOOL_IS_SELECTED).Keys)
            ' The company credential is stored under key "-1". Data1 keeps the trimmed identifier,
            ' and Data2 holds the password only in uppercase hex form.
            Dim stored = StoredProcedures.GetExtrasDataRecords(-1, IxreLioShared.RecType.RECTYPE_COMPANY_CREDENTIAL)("-1")
            Assert.Equal("12345", stored.Data1)
            Assert.Matches("^[0-9A-F]+$", stored.Data2)
            Dim company = StoredProcedures.GetCredential(IxreLioShared.RecType.RECTYPE_COMPANY_CREDENTIAL)
            Dim ftp = StoredProcedures.GetCredential(IxreLioShared.RecType.RECTYPE_FTP_CREDENTIAL)
            ' Reading back decodes the credentials: " secret " comes back trimmed, while "ftp pw"
            ' keeps its inner space.
            Assert.Equal({"12345", "secret", "uploader", "ftp pw"}, {company.Identifier, company.Credential, ftp.Identifier, ftp.Credential})
            ' This reloads the date into the shared SpecialFoodProgramEnrollDate, which the next
            ' line reads.
            StoredProcedures.GetFpEnrollDate()
            Assert.Equal(Date.Today.AddDays(-3), IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDate)
            Using f = OpenConfig()
                Assert.Equal("2 Selected", f.lblSelected.Text)
                Assert.Equal("secret", f.txtPassword.Text)
                Assert.True(f.dtEnrollmentDate.Enabled)
                f.btnCancel.PerformClick()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CancelRollsBackAndStoresNothing()
        Host.FreshDatabase()
        ' The FTP credential is seeded before the main form starts, so "old" is what the form
        ' loads.
        StoredProcedures.SaveCredentials(IxreLioShared.RecType.RECTYPE_FTP_CREDENTIAL, New DataObjects.Credential With {.Identifier = "uploader", .Credential = "old"})
        Using main = Host.StartMain(1, 101)
            Using f = OpenConfig()
                ToggleRow(f, 1)
                f.txtFtpPassword.Text = "new"
                f.btnCancel.PerformClick()
            End Using
            ' Cancel also undoes the in-memory toggle of row 1, not only the pending database
            ' writes.
            Assert.False(IxreLioShared.RegionSchoolList(1).Selected)
            Assert.Equal("old", IxreLioShared.FTPCredentials.Credential)
            Assert.Empty(StoredProcedures.GetExtrasDataRecords(IxreLioShared.RecType.RECTYPE_SCHOOL_IS_SELECTED))
            Assert.Equal("old", StoredProcedures.GetCredential(IxreLioShared.RecType.RECTYPE_FTP_CREDENTIAL).Credential)
        End Using
    End Sub

    <Fact>
    Public Sub CredentialIsUpdatedInPlaceAndDeletedWhenCleared()
        Host.FreshDatabase()
        Dim type = IxreLioShared.RecType.RECTYPE_COMPANY_CREDENTIAL
        StoredProcedures.SaveCredentials(type, New DataObjects.Credential With {.Identifier = "12345", .Credential = "a"})
        Dim loaded = StoredProcedures.GetCredential(type)
        loaded.Credential = "b"
        StoredProcedures.SaveCredentials(type, loaded)
        Dim updated = StoredProcedures.GetCredential(type)
        ' The PK is unchanged, so the second save updated the existing record rather than adding
        ' one.
        Assert.Equal({loaded.PK.ToString(), "b"}, {updated.PK.ToString(), updated.Credential})
        updated.Identifier = ""
        updated.Credential = ""
        ' Clearing both identifier and credential makes the save delete the record.
        StoredProcedures.SaveCredentials(type, updated)
        Assert.Empty(StoredProcedures.GetExtrasDataRecords(type))
        Assert.Empty(Host.Messages)
    End Sub

End Class
