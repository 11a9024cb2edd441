' Compares children by DisplayName for sorts that take an IComparer, with the direction fixed by
' the constructor flag.
Imports System.Collections.Generic
Friend Class SortChildrenByName
    Implements IComparer(Of DataObjects.ZalnevelChild)

    Private _direction As Boolean

    Public Sub New(ByVal direction As Boolean)
        _direction = direction
    End Sub

    Public Function Compare(ByVal x As DataObjects.ZalnevelChild, ByVal y As DataObjects.ZalnevelChild) As Integer Implements IComparer(Of DataObjects.ZalnevelChild).Compare

        Select Case _direction
            Case True
                ' True negates the comparison, giving descending order.
                Return x.DisplayName.CompareTo(y.DisplayName) * -1
            Case Else
                Return x.DisplayName.CompareTo(y.DisplayName)
        End Select

    End Function

End Class
