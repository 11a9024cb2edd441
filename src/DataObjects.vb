''' <summary>
''' Groups the plain data holders used by the conversion and extras code: credentials, user info,
''' region schools, children, extras data rows, combo box items, and guardian and legacy-id rows.
''' Several of them keep an edited value beside an AsLoaded twin holding the value as read, so a
''' caller can compare the pair to tell whether the value was changed since load. Integer keys that
''' start at -1 mark objects that have no stored row yet. ConversionMap sits outside this container
''' in the same file and implements IComparable, so a list of mapping rows sorts by family last
''' name, family id, child id and record type.
''' </summary>
Friend NotInheritable Class DataObjects

    ''' <summary>
    ''' Holds one identifier and credential pair, each with an AsLoaded twin. Comparing Identifier
    ''' with AsLoadedIdentifier, and Credential with AsLoadedCredential, tells a caller whether
    ''' either value was edited.
    ''' </summary>
    Friend NotInheritable Class Credential
        ''' <summary>
        ''' Stays -1 until the credential is tied to a stored record.
        ''' </summary>
        Private _pk As Integer = -1
        Property PK() As Integer
            Get
                Return _pk
            End Get
            Set(ByVal value As Integer)
                _pk = value
            End Set
        End Property
        Private _identifier As String = String.Empty
        Property Identifier() As String
            Get
                Return _identifier
            End Get
            Set(ByVal value As String)
                _identifier = value
            End Set
        End Property
        Private _asLoadedIdentifier As String = String.Empty 'used to determine if the identifier was changed.  If changed, all data files on the server will be deleted for that school.  These files will be re-created (overwritten if they did not get deleted) with the next Convert.
        Property AsLoadedIdentifier() As String
            Get
                Return _asLoadedIdentifier
            End Get
            Set(ByVal value As String)
                _asLoadedIdentifier = value
            End Set
        End Property
        Private _credential As String = String.Empty
        Property Credential() As String
            Get
                Return _credential
            End Get
            Set(ByVal value As String)
                _credential = value
            End Set
        End Property
        ''' <summary>
        ''' Loaded twin of Credential, compared with it to detect an edit. Its backing field is
        ''' declared below the property, which VB allows.
        ''' </summary>
        Property AsLoadedCredential() As String
            Get
                Return _asLoadedCredential
            End Get
            Set(ByVal value As String)
                _asLoadedCredential = value
            End Set
        End Property
        Private _asLoadedCredential As String = String.Empty
    End Class

    'Used as the item data (.Tag) property of the button
    Friend NotInheritable Class ZalnevelUserInfo
        Public UserId As Integer
        Public Title As String = String.Empty
        Public PersonId As Integer
        Public Identifier As String = String.Empty
        Public UserName As String = String.Empty
        Public UserGroupTID As Integer
        Public IsActive As Boolean
        'ZalnevelPerson info
        Public FirstName As String = String.Empty
        Public MiddleInit As String = String.Empty
        Public LastName As String = String.Empty
        Public IsSysSupervisor As Boolean
        Public UserGroupName As String = String.Empty
        Public IsIxreLioAdmin As Boolean
        ''' <summary>
        ''' Builds "Last, First M" only from the parts that are non-empty. MiddleInit gets a leading
        ''' space, FirstName goes in front of it, and LastName plus ", " is prepended only when
        ''' something came before. For example, Last "Doe", First "Ann", Middle "B" gives "Doe, Ann
        ''' B". Last "Doe" alone gives "Doe". Middle "B" alone gives " B", and all parts empty gives
        ''' an empty string.
        ''' </summary>
        Public ReadOnly Property FullName() As String
            Get
                Dim lf As String = String.Empty
                If MiddleInit <> String.Empty Then
                    lf = " " + MiddleInit
                End If
                If FirstName <> String.Empty Then
                    lf = FirstName + lf
                End If
                If LastName <> String.Empty AndAlso lf <> String.Empty Then
                    lf = LastName + ", " + lf
                ElseIf LastName <> String.Empty AndAlso lf = String.Empty Then
                    lf = LastName
                End If
                Return lf
            End Get

        End Property
    End Class

    ''' <summary>
    ''' One school under a region, with contact details, region and school sort orders, and a
    ''' Selected flag paired with AsLoadedIsSelected. The last three properties hold runtime
    ''' processing state only.
    ''' </summary>
    Friend NotInheritable Class RegionSchool
        ''' <summary>
        ''' List controls display an item through ToString when no display member is set, so the
        ''' school name is what appears.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return SchoolName
        End Function
        ''' <summary>
        ''' -1 means the school has no stored record yet.
        ''' </summary>
        Private _pk As Integer = -1
        Property PK() As Integer
            Get
                Return _pk
            End Get
            Set(ByVal value As Integer)
                _pk = value
            End Set
        End Property
        Private _selected As Boolean
        Property Selected() As Boolean
            Get
                Return _selected
            End Get
            Set(ByVal value As Boolean)
                _selected = value
            End Set
        End Property
        Private _regionID As Integer
        Property RegionID() As Integer
            Get
                Return _regionID
            End Get
            Set(ByVal value As Integer)
                _regionID = value
            End Set
        End Property
        Private _regionCode As String = String.Empty
        Property RegionCode() As String
            Get
                Return _regionCode
            End Get
            Set(ByVal value As String)
                _regionCode = value
            End Set
        End Property
        Private _regionName As String = String.Empty
        Property RegionName() As String
            Get
                Return _regionName
            End Get
            Set(ByVal value As String)
                _regionName = value
            End Set
        End Property
        Private _regionSortOrder As Integer
        Property RegionSortOrder() As Integer
            Get
                Return _regionSortOrder
            End Get
            Set(ByVal value As Integer)
                _regionSortOrder = value
            End Set
        End Property
        Private _schoolID As Integer 'For a Zalnevel school, this is the ShoolId of the school in ZalnevelSchoolInformation.  For a IxreLio school, this is the entry in GG_Location since only one school is allowed. 
        Property SchoolID() As Integer
            Get
                Return _schoolID
            End Get
            Set(ByVal value As Integer)
                _schoolID = value
            End Set
        End Property
        Private _ixreLioSchoolId As String = String.Empty
        Property IxreLioSchoolID As String
            Get
                Return _ixreLioSchoolId
            End Get
            Set(value As String)
                _ixreLioSchoolId = value
            End Set
        End Property
        Private _ixreLioDisplaySchoolId As String = String.Empty
        Property IxreLioDisplaySchoolID As String
            Get
                Return _ixreLioDisplaySchoolId
            End Get
            Set(value As String)
                _ixreLioDisplaySchoolId = value
            End Set
        End Property
        Private _schoolCode As String = String.Empty
        Property SchoolCode() As String
            Get
                Return _schoolCode
            End Get
            Set(ByVal value As String)
                _schoolCode = value
            End Set
        End Property
        Private _schoolName As String = String.Empty
        Property SchoolName() As String
            Get
                Return _schoolName
            End Get
            Set(ByVal value As String)
                _schoolName = value
            End Set
        End Property
        Private _schoolSortOrder As Integer
        Property SchoolSortOrder() As Integer
            Get
                Return _schoolSortOrder
            End Get
            Set(ByVal value As Integer)
                _schoolSortOrder = value
            End Set
        End Property
        Private _address1 As String = String.Empty
        Property Address1() As String
            Get
                Return _address1
            End Get
            Set(ByVal value As String)
                _address1 = value
            End Set
        End Property
        Private _address2 As String = String.Empty
        Property Address2() As String
            Get
                Return _address2
            End Get
            Set(ByVal value As String)
                _address2 = value
            End Set
        End Property
        Private _city As String = String.Empty
        Property City() As String
            Get
                Return _city
            End Get
            Set(ByVal value As String)
                _city = value
            End Set
        End Property
        Private _region As String = String.Empty
        Property Region() As String
            Get
                Return _region
            End Get
            Set(ByVal value As String)
                _region = value
            End Set
        End Property
        Private _postalCode As String = String.Empty
        Property PostalCode() As String
            Get
                Return _postalCode
            End Get
            Set(ByVal value As String)
                _postalCode = value
            End Set
        End Property
        Private _areaCode1 As String = String.Empty
        Property AreaCode1() As String
            Get
                Return _areaCode1
            End Get
            Set(ByVal value As String)
                _areaCode1 = value
            End Set
        End Property
        Private _phoneNumber1 As String = String.Empty
        Property PhoneNumber1() As String
            Get
                Return _phoneNumber1
            End Get
            Set(ByVal value As String)
                _phoneNumber1 = value
            End Set
        End Property
        Private _areaCode2 As String = String.Empty
        Property AreaCode2() As String
            Get
                Return _areaCode2
            End Get
            Set(ByVal value As String)
                _areaCode2 = value
            End Set
        End Property
        Private _phoneNumber2 As String = String.Empty
        Property PhoneNumber2() As String
            Get
                Return _phoneNumber2
            End Get
            Set(ByVal value As String)
                _phoneNumber2 = value
            End Set
        End Property
        Private _areaCodeFax As String = String.Empty
        Property AreaCodeFax() As String
            Get
                Return _areaCodeFax
            End Get
            Set(ByVal value As String)
                _areaCodeFax = value
            End Set
        End Property
        Private _faxNumber As String = String.Empty
        Property FaxNumber() As String
            Get
                Return _faxNumber
            End Get
            Set(ByVal value As String)
                _faxNumber = value
            End Set
        End Property
        ''' <summary>
        ''' Joins the code and name with " - " when a code exists. For example, code "N" and name
        ''' "North" give "N - North". With an empty code only the name is returned, so an empty name
        ''' and code give an empty string.
        ''' </summary>
        ReadOnly Property DisplayRegion() As String
            Get
                If RegionCode <> String.Empty Then
                    Return RegionCode + " - " + RegionName
                Else
                    Return RegionName
                End If
            End Get
        End Property
        ''' <summary>
        ''' Same rule as DisplayRegion. Code "07" and name "Elm" give "07 - Elm", and with no code
        ''' just "Elm".
        ''' </summary>
        ReadOnly Property DisplaySchool() As String
            Get
                If SchoolCode <> String.Empty Then
                    Return SchoolCode + " - " + SchoolName
                Else
                    Return SchoolName
                End If
            End Get
        End Property
        'loads selected property
        Private _asLoadedIsSelected As Boolean
        ''' <summary>
        ''' Selection as read. Comparing it with Selected tells whether the user changed the
        ''' selection since load.
        ''' </summary>
        Property AsLoadedIsSelected() As Boolean
            Get
                Return _asLoadedIsSelected
            End Get
            Set(ByVal value As Boolean)
                _asLoadedIsSelected = value
            End Set
        End Property
        'Not saved or loaded, but used to identify the image used in the processing lists columns  - not used 9/2/14
        Dim _processingStatus As System.Drawing.Image
        Property ProcessingStatus() As System.Drawing.Image
            Get
                Return _processingStatus
            End Get
            Set(ByVal value As System.Drawing.Image)
                _processingStatus = value
            End Set
        End Property

        'Not saved or loaded, but used to indicate that the school is OK to process.
        Private _isOKToProcess As Boolean
        Property IsOKToProcess() As Boolean
            Get
                Return _isOKToProcess
            End Get
            Set(ByVal value As Boolean)
                _isOKToProcess = value
            End Set
        End Property

        'Not saved or loaded, but used to indicate that the school should be processed as LEVEL 1
        Private _processingStatusId As Integer '1 = New, 2 = schoolInfo, 3 = children, 4 = guardians, 5 = enrollment, 6 = QR
        ''' <summary>
        ''' Defaults to 0, which is none of the stages listed beside the field until a value is set.
        ''' </summary>
        Property ProcessingStatusID() As Integer
            Get
                Return _processingStatusId
            End Get
            Set(ByVal value As Integer)
                _processingStatusId = value
            End Set
        End Property


    End Class


    ''' <summary>
    ''' One child at a school, combining person and school-link ids with the child's ExtrasData and
    ''' ExtrasDataPaperwork flags. Each flag has an AsLoaded twin for change detection, and each
    ''' matching Pk is -1 while the row does not exist.
    ''' </summary>
    Friend NotInheritable Class ZalnevelChild

        Dim _schoolid As Integer
        Property SchoolID As Integer
            Get
                Return _schoolid
            End Get
            Set(ByVal value As Integer)
                _schoolid = value
            End Set
        End Property
        Dim _personId As Integer                                'PersonId From ZalnevelPerson Table
        Property PersonId As Integer
            Get
                Return _personId
            End Get
            Set(ByVal value As Integer)
                _personId = value
            End Set
        End Property
        Dim _childSchoolId As Integer                            'ChildPersonId From ZalnevelSchoolPerson Table
        Property ChildSchoolId As Integer
            Get
                Return _childSchoolId
            End Get
            Set(ByVal value As Integer)
                _childSchoolId = value
            End Set
        End Property
        Dim _firstName As String = String.Empty
        Property FirstName As String
            Get
                Return _firstName
            End Get
            Set(ByVal value As String)
                _firstName = value
            End Set
        End Property
        Dim _lastName As String = String.Empty
        Property lastName As String
            Get
                Return _lastName
            End Get
            Set(ByVal value As String)
                _lastName = value
            End Set
        End Property
        Dim _middleName As String = String.Empty
        Property MiddleName As String
            Get
                Return _middleName
            End Get
            Set(ByVal value As String)
                _middleName = value
            End Set
        End Property
        ''' <summary>
        ''' Puts the last name first, then the first name, and appends ", " plus the middle name
        ''' only when one is set. For example, "Doe", "Ann", "Marie" gives "Doe Ann, Marie", and
        ''' with no middle name the result is "Doe Ann".
        ''' </summary>
        ReadOnly Property DisplayName As String
            Get
                If MiddleName <> String.Empty Then
                    Return lastName + " " + FirstName + ", " + MiddleName
                Else
                    Return lastName + " " + FirstName
                End If
            End Get
        End Property
        ''' <summary>
        ''' Starts at IxreLioShared.ZalnevelNullDate, the same value SpecialFPEnrollDate returns
        ''' when no date is stored, rather than Date's zero value.
        ''' </summary>
        Dim _dob As Date = IxreLioShared.ZalnevelNullDate
        Property DOB As Date
            Get
                Return _dob
            End Get
            Set(ByVal value As Date)
                _dob = value
            End Set
        End Property
        '****************************************
        'Begin ExtrasData table matter
        '****************************************
        Dim _extrasDataPk As Integer = -1                          'ID (pk) for the ExtraData record IF it exists.  IF this is -1, the data record does not exist for this child yet.
        Property ExtrasDataPk As Integer
            Get
                Return _extrasDataPk
            End Get
            Set(ByVal value As Integer)
                _extrasDataPk = value
            End Set
        End Property
        Dim _extrasDataKeyValue As Integer                         'StudentNumber From IxreLio From Legacy Conversion Process
        Property ExtrasDataKeyValue As Integer
            Get
                Return _extrasDataKeyValue
            End Get
            Set(ByVal value As Integer)
                _extrasDataKeyValue = value
            End Set
        End Property
        ''' <summary>
        ''' Current ExtrasData flag. It differs from AsLoadedExtrasDataData1 only after it has been
        ''' changed since load.
        ''' </summary>
        Dim _extrasDataData1 As Boolean
        Property ExtrasDataData1 As Boolean
            Get
                Return _extrasDataData1
            End Get
            Set(ByVal value As Boolean)
                _extrasDataData1 = value
            End Set
        End Property
        ''' <summary>
        ''' Flag as read, kept so that a change to ExtrasDataData1 can be detected.
        ''' </summary>
        Dim _asLoadedExtrasDataData1 As Boolean
        Property AsLoadedExtrasDataData1 As Boolean
            Get
                Return _asLoadedExtrasDataData1
            End Get
            Set(ByVal value As Boolean)
                _asLoadedExtrasDataData1 = value
            End Set
        End Property

        'this is designed to make it easier to associate children across tables
        ReadOnly Property MinuteNenuChildIdentifier As String
            Get
                ' Joins SchoolID and ChildSchoolId with a hyphen. For example, school 12 and child
                ' 345 give "12-345", so the same child yields the same text in any list built from
                ' these objects.
                Return String.Format("{0}-{1}", SchoolID, ChildSchoolId)
            End Get
        End Property

        '****************************************
        'Begin ExtrasDataPaperwork table matter
        '****************************************
        Dim _extrasDataPaperworkPk As Integer = -1 ' ID (pk) for the ExtraDataPaperwork record IF it exists.  IF this is -1, the data record does not exist for this child yet.
        Property ExtrasDataPaperworkPk As Integer
            Get
                Return _extrasDataPaperworkPk
            End Get
            Set(ByVal value As Integer)
                _extrasDataPaperworkPk = value
            End Set
        End Property
        ''' <summary>
        ''' Current paperwork flag, compared with AsLoadedExtrasPaperworkData1 to see whether it
        ''' changed.
        ''' </summary>
        Dim _extrasDataPaperworkData1 As Boolean
        Property ExtrasDataPaperworkData1 As Boolean
            Get
                Return _extrasDataPaperworkData1
            End Get
            Set(ByVal value As Boolean)
                _extrasDataPaperworkData1 = value
            End Set
        End Property
        Dim _asLoadedExtrasPaperworkData1 As Boolean
        Property AsLoadedExtrasPaperworkData1 As Boolean
            Get
                Return _asLoadedExtrasPaperworkData1
            End Get
            Set(ByVal value As Boolean)
                _asLoadedExtrasPaperworkData1 = value
            End Set
        End Property

        Private _enrollStatus As Boolean = False
        Property EnrollStatus As Boolean
            Get
                Return _enrollStatus
            End Get
            Set(ByVal value As Boolean)
                _enrollStatus = value
            End Set
        End Property
        ''' <summary>
        ''' Kept as text, unlike DOB, so no date parsing happens here.
        ''' </summary>
        Private _enrollDate As String = String.Empty
        Property EnrollDate As String
            Get
                Return _enrollDate
            End Get
            Set(ByVal value As String)
                _enrollDate = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Enrollment date kept as text in _data1 and converted on every read and write using
    ''' dateFormat. An empty string reads back as IxreLioShared.ZalnevelNullDate. A loaded twin lets
    ''' callers see whether the date was edited.
    ''' </summary>
    Friend NotInheritable Class SpecialFPEnrollDate

        ''' <summary>
        ''' Exposed as PK. -1 means no stored record yet.
        ''' </summary>
        Private _extraDataID As Integer = -1
        Property PK As Integer
            Get
                Return _extraDataID
            End Get
            Set(value As Integer)
                _extraDataID = value
            End Set
        End Property

        Private _data1 As String = String.Empty

        Property FPEnrollDate As Date
            Get
                ' Empty text means no date was set, so the shared null date is returned instead of
                ' calling CDate, which throws on an empty string.
                If _data1 = String.Empty Then
                    Return IxreLioShared.ZalnevelNullDate
                Else
                    ' Parses text previously written by the setter in dateFormat, or loaded into
                    ' the field.
                    Return CDate(_data1)
                End If

            End Get
            Set(value As Date)
                ' Every assignment rewrites the stored text, so the getter always re-parses the
                ' latest value.
                _data1 = value.ToString(dateFormat)
            End Set
        End Property

        ''' <summary>
        ''' Goes through FPEnrollDate, so an unset value is formatted as the shared null date rather
        ''' than returned as an empty string.
        ''' </summary>
        ReadOnly Property FPEnrollDateString As String
            Get
                Return FPEnrollDate.ToString(dateFormat)
            End Get
        End Property

        Private _asLoadedData1 As String = String.Empty

        ''' <summary>
        ''' A Const, so it takes the value of Constants.UniversalDateFormat at compile time. It is
        ''' declared below its users, which VB permits.
        ''' </summary>
        Const dateFormat As String = Constants.UniversalDateFormat

        ''' <summary>
        ''' Loaded twin of FPEnrollDate, held as text in _asLoadedData1 by the same rules. Comparing
        ''' the two shows whether the date was edited.
        ''' </summary>
        Property AsLoadedEnrollDate As Date
            Get
                If _asLoadedData1 = String.Empty Then
                    Return IxreLioShared.ZalnevelNullDate
                Else
                    Return CDate(_asLoadedData1)
                End If
            End Get
            Set(value As Date)
                _asLoadedData1 = value.ToString(dateFormat)
            End Set
        End Property

    End Class


    ''' <summary>
    ''' One raw extras data row with two text payload fields. Data1 and Data2 start empty, while
    ''' KeyValue starts as Nothing.
    ''' </summary>
    Friend NotInheritable Class ExtrasDataRecord
        Public ExtrasDataId_Pk As Integer
        Public ExtraID As Integer
        Public RecordType As Byte
        Public SchoolId As Integer
        Public KeyValue As String
        Public Data1 As String = String.Empty
        Public Data2 As String = String.Empty
    End Class

    ''' <summary>
    ''' Combo box item carrying display text, an integer ID and extra string data. It does not
    ''' override ToString, so a bound control shows the type name unless it is told to display
    ''' Description.
    ''' </summary>
    Friend NotInheritable Class ComboBoxItem
        Private _description As String
        Private _id As Integer
        Private _data As String
        Public Sub New(ByVal description As String, ByVal id As Integer, ByVal data As String)
            _description = description
            _id = id
            _data = data
        End Sub
        Property Description() As String
            Get
                Return _description
            End Get
            Set(value As String)
                _description = value
            End Set
        End Property
        Property ID() As Integer
            Get
                Return _id
            End Get
            Set(value As Integer)
                _id = value
            End Set
        End Property
        Property Data() As String
            Get
                Return _data
            End Get
            Set(value As String)
                _data = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Flat guardian row keyed by PersonID and ChildSchoolID, carrying name, address, a single
    ''' phone with its type, email and relationship text. All strings start empty rather than
    ''' Nothing.
    ''' </summary>
    Friend NotInheritable Class GuardianInfoRawData
        Public PersonID As Integer
        Public ChildSchoolID As Integer
        Public LastName As String = String.Empty
        Public FirstName As String = String.Empty
        Public MiddleName As String = String.Empty
        Public Address1 As String = String.Empty
        Public Address2 As String = String.Empty
        Public City As String = String.Empty
        Public State As String = String.Empty
        Public ZipCode As String = String.Empty
        Public AreaCode As String = String.Empty
        Public PhoneTypeDesc As String = String.Empty
        Public PhoneNumber As String = String.Empty
        Public Email As String = String.Empty
        Public RelDescription As String = String.Empty
        Public LegacyIxreLioID As String = String.Empty
    End Class
    ''' <summary>
    ''' Integer ids start at -1 for "not found or not stored", and the string ids start empty.
    ''' </summary>
    Friend NotInheritable Class LegacyIDs
        Public PK_LegacyChildId As Integer = -1
        Public LegacyChildId As String = String.Empty
        Public LegacyChildFamilyId As String = String.Empty
        Public PK_LegacyGuardianId As Integer = -1
        Public ZalneVelGuardianId As Integer = -1
        Public LegacyGuardianId As String = String.Empty
    End Class

    ''' <summary>
    ''' Flat row pairing a child with one guardian. ChildDob has no initializer, so it defaults to
    ''' Date's zero value rather than ZalnevelNullDate.
    ''' </summary>
    Friend NotInheritable Class ZalnevelChildConversionData
        Public ChildSchoolID As Integer
        Public ChildLast As String = String.Empty
        Public ChildFirst As String = String.Empty
        Public ChildMiddle As String = String.Empty
        Public ChildDob As Date
        Public GuardianPersonId As Integer
        Public GuardianLast As String = String.Empty
        Public GuardianFirst As String = String.Empty
        Public GuardianMiddle As String = String.Empty
    End Class

End Class

''' <summary>
''' One mapping row that holds MM-side and PC-side ids, names and dates of birth for a family
''' member, with IsMapped flagging the rows that are paired.
''' </summary>
Public Class ConversionMap
    Implements IComparable(Of ConversionMap)
    Private _familyLastName As String = String.Empty
    Property FamilyLastName() As String
        Get
            Return _familyLastName
        End Get
        Set(ByVal value As String)
            _familyLastName = value
        End Set
    End Property
    Private _mmFamilyId As String = String.Empty
    Property MMFamilyId() As String
        Get
            Return _mmFamilyId
        End Get
        Set(ByVal value As String)
            _mmFamilyId = value
        End Set
    End Property
    Private _mmChildId As Integer
    Property MMChildId() As Integer
        Get
            Return _mmChildId
        End Get
        Set(ByVal value As Integer)
            _mmChildId = value
        End Set
    End Property
    Private _recType As Integer
    Property RecType() As Integer
        Get
            Return _recType
        End Get
        Set(ByVal value As Integer)
            _recType = value
        End Set
    End Property
    Private _isMapped As Boolean
    Property IsMapped() As Boolean
        Get
            Return _isMapped
        End Get
        Set(ByVal value As Boolean)
            _isMapped = value
        End Set
    End Property
    Private _pcFamilyId As String = String.Empty
    Property PCFamilyId() As String
        Get
            Return _pcFamilyId
        End Get
        Set(ByVal value As String)
            _pcFamilyId = value
        End Set
    End Property
    Private _pcName As String = String.Empty
    Property PCName() As String
        Get
            Return _pcName
        End Get
        Set(ByVal value As String)
            _pcName = value
        End Set
    End Property
    Private _pcDob As String = String.Empty
    Property PCDob() As String
        Get
            Return _pcDob
        End Get
        Set(ByVal value As String)
            _pcDob = value
        End Set
    End Property
    Private _pcId As String = String.Empty
    Property PCId() As String
        Get
            Return _pcId
        End Get
        Set(ByVal value As String)
            _pcId = value
        End Set
    End Property
    Private _mmName As String = String.Empty
    Property MMName() As String
        Get
            Return _mmName
        End Get
        Set(ByVal value As String)
            _mmName = value
        End Set
    End Property
    Private _mmDob As String = String.Empty
    Property MMDob() As String
        Get
            Return _mmDob
        End Get
        Set(ByVal value As String)
            _mmDob = value
        End Set
    End Property
    Private _mmId As String = String.Empty
    Property MMId() As String
        Get
            Return _mmId
        End Get
        Set(ByVal value As String)
            _mmId = value
        End Set
    End Property
    ''' <summary>
    ''' Orders by FamilyLastName, then MMFamilyId, then MMChildId, then RecType, moving to the next
    ''' key only on a tie. For example, two rows with "Smith" and family "F1" and child ids 3 and 7
    ''' sort 3 first. String keys use String.CompareTo, which is culture-sensitive. A Nothing other
    ''' throws NullReferenceException.
    ''' </summary>
    Public Function CompareTo(ByVal other As ConversionMap) As Integer Implements System.IComparable(Of ConversionMap).CompareTo
        Dim compareResults As Integer = _familyLastName.CompareTo(other.FamilyLastName)

        If compareResults = 0 Then
            compareResults = _mmFamilyId.CompareTo(other.MMFamilyId)
            If compareResults = 0 Then
                compareResults = _mmChildId.CompareTo(other.MMChildId)
                If compareResults = 0 Then
                    compareResults = _recType.CompareTo(other.RecType)
                End If
            End If
        End If

        Return compareResults
    End Function
End Class
