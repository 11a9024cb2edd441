' Defines a child's enrollment record for XML exchange in the centers namespace, together with the
' nested meal reimbursement, special needs, special diet and doctor records it holds.
' XmlSerializer drives everything, mapping each property to an element. Optional value-type
' members are paired with an XmlIgnore'd Specified Boolean, which the serializer reads to decide
' whether to write the element and sets when it reads one. A caller that fills a date, gender or
' flag must also set its Specified flag, or the value is left out of the XML without any error.
' The accessors only store and return their fields.
Imports System.Net.Security
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' ChildIdentifier, MealReimbursementInfo, SpecialNeedsInfo, SpecialDietInfo, ChildDoctorInfo and
''' the RacialDesignations wrapper carry no Unqualified form, so they are written in the centers
''' namespace. The other members are written unqualified.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ixrelio.example/Centers/2010/11", IsNullable:=False)> _
Public Class ChildInfo

    ''' <summary>
    ''' Plain string identifier; this class does not check that it is set or unique.
    ''' </summary>
    Private childIdentifierField As String

    Private statusField As ChildInfoStatus

    Private lastNameField As String

    Private firstNameField As String

    Private middleNameField As String

    Private scanFormIdentifierField As String

    ''' <summary>
    ''' Date is a value type and can't be Nothing, so dateOfBirthFieldSpecified is what records
    ''' whether a birth date exists at all.
    ''' </summary>
    Private dateOfBirthField As Date

    Private dateOfBirthFieldSpecified As Boolean

    Private classroomNameField As String

    Private mealReimbursementInfoField As MealReimbursementInfo

    ''' <summary>
    ''' Each enrollment date follows the same pair pattern: a Date field plus a Specified flag that
    ''' defaults to False. As a result, a newly built ChildInfo writes none of the three enrollment
    ''' dates.
    ''' </summary>
    Private enrollmentDateOriginalField As Date

    Private enrollmentDateOriginalFieldSpecified As Boolean

    Private enrollmentDateCurrentField As Date

    Private enrollmentDateCurrentFieldSpecified As Boolean

    Private enrollmentDateExpirationField As Date

    Private enrollmentDateExpirationFieldSpecified As Boolean

    ''' <summary>
    ''' Each Nullable date below keeps its own Specified flag, so clearing the value to Nothing does
    ''' not by itself remove the element.
    ''' </summary>
    Private incomeEligibilityFormExpirationDateField As System.Nullable(Of Date)

    Private incomeEligibilityFormExpirationDateFieldSpecified As Boolean

    Private titleXXExpirationDateField As System.Nullable(Of Date)

    Private titleXXExpirationDateFieldSpecified As Boolean

    Private withdrawnDateField As System.Nullable(Of Date)

    Private withdrawnDateFieldSpecified As Boolean

    Private schoolNameField As String

    Private schoolAssignedNumberField As String

    Private genderField As ChildInfoGender

    Private genderFieldSpecified As Boolean

    Private socialSecurityNumberField As String

    Private isMigrantChildField As Boolean

    Private isMigrantChildFieldSpecified As Boolean

    Private specialNeedsInfoField As SpecialNeedsInfo

    Private specialDietInfoField As SpecialDietInfo

    ''' <summary>
    ''' Kept as a bare array of entries. The property maps it to a RacialDesignations wrapper
    ''' element rather than using the RacialDesignations class.
    ''' </summary>
    Private racialDesignationsField() As RacialDesignationsRacialDesignation

    Private isInfantFormOnFileField As Boolean

    Private isInfantFormOnFileFieldSpecified As Boolean

    Private childDoctorInfoField As ChildDoctorInfo

    Private centerLicenseNumberField As String

    Private commentsField As String

    ''' <summary>
    ''' This property has no XmlElement attribute, so the serializer uses the property name and the
    ''' class's namespace. A Nothing identifier omits the element.
    ''' </summary>
    Public Property ChildIdentifier() As String
        Get
            Return Me.childIdentifierField
        End Get
        Set(ByVal value As String)
            Me.childIdentifierField = value
        End Set
    End Property

    ''' <summary>
    ''' Status has no Specified companion and is always written, as the enum's zero member when
    ''' never set.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property Status() As ChildInfoStatus
        Get
            Return Me.statusField
        End Get
        Set(ByVal value As ChildInfoStatus)
            Me.statusField = value
        End Set
    End Property

    ''' <summary>
    ''' The name elements are not nillable, so Nothing simply drops LastName, FirstName or
    ''' MiddleName from the output.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property LastName() As String
        Get
            Return Me.lastNameField
        End Get
        Set(ByVal value As String)
            Me.lastNameField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property FirstName() As String
        Get
            Return Me.firstNameField
        End Get
        Set(ByVal value As String)
            Me.firstNameField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property MiddleName() As String
        Get
            Return Me.middleNameField
        End Get
        Set(ByVal value As String)
            Me.middleNameField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property ScanFormIdentifier() As String
        Get
            Return Me.scanFormIdentifierField
        End Get
        Set(ByVal value As String)
            Me.scanFormIdentifierField = value
        End Set
    End Property

    ''' <summary>
    ''' DataType date makes the serializer write only the calendar part: a value of 2010-11-05 14:30
    ''' becomes &lt;DateOfBirth&gt;2010-11-05&lt;/DateOfBirth&gt;, and on reading, the time is
    ''' midnight. The element appears only while DateOfBirthSpecified is True.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property DateOfBirth() As Date
        Get
            Return Me.dateOfBirthField
        End Get
        Set(ByVal value As Date)
            Me.dateOfBirthField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore stops this flag from becoming an element. XmlSerializer finds it by the name
    ''' DateOfBirthSpecified, checks it before writing DateOfBirth, and sets it True when
    ''' DateOfBirth is read.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property DateOfBirthSpecified() As Boolean
        Get
            Return Me.dateOfBirthFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.dateOfBirthFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' ClassroomName is stored as free text; nothing in this class links it to a classroom record.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property ClassroomName() As String
        Get
            Return Me.classroomNameField
        End Get
        Set(ByVal value As String)
            Me.classroomNameField = value
        End Set
    End Property

    ''' <summary>
    ''' Without an XmlElement attribute, the nested record is written as a qualified
    ''' MealReimbursementInfo element. Nothing omits it.
    ''' </summary>
    Public Property MealReimbursementInfo() As MealReimbursementInfo
        Get
            Return Me.mealReimbursementInfoField
        End Get
        Set(ByVal value As MealReimbursementInfo)
            Me.mealReimbursementInfoField = value
        End Set
    End Property

    ''' <summary>
    ''' Setting EnrollmentDateOriginal alone does not serialize it; EnrollmentDateOriginalSpecified
    ''' must also be True.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property EnrollmentDateOriginal() As Date
        Get
            Return Me.enrollmentDateOriginalField
        End Get
        Set(ByVal value As Date)
            Me.enrollmentDateOriginalField = value
        End Set
    End Property

    ''' <summary>
    ''' This flag defaults to False, so a ChildInfo built in code omits EnrollmentDateOriginal until
    ''' the flag is set. A deserialized object has it True exactly when the element was present.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property EnrollmentDateOriginalSpecified() As Boolean
        Get
            Return Me.enrollmentDateOriginalFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.enrollmentDateOriginalFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern as EnrollmentDateOriginal: date-only output gated by
    ''' EnrollmentDateCurrentSpecified.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property EnrollmentDateCurrent() As Date
        Get
            Return Me.enrollmentDateCurrentField
        End Get
        Set(ByVal value As Date)
            Me.enrollmentDateCurrentField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property EnrollmentDateCurrentSpecified() As Boolean
        Get
            Return Me.enrollmentDateCurrentFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.enrollmentDateCurrentFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Date-only and gated by EnrollmentDateExpirationSpecified. Nothing here compares it with the
    ''' original or current enrollment dates.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> _
    Public Property EnrollmentDateExpiration() As Date
        Get
            Return Me.enrollmentDateExpirationField
        End Get
        Set(ByVal value As Date)
            Me.enrollmentDateExpirationField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property EnrollmentDateExpirationSpecified() As Boolean
        Get
            Return Me.enrollmentDateExpirationFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.enrollmentDateExpirationFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable plus IsNullable gives three outcomes. Specified False omits the element, Specified
    ''' True with Nothing writes &lt;IncomeEligibilityFormExpirationDate xsi:nil="true"/&gt;, and
    ''' Specified True with a value writes the date only.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date", IsNullable:=True)> _
    Public Property IncomeEligibilityFormExpirationDate() As System.Nullable(Of Date)
        Get
            Return Me.incomeEligibilityFormExpirationDateField
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            Me.incomeEligibilityFormExpirationDateField = value
        End Set
    End Property

    ''' <summary>
    ''' On reading, the serializer sets this True whenever the element is present, even one carrying
    ''' xsi:nil, so True does not imply the date has a value.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property IncomeEligibilityFormExpirationDateSpecified() As Boolean
        Get
            Return Me.incomeEligibilityFormExpirationDateFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.incomeEligibilityFormExpirationDateFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same three-state handling as IncomeEligibilityFormExpirationDate, driven by
    ''' TitleXXExpirationDateSpecified.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date", IsNullable:=True)> _
    Public Property TitleXXExpirationDate() As System.Nullable(Of Date)
        Get
            Return Me.titleXXExpirationDateField
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            Me.titleXXExpirationDateField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property TitleXXExpirationDateSpecified() As Boolean
        Get
            Return Me.titleXXExpirationDateFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.titleXXExpirationDateFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' WithdrawnDate follows the same three-state rule. Setting it does not change Status, since
    ''' the two are independent fields.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date", IsNullable:=True)> _
    Public Property WithdrawnDate() As System.Nullable(Of Date)
        Get
            Return Me.withdrawnDateField
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            Me.withdrawnDateField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property WithdrawnDateSpecified() As Boolean
        Get
            Return Me.withdrawnDateFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.withdrawnDateFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' SchoolName and SchoolAssignedNumber are plain, non-nillable strings, so Nothing omits them.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property SchoolName() As String
        Get
            Return Me.schoolNameField
        End Get
        Set(ByVal value As String)
            Me.schoolNameField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property SchoolAssignedNumber() As String
        Get
            Return Me.schoolAssignedNumberField
        End Get
        Set(ByVal value As String)
            Me.schoolAssignedNumberField = value
        End Set
    End Property

    ''' <summary>
    ''' Gender is written only while GenderSpecified is True. Otherwise the element is omitted,
    ''' whatever value the enum holds.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property Gender() As ChildInfoGender
        Get
            Return Me.genderField
        End Get
        Set(ByVal value As ChildInfoGender)
            Me.genderField = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False. After deserializing, True means the source XML contained a Gender
    ''' element.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property GenderSpecified() As Boolean
        Get
            Return Me.genderFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.genderFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the name fields, this string is nillable, so Nothing writes an xsi:nil element
    ''' instead of omitting it.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property SocialSecurityNumber() As String
        Get
            Return Me.socialSecurityNumberField
        End Get
        Set(ByVal value As String)
            Me.socialSecurityNumberField = value
        End Set
    End Property

    ''' <summary>
    ''' False is a real answer only when IsMigrantChildSpecified is True. With the flag False, the
    ''' element is left out and a reader sees no value.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property IsMigrantChild() As Boolean
        Get
            Return Me.isMigrantChildField
        End Get
        Set(ByVal value As Boolean)
            Me.isMigrantChildField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property IsMigrantChildSpecified() As Boolean
        Get
            Return Me.isMigrantChildFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.isMigrantChildFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' SpecialNeedsInfo and SpecialDietInfo are nested records written as qualified elements, and
    ''' Nothing omits each one.
    ''' </summary>
    Public Property SpecialNeedsInfo() As SpecialNeedsInfo
        Get
            Return Me.specialNeedsInfoField
        End Get
        Set(ByVal value As SpecialNeedsInfo)
            Me.specialNeedsInfoField = value
        End Set
    End Property

    Public Property SpecialDietInfo() As SpecialDietInfo
        Get
            Return Me.specialDietInfoField
        End Get
        Set(ByVal value As SpecialDietInfo)
            Me.specialDietInfoField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlArrayItem turns the array into a RacialDesignations wrapper element holding one
    ''' unqualified RacialDesignation child per entry. A Nothing array omits the wrapper.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("RacialDesignation", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=False)> _
    Public Property RacialDesignations() As RacialDesignationsRacialDesignation()
        Get
            Return Me.racialDesignationsField
        End Get
        Set(ByVal value As RacialDesignationsRacialDesignation())
            Me.racialDesignationsField = value
        End Set
    End Property

    ''' <summary>
    ''' IsInfantFormOnFile uses the same Specified gate as IsMigrantChild.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property IsInfantFormOnFile() As Boolean
        Get
            Return Me.isInfantFormOnFileField
        End Get
        Set(ByVal value As Boolean)
            Me.isInfantFormOnFileField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property IsInfantFormOnFileSpecified() As Boolean
        Get
            Return Me.isInfantFormOnFileFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.isInfantFormOnFileFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' ChildDoctorInfo is written as a qualified element when set, and Nothing omits it.
    ''' </summary>
    Public Property ChildDoctorInfo() As ChildDoctorInfo
        Get
            Return Me.childDoctorInfoField
        End Get
        Set(ByVal value As ChildDoctorInfo)
            Me.childDoctorInfoField = value
        End Set
    End Property

    ''' <summary>
    ''' CenterLicenseNumber is not nillable, so Nothing omits it rather than writing xsi:nil.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property CenterLicenseNumber() As String
        Get
            Return Me.centerLicenseNumberField
        End Get
        Set(ByVal value As String)
            Me.centerLicenseNumberField = value
        End Set
    End Property

    ''' <summary>
    ''' Comments is nillable, so Nothing writes xsi:nil rather than dropping the element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property Comments() As String
        Get
            Return Me.commentsField
        End Get
        Set(ByVal value As String)
            Me.commentsField = value
        End Set
    End Property
End Class

''' <summary>
''' Meal reimbursement details for a child, nested in ChildInfo and also usable as a document root.
''' MealReimbursementLevel is always written, while ReimbursementEligibilitySource appears only when
''' its Specified flag is True.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ixrelio.example/Centers/2010/11", IsNullable:=False)> _
Public Class MealReimbursementInfo

    Private mealReimbursementLevelField As MealReimbursementInfoMealReimbursementLevel

    Private benefitsProgramCaseNumberField As String

    Private reimbursementEligibilitySourceField As MealReimbursementInfoReimbursementEligibilitySource

    ''' <summary>
    ''' The source enum always holds some value, so this flag is what marks the source as known.
    ''' </summary>
    Private reimbursementEligibilitySourceFieldSpecified As Boolean

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property MealReimbursementLevel() As MealReimbursementInfoMealReimbursementLevel
        Get
            Return Me.mealReimbursementLevelField
        End Get
        Set(ByVal value As MealReimbursementInfoMealReimbursementLevel)
            Me.mealReimbursementLevelField = value
        End Set
    End Property

    ''' <summary>
    ''' The case number is a non-nillable string, so Nothing omits it. No link to the eligibility
    ''' source is enforced here.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property BenefitsProgramCaseNumber() As String
        Get
            Return Me.benefitsProgramCaseNumberField
        End Get
        Set(ByVal value As String)
            Me.benefitsProgramCaseNumberField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property ReimbursementEligibilitySource() As MealReimbursementInfoReimbursementEligibilitySource
        Get
            Return Me.reimbursementEligibilitySourceField
        End Get
        Set(ByVal value As MealReimbursementInfoReimbursementEligibilitySource)
            Me.reimbursementEligibilitySourceField = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set True by whoever fills ReimbursementEligibilitySource, or the source is dropped
    ''' from the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property ReimbursementEligibilitySourceSpecified() As Boolean
        Get
            Return Me.reimbursementEligibilitySourceFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.reimbursementEligibilitySourceFieldSpecified = value
        End Set
    End Property
End Class

''' <summary>
''' Special-needs flags for a child. IsSpecialNeedsChild has no Specified companion and is always
''' written, False by default. The statement-on-file flag is optional and gated by its Specified
''' property.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ixrelio.example/Centers/2010/11", IsNullable:=False)> _
Public Class SpecialNeedsInfo

    Private isSpecialNeedsChildField As Boolean

    Private isSpecialNeedsStatementOnFileField As Boolean

    Private isSpecialNeedsStatementOnFileFieldSpecified As Boolean

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property IsSpecialNeedsChild() As Boolean
        Get
            Return Me.isSpecialNeedsChildField
        End Get
        Set(ByVal value As Boolean)
            Me.isSpecialNeedsChildField = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here ties this flag to IsSpecialNeedsChild, so both can be set independently.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property IsSpecialNeedsStatementOnFile() As Boolean
        Get
            Return Me.isSpecialNeedsStatementOnFileField
        End Get
        Set(ByVal value As Boolean)
            Me.isSpecialNeedsStatementOnFileField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property IsSpecialNeedsStatementOnFileSpecified() As Boolean
        Get
            Return Me.isSpecialNeedsStatementOnFileFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.isSpecialNeedsStatementOnFileFieldSpecified = value
        End Set
    End Property
End Class

''' <summary>
''' Diet and allergy details for a child. RequiresSpecialDiet is always written. The milk-allergy
''' flag, the statement-on-file flag and the statement expiry date are each written only when their
''' Specified property is True, and SpecialDietText is nillable.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ixrelio.example/Centers/2010/11", IsNullable:=False)> _
Public Class SpecialDietInfo

    Private isAllergicToMilkField As Boolean

    Private isAllergicToMilkFieldSpecified As Boolean

    Private requiresSpecialDietField As Boolean

    Private isSpecialDietStatementOnFileField As Boolean

    Private isSpecialDietStatementOnFileFieldSpecified As Boolean

    Private specialDietStatementExpirationDateField As System.Nullable(Of Date)

    Private specialDietStatementExpirationDateFieldSpecified As Boolean

    Private specialDietTextField As String

    ''' <summary>
    ''' IsAllergicToMilk is written only when IsAllergicToMilkSpecified is True, so an unset allergy
    ''' answer is absent rather than False.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property IsAllergicToMilk() As Boolean
        Get
            Return Me.isAllergicToMilkField
        End Get
        Set(ByVal value As Boolean)
            Me.isAllergicToMilkField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property IsAllergicToMilkSpecified() As Boolean
        Get
            Return Me.isAllergicToMilkFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.isAllergicToMilkFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' RequiresSpecialDiet has no Specified flag, so False is always written when it is unset.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property RequiresSpecialDiet() As Boolean
        Get
            Return Me.requiresSpecialDietField
        End Get
        Set(ByVal value As Boolean)
            Me.requiresSpecialDietField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property IsSpecialDietStatementOnFile() As Boolean
        Get
            Return Me.isSpecialDietStatementOnFileField
        End Get
        Set(ByVal value As Boolean)
            Me.isSpecialDietStatementOnFileField = value
        End Set
    End Property

    ''' <summary>
    ''' Gated like the milk-allergy flag, and unrelated to RequiresSpecialDiet in this class.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property IsSpecialDietStatementOnFileSpecified() As Boolean
        Get
            Return Me.isSpecialDietStatementOnFileFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.isSpecialDietStatementOnFileFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Date-only and nillable. With SpecialDietStatementExpirationDateSpecified True, Nothing
    ''' writes xsi:nil and a value such as 2011-06-30 writes just that date.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date", IsNullable:=True)> _
    Public Property SpecialDietStatementExpirationDate() As System.Nullable(Of Date)
        Get
            Return Me.specialDietStatementExpirationDateField
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            Me.specialDietStatementExpirationDateField = value
        End Set
    End Property

    ''' <summary>
    ''' The default of False leaves the expiry element out even when a date is stored in the field.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property SpecialDietStatementExpirationDateSpecified() As Boolean
        Get
            Return Me.specialDietStatementExpirationDateFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.specialDietStatementExpirationDateFieldSpecified = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property SpecialDietText() As String
        Get
            Return Me.specialDietTextField
        End Get
        Set(ByVal value As String)
            Me.specialDietTextField = value
        End Set
    End Property
End Class

''' <summary>
''' Names a child's doctor and one phone. Name is written unqualified, while PhoneInfo has no
''' XmlElement attribute and is written in the centers namespace as a full PhoneInfo element.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ixrelio.example/Centers/2010/11", IsNullable:=False)> _
Public Class ChildDoctorInfo

    Private nameField As String

    Private phoneInfoField As PhoneInfo

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property

    ''' <summary>
    ''' Holds one PhoneInfo rather than an array, so only a single number can be recorded. Nothing
    ''' omits the element.
    ''' </summary>
    Public Property PhoneInfo() As PhoneInfo
        Get
            Return Me.phoneInfoField
        End Get
        Set(ByVal value As PhoneInfo)
            Me.phoneInfoField = value
        End Set
    End Property
End Class
