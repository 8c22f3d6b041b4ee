Imports System.Threading

Partial Public Class Core

    'This section contains all the logical code for the handler. (IE loading wafers, inspecting stuff, etc.)

    ''' <summary>
    ''' handleHandlerMustRehome blocks until a rehome or shutdown, so the catch returns only after
    ''' that.
    ''' </summary>
    Sub handleGetMacro(ByVal theWafer As Wafer)
        RaiseEvent StatusUpdate("LoadWafers", "Unload Macro operation in progress.", "")
        Try
            GetMacro(theWafer)
        Catch ex As Exception
            RaiseEvent StatusUpdate("LoadWafers", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
            handleHandlerMustRehome(ex.Message)
            Exit Sub
        End Try

        ' An exit from this block leaves WaferOnMacro set, so the wafer is still recorded on the
        ' macro.
        If theWafer.status.HadError = False Then
            'this means that macro action completed without errors... AKA we got the wafer!
            If theWafer.status.Cancelled Then
                'this means a wafer cycle was aborted.  If the gripper is vacuumed we are good,
                'otherwise we did not successfully get the wafer and must treat it like an error
                If Not comm.CheckVacuum(Enums.Vac.End_effector) Then Exit Sub
            End If

            'blurg, we got it!  We are the champions of manufacturing my friends!
            'Naw but seriously, we did it!
            theWafer.done(Wafer.waferOperation.GetMacro)
            ' The robot is recorded before the macro is cleared, so the wafer is never recorded
            ' nowhere.
            WaferOnRobot = theWafer
            WaferOnMacro = Nothing
            setSlotIndicatorColor(theWafer.slot, configs.CompletedSlot)
        Else
            'Well shit, something went wrong with the macro.  If this is an error that is recoverable, return the wafer to the cassette.
            'If we are shutting down, don't bother returning the wafer to the cassette (It probably failed)
            If Not shutdown Then
                handleGetMacroError(theWafer)
            Else
                'well if the handler was told to quit, it must have hit the stop button and we can just forget about this wafer.
                WaferOnMacro = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' As with GetMacro, an exception returns only after a rehome or shutdown.
    ''' </summary>
    Sub handlePutMacro(ByVal theWafer As Wafer)
        RaiseEvent StatusUpdate("LoadWafers", "Loading Wafer to Macro.", "")
        Try
            PutMacro(theWafer)
        Catch ex As Exception
            RaiseEvent StatusUpdate("LoadWafers", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
            handleHandlerMustRehome(ex.Message)
            Exit Sub
        End Try

        If theWafer.status.HadError = False Then
            'Successful handoff! Wafer is now in macro.  Adjust variables accordingly, don't return wafer to cassette
            If theWafer.status.Cancelled Then
                ' The wafer stays recorded on the robot, and PutMacro is not marked done.
                Exit Sub
            End If
            theWafer.done(Wafer.waferOperation.PutMacro)  'mark that the wafer is now on the macro tool
            setSlotIndicatorColor(theWafer.slot, configs.OnMacroSlot)
            WaferOnRobot = Nothing                        'record that it's no longer on the robot tool
            WaferOnMacro = theWafer                       'record that it's on the macro tool
        Else
            handlePutMacroError(theWafer)
        End If
    End Sub

    ''' <summary>
    ''' Setting Cancelled on the shared status makes the running joystick handler return without
    ''' marking anything. The pending side is marked done here instead so it is not repeated.
    ''' </summary>
    Sub skipCurrentMacroStage()
        If Not WaferOnMacro Is Nothing Then
            WaferOnMacro.status.Cancelled = True
            If WaferOnMacro.getNextOperation() = Wafer.waferOperation.TopsideMacro Then
                WaferOnMacro.done(Wafer.waferOperation.TopsideMacro)
            ElseIf WaferOnMacro.getNextOperation() = Wafer.waferOperation.BacksideMacro Then
                WaferOnMacro.done(Wafer.waferOperation.BacksideMacro)
            End If
        End If
    End Sub

    Sub handleInitialMacro(ByVal theWafer As Wafer)
        If WaferOnMacro Is Nothing Then Exit Sub
        If theWafer Is Nothing Then Exit Sub

        RaiseEvent StatusUpdate("Macro", "Initial Macro Enabled", "Press the button on the macro joystick to finish initial macro inspection.")
        Try
            ' The joystick call runs inside the wafer lock, so anything else locking this wafer
            ' waits for the whole inspection.
            SyncLock theWafer
                theWafer.status = theStatus(Wafer.waferOperation.InitialMacro)
                theWafer.status.reset()
                fl.doInitialMacro(WaferOnMacro.status)
            End SyncLock
            theWafer.done(Wafer.waferOperation.InitialMacro)
        Catch ex As Exception
            RaiseEvent StatusUpdate("Macro", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
            handleHandlerMustRehome(ex.Message)
            Exit Sub
        End Try

    End Sub

    Sub handleTopsideInspection(ByVal theWafer As Wafer)
        If WaferOnMacro Is Nothing Then Exit Sub
        If theWafer Is Nothing Then Exit Sub

        RaiseEvent StatusUpdate("Macro", "Topside Joystick Enabled", "Press the button on the macro joystick to finish topside inspection.")
        Try
            Dim tempActionStat As ActionStatus = theStatus(Wafer.waferOperation.TopsideMacro)
            SyncLock theWafer
                theWafer.status = theStatus(Wafer.waferOperation.TopsideMacro)
                theWafer.status.reset()
                fl.doMacroJoystick(True, theWafer.status)
            End SyncLock
            ' tempActionStat is the same object as the TopsideMacro status, which the wafer's status
            ' was just set to and reset, so this reads the result of this run.
            If Not tempActionStat.HadError Then
                If tempActionStat.Cancelled Then Exit Sub
                RaiseEvent StatusUpdate("Macro", "", "Topside Inspection Complete.")
                theWafer.done(Wafer.waferOperation.TopsideMacro)
            Else 'something went wrong, we got an error, let's pop it up to the user via the loadWafers page and ask them what they want to do
                Dim onMacro As Boolean = True
                Dim checkOk As Boolean = False
                Dim direction As String = ""

                If Not Quit Then
                    findwafer(checkOk, False, False, onMacro)
                    ' When findwafer leaves checkOk False, the operator is not asked and
                    ' TopsideMacro stays pending.
                    If checkOk = False Then Exit Sub

                    ' Retry marks nothing, so the inspection stays pending on the wafer. Abort
                    ' only sets Quit.
                    direction = getUserResponse("ERROR DETECTED", tempActionStat.ErrorString & vbNewLine & "Ignore, Retry or Abort Cassette Cycle?", New String() {"Ignore", "Retry", "Abort"})

                    If direction = "Abort" Then
                        RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                        Quit = True
                    ElseIf direction = "Ignore" Then
                        theWafer.done(Wafer.waferOperation.TopsideMacro)
                    End If
                End If
            End If
        Catch ex As Exception
            RaiseEvent StatusUpdate("Macro", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
            handleHandlerMustRehome(ex.Message)
            Exit Sub
        End Try
    End Sub

    Sub handleBacksideInspection(ByVal theWafer As Wafer)
        If WaferOnMacro Is Nothing Then Exit Sub
        If theWafer Is Nothing Then Exit Sub

        RaiseEvent StatusUpdate("Macro", "Backside Joystick Enabled", "Press the button on the macro joystick to finish backside inspection.")
        Try
            Dim tempActionStat As ActionStatus = theStatus(Wafer.waferOperation.BacksideMacro)
            SyncLock theWafer
                theWafer.status = theStatus(Wafer.waferOperation.BacksideMacro)
                theWafer.status.reset()
                fl.doMacroJoystick(False, theWafer.status)
            End SyncLock
            ' tempActionStat is the same object as the BacksideMacro status, so this reads the result
            ' of this run.
            If Not tempActionStat.HadError Then
                If tempActionStat.Cancelled Then Exit Sub
                RaiseEvent StatusUpdate("Macro", "", "Backside Inspection Complete.")
                theWafer.done(Wafer.waferOperation.BacksideMacro)
            Else
                'something went wrong, we got an error, let's pop it up to the user via the loadWafers page and ask them what they want to do
                Dim direction As String = ""

                If Not Quit Then
                    direction = getUserResponse("ERROR DETECTED", tempActionStat.ErrorString & vbNewLine & "Ignore, Retry or Abort Cassette Cycle?", New String() {"Ignore", "Retry", "Abort"})

                    If direction = "Abort" Then
                        RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                        Quit = True
                    ElseIf direction = "Ignore" Then
                        theWafer.done(Wafer.waferOperation.BacksideMacro)
                    End If
                End If
            End If
        Catch ex As Exception
            RaiseEvent StatusUpdate("Macro", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
            handleHandlerMustRehome(ex.Message)
            Exit Sub
        End Try
    End Sub

    Sub handleHandlerMustRehome(ByVal errstring As String)
        MustRehome = True
        ' Clearing the cycle flag stops runMacro from starting inspections and releases the wait
        ' in handleUserRequestedRehome.
        CassetteCycleRunning = False
        If MustRehome Then
            'stop the loader from moving
            RaiseEvent NowHoming(True, True)
            ' On shutdown the wafers keep their recorded places and the motors are not stopped
            ' here.
            If Not shutdown Then
                If Not WaferOnStage Is Nothing Then
                    WaferOnStage.status.Cancelled = True
                    WaferOnStage.CancelAllOperations()
                    WaferOnStage.vacant()
                    setSlotIndicatorColor(WaferOnStage.slot, configs.ErrorSlot)
                    WaferOnStage = Nothing
                End If
                If Not WaferOnMacro Is Nothing Then
                    WaferOnMacro.status.Cancelled = True
                    WaferOnMacro.CancelAllOperations()
                    WaferOnMacro.vacant()
                    setSlotIndicatorColor(WaferOnMacro.slot, configs.ErrorSlot)
                    WaferOnMacro = Nothing
                End If
                If Not WaferOnRobot Is Nothing Then
                    WaferOnRobot.status.Cancelled = True
                    WaferOnRobot.CancelAllOperations()
                    WaferOnRobot.vacant()
                    setSlotIndicatorColor(WaferOnRobot.slot, configs.ErrorSlot)
                    WaferOnRobot = Nothing
                End If
                Try
                    'stop the loader from moving
                    ctl.StopAllMotors()
                Catch ex As Exception
                    logs.log("Exception while trying to stop loader before rehoming: " & ex.Message)
                End Try
            End If

            'again, reset the init flag
            'set it to false for all drives
            RaiseEvent SubStatusUpdate("", -1)
            ' Every drive is marked uninitialised with no last move. A failure on one drive is
            ' swallowed so the rest are still reset.
            For Each drive In configs.ValidDriveNames
                Try
                    ctl.LastIssuedMoves(drive) = -1
                    comm.Set_Init_Flag(drive, False)
                Catch ex As Exception
                End Try
            Next

            ' The calling thread, whichever loop it came from, stays in this loop until
            ' setupAllIOs has succeeded and the loader reports homed, or until shutdown. It polls
            ' every 300 ms.
            While (MustRehome Or Not fl.loaderIsHomed()) And Not shutdown
                RaiseEvent StatusUpdate("Homing", "ERROR DETECTED", "Error: " & errstring & vbNewLine & "Remove wafers and rehome system to continue." & vbNewLine & "Must be logged in as Admin to rehome system.")

                Try
                    comm.getCassetteSizeSwitch()
                    If MustRehome Then
                        ' setupAllIOs runs under homeLock so it never overlaps a HomeLoader call.
                        ' If it throws, MustRehome stays True and the next pass tries again.
                        SyncLock homeLock
                            comm.setupAllIOs()
                            MustRehome = False
                        End SyncLock
                    End If
                Catch ex As Exception
                    'if something is messed up in the setupIO method just leave MustREHOME true... yeah....
                    MustRehome = True
                End Try

                SyncLock homeLock
                    ' Rehome requests are serviced here because the faulted thread does not return
                    ' to its own loop while it waits in this one.
                    If manualRehomePending Then handleUserRequestedRehome()
                End SyncLock

                Thread.Sleep(300)
            End While
            RaiseEvent NowHoming(False, False)
            RaiseEvent StatusUpdate("Homing", "", "")

        End If
    End Sub

    Sub handleUserRequestedRehome()
        'here we want to pop up to the user with a window asking to re-home the system
        Dim homeRespone As String = ""
        'display pop-up here!
        If fl.loaderIsHomed() Then
            homeRespone = getUserResponse("RE-HOME HANDLER", "Re-Homing the handler is not required under normal operation." & vbNewLine & "Click Home to continue or Cancel to cancel.", New String() {"Home", "Cancel"})
        Else
            'the handler needs rehoming asap anyway, don't bother the user.
            homeRespone = "Home"
        End If

        'homing is not a thread safe thing to have happen to the controller, take the homelock
        If homeRespone = "Home" Then
            ' Monitor locks are re-entrant, so a failed home can call handleHandlerMustRehome from
            ' inside this lock and that thread can take homeLock again.
            SyncLock homeLock
                MustRehome = True
                ' The loader is not homed until the cassette cycle ends, and homeLock is held for
                ' the whole wait.
                Do While CassetteCycleRunning And Not shutdown
                    'we don't want to allow loader to move while a cassette cycle is running.  As soon as the cassette cycle is over,
                    'we will immediately bring the loader over to the load position and begin re-homing.
                    Thread.Sleep(100)
                Loop
                If MustRehome And Not shutdown Then
                    ' The request is taken now, so a failed home waits in handleHandlerMustRehome for
                    ' the next one instead of retrying at once.
                    manualRehomePending = False
                    RaiseEvent NowHoming(True, False) 'must disable disabled buttons again if we are rehoming
                    Try
                        If Not HomeLoader() Then
                            RaiseEvent StatusUpdate("Homing", "RE-HOME FAILED", "Handler must re-home to continue.")
                            handleHandlerMustRehome("Attempted to re-home the handler, but failed to do so." & vbNewLine & "Must successfully re-home to continue.")
                        End If
                    Catch ex As Exception
                        RaiseEvent StatusUpdate("Homing", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
                        handleHandlerMustRehome(ex.Message)
                    End Try
                    RaiseEvent NowHoming(False, True)
                End If
            End SyncLock
        End If

        ' The pending request is cleared whether the user chose Home or Cancel, but not on
        ' shutdown.
        If Not shutdown Then
            RaiseEvent NowHoming(False, True)
            manualRehomePending = False
        End If
    End Sub

    'This function contains the main loop for the robot thread. Call it as a new thread and sit back while it loads all your wafers for you :)
    Sub runRobot()
        RobotThreadRunning = True
        Do Until shutdown
            Try
                doManualRemap()

                If Not DoingSetup Then
                    ' Listeners are told once, after loadWafers returns with the cycle cleared.
                    If CassetteCycleRunning Then
                        loadWafers()
                        If Not CassetteCycleRunning Then
                            RaiseEvent CassetteCycleRunningChanged(False)
                        End If
                    Else
                        SyncLock homeLock
                            If manualRehomePending Then handleUserRequestedRehome()
                        End SyncLock
                        ctl.MacroPutDownWafer(theStatus(Wafer.waferOperation.GetMacro), False)
                        ' Keeping last known and expected equal to the switch while idle means
                        ' CassetteLoaded accepts the current size.
                        lastKnownCassetteSize = configs.CurrentCassette
                        configs.ExpectedCassette = lastKnownCassetteSize
                        RaiseEvent CassetteSizeUpdate(configs.CurrentCassetteName)
                        ShowSelection()
                    End If
                End If
                Thread.Sleep(250)
                RaiseEvent SubStatusUpdate("", -1)

            Catch ex As Exception
                ' The cycle is cleared and slot selection re-enabled before this thread blocks in
                ' the rehome loop.
                CassetteCycleRunning = False
                EnableSlotSelection()
                RaiseEvent StatusUpdate("LoadWafers", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
                handleHandlerMustRehome(ex.Message)
            End Try
        Loop
        RobotThreadRunning = False
        If AllClosed() Then RaiseEvent DoneShuttingDown()
    End Sub

    Sub runMacro()
        MacroThreadRunning = True
        Do Until shutdown

            Try
                If CassetteCycleRunning And Not DoingSetup Then
                    doMacroInspection()
                End If


                Thread.Sleep(100)
                ' The macro status is cleared on every pass while no wafer is on the macro.
                If WaferOnMacro Is Nothing Then
                    RaiseEvent StatusUpdate("Macro", "", "")
                End If
            Catch ex As Exception
                RaiseEvent StatusUpdate("Macro", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
                handleHandlerMustRehome(ex.Message)
            End Try
        Loop
        MacroThreadRunning = False
        If AllClosed() Then RaiseEvent DoneShuttingDown()
    End Sub

    Sub runStage()
        StageThreadRunning = True
        Do Until shutdown
            Try
                If Not DoingSetup Then
                    If Not WaferOnStage Is Nothing Then
                        ' When GetStage is next, the stage inspection steps are finished and the
                        ' wafer only awaits pickup.
                        If WaferOnStage.getNextOperation <> Wafer.waferOperation.GetStage Then
                            handleStageInspection()
                        End If
                    Else
                        RaiseEvent StatusUpdate("StageInspection", "", "")
                    End If

                    ' With True, a request is held while the stage wafer's next operation is
                    ' GetStage, and it stays pending for a later pass.
                    checkForReleaseVac(True)
                End If
                Thread.Sleep(100)
            Catch ex As Exception
                RaiseEvent StatusUpdate("StageInspection", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
                handleHandlerMustRehome(ex.Message)
            End Try
        Loop
        StageThreadRunning = False
        If AllClosed() Then RaiseEvent DoneShuttingDown()
    End Sub

    ''' <summary>
    ''' Returns True only when the stage vacuum was released. A request is acted on when there is a
    ''' wafer on the stage or no cassette cycle is running.
    ''' </summary>
    Function checkForReleaseVac(ByVal holdWhileGetStageIsNext As Boolean) As Boolean
        If ReleaseVacuumPending And (Not WaferOnStage Is Nothing Or CassetteCycleRunning = False) Then
            If Not WaferOnStage Is Nothing Then
                If WaferOnStage.getNextOperation = Wafer.waferOperation.GetStage And holdWhileGetStageIsNext Then
                    Return False
                End If
            End If
            ' The request is cleared before prompting, so answering No drops it rather than asking
            ' again.
            ReleaseVacuumPending = False
            Dim response As String = getUserResponse("RELEASING STAGE VACUUM", "This means that the wafer must be manually removed from the stage." & vbNewLine & "The wafer will not be placed back in the cassette. 'Yes' to release, 'No' to continue stage inspection.", New String() {"Yes", "No"})
            If response = "Yes" Then
                If Not WaferOnStage Is Nothing Then
                    ' This is checked again after the prompt because the wafer's next operation
                    ' may have changed while waiting for the answer. If it is now GetStage, the
                    ' vacuum stays on and the request is already gone.
                    If WaferOnStage.getNextOperation <> Wafer.waferOperation.GetStage Or holdWhileGetStageIsNext = False Then
                    Else
                        Return False
                    End If
                End If
                comm.SetVacuum(Enums.Vac.Stage, False)
                If Not WaferOnStage Is Nothing Then
                    WaferOnStage.CancelAllOperations()
                    WaferOnStage.vacant()
                    setSlotIndicatorColor(WaferOnStage.slot, configs.ErrorSlot)
                    WaferOnStage = Nothing
                End If
                Return True
            End If
        End If
        ' A request made with no wafer on the stage while a cycle is running is discarded here.
        If WaferOnStage Is Nothing Then ReleaseVacuumPending = False
        Return False
    End Function

    ''' <summary>
    ''' CurrentCassette of -1 means no size switch is set. In that case the mapping is dropped,
    ''' ExpectedCassette becomes -1 and the result is False.
    ''' </summary>
    Function CassetteLoaded(Optional ByVal allowSizeChanges As Boolean = False) As Boolean
        'if the cassette switches are not set, then don't allow the loadWafers operation to run.
        If configs.CurrentCassette = -1 Then
            CassetteIsMapped = False
            configs.ExpectedCassette = -1

            If configs.CurrentCassette = -1 Then
                Return False
            Else
                If configs.CurrentCassette = lastKnownCassetteSize Or allowSizeChanges Then
                    'If the cassette is the same size that was just mapped or if the cassette is different but allowChanges IS true (selecting new slots for example)
                    configs.ExpectedCassette = lastKnownCassetteSize
                    Return True
                Else
                    RaiseEvent StatusUpdate("Cassette", "CASSETTE SIZE CHANGED", "The cassette size has been changed.")
                    Return False
                End If
            End If
        Else
            If configs.CurrentCassette = lastKnownCassetteSize Then
                If configs.ExpectedCassette = lastKnownCassetteSize Then
                    RaiseEvent StatusUpdate("Cassette", "", "")
                    Return True
                Else
                    ' The result is still True, but the mapping is marked invalid until the
                    ' cassette is mapped again.
                    CassetteIsMapped = False
                    configs.ExpectedCassette = lastKnownCassetteSize
                    Return True
                End If
            Else
                CassetteIsMapped = False
                RaiseEvent StatusUpdate("Cassette", "CASSETTE SIZE CHANGED", "The cassette size has been changed.")
                ' A new size is only adopted after ExpectedCassette was cleared. For example, with
                ' the cassette removed (Expected -1), a new cassette is inserted with
                ' allowSizeChanges. This call returns False, and the next call finds Current equal
                ' to last known and returns True.
                If configs.ExpectedCassette = -1 And allowSizeChanges Then
                    configs.ExpectedCassette = configs.CurrentCassette
                    lastKnownCassetteSize = configs.CurrentCassette
                End If
                Return False
            End If
        End If
    End Function

End Class
