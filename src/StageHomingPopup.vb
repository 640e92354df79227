' Shows this popup while the parent form's controller initializes the stage and turns on
' asynchronous mode, then closes it.
Option Strict On

Public Class StageHomingPopup
    ''' <summary>
    ''' Must be set before the form loads, because the Load handler uses its controller.
    ''' </summary>
    Public myparent As Form1
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub StageHomingPopup_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Show()
        ' Processes pending messages so the popup draws before initialize_stage holds the UI
        ' thread.
        System.Windows.Forms.Application.DoEvents()
        myparent.controller.initialize_stage(10000UI)
        myparent.controller.setAsyncMode(True)   ' Asynchronous movements from joystick by default
        Me.Close()
    End Sub
End Class
