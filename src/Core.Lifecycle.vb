' Controls the handler's startup, shutdown, operator prompts and the single-step wafer moves
' between cassette, robot and stage. The constructor builds the child objects in dependency order
' and ties every operation status and slot wafer to MasterStatus. do_init runs initialize on a
' worker thread, which retries until the loader is connected, offers homing, then starts the
' robot, macro, stage and cassette-check threads. Worker threads block in getUserResponse until
' the GUI posts an answer, and close raises the flags their loops poll. The wrappers around
' GetCassette, PutCassette, GetStage and PutStage turn exceptions into a must-rehome state and, on
' success, move the wafer between WaferOnRobot and WaferOnStage.
Option Explicit On
Imports System.Threading
Imports System.Enum
Partial Public Class Core

    ''' <summary>
    ''' The upper bound is the member count minus one, so there is one element per waferOperation
    ''' member. The constructor indexes it by enum value, which only works while that enum's values
    ''' run 0 to count-1 without gaps.
    ''' </summary>
    Friend theStatus(System.Enum.GetNames(GetType(Wafer.waferOperation)).Count - 1) As ActionStatus  'Stores the current operation status for each operation.
    ''' <summary>
    ''' Indices run 0 to 25, but only 1 to 25 are filled, so a slot number is used directly as the
    ''' index and element 0 stays Nothing.
    ''' </summary>
    Friend cassette(25) As Wafer                'Has a wafer object for all 25 slots on a cassette.
    Public syncingSlots As Boolean = False      'Set to true while the GUI tells the cassette slots to update.
    Public MasterStatus As New ActionStatus     'The master action status. This is set with the wafer operations status by the GUI, and all wafer operation status objects scale with the main status.
    Private responseLock As New Object          'used to ensure that only one request for a user input can be serviced at a time.
    Friend homeLock As New Object               'used to ensure that only one homing process can operate at a time.

    Friend shutdown As Boolean = False          'Set to true when shutting the program down to cause all program loops to exit.
    ''' <summary>
    ''' Copied into each wafer's waferSize when it is taken from the cassette. handlePutCassette
    ''' later compares that size against configs.CurrentCassette.
    ''' </summary>
    Friend lastKnownCassetteSize As Enums.CassetteSwitch = -1
    Public CassetteIsMapped As Boolean = False  'Set to true when the cassette contents are verified by the cassette mapper.
    Public DoingSetup As Boolean = False        'True when operator is using the setup panel
    Public ManualRemapCassettePending As Boolean = False
    Friend manualRehomePending As Boolean = False

    'User Control and Options
    Public admin As Boolean = False
    Public IsPaused As Boolean = False
    Friend isRehoming As Boolean = False

    Private UserOptions() As String

    'Events that are raised to submit information to the interface

    Public Event EnableStartCassetteButton As EnableStartCassetteButtonEventHandler
    Public Event EnableSizeSelection As EnableSizeSelectionEventHandler
    Public Event CassetteSizeUpdate As CassetteSizeUpdateEventHandler
    Public Event EnableSetupPanel As EnableSetupPanelEventHandler
    Public Event EnableManualMacro As EnableManualMacroEventHandler
    Public Event CassetteCycleRunningChanged As CassetteCycleRunningChangedEventHandler
    Public Event NowHoming As NowHomingEventHandler
    Public Event CheckCheckBox As CheckCheckBoxEventHandler
    Public Event EnableCheckBox As EnableCheckBoxEventHandler
    Public Event SetCheckboxText As SetCheckboxTextEventHandler
    Public Event SetCheckboxColor As SetCheckboxColorEventHandler
    Public Event DoneShuttingDown As DoneShuttingDownEventHandler

    Sub New()
        ' Configuration is created and loaded first because every later child receives it, and
        ' each later child also receives the ones built before it.
        configs = New Configuration
        'load configuration settings
        configs.load()

        'instantiate all child objects
        logs = New Logger(configs)
        comm = New Communicator(configs, logs)
        ctl = New Controller(configs, logs, comm)
        fl = New Loader(configs, logs, comm, ctl)

        'initialize the status for all operations.
        For Each op As Wafer.waferOperation In GetValues(GetType(Wafer.waferOperation))
            ' Every operation status is built with MasterStatus as its parent, so cancelling
            ' MasterStatus in close reaches them all.
            theStatus(op) = New ActionStatus(MasterStatus)
        Next

        mapCassetteStatus = New ActionStatus(MasterStatus)

        'Instantiate a wafer object and status for each cassette location.
        For i = 1 To 25
            ' Slot wafers also share MasterStatus, and the slot field is set to the same number as
            ' the array index.
            cassette(i) = New Wafer(MasterStatus)
            cassette(i).slot = i
        Next

    End Sub
    ''' <summary>
    ''' Rebuilds the slot's menu on every call, so the " (now on)"/" (now off)" suffixes reflect the
    ''' wafer's flags at the moment of opening. For example, a slot with TopStageEnabled shows
    ''' "Enable Topside Stage Inspection (now on)". Only Enable items carry a suffix. slot must be 1
    ''' to 25, because cassette(0) is Nothing and larger values are out of range.
    ''' </summary>
    Public Function prepareContextMenu(ByVal slot As Integer) As ContextMenuStrip
        Dim InitialMacroStatus As String
        Dim BackStageStatus As String
        Dim BackMacroStatus As String
        Dim TopStageStatus As String
        Dim TopMacroStatus As String

        If cassette(slot).TopStageEnabled Then
            TopStageStatus = " (now on)"
        Else
            TopStageStatus = " (now off)"
        End If
        If cassette(slot).BottomStageEnabled Then
            BackStageStatus = " (now on)"
        Else
            BackStageStatus = " (now off)"
        End If
        If cassette(slot).BottomMacroEnabled Then
            BackMacroStatus = " (now on)"
        Else
            BackMacroStatus = " (now off)"
        End If
        If cassette(slot).TopMacroEnabled Then
            TopMacroStatus = " (now on)"
        Else
            TopMacroStatus = " (now off)"
        End If
        If cassette(slot).InitialMacroEnabled Then
            InitialMacroStatus = " (now on)"
        Else
            InitialMacroStatus = " (now off)"
        End If

        Dim ContextMenu As ContextMenuStrip = Me.getContextMenu(slot)

        ' Clearing first keeps items from earlier calls from accumulating on the reused menu.
        ContextMenu.Items.Clear()

        ContextMenu.Items.Add("Enable Topside Stage Inspection" & TopStageStatus)
        ContextMenu.Items.Add("Disable Topside Stage Inspection")
        ContextMenu.Items.Add("Enable Backside Stage Inspection" & BackStageStatus)
        ContextMenu.Items.Add("Disable Backside Stage Inspection")
        ContextMenu.Items.Add("Enable Initial Macro Inspection" & InitialMacroStatus)
        ContextMenu.Items.Add("Disable Initial Macro Inspection")
        ContextMenu.Items.Add("Enable Topside Macro Inspection" & TopMacroStatus)
        ContextMenu.Items.Add("Disable Topside Macro Inspection")
        ContextMenu.Items.Add("Enable Backside Macro Inspection" & BackMacroStatus)
        ContextMenu.Items.Add("Disable Backside Macro Inspection")
        ContextMenu.Items.Add("Enable All Operations")
        ContextMenu.Items.Add("Disable All Operations")

        Return ContextMenu

    End Function

    ''' <summary>
    ''' Maps slot 1 to 25 onto its own ButtonContextMenuN. Any other value matches no Case, so the
    ''' function returns Nothing.
    ''' </summary>
    Public Function getContextMenu(ByVal slot As Integer) As ContextMenuStrip
        Select Case slot
            Case 1 : Return ButtonContextMenu1
            Case 2 : Return ButtonContextMenu2
            Case 3 : Return ButtonContextMenu3
            Case 4 : Return ButtonContextMenu4
            Case 5 : Return ButtonContextMenu5
            Case 6 : Return ButtonContextMenu6
            Case 7 : Return ButtonContextMenu7
            Case 8 : Return ButtonContextMenu8
            Case 9 : Return ButtonContextMenu9
            Case 10 : Return ButtonContextMenu10
            Case 11 : Return ButtonContextMenu11
            Case 12 : Return ButtonContextMenu12
            Case 13 : Return ButtonContextMenu13
            Case 14 : Return ButtonContextMenu14
            Case 15 : Return ButtonContextMenu15
            Case 16 : Return ButtonContextMenu16
            Case 17 : Return ButtonContextMenu17
            Case 18 : Return ButtonContextMenu18
            Case 19 : Return ButtonContextMenu19
            Case 20 : Return ButtonContextMenu20
            Case 21 : Return ButtonContextMenu21
            Case 22 : Return ButtonContextMenu22
            Case 23 : Return ButtonContextMenu23
            Case 24 : Return ButtonContextMenu24
            Case 25 : Return ButtonContextMenu25
        End Select
    End Function

    ''' <summary>
    ''' Runs on its own thread until shutdown. Each pass waits configs.AutoCheckCassetteInterval,
    ''' refreshes the cassette size, and offers an automatic rehome when one is due.
    ''' </summary>
    Public Sub AutoCheckCassette()
        CheckCassetteThreadRunning = True

        Dim dialogResponse As String

        While Not shutdown
            Try
                ' The wait is split into 50 ms sleeps so that a shutdown is noticed within about
                ' 50 ms rather than after the whole interval.
                Dim loopEnd As DateTime = Now.AddMilliseconds(configs.AutoCheckCassetteInterval)
                While Now < loopEnd
                    Threading.Thread.Sleep(50)
                    If shutdown Then Exit While
                End While
                If Not DoingSetup And Not shutdown Then
                    ' The size switch is not read while the setup panel is in use.
                    configs.CurrentCassette = comm.getCassetteSizeSwitch()

                    If Not Me.CassetteLoaded(False) Then
                        ' Empty detail strings clear the Mapper status when no cassette is loaded.
                        RaiseEvent StatusUpdate("Mapper", "", "")
                    End If
                End If
                ' The rehome offer is skipped while a rehome is already required, during shutdown,
                ' and while a cassette cycle runs. A value of zero or less for AutoRehomeHours
                ' disables it.
                If Not MustRehome And Not shutdown And Not CassetteCycleRunning Then
                    If configs.AutoRehomeHours > 0 Then
                        If configs.lastAutoRehome.AddHours(configs.AutoRehomeHours) < Now Then
                            ' This blocks the thread until the operator answers, so no size checks
                            ' happen while the dialog is open.
                            dialogResponse = Me.getUserResponse("Auto Rehome Loader", "Time to rehome the loader." & vbNewLine & "Rehome or wait 1 hour?", New String() {"Rehome", "Wait"})
                            If dialogResponse = "Rehome" Then
                                ' Clearing drive E's init flag and setting manualRehomePending
                                ' hands the rehome to code outside this method.
                                comm.Set_Init_Flag(Enums.Drive.E, False)
                                manualRehomePending = True
                            Else
                                ' Backdating the timestamp makes the next due time exactly one
                                ' hour away. With AutoRehomeHours = 8, lastAutoRehome becomes Now
                                ' − 7 h, and lastAutoRehome + 8 h = Now + 1 h.
                                configs.lastAutoRehome = Now.AddHours(1 - configs.AutoRehomeHours)
                            End If
                        End If

                    End If
                End If
            Catch ex As Exception
                Try
                    ' The inner Try keeps a failure while logging or handling from escaping and
                    ' ending the thread. A shutdown set during the 10 s sleep below is only seen
                    ' after that sleep ends.
                    If Not configs.Powered And Not MustRehome Then handleHandlerMustRehome(ex.Message)
                    logs.log("Error while auto-parsing cassette size: " & ex.Message, "Core", Enums.LogPriority.ERROR)
                Catch exx As Exception

                End Try
                If Not shutdown Then Threading.Thread.Sleep(10000) 'sleep for 10 seconds if it crashes
            End Try
        End While

        CheckCassetteThreadRunning = False
    End Sub

    ''' <summary>
    ''' Calls the initialize() sub on a new thread to prevent the GUI form from hanging.
    ''' </summary>
    Public Sub do_init()
        ' The thread is not marked as background, so it keeps running until initialize returns.
        Dim t As New System.Threading.Thread(AddressOf initialize)
        t.Start()
    End Sub

    ''' <summary>
    ''' Opens the serial port and homes the loader as necessary.
    ''' </summary>
    Private Sub initialize()

        RaiseEvent StatusUpdate("Startup", "Initializing communications...", "")
        RaiseEvent NowHoming(True, False)
        Dim initialized As Boolean = False

        ' Loops until the port opens and configs.Connected is true, or until shutdown. Each
        ' failure waits for the operator's Retry, and the setup panel is enabled so the settings
        ' can be changed in between.
        While Not shutdown And Not initialized
            Try
                comm.open()
                ' Drives are only discovered when the loader is both connected and powered. An
                ' opened port with no power still counts as initialized here.
                If configs.Connected And configs.Powered Then comm.discoverDrives()

                initialized = True
            Catch ex As Exception
                If Not configs.Connected Then
                    Me.getUserResponse("COMMUNICATIONS FAILURE", _
                        "Can't talk to loader, check communication settings & cables." & vbNewLine & _
                        "Also ensure that the handler is powered up." & vbNewLine & _
                        "Exception message: " & ex.Message, New String() {"Retry"})
                Else
                    Me.getUserResponse("SERIOUS ERROR", _
                        "EXCEPTION: " & ex.Message, New String() {"Retry"})
                End If
                RaiseEvent EnableSetupPanel(True)
            End Try

            If Not shutdown And initialized Then
                If configs.Connected Then
                    RaiseEvent SubStatusUpdate("Connected", 5)
                Else
                    RaiseEvent EnableSetupPanel(True)
                    Me.getUserResponse("COMMUNICATIONS FAILURE", _
                        "Can't talk to loader, check communication settings & cables." & vbNewLine & _
                        "Also ensure that the handler is powered up.", New String() {"Retry"})
                    ' An open port without a connection sends the loop round again after the Retry
                    ' prompt.
                    initialized = False
                End If
            End If
        End While

        'Home only if connected and the loader is not homed yet.
        If configs.Connected And Not fl.loaderIsHomed Then

            System.Threading.Thread.Sleep(1000)

            Dim proceedWithHome As Boolean = True
            ' Homing needs the wafers removed, so the operator confirms first. Answering Wait
            ' leaves MustRehome as it was.
            Dim dialogResponse As String = Me.getUserResponse("Remove Wafers and Home Loader", "Loader needs to be homed." & vbNewLine & _
                "Must remove all wafers to home loader." & vbNewLine & _
                "If wafers cannot be removed, log in as Administrator and use Setup to remove wafers.", _
                New String() {"Home", "Wait"})

            If dialogResponse = "Wait" Then proceedWithHome = False

            If proceedWithHome Then
                Try
                    ' HomeLoader's Boolean result sets MustRehome directly: a false result means a
                    ' rehome is still required.
                    MustRehome = Not HomeLoader()
                Catch ex As Exception
                    handleHandlerMustRehome(ex.Message)
                End Try
            End If

        End If

        'start other threads and trigger initialization

        If Not shutdown Then
            ' The worker threads start only after the connection loop and the homing attempt
            ' finish, and they start even if homing failed or was postponed.
            RobotThread = New Threading.Thread(AddressOf Me.runRobot)
            RobotThread.Start()

            MacroThread = New Threading.Thread(AddressOf Me.runMacro)
            MacroThread.Start()

            StageThread = New Threading.Thread(AddressOf Me.runStage)
            StageThread.Start()

            CheckCassetteThread = New Threading.Thread(AddressOf Me.AutoCheckCassette)
            CheckCassetteThread.Start()

            If MustRehome Then
                RaiseEvent StatusUpdate("Homing", "RE-HOME FAILED", "Handler must re-home to continue.")
                handleHandlerMustRehome("Attempted to home the handler, but failed to do so. Must successfully home to continue.")
            Else
                RaiseEvent NowHoming(False, False)
            End If

            If configs.Connected Then RaiseEvent StatusUpdate("Startup", "", "")

        End If
    End Sub

    ''' <summary>
    ''' Only sets flags, saves recipes and cancels statuses, then returns at once. The loops exit on
    ''' their own as they poll Quit and shutdown.
    ''' </summary>
    Public Sub close()
        'Signals all procedures to exit. The form will call Core.AllClosed() to get permission to close the form and exit the program.

        Quit = True
        shutdown = True
        configs.saveRecipies()
        MasterStatus.Cancelled = True  'sets all operation statuses to cancelled.
    End Sub

    ''' <summary>
    ''' Blocks the caller, checking every 100 ms, until the robot, macro and stage loops clear their
    ''' running flags. It does not wait for the cassette-check thread.
    ''' </summary>
    Public Sub Finish_Close()
        'waits for the sequential loops to end and does the final closing tasks.
        Do While RobotThreadRunning Or MacroThreadRunning Or StageThreadRunning
            Threading.Thread.Sleep(100)
        Loop
        configs.ShuttingDown = True
    End Sub

    ''' <summary>
    ''' Returns true if all sequential loops have closed and it is safe to exit the program.
    ''' </summary>
    Public Function AllClosed() As Boolean
        ' Uses the same three flags as Finish_Close, so the two agree on when the loops are done.
        Return Not (RobotThreadRunning Or MacroThreadRunning Or StageThreadRunning)
    End Function

    ''' <summary>
    ''' Creates a dialog with the user asking them to make a selection. Halts sequential processing until response is collected.
    ''' Call this function from a thread other than the GUI thread to prevent the interface from freezing.
    ''' </summary>
    ''' <param name="header">Formatted for the request box</param>
    ''' <param name="detail">Formatted for the request box</param>
    ''' <param name="options">The options offered to the user.</param>
    ''' <returns>Returns the option selected by the user</returns>
    Public Function getUserResponse(ByVal header As String, ByVal detail As String, ByVal options() As String) As String
        Dim response As String = Nothing

        logs.log("Requesting response from user: " & header & " - " & detail, "Core", Enums.LogPriority.NORMAL)

        ' Only one request is shown at a time. A second caller blocks here until the first one's
        ' answer has been taken.
        SyncLock responseLock

            ' Clearing before raising the event keeps a stale answer from satisfying this request,
            ' and clearing afterwards could wipe a fast reply.
            TheUserResponse = Nothing
            RaiseEvent NeedUserResponse(header, detail, options)

            ' Polls every 100 ms until some other code sets TheUserResponse. A shutdown ends the
            ' wait early.
            While ((TheUserResponse Is Nothing) And Not shutdown)
                'wait for response to be posted
                Threading.Thread.Sleep(100)
            End While

            If shutdown Then
                ' An interrupted dialog leaves the handler's state unknown, so a rehome is
                ' required. The returned response is then Nothing, which matches none of the
                ' callers' option strings.
                MustRehome = True
            End If

            response = TheUserResponse
        End SyncLock
        logs.log("User selected response: " & response, "Core", Enums.LogPriority.NORMAL)
        Return response

    End Function

    ''' <summary>
    ''' Takes the wafer from its cassette slot onto the robot. Any exception from GetCassette forces
    ''' a rehome and skips all bookkeeping.
    ''' </summary>
    Public Sub handleGetCassette(ByVal theWafer As Wafer)
        RaiseEvent StatusUpdate("LoadWafers", "Starting Wafer " & theWafer.slot.ToString, "Getting wafer from cassette...")

        Try
            GetCassette(theWafer)
        Catch ex As Exception
            RaiseEvent StatusUpdate("LoadWafers", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
            handleHandlerMustRehome(ex.Message)
            Exit Sub
        End Try

        If Not theWafer.status.HadError Then
            ' On a cancel, the wafer counts as picked up only if the end-effector vacuum shows it
            ' is held. Otherwise the method returns without recording anything.
            If theWafer.status.Cancelled Then
                'manual cancel procedures
                If Not comm.CheckVacuum(Enums.Vac.End_effector) Then Exit Sub
            End If

            'Do any completion procedures here.
            theWafer.done(Wafer.waferOperation.GetCassette)
            ' Records the cassette size and alt settings at pickup so the return trip can be
            ' checked against the cassette then present.
            theWafer.waferSize = lastKnownCassetteSize
            theWafer.altSettings = configs.altSettingsIndex

            WaferOnRobot = theWafer
        Else
            handleGetCassetteError(theWafer)
        End If
    End Sub

    Public Sub handleSort(ByVal theWafer As Wafer)
    End Sub


    ''' <summary>
    ''' Returns the robot's wafer to the cassette, but only when the current cassette size equals
    ''' the size recorded at pickup.
    ''' </summary>
    Public Sub handlePutCassette(ByVal theWafer As Wafer)
        RaiseEvent StatusUpdate("LoadWafers", "Returning wafer to cassette.", "")

        If theWafer.waferSize <> configs.CurrentCassette Then
            Dim dialogResponse As String = getUserResponse("CASSETTE SIZE MISMATCH", _
                    "The cassette size doesn't match the wafer size used when the current wafer" & vbNewLine & _
                    "was pulled from the cassette. Change the cassette or manually remove the wafer to continue." & vbNewLine & _
                    "Retry = check cassette size again, Release = release vacuum (wafer must be manually removed.)", _
                    New String() {"Retry", "Release"})
            ' Release frees the wafer by hand and clears it from the robot and slot. Retry returns
            ' with nothing changed, so the wafer stays recorded on the robot.
            If dialogResponse = "Release" Then
                comm.SetVacuum(Enums.Vac.End_effector, False)
                WaferOnRobot = Nothing
                theWafer.CancelAllOperations()
                theWafer.vacant()
            End If
        Else

            Try
                PutCassette(theWafer)
            Catch ex As Exception
                RaiseEvent StatusUpdate("LoadWafers", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
                handleHandlerMustRehome(ex.Message)
                Exit Sub
            End Try

            If Not theWafer.status.HadError Then
                ' For a put, the check is reversed: if the end effector still holds vacuum after a
                ' cancel, the wafer was not released, so nothing is recorded.
                If theWafer.status.Cancelled Then
                    'manual cancel procedures
                    If comm.CheckVacuum(Enums.Vac.End_effector) Then Exit Sub
                End If

                'Do any completion procedures here.
                theWafer.done(Wafer.waferOperation.PutCassette)
                WaferOnRobot = Nothing
                setSlotIndicatorColor(theWafer.slot, configs.CompletedSlot)
            Else
                handlePutCassetteError(theWafer)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The loop repeats while checkInterlocks returns True, posting its ErrorString every 250 ms.
    ''' It ends when the check returns False, or on Quit or MustRehome, and the transfer below is
    ''' attempted whichever way it ends.
    ''' </summary>
    Public Sub handleGetStage(ByVal theWafer As Wafer)
        Dim operationOkay As Boolean = True


        While operationOkay And Not Quit And Not MustRehome
            operationOkay = Me.comm.checkInterlocks(Enums.Position.STAGE, theWafer.status)
            RaiseEvent StatusUpdate("LoadWafers", "Waiting for Operator", "Please return stage: " & theWafer.status.ErrorString)
            ' ErrorString is read for the message before the reset, so each pass shows the latest
            ' check's reason.
            theWafer.status.reset()
            System.Threading.Thread.Sleep(250)
            ' Only this stage pickup offers the vacuum-release exit while waiting.
            If checkForReleaseVac(False) Then Exit Sub
        End While

        RaiseEvent StatusUpdate("LoadWafers", "Unload Stage operation in progress.", "")
        Try
            GetStage(theWafer)
        Catch ex As Exception
            RaiseEvent StatusUpdate("LoadWafers", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
            handleHandlerMustRehome(ex.Message)
            Exit Sub
        End Try

        If Not theWafer.status.HadError Then
            If theWafer.status.Cancelled Then
                'manual cancel procedures
                If Not comm.CheckVacuum(Enums.Vac.End_effector) Then Exit Sub
            End If

            'Do any completion procedures here.
            theWafer.done(Wafer.waferOperation.GetStage)

            ' The wafer moves from stage to robot in one step, so at most one of the two fields
            ' refers to it afterwards.
            WaferOnStage = Nothing
            WaferOnRobot = theWafer
        Else
            handleGetStageError(theWafer)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same interlock wait as handleGetStage, without the vacuum-release exit, and then
    ''' loads the robot's wafer onto the stage.
    ''' </summary>
    Public Sub handlePutStage(ByVal theWafer As Wafer)
        Dim operationOkay As Boolean = True

        While operationOkay And Not Quit And Not MustRehome
            operationOkay = Me.comm.checkInterlocks(Enums.Position.STAGE, theWafer.status)
            RaiseEvent StatusUpdate("LoadWafers", "Waiting for Operator", "Please return stage: " & theWafer.status.ErrorString)
            theWafer.status.reset()
            System.Threading.Thread.Sleep(250)
        End While

        RaiseEvent StatusUpdate("LoadWafers", "Loading wafer to Stage", "")
        Try
            PutStage(theWafer)
        Catch ex As Exception
            RaiseEvent StatusUpdate("LoadWafers", "SERIOUS ERROR", ex.Message & vbNewLine & "Handler must re-home to continue.")
            handleHandlerMustRehome(ex.Message)
            Exit Sub
        End Try

        If Not theWafer.status.HadError Then
            If theWafer.status.Cancelled Then
                'manual cancel procedures
                If Not comm.CheckVacuum(Enums.Vac.Stage) Then Exit Sub
            End If

            'Do any completion procedures here.
            theWafer.done(Wafer.waferOperation.PutStage)

            ' The slot indicator switches to the on-stage colour before the wafer fields move from
            ' robot to stage.
            setSlotIndicatorColor(theWafer.slot, configs.OnStageSlot)

            WaferOnStage = theWafer
            WaferOnRobot = Nothing
        Else
            handlePutStageError(theWafer)
        End If

    End Sub

End Class
