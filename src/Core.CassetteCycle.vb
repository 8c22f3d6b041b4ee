' Runs one complete cassette cycle on the calling thread, polling sensors and blocking on user
' prompts until the cycle ends. It first requires the robot, stage and macro station to be free of
' wafers, waits for a cassette and maps it when automap is on, then repeats one handling step per
' pass while any wafer is waiting in the cassette or sits on the robot, stage or macro. Each pass
' also checks whether the cassette was pulled and, if so, remaps or discards the tracked wafers.
' When Quit is set, running inspections are cancelled and tracked wafers are returned to the
' cassette with retry prompts. Finally the cassette is released and the cycle may restart; the
' shared flags Quit, MustRehome, CassetteIsMapped, CassetteCycleRunning and the
' WaferOnRobot/WaferOnStage/WaferOnMacro slots tie every stage together.
Imports System.Threading
Partial Public Class Core

    Private Sub loadWafers()
        ' Quit is cleared first so a stop request left over from an earlier cycle does not end
        ' this one at once; nearly every loop below exits on Quit or MustRehome.
        Quit = False
        Dim onRobot, onMacro, onStage As Boolean
        ' Nothing from getNextWafer means no selected wafer remains, so the method reports that
        ' and returns without touching the hardware.
        Dim nextWafer As Wafer = getNextWafer()
        Dim returnWafers As Boolean
        Dim response As String
        Dim clearResponse As String
        Dim cassetteResponse As String
        Dim remapFailed As Boolean
        Dim remapMessage As String
        Dim attempts As Integer
        Dim macroAttempts As Integer
        Dim stageAttempts As Integer

        If nextWafer Is Nothing Then
            RaiseEvent StatusUpdate("LoadWafers", "Select Wafers to Run", "No wafers selected. Select wafers and try again.")
            ' CassetteCycleRunning is set False on each exit path of this method.
            CassetteCycleRunning = False
        Else
            ' All three flags are set True before findwafer is called; the loop below keeps going
            ' while any of them is still True after a check.
            onRobot = True
            onStage = True
            onMacro = True
            findwafer(True, onRobot, onStage, onMacro)
            ' The cycle refuses to start while wafers are detected on the robot, stage or macro.
            ' The user is prompted until Retry, and the locations are then checked again.
            Do While (onRobot Or onStage Or onMacro) And Not Quit And Not MustRehome
                ' Seeding response with a value that is neither "Retry" nor Nothing forces the
                ' prompt to appear at least once. The inner loop ends on Retry or on a Nothing
                ' response, and then findwafer checks again.
                response = "23"
                Do While response <> "Retry" And response IsNot Nothing And Not Quit And Not MustRehome
                    response = getUserResponse("WAFERS DETECTED", "Wafers were detected on the system." & vbCrLf & "Remove wafers and click Retry to continue." & vbCrLf & "Use the other buttons to disable vacuum so that wafers can be removed manually.", New String() {"Retry", "Stage", "End Effector"})
                    If response = "Stage" Then
                        ' The Stage and End Effector buttons switch off that vacuum so a held
                        ' wafer can be lifted by hand. The 300 ms pause follows each switch before
                        ' the prompt returns.
                        comm.SetVacuum(Enums.Vac.Stage, False)
                        Thread.Sleep(300)
                    ElseIf response = "End Effector" Then
                        comm.SetVacuum(Enums.Vac.End_effector, False)
                        Thread.Sleep(300)
                    End If
                Loop
                findwafer(True, onRobot, onStage, onMacro)
            Loop

            ' This polls every 500 ms until a cassette is sensed, and leaves only if Quit or
            ' MustRehome is set meanwhile.
            Do While Not CassetteLoaded(False)
                RaiseEvent StatusUpdate("LoadWafers", "Cassette not detected, place cassette on elevator.", "Fetch operation will begin automatically.")
                If Quit Or MustRehome Then
                    CassetteCycleRunning = False
                    Exit Sub
                End If
                Thread.Sleep(500)
            Loop

            ' Mapping runs only with automap on and the cassette not already mapped. If
            ' mapCassette fails, the selection is shown again, and the motors are sent home when
            ' the CASSETTE interlock check fails, before leaving.
            If automap And Not CassetteIsMapped Then
                If Not mapCassette(False) Then
                    ShowSelection()
                    Dim mapStatus As New ActionStatus(MasterStatus)
                    If Not comm.checkInterlocks(Enums.Position.CASSETTE, mapStatus) Then ctl.SendAllMotorsHome()
                    CassetteCycleRunning = False
                    Exit Sub
                End If
                ShowSelection()
                ' Even after a successful call, a logged mapping error or a stop request ends the
                ' cycle. Motors are homed unless a rehome is already pending.
                If Quit Or mapCassetteStatus.HadError Or MustRehome Then
                    If Not MustRehome Then ctl.SendAllMotorsHome()
                    CassetteCycleRunning = False
                    Exit Sub
                End If
            End If

            ' Without a mapper the cassette counts as mapped. Because of that, the automap remap
            ' and the no-mapper reset further down only run after a cassette removal clears this
            ' flag.
            If Not configs.systemHasMapper Then CassetteIsMapped = True
            ' This is read again because mapping can change which selected slots actually hold
            ' wafers.
            nextWafer = getNextWafer()
            If nextWafer Is Nothing Then
                CassetteCycleRunning = False
            Else
                RaiseEvent StatusUpdate("LoadWafers", "Starting new cassette cycle.", "")
                ' In the main loop, each pass makes at most one handler call, chosen in the order
                ' robot, stage, macro, then the next cassette wafer. The choice is then made again
                ' on the next pass, so a single step can move a wafer and change the next
                ' decision.
                Do While (nextWafer IsNot Nothing Or WaferOnStage IsNot Nothing Or WaferOnMacro IsNot Nothing Or WaferOnRobot IsNot Nothing) And Not Quit And Not MustRehome
                    doManualRemap()
                    If WaferOnRobot IsNot Nothing Then
                        ' The robot wafer's next operation picks where it goes; any other
                        ' operation does nothing on this pass.
                        Select Case WaferOnRobot.getNextOperation()
                            Case Wafer.waferOperation.PutCassette
                                handlePutCassette(WaferOnRobot)
                                ' WaferCount only rises when WaferOnRobot is Nothing after the
                                ' put, which is how a completed return to the cassette is detected
                                ' here.
                                If WaferOnRobot Is Nothing Then
                                    WaferCount += 1
                                    logs.log("WaferCount = " & WaferCount.ToString(), "Core", Enums.LogPriority.NORMAL)
                                End If
                            Case Wafer.waferOperation.PutStage
                                handlePutStage(WaferOnRobot)
                            Case Wafer.waferOperation.PutMacro
                                handlePutMacro(WaferOnRobot)
                        End Select
                    ElseIf WaferOnStage IsNot Nothing Then
                        ' A stage wafer whose next step is GetStage is unloaded. Otherwise, while
                        ' it stays on the stage, the next cassette wafer may be fetched in
                        ' parallel if the macro is empty.
                        Dim op As Wafer.waferOperation = WaferOnStage.getNextOperation()
                        If op = Wafer.waferOperation.GetStage Then
                            handleGetStage(WaferOnStage)
                        ElseIf WaferOnMacro Is Nothing And nextWafer IsNot Nothing Then
                            ' For the parallel fetch, the next wafer must use a macro or the
                            ' bottom stage and be waiting for GetCassette, and the stage wafer's
                            ' step must not be BacksideStage. Example: with the stage wafer
                            ' mid-inspection, the macro empty and the next wafer TopMacroEnabled,
                            ' it is fetched; if the stage wafer's step is BacksideStage, only the
                            ' status is blanked.
                            If (nextWafer.TopMacroEnabled Or nextWafer.BottomMacroEnabled Or nextWafer.InitialMacroEnabled Or nextWafer.BottomStageEnabled) And nextWafer.getNextOperation() = Wafer.waferOperation.GetCassette And op <> Wafer.waferOperation.BacksideStage Then
                                DisableSlotSelection(nextWafer.slot)
                                handleGetCassette(nextWafer)
                            Else
                                ' Empty status text clears the display while this pass takes no
                                ' action.
                                RaiseEvent StatusUpdate("LoadWafers", "", "")
                            End If
                        Else
                            RaiseEvent StatusUpdate("LoadWafers", "", "")
                        End If
                    ElseIf WaferOnMacro IsNot Nothing Then
                        ' A macro wafer is only taken off once its next operation is GetMacro;
                        ' until then, passes spin here with a blank status.
                        If WaferOnMacro.getNextOperation() = Wafer.waferOperation.GetMacro Then
                            handleGetMacro(WaferOnMacro)
                        Else
                            RaiseEvent StatusUpdate("LoadWafers", "", "")
                        End If
                    ElseIf nextWafer IsNot Nothing Then
                        ' This is reached only with robot, stage and macro all empty, so the next
                        ' selected wafer is fetched from the cassette.
                        If nextWafer.getNextOperation() = Wafer.waferOperation.GetCassette Then
                            DisableSlotSelection(nextWafer.slot)
                            handleGetCassette(nextWafer)
                        Else
                            RaiseEvent StatusUpdate("LoadWafers", "", "")
                        End If
                    End If

                    ' This runs after every step. With a mapper, the E drive goes home when the
                    ' CASSETTE interlock check fails, and the loop waits for the cassette to come
                    ' back. Without a mapper, the user is told to clear the system and Quit is
                    ' set, which ends this loop after one pass.
                    Do While Not CassetteLoaded(False) And Not Quit And Not MustRehome
                        If configs.systemHasMapper Then
                            RaiseEvent StatusUpdate("LoadWafers", "CASSETTE REMOVED", "Cassette removed. Replace cassette to continue.")
                            Dim interlockStatus As New ActionStatus(MasterStatus)
                            If Not comm.checkInterlocks(Enums.Position.CASSETTE, interlockStatus) Then ctl.MoveDrive(Enums.Drive.E, Enums.Position.HOME, False, False)
                        Else
                            RaiseEvent StatusUpdate("LoadWafers", "CASSETTE REMOVED", "Cassette removed. Remove wafers to reset.")
                            MessageBox.Show("Cassette was Removed! All wafers on the system must be manually removed! Access Setup to remove wafers or remove manually. ")
                            Quit = True
                        End If
                        Thread.Sleep(200)
                        ' Clearing the flag makes a replaced cassette go through the remap or
                        ' reset paths below.
                        CassetteIsMapped = False
                    Loop

                    ' Without a mapper, tracked wafers cannot be matched to a new cassette. They
                    ' are marked with the error colour, forgotten, and the system must be cleared
                    ' by hand. This clearing loop ignores Quit because the removal branch above
                    ' has just set it.
                    If Not configs.systemHasMapper And Not CassetteIsMapped Then
                        If WaferOnMacro IsNot Nothing Then setSlotIndicatorColor(WaferOnMacro.slot, configs.ErrorSlot)
                        If WaferOnStage IsNot Nothing Then setSlotIndicatorColor(WaferOnStage.slot, configs.ErrorSlot)
                        If WaferOnRobot IsNot Nothing Then setSlotIndicatorColor(WaferOnRobot.slot, configs.ErrorSlot)
                        WaferOnRobot = Nothing
                        WaferOnMacro = Nothing
                        WaferOnStage = Nothing
                        ' Setting the flag back to True makes this reset run once per removal.
                        CassetteIsMapped = True
                        onRobot = True
                        onStage = True
                        onMacro = True
                        findwafer(True, onRobot, onStage, onMacro)
                        Do While (onRobot Or onStage Or onMacro) And Not MustRehome
                            clearResponse = "23"
                            Do While clearResponse <> "Retry" And clearResponse IsNot Nothing And Not MustRehome
                                clearResponse = getUserResponse("WAFERS DETECTED", "Wafers were detected on the system." & vbCrLf & "Remove wafers and click Retry to continue." & vbCrLf & "Use the other buttons to disable vacuum so that wafers can be removed manually.", New String() {"Retry", "Stage", "End Effector"})
                                If clearResponse = "Stage" Then
                                    comm.SetVacuum(Enums.Vac.Stage, False)
                                    Thread.Sleep(300)
                                ElseIf clearResponse = "End Effector" Then
                                    comm.SetVacuum(Enums.Vac.End_effector, False)
                                    Thread.Sleep(300)
                                End If
                            Loop
                            findwafer(True, onRobot, onStage, onMacro)
                        Loop
                    End If

                    If Not Quit And Not MustRehome Then
                        ' After a cassette returns, it is remapped, and the slots owned by wafers
                        ' now off the cassette must still be empty.
                        If automap And Not CassetteIsMapped Then
                            remapFailed = True
                            Do While remapFailed And Not Quit And Not MustRehome
                                remapFailed = False
                                remapMessage = ""
                                ' The array spans indexes 0 to 25; only 1 to 25 are used, one per
                                ' slot, holding occupancy from before the remap.
                                Dim slotWasFull(25) As Boolean
                                For slot As Integer = 1 To 25
                                    slotWasFull(slot) = cassette(slot).WaferInSlot()
                                Next
                                If mapCassette(False) Then
                                    If Not mapCassetteStatus.HadError Then
                                        If WaferOnRobot IsNot Nothing Then
                                            ' A wafer found in the slot of the robot's wafer means
                                            ' that wafer has nowhere to go back to, so the remap
                                            ' counts as failed and the reason is added to the
                                            ' message.
                                            If WaferOnRobot.WaferInSlot() Then
                                                remapFailed = True
                                                remapMessage = remapMessage & "Wafer inserted into slot " & WaferOnRobot.slot.ToString() & ", which is the slot number of the wafer on the robot. "
                                            Else
                                                WaferOnRobot.occupied()
                                            End If
                                        End If
                                        If WaferOnMacro IsNot Nothing Then
                                            If WaferOnMacro.WaferInSlot() Then
                                                remapFailed = True
                                                remapMessage = remapMessage & "Wafer inserted into slot " & WaferOnMacro.slot.ToString() & ", which is the slot number of the wafer on the macro station. "
                                            Else
                                                WaferOnMacro.occupied()
                                            End If
                                        End If
                                        If WaferOnStage IsNot Nothing Then
                                            If WaferOnStage.WaferInSlot() Then
                                                remapFailed = True
                                                remapMessage = remapMessage & "Wafer inserted into slot " & WaferOnStage.slot.ToString() & ", which is the slot number of the wafer on the stage. "
                                            Else
                                                WaferOnStage.occupied()
                                            End If
                                        End If
                                        ' A slot that was empty before the remap and full after
                                        ' gets start() called; every slot's colour is reset
                                        ' whether or not it changed.
                                        For slot As Integer = 1 To 25
                                            If Not slotWasFull(slot) And cassette(slot).WaferInSlot() Then cassette(slot).start()
                                            ResetSlotColor(slot)
                                        Next
                                    Else
                                        remapFailed = True
                                    End If
                                Else
                                    remapFailed = True
                                End If
                                ' Each failure is shown to the user with the collected reasons,
                                ' and the remap repeats until it passes or Quit or MustRehome is
                                ' set.
                                If remapFailed Then
                                    getUserResponse("ERROR MAPPING CASSETTE", "Detected an error while attempting to automatically remap the cassette during a cassette cycle. " & vbCrLf & remapMessage & vbCrLf & "Click ""OK"" to continue.", New String() {"OK"})
                                End If
                            Loop
                            ' The flag can only still be True here when a stop request broke the
                            ' retry loop; the tracked wafers are then dropped.
                            If remapFailed Then
                                WaferOnRobot = Nothing
                                WaferOnStage = Nothing
                                WaferOnMacro = Nothing
                            End If
                        End If
                        Thread.Sleep(250)
                        nextWafer = getNextWafer()
                    End If
                Loop

                ' Wafers are returned and the cassette is released unless a step below clears this
                ' flag.
                returnWafers = True
                ' This cleanup runs only on Quit without a pending rehome; with a rehome, the
                ' tracked wafers are left as they are.
                If Quit And Not MustRehome Then
                    If WaferOnStage IsNot Nothing Then
                        RaiseEvent StatusUpdate("LoadWafers", "RESETTING CASSETTE", "Terminating stage inspection...")
                        ' Cancelled is set again every 100 ms until Running clears, so the thread
                        ' blocks here until the inspection has stopped.
                        WaferOnStage.status.Cancelled = True
                        Do While WaferOnStage.status.Running
                            Thread.Sleep(100)
                            WaferOnStage.status.Cancelled = True
                        Loop
                    End If
                    If WaferOnMacro IsNot Nothing Then
                        RaiseEvent StatusUpdate("LoadWafers", "RESETTING CASSETTE", "Terminating macro inspection...")
                        WaferOnMacro.status.Cancelled = True
                        Do While WaferOnMacro.status.Running
                            Thread.Sleep(100)
                            WaferOnMacro.status.Cancelled = True
                        Loop
                    End If
                    If WaferOnRobot IsNot Nothing Then
                        RaiseEvent StatusUpdate("LoadWafers", "RESETTING CASSETTE", "Terminating robot...")
                        WaferOnRobot.status.Cancelled = True
                        Do While WaferOnRobot.status.Running
                            Thread.Sleep(100)
                            WaferOnRobot.status.Cancelled = True
                        Loop
                    End If
                    onRobot = True
                    onStage = True
                    onMacro = True
                    ' The locations are checked again after the cancels, before any attempt to
                    ' return wafers.
                    findwafer(True, onRobot, onStage, onMacro)
                    ' With wafers tracked but no cassette, the user can retry until one is sensed.
                    ' Cancel gives up the return. A Nothing response also ends the loop, and
                    ' because it is not "Cancel", returnWafers stays True.
                    If Not CassetteLoaded(False) And (WaferOnStage IsNot Nothing Or WaferOnMacro IsNot Nothing Or WaferOnRobot IsNot Nothing) Then
                        cassetteResponse = "Retry"
                        Do While cassetteResponse = "Retry" And Not CassetteLoaded(False)
                            cassetteResponse = getUserResponse("CASSETTE REMOVED", "Cannot return wafers to cassette. Retry or cancel returning wafers?", New String() {"Retry", "Cancel"})
                        Loop
                        returnWafers = cassetteResponse <> "Cancel"
                    End If

                    ' Wafers are only returned to a cassette that is present and mapped, or when
                    ' automap is off; otherwise all tracking is dropped.
                    If CassetteLoaded(False) And (CassetteIsMapped Or Not automap) Then
                        If WaferOnRobot IsNot Nothing And Not MustRehome Then
                            attempts = 0
                            ' A wafer that is flipped but should not go back flipped is put on the
                            ' macro to unflip it, taken back from the macro, and then put in the
                            ' cassette.
                            If WaferOnRobot.flipped And Not WaferOnRobot.returnFlipped Then
                                Do While WaferOnRobot IsNot Nothing And Not MustRehome
                                    handlePutMacro(WaferOnRobot)
                                    attempts += 1
                                    ' attempts is shared by the unflip, macro and cassette loops,
                                    ' so the first call never prompts and any later failed call
                                    ' does. Example: unflip succeeds (1), macro get succeeds (2),
                                    ' and a failed first cassette put at 3 prompts at once.
                                    If attempts > 1 And WaferOnRobot IsNot Nothing Then
                                        Dim answer As String = getUserResponse("ERROR", "Retry unflipping wafer?", New String() {"Yes", "No"})
                                        ' No, or a closed dialog, drops the wafer from tracking
                                        ' and stops the cassette from being released.
                                        If answer Is Nothing Or answer = "No" Then
                                            WaferOnRobot = Nothing
                                            returnWafers = False
                                            Exit Do
                                        End If
                                    End If
                                Loop
                                ' A macro inspection that is still running is cancelled and polled
                                ' every 200 ms before handleGetMacro is tried.
                                Do While WaferOnMacro IsNot Nothing And Not MustRehome
                                    If WaferOnMacro.status.Running Then
                                        WaferOnMacro.status.Cancelled = True
                                        Thread.Sleep(200)
                                    Else
                                        handleGetMacro(WaferOnMacro)
                                        attempts += 1
                                        If attempts > 1 And WaferOnMacro IsNot Nothing Then
                                            Dim answer As String = getUserResponse("ERROR", "Retry unloading from macro?", New String() {"Yes", "No"})
                                            If answer Is Nothing Or answer = "No" Then
                                                returnWafers = False
                                                WaferOnMacro = Nothing
                                                Exit Do
                                            End If
                                        End If
                                    End If
                                Loop
                            End If
                            Do While WaferOnRobot IsNot Nothing And Not MustRehome
                                handlePutCassette(WaferOnRobot)
                                attempts += 1
                                If attempts > 1 And WaferOnRobot IsNot Nothing Then
                                    Dim answer As String = getUserResponse("ERROR", "Retry unloading to cassette?", New String() {"Yes", "No"})
                                    If answer Is Nothing Or answer = "No" Then
                                        WaferOnRobot = Nothing
                                        returnWafers = False
                                        Exit Do
                                    End If
                                End If
                            Loop
                        End If

                        ' A macro wafer gets its own counter: it is cancelled if running, taken
                        ' off, then put in the cassette, with the same prompt rule from the second
                        ' call on.
                        If WaferOnMacro IsNot Nothing Then
                            macroAttempts = 0
                            Do While WaferOnMacro IsNot Nothing And Not MustRehome
                                If WaferOnMacro.status.Running Then
                                    WaferOnMacro.status.Cancelled = True
                                    Thread.Sleep(200)
                                Else
                                    handleGetMacro(WaferOnMacro)
                                    macroAttempts += 1
                                    If macroAttempts > 1 And WaferOnMacro IsNot Nothing Then
                                        Dim answer As String = getUserResponse("ERROR", "Retry unloading from macro?", New String() {"Yes", "No"})
                                        If answer Is Nothing Or answer = "No" Then
                                            returnWafers = False
                                            WaferOnMacro = Nothing
                                            Exit Do
                                        End If
                                    End If
                                End If
                            Loop
                            If Not MustRehome Then
                                Do While WaferOnRobot IsNot Nothing And Not MustRehome
                                    handlePutCassette(WaferOnRobot)
                                    macroAttempts += 1
                                    If macroAttempts > 1 And WaferOnRobot IsNot Nothing Then
                                        Dim answer As String = getUserResponse("ERROR", "Retry unloading to cassette?", New String() {"Yes", "No"})
                                        If answer Is Nothing Or answer = "No" Then
                                            returnWafers = False
                                            WaferOnRobot = Nothing
                                            Exit Do
                                        End If
                                    End If
                                Loop
                            End If
                        End If

                        ' The stage wafer is only handled once the robot is empty, because the
                        ' code after handleGetStage treats the unloaded wafer as WaferOnRobot.
                        If WaferOnStage IsNot Nothing And WaferOnRobot Is Nothing Then
                            stageAttempts = 0
                            Do While WaferOnStage IsNot Nothing And Not MustRehome
                                If WaferOnStage.status.Running Then
                                    WaferOnStage.status.Cancelled = True
                                    Thread.Sleep(200)
                                Else
                                    handleGetStage(WaferOnStage)
                                    stageAttempts += 1
                                    If stageAttempts > 1 And WaferOnStage IsNot Nothing Then
                                        Dim answer As String = getUserResponse("ERROR", "Retry unloading from stage?", New String() {"Yes", "No"})
                                        If answer Is Nothing Or answer = "No" Then
                                            WaferOnStage = Nothing
                                            returnWafers = False
                                            Exit Do
                                        End If
                                    End If
                                End If
                            Loop
                            If Not MustRehome Then
                                If WaferOnRobot IsNot Nothing Then
                                    ' A stage wafer that ends up flipped on the robot goes through
                                    ' the same unflip path through the macro as above before its
                                    ' return.
                                    If WaferOnRobot.flipped And Not WaferOnRobot.returnFlipped Then
                                        Do While WaferOnRobot IsNot Nothing And Not MustRehome
                                            handlePutMacro(WaferOnRobot)
                                            stageAttempts += 1
                                            If stageAttempts > 1 And WaferOnRobot IsNot Nothing Then
                                                Dim answer As String = getUserResponse("ERROR", "Retry unflipping wafer?", New String() {"Yes", "No"})
                                                If answer Is Nothing Or answer = "No" Then
                                                    WaferOnRobot = Nothing
                                                    returnWafers = False
                                                    Exit Do
                                                End If
                                            End If
                                        Loop
                                        Do While WaferOnMacro IsNot Nothing And Not MustRehome
                                            If WaferOnMacro.status.Running Then
                                                WaferOnMacro.status.Cancelled = True
                                                Thread.Sleep(200)
                                            Else
                                                handleGetMacro(WaferOnMacro)
                                                stageAttempts += 1
                                                If stageAttempts > 1 And WaferOnMacro IsNot Nothing Then
                                                    Dim answer As String = getUserResponse("ERROR", "Retry unloading from macro?", New String() {"Yes", "No"})
                                                    If answer Is Nothing Or answer = "No" Then
                                                        returnWafers = False
                                                        WaferOnMacro = Nothing
                                                        Exit Do
                                                    End If
                                                End If
                                            End If
                                        Loop
                                    End If
                                End If
                                ' stageAttempts keeps counting across the stage, macro and
                                ' cassette loops, so prompts follow the same rule as attempts
                                ' above.
                                Do While WaferOnRobot IsNot Nothing And Not MustRehome
                                    handlePutCassette(WaferOnRobot)
                                    stageAttempts += 1
                                    If stageAttempts > 1 And WaferOnRobot IsNot Nothing Then
                                        Dim answer As String = getUserResponse("ERROR", "Retry unloading to cassette?", New String() {"Yes", "No"})
                                        If answer Is Nothing Or answer = "No" Then
                                            WaferOnRobot = Nothing
                                            returnWafers = False
                                            Exit Do
                                        End If
                                    End If
                                Loop
                            End If
                        End If
                    Else
                        ' Without a usable cassette, every tracked wafer is forgotten and the
                        ' cassette is not released.
                        WaferOnMacro = Nothing
                        WaferOnRobot = Nothing
                        WaferOnStage = Nothing
                        returnWafers = False
                    End If
                    ' The next cycle always remaps after a quit.
                    CassetteIsMapped = False
                End If

                ' A release only happens when nothing above gave up a return and no rehome is
                ' pending.
                If Not MustRehome And returnWafers Then
                    RaiseEvent StatusUpdate("LoadWafers", "Returning cassette to load/unload position. Please wait...", "")
                    Dim homeStatus As New ActionStatus(MasterStatus)
                    If Not comm.checkInterlocks(Enums.Position.CASSETTE, homeStatus) Then ctl.SendAllMotorsHome()
                    ' In continuous mode with AutoRestart, the cycle restarts after a 2 s pause
                    ' without waiting for the cassette to be swapped.
                    If configs.RunContinuousMode And AutoRestart Then
                        Thread.Sleep(2000)
                        CassetteIsMapped = False
                        EnableSlotSelection()
                        ShowSelection()
                    Else
                        RaiseEvent StatusUpdate("LoadWafers", "Change Cassette", "Waiting for completed cassette to be removed")
                        ' Otherwise the cycle waits for the finished cassette to be taken away,
                        ' then marks every slot vacant.
                        Do While CassetteLoaded(False) And Not Quit And Not MustRehome
                            doManualRemap()
                            Thread.Sleep(200)
                        Loop
                        EnableSlotSelection()
                        For slot As Integer = 1 To 25
                            setSlotIndicatorColor(slot, configs.VacantSlot)
                        Next
                        If Not Quit And Not MustRehome Then
                            RaiseEvent StatusUpdate("LoadWafers", "No Cassette Loaded", "")
                            For slot As Integer = 1 To 25
                                setSlotIndicatorColor(slot, configs.VacantSlot)
                            Next
                        End If
                        If AutoRestart Then
                            ' With AutoRestart, it waits for a new cassette and then counts down
                            ' from 5 s. Turning off AutoRestart, removing the cassette or a stop
                            ' request aborts the countdown, and the outer loop waits again.
                            Do While Not CassetteLoaded(True) And AutoRestart And Not Quit And Not MustRehome
                                RaiseEvent StatusUpdate("LoadWafers", "Load Cassette to Restart Automatically", "")
                                Do While Not CassetteLoaded(True) And Not Quit And Not MustRehome And AutoRestart
                                    doManualRemap()
                                    Thread.Sleep(250)
                                Loop
                                If Not Quit And Not MustRehome Then
                                    ShowSelection()
                                    For countdown As Integer = 5 To 1 Step -1
                                        RaiseEvent StatusUpdate("LoadWafers", "Restarting Cassette in " & countdown.ToString() & " seconds", "")
                                        Thread.Sleep(1000)
                                        ' Setting countdown to -1 ends the For loop: Next steps it
                                        ' to -2, which is below the end value of 1.
                                        If Not AutoRestart Or Not CassetteLoaded(False) Or Quit Or MustRehome Then countdown = -1
                                    Next
                                End If
                            Loop
                        End If
                    End If
                End If
                ' The running flag is cleared and selection enabled before startCassetteCycle is
                ' called for an automatic restart.
                CassetteCycleRunning = False
                EnableSlotSelection()
                If AutoRestart And Not Quit And Not MustRehome Then startCassetteCycle()
            End If
        End If
    End Sub

End Class
