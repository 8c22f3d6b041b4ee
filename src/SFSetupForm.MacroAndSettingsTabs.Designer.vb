Partial Class SFSetupForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SFSetupForm))
        '
        'StagePosRNumbers
        '
        Me.StagePosRNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.StagePosRNumbers.Name = "StagePosRNumbers"
        Me.StagePosRNumbers.Size = New System.Drawing.Size(85, 20)
        Me.StagePosRNumbers.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.StagePosRNumbers, "This is the number of degrees from the home switch the robot should rotate to reac" & _
                "h the stage position." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Increasing this number rotates the robot" & _
                " further in the clockwise direction.")
        '
        'CassettePosRNumbers
        '
        Me.CassettePosRNumbers.DecimalPlaces = 3
        Me.CassettePosRNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.CassettePosRNumbers.Location = New System.Drawing.Point(289, 60)
        Me.CassettePosRNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.CassettePosRNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.CassettePosRNumbers.Name = "CassettePosRNumbers"
        Me.CassettePosRNumbers.Size = New System.Drawing.Size(85, 20)
        Me.CassettePosRNumbers.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.CassettePosRNumbers, "This is the number of degrees from the home switch the robot should rotate to reac" & _
                "h the cassette position." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Increasing this number rotates the robot " & _
                "further in the clockwise direction.")
        '
        'MapPositionLabel
        '
        Me.MapPositionLabel.AutoSize = True
        Me.MapPositionLabel.Location = New System.Drawing.Point(144, 132)
        Me.MapPositionLabel.Name = "MapPositionLabel"
        Me.MapPositionLabel.Size = New System.Drawing.Size(120, 13)
        Me.MapPositionLabel.TabIndex = 10
        Me.MapPositionLabel.Text = "Map Position (Degrees):"
        '
        'MoveMapRButton
        '
        Me.MoveMapRButton.Location = New System.Drawing.Point(6, 124)
        Me.MoveMapRButton.Name = "MoveMapRButton"
        Me.MoveMapRButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveMapRButton.TabIndex = 9
        Me.MoveMapRButton.Text = "Move to Map"
        Me.ToolTip1.SetToolTip(Me.MoveMapRButton, "Rotates the robot to the mapping position.")
        Me.MoveMapRButton.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(135, 97)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(129, 13)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "Macro Position (Degrees):"
        '
        'MoveMacroRButton
        '
        Me.MoveMacroRButton.Location = New System.Drawing.Point(6, 89)
        Me.MoveMacroRButton.Name = "MoveMacroRButton"
        Me.MoveMacroRButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveMacroRButton.TabIndex = 6
        Me.MoveMacroRButton.Text = "Move to Macro"
        Me.ToolTip1.SetToolTip(Me.MoveMacroRButton, "Rotates the robot to the macro inspection station.")
        Me.MoveMacroRButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(124, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Cassette Position (Degrees):"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(137, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Stage Position (Degrees):"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MoveCassetteRButton
        '
        Me.MoveCassetteRButton.Location = New System.Drawing.Point(6, 54)
        Me.MoveCassetteRButton.Name = "MoveCassetteRButton"
        Me.MoveCassetteRButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveCassetteRButton.TabIndex = 1
        Me.MoveCassetteRButton.Text = "Move to Cassette"
        Me.ToolTip1.SetToolTip(Me.MoveCassetteRButton, "Rotates the robot to the elevator.")
        Me.MoveCassetteRButton.UseVisualStyleBackColor = True
        '
        'MoveStageRButton
        '
        Me.MoveStageRButton.Location = New System.Drawing.Point(6, 19)
        Me.MoveStageRButton.Name = "MoveStageRButton"
        Me.MoveStageRButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveStageRButton.TabIndex = 0
        Me.MoveStageRButton.Text = "Move to Stage"
        Me.ToolTip1.SetToolTip(Me.MoveStageRButton, "Rotates the robot to the stage.")
        Me.MoveStageRButton.UseVisualStyleBackColor = True
        '
        'MacroSettingsTab
        '
        Me.MacroSettingsTab.Controls.Add(Me.Label44)
        Me.MacroSettingsTab.Controls.Add(Me.UpDownIncrementTextBox2)
        Me.MacroSettingsTab.Controls.Add(Me.GroupBox13)
        Me.MacroSettingsTab.Controls.Add(Me.GroupBox16)
        Me.MacroSettingsTab.Controls.Add(Me.GroupBox17)
        Me.MacroSettingsTab.Location = New System.Drawing.Point(4, 22)
        Me.MacroSettingsTab.Name = "MacroSettingsTab"
        Me.MacroSettingsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.MacroSettingsTab.Size = New System.Drawing.Size(772, 515)
        Me.MacroSettingsTab.TabIndex = 6
        Me.MacroSettingsTab.Text = "Macro Inspection Settings"
        Me.MacroSettingsTab.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(528, 221)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(158, 13)
        Me.Label44.TabIndex = 21
        Me.Label44.Text = "Increment (for up/down arrows):"
        '
        'UpDownIncrementTextBox2
        '
        Me.UpDownIncrementTextBox2.Location = New System.Drawing.Point(692, 218)
        Me.UpDownIncrementTextBox2.Name = "UpDownIncrementTextBox2"
        Me.UpDownIncrementTextBox2.Size = New System.Drawing.Size(70, 20)
        Me.UpDownIncrementTextBox2.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.UpDownIncrementTextBox2, "Controls the amount that all of the number boxes increment when the arrow keys are" & _
                " pressed.")
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.FlipMacroDownButton)
        Me.GroupBox13.Controls.Add(Me.FlipMacroDown180Button)
        Me.GroupBox13.Controls.Add(Me.FlipMacroUpButton)
        Me.GroupBox13.Location = New System.Drawing.Point(377, 128)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(389, 84)
        Me.GroupBox13.TabIndex = 10
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Flip (F)"
        '
        'FlipMacroDownButton
        '
        Me.FlipMacroDownButton.Location = New System.Drawing.Point(111, 51)
        Me.FlipMacroDownButton.Name = "FlipMacroDownButton"
        Me.FlipMacroDownButton.Size = New System.Drawing.Size(151, 26)
        Me.FlipMacroDownButton.TabIndex = 2
        Me.FlipMacroDownButton.Text = "Flip Down (with topside up)"
        Me.ToolTip1.SetToolTip(Me.FlipMacroDownButton, "Sends the flip arm of the macro inspection station down. The arm will spin so that" & _
                " the topside of the wafer is up.")
        Me.FlipMacroDownButton.UseVisualStyleBackColor = True
        '
        'FlipMacroDown180Button
        '
        Me.FlipMacroDown180Button.Location = New System.Drawing.Point(111, 19)
        Me.FlipMacroDown180Button.Name = "FlipMacroDown180Button"
        Me.FlipMacroDown180Button.Size = New System.Drawing.Size(151, 26)
        Me.FlipMacroDown180Button.TabIndex = 1
        Me.FlipMacroDown180Button.Text = "Flip Down (with backside up)"
        Me.ToolTip1.SetToolTip(Me.FlipMacroDown180Button, "Sends the flip arm of the macro inspection station down. The arm will spin so that" & _
                " the backside of the wafer is up.")
        Me.FlipMacroDown180Button.UseVisualStyleBackColor = True
        '
        'FlipMacroUpButton
        '
        Me.FlipMacroUpButton.Location = New System.Drawing.Point(6, 19)
        Me.FlipMacroUpButton.Name = "FlipMacroUpButton"
        Me.FlipMacroUpButton.Size = New System.Drawing.Size(99, 26)
        Me.FlipMacroUpButton.TabIndex = 0
        Me.FlipMacroUpButton.Text = "Flip Up"
        Me.ToolTip1.SetToolTip(Me.FlipMacroUpButton, "Sends the flip arm of the macro inspection station up.")
        Me.FlipMacroUpButton.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.MacroDownPosNumbers)
        Me.GroupBox16.Controls.Add(Me.MacroUpPosNumbers)
        Me.GroupBox16.Controls.Add(Me.Label32)
        Me.GroupBox16.Controls.Add(Me.Label43)
        Me.GroupBox16.Controls.Add(Me.MacroZDownButton)
        Me.GroupBox16.Controls.Add(Me.MacroZUpButton)
        Me.GroupBox16.Location = New System.Drawing.Point(377, 6)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(389, 116)
        Me.GroupBox16.TabIndex = 13
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Rotation (S)"
        '
        'MacroDownPosNumbers
        '
        Me.MacroDownPosNumbers.DecimalPlaces = 3
        Me.MacroDownPosNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MacroDownPosNumbers.Location = New System.Drawing.Point(257, 86)
        Me.MacroDownPosNumbers.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.MacroDownPosNumbers.Name = "MacroDownPosNumbers"
        Me.MacroDownPosNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MacroDownPosNumbers.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.MacroDownPosNumbers, "This is the number of degrees the macro inspection station should rotate from the " & _
                "home switch so that it is perfectly straight.")
        '
        'MacroUpPosNumbers
        '
        Me.MacroUpPosNumbers.DecimalPlaces = 3
        Me.MacroUpPosNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MacroUpPosNumbers.Location = New System.Drawing.Point(257, 22)
        Me.MacroUpPosNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.MacroUpPosNumbers.Name = "MacroUpPosNumbers"
        Me.MacroUpPosNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MacroUpPosNumbers.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.MacroUpPosNumbers, "This is how many degrees the macro inspection station should rotate from the home " & _
                "switch to inspect the top of the wafer.")
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(116, 89)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(124, 13)
        Me.Label32.TabIndex = 3
        Me.Label32.Text = "Back Position (Degrees):"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(122, 25)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(118, 13)
        Me.Label43.TabIndex = 2
        Me.Label43.Text = "Top Position (Degrees):"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MacroZDownButton
        '
        Me.MacroZDownButton.Location = New System.Drawing.Point(6, 83)
        Me.MacroZDownButton.Name = "MacroZDownButton"
        Me.MacroZDownButton.Size = New System.Drawing.Size(99, 26)
        Me.MacroZDownButton.TabIndex = 1
        Me.MacroZDownButton.Text = "Move Backside"
        Me.ToolTip1.SetToolTip(Me.MacroZDownButton, "Rotates the wafer inveter so that the back of the wafer is facing the user.")
        Me.MacroZDownButton.UseVisualStyleBackColor = True
        '
        'MacroZUpButton
        '
        Me.MacroZUpButton.Location = New System.Drawing.Point(6, 19)
        Me.MacroZUpButton.Name = "MacroZUpButton"
        Me.MacroZUpButton.Size = New System.Drawing.Size(99, 26)
        Me.MacroZUpButton.TabIndex = 0
        Me.MacroZUpButton.Text = "Move Topside"
        Me.ToolTip1.SetToolTip(Me.MacroZUpButton, "Rotates the wafer inveter so that the top of the wafer is facing the user.")
        Me.MacroZUpButton.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label90)
        Me.GroupBox17.Controls.Add(Me.TestTopsideJoystickButton)
        Me.GroupBox17.Controls.Add(Me.SJoystickRangeTextBox)
        Me.GroupBox17.Controls.Add(Me.Label35)
        Me.GroupBox17.Controls.Add(Me.FSlowSlewSpeedTextBox)
        Me.GroupBox17.Controls.Add(Me.Label24)
        Me.GroupBox17.Controls.Add(Me.FJoystickSpeedTextBox)
        Me.GroupBox17.Controls.Add(Me.TSlewSpeedTextBox)
        Me.GroupBox17.Controls.Add(Me.Label77)
        Me.GroupBox17.Controls.Add(Me.FFastSlewSpeedTextBox)
        Me.GroupBox17.Controls.Add(Me.Label30)
        Me.GroupBox17.Controls.Add(Me.Label8)
        Me.GroupBox17.Controls.Add(Me.SJoystickSpeedTextBox)
        Me.GroupBox17.Controls.Add(Me.Label31)
        Me.GroupBox17.Controls.Add(Me.SJoystickDeadbandTextBox)
        Me.GroupBox17.Controls.Add(Me.Label39)
        Me.GroupBox17.Controls.Add(Me.SJoystickCenterTextBox)
        Me.GroupBox17.Controls.Add(Me.Label40)
        Me.GroupBox17.Controls.Add(Me.FJoystickRangeTextBox)
        Me.GroupBox17.Controls.Add(Me.Label46)
        Me.GroupBox17.Controls.Add(Me.FJoystickDeadbandTextBox)
        Me.GroupBox17.Controls.Add(Me.EnableMacroJoystickButton)
        Me.GroupBox17.Controls.Add(Me.Label47)
        Me.GroupBox17.Controls.Add(Me.FJoystickCenterTextBox)
        Me.GroupBox17.Controls.Add(Me.Label53)
        Me.GroupBox17.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(368, 474)
        Me.GroupBox17.TabIndex = 13
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Macro Inspection Actions"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(75, 377)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(248, 13)
        Me.Label90.TabIndex = 22
        Me.Label90.Text = "Note: Wafer must be present to test macro joystick."
        '
        'TestTopsideJoystickButton
        '
        Me.TestTopsideJoystickButton.Location = New System.Drawing.Point(113, 308)
        Me.TestTopsideJoystickButton.Name = "TestTopsideJoystickButton"
        Me.TestTopsideJoystickButton.Size = New System.Drawing.Size(179, 30)
        Me.TestTopsideJoystickButton.TabIndex = 56
        Me.TestTopsideJoystickButton.Text = "Test Joystick (Topside)"
        Me.ToolTip1.SetToolTip(Me.TestTopsideJoystickButton, "Enables the joystick with the top of the wafer facing the user.")
        Me.TestTopsideJoystickButton.UseVisualStyleBackColor = True
        '
        'SJoystickRangeTextBox
        '
        Me.SJoystickRangeTextBox.Location = New System.Drawing.Point(225, 282)
        Me.SJoystickRangeTextBox.Name = "SJoystickRangeTextBox"
        Me.SJoystickRangeTextBox.Size = New System.Drawing.Size(98, 20)
        Me.SJoystickRangeTextBox.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.SJoystickRangeTextBox, "This controls how far to the right and left the wafer is allowed to spin during ma" & _
                "nual macro inspection with the joystick.")
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(33, 285)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(186, 13)
        Me.Label35.TabIndex = 54
        Me.Label35.Text = "Macro Rotation Joystick Range (deg):"
        '
        'FSlowSlewSpeedTextBox
        '
        Me.FSlowSlewSpeedTextBox.Location = New System.Drawing.Point(225, 48)
        Me.FSlowSlewSpeedTextBox.Name = "FSlowSlewSpeedTextBox"
        Me.FSlowSlewSpeedTextBox.Size = New System.Drawing.Size(98, 20)
        Me.FSlowSlewSpeedTextBox.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.FSlowSlewSpeedTextBox, "This speed is used when the flip arm moves into the limit switch the second time.")
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(40, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(179, 13)
        Me.Label24.TabIndex = 24
        Me.Label24.Text = "Flip Arm Fast Slew Speed (deg/sec):"
        '
        'FJoystickSpeedTextBox
        '
        Me.FJoystickSpeedTextBox.Location = New System.Drawing.Point(225, 178)
        Me.FJoystickSpeedTextBox.Name = "FJoystickSpeedTextBox"
        Me.FJoystickSpeedTextBox.Size = New System.Drawing.Size(98, 20)
        Me.FJoystickSpeedTextBox.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.FJoystickSpeedTextBox, "This controls the speed of the flipper arm (back and forth) when it is controlled " & _
                "by the joystick.")
        '
        'TSlewSpeedTextBox
        '
        Me.TSlewSpeedTextBox.Location = New System.Drawing.Point(225, 74)
        Me.TSlewSpeedTextBox.Name = "TSlewSpeedTextBox"
        Me.TSlewSpeedTextBox.Size = New System.Drawing.Size(98, 20)
        Me.TSlewSpeedTextBox.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TSlewSpeedTextBox, "This is the speed at which the end effector moves when it is looking for the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "position verificat" & _
                "ion switch when placing a wafer on the macro inspection station.")
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(17, 77)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(202, 13)
        Me.Label77.TabIndex = 6
        Me.Label77.Text = "End Effector Slow Slew Speed (mm/sec):"
        '
        'FFastSlewSpeedTextBox
        '
        Me.FFastSlewSpeedTextBox.Location = New System.Drawing.Point(225, 22)
        Me.FFastSlewSpeedTextBox.Name = "FFastSlewSpeedTextBox"
        Me.FFastSlewSpeedTextBox.Size = New System.Drawing.Size(98, 20)
        Me.FFastSlewSpeedTextBox.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.FFastSlewSpeedTextBox, "This speed is used when the flip arm fist moves into the limit switch.")
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(48, 181)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(171, 13)
        Me.Label30.TabIndex = 52
        Me.Label30.Text = "Flip Arm Joystick Speed (deg/sec):"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(37, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(182, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Flip Arm Slow Slew Speed (deg/sec):"
        '
        'SJoystickSpeedTextBox
        '
        Me.SJoystickSpeedTextBox.Location = New System.Drawing.Point(225, 256)
        Me.SJoystickSpeedTextBox.Name = "SJoystickSpeedTextBox"
        Me.SJoystickSpeedTextBox.Size = New System.Drawing.Size(98, 20)
        Me.SJoystickSpeedTextBox.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.SJoystickSpeedTextBox, "This controls the speed of the spin drive (right and left) when it is being contro" & _
                "lled by the joystick.")
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(12, 259)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(207, 13)
        Me.Label31.TabIndex = 49
        Me.Label31.Text = "Macro Rotation Joystick Speed (deg/sec):"
        '
        'SJoystickDeadbandTextBox
        '
        Me.SJoystickDeadbandTextBox.Location = New System.Drawing.Point(225, 230)
        Me.SJoystickDeadbandTextBox.Name = "SJoystickDeadbandTextBox"
        Me.SJoystickDeadbandTextBox.Size = New System.Drawing.Size(98, 20)
        Me.SJoystickDeadbandTextBox.TabIndex = 48
        Me.ToolTip1.SetToolTip(Me.SJoystickDeadbandTextBox, "Adjust this if the drive moves when the joystick is at center or if the joystick m" & _
                "ust be moved very far to get the drive to move at all.")
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(6, 233)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(213, 13)
        Me.Label39.TabIndex = 47
        Me.Label39.Text = "Macro Rotation Joystick Deadband (0-500):"
        '
        'SJoystickCenterTextBox
        '
        Me.SJoystickCenterTextBox.Location = New System.Drawing.Point(225, 204)
        Me.SJoystickCenterTextBox.Name = "SJoystickCenterTextBox"
        Me.SJoystickCenterTextBox.Size = New System.Drawing.Size(98, 20)
        Me.SJoystickCenterTextBox.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.SJoystickCenterTextBox, "Adjust this position if the joystick moves faster in one direction than the other," & _
                " or if the drive moves when the joystick is centered.")
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(19, 207)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(200, 13)
        Me.Label40.TabIndex = 45
        Me.Label40.Text = "Macro Rotation Joystick Center (1-1023):"
        '
        'FJoystickRangeTextBox
        '
        Me.FJoystickRangeTextBox.Location = New System.Drawing.Point(225, 152)
        Me.FJoystickRangeTextBox.Name = "FJoystickRangeTextBox"
        Me.FJoystickRangeTextBox.Size = New System.Drawing.Size(98, 20)
        Me.FJoystickRangeTextBox.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.FJoystickRangeTextBox, "This controls how far from center the flip arm is allowed to move during manual ma" & _
                "cro inspection.")
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(69, 155)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(150, 13)
        Me.Label46.TabIndex = 43
        Me.Label46.Text = "Flip Arm Joystick Range (deg):"
        '
        'FJoystickDeadbandTextBox
        '
        Me.FJoystickDeadbandTextBox.Location = New System.Drawing.Point(225, 126)
        Me.FJoystickDeadbandTextBox.Name = "FJoystickDeadbandTextBox"
        Me.FJoystickDeadbandTextBox.Size = New System.Drawing.Size(98, 20)
        Me.FJoystickDeadbandTextBox.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.FJoystickDeadbandTextBox, "Adjust this if the drive moves when the joystick is at center or if the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "joystick must be moved" & _
                " very far to get the drive to move at all.")
        '
        'EnableMacroJoystickButton
        '
        Me.EnableMacroJoystickButton.Location = New System.Drawing.Point(113, 344)
        Me.EnableMacroJoystickButton.Name = "EnableMacroJoystickButton"
        Me.EnableMacroJoystickButton.Size = New System.Drawing.Size(179, 30)
        Me.EnableMacroJoystickButton.TabIndex = 38
        Me.EnableMacroJoystickButton.Text = "Test Joystick (Backside)"
        Me.ToolTip1.SetToolTip(Me.EnableMacroJoystickButton, "Enables the joystick with the back of the wafer facing the user.")
        Me.EnableMacroJoystickButton.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(42, 129)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(177, 13)
        Me.Label47.TabIndex = 41
        Me.Label47.Text = "Flip Arm Joystick Deadband (0-500):"
        '
        'FJoystickCenterTextBox
        '
        Me.FJoystickCenterTextBox.Location = New System.Drawing.Point(225, 100)
        Me.FJoystickCenterTextBox.Name = "FJoystickCenterTextBox"
        Me.FJoystickCenterTextBox.Size = New System.Drawing.Size(98, 20)
        Me.FJoystickCenterTextBox.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.FJoystickCenterTextBox, "Adjust this position if the joystick moves faster in one direction than" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the other, or if the dr" & _
                "ive moves when the joystick is centered.")
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(55, 103)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(164, 13)
        Me.Label53.TabIndex = 39
        Me.Label53.Text = "Flip Arm Joystick Center (1-1023):"
        '
        'SettingsTab
        '
        Me.SettingsTab.Controls.Add(Me.Label97)
        Me.SettingsTab.Controls.Add(Me.Label93)
        Me.SettingsTab.Controls.Add(Me.Label92)
        Me.SettingsTab.Controls.Add(Me.AutoRehomeHoursNumbers)
        Me.SettingsTab.Controls.Add(Me.WaitBeforeMacroCheckBox)
        Me.SettingsTab.Controls.Add(Me.ChangeUserPasswordButton)
        Me.SettingsTab.Controls.Add(Me.ChangeAdminPasswordButton)
        Me.SettingsTab.Controls.Add(Me.Label62)
        Me.SettingsTab.Controls.Add(Me.LogMessageDisplayIntervalTextBox)
        Me.SettingsTab.Controls.Add(Me.EnableContinuousOperationCheckBox)
        Me.SettingsTab.Controls.Add(Me.ButtonClickerCheckbox)
        Me.SettingsTab.Controls.Add(Me.ReverseLoadOrderCheckBox)
        Me.SettingsTab.Controls.Add(Me.ThrowErrorOnMissingWaferCheckBox)
        Me.SettingsTab.Controls.Add(Me.PauseOnVacantSlotCheckBox)
        Me.SettingsTab.Controls.Add(Me.Label72)
        Me.SettingsTab.Controls.Add(Me.FontSizeTextBox)
        Me.SettingsTab.Controls.Add(Me.Label73)
        Me.SettingsTab.Controls.Add(Me.CheckCassetteIntervalTextBox)
        Me.SettingsTab.Controls.Add(Me.GroupBox6)
        Me.SettingsTab.Controls.Add(Me.RobotPortComboBox)
        Me.SettingsTab.Controls.Add(Me.Label25)
        Me.SettingsTab.Controls.Add(Me.StageVacuumDelayTextBox)
        Me.SettingsTab.Controls.Add(Me.Label19)
        Me.SettingsTab.Controls.Add(Me.EndEffectorVacuumDelayTextBox)
        Me.SettingsTab.Controls.Add(Me.Label18)
        Me.SettingsTab.Location = New System.Drawing.Point(4, 22)
        Me.SettingsTab.Name = "SettingsTab"
        Me.SettingsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SettingsTab.Size = New System.Drawing.Size(772, 515)
        Me.SettingsTab.TabIndex = 1
        Me.SettingsTab.Text = "Settings"
        Me.SettingsTab.UseVisualStyleBackColor = True
        '
        'WaitBeforeMacroCheckBox
        '
        Me.WaitBeforeMacroCheckBox.AutoSize = True
        Me.WaitBeforeMacroCheckBox.Location = New System.Drawing.Point(6, 91)
        Me.WaitBeforeMacroCheckBox.Name = "WaitBeforeMacroCheckBox"
        Me.WaitBeforeMacroCheckBox.Size = New System.Drawing.Size(206, 17)
        Me.WaitBeforeMacroCheckBox.TabIndex = 105
        Me.WaitBeforeMacroCheckBox.Text = "Wait Before Starting Macro Inspection"
        Me.ToolTip1.SetToolTip(Me.WaitBeforeMacroCheckBox, resources.GetString("WaitBeforeMacroCheckBox.ToolTip"))
        Me.WaitBeforeMacroCheckBox.UseVisualStyleBackColor = True
        Me.WaitBeforeMacroCheckBox.Visible = False
        '
        'ChangeUserPasswordButton
        '
        Me.ChangeUserPasswordButton.Location = New System.Drawing.Point(575, 380)
        Me.ChangeUserPasswordButton.Name = "ChangeUserPasswordButton"
        Me.ChangeUserPasswordButton.Size = New System.Drawing.Size(183, 23)
        Me.ChangeUserPasswordButton.TabIndex = 103
        Me.ChangeUserPasswordButton.Text = "Change User Password"
        Me.ToolTip1.SetToolTip(Me.ChangeUserPasswordButton, "Opens a small window which allows the user password to be changed.")
        Me.ChangeUserPasswordButton.UseVisualStyleBackColor = True
        '
        'ChangeAdminPasswordButton
        '
        Me.ChangeAdminPasswordButton.Location = New System.Drawing.Point(575, 409)
        Me.ChangeAdminPasswordButton.Name = "ChangeAdminPasswordButton"
        Me.ChangeAdminPasswordButton.Size = New System.Drawing.Size(183, 23)
        Me.ChangeAdminPasswordButton.TabIndex = 102
        Me.ChangeAdminPasswordButton.Text = "Change Admin Password"
        Me.ToolTip1.SetToolTip(Me.ChangeAdminPasswordButton, "Opens a small window which allows the administrator password to be changed.")
        Me.ChangeAdminPasswordButton.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(387, 118)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(215, 13)
        Me.Label62.TabIndex = 101
        Me.Label62.Text = "Log Message Display Interval (Milliseconds):"
        '
        'LogMessageDisplayIntervalTextBox
        '
        Me.LogMessageDisplayIntervalTextBox.Location = New System.Drawing.Point(608, 115)
        Me.LogMessageDisplayIntervalTextBox.Name = "LogMessageDisplayIntervalTextBox"
        Me.LogMessageDisplayIntervalTextBox.Size = New System.Drawing.Size(100, 20)
        Me.LogMessageDisplayIntervalTextBox.TabIndex = 100
        Me.ToolTip1.SetToolTip(Me.LogMessageDisplayIntervalTextBox, "When the system has more than one status message to display at the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "same time, this id the inter" & _
                "val it uses to switch between them.")
        '
        'EnableContinuousOperationCheckBox
        '
        Me.EnableContinuousOperationCheckBox.AutoSize = True
        Me.EnableContinuousOperationCheckBox.Location = New System.Drawing.Point(6, 117)
        Me.EnableContinuousOperationCheckBox.Name = "EnableContinuousOperationCheckBox"
        Me.EnableContinuousOperationCheckBox.Size = New System.Drawing.Size(164, 17)
        Me.EnableContinuousOperationCheckBox.TabIndex = 98
        Me.EnableContinuousOperationCheckBox.Text = "Enable Continuous Operation"
        Me.ToolTip1.SetToolTip(Me.EnableContinuousOperationCheckBox, resources.GetString("EnableContinuousOperationCheckBox.ToolTip"))
        Me.EnableContinuousOperationCheckBox.UseVisualStyleBackColor = True
        '
        'ButtonClickerCheckbox
        '
        Me.ButtonClickerCheckbox.AutoSize = True
        Me.ButtonClickerCheckbox.Location = New System.Drawing.Point(585, 438)
        Me.ButtonClickerCheckbox.Name = "ButtonClickerCheckbox"
        Me.ButtonClickerCheckbox.Size = New System.Drawing.Size(167, 17)
        Me.ButtonClickerCheckbox.TabIndex = 99
        Me.ButtonClickerCheckbox.Text = "Enable Random Button Clicks"
        Me.ToolTip1.SetToolTip(Me.ButtonClickerCheckbox, "DON'T CLICK THIS!!!")
        Me.ButtonClickerCheckbox.UseVisualStyleBackColor = True
        Me.ButtonClickerCheckbox.Visible = False
        '
        'ReverseLoadOrderCheckBox
        '
        Me.ReverseLoadOrderCheckBox.AutoSize = True
        Me.ReverseLoadOrderCheckBox.Location = New System.Drawing.Point(6, 62)
        Me.ReverseLoadOrderCheckBox.Name = "ReverseLoadOrderCheckBox"
        Me.ReverseLoadOrderCheckBox.Size = New System.Drawing.Size(211, 17)
        Me.ReverseLoadOrderCheckBox.TabIndex = 97
        Me.ReverseLoadOrderCheckBox.Text = "Load Wafers from top (25) to bottom (1)"
        Me.ToolTip1.SetToolTip(Me.ReverseLoadOrderCheckBox, "If checked, wafers are loaded from the top of the cassette first; if this" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "is not checked, wafe" & _
                "rs are loaded from the bottom of the cassette first.")
        Me.ReverseLoadOrderCheckBox.UseVisualStyleBackColor = True
        '
        'ThrowErrorOnMissingWaferCheckBox
        '
        Me.ThrowErrorOnMissingWaferCheckBox.AutoSize = True
        Me.ThrowErrorOnMissingWaferCheckBox.Location = New System.Drawing.Point(6, 36)
        Me.ThrowErrorOnMissingWaferCheckBox.Name = "ThrowErrorOnMissingWaferCheckBox"
        Me.ThrowErrorOnMissingWaferCheckBox.Size = New System.Drawing.Size(211, 17)
        Me.ThrowErrorOnMissingWaferCheckBox.TabIndex = 96
        Me.ThrowErrorOnMissingWaferCheckBox.Text = "Require Selected Wafers to be Present"
        Me.ToolTip1.SetToolTip(Me.ThrowErrorOnMissingWaferCheckBox, "If this is checked, any wafers that are selected to run but not present (vacant s" & _
                "lot) in the cassette will cause an error.")
        Me.ThrowErrorOnMissingWaferCheckBox.UseVisualStyleBackColor = True
        '
        'PauseOnVacantSlotCheckBox
        '
        Me.PauseOnVacantSlotCheckBox.AutoSize = True
        Me.PauseOnVacantSlotCheckBox.Location = New System.Drawing.Point(6, 10)
        Me.PauseOnVacantSlotCheckBox.Name = "PauseOnVacantSlotCheckBox"
        Me.PauseOnVacantSlotCheckBox.Size = New System.Drawing.Size(173, 17)
        Me.PauseOnVacantSlotCheckBox.TabIndex = 95
        Me.PauseOnVacantSlotCheckBox.Text = "Pause on Empty Cassette Slots"
        Me.ToolTip1.SetToolTip(Me.PauseOnVacantSlotCheckBox, resources.GetString("PauseOnVacantSlotCheckBox.ToolTip"))
        Me.PauseOnVacantSlotCheckBox.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(521, 63)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(81, 13)
        Me.Label72.TabIndex = 94
        Me.Label72.Text = "Base Font Size:"
        '
        'FontSizeTextBox
        '
        Me.FontSizeTextBox.Location = New System.Drawing.Point(608, 60)
        Me.FontSizeTextBox.Name = "FontSizeTextBox"
        Me.FontSizeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.FontSizeTextBox.TabIndex = 93
        Me.ToolTip1.SetToolTip(Me.FontSizeTextBox, "Controls the size of the GUI. 8.25 is default; larger than 14 is not recommended." & _
                "")
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(413, 92)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(189, 13)
        Me.Label73.TabIndex = 92
        Me.Label73.Text = "Check Cassette Interval (Milliseconds):"
        '
        'CheckCassetteIntervalTextBox
        '
        Me.CheckCassetteIntervalTextBox.Location = New System.Drawing.Point(608, 89)
        Me.CheckCassetteIntervalTextBox.Name = "CheckCassetteIntervalTextBox"
        Me.CheckCassetteIntervalTextBox.Size = New System.Drawing.Size(100, 20)
        Me.CheckCassetteIntervalTextBox.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.CheckCassetteIntervalTextBox, "This is the interval at which the cassette sensors will be checked.")
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.SelectedSlotColorButton)
        Me.GroupBox6.Controls.Add(Me.MacroOnlySlotColorButton)
        Me.GroupBox6.Controls.Add(Me.Label74)
        Me.GroupBox6.Controls.Add(Me.Label86)
        Me.GroupBox6.Controls.Add(Me.Label75)
        Me.GroupBox6.Controls.Add(Me.StageOnlySlotColorButton)
        Me.GroupBox6.Controls.Add(Me.Label76)
        Me.GroupBox6.Controls.Add(Me.Label85)
        Me.GroupBox6.Controls.Add(Me.Label79)
        Me.GroupBox6.Controls.Add(Me.OnMacroSlotColorButton)
        Me.GroupBox6.Controls.Add(Me.Label80)
        Me.GroupBox6.Controls.Add(Me.Label84)
        Me.GroupBox6.Controls.Add(Me.Label81)
        Me.GroupBox6.Controls.Add(Me.OnStageSlotColorButton)
        Me.GroupBox6.Controls.Add(Me.VacantSlotColorButton)
        Me.GroupBox6.Controls.Add(Me.Label83)
        Me.GroupBox6.Controls.Add(Me.SkippedSlotColorButton)
        Me.GroupBox6.Controls.Add(Me.ErrorSlotColorButton)
        Me.GroupBox6.Controls.Add(Me.InProcessSlotColorButton)
        Me.GroupBox6.Controls.Add(Me.CompletedSlotColorButton)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 195)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(183, 314)
        Me.GroupBox6.TabIndex = 90
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Slot Colors"
        '
        'SelectedSlotColorButton
        '
        Me.SelectedSlotColorButton.Location = New System.Drawing.Point(112, 19)
        Me.SelectedSlotColorButton.Name = "SelectedSlotColorButton"
        Me.SelectedSlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.SelectedSlotColorButton.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.SelectedSlotColorButton, "This color is used when a wafer is selected to run macro inspection and stage insp" & _
                "ection (topside or backside)")
        Me.SelectedSlotColorButton.UseVisualStyleBackColor = False
        '
        'MacroOnlySlotColorButton
        '
        Me.MacroOnlySlotColorButton.Location = New System.Drawing.Point(112, 48)
        Me.MacroOnlySlotColorButton.Name = "MacroOnlySlotColorButton"
        Me.MacroOnlySlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.MacroOnlySlotColorButton.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.MacroOnlySlotColorButton, "This color is used for wafers that are selected to perform only macro inspection." & _
                "")
        Me.MacroOnlySlotColorButton.UseVisualStyleBackColor = False
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(19, 24)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(70, 13)
        Me.Label74.TabIndex = 22
        Me.Label74.Text = "Selected Slot"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(7, 53)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(82, 13)
        Me.Label86.TabIndex = 40
        Me.Label86.Text = "Macro Only Slot"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(13, 111)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(76, 13)
        Me.Label75.TabIndex = 23
        Me.Label75.Text = "Don't Run Slot"
        '
        'StageOnlySlotColorButton
        '
        Me.StageOnlySlotColorButton.Location = New System.Drawing.Point(112, 77)
        Me.StageOnlySlotColorButton.Name = "StageOnlySlotColorButton"
        Me.StageOnlySlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.StageOnlySlotColorButton.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.StageOnlySlotColorButton, "This color is used for wafers that are selected to run only stage inspection.")
        Me.StageOnlySlotColorButton.UseVisualStyleBackColor = False
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(22, 140)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(67, 13)
        Me.Label76.TabIndex = 24
        Me.Label76.Text = "Skipped Slot"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(9, 82)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(80, 13)
        Me.Label85.TabIndex = 38
        Me.Label85.Text = "Stage Only Slot"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(11, 169)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(78, 13)
        Me.Label79.TabIndex = 25
        Me.Label79.Text = "In Process Slot"
        '
        'OnMacroSlotColorButton
        '
        Me.OnMacroSlotColorButton.Location = New System.Drawing.Point(112, 222)
        Me.OnMacroSlotColorButton.Name = "OnMacroSlotColorButton"
        Me.OnMacroSlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.OnMacroSlotColorButton.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.OnMacroSlotColorButton, "This color indicates that this wafer is currently on the macro inspection station." & _
                "")
        Me.OnMacroSlotColorButton.UseVisualStyleBackColor = False
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(11, 256)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(78, 13)
        Me.Label80.TabIndex = 26
        Me.Label80.Text = "Completed Slot"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(14, 227)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(75, 13)
        Me.Label84.TabIndex = 36
        Me.Label84.Text = "On Macro Slot"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(39, 285)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(50, 13)
        Me.Label81.TabIndex = 27
        Me.Label81.Text = "Error Slot"
        '
        'OnStageSlotColorButton
        '
        Me.OnStageSlotColorButton.Location = New System.Drawing.Point(112, 193)
        Me.OnStageSlotColorButton.Name = "OnStageSlotColorButton"
        Me.OnStageSlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.OnStageSlotColorButton.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.OnStageSlotColorButton, "This color indicates that this wafer is currently on the stage.")
        Me.OnStageSlotColorButton.UseVisualStyleBackColor = False
        '
        'VacantSlotColorButton
        '
        Me.VacantSlotColorButton.Location = New System.Drawing.Point(112, 106)
        Me.VacantSlotColorButton.Name = "VacantSlotColorButton"
        Me.VacantSlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.VacantSlotColorButton.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.VacantSlotColorButton, "This color is used for wafers that are not selected to run.")
        Me.VacantSlotColorButton.UseVisualStyleBackColor = True
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(16, 198)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(73, 13)
        Me.Label83.TabIndex = 34
        Me.Label83.Text = "On Stage Slot"
        '
        'SkippedSlotColorButton
        '
        Me.SkippedSlotColorButton.Location = New System.Drawing.Point(112, 135)
        Me.SkippedSlotColorButton.Name = "SkippedSlotColorButton"
        Me.SkippedSlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.SkippedSlotColorButton.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.SkippedSlotColorButton, "This color is used for wafers that were selected to run but were not present when" & _
                " the system tried to get them from the cassette.")
        Me.SkippedSlotColorButton.UseVisualStyleBackColor = True
        '
        'ErrorSlotColorButton
        '
        Me.ErrorSlotColorButton.Location = New System.Drawing.Point(112, 280)
        Me.ErrorSlotColorButton.Name = "ErrorSlotColorButton"
        Me.ErrorSlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.ErrorSlotColorButton.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.ErrorSlotColorButton, "This color is used for wafers which had an error.")
        Me.ErrorSlotColorButton.UseVisualStyleBackColor = True
        '
        'InProcessSlotColorButton
        '
        Me.InProcessSlotColorButton.Location = New System.Drawing.Point(112, 164)
        Me.InProcessSlotColorButton.Name = "InProcessSlotColorButton"
        Me.InProcessSlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.InProcessSlotColorButton.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.InProcessSlotColorButton, "This color is used for wafers that are currently being moved by the system.")
        Me.InProcessSlotColorButton.UseVisualStyleBackColor = True
        '
        'CompletedSlotColorButton
        '
        Me.CompletedSlotColorButton.Location = New System.Drawing.Point(112, 251)
        Me.CompletedSlotColorButton.Name = "CompletedSlotColorButton"
        Me.CompletedSlotColorButton.Size = New System.Drawing.Size(65, 23)
        Me.CompletedSlotColorButton.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.CompletedSlotColorButton, "This color is used for a wafer which has successfully completed all operations an" & _
                "d has been returned to the cassette.")
        Me.CompletedSlotColorButton.UseVisualStyleBackColor = True
        '
        'RobotPortComboBox
        '
        Me.RobotPortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RobotPortComboBox.FormattingEnabled = True
        Me.RobotPortComboBox.Location = New System.Drawing.Point(608, 285)
        Me.RobotPortComboBox.Name = "RobotPortComboBox"
        Me.RobotPortComboBox.Size = New System.Drawing.Size(65, 21)
        Me.RobotPortComboBox.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.RobotPortComboBox, "The COM port used to talk to the handler. Will display a list of all available CO" & _
                "M ports.")
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(544, 288)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(53, 13)
        Me.Label25.TabIndex = 35
        Me.Label25.Text = "COM Port"
        '
        'StageVacuumDelayTextBox
        '
        Me.StageVacuumDelayTextBox.Location = New System.Drawing.Point(608, 34)
        Me.StageVacuumDelayTextBox.Name = "StageVacuumDelayTextBox"
        Me.StageVacuumDelayTextBox.Size = New System.Drawing.Size(100, 20)
        Me.StageVacuumDelayTextBox.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.StageVacuumDelayTextBox, "The number of millisecons to wait for vacuum to ""settle"" before checking the Stage" & _
                " vacuum sensor.")
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(470, 34)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(132, 13)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "Stage Vacuum Delay (ms):"
        '
        'EndEffectorVacuumDelayTextBox
        '
        Me.EndEffectorVacuumDelayTextBox.Location = New System.Drawing.Point(608, 8)
        Me.EndEffectorVacuumDelayTextBox.Name = "EndEffectorVacuumDelayTextBox"
        Me.EndEffectorVacuumDelayTextBox.Size = New System.Drawing.Size(100, 20)
        Me.EndEffectorVacuumDelayTextBox.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.EndEffectorVacuumDelayTextBox, "The number of millisecons to wait for vacuum to ""settle"" before checking the End " & _
                "Effector vacuum sensor.")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(439, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(163, 13)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "End Effector Vacuum Delay (ms):"
        '
        'MotorsTab
        '
        Me.MotorsTab.Controls.Add(Me.Label60)
        Me.MotorsTab.Controls.Add(Me.Label34)
        Me.MotorsTab.Controls.Add(Me.Label33)
        Me.MotorsTab.Controls.Add(Me.Label27)
        Me.MotorsTab.Controls.Add(Me.Label26)
        Me.MotorsTab.Controls.Add(Me.Label22)
        Me.MotorsTab.Controls.Add(Me.Label12)
        Me.MotorsTab.Controls.Add(Me.Label41)
        Me.MotorsTab.Controls.Add(Me.Label37)
        Me.MotorsTab.Controls.Add(Me.Label71)
        Me.MotorsTab.Controls.Add(Me.Label70)
        Me.MotorsTab.Controls.Add(Me.Label69)
        Me.MotorsTab.Controls.Add(Me.Label68)
        Me.MotorsTab.Controls.Add(Me.SMotorSettings)
        Me.MotorsTab.Controls.Add(Me.FMotorSettings)
        Me.MotorsTab.Controls.Add(Me.UMotorSettings)
        Me.MotorsTab.Controls.Add(Me.TMotorSettings)
        Me.MotorsTab.Controls.Add(Me.RMotorSettings)
        Me.MotorsTab.Controls.Add(Me.ElevatorMotorSettings1)
        Me.MotorsTab.Location = New System.Drawing.Point(4, 22)
        Me.MotorsTab.Name = "MotorsTab"
        Me.MotorsTab.Size = New System.Drawing.Size(772, 515)
        Me.MotorsTab.TabIndex = 2
        Me.MotorsTab.Text = "Motors"
        Me.MotorsTab.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(400, 496)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(369, 13)
        Me.Label60.TabIndex = 36
        Me.Label60.Text = "Changes to these settings require that the handler be rehomed to take effect."
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(189, 172)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(47, 13)
        Me.Label34.TabIndex = 31
        Me.Label34.Text = "Spin (S):"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(3, 172)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(41, 13)
        Me.Label33.TabIndex = 30
        Me.Label33.Text = "Flip (F):"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(561, 3)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(106, 13)
        Me.Label27.TabIndex = 29
        Me.Label27.Text = "Robot Up/Down (U):"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(375, 3)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(85, 13)
        Me.Label26.TabIndex = 28
        Me.Label26.Text = "End Effector (T):"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(189, 3)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(67, 13)
        Me.Label22.TabIndex = 27
        Me.Label22.Text = "Rotation (R):"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 3)
        Me.Label12.Name = "Label12"
    End Sub
End Class
