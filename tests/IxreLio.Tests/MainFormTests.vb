''' <summary>
''' Starts the main form against a fresh database and checks what start-up loads into IxreLioShared,
''' what clicking the website picture reports, and how the form handles window messages raised
''' straight into its WndProc. Each test resets the database with Host.FreshDatabase before
''' Host.StartMain, so no test depends on what another left behind. Messages for the user are read
''' back from Host.Messages.
''' </summary>
Public Class MainFormTests

    <Fact>
    Public Sub StartLoadsInstallationUserSchoolsAndCredentials()
        Host.FreshDatabase()
        ' The credential is saved before StartMain so that start-up has a company credential to
        ' load; it is checked below.
        StoredProcedures.SaveCredentials(IxreLioShared.RecType.RECTYPE_COMPANY_CREDENTIAL, New DataObjects.Credential With {.Identifier = "12345", .Credential = "pw"})
        Using main = Host.StartMain(1, 101)
            Assert.Empty(Host.Messages)
            Assert.Equal("48217730", IxreLioShared.InstallationId)
            Assert.Equal("rpatel", IxreLioShared.ZalnevelUserInfoInstance.UserName)
            Assert.True(IxreLioShared.ZalnevelUserInfoInstance.IsIxreLioAdmin)
            Assert.Equal({"Maple Street", "Oak Avenue", "Pine Hill"}, IxreLioShared.RegionSchoolList.Select(Function(s) s.SchoolName))
            ' Schools come out ordered by region sort order, then by school sort order: 1/1, 1/2,
            ' 2/3.
            Assert.Equal({"1/1", "1/2", "2/3"}, IxreLioShared.RegionSchoolList.Select(Function(s) $"{s.RegionSortOrder}/{s.SchoolSortOrder}"))
            Assert.Equal("12345", IxreLioShared.CompanyCredentials.Identifier)
            Assert.Equal("pw", IxreLioShared.CompanyCredentials.Credential)
            Assert.StartsWith("program version: ", main.lblVersion.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WebsitePictureOpensTheLoginPageOrSaysWhy()
        Host.FreshDatabase()
        Using main = Host.StartMain(1, 101)
            Host.Raise(main, "PictureBox2_Click", main.PictureBox2, EventArgs.Empty)
            ' Debian's Mono 6.8 never hands a URL to xdg-open, so the program's own message is what shows.
            Assert.Equal({"Open Website: Unable to open website:" & vbCrLf & vbCrLf & "https://www.ixrelio.com/php/mmweb/login.php"}, Host.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Builds a message for the form's own handle with zero parameters and raises the protected
    ''' WndProc by name, as if the system had delivered it.
    ''' </summary>
    Private Shared Sub SendMessage(main As frmIxreLioMain, msg As Integer)
        Host.Raise(main, "WndProc", Message.Create(main.Handle, msg, IntPtr.Zero, IntPtr.Zero))
    End Sub

    <Fact>
    Public Sub ScreenLockShowsTheSplashAndUnlockPutsFormsBack()
        Host.FreshDatabase()
        Using main = Host.StartMain(1, 101), other As New Form With {.Name = "frmOther", .StartPosition = FormStartPosition.Manual, .Location = New Drawing.Point(100, 120)}
            other.Show()
            Application.DoEvents()
            Dim seenWhileLocked = String.Empty
            Dim unlock As New Timer With {.Interval = 300}
            AddHandler unlock.Tick, Sub()
                                        ' The timer is stopped first so the handler runs only
                                        ' once, even though it sends messages while the lock is
                                        ' still waiting.
                                        unlock.Stop()
                                        Dim splashes = Function() Application.OpenForms.OfType(Of LockScreenHelper.LockSplash)().Count()
                                        ' Records the splash count and whether the other form was
                                        ' moved while locked.
                                        seenWhileLocked = $"{splashes()}/{other.Location <> New Drawing.Point(100, 120)}"
                                        SendMessage(main, &H8250)
                                        ' A repeated &H8250 must not add a second splash, which
                                        ' gives the expected 1/True/1.
                                        seenWhileLocked &= $"/{splashes()}"
                                        SendMessage(main, &H8750)
                                    End Sub
            unlock.Start()
            ' seenWhileLocked is asserted right after this call, so the call must keep processing
            ' messages until the timer's &H8750 lets it return.
            SendMessage(main, &H8250)
            Assert.Equal("1/True/1", seenWhileLocked)
            Assert.Empty(Application.OpenForms.OfType(Of LockScreenHelper.LockSplash)())
            ' After &H8750 the splash is gone and the other form is back at (100, 120).
            Assert.Equal(New Drawing.Point(100, 120), other.Location)
        End Using
    End Sub

End Class
