' Drives a two- or three-axis motion stage over a serial port by keeping one text-command queue
' per drive letter and sending those queues from executeCommands. executeCommands interleaves the
' drives one command per pass, waits for moves to end, and handles the SYNC, SLEEP and MX
' pseudo-commands itself. Public methods enqueue commands and then run executeCommands on the
' calling thread, unless async mode is on, in which case a worker thread loop runs it instead. A
' second thread, started by init, queues an empty command every 100 ms so that unsolicited drive
' output is read and brace-wrapped text is raised as MessageFromDrive. sendlock serialises port
' traffic, execlock guards the run and initialisation flags, and initialize_stage must finish
' before any home-position method is used.
Imports System.IO.Ports
Imports System.Threading
Imports System.Windows.Forms
Public Class StageController2or3
    Dim serial As SerialPort
    ''' <summary>
    ''' Order matters: loops visit X, Y, Z in this order, drives(0) receives polling and global
    ''' SLEEP commands, and SendCommand prefixes each command with its drive letter.
    ''' </summary>
    Public drives() As Char = {"X", "Y", "Z"}
    Dim logs As Logger
    ''' <summary>
    ''' TriState per drive. It starts True in init, becomes False when "E" is sent and True when "P1
    ''' = P1 + 1" is sent; stopAll reads it to decide whether to decrement P1.
    ''' </summary>
    Dim ProgramRunning As Hashtable 'used to indicate whether the drive is performing a move
    ''' <summary>
    ''' Flipped by every command starting with "PG". While set, queued motion commands do not mark
    ''' the drive as moving, and SendCommand does not pass replies to findstring.
    ''' </summary>
    Dim ProgramMode As Hashtable 'used to indicate where i am in the program
    ''' <summary>
    ''' Set by setAsyncMode. When True, public methods only enqueue, and executeCommands returns at
    ''' once unless the worker calls it as master.
    ''' </summary>
    Dim threadActive As Boolean 'used to indicate whether the process is executing in a thread or if it is executing in the calling program
    ''' <summary>
    ''' Cleared while executeCommandsUntilKilled loops; finish polls it before closing the port.
    ''' </summary>
    Dim finished As Boolean 'used to indicate whether i have successfully shut the thread off
    ''' <summary>
    ''' Set by stopAll. A running executeCommands then clears every queue and ends after its current
    ''' pass; each new run resets it.
    ''' </summary>
    Dim stopexecuting As Boolean
    ''' <summary>
    ''' Keyed by drive Char. Each value is a Queue.Synchronized wrapper created in init.
    ''' </summary>
    Dim commandQueues As Hashtable
    ''' <summary>
    ''' Holds unmatched text that starts at or before a "{" until the matching "}" arrives (see
    ''' findstring). It is Nothing until init assigns "", and SendCommand and getvar test for that.
    ''' </summary>
    Dim driveOutput As String 'stuff that comes back from the drives when changing settings using the setup dialog
    Dim driveOutputChecking As Boolean 'used to indicate whether i need to keep looking for drive output
    Dim execlock As Object
    Dim sendlock As Object
    ''' <summary>
    ''' Only one executeCommands run may hold this; other callers sleep in 20 ms steps until it
    ''' clears.
    ''' </summary>
    Dim commandsExecuting As Boolean
    ''' <summary>
    ''' Matched by prefix, so "MA 500" and "SL 2000" mark the drive as moving, while "SL 0" and "MR
    ''' 0" are excluded in executeCommands.
    ''' </summary>
    Dim motionCommands() As String = {"HI", "HM", "MA", "MR", "SL"} ' These are the commands used by executecommands to know when to wait for the move to complete.
    Dim configs As Configuration
    ''' <summary>
    ''' 1 when metric is in use, 25.4 otherwise; it scales StepsPerMM in conversions and in moveMM.
    ''' </summary>
    Dim stepMultiplier As Decimal
    Public initialized As Boolean
    ''' <summary>
    ''' Incremented by SendCommand each time a reply does not end in a prompt within its wait
    ''' budget.
    ''' </summary>
    Public timeoutcounter As Integer
    ''' <summary>
    ''' Carries the text found between "{" and "}" in drive output.
    ''' </summary>
    Event MessageFromDrive(ByVal message As String)

    ''' <summary>
    ''' configs.oldStyle is False when the I10 probe in init got a reply. In that case the joystick
    ''' program from writeJoystickProgram compares P1 with 1000, so enabling sets P1 to 1000 and
    ''' disabling lowers it. Otherwise the drives' SU label is run or stopped with "E". Commands
    ''' added only with addCommand wait for the next executeCommands run.
    ''' </summary>
    Public Sub setJoystickEnabled(ByVal enabled As Boolean)
        If configs.oldStyle = False Then
            If enabled = True Then
                SetVariable("P1", "1000", "X")
                SetVariable("P1", "1000", "Y")
            Else
                SetVariable("P1", "P1 - 1", "X")
                SetVariable("P1", "P1 - 1", "Y")
                addCommand("SL 0", "X")
                addCommand("SL 0", "Y")
            End If
        Else
            If enabled = True Then
                addCommand("EX SU", "X")
                addCommand("EX SU", "Y")
                addCommand("EX SU", "Z")
            Else

                addCommand("E", "X")
                addCommand("E", "Y")
                addCommand("E", "Z")
                addCommand("SL 0", "X")
                addCommand("SL 0", "Y")
                addCommand("SL 0", "Z")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches to async mode so the worker sends the three homing sequences while this thread
    ''' keeps reading LM. It then returns to sync mode if that was the earlier mode and calls
    ''' executeCommands, which first waits while another run holds commandsExecuting. initialized is
    ''' set only after that, so sethome and gohome throw until then.
    ''' </summary>
    Public Sub initialize_stage(ByVal slowHomeSpeed As UInteger)
        SyncLock execlock
            initialized = False
        End SyncLock
        Dim wasAsync As Boolean = threadActive
        setAsyncMode(True)
        ' The current LM values are read before the sequences overwrite LM with 1. Each sequence
        ' ends by restoring them.
        Dim xlm As String = getvar("LM", "X")
        Dim ylm As String = getvar("LM", "Y")

        ' Each SL with a non-zero speed is a motion command, so executeCommands holds the next
        ' line until the axis stops. For example, with hm=2000 and slowHomeSpeed=200, X runs "SL
        ' -2000", backs off by LimitSwitchBuffer, runs "SL -200", sets P=0, then repeats in the
        ' positive direction. The brace-wrapped PR text is later raised through findstring as
        ' MessageFromDrive.
        command({"E", "VA II", "PR ER", "LM=1", "VM=" & configs.vm.ToString, "A=" & configs.A.ToString, "D=" & configs.D.ToString, "SL -" & configs.hm.ToString, "PR ER", "MR " & configs.LimitSwitchBuffer.ToString, "SL -" & slowHomeSpeed.ToString, "MR " & configs.LimitSwitchBuffer.ToString, "P=0", "SL " & configs.hm.ToString, "PR ER", "MR -" & configs.LimitSwitchBuffer.ToString, "SL " & slowHomeSpeed.ToString, "MR -" & configs.LimitSwitchBuffer.ToString, "PR ""{XMAX=""" & ",P,""}""", "LM=" & xlm, "EX SU"}, "X")
        command({"E", "VA II", "PR ER", "LM=1", "VM=" & configs.vm.ToString, "A=" & configs.A.ToString, "D=" & configs.D.ToString, "SL -" & configs.hm.ToString, "PR ER", "MR " & configs.LimitSwitchBuffer.ToString, "SL -" & slowHomeSpeed.ToString, "MR " & configs.LimitSwitchBuffer.ToString, "P=0", "SL " & configs.hm.ToString, "PR ER", "MR -" & configs.LimitSwitchBuffer.ToString, "SL " & slowHomeSpeed.ToString, "MR -" & configs.LimitSwitchBuffer.ToString, "PR ""{YMAX=""" & ",P,""}""", "LM=" & ylm, "EX SU"}, "Y")
        If configs.stageHasZ Then
            Dim zlm As String = getvar("LM", "Z")
            ' Z homes only toward the negative side and sets P=0. It does not measure or report a
            ' maximum.
            command({"E", "VA II", "PR ER", "LM=1", "VM=" & configs.vmZ.ToString, "A=" & configs.AZ.ToString, "D=" & configs.DZ.ToString, "SL -" & configs.hmZ.ToString, "PR ER", "MR " & configs.LimitSwitchBuffer.ToString, "SL -" & slowHomeSpeed.ToString, "MR " & configs.LimitSwitchBuffer.ToString, "P=0", "LM=" & zlm, "EX SU"}, "Z")
        End If
        If Not wasAsync Then setAsyncMode(False)
        executeCommands()
        SyncLock execlock
            initialized = True
        End SyncLock
        ' These run after initialized is True. In sync mode each SetVariable call sends its
        ' command at once.
        SetVariable("II", "1", "X")
        SetVariable("II", "1", "Y")
        If configs.stageHasZ Then SetVariable("II", "1", "Z")
    End Sub

    ''' <summary>
    ''' The getter compares stepMultiplier with exactly 1, so any other value reads as not metric.
    ''' </summary>
    Public Property useMetric() As Boolean
        Get
            If stepMultiplier = 1 Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                stepMultiplier = 1
            Else
                stepMultiplier = 25.4D
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived from StepsPerMM. For example, StepsPerMM 2560 gives 51200/2560 = 20. Setting 30
    ''' stores Math.Round(1706.67) = 1707.
    ''' </summary>
    Public Property MMPerRevolution() As Double
        Get
            Return 51200 / configs.StepsPerMM
        End Get
        Set(ByVal value As Double)
            configs.StepsPerMM = Math.Round(51200 / value)
        End Set
    End Property

    ''' <summary>
    ''' Reciprocal of MMPerRevolution on the same StepsPerMM. For example, 0.05 stores 0.05*51200 =
    ''' 2560, and StepsPerMM 2560 reads back as 0.05.
    ''' </summary>
    Public Property RevsPerMM() As Double
        Get
            Return configs.StepsPerMM / 51200
        End Get
        Set(ByVal value As Double)
            configs.StepsPerMM = Math.Round(value * 51200)
        End Set
    End Property

    Public Property MMPerRevolutionZ() As Double
        Get
            Return 51200 / configs.StepsPerMMZ
        End Get
        Set(ByVal value As Double)
            configs.StepsPerMMZ = Math.Round(51200 / value)
        End Set
    End Property

    Public Property RevsPerMMZ() As Double
        Get
            Return configs.StepsPerMMZ / 51200
        End Get
        Set(ByVal value As Double)
            configs.StepsPerMMZ = Math.Round(value * 51200)
        End Set
    End Property

    ''' <summary>
    ''' Steps per user unit, logged on every call. For example, StepsPerMM 2560 in inch mode gives
    ''' 2560*25.4 = 65024.
    ''' </summary>
    Public Function getStepConversionFactor() As Decimal
        log("conversion: " & (configs.StepsPerMM * stepMultiplier).ToString)
        Return configs.StepsPerMM * stepMultiplier
    End Function

    Public Function getStepConversionFactorZ() As Decimal
        log("conversionz: " & (configs.StepsPerMMZ * stepMultiplier).ToString)
        Return configs.StepsPerMMZ * stepMultiplier
    End Function

    ''' <summary>
    ''' Position relative to the stored home offset. Long.Parse throws if the drive reply is not a
    ''' plain integer after trimming.
    ''' </summary>
    Public Function getXPos() As Long
        Return Long.Parse(GetVariable("P", "X")) - configs.offsetx
    End Function

    Public Function getYPos() As Long
        Return Long.Parse(GetVariable("P", "Y")) - configs.offsety
    End Function

    ''' <summary>
    ''' Z is reported with its sign flipped. For example, P=-300 with offsetz=-100 gives
    ''' (-300+100)*-1 = 200.
    ''' </summary>
    Public Function getZPos() As Long
        Return (Long.Parse(GetVariable("P", "Z")) - configs.offsetz) * -1
    End Function

    ''' <summary>
    ''' Stores the current raw drive positions as the home offsets. The string replies are converted
    ''' implicitly to the offset fields' type.
    ''' </summary>
    Public Sub sethome()
        Dim inited As Boolean
        SyncLock execlock
            inited = initialized
        End SyncLock
        If inited Then
            configs.offsetx = GetVariable("P", "X")
            configs.offsety = GetVariable("P", "Y")
        Else
            Throw New InvalidOperationException("Must call initialize_stage before setting home position.")
        End If
    End Sub

    Public Sub sethomez()
        Dim inited As Boolean
        SyncLock execlock
            inited = initialized
        End SyncLock
        If inited Then
            configs.offsetz = GetVariable("P", "Z")
        Else
            Throw New InvalidOperationException("Must call initialize_stage before setting home position.")
        End If
    End Sub

    ''' <summary>
    ''' z is stored negated, matching the flipped Z sign used by getZPos and getZHome.
    ''' </summary>
    Public Sub sethome(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer)
        Dim inited As Boolean
        SyncLock execlock
            inited = initialized
        End SyncLock
        If inited Then
            configs.offsetx = x
            configs.offsety = y
            configs.offsetz = z * -1
        Else
            Throw New InvalidOperationException("Must call initialize_stage before setting home position.")
        End If
    End Sub

    Public Function getXHome() As Integer
        Return configs.offsetx
    End Function

    Public Function getYHome() As Integer
        Return configs.offsety
    End Function

    Public Function getZHome() As Integer
        Return configs.offsetz * -1
    End Function

    ''' <summary>
    ''' Z moves first, and the SYNC placed after it in every queue keeps X and Y from starting until
    ''' Z's move has ended. Targets are clamped by addmovedriveto.
    ''' </summary>
    Public Sub gohome()
        Dim inited As Boolean
        SyncLock execlock
            inited = initialized
        End SyncLock
        If inited Then
            If configs.stageHasZ Then
                addmovedriveto(configs.offsetz, "Z")
                addsync()
            End If
            addmovedriveto(configs.offsetx, "X")
            addmovedriveto(configs.offsety, "Y")
            If Not threadActive Then executeCommands()
        Else
            Throw New InvalidOperationException("Must call initialize_stage before moving to home position.")
        End If
    End Sub

    'Some functions for moving the stage.
    Public Sub moveMM(ByVal distance As Double, ByVal direction As Boolean, ByVal drive As Char)
        Dim dist As Integer
        If drive = "Z" Then
            dist = distance * (configs.StepsPerMMZ * stepMultiplier) * -1
        Else
            dist = distance * (configs.StepsPerMM * stepMultiplier)
        End If

        If direction = False Then dist = 0 - dist
        movedrive(dist, drive)
    End Sub


    ''' <summary>
    ''' Absolute targets in drive steps, clamped by addmovedriveto. X and Y are queued on separate
    ''' drives, so they move together.
    ''' </summary>
    Public Sub movePoint(ByVal x As Integer, ByVal y As Integer)
        addmovedriveto(x, "X")
        addmovedriveto(y, "Y")
        If Not threadActive Then executeCommands()
    End Sub

    ''' <summary>
    ''' With moveZup set, Z first lifts through MX, then X and Y wait at a SYNC, and Z waits at a
    ''' second SYNC until X and Y have stopped before it moves to -z.
    ''' </summary>
    Public Sub movePoint(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer)
        If configs.moveZup Then
            ' For example, moveZupDistance 500 and z=-800 queue "MX -500 800". With Z at P=1000,
            ' executeCommands sends "MA 300", the lower of 1000-500 and 800-500.
            addMX(configs.moveZupDistance * -1, z * -1, "Z")
            addsync()
        End If
        addmovedriveto(x, "X")
        addmovedriveto(y, "Y")
        If configs.moveZup Then addsync()
        addmovedriveto(z * -1, "Z")
        If Not threadActive Then executeCommands()
    End Sub

    ''' <summary>
    ''' Z moves relatively, down by moveZupDistance and back up afterwards. The last SYNC holds all
    ''' drives until Z has returned.
    ''' </summary>
    Public Sub movePointFromOffset(ByVal x As Integer, ByVal y As Integer)
        If configs.stageHasZ Then
            If configs.moveZup Then
                addmovedrive(configs.moveZupDistance * -1, "Z")
                addsync()
            End If
        End If
        addmovedriveto(x + configs.offsetx, "X")
        addmovedriveto(y + configs.offsety, "Y")
        If configs.stageHasZ Then
            If configs.moveZup Then
                addmovedrive(configs.moveZupDistance, "Z")
                addsync()
            End If
        End If
        If Not threadActive Then executeCommands()
    End Sub

    ''' <summary>
    ''' Same sequence as movePoint with three coordinates, but each target adds the stored offset.
    ''' Z's target is -z + offsetz, so z=-200 with offsetz=300 gives 500.
    ''' </summary>
    Public Sub movePointFromOffset(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer)
        If configs.moveZup Then
            addMX(configs.moveZupDistance * -1, z * -1 + configs.offsetz, "Z")
            addsync()
        End If
        addmovedriveto(x + configs.offsetx, "X")
        addmovedriveto(y + configs.offsety, "Y")
        If configs.moveZup Then addsync()
        addmovedriveto(z * -1 + configs.offsetz, "Z")
        If Not threadActive Then executeCommands()
    End Sub

    '' <summary>
    '' Writes a driver program that uses the joystick at the specified speeds
    '' </summary>
    '' <param name="drive">drive to write the program to.</param>
    '' <param name="joystickSlow">joystick low speed (SL) for fine jogging</param>
    '' <param name="joystickMedium">joystick Medium speed (SL) for normal  jogging</param>
    '' <param name="joystickFast">joystick High speed (SL) for quick movement to position</param>
    Public Sub writeJoystickProgram(ByVal drive As Char, ByVal joystickSlow As String, ByVal joystickMedium As String, ByVal joystickFast As String)
        Dim previousII As String = getvar("II", drive)
        Dim fst As String 'fast acceleration
        Dim mainacc As String ' main acceleration
        fst = "512"
        mainacc = "35"
        ' The X program has extra lines that sample I10 and print {B1=0} or {B1=1}; brace-wrapped
        ' output like this reaches callers through findstring as MessageFromDrive. The Y/Z variant
        ' omits them and uses different labels and PV values.
        Dim JoystickProgram() As String
        If drive = "X" Then
            JoystickProgram = {"E", "CP", "S1=2,1", "S2=3,1", "S3=0,0", "S4=0,0", "S9=0,0", "S10=0,0", "S11=0,0", "S5 = 9", "Hc = 5", "VA P1", "VA II", "R4=" & mainacc, "VA R5", "VA R6", "R2=" & fst, "VA N1", "VA N2", "VA N3", "VA BB", "N1 = " & joystickSlow, "N2 = " & joystickMedium, "N3 = " & joystickFast, "PG 1", "LB SU", "BB = I10", "P1 = 1000", "LB ZZ", "BR B1, I10 = 1", "BR X1, BB = 0", "PR ""{B1=0}""", "BB = 0", "BR X1", "LB B1", "BR X1, BB = 1", "PR ""{B1=1}""", "BB = 1", "LB X1", "H 5", "BR ZZ, P1 < 1000", "BR Z2, I4=0", "BR Z1, I3=0", "R6 = N1", "BR Z3", "LB Z1", "R6 = N2", "BR Z3", "LB Z2", "R6 = N3", "LB Z3", "R1 = I5", "CL ab", "SL R3", "H 5", "BR ZZ", "LB ab", "R1 = R1 - R2", "R5 = R1", "BR A8, R1 > 0", "R5 = R1 * -1", "LB A8", "BR A9, R5 < R4", "R3 = R1 * R6", "RT", "LB A9", "R3 = 0", "RT", "E", "PG", "PV=28", "II=0", "PR ER", "S", "EX SU"}
        Else
            JoystickProgram = {"E", "CP", "S1=2,1", "S2=3,1", "S3=0,0", "S4=0,0", "S5 = 9", "Hc = 0", "VA P1", "VA II", "R4=" & mainacc, "VA R5", "VA R6", "R2=" & fst, "VA N1", "VA N2", "VA N3", "N1 = " & joystickSlow, "N2 = " & joystickMedium, "N3 = " & joystickFast, "PG 1", "LB SU", "P1 = 1000", "LB ZZ", "H 5", "BR ZZ, P1 < 1000", "BR Z2, I4=0", "BR Z1, I3=0", "R6 = N1", "BR Z3", "LB Z1", "R6 = N2", "BR Z3", "LB Z2", "R6 = N3", "LB Z3", "R1 = I5", "CL ab", "SL R3", "H 5", "BR ZZ", "LB ab", "R1 = R1 - R2", "R5 = R1", "BR A0, R1 > 0", "R5 = R1 * -1", "LB A0", "BR A2, R5 < R4", "R3 = R1 * R6", "RT", "LB A2", "R3 = 0", "RT", "E", "PG", "PV=29", "II=0", "PR ER", "S", "EX SU"}
        End If
        ' The "PG 1" and "PG" entries toggle ProgramMode, so lines between them never mark the
        ' drive as moving. "CP", "PG" and "S" get the longer 200-step reply wait.
        addCommands(JoystickProgram, drive)
        If threadActive = False Then executeCommands()
        ' A reply of zero or one character skips the restore.
        If Not previousII Is Nothing Then
            If previousII.Length > 1 Then
                SetVariable("II", previousII, drive)
            End If
        End If
    End Sub

    Public Sub log(ByVal message As String)
        logs.log(message)
    End Sub

    Public Sub log(ByVal message As String, ByVal time As DateTime)
        logs.log(message, time)
    End Sub

    ''' <summary>
    ''' Assembles brace-delimited messages across serial reads. With an empty buffer,
    ''' "abc{XMAX=1200}rest" raises "XMAX=1200" and keeps "rest". "{XMAX=" alone is stored, and a
    ''' later "1200}" completes it. A buffer without "{" is dropped on the next non-empty text, and
    ''' an unclosed "{" with more than 20 characters after it is trimmed to the text after the "{".
    ''' Only the first pair in each call is raised.
    ''' </summary>
    Private Sub findstring(ByVal text As String)
        Dim msg As String = Nothing
        If driveOutput.Equals("") Then
            If Not text.Equals("") Then
                If text.Contains("{") Then
                    If Not text.Contains("}") Then
                        driveOutput = text
                    Else
                        msg = text.Substring(text.IndexOf("{") + 1, text.IndexOf("}", text.IndexOf("{")) - text.IndexOf("{") - 1)
                        driveOutput = text.Substring(text.IndexOf("}", text.IndexOf("{")) + 1)
                    End If
                End If
            End If
        Else
            If Not text.Equals("") Then
                driveOutput = driveOutput & text
                If driveOutput.Contains("{") Then
                    If driveOutput.Contains("}") Then
                        msg = driveOutput.Substring(driveOutput.IndexOf("{") + 1, driveOutput.IndexOf("}", driveOutput.IndexOf("{")) - driveOutput.IndexOf("{") - 1)
                        driveOutput = driveOutput.Substring(driveOutput.IndexOf("}", driveOutput.IndexOf("{")) + 1)
                    Else
                        If driveOutput.Length > driveOutput.IndexOf("{") + 20 Then
                            driveOutput = driveOutput.Substring(driveOutput.IndexOf("{") + 1)
                        End If
                    End If
                Else
                    driveOutput = ""
                End If
            End If
        End If
        If Not msg Is Nothing Then
            RaiseEvent MessageFromDrive(msg)
        End If
    End Sub


    ''' <summary>
    ''' An empty command only drains whatever the port has buffered into findstring; checkForOutput
    ''' uses this for polling. Otherwise it writes a line feed, then the drive letter and command.
    ''' It reads until the reply ends in a line feed plus "&gt;" or "?", or until timeout rounds of
    ''' 3 ms sleeps have passed (about 60 ms by default).
    ''' </summary>
    Private Function SendCommand(ByVal command As String, ByVal drive As Char, Optional ByVal timeout As Integer = 20) As String
        Dim ret As String
        If command.Equals("") Then
            SyncLock sendlock
                Dim reply As String = serial.ReadExisting()
                findstring(reply)
                ret = reply
            End SyncLock
            Return ret
        Else
            SyncLock sendlock
                serial.Write(vbLf)
                serial.Write(drive.ToString() + command + vbLf)
                Dim reply As String = serial.ReadExisting()
                Dim ctr As Integer = 0
                While Not ((reply.EndsWith(vbLf + ">")) Or reply.EndsWith(vbLf + "?")) And ctr < timeout
                    Thread.Sleep(3)
                    reply = reply + serial.ReadExisting
                    ctr = ctr + 1
                End While
                ' During init driveOutput is still Nothing, so probe replies come back raw,
                ' unlogged and unparsed.
                If driveOutput Is Nothing Then
                    Return reply
                End If
                If ctr >= timeout Then
                    logs.log("Timed out waiting for a response.")
                    timeoutcounter = timeoutcounter + 1
                End If
                logs.log("Received response: " & reply)
                If Not ProgramMode.Item(drive) Then findstring(reply)
                ret = reply

                ' Only these exact strings update ProgramRunning; other commands leave it
                ' unchanged.
                If command.Equals("E") Then
                    ProgramRunning.Item(drive) = TriState.False
                ElseIf command.Equals("P1 = P1 + 1") Then
                    ProgramRunning.Item(drive) = TriState.True
                End If
            End SyncLock
        End If
        Return ret
    End Function

    'This function gets the variable from the drive and returns it
    'Parameters: variable - this is the variable name you want
    '            drive - this is the drive controller you want to get this from (X, Y or Z)
    Private Function getvar(ByVal variable As String, ByVal drive As Char, Optional ByVal timeout As Integer = 20) As String
        Dim ctr As Integer = 0
        Dim ret As String = ""
        ' Before init sets driveOutput, only one attempt is made and the raw reply is returned.
        If driveOutput Is Nothing Then ctr = 4
        SyncLock sendlock
            While ctr < 5
                Try
                    Dim msg As String = SendCommand("PR " & variable, drive, timeout)
                    If driveOutput Is Nothing Then
                        ret = msg
                        Return ret
                    End If
                    If msg.EndsWith(vbLf) Then msg = msg.Remove(msg.Length - 1)
                    If msg.EndsWith(">") Or msg.EndsWith("?") Then msg = msg.Remove(msg.Length - 1)
                    If msg.EndsWith(vbLf) Then msg = msg.Remove(msg.Length - 1)
                    ret = msg.Remove(0, msg.LastIndexOf(variable) + variable.Length)
                    ctr = 5
                Catch ex As Exception
                    ctr = ctr + 1
                    If ctr > 4 Then Throw ex
                End Try
            End While
        End SyncLock
        Return ret
    End Function

    ''' <summary>
    ''' Trims the leading line feed and spaces left by getvar.
    ''' </summary>
    Public Function GetVariable(ByVal variable As String, ByVal drive As Char) As String
        Return getvar(variable, drive).Trim
    End Function

    ''' <summary>
    ''' Empty or Nothing values are ignored. Otherwise the assignment is queued and, in sync mode,
    ''' sent at once.
    ''' </summary>
    Public Sub SetVariable(ByVal variable As String, ByVal value As String, ByVal drive As Char)
        If Not value Is Nothing And value <> "" Then
            Dim command As String = variable + "=" + value
            addCommand(command, drive)
            If threadActive = False Then executeCommands()
        End If
    End Sub

    ''' <summary>
    ''' The reply is judged only by which digits appear. Only "0" means stopped, only "1" means
    ''' moving, and both or neither throw, which executeCommands catches and counts.
    ''' </summary>
    Public Function IsMotorMoving(ByVal drive As Char) As Boolean
        Dim mv As String = getvar("MV", drive)
        If InStr(mv, "0") <> 0 And InStr(mv, "1") = 0 Then
            Return False
        ElseIf InStr(mv, "1") <> 0 And InStr(mv, "0") = 0 Then
            Return True
        Else
            Throw New Exception("cant tell if moving - responded " & mv)
        End If
    End Function

    ''' <summary>
    ''' Runs on its own thread for the object's lifetime. In sync mode it runs the empty poll
    ''' command itself through executeCommands; in async mode the worker sends it. On any exception
    ''' it clears the run flags and closes the port. On exit it clears driveOutputChecking.
    ''' </summary>
    Private Sub checkForOutput()
        Try
            While driveOutputChecking
                addCommand("", drives(0))
                If threadActive = False Then executeCommands()
                Thread.Sleep(100)
            End While
        Catch e As Exception
            SyncLock execlock
                commandsExecuting = False
            End SyncLock
            threadActive = False
            If serial.IsOpen Then serial.Close()
        End Try
        driveOutputChecking = False
    End Sub

    '' <summary>
    '' Sets up the stage.
    '' </summary>
    '' <param name="portname">Name of the port that the stage is attached to.</param>
    Public Sub New(ByVal portname As String, ByVal logFileName As String, ByVal config As Configuration, ByVal log As Logger)
        init(portname, logFileName, config, log)
    End Sub

    Public Sub New(ByVal portname As String, ByVal config As Configuration, ByVal log As Logger)
        init(portname, "StageLogs.txt", config, log)
    End Sub

    Public Sub New(ByVal config As Configuration, ByVal log As Logger)
        init("COM3", "StageLogs.txt", config, log)
    End Sub

    ''' <summary>
    ''' The hashtables and queues are created before the probes, because getvar reaches SendCommand,
    ''' which reads ProgramMode. driveOutput is set to "" only after the probes.
    ''' </summary>
    Private Sub init(ByVal portname As String, ByVal logFileName As String, ByVal config As Configuration, ByVal log As Logger)
        configs = config
        'Open the serial port
        serial = New SerialPort(portname, 9600)
        serial.Open()
        serial.NewLine = vbLf
        'This is just some boring initialization of variables
        ProgramRunning = New Hashtable
        ProgramMode = New Hashtable
        sendlock = New Object
        execlock = New Object
        commandQueues = New Hashtable
        logs = log
        threadActive = False
        finished = True
        'For each drive (X, Y and Z)
        For Each drive As Char In drives
            ' Starting as True means the first stopAll also sends "P1 = P1 - 1".
            ProgramRunning(drive) = TriState.True
            ProgramMode(drive) = TriState.False
            commandQueues(drive) = Queue.Synchronized(New Queue)
        Next
        ' The probes decide the mode. Any non-empty I10 reply from X selects the newer joystick
        ' handling, and any non-empty DN reply from Z marks a Z axis. A failed probe keeps the
        ' default.
        configs.oldStyle = True
        Try
            Dim str As String = getvar("I10", "X")
            If Not str = "" Then configs.oldStyle = False
        Catch ex As Exception
        End Try
        configs.stageHasZ = False
        Try
            Dim str2 As String = getvar("DN", "Z")
            If Not str2 = "" Then configs.stageHasZ = True
        Catch ex As Exception
        End Try
        'THis is empty, right now
        driveOutput = ""
        stepMultiplier = 1
        initialized = False
        timeoutcounter = 0
        sendlock = New Object
        execlock = New Object
        'Start the check thread.
        driveOutputChecking = True
        Dim executionthread As Thread
        executionthread = New Thread(AddressOf checkForOutput)
        executionthread.Start()
    End Sub

    '' <summary>
    '' Stops all communication with Stage
    '' </summary>
    Public Sub finish()
        threadActive = False
        Try
            executeCommands()
        Catch ex As Exception
            logs.log("Exception while shutting down: " & ex.Message)
        End Try
        driveOutputChecking = False
        logs.shutMeDown()
        While Not finished Or driveOutputChecking
            Thread.Sleep(10)
        End While
        serial.Close()
    End Sub

    ''' <summary>
    ''' Opens the setup dialog modally with this controller and disposes it when closed.
    ''' </summary>
    Public Sub showSetup(ByVal parent As IWin32Window)
        Dim dia As New SetupDialog(Me)
        dia.ShowDialog(parent)
        dia.Dispose()
    End Sub

    Public Sub showSetup()
        Dim dia As New SetupDialog(Me)
        dia.ShowDialog()
        dia.Dispose()
    End Sub

    ''' <summary>
    ''' Writes R6, one of the registers used by the program from writeJoystickProgram.
    ''' </summary>
    Public Sub setJoystickSpeed(ByVal speed As Integer, ByVal drive As Char)
        addCommand("R6=" & speed.ToString, drive)
        If threadActive = False Then executeCommands()
    End Sub

    ''' <summary>
    ''' "S" is one of the commands that get the 200-step reply wait in executeCommands.
    ''' </summary>
    Public Sub saveSettings(ByVal drive As Char)
        addCommand("S", drive)
        If threadActive = False Then executeCommands()
    End Sub

    ''' <summary>
    ''' Each line's first character selects the drive and the rest is the command, so "XMA 100"
    ''' queues "MA 100" on X. Lines of one character or less are skipped. A letter with no queue
    ''' makes addCommand throw, and that line is dropped.
    ''' </summary>
    Public Sub runCommandsFromString(ByVal commands As String)
        Dim cmds() As String = commands.Split(vbLf)
        For Each thisCommand As String In cmds
            If thisCommand.Length > 1 Then
                Dim drv As Char = thisCommand(0)
                Try
                    addCommand(thisCommand.Substring(1), drv)
                Catch ex As Exception
                    'shouldnt be here fool
                End Try
            End If
        Next
        If threadActive = False Then executeCommands()
    End Sub

    ''' <summary>
    ''' A negative speed is made positive and zero queues nothing. Each test sweeps to one side and
    ''' back using the speed as the SL value. In sync mode each iteration is run before the next is
    ''' queued.
    ''' </summary>
    Public Sub test_limits(ByVal drive As Char, ByVal tests As Integer, ByVal speed As Integer)
        If speed < 0 Then speed = 0 - speed
        If speed = 0 Then
            'do nothing
        Else
            addCommand("P1 = P1 - 1", drive) 'Signal that i'm doing something
            For i As Integer = 1 To tests 'Run tests number of times
                addCommands({"SL " & speed.ToString, "PR ER", "SL -" & speed.ToString, "PR ER"}, drive)
                If threadActive = False Then executeCommands()
            Next
            addCommand("P1 = P1 + 1", drive) 'Signal i'm done
            If threadActive = False Then executeCommands()
        End If
    End Sub


    ''' <summary>
    ''' direction False prefixes a minus to distance, so 200 becomes "MR -200".
    ''' </summary>
    Public Sub movedrive(ByVal distance As Integer, ByVal direction As Boolean, ByVal drive As Char)
        addCommand("P1 = P1 - 1", drive) 'Signal that I'm doing something
        If direction = True Then
            addCommand("MR " & distance.ToString, drive)
        Else
            addCommand("MR -" & distance.ToString, drive)
        End If
        addCommand("P1 = P1 + 1", drive) 'Signal I'm done.
        If threadActive = False Then executeCommands()
    End Sub

    Public Sub movedrive(ByVal distance As Integer, ByVal drive As Char)
        addCommand("P1 = P1 - 1", drive) 'Signal that I'm doing something
        addCommand("MR " & distance.ToString, drive)
        addCommand("P1 = P1 + 1", drive) 'Signal I'm done.
        If threadActive = False Then executeCommands()
    End Sub

    ''' <summary>
    ''' Unlike addmovedriveto, this does not clamp the target to the limits.
    ''' </summary>
    Public Sub movedriveto(ByVal distance As Integer, ByVal drive As Char)
        addCommand("P1 = P1 - 1", drive) 'Signal that I'm doing something
        addCommand("MA " & distance.ToString, drive)
        addCommand("P1 = P1 + 1", drive) 'Signal I'm done.
        If threadActive = False Then executeCommands()
    End Sub

    Private Sub addmovedrive(ByVal distance As Integer, ByVal drive As Char)
        addCommand("P1 = P1 - 1", drive) 'Signal that I'm doing something
        addCommand("MR " & distance.ToString, drive)
        addCommand("P1 = P1 + 1", drive) 'Signal I'm done.
    End Sub

    ''' <summary>
    ''' Clamps targets to 0 on every axis and to maxx or maxy on X and Y. For example, X 12000 with
    ''' maxx 10000 queues "MA 10000".
    ''' </summary>
    Private Sub addmovedriveto(ByVal distance As Integer, ByVal drive As Char)
        If distance < 0 Then distance = 0
        If distance > configs.maxx And drive = "X" Then
            distance = configs.maxx
        End If
        If distance > configs.maxy And drive = "Y" Then
            distance = configs.maxy
        End If
        addCommand("P1 = P1 - 1", drive) 'Signal that I'm doing something
        addCommand("MA " & distance.ToString, drive)
        addCommand("P1 = P1 + 1", drive) 'Signal I'm done.
    End Sub

    ''' <summary>
    ''' Queues the MX pseudo-command, which executeCommands turns into an absolute move. absolute is
    ''' floored at 0.
    ''' </summary>
    Private Sub addMX(ByVal relative As Integer, ByVal absolute As Integer, ByVal drive As Char)
        If absolute < 0 Then absolute = 0
        addCommand("P1 = P1 - 1", drive) 'Signal that I'm doing something
        addCommand("MX " & relative.ToString & " " & absolute.ToString, drive)
        addCommand("P1 = P1 + 1", drive) 'Signal I'm done.
    End Sub

    Public Sub command(ByVal command As String, ByVal drive As Char)
        addCommand(command, drive)
        If threadActive = False Then executeCommands()
    End Sub

    Public Sub command(ByVal commands As String(), ByVal drive As Char)
        addCommands(commands, drive)
        If threadActive = False Then executeCommands()
    End Sub

    'This function adds a command to the drive's command queue.
    'Parameters: command - command to add
    '            drive - drive to add command to
    Private Sub addCommand(ByVal command As String, ByVal drive As Char)
        commandQueues.Item(drive).Enqueue(command)
    End Sub

    ''' <summary>
    ''' Locking the queue object while enqueuing keeps a batch together against other addCommands
    ''' calls.
    ''' </summary>
    Private Sub addCommands(ByVal commands As String(), ByVal drive As Char)
        Dim cmdq As Queue = commandQueues(drive)
        SyncLock cmdq
            For Each command As String In commands
                cmdq.Enqueue(command)
            Next
        End SyncLock
    End Sub

    'This function runs all commands in the queue and waits for motors to stop moving
    'Parameters: IAmMaster - determines whether this function can interrupt itself
    Private Sub executeCommands(Optional ByVal IAmMaster As Boolean = False)
        Dim currentcommand As String
        Dim exec As Integer = 1
        While exec = 1
            exec = 0
            SyncLock execlock
                If commandsExecuting Then
                    exec = 1
                Else
                    ' In async mode the worker owns the queues, so a non-master caller returns
                    ' once no run is active.
                    If threadActive And Not IAmMaster Then
                        Exit Sub
                    End If
                    commandsExecuting = True 'Set commandsExecuting to true to indicate program is waiting for something
                    stopexecuting = False
                End If
            End SyncLock
            If exec = 1 Then
                Thread.Sleep(20)
            End If
        End While
        Dim allDone As Boolean = False 'Boolean to see if the thread should stop executing soon
        Dim moving As New Hashtable 'Boolean to see if a move command is running
        Dim criticalMove As New Hashtable 'Boolean to see if it is a move command that is running
        Dim sleepUntil As New Hashtable 'Time to sleep until
        For j As Integer = 0 To drives.Length
            moving(j) = False 'Set each drive to start not moving
            criticalMove(j) = False 'Set each drive to not executing a critical move
            sleepUntil(j) = Now
        Next j
        Try
            While Not allDone
                'Loop through each drive (X, Y and Z) that i am interested in and do a few things.
                allDone = True
                For Each drive As Char In drives
                    If drive = "Z" And Not configs.stageHasZ Then Continue For
                    If moving(drive) Then 'If the drive is moving
                        allDone = False 'Not done while a drive moves: do one more pass
                        Try
                            If Not IsMotorMoving(drive) Then
                                moving(drive) = False 'Set the moving variable to false to execute commands
                                exec = 0
                            End If
                        Catch ex As Exception
                            'Communication is screwing up.  Reply timed out or some compound fubar.
                            SyncLock sendlock
                                serial.Close()
                                serial.Open()
                            End SyncLock
                            ' Failures are counted in exec, which resets whenever a drive is seen
                            ' stopped. At 100 failures the run flag is cleared and the exception
                            ' reaches the outer handler.
                            exec = exec + 1
                            If exec = 100 Then
                                SyncLock execlock
                                    commandsExecuting = False
                                End SyncLock
                                Throw ex
                            End If
                        End Try
                    End If
                Next
                For Each drive As Char In drives
                    If drive = "Z" And Not configs.stageHasZ Then Continue For
                    Dim drivecommands As Queue = commandQueues(drive)
                    If drivecommands.Count > 0 Then
                        allDone = False
                        If Not moving(drive) And Not criticalMove(drive) And sleepUntil(drive) < Now Then
                            currentcommand = drivecommands.Dequeue() ' Remove the next command to execute
                            If currentcommand.Length > 0 Then logs.log("Sent command: " & drive.ToString & currentcommand & vbNewLine)
                            ' A drive that dequeues SYNC is held until every present drive has
                            ' dequeued one, and the last to arrive releases all. addsync queues
                            ' exactly one per present drive.
                            If currentcommand.Equals("SYNC") Then ' if the drive gets a sync command, wait until all drives hit it before releasing them all.
                                criticalMove(drive) = True
                                Dim go As Boolean = True
                                For Each dr As Char In drives
                                    ' Z is counted only when the stage has one, matching addsync.
                                    ' The last drive to arrive clears every hold.
                                    If (Not criticalMove(dr)) And ((Not dr = "Z") Or (configs.stageHasZ)) Then
                                        go = False
                                        Exit For
                                    End If
                                Next
                                If go Then
                                    For Each dr As Char In drives
                                        criticalMove(dr) = False
                                    Next
                                End If
                            ElseIf currentcommand.StartsWith("SLEEP") Then
                                ' "SLEEP 250" delays only this drive's next dequeue by 250 ms.
                                sleepUntil(drive) = Now.AddMilliseconds(CInt(currentcommand.Split(" ").Last))
                            ElseIf currentcommand.StartsWith("MX") Then

                                ' For example, "MX -500 800" with P=1000 gives Math.Min(500, 300)
                                ' = 300, which is sent as "MA 300" and marks the drive as moving.
                                Dim current As Long = Long.Parse(getvar("P", drive))
                                Dim relative As Long = Long.Parse(currentcommand.Split(" ")(1))
                                Dim target As Long = Math.Min(relative + current, relative + Long.Parse(currentcommand.Split(" ")(2)))
                                moving(drive) = True
                                SendCommand("MA " & target.ToString, drive)

                            Else
                                If currentcommand.StartsWith("PG") Then ' if command is program mode :(
                                    ' "PG 1" switches program mode on and the following "PG"
                                    ' switches it off.
                                    ProgramMode(drive) = Not ProgramMode(drive)
                                End If
                                If (Not ProgramMode(drive)) And (Not currentcommand.Equals("SL 0")) And (Not currentcommand.Equals("MR 0")) Then
                                    For Each motionCmd As String In motionCommands
                                        If currentcommand.StartsWith(motionCmd) Then
                                            moving(drive) = True
                                            Exit For
                                        End If
                                    Next
                                End If
                                If currentcommand.Equals("S") Or currentcommand.StartsWith("PG") Or currentcommand.Equals("CP") Then
                                    SendCommand(currentcommand, drive, 200)
                                Else
                                    SendCommand(currentcommand, drive)
                                End If
                            End If
                        End If
                    End If
                Next
                ' After stopAll, the current pass finishes, then all queues are cleared and the
                ' loop ends.
                SyncLock execlock
                    If stopexecuting Then
                        allDone = True
                        For Each dr As Char In drives
                            Dim que As Queue = commandQueues(dr)
                            que.Clear()
                        Next
                    End If
                End SyncLock
            End While
        Catch e As Exception
            System.Windows.Forms.MessageBox.Show("Exception while executing commands: " & e.Message)
            log(e.StackTrace)
        End Try
        SyncLock execlock
            commandsExecuting = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Worker loop started by setAsyncMode. The master flag lets executeCommands run while
    ''' threadActive is set. Exceptions are shown and the loop keeps going until setAsyncMode(False)
    ''' clears threadActive.
    ''' </summary>
    Private Sub executeCommandsUntilKilled()
        finished = False
        While threadActive
            Try
                executeCommands(True)
                Thread.Sleep(10)
            Catch e As Exception
                System.Windows.Forms.MessageBox.Show("Exception while executing commands: " & e.Message)
                log(e.StackTrace)
            End Try
        End While
        finished = True
    End Sub

    'This function is for setting the movement of the program to synchronous or asynchronous mode, depending on the input
    Public Sub setAsyncMode(ByVal mode As Boolean)
        'If asynchronous was selected
        If mode = True Then
            If Not threadActive Then
                Dim executionthread As New Thread(AddressOf executeCommandsUntilKilled)
                'This is the thread that runs the program automatically.
                threadActive = True 'Set threadActive to true to start program
                executionthread.Start()
            End If
        Else 'Synchronous mode... use the main thread to execute commands
            threadActive = False 'set threadActive to execute things manually
        End If
    End Sub

    ''' <summary>
    ''' Queues one SYNC on each present drive; executeCommands releases them only when all have been
    ''' reached.
    ''' </summary>
    Public Sub addsync()
        For Each drive As Char In drives
            If drive = "Z" And Not configs.stageHasZ Then Continue For
            addCommand("SYNC", drive)
        Next
    End Sub

    ''' <summary>
    ''' The SYNCs around X's SLEEP hold Y and Z at the second SYNC until X's sleep ends, which
    ''' pauses the whole stage.
    ''' </summary>
    Public Sub addsleep(ByVal millis As Integer)
        addsync()
        addCommand("SLEEP " & millis.ToString, drives(0))
        addsync()
    End Sub

    Public Sub addsleep(ByVal millis As Integer, ByVal drive As Char)
        addCommand("SLEEP " & millis.ToString, drive)
    End Sub

    ''' <summary>
    ''' In sync mode this drains the queues on the caller's thread. In async mode it waits only
    ''' while a run is in progress.
    ''' </summary>
    Public Sub wait()
        executeCommands()
    End Sub

    ''' <summary>
    ''' Checks all three queues, including Z's when the stage has no Z.
    ''' </summary>
    Public Function commandsPending() As Boolean
        For Each drive As Char In drives
            Dim q As Queue = commandQueues(drive)
            If q.Count > 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The stop commands bypass the queues and are sent directly for each present drive. Setting
    ''' stopexecuting also makes a running executeCommands clear the queues and finish its current
    ''' pass.
    ''' </summary>
    Public Sub stopAll()
        stopexecuting = True
        For Each drive As Char In drives
            If (drive = "Z") And Not configs.stageHasZ Then Continue For
            commandQueues(drive).Clear()
            If ProgramRunning(drive).Equals(TriState.True) Then SendCommand("P1 = P1 - 1", drive)
            SendCommand("P1 = 0", drive)
            SendCommand("SL 0", drive)
        Next
        SyncLock execlock
            stopexecuting = True
        End SyncLock
    End Sub

End Class
