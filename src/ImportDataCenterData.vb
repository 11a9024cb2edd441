Option Strict On
Option Explicit On


''' <summary>
''' XmlSerializer reads and writes this class through its public read-write properties, which only
''' pass values to and from the backing fields. An element missing from the input leaves its
''' property Nothing, so callers must check before use.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vendor.example/Centers/2010/11")>  _
Public Class ImportDataCenterData
    
    Private centerIdentifierField As String
    
    ''' <summary>
    ''' Nothing when the Families element is absent from the input. An empty wrapper element gives
    ''' an empty array instead.
    ''' </summary>
    Private familiesField() As ImportDataCenterDataFamilyInfo
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property CenterIdentifier() As String
        Get
            Return Me.centerIdentifierField
        End Get
        Set
            Me.centerIdentifierField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Serialized as a wrapper element named after the property, with one unqualified FamilyInfo
    ''' element per entry. Because IsNullable is false, a Nothing entry is left out rather than
    ''' written as a nil element.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
     System.Xml.Serialization.XmlArrayItemAttribute("FamilyInfo", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
    Public Property Families() As ImportDataCenterDataFamilyInfo()
        Get
            Return Me.familiesField
        End Get
        Set
            Me.familiesField = value
        End Set
    End Property
End Class

''' <summary>
''' Shares the Centers namespace with ImportDataCenterData and is filled from the FamilyInfo items
''' of its Families array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vendor.example/Centers/2010/11")>  _
Public Class ImportDataCenterDataFamilyInfo
    
    Private familyIdentifierField As String
    
    Private childrenField() As ChildInfo
    
    Private guardiansField() As GuardianInfo
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property FamilyIdentifier() As String
        Get
            Return Me.familyIdentifierField
        End Get
        Set
            Me.familyIdentifierField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Unlike the FamilyInfo items, these ChildInfo items set no Form, so the serializer's default
    ''' form applies to them. The GuardianInfo items below do the same.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
     System.Xml.Serialization.XmlArrayItemAttribute("ChildInfo", IsNullable:=false)>  _
    Public Property Children() As ChildInfo()
        Get
            Return Me.childrenField
        End Get
        Set
            Me.childrenField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
     System.Xml.Serialization.XmlArrayItemAttribute("GuardianInfo", IsNullable:=false)>  _
    Public Property Guardians() As GuardianInfo()
        Get
            Return Me.guardiansField
        End Get
        Set
            Me.guardiansField = value
        End Set
    End Property
End Class
