Partial Class SFSetupForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SFSetupForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.DiagnosticsTabPage = New System.Windows.Forms.TabPage
        Me.InitializeIOsButton = New System.Windows.Forms.Button
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.UseInvertedPositionForGetPutCassetteButtons = New System.Windows.Forms.CheckBox
        Me.PutMacroUpButton = New System.Windows.Forms.Button
        Me.GetMacroUpButton = New System.Windows.Forms.Button
        Me.GetPutWaferSlotComboBox = New System.Windows.Forms.ComboBox
        Me.Label89 = New System.Windows.Forms.Label
        Me.PutWaferCassetteButton = New System.Windows.Forms.Button
        Me.GetCassetteButton = New System.Windows.Forms.Button
        Me.PutMacroDownButton = New System.Windows.Forms.Button
        Me.GetMacroDownButton = New System.Windows.Forms.Button
        Me.PutStageButton = New System.Windows.Forms.Button
        Me.GetStageButton = New System.Windows.Forms.Button
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.GreenlightFlipControlGroupBox = New System.Windows.Forms.GroupBox
        Me.MoveMacroFlipDown180Button = New System.Windows.Forms.Button
        Me.MoveMacroFlipDownButton = New System.Windows.Forms.Button
        Me.MoveMacroFlipUpButton = New System.Windows.Forms.Button
        Me.InitializeMacroFlipButton = New System.Windows.Forms.Button
        Me.GreenlightSpinControlGroupBox = New System.Windows.Forms.GroupBox
        Me.MacroSpinDownButton = New System.Windows.Forms.Button
        Me.MacroSpinUpButton = New System.Windows.Forms.Button
        Me.InitializeMacroSpinButton = New System.Windows.Forms.Button
        Me.InitializeSystemButton = New System.Windows.Forms.Button
        Me.InitEndEffectorGroupBox = New System.Windows.Forms.GroupBox
        Me.InitEndEffectorButton = New System.Windows.Forms.Button
        Me.VacuumControlGroupBox = New System.Windows.Forms.GroupBox
        Me.EndEffectorVacuumStateLabel = New System.Windows.Forms.Label
        Me.StageVacuumStateLabel = New System.Windows.Forms.Label
        Me.ToggleEndEffectorVacuumButton = New System.Windows.Forms.Button
        Me.ToggleStageVacuumButton = New System.Windows.Forms.Button
        Me.RobotUpDownControlGroupBox = New System.Windows.Forms.GroupBox
        Me.MoveDownButton = New System.Windows.Forms.Button
        Me.MoveUpButton = New System.Windows.Forms.Button
        Me.InitUpDownButton = New System.Windows.Forms.Button
        Me.RobotRotationGroupBox = New System.Windows.Forms.GroupBox
        Me.RotateMacroButton = New System.Windows.Forms.Button
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.StartCycleButton = New System.Windows.Forms.Button
        Me.StopCycleButton = New System.Windows.Forms.Button
        Me.RotateElevatorButton = New System.Windows.Forms.Button
        Me.RotateStageButton = New System.Windows.Forms.Button
        Me.InitRotationButton = New System.Windows.Forms.Button
        Me.ElevatorControlGroupBox = New System.Windows.Forms.GroupBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.ElevatorTestSlewSpeedTextBox = New System.Windows.Forms.TextBox
        Me.ElevatorLimitCycleComboBox = New System.Windows.Forms.ComboBox
        Me.ElevatorLimitCycleButton = New System.Windows.Forms.Button
        Me.ElevatorDownButton = New System.Windows.Forms.Button
        Me.ElevatorStopButton = New System.Windows.Forms.Button
        Me.ElevatorUpButton = New System.Windows.Forms.Button
        Me.InitElevatorButton = New System.Windows.Forms.Button
        Me.PositionsTab = New System.Windows.Forms.TabPage
        Me.Label61 = New System.Windows.Forms.Label
        Me.UpDownIncrementTextBox1 = New System.Windows.Forms.TextBox
        Me.WaferPositionGroupBox = New System.Windows.Forms.GroupBox
        Me.InvertedStrokeNumbers = New System.Windows.Forms.NumericUpDown
        Me.Label45 = New System.Windows.Forms.Label
        Me.CassetteSizeLabelTextBox = New System.Windows.Forms.TextBox
        Me.WaferSpacingNumbers = New System.Windows.Forms.NumericUpDown
        Me.InvertedWafer1ZNumbers = New System.Windows.Forms.NumericUpDown
        Me.Wafer1ZNumbers = New System.Windows.Forms.NumericUpDown
        Me.StrokeNumbers = New System.Windows.Forms.NumericUpDown
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.InterpolateEndTNumbers = New System.Windows.Forms.NumericUpDown
        Me.InterpolateEndRNumbers = New System.Windows.Forms.NumericUpDown
        Me.InterpolateStartTNumbers = New System.Windows.Forms.NumericUpDown
        Me.InterpolateStartRNumbers = New System.Windows.Forms.NumericUpDown
        Me.MoveCassetteInterpolateEndButton = New System.Windows.Forms.Button
        Me.MoveCassetteInterpolateStartButton = New System.Windows.Forms.Button
        Me.InterpolateEnableCheckBox = New System.Windows.Forms.CheckBox
        Me.InterpolateSlotEndNumberBox = New System.Windows.Forms.NumericUpDown
        Me.InterpolateStartSlotNumberBox = New System.Windows.Forms.NumericUpDown
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.MoveToWaferGroupBox = New System.Windows.Forms.GroupBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.UseInvertedPositionCheckBox = New System.Windows.Forms.CheckBox
        Me.GetPositionRadioButton = New System.Windows.Forms.RadioButton
        Me.PutPositionRadioButton = New System.Windows.Forms.RadioButton
        Me.MoveWaferNumberComboBox = New System.Windows.Forms.ComboBox
        Me.MoveToWaferTextBox = New System.Windows.Forms.TextBox
        Me.MoveToWaferButton = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.MacroPosUNumbers = New System.Windows.Forms.NumericUpDown
        Me.MoveMacroUButton = New System.Windows.Forms.Button
        Me.UpPosZNumbers = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.DownPosZNumbers = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.MoveDownZButton = New System.Windows.Forms.Button
        Me.MoveUpZButton = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RetractPosTNumbers = New System.Windows.Forms.NumericUpDown
        Me.MacroPosTNumbers = New System.Windows.Forms.NumericUpDown
        Me.Label29 = New System.Windows.Forms.Label
        Me.CassettePosTNumbers = New System.Windows.Forms.NumericUpDown
        Me.MoveMacroTButton = New System.Windows.Forms.Button
        Me.StagePosTNumbers = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.MotorEnabledCheckBox = New System.Windows.Forms.CheckBox
        Me.RetractTButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.MoveCassetteTButton = New System.Windows.Forms.Button
        Me.MoveStageTButton = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.MapPosRNumbers = New System.Windows.Forms.NumericUpDown
        Me.MacroPosRNumbers = New System.Windows.Forms.NumericUpDown
        Me.StagePosRNumbers = New System.Windows.Forms.NumericUpDown
        Me.CassettePosRNumbers = New System.Windows.Forms.NumericUpDown
        Me.MapPositionLabel = New System.Windows.Forms.Label
        Me.MoveMapRButton = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.MoveMacroRButton = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.MoveCassetteRButton = New System.Windows.Forms.Button
        Me.MoveStageRButton = New System.Windows.Forms.Button
        Me.MacroSettingsTab = New System.Windows.Forms.TabPage
        Me.Label44 = New System.Windows.Forms.Label
        Me.UpDownIncrementTextBox2 = New System.Windows.Forms.TextBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.FlipMacroDownButton = New System.Windows.Forms.Button
        Me.FlipMacroDown180Button = New System.Windows.Forms.Button
        Me.FlipMacroUpButton = New System.Windows.Forms.Button
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.MacroDownPosNumbers = New System.Windows.Forms.NumericUpDown
        Me.MacroUpPosNumbers = New System.Windows.Forms.NumericUpDown
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.MacroZDownButton = New System.Windows.Forms.Button
        Me.MacroZUpButton = New System.Windows.Forms.Button
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.Label90 = New System.Windows.Forms.Label
        Me.TestTopsideJoystickButton = New System.Windows.Forms.Button
        Me.SJoystickRangeTextBox = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.FSlowSlewSpeedTextBox = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.FJoystickSpeedTextBox = New System.Windows.Forms.TextBox
        Me.TSlewSpeedTextBox = New System.Windows.Forms.TextBox
        Me.Label77 = New System.Windows.Forms.Label
        Me.FFastSlewSpeedTextBox = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.SJoystickSpeedTextBox = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.SJoystickDeadbandTextBox = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.SJoystickCenterTextBox = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.FJoystickRangeTextBox = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.FJoystickDeadbandTextBox = New System.Windows.Forms.TextBox
        Me.EnableMacroJoystickButton = New System.Windows.Forms.Button
        Me.Label47 = New System.Windows.Forms.Label
        Me.FJoystickCenterTextBox = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.SettingsTab = New System.Windows.Forms.TabPage
        Me.WaitBeforeMacroCheckBox = New System.Windows.Forms.CheckBox
        Me.ChangeUserPasswordButton = New System.Windows.Forms.Button
        Me.ChangeAdminPasswordButton = New System.Windows.Forms.Button
        Me.Label62 = New System.Windows.Forms.Label
        Me.LogMessageDisplayIntervalTextBox = New System.Windows.Forms.TextBox
        Me.EnableContinuousOperationCheckBox = New System.Windows.Forms.CheckBox
        Me.ButtonClickerCheckbox = New System.Windows.Forms.CheckBox
        Me.ReverseLoadOrderCheckBox = New System.Windows.Forms.CheckBox
        Me.ThrowErrorOnMissingWaferCheckBox = New System.Windows.Forms.CheckBox
        Me.PauseOnVacantSlotCheckBox = New System.Windows.Forms.CheckBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.FontSizeTextBox = New System.Windows.Forms.TextBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.CheckCassetteIntervalTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.SelectedSlotColorButton = New System.Windows.Forms.Button
        Me.MacroOnlySlotColorButton = New System.Windows.Forms.Button
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.StageOnlySlotColorButton = New System.Windows.Forms.Button
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.OnMacroSlotColorButton = New System.Windows.Forms.Button
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.OnStageSlotColorButton = New System.Windows.Forms.Button
        Me.VacantSlotColorButton = New System.Windows.Forms.Button
        Me.Label83 = New System.Windows.Forms.Label
        Me.SkippedSlotColorButton = New System.Windows.Forms.Button
        Me.ErrorSlotColorButton = New System.Windows.Forms.Button
        Me.InProcessSlotColorButton = New System.Windows.Forms.Button
        Me.CompletedSlotColorButton = New System.Windows.Forms.Button
        Me.RobotPortComboBox = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.StageVacuumDelayTextBox = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.EndEffectorVacuumDelayTextBox = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.MotorsTab = New System.Windows.Forms.TabPage
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.IOTab = New System.Windows.Forms.TabPage
        Me.PolarityAdjustmentCaption2 = New System.Windows.Forms.Label
        Me.PolarityAdjustmentCaption1 = New System.Windows.Forms.Label
        Me.InterlockPolarityCheckedListBox = New System.Windows.Forms.CheckedListBox
        Me.PolarityAdjustmentLabel = New System.Windows.Forms.Label
        Me.PositionInterlocksGroupBox = New System.Windows.Forms.GroupBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.InterlockErrorStringTextBox = New System.Windows.Forms.TextBox
        Me.InterlockHardStopEnabledCheckBox = New System.Windows.Forms.CheckBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.DeleteSelectedInterlockButton = New System.Windows.Forms.Button
        Me.AddNewInterlockButton = New System.Windows.Forms.Button
        Me.InterlockDescriptionTextBox = New System.Windows.Forms.TextBox
        Me.InterlockPositionComboBox = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.InterlockIOComboBox = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.InterlockValueCheckBox = New System.Windows.Forms.CheckBox
        Me.PositionInterlocksDisplayListBox = New System.Windows.Forms.ListBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.RMinusLimitLabel = New System.Windows.Forms.Label
        Me.TPlusLimitLabel = New System.Windows.Forms.Label
        Me.UPlusLimitLabel = New System.Windows.Forms.Label
        Me.FMinusLimitLabel = New System.Windows.Forms.Label
        Me.RPlusLimitLabel = New System.Windows.Forms.Label
        Me.ElevatorMinusLimitLabel = New System.Windows.Forms.Label
        Me.ElevatorPlusLimitLabel = New System.Windows.Forms.Label
        Me.IOPasswordLabel = New System.Windows.Forms.Label
        Me.IOPasswordTextBox = New System.Windows.Forms.TextBox
        Me.OutputsGroupBox = New System.Windows.Forms.GroupBox
        Me.MapperEnableIOComboBox = New System.Windows.Forms.ComboBox
        Me.WaferMapperEnableIOLocationLabel = New System.Windows.Forms.Label
        Me.EndEffectorVacSolenoidIOComboBox = New System.Windows.Forms.ComboBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.StageVacSolenoidIOComboBox = New System.Windows.Forms.ComboBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.CheckInputValuesButton = New System.Windows.Forms.Button
        Me.Label95 = New System.Windows.Forms.Label
        Me.WaferSize5IOComboBox = New System.Windows.Forms.ComboBox
        Me.Label94 = New System.Windows.Forms.Label
        Me.WaferSize3IOComboBox = New System.Windows.Forms.ComboBox
        Me.GroupBox25 = New System.Windows.Forms.GroupBox
        Me.WaferSize5Label = New System.Windows.Forms.Label
        Me.WaferSize3Label = New System.Windows.Forms.Label
        Me.MapperSensorLabel = New System.Windows.Forms.Label
        Me.EndEffectorVacuumLabel = New System.Windows.Forms.Label
        Me.SystemVacuumLabel = New System.Windows.Forms.Label
        Me.WaferSize8Label = New System.Windows.Forms.Label
        Me.WaferSize6Label = New System.Windows.Forms.Label
        Me.WaferSize4Label = New System.Windows.Forms.Label
        Me.StageVacuumLabel = New System.Windows.Forms.Label
        Me.CassetteSwitchLabel = New System.Windows.Forms.Label
        Me.SystemVacSensorIOComboBox = New System.Windows.Forms.ComboBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.EndEffectorVacSensorIOComboBox = New System.Windows.Forms.ComboBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.StageVacSensorIOComboBox = New System.Windows.Forms.ComboBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.WaferSize8IOComboBox = New System.Windows.Forms.ComboBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.WaferSize6IOComboBox = New System.Windows.Forms.ComboBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.WaferSize4IOComboBox = New System.Windows.Forms.ComboBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.CassetteSwitchIOComboBox = New System.Windows.Forms.ComboBox
        Me.WaferMapperSensorIOComboBox = New System.Windows.Forms.ComboBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.WaferMapperSensorIOLocationLabel = New System.Windows.Forms.Label
        Me.OtherTab = New System.Windows.Forms.TabPage
        Me.MapperSettingsGroupBox = New System.Windows.Forms.GroupBox
        Me.Label82 = New System.Windows.Forms.Label
        Me.UpDownIncrementTextBox3 = New System.Windows.Forms.TextBox
        Me.MapperSpeedNumbers = New System.Windows.Forms.NumericUpDown
        Me.MapperMarginNumbers = New System.Windows.Forms.NumericUpDown
        Me.MapperFirstWaferNumbers = New System.Windows.Forms.NumericUpDown
        Me.MapperEndNumbers = New System.Windows.Forms.NumericUpDown
        Me.MapperStartNumbers = New System.Windows.Forms.NumericUpDown
        Me.MapperTestResultsTextBox = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.MapperLaserOnButton = New System.Windows.Forms.Button
        Me.MapperLaserOffButton = New System.Windows.Forms.Button
        Me.Label91 = New System.Windows.Forms.Label
        Me.testMapperButton = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label96 = New System.Windows.Forms.Label
        Me.WaferSizeComboBox = New System.Windows.Forms.ComboBox
        Me.ExitSetupButton = New System.Windows.Forms.Button
        Me.SaveSettingsButton = New System.Windows.Forms.Button
        Me.StopButton = New System.Windows.Forms.Button
        Me.ShowAltSettingsConfigButton = New System.Windows.Forms.Button
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.StatusErrorStringLabel = New System.Windows.Forms.Label
        Me.StatusCancelledLabel = New System.Windows.Forms.Label
        Me.StatusHadErrorLabel = New System.Windows.Forms.Label
        Me.CheckCassetteSwitchesCheckBox = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.EnableTooltipsCheckBox = New System.Windows.Forms.CheckBox
        Me.SMotorSettings = New TorleLio.MotorSettings
        Me.FMotorSettings = New TorleLio.MotorSettings
        Me.UMotorSettings = New TorleLio.MotorSettings
        Me.TMotorSettings = New TorleLio.MotorSettings
        Me.RMotorSettings = New TorleLio.MotorSettings
        Me.ElevatorMotorSettings1 = New TorleLio.ElevatorMotorSettings
        Me.AutoRehomeHoursNumbers = New System.Windows.Forms.NumericUpDown
        Me.Label92 = New System.Windows.Forms.Label
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label97 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.DiagnosticsTabPage.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GreenlightFlipControlGroupBox.SuspendLayout()
        Me.GreenlightSpinControlGroupBox.SuspendLayout()
        Me.InitEndEffectorGroupBox.SuspendLayout()
        Me.VacuumControlGroupBox.SuspendLayout()
        Me.RobotUpDownControlGroupBox.SuspendLayout()
        Me.RobotRotationGroupBox.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.ElevatorControlGroupBox.SuspendLayout()
        Me.PositionsTab.SuspendLayout()
        Me.WaferPositionGroupBox.SuspendLayout()
        CType(Me.InvertedStrokeNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WaferSpacingNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvertedWafer1ZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Wafer1ZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StrokeNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.InterpolateEndTNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterpolateEndRNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterpolateStartTNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterpolateStartRNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterpolateSlotEndNumberBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterpolateStartSlotNumberBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MoveToWaferGroupBox.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.MacroPosUNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpPosZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DownPosZNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.RetractPosTNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MacroPosTNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CassettePosTNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StagePosTNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.MapPosRNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MacroPosRNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StagePosRNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CassettePosRNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MacroSettingsTab.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        CType(Me.MacroDownPosNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MacroUpPosNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox17.SuspendLayout()
        Me.SettingsTab.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.MotorsTab.SuspendLayout()
        Me.IOTab.SuspendLayout()
        Me.PositionInterlocksGroupBox.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.OutputsGroupBox.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.OtherTab.SuspendLayout()
        Me.MapperSettingsGroupBox.SuspendLayout()
        CType(Me.MapperSpeedNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapperMarginNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapperFirstWaferNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapperEndNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapperStartNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        CType(Me.AutoRehomeHoursNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.DiagnosticsTabPage)
        Me.TabControl1.Controls.Add(Me.PositionsTab)
        Me.TabControl1.Controls.Add(Me.MacroSettingsTab)
        Me.TabControl1.Controls.Add(Me.SettingsTab)
        Me.TabControl1.Controls.Add(Me.MotorsTab)
        Me.TabControl1.Controls.Add(Me.IOTab)
        Me.TabControl1.Controls.Add(Me.OtherTab)
        Me.TabControl1.Location = New System.Drawing.Point(13, 13)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(780, 541)
        Me.TabControl1.TabIndex = 0
        '
        'DiagnosticsTabPage
        '
        Me.DiagnosticsTabPage.Controls.Add(Me.InitializeIOsButton)
        Me.DiagnosticsTabPage.Controls.Add(Me.GroupBox10)
        Me.DiagnosticsTabPage.Controls.Add(Me.GreenlightFlipControlGroupBox)
        Me.DiagnosticsTabPage.Controls.Add(Me.GreenlightSpinControlGroupBox)
        Me.DiagnosticsTabPage.Controls.Add(Me.InitializeSystemButton)
        Me.DiagnosticsTabPage.Controls.Add(Me.InitEndEffectorGroupBox)
        Me.DiagnosticsTabPage.Controls.Add(Me.VacuumControlGroupBox)
        Me.DiagnosticsTabPage.Controls.Add(Me.RobotUpDownControlGroupBox)
        Me.DiagnosticsTabPage.Controls.Add(Me.RobotRotationGroupBox)
        Me.DiagnosticsTabPage.Controls.Add(Me.ElevatorControlGroupBox)
        Me.DiagnosticsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.DiagnosticsTabPage.Name = "DiagnosticsTabPage"
        Me.DiagnosticsTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DiagnosticsTabPage.Size = New System.Drawing.Size(772, 515)
        Me.DiagnosticsTabPage.TabIndex = 5
        Me.DiagnosticsTabPage.Text = "Diagnostics"
        Me.DiagnosticsTabPage.UseVisualStyleBackColor = True
        '
        'InitializeIOsButton
        '
        Me.InitializeIOsButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InitializeIOsButton.Location = New System.Drawing.Point(210, 452)
        Me.InitializeIOsButton.Name = "InitializeIOsButton"
        Me.InitializeIOsButton.Size = New System.Drawing.Size(105, 48)
        Me.InitializeIOsButton.TabIndex = 18
        Me.InitializeIOsButton.Text = "Initialize IOs"
        Me.ToolTip1.SetToolTip(Me.InitializeIOsButton, "Initializes all of the IOs on the system.")
        Me.InitializeIOsButton.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.UseInvertedPositionForGetPutCassetteButtons)
        Me.GroupBox10.Controls.Add(Me.PutMacroUpButton)
        Me.GroupBox10.Controls.Add(Me.GetMacroUpButton)
        Me.GroupBox10.Controls.Add(Me.GetPutWaferSlotComboBox)
        Me.GroupBox10.Controls.Add(Me.Label89)
        Me.GroupBox10.Controls.Add(Me.PutWaferCassetteButton)
        Me.GroupBox10.Controls.Add(Me.GetCassetteButton)
        Me.GroupBox10.Controls.Add(Me.PutMacroDownButton)
        Me.GroupBox10.Controls.Add(Me.GetMacroDownButton)
        Me.GroupBox10.Controls.Add(Me.PutStageButton)
        Me.GroupBox10.Controls.Add(Me.GetStageButton)
        Me.GroupBox10.Controls.Add(Me.Label88)
        Me.GroupBox10.Controls.Add(Me.Label87)
        Me.GroupBox10.Location = New System.Drawing.Point(3, 123)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(316, 311)
        Me.GroupBox10.TabIndex = 17
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Load/Unload Test"
        '
        'UseInvertedPositionForGetPutCassetteButtons
        '
        Me.UseInvertedPositionForGetPutCassetteButtons.AutoSize = True
        Me.UseInvertedPositionForGetPutCassetteButtons.Location = New System.Drawing.Point(74, 289)
        Me.UseInvertedPositionForGetPutCassetteButtons.Name = "UseInvertedPositionForGetPutCassetteButtons"
        Me.UseInvertedPositionForGetPutCassetteButtons.Size = New System.Drawing.Size(127, 17)
        Me.UseInvertedPositionForGetPutCassetteButtons.TabIndex = 53
        Me.UseInvertedPositionForGetPutCassetteButtons.Text = "Use Inverted Position"
        Me.ToolTip1.SetToolTip(Me.UseInvertedPositionForGetPutCassetteButtons, "If checked, the inverted position will be used for the Get Cassette and Put Casse" & _
                "tte buttons above. This doesn't affect the setting on the other tab.")
        Me.UseInvertedPositionForGetPutCassetteButtons.UseVisualStyleBackColor = True
        Me.UseInvertedPositionForGetPutCassetteButtons.Visible = False
        '
        'PutMacroUpButton
        '
        Me.PutMacroUpButton.Location = New System.Drawing.Point(161, 191)
        Me.PutMacroUpButton.Name = "PutMacroUpButton"
        Me.PutMacroUpButton.Size = New System.Drawing.Size(149, 23)
        Me.PutMacroUpButton.TabIndex = 11
        Me.PutMacroUpButton.Text = "Put Macro (backside)"
        Me.ToolTip1.SetToolTip(Me.PutMacroUpButton, "Attempts to place the wafer on the macro inspection station. The wafer is assumed" & _
                " to be backside up." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Will fail if there is no wafer on the end effector or a wafer on t" & _
                "he macro inspection station.")
        Me.PutMacroUpButton.UseVisualStyleBackColor = True
        '
        'GetMacroUpButton
        '
        Me.GetMacroUpButton.Location = New System.Drawing.Point(6, 191)
        Me.GetMacroUpButton.Name = "GetMacroUpButton"
        Me.GetMacroUpButton.Size = New System.Drawing.Size(149, 23)
        Me.GetMacroUpButton.TabIndex = 10
        Me.GetMacroUpButton.Text = "Get Macro (backside)"
        Me.ToolTip1.SetToolTip(Me.GetMacroUpButton, "Attempts to get the wafer from the macro inspection station. The wafer will be bac" & _
                "kside up." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Will fail if there is a wafer on the end effector or no wafer on the macro" & _
                " inspection station.")
        Me.GetMacroUpButton.UseVisualStyleBackColor = True
        '
        'GetPutWaferSlotComboBox
        '
        Me.GetPutWaferSlotComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GetPutWaferSlotComboBox.FormattingEnabled = True
        Me.GetPutWaferSlotComboBox.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25"})
        Me.GetPutWaferSlotComboBox.Location = New System.Drawing.Point(161, 249)
        Me.GetPutWaferSlotComboBox.Name = "GetPutWaferSlotComboBox"
        Me.GetPutWaferSlotComboBox.Size = New System.Drawing.Size(149, 21)
        Me.GetPutWaferSlotComboBox.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.GetPutWaferSlotComboBox, "Selects the slot number used for the ""Get Cassette"" and ""Put Cassette"" buttons.")
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(83, 252)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(72, 13)
        Me.Label89.TabIndex = 8
        Me.Label89.Text = "Cassette Slot:"
        '
        'PutWaferCassetteButton
        '
        Me.PutWaferCassetteButton.Location = New System.Drawing.Point(161, 220)
        Me.PutWaferCassetteButton.Name = "PutWaferCassetteButton"
        Me.PutWaferCassetteButton.Size = New System.Drawing.Size(149, 23)
        Me.PutWaferCassetteButton.TabIndex = 7
        Me.PutWaferCassetteButton.Text = "Put Cassette"
        Me.ToolTip1.SetToolTip(Me.PutWaferCassetteButton, "Puts the wafer in the cassette in the selected slot number." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DOES NOT CHECK IF A WAFER IS I" & _
                "N THE SLOT." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Does nothing if there is no wafer on the robot.")
        Me.PutWaferCassetteButton.UseVisualStyleBackColor = True
        '
        'GetCassetteButton
        '
        Me.GetCassetteButton.Location = New System.Drawing.Point(6, 220)
        Me.GetCassetteButton.Name = "GetCassetteButton"
        Me.GetCassetteButton.Size = New System.Drawing.Size(149, 23)
        Me.GetCassetteButton.TabIndex = 6
        Me.GetCassetteButton.Text = "Get Cassette"
        Me.ToolTip1.SetToolTip(Me.GetCassetteButton, "Picks the wafer in the currently selected slot from the cassette. Does nothign if " & _
                "there is a wafer on the robot. Returns an error if the slot is empty.")
        Me.GetCassetteButton.UseVisualStyleBackColor = True
        '
        'PutMacroDownButton
        '
        Me.PutMacroDownButton.Location = New System.Drawing.Point(161, 162)
        Me.PutMacroDownButton.Name = "PutMacroDownButton"
        Me.PutMacroDownButton.Size = New System.Drawing.Size(149, 23)
        Me.PutMacroDownButton.TabIndex = 5
        Me.PutMacroDownButton.Text = "Put Macro (topside)"
        Me.ToolTip1.SetToolTip(Me.PutMacroDownButton, "Attempts to place the wafer on the macro inspection station. The wafer is assumed" & _
                " to be topside up." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Will fail if there is no wafer on the end effector or a wafer on t" & _
                "he macro inspection station.")
        Me.PutMacroDownButton.UseVisualStyleBackColor = True
        '
        'GetMacroDownButton
        '
        Me.GetMacroDownButton.Location = New System.Drawing.Point(6, 162)
        Me.GetMacroDownButton.Name = "GetMacroDownButton"
        Me.GetMacroDownButton.Size = New System.Drawing.Size(149, 23)
        Me.GetMacroDownButton.TabIndex = 4
        Me.GetMacroDownButton.Text = "Get Macro (topside)"
        Me.ToolTip1.SetToolTip(Me.GetMacroDownButton, "Attempts to get the wafer from the macro inspection station. The wafer will be top" & _
                "side up." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Will fail if there is a wafer on the end effector or no wafer on the macr" & _
                "o inspection station.")
        Me.GetMacroDownButton.UseVisualStyleBackColor = True
        '
        'PutStageButton
        '
        Me.PutStageButton.Location = New System.Drawing.Point(161, 133)
        Me.PutStageButton.Name = "PutStageButton"
        Me.PutStageButton.Size = New System.Drawing.Size(149, 23)
        Me.PutStageButton.TabIndex = 3
        Me.PutStageButton.Text = "Put Stage"
        Me.ToolTip1.SetToolTip(Me.PutStageButton, "Attempts to place the wafer on the stage. Will fail if there is no wafer on the e" & _
                "nd effecotr, the stage is out of position, or the stage has a wafer.")
        Me.PutStageButton.UseVisualStyleBackColor = True
        '
        'GetStageButton
        '
        Me.GetStageButton.Location = New System.Drawing.Point(6, 133)
        Me.GetStageButton.Name = "GetStageButton"
        Me.GetStageButton.Size = New System.Drawing.Size(149, 23)
        Me.GetStageButton.TabIndex = 2
        Me.GetStageButton.Text = "Get Stage"
        Me.ToolTip1.SetToolTip(Me.GetStageButton, "Attempts to get the wafer from the stage. Will fail if there is no wafer on the s" & _
                "tage or if there is already a wafer on the end effector.")
        Me.GetStageButton.UseVisualStyleBackColor = True
        '
        'Label88
        '
        Me.Label88.Location = New System.Drawing.Point(6, 29)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(300, 100)
        Me.Label88.TabIndex = 1
        Me.Label88.Text = resources.GetString("Label88.Text")
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.ForeColor = System.Drawing.Color.Red
        Me.Label87.Location = New System.Drawing.Point(6, 16)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(66, 13)
        Me.Label87.TabIndex = 0
        Me.Label87.Text = "WARNING!!"
        '
        'GreenlightFlipControlGroupBox
        '
        Me.GreenlightFlipControlGroupBox.Controls.Add(Me.MoveMacroFlipDown180Button)
        Me.GreenlightFlipControlGroupBox.Controls.Add(Me.MoveMacroFlipDownButton)
        Me.GreenlightFlipControlGroupBox.Controls.Add(Me.MoveMacroFlipUpButton)
        Me.GreenlightFlipControlGroupBox.Controls.Add(Me.InitializeMacroFlipButton)
        Me.GreenlightFlipControlGroupBox.Location = New System.Drawing.Point(537, 6)
        Me.GreenlightFlipControlGroupBox.Name = "GreenlightFlipControlGroupBox"
        Me.GreenlightFlipControlGroupBox.Size = New System.Drawing.Size(229, 169)
        Me.GreenlightFlipControlGroupBox.TabIndex = 9
        Me.GreenlightFlipControlGroupBox.TabStop = False
        Me.GreenlightFlipControlGroupBox.Text = "Macro Flip Up/Down Control"
        '
        'MoveMacroFlipDown180Button
        '
        Me.MoveMacroFlipDown180Button.Location = New System.Drawing.Point(6, 120)
        Me.MoveMacroFlipDown180Button.Name = "MoveMacroFlipDown180Button"
        Me.MoveMacroFlipDown180Button.Size = New System.Drawing.Size(216, 27)
        Me.MoveMacroFlipDown180Button.TabIndex = 4
        Me.MoveMacroFlipDown180Button.Text = "Down (top of wafer down)"
        Me.ToolTip1.SetToolTip(Me.MoveMacroFlipDown180Button, "Sends the flipper arm of the macro inspection station down with the wafer rotated" & _
                " such that" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the topside of the wafer should be down. This might involve picking up the w" & _
                "afer and rotating.")
        Me.MoveMacroFlipDown180Button.UseVisualStyleBackColor = True
        '
        'MoveMacroFlipDownButton
        '
        Me.MoveMacroFlipDownButton.Location = New System.Drawing.Point(6, 87)
        Me.MoveMacroFlipDownButton.Name = "MoveMacroFlipDownButton"
        Me.MoveMacroFlipDownButton.Size = New System.Drawing.Size(216, 27)
        Me.MoveMacroFlipDownButton.TabIndex = 3
        Me.MoveMacroFlipDownButton.Text = "Down (top of wafer up)"
        Me.ToolTip1.SetToolTip(Me.MoveMacroFlipDownButton, "Sends the flipper arm of the macro inspection station down with the wafer rotated" & _
                " such that" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the topside of the wafer should be up. This might involve picking up the wafe" & _
                "r and rotating.")
        Me.MoveMacroFlipDownButton.UseVisualStyleBackColor = True
        '
        'MoveMacroFlipUpButton
        '
        Me.MoveMacroFlipUpButton.Location = New System.Drawing.Point(6, 54)
        Me.MoveMacroFlipUpButton.Name = "MoveMacroFlipUpButton"
        Me.MoveMacroFlipUpButton.Size = New System.Drawing.Size(105, 27)
        Me.MoveMacroFlipUpButton.TabIndex = 1
        Me.MoveMacroFlipUpButton.Text = "Up"
        Me.ToolTip1.SetToolTip(Me.MoveMacroFlipUpButton, "Sends the flipper arm of the macro inspection station to the Up position, which is" & _
                " (very close to) vertical.")
        Me.MoveMacroFlipUpButton.UseVisualStyleBackColor = True
        '
        'InitializeMacroFlipButton
        '
        Me.InitializeMacroFlipButton.Location = New System.Drawing.Point(6, 19)
        Me.InitializeMacroFlipButton.Name = "InitializeMacroFlipButton"
        Me.InitializeMacroFlipButton.Size = New System.Drawing.Size(216, 29)
        Me.InitializeMacroFlipButton.TabIndex = 0
        Me.InitializeMacroFlipButton.Text = "Initialize Flip (does not home)"
        Me.ToolTip1.SetToolTip(Me.InitializeMacroFlipButton, "Initializes the flipper arm of the macro inspection station and sends it to the U" & _
                "p position.")
        Me.InitializeMacroFlipButton.UseVisualStyleBackColor = True
        '
        'GreenlightSpinControlGroupBox
        '
        Me.GreenlightSpinControlGroupBox.Controls.Add(Me.MacroSpinDownButton)
        Me.GreenlightSpinControlGroupBox.Controls.Add(Me.MacroSpinUpButton)
        Me.GreenlightSpinControlGroupBox.Controls.Add(Me.InitializeMacroSpinButton)
        Me.GreenlightSpinControlGroupBox.Location = New System.Drawing.Point(540, 181)
        Me.GreenlightSpinControlGroupBox.Name = "GreenlightSpinControlGroupBox"
        Me.GreenlightSpinControlGroupBox.Size = New System.Drawing.Size(229, 95)
        Me.GreenlightSpinControlGroupBox.TabIndex = 15
        Me.GreenlightSpinControlGroupBox.TabStop = False
        Me.GreenlightSpinControlGroupBox.Text = "Macro Spin Control"
        '
        'MacroSpinDownButton
        '
        Me.MacroSpinDownButton.Location = New System.Drawing.Point(117, 52)
        Me.MacroSpinDownButton.Name = "MacroSpinDownButton"
        Me.MacroSpinDownButton.Size = New System.Drawing.Size(105, 27)
        Me.MacroSpinDownButton.TabIndex = 7
        Me.MacroSpinDownButton.Text = "View Bottom"
        Me.ToolTip1.SetToolTip(Me.MacroSpinDownButton, "Rotates the macro inspection station so that the bottom of the wafer is facing the" & _
                " front of the handler.")
        Me.MacroSpinDownButton.UseVisualStyleBackColor = True
        '
        'MacroSpinUpButton
        '
        Me.MacroSpinUpButton.Location = New System.Drawing.Point(6, 52)
        Me.MacroSpinUpButton.Name = "MacroSpinUpButton"
        Me.MacroSpinUpButton.Size = New System.Drawing.Size(105, 27)
        Me.MacroSpinUpButton.TabIndex = 6
        Me.MacroSpinUpButton.Text = "View Top"
        Me.ToolTip1.SetToolTip(Me.MacroSpinUpButton, "Rotates the macro inspection station so that the top of the wafer is facing the f" & _
                "ront of the handler.")
        Me.MacroSpinUpButton.UseVisualStyleBackColor = True
        '
        'InitializeMacroSpinButton
        '
        Me.InitializeMacroSpinButton.Location = New System.Drawing.Point(6, 19)
        Me.InitializeMacroSpinButton.Name = "InitializeMacroSpinButton"
        Me.InitializeMacroSpinButton.Size = New System.Drawing.Size(216, 27)
        Me.InitializeMacroSpinButton.TabIndex = 4
        Me.InitializeMacroSpinButton.Text = "Initialize and Home Macro Spin"
        Me.ToolTip1.SetToolTip(Me.InitializeMacroSpinButton, "Initializes and homes the spin drive of the macro inspection station. Sends the f" & _
                "lipper arm Up as part of this process.")
        Me.InitializeMacroSpinButton.UseVisualStyleBackColor = True
        '
        'InitializeSystemButton
        '
        Me.InitializeSystemButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InitializeSystemButton.Location = New System.Drawing.Point(12, 452)
        Me.InitializeSystemButton.Name = "InitializeSystemButton"
        Me.InitializeSystemButton.Size = New System.Drawing.Size(192, 48)
        Me.InitializeSystemButton.TabIndex = 14
        Me.InitializeSystemButton.Text = "Initialize System"
        Me.ToolTip1.SetToolTip(Me.InitializeSystemButton, "Initializes and homes all drives.")
        Me.InitializeSystemButton.UseVisualStyleBackColor = True
        '
        'InitEndEffectorGroupBox
        '
        Me.InitEndEffectorGroupBox.Controls.Add(Me.InitEndEffectorButton)
        Me.InitEndEffectorGroupBox.Location = New System.Drawing.Point(325, 259)
        Me.InitEndEffectorGroupBox.Name = "InitEndEffectorGroupBox"
        Me.InitEndEffectorGroupBox.Size = New System.Drawing.Size(206, 63)
        Me.InitEndEffectorGroupBox.TabIndex = 10
        Me.InitEndEffectorGroupBox.TabStop = False
        Me.InitEndEffectorGroupBox.Text = "End Effector"
        '
        'InitEndEffectorButton
        '
        Me.InitEndEffectorButton.Location = New System.Drawing.Point(6, 19)
        Me.InitEndEffectorButton.Name = "InitEndEffectorButton"
        Me.InitEndEffectorButton.Size = New System.Drawing.Size(182, 29)
        Me.InitEndEffectorButton.TabIndex = 0
        Me.InitEndEffectorButton.Text = "Initialize and Home End Effector"
        Me.ToolTip1.SetToolTip(Me.InitEndEffectorButton, "Initializes and homes the end effector of the robot.")
        Me.InitEndEffectorButton.UseVisualStyleBackColor = True
        '
        'VacuumControlGroupBox
        '
        Me.VacuumControlGroupBox.Controls.Add(Me.EndEffectorVacuumStateLabel)
        Me.VacuumControlGroupBox.Controls.Add(Me.StageVacuumStateLabel)
        Me.VacuumControlGroupBox.Controls.Add(Me.ToggleEndEffectorVacuumButton)
        Me.VacuumControlGroupBox.Controls.Add(Me.ToggleStageVacuumButton)
        Me.VacuumControlGroupBox.Location = New System.Drawing.Point(3, 6)
        Me.VacuumControlGroupBox.Name = "VacuumControlGroupBox"
        Me.VacuumControlGroupBox.Size = New System.Drawing.Size(316, 111)
        Me.VacuumControlGroupBox.TabIndex = 9
        Me.VacuumControlGroupBox.TabStop = False
        Me.VacuumControlGroupBox.Text = "Vacuum Control"
        '
        'EndEffectorVacuumStateLabel
        '
        Me.EndEffectorVacuumStateLabel.AutoSize = True
        Me.EndEffectorVacuumStateLabel.Location = New System.Drawing.Point(181, 45)
        Me.EndEffectorVacuumStateLabel.Name = "EndEffectorVacuumStateLabel"
        Me.EndEffectorVacuumStateLabel.Size = New System.Drawing.Size(95, 13)
        Me.EndEffectorVacuumStateLabel.TabIndex = 3
        Me.EndEffectorVacuumStateLabel.Text = "Sensor reports: Off"
        '
        'StageVacuumStateLabel
        '
        Me.StageVacuumStateLabel.AutoSize = True
        Me.StageVacuumStateLabel.Location = New System.Drawing.Point(24, 45)
        Me.StageVacuumStateLabel.Name = "StageVacuumStateLabel"
        Me.StageVacuumStateLabel.Size = New System.Drawing.Size(95, 13)
        Me.StageVacuumStateLabel.TabIndex = 2
        Me.StageVacuumStateLabel.Text = "Sensor reports: Off"
        '
        'ToggleEndEffectorVacuumButton
        '
        Me.ToggleEndEffectorVacuumButton.Location = New System.Drawing.Point(161, 19)
        Me.ToggleEndEffectorVacuumButton.Name = "ToggleEndEffectorVacuumButton"
        Me.ToggleEndEffectorVacuumButton.Size = New System.Drawing.Size(149, 23)
        Me.ToggleEndEffectorVacuumButton.TabIndex = 1
        Me.ToggleEndEffectorVacuumButton.Text = "End Effector Vacuum On"
        Me.ToolTip1.SetToolTip(Me.ToggleEndEffectorVacuumButton, "Toggles the vacuum to the end effector.")
        Me.ToggleEndEffectorVacuumButton.UseVisualStyleBackColor = True
        '
        'ToggleStageVacuumButton
        '
        Me.ToggleStageVacuumButton.Location = New System.Drawing.Point(6, 19)
        Me.ToggleStageVacuumButton.Name = "ToggleStageVacuumButton"
        Me.ToggleStageVacuumButton.Size = New System.Drawing.Size(149, 23)
        Me.ToggleStageVacuumButton.TabIndex = 0
        Me.ToggleStageVacuumButton.Text = "Stage Vacuum On"
        Me.ToolTip1.SetToolTip(Me.ToggleStageVacuumButton, "Toggles the vacuum to the stage.")
        Me.ToggleStageVacuumButton.UseVisualStyleBackColor = True
        '
        'RobotUpDownControlGroupBox
        '
        Me.RobotUpDownControlGroupBox.Controls.Add(Me.MoveDownButton)
        Me.RobotUpDownControlGroupBox.Controls.Add(Me.MoveUpButton)
        Me.RobotUpDownControlGroupBox.Controls.Add(Me.InitUpDownButton)
        Me.RobotUpDownControlGroupBox.Location = New System.Drawing.Point(325, 163)
        Me.RobotUpDownControlGroupBox.Name = "RobotUpDownControlGroupBox"
        Me.RobotUpDownControlGroupBox.Size = New System.Drawing.Size(206, 90)
        Me.RobotUpDownControlGroupBox.TabIndex = 8
        Me.RobotUpDownControlGroupBox.TabStop = False
        Me.RobotUpDownControlGroupBox.Text = "Robot Up/Down Control"
        '
        'MoveDownButton
        '
        Me.MoveDownButton.Location = New System.Drawing.Point(100, 54)
        Me.MoveDownButton.Name = "MoveDownButton"
        Me.MoveDownButton.Size = New System.Drawing.Size(88, 27)
        Me.MoveDownButton.TabIndex = 3
        Me.MoveDownButton.Text = "Down"
        Me.ToolTip1.SetToolTip(Me.MoveDownButton, "Moves the robot Down. Cannot be used if the robot is pointing at the elevator.")
        Me.MoveDownButton.UseVisualStyleBackColor = True
        '
        'MoveUpButton
        '
        Me.MoveUpButton.Location = New System.Drawing.Point(6, 54)
        Me.MoveUpButton.Name = "MoveUpButton"
        Me.MoveUpButton.Size = New System.Drawing.Size(88, 27)
        Me.MoveUpButton.TabIndex = 1
        Me.MoveUpButton.Text = "Up"
        Me.ToolTip1.SetToolTip(Me.MoveUpButton, "Moves the robot Up. Cannot be used if the robot is pointing at the elevator.")
        Me.MoveUpButton.UseVisualStyleBackColor = True
        '
        'InitUpDownButton
        '
        Me.InitUpDownButton.Location = New System.Drawing.Point(6, 19)
        Me.InitUpDownButton.Name = "InitUpDownButton"
        Me.InitUpDownButton.Size = New System.Drawing.Size(182, 29)
        Me.InitUpDownButton.TabIndex = 0
        Me.InitUpDownButton.Text = "Initialize and Home Up/Down"
        Me.ToolTip1.SetToolTip(Me.InitUpDownButton, "Initializes and homes the robot up.down drive.")
        Me.InitUpDownButton.UseVisualStyleBackColor = True
        '
        'RobotRotationGroupBox
        '
        Me.RobotRotationGroupBox.Controls.Add(Me.RotateMacroButton)
        Me.RobotRotationGroupBox.Controls.Add(Me.GroupBox12)
        Me.RobotRotationGroupBox.Controls.Add(Me.RotateElevatorButton)
        Me.RobotRotationGroupBox.Controls.Add(Me.RotateStageButton)
        Me.RobotRotationGroupBox.Controls.Add(Me.InitRotationButton)
        Me.RobotRotationGroupBox.Location = New System.Drawing.Point(325, 6)
        Me.RobotRotationGroupBox.Name = "RobotRotationGroupBox"
        Me.RobotRotationGroupBox.Size = New System.Drawing.Size(206, 151)
        Me.RobotRotationGroupBox.TabIndex = 7
        Me.RobotRotationGroupBox.TabStop = False
        Me.RobotRotationGroupBox.Text = "Robot Rotation Control"
        '
        'RotateMacroButton
        '
        Me.RotateMacroButton.Location = New System.Drawing.Point(6, 54)
        Me.RotateMacroButton.Name = "RotateMacroButton"
        Me.RotateMacroButton.Size = New System.Drawing.Size(88, 23)
        Me.RotateMacroButton.TabIndex = 6
        Me.RotateMacroButton.Text = "Macro"
        Me.ToolTip1.SetToolTip(Me.RotateMacroButton, "Rotates the robot to the macro position.")
        Me.RotateMacroButton.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.StartCycleButton)
        Me.GroupBox12.Controls.Add(Me.StopCycleButton)
        Me.GroupBox12.Location = New System.Drawing.Point(100, 64)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(94, 80)
        Me.GroupBox12.TabIndex = 5
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Cycle"
        '
        'StartCycleButton
        '
        Me.StartCycleButton.Location = New System.Drawing.Point(6, 19)
        Me.StartCycleButton.Name = "StartCycleButton"
        Me.StartCycleButton.Size = New System.Drawing.Size(82, 23)
        Me.StartCycleButton.TabIndex = 2
        Me.StartCycleButton.Text = "Start"
        Me.ToolTip1.SetToolTip(Me.StartCycleButton, "Causes the robot to keep rotating to each robot position until the Stop button is" & _
                " pressed or the Setup panel is closed.")
        Me.StartCycleButton.UseVisualStyleBackColor = True
        '
        'StopCycleButton
        '
        Me.StopCycleButton.Location = New System.Drawing.Point(6, 48)
        Me.StopCycleButton.Name = "StopCycleButton"
        Me.StopCycleButton.Size = New System.Drawing.Size(82, 23)
        Me.StopCycleButton.TabIndex = 4
        Me.StopCycleButton.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.StopCycleButton, "Stops the robot from moving to each position.")
        Me.StopCycleButton.UseVisualStyleBackColor = True
        '
        'RotateElevatorButton
        '
        Me.RotateElevatorButton.Location = New System.Drawing.Point(6, 112)
        Me.RotateElevatorButton.Name = "RotateElevatorButton"
        Me.RotateElevatorButton.Size = New System.Drawing.Size(88, 23)
        Me.RotateElevatorButton.TabIndex = 3
        Me.RotateElevatorButton.Text = "Elevator"
        Me.ToolTip1.SetToolTip(Me.RotateElevatorButton, "Rotates the robot to the elevator.")
        Me.RotateElevatorButton.UseVisualStyleBackColor = True
        '
        'RotateStageButton
        '
        Me.RotateStageButton.Location = New System.Drawing.Point(6, 83)
        Me.RotateStageButton.Name = "RotateStageButton"
        Me.RotateStageButton.Size = New System.Drawing.Size(88, 23)
        Me.RotateStageButton.TabIndex = 1
        Me.RotateStageButton.Text = "Stage"
        Me.ToolTip1.SetToolTip(Me.RotateStageButton, "Rotates the robot to the stage.")
        Me.RotateStageButton.UseVisualStyleBackColor = True
        '
        'InitRotationButton
        '
        Me.InitRotationButton.Location = New System.Drawing.Point(6, 19)
        Me.InitRotationButton.Name = "InitRotationButton"
        Me.InitRotationButton.Size = New System.Drawing.Size(182, 29)
        Me.InitRotationButton.TabIndex = 0
        Me.InitRotationButton.Text = "Initialize and Home Rotation"
        Me.ToolTip1.SetToolTip(Me.InitRotationButton, "Initializes and homes the robot rotation drive. Make sure the end effector drive " & _
                "is initialized/retracted to prevent crashes.")
        Me.InitRotationButton.UseVisualStyleBackColor = True
        '
        'ElevatorControlGroupBox
        '
        Me.ElevatorControlGroupBox.Controls.Add(Me.Label98)
        Me.ElevatorControlGroupBox.Controls.Add(Me.ElevatorTestSlewSpeedTextBox)
        Me.ElevatorControlGroupBox.Controls.Add(Me.ElevatorLimitCycleComboBox)
        Me.ElevatorControlGroupBox.Controls.Add(Me.ElevatorLimitCycleButton)
        Me.ElevatorControlGroupBox.Controls.Add(Me.ElevatorDownButton)
        Me.ElevatorControlGroupBox.Controls.Add(Me.ElevatorStopButton)
        Me.ElevatorControlGroupBox.Controls.Add(Me.ElevatorUpButton)
        Me.ElevatorControlGroupBox.Controls.Add(Me.InitElevatorButton)
        Me.ElevatorControlGroupBox.Location = New System.Drawing.Point(325, 328)
        Me.ElevatorControlGroupBox.Name = "ElevatorControlGroupBox"
        Me.ElevatorControlGroupBox.Size = New System.Drawing.Size(206, 178)
        Me.ElevatorControlGroupBox.TabIndex = 0
        Me.ElevatorControlGroupBox.TabStop = False
        Me.ElevatorControlGroupBox.Text = "Elevator Control"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(101, 93)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(88, 13)
        Me.Label98.TabIndex = 9
        Me.Label98.Text = "Speed (mm/sec):"
        '
        'ElevatorTestSlewSpeedTextBox
        '
        Me.ElevatorTestSlewSpeedTextBox.Location = New System.Drawing.Point(100, 115)
        Me.ElevatorTestSlewSpeedTextBox.Name = "ElevatorTestSlewSpeedTextBox"
        Me.ElevatorTestSlewSpeedTextBox.Size = New System.Drawing.Size(94, 20)
        Me.ElevatorTestSlewSpeedTextBox.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.ElevatorTestSlewSpeedTextBox, "Controls the speed of the buttons in this box: Elevator Up, Elevator Down, and Li" & _
                "mit Cycle.")
        '
        'ElevatorLimitCycleComboBox
        '
        Me.ElevatorLimitCycleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ElevatorLimitCycleComboBox.FormattingEnabled = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
