''' <summary>Jobs 9, 10 and 11: editing, saving and loading, and running the point program.</summary>
Public Class ProgramTests
    ''' <summary>
    ''' Puts the zero 1 mm (25600 steps) above each lower switch. Y keeps its default inversion.
    ''' </summary>
    Private Const Zero As String = "HomeX=25600" & vbLf & "HomeY=25600"

    ''' <summary>
    ''' Joins the stored points, held in steps relative to the zero as "x, y", with " | " between
    ''' them.
    ''' </summary>
    Private Shared Function Points(ByVal rig As StageRig) As String
        Return String.Join(" | ", rig.Configs().pointsinsteps.Cast(Of String))
    End Function

    <Fact>
    Public Sub ThePointProgramIsEdited()
        Using rig As New StageRig(Zero)
            Dim f = rig.Start()
            ' Each millimetre is 25600 steps, so (1, 2) is stored as 25600, 51200. Insert with
            ' index 0 selected places (5, 0) = 128000, 0 just below the selection.
            StageRig.AddPoint(f, "1", "2")
            StageRig.AddPoint(f, "3", "4")
            f.PointsListBox.SelectedIndex = 0
            StageRig.AddPoint(f, "5", "0", True)
            Assert.Equal("25600, 51200 | 128000, 0 | 76800, 102400", Points(rig))
            ' Editing index 2 to (6, 0) gives 153600, 0. Moving it up swaps it with 128000, 0, and
            ' the selection follows to index 1.
            f.PointsListBox.SelectedIndex = 2
            f.EditXPosTextBox.Text = "6"
            f.EditYPosTextBox.Text = "0"
            f.EditSelectedPositionButton.PerformClick()
            f.MoveSelectedUpButton.PerformClick()
            Assert.Equal("25600, 51200 | 153600, 0 | 128000, 0", Points(rig))
            Assert.Equal(1, f.PointsListBox.SelectedIndex)
            ' Moving it back down and deleting it leaves the first two points.
            f.MoveSelectedDownButton.PerformClick()
            f.DeleteSelectedPositionButton.PerformClick()
            Assert.Equal("25600, 51200 | 128000, 0", Points(rig))
            f.PointsListBox.SelectedIndex = 0
            ' With a point selected, Record inserts the stage's position relative to the zero,
            ' here 0, 0, just below the selection.
            Assert.Equal("Insert Current Position Below", f.RecordButton.Text)
            f.RecordButton.PerformClick()
            Assert.Equal("25600, 51200 | 0, 0 | 128000, 0", Points(rig))
            ' 100 mm from a zero 1 mm off the lower switch is past the travel.
            StageRig.AddPoint(f, "100", "0")
            Assert.EndsWith("-INVALID-", CStr(f.PointsListBox.Items(3)))
            ' List entries are numbered from 0 in angle brackets and shown in millimetres to three
            ' decimals.
            Assert.Equal("<1> X: 0.000" & vbTab & " Y: 0.000", CStr(f.PointsListBox.Items(1)))
            ' Scroll-to number 3 selects index 2.
            f.NumberToScrollToNumbers.Value = 3
            f.ScrollToNumberButton.PerformClick()
            Assert.Equal(2, f.PointsListBox.SelectedIndex)
            ' Forget empties both the list box and the stored points.
            f.ForgetButton.PerformClick()
            Assert.Equal(0, f.PointsListBox.Items.Count + rig.Configs().pointsinsteps.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ABadOrOutOfRangeEntryTurnsItsBoxRedAndAddsNothing()
        Using rig As New StageRig(Zero)
            Dim f = rig.Start()
            ' Only the box holding a bad or out-of-range entry turns red. Here "abc" cannot be
            ' read as a number and nothing is added.
            StageRig.AddPoint(f, "abc", "1")
            Assert.Equal(Color.Red, f.AddNewPointXTextBox.BackColor)
            Assert.Equal(Color.White, f.AddNewPointYTextBox.BackColor)
            ' The entry limit is below 310 in size: 309.9 passes and 310 or −310 is refused. This
            ' check is separate from the travel check that marks points -INVALID-.
            StageRig.AddPoint(f, "309.9", "310", True)
            Assert.Equal(Color.White, f.AddNewPointXTextBox.BackColor)
            Assert.Equal(Color.Red, f.AddNewPointYTextBox.BackColor)
            StageRig.AddPoint(f, "-310", "x")
            Assert.Equal(Color.Red, f.AddNewPointXTextBox.BackColor)
            Assert.Equal(Color.Red, f.AddNewPointYTextBox.BackColor)
            Assert.Equal(0, rig.Configs().pointsinsteps.Count)
            ' −309.9 mm is accepted and stored as −309.9 × 25600 = −7933440 steps.
            StageRig.AddPoint(f, "-309.9", "0")
            f.PointsListBox.SelectedIndex = 0
            ' The edit to 310 is refused: the box turns red and the stored point keeps its old
            ' value.
            f.EditXPosTextBox.Text = "310"
            f.EditSelectedPositionButton.PerformClick()
            Assert.Equal(Color.Red, f.EditXPosTextBox.BackColor)
            Assert.Equal("-7933440, 0", Points(rig))
        End Using
    End Sub

    <Fact>
    Public Sub TheProgramIsSavedToItsFileAndLoadedBack()
        ' On a machine whose culture writes a decimal comma, as "1,5".
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Using rig As New StageRig(Zero)
            Dim f = rig.Start()
            StageRig.AddPoint(f, "1", "2")
            StageRig.AddPoint(f, "3.5", "4")
            StageRig.Pump(600)
            ' Mono's file dialog is answered by typing the path and pressing Save. The program
            ' picks the extension, so the file is found afterwards with program.*.
            Using New Dialogs(Dialogs.FileName(Path.Combine(rig.Folder, "program"), "Save"))
                f.SavePointsButton.PerformClick()
            End Using
            Dim saved = Directory.GetFiles(rig.Folder, "program.*").Single()
            Dim xml As New Xml.XmlDocument()
            xml.Load(saved)
            ' Point X is written in millimetres with three decimals and a decimal point despite
            ' the de-DE culture. The home is written in steps.
            Assert.Equal("3.500", xml.SelectSingleNode("/Program/Points/Point[2]/X").InnerText)
            Assert.Equal("25600", xml.SelectSingleNode("/Program/Home/X").InnerText)
            f.ForgetButton.PerformClick()
            ' Forgetting the points and moving the zero to the centre first means the load must
            ' restore both. The offset goes back from 1280000 to 25600, and 3.5 mm becomes 89600
            ' steps.
            f.Reset0ToCenterButton.PerformClick()
            Using New Dialogs(Dialogs.FileName(saved, "Open"))
                f.LoadPointsButton.PerformClick()
            End Using
            Assert.Equal("25600, 51200 | 89600, 102400", Points(rig))
            Assert.Equal(25600, rig.Configs().offsetx)
            Assert.Equal(2, f.PointsListBox.Items.Count)
            Assert.Equal(saved, rig.Configs().lastLoadedProgram)
            Assert.EndsWith(Path.GetFileName(saved), f.CurrentProgramLabel.Text)
        End Using
    End Sub
End Class
