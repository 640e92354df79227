''' <summary>Jobs 2 and 3: log in, roles, log out; changing the passwords.</summary>
Public Class LoginTests
    ''' <summary>
    ''' Lists the pages currently held by TabControl1, so a page the form has taken out of the
    ''' control is absent from the result.
    ''' </summary>
    Private Shared Function Tabs(ByVal f As Form1) As IEnumerable(Of TabPage)
        Return f.TabControl1.TabPages.Cast(Of TabPage)
    End Function

    <Fact>
    Public Sub OnlyTheAdministratorSeesOptionsAndSpeedsAndLogOutAsksAgain()
        ' StageRig.Admin writes UserPassword=u and AdminPassword=a under [APPLICATION], so logging
        ' in as administrator takes "a" and as user takes "u".
        Using rig As New StageRig("", "XY", "homed", StageRig.Admin)
            Dim f = rig.Start(Dialogs.Login(True, "a"))
            Assert.Contains(f.OptionsTabPage, Tabs(f))
            Assert.Contains(f.SpeedsTabPage, Tabs(f))
            ' Logging out shows the login window again, answered here as user with "u". The
            ' administrator pages must then be gone while the form itself stays open.
            Using New Dialogs(Dialogs.Login(False, "u"))
                f.LogOutButton.PerformClick()
            End Using
            Assert.DoesNotContain(f.OptionsTabPage, Tabs(f))
            Assert.DoesNotContain(f.SpeedsTabPage, Tabs(f))
            Assert.False(f.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SixWrongPasswordsEndTheProgram()
        Using rig As New StageRig("", "XY", "homed", StageRig.Admin)
            ' The first answer types "wrong" and presses OK six times on the same login window.
            ' The second answer presses OK on the message box that follows.
            Dim d As New Dialogs(Sub(login)
                                     For i As Integer = 1 To 6
                                         login.Controls.Find("TextBox1", True)(0).Text = "wrong"
                                         Dialogs.Ok(login)
                                     Next
                                 End Sub, AddressOf Dialogs.Ok)
            ' The form is built here rather than with rig.Start because Start disposes its Dialogs
            ' as soon as Show returns. Here d must keep answering until the form has gone.
            rig.Form = New Form1
            rig.Form.Show()
            StageRig.WaitFor(Function() rig.Form.IsDisposed)
            d.Dispose()
            ' Shown(0) is the login window and Shown(1) the message box. Each entry reads "title:
            ' text", so Contains matches the message part.
            Assert.Contains("Invalid password, program will now exit.", d.Shown(1))
        End Using
    End Sub

    <Fact>
    Public Sub ExitProgramAtTheLoginEndsEveryThread()
        Using rig As New StageRig("", "XY", "homed", StageRig.Admin)
            ' Pressing Exit Program on the login window must close the form and set both the
            ' configuration's shutdown flag and the private logs object's shutdown field.
            Dim f = rig.Start(Dialogs.Press("Exit Program"))
            StageRig.WaitFor(Function() f.IsDisposed)
            Assert.True(rig.Configs().shutdown)
            Assert.True(CBool(StageRig.Field(StageRig.Field(f, "logs"), "shutdown")))
        End Using
    End Sub

    <Fact>
    Public Sub ChangedPasswordsAreSavedToStageIni()
        Using rig As New StageRig("", "XY", "homed", StageRig.Admin)
            Dim f = rig.StartAdmin("OptionsTabPage")
            Using New Dialogs(Dialogs.NewPassword("n1", "n1"))
                f.ChangeUserPasswordButton.PerformClick()
            End Using
            Using New Dialogs(Dialogs.NewPassword("", ""))
                f.ChangeAdminPasswordButton.PerformClick()
            End Using
            ' Save Settings shows a message box that must be dismissed with OK.
            Using New Dialogs(AddressOf Dialogs.Ok)
                f.SaveSettingsButton.PerformClick()
            End Using
            ' A fresh Configuration reads stage.ini from the rig's folder, the working directory,
            ' so these values come from the file and not from the running form.
            Dim saved As New Configuration()
            Assert.Equal("n1", saved.UserPassword)
            Assert.Equal("", saved.AdminPassword)
        End Using
    End Sub

    <Fact>
    Public Sub MismatchedPasswordsChangeNothing()
        Using rig As New StageRig("", "XY", "homed", StageRig.Admin)
            Dim f = rig.StartAdmin("OptionsTabPage")
            Dim message As String = Nothing
            Dim stayedOpen As Boolean
            ' Types two different passwords and presses OK, then records the message and whether
            ' the dialog is still visible. It then presses Cancel so that PerformClick can return.
            Using New Dialogs(Sub(d)
                                  Dialogs.NewPassword("one", "two")(d)
                                  message = Dialogs.MessageText(d)
                                  stayedOpen = d.Visible
                                  Dialogs.Click(d, "Cancel")
                              End Sub)
                f.ChangeUserPasswordButton.PerformClick()
            End Using
            Assert.True(stayedOpen)
            Assert.Contains("do not match", message)
            ' The user password is still the "u" written by StageRig.Admin.
            Assert.Equal("u", rig.Configs().UserPassword)
        End Using
    End Sub
End Class
