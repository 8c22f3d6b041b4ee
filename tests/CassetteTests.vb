''' <summary>
''' The cassette jobs through the program's own Core as the main window joins it (do_init: connect,
''' home, start the robot, macro, stage and cassette-check threads), against the handler stand-in
''' over the serial link. The test thread plays the operator: it answers prompts, presses the macro
''' finished button and moves the stage away and back, as a person would on the stand-in's input.
''' </summary>
Public Class CassetteTests
    ''' <summary>
    ''' Set by Start or IdleCore; every helper below acts on this one Core, so a test must set it
    ''' before calling them.
    ''' </summary>
    Private core As Core
    ''' <summary>
    ''' Maps a prompt header to the reply Prompted writes to TheUserResponse; a header with no entry
    ''' gets no reply from the test.
    ''' </summary>
    Private ReadOnly answers As New Dictionary(Of String, String)
    Private ReadOnly prompts As New List(Of String)
    ''' <summary>
    ''' Also the single lock object for prompts, steps, colors and lastStatus, which the Core's
    ''' event handlers fill while the test thread reads them.
    ''' </summary>
    Private ReadOnly steps As New List(Of String)
    ''' <summary>
    ''' Entries read "slot colourName", e.g. "2 " followed by the background colour's name;
    ''' ColorShown drops a repeat of the previous entry.
    ''' </summary>
    Private ReadOnly colors As New List(Of String)
    ''' <summary>
    ''' Holds only the latest message per sender, so Status sees the current state of each sender
    ''' and not its history.
    ''' </summary>
    Private lastStatus As New Dictionary(Of String, String)
    ''' <summary>
    ''' Mirrors CassetteCycleRunningChanged; the reset and vacant-slot tests poll it to see the
    ''' cycle end.
    ''' </summary>
    Private running As Boolean

    Private Sub Start(ByVal link As HandlerLink)
        core = New Core
        Dim ready As Boolean = False
        ' The answer is registered before do_init so the home prompt raised during start-up is
        ' answered at once.
        answers("Remove Wafers and Home Loader") = "Home"
        ' Ready only when a NowHoming event reports both homing and allowHome False; an event with
        ' either one True leaves or puts it back to False.
        AddHandler core.NowHoming, Sub(homing, allowHome) ready = Not homing And Not allowHome
        AddHandler core.CassetteCycleRunningChanged, Sub(r) running = r
        AddHandler core.NeedUserResponse, AddressOf Prompted
        AddHandler core.StatusUpdate, AddressOf StatusShown
        AddHandler core.SetCheckboxColor, AddressOf ColorShown
        ' All handlers are attached before do_init, so no event raised while it starts the threads
        ' is missed.
        core.do_init()
        Assert.True(PumpUntil(Function() ready, 60000), "The handler was not homed.")
        ' Both waits fail the test through Assert.True instead of hanging: 60 s for homing, 5 s
        ' for the expected cassette to read S_8.
        Assert.True(PumpUntil(Function() core.configs.ExpectedCassette = CassetteSwitch.S_8, 5000))
    End Sub

    Private Sub Prompted(ByVal header As String, ByVal detail As String, ByVal options() As String)
        SyncLock steps
            prompts.Add(header)
        End SyncLock
        ' Runs on whatever thread raised NeedUserResponse; answers is only written by the test
        ' thread before the prompt can appear, so it is read outside the lock.
        If answers.ContainsKey(header) Then core.TheUserResponse = answers(header)
    End Sub

    ''' <summary>
    ''' Notes each step that waits for the operator: a macro step (its first word) or a stage pass.
    ''' </summary>
    Private Sub StatusShown(ByVal sender As String, ByVal message As String, ByVal detail As String)
        SyncLock steps
            lastStatus(sender) = message
            ' A message ending in "Enabled" is recorded as the slot on the macro plus the
            ' message's first word, e.g. slot 2 with an "Initial …" message gives "2 Initial
            ' macro".
            If message.EndsWith("Enabled") Then steps.Add(core.WaferOnMacro.slot & " " & message.Split(" "c)(0) & " macro")
            ' The side comes from the sixth word of detail (index 5), e.g. "2 backside stage"; a
            ' detail with fewer than six words would throw here.
            If message = "Waiting for operator" Then steps.Add(core.WaferOnStage.slot & " " & detail.Split(" "c)(5) & " stage")
        End SyncLock
    End Sub

    Private Sub ColorShown(ByVal slot As Integer, ByVal fore As Color, ByVal back As Color)
        SyncLock steps
            ' LastOrDefault gives Nothing on an empty list, which differs from any entry, so the
            ' first colour is always kept and repeated reports for a slot collapse into one.
            If colors.LastOrDefault() <> slot & " " & back.Name Then colors.Add(slot & " " & back.Name)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Called from every test's Finally, so the core is closed even after a failed assertion; the
    ''' 30 s wait's result is not checked.
    ''' </summary>
    Private Sub Finish()
        core.close()
        PumpUntil(Function() core.AllClosed(), 30000)
        core.configs.ShuttingDown = True
    End Sub

    Private Function Status(ByVal sender As String) As String
        SyncLock steps
            ' A sender that never reported gives "", the same value Operate waits for after a
            ' stage pass.
            Return If(lastStatus.ContainsKey(sender), lastStatus(sender), "")
        End SyncLock
    End Function

    Private Sub MapCassette()
        core.handleManualMapCassetteRequest()
        ' Mapping counts as finished when ManualRemapCassettePending clears, within 30 s.
        Assert.True(PumpUntil(Function() Not core.ManualRemapCassettePending, 30000))
    End Sub

    Private Sub SelectSlot(ByVal slot As Integer, ByVal macro As Boolean, ByVal stage As Boolean)
        ' One flag drives all three macro operations and the other both stage passes; the tests
        ' never select them separately.
        core.cassette(slot).InitialMacroEnabled = macro
        core.cassette(slot).TopMacroEnabled = macro
        core.cassette(slot).BottomMacroEnabled = macro
        core.cassette(slot).TopStageEnabled = stage
        core.cassette(slot).BottomStageEnabled = stage
    End Sub

    ''' <summary>
    ''' Plays the operator until done: holds the macro finished button while a macro step waits for
    ''' it, and moves the stage away from its load position and back when asked to inspect.
    ''' </summary>
    Private Function Operate(ByVal link As HandlerLink, ByVal done As Func(Of Boolean), ByVal timeoutMs As Integer) As Boolean
        Return PumpUntil(Function()
                             ' Polled on each pass of the outer PumpUntil; while any macro
                             ' operation is running the button is pressed and held for 600 ms.
                             If core.theStatus(Wafer.waferOperation.InitialMacro).Running Or core.theStatus(Wafer.waferOperation.TopsideMacro).Running Or core.theStatus(Wafer.waferOperation.BacksideMacro).Running Then
                                 link.Send("press E25")
                                 ' A condition that never holds makes PumpUntil pump for the full
                                 ' 600 ms, which serves as the hold time.
                                 PumpUntil(Function() False, 600)
                             End If
                             ' A stage pass is answered by setting input E36 to 0, waiting up to 5
                             ' s for the status to change, then returning E36 to auto and waiting
                             ' for the status to clear.
                             If Status("StageInspection") = "Waiting for operator" Then
                                 link.Send("set E36 0")
                                 PumpUntil(Function() Status("StageInspection") <> "Waiting for operator", 5000)
                                 link.Send("set E36 auto")
                                 PumpUntil(Function() Status("StageInspection") = "", 5000)
                             End If
                             ' done is checked only after both operator actions, so the whole loop
                             ' is bounded by timeoutMs alone.
                             Return done()
                         End Function, timeoutMs)
    End Function

    <Fact>
    Public Sub MappingFindsExactlyTheWafersInTheCassette()
        Using link As New HandlerLink("--slots 2,4,25")
            Start(link)
            Try
                MapCassette()
                Assert.True(core.CassetteIsMapped)
                ' Scans slots 1 to 25 so that a wafer wrongly seen in any other slot fails the
                ' comparison.
                Assert.Equal({2, 4, 25}, Enumerable.Range(1, 25).Where(Function(s) core.cassette(s).WaferInSlot()).ToArray())
                For Each slot As String In {"2", "4", "25"}
                    link.Send("take " & slot)
                Next
                ' After the three wafers are taken from the link, a second mapping must clear
                ' every slot; the earlier map must not be reused.
                MapCassette()
                Assert.True(core.CassetteIsMapped)
                Assert.Empty(Enumerable.Range(1, 25).Where(Function(s) core.cassette(s).WaferInSlot()))
            Finally
                Finish()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CycleTakesEachWaferThroughItsOperationsOnceAndBackToItsSlot()
        Using link As New HandlerLink("--slots 2,3,6")
            Start(link)
            Try
                MapCassette()
                ' Slot 2 gets every operation, slot 3 only the stage, and slot 6 none, so 6 must
                ' stay in the cassette untouched.
                SelectSlot(2, True, True)
                SelectSlot(3, False, True)
                core.startCassetteCycle()
                ' The cycle is taken as ended when LoadWafers shows "Change Cassette"; Operate
                ' answers every macro and stage wait until then.
                Assert.True(Operate(link, Function() Status("LoadWafers") = "Change Cassette", 240000), "The cycle did not end.")

                ' Slot 2 runs its three macro steps, backside before topside, before either stage
                ' pass; slot 3 has only its two stage passes and slot 6 none.
                Assert.Equal("2 Initial macro,2 Backside macro,2 Topside macro,2 backside stage,2 topside stage,3 backside stage,3 topside stage", String.Join(",", steps))
                ' Every wafer is back in its slot (2, 3, 6) with the other counts at zero.
                Assert.Equal("size 32 slots 2,3,6 ee 0 macro 0 stage 0", link.Send("state"))
                ' In process, on the macro, macro done, on the stage; completed once back in the cassette.
                Dim c As Configuration = core.configs
                ' Drops slot 2's colours from before its first in-process colour, so the
                ' comparison starts when the cycle picks the wafer up.
                Dim slot2 = colors.Where(Function(x) x.StartsWith("2 ")).SkipWhile(Function(x) x <> "2 " & c.InprocessSlot.Name)
                Assert.Equal({c.InprocessSlot, c.OnMacroSlot, c.InprocessSlot, c.CompletedSlot, c.InprocessSlot, c.OnStageSlot}.Select(Function(x) "2 " & x.Name), slot2.Take(6))
                ' The final colour of both processed slots must be CompletedSlot.
                Assert.Equal({"2 " & c.CompletedSlot.Name, "3 " & c.CompletedSlot.Name}, {slot2.Last(), colors.Last(Function(x) x.StartsWith("3 "))})
                ' Only the home prompt from Start is allowed; a full cycle raises no prompt.
                Assert.Empty(prompts.Skip(1))
            Finally
                Finish()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ResetDuringACycleReturnsTheWaferAndEndsTheCycle()
        Using link As New HandlerLink("--slots 2,3")
            Start(link)
            Try
                SelectSlot(2, False, True)
                SelectSlot(3, False, True)
                core.startCassetteCycle()
                Assert.True(PumpUntil(Function() Status("StageInspection") = "Waiting for operator", 60000))
                ' Slot 2, the lowest selected slot, has left the cassette and its wafer is on the
                ' stage.
                Assert.Equal("size 32 slots 3 ee 0 macro 0 stage 1", link.Send("state"))
                core.ResetCassette()
                Assert.True(PumpUntil(Function() Not running, 60000), "The cycle did not end.")
                ' After the reset, wafer 2 is back in slot 2 and the stage count is 0.
                Assert.Equal("size 32 slots 2,3 ee 0 macro 0 stage 0", link.Send("state"))
            Finally
                Finish()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ASlotEmptiedAfterMappingAsksAndCancelEndsTheCassette()
        Using link As New HandlerLink("--slots 2,3")
            Start(link)
            Try
                ' With PauseOnVacantSlot on, a slot mapped as full and found empty raises the
                ' prompt answered below with "Cancel".
                core.configs.PauseOnVacantSlot = True
                answers("Empty cassette slot detected during last fetch operation.") = "Cancel"
                MapCassette()
                ' The wafer is taken after mapping, so the map still lists slot 2 when the cycle
                ' fetches it.
                link.Send("take 2")
                SelectSlot(2, True, False)
                SelectSlot(3, True, False)
                core.startCassetteCycle()
                ' Waits for the cycle to start first, so the later check for Not running cannot
                ' pass before it begins.
                Assert.True(PumpUntil(Function() running, 5000))
                Assert.True(PumpUntil(Function() Not running, 60000), "The cycle did not end.")
                Assert.Equal({"Remove Wafers and Home Loader", "Empty cassette slot detected during last fetch operation."}, prompts)
                Assert.Equal("size 32 slots 3 ee 0 macro 0 stage 0", link.Send("state"))
                ' No macro step ran, so slot 3 was never processed once Cancel ended the cassette.
                Assert.Empty(steps)
            Finally
                Finish()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A wafer with every operation on, driven as the threads drive it: each operation the wafer
    ''' names is done, and a wait (None, or a stage pass) ends when its inspection finishes.
    ''' </summary>
    <Fact>
    Public Sub NextOperationTurnsTheWaferOverOnTheMacroBetweenItsBacksideAndTopsidePasses()
        Dim w As New Wafer(New ActionStatus) With {.InitialMacroEnabled = True, .TopMacroEnabled = True, .BottomMacroEnabled = True, .TopStageEnabled = True, .BottomStageEnabled = True}
        w.start()
        Dim ops As New List(Of Wafer.waferOperation)
        Dim onMacro, onStage As Boolean
        Dim op As Wafer.waferOperation
        Do
            op = w.getNextOperation()
            ops.Add(op)
            ' A None while the wafer sits on the macro is its inspection wait, ended by
            ' macroInspectionFinished.
            If op = Wafer.waferOperation.None And onMacro Then
                w.macroInspectionFinished()
            ElseIf (op = Wafer.waferOperation.None Or op = Wafer.waferOperation.BacksideStage) And onStage Then
                w.stageInspectionFinished()
            ElseIf op <> Wafer.waferOperation.None Then
                w.done(op)
                ' onMacro turns on with PutMacro and stays on through the macro operations until
                ' GetMacro; onStage is on only right after PutStage.
                onMacro = (op = Wafer.waferOperation.PutMacro Or (onMacro And op <> Wafer.waferOperation.GetMacro))
                onStage = (op = Wafer.waferOperation.PutStage)
            End If
        Loop Until ops.Count = 25 Or (op = Wafer.waferOperation.None And Not onMacro And Not onStage)
        ' The second PutMacro and GetMacro have no None between them, so the turnover needs no
        ' inspection; the topside stage pass shows as a None wait, not as its own operation.
        Assert.Equal("GetCassette PutMacro InitialMacro BacksideMacro TopsideMacro None GetMacro PutStage BacksideStage GetStage PutMacro GetMacro PutStage None GetStage PutCassette None", String.Join(" ", ops))
    End Sub

    Private Shared Function IdleCore() As Core
        ' Builds a Core without do_init and points the settings at a path under the temp folder.
        UseSettings(IO.Path.Combine(IO.Path.GetTempPath(), "no-handler-here"))
        Dim c As New Core
        c.configs.CurrentCassette = CassetteSwitch.S_8
        c.configs.ShuttingDown = True
        Return c
    End Function

    <Fact>
    Public Sub LoadOrderTakesTheLowestSelectedSlotFirstAndReverseOrderTheHighest()
        core = IdleCore()
        SelectSlot(7, True, False)
        SelectSlot(12, False, True)
        ' Only the started slots 7 and 12 are candidates for getNextWafer.
        core.cassette(7).start()
        core.cassette(12).start()
        Assert.Equal(7, core.getNextWafer().slot)
        core.configs.ReverseLoadOrder = True
        ' The same two started wafers give the highest slot once ReverseLoadOrder is set.
        Assert.Equal(12, core.getNextWafer().slot)
    End Sub

    <Fact>
    Public Sub SlotColourShowsWhichOperationsTheSlotHas()
        core = IdleCore()
        SelectSlot(1, True, True)
        SelectSlot(2, False, True)
        SelectSlot(3, True, False)
        Dim c As Configuration = core.configs
        ' Slot 1 has both kinds of operation, 2 only stage, 3 only macro, and 4 none.
        Assert.Equal({c.SelectedSlot, c.StageOnlySlot, c.MacroOnlySlot, c.VacantSlot}, Enumerable.Range(1, 4).Select(Function(s) core.getSlotColor(s)))
    End Sub
End Class
