''' <summary>
''' Wraps a guardian's phones. XmlSerializer writes each array entry as a repeated PhoneInfo element
''' directly inside the enclosing Phones element, with no further wrapper. Nothing or an empty array
''' produces no PhoneInfo children.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11")> _
Public Class GuardianInfoPhones

    Private phoneInfoField() As PhoneInfo

    <System.Xml.Serialization.XmlElementAttribute("PhoneInfo")> _
    Public Property PhoneInfo() As PhoneInfo()
        Get
            Return Me.phoneInfoField
        End Get
        Set(ByVal value As PhoneInfo())
            Me.phoneInfoField = value
        End Set
    End Property
End Class
