''' <summary>Job 12: the Options tab, and the saved values read back at the next start.</summary>
Public Class OptionsTests
    <Fact>
    Public Sub OptionsAreSavedToStageIniAndReadBack()
        ' HomeX=25600 puts the X zero 1 mm above the lower switch.
        Using rig As New StageRig("HomeX=25600", "XY", "homed", StageRig.Admin)
            Dim f = rig.StartAdmin("OptionsTabPage")
            f.EnablePositionReadoutCheckBox.Checked = True
            f.UseStandardRadioButton.Checked = True
            f.DecimalPlacesNumbers.Value = 2
            f.InvertXWhenMovingCheckBox.Checked = True
            f.PortTextBox.Text = "/dev/ttyS7"
            f.SavedProgramDirectoryTextBox.Text = rig.Folder
            f.AutoRunProgramInterval.Value = 40
            ' Ticking the standard unit changes the axis label at once, before anything is saved.
            Assert.Equal("X (in):", f.XposLabel.Text)
            ' One inch (25600 x 25.4 steps) further along X reads -1.00 in with X inverted.
            f.controller.movePoint(25600 + 650240, 0)
            ' The readout rounds to the 2 decimal places set above.
            StageRig.WaitFor(Function() f.XPositionMMLabel.Text = "-1.00")
            Using New Dialogs(AddressOf Dialogs.Ok)
                f.SaveSettingsButton.PerformClick()
            End Using
            ' Read back from stage.ini after Save Settings, as the next start would read them.
            Dim saved As New Configuration()
            Assert.False(saved.inMetric)
            Assert.Equal(2, saved.displayDigits)
            Assert.True(saved.InvertXWhenMoving)
            Assert.Equal("/dev/ttyS7", saved.comport)
            Assert.Equal(rig.Folder, saved.SavedProgramDirectory)
            Assert.Equal(40, saved.programEndedInterval)
        End Using
    End Sub

    <Fact>
    Public Sub TheSavedAutoRestartIntervalIsShownAtStart()
        Using rig As New StageRig("AutoRunProgramInterval=40")
            ' Value is a Decimal, so the expected value is written as 40D.
            Assert.Equal(40D, rig.Start().AutoRunProgramInterval.Value)
        End Using
    End Sub

    <Fact>
    Public Sub TheSavedUnitIsShownAndUsedAtStart()
        Using rig As New StageRig("UseMetric=False")
            Dim f = rig.Start()
            Assert.True(f.UseStandardRadioButton.Checked)
            Assert.Equal("X (in):", f.XposLabel.Text)
            ' The saved unit also reaches the controller, not only the radio buttons and label.
            Assert.False(f.controller.useMetric)
        End Using
    End Sub
End Class
