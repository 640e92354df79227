Imports System.Reflection

''' <summary>Job 11: running the point program.</summary>
Public Class RunTests
    ''' <summary>Starts Form1 and adds a point at each X in mm, Y 1 mm; the stage's zero is 25600 steps along.</summary>
    Private Shared Function Program(ByVal rig As StageRig, ByVal start As Func(Of Form1), ParamArray xs As String()) As Form1
        ' Points are added after start returns, so whatever the caller set up, such as the
        ' selected tab, is already in place.
        Dim f = start()
        For Each x In xs
            StageRig.AddPoint(f, x, "1")
        Next
        Return f
    End Function

    <Fact>
    Public Sub TheProgramRunsStepsStopsAndResets()
        ' Straight puts the zero at 25600 steps with Y not inverted. A point at x mm and Y 1 mm
        ' lands at 25600 + x × 25600 and 51200.
        Using rig As New StageRig(StageRig.Straight)
            Dim f = Program(rig, AddressOf rig.Start, "1", "2", "3")
            ' With index 1 selected, Next Recorded lands on point "2": 76800 on X.
            f.PointsListBox.SelectedIndex = 1
            rig.Click(f.NextRecordedButton)
            Assert.Equal(76800, rig.Steps("X"c))
            Assert.Equal(51200, rig.Steps("Y"c))
            f.PointsListBox.SelectedIndex = 2
            ' OnDoubleClick is protected, so it is raised through reflection. Double-clicking
            ' index 2 moves to point "3", 102400.
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PointsListBox, {EventArgs.Empty})
            rig.Settle()
            Assert.Equal(102400, rig.Steps("X"c))
            ' Run starts at the first point, 51200, sets runningProgram and disables adding
            ' points. Next steps on and Cancel ends the run.
            rig.Click(f.RunProgramButton)
            Assert.Equal(51200, rig.Steps("X"c))
            Assert.True(rig.Configs().runningProgram)
            Assert.False(f.AddNewPointButton.Enabled)
            rig.Click(f.NextButton)
            Assert.Equal(76800, rig.Steps("X"c))
            rig.Click(f.CancelProgramButton)
            Assert.False(rig.Configs().runningProgram)
            ' Run from the middle starts at point "2". Next goes to "3", and a further Next ends
            ' the run.
            rig.Click(f.RunProgramFromMiddle)
            Assert.Equal(76800, rig.Steps("X"c))
            rig.Click(f.NextButton)
            rig.Click(f.NextButton)
            Assert.Equal(102400, rig.Steps("X"c))
            Assert.False(rig.Configs().runningProgram)
            ' Reset puts the selection back on the first point.
            rig.Click(f.ResetButton)
            Assert.Equal(0, f.PointsListBox.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub AProgramWithInvalidPointsRefusesToRun()
        Using rig As New StageRig(StageRig.Straight)
            ' 200 mm is past the 100 mm travel (2560000 / 25600), so that point is invalid. The
            ' refusal box appears once and the stage stays at the zero.
            Dim f = Program(rig, AddressOf rig.Start, "1", "200")
            Dim d As New Dialogs(AddressOf Dialogs.Ok)
            rig.Click(f.RunProgramButton)
            d.Dispose()
            Assert.Contains("Can't run program as it contains invalid points.", d.Shown.Single())
            Assert.False(rig.Configs().runningProgram)
            Assert.Equal(25600, rig.Steps("X"c))
            ' Auto-run does not try to start it again and again, one refusal box after another.
            Using boxes As New Dialogs(Enumerable.Repeat(Of Action(Of Form))(AddressOf Dialogs.Ok, 100).ToArray())
                ' Auto-run is left on for 1.5 s with a zero interval, and 100 OK answers are
                ' ready. Not one box may appear.
                f.AutoRunProgramInterval.Value = 0
                f.AutoRunProgramCheckBox.Checked = True
                StageRig.Pump(1500)
                f.AutoRunProgramCheckBox.Checked = False
                StageRig.Pump(300)
                Assert.Empty(boxes.Shown)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ReHomeWhenTheProgramRunsHomesBeforeTheFirstPoint()
        Using rig As New StageRig(StageRig.Straight, "XY", "homed", StageRig.Admin)
            ' The rehome-on-run option is ticked on the Options tab, then the Move tab is shown
            ' again before the point is added.
            Dim f = Program(rig, Function()
                                     Dim admin = rig.StartAdmin("OptionsTabPage")
                                     admin.RehomeOnProgramRunCheckBox.Checked = True
                                     admin.TabControl1.SelectedTab = admin.MoveTabPage
                                     Return admin
                                 End Function, "1")
            ' No XSL with a negative count is sent before Run. After Run, XSL −600000 is sent and
            ' the stage still ends at the first point.
            Assert.DoesNotContain("Sent command: XSL -", rig.Log())
            rig.Click(f.RunProgramButton)
            Assert.Contains("Sent command: XSL -600000", rig.Log())
            Assert.Equal(51200, rig.Steps("X"c))
        End Using
    End Sub

    <Fact>
    Public Sub TheProgramMovesOnAndRestartsByItselfAfterTheirIntervals()
        ' Both auto intervals are 1, so the run moves to the second point (76800) and ends by
        ' itself. Ticking auto-run then starts it again at the first point (51200).
        Using rig As New StageRig(StageRig.Straight & "AutoMoveNextPosition=True" & vbLf & "AutoMoveNextPositionInterval=1" & vbLf & "AutoRunProgramInterval=1")
            Dim f = Program(rig, AddressOf rig.Start, "1", "2")
            rig.Click(f.RunProgramButton)
            StageRig.WaitFor(Function() rig.Steps("X"c) = 76800)
            StageRig.WaitFor(Function() Not rig.Configs().runningProgram)
            f.AutoRunProgramCheckBox.Checked = True
            StageRig.WaitFor(Function() rig.Configs().runningProgram)
            StageRig.WaitFor(Function() rig.Steps("X"c) = 51200)
            ' Both automatic options are switched off so no further run is under way when the rig
            ' disposes.
            f.AutoRunProgramCheckBox.Checked = False
            f.AutoMoveNextPositionCheckBox.Checked = False
        End Using
    End Sub

    <Fact>
    Public Sub TheJoystickButtonStartsTheProgramThenMovesItOn()
        Using rig As New StageRig(StageRig.Straight)
            Dim f = Program(rig, AddressOf rig.Start, "1", "2")
            ' B1 presses the joystick button: the first press starts the program at the first
            ' point, and the second moves it on to 76800.
            rig.TypeToStandIn("B1")
            StageRig.WaitFor(Function() rig.Configs().runningProgram)
            rig.Settle()
            Assert.Equal(51200, rig.Steps("X"c))
            rig.TypeToStandIn("B1")
            StageRig.WaitFor(Function() rig.Steps("X"c) = 76800)
        End Using
    End Sub
End Class
