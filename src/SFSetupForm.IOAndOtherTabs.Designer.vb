Partial Class SFSetupForm
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SFSetupForm))
        '
        'Label12
        '
        Me.Label12.Size = New System.Drawing.Size(65, 13)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Elevator (E):"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(634, 449)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(85, 13)
        Me.Label41.TabIndex = 15
        Me.Label41.Text = "RC: Run Current"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(634, 436)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(101, 13)
        Me.Label37.TabIndex = 14
        Me.Label37.Text = "HC: Holding Current"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(634, 397)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(81, 13)
        Me.Label71.TabIndex = 11
        Me.Label71.Text = "D: Deceleration"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(634, 423)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(113, 13)
        Me.Label70.TabIndex = 10
        Me.Label70.Text = "VM: Maximum Velocity"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(634, 410)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(87, 13)
        Me.Label69.TabIndex = 9
        Me.Label69.Text = "VI: Initial Velocity"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(634, 384)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(79, 13)
        Me.Label68.TabIndex = 8
        Me.Label68.Text = "A: Acceleration"
        '
        'IOTab
        '
        Me.IOTab.Controls.Add(Me.PolarityAdjustmentCaption2)
        Me.IOTab.Controls.Add(Me.PolarityAdjustmentCaption1)
        Me.IOTab.Controls.Add(Me.InterlockPolarityCheckedListBox)
        Me.IOTab.Controls.Add(Me.PolarityAdjustmentLabel)
        Me.IOTab.Controls.Add(Me.PositionInterlocksGroupBox)
        Me.IOTab.Controls.Add(Me.GroupBox5)
        Me.IOTab.Controls.Add(Me.IOPasswordLabel)
        Me.IOTab.Controls.Add(Me.IOPasswordTextBox)
        Me.IOTab.Controls.Add(Me.OutputsGroupBox)
        Me.IOTab.Controls.Add(Me.GroupBox20)
        Me.IOTab.Location = New System.Drawing.Point(4, 22)
        Me.IOTab.Name = "IOTab"
        Me.IOTab.Size = New System.Drawing.Size(772, 515)
        Me.IOTab.TabIndex = 3
        Me.IOTab.Text = "I/O Configuration"
        Me.IOTab.UseVisualStyleBackColor = True
        '
        'PolarityAdjustmentCaption2
        '
        Me.PolarityAdjustmentCaption2.AutoSize = True
        Me.PolarityAdjustmentCaption2.Location = New System.Drawing.Point(352, 201)
        Me.PolarityAdjustmentCaption2.Name = "PolarityAdjustmentCaption2"
        Me.PolarityAdjustmentCaption2.Size = New System.Drawing.Size(147, 13)
        Me.PolarityAdjustmentCaption2.TabIndex = 26
        Me.PolarityAdjustmentCaption2.Text = "unchecked = reverse polarity)"
        Me.PolarityAdjustmentCaption2.Visible = False
        '
        'PolarityAdjustmentCaption1
        '
        Me.PolarityAdjustmentCaption1.AutoSize = True
        Me.PolarityAdjustmentCaption1.Location = New System.Drawing.Point(358, 188)
        Me.PolarityAdjustmentCaption1.Name = "PolarityAdjustmentCaption1"
        Me.PolarityAdjustmentCaption1.Size = New System.Drawing.Size(134, 13)
        Me.PolarityAdjustmentCaption1.TabIndex = 25
        Me.PolarityAdjustmentCaption1.Text = "(checked = normal polarity,"
        Me.PolarityAdjustmentCaption1.Visible = False
        '
        'InterlockPolarityCheckedListBox
        '
        Me.InterlockPolarityCheckedListBox.FormattingEnabled = True
        Me.InterlockPolarityCheckedListBox.Location = New System.Drawing.Point(321, 76)
        Me.InterlockPolarityCheckedListBox.Name = "InterlockPolarityCheckedListBox"
        Me.InterlockPolarityCheckedListBox.Size = New System.Drawing.Size(196, 109)
        Me.InterlockPolarityCheckedListBox.TabIndex = 24
        Me.InterlockPolarityCheckedListBox.Visible = False
        '
        'PolarityAdjustmentLabel
        '
        Me.PolarityAdjustmentLabel.AutoSize = True
        Me.PolarityAdjustmentLabel.Location = New System.Drawing.Point(364, 56)
        Me.PolarityAdjustmentLabel.Name = "PolarityAdjustmentLabel"
        Me.PolarityAdjustmentLabel.Size = New System.Drawing.Size(96, 13)
        Me.PolarityAdjustmentLabel.TabIndex = 23
        Me.PolarityAdjustmentLabel.Text = "Polarity Adjustment"
        Me.PolarityAdjustmentLabel.Visible = False
        '
        'PositionInterlocksGroupBox
        '
        Me.PositionInterlocksGroupBox.Controls.Add(Me.Label59)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.InterlockErrorStringTextBox)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.InterlockHardStopEnabledCheckBox)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.Label63)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.DeleteSelectedInterlockButton)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.AddNewInterlockButton)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.InterlockDescriptionTextBox)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.InterlockPositionComboBox)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.Label10)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.InterlockIOComboBox)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.Label9)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.InterlockValueCheckBox)
        Me.PositionInterlocksGroupBox.Controls.Add(Me.PositionInterlocksDisplayListBox)
        Me.PositionInterlocksGroupBox.Location = New System.Drawing.Point(355, 259)
        Me.PositionInterlocksGroupBox.Name = "PositionInterlocksGroupBox"
        Me.PositionInterlocksGroupBox.Size = New System.Drawing.Size(414, 253)
        Me.PositionInterlocksGroupBox.TabIndex = 22
        Me.PositionInterlocksGroupBox.TabStop = False
        Me.PositionInterlocksGroupBox.Text = "Position Interlocks"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(6, 218)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(62, 13)
        Me.Label59.TabIndex = 35
        Me.Label59.Text = "Error String:"
        '
        'InterlockErrorStringTextBox
        '
        Me.InterlockErrorStringTextBox.Location = New System.Drawing.Point(74, 210)
        Me.InterlockErrorStringTextBox.Multiline = True
        Me.InterlockErrorStringTextBox.Name = "InterlockErrorStringTextBox"
        Me.InterlockErrorStringTextBox.Size = New System.Drawing.Size(334, 30)
        Me.InterlockErrorStringTextBox.TabIndex = 34
        '
        'InterlockHardStopEnabledCheckBox
        '
        Me.InterlockHardStopEnabledCheckBox.AutoSize = True
        Me.InterlockHardStopEnabledCheckBox.Location = New System.Drawing.Point(246, 162)
        Me.InterlockHardStopEnabledCheckBox.Name = "InterlockHardStopEnabledCheckBox"
        Me.InterlockHardStopEnabledCheckBox.Size = New System.Drawing.Size(116, 17)
        Me.InterlockHardStopEnabledCheckBox.TabIndex = 33
        Me.InterlockHardStopEnabledCheckBox.Text = "Hard Stop Enabled"
        Me.InterlockHardStopEnabledCheckBox.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(227, 187)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(60, 13)
        Me.Label63.TabIndex = 29
        Me.Label63.Text = "Description"
        '
        'DeleteSelectedInterlockButton
        '
        Me.DeleteSelectedInterlockButton.Location = New System.Drawing.Point(130, 19)
        Me.DeleteSelectedInterlockButton.Name = "DeleteSelectedInterlockButton"
        Me.DeleteSelectedInterlockButton.Size = New System.Drawing.Size(110, 23)
        Me.DeleteSelectedInterlockButton.TabIndex = 27
        Me.DeleteSelectedInterlockButton.Text = "Delete Selected"
        Me.DeleteSelectedInterlockButton.UseVisualStyleBackColor = True
        '
        'AddNewInterlockButton
        '
        Me.AddNewInterlockButton.Location = New System.Drawing.Point(6, 19)
        Me.AddNewInterlockButton.Name = "AddNewInterlockButton"
        Me.AddNewInterlockButton.Size = New System.Drawing.Size(110, 23)
        Me.AddNewInterlockButton.TabIndex = 26
        Me.AddNewInterlockButton.Text = "Add New Interlock"
        Me.AddNewInterlockButton.UseVisualStyleBackColor = True
        '
        'InterlockDescriptionTextBox
        '
        Me.InterlockDescriptionTextBox.Location = New System.Drawing.Point(293, 184)
        Me.InterlockDescriptionTextBox.Name = "InterlockDescriptionTextBox"
        Me.InterlockDescriptionTextBox.Size = New System.Drawing.Size(115, 20)
        Me.InterlockDescriptionTextBox.TabIndex = 28
        '
        'InterlockPositionComboBox
        '
        Me.InterlockPositionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InterlockPositionComboBox.FormattingEnabled = True
        Me.InterlockPositionComboBox.Location = New System.Drawing.Point(175, 159)
        Me.InterlockPositionComboBox.Name = "InterlockPositionComboBox"
        Me.InterlockPositionComboBox.Size = New System.Drawing.Size(65, 21)
        Me.InterlockPositionComboBox.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(125, 162)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Position"
        '
        'InterlockIOComboBox
        '
        Me.InterlockIOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InterlockIOComboBox.FormattingEnabled = True
        Me.InterlockIOComboBox.Location = New System.Drawing.Point(51, 159)
        Me.InterlockIOComboBox.Name = "InterlockIOComboBox"
        Me.InterlockIOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.InterlockIOComboBox.TabIndex = 22
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(27, 162)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "IO"
        '
        'InterlockValueCheckBox
        '
        Me.InterlockValueCheckBox.AutoSize = True
        Me.InterlockValueCheckBox.Location = New System.Drawing.Point(6, 186)
        Me.InterlockValueCheckBox.Name = "InterlockValueCheckBox"
        Me.InterlockValueCheckBox.Size = New System.Drawing.Size(203, 17)
        Me.InterlockValueCheckBox.TabIndex = 1
        Me.InterlockValueCheckBox.Text = "Value (Checked = 1, Unchecked = 0)"
        Me.InterlockValueCheckBox.UseVisualStyleBackColor = True
        '
        'PositionInterlocksDisplayListBox
        '
        Me.PositionInterlocksDisplayListBox.FormattingEnabled = True
        Me.PositionInterlocksDisplayListBox.Location = New System.Drawing.Point(6, 45)
        Me.PositionInterlocksDisplayListBox.Name = "PositionInterlocksDisplayListBox"
        Me.PositionInterlocksDisplayListBox.Size = New System.Drawing.Size(402, 108)
        Me.PositionInterlocksDisplayListBox.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RMinusLimitLabel)
        Me.GroupBox5.Controls.Add(Me.TPlusLimitLabel)
        Me.GroupBox5.Controls.Add(Me.UPlusLimitLabel)
        Me.GroupBox5.Controls.Add(Me.FMinusLimitLabel)
        Me.GroupBox5.Controls.Add(Me.RPlusLimitLabel)
        Me.GroupBox5.Controls.Add(Me.ElevatorMinusLimitLabel)
        Me.GroupBox5.Controls.Add(Me.ElevatorPlusLimitLabel)
        Me.GroupBox5.Location = New System.Drawing.Point(117, 365)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(162, 129)
        Me.GroupBox5.TabIndex = 21
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Motor Limits"
        '
        'RMinusLimitLabel
        '
        Me.RMinusLimitLabel.AutoSize = True
        Me.RMinusLimitLabel.Location = New System.Drawing.Point(6, 55)
        Me.RMinusLimitLabel.Name = "RMinusLimitLabel"
        Me.RMinusLimitLabel.Size = New System.Drawing.Size(21, 13)
        Me.RMinusLimitLabel.TabIndex = 9
        Me.RMinusLimitLabel.Text = "R -"
        '
        'TPlusLimitLabel
        '
        Me.TPlusLimitLabel.AutoSize = True
        Me.TPlusLimitLabel.Location = New System.Drawing.Point(6, 68)
        Me.TPlusLimitLabel.Name = "TPlusLimitLabel"
        Me.TPlusLimitLabel.Size = New System.Drawing.Size(23, 13)
        Me.TPlusLimitLabel.TabIndex = 8
        Me.TPlusLimitLabel.Text = "T +"
        '
        'UPlusLimitLabel
        '
        Me.UPlusLimitLabel.AutoSize = True
        Me.UPlusLimitLabel.Location = New System.Drawing.Point(6, 81)
        Me.UPlusLimitLabel.Name = "UPlusLimitLabel"
        Me.UPlusLimitLabel.Size = New System.Drawing.Size(24, 13)
        Me.UPlusLimitLabel.TabIndex = 7
        Me.UPlusLimitLabel.Text = "U +"
        '
        'FMinusLimitLabel
        '
        Me.FMinusLimitLabel.AutoSize = True
        Me.FMinusLimitLabel.Location = New System.Drawing.Point(6, 94)
        Me.FMinusLimitLabel.Name = "FMinusLimitLabel"
        Me.FMinusLimitLabel.Size = New System.Drawing.Size(19, 13)
        Me.FMinusLimitLabel.TabIndex = 6
        Me.FMinusLimitLabel.Text = "F -"
        '
        'RPlusLimitLabel
        '
        Me.RPlusLimitLabel.AutoSize = True
        Me.RPlusLimitLabel.Location = New System.Drawing.Point(6, 42)
        Me.RPlusLimitLabel.Name = "RPlusLimitLabel"
        Me.RPlusLimitLabel.Size = New System.Drawing.Size(24, 13)
        Me.RPlusLimitLabel.TabIndex = 2
        Me.RPlusLimitLabel.Text = "R +"
        '
        'ElevatorMinusLimitLabel
        '
        Me.ElevatorMinusLimitLabel.AutoSize = True
        Me.ElevatorMinusLimitLabel.Location = New System.Drawing.Point(6, 29)
        Me.ElevatorMinusLimitLabel.Name = "ElevatorMinusLimitLabel"
        Me.ElevatorMinusLimitLabel.Size = New System.Drawing.Size(52, 13)
        Me.ElevatorMinusLimitLabel.TabIndex = 1
        Me.ElevatorMinusLimitLabel.Text = "Elevator -"
        '
        'ElevatorPlusLimitLabel
        '
        Me.ElevatorPlusLimitLabel.AutoSize = True
        Me.ElevatorPlusLimitLabel.Location = New System.Drawing.Point(6, 16)
        Me.ElevatorPlusLimitLabel.Name = "ElevatorPlusLimitLabel"
        Me.ElevatorPlusLimitLabel.Size = New System.Drawing.Size(55, 13)
        Me.ElevatorPlusLimitLabel.TabIndex = 0
        Me.ElevatorPlusLimitLabel.Text = "Elevator +"
        '
        'IOPasswordLabel
        '
        Me.IOPasswordLabel.AutoSize = True
        Me.IOPasswordLabel.Location = New System.Drawing.Point(607, 25)
        Me.IOPasswordLabel.Name = "IOPasswordLabel"
        Me.IOPasswordLabel.Size = New System.Drawing.Size(56, 13)
        Me.IOPasswordLabel.TabIndex = 20
        Me.IOPasswordLabel.Text = "Password:"
        '
        'IOPasswordTextBox
        '
        Me.IOPasswordTextBox.Location = New System.Drawing.Point(669, 22)
        Me.IOPasswordTextBox.Name = "IOPasswordTextBox"
        Me.IOPasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.IOPasswordTextBox.Size = New System.Drawing.Size(100, 20)
        Me.IOPasswordTextBox.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.IOPasswordTextBox, "This is used by the factory to configure your system with the options that were sh" & _
        "ipped. Do not change these settings.")
        '
        'OutputsGroupBox
        '
        Me.OutputsGroupBox.Controls.Add(Me.MapperEnableIOComboBox)
        Me.OutputsGroupBox.Controls.Add(Me.WaferMapperEnableIOLocationLabel)
        Me.OutputsGroupBox.Controls.Add(Me.EndEffectorVacSolenoidIOComboBox)
        Me.OutputsGroupBox.Controls.Add(Me.Label66)
        Me.OutputsGroupBox.Controls.Add(Me.StageVacSolenoidIOComboBox)
        Me.OutputsGroupBox.Controls.Add(Me.Label67)
        Me.OutputsGroupBox.Location = New System.Drawing.Point(523, 45)
        Me.OutputsGroupBox.Name = "OutputsGroupBox"
        Me.OutputsGroupBox.Size = New System.Drawing.Size(246, 170)
        Me.OutputsGroupBox.TabIndex = 18
        Me.OutputsGroupBox.TabStop = False
        Me.OutputsGroupBox.Text = "Outputs"
        '
        'MapperEnableIOComboBox
        '
        Me.MapperEnableIOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MapperEnableIOComboBox.Enabled = False
        Me.MapperEnableIOComboBox.FormattingEnabled = True
        Me.MapperEnableIOComboBox.Location = New System.Drawing.Point(175, 73)
        Me.MapperEnableIOComboBox.Name = "MapperEnableIOComboBox"
        Me.MapperEnableIOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.MapperEnableIOComboBox.TabIndex = 18
        '
        'WaferMapperEnableIOLocationLabel
        '
        Me.WaferMapperEnableIOLocationLabel.AutoSize = True
        Me.WaferMapperEnableIOLocationLabel.Location = New System.Drawing.Point(90, 76)
        Me.WaferMapperEnableIOLocationLabel.Name = "WaferMapperEnableIOLocationLabel"
        Me.WaferMapperEnableIOLocationLabel.Size = New System.Drawing.Size(79, 13)
        Me.WaferMapperEnableIOLocationLabel.TabIndex = 19
        Me.WaferMapperEnableIOLocationLabel.Text = "Mapper Enable"
        '
        'EndEffectorVacSolenoidIOComboBox
        '
        Me.EndEffectorVacSolenoidIOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EndEffectorVacSolenoidIOComboBox.Enabled = False
        Me.EndEffectorVacSolenoidIOComboBox.FormattingEnabled = True
        Me.EndEffectorVacSolenoidIOComboBox.Location = New System.Drawing.Point(175, 46)
        Me.EndEffectorVacSolenoidIOComboBox.Name = "EndEffectorVacSolenoidIOComboBox"
        Me.EndEffectorVacSolenoidIOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.EndEffectorVacSolenoidIOComboBox.TabIndex = 12
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(17, 49)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(152, 13)
        Me.Label66.TabIndex = 13
        Me.Label66.Text = "End Effector Vacuum Solenoid"
        '
        'StageVacSolenoidIOComboBox
        '
        Me.StageVacSolenoidIOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StageVacSolenoidIOComboBox.Enabled = False
        Me.StageVacSolenoidIOComboBox.FormattingEnabled = True
        Me.StageVacSolenoidIOComboBox.Location = New System.Drawing.Point(175, 19)
        Me.StageVacSolenoidIOComboBox.Name = "StageVacSolenoidIOComboBox"
        Me.StageVacSolenoidIOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.StageVacSolenoidIOComboBox.TabIndex = 10
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(48, 22)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(121, 13)
        Me.Label67.TabIndex = 11
        Me.Label67.Text = "Stage Vacuum Solenoid"
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.CheckInputValuesButton)
        Me.GroupBox20.Controls.Add(Me.Label95)
        Me.GroupBox20.Controls.Add(Me.WaferSize5IOComboBox)
        Me.GroupBox20.Controls.Add(Me.Label94)
        Me.GroupBox20.Controls.Add(Me.WaferSize3IOComboBox)
        Me.GroupBox20.Controls.Add(Me.GroupBox25)
        Me.GroupBox20.Controls.Add(Me.SystemVacSensorIOComboBox)
        Me.GroupBox20.Controls.Add(Me.Label42)
        Me.GroupBox20.Controls.Add(Me.EndEffectorVacSensorIOComboBox)
        Me.GroupBox20.Controls.Add(Me.Label55)
        Me.GroupBox20.Controls.Add(Me.StageVacSensorIOComboBox)
        Me.GroupBox20.Controls.Add(Me.Label52)
        Me.GroupBox20.Controls.Add(Me.WaferSize8IOComboBox)
        Me.GroupBox20.Controls.Add(Me.Label51)
        Me.GroupBox20.Controls.Add(Me.WaferSize6IOComboBox)
        Me.GroupBox20.Controls.Add(Me.Label50)
        Me.GroupBox20.Controls.Add(Me.WaferSize4IOComboBox)
        Me.GroupBox20.Controls.Add(Me.Label49)
        Me.GroupBox20.Controls.Add(Me.CassetteSwitchIOComboBox)
        Me.GroupBox20.Controls.Add(Me.WaferMapperSensorIOComboBox)
        Me.GroupBox20.Controls.Add(Me.Label48)
        Me.GroupBox20.Controls.Add(Me.WaferMapperSensorIOLocationLabel)
        Me.GroupBox20.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(312, 356)
        Me.GroupBox20.TabIndex = 2
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Inputs"
        '
        'CheckInputValuesButton
        '
        Me.CheckInputValuesButton.Location = New System.Drawing.Point(105, 327)
        Me.CheckInputValuesButton.Name = "CheckInputValuesButton"
        Me.CheckInputValuesButton.Size = New System.Drawing.Size(126, 23)
        Me.CheckInputValuesButton.TabIndex = 27
        Me.CheckInputValuesButton.Text = "Check Input Values"
        Me.CheckInputValuesButton.UseVisualStyleBackColor = True
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(43, 130)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(126, 13)
        Me.Label95.TabIndex = 26
        Me.Label95.Text = "5-inch Wafer Size Switch"
        '
        'WaferSize5IOComboBox
        '
        Me.WaferSize5IOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WaferSize5IOComboBox.Enabled = False
        Me.WaferSize5IOComboBox.FormattingEnabled = True
        Me.WaferSize5IOComboBox.Location = New System.Drawing.Point(237, 127)
        Me.WaferSize5IOComboBox.Name = "WaferSize5IOComboBox"
        Me.WaferSize5IOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.WaferSize5IOComboBox.TabIndex = 25
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(43, 103)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(126, 13)
        Me.Label94.TabIndex = 24
        Me.Label94.Text = "4-inch Wafer Size Switch"
        '
        'WaferSize3IOComboBox
        '
        Me.WaferSize3IOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WaferSize3IOComboBox.Enabled = False
        Me.WaferSize3IOComboBox.FormattingEnabled = True
        Me.WaferSize3IOComboBox.Location = New System.Drawing.Point(237, 73)
        Me.WaferSize3IOComboBox.Name = "WaferSize3IOComboBox"
        Me.WaferSize3IOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.WaferSize3IOComboBox.TabIndex = 23
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.WaferSize5Label)
        Me.GroupBox25.Controls.Add(Me.WaferSize3Label)
        Me.GroupBox25.Controls.Add(Me.MapperSensorLabel)
        Me.GroupBox25.Controls.Add(Me.EndEffectorVacuumLabel)
        Me.GroupBox25.Controls.Add(Me.SystemVacuumLabel)
        Me.GroupBox25.Controls.Add(Me.WaferSize8Label)
        Me.GroupBox25.Controls.Add(Me.WaferSize6Label)
        Me.GroupBox25.Controls.Add(Me.WaferSize4Label)
        Me.GroupBox25.Controls.Add(Me.StageVacuumLabel)
        Me.GroupBox25.Controls.Add(Me.CassetteSwitchLabel)
        Me.GroupBox25.Location = New System.Drawing.Point(175, 19)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(56, 302)
        Me.GroupBox25.TabIndex = 20
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Current Values"
        '
        'WaferSize5Label
        '
        Me.WaferSize5Label.AutoSize = True
        Me.WaferSize5Label.Location = New System.Drawing.Point(6, 111)
        Me.WaferSize5Label.Name = "WaferSize5Label"
        Me.WaferSize5Label.Size = New System.Drawing.Size(13, 13)
        Me.WaferSize5Label.TabIndex = 17
        Me.WaferSize5Label.Text = "?"
        '
        'WaferSize3Label
        '
        Me.WaferSize3Label.AutoSize = True
        Me.WaferSize3Label.Location = New System.Drawing.Point(6, 57)
        Me.WaferSize3Label.Name = "WaferSize3Label"
        Me.WaferSize3Label.Size = New System.Drawing.Size(13, 13)
        Me.WaferSize3Label.TabIndex = 16
        Me.WaferSize3Label.Text = "?"
        '
        'MapperSensorLabel
        '
        Me.MapperSensorLabel.AutoSize = True
        Me.MapperSensorLabel.Location = New System.Drawing.Point(6, 274)
        Me.MapperSensorLabel.Name = "MapperSensorLabel"
        Me.MapperSensorLabel.Size = New System.Drawing.Size(13, 13)
        Me.MapperSensorLabel.TabIndex = 14
        Me.MapperSensorLabel.Text = "?"
        '
        'EndEffectorVacuumLabel
        '
        Me.EndEffectorVacuumLabel.AutoSize = True
        Me.EndEffectorVacuumLabel.Location = New System.Drawing.Point(6, 247)
        Me.EndEffectorVacuumLabel.Name = "EndEffectorVacuumLabel"
        Me.EndEffectorVacuumLabel.Size = New System.Drawing.Size(13, 13)
        Me.EndEffectorVacuumLabel.TabIndex = 13
        Me.EndEffectorVacuumLabel.Text = "?"
        '
        'SystemVacuumLabel
        '
        Me.SystemVacuumLabel.AutoSize = True
        Me.SystemVacuumLabel.Location = New System.Drawing.Point(6, 192)
        Me.SystemVacuumLabel.Name = "SystemVacuumLabel"
        Me.SystemVacuumLabel.Size = New System.Drawing.Size(13, 13)
        Me.SystemVacuumLabel.TabIndex = 11
        Me.SystemVacuumLabel.Text = "?"
        '
        'WaferSize8Label
        '
        Me.WaferSize8Label.AutoSize = True
        Me.WaferSize8Label.Location = New System.Drawing.Point(6, 165)
        Me.WaferSize8Label.Name = "WaferSize8Label"
        Me.WaferSize8Label.Size = New System.Drawing.Size(13, 13)
        Me.WaferSize8Label.TabIndex = 10
        Me.WaferSize8Label.Text = "?"
        '
        'WaferSize6Label
        '
        Me.WaferSize6Label.AutoSize = True
        Me.WaferSize6Label.Location = New System.Drawing.Point(6, 138)
        Me.WaferSize6Label.Name = "WaferSize6Label"
        Me.WaferSize6Label.Size = New System.Drawing.Size(13, 13)
        Me.WaferSize6Label.TabIndex = 9
        Me.WaferSize6Label.Text = "?"
        '
        'WaferSize4Label
        '
        Me.WaferSize4Label.AutoSize = True
        Me.WaferSize4Label.Location = New System.Drawing.Point(6, 84)
        Me.WaferSize4Label.Name = "WaferSize4Label"
        Me.WaferSize4Label.Size = New System.Drawing.Size(13, 13)
        Me.WaferSize4Label.TabIndex = 7
        Me.WaferSize4Label.Text = "?"
        '
        'StageVacuumLabel
        '
        Me.StageVacuumLabel.AutoSize = True
        Me.StageVacuumLabel.Location = New System.Drawing.Point(6, 219)
        Me.StageVacuumLabel.Name = "StageVacuumLabel"
        Me.StageVacuumLabel.Size = New System.Drawing.Size(13, 13)
        Me.StageVacuumLabel.TabIndex = 8
        Me.StageVacuumLabel.Text = "?"
        '
        'CassetteSwitchLabel
        '
        Me.CassetteSwitchLabel.AutoSize = True
        Me.CassetteSwitchLabel.Location = New System.Drawing.Point(6, 30)
        Me.CassetteSwitchLabel.Name = "CassetteSwitchLabel"
        Me.CassetteSwitchLabel.Size = New System.Drawing.Size(13, 13)
        Me.CassetteSwitchLabel.TabIndex = 4
        Me.CassetteSwitchLabel.Text = "?"
        '
        'SystemVacSensorIOComboBox
        '
        Me.SystemVacSensorIOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SystemVacSensorIOComboBox.Enabled = False
        Me.SystemVacSensorIOComboBox.FormattingEnabled = True
        Me.SystemVacSensorIOComboBox.Location = New System.Drawing.Point(237, 208)
        Me.SystemVacSensorIOComboBox.Name = "SystemVacSensorIOComboBox"
        Me.SystemVacSensorIOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.SystemVacSensorIOComboBox.TabIndex = 18
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(50, 211)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(119, 13)
        Me.Label42.TabIndex = 19
        Me.Label42.Text = "System Vacuum Sensor"
        '
        'EndEffectorVacSensorIOComboBox
        '
        Me.EndEffectorVacSensorIOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EndEffectorVacSensorIOComboBox.Enabled = False
        Me.EndEffectorVacSensorIOComboBox.FormattingEnabled = True
        Me.EndEffectorVacSensorIOComboBox.Location = New System.Drawing.Point(237, 262)
        Me.EndEffectorVacSensorIOComboBox.Name = "EndEffectorVacSensorIOComboBox"
        Me.EndEffectorVacSensorIOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.EndEffectorVacSensorIOComboBox.TabIndex = 16
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(25, 266)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(144, 13)
        Me.Label55.TabIndex = 17
        Me.Label55.Text = "End Effector Vacuum Sensor"
        '
        'StageVacSensorIOComboBox
        '
        Me.StageVacSensorIOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StageVacSensorIOComboBox.Enabled = False
        Me.StageVacSensorIOComboBox.FormattingEnabled = True
        Me.StageVacSensorIOComboBox.Location = New System.Drawing.Point(237, 235)
        Me.StageVacSensorIOComboBox.Name = "StageVacSensorIOComboBox"
        Me.StageVacSensorIOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.StageVacSensorIOComboBox.TabIndex = 10
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(56, 238)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(113, 13)
        Me.Label52.TabIndex = 11
        Me.Label52.Text = "Stage Vacuum Sensor"
        '
        'WaferSize8IOComboBox
        '
        Me.WaferSize8IOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WaferSize8IOComboBox.Enabled = False
        Me.WaferSize8IOComboBox.FormattingEnabled = True
        Me.WaferSize8IOComboBox.Location = New System.Drawing.Point(237, 181)
        Me.WaferSize8IOComboBox.Name = "WaferSize8IOComboBox"
        Me.WaferSize8IOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.WaferSize8IOComboBox.TabIndex = 8
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(43, 76)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(126, 13)
        Me.Label51.TabIndex = 9
        Me.Label51.Text = "3-inch Wafer Size Switch"
        '
        'WaferSize6IOComboBox
        '
        Me.WaferSize6IOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WaferSize6IOComboBox.Enabled = False
        Me.WaferSize6IOComboBox.FormattingEnabled = True
        Me.WaferSize6IOComboBox.Location = New System.Drawing.Point(237, 154)
        Me.WaferSize6IOComboBox.Name = "WaferSize6IOComboBox"
        Me.WaferSize6IOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.WaferSize6IOComboBox.TabIndex = 6
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(43, 184)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(126, 13)
        Me.Label50.TabIndex = 7
        Me.Label50.Text = "8-inch Wafer Size Switch"
        '
        'WaferSize4IOComboBox
        '
        Me.WaferSize4IOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WaferSize4IOComboBox.Enabled = False
        Me.WaferSize4IOComboBox.FormattingEnabled = True
        Me.WaferSize4IOComboBox.Location = New System.Drawing.Point(237, 100)
        Me.WaferSize4IOComboBox.Name = "WaferSize4IOComboBox"
        Me.WaferSize4IOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.WaferSize4IOComboBox.TabIndex = 4
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(43, 157)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(126, 13)
        Me.Label49.TabIndex = 5
        Me.Label49.Text = "6-inch Wafer Size Switch"
        '
        'CassetteSwitchIOComboBox
        '
        Me.CassetteSwitchIOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CassetteSwitchIOComboBox.Enabled = False
        Me.CassetteSwitchIOComboBox.FormattingEnabled = True
        Me.CassetteSwitchIOComboBox.Location = New System.Drawing.Point(237, 46)
        Me.CassetteSwitchIOComboBox.Name = "CassetteSwitchIOComboBox"
        Me.CassetteSwitchIOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.CassetteSwitchIOComboBox.TabIndex = 2
        '
        'WaferMapperSensorIOComboBox
        '
        Me.WaferMapperSensorIOComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WaferMapperSensorIOComboBox.Enabled = False
        Me.WaferMapperSensorIOComboBox.FormattingEnabled = True
        Me.WaferMapperSensorIOComboBox.Location = New System.Drawing.Point(237, 289)
        Me.WaferMapperSensorIOComboBox.Name = "WaferMapperSensorIOComboBox"
        Me.WaferMapperSensorIOComboBox.Size = New System.Drawing.Size(65, 21)
        Me.WaferMapperSensorIOComboBox.TabIndex = 0
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(86, 49)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(83, 13)
        Me.Label48.TabIndex = 3
        Me.Label48.Text = "Cassette Switch"
        '
        'WaferMapperSensorIOLocationLabel
        '
        Me.WaferMapperSensorIOLocationLabel.AutoSize = True
        Me.WaferMapperSensorIOLocationLabel.Location = New System.Drawing.Point(58, 292)
        Me.WaferMapperSensorIOLocationLabel.Name = "WaferMapperSensorIOLocationLabel"
        Me.WaferMapperSensorIOLocationLabel.Size = New System.Drawing.Size(111, 13)
        Me.WaferMapperSensorIOLocationLabel.TabIndex = 1
        Me.WaferMapperSensorIOLocationLabel.Text = "Wafer Mapper Sensor"
        '
        'OtherTab
        '
        Me.OtherTab.Controls.Add(Me.MapperSettingsGroupBox)
        Me.OtherTab.Location = New System.Drawing.Point(4, 22)
        Me.OtherTab.Name = "OtherTab"
        Me.OtherTab.Size = New System.Drawing.Size(772, 515)
        Me.OtherTab.TabIndex = 4
        Me.OtherTab.Text = "Mapper settings (Cassette Size Specific)"
        Me.OtherTab.UseVisualStyleBackColor = True
        '
        'MapperSettingsGroupBox
        '
        Me.MapperSettingsGroupBox.Controls.Add(Me.Label82)
        Me.MapperSettingsGroupBox.Controls.Add(Me.UpDownIncrementTextBox3)
        Me.MapperSettingsGroupBox.Controls.Add(Me.MapperSpeedNumbers)
        Me.MapperSettingsGroupBox.Controls.Add(Me.MapperMarginNumbers)
        Me.MapperSettingsGroupBox.Controls.Add(Me.MapperFirstWaferNumbers)
        Me.MapperSettingsGroupBox.Controls.Add(Me.MapperEndNumbers)
        Me.MapperSettingsGroupBox.Controls.Add(Me.MapperStartNumbers)
        Me.MapperSettingsGroupBox.Controls.Add(Me.MapperTestResultsTextBox)
        Me.MapperSettingsGroupBox.Controls.Add(Me.Label23)
        Me.MapperSettingsGroupBox.Controls.Add(Me.MapperLaserOnButton)
        Me.MapperSettingsGroupBox.Controls.Add(Me.MapperLaserOffButton)
        Me.MapperSettingsGroupBox.Controls.Add(Me.Label91)
        Me.MapperSettingsGroupBox.Controls.Add(Me.testMapperButton)
        Me.MapperSettingsGroupBox.Controls.Add(Me.Label21)
        Me.MapperSettingsGroupBox.Controls.Add(Me.Label20)
        Me.MapperSettingsGroupBox.Controls.Add(Me.Label13)
        Me.MapperSettingsGroupBox.Controls.Add(Me.Label11)
        Me.MapperSettingsGroupBox.Location = New System.Drawing.Point(3, 3)
        Me.MapperSettingsGroupBox.Name = "MapperSettingsGroupBox"
        Me.MapperSettingsGroupBox.Size = New System.Drawing.Size(359, 509)
        Me.MapperSettingsGroupBox.TabIndex = 33
        Me.MapperSettingsGroupBox.TabStop = False
        Me.MapperSettingsGroupBox.Text = "Mapper Settings"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(33, 152)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(158, 13)
        Me.Label82.TabIndex = 62
        Me.Label82.Text = "Increment (for up/down arrows):"
        '
        'UpDownIncrementTextBox3
        '
        Me.UpDownIncrementTextBox3.Location = New System.Drawing.Point(197, 149)
        Me.UpDownIncrementTextBox3.Name = "UpDownIncrementTextBox3"
        Me.UpDownIncrementTextBox3.Size = New System.Drawing.Size(70, 20)
        Me.UpDownIncrementTextBox3.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.UpDownIncrementTextBox3, "Controls the amount that all of the number boxes increment when the arrow keys ar" & _
        "e pressed.")
        '
        'MapperSpeedNumbers
        '
        Me.MapperSpeedNumbers.DecimalPlaces = 3
        Me.MapperSpeedNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MapperSpeedNumbers.Location = New System.Drawing.Point(152, 123)
        Me.MapperSpeedNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.MapperSpeedNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MapperSpeedNumbers.Name = "MapperSpeedNumbers"
        Me.MapperSpeedNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MapperSpeedNumbers.TabIndex = 60
        Me.ToolTip1.SetToolTip(Me.MapperSpeedNumbers, "This is the speed at which the elevator moves during mapping. ")
        '
        'MapperMarginNumbers
        '
        Me.MapperMarginNumbers.DecimalPlaces = 3
        Me.MapperMarginNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MapperMarginNumbers.Location = New System.Drawing.Point(152, 97)
        Me.MapperMarginNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.MapperMarginNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MapperMarginNumbers.Name = "MapperMarginNumbers"
        Me.MapperMarginNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MapperMarginNumbers.TabIndex = 59
        Me.ToolTip1.SetToolTip(Me.MapperMarginNumbers, "This is used for cross slotted wafer detection. This indicates how far above and b" & _
        "elow")
        '
        'MapperFirstWaferNumbers
        '
        Me.MapperFirstWaferNumbers.DecimalPlaces = 3
        Me.MapperFirstWaferNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MapperFirstWaferNumbers.Location = New System.Drawing.Point(152, 71)
        Me.MapperFirstWaferNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.MapperFirstWaferNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MapperFirstWaferNumbers.Name = "MapperFirstWaferNumbers"
        Me.MapperFirstWaferNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MapperFirstWaferNumbers.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.MapperFirstWaferNumbers, "This is the elevator location at which the mapper will detect the first wafer.")
        '
        'MapperEndNumbers
        '
        Me.MapperEndNumbers.DecimalPlaces = 3
        Me.MapperEndNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MapperEndNumbers.Location = New System.Drawing.Point(152, 45)
        Me.MapperEndNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.MapperEndNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MapperEndNumbers.Name = "MapperEndNumbers"
        Me.MapperEndNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MapperEndNumbers.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.MapperEndNumbers, "This is where mapping ends. At this elevator position, the mapper laser")
        '
        'MapperStartNumbers
        '
        Me.MapperStartNumbers.DecimalPlaces = 3
        Me.MapperStartNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MapperStartNumbers.Location = New System.Drawing.Point(152, 19)
        Me.MapperStartNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.MapperStartNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MapperStartNumbers.Name = "MapperStartNumbers"
        Me.MapperStartNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MapperStartNumbers.TabIndex = 56
        Me.ToolTip1.SetToolTip(Me.MapperStartNumbers, "This is where mapping starts. At this elevator position, the mapper laser" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "should be betwee" & _
        "n the first wafer and the hbar of the cassette.")
        '
        'MapperTestResultsTextBox
        '
        Me.MapperTestResultsTextBox.Location = New System.Drawing.Point(7, 222)
        Me.MapperTestResultsTextBox.Multiline = True
        Me.MapperTestResultsTextBox.Name = "MapperTestResultsTextBox"
        Me.MapperTestResultsTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.MapperTestResultsTextBox.Size = New System.Drawing.Size(346, 281)
        Me.MapperTestResultsTextBox.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.MapperTestResultsTextBox, resources.GetString("MapperTestResultsTextBox.ToolTip"))
        Me.MapperTestResultsTextBox.WordWrap = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(9, 205)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(108, 13)
        Me.Label23.TabIndex = 14
        Me.Label23.Text = "Mapper Test Results:"
        '
        'MapperLaserOnButton
        '
        Me.MapperLaserOnButton.Location = New System.Drawing.Point(197, 175)
        Me.MapperLaserOnButton.Name = "MapperLaserOnButton"
        Me.MapperLaserOnButton.Size = New System.Drawing.Size(75, 23)
        Me.MapperLaserOnButton.TabIndex = 13
        Me.MapperLaserOnButton.Text = "Laser On"
        Me.ToolTip1.SetToolTip(Me.MapperLaserOnButton, "Turns the mapper laser on.")
        Me.MapperLaserOnButton.UseVisualStyleBackColor = True
        '
        'MapperLaserOffButton
        '
        Me.MapperLaserOffButton.Location = New System.Drawing.Point(278, 175)
        Me.MapperLaserOffButton.Name = "MapperLaserOffButton"
        Me.MapperLaserOffButton.Size = New System.Drawing.Size(75, 23)
        Me.MapperLaserOffButton.TabIndex = 12
        Me.MapperLaserOffButton.Text = "Laser Off"
        Me.ToolTip1.SetToolTip(Me.MapperLaserOffButton, "Turns the mapper laser off.")
        Me.MapperLaserOffButton.UseVisualStyleBackColor = True
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(6, 126)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(132, 13)
        Me.Label91.TabIndex = 10
        Me.Label91.Text = "Mapping Speed (mm/sec):"
        '
        'testMapperButton
        '
        Me.testMapperButton.Location = New System.Drawing.Point(7, 175)
        Me.testMapperButton.Name = "testMapperButton"
        Me.testMapperButton.Size = New System.Drawing.Size(104, 23)
        Me.testMapperButton.TabIndex = 8
        Me.testMapperButton.Text = "Test Mapper"
        Me.ToolTip1.SetToolTip(Me.testMapperButton, "Runs the mapper. Results are reported in the text box below.")
        Me.testMapperButton.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 74)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(130, 13)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "First Wafer Location (mm):"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 48)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(102, 13)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Ending Height (mm):"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(105, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Starting Height (mm):"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Margin of Error (mm):"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(799, 298)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(111, 13)
        Me.Label96.TabIndex = 24
        Me.Label96.Text = "Current Cassette Size:"
        '
        'WaferSizeComboBox
        '
        Me.WaferSizeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WaferSizeComboBox.FormattingEnabled = True
        Me.WaferSizeComboBox.Items.AddRange(New Object() {"3 Inch", "4 Inch", "5 Inch", "6 Inch", "8 Inch"})
        Me.WaferSizeComboBox.Location = New System.Drawing.Point(802, 320)
        Me.WaferSizeComboBox.Name = "WaferSizeComboBox"
        Me.WaferSizeComboBox.Size = New System.Drawing.Size(121, 21)
        Me.WaferSizeComboBox.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.WaferSizeComboBox, "Select the correct cassette settings for the current cassette. This allows select" & _
        "ion of different settings for two types of wafers that go in the same size casset" & _
        "te.")
        '
        'ExitSetupButton
        '
        Me.ExitSetupButton.Location = New System.Drawing.Point(799, 117)
        Me.ExitSetupButton.Name = "ExitSetupButton"
        Me.ExitSetupButton.Size = New System.Drawing.Size(110, 35)
        Me.ExitSetupButton.TabIndex = 1
        Me.ExitSetupButton.Text = "Exit Setup"
        Me.ToolTip1.SetToolTip(Me.ExitSetupButton, "Closes the Setup Panel")
        Me.ExitSetupButton.UseVisualStyleBackColor = True
        '
        'SaveSettingsButton
        '
        Me.SaveSettingsButton.Location = New System.Drawing.Point(799, 76)
        Me.SaveSettingsButton.Name = "SaveSettingsButton"
        Me.SaveSettingsButton.Size = New System.Drawing.Size(110, 35)
        Me.SaveSettingsButton.TabIndex = 2
        Me.SaveSettingsButton.Text = "Save Settings"
        Me.ToolTip1.SetToolTip(Me.SaveSettingsButton, "Saves any changes you have made to the config file. To revert the changes, restart" & _
        " the software.")
        Me.SaveSettingsButton.UseVisualStyleBackColor = True
        '
        'StopButton
        '
        Me.StopButton.Location = New System.Drawing.Point(799, 35)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(110, 35)
        Me.StopButton.TabIndex = 3
        Me.StopButton.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.StopButton, "Stops the handler.")
        Me.StopButton.UseVisualStyleBackColor = True
        '
        'ShowAltSettingsConfigButton
        '
        Me.ShowAltSettingsConfigButton.Location = New System.Drawing.Point(821, 347)
        Me.ShowAltSettingsConfigButton.Name = "ShowAltSettingsConfigButton"
        Me.ShowAltSettingsConfigButton.Size = New System.Drawing.Size(102, 35)
        Me.ShowAltSettingsConfigButton.TabIndex = 48
        '
        'ShowRobotPositionsButton
        '
        Me.ShowRobotPositionsButton = New System.Windows.Forms.Button()
        Me.ShowRobotPositionsButton.Location = New System.Drawing.Point(7, 486)
        Me.ShowRobotPositionsButton.Name = "ShowRobotPositionsButton"
        Me.ShowRobotPositionsButton.Size = New System.Drawing.Size(130, 23)
        Me.ShowRobotPositionsButton.TabIndex = 21
        Me.ShowRobotPositionsButton.Text = "Show Robot Positions"
        Me.ToolTip1.SetToolTip(Me.ShowRobotPositionsButton, "Opens a window that reads the current position of each drive.")
        Me.ShowRobotPositionsButton.UseVisualStyleBackColor = True
        Me.PositionsTab.Controls.Add(Me.ShowRobotPositionsButton)
    End Sub
    Friend WithEvents ShowRobotPositionsButton As System.Windows.Forms.Button
End Class
