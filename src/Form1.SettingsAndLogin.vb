' Handles the settings, point-entry and login controls of the main form, keeping the shared
' configs object in step with what the user edits. Where a controller is connected, it also sends
' motion values to the controller for each axis. Distances and speeds are shown in mm or inches
' but stored in configs as the shown value times the controller's step conversion factor, and Z
' has its own factor; setDisplay divides them back out whenever the unit changes. New points are
' checked, converted and inserted into configs.pointsinsteps, and revisePoints runs afterward.
' login picks the admin or user role from a password dialog, hideControls then shows or hides the
' options and speeds tabs to match, and logging out runs both again.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each axis accepts only values strictly between -310 and 310, so 310 itself is rejected and
    ''' its box turns red. A red box goes back to white only when a later entry in it passes.
    ''' </summary>
    Private Sub InsertNewPointButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertNewPointButton.Click
        'add a new point to the list of points.  If an item in the list is selected then add it in below that position.
        Dim s As String
        Dim hasInvalidData As Boolean = False
        Try
            ' Decimal.Parse throws on text such as "" or "abc", which lands in Catch. An X failure
            ' only marks the data invalid, so Y is still checked and coloured.
            Dim x As Decimal = Decimal.Parse(AddNewPointXTextBox.Text) 'sanity check.. make sure it can be converted to actual number and isn't out of range
            If x < 310 And x > -310 Then
                AddNewPointXTextBox.BackColor = Color.White
            Else
                AddNewPointXTextBox.BackColor = Color.Red
                hasInvalidData = True
            End If
        Catch ex As Exception
            AddNewPointXTextBox.BackColor = Color.Red
            hasInvalidData = True
        End Try
        Try
            Dim y As Decimal = Decimal.Parse(AddNewPointYTextBox.Text) 'sanity check.. make sure it can be converted to actual number and isn't out of range
            If y < 310 And y > -310 Then
                AddNewPointYTextBox.BackColor = Color.White
            Else
                AddNewPointYTextBox.BackColor = Color.Red
                hasInvalidData = True
            End If
        Catch ex As Exception
            AddNewPointYTextBox.BackColor = Color.Red
            ' A Y value that cannot be parsed leaves at once, so the Z box is neither checked nor
            ' recoloured in that case.
            Exit Sub
        End Try
        ' The point is built from the raw text as typed, for example "12.5, -3". The parsed
        ' numbers only decide whether the point is accepted.
        s = AddNewPointXTextBox.Text + ", " + AddNewPointYTextBox.Text
        ' Z is read only on stages with a Z axis. Without one, the Z box is ignored and the point
        ' has two coordinates.
        If configs.stageHasZ Then
            Try
                Dim z As Decimal = Decimal.Parse(AddNewPointZTextBox.Text) 'sanity check.. make sure it can be converted to actual number and isn't out of range
                If z < 310 And z > -310 Then
                    AddNewPointZTextBox.BackColor = Color.White
                Else
                    AddNewPointZTextBox.BackColor = Color.Red
                    hasInvalidData = True
                End If
            Catch ex As Exception
                AddNewPointZTextBox.BackColor = Color.Red
                Exit Sub
            End Try
            ' With a Z axis, any invalid axis stops here, before the three-part string is built.
            If hasInvalidData Then Exit Sub
            s = AddNewPointXTextBox.Text + ", " + AddNewPointYTextBox.Text + ", " + AddNewPointZTextBox.Text
        End If
        If hasInvalidData Then Exit Sub
        ' convertPointFromMM turns the "x, y[, z]" text into the form kept in pointsinsteps, so
        ' the list never holds the typed values themselves.
        s = convertPointFromMM(s)
        configs.pointsinsteps.Add(s)
        ' With nothing selected (SelectedIndex -1), the new point stays at the end of the list.
        If (PointsListBox.SelectedIndex >= 0) Then
            'move the new item up until it sits just below the selected item
            Dim i As Integer
            ' Items.Count is read before revisePoints runs, so it still equals the old point count
            ' and is the index of the point just appended. Example: with 5 points and row 1
            ' selected, the new point at index 5 swaps with 4, then 3, then 2, and stops at index
            ' 2, just below row 1.
            i = PointsListBox.Items.Count
            While i > PointsListBox.SelectedIndex + 1
                s = configs.pointsinsteps.Item(i)
                configs.pointsinsteps.Item(i) = configs.pointsinsteps.Item(i - 1)
                configs.pointsinsteps.Item(i - 1) = s
                i = i - 1
            End While
        End If
        revisePoints()
        configs.programWasModified = True
    End Sub

    Private Sub RunProgramFromMiddle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunProgramFromMiddle.Click
        startStageProgram(False)
    End Sub

    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        'stop whatever program was running
        setRunningProgram(False)
        'Go to the first step
        If PointsListBox.Items.Count > 0 Then PointsListBox.SelectedIndex = 0
    End Sub

    Private Sub SaveSettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSettingsButton.Click
        Try
            configs.saveAll()
            MessageBox.Show("Settings Saved!")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both unit buttons pass the metric button's state, so either event asks for the same unit.
    ''' </summary>
    Private Sub UseMetricRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseMetricRadioButton.CheckedChanged
        setDisplay(UseMetricRadioButton.Checked)
    End Sub

    Private Sub UseStandardRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseStandardRadioButton.CheckedChanged
        setDisplay(UseMetricRadioButton.Checked)
    End Sub

    ''' <summary>
    ''' Switches every unit label between mm and inches, reloads the numeric boxes from configs in
    ''' the new unit, then calls revisePoints.
    ''' </summary>
    Public Sub setDisplay(useMetric As Boolean)
        ' Without a controller there is no conversion factor, so neither the labels nor
        ' configs.inMetric change.
        If controller Is Nothing Then Exit Sub
        ' One switch raises CheckedChanged on both radio buttons. The second call returns here
        ' because the controller already uses the new unit.
        If controller.useMetric = useMetric Then Exit Sub
        controller.useMetric = useMetric
        configs.inMetric = useMetric
        If useMetric Then
            StageMaxSpeedLabel.Text = "Stage Max Speed (mm/sec):"
            StageHomeSpeedLabel.Text = "Stage Home Speed (mm/sec):"
            JogDistanceLabel.Text = "Jog Distance (mm):"
            XposLabel.Text = "X (MM):"
            YposLabel.Text = "Y (MM):"
            ZPosLabel.Text = "Z (MM):"
            EditXPosLabel.Text = "X (MM):"
            EditYPosLabel.Text = "Y (MM):"
            EditZPosLabel.Text = "Z (MM):"
            addXPosLabel.Text = "X (MM):"
            addYPosLabel.Text = "Y (MM):"
            addZPosLabel.Text = "Z (MM):"
            MoveZUpDistanceLabel.Text = "MM when moving to position"
            LimitSwitchBufferLabel.Text = "Limit Switch Buffer (mm):"
        Else
            StageMaxSpeedLabel.Text = "Stage Max Speed (in/sec):"
            StageHomeSpeedLabel.Text = "Stage Home Speed (in/sec):"
            JogDistanceLabel.Text = "Jog Distance (in):"
            XposLabel.Text = "X (in):"
            YposLabel.Text = "Y (in):"
            ZPosLabel.Text = "Z (in):"
            EditXPosLabel.Text = "X (in):"
            EditYPosLabel.Text = "Y (in):"
            EditZPosLabel.Text = "Z (in):"
            addXPosLabel.Text = "X (in):"
            addYPosLabel.Text = "Y (in):"
            addZPosLabel.Text = "Z (in):"
            MoveZUpDistanceLabel.Text = "IN when moving to position"
            LimitSwitchBufferLabel.Text = "Limit Switch Buffer (in):"
        End If
        ' The configs values hold the shown value times the conversion factor (see the
        ' ValueChanged handlers below), so dividing gives the number in the new unit. XY values
        ' use getStepConversionFactor and Z values use getStepConversionFactorZ. Setting Value
        ' raises each box's ValueChanged, which stores the value again as a rounded step count. A
        ' result outside a box's Minimum or Maximum throws ArgumentOutOfRangeException.
        StageMaxSpeedNumbers.Value = configs.vm / controller.getStepConversionFactor
        StageHomeSpeedNumbers.Value = configs.hm / controller.getStepConversionFactor
        StageAccelerationNumbers.Value = configs.A / controller.getStepConversionFactor
        StageDecelerationNumbers.Value = configs.D / controller.getStepConversionFactor
        StageMaxSpeedZNumbers.Value = configs.vmZ / controller.getStepConversionFactorZ
        StageHomeSpeedZNumbers.Value = configs.hmZ / controller.getStepConversionFactorZ
        StageAccelerationZNumbers.Value = configs.AZ / controller.getStepConversionFactorZ
        StageDecelerationZNumbers.Value = configs.DZ / controller.getStepConversionFactorZ
        MoveZUpDistanceNumbers.Value = configs.moveZupDistance / controller.getStepConversionFactorZ
        LimitSwitchBufferNumbers.Value = configs.LimitSwitchBuffer / controller.getStepConversionFactor
        revisePoints()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both the button being cleared and the one being set, so
    ''' resetLeadScrewPitchTextBox runs twice per switch. The four XY buttons share it, and the four
    ''' Z buttons below share resetLeadScrewPitchTextBoxZ.
    ''' </summary>
    Private Sub MMPerRevButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMPerRevButton.CheckedChanged
        resetLeadScrewPitchTextBox()
    End Sub


    Private Sub RevsPerMMButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevsPerMMButton.CheckedChanged
        resetLeadScrewPitchTextBox()
    End Sub

    Private Sub InchesPerRevButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InchesPerRevButton.CheckedChanged
        resetLeadScrewPitchTextBox()
    End Sub

    Private Sub RevsPerInchButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevsPerInchButton.CheckedChanged
        resetLeadScrewPitchTextBox()
    End Sub

    Private Sub MMPerRevZButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MMPerRevZButton.CheckedChanged
        resetLeadScrewPitchTextBoxZ()
    End Sub


    Private Sub RevsPerMMZButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevsPerMMZButton.CheckedChanged
        resetLeadScrewPitchTextBoxZ()
    End Sub

    Private Sub InchesPerRevZButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InchesPerRevZButton.CheckedChanged
        resetLeadScrewPitchTextBoxZ()
    End Sub

    Private Sub RevsPerInchZButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevsPerInchZButton.CheckedChanged
        resetLeadScrewPitchTextBoxZ()
    End Sub

    Private Sub PortTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortTextBox.TextChanged
        ' configs follows the text on every keystroke, including half-typed entries.
        configs.comport = PortTextBox.Text
    End Sub

    Private Sub SavedProgramDirectoryTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SavedProgramDirectoryTextBox.TextChanged
        configs.SavedProgramDirectory = SavedProgramDirectoryTextBox.Text
    End Sub

    Private Sub JoystickFastNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JoystickFastNumbers.ValueChanged
        ' The value is kept in configs even without a controller. With one, the same speed goes to
        ' X and Y, under R9 on old-style controllers and N3 otherwise.
        configs.jfast = Convert.ToInt32(JoystickFastNumbers.Value)
        If Not controller Is Nothing Then
            If configs.oldStyle Then
                controller.SetVariable("R9", configs.jfast.ToString, "X"c)
                controller.SetVariable("R9", configs.jfast.ToString, "Y"c)
            Else
                controller.SetVariable("N3", configs.jfast.ToString, "X"c)
                controller.SetVariable("N3", configs.jfast.ToString, "Y"c)
            End If
        End If
    End Sub

    Private Sub JoystickSlowNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JoystickSlowNumbers.ValueChanged
        ' Same pattern as the fast speed, using R8 on old-style controllers and N2 otherwise.
        configs.jslow = Convert.ToInt32(JoystickSlowNumbers.Value)
        If Not controller Is Nothing Then
            If configs.oldStyle Then
                controller.SetVariable("R8", configs.jslow.ToString, "X"c)
                controller.SetVariable("R8", configs.jslow.ToString, "Y"c)
            Else
                controller.SetVariable("N2", configs.jslow.ToString, "X"c)
                controller.SetVariable("N2", configs.jslow.ToString, "Y"c)
            End If
        End If
    End Sub

    Private Sub DecimalPlacesNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecimalPlacesNumbers.ValueChanged
        ' Skipped while configs is Nothing. Otherwise the digit count updates the stored format
        ' string and the decimal places of every speed and distance box.
        If Not configs Is Nothing Then
            configs.displayDigits = Convert.ToInt32(DecimalPlacesNumbers.Value)
            setupDigitsFormat()
            StageMaxSpeedNumbers.DecimalPlaces = configs.displayDigits
            StageHomeSpeedNumbers.DecimalPlaces = configs.displayDigits
            StageAccelerationNumbers.DecimalPlaces = configs.displayDigits
            StageDecelerationNumbers.DecimalPlaces = configs.displayDigits
            StageMaxSpeedZNumbers.DecimalPlaces = configs.displayDigits
            StageHomeSpeedZNumbers.DecimalPlaces = configs.displayDigits
            StageAccelerationZNumbers.DecimalPlaces = configs.displayDigits
            StageDecelerationZNumbers.DecimalPlaces = configs.displayDigits
            JogNumbers.DecimalPlaces = configs.displayDigits
            MoveZUpDistanceNumbers.DecimalPlaces = configs.displayDigits
            LimitSwitchBufferNumbers.DecimalPlaces = configs.displayDigits
        End If
    End Sub

    Private Sub ScrollToNumberButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollToNumberButton.Click
        If PointsListBox.Items.Count > 0 Then
            ' The scroll number is one-based: 3 selects index 2.
            PointsListBox.SelectedIndex = Convert.ToInt32(NumberToScrollToNumbers.Value - 1)
        End If
    End Sub

    Private Sub JoystickFastZNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JoystickFastZNumbers.ValueChanged
        configs.jfastz = Convert.ToInt32(JoystickFastZNumbers.Value)
        ' Z values go to the controller only on stages with a Z axis, but configs is updated
        ' either way.
        If Not controller Is Nothing And configs.stageHasZ Then
            If configs.oldStyle Then
                controller.SetVariable("R9", configs.jfastz.ToString, "Z"c)
            Else
                controller.SetVariable("N3", configs.jfastz.ToString, "Z"c)
            End If
        End If
    End Sub

    Private Sub JoystickSlowZNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JoystickSlowZNumbers.ValueChanged
        configs.jslowz = Convert.ToInt32(JoystickSlowZNumbers.Value)
        If Not controller Is Nothing And configs.stageHasZ Then
            If configs.oldStyle Then
                controller.SetVariable("R8", configs.jslowz.ToString, "Z"c)
            Else
                controller.SetVariable("N2", configs.jslowz.ToString, "Z"c)
            End If
        End If
    End Sub

    Private Sub UseZToMoveCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseZToMoveCheckBox.CheckedChanged
        configs.useZToMove = UseZToMoveCheckBox.Checked
    End Sub

    Private Sub MoveZUpWhenMovingCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveZUpWhenMovingCheckBox.CheckedChanged
        configs.moveZup = MoveZUpWhenMovingCheckBox.Checked
    End Sub

    Private Sub MoveZUpDistanceNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveZUpDistanceNumbers.ValueChanged
        If Not controller Is Nothing Then
            ' Stored in Z steps. Convert.ToInt32 rounds a Decimal to the nearest integer, with
            ' halves going to even. Without a controller the change is not stored.
            configs.moveZupDistance = Convert.ToInt32(MoveZUpDistanceNumbers.Value * controller.getStepConversionFactorZ)
        End If
    End Sub

    Private Sub SetZ0Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetZ0Button.Click
        ' After the controller call, the point list is refreshed and the program is marked as
        ' modified.
        controller.sethomez()
        revisePoints()
        configs.programWasModified = True
    End Sub

    Public Sub setupDigitsFormat()
        Dim i As Integer
        Dim x As String
        ' Builds a format with at least one integer digit and exactly displayDigits decimals: 2
        ' gives "####0.00", and 0 gives "####0.", which prints no decimals.
        x = "####0."
        For i = 1 To configs.displayDigits
            x = x + "0"
        Next
        configs.displayDigitsFormat = x
    End Sub

    Private Sub StageMaxSpeedZNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageMaxSpeedZNumbers.ValueChanged
        ' Always stored in configs, but sent as VM only when the stage has a Z axis.
        configs.vmZ = Convert.ToInt32(StageMaxSpeedZNumbers.Value * controller.getStepConversionFactorZ)
        If configs.stageHasZ Then controller.SetVariable("VM", CStr(configs.vmZ), "Z"c)
    End Sub

    Private Sub StageHomeSpeedZNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageHomeSpeedZNumbers.ValueChanged
        ' Home speed is only stored here; nothing is sent to the controller.
        configs.hmZ = Convert.ToInt32(StageHomeSpeedZNumbers.Value * controller.getStepConversionFactorZ)
    End Sub

    Private Sub StageAccelerationNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageAccelerationNumbers.ValueChanged
        configs.A = Convert.ToInt32(StageAccelerationNumbers.Value * controller.getStepConversionFactor)
        ' Acceleration and deceleration each send one value to both X and Y.
        controller.SetVariable("A", CStr(configs.A), "X"c)
        controller.SetVariable("A", CStr(configs.A), "Y"c)
    End Sub

    Private Sub StageDecelerationNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageDecelerationNumbers.ValueChanged
        configs.D = Convert.ToInt32(StageDecelerationNumbers.Value * controller.getStepConversionFactor)
        controller.SetVariable("D", CStr(configs.D), "X"c)
        controller.SetVariable("D", CStr(configs.D), "Y"c)
    End Sub

    Private Sub StageAccelerationZNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageAccelerationZNumbers.ValueChanged
        ' Z acceleration and deceleration reach the controller only when the stage has a Z axis.
        configs.AZ = Convert.ToInt32(StageAccelerationZNumbers.Value * controller.getStepConversionFactorZ)
        If configs.stageHasZ Then controller.SetVariable("A", CStr(configs.AZ), "Z"c)
    End Sub

    Private Sub StageDecelerationZNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageDecelerationZNumbers.ValueChanged
        configs.DZ = Convert.ToInt32(StageDecelerationZNumbers.Value * controller.getStepConversionFactorZ)
        If configs.stageHasZ Then controller.SetVariable("D", CStr(configs.DZ), "Z"c)
    End Sub

    Private Sub GoLoadPositionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoLoadPositionButton.Click
        'do program
        controller.setJoystickEnabled(False)
        ' The joystick is off while movePoint runs and is switched back on after it returns.
        controller.movePoint(configs.loadPositionX, configs.loadPositionY)
        controller.setJoystickEnabled(True)
    End Sub
    Public Sub GoToLoadPosition()
        ' Unlike the button handler, this sets configs.locked and leaves the joystick disabled.
        configs.locked = True
        controller.setJoystickEnabled(False)
        controller.movePoint(configs.loadPositionX, configs.loadPositionY)

        ' BeginInvoke queues both calls on go0Button's UI thread, so this method can run on
        ' another thread. The calls run in order, but possibly after needToSendDone is already
        ' set.
        go0Button.BeginInvoke(New Action(Of Boolean)(AddressOf setRunningProgram), False)
        go0Button.BeginInvoke(New Action(Of Boolean)(AddressOf allowMovement), False)
        configs.needToSendDone = True
    End Sub

    Private Sub SetLoadPositionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetLoadPositionButton.Click
        Dim r As DialogResult
        r = MessageBox.Show("Really reset stage load position? " & vbCrLf & "Make sure the stage homes properly and has not stalled.", "Confirm New Load Position", MessageBoxButtons.YesNo)
        If (r = Windows.Forms.DialogResult.Yes) Then
            ' The controller returns the P reading as text. Long.Parse followed by CInt narrows
            ' it, and a value outside the Int32 range throws OverflowException. Answering No keeps
            ' the old position.
            configs.loadPositionX = CInt(Long.Parse(controller.GetVariable("P", "X"c)))
            configs.loadPositionY = CInt(Long.Parse(controller.GetVariable("P", "Y"c)))
        End If
    End Sub

    Private Sub MoveLoadPositionAfterProgram_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveLoadPositionAfterProgram.CheckedChanged
        configs.moveLoadPositionAfterProgram = MoveLoadPositionAfterProgram.Checked
        ' Auto-run stays enabled unless both move-to-load and the loader are on, since Not A Or
        ' Not B equals Not (A And B).
        AutoRunProgramCheckBox.Enabled = Not MoveLoadPositionAfterProgram.Checked Or (Not configs.enableLoader)
    End Sub

    Private Sub JoystickSuperSlowNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JoystickSuperSlowNumbers.ValueChanged
        configs.jsslow = Convert.ToInt32(JoystickSuperSlowNumbers.Value)
        If Not controller Is Nothing Then
            ' Old-style controllers get no super-slow variable; the value is only kept in configs.
            If Not configs.oldStyle Then
                controller.SetVariable("N1", configs.jsslow.ToString, "X"c)
                controller.SetVariable("N1", configs.jsslow.ToString, "Y"c)
            End If
        End If
    End Sub

    Private Sub JoystickSuperSlowSpeedZNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JoystickSuperSlowSpeedZNumbers.ValueChanged
        configs.jsslowz = Convert.ToInt32(JoystickSuperSlowSpeedZNumbers.Value)
        ' As for X and Y, old-style controllers get no super-slow variable.
        If Not controller Is Nothing And configs.stageHasZ And Not configs.oldStyle Then
            controller.SetVariable("N1", configs.jsslowz.ToString, "Z"c)
        End If
    End Sub

    Private Sub SaveSettingsButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSettingsButton1.Click
        SaveSettingsButton_Click(sender, e)
    End Sub

    Private Sub LimitSwitchBufferNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimitSwitchBufferNumbers.ValueChanged
        ' The buffer is stored in XY steps using the XY conversion factor.
        configs.LimitSwitchBuffer = Convert.ToInt32(LimitSwitchBufferNumbers.Value * controller.getStepConversionFactor)
    End Sub

    Private Sub StartProgramOnLoadCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartProgramOnLoadCheckBox.CheckedChanged
        configs.StartProgramOnLoad = StartProgramOnLoadCheckBox.Checked
    End Sub

    Private Sub LaunchOperatorInterfaceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaunchOperatorInterfaceButton.Click
        Dim oi As OperatorInterface1
        oi = New OperatorInterface1
        oi.myparent = Me
        oi.configs = configs
        ' ShowDialog blocks until the operator window closes, and this form then reappears. Both
        ' windows share the same configs object.
        Me.Hide()
        oi.ShowDialog()
        Me.Show()
    End Sub

    Public Function login(ByVal allowAutoLogIn As Boolean) As Boolean
        ' A blank user password with auto-login allowed skips the dialog and logs in as a
        ' non-admin.
        If configs.UserPassword = "" And allowAutoLogIn Then
            logs.log("User logged in automatically as user password is blank.")
            configs.admin = False
            Return True
        End If
        Dim passwordDialog As New CheckPasswordDialog
        passwordDialog.setUserPass(configs.UserPassword)
        passwordDialog.setAdminPass(configs.AdminPassword)
        ' The dialog's result encodes the role: OK means admin, Yes means user, and No means the
        ' user chose to quit. Any other result, such as Cancel, counts as a wrong password. A
        ' False return tells the caller to close.
        Dim dr As DialogResult = passwordDialog.ShowDialog()
        If (dr = Windows.Forms.DialogResult.OK) Then
            logs.log("Administrator logged in.")
            configs.admin = True
        ElseIf dr = Windows.Forms.DialogResult.Yes Then
            logs.log("User logged in.")
            configs.admin = False
        ElseIf dr = Windows.Forms.DialogResult.No Then
            logs.log("User decided to close program instead of logging in.")
            Return False
        Else
            logs.log("Invalid password, exiting program.")
            MessageBox.Show("Invalid password, program will now exit.")
            Return False
        End If
        Return True
    End Function
    Public Sub hideControls()
        If configs.admin Then
            ' The Contains checks keep a page from being added twice. A page added back goes to
            ' the end of the tab strip.
            If Not TabControl1.TabPages.Contains(OptionsTabPage) Then
                TabControl1.TabPages.Add(OptionsTabPage)
            End If
            If Not TabControl1.TabPages.Contains(SpeedsTabPage) Then
                TabControl1.TabPages.Add(SpeedsTabPage)
            End If
        Else
            If TabControl1.TabPages.Contains(OptionsTabPage) Then
                TabControl1.TabPages.Remove(OptionsTabPage)
            End If
            If TabControl1.TabPages.Contains(SpeedsTabPage) Then
                TabControl1.TabPages.Remove(SpeedsTabPage)
            End If
        End If
    End Sub

    Private Sub ChangeUserPasswordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeUserPasswordButton.Click
        Dim spd As SetPasswordDialog
        spd = New SetPasswordDialog
        ' The current password is loaded into the dialog, and whatever its password field holds
        ' after it closes is stored.
        spd.password = configs.UserPassword
        spd.ShowDialog()
        configs.UserPassword = spd.password
    End Sub

    Private Sub ChangeAdminPasswordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeAdminPasswordButton.Click
        Dim spd As SetPasswordDialog
        spd = New SetPasswordDialog
        spd.password = configs.AdminPassword
        spd.ShowDialog()
        configs.AdminPassword = spd.password
    End Sub

    Private Sub LogOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOutButton.Click
        ' Passing False forces the dialog even when the user password is blank. hideControls then
        ' applies the role just chosen.
        If Not login(False) Then Me.Close()
        hideControls()
    End Sub

    Private Delegate Sub noparams()

End Class
