Imports System.IO
Imports System.Xml.Serialization

Public Class TransmitTests

    Private Const UploadFolder As String = "/home/ixrelio-sftp/upload"

    ''' <summary>Starts as the admin with these schools chosen, the given children included and the credentials set.</summary>
    Friend Shared Function PrepareSchools(schoolIds As Integer(), included As Integer()) As frmIxreLioMain
        ' Each call starts from a fresh database with the company and FTP credentials saved before
        ' the main form starts; the first school id becomes the starting school.
        Host.FreshDatabase()
        StoredProcedures.SaveCredentials(IxreLioShared.RecType.RECTYPE_COMPANY_CREDENTIAL, New DataObjects.Credential With {.Identifier = "12345", .Credential = "secret"})
        StoredProcedures.SaveCredentials(IxreLioShared.RecType.RECTYPE_FTP_CREDENTIAL, New DataObjects.Credential With {.Identifier = "ixrelio-sftp", .Credential = "ixrelio-sftp"})
        Dim main = Host.StartMain(1, schoolIds(0))
        IxreLioShared.FTPHostName = "127.0.0.1"
        IxreLioShared.FTPPort = 2222
        ' Every listed school, chosen or not, has its children's include flags saved, so any child
        ' missing from included is stored as not selected.
        For Each school In IxreLioShared.RegionSchoolList
            school.Selected = schoolIds.Contains(school.SchoolID)
            Dim children = StoredProcedures.GetChildrenForSchool(school.SchoolID)
            children.ForEach(Sub(c) c.ExtrasDataData1 = included.Contains(c.ChildSchoolId))
            StoredProcedures.SaveChildIdIsSelectedValues(school.SchoolID, children)
        Next
        ' School selections are saved once, after the loop has set every Selected flag.
        StoredProcedures.SaveSchoolIsSelectedValues(IxreLioShared.RegionSchoolList)
        Return main
    End Function

    Friend Shared Function Uploaded(since As Date) As List(Of ImportData)
        Dim serializer As New XmlSerializer(GetType(ImportData))
        ' Only files named for identifier 12345 and written at or after since are read; sorting by
        ' name keeps the order fixed.
        Return New DirectoryInfo(UploadFolder).GetFiles("12345-*.xml").Where(Function(f) f.LastWriteTime >= since).OrderBy(Function(f) f.Name).
            Select(Function(f) CType(serializer.Deserialize(f.OpenRead()), ImportData)).ToList()
    End Function

    <Fact>
    Public Sub ProcessUploadsEachProgramAndWritesTheErrorFile()
        ' The start time is moved one second back so that files written in the same second still
        ' pass the LastWriteTime filter.
        Dim started = Date.Now.AddSeconds(-1)
        Using main = PrepareSchools({101}, {1001, 1002, 1004, 1005, 1006})
            StoredProcedures.SaveLegacyIDsSavedIndicator(101)
            Using f As New frmCentersProcess()
                f.Show()
                Application.DoEvents()
                ' Any Yes/No question shown during processing is answered Yes.
                Host.Answer = DialogResult.Yes
                f.btnProcess.PerformClick()
                Host.WaitForMessage("Process Schools")
                Assert.Contains("Centers with red icons", Host.Messages.Last())
            End Using
        End Using
        Dim files = Uploaded(started)
        ' There is one file per program, named from the installation id, school id and program
        ' letter, with A before B.
        Assert.Equal({"48217730-101-A", "48217730-101-B"}, files.Select(Function(d) d.CenterData(0).CenterIdentifier))
        Assert.Equal({"101-1001"}, files(0).CenterData(0).Families.Select(Function(x) x.FamilyIdentifier))
        Assert.Equal("Carter", files(1).CenterData(0).Families(0).Guardians(0).LastName)
        ' The error file for school 101 is found by the name built from its id and its name.
        Dim errors = File.ReadAllText(IxreLioShared.CreateCenterErrorsFileName(101, "Maple Street"))
        Assert.Contains("Ellis, Noah" & Environment.NewLine & "   Date of Birth is missing.", errors)
        Assert.Contains("Grant, Owen", errors)
        Assert.Contains("Fisher, Zoe", errors)
        Assert.Contains("Helpful Hints", errors)
    End Sub

End Class
