Imports System.Data.SqlClient


Public NotInheritable Class DatabaseHelper
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Empty until DatabaseConnection is set. CreateConnection rejects an empty string, so set this
    ''' before any query runs.
    ''' </summary>
    Private Shared _databaseConnection As String = String.Empty

    Public Shared WriteOnly Property DatabaseConnection As String
        Set(value As String)
            _databaseConnection = value
        End Set
    End Property

    Public Shared Sub ClearConnectionPools()
        SqlConnection.ClearAllPools()
    End Sub

    ''' <summary>
    ''' Reads the VER extended property of the current database. Any failure, including a missing
    ''' property, is swallowed and yields Version 0.0.
    ''' </summary>
    Public Shared Function GetDatabaseVersion() As Version
        Dim DbVer As New Version()
        Try
            Using data = New SqlDataAccessLayer
                data.CreateConnection(GetConnectionString())
                data.Query = "SELECT value FROM fn_listextendedproperty('VER', default, default, default, default, default, default)"
                Dim result As Object = data.ExecuteScalar
                If (result IsNot Nothing) Then
                    Dim Ver As String = result.ToString()
                    ' Version class doesn't like only 2 dots in the version string so modify
                    If Ver.Split("."c).Length = 3 Then
                        Ver &= ".0"
                    End If
                    DbVer = New Version(Ver)
                End If
            End Using
        Catch
        End Try
        Return DbVer
    End Function

    Friend Shared Function GetConnectionString() As String
        Return _databaseConnection
    End Function

    ''' <summary>
    '''   Retrieve a String Value from the DataRow in a NULL safe way.
    ''' </summary>
    ''' <param name="value"> DataRow Column Value </param>
    ''' <returns>
    '''   Valid STRING object.  Nothing represents NULL.
    ''' </returns>
    Friend Shared Function NullableString(ByVal value As Object) As String
        Dim result As String
        If value Is Nothing Then
            result = Nothing
        ElseIf value Is DBNull.Value Then
            result = Nothing
        Else
            ' DirectCast throws InvalidCastException for a non-string column. Trim turns an
            ' all-blank value into an empty string, not Nothing.
            result = DirectCast(value, String).Trim()
        End If

        Return result
    End Function

    ''' <summary>
    '''   Retrieve a Date Value from the DataRow in a NULL safe way.  Invalid Date is
    '''   returned in place of Nullable Dates to avoid NullReferenceExceptions at runtime.
    ''' </summary>
    ''' <param name="value"> DataRow Column Value </param>
    ''' <returns>
    '''   Valid DATE object.  1/1/1900 represents NULL.
    ''' </returns>
    Friend Shared Function NullableDate(ByVal value As Object) As Date
        Dim result As Date
        If value Is Nothing OrElse value Is DBNull.Value Then
            result = Constants.NullDate
        Else
            ' Only a boxed Date is accepted; any other type throws InvalidCastException.
            result = DirectCast(value, Date)
        End If

        Return result
    End Function

    ''' <summary>
    '''   Retrieve a Boolean Value from the DataRow in a NULL safe way.  Nothing (null) is
    '''   returned in place of Nullable Bools to avoid NullReferenceExceptions at runtime.
    ''' </summary>
    ''' <param name="value"> DataRow Column Value </param>
    ''' <returns>
    '''   Valid NULLABLE(Of BOOLEAN) object.  Nothing represents NULL.
    ''' </returns>
    Friend Shared Function NullableBoolean(ByVal value As Object) As Boolean?
        Dim result As Boolean?
        If value Is Nothing Then
            result = Nothing
        ElseIf value Is DBNull.Value Then
            result = Nothing
        Else
            result = DirectCast(value, Boolean)
        End If

        Return result
    End Function

    ''' <summary>
    '''   Retrieve a Decimal Value from the DataRow in a NULL safe way.  Nothing (null) is
    '''   returned in place of Nullable Decimals to avoid NullReferenceExceptions at
    '''   runtime.
    ''' </summary>
    ''' <param name="value"> DataRow Column Value </param>
    ''' <returns>
    '''   Valid NULLABLE(Of DECIMAL) object.  Nothing represents NULL.
    ''' </returns>
    Friend Shared Function NullableDecimal(ByVal value As Object) As Decimal?
        Dim result As Decimal?
        If value Is Nothing Then
            result = Nothing
        ElseIf value Is DBNull.Value Then
            result = Nothing
        Else
            result = DirectCast(value, Decimal)
        End If

        Return result
    End Function

    Friend Shared Function ReadBytes(ByVal dataReader As SqlDataReader,
                                     ByVal ordinal As Integer) As Byte()
        If dataReader Is Nothing Then
            Throw New ArgumentNullException("dataReader")
        End If

        Dim bytes As Byte() = Nothing

        If dataReader.IsDBNull(ordinal) = False Then
            ' With a null buffer, GetBytes returns the field length, so the array is sized first
            ' and filled by the second call. Above Integer.MaxValue bytes, Convert.ToInt32 throws
            ' OverflowException.
            bytes = (New Byte(Convert.ToInt32(dataReader.GetBytes(ordinal, 0, Nothing, 0, 0)) - 1) {})
            dataReader.GetBytes(ordinal, 0, bytes, 0, bytes.Length)
        End If

        Return bytes
    End Function

    Friend Shared Function CompareByteArrays(ByVal aryA As Byte(),
                                             ByVal aryB As Byte()) As Boolean
        Dim arraysEqual As Boolean

        ' Two Nothing arrays count as equal; a single Nothing does not.
        If aryA Is Nothing AndAlso aryB Is Nothing Then
            arraysEqual = True
        ElseIf aryA Is Nothing OrElse aryB Is Nothing Then
            arraysEqual = False
        ElseIf aryA.Length <> aryB.Length Then
            arraysEqual = False
        Else
            For i As Integer = 0 To aryA.Length - 1
                If aryA(i) <> aryB(i) Then
                    Return False
                End If
            Next
            arraysEqual = True
        End If

        Return arraysEqual
    End Function
End Class
