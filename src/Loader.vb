''' <summary>
''' Moves wafers between a cassette, a stage and a macro inspection station, and also homes the
''' drives, runs macro joystick control and maps cassette slots. The transfer routines take an
''' ActionStatus and set Running while they work. Between motion steps they poll
''' checkForPauseOrCancellation. On failure they write HadError and ErrorString, clear Running and
''' return. Motion goes through the Controller (MoveDrive, finishMove, slowExtendEndEffector,
''' homing), while IO, vacuum, interlocks and raw controller commands go through the Communicator,
''' and every position, IO number and tolerance is read from the Configuration. The Get routines
''' refuse to start with vacuum on the end effector and the Put routines refuse to start without it,
''' so a Get leaves the end effector loaded for a following Put.
''' </summary>
Public Class Loader
    ''' <summary>
    ''' Source of drive positions, IO numbers, per-cassette settings, CurrentCassette and VacLock.
    ''' CurrentCassette is read again partway through the cassette transfers and compared with the
    ''' value captured at entry.
    ''' </summary>
    Public configs As Configuration
    Public logs As Logger
    ''' <summary>
    ''' Used for IO reads, IO setup, vacuum switching and checks, interlock tests, raw controller
    ''' commands and running the mapper program.
    ''' </summary>
    Public comm As Communicator
    ''' <summary>
    ''' Used for drive moves, waits for completion, homing, slewing, and the macro pick-up and
    ''' put-down sequences.
    ''' </summary>
    Public ctl As Controller
    ''' <summary>
    ''' Only stores the references and checks nothing, so a Nothing argument surfaces as an
    ''' exception at its first use in a routine.
    ''' </summary>
    Public Sub New(ByVal config As Configuration, ByVal log As Logger, ByVal com As Communicator, ByVal cc As Controller)
        configs = config
        logs = log
        comm = com
        ctl = cc
    End Sub

    ''' <summary>
    ''' First reloads all drive variables and IO setup, then homes the drives in the listed order,
    ''' skipping any that are not in ValidDriveNames. Once checkForPauseOrCancellation reports True,
    ''' the remaining drives are skipped, but lastAutoRehome is still stamped with the current time.
    ''' </summary>
    Public Sub HomeLoader(ByVal status As ActionStatus)
        comm.setAllDriveVariables()
        comm.setupAllIOs()
        For Each d In New Enums.Drive() {Enums.Drive.T, Enums.Drive.F, Enums.Drive.S, Enums.Drive.F, Enums.Drive.R, Enums.Drive.U, Enums.Drive.E}
            If configs.ValidDriveNames.Contains(d) Then
                If Not status.checkForPauseOrCancellation Then
                    ctl.homeDrive(d)
                End If
            End If
        Next
        configs.lastAutoRehome = Now
    End Sub

    ''' <summary>
    ''' Moves no drives. It waits for the macro station to raise MacroFinishedIO while watching that
    ''' the wafer stays in place. The minus-limit input of drive T acts as the wafer-present sensor
    ''' here, and a reading of 1 means a wafer is seated.
    ''' </summary>
    Public Sub doInitialMacro(ByVal status As ActionStatus)


        Dim cancel As Boolean = False
        Dim finished As Boolean = False

        SyncLock status
            status.Running = True
        End SyncLock


        ' A missing wafer at the start only flags the error. Unless checkForPauseOrCancellation
        ' already reports True, the loop still makes one pass, and its exit test then sees
        ' HadError and stops.
        If comm.ReadIO(configs.DriveMinusLimit(Enums.Drive.T)) <> 1 Then
            status.HadError = True
            status.ErrorString = "No wafer on Macro! Initial macro aborted."
        End If

        cancel = status.checkForPauseOrCancellation

        ' Polls every 20 ms until MacroFinishedIO reads 1 or a cancel or error is seen. If
        ' completion and wafer removal show up in the same pass, the loop ends with the error
        ' still recorded.
        While Not cancel And Not finished
            Threading.Thread.Sleep(20)

            If comm.ReadIO(configs.MacroFinishedIO) = 1 Then
                finished = True
            End If

            If comm.ReadIO(configs.DriveMinusLimit(Enums.Drive.T)) <> 1 Then
                SyncLock status
                    status.HadError = True
                    status.ErrorString = "Wafer Removed from Macro!"
                End SyncLock
            End If

            ' Cancelled and HadError are read under the status lock, matching the locked writes to
            ' Running and to the error fields elsewhere in this class.
            SyncLock status
                cancel = status.Cancelled Or status.HadError
            End SyncLock

        End While

        SyncLock status
            status.Running = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Picks up the wafer on the macro station and parks drive S at UP when flip180 is set,
    ''' otherwise at DOWN. It then loads joystick settings into the controllers of F and S, sends EX
    ''' P1 to each, and polls until MacroFinishedIO reads 1, the wafer leaves or the action is
    ''' cancelled. Afterwards it sends stop commands and returns S to the same park position.
    ''' </summary>
    Public Sub doMacroJoystick(ByVal flip180 As Boolean, ByVal status As ActionStatus)

        Dim cancel, finished As Boolean
        SyncLock status
            status.Running = True
        End SyncLock

        cancel = status.checkForPauseOrCancellation

        ' MacroPickUpWafer runs only when no error is set and nothing is cancelled. The
        ' wafer-present check that follows runs either way.
        If Not status.HadError And Not status.checkForPauseOrCancellation Then
            ctl.MacroPickUpWafer()
        End If

        If comm.ReadIO(configs.DriveMinusLimit(Enums.Drive.T)) <> 1 Then
            status.HadError = True
            status.ErrorString = "No wafer on Macro! Macro joystick aborted."
        End If

        cancel = status.checkForPauseOrCancellation

        If Not status.HadError And Not cancel Then
            Dim sCenter As Integer
            Dim sPos As Enums.Position
            ' sPos holds the chosen park position. It is used twice: as the centre of the S
            ' joystick range and as the final return target.
            If flip180 Then
                ctl.MoveDrive(Enums.Drive.S, Enums.Position.UP, False, False)
                sPos = Enums.Position.UP
            Else
                ctl.MoveDrive(Enums.Drive.S, Enums.Position.DOWN, False, False)
                sPos = Enums.Position.DOWN
            End If

            ' Drive F gets deadband, speed and centre from configuration, has R9 cleared, and gets
            ' a range symmetric about zero. For example, FJoystickRange 500 sends R7=-500 and
            ' R8=500.
            comm.SendCommand(Enums.Drive.F, "R4=" + configs.FJoystickDeadband.ToString, 100)
            comm.SendCommand(Enums.Drive.F, "R6 = " + configs.FJoystickSpeed.ToString, 100)
            comm.SendCommand(Enums.Drive.F, "R2=" + configs.FJoystickCenter.ToString, 100)
            comm.SendCommand(Enums.Drive.F, "R9=0", 100)
            comm.SendCommand(Enums.Drive.F, "R7=-" + configs.FJoystickRange.ToString, 100)
            comm.SendCommand(Enums.Drive.F, "R8=" + configs.FJoystickRange.ToString, 100)
            comm.SendCommand(Enums.Drive.F, "EX P1", 100)

            comm.SendCommand(Enums.Drive.S, "R4=" + configs.SJoystickDeadband.ToString, 100)
            comm.SendCommand(Enums.Drive.S, "R6 = " + configs.SJoystickSpeed.ToString, 100)
            comm.SendCommand(Enums.Drive.S, "R2=" + configs.SJoystickCenter.ToString, 100)
            ' The S limits are centred on its stored move position, not on zero. For example, a
            ' stored position of "4000" with SJoystickRange 300 sends R7=3700 and R8=4300. A
            ' non-numeric stored value makes Integer.Parse throw after the first three S commands
            ' have already been sent.
            sCenter = Integer.Parse(configs.DriveMovePositions(Enums.Drive.S, sPos))
            comm.SendCommand(Enums.Drive.S, "R9=0", 100)
            comm.SendCommand(Enums.Drive.S, "R7=" + (sCenter - configs.SJoystickRange).ToString, 100)
            comm.SendCommand(Enums.Drive.S, "R8=" + (sCenter + configs.SJoystickRange).ToString, 100)

            comm.SendCommand(Enums.Drive.S, "EX P1", 100)

            ' Uses the same 20 ms polling as doInitialMacro. finished starts False because Boolean
            ' locals default to False.
            While Not cancel And Not finished
                Threading.Thread.Sleep(20)
                If comm.ReadIO(configs.MacroFinishedIO) = 1 Then
                    finished = True
                End If
                If comm.ReadIO(configs.DriveMinusLimit(Enums.Drive.T)) <> 1 Then
                    SyncLock status
                        status.HadError = True
                        status.ErrorString = "Wafer Removed from Macro!"
                    End SyncLock
                End If

                SyncLock status
                    cancel = status.Cancelled Or status.HadError
                End SyncLock

            End While

            ' These commands run whenever the polling loop was entered, whatever ended it, and
            ' they are sent before S is moved again.
            comm.SendCommand(Enums.Drive.S, "E", 100)
            comm.SendCommand(Enums.Drive.F, "E", 100)
            comm.SendCommand(Enums.Drive.S, "SL 0", 100)

            status.checkForPauseOrCancellation()

            ' S returns to the park position chosen above whatever checkForPauseOrCancellation
            ' just reported, because its result is not tested.
            ctl.MoveDrive(Enums.Drive.S, sPos, True, True)
        End If

        SyncLock status
            status.Running = False
        End SyncLock

    End Sub

    ''' <summary>
    ''' Takes a wafer from a cassette slot. It checks interlocks and an empty end effector, places R
    ''' and U at the cassette and sets E to the slot's get height. It then extends T slowly into the
    ''' slot, turns vacuum on, moves E to the put height, confirms vacuum and homes T. The cassette
    ''' is captured at entry and compared with CurrentCassette at several points, so a swap midway
    ''' aborts instead of continuing with another cassette's heights.
    ''' </summary>
    Public Sub GetWaferCassette(ByVal slot As Integer, ByVal useInvertedPosition As Boolean, ByVal status As ActionStatus)
        ' Captured once. Every slot height and interpolation choice below uses this value even if
        ' CurrentCassette changes later.
        Dim cassette As Enums.CassetteSwitch = configs.CurrentCassette
        Dim slotPos, slotPosAlt As String
        Dim slotPosNum, slotPosNumber As Integer

        SyncLock status
            status.Running = True
        End SyncLock

        ' A pause or cancel at this point ends the routine before any logging or motion.
        If status.checkForPauseOrCancellation Then
            status.Running = False
            Exit Sub
        End If

        logs.log("Getting wafer from cassette slot " + slot.ToString, "Loader")

        'check if system can move
        If comm.checkInterlocks(Enums.Position.CASSETTE, status) Then
            status.ErrorString = "Interlock failure: " + status.ErrorString
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        'Check if end effector is empty
        If comm.CheckVacuum(Enums.Vac.End_effector) Then
            status.HadError = True
            status.ErrorString = "Object detected on end effector"
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        ' T is sent HOME before R, U and E are moved toward the cassette.
        ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)

        'Take wafer out of the cassette
        If Not status.checkForPauseOrCancellation Then
            ' With interpolation enabled for the cassette's current alternate setting, R goes to a
            ' position computed for this slot. Otherwise it goes to the single stored cassette
            ' position.
            If configs.InterpolateEnable(cassette)(configs.CurrentAltSettings(cassette)) Then
                slotPosNumber = configs.getInterpolatedPosition(slot, Enums.Drive.R, cassette, configs.CurrentAltSettings(cassette))
                ctl.MoveDrivetoAltPos(Enums.Drive.R, Enums.Position.CASSETTE, slotPosNumber.ToString, True)
            Else
                ctl.MoveDrive(Enums.Drive.R, Enums.Position.CASSETTE, True, True)
            End If

            ' R and U are awaited with finishMove only after E has also been commanded, so their
            ' moves can overlap.
            ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, True, False)
            If configs.CurrentCassette <> cassette Then
                status.HadError = True
                status.ErrorString = "Cassette was removed or changed during operation. Operation cancelled."
                SyncLock status
                    status.Running = False
                End SyncLock
                Exit Sub
            End If

            ' E goes to the slot's get height, with useInvertedPosition passed through to
            ' getWaferGetHeight.
            ctl.moveDrivetoOffset(Enums.Drive.E, configs.getWaferGetHeight(slot, cassette, configs.CurrentAltSettings(cassette), useInvertedPosition), False)
            ctl.finishMove(Enums.Drive.R, Enums.Position.CASSETTE, 30000)
            ctl.finishMove(Enums.Drive.U, Enums.Position.UP, 30000)

            'check if system can move
            If comm.checkInterlocks(Enums.Position.CASSETTE, status) Then
                status.ErrorString = "Interlock failure: " + status.ErrorString
                SyncLock status
                    status.Running = False
                End SyncLock
                Exit Sub
            End If
        End If

        ' T's target is either the interpolated slot position or the stored cassette position.
        ' slotPosAlt is that value plus 8000, so 12000 gives "20000". A non-numeric stored
        ' position throws in Integer.Parse.
        If configs.InterpolateEnable(cassette)(configs.CurrentAltSettings(cassette)) Then
            slotPosNum = configs.getInterpolatedPosition(slot, Enums.Drive.T, cassette, configs.CurrentAltSettings(cassette))
            slotPosAlt = (slotPosNum + 8000).ToString
            slotPos = slotPosNum.ToString
        Else
            slotPosAlt = (Integer.Parse(configs.DriveMovePositions(Enums.Drive.T, Enums.Position.CASSETTE)) + 8000).ToString
            slotPos = configs.DriveMovePositions(Enums.Drive.T, Enums.Position.CASSETTE)
        End If

        ' Both targets and the slow homing speed of T are handed over together with status. This
        ' step is not gated by a cancellation check, but the check right after it decides whether
        ' the pickup runs.
        ctl.slowExtendEndEffector(Enums.Position.CASSETTE, slotPosAlt, slotPos, configs.DriveHomeSlowSpeed(Enums.Drive.T), status)

        'just pick up wafers all day
        If Not status.checkForPauseOrCancellation Then
            ' VacLock is held from the moment vacuum turns on until the pickup is verified, so
            ' other code that locks it cannot switch vacuum in between.
            SyncLock configs.VacLock
                comm.SetVacuum(Enums.Vac.End_effector, True)
                ' The cassette is checked again after vacuum turns on. On a change, T is sent home
                ' and the routine exits without touching the vacuum.
                If configs.CurrentCassette <> cassette Then
                    ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
                    status.HadError = True
                    status.ErrorString = "Cassette was removed or changed during operation. Operation cancelled."
                    SyncLock status
                        status.Running = False
                    End SyncLock
                    Exit Sub
                End If

                ' Moving E from the get height to the put height with vacuum on takes the wafer
                ' onto the end effector. PutWaferCassette uses the same two heights in the
                ' opposite order.
                ctl.moveDrivetoOffset(Enums.Drive.E, configs.getWaferPutHeight(slot, cassette, configs.CurrentAltSettings(cassette), useInvertedPosition), False)
                ' Vacuum is read twice, VacCheckDelays(End_effector) ms apart, before giving up. On
                ' failure vacuum is released, and E returns to the get height only if the cassette
                ' is unchanged.
                If Not comm.ReadVacuum(Enums.Vac.End_effector) Then
                    Threading.Thread.Sleep(configs.VacCheckDelays(Enums.Vac.End_effector))
                    If Not comm.ReadVacuum(Enums.Vac.End_effector) Then
                        comm.SetVacuum(Enums.Vac.End_effector, False)
                        If configs.CurrentCassette = cassette Then
                            ctl.moveDrivetoOffset(Enums.Drive.E, configs.getWaferGetHeight(slot, cassette, configs.CurrentAltSettings(cassette), useInvertedPosition), False)
                        End If
                        status.HadError = True
                        status.ErrorString = "Vacuum not detected"
                    End If
                End If
            End SyncLock
        End If

        'Home the robot here
        status.checkForPauseOrCancellation()
        ' T is homed on every path that gets past the early exits, including after a vacuum
        ' failure or a cancel.
        ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)

        SyncLock status
            status.Running = False
        End SyncLock

        ' Success is logged under AlignDebug only when neither an error nor a cancel is set.
        If Not status.HadError And Not status.Cancelled Then
            logs.log("Grabbed wafer " + slot.ToString, "AlignDebug", Enums.LogPriority.NORMAL)
        End If
    End Sub


    ''' <summary>
    ''' Takes the wafer off the stage. It requires an empty end effector and vacuum on the stage,
    ''' places R at the stage with U at DOWN and slides T in slowly. It then releases stage vacuum,
    ''' turns on end-effector vacuum and moves U to UP, checking both vacuums after the move.
    ''' </summary>
    Public Sub GetWaferStage(ByVal status As ActionStatus)

        Dim slotPos, slotPosAlt As String
        Dim slotPosNumber As Integer
        SyncLock status
            status.Running = True
        End SyncLock

        If status.checkForPauseOrCancellation Then
            status.Running = False
            Exit Sub
        End If

        logs.log("Getting wafer from stage", "Loader")

        'check if end effector is empty
        If comm.CheckVacuum(Enums.Vac.End_effector) Then
            status.HadError = True
            status.ErrorString = "Object detected on end effector"
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        ' Waits SystemVacCheckDelay milliseconds (Thread.Sleep takes milliseconds) before reading
        ' the stage vacuum.
        Threading.Thread.Sleep(configs.SystemVacCheckDelay)

        'check that stage contains a wafer
        If Not comm.CheckVacuum(Enums.Vac.Stage) Then
            status.HadError = True
            status.ErrorString = "Wafer not detected on stage"
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)

        'check if the system can move
        If Not status.checkForPauseOrCancellation Then

            ' R is started and U is sent to DOWN before finishMove waits on R.
            ctl.MoveDrive(Enums.Drive.R, Enums.Position.STAGE, True, False)

            ctl.MoveDrive(Enums.Drive.U, Enums.Position.DOWN, False, False)

            ctl.finishMove(Enums.Drive.R, Enums.Position.STAGE, 30000)

            ' This interlock failure sets only the message prefix. HadError is left to
            ' checkInterlocks.
            If comm.checkInterlocks(Enums.Position.STAGE, status) Then
                status.ErrorString = "Stage out of position: " + status.ErrorString
                SyncLock status
                    status.Running = False
                End SyncLock
                Exit Sub
            End If
        End If

        If Not status.checkForPauseOrCancellation Then
            ' Applies the same 8000 offset as the cassette case to the stored stage position, so
            ' "15000" yields "23000".
            slotPosNumber = Integer.Parse(configs.DriveMovePositions(Enums.Drive.T, Enums.Position.STAGE)) + 8000
            slotPosAlt = slotPosNumber.ToString
            slotPos = configs.DriveMovePositions(Enums.Drive.T, Enums.Position.STAGE)
            ctl.slowExtendEndEffector(Enums.Position.STAGE, slotPosAlt, slotPos, configs.DriveHomeSlowSpeed(Enums.Drive.T), status)
        End If

        'shut off vacuum to stage
        If Not status.checkForPauseOrCancellation Then
            ' Stage vacuum is released before end-effector vacuum is switched on, and each step is
            ' gated by its own cancellation check.
            comm.SetVacuum(Enums.Vac.Stage, False)
        End If

        If Not status.checkForPauseOrCancellation Then
            SyncLock configs.VacLock
                comm.SetVacuum(Enums.Vac.End_effector, True)

                ' Interlocks are rechecked once both vacuums have been switched. On failure, stage
                ' vacuum is restored and end-effector vacuum released before T goes home, so the
                ' stage keeps the wafer.
                If comm.checkInterlocks(Enums.Position.STAGE, status) Then
                    comm.SetVacuum(Enums.Vac.Stage, True)
                    comm.SetVacuum(Enums.Vac.End_effector, False)
                    ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
                    status.HadError = True
                    status.ErrorString = "Can't get wafer, stage out of position: " + status.ErrorString
                    SyncLock status
                        status.Running = False
                    End SyncLock
                    Exit Sub
                End If

                ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, False, False)

                ' After U reaches UP, missing end-effector vacuum means the pickup failed, so
                ' stage vacuum is restored and U goes back to DOWN. If the end effector has vacuum
                ' but the stage still reads vacuum too, end-effector vacuum is dropped instead.
                If Not comm.CheckVacuum(Enums.Vac.End_effector) Then
                    status.HadError = True
                    status.ErrorString = "Failed to pick up wafer"
                    comm.SetVacuum(Enums.Vac.Stage, True)
                    ctl.MoveDrive(Enums.Drive.U, Enums.Position.DOWN, False, False)
                ElseIf comm.CheckVacuum(Enums.Vac.Stage) Then
                    status.HadError = True
                    status.ErrorString = "Stage did not let go of wafer"
                    comm.SetVacuum(Enums.Vac.End_effector, False)
                    ctl.MoveDrive(Enums.Drive.U, Enums.Position.DOWN, False, False)
                End If
            End SyncLock
        End If

        'home the robot
        status.checkForPauseOrCancellation()
        ' T is homed after any outcome that gets past the early exits, including pickup failures.
        ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)

        'signal stop running
        SyncLock status
            status.Running = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes the wafer from the macro station. It checks that the wafer size is allowed, interlocks
    ''' and an empty end effector, then homes T and runs MacroPutDownWafer with flip180. It then
    ''' moves R and U to MACRO, extends T slowly, turns vacuum on and moves U to UP. T is finally
    ''' sent to DOWN and homed.
    ''' </summary>
    Public Sub GetWaferMacro(ByVal status As ActionStatus, ByVal flip180 As Boolean)
        Dim slotPos, slotPosAlt As String
        Dim slotPosNumber As Integer
        Dim cassette As Enums.CassetteSwitch = configs.CurrentCassette

        ' A rejected size returns before Running is set, so status shows an error without ever
        ' having been marked running.
        If Not configs.AllowMacro(cassette) Then
            status.HadError = True
            status.ErrorString = "This wafer size not allowed for macro inspection."
            Exit Sub
        End If

        SyncLock status
            status.Running = True
        End SyncLock


        If status.checkForPauseOrCancellation Then
            status.Running = False
            Exit Sub
        End If

        If comm.checkInterlocks(Enums.Position.MACRO, status) Then
            status.ErrorString = "Interlock failure: " + status.ErrorString
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        logs.log("Getting wafer from macro/aligner", "Loader")

        'check if end effector is empty
        If comm.CheckVacuum(Enums.Vac.End_effector) Then
            status.HadError = True
            status.ErrorString = "Object detected on end effector"
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        ' Uses the same SystemVacCheckDelay wait as GetWaferStage, although no vacuum is read
        ' directly after it here.
        Threading.Thread.Sleep(configs.SystemVacCheckDelay)

        If Not status.checkForPauseOrCancellation Then
            ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
        End If

        If Not status.checkForPauseOrCancellation Then
            ' MacroPutDownWafer receives status, and the cancellation check right after it decides
            ' whether the approach starts.
            ctl.MacroPutDownWafer(status, flip180)
        End If

        'move to macro station
        If Not status.checkForPauseOrCancellation Then
            ctl.MoveDrive(Enums.Drive.R, Enums.Position.MACRO, True, False)
            ctl.MoveDrive(Enums.Drive.U, Enums.Position.MACRO, False, False)
            ctl.finishMove(Enums.Drive.R, Enums.Position.MACRO, 30000)

            'move e/e into slot
            If Not status.checkForPauseOrCancellation Then

                ' Applies the same 8000 offset to the stored macro position of T.
                slotPosNumber = Integer.Parse(configs.DriveMovePositions(Enums.Drive.T, Enums.Position.MACRO)) + 8000
                slotPosAlt = slotPosNumber.ToString
                slotPos = configs.DriveMovePositions(Enums.Drive.T, Enums.Position.MACRO)
                ctl.slowExtendEndEffector(Enums.Position.MACRO, slotPosAlt, slotPos, configs.DriveHomeSlowSpeed(Enums.Drive.T), status)

                'just pick up wafers all day
                If Not status.checkForPauseOrCancellation Then
                    ' Vacuum turns on and U moves to UP before the check, so a missing reading
                    ' means the wafer did not come with the end effector. In that case U returns
                    ' to DOWN with vacuum left on.
                    comm.SetVacuum(Enums.Vac.End_effector, True)
                    'retract e/e
                    ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, False, False)
                    If Not comm.CheckVacuum(Enums.Vac.End_effector) Then
                        status.HadError = True
                        status.ErrorString = "Failed to detect vacuum on pickup."
                        ctl.MoveDrive(Enums.Drive.U, Enums.Position.DOWN, False, False)
                    End If
                End If
                ' Once the approach has started, T is sent to DOWN and then homed, even after a
                ' failed pickup or a cancel inside.
                ctl.MoveDrive(Enums.Drive.T, Enums.Position.DOWN, False, False)
            End If
            ctl.homeDrive(Enums.Drive.T)


        End If

        SyncLock status
            status.Running = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Places the held wafer into a cassette slot, reversing GetWaferCassette. E starts at the
    ''' slot's put height and T moves straight to the slot with no slow extension. Vacuum is then
    ''' released and E moves to the get height, and vacuum still reading afterwards means the wafer
    ''' did not let go.
    ''' </summary>
    Public Sub PutWaferCassette(ByVal slot As Integer, ByVal useInvertedPosition As Boolean, ByVal status As ActionStatus)

        Dim cassette As Enums.CassetteSwitch = configs.CurrentCassette
        Dim slotPosNumber As Integer

        SyncLock status
            status.Running = True
        End SyncLock

        If status.checkForPauseOrCancellation Then
            status.Running = False
            Exit Sub
        End If

        logs.log("Putting wafer in cassette slot " + slot.ToString, "Loader")
        'check if system can move
        If comm.checkInterlocks(Enums.Position.CASSETTE, status) Then
            status.ErrorString = "Interlock failure: " + status.ErrorString
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        'check if end effector has a wafer
        If Not comm.CheckVacuum(Enums.Vac.End_effector) Then
            status.HadError = True
            status.ErrorString = "No wafer on end effector."
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        ' T is homed before the cassette check and before any slot-specific motion.
        ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)

        If Not status.checkForPauseOrCancellation Then
            'put wafer in the cassette
            If configs.CurrentCassette <> cassette Then
                status.HadError = True
                status.ErrorString = "Cassette was removed or changed during operation. Operation cancelled."
                SyncLock status
                    status.Running = False
                End SyncLock
                Exit Sub
            End If


            'wafer-specific cassette height
            If configs.InterpolateEnable(cassette)(configs.CurrentAltSettings(cassette)) Then
                ' R uses the same interpolation choice as GetWaferCassette, keyed by the
                ' cassette's current alternate setting.
                slotPosNumber = configs.getInterpolatedPosition(slot, Enums.Drive.R, cassette, configs.CurrentAltSettings(cassette))
                ctl.MoveDrivetoAltPos(Enums.Drive.R, Enums.Position.CASSETTE, slotPosNumber.ToString, True)
            Else
                ctl.MoveDrive(Enums.Drive.R, Enums.Position.CASSETTE, True, True)
            End If

            ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, True, False)

            If configs.CurrentCassette <> cassette Then
                status.HadError = True
                status.ErrorString = "Cassette was removed or changed during operation. Operation cancelled."
                SyncLock status
                    status.Running = False
                End SyncLock
                Exit Sub
            End If

            ' E goes to the put height here. The get height is used only after the vacuum has been
            ' released.
            ctl.moveDrivetoOffset(Enums.Drive.E, configs.getWaferPutHeight(slot, cassette, configs.CurrentAltSettings(cassette), useInvertedPosition), False)
            ctl.finishMove(Enums.Drive.R, Enums.Position.CASSETTE, 30000)
            ctl.finishMove(Enums.Drive.U, Enums.Position.UP, 30000)

            'check if system can move
            If comm.checkInterlocks(Enums.Position.CASSETTE, status) Then
                status.ErrorString = "Interlock failure: " + status.ErrorString
                SyncLock status
                    status.Running = False
                End SyncLock
                Exit Sub
            End If
        End If

        If Not status.checkForPauseOrCancellation Then
            ' T moves straight to its target with MoveDrive or MoveDrivetoAltPos. The Get routines
            ' use the slow two-target extension instead.
            If configs.InterpolateEnable(cassette)(configs.CurrentAltSettings(cassette)) Then
                slotPosNumber = configs.getInterpolatedPosition(slot, Enums.Drive.T, cassette, configs.CurrentAltSettings(cassette))
                ctl.MoveDrivetoAltPos(Enums.Drive.T, Enums.Position.CASSETTE, slotPosNumber.ToString, False)
            Else
                ctl.MoveDrive(Enums.Drive.T, Enums.Position.CASSETTE, False, False)
            End If
        End If

        If Not status.checkForPauseOrCancellation Then
            ' Vacuum is released before the cassette is checked again. On a change, T homes with
            ' the vacuum already off.
            comm.SetVacuum(Enums.Vac.End_effector, False)

            If configs.CurrentCassette <> cassette Then
                ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
                status.HadError = True
                status.ErrorString = "Cassette was removed or changed during operation. Operation cancelled."
                SyncLock status
                    status.Running = False
                End SyncLock
                Exit Sub
            End If

            ctl.moveDrivetoOffset(Enums.Drive.E, configs.getWaferGetHeight(slot, cassette, configs.CurrentAltSettings(cassette), useInvertedPosition), False)
            ' If vacuum still reads after moving to the get height, vacuum is turned back on. When
            ' the cassette is unchanged, E also returns to the put height, so the wafer stays on
            ' the end effector.
            If comm.CheckVacuum(Enums.Vac.End_effector) Then
                status.HadError = True
                status.ErrorString = "End effector did not let go of wafer"
                comm.SetVacuum(Enums.Vac.End_effector, True)
                If configs.CurrentCassette = cassette Then
                    ctl.moveDrivetoOffset(Enums.Drive.E, configs.getWaferPutHeight(slot, cassette, configs.CurrentAltSettings(cassette), useInvertedPosition), False)
                End If
            End If
        End If

        'home the robot here
        status.checkForPauseOrCancellation()
        ' T is homed on every path past the early exits, after an error or a cancel as well.
        ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)

        SyncLock status
            status.Running = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Sets the held wafer on the stage. It requires vacuum on the end effector and none on the
    ''' stage, places R at the stage with U at UP and moves T to the stage. It then swaps vacuum
    ''' from the end effector to the stage and moves U to DOWN. The two vacuum readings afterwards
    ''' decide between success and a reversal.
    ''' </summary>
    Public Sub PutWaferStage(ByVal status As ActionStatus)

        SyncLock status
            status.Running = True
        End SyncLock

        If status.checkForPauseOrCancellation Then
            status.Running = False
            Exit Sub
        End If

        logs.log("Putting wafer on stage", "Loader")

        If Not comm.CheckVacuum(Enums.Vac.End_effector) Then
            status.HadError = True
            status.ErrorString = "No wafer on end effector."
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        ' An occupied stage is refused before any motion, and it is checked again under VacLock
        ' just before the handover.
        If comm.CheckVacuum(Enums.Vac.Stage) Then
            status.HadError = True
            status.ErrorString = "Stage Occupied"
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)

        If Not status.checkForPauseOrCancellation Then
            ' R is awaited with finishMove after U has been sent to UP, and the stage interlock is
            ' checked once R is in place.
            ctl.MoveDrive(Enums.Drive.R, Enums.Position.STAGE, True, False)

            ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, False, False)

            ctl.finishMove(Enums.Drive.R, Enums.Position.STAGE, 30000)

            If comm.checkInterlocks(Enums.Position.STAGE, status) Then
                status.ErrorString = "Stage out of position: " + status.ErrorString
                SyncLock status
                    status.Running = False
                End SyncLock
                Exit Sub
            End If
        End If

        If Not status.checkForPauseOrCancellation Then
            ' T goes to the stage position with a plain move, without slowExtendEndEffector.
            ctl.MoveDrive(Enums.Drive.T, Enums.Position.STAGE, False, False)
        End If

        If Not status.checkForPauseOrCancellation Then
            ' VacLock covers the recheck, the vacuum swap and the move to U DOWN. The early Exit
            ' Sub calls inside still release the lock, because SyncLock always exits its block.
            SyncLock configs.VacLock
                If comm.CheckVacuum(Enums.Vac.Stage) Then
                    status.HadError = True
                    status.ErrorString = "Stage Occupied"
                    SyncLock status
                        status.Running = False
                    End SyncLock
                    Exit Sub
                End If

                ' On an interlock failure T goes home while end-effector vacuum is still on,
                ' because the swap has not happened yet.
                If comm.checkInterlocks(Enums.Position.STAGE, status) Then
                    status.ErrorString = "stage out of position: " + status.ErrorString
                    ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
                    SyncLock status
                        status.Running = False
                    End SyncLock
                    Exit Sub
                End If

                ' Vacuum is swapped before U goes to DOWN: the end effector lets go and the stage
                ' grips as the wafer is set down.
                comm.SetVacuum(Enums.Vac.End_effector, False)
                comm.SetVacuum(Enums.Vac.Stage, True)
                ctl.MoveDrive(Enums.Drive.U, Enums.Position.DOWN, False, False)
            End SyncLock

            ' There are three outcomes. Stage vacuum without end-effector vacuum is success, and T
            ' homes. Both vacuums, or no stage vacuum, reverse the swap, move U back to UP, home T
            ' and set an error.
            If comm.CheckVacuum(Enums.Vac.Stage) Then
                If comm.CheckVacuum(Enums.Vac.End_effector) Then
                    SyncLock configs.VacLock
                        comm.SetVacuum(Enums.Vac.End_effector, True)
                        comm.SetVacuum(Enums.Vac.Stage, False)
                        ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, False, False)
                        ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
                    End SyncLock
                    status.HadError = True
                    status.ErrorString = "Wafer did not come off of end effector"
                Else
                    ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
                End If
            Else
                SyncLock configs.VacLock
                    comm.SetVacuum(Enums.Vac.End_effector, True)
                    comm.SetVacuum(Enums.Vac.Stage, False)
                    ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, False, False)
                    ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
                End SyncLock
                status.HadError = True
                status.ErrorString = "Wafer was not detected on stage"
            End If
        End If

        SyncLock status
            status.Running = False
        End SyncLock

    End Sub

    ''' <summary>
    ''' Sets the held wafer on the macro station. After the size, interlock, held-wafer and
    ''' empty-station checks, it runs MacroPutDownWafer, homes T, moves R and U to the station and
    ''' sends T to UP. T then slews with its minus-limit input set up as a limit. Vacuum is released
    ''' and U moved to DOWN only if that slew ends as finishMove expects.
    ''' </summary>
    Public Sub PutWaferMacro(ByVal status As ActionStatus, ByVal flip180 As Boolean)
        Dim cassette As Enums.CassetteSwitch = configs.CurrentCassette

        ' Logging happens before the size check, so a rejected size still leaves the log line.
        logs.log("Putting wafer on macro inspection station", "Loader")

        If Not configs.AllowMacro(cassette) Then
            status.HadError = True
            status.ErrorString = "This wafer size not allowed for macro inspection."
            Exit Sub
        End If

        SyncLock status
            status.Running = True
        End SyncLock

        If status.checkForPauseOrCancellation Then
            status.Running = False
            Exit Sub
        End If

        If comm.checkInterlocks(Enums.Position.MACRO, status) Then
            status.ErrorString = "Interlock failure: " + status.ErrorString
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        If Not comm.CheckVacuum(Enums.Vac.End_effector) Then
            status.HadError = True
            status.ErrorString = "No wafer on end effector."
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        ' The minus-limit input of T must read 0 here, meaning the station is empty. The other
        ' macro routines treat 1 as wafer present.
        If comm.ReadIO(configs.DriveMinusLimit(Enums.Drive.T)) <> 0 Then
            status.HadError = True
            status.ErrorString = "Wafer detected on macro."
            SyncLock status
                status.Running = False
            End SyncLock
            Exit Sub
        End If

        If Not status.checkForPauseOrCancellation Then
            'move out of the way
            ctl.MacroPutDownWafer(status, flip180)

            ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
        End If

        If Not status.checkForPauseOrCancellation Then
            'move r and u to macro stage
            ctl.MoveDrive(Enums.Drive.R, Enums.Position.MACRO, True, False)
            ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, False, False)
            ctl.finishMove(Enums.Drive.R, Enums.Position.MACRO, 30000)
        End If

        If Not status.checkForPauseOrCancellation Then
            ctl.MoveDrive(Enums.Drive.T, Enums.Position.UP, False, False)
        End If

        'allow any input to cancel the operation if t doesn't hit position verification switch
        If Not status.checkForPauseOrCancellation Then
            ' T slews at tSlewSpeed with the input configured as minus_limit. If finishMove(T, -1)
            ' returns False, T is stopped explicitly and the error is set, which also blocks the
            ' release step below.
            comm.setupIO(configs.DriveMinusLimit(Enums.Drive.T), Enums.IOType.minus_limit, True, False)
            ctl.SlewDrive(Enums.Drive.T, configs.tSlewSpeed)
            If Not ctl.finishMove(Enums.Drive.T, -1) Then
                ctl.StopDrive(Enums.Drive.T)
                status.ErrorString = "Did not see position verification switch."
                status.HadError = True
            End If
        End If

        ' Vacuum is released only when the switch was seen and nothing is cancelled. Vacuum still
        ' reading after U goes to DOWN means the wafer stuck, so U returns to UP.
        If Not status.checkForPauseOrCancellation And Not status.HadError Then

            comm.SetVacuum(Enums.Vac.End_effector, False)
            ctl.MoveDrive(Enums.Drive.U, Enums.Position.DOWN, False, False)
            If comm.CheckVacuum(Enums.Vac.End_effector) Then
                status.HadError = True
                status.ErrorString = "End effector did not release vacuum from wafer."
                ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, False, False)
            End If
        End If

        status.checkForPauseOrCancellation()

        ' The input is set back to the plain input type before T moves to DOWN and homes. This
        ' runs on every path past the early exits, so the input does not stay configured as a
        ' limit.
        comm.setupIO(configs.DriveMinusLimit(Enums.Drive.T), Enums.IOType.input, True, False)
        ctl.MoveDrive(Enums.Drive.T, Enums.Position.DOWN, False, False)
        ctl.homeDrive(Enums.Drive.T)

        SyncLock status
            status.Running = False
        End SyncLock
    End Sub


#Region "Mapping methods"


    ''' <summary>
    ''' Runs the mapper with drive d and returns a 26-entry array. Entries 1 to 25 mark slots
    ''' holding a wafer, and entry 0 marks that a cross-slotted wafer was seen. The first pass
    ''' matches each reading to the nearest slot within MapperErrorMargin. The second pass groups
    ''' neighbouring readings into segments and writes each segment against the slot windows into
    ''' results. results is only ever appended to.
    ''' </summary>
    Private Function MapCassetteLynx(ByVal d As Enums.Drive, ByVal status As ActionStatus, ByRef results As String) As Boolean()
        ' Index 0 is the cross-slot flag and indices 1 to 25 are the slots.
        Dim wafers(25) As Boolean
        Dim crossSlotted As String = ""
        For i = 0 To 25 Step 1
            wafers(i) = False
        Next

        ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, False)
        ctl.MoveDrive(Enums.Drive.R, Enums.Position.MAPPING, True, False)
        ' d moves to the cassette's mapper start height for altSettingsIndex while R and U
        ' position, and finishMove then waits on R and on d.
        ctl.moveDrivetoOffset(d, configs.MapperStartHeight(configs.CurrentCassette)(configs.altSettingsIndex), True)
        ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, False, False)
        ctl.finishMove(Enums.Drive.R, Enums.Position.MAPPING, 30000)
        ctl.finishMove(d, -1)

        If comm.checkInterlocks(Enums.Position.MAPPING, status) Then
            status.ErrorString = "Interlock failure: " + status.ErrorString
            ' An interlock failure returns Nothing instead of an array, so callers must test for
            ' Nothing before indexing. HadError is not set here.
            Return Nothing
        End If

        Dim mapperOutput As String
        Dim mapperLines(), mapperLine As String
        If Not status.checkForPauseOrCancellation Then

            mapperOutput = CStr(comm.RunMapperProgramLynx(d))

            ' Output is split on line feeds. The ">" characters are then removed, and values of
            ' three characters or fewer are ignored.
            mapperLines = mapperOutput.Split({ControlChars.Lf})

            status.checkForPauseOrCancellation()

            For Each line In mapperLines
                Dim Value As String
                mapperLine = line
                Value = mapperLine.Replace(">", "")
                If Value.Length > 3 Then
                    Try
                        Dim dev, slotDeviation As Double
                        Dim correctSlot As Integer
                        dev = Double.Parse(Value)
                        ' Example: with MapperFirstWafer 5000, spacing 250 and margin 50, a
                        ' reading of 5760 gives dev 760, and 760/250+1 = 4.04 rounds to slot 4.
                        ' The deviation is |760-750| = 10, which is under 50, so slot 4 is marked.
                        ' A reading of 5880 gives 4.52, which rounds to 5, with deviation 120, so
                        ' it counts as cross-slotted near slot 5.
                        dev = Math.Abs(dev - configs.MapperFirstWafer(configs.CurrentCassette)(configs.altSettingsIndex)) ' get distance from cassette slot 1
                        correctSlot = CInt(dev / configs.ElevatorWaferSpacing(configs.CurrentCassette)(configs.altSettingsIndex) + 1) 'z from cassette slot 1
                        slotDeviation = Math.Abs(dev - (correctSlot - 1) * configs.ElevatorWaferSpacing(configs.CurrentCassette)(configs.altSettingsIndex))
                        If slotDeviation < configs.MapperErrorMargin(configs.CurrentCassette)(configs.altSettingsIndex) Then
                            ' Slot numbers outside 1 to 25 are reported in results and logged
                            ' instead of indexing the array.
                            If correctSlot <= 25 And correctSlot > 0 Then
                                wafers(correctSlot) = True
                            Else
                                results += "slot " + correctSlot.ToString + " out of range." + vbNewLine
                                logs.log("slot " + correctSlot.ToString + " out of range.", "Loader", Enums.LogPriority.WARNING)
                            End If


                        Else
                            ' A reading that falls between slots sets wafers(0) and HadError but
                            ' marks no slot.
                            wafers(0) = True
                            status.HadError = True

                            results += "Cross-slotted wafer detected around slot " + correctSlot.ToString + vbNewLine
                            logs.log("Cross-slotted wafer detected around slot " + correctSlot.ToString, "Loader", Enums.LogPriority.WARNING)
                            ' crossSlotted gathers the slots into one line such as "Cross
                            ' slotted: 4,7". A slot already in the list is not added again.
                            If crossSlotted = "" Then
                                crossSlotted = "Cross slotted: " + correctSlot.ToString
                            ElseIf Not crossSlotted.Split(" "c, ","c).Contains(correctSlot.ToString) Then
                                crossSlotted += "," + correctSlot.ToString
                            End If

                        End If
                    Catch ex As Exception
                        ' An unparsable line is only logged, and the loop continues with the next
                        ' line.
                        logs.log("Error parsing string " + Value + " while mapping: " + ex.Message, "Loader", Enums.LogPriority.WARNING)
                    End Try
                End If
            Next

            For i = 1 To 25 Step 1
                If wafers(i) Then
                    results += "Saw Wafer " + i.ToString + vbNewLine
                    logs.log("Saw Wafer " + i.ToString, "Loader")
                End If
            Next

            Dim slot As Integer

            Dim speed As Double
            Dim segmentTolerance As Double
            Dim waferSegment As ArrayList
            Dim waferRegions As ArrayList

            speed = configs.MapperSpeed(configs.CurrentCassette)(configs.altSettingsIndex) / 60
            ' Readings are divided by the E drive speed. Neighbouring readings stay in one segment
            ' while their scaled values differ by less than segmentTolerance. Example: MapperSpeed
            ' 600 gives speed 10; with an E speed of 50, segmentTolerance is 0.2. Readings 1000 and
            ' 1008 scale to 20 and 20.16, so they join one segment. A non-numeric E speed setting
            ' throws here, outside the Try blocks.
            segmentTolerance = speed / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM))
            waferRegions = New ArrayList
            waferSegment = New ArrayList

            ' The second pass runs over the same lines, scaling each value by the VM setting of E.
            ' A value joins the current segment when it is within segmentTolerance of that
            ' segment's last value. A larger gap closes the segment into waferRegions and opens a
            ' new one.
            For i = 0 To mapperLines.Count - 1 Step 1
                Dim Value As String
                mapperLine = mapperLines(i)
                Value = mapperLine.Replace(">", "")
                If Value.Length > 3 Then
                    Try
                        Dim dev As Double
                        dev = Double.Parse(Value)
                        If waferSegment.Count < 1 Then
                            waferSegment.Add(dev / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM)))
                        ElseIf Math.Abs(waferSegment(waferSegment.Count - 1) - (dev / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM)))) < segmentTolerance Then
                            waferSegment.Add(dev / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM)))
                        Else
                            waferRegions.Add(waferSegment)
                            waferSegment = New ArrayList
                            waferSegment.Add(dev / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM)))
                        End If
                    Catch ex As Exception
                        logs.log("Exception while figureing out number ranges: " + ex.Message, "Loader", Enums.LogPriority.WARNING)
                    End Try
                End If
            Next

            slot = 1
            ' The segment still open when the readings end is added here, so the last group is
            ' kept. With no readings there is no segment to add.
            If waferSegment.Count > 0 Then waferRegions.Add(waferSegment)

            Dim topSpot As Integer
            Dim low, high As Double
            Dim passedMiddle As Boolean

            ' Slot windows run downward from MapperFirstWafer. Slot n is centred on first -
            ' spacing*(n-1), with high and low at plus and minus MapperErrorMargin, all divided by
            ' VM to match the segment scale. With the numbers above and VM 1, slot 2 spans 4800
            ' down to 4700.
            topSpot = configs.MapperFirstWafer(configs.CurrentCassette)(configs.altSettingsIndex) - ((configs.ElevatorWaferSpacing(configs.CurrentCassette)(configs.altSettingsIndex)) * (slot - 1))
            high = (topSpot + configs.MapperErrorMargin(configs.CurrentCassette)(configs.altSettingsIndex)) / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM))
            low = (topSpot - configs.MapperErrorMargin(configs.CurrentCassette)(configs.altSettingsIndex)) / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM))

            passedMiddle = False

            ' For each segment, windows are skipped while the segment's first value is below the
            ' current window. A skipped window is listed with only its bounds. For example, the
            ' segment 4760..4740 starts below slot 1's low of 4950, so slot 1 is listed and slot 2
            ' becomes current. Then 4760 < 4800 and 4740 > 4700, so the segment is reported
            ' against slot 2.
            For Each WaferRegion As ArrayList In waferRegions
                While WaferRegion(0) < low And slot < 25
                    If Not passedMiddle Then
                        results += "slot " + slot.ToString + " start: " + high.ToString + vbTab + "end: " + low.ToString + vbNewLine
                        logs.log("slot " + slot.ToString + " start: " + high.ToString + vbTab + "end: " + low.ToString, "Loader", Enums.LogPriority.DEBUG)
                    End If

                    slot += 1

                    topSpot = configs.MapperFirstWafer(configs.CurrentCassette)(configs.altSettingsIndex) - ((configs.ElevatorWaferSpacing(configs.CurrentCassette)(configs.altSettingsIndex)) * (slot - 1))
                    high = (topSpot + configs.MapperErrorMargin(configs.CurrentCassette)(configs.altSettingsIndex)) / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM))
                    low = (topSpot - configs.MapperErrorMargin(configs.CurrentCassette)(configs.altSettingsIndex)) / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM))
                    passedMiddle = False
                End While

                ' A segment overlapping the current window counts as a match. A segment
                ' overlapping no window is written out as a cross-slot line, and the current slot
                ' stays the same.
                If WaferRegion(0) < high And WaferRegion(WaferRegion.Count - 1) > low Then
                    results += "slot " + slot.ToString + " start: " + high.ToString + vbTab + "end: " + low.ToString + vbTab + " - start: " + WaferRegion(0).ToString + vbTab + "finish: " + WaferRegion(WaferRegion.Count - 1).ToString + vbNewLine
                    logs.log("slot " + slot.ToString + " start: " + high.ToString + vbTab + "end: " + low.ToString + vbTab + " - start: " + WaferRegion(0).ToString + vbTab + "finish: " + WaferRegion(WaferRegion.Count - 1).ToString, "Loader", Enums.LogPriority.DEBUG)
                    ' passedMiddle stops the current slot from being listed again as empty when
                    ' the next segment moves past it.
                    passedMiddle = True
                Else
                    results += "CROSS SLOT DETECTION:" + vbTab + vbTab + "start: " + WaferRegion(0).ToString + vbTab + "finish: " + WaferRegion(WaferRegion.Count - 1).ToString + vbNewLine
                    logs.log("CROSS SLOT DETECTION:" + vbTab + vbTab + "start: " + WaferRegion(0).ToString + vbTab + "finish: " + WaferRegion(WaferRegion.Count - 1).ToString, "Loader", Enums.LogPriority.DEBUG)
                End If

            Next

            ' Windows left after the last segment are listed up to slot 25, skipping the current
            ' slot if a segment matched it.
            While slot < 26
                If Not passedMiddle Then
                    results += "slot " + slot.ToString + " start: " + high.ToString + vbTab + "end: " + low.ToString + vbNewLine
                    logs.log("slot " + slot.ToString + " start: " + high.ToString + vbTab + "end: " + low.ToString, "Loader", Enums.LogPriority.DEBUG)
                End If

                slot += 1

                topSpot = configs.MapperFirstWafer(configs.CurrentCassette)(configs.altSettingsIndex) - ((configs.ElevatorWaferSpacing(configs.CurrentCassette)(configs.altSettingsIndex)) * (slot - 1))
                high = (topSpot + configs.MapperErrorMargin(configs.CurrentCassette)(configs.altSettingsIndex)) / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM))
                low = (topSpot - configs.MapperErrorMargin(configs.CurrentCassette)(configs.altSettingsIndex)) / Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.VM))
                passedMiddle = False
            End While
        End If

        ' The cross-slot summary goes into ErrorString only if no message is already there. With
        ' no cross slots, an empty ErrorString stays empty.
        If status.ErrorString = "" Or status.ErrorString Is Nothing Then
            status.ErrorString = crossSlotted
        End If

        Return wafers
    End Function

    ''' <summary>
    ''' Throws when configuration reports no mapper. Otherwise it returns whatever MapCassetteLynx
    ''' returns, which is Nothing after an interlock failure. Omitting results passes an empty
    ''' string.
    ''' </summary>
    Public Function MapCassette(ByVal d As Enums.Drive, ByVal status As ActionStatus, Optional ByRef results As String = "") As Boolean()

        If configs.systemHasMapper Then
            Return MapCassetteLynx(d, status, results)
        Else
            Throw New Exception("No mapper available")
        End If
    End Function

#End Region

    ''' <summary>
    ''' Returns True only when the system is connected and powered and every drive in
    ''' ValidDriveNames has its init flag set. It stops at the first drive whose flag is clear. An
    ''' empty ValidDriveNames, with connection and power present, returns True.
    ''' </summary>
    Public Function loaderIsHomed() As Boolean
        If Not configs.Connected Or Not configs.Powered Then
            Return False
        End If

        For Each d In configs.ValidDriveNames
            If Not comm.Get_Init_Flag(d) Then
                Return False
            End If
        Next
        Return True
    End Function


End Class
