' Moves single wafers between the cassette, the robot end effector, the stage and the macro
' inspection station, and asks the operator how to recover when a move fails. Each move method
' first checks the shared occupancy fields (WaferOnRobot, WaferOnStage, WaferOnMacro). It then
' locks the wafer, gives it a fresh status for the operation, calls fl to do the motion, and reads
' HadError afterward. The handle...Error methods run after a failed move: they call findwafer to
' learn where wafers sit, then update the occupancy fields, cancel the wafer's remaining
' operations, or set the shared Quit flag that ends the cassette cycle. Cassette moves wait for
' the cassette to be present but stop waiting on Quit or MustRehome. HomeLoader insists the
' machine is free of wafers before homing and clears MustRehome when it finishes.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Threading

Partial Public Class Core

    ''' <summary>
    ''' Recovers from a failed PutStage by asking the operator what to do, based on where wafers are
    ''' actually found after the failure.
    ''' </summary>
    Public Sub handlePutStageError(ByVal thewafer As Wafer)
        Dim onRobot As Boolean = True
        Dim onStage As Boolean = True
        Dim checkOk As Boolean
        Dim response As String = ""
        ' The branches below read onRobot and onStage after findwafer; the four branches cover
        ' every combination, so exactly one runs unless checkOk is False, in which case nothing is
        ' changed.
        findwafer(checkOk, onRobot, onStage, False)
        If Not checkOk Then
            Exit Sub
        ElseIf onStage And Not onRobot Then
            response = getUserResponse("ERROR DETECTED", thewafer.status.ErrorString & vbCrLf & "Ignore or Abort Cassette Cycle?", New String() {"Ignore", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Ignore" Then
                WaferOnStage = thewafer
                WaferOnRobot = Nothing
                thewafer.done(Wafer.waferOperation.PutStage)
            End If
        ElseIf Not onStage And Not onRobot Then
            response = getUserResponse("No Wafer on Robot", "Attempted to put wafer on stage, but no wafer was detected." & vbCrLf & "Ignore or Abort Cassette Cycle?", New String() {"Ignore", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Ignore" Then
                thewafer.CancelAllOperations()
                WaferOnRobot = Nothing
                setSlotIndicatorColor(thewafer.slot, configs.ErrorSlot)
            End If
        ElseIf Not onStage And onRobot Then
            response = getUserResponse("ERROR DETECTED", thewafer.status.ErrorString & vbCrLf & "Retry or Abort Cassette Cycle?", New String() {"Retry", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Retry" Then
            End If
        ElseIf onStage And onRobot Then
            ' The stage vacuum is released before the prompt so the unexpected object can be
            ' lifted off by hand before the operator clicks Retry.
            comm.SetVacuum(Enums.Vac.Stage, False)
            response = getUserResponse("UNEXPECTED WAFER ON STAGE", "Attempted to put wafer on stage, but an object was detected on the stage." & vbCrLf & "Must remove object from stage to continue." & vbCrLf & "Remove object and click Retry or Abort." & vbCrLf & "Retry or Abort Cassette Cycle?", New String() {"Retry", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Retry" Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recovers from a failed fetch out of the cassette; only the robot flag matters here, because
    ''' findwafer is asked with onStage False and the macro flag False.
    ''' </summary>
    Public Sub handleGetCassetteError(ByVal thewafer As Wafer)
        Dim checkOk As Boolean
        Dim onRobot As Boolean = True
        Dim onStage As Boolean = False
        Dim response As String = ""
        findwafer(checkOk, onRobot, onStage, False)
        If Not checkOk Then
            Exit Sub
        ElseIf onRobot Then
            response = getUserResponse("UNEXPECTED WAFER STATE", "Error: " & thewafer.status.ErrorString & vbCrLf & "Retry, Release Vac, or Abort Cassette Cycle?" & vbCrLf, New String() {"Retry", "Release", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Release" Then
                ' After Release the operator is asked once more with only Retry or Abort, so the
                ' vacuum release is offered at most once per call.
                comm.SetVacuum(Enums.Vac.End_effector, False)
                response = getUserResponse("UNEXPECTED WAFER STATE", "Error: " & thewafer.status.ErrorString & vbCrLf & "Retry or Abort Cassette Cycle?" & vbCrLf, New String() {"Retry", "Abort"})
                If response = "Abort" Then
                    RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                    Quit = True
                End If
            End If
        ElseIf thewafer.status.ErrorString = "Vacuum not detected" Then
            ' With PauseOnVacantSlot off, an empty slot is skipped with no prompt; with it on, the
            ' operator chooses, and Retry leaves the wafer and Quit unchanged.
            If configs.PauseOnVacantSlot Then
                response = getUserResponse("Empty cassette slot detected during last fetch operation.", "The end-effector vacuum sensor failed to detect an object at the current slot. " & vbCrLf & "CANCEL...Cancels the entire remaining cassette." & vbCrLf & "IGNORE...Skips and continues to the next slot.", New String() {"Retry", "Ignore", "Cancel"})
                ' Unlike Abort in the other prompts, Cancel sets Quit without raising the
                ' "Operation cancelled" status.
                If response = "Cancel" Then
                    Quit = True
                    Exit Sub
                End If
                If response = "Ignore" Then
                    setSlotIndicatorColor(thewafer.slot, configs.SkippedSlot)
                    thewafer.CancelAllOperations()
                End If
            Else
                setSlotIndicatorColor(thewafer.slot, configs.SkippedSlot)
                thewafer.CancelAllOperations()
            End If
        Else
            ' General fetch failure. Skip has the same effect as Ignore for a vacant slot: the
            ' skipped colour is shown and all of the wafer's operations are cancelled.
            response = getUserResponse("ERROR DETECTED", thewafer.status.ErrorString & vbCrLf & "Retry, Skip this wafer, or Abort Cassette Cycle?", New String() {"Retry", "Skip", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Retry" Then
            ElseIf response = "Skip" Then
                setSlotIndicatorColor(thewafer.slot, configs.SkippedSlot)
                thewafer.CancelAllOperations()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recovers from a failed PutMacro in the same way handlePutStageError does for the stage,
    ''' using the macro flag from findwafer in place of the stage flag.
    ''' </summary>
    Public Sub handlePutMacroError(ByVal thewafer As Wafer)
        Dim onRobot As Boolean = True
        Dim onMacro As Boolean
        Dim onStage As Boolean = False
        onMacro = True
        Dim checkOk As Boolean
        Dim response As String = ""
        findwafer(checkOk, onRobot, onStage, onMacro)
        If Not checkOk Then
            Exit Sub
        ElseIf onMacro And Not onRobot Then
            response = getUserResponse("ERROR DETECTED", thewafer.status.ErrorString & vbCrLf & "Ignore or Abort Cassette Cycle?", New String() {"Ignore", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Ignore" Then
                WaferOnMacro = thewafer
                WaferOnRobot = Nothing
                thewafer.done(Wafer.waferOperation.PutMacro)
            End If
        ElseIf Not onMacro And Not onRobot Then
            response = getUserResponse("No Wafer on Robot", "Attempted to put wafer on macro, but no wafer was detected." & vbCrLf & "Ignore or Abort Cassette Cycle?", New String() {"Ignore", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Ignore" Then
                thewafer.CancelAllOperations()
                WaferOnRobot = Nothing
                setSlotIndicatorColor(thewafer.slot, configs.ErrorSlot)
            End If
        ElseIf Not onMacro And onRobot Then
            response = getUserResponse("ERROR DETECTED", thewafer.status.ErrorString & vbCrLf & "Retry or Abort Cassette Cycle?", New String() {"Retry", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Retry" Then
            End If
        ElseIf onMacro And onRobot Then
            ' Unlike the stage case, no vacuum is released before this prompt, so the object must
            ' be removed as it lies.
            response = getUserResponse("UNEXPECTED WAFER ON MACRO", "Attempted to put wafer on macro, but an object was detected on the macro inspection station." & vbCrLf & "Must remove object from macro inspection station to continue." & vbCrLf & "Remove object and click Retry or Abort." & vbCrLf & "Retry or Abort Cassette Cycle?", New String() {"Retry", "Abort"})
            If response = "Abort" Then
                RaiseEvent StatusUpdate("LoadWafers", "Operation cancelled", "")
                Quit = True
            ElseIf response = "Retry" Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fetches a wafer from the stage, but only when some wafer is recorded on the stage; the
    ''' occupancy fields are not changed here.
    ''' </summary>
    Public Sub GetStage(ByVal theWafer As Wafer)
        If WaferOnStage IsNot Nothing Then
            RaiseEvent SubStatusUpdate("Getting wafer from stage, please wait...", -1)
            ' Other code that locks the same Wafer cannot act on it while its status is replaced
            ' and filled in by fl.
            SyncLock theWafer
                setSlotIndicatorColor(theWafer.slot, configs.InprocessSlot)
                ' The status comes from theStatus for this operation and is reset before fl runs,
                ' so the HadError test below is read only after this move.
                theWafer.status = theStatus(Wafer.waferOperation.GetStage)
                theWafer.status.reset()
                fl.GetWaferStage(theWafer.status)
                If Not theWafer.status.HadError Then
                    RaiseEvent SubStatusUpdate("Wafer successfully fetched from the stage.", 10)
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Returns a wafer to its own cassette slot. It does nothing, and leaves the status untouched,
    ''' when no wafer is recorded on the robot.
    ''' </summary>
    Public Sub PutCassette(ByVal theWafer As Wafer)
        Dim countdown As Integer
        If WaferOnRobot IsNot Nothing Then
            If Not CassetteLoaded(False) Then
                ' The outer loop posts the warning and the inner loop polls every 500 ms. After
                ' that comes a five-second countdown, which runs even when Quit or MustRehome
                ' ended the wait. Example: a cassette seated 2 s after the warning resumes after
                ' about 7 s, and if it is pulled again during the countdown, the outer loop warns
                ' again.
                Do While Not CassetteLoaded(False) And Not Quit And Not MustRehome
                    RaiseEvent StatusUpdate("LoadWafers", "CASSETTE MISSING or AJAR", "Ensure cassette is properly positioned on the elevator.")
                    Do While Not CassetteLoaded(False) And Not Quit And Not MustRehome
                        Thread.Sleep(500)
                    Loop
                    For countdown = 5 To 1 Step -1
                        RaiseEvent StatusUpdate("LoadWafers", "Continuing operation in " & countdown.ToString() & " seconds", "")
                        Thread.Sleep(1000)
                    Next
                Loop
                ' As in GetCassette, a wait that ends with no cassette cancels the placement.
                If Not CassetteLoaded(False) Then
                    theWafer.status.Cancelled = True
                    Exit Sub
                End If
                ' Mapping is only reached when the cassette was missing on entry. mapCassette is
                ' called until CassetteIsMapped, Quit or MustRehome, and an occupied destination
                ' slot fails the move with an error rather than a cancellation.
                If automap Then
                    Do While Not CassetteIsMapped And Not Quit And Not MustRehome
                        If mapCassette(False) Then
                            If theWafer.WaferInSlot() Then
                                theWafer.status.HadError = True
                                theWafer.status.ErrorString = "Object detected in destination cassette slot."
                                Exit Sub
                            End If
                        End If
                    Loop
                End If
            End If
            RaiseEvent SubStatusUpdate("Putting wafer in cassette slot " & theWafer.slot.ToString() & ", please wait...", -1)
            SyncLock theWafer
                setSlotIndicatorColor(theWafer.slot, configs.InprocessSlot)
                theWafer.status = theStatus(Wafer.waferOperation.PutCassette)
                theWafer.status.reset()
                ' The slot must be valid for the current cassette under the active settings index;
                ' otherwise no motion is commanded and the result depends only on the reset
                ' status.
                If configs.ValidSlotNumbers(CInt(configs.CurrentCassette), theWafer.slot)(configs.altSettingsIndex) Then fl.PutWaferCassette(theWafer.slot, False, theWafer.status)
                If Not theWafer.status.HadError Then
                    RaiseEvent SubStatusUpdate("Wafer " & theWafer.slot.ToString() & " successfully placed in cassette.", 10)
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Makes the operator clear every wafer from the machine, then homes the loader and checks each
    ''' vacuum channel. Returns False when homing reports an error or throws, and True otherwise,
    ''' including when shutdown stops it before homing.
    ''' </summary>
    Public Function HomeLoader() As Boolean
        Dim checkedOk As Boolean = False
        Dim response As String
        Dim wafersFound() As Boolean
        Dim location As String
        Dim homeStatus As ActionStatus
        Dim vac As Enums.Vac
        Do While Not checkedOk And Not shutdown
            Try
                ' Elements 0 to 2 flag the end effector, stage and macro, in that order; when
                ' element 3 is True the removal loop is skipped.
                wafersFound = verifyNoWafer()
                Do While Not wafersFound(3) And Not shutdown
                    RaiseEvent EnableSetupPanel(admin)
                    ' Seeding the reply with "Stage" makes the prompt loop run at least once.
                    response = "Stage"
                    Do While response <> "Retry"
                        location = ""
                        ' Builds a readable list of places, e.g. elements 0 and 2 set give "end
                        ' effector and the macro".
                        If wafersFound(0) Then location = "end effector"
                        If wafersFound(1) Then
                            If location = "" Then
                                location = "stage"
                            Else
                                location &= " and the stage"
                            End If
                        End If
                        If wafersFound(2) Then
                            If location = "" Then
                                location = "macro"
                            Else
                                location &= " and the macro"
                            End If
                        End If
                        response = getUserResponse("ERROR: REMOVE WAFER", "Wafers must be removed before re-homing system to prevent" & vbCrLf & "the possibility of wafer damage." & vbCrLf & "Wafers were detected on the " & location & vbCrLf & "Remove wafer(s) from stage and system and click 'Retry' to continue." & vbCrLf & "Use the other buttons to disable vacuum so that wafers can be removed manually," & vbCrLf & "or log in as Admin and access Setup.", New String() {"Retry", "Stage", "End Effector"})
                        ' The vacuum buttons release a vacuum, wait 300 ms and prompt again with
                        ' the same location list, because wafersFound is only re-read after Retry.
                        If response = "Stage" Then
                            comm.SetVacuum(Enums.Vac.Stage, False)
                            Thread.Sleep(300)
                        ElseIf response = "End Effector" Then
                            comm.SetVacuum(Enums.Vac.End_effector, False)
                            Thread.Sleep(300)
                        End If
                        ' VB string equality treats Nothing as an empty string, so a Nothing or
                        ' empty reply leaves both loops and the check counts as passed without
                        ' checking again.
                        If response = Nothing Then Exit Do
                    Loop
                    If response = Nothing Then Exit Do
                    wafersFound = verifyNoWafer()
                Loop
                checkedOk = True
            Catch ex As Exception
                ' Any exception during the check shows a Retry-only prompt and repeats the whole
                ' check, which continues until it succeeds or shutdown is set.
                checkedOk = False
                response = getUserResponse("SERIOUS ERROR", "Can't check for wafers - probably a communications failure." & vbCrLf & "Error message: " & ex.Message & vbCrLf & "If handler is powered up and communications are active, can login as admin to access Setup." & vbCrLf & "Click 'Retry' to continue." & vbCrLf, New String() {"Retry"})
                RaiseEvent EnableSetupPanel(admin)
            End Try
        Loop

        If Not shutdown Then
            RaiseEvent StatusUpdate("Homing", "Homing handler please wait.....", "")
            Try
                homeStatus = New ActionStatus()
                ' Homing runs while MasterStatus is locked, so other code that locks MasterStatus
                ' waits until fl.HomeLoader returns.
                SyncLock MasterStatus
                    fl.HomeLoader(homeStatus)
                End SyncLock
                ' A homing error returns before the vacuum checks and leaves MustRehome set as it
                ' was.
                If homeStatus.HadError Then
                    MsgBox(homeStatus.ErrorString, MsgBoxStyle.Exclamation, Application.ProductName)
                    Return False
                End If
                ' Each vacuum channel is checked in turn, and an exception on one is ignored so
                ' the rest are still checked and homing still succeeds.
                For Each vac In [Enum].GetValues(GetType(Enums.Vac))
                    Try
                        comm.CheckVacuum(vac)
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
                Return False
            End Try
        End If
        ' Reached both after successful homing and when shutdown skipped it; in both cases the
        ' status line is cleared and MustRehome is reset.
        RaiseEvent StatusUpdate("Homing", "", "")
        MustRehome = False
        Return True
    End Function

    ''' <summary>
    ''' Fetches a wafer from the macro station, flipping it when its backside stage step is still
    ''' pending. Only acts when some wafer is recorded on the macro.
    ''' </summary>
    Public Sub GetMacro(ByVal theWafer As Wafer)
        If WaferOnMacro IsNot Nothing Then
            RaiseEvent SubStatusUpdate("Getting wafer from macro inspection station, please wait...", -1)
            SyncLock theWafer
                setSlotIndicatorColor(theWafer.slot, configs.InprocessSlot)
                theWafer.status = theStatus(Wafer.waferOperation.GetMacro)
                theWafer.status.reset()
                ' Example: with BottomStageEnabled set and BacksideStage not yet finished, the
                ' fetch asks for a flip, unless Quit is already set.
                If Not Quit And theWafer.BottomStageEnabled And Not theWafer.getOperationFinished(Wafer.waferOperation.BacksideStage) Then
                    fl.GetWaferMacro(theWafer.status, True)
                    ' flipped becomes True only after a successful flip, and is cleared on the
                    ' other path whatever the result. PutMacro and GetCassette both read it later.
                    If Not theWafer.status.HadError Then theWafer.flipped = True
                Else
                    fl.GetWaferMacro(theWafer.status, False)
                    theWafer.flipped = False
                End If
                If Not theWafer.status.HadError Then
                    RaiseEvent SubStatusUpdate("Wafer successfully fetched from macro inspection station.", 10)
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Places the wafer on the stage. It returns with the status untouched when any wafer is
    ''' already recorded there.
    ''' </summary>
    Public Sub PutStage(ByVal theWafer As Wafer)
        If WaferOnStage IsNot Nothing Then
            Exit Sub
        Else
            RaiseEvent SubStatusUpdate("Putting wafer on the stage, please wait...", -1)
            SyncLock theWafer
                setSlotIndicatorColor(theWafer.slot, configs.InprocessSlot)
                theWafer.status = theStatus(Wafer.waferOperation.PutStage)
                theWafer.status.reset()
                fl.PutWaferStage(theWafer.status)
                If Not theWafer.status.HadError Then
                    RaiseEvent SubStatusUpdate("Wafer successfully placed on stage.", 10)
                End If
            End SyncLock
        End If
    End Sub

    Public Sub GetCassette(ByVal theWafer As Wafer)
        Dim countdown As Integer
        If Not CassetteLoaded(False) Then
            Do While Not CassetteLoaded(False) And Not Quit And Not MustRehome
                RaiseEvent StatusUpdate("LoadWafers", "CASSETTE MISSING or AJAR", "Ensure cassette is properly positioned on the elevator.")
                Do While Not CassetteLoaded(False) And Not Quit And Not MustRehome
                    Thread.Sleep(500)
                Loop
                For countdown = 5 To 1 Step -1
                    RaiseEvent StatusUpdate("LoadWafers", "Continuing operation in " & countdown.ToString() & " seconds", "")
                    Thread.Sleep(1000)
                Next
            Loop
            ' A wait ended by Quit or a rehome, with no cassette, cancels the fetch.
            If Not CassetteLoaded(False) Then
                theWafer.status.Cancelled = True
                Exit Sub
            End If
            If automap Then
                Do While Not CassetteIsMapped And Not Quit And Not MustRehome
                    If mapCassette(False) Then
                        If Not theWafer.WaferInSlot() Then
                            theWafer.status.HadError = True
                            theWafer.status.ErrorString = "Wafer not detected in slot."
                            Exit Sub
                        End If
                    End If
                Loop
            End If
        End If
        RaiseEvent SubStatusUpdate("Fetch sample from slot: " & theWafer.slot.ToString() & " Please wait...", -1)
        SyncLock theWafer
            setSlotIndicatorColor(theWafer.slot, configs.InprocessSlot)
            theWafer.status = theStatus(Wafer.waferOperation.GetCassette)
            theWafer.status.reset()
            If configs.ValidSlotNumbers(CInt(configs.CurrentCassette), theWafer.slot)(configs.altSettingsIndex) Then fl.GetWaferCassette(theWafer.slot, theWafer.flipped, theWafer.status)
            If Not theWafer.status.HadError Then
                RaiseEvent SubStatusUpdate("Wafer " & theWafer.slot.ToString() & " successfully fetched from cassette.", 10)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Places the wafer on the macro station. It returns with the status untouched when any wafer
    ''' is already recorded there.
    ''' </summary>
    Public Sub PutMacro(ByVal theWafer As Wafer)
        If WaferOnMacro IsNot Nothing Then
            Exit Sub
        Else
            RaiseEvent SubStatusUpdate("Putting wafer on the macro inspection station, please wait...", -1)
            SyncLock theWafer
                setSlotIndicatorColor(theWafer.slot, configs.InprocessSlot)
                theWafer.status = theStatus(Wafer.waferOperation.PutMacro)
                theWafer.status.reset()
                ' The wafer's flipped state chooses the flag passed to PutWaferMacro, so a wafer
                ' flipped during GetMacro is put back with the matching flag.
                If theWafer.flipped Then
                    fl.PutWaferMacro(theWafer.status, True)
                Else
                    fl.PutWaferMacro(theWafer.status, False)
                End If
                If Not theWafer.status.HadError Then
                    RaiseEvent SubStatusUpdate("Wafer successfully placed on macro inspection station.", 10)
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Returns the first valid slot's wafer whose next operation is a fetch from the cassette, or
    ''' Nothing when no such slot remains. Example: with ReverseLoadOrder set and slots 3 and 20
    ''' both waiting, slot 20 is returned.
    ''' </summary>
    Public Function getNextWafer() As Wafer
        If configs.ReverseLoadOrder Then
            For slot As Integer = 25 To 1 Step -1
                If configs.ValidSlotNumbers(CInt(configs.CurrentCassette), slot)(configs.altSettingsIndex) Then
                    ' The cassette is indexed by slot number from 1 to 25, and only slots valid
                    ' for the current cassette and settings index are looked at.
                    Dim nextWafer As Wafer = cassette(slot)
                    If nextWafer.getNextOperation() = Wafer.waferOperation.GetCassette Then Return nextWafer
                End If
            Next
        Else
            For slot As Integer = 1 To 25
                If configs.ValidSlotNumbers(CInt(configs.CurrentCassette), slot)(configs.altSettingsIndex) Then
                    Dim nextWafer As Wafer = cassette(slot)
                    If nextWafer.getNextOperation() = Wafer.waferOperation.GetCassette Then Return nextWafer
                End If
            Next
        End If
        Return Nothing
    End Function
End Class
