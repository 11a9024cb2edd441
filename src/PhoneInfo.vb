' Describes one phone number, its kind and an optional extension, serialized as unqualified child
' elements of a PhoneInfo element in the centers namespace. It appears inside GuardianInfoPhones
' arrays and as the single phone of ChildDoctorInfo, and it can also be a document root.
Imports System.Xml
Imports System.Xml.Serialization
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ixrelio.example/Centers/2010/11", IsNullable:=False)> _
Public Class PhoneInfo

    Private numberField As String

    Private typeField As PhoneInfoType

    Private extensionField As String

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property Number() As String
        Get
            Return Me.numberField
        End Get
        Set(ByVal value As String)
            Me.numberField = value
        End Set
    End Property

    ''' <summary>
    ''' Type is an enum with no Specified flag, so it is always emitted. When never assigned, it is
    ''' written as the enum's zero value.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property Type() As PhoneInfoType
        Get
            Return Me.typeField
        End Get
        Set(ByVal value As PhoneInfoType)
            Me.typeField = value
        End Set
    End Property

    ''' <summary>
    ''' Extension is not nillable, so leaving it Nothing omits the element. Number behaves the same
    ''' way.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property Extension() As String
        Get
            Return Me.extensionField
        End Get
        Set(ByVal value As String)
            Me.extensionField = value
        End Set
    End Property
End Class
