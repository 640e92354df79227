''' <summary>
''' Takes a new password typed twice and keeps it in password only when both boxes match, then
''' closes with OK; a mismatch leaves the dialog open with a retry message, and Cancel closes
''' without setting password.
''' </summary>
Public Class SetPasswordDialog
    Public password As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' A blank password is allowed; a blank user password means automatic login at start.
        If TextBox1.Text = TextBox2.Text Then
            password = TextBox1.Text
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Label1.Text = "Passwords do not match, please try again."
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
