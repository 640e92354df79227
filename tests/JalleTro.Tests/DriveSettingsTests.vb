''' <summary>Jobs 13, 14, 19 and 20: the Speeds tab, the setup grid, three-axis and old-style stages.</summary>
Public Class DriveSettingsTests
    ''' <summary>
    ''' Keeps only the log lines that record a command sent to a drive; the log is split on line
    ''' feeds alone, so callers trim whatever follows the marker.
    ''' </summary>
    Private Shared Function Sent(ByVal rig As StageRig) As String()
        Return rig.Log().Split({vbLf}, StringSplitOptions.None).Where(Function(l) l.Contains("Sent command:")).ToArray()
    End Function

    ''' <summary>
    ''' Panel values are scaled by 25600 on their way out: max speed 10 becomes VM 256000,
    ''' acceleration 20 becomes A 512000, deceleration 30 becomes D 768000, home speed 5 becomes hm
    ''' 128000 and a buffer of 2 becomes 51200, while the three joystick speeds go to N1, N2 and N3
    ''' unscaled.
    ''' </summary>
    <Fact>
    Public Sub SpeedsReachTheDrivesOrTheSettings()
        Using rig As New StageRig("", "XY", "homed", StageRig.Admin)
            Dim f = rig.StartAdmin("SpeedsTabPage")
            f.StageMaxSpeedNumbers.Value = 10
            f.StageHomeSpeedNumbers.Value = 5
            f.StageAccelerationNumbers.Value = 20
            f.StageDecelerationNumbers.Value = 30
            f.JoystickSuperSlowNumbers.Value = 7
            f.JoystickSlowNumbers.Value = 70
            f.JoystickFastNumbers.Value = 700
            f.LimitSwitchBufferNumbers.Value = 2
            rig.Settle()
            For Each drive In "XY"
                Assert.Equal("256000", f.controller.GetVariable("VM", drive))
                Assert.Equal("512000", f.controller.GetVariable("A", drive))
                Assert.Equal("768000", f.controller.GetVariable("D", drive))
                Assert.Equal("7", f.controller.GetVariable("N1", drive))
                Assert.Equal("70", f.controller.GetVariable("N2", drive))
                Assert.Equal("700", f.controller.GetVariable("N3", drive))
            Next
            Assert.Equal(128000, rig.Configs().hm)
            Assert.Equal(51200, rig.Configs().LimitSwitchBuffer)
        End Using
    End Sub

    ''' <summary>
    ''' Every mode converts through 51200 steps per screw turn: 4 mm/rev gives 12800 steps/mm, 0.1
    ''' in/rev is 2.54 mm/rev and gives 20157, 25.4 rev/in is one turn per mm and gives 51200, and
    ''' 0.25 rev/mm gives 12800.
    ''' </summary>
    <Fact>
    Public Sub TheLeadScrewPitchIsReadInItsFourUnitModes()
        Using rig As New StageRig("", "XY", "homed", StageRig.Admin)
            Dim f = rig.StartAdmin("SpeedsTabPage")
            f.MMPerRevButton.Checked = True
            Assert.Equal("2.000", f.LeadScrewPitchTextBox.Text)
            f.LeadScrewPitchTextBox.Text = "4"
            Assert.Equal(12800, rig.Configs().StepsPerMM)
            f.InchesPerRevButton.Checked = True
            f.LeadScrewPitchTextBox.Text = "0.1"
            Assert.Equal(20157, rig.Configs().StepsPerMM)
            f.RevsPerInchButton.Checked = True
            f.LeadScrewPitchTextBox.Text = "25.4"
            Assert.Equal(51200, rig.Configs().StepsPerMM)
            f.RevsPerMMButton.Checked = True
            f.LeadScrewPitchTextBox.Text = "0.25"
            Assert.Equal(12800, rig.Configs().StepsPerMM)
            ' Text that is not a number is refused and the box shows the last accepted pitch
            ' again, with three decimals.
            f.LeadScrewPitchTextBox.Text = "fast"
            Assert.Equal("0.250", f.LeadScrewPitchTextBox.Text)
            ' Z has its own pitch and its own steps per mm; one millimetre per turn gives 51200.
            f.MMPerRevZButton.Checked = True
            f.LeadScrewPitchZTextBox.Text = "1"
            Assert.Equal(51200, rig.Configs().StepsPerMMZ)
        End Using
    End Sub

    ''' <summary>
    ''' Searches the dialog's whole control tree and takes the first match, so a missing grid throws
    ''' instead of returning Nothing.
    ''' </summary>
    Private Shared Function Grid(ByVal setup As Form, ByVal name As String) As DataGridView
        Return CType(setup.Controls.Find(name, True)(0), DataGridView)
    End Function

    ''' <summary>
    ''' Only the changed cell goes to the drive, prefixed with the drive letter, and a cancelled
    ''' dialog writes nothing back.
    ''' </summary>
    <Fact>
    Public Sub TheSetupGridReadsTheDrivesAndWritesBackOnlyWhatChanged()
        Using rig As New StageRig("", "XY", "homed", StageRig.Admin)
            Dim f = rig.StartAdmin("OptionsTabPage")
            Dim before = Sent(rig).Length
            Dim shown As New List(Of String)
            Using New Dialogs(Sub(setup)
                                  Dim variables = Grid(setup, "VariablesDataGrid")
                                  ' Column 0 holds the variable name, column 1 its short
                                  ' description and column 2 its value.
                                  Dim vm = variables.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "VM")
                                  shown.Add(CStr(vm.Cells(2).Value))
                                  shown.Add(CStr(vm.Cells(1).Value))
                                  ' Raises the protected click handler through reflection, as a
                                  ' mouse click on the name cell would, so the dialog puts the
                                  ' long description in TextBox1.
                                  GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(variables, {New DataGridViewCellMouseEventArgs(0, vm.Index, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
                                  shown.Add(setup.Controls.Find("TextBox1", True)(0).Text)
                                  vm.Cells(2).Value = "300000"
                                  ' Selecting the second drive in the list reloads the grids from
                                  ' it, whose PV must read 29.
                                  CType(setup.Controls.Find("ListBox1", True)(0), ListBox).SelectedIndex = 1
                                  Dim pv = Grid(setup, "UserDefinedDataGrid").Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "PV")
                                  shown.Add(CStr(pv.Cells(2).Value))
                                  Dialogs.Ok(setup)
                              End Sub)
                f.SetupButton.PerformClick()
            End Using
            rig.Settle()
            Assert.Equal({"1250000", CStr(DriveVariables.getDescription("VM")), CStr(DriveVariables.getLongDescription("VM")), "29"}, shown)
            ' After the 14-character marker exactly one non-empty command may follow: the edited
            ' VM on drive X.
            Assert.Equal({"XVM=300000"}, Sent(rig).Skip(before).Select(Function(l) l.Substring(l.IndexOf("Sent command: ") + 14).Trim()).Where(Function(l) l <> "").ToArray())
            Assert.Equal("300000", f.controller.GetVariable("VM", "X"c))
            ' Cancel must discard the edit to the first row, so A on X keeps its 5000000.
            Using New Dialogs(Sub(setup)
                                  Grid(setup, "VariablesDataGrid").Rows(0).Cells(2).Value = "1"
                                  Dialogs.Click(setup, "Cancel")
                              End Sub)
                f.SetupButton.PerformClick()
            End Using
            rig.Settle()
            Assert.Equal("5000000", f.controller.GetVariable("A", "X"c))
        End Using
    End Sub

    ''' <summary>
    ''' With Z enabled its controls appear, and a point recorded at Z -1 leaves Z at 25600 steps
    ''' while X and Y reach 51200.
    ''' </summary>
    <Fact>
    Public Sub AThreeAxisStageShowsAndMovesZ()
        Using rig As New StageRig(StageRig.Straight & "UseZToMove=True" & vbLf & "MoveZUp=True" & vbLf & "MoveZUpDistance=12800", "XYZ")
            Dim f = rig.Start()
            Assert.True(rig.Configs().stageHasZ)
            Assert.True(f.SetZ0Button.Visible)
            Assert.True(f.AddNewPointZTextBox.Visible)
            f.AddNewPointZTextBox.Text = "-1"
            StageRig.AddPoint(f, "1", "1")
            f.PointsListBox.SelectedIndex = 0
            f.NextRecordedButton.PerformClick()
            rig.Settle()
            Assert.Equal({51200L, 51200L, 25600L}, {rig.Steps("X"c), rig.Steps("Y"c), rig.Steps("Z"c)})
            Assert.Contains("Sent command: ZMX -12800 25600", rig.Log())
            f.EnablePositionReadoutCheckBox.Checked = True
            StageRig.WaitFor(Function() f.ZPositionMMLabel.Text = "-1.000")
            ' Setting Z zero takes the current 25600 Z steps as offsetz, and the recorded point
            ' must stay valid afterwards.
            f.SetZ0Button.PerformClick()
            Assert.Equal(25600, rig.Configs().offsetz)
            Assert.DoesNotContain("-INVALID-", CStr(f.PointsListBox.Items(0)))
            ' Z speeds scale like X and Y, so 10 gives VM 256000, while the fast joystick value
            ' reaches N3 unscaled.
            f.StageMaxSpeedZNumbers.Value = 10
            f.JoystickFastZNumbers.Value = 900
            rig.Settle()
            Assert.Equal("256000", f.controller.GetVariable("VM", "Z"c))
            Assert.Equal("900", f.controller.GetVariable("N3", "Z"c))
        End Using
    End Sub

    ''' <summary>
    ''' Drives without I10 hide the super-slow speed; the fast joystick speed goes to R9, R8 reads
    ''' 300 and N3 stays 0.
    ''' </summary>
    <Fact>
    Public Sub OldStyleDrivesTakeTheJoystickSpeedsInR8AndR9()
        Using rig As New StageRig("", "XY", "homed oldstyle")
            Dim f = rig.Start()
            Assert.True(rig.Configs().oldStyle)
            Assert.False(f.JoystickSuperSlowNumbers.Visible)
            f.JoystickFastNumbers.Value = 2000
            rig.Settle()
            For Each drive In "XY"
                Assert.Equal("300", f.controller.GetVariable("R8", drive))
                Assert.Equal("2000", f.controller.GetVariable("R9", drive))
                Assert.Equal("0", f.controller.GetVariable("N3", drive))
            Next
        End Using
    End Sub
End Class
