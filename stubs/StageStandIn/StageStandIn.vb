' STAND-IN, not part of the program: a simulated bus of stepper drives X, Y and (optionally) Z on one
' serial line, so the program can run and be tested without a stage. It answers only what
' StageController2or3 sends, and is not the drives' own firmware.
'   mono StageStandIn.exe PORT XY|XYZ [homed] [oldstyle]
' homed: the drives start with II=1 (no rehome asked); oldstyle: the drives have no I10.
' A line "B1" on standard input presses the joystick button: the X drive prints {B1=1}; a line "unplug"
' makes every drive stop answering, as with the cable pulled.
Imports System.IO.Ports
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

Module StageStandIn
    ' Steps between the two limit switches of every axis, and how long any move takes.
    Const Travel As Long = 2611200
    Const MoveMs As Double = 100

    Dim port As SerialPort
    Dim drives As New Dictionary(Of Char, Drive)
    Dim oldStyle As Boolean
    Dim unplugged As Boolean

    Class Drive
        Public vars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public zero As Long
        Public fromPos As Long
        Public toPos As Long
        Public moveStart As DateTime
        Public moveEnd As DateTime
        Public inProgram As Boolean
        Public program As New List(Of String)

        ' The physical position, between 0 and Travel, where the limit switches are.
        Function Position() As Long
            If DateTime.Now >= moveEnd Then Return toPos
            Return fromPos + CLng((toPos - fromPos) * (DateTime.Now - moveStart).TotalMilliseconds / MoveMs)
        End Function

        Sub MoveTo(ByVal target As Long)
            fromPos = Position()
            toPos = Math.Max(0, Math.Min(Travel, target))
            moveStart = DateTime.Now
            moveEnd = moveStart.AddMilliseconds(If(toPos = fromPos, 0, MoveMs))
        End Sub

        Function GetValue(ByVal name As String) As String
            If name.Equals("P", StringComparison.OrdinalIgnoreCase) Then Return (Position() - zero).ToString
            If name.Equals("MV", StringComparison.OrdinalIgnoreCase) Then Return If(DateTime.Now < moveEnd, "1", "0")
            If vars.ContainsKey(name) Then Return vars(name)
            Return Nothing
        End Function

        ' Numbers and variables joined left to right by + - *.
        Function Evaluate(ByVal expression As String) As Long
            Dim tokens = Regex.Matches(expression, "-?\d+|[A-Za-z][A-Za-z0-9]*|[-+*]|\S")
            Dim result As Long = 0
            Dim op As String = "+"
            For Each t As Match In tokens
                If op Is Nothing Then
                    op = t.Value
                    If op <> "+" And op <> "-" And op <> "*" Then Throw New FormatException(expression)
                Else
                    Dim operand As Long = If(Char.IsLetter(t.Value(0)), Long.Parse(GetValue(t.Value)), Long.Parse(t.Value))
                    result = If(op = "+", result + operand, If(op = "-", result - operand, result * operand))
                    op = Nothing
                End If
            Next
            If op IsNot Nothing Then Throw New FormatException(expression)
            Return result
        End Function

        ' Runs one command; returns what the drive prints before its prompt, or Nothing when it is not understood.
        Function Execute(ByVal command As String) As String
            command = command.Trim()
            If inProgram Then
                If command.Equals("PG", StringComparison.OrdinalIgnoreCase) Then inProgram = False Else program.Add(command)
                Return ""
            End If
            Dim assignment = Regex.Match(command, "^([A-Za-z][A-Za-z0-9]*)\s*=(.*)$")
            If assignment.Success Then
                Dim name = assignment.Groups(1).Value
                Dim value = assignment.Groups(2).Value.Trim()
                If name.Equals("P", StringComparison.OrdinalIgnoreCase) Then
                    zero = Position() - Evaluate(value)
                Else
                    vars(name) = If(value.Contains(","), value, Evaluate(value).ToString)
                End If
                Return ""
            End If
            Dim space = command.IndexOf(" "c)
            Dim verb = If(space < 0, command, command.Substring(0, space)).ToUpperInvariant()
            Dim rest = If(space < 0, "", command.Substring(space + 1).Trim())
            Select Case verb
                Case "PR"
                    Dim output As New StringBuilder
                    For Each item As Match In Regex.Matches(rest, """[^""]*""|[^,]+")
                        Dim text = item.Value.Trim()
                        If text.StartsWith("""") Then
                            output.Append(text.Trim(""""c))
                        Else
                            Dim value = GetValue(text)
                            If value Is Nothing Then Return Nothing
                            output.Append(value)
                        End If
                    Next
                    Return output.ToString
                Case "VA"
                    If Not vars.ContainsKey(rest) Then vars(rest) = "0"
                Case "MA"
                    MoveTo(Evaluate(rest) + zero)
                Case "MR"
                    MoveTo(Position() + Evaluate(rest))
                Case "SL"
                    ' Slews until a limit switch; SL 0 stops where the axis is.
                    Dim speed = Evaluate(rest)
                    MoveTo(If(speed = 0, Position(), If(speed > 0, Travel, 0)))
                Case "PG"
                    inProgram = True
                Case "CP"
                    program.Clear()
                Case "E", "S", "EX"
                Case Else
                    Return Nothing
            End Select
            Return ""
        End Function
    End Class

    Sub Answer(ByVal line As String)
        Dim drive As Drive = Nothing
        If unplugged OrElse line.Length < 2 OrElse Not drives.TryGetValue(Char.ToUpperInvariant(line(0)), drive) Then Return
        ' A drive without I10 gives no answer at all to it.
        If oldStyle And line.ToUpperInvariant().Contains("I10") Then Return
        Dim output As String
        Try
            output = drive.Execute(line.Substring(1))
        Catch ex As Exception
            output = Nothing
        End Try
        ' The drive echoes the line, then prints its output, then its prompt.
        Send(line & vbCrLf & If(output Is Nothing, "?", If(output = "", "", output & vbCrLf) & ">"))
    End Sub

    Sub Send(ByVal text As String)
        SyncLock port
            port.Write(text)
        End SyncLock
    End Sub

    Sub PressButton()
        Dim line As String = Console.ReadLine()
        While line IsNot Nothing
            If line.Trim().Equals("B1", StringComparison.OrdinalIgnoreCase) Then Send("{B1=1}" & vbCrLf)
            If line.Trim().Equals("unplug", StringComparison.OrdinalIgnoreCase) Then unplugged = True
            line = Console.ReadLine()
        End While
    End Sub

    Sub Main(ByVal args As String())
        oldStyle = args.Contains("oldstyle")
        For Each letter As Char In args(1).ToUpperInvariant()
            Dim d As New Drive
            ' Factory variables read 0; the joystick program is loaded (its own variables and PV).
            For Each name In "A C1 CE D DE HC HT JE LM MT NE R1 R2 R3 R4 RC VI VM BD CK D1 D2 D3 D4 D5 DG EM ES LK MS PY QD S1 S2 S3 S4 S5 TE TI TP TT BY EF ER I1 I2 I3 I4 I5 IF IL IN MP PN SN V VC VR R5 R6 R7 R8 R9 N1 N2 N3 XX BB".Split(" "c)
                d.vars(name) = "0"
            Next
            d.vars("DN") = """" & letter & """"
            d.vars("MD") = """"""
            d.vars("P1") = "1000"
            d.vars("PV") = If(letter = "X"c, "28", "29")
            d.vars("II") = If(args.Contains("homed"), "1", "0")
            If Not oldStyle Then d.vars("I10") = "0"
            ' The axis stands at its zero, one limit switch buffer off the lower switch.
            d.zero = 25600
            d.toPos = d.zero
            drives(letter) = d
        Next
        port = New SerialPort(args(0), 9600)
        port.Open()
        Console.WriteLine("Stage stand-in ready on " & args(0))
        Dim reader As New Thread(AddressOf PressButton)
        reader.IsBackground = True
        reader.Start()
        Dim line As New StringBuilder
        While True
            Dim received As String = port.ReadExisting()
            If received = "" Then Thread.Sleep(1)
            For Each c As Char In received
                If c = vbCr Or c = vbLf Then
                    Answer(line.ToString)
                    line.Clear()
                Else
                    line.Append(c)
                End If
            Next
        End While
    End Sub
End Module
