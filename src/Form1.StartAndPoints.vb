' Starts the stage application and manages its recorded program of points. On load it loads the
' configuration into the form's controls and logs the user in. It then connects to the stage
' controller, checks whether the stage must be rehomed, writes the joystick speed variables to the
' controller and homes the stage. Each point is held in configs.pointsinsteps as comma-separated
' controller steps ("x, y" or "x, y, z"), and PointsListBox shows the same points in mm at the
' same indexes. Any change to the stored points or to the home offset has to be followed by
' revisePoints so the list and the out-of-range flags match again. Drive messages, the jog
' buttons, the record and move buttons and the XML save all read or change this shared configs and
' controller state.
Imports System.Threading
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole startup in order: configuration and logger first, then the background program
    ''' loop, then the controls, then login. The controller is created only after login succeeds,
    ''' and every failure from there on goes to the single Catch below.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Points are kept as comma-separated text in mm, so numbers are shown, typed and saved
        ' with a decimal point whatever the machine's culture.
        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        configs = New Configuration
        logs = New Logger("StageLogs.txt")
        ' Both flags are set before the loader reader and writer threads can be started further
        ' down.
        configs.ReaderThreadShutdown = True
        configs.WriterThreadShutdown = True
        ' RunProgramThreadLoop runs on its own thread and is started before login and before the
        ' controller exists.
        Dim runProgramThread As Thread = New System.Threading.Thread(AddressOf Me.RunProgramThreadLoop)
        runProgramThread.Start()

        ' Queue.Synchronized wraps every Enqueue and Dequeue in a lock, so the queue can be shared
        ' between the UI and the background threads.
        invokes = Queue.Synchronized(New Queue)

        configs.needToSendDone = False
        configs.locked = False

        GoLoadPositionButton.Visible = configs.enableLoader
        SetLoadPositionButton.Visible = configs.enableLoader
        MoveLoadPositionAfterProgram.Checked = configs.moveLoadPositionAfterProgram
        MoveLoadPositionAfterProgram.Visible = configs.enableLoader
        ' AutoRun is disabled only when the loader is enabled and the stage returns to the load
        ' position after a program. Example: enableLoader True and moveLoadPositionAfterProgram
        ' True gives False Or False, which is False. With the loader off, the box is always
        ' enabled.
        AutoRunProgramCheckBox.Enabled = Not MoveLoadPositionAfterProgram.Checked Or Not configs.enableLoader
        StartProgramOnLoadCheckBox.Checked = configs.StartProgramOnLoad
        StartProgramOnLoadCheckBox.Visible = configs.enableLoader

        LaunchOperatorInterfaceButton.Visible = configs.enableOperatorInterface

        InvertXWhenMovingCheckBox.Checked = configs.InvertXWhenMoving
        InvertYWhenMovingCheckBox.Checked = configs.InvertYWhenMoving

        UseZToMoveCheckBox.Checked = configs.useZToMove
        MoveZUpWhenMovingCheckBox.Checked = configs.moveZup

        RehomeOnProgramRunCheckBox.Checked = configs.homeStageWhenProgramRuns

        ' Assigning a NumericUpDown Value outside its Minimum or Maximum throws
        ' ArgumentOutOfRangeException, so saved values must stay within the ranges the controls
        ' are designed with.
        AutoMoveNextPositionInterval.Value = configs.lastMoveEndedInterval
        AutoRunProgramInterval.Value = configs.programEndedInterval
        SavedProgramDirectoryTextBox.Text = configs.SavedProgramDirectory
        AutoMoveNextPositionCheckBox.Checked = configs.AutoMoveNextPosition
        AutoRunProgramCheckBox.Checked = configs.AutoRunProgram
        PortTextBox.Text = configs.comport
        JoystickFastNumbers.Value = configs.jfast
        JoystickSlowNumbers.Value = configs.jslow

        ' new joystick settings
        JoystickSuperSlowNumbers.Value = configs.jsslow
        JoystickFastZNumbers.Value = configs.jfastz
        JoystickSlowZNumbers.Value = configs.jslowz
        JoystickSuperSlowSpeedZNumbers.Value = configs.jsslowz

        DecimalPlacesNumbers.Value = configs.displayDigits
        ' Runs after DecimalPlacesNumbers is set and before any point is listed.
        setupDigitsFormat()
        ' If login fails, the logger is shut down and the form closes, so no controller is created
        ' and no stage command is sent.
        If Not login(True) Then
            logs.shutMeDown()
            Me.Close()
        Else
            hideControls()

            Dim tryingToStart As Boolean = True
            ' Both the success path and the Catch set tryingToStart False, so the body runs once.
            While tryingToStart
                Try
                    ' An exception thrown anywhere from here to gohome, whether from a bad port, a
                    ' busy port or a failed controller call, lands in the Catch. That Catch offers
                    ' the port selector and then closes the form.
                    controller = New StageController2or3(configs.comport, configs, logs)

                    controller.setAsyncMode(True)

                    UseStandardRadioButton.Checked = Not configs.inMetric
                    ' The configuration holds speeds and accelerations in controller steps, and
                    ' dividing by the step conversion factor turns them into display units.
                    ' Example: vm = 20000 with a factor of 4000 shows 5.
                    StageMaxSpeedNumbers.Value = configs.vm / controller.getStepConversionFactor()
                    StageHomeSpeedNumbers.Value = configs.hm / controller.getStepConversionFactor()
                    StageAccelerationNumbers.Value = configs.A / controller.getStepConversionFactor()
                    StageDecelerationNumbers.Value = configs.D / controller.getStepConversionFactor()

                    StageMaxSpeedZNumbers.Value = configs.vmZ / controller.getStepConversionFactorZ()
                    StageHomeSpeedZNumbers.Value = configs.hmZ / controller.getStepConversionFactorZ()
                    StageAccelerationZNumbers.Value = configs.AZ / controller.getStepConversionFactorZ()
                    StageDecelerationZNumbers.Value = configs.DZ / controller.getStepConversionFactorZ()

                    MoveZUpDistanceNumbers.Value = configs.moveZupDistance / controller.getStepConversionFactorZ()

                    LimitSwitchBufferNumbers.Value = configs.LimitSwitchBuffer / controller.getStepConversionFactor()

                    resetLeadScrewPitchTextBox()
                    resetLeadScrewPitchTextBoxZ()
                    ' The socket and writer threads exist only when the loader is enabled.
                    If configs.enableLoader Then
                        Dim loaderThreadSocket As Thread
                        loaderThreadSocket = New System.Threading.Thread(AddressOf runSocket)
                        loaderThreadSocket.Start()

                        Dim loaderThreadWriter As Thread
                        loaderThreadWriter = New System.Threading.Thread(AddressOf runWriter)
                        loaderThreadWriter.Start()
                    End If

                    ' The rehome check runs before the joystick is enabled and before the joystick
                    ' variables are written.
                    rehomeStageIfRequired()

                    controller.setJoystickEnabled(True)

                    ' new joystick settings
                    If configs.oldStyle Then
                        ' Old-style controllers take two joystick speeds per axis: slow in R8 and
                        ' fast in R9.
                        controller.SetVariable("R8", configs.jslow.ToString, "X"c)
                        controller.SetVariable("R9", configs.jfast.ToString, "X"c)
                        controller.SetVariable("R8", configs.jslow.ToString, "Y"c)
                        controller.SetVariable("R9", configs.jfast.ToString, "Y"c)

                        ' set old ui visibility
                        forz_label7.Visible = False
                        ' Hides the super-slow controls because old-style controllers have only
                        ' two joystick speeds.
                        JoystickSuperSlowSpeedZNumbers.Visible = False
                        JoystickSuperSlowNumbers.Visible = False
                        JoystickSuperSlowSpeedLabel.Visible = False
                    Else
                        ' adjusting labels so they still work with old ui
                        JoystickSlowSpeedLabel.Text = "Joystick Med. Speed:"

                        ' New-style controllers take three joystick speeds per axis in N1, N2 and
                        ' N3: super-slow, slow (labelled medium) and fast.
                        controller.SetVariable("N1", configs.jsslow.ToString, "X"c)
                        controller.SetVariable("N2", configs.jslow.ToString, "X"c)
                        controller.SetVariable("N3", configs.jfast.ToString, "X"c)

                        controller.SetVariable("N1", configs.jsslow.ToString, "Y"c)
                        controller.SetVariable("N2", configs.jslow.ToString, "Y"c)
                        controller.SetVariable("N3", configs.jfast.ToString, "Y"c)

                    End If

                    ' Z joystick variables are written only for a stage with a Z axis. Otherwise
                    ' every Z-related control and label is hidden.
                    If configs.stageHasZ Then

                        ' new joystick settings
                        If configs.oldStyle Then
                            controller.SetVariable("R8", configs.jslowz.ToString, "Z"c)
                            controller.SetVariable("R9", configs.jfastz.ToString, "Z"c)
                        Else
                            controller.SetVariable("N1", configs.jsslowz.ToString, "Z"c)
                            controller.SetVariable("N2", configs.jslowz.ToString, "Z"c)
                            controller.SetVariable("N3", configs.jfastz.ToString, "Z"c)
                        End If
                    Else
                        StageMaxSpeedZNumbers.Visible = False
                        StageHomeSpeedZNumbers.Visible = False
                        StageAccelerationZNumbers.Visible = False
                        StageDecelerationZNumbers.Visible = False
                        JoystickFastZNumbers.Visible = False
                        JoystickSlowZNumbers.Visible = False
                        JoystickSuperSlowSpeedZNumbers.Visible = False

                        UseZToMoveCheckBox.Visible = False
                        MoveZUpWhenMovingCheckBox.Visible = False
                        ZPosLabel.Visible = False
                        ZPositionMMLabel.Visible = False
                        EditZPosLabel.Visible = False
                        addZPosLabel.Visible = False
                        EditZPosTextBox.Visible = False
                        AddNewPointZTextBox.Visible = False
                        SetZ0Button.Visible = False

                        LeadScrewPitchZGroupBox.Visible = False

                        MoveZUpDistanceNumbers.Visible = False
                        MoveZUpDistanceLabel.Visible = False

                        forz_label1.Visible = False
                        forz_label2.Visible = False
                        forz_label3.Visible = False
                        forz_label4.Visible = False
                        forz_label5.Visible = False
                        forz_label6.Visible = False
                        forz_label7.Visible = False

                    End If

                    ' The stage is homed last, and position polling starts only once the whole
                    ' startup has succeeded.
                    controller.gohome()
                    tryingToStart = False
                    GetPositionTimer.Enabled = True
                Catch ex As Exception
                    ' The port selector gets the shared configs so that a new port choice can be
                    ' kept. The form closes after the dialog, whatever the user picks.
                    MessageBox.Show("Failed to start! Check com port and ensure software not already running.")
                    logs.log(" Exception: " & ex.Message & ex.StackTrace)
                    logs.shutMeDown()
                    Dim portSelector As New ComPortSelector
                    portSelector.configs = configs
                    portSelector.ShowDialog()
                    tryingToStart = False
                    Me.Close()
                End Try
            End While
        End If
    End Sub


    ''' <summary>
    ''' Reads the program version (PV) and initialized flag (II) of each axis. The stage counts as
    ''' homed only when every required axis answers "1". An empty X version means the controller did
    ''' not answer, and the method returns without changing controller.initialized. If any read
    ''' throws, the Catch sets versions equal to the literals the version test compares against and
    ''' every flag to "0". That forces the rehome prompt and skips rewriting the joystick program.
    ''' </summary>
    Sub rehomeStageIfRequired()
        Dim initializedX As String = ""
        Dim programVersionY As String = ""
        Dim programVersionZ As String = ""
        Dim programVersionX As String
        ' Without a Z axis initializedZ stays "0", but the condition below ignores it.
        Dim initializedY As String = "0"
        Dim initializedZ As String = "0"

        Try
            programVersionX = controller.GetVariable("PV", "X"c)
            If programVersionX = "" Then
                MessageBox.Show("ERROR! Not connected to stage controller.")
                Exit Sub
            End If
            initializedX = controller.GetVariable("II", "X"c)
            programVersionY = controller.GetVariable("PV", "Y"c)
            initializedY = controller.GetVariable("II", "Y"c)
            If configs.stageHasZ Then
                programVersionZ = controller.GetVariable("PV", "Z"c)
                initializedZ = controller.GetVariable("II", "Z"c)
            Else
                ' Without a Z axis the Z version test below is also switched off by stageHasZ, so
                ' this value is never used in it.
                programVersionZ = "0"
            End If
        Catch
            programVersionX = "28"
            programVersionY = "29"
            programVersionZ = "29"
            initializedX = "0"
            initializedY = "0"
            initializedZ = "0"
        End Try

        ' And binds tighter than Or, so this reads initializedX <> "1" Or initializedY <> "1" Or
        ' (initializedZ <> "1" And stageHasZ): the Z value only counts when the stage has a Z axis.
        If initializedX <> "1" Or initializedY <> "1" Or initializedZ <> "1" And configs.stageHasZ Then
            ' The lock is cleared and the controller is marked uninitialized before the user is
            ' asked.
            configs.locked = False
            controller.initialized = False
            Dim res As DialogResult = MessageBox.Show("Stage must be rehomed!" & vbCrLf & "Press OK to rehome stage.", "Rehome Stage?", MessageBoxButtons.OKCancel)
            If res = DialogResult.OK Then
                allowMovement(False)

                ' As above, each And group binds before the Ors. An axis term is true when its
                ' version is neither its compared literal nor empty, and the Z term counts only
                ' when the stage has Z. Example: X answers "28" and Y answers "30", so the Y term
                ' makes the test true. The joystick programs are then rewritten, but only for
                ' new-style controllers.
                If programVersionX <> "28" And programVersionX <> "" Or programVersionY <> "29" And programVersionY <> "" Or programVersionZ <> "29" And configs.stageHasZ And programVersionZ <> "" Then
                    If configs.oldStyle = False Then
                        controller.writeJoystickProgram("X"c, configs.jsslow.ToString, configs.jslow.ToString, configs.jfast.ToString)
                        controller.writeJoystickProgram("Y"c, configs.jsslow.ToString, configs.jslow.ToString, configs.jfast.ToString)
                        If configs.stageHasZ Then
                            controller.writeJoystickProgram("Z"c, configs.jsslowz.ToString, configs.jslowz.ToString, configs.jfastz.ToString)
                        End If
                    End If
                End If
                rehomestage()
            Else
                ' Cancel leaves controller.initialized False and does not home the stage.
                configs.checker = -600
            End If
        Else
            ' All required axes already report "1", so the stage is marked initialized without
            ' homing.
            controller.initialized = True
        End If
    End Sub
    ''' <summary>
    ''' Errors from finish are swallowed. This includes the case where the form closes before a
    ''' controller was created.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosed
        Try
            controller.finish()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' "YMAX=" and "XMAX=" messages must carry at least one character after the five-character
    ''' prefix. The integer after the prefix becomes the travel limit that isPointOutOfBounds
    ''' checks. "B1=1" is four characters long, so it is handled in the Else branch. UI work is
    ''' posted with BeginInvoke on go0Button so it runs on the control's thread.
    ''' </summary>
    Private Sub controller_MessageFromDrive(ByVal text As String) Handles controller.MessageFromDrive
        If text.Length > 5 Then
            If text.Substring(0, 5).Equals("YMAX=") Then
                Try
                    ' If the value does not parse, the failure is logged and the previous maxy is
                    ' kept.
                    configs.maxy = Integer.Parse(text.Substring(5))
                Catch ex As Exception
                    controller.log("exception while parsing max y travel of stage: " & ex.Message)
                    controller.log("received string was" & text)
                End Try
            End If

            If text.Substring(0, 5).Equals("XMAX=") Then
                Try
                    configs.maxx = Integer.Parse(text.Substring(5))
                Catch ex As Exception
                    controller.log("exception while parsing max x travel of stage: " & ex.Message)
                    controller.log("received string was" & text)
                End Try
            End If
        Else
            If text.Length > 2 Then
                If text.Equals("B1=1") Then
                    If configs.runningProgram Then ' if running a program, move to the next point
                        go0Button.BeginInvoke(New Action(AddressOf goNextPoint))
                    ElseIf Not configs.locked Then ' else try to start a program
                        go0Button.BeginInvoke(New Action(Of Boolean)(AddressOf startStageProgram), True)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selecting the last row ends the program, and it also ends at once when nothing is selected
    ''' in an empty list: -1 + 1 = 0 = Count. With no selection in a non-empty list, the program
    ''' moves to row 0. The joystick is disabled during the move.
    ''' </summary>
    Sub goNextPoint()
        'goes to next point, moves load position if needed
        controller.setJoystickEnabled(False)

        If PointsListBox.SelectedIndex + 1 = PointsListBox.Items.Count Then
            setRunningProgram(False)

            If configs.enableLoader And configs.moveLoadPositionAfterProgram Then
                GoToLoadPosition()
            End If
        Else
            PointsListBox.SelectedIndex = PointsListBox.SelectedIndex + 1
            moveToSelectedPoint()
        End If
        controller.setJoystickEnabled(True)
    End Sub

    ''' <summary>
    ''' Rebuilds the list from configs.pointsinsteps, shown in mm. It flags each out-of-bounds point
    ''' "-INVALID-" and sets programHasOutOfRangePoints if any point is flagged. The old selection
    ''' is kept if that index still exists, and the last row is selected otherwise. A previous index
    ''' of -1 stays -1, because Count &gt; -1 always holds.
    ''' </summary>
    Sub revisePoints()
        Dim selectedIndex As Integer
        selectedIndex = PointsListBox.SelectedIndex
        configs.programHasOutOfRangePoints = False
        PointsListBox.Items.Clear()
        For i = 0 To configs.pointsinsteps.Count - 1
            Dim mmPoint As String = convertPointToMM(configs.pointsinsteps(i))
            Dim splitPoint As String() = mmPoint.Split(",")
            Dim xPoint As Decimal = Decimal.Parse(splitPoint(0))
            Dim yPoint As Decimal = Decimal.Parse(splitPoint(1))
            If configs.stageHasZ Then
                Dim zpoint As Decimal = Decimal.Parse(splitPoint(2))
                If isPointOutOfBounds(configs.pointsinsteps(i)) Then
                    PointsListBox.Items.Add("<" & i.ToString & "> X: " & xPoint.ToString & vbTab & " Y: " & yPoint.ToString & vbTab & " Z: " & zpoint.ToString & " -INVALID-")
                    configs.programHasOutOfRangePoints = True
                Else
                    PointsListBox.Items.Add("<" & i.ToString & "> X: " & xPoint.ToString & vbTab & " Y: " & yPoint.ToString & vbTab & " Z: " & zpoint.ToString)
                End If
            Else
                If isPointOutOfBounds(configs.pointsinsteps(i)) Then
                    PointsListBox.Items.Add("<" & i.ToString & "> X: " & xPoint.ToString & vbTab & " Y: " & yPoint.ToString & " -INVALID-")
                    configs.programHasOutOfRangePoints = True
                Else
                    PointsListBox.Items.Add("<" & i.ToString & "> X: " & xPoint.ToString & vbTab & " Y: " & yPoint.ToString)
                End If
            End If

        Next

        ' Example: row 7 was selected and 5 points remain, so row 4 is selected.
        If PointsListBox.Items.Count > selectedIndex Then
            PointsListBox.SelectedIndex = selectedIndex
        Else
            If PointsListBox.Items.Count > 0 Then
                PointsListBox.SelectedIndex = PointsListBox.Items.Count - 1
            End If
        End If

        ' The scroll-to value is reset before Maximum shrinks, so a value past the new count
        ' becomes 0 rather than the new maximum.
        If PointsListBox.Items.Count < NumberToScrollToNumbers.Value Then
            NumberToScrollToNumbers.Value = 0
        End If

        NumberToScrollToNumbers.Maximum = PointsListBox.Items.Count
    End Sub

    Function isPointOutOfBounds(ByVal p As String) As Boolean
        'if stage has z, wrong number of commas can cause an exception here, the exception is caught later
        'on when the program on the loaded. not catching it will cause a visual error.
        Dim splitPoint As String() = p.Split(",")
        ' Without a Z axis, any third value is ignored and z is treated as 0.
        Dim xPoint As Integer = Integer.Parse(splitPoint(0))
        Dim yPoint As Integer = Integer.Parse(splitPoint(1))
        Dim zPoint As Integer
        If configs.stageHasZ Then
            zPoint = Integer.Parse(splitPoint(2))
        Else
            zPoint = 0
        End If
        Return isPointOutOfBounds(xPoint, yPoint, zPoint)
    End Function

    ''' <summary>
    ''' Takes a point in stored steps, applies the same inversion that moveToSelectedPoint uses, and
    ''' adds the home offset to get an absolute position. X must be in 0..maxx, Y in 0..maxy, and
    ''' the absolute Z must not be above 0. Example: stored x = -500 with X inverted gives 500, and
    ''' a home of 1000 makes it 1500, which is valid for maxx 2000. With a Z home of -100, z = 150
    ''' gives 50, which is out of bounds.
    ''' </summary>
    Function isPointOutOfBounds(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer) As Boolean
        'x points are inverted and stored 
        If configs.InvertXWhenMoving Then
            x *= -1
        End If
        'y points are inverted and stored 
        If configs.InvertYWhenMoving Then
            y *= -1
        End If
        'offset x+home so we receive points with origen at home
        x += controller.getXHome()
        'offset y+home so we receive points with origen at home
        y += controller.getYHome()

        If x > configs.maxx Then
            Return True
        End If

        If x < 0 Then
            Return True
        End If

        If y > configs.maxy Then
            Return True
        End If

        If y < 0 Then
            Return True
        End If

        If configs.stageHasZ Then
            z += controller.getZHome()
            If z > 0 Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' A new home offset moves every absolute position, so the points are re-checked. The program
    ''' counts as modified because the saved file records the home.
    ''' </summary>
    Private Sub sethome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles set0Button.Click
        controller.sethome()
        revisePoints()
        configs.programWasModified = True
    End Sub

    Private Sub gohome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles go0Button.Click
        ' The joystick is disabled while homing and enabled again afterwards.
        controller.setJoystickEnabled(False)
        controller.gohome()
        controller.setJoystickEnabled(True)
    End Sub


    ''' <summary>
    ''' goy0 and goy1 pass opposite direction flags to moveMM, so turning on Y inversion swaps what
    ''' the two buttons do.
    ''' </summary>
    Private Sub goy0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goy0.Click
        Dim distance As Double
        Try
            distance = JogNumbers.Value
            controller.setJoystickEnabled(False)
            controller.moveMM(distance, Not configs.InvertYWhenMoving, "Y"c)
            controller.setJoystickEnabled(True)
            JogNumbers.BackColor = Color.White
        Catch ex As Exception
            ' Any failure during the jog turns the distance field red. A successful jog turns it
            ' white again. The joystick is switched back on either way.
            JogNumbers.BackColor = Color.Red
            controller.setJoystickEnabled(True)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of goy0: the same jog with the direction flag reversed.
    ''' </summary>
    Private Sub goy1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goy1.Click
        Dim distance As Double
        Try
            distance = JogNumbers.Value
            controller.setJoystickEnabled(False)
            controller.moveMM(distance, configs.InvertYWhenMoving, "Y"c)
            controller.setJoystickEnabled(True)
            JogNumbers.BackColor = Color.White
        Catch ex As Exception
            JogNumbers.BackColor = Color.Red
            controller.setJoystickEnabled(True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the Y jogs, using the X inversion setting.
    ''' </summary>
    Private Sub gox0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gox0.Click
        Dim distance As Double
        Try
            distance = JogNumbers.Value
            controller.setJoystickEnabled(False)
            controller.moveMM(distance, Not configs.InvertXWhenMoving, "X"c)
            controller.setJoystickEnabled(True)
            JogNumbers.BackColor = Color.White
        Catch ex As Exception
            JogNumbers.BackColor = Color.Red
            controller.setJoystickEnabled(True)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of gox0 for the opposite X direction.
    ''' </summary>
    Private Sub gox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gox1.Click
        Dim distance As Double
        Try
            distance = JogNumbers.Value
            controller.setJoystickEnabled(False)
            controller.moveMM(distance, configs.InvertXWhenMoving, "X"c)
            controller.setJoystickEnabled(True)
            JogNumbers.BackColor = Color.White
        Catch ex As Exception
            JogNumbers.BackColor = Color.Red
            controller.setJoystickEnabled(True)
        End Try
    End Sub

    Friend Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        ' Auto-run is unchecked before all motion is stopped.
        AutoRunProgramCheckBox.Checked = False
        controller.stopAll()

    End Sub

    ''' <summary>
    ''' Records the current position in steps. X and Y are multiplied by -1 when inverted, which is
    ''' the same sign moveToSelectedPoint undoes, while Z is stored as read. The point is appended
    ''' and then, if a row is selected, swapped down to sit just after that row. Example: with 5
    ''' points and row 1 selected, the new point is at index 5, and i runs 5, 4, 3, ending at index
    ''' 2. With the last row selected the loop does not run and the point stays at the end.
    ''' </summary>
    Private Sub RecordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordButton.Click
        Dim xStr As String
        Dim yStr As String
        Dim xdir As Integer = 1
        Dim ydir As Integer = 1
        If configs.InvertXWhenMoving Then
            xdir = -1
        End If
        If configs.InvertYWhenMoving Then
            ydir = -1
        End If
        Dim xPoint As Long
        Dim yPoint As Long
        xPoint = controller.getXPos() * xdir
        xStr = xPoint.ToString
        yPoint = controller.getYPos() * ydir
        yStr = yPoint.ToString
        Dim zStr As String
        Dim val As String
        If configs.stageHasZ Then
            Dim zPoint As Long
            zPoint = controller.getZPos()
            zStr = zPoint.ToString
            val = xStr & ", " & yStr & ", " & zStr
        Else
            val = xStr & ", " & yStr
        End If

        configs.pointsinsteps.Add(val)

        If PointsListBox.SelectedIndex >= 0 Then
            ' then we are inserting the new point into the array
            For i As Integer = PointsListBox.Items.Count To PointsListBox.SelectedIndex + 2 Step -1
                val = configs.pointsinsteps(i)
                configs.pointsinsteps(i) = configs.pointsinsteps(i - 1)
                configs.pointsinsteps(i - 1) = val
            Next
        End If

        revisePoints()
        configs.programWasModified = True
    End Sub

    ''' <summary>
    ''' Divides each step value by its axis conversion factor and rounds to displayDigits decimals.
    ''' The result is formatted with displayDigitsFormat and joined with ", ". Example: 12346 steps
    ''' with a factor of 1000 and 2 digits gives 12.35.
    ''' </summary>
    Function convertPointToMM(ByVal point As String) As String
        'get the x and y point from the point
        Dim splitPoint As String() = point.Split(",")
        Dim xPoint As Integer = Integer.Parse(splitPoint(0))
        Dim yPoint As Integer = Integer.Parse(splitPoint(1))
        Dim xMM As Double = Math.Round(xPoint / controller.getStepConversionFactor(), configs.displayDigits)
        Dim yMM As Double = Math.Round(yPoint / controller.getStepConversionFactor(), configs.displayDigits)

        If configs.stageHasZ Then
            Dim zPoint As Integer = Integer.Parse(splitPoint(2))
            Dim zMM As Double = Math.Round(zPoint / controller.getStepConversionFactorZ(), configs.displayDigits)
            convertPointToMM = xMM.ToString(configs.displayDigitsFormat) & ", " & yMM.ToString(configs.displayDigitsFormat) & ", " & zMM.ToString(configs.displayDigitsFormat)
        Else
            convertPointToMM = xMM.ToString(configs.displayDigitsFormat) & ", " & yMM.ToString(configs.displayDigitsFormat)
        End If


    End Function

    ''' <summary>
    ''' Inverse of convertPointToMM. The mm value times the factor is converted implicitly to
    ''' Integer, which rounds to the nearest whole step, with ties going to the even number. A value
    ''' too large for Integer throws OverflowException.
    ''' </summary>
    Function convertPointFromMM(ByVal point As String) As String
        Dim splitPoint As String() = point.Split(",")
        Dim xMM As Decimal = Decimal.Parse(splitPoint(0))
        Dim xPoint As Integer = xMM * controller.getStepConversionFactor()
        Dim yMM As Decimal = Decimal.Parse(splitPoint(1))
        Dim yPoint As Integer = yMM * controller.getStepConversionFactor()

        If configs.stageHasZ Then
            Dim zMM As Decimal = Decimal.Parse(splitPoint(2))
            Dim zPoint As Integer = zMM * controller.getStepConversionFactorZ()
            convertPointFromMM = xPoint.ToString & ", " & yPoint.ToString & ", " & zPoint.ToString
        Else
            convertPointFromMM = xPoint.ToString & ", " & yPoint.ToString
        End If
    End Function

    ''' <summary>
    ''' The program is marked modified only when there were points to clear.
    ''' </summary>
    Private Sub ForgetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForgetButton.Click
        If PointsListBox.Items.Count > 0 Then
            configs.programWasModified = True
        End If
        PointsListBox.Items.Clear()
        configs.pointsinsteps.Clear()
    End Sub

    Private Sub NextRecordedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextRecordedButton.Click
        moveToSelectedPoint()
    End Sub

    ''' <summary>
    ''' SelectedItem is Nothing when no row is selected, and then nothing moves. The step string is
    ''' read by the same index as the row, because the two lists are kept parallel. Z is sent only
    ''' when the stage has Z and useZToMove is set. Any parse or move error is shown in a message
    ''' box.
    ''' </summary>
    Sub moveToSelectedPoint()
        Dim point As String
        point = PointsListBox.SelectedItem
        If Not point Is Nothing Then
            Try
                point = configs.pointsinsteps(PointsListBox.SelectedIndex)
                Dim splitPoint As String() = point.Split(",")
                Dim xPoint As Integer = Integer.Parse(splitPoint(0))
                Dim yPoint As Integer = Integer.Parse(splitPoint(1))

                If configs.InvertXWhenMoving Then
                    xPoint *= -1
                End If

                If configs.InvertYWhenMoving Then
                    yPoint *= -1
                End If

                controller.setJoystickEnabled(False)

                If configs.stageHasZ Then
                    Dim zPoint As Integer = Integer.Parse(splitPoint(2))
                    If configs.useZToMove Then
                        controller.movePointFromOffset(xPoint, yPoint, zPoint)
                    Else
                        controller.movePointFromOffset(xPoint, yPoint)
                    End If
                Else
                    controller.movePointFromOffset(xPoint, yPoint)
                End If

                ' addsync is queued right after the move command.
                controller.addsync()
                controller.setJoystickEnabled(True)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub SetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupButton.Click
        controller.showSetup()
    End Sub

    ''' <summary>
    ''' Writes Program containing UseMetric, Home with X, Y and optional Z in steps, and Points,
    ''' where each Point has X, Y and optional Z in mm. The program is marked unmodified only after
    ''' the whole document has been written and closed.
    ''' </summary>
    Private Sub SavePointsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SavePointsButton.Click
        Dim saveDialog As New SaveFileDialog
        saveDialog.DefaultExt = "ixviro"
        ' The saved-program directory is used as the start folder only when it exists.
        If System.IO.Directory.Exists(SavedProgramDirectoryTextBox.Text) Then
            saveDialog.InitialDirectory = SavedProgramDirectoryTextBox.Text
        End If
        If saveDialog.ShowDialog() = DialogResult.OK Then
            Dim xmlWrite As Xml.XmlWriter = Nothing
            Try
                Dim settings As New Xml.XmlWriterSettings
                settings.Indent = True
                xmlWrite = Xml.XmlWriter.Create(saveDialog.FileName, settings)
                xmlWrite.WriteStartDocument()
                xmlWrite.WriteStartElement("Program")
                xmlWrite.WriteStartElement("UseMetric")
                xmlWrite.WriteString(configs.inMetric.ToString)
                xmlWrite.WriteEndElement()

                xmlWrite.WriteStartElement("Home")
                xmlWrite.WriteStartElement("X")
                xmlWrite.WriteString(controller.getXHome().ToString)
                xmlWrite.WriteEndElement()
                xmlWrite.WriteStartElement("Y")
                xmlWrite.WriteString(controller.getYHome().ToString)
                xmlWrite.WriteEndElement()
                If configs.stageHasZ Then
                    xmlWrite.WriteStartElement("Z")
                    xmlWrite.WriteString(controller.getZHome().ToString)
                    xmlWrite.WriteEndElement()
                End If

                xmlWrite.WriteEndElement()

                xmlWrite.WriteStartElement("Points")

                For Each Point As String In configs.pointsinsteps

                    ' Points pass through convertPointToMM, so the file keeps them only to
                    ' displayDigits decimals, while Home stays in raw steps.
                    Dim converted = convertPointToMM(Point)
                    Dim sp As String() = converted.Split(",")
                    Dim xp As Decimal = Decimal.Parse(sp(0))
                    Dim yp As Decimal = Decimal.Parse(sp(1))

                    xmlWrite.WriteStartElement("Point")

                    xmlWrite.WriteStartElement("X")
                    xmlWrite.WriteString(xp.ToString)
                    xmlWrite.WriteEndElement()


                    xmlWrite.WriteStartElement("Y")
                    xmlWrite.WriteString(yp.ToString)
                    xmlWrite.WriteEndElement()


                    If configs.stageHasZ Then
                        Dim zp As Decimal = Decimal.Parse(sp(2))

                        xmlWrite.WriteStartElement("Z")
                        xmlWrite.WriteString(zp.ToString)
                        xmlWrite.WriteEndElement()
                    End If

                    xmlWrite.WriteEndElement()

                Next
                xmlWrite.WriteEndElement()

                xmlWrite.WriteEndElement()
                xmlWrite.WriteEndDocument()
                xmlWrite.Close()
                configs.programWasModified = False

            Catch ex As Exception
                ' The file is released even when a point or a write fails partway.
                If Not xmlWrite Is Nothing Then xmlWrite.Close()
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub


End Class
