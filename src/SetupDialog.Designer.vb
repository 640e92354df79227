<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetupDialog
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
        Me.VariablesDataGrid = New System.Windows.Forms.DataGridView()
        Me.VariablesNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VariablesDescriptionCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VariablesValueCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.VariablesTab = New System.Windows.Forms.TabPage()
        Me.ReadOnlyTab = New System.Windows.Forms.TabPage()
        Me.ReadOnlyDataGrid = New System.Windows.Forms.DataGridView()
        Me.ReadOnlyNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReadOnlyDescriptionCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReadOnlyValueCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AdvancedTab = New System.Windows.Forms.TabPage()
        Me.AdvancedDataGrid = New System.Windows.Forms.DataGridView()
        Me.AdvancedNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AdvancedDescriptionCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AdvancedValueCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserVariablesTab = New System.Windows.Forms.TabPage()
        Me.UserDefinedDataGrid = New System.Windows.Forms.DataGridView()
        Me.UserNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserDescriptionCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserValueCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        CType(Me.VariablesDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.VariablesTab.SuspendLayout()
        Me.ReadOnlyTab.SuspendLayout()
        CType(Me.ReadOnlyDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AdvancedTab.SuspendLayout()
        CType(Me.AdvancedDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UserVariablesTab.SuspendLayout()
        CType(Me.UserDefinedDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'VariablesDataGrid
        '
        Me.VariablesDataGrid.AllowUserToAddRows = False
        Me.VariablesDataGrid.AllowUserToDeleteRows = False
        Me.VariablesDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.VariablesDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.VariablesNameCol, Me.VariablesDescriptionCol, Me.VariablesValueCol})
        Me.VariablesDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VariablesDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.VariablesDataGrid.Name = "VariablesDataGrid"
        Me.VariablesDataGrid.Size = New System.Drawing.Size(312, 392)
        Me.VariablesDataGrid.TabIndex = 1
        '
        'VariablesNameCol
        '
        Me.VariablesNameCol.FillWeight = 50.0!
        Me.VariablesNameCol.Frozen = True
        Me.VariablesNameCol.HeaderText = "Name"
        Me.VariablesNameCol.Name = "VariablesNameCol"
        Me.VariablesNameCol.ReadOnly = True
        Me.VariablesNameCol.Width = 50
        '
        'VariablesDescriptionCol
        '
        Me.VariablesDescriptionCol.FillWeight = 125.0!
        Me.VariablesDescriptionCol.Frozen = True
        Me.VariablesDescriptionCol.HeaderText = "Description"
        Me.VariablesDescriptionCol.Name = "VariablesDescriptionCol"
        Me.VariablesDescriptionCol.ReadOnly = True
        Me.VariablesDescriptionCol.Width = 125
        '
        'VariablesValueCol
        '
        Me.VariablesValueCol.FillWeight = 75.0!
        Me.VariablesValueCol.Frozen = True
        Me.VariablesValueCol.HeaderText = "Value"
        Me.VariablesValueCol.Name = "VariablesValueCol"
        Me.VariablesValueCol.Width = 75
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(367, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(51, 43)
        Me.ListBox1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(326, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Drive:"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.VariablesTab)
        Me.TabControl1.Controls.Add(Me.ReadOnlyTab)
        Me.TabControl1.Controls.Add(Me.AdvancedTab)
        Me.TabControl1.Controls.Add(Me.UserVariablesTab)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(320, 418)
        Me.TabControl1.TabIndex = 4
        '
        'VariablesTab
        '
        Me.VariablesTab.Controls.Add(Me.VariablesDataGrid)
        Me.VariablesTab.Location = New System.Drawing.Point(4, 22)
        Me.VariablesTab.Name = "VariablesTab"
        Me.VariablesTab.Size = New System.Drawing.Size(312, 392)
        Me.VariablesTab.TabIndex = 0
        Me.VariablesTab.Text = "Variables"
        Me.VariablesTab.UseVisualStyleBackColor = True
        '
        'ReadOnlyTab
        '
        Me.ReadOnlyTab.Controls.Add(Me.ReadOnlyDataGrid)
        Me.ReadOnlyTab.Location = New System.Drawing.Point(4, 22)
        Me.ReadOnlyTab.Name = "ReadOnlyTab"
        Me.ReadOnlyTab.Size = New System.Drawing.Size(312, 392)
        Me.ReadOnlyTab.TabIndex = 1
        Me.ReadOnlyTab.Text = "Read Only"
        Me.ReadOnlyTab.UseVisualStyleBackColor = True
        '
        'ReadOnlyDataGrid
        '
        Me.ReadOnlyDataGrid.AllowUserToAddRows = False
        Me.ReadOnlyDataGrid.AllowUserToDeleteRows = False
        Me.ReadOnlyDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ReadOnlyDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ReadOnlyNameCol, Me.ReadOnlyDescriptionCol, Me.ReadOnlyValueCol})
        Me.ReadOnlyDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReadOnlyDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.ReadOnlyDataGrid.Name = "ReadOnlyDataGrid"
        Me.ReadOnlyDataGrid.Size = New System.Drawing.Size(312, 392)
        Me.ReadOnlyDataGrid.TabIndex = 2
        '
        'ReadOnlyNameCol
        '
        Me.ReadOnlyNameCol.FillWeight = 50.0!
        Me.ReadOnlyNameCol.Frozen = True
        Me.ReadOnlyNameCol.HeaderText = "Name"
        Me.ReadOnlyNameCol.Name = "ReadOnlyNameCol"
        Me.ReadOnlyNameCol.ReadOnly = True
        Me.ReadOnlyNameCol.Width = 50
        '
        'ReadOnlyDescriptionCol
        '
        Me.ReadOnlyDescriptionCol.FillWeight = 125.0!
        Me.ReadOnlyDescriptionCol.Frozen = True
        Me.ReadOnlyDescriptionCol.HeaderText = "Description"
        Me.ReadOnlyDescriptionCol.Name = "ReadOnlyDescriptionCol"
        Me.ReadOnlyDescriptionCol.ReadOnly = True
        Me.ReadOnlyDescriptionCol.Width = 125
        '
        'ReadOnlyValueCol
        '
        Me.ReadOnlyValueCol.FillWeight = 75.0!
        Me.ReadOnlyValueCol.Frozen = True
        Me.ReadOnlyValueCol.HeaderText = "Value"
        Me.ReadOnlyValueCol.Name = "ReadOnlyValueCol"
        Me.ReadOnlyValueCol.ReadOnly = True
        Me.ReadOnlyValueCol.Width = 75
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Controls.Add(Me.AdvancedDataGrid)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTab.Name = "AdvancedTab"
        Me.AdvancedTab.Size = New System.Drawing.Size(312, 392)
        Me.AdvancedTab.TabIndex = 2
        Me.AdvancedTab.Text = "Advanced"
        Me.AdvancedTab.UseVisualStyleBackColor = True
        '
        'AdvancedDataGrid
        '
        Me.AdvancedDataGrid.AllowUserToAddRows = False
        Me.AdvancedDataGrid.AllowUserToDeleteRows = False
        Me.AdvancedDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.AdvancedDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AdvancedNameCol, Me.AdvancedDescriptionCol, Me.AdvancedValueCol})
        Me.AdvancedDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AdvancedDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.AdvancedDataGrid.Name = "AdvancedDataGrid"
        Me.AdvancedDataGrid.Size = New System.Drawing.Size(312, 392)
        Me.AdvancedDataGrid.TabIndex = 2
        '
        'AdvancedNameCol
        '
        Me.AdvancedNameCol.FillWeight = 50.0!
        Me.AdvancedNameCol.Frozen = True
        Me.AdvancedNameCol.HeaderText = "Name"
        Me.AdvancedNameCol.Name = "AdvancedNameCol"
        Me.AdvancedNameCol.ReadOnly = True
        Me.AdvancedNameCol.Width = 50
        '
        'AdvancedDescriptionCol
        '
        Me.AdvancedDescriptionCol.FillWeight = 125.0!
        Me.AdvancedDescriptionCol.HeaderText = "Description"
        Me.AdvancedDescriptionCol.Name = "AdvancedDescriptionCol"
        Me.AdvancedDescriptionCol.ReadOnly = True
        Me.AdvancedDescriptionCol.Width = 125
        '
        'AdvancedValueCol
        '
        Me.AdvancedValueCol.FillWeight = 75.0!
        Me.AdvancedValueCol.HeaderText = "Value"
        Me.AdvancedValueCol.Name = "AdvancedValueCol"
        Me.AdvancedValueCol.Width = 75
        '
        'UserVariablesTab
        '
        Me.UserVariablesTab.Controls.Add(Me.UserDefinedDataGrid)
        Me.UserVariablesTab.Location = New System.Drawing.Point(4, 22)
        Me.UserVariablesTab.Name = "UserVariablesTab"
        Me.UserVariablesTab.Size = New System.Drawing.Size(312, 392)
        Me.UserVariablesTab.TabIndex = 3
        Me.UserVariablesTab.Text = "User Defined"
        Me.UserVariablesTab.UseVisualStyleBackColor = True
        '
        'UserDefinedDataGrid
        '
        Me.UserDefinedDataGrid.AllowUserToAddRows = False
        Me.UserDefinedDataGrid.AllowUserToDeleteRows = False
        Me.UserDefinedDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.UserDefinedDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UserNameCol, Me.UserDescriptionCol, Me.UserValueCol})
        Me.UserDefinedDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserDefinedDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.UserDefinedDataGrid.Name = "UserDefinedDataGrid"
        Me.UserDefinedDataGrid.Size = New System.Drawing.Size(312, 392)
        Me.UserDefinedDataGrid.TabIndex = 2
        '
        'UserNameCol
        '
        Me.UserNameCol.FillWeight = 50.0!
        Me.UserNameCol.Frozen = True
        Me.UserNameCol.HeaderText = "Name"
        Me.UserNameCol.Name = "UserNameCol"
        Me.UserNameCol.ReadOnly = True
        Me.UserNameCol.Width = 50
        '
        'UserDescriptionCol
        '
        Me.UserDescriptionCol.FillWeight = 125.0!
        Me.UserDescriptionCol.Frozen = True
        Me.UserDescriptionCol.HeaderText = "Description"
        Me.UserDescriptionCol.Name = "UserDescriptionCol"
        Me.UserDescriptionCol.Width = 125
        '
        'UserValueCol
        '
        Me.UserValueCol.FillWeight = 75.0!
        Me.UserValueCol.HeaderText = "Value"
        Me.UserValueCol.Name = "UserValueCol"
        Me.UserValueCol.Width = 75
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(329, 354)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(89, 23)
        Me.OKButton.TabIndex = 5
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(329, 383)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 23)
        Me.Cancel_Button.TabIndex = 6
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(329, 62)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(88, 286)
        Me.TextBox1.TabIndex = 7
        '
        'SetupDialog
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(430, 418)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetupDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SetupDialog"
        CType(Me.VariablesDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.VariablesTab.ResumeLayout(False)
        Me.ReadOnlyTab.ResumeLayout(False)
        CType(Me.ReadOnlyDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AdvancedTab.ResumeLayout(False)
        CType(Me.AdvancedDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UserVariablesTab.ResumeLayout(False)
        CType(Me.UserDefinedDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents VariablesDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents VariablesTab As System.Windows.Forms.TabPage
    Friend WithEvents ReadOnlyTab As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents UserVariablesTab As System.Windows.Forms.TabPage
    Friend WithEvents ReadOnlyDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents AdvancedDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents UserDefinedDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents OKButton As _
        System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As _
        System.Windows.Forms.Button
    Friend WithEvents ReadOnlyNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReadOnlyDescriptionCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReadOnlyValueCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VariablesNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VariablesDescriptionCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VariablesValueCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AdvancedNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AdvancedDescriptionCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AdvancedValueCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserDescriptionCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserValueCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
