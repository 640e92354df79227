''' <summary>
''' Keeps one string value for each named drive variable in an array whose slots follow the order of
''' the Variables enum. It also offers shared lookups of a short label and a longer help text for
''' each variable. Callers read and write values either with an enum member, which indexes the array
''' directly, or with the member's name as text, which Enum.Parse turns into the member first. The
''' description methods that take text follow the same path into their enum overloads. Each instance
''' owns its own array, whose elements stay Nothing until set, while the descriptions are fixed text
''' shared by all instances.
''' </summary>
Class DriveVariables
    ''' <summary>
    ''' Members are numbered from 0 upward in declaration order (A = 0, C1 = 1, up to XX = 71), and
    ''' that number is the slot used in values. Reordering or inserting members therefore moves
    ''' every later value to a different slot, although the array length follows the member count on
    ''' its own. IF and IN are bracketed because they are keywords, but the name strings "IF" and
    ''' "IN" still parse to them.
    ''' </summary>
    Enum Variables
        A = 0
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
        BY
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
    ''' Members take the default numbering from 0 in declaration order, so ACCL = 0 and each later
    ''' name is one higher. ERROR is bracketed because Error is a keyword.
    ''' </summary>
    Enum lvariables
        ACCL
        ACLT
        ADS
        ADS_1
        ADS_2
        ADS_3
        ADS_4
        AIN
        BAUD
        BAUD_1
        BAUD_2
        BKGDA
        BLM
        BLSH
        COMDT
        CTR1
        CTR2
        CTR3
        DAS
        DAS_1
        DAS_2
        DAS_3
        DAS_4
        DCLT
        DECL
        DISP
        DN
        DRVTP
        ECHO
        ECHO_1
        ECHO_2
        EDB
        ERRA
        [ERROR]
        EUNIT
        HAS
        HCDT
        IO
        IO_11
        IO_12
        IO_13
        IO_14
        IO_15
        IO_16
        IO_17
        IO_18
        IO_21
        IO_22
        IO_23
        IO_24
        IO_25
        IO_26
        IO_31
        IO_32
        IO_33
        IO_34
        IO_35
        IO_36
        IO_41
        IO_42
        IO_43
        IO_44
        IO_45
        IO_46
        IO_51
        IO_52
        IO_53
        IO_54
        IO_55
        IO_56
        IOF
        IOF_10
        IOF_20
        IOF_30
        IOF_40
        IOF_50
        IOS
        IOS_11
        IOS_12
        IOS_13
        IOS_14
        IOS_15
        IOS_16
        IOS_17
        IOS_18
        IOS_21
        IOS_22
        IOS_23
        IOS_24
        IOS_25
        IOS_26
        IOS_31
        IOS_32
        IOS_33
        IOS_34
        IOS_35
        IOS_36
        IOS_41
        IOS_42
        IOS_43
        IOS_44
        IOS_45
        IOS_46
        IOS_51
        IOS_52
        IOS_53
        IOS_54
        IOS_55
        IOS_56
        JOGS
        JSC
        JSDB
        JSFS
        LDCLT
        LDECL
        MAC
        MHC
        MRC
        MSDT
        MSEL
        MUNIT
        PAUSM
        PFMT
        PMHCC
        PMV
        POS
        POSCAP
        PRMPT
        RATIO
        RATIOW
        SER
        SMOVR
        STEPW
        STLDM
        STLF
        TI1
        TI2
        TI3
        TI4
        TP1
        TP2
        TP3
        TP4
        TT1
        TT2
        TT3
        TT4
        TV
        VEL
        VER
        VI
        VM
        ACL
        BIO
        BKGD
        BLE
        BSY
        CSE
        DCL
        DRVEN
        DRVFS
        DRVRS
        EE
        ERR
        ESC
        FAULT
        GECHE
        HAE
        HELD
        HOST
        INP
        JSE
        JSHCE
        LIMSTP
        LOCK
        LOGO
        MVG
        PARTY
        PAUSD
        PCHG
        PME
        QUED
        RATIOE
        STALL
        STLDE
        TIE1
        TIE2
        TIE3
        TIE4
        TPE1
        TPE2
        TPE3
        TPE4
        TTE1
        TTE2
        TTE3
        TTE4
        TTR1
        TTR2
        TTR3
        TTR4
        TVE
        VAE
        VCHG
    End Enum

    ''' <summary>
    ''' The declared bound is the member count minus one, so with 72 members the array has slots 0
    ''' through 71, exactly one per member. GetValues runs as each instance is created, so the size
    ''' always matches the enum as compiled.
    ''' </summary>
    Public values(System.Enum.GetValues(GetType(Variables)).Length - 1) As String

    ''' <summary>
    ''' Enum.Parse is case-sensitive here, so "vm" fails with an ArgumentException, as does an
    ''' unknown name, and Nothing raises ArgumentNullException. A digit string also parses: "3"
    ''' gives member D, while "99" parses but then fails when indexing, with
    ''' IndexOutOfRangeException. Example: "VM" parses to member 17 and returns values(17).
    ''' </summary>
    Public Function [get](ByVal name As String) As String
        Return values(System.Enum.Parse(GetType(Variables), name))
    End Function

    ''' <summary>
    ''' Uses the same parsing as get, so the same names and the same failures apply. The value
    ''' replaces whatever the slot held, and Nothing can be stored, which makes a later get return
    ''' Nothing.
    ''' </summary>
    Public Sub [set](ByVal name As String, ByVal value As String)
        values(System.Enum.Parse(GetType(Variables), name)) = value
    End Sub

    ''' <summary>
    ''' With no As clause the result is typed Object. The parsed member arrives as a boxed Variables
    ''' value and is handed to the enum overload below, which supplies the text. Parse failures are
    ''' the same as for get, so an unknown name throws instead of returning an empty label.
    ''' </summary>
    Public Shared Function getDescription(ByVal name As String)
        Return DriveVariables.getDescription(System.Enum.Parse(GetType(Variables), name))
    End Function
    ''' <summary>
    ''' Follows the same path as the short form and ends in getLongDescription for the parsed
    ''' member. An unknown or differently cased name throws before any lookup happens.
    ''' </summary>
    Public Shared Function getLongDescription(ByVal name As String)
        Return DriveVariables.getLongDescription(System.Enum.Parse(GetType(Variables), name))
    End Function

    ''' <summary>
    ''' No parsing happens here; the member's number is the index. A value cast from an integer
    ''' outside 0 to 71 throws IndexOutOfRangeException instead of returning text.
    ''' </summary>
    Public Function [get](ByVal name As Variables) As String
        Return values(name)
    End Function

    ''' <summary>
    ''' Writes the slot directly, with the same index range as the enum get. A value stored here is
    ''' visible through the text get under the member's name, since both reach the same slot.
    ''' </summary>
    Public Sub [set](ByVal name As Variables, ByVal value As String)
        values(name) = value
    End Sub

    ''' <summary>
    ''' Labels are not unique: R1 to R3, D1 to D4 and S1 to S4 share text, R8 and N1 both read "Slow
    ''' Speed", and R9 and N3 both read "Fast Speed". A label therefore cannot be mapped back to a
    ''' single member. The result is typed Object because there is no As clause.
    ''' </summary>
    Public Shared Function getDescription(ByVal name As Variables)
        ' Each declared member has its own Case, so the order of the Cases has no effect on the
        ' result.
        Select Case name
            Case Variables.A
                Return "Acceleration"
            Case Variables.C1
                Return "Counter 1"
            Case Variables.CE
                Return "Software reset enable"
            Case Variables.D
                Return "Deceleration"
            Case Variables.DE
                Return "Drive enable"
            Case Variables.HC
                Return "Motor holding current"
            Case Variables.HT
                Return "Hold current delay time"
            Case Variables.JE
                Return "Jog enable"
            Case Variables.LM
                Return "Limit stop modes"
            Case Variables.MT
                Return "Motor settling delay time"
            Case Variables.NE
                Return "Numeric enable"
            Case Variables.R1
                Return "User registers"
            Case Variables.R2
                Return "User registers"
            Case Variables.R3
                Return "User registers"
            Case Variables.R4
                Return "User registers (used as joystick deadband)"
            Case Variables.RC
                Return "Motor run current"
            Case Variables.VI
                Return "Initial velocity"
            Case Variables.VM
                Return "Maximum velocity"
            Case Variables.BD
                Return "Communications BAUD rate"
            Case Variables.CK
                Return "Check sum enable"
            Case Variables.D1
                Return "Input switch debounce"
            Case Variables.D2
                Return "Input switch debounce"
            Case Variables.D3
                Return "Input switch debounce"
            Case Variables.D4
                Return "Input switch debounce"
            Case Variables.D5
                Return "Analog input filter"
            Case Variables.DG
                Return "Disable global response"
            Case Variables.DN
                Return "Device name"
            Case Variables.EM
                Return "Echo mode"
            Case Variables.ES
                Return "Escape"
            Case Variables.LK
                Return "Lock user program"
            Case Variables.MS
                Return "Microstep resolution select"
            Case Variables.PY
                Return "Party mode enable"
            Case Variables.QD
                Return "Queued"
            Case Variables.S1
                Return "Setup I/O 1 - 4 & 9 - 12"
            Case Variables.S2
                Return "Setup I/O 1 - 4 & 9 - 12"
            Case Variables.S3
                Return "Setup I/O 1 - 4 & 9 - 12"
            Case Variables.S4
                Return "Setup I/O 1 - 4 & 9 - 12"
            Case Variables.S5
                Return "Set analog input"
            Case Variables.TE
                Return "Trip enable"
            Case Variables.TI
                Return "Trip on input"
            Case Variables.TP
                Return "Trip on position"
            Case Variables.TT
                Return "Trip on time"
            Case Variables.BY
                Return "Program executing"
            Case Variables.EF
                Return "Error flag"
            Case Variables.ER
                Return "Error"
            Case Variables.I1
                Return "Input 1"
            Case Variables.I2
                Return "Input 2"
            Case Variables.I3
                Return "Input 3"
            Case Variables.I4
                Return "Input 4"
            Case Variables.I5
                Return "Input 5 (analog)"
            ' After the dot a keyword needs no brackets, so Variables.IF and Variables.IN name the
            ' bracketed members.
            Case Variables.IF
                Return "Input variable pending"
            Case Variables.IL
                Return "Read inputs 1 - 4 as a group"
            Case Variables.IN
                Return "Read inputs 1 - 4 and 9 - 12 as a group"
            Case Variables.MD
                Return "Motion mode"
            Case Variables.MP
                Return "Moving to position"
            Case Variables.MV
                Return "Moving"
            Case Variables.P
                Return "Position counter"
            Case Variables.PN
                Return "Part number"
            Case Variables.SN
                Return "Serial number"
            Case Variables.V
                Return "velocity"
            Case Variables.VC
                Return "Velocity changing"
            Case Variables.VR
                Return "Firmware version"
            Case Variables.R5
                Return "Temp Variable"
            Case Variables.R6
                Return "Current Speed"
            Case Variables.R7
                Return "Joystick Center"
            Case Variables.R8
                Return "Slow Speed"
            Case Variables.R9
                Return "Fast Speed"
            Case Variables.N1
                Return "Slow Speed"
            Case Variables.N2
                Return "Medium Speed"
            Case Variables.N3
                Return "Fast Speed"
            Case Variables.PV
                Return "Program Version"
            Case Variables.XX
                Return "Moved Counter"
            ' Reached only by numbers outside the declared members, for example CType(99,
            ' Variables), which then gets an empty string.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns help text giving units, allowed codes and recommended settings for each member. S1
    ''' to S4 differ only in their leading name, and R5 to R7 and PV repeat their short labels word
    ''' for word. Like the short form it is typed Object, and it covers every declared member with
    ''' its own Case.
    ''' </summary>
    Public Shared Function getLongDescription(ByVal name As Variables)
        Select Case name
            Case Variables.A
                Return "Acceleration rate when using a MR, MA, HI, or HM command (HI and HM require a home switch and therefore won't work.)"
            Case Variables.C1
                Return "Seems to be the same thing as ""P"", measured in different units."
            Case Variables.CE
                Return "Controls the response of the drive to a CTRL-C. (The software does not send CTRL-C.)"
            Case Variables.D
                Return "Deceleration rate when using a MR, MA, HI, or HM command (HI and HM require a home switch and therefore won't work.)"
            Case Variables.DE
                Return "Set to 0 to turn off the motor."
            Case Variables.HC
                Return "Current used to hold the motor in place when it is not moving."
            Case Variables.HT
                Return "Time after a move command before the hold current is applied. (Before this the run current is applied.)"
            Case Variables.JE
                Return "Enables an input to be used as a jog command."
            Case Variables.LM
                ' LM takes a code from 1 to 6, each a combination of homing, deceleration and
                ' program-stop behaviour as listed in the text.
                Return "1=normal, 2=no homing, 3=stop program, 4=no deceleration, 5=no homing or decel., 6=stop program and no decel."
            Case Variables.MT
                Return "After a move command, wait this long (milliseconds) to allow the motor to settle."
            Case Variables.NE
                Return "Lets you enter numbers into the terminal to execute move commands. (Not used by the software.)"
            Case Variables.R1
                Return "User register 1. Used as a temp value by the joystick program."
            Case Variables.R2
                Return "User register 2. Used as a temp value by the joystick program."
            Case Variables.R3
                Return "User register 3. Used by the joystick program as the final move speed value."
            Case Variables.R4
                Return "User register 4. Used by the joystick program as the deadband. Suggested value=35."
            Case Variables.RC
                Return "Run current. Use too much and something will melt :)"
            Case Variables.VI
                Return "Starting speed for a move command."
            Case Variables.VM
                Return "Top speed for a move command."
            Case Variables.BD
                Return "Communications BAUD rate. Should be 96."
            Case Variables.CK
                Return "Check sum enable. Should be 0."
            Case Variables.D1
                Return "Input 1 must be stable for this many milliseconds before a change in state will be detected."
            Case Variables.D2
                Return "Input 2 must be stable for this many milliseconds before a change in state will be detected."
            Case Variables.D3
                Return "Input 3 must be stable for this many milliseconds before a change in state will be detected."
            Case Variables.D4
                Return "Input 4 must be stable for this many milliseconds before a change in state will be detected."
            Case Variables.D5
                Return "Uses an exponential weighted moving average filter function to remove ""spikes"" from the analog input."
            Case Variables.DG
                Return "If set, drive will not respond to global commands. The software does not issue global commands, but this should be set to 1 anyway."
            Case Variables.DN
                Return "Drive name. If you change this the software WILL NOT WORK, so don't change it unless you feel like writing new software."
            Case Variables.EM
                Return "Echo mode. Should be 0."
            Case Variables.ES
                Return "Controls the response of the drive to an ESC key."
            Case Variables.LK
                Return "Locks the user program so it cannot be viewed or edited until the device is reset to FD."
            Case Variables.MS
                ' The microstep setting accepts only the listed values, not every integer between
                ' them; the text recommends 256.
                Return "Changes the number of microsteps per revolution. The move commands use microsteps. Valid values are 1, 2, 4, 8, 16, 32, 64, 128, 256, 5, 10, 25, 50, 100, 125, 200, 250, 108, 127, 180. Should be 256."
            Case Variables.PY
                Return "Party mode. Should be 1. If it isn't the software can't talk to the drive."
            Case Variables.QD
                Return "Queued flag. Should be 0. If 1 drive will respond to commands issues to a drive named ""^""."
            Case Variables.S1
                ' The setup value is three comma-separated fields: the I/O type code, the
                ' polarity, then sinking or sourcing. Type codes below 16 configure inputs and
                ' codes from 16 upward configure outputs.
                Return "S1 = <type>, <active low=0/ active high=1>,<sinking=0/ sourcing=1> type:0=input, 1=home, 2=+limit, 3=-limit, 4=EX 1, 5=stop, 6=pause, 7=jog+, 8=jog-, 11=reset. 16=output, 17=moving, 18=error, 19=stall, 20=velocity changing, 23=moving to position."
            Case Variables.S2
                Return "S2 = <type>, <active low=0/ active high=1>,<sinking=0/ sourcing=1> type:0=input, 1=home, 2=+limit, 3=-limit, 4=EX 1, 5=stop, 6=pause, 7=jog+, 8=jog-, 11=reset. 16=output, 17=moving, 18=error, 19=stall, 20=velocity changing, 23=moving to position."
            Case Variables.S3
                Return "S3 = <type>, <active low=0/ active high=1>,<sinking=0/ sourcing=1> type:0=input, 1=home, 2=+limit, 3=-limit, 4=EX 1, 5=stop, 6=pause, 7=jog+, 8=jog-, 11=reset. 16=output, 17=moving, 18=error, 19=stall, 20=velocity changing, 23=moving to position."
            Case Variables.S4
                Return "S4 = <type>, <active low=0/ active high=1>,<sinking=0/ sourcing=1> type:0=input, 1=home, 2=+limit, 3=-limit, 4=EX 1, 5=stop, 6=pause, 7=jog+, 8=jog-, 11=reset. 16=output, 17=moving, 18=error, 19=stall, 20=velocity changing, 23=moving to position."
            Case Variables.S5
                ' S5 takes two fields, the input kind and then the range code, with each range
                ' code covering one voltage range and one current range.
                Return "S5=<9=voltage, 10=current>, <0=0-5V, 4-20mA, 1=0-10V, 0-20mA>"
            Case Variables.TE
                Return "Trip enable. Using trips is not supported by the joystick program."
            Case Variables.TI
                Return "Trip on input. Using trips is not supported by the joystick program."
            Case Variables.TP
                Return "Trip on position. Using trips is not supported by the joystick program."
            Case Variables.TT
                Return "Trip on time. Using trips is not supported by the joystick program."
            Case Variables.BY
                Return "1 if the joystick (or some other) program is running, 0 otherwise."
            Case Variables.EF
                Return "1 if an error has occurred, 0 otherwise. Cleared by reading the ER variable."
            Case Variables.ER
                Return "Error number of the last error."
            Case Variables.I1
                Return "Input 1 value, if IO 1 is configured as an input."
            Case Variables.I2
                Return "Input 2 value, if IO 2 is configured as an input."
            Case Variables.I3
                Return "Input 3 value, if IO 3 is configured as an input."
            Case Variables.I4
                Return "Input 4 value, if IO 4 is configured as an input."
            Case Variables.I5
                ' The analog reading spans 0 to 1023.
                Return "Analog Input value, between 0 and 1023."
            Case Variables.IF
                Return "If 1, program is waiting for the user to input a variable. The joystick program does not do this."
            Case Variables.IL
                Return "Read inputs as a bitstring, 4321"
            Case Variables.IN
                Return "Read inputs as a bitstring, 4321"
            Case Variables.MD
                Return "Shows what the last motion command was."
            Case Variables.MP
                Return "True if executing a MA or MR instruction, or waiting for MT following one of those instructions."
            Case Variables.MV
                Return "True if the motor is moving."
            Case Variables.P
                Return "Position counter. Set by the software to 0 at the location of the limit switch."
            Case Variables.PN
                Return "Part number."
            Case Variables.SN
                Return "Serial number."
            Case Variables.V
                Return "Velocity in steps per second."
            Case Variables.VC
                Return "True if accelerating or decelerating."
            Case Variables.VR
                Return "Firmware version."
            Case Variables.R5
                Return "Temp Variable"
            Case Variables.R6
                Return "Current Speed"
            Case Variables.R7
                Return "Joystick Center"
            Case Variables.R8
                Return "Slow speed for program 1 or 2, number of speeds for program 4 or 5"
            Case Variables.R9
                Return "Fast Speed for all programs except #3. This variable is set by the ""setJoystickMaxSpeed"" function."
            Case Variables.N1
                Return "Slow Speed for the 3-speed joystick with speed indicator LED"
            Case Variables.N2
                Return "Medium Speed for the 3-speed joystick with speed indicator LED"
            Case Variables.N3
                Return "Fast Speed for the 3-speed joystick with speed indicator LED"
            Case Variables.PV
                Return "Program Version"
            Case Variables.XX
                Return "Moved Counter, used for sending motion stopped events."
            ' As in the short form, only numbers outside the declared members reach this branch,
            ' and they get an empty string rather than an exception.
            Case Else
                Return ""
        End Select
    End Function


End Class
