Imports System.Diagnostics
Imports System.Reflection

''' <summary>
''' One test's stage: a folder holding stage.ini (the working folder), a pty pair made by socat, the
''' stage stand-in on one end and Form1 on the other, started as the program starts it.
''' </summary>
Public Class StageRig
    Implements IDisposable

    Public ReadOnly Folder As String
    Public ReadOnly Port As String
    Public Form As Form1
    Private ReadOnly socat As Process
    Private ReadOnly standIn As Process

    Public Shared ReadOnly Top As String = FindTop()

    Private Shared Function FindTop() As String
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        End While
        Return dir
    End Function

    ''' <summary>ini: stage.ini's lines under [STAGE_CONTROLLER], before COMPORT and the stage's travel (so they win);
    ''' application: its lines under [APPLICATION].</summary>
    Public Sub New(Optional ByVal ini As String = "", Optional ByVal axes As String = "XY", Optional ByVal options As String = "homed", Optional ByVal application As String = "")
        Folder = Path.Combine(Path.GetTempPath(), "stage-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        Port = Path.Combine(Folder, "port")
        File.WriteAllText("stage.ini", "[STAGE_CONTROLLER]" & vbLf & ini & vbLf & "COMPORT=" & Port & vbLf & "MaxX=2560000" & vbLf & "MaxY=2560000" & vbLf & "[APPLICATION]" & vbLf & application & vbLf)
        socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Port & " pty,raw,echo=0,link=" & Port & ".drives") With {.UseShellExecute = False})
        WaitFor(Function() File.Exists(Port & ".drives"))
        Dim exe = Path.Combine(Top, "stubs/StageStandIn/bin/Debug/net48/StageStandIn.exe")
        standIn = Process.Start(New ProcessStartInfo("mono", exe & " " & Port & ".drives " & axes & " " & options) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        standIn.StandardOutput.ReadLine()
    End Sub

    ''' <summary>Starts Form1; each answer handles, in turn, a window that opens while it starts.</summary>
    Public Function Start(ParamArray answers As Action(Of Form)()) As Form1
        Form = New Form1
        Using New Dialogs(answers)
            Form.Show()
        End Using
        Settle()
        Return Form
    End Function

    ''' <summary>The zero 1 mm from both lower switches, and Y not inverted, so points in mm map straight to steps.</summary>
    Public Const Straight As String = "HomeX=25600" & vbLf & "HomeY=25600" & vbLf & "InvertYWhenMoving=False" & vbLf

    Public Const Admin As String = "UserPassword=u" & vbLf & "AdminPassword=a"

    ''' <summary>Starts Form1 logged in as administrator (application:=Admin), showing the given tab.</summary>
    Public Function StartAdmin(ByVal tab As String) As Form1
        Start(Dialogs.Login(True, "a"))
        Form.TabControl1.SelectedTab = Form.TabControl1.TabPages.Cast(Of TabPage).First(Function(p) p.Name = tab)
        Pump(200)
        Return Form
    End Function

    ''' <summary>Waits until the controller has sent everything and no drive moves.</summary>
    Public Sub Settle()
        If Form.IsDisposed OrElse Form.controller Is Nothing Then Return
        ' Only the present drives count.
        Dim queues = CType(Field(Form.controller, "commandQueues"), Hashtable)
        Dim drives = If(Configs().stageHasZ, "XYZ", "XY")
        WaitFor(Function() drives.All(Function(d) CType(queues(d), Queue).Count = 0 AndAlso Not Form.controller.IsMotorMoving(d)))
        Pump(300)
    End Sub

    ''' <summary>Clicks a button of the main window and waits for the stage to settle.</summary>
    Public Sub Click(ByVal button As Button)
        button.PerformClick()
        Settle()
    End Sub

    ''' <summary>Types a point into the New Point boxes and presses Add New (or Insert New).</summary>
    Public Shared Sub AddPoint(ByVal f As Form1, ByVal x As String, ByVal y As String, Optional ByVal insert As Boolean = False)
        f.AddNewPointXTextBox.Text = x
        f.AddNewPointYTextBox.Text = y
        If insert Then f.InsertNewPointButton.PerformClick() Else f.AddNewPointButton.PerformClick()
    End Sub

    Public Function Configs() As Configuration
        Return CType(Field(Form, "configs"), Configuration)
    End Function

    ''' <summary>A private field of the program's own objects.</summary>
    Public Shared Function Field(ByVal owner As Object, ByVal name As String) As Object
        Return owner.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    ''' <summary>The stand-in's position counter of a drive, in steps.</summary>
    Public Function Steps(ByVal drive As Char) As Long
        Return Long.Parse(Form.controller.GetVariable("P", drive))
    End Function

    ''' <summary>Types a line to the stand-in: B1 presses the joystick button, unplug silences the drives.</summary>
    Public Sub TypeToStandIn(ByVal line As String)
        standIn.StandardInput.WriteLine(line)
        standIn.StandardInput.Flush()
    End Sub

    Public Sub KillStandIn()
        standIn.Kill()
        standIn.WaitForExit()
    End Sub

    Public Function Log() As String
        Pump(500)
        Return String.Join(vbLf, Directory.GetFiles(Folder, "*_StageLogs.txt").Select(Function(f) File.ReadAllText(f)))
    End Function

    Public Shared Sub Pump(ByVal millis As Integer)
        Dim until = DateTime.Now.AddMilliseconds(millis)
        While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 15)
        Dim until = DateTime.Now.AddSeconds(seconds)
        While Not condition()
            If DateTime.Now > until Then Throw New TimeoutException("condition not met")
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Closes Form1 as the window's close does, then ends the stand-in and the link.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then
            Using New Dialogs(AddressOf Dialogs.Ok, AddressOf Dialogs.Ok)
                Form.Close()
            End Using
        End If
        If Not standIn.HasExited Then KillStandIn()
        socat.Kill()
        socat.WaitForExit()
    End Sub
End Class

''' <summary>
''' Answers the modal windows (message boxes and dialogs are Forms under Mono) that open while it is in
''' use: a timer running in the modal loop hands each newly shown window to the next answer.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly answers As Queue(Of Action(Of Form))
    Private ReadOnly seen As New HashSet(Of Form)
    Private WithEvents timer As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Sub New(ParamArray answers As Action(Of Form)())
        Me.answers = New Queue(Of Action(Of Form))(answers)
        For Each f As Form In Application.OpenForms
            seen.Add(f)
        Next
        timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Visible AndAlso Not TypeOf f Is Form1 AndAlso seen.Add(f) Then
                Shown.Add(f.Text & ": " & MessageText(f))
                If answers.Count > 0 Then answers.Dequeue()(f)
            End If
        Next
    End Sub

    ''' <summary>A message box's text, or the text of a dialog's labels.</summary>
    Public Shared Function MessageText(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field IsNot Nothing Then Return CStr(field.GetValue(f))
        Return String.Join(" ", f.Controls.Find("Label1", True).Select(Function(c) c.Text))
    End Function

    Public Shared Sub Click(ByVal f As Form, ByVal text As String)
        Dim button = All(f).OfType(Of Button).First(Function(b) b.Text = text)
        button.PerformClick()
    End Sub

    Public Shared Function All(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    Public Shared Sub Ok(ByVal f As Form)
        Click(f, "OK")
    End Sub

    ''' <summary>Types a new password twice on SetPasswordDialog and presses OK.</summary>
    Public Shared Function NewPassword(ByVal first As String, ByVal second As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.Find("TextBox1", True)(0).Text = first
                   f.Controls.Find("TextBox2", True)(0).Text = second
                   Click(f, "OK")
               End Sub
    End Function

    Public Shared Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f) Click(f, text)
    End Function

    ''' <summary>Logs in on CheckPasswordDialog.</summary>
    Public Shared Function Login(ByVal admin As Boolean, ByVal password As String) As Action(Of Form)
        Return Sub(f)
                   CType(f.Controls.Find(If(admin, "AdminRadioButton", "UserRadioButton"), True)(0), RadioButton).Checked = True
                   f.Controls.Find("TextBox1", True)(0).Text = password
                   Click(f, "OK")
               End Sub
    End Function

    ''' <summary>Types a file name into Mono's file dialog and presses its Save or Open button.</summary>
    Public Shared Function FileName(ByVal name As String, ByVal button As String) As Action(Of Form)
        Return Sub(f)
                   All(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = name
                   Click(f, button)
               End Sub
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class
