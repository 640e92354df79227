Imports System.IO.Ports

Public Class ComPortSelector
    ''' <summary>
    ''' The caller assigns this before the form loads, since load, selection and save all use it.
    ''' </summary>
    Public configs As Configuration

    Private Sub SaveComPortButton_Click(sender As Object, e As EventArgs) Handles SaveComPortButton.Click
        configs.saveAll()
    End Sub

    Private Sub RobotPortComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RobotPortComboBox.SelectedIndexChanged
        ' Each selection goes straight into the shared configuration, but is only stored when the
        ' save button calls saveAll.
        configs.comport = RobotPortComboBox.SelectedItem
    End Sub

    Private Sub RestartSoftwareButton_Click(sender As Object, e As EventArgs) Handles RestartSoftwareButton.Click
    End Sub
   
    Private Sub ComPortSelector_Load(sender As Object, e As EventArgs) Handles Me.Load
        RobotPortComboBox.Items.Clear()
        For Each portname As String In System.IO.Ports.SerialPort.GetPortNames()
            RobotPortComboBox.Items.Add(portname)
        Next
        Try
            ' Restores the stored port after the list is rebuilt from the ports present now, and
            ' shows any exception instead of stopping the load.
            RobotPortComboBox.SelectedItem = configs.comport
        Catch ex As Exception
            MessageBox.Show("Bad comport setup: " & ex.Message)
        End Try
    End Sub
End Class
