Imports System.Collections.Generic
Friend Class SortChildrenByEnrollDate
    Implements IComparer(Of DataObjects.ZalnevelChild)

    Private _direction As Boolean

    Public Sub New(ByVal direction As Boolean)
        _direction = direction
    End Sub

    ''' <summary>
    ''' Only EnrollDate is compared, so two children enrolled on the same date give 0 and have no
    ''' defined order under an unstable sort such as List.Sort. The time of day also counts.
    ''' </summary>
    Public Function Compare(ByVal x As DataObjects.ZalnevelChild, ByVal y As DataObjects.ZalnevelChild) As Integer Implements IComparer(Of DataObjects.ZalnevelChild).Compare

        ' True keeps CompareTo order (ascending enroll date); False negates it for descending
        ' order.
        Select Case _direction
            Case True
                Return x.EnrollDate.CompareTo(y.EnrollDate)
            Case Else
                Return x.EnrollDate.CompareTo(y.EnrollDate) * -1
        End Select

    End Function
End Class
