Imports System.Reflection

''' <summary>
''' The setup window's jobs through SFSetupForm and ConfigHelper as Core.showSetupPanel joins them,
''' against the handler stand-in where a job moves the robot. The window is shown with Show so that
''' the test thread pumps its messages; it opens, as at the start-up prompt, before the cassette
''' switches are read. Buttons are pressed through their Click handlers.
''' </summary>
Public Class SetupWindowTests
    ''' <summary>
    ''' Shared by the helpers below for the test in hand; xUnit builds a fresh instance per test.
    ''' </summary>
    Private core As Core
    Private helper As ConfigHelper
    Private form As SFSetupForm
    ''' <summary>
    ''' status and results are written by the updateStatusResults handler on the helper's command
    ''' thread. Await compares results before and after a command.
    ''' </summary>
    Private status As ActionStatus
    Private results As Integer
    ''' <summary>
    ''' Filled by the ThreadException handler in Connect, if the window's Load throws.
    ''' </summary>
    Private loadError As Exception

    ''' <summary>
    ''' A Core connected as Core.initialize connects it, and its setup helper, whose threads the
    ''' window's Load starts (or SetupForm_Load alone, with no window).
    ''' </summary>
    Private Sub Connect(ByVal link As HandlerLink, Optional ByVal withWindow As Boolean = False)
        ' With no link, the Core gets a port path that no HandlerLink serves, so nothing is
        ' opened.
        If link Is Nothing Then UseSettings(IO.Path.Combine(IO.Path.GetTempPath(), "no-handler-here"))
        core = New Core
        If link IsNot Nothing Then
            core.comm.open()
            core.comm.discoverDrives()
        End If
        helper = New ConfigHelper(core.configs, core.logs, core.comm, core.ctl, core.fl)
        ' Each reported result stores its status and bumps results, which Await waits on.
        AddHandler helper.updateStatusResults, Sub(s)
                                                   status = s
                                                   results += 1
                                               End Sub
        If withWindow Then
            form = New SFSetupForm
            form.setHelper(helper)
            ' Without a handler a Load that throws would end the application.
            Dim failed As Threading.ThreadExceptionEventHandler = Sub(sender, e) loadError = e.Exception
            ' The handler is attached only while Show runs Load, and removed right after it.
            AddHandler Application.ThreadException, failed
            form.Show()
            RemoveHandler Application.ThreadException, failed
            Assert.Null(loadError)
        ElseIf link IsNot Nothing Then
            ' With no window, SetupForm_Load starts the helper's threads directly, so commands can
            ' be queued.
            helper.SetupForm_Load()
        End If
    End Sub

    Private Sub Finish()
        ' Closing the window runs helper.shutdown, which waits for the threads that Load started.
        If helper IsNot Nothing AndAlso helper.FormLoaded Then
            If form IsNot Nothing Then form.Close() Else helper.shutdown()
        End If
        core.close()
        core.configs.ShuttingDown = True
    End Sub

    Private Shared Sub Press(ByVal c As Control)
        ' Raises Click through the protected OnClick, which does not depend on whether the button
        ' can be selected, as PerformClick does.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Does act and waits until the command thread has run what it queued.
    ''' </summary>
    Private Function Await(ByVal act As Action) As ActionStatus
        ' Taken before act, so that a result reported during act still counts as new.
        Dim before As Integer = results
        act()
        Assert.True(PumpUntil(Function() results > before, 60000), "The queued command did not end.")
        Return status
    End Function

    Private Function Dispatch(ByVal command As ThreadedCommand, ByVal slot As Integer, ByVal d As Drive, ByVal p As Position) As ActionStatus
        Return Await(Sub() helper.runThreadedCommand(command, slot, d, p, ""))
    End Function

    Private Function Counts(ByVal d As Drive) As Long
        ' E's position is read from POS and every other drive's from P.
        Return core.comm.readLongVariable(d, If(d = Drive.E, "POS", "P"))
    End Function

    <Fact>
    Public Sub QueuedCommandsReachTheirWorkers()
        Using link As New HandlerLink()
            Try
                Connect(link)
                core.configs.CurrentCassette = CassetteSwitch.S_8
                ' Sets the starting T value that the interpolate move must reach; the assert after
                ' it checks T at -300000.
                core.configs.InterpolateTStart(32)(0) = -300000
                Dispatch(ThreadedCommand.MoveMotorToPosition, 0, Drive.R, Position.STAGE)
                Assert.Equal(1280000L, Counts(Drive.R))
                Dispatch(ThreadedCommand.MoveCassetteTButton_Click, 0, Drive.E, Position.CASSETTE)
                Assert.Equal({-307200L, -320000L}, {Counts(Drive.E), Counts(Drive.T)})
                Dispatch(ThreadedCommand.MoveInterpolateCassetteButton_Click, 1, Drive.E, Position.HOME)
                Assert.Equal({640000L, -300000L}, {Counts(Drive.R), Counts(Drive.T)})
                Dispatch(ThreadedCommand.MoveToWaferButton_Click, 3, Drive.E, Position.DOWN)
                ' The expected value comes from the E count of -307200 seen above: for slot 3 at
                ' DOWN it lies 2 × 65024 + 30720 = 160768 counts lower, at -467968.
                Assert.Equal(-307200L - 2 * 65024 - 30720, Counts(Drive.E))
                Dispatch(ThreadedCommand.PutDownMacro, 0, Drive.F, Position.DOWN)
                Assert.Equal(1027500L, Counts(Drive.F))
                Dispatch(ThreadedCommand.PickUpMacro, 0, Drive.F, Position.MACRO)
                Assert.Equal(0L, Counts(Drive.F))
                ' With no wafer on the macro, the joystick command reports this error and does not
                ' move.
                Assert.Equal("No wafer on Macro! Macro joystick aborted.", Dispatch(ThreadedCommand.EnableMacroJoystickButton_Click, 0, Drive.E, Position.UP).ErrorString)
                Dispatch(ThreadedCommand.InitializeDrive, 0, Drive.U, Position.HOME)
                Assert.True(core.comm.Get_Init_Flag(Drive.U))
                ' The slot argument here turns the motor off (0) or on (1). Off leaves HC at "0";
                ' on sets it to "5" and sets T's init flag.
                Dispatch(ThreadedCommand.MotorEnabledCheckBox_CheckedChanged, 0, Drive.E, Position.HOME)
                Assert.Equal("0", core.comm.readStringVariable(Drive.T, "HC"))
                Dispatch(ThreadedCommand.MotorEnabledCheckBox_CheckedChanged, 1, Drive.E, Position.HOME)
                Assert.True(core.comm.readStringVariable(Drive.T, "HC") = "5" And core.comm.Get_Init_Flag(Drive.T))

                ' The cycles run until they are stopped; Stop also stops the drives.
                Assert.True(Await(Sub()
                                      ' The cycle moves R between the positions listed in the
                                      ' string and never ends by itself. Await sees it end only
                                      ' after StopCycle, and then with Cancelled set.
                                      helper.runThreadedCommand(ThreadedCommand.MovePositionsCycle, 0, Drive.R, Position.CASSETTE, "MACRO,CASSETTE")
                                      Assert.True(PumpUntil(Function() Counts(Drive.R) > 1280000))
                                      helper.StopCycle()
                                  End Sub).Cancelled)
                Assert.True(Await(Sub()
                                      helper.runThreadedCommand(ThreadedCommand.slewDirectionsCycle, 0, Drive.E, Position.HOME, "")
                                      ' The test waits until E has moved past -300000 before it
                                      ' stops the slew, so the stop happens mid-motion.
                                      Assert.True(PumpUntil(Function() Counts(Drive.E) > -300000))
                                      helper.StopButton_Click()
                                  End Sub).Cancelled)
                ' Over the next 300 ms the E count stays the same, which shows the stop also
                ' halted the drive.
                Dim stopped As Long = Counts(Drive.E)
                PumpUntil(Function() False, 300)
                Assert.Equal(stopped, Counts(Drive.E))
            Finally
                Finish()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub GetAndPutCarryTheChosenSlotsWaferToTheStage()
        Using link As New HandlerLink("--slots 2")
            Try
                Connect(link, True)
                Assert.False(Await(Sub() Press(form.InitializeSystemButton)).HadError)
                ' Once the cassette switches are read, the link's size is shown as 200mm.
                form.CheckCassetteSwitchesCheckBox.Checked = True
                Assert.True(PumpUntil(Function() form.WaferSizeComboBox.Text = "200mm"))
                form.GetPutWaferSlotComboBox.SelectedItem = "2"
                Assert.False(Await(Sub() Press(form.GetCassetteButton)).HadError)
                ' "state" on the link reports a wafer on the end effector after the get from slot
                ' 2; after the put it is on the stage.
                Assert.Equal("size 32 slots  ee 1 macro 0 stage 0", link.Send("state"))
                Assert.False(Await(Sub() Press(form.PutStageButton)).HadError)
                Assert.Equal("size 32 slots  ee 0 macro 0 stage 1", link.Send("state"))
                Assert.True(PumpUntil(Function() form.StatusHadErrorLabel.Text = "Had Error: False"))
                ' An empty slot fetched at the inverted position leaves E at that slot's inverted get height.
                form.UseInvertedPositionForGetPutCassetteButtons.Checked = True
                form.GetPutWaferSlotComboBox.SelectedItem = "3"
                Assert.Equal("Vacuum not detected", Await(Sub() Press(form.GetCassetteButton)).ErrorString)
                Assert.Equal(CLng(core.configs.getWaferGetHeight(3, 32, 0, True)), Counts(Drive.E))
            Finally
                Finish()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RetractShowsTheShippedTHomeAndANudgeInwardsIsKeptAndReached()
        Using link As New HandlerLink()
            Try
                Connect(link, True)
                ' The shipped T home position shows as 1, and the white background marks it as
                ' within the allowed range.
                Assert.Equal(1D, form.RetractPosTNumbers.Value)
                Assert.Equal(Color.White, form.RetractPosTNumbers.BackColor)
                ' One step down is stored at once in counts, with T's sign, as "-640"; the retract
                ' then moves T there.
                form.RetractPosTNumbers.DownButton()
                Assert.Equal("-640", core.configs.DriveMovePositions(Drive.T, Position.HOME))
                Await(Sub() Press(form.RetractTButton))
                Assert.Equal(-640L, Counts(Drive.T))
                ' With T out at the macro, a queued command turns the macro T button off too.
                Dispatch(ThreadedCommand.MoveMotorToPosition, 0, Drive.R, Position.MACRO)
                Dispatch(ThreadedCommand.MoveMotorToPosition, 0, Drive.T, Position.MACRO)
                ' The macro R button is enabled only once both moves have finished;
                ' EnableControls(0) then disables it and the macro T button with it.
                Assert.True(PumpUntil(Function() form.MoveMacroRButton.Enabled))
                helper.EnableControls(0)
                Assert.True(PumpUntil(Function() Not form.MoveMacroRButton.Enabled))
                Assert.False(form.MoveMacroTButton.Enabled)
            Finally
                Finish()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TheReadoutShowsEachDrivesCountsAndKeepsUpdatingWhateverIntervalIsTyped()
        Using link As New HandlerLink()
            Try
                Connect(link)
                helper.ShowPositionReadout()
                Dim readout As PositionReadout = helper.positions
                Assert.Equal(Counts(Drive.R).ToString(), readout.RotationPositionTextBox.Text)
                readout.UpdateCheckBox.Checked = True
                ' A negative interval is typed, yet the readout still updates until R shows its
                ' stage count.
                readout.UpdateFrequencyTextBox.Text = "-5"
                core.ctl.MoveDrive(Drive.R, Position.STAGE)
                Assert.True(PumpUntil(Function() readout.RotationPositionTextBox.Text = "1280000"))
                readout.Close()
            Finally
                Finish()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ADrivesEditedMotorSettingsAreSentWhenItIsInitialised()
        Using link As New HandlerLink()
            Try
                Connect(link, True)
                ' Editing the grid cell and the limit combo writes straight to the configs, as the
                ' assert shows.
                form.UMotorSettings.VariablesDataGrid.Rows(DriveVariable.VM).Cells(1).Value = "100000"
                form.UMotorSettings.MinusLimitComboBox.SelectedItem = "U3"
                Assert.Equal({"100000", "U3"}, {core.configs.DriveVariables(Drive.U, DriveVariable.VM), core.configs.DriveMinusLimit(Drive.U).ToString()})
                ' Initialising the drive sends the edited VM to it and sets its init flag.
                Await(Sub() Press(form.InitUpDownButton))
                Assert.Equal(100000L, core.comm.readLongVariable(Drive.U, "VM"))
                Assert.True(core.comm.Get_Init_Flag(Drive.U))
                ' The elevator's grid lists only E's stored variables, and keeps each under its name.
                form.ElevatorMotorSettings1.savechangestemp()
                Assert.Equal({"50", Nothing}, {core.configs.DriveVariables(Drive.E, LynxVariable.MSDT), core.configs.DriveVariables(Drive.E, LynxVariable.LDCLT)})
            Finally
                Finish()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PositionsAreShownInUnitsAndKeptInCountsWithTsSignAndAliases()
        Try
            Connect(Nothing)
            ' With three decimal places, 250 units for T STAGE are stored as -320000, which is
            ' -1280 counts per unit, negated for T. 2.5 units for S DOWN give 7110, which is also
            ' copied to S HOME.
            Dim box As New NumericUpDown With {.DecimalPlaces = 3, .Minimum = -1000, .Maximum = 1000, .Value = 250}
            helper.setDriveMovePosition(Drive.T, Position.STAGE, box)
            Assert.Equal("-320000", core.configs.DriveMovePositions(Drive.T, Position.STAGE))
            box.Value = 2.5D
            helper.setDriveMovePosition(Drive.S, Position.DOWN, box)
            Assert.Equal({"7110", "7110"}, {core.configs.DriveMovePositions(Drive.S, Position.DOWN), core.configs.DriveMovePositions(Drive.S, Position.HOME)})
            helper.initializeDriveMovePosition(Drive.T, Position.MACRO, box)
            ' Reading T MACRO back converts its stored counts into units and shows 200.
            Assert.Equal(200D, box.Value)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub InterlocksAreAddedEditedAndDeletedInListOrder()
        Using link As New HandlerLink()
            Try
                Connect(link, True)
                Dim shown() As String = Nothing
                AddHandler helper.updatePositionInterlocks, Sub(d) shown = d
                ' A new interlock is added at the top of the list, ahead of the shipped STAGE one.
                helper.AddNewInterlock(-1, False)
                Assert.Equal({"New Interlock", "Stage at load position"}, shown)
                ' Moved to MACRO, the new one comes after the STAGE one.
                helper.InterlockPositionComboBox_SelectedIndexChanged(Choice("MACRO"), 0, False)
                helper.InterlockIOComboBox_SelectedIndexChanged(Choice("E25"), 1, False)
                helper.InterlockValueCheckBox_CheckedChanged(False, 1, False)
                helper.InterlockDescriptionTextBox_TextChanged("Macro button up", 1, False)
                Assert.Equal({"Stage at load position", "Macro button up"}, shown)
                Assert.Equal("0", core.configs.PositionInterlockIOs(Position.MACRO, IOLocation.E25))
                ' The new interlock's first HOME and UNKNOWN entry is gone once it has been moved.
                Assert.Null(core.configs.PositionInterlockIOs(Position.HOME, IOLocation.UNKNOWN))
                helper.DeleteSelectedInterlock(1, False)
                Assert.Equal({"Stage at load position"}, shown)
                Assert.Null(core.configs.PositionInterlockIOs(Position.MACRO, IOLocation.E25))
                ' Without the IO settings the window lists the interlocks to tick, and a tick sets the value.
                core.configs.showIOConfig = False
                helper.UpdateSettings()
                ' Single asserts that exactly one IO belongs to the STAGE interlock.
                Dim stageIO As IOLocation = [Enum].GetValues(GetType(IOLocation)).Cast(Of IOLocation).Single(Function(io) core.configs.PositionInterlockIOs(Position.STAGE, io) IsNot Nothing)
                form.InterlockPolarityCheckedListBox.SetItemChecked(0, True)
                Assert.Equal("1", core.configs.PositionInterlockIOs(Position.STAGE, stageIO))
                form.InterlockPolarityCheckedListBox.SetItemChecked(0, False)
                Assert.Equal("0", core.configs.PositionInterlockIOs(Position.STAGE, stageIO))
            Finally
                Finish()
            End Try
        End Using
    End Sub

    Private Shared Function Choice(ByVal item As String) As ComboBox
        ' A one-item ComboBox with that item selected, passed to the interlock handlers as the box
        ' they read from.
        Dim box As New ComboBox
        box.Items.Add(item)
        box.SelectedIndex = 0
        Return box
    End Function

    ''' <summary>
    ''' Opens the dialog as the window's Adv. Cassette Settings button does, and does act inside it.
    ''' </summary>
    Private Sub EditAlternateSettings(ByVal act As Action(Of AlternateSettingsConfig))
        Using tm As New Timer With {.Interval = 50}
            AddHandler tm.Tick, Sub()
                                    For Each d As AlternateSettingsConfig In Application.OpenForms.OfType(Of AlternateSettingsConfig)().ToList()
                                        ' Stops before act, because act may open message boxes
                                        ' whose modal loop would tick the timer again.
                                        tm.Stop()
                                        act(d)
                                    Next
                                End Sub
            tm.Start()
            ' The dialog opens modally from here and returns after OK or Cancel; the Using block
            ' then disposes the timer.
            helper.ShowAltSettingsConfigButton_Click()
        End Using
    End Sub

    <Fact>
    Public Sub AlternateSettingsAddCopiesOfTheSelectedOneDeleteTheSelectedOneAndOnlyOKKeepsThem()
        Using link As New HandlerLink()
            Try
                Connect(link)
                EditAlternateSettings(Sub(d)
                                          d.NewSettingsNameTextBox.Text = "thin"
                                          ' The copy "thin" is made from the selected default and
                                          ' becomes index 1. With slot 2 unticked, "thinner" is
                                          ' copied from it. Deleting index 1 removes "thin", and
                                          ' OK keeps "200mm" and "thinner".
                                          Press(d.AddCopyButton)
                                          d.AltSettingsList.SelectedIndex = 1
                                          d.ValidSlotNumberCheckBoxes.setChecked(2, False)
                                          d.NewSettingsNameTextBox.Text = "thinner"
                                          Press(d.AddCopyButton)
                                          d.AltSettingsList.SelectedIndex = 1
                                          Press(d.DeleteButton)
                                          Press(d.OKButton)
                                      End Sub)
                Assert.Equal(1, core.configs.NumberSettings(32))
                Assert.Equal({"200mm", "thinner"}, core.configs.ElevatorSizeLabel(32))
                ' Slot 2 is valid in the default setting and invalid in "thinner", copied from the
                ' edited "thin".
                Assert.Equal({True, False}, core.configs.ValidSlotNumbers(32, 2))
                EditAlternateSettings(Sub(d)
                                          Press(d.AddDefaultButton)
                                          Press(d.TheCancelButton)
                                      End Sub)
                ' Cancel throws away the added default, so the count stays at 1.
                Assert.Equal(1, core.configs.NumberSettings(32))
            Finally
                Finish()
            End Try
        End Using
    End Sub
End Class
