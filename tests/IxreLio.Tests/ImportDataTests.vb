''' <summary>
''' Builds export data with IxreLioImportData over children prepared by TransmitTests.PrepareSchools
''' and checks who is exported and how. Which children become families, their status and dates
''' depend on the stored paperwork flags and on the shared enrollment date. Problems found while
''' building are collected in SchoolErrors and do not stop the build. A sub-program suffix narrows
''' the export to one program's child and adds the suffix to the center identifier.
''' </summary>
Public Class ImportDataTests

    Private Shared Function Family(data As ImportData, id As String) As ImportDataCenterDataFamilyInfo
        ' Single makes the lookup fail if a family id is missing or appears twice.
        Return data.CenterData(0).Families.Single(Function(f) f.FamilyIdentifier = id)
    End Function

    <Fact>
    Public Sub ChildAndGuardianRules()
        Using main = TransmitTests.PrepareSchools({101}, {1001, 1002, 1003, 1004, 1005, 1006})
            Dim children = StoredProcedures.GetChildrenForSchool(101)
            ' Only 1002 and 1003 are marked as having paperwork; every other child is stored as
            ' not having it.
            children.ForEach(Sub(c) c.ExtrasDataPaperworkData1 = c.ChildSchoolId = 1002 OrElse c.ChildSchoolId = 1003)
            StoredProcedures.SavePaperworkDoneValues(101, children)
            IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDate = Date.Today.AddDays(3)
            Dim builder As New IxreLioImportData()
            Dim data = builder.CreateData(101, "Maple Street", -1, "")

            ' Only three of the six children become families, and CountOfAddedRecords agrees with
            ' that count.
            Assert.Equal({"101-1001", "101-1002", "101-1003"}, data.CenterData(0).Families.Select(Function(f) f.FamilyIdentifier))
            Assert.Equal(3, builder.CountOfAddedRecords)
            Dim ava = Family(data, "101-1001")
            ' 1001 has no paperwork, so it is Pending. Its current enrollment date is the shared
            ' date set three days ahead, while its original date comes from the stored record.
            Assert.Equal(ChildInfoStatus.Pending, ava.Children(0).Status)
            Assert.Equal(Date.Today.AddDays(3), ava.Children(0).EnrollmentDateCurrent)
            Assert.Equal(#9/3/2024#, ava.Children(0).EnrollmentDateOriginal)
            Assert.Equal(ChildInfoGender.Female, ava.Children(0).Gender)
            Assert.Equal({"Mother", "614-555-0111", "Mobile", "lena.brooks@example.com"}, {ava.Guardians(0).RelationshipToChild.ToString(), ava.Guardians(0).Phones.PhoneInfo(0).Number, ava.Guardians(0).Phones.PhoneInfo(0).Type.ToString(), ava.Guardians(0).Email})

            Dim liam = Family(data, "101-1002")
            Assert.Equal(ChildInfoStatus.Active, liam.Children(0).Status)
            ' 1002 has paperwork, so it is Active and no current enrollment date is sent.
            Assert.False(liam.Children(0).EnrollmentDateCurrentSpecified)
            Dim carter = liam.Guardians(0)
            Assert.Equal({"Father", "614-555-0122", "Home", "OH", "43202-1234"}, {carter.RelationshipToChild.ToString(), carter.Phones.PhoneInfo(0).Number, carter.Phones.PhoneInfo(0).Type.ToString(), carter.Addresses.AddressInfo(0).State.ToString(), carter.Addresses.AddressInfo(0).ZipCode})

            Dim mia = Family(data, "101-1003")
            Assert.Equal(ChildInfoStatus.Withdrawn, mia.Children(0).Status)
            Assert.Equal(#6/13/2025#, mia.Children(0).WithdrawnDate.Value)
            Assert.Equal({"Grandmother", "614-555-0133", Nothing}, {mia.Guardians(0).RelationshipToChild.ToString(), mia.Guardians(0).Phones.PhoneInfo(0).Number, mia.Guardians(0).Email})
            ' After the build, the stored paperwork flag for the withdrawn child 1003 is false.
            Assert.False(StoredProcedures.GetChildrenForSchool(101).Single(Function(c) c.ChildSchoolId = 1003).ExtrasDataPaperworkData1)

            Dim errors = builder.SchoolErrors.ToString()
            ' These messages come from the children left out of the export or from guardians with
            ' incomplete data.
            For Each expected In {"Date of Birth is missing.", "Gender is not specified.", "It must include area code.", "Guardian not found.", "street address is missing.", "zip code is missing or invalid."}
                Assert.Contains(expected, errors)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SubSchoolSuffixKeepsOnlyThatProgram()
        Using main = TransmitTests.PrepareSchools({101}, {1001, 1002, 1005})
            Dim builder As New IxreLioImportData()
            ' Passing 7 and "-B", instead of -1 and "", restricts the export to one program. The
            ' suffix is appended to the center identifier.
            Dim data = builder.CreateData(101, "Maple Street", 7, "-B")
            Assert.Equal("48217730-101-B", data.CenterData(0).CenterIdentifier)
            Assert.Equal({"101-1002"}, data.CenterData(0).Families.Select(Function(f) f.FamilyIdentifier))
            ' Zoe Fisher, one of the prepared children not exported, is reported first in the
            ' errors.
            Assert.StartsWith("Fisher, Zoe", builder.SchoolErrors.ToString())
        End Using
    End Sub

End Class
