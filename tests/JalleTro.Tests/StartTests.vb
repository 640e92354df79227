Imports System.Reflection

''' <summary>Jobs 1, 2 and 18: start and connect, log in and out, close.</summary>
Public Class StartTests
    <Fact>
    Public Sub StartsOnTheStageGoesToZeroAndReadsOut()
        ' The rig is built from settings text that gives HomeX=51200 and HomeY=25600; the asserts
        ' below check that the drives start at those step counts while the readout shows them as
        ' 0.000 mm.
        Using rig As New StageRig("HomeX=51200" & vbLf & "HomeY=25600")
            Dim f = rig.Start()
            Assert.Equal(51200, rig.Steps("X"c))
            Assert.Equal(25600, rig.Steps("Y"c))
            f.EnablePositionReadoutCheckBox.Checked = True
            ' WaitFor polls until both labels read 0.000, since the readout only updates after the
            ' check box is ticked.
            StageRig.WaitFor(Function() f.XPositionMMLabel.Text = "0.000" And f.YPositionMMLabel.Text = "0.000")
            Assert.Contains("Sent command: XN3=1200", rig.Log())
            ' Z controls stay hidden with this rig's settings.
            Assert.False(f.SetZ0Button.Visible)
            Assert.False(f.AddNewPointZTextBox.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub HomingThroughThePopupTakesTheTravelFromTheDrives()
        Using rig As New StageRig("", "XY", "")
            ' Dialogs.Ok answers the homing popup so Start can go on.
            Dim f = rig.Start(AddressOf Dialogs.Ok)
            ' Both axes get 2560000 as their maximum, taken from the drives rather than from the
            ' settings text.
            Assert.Equal(2560000, rig.Configs().maxx)
            Assert.Equal(2560000, rig.Configs().maxy)
            Assert.Equal("1", f.controller.GetVariable("II", "Y"c))
            Assert.Equal(0, rig.Steps("X"c))
            ' Without async mode, homing returns only once every drive has homed.
            f.controller.setAsyncMode(False)
            ' After synchronous homing, X sits at that same 2560000 travel.
            f.controller.initialize_stage(10000UI)
            Assert.False(f.controller.commandsPending())
            Assert.Equal(2560000, rig.Steps("X"c))
        End Using
    End Sub

    <Fact>
    Public Sub APortThatCannotBeOpenedShowsTheSelectorThenCloses()
        Using rig As New StageRig("COMPORT=/nonexistent/port")
            Dim shown As Dialogs = Nothing
            Dim listed As String() = Nothing
            Dim f = New Form1
            rig.Form = f
            ' The first handler answers message boxes with OK; the second drives the port selector
            ' window.
            Using d As New Dialogs(AddressOf Dialogs.Ok, Sub(selector)
                                                             Dim combo = CType(selector.Controls.Find("RobotPortComboBox", True)(0), ComboBox)
                                                             listed = combo.Items.Cast(Of String).ToArray()
                                                             ' The guard keeps a machine with no serial ports
                                                             ' from failing here.
                                                             If combo.Items.Count > 0 Then combo.SelectedIndex = 0
                                                             Dialogs.Click(selector, "Save COM port setting")
                                                             selector.Close()
                                                         End Sub)
                shown = d
                f.Show()
                StageRig.WaitFor(Function() f.IsDisposed)
            End Using
            Assert.Contains("Failed to start!", shown.Shown(0))
            Assert.Equal(IO.Ports.SerialPort.GetPortNames(), listed)
            ' The saved setting is the first listed port, or the unchanged path when none exist;
            ' the space after "=" is part of the expected text.
            Assert.Contains("COMPORT= " & If(IO.Ports.SerialPort.GetPortNames().FirstOrDefault(), "/nonexistent/port"), File.ReadAllText("stage.ini"))
        End Using
    End Sub
End Class
