Imports System.Net
Imports System.Text
Imports System.Data.SqlClient
Imports System.Collections.Specialized

''' <summary>
''' Shared helpers for an extra: posting a usage record to a tracking page and reading its allow or
''' deny reply, plus direct SQL lookups and an event-log insert. PostExtraTrackingRecord stores any
''' denial reason that AccessDeniedMessage later reads, so that message is meaningful only after a
''' post returned False.
''' </summary>
Friend NotInheritable Class ExtraTracking

    'This posts a record into the tblExtraRegistration_Tracking table 
    'and determines whether the extra is switched on in  extraTable record from tblExtraRegistration_Extra 

    Private Const TRACKING_URL As String = "https://www.extras-registration.example/registration/submit_extra_information.aspx"

    Private Const STANDARD_DENIED_MESSAGE As String = "The functionality that this Extra provides is no longer supported by Zalnevel.  We apologize for any inconvenience that this may cause."
    Private Const STANDARD_VERSION_MESSAGE As String = "Your version of this Extra does not meet the minimum version requirement. You will need to update to the most recent version." & vbCrLf & vbCrLf & _
        "Close the Extra and return to Zalnevel:" & vbCrLf & _
        "Use the (Utilities - Zalnevel Extras - Add/Enable Extras) menu item to take you directly to the Extras download page."

    ''' <summary>
    ''' Sent as the CS form field on every post, turned back into text with the same encoding.
    ''' </summary>
    Private Shared CS As Byte() = Encoding.UTF8.GetBytes("TRACKING_SECRET_PLACEHOLDER")

    ''' <summary>
    ''' Shared by all callers. It is cleared at the start of each post and filled by ParseResponse
    ''' when the reply denies access with a reason.
    ''' </summary>
    Private Shared _specificDeniedMessage As String = String.Empty

    ''' <summary>
    ''' Returns the stored reason if there is one. A reason equal to "version update required" in
    ''' any letter case is swapped for the standard version text. With no reason, the standard
    ''' denied text is returned.
    ''' </summary>
    Public Shared ReadOnly Property AccessDeniedMessage() As String
        Get

            If Not _specificDeniedMessage = String.Empty Then
                If _specificDeniedMessage.ToLower = "version update required" Then
                    Return STANDARD_VERSION_MESSAGE
                Else
                    Return _specificDeniedMessage
                End If
            Else
                Return STANDARD_DENIED_MESSAGE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Argument checks throw before any network call. Once past them, text is trimmed and capped,
    ''' the form is posted, and ParseResponse's verdict is returned. Any exception in posting or
    ''' parsing yields True, so a failed call never blocks the extra.
    ''' </summary>
    Public Shared Function PostExtraTrackingRecord( _
        ByVal companyID As Integer, ByVal extraID As Integer, _
        ByVal schoolID As Integer, ByVal zalnevelUser As String, _
        ByVal data1 As String, ByVal data2 As String, ByVal extraVersion As String) As Boolean
        ' Validate parameters.

        ' CompanyId must be a non-negative, 8-digit number.
        If companyID < 1 Then _
            Throw New ArgumentOutOfRangeException("companyID")

        ' Together with the check above, this accepts only 10000000 to 99999999. For example,
        ' 1234567 has seven digits and is rejected.
        If companyID.ToString.Length <> 8 Then _
            Throw New ArgumentOutOfRangeException("companyID")

        ' ExtraId must be a positive number.
        If extraID < 1 Then _
            Throw New ArgumentOutOfRangeException("extraID")

        'SchoolId must be the primary key of a school record or be set to -1, to indicate root-client.
        If schoolID < 1 AndAlso schoolID <> -1 Then _
            Throw New ArgumentOutOfRangeException("schoolID")

        ' ZalnevelUser must be a valid, active Zalnevel username, and must not be an empty string or nothing.
        zalnevelUser = (zalnevelUser + String.Empty).Trim()
        ' Appending String.Empty turns Nothing into empty text before Trim, so both Nothing and
        ' whitespace-only names end up here.
        If zalnevelUser = String.Empty Then
            Throw New ArgumentNullException("zalnevelUser")
        End If

        ' ExtraVersion must not be nothing or an empty string.
        If String.IsNullOrEmpty(extraVersion) Then _
            Throw New ArgumentNullException("extraVersion")

        'Data1 and Data2
        data1 = (data1 + String.Empty).Trim()
        ' Data values are optional: Nothing becomes empty text rather than an error.
        data2 = (data2 + String.Empty).Trim()


        ' Cleared before posting so a reason from an earlier denial cannot carry into this call's
        ' result.
        _specificDeniedMessage = String.Empty

        Try
            'Increased limit from 50 to 255 - TFS 15244
            If zalnevelUser.Length > 255 Then _
                zalnevelUser = zalnevelUser.Substring(0, 255)

            ' Each text value is cut to its first 255 characters before it is sent.
            If data1.Length > 255 Then _
                data1 = data1.Substring(0, 255)

            If data2.Length > 255 Then _
                data2 = data2.Substring(0, 255)

            Dim txt As String = String.Empty

            Using client As New WebClient

                ' Compose the necessary Form parameters.
                Dim postVars As New NameValueCollection(8)
                ' These form field names are what the tracking page receives. companyID goes out
                ' under the name BID.
                postVars.Add("CS", Encoding.UTF8.GetString(CS))
                postVars.Add("BID", companyID.ToString())
                postVars.Add("ExtraID", extraID.ToString())
                postVars.Add("SchoolID", schoolID.ToString())
                postVars.Add("ZalnevelUser", zalnevelUser)
                postVars.Add("Data1", data1)
                postVars.Add("Data2", data2)
                postVars.Add("ExtraVersion", extraVersion)

                ' POST the compose NameValueCollection and get the response.
                Dim responseBody As Byte() = client.UploadValues(TRACKING_URL, "POST", postVars)
                ' The reply is decoded as UTF-8 and trimmed, so ParseResponse sees bare "true",
                ' "false" or "flag|reason".
                txt = (New UTF8Encoding).GetString(responseBody).Trim()
            End Using

            Return ParseResponse(txt)

        Catch
            ' must ALWAYS RETURN positive response due to catch when called.
            Return True
        End Try

    End Function


    ''' <summary>
    ''' Accepts "true" or "false" in any letter case. Otherwise it splits on "|" and needs exactly
    ''' two parts. "true|x" allows access, while "false|reason", or any other first part, denies
    ''' access and stores the reason. A reply with one part, or three or more parts, allows access.
    ''' </summary>
    Private Shared Function ParseResponse(ByVal responseBody As String) As Boolean
        Try
            If responseBody.ToLower = "true" Then Return True
            If responseBody.ToLower = "false" Then Return False

            Dim parts As String() = responseBody.Split(New Char() {"|"c})
            If parts.Length <> 2 Then
                ' An error has occurred.  We will attempt to load regardless.
                Return True
            ElseIf parts(0).ToLower = "true" Then
                'The web service allowed access.
                Return True
            Else
                ' The trimmed reason is what AccessDeniedMessage returns next.
                _specificDeniedMessage = parts(1).Trim
                Return False
            End If

        Catch
            ' An error has occurred.  We will attempt to load regardless.
            Return True

        End Try

    End Function


    ''' <summary>
    ''' Looks up one user name by id. Connection and query errors are rethrown unchanged.
    ''' </summary>
    Public Shared Function GetZalnevelUserName(ByVal userId As Integer, ByVal dbConnectionString As String) As String
        Try

            Dim userName As String = ""

            Using sqlConn As New SqlConnection(dbConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand()
                    sqlCmd.CommandType = Data.CommandType.Text
                    sqlCmd.CommandText = "SELECT UserName FROM G_ZalnevelUser WHERE ZalneVelUserId = @ZalneVelUserId"
                    sqlCmd.Parameters.AddWithValue("@ZalneVelUserId", userId)
                    sqlCmd.Connection = sqlConn

                    ' ExecuteScalar gives Nothing when no row matches. A NULL UserName comes back
                    ' as DBNull, whose ToString is empty, so both cases return empty text.
                    Dim result As Object = sqlCmd.ExecuteScalar()
                    If result IsNot Nothing Then
                        userName = result.ToString()
                    End If

                    Return userName
                End Using
            End Using

        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Reads MinVersionRequired through a three-part name in the BAM database, so the connection's
    ''' login must be able to reach that database. It returns empty text when the extra has no row.
    ''' </summary>
    Public Shared Function GetMinVersionOfExtra(ByVal extraID As Integer, ByVal dbConnectionString As String) As String
        Try

            Dim version As String = ""


            Using sqlConn As New SqlConnection(dbConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand()
                    sqlCmd.CommandType = Data.CommandType.Text
                    sqlCmd.CommandText = "SELECT MinVersionRequired FROM [BAM].[dbo].ExtraStatus WHERE ExtraID = @ExtraID"
                    sqlCmd.Parameters.AddWithValue("@ExtraID", extraID)
                    sqlCmd.Connection = sqlConn

                    Dim result As Object = sqlCmd.ExecuteScalar()
                    If result IsNot Nothing Then
                        version = result.ToString()
                    End If

                    Return version
                End Using
            End Using

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' schoolID is not used by the query. This reads the database's IKN extended property, and the
    ''' result stays 0 when no property exists.
    ''' </summary>
    Public Shared Function GetBAMId(ByVal schoolID As Integer, ByVal dbConnectionString As String) As Integer         'Parameter schoolID is needed for compatibility w/ extra table in pilot stage
        Dim bamId As Integer

        Using sqlConn As New SqlConnection(dbConnectionString)
            sqlConn.Open()

            Using sqlCmd As New SqlCommand()
                sqlCmd.CommandType = Data.CommandType.Text
                sqlCmd.CommandText = "SELECT value FROM fn_listextendedproperty('IKN', default, default, default, default, default, default )"
                sqlCmd.Connection = sqlConn

                Dim result As Object = sqlCmd.ExecuteScalar()
                If result IsNot Nothing Then
                    ' Removes hyphens and keeps the first 8 characters as an integer. For example,
                    ' "1234-5678-90" becomes "1234567890", then "12345678", then 12345678,
                    ' matching the 8-digit form PostExtraTrackingRecord requires for companyID.
                    ' Fewer than 8 characters makes Substring throw, and a non-string value makes
                    ' DirectCast throw.
                    bamId = CInt(Replace(DirectCast(result, String), "-", "").Substring(0, 8))
                End If

                Return bamId
            End Using
        End Using

    End Function


    ''' <summary>
    ''' Writes one event through G_EventLog_Insert, stamping the local time and machine name. All
    ''' errors go back to the caller.
    ''' </summary>
    Public Shared Sub LogToZalnevel(ByVal logSeverity As Integer, ByVal logType As Integer, ByVal logComponent As Integer, ByVal zalnevelUserId As Integer, ByVal schoolId As Integer, ByVal message As String, ByVal dbConnectionString As String)
        Try

            Using sqlCmd As New SqlCommand()
                Dim ds As New DataSet()

                Using sqlConn As New SqlConnection(dbConnectionString)
                    sqlConn.Open()

                    sqlCmd.Connection = sqlConn
                    sqlCmd.CommandType = CommandType.StoredProcedure

                    'Zalnevel log
                    sqlCmd.CommandText = "[G_EventLog_Insert]"
                    sqlCmd.Parameters.AddWithValue("@Severity", logSeverity)
                    sqlCmd.Parameters.AddWithValue("@EventType", logType)
                    sqlCmd.Parameters.AddWithValue("@Component", logComponent)    'TFS12846
                    sqlCmd.Parameters.AddWithValue("@EventDate", DateTime.Now)
                    sqlCmd.Parameters.AddWithValue("@ZalnevelUserID", zalnevelUserId)
                    sqlCmd.Parameters.AddWithValue("@Computer", System.Environment.MachineName)
                    sqlCmd.Parameters.AddWithValue("@EventMessage", message)
                    sqlCmd.Parameters.AddWithValue("@SchoolID", schoolId)
                    Dim results As Integer = sqlCmd.ExecuteNonQuery()
                    ' An insert that reports zero affected rows is treated as failed and raised as
                    ' DBConcurrencyException.
                    If results = 0 Then
                        Throw New DBConcurrencyException()
                    End If

                    sqlConn.Close()
                End Using
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub



End Class
