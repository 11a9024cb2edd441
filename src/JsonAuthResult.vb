''' <summary>
''' Numeric fields read -1 where the service sent null or left them out; see GetToken.
''' </summary>
Public Class JsonAuthResult
    Public Property Key As String
    Public Property CenterId As Integer = -1
    Public Property SponsorId As Integer = -1
    Public Property Token As String
    Public Property ProviderId As Guid
    Public Property LoginDate As DateTime
    Public Property IsAuthenticated As Boolean
    Public Property failureReason As String
End Class
