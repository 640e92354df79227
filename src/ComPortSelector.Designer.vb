<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComPortSelector
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RobotPortComboBox = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.SaveComPortButton = New System.Windows.Forms.Button()
        Me.RestartSoftwareButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'RobotPortComboBox
        '
        Me.RobotPortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RobotPortComboBox.FormattingEnabled = True
        Me.RobotPortComboBox.Location = New System.Drawing.Point(106, 43)
        Me.RobotPortComboBox.Name = "RobotPortComboBox"
        Me.RobotPortComboBox.Size = New System.Drawing.Size(65, 21)
        Me.RobotPortComboBox.TabIndex = 39
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(42, 46)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(53, 13)
        Me.Label25.TabIndex = 38
        Me.Label25.Text = "COM Port"
        '
        'SaveComPortButton
        '
        Me.SaveComPortButton.Location = New System.Drawing.Point(31, 90)
        Me.SaveComPortButton.Name = "SaveComPortButton"
        Me.SaveComPortButton.Size = New System.Drawing.Size(128, 40)
        Me.SaveComPortButton.TabIndex = 40
        Me.SaveComPortButton.Text = "Save COM port setting"
        Me.SaveComPortButton.UseVisualStyleBackColor = True
        '
        'RestartSoftwareButton
        '
        Me.RestartSoftwareButton.Location = New System.Drawing.Point(165, 90)
        Me.RestartSoftwareButton.Name = "RestartSoftwareButton"
        Me.RestartSoftwareButton.Size = New System.Drawing.Size(113, 40)
        Me.RestartSoftwareButton.TabIndex = 41
        Me.RestartSoftwareButton.Text = "Exit Software"
        Me.RestartSoftwareButton.UseVisualStyleBackColor = True
        Me.RestartSoftwareButton.Visible = False
        '
        'ComPortSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(301, 193)
        Me.Controls.Add(Me.RestartSoftwareButton)
        Me.Controls.Add(Me.SaveComPortButton)
        Me.Controls.Add(Me.RobotPortComboBox)
        Me.Controls.Add(Me.Label25)
        Me.Name = "ComPortSelector"
        Me.Text = "ComPortSelector"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RobotPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents SaveComPortButton As System.Windows.Forms.Button
    Friend WithEvents RestartSoftwareButton As System.Windows.Forms.Button
End Class
