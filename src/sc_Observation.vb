Imports System.Xml.Serialization
Imports IxreLio.Classroom_Activity
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class Observation_Additional_Information
End Class

Partial Public Class Observation_Fields
End Class
