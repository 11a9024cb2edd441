''' <summary>
''' Holds one postal address as an XML-serializable object, which XmlSerializer maps to an element
''' in the centers namespace whose child elements are unqualified. Its XmlRoot attribute lets it be
''' read or written as a document root, and GuardianInfoAddresses holds arrays of it for a guardian.
''' Each property only stores and returns its backing field, with no checks.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ixrelio.example/Centers/2010/11", IsNullable:=False)> _
Public Class AddressInfo

    Private addressField As String

    Private cityField As String

    Private stateField As AddressInfoState

    Private zipCodeField As String

    Private typeField As AddressInfoType

    ''' <summary>
    ''' IsNullable means a Nothing address is written as an empty element marked xsi:nil="true"
    ''' rather than left out. City and ZipCode behave the same way.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property Address() As String
        Get
            Return Me.addressField
        End Get
        Set(ByVal value As String)
            Me.addressField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property City() As String
        Get
            Return Me.cityField
        End Get
        Set(ByVal value As String)
            Me.cityField = value
        End Set
    End Property

    ''' <summary>
    ''' State is an enum value type with no matching Specified flag, so it is always written. An
    ''' object whose state was never assigned serializes the enum's zero value.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property State() As AddressInfoState
        Get
            Return Me.stateField
        End Get
        Set(ByVal value As AddressInfoState)
            Me.stateField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=True)> _
    Public Property ZipCode() As String
        Get
            Return Me.zipCodeField
        End Get
        Set(ByVal value As String)
            Me.zipCodeField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property Type() As AddressInfoType
        Get
            Return Me.typeField
        End Get
        Set(ByVal value As AddressInfoType)
            Me.typeField = value
        End Set
    End Property
End Class
