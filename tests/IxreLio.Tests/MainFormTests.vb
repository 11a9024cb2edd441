Public Class MainFormTests

    <Fact>
    Public Sub StartLoadsInstallationUserSchoolsAndCredentials()
        Host.FreshDatabase()
        StoredProcedures.SaveCredentials(IxreLioShared.RecType.RECTYPE_COMPANY_CREDENTIAL, New DataObjects.Credential With {.Identifier = "12345", .Credential = "pw"})
        Using main = Host.StartMain(1, 101)
            Assert.Empty(Host.Messages)
            Assert.Equal("48217730", IxreLioShared.InstallationId)
            Assert.Equal("rpatel", IxreLioShared.ZalnevelUserInfoInstance.UserName)
            Assert.True(IxreLioShared.ZalnevelUserInfoInstance.IsIxreLioAdmin)
            Assert.Equal({"Maple Street", "Oak Avenue", "Pine Hill"}, IxreLioShared.RegionSchoolList.Select(Function(s) s.SchoolName))
            Assert.Equal("12345", IxreLioShared.CompanyCredentials.Identifier)
            Assert.Equal("pw", IxreLioShared.CompanyCredentials.Credential)
            Assert.StartsWith("program version: ", main.lblVersion.Text)
        End Using
    End Sub

End Class
