Partial Class SFSetupForm
    Inherits System.Windows.Forms.Form

	Private Sub InitializeComponentPart5()
		'
		'ShowAltSettingsConfigButton
		'
		Me.ShowAltSettingsConfigButton.Text = "Adv. Cassette Settings"
		Me.ToolTip1.SetToolTip(Me.ShowAltSettingsConfigButton, "Allows the user to set up different sets of settings for the same size cassette. " & _
				"Also allows enabling/disabling cassette sizes and slot numbers")
		Me.ShowAltSettingsConfigButton.UseVisualStyleBackColor = True
		'
		'GroupBox11
		'
		Me.GroupBox11.Controls.Add(Me.StatusErrorStringLabel)
		Me.GroupBox11.Controls.Add(Me.StatusCancelledLabel)
		Me.GroupBox11.Controls.Add(Me.StatusHadErrorLabel)
		Me.GroupBox11.Location = New System.Drawing.Point(795, 392)
		Me.GroupBox11.Name = "GroupBox11"
		Me.GroupBox11.Size = New System.Drawing.Size(131, 156)
		Me.GroupBox11.TabIndex = 49
		Me.GroupBox11.TabStop = False
		Me.GroupBox11.Text = "Status of Last Action"
		Me.ToolTip1.SetToolTip(Me.GroupBox11, "Shows the results of the last command. Only applies to commands that move the han" & _
        "dler.")
		'
		'StatusErrorStringLabel
		'
		Me.StatusErrorStringLabel.Location = New System.Drawing.Point(6, 42)
		Me.StatusErrorStringLabel.Name = "StatusErrorStringLabel"
		Me.StatusErrorStringLabel.Size = New System.Drawing.Size(119, 110)
		Me.StatusErrorStringLabel.TabIndex = 13
		Me.StatusErrorStringLabel.Text = "Error Message:"
		Me.ToolTip1.SetToolTip(Me.StatusErrorStringLabel, "Shows the results of the last command. Only applies to commands that move the han" & _
        "dler.")
		'
		'StatusCancelledLabel
		'
		Me.StatusCancelledLabel.AutoSize = True
		Me.StatusCancelledLabel.Location = New System.Drawing.Point(6, 16)
		Me.StatusCancelledLabel.Name = "StatusCancelledLabel"
		Me.StatusCancelledLabel.Size = New System.Drawing.Size(57, 13)
		Me.StatusCancelledLabel.TabIndex = 12
		Me.StatusCancelledLabel.Text = "Cancelled:"
		Me.ToolTip1.SetToolTip(Me.StatusCancelledLabel, "Shows the results of the last command. Only applies to commands that move the han" & _
        "dler.")
		'
		'StatusHadErrorLabel
		'
		Me.StatusHadErrorLabel.AutoSize = True
		Me.StatusHadErrorLabel.Location = New System.Drawing.Point(6, 29)
		Me.StatusHadErrorLabel.Name = "StatusHadErrorLabel"
		Me.StatusHadErrorLabel.Size = New System.Drawing.Size(55, 13)
		Me.StatusHadErrorLabel.TabIndex = 11
		Me.StatusHadErrorLabel.Text = "Had Error:"
		Me.ToolTip1.SetToolTip(Me.StatusHadErrorLabel, "Shows the results of the last command. Only applies to commands that move the han" & _
        "dler.")
		'
		'CheckCassetteSwitchesCheckBox
		'
		Me.CheckCassetteSwitchesCheckBox.AutoSize = True
		Me.CheckCassetteSwitchesCheckBox.Location = New System.Drawing.Point(795, 278)
		Me.CheckCassetteSwitchesCheckBox.Name = "CheckCassetteSwitchesCheckBox"
		Me.CheckCassetteSwitchesCheckBox.Size = New System.Drawing.Size(147, 17)
		Me.CheckCassetteSwitchesCheckBox.TabIndex = 51
		Me.CheckCassetteSwitchesCheckBox.Text = "Check Cassette Switches"
		Me.ToolTip1.SetToolTip(Me.CheckCassetteSwitchesCheckBox, "If checked, the cassette size switches will be automatically checked while setup " & _
        "is running.")
		Me.CheckCassetteSwitchesCheckBox.UseVisualStyleBackColor = True
		'
		'ToolTip1
		'
		Me.ToolTip1.AutoPopDelay = 15000
		Me.ToolTip1.InitialDelay = 500
		Me.ToolTip1.ReshowDelay = 100
		'
		'EnableTooltipsCheckBox
		'
		Me.EnableTooltipsCheckBox.AutoSize = True
		Me.EnableTooltipsCheckBox.Checked = True
		Me.EnableTooltipsCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
		Me.EnableTooltipsCheckBox.Location = New System.Drawing.Point(799, 153)
		Me.EnableTooltipsCheckBox.Name = "EnableTooltipsCheckBox"
		Me.EnableTooltipsCheckBox.Size = New System.Drawing.Size(99, 17)
		Me.EnableTooltipsCheckBox.TabIndex = 52
		Me.EnableTooltipsCheckBox.Text = "Enable Tooltips"
		Me.ToolTip1.SetToolTip(Me.EnableTooltipsCheckBox, "Enables the display of tooltips on the setup panel.")
		Me.EnableTooltipsCheckBox.UseVisualStyleBackColor = True
		'
		'SMotorSettings
		'
		Me.SMotorSettings.D = TorleLio.Enums.Drive.S
		Me.SMotorSettings.Location = New System.Drawing.Point(189, 188)
		Me.SMotorSettings.Name = "SMotorSettings"
		Me.SMotorSettings.Size = New System.Drawing.Size(180, 150)
		Me.SMotorSettings.TabIndex = 21
		'
		'FMotorSettings
		'
		Me.FMotorSettings.D = TorleLio.Enums.Drive.F
		Me.FMotorSettings.Location = New System.Drawing.Point(3, 188)
		Me.FMotorSettings.Name = "FMotorSettings"
		Me.FMotorSettings.Size = New System.Drawing.Size(180, 150)
		Me.FMotorSettings.TabIndex = 20
		'
		'UMotorSettings
		'
		Me.UMotorSettings.D = TorleLio.Enums.Drive.U
		Me.UMotorSettings.Location = New System.Drawing.Point(561, 19)
		Me.UMotorSettings.Name = "UMotorSettings"
		Me.UMotorSettings.Size = New System.Drawing.Size(180, 150)
		Me.UMotorSettings.TabIndex = 19
		'
		'TMotorSettings
		'
		Me.TMotorSettings.D = TorleLio.Enums.Drive.T
		Me.TMotorSettings.Location = New System.Drawing.Point(375, 19)
		Me.TMotorSettings.Name = "TMotorSettings"
		Me.TMotorSettings.Size = New System.Drawing.Size(180, 150)
		Me.TMotorSettings.TabIndex = 18
		'
		'RMotorSettings
		'
		Me.RMotorSettings.D = TorleLio.Enums.Drive.R
		Me.RMotorSettings.Location = New System.Drawing.Point(189, 19)
		Me.RMotorSettings.Name = "RMotorSettings"
		Me.RMotorSettings.Size = New System.Drawing.Size(180, 150)
		Me.RMotorSettings.TabIndex = 17
		'
		'ElevatorMotorSettings1
		'
		Me.ElevatorMotorSettings1.D = TorleLio.Enums.Drive.E
		Me.ElevatorMotorSettings1.Location = New System.Drawing.Point(3, 19)
		Me.ElevatorMotorSettings1.Name = "ElevatorMotorSettings1"
		Me.ElevatorMotorSettings1.Size = New System.Drawing.Size(180, 150)
		Me.ElevatorMotorSettings1.TabIndex = 16
		'
		'AutoRehomeHoursNumbers
		'
		Me.AutoRehomeHoursNumbers.Location = New System.Drawing.Point(608, 141)
		Me.AutoRehomeHoursNumbers.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
		Me.AutoRehomeHoursNumbers.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
		Me.AutoRehomeHoursNumbers.Name = "AutoRehomeHoursNumbers"
		Me.AutoRehomeHoursNumbers.Size = New System.Drawing.Size(100, 20)
		Me.AutoRehomeHoursNumbers.TabIndex = 106
		'
		'Label92
		'
		Me.Label92.AutoSize = True
		Me.Label92.Location = New System.Drawing.Point(464, 143)
		Me.Label92.Name = "Label92"
		Me.Label92.Size = New System.Drawing.Size(138, 13)
		Me.Label92.TabIndex = 107
		Me.Label92.Text = "Auto Rehome Loader Every"
		'
		'Label93
		'
		Me.Label93.AutoSize = True
		Me.Label93.Location = New System.Drawing.Point(714, 143)
		Me.Label93.Name = "Label93"
		Me.Label93.Size = New System.Drawing.Size(35, 13)
		Me.Label93.TabIndex = 108
		Me.Label93.Text = "Hours"
		'
		'Label97
		'
		Me.Label97.AutoSize = True
		Me.Label97.Location = New System.Drawing.Point(605, 164)
		Me.Label97.Name = "Label97"
		Me.Label97.Size = New System.Drawing.Size(90, 13)
		Me.Label97.TabIndex = 109
		Me.Label97.Text = "(-1 hours = never)"
		'
		'SFSetupForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoScroll = True
		Me.ClientSize = New System.Drawing.Size(942, 560)
		Me.Controls.Add(Me.EnableTooltipsCheckBox)
		Me.Controls.Add(Me.CheckCassetteSwitchesCheckBox)
		Me.Controls.Add(Me.GroupBox11)
		Me.Controls.Add(Me.ShowAltSettingsConfigButton)
		Me.Controls.Add(Me.StopButton)
		Me.Controls.Add(Me.SaveSettingsButton)
		Me.Controls.Add(Me.ExitSetupButton)
		Me.Controls.Add(Me.TabControl1)
		Me.Controls.Add(Me.Label96)
		Me.Controls.Add(Me.WaferSizeComboBox)
		Me.Name = "SFSetupForm"
		Me.Text = "Syvanix Exclusion Macro Setup"
		Me.TabControl1.ResumeLayout(False)
		Me.DiagnosticsTabPage.ResumeLayout(False)
		Me.GroupBox10.ResumeLayout(False)
		Me.GroupBox10.PerformLayout()
		Me.GreenlightFlipControlGroupBox.ResumeLayout(False)
		Me.GreenlightSpinControlGroupBox.ResumeLayout(False)
		Me.InitEndEffectorGroupBox.ResumeLayout(False)
		Me.VacuumControlGroupBox.ResumeLayout(False)
		Me.VacuumControlGroupBox.PerformLayout()
		Me.RobotUpDownControlGroupBox.ResumeLayout(False)
		Me.RobotRotationGroupBox.ResumeLayout(False)
		Me.GroupBox12.ResumeLayout(False)
		Me.ElevatorControlGroupBox.ResumeLayout(False)
		Me.ElevatorControlGroupBox.PerformLayout()
		Me.PositionsTab.ResumeLayout(False)
		Me.PositionsTab.PerformLayout()
		Me.WaferPositionGroupBox.ResumeLayout(False)
		Me.WaferPositionGroupBox.PerformLayout()
		CType(Me.InvertedStrokeNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.WaferSpacingNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.InvertedWafer1ZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Wafer1ZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StrokeNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox4.PerformLayout()
		CType(Me.InterpolateEndTNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.InterpolateEndRNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.InterpolateStartTNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.InterpolateStartRNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.InterpolateSlotEndNumberBox, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.InterpolateStartSlotNumberBox, System.ComponentModel.ISupportInitialize).EndInit()
		Me.MoveToWaferGroupBox.ResumeLayout(False)
		Me.MoveToWaferGroupBox.PerformLayout()
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		CType(Me.MacroPosUNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UpPosZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DownPosZNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		CType(Me.RetractPosTNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MacroPosTNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.CassettePosTNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StagePosTNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		CType(Me.MapPosRNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MacroPosRNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StagePosRNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.CassettePosRNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		Me.MacroSettingsTab.ResumeLayout(False)
		Me.MacroSettingsTab.PerformLayout()
		Me.GroupBox13.ResumeLayout(False)
		Me.GroupBox16.ResumeLayout(False)
		Me.GroupBox16.PerformLayout()
		CType(Me.MacroDownPosNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MacroUpPosNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox17.ResumeLayout(False)
		Me.GroupBox17.PerformLayout()
		Me.SettingsTab.ResumeLayout(False)
		Me.SettingsTab.PerformLayout()
		Me.GroupBox6.ResumeLayout(False)
		Me.GroupBox6.PerformLayout()
		Me.MotorsTab.ResumeLayout(False)
		Me.MotorsTab.PerformLayout()
		Me.IOTab.ResumeLayout(False)
		Me.IOTab.PerformLayout()
		Me.PositionInterlocksGroupBox.ResumeLayout(False)
		Me.PositionInterlocksGroupBox.PerformLayout()
		Me.GroupBox5.ResumeLayout(False)
		Me.GroupBox5.PerformLayout()
		Me.OutputsGroupBox.ResumeLayout(False)
		Me.OutputsGroupBox.PerformLayout()
		Me.GroupBox20.ResumeLayout(False)
		Me.GroupBox20.PerformLayout()
		Me.GroupBox25.ResumeLayout(False)
		Me.GroupBox25.PerformLayout()
		Me.OtherTab.ResumeLayout(False)
		Me.MapperSettingsGroupBox.ResumeLayout(False)
		Me.MapperSettingsGroupBox.PerformLayout()
		CType(Me.MapperSpeedNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MapperMarginNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MapperFirstWaferNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MapperEndNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MapperStartNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox11.ResumeLayout(False)
		Me.GroupBox11.PerformLayout()
		CType(Me.AutoRehomeHoursNumbers, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
