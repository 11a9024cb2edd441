' Groups one child record with its guardians. The child is fixed at construction, and guardians
' come in through AddGuardian, which rejects a second guardian with the same ChildGuardianId.
Imports System

Public Class jsonChildData

    Private _jsonChild As jsonChild
    Private _jsonGuardians As New List(Of jsonGuardian)

    Public Sub New(ByVal jc As jsonChild)
        _jsonChild = jc
    End Sub

    Public ReadOnly Property MMChild As jsonChild
        Get
            Return _jsonChild
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list, so adding to it directly skips AddGuardian's duplicate check.
    ''' </summary>
    Public ReadOnly Property MMGuardians As List(Of jsonGuardian)
        Get
            Return _jsonGuardians
        End Get
    End Property

    Public Sub AddGuardian(ByVal guardian As jsonGuardian)
        For Each x In _jsonGuardians
            If x.ChildGuardianId = guardian.ChildGuardianId Then
                Throw New InvalidOperationException("Guardian already exists for child")
            End If
        Next

        _jsonGuardians.Add(guardian)
    End Sub

End Class
