''' <summary>
''' Wraps a list of racial designation entries, written as repeated unqualified RacialDesignation
''' elements inside a RacialDesignations root in the centers namespace. ChildInfo holds the same
''' entry type directly as an array property rather than through this class.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.ixrelio.example/Centers/2010/11"), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ixrelio.example/Centers/2010/11", IsNullable:=False)> _
Public Class RacialDesignations

    ''' <summary>
    ''' Nothing or an empty array yields a RacialDesignations element with no children.
    ''' </summary>
    Private racialDesignationField() As RacialDesignationsRacialDesignation

    <System.Xml.Serialization.XmlElementAttribute("RacialDesignation", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property RacialDesignation() As RacialDesignationsRacialDesignation()
        Get
            Return Me.racialDesignationField
        End Get
        Set(ByVal value As RacialDesignationsRacialDesignation())
            Me.racialDesignationField = value
        End Set
    End Property
End Class
