' Enumerates preference kinds, numbered from zero in declaration order, alongside an empty partial
' UserPreferences class.
Imports System.Xml.Serialization

Public Enum UserPreferenceTypes
    Zoom
    colors
    visits
    iconNameValuePairs
    externalApplications
    observations_fields
    sort_childrenBy
End Enum

Partial Public Class UserPreferences

#Region "  Save / Delete Row  "

#End Region
End Class
