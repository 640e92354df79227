' Holds the stage controller's settings and run-time flags as public fields, and keeps the
' settings in an INI-style text file named stage.ini. The constructor calls load, which fills each
' setting through GetPrivateProfileString or its Int and Bool wrappers; a missing file or key
' gives the default passed in. saveAll writes the settings back with WritePrivateProfileString.
' Every read goes through getlines, which loads the whole file into a list of lines, and every
' write then replaces the whole file through SaveFile. Reads and writes in one instance share one
' lock object, so a write's read-modify-save sequence never interleaves with another read or write
' on that instance.
Imports System.IO

Public Class Configuration
    Public runningProgram As Boolean
    Public locked As Boolean
    Public inMetric As Boolean = True
    Public displayDigits As Integer
    Public displayDigitsFormat As String
    Public shutdown As Boolean = False
    Public ConnectionThreadShutdown As Boolean
    Public ReaderThreadShutdown As Boolean
    Public WriterThreadShutdown As Boolean
    Public needToSendDone As Boolean

    Public IPPortNumber As Integer
    Public UDPPortNumber As Integer
    Public enableLoader As Boolean
    Public moveLoadPositionAfterProgram As Boolean
    Public StartProgramOnLoad As Boolean
    Public enableOperatorInterface As Boolean
    Public UserPassword As String
    Public AdminPassword As String
    Public admin As Boolean

    '   ##########################################
    '   ############# Program Stuff  #############
    '   ##########################################
    Public pointsinsteps As New ArrayList()
    Public pointsinmm As ArrayList
    Public programWasModified As Boolean = False

    Public programHasOutOfRangePoints As Boolean = False
    Public lastLoadedProgram As String

    Public stageHasZ As Boolean
    Public oldStyle As Boolean
    Public vm As Integer
    Public hm As Integer
    Public A As Integer
    Public D As Integer
    Public vmZ As Integer
    Public hmZ As Integer
    Public AZ As Integer
    Public DZ As Integer
    Public jfast As Integer
    Public jslow As Integer
    Public jsslow As Integer
    Public jfastz As Integer
    Public jslowz As Integer
    Public jsslowz As Integer
    Public InvertXWhenMoving As Boolean
    Public InvertYWhenMoving As Boolean
    Public maxx As Integer
    Public maxy As Integer
    Public LimitSwitchBuffer As Integer
    Public useZToMove As Boolean
    Public moveZup As Boolean
    Public moveZupDistance As Integer
    Public homeStageWhenProgramRuns As Boolean

    ''' <summary>
    ''' programEndedInterval and lastMoveEndedInterval are stored under the keys
    ''' AutoRunProgramInterval and AutoMoveNextPositionInterval, and both default to 15.
    ''' </summary>
    Public programEndedTime As DateTime
    Public lastMoveEndedTime As DateTime
    Public programEndedInterval As Integer
    Public lastMoveEndedInterval As Integer
    Public checker As Integer

    ''' <summary>
    ''' Stored under the key DefaultProgramLocation.
    ''' </summary>
    Public SavedProgramDirectory As String


    Public AutoMoveNextPosition As Boolean
    Public AutoRunProgram As Boolean

    Public comport As String
    ''' <summary>
    ''' offsetx, offsety and offsetz are stored under the keys HomeX, HomeY and HomeZ, and all three
    ''' default to 0 in load.
    ''' </summary>
    Public offsetx As Integer = 0
    Public offsety As Integer = 0

    Public offsetz As Integer
    ''' <summary>
    ''' Stored under the keys LoadX and LoadY.
    ''' </summary>
    Public loadPositionX As Integer
    Public loadPositionY As Integer

    ''' <summary>
    ''' The constructor calls load, which overwrites these initializers. When the key is missing,
    ''' load supplies its own default, which is also 25600.
    ''' </summary>
    Public StepsPerMM As Integer = 25600
    Public StepsPerMMZ As Integer = 25600

    ''' <summary>
    ''' This is a relative name, so the file is looked up in the process's current directory at the
    ''' moment each read or write runs.
    ''' </summary>
    Private Const configFileName As String = "stage.ini"
    ''' <summary>
    ''' Guards the file reads and writes in getlines, SaveFile, RemovePrivateProfileString and
    ''' WritePrivateProfileString.
    ''' </summary>
    Private FileWritingLock As New Object

    ''' <summary>
    ''' A missing key gives nDefault. A key that is present but holds no valid integer throws from
    ''' Integer.Parse; this includes an empty value from a line like "MaxX=".
    ''' </summary>
    Public Function GetPrivateProfileInt(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer) As Integer
        Dim value As String = GetPrivateProfileString(lpApplicationName, lpKeyName, Nothing)
        If value Is Nothing Then Return nDefault
        Return Integer.Parse(value)
    End Function

    ''' <summary>
    ''' Boolean.Parse accepts "True" or "False" in any case, with surrounding whitespace. That
    ''' matches what Boolean.ToString writes in saveAll. Anything else, such as "1" or "yes", throws
    ''' FormatException.
    ''' </summary>
    Public Function GetPrivateProfileBool(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Boolean) As Boolean
        Dim value As String = GetPrivateProfileString(lpApplicationName, lpKeyName, Nothing)
        If value Is Nothing Then Return nDefault
        Return Boolean.Parse(value)
    End Function

    ''' <summary>
    ''' Double.Parse uses the current culture, so the decimal separator it expects follows the
    ''' machine's regional settings.
    ''' </summary>
    Private Function GetPrivateProfileDouble(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Double) As Double
        Dim value As String = GetPrivateProfileString(lpApplicationName, lpKeyName, Nothing)
        If value Is Nothing Then
            Return nDefault
        End If
        ' Unlike GetPrivateProfileInt and GetPrivateProfileBool, a malformed value here falls back
        ' to the default instead of throwing.
        Try
            Return Double.Parse(value)
        Catch ex As Exception
            Return nDefault
        End Try
    End Function

    ''' <summary>
    ''' The scan skips lines until a whole line equals "[name]", ignoring case. It then stops at the
    ''' next line starting with "[", so only the first copy of a section is searched. A key matches
    ''' only when the key is followed directly by "=". This keeps STAGE_VM from matching STAGE_VM_Z,
    ''' but "STAGE_VM =" is not found. The first match wins.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String) As String
        Dim lines As ArrayList = getlines()
        Dim inSection As Boolean = False

        For iLine As Integer = 0 To lines.Count - 1
            If lines(iLine).StartsWith("[") Then
                If Not inSection Then
                    If String.Equals(lines(iLine), "[" & lpApplicationName & "]", System.StringComparison.CurrentCultureIgnoreCase) Then
                        inSection = True
                    End If
                Else
                    Exit For
                End If
            ElseIf inSection Then
                If lines(iLine).StartsWith(lpKeyName & "=", StringComparison.CurrentCultureIgnoreCase) Then
                    ' Everything after the first "=" is returned, trimmed, so a value may itself
                    ' contain "=". Example: in "STAGE_VM= 1250000" the "=" is at index 8, so
                    ' Remove(0, 9) leaves " 1250000" and the trim gives "1250000".
                    Return lines(iLine).Remove(0, lines(iLine).IndexOf("=") + 1).trim()
                End If
            End If
        Next
        ' This is reached when the file, the section or the key is missing. The Int, Bool and
        ' Double wrappers pass Nothing here so that they can tell a missing key from a present
        ' one.
        Return lpDefault
    End Function

    ''' <summary>
    ''' Only the first matching line in the first copy of the section is removed. When the section
    ''' or the key is absent, the method returns without calling SaveFile and the file is left as it
    ''' was.
    ''' </summary>
    Public Sub RemovePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String)
        ' SyncLock is reentrant for the same thread, so getlines and SaveFile take the lock again
        ' here without blocking. Holding it across both calls keeps another write from landing
        ' between the read and the save.
        SyncLock FileWritingLock
            Dim lines As ArrayList = getlines()
            Dim inSection As Boolean = False
            ' The same section scan as GetPrivateProfileString: a match is searched only between the
            ' wanted header and the next one.
            For iLine As Integer = 0 To lines.Count - 1
                If lines(iLine).StartsWith("[") Then
                    If Not inSection Then
                        If String.Equals(lines(iLine), "[" & lpApplicationName & "]", System.StringComparison.CurrentCultureIgnoreCase) Then
                            inSection = True
                        End If
                    Else
                        Exit Sub
                    End If
                ElseIf inSection Then

                    If lines(iLine).StartsWith(lpKeyName & "=", StringComparison.CurrentCultureIgnoreCase) Then
                        ' Changing the list inside the For loop does no harm, because the method
                        ' exits right after the save.
                        lines.RemoveAt(iLine)
                        SaveFile(lines)
                        Exit Sub
                    End If

                End If
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' The key's line is replaced if it is found in the section. Otherwise the key is inserted at
    ''' the end of that section, or, if the section is missing, appended after a new header at the
    ''' end of the file. With writeOnlyIfKeyNotThere set, an existing line keeps its old value.
    ''' </summary>
    Public Sub WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpstring As String, Optional ByVal writeOnlyIfKeyNotThere As Boolean = False)
        SyncLock FileWritingLock
            Dim lines As ArrayList = getlines()
            ' The key is written as "key= value". GetPrivateProfileString trims the space away, so
            ' the value reads back unchanged.
            Dim writeString As String = lpKeyName & "= " & lpstring
            Dim lookingForSection As Boolean = True
            Dim writeLine As Boolean = True
            For iLine As Integer = 0 To lines.Count - 1

                If lines(iLine).StartsWith("[") Then                     ' a new section
                    If lookingForSection Then                           ' Check if we are already looking at the desired section
                        If String.Equals(lines(iLine), "[" & lpApplicationName & "]", System.StringComparison.CurrentCultureIgnoreCase) Then 'Its the desired section
                            lookingForSection = False
                        End If
                    Else
                        SyncLock lines
                            ' Reaching the next header without finding the key puts the key just
                            ' before that header, which is after the section's last line, blank
                            ' lines included. Example: with lines [A], x=1, [B], writing key y
                            ' with value v into A gives [A], x=1, y= v, [B].
                            lines.Insert(iLine, writeString)
                        End SyncLock
                        writeLine = False
                        Exit For
                    End If
                ElseIf Not lookingForSection Then                       ' a real line
                    If lines(iLine).StartsWith(lpKeyName & "=", StringComparison.CurrentCultureIgnoreCase) Then   ' the actual key
                        If Not writeOnlyIfKeyNotThere Then
                            ' The new line uses the caller's spelling of the key. A line found by
                            ' the case-insensitive match, such as "comport=COM3", becomes
                            ' "COMPORT= ..." when written with "COMPORT".
                            lines(iLine) = writeString                    ' change the line to show the new line
                        End If
                        writeLine = False
                        Exit For
                    End If
                End If
            Next


            ' lookingForSection is still True only if the header was never seen. A new section is
            ' then appended at the end with the key after it. If the section was the last one
            ' in the file, only the key line is appended.
            If lookingForSection Then
                lines.Add("[" & lpApplicationName & "]")
            End If
            If writeLine Then
                lines.Add(writeString)
            End If
            ' The file is rewritten even when nothing changed, for example when
            ' writeOnlyIfKeyNotThere found the key already present.
            SaveFile(lines)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Each call returns a new list with one entry per line and the line endings removed. Callers
    ''' may change that list without affecting any other reader.
    ''' </summary>
    Private Function getlines() As ArrayList
        Dim file As New ArrayList()

        SyncLock FileWritingLock
            Try
                ' FileMode.Open throws if the file is missing. The outer Catch turns that into
                ' an empty list, so every read returns its default and the first write creates
                ' the file. Any other failure is thrown to the caller.
                Dim sr As New StreamReader(New FileStream(configFileName, FileMode.Open))
                Dim sLine As String
                Try
                    While True
                        sLine = sr.ReadLine()
                        If sLine Is Nothing Then
                            Exit While
                        Else
                            file.Add(sLine)
                        End If
                    End While
                Catch ex As Exception
                    ' A read that fails partway must not pass for the whole file:
                    ' WritePrivateProfileString would write the partial list back over it.
                    sr.Close()
                    Throw
                End Try

                sr.Close()
            Catch ex As FileNotFoundException
            End Try
        End SyncLock
        Return file
    End Function

    ''' <summary>
    ''' FileMode.Create truncates an existing file or creates a new one. Each entry is written with
    ''' a line terminator, so getlines reads the same list back. The method takes the lock itself,
    ''' so it can be called on its own or from inside the writers' lock.
    ''' </summary>
    Public Sub SaveFile(ByVal file As ArrayList)
        Dim sw As StreamWriter
        Dim s As String
        SyncLock FileWritingLock
            sw = New StreamWriter(New FileStream(configFileName, FileMode.Create))
            For Each s In file
                sw.WriteLine(s)
            Next
            sw.Close()
            file = Nothing
        End SyncLock

    End Sub
    ''' <summary>
    ''' Every new instance rereads the file here. A missing file leaves all settings at load's
    ''' defaults and is not created, because load only reads.
    ''' </summary>
    Public Sub New()
        runningProgram = False
        load()
    End Sub

    ''' <summary>
    ''' Each of the 46 lookups below rereads the whole file through getlines. A malformed integer or
    ''' Boolean value throws and stops load partway. Fields already read keep their new values, and
    ''' the rest keep their previous ones.
    ''' </summary>
    Public Sub load()
        comport = GetPrivateProfileString("STAGE_CONTROLLER", "COMPORT", "COM1")
        vm = GetPrivateProfileInt("STAGE_CONTROLLER", "STAGE_VM", 1250000)
        hm = GetPrivateProfileInt("STAGE_CONTROLLER", "STAGE_HM", 600000)
        A = GetPrivateProfileInt("STAGE_CONTROLLER", "STAGE_A", 5000000)
        D = GetPrivateProfileInt("STAGE_CONTROLLER", "STAGE_D", 5000000)
        vmZ = GetPrivateProfileInt("STAGE_CONTROLLER", "STAGE_VM_Z", 600000)
        hmZ = GetPrivateProfileInt("STAGE_CONTROLLER", "STAGE_HM_Z", 300000)
        AZ = GetPrivateProfileInt("STAGE_CONTROLLER", "STAGE_A_Z", 5000000)
        DZ = GetPrivateProfileInt("STAGE_CONTROLLER", "STAGE_D_Z", 5000000)
        jfast = GetPrivateProfileInt("STAGE_CONTROLLER", "JOYSTICK_FAST_SPEED", 1200)
        jslow = GetPrivateProfileInt("STAGE_CONTROLLER", "JOYSTICK_SLOW_SPEED", 300)
        jsslow = GetPrivateProfileInt("STAGE_CONTROLLER", "JOYSTICK_SUPER_SLOW_SPEED", 20)
        jfastz = GetPrivateProfileInt("STAGE_CONTROLLER", "JOYSTICK_FAST_SPEED_Z", 1200)
        jslowz = GetPrivateProfileInt("STAGE_CONTROLLER", "JOYSTICK_SLOW_SPEED_Z", 300)
        jsslowz = GetPrivateProfileInt("STAGE_CONTROLLER", "JOYSTICK_SUPER_SLOW_SPEED_Z", 20)
        InvertXWhenMoving = GetPrivateProfileBool("STAGE_CONTROLLER", "InvertXWhenMoving", False)
        InvertYWhenMoving = GetPrivateProfileBool("STAGE_CONTROLLER", "InvertYWhenMoving", True)
        useZToMove = GetPrivateProfileBool("STAGE_CONTROLLER", "UseZToMove", False)
        moveZupDistance = GetPrivateProfileInt("STAGE_CONTROLLER", "MoveZUpDistance", 102400)
        moveZup = GetPrivateProfileBool("STAGE_CONTROLLER", "MoveZUp", False)
        SavedProgramDirectory = GetPrivateProfileString("STAGE_CONTROLLER", "DefaultProgramLocation", "C:\Elvovia\Saved Position Programs")
        AutoMoveNextPosition = GetPrivateProfileBool("STAGE_CONTROLLER", "AutoMoveNextPosition", False)
        AutoRunProgram = GetPrivateProfileBool("STAGE_CONTROLLER", "AutoRunProgram", False)
        homeStageWhenProgramRuns = GetPrivateProfileBool("STAGE_CONTROLLER", "RehomeOnProgramRun", False)
        lastMoveEndedInterval = GetPrivateProfileInt("STAGE_CONTROLLER", "AutoMoveNextPositionInterval", 15)
        programEndedInterval = GetPrivateProfileInt("STAGE_CONTROLLER", "AutoRunProgramInterval", 15)
        StepsPerMM = GetPrivateProfileInt("STAGE_CONTROLLER", "StepConvert", 25600)
        StepsPerMMZ = GetPrivateProfileInt("STAGE_CONTROLLER", "StepConvertZ", 25600)
        inMetric = GetPrivateProfileBool("STAGE_CONTROLLER", "UseMetric", True)
        displayDigits = GetPrivateProfileInt("STAGE_CONTROLLER", "DisplayDigits", 3)
        ' Keeps displayDigits in the range 1 to 6. A stored 0 or 7 becomes 3, while 1 and 6 are
        ' kept as they are.
        If displayDigits > 6 Or displayDigits < 1 Then displayDigits = 3
        offsetx = GetPrivateProfileInt("STAGE_CONTROLLER", "HomeX", 0)
        offsety = GetPrivateProfileInt("STAGE_CONTROLLER", "HomeY", 0)
        offsetz = GetPrivateProfileInt("STAGE_CONTROLLER", "HomeZ", 0)
        maxx = GetPrivateProfileInt("STAGE_CONTROLLER", "MaxX", 0)
        maxy = GetPrivateProfileInt("STAGE_CONTROLLER", "MaxY", 0)
        LimitSwitchBuffer = GetPrivateProfileInt("STAGE_CONTROLLER", "LimitSwitchBuffer", 25600)
        loadPositionX = GetPrivateProfileInt("STAGE_CONTROLLER", "LoadX", 0)
        loadPositionY = GetPrivateProfileInt("STAGE_CONTROLLER", "LoadY", 0)
        IPPortNumber = GetPrivateProfileInt("STAGE_CONTROLLER", "IP_PORT_NUMBER", 8720)
        UDPPortNumber = GetPrivateProfileInt("STAGE_CONTROLLER", "UDP_PORT_NUMBER", 8721)
        enableLoader = GetPrivateProfileBool("STAGE_CONTROLLER", "ENABLE_LOADER", False)
        moveLoadPositionAfterProgram = GetPrivateProfileBool("STAGE_CONTROLLER", "MOVE_LOAD_POSITION", True)
        StartProgramOnLoad = GetPrivateProfileBool("STAGE_CONTROLLER", "START_ON_LOAD", False)
        ' The two passwords are read from the APPLICATION section; every other setting here is
        ' read from STAGE_CONTROLLER.
        UserPassword = GetPrivateProfileString("APPLICATION", "UserPassword", "")
        AdminPassword = GetPrivateProfileString("APPLICATION", "AdminPassword", "")
        enableOperatorInterface = GetPrivateProfileBool("STAGE_CONTROLLER", "ENABLE_OPERATOR_INTERFACE", False)

    End Sub

    ''' <summary>
    ''' Each WritePrivateProfileString call rereads and rewrites the whole file, so this performs 42
    ''' full rewrites, one per key.
    ''' </summary>
    Public Sub saveAll()
        ' IP_PORT_NUMBER, UDP_PORT_NUMBER, ENABLE_LOADER and ENABLE_OPERATOR_INTERFACE are read by
        ' load but not written here. Their lines in the file stay as they are, whatever the fields
        ' now hold.
        WritePrivateProfileString("STAGE_CONTROLLER", "STAGE_VM", vm.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "STAGE_HM", hm.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "STAGE_A", A.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "STAGE_D", D.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "STAGE_VM_Z", vmZ.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "STAGE_HM_Z", hmZ.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "STAGE_A_Z", AZ.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "STAGE_D_Z", DZ.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "JOYSTICK_FAST_SPEED", jfast.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "JOYSTICK_SLOW_SPEED", jslow.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "JOYSTICK_SUPER_SLOW_SPEED", jsslow.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "JOYSTICK_FAST_SPEED_Z", jfastz.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "JOYSTICK_SLOW_SPEED_Z", jslowz.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "JOYSTICK_SUPER_SLOW_SPEED_Z", jsslowz.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "COMPORT", comport)
        WritePrivateProfileString("STAGE_CONTROLLER", "InvertXWhenMoving", InvertXWhenMoving.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "InvertYWhenMoving", InvertYWhenMoving.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "UseZToMove", useZToMove.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "MoveZUp", moveZup.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "MoveZUpDistance", moveZupDistance.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "DefaultProgramLocation", SavedProgramDirectory)
        WritePrivateProfileString("STAGE_CONTROLLER", "AutoMoveNextPosition", AutoMoveNextPosition.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "AutoRunProgram", AutoRunProgram.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "RehomeOnProgramRun", homeStageWhenProgramRuns.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "AutoMoveNextPositionInterval", lastMoveEndedInterval.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "AutoRunProgramInterval", programEndedInterval.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "UseMetric", inMetric.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "StepConvert", StepsPerMM.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "StepConvertZ", StepsPerMMZ.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "DisplayDigits", displayDigits.ToString)
        ' HomeX through LoadY pass Integer fields directly to the String parameter, where they are
        ' converted to their decimal text, the same as the ToString calls above.
        WritePrivateProfileString("STAGE_CONTROLLER", "HomeX", offsetx)
        WritePrivateProfileString("STAGE_CONTROLLER", "HomeY", offsety)
        WritePrivateProfileString("STAGE_CONTROLLER", "HomeZ", offsetz)
        WritePrivateProfileString("STAGE_CONTROLLER", "MaxX", maxx)
        WritePrivateProfileString("STAGE_CONTROLLER", "MaxY", maxy)
        WritePrivateProfileString("STAGE_CONTROLLER", "LimitSwitchBuffer", LimitSwitchBuffer)
        WritePrivateProfileString("STAGE_CONTROLLER", "LoadX", loadPositionX)
        WritePrivateProfileString("STAGE_CONTROLLER", "LoadY", loadPositionY)
        WritePrivateProfileString("STAGE_CONTROLLER", "MOVE_LOAD_POSITION", moveLoadPositionAfterProgram.ToString)
        WritePrivateProfileString("STAGE_CONTROLLER", "START_ON_LOAD", StartProgramOnLoad.ToString)
        ' If the file has no APPLICATION section yet, WritePrivateProfileString appends the header
        ' and the key to the end of the file.
        WritePrivateProfileString("APPLICATION", "UserPassword", UserPassword)
        WritePrivateProfileString("APPLICATION", "AdminPassword", AdminPassword)
    End Sub
End Class
