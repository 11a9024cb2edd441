' Holds one guardian record as GetGuardians deserializes it, with father, mother and alternate
' name fields plus external ids. ChildGuardianId is the value jsonChildData.AddGuardian compares
' to reject duplicates.
Imports System

Public Class jsonGuardian
    Property AlternateFirstName As String
    Property AlternateLastName As String
    Property AlternateMiddleName As String
    Property ChildGuardianId As Integer
    Property FatherFirstName As String
    Property FatherLastName As String
    Property FatherMiddleName As String
    Property MotherFirstName As String
    Property MotherLastName As String
    Property motherMiddleName As String
    Public Property ExternalAlternateId As String
    Public Property ExternalFamilyId As String
    Public Property ExternalFatherId As String
    Public Property ExternalMotherId As String
End Class
