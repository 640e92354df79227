''' <summary>Jobs 4 to 8, 17 and 18: jog, readout, zero, stop, rehome, log file, close.</summary>
Public Class MoveTests
    ''' <summary>
    ''' Puts the zero at 1280000 steps on both axes, half the 2560000 travel StageRig writes, so
    ''' jogs either way stay in range.
    ''' </summary>
    Private Const Centre As String = "HomeX=1280000" & vbLf & "HomeY=1280000"

    <Fact>
    Public Sub JogButtonsMoveByTheJogDistanceFollowingInvertAndUnit()
        Using rig As New StageRig(Centre)
            Dim f = rig.Start()
            ' A jog of 1 in millimetres is 25600 steps. gox0 moves X up, and goy0 moves Y down
            ' while Y is inverted.
            f.JogNumbers.Value = 1
            rig.Click(f.gox0)
            Assert.Equal(1280000 + 25600, rig.Steps("X"c))
            ' Y is inverted by default, so Jog Y + moves the drive down.
            rig.Click(f.goy0)
            Assert.Equal(1280000 - 25600, rig.Steps("Y"c))
            ' In inches one jog is 25.4 × 25600 = 650240 steps. gox1 takes X from 1305600 down to
            ' 655360.
            f.UseStandardRadioButton.Checked = True
            rig.Click(f.gox1)
            Assert.Equal(1280000 + 25600 - 650240, rig.Steps("X"c))
            ' With Y no longer inverted, goy1 moves Y down by one inch: 1254400 − 650240.
            f.InvertYWhenMovingCheckBox.Checked = False
            rig.Click(f.goy1)
            Assert.Equal(1280000 - 25600 - 650240, rig.Steps("Y"c))
        End Using
    End Sub

    <Fact>
    Public Sub TheReadoutShowsDisplayUnitsWhenTickedAndQuestionMarksWhenAReadFails()
        Using rig As New StageRig()
            Dim f = rig.Start()
            ' The move to 51200, 64000 steps is 2 mm and 2.5 mm. While the readout is unticked,
            ' the X label still shows "??" after more than a second.
            f.controller.movePoint(51200, 64000)
            rig.Settle()
            StageRig.Pump(1100)
            Assert.Equal("??", f.XPositionMMLabel.Text)
            f.EnablePositionReadoutCheckBox.Checked = True
            ' Y is inverted by default.
            StageRig.WaitFor(Function() f.XPositionMMLabel.Text = "2.000" And f.YPositionMMLabel.Text = "-2.500")
            ' After "unplug" the drives stop answering, so both position reads fail and the labels
            ' go back to "??".
            rig.TypeToStandIn("unplug")
            StageRig.WaitFor(Function() f.XPositionMMLabel.Text = "??" And f.YPositionMMLabel.Text = "??")
        End Using
    End Sub

    <Fact>
    Public Sub ZeroIsSetGoneToAndCentredAndThePointsAreCheckedAgainstIt()
        Using rig As New StageRig()
            Dim f = rig.Start()
            ' At the starting zero, −1 mm on X lies outside the travel. After jogging 2 mm (51200
            ' steps) and setting the zero there, the same point is 25600 steps from the lower end
            ' and valid.
            StageRig.AddPoint(f, "-1", "0")
            Assert.EndsWith("-INVALID-", CStr(f.PointsListBox.Items(0)))
            f.JogNumbers.Value = 2
            rig.Click(f.gox0)
            rig.Click(f.set0Button)
            Assert.Equal(51200, rig.Configs().offsetx)
            Assert.DoesNotContain("-INVALID-", CStr(f.PointsListBox.Items(0)))
            ' A second jog takes X to 102400, and Go to Zero brings it back to the stored 51200.
            rig.Click(f.gox0)
            rig.Click(f.go0Button)
            Assert.Equal(51200, rig.Steps("X"c))
            ' Resetting the zero to the centre sets both offsets to half of the 2560000 travel.
            rig.Click(f.Reset0ToCenterButton)
            Assert.Equal(1280000, rig.Configs().offsetx)
            Assert.Equal(1280000, rig.Configs().offsety)
        End Using
    End Sub

    <Fact>
    Public Sub StopStageClearsTheQueuesStopsTheDrivesAndSwitchesAutoRunOff()
        Using rig As New StageRig("MOVE_LOAD_POSITION=False")
            Dim f = rig.Start()
            f.AutoRunProgramCheckBox.Checked = True
            ' The queued 3000 ms sleep holds the move back, and Stop is pressed 300 ms in. Pumping
            ' another 3 s then shows the cleared move never runs: X stays at 0 and P1 of Y reads
            ' "0".
            f.controller.addsleep(3000)
            f.controller.movePoint(51200, 51200)
            StageRig.Pump(300)
            rig.Click(f.StopButton)
            StageRig.Pump(3000)
            Assert.False(f.AutoRunProgramCheckBox.Checked)
            Assert.False(f.controller.commandsPending())
            Assert.Equal(0, rig.Steps("X"c))
            Assert.Equal("0", f.controller.GetVariable("P1", "Y"c))
        End Using
    End Sub

    <Fact>
    Public Sub RehomeStageHomesThroughThePopup()
        Using rig As New StageRig("", "XY", "homed", StageRig.Admin)
            Dim f = rig.StartAdmin("OptionsTabPage")
            rig.Configs().maxx = 0
            rig.Click(f.RehomeStageButton)
            Assert.Equal(2560000, rig.Configs().maxx)
            Assert.Equal(2560000, rig.Steps("X"c))
            Assert.True(f.gox0.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub EveryCommandAndReplyGoesToTodaysLogFile()
        Using rig As New StageRig()
            Dim f = rig.Start()
            f.JogNumbers.Value = 1
            rig.Click(f.gox0)
            ' Today's log file is named yyyy_MM_dd_StageLogs.txt in the working folder. The 1 mm
            ' jog appears there as the sent XMR 25600 and its echoed reply.
            Dim log = File.ReadAllText(DateTime.Now.ToString("yyyy_MM_dd") & "_StageLogs.txt")
            Assert.Contains("Sent command: XMR 25600", rig.Log())
            Assert.Contains("Received response: XMR 25600", log)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingStopsTheThreadsFinishesTheControllerAndClosesThePort()
        ' A random port, with port + 2 for UDP, keeps the loader's listeners from clashing with a
        ' fixed port left busy on the machine.
        Dim port = New Random().Next(20000, 40000)
        Using rig As New StageRig("ENABLE_LOADER=True" & vbLf & "IP_PORT_NUMBER=" & port & vbLf & "UDP_PORT_NUMBER=" & (port + 2))
            Dim f = rig.Start()
            f.Close()
            Assert.True(f.IsDisposed)
            ' After Close, both thread flags must be set, the controller's private serial port
            ' closed, and the logs object marked shut down.
            Assert.True(rig.Configs().ReaderThreadShutdown And rig.Configs().WriterThreadShutdown)
            Assert.False(CType(StageRig.Field(f.controller, "serial"), IO.Ports.SerialPort).IsOpen)
            Assert.True(CBool(StageRig.Field(StageRig.Field(f, "logs"), "shutdown")))
        End Using
    End Sub
End Class
