Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>Jobs 15 and 16: the loader link and the operator interface.</summary>
Public Class LoaderTests
    ''' <summary>
    ''' Builds a loader configuration with the TCP command port, the UDP port two above it where
    ''' DONE arrives, and a load position of 51200 and 76800 steps.
    ''' </summary>
    Private Shared Function Loader(ByVal port As Integer) As String
        Return StageRig.Straight & "ENABLE_LOADER=True" & vbLf & "IP_PORT_NUMBER=" & port & vbLf & "UDP_PORT_NUMBER=" & (port + 2) & vbLf & "LoadX=51200" & vbLf & "LoadY=76800"
    End Function

    ''' <summary>Sends a command as the loader does and waits for the answer, keeping the window running.</summary>
    Private Shared Function Ask(ByVal stream As NetworkStream, ByVal command As String) As String
        ' The command goes out as ASCII with no terminator, and the answer is taken from a single
        ' read into 16 bytes, so it must arrive whole and fit.
        Dim bytes = Encoding.ASCII.GetBytes(command)
        stream.Write(bytes, 0, bytes.Length)
        StageRig.WaitFor(Function() stream.DataAvailable)
        Dim answer(15) As Byte
        Return Encoding.ASCII.GetString(answer, 0, stream.Read(answer, 0, answer.Length))
    End Function

    <Fact>
    Public Sub TheLoaderIsAnsweredPerCommandAndToldWhenTheLoadPositionIsReached()
        ' The TCP port is drawn from 20000 to 39999, and the UDP listener takes port + 2 to match
        ' Loader.
        Dim port = New Random().Next(20000, 40000)
        Using rig As New StageRig(Loader(port) & vbLf & "START_ON_LOAD=True"), done As New UdpClient(port + 2)
            Dim f = rig.Start()
            StageRig.AddPoint(f, "1", "1")
            Dim client As New TcpClient()
            ' Connecting is retried until the window's listener accepts, since it may not be
            ' listening yet.
            StageRig.WaitFor(Function()
                                 Try
                                     client.Connect(IPAddress.Loopback, port)
                                 Catch ex As SocketException
                                 End Try
                                 Return client.Connected
                             End Function)
            Dim stream = client.GetStream()
            ' LOCK disables the move buttons; a command the window does not know is answered BAD.
            Assert.Equal("GOOD", Ask(stream, "LOCK"))
            StageRig.WaitFor(Function() Not f.go0Button.Enabled And Not f.gox0.Enabled)
            Assert.Equal("BAD", Ask(stream, "FOO"))
            Assert.Equal("GOOD", Ask(stream, "UNLOCK"))
            StageRig.WaitFor(Function() f.go0Button.Enabled)
            ' GOHOME here starts the program, and the stage reaches the first point at X 51200.
            Assert.Equal("GOOD", Ask(stream, "GOHOME"))
            StageRig.WaitFor(Function() rig.Configs().runningProgram)
            rig.Settle()
            Assert.Equal(51200, rig.Steps("X"c))
            Assert.Equal("GOOD", Ask(stream, "DEMO"))
            f.StopButton.PerformClick()
            ' LOAD moves to the configured load position, sends DONE by UDP once it is reached,
            ' and leaves the stage locked.
            Assert.Equal("GOOD", Ask(stream, "LOAD"))
            done.Client.ReceiveTimeout = 5000
            Dim from As IPEndPoint = Nothing
            Assert.Equal("DONE", Encoding.ASCII.GetString(done.Receive(from)))
            rig.Settle()
            Assert.Equal({51200L, 76800L}, {rig.Steps("X"c), rig.Steps("Y"c)})
            Assert.True(rig.Configs().locked)
            client.Close()
            ' Once the handler has closed its connection, it can connect again and is answered.
            StageRig.WaitFor(Function() rig.Log().Contains("Lost connection to handler software"))
            StageRig.Pump(1000)
            client = New TcpClient()
            client.Connect(IPAddress.Loopback, port)
            Assert.Equal("GOOD", Ask(client.GetStream(), "UNLOCK"))
            StageRig.WaitFor(Function() f.go0Button.Enabled)
            client.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The load position is taken from where the stage stands after a Yes to the prompt, and with
    ''' MoveLoadPositionAfterProgram checked the stage goes there after the last point and sends
    ''' DONE.
    ''' </summary>
    <Fact>
    Public Sub TheLoadPositionIsSetGoneToAndReachedAfterTheProgram()
        Dim port = New Random().Next(20000, 40000)
        Using rig As New StageRig(Loader(port), "XY", "homed", StageRig.Admin), done As New UdpClient(port + 2)
            Dim f = rig.StartAdmin("OptionsTabPage")
            Assert.True(f.MoveLoadPositionAfterProgram.Checked)
            ' With the loader enabled, automatic program run cannot be switched on.
            Assert.False(f.AutoRunProgramCheckBox.Enabled)
            f.controller.movePoint(128000, 102400)
            rig.Settle()
            Using New Dialogs(Dialogs.Press("Yes"))
                f.SetLoadPositionButton.PerformClick()
            End Using
            Assert.Equal({128000, 102400}, {rig.Configs().loadPositionX, rig.Configs().loadPositionY})
            f.TabControl1.SelectedTab = f.MoveTabPage
            StageRig.AddPoint(f, "1", "1")
            f.RunProgramButton.PerformClick()
            rig.Settle()
            Assert.Equal(51200, rig.Steps("X"c))
            ' Next past the only point ends the program and takes the stage to the load position.
            f.NextButton.PerformClick()
            rig.Settle()
            Assert.Equal({128000L, 102400L}, {rig.Steps("X"c), rig.Steps("Y"c)})
            done.Client.ReceiveTimeout = 5000
            Dim from As IPEndPoint = Nothing
            Assert.Equal("DONE", Encoding.ASCII.GetString(done.Receive(from)))
            ' Moving away first shows that GoLoadPositionButton alone brings X back to 128000.
            f.controller.movePoint(0, 0)
            f.GoLoadPositionButton.PerformClick()
            rig.Settle()
            Assert.Equal(128000, rig.Steps("X"c))
        End Using
    End Sub

    ''' <summary>
    ''' While the operator window is open the main window is hidden; a locked stage does not run,
    ''' Stop leaves P1 at 0 on X, and closing shows the main window again.
    ''' </summary>
    <Fact>
    Public Sub TheOperatorWindowRunsAndStopsTheProgramWhileTheMainWindowIsHidden()
        Using rig As New StageRig(StageRig.Straight & "ENABLE_OPERATOR_INTERFACE=True" & vbLf & "AutoMoveNextPosition=True" & vbLf & "AutoMoveNextPositionInterval=1")
            Dim f = rig.Start()
            StageRig.AddPoint(f, "1", "1")
            StageRig.AddPoint(f, "2", "1")
            Dim seen As New List(Of String)
            Using New Dialogs(Sub(oi)
                                  seen.Add("main visible: " & f.Visible)
                                  rig.Configs().locked = True
                                  Dialogs.Click(oi, "Run Program")
                                  seen.Add("locked runs: " & rig.Configs().runningProgram)
                                  rig.Configs().locked = False
                                  Dialogs.Click(oi, "Run Program")
                                  ' Point 2 lies at X 76800, 25600 steps past point 1 at 51200, so
                                  ' reaching it shows the program moved on by itself.
                                  StageRig.WaitFor(Function() rig.Steps("X"c) = 76800)
                                  Dialogs.Click(oi, "Stop")
                                  seen.Add("P1 after stop: " & f.controller.GetVariable("P1", "X"c))
                                  Dialogs.Click(oi, "Close")
                              End Sub)
                f.LaunchOperatorInterfaceButton.PerformClick()
            End Using
            Assert.Equal({"main visible: False", "locked runs: False", "P1 after stop: 0"}, seen)
            Assert.True(f.Visible)
        End Using
    End Sub
End Class
