' Drives several motor controllers that share one serial line, addressing each by putting its
' drive letter in front of a command. open must run first: it creates the port, probes the E drive
' to choose its print keyword, and records whether anything answered. discoverDrives then records
' which drive letters reply, and setupIO and setAllDriveVariables act only on those. Nearly all
' traffic goes through SendCommand, which waits for a prompt, tracks handler power through the CTS
' line and keeps reading until the echoed command appears; the typed reads and the IO, vacuum,
' init-flag and mapper helpers are built on it. Every serial access happens while sendlock is
' held, and because SyncLock is reentrant on one thread, helpers can hold it across several
' commands while still calling SendCommand inside.
Imports System.Threading
Imports TorleLio.Enums

Public Class Communicator
    ''' <summary>
    ''' The Connected, Powered and AutoCheckPowered flags on this object are written by this class,
    ''' so other readers of them see the port and power state decided here.
    ''' </summary>
    Private configs As Configuration
    Private logs As Logger
    ''' <summary>
    ''' Guards every read and write on serial so that one command's reply is not mixed with
    ''' another's. Methods that already hold it take it again, which SyncLock allows on the same
    ''' thread.
    ''' </summary>
    Private sendlock As Object
    Private serial As IO.Ports.SerialPort
    ''' <summary>
    ''' Keyword the E drive uses to print a value. open replaces it with PRINT1 when the drive
    ''' answers PRINT with '?', and discoverDrives, the read*Variable functions and the mapper
    ''' program upload all build their E commands from it.
    ''' </summary>
    Dim ElevatorPrint As String = "PRINT "
    ''' <summary>
    ''' Indexed by the integer value of an IOType in setupIO. Each entry is the type prefix of an E
    ''' drive IOS command and already ends in a comma, so the active level follows it directly. Only
    ''' the first five IOType values have an entry.
    ''' </summary>
    Dim LynxIOTypeNumbers() As String = {"0,0,", "0,1,", "13,0,", "14,0,", "9,0,"}
    ''' <summary>
    ''' Uses the same indexing as LynxIOTypeNumbers, for the other drives' S command; here setupIO
    ''' adds the separating comma itself.
    ''' </summary>
    Dim MDriveIOTypeNumbers() As String = {"0", "16", "2", "3", "4"}

    ''' <summary>
    ''' The port is not opened here, so open must be called before any command is sent.
    ''' </summary>
    Sub New(ByVal config As Configuration, ByVal log As Logger)
        Me.configs = config
        Me.logs = log
        Me.sendlock = New Object
    End Sub

    ''' <summary>
    ''' Must be called before any other method, because all of them write to serial. Reopening
    ''' closes the old port first, and any error from closing is ignored so that a dead port can
    ''' still be replaced.
    ''' </summary>
    Sub open()
        SyncLock (Me.sendlock)
            'Close the serial port if it is already open
            If (Not Me.serial Is Nothing) Then
                Try
                    ' Connected is cleared before the close, so it stays False if creating or
                    ' opening the new port below throws.
                    configs.Connected = False
                    Me.serial.Close()
                Catch ex As Exception

                End Try
            End If

            'Create a new SerialPort object using the port number given in configs
            Me.serial = New IO.Ports.SerialPort(configs.comport, 9600)
            'Open the serial port
            Me.serial.Open()
            ' NewLine and RTS are set on the port after it is already open. The reads in this
            ' class use ReadExisting and never ReadLine, so NewLine does not change how replies
            ' are collected here.
            Me.serial.NewLine = vbLf
            Me.serial.RtsEnable = True
            ' Both turned off so the probe below cannot throw before CTS has been seen. SendCommand
            ' turns them back on once CTS is present.
            configs.Powered = False
            configs.AutoCheckPowered = False

            ' Probes drive E with a 100 ms prompt wait. A reply containing '?' means the drive
            ' rejected PRINT, and the extra read after the 100 ms sleep catches any text that
            ' arrives after SendCommand returns.
            Dim resp As String = SendCommand(Drive.E, "PRINT PARTY", 100)
            Thread.Sleep(100)
            resp &= serial.ReadExisting
            If resp.Contains("?") Then 'elevator drive does not support PR
                ElevatorPrint = "PRINT1 "
            Else
                ElevatorPrint = "PRINT "
            End If

            ' Any reply longer than one character counts as connected, including one that holds an
            ' error '?'. An empty or single-character reply does not.
            If (resp.Length > 1) Then
                configs.Connected = True
            Else
                configs.Connected = False
            End If

        End SyncLock
    End Sub

#Region "Variable/IO read/write"
    ''' <summary>
    ''' Must follow open, because the E test command is built from ElevatorPrint. Each Drive enum
    ''' value is sent its error print command with a 50 ms prompt wait, and the drive is kept when
    ''' its letter appears in the reply. The result replaces ValidDriveNames, so setupIO and
    ''' setAllDriveVariables do nothing for a drive that is missed here.
    ''' </summary>
    Sub discoverDrives()
        Dim found As New ArrayList

        For Each d As Drive In [Enum].GetValues(GetType(Drive))
            Dim testcommand As String = "PR ER"
            If d = Drive.E Then testcommand = ElevatorPrint & " ERROR"
            Dim resp As String = SendCommand(d, testcommand, 50)
            If resp.Contains(d.ToString) Then
                found.Add(d)
            End If
        Next

        configs.ValidDriveNames = found.ToArray(GetType(Drive))
    End Sub

    'Sends the command string followed by a return ("\n") character over serial to the drive specified by "drive". Waits for a response and returns it as a string
    Public Function SendCommand(ByVal drive As Drive, ByVal command As String, Optional ByVal timeout As Integer = 100) As String
        Dim resp As String = ""
        Dim promptReply As String = ""
        Dim time_send As DateTime
        SyncLock (Me.sendlock)
            serial.Write(vbLf & drive.ToString() & command & vbLf)
            time_send = Now.AddMilliseconds(timeout)
            ' Stops once the text read so far ends with a '>' or '?' prompt, optionally followed
            ' by a line feed, or once timeout milliseconds have passed since the write. Reaching
            ' the deadline without a prompt ends the wait without an error.
            While Not (resp.EndsWith(">") Or resp.EndsWith("?") Or resp.EndsWith(">" & vbLf) Or resp.EndsWith("?" & vbLf) Or Now > time_send)
                resp &= serial.ReadExisting()
                Thread.Sleep(2)
                ' A dropped CTS line is treated as loss of handler power. Clearing Powered is also
                ' what makes the read*Variable retries give up at once.
                If Not serial.CtsHolding And configs.AutoCheckPowered Then
                    configs.Powered = False
                    Throw New Exception("Handler lost power, restore power to continue")
                End If
            End While
            time_send = Now
            ' Power is marked as restored only here. If CTS is present after the prompt wait, both
            ' flags are set again, so after an outage the first command that sees CTS turns the
            ' CTS check back on.
            If Not configs.Powered Then
                If serial.CtsHolding Then
                    logs.log("Detected power on the handler", "Comm")
                    configs.Powered = True
                    configs.AutoCheckPowered = True
                End If
            End If
            ' Keeps the prompt-stage text so the log below can show whether the polling stage
            ' added anything.
            promptReply = resp
            Dim t As String = serial.ReadExisting
            ' And binds tighter than Or, so this loop runs while the last poll returned text, or
            ' while the echoed command is still missing and polls remain. timeout is reused here
            ' as a count of 50 ms polls: the default of 100 allows up to about 5 s of extra
            ' polling, and when it reaches 0, t is forced empty so the loop ends.
            While t <> "" Or Not resp.Contains(command) And timeout > 0
                resp &= t
                timeout -= 1
                If timeout > 0 Then
                    Thread.Sleep(50)
                    t = serial.ReadExisting
                Else
                    t = ""
                End If
            End While
        End SyncLock
        ' A reply that was complete at the prompt is logged at DEBUG. A reply that grew during
        ' polling is logged at NORMAL, with the prompt-stage text in brackets. time_send holds the
        ' moment the prompt wait ended, not the moment of the write.
        If promptReply.Equals(resp) Then
            logs.log("Wrote:" & drive.ToString & command & "Read:" & resp, "Comm", LogPriority.DEBUG, time_send)
        Else
            logs.log("Wrote:" & drive.ToString & command & "Read:" & resp & "(" & promptReply & ") on loop exit", "Comm", LogPriority.NORMAL, time_send)
        End If
        Return resp
    End Function

    'Sends the command out on the serial port without waiting for a response.
    Public Sub SendNoResponse(ByVal drive As Drive, ByVal command As String, ByVal waittime As Integer)
        ' The lock is held through the sleep, so no other command reaches the bus during waittime.
        ' Any reply is left unread in the input buffer for the next reader.
        SyncLock (Me.sendlock)
            serial.Write(vbLf & drive.ToString() & command & vbLf)
            Thread.Sleep(waittime) 'give ample time for motor to start
        End SyncLock
        logs.log("Wrote:" & drive.ToString & command, "Comm", LogPriority.DEBUG)
    End Sub

    ''' <summary>
    ''' Reads a variable by making the drive print it: E uses ElevatorPrint and the other drives use
    ''' 'PR '. Up to five attempts are made under one hold of sendlock, and the prompt timeout grows
    ''' by 40 ms after each failure: 120, 160, 200, 240, then 280 ms.
    ''' </summary>
    Public Function readStringVariable(ByVal drive As Drive, ByVal variable As String) As String
        Dim printcommand As String
        If drive = Enums.Drive.E Then
            printcommand = ElevatorPrint
        Else
            printcommand = "PR "
        End If
        Dim tries As Integer = 0
        Dim ret As String = ""
        Dim attemptTimeout As Integer = 120
        SyncLock (Me.sendlock)
            While tries < 5
                Try
                    ret = readVarInternals(drive, printcommand & variable, attemptTimeout)
                    logs.log("Read Value " & ret & " for variable " & variable & " on drive " & drive.ToString, "Comm", LogPriority.DEBUG)
                    tries = 5
                Catch ex As Exception
                    ' SendCommand clears Powered when CTS is lost, so retrying cannot help and the
                    ' error is rethrown at once.
                    If Not configs.Powered Then
                        Throw ex
                    End If
                    tries += 1
                    attemptTimeout += 40
                    ' tries passes 4 only on the fifth failure, so the error is rethrown then
                    ' instead of the function returning the empty default.
                    If (tries > 4) Then
                        Throw ex
                    End If
                End Try
            End While
        End SyncLock
        Return ret
    End Function

    ''' <summary>
    ''' Uses the same retry scheme as readStringVariable. A reply that Long.Parse rejects counts as
    ''' a failed attempt and is retried with a longer timeout.
    ''' </summary>
    Public Function readLongVariable(ByVal drive As Drive, ByVal variable As String) As Long
        Dim printcommand As String
        If drive = Enums.Drive.E Then
            printcommand = ElevatorPrint
        Else
            printcommand = "PR "
        End If
        Dim tries As Integer = 0
        Dim ret As Long
        Dim attemptTimeout As Integer = 120
        SyncLock (Me.sendlock)
            While tries < 5
                Try
                    ret = Long.Parse(readVarInternals(drive, printcommand & variable, attemptTimeout))
                    logs.log("Read Value " & ret.ToString & " for variable " & variable & " on drive " & drive.ToString, "Comm", LogPriority.DEBUG)
                    tries = 5
                Catch ex As Exception
                    If Not configs.Powered Then
                        Throw ex
                    End If
                    tries += 1
                    attemptTimeout += 40
                    If (tries > 4) Then
                        Throw ex
                    End If
                End Try
            End While
        End SyncLock
        Return ret
    End Function

    ''' <summary>
    ''' Uses the same retry scheme as readStringVariable. A reply that Double.Parse rejects counts
    ''' as a failed attempt and is retried with a longer timeout.
    ''' </summary>
    Public Function readDoubleVariable(ByVal drive As Drive, ByVal variable As String) As Double
        Dim printcommand As String
        If drive = Enums.Drive.E Then
            printcommand = ElevatorPrint
        Else
            printcommand = "PR "
        End If
        Dim tries As Integer = 0
        Dim ret As Double
        Dim attemptTimeout As Integer = 120
        SyncLock (Me.sendlock)
            While tries < 5
                Try
                    ret = Double.Parse(readVarInternals(drive, printcommand & variable, attemptTimeout))
                    logs.log("Read Value " & ret.ToString & " for variable " & variable & " on drive " & drive.ToString, "Comm", LogPriority.DEBUG)
                    tries = 5
                Catch ex As Exception
                    If Not configs.Powered Then
                        Throw ex
                    End If
                    tries += 1
                    attemptTimeout += 40
                    If (tries > 4) Then
                        Throw ex
                    End If
                End Try
            End While
        End SyncLock
        Return ret
    End Function

    'Generic method used by the specialized methods above for inputting numeric data over serial
    Private Function readVarInternals(ByVal d As Enums.Drive, ByVal command As String, ByVal timeout As Integer) As String
        Dim ret As String = SendCommand(d, command, timeout)

        ' Drops leading characters until the text starts with the drive letter, which discards
        ' stray text left ahead of this reply. If the letter never appears, this stops at a single
        ' character.
        While (Not ret.StartsWith(d.ToString())) And ret.Length > 1
            ret = ret.Remove(0, 1)
        End While

        ' Strips the trailing prompt, line endings and spaces one character at a time.
        While ret.EndsWith(">") Or ret.EndsWith("?") Or ret.EndsWith(vbLf) Or ret.EndsWith(vbCr) Or ret.EndsWith(" ")
            ret = ret.Remove(ret.Length - 1)
        End While
        logs.log("Before final trim: " & ret, "Comm", LogPriority.DEBUG)
        ' Expects what remains to start with the drive letter followed by the echoed command, and
        ' removes exactly those command.Length + 1 characters. Example: drive T with command 'PR
        ' POS' turns 'TPR POS\r\n1234' into '\r\n1234', which Trim makes '1234'. If fewer
        ' characters remain, Remove throws, and the read*Variable callers count that as a failed
        ' attempt.
        Return ret.Remove(0, command.Length + 1).Trim()
    End Function

    ''' <summary>
    ''' Does nothing unless DoEncoderChecks is set. It compares the drive's CTR2 counter with its
    ''' POS value divided by 32 and throws when they differ by more than 32. Example: POS 6400 with
    ''' CTR2 195 gives |200 - 195| = 5, which passes; CTR2 150 gives 50, which throws.
    ''' </summary>
    Sub CheckEncoder(ByVal d As Enums.Drive)
        If configs.DoEncoderChecks Then
            Dim ctr As Double = readDoubleVariable(d, "CTR2")
            Dim pos As Double = readDoubleVariable(d, "POS")
            Dim error_cnt As Integer = CInt(Math.Abs(pos / 32 - ctr))
            If (error_cnt > 32) Then
                Throw New Exception("Elevator encoder error, elevator may be at incorrect height." & vbCrLf & "Current Elevator Position: " & pos.ToString() & vbCrLf & "Current Encoder Count: " & ctr.ToString & vbCrLf & "Expected encoder count: " & (pos / 32).ToString & vbCrLf & "Encoder error count: " & error_cnt.ToString & vbCrLf & "Encoder tollerance: 32")
            End If
        End If
    End Sub


    ''' <summary>
    ''' E drives read 'IO n' and the others read 'In'. readLongVariable adds the print keyword, so a
    ''' location numbered 3 on drive T is sent as 'PR I3'.
    ''' </summary>
    Function ReadIO(ByVal loc As IOLocation) As Integer
        Dim command As String
        If (Configuration.IODrive(loc) = Enums.Drive.E) Then
            command = "IO "
        Else
            command = "I"
        End If
        Return readLongVariable(Configuration.IODrive(loc), command & Configuration.IONumber(loc).ToString())
    End Function

    ''' <summary>
    ''' Reads several locations with as few requests as possible. Locations that share a drive and a
    ''' bank are fetched with one bank read and split into bits; the rest are read one by one. Each
    ''' result is 0 or 1 for a bank bit, the value read for a single input, or -1 for a location
    ''' numbered 0 or less, which is never read.
    ''' </summary>
    Function ReadIO(ByVal loc() As IOLocation) As Integer()
        Dim size As Integer = loc.Count - 1
        Dim ret_state(size) As Integer
        Dim drives(size) As Drive
        Dim ios(size) As Integer
        Dim bank(size) As Integer

        For i = 0 To size
            ret_state(i) = -1

            drives(i) = Configuration.IODrive(loc(i))
            ios(i) = Configuration.IONumber(loc(i))
            ' Bank rule: numbers above 10 use their tens digit, so 23 gives bank 2. The number 5
            ' gets bank 8, numbers 1 to 4 and 6 to 10 share bank 7, and 0 or less gets bank 0,
            ' which the second loop skips.
            If ios(i) > 10 Then
                bank(i) = ios(i) \ 10
            ElseIf ios(i) = 5 Then
                bank(i) = 8
            ElseIf ios(i) > 0 Then
                bank(i) = 7
            Else
                bank(i) = 0
            End If
        Next

        For i = 0 To size
            ' A slot already filled by an earlier bank read is skipped, so each bank is read only
            ' once.
            If ret_state(i) = -1 And bank(i) <> 0 Then
                Dim grouped As Boolean = False
                For j = i + 1 To size
                    If (drives(i) = drives(j)) And (bank(i) = bank(j)) Then
                        grouped = True
                        Exit For
                    End If
                Next

                ' Grouping needs a later location with the same drive and bank. Bank 8 is read
                ' singly even then, and a location with no partner is read singly as well.
                If grouped And bank(i) <> 8 Then
                    'ILs case
                    Dim cmd As String
                    If (drives(i) = Enums.Drive.E) Then
                        ' On E the bank read is 'IO ' followed by the bank and a 0, so bank 2
                        ' sends 'IO 20'. Other drives read their whole input set with 'IL'.
                        cmd = "IO " & bank(i).ToString & "0"
                    Else
                        cmd = "IL"
                    End If
                    Dim state As Long = readLongVariable(drives(i), cmd)
                    'now convert state into various Is
                    For j = i To size
                        If (drives(i) = drives(j)) And (bank(i) = bank(j)) Then
                            ' Extracts bit k-1 of state, where k is the last digit of the IO
                            ' number. Example: number 23 gives k = 3, and state 6 (binary 110)
                            ' yields (6 Mod 8) \ 4 = 1.
                            ret_state(j) = (state Mod (2 ^ (ios(j) Mod 10))) \ (2 ^ ((ios(j) Mod 10) - 1))
                        End If
                    Next
                Else
                    'I case
                    Dim cmd As String
                    If (drives(i) = Enums.Drive.E) Then
                        cmd = "IO " & ios(i).ToString
                    Else
                        cmd = "I" & ios(i).ToString
                    End If
                    ret_state(i) = readLongVariable(drives(i), cmd)
                End If
            End If
        Next


        Return ret_state
    End Function

    ''' <summary>
    ''' Each IO location that has an expected value configured for position p is read singly and
    ''' compared with it. Every mismatch adds its configured message, joined with '; '. status is
    ''' written only when something failed, so a passing check leaves earlier error fields as they
    ''' were. Returns True when there was an error.
    ''' </summary>
    Function checkInterlocks(ByVal p As Position, ByVal status As ActionStatus) As Boolean
        Dim any_errors As Boolean = False
        Dim error_string As String = ""
        For Each l As IOLocation In [Enum].GetValues(GetType(IOLocation))
            If Not (configs.PositionInterlockIOs(p, l) Is Nothing) Then
                If (ReadIO(l) <> configs.PositionInterlockIOs(p, l)) Then
                    any_errors = True
                    If error_string <> "" Then
                        error_string &= "; "
                    End If
                    error_string &= configs.PositionInterlockErrorStrings(p, l)
                End If
            End If
        Next
        If any_errors Then
            status.HadError = True
            status.ErrorString = error_string
        End If
        Return any_errors
    End Function
#End Region

#Region "IO setup and query"
    ''' <summary>
    ''' Skips locations on drives that discoverDrives did not find. type indexes the type arrays by
    ''' its integer value, so only values 0 to 4 have an entry. Example: a location numbered 2 on a
    ''' non-E drive, with type value 1 and active high, gives 'S2=16,1,0'; on E it gives 'IOS
    ''' 2=0,1,1,0,0,0'. With ignoreResponse the command is sent without a prompt wait, followed by a
    ''' 40 ms pause.
    ''' </summary>
    Public Sub setupIO(ByVal loc As IOLocation, ByVal type As IOType, ByVal activeHigh As Boolean, Optional ByVal ignoreResponse As Boolean = False)
        Dim d As Enums.Drive = Configuration.IODrive(loc)
        If Not configs.ValidDriveNames.Contains(d) Then
            Return
        End If
        Dim activeVal As String = "0"
        If activeHigh Then
            activeVal = "1"
        End If


        Dim cmd As String
        If (d = Drive.E) Then
            cmd = "IOS " & Configuration.IONumber(loc).ToString & "=" & LynxIOTypeNumbers(type) & activeVal & ",0,0,0"
        Else
            cmd = "S" & Configuration.IONumber(loc).ToString & "=" & MDriveIOTypeNumbers(type) & "," & activeVal & ",0"
        End If
        If ignoreResponse Then
            SendNoResponse(d, cmd, 40)
        Else
            SendCommand(d, cmd, 100)
        End If
    End Sub

    ''' <summary>
    ''' Unlike setupIO, this does not consult ValidDriveNames. E takes 'IO n=state' and the other
    ''' drives take 'On=state', with state sent as its number.
    ''' </summary>
    Sub setIO(ByVal loc As IOLocation, ByVal state As Integer)
        Dim d As Enums.Drive = Configuration.IODrive(loc)

        If (d = Enums.Drive.E) Then
            SendCommand(d, "IO " & Configuration.IONumber(loc).ToString & "=" & state.ToString, 100)
        Else
            SendCommand(d, "O" & Configuration.IONumber(loc).ToString & "=" & state.ToString, 100)
        End If

    End Sub

    ''' <summary>
    ''' Each vacuum valve's sensor is set up as an active-low input and its valve as an active-low
    ''' output, and the system vacuum sensor is set up after them. The T drive's minus limit is also
    ''' set up here, as an active-high input.
    ''' </summary>
    Sub setupVacuumIOs()
        For Each v As Enums.Vac In [Enum].GetValues(GetType(Enums.Vac))
            setupIO(configs.VacInputs(v), Enums.IOType.input, False)
            setupIO(configs.VacOutputs(v), Enums.IOType.output, False)
        Next
        setupIO(configs.SystemVacSensor, Enums.IOType.input, False)
        setupIO(configs.DriveMinusLimit(Enums.Drive.T), Enums.IOType.input, True)
    End Sub

    Sub setupCassetteIOs()
        For Each s As Enums.CassetteSwitch In [Enum].GetValues(GetType(Enums.CassetteSwitch))
            setupIO(configs.CassetteSwitchIO(s), Enums.IOType.input, True)
        Next
    End Sub

    ''' <summary>
    ''' The mapper enable output is configured and then driven to 1, the same level
    ''' RunMapperProgramLynx restores after a scan. Interlock inputs are set up for every location
    ''' that any position checks, so a location shared by several positions is configured more than
    ''' once.
    ''' </summary>
    Sub setupMiscIOs()
        setupIO(configs.mapper_enable_io, Enums.IOType.output, False)
        setIO(configs.mapper_enable_io, 1)
        For Each p As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each l As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(p, l) Is Nothing Then
                    setupIO(l, Enums.IOType.input, True)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Requires discoverDrives to have run first, because setupIO skips any drive that is not in
    ''' ValidDriveNames.
    ''' </summary>
    Public Sub setupAllIOs()
        Me.setupVacuumIOs()
        Me.setupCassetteIOs()
        Me.setupMiscIOs()
    End Sub

    ''' <summary>
    ''' The six switches are read in one batch and treated as active low: a reading of 0 adds that
    ''' switch's weight, from 32 for S_8 down to 1 for HBAR. Example: S_6 and HBAR reading 0 give
    ''' NONE + 17. A switch that reads -1 counts as not pressed.
    ''' </summary>
    Public Function getCassetteSizeSwitch() As Enums.CassetteSwitch
        Dim states As Integer() = ReadIO(New Enums.IOLocation() {configs.CassetteSwitchIO(Enums.CassetteSwitch.S_8), configs.CassetteSwitchIO(Enums.CassetteSwitch.S_6), configs.CassetteSwitchIO(Enums.CassetteSwitch.S_5), configs.CassetteSwitchIO(Enums.CassetteSwitch.S_4), configs.CassetteSwitchIO(Enums.CassetteSwitch.S_3), configs.CassetteSwitchIO(Enums.CassetteSwitch.HBAR)})
        Dim toRet As Enums.CassetteSwitch = Enums.CassetteSwitch.NONE
        If states(0) = 0 Then toRet += 32
        If states(1) = 0 Then toRet += 16
        If states(2) = 0 Then toRet += 8
        If states(3) = 0 Then toRet += 4
        If states(4) = 0 Then toRet += 2
        If states(5) = 0 Then toRet += 1
        ' No switch pressed is no cassette, which the callers know as -1.
        If toRet = Enums.CassetteSwitch.NONE Then toRet = -1
        Return toRet
    End Function
#End Region

#Region "Common Drive Actions"
    ''' <summary>
    ''' Runs one mapping pass. It sets the drive's speed to the cassette's mapper speed, moves to
    ''' the mapper end height while the sensor input is switched to run_program, and collects all
    ''' serial output for the expected travel time. Afterwards it restores the speed, the sensor
    ''' input and the enable output, and checks the encoder, which can throw after the data has
    ''' already been read.
    ''' </summary>
    Public Function RunMapperProgramLynx(ByVal d As Enums.Drive) As Object
        ' Travel distance divided by speed, plus half a second of margin. Example: start 1000, end
        ' 21000 and speed 10000 give 2.5 s. Heights and speed come from the current cassette's
        ' entry at altSettingsIndex.
        Dim expected_runtime As Double = Math.Abs(configs.MapperEndHeight(configs.CurrentCassette)(configs.altSettingsIndex) - configs.MapperStartHeight(configs.CurrentCassette)(configs.altSettingsIndex)) / configs.MapperSpeed(configs.CurrentCassette)(configs.altSettingsIndex) + 0.5
        Me.SendCommand(d, "VM=" & configs.MapperSpeed(configs.CurrentCassette)(configs.altSettingsIndex).ToString, 100)
        ' ENDMAP is set 2000 past the end height; the program uploaded by setLynxDriveVariables
        ' compares it with POS.
        Me.SendCommand(d, "ENDMAP = " & (configs.MapperEndHeight(configs.CurrentCassette)(configs.altSettingsIndex) + 2000).ToString, 100)
        setIO(configs.mapper_enable_io, 0)
        Dim tReturn As String = ""
        Dim tim As DateTime
        ' The lock is held from the move through the read-out so that no other command's traffic
        ' ends up in tReturn. The nested SendCommand and setupIO calls re-enter the lock on the
        ' same thread.
        SyncLock (Me.sendlock)
            Me.SendCommand(d, "MOVA " & configs.MapperEndHeight(configs.CurrentCassette)(configs.altSettingsIndex).ToString, 100)
            ' With ignoreResponse set, anything the drive sends after this command stays in the
            ' input buffer, where the loop below collects it into tReturn.
            setupIO(configs.mapper_sensor_io, Enums.IOType.run_program, False, True)
            tim = Now.AddSeconds(expected_runtime)

            While Now < tim
                tReturn &= serial.ReadExisting()
                Thread.Sleep(50)
            End While
            tReturn &= serial.ReadExisting()
        End SyncLock
        logs.log(tReturn, "Comm", LogPriority.DEBUG)
        ' The returned scan data is everything after the last "0,0,0" and the two characters that
        ' follow it, or all of it when there is no "0,0,0". This line logs the part that is dropped.
        Dim cut As Integer = tReturn.LastIndexOf("0,0,0")
        ' Example: in 'xx0,0,0\r\nA1,B2' the marker starts at index 2, so cut is 9 and 'A1,B2' is
        ' returned. Min keeps cut inside the text when the marker sits at the very end.
        cut = If(cut < 0, 0, Math.Min(cut + 7, tReturn.Length))
        logs.log("Trimmed off " & tReturn.Substring(0, cut), "Comm", LogPriority.DEBUG)
        ' The speed is put back to the MOTORPITCH value configured for drive E, whichever drive d
        ' is.
        Me.SendCommand(d, "VM=" & configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH), 100)
        setupIO(configs.mapper_sensor_io, Enums.IOType.input, False, False)
        setIO(configs.mapper_enable_io, 1)
        CheckEncoder(d)
        Return tReturn.Substring(cut)
    End Function
#End Region

#Region "Init Flags"
    ''' <summary>
    ''' With value True, the variable is first declared ('VAR INIT=1' on E, 'VA II' elsewhere) with
    ''' any error ignored, then set to 1. That assignment is not wrapped, so a failure there reaches
    ''' the caller. With value False, only the assignment to 0 is sent, and its errors are ignored.
    ''' Both paths end by sending the drive's error print command, whose reply is only logged.
    ''' </summary>
    Sub Set_Init_Flag(ByVal d As Drive, Optional ByVal value As Boolean = True)
        If value Then
            'init flag out, need to set to 0
            Try
                If d = Drive.E Then
                    Me.SendCommand(d, "VAR INIT=1", 100)
                Else
                    Me.SendCommand(d, "VA II", 100)
                End If
            Catch ex As Exception
            End Try
            If d = Drive.E Then
                Me.SendCommand(d, "INIT=1", 100)
            Else
                Me.SendCommand(d, "II=1", 100)
            End If
        Else
            Try
                If d = Drive.E Then
                    Me.SendCommand(d, "INIT=0", 100)
                Else
                    Me.SendCommand(d, "II=0", 100)
                End If
            Catch ex As Exception
            End Try
        End If
        If d = Drive.E Then
            Me.SendCommand(d, "PRINT ERROR", 100)
        Else
            Me.SendCommand(d, "PR ER", 100)
        End If
    End Sub

    ''' <summary>
    ''' A reply containing '?' is answered with the drive's error print. E then reports False, while
    ''' other drives go on to read II anyway. E prints the flag as '1.000' and the others print '1';
    ''' any other text gives False.
    ''' </summary>
    Function Get_Init_Flag(ByVal d As Drive) As Boolean
        Dim resp As String = ""
        If d = Drive.E Then
            resp = SendCommand(d, "PRINT INIT", 100)
        Else
            resp = SendCommand(d, "PR II", 100)
        End If
        If resp.Contains("?") Then
            If d = Drive.E Then
                resp = SendCommand(d, "PRINT ERROR", 100)
                Return False
            Else
                resp = SendCommand(d, "PR ER", 100)
            End If

        End If
        If d = Drive.E Then
            Return Me.readStringVariable(d, "INIT").Equals("1.000")
        Else
            Return Me.readStringVariable(d, "II").Equals("1")
        End If
    End Function
#End Region

#Region "Vacuum Operations"
    ''' <summary>
    ''' Drives the valve's output to 1 for True and 0 for False, then logs the change.
    ''' </summary>
    Sub SetVacuum(ByVal valve As Enums.Vac, ByVal state As Boolean)
        Dim ValString As String = "0"
        If state Then
            ValString = "1"
        End If
        setIO(configs.VacOutputs(valve), ValString)
        logs.log("Set " & valve.ToString & " vac to " & state.ToString)
    End Sub

    'Returns true if it finds the vacuum
    Function checkSystemVac() As Boolean
        ' While the sensor reads 0, it is reread with pauses of cnt² × 10 ms (0, 10, 40, 90 ms and
        ' so on). After the twelfth reread, about 5 s of pauses in total, it gives up and returns
        ' False.
        Dim ret As String = ReadIO(configs.SystemVacSensor)
        Dim cnt As Integer = 0
        While ret = "0"
            ret = ReadIO(configs.SystemVacSensor)
            Thread.Sleep(cnt * cnt * 10)
            If (cnt > 10) Then
                Return False
            End If
            cnt += 1
        End While
        Return True
    End Function

    'Checks for vacuum status, and returns true if it finds something
    Public Function CheckVacuum(ByVal valve As Enums.Vac) As Boolean
        Dim return_value As Boolean = False
        Dim msg As String = "Failed to check for object(s) on " & valve.ToString
        Dim state As String = "0"

        ' If the system vacuum is missing, this valve is switched off and the system is checked
        ' again. Recovery returns False for this valve, while a second failure throws.
        If checkSystemVac() = False Then
            Me.SetVacuum(valve, False)
            If checkSystemVac() Then
                Return False 'had error but fixed it
            Else
                Throw New Exception("Vacuum Disconnected") 'legitimate issue
            End If
        End If

        ' A 1 on the sensor means an object is already held. On 0, the valve is switched on, given
        ' its configured delay, and read again. The valve is left on when something is found and
        ' switched off otherwise.
        state = ReadIO(configs.VacInputs(valve))

        If state = "1" Then
            return_value = True
            msg = "Found object(s) on " & valve.ToString
        ElseIf state = "0" Then
            ' VacLock is shared through the configuration, so checks that take it run their
            ' switch, wait and read sequences one at a time.
            SyncLock (configs.VacLock)
                SetVacuum(valve, True)
                Thread.Sleep(configs.VacCheckDelays(valve))
                state = ReadIO(configs.VacInputs(valve))
                If state = "1" Then
                    return_value = True
                    msg = "Found object(s) on " & valve.ToString
                ElseIf state = "0" Then
                    return_value = False
                    SetVacuum(valve, False)
                    msg = "Did not find object(s) on " & valve.ToString
                End If
            End SyncLock
        End If

        logs.log(msg, "Comm")
        Return return_value
    End Function

    ''' <summary>
    ''' Runs CheckVacuum on every valve only for its side effects. The results are discarded, and
    ''' the first exception stops the loop.
    ''' </summary>
    Sub checkAllVacuum()
        For Each v As Enums.Vac In [Enum].GetValues(GetType(Enums.Vac))
            CheckVacuum(v)
        Next
    End Sub

    ''' <summary>
    ''' A single-input read returns the drive's number; any value other than 0 or 1 falls through
    ''' and gives False.
    ''' </summary>
    Public Function ReadVacuum(ByVal valve As Enums.Vac) As Boolean
        Dim return_value As Boolean = False
        Select Case ReadIO(configs.VacInputs(valve))
            Case 1
                return_value = True
            Case 0
                return_value = False
        End Select
        Return return_value
    End Function

    ''' <summary>
    ''' Reads back the valve's output rather than its sensor, with the same 0 and 1 mapping as
    ''' ReadVacuum.
    ''' </summary>
    Public Function VerifyVacuumOutput(ByVal valve As Enums.Vac) As Boolean
        Dim return_value As Boolean = False

        Select Case ReadIO(configs.VacOutputs(valve))
            Case 1
                return_value = True
            Case 0
                return_value = False
        End Select
        Return return_value
    End Function

    ''' <summary>
    ''' Reads every vacuum sensor in one batched ReadIO and maps result i to position i of the Vac
    ''' enum. A result of -1, or any other value besides 0 and 1, gives False.
    ''' </summary>
    Public Function readAllVacuum() As Boolean()
        Dim vacs(System.Enum.GetValues(GetType(Enums.Vac)).Length - 1) As Boolean
        Dim state() As Integer = ReadIO(configs.VacInputs)
        For i = 0 To System.Enum.GetValues(GetType(Enums.Vac)).Length - 1
            Select Case state(i)
                Case 1
                    vacs(i) = True
                Case 0
                    vacs(i) = False
            End Select
        Next
        Return vacs
    End Function
#End Region

#Region "Drive initialization"
    'Initializes the DriveVariables onto a particular drive
    Sub setDriveVariables(ByVal d As Drive)
        ' E drives take a separate path. Other drives get each configured drive variable as 'NAME
        ' = value', except MOTORPITCH, which is never written to them here.
        If d = Enums.Drive.E Then
            setLynxDriveVariables(d)
            Return
        End If
        For Each v As Enums.DriveVariable In [Enum].GetValues(GetType(Enums.DriveVariable))
            If Not configs.DriveVariables(d, v) Is Nothing And (v <> Enums.DriveVariable.MOTORPITCH) Then
                Me.SendCommand(d, v.ToString & " = " & configs.DriveVariables(d, v), 100)
            End If
        Next

        ' F and S also receive a stored program. Its lines between 'PG 1' and the closing 'PG' are
        ' written raw, each followed by a 50 ms pause and no read, so their echoes collect in the
        ' input buffer until the final SendCommand, given 500 ms to see a prompt, reads them. The
        ' whole sequence holds sendlock so that no other command lands inside the program.
        If (d = Drive.F Or d = Drive.S) Then
            SyncLock (Me.sendlock)
                Me.SendCommand(d, "CP", 100)
                Thread.Sleep(250)
                Me.SendCommand(d, "VA R5", 100)
                Me.SendCommand(d, "VA R6", 100)
                Me.SendCommand(d, "VA R7", 100)
                Me.SendCommand(d, "VA R8", 100)
                Me.SendCommand(d, "VA R9", 100)
                serial.Write(vbLf & d.ToString() & "PG 1" & vbLf)
                Thread.Sleep(250)

                serial.Write(vbLf & d.ToString() & "LB P1" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "LB ZZ" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "H 5" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R1 = I5" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R1 = R1 - R2" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R5 = R1" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR A0, R1 > 0" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R5 = R1 * -1" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR A2, P < R7" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "LB A0" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR A2, R5 < R4" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R3 = R1 * R6" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR A3, P < R8" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR A2, R1 > 0" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "LB A3" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR A4, R9 = 0" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R3 = R3 + R9" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R1 = P - R3" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R5 = R4 * R6" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R1 = R1 + R5" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R5 = R5 * 2" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R5 = R1 - R5" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR A5, P < R5" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR A2, P < R1" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "LB A5" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "MA R3" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR ZZ" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "LB A4" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "SL R3" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR ZZ" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "LB A2" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "SL 0" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR ZZ" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "LB A9" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "R1 = 9999" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "H 50" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "BR A9" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & d.ToString() & "E" & vbLf)
                Thread.Sleep(50)

                Me.SendCommand(d, "PG", 500)
            End SyncLock
        End If
    End Sub

    Private Sub setLynxDriveVariables(ByVal d As Drive)
        For Each v As Enums.LynxVariable In [Enum].GetValues(GetType(Enums.DriveVariable))
            If Not configs.DriveVariables(d, v) Is Nothing Then
                Me.SendCommand(d, v.ToString & " = " & configs.DriveVariables(d, v), 100)
            End If
        Next

        setupIO(configs.DrivePlusLimit(d), Enums.IOType.plus_limit, configs.DriveLimitActiveHigh(d))
        setupIO(configs.DriveMinusLimit(d), Enums.IOType.minus_limit, configs.DriveLimitActiveHigh(d))
        ' The mapper program is uploaded only when the mapper sensor's location name starts with
        ' E. ENDMAP is declared with 1 here, and RunMapperProgramLynx assigns it before each pass.
        If (configs.mapper_sensor_io.ToString.StartsWith("E")) Then
            SyncLock (Me.sendlock)
                Me.SendCommand(Enums.Drive.E, "VAR ENDMAP = 1", 100)
                ' These lines carry the E prefix inline instead of going through SendCommand, and
                ' get only a pause each; the closing 'PGM' SendCommand collects what they echoed.
                ' The program uses the minus limit's and the mapper sensor's IO numbers as they
                ' are at upload time, so changing either location later needs this upload to run
                ' again.
                serial.Write(vbLf & "EPGM 1" & vbLf)
                Thread.Sleep(250)
                serial.Write(vbLf & "E" & ElevatorPrint & " POS" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & "EBR DUMPIT, IO " & Configuration.IONumber(configs.DriveMinusLimit(d)).ToString & " = 1" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & "EBR KEEPIT, ENDMAP < POS" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & "ELBL DUMPIT" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & "EIOS " & Configuration.IONumber(configs.mapper_sensor_io).ToString & "=0,0,0,0,0,0" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & "ELBL KEEPIT" & vbLf)
                Thread.Sleep(50)
                serial.Write(vbLf & "EEND" & vbLf)
                Thread.Sleep(50)
                Me.SendCommand(Enums.Drive.E, "PGM", 500)
            End SyncLock
        End If
    End Sub

    Public Sub setAllDriveVariables()
        ' Only drives found by discoverDrives are initialized, in the order ValidDriveNames holds
        ' them. An exception from any drive stops the rest.
        For Each d As Enums.Drive In configs.ValidDriveNames
            Me.setDriveVariables(d)
        Next
        logs.log("All Drives Initialized.", "Comm", LogPriority.DEBUG)
    End Sub
#End Region

#Region "Drive Stopping"
    'Sends the stop commands to all of the drives. Does not rehome
    Sub SendGlobalStop()
        logs.log("Stopping all drives: Sending global stop signal", "Comm")
        Dim resp As String
        SyncLock (Me.sendlock)
            ' Bypasses SendCommand: the escape character and both stop spellings are written in
            ' one go, addressed with '*' instead of a drive letter. There is no prompt wait and no
            ' CTS check, so this never throws the power-loss exception. Whatever arrives in the
            ' next 200 ms is read only for the log.
            serial.Write(Chr(27) & vbLf & vbLf & "*SLEW 0" & vbLf & vbLf & "*SL 0" & vbLf)
            Thread.Sleep(200)
            resp = serial.ReadExisting()
        End SyncLock
        logs.log("Wrote:" & Chr(27) & vbLf & vbLf & "*SLEW 0" & vbLf & vbLf & "*SL 0" & vbLf & "Read:" & resp, "Comm", LogPriority.DEBUG)
    End Sub
#End Region

End Class
