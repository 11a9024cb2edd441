''' <summary>
''' Modal dialog that shows a school name and collects a username and password, which the caller
''' reads from UserName and Password after it closes. The Cancel button empties both values. The
''' Exit button sets an OK result, and the FormClosing handler then either keeps the form open with
''' a warning when a box is blank, or copies the text boxes into the properties.
''' </summary>
Public Class frmMMCxSchoolUserAndPass
    Private _schoolName As String = String.Empty
    Private _userName As String = String.Empty
    Private _password As String = String.Empty

    Public Sub New(schoolName As String)
        InitializeComponent()
        _schoolName = schoolName
        lblSchool.Text = _schoolName
    End Sub

    Public Property SchoolName As String
        Get
            Return _schoolName
        End Get
        Set(value As String)
            _schoolName = value
        End Set
    End Property

    Public Property UserName As String
        Get
            Return _userName
        End Get
        Set(value As String)
            _userName = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return _password
        End Get
        Set(value As String)
            _password = value
        End Set
    End Property


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the dialog open after the OK result, so the user can fill in the
    ''' missing field and try again.
    ''' </summary>
    Private Sub frmMMCxSchoolUserAndPass_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            _userName = String.Empty
            _password = String.Empty
        Else
            ' Make sure the required fields have data
            Dim errMsg As String = String.Empty
            ' The first check assigns and the second appends, so two blank boxes give a two-line
            ' message.
            If txtUser.Text = String.Empty Then errMsg = "Username is required." & ControlChars.CrLf
            If txtPass.Text = String.Empty Then errMsg &= "Password is required"
            If errMsg <> String.Empty Then
                MessageBox.Show(errMsg, "Exit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
            Else
                UserName = txtUser.Text
                Password = txtPass.Text
            End If

        End If
    End Sub
End Class
