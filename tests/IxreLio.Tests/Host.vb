Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: a fresh database stand-in for each test, the main form started the way the host starts it,
''' the forms' own handlers called as the user's clicks and keys call them, and message boxes answered.
''' </summary>
Friend Module Host
    Private _server As ZalnevelDb.TdsServer
    Private _watch As Timer
    Friend ReadOnly Messages As New List(Of String)
    Friend Answer As DialogResult = DialogResult.OK
    Friend CxUser As String = String.Empty
    Friend CxPassword As String = String.Empty

    Friend Sub FreshDatabase()
        _server?.Stop()
        Dim database As New ZalnevelDb.Database(Path.GetTempFileName(), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.json"), True)
        _server = New ZalnevelDb.TdsServer(0, database)
        _server.Start()
        DatabaseHelper.DatabaseConnection = $"Data Source=127.0.0.1,{_server.Port};Initial Catalog=Zalnevel;User ID=test;Password=test;Pooling=false"
        Messages.Clear()
        Answer = DialogResult.OK
        _watch?.Stop()
        _watch = New Timer With {.Interval = 50}
        AddHandler _watch.Tick, AddressOf AnswerDialogs
        _watch.Start()
    End Sub

    ''' <summary>
    ''' Records each open message box as "caption: text" and closes it with Answer; fills the CX login dialog
    ''' with CxUser and CxPassword and presses its OK.
    ''' </summary>
    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
            ElseIf TypeOf f Is frmMMCxSchoolUserAndPass Then
                Dim login = CType(f, frmMMCxSchoolUserAndPass)
                login.txtUser.Text = CxUser
                login.txtPass.Text = CxPassword
                login.btnExit.PerformClick()
            End If
        Next
    End Sub

    ''' <summary>Pumps the test thread's messages until a message box starting with this text was answered.</summary>
    Friend Sub WaitForMessage(start As String)
        Dim deadline = Date.Now.AddSeconds(90)
        While Not Messages.Any(Function(m) m.StartsWith(start)) AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Starts the web service stand-in and points the program's settings at it.</summary>
    Friend Sub StartWebService()
        Dim port = New Random().Next(20000, 30000)
        Dim service As New IxreLioWeb.WebService(port, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.json"))
        service.Start()
        Global.IxreLio.My.MySettings.Default("WebServiceLoginUrl") = $"http://127.0.0.1:{port}/mobile/centers/account/login?callback=jQuery123&UserName={{0}}&Password={{1}}"
        Global.IxreLio.My.MySettings.Default("WebServiceBaseUrl") = $"http://127.0.0.1:{port}/centers/integration/{{0}}"
    End Sub

    ''' <summary>Starts the main form over the test's database as IxreLio.exe "connection" userId schoolId does.</summary>
    Friend Function StartMain(userId As Integer, schoolId As Integer) As frmIxreLioMain
        Dim main As New frmIxreLioMain()
        SetField(main, "_globalClose", False)
        SetField(main, "_connString", DatabaseHelper.GetConnectionString())
        SetField(main, "_userId", userId)
        IxreLioShared.StartUpSchoolId = schoolId
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Friend Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    ''' <summary>Calls a form's private handler, as the event it handles would.</summary>
    Friend Function Raise(target As Object, handler As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Friend Sub PressKey(form As Form, handler As String, sender As Object, key As Keys)
        Raise(form, handler, sender, New KeyEventArgs(key))
        Application.DoEvents()
    End Sub
End Module
