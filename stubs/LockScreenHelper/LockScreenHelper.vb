' Stand-in for the host program's screen-lock helper library (LockScreenHelper): only the members
' that IxreLio calls. Not the host's code; written from IxreLio's callers.
Imports System.Drawing
Imports System.Windows.Forms

Namespace LockScreenHelper

    ''' <summary>
    ''' Moves the application's open forms, other than the named one and the splash, aside while the
    ''' screen is locked, and puts them back on unlock.
    ''' </summary>
    Public Class FormIterate
        Private ReadOnly _formName As String
        Private ReadOnly _positions As New Dictionary(Of Form, Point)

        Public Sub New(formName As String)
            _formName = formName
        End Sub

        ''' <summary>Returns the size that the lock splash must cover: the screen's working area.</summary>
        Public Function RepositionOpenForms() As Size
            Dim area = Screen.PrimaryScreen.WorkingArea
            For Each f As Form In Application.OpenForms
                If f.Name <> _formName AndAlso Not TypeOf f Is LockSplash AndAlso Not _positions.ContainsKey(f) Then
                    _positions.Add(f, f.Location)
                    f.Location = New Point(area.Right + f.Width, area.Bottom + f.Height)
                End If
            Next
            Return area.Size
        End Function

        Public Sub RestoreOpenFormPositions()
            For Each pair In _positions
                If Not pair.Key.IsDisposed Then pair.Key.Location = pair.Value
            Next
            _positions.Clear()
        End Sub
    End Class

    ''' <summary>The splash shown modally over the given size while the host's screen is locked.</summary>
    Public Class LockSplash
        Inherits Form

        Public Sub New(owner As Form, size As Size)
            Me.Owner = owner
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = FormStartPosition.Manual
            Location = Point.Empty
            Me.Size = size
            Text = "Locked"
            Controls.Add(New Label With {.Text = "Locked", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        End Sub
    End Class

End Namespace
