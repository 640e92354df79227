' Links the form to an outside handler process over local sockets. runSocket loops on a background
' thread, accepts one TCP client on the loopback port and feeds its text to ReadFromSocket, which
' turns each space-separated word into a lock or stage action and answers GOOD or BAD. runWriter,
' on another thread, sends a UDP "DONE" datagram whenever configs.needToSendDone is raised. The
' threads and the UI share the connection, client and stream fields and the flags in configs, and
' control changes reach the UI thread through BeginInvoke. On closing, the form raises
' configs.shutdown, closes the sockets to unblock the reader and waits on each thread's shutdown
' flag before finishing the controller.
Imports System.Threading
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Net

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The socket threads and the UI both use this controller, including for every log line written
    ''' here.
    ''' </summary>
    Public WithEvents controller As StageController2or3

    ''' <summary>
    ''' Replaces any previous listener and client, then blocks until one handler connects; on
    ''' failure it only logs, so the caller sees whatever stream is left and retries.
    ''' </summary>
    Private Sub acceptSocketConnections()
        If Not connection Is Nothing Then
            connection.Stop()
        End If
        If Not client Is Nothing Then
            client.Close()
        End If
        connection = Nothing
        client = Nothing

        Try
            ' The listener binds to loopback only, so only processes on this machine can connect.
            connection = New TcpListener(IPAddress.Loopback, configs.IPPortNumber)
            connection.Start()
            client = connection.AcceptTcpClient()
            stream = client.GetStream()
            ' If no data arrives within 50 seconds, Read throws an IOException, the Catch in
            ' ReadFromSocket drops the stream, and runSocket waits for a fresh connection.
            stream.ReadTimeout = 50000
        Catch ex As System.Exception
            controller.log("Socket connection exception: " + ex.Message)
            controller.log(ex.StackTrace)
        End Try
    End Sub

    Private Sub ReadFromSocket()
        ' Does nothing until a connection exists, so runSocket can call it on every pass.
        If Not (connection Is Nothing) And Not (client Is Nothing) And Not (stream Is Nothing) Then
            Try
                ' VB array bounds are inclusive, so this buffer holds 257 bytes; a single Read
                ' returns at most that many.
                Dim bytes(256) As Byte
                Dim i As Integer = stream.Read(bytes, 0, bytes.Length)
                If i <> 0 Then
                    Dim goodcommand As Boolean = True
                    Dim data As String
                    Dim returndata As Byte()
                    data = System.Text.Encoding.ASCII.GetString(bytes, 0, i)
                    ' Several commands may come in one read, e.g. "LOCK GOHOME", and each piece
                    ' from the split gets its own reply.
                    For Each command As String In data.Split(" "c)
                        command = command.Trim()
                        If (Not command = "") Then
                            controller.log("Message from handler: " + command)
                            Try
                                ' based on the string send different commands
                                If command = "LOCK" Then
                                    configs.locked = True
                                    ' This runs on the reader thread, so the control changes are
                                    ' queued to the UI thread through a control's BeginInvoke
                                    ' rather than made directly.
                                    go0Button.BeginInvoke(New Action(Of Boolean)(AddressOf allowMovement), False)

                                ElseIf command = "UNLOCK" Then
                                    configs.locked = False
                                    ' locked is cleared first because allowMovement combines its
                                    ' argument with Not configs.locked.
                                    go0Button.BeginInvoke(New Action(Of Boolean)(AddressOf allowMovement), True)
                                ElseIf command = "GOHOME" Then
                                    ' When StartProgramOnLoad is set, the stage program is started
                                    ' on the UI thread unless one is already running; otherwise
                                    ' homing goes straight to the controller from this thread.
                                    If configs.StartProgramOnLoad Then
                                        If Not configs.runningProgram Then
                                            go0Button.BeginInvoke(New Action(Of Boolean)(AddressOf startStageProgram), True)
                                        End If
                                    Else
                                        controller.gohome()
                                    End If

                                ElseIf command = "DEMO" Then
                                    ' Floor(Rnd*7) is 0 to 6, so numberOfPoints is 1 to 7 and the
                                    ' inclusive loop queues 2 to 8 moves; e.g. Rnd 0.5 gives 3+1 =
                                    ' 4, so 5 moves.
                                    Dim numberOfPoints As Integer = CInt(Math.Floor(Rnd() * 7)) + 1
                                    For n As Integer = 0 To numberOfPoints
                                        controller.movePoint(CInt(Rnd() * configs.maxx), CInt(Rnd() * configs.maxy))
                                        controller.addsleep(1500)
                                    Next
                                    Dim oThread As Thread
                                    ' Waiting for the demo on its own thread keeps this reader
                                    ' free to answer further commands.
                                    oThread = New Thread(AddressOf checkIfFinished)
                                    oThread.Start()
                                ElseIf command = "LOAD" Then
                                    GoToLoadPosition()
                                Else
                                    goodcommand = False
                                End If
                            Catch ex As System.Exception
                                goodcommand = False
                                controller.log(ex.StackTrace)
                            End Try
                        End If
                        If goodcommand Then
                            returndata = System.Text.Encoding.ASCII.GetBytes("GOOD")
                        Else
                            returndata = System.Text.Encoding.ASCII.GetBytes("BAD")
                        End If
                        ' Replies carry no separator, so "LOCK UNLOCK" is answered with
                        ' "GOODGOOD".
                        stream.Write(returndata, 0, returndata.Length)
                    Next
                Else
                    ' A read of 0 bytes means the handler closed the connection: the Catch below
                    ' drops the stream so runSocket accepts a new one.
                    Throw New EndOfStreamException("The handler closed the connection.")
                End If
            Catch ex As System.Exception
                controller.log("Lost connection to handler software: " + ex.Message)
                controller.log(ex.StackTrace)
                ' Setting stream to Nothing ends runSocket's inner loop, which then accepts a new
                ' connection.
                stream.Close()
                stream = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reader thread body: accept, then poll reads every 500 ms until the stream is dropped, and
    ''' repeat until shutdown; ReaderThreadShutdown tells Form1_FormClosing when it has exited.
    ''' </summary>
    Private Sub runSocket()
        configs.ReaderThreadShutdown = False
        Try

            While Not configs.shutdown
                acceptSocketConnections()
                While Not stream Is Nothing
                    ReadFromSocket()
                    Thread.Sleep(500)
                End While
                Thread.Sleep(100)
            End While

        Catch ex As System.Exception
            MessageBox.Show("Reader thread terminated unexpectedly: " + ex.Message)
        End Try
        configs.ReaderThreadShutdown = True
    End Sub

    ''' <summary>
    ''' Writer thread body: after a failure, such as the port being taken, it logs, waits a second
    ''' and builds a new UdpClient.
    ''' </summary>
    Private Sub runWriter()
        configs.WriterThreadShutdown = False
        Try
            While Not configs.shutdown
                Try
                    ' This binds to the port just above UDPPortNumber and sends to UDPPortNumber
                    ' itself, e.g. 5000 sends from 5001 to 5000.
                    Dim writerSocket As New UdpClient(configs.UDPPortNumber + 1)
                    Dim returndata As Byte()
                    returndata = System.Text.Encoding.ASCII.GetBytes("DONE")
                    While Not configs.shutdown
                        If configs.needToSendDone Then
                            writerSocket.Send(returndata, returndata.Length, "localhost", configs.UDPPortNumber)
                            ' The flag is cleared after each send, so each time it is raised one
                            ' "DONE" goes out.
                            configs.needToSendDone = False
                        Else
                            Thread.Sleep(100)
                        End If
                    End While

                Catch ex As System.Exception
                    controller.log("Exception on writer thread: " + ex.Message)
                    controller.log(ex.StackTrace)
                    Thread.Sleep(1000)
                End Try
            End While
        Catch ex As System.Exception
            MessageBox.Show("Writer thread terminated unexpectedly: " + ex.Message)
        End Try
        configs.WriterThreadShutdown = True
    End Sub

    Private Sub checkIfFinished()
        controller.wait()
        GoToLoadPosition()
    End Sub

    ''' <summary>
    ''' Must run on the UI thread. A lock always wins, so allowMovement(True) still disables jogging
    ''' while configs.locked is set.
    ''' </summary>
    Public Sub allowMovement(ByVal move As Boolean)
        Dim allowJog = (move And Not configs.locked)
        controller.setJoystickEnabled(allowJog)

        goy0.Enabled = allowJog
        goy1.Enabled = allowJog
        gox0.Enabled = allowJog
        gox1.Enabled = allowJog
        StopButton.Enabled = allowJog
        ForgetButton.Enabled = allowJog
        SetupButton.Enabled = allowJog
        NextButton.Enabled = allowJog
        RunProgramButton.Enabled = allowJog
        RunProgramFromMiddle.Enabled = allowJog
        RehomeStageButton.Enabled = allowJog
        ' Reapplies the current running state so the editing controls also follow the new lock
        ' state.
        setRunningProgram(configs.runningProgram)
    End Sub

    Public Sub setRunningProgram(ByVal running As Boolean)
        configs.runningProgram = running
        ' Editing controls are enabled only when no program is running and the stage is not
        ' locked.
        PointsListBox.Enabled = (Not running) And (Not configs.locked)
        SavePointsButton.Enabled = (Not running) And (Not configs.locked)
        LoadPointsButton.Enabled = (Not running) And (Not configs.locked)
        RecordButton.Enabled = (Not running) And (Not configs.locked)
        NextRecordedButton.Enabled = (Not running) And (Not configs.locked)
        DeleteSelectedPositionButton.Enabled = (Not running) And (Not configs.locked)
        set0Button.Enabled = (Not running) And (Not configs.locked)
        MoveSelectedUpButton.Enabled = (Not running) And (Not configs.locked)
        MoveSelectedDownButton.Enabled = (Not running) And (Not configs.locked)
        AddNewPointButton.Enabled = (Not running) And (Not configs.locked)
        InsertNewPointButton.Enabled = (Not running) And (Not configs.locked)
        go0Button.Enabled = (Not running) And (Not configs.locked)
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        configs.shutdown = True
        If configs.enableLoader Then
            ' Closing the stream and stopping the listener make the reader's blocking Read or
            ' AcceptTcpClient throw, so it can reach its shutdown check.
            If Not stream Is Nothing Then
                stream.Close()
            End If
            If Not connection Is Nothing Then
                connection.Stop()
            End If
            ' The reader gets up to 100 polls of 100 ms (10 s).
            Dim count = 100
            While (Not configs.ReaderThreadShutdown) And count > 0
                configs.shutdown = True
                Thread.Sleep(100)
                count = count - 1
            End While
            If count <= 0 Then
                MessageBox.Show("Failed to shutdown socket reading thread!")
            End If
            ' The writer gets whatever the reader left plus 10 polls, e.g. a reader that took 3 s
            ' leaves 70, giving the writer up to 8 s, and a timed-out reader leaves the writer 1
            ' s.
            count = count + 10
            While (Not configs.WriterThreadShutdown) And count > 0
                configs.shutdown = True
                Thread.Sleep(100)
                count = count - 1
            End While
            If count <= 0 Then
                MessageBox.Show("Failed to shutdown socket writing thread!")
            End If
        End If
        If Not IsNothing(controller) Then
            Try
                ' Exceptions from finish are ignored so that closing always goes ahead.
                controller.finish()
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
