''' <summary>
''' Gates access with a password check and reports the outcome through DialogResult: Yes for the
''' user password, OK for the admin password, Cancel after six wrong tries and No when the user
''' cancels. The caller sets both passwords with setUserPass and setAdminPass before showing the
''' form, because the Load handler accepts as admin right away when both are still empty. Enter and
''' the OK button both run attempt, which compares the text box with the password of the checked
''' radio button.
''' </summary>
Public Class CheckPasswordDialog
    Dim userPassword As String = ""
    Dim adminPassword As String = ""
    ''' <summary>
    ''' Counts failed attempts for the life of the dialog and is never reset.
    ''' </summary>
    Private TryCounter As Integer
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        attempt()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            attempt()
        End If
        ' Chr(27) is Escape, which goes through the Cancel button so the No result is set in one
        ' place.
        If e.KeyChar = Chr(27) Then
            Cancel_Button.PerformClick()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub attempt()
        Dim testPasswd As String
        If UserRadioButton.Checked Then
            testPasswd = userPassword
        Else
            testPasswd = adminPassword
        End If

        If TextBox1.Text = testPasswd Then
            accepted()
        Else
            TextBox1.Text = ""
            Label1.Text = "Incorrect Password, please try again."
            TryCounter = TryCounter + 1
            ' Tested with equality, so tries one to five only clear the box and the sixth failure
            ' closes the dialog.
            If TryCounter = 6 Then
                rejected()
            End If
        End If
    End Sub

    Private Sub accepted()
        If UserRadioButton.Checked Then
            DialogResult = System.Windows.Forms.DialogResult.Yes
        Else
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub
    Private Sub rejected()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub setUserPass(ByVal pass As String)
        userPassword = pass
    End Sub

    Public Sub setAdminPass(ByVal pass As String)
        adminPassword = pass
    End Sub
    Private Sub Form_Load() Handles MyBase.Load
        If userPassword = "" And adminPassword = "" Then
            Label1.Text = "Test mode enabled, no password required."
            AdminRadioButton.Checked = True
            Threading.Thread.Sleep(500)
            accepted()

        End If
    End Sub
End Class
