''' <summary>
''' Backs a wafer-loader setup form: it turns operator entries into stored drive counts, runs
''' machine actions on a background command thread, and reports changes back to the form through
''' events. Form handlers either write a setting straight into the shared Configuration or call
''' runThreadedCommand, which queues a commandParams that executeCommands later dispatches to a
''' private action method. SetupForm_Load must run first: it starts the command thread and a polling
''' thread that watches the cassette switch and raises timeForIORead, and only then sets FormLoaded,
''' which gates queuing. TheMasterStatus is shared by the cycles and the stop handlers, so a stop
''' can cancel a running cycle; shutdown waits for both threads to finish. The interlock editors
''' address entries by a flat index over every Position and IOLocation pair in enum order, skipping
''' pairs whose IO value is Nothing.
''' </summary>
Public Class ConfigHelper

    'This class stores the procedures etc that make up the form's backend functionality

    'Settings
    Public configs As Configuration
    Public logs As Logger
    ''' <summary>
    ''' Shared collaborators handed in by the constructor. Every action on the drives goes through
    ''' ctl, comm or fl.
    ''' </summary>
    Public ctl As Controller
    Public comm As Communicator
    Public fl As Loader
    Public positions As PositionReadout
    ''' <summary>
    ''' Read by both worker threads and set by shutdown, always under shutdownLock. Once True, each
    ''' loop finishes its current pass and exits.
    ''' </summary>
    Private shutdownRequested As Boolean
    ''' <summary>
    ''' Set to True by checkContinuouslyLoop as it exits. shutdown waits for this flag and
    ''' CommandThreadShutdown to both be True.
    ''' </summary>
    Private CheckLoopShutdown As Boolean
    ''' <summary>
    ''' Set to False when executeCommandsUntilKilled starts and to True after it has drained the
    ''' queue and left its loop.
    ''' </summary>
    Private CommandThreadShutdown As Boolean
    Private shutdownLock As Object
    ''' <summary>
    ''' One status object shared by every cycle. Most actions call reset before they start,
    ''' StopButton_Click and StopCycle set cancelled, and cycles poll checkForPauseOrCancellation to
    ''' end early.
    ''' </summary>
    Private TheMasterStatus As ActionStatus
    ''' <summary>
    ''' Pending commandParams in first-in first-out order. runThreadedCommand fills it from the form
    ''' thread, the command thread drains it, and StopButton_Click empties it.
    ''' </summary>
    Private CommandQueue As Queue

    'Indicates which slot is currently selected for wafer movement
    Private currentlySelectedWaferSlot As Integer

    'Indicates if the "current position" fields are checked with respect to carrying wafers or putting them away.
    Dim CurrentlyUsingGetPosition As Boolean

    'Indicates if these numbers are with respect to the normal orientation or not (e.g. to hold a wafer for backside polishing)
    Dim CurrentlyUsingInvertedPosition As Boolean

    'Indicates if we go up until retracted before a move command
    Dim Retract_Before_Move As Boolean

    'Is the Form loaded (prevents attempts to update non-existent controls)
    Public FormLoaded As Boolean = False

    ''' <summary>
    ''' Stays False until setAutoCheckCassette turns it on, so by default the polling loop never
    ''' reads the cassette size switch.
    ''' </summary>
    Dim CheckCassette As Boolean

    ''' <summary>
    ''' One queued request. The fields mean different things for different commands: slot carries a
    ''' checkbox state (1 means checked) for the motor-enable command and a repeat count for
    ''' slewDirectionsCycle. p equal to UP is used as a True flag for the macro, flip and joystick
    ''' commands. someString holds comma-separated position names for MovePositionsCycle, or
    ''' "Inverted" for the cassette get and put commands.
    ''' </summary>
    Private Class commandParams
        Public command As Enums.ThreadedCommand
        Public slot As Integer
        Public d As Enums.Drive
        Public p As Enums.Position
        Public someString As String


        Public Sub New(c As Enums.ThreadedCommand, s As Integer, drive As Enums.Drive, pos As Enums.Position, ss As String)
            command = c
            slot = s
            d = drive
            p = pos
            someString = ss
        End Sub
    End Class

    ''' <summary>
    ''' Only stores collaborators and sets defaults; no thread starts here. The defaults are: get
    ''' heights rather than put heights, normal orientation, and slot 1. PositionReadout gets the
    ''' same loader, configuration, communicator and logger, so both objects act on one set of
    ''' hardware objects.
    ''' </summary>
    Public Sub New(config As Configuration, log As Logger, com As Communicator, cc As Controller, load As Loader)
        configs = config
        logs = log
        comm = com
        ctl = cc
        fl = load
        TheMasterStatus = New ActionStatus
        positions = New PositionReadout
        positions.setLoader(load, config, com, log)
        shutdownLock = New Object
        shutdownRequested = False
        ' The synchronized wrapper makes each single Enqueue, Dequeue, Clear and Count call
        ' thread-safe. A check followed by a dequeue still needs SyncRoot held across both calls,
        ' as executeCommands does.
        CommandQueue = Queue.Synchronized(New Queue)
        CurrentlyUsingGetPosition = True
        CurrentlyUsingInvertedPosition = False
        currentlySelectedWaferSlot = 1
    End Sub


    ''' <summary>
    ''' Handlers run on whichever thread raises the event. Several of these events are raised from
    ''' the polling thread, the command thread or the vacuum-read threads, not from the form's
    ''' thread.
    ''' </summary>
    Public Event ToggleElevatorControls(ByVal enabled As Boolean)
    Public Event UpdateCassetteSize()
    Public Event UpdateDisplayedSettings()
    ''' <summary>
    ''' flag is 0 to disable the form's controls and 1 to enable them. The two positions are the
    ''' last moves issued to T and R, and FlipUp tells whether F was last sent to MACRO.
    ''' </summary>
    Public Event SetControlsEnabled(ByVal flag As Integer, ByVal tpos As Enums.Position, ByVal rpos As Enums.Position, ByVal FlipUp As Boolean)
    Public Event SetMotorEnabledCheckbox(ByVal enabled As Boolean)
    Public Event UpdateVacuumStateLabel(ByVal valve As Enums.Vac, ByVal state As Boolean)
    Public Event timeForIORead()
    Public Event updatePositionInterlocks(ByVal descriptions() As String)
    Public Event updateSelectedInterlock(ByVal pos As Enums.Position, ByVal io As Enums.IOLocation, ByVal checked As Boolean, ByVal description As String, ByVal errorString As String, ByVal hardStopEnabled As Boolean)
    Public Event UpdateDisplayedWaferHeight(ByVal height As String)
    Public Event newMapperResults(ByVal results As String)
    Public Event updateStatusResults(ByVal status As ActionStatus)


    ''' <summary>
    ''' Reaches this method only through the queue, with the checkbox state packed into slot. A
    ''' value of 1 enables the T drive and then homes it; any other value disables it. A homing
    ''' failure has its own catch, so T stays enabled even when homing fails.
    ''' </summary>
    Private Sub MotorEnabledCheckBox_CheckedChanged(ByVal checked As Integer)
        Dim BoxChecked As Boolean = False
        If checked = 1 Then
            BoxChecked = True
        End If
        If FormLoaded = True Then
            Try
                ctl.SetDriveEnabled(Enums.Drive.T, BoxChecked)
                If BoxChecked = True Then
                    Try
                        ctl.homeDrive(Enums.Drive.T)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Public Sub MoveWaferNumberComboBox_SelectedIndexChanged(ByVal MoveWaferNumberComboBox As ComboBox)
        ' The combo's selected item is parsed as the slot number. Changing the slot makes the next
        ' MoveToWaferButton_Click retract T before the elevator moves.
        currentlySelectedWaferSlot = Integer.Parse(MoveWaferNumberComboBox.SelectedItem)
        UpdateWaferHeight()
        Retract_Before_Move = True
    End Sub

    ''' <summary>
    ''' MoveDrive errors are shown here and not rethrown, so executeCommands still goes on to raise
    ''' updateStatusResults afterwards.
    ''' </summary>
    Private Sub MoveMotorToPosition(ByVal motor As Enums.Drive, ByVal p As Enums.Position)
        Try
            ctl.MoveDrive(motor, p, False, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The retract step is outside the Try, so a failed T read or move there goes to the catch in
    ''' executeCommands. That catch also logs the stack trace, and the elevator does not move.
    ''' </summary>
    Private Sub MoveToWaferButton_Click(ByVal putposition As Enums.Position, ByVal elevator As Enums.Drive, ByVal wafernumber As Integer)
        'Move the T drive out of the way
        If Retract_Before_Move = True Then
            ' T is homed only when its HC variable reads as something other than "0". The retract
            ' flag is cleared in either case, so repeated moves to the same slot skip this check.
            If Not comm.readStringVariable(Enums.Drive.T, "HC") = "0" Then
                ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, True)
            End If
            Retract_Before_Move = False
        End If


        Try
            ' DOWN selects the put height and any other position selects the get height. Both
            ' heights are looked up for the current cassette, alt settings index and inverted
            ' choice, then sent as an elevator offset.
            If putposition = Enums.Position.DOWN Then
                ctl.moveDrivetoOffset(elevator, configs.getWaferPutHeight(wafernumber, configs.CurrentCassette, configs.altSettingsIndex, CurrentlyUsingInvertedPosition), False)
            Else
                ctl.moveDrivetoOffset(elevator, configs.getWaferGetHeight(wafernumber, configs.CurrentCassette, configs.altSettingsIndex, CurrentlyUsingInvertedPosition), False)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub ExitSetupButton_Click()
        Try
            ' The And operator here does not short-circuit, so both conditions are always
            ' evaluated. The checkbox is raised as checked only when the system is connected and T
            ' is among the valid drives.
            If configs.ValidDriveNames.Length > 0 And configs.Connected Then
                If configs.ValidDriveNames.Contains(Enums.Drive.T) Then
                    RaiseEvent SetMotorEnabledCheckbox(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the form's thread while the command thread may be busy. Clearing the queue first
    ''' stops any waiting command from starting; the cancel flag ends a running cycle at its next
    ''' check; then every motor is told to stop.
    ''' </summary>
    Public Sub StopButton_Click()
        Try
            CommandQueue.Clear()
            TheMasterStatus.cancelled = True
            ctl.StopAllMotors()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike StopButton_Click, this only sets the cancel flag. Queued commands stay in the queue
    ''' and the motors are not stopped directly.
    ''' </summary>
    Public Sub StopCycle()
        TheMasterStatus.cancelled = True
    End Sub


    Public Sub SaveSettingsButton_Click()
        Try
            configs.save()
            MessageBox.Show("Settings Saved!")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'Move the cassette T drive out of the way (Need a function to do this in cassette mode, Elevator+T mode,  elevator + T + expanded mode)
    Private Sub MoveCassetteTButton_Click(ByVal pos As Enums.Position)
        ' The elevator is first brought down to slot 1's get height, using normal orientation and
        ' the current cassette and alt settings. For example, with that height at 20000 counts and
        ' POS reading 35000, E moves to 20000; at 15000 it stays put. If this step fails, the
        ' method leaves without moving T.
        Dim e As Enums.Drive = Enums.Drive.E
        Try
            If comm.readDoubleVariable(e, "POS") > configs.getWaferGetHeight(1, configs.CurrentCassette, configs.altSettingsIndex, False) Then
                ctl.moveDrivetoOffset(e, configs.getWaferGetHeight(1, configs.CurrentCassette, configs.altSettingsIndex, False), False)
            End If
        Catch ex As Exception
            MessageBox.Show("Error moving elevator out of the way: " & ex.Message)
            Exit Sub
        End Try


        'Move the cassette T drive
        MoveMotorToPosition(Enums.Drive.T, pos)
    End Sub

    ''' <summary>
    ''' The interlock list is built first, without reading IO. Both threads are then started, and
    ''' FormLoaded is set last, so commands queued before this point are ignored. Threads created
    ''' this way are foreground threads, so they keep the process alive until shutdown stops them.
    ''' </summary>
    Public Sub SetupForm_Load()
        updatePositionInterlockDescriptionStrings(False)
        'Starting threads to check IO conditions and get the side-sensors, as well as the cassette size condition

        Dim CheckContinuouslyThread As New Threading.Thread(AddressOf checkContinuouslyLoop)
        CheckContinuouslyThread.Start()

        Dim CommandThread As New Threading.Thread(AddressOf executeCommandsUntilKilled)
        CommandThread.Start()

        FormLoaded = True
    End Sub

    ''' <summary>
    ''' The flag is passed on as given: runThreadedCommand uses 0 and executeCommands uses 1. F
    ''' counts as flipped up only when its last issued move was MACRO.
    ''' </summary>
    Public Sub EnableControls(ByVal flag As Long)
        Dim flipup As Boolean = False
        If ctl.LastIssuedMoves(Enums.Drive.F) = Enums.Position.MACRO Then
            flipup = True
        End If
        RaiseEvent SetControlsEnabled(flag, ctl.LastIssuedMoves(Enums.Drive.T), ctl.LastIssuedMoves(Enums.Drive.R), flipup)
    End Sub

    'Stop the loop that collects IO values and the cassette size
    Public Sub shutdown()
        ' Blocks the caller, polling every 100 ms, until both worker threads report that they have
        ' exited. The command thread first drains whatever is still queued, so a long queued
        ' action delays the return.
        Dim done As Boolean = False

        SyncLock shutdownLock
            shutdownRequested = True
        End SyncLock

        While Not done
            Threading.Thread.Sleep(100)
            SyncLock shutdownLock
                done = (CheckLoopShutdown And CommandThreadShutdown)
            End SyncLock
        End While
    End Sub

    ''' <summary>
    ''' Passing -1 as the selection makes updateSelectedInterlockInfo return at once, so only the
    ''' display and the interlock list are refreshed, and no IO is read.
    ''' </summary>
    Public Sub UpdateSettings()
        RaiseEvent UpdateDisplayedSettings()
        updatePositionInterlockDescriptionStrings(-1, False)
    End Sub

    ''' <summary>
    ''' Controls are disabled at enqueue time and re-enabled only by executeCommands once the queue
    ''' is empty. Requests made before SetupForm_Load are dropped silently.
    ''' </summary>
    Public Sub runThreadedCommand(command As Enums.ThreadedCommand, slot As Integer, d As Enums.Drive, p As Enums.Position, someString As String)
        If FormLoaded Then
            EnableControls(0)
            CommandQueue.Enqueue(New commandParams(command, slot, d, p, someString))
        End If
    End Sub

    ''' <summary>
    ''' One call drains the whole queue. Commands run in order, each followed by
    ''' updateStatusResults. An exception is shown and its stack trace logged, then the next command
    ''' runs. Controls are re-enabled once, after the queue is found empty, and only if at least one
    ''' command ran.
    ''' </summary>
    Private Sub executeCommands()
        Dim done As Boolean = False
        Dim didSomeThing As Boolean = False
        While Not done
            done = True
            ' The check and the Dequeue hold the queue's lock together, so a Stop that clears the
            ' queue in between cannot leave the Dequeue with an empty queue.
            Dim Cp As commandParams = Nothing
            SyncLock CommandQueue.SyncRoot
                ' A Stop that clears the queue between two commands makes Cp stay Nothing, which
                ' ends this drain.
                If CommandQueue.Count > 0 Then Cp = CommandQueue.Dequeue
            End SyncLock
            If Cp IsNot Nothing Then
                done = False
                didSomeThing = True
                Try

                    Select Case Cp.command
                        Case Enums.ThreadedCommand.MotorEnabledCheckBox_CheckedChanged
                            MotorEnabledCheckBox_CheckedChanged(Cp.slot)
                        Case Enums.ThreadedCommand.MoveMotorToPosition
                            MoveMotorToPosition(Cp.d, Cp.p)
                        Case Enums.ThreadedCommand.MovePositionsCycle
                            ' For example, "HOME,CASSETTE" becomes a two-element position array. A
                            ' name that is not a Position member makes Enum.Parse throw, and that
                            ' is reported by the catch below.
                            Dim StringSplits() As String = Cp.someString.Split(",")
                            Dim PosArray(StringSplits.Count - 1) As Enums.Position
                            For i As Integer = 0 To StringSplits.Count - 1
                                PosArray(i) = [Enum].Parse(GetType(Enums.Position), StringSplits(i))
                            Next
                            MovePositionsCycle(Cp.d, PosArray)

                        Case Enums.ThreadedCommand.InitializeDrive
                            InitializeDrive(Cp.d)
                        Case Enums.ThreadedCommand.InitializeSystemButton_Click
                            InitializeSystemButton_Click()
                        Case Enums.ThreadedCommand.InitializeAllIOs
                            comm.setupAllIOs()
                        Case Enums.ThreadedCommand.PickUpMacro
                            PickUpMacro()
                        Case Enums.ThreadedCommand.PutDownMacro
                            ' A position of UP is the True value for the 180-degree flip; any
                            ' other position means no flip.
                            PutDownMacro(Cp.p = Enums.Position.UP)
                        Case Enums.ThreadedCommand.testMapperButton_Click
                            testMapperButton_Click()
                        Case Enums.ThreadedCommand.GetStageButton_Click
                            GetStageButton_Click()
                        Case Enums.ThreadedCommand.PutStageButton_Click
                            PutStageButton_Click()
                        Case Enums.ThreadedCommand.GetMacroButton_Click
                            GetMacroButton_Click(Cp.p)
                        Case Enums.ThreadedCommand.PutMacroButton_Click
                            PutMacroButton_Click(Cp.p)
                        Case Enums.ThreadedCommand.GetCassetteButton_Click
                            ' Only the exact text "Inverted" selects the inverted heights; any
                            ' other string, including an empty one, means normal orientation.
                            GetCassetteButton_Click(Cp.slot, Cp.someString = "Inverted")
                        Case Enums.ThreadedCommand.PutWaferCassetteButton_Click
                            PutWaferCassetteButton_Click(Cp.slot, Cp.someString = "Inverted")
                        Case Enums.ThreadedCommand.MoveToWaferButton_Click
                            MoveToWaferButton_Click(Cp.p, Cp.d, Cp.slot)
                        Case Enums.ThreadedCommand.MoveCassetteTButton_Click
                            MoveCassetteTButton_Click(Cp.p)
                        Case Enums.ThreadedCommand.slewDirectionsCycle
                            slewDirectionsCycle(Cp.d, Cp.slot)
                        Case Enums.ThreadedCommand.EnableMacroJoystickButton_Click
                            EnableMacroJoystickButton_Click(Cp.p = Enums.Position.UP)
                        Case Enums.ThreadedCommand.MoveInterpolateCassetteButton_Click
                            MoveInterpolateCassetteButton_Click(Cp.slot)

                    End Select
                    ' Raised even after actions that reset or never touch TheMasterStatus, so the
                    ' form may receive the status left by an earlier cycle.
                    RaiseEvent updateStatusResults(TheMasterStatus)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    logs.log(ex.StackTrace, "ConfigHelper", Enums.LogPriority.DEBUG)
                End Try
            End If
        End While
        ' Controls stay disabled if the drain found nothing to run, which leaves them as
        ' runThreadedCommand set them.
        If didSomeThing Then
            EnableControls(1)
        End If
    End Sub

    ''' <summary>
    ''' Body of the command thread. It drains the queue, sleeps 10 ms and checks for shutdown. On
    ''' shutdown it waits a further 50 ms and exits only if the queue is empty; otherwise it loops
    ''' to run the late arrivals.
    ''' </summary>
    Private Sub executeCommandsUntilKilled()
        CommandThreadShutdown = False
        Dim shouldShutdown As Boolean = False

        While Not shouldShutdown

            executeCommands()
            Threading.Thread.Sleep(10)
            SyncLock shutdownLock
                shouldShutdown = shutdownRequested
            End SyncLock
            If shouldShutdown Then
                Threading.Thread.Sleep(50)
                shouldShutdown = CommandQueue.Count < 1
            End If
        End While
        CommandThreadShutdown = True
    End Sub

    '   Subroutine to update a Drive's home position (obtained from a drive's corresponding textbox)
    Public Sub setDriveMovePosition(ByVal d As Enums.Drive, ByVal p As Enums.Position, ByVal Numbers As NumericUpDown)
        Try
            ' The display value times the drive's MOTORPITCH scale factor gives stored counts, e.g.
            ' 2.5 × 4000 = 10000. Assigning the Double to Integer rounds to the nearest whole
            ' count. T is stored with the opposite sign, so 10000 is saved as -10000.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(d, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(Numbers.Value)
            If d = Enums.Drive.T Then
                Value = Value * -1  'THIS IS HARDCODED!
            End If
            ' The change is worked out from the value stored before the overwrite. For example, if
            ' -9000 was stored and the new value is -10000, delta is -1000.
            Dim delta As Integer = Value - Integer.Parse(configs.DriveMovePositions(d, p))

            Dim v As String = Value.ToString
            configs.DriveMovePositions(d, p) = v

            'Update all pre-determined positions mapped to this position as well.
            If Not configs.DrivePositionAlias(d, p) Is Nothing Then
                ' Every alias of this position gets the same count string, so they always end up
                ' equal to the edited position.
                For Each theP As Enums.Position In configs.DrivePositionAlias(d, p)
                    configs.DriveMovePositions(d, theP) = v
                Next
            End If


            ' Moves follow an edit only when the drive was last sent to this very position, and
            ' never for F.
            If ctl.LastIssuedMoves(d) = p And Not d = Enums.Drive.F Then
                ' The S drive is sent "MA" with the new count only when the change is smaller than
                ' one MOTORPITCH unit. Larger changes to S neither move the drive nor clear its
                ' last issued move.
                If d = Enums.Drive.S Then
                    'We don't need to move the S drive if it's close already.  We can end up in an endless loop otherwise.
                    If Math.Abs(delta) < Integer.Parse(configs.DriveVariables(Enums.Drive.S, Enums.DriveVariable.MOTORPITCH)) Then
                        comm.SendCommand(Enums.Drive.S, "MA " & v, 100)
                    End If
                ElseIf Math.Abs(Value / delta) > 5 Then
                    'Threshold for consideration of message, to prevent rapid movement (e.g. by scrolling) from causing repeated moves.
                    'Only saves if we've changed it by factor of more than five.
                    logs.log("Automatically moving to newly configured position: drive " & d.ToString() & ", position " & p.ToString(), "Controller", Enums.LogPriority.NORMAL)
                    runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, d, p, "")
                Else
                    ' Setting -1 stops this drive from matching any position, so later edits cause
                    ' no automatic moves until a new move is issued to it.
                    ctl.LastIssuedMoves(d) = -1
                End If
            End If
            Numbers.BackColor = Color.White
        Catch ex As Exception
            ' A red background marks any failure, such as a MOTORPITCH that will not parse or a
            ' stored position that is not an integer. Steps that ran before the failure keep their
            ' effect.
            Numbers.BackColor = Color.Red
        End Try

    End Sub

    '   Subroutine to display a Drive's move position, obtained from the corresponding TextBox.
    Public Sub initializeDriveMovePosition(ByVal d As Enums.Drive, ByVal p As Enums.Position, ByVal Numbers As NumericUpDown)
        ' Does the reverse of setDriveMovePosition. For example, -10000 counts on T becomes 10000
        ' and then 10000 / 4000 = 2.5. A result outside the control's Minimum and Maximum makes
        ' the assignment throw, which turns the box red.
        Try
            Dim Value As Integer = Integer.Parse(configs.DriveMovePositions(d, p))
            If d = Enums.Drive.T Then
                Value = Value * -1 'THIS IS HARDCODED!
            End If

            Numbers.Value = Value / Double.Parse(configs.DriveVariables(d, Enums.DriveVariable.MOTORPITCH))
            Numbers.BackColor = Color.White
        Catch ex As Exception
            Numbers.BackColor = Color.Red
        End Try

    End Sub

    '   Subroutine to change Wafer spacing if selected numbers if the user changes them
    Public Sub WaferSpacingNumbers_ValueChanged(ByVal WaferSpacingNumbers As NumericUpDown)
        Try
            ' Elevator-related heights and speeds all use the E drive's scale factor, the same
            ' one UpdateWaferHeight divides by, so values round-trip. Each value is stored
            ' for the current cassette and alt settings index only.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(WaferSpacingNumbers.Value)
            ' Each value is stored per cassette and then per alt settings index. The displayed
            ' height is refreshed because the stored get and put heights are looked up from the
            ' configuration.
            configs.ElevatorWaferSpacing(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            UpdateWaferHeight()
            WaferSpacingNumbers.BackColor = Color.White
        Catch ex As Exception
            WaferSpacingNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change Elevator stroke if selected numbers if the user changes them
    Public Sub StrokeNumbers_ValueChanged(ByVal StrokeNumbers As NumericUpDown)
        Try
            ' Same E-scale conversion as the wafer spacing. The result goes into the
            ' normal-orientation stroke table.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(StrokeNumbers.Value)
            configs.ElevatorStroke(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            UpdateWaferHeight()
            StrokeNumbers.BackColor = Color.White
        Catch ex As Exception
            StrokeNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the Wafer 1st Z-axis offset if the user changes them
    Public Sub Wafer1ZNumbers_ValueChanged(ByVal Wafer1ZNumbers As NumericUpDown)
        Try
            ' Same E-scale conversion; the result is the first wafer's height for normal
            ' orientation.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(Wafer1ZNumbers.Value)
            configs.ElevatorFirstWafer(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            UpdateWaferHeight()
            Wafer1ZNumbers.BackColor = Color.White
        Catch ex As Exception
            Wafer1ZNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change Elevator stroke if selected numbers if the user changes them
    Public Sub InvertedStrokeNumbers_ValueChanged(ByVal InvertedStrokeNumbers As NumericUpDown)
        Try
            ' Inverted-orientation counterpart of the stroke. getWaferGetHeight and
            ' getWaferPutHeight receive CurrentlyUsingInvertedPosition, and UpdateWaferHeight
            ' passes that same flag.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(InvertedStrokeNumbers.Value)
            configs.ElevatorInvertedStroke(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            UpdateWaferHeight()
            InvertedStrokeNumbers.BackColor = Color.White
        Catch ex As Exception
            InvertedStrokeNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the Wafer 1st Z-axis offset if the user changes them
    Public Sub InvertedWafer1ZNumbers_ValueChanged(ByVal InvertedWafer1ZNumbers As NumericUpDown)
        Try
            ' Inverted-orientation counterpart of the first wafer height, converted with the E
            ' factor like the others.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(InvertedWafer1ZNumbers.Value)
            configs.ElevatorInvertedFirstWafer(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            UpdateWaferHeight()
            InvertedWafer1ZNumbers.BackColor = Color.White
        Catch ex As Exception
            InvertedWafer1ZNumbers.BackColor = Color.Red
        End Try
    End Sub


    '   Subroutine to change the R Drive starting position if the user changes them
    Public Sub InterpolateStartRNumbers_ValueChanged(ByVal InterpolateStartRNumbers As NumericUpDown)
        Try
            ' Both R interpolation limits use the R drive's factor, and both T limits use the T
            ' drive's factor.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.R, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(InterpolateStartRNumbers.Value)
            ' No height refresh follows, because these limits are used only by
            ' getInterpolatedPosition when MoveInterpolateCassetteButton_Click runs.
            configs.InterpolateRStart(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            InterpolateStartRNumbers.BackColor = Color.White
        Catch ex As Exception
            InterpolateStartRNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the T Drive starting position if the user changes them
    Public Sub InterpolateStartTNumbers_ValueChanged(ByVal InterpolateStartTNumbers As NumericUpDown)
        Try
            ' Unlike setDriveMovePosition, this T value is not negated, so it keeps the sign of
            ' the entered number.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.T, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(InterpolateStartTNumbers.Value)
            configs.InterpolateTStart(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            InterpolateStartTNumbers.BackColor = Color.White
        Catch ex As Exception
            InterpolateStartTNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the R Drive ending position if the user changes them
    Public Sub InterpolateEndRNumbers_ValueChanged(ByVal InterpolateEndRNumbers As NumericUpDown)
        Try
            ' The R end limit, stored per cassette and alt settings index like the start limit.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.R, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(InterpolateEndRNumbers.Value)
            configs.InterpolateREnd(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            InterpolateEndRNumbers.BackColor = Color.White
        Catch ex As Exception
            InterpolateEndRNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the T Drive ending position if the user changes them
    Public Sub InterpolateEndTNumbers_ValueChanged(ByVal InterpolateEndTNumbers As NumericUpDown)
        Try
            ' The T end limit, also stored without negation.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.T, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(InterpolateEndTNumbers.Value)
            configs.InterpolateTEnd(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            InterpolateEndTNumbers.BackColor = Color.White
        Catch ex As Exception
            InterpolateEndTNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the slot selected for the starting position if the user changes them
    Public Sub InterpolateStartSlotNumberBox_ValueChanged(ByVal InterpolateStartSlotNumberBox As NumericUpDown)
        Try
            ' Slot numbers are stored as entered, with no drive scaling.
            configs.InterpolateSlotStart(configs.CurrentCassette)(configs.altSettingsIndex) = Convert.ToInt32(InterpolateStartSlotNumberBox.Value)
            InterpolateStartSlotNumberBox.BackColor = Color.White
        Catch ex As Exception
            InterpolateStartSlotNumberBox.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the slot selected for the ending position if the user changes them
    Public Sub InterpolateEndSlotNumberBox_ValueChanged(ByVal InterpolateEndSlotNumberBox As NumericUpDown)
        Try
            ' Paired with the start slot; the two slots and the two R and T limits are the inputs
            ' for getInterpolatedPosition.
            configs.InterpolateSlotEnd(configs.CurrentCassette)(configs.altSettingsIndex) = Convert.ToInt32(InterpolateEndSlotNumberBox.Value)
            InterpolateEndSlotNumberBox.BackColor = Color.White
        Catch ex As Exception
            InterpolateEndSlotNumberBox.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the status checkbox & current interpolation position if the user changes it
    Public Sub InterpolateEnableCheckBox_CheckedChanged(ByVal InterpolateEnableCheckBox As CheckBox)
        ' Nothing is stored while the cassette is unknown (-1). The write and the settings refresh
        ' happen only on a real change, so a refresh that sets the box to its stored value does no
        ' further work.
        If configs.CurrentCassette > -1 Then
            If Not configs.InterpolateEnable(configs.CurrentCassette)(configs.altSettingsIndex) = InterpolateEnableCheckBox.Checked Then
                configs.InterpolateEnable(configs.CurrentCassette)(configs.altSettingsIndex) = InterpolateEnableCheckBox.Checked
                UpdateSettings()
            End If
        End If
    End Sub

    '   Moves the Cassette to the current wafer position specified by the user in Wafer Number Combo Box.
    Private Sub MoveInterpolateCassetteButton_Click(ByVal slot As Integer)
        ' Steps run in a fixed order and the first failure skips the rest: T goes home, U goes UP,
        ' E goes to the slot's get height, then R and T go to positions interpolated for that
        ' slot. The interpolated counts are passed as text alternate positions under the CASSETTE
        ' position.
        Try
            ctl.MoveDrive(Enums.Drive.T, Enums.Position.HOME, False, True)
            ctl.MoveDrive(Enums.Drive.U, Enums.Position.UP, False, True)
            ctl.moveDrivetoOffset(Enums.Drive.E, configs.getWaferGetHeight(slot, configs.CurrentCassette, configs.altSettingsIndex, CurrentlyUsingInvertedPosition), False)


            ctl.MoveDrivetoAltPos(Enums.Drive.R, Enums.Position.CASSETTE, configs.getInterpolatedPosition(slot, Enums.Drive.R, configs.CurrentCassette, configs.altSettingsIndex).ToString, False)
            ctl.MoveDrivetoAltPos(Enums.Drive.T, Enums.Position.CASSETTE, configs.getInterpolatedPosition(slot, Enums.Drive.T, configs.CurrentCassette, configs.altSettingsIndex).ToString, False)

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    '   Subroutine to change the Delays for the End Effector Vacuum Sensor if the user modifies them
    Public Sub EndEffectorVacuumDelayTextBox_TextChanged(ByVal EndEffectorVacuumDelayTextBox As TextBox)
        Try
            ' This is the delay in milliseconds that updateVacuumStateLabelAfterDelay sleeps
            ' before reading.
            configs.VacCheckDelays(Enums.Vac.End_effector) = Integer.Parse(EndEffectorVacuumDelayTextBox.Text)
            EndEffectorVacuumDelayTextBox.BackColor = Color.White
        Catch ex As Exception
            EndEffectorVacuumDelayTextBox.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the Delays for the Stage Vacuum Sensor if the user modifies them
    Public Sub StageVacuumDelayTextBox_TextChanged(ByVal StageVacuumDelayTextBox As TextBox)
        Try
            ' The stage counterpart of the end effector delay; text that is not an integer turns
            ' the box red and leaves the old delay in place.
            configs.VacCheckDelays(Enums.Vac.Stage) = Integer.Parse(StageVacuumDelayTextBox.Text)
            StageVacuumDelayTextBox.BackColor = Color.White
        Catch ex As Exception
            StageVacuumDelayTextBox.BackColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's thread and is not queued. Controls are disabled while the drive
    ''' variables are sent, and re-enabled afterwards whether or not the send failed, because the
    ''' catch does not rethrow.
    ''' </summary>
    Public Sub MotorSettings_NeedToSave(ByVal motor As Enums.Drive)
        EnableControls(0)
        Try
            comm.setDriveVariables(motor)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        EnableControls(1)
    End Sub

    Public Sub RobotPortComboBox_SelectedIndexChanged(ByVal RobotPortComboBox As ComboBox)
        ' The selected item is stored as is; nothing is reconnected here.
        configs.comport = RobotPortComboBox.SelectedItem
    End Sub

    ''' <summary>
    ''' The height shown is counts divided by the E MOTORPITCH and rounded to 4 decimals; for
    ''' example, 10000 / 4000 shows "2.5". It follows the selected slot, the get or put choice and
    ''' the inverted choice.
    ''' </summary>
    Public Sub UpdateWaferHeight()
        Dim Height As Integer
        ' A cassette of -1 has not been read yet, so there is no height to show.
        If configs.CurrentCassette < 0 Then Exit Sub
        If CurrentlyUsingGetPosition Then
            Height = configs.getWaferGetHeight(currentlySelectedWaferSlot, configs.CurrentCassette, configs.altSettingsIndex, CurrentlyUsingInvertedPosition)
        Else
            Height = configs.getWaferPutHeight(currentlySelectedWaferSlot, configs.CurrentCassette, configs.altSettingsIndex, CurrentlyUsingInvertedPosition)
        End If
        RaiseEvent UpdateDisplayedWaferHeight((Math.Round(Height / CDbl(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)), 4)).ToString)
    End Sub

    'A subroutine that toggles the status of a one of the Stage's vacuum solenoids.
    'Text of the button dictates the State of the system, either turning ON or OFF the desired solenoid
    Public Sub toggleVac(ByVal valve As Enums.Vac, ByVal theButton As Button)
        ' The button's text serves as the valve state. Only the exact "<valve> Vac Now Off" text
        ' switches the output on (1); any other text switches it off (0). The sensor labels then
        ' refresh after each valve's delay.
        Try

            If theButton.Text = valve.ToString() & " Vac Now Off" Then
                comm.SetVacuum(valve, 1)
                theButton.Text = valve.ToString() & " Vac Now On"
            Else
                comm.SetVacuum(valve, 0)
                theButton.Text = valve.ToString() & " Vac Now Off"
            End If
            updateVacuumStateLabels()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'A subroutine that verifies the current status of a one of the Stage's vacuum solenoids, and updates their Stage vacuum status labels accordingly
    Public Sub verifyVac(ByVal valve As Enums.Vac, ByVal theButton As Button)
        Try

            ' The button text is set from the actual output state, so the next toggleVac press
            ' goes the right way even if the text had been wrong.
            If comm.VerifyVacuumOutput(valve) Then
                theButton.Text = valve.ToString() & " Vac Now On"
            Else
                theButton.Text = valve.ToString() & " Vac Now Off"
            End If
            updateVacuumStateLabels()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '   Subroutine to change the Start Height of Wafer Mapper if the user changes them
    Public Sub MapperStartNumbers_ValueChanged(ByVal MapperStartNumbers As NumericUpDown)
        Try
            ' The mapper settings all use the E scale factor and, unlike the elevator heights, do
            ' not refresh the displayed wafer height.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(MapperStartNumbers.Value)
            configs.MapperStartHeight(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            MapperStartNumbers.BackColor = Color.White
        Catch ex As Exception
            MapperStartNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the End Height of Wafer Mapper if the user changes them
    Public Sub MapperEndNumbers_ValueChanged(ByVal MapperEndNumbers As NumericUpDown)
        Try
            ' The end of the mapper scan, in E counts, for the current cassette and alt settings
            ' index.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(MapperEndNumbers.Value)
            configs.MapperEndHeight(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            MapperEndNumbers.BackColor = Color.White
        Catch ex As Exception
            MapperEndNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the first wafer location if the user changes it
    Public Sub MapperFirstWaferNumbers_ValueChanged(ByVal MapperFirstWaferNumbers As NumericUpDown)

        Try
            ' The mapper's first-wafer height is kept apart from ElevatorFirstWafer; both are
            ' stored for the current cassette and alt settings index.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(MapperFirstWaferNumbers.Value)
            configs.MapperFirstWafer(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            MapperFirstWaferNumbers.BackColor = Color.White
        Catch ex As Exception
            MapperFirstWaferNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the Wafer Slot Error Margin if the user changes it
    Public Sub MapperMarginNumbers_ValueChanged(ByVal MapperMarginNumbers As NumericUpDown)
        Try
            ' The error margin is converted to E counts like a height, so a margin of 0.1 with a
            ' factor of 4000 stores 400.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(MapperMarginNumbers.Value)
            configs.MapperErrorMargin(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            MapperMarginNumbers.BackColor = Color.White
        Catch ex As Exception
            MapperMarginNumbers.BackColor = Color.Red
        End Try
    End Sub

    '   Subroutine to change the Mapper speed if the user changes it
    Public Sub MapperSpeedNumbers_ValueChanged(ByVal MapperSpeedNumbers As NumericUpDown)
        Try
            ' The speed is scaled by the same E factor as the positions, so a speed of 2 with a
            ' factor of 4000 stores 8000.
            Dim Value As Integer = Double.Parse(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH)) * Convert.ToDouble(MapperSpeedNumbers.Value)
            configs.MapperSpeed(configs.CurrentCassette)(configs.altSettingsIndex) = Value
            MapperSpeedNumbers.BackColor = Color.White
        Catch ex As Exception
            MapperSpeedNumbers.BackColor = Color.Red
        End Try
    End Sub

    Public Sub ToggleEleControls(ByVal Var As Boolean)
        ' The form decides what enabling or disabling the elevator controls means; this method
        ' only raises the event.
        RaiseEvent ToggleElevatorControls(Var)
    End Sub

    'Background thread that continuously checks IO conditions and cassette size
    Private Sub checkContinuouslyLoop()
        ' Body of the polling thread. One pass takes about 200 ms when the cassette is checked and
        ' about 150 ms when it is not, plus the time taken by the reads and handlers. Shutdown is
        ' checked only at the end of a pass.
        Dim done As Boolean = False

        SyncLock shutdownLock
            CheckLoopShutdown = False
        End SyncLock

        While Not done

            'Special handling for cassette size, which involves checking an individual value and updating its display, as well as the alt settings
            If CheckCassette Then
                Dim size As Enums.CassetteSwitch = comm.getCassetteSizeSwitch()
                ' Not binds more loosely than =, so this fires when the switch differs from either
                ' the current or the expected cassette. Both are then set to the switch value, and
                ' the display, height and settings are refreshed from this thread.
                If Not size = configs.CurrentCassette Or Not size = configs.ExpectedCassette Then
                    configs.CurrentCassette = size
                    configs.ExpectedCassette = size
                    RaiseEvent UpdateCassetteSize()
                    UpdateWaferHeight()
                    UpdateSettings()
                End If
                Threading.Thread.Sleep(50)
            End If

            'Go through each IO and set its condition if we have it.
            RaiseEvent timeForIORead()

            Threading.Thread.Sleep(150)
            SyncLock shutdownLock
                done = shutdownRequested
            End SyncLock
        End While
        SyncLock shutdownLock
            CheckLoopShutdown = True
        End SyncLock
    End Sub

    ''' <summary>
    ''' One ReadIO call reads every listed IO. labels, labelPrefixes and the results are paired by
    ''' index, so all three must be in the same order. Any exception is swallowed, and labels
    ''' written before the failure keep their new text.
    ''' </summary>
    Public Sub TestLynxIOContinuous(ByVal ios() As Enums.IOLocation, ByVal labels() As Label, ByVal labelPrefixes() As String)


        Try
            Dim igs() As Integer
            igs = comm.ReadIO(ios)
            For i As Integer = 0 To labels.Count - 1
                labels(i).Text = labelPrefixes(i) & igs(i).ToString
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ElevatorUpButton_Click()
        ToggleEleControls(False)
        Try

            ' Starts a continuous slew at the stored test speed. The elevator controls stay
            ' disabled until ElevatorStopButton_Click re-enables them, even when this call fails.
            ctl.SlewDrive(Enums.Drive.E, Integer.Parse(configs.ElevatorTestSlewSpeed))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the whole position list until an error, pause or cancel. For example,
    ''' "HOME,CASSETTE" alternates between those two positions until Stop is pressed. Setting i to
    ''' Count skips the rest of the list, and the While condition then ends the cycle. An exception
    ''' is stored in the status instead of being shown.
    ''' </summary>
    Private Sub MovePositionsCycle(ByVal d As Enums.Drive, ByVal positions() As Enums.Position)
        TheMasterStatus.reset()
        While (Not (TheMasterStatus.hadError Or TheMasterStatus.checkForPauseOrCancellation))
            Try

                For i As Integer = 0 To positions.Count - 1
                    ctl.MoveDrive(d, positions(i), False, False)
                    If TheMasterStatus.checkForPauseOrCancellation Then  'Stop on pause request
                        i = positions.Count
                    End If
                Next

            Catch ex As Exception
                TheMasterStatus.hadError = True
                TheMasterStatus.errorString = ex.Message
            End Try
        End While
    End Sub

    '   Subroutine to slew a Drive in both directions over a designated number of times
    Private Sub slewDirectionsCycle(ByVal d As Enums.Drive, ByVal count As Integer)
        ' For i = 0 To count runs count + 1 round trips, so a count of 3 gives 4. Each trip slews
        ' forward at the elevator test speed, polls MVG every 50 ms until it is no longer "TRUE",
        ' then does the same in reverse. setDriveVariables sits outside the Try, so its failure
        ' reaches executeCommands.
        TheMasterStatus.reset()
        comm.setDriveVariables(d)

        Try
            For i As Integer = 0 To count

                ctl.SlewDrive(d, (Integer.Parse(configs.ElevatorTestSlewSpeed)))
                If TheMasterStatus.checkForPauseOrCancellation Then  'Stop on pause request
                    i = count
                Else
                    While comm.readStringVariable(d, "MVG") = "TRUE"
                        Threading.Thread.Sleep(50)
                        If TheMasterStatus.checkForPauseOrCancellation Then
                            Exit While
                        End If
                    End While
                End If

                If TheMasterStatus.checkForPauseOrCancellation Then  'Stop on pause request
                    i = count
                Else
                    ' The reverse speed is made by putting "-" in front of the stored text, for
                    ' example "6000" becomes -6000.
                    ctl.SlewDrive(d, (Integer.Parse("-" & configs.ElevatorTestSlewSpeed)))
                    While comm.readStringVariable(d, "MVG") = "TRUE"
                        Threading.Thread.Sleep(50)
                        If TheMasterStatus.checkForPauseOrCancellation Then
                            Exit While
                        End If
                    End While
                End If


            Next
        Catch ex As Exception
            TheMasterStatus.hadError = True
            TheMasterStatus.errorString = ex.Message
        End Try
    End Sub

    '   Initializes a Drive
    Private Sub InitializeDrive(ByVal d As Enums.Drive)

        ' The configured variables are sent to the drive before homing, so homing uses the current
        ' settings.
        Try
            comm.setDriveVariables(d)
            ctl.homeDrive(d)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '   Pauses the Elevator
    Public Sub ElevatorStopButton_Click()
        ' Stops only E, then re-enables the elevator controls that the up and down slews disabled;
        ' they are re-enabled even if the stop fails.
        ToggleEleControls(False)
        Try

            ctl.StopDrive(Enums.Drive.E)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ToggleEleControls(True)
    End Sub

    '   Slews Elevator down
    Public Sub ElevatorDownButton_Click()
        ToggleEleControls(False)
        Try

            ' The same test speed as ElevatorUpButton_Click, with the sign reversed by a "-"
            ' prefix.
            ctl.SlewDrive(Enums.Drive.E, "-" & configs.ElevatorTestSlewSpeed)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'Initialize the system!
    Private Sub InitializeSystemButton_Click()
        'First set each motor to the correct configuration, then initialize it.
        TheMasterStatus.reset()
        ' The shared status is reset just above and passed in, so StopCycle or Stop can cancel
        ' homing while it runs.
        Try
            fl.HomeLoader(TheMasterStatus)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'Visual representation of the Stage vacuum solenoid status. Green light means LynxIO reports an output of open.
    Public Sub updateVacuumStateLabels()

        ' Each valve whose sensor input belongs to a connected drive gets its own thread, so the
        ' caller is not held up by the delay. Valves whose drive is not connected are skipped, and
        ' their labels are not refreshed.
        For Each Vlve As Enums.Vac In [Enum].GetValues(GetType(Enums.Vac))
            If configs.ValidDriveNames.Contains(Configuration.IODrive(configs.VacInputs(Vlve))) Then
                Dim tThread As New Threading.Thread(AddressOf updateVacuumStateLabelAfterDelay)
                tThread.Start(Vlve)
            End If
        Next

    End Sub

    'Visual representation of the Stage vacuum solenoid status. Green light means LynxIO reports an output of open.
    Public Sub updateVacuumStateLabelAfterDelay(ByVal valve As Enums.Vac)
        ' Runs on its own thread: it sleeps for the valve's configured delay in milliseconds, then
        ' reads the sensor and raises the event from this thread.
        Try
            Threading.Thread.Sleep(configs.VacCheckDelays(valve))

            RaiseEvent UpdateVacuumStateLabel(valve, comm.ReadVacuum(valve))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Unlike the other macro actions, this one neither resets nor passes TheMasterStatus, so Stop
    ''' can end it only by halting the motors.
    ''' </summary>
    Private Sub PickUpMacro()

        Try
            ctl.MacroPickUpWafer()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The flip flag comes from the queued position being UP.
    ''' </summary>
    Private Sub PutDownMacro(ByVal flip180 As Boolean)
        TheMasterStatus.reset()

        Try
            ctl.MacroPutDownWafer(TheMasterStatus, flip180)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub TSlewSpeedTextBox_TextChanged(ByVal TSlewSpeedTextBox As TextBox)
        Try
            ' T uses the T drive's factor, and both F speeds use the F drive's factor. Results
            ' are stored unrounded as Double.
            configs.tSlewSpeed = Double.Parse(TSlewSpeedTextBox.Text) * Double.Parse(configs.DriveVariables(Enums.Drive.T, Enums.DriveVariable.MOTORPITCH))
            TSlewSpeedTextBox.BackColor = Color.White
        Catch ex As Exception
            TSlewSpeedTextBox.BackColor = Color.Red
        End Try
    End Sub

    Public Sub FSlowSlewSpeedTextBox_TextChanged(ByVal FSlowSlewSpeedTextBox As TextBox)
        Try
            ' The slow F speed entered as text; text that will not parse, or a factor that will
            ' not parse, turns the box red and keeps the old value.
            configs.fSlowSlewSpeed = Double.Parse(FSlowSlewSpeedTextBox.Text) * Double.Parse(configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.MOTORPITCH))
            FSlowSlewSpeedTextBox.BackColor = Color.White
        Catch ex As Exception
            FSlowSlewSpeedTextBox.BackColor = Color.Red
        End Try
    End Sub
    Public Sub FFastSlewSpeedTextBox_TextChanged(ByVal FFastSlewSpeedTextBox As TextBox)
        Try
            ' The fast F counterpart, converted and stored the same way.
            configs.fFastSlewSpeed = Double.Parse(FFastSlewSpeedTextBox.Text) * Double.Parse(configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.MOTORPITCH))
            FFastSlewSpeedTextBox.BackColor = Color.White
        Catch ex As Exception
            FFastSlewSpeedTextBox.BackColor = Color.Red
        End Try
    End Sub
    ''' <summary>
    ''' The list index is the alt settings number for the current cassette, and no selection (-1)
    ''' stores 0. On failure the alt settings go back to 0 and the selection is cleared. Controls,
    ''' height and settings are refreshed in every case.
    ''' </summary>
    Public Sub WaferSizeComboBox_SelectedIndexChanged(ByVal WaferSizeComboBox As ComboBox)
        Try
            If WaferSizeComboBox.SelectedIndex < 0 Then
                configs.CurrentAltSettings(configs.CurrentCassette) = 0
            Else
                configs.CurrentAltSettings(configs.CurrentCassette) = WaferSizeComboBox.SelectedIndex
            End If

            WaferSizeComboBox.ForeColor = Color.Black
        Catch ex As Exception
            configs.CurrentAltSettings(configs.CurrentCassette) = 0
            WaferSizeComboBox.SelectedIndex = -1
            WaferSizeComboBox.ForeColor = Color.Red
        End Try
        EnableControls(1)
        UpdateWaferHeight()
        UpdateSettings()
    End Sub
    Public Sub CassetteSizeLabelTextBox_TextChanged(ByVal CassetteSizeLabelTextBox As TextBox)
        ' While the cassette is unknown the box is disabled rather than written, and nothing here
        ' enables it again.
        If Not configs.CurrentCassette = -1 Then
            configs.ElevatorSizeLabel(configs.CurrentCassette)(configs.altSettingsIndex) = CassetteSizeLabelTextBox.Text
        Else
            CassetteSizeLabelTextBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' UNKNOWN is always listed; any other IO is listed only when its drive is among the valid
    ''' drives. No valid drives leaves the box empty. The wanted IO is then selected by its name.
    ''' </summary>
    Public Sub populateIOComboBox(ByVal theBox As ComboBox, ByVal toSelect As Enums.IOLocation)
        theBox.Items.Clear()
        If configs.ValidDriveNames.Length < 1 Then
            Exit Sub
        End If
        For Each Io As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
            If Not Io = Enums.IOLocation.UNKNOWN Then
                If configs.ValidDriveNames.Contains(Configuration.IODrive(Io)) Then
                    theBox.Items.Add(Io.ToString)
                End If
            Else
                theBox.Items.Add(Io.ToString)
            End If
        Next
        theBox.SelectedItem = toSelect.ToString
    End Sub

    Public Sub CassetteSwitchIOComboBox_SelectedIndexChanged(ByVal CassetteSwitchIOComboBox As ComboBox)
        ' Each IO combo handler parses the selected name back into an IOLocation. The names come
        ' from populateIOComboBox, so they match the enum members.
        configs.CassetteSwitchIO(Enums.CassetteSwitch.HBAR) = [Enum].Parse(GetType(Enums.IOLocation), CassetteSwitchIOComboBox.SelectedItem)
    End Sub
    Public Sub WaferSize3IOComboBox_SelectedIndexChanged(ByVal WaferSize3IOComboBox As ComboBox)
        configs.CassetteSwitchIO(Enums.CassetteSwitch.S_3) = [Enum].Parse(GetType(Enums.IOLocation), WaferSize3IOComboBox.SelectedItem)
    End Sub
    Public Sub WaferSize4IOComboBox_SelectedIndexChanged(ByVal WaferSize4IOComboBox As ComboBox)
        configs.CassetteSwitchIO(Enums.CassetteSwitch.S_4) = [Enum].Parse(GetType(Enums.IOLocation), WaferSize4IOComboBox.SelectedItem)
    End Sub
    Public Sub WaferSize5IOComboBox_SelectedIndexChanged(ByVal WaferSize5IOComboBox As ComboBox)
        configs.CassetteSwitchIO(Enums.CassetteSwitch.S_5) = [Enum].Parse(GetType(Enums.IOLocation), WaferSize5IOComboBox.SelectedItem)
    End Sub
    Public Sub WaferSize6IOComboBox_SelectedIndexChanged(ByVal WaferSize6IOComboBox As ComboBox)
        configs.CassetteSwitchIO(Enums.CassetteSwitch.S_6) = [Enum].Parse(GetType(Enums.IOLocation), WaferSize6IOComboBox.SelectedItem)
    End Sub
    Public Sub WaferSize8IOComboBox_SelectedIndexChanged(ByVal WaferSize8IOComboBox As ComboBox)
        configs.CassetteSwitchIO(Enums.CassetteSwitch.S_8) = [Enum].Parse(GetType(Enums.IOLocation), WaferSize8IOComboBox.SelectedItem)
    End Sub
    Public Sub StageVacSensorIOComboBox_SelectedIndexChanged(ByVal StageVacSensorIOComboBox As ComboBox)
        ' Sets the IO that updateVacuumStateLabels looks up to decide whether the stage valve's
        ' drive is connected.
        configs.VacInputs(Enums.Vac.Stage) = [Enum].Parse(GetType(Enums.IOLocation), StageVacSensorIOComboBox.SelectedItem)
    End Sub
    Public Sub EndEffectorVacSensorIOComboBox_SelectedIndexChanged(ByVal EndEffectorVacSensorIOComboBox As ComboBox)
        configs.VacInputs(Enums.Vac.End_effector) = [Enum].Parse(GetType(Enums.IOLocation), EndEffectorVacSensorIOComboBox.SelectedItem)
    End Sub
    Public Sub WaferMapperSensorIOComboBox_SelectedIndexChanged(ByVal WaferMapperSensorIOComboBox As ComboBox)
        ' The mapper sensor input and the mapper enable output are stored as separate IO
        ' locations.
        configs.mapper_sensor_io = [Enum].Parse(GetType(Enums.IOLocation), WaferMapperSensorIOComboBox.SelectedItem)
    End Sub
    Public Sub MapperEnableIOComboBox_SelectedIndexChanged(ByVal MapperEnableIOComboBox As ComboBox)
        configs.mapper_enable_io = [Enum].Parse(GetType(Enums.IOLocation), MapperEnableIOComboBox.SelectedItem)
    End Sub
    Public Sub StageVacSolenoidIOComboBox_SelectedIndexChanged(ByVal StageVacSolenoidIOComboBox As ComboBox)
        ' The solenoid outputs are set separately from the sensor inputs, one pair per valve.
        configs.VacOutputs(Enums.Vac.Stage) = [Enum].Parse(GetType(Enums.IOLocation), StageVacSolenoidIOComboBox.SelectedItem)
    End Sub
    Public Sub EndEffectorVacSolenoidIOComboBox_SelectedIndexChanged(ByVal EndEffectorVacSolenoidIOComboBox As ComboBox)
        configs.VacOutputs(Enums.Vac.End_effector) = [Enum].Parse(GetType(Enums.IOLocation), EndEffectorVacSolenoidIOComboBox.SelectedItem)
    End Sub
    Public Sub SystemVacSensorIOComboBox_SelectedIndexChanged(ByVal SystemVacSensorIOComboBox As ComboBox)
        ' The system vacuum sensor has no valve key and is stored as a single value.
        configs.SystemVacSensor = [Enum].Parse(GetType(Enums.IOLocation), SystemVacSensorIOComboBox.SelectedItem)
    End Sub

    ''' <summary>
    ''' The status is reset so the mapping can be cancelled. newMapperResults is raised with the
    ''' results string only after MapCassette returns without an exception.
    ''' </summary>
    Private Sub testMapperButton_Click()
        TheMasterStatus.reset()
        Dim results As String = ""
        Try
            fl.MapCassette(Enums.Drive.E, TheMasterStatus, results)
            RaiseEvent newMapperResults(results)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    'Flips the Robot's (T drive) hand over and then grabs a cassette by operating the T/U drives in a specific order of operations.
    'Then it sets the T drive speed correctly as not to hit the top when the macro raised.
    Private Sub GetStageButton_Click()
        ' As in the other get and put actions, the status is reset inside the Try and handed to
        ' the loader, so a Stop can cancel the transfer.
        Try
            TheMasterStatus.reset()
            fl.GetWaferStage(TheMasterStatus)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Flips the Robot's (T drive) hand over and then puts down a cassette by operating the T/U drives in a specific order of operations.
    'Then it sets the T drive speed correctly as not to hit the top when the macro raised.
    Private Sub PutStageButton_Click()
        ' The loader receives the freshly reset status, so a stop pressed during the put cancels
        ' it.
        Try
            TheMasterStatus.reset()
            fl.PutWaferStage(TheMasterStatus)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Moves the Cassette T drive to the cassette position and picks up the wafer from the variable slot wafer positions in the Elevator file.
    'Then it sets the T drive speed correctly as not to hit the top when the macro raised.
    Private Sub GetMacroButton_Click(ByVal pp As Enums.Position)

        Try
            TheMasterStatus.reset()
            ' A queued position of UP becomes a True flag for the loader; any other position
            ' becomes False.
            fl.GetWaferMacro(TheMasterStatus, pp = Enums.Position.UP)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'Moves the Cassette T drive to the cassette position and puts down the wafer from the variable slot wafer positions in the Elevator file.
    'Then it sets the T drive speed correctly as not to hit the top when the macro raised.
    Private Sub PutMacroButton_Click(ByVal pp As Enums.Position)
        Try
            TheMasterStatus.reset()
            ' The same UP-to-True mapping as GetMacroButton_Click.
            fl.PutWaferMacro(TheMasterStatus, pp = Enums.Position.UP)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'Moves the Cassette T drive to the cassette position and picks up the wafer from a variable slot wafer position in the Elevator file defined by the Operator.
    'Then it sets the T drive speed correctly as not to hit the top when the macro raised.
    Private Sub GetCassetteButton_Click(ByVal slot As Integer, ByVal inverted As Boolean)

        Try
            TheMasterStatus.reset()
            ' Slot and orientation come from the queued command, and orientation is True only for
            ' the text "Inverted".
            fl.GetWaferCassette(slot, inverted, TheMasterStatus)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'Moves the Cassette T drive to the cassette position and puts down the wafer from a variable slot wafer position in the Elevator file defined by the Operator.
    'Then it sets the T drive speed correctly as not to hit the top when the macro raised.
    Private Sub PutWaferCassetteButton_Click(ByVal slot As Integer, ByVal inverted As Boolean)

        Try
            TheMasterStatus.reset()
            ' The put counterpart, driven by the same slot and orientation fields.
            fl.PutWaferCassette(slot, inverted, TheMasterStatus)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'Sets the wafer mapper laser on or off

    Public Sub MapperLaserOnButton_Click()
        Try
            ' On writes 0 to the mapper enable output and off writes 1.
            comm.setIO(configs.mapper_enable_io, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Public Sub MapperLaserOffButton_Click()
        Try
            comm.setIO(configs.mapper_enable_io, 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '   Subroutine to modify the Elevator Slowest Speed (used in both arms).
    Public Sub ElevatorTestSlewSpeedTextBox_TextChanged(ByVal ElevatorTestSlewSpeedTextBox As TextBox)
        ' Converted to E counts, rounded to a whole number by CInt and stored as text. For
        ' example, 1.5 with a factor of 4000 stores "6000", which the down slew turns into
        ' "-6000".
        Try
            Dim Value As Double = Double.Parse(ElevatorTestSlewSpeedTextBox.Text)
            configs.ElevatorTestSlewSpeed = CInt(Value * CDbl(configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))).ToString
            ElevatorTestSlewSpeedTextBox.BackColor = Color.White
        Catch ex As Exception
            ElevatorTestSlewSpeedTextBox.BackColor = Color.Red
        End Try
    End Sub

    Public Sub AllowMacroCheckBox_CheckedChanged(ByVal AllowMacroCheckBox As CheckBox)
        ' Stored per cassette only, not per alt settings index. The box is disabled while the
        ' cassette is unknown.
        If Not configs.CurrentCassette = -1 Then
            configs.AllowMacro(configs.CurrentCassette) = AllowMacroCheckBox.Checked
        Else
            AllowMacroCheckBox.Enabled = False
        End If
    End Sub

    Public Sub AllowCassetteCheckBox_CheckedChanged(ByVal AllowCassetteCheckBox As CheckBox)
        ' Like AllowMacro, stored per cassette and skipped, with the box disabled, while the
        ' cassette is unknown.
        If Not configs.CurrentCassette = -1 Then
            configs.AllowCassette(configs.CurrentCassette) = AllowCassetteCheckBox.Checked
        Else
            AllowCassetteCheckBox.Enabled = False
        End If
    End Sub

    Public Sub PutPositionRadioButton_CheckedChanged(ByVal PutPositionRadioButton As RadioButton)
        ' Both radio handlers set the same flag, one from its inverse. Because the two buttons are
        ' complementary, either event leaves the same result.
        CurrentlyUsingGetPosition = Not PutPositionRadioButton.Checked
        UpdateWaferHeight()
    End Sub

    Public Sub GetPositionRadioButton_CheckedChanged(ByVal GetPositionRadioButton As RadioButton)
        ' Any change to the get or put choice refreshes the displayed height for the selected
        ' slot.
        CurrentlyUsingGetPosition = GetPositionRadioButton.Checked
        UpdateWaferHeight()
    End Sub

    Public Sub UseInvertedPositionCheckBox_CheckedChanged(ByVal UseInvertedPositionCheckBox As CheckBox)
        ' The inverted choice changes both the displayed height and the heights that
        ' MoveToWaferButton_Click and MoveInterpolateCassetteButton_Click move to.
        CurrentlyUsingInvertedPosition = UseInvertedPositionCheckBox.Checked
        UpdateWaferHeight()
    End Sub
    Public Sub ShowPositionReadout()
        positions.Show()
    End Sub

    ''' <summary>
    ''' The new interlock goes in the first free position-and-IO pair in enum order, with value "1",
    ''' description "New Interlock", an empty error and no hard stop. Its list index follows that
    ''' order, not the end of the list. If every pair is taken, nothing is added but the list is
    ''' still refreshed.
    ''' </summary>
    Public Sub AddNewInterlock(ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each io As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If configs.PositionInterlockIOs(pos, io) Is Nothing Then
                    configs.PositionInterlockIOs(pos, io) = "1"
                    configs.PositionInterlockDescriptions(pos, io) = "New Interlock"
                    configs.PositionInterlockErrorStrings(pos, io) = ""
                    configs.PositionInterlockHardStops(pos, io) = False
                    updatePositionInterlockDescriptionStrings(selectedIndex, checkIOValues)
                    Exit Sub
                End If
            Next
        Next
        updatePositionInterlockDescriptionStrings(selectedIndex, checkIOValues)
    End Sub

    ''' <summary>
    ''' Counts only the pairs that are in use, in the same order the list is built. The entry at
    ''' selectedIndex is removed by setting its IO value to Nothing. Its description and other
    ''' fields remain but are no longer listed. An index past the end deletes nothing.
    ''' </summary>
    Public Sub DeleteSelectedInterlock(ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        Dim ct As Integer = 0
        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each io As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(pos, io) Is Nothing Then
                    If ct = selectedIndex Then
                        configs.PositionInterlockIOs(pos, io) = Nothing
                        updatePositionInterlockDescriptionStrings(selectedIndex, checkIOValues)
                        Exit Sub
                    End If
                    ct = ct + 1
                End If
            Next
        Next
        updatePositionInterlockDescriptionStrings(selectedIndex, checkIOValues)
    End Sub

    Public Sub PositionInterlocksDisplayListBox_SelectedIndexChanged(ByVal PositionInterlocksDisplayListBox As ListBox, ByVal checkIOValues As Boolean)
        updateSelectedInterlockInfo(PositionInterlocksDisplayListBox.SelectedIndex, checkIOValues)
    End Sub

    ''' <summary>
    ''' Moves the selected interlock to another position while keeping its IO, value, description,
    ''' error text and hard stop. Setting ct to -1 ends both loops once the entry is found. An entry
    ''' already at the target pair is overwritten. If the index matches nothing, the defaults are
    ''' written at the new position with IO UNKNOWN.
    ''' </summary>
    Public Sub InterlockPositionComboBox_SelectedIndexChanged(ByVal InterlockPositionComboBox As ComboBox, ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        If selectedIndex = -1 Then
            Exit Sub 'No selection changed
        End If
        Dim ct As Integer = 0
        Dim io As Enums.IOLocation = Enums.IOLocation.UNKNOWN
        Dim sval As String = "0"
        Dim name As String = ""
        Dim errorString As String = ""
        Dim hardstop As Boolean = False

        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each ioloc As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(pos, ioloc) Is Nothing Then
                    If ct = selectedIndex Then
                        sval = configs.PositionInterlockIOs(pos, ioloc)
                        name = configs.PositionInterlockDescriptions(pos, ioloc)
                        hardstop = configs.PositionInterlockHardStops(pos, ioloc)
                        errorString = configs.PositionInterlockErrorStrings(pos, ioloc)
                        io = ioloc
                        configs.PositionInterlockIOs(pos, ioloc) = Nothing
                        ct = -1
                        Exit For
                    End If
                    ct = ct + 1
                End If
            Next
            If ct < 0 Then
                Exit For
            End If
        Next
        Dim newPos As Enums.Position = [Enum].Parse(GetType(Enums.Position), InterlockPositionComboBox.SelectedItem)
        configs.PositionInterlockIOs(newPos, io) = sval
        configs.PositionInterlockDescriptions(newPos, io) = name
        configs.PositionInterlockErrorStrings(newPos, io) = errorString
        configs.PositionInterlockHardStops(newPos, io) = hardstop
        updatePositionInterlockDescriptionStrings(selectedIndex, checkIOValues)
    End Sub

    ''' <summary>
    ''' The IO counterpart of the position move: the entry keeps its position and all its fields but
    ''' gets the newly selected IO. An index that matches nothing writes the defaults under HOME.
    ''' </summary>
    Public Sub InterlockIOComboBox_SelectedIndexChanged(ByVal InterlockIOComboBox As ComboBox, ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        If selectedIndex = -1 Then
            Exit Sub 'No selection changed
        End If
        Dim ct As Integer = 0
        Dim foundPos As Enums.Position = Enums.Position.HOME
        Dim sval As String = "0"
        Dim name As String = ""
        Dim errorString As String = ""
        Dim hardstop As Boolean = False
        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each ioloc As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(pos, ioloc) Is Nothing Then
                    If ct = selectedIndex Then
                        sval = configs.PositionInterlockIOs(pos, ioloc)
                        foundPos = pos
                        name = configs.PositionInterlockDescriptions(pos, ioloc)
                        errorString = configs.PositionInterlockErrorStrings(pos, ioloc)
                        hardstop = configs.PositionInterlockHardStops(pos, ioloc)
                        configs.PositionInterlockIOs(pos, ioloc) = Nothing
                        ct = -1
                        Exit For
                    End If
                    ct = ct + 1
                End If
            Next
            If ct < 0 Then
                Exit For
            End If
        Next
        Dim newIO As Enums.IOLocation = [Enum].Parse(GetType(Enums.IOLocation), InterlockIOComboBox.SelectedItem)
        configs.PositionInterlockIOs(foundPos, newIO) = sval
        configs.PositionInterlockDescriptions(foundPos, newIO) = name
        configs.PositionInterlockHardStops(foundPos, newIO) = hardstop
        configs.PositionInterlockErrorStrings(foundPos, newIO) = errorString
        updatePositionInterlockDescriptionStrings(selectedIndex, checkIOValues)
    End Sub

    ''' <summary>
    ''' The value is stored as "1" when checked and "0" when not. updateSelectedInterlockInfo reads
    ''' any value other than "0" as checked.
    ''' </summary>
    Public Sub InterlockValueCheckBox_CheckedChanged(ByVal newValue As Boolean, ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        If selectedIndex = -1 Then
            Exit Sub 'No selection changed
        End If
        Dim ct As Integer = 0
        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each ioloc As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(pos, ioloc) Is Nothing Then
                    If ct = selectedIndex Then
                        If newValue Then
                            configs.PositionInterlockIOs(pos, ioloc) = "1"
                        Else
                            configs.PositionInterlockIOs(pos, ioloc) = "0"
                        End If
                        ct = -1
                        Exit For
                    End If
                    ct = ct + 1
                End If
            Next
            If ct < 0 Then
                Exit For
            End If
        Next
        updatePositionInterlockDescriptionStrings(selectedIndex, checkIOValues)
    End Sub

    ''' <summary>
    ''' The list is refreshed so the new description shows at the same index.
    ''' </summary>
    Public Sub InterlockDescriptionTextBox_TextChanged(ByVal description As String, ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        If selectedIndex = -1 Then
            Exit Sub 'No selection changed
        End If
        Dim ct As Integer = 0
        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each ioloc As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(pos, ioloc) Is Nothing Then
                    If ct = selectedIndex Then
                        configs.PositionInterlockDescriptions(pos, ioloc) = description
                        ct = -1
                        Exit For
                    End If
                    ct = ct + 1
                End If
            Next
            If ct < 0 Then
                Exit For
            End If
        Next
        updatePositionInterlockDescriptionStrings(selectedIndex, checkIOValues)
    End Sub

    ''' <summary>
    ''' Only the error text changes; the list shows descriptions, so it is not refreshed.
    ''' </summary>
    Public Sub InterlockErrorStringTextBox_TextChanged(ByVal errorString As String, ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        If selectedIndex = -1 Then
            Exit Sub 'No selection changed
        End If
        Dim ct As Integer = 0
        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each ioloc As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(pos, ioloc) Is Nothing Then
                    If ct = selectedIndex Then
                        configs.PositionInterlockErrorStrings(pos, ioloc) = errorString
                        ct = -1
                        Exit For
                    End If
                    ct = ct + 1
                End If
            Next
            If ct < 0 Then
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Finds the selected entry by the same counting as the other editors and stores the checkbox
    ''' state as its hard stop.
    ''' </summary>
    Public Sub InterlockHardStopEnabledCheckBox_CheckedChanged(ByVal InterlockHardStopEnabledCheckBox As CheckBox, ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        If selectedIndex = -1 Then
            Exit Sub 'No selection changed
        End If
        Dim ct As Integer = 0
        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each ioloc As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(pos, ioloc) Is Nothing Then
                    If ct = selectedIndex Then
                        configs.PositionInterlockHardStops(pos, ioloc) = InterlockHardStopEnabledCheckBox.Checked
                        ct = -1
                        Exit For
                    End If
                    ct = ct + 1
                End If
            Next
            If ct < 0 Then
                Exit For
            End If
        Next
        updatePositionInterlockDescriptionStrings(selectedIndex, checkIOValues)

    End Sub

    ''' <summary>
    ''' The whole list is rebuilt first, then the selected entry's details are sent; a selection of
    ''' -1 sends only the list.
    ''' </summary>
    Public Sub updatePositionInterlockDescriptionStrings(ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        updatePositionInterlockDescriptionStrings(checkIOValues)
        updateSelectedInterlockInfo(selectedIndex, checkIOValues)
    End Sub

    ''' <summary>
    ''' The list is built in the same nested enum order that every index-based editor counts in, so
    ''' list index and ct always agree. With checkIOValues, each entry costs one ReadIO and shows,
    ''' for example, "New Interlock (currently 0)".
    ''' </summary>
    Public Sub updatePositionInterlockDescriptionStrings(ByVal checkIOValues As Boolean)
        Dim al As New ArrayList
        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each io As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(pos, io) Is Nothing Then
                    If checkIOValues Then
                        Dim v As Integer = comm.ReadIO(io)
                        al.Add(configs.PositionInterlockDescriptions(pos, io) & " (currently " & v.ToString & ")")
                    Else
                        al.Add(configs.PositionInterlockDescriptions(pos, io))
                    End If
                End If
            Next
        Next
        RaiseEvent updatePositionInterlocks(al.ToArray(GetType(String)))
    End Sub

    ''' <summary>
    ''' Finds the entry at the index and raises its details. The description and error text are
    ''' looked up at the pair that was found. An index past the end falls back to HOME and UNKNOWN.
    ''' </summary>
    Public Sub updateSelectedInterlockInfo(ByVal selectedIndex As Integer, ByVal checkIOValues As Boolean)
        If selectedIndex < 0 Then
            Exit Sub 'No selection changed
        End If
        Dim foundPos As Enums.Position = Enums.Position.HOME
        Dim foundIO As Enums.IOLocation = Enums.IOLocation.UNKNOWN
        Dim checked As Boolean = False
        Dim hardStopEnabled As Boolean = False
        Dim ct As Integer = 0
        For Each pos As Enums.Position In [Enum].GetValues(GetType(Enums.Position))
            For Each ioloc As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not configs.PositionInterlockIOs(pos, ioloc) Is Nothing Then
                    If ct = selectedIndex Then
                        foundPos = pos
                        foundIO = ioloc
                        hardStopEnabled = configs.PositionInterlockHardStops(pos, ioloc)
                        If configs.PositionInterlockIOs(pos, ioloc) = "0" Then
                            checked = False
                        Else
                            checked = True
                        End If
                        ct = -1
                        Exit For
                    End If
                    ct = ct + 1
                End If
            Next
            If ct < 0 Then
                Exit For
            End If
        Next
        RaiseEvent updateSelectedInterlock(foundPos, foundIO, checked, configs.PositionInterlockDescriptions(foundPos, foundIO), configs.PositionInterlockErrorStrings(foundPos, foundIO), hardStopEnabled)
    End Sub

    '   Shows the alternate settings configuration pop up window.
    Public Sub ShowAltSettingsConfigButton_Click()
        ' The dialog is modal and is given this helper so it can call back into it. The cassette
        ' size and settings are refreshed only after it closes.
        Dim tempSettings As New AlternateSettingsConfig
        tempSettings.helper = Me
        tempSettings.ShowDialog()
        RaiseEvent UpdateCassetteSize()
        UpdateSettings()
    End Sub


    Public Sub setAutoCheckCassette(ByVal check As Boolean)
        ' Read on each pass of checkContinuouslyLoop, so the change takes effect within one
        ' polling cycle.
        CheckCassette = check
    End Sub
    ''' <summary>
    ''' Has no catch of its own: a failure goes to executeCommands, which shows the message and logs
    ''' the stack trace.
    ''' </summary>
    Private Sub EnableMacroJoystickButton_Click(ByVal flip180 As Boolean)
        TheMasterStatus.reset()
        fl.doMacroJoystick(flip180, TheMasterStatus)
    End Sub
End Class
