Imports System.IO

Public Class LegacyImportTests

    ''' <summary>Opens the import dialog on this school, with the web service up and the oak-cx account to enter.</summary>
    Private Shared Function OpenImport(schoolId As Integer) As frmDataConversion
        ' The web service and the Cx account are set up before the dialog is built, so they are
        ' already in place when it is created and shown.
        Host.StartWebService()
        Host.CxUser = "oak-cx"
        Host.CxPassword = "oak-pass"
        Dim f As New frmDataConversion(New List(Of Integer) From {schoolId})
        ' Show raises Load, and DoEvents lets queued messages run, so the form is ready before its
        ' buttons are clicked.
        f.Show()
        Application.DoEvents()
        f.btnInstructionsContinue.PerformClick()
        ' The dialog was built with a single school, so index 0 selects it.
        f.cmbSchools.SelectedIndex = 0
        Return f
    End Function

    <Fact>
    Public Sub TestThenImportSavesLegacyIdsThatTheExportUses()
        ' Children 1101 to 1104 of school 102 are included; the report and the saved ids below
        ' show which of them match.
        Using main = TransmitTests.PrepareSchools({102}, {1101, 1102, 1103, 1104})
            Using f = OpenImport(102)
                f.btnTestImport.PerformClick()
                Host.WaitForMessage("Import Existing IDs: Import Test file created")
                ' The report's path is read from the Notepad button's Tag.
                Dim report = File.ReadAllText(CStr(f.btnNotepad.Tag))
                ' Unmatched children are listed by name and birth date; the second entry also
                ' carries the ExternalId note.
                Assert.Contains("Child Not Found:" & vbTab & "Quinn Zed, 2021-01-01", report)
                Assert.Contains("Child Not Found:" & vbTab & "Jones Lily, 2021-03-15 <ExternalId less than 1>", report)
                Assert.DoesNotContain("Hayes", report)
                Assert.DoesNotContain("Stone", report)
                f.btnDoConversion.PerformClick()
                Host.WaitForMessage("Import Existing IDs: All Done.")
            End Using
            Dim ids = StoredProcedures.GetLegacyChildIdValues(102)
            ' Only 1101, 1102 and 1104 get stored values; 1103 gets none.
            Assert.Equal({1101, 1102, 1104}, ids.Keys.OrderBy(Function(k) k))
            Assert.Equal({"7001", "F-70", "8001M", "611"}, {ids(1101).LegacyChildId, ids(1101).LegacyChildFamilyId, ids(1101).LegacyGuardianId, ids(1101).ZalneVelGuardianId.ToString()})
            Assert.Equal({"8003F", "8006"}, {ids(1102).LegacyGuardianId, ids(1104).LegacyGuardianId})
            Assert.Contains(102, StoredProcedures.GetLegacyIDSavedValues())
            ' Worked through: child 1101's saved values F-70, 7001 and 8001M come back as the
            ' family, child and guardian identifiers of the export's first family.
            Dim family = New IxreLioImportData().CreateData(102, "Oak Avenue", -1, "").CenterData(0).Families(0)
            Assert.Equal({"F-70", "7001", "8001M"}, {family.FamilyIdentifier, family.Children(0).ChildIdentifier, family.Guardians(0).GuardianIdentifier})
        End Using
    End Sub

    <Fact>
    Public Sub ImportWithNoMatchGivesTheButtonsBackAndHelpNamesTheGuide()
        Using main = TransmitTests.PrepareSchools({101}, {1001})
            Using f = OpenImport(101)
                ' Only child 1001 is included, and conversion runs without a test import first; it
                ' finds no children, Exit is enabled again, and nothing is saved.
                f.btnDoConversion.PerformClick()
                Host.WaitForMessage("Import Existing IDs: There were no children found")
                Assert.True(f.btnExit.Enabled)
                f.btnHelp.PerformClick()
                ' When the guide cannot be opened, Help reports its full path under MyDataPath.
                Assert.StartsWith("Show Help File: Unable to open file:" & vbNewLine & IxreLioShared.MyDataPath & "IxreLio-Reconcile-Family-Info.pdf" & vbNewLine, Host.Messages.Last())
            End Using
            Assert.Empty(StoredProcedures.GetLegacyChildIdValues(101))
        End Using
    End Sub

End Class
