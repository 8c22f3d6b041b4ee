Partial Class SFSetupForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SFSetupForm))
        '
        'ElevatorLimitCycleComboBox
        '
        Me.ElevatorLimitCycleComboBox.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.ElevatorLimitCycleComboBox.Location = New System.Drawing.Point(100, 151)
        Me.ElevatorLimitCycleComboBox.Name = "ElevatorLimitCycleComboBox"
        Me.ElevatorLimitCycleComboBox.Size = New System.Drawing.Size(94, 21)
        Me.ElevatorLimitCycleComboBox.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.ElevatorLimitCycleComboBox, "Controls the number of limit cycles will be performed.")
        '
        'ElevatorLimitCycleButton
        '
        Me.ElevatorLimitCycleButton.Location = New System.Drawing.Point(6, 149)
        Me.ElevatorLimitCycleButton.Name = "ElevatorLimitCycleButton"
        Me.ElevatorLimitCycleButton.Size = New System.Drawing.Size(88, 23)
        Me.ElevatorLimitCycleButton.TabIndex = 4
        Me.ElevatorLimitCycleButton.Text = "Limit Cycle"
        Me.ToolTip1.SetToolTip(Me.ElevatorLimitCycleButton, "Moves the elevtor up and down 1-15 times.")
        Me.ElevatorLimitCycleButton.UseVisualStyleBackColor = True
        '
        'ElevatorDownButton
        '
        Me.ElevatorDownButton.Location = New System.Drawing.Point(6, 113)
        Me.ElevatorDownButton.Name = "ElevatorDownButton"
        Me.ElevatorDownButton.Size = New System.Drawing.Size(88, 23)
        Me.ElevatorDownButton.TabIndex = 3
        Me.ElevatorDownButton.Text = "Elevator Down"
        Me.ToolTip1.SetToolTip(Me.ElevatorDownButton, "Moves the elevator down into the limit switch.")
        Me.ElevatorDownButton.UseVisualStyleBackColor = True
        '
        'ElevatorStopButton
        '
        Me.ElevatorStopButton.Location = New System.Drawing.Point(6, 84)
        Me.ElevatorStopButton.Name = "ElevatorStopButton"
        Me.ElevatorStopButton.Size = New System.Drawing.Size(88, 23)
        Me.ElevatorStopButton.TabIndex = 2
        Me.ElevatorStopButton.Text = "Elevator Stop"
        Me.ToolTip1.SetToolTip(Me.ElevatorStopButton, "Stops the elevator.")
        Me.ElevatorStopButton.UseVisualStyleBackColor = True
        '
        'ElevatorUpButton
        '
        Me.ElevatorUpButton.Location = New System.Drawing.Point(6, 55)
        Me.ElevatorUpButton.Name = "ElevatorUpButton"
        Me.ElevatorUpButton.Size = New System.Drawing.Size(88, 23)
        Me.ElevatorUpButton.TabIndex = 1
        Me.ElevatorUpButton.Text = "Elevator Up"
        Me.ToolTip1.SetToolTip(Me.ElevatorUpButton, "Moves the elevator up into the limit switch.")
        Me.ElevatorUpButton.UseVisualStyleBackColor = True
        '
        'InitElevatorButton
        '
        Me.InitElevatorButton.Location = New System.Drawing.Point(6, 19)
        Me.InitElevatorButton.Name = "InitElevatorButton"
        Me.InitElevatorButton.Size = New System.Drawing.Size(167, 29)
        Me.InitElevatorButton.TabIndex = 0
        Me.InitElevatorButton.Text = "Initialize and Home Elevator"
        Me.ToolTip1.SetToolTip(Me.InitElevatorButton, "Initializes and homes the cassette elevator. Make sure the end effector is initial" & _
        "ized/retracted to prevent crashes.")
        Me.InitElevatorButton.UseVisualStyleBackColor = True
        '
        'PositionsTab
        '
        Me.PositionsTab.Controls.Add(Me.Label61)
        Me.PositionsTab.Controls.Add(Me.UpDownIncrementTextBox1)
        Me.PositionsTab.Controls.Add(Me.WaferPositionGroupBox)
        Me.PositionsTab.Controls.Add(Me.GroupBox3)
        Me.PositionsTab.Controls.Add(Me.GroupBox2)
        Me.PositionsTab.Controls.Add(Me.GroupBox1)
        Me.PositionsTab.Location = New System.Drawing.Point(4, 22)
        Me.PositionsTab.Name = "PositionsTab"
        Me.PositionsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.PositionsTab.Size = New System.Drawing.Size(772, 515)
        Me.PositionsTab.TabIndex = 0
        Me.PositionsTab.Text = "Positions"
        Me.PositionsTab.UseVisualStyleBackColor = True
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(182, 491)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(158, 13)
        Me.Label61.TabIndex = 20
        Me.Label61.Text = "Increment (for up/down arrows):"
        '
        'UpDownIncrementTextBox1
        '
        Me.UpDownIncrementTextBox1.Location = New System.Drawing.Point(346, 488)
        Me.UpDownIncrementTextBox1.Name = "UpDownIncrementTextBox1"
        Me.UpDownIncrementTextBox1.Size = New System.Drawing.Size(70, 20)
        Me.UpDownIncrementTextBox1.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.UpDownIncrementTextBox1, "Controls the amount that all of the number boxes increment when the arrow keys ar" & _
        "e pressed.")
        '
        'WaferPositionGroupBox
        '
        Me.WaferPositionGroupBox.Controls.Add(Me.InvertedStrokeNumbers)
        Me.WaferPositionGroupBox.Controls.Add(Me.Label45)
        Me.WaferPositionGroupBox.Controls.Add(Me.CassetteSizeLabelTextBox)
        Me.WaferPositionGroupBox.Controls.Add(Me.WaferSpacingNumbers)
        Me.WaferPositionGroupBox.Controls.Add(Me.InvertedWafer1ZNumbers)
        Me.WaferPositionGroupBox.Controls.Add(Me.Wafer1ZNumbers)
        Me.WaferPositionGroupBox.Controls.Add(Me.StrokeNumbers)
        Me.WaferPositionGroupBox.Controls.Add(Me.GroupBox4)
        Me.WaferPositionGroupBox.Controls.Add(Me.Label64)
        Me.WaferPositionGroupBox.Controls.Add(Me.Label65)
        Me.WaferPositionGroupBox.Controls.Add(Me.MoveToWaferGroupBox)
        Me.WaferPositionGroupBox.Controls.Add(Me.Label14)
        Me.WaferPositionGroupBox.Controls.Add(Me.Label16)
        Me.WaferPositionGroupBox.Controls.Add(Me.Label15)
        Me.WaferPositionGroupBox.Location = New System.Drawing.Point(425, 7)
        Me.WaferPositionGroupBox.Name = "WaferPositionGroupBox"
        Me.WaferPositionGroupBox.Size = New System.Drawing.Size(340, 505)
        Me.WaferPositionGroupBox.TabIndex = 9
        Me.WaferPositionGroupBox.TabStop = False
        Me.WaferPositionGroupBox.Text = "Elevator Settings (Cassette Size Specific)"
        '
        'InvertedStrokeNumbers
        '
        Me.InvertedStrokeNumbers.DecimalPlaces = 3
        Me.InvertedStrokeNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.InvertedStrokeNumbers.Location = New System.Drawing.Point(243, 155)
        Me.InvertedStrokeNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.InvertedStrokeNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.InvertedStrokeNumbers.Name = "InvertedStrokeNumbers"
        Me.InvertedStrokeNumbers.Size = New System.Drawing.Size(85, 20)
        Me.InvertedStrokeNumbers.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.InvertedStrokeNumbers, "The distance between the Put position and the Get position, or the distance the e" & _
        "levator moves when the robot picks up a wafer from the cassette. Used when the w" & _
        "afer is upside down.")
        Me.InvertedStrokeNumbers.Visible = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(104, 22)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(103, 13)
        Me.Label45.TabIndex = 22
        Me.Label45.Text = "Cassette Size Label:"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CassetteSizeLabelTextBox
        '
        Me.CassetteSizeLabelTextBox.Location = New System.Drawing.Point(213, 19)
        Me.CassetteSizeLabelTextBox.Name = "CassetteSizeLabelTextBox"
        Me.CassetteSizeLabelTextBox.Size = New System.Drawing.Size(115, 20)
        Me.CassetteSizeLabelTextBox.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.CassetteSizeLabelTextBox, "The string displayed when this wafer size is selected.")
        '
        'WaferSpacingNumbers
        '
        Me.WaferSpacingNumbers.DecimalPlaces = 3
        Me.WaferSpacingNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.WaferSpacingNumbers.Location = New System.Drawing.Point(243, 51)
        Me.WaferSpacingNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.WaferSpacingNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.WaferSpacingNumbers.Name = "WaferSpacingNumbers"
        Me.WaferSpacingNumbers.Size = New System.Drawing.Size(85, 20)
        Me.WaferSpacingNumbers.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.WaferSpacingNumbers, "The spacing between the wafers. A standard 6 inch (150MM) cassette is 4.75," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " and a standard 8" & _
        " inch (200MM) cassette is 6.35." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'InvertedWafer1ZNumbers
        '
        Me.InvertedWafer1ZNumbers.DecimalPlaces = 3
        Me.InvertedWafer1ZNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.InvertedWafer1ZNumbers.Location = New System.Drawing.Point(243, 129)
        Me.InvertedWafer1ZNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.InvertedWafer1ZNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.InvertedWafer1ZNumbers.Name = "InvertedWafer1ZNumbers"
        Me.InvertedWafer1ZNumbers.Size = New System.Drawing.Size(85, 20)
        Me.InvertedWafer1ZNumbers.TabIndex = 56
        Me.ToolTip1.SetToolTip(Me.InvertedWafer1ZNumbers, "The height the elevator should move to to pick up the first wafer when the wafer i" & _
        "s upside-down.")
        Me.InvertedWafer1ZNumbers.Visible = False
        '
        'Wafer1ZNumbers
        '
        Me.Wafer1ZNumbers.DecimalPlaces = 3
        Me.Wafer1ZNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Wafer1ZNumbers.Location = New System.Drawing.Point(243, 77)
        Me.Wafer1ZNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.Wafer1ZNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.Wafer1ZNumbers.Name = "Wafer1ZNumbers"
        Me.Wafer1ZNumbers.Size = New System.Drawing.Size(85, 20)
        Me.Wafer1ZNumbers.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me.Wafer1ZNumbers, "The height the elevator should move to to pick up the first wafer.")
        '
        'StrokeNumbers
        '
        Me.StrokeNumbers.DecimalPlaces = 3
        Me.StrokeNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.StrokeNumbers.Location = New System.Drawing.Point(243, 103)
        Me.StrokeNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.StrokeNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.StrokeNumbers.Name = "StrokeNumbers"
        Me.StrokeNumbers.Size = New System.Drawing.Size(85, 20)
        Me.StrokeNumbers.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.StrokeNumbers, "The distance between the Put position and the Get position, or the distance the e" & _
        "levator moves when the robot picks up a wafer from the cassette.")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.InterpolateEndTNumbers)
        Me.GroupBox4.Controls.Add(Me.InterpolateEndRNumbers)
        Me.GroupBox4.Controls.Add(Me.InterpolateStartTNumbers)
        Me.GroupBox4.Controls.Add(Me.InterpolateStartRNumbers)
        Me.GroupBox4.Controls.Add(Me.MoveCassetteInterpolateEndButton)
        Me.GroupBox4.Controls.Add(Me.MoveCassetteInterpolateStartButton)
        Me.GroupBox4.Controls.Add(Me.InterpolateEnableCheckBox)
        Me.GroupBox4.Controls.Add(Me.InterpolateSlotEndNumberBox)
        Me.GroupBox4.Controls.Add(Me.InterpolateStartSlotNumberBox)
        Me.GroupBox4.Controls.Add(Me.Label58)
        Me.GroupBox4.Controls.Add(Me.Label57)
        Me.GroupBox4.Controls.Add(Me.Label56)
        Me.GroupBox4.Controls.Add(Me.Label54)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 305)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(328, 168)
        Me.GroupBox4.TabIndex = 39
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Cassette Position Interpolation"
        '
        'InterpolateEndTNumbers
        '
        Me.InterpolateEndTNumbers.DecimalPlaces = 3
        Me.InterpolateEndTNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.InterpolateEndTNumbers.Location = New System.Drawing.Point(237, 106)
        Me.InterpolateEndTNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.InterpolateEndTNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.InterpolateEndTNumbers.Name = "InterpolateEndTNumbers"
        Me.InterpolateEndTNumbers.Size = New System.Drawing.Size(85, 20)
        Me.InterpolateEndTNumbers.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.InterpolateEndTNumbers, "This is the correct end effector position for picking or placing a wafer to or fro" & _
        "m the cassette in the end slot, typically slot 25.")
        '
        'InterpolateEndRNumbers
        '
        Me.InterpolateEndRNumbers.DecimalPlaces = 3
        Me.InterpolateEndRNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.InterpolateEndRNumbers.Location = New System.Drawing.Point(237, 79)
        Me.InterpolateEndRNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.InterpolateEndRNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.InterpolateEndRNumbers.Name = "InterpolateEndRNumbers"
        Me.InterpolateEndRNumbers.Size = New System.Drawing.Size(85, 20)
        Me.InterpolateEndRNumbers.TabIndex = 63
        Me.ToolTip1.SetToolTip(Me.InterpolateEndRNumbers, "This is the correct rotation position for picking or placing a wafer to or from th" & _
        "e cassette in the end slot, typically slot 25.")
        '
        'InterpolateStartTNumbers
        '
        Me.InterpolateStartTNumbers.DecimalPlaces = 3
        Me.InterpolateStartTNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.InterpolateStartTNumbers.Location = New System.Drawing.Point(126, 105)
        Me.InterpolateStartTNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.InterpolateStartTNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.InterpolateStartTNumbers.Name = "InterpolateStartTNumbers"
        Me.InterpolateStartTNumbers.Size = New System.Drawing.Size(85, 20)
        Me.InterpolateStartTNumbers.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.InterpolateStartTNumbers, "This is the correct end effector position for picking or placing a wafer to or fro" & _
        "m the cassette in the start slot, typically slot 1.")
        '
        'InterpolateStartRNumbers
        '
        Me.InterpolateStartRNumbers.DecimalPlaces = 3
        Me.InterpolateStartRNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.InterpolateStartRNumbers.Location = New System.Drawing.Point(126, 79)
        Me.InterpolateStartRNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.InterpolateStartRNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.InterpolateStartRNumbers.Name = "InterpolateStartRNumbers"
        Me.InterpolateStartRNumbers.Size = New System.Drawing.Size(85, 20)
        Me.InterpolateStartRNumbers.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.InterpolateStartRNumbers, "This is the correct rotation position for picking or placing a wafer to or from th" & _
        "e cassette in the start slot, typically slot 1.")
        '
        'MoveCassetteInterpolateEndButton
        '
        Me.MoveCassetteInterpolateEndButton.Location = New System.Drawing.Point(223, 131)
        Me.MoveCassetteInterpolateEndButton.Name = "MoveCassetteInterpolateEndButton"
        Me.MoveCassetteInterpolateEndButton.Size = New System.Drawing.Size(99, 29)
        Me.MoveCassetteInterpolateEndButton.TabIndex = 61
        Me.MoveCassetteInterpolateEndButton.Text = "Move to Cassette"
        Me.ToolTip1.SetToolTip(Me.MoveCassetteInterpolateEndButton, "Extends the end effector to the cassette.")
        Me.MoveCassetteInterpolateEndButton.UseVisualStyleBackColor = True
        '
        'MoveCassetteInterpolateStartButton
        '
        Me.MoveCassetteInterpolateStartButton.Location = New System.Drawing.Point(116, 131)
        Me.MoveCassetteInterpolateStartButton.Name = "MoveCassetteInterpolateStartButton"
        Me.MoveCassetteInterpolateStartButton.Size = New System.Drawing.Size(101, 29)
        Me.MoveCassetteInterpolateStartButton.TabIndex = 55
        Me.MoveCassetteInterpolateStartButton.Text = "Move to Cassette"
        Me.ToolTip1.SetToolTip(Me.MoveCassetteInterpolateStartButton, "Extends the end effector to the cassette.")
        Me.MoveCassetteInterpolateStartButton.UseVisualStyleBackColor = True
        '
        'InterpolateEnableCheckBox
        '
        Me.InterpolateEnableCheckBox.AutoSize = True
        Me.InterpolateEnableCheckBox.Location = New System.Drawing.Point(6, 19)
        Me.InterpolateEnableCheckBox.Name = "InterpolateEnableCheckBox"
        Me.InterpolateEnableCheckBox.Size = New System.Drawing.Size(120, 17)
        Me.InterpolateEnableCheckBox.TabIndex = 21
        Me.InterpolateEnableCheckBox.Text = "Enable Interpolation"
        Me.ToolTip1.SetToolTip(Me.InterpolateEnableCheckBox, "Enables the interpolation feature. Overrides tha alternate pick up and drop off p" & _
        "oints.")
        Me.InterpolateEnableCheckBox.UseVisualStyleBackColor = True
        '
        'InterpolateSlotEndNumberBox
        '
        Me.InterpolateSlotEndNumberBox.Location = New System.Drawing.Point(252, 53)
        Me.InterpolateSlotEndNumberBox.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.InterpolateSlotEndNumberBox.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.InterpolateSlotEndNumberBox.Name = "InterpolateSlotEndNumberBox"
        Me.InterpolateSlotEndNumberBox.Size = New System.Drawing.Size(70, 20)
        Me.InterpolateSlotEndNumberBox.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.InterpolateSlotEndNumberBox, "This is the last slot configured, typically slot 25. ")
        '
        'InterpolateStartSlotNumberBox
        '
        Me.InterpolateStartSlotNumberBox.Location = New System.Drawing.Point(126, 53)
        Me.InterpolateStartSlotNumberBox.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.InterpolateStartSlotNumberBox.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.InterpolateStartSlotNumberBox.Name = "InterpolateStartSlotNumberBox"
        Me.InterpolateStartSlotNumberBox.Size = New System.Drawing.Size(70, 20)
        Me.InterpolateStartSlotNumberBox.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.InterpolateStartSlotNumberBox, "This is the first slot configured - typically slot 1.")
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(6, 108)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(107, 13)
        Me.Label58.TabIndex = 44
        Me.Label58.Text = "End Effector (T) (mm)"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(6, 81)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(111, 13)
        Me.Label57.TabIndex = 43
        Me.Label57.Text = "Rotation (R) (degrees)"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(6, 55)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(28, 13)
        Me.Label56.TabIndex = 42
        Me.Label56.Text = "Slot:"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(272, 37)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(29, 13)
        Me.Label54.TabIndex = 41
        Me.Label54.Text = "End:"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(147, 37)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(32, 13)
        Me.Label38.TabIndex = 40
        Me.Label38.Text = "Start:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(99, 132)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(138, 13)
        Me.Label64.TabIndex = 34
        Me.Label64.Text = "Inverted First Wafer Z (mm):"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label64.Visible = False
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(131, 157)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(108, 13)
        Me.Label65.TabIndex = 35
        Me.Label65.Text = "Inverted Stroke (mm):"
        Me.Label65.Visible = False
        '
        'MoveToWaferGroupBox
        '
        Me.MoveToWaferGroupBox.Controls.Add(Me.Label78)
        Me.MoveToWaferGroupBox.Controls.Add(Me.UseInvertedPositionCheckBox)
        Me.MoveToWaferGroupBox.Controls.Add(Me.GetPositionRadioButton)
        Me.MoveToWaferGroupBox.Controls.Add(Me.PutPositionRadioButton)
        Me.MoveToWaferGroupBox.Controls.Add(Me.MoveWaferNumberComboBox)
        Me.MoveToWaferGroupBox.Controls.Add(Me.MoveToWaferTextBox)
        Me.MoveToWaferGroupBox.Controls.Add(Me.MoveToWaferButton)
        Me.MoveToWaferGroupBox.Controls.Add(Me.Label17)
        Me.MoveToWaferGroupBox.Location = New System.Drawing.Point(6, 182)
        Me.MoveToWaferGroupBox.Name = "MoveToWaferGroupBox"
        Me.MoveToWaferGroupBox.Size = New System.Drawing.Size(328, 117)
        Me.MoveToWaferGroupBox.TabIndex = 16
        Me.MoveToWaferGroupBox.TabStop = False
        Me.MoveToWaferGroupBox.Text = "Move to Wafer"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(151, 87)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(80, 13)
        Me.Label78.TabIndex = 59
        Me.Label78.Text = "Target position:"
        '
        'UseInvertedPositionCheckBox
        '
        Me.UseInvertedPositionCheckBox.AutoSize = True
        Me.UseInvertedPositionCheckBox.Location = New System.Drawing.Point(6, 86)
        Me.UseInvertedPositionCheckBox.Name = "UseInvertedPositionCheckBox"
        Me.UseInvertedPositionCheckBox.Size = New System.Drawing.Size(105, 17)
        Me.UseInvertedPositionCheckBox.TabIndex = 58
        Me.UseInvertedPositionCheckBox.Text = "Inverted Position"
        Me.ToolTip1.SetToolTip(Me.UseInvertedPositionCheckBox, "Uses the alternate cassette positions for the rotation and end effector when pick" & _
        "ing a wafer from the cassette.")
        Me.UseInvertedPositionCheckBox.UseVisualStyleBackColor = True
        Me.UseInvertedPositionCheckBox.Visible = False
        '
        'GetPositionRadioButton
        '
        Me.GetPositionRadioButton.AutoSize = True
        Me.GetPositionRadioButton.Location = New System.Drawing.Point(6, 42)
        Me.GetPositionRadioButton.Name = "GetPositionRadioButton"
        Me.GetPositionRadioButton.Size = New System.Drawing.Size(82, 17)
        Me.GetPositionRadioButton.TabIndex = 7
        Me.GetPositionRadioButton.Text = "Get Position"
        Me.ToolTip1.SetToolTip(Me.GetPositionRadioButton, "If checked, uses the Get position when the ""Move to Wafer"" button is clicked. Th" & _
        "is is the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "position of the elevator when the robot is about to pick a wafer out o" & _
        "f the cassette.")
        Me.GetPositionRadioButton.UseVisualStyleBackColor = True
        '
        'PutPositionRadioButton
        '
        Me.PutPositionRadioButton.AutoSize = True
        Me.PutPositionRadioButton.Location = New System.Drawing.Point(6, 19)
        Me.PutPositionRadioButton.Name = "PutPositionRadioButton"
        Me.PutPositionRadioButton.Size = New System.Drawing.Size(81, 17)
        Me.PutPositionRadioButton.TabIndex = 8
        Me.PutPositionRadioButton.Text = "Put Position"
        Me.ToolTip1.SetToolTip(Me.PutPositionRadioButton, "If checked, uses the Put position when the ""Move to Wafer"" button is clicked. Thi" & _
        "s is the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "position of the elevator when the robot is holding a wafer and about to" & _
        " place it in the cassette.")
        Me.PutPositionRadioButton.UseVisualStyleBackColor = True
        '
        'MoveWaferNumberComboBox
        '
        Me.MoveWaferNumberComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MoveWaferNumberComboBox.FormattingEnabled = True
        Me.MoveWaferNumberComboBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MoveWaferNumberComboBox.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25"})
        Me.MoveWaferNumberComboBox.Location = New System.Drawing.Point(237, 19)
        Me.MoveWaferNumberComboBox.MaxDropDownItems = 25
        Me.MoveWaferNumberComboBox.Name = "MoveWaferNumberComboBox"
        Me.MoveWaferNumberComboBox.Size = New System.Drawing.Size(70, 21)
        Me.MoveWaferNumberComboBox.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.MoveWaferNumberComboBox, "The slot number to move to when the ""Move to Wafer"" button is clicked.")
        '
        'MoveToWaferTextBox
        '
        Me.MoveToWaferTextBox.Enabled = False
        Me.MoveToWaferTextBox.Location = New System.Drawing.Point(237, 84)
        Me.MoveToWaferTextBox.Name = "MoveToWaferTextBox"
        Me.MoveToWaferTextBox.Size = New System.Drawing.Size(70, 20)
        Me.MoveToWaferTextBox.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.MoveToWaferTextBox, "The position the elevator will move to when the ""Move to Wafer"" button is pressed" & _
        ".")
        '
        'MoveToWaferButton
        '
        Me.MoveToWaferButton.Location = New System.Drawing.Point(185, 48)
        Me.MoveToWaferButton.Name = "MoveToWaferButton"
        Me.MoveToWaferButton.Size = New System.Drawing.Size(137, 30)
        Me.MoveToWaferButton.TabIndex = 6
        Me.MoveToWaferButton.Text = "Move to Wafer"
        Me.ToolTip1.SetToolTip(Me.MoveToWaferButton, "Moves the elevator to the specified slot and position.")
        Me.MoveToWaferButton.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(185, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Wafer #"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(147, 79)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 13)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Wafer #1 Z (mm):"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(131, 53)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(106, 13)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Wafer Spacing (mm):"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(171, 105)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 13)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Stroke (mm):"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label36)
        Me.GroupBox3.Controls.Add(Me.MacroPosUNumbers)
        Me.GroupBox3.Controls.Add(Me.MoveMacroUButton)
        Me.GroupBox3.Controls.Add(Me.UpPosZNumbers)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.DownPosZNumbers)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.MoveDownZButton)
        Me.GroupBox3.Controls.Add(Me.MoveUpZButton)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 358)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(412, 122)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Up Down (U)"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(159, 97)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(105, 13)
        Me.Label36.TabIndex = 50
        Me.Label36.Text = "Macro Position (mm):"
        '
        'MacroPosUNumbers
        '
        Me.MacroPosUNumbers.DecimalPlaces = 3
        Me.MacroPosUNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MacroPosUNumbers.Location = New System.Drawing.Point(289, 95)
        Me.MacroPosUNumbers.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.MacroPosUNumbers.Name = "MacroPosUNumbers"
        Me.MacroPosUNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MacroPosUNumbers.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.MacroPosUNumbers, resources.GetString("MacroPosUNumbers.ToolTip"))
        '
        'MoveMacroUButton
        '
        Me.MoveMacroUButton.Location = New System.Drawing.Point(6, 89)
        Me.MoveMacroUButton.Name = "MoveMacroUButton"
        Me.MoveMacroUButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveMacroUButton.TabIndex = 49
        Me.MoveMacroUButton.Text = "Move Macro"
        Me.ToolTip1.SetToolTip(Me.MoveMacroUButton, "Moves the robot partway down. This position is only used when getting a wafer fro" & _
        "m the macro, to ensure that the wafer pusher bar keeps the wafer from protruding" & _
        ".")
        Me.MoveMacroUButton.UseVisualStyleBackColor = True
        '
        'UpPosZNumbers
        '
        Me.UpPosZNumbers.DecimalPlaces = 3
        Me.UpPosZNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.UpPosZNumbers.Location = New System.Drawing.Point(289, 25)
        Me.UpPosZNumbers.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.UpPosZNumbers.Name = "UpPosZNumbers"
        Me.UpPosZNumbers.Size = New System.Drawing.Size(85, 20)
        Me.UpPosZNumbers.TabIndex = 48
        Me.ToolTip1.SetToolTip(Me.UpPosZNumbers, resources.GetString("UpPosZNumbers.ToolTip"))
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(161, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Down Position (mm):"
        '
        'DownPosZNumbers
        '
        Me.DownPosZNumbers.DecimalPlaces = 3
        Me.DownPosZNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.DownPosZNumbers.Location = New System.Drawing.Point(289, 60)
        Me.DownPosZNumbers.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.DownPosZNumbers.Name = "DownPosZNumbers"
        Me.DownPosZNumbers.Size = New System.Drawing.Size(85, 20)
        Me.DownPosZNumbers.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.DownPosZNumbers, resources.GetString("DownPosZNumbers.ToolTip"))
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(175, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Up Position (mm):"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MoveDownZButton
        '
        Me.MoveDownZButton.Location = New System.Drawing.Point(6, 54)
        Me.MoveDownZButton.Name = "MoveDownZButton"
        Me.MoveDownZButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveDownZButton.TabIndex = 1
        Me.MoveDownZButton.Text = "Move Down"
        Me.ToolTip1.SetToolTip(Me.MoveDownZButton, "Moves the robot Down. Not available when the robot is pointing at the cassette.")
        Me.MoveDownZButton.UseVisualStyleBackColor = True
        '
        'MoveUpZButton
        '
        Me.MoveUpZButton.Location = New System.Drawing.Point(6, 19)
        Me.MoveUpZButton.Name = "MoveUpZButton"
        Me.MoveUpZButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveUpZButton.TabIndex = 0
        Me.MoveUpZButton.Text = "Move Up"
        Me.ToolTip1.SetToolTip(Me.MoveUpZButton, "Moves the robot Up. Not available when the robot is pointing at the cassette.")
        Me.MoveUpZButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RetractPosTNumbers)
        Me.GroupBox2.Controls.Add(Me.MacroPosTNumbers)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.CassettePosTNumbers)
        Me.GroupBox2.Controls.Add(Me.MoveMacroTButton)
        Me.GroupBox2.Controls.Add(Me.StagePosTNumbers)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.MotorEnabledCheckBox)
        Me.GroupBox2.Controls.Add(Me.RetractTButton)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.MoveCassetteTButton)
        Me.GroupBox2.Controls.Add(Me.MoveStageTButton)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 174)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(412, 178)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "End Effector (T)"
        '
        'RetractPosTNumbers
        '
        Me.RetractPosTNumbers.DecimalPlaces = 3
        Me.RetractPosTNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.RetractPosTNumbers.Location = New System.Drawing.Point(289, 130)
        Me.RetractPosTNumbers.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.RetractPosTNumbers.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.RetractPosTNumbers.Name = "RetractPosTNumbers"
        Me.RetractPosTNumbers.Size = New System.Drawing.Size(85, 20)
        Me.RetractPosTNumbers.TabIndex = 49
        Me.ToolTip1.SetToolTip(Me.RetractPosTNumbers, resources.GetString("RetractPosTNumbers.ToolTip"))
        '
        'MacroPosTNumbers
        '
        Me.MacroPosTNumbers.DecimalPlaces = 3
        Me.MacroPosTNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MacroPosTNumbers.Location = New System.Drawing.Point(289, 95)
        Me.MacroPosTNumbers.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.MacroPosTNumbers.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.MacroPosTNumbers.Name = "MacroPosTNumbers"
        Me.MacroPosTNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MacroPosTNumbers.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.MacroPosTNumbers, resources.GetString("MacroPosTNumbers.ToolTip"))
        Me.MacroPosTNumbers.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(159, 97)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(105, 13)
        Me.Label29.TabIndex = 11
        Me.Label29.Text = "Macro Position (mm):"
        '
        'CassettePosTNumbers
        '
        Me.CassettePosTNumbers.DecimalPlaces = 3
        Me.CassettePosTNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.CassettePosTNumbers.Location = New System.Drawing.Point(289, 60)
        Me.CassettePosTNumbers.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.CassettePosTNumbers.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.CassettePosTNumbers.Name = "CassettePosTNumbers"
        Me.CassettePosTNumbers.Size = New System.Drawing.Size(85, 20)
        Me.CassettePosTNumbers.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me.CassettePosTNumbers, resources.GetString("CassettePosTNumbers.ToolTip"))
        Me.CassettePosTNumbers.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'MoveMacroTButton
        '
        Me.MoveMacroTButton.Location = New System.Drawing.Point(6, 89)
        Me.MoveMacroTButton.Name = "MoveMacroTButton"
        Me.MoveMacroTButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveMacroTButton.TabIndex = 10
        Me.MoveMacroTButton.Text = "Move to Macro"
        Me.ToolTip1.SetToolTip(Me.MoveMacroTButton, "Extends the end effector to the macro inspection station.")
        Me.MoveMacroTButton.UseVisualStyleBackColor = True
        '
        'StagePosTNumbers
        '
        Me.StagePosTNumbers.DecimalPlaces = 3
        Me.StagePosTNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.StagePosTNumbers.Location = New System.Drawing.Point(289, 25)
        Me.StagePosTNumbers.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.StagePosTNumbers.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.StagePosTNumbers.Name = "StagePosTNumbers"
        Me.StagePosTNumbers.Size = New System.Drawing.Size(85, 20)
        Me.StagePosTNumbers.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.StagePosTNumbers, resources.GetString("StagePosTNumbers.ToolTip"))
        Me.StagePosTNumbers.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(154, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Retract Position (mm):"
        '
        'MotorEnabledCheckBox
        '
        Me.MotorEnabledCheckBox.AutoSize = True
        Me.MotorEnabledCheckBox.Location = New System.Drawing.Point(15, 155)
        Me.MotorEnabledCheckBox.Name = "MotorEnabledCheckBox"
        Me.MotorEnabledCheckBox.Size = New System.Drawing.Size(95, 17)
        Me.MotorEnabledCheckBox.TabIndex = 7
        Me.MotorEnabledCheckBox.Text = "Motor Enabled"
        Me.MotorEnabledCheckBox.UseVisualStyleBackColor = True
        '
        'RetractTButton
        '
        Me.RetractTButton.Location = New System.Drawing.Point(6, 124)
        Me.RetractTButton.Name = "RetractTButton"
        Me.RetractTButton.Size = New System.Drawing.Size(115, 29)
        Me.RetractTButton.TabIndex = 6
        Me.RetractTButton.Text = "Retract"
        Me.ToolTip1.SetToolTip(Me.RetractTButton, "Retracts the end effector.")
        Me.RetractTButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(148, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Cassette Position (mm):"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(161, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Stage Position (mm):"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MoveCassetteTButton
        '
        Me.MoveCassetteTButton.Location = New System.Drawing.Point(6, 54)
        Me.MoveCassetteTButton.Name = "MoveCassetteTButton"
        Me.MoveCassetteTButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveCassetteTButton.TabIndex = 1
        Me.MoveCassetteTButton.Text = "Move to Cassette"
        Me.ToolTip1.SetToolTip(Me.MoveCassetteTButton, "Extends the end effector to the cassette.")
        Me.MoveCassetteTButton.UseVisualStyleBackColor = True
        '
        'MoveStageTButton
        '
        Me.MoveStageTButton.Location = New System.Drawing.Point(6, 19)
        Me.MoveStageTButton.Name = "MoveStageTButton"
        Me.MoveStageTButton.Size = New System.Drawing.Size(115, 29)
        Me.MoveStageTButton.TabIndex = 0
        Me.MoveStageTButton.Text = "Move to Stage"
        Me.ToolTip1.SetToolTip(Me.MoveStageTButton, "Extends the end effector to the stage.")
        Me.MoveStageTButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.MapPosRNumbers)
        Me.GroupBox1.Controls.Add(Me.MacroPosRNumbers)
        Me.GroupBox1.Controls.Add(Me.StagePosRNumbers)
        Me.GroupBox1.Controls.Add(Me.CassettePosRNumbers)
        Me.GroupBox1.Controls.Add(Me.MapPositionLabel)
        Me.GroupBox1.Controls.Add(Me.MoveMapRButton)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.MoveMacroRButton)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.MoveCassetteRButton)
        Me.GroupBox1.Controls.Add(Me.MoveStageRButton)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(412, 161)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Rotation (R)"
        '
        'MapPosRNumbers
        '
        Me.MapPosRNumbers.DecimalPlaces = 3
        Me.MapPosRNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MapPosRNumbers.Location = New System.Drawing.Point(289, 130)
        Me.MapPosRNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.MapPosRNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MapPosRNumbers.Name = "MapPosRNumbers"
        Me.MapPosRNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MapPosRNumbers.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.MapPosRNumbers, "This is the number of degrees from the home switch the robot should rotate to rea" & _
        "ch the mapping position." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Increasing this number rotates the robot furth" & _
        "er in the clockwise direction." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'MacroPosRNumbers
        '
        Me.MacroPosRNumbers.DecimalPlaces = 3
        Me.MacroPosRNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MacroPosRNumbers.Location = New System.Drawing.Point(289, 95)
        Me.MacroPosRNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.MacroPosRNumbers.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MacroPosRNumbers.Name = "MacroPosRNumbers"
        Me.MacroPosRNumbers.Size = New System.Drawing.Size(85, 20)
        Me.MacroPosRNumbers.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.MacroPosRNumbers, "This is the number of degrees from the home switch the robot should rotate to rea" & _
        "ch the macro position." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Increasing this number rotates the robot further " & _
        "in the clockwise direction.")
        '
        'StagePosRNumbers
        '
        Me.StagePosRNumbers.DecimalPlaces = 3
        Me.StagePosRNumbers.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.StagePosRNumbers.Location = New System.Drawing.Point(289, 25)
        Me.StagePosRNumbers.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
    End Sub
End Class
