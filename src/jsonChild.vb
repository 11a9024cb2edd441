Imports System

''' <summary>
''' One entry of the children list that GetChildren deserializes.
''' </summary>
Public Class jsonChild
    Property ChildId As Integer
    ''' <summary>
    ''' Links the child to its entry in the guardians list.
    ''' </summary>
    Property ChildGuardianId As Integer
    Property LastName As String
    Property FirstName As String
    Property MiddleName As String
    Property BirthDate As Date
    Public Property ExternalChildId As String
    Public Property ExternalFamilyId As String
End Class
