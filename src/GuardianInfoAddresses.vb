''' <summary>
''' Wraps a guardian's addresses. XmlSerializer writes each array entry as a repeated AddressInfo
''' element directly inside the enclosing Addresses element, with no further wrapper. Nothing or an
''' empty array produces no AddressInfo children.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11")> _
Public Class GuardianInfoAddresses

    Private addressInfoField() As AddressInfo

    <System.Xml.Serialization.XmlElementAttribute("AddressInfo")> _
    Public Property AddressInfo() As AddressInfo()
        Get
            Return Me.addressInfoField
        End Get
        Set(ByVal value As AddressInfo())
            Me.addressInfoField = value
        End Set
    End Property
End Class
