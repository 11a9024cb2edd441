' Models one guardian record for XML exchange in the centers namespace: identity, status,
' relationship to the child, names, employer details, contact data and comments. XmlSerializer
' maps each property to a child element. Addresses and phones are nested in the
' GuardianInfoAddresses and GuardianInfoPhones wrappers, each of which holds a repeated array. The
' class can also be the document root, and its accessors do no validation.
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' XmlRoot lets XmlSerializer read or write a GuardianInfo directly as the document element, in the
''' same namespace as the other record types.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ixrelio.example/Centers/2010/11", IsNullable:=False)> _
Public Class GuardianInfo

    Private guardianIdentifierField As String

    Private statusField As GuardianInfoStatus

    Private isPrimaryGuardianField As Boolean

    Private relationshipToChildField As GuardianInfoRelationshipToChild

    Private lastNameField As String

    Private firstNameField As String

    Private middleNameField As String

    Private socialSecurityNumberField As String

    Private employerNameField As String

    Private employerCommentsField As String

    ''' <summary>
    ''' Wrapper objects rather than direct arrays give the XML an Addresses element around the
    ''' repeated AddressInfo children, and a Phones element around the PhoneInfo children.
    ''' </summary>
    Private addressesField As GuardianInfoAddresses

    Private phonesField As GuardianInfoPhones

    Private emailField As String

    Private commentsField As String

    ''' <summary>
    ''' This element has no Unqualified form, unlike the other members, so it is written in the
    ''' centers namespace. A Nothing identifier yields an xsi:nil element instead of being dropped.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public Property GuardianIdentifier() As String
        Get
            Return Me.guardianIdentifierField
        End Get
        Set(ByVal value As String)
            Me.guardianIdentifierField = value
        End Set
    End Property

    ''' <summary>
    ''' Status, IsPrimaryGuardian and RelationshipToChild are value types without Specified
    ''' companions, so all three are emitted on every serialization. When never set, they default to
    ''' zero or False.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property Status() As GuardianInfoStatus
        Get
            Return Me.statusField
        End Get
        Set(ByVal value As GuardianInfoStatus)
            Me.statusField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property IsPrimaryGuardian() As Boolean
        Get
            Return Me.isPrimaryGuardianField
        End Get
        Set(ByVal value As Boolean)
            Me.isPrimaryGuardianField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property RelationshipToChild() As GuardianInfoRelationshipToChild
        Get
            Return Me.relationshipToChildField
        End Get
        Set(ByVal value As GuardianInfoRelationshipToChild)
            Me.relationshipToChildField = value
        End Set
    End Property

    ''' <summary>
    ''' LastName, FirstName and MiddleName are not nillable, so a Nothing value leaves the element
    ''' out entirely. The nillable strings, such as SocialSecurityNumber, emit xsi:nil instead.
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

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property SocialSecurityNumber() As String
        Get
            Return Me.socialSecurityNumberField
        End Get
        Set(ByVal value As String)
            Me.socialSecurityNumberField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property EmployerName() As String
        Get
            Return Me.employerNameField
        End Get
        Set(ByVal value As String)
            Me.employerNameField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property EmployerComments() As String
        Get
            Return Me.employerCommentsField
        End Get
        Set(ByVal value As String)
            Me.employerCommentsField = value
        End Set
    End Property

    ''' <summary>
    ''' Addresses is nillable, so Nothing writes an Addresses element marked xsi:nil. An instance
    ''' whose array is empty or Nothing writes an empty Addresses element with no children.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property Addresses() As GuardianInfoAddresses
        Get
            Return Me.addressesField
        End Get
        Set(ByVal value As GuardianInfoAddresses)
            Me.addressesField = value
        End Set
    End Property

    ''' <summary>
    ''' Phones is not nillable, so Nothing omits the element. When it is present, each PhoneInfo in
    ''' its array becomes one child PhoneInfo element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property Phones() As GuardianInfoPhones
        Get
            Return Me.phonesField
        End Get
        Set(ByVal value As GuardianInfoPhones)
            Me.phonesField = value
        End Set
    End Property

    ''' <summary>
    ''' Email is kept as free text, and nothing in this class checks its format.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property Email() As String
        Get
            Return Me.emailField
        End Get
        Set(ByVal value As String)
            Me.emailField = value
        End Set
    End Property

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
