' Part of a setup form that copies stored configuration into its controls, sends control edits and
' button clicks to the shared helper object, and shows results the helper raises as events.
' UpdateSettings2 reads helper.configs using the current cassette and the alternate settings
' index. It divides stored drive-unit values by each drive's MOTORPITCH text for display, and it
' rebuilds the slot pickers while keeping the user's selection where possible. Motion buttons do
' not move drives here: they hand helper.runThreadedCommand a command, a numeric argument, a
' drive, a position and a text argument. Handlers for helper events can arrive off the UI thread,
' so each one posts a second method through StopButton.BeginInvoke, and that second method writes
' the controls.
Partial Public Class SFSetupForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads every setup control from helper.configs. Stored motion values are in drive units and
    ''' are divided by the drive's MOTORPITCH variable for display. Double.Parse throws
    ''' FormatException if that variable holds non-numeric text.
    ''' </summary>
    Private Sub UpdateSettings2()
        ' Each call gives the helper a drive and position pair together with the control that
        ' shows it. These calls come before the cassette branch, so these position boxes are
        ' refreshed whether or not a valid cassette is selected.
        helper.initializeDriveMovePosition(Enums.Drive.R, Enums.Position.STAGE, StagePosRNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.R, Enums.Position.CASSETTE, CassettePosRNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.R, Enums.Position.MAPPING, MapPosRNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.T, Enums.Position.CASSETTE, CassettePosTNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.T, Enums.Position.STAGE, StagePosTNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.T, Enums.Position.HOME, RetractPosTNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.U, Enums.Position.DOWN, DownPosZNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.U, Enums.Position.MACRO, MacroPosUNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.U, Enums.Position.UP, UpPosZNumbers)

        ' The first thing that we need to do is procure the currently selected slot number.
        Dim lastSelectedGetPutSlot As String = CType(GetPutWaferSlotComboBox.SelectedItem, String)

        ' We clear the combobox.
        GetPutWaferSlotComboBox.Items.Clear()

        ' Next thing that we need to do is procure the currently selected move selected wafer number.
        Dim lastMoveGetPutSlot As String = CType(MoveWaferNumberComboBox.SelectedItem, String)

        ' We clear the combobox.
        MoveWaferNumberComboBox.Items.Clear()

        ' Next we populate some settings from the elevator configuration. Lets select the cassette.
        If helper.configs.CurrentCassette > Enums.CassetteSwitch.none Then

            'lets just make sure that what the user is looking at matches with their current selection.
            WaferSizeComboBox.SelectedIndex = helper.configs.altSettingsIndex

            ' Then, we populate the relevant elevator cassette settings.
            WaferSpacingNumbers.Value = helper.configs.ElevatorWaferSpacing(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))
            ' For example, a stored stroke of 102400 with an elevator MOTORPITCH of 51200 shows
            ' as 2.
            StrokeNumbers.Value = helper.configs.ElevatorStroke(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))
            ' Every elevator height on this tab uses the elevator drive's pitch. Double.Parse
            ' reads the text with the current culture, so a fractional pitch must use that
            ' culture's decimal separator.
            Wafer1ZNumbers.Value = helper.configs.ElevatorFirstWafer(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))
            InvertedStrokeNumbers.Value = helper.configs.ElevatorInvertedStroke(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))
            InvertedWafer1ZNumbers.Value = helper.configs.ElevatorInvertedFirstWafer(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))
            ' The size label is copied as text through ToString and is not scaled.
            CassetteSizeLabelTextBox.Text = helper.configs.ElevatorSizeLabel(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex).ToString

            ' Spacing settings.
            InterpolateEnableCheckBox.Checked = helper.configs.InterpolateEnable(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex)
            ' The interpolation slot numbers are assigned as stored. The R and T interpolation
            ' positions below are divided, each by its own drive's MOTORPITCH.
            InterpolateSlotEndNumberBox.Value = helper.configs.InterpolateSlotEnd(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex)
            InterpolateStartSlotNumberBox.Value = helper.configs.InterpolateSlotStart(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex)
            ' For example, a stored start of 51200 with an R MOTORPITCH of 25600 shows as 2. The T
            ' pair below uses the T drive's pitch in the same way.
            InterpolateStartRNumbers.Value = helper.configs.InterpolateRStart(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.R, Enums.DriveVariable.MOTORPITCH))
            InterpolateEndRNumbers.Value = helper.configs.InterpolateREnd(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.R, Enums.DriveVariable.MOTORPITCH))
            InterpolateStartTNumbers.Value = helper.configs.InterpolateTStart(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.T, Enums.DriveVariable.MOTORPITCH))
            InterpolateEndTNumbers.Value = helper.configs.InterpolateTEnd(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.T, Enums.DriveVariable.MOTORPITCH))

            ' if it's disabled.  then il disable some settings.

            If helper.configs.InterpolateEnable(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) Then
                'enable it all
                ' Spacing settings.
                InterpolateSlotEndNumberBox.Enabled = True
                InterpolateStartSlotNumberBox.Enabled = True
                InterpolateStartRNumbers.Enabled = True
                InterpolateEndRNumbers.Enabled = True
                InterpolateStartTNumbers.Enabled = True
                InterpolateEndTNumbers.Enabled = True

                ' The interpolation start and end move buttons follow the same enabled state as
                ' the interpolation value boxes. When interpolation is on, the single cassette R
                ' and T boxes are locked below, so only the start and end values can be edited.
                MoveCassetteInterpolateEndButton.Enabled = True
                MoveCassetteInterpolateStartButton.Enabled = True


                'disable the normal one
                CassettePosRNumbers.Enabled = False
                CassettePosTNumbers.Enabled = False

            Else
                'interpolation is disabled
                ' Spacing settings.
                InterpolateSlotEndNumberBox.Enabled = False
                InterpolateStartSlotNumberBox.Enabled = False
                InterpolateStartRNumbers.Enabled = False
                InterpolateEndRNumbers.Enabled = False
                InterpolateStartTNumbers.Enabled = False
                InterpolateEndTNumbers.Enabled = False

                MoveCassetteInterpolateEndButton.Enabled = False
                MoveCassetteInterpolateStartButton.Enabled = False

                'enable the normal one
                CassettePosRNumbers.Enabled = True
                ' Each branch leaves exactly one of the two sets editable: either the
                ' interpolation boxes and buttons, or the plain cassette R and T boxes.
                CassettePosTNumbers.Enabled = True
            End If

            ' Next we populate the mapper settings.
            MapperSpeedNumbers.Value = helper.configs.MapperSpeed(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))
            ' Mapper speed is scaled by the elevator drive, the same as the mapper heights.
            MapperStartNumbers.Value = helper.configs.MapperStartHeight(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))
            ' The mapper heights use the same elevator-pitch division. For example, a stored start
            ' height of 76800 with an elevator MOTORPITCH of 25600 shows as 3.
            MapperEndNumbers.Value = helper.configs.MapperEndHeight(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))
            MapperFirstWaferNumbers.Value = helper.configs.MapperFirstWafer(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))
            MapperMarginNumbers.Value = helper.configs.MapperErrorMargin(helper.configs.CurrentCassette)(helper.configs.altSettingsIndex) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))

            ' Then we should make the textboxes editable.
            WaferSpacingNumbers.Enabled = True
            ' These controls are enabled again here because the no-cassette branch disables them,
            ' and a later call can switch from that state to a valid cassette.
            StrokeNumbers.Enabled = True
            Wafer1ZNumbers.Enabled = True
            InvertedStrokeNumbers.Enabled = True
            InvertedWafer1ZNumbers.Enabled = True
            CassetteSizeLabelTextBox.Enabled = True

            ' Same for the mapper settings.
            MapperSpeedNumbers.Enabled = True
            MapperStartNumbers.Enabled = True
            MapperEndNumbers.Enabled = True
            MapperFirstWaferNumbers.Enabled = True
            MapperMarginNumbers.Enabled = True

            ' Next, we repopulate the relevant combobox.
            For i = 1 To 25
                ' ValidSlotNumbers is indexed by cassette and slot, then by the settings index.
                ' Only slots marked valid are offered, and each slot is added to both pickers, so
                ' the two lists always hold the same slots in ascending order.
                If (helper.configs.ValidSlotNumbers(helper.configs.CurrentCassette, i)(helper.configs.altSettingsIndex)) Then
                    GetPutWaferSlotComboBox.Items.Add(i.ToString)
                    MoveWaferNumberComboBox.Items.Add(i.ToString)
                End If
            Next

        Else
            ' If the cassette is being read as invalid.
            ' First, we clear all of the relevant textboxes.
            WaferSpacingNumbers.Value = 0
            ' This branch runs when CurrentCassette is none or below. Every value is zeroed
            ' instead of read, so no per-cassette array in configs is indexed here.
            StrokeNumbers.Value = 0
            Wafer1ZNumbers.Value = 0
            InvertedStrokeNumbers.Value = 0
            InvertedWafer1ZNumbers.Value = 0
            CassetteSizeLabelTextBox.Text = ""

            ' Next we clear out mapper settings.
            MapperSpeedNumbers.Value = 0
            MapperStartNumbers.Value = 0
            MapperEndNumbers.Value = 0
            MapperFirstWaferNumbers.Value = 0
            MapperMarginNumbers.Value = 0

            ' Then we disable the fields.
            WaferSpacingNumbers.Enabled = False
            StrokeNumbers.Enabled = False
            Wafer1ZNumbers.Enabled = False
            InvertedStrokeNumbers.Enabled = False
            InvertedWafer1ZNumbers.Enabled = False
            ' Spacing settings.
            InterpolateEnableCheckBox.Checked = False
            ' Interpolation values are zeroed and all interpolation controls are disabled
            ' regardless of any stored InterpolateEnable, because no cassette index is available
            ' to read it with.
            InterpolateSlotEndNumberBox.Value = 0
            InterpolateStartSlotNumberBox.Value = 0
            InterpolateStartRNumbers.Value = 0
            InterpolateEndRNumbers.Value = 0
            InterpolateStartTNumbers.Value = 0
            InterpolateEndTNumbers.Value = 0

            InterpolateSlotEndNumberBox.Enabled = False
            InterpolateStartSlotNumberBox.Enabled = False
            InterpolateStartRNumbers.Enabled = False
            InterpolateEndRNumbers.Enabled = False
            InterpolateStartTNumbers.Enabled = False
            InterpolateEndTNumbers.Enabled = False

            MoveCassetteInterpolateEndButton.Enabled = False
            MoveCassetteInterpolateStartButton.Enabled = False

            'enable the normal one
            CassettePosRNumbers.Enabled = True
            ' Without a cassette, the plain cassette R and T boxes stay editable, which matches
            ' the interpolation-off state. The size label box is disabled on its own here because
            ' it is not part of the earlier disable block.
            CassettePosTNumbers.Enabled = True
            CassetteSizeLabelTextBox.Enabled = False

            ' Next we disable the Mapper settings.
            MapperSpeedNumbers.Enabled = False
            MapperStartNumbers.Enabled = False
            MapperEndNumbers.Enabled = False
            MapperFirstWaferNumbers.Enabled = False
            MapperMarginNumbers.Enabled = False

            ' Next, we repopulate the relevant combobox.
            For i = 1 To 25
                ' Without a valid cassette there is no per-slot validity to filter by, so all 25
                ' slots are offered in both pickers.
                GetPutWaferSlotComboBox.Items.Add(i.ToString)
                MoveWaferNumberComboBox.Items.Add(i.ToString)
            Next
        End If

        ' Now we should set the selected index back to what it was before if we can.
        If (Not lastSelectedGetPutSlot Is Nothing) Then
            ' The previous text was read before Items.Clear because clearing drops the selection.
            ' It is restored only if it still appears in the rebuilt list. Otherwise the first
            ' entry is chosen, and an empty list leaves nothing selected. For example, if slot 7
            ' was selected and the new cassette marks slot 7 invalid, the picker falls back to its
            ' lowest valid slot.
            If GetPutWaferSlotComboBox.Items.Contains(lastSelectedGetPutSlot) Then
                GetPutWaferSlotComboBox.SelectedItem = lastSelectedGetPutSlot
            ElseIf GetPutWaferSlotComboBox.Items.Count > 0 Then
                GetPutWaferSlotComboBox.SelectedIndex = 0
            End If
        ElseIf GetPutWaferSlotComboBox.Items.Count > 0 Then
            GetPutWaferSlotComboBox.SelectedIndex = 0
        End If

        ' Next we need to do the same thing with the move to slot number.
        If (Not lastMoveGetPutSlot Is Nothing) Then
            ' The move picker follows the same restore rule, using the value saved before its own
            ' Clear.
            If MoveWaferNumberComboBox.Items.Contains(lastMoveGetPutSlot) Then
                MoveWaferNumberComboBox.SelectedItem = lastMoveGetPutSlot
            ElseIf MoveWaferNumberComboBox.Items.Count > 0 Then
                MoveWaferNumberComboBox.SelectedIndex = 0
            End If
        ElseIf MoveWaferNumberComboBox.Items.Count > 0 Then
            MoveWaferNumberComboBox.SelectedIndex = 0
        End If

        ' Next we populate some settings from the macro configuration.
        helper.initializeDriveMovePosition(Enums.Drive.S, Enums.Position.UP, MacroUpPosNumbers)
        ' The macro S, R and T position boxes come after the cassette branch, so they are
        ' refreshed in both cases.
        helper.initializeDriveMovePosition(Enums.Drive.S, Enums.Position.DOWN, MacroDownPosNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.R, Enums.Position.MACRO, MacroPosRNumbers)
        helper.initializeDriveMovePosition(Enums.Drive.T, Enums.Position.MACRO, MacroPosTNumbers)

        ' Finally we populate some settings from global variables.
        helper.UpdateWaferHeight()

        ' Lets update settings that are on the general tab.
        FontSizeTextBox.Text = helper.configs.BaseFontSize.ToString
        ' General-tab values are copied straight from configs. The numeric ones go into text boxes
        ' through ToString without any pitch scaling.
        ReverseLoadOrderCheckBox.Checked = helper.configs.ReverseLoadOrder
        PauseOnVacantSlotCheckBox.Checked = helper.configs.PauseOnVacantSlot
        WaitBeforeMacroCheckBox.Checked = helper.configs.waitBeforeMacro
        CheckCassetteIntervalTextBox.Text = helper.configs.AutoCheckCassetteInterval.ToString
        AutoRehomeHoursNumbers.Value = helper.configs.AutoRehomeHours
        LogMessageDisplayIntervalTextBox.Text = helper.configs.LogMessageDisplayInterval.ToString
        ThrowErrorOnMissingWaferCheckBox.Checked = helper.configs.ThrowErrorOnMissingWafer
        EnableContinuousOperationCheckBox.Checked = helper.configs.RunContinuousMode
        ButtonClickerCheckbox.Checked = helper.configs.DoRandomButtonClicks
        EnableTooltipsCheckBox.Checked = helper.configs.ShowToolTips


        ' Then same thing for wafer slot tracking colors.
        SelectedSlotColorButton.BackColor = helper.configs.SelectedSlot
        ' Each slot-state color is shown as the back color of its picker button.
        MacroOnlySlotColorButton.BackColor = helper.configs.MacroOnlySlot
        StageOnlySlotColorButton.BackColor = helper.configs.StageOnlySlot
        OnMacroSlotColorButton.BackColor = helper.configs.OnMacroSlot
        VacantSlotColorButton.BackColor = helper.configs.VacantSlot
        SkippedSlotColorButton.BackColor = helper.configs.SkippedSlot
        InProcessSlotColorButton.BackColor = helper.configs.InprocessSlot
        OnStageSlotColorButton.BackColor = helper.configs.OnStageSlot
        CompletedSlotColorButton.BackColor = helper.configs.CompletedSlot
        ErrorSlotColorButton.BackColor = helper.configs.ErrorSlot


        ' elevator test vars
        ElevatorTestSlewSpeedTextBox.Text = Math.Round((Double.Parse(helper.configs.ElevatorTestSlewSpeed) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.E, Enums.DriveVariable.MOTORPITCH))), 4).ToString

        ' vac check settings
        EndEffectorVacuumDelayTextBox.Text = helper.configs.VacCheckDelays(Enums.Vac.End_effector).ToString
        ' Setting these texts raises TextChanged, which forwards the value back to helper.
        StageVacuumDelayTextBox.Text = helper.configs.VacCheckDelays(Enums.Vac.Stage).ToString

        ' Each drive's motor settings control is asked to rebuild its grids. This happens after
        ' every other value above has been loaded.
        ElevatorMotorSettings1.populateDataGrids()
        RMotorSettings.populateDataGrids()
        TMotorSettings.populateDataGrids()
        UMotorSettings.populateDataGrids()
        SMotorSettings.populateDataGrids()
        FMotorSettings.populateDataGrids()

        ' the end effector settings tab
        RobotPortComboBox.SelectedItem = helper.configs.comport

        ' speeds, converted from microrotations/second to revolutions/second
        TSlewSpeedTextBox.Text = Math.Round(helper.configs.tSlewSpeed / Double.Parse(helper.configs.DriveVariables(Enums.Drive.T, Enums.DriveVariable.MOTORPITCH)), 4).ToString
        ' For example, a stored 25600 with an F MOTORPITCH of 51200 shows as 0.5, rounded to 4
        ' decimals.
        FFastSlewSpeedTextBox.Text = Math.Round(helper.configs.fFastSlewSpeed / Double.Parse(helper.configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.MOTORPITCH)), 4).ToString
        ' The slow F speed is divided by the same F pitch as the fast speed and is rounded to 4
        ' decimals in the same way.
        FSlowSlewSpeedTextBox.Text = Math.Round(helper.configs.fSlowSlewSpeed / Double.Parse(helper.configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.MOTORPITCH)), 4).ToString

        ' F joystick settings:
        FJoystickCenterTextBox.Text = helper.configs.FJoystickCenter.ToString
        ' Center and deadband are shown as stored, with no HT or MOTORPITCH scaling.
        FJoystickDeadbandTextBox.Text = helper.configs.FJoystickDeadband.ToString
        ' Range is multiplied by HT before dividing by MOTORPITCH. For example, 100 * 256 / 51200 =
        ' 0.5. HT goes through Integer.Parse, so it must hold whole-number text.
        FJoystickRangeTextBox.Text = Math.Round(CDbl(helper.configs.FJoystickRange * Integer.Parse(helper.configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.HT))) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.MOTORPITCH)), 4).ToString
        ' Speed uses the same form as range, stored value times HT divided by MOTORPITCH. For
        ' example, 50 * 256 / 51200 shows as 0.25.
        FJoystickSpeedTextBox.Text = Math.Round(CDbl(helper.configs.FJoystickSpeed * Integer.Parse(helper.configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.HT))) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.MOTORPITCH)), 4).ToString

        ' S joystick settings:
        SJoystickCenterTextBox.Text = helper.configs.SJoystickCenter.ToString
        ' The S center and deadband are also shown unscaled, like the F ones.
        SJoystickDeadbandTextBox.Text = helper.configs.SJoystickDeadband.ToString
        ' S joystick uses the S drive's variables for both factors.
        SJoystickSpeedTextBox.Text = Math.Round(CDbl(helper.configs.SJoystickSpeed * Integer.Parse(helper.configs.DriveVariables(Enums.Drive.S, Enums.DriveVariable.HT))) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.S, Enums.DriveVariable.MOTORPITCH)), 4).ToString
        SJoystickRangeTextBox.Text = Math.Round(CDbl(helper.configs.SJoystickRange * Integer.Parse(helper.configs.DriveVariables(Enums.Drive.S, Enums.DriveVariable.HT))) / Double.Parse(helper.configs.DriveVariables(Enums.Drive.S, Enums.DriveVariable.MOTORPITCH)), 4).ToString

        'update the pulldowns in the IO configs for the mirror cassette.

        helper.populateIOComboBox(CassetteSwitchIOComboBox, helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.HBAR))
        ' Each call gives the helper one combobox together with the IO location stored in configs
        ' for that input or output.
        helper.populateIOComboBox(WaferSize3IOComboBox, helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_3))
        helper.populateIOComboBox(WaferSize4IOComboBox, helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_4))
        helper.populateIOComboBox(WaferSize5IOComboBox, helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_5))
        helper.populateIOComboBox(WaferSize6IOComboBox, helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_6))
        helper.populateIOComboBox(WaferSize8IOComboBox, helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_8))
        helper.populateIOComboBox(SystemVacSensorIOComboBox, helper.configs.SystemVacSensor)
        helper.populateIOComboBox(StageVacSensorIOComboBox, helper.configs.VacInputs(Enums.Vac.Stage))
        helper.populateIOComboBox(EndEffectorVacSensorIOComboBox, helper.configs.VacInputs(Enums.Vac.End_effector))
        helper.populateIOComboBox(WaferMapperSensorIOComboBox, helper.configs.mapper_sensor_io)
        helper.populateIOComboBox(MapperEnableIOComboBox, helper.configs.mapper_enable_io)
        helper.populateIOComboBox(StageVacSolenoidIOComboBox, helper.configs.VacOutputs(Enums.Vac.Stage))
        helper.populateIOComboBox(EndEffectorVacSolenoidIOComboBox, helper.configs.VacOutputs(Enums.Vac.End_effector))

    End Sub

    ''' <summary>
    ''' The Nothing check skips forwarding while helper is unset. TextChanged also fires when code
    ''' assigns the text, as UpdateSettings2 does.
    ''' </summary>
    Private Sub EndEffectorVacuumDelayTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndEffectorVacuumDelayTextBox.TextChanged
        If Not helper Is Nothing Then
            helper.EndEffectorVacuumDelayTextBox_TextChanged(EndEffectorVacuumDelayTextBox)
        End If
    End Sub
    ''' <summary>
    ''' This mirrors the end-effector handler. The only difference is which helper method receives
    ''' the stage delay box.
    ''' </summary>
    Private Sub StageVacuumDelayTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageVacuumDelayTextBox.TextChanged
        If Not helper Is Nothing Then
            helper.StageVacuumDelayTextBox_TextChanged(StageVacuumDelayTextBox)
        End If
    End Sub

    ''' <summary>
    ''' This handles helper's UpdateDisplayedWaferHeight event. InvokeRequired on StopButton decides
    ''' whether to post UpdateWaferHeight2 to the UI thread or call it directly. BeginInvoke returns
    ''' without waiting for the text to change.
    ''' </summary>
    Public Sub UpdateWaferHeight(ByVal height As String) Handles helper.UpdateDisplayedWaferHeight
        If StopButton.InvokeRequired Then
            StopButton.BeginInvoke(New Action(Of String)(AddressOf UpdateWaferHeight2), New Object() {height})
        Else
            UpdateWaferHeight2(height)
        End If
    End Sub
    ''' <summary>
    ''' This runs on the UI thread and shows the height text exactly as the event delivered it.
    ''' </summary>
    Public Sub UpdateWaferHeight2(ByVal height As String)
        MoveToWaferTextBox.Text = height
    End Sub
    ''' <summary>
    ''' The button is passed to helper.toggleVac along with the valve. Only the valve differs
    ''' between this handler and the end-effector handler below.
    ''' </summary>
    Private Sub ToggleStageVacuumButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToggleStageVacuumButton.Click
        helper.toggleVac(Enums.Vac.Stage, ToggleStageVacuumButton)
    End Sub

    Private Sub ToggleEndEffectorVacuumButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToggleEndEffectorVacuumButton.Click
        helper.toggleVac(Enums.Vac.End_effector, ToggleEndEffectorVacuumButton)
    End Sub

    ''' <summary>
    ''' This sets one enabled state on all seven elevator test controls.
    ''' ElevatorLimitCycleButton_Click calls it with False before starting a cycle.
    ''' </summary>
    Private Sub ToggleEleControls(Var As Boolean)
        ElevatorUpButton.Enabled = Var
        ElevatorStopButton.Enabled = Var
        ElevatorDownButton.Enabled = Var
        InitElevatorButton.Enabled = Var
        ElevatorLimitCycleButton.Enabled = Var
        ElevatorLimitCycleComboBox.Enabled = Var
        ElevatorTestSlewSpeedTextBox.Enabled = Var
    End Sub

    Private Sub CheckInputValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckInputValuesButton.Click
        ' These three arrays are read by matching index: IO location, display label and prefix.
        ' They must keep the same length (17) and the same order.
        Dim IOLocations() As Enums.IOLocation = {helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.HBAR), helper.configs.SystemVacSensor, helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_3), _
                        helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_4), helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_5), helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_6), _
                        helper.configs.CassetteSwitchIO(Enums.CassetteSwitch.S_8), helper.configs.VacInputs(Enums.Vac.End_effector), helper.configs.VacInputs(Enums.Vac.Stage), helper.configs.mapper_sensor_io, _
                        helper.configs.DrivePlusLimit(Enums.Drive.E), helper.configs.DriveMinusLimit(Enums.Drive.E), helper.configs.DrivePlusLimit(Enums.Drive.R), helper.configs.DriveMinusLimit(Enums.Drive.R), _
                        helper.configs.DrivePlusLimit(Enums.Drive.T), helper.configs.DrivePlusLimit(Enums.Drive.U), helper.configs.DriveMinusLimit(Enums.Drive.F)}

        ' The label order must follow IOLocations. Note that the system vacuum label sits second,
        ' just before the wafer size switch labels, because its IO location is second there too.
        Dim linkedObjects() As Label = {CassetteSwitchLabel, SystemVacuumLabel, WaferSize3Label, WaferSize4Label, WaferSize5Label, WaferSize6Label, WaferSize8Label, EndEffectorVacuumLabel, StageVacuumLabel, _
                        MapperSensorLabel, ElevatorPlusLimitLabel, ElevatorMinusLimitLabel, RPlusLimitLabel, RMinusLimitLabel, TPlusLimitLabel, UPlusLimitLabel, FMinusLimitLabel}

        ' The first ten entries have empty prefixes, and the seven drive limit entries get a drive
        ' and direction prefix. For example, index 10 pairs the elevator's plus limit with
        ' ElevatorPlusLimitLabel and "Elevator + : ".
        Dim additionalInfo() As String = {"", "", "", "", "", "", "", "", "", "", "Elevator + : ", "Elevator - : ", "R + : ", "R - : ", "T + : ", "U + : ", "F - : "}
        ' An exception from either call is shown in a message box instead of escaping the click
        ' handler. If the IO test throws, the interlock refresh after it is skipped.
        Try
            helper.TestLynxIOContinuous(IOLocations, linkedObjects, additionalInfo)
            ' The list's SelectedIndex is passed as it is, which is -1 when nothing is selected.
            ' The True argument is passed on to the helper.
            helper.updatePositionInterlockDescriptionStrings(PositionInterlocksDisplayListBox.SelectedIndex, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Elevator up, stop and down go straight to helper methods, while the other motion buttons go
    ''' through runThreadedCommand.
    ''' </summary>
    Private Sub ElevatorUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElevatorUpButton.Click
        helper.ElevatorUpButton_Click()
    End Sub

    Private Sub RotateStageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateStageButton.Click
        ' The arguments are the command, a numeric argument (0 here), the drive, the position and
        ' a text argument. This one moves R to STAGE.
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.R, Enums.Position.STAGE, "")
    End Sub

    Private Sub RotateElevatorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateElevatorButton.Click
        ' This is the same command as the stage button, but it targets the CASSETTE position.
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.R, Enums.Position.CASSETTE, "")
    End Sub

    Private Sub StartCycleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartCycleButton.Click
        ' The text argument lists the cycle positions as enum names joined by commas, which gives
        ' "STAGE,CASSETTE,MACRO". The CASSETTE position in the fourth argument is passed
        ' separately.
        helper.runThreadedCommand(Enums.ThreadedCommand.MovePositionsCycle, 0, Enums.Drive.R, Enums.Position.CASSETTE, String.Join(",", {Enums.Position.STAGE.ToString, Enums.Position.CASSETTE.ToString, Enums.Position.MACRO.ToString}))

    End Sub

    Private Sub StopCycleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopCycleButton.Click
        ' StopCycle goes directly to the helper instead of being queued through
        ' runThreadedCommand.
        helper.StopCycle()
    End Sub

    Private Sub InitElevatorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitElevatorButton.Click
        ' Every initialize button passes HOME as the position and 0 as the numeric argument. Only
        ' the drive changes between them.
        helper.runThreadedCommand(Enums.ThreadedCommand.InitializeDrive, 0, Enums.Drive.E, Enums.Position.HOME, "")
    End Sub

    Private Sub InitRotationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitRotationButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.InitializeDrive, 0, Enums.Drive.R, Enums.Position.HOME, "")
    End Sub

    Private Sub MoveUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpButton.Click
        ' The U drive's UP and DOWN buttons differ only in the position they send.
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.U, Enums.Position.UP, "")
    End Sub

    Private Sub MoveDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.U, Enums.Position.DOWN, "")
    End Sub
    Private Sub InitEndEffectorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitEndEffectorButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.InitializeDrive, 0, Enums.Drive.T, Enums.Position.HOME, "")
    End Sub

    Private Sub ElevatorStopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElevatorStopButton.Click
        helper.ElevatorStopButton_Click()
    End Sub

    Private Sub ElevatorLimitCycleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElevatorLimitCycleButton.Click
        ToggleEleControls(False)
        ' The numeric argument is the combo's zero-based SelectedIndex plus one, so the first
        ' entry sends 1. With nothing selected, it sends 0.
        helper.runThreadedCommand(Enums.ThreadedCommand.slewDirectionsCycle, ElevatorLimitCycleComboBox.SelectedIndex + 1, Enums.Drive.E, Enums.Position.HOME, "")
        ' The controls are enabled again as soon as runThreadedCommand returns, so they stay
        ' disabled only for the length of that call.
        ElevatorStopButton.Enabled = True
        ElevatorUpButton.Enabled = True
        ElevatorDownButton.Enabled = True
        InitElevatorButton.Enabled = True
        ElevatorLimitCycleButton.Enabled = True
        ElevatorLimitCycleComboBox.Enabled = True
        ElevatorTestSlewSpeedTextBox.Enabled = True
    End Sub

    Private Sub ElevatorDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElevatorDownButton.Click
        helper.ElevatorDownButton_Click()
    End Sub

    Private Sub InitUpDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitUpDownButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.InitializeDrive, 0, Enums.Drive.U, Enums.Position.HOME, "")
    End Sub


    Private Sub InitializeSystemButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitializeSystemButton.Click
        ' This passes E and HOME like the elevator init button, but its command value selects
        ' system initialization.
        helper.runThreadedCommand(Enums.ThreadedCommand.InitializeSystemButton_Click, 0, Enums.Drive.E, Enums.Position.HOME, "")
    End Sub

    ''' <summary>
    ''' This runs on the UI thread through updateVacuumStateLabels. Any valve other than
    ''' End_effector or Stage exits before either label is touched.
    ''' </summary>
    Public Sub updateVacuumStateLabels2(ByVal valve As Enums.Vac, ByVal state As Boolean)
        Dim label As Label = Nothing
        Select Case valve
            Case Enums.Vac.End_effector
                label = EndEffectorVacuumStateLabel
            Case Enums.Vac.Stage
                label = StageVacuumStateLabel
            Case Else
                Exit Sub
        End Select
        If state Then
            label.Text = "Sensor reports: On"
        Else
            label.Text = "Sensor reports: Off"
        End If
    End Sub

    Private Sub updateVacuumStateLabels(ByVal valve As Enums.Vac, ByVal state As Boolean) Handles helper.UpdateVacuumStateLabel
        ' Unlike UpdateWaferHeight, this always posts through BeginInvoke without checking
        ' InvokeRequired. The IsDisposed check skips the post once the form has been disposed.
        If Me.IsDisposed Then Exit Sub
        StopButton.BeginInvoke(New Action(Of Enums.Vac, Boolean)(AddressOf updateVacuumStateLabels2), New Object() {valve, state})
    End Sub

    Private Sub updateStatus(ByVal status As ActionStatus) Handles helper.updateStatusResults

        ' If currently disposing/closing, exit the function.
        If Me.IsDisposed Then Exit Sub

        ' Update the temporary display screens.
        StopButton.BeginInvoke(New Action(Of ActionStatus)(AddressOf updateStatus2), New Object() {status})
    End Sub
    ''' <summary>
    ''' This writes the three status labels from the ActionStatus values. The error string is
    ''' appended to its prefix exactly as received.
    ''' </summary>
    Private Sub updateStatus2(ByVal status As ActionStatus)

        If status.HadError Then
            StatusHadErrorLabel.Text = "Had Error: True"
        Else
            StatusHadErrorLabel.Text = "Had Error: False"
        End If

        If status.Cancelled Then
            StatusCancelledLabel.Text = "Cancelled: True"
        Else
            StatusCancelledLabel.Text = "Cancelled: False"
        End If

        StatusErrorStringLabel.Text = "Error Message: " + status.ErrorString

    End Sub

    ''' <summary>
    ''' Mapper results follow the same pattern as status updates: skip the update if the form is
    ''' disposed, otherwise post updateMapper2 to the UI thread.
    ''' </summary>
    Private Sub updateMapperResults(ByVal results As String) Handles helper.newMapperResults

        ' If currently disposing/closing, exit the function.
        If Me.IsDisposed Then Exit Sub

        ' Update the temporary display screens.
        StopButton.BeginInvoke(New Action(Of String)(AddressOf updateMapper2), New Object() {results})
    End Sub

    ''' <summary>
    ''' This replaces the whole results box with the latest text rather than appending to it.
    ''' </summary>
    Private Sub updateMapper2(ByVal results As String)

        MapperTestResultsTextBox.Text = results

    End Sub

    ''' <summary>
    ''' This initializes the S drive to HOME through the same threaded command as the other
    ''' initialize buttons.
    ''' </summary>
    Private Sub InitializeMacroSpinButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitializeMacroSpinButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.InitializeDrive, 0, Enums.Drive.S, Enums.Position.HOME, "")
    End Sub

End Class
