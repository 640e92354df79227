Public Class StartTests
    <Fact>
    Public Sub StartsOnTheStageGoesToZeroAndReadsOut()
        Using rig As New StageRig("HomeX=51200" & vbLf & "HomeY=25600")
            Dim f = rig.Start()
            Assert.Equal(51200, rig.Steps("X"c))
            Assert.Equal(25600, rig.Steps("Y"c))
            f.EnablePositionReadoutCheckBox.Checked = True
            StageRig.WaitFor(Function() f.XPositionMMLabel.Text = "0.000" And f.YPositionMMLabel.Text = "0.000")
        End Using
    End Sub
End Class
