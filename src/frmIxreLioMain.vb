' Runs the program's main window. The constructor reads the connection string, user id and school
' id from the command line. The Load handler then connects to the database, validates the
' installation and the user, and fills shared values: the connection, installation id, user info,
' FTP settings and credentials. A failure in the constructor only sets a flag, and Load closes the
' form when it sees that flag. Three buttons open modal dialogs, and Configure Centers is limited
' to admins; WndProc reacts to two custom window messages by showing a modal lock splash and by
' moving open forms aside and back.
Imports System.ComponentModel
Imports IxreLio.IxreLioShared
Imports IxreLio.DatabaseHelper
Imports IxreLio.StoredProcedures
Imports LockScreenHelper

Friend Class frmIxreLioMain
    ''' <summary>
    ''' Set by the constructor when the command line is unusable. Load checks it first and closes
    ''' the form, because the constructor cannot stop the form from being shown.
    ''' </summary>
    Private _globalClose As Boolean = False
    Private _connString As String
    Private _userId As Integer
    Private _toolTip As New ToolTip
    ' There is a delay when locking the screen at set intervals, so use a flag to ignore repeat calls
    Private isLocked As Boolean

    ''' <summary>
    ''' Size returned by RepositionOpenForms on a lock message and passed to the LockSplash
    ''' constructor.
    ''' </summary>
    Private maxSize As New Size
    Private lockScreen As LockSplash = Nothing
    ''' <summary>
    ''' Created on the first lock message and kept afterwards, so the unlock message restores
    ''' positions through the same instance that saved them.
    ''' </summary>
    Private _formLoop As FormIterate

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim args = Environment.GetCommandLineArgs()
        ' args(0) is the executable path, so exactly three user arguments are expected, in this
        ' order: connection string, user id and school id.
        If args Is Nothing OrElse args.Length <> 4 Then
            _globalClose = True
            Exit Sub
        End If
        _connString = args(1)

        Dim userId As Integer
        ' A non-numeric user id such as "abc" fails TryParse and sets the close flag, which leaves
        ' the school id unset.
        If Not Integer.TryParse(args(2), userId) Then
            _globalClose = True
            Exit Sub
        End If
        _userId = userId

        Dim schoolId As Integer
        If Not Integer.TryParse(args(3), schoolId) Then
            _globalClose = True
            Exit Sub
        End If
        StartUpSchoolId = schoolId

    End Sub
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If _globalClose Then
            Me.Close()
            Exit Sub
        End If

        _toolTip.SetToolTip(PictureBox2, "Open IxreLio website")

        ComputerName = Environment.MachineName()

        '' Build new connection string
        DatabaseConnection = _connString

        '' Get Database version
        '' Sets major version = 0 on error
        Dim dbVersion = GetDatabaseVersion()

        ' Version 0 is the error value from GetDatabaseVersion, so a failure to reach the database
        ' stops loading here, before anything else is read.
        If dbVersion.Major = 0 Then
            MessageBox.Show(
                Me, "Unable to connect to database.", "IxreLio Program", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End If

        MyVersion = My.Application.Info.Version.ToString
        lblVersion.Text = "program version: " & MyVersion

        '' Get the Installation ID and validate
        InstallationId = GetInstallmentID()

        ' After validation the id is normalised: dashes are removed and the last two characters
        ' dropped, so "AB12-CD34-01" becomes "AB12CD3401" and then "AB12CD34".
        If InstallationId = String.Empty Then
            MessageBox.Show(Me, "Unable to obtain the InstallationID for this Zalnevel installation. ", "IxreLio Program", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        Else
            '' Remove dashes from installationId
            InstallationId = InstallationId.Replace("-", "")

            '' Remove 2 digit Terminal Server Instance Suffix from installationId
            InstallationId = InstallationId.Substring(0, InstallationId.Length - 2)
        End If


        '' Get the user info for the user running this app
        Try
            ZalnevelUserInfoInstance = GetUserInfo(_userId)
        Catch ex As Exception
            MessageBox.Show(Me, "Unable to find the current user in the database. " & vbCrLf & vbCrLf &
                            ex.Message, "IxreLio Program", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End Try
        '' Set IsIxreLioAdmin
        ' Either the group named in the AdminUserGroup setting or "System Supervisor" gives admin
        ' rights. Only Configure Centers checks this flag.
        Dim isAdmin = (ZalnevelUserInfoInstance.UserGroupName = My.Settings.AdminUserGroup) _
            OrElse (ZalnevelUserInfoInstance.UserGroupName = "System Supervisor")
        ' The flag is computed only here, after the user info has loaded, so this step must stay
        ' after GetUserInfo.
        ZalnevelUserInfoInstance.IsIxreLioAdmin = isAdmin

        Try
            ' Uses the UserId from the loaded user info rather than the command-line value.
            GetRegionsAndSchools(ZalnevelUserInfoInstance.UserId)
        Catch ex As Exception
            MessageBox.Show(Me, "Unable to load Regions and Schools for the current user." & vbCrLf & vbCrLf &
                            ex.Message, "IxreLio Program", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End Try

        GetFpEnrollDate()


        ' Ends with a backslash so that callers can append file names directly.
        MyDataPath = Application.StartupPath & "\"

        '' Get FTP settings from config file
        '' IxreLio.exe.config
        Try
            FTPHostName = CleanPathPart(My.Settings.FTPHostAddress)
            FTPDirectoryPath = CleanPathPart(My.Settings.FTPDirectoryPath)
            FTPPort = My.Settings.FTPPort
            ' A zero or negative configured port falls back to 22; for example, 0 becomes 22 while
            ' 2222 is kept.
            If FTPPort < 1 Then FTPPort = 22
            ' Missing settings only produce a warning. Loading continues, and the empty FTP values
            ' remain set.
            If FTPHostName = String.Empty OrElse FTPDirectoryPath = String.Empty Then
                MessageBox.Show(Me,
                                "The FTP settings are missing from the IxreLio.exe.config file." & vbCrLf & vbCrLf &
                                "You will be unable to use FTP functionality.",
                                "IxreLio Program", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ' Both values are cleared so that a partial read cannot leave one FTP value set.
            FTPHostName = String.Empty
            FTPDirectoryPath = String.Empty
            MessageBox.Show(Me,
                            "Unable to get FTP settings from IxreLio.exe.config." & vbCrLf & vbCrLf &
                            "You will be unable to use FTP functionality." & vbCrLf & vbCrLf & ex.Message,
                            "IxreLio Program", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Both credentials are read whether or not the FTP settings were found.
        CompanyCredentials = GetCredential(RecType.RECTYPE_COMPANY_CREDENTIAL)
        FTPCredentials = GetCredential(RecType.RECTYPE_FTP_CREDENTIAL)
    End Sub    'frmMain_Load
    Private Sub frmMain_HelpButtonClicked(sender As Object, e As CancelEventArgs) _
            Handles MyBase.HelpButtonClicked
        ShowHelp(Name)
    End Sub
    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then ShowHelp(Name)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        '' Configure Centers

        Try

            ' The admin check runs before the dialog is created, so non-admins never construct
            ' frmCentersConfig.
            If Not ZalnevelUserInfoInstance.IsIxreLioAdmin Then
                MessageBox.Show(Me,
                                "You must be a IxreLio Administrator to access this function.",
                                "Configure Centers",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Using disposes the dialog after ShowDialog returns, because a form shown modally is
            ' not disposed when it closes.
            Using frmCentersConfig As New frmCentersConfig
                frmCentersConfig.ShowDialog(Me)
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, "Unexpected Error: " & vbCrLf & vbCrLf & ex.Message,
                            "Configure Centers", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        '' Configure Children
        Try
            ' Errors thrown while building or showing the dialog are reported here, and the main
            ' form stays open.
            Using frmChildrenForm As New frmChildren
                frmChildrenForm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, "Unexpected Error: " & vbCrLf & vbCrLf & ex.Message, "Configure Children", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        '' Transmit Data

        Try
            Using frmCentersProcessForm As New frmCentersProcess
                frmCentersProcessForm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, "Unexpected Error: " & vbCrLf & vbCrLf & ex.Message, "Transmit Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        Dim url As String = "https://www.ixrelio.com/php/mmweb/login.php"

        Try
            ' Process.Start with a URL opens it through the shell's default handler. If that
            ' fails, the address is shown instead.
            Diagnostics.Process.Start(url)
        Catch ex As Exception
            MessageBox.Show(Me, "Unable to open website:" & vbCrLf & vbCrLf & url,
                            "Open Website", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ' LockScreenHelper listens for Windows messages, change to a private member function
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' These ids are compared against m.Msg. A message that matches returns early and never
        ' reaches the base WndProc.
        Const WM_SCREEN_LOCK As Long = &H8250
        Const WM_SCREEN_UNLOCK As Long = &H8750

        If m.Msg = WM_SCREEN_LOCK Then
            If _formLoop Is Nothing Then
                _formLoop = New FormIterate(Me.Name)
            End If

            ' Open forms are moved first, and the returned size is kept so the splash can use it.
            Me.maxSize = _formLoop.RepositionOpenForms()
            ' LockExtra shows a modal dialog, which runs its own message loop, so the unlock
            ' message can still arrive here while the splash is up.
            Me.Invoke(New MethodInvoker(AddressOf LockExtra))
            Exit Sub

        ElseIf m.Msg = WM_SCREEN_UNLOCK Then
            ' Unlock code here
            If Not lockScreen Is Nothing Then
                ' Closing the splash ends its ShowDialog. Clearing the reference and the flag lets
                ' the next lock message create a fresh splash.
                lockScreen.Close()
                lockScreen.Dispose()
                lockScreen = Nothing
                isLocked = False
            End If

            ' Runs even when no splash was open, using the instance created when the screen was
            ' locked.
            _formLoop.RestoreOpenFormPositions()
            Exit Sub
        End If

        ' Call the base class because many windows messages are not handled in this method
        MyBase.WndProc(m)
    End Sub
    Private Sub LockExtra()
        ' Repeat lock messages that arrive while the splash is shown find isLocked already set and
        ' do nothing, so only one splash exists at a time.
        If Not isLocked Then
            isLocked = True
            lockScreen = New LockSplash(Me, Me.maxSize)
            lockScreen.ShowDialog(Me)
        End If
    End Sub
End Class
