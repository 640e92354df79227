' Manages the form's point program, an ordered list of stage positions kept in
' configs.pointsinsteps as comma-separated step strings whose order PointsListBox mirrors index
' for index. Points can be loaded from an XML file or typed in, edited, deleted and reordered;
' millimetre text goes through convertPointFromMM into steps, revisePoints is called after each
' change, and a selected entry comes back to millimetres via convertPointToMM. Lead screw pitch
' boxes convert between units and controller settings, and a timer polls the drive error state and
' shows stage position. A background loop auto-starts programs and steps through points, reaching
' the UI thread through go0Button's Invoke and BeginInvoke, with shared timing and running state
' held on configs.
Imports System.Threading
Imports System.IO
Imports System.Drawing.Color
Imports System.CodeDom.Compiler

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads an XML program whose root children may be UseMetric, Home (integer X/Y/Z passed to
    ''' controller.sethome) and Points (Point elements with decimal X/Y/Z); other element names are
    ''' skipped.
    ''' </summary>
    Private Sub LoadPointsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadPointsButton.Click
        Dim filedialog As New OpenFileDialog()
        filedialog.DefaultExt = "ixviro"
        ' A saved directory that no longer exists is ignored, and the dialog opens at its own
        ' default folder.
        If System.IO.Directory.Exists(SavedProgramDirectoryTextBox.Text) Then
            filedialog.InitialDirectory = SavedProgramDirectoryTextBox.Text
        End If
        If filedialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Any XML or number parse error lands in the catch and shows its message, so the label
            ' and lastLoadedProgram are not updated, and points read before the error stay in the
            ' list.
            Try
                If (File.Exists(filedialog.FileName)) Then
                    Dim reader As New System.Xml.XmlDocument()
                    reader.Load(filedialog.FileName)
                    Dim rootnode As System.Xml.XmlNode = reader.DocumentElement
                    For Each node As System.Xml.XmlNode In rootnode.ChildNodes
                        If node.Name = "UseMetric" Then
                            UseMetricRadioButton.Checked = Boolean.Parse(node.InnerText)
                        ElseIf node.Name = "Home" Then
                            ' Coordinates absent from Home stay 0, so a Home holding only X homes
                            ' Y and Z at 0.
                            Dim homex, homey, homez As Integer
                            For Each subnode As System.Xml.XmlNode In node.ChildNodes
                                If subnode.Name = "X" Then
                                    homex = Integer.Parse(subnode.InnerText)
                                ElseIf subnode.Name = "Y" Then
                                    homey = Integer.Parse(subnode.InnerText)
                                ElseIf subnode.Name = "Z" Then
                                    homez = Integer.Parse(subnode.InnerText)
                                End If
                            Next
                            controller.sethome(homex, homey, homez)
                        ElseIf node.Name = "Points" Then
                            ' Clearing first makes the file replace the current program rather
                            ' than append to it; a file with no Points element leaves the existing
                            ' points in place.
                            configs.pointsinsteps.Clear()
                            For Each subnode As System.Xml.XmlNode In node.ChildNodes
                                If subnode.Name = "Point" Then
                                    ' These are declared without initialisers inside the loop, so
                                    ' VB keeps their values from the previous Point: a Point
                                    ' missing Y reuses the prior point's Y, and 0 is used for the
                                    ' first point.
                                    Dim newposx, newposy, newposz As Decimal
                                    For Each coordinate As System.Xml.XmlNode In subnode.ChildNodes
                                        If coordinate.Name = "X" Then
                                            newposx = Decimal.Parse(coordinate.InnerText)
                                        ElseIf coordinate.Name = "Y" Then
                                            newposy = Decimal.Parse(coordinate.InnerText)
                                        ElseIf coordinate.Name = "Z" Then
                                            newposz = Decimal.Parse(coordinate.InnerText)
                                        End If
                                    Next
                                    ' The three values are joined with commas into the millimetre
                                    ' form that convertPointFromMM turns into a step string.
                                    configs.pointsinsteps.Add(convertPointFromMM(newposx.ToString() + "," + newposy.ToString() + "," + newposz.ToString()))
                                End If
                            Next
                            revisePoints()
                        End If
                    Next

                Else
                    ' Execution continues past this message, so the label and lastLoadedProgram
                    ' below are still set to the missing name.
                    MessageBox.Show("The filename you selected was not found.")
                End If
                ' The label keeps the leading path separator from the path.
                CurrentProgramLabel.Text = "Current Program: " + filedialog.FileName.Substring(filedialog.FileName.LastIndexOf(Path.DirectorySeparatorChar))
                configs.lastLoadedProgram = filedialog.FileName
                ' Clearing the flag lets the position timer disable the Save button until the next
                ' edit.
                configs.programWasModified = False
                Return
            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Writes each drive's settings, adding the Z drive only on stages that have one.
    ''' </summary>
    Private Sub SaveDrives_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        controller.saveSettings("X"c)
        controller.saveSettings("Y"c)
        If configs.stageHasZ Then
            controller.saveSettings("Z"c)
        End If
    End Sub
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        goNextPoint()
    End Sub
    Private Sub LeadScrewPitchTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeadScrewPitchTextBox.TextChanged
        setleadscrewpitch()
    End Sub
    ''' <summary>
    ''' Converts the typed pitch into controller settings based on the checked unit: inches per
    ''' revolution times 25.4 gives millimetres per revolution (0.2 becomes 5.08), and revolutions
    ''' per inch divided by 25.4 gives revolutions per millimetre (10 becomes about 0.3937).
    ''' </summary>
    Public Sub setleadscrewpitch()
        Try
            Dim screwpitch As Double = Double.Parse(Me.LeadScrewPitchTextBox.Text)
            If Me.InchesPerRevButton.Checked Then
                controller.MMPerRevolution = screwpitch * 25.4
            ElseIf Me.MMPerRevButton.Checked Then
                controller.MMPerRevolution = screwpitch
            ElseIf Me.RevsPerInchButton.Checked Then
                controller.RevsPerMM = screwpitch / 25.4
            Else
                controller.RevsPerMM = screwpitch
            End If
        Catch ex As Exception
            ' Text that does not parse, such as an empty box mid-edit, is overwritten with the
            ' controller's current value in the selected unit.
            resetLeadScrewPitchTextBox()
        End Try
    End Sub
    ''' <summary>
    ''' Applies the inverse conversions, rounding to two more digits than the display setting before
    ''' formatting, so the box shows the stored value. Nothing changes when controller is Nothing.
    ''' </summary>
    Public Sub resetLeadScrewPitchTextBox()
        If controller Is Nothing Then
            Return
        End If
        If Me.InchesPerRevButton.Checked Then
            Me.LeadScrewPitchTextBox.Text = Math.Round(controller.MMPerRevolution / 25.4, configs.displayDigits + 2).ToString(configs.displayDigitsFormat)
        ElseIf Me.MMPerRevButton.Checked Then
            Me.LeadScrewPitchTextBox.Text = Math.Round(controller.MMPerRevolution, configs.displayDigits + 2).ToString(configs.displayDigitsFormat)
        ElseIf Me.RevsPerInchButton.Checked Then
            Me.LeadScrewPitchTextBox.Text = Math.Round(controller.RevsPerMM * 25.4, configs.displayDigits + 2).ToString(configs.displayDigitsFormat)
        Else
            Me.LeadScrewPitchTextBox.Text = Math.Round(controller.RevsPerMM, configs.displayDigits + 2).ToString(configs.displayDigitsFormat)
        End If
    End Sub
    Private Sub LeadScrewPitchZTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeadScrewPitchZTextBox.TextChanged
        setleadscrewpitchZ()
    End Sub
    ''' <summary>
    ''' Same conversions as setleadscrewpitch, applied to the Z-axis settings and radio buttons.
    ''' </summary>
    Public Sub setleadscrewpitchZ()
        Try
            Dim screwpitch As Double = Double.Parse(Me.LeadScrewPitchZTextBox.Text)
            If Me.InchesPerRevZButton.Checked Then
                controller.MMPerRevolutionZ = screwpitch * 25.4
            ElseIf Me.MMPerRevZButton.Checked Then
                controller.MMPerRevolutionZ = screwpitch
            ElseIf Me.RevsPerInchZButton.Checked Then
                controller.RevsPerMMZ = screwpitch / 25.4
            Else
                controller.RevsPerMMZ = screwpitch
            End If
        Catch ex As Exception
            resetLeadScrewPitchTextBoxZ()
        End Try
    End Sub
    ''' <summary>
    ''' Same inverse conversions as resetLeadScrewPitchTextBox, for the Z-axis box.
    ''' </summary>
    Public Sub resetLeadScrewPitchTextBoxZ()
        If controller Is Nothing Then
            Return
        End If
        If Me.InchesPerRevZButton.Checked Then
            Me.LeadScrewPitchZTextBox.Text = Math.Round(controller.MMPerRevolutionZ / 25.4, configs.displayDigits + 2).ToString(configs.displayDigitsFormat)
        ElseIf Me.MMPerRevZButton.Checked Then
            Me.LeadScrewPitchZTextBox.Text = Math.Round(controller.MMPerRevolutionZ, configs.displayDigits + 2).ToString(configs.displayDigitsFormat)
        ElseIf Me.RevsPerInchZButton.Checked Then
            Me.LeadScrewPitchZTextBox.Text = Math.Round(controller.RevsPerMMZ * 25.4, configs.displayDigits + 2).ToString(configs.displayDigitsFormat)
        Else
            Me.LeadScrewPitchZTextBox.Text = Math.Round(controller.RevsPerMMZ, configs.displayDigits + 2).ToString(configs.displayDigitsFormat)
        End If
    End Sub
    Private Sub EnablePositionReadoutCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnablePositionReadoutCheckBox.CheckedChanged
    End Sub
    Private Sub RunProgramButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunProgramButton.Click
        startStageProgram(True)
    End Sub
    ''' <summary>
    ''' Refuses to start while any point is out of range; an empty list does nothing and does not
    ''' mark the program as running.
    ''' </summary>
    Public Sub startStageProgram(ByVal startFromTop As Boolean)
        If configs.programHasOutOfRangePoints Then
            MessageBox.Show("Can't run program as it contains invalid points. " & vbNewLine & "Invalid points are points which are outside the travel of the stage. " & vbNewLine & "Edit the points or change the 0 position of the stage and try again.")
            Return
        End If
        If Me.PointsListBox.Items.Count() > 0 Then
            setRunningProgram(True)
            If configs.homeStageWhenProgramRuns Then
                ' Rehoming shows a modal popup, so the first move is not sent until homing
                ' finishes.
                rehomestage()
            End If
            ' SelectedIndex below 1 covers both no selection (-1) and the first entry, so a resume
            ' only starts mid-list from index 1 or later.
            If startFromTop Or Me.PointsListBox.SelectedIndex < 1 Then
                Me.PointsListBox.SelectedIndex = 0
            End If
            moveToSelectedPoint()
        End If
    End Sub
    Private Sub RehomeStageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RehomeStageButton.Click
        rehomestage()
        ' Only this button re-enables the joystick after homing; a rehome done at program start
        ' does not.
        controller.setJoystickEnabled(True)
    End Sub
    ''' <summary>
    ''' Blocks movement while the modal homing popup is open; ShowDialog returns only when it
    ''' closes, and movement is then allowed again.
    ''' </summary>
    Public Sub rehomestage()
        allowMovement(False)
        Dim Popup As StageHomingPopup = New StageHomingPopup
        Popup.myparent = Me
        Popup.ShowDialog()
        allowMovement(True)
    End Sub
    Private Sub StageMaxSpeedNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageMaxSpeedNumbers.ValueChanged
        ' The UI speed is scaled by the step conversion factor into controller units and sent to
        ' the X and Y drives only.
        configs.vm = StageMaxSpeedNumbers.Value * controller.getStepConversionFactor
        controller.SetVariable("VM", configs.vm, "X"c)
        controller.SetVariable("VM", configs.vm, "Y"c)
    End Sub
    Private Sub StageHomeSpeedNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageHomeSpeedNumbers.ValueChanged
        ' The homing speed is only stored here; no drive variable is set.
        configs.hm = StageHomeSpeedNumbers.Value * controller.getStepConversionFactor
    End Sub
    ''' <summary>
    ''' Validates each box to the open range -310 to 310 (309.9 passes, 310 fails) and colours it
    ''' red or white. A bad X still lets Y be checked, but an unparseable Y or Z returns at once,
    ''' leaving later boxes uncoloured.
    ''' </summary>
    Private Sub EditSelectedPositionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSelectedPositionButton.Click
        If Me.PointsListBox.SelectedIndex < 0 Then
            Return
        End If
        Dim newpoint As String
        Dim hasInvalidData As Boolean = False
        Try
            Dim newXPoint As Decimal = Decimal.Parse(EditXPosTextBox.Text)
            If newXPoint < 310 And newXPoint > -310 Then
                EditXPosTextBox.BackColor = White
            Else
                EditXPosTextBox.BackColor = Red
                hasInvalidData = True
            End If
        Catch ex As Exception
            EditXPosTextBox.BackColor = Red
            hasInvalidData = True
        End Try
        Try
            Dim newYPoint As Decimal = Decimal.Parse(EditYPosTextBox.Text)
            If newYPoint < 310 And newYPoint > -310 Then
                EditYPosTextBox.BackColor = White
            Else
                EditYPosTextBox.BackColor = Red
                hasInvalidData = True
            End If
        Catch ex As Exception
            EditYPosTextBox.BackColor = Red
            Return
        End Try

        ' The point is built from the box text as typed, not from the parsed decimals.
        newpoint = EditXPosTextBox.Text + ", " + EditYPosTextBox.Text
        If configs.stageHasZ Then
            Try
                Dim newZPoint As Decimal = Decimal.Parse(EditZPosTextBox.Text)
                If newZPoint < 310 And newZPoint > -310 Then
                    EditZPosTextBox.BackColor = White
                Else
                    EditZPosTextBox.BackColor = Red
                    hasInvalidData = True
                End If
            Catch ex As Exception
                EditZPosTextBox.BackColor = Red
                Return
            End Try
            newpoint = EditXPosTextBox.Text + ", " + EditYPosTextBox.Text + ", " + EditZPosTextBox.Text
        End If
        If hasInvalidData Then
            Return
        End If
        newpoint = convertPointFromMM(newpoint)
        ' Replaces the point at the list's selected index, which works because the list and
        ' pointsinsteps share indexes.
        configs.pointsinsteps.Item(PointsListBox.SelectedIndex) = newpoint
        revisePoints()
        configs.programWasModified = True
    End Sub
    Private Sub DeleteSelectedPositionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelectedPositionButton.Click
        ' Deleting does nothing when no entry is selected.
        If Me.PointsListBox.SelectedIndex > -1 Then
            configs.pointsinsteps.RemoveAt(Me.PointsListBox.SelectedIndex)
            revisePoints()
            configs.programWasModified = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the edit boxes from the selected point in millimetres; the third value is read only on
    ''' stages with Z, so a two-value point is never indexed past its end.
    ''' </summary>
    Private Sub PointsListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointsListBox.SelectedIndexChanged
        If PointsListBox.SelectedIndex > -1 Then
            Dim newpoint As String = convertPointToMM(configs.pointsinsteps.Item(PointsListBox.SelectedIndex))
            Dim value() As String = newpoint.Split(","c)
            EditXPosTextBox.Text = value(0)
            EditYPosTextBox.Text = value(1)
            If configs.stageHasZ Then
                EditZPosTextBox.Text = value(2)
            End If
            ' The record button label reflects whether a new position would go below the selection
            ' or at the end.
            RecordButton.Text = "Insert Current Position Below"
        Else
            RecordButton.Text = "Add Current Position To List"
        End If
    End Sub
    ''' <summary>
    ''' Swaps the selected point with the one above; the first entry or no selection returns without
    ''' change.
    ''' </summary>
    Private Sub MoveSelectedUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveSelectedUpButton.Click
        If Me.PointsListBox.SelectedIndex < 1 Then
            Return
        End If
        Dim x As String = configs.pointsinsteps.Item(PointsListBox.SelectedIndex)
        configs.pointsinsteps.Item(PointsListBox.SelectedIndex) = configs.pointsinsteps.Item(PointsListBox.SelectedIndex - 1)
        configs.pointsinsteps.Item(PointsListBox.SelectedIndex - 1) = x
        revisePoints()
        ' The new selection is computed from SelectedIndex as it stands after revisePoints,
        ' keeping the moved point selected.
        PointsListBox.SelectedIndex = PointsListBox.SelectedIndex - 1
        configs.programWasModified = True
    End Sub

    Private Sub MoveSelectedDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveSelectedDownButton.Click
        ' With 5 entries, indexes 0 to 3 can move down; index 4 (Count - 2 is 3) or no selection
        ' returns.
        If PointsListBox.SelectedIndex < 0 Or PointsListBox.SelectedIndex > PointsListBox.Items.Count - 2 Then
            Return
        End If
        Dim x As String = configs.pointsinsteps.Item(PointsListBox.SelectedIndex)
        configs.pointsinsteps.Item(PointsListBox.SelectedIndex) = configs.pointsinsteps.Item(PointsListBox.SelectedIndex + 1)
        configs.pointsinsteps.Item(PointsListBox.SelectedIndex + 1) = x
        revisePoints()
        PointsListBox.SelectedIndex = PointsListBox.SelectedIndex + 1
        configs.programWasModified = True
    End Sub

    ''' <summary>
    ''' Uses the same range checks and early returns as the edit handler, but appends the new point
    ''' to the end of the program.
    ''' </summary>
    Private Sub AddNewPointButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewPointButton.Click
        Dim newpoint As String
        Dim hasInvalidData As Boolean = False
        Try
            Dim newXPoint As Decimal = Decimal.Parse(AddNewPointXTextBox.Text)
            If newXPoint < 310 And newXPoint > -310 Then
                AddNewPointXTextBox.BackColor = White
            Else
                AddNewPointXTextBox.BackColor = Red
                hasInvalidData = True
            End If
        Catch ex As Exception
            AddNewPointXTextBox.BackColor = Red
            hasInvalidData = True
        End Try
        Try
            Dim newYPoint As Decimal = Decimal.Parse(AddNewPointYTextBox.Text)
            If newYPoint < 310 And newYPoint > -310 Then
                AddNewPointYTextBox.BackColor = White
            Else
                AddNewPointYTextBox.BackColor = Red
                hasInvalidData = True
            End If
        Catch ex As Exception
            AddNewPointYTextBox.BackColor = Red
            Return
        End Try
        newpoint = AddNewPointXTextBox.Text + ", " + AddNewPointYTextBox.Text
        If configs.stageHasZ Then
            Try
                Dim newZPoint As Decimal = Decimal.Parse(AddNewPointZTextBox.Text)
                If newZPoint < 310 And newZPoint > -310 Then
                    AddNewPointZTextBox.BackColor = White
                Else
                    AddNewPointZTextBox.BackColor = Red
                    hasInvalidData = True
                End If
            Catch ex As Exception
                AddNewPointZTextBox.BackColor = Red
                Return
            End Try
            newpoint = AddNewPointXTextBox.Text + ", " + AddNewPointYTextBox.Text + ", " + AddNewPointZTextBox.Text
        End If
        If hasInvalidData Then
            Return
        End If
        newpoint = convertPointFromMM(newpoint)
        configs.pointsinsteps.Add(newpoint)
        revisePoints()
        configs.programWasModified = True
    End Sub
    Private Sub GetPositionTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetPositionTimer.Tick
        ' The counter rises once per tick and resets after each check, so the drive error check
        ' runs on every 51st tick.
        If configs.checker > 50 Then
            Try
                Dim errorX As String = controller.GetVariable("ER", "X"c)
                If errorX.Length > 0 Then
                    Dim programVersionX As String = controller.GetVariable("PV", "X"c)
                    ' A rehome is considered only when the X drive reports an error, a version
                    ' other than "28" or empty, and no commands are queued.
                    If Not programVersionX = "28" And Not programVersionX = "" And Not controller.commandsPending Then
                        ' If ticks run while rehomeStageIfRequired is in progress, this large
                        ' negative value keeps them far from the threshold so they cannot re-enter
                        ' the check.
                        configs.checker = -2000000000
                        rehomeStageIfRequired()
                        controller.timeoutcounter = 0
                        configs.checker = -5
                    End If
                End If
            Catch ex As Exception
                ' A failed poll is logged and the tick continues, so the Save button and readout
                ' still update.
                controller.log("Exception - controller is not responding properly. Message: " + ex.Message)
                controller.log(ex.StackTrace)
            End Try
            ' Resetting here runs after every check, so it replaces the -5 set above.
            configs.checker = 0
        End If
        configs.checker += 1
        ' Saving is offered only when the program has unsaved changes and is not running.
        SavePointsButton.Enabled = configs.programWasModified And Not configs.runningProgram
        ' The error check above runs even when the position readout is off.
        If Not EnablePositionReadoutCheckBox.Checked Then
            Return
        End If
        ' Inversion flips the displayed sign of X and Y only; Z is never inverted.
        Dim xdir As Integer = 1
        Dim ydir As Integer = 1
        If configs.InvertXWhenMoving Then
            xdir = -1
        End If
        If configs.InvertYWhenMoving Then
            ydir = -1
        End If
        Try
            Dim newXPos As Long = controller.getXPos * xdir
            ' Steps are divided by the conversion factor; with a factor of 200, a reading of 4000
            ' shows as 20. Any failure reading the position shows "??".
            XPositionMMLabel.Text = Math.Round(CDec(newXPos) / controller.getStepConversionFactor(), configs.displayDigits).ToString(configs.displayDigitsFormat)
        Catch ex As Exception
            XPositionMMLabel.Text = "??"
        End Try
        Try
            Dim newYPos As Long = controller.getYPos * ydir
            YPositionMMLabel.Text = Math.Round(CDec(newYPos) / controller.getStepConversionFactor(), configs.displayDigits).ToString(configs.displayDigitsFormat)
        Catch ex As Exception
            YPositionMMLabel.Text = "??"
        End Try
        If configs.stageHasZ Then
            Try
                Dim newZPos As Long = controller.getZPos
                ZPositionMMLabel.Text = Math.Round(CDec(newZPos) / controller.getStepConversionFactorZ(), configs.displayDigits).ToString(configs.displayDigitsFormat)
            Catch ex As Exception
                ZPositionMMLabel.Text = "??"
            End Try
        End If
    End Sub
    Private Sub AutoRunProgramInterval_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRunProgramInterval.ValueChanged
        ' The interval is stored only when configs exists; the checkbox handlers below do not
        ' check this.
        If Not configs Is Nothing Then
            configs.programEndedInterval = AutoRunProgramInterval.Value
        End If
    End Sub
    Private Sub AutoRunProgramCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRunProgramCheckBox.CheckedChanged
        configs.AutoRunProgram = AutoRunProgramCheckBox.Checked
    End Sub
    Private Sub AutoMoveNextPositionInterval_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoMoveNextPositionInterval.ValueChanged
        If Not configs Is Nothing Then
            configs.lastMoveEndedInterval = AutoMoveNextPositionInterval.Value
        End If
    End Sub
    Private Sub AutoMoveNextPositionCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoMoveNextPositionCheckBox.CheckedChanged
        configs.AutoMoveNextPosition = AutoMoveNextPositionCheckBox.Checked
    End Sub
    ''' <summary>
    ''' Background loop that runs every 50 ms until shutdown, starting programs or advancing points
    ''' automatically once the controller is initialised.
    ''' </summary>
    Private Sub RunProgramThreadLoop()
        Do While (Not configs.shutdown)
            If Not controller Is Nothing Then
                If controller.initialized Then
                    If configs.runningProgram Then
                        ' Refreshed on every pass while running, so after the program stops it
                        ' holds the last time it was seen running, and the auto-run delay counts
                        ' from then.
                        configs.programEndedTime = Now
                    End If
                    If Not configs.runningProgram Then
                        ' Only a program that can start is queued: a refused start never marks
                        ' the program running, so it would be queued again on every pass.
                        If configs.AutoRunProgram And Not (configs.moveLoadPositionAfterProgram And configs.enableLoader) And Not configs.programHasOutOfRangePoints And configs.pointsinsteps.Count > 0 Then
                            ' With an interval of 30, the program restarts about 30 seconds after
                            ' it was last seen running. BeginInvoke posts the start to the UI
                            ' thread without waiting for it.
                            If configs.programEndedTime.AddSeconds(configs.programEndedInterval) < Now Then
                                go0Button.BeginInvoke(New Action(Of Boolean)(AddressOf startStageProgram), True)
                            End If
                        End If
                    Else
                        If configs.AutoMoveNextPosition Then
                            ' The delay counts from when the previous step's wait returned; the
                            ' interval is in seconds.
                            If configs.lastMoveEndedTime.AddSeconds(configs.lastMoveEndedInterval) < Now Then
                                configs.lastMoveEndedTime = Nothing
                                ' goNextPoint changes the list and its boxes, so it runs on the UI
                                ' thread; Invoke waits for it, so the move is queued before the sleep.
                                go0Button.Invoke(New Action(AddressOf goNextPoint))
                                ' The interval is converted to milliseconds for a controller-side
                                ' sleep, and controller.wait is called before the timestamp is
                                ' refreshed, so the next delay starts after it returns.
                                controller.addsleep(configs.lastMoveEndedInterval * 1000)
                                controller.wait()
                                configs.lastMoveEndedTime = Now
                            End If
                        End If
                    End If
                End If
            End If
            ' Polling every 50 ms limits how often the start and step checks run.
            Thread.Sleep(50)
        Loop

    End Sub

    Private Sub RehomeOnProgramRunCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RehomeOnProgramRunCheckBox.CheckedChanged
        configs.homeStageWhenProgramRuns = RehomeOnProgramRunCheckBox.Checked
    End Sub

    Private Sub PointsListBox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointsListBox.DoubleClick
        moveToSelectedPoint()
    End Sub

    Private Sub Reset0ToCenterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset0ToCenterButton.Click
        ' Integer division halves the travel, so a maxx of 1001 gives 500, and Z home is set to
        ' minus offsetz; the points are then revised against the new zero.
        controller.sethome(configs.maxx \ 2, configs.maxy \ 2, configs.offsetz * -1)
        revisePoints()
    End Sub

    Private Sub InvertXWhenMovingCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvertXWhenMovingCheckBox.CheckedChanged
        configs.InvertXWhenMoving = InvertXWhenMovingCheckBox.Checked
    End Sub

    Private Sub InvertYWhenMovingCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvertYWhenMovingCheckBox.CheckedChanged
        configs.InvertYWhenMoving = InvertYWhenMovingCheckBox.Checked
    End Sub

    Private Sub CancelProgramButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelProgramButton.Click
        ' Cancelling clears the running state, which stops the background loop from advancing to
        ' further points.
        setRunningProgram(False)
    End Sub
End Class
