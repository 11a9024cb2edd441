' Wraps the stored-procedure calls for the IxreLio feature: reading a user, the regions and
' schools that user can access, children and guardians for a school, and rows of a generic
' extras-data table tagged with IxreLioShared.EXTRA_ID and a record type. Each method opens its
' own SqlDataAccessLayer from DatabaseHelper's connection string, sets Query to a procedure name,
' adds parameters, and maps DataTable rows into DataObjects types. Some loaders fill shared state
' on IxreLioShared instead of returning it, so callers read RegionSchoolList or
' SpecialFoodProgramEnrollDate afterwards. Save methods treat a PK of -1 as "not stored yet" and
' compare current values with AsLoaded copies or flags to choose insert, update or delete.
' Credentials go through Encrypt on save and Decrypt on load, with the record type as the key.
Imports System.ComponentModel


''' <summary>
''' Only shared members, so callers use StoredProcedures.Method directly; extras-data readers and
''' writers here agree on KeyValue and Data1/Data2 layouts per record type.
''' </summary>
Friend NotInheritable Class StoredProcedures

    ''' <summary>
    ''' Needs two reads in order: the user row first, then the group description looked up by the
    ''' UserGroupTID from that row. Both result sets must have at least one row, because Rows(0) on
    ''' an empty table throws.
    ''' </summary>
    Friend Shared Function GetUserInfo(userId As Integer) As DataObjects.ZalnevelUserInfo

        Dim RetValue As New DataObjects.ZalnevelUserInfo

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString())
            da.Query = "G_ZalneVelUser_Read"
            da.AddParameter("@ZalneVelUserID", userId)

            Using dt As DataTable = da.ExecuteDataTable()

                ' UserId is copied from the argument, not read from the row.
                RetValue.UserId = userId
                ' DirectCast does no conversion, so each column must already hold exactly this
                ' type; a DBNull in any of these columns throws InvalidCastException.
                RetValue.Title = DirectCast(dt.Rows(0)("Title"), String)
                RetValue.Identifier = DirectCast(dt.Rows(0)("Identifier"), String)
                RetValue.UserName = DirectCast(dt.Rows(0)("UserName"), String)
                RetValue.UserGroupTID = DirectCast(dt.Rows(0)("UserGroupTID"), Integer)
                RetValue.IsActive = DirectCast(dt.Rows(0)("IsActive"), Boolean)

                RetValue.FirstName = DirectCast(dt.Rows(0)("FirstName"), String)
                RetValue.MiddleInit = DirectCast(dt.Rows(0)("MiddleInit"), String)
                RetValue.LastName = DirectCast(dt.Rows(0)("LastName"), String)

            End Using

            ' Reuses the same open data-access object for the second procedure; its @TID comes
            ' from the first query, so these steps cannot be reordered.
            da.Query = "G_TypesTable_ReadByTID"
            da.AddParameter("@TID", RetValue.UserGroupTID)

            Using dt As DataTable = da.ExecuteDataTable()

                ' ToString rather than DirectCast, so a DBNull description becomes an empty string
                ' instead of throwing.
                RetValue.UserGroupName = dt.Rows(0)("TypeDescription").ToString()

            End Using

        End Using

        Return RetValue

    End Function

    ''' <summary>
    ''' Rebuilds IxreLioShared.RegionSchoolList in place, then marks schools as selected from stored
    ''' extras records. Because the list is cleared before the query runs, an exception part way
    ''' leaves callers with an empty or partial list.
    ''' </summary>
    Friend Shared Sub GetRegionsAndSchools(userId As Integer)

        'Get the list of Regions and Schools to which this user has access.

        IxreLioShared.RegionSchoolList.Clear()

        ' The query yields one row per school, with that school's region columns repeated on each
        ' row, so a region with three schools gives three RegionSchool entries.
        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString())
            da.Query = "G_Schools_GetInfoWithRegionsByUserID"
            da.AddParameter("@ZalneVelUserId", userId)

            Using dt As DataTable = da.ExecuteDataTable()

                ' A Nothing table is treated like an empty result: the list stays empty.
                If dt IsNot Nothing Then

                    Dim region As DataObjects.RegionSchool

                    For i As Integer = 0 To dt.Rows.Count - 1

                        region = New DataObjects.RegionSchool

                        ' All these columns are read with DirectCast, so each must be non-null and
                        ' of the exact type; an empty Address2 must come back as an empty string,
                        ' not DBNull.
                        region.RegionID = DirectCast(dt.Rows(i)("RegionID"), Integer)
                        region.RegionCode = DirectCast(dt.Rows(i)("RegionCode"), String)
                        region.RegionName = DirectCast(dt.Rows(i)("RegionName"), String)
                        region.RegionSortOrder = DirectCast(dt.Rows(i)("SortOrder"), Integer)

                        region.SchoolID = DirectCast(dt.Rows(i)("SchoolID"), Integer)
                        region.SchoolCode = DirectCast(dt.Rows(i)("SchoolCode"), String)
                        region.SchoolName = DirectCast(dt.Rows(i)("SchoolName"), String)
                        region.SchoolSortOrder = DirectCast(dt.Rows(i)("SchoolSortOrder"), Integer)

                        region.Address1 = DirectCast(dt.Rows(i)("Address1"), String)
                        region.Address2 = DirectCast(dt.Rows(i)("Address2"), String)
                        region.City = DirectCast(dt.Rows(i)("City"), String)
                        region.Region = DirectCast(dt.Rows(i)("Region"), String)
                        region.PostalCode = DirectCast(dt.Rows(i)("PostalCode"), String)

                        region.AreaCode1 = DirectCast(dt.Rows(i)("AreaCode1"), String)
                        region.PhoneNumber1 = DirectCast(dt.Rows(i)("PhoneNumber1"), String)
                        region.AreaCode2 = DirectCast(dt.Rows(i)("AreaCode2"), String)
                        region.PhoneNumber2 = DirectCast(dt.Rows(i)("PhoneNumber2"), String)
                        region.AreaCodeFax = DirectCast(dt.Rows(i)("AreaCodeFax"), String)
                        region.FaxNumber = DirectCast(dt.Rows(i)("FaxNumber"), String)

                        ' Builds an id that combines installation and school, e.g. InstallationId
                        ' "ABC" and SchoolID 42 give "ABC-42".
                        region.IxreLioSchoolID = String.Format("{0}-{1}", IxreLioShared.InstallationId, region.SchoolID.ToString)

                        IxreLioShared.RegionSchoolList.Add(region)

                    Next

                End If

            End Using

        End Using

        'Get the IsSelected records
        Dim ixreLioSchoolIsSelected As Dictionary(Of String, DataObjects.ExtrasDataRecord) = StoredProcedures.GetExtrasDataRecords(IxreLioShared.RecType.RECTYPE_SCHOOL_IS_SELECTED)

        ' Matches by SchoolID.ToString because GetExtrasDataRecords keys its dictionary by
        ' KeyValue, which SaveSchoolIsSelectedValues writes as the school id.
        For Each school In IxreLioShared.RegionSchoolList

            If ixreLioSchoolIsSelected.ContainsKey(school.SchoolID.ToString) Then

                ' Setting AsLoadedIsSelected too means SaveSchoolIsSelectedValues sees no change
                ' until the user toggles the school; the PK is kept so an unselect can delete that
                ' exact row.
                school.Selected = True
                school.AsLoadedIsSelected = True
                school.PK = ixreLioSchoolIsSelected(school.SchoolID.ToString).ExtrasDataId_Pk

            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns a freshly constructed Credential unless exactly one record of this type exists; zero
    ''' or several records leave it as constructed. The single record must sit under KeyValue "-1",
    ''' the key SaveCredentials writes, or the lookup throws KeyNotFoundException.
    ''' </summary>
    Friend Shared Function GetCredential(recordType As IxreLioShared.RecType) As DataObjects.Credential

        Dim cred As New DataObjects.Credential

        Dim data As Dictionary(Of String, DataObjects.ExtrasDataRecord) = StoredProcedures.GetExtrasDataRecords(recordType)

        If data IsNot Nothing AndAlso data.Count = 1 Then

            Dim newData As DataObjects.ExtrasDataRecord = data("-1")

            cred.PK = newData.ExtrasDataId_Pk
            cred.Identifier = newData.Data1
            ' AsLoaded copies hold the stored values so SaveCredentials can tell whether anything
            ' was edited.
            cred.AsLoadedIdentifier = newData.Data1

            ' Data2 holds the hex text from Encrypt; recordType must be the same key used when
            ' saving or the text will not decode.
            cred.Credential = StoredProcedures.Decrypt(newData.Data2, recordType)
            cred.AsLoadedCredential = cred.Credential

        End If

        Return cred

    End Function

    ''' <summary>
    ''' Chooses one action from PK and the two fields. PK -1 with either field non-empty inserts; a
    ''' stored PK with both fields empty deletes; a stored PK with a changed field updates. Example:
    ''' PK 7, Identifier unchanged, Credential changed from "a" to "b" updates row 7; PK -1 with
    ''' both fields empty does nothing. Any exception is shown in a message box and not rethrown, so
    ''' callers cannot tell that the save failed.
    ''' </summary>
    Friend Shared Sub SaveCredentials(recordType As IxreLioShared.RecType, credentialInstance As DataObjects.Credential)

        Try

            If credentialInstance Is Nothing Then
                Throw New ArgumentNullException("credentialInstance")
            End If

            ' Checking for edits first avoids opening a connection when nothing changed since
            ' load.
            Dim updateNeeded As Boolean = False

            If credentialInstance.Credential <> credentialInstance.AsLoadedCredential OrElse
                    credentialInstance.Identifier <> credentialInstance.AsLoadedIdentifier Then

                updateNeeded = True

            End If

            If updateNeeded Then

                Using da As New SqlDataAccessLayer

                    da.CreateConnection(DatabaseHelper.GetConnectionString())

                    ' SchoolID and KeyValue of -1 make this the single installation-wide record
                    ' that GetCredential later reads under key "-1".
                    If credentialInstance.PK = -1 AndAlso (Not (credentialInstance.Credential = String.Empty) Or Not (credentialInstance.Identifier = String.Empty)) Then

                        da.Query = "G_ExtrasData_InsertRecord"
                        da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID) 'Catalog Access Credentials
                        da.AddParameter("@RecordType", recordType)
                        da.AddParameter("@SchoolID", -1)
                        da.AddParameter("@KeyValue", -1)
                        da.AddParameter("@Data1", credentialInstance.Identifier)
                        ' An empty credential is stored as an empty string because Encrypt returns
                        ' String.Empty for it.
                        da.AddParameter("@Data2", StoredProcedures.Encrypt(credentialInstance.Credential, recordType))

                        da.ExecuteNonQuery()

                    ElseIf credentialInstance.PK <> -1 AndAlso credentialInstance.Credential = String.Empty AndAlso credentialInstance.Identifier = String.Empty Then

                        ' Clearing both fields removes the stored row instead of saving empty
                        ' values.
                        da.Query = "G_ExtrasData_DeleteRecord"
                        da.AddParameter("@ExtraDataID", credentialInstance.PK)

                        da.ExecuteNonQuery()

                    ElseIf credentialInstance.PK <> -1 AndAlso (credentialInstance.Credential <> credentialInstance.AsLoadedCredential Or
                        credentialInstance.Identifier <> credentialInstance.AsLoadedIdentifier) Then

                        ' The update rewrites every column, so Data1 and Data2 are both replaced
                        ' even if only one changed.
                        da.Query = "G_ExtrasData_UpdateRecord"
                        da.AddParameter("@ExtraDataID", credentialInstance.PK)
                        da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID) 'Catalog Access Credentials
                        da.AddParameter("@RecordType", recordType)
                        da.AddParameter("@SchoolID", -1)
                        da.AddParameter("@KeyValue", -1)
                        da.AddParameter("@Data1", credentialInstance.Identifier)
                        da.AddParameter("@Data2", StoredProcedures.Encrypt(credentialInstance.Credential, recordType))

                        da.ExecuteNonQuery()

                    End If

                End Using

            End If

        Catch ex As Exception
            ' The caption prefix names the routine so the user-visible message shows where it
            ' failed.
            MessageBox.Show("SaveIxreLioCredentials: " & ex.Message, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns an empty string when the query fails, returns a Nothing table, or returns anything
    ''' other than exactly one row; the bare Catch swallows every exception, including a non-string
    ''' "value" column.
    ''' </summary>
    Friend Shared Function GetInstallmentID() As String

        Dim RetValue As String = ""

        Try

            Using da As New SqlDataAccessLayer

                da.CreateConnection(DatabaseHelper.GetConnectionString())
                da.Query = "Utility_GetTNGInstallmentID"

                Using dt As DataTable = da.ExecuteDataTable()

                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then

                        RetValue = DirectCast(dt.Rows(0)("value"), String)

                    End If

                End Using

            End Using

        Catch

        End Try

        Return RetValue

    End Function

    ''' <summary>
    ''' Returns TrackingCategoryID from the first row; an empty result makes Rows(0) throw, and a
    ''' non-integer or DBNull value makes DirectCast throw.
    ''' </summary>
    Friend Shared Function GetIxreLioProgramTrackingCatId(schoolId As Integer) As Integer

        Dim retValue As Integer

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString())
            da.Query = "IxreLio_GetProgramTrackingId"
            da.AddParameter("@SchoolId", schoolId)

            Using dt As DataTable = da.ExecuteDataTable()

                retValue = DirectCast(dt.Rows(0)("TrackingCategoryID"), Integer)

            End Using

        End Using

        Return retValue

    End Function

    ''' <summary>
    ''' Reduces each tracking item description to its first character in upper case, e.g. " north "
    ''' is trimmed to "north" and adds "N". Blank or DBNull descriptions add nothing; duplicates are
    ''' kept, so "North" and "Nine" both add "N".
    ''' </summary>
    Friend Shared Function GetDefinedSchoolSuffixes(trackingCategoryId As Integer) As List(Of String)

        Dim suffixList As New List(Of String)

        Using da As New SqlDataAccessLayer
            da.CreateConnection(DatabaseHelper.GetConnectionString)
            da.Query = "G_TrackingItems_GetByCategoryID"
            da.AddParameter("@TrackingCategory", trackingCategoryId)

            Using dt As DataTable = da.ExecuteDataTable
                For i = 0 To dt.Rows.Count - 1
                    Dim suffix As String = dt.Rows(i)("Description").ToString.Trim
                    ' The empty check is needed because Substring(0, 1) on an empty string throws.
                    If String.IsNullOrEmpty(suffix) = False Then suffixList.Add(suffix.Substring(0, 1).ToUpper)
                Next
            End Using

        End Using

        Return suffixList

    End Function

    ''' <summary>
    ''' Replaces IxreLioShared.SpecialFoodProgramEnrollDate with a new object before loading, so
    ''' with no record, several records, or unparseable text callers see the object's defaults
    ''' rather than a stale date.
    ''' </summary>
    Friend Shared Sub GetFpEnrollDate()

        IxreLioShared.SpecialFoodProgramEnrollDate = New DataObjects.SpecialFPEnrollDate

        ' Uses the school-filtered overload with school -1, the SchoolID that
        ' SaveSpecialFoodProgramEnrollDate writes.
        Dim data As Dictionary(Of String, DataObjects.ExtrasDataRecord) = StoredProcedures.GetExtrasDataRecords(-1, IxreLioShared.RecType.RECTYPE_FP_ENROLLDATE)

        Dim key As String = "-1"
        Dim enrollDate As Date

        ' AndAlso short-circuits, so data(key) is only read once exactly one record exists;
        ' Date.TryParse reads Data1 with the current culture, so it must match the format
        ' FPEnrollDateString produced.
        If data IsNot Nothing AndAlso data.Count = 1 AndAlso Date.TryParse(data(key).Data1, enrollDate) Then

            IxreLioShared.SpecialFoodProgramEnrollDate.PK = data(key).ExtrasDataId_Pk
            IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDate = enrollDate
            IxreLioShared.SpecialFoodProgramEnrollDate.AsLoadedEnrollDate = enrollDate

        End If

    End Sub

    ''' <summary>
    ''' Inserts when nothing is stored and the date is not ZalnevelNullDate, updates when a row
    ''' exists and the date differs from AsLoadedEnrollDate, and otherwise does nothing. There is no
    ''' Try block, so exceptions reach the caller, unlike SaveCredentials.
    ''' </summary>
    Friend Shared Sub SaveSpecialFoodProgramEnrollDate()

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString())

            If IxreLioShared.SpecialFoodProgramEnrollDate.PK = -1 AndAlso IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDate <> IxreLioShared.ZalnevelNullDate Then

                da.Query = "G_ExtrasData_InsertRecord"
                da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
                da.AddParameter("@RecordType", IxreLioShared.RecType.RECTYPE_FP_ENROLLDATE)
                da.AddParameter("@SchoolID", -1)
                ' KeyValue "-1" here is the key GetFpEnrollDate looks up.
                da.AddParameter("@KeyValue", "-1")
                da.AddParameter("@Data1", IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDateString)

                da.ExecuteNonQuery()

            ElseIf IxreLioShared.SpecialFoodProgramEnrollDate.PK <> -1 AndAlso IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDate <> IxreLioShared.SpecialFoodProgramEnrollDate.AsLoadedEnrollDate Then

                da.Query = "G_ExtrasData_UpdateRecord"
                da.AddParameter("@ExtraDataID", IxreLioShared.SpecialFoodProgramEnrollDate.PK)
                da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
                da.AddParameter("@RecordType", IxreLioShared.RecType.RECTYPE_FP_ENROLLDATE)
                da.AddParameter("@SchoolID", -1)
                da.AddParameter("@KeyValue", "-1")
                da.AddParameter("@Data1", IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDateString)

                da.ExecuteNonQuery()

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Reads every extras row for EXTRA_ID and keeps only those whose RecordType equals the filter,
    ''' keyed by KeyValue. Two rows of the same type with the same KeyValue make Dictionary.Add
    ''' throw ArgumentException. An empty or Nothing table returns an empty dictionary.
    ''' </summary>
    Friend Shared Function GetExtrasDataRecords(recordTypeFilter As IxreLioShared.RecType) As Dictionary(Of String, DataObjects.ExtrasDataRecord)

        Dim recList As New Dictionary(Of String, DataObjects.ExtrasDataRecord)

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString())
            da.Query = "G_ExtrasData_GetInfoByExtraId"
            da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)

            Using dt As DataTable = da.ExecuteDataTable()

                If dt IsNot Nothing Then

                    For i As Integer = 0 To dt.Rows.Count - 1

                        ' The filter runs here in code, not in the procedure, so every record type
                        ' for this EXTRA_ID is fetched each call.
                        If CInt(dt.Rows(i)("RecordType").ToString) = recordTypeFilter Then

                            Dim newRecord As New DataObjects.ExtrasDataRecord

                            ' Values go through ToString before CInt and CByte, so a DBNull
                            ' becomes "" and the conversion throws; CByte also throws for values
                            ' outside 0 to 255.
                            newRecord.ExtrasDataId_Pk = CInt(dt.Rows(i)("ExtraDataID").ToString)
                            newRecord.ExtraID = CByte(dt.Rows(i)("ExtraID").ToString)
                            newRecord.RecordType = CByte(dt.Rows(i)("RecordType").ToString)
                            newRecord.SchoolId = CInt(dt.Rows(i)("SchoolID").ToString)
                            newRecord.KeyValue = dt.Rows(i)("KeyValue").ToString
                            ' Data1 and Data2 are trimmed, so any leading or trailing spaces
                            ' stored in them are lost on read.
                            newRecord.Data1 = dt.Rows(i)("Data1").ToString.Trim
                            newRecord.Data2 = dt.Rows(i)("Data2").ToString.Trim

                            recList.Add(newRecord.KeyValue, newRecord)

                        End If

                    Next

                End If

            End Using

        End Using

        Return recList

    End Function

    ''' <summary>
    ''' Same mapping and duplicate-key rule as the other overload, but the procedure filters by
    ''' school and record type on the server. Callers pass RecType values, which widen to Integer.
    ''' </summary>
    Friend Shared Function GetExtrasDataRecords(schoolId As Integer, recordType As Integer) As Dictionary(Of String, DataObjects.ExtrasDataRecord)

        Dim recList As New Dictionary(Of String, DataObjects.ExtrasDataRecord)

        Using dataAccessLayer As New SqlDataAccessLayer

            dataAccessLayer.CreateConnection(DatabaseHelper.GetConnectionString)

            dataAccessLayer.Query = "G_ExtrasData_GetInfoByExtraIdSchoolIdTypeId"
            dataAccessLayer.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
            dataAccessLayer.AddParameter("@SchoolID", schoolId)
            dataAccessLayer.AddParameter("@RecordType", recordType)

            Using dt As DataTable = dataAccessLayer.ExecuteDataTable()

                If dt IsNot Nothing Then

                    For i = 0 To dt.Rows.Count - 1

                        Dim newRecord As New DataObjects.ExtrasDataRecord

                        newRecord.ExtrasDataId_Pk = CInt(dt.Rows(i)("ExtraDataID").ToString)
                        newRecord.ExtraID = CByte(dt.Rows(i)("ExtraID").ToString)
                        newRecord.RecordType = CByte(dt.Rows(i)("RecordType").ToString)
                        newRecord.SchoolId = CInt(dt.Rows(i)("SchoolID").ToString)
                        newRecord.KeyValue = dt.Rows(i)("KeyValue").ToString
                        newRecord.Data1 = dt.Rows(i)("Data1").ToString.Trim
                        newRecord.Data2 = dt.Rows(i)("Data2").ToString.Trim

                        recList.Add(newRecord.KeyValue, newRecord)

                    Next

                End If

            End Using

        End Using

        Return recList

    End Function

    ''' <summary>
    ''' Only a PK of 0 or more reaches the database; -1 means the value was never stored, so there
    ''' is nothing to delete.
    ''' </summary>
    Friend Shared Sub DeleteExtrasDataRecordByPk(pk As Integer)

        If pk > -1 Then

            Using da As New SqlDataAccessLayer

                da.CreateConnection(DatabaseHelper.GetConnectionString())
                da.Query = "G_ExtrasData_DeleteRecord"
                da.AddParameter("@ExtraDataID", pk)
                da.ExecuteNonQuery()

            End Using

        End If

    End Sub

    ''' <summary>
    ''' First pass stops at the first school whose Selected differs from AsLoadedIsSelected; with no
    ''' difference no connection is opened. Otherwise all inserts and deletes run in one
    ''' transaction. Schools with a stored row that are still selected, and schools with no row that
    ''' are still unselected, are left alone. On any exception the message box is shown and
    ''' CommitTransaction is not reached.
    ''' </summary>
    Friend Shared Sub SaveSchoolIsSelectedValues(regionSchoolList As BindingList(Of DataObjects.RegionSchool))

        Try

            Dim executeSaves As Boolean = False

            For Each school In regionSchoolList

                If school.Selected <> school.AsLoadedIsSelected Then
                    executeSaves = True
                    Exit For
                End If

            Next

            If executeSaves Then

                Using da As New SqlDataAccessLayer

                    da.CreateConnection(DatabaseHelper.GetConnectionString())

                    da.BeginTransaction()

                    For Each school In regionSchoolList

                        ' PK -1 means no stored row for this school, so the only possible action
                        ' is an insert when it is now selected.
                        If school.PK = -1 Then

                            If school.Selected Then

                                da.Query = "G_ExtrasData_InsertRecord"
                                da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
                                da.AddParameter("@RecordType", IxreLioShared.RecType.RECTYPE_SCHOOL_IS_SELECTED)
                                da.AddParameter("@SchoolID", school.SchoolID)
                                ' KeyValue is the school id so GetRegionsAndSchools can find the
                                ' row by SchoolID.ToString.
                                da.AddParameter("@KeyValue", school.SchoolID)
                                da.AddParameter("@Data1", school.Selected)

                                da.ExecuteNonQuery()

                            End If

                        Else

                            ' A stored row exists, so an unselected school has its row deleted by
                            ' PK.
                            If Not school.Selected Then

                                da.Query = "G_ExtrasData_DeleteRecord"
                                da.AddParameter("@ExtraDataID", school.PK)
                                da.ExecuteNonQuery()

                            End If

                        End If

                    Next

                    da.CommitTransaction()

                End Using

            End If

        Catch ex As Exception
            MessageBox.Show("SaveSchoolIsSelectedValues: " & ex.Message, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Saves child selection flags as RECTYPE_CHILD_IS_SELECTED records in one transaction. Unlike
    ''' the school version it compares the flag with the presence of a stored PK rather than with an
    ''' AsLoaded value: PK -1 and flag True inserts, a stored PK and flag False deletes. The first
    ''' loop scans every child before deciding to open a connection.
    ''' </summary>
    Friend Shared Sub SaveChildIdIsSelectedValues(schoolID As Integer, childRecords As List(Of DataObjects.ZalnevelChild))

        Try

            Dim executeSaves As Boolean = False

            For Each selector In childRecords

                If selector.ExtrasDataPk = -1 AndAlso selector.ExtrasDataData1 Then
                    executeSaves = True
                ElseIf selector.ExtrasDataPk <> -1 AndAlso Not selector.ExtrasDataData1 Then
                    executeSaves = True
                End If

            Next

            If executeSaves Then

                Using da As New SqlDataAccessLayer

                    da.CreateConnection(DatabaseHelper.GetConnectionString())

                    da.BeginTransaction()

                    For Each selector In childRecords

                        If selector.ExtrasDataPk = -1 AndAlso selector.ExtrasDataData1 Then

                            da.Query = "G_ExtrasData_InsertRecord"
                            da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
                            da.AddParameter("@RecordType", IxreLioShared.RecType.RECTYPE_CHILD_IS_SELECTED)
                            da.AddParameter("@SchoolID", schoolID)
                            ' KeyValue is the child's ChildSchoolId, and SchoolID scopes the
                            ' record so it can be read back per school.
                            da.AddParameter("@KeyValue", selector.ChildSchoolId)
                            da.AddParameter("@Data1", selector.ExtrasDataData1)

                            da.ExecuteNonQuery()

                        End If

                        ' A separate If instead of ElseIf; the PK tests are exclusive, so at most
                        ' one of the two blocks runs per child.
                        If selector.ExtrasDataPk <> -1 AndAlso Not selector.ExtrasDataData1 Then

                            da.Query = "G_ExtrasData_DeleteRecord"
                            da.AddParameter("@ExtraDataID", selector.ExtrasDataPk)
                            da.ExecuteNonQuery()

                        End If

                    Next

                    da.CommitTransaction()

                End Using

            End If

        Catch ex As Exception
            MessageBox.Show("SaveChildIdIsSelectedValues: " & ex.Message, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same insert and delete rules as SaveChildIdIsSelectedValues, using the paperwork PK and flag
    ''' with RECTYPE_PAPERWORK_DONE. There is no change check, so a connection and transaction are
    ''' opened even for an empty list, and no Try block, so exceptions reach the caller.
    ''' </summary>
    Friend Shared Sub SavePaperworkDoneValues(schoolID As Integer, childRecords As List(Of DataObjects.ZalnevelChild))

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString())

            da.BeginTransaction()

            For Each selector In childRecords

                If selector.ExtrasDataPaperworkPk = -1 AndAlso selector.ExtrasDataPaperworkData1 Then

                    da.Query = "G_ExtrasData_InsertRecord"
                    da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
                    da.AddParameter("@RecordType", IxreLioShared.RecType.RECTYPE_PAPERWORK_DONE)
                    da.AddParameter("@SchoolID", schoolID)
                    da.AddParameter("@KeyValue", selector.ChildSchoolId)
                    da.AddParameter("@Data1", selector.ExtrasDataPaperworkData1)

                    da.ExecuteNonQuery()

                ElseIf selector.ExtrasDataPaperworkPk <> -1 AndAlso Not selector.ExtrasDataPaperworkData1 Then

                    da.Query = "G_ExtrasData_DeleteRecord"
                    da.AddParameter("@ExtraDataID", selector.ExtrasDataPaperworkPk)
                    da.ExecuteNonQuery()


                End If

            Next

            da.CommitTransaction()

        End Using

    End Sub

    ''' <summary>
    ''' For each child key, writes up to two records. The legacy child id is inserted only when not
    ''' yet stored and non-empty, and is never updated or deleted here. The guardian id is inserted
    ''' when not stored and non-empty, and any stored guardian row is updated on every call, changed
    ''' or not. The dictionary key becomes KeyValue so GetLegacyChildIdValues can regroup both
    ''' records under it.
    ''' </summary>
    Friend Shared Sub SaveLegacyChildIdValues(schoolID As Integer, childRecords As Dictionary(Of Integer, DataObjects.LegacyIDs))

        Try

            Using da As New SqlDataAccessLayer

                da.CreateConnection(DatabaseHelper.GetConnectionString())

                da.BeginTransaction()

                For Each key As Integer In childRecords.Keys

                    If childRecords(key).PK_LegacyChildId = -1 AndAlso
                        childRecords(key).LegacyChildId <> String.Empty Then

                        da.Query = "G_ExtrasData_InsertRecord"
                        da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
                        da.AddParameter("@RecordType", IxreLioShared.RecType.RECTYPE_LEGACY_CHILD_ID)
                        da.AddParameter("@SchoolID", schoolID)
                        da.AddParameter("@KeyValue", key)
                        ' Child record layout: Data1 is the legacy child id and Data2 the legacy
                        ' family id, the fields GetLegacyChildIdValues reads back.
                        da.AddParameter("@Data1", childRecords(key).LegacyChildId)
                        da.AddParameter("@Data2", childRecords(key).LegacyChildFamilyId)

                        da.ExecuteNonQuery()

                    End If

                    If childRecords(key).PK_LegacyGuardianId = -1 Then

                        If childRecords(key).LegacyGuardianId <> String.Empty Then

                            da.Query = "G_ExtrasData_InsertRecord"
                            da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
                            da.AddParameter("@RecordType", IxreLioShared.RecType.RECTYPE_LEGACY_GUARDIAN_ID)
                            da.AddParameter("@SchoolID", schoolID)
                            da.AddParameter("@KeyValue", key)
                            ' Guardian record layout: Data1 is the ZalneVelGuardianId and Data2
                            ' the legacy guardian id; Data1 must stay numeric because the reader
                            ' applies CInt to it.
                            da.AddParameter("@Data1", childRecords(key).ZalneVelGuardianId)
                            da.AddParameter("@Data2", childRecords(key).LegacyGuardianId)

                            da.ExecuteNonQuery()

                        End If

                    Else

                        da.Query = "G_ExtrasData_UpdateRecord"
                        da.AddParameter("@ExtraDataID", childRecords(key).PK_LegacyGuardianId)
                        da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
                        da.AddParameter("@RecordType", IxreLioShared.RecType.RECTYPE_LEGACY_GUARDIAN_ID)
                        da.AddParameter("@SchoolID", schoolID)
                        da.AddParameter("@KeyValue", key)
                        da.AddParameter("@Data1", childRecords(key).ZalneVelGuardianId)
                        da.AddParameter("@Data2", childRecords(key).LegacyGuardianId)

                        da.ExecuteNonQuery()

                    End If

                Next

                da.CommitTransaction()

            End Using

        Catch ex As Exception
            MessageBox.Show("SaveLegacyChildIdValues: " & ex.Message, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Merges child and guardian legacy-id records for one school into one LegacyIDs per KeyValue.
    ''' Example: key "12" with a child row of PK 40 and a guardian row of PK 41 yields one entry 12
    ''' carrying both PKs; key "13" with only a guardian row yields an entry with only guardian
    ''' fields filled.
    ''' </summary>
    Friend Shared Function GetLegacyChildIdValues(schoolId As Integer) As Dictionary(Of Integer, DataObjects.LegacyIDs)

        Dim RetValue As New Dictionary(Of Integer, DataObjects.LegacyIDs)

        Dim legacyChildIdRecords As Dictionary(Of String, DataObjects.ExtrasDataRecord) = StoredProcedures.GetExtrasDataRecords(schoolId, IxreLioShared.RecType.RECTYPE_LEGACY_CHILD_ID)
        Dim legacyGuardianIdRecords As Dictionary(Of String, DataObjects.ExtrasDataRecord) = StoredProcedures.GetExtrasDataRecords(schoolId, IxreLioShared.RecType.RECTYPE_LEGACY_GUARDIAN_ID)

        Dim legacyData As DataObjects.LegacyIDs

        For Each key In legacyChildIdRecords.Keys

            legacyData = New DataObjects.LegacyIDs

            legacyData.PK_LegacyChildId = legacyChildIdRecords(key).ExtrasDataId_Pk
            legacyData.LegacyChildId = legacyChildIdRecords(key).Data1
            legacyData.LegacyChildFamilyId = legacyChildIdRecords(key).Data2

            ' Child records are added first, so the guardian loop can fill in existing entries; a
            ' non-numeric KeyValue makes Integer.Parse throw.
            RetValue.Add(Integer.Parse(key), legacyData)

        Next

        For Each key In legacyGuardianIdRecords.Keys

            If RetValue.ContainsKey(CInt(key)) Then
                RetValue(CInt(key)).PK_LegacyGuardianId = legacyGuardianIdRecords(key).ExtrasDataId_Pk
                ' CInt throws if Data1 is not numeric text.
                RetValue(CInt(key)).ZalneVelGuardianId = CInt(legacyGuardianIdRecords(key).Data1)
                RetValue(CInt(key)).LegacyGuardianId = legacyGuardianIdRecords(key).Data2
            Else
                Dim newLegacyData As New DataObjects.LegacyIDs
                newLegacyData.PK_LegacyGuardianId = legacyGuardianIdRecords(key).ExtrasDataId_Pk
                newLegacyData.ZalneVelGuardianId = CInt(legacyGuardianIdRecords(key).Data1)
                newLegacyData.LegacyGuardianId = legacyGuardianIdRecords(key).Data2
                RetValue.Add(CInt(key), newLegacyData)
            End If

        Next

        Return RetValue

    End Function

    ''' <summary>
    ''' Returns one conversion record per row of the child-with-top-relationship query.
    ''' ChildSchoolID, ChildDob and GuardianPersonId use DirectCast and must be non-null with exact
    ''' types; the name columns use ToString, so DBNull names become empty strings.
    ''' </summary>
    Friend Shared Function GetZalneVelPeopleForConversion(schoolId As Integer) As List(Of DataObjects.ZalnevelChildConversionData)

        Dim RetValue As New List(Of DataObjects.ZalnevelChildConversionData)

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString())
            da.Query = "AR_ChildRel_GetAllWithTopRelationshipBySchool"
            da.AddParameter("@SchoolID", schoolId)

            Using dt As DataTable = da.ExecuteDataTable()

                If dt IsNot Nothing Then

                    Dim newRecord As DataObjects.ZalnevelChildConversionData

                    For i As Integer = 0 To dt.Rows.Count - 1

                        newRecord = New DataObjects.ZalnevelChildConversionData

                        newRecord.ChildSchoolID = DirectCast(dt.Rows(i)("ChildSchoolID"), Integer)
                        newRecord.ChildLast = dt.Rows(i)("ChildLast").ToString
                        newRecord.ChildFirst = dt.Rows(i)("ChildFirst").ToString
                        newRecord.ChildMiddle = dt.Rows(i)("ChildMiddle").ToString
                        newRecord.ChildDob = DirectCast(dt.Rows(i)("ChildDob"), Date)

                        newRecord.GuardianPersonId = DirectCast(dt.Rows(i)("GuardianPersonId"), Integer)
                        newRecord.GuardianLast = dt.Rows(i)("GuardianLast").ToString
                        newRecord.GuardianFirst = dt.Rows(i)("GuardianFirst").ToString
                        newRecord.GuardianMiddle = dt.Rows(i)("GuardianMiddle").ToString

                        RetValue.Add(newRecord)

                    Next

                End If

            End Using

        End Using

        Return RetValue

    End Function

    ''' <summary>
    ''' Lists the schools that already have a RECTYPE_LEGACY_ID_DATA_SAVED marker.
    ''' </summary>
    Friend Shared Function GetLegacyIDSavedValues() As List(Of Integer)

        ' 13 is only the initial capacity; the list grows past it as needed.
        Dim RetValue As New List(Of Integer)(13)

        Dim schools As Dictionary(Of String, DataObjects.ExtrasDataRecord) = StoredProcedures.GetExtrasDataRecords(IxreLioShared.RecType.RECTYPE_LEGACY_ID_DATA_SAVED)

        For Each school In schools.Keys

            RetValue.Add(schools(school).SchoolId) ' School is the SchoolId

        Next

        Return RetValue

    End Function

    ''' <summary>
    ''' Inserts a marker with no existence check, so it must run once per school: a second row with
    ''' the same KeyValue makes GetExtrasDataRecords throw on the duplicate key when
    ''' GetLegacyIDSavedValues reads them.
    ''' </summary>
    Friend Shared Sub SaveLegacyIDsSavedIndicator(schoolId As Integer)

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString())
            da.Query = "G_ExtrasData_InsertRecord"
            da.AddParameter("@ExtraID", IxreLioShared.EXTRA_ID)
            da.AddParameter("@RecordType", IxreLioShared.RecType.RECTYPE_LEGACY_ID_DATA_SAVED)
            da.AddParameter("@SchoolID", schoolId)
            da.AddParameter("@KeyValue", schoolId)
            da.AddParameter("@Data1", schoolId.ToString)

            da.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Maps each child row, including the stored selection and paperwork flags and their extras
    ''' PKs, which SaveChildIdIsSelectedValues and SavePaperworkDoneValues later use to choose
    ''' insert or delete. CInt, CStr, CDate and CBool convert values but still throw on DBNull.
    ''' </summary>
    Friend Shared Function GetChildrenForSchool(schoolId As Integer) As List(Of DataObjects.ZalnevelChild)

        Dim childrenList As New List(Of DataObjects.ZalnevelChild)

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString())
            da.Query = "IxreLio_GetChildrenForSchool"
            da.AddParameter("@SchoolID", schoolId)

            Using dt As DataTable = da.ExecuteDataTable

                If dt IsNot Nothing Then

                    Dim newChild As DataObjects.ZalnevelChild

                    For i = 0 To dt.Rows.Count - 1

                        newChild = New DataObjects.ZalnevelChild

                        newChild.SchoolID = schoolId
                        newChild.PersonId = CInt(dt.Rows(i)("PersonID"))
                        newChild.ChildSchoolId = CInt(dt.Rows(i)("ChildSchoolID"))
                        newChild.FirstName = CStr(dt.Rows(i)("FirstName"))
                        newChild.lastName = CStr(dt.Rows(i)("LastName"))
                        newChild.MiddleName = CStr(dt.Rows(i)("Middle"))
                        newChild.DOB = CDate(dt.Rows(i)("DOB"))
                        newChild.ExtrasDataPk = CInt(dt.Rows(i)("ExtrasDataPk"))
                        newChild.ExtrasDataKeyValue = CInt(dt.Rows(i)("ExtrasDataKeyValue"))
                        newChild.ExtrasDataData1 = CBool(dt.Rows(i)("ExtrasDataData1"))
                        ' AsLoaded copies record the flags as read, before any user edits.
                        newChild.AsLoadedExtrasDataData1 = newChild.ExtrasDataData1
                        newChild.ExtrasDataPaperworkPk = CInt(dt.Rows(i)("ExtrasDataPaperworkPk"))
                        newChild.ExtrasDataPaperworkData1 = CBool(dt.Rows(i)("ExtrasDataPaperworkData1"))
                        newChild.AsLoadedExtrasPaperworkData1 = newChild.ExtrasDataPaperworkData1
                        newChild.EnrollStatus = CBool(dt.Rows(i)("EnrollmentStatus"))

                        ' EnrollDate is set only for a real date, as "yyyy-MM-dd" text; for
                        ' ZalnevelNullDate it keeps the object's default.
                        Dim tmpDate As Date = CDate(dt.Rows(i)("EnrollDateCurrent"))

                        If tmpDate <> IxreLioShared.ZalnevelNullDate Then newChild.EnrollDate = tmpDate.ToString("yyyy-MM-dd")

                        childrenList.Add(newChild)

                    Next

                End If

            End Using

        End Using

        Return childrenList

    End Function

    ''' <summary>
    ''' Returns the DataTable itself; Return inside Using disposes the data-access object after the
    ''' table is produced, and the caller owns the table.
    ''' </summary>
    Friend Shared Function GetChildrenForProcessing(schoolId As Integer, ixreLioProgramTrackingCatId As Integer) As DataTable

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString)
            da.Query = "IxreLio_GetChildrenToProcess"
            da.AddParameter("@SchoolID", schoolId)
            da.AddParameter("@IxreLioProgramTrackingCatID", ixreLioProgramTrackingCatId)

            Return da.ExecuteDataTable

        End Using

    End Function

    ''' <summary>
    ''' The child ids travel as a single string parameter, in whatever delimited format the
    ''' procedure expects.
    ''' </summary>
    Friend Shared Function GetGuardiansForProcessing(childSchoolIds As String) As DataTable

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString)
            da.Query = "IxreLio_GetGuardiansToProcess"
            da.AddParameter("@ChildSchoolIDs", childSchoolIds)

            Return da.ExecuteDataTable

        End Using

    End Function

    ''' <summary>
    ''' Writes one event-log row per call with severity 0, event type 0 and component 17, tagged
    ''' with the school and IxreLioShared.ComputerName.
    ''' </summary>
    Friend Shared Sub WriteEventLog(schoolId As Integer, eventMessage As String)

        Using da As New SqlDataAccessLayer

            da.CreateConnection(DatabaseHelper.GetConnectionString)
            da.Query = "G_EventLog_Insert"
            da.AddParameter("@Severity", 0)
            da.AddParameter("@EventType", 0)
            da.AddParameter("@Component", 17)
            da.AddParameter("@EventDate", Date.Now)
            ' ZalnevelUserInfoInstance must be set before logging, or this line throws. The event
            ' is stamped with local time.
            da.AddParameter("@ZalnevelUserID", IxreLioShared.ZalnevelUserInfoInstance.UserId)
            da.AddParameter("@Computer", IxreLioShared.ComputerName)
            da.AddParameter("@EventMessage", eventMessage)
            da.AddParameter("@SchoolID", schoolId)
            da.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Turns text into uppercase hex of the encrypted bytes, with the key usually a record type.
    ''' Returns String.Empty for empty input; VB's = treats Nothing as equal to String.Empty, so
    ''' Nothing also returns String.Empty.
    ''' </summary>
    Friend Shared Function Encrypt(value As String, key As Integer) As String

        If value = String.Empty Then

            Return String.Empty

        Else

            If value Is Nothing Then
                Throw New ArgumentNullException("value")
            End If

            If key < 0 Then
                Throw New ArgumentOutOfRangeException("key")
            End If

            ' Encoding.ASCII replaces characters outside ASCII with "?", so such characters do not
            ' survive the round trip. BitConverter gives text like "1A-2B"; removing dashes gives
            ' "1A2B", which StringToByteArray reads back.
            Return BitConverter.ToString(EncryptionHelper.Encrypt(System.Text.Encoding.ASCII.GetBytes(value), key)).Replace("-", "")

        End If

    End Function

    ''' <summary>
    ''' Reverses Encrypt: hex text to bytes, then EncryptionHelper.Decrypt with the same key. Empty
    ''' or Nothing input returns String.Empty, as in Encrypt.
    ''' </summary>
    Friend Shared Function Decrypt(value As String, key As Integer) As String

        If value = String.Empty Then

            Return String.Empty

        Else

            If value Is Nothing Then
                Throw New ArgumentNullException("value")
            End If

            If key < 0 Then
                Throw New ArgumentOutOfRangeException("key")
            End If

            ' If the text is not valid hex, StringToByteArray returns Nothing and the original
            ' value is returned unchanged instead of throwing.
            Dim s As Byte() = StringToByteArray(value)

            If s IsNot Nothing Then
                Return EncryptionHelper.Decrypt(s, key)
            Else
                Return value
            End If

        End If

    End Function


    ''' <summary>
    ''' Converts a string to a byte array
    ''' </summary>
    ''' <param name="hexString">Hexadecimal text to convert</param>
    ''' <returns>null if string is improper length, byte array if valid</returns>
    Friend Shared Function StringToByteArray(hexString As String) As Byte()

        Try
            ' For "1A2B", characters is 3, so the array has 3 \ 2 + 1 = 2 bytes and the loop reads
            ' pairs at 0 and 2, giving 0x1A and 0x2B. An odd length such as "1A2" makes the last
            ' Substring run past the end and throw, which the Catch turns into Nothing.
            Dim characters As Integer = hexString.Length - 1
            Dim bytes() As Byte = New Byte((characters \ 2)) {}

            For i As Integer = 0 To characters Step 2
                ' Convert.ToByte with base 16 accepts upper or lower case hex digits and throws
                ' FormatException for any other character, which also ends in Nothing.
                bytes(i \ 2) = System.Convert.ToByte(hexString.Substring(i, 2), 16)
            Next

            Return bytes

        Catch
            Return Nothing
        End Try

    End Function

End Class
