' Tracks one wafer's inspection plan and its progress through cassette, macro and stage moves. The
' enable properties set private plan flags; start() turns them into requested operations and
' clears two Boolean arrays indexed by waferOperation. done(), macroInspectionFinished() and
' stageInspectionFinished() record progress, and getNextOperation() scans a fixed priority order
' to choose the next step, or None while waiting or when finished. The expected order of calls is:
' set the enables, call start(), then alternate getNextOperation() with the matching completion
' call.
Option Strict On

Imports TorleLio.Enums

Public Class Wafer

    ''' <summary>
    ''' Members are used directly as array indices through CInt, so their values must stay
    ''' contiguous from 0; the order in which steps run is set in getNextOperation, not here.
    ''' </summary>
    Public Enum waferOperation
        None
        GetCassette
        PutCassette
        GetStage
        PutStage
        GetMacro
        PutMacro
        TopsideMacro
        BacksideMacro
        TopsideStage
        BacksideStage
        InitialMacro
    End Enum

    ''' <summary>
    ''' Plan flags, read only by start(); changing them afterwards has no effect until start() runs
    ''' again.
    ''' </summary>
    Private doTopStage As Boolean = False
    Private doBottomStage As Boolean = False
    Private doTopMacro As Boolean = False
    Private doBottomMacro As Boolean = False
    Private doInitialMacro As Boolean = False
    ''' <summary>
    ''' While False, getNextOperation returns None whatever has been requested.
    ''' </summary>
    Private hasWafer As Boolean

    ''' <summary>
    ''' When True, every enable property setter silently ignores the assigned value.
    ''' </summary>
    Public disableEdits As Boolean = False

    ''' <summary>
    ''' The bound is the member count minus one because a Visual Basic array bound is the upper
    ''' index; the 12 members give indices 0 to 11.
    ''' </summary>
    Private operationRequested(System.Enum.GetNames(GetType(waferOperation)).Count - 1) As Boolean
    Private operationCompleted(System.Enum.GetNames(GetType(waferOperation)).Count - 1) As Boolean

    ''' <summary>
    ''' MacroFinished lets GetMacro be returned; StageFinished makes the stage-related branches of
    ''' getNextOperation return GetStage.
    ''' </summary>
    Private MacroFinished As Boolean
    Private StageFinished As Boolean

    ''' <summary>
    ''' GetCassette is scanned first, so it is next only while the wafer has not yet been taken from
    ''' the cassette; in that case all requests are dropped.
    ''' </summary>
    Public Sub vacant()
        If getNextOperation() = waferOperation.GetCassette Then
            CancelAllOperations()
        End If
        hasWafer = False
    End Sub

    Public Sub occupied()
        hasWafer = True
    End Sub

    ''' <summary>
    ''' Marks completion without checking that the operation was requested.
    ''' </summary>
    Public Sub done(ByVal op As waferOperation)
        operationCompleted(CInt(op)) = True
    End Sub

    Public Sub macroInspectionFinished()
        MacroFinished = True
    End Sub

    Public Function isMacroFinished() As Boolean
        Return MacroFinished
    End Function

    ''' <summary>
    ''' A pending backside stage pass comes first (the wafer lies flipped); any other pass is the
    ''' topside one. Either way the wafer is next fetched from the stage.
    ''' </summary>
    Public Sub stageInspectionFinished()
        StageFinished = True
        If operationRequested(CInt(waferOperation.BacksideStage)) And Not operationCompleted(CInt(waferOperation.BacksideStage)) Then
            operationCompleted(CInt(waferOperation.BacksideStage)) = True
        Else
            operationCompleted(CInt(waferOperation.TopsideStage)) = True
        End If
        ' Cleared in both branches, so each stage pass ends with its own GetStage.
        operationCompleted(CInt(waferOperation.GetStage)) = False
    End Sub

    ''' <summary>
    ''' Only the requests are cleared; completion flags stay until start() resets them.
    ''' </summary>
    Public Sub CancelAllOperations()
        For Each i As waferOperation In [Enum].GetValues(GetType(waferOperation))
            operationRequested(CInt(i)) = False
        Next
    End Sub

    ''' <summary>
    ''' Resets all progress and rebuilds the requests from the plan flags. With only TopStageEnabled
    ''' set, GetCassette, PutStage, TopsideStage, GetStage and PutCassette are requested.
    ''' BottomStageEnabled also enters the second block and adds GetMacro and PutMacro.
    ''' </summary>
    Public Sub start()
        rejected = False
        flipped = False
        For Each i As waferOperation In [Enum].GetValues(GetType(waferOperation))
            operationRequested(CInt(i)) = False
            operationCompleted(CInt(i)) = False
        Next
        MacroFinished = False
        StageFinished = False
        If doTopStage Or doBottomStage Then
            operationRequested(CInt(waferOperation.GetStage)) = True
            operationRequested(CInt(waferOperation.PutStage)) = True
            operationRequested(CInt(waferOperation.GetCassette)) = True
            operationRequested(CInt(waferOperation.PutCassette)) = True
            If doTopStage Then
                operationRequested(CInt(waferOperation.TopsideStage)) = True
            End If
            If doBottomStage Then
                operationRequested(CInt(waferOperation.BacksideStage)) = True
            End If
        End If

        If doBottomStage Or doTopMacro Or doBottomMacro Or doInitialMacro Then
            operationRequested(CInt(waferOperation.GetCassette)) = True
            operationRequested(CInt(waferOperation.PutCassette)) = True
            operationRequested(CInt(waferOperation.GetMacro)) = True
            operationRequested(CInt(waferOperation.PutMacro)) = True
            If doBottomMacro Then
                operationRequested(CInt(waferOperation.BacksideMacro)) = True
            End If
            If doTopMacro Then
                operationRequested(CInt(waferOperation.TopsideMacro)) = True
            End If
            If doInitialMacro Then
                operationRequested(CInt(waferOperation.InitialMacro)) = True
            End If
        End If

    End Sub

    Public Function getOperationFinished(ByVal op As waferOperation) As Boolean
        Return operationCompleted(CInt(op))
    End Function

    ''' <summary>
    ''' The new wafer starts occupied and unassigned to a slot (-1), with its own ActionStatus built
    ''' from the parent's.
    ''' </summary>
    Public Sub New(ByVal parentstatus As ActionStatus)
        slot = -1
        waferSize = CassetteSwitch.NONE
        altSettings = 0
        status = New ActionStatus(parentstatus)
        color = Drawing.Color.Black
        hasWafer = True
        rejected = False
        flipped = False
        returnFlipped = False
    End Sub

    Public status As ActionStatus
    Public slot As Integer
    Public waferSize As CassetteSwitch
    Public altSettings As Integer
    Public color As Drawing.Color
    Public rejected As Boolean
    Public flipped As Boolean
    Public returnFlipped As Boolean

    ''' <summary>
    ''' Each enable property follows the same pattern: the getter returns the flag and the setter is
    ''' ignored while disableEdits is True.
    ''' </summary>
    Public Property TopStageEnabled() As Boolean
        Get
            Return doTopStage
        End Get
        Set(ByVal value As Boolean)
            If Not disableEdits Then
                doTopStage = value
            End If
        End Set
    End Property

    Public Property BottomStageEnabled() As Boolean
        Get
            Return doBottomStage
        End Get
        Set(ByVal value As Boolean)
            If Not disableEdits Then
                doBottomStage = value
            End If
        End Set
    End Property

    Public Property BottomMacroEnabled() As Boolean
        Get
            Return doBottomMacro
        End Get
        Set(ByVal value As Boolean)
            If Not disableEdits Then
                doBottomMacro = value
            End If
        End Set
    End Property
    Public Property TopMacroEnabled() As Boolean
        Get
            Return doTopMacro
        End Get
        Set(ByVal value As Boolean)
            If Not disableEdits Then
                doTopMacro = value
            End If
        End Set
    End Property

    Public Property InitialMacroEnabled() As Boolean
        Get
            Return doInitialMacro
        End Get
        Set(ByVal value As Boolean)
            If Not disableEdits Then
                doInitialMacro = value
            End If
        End Set
    End Property

    Public Function WaferInSlot() As Boolean
        Return hasWafer
    End Function

    ''' <summary>
    ''' Only the first requested but uncompleted operation in the scan order decides the result. A
    ''' topside-only plan, for example, yields GetCassette, then PutStage, then None while
    ''' TopsideStage waits. stageInspectionFinished then completes TopsideStage and clears GetStage,
    ''' so the scan reaches GetStage and, after that is done, PutCassette.
    ''' </summary>
    Public Function getNextOperation() As waferOperation
        If Not hasWafer Then
            Return waferOperation.None
        End If
        For Each i As waferOperation In New waferOperation() {waferOperation.GetCassette, _
                                                              waferOperation.PutMacro, _
                                                              waferOperation.InitialMacro, _
                                                              waferOperation.BacksideMacro, _
                                                              waferOperation.TopsideMacro, _
                                                              waferOperation.GetMacro, _
                                                              waferOperation.PutStage, _
                                                              waferOperation.BacksideStage, _
                                                              waferOperation.TopsideStage, _
                                                              waferOperation.GetStage, _
                                                              waferOperation.PutCassette}
            If operationRequested(CInt(i)) And Not operationCompleted(CInt(i)) Then
                If (i = waferOperation.PutMacro) Then
                    ' Once a stage inspection has finished, the wafer returns to the macro only
                    ' after it has been fetched from the stage.
                    If StageFinished Then
                        If operationCompleted(CInt(waferOperation.GetStage)) Then
                            StageFinished = False
                            Return i
                        Else
                            Return waferOperation.GetStage
                        End If
                    Else
                        Return i
                    End If
                ElseIf (i = waferOperation.GetMacro) Then
                    If MacroFinished Then
                        Return i
                    Else
                        Return waferOperation.None
                    End If
                ElseIf (i = waferOperation.BacksideStage) Then
                    If StageFinished Then
                        Return waferOperation.GetStage
                    Else
                        Return i
                    End If
                ElseIf (i = waferOperation.TopsideStage) Then
                    ' A finished backside pass sends the wafer back through the macro (to turn it
                    ' over) and onto the stage again, so the macro put and get and the stage put
                    ' completions are reset.
                    If StageFinished Then
                        operationCompleted(CInt(waferOperation.PutMacro)) = False
                        operationCompleted(CInt(waferOperation.GetMacro)) = False
                        operationCompleted(CInt(waferOperation.PutStage)) = False
                        Return waferOperation.GetStage
                    Else
                        ' None means the stage inspection is still running.
                        Return waferOperation.None
                    End If
                End If
                ' All other operations (cassette moves, macro passes, PutStage, GetStage) are
                ' returned as soon as they are pending.
                Return i
            End If
        Next
        ' Also returned when every requested operation is complete, which means the wafer's plan
        ' is finished.
        Return waferOperation.None
    End Function

End Class
