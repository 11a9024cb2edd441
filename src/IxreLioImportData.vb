' Builds one import payload for a single school. CreateData validates its arguments, stores them
' in fields and fills one center record whose families come from GetCenterFamilies. That method
' loads the school's children and, through GetGuardians, a lookup of one guardian per child. For
' each child row it applies an optional sub-school filter, then calls GetChild and then
' GetGuardian. Both helpers record problems through AddErrInfo into the shared per-child ErrInfo
' and return Nothing once any problem exists, so a child with any error is left out and its
' messages are copied into SchoolErrors. Each kept family holds one child and one guardian, and
' CountOfAddedRecords counts those families.
Imports Zalnevel.LockScreenHelper.Infrastructure
Imports Zalnevel.LockScreenHelper.DataObjects


Friend NotInheritable Class IxreLioImportData
    ''' <summary>
    ''' Set by CreateData; used in the center identifier, in the fallback child, family and guardian
    ''' identifiers, and in the children stored procedure call.
    ''' </summary>
    Private _schoolId As Integer
    Private _schoolName As String = String.Empty
    ''' <summary>
    ''' Passed to the children stored procedure; CreateData accepts -1 or any larger value.
    ''' </summary>
    Private _ixreLioProgramTrackingId As Integer = -1
    ''' <summary>
    ''' Either empty, so every child row is kept, or a string such as "-B" that must match the first
    ''' character of a child's MMProgramId; it is also appended to the center identifier.
    ''' </summary>
    Private _subSchoolSuffix As String = String.Empty
    ''' <summary>
    ''' Keyed by child school id, with one raw guardian per child, and filled by GetGuardians before
    ''' any child is processed; Dictionary.Add throws if the guardian query returns two rows for the
    ''' same child.
    ''' </summary>
    Private _guardians As New Dictionary(Of Integer, GuardianInfoRawData)
    ''' <summary>
    ''' Grows across every CreateData call on the same instance, since nothing here clears it; each
    ''' rejected child adds its name, its indented messages and a blank line.
    ''' </summary>
    Private _schoolErrors As New System.Text.StringBuilder
    ''' <summary>
    ''' Reset to Nothing at the start of each child row and created lazily by AddErrInfo, so a
    ''' non-Nothing value means the current child has at least one problem; GetChild and GetGuardian
    ''' both read it, so an error found in the child data also makes GetGuardian return Nothing.
    ''' </summary>
    Private _childErr As ErrInfo
    ''' <summary>
    ''' Written by GetChild and read by GetGuardian for its error messages, so GetChild must run
    ''' first for each row.
    ''' </summary>
    Private _currentChildFullName As String = String.Empty
    ''' <summary>
    ''' Like the error log, this counter is never reset between calls.
    ''' </summary>
    Private _recordsAdded As Integer
    ''' <summary>
    ''' Matches "555-1234" or "555-555-1234": an optional three digits and a dash, then three
    ''' digits, a dash and four digits.
    ''' </summary>
    Private RegXphone As New System.Text.RegularExpressions.Regex("^(?:[0-9]{3}[-])?[0-9]{3}[-]{1}[0-9]{4}$")
    ''' <summary>
    ''' Matches exactly five digits, optionally followed by a dash and four digits; surrounding
    ''' spaces cause a mismatch.
    ''' </summary>
    Private RegXzip As New System.Text.RegularExpressions.Regex("^\d{5}(-\d{4})?$")

    ''' <summary>
    ''' Collects the messages for one child under the display name given when it is created.
    ''' </summary>
    Private Class ErrInfo

        Public Sub New(sourceName As String)
            Name = sourceName
        End Sub

        Public Name As String
        Public Errors As New List(Of String)
    End Class

    Public ReadOnly Property SchoolErrors As System.Text.StringBuilder
        Get
            Return _schoolErrors
        End Get
    End Property

    Public ReadOnly Property CountOfAddedRecords As Integer
        Get
            Return _recordsAdded
        End Get
    End Property

    ''' <summary>
    ''' Every argument check throws ArgumentOutOfRangeException, including the checks for null or
    ''' empty strings.
    ''' </summary>
    Public Function CreateData(schoolId As Integer, schoolName As String, ixreLioProgramTrackingCode As Integer, subSchoolSuffix As String) As ImportData
        If (schoolId < 1) Then
            Throw New ArgumentOutOfRangeException("schoolId")
        End If

        If (String.IsNullOrEmpty(schoolName)) Then
            Throw New ArgumentOutOfRangeException("schoolName")
        End If

        If (ixreLioProgramTrackingCode < -1) Then
            Throw New ArgumentOutOfRangeException("ixreLioProgramTrackingCode")
        End If

        ' An empty suffix is allowed and turns the sub-school filter off; only Nothing is refused.
        If (subSchoolSuffix Is Nothing) Then
            Throw New ArgumentOutOfRangeException("subSchoolSuffix")
        End If

        _schoolId = schoolId
        _schoolName = schoolName
        _ixreLioProgramTrackingId = ixreLioProgramTrackingCode
        _subSchoolSuffix = subSchoolSuffix

        Dim o = New ImportData With {.ClientIdentifier = IxreLioShared.CompanyCredentials.Identifier _
                , .ClientCredentials = IxreLioShared.CompanyCredentials.Credential _
                , .DataSource = "Zalnevel MM " & IxreLioShared.MyVersion _
                , .SubmissionDate = DateTime.Today _
                }
        ' implies one school per import
        o.CenterData = New ImportDataCenterData() {New ImportDataCenterData()}
        Dim center = o.CenterData(0)
        ' The suffix ends the identifier. For example, school 42 with suffix "-B" gives the
        ' installation id followed by "-42-B", and an empty suffix makes it end in "-42".
        center.CenterIdentifier = IxreLioShared.InstallationId & "-" & _schoolId.ToString() & _subSchoolSuffix
        ' GetCenterFamilies reads the fields assigned above, so they must be set before this call.
        center.Families = GetCenterFamilies()

        Return o
    End Function

    Private Function GetCenterFamilies() As ImportDataCenterDataFamilyInfo()

        Dim families As New List(Of ImportDataCenterDataFamilyInfo)(101)
        Dim tblChildren = StoredProcedures.GetChildrenForProcessing(_schoolId, _ixreLioProgramTrackingId)
        ' Runs before the loop so the guardian lookup is complete when GetGuardian is called; it
        ' also runs when the children table is Nothing, and then passes an empty id list.
        GetGuardians(tblChildren)

        If (tblChildren IsNot Nothing) Then
            For i As Integer = 0 To tblChildren.Rows.Count - 1
                ' DirectCast requires the column to hold an Integer; any other type throws
                ' InvalidCastException.
                Dim childSchoolId = DirectCast(tblChildren.Rows(i)("ChildSchoolID"), Integer)
                Dim skipChild As Boolean = False
                ' Clearing here keeps one child's errors from carrying over into the next child's
                ' result.
                _childErr = Nothing

                ' exclude non-sub schools if needed
                If _subSchoolSuffix <> "" Then
                    ' Only the first character of the trimmed, upper-cased code counts. For
                    ' example, suffix "-B" and code " b12 " give "B12", and "-B" matches, so the
                    ' child is kept; an empty code is always skipped. Because the code is
                    ' upper-cased, a suffix with a lower-case letter never matches.
                    Dim externalCode As String = tblChildren.Rows(i)("MMProgramId").ToString.Trim.ToUpper
                    If externalCode.Length = 0 Then
                        skipChild = True
                    ElseIf "-" & externalCode.Substring(0, 1) <> _subSchoolSuffix Then
                        skipChild = True
                    Else
                        skipChild = False
                    End If
                End If

                If Not skipChild Then

                    ' GetChild must come before GetGuardian: it sets the current child name used
                    ' in guardian messages, and its errors make GetGuardian return Nothing.
                    Dim child = GetChild(childSchoolId, tblChildren.Rows(i))
                    Dim guardian = GetGuardian(childSchoolId)

                    ' Either call returns Nothing only after AddErrInfo has run, so _childErr is
                    ' set whenever this branch is taken; the log gets the name line, each indented
                    ' message, then a blank line.
                    If child Is Nothing OrElse guardian Is Nothing Then
                        ' log it
                        If _childErr IsNot Nothing Then
                            _schoolErrors.AppendLine(_childErr.Name)
                            For Each errDesc In _childErr.Errors
                                _schoolErrors.AppendLine(errDesc)
                            Next
                            _schoolErrors.AppendLine()
                        End If
                        skipChild = True
                    End If

                    If Not skipChild Then
                        Dim family As New ImportDataCenterDataFamilyInfo()
                        ' The legacy family id is used only when both the legacy child id and the
                        ' legacy family id are present. Otherwise the family is named like the
                        ' fallback child id, so school 42 and child 1007 give "42-1007".
                        If tblChildren.Rows(i)("MMLegacyChildID").ToString <> String.Empty AndAlso tblChildren.Rows(i)("MMLegacyFamilyID").ToString <> String.Empty Then
                            ' legacy installation uses new methodology
                            family.FamilyIdentifier = tblChildren.Rows(i)("MMLegacyFamilyID").ToString
                        Else
                            family.FamilyIdentifier = _schoolId.ToString & "-" & childSchoolId.ToString()
                        End If
                        ' Each family carries exactly one child and one guardian.
                        family.Children = New ChildInfo() {child}
                        family.Guardians = New GuardianInfo() {guardian}
                        families.Add(family)
                        _recordsAdded += 1
                    End If

                End If
            Next
        End If

        ' An empty array is returned when there are no rows or every child was skipped.
        Return families.ToArray()
    End Function

    ''' <summary>
    ''' Builds a ChildInfo from one child row and returns Nothing if any required field was missing
    ''' or invalid; the error entries stay in _childErr for the caller to log. For a withdrawn child
    ''' it can also delete a stored record.
    ''' </summary>
    Private Function GetChild(childSchoolId As Integer, dr As DataRow) As ChildInfo

        Dim child As New ChildInfo()

        ' Identifier
        If dr("MMLegacyChildID").ToString <> String.Empty Then
            ' legacy installation uses new methodology
            child.ChildIdentifier = dr("MMLegacyChildID").ToString
        Else
            ' Fallback id: school 42 and child 1007 give "42-1007", which matches the fallback
            ' family id.
            child.ChildIdentifier = _schoolId.ToString & "-" & childSchoolId.ToString()
        End If

        ' Status
        If Not DirectCast(dr("EnrollmentStatus"), Boolean) Then
            ' A False enrollment flag means Withdrawn, whatever the paperwork flag says.
            child.Status = ChildInfoStatus.Withdrawn
            ' Only a key of zero or more triggers the delete, and this happens while the payload
            ' is being built, before it is known whether the child will be kept.
            If DirectCast(dr("IsMMPaperworkDonePK"), Integer) > -1 Then
                ' so be sure/certain that back true if the child re-enrolls
                StoredProcedures.DeleteExtrasDataRecordByPk(DirectCast(dr("IsMMPaperworkDonePK"), Integer))
            End If
        Else
            ' Enrolled children are Active once paperwork is done and Pending otherwise.
            If DirectCast(dr("IsMMPaperworkDone"), Boolean) Then
                child.Status = ChildInfoStatus.Active
            Else
                child.Status = ChildInfoStatus.Pending
            End If
        End If

        ' Name
        child.LastName = dr("LastName").ToString
        child.FirstName = dr("FirstName").ToString
        child.MiddleName = dr("Middle").ToString
        ' Trim removes only the outer spaces, so "Lee, Sam " becomes "Lee, Sam" when there is no
        ' middle name.
        _currentChildFullName = (child.LastName & ", " & child.FirstName & " " & child.MiddleName).Trim

        ' DOB
        If DirectCast(dr("DOB"), Date) = IxreLioShared.ZalnevelNullDate Then
            ' Processing continues so every problem is collected, but any error makes the method
            ' return Nothing at the end.
            AddErrInfo(_currentChildFullName, "Date of Birth is missing.")
        Else
            child.DateOfBirth = DirectCast(dr("DOB"), Date)
            child.DateOfBirthSpecified = True
        End If

        ' Classroom
        Dim classroomName = dr("PrimaryClassroom").ToString
        ' The names "Unknown" and empty leave ClassroomName unset.
        If classroomName <> "Unknown" And classroomName <> String.Empty Then
            If classroomName.Length > 30 Then ' limit for IxreLio currently 30.  5/10/16
                ' The name is cut to 30 characters before it is trimmed, so a space at the cut is
                ' removed and the result can be shorter than 30.
                classroomName = classroomName.Substring(0, 30)
            End If
            child.ClassroomName = classroomName.Trim
        End If

        ' MealReimbursementInfo
        child.MealReimbursementInfo = New MealReimbursementInfo With {
            .MealReimbursementLevel = MealReimbursementInfoMealReimbursementLevel.Unknown
        }

        ' Enrollment
        ' This tough call has bugged me since I started working on MM import.  8/24/15
        ' This pesky big future problem is that school can and do enter dates incorrectly (either knowing and putting date in the future or by typo).
        '  If the school where to fix the date later on, then it could result in problems in the IxreLio process. Thus, I had to make some arbitrary future plan. 
        '  school input dates in the future within a week are acceptable, but beyound that we going to use effect status date instead and maybe send a error message
        '   (although no means currently available for responding to school).  
        '  Also, this past date thing.  we can get school trying to be cute here too by sending in the status as withdrawn and a past enroll date. If that is truly
        ' the case (pre-enroll withdrawal) the customer has to manually contact IxreLio.
        '  8/24/15
        Dim enrollDateOrig = DirectCast(dr("EnrollDateFirst"), Date)
        Dim enrollDateCurrent = DirectCast(dr("EnrollDateCurrent"), Date)
        ' Today and the seven-day limit are taken once per child from the local date.
        Dim today = Date.Today
        Dim oneWeekFromToday = today.AddDays(7)

        ' Withdrawn children get only a withdrawn date, taken from the current enroll date; a date
        ' at or before the null date leaves it unspecified. Active children match neither branch
        ' and get no enrollment dates.
        If child.Status = ChildInfoStatus.Withdrawn Then
            If enrollDateCurrent > IxreLioShared.ZalnevelNullDate Then
                child.WithdrawnDate = enrollDateCurrent
                child.WithdrawnDateSpecified = True
            End If


        ElseIf child.Status = ChildInfoStatus.Pending OrElse child.Status = ChildInfoStatus.Unspecified Then
            ' This applies only to pending or unspecified children. If a special food-program date is
            ' set and is later than the current enroll date, the current date moves up to it, as
            ' long as it is no more than 7 days ahead. Example: enroll date 30 days ago and
            ' program date 3 days ahead gives the program date. A program date 10 days ahead
            ' leaves the enroll date unchanged.
            If IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDate > IxreLioShared.ZalnevelNullDate _
                        AndAlso enrollDateCurrent < IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDate _
                        AndAlso IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDate <= oneWeekFromToday _
                        Then
                enrollDateCurrent = IxreLioShared.SpecialFoodProgramEnrollDate.FPEnrollDate
            End If

            child.EnrollmentDateCurrent = enrollDateCurrent
            child.EnrollmentDateCurrentSpecified = True
            ' Without a valid first enroll date, the original date copies the current one, which
            ' may already have been moved to the program date.
            If enrollDateOrig > IxreLioShared.ZalnevelNullDate Then
                child.EnrollmentDateOriginal = enrollDateOrig
                child.EnrollmentDateOriginalSpecified = True
            Else
                child.EnrollmentDateOriginal = enrollDateCurrent
                child.EnrollmentDateOriginalSpecified = True
            End If
        End If

        child.SchoolName = _schoolName

        ' Gender
        Select Case dr("Gender").ToString
            ' "U" is an error that rejects the child. Any value other than "U", "F" or "M" leaves
            ' Gender at its default, while GenderSpecified is still set to True.
            Case "U"
                AddErrInfo(_currentChildFullName, "Gender is not specified.")
            Case "F"
                child.Gender = ChildInfoGender.Female
            Case "M"
                child.Gender = ChildInfoGender.Male
        End Select
        child.GenderSpecified = True

        'RacialDesignations
        child.RacialDesignations = New RacialDesignationsRacialDesignation() {RacialDesignationsRacialDesignation.Unknown}

        ' Any error recorded for this child, from the DOB or gender checks, yields Nothing.
        If _childErr Is Nothing Then
            Return child
        Else
            Return Nothing
        End If

    End Function


    ''' <summary>
    ''' Builds the single primary guardian for a child from the lookup that GetGuardians filled. It
    ''' returns Nothing when the guardian is missing, flagged or incomplete, or when GetChild
    ''' already recorded an error for the same child.
    ''' </summary>
    Private Function GetGuardian(childSchoolId As Integer) As GuardianInfo
        ' Guardian
        ' can get away with this here because there is only one guardian and it is the custdian (if we start sending all the guardians they will all need full info
        If _guardians.ContainsKey(childSchoolId) Then

            Dim raw = _guardians.Item(childSchoolId)
            If raw.PersonID = -99 Then
                ' PersonID = -99 is my flag that the guardian is not in zalnevel (usually this means an error by center).
                AddErrInfo(_currentChildFullName, "Guardian not found.")
                Return Nothing
            End If
            Dim guardian As New GuardianInfo()

            ' Identifier
            If raw.LegacyIxreLioID <> String.Empty Then
                ' legacy installation keeps legacy ident
                guardian.GuardianIdentifier = raw.LegacyIxreLioID
            Else
                ' Fallback id: school 42 and person 3001 give "42-3001".
                guardian.GuardianIdentifier = _schoolId & "-" & raw.PersonID
            End If

            ' Status
            guardian.Status = GuardianInfoStatus.Active
            ' Every guardian is sent as Active and primary; the relationship that follows is
            ' derived partly from the identifier set above, so the identifier must be assigned
            ' first.
            guardian.IsPrimaryGuardian = True

            ' Rel
            guardian.RelationshipToChild = GetGuardianType(raw.RelDescription, guardian.GuardianIdentifier)

            ' Name
            guardian.LastName = raw.LastName
            guardian.FirstName = raw.FirstName
            guardian.MiddleName = raw.MiddleName

            ' Address
            Dim addy As AddressInfo() = {New AddressInfo()}
            ' GetAddress joins both street lines and caps the length at 100 characters.
            Dim streetAddress = GetAddress(raw.Address1, raw.Address2)

            If streetAddress = String.Empty Then
                AddErrInfo(_currentChildFullName, "Guardian address street address is missing.")
            Else
                addy(0).Address = streetAddress
            End If

            If raw.City = String.Empty Then
                AddErrInfo(_currentChildFullName, "Guardian adddress city is missing.")
            Else
                addy(0).City = raw.City
            End If

            If raw.State = String.Empty Then
                AddErrInfo(_currentChildFullName, "Guardian adddress state is missing.")
            Else
                ' Unrecognized codes map to Unknown without an error, so only an empty state is
                ' reported.
                addy(0).State = GetState(raw.State)
            End If

            ' The zip is not trimmed, so surrounding whitespace makes it invalid, and a partial
            ' plus-four such as "12345-678" also fails.
            If GetZip(raw.ZipCode) = String.Empty Then
                AddErrInfo(_currentChildFullName, "Guardian address zip code is missing or invalid. (55555 or 55555-5555)")
            Else
                addy(0).ZipCode = GetZip(raw.ZipCode)
            End If

            addy(0).Type = AddressInfoType.Other
            guardian.Addresses = New GuardianInfoAddresses With {.AddressInfo = addy}

            ' Phone
            Dim phones As PhoneInfo() = {New PhoneInfo()}
            ' Returns "ddd-ddd-dddd", "ddd-dddd" when the area code is unusable, or an empty
            ' string.
            Dim fullNumber = GetPhoneNumber(raw.AreaCode, raw.PhoneNumber)

            ' Length 8 is the "555-1234" form without an area code, which the regex accepts but
            ' this check rejects; on failure Phones stays unset.
            If fullNumber = String.Empty OrElse fullNumber.Length = 8 Then ' it was missing ac 2/20/12
                AddErrInfo(_currentChildFullName, "Guardian phone number missing or invalid. It must include area code. (555-555-5555)")
            Else
                phones(0).Number = fullNumber
                phones(0).Type = GetPhoneType(raw.PhoneTypeDesc)
                guardian.Phones = New GuardianInfoPhones With {.PhoneInfo = phones}
            End If

            ' Email
            If raw.Email <> String.Empty Then
                ' An invalid email is dropped without recording an error.
                Dim email = GetEmail(raw.Email)
                If email <> String.Empty Then
                    guardian.Email = email
                End If
            End If

            If _childErr Is Nothing Then
                Return guardian
            Else
                Return Nothing
            End If

        Else
            AddErrInfo(_currentChildFullName, "Guardian not found")
            Return Nothing ' no custodian was found for child id
        End If

    End Function

    ''' <summary>
    ''' Builds the one-guardian-per-child lookup with a single stored procedure call that receives
    ''' the child ids as a comma-separated list; rows 7, 9 and 12 give "7,9,12" once the trailing
    ''' comma is trimmed.
    ''' </summary>
    Private Sub GetGuardians(tblChildren As DataTable)

        Dim childrenSchoolIDs As New System.Text.StringBuilder(2000)

        If tblChildren IsNot Nothing Then
            For i As Integer = 0 To tblChildren.Rows.Count - 1
                childrenSchoolIDs.Append(tblChildren.Rows(i)("ChildSchoolID").ToString & ",")
            Next
        End If

        Dim tblGuardians = StoredProcedures.GetGuardiansForProcessing(childrenSchoolIDs.ToString.TrimEnd(","c))

        ' it was to get custo so I want all guardians
        If tblGuardians IsNot Nothing Then

            For i As Integer = 0 To tblGuardians.Rows.Count - 1
                Dim raw As New GuardianInfoRawData()
                ' PersonID and ChildSchoolID are cast directly and must hold Integers; the other
                ' columns go through ToString.
                raw.PersonID = DirectCast(tblGuardians.Rows(i)("PersonID"), Integer)
                raw.ChildSchoolID = DirectCast(tblGuardians.Rows(i)("ChildSchoolID"), Integer)
                raw.LastName = tblGuardians.Rows(i)("LastName").ToString
                raw.FirstName = tblGuardians.Rows(i)("FirstName").ToString
                raw.MiddleName = tblGuardians.Rows(i)("MiddleName").ToString
                raw.Address1 = tblGuardians.Rows(i)("Address1").ToString
                raw.Address2 = tblGuardians.Rows(i)("Address2").ToString
                raw.City = tblGuardians.Rows(i)("City").ToString
                raw.State = tblGuardians.Rows(i)("State").ToString
                raw.ZipCode = tblGuardians.Rows(i)("ZipCode").ToString
                raw.AreaCode = tblGuardians.Rows(i)("AreaCode").ToString
                raw.PhoneTypeDesc = tblGuardians.Rows(i)("PhoneTypeDesc").ToString
                raw.PhoneNumber = tblGuardians.Rows(i)("PhoneNumber").ToString
                raw.Email = tblGuardians.Rows(i)("Email").ToString
                raw.RelDescription = tblGuardians.Rows(i)("ChildRelDesc").ToString
                raw.LegacyIxreLioID = tblGuardians.Rows(i)("MMLegacyGuardianID").ToString
                _guardians.Add(raw.ChildSchoolID, raw)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Joins the two street lines with a space and cuts the result to 100 characters. For example,
    ''' "12 Main St" and "Apt 4" give "12 Main St Apt 4". An empty first line with a non-empty
    ''' second line gives a string that starts with a space and is not empty.
    ''' </summary>
    Private Function GetAddress(address1 As String, address2 As String) As String

        Dim fullAddy = String.Empty
        If address2 = String.Empty Then
            fullAddy = address1
        Else
            fullAddy = address1 & " " & address2
        End If

        ' shorten if too long
        If fullAddy.Length > 100 Then
            fullAddy = fullAddy.Substring(0, 100)
        End If

        Return fullAddy

    End Function

    ''' <summary>
    ''' Maps the relationship text to the enum without regard to case, and unmatched text or Nothing
    ''' gives Other. When the result is Other, the branch below also looks at the last character of
    ''' the identifier.
    ''' </summary>
    Private Function GetGuardianType(childRelDescription As String, externalguardianId As String) As GuardianInfoRelationshipToChild
        If childRelDescription Is Nothing Then
            Return GuardianInfoRelationshipToChild.Other

        Else
            Dim result As GuardianInfoRelationshipToChild = GuardianInfoRelationshipToChild.Other
            Select Case childRelDescription.ToLower
                Case "mother", "mom"
                    result = GuardianInfoRelationshipToChild.Mother
                Case "stepmother"
                    result = GuardianInfoRelationshipToChild.StepMother
                Case "grandmother"
                    result = GuardianInfoRelationshipToChild.Grandmother
                Case "aunt"
                    result = GuardianInfoRelationshipToChild.Aunt
                Case "sister"
                    result = GuardianInfoRelationshipToChild.Sister
                Case "father", "dad"
                    result = GuardianInfoRelationshipToChild.Father
                Case "stepfather"
                    result = GuardianInfoRelationshipToChild.StepFather
                Case "grandfather"
                    result = GuardianInfoRelationshipToChild.Grandfather
                Case "uncle"
                    result = GuardianInfoRelationshipToChild.Uncle
                Case "brother"
                    result = GuardianInfoRelationshipToChild.Brother
                Case "other male"
                    result = GuardianInfoRelationshipToChild.OtherMale
                Case "other female"
                    result = GuardianInfoRelationshipToChild.OtherFemale
                Case "legal guardian", "guardian"
                    result = GuardianInfoRelationshipToChild.LegalGuardian
                Case Else
                    result = GuardianInfoRelationshipToChild.Other
            End Select
            If result = GuardianInfoRelationshipToChild.Other Then
                If externalguardianId.EndsWith("M") Then
                    result = GuardianInfoRelationshipToChild.OtherFemale
                ElseIf externalguardianId.EndsWith("F") Then
                    result = GuardianInfoRelationshipToChild.OtherMale
                End If
            End If
            Return result
        End If
    End Function

    ''' <summary>
    ''' Matches without regard to case; "cell" and "mobile" both give Mobile, and anything unmatched
    ''' or Nothing gives Other.
    ''' </summary>
    Public Function GetPhoneType(PhoneNumberDescription As String) As PhoneInfoType
        If PhoneNumberDescription Is Nothing Then
            Return PhoneInfoType.Other
        End If
        Select Case PhoneNumberDescription.ToLower
            Case "work"
                Return PhoneInfoType.Work
            Case "home"
                Return PhoneInfoType.Home
            Case "mobile", "cell"
                Return PhoneInfoType.Mobile
            Case "alternate"
                Return PhoneInfoType.Alternate
            Case "fax"
                Return PhoneInfoType.Fax
            Case Else
                Return PhoneInfoType.Other
        End Select
    End Function

    ''' <summary>
    ''' Matches without regard to case and covers the states, DC and AS. For example, "tx" gives TX,
    ''' and any code not listed, such as "PR", falls through to Unknown.
    ''' </summary>
    Private Function GetState(rawState As String) As AddressInfoState

        Dim st As AddressInfoState = AddressInfoState.Unknown
        ' there was no good matches (not everything is equal) 11/4/11 and 12/8/11
        Select Case rawState.ToUpper()
            Case "AL"
                Return AddressInfoState.AL
            Case "AK"
                Return AddressInfoState.AK
            Case "AS"
                Return AddressInfoState.AS
            Case "AZ"
                Return AddressInfoState.AZ
            Case "AR"
                Return AddressInfoState.AR
            Case "CA"
                Return AddressInfoState.CA
            Case "CO"
                Return AddressInfoState.CO
            Case "CT"
                Return AddressInfoState.CT
            Case "DE"
                Return AddressInfoState.DE
            Case "FL"
                Return AddressInfoState.FL
            Case "GA"
                Return AddressInfoState.GA
            Case "HI"
                Return AddressInfoState.HI
            Case "ID"
                Return AddressInfoState.ID
            Case "IL"
                Return AddressInfoState.IL
            Case "IN"
                Return AddressInfoState.IN
            Case "IA"
                Return AddressInfoState.IA
            Case "KS"
                Return AddressInfoState.KS
            Case "KY"
                Return AddressInfoState.KY
            Case "LA"
                Return AddressInfoState.LA
            Case "ME"
                Return AddressInfoState.ME
            Case "MD"
                Return AddressInfoState.MD
            Case "MA"
                Return AddressInfoState.MA
            Case "MI"
                Return AddressInfoState.MI
            Case "MN"
                Return AddressInfoState.MN
            Case "MS"
                Return AddressInfoState.MS
            Case "MO"
                Return AddressInfoState.MO
            Case "MT"
                Return AddressInfoState.MT
            Case "NE"
                Return AddressInfoState.NE
            Case "NH"
                Return AddressInfoState.NH
            Case "NV"
                Return AddressInfoState.NV
            Case "NJ"
                Return AddressInfoState.NJ
            Case "NM"
                Return AddressInfoState.NM
            Case "NY"
                Return AddressInfoState.NY
            Case "NC"
                Return AddressInfoState.NC
            Case "ND"
                Return AddressInfoState.ND
            Case "OH"
                Return AddressInfoState.OH
            Case "OK"
                Return AddressInfoState.OK
            Case "OR"
                Return AddressInfoState.OR
            Case "PA"
                Return AddressInfoState.PA
            Case "RI"
                Return AddressInfoState.RI
            Case "SC"
                Return AddressInfoState.SC
            Case "SD"
                Return AddressInfoState.SD
            Case "TN"
                Return AddressInfoState.TN
            Case "TX"
                Return AddressInfoState.TX
            Case "UT"
                Return AddressInfoState.UT
            Case "VT"
                Return AddressInfoState.VT
            Case "VA"
                Return AddressInfoState.VA
            Case "DC"
                Return AddressInfoState.DC
            Case "WA"
                Return AddressInfoState.WA
            Case "WV"
                Return AddressInfoState.WV
            Case "WI"
                Return AddressInfoState.WI
            Case "WY"
                Return AddressInfoState.WY
        End Select

        Return st
    End Function

    ''' <summary>
    ''' Keeps only the digits of each part. The area code is used only when it has exactly three
    ''' digits, and the number needs at least seven, of which only the first seven are used. For
    ''' example, "(555)" and "555.1234 x9" give "555" and "55512349", and so "555-555-1234". If the
    ''' number is unusable but the area code is valid, the result "555-" fails the regex and an
    ''' empty string is returned.
    ''' </summary>
    Private Function GetPhoneNumber(areaCode As String, phoneNumber As String) As String

        Dim phone As String = String.Empty
        Dim areaCodeDigits As String = String.Empty
        Dim numberDigits As String = String.Empty

        For Each c As Char In areaCode.ToCharArray()
            If Char.IsDigit(c) Then
                areaCodeDigits += c
            End If
        Next

        For Each c As Char In phoneNumber.ToCharArray()
            If Char.IsDigit(c) Then
                numberDigits += c
            End If
        Next

        ' Hard validation routine
        If areaCodeDigits.Length <> 3 Then
            areaCodeDigits = String.Empty
        End If
        If numberDigits.Length < 7 Then
            numberDigits = String.Empty
        End If

        If numberDigits <> String.Empty Then
            phone = numberDigits.Substring(0, 3) & "-" & numberDigits.Substring(3, 4)
        End If

        If areaCodeDigits <> String.Empty Then
            phone = areaCodeDigits & "-" & phone
        End If


        If RegXphone.IsMatch(phone) Then
            Return phone
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Returns the zip unchanged only when it matches the five-digit or nine-digit form, and
    ''' otherwise an empty string.
    ''' </summary>
    Private Function GetZip(zip As String) As String

        If RegXzip.IsMatch(zip) Then
            Return zip
        Else
            Return String.Empty
        End If

    End Function

    Private Function GetEmail(email As String) As String

        If email Is Nothing Then
            Return String.Empty
        End If
        email = email.Trim
        If email.Length > 5 AndAlso email.Contains("@") AndAlso email.Contains(".") Then
            Return email
        End If

        Return String.Empty

    End Function

    ''' <summary>
    ''' The first call for a child creates the ErrInfo under the given name, and later calls append
    ''' to it and ignore their name. Messages get a three-space indent so they sit under the name in
    ''' SchoolErrors.
    ''' </summary>
    Private Sub AddErrInfo(sourceName As String, errDescription As String)
        ' to log errors we have some custom code
        If _childErr Is Nothing Then
            _childErr = New ErrInfo(sourceName)
        End If
        _childErr.Errors.Add("   " & errDescription)

    End Sub

End Class
