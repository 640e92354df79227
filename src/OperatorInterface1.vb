''' <summary>
''' A plain operator screen. Every button runs the main window's own job through myparent.
''' </summary>
Public Class OperatorInterface1
    Public myparent As Form1
    Public configs As Configuration

    Private Sub RunProgramButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunProgramButton.Click
        ' As on the main window, a stage locked by the loader does not run the program.
        If Not configs.locked Then
            myparent.startStageProgram(True)
        End If
    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        myparent.StopButton_Click(sender, e)
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
End Class
