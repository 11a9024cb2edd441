' Stand-in for the host's SQL Server database: the Zalnevel tables that IxreLio reads, kept as JSON
' (seeded from seed.json, changes kept in a working copy), and each stored procedure that IxreLio calls
' computed from them. Not the host's schema or code; written from IxreLio's callers.
Imports System.IO
Imports Newtonsoft.Json.Linq

Namespace ZalnevelDb

    Public Class Database
        Private ReadOnly _file As String
        Private _state As State
        Private ReadOnly _lock As New Object

        ''' <summary>The tables at one moment; a transaction works on its own copy.</summary>
        Public Class State
            Public ReadOnly Data As JObject
            Public Sub New(data As JObject)
                Me.Data = data
            End Sub
            Public Function T(name As String) As IEnumerable(Of JObject)
                Return CType(Data(name), JArray).Cast(Of JObject)()
            End Function
        End Class

        ''' <summary>Opens the working copy, first copying the seed there when it is missing or reset is asked.</summary>
        Public Sub New(workingFile As String, seedFile As String, reset As Boolean)
            _file = workingFile
            If reset OrElse Not File.Exists(workingFile) Then File.Copy(seedFile, workingFile, True)
            _state = New State(JObject.Parse(File.ReadAllText(workingFile)))
        End Sub

        Public Function Snapshot() As State
            SyncLock _lock
                Return New State(CType(_state.Data.DeepClone(), JObject))
            End SyncLock
        End Function

        ''' <summary>
        ''' The given tables replace the current ones whole. A transaction committed after another
        ''' session has saved changes therefore drops those changes, unlike SQL Server, which keeps
        ''' both sessions' committed rows.
        ''' </summary>
        Public Sub Commit(changed As State)
            SyncLock _lock
                _state = changed
                File.WriteAllText(_file, _state.Data.ToString())
            End SyncLock
        End Sub

        Public Function RunAndSave(name As String, p As Dictionary(Of String, Object)) As Reply
            SyncLock _lock
                Dim work = Snapshot()
                Dim reply = Run(name, p, work)
                If reply.RowsAffected >= 0 Then Commit(work)
                Return reply
            End SyncLock
        End Function

        ''' <summary>
        ''' Answers only text that calls fn_listextendedproperty with a quoted name, looking the
        ''' value up in Properties by that name alone. Any other text throws NotSupportedException,
        ''' whereas SQL Server runs any batch.
        ''' </summary>
        Public Function RunText(text As String) As Reply
            Dim m = System.Text.RegularExpressions.Regex.Match(text, "fn_listextendedproperty\('(\w+)'")
            If Not m.Success Then Throw New NotSupportedException("Unsupported query: " & text)
            Dim reply As New Reply()
            Dim rows As New List(Of Object())
            Dim value = _state.Data("Properties")(m.Groups(1).Value)
            If value IsNot Nothing Then rows.Add(New Object() {CStr(value)})
            reply.Sets.Add(Result("value:s", rows))
            Return reply
        End Function

        Private Shared Function Result(columns As String, rows As IEnumerable(Of Object())) As KeyValuePair(Of List(Of Column), List(Of Object()))
            Dim list = columns.Split(","c).Select(Function(c) New Column(c.Split(":"c)(0), c.Split(":"c)(1)(0))).ToList()
            Return New KeyValuePair(Of List(Of Column), List(Of Object()))(list, rows.ToList())
        End Function

        Private Shared Function Values(row As JObject, names As String) As Object()
            Return names.Split(","c).Select(Function(n) CType(row(n), JValue)?.Value).ToArray()
        End Function

        Private Shared Function Int(p As Dictionary(Of String, Object), name As String) As Integer
            Return Convert.ToInt32(p(name))
        End Function

        ''' <summary>Data columns are text, as SQL Server converts a bit to '1' / '0'.</summary>
        Private Shared Function AsText(value As Object) As String
            If value Is Nothing Then Return Nothing
            If TypeOf value Is Boolean Then Return If(CBool(value), "1", "0")
            Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Shared Function DateOf(row As JObject, name As String) As Date
            Dim v = row(name)
            If v Is Nothing OrElse v.Type = JTokenType.Null Then Return New Date(1900, 1, 1)
            Return v.Value(Of Date)()
        End Function

        Private Shared Function Extra(s As State, recordType As Integer, schoolId As Integer, key As Integer) As JObject
            Return s.T("ExtrasData").FirstOrDefault(Function(e) CInt(e("RecordType")) = recordType AndAlso CInt(e("SchoolID")) = schoolId AndAlso CStr(e("KeyValue")) = key.ToString())
        End Function

        Private Shared Function FindPerson(s As State, id As Integer) As JObject
            Return s.T("Persons").FirstOrDefault(Function(x) CInt(x("PersonID")) = id)
        End Function

        Private Shared Function TopRelation(s As State, childSchoolId As Integer) As JObject
            Return s.T("ChildRels").Where(Function(r) CInt(r("ChildSchoolID")) = childSchoolId).OrderBy(Function(r) CInt(r("SortOrder"))).FirstOrDefault()
        End Function

        Private Shared Function Item(s As State, child As JObject, categoryId As Integer) As JObject
            Return s.T("TrackingItems").FirstOrDefault(Function(i) CInt(i("TrackingCategoryID")) = categoryId AndAlso
                child("TrackingItems").Values(Of Integer)().Contains(CInt(i("TrackingItemID"))))
        End Function

        Private Shared Function Row(extraRecord As JObject) As Object()
            Return Values(extraRecord, "ExtraDataID,ExtraID,RecordType,SchoolID,KeyValue,Data1,Data2")
        End Function

        Private Const ExtrasColumns = "ExtraDataID:i,ExtraID:i,RecordType:i,SchoolID:i,KeyValue:s,Data1:s,Data2:s"

        ''' <summary>Runs one stored procedure against the given tables.</summary>
        Public Function Run(name As String, p As Dictionary(Of String, Object), s As State) As Reply
            Dim reply As New Reply()
            Dim rows As New List(Of Object())
            Select Case name.ToLowerInvariant()
                ' Matches only the bare procedure name, ignoring case. A schema-qualified name
                ' such as dbo.G_EventLog_Insert falls through to the error below, while SQL Server
                ' resolves it.
                Case "utility_gettnginstallmentid"
                    reply.Sets.Add(Result("value:s", {New Object() {CStr(s.Data("InstallationId"))}}))
                Case "g_zalneveluser_read"
                    Dim users = s.T("Users").Where(Function(u) CInt(u("UserID")) = Int(p, "ZalneVelUserID"))
                    reply.Sets.Add(Result("Title:s,Identifier:s,UserName:s,UserGroupTID:i,IsActive:b,FirstName:s,MiddleInit:s,LastName:s",
                        users.Select(Function(u) Values(u, "Title,Identifier,UserName,UserGroupTID,IsActive,FirstName,MiddleInit,LastName"))))
                Case "g_typestable_readbytid"
                    reply.Sets.Add(Result("TypeDescription:s", s.T("Types").Where(Function(t) CInt(t("TID")) = Int(p, "TID")).Select(Function(t) Values(t, "TypeDescription"))))
                Case "g_schools_getinfowithregionsbyuserid"
                    Dim user = s.T("Users").FirstOrDefault(Function(u) CInt(u("UserID")) = Int(p, "ZalneVelUserId"))
                    Dim visible = If(user Is Nothing, New List(Of Integer), user("Schools").Values(Of Integer)().ToList())
                    For Each school In s.T("Schools").Where(Function(x) visible.Contains(CInt(x("SchoolID")))).OrderBy(Function(x) CInt(x("SortOrder")))
                        Dim region = s.T("Regions").First(Function(r) CInt(r("RegionID")) = CInt(school("RegionID")))
                        rows.Add(Values(region, "RegionID,RegionCode,RegionName,SortOrder").Concat(Values(school, "SortOrder,SchoolID,SchoolCode,SchoolName,Address1,Address2,City,Region,PostalCode,AreaCode1,PhoneNumber1,AreaCode2,PhoneNumber2,AreaCodeFax,FaxNumber")).ToArray())
                    Next
                    reply.Sets.Add(Result("RegionID:i,RegionCode:s,RegionName:s,SortOrder:i,SchoolSortOrder:i,SchoolID:i,SchoolCode:s,SchoolName:s,Address1:s,Address2:s,City:s,Region:s,PostalCode:s,AreaCode1:s,PhoneNumber1:s,AreaCode2:s,PhoneNumber2:s,AreaCodeFax:s,FaxNumber:s", rows))
                Case "g_extrasdata_getinfobyextraid"
                    reply.Sets.Add(Result(ExtrasColumns, s.T("ExtrasData").Where(Function(e) CInt(e("ExtraID")) = Int(p, "ExtraID")).Select(Function(e) Row(e))))
                Case "g_extrasdata_getinfobyextraidschoolidtypeid"
                    reply.Sets.Add(Result(ExtrasColumns, s.T("ExtrasData").Where(Function(e) CInt(e("ExtraID")) = Int(p, "ExtraID") AndAlso
                        CInt(e("SchoolID")) = Int(p, "SchoolID") AndAlso CInt(e("RecordType")) = Int(p, "RecordType")).Select(Function(e) Row(e))))
                Case "g_extrasdata_insertrecord"
                    Dim id = CInt(s.Data("NextExtraDataID"))
                    s.Data("NextExtraDataID") = id + 1
                    CType(s.Data("ExtrasData"), JArray).Add(New JObject(New JProperty("ExtraDataID", id), New JProperty("ExtraID", Int(p, "ExtraID")),
                        New JProperty("RecordType", Int(p, "RecordType")), New JProperty("SchoolID", Int(p, "SchoolID")), New JProperty("KeyValue", AsText(p("KeyValue"))),
                        New JProperty("Data1", AsText(p("Data1"))), New JProperty("Data2", If(p.ContainsKey("Data2"), AsText(p("Data2")), Nothing))))
                    reply.RowsAffected = 1
                Case "g_extrasdata_updaterecord"
                    Dim e = s.T("ExtrasData").FirstOrDefault(Function(x) CInt(x("ExtraDataID")) = Int(p, "ExtraDataID"))
                    If e Is Nothing Then Throw New InvalidOperationException("ExtrasData row " & Int(p, "ExtraDataID") & " does not exist.")
                    For Each field In {"ExtraID", "RecordType", "SchoolID"}
                        e(field) = Int(p, field)
                    Next
                    For Each field In {"KeyValue", "Data1", "Data2"}
                        If p.ContainsKey(field) Then e(field) = AsText(p(field))
                    Next
                    reply.RowsAffected = 1
                Case "g_extrasdata_deleterecord"
                    Dim e = s.T("ExtrasData").FirstOrDefault(Function(x) CInt(x("ExtraDataID")) = Int(p, "ExtraDataID"))
                    reply.RowsAffected = 0
                    If e IsNot Nothing Then e.Remove() : reply.RowsAffected = 1
                Case "ixrelio_getprogramtrackingid"
                    Dim category = s.T("TrackingCategories").FirstOrDefault(Function(c) CInt(c("SchoolID")) = Int(p, "SchoolId") AndAlso CStr(c("Description")) = "IxreLio Program")
                    reply.Sets.Add(Result("TrackingCategoryID:i", {New Object() {If(category Is Nothing, -1, CInt(category("TrackingCategoryID")))}}))
                Case "g_trackingitems_getbycategoryid"
                    reply.Sets.Add(Result("Description:s", s.T("TrackingItems").Where(Function(i) CInt(i("TrackingCategoryID")) = Int(p, "TrackingCategory")).Select(Function(i) Values(i, "Description"))))
                Case "ixrelio_getchildrenforschool"
                    Dim schoolId = Int(p, "SchoolID")
                    For Each child In s.T("ChildSchools").Where(Function(c) CInt(c("SchoolID")) = schoolId)
                        Dim id = CInt(child("ChildSchoolID"))
                        Dim person = FindPerson(s, CInt(child("PersonID")))
                        Dim selected = Extra(s, 2, schoolId, id)
                        Dim paperwork = Extra(s, 8, schoolId, id)
                        rows.Add(New Object() {child("PersonID").Value(Of Integer)(), id, CStr(person("FirstName")), CStr(person("LastName")), CStr(person("Middle")), DateOf(person, "DOB"),
                            If(selected Is Nothing, -1, CInt(selected("ExtraDataID"))), selected IsNot Nothing, If(selected Is Nothing, -1, CInt(selected("KeyValue"))),
                            If(paperwork Is Nothing, -1, CInt(paperwork("ExtraDataID"))), paperwork IsNot Nothing, CBool(child("EnrollmentStatus")), DateOf(child, "EnrollDateCurrent")})
                    Next
                    reply.Sets.Add(Result("PersonID:i,ChildSchoolID:i,FirstName:s,LastName:s,Middle:s,DOB:d,ExtrasDataPk:i,ExtrasDataData1:b,ExtrasDataKeyValue:i,ExtrasDataPaperworkPk:i,ExtrasDataPaperworkData1:b,EnrollmentStatus:b,EnrollDateCurrent:d", rows))
                Case "ixrelio_getchildrentoprocess"
                    Dim schoolId = Int(p, "SchoolID")
                    For Each child In s.T("ChildSchools").Where(Function(c) CInt(c("SchoolID")) = schoolId)
                        Dim id = CInt(child("ChildSchoolID"))
                        If Extra(s, 2, schoolId, id) Is Nothing Then Continue For
                        Dim person = FindPerson(s, CInt(child("PersonID")))
                        Dim program = Item(s, child, Int(p, "IxreLioProgramTrackingCatID"))
                        Dim legacy = Extra(s, 5, schoolId, id)
                        Dim paperwork = Extra(s, 8, schoolId, id)
                        rows.Add(New Object() {id, If(program Is Nothing, "", CStr(program("Description"))), If(legacy Is Nothing, "", CStr(legacy("Data1"))), If(legacy Is Nothing, "", If(CStr(legacy("Data2")), "")),
                            CBool(child("EnrollmentStatus")), If(paperwork Is Nothing, -1, CInt(paperwork("ExtraDataID"))), paperwork IsNot Nothing,
                            CStr(person("LastName")), CStr(person("FirstName")), CStr(person("Middle")), DateOf(person, "DOB"), CStr(child("PrimaryClassroom")),
                            DateOf(child, "EnrollDateFirst"), DateOf(child, "EnrollDateCurrent"), CStr(person("Gender"))})
                    Next
                    reply.Sets.Add(Result("ChildSchoolID:i,MMProgramId:s,MMLegacyChildID:s,MMLegacyFamilyID:s,EnrollmentStatus:b,IsMMPaperworkDonePK:i,IsMMPaperworkDone:b,LastName:s,FirstName:s,Middle:s,DOB:d,PrimaryClassroom:s,EnrollDateFirst:d,EnrollDateCurrent:d,Gender:s", rows))
                Case "ixrelio_getguardianstoprocess"
                    Dim ids = CStr(p("ChildSchoolIDs")).Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) CInt(x))
                    For Each id In ids
                        Dim relation = TopRelation(s, id)
                        If relation Is Nothing Then Continue For
                        Dim child = s.T("ChildSchools").First(Function(c) CInt(c("ChildSchoolID")) = id)
                        Dim guardian = FindPerson(s, CInt(relation("PersonID")))
                        Dim legacy = Extra(s, 6, CInt(child("SchoolID")), id)
                        Dim fields = If(guardian Is Nothing, New Object(11) {}, Values(guardian, "LastName,FirstName,Middle,Address1,Address2,City,State,ZipCode,AreaCode,PhoneTypeDesc,PhoneNumber,Email"))
                        rows.Add(New Object() {If(guardian Is Nothing, -99, CInt(relation("PersonID"))), id}.Concat(fields).Concat({CStr(relation("RelDescription")), If(legacy Is Nothing, "", CStr(legacy("Data2")))}).ToArray())
                    Next
                    reply.Sets.Add(Result("PersonID:i,ChildSchoolID:i,LastName:s,FirstName:s,MiddleName:s,Address1:s,Address2:s,City:s,State:s,ZipCode:s,AreaCode:s,PhoneTypeDesc:s,PhoneNumber:s,Email:s,ChildRelDesc:s,MMLegacyGuardianID:s", rows))
                Case "ar_childrel_getallwithtoprelationshipbyschool"
                    For Each child In s.T("ChildSchools").Where(Function(c) CInt(c("SchoolID")) = Int(p, "SchoolID"))
                        Dim person = FindPerson(s, CInt(child("PersonID")))
                        Dim relation = TopRelation(s, CInt(child("ChildSchoolID")))
                        Dim guardian = If(relation Is Nothing, Nothing, FindPerson(s, CInt(relation("PersonID"))))
                        If guardian Is Nothing Then Continue For
                        rows.Add(New Object() {CInt(child("ChildSchoolID")), CStr(person("LastName")), CStr(person("FirstName")), CStr(person("Middle")), DateOf(person, "DOB"),
                            CInt(guardian("PersonID")), CStr(guardian("LastName")), CStr(guardian("FirstName")), CStr(guardian("Middle"))})
                    Next
                    reply.Sets.Add(Result("ChildSchoolID:i,ChildLast:s,ChildFirst:s,ChildMiddle:s,ChildDob:d,GuardianPersonId:i,GuardianLast:s,GuardianFirst:s,GuardianMiddle:s", rows))
                Case "g_eventlog_insert"
                    CType(s.Data("EventLog"), JArray).Add(New JObject(p.Select(Function(x) New JProperty(x.Key, x.Value))))
                    reply.RowsAffected = 1
                Case Else
                    Throw New InvalidOperationException("Could not find stored procedure '" & name & "'.")
            End Select
            Return reply
        End Function
    End Class

End Namespace
