Imports System.Reflection

''' <summary>The rules the jobs rest on: stage.ini sections, drive variable names, drive messages, the
''' travel bounds of points, and how queued SYNC and SLEEP hold the drives.</summary>
Public Class RuleTests
    ''' <summary>
    ''' Gives each test a new temporary folder as the working directory, holding only the given
    ''' stage.ini.
    ''' </summary>
    Private Shared Sub InEmptyFolder(ByVal ini As String)
        Dim folder = Path.Combine(Path.GetTempPath(), "ini-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        File.WriteAllText("stage.ini", ini)
    End Sub

    <Fact>
    Public Sub KeysAreReadOnlyFromTheFirstSectionOfTheirName()
        ' Section and key names match without regard to case, and values are trimmed, so stage_vm
        ' gives 3. STAGE_VM in [OTHER] is ignored, and K=a=b splits at the first "=". MaxX in the
        ' repeated section is not read, so maxx stays 0, and a missing section returns the default
        ' 7.
        InEmptyFolder("[OTHER]" & vbLf & "STAGE_VM=1" & vbLf & "[stage_controller]" & vbLf & "STAGE_VM_Z=2" & vbLf & "stage_vm= 3 " & vbLf & "K=a=b" & vbLf & "[STAGE_CONTROLLER]" & vbLf & "MaxX=4" & vbLf)
        Dim c As New Configuration()
        Assert.Equal(3, c.vm)
        Assert.Equal(2, c.vmZ)
        Assert.Equal("a=b", c.GetPrivateProfileString("STAGE_CONTROLLER", "K", Nothing))
        Assert.Equal(0, c.maxx)
        Assert.Equal(7, c.GetPrivateProfileInt("NONE", "MaxX", 7))
        ' B=1 is not a boolean word, so reading it as a boolean throws FormatException.
        File.AppendAllText("stage.ini", "[APPLICATION]" & vbLf & "UserPassword=x" & vbLf & "[BAD]" & vbLf & "B=1" & vbLf)
        Assert.Throws(Of FormatException)(Function() c.GetPrivateProfileBool("BAD", "B", False))
    End Sub

    <Fact>
    Public Sub KeysAreWrittenIntoTheirOwnSection()
        ' New keys go to the end of their own section, an existing key is replaced in place, and a
        ' new section is added at the end. Lines are written as "key= value".
        InEmptyFolder("[A]" & vbLf & "X=1" & vbLf & "[B]" & vbLf & "Y=2" & vbLf)
        Dim c As New Configuration()
        c.WritePrivateProfileString("A", "Z", "3")
        c.WritePrivateProfileString("B", "Y", "4")
        c.WritePrivateProfileString("A", "X", "5", True)
        c.WritePrivateProfileString("C", "W", "6")
        c.RemovePrivateProfileString("A", "X")
        Assert.Equal({"[A]", "Z= 3", "[B]", "Y= 4", "[C]", "W= 6"}, File.ReadAllLines("stage.ini"))
        ' A file that is there but can't be read is not taken for an empty one and written over.
        Using held As New FileStream("stage.ini", FileMode.Open, FileAccess.Read, FileShare.Write)
            Assert.ThrowsAny(Of IOException)(Sub() c.WritePrivateProfileString("A", "Z", "7"))
        End Using
        ' The failed write left the file exactly as before.
        Assert.Equal({"[A]", "Z= 3", "[B]", "Y= 4", "[C]", "W= 6"}, File.ReadAllLines("stage.ini"))
    End Sub

    <Fact>
    Public Sub DriveVariablesShareOneSlotByNameAndByEnum()
        ' Setting by name and reading by enum, or the other way, reach the same slot. A name never
        ' set reads as Nothing, while a lower-case name or an unknown description key throws
        ' ArgumentException.
        Dim v As New DriveVariables()
        v.set("VM", "10")
        Assert.Equal("10", v.get(DriveVariables.Variables.VM))
        v.set(DriveVariables.Variables.IF, "1")
        Assert.Equal("1", v.get("IF"))
        Assert.Null(v.get("P"))
        Assert.Equal("Program Version", DriveVariables.getDescription("PV"))
        Assert.Throws(Of ArgumentException)(Function() v.get("vm"))
        Assert.Throws(Of ArgumentException)(Function() DriveVariables.getLongDescription("ACCL"))
    End Sub

    <Fact>
    Public Sub DriveMessagesAreAssembledAcrossRepliesAndOutOfRangeTravelIsRefused()
        Using rig As New StageRig()
            Dim f = rig.Start()
            ' findstring is private, so it is called through reflection to feed raw reply
            ' fragments.
            Dim findstring = GetType(StageController2or3).GetMethod("findstring", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim feed = Sub(text As String) findstring.Invoke(f.controller, {text})
            ' A message runs from "{" to "}" across calls. "noise{XMA" plus "X=1200}" gives
            ' XMAX=1200, and "{YMAX=", an empty reply and "900}" give 900.
            feed("noise{XMA")
            feed("X=1200}{YMAX=")
            Assert.Equal(1200, rig.Configs().maxx)
            feed("")
            feed("900}")
            Assert.Equal(900, rig.Configs().maxy)
            ' An unreadable number leaves maxx at 1200 and writes the parse error to the log.
            feed("{XMAX=abc}")
            Assert.Equal(1200, rig.Configs().maxx)
            Assert.Contains("exception while parsing max x travel of stage", rig.Log())
            ' Points are relative to the zero and sign-flipped on an inverted axis (Y by default).
            rig.Configs().offsetx = 200
            rig.Configs().offsety = 100
            ' With maxx 1200, maxy 900 and offsets 200 and 100, X maps to x + 200 within 0 to
            ' 1200, so x runs from −200 to 1000. Inverted Y maps to 100 − y within 0 to 900, so y
            ' runs from −800 to 100.
            Assert.False(f.isPointOutOfBounds(-200, 100, 0))
            Assert.False(f.isPointOutOfBounds(1000, -800, 0))
            Assert.True(f.isPointOutOfBounds(-201, 0, 0))
            Assert.True(f.isPointOutOfBounds(1001, 0, 0))
            Assert.True(f.isPointOutOfBounds(0, 101, 0))
            Assert.True(f.isPointOutOfBounds(0, -801, 0))
            ' With X inverted it maps to 200 − x: 201 gives −1, out of range, and −1000 gives
            ' 1200, in range.
            f.InvertXWhenMovingCheckBox.Checked = True
            Assert.True(f.isPointOutOfBounds(201, 0, 0))
            Assert.False(f.isPointOutOfBounds(-1000, 0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub SleepHoldsOnlyItsDriveAndSyncHoldsThemAll()
        Using rig As New StageRig()
            Dim f = rig.Start()
            ' A sleep on Y alone lets X reach 25600 while Y waits. Y arrives only after the sleep
            ' ends.
            f.controller.addsleep(1500, "Y"c)
            f.controller.movePoint(25600, 25600)
            StageRig.WaitFor(Function() rig.Steps("X"c) = 25600)
            Assert.Equal(0, rig.Steps("Y"c))
            rig.Settle()
            Assert.Equal(25600, rig.Steps("Y"c))
            ' A sleep with no drive holds both, so after 1 s both still sit at 25600. Only after
            ' the sleep do both move on to 51200.
            f.controller.addsleep(1500)
            f.controller.movePoint(51200, 51200)
            StageRig.Pump(1000)
            Assert.Equal({25600L, 25600L}, {rig.Steps("X"c), rig.Steps("Y"c)})
            rig.Settle()
            Assert.Equal({51200L, 51200L}, {rig.Steps("X"c), rig.Steps("Y"c)})
        End Using
    End Sub
End Class
