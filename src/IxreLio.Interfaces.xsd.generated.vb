' Declares the enumerations that XmlSerializer uses to turn the fixed text values of the centers
' schema into typed values: address state and kind, child gender and status, guardian relationship
' and status, meal reimbursement level and eligibility source, phone kind, and racial designation.
' XmlTypeAttribute places each one as an anonymous type in the schema's namespace. The serializer
' writes and reads each member by its name, so member names are the XML text. Integer values
' follow declaration order from zero, so an unset field holds the first member, for example Male
' for ChildInfoGender rather than NotSpecified.
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System


''' <summary>
''' Unknown is declared first, so it is value 0 and the value of any unset state field; moving it
''' would change what an unassigned state reads as. AS, IN, ME and OR are bracketed only because
''' they are Visual Basic keywords, and the XML text is still the plain code. If the XML holds a
''' state text that matches no member, XmlSerializer throws an InvalidOperationException, so each
''' code the schema allows needs a member here. Binary serialization through SerializableAttribute
''' stores the integer, so inserting a member mid-list shifts every later value.
''' </summary>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum AddressInfoState
    
    '''<remarks/>
    Unknown
    
    '''<remarks/>
    AL
    
    '''<remarks/>
    AK
    
    '''<remarks/>
    [AS]
    
    '''<remarks/>
    AZ
    
    '''<remarks/>
    AR
    
    '''<remarks/>
    CA
    
    '''<remarks/>
    CO
    
    '''<remarks/>
    CT
    
    '''<remarks/>
    DE
    
    '''<remarks/>
    FL
    
    '''<remarks/>
    GA
    
    '''<remarks/>
    HI
    
    '''<remarks/>
    ID
    
    '''<remarks/>
    IL
    
    '''<remarks/>
    [IN]
    
    '''<remarks/>
    IA
    
    '''<remarks/>
    KS
    
    '''<remarks/>
    KY
    
    '''<remarks/>
    LA
    
    '''<remarks/>
    [ME]
    
    '''<remarks/>
    MD
    
    '''<remarks/>
    MA
    
    '''<remarks/>
    MI
    
    '''<remarks/>
    MN
    
    '''<remarks/>
    MS
    
    '''<remarks/>
    MO
    
    '''<remarks/>
    MT
    
    '''<remarks/>
    NE
    
    '''<remarks/>
    NH
    
    '''<remarks/>
    NV
    
    '''<remarks/>
    NJ
    
    '''<remarks/>
    NM
    
    '''<remarks/>
    NY
    
    '''<remarks/>
    NC
    
    '''<remarks/>
    ND
    
    '''<remarks/>
    OH
    
    '''<remarks/>
    OK
    
    '''<remarks/>
    [OR]
    
    '''<remarks/>
    PA
    
    '''<remarks/>
    RI
    
    '''<remarks/>
    SC
    
    '''<remarks/>
    SD
    
    '''<remarks/>
    TN
    
    '''<remarks/>
    TX
    
    '''<remarks/>
    UT
    
    '''<remarks/>
    VT
    
    '''<remarks/>
    VA
    
    '''<remarks/>
    DC
    
    '''<remarks/>
    WA
    
    '''<remarks/>
    WV
    
    '''<remarks/>
    WI
    
    '''<remarks/>
    WY
End Enum

'''<remarks/>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum AddressInfoType
    
    '''<remarks/>
    Home
    
    '''<remarks/>
    Work
    
    '''<remarks/>
    Other
End Enum

'''<remarks/>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum ChildInfoGender
    
    '''<remarks/>
    Male
    
    '''<remarks/>
    Female
    
    '''<remarks/>
    NotSpecified
End Enum

'''<remarks/>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum ChildInfoStatus
    
    '''<remarks/>
    Active
    
    '''<remarks/>
    Withdrawn
    
    '''<remarks/>
    Updated
    
    '''<remarks/>
    Unspecified
    
    '''<remarks/>
    Pending
End Enum

'''<remarks/>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum GuardianInfoRelationshipToChild
    
    '''<remarks/>
    Mother
    
    '''<remarks/>
    StepMother
    
    '''<remarks/>
    Grandmother
    
    '''<remarks/>
    Aunt
    
    '''<remarks/>
    Sister
    
    '''<remarks/>
    Father
    
    '''<remarks/>
    StepFather
    
    '''<remarks/>
    Grandfather
    
    '''<remarks/>
    Uncle
    
    '''<remarks/>
    Brother
    
    '''<remarks/>
    OtherMale
    
    '''<remarks/>
    OtherFemale
    
    '''<remarks/>
    LegalGuardian
    
    '''<remarks/>
    Other
End Enum

'''<remarks/>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum GuardianInfoStatus
    
    '''<remarks/>
    Active
    
    '''<remarks/>
    Withdrawn
    
    '''<remarks/>
    Unspecified
    
    '''<remarks/>
    Updated
End Enum

'''<remarks/>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum MealReimbursementInfoMealReimbursementLevel
    
    '''<remarks/>
    Free
    
    '''<remarks/>
    Reduced
    
    '''<remarks/>
    Paid
    
    '''<remarks/>
    Unknown
End Enum

'''<remarks/>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum MealReimbursementInfoReimbursementEligibilitySource
    
    '''<remarks/>
    Income
    
    '''<remarks/>
    Foster
    
    '''<remarks/>
    Subsidy
    
    '''<remarks/>
    SNAP
    
    '''<remarks/>
    ZeroIncome
    
    '''<remarks/>
    TANF
    
    '''<remarks/>
    DirectCertification
    
    '''<remarks/>
    Other
End Enum

'''<remarks/>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum PhoneInfoType
    
    '''<remarks/>
    Work
    
    '''<remarks/>
    Home
    
    '''<remarks/>
    Mobile
    
    '''<remarks/>
    Alternate
    
    '''<remarks/>
    Fax
    
    '''<remarks/>
    Other
End Enum

'''<remarks/>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ixrelio.com/Centers/2010/11")>  _
Public Enum RacialDesignationsRacialDesignation
    
    '''<remarks/>
    White
    
    '''<remarks/>
    AfricanAmerican
    
    '''<remarks/>
    Asian
    
    '''<remarks/>
    Hispanic
    
    '''<remarks/>
    PacificIslander
    
    '''<remarks/>
    NativeAmerican
    
    '''<remarks/>
    NonHispanic
    
    '''<remarks/>
    Unknown
End Enum
