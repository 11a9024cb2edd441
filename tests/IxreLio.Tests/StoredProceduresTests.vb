''' <summary>
''' Exercises extras-data records and the SQL data-access layer directly against a fresh database.
''' School selections are saved from IxreLioShared.RegionSchoolList and read back by record type, so
''' a second save must remove the records of schools that were deselected. The company credential is
''' stored under key -1 rather than under a school. The reader test runs a stored procedure through
''' SqlDataAccessLayer using CommandBehavior.CloseConnection.
''' </summary>
Public Class StoredProceduresTests

    <Fact>
    Public Sub SchoolSelectionsAreInsertedDeletedAndReadBackByRecordType()
        Host.FreshDatabase()
        StoredProcedures.SaveCredentials(IxreLioShared.RecType.RECTYPE_COMPANY_CREDENTIAL, New DataObjects.Credential With {.Identifier = "12345", .Credential = "x"})
        Using main = Host.StartMain(1, 101)
            IxreLioShared.RegionSchoolList(0).Selected = True
            IxreLioShared.RegionSchoolList(1).Selected = True
            StoredProcedures.SaveSchoolIsSelectedValues(IxreLioShared.RegionSchoolList)
            StoredProcedures.GetRegionsAndSchools(1)
            IxreLioShared.RegionSchoolList(1).Selected = False
            IxreLioShared.RegionSchoolList(2).Selected = True
            StoredProcedures.SaveSchoolIsSelectedValues(IxreLioShared.RegionSchoolList)
            ' Worked through: the first save stores 101 and 102, then 102 is turned off and 103
            ' on, leaving 101 and 103.
            Assert.Equal({"101", "103"}, StoredProcedures.GetExtrasDataRecords(IxreLioShared.RecType.RECTYPE_SCHOOL_IS_SELECTED).Keys.OrderBy(Function(k) k))
            Assert.Equal({"-1"}, StoredProcedures.GetExtrasDataRecords(-1, IxreLioShared.RecType.RECTYPE_COMPANY_CREDENTIAL).Keys)
            Assert.Empty(StoredProcedures.GetExtrasDataRecords(101, IxreLioShared.RecType.RECTYPE_COMPANY_CREDENTIAL))
            Assert.Empty(Host.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReaderThatClosesItsConnectionCanStillBeRead()
        Host.FreshDatabase()
        Using da As New SqlDataAccessLayer
            da.CreateConnection(DatabaseHelper.GetConnectionString())
            da.Query = "Utility_GetTNGInstallmentID"
            ' With CloseConnection the connection closes only when the reader is disposed, after
            ' the Read below.
            Using reader = da.ExecuteReader(CommandBehavior.CloseConnection)
                Assert.True(reader.Read())
                Assert.Equal("4821-7730-01", reader("value"))
            End Using
        End Using
    End Sub

End Class
