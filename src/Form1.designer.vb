Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.PointsListBox = New System.Windows.Forms.ListBox()
        Me.AutoMoveNextPositionInterval = New System.Windows.Forms.NumericUpDown()
        Me.LoadPointsButton = New System.Windows.Forms.Button()
        Me.goy0 = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.RevsPerInchButton = New System.Windows.Forms.RadioButton()
        Me.SavePointsButton = New System.Windows.Forms.Button()
        Me.NextRecordedButton = New System.Windows.Forms.Button()
        Me.RecordButton = New System.Windows.Forms.Button()
        Me.LeadScrewPitchGroupBox = New System.Windows.Forms.GroupBox()
        Me.RevsPerMMButton = New System.Windows.Forms.RadioButton()
        Me.InchesPerRevButton = New System.Windows.Forms.RadioButton()
        Me.MMPerRevButton = New System.Windows.Forms.RadioButton()
        Me.LeadScrewPitchTextBox = New System.Windows.Forms.TextBox()
        Me.ForgetButton = New System.Windows.Forms.Button()
        Me.RehomeStageButton = New System.Windows.Forms.Button()
        Me.AutoMoveNextPositionCheckBox = New System.Windows.Forms.CheckBox()
        Me.StageHomeSpeedLabel = New System.Windows.Forms.Label()
        Me.StageHomeSpeedNumbers = New System.Windows.Forms.NumericUpDown()
        Me.AutoRunProgramInterval = New System.Windows.Forms.NumericUpDown()
        Me.StageMaxSpeedLabel = New System.Windows.Forms.Label()
        Me.RehomeOnProgramRunCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.AutoRunProgramCheckBox = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.MoveTabPage = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.AddNewPointZTextBox = New System.Windows.Forms.TextBox()
        Me.addZPosLabel = New System.Windows.Forms.Label()
        Me.AddNewPointXTextBox = New System.Windows.Forms.TextBox()
        Me.AddNewPointYTextBox = New System.Windows.Forms.TextBox()
        Me.addYPosLabel = New System.Windows.Forms.Label()
        Me.addXPosLabel = New System.Windows.Forms.Label()
        Me.InsertNewPointButton = New System.Windows.Forms.Button()
        Me.AddNewPointButton = New System.Windows.Forms.Button()
        Me.ScrollToNumberButton = New System.Windows.Forms.Button()
        Me.NumberToScrollToNumbers = New System.Windows.Forms.NumericUpDown()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.RunProgramFromMiddle = New System.Windows.Forms.Button()
        Me.CancelProgramButton = New System.Windows.Forms.Button()
        Me.CurrentProgramLabel = New System.Windows.Forms.Label()
        Me.MoveSelectedDownButton = New System.Windows.Forms.Button()
        Me.MoveSelectedUpButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.EditZPosLabel = New System.Windows.Forms.Label()
        Me.EditZPosTextBox = New System.Windows.Forms.TextBox()
        Me.EditSelectedPositionButton = New System.Windows.Forms.Button()
        Me.EditXPosTextBox = New System.Windows.Forms.TextBox()
        Me.EditXPosLabel = New System.Windows.Forms.Label()
        Me.EditYPosLabel = New System.Windows.Forms.Label()
        Me.EditYPosTextBox = New System.Windows.Forms.TextBox()
        Me.DeleteSelectedPositionButton = New System.Windows.Forms.Button()
        Me.JogNumbers = New System.Windows.Forms.NumericUpDown()
        Me.RunProgramButton = New System.Windows.Forms.Button()
        Me.JogDistanceLabel = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.ZPositionMMLabel = New System.Windows.Forms.Label()
        Me.ZPosLabel = New System.Windows.Forms.Label()
        Me.EnablePositionReadoutCheckBox = New System.Windows.Forms.CheckBox()
        Me.YPositionMMLabel = New System.Windows.Forms.Label()
        Me.XPositionMMLabel = New System.Windows.Forms.Label()
        Me.XposLabel = New System.Windows.Forms.Label()
        Me.YposLabel = New System.Windows.Forms.Label()
        Me.gox0 = New System.Windows.Forms.Button()
        Me.gox1 = New System.Windows.Forms.Button()
        Me.goy1 = New System.Windows.Forms.Button()
        Me.OptionsTabPage = New System.Windows.Forms.TabPage()
        Me.ChangeUserPasswordButton = New System.Windows.Forms.Button()
        Me.ChangeAdminPasswordButton = New System.Windows.Forms.Button()
        Me.StartProgramOnLoadCheckBox = New System.Windows.Forms.CheckBox()
        Me.MoveLoadPositionAfterProgram = New System.Windows.Forms.CheckBox()
        Me.SetLoadPositionButton = New System.Windows.Forms.Button()
        Me.MoveZUpDistanceLabel = New System.Windows.Forms.Label()
        Me.MoveZUpDistanceNumbers = New System.Windows.Forms.NumericUpDown()
        Me.MoveZUpWhenMovingCheckBox = New System.Windows.Forms.CheckBox()
        Me.UseZToMoveCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DecimalPlacesNumbers = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.UseStandardRadioButton = New System.Windows.Forms.RadioButton()
        Me.UseMetricRadioButton = New System.Windows.Forms.RadioButton()
        Me.SaveSettingsButton = New System.Windows.Forms.Button()
        Me.SavedProgramDirectoryTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.InvertYWhenMovingCheckBox = New System.Windows.Forms.CheckBox()
        Me.InvertXWhenMovingCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SetupButton = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PortTextBox = New System.Windows.Forms.TextBox()
        Me.SpeedsTabPage = New System.Windows.Forms.TabPage()
        Me.LimitSwitchBufferLabel = New System.Windows.Forms.Label()
        Me.LimitSwitchBufferNumbers = New System.Windows.Forms.NumericUpDown()
        Me.SaveSettingsButton1 = New System.Windows.Forms.Button()
        Me.JoystickSuperSlowNumbers = New System.Windows.Forms.NumericUpDown()
        Me.JoystickSuperSlowSpeedLabel = New System.Windows.Forms.Label()
        Me.JoystickSuperSlowSpeedZNumbers = New System.Windows.Forms.NumericUpDown()
        Me.forz_label7 = New System.Windows.Forms.Label()
        Me.forz_label6 = New System.Windows.Forms.Label()
        Me.StageDecelerationZNumbers = New System.Windows.Forms.NumericUpDown()
        Me.StageDecelerationLabel = New System.Windows.Forms.Label()
        Me.StageDecelerationNumbers = New System.Windows.Forms.NumericUpDown()
        Me.forz_label5 = New System.Windows.Forms.Label()
        Me.StageAccelerationZNumbers = New System.Windows.Forms.NumericUpDown()
        Me.StageAccelerationLabel = New System.Windows.Forms.Label()
        Me.StageAccelerationNumbers = New System.Windows.Forms.NumericUpDown()
        Me.forz_label1 = New System.Windows.Forms.Label()
        Me.JoystickSlowNumbers = New System.Windows.Forms.NumericUpDown()
        Me.JoystickSlowSpeedLabel = New System.Windows.Forms.Label()
        Me.LeadScrewPitchZGroupBox = New System.Windows.Forms.GroupBox()
        Me.RevsPerInchZButton = New System.Windows.Forms.RadioButton()
        Me.RevsPerMMZButton = New System.Windows.Forms.RadioButton()
        Me.InchesPerRevZButton = New System.Windows.Forms.RadioButton()
        Me.MMPerRevZButton = New System.Windows.Forms.RadioButton()
        Me.LeadScrewPitchZTextBox = New System.Windows.Forms.TextBox()
        Me.forz_label2 = New System.Windows.Forms.Label()
        Me.JoystickFastSpeedLabel = New System.Windows.Forms.Label()
        Me.JoystickFastNumbers = New System.Windows.Forms.NumericUpDown()
        Me.StageHomeSpeedZNumbers = New System.Windows.Forms.NumericUpDown()
        Me.StageMaxSpeedZNumbers = New System.Windows.Forms.NumericUpDown()
        Me.StageMaxSpeedNumbers = New System.Windows.Forms.NumericUpDown()
        Me.forz_label3 = New System.Windows.Forms.Label()
        Me.JoystickSlowZNumbers = New System.Windows.Forms.NumericUpDown()
        Me.forz_label4 = New System.Windows.Forms.Label()
        Me.JoystickFastZNumbers = New System.Windows.Forms.NumericUpDown()
        Me.GetPositionTimer = New System.Windows.Forms.Timer(Me.components)
        Me.StopButton = New System.Windows.Forms.Button()
        Me.go0Button = New System.Windows.Forms.Button()
        Me.set0Button = New System.Windows.Forms.Button()
        Me.Reset0ToCenterButton = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SetZ0Button = New System.Windows.Forms.Button()
        Me.GoLoadPositionButton = New System.Windows.Forms.Button()
        Me.LaunchOperatorInterfaceButton = New System.Windows.Forms.Button()
        Me.LogOutButton = New System.Windows.Forms.Button()
        CType(Me.AutoMoveNextPositionInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LeadScrewPitchGroupBox.SuspendLayout()
        CType(Me.StageHomeSpeedNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutoRunProgramInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.MoveTabPage.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumberToScrollToNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.JogNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.OptionsTabPage.SuspendLayout()
        CType(Me.MoveZUpDistanceNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DecimalPlacesNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpeedsTabPage.SuspendLayout()
        CType(Me.LimitSwitchBufferNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JoystickSuperSlowNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JoystickSuperSlowSpeedZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StageDecelerationZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StageDecelerationNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StageAccelerationZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StageAccelerationNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JoystickSlowNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LeadScrewPitchZGroupBox.SuspendLayout()
        CType(Me.JoystickFastNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StageHomeSpeedZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StageMaxSpeedZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StageMaxSpeedNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JoystickSlowZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JoystickFastZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PointsListBox
        '
        Me.PointsListBox.FormattingEnabled = True
        Me.PointsListBox.Location = New System.Drawing.Point(6, 210)
        Me.PointsListBox.Name = "PointsListBox"
        Me.PointsListBox.ScrollAlwaysVisible = True
        Me.PointsListBox.Size = New System.Drawing.Size(305, 238)
        Me.PointsListBox.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.PointsListBox, "The list of saved stage positions. Double click to move to a posiiton.")
        '
        'AutoMoveNextPositionInterval
        '
        Me.AutoMoveNextPositionInterval.Location = New System.Drawing.Point(262, 252)
        Me.AutoMoveNextPositionInterval.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.AutoMoveNextPositionInterval.Name = "AutoMoveNextPositionInterval"
        Me.AutoMoveNextPositionInterval.Size = New System.Drawing.Size(65, 20)
        Me.AutoMoveNextPositionInterval.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.AutoMoveNextPositionInterval, "The delay before the stage moves to the next position.")
        Me.AutoMoveNextPositionInterval.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'LoadPointsButton
        '
        Me.LoadPointsButton.Location = New System.Drawing.Point(188, 483)
        Me.LoadPointsButton.Name = "LoadPointsButton"
        Me.LoadPointsButton.Size = New System.Drawing.Size(85, 23)
        Me.LoadPointsButton.TabIndex = 44
        Me.LoadPointsButton.Text = "Load"
        Me.ToolTip1.SetToolTip(Me.LoadPointsButton, "Loads a set of saved stage positions from a file.")
        Me.LoadPointsButton.UseVisualStyleBackColor = True
        '
        'goy0
        '
        Me.goy0.Location = New System.Drawing.Point(88, 65)
        Me.goy0.Name = "goy0"
        Me.goy0.Size = New System.Drawing.Size(94, 30)
        Me.goy0.TabIndex = 10
        Me.goy0.Text = "Jog Y +"
        Me.goy0.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(317, 246)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(110, 30)
        Me.NextButton.TabIndex = 26
        Me.NextButton.Text = "Next Position"
        Me.ToolTip1.SetToolTip(Me.NextButton, "Moves to the next stage position.")
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'RevsPerInchButton
        '
        Me.RevsPerInchButton.AutoSize = True
        Me.RevsPerInchButton.Location = New System.Drawing.Point(6, 115)
        Me.RevsPerInchButton.Name = "RevsPerInchButton"
        Me.RevsPerInchButton.Size = New System.Drawing.Size(76, 17)
        Me.RevsPerInchButton.TabIndex = 79
        Me.RevsPerInchButton.Text = "Revs/Inch"
        Me.RevsPerInchButton.UseVisualStyleBackColor = True
        '
        'SavePointsButton
        '
        Me.SavePointsButton.Location = New System.Drawing.Point(97, 483)
        Me.SavePointsButton.Name = "SavePointsButton"
        Me.SavePointsButton.Size = New System.Drawing.Size(85, 23)
        Me.SavePointsButton.TabIndex = 43
        Me.SavePointsButton.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.SavePointsButton, "Saves the set of saves stage positions to a file.")
        Me.SavePointsButton.UseVisualStyleBackColor = True
        '
        'NextRecordedButton
        '
        Me.NextRecordedButton.Location = New System.Drawing.Point(166, 181)
        Me.NextRecordedButton.Name = "NextRecordedButton"
        Me.NextRecordedButton.Size = New System.Drawing.Size(145, 23)
        Me.NextRecordedButton.TabIndex = 28
        Me.NextRecordedButton.Text = "Move to Selected Point"
        Me.ToolTip1.SetToolTip(Me.NextRecordedButton, "Moves the stage to the currently selected position.")
        Me.NextRecordedButton.UseVisualStyleBackColor = True
        '
        'RecordButton
        '
        Me.RecordButton.Location = New System.Drawing.Point(6, 181)
        Me.RecordButton.Name = "RecordButton"
        Me.RecordButton.Size = New System.Drawing.Size(154, 23)
        Me.RecordButton.TabIndex = 29
        Me.RecordButton.Text = "Insert Current Position Below"
        Me.ToolTip1.SetToolTip(Me.RecordButton, "Inserts the current position of the stage into the list of saves stage positions " & _
        "below the currently selected position.")
        Me.RecordButton.UseVisualStyleBackColor = True
        '
        'LeadScrewPitchGroupBox
        '
        Me.LeadScrewPitchGroupBox.Controls.Add(Me.RevsPerInchButton)
        Me.LeadScrewPitchGroupBox.Controls.Add(Me.RevsPerMMButton)
        Me.LeadScrewPitchGroupBox.Controls.Add(Me.InchesPerRevButton)
        Me.LeadScrewPitchGroupBox.Controls.Add(Me.MMPerRevButton)
        Me.LeadScrewPitchGroupBox.Controls.Add(Me.LeadScrewPitchTextBox)
        Me.LeadScrewPitchGroupBox.Location = New System.Drawing.Point(531, 3)
        Me.LeadScrewPitchGroupBox.Name = "LeadScrewPitchGroupBox"
        Me.LeadScrewPitchGroupBox.Size = New System.Drawing.Size(130, 151)
        Me.LeadScrewPitchGroupBox.TabIndex = 34
        Me.LeadScrewPitchGroupBox.TabStop = False
        Me.LeadScrewPitchGroupBox.Text = "Lead Screw Pitch"
        '
        'RevsPerMMButton
        '
        Me.RevsPerMMButton.AutoSize = True
        Me.RevsPerMMButton.Location = New System.Drawing.Point(6, 69)
        Me.RevsPerMMButton.Name = "RevsPerMMButton"
        Me.RevsPerMMButton.Size = New System.Drawing.Size(71, 17)
        Me.RevsPerMMButton.TabIndex = 4
        Me.RevsPerMMButton.Text = "Revs/mm"
        Me.RevsPerMMButton.UseVisualStyleBackColor = True
        '
        'InchesPerRevButton
        '
        Me.InchesPerRevButton.AutoSize = True
        Me.InchesPerRevButton.Location = New System.Drawing.Point(6, 92)
        Me.InchesPerRevButton.Name = "InchesPerRevButton"
        Me.InchesPerRevButton.Size = New System.Drawing.Size(82, 17)
        Me.InchesPerRevButton.TabIndex = 78
        Me.InchesPerRevButton.Text = "Inches/Rev"
        Me.InchesPerRevButton.UseVisualStyleBackColor = True
        '
        'MMPerRevButton
        '
        Me.MMPerRevButton.AutoSize = True
        Me.MMPerRevButton.Checked = True
        Me.MMPerRevButton.Location = New System.Drawing.Point(7, 46)
        Me.MMPerRevButton.Name = "MMPerRevButton"
        Me.MMPerRevButton.Size = New System.Drawing.Size(66, 17)
        Me.MMPerRevButton.TabIndex = 2
        Me.MMPerRevButton.TabStop = True
        Me.MMPerRevButton.Text = "mm/Rev"
        Me.MMPerRevButton.UseVisualStyleBackColor = True
        '
        'LeadScrewPitchTextBox
        '
        Me.LeadScrewPitchTextBox.Location = New System.Drawing.Point(7, 20)
        Me.LeadScrewPitchTextBox.Name = "LeadScrewPitchTextBox"
        Me.LeadScrewPitchTextBox.Size = New System.Drawing.Size(98, 20)
        Me.LeadScrewPitchTextBox.TabIndex = 0
        '
        'ForgetButton
        '
        Me.ForgetButton.Location = New System.Drawing.Point(6, 483)
        Me.ForgetButton.Name = "ForgetButton"
        Me.ForgetButton.Size = New System.Drawing.Size(85, 23)
        Me.ForgetButton.TabIndex = 30
        Me.ForgetButton.Text = "Clear List"
        Me.ToolTip1.SetToolTip(Me.ForgetButton, "Deletes all saved stage positions.")
        Me.ForgetButton.UseVisualStyleBackColor = True
        '
        'RehomeStageButton
        '
        Me.RehomeStageButton.Location = New System.Drawing.Point(6, 463)
        Me.RehomeStageButton.Name = "RehomeStageButton"
        Me.RehomeStageButton.Size = New System.Drawing.Size(94, 30)
        Me.RehomeStageButton.TabIndex = 55
        Me.RehomeStageButton.Text = "Rehome Stage"
        Me.ToolTip1.SetToolTip(Me.RehomeStageButton, "Re homes the stage.")
        Me.RehomeStageButton.UseVisualStyleBackColor = True
        '
        'AutoMoveNextPositionCheckBox
        '
        Me.AutoMoveNextPositionCheckBox.AutoSize = True
        Me.AutoMoveNextPositionCheckBox.Location = New System.Drawing.Point(245, 229)
        Me.AutoMoveNextPositionCheckBox.Name = "AutoMoveNextPositionCheckBox"
        Me.AutoMoveNextPositionCheckBox.Size = New System.Drawing.Size(218, 17)
        Me.AutoMoveNextPositionCheckBox.TabIndex = 69
        Me.AutoMoveNextPositionCheckBox.Text = "Automatically move to next position after:"
        Me.ToolTip1.SetToolTip(Me.AutoMoveNextPositionCheckBox, "Makes the stage move to the next position automatically when running a program.")
        Me.AutoMoveNextPositionCheckBox.UseVisualStyleBackColor = True
        '
        'StageHomeSpeedLabel
        '
        Me.StageHomeSpeedLabel.AutoSize = True
        Me.StageHomeSpeedLabel.Location = New System.Drawing.Point(21, 64)
        Me.StageHomeSpeedLabel.Name = "StageHomeSpeedLabel"
        Me.StageHomeSpeedLabel.Size = New System.Drawing.Size(150, 13)
        Me.StageHomeSpeedLabel.TabIndex = 68
        Me.StageHomeSpeedLabel.Text = "Stage Home Speed (mm/sec):"
        '
        'StageHomeSpeedNumbers
        '
        Me.StageHomeSpeedNumbers.DecimalPlaces = 3
        Me.StageHomeSpeedNumbers.Location = New System.Drawing.Point(177, 62)
        Me.StageHomeSpeedNumbers.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.StageHomeSpeedNumbers.Name = "StageHomeSpeedNumbers"
        Me.StageHomeSpeedNumbers.Size = New System.Drawing.Size(98, 20)
        Me.StageHomeSpeedNumbers.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.StageHomeSpeedNumbers, "The speed the stage moves when it homes.")
        '
        'AutoRunProgramInterval
        '
        Me.AutoRunProgramInterval.Location = New System.Drawing.Point(262, 197)
        Me.AutoRunProgramInterval.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.AutoRunProgramInterval.Name = "AutoRunProgramInterval"
        Me.AutoRunProgramInterval.Size = New System.Drawing.Size(65, 20)
        Me.AutoRunProgramInterval.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.AutoRunProgramInterval, "The delay between when the program finishes and when it restarts.")
        Me.AutoRunProgramInterval.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'StageMaxSpeedLabel
        '
        Me.StageMaxSpeedLabel.AutoSize = True
        Me.StageMaxSpeedLabel.Location = New System.Drawing.Point(29, 38)
        Me.StageMaxSpeedLabel.Name = "StageMaxSpeedLabel"
        Me.StageMaxSpeedLabel.Size = New System.Drawing.Size(142, 13)
        Me.StageMaxSpeedLabel.TabIndex = 59
        Me.StageMaxSpeedLabel.Text = "Stage Max Speed (mm/sec):"
        '
        'RehomeOnProgramRunCheckBox
        '
        Me.RehomeOnProgramRunCheckBox.AutoSize = True
        Me.RehomeOnProgramRunCheckBox.Location = New System.Drawing.Point(245, 151)
        Me.RehomeOnProgramRunCheckBox.Name = "RehomeOnProgramRunCheckBox"
        Me.RehomeOnProgramRunCheckBox.Size = New System.Drawing.Size(228, 17)
        Me.RehomeOnProgramRunCheckBox.TabIndex = 66
        Me.RehomeOnProgramRunCheckBox.Text = "Re-Home stage when loaded program runs"
        Me.ToolTip1.SetToolTip(Me.RehomeOnProgramRunCheckBox, "Makes the stage home when a program is started.")
        Me.RehomeOnProgramRunCheckBox.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(333, 199)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(149, 13)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Seconds after the last position"
        '
        'AutoRunProgramCheckBox
        '
        Me.AutoRunProgramCheckBox.AutoSize = True
        Me.AutoRunProgramCheckBox.Location = New System.Drawing.Point(245, 174)
        Me.AutoRunProgramCheckBox.Name = "AutoRunProgramCheckBox"
        Me.AutoRunProgramCheckBox.Size = New System.Drawing.Size(199, 17)
        Me.AutoRunProgramCheckBox.TabIndex = 60
        Me.AutoRunProgramCheckBox.Text = "Automatically restart loaded program:"
        Me.ToolTip1.SetToolTip(Me.AutoRunProgramCheckBox, "restarts the loaded program after it finishes")
        Me.AutoRunProgramCheckBox.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.MoveTabPage)
        Me.TabControl1.Controls.Add(Me.OptionsTabPage)
        Me.TabControl1.Controls.Add(Me.SpeedsTabPage)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(672, 538)
        Me.TabControl1.TabIndex = 60
        '
        'MoveTabPage
        '
        Me.MoveTabPage.Controls.Add(Me.GroupBox3)
        Me.MoveTabPage.Controls.Add(Me.ScrollToNumberButton)
        Me.MoveTabPage.Controls.Add(Me.NumberToScrollToNumbers)
        Me.MoveTabPage.Controls.Add(Me.PictureBox1)
        Me.MoveTabPage.Controls.Add(Me.ResetButton)
        Me.MoveTabPage.Controls.Add(Me.RunProgramFromMiddle)
        Me.MoveTabPage.Controls.Add(Me.CancelProgramButton)
        Me.MoveTabPage.Controls.Add(Me.CurrentProgramLabel)
        Me.MoveTabPage.Controls.Add(Me.MoveSelectedDownButton)
        Me.MoveTabPage.Controls.Add(Me.MoveSelectedUpButton)
        Me.MoveTabPage.Controls.Add(Me.GroupBox1)
        Me.MoveTabPage.Controls.Add(Me.DeleteSelectedPositionButton)
        Me.MoveTabPage.Controls.Add(Me.JogNumbers)
        Me.MoveTabPage.Controls.Add(Me.RunProgramButton)
        Me.MoveTabPage.Controls.Add(Me.JogDistanceLabel)
        Me.MoveTabPage.Controls.Add(Me.GroupBox9)
        Me.MoveTabPage.Controls.Add(Me.PointsListBox)
        Me.MoveTabPage.Controls.Add(Me.LoadPointsButton)
        Me.MoveTabPage.Controls.Add(Me.goy0)
        Me.MoveTabPage.Controls.Add(Me.NextButton)
        Me.MoveTabPage.Controls.Add(Me.SavePointsButton)
        Me.MoveTabPage.Controls.Add(Me.NextRecordedButton)
        Me.MoveTabPage.Controls.Add(Me.RecordButton)
        Me.MoveTabPage.Controls.Add(Me.ForgetButton)
        Me.MoveTabPage.Controls.Add(Me.gox0)
        Me.MoveTabPage.Controls.Add(Me.gox1)
        Me.MoveTabPage.Controls.Add(Me.goy1)
        Me.MoveTabPage.Location = New System.Drawing.Point(4, 22)
        Me.MoveTabPage.Name = "MoveTabPage"
        Me.MoveTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.MoveTabPage.Size = New System.Drawing.Size(664, 512)
        Me.MoveTabPage.TabIndex = 0
        Me.MoveTabPage.Text = "Move"
        Me.MoveTabPage.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.AddNewPointZTextBox)
        Me.GroupBox3.Controls.Add(Me.addZPosLabel)
        Me.GroupBox3.Controls.Add(Me.AddNewPointXTextBox)
        Me.GroupBox3.Controls.Add(Me.AddNewPointYTextBox)
        Me.GroupBox3.Controls.Add(Me.addYPosLabel)
        Me.GroupBox3.Controls.Add(Me.addXPosLabel)
        Me.GroupBox3.Controls.Add(Me.InsertNewPointButton)
        Me.GroupBox3.Controls.Add(Me.AddNewPointButton)
        Me.GroupBox3.Location = New System.Drawing.Point(483, 282)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(160, 138)
        Me.GroupBox3.TabIndex = 86
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "New Point"
        '
        'AddNewPointZTextBox
        '
        Me.AddNewPointZTextBox.Location = New System.Drawing.Point(55, 71)
        Me.AddNewPointZTextBox.Name = "AddNewPointZTextBox"
        Me.AddNewPointZTextBox.Size = New System.Drawing.Size(99, 20)
        Me.AddNewPointZTextBox.TabIndex = 66
        '
        'addZPosLabel
        '
        Me.addZPosLabel.AutoSize = True
        Me.addZPosLabel.Location = New System.Drawing.Point(5, 74)
        Me.addZPosLabel.Name = "addZPosLabel"
        Me.addZPosLabel.Size = New System.Drawing.Size(44, 13)
        Me.addZPosLabel.TabIndex = 65
        Me.addZPosLabel.Text = "Z (MM):"
        '
        'AddNewPointXTextBox
        '
        Me.AddNewPointXTextBox.Location = New System.Drawing.Point(55, 19)
        Me.AddNewPointXTextBox.Name = "AddNewPointXTextBox"
        Me.AddNewPointXTextBox.Size = New System.Drawing.Size(99, 20)
        Me.AddNewPointXTextBox.TabIndex = 63
        '
        'AddNewPointYTextBox
        '
        Me.AddNewPointYTextBox.Location = New System.Drawing.Point(55, 45)
        Me.AddNewPointYTextBox.Name = "AddNewPointYTextBox"
        Me.AddNewPointYTextBox.Size = New System.Drawing.Size(99, 20)
        Me.AddNewPointYTextBox.TabIndex = 64
        '
        'addYPosLabel
        '
        Me.addYPosLabel.AutoSize = True
        Me.addYPosLabel.Location = New System.Drawing.Point(5, 48)
        Me.addYPosLabel.Name = "addYPosLabel"
        Me.addYPosLabel.Size = New System.Drawing.Size(44, 13)
        Me.addYPosLabel.TabIndex = 61
        Me.addYPosLabel.Text = "Y (MM):"
        '
        'addXPosLabel
        '
        Me.addXPosLabel.AutoSize = True
        Me.addXPosLabel.Location = New System.Drawing.Point(5, 22)
        Me.addXPosLabel.Name = "addXPosLabel"
        Me.addXPosLabel.Size = New System.Drawing.Size(44, 13)
        Me.addXPosLabel.TabIndex = 62
        Me.addXPosLabel.Text = "X (MM):"
        '
        'InsertNewPointButton
        '
        Me.InsertNewPointButton.Location = New System.Drawing.Point(78, 109)
        Me.InsertNewPointButton.Name = "InsertNewPointButton"
        Me.InsertNewPointButton.Size = New System.Drawing.Size(76, 23)
        Me.InsertNewPointButton.TabIndex = 69
        Me.InsertNewPointButton.Text = "Insert New"
        Me.ToolTip1.SetToolTip(Me.InsertNewPointButton, "Inserts a new point below the currently selected point.")
        Me.InsertNewPointButton.UseVisualStyleBackColor = True
        '
        'AddNewPointButton
        '
        Me.AddNewPointButton.Location = New System.Drawing.Point(6, 109)
        Me.AddNewPointButton.Name = "AddNewPointButton"
        Me.AddNewPointButton.Size = New System.Drawing.Size(66, 23)
        Me.AddNewPointButton.TabIndex = 65
        Me.AddNewPointButton.Text = "Add New"
        Me.ToolTip1.SetToolTip(Me.AddNewPointButton, "Adds a new point to the end of the list.")
        Me.AddNewPointButton.UseVisualStyleBackColor = True
        '
        'ScrollToNumberButton
        '
        Me.ScrollToNumberButton.Location = New System.Drawing.Point(317, 484)
        Me.ScrollToNumberButton.Name = "ScrollToNumberButton"
        Me.ScrollToNumberButton.Size = New System.Drawing.Size(110, 23)
        Me.ScrollToNumberButton.TabIndex = 85
        Me.ScrollToNumberButton.Text = "Scroll To Number:"
        Me.ToolTip1.SetToolTip(Me.ScrollToNumberButton, "Scrolls to this number in the saved positions list and selects it.")
        Me.ScrollToNumberButton.UseVisualStyleBackColor = True
        '
        'NumberToScrollToNumbers
        '
        Me.NumberToScrollToNumbers.Cursor = System.Windows.Forms.Cursors.Default
        Me.NumberToScrollToNumbers.Location = New System.Drawing.Point(433, 486)
        Me.NumberToScrollToNumbers.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumberToScrollToNumbers.Name = "NumberToScrollToNumbers"
        Me.NumberToScrollToNumbers.Size = New System.Drawing.Size(84, 20)
        Me.NumberToScrollToNumbers.TabIndex = 84
        Me.ToolTip1.SetToolTip(Me.NumberToScrollToNumbers, "The number of the position to select in the saved positions list.")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(6, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(237, 59)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 72
        Me.PictureBox1.TabStop = False
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(433, 246)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(110, 30)
        Me.ResetButton.TabIndex = 71
        Me.ResetButton.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.ResetButton, "Stops running the program and selects the first saved stage position.")
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'RunProgramFromMiddle
        '
        Me.RunProgramFromMiddle.Location = New System.Drawing.Point(433, 210)
        Me.RunProgramFromMiddle.Name = "RunProgramFromMiddle"
        Me.RunProgramFromMiddle.Size = New System.Drawing.Size(110, 30)
        Me.RunProgramFromMiddle.TabIndex = 70
        Me.RunProgramFromMiddle.Text = "Run from Selected"
        Me.ToolTip1.SetToolTip(Me.RunProgramFromMiddle, "Runs through the saved stage positions starting with the currently selected stage " & _
        "position.")
        Me.RunProgramFromMiddle.UseVisualStyleBackColor = True
        '
        'CancelProgramButton
        '
        Me.CancelProgramButton.Location = New System.Drawing.Point(549, 210)
        Me.CancelProgramButton.Name = "CancelProgramButton"
        Me.CancelProgramButton.Size = New System.Drawing.Size(110, 30)
        Me.CancelProgramButton.TabIndex = 68
        Me.CancelProgramButton.Text = "Stop Program"
        Me.ToolTip1.SetToolTip(Me.CancelProgramButton, "Stops running through the list of saved stage positions.")
        Me.CancelProgramButton.UseVisualStyleBackColor = True
        '
        'CurrentProgramLabel
        '
        Me.CurrentProgramLabel.AutoSize = True
        Me.CurrentProgramLabel.Location = New System.Drawing.Point(314, 186)
        Me.CurrentProgramLabel.Name = "CurrentProgramLabel"
        Me.CurrentProgramLabel.Size = New System.Drawing.Size(86, 13)
        Me.CurrentProgramLabel.TabIndex = 66
        Me.CurrentProgramLabel.Text = "Current Program:"
        Me.ToolTip1.SetToolTip(Me.CurrentProgramLabel, "the filename of the last loaded set of stage positions.")
        '
        'MoveSelectedDownButton
        '
        Me.MoveSelectedDownButton.Location = New System.Drawing.Point(97, 454)
        Me.MoveSelectedDownButton.Name = "MoveSelectedDownButton"
        Me.MoveSelectedDownButton.Size = New System.Drawing.Size(85, 23)
        Me.MoveSelectedDownButton.TabIndex = 64
        Me.MoveSelectedDownButton.Text = "Move Down"
        Me.ToolTip1.SetToolTip(Me.MoveSelectedDownButton, "Moves the selected stage position down in the list.")
        Me.MoveSelectedDownButton.UseVisualStyleBackColor = True
        '
        'MoveSelectedUpButton
        '
        Me.MoveSelectedUpButton.Location = New System.Drawing.Point(6, 454)
        Me.MoveSelectedUpButton.Name = "MoveSelectedUpButton"
        Me.MoveSelectedUpButton.Size = New System.Drawing.Size(85, 23)
        Me.MoveSelectedUpButton.TabIndex = 63
        Me.MoveSelectedUpButton.Text = "Move Up"
        Me.ToolTip1.SetToolTip(Me.MoveSelectedUpButton, "Moves the selected stage position up in the list.")
        Me.MoveSelectedUpButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.EditZPosLabel)
        Me.GroupBox1.Controls.Add(Me.EditZPosTextBox)
        Me.GroupBox1.Controls.Add(Me.EditSelectedPositionButton)
        Me.GroupBox1.Controls.Add(Me.EditXPosTextBox)
        Me.GroupBox1.Controls.Add(Me.EditXPosLabel)
        Me.GroupBox1.Controls.Add(Me.EditYPosLabel)
        Me.GroupBox1.Controls.Add(Me.EditYPosTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(317, 282)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 138)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Edit Selected Position"
        '
        'EditZPosLabel
        '
        Me.EditZPosLabel.AutoSize = True
        Me.EditZPosLabel.Location = New System.Drawing.Point(5, 74)
        Me.EditZPosLabel.Name = "EditZPosLabel"
        Me.EditZPosLabel.Size = New System.Drawing.Size(44, 13)
        Me.EditZPosLabel.TabIndex = 61
        Me.EditZPosLabel.Text = "Z (MM):"
        '
        'EditZPosTextBox
        '
        Me.EditZPosTextBox.Location = New System.Drawing.Point(55, 71)
        Me.EditZPosTextBox.Name = "EditZPosTextBox"
        Me.EditZPosTextBox.Size = New System.Drawing.Size(98, 20)
        Me.EditZPosTextBox.TabIndex = 62
        '
        'EditSelectedPositionButton
        '
        Me.EditSelectedPositionButton.Location = New System.Drawing.Point(6, 109)
        Me.EditSelectedPositionButton.Name = "EditSelectedPositionButton"
        Me.EditSelectedPositionButton.Size = New System.Drawing.Size(148, 23)
        Me.EditSelectedPositionButton.TabIndex = 60
        Me.EditSelectedPositionButton.Text = "Edit Selected Position"
        Me.ToolTip1.SetToolTip(Me.EditSelectedPositionButton, "Saves the changes to the selected position.")
        Me.EditSelectedPositionButton.UseVisualStyleBackColor = True
        '
        'EditXPosTextBox
        '
        Me.EditXPosTextBox.Location = New System.Drawing.Point(56, 19)
        Me.EditXPosTextBox.Name = "EditXPosTextBox"
        Me.EditXPosTextBox.Size = New System.Drawing.Size(98, 20)
        Me.EditXPosTextBox.TabIndex = 58
        '
        'EditXPosLabel
        '
        Me.EditXPosLabel.AutoSize = True
        Me.EditXPosLabel.Location = New System.Drawing.Point(6, 22)
        Me.EditXPosLabel.Name = "EditXPosLabel"
        Me.EditXPosLabel.Size = New System.Drawing.Size(44, 13)
        Me.EditXPosLabel.TabIndex = 7
        Me.EditXPosLabel.Text = "X (MM):"
        '
        'EditYPosLabel
        '
        Me.EditYPosLabel.AutoSize = True
        Me.EditYPosLabel.Location = New System.Drawing.Point(6, 48)
        Me.EditYPosLabel.Name = "EditYPosLabel"
        Me.EditYPosLabel.Size = New System.Drawing.Size(44, 13)
        Me.EditYPosLabel.TabIndex = 7
        Me.EditYPosLabel.Text = "Y (MM):"
        '
        'EditYPosTextBox
        '
        Me.EditYPosTextBox.Location = New System.Drawing.Point(56, 45)
        Me.EditYPosTextBox.Name = "EditYPosTextBox"
        Me.EditYPosTextBox.Size = New System.Drawing.Size(98, 20)
        Me.EditYPosTextBox.TabIndex = 59
        '
        'DeleteSelectedPositionButton
        '
        Me.DeleteSelectedPositionButton.Location = New System.Drawing.Point(188, 454)
        Me.DeleteSelectedPositionButton.Name = "DeleteSelectedPositionButton"
        Me.DeleteSelectedPositionButton.Size = New System.Drawing.Size(95, 23)
        Me.DeleteSelectedPositionButton.TabIndex = 61
        Me.DeleteSelectedPositionButton.Text = "Delete Selected"
        Me.ToolTip1.SetToolTip(Me.DeleteSelectedPositionButton, "Removes the selected saved stage position from the list.")
        Me.DeleteSelectedPositionButton.UseVisualStyleBackColor = True
        '
        'JogNumbers
        '
        Me.JogNumbers.DecimalPlaces = 3
        Me.JogNumbers.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.JogNumbers.Location = New System.Drawing.Point(88, 119)
        Me.JogNumbers.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.JogNumbers.Name = "JogNumbers"
        Me.JogNumbers.Size = New System.Drawing.Size(93, 20)
        Me.JogNumbers.TabIndex = 57
        '
        'RunProgramButton
        '
        Me.RunProgramButton.Location = New System.Drawing.Point(317, 210)
        Me.RunProgramButton.Name = "RunProgramButton"
        Me.RunProgramButton.Size = New System.Drawing.Size(110, 30)
        Me.RunProgramButton.TabIndex = 55
        Me.RunProgramButton.Text = "Run from Beginning"
        Me.ToolTip1.SetToolTip(Me.RunProgramButton, "Runs through all of the saved stage positions starting with the first one.")
        Me.RunProgramButton.UseVisualStyleBackColor = True
        '
        'JogDistanceLabel
        '
        Me.JogDistanceLabel.AutoSize = True
        Me.JogDistanceLabel.Location = New System.Drawing.Point(85, 103)
        Me.JogDistanceLabel.Name = "JogDistanceLabel"
        Me.JogDistanceLabel.Size = New System.Drawing.Size(97, 13)
        Me.JogDistanceLabel.TabIndex = 6
        Me.JogDistanceLabel.Text = "Jog Distance (mm):"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.ZPositionMMLabel)
        Me.GroupBox9.Controls.Add(Me.ZPosLabel)
        Me.GroupBox9.Controls.Add(Me.EnablePositionReadoutCheckBox)
        Me.GroupBox9.Controls.Add(Me.YPositionMMLabel)
        Me.GroupBox9.Controls.Add(Me.XPositionMMLabel)
        Me.GroupBox9.Controls.Add(Me.XposLabel)
        Me.GroupBox9.Controls.Add(Me.YposLabel)
        Me.GroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.Location = New System.Drawing.Point(292, 30)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(231, 128)
        Me.GroupBox9.TabIndex = 47
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Current Position"
        '
        'ZPositionMMLabel
        '
        Me.ZPositionMMLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZPositionMMLabel.Location = New System.Drawing.Point(76, 62)
        Me.ZPositionMMLabel.Name = "ZPositionMMLabel"
        Me.ZPositionMMLabel.Size = New System.Drawing.Size(149, 20)
        Me.ZPositionMMLabel.TabIndex = 8
        Me.ZPositionMMLabel.Text = "??"
        Me.ZPositionMMLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ZPosLabel
        '
        Me.ZPosLabel.AutoSize = True
        Me.ZPosLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZPosLabel.Location = New System.Drawing.Point(6, 62)
        Me.ZPosLabel.Name = "ZPosLabel"
        Me.ZPosLabel.Size = New System.Drawing.Size(63, 20)
        Me.ZPosLabel.TabIndex = 7
        Me.ZPosLabel.Text = "Z (MM):"
        '
        'EnablePositionReadoutCheckBox
        '
        Me.EnablePositionReadoutCheckBox.AutoSize = True
        Me.EnablePositionReadoutCheckBox.Location = New System.Drawing.Point(6, 98)
        Me.EnablePositionReadoutCheckBox.Name = "EnablePositionReadoutCheckBox"
        Me.EnablePositionReadoutCheckBox.Size = New System.Drawing.Size(204, 24)
        Me.EnablePositionReadoutCheckBox.TabIndex = 6
        Me.EnablePositionReadoutCheckBox.Text = "Enable Position Readout"
        Me.EnablePositionReadoutCheckBox.UseVisualStyleBackColor = True
        '
        'YPositionMMLabel
        '
        Me.YPositionMMLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPositionMMLabel.Location = New System.Drawing.Point(76, 42)
        Me.YPositionMMLabel.Name = "YPositionMMLabel"
        Me.YPositionMMLabel.Size = New System.Drawing.Size(149, 20)
        Me.YPositionMMLabel.TabIndex = 5
        Me.YPositionMMLabel.Text = "??"
        Me.YPositionMMLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'XPositionMMLabel
        '
        Me.XPositionMMLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPositionMMLabel.Location = New System.Drawing.Point(76, 22)
        Me.XPositionMMLabel.Name = "XPositionMMLabel"
        Me.XPositionMMLabel.Size = New System.Drawing.Size(149, 20)
        Me.XPositionMMLabel.TabIndex = 5
        Me.XPositionMMLabel.Text = "??"
        Me.XPositionMMLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'XposLabel
        '
        Me.XposLabel.AutoSize = True
        Me.XposLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XposLabel.Location = New System.Drawing.Point(6, 22)
        Me.XposLabel.Name = "XposLabel"
        Me.XposLabel.Size = New System.Drawing.Size(64, 20)
        Me.XposLabel.TabIndex = 2
        Me.XposLabel.Text = "X (MM):"
        '
        'YposLabel
        '
        Me.YposLabel.AutoSize = True
        Me.YposLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YposLabel.Location = New System.Drawing.Point(6, 42)
        Me.YposLabel.Name = "YposLabel"
        Me.YposLabel.Size = New System.Drawing.Size(64, 20)
        Me.YposLabel.TabIndex = 2
        Me.YposLabel.Text = "Y (MM):"
        '
        'gox0
        '
        Me.gox0.Location = New System.Drawing.Point(188, 106)
        Me.gox0.Name = "gox0"
        Me.gox0.Size = New System.Drawing.Size(75, 30)
        Me.gox0.TabIndex = 11
        Me.gox0.Text = "Jog X +"
        Me.gox0.UseVisualStyleBackColor = True
        '
        'gox1
        '
        Me.gox1.Location = New System.Drawing.Point(7, 106)
        Me.gox1.Name = "gox1"
        Me.gox1.Size = New System.Drawing.Size(75, 30)
        Me.gox1.TabIndex = 12
        Me.gox1.Text = "Jog X -"
        Me.gox1.UseVisualStyleBackColor = True
        '
        'goy1
        '
        Me.goy1.Location = New System.Drawing.Point(88, 145)
        Me.goy1.Name = "goy1"
        Me.goy1.Size = New System.Drawing.Size(94, 30)
        Me.goy1.TabIndex = 13
        Me.goy1.Text = "Jog Y -"
        Me.goy1.UseVisualStyleBackColor = True
        '
        'OptionsTabPage
        '
        Me.OptionsTabPage.Controls.Add(Me.ChangeUserPasswordButton)
        Me.OptionsTabPage.Controls.Add(Me.ChangeAdminPasswordButton)
        Me.OptionsTabPage.Controls.Add(Me.StartProgramOnLoadCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.MoveLoadPositionAfterProgram)
        Me.OptionsTabPage.Controls.Add(Me.SetLoadPositionButton)
        Me.OptionsTabPage.Controls.Add(Me.MoveZUpDistanceLabel)
        Me.OptionsTabPage.Controls.Add(Me.MoveZUpDistanceNumbers)
        Me.OptionsTabPage.Controls.Add(Me.MoveZUpWhenMovingCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.UseZToMoveCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.Label1)
        Me.OptionsTabPage.Controls.Add(Me.DecimalPlacesNumbers)
        Me.OptionsTabPage.Controls.Add(Me.GroupBox2)
        Me.OptionsTabPage.Controls.Add(Me.SaveSettingsButton)
        Me.OptionsTabPage.Controls.Add(Me.SavedProgramDirectoryTextBox)
        Me.OptionsTabPage.Controls.Add(Me.Label3)
        Me.OptionsTabPage.Controls.Add(Me.PictureBox2)
        Me.OptionsTabPage.Controls.Add(Me.InvertYWhenMovingCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.InvertXWhenMovingCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.Label13)
        Me.OptionsTabPage.Controls.Add(Me.AutoMoveNextPositionInterval)
        Me.OptionsTabPage.Controls.Add(Me.AutoMoveNextPositionCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.RehomeOnProgramRunCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.Label2)
        Me.OptionsTabPage.Controls.Add(Me.AutoRunProgramInterval)
        Me.OptionsTabPage.Controls.Add(Me.AutoRunProgramCheckBox)
        Me.OptionsTabPage.Controls.Add(Me.RehomeStageButton)
        Me.OptionsTabPage.Controls.Add(Me.SetupButton)
        Me.OptionsTabPage.Controls.Add(Me.Label10)
        Me.OptionsTabPage.Controls.Add(Me.PortTextBox)
        Me.OptionsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.OptionsTabPage.Name = "OptionsTabPage"
        Me.OptionsTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.OptionsTabPage.Size = New System.Drawing.Size(664, 512)
        Me.OptionsTabPage.TabIndex = 6
        Me.OptionsTabPage.Text = "Options"
        Me.OptionsTabPage.UseVisualStyleBackColor = True
        '
        'ChangeUserPasswordButton
        '
        Me.ChangeUserPasswordButton.Location = New System.Drawing.Point(6, 49)
        Me.ChangeUserPasswordButton.Name = "ChangeUserPasswordButton"
        Me.ChangeUserPasswordButton.Size = New System.Drawing.Size(183, 23)
        Me.ChangeUserPasswordButton.TabIndex = 95
        Me.ChangeUserPasswordButton.Text = "Change User Password"
        Me.ToolTip1.SetToolTip(Me.ChangeUserPasswordButton, "Opens a small window which allows the user password to be changed.")
        Me.ChangeUserPasswordButton.UseVisualStyleBackColor = True
        '
        'ChangeAdminPasswordButton
        '
        Me.ChangeAdminPasswordButton.Location = New System.Drawing.Point(6, 78)
        Me.ChangeAdminPasswordButton.Name = "ChangeAdminPasswordButton"
        Me.ChangeAdminPasswordButton.Size = New System.Drawing.Size(183, 23)
        Me.ChangeAdminPasswordButton.TabIndex = 94
        Me.ChangeAdminPasswordButton.Text = "Change Admin Password"
        Me.ToolTip1.SetToolTip(Me.ChangeAdminPasswordButton, "Opens a small window which allows the administrator password to be changed.")
        Me.ChangeAdminPasswordButton.UseVisualStyleBackColor = True
        '
        'StartProgramOnLoadCheckBox
        '
        Me.StartProgramOnLoadCheckBox.AutoSize = True
        Me.StartProgramOnLoadCheckBox.Location = New System.Drawing.Point(190, 397)
        Me.StartProgramOnLoadCheckBox.Name = "StartProgramOnLoadCheckBox"
        Me.StartProgramOnLoadCheckBox.Size = New System.Drawing.Size(214, 17)
        Me.StartProgramOnLoadCheckBox.TabIndex = 93
        Me.StartProgramOnLoadCheckBox.Text = "Start Stage Program when wafer loaded"
        Me.ToolTip1.SetToolTip(Me.StartProgramOnLoadCheckBox, "Makes the stage program start automatically when a wafer is loaded to the stage.")
        Me.StartProgramOnLoadCheckBox.UseVisualStyleBackColor = True
        '
        'MoveLoadPositionAfterProgram
        '
        Me.MoveLoadPositionAfterProgram.AutoSize = True
        Me.MoveLoadPositionAfterProgram.Location = New System.Drawing.Point(190, 420)
        Me.MoveLoadPositionAfterProgram.Name = "MoveLoadPositionAfterProgram"
        Me.MoveLoadPositionAfterProgram.Size = New System.Drawing.Size(228, 17)
        Me.MoveLoadPositionAfterProgram.TabIndex = 92
        Me.MoveLoadPositionAfterProgram.Text = "Move to Load Position when program ends"
        Me.ToolTip1.SetToolTip(Me.MoveLoadPositionAfterProgram, "Makes the stage move back to the load position at the end of a program.")
        Me.MoveLoadPositionAfterProgram.UseVisualStyleBackColor = True
        '
        'SetLoadPositionButton
        '
        Me.SetLoadPositionButton.Location = New System.Drawing.Point(296, 443)
        Me.SetLoadPositionButton.Name = "SetLoadPositionButton"
        Me.SetLoadPositionButton.Size = New System.Drawing.Size(122, 50)
        Me.SetLoadPositionButton.TabIndex = 67
        Me.SetLoadPositionButton.Text = "Set Load Position to current stage position"
        Me.ToolTip1.SetToolTip(Me.SetLoadPositionButton, "Sets the 0 position of the stage to the center of the stage's travel.")
        Me.SetLoadPositionButton.UseVisualStyleBackColor = True
        '
        'MoveZUpDistanceLabel
        '
        Me.MoveZUpDistanceLabel.AutoSize = True
        Me.MoveZUpDistanceLabel.Location = New System.Drawing.Point(390, 105)
        Me.MoveZUpDistanceLabel.Name = "MoveZUpDistanceLabel"
        Me.MoveZUpDistanceLabel.Size = New System.Drawing.Size(142, 13)
        Me.MoveZUpDistanceLabel.TabIndex = 91
        Me.MoveZUpDistanceLabel.Text = "MM when moving to position"
        '
        'MoveZUpDistanceNumbers
        '
        Me.MoveZUpDistanceNumbers.DecimalPlaces = 3
        Me.MoveZUpDistanceNumbers.Location = New System.Drawing.Point(329, 103)
        Me.MoveZUpDistanceNumbers.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.MoveZUpDistanceNumbers.Name = "MoveZUpDistanceNumbers"
        Me.MoveZUpDistanceNumbers.Size = New System.Drawing.Size(55, 20)
        Me.MoveZUpDistanceNumbers.TabIndex = 90
        Me.ToolTip1.SetToolTip(Me.MoveZUpDistanceNumbers, "The delay between when the program finishes and when it restarts.")
        Me.MoveZUpDistanceNumbers.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'MoveZUpWhenMovingCheckBox
        '
        Me.MoveZUpWhenMovingCheckBox.AutoSize = True
        Me.MoveZUpWhenMovingCheckBox.Location = New System.Drawing.Point(245, 104)
        Me.MoveZUpWhenMovingCheckBox.Name = "MoveZUpWhenMovingCheckBox"
        Me.MoveZUpWhenMovingCheckBox.Size = New System.Drawing.Size(78, 17)
        Me.MoveZUpWhenMovingCheckBox.TabIndex = 89
        Me.MoveZUpWhenMovingCheckBox.Text = "Move Z up"
        Me.ToolTip1.SetToolTip(Me.MoveZUpWhenMovingCheckBox, "Causes the Z drive to move up slightly when moving between saved stage positions." & _
        " ")
        Me.MoveZUpWhenMovingCheckBox.UseVisualStyleBackColor = True
        '
        'UseZToMoveCheckBox
        '
        Me.UseZToMoveCheckBox.AutoSize = True
        Me.UseZToMoveCheckBox.Location = New System.Drawing.Point(245, 81)
        Me.UseZToMoveCheckBox.Name = "UseZToMoveCheckBox"
        Me.UseZToMoveCheckBox.Size = New System.Drawing.Size(243, 17)
        Me.UseZToMoveCheckBox.TabIndex = 88
        Me.UseZToMoveCheckBox.Text = "Use saved Z position when moving to position"
        Me.ToolTip1.SetToolTip(Me.UseZToMoveCheckBox, "Unless this is checked, the system will ignore the saved Z position when moving th" & _
        "rough a set of saved stage positions.")
        Me.UseZToMoveCheckBox.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(231, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 13)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Number of Digits after Decimal:"
        '
        'DecimalPlacesNumbers
        '
        Me.DecimalPlacesNumbers.Cursor = System.Windows.Forms.Cursors.Default
        Me.DecimalPlacesNumbers.Location = New System.Drawing.Point(390, 10)
        Me.DecimalPlacesNumbers.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.DecimalPlacesNumbers.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.DecimalPlacesNumbers.Name = "DecimalPlacesNumbers"
        Me.DecimalPlacesNumbers.Size = New System.Drawing.Size(98, 20)
        Me.DecimalPlacesNumbers.TabIndex = 82
        Me.ToolTip1.SetToolTip(Me.DecimalPlacesNumbers, "The precision of the position measurements, or the number of digits after the deci" & _
        "mal place.")
        Me.DecimalPlacesNumbers.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UseStandardRadioButton)
        Me.GroupBox2.Controls.Add(Me.UseMetricRadioButton)
        Me.GroupBox2.Location = New System.Drawing.Point(22, 256)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(107, 100)
        Me.GroupBox2.TabIndex = 77
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Display"
        '
        'UseStandardRadioButton
        '
        Me.UseStandardRadioButton.AutoSize = True
        Me.UseStandardRadioButton.Location = New System.Drawing.Point(7, 52)
        Me.UseStandardRadioButton.Name = "UseStandardRadioButton"
        Me.UseStandardRadioButton.Size = New System.Drawing.Size(57, 17)
        Me.UseStandardRadioButton.TabIndex = 6
        Me.UseStandardRadioButton.Text = "Inches"
        Me.ToolTip1.SetToolTip(Me.UseStandardRadioButton, "Use Inches in the display and in the saved stage positions.")
        Me.UseStandardRadioButton.UseVisualStyleBackColor = True
        '
        'UseMetricRadioButton
        '
        Me.UseMetricRadioButton.AutoSize = True
        Me.UseMetricRadioButton.Checked = True
        Me.UseMetricRadioButton.Location = New System.Drawing.Point(8, 29)
        Me.UseMetricRadioButton.Name = "UseMetricRadioButton"
        Me.UseMetricRadioButton.Size = New System.Drawing.Size(79, 17)
        Me.UseMetricRadioButton.TabIndex = 5
        Me.UseMetricRadioButton.TabStop = True
        Me.UseMetricRadioButton.Text = "Metric (mm)"
        Me.ToolTip1.SetToolTip(Me.UseMetricRadioButton, "Use MM in the display and saves stage positions.")
        Me.UseMetricRadioButton.UseVisualStyleBackColor = True
        '
        'SaveSettingsButton
        '
        Me.SaveSettingsButton.Location = New System.Drawing.Point(106, 463)
        Me.SaveSettingsButton.Name = "SaveSettingsButton"
        Me.SaveSettingsButton.Size = New System.Drawing.Size(94, 30)
        Me.SaveSettingsButton.TabIndex = 76
        Me.SaveSettingsButton.Text = "Save Settings"
        Me.ToolTip1.SetToolTip(Me.SaveSettingsButton, "Saves these settings and the stage 0 position to the config file.")
        Me.SaveSettingsButton.UseVisualStyleBackColor = True
        '
        'SavedProgramDirectoryTextBox
        '
        Me.SavedProgramDirectoryTextBox.Location = New System.Drawing.Point(6, 191)
        Me.SavedProgramDirectoryTextBox.Name = "SavedProgramDirectoryTextBox"
        Me.SavedProgramDirectoryTextBox.Size = New System.Drawing.Size(216, 20)
        Me.SavedProgramDirectoryTextBox.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.SavedProgramDirectoryTextBox, "Default location for storing lists of saved stage positions.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 175)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(219, 13)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "Default directory for saved position programs:"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(424, 410)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(234, 96)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 74
        Me.PictureBox2.TabStop = False
        '
        'InvertYWhenMovingCheckBox
        '
        Me.InvertYWhenMovingCheckBox.AutoSize = True
        Me.InvertYWhenMovingCheckBox.Location = New System.Drawing.Point(245, 58)
        Me.InvertYWhenMovingCheckBox.Name = "InvertYWhenMovingCheckBox"
        Me.InvertYWhenMovingCheckBox.Size = New System.Drawing.Size(201, 17)
        Me.InvertYWhenMovingCheckBox.TabIndex = 73
        Me.InvertYWhenMovingCheckBox.Text = "Invert Y axis when moving to position"
        Me.ToolTip1.SetToolTip(Me.InvertYWhenMovingCheckBox, "Inverts the motion and position of the Y axis")
        Me.InvertYWhenMovingCheckBox.UseVisualStyleBackColor = True
        '
        'InvertXWhenMovingCheckBox
        '
        Me.InvertXWhenMovingCheckBox.AutoSize = True
        Me.InvertXWhenMovingCheckBox.Location = New System.Drawing.Point(245, 35)
        Me.InvertXWhenMovingCheckBox.Name = "InvertXWhenMovingCheckBox"
        Me.InvertXWhenMovingCheckBox.Size = New System.Drawing.Size(201, 17)
        Me.InvertXWhenMovingCheckBox.TabIndex = 72
        Me.InvertXWhenMovingCheckBox.Text = "Invert X axis when moving to position"
        Me.ToolTip1.SetToolTip(Me.InvertXWhenMovingCheckBox, "Inverts the motion and positionof the X axis")
        Me.InvertXWhenMovingCheckBox.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(333, 254)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(49, 13)
        Me.Label13.TabIndex = 71
        Me.Label13.Text = "Seconds"
        '
        'SetupButton
        '
        Me.SetupButton.Location = New System.Drawing.Point(6, 109)
        Me.SetupButton.Name = "SetupButton"
        Me.SetupButton.Size = New System.Drawing.Size(71, 47)
        Me.SetupButton.TabIndex = 42
        Me.SetupButton.Text = "Setup Controller Variables"
        Me.ToolTip1.SetToolTip(Me.SetupButton, "Advanced setup of controller parameters.")
        Me.SetupButton.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 13)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "Serial Port:"
        '
        'PortTextBox
        '
        Me.PortTextBox.Location = New System.Drawing.Point(6, 23)
        Me.PortTextBox.Name = "PortTextBox"
        Me.PortTextBox.Size = New System.Drawing.Size(71, 20)
        Me.PortTextBox.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.PortTextBox, "The COM port used to talk to the stage controller.")
        '
        'SpeedsTabPage
        '
        Me.SpeedsTabPage.Controls.Add(Me.LimitSwitchBufferLabel)
        Me.SpeedsTabPage.Controls.Add(Me.LimitSwitchBufferNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.SaveSettingsButton1)
        Me.SpeedsTabPage.Controls.Add(Me.JoystickSuperSlowNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.JoystickSuperSlowSpeedLabel)
        Me.SpeedsTabPage.Controls.Add(Me.JoystickSuperSlowSpeedZNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.forz_label7)
        Me.SpeedsTabPage.Controls.Add(Me.forz_label6)
        Me.SpeedsTabPage.Controls.Add(Me.StageDecelerationZNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.StageDecelerationLabel)
        Me.SpeedsTabPage.Controls.Add(Me.StageDecelerationNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.forz_label5)
        Me.SpeedsTabPage.Controls.Add(Me.StageAccelerationZNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.StageAccelerationLabel)
        Me.SpeedsTabPage.Controls.Add(Me.StageAccelerationNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.forz_label1)
        Me.SpeedsTabPage.Controls.Add(Me.JoystickSlowNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.JoystickSlowSpeedLabel)
        Me.SpeedsTabPage.Controls.Add(Me.LeadScrewPitchZGroupBox)
        Me.SpeedsTabPage.Controls.Add(Me.forz_label2)
        Me.SpeedsTabPage.Controls.Add(Me.JoystickFastSpeedLabel)
        Me.SpeedsTabPage.Controls.Add(Me.JoystickFastNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.LeadScrewPitchGroupBox)
        Me.SpeedsTabPage.Controls.Add(Me.StageHomeSpeedZNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.StageHomeSpeedLabel)
        Me.SpeedsTabPage.Controls.Add(Me.StageHomeSpeedNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.StageMaxSpeedZNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.StageMaxSpeedLabel)
        Me.SpeedsTabPage.Controls.Add(Me.StageMaxSpeedNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.forz_label3)
        Me.SpeedsTabPage.Controls.Add(Me.JoystickSlowZNumbers)
        Me.SpeedsTabPage.Controls.Add(Me.forz_label4)
        Me.SpeedsTabPage.Controls.Add(Me.JoystickFastZNumbers)
        Me.SpeedsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SpeedsTabPage.Name = "SpeedsTabPage"
        Me.SpeedsTabPage.Size = New System.Drawing.Size(664, 512)
        Me.SpeedsTabPage.TabIndex = 7
        Me.SpeedsTabPage.Text = "Speeds"
        Me.SpeedsTabPage.UseVisualStyleBackColor = True
        '
        'LimitSwitchBufferLabel
        '
        Me.LimitSwitchBufferLabel.AutoSize = True
        Me.LimitSwitchBufferLabel.Location = New System.Drawing.Point(49, 354)
        Me.LimitSwitchBufferLabel.Name = "LimitSwitchBufferLabel"
        Me.LimitSwitchBufferLabel.Size = New System.Drawing.Size(122, 13)
        Me.LimitSwitchBufferLabel.TabIndex = 110
        Me.LimitSwitchBufferLabel.Text = "Limit Switch Buffer (mm):"
        '
        'LimitSwitchBufferNumbers
        '
        Me.LimitSwitchBufferNumbers.DecimalPlaces = 3
        Me.LimitSwitchBufferNumbers.Location = New System.Drawing.Point(177, 352)
        Me.LimitSwitchBufferNumbers.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.LimitSwitchBufferNumbers.Name = "LimitSwitchBufferNumbers"
        Me.LimitSwitchBufferNumbers.Size = New System.Drawing.Size(98, 20)
        Me.LimitSwitchBufferNumbers.TabIndex = 109
        Me.ToolTip1.SetToolTip(Me.LimitSwitchBufferNumbers, "The maximum speed of the stage. Used when the software moves the stage.")
        '
        'SaveSettingsButton1
        '
        Me.SaveSettingsButton1.Location = New System.Drawing.Point(107, 455)
        Me.SaveSettingsButton1.Name = "SaveSettingsButton1"
        Me.SaveSettingsButton1.Size = New System.Drawing.Size(94, 30)
        Me.SaveSettingsButton1.TabIndex = 108
        Me.SaveSettingsButton1.Text = "Save Settings"
        Me.ToolTip1.SetToolTip(Me.SaveSettingsButton1, "Saves these settings and the stage 0 position to the config file.")
        Me.SaveSettingsButton1.UseVisualStyleBackColor = True
        '
        'JoystickSuperSlowNumbers
        '
        Me.JoystickSuperSlowNumbers.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.JoystickSuperSlowNumbers.Location = New System.Drawing.Point(177, 278)
        Me.JoystickSuperSlowNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.JoystickSuperSlowNumbers.Name = "JoystickSuperSlowNumbers"
        Me.JoystickSuperSlowNumbers.Size = New System.Drawing.Size(98, 20)
        Me.JoystickSuperSlowNumbers.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.JoystickSuperSlowNumbers, "The speed the stage moves when it homes.")
        '
        'JoystickSuperSlowSpeedLabel
        '
        Me.JoystickSuperSlowSpeedLabel.AutoSize = True
        Me.JoystickSuperSlowSpeedLabel.Location = New System.Drawing.Point(63, 280)
        Me.JoystickSuperSlowSpeedLabel.Name = "JoystickSuperSlowSpeedLabel"
        Me.JoystickSuperSlowSpeedLabel.Size = New System.Drawing.Size(108, 13)
        Me.JoystickSuperSlowSpeedLabel.TabIndex = 105
        Me.JoystickSuperSlowSpeedLabel.Text = "Joystick Slow Speed:"
        '
        'JoystickSuperSlowSpeedZNumbers
        '
        Me.JoystickSuperSlowSpeedZNumbers.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.JoystickSuperSlowSpeedZNumbers.Location = New System.Drawing.Point(355, 278)
        Me.JoystickSuperSlowSpeedZNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.JoystickSuperSlowSpeedZNumbers.Name = "JoystickSuperSlowSpeedZNumbers"
        Me.JoystickSuperSlowSpeedZNumbers.Size = New System.Drawing.Size(84, 20)
        Me.JoystickSuperSlowSpeedZNumbers.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.JoystickSuperSlowSpeedZNumbers, "The speed the stage moves when it homes.")
        '
        'forz_label7
        '
        Me.forz_label7.AutoSize = True
        Me.forz_label7.Location = New System.Drawing.Point(296, 280)
        Me.forz_label7.Name = "forz_label7"
        Me.forz_label7.Size = New System.Drawing.Size(53, 13)
        Me.forz_label7.TabIndex = 107
        Me.forz_label7.Text = "for Z axis:"
        '
        'forz_label6
        '
        Me.forz_label6.AutoSize = True
        Me.forz_label6.Location = New System.Drawing.Point(296, 116)
        Me.forz_label6.Name = "forz_label6"
        Me.forz_label6.Size = New System.Drawing.Size(53, 13)
        Me.forz_label6.TabIndex = 103
        Me.forz_label6.Text = "for Z axis:"
        '
        'StageDecelerationZNumbers
        '
        Me.StageDecelerationZNumbers.DecimalPlaces = 3
        Me.StageDecelerationZNumbers.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.StageDecelerationZNumbers.Location = New System.Drawing.Point(355, 114)
        Me.StageDecelerationZNumbers.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.StageDecelerationZNumbers.Name = "StageDecelerationZNumbers"
        Me.StageDecelerationZNumbers.Size = New System.Drawing.Size(84, 20)
        Me.StageDecelerationZNumbers.TabIndex = 102
        Me.ToolTip1.SetToolTip(Me.StageDecelerationZNumbers, "The speed the stage moves when it homes.")
        '
        'StageDecelerationLabel
        '
        Me.StageDecelerationLabel.AutoSize = True
        Me.StageDecelerationLabel.Location = New System.Drawing.Point(70, 116)
        Me.StageDecelerationLabel.Name = "StageDecelerationLabel"
        Me.StageDecelerationLabel.Size = New System.Drawing.Size(101, 13)
        Me.StageDecelerationLabel.TabIndex = 101
        Me.StageDecelerationLabel.Text = "Stage Deceleration:"
        '
        'StageDecelerationNumbers
        '
        Me.StageDecelerationNumbers.DecimalPlaces = 3
        Me.StageDecelerationNumbers.Location = New System.Drawing.Point(177, 114)
        Me.StageDecelerationNumbers.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.StageDecelerationNumbers.Name = "StageDecelerationNumbers"
        Me.StageDecelerationNumbers.Size = New System.Drawing.Size(98, 20)
        Me.StageDecelerationNumbers.TabIndex = 100
        Me.ToolTip1.SetToolTip(Me.StageDecelerationNumbers, "The speed the stage moves when it homes.")
        '
        'forz_label5
        '
        Me.forz_label5.AutoSize = True
        Me.forz_label5.Location = New System.Drawing.Point(296, 90)
        Me.forz_label5.Name = "forz_label5"
        Me.forz_label5.Size = New System.Drawing.Size(53, 13)
        Me.forz_label5.TabIndex = 99
        Me.forz_label5.Text = "for Z axis:"
        '
        'StageAccelerationZNumbers
        '
        Me.StageAccelerationZNumbers.DecimalPlaces = 3
        Me.StageAccelerationZNumbers.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.StageAccelerationZNumbers.Location = New System.Drawing.Point(355, 88)
        Me.StageAccelerationZNumbers.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.StageAccelerationZNumbers.Name = "StageAccelerationZNumbers"
        Me.StageAccelerationZNumbers.Size = New System.Drawing.Size(84, 20)
        Me.StageAccelerationZNumbers.TabIndex = 98
        Me.ToolTip1.SetToolTip(Me.StageAccelerationZNumbers, "The speed the stage moves when it homes.")
        '
        'StageAccelerationLabel
        '
        Me.StageAccelerationLabel.AutoSize = True
        Me.StageAccelerationLabel.Location = New System.Drawing.Point(71, 90)
        Me.StageAccelerationLabel.Name = "StageAccelerationLabel"
        Me.StageAccelerationLabel.Size = New System.Drawing.Size(100, 13)
        Me.StageAccelerationLabel.TabIndex = 97
        Me.StageAccelerationLabel.Text = "Stage Acceleration:"
        '
        'StageAccelerationNumbers
        '
        Me.StageAccelerationNumbers.DecimalPlaces = 3
        Me.StageAccelerationNumbers.Location = New System.Drawing.Point(177, 88)
        Me.StageAccelerationNumbers.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.StageAccelerationNumbers.Name = "StageAccelerationNumbers"
        Me.StageAccelerationNumbers.Size = New System.Drawing.Size(98, 20)
        Me.StageAccelerationNumbers.TabIndex = 96
        Me.ToolTip1.SetToolTip(Me.StageAccelerationNumbers, "The speed the stage moves when it homes.")
        '
        'forz_label1
        '
        Me.forz_label1.AutoSize = True
        Me.forz_label1.Location = New System.Drawing.Point(296, 38)
        Me.forz_label1.Name = "forz_label1"
        Me.forz_label1.Size = New System.Drawing.Size(53, 13)
        Me.forz_label1.TabIndex = 95
        Me.forz_label1.Text = "for Z axis:"
        '
        'JoystickSlowNumbers
        '
        Me.JoystickSlowNumbers.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.JoystickSlowNumbers.Location = New System.Drawing.Point(177, 252)
        Me.JoystickSlowNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.JoystickSlowNumbers.Name = "JoystickSlowNumbers"
        Me.JoystickSlowNumbers.Size = New System.Drawing.Size(98, 20)
        Me.JoystickSlowNumbers.TabIndex = 80
        Me.ToolTip1.SetToolTip(Me.JoystickSlowNumbers, "The speed the stage moves when it homes.")
        '
        'JoystickSlowSpeedLabel
        '
        Me.JoystickSlowSpeedLabel.AutoSize = True
        Me.JoystickSlowSpeedLabel.Location = New System.Drawing.Point(63, 254)
        Me.JoystickSlowSpeedLabel.Name = "JoystickSlowSpeedLabel"
        Me.JoystickSlowSpeedLabel.Size = New System.Drawing.Size(108, 13)
        Me.JoystickSlowSpeedLabel.TabIndex = 81
        Me.JoystickSlowSpeedLabel.Text = "Joystick Slow Speed:"
        '
        'LeadScrewPitchZGroupBox
        '
        Me.LeadScrewPitchZGroupBox.Controls.Add(Me.RevsPerInchZButton)
        Me.LeadScrewPitchZGroupBox.Controls.Add(Me.RevsPerMMZButton)
        Me.LeadScrewPitchZGroupBox.Controls.Add(Me.InchesPerRevZButton)
        Me.LeadScrewPitchZGroupBox.Controls.Add(Me.MMPerRevZButton)
        Me.LeadScrewPitchZGroupBox.Controls.Add(Me.LeadScrewPitchZTextBox)
        Me.LeadScrewPitchZGroupBox.Location = New System.Drawing.Point(531, 160)
        Me.LeadScrewPitchZGroupBox.Name = "LeadScrewPitchZGroupBox"
        Me.LeadScrewPitchZGroupBox.Size = New System.Drawing.Size(130, 151)
        Me.LeadScrewPitchZGroupBox.TabIndex = 80
        Me.LeadScrewPitchZGroupBox.TabStop = False
        Me.LeadScrewPitchZGroupBox.Text = "Lead Screw Pitch (Z)"
        '
        'RevsPerInchZButton
        '
        Me.RevsPerInchZButton.AutoSize = True
        Me.RevsPerInchZButton.Location = New System.Drawing.Point(6, 115)
        Me.RevsPerInchZButton.Name = "RevsPerInchZButton"
        Me.RevsPerInchZButton.Size = New System.Drawing.Size(76, 17)
        Me.RevsPerInchZButton.TabIndex = 79
        Me.RevsPerInchZButton.Text = "Revs/Inch"
        Me.RevsPerInchZButton.UseVisualStyleBackColor = True
        '
        'RevsPerMMZButton
        '
        Me.RevsPerMMZButton.AutoSize = True
        Me.RevsPerMMZButton.Location = New System.Drawing.Point(6, 69)
        Me.RevsPerMMZButton.Name = "RevsPerMMZButton"
        Me.RevsPerMMZButton.Size = New System.Drawing.Size(71, 17)
        Me.RevsPerMMZButton.TabIndex = 4
        Me.RevsPerMMZButton.Text = "Revs/mm"
        Me.RevsPerMMZButton.UseVisualStyleBackColor = True
        '
        'InchesPerRevZButton
        '
        Me.InchesPerRevZButton.AutoSize = True
        Me.InchesPerRevZButton.Location = New System.Drawing.Point(6, 92)
        Me.InchesPerRevZButton.Name = "InchesPerRevZButton"
        Me.InchesPerRevZButton.Size = New System.Drawing.Size(82, 17)
        Me.InchesPerRevZButton.TabIndex = 78
        Me.InchesPerRevZButton.Text = "Inches/Rev"
        Me.InchesPerRevZButton.UseVisualStyleBackColor = True
        '
        'MMPerRevZButton
        '
        Me.MMPerRevZButton.AutoSize = True
        Me.MMPerRevZButton.Checked = True
        Me.MMPerRevZButton.Location = New System.Drawing.Point(7, 46)
        Me.MMPerRevZButton.Name = "MMPerRevZButton"
        Me.MMPerRevZButton.Size = New System.Drawing.Size(66, 17)
        Me.MMPerRevZButton.TabIndex = 2
        Me.MMPerRevZButton.TabStop = True
        Me.MMPerRevZButton.Text = "mm/Rev"
        Me.MMPerRevZButton.UseVisualStyleBackColor = True
        '
        'LeadScrewPitchZTextBox
        '
        Me.LeadScrewPitchZTextBox.Location = New System.Drawing.Point(7, 20)
        Me.LeadScrewPitchZTextBox.Name = "LeadScrewPitchZTextBox"
        Me.LeadScrewPitchZTextBox.Size = New System.Drawing.Size(98, 20)
        Me.LeadScrewPitchZTextBox.TabIndex = 0
        '
        'forz_label2
        '
        Me.forz_label2.AutoSize = True
        Me.forz_label2.Location = New System.Drawing.Point(296, 64)
        Me.forz_label2.Name = "forz_label2"
        Me.forz_label2.Size = New System.Drawing.Size(53, 13)
        Me.forz_label2.TabIndex = 94
        Me.forz_label2.Text = "for Z axis:"
        '
        'JoystickFastSpeedLabel
        '
        Me.JoystickFastSpeedLabel.AutoSize = True
        Me.JoystickFastSpeedLabel.Location = New System.Drawing.Point(66, 228)
        Me.JoystickFastSpeedLabel.Name = "JoystickFastSpeedLabel"
        Me.JoystickFastSpeedLabel.Size = New System.Drawing.Size(105, 13)
        Me.JoystickFastSpeedLabel.TabIndex = 79
        Me.JoystickFastSpeedLabel.Text = "Joystick Fast Speed:"
        '
        'JoystickFastNumbers
        '
        Me.JoystickFastNumbers.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.JoystickFastNumbers.Location = New System.Drawing.Point(177, 226)
        Me.JoystickFastNumbers.Maximum = New Decimal(New Integer() {8000, 0, 0, 0})
        Me.JoystickFastNumbers.Name = "JoystickFastNumbers"
        Me.JoystickFastNumbers.Size = New System.Drawing.Size(98, 20)
        Me.JoystickFastNumbers.TabIndex = 78
        Me.ToolTip1.SetToolTip(Me.JoystickFastNumbers, "The maximum speed of the stage. Used when the software moves the stage.")
        '
        'StageHomeSpeedZNumbers
        '
        Me.StageHomeSpeedZNumbers.DecimalPlaces = 3
        Me.StageHomeSpeedZNumbers.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.StageHomeSpeedZNumbers.Location = New System.Drawing.Point(355, 62)
        Me.StageHomeSpeedZNumbers.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.StageHomeSpeedZNumbers.Name = "StageHomeSpeedZNumbers"
        Me.StageHomeSpeedZNumbers.Size = New System.Drawing.Size(84, 20)
        Me.StageHomeSpeedZNumbers.TabIndex = 93
        Me.ToolTip1.SetToolTip(Me.StageHomeSpeedZNumbers, "The speed the stage moves when it homes.")
        '
        'StageMaxSpeedZNumbers
        '
        Me.StageMaxSpeedZNumbers.DecimalPlaces = 3
        Me.StageMaxSpeedZNumbers.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.StageMaxSpeedZNumbers.Location = New System.Drawing.Point(355, 36)
        Me.StageMaxSpeedZNumbers.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.StageMaxSpeedZNumbers.Name = "StageMaxSpeedZNumbers"
        Me.StageMaxSpeedZNumbers.Size = New System.Drawing.Size(84, 20)
        Me.StageMaxSpeedZNumbers.TabIndex = 92
        Me.ToolTip1.SetToolTip(Me.StageMaxSpeedZNumbers, "The maximum speed of the stage. Used when the software moves the stage.")
        '
        'StageMaxSpeedNumbers
        '
        Me.StageMaxSpeedNumbers.DecimalPlaces = 3
        Me.StageMaxSpeedNumbers.Location = New System.Drawing.Point(177, 36)
        Me.StageMaxSpeedNumbers.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.StageMaxSpeedNumbers.Name = "StageMaxSpeedNumbers"
        Me.StageMaxSpeedNumbers.Size = New System.Drawing.Size(98, 20)
        Me.StageMaxSpeedNumbers.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.StageMaxSpeedNumbers, "The maximum speed of the stage. Used when the software moves the stage.")
        '
        'forz_label3
        '
        Me.forz_label3.AutoSize = True
        Me.forz_label3.Location = New System.Drawing.Point(296, 228)
        Me.forz_label3.Name = "forz_label3"
        Me.forz_label3.Size = New System.Drawing.Size(53, 13)
        Me.forz_label3.TabIndex = 87
        Me.forz_label3.Text = "for Z axis:"
        '
        'JoystickSlowZNumbers
        '
        Me.JoystickSlowZNumbers.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.JoystickSlowZNumbers.Location = New System.Drawing.Point(355, 252)
        Me.JoystickSlowZNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.JoystickSlowZNumbers.Name = "JoystickSlowZNumbers"
        Me.JoystickSlowZNumbers.Size = New System.Drawing.Size(84, 20)
        Me.JoystickSlowZNumbers.TabIndex = 85
        Me.ToolTip1.SetToolTip(Me.JoystickSlowZNumbers, "The speed the stage moves when it homes.")
        '
        'forz_label4
        '
        Me.forz_label4.AutoSize = True
        Me.forz_label4.Location = New System.Drawing.Point(296, 254)
        Me.forz_label4.Name = "forz_label4"
        Me.forz_label4.Size = New System.Drawing.Size(53, 13)
        Me.forz_label4.TabIndex = 86
        Me.forz_label4.Text = "for Z axis:"
        '
        'JoystickFastZNumbers
        '
        Me.JoystickFastZNumbers.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.JoystickFastZNumbers.Location = New System.Drawing.Point(355, 226)
        Me.JoystickFastZNumbers.Maximum = New Decimal(New Integer() {8000, 0, 0, 0})
        Me.JoystickFastZNumbers.Name = "JoystickFastZNumbers"
        Me.JoystickFastZNumbers.Size = New System.Drawing.Size(84, 20)
        Me.JoystickFastZNumbers.TabIndex = 84
        Me.ToolTip1.SetToolTip(Me.JoystickFastZNumbers, "The maximum speed of the stage. Used when the software moves the stage.")
        '
        'GetPositionTimer
        '
        Me.GetPositionTimer.Interval = 500
        '
        'StopButton
        '
        Me.StopButton.Location = New System.Drawing.Point(686, 143)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(86, 30)
        Me.StopButton.TabIndex = 63
        Me.StopButton.Text = "Stop Stage"
        Me.ToolTip1.SetToolTip(Me.StopButton, "Stops the stage.")
        Me.StopButton.UseVisualStyleBackColor = True
        '
        'go0Button
        '
        Me.go0Button.Location = New System.Drawing.Point(686, 34)
        Me.go0Button.Name = "go0Button"
        Me.go0Button.Size = New System.Drawing.Size(86, 30)
        Me.go0Button.TabIndex = 62
        Me.go0Button.Text = "Go To 0"
        Me.ToolTip1.SetToolTip(Me.go0Button, "Moves the stage to the 0 position.")
        Me.go0Button.UseVisualStyleBackColor = True
        '
        'set0Button
        '
        Me.set0Button.Location = New System.Drawing.Point(686, 70)
        Me.set0Button.Name = "set0Button"
        Me.set0Button.Size = New System.Drawing.Size(86, 30)
        Me.set0Button.TabIndex = 61
        Me.set0Button.Text = "Set 0"
        Me.ToolTip1.SetToolTip(Me.set0Button, "Sets the current position of the stage as the 0 position.")
        Me.set0Button.UseVisualStyleBackColor = True
        '
        'Reset0ToCenterButton
        '
        Me.Reset0ToCenterButton.Location = New System.Drawing.Point(686, 179)
        Me.Reset0ToCenterButton.Name = "Reset0ToCenterButton"
        Me.Reset0ToCenterButton.Size = New System.Drawing.Size(86, 50)
        Me.Reset0ToCenterButton.TabIndex = 64
        Me.Reset0ToCenterButton.Text = "Set 0 to stage center"
        Me.ToolTip1.SetToolTip(Me.Reset0ToCenterButton, "Sets the 0 position of the stage to the center of the stage's travel.")
        Me.Reset0ToCenterButton.UseVisualStyleBackColor = True
        '
        'SetZ0Button
        '
        Me.SetZ0Button.Location = New System.Drawing.Point(686, 106)
        Me.SetZ0Button.Name = "SetZ0Button"
        Me.SetZ0Button.Size = New System.Drawing.Size(86, 30)
        Me.SetZ0Button.TabIndex = 65
        Me.SetZ0Button.Text = "Set Z 0"
        Me.ToolTip1.SetToolTip(Me.SetZ0Button, "Sets the current position of the stage as the 0 position.")
        Me.SetZ0Button.UseVisualStyleBackColor = True
        '
        'GoLoadPositionButton
        '
        Me.GoLoadPositionButton.Location = New System.Drawing.Point(686, 500)
        Me.GoLoadPositionButton.Name = "GoLoadPositionButton"
        Me.GoLoadPositionButton.Size = New System.Drawing.Size(86, 50)
        Me.GoLoadPositionButton.TabIndex = 66
        Me.GoLoadPositionButton.Text = "Go to Load Position"
        Me.ToolTip1.SetToolTip(Me.GoLoadPositionButton, "Sets the 0 position of the stage to the center of the stage's travel.")
        Me.GoLoadPositionButton.UseVisualStyleBackColor = True
        Me.GoLoadPositionButton.Visible = False
        '
        'LaunchOperatorInterfaceButton
        '
        Me.LaunchOperatorInterfaceButton.Location = New System.Drawing.Point(686, 271)
        Me.LaunchOperatorInterfaceButton.Name = "LaunchOperatorInterfaceButton"
        Me.LaunchOperatorInterfaceButton.Size = New System.Drawing.Size(86, 50)
        Me.LaunchOperatorInterfaceButton.TabIndex = 67
        Me.LaunchOperatorInterfaceButton.Text = "Launch Operator Interface"
        Me.ToolTip1.SetToolTip(Me.LaunchOperatorInterfaceButton, "Launches a simplified interface used to run the stage program repeatedly and save" & _
        " some positions to a separate CSV file.")
        Me.LaunchOperatorInterfaceButton.UseVisualStyleBackColor = True
        Me.LaunchOperatorInterfaceButton.Visible = False
        '
        'LogOutButton
        '
        Me.LogOutButton.Location = New System.Drawing.Point(686, 235)
        Me.LogOutButton.Name = "LogOutButton"
        Me.LogOutButton.Size = New System.Drawing.Size(86, 30)
        Me.LogOutButton.TabIndex = 68
        Me.LogOutButton.Text = "Log Out"
        Me.ToolTip1.SetToolTip(Me.LogOutButton, "Logs out so that you can log in as Admin (or User).")
        Me.LogOutButton.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.LogOutButton)
        Me.Controls.Add(Me.LaunchOperatorInterfaceButton)
        Me.Controls.Add(Me.GoLoadPositionButton)
        Me.Controls.Add(Me.SetZ0Button)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StopButton)
        Me.Controls.Add(Me.go0Button)
        Me.Controls.Add(Me.set0Button)
        Me.Controls.Add(Me.Reset0ToCenterButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "IXVIRO Series Controller 2.2"
        CType(Me.AutoMoveNextPositionInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LeadScrewPitchGroupBox.ResumeLayout(False)
        Me.LeadScrewPitchGroupBox.PerformLayout()
        CType(Me.StageHomeSpeedNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutoRunProgramInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.MoveTabPage.ResumeLayout(False)
        Me.MoveTabPage.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumberToScrollToNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.JogNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.OptionsTabPage.ResumeLayout(False)
        Me.OptionsTabPage.PerformLayout()
        CType(Me.MoveZUpDistanceNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DecimalPlacesNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpeedsTabPage.ResumeLayout(False)
        Me.SpeedsTabPage.PerformLayout()
        CType(Me.LimitSwitchBufferNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JoystickSuperSlowNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JoystickSuperSlowSpeedZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StageDecelerationZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StageDecelerationNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StageAccelerationZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StageAccelerationNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JoystickSlowNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LeadScrewPitchZGroupBox.ResumeLayout(False)
        Me.LeadScrewPitchZGroupBox.PerformLayout()
        CType(Me.JoystickFastNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StageHomeSpeedZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StageMaxSpeedZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StageMaxSpeedNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JoystickSlowZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JoystickFastZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PointsListBox As System.Windows.Forms.ListBox
    Friend WithEvents AutoMoveNextPositionInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents LoadPointsButton As System.Windows.Forms.Button
    Friend WithEvents goy0 As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents RevsPerInchButton As System.Windows.Forms.RadioButton
    Friend WithEvents SavePointsButton As System.Windows.Forms.Button
    Friend WithEvents NextRecordedButton As System.Windows.Forms.Button
    Friend WithEvents RecordButton As System.Windows.Forms.Button
    Friend WithEvents LeadScrewPitchGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RevsPerMMButton As System.Windows.Forms.RadioButton
    Friend WithEvents InchesPerRevButton As System.Windows.Forms.RadioButton
    Friend WithEvents MMPerRevButton As System.Windows.Forms.RadioButton
    Friend WithEvents LeadScrewPitchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ForgetButton As System.Windows.Forms.Button
    Friend WithEvents RehomeStageButton As System.Windows.Forms.Button
    Friend WithEvents AutoMoveNextPositionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StageHomeSpeedLabel As System.Windows.Forms.Label
    Friend WithEvents StageHomeSpeedNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents AutoRunProgramInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents StageMaxSpeedLabel As System.Windows.Forms.Label
    Friend WithEvents RehomeOnProgramRunCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents AutoRunProgramCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MoveTabPage As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents RunProgramFromMiddle As System.Windows.Forms.Button
    Friend WithEvents InsertNewPointButton As System.Windows.Forms.Button
    Friend WithEvents CancelProgramButton As System.Windows.Forms.Button
    Friend WithEvents CurrentProgramLabel As System.Windows.Forms.Label
    Friend WithEvents AddNewPointXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents addXPosLabel As System.Windows.Forms.Label
    Friend WithEvents AddNewPointButton As System.Windows.Forms.Button
    Friend WithEvents addYPosLabel As System.Windows.Forms.Label
    Friend WithEvents MoveSelectedDownButton As System.Windows.Forms.Button
    Friend WithEvents AddNewPointYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MoveSelectedUpButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents EditSelectedPositionButton As System.Windows.Forms.Button
    Friend WithEvents EditXPosTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EditXPosLabel As System.Windows.Forms.Label
    Friend WithEvents EditYPosLabel As System.Windows.Forms.Label
    Friend WithEvents EditYPosTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeleteSelectedPositionButton As System.Windows.Forms.Button
    Friend WithEvents JogNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents RunProgramButton As System.Windows.Forms.Button
    Friend WithEvents JogDistanceLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents EnablePositionReadoutCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents YPositionMMLabel As System.Windows.Forms.Label
    Friend WithEvents XPositionMMLabel As System.Windows.Forms.Label
    Friend WithEvents XposLabel As System.Windows.Forms.Label
    Friend WithEvents YposLabel As System.Windows.Forms.Label
    Friend WithEvents gox0 As System.Windows.Forms.Button
    Friend WithEvents gox1 As System.Windows.Forms.Button
    Friend WithEvents goy1 As System.Windows.Forms.Button
    Friend WithEvents OptionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UseStandardRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents UseMetricRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SaveSettingsButton As System.Windows.Forms.Button
    Friend WithEvents SavedProgramDirectoryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents InvertYWhenMovingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents InvertXWhenMovingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents StageMaxSpeedNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents SetupButton As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GetPositionTimer As System.Windows.Forms.Timer
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents go0Button As System.Windows.Forms.Button
    Friend WithEvents set0Button As System.Windows.Forms.Button
    Friend WithEvents Reset0ToCenterButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents JoystickSlowSpeedLabel As System.Windows.Forms.Label
    Friend WithEvents JoystickSlowNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents JoystickFastSpeedLabel As System.Windows.Forms.Label
    Friend WithEvents JoystickFastNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DecimalPlacesNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents ScrollToNumberButton As System.Windows.Forms.Button
    Friend WithEvents NumberToScrollToNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents AddNewPointZTextBox As System.Windows.Forms.TextBox
    Friend WithEvents addZPosLabel As System.Windows.Forms.Label
    Friend WithEvents EditZPosLabel As System.Windows.Forms.Label
    Friend WithEvents EditZPosTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ZPositionMMLabel As System.Windows.Forms.Label
    Friend WithEvents ZPosLabel As System.Windows.Forms.Label
    Friend WithEvents forz_label3 As System.Windows.Forms.Label
    Friend WithEvents forz_label4 As System.Windows.Forms.Label
    Friend WithEvents JoystickSlowZNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents JoystickFastZNumbers As System.Windows.Forms.NumericUpDown
    Friend WithEvents UseZToMoveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LeadScrewPitchZGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RevsPerInchZButton As System.Windows.Forms.RadioButton
    Friend WithEvents RevsPerMMZButton As System.Windows.Forms.RadioButton
    Friend WithEvents InchesPerRevZButton As System.Windows.Forms.RadioButton
    Friend WithEvents MMPerRevZButton As System.Windows.Forms.RadioButton
    Friend WithEvents LeadScrewPitchZTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MoveZUpWhenMovingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MoveZUpDistanceLabel As System.Windows.Forms.Label
    Friend WithEvents MoveZUpDistanceNumbers As System.Windows.Forms.NumericUpDown
End Class
