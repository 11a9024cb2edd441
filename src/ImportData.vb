' Maps an import document to objects for XmlSerializer. The root element carries client, source
' and submission-date attributes, and its repeated CenterData children are gathered into one
' array. Each property only stores and returns its backing field, with no checks.
Option Strict On
Option Explicit On


''' <summary>
''' AnonymousType means the schema gives this root type no name of its own. IsNullable false means a
''' Nothing root is not written as an xsi:nil element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vendor.example/Centers/2010/11"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.vendor.example/Centers/2010/11", IsNullable:=false)>  _
Public Class ImportData
    
    Private centerDataField() As ImportDataCenterData
    
    Private clientIdentifierField As String
    
    Private clientCredentialsField As String
    
    Private dataSourceField As String
    
    Private submissionDateField As Date
    
    ''' <summary>
    ''' Each CenterData element becomes one array entry. Unqualified means these child elements are
    ''' matched without the root's namespace.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("CenterData", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public Property CenterData() As ImportDataCenterData()
        Get
            Return Me.centerDataField
        End Get
        Set
            Me.centerDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlSerializer maps the schema's nonNegativeInteger to String, so the value stays text and is
    ''' not converted to a number here.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="nonNegativeInteger")>  _
    Public Property ClientIdentifier() As String
        Get
            Return Me.clientIdentifierField
        End Get
        Set
            Me.clientIdentifierField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property ClientCredentials() As String
        Get
            Return Me.clientCredentialsField
        End Get
        Set
            Me.clientCredentialsField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property DataSource() As String
        Get
            Return Me.dataSourceField
        End Get
        Set
            Me.dataSourceField = value
        End Set
    End Property
    
    ''' <summary>
    ''' With no DataType given, the Date is written and read in xs:dateTime form.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property SubmissionDate() As Date
        Get
            Return Me.submissionDateField
        End Get
        Set
            Me.submissionDateField = value
        End Set
    End Property
End Class
