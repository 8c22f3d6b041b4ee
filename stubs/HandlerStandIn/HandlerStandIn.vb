' Stand-in for the wafer handler hardware: the elevator controller E and the motor drives F R S T U
' on one serial line, with the vacuum valves, the sensors and the wafers they move. It plays the
' far end of the pseudo-terminal pair that stubs/start.sh makes, and answers every command from
' its own state; the IO map, positions and cassette geometry come from the program's settings
' file through the program's own Configuration class.
'
' mono HandlerStandIn.exe <port> [--slots 1,2,5-7] [--size 32] [--absent F,S] [--settings file]
' Standard input, one command a line (each answered on standard output with "ok" or "?"):
'   set <IO> <0|1|auto>   holds an input (E21, T5, ...) at a value, or gives it back to the state
'   press <IO>            holds an input at 1 for half a second (a push button)
'   take <where>          takes a wafer away by hand: a slot number, ee, macro or stage
'   put <where>           puts a wafer there by hand
'   size <flags>          cassette size switch value (0 = no cassette)
'   state                 prints the size and where the wafers are
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports TorleLio.Enums

''' <summary>
''' Plays the handler's drives on the serial link. A drive echoes each command with CRLF, then
''' prints a value with CRLF for a read and ends with the prompt ">" ("?" on an error). Positions
''' are kept per drive in physical counts: the home switch of each drive sits at 0, F's up sensor
''' at 0 with its limit switches at +-1025000, and P (POS on E) counts from where it was last set.
''' </summary>
Module HandlerStandIn
    Const Names As String = "EFRSTU"
    Const SlewRate As Double = 500000    ' counts a second
    Const MoveRate As Double = 2000000
    Const MinMoveTime As Double = 0.1    ' seconds
    Const FarLimit As Double = 10000000  ' the limit switch at the far end of travel
    Const FlipLimit As Double = 1025000
    Const RotationFlag As Double = 100000
    Const Tolerance As Double = 10

    Dim configs As Configuration
    Dim gate As New Object
    Dim port As FileStream
    Dim trailer As String = ""
    Dim locations As New Dictionary(Of Integer, IOLocation)

    Dim present() As Boolean = {True, True, True, True, True, True}
    Dim phys() As Double = {-100000, 1027500, 200000, 20000, -20000, -20000}
    Dim offset(5), counterZero(5), moveFrom(5), moveTo(5), moveTime(5), lastFrom(5), lastTo(5) As Double
    Dim moving(5), slewing(5), entering(5), running(5) As Boolean
    Dim slewDir(5) As Integer
    Dim moveStart(5) As DateTime
    Dim vars(5) As Dictionary(Of String, Double)
    Dim program(5) As List(Of String)
    Dim ioKind(5), ioActive(5), outputs(5) As Dictionary(Of Integer, Integer)
    Dim forced As New Dictionary(Of IOLocation, Integer)

    Dim cassetteSize As Integer = 32
    Dim slots(25) As Boolean
    Dim onEffector, onMacro, onStage As Boolean

    Sub Main(ByVal args() As String)
        Dim path As String = Nothing
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "--slots"
                    i += 1
                    For Each s As Integer In ParseSlots(args(i))
                        slots(s) = True
                    Next
                Case "--size"
                    i += 1
                    cassetteSize = Integer.Parse(args(i))
                Case "--absent"
                    i += 1
                    For Each c As Char In args(i).ToUpper()
                        If Names.IndexOf(c) >= 0 Then present(Names.IndexOf(c)) = False
                    Next
                Case "--settings"
                    i += 1
                    Configuration.SettingsFile = args(i)
                Case Else
                    path = args(i)
            End Select
            i += 1
        End While
        If path Is Nothing Then
            Console.Error.WriteLine("usage: mono HandlerStandIn.exe <port> [--slots 1,2,5-7] [--size 32] [--absent F,S] [--settings file]")
            Environment.Exit(2)
        End If

        configs = New Configuration
        configs.load()
        For Each l As IOLocation In [Enum].GetValues(GetType(IOLocation))
            If l <> IOLocation.UNKNOWN Then locations(Key(Configuration.IODrive(l), Configuration.IONumber(l))) = l
        Next
        For d As Integer = 0 To 5
            offset(d) = phys(d)
            counterZero(d) = phys(d)
            program(d) = New List(Of String)
            ioKind(d) = New Dictionary(Of Integer, Integer)
            ioActive(d) = New Dictionary(Of Integer, Integer)
            outputs(d) = New Dictionary(Of Integer, Integer)
            vars(d) = New Dictionary(Of String, Double)
            Dim builtins As String = If(d = Drive.E, "ACCL DECL VM MHC MRC PITCH HCDT LDCLT MSDT VI EDB EE TPE1 TTE1 ERROR PARTY", "A D VM VI HC RC HT LM MT ER R1 R2 R3 R4")
            For Each v As String In builtins.Split(" "c)
                vars(d)(v) = 0
            Next
            For Each l As IOLocation In locations.Values
                If Configuration.IODrive(l) = d Then
                    ioKind(d)(Configuration.IONumber(l)) = IOType.input
                    ioActive(d)(Configuration.IONumber(l)) = 1
                End If
            Next
        Next
        vars(Drive.E)("PARTY") = 1
        For d As Integer = 1 To 5
            vars(d)("HC") = 5
        Next

        Dim reader As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        port = New FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim ticker As New Thread(AddressOf Tick)
        ticker.IsBackground = True
        ticker.Start()
        Dim operatorInput As New Thread(AddressOf ReadOperator)
        operatorInput.IsBackground = True
        operatorInput.Start()
        Console.WriteLine("HandlerStandIn listening on " & path)
        Console.Out.Flush()

        ' The link's end closing (socat gone) ends the stand-in; the end of standard input does not.
        Dim line As New Text.StringBuilder
        Dim buffer(255) As Byte
        Try
            Dim n As Integer = reader.Read(buffer, 0, buffer.Length)
            While n > 0
                For k As Integer = 0 To n - 1
                    If buffer(k) = 10 Then
                        Handle(line.ToString())
                        line.Clear()
                    Else
                        line.Append(ChrW(buffer(k)))
                    End If
                Next
                n = reader.Read(buffer, 0, buffer.Length)
            End While
        Catch ex As IOException
        End Try
        Console.WriteLine("HandlerStandIn: link closed")
    End Sub

    Function ParseSlots(ByVal text As String) As List(Of Integer)
        Dim ret As New List(Of Integer)
        For Each part As String In text.Split(","c)
            If part.Trim() = "" Then Continue For
            Dim ends() As String = part.Split("-"c)
            For s As Integer = Integer.Parse(ends(0)) To Integer.Parse(ends(ends.Length - 1))
                If s >= 1 And s <= 25 Then ret.Add(s)
            Next
        Next
        Return ret
    End Function

    Function Key(ByVal d As Integer, ByVal n As Integer) As Integer
        Return d * 1000 + n
    End Function

    Function Num(ByVal text As String) As Double
        Return Double.Parse(text.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

#Region "Serial commands"
    ''' <summary>
    ''' Answers one line from the link. Lines start with the drive letter, "*" for all drives
    ''' (the global stop, unanswered); absent drives and blank lines get nothing.
    ''' </summary>
    Sub Handle(ByVal line As String)
        line = line.Replace(vbCr, "").Replace(ChrW(27), "")
        If line.Trim() = "" Then Return
        SyncLock gate
            If line.StartsWith("*") Then
                For d As Integer = 0 To 5
                    moving(d) = False
                    running(d) = False
                Next
                Return
            End If
            Dim drv As Integer = Names.IndexOf(Char.ToUpper(line(0)))
            If drv < 0 OrElse Not present(drv) Then Return
            Dim cmd As String = line.Substring(1).Trim().ToUpper()
            Dim reply As String
            trailer = ""
            If entering(drv) Then
                ' Program entry: each line is stored and echoed without a prompt until PG / PGM.
                If cmd = If(drv = Drive.E, "PGM", "PG") Then
                    entering(drv) = False
                    reply = line & vbCrLf & ">"
                Else
                    program(drv).Add(cmd)
                    reply = line & vbCrLf
                End If
            Else
                Try
                    Dim value As String = Execute(drv, cmd)
                    If value Is Nothing Then
                        reply = line & vbCrLf & ">"
                    ElseIf value = vbLf Then
                        reply = line & vbCrLf
                    Else
                        reply = line & vbCrLf & value & vbCrLf & ">"
                    End If
                Catch ex As Exception
                    vars(drv)(If(drv = Drive.E, "ERROR", "ER")) = 20
                    reply = line & vbCrLf & "?"
                End Try
            End If
            Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes(reply & trailer)
            port.Write(bytes, 0, bytes.Length)
            port.Flush()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Carries out one command. Returns the value a read prints, Nothing for a plain prompt, or
    ''' vbLf for no prompt (PG 1 / PGM 1); throws for anything the drive would refuse.
    ''' </summary>
    Function Execute(ByVal d As Integer, ByVal cmd As String) As String
        Dim words() As String = cmd.Split(New Char() {" "c}, 2)
        Dim head As String = words(0)
        Dim rest As String = If(words.Length > 1, words(1).Trim(), "")
        Dim elevator As Boolean = (d = Drive.E)
        Select Case head
            Case "PR", "PRINT", "PRINT1"
                If (head = "PR") = elevator Then Throw New ArgumentException(cmd)
                Return ReadValue(d, rest)
            Case "VA", "VAR"
                Dim parts() As String = rest.Split("="c)
                Dim name As String = parts(0).Trim()
                If name = "" Then Throw New ArgumentException(cmd)
                vars(d)(name) = If(parts.Length > 1, Num(parts(1)), If(vars(d).ContainsKey(name), vars(d)(name), 0))
            Case "CP"
                program(d).Clear()
            Case "PG", "PGM"
                If (head = "PGM") <> elevator Then Throw New ArgumentException(cmd)
                If rest = "1" Then
                    program(d).Clear()
                    entering(d) = True
                    Return vbLf
                End If
            Case "EX"
                If program(d).Count = 0 Then Throw New ArgumentException(cmd)
                running(d) = True
            Case "E"
                running(d) = False
                moving(d) = False
            Case "MA", "MOVA"
                StartMove(d, Num(rest) + offset(d))
            Case "MR", "MOVR"
                StartMove(d, phys(d) + Num(rest))
            Case "SL", "SLEW"
                StartSlew(d, Num(rest))
            Case "SSTP"
                moving(d) = False
            Case "IOS"
                Dim parts() As String = rest.Split("="c)
                Dim fields() As String = parts(1).Split(","c)
                SetupIO(d, CInt(Num(parts(0))), fields(0).Trim() & "," & fields(1).Trim(), CInt(Num(fields(2))))
            Case "IO"
                Dim parts() As String = rest.Split("="c)
                SetOutput(d, CInt(Num(parts(0))), CInt(Num(parts(1))))
            Case "IOF"
            Case Else
                If cmd.Contains("=") Then
                    Dim name As String = cmd.Substring(0, cmd.IndexOf("=")).Trim()
                    Dim value As String = cmd.Substring(cmd.IndexOf("=") + 1).Trim()
                    If Not elevator AndAlso name.Length > 1 AndAlso (name(0) = "S"c Or name(0) = "O"c) AndAlso Char.IsDigit(name(1)) Then
                        Dim n As Integer = CInt(Num(name.Substring(1)))
                        If name(0) = "S"c Then
                            Dim fields() As String = value.Split(","c)
                            SetupIO(d, n, fields(0).Trim(), CInt(Num(fields(1))))
                        Else
                            SetOutput(d, n, CInt(Num(value)))
                        End If
                    ElseIf name = If(elevator, "POS", "P") Then
                        offset(d) = phys(d) - Num(value)
                    ElseIf elevator And name = "CTR2" Then
                        counterZero(d) = phys(d) - Num(value) * 32
                    ElseIf vars(d).ContainsKey(name) Then
                        vars(d)(name) = Num(value)
                    Else
                        Throw New ArgumentException(cmd)
                    End If
                Else
                    Throw New ArgumentException(cmd)
                End If
        End Select
        Return Nothing
    End Function

    Function ReadValue(ByVal d As Integer, ByVal name As String) As String
        If d = Drive.E Then
            If name = "MVG" Then Return If(moving(d), "TRUE", "FALSE")
            If name = "POS" Then Return Math.Round(phys(d) - offset(d)).ToString(CultureInfo.InvariantCulture)
            If name = "CTR2" Then Return Math.Round((phys(d) - counterZero(d)) / 32).ToString(CultureInfo.InvariantCulture)
            If name.StartsWith("IO ") Then
                Dim n As Integer = CInt(Num(name.Substring(3)))
                Return If(n Mod 10 = 0, Bank(d, n, 6), IOValue(d, n)).ToString()
            End If
            Return vars(d)(name).ToString("0.000", CultureInfo.InvariantCulture)
        End If
        If name = "MV" Then Return If(moving(d), "1", "0")
        If name = "P" Then Return Math.Round(phys(d) - offset(d)).ToString(CultureInfo.InvariantCulture)
        If name = "IL" Then Return Bank(d, 0, 5).ToString()
        If name.Length > 1 AndAlso name(0) = "I"c AndAlso Char.IsDigit(name(1)) Then Return IOValue(d, CInt(Num(name.Substring(1)))).ToString()
        Return Math.Round(vars(d)(name)).ToString(CultureInfo.InvariantCulture)
    End Function

    Function Bank(ByVal d As Integer, ByVal first As Integer, ByVal count As Integer) As Integer
        Dim ret As Integer = 0
        For k As Integer = 1 To count
            ret += IOValue(d, first + k) << (k - 1)
        Next
        Return ret
    End Function
#End Region

#Region "IO"
    ''' <summary>
    ''' type is the drive's type code: MDrive 0, 16, 2, 3, 4; Lynx "0,0", "0,1", "13,0", "14,0",
    ''' "9,0". Turning the mapper sensor into a run-program input starts the scan report.
    ''' </summary>
    Sub SetupIO(ByVal d As Integer, ByVal n As Integer, ByVal type As String, ByVal active As Integer)
        Dim codes() As String = If(d = Drive.E, New String() {"0,0", "0,1", "13,0", "14,0", "9,0"}, New String() {"0", "16", "2", "3", "4"})
        If Not ioKind(d).ContainsKey(n) Or Array.IndexOf(codes, type) < 0 Then Throw New ArgumentException(type)
        ioKind(d)(n) = Array.IndexOf(codes, type)
        ioActive(d)(n) = active
        If d = Drive.E And ioKind(d)(n) = IOType.run_program And locations(Key(d, n)) = configs.mapper_sensor_io Then trailer = MapperReport()
    End Sub

    Sub SetOutput(ByVal d As Integer, ByVal n As Integer, ByVal value As Integer)
        If Not ioKind(d).ContainsKey(n) Then Throw New ArgumentException(n.ToString())
        outputs(d)(n) = If(value <> 0, 1, 0)
    End Sub

    Function IOValue(ByVal d As Integer, ByVal n As Integer) As Integer
        If Not ioKind(d).ContainsKey(n) Then Throw New ArgumentException(n.ToString())
        If ioKind(d)(n) = IOType.output Then Return If(outputs(d).ContainsKey(n), outputs(d)(n), 0)
        Return Level(locations(Key(d, n)))
    End Function

    Function Output(ByVal loc As IOLocation) As Integer
        If loc = IOLocation.UNKNOWN Then Return 0
        Dim d As Integer = Configuration.IODrive(loc)
        Dim n As Integer = Configuration.IONumber(loc)
        Return If(outputs(d).ContainsKey(n), outputs(d)(n), 0)
    End Function

    Function Valve(ByVal v As Vac) As Boolean
        Return Output(configs.VacOutputs(v)) = 1
    End Function

    ''' <summary>
    ''' What an input reads, from the state: limit switches from positions, the macro's wafer
    ''' sensor (T's minus limit), vacuum, the cassette size switch, the drives' position verify
    ''' inputs; any other input reads what the operator set, at first the value its interlocks
    ''' want.
    ''' </summary>
    Function Level(ByVal loc As IOLocation) As Integer
        If forced.ContainsKey(loc) Then Return forced(loc)
        For d As Integer = 0 To 5
            If configs.DrivePlusLimit(d) = loc Then Return PlusLimit(d)
            If configs.DriveMinusLimit(d) = loc Then Return If(d = Drive.T, If(MacroSensor(), 1, 0), MinusLimit(d))
        Next
        If configs.fUpVerify = loc Then Return If(phys(Drive.F) >= 0, 1, 0)
        For Each v As Vac In [Enum].GetValues(GetType(Vac))
            If configs.VacInputs(v) = loc Then Return If(Valve(v) And If(v = Vac.Stage, onStage, onEffector), 1, 0)
        Next
        If configs.SystemVacSensor = loc Then Return 1
        For w As Integer = 0 To 5
            If configs.CassetteSwitchIO(1 << w) = loc Then Return If((cassetteSize And (1 << w)) <> 0, 0, 1)
        Next
        Dim verified As Integer = -1
        For d As Integer = 0 To 5
            For Each p As Position In [Enum].GetValues(GetType(Position))
                If configs.DriveMoveVerifyIO(d, p) = loc And Place(d, p).HasValue Then
                    If Math.Abs(Counts(d) - Place(d, p).Value) <= Tolerance Then Return configs.DriveMoveVerifyValue(d, p)
                    If verified < 0 Then verified = 1 - configs.DriveMoveVerifyValue(d, p)
                End If
            Next
        Next
        If verified >= 0 Then Return verified
        For Each p As Position In [Enum].GetValues(GetType(Position))
            If configs.PositionInterlockIOs(p, loc) IsNot Nothing Then Return CInt(configs.PositionInterlockIOs(p, loc))
        Next
        Return 0
    End Function

    Function PlusLimit(ByVal d As Integer) As Integer
        Select Case d
            Case Drive.F
                Return If(phys(d) >= FlipLimit, 1, 0)
            Case Drive.R
                Return If(phys(d) <= RotationFlag, 1, 0)
            Case Drive.S
                Return If(phys(d) >= FarLimit, 1, 0)
        End Select
        Return If(phys(d) >= 0, 1, 0)
    End Function

    Function MinusLimit(ByVal d As Integer) As Integer
        Select Case d
            Case Drive.F
                Return If(phys(d) <= -FlipLimit, 1, 0)
            Case Drive.R, Drive.S
                Return If(phys(d) <= 0, 1, 0)
        End Select
        Return If(phys(d) <= -FarLimit, 1, 0)
    End Function

    ''' <summary>
    ''' A wafer lies on the macro, or the end effector carries one over it (T as far out as its
    ''' MACRO position, with R at the macro).
    ''' </summary>
    Function MacroSensor() As Boolean
        If onMacro Then Return True
        If Not onEffector Or Station() <> Position.MACRO Then Return False
        Dim home As Double = Place(Drive.T, Position.HOME).GetValueOrDefault()
        Dim macro As Double = Place(Drive.T, Position.MACRO).GetValueOrDefault()
        Return (Counts(Drive.T) - macro) * Math.Sign(macro - home) >= 0
    End Function
#End Region

#Region "Motion"
    Function Counts(ByVal d As Integer) As Double
        Return phys(d) - offset(d)
    End Function

    ''' <summary>
    ''' A configured position of a drive in its P units, or Nothing.
    ''' </summary>
    Function Place(ByVal d As Integer, ByVal pos As Position) As Double?
        Dim text As String = configs.DriveMovePositions(d, pos)
        If text Is Nothing OrElse text.Trim() = "" Then Return Nothing
        Return Num(text)
    End Function

    Sub StartMove(ByVal d As Integer, ByVal target As Double)
        lastFrom(d) = Counts(d)
        lastTo(d) = target - offset(d)
        slewing(d) = False
        moveFrom(d) = phys(d)
        moveTo(d) = target
        moveStart(d) = Now
        moveTime(d) = Math.Max(MinMoveTime, Math.Abs(target - phys(d)) / MoveRate)
        moving(d) = (target <> phys(d))
    End Sub

    Sub StartSlew(ByVal d As Integer, ByVal speed As Double)
        slewing(d) = True
        slewDir(d) = Math.Sign(speed)
        moving(d) = (speed <> 0)
    End Sub

    ''' <summary>
    ''' True when an input armed as a limit switch in that direction reads its active level.
    ''' </summary>
    Function LimitHit(ByVal d As Integer, ByVal dir As Integer) As Boolean
        For Each n As Integer In ioKind(d).Keys
            Dim t As Integer = ioKind(d)(n)
            If (dir > 0 And t = IOType.plus_limit) Or (dir < 0 And t = IOType.minus_limit) Then
                If Level(locations(Key(d, n))) = ioActive(d)(n) Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Moves the drives every 5 ms. A drive stops at its target, or on the edge of an armed limit
    ''' switch in its direction (found by halving the last step).
    ''' </summary>
    Sub Tick()
        Dim last As DateTime = Now
        Do
            Thread.Sleep(5)
            SyncLock gate
                Dim dt As Double = (Now - last).TotalSeconds
                last = Now
                For d As Integer = 0 To 5
                    If Not moving(d) Then Continue For
                    Dim before As Double = phys(d)
                    Dim after, dir As Double
                    Dim arrived As Boolean = False
                    If slewing(d) Then
                        after = before + slewDir(d) * SlewRate * dt
                        dir = slewDir(d)
                    Else
                        Dim fraction As Double = Math.Min(1, (Now - moveStart(d)).TotalSeconds / moveTime(d))
                        after = moveFrom(d) + (moveTo(d) - moveFrom(d)) * fraction
                        dir = Math.Sign(moveTo(d) - moveFrom(d))
                        arrived = (fraction >= 1)
                    End If
                    If LimitHit(d, dir) Then
                        moving(d) = False
                        Continue For
                    End If
                    phys(d) = after
                    If LimitHit(d, dir) Then
                        Dim clear As Double = before
                        For k As Integer = 1 To 40
                            phys(d) = (clear + after) / 2
                            If LimitHit(d, dir) Then after = phys(d) Else clear = phys(d)
                        Next
                        phys(d) = after
                        moving(d) = False
                    ElseIf arrived Then
                        moving(d) = False
                    End If
                    Transfer(d, before - offset(d), Counts(d))
                Next
            End SyncLock
        Loop
    End Sub
#End Region

#Region "Wafers"
    ''' <summary>
    ''' The station R points at (the nearest of CASSETTE, STAGE, MACRO), when T reaches into it
    ''' (more than half way from T's HOME to T's position there); else -1.
    ''' </summary>
    Function Station() As Position
        Dim best As Position = -1
        For Each s As Position In New Position() {Position.CASSETTE, Position.STAGE, Position.MACRO}
            If Place(Drive.R, s).HasValue AndAlso (best = -1 OrElse Math.Abs(Counts(Drive.R) - Place(Drive.R, s).Value) < Math.Abs(Counts(Drive.R) - Place(Drive.R, best).Value)) Then best = s
        Next
        If best = -1 Or Not Place(Drive.T, best).HasValue Then Return -1
        Dim home As Double = Place(Drive.T, Position.HOME).GetValueOrDefault()
        If Math.Abs(Counts(Drive.T) - home) * 2 <= Math.Abs(Place(Drive.T, best).Value - home) Then Return -1
        Return best
    End Function

    ''' <summary>
    ''' A wafer goes onto the end effector when E (in a cassette slot) or U (at the stage or the
    ''' macro, arriving at UP) lifts it with the end effector's valve on, and onto the station when
    ''' the move lowers it with the valve off. E passes a slot half way between its get and put
    ''' heights.
    ''' </summary>
    Sub Transfer(ByVal d As Integer, ByVal before As Double, ByVal after As Double)
        Dim where As Position = Station()
        Dim held As Boolean = Valve(Vac.End_effector)
        If d = Drive.E And where = Position.CASSETTE And cassetteSize <> 0 Then
            Dim alt As Integer = configs.CurrentAltSettings(cassetteSize)
            For slot As Integer = 1 To 25
                For Each inverted As Boolean In New Boolean() {False, True}
                    Dim getAt As Double = configs.getWaferGetHeight(slot, cassetteSize, alt, inverted)
                    Dim putAt As Double = configs.getWaferPutHeight(slot, cassetteSize, alt, inverted)
                    Dim middle As Double = (getAt + putAt) / 2
                    If Math.Sign(before - middle) = Math.Sign(after - middle) Or before = after Then Continue For
                    If Math.Sign(after - before) = Math.Sign(putAt - getAt) Then
                        If held And Not onEffector And slots(slot) Then
                            slots(slot) = False
                            onEffector = True
                        End If
                    ElseIf Not held And onEffector And Not slots(slot) Then
                        slots(slot) = True
                        onEffector = False
                    End If
                Next
            Next
        ElseIf d = Drive.U And (where = Position.STAGE Or where = Position.MACRO) And Place(Drive.U, Position.UP).HasValue Then
            Dim up As Double = Place(Drive.U, Position.UP).Value
            Dim wasUp As Boolean = Math.Abs(before - up) <= Tolerance
            Dim isUp As Boolean = Math.Abs(after - up) <= Tolerance
            Dim there As Boolean = If(where = Position.STAGE, onStage, onMacro)
            If isUp And Not wasUp And held And Not onEffector And there And Not (where = Position.STAGE And Valve(Vac.Stage)) Then
                onEffector = True
                there = False
            ElseIf wasUp And Not isUp And Not held And onEffector And Not there Then
                onEffector = False
                there = True
            End If
            If where = Position.STAGE Then onStage = there Else onMacro = there
        End If
    End Sub

    ''' <summary>
    ''' What the mapper program prints during the scan: E's position for each occupied slot that
    ''' E's last move passes, in the order it passes them, with the laser on.
    ''' </summary>
    Function MapperReport() As String
        If program(Drive.E).Count = 0 Or cassetteSize = 0 Or Output(configs.mapper_enable_io) <> 0 Then Return ""
        Dim alt As Integer = configs.CurrentAltSettings(cassetteSize)
        Dim hits As New List(Of Double)
        For slot As Integer = 1 To 25
            Dim edge As Double = configs.MapperFirstWafer(cassetteSize)(alt) - (slot - 1) * configs.ElevatorWaferSpacing(cassetteSize)(alt)
            If slots(slot) And edge >= Math.Min(lastFrom(Drive.E), lastTo(Drive.E)) And edge <= Math.Max(lastFrom(Drive.E), lastTo(Drive.E)) Then hits.Add(edge)
        Next
        Dim ret As String = ""
        For Each edge As Double In hits.OrderBy(Function(x) Math.Abs(x - lastFrom(Drive.E)))
            ret &= edge.ToString(CultureInfo.InvariantCulture) & vbCrLf
        Next
        Return ret
    End Function
#End Region

#Region "Operator"
    Sub ReadOperator()
        Dim text As String = Console.ReadLine()
        While text IsNot Nothing
            If text.Trim() <> "" Then
                Dim answer As String
                Try
                    SyncLock gate
                        answer = Operate(text.Trim().Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries))
                    End SyncLock
                Catch ex As Exception
                    answer = "? " & text
                End Try
                Console.WriteLine(answer)
                Console.Out.Flush()
            End If
            text = Console.ReadLine()
        End While
    End Sub

    Function Operate(ByVal words() As String) As String
        Select Case words(0).ToLower()
            Case "set"
                Dim loc As IOLocation = [Enum].Parse(GetType(IOLocation), words(1), True)
                If words(2).ToLower() = "auto" Then forced.Remove(loc) Else forced(loc) = CInt(words(2))
            Case "press"
                Dim loc As IOLocation = [Enum].Parse(GetType(IOLocation), words(1), True)
                forced(loc) = 1
                Dim release As New Thread(Sub()
                                              Thread.Sleep(500)
                                              SyncLock gate
                                                  forced.Remove(loc)
                                              End SyncLock
                                          End Sub)
                release.Start()
            Case "take", "put"
                Dim there As Boolean = (words(0).ToLower() = "put")
                Select Case words(1).ToLower()
                    Case "ee"
                        onEffector = there
                    Case "macro"
                        onMacro = there
                    Case "stage"
                        onStage = there
                    Case Else
                        Dim slot As Integer = Integer.Parse(words(1))
                        If slot < 1 Or slot > 25 Then Throw New ArgumentException(words(1))
                        slots(slot) = there
                End Select
            Case "size"
                cassetteSize = Integer.Parse(words(1))
            Case "state"
                Dim occupied As New List(Of String)
                For slot As Integer = 1 To 25
                    If slots(slot) Then occupied.Add(slot.ToString())
                Next
                Return "size " & cassetteSize & " slots " & String.Join(",", occupied) & " ee " & If(onEffector, 1, 0) & " macro " & If(onMacro, 1, 0) & " stage " & If(onStage, 1, 0)
            Case Else
                Throw New ArgumentException(words(0))
        End Select
        Return "ok " & String.Join(" ", words)
    End Function
#End Region
End Module
