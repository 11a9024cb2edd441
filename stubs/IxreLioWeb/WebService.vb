' Stand-in for the IxreLio web service that IxreLio's JsonWebCalls reads: HTTP on 127.0.0.1, a CX login
' answered as JSONP, and each account's children and guardians for a valid token. Written from IxreLio's
' callers; the accounts come from accounts.json.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

Namespace IxreLioWeb

    Public Class WebService
        Private ReadOnly _listener As New HttpListener()
        Private ReadOnly _accounts As JArray
        Private ReadOnly _tokens As New Dictionary(Of String, JObject)

        Public Sub New(port As Integer, accountsFile As String)
            _accounts = JArray.Parse(File.ReadAllText(accountsFile))
            _listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        End Sub

        Public Sub Start()
            _listener.Start()
            Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Sub [Stop]()
            _listener.Stop()
        End Sub

        Private Sub Serve()
            While _listener.IsListening
                Dim context As HttpListenerContext
                Try
                    context = _listener.GetContext()
                Catch ex As HttpListenerException
                    Exit While
                Catch ex As ObjectDisposedException
                    Exit While
                End Try
                Dim status = 200
                Dim body = Answer(context.Request, status)
                Dim bytes = Encoding.UTF8.GetBytes(body)
                context.Response.StatusCode = status
                context.Response.ContentType = "application/json"
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                context.Response.Close()
            End While
        End Sub

        Private Function Answer(request As HttpListenerRequest, ByRef status As Integer) As String
            Dim query = request.QueryString
            Dim path = request.Url.AbsolutePath.TrimEnd("/"c)
            If path.EndsWith("/account/login") Then
                Dim account = _accounts.Cast(Of JObject).FirstOrDefault(Function(a) CStr(a("UserName")) = query("UserName") AndAlso CStr(a("Password")) = query("Password"))
                Dim result As New JObject(New JProperty("Key", Nothing), New JProperty("SponsorId", Nothing), New JProperty("LoginDate", Date.UtcNow),
                                          New JProperty("IsAuthenticated", account IsNot Nothing))
                If account Is Nothing Then
                    result.Add("failureReason", "Invalid user name or password.")
                    result.Add("CenterId", Nothing)
                    result.Add("Token", Nothing)
                Else
                    Dim token = Guid.NewGuid().ToString("N")
                    SyncLock _tokens
                        _tokens(token) = account
                    End SyncLock
                    result.Add("failureReason", Nothing)
                    result.Add("CenterId", account("CenterId"))
                    result.Add("ProviderId", account("ProviderId"))
                    result.Add("Token", token)
                End If
                Return $"{query("callback")}({result.ToString(Newtonsoft.Json.Formatting.None)});"
            End If
            Dim owner As JObject = Nothing
            SyncLock _tokens
                If query("token") IsNot Nothing Then _tokens.TryGetValue(query("token"), owner)
            End SyncLock
            Dim list = path.Substring(path.LastIndexOf("/"c) + 1)
            If owner Is Nothing OrElse Not {"children", "guardians"}.Contains(list) Then
                status = If(owner Is Nothing, 401, 404)
                Return "{""Message"":""Authorization has been denied for this request.""}"
            End If
            Return owner(If(list = "children", "Children", "Guardians")).ToString(Newtonsoft.Json.Formatting.None)
        End Function
    End Class

    Module Program
        ' Usage: IxreLioWeb.exe <port> [accounts.json]
        Sub Main(args As String())
            Dim accounts = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.json"))
            Dim service As New WebService(Integer.Parse(args(0)), accounts)
            service.Start()
            Console.WriteLine("IxreLio web service stand-in listening on 127.0.0.1:" & args(0))
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Sub
    End Module

End Namespace
