''' <summary>
''' Drives a set of motor axes through a Communicator by sending text commands and polling drive
''' variables and IO inputs, with positions, speeds, limits and timeouts read from a shared
''' Configuration. The homing routines, named-position moves, offset moves and wafer macros all wait
''' through finishMove. finishMove polls the drive's moving flag, watches interlock hard stops and
''' checks the arrival IO. LastIssuedMoves and MoveFinished hold per-drive state shared by these
''' methods, which lets MoveDrive skip a repeat of a finished move. Manual slews, stops, offset
''' moves and enable changes reset that state to -1. Both wafer macros lock configs, so their
''' multi-step F sequences cannot interleave across threads.
''' </summary>
Public Class Controller
    Public configs As Configuration
    Public logs As Logger
    Public comm As Communicator

    ''' <summary>
    ''' Last position sent to each drive, indexed by the drive's enum value, so Drive values must
    ''' run from 0 to count-1. -1 means no named position is known, so the next MoveDrive to a named
    ''' position sends its command.
    ''' </summary>
    Public LastIssuedMoves(System.Enum.GetNames(GetType(Enums.Drive)).Count - 1) As Enums.Position
    ''' <summary>
    ''' Set True only by finishMove once the moving flag reads finished. Together with
    ''' LastIssuedMoves, it lets a repeated wait on the same position return without polling.
    ''' </summary>
    Public MoveFinished(System.Enum.GetNames(GetType(Enums.Drive)).Count - 1) As Boolean


    ''' <summary>
    ''' Keeps references to the shared configuration, logger and communicator. All per-drive state
    ''' starts unknown and unfinished, so the first wait on any drive always polls.
    ''' </summary>
    Public Sub New(ByVal config As Configuration, ByVal log As Logger, ByVal com As Communicator)
        configs = config
        logs = log
        comm = com

        'Set all moves to start unfinished and move last issued to undefined
        For Each d As Enums.Drive In System.Enum.GetValues(GetType(Enums.Drive))
            LastIssuedMoves(d) = -1
            MoveFinished(d) = False
        Next
    End Sub

    ''' <summary>
    ''' E goes to homeElevator, which throws on any timeout. Every other drive goes through
    ''' HomeMDrive, which only logs a timeout, except for R, whose routine throws.
    ''' </summary>
    Public Sub homeDrive(ByVal d As Enums.Drive)
        If d = Enums.Drive.E Then
            homeElevator(d)
            Return
        End If
        HomeMDrive(d)

    End Sub

    ''' <summary>
    ''' R is delegated to HomeRotation. F is not moved: its two limit inputs are set as plain inputs
    ''' and it is marked initialised. Other drives back off any active limit, search fast, back out,
    ''' approach slowly, zero P and then move to HOME. S first runs MacroPickUpWafer, and
    ''' reverseDirection flips the sign of every one of its slews and backouts.
    ''' </summary>
    Public Sub HomeMDrive(ByVal d As Enums.Drive)
        If d = Enums.Drive.R Then
            HomeRotation()
        Else
            Dim reverseDirection As Boolean = False
            If d = Enums.Drive.F Then
                comm.setupIO(configs.DrivePlusLimit(Enums.Drive.F), Enums.IOType.input, configs.DriveLimitActiveHigh(Enums.Drive.F), False)
                comm.setupIO(configs.DriveMinusLimit(Enums.Drive.F), Enums.IOType.input, configs.DriveLimitActiveHigh(Enums.Drive.F), False)
                comm.Set_Init_Flag(d, True)
            Else
                If d = Enums.Drive.S Then
                    MacroPickUpWafer()
                    reverseDirection = True
                End If

                logs.log("Begin Homing drive: " + d.ToString, "Controller", Enums.LogPriority.DEBUG)

                ' An already active plus limit is backed out in the negative direction, one
                ' backout distance per pass, until the input clears. Each pass waits with the home
                ' timeout, and a timed-out pass is not detected here.
                If configs.DrivePlusLimit(d) <> Enums.IOLocation.UNKNOWN Then
                    comm.setupIO(configs.DrivePlusLimit(d), Enums.IOType.plus_limit, configs.DriveLimitActiveHigh(d), False)
                    While comm.ReadIO(configs.DrivePlusLimit(d)) = 1
                        comm.SendCommand(d, "MR -" & configs.DriveHomeBackoutDistance(d).ToString, 100)
                        finishMove(d, -1, configs.DriveHomeTimeout(d))
                    End While
                End If

                ' Same back-off for an active minus limit, in the positive direction. T's minus
                ' input is never armed or backed off at this stage.
                If configs.DriveMinusLimit(d) <> Enums.IOLocation.UNKNOWN And d <> Enums.Drive.T Then
                    comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.minus_limit, configs.DriveLimitActiveHigh(d), False)
                    While comm.ReadIO(configs.DriveMinusLimit(d)) = 1
                        comm.SendCommand(d, "MR " & configs.DriveHomeBackoutDistance(d).ToString, 100)
                        finishMove(d, -1, configs.DriveHomeTimeout(d))
                    End While
                End If

                ' Fast search. The wait below ends when the moving flag reads finished or the home
                ' timeout passes.
                If reverseDirection Then
                    comm.SendCommand(d, "SL -" & configs.DriveHomeFastSpeed(d).ToString, 100)
                Else
                    comm.SendCommand(d, "SL " & configs.DriveHomeFastSpeed(d).ToString, 100)
                End If

                ' On timeout, the slew is stopped and the method returns after a DEBUG log,
                ' without throwing and without calling Set_Init_Flag.
                If Not finishMove(d, -1, configs.DriveHomeTimeout(d)) Then
                    comm.SendCommand(d, "SL 0", 100)
                    logs.log("Homing drive: " & d.ToString & ": Timed out.", "Controller", Enums.LogPriority.DEBUG)
                Else
                    ' Backs out opposite to the search direction, so the slow approach starts off
                    ' the switch.
                    If reverseDirection Then
                        comm.SendCommand(d, "MR " & configs.DriveHomeBackoutDistance(d).ToString, 100)
                    Else
                        comm.SendCommand(d, "MR -" & configs.DriveHomeBackoutDistance(d).ToString, 100)
                    End If
                    finishMove(d, -1, configs.DriveHomeTimeout(d))

                    If reverseDirection Then
                        comm.SendCommand(d, "SL -" & configs.DriveHomeSlowSpeed(d).ToString, 100)
                    Else
                        comm.SendCommand(d, "SL " & configs.DriveHomeSlowSpeed(d).ToString, 100)
                    End If

                    If Not finishMove(d, -1, configs.DriveHomeTimeout(d)) Then
                        comm.SendCommand(d, "SL 0", 100)
                        logs.log("Homing drive: " & d.ToString & ": Timed out.", "Controller", Enums.LogPriority.DEBUG)
                    Else
                        ' The position where the slow approach stopped becomes the zero of P.
                        comm.SendCommand(d, "P=0", 100)

                        ' The limits go back to plain inputs only after the reference is set. The
                        ' same T exclusion applies as when they were armed.
                        If configs.DrivePlusLimit(d) <> Enums.IOLocation.UNKNOWN Then
                            comm.setupIO(configs.DrivePlusLimit(d), Enums.IOType.input, configs.DriveLimitActiveHigh(d), False)
                        End If
                        If configs.DriveMinusLimit(d) <> Enums.IOLocation.UNKNOWN And d <> Enums.Drive.T Then
                            comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.input, configs.DriveLimitActiveHigh(d), False)
                        End If

                        If d = Enums.Drive.F Then
                            If reverseDirection Then
                                moveDrivetoOffset(d, 1050000)
                            Else
                                moveDrivetoOffset(d, -1050000)
                            End If
                            comm.SendCommand(d, "P=0", 100)
                        Else
                            ' reissueCommand forces the HOME command out even if HOME was the last
                            ' position issued.
                            MoveDrive(d, Enums.Position.HOME, reissueCommand:=True)
                        End If

                        If d = Enums.Drive.T Then
                            comm.setupIO(configs.DriveMinusLimit(Enums.Drive.T), Enums.IOType.input, True, False)
                        End If

                        comm.Set_Init_Flag(d, True)

                        logs.log("Homing drive: " + d.ToString + " completed successfully.", "Controller", Enums.LogPriority.DEBUG)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Homes E with its own command set (SLEW, MOVR, POS) instead of the SL/MR/P strings the other
    ''' drives get. Both limits stay armed for the whole search.
    ''' </summary>
    Public Sub homeElevator(ByVal d As Enums.Drive)

        logs.log("Begin Homing drive: " + d.ToString, "Controller", Enums.LogPriority.DEBUG)

        ' Encoder checks stay off until POS is zeroed and are turned on just before the first real
        ' move. A timeout at any step throws with them still off.
        configs.DoEncoderChecks = False

        comm.setupIO(configs.DrivePlusLimit(d), Enums.IOType.plus_limit, configs.DriveLimitActiveHigh(d), False)
        comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.minus_limit, configs.DriveLimitActiveHigh(d), False)

        ' One 15 s deadline covers both back-off loops together. If 10 s are spent leaving the
        ' minus limit, only 5 s remain for the plus limit.
        Dim deadline As DateTime = Now.AddSeconds(15)
        ' Each pass resends the slew away from the active limit and sleeps 100 ms.
        While comm.ReadIO(configs.DriveMinusLimit(d)) = 1 And Now < deadline
            comm.SendCommand(d, "SLEW " & configs.DriveHomeFastSpeed(d).ToString, 100)
            Threading.Thread.Sleep(100)
        End While
        While comm.ReadIO(configs.DrivePlusLimit(d)) = 1 And Now < deadline
            comm.SendCommand(d, "SLEW -" & configs.DriveHomeFastSpeed(d).ToString, 100)
            Threading.Thread.Sleep(100)
        End While

        ' Only elapsed time is tested, not the inputs, so a loop that cleared its limit just after
        ' the deadline still throws.
        If Now > deadline Then
            Throw New TimeoutException("Failed to exit limit switch.")
        End If

        ' The search runs in the positive direction only.
        comm.SendCommand(d, "SLEW " & configs.DriveHomeFastSpeed(d).ToString, 100)

        ' A search or slow approach that does not reach the switch in time stops the slew and throws.
        If Not finishMove(d, -1, configs.DriveHomeTimeout(d)) Then
            comm.SendCommand(d, "SLEW 0", 100)
            Throw New TimeoutException("Failed to reach the home switch.")
        End If

        ' The backout's result is not checked, so a timeout there goes straight on to the slow
        ' approach.
        comm.SendCommand(d, "MOVR -" & configs.DriveHomeBackoutDistance(d).ToString, 100)

        finishMove(d, -1, configs.DriveHomeTimeout(d))

        comm.SendCommand(d, "SLEW " & configs.DriveHomeSlowSpeed(d).ToString, 100)

        If Not finishMove(d, -1, configs.DriveHomeTimeout(d)) Then
            comm.SendCommand(d, "SLEW 0", 100)
            Throw New TimeoutException("Failed to reach the home switch.")
        End If

        ' Both POS and CTR2 are zeroed at the switch while encoder checks are still off.
        comm.SendCommand(d, "POS=0.000", 100)
        comm.SendCommand(d, "CTR2=0", 100)

        comm.SendCommand(d, "IOF 10=2", 100)

        ' Re-enabled just before the HOME move, whose MoveDrive and finishMove both call
        ' CheckEncoder for E.
        configs.DoEncoderChecks = True
        MoveDrive(d, Enums.Position.HOME, reissueCommand:=True)
        comm.Set_Init_Flag(d, True)

        logs.log("Homing drive: " + d.ToString + " completed successfully.", "Controller", Enums.LogPriority.DEBUG)
    End Sub

    ''' <summary>
    ''' Homes R in the negative direction only and throws on timeout. Its minus limit is armed only
    ''' while the plus input reads 1. On success and on both timeout throws, the minus input is left
    ''' as a plain input.
    ''' </summary>
    Private Sub HomeRotation()

        Dim d As Enums.Drive = Enums.Drive.R

        logs.log("Begin Homing drive: " + d.ToString, "Controller", Enums.LogPriority.DEBUG)

        comm.setupIO(configs.DrivePlusLimit(d), Enums.IOType.input, configs.DriveLimitActiveHigh(d), False)
        comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.input, configs.DriveLimitActiveHigh(d), False)

        Dim minusLimitArmed As Boolean = False

        ' While the plus input is active the minus limit is armed. minusLimitArmed records whether
        ' it is, so setupIO is only sent on a change.
        If comm.ReadIO(configs.DrivePlusLimit(d)) = 1 Then

            comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.minus_limit, configs.DriveLimitActiveHigh(d), False)
            minusLimitArmed = True

            logs.log("now limitized", "Controller", Enums.LogPriority.DEBUG)
        End If


        comm.SendCommand(d, "SL -" & configs.DriveHomeFastSpeed(d).ToString, 100)

        ' exitTime treats DriveHomeTimeout as milliseconds, the unit finishMove also takes. A
        ' value of 20000 gives a 20 s search.
        Dim starting As DateTime = Now
        Dim exitTime As DateTime = starting.AddMilliseconds(configs.DriveHomeTimeout(d))

        ' Polls MV directly instead of calling finishMove, so the plus input is re-read on every
        ' pass while the drive keeps moving. The loop ends as soon as MV reads anything other than
        ' "1".
        While comm.readStringVariable(d, "MV") = "1"
            ' limitize
            If comm.ReadIO(configs.DrivePlusLimit(d)) = 1 Then
                If Not minusLimitArmed Then

                    comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.minus_limit, configs.DriveLimitActiveHigh(d), False)
                    minusLimitArmed = True
                    logs.log("now limitized", "Controller", Enums.LogPriority.DEBUG)
                End If

            Else 'off
                If minusLimitArmed Then
                    comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.input, configs.DriveLimitActiveHigh(d), False)

                    minusLimitArmed = False

                    logs.log("now not limitized", "Controller", Enums.LogPriority.DEBUG)
                End If
            End If


            If Now > exitTime Then

                comm.SendCommand(d, "SL 0", 100)
                comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.input, configs.DriveLimitActiveHigh(d), False)
                Throw New Exception("Falied to home drive R - Timed out.")
            End If
        End While
        ' Backs out positively. The result of its wait is ignored.
        comm.SendCommand(d, "MR " & configs.DriveHomeBackoutDistance(d).ToString, 100)

        finishMove(d, -1, configs.DriveHomeTimeout(d))

        System.Threading.Thread.Sleep(200)

        comm.SendCommand(d, "SL -" & configs.DriveHomeSlowSpeed(d).ToString, 100)

        ' A timeout here is handled as in the search loop.
        If Not finishMove(d, -1, configs.DriveHomeTimeout(d)) Then
            comm.SendCommand(d, "SL 0", 100)
            comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.input, configs.DriveLimitActiveHigh(d), False)
            Throw New Exception("Falied to home drive R - Timed out.")
        End If

        ' P is zeroed only after the slow approach finished in time.
        comm.SendCommand(d, "P=0", 100)


        comm.setupIO(configs.DriveMinusLimit(d), Enums.IOType.input, configs.DriveLimitActiveHigh(d), False)
        MoveDrive(d, Enums.Position.HOME, reissueCommand:=True)
        comm.Set_Init_Flag(d, True)

        logs.log("Homing drive: " + d.ToString + " completed successfully.", "Controller", Enums.LogPriority.DEBUG)
    End Sub

    ''' <summary>
    ''' Sends an absolute move to a configured named position. F is ignored entirely. Other drives
    ''' need a configured value for p and a place in ValidDriveNames, and And evaluates both tests.
    ''' </summary>
    Public Sub MoveDrive(ByVal d As Enums.Drive, ByVal p As Enums.Position, Optional ByVal async As Boolean = False, Optional ByVal reissueCommand As Boolean = False)
        If d = Enums.Drive.F Then
        ElseIf Not (configs.DriveMovePositions(d, p) Is Nothing) And configs.ValidDriveNames.Contains(d) Then
            ' A repeat of the last issued position sends nothing unless reissueCommand is set. For
            ' example, MoveDrive(T, HOME) twice in a row sends one command, and the second
            ' finishMove returns through its shortcut.
            If reissueCommand Or LastIssuedMoves(d) <> p Then
                MoveFinished(d) = False
                ' S always runs MacroPickUpWafer before its own move.
                If d = Enums.Drive.S Then
                    MacroPickUpWafer()
                End If
                If d = Enums.Drive.E Then
                    comm.SendCommand(d, "MOVA " & configs.DriveMovePositions(d, p), 100)
                Else
                    comm.SendCommand(d, "MA " & configs.DriveMovePositions(d, p), 100)
                End If
                LastIssuedMoves(d) = p
            End If
            ' Waits up to 30 s. finishMove's False result is not used here, so a timed-out wait
            ' returns normally unless the verify IO check throws.
            If Not async Then
                finishMove(d, p, 30000)
                If d = Enums.Drive.E Then
                    comm.CheckEncoder(d)
                End If
            End If
        End If
    End Sub

    'Moves a rotation or indeed any drive in the most vanilla way possible for a centered alternative position.
    Public Sub MoveDrivetoAltPos(ByVal d As Enums.Drive, ByVal p As Enums.Position, ByVal pos As String, Optional ByVal async As Boolean = False)
        ' p only has to have a configured value to pass the guard, yet pos is what gets sent.
        ' Because p is recorded as the last issued move, finishMove applies p's interlocks and
        ' verify IO. A later MoveDrive(d, p) without reissueCommand sends nothing. Unlike
        ' MoveDrive, this always sends and does not exclude F.
        If Not (configs.DriveMovePositions(d, p) Is Nothing) And configs.ValidDriveNames.Contains(d) Then
            MoveFinished(d) = False
            If d = Enums.Drive.E Then
                comm.SendCommand(d, "MOVA " & pos, 100)
            Else
                comm.SendCommand(d, "MA " & pos, 100)
            End If
            LastIssuedMoves(d) = p
            If Not async Then
                finishMove(d, p, 30000)
                If d = Enums.Drive.E Then
                    comm.CheckEncoder(d)
                End If

            End If
        End If
    End Sub

    'Note that the "firstpos" and "final pos" passed should be offset values
    Public Sub slowExtendEndEffector(ByVal p As Enums.Position, ByVal firstpos As String, ByVal finalpos As String, ByVal slowspeed As Integer, ByVal status As ActionStatus)

        ' Moves T for p in two stages: to firstpos at normal speed, then to finalpos at slowspeed.
        ' Each stage runs only if checkForPauseOrCancellation returns False at that point, so a
        ' cancellation between stages leaves T at firstpos with VM unchanged.
        If Not status.checkForPauseOrCancellation Then
            MoveDrivetoAltPos(Enums.Drive.T, p, firstpos)
        End If

        ' Both stages wait for completion, so VM is lowered only after T has finished the first
        ' stage.
        If Not status.checkForPauseOrCancellation Then
            comm.SendCommand(Enums.Drive.T, "VM=" & slowspeed.ToString, 100)

            MoveDrivetoAltPos(Enums.Drive.T, p, finalpos)

            ' Restores the normal VM from DriveVariables(T, VM). An exception in the slow move
            ' skips this and leaves the slow speed set.
            comm.SendCommand(Enums.Drive.T, "VM=" & configs.DriveVariables(Enums.Drive.T, Enums.DriveVariable.VM), 100)

        End If
    End Sub

    'Moves a drive X distance away from its current position
    Public Sub moveDrivetoOffset(ByVal d As Enums.Drive, ByVal offset As Integer, Optional ByVal async As Boolean = False)
        ' Guards only on ValidDriveNames, not on any configured position. The value is sent with
        ' MOVA for E or MA otherwise, the same commands MoveDrive uses with configured positions,
        ' and is waited on with the default 30 s.
        If configs.ValidDriveNames.Contains(d) Then
            'Checks Drive Limits for request overtravel
            If ((offset > configs.DriveMaxPosition(d) And configs.DriveMaxPosition(d) <> 0) Or (offset < configs.DriveMinPosition(d) And configs.DriveMinPosition(d) <> 0)) Then
                Throw New Exception("Drive " & d.ToString + " overtravel error: requested position " & offset.ToString)
            End If
            MoveFinished(d) = False

            If d = Enums.Drive.E Then
                comm.SendCommand(d, "MOVA " & offset.ToString, 100)
                If Not async Then
                    finishMove(d, -1)
                    comm.CheckEncoder(d)
                End If
            Else
                comm.SendCommand(d, "MA " & offset.ToString, 100)
                If Not async Then
                    finishMove(d, -1)
                End If
            End If

            ' Cleared after the send so the next MoveDrive to a named position always sends. With
            ' async, this happens before the move ends.
            LastIssuedMoves(d) = -1
        End If
    End Sub

    ''' <summary>
    ''' Waits for d to stop and returns False only when a non-negative timeout, in ms, ran out
    ''' first; a negative timeout waits without limit. p &gt; -1 names the target and enables its
    ''' hard-stop interlocks and arrival check, while -1 skips both. Drives not in ValidDriveNames
    ''' return True at once.
    ''' </summary>
    Public Function finishMove(ByVal d As Enums.Drive, ByVal p As Enums.Position, Optional ByVal timeout As Integer = 30000) As Boolean
        finishMove = True
        If configs.ValidDriveNames.Contains(d) Then
            ' Shortcut for the same named position already finished: no polling, though the
            ' encoder and verify checks below still run.
            If (p > -1 And p = LastIssuedMoves(d) And MoveFinished(d) = True) Then

            Else
                Dim move_response As String
                Dim finished As String

                ' E reports motion through MVG, which reads FALSE when stopped. Other drives use
                ' MV, which reads 0.
                If d = Enums.Drive.E Then
                    move_response = "MVG"
                    finished = "FALSE"
                Else
                    move_response = "MV"
                    finished = "0"
                End If

                Dim alertIOs As New ArrayList
                Dim alertIOvalues As New ArrayList

                ' Collects the inputs configured for p that carry a hard-stop flag, together with
                ' their expected values. Only these are watched during the wait.
                If p > -1 Then
                    For Each io As Enums.IOLocation In System.Enum.GetValues(GetType(Enums.IOLocation))
                        If Not (configs.PositionInterlockIOs(p, io) Is Nothing) Then
                            If configs.PositionInterlockHardStops(p, io) = True Then
                                alertIOs.Add(io)
                                alertIOvalues.Add(configs.PositionInterlockIOs(p, io))
                            End If
                        End If
                    Next
                End If

                Dim stopTime As DateTime = Now.AddMilliseconds(timeout)
                Dim response As String = comm.readStringVariable(d, move_response)
                ' Polls about every 20 ms plus read time. With timeout 7000, the loop gives up
                ' about 7 s after stopTime was set.
                While response <> finished And (stopTime > Now Or timeout < 0)
                    For i As Integer = 0 To alertIOs.Count - 1 Step 1
                        'If we see any inconsistencies, then shut down everything and throw an exception.
                        If comm.ReadIO(alertIOs(i)) <> alertIOvalues(i) Then
                            StopAllMotors()
                            Throw New Exception("Hard Stop!")
                        End If
                    Next
                    Threading.Thread.Sleep(20)
                    response = comm.readStringVariable(d, move_response)
                End While
                ' MoveFinished is set only on this path.
                If (stopTime > Now) Or (response = finished) Then
                    MoveFinished(d) = True
                Else
                    finishMove = False
                End If
            End If
            ' E's encoder is checked after every wait, including the shortcut path and a timed-out
            ' wait.
            If d = Enums.Drive.E Then
                comm.CheckEncoder(d)
            End If
            If p > -1 Then
                ' The arrival check runs even after a timeout. A mismatch clears the drive's init
                ' flag and throws.
                If configs.DriveMoveVerifyIO(d, p) <> Enums.IOLocation.UNKNOWN Then
                    If (configs.DriveMoveVerifyValue(d, p) <> comm.ReadIO(configs.DriveMoveVerifyIO(d, p))) Then
                        comm.Set_Init_Flag(d, False)
                        Throw New Exception("Drive " & d.ToString & " failed to reach position " & p.ToString)
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Starts a continuous run at speed and does not wait. The sign sets the direction, as in the
    ''' homing code. The last position is forgotten so a later MoveDrive always sends.
    ''' </summary>
    Public Sub SlewDrive(ByVal d As Enums.Drive, ByVal speed As Integer)
        If configs.ValidDriveNames.Contains(d) Then
            MoveFinished(d) = False
            If d = Enums.Drive.E Then
                comm.SendCommand(d, "SLEW " & speed.ToString, 100)
            Else
                comm.SendCommand(d, "SL " & speed.ToString, 100)
            End If
            LastIssuedMoves(d) = -1
        End If
    End Sub

    ''' <summary>
    ''' MoveFinished is left as it was, but clearing the last position makes any later named wait
    ''' poll again.
    ''' </summary>
    Public Sub StopDrive(ByVal d As Enums.Drive)
        If configs.ValidDriveNames.Contains(d) Then
            If d = Enums.Drive.E Then
                comm.SendCommand(d, "SSTP 0", 100)
            Else
                comm.SendCommand(d, "SL 0", 100)
            End If
            LastIssuedMoves(d) = -1
        End If
    End Sub

    Public Sub SetDriveEnabled(ByVal d As Enums.Drive, ByVal enabled As Boolean)
        'This assumes that you are just using a reasonable number for the home current.
        'Clearly, if you set the home current abnormally high value (say, 501%), then this breaks.
        'So.... don't do that.
        If configs.ValidDriveNames.Contains(d) Then
            ' Disabling sends HC=0. Enabling sends the configured HC, or 5 when none is set. The
            ' last issued position is cleared either way.
            Dim command As String = "HC=0"
            If enabled Then
                If (configs.DriveVariables(d, Enums.DriveVariable.HC) Is Nothing) Then 'This is the case where HC isnt set
                    command = "HC=5" 'This is whatever the generic "default" is
                Else
                    command = "HC=" & configs.DriveVariables(d, Enums.DriveVariable.HC).ToString
                End If
            End If
            comm.SendCommand(d, command, 100)
            LastIssuedMoves(d) = -1
        End If
    End Sub

    Public Sub MacroPutDownWafer(ByVal status As ActionStatus, ByVal flip180 As Boolean)
        ' Runs only if no pause or cancellation is pending. flip180 picks the direction for the
        ' whole sequence: S goes to UP and F runs negative toward its minus limit, or S goes to
        ' HOME and F runs positive.
        If Not status.checkForPauseOrCancellation Then

            ' The lock is shared with MacroPickUpWafer. The nested calls below re-enter it on the
            ' same thread, because Monitor locks are reentrant.
            SyncLock configs
                'Get position in P units
                Dim current_s_position As String = comm.readStringVariable(Enums.Drive.S, "P")
                If flip180 Then
                    'Define safe volume as S away from home
                    If current_s_position <> configs.DriveMovePositions(Enums.Drive.S, Enums.Position.UP) Then
                        ' P is compared with the configured position as strings, so any difference
                        ' in text counts as away. That triggers a pick-up and a reissued move.
                        MacroPickUpWafer()
                        MoveDrive(Enums.Drive.S, Enums.Position.UP, reissueCommand:=True)
                    ElseIf (configs.DriveMoveVerifyValue(Enums.Drive.S, Enums.Position.UP) <> comm.ReadIO(configs.DriveMoveVerifyIO(Enums.Drive.S, Enums.Position.UP))) Then
                        Exit Sub
                    End If
                Else
                    'Define safe volume as S away from home
                    If current_s_position <> configs.DriveMovePositions(Enums.Drive.S, Enums.Position.HOME) Then
                        MacroPickUpWafer()
                        MoveDrive(Enums.Drive.S, Enums.Position.HOME, reissueCommand:=True)
                    ElseIf (configs.DriveMoveVerifyValue(Enums.Drive.S, Enums.Position.HOME) <> comm.ReadIO(configs.DriveMoveVerifyIO(Enums.Drive.S, Enums.Position.HOME))) Then
                        ' Same silent exit for HOME.
                        Exit Sub
                    End If
                End If

                If flip180 Then
                    ' F already on the target limit: returns without moving it.
                    If comm.ReadIO(configs.DriveMinusLimit(Enums.Drive.F)) = 1 Then
                        Exit Sub
                    End If
                    ' The limit is armed after the move command is sent. The wait that follows
                    ' uses the default 30 s.
                    comm.SendCommand(Enums.Drive.F, "MA -950000", 100)
                    comm.setupIO(configs.DriveMinusLimit(Enums.Drive.F), Enums.IOType.minus_limit, configs.DriveLimitActiveHigh(Enums.Drive.F), False)
                Else
                    If comm.ReadIO(configs.DrivePlusLimit(Enums.Drive.F)) = 1 Then
                        Exit Sub
                    End If
                    comm.SendCommand(Enums.Drive.F, "MA 950000", 100)
                    comm.setupIO(configs.DrivePlusLimit(Enums.Drive.F), Enums.IOType.plus_limit, configs.DriveLimitActiveHigh(Enums.Drive.F), False)
                End If

                'Graceful stop for this.

                finishMove(Enums.Drive.F, -1)

                ' Fast slew toward the same limit, then wait.
                If flip180 Then
                    comm.SendCommand(Enums.Drive.F, "SL -" & configs.fFastSlewSpeed.ToString, 100)
                Else
                    comm.SendCommand(Enums.Drive.F, "SL " & configs.fFastSlewSpeed.ToString, 100)
                End If


                finishMove(Enums.Drive.F, -1)

                ' Backs off in relative moves of 12000 until the limit input clears.
                If flip180 Then
                    While comm.ReadIO(configs.DriveMinusLimit(Enums.Drive.F)) = 1
                        comm.SendCommand(Enums.Drive.F, "MR 12000", 100)
                        finishMove(Enums.Drive.F, -1)
                    End While
                Else
                    While comm.ReadIO(configs.DrivePlusLimit(Enums.Drive.F)) = 1
                        comm.SendCommand(Enums.Drive.F, "MR -12000", 100)
                        finishMove(Enums.Drive.F, -1)
                    End While
                End If

                finishMove(Enums.Drive.F, -1)
                ' Slow approach back onto the switch.
                If flip180 Then
                    comm.SendCommand(Enums.Drive.F, "SL -" & configs.fSlowSlewSpeed.ToString, 100)
                Else
                    comm.SendCommand(Enums.Drive.F, "SL " & configs.fSlowSlewSpeed.ToString, 100)
                End If


                finishMove(Enums.Drive.F, -1)
                ' Disarms the limit and logs the old P. It then overwrites P with -1025000 or
                ' 1025000 and makes a further relative move of 2500 in the same direction.
                If flip180 Then
                    comm.setupIO(configs.DriveMinusLimit(Enums.Drive.F), Enums.IOType.input, configs.DriveLimitActiveHigh(Enums.Drive.F), False)
                    'combine everything into one string to make one entry

                    logs.log("Resetting F position: was " + comm.readStringVariable(Enums.Drive.F, "P"), "DEBUG", Enums.LogPriority.DEBUG)
                    comm.SendCommand(Enums.Drive.F, "P = -1025000", 100)
                    comm.SendCommand(Enums.Drive.F, "MR -2500", 100)
                Else
                    comm.setupIO(configs.DrivePlusLimit(Enums.Drive.F), Enums.IOType.input, configs.DriveLimitActiveHigh(Enums.Drive.F), False)
                    'combine everything into one string to make one entry

                    logs.log("Resetting F position: was " + comm.readStringVariable(Enums.Drive.F, "P"), "DEBUG", Enums.LogPriority.DEBUG)
                    comm.SendCommand(Enums.Drive.F, "P = 1025000", 100)
                    comm.SendCommand(Enums.Drive.F, "MR 2500", 100)
                End If
                'end reset of position

                finishMove(Enums.Drive.F, -1)
            End SyncLock

        End If
    End Sub

    Public Sub MacroPickUpWafer()

        SyncLock configs
            ' Reads fUpVerify as a plain input. It then runs F in one direction at VM with that
            ' input armed as a limit, for up to 7 s, and reverses at fFastSlewSpeed with the
            ' arming swapped, for up to 8 s.
            comm.setupIO(configs.fUpVerify, Enums.IOType.input, False, False)

            Dim fUpState As Integer = comm.ReadIO(configs.fUpVerify)

            ' State 1 arms the input as an active-high plus limit and runs positive. Any other
            ' state arms it as an active-low minus limit and runs negative.
            If fUpState = 1 Then

                comm.setupIO(configs.fUpVerify, Enums.IOType.plus_limit, True, False)
                comm.SendCommand(Enums.Drive.F, "SL " & configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.VM), 100)
            Else

                comm.setupIO(configs.fUpVerify, Enums.IOType.minus_limit, False, False)
                comm.SendCommand(Enums.Drive.F, "SL -" & configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.VM), 100)

            End If
            ' A timeout in either phase stops F and throws with fUpVerify still armed as a limit.
            If Not finishMove(Enums.Drive.F, -1, 7000) Then
                comm.SendCommand(Enums.Drive.F, "SL 0", 100)
                Throw New Exception("Drive F did not come up.")
            End If

            ' Second phase: the arming and direction are swapped from the first.
            If fUpState = 1 Then
                comm.setupIO(configs.fUpVerify, Enums.IOType.minus_limit, False, False)
                comm.SendCommand(Enums.Drive.F, "SL -" & configs.fFastSlewSpeed.ToString, 100)

            Else
                comm.setupIO(configs.fUpVerify, Enums.IOType.plus_limit, True, False)
                comm.SendCommand(Enums.Drive.F, "SL " & configs.fFastSlewSpeed.ToString, 100)

            End If

            If Not finishMove(Enums.Drive.F, -1, 8000) Then
                comm.SendCommand(Enums.Drive.F, "SL 0", 100)
                Throw New Exception("Drive F did not come up.")
            End If
            comm.setupIO(configs.fUpVerify, Enums.IOType.input, False, False)

            ' P is zeroed only after both phases finished in time.
            comm.SendCommand(Enums.Drive.F, "P=0", 100)

        End SyncLock
    End Sub

    Public Sub StopAllMotors()
        ' The global stop goes first. Then each drive in ValidDriveNames gets its own stop and an
        ' error print. E uses its own command strings and gets its stop twice. finishMove calls
        ' this on a hard stop before it throws.
        comm.SendGlobalStop()
        logs.log("Stopping inidividual drives and clearing errors...", "Controller", Enums.LogPriority.NORMAL)
        For Each d As Enums.Drive In configs.ValidDriveNames
            If d = Enums.Drive.E Then
                comm.SendCommand(d, "SLEW 0", 100)
                comm.SendCommand(d, "SLEW 0", 100)
                comm.SendCommand(d, "PRINT ERROR", 100)
            Else
                comm.SendCommand(d, "SL 0", 100)
                comm.SendCommand(d, "PR ER", 100)
            End If
        Next
        logs.log("All drives stopped.", "Controller", Enums.LogPriority.NORMAL)
    End Sub

    Public Sub SendAllMotorsHome()
        ' Both moves wait for completion, so E starts only after T's wait returns. Without
        ' reissueCommand, a drive whose finished last move was HOME is sent nothing.
        MoveDrive(Enums.Drive.T, Enums.Position.HOME)
        MoveDrive(Enums.Drive.E, Enums.Position.HOME)
    End Sub
End Class
