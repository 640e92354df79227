''' <summary>
''' Lets the user view and edit the variables of each drive on a StageController2or3, and sends back
''' only the values that changed when OK is pressed.
''' </summary>
Friend Class SetupDialog
    ''' <summary>
    ''' Key into both hashtables for the drive whose values the grids currently show.
    ''' </summary>
    Private selectedDrive As Char
    Private controller As StageController2or3
    ''' <summary>
    ''' Per-drive DriveVariables holding the values as read from the controller, kept unchanged as
    ''' the baseline for detecting edits.
    ''' </summary>
    Private variableData As Hashtable
    ''' <summary>
    ''' Per-drive DriveVariables holding the edited values; the editable grids are copied into it by
    ''' savechangestemp.
    ''' </summary>
    Private newVariableData As Hashtable

    ''' <summary>
    ''' Member names are used as variable-name strings through [Enum].GetNames, so each must match a
    ''' name DriveVariables knows.
    ''' </summary>
    Public Enum VariableNames
        A
        C1
        CE
        D
        DE
        HC
        HT
        JE
        LM
        MT
        NE
        R1
        R2
        R3
        R4
        RC
        VI
        VM
    End Enum

    ''' <summary>
    ''' Shown in ReadOnlyDataGrid, which savechangestemp never reads back, so edits there never
    ''' reach newVariableData or the controller.
    ''' </summary>
    Public Enum ReadOnlyNames
        BY  'output
        EF
        ER
        I1
        I2
        I3
        I4
        I5
        [IF]
        IL
        [IN]
        MD
        MP
        MV
        P
        PN
        SN
        V
        VC
        VR
    End Enum

    Public Enum AdvancedNames
        BD
        CK
        D1
        D2
        D3
        D4
        D5
        DG
        DN
        EM
        ES
        LK
        MS
        PY
        QD
        S1
        S2
        S3
        S4
        S5
        TE
        TI
        TP
        TT
    End Enum

    Public Enum UserNames
        R5
        R6
        R7
        R8
        R9
        N1
        N2
        N3
        PV
        XX
    End Enum

    ''' <summary>
    ''' Copies column 0 (name) and column 2 (value) of every row in the three editable grids into
    ''' newVariableData under selectedDrive, so it must run while selectedDrive still names the
    ''' drive the grids display.
    ''' </summary>
    Private Sub savechangestemp()
        For row As Integer = 0 To VariablesDataGrid.Rows.Count - 1
            newVariableData(selectedDrive).Set(VariablesDataGrid.Rows(row).Cells(0).Value, _
                                               VariablesDataGrid.Rows(row).Cells(2).Value)
        Next

        For row As Integer = 0 To AdvancedDataGrid.Rows.Count - 1
            newVariableData(selectedDrive).Set(AdvancedDataGrid.Rows(row).Cells(0).Value, _
                                               AdvancedDataGrid.Rows(row).Cells(2).Value)
        Next

        For row As Integer = 0 To UserDefinedDataGrid.Rows.Count - 1
            newVariableData(selectedDrive).Set(UserDefinedDataGrid.Rows(row).Cells(0).Value, _
                                               UserDefinedDataGrid.Rows(row).Cells(2).Value)
        Next


    End Sub


    'Save & close
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' Edits on the drive now shown have not been copied yet, because copying otherwise happens
        ' only when the drive selection changes.
        savechangestemp()
        'Send the changed variables back to the controller
        For Each drive As Char In controller.drives
            ' Drives the user never selected were never loaded, so their DN value is Nothing and
            ' they are skipped entirely.
            If Not variableData(drive).Get(DriveVariables.Variables.DN) Is Nothing Then
                For Each variable As String In [Enum].GetNames(GetType(DriveVariables.Variables))
                    ' Only values that differ from the baseline read from the controller are sent,
                    ' one SetVariable call per changed variable.
                    If newVariableData(drive).Get(variable) <> variableData(drive).Get(variable) Then 'Variable has changed!
                        controller.SetVariable(variable, newVariableData(drive).Get(variable), drive)
                    End If
                Next
            End If
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Nothing is sent to the controller, so edits held in newVariableData are dropped with the
    ''' dialog.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' Do not save changes
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Runs before selectedDrive changes, so pending grid edits are stored under the drive that
        ' was being shown.
        savechangestemp()
        Try
            ' Items are the drive Chars added in the constructor, so the first character of the
            ' text is the drive; with no selection SelectedItem is Nothing and the resulting
            ' exception is reported below.
            Dim newSelectedDrive As Char = ListBox1.SelectedItem.ToString()(0)
            ' Reselecting the same drive skips reloading, which keeps the grids from being rebuilt
            ' needlessly.
            If Not selectedDrive = newSelectedDrive Then
                selectedDrive = newSelectedDrive
                populateDataGrids()
            End If
        Catch ex As Exception
            MessageBox.Show("unexpected (but recoverable) exception: " & ex.Message & ex.StackTrace)
        End Try

    End Sub

    Private Sub populateDataGrids()
        VariablesDataGrid.Rows.Clear()
        ReadOnlyDataGrid.Rows.Clear()
        AdvancedDataGrid.Rows.Clear()
        UserDefinedDataGrid.Rows.Clear()

        'Populate Variables Data
        Dim variableValue, variableNameString, variableDescriptionString, readOnlyValue, _
            readOnlyNameString, readOnlyDescriptionString, advancedValue, advancedNameString, _
            advancedDescriptionString, userValue, userNameString, userDescriptionString As String

        'Fetch the variables not yet loaded for this drive from the controller, variable by variable
        For Each variableNameString In [Enum].GetNames(GetType(DriveVariables.Variables))
            ' A variable is fetched only the first time its drive is shown; later visits reuse the
            ' edited values, so edits survive switching between drives.
            If newVariableData(selectedDrive).Get(variableNameString) Is Nothing Then
                variableValue = controller.GetVariable(variableNameString, selectedDrive)
                ' The same value goes into both tables, so a freshly loaded variable counts as
                ' unchanged at OK time.
                variableData(selectedDrive).Set(variableNameString, variableValue)
                newVariableData(selectedDrive).Set(variableNameString, variableValue)
            End If
        Next

        For Each variableNameString In [Enum].GetNames(GetType(SetupDialog.VariableNames))
            ' Rows are name, description, value in columns 0, 1, 2; savechangestemp and the click
            ' handlers depend on these column positions.
            VariablesDataGrid.Rows.Add(variableNameString, DriveVariables.getDescription(variableNameString), newVariableData(selectedDrive).Get(variableNameString))
        Next

        For Each variableNameString In [Enum].GetNames(GetType(SetupDialog.ReadOnlyNames))
            ReadOnlyDataGrid.Rows.Add(variableNameString, DriveVariables.getDescription(variableNameString), newVariableData(selectedDrive).Get(variableNameString))
        Next

        For Each variableNameString In [Enum].GetNames(GetType(SetupDialog.AdvancedNames))
            AdvancedDataGrid.Rows.Add(variableNameString, DriveVariables.getDescription(variableNameString), newVariableData(selectedDrive).Get(variableNameString))
        Next

        For Each variableNameString In [Enum].GetNames(GetType(SetupDialog.UserNames))
            UserDefinedDataGrid.Rows.Add(variableNameString, DriveVariables.getDescription(variableNameString), newVariableData(selectedDrive).Get(variableNameString))
        Next
    End Sub

    Private Sub SetupDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub New(c As StageController2or3)
        InitializeComponent()

        ' Set up the dictionary in which StageController2or3 passes the variable data.
        controller = c
        ' Both tables are keyed by drive Char, each entry holding its own DriveVariables.
        variableData = New Hashtable
        newVariableData = New Hashtable
        ListBox1.Items.Clear()
        For Each drive As Char In controller.drives
            variableData(drive) = New DriveVariables
            newVariableData(drive) = New DriveVariables
            ListBox1.Items.Add(drive)
        Next
        ' Must be set before populateDataGrids, which indexes the tables with it; this requires
        ' controller.drives to hold at least one drive.
        selectedDrive = controller.drives(0)
        populateDataGrids()
        ' Raises SelectedIndexChanged, but the handler sees the same drive and does not reload the
        ' grids.
        ListBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Shows the long description of the clicked row's variable; RowIndex -1 is the header row and
    ''' is ignored.
    ''' </summary>
    Private Sub VariablesDataGrid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles VariablesDataGrid.CellMouseClick
        If e.RowIndex >= 0 Then
            TextBox1.Text = CStr(DriveVariables.getLongDescription(VariablesDataGrid.Rows(e.RowIndex).Cells(0).Value))
        End If
    End Sub

    'Shows a longer help sting in the text box when the user clicks a certain cell
    Private Sub ReadOnlyDataGrid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles ReadOnlyDataGrid.CellMouseClick
        If e.RowIndex >= 0 Then
            TextBox1.Text = CStr(DriveVariables.getLongDescription(ReadOnlyDataGrid.Rows(e.RowIndex).Cells(0).Value))
        End If
    End Sub

    Private Sub AdvancedDataGrid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles AdvancedDataGrid.CellMouseClick
        If e.RowIndex >= 0 Then
            TextBox1.Text = CStr(DriveVariables.getLongDescription(AdvancedDataGrid.Rows(e.RowIndex).Cells(0).Value))
        End If
    End Sub

    Private Sub UserDefinedDataGrid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles UserDefinedDataGrid.CellMouseClick
        If e.RowIndex >= 0 Then
            TextBox1.Text = CStr(DriveVariables.getLongDescription(UserDefinedDataGrid.Rows(e.RowIndex).Cells(0).Value))
        End If
    End Sub

End Class
