Imports System.Xml.Serialization
Imports IxreLio.Classroom_Activity
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class Observation
End Class

Partial Public Class ObservationSearchResults
End Class
