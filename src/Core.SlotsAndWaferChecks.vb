' Runs the macro inspection station for the wafer held there, manages the 25 cassette slot
' checkboxes, and recovers from vacuum and wafer-presence failures during a cassette cycle. Slot
' state lives in the 1-based cassette array, and the UI is driven mostly through raised events for
' color, text, checked and enabled state. handleCheckChanged reads the checkbox back to toggle
' that slot state. Quit and MustRehome are shared stop flags: the macro loop exits on them, while
' ResetCassette and the error handlers set Quit. Each error handler first calls findwafer to learn
' which vacuum line or sensor sees a wafer, then picks a user prompt from that combination.
Imports System.IO.Ports


Partial Public Class Core

#Region "Macro Inspection Routine"

    ''' <summary>
    ''' Polls the wafer's next operation and dispatches each macro step until the next operation is
    ''' None or GetMacro, or a stop flag is set. Afterwards the wafer is marked macro-finished and
    ''' handed to MacroPutDownWafer inside a SyncLock on the wafer object, so this is serialized
    ''' with any other code that locks the same wafer.
    ''' </summary>
    Private Sub doMacroInspection()
        If WaferOnMacro IsNot Nothing And Quit = False And MustRehome = False Then
            If WaferOnMacro.getNextOperation <> Wafer.waferOperation.None And WaferOnMacro.getNextOperation <> Wafer.waferOperation.GetMacro Then
                RaiseEvent StatusUpdate("Macro", "Running Macro Inspection.", "")
                RaiseEvent EnableManualMacro(True)
                ' The condition is re-read on every pass, so a step handler that advances the
                ' wafer's operation list is what ends the loop.
                While WaferOnMacro.getNextOperation <> Wafer.waferOperation.None And WaferOnMacro.getNextOperation <> Wafer.waferOperation.GetMacro And Quit = False And MustRehome = False
                    If WaferOnMacro Is Nothing Or Quit = True Or MustRehome = True Then Exit While
                    Select Case WaferOnMacro.getNextOperation
                        Case Wafer.waferOperation.InitialMacro
                            handleInitialMacro(WaferOnMacro)
                        Case Wafer.waferOperation.TopsideMacro
                            handleTopsideInspection(WaferOnMacro)
                        Case Wafer.waferOperation.BacksideMacro
                            handleBacksideInspection(WaferOnMacro)
                        ' Any other pending operation is not a macro step, so the loop sleeps and
                        ' polls again until the operation changes.
                        Case Else
                            Threading.Thread.Sleep(250)
                    End Select
                    ' Holds between steps while setup is in progress or the machine is paused, so
                    ' no new step starts in either state.
                    While DoingSetup = True Or MasterStatus.Paused = True
                        Threading.Thread.Sleep(100)
                    End While
                    ' WaferOnMacro is shared and can be set to Nothing elsewhere in Core
                    ' (handleGetMacroError does so), so the loop stops instead of using it.
                    If WaferOnMacro Is Nothing Then Exit While
                End While


                RaiseEvent StatusUpdate("Macro", "Macro inspection finished.", "")
                RaiseEvent EnableManualMacro(False)
                If WaferOnMacro IsNot Nothing Then
                    WaferOnMacro.macroInspectionFinished()
                    SyncLock WaferOnMacro
                        ' The second argument is True only when the run is still live, the wafer
                        ' has the bottom stage enabled and its BacksideStage operation is not yet
                        ' done; a quit or rehome always passes False.
                        If Quit = False And MustRehome = False And WaferOnMacro.BottomStageEnabled = True And WaferOnMacro.getOperationFinished(Wafer.waferOperation.BacksideStage) = False Then
                            ctl.MacroPutDownWafer(theStatus(Wafer.waferOperation.GetMacro), True)
                        Else
                            ctl.MacroPutDownWafer(theStatus(Wafer.waferOperation.GetMacro), False)
                        End If
                    End SyncLock
                End If
            Else
                ' Reached when the wafer has nothing left to inspect (next operation already None
                ' or GetMacro); it is marked finished and put down only once, because
                ' isMacroFinished guards against doing it again on later polls.
                If WaferOnMacro IsNot Nothing Then
                    If WaferOnMacro.isMacroFinished = False Then
                        WaferOnMacro.macroInspectionFinished()
                        SyncLock WaferOnMacro
                            If Quit = False And MustRehome = False And WaferOnMacro.BottomStageEnabled = True And WaferOnMacro.getOperationFinished(Wafer.waferOperation.BacksideStage) = False Then
                                ctl.MacroPutDownWafer(theStatus(Wafer.waferOperation.GetMacro), True)
                            Else
                                ctl.MacroPutDownWafer(theStatus(Wafer.waferOperation.GetMacro), False)
                            End If
                        End SyncLock
                    End If
                End If
                ' Paces the caller's polling while the station is idle, then clears the Macro
                ' status line.
                Threading.Thread.Sleep(1000)
                RaiseEvent StatusUpdate("Macro", "", "")
            End If
        End If
    End Sub

#End Region

#Region "Enable/Disable checkbox"

    ''' <summary>
    ''' Unlocks all 25 slots for editing: each box is unchecked, recolored from its flags and its
    ''' slot restarted. Unchecked is the editable rest state that handleCheckChanged expects.
    ''' </summary>
    Public Sub EnableSlotSelection()
        For i = 1 To 25
            cassette(i).disableEdits = False
            ResetSlotColor(i)
            RaiseEvent CheckCheckBox(i, False)
            cassette(i).start()
        Next

    End Sub

    Public Sub EnableSlotSelection(ByVal slot As Integer)
        cassette(slot).disableEdits = False
        ResetSlotColor(slot)
        RaiseEvent CheckCheckBox(slot, False)
        cassette(slot).start()
    End Sub

    ''' <summary>
    ''' A locked slot's box rests checked, so handleCheckChanged treats a click that unchecks it as
    ''' a reject toggle rather than a selection change.
    ''' </summary>
    Public Sub DisableSlotSelection(ByVal slot As Integer)
        cassette(slot).disableEdits = True
        RaiseEvent CheckCheckBox(slot, True)
    End Sub

#End Region

#Region "handleCheckChanged"
    ''' <summary>
    ''' Stores the color on the slot as well as painting it, so the reject toggle in
    ''' handleCheckChanged can restore it later.
    ''' </summary>
    Public Sub setSlotIndicatorColor(ByVal slotNumber As Integer, ByVal theColor As Drawing.Color)
        RaiseEvent SetCheckboxColor(slotNumber, Drawing.Color.Black, theColor)
        cassette(slotNumber).color = theColor
    End Sub
    ''' <summary>
    ''' The checkbox acts as a momentary button: each click flips Checked, the real state is toggled
    ''' in the cassette slot, and Checked is put back. For an editable slot, keyed on
    ''' TopMacroEnabled and BottomStageEnabled, the state cycles macro+stage (SelectedSlot) to stage
    ''' only to macro only to neither (VacantSlot) and back to macro+stage. For a locked slot, a
    ''' click toggles the XX reject mark.
    ''' </summary>
    Public Sub handleCheckChanged(ByVal checkbox As CheckBox, ByVal number As Integer)
        Try
            If cassette(number).disableEdits = True Then 'disable edits = true
                ' Locked boxes rest checked, so only the click that unchecks one acts; if the
                ' reset to True at the end re-enters this handler, it returns here.
                If checkbox.Checked = True Then Exit Sub
                If checkbox.Text = "XX" Then
                    checkbox.Text = number
                    checkbox.ForeColor = Drawing.Color.Black
                    checkbox.BackColor = cassette(number).color
                    cassette(number).rejected = False
                Else
                    checkbox.Text = "XX"
                    ' The current background is saved so that removing the mark restores it.
                    cassette(number).color = checkbox.BackColor
                    checkbox.ForeColor = Drawing.Color.Red
                    checkbox.BackColor = Drawing.Color.Black
                    cassette(number).rejected = True
                End If
                checkbox.Checked = True
            Else
                If checkbox.Checked = True Then 'checkbox is checked
                    ' Trace from vacant: the macro flags are off, so all three turn on; the stage
                    ' flags are off, so both turn on, giving SelectedSlot. The next click sees
                    ' TopMacroEnabled and clears only the macro flags, which leaves a stage-only
                    ' slot.
                    If cassette(number).TopMacroEnabled = True Then
                        cassette(number).TopMacroEnabled = False
                        cassette(number).BottomMacroEnabled = False
                        cassette(number).InitialMacroEnabled = False
                    Else
                        cassette(number).TopMacroEnabled = True
                        cassette(number).BottomMacroEnabled = True
                        cassette(number).InitialMacroEnabled = True
                        If cassette(number).BottomStageEnabled = True Then
                            cassette(number).BottomStageEnabled = False
                            cassette(number).TopStageEnabled = False
                        Else
                            cassette(number).BottomStageEnabled = True
                            cassette(number).TopStageEnabled = True
                        End If
                    End If
                    checkbox.BackColor = getSlotColor(number)
                    prepareContextMenu(number)
                    cassette(number).start()
                    ' Returning the box to unchecked keeps the slot in its editable rest state; if
                    ' this re-raises the change, it falls into the Exit Sub branch.
                    checkbox.Checked = False
                Else
                    Exit Sub
                End If
            End If
            ' The selection display is refreshed only outside a running cycle.
            If CassetteCycleRunning = False Then
                ShowSelection()
            End If
        Catch ex As Exception
            ' Any failure, such as a slot number outside the cassette array, is shown in a message
            ' box instead of escaping the UI event.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Quit is set unconditionally, so any loop that polls it stops. The mapping is cleared, slots
    ''' are reset and re-enabled, and the T and E drives are homed only when no cycle is running;
    ''' the drive moves are also skipped during setup. The reset is logged in every case.
    ''' </summary>
    Public Sub ResetCassette()
        Quit = True
        If CassetteCycleRunning = False Then
            CassetteIsMapped = False
            RaiseEvent StatusUpdate("Mapper", "", "")
            For i = 1 To 25
                cassette(i).occupied()
            Next
            EnableSlotSelection()
            If DoingSetup = False Then
                ctl.homeDrive(Enums.Drive.T)
                ctl.MoveDrive(Enums.Drive.E, Enums.Position.HOME, True, False)
            End If
        End If
        logs.log("User reset cassette", "Core", Enums.LogPriority.NORMAL)
    End Sub

#Region "What color do you want the checkbox?"

    ''' <summary>
    ''' Priority order: any macro flag together with any stage flag gives SelectedSlot, then stage
    ''' only, then macro only, and otherwise VacantSlot.
    ''' </summary>
    Public Function getSlotColor(ByVal slot As Integer) As Color
        If (cassette(slot).TopMacroEnabled = True Or cassette(slot).BottomMacroEnabled = True Or cassette(slot).InitialMacroEnabled = True) And (cassette(slot).TopStageEnabled = True Or cassette(slot).BottomStageEnabled = True) Then
            getSlotColor = configs.SelectedSlot
        ElseIf cassette(slot).TopStageEnabled = True Or cassette(slot).BottomStageEnabled = True Then
            getSlotColor = configs.StageOnlySlot
        ElseIf cassette(slot).TopMacroEnabled = True Or cassette(slot).BottomMacroEnabled = True Or cassette(slot).InitialMacroEnabled = True Then
            getSlotColor = configs.MacroOnlySlot
        Else
            getSlotColor = configs.VacantSlot
        End If
    End Function
    Public Sub ResetSlotColor(ByVal slot As Integer)
        Dim theColor As Drawing.Color = getSlotColor(slot)
        ' After mapping, a slot with no wafer is drawn in a darker shade of its color, with its
        ' text blanked and its box disabled.
        If cassette(slot).WaferInSlot = False And CassetteIsMapped = True Then
            Dim c As Drawing.Color = theColor
            ' Packs ARGB into one Integer with alpha 255. Each channel above 20 is reduced by 20,
            ' and any channel at or below 20 becomes 0; for example, R=200, G=100, B=10 gives 180,
            ' 80, 0.
            Dim BuildColor As Integer = &HFF000000
            If c.R > 20 Then BuildColor = BuildColor + ((c.R - 20) << 16)
            If c.G > 20 Then BuildColor = BuildColor + ((c.G - 20) << 8)
            If c.B > 20 Then BuildColor = BuildColor + (c.B - 20)
            theColor = Drawing.Color.FromArgb(BuildColor)

            RaiseEvent SetCheckboxColor(slot, Drawing.Color.Black, theColor)
            RaiseEvent SetCheckboxText(slot, "")
            RaiseEvent EnableCheckBox(slot, False)
        Else
            ' A rejected slot keeps its XX mark in red text on its computed color.
            If cassette(slot).rejected = True Then
                RaiseEvent SetCheckboxColor(slot, Drawing.Color.Red, theColor)
                RaiseEvent SetCheckboxText(slot, "XX")
            Else
                RaiseEvent SetCheckboxColor(slot, Drawing.Color.Black, theColor)
                RaiseEvent SetCheckboxText(slot, slot)
            End If
            RaiseEvent EnableCheckBox(slot, True)
        End If
    End Sub

#End Region

#Region "Error Handlers"

#Region "Find wafer implementation, recursive error handler"
    ''' <summary>
    ''' Each ByRef flag is both request and result. A True stage, end_effector or macro flag asks
    ''' for that check and is replaced by the reading; a False flag is left unread. system always
    ''' receives the overall vacuum state, and it ends False after a quit, a shutdown or any vacuum
    ''' retry, so callers that exit on it skip their prompts once the user has had to intervene.
    ''' </summary>
    Public Sub findwafer(ByRef system As Boolean, ByRef end_effector As Boolean, ByRef stage As Boolean, ByRef macro As Boolean)
        Dim retry As Boolean = False
        system = comm.checkSystemVac()

        ' Blocks on prompts until system vacuum returns. The first prompt offers only Retry; later
        ' prompts also let the user turn off stage or end-effector vacuum on lines that hold no
        ' wafer.
        While system = False And Quit = False And shutdown = False
            Dim state As String
            If retry Then
                state = getUserResponse("VACUUM FAILURE", "The handler detects insufficient vacuum for operation." & vbCrLf & "Restore vacuum and click 'Retry' to attempt to continue." & vbCrLf & "Use the other buttons to disable vacuum solenoids that don't have wafers on them.", New String() {"Retry", "Stage", "End Effector"})
            Else
                state = getUserResponse("VACUUM FAILURE", "The handler detects insufficient vacuum for operation." & vbCrLf & "Restore vacuum and click 'Retry' to attempt to continue.", New String() {"Retry"})
            End If
            If state = "Stage" Then
                comm.SetVacuum(Enums.Vac.Stage, False)
                Threading.Thread.Sleep(300)
            ElseIf state = "End Effector" Then
                comm.SetVacuum(Enums.Vac.End_effector, False)
                Threading.Thread.Sleep(300)
            End If
            system = comm.checkSystemVac()
            retry = True
        End While
        If Quit = True Or shutdown = True Then
            system = False
            Exit Sub
        End If
        Try
            If stage = True Then
                stage = comm.CheckVacuum(Enums.Vac.Stage)
                If stage = False And end_effector = True Then Threading.Thread.Sleep(200)
            End If
            If end_effector = True Then end_effector = comm.CheckVacuum(Enums.Vac.End_effector)
            If macro = True Then macro = (comm.ReadIO(configs.DriveMinusLimit(Enums.Drive.T)) = 1)
        Catch ex As Exception
            Dim state As String
            state = getUserResponse("EXCEPTION WHILE LOOKING FOR WAFERS", ex.Message & vbCrLf & "Restore vacuum and click 'Retry' to attempt to continue." & vbCrLf & "Use the other buttons to disable vacuum solenoids that don't have wafers on them.", New String() {"Retry", "Stage", "End Effector"})
            If state = "Stage" Then
                comm.SetVacuum(Enums.Vac.Stage, False)
                Threading.Thread.Sleep(300)
            ElseIf state = "End Effector" Then
                comm.SetVacuum(Enums.Vac.End_effector, False)
                Threading.Thread.Sleep(300)
            End If
            ' After the prompt, the whole check is repeated by recursion with the flags as they
            ' now stand, so a flag already replaced by a False reading before the exception is not
            ' read again.
            findwafer(system, end_effector, stage, macro)
        End Try
        ' Once a retry has happened, failure is reported even though vacuum has since been
        ' restored.
        If retry Then
            system = False
        End If

    End Sub
#End Region

#Region "Homing Wafer check routine and Find Wafer routine"
    ''' <summary>
    ''' Runs before homing to confirm that nothing is held. The returned array stores each Enums.Vac
    ''' reading at that member's numeric value; index 2 holds the macro sensor, and index 3 is True
    ''' only when nothing was detected.
    ''' </summary>
    Public Function verifyNoWafer() As Boolean()
        Dim retry As Boolean = False
        ' The GetNames count + 1 is the upper bound, so the array has count + 2 elements. Index 3
        ' starts True and is cleared by any detection.
        Dim Results(System.Enum.GetNames(GetType(Enums.Vac)).Count + 1) As Boolean
        Results(3) = True
        comm.setupVacuumIOs()
        Dim vac As Boolean = comm.checkSystemVac()
        While vac = False
            Dim state As String
            If retry Then
                state = getUserResponse("VACUUM FAILURE", "The handler doesn't have enough vacuum to ensure that" & vbCrLf _
                                        & "all wafers have been removed prior to homing system." & vbCrLf & "Restore vacuum and click 'Retry' to attempt to continue." & vbCrLf _
                                        & "Click 'Disable' to turn off all active vacuum: WARNING - this may drop a wafer." & vbCrLf _
                                        & "If the vacuum sensor is not functioning properly and you're SURE" & vbCrLf _
                                        & "(REALLY sure) that all wafers have been removed, click 'Skip' to home." & vbCrLf, New String() {"Retry", "Disable", "Skip"})
            Else
                state = getUserResponse("VACUUM FAILURE", "The handler doesn't have enough vacuum to ensure that" & vbCrLf _
                                        & "all wafers have been removed prior to homing system." & vbCrLf & "Restore vacuum and click 'Retry' to attempt to continue." & vbCrLf _
                                        & "Click 'Disable' to turn off all active vacuum: WARNING - this may drop a wafer.", New String() {"Retry", "Disable"})
            End If
            ' Disable turns off both vacuum lines, which can drop a held wafer, and vacuum is then
            ' checked again.
            If state = "Disable" Then
                comm.SetVacuum(Enums.Vac.Stage, False)
                comm.SetVacuum(Enums.Vac.End_effector, False)
            End If
            retry = True
            ' Skip returns at once with only index 3 set, reporting no wafers without reading any
            ' sensor.
            If state = "Skip" Then Return Results
            vac = comm.checkSystemVac()
        End While

        ' A vacuum line that holds suction means an object is there, which clears the all-clear
        ' flag.
        For Each v As Enums.Vac In System.Enum.GetValues(GetType(Enums.Vac))
            If comm.CheckVacuum(v) Then
                Results(v) = True
                Results(3) = False
            Else
                Threading.Thread.Sleep(200)
                Results(v) = False
            End If
        Next

        ' The macro wafer sensor is the input configured as DriveMinusLimit(Enums.Drive.T), and 1 means
        ' present.
        Results(2) = comm.ReadIO(configs.DriveMinusLimit(Enums.Drive.T)) = 1
        ' A wafer on the macro sensor also clears the all-clear flag.
        If Results(2) = True Then Results(3) = False
        Return Results

    End Function
#End Region

#Region "Handlers: Action Status Errors"

    ''' <summary>
    ''' After a failed get from the stage, reads stage and end-effector vacuum and picks a prompt
    ''' from the four combinations. Abort sets Quit, while Retry changes nothing and leaves the
    ''' current state in place.
    ''' </summary>
    Public Sub handleGetStageError(ByVal thewafer As Wafer)
        Dim user As String = ""
        Dim checkOk, onStage As Boolean
        Dim onRobot As Boolean = True
        checkOk = True
        onStage = True
        ' The literal False leaves the macro sensor unread.
        findwafer(checkOk, onRobot, onStage, False)
        ' Returns without prompting when findwafer reports lost system vacuum, a quit, or a vacuum
        ' retry.
        If checkOk = False Then
            Exit Sub
        End If
        ' When neither position holds a wafer, Ignore cancels all of the wafer's remaining
        ' operations, frees the stage and marks the slot with ErrorSlot.
        If onStage = False And onRobot = False Then
            user = getUserResponse("No Wafer on Stage", "Attempted to get wafer from stage, but no wafer was detected." & vbCrLf & "Retry, Ignore or Abort Cassette Cycle?", New String() {"Retry", "Ignore", "Abort"})
            If user = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Ignore" Then
                thewafer.CancelAllOperations()
                WaferOnStage = Nothing
                setSlotIndicatorColor(thewafer.slot, configs.ErrorSlot)
            End If
        ElseIf onStage = True And onRobot = False Then 'If user aborts, then set status to finish w/out changing defaults
            user = getUserResponse("ERROR DETECTED", thewafer.status.ErrorString & vbCrLf & "Retry, Release Vac, or Abort Cassette Cycle?" & vbCrLf & "(releasing the vacuum means the wafer will need to be removed from the stage manually)", New String() {"Retry", "Release", "Abort"})
            If user = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Release" Then
                ' Release forgets the wafer and drops stage vacuum; the wafer stays on the stage
                ' for manual removal.
                WaferOnStage = Nothing
                comm.SetVacuum(Enums.Vac.Stage, False)
            ElseIf user = "Retry" Then
                'Code to bypass errors and try again
            End If
        ElseIf onStage = False And onRobot = True Then 'If user aborts, then set status to finish w/out changing defaults
            ' The wafer reached the robot despite the error, so Ignore records it there and marks
            ' GetStage done on the wafer.
            user = getUserResponse("ERROR DETECTED", thewafer.status.ErrorString & vbCrLf & "Ignore or Abort Cassette Cycle?", New String() {"Ignore", "Abort"})
            If user = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Ignore" Then
                WaferOnStage = Nothing
                WaferOnRobot = thewafer
                thewafer.done(Wafer.waferOperation.GetStage)
            End If
        ElseIf onStage = True And onRobot = True Then
            ' Both positions sense an object, so the robot must be cleared before a retry.
            user = getUserResponse("UNEXPECTED WAFER ON ROBOT", "Attempted to get wafer from stage, but an object was detected on the robot." & vbCrLf & "Must remove object from robot to continue." & vbCrLf & "Remove object and click Retry or Abort." & vbCrLf & "Retry or Abort Cassette Cycle?", New String() {"Retry", "Abort"})
            If user = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Retry" Then
                'Code to bypass errors and try again
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only end-effector vacuum is read here. The starting value of checkOk is overwritten by
    ''' findwafer.
    ''' </summary>
    Public Sub handlePutCassetteError(ByVal thewafer As Wafer)
        Dim user As String = ""
        Dim checkOk, onStage As Boolean
        Dim onRobot As Boolean = True
        checkOk = False
        onStage = False
        ' The stage and macro checks stay off because their flags go in as False.
        findwafer(checkOk, onRobot, onStage, False)
        If checkOk = False Then
            Exit Sub
        End If
        ' If the robot holds no wafer after a failed put, the only way on is Ignore, which cancels
        ' the wafer and marks its slot. A wafer still on the robot allows Retry.
        If onRobot = False Then
            user = getUserResponse("UNEXPECTED WAFER STATE", "Error: " & thewafer.status.ErrorString & vbCrLf & "Ignore or Abort Cassette Cycle?" & vbCrLf, New String() {"Ignore", "Abort"})
            If user = "Abort" Then
                'If user aborts, then set status to finish w/out changing defaults
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Ignore" Then
                thewafer.CancelAllOperations()
                setSlotIndicatorColor(thewafer.slot, configs.ErrorSlot)
            End If
        Else
            user = getUserResponse("ERROR DETECTED", thewafer.status.ErrorString & vbCrLf & "Retry or Abort Cassette Cycle?", New String() {"Retry", "Abort"})
            If user = "Abort" Then
                'If user aborts, then set status to finish w/out changing defaults
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Retry" Then
                'Code to bypass errors and try again
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors handleGetStageError for the macro station, reading the macro sensor in place of
    ''' stage vacuum.
    ''' </summary>
    Public Sub handleGetMacroError(ByVal theWafer As Wafer)
        Dim user As String = ""
        Dim checkOk, onRobot, onMacro As Boolean
        checkOk = True
        onMacro = True
        onRobot = True
        ' The literal False leaves the stage vacuum unread.
        findwafer(checkOk, onRobot, False, onMacro)
        If checkOk = False Then
            Exit Sub
        End If
        ' Unlike the stage case, a missing wafer here offers no Retry.
        If onMacro = False And onRobot = False Then
            user = getUserResponse("No Wafer on Macro", "Attempted to get wafer from macro, but no wafer was detected." & vbCrLf & "Ignore or Abort Cassette Cycle?", New String() {"Ignore", "Abort"})
            If user = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Ignore" Then
                theWafer.CancelAllOperations()
                WaferOnMacro = Nothing
                setSlotIndicatorColor(theWafer.slot, configs.ErrorSlot)
            End If
        ElseIf onMacro = True And onRobot = False Then 'If user aborts, then set status to finish w/out changing defaults
            user = getUserResponse("ERROR DETECTED", theWafer.status.ErrorString & vbCrLf & "Retry, Release, or Abort Cassette Cycle?" & vbCrLf & "(releasing means the wafer will need to be removed manually, system will pick up wafer)", New String() {"Retry", "Release", "Abort"})
            If user = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Release" Then
                ' Release forgets the macro wafer and calls MacroPickUpWafer.
                WaferOnMacro = Nothing
                ctl.MacroPickUpWafer()
            ElseIf user = "Retry" Then
                'Code to bypass errors and try again
            End If
        ElseIf onMacro = False And onRobot = True Then
            user = getUserResponse("ERROR DETECTED", theWafer.status.ErrorString & vbCrLf & "Ignore or Abort Cassette Cycle?", New String() {"Ignore", "Abort"})
            If user = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Ignore" Then
                ' Treats the wafer as already on the robot and marks GetMacro done on it.
                WaferOnMacro = Nothing
                WaferOnRobot = theWafer
                theWafer.done(Wafer.waferOperation.GetMacro)
            End If
        ElseIf onMacro = True And onRobot = True Then
            user = getUserResponse("UNEXPECTED WAFER ON ROBOT", "Attempted to get wafer from macro, but an object was detected on the robot." & vbCrLf & "Must remove object from robot to continue." & vbCrLf & "Remove object and click Retry or Abort." & vbCrLf & "Retry or Abort Cassette Cycle?", New String() {"Retry", "Abort"})
            If user = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf user = "Retry" Then
                'Code to bypass errors and try again
            End If
        End If
    End Sub
#End Region


#End Region

End Class
