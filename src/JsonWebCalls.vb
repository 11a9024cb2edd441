' Fetches data from a web service over HTTP and parses its JSON replies with Json.NET. GetToken
' logs in and returns a JsonAuthResult whose Token is what GetChildren and GetGuardians take to
' fetch their lists. Each call opens and disposes its own WebClient, so the methods share no
' state.
Imports Newtonsoft.Json
Imports System.Net
Public Class JsonWebCalls
    Private Function GetJsonFromRawResponse(response As String) As String
        ' Keeps the text from the first "{" to the last "}" inclusive; for ok{"a":1}. the start is
        ' 2, the last brace is at 8, the length is 8-2+1=7, giving {"a":1}.
        Dim jStartPos As Integer = response.IndexOf("{")
        Dim jLength As Integer = response.LastIndexOf("}") - jStartPos + 1
        Return response.Substring(jStartPos, jLength)
    End Function
    Public Function GetToken(userName As String, password As String) As JsonAuthResult
        Dim authResultjson As JsonAuthResult
        ' The setting must hold {0} and {1} placeholders for user name and password; escaping
        ' keeps characters such as & or = from splitting the query.
        Dim url As String = String.Format(My.Settings.WebServiceLoginUrl, Uri.EscapeDataString(userName), Uri.EscapeDataString(password))
        Using wc As WebClient = New System.Net.WebClient()
            Dim json As String = wc.DownloadString(url)
            Dim cleanjson As String = Me.GetJsonFromRawResponse(json)
            ' Null fields are skipped, so they keep the values JsonAuthResult starts with instead of
            ' failing deserialization.
            authResultjson = JsonConvert.DeserializeObject(Of JsonAuthResult)(cleanjson, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
        End Using
        Return authResultjson
    End Function
    Public Function GetChildren(token As String) As List(Of jsonChild)
        Dim childrenJson As List(Of jsonChild)
        ' The base URL's {0} receives the resource path with the escaped token.
        Dim url As String = String.Format(My.Settings.WebServiceBaseUrl, "children?token=" + Uri.EscapeDataString(token))
        Using wc As WebClient = New System.Net.WebClient()
            Dim json As String = wc.DownloadString(url)
            childrenJson = JsonConvert.DeserializeObject(Of List(Of jsonChild))(json)
        End Using
        Return childrenJson
    End Function
    Public Function GetGuardians(token As String) As List(Of jsonGuardian)
        Dim guardianJson As List(Of jsonGuardian)
        Dim url As String = String.Format(My.Settings.WebServiceBaseUrl, "guardians?token=" + Uri.EscapeDataString(token))
        Using wc As WebClient = New System.Net.WebClient()
            Dim json As String = wc.DownloadString(url)
            guardianJson = JsonConvert.DeserializeObject(Of List(Of jsonGuardian))(json)
        End Using
        Return guardianJson
    End Function
End Class
