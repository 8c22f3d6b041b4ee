' Connects the motion-setup controls of this form to a ConfigHelper. Button and checkbox handlers
' forward requests to helper, mostly as helper.runThreadedCommand calls that name a command, a
' numeric argument, a drive and a target position. helper raises SetControlsEnabled,
' UpdateCassetteSize, UpdateDisplayedSettings and SetMotorEnabledCheckbox, and the form handles
' them. Where those handlers check InvokeRequired or call BeginInvoke, the work is marshalled onto
' the UI thread through StopButton. setHelper must be called before the form loads, because the
' Load handler reads helper.configs, and closing the form always ends with helper.shutdown.
Partial Public Class SFSetupForm
    Inherits System.Windows.Forms.Form

    Private WithEvents StagePosTNumbers As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whichever ConfigHelper is
    ''' assigned, and detach from the previous instance when it is replaced.
    ''' </summary>
    Private WithEvents helper As ConfigHelper
    ''' <summary>
    ''' Must run before the form is shown, because SetupForm_Load and every click handler
    ''' dereference helper without a null check.
    ''' </summary>
    Public Sub setHelper(ByVal l As ConfigHelper)
        helper = l
    End Sub

    Private Sub MotorEnabledCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles MotorEnabledCheckBox.CheckedChanged
        ' Changes made while helper is unset or does not report FormLoaded, such as the Checked =
        ' True set during loading, send no command and leave the buttons alone.
        If helper Is Nothing = False AndAlso helper.FormLoaded Then
            ' The get/put and T/R move buttons are disabled while the command runs. The get/put
            ' ones come back only when EnableControls next runs, which sets them from the checkbox
            ' state.
            MoveStageRButton.Enabled = False
            MoveCassetteRButton.Enabled = False
            MoveMacroRButton.Enabled = False
            MoveCassetteTButton.Enabled = False
            MoveStageTButton.Enabled = False
            MoveMacroTButton.Enabled = False
            RetractTButton.Enabled = False
            GetCassetteButton.Enabled = False
            PutWaferCassetteButton.Enabled = False
            PutMacroUpButton.Enabled = False
            PutMacroDownButton.Enabled = False
            GetMacroUpButton.Enabled = False
            GetMacroDownButton.Enabled = False
            PutStageButton.Enabled = False
            GetStageButton.Enabled = False
            ' The checkbox is encoded as the numeric argument, 1 for checked and 0 for unchecked,
            ' sent with drive E and position HOME.
            Dim state As Integer = 0
            If MotorEnabledCheckBox.Checked Then state = 1
            helper.runThreadedCommand(Enums.ThreadedCommand.MotorEnabledCheckBox_CheckedChanged, state, Enums.Drive.E, Enums.Position.HOME, "")
        End If

    End Sub

    ''' <summary>
    ''' Handles helper.SetMotorEnabledCheckbox. If the value actually changes, CheckedChanged fires,
    ''' and once the form is loaded the buttons are disabled and the threaded command is sent again.
    ''' </summary>
    Private Sub SetMotorEnabledCheckBox(ByVal enable As Boolean) Handles helper.SetMotorEnabledCheckbox
        MotorEnabledCheckBox.Checked = enable
    End Sub

    Private Sub MoveWaferNumberComboBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles MoveWaferNumberComboBox.SelectedIndexChanged
        ' Passes the combo box itself, so helper reads the current selection.
        helper.MoveWaferNumberComboBox_SelectedIndexChanged(MoveWaferNumberComboBox)
    End Sub

    ''' <summary>
    ''' Each plain move button sends MoveMotorToPosition with a drive and target position, a numeric
    ''' argument of 0 and an empty string.
    ''' </summary>
    Private Sub MoveStageRButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveStageRButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.R, Enums.Position.STAGE, "")
    End Sub

    Private Sub MoveDownZButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveDownZButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.U, Enums.Position.DOWN, "")
    End Sub

    Private Sub MoveMacroUButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveMacroUButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.U, Enums.Position.MACRO, "")
    End Sub

    Private Sub MoveUpZButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveUpZButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.U, Enums.Position.UP, "")
    End Sub

    Private Sub MoveToWaferButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveToWaferButton.Click
        Dim pos As Enums.Position = Enums.Position.UP
        ' Put selects DOWN and anything else selects UP. Get is checked during loading, so UP is
        ' the default.
        If PutPositionRadioButton.Checked Then pos = Enums.Position.DOWN
        ' The selected item's text is parsed as the numeric argument, so a selected "5" sends 5.
        ' An empty selection gives an empty string, and Integer.Parse rejects it with an
        ' exception.
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveToWaferButton_Click, Integer.Parse(CStr(MoveWaferNumberComboBox.SelectedItem)), Enums.Drive.E, pos, "")
    End Sub

    Private Sub ExitSetupButton_Click(sender As System.Object, e As System.EventArgs) Handles ExitSetupButton.Click
        ' helper's exit handling runs first. Close then raises FormClosing, which calls
        ' helper.shutdown, so both run in that order.
        helper.ExitSetupButton_Click()
        Me.Close()
    End Sub

    Private Sub MoveCassetteRButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveCassetteRButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.R, Enums.Position.CASSETTE, "")
    End Sub

    Private Sub StopButton_Click(sender As System.Object, e As System.EventArgs) Handles StopButton.Click
        helper.StopButton_Click()
    End Sub

    Private Sub SaveSettingsButton_Click(sender As System.Object, e As System.EventArgs) Handles SaveSettingsButton.Click
        helper.SaveSettingsButton_Click()
    End Sub

    Private Sub MoveCassetteTButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveCassetteTButton.Click
        ' Unlike the other T moves, this one uses its own threaded command, with drive E.
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveCassetteTButton_Click, 0, Enums.Drive.E, Enums.Position.CASSETTE, "")
    End Sub

    Private Sub MoveStageTButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveStageTButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.T, Enums.Position.STAGE, "")
    End Sub


    Private Sub RetractTButton_Click(sender As System.Object, e As System.EventArgs) Handles RetractTButton.Click
        ' Moves T to HOME. EnableControls treats T at HOME as the state where the R, cycle and
        ' rotate controls can all be enabled.
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.T, Enums.Position.HOME, "")
    End Sub

    Private Sub SetupForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Selecting index 0 assumes both combo boxes already hold items.
        ElevatorLimitCycleComboBox.SelectedIndex = 0
        GetPutWaferSlotComboBox.SelectedIndex = 0
        ' Every motor settings panel is handed helper.configs before UpdateCassetteSize and
        ' UpdateSettings read it.
        ElevatorMotorSettings1.configs = helper.configs
        RMotorSettings.configs = helper.configs
        TMotorSettings.configs = helper.configs
        UMotorSettings.configs = helper.configs
        SMotorSettings.configs = helper.configs
        FMotorSettings.configs = helper.configs
        ' Loading runs on the UI thread, so InvokeRequired is false and UpdateCassetteSize2 runs
        ' synchronously here.
        UpdateCassetteSize()

        ' Cleared first so the list holds exactly the Position enum names, in declaration order,
        ' with no duplicates.
        InterlockPositionComboBox.Items.Clear()
        For Each l As String In [Enum].GetNames(GetType(Enums.Position))
            InterlockPositionComboBox.Items.Add(l)
        Next

        helper.populateIOComboBox(InterlockIOComboBox, Enums.IOLocation.UNKNOWN)

        RobotPortComboBox.Items.Clear()
        ' Lists only the serial ports present on this machine at load time.
        Dim s As String() = System.IO.Ports.SerialPort.GetPortNames()
        For Each p As String In s
            RobotPortComboBox.Items.Add(p)
        Next

        ' Any exception raised while selecting the configured port is shown in a message box, and
        ' loading continues.
        Try
            RobotPortComboBox.SelectedItem = helper.configs.comport
        Catch err As Exception
            MessageBox.Show("Bad comport setup: " & err.Message)
        End Try

        ' Because of the FormLoaded guard in the CheckedChanged handler, this normally sends no
        ' motor command.
        MotorEnabledCheckBox.Checked = True

        GetPositionRadioButton.Checked = True

        ' Without a mapper, every mapper-related control is hidden.
        If helper.configs.systemHasMapper = False Then
            MoveMapRButton.Visible = False
            MapPositionLabel.Visible = False
            MapPosRNumbers.Visible = False
            WaferMapperEnableIOLocationLabel.Visible = False
            WaferMapperSensorIOComboBox.Visible = False
            WaferMapperSensorIOLocationLabel.Visible = False
            MapperEnableIOComboBox.Visible = False
            MapperSensorLabel.Visible = False
            MapperSettingsGroupBox.Visible = False
        End If

        ' Hides the IO configuration controls but makes the polarity captions and list visible.
        ' WaferMapperSensorIOComboBox is hidden by either this block or the mapper block.
        If helper.configs.showIOConfig = False Then
            PositionInterlocksGroupBox.Visible = False
            IOPasswordLabel.Visible = False
            IOPasswordTextBox.Visible = False
            OutputsGroupBox.Visible = False
            CassetteSwitchIOComboBox.Visible = False
            WaferSize3IOComboBox.Visible = False
            WaferSize4IOComboBox.Visible = False
            WaferSize5IOComboBox.Visible = False
            WaferSize6IOComboBox.Visible = False
            WaferSize8IOComboBox.Visible = False
            SystemVacSensorIOComboBox.Visible = False
            StageVacSensorIOComboBox.Visible = False
            EndEffectorVacSensorIOComboBox.Visible = False
            WaferMapperSensorIOComboBox.Visible = False
            PolarityAdjustmentCaption1.Visible = True
            PolarityAdjustmentCaption2.Visible = True
            PolarityAdjustmentLabel.Visible = True
            InterlockPolarityCheckedListBox.Visible = True
        End If


        ' Shows the step size of the R stage position spinner as text.
        UpDownIncrementTextBox1.Text = StagePosRNumbers.Increment.ToString()
        UpdateSettings()

        helper.EnableControls(1)

        ' helper receives each vacuum type together with the button that toggles it.
        helper.verifyVac(Enums.Vac.End_effector, ToggleEndEffectorVacuumButton)
        helper.verifyVac(Enums.Vac.Stage, ToggleStageVacuumButton)

        ' helper's own load step runs last, after every control has been filled, shown or hidden.
        helper.SetupForm_Load()

    End Sub

    ''' <summary>
    ''' Handles helper.SetControlsEnabled. It returns if the form is disposed, so BeginInvoke is
    ''' never called on a dead control. Otherwise it always queues EnableControls asynchronously on
    ''' the UI thread, even when already on it, so the raiser never waits.
    ''' </summary>
    Public Sub EnableControlsInvoker(ByVal flag As Integer, ByVal tpos As Enums.Position, ByVal rpos As Enums.Position, ByVal FlipUp As Boolean) Handles helper.SetControlsEnabled
        If Me.IsDisposed Then Return
        StopButton.BeginInvoke(New Action(Of Integer, Enums.Position, Enums.Position, Boolean)(AddressOf EnableControls), flag, tpos, rpos, FlipUp)
    End Sub

    ''' <summary>
    ''' Decides which controls are usable from an enable flag, the T position and the R position;
    ''' FlipUp is not read. A flag of 0 disables motion and any other value enables it, so 2 counts
    ''' the same as 1.
    ''' </summary>
    Public Sub EnableControls(ByVal flag As Integer, ByVal tpos As Enums.Position, ByVal rpos As Enums.Position, ByVal FlipUp As Boolean)
        Dim enableMotion As Boolean
        If flag = 0 Then
            enableMotion = False
        Else
            enableMotion = True
        End If

        ' With T away from HOME, only the moves that suit the current R position are enabled. The
        ' limit cycle, start cycle and rotate buttons are disabled whatever the flag.
        If tpos <> Enums.Position.HOME Then
            ' R at STAGE allows stage R/T moves, Z up/down and the macro Z, flip and spin buttons,
            ' while cassette and macro moves stay off.
            If rpos = Enums.Position.STAGE Then
                MoveStageRButton.Enabled = enableMotion
                MoveCassetteRButton.Enabled = False
                MoveMacroRButton.Enabled = False
                MoveCassetteTButton.Enabled = False
                MoveStageTButton.Enabled = enableMotion
                MoveDownZButton.Enabled = enableMotion
                MoveMacroUButton.Enabled = False
                MoveUpZButton.Enabled = enableMotion
                MoveDownButton.Enabled = enableMotion
                MoveUpButton.Enabled = enableMotion
                MacroZDownButton.Enabled = enableMotion
                MacroZUpButton.Enabled = enableMotion
                MoveMacroTButton.Enabled = False

                FlipMacroDown180Button.Enabled = enableMotion
                FlipMacroUpButton.Enabled = enableMotion
                FlipMacroDownButton.Enabled = enableMotion

                MoveMacroFlipDownButton.Enabled = enableMotion
                MoveMacroFlipDown180Button.Enabled = enableMotion
                MoveMacroFlipUpButton.Enabled = enableMotion

                MacroSpinDownButton.Enabled = enableMotion
                MacroSpinUpButton.Enabled = enableMotion
            ElseIf rpos = Enums.Position.CASSETTE Or rpos = Enums.Position.HOME Then
                MoveStageRButton.Enabled = False
                MoveCassetteRButton.Enabled = enableMotion
                MoveCassetteTButton.Enabled = enableMotion
                MoveStageTButton.Enabled = False
                MoveMacroRButton.Enabled = False
                MoveDownZButton.Enabled = False
                MoveMacroUButton.Enabled = False
                MoveUpZButton.Enabled = False
                MoveDownButton.Enabled = False
                MoveUpButton.Enabled = False
                MacroZDownButton.Enabled = enableMotion
                MacroZUpButton.Enabled = enableMotion
                MoveMacroTButton.Enabled = False

                FlipMacroDown180Button.Enabled = enableMotion
                FlipMacroDownButton.Enabled = enableMotion
                FlipMacroUpButton.Enabled = enableMotion

                MoveMacroFlipDownButton.Enabled = enableMotion
                MoveMacroFlipDown180Button.Enabled = enableMotion
                MoveMacroFlipUpButton.Enabled = enableMotion

                MacroSpinDownButton.Enabled = enableMotion
                MacroSpinUpButton.Enabled = enableMotion
            ElseIf rpos = Enums.Position.MACRO Then
                MoveStageRButton.Enabled = False
                MoveCassetteRButton.Enabled = False
                MoveCassetteTButton.Enabled = False
                MoveStageTButton.Enabled = False
                MoveMacroRButton.Enabled = enableMotion
                MoveDownZButton.Enabled = False
                MoveMacroUButton.Enabled = enableMotion
                MoveUpZButton.Enabled = enableMotion
                MoveDownButton.Enabled = enableMotion
                MoveUpButton.Enabled = enableMotion
                MacroZDownButton.Enabled = False
                MacroZUpButton.Enabled = False
                MoveMacroTButton.Enabled = enableMotion

                FlipMacroDown180Button.Enabled = False
                FlipMacroDownButton.Enabled = False
                FlipMacroUpButton.Enabled = False

                MoveMacroFlipDownButton.Enabled = False
                MoveMacroFlipDown180Button.Enabled = False
                MoveMacroFlipUpButton.Enabled = False


                MacroSpinDownButton.Enabled = False
                MacroSpinUpButton.Enabled = False
            Else
                MoveStageRButton.Enabled = False
                MoveCassetteRButton.Enabled = False
                MoveCassetteTButton.Enabled = False
                MoveStageTButton.Enabled = False
                MoveDownZButton.Enabled = False
                MoveMacroUButton.Enabled = False
                MoveUpZButton.Enabled = False
                MoveDownButton.Enabled = False
                MoveUpButton.Enabled = False
                MacroZDownButton.Enabled = False
                MacroZUpButton.Enabled = False
                MacroSpinDownButton.Enabled = False
                MacroSpinUpButton.Enabled = False

            End If
            ElevatorLimitCycleButton.Enabled = False
            StartCycleButton.Enabled = False

            RotateStageButton.Enabled = False
            RotateMacroButton.Enabled = False
            RotateElevatorButton.Enabled = False
        Else
            ' With T at HOME, only the T moves and Z/up-down buttons depend on R. After this
            ' chain, every R move, macro Z, flip, cycle and rotate button follows the flag.
            If rpos = Enums.Position.STAGE Then
                MoveCassetteTButton.Enabled = False
                MoveMacroTButton.Enabled = False
                MoveStageTButton.Enabled = enableMotion

                MoveDownButton.Enabled = enableMotion
                MoveUpButton.Enabled = enableMotion

                MoveDownZButton.Enabled = enableMotion
                MoveMacroUButton.Enabled = False
                MoveUpZButton.Enabled = enableMotion

            ElseIf rpos = Enums.Position.CASSETTE Or rpos = Enums.Position.HOME Then
                MoveCassetteTButton.Enabled = enableMotion
                MoveMacroTButton.Enabled = False
                MoveStageTButton.Enabled = False

                MoveDownButton.Enabled = False
                MoveUpButton.Enabled = False

                MoveDownZButton.Enabled = False
                MoveMacroUButton.Enabled = False
                MoveUpZButton.Enabled = False

            ElseIf rpos = Enums.Position.MACRO Then
                MoveCassetteTButton.Enabled = False
                MoveMacroTButton.Enabled = enableMotion
                MoveStageTButton.Enabled = False

                MoveDownButton.Enabled = enableMotion
                MoveUpButton.Enabled = enableMotion

                MoveDownZButton.Enabled = False
                MoveMacroUButton.Enabled = enableMotion
                MoveUpZButton.Enabled = enableMotion

            ElseIf rpos = Enums.Position.MAPPING Then
                MoveCassetteTButton.Enabled = False
                MoveMacroTButton.Enabled = False
                MoveStageTButton.Enabled = False

                MoveDownButton.Enabled = enableMotion
                MoveUpButton.Enabled = enableMotion

                MoveDownZButton.Enabled = enableMotion
                MoveMacroUButton.Enabled = False
                MoveUpZButton.Enabled = enableMotion


            Else
                MoveCassetteTButton.Enabled = False
                MoveMacroTButton.Enabled = False
                MoveStageTButton.Enabled = False

                MoveDownButton.Enabled = False
                MoveUpButton.Enabled = False

                MoveDownZButton.Enabled = False
                MoveMacroUButton.Enabled = False
                MoveUpZButton.Enabled = False
            End If

            MoveStageRButton.Enabled = enableMotion
            MoveCassetteRButton.Enabled = enableMotion
            MoveMapRButton.Enabled = enableMotion
            MoveMacroRButton.Enabled = enableMotion
            MacroZDownButton.Enabled = enableMotion
            MacroZUpButton.Enabled = enableMotion
            FlipMacroDown180Button.Enabled = enableMotion
            MoveMacroFlipDown180Button.Enabled = enableMotion
            FlipMacroDownButton.Enabled = enableMotion
            FlipMacroUpButton.Enabled = enableMotion
            MoveMacroFlipDownButton.Enabled = enableMotion
            MoveMacroFlipUpButton.Enabled = enableMotion


            ElevatorLimitCycleButton.Enabled = enableMotion
            StartCycleButton.Enabled = enableMotion

            RotateStageButton.Enabled = enableMotion
            RotateMacroButton.Enabled = enableMotion
            RotateElevatorButton.Enabled = enableMotion

            MacroSpinDownButton.Enabled = enableMotion
            MacroSpinUpButton.Enabled = enableMotion
        End If

        ' From here on the settings apply in both branches. The spin buttons are set again below,
        ' so in every case they end up equal to the flag, whatever the branches chose.
        RetractTButton.Enabled = enableMotion

        MacroSpinDownButton.Enabled = enableMotion
        MacroSpinUpButton.Enabled = enableMotion
        InitializeMacroSpinButton.Enabled = enableMotion

        MotorEnabledCheckBox.Enabled = enableMotion
        MoveWaferNumberComboBox.Enabled = enableMotion
        WaferSizeComboBox.Enabled = enableMotion
        ' An unchecked motor checkbox overrides the branches above and turns off every T move and
        ' retract.
        If Not MotorEnabledCheckBox.Checked Then
            MoveStageTButton.Enabled = False
            MoveCassetteTButton.Enabled = False

            RetractTButton.Enabled = False
            MoveMacroTButton.Enabled = False
        End If

        ' The get/put buttons follow only the checkbox, ignoring the flag and positions. This is
        ' what re-enables them after the CheckedChanged handler disabled them.
        GetCassetteButton.Enabled = MotorEnabledCheckBox.Checked
        PutWaferCassetteButton.Enabled = MotorEnabledCheckBox.Checked
        PutMacroUpButton.Enabled = MotorEnabledCheckBox.Checked
        PutMacroDownButton.Enabled = MotorEnabledCheckBox.Checked
        GetMacroUpButton.Enabled = MotorEnabledCheckBox.Checked
        GetMacroDownButton.Enabled = MotorEnabledCheckBox.Checked
        PutStageButton.Enabled = MotorEnabledCheckBox.Checked
        GetStageButton.Enabled = MotorEnabledCheckBox.Checked
    End Sub

    Private Sub SetupForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including the one triggered by ExitSetupButton.
        helper.shutdown()
    End Sub

    Private Sub SetupForm_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' Handles helper.UpdateCassetteSize, which may be raised off the UI thread. It then queues the
    ''' rebuild, otherwise it runs it directly.
    ''' </summary>
    Private Sub UpdateCassetteSize() Handles helper.UpdateCassetteSize
        If StopButton.InvokeRequired Then
            StopButton.BeginInvoke(New Action(AddressOf UpdateCassetteSize2))
        Else
            UpdateCassetteSize2()
        End If
    End Sub

    Private Sub UpdateCassetteSize2()
        ' updatingCassetteSize stays set for the whole rebuild. It is cleared afterwards even when
        ' the catch below runs, because that catch does not rethrow.
        updatingCassetteSize = True
        WaferSizeComboBox.Items.Clear()
        Try
            ' The bound is inclusive, so NumberSettings(CurrentCassette) = 2 adds three labels at
            ' indices 0 to 2. Any exception, for example a bound past the label array, leaves the
            ' items added so far and clears the selection.
            For c As Integer = 0 To helper.configs.NumberSettings(helper.configs.CurrentCassette)
                WaferSizeComboBox.Items.Add(helper.configs.ElevatorSizeLabel(helper.configs.CurrentCassette)(c))
            Next
            ' Selects the alternate settings index held in configs. An index outside the list
            ' throws, which also ends in no selection.
            WaferSizeComboBox.SelectedIndex = helper.configs.altSettingsIndex
        Catch ex As Exception
            WaferSizeComboBox.SelectedIndex = -1
        End Try
        updatingCassetteSize = False
    End Sub

    ''' <summary>
    ''' Handles helper.UpdateDisplayedSettings with the same marshalling as UpdateCassetteSize. When
    ''' called from SetupForm_Load it runs synchronously.
    ''' </summary>
    Private Sub UpdateSettings() Handles helper.UpdateDisplayedSettings
        If StopButton.InvokeRequired Then
            StopButton.BeginInvoke(New Action(AddressOf UpdateSettings2))
        Else
            UpdateSettings2()
        End If
    End Sub
End Class
