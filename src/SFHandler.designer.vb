Partial Class SFHandler
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SFHandler))
        Me.ShowSetupButton = New System.Windows.Forms.Button()
        Me.SelectedSlot24 = New System.Windows.Forms.CheckBox()
        Me.UserActionLabel = New System.Windows.Forms.Label()
        Me.MessageDetailLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.SelectedSlot23 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot25 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot22 = New System.Windows.Forms.CheckBox()
        Me.AbortCancelButton = New System.Windows.Forms.Button()
        Me.DeleteRecipeButton = New System.Windows.Forms.Button()
        Me.RetryButton = New System.Windows.Forms.Button()
        Me.AddRecipeButton = New System.Windows.Forms.Button()
        Me.RecipeListBox = New System.Windows.Forms.ListBox()
        Me.SlotColorLegendGroupBox = New System.Windows.Forms.GroupBox()
        Me.OnMacroSlotColorLabel = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.OnStageSlotColorLabel = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.StageOnlySlotColorLabel = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.MacroOnlySlotColorLabel = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SelectedSlotColorLabel = New System.Windows.Forms.Label()
        Me.ErrorSlotColorLabel = New System.Windows.Forms.Label()
        Me.CompletedSlotColorLabel = New System.Windows.Forms.Label()
        Me.InProcessSlotColorLabel = New System.Windows.Forms.Label()
        Me.SkippedSlotColorLabel = New System.Windows.Forms.Label()
        Me.VacantSlotColorLabel = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HomeHandlerButton = New System.Windows.Forms.Button()
        Me.IgnoreButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.SelectedSlotsGroupBox = New System.Windows.Forms.GroupBox()
        Me.SaveRecipieChangesButton = New System.Windows.Forms.Button()
        Me.SelectedSlot19 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot20 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot21 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot16 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot17 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot18 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot13 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot14 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot15 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot10 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot11 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot12 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot7 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot8 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot9 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot4 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot5 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot6 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot3 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot2 = New System.Windows.Forms.CheckBox()
        Me.SelectedSlot1 = New System.Windows.Forms.CheckBox()
        Me.ShowHelpButton = New System.Windows.Forms.Button()
        Me.DisableStageVacuum = New System.Windows.Forms.CheckBox()
        Me.VersionNumberLabel = New System.Windows.Forms.Label()
        Me.CassetteSizeLabel = New System.Windows.Forms.Label()
        Me.LogOutButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.StartCassetteButton = New System.Windows.Forms.Button()
        Me.ResetCassetteButton = New System.Windows.Forms.Button()
        Me.PauseButton = New System.Windows.Forms.Button()
        Me.MapCassetteButton = New System.Windows.Forms.Button()
        Me.AutoRestartCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReleaseVacuumButton = New System.Windows.Forms.Button()
        Me.LoaderControlGroupBox = New System.Windows.Forms.GroupBox()
        Me.MapCassetteCheckBox = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DebugClickThingsTimer = New System.Windows.Forms.Timer(Me.components)
        Me.NextMacroInspectionStageButton = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ViewCheckboxGridButton = New System.Windows.Forms.Button()
        Me.WaferSizeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RobotStatusLabel = New System.Windows.Forms.Label()
        Me.ContinuousModeLabel = New System.Windows.Forms.Label()
        Me.SlotColorLegendGroupBox.SuspendLayout()
        Me.SelectedSlotsGroupBox.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.LoaderControlGroupBox.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShowSetupButton
        '
        Me.ShowSetupButton.Location = New System.Drawing.Point(695, 420)
        Me.ShowSetupButton.Name = "ShowSetupButton"
        Me.ShowSetupButton.Size = New System.Drawing.Size(121, 23)
        Me.ShowSetupButton.TabIndex = 35
        Me.ShowSetupButton.Text = "Setup"
        Me.ToolTip1.SetToolTip(Me.ShowSetupButton, "Displays the setup panel, which allows for the positions and speeds of the handle" & _
        "r to be changed.")
        Me.ShowSetupButton.UseVisualStyleBackColor = True
        '
        'SelectedSlot24
        '
        Me.SelectedSlot24.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot24.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot24.Location = New System.Drawing.Point(144, 337)
        Me.SelectedSlot24.Name = "SelectedSlot24"
        Me.SelectedSlot24.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot24.TabIndex = 21
        Me.SelectedSlot24.Text = "24"
        Me.SelectedSlot24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot24, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot24.UseVisualStyleBackColor = True
        '
        'UserActionLabel
        '
        Me.UserActionLabel.AutoSize = True
        Me.UserActionLabel.ForeColor = System.Drawing.Color.Red
        Me.UserActionLabel.Location = New System.Drawing.Point(294, 117)
        Me.UserActionLabel.MaximumSize = New System.Drawing.Size(380, 120)
        Me.UserActionLabel.Name = "UserActionLabel"
        Me.UserActionLabel.Size = New System.Drawing.Size(39, 13)
        Me.UserActionLabel.TabIndex = 40
        Me.UserActionLabel.Text = "Label1"
        Me.UserActionLabel.Visible = False
        '
        'MessageDetailLabel
        '
        Me.MessageDetailLabel.AutoSize = True
        Me.MessageDetailLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageDetailLabel.Location = New System.Drawing.Point(264, 41)
        Me.MessageDetailLabel.Name = "MessageDetailLabel"
        Me.MessageDetailLabel.Size = New System.Drawing.Size(51, 17)
        Me.MessageDetailLabel.TabIndex = 39
        Me.MessageDetailLabel.Text = "Label1"
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.Location = New System.Drawing.Point(264, 12)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(66, 24)
        Me.MessageLabel.TabIndex = 38
        Me.MessageLabel.Text = "Label1"
        '
        'NoButton
        '
        Me.NoButton.Location = New System.Drawing.Point(453, 266)
        Me.NoButton.Name = "NoButton"
        Me.NoButton.Size = New System.Drawing.Size(75, 23)
        Me.NoButton.TabIndex = 37
        Me.NoButton.Text = "No"
        Me.NoButton.UseVisualStyleBackColor = True
        Me.NoButton.Visible = False
        '
        'YesButton
        '
        Me.YesButton.Location = New System.Drawing.Point(372, 266)
        Me.YesButton.Name = "YesButton"
        Me.YesButton.Size = New System.Drawing.Size(75, 23)
        Me.YesButton.TabIndex = 36
        Me.YesButton.Text = "Yes"
        Me.YesButton.UseVisualStyleBackColor = True
        Me.YesButton.Visible = False
        '
        'SelectedSlot23
        '
        Me.SelectedSlot23.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot23.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot23.Location = New System.Drawing.Point(98, 337)
        Me.SelectedSlot23.Name = "SelectedSlot23"
        Me.SelectedSlot23.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot23.TabIndex = 22
        Me.SelectedSlot23.Text = "23"
        Me.SelectedSlot23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot23, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot23.UseVisualStyleBackColor = True
        '
        'SelectedSlot25
        '
        Me.SelectedSlot25.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot25.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot25.Location = New System.Drawing.Point(190, 337)
        Me.SelectedSlot25.Name = "SelectedSlot25"
        Me.SelectedSlot25.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot25.TabIndex = 24
        Me.SelectedSlot25.Text = "25"
        Me.SelectedSlot25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot25, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot25.UseVisualStyleBackColor = True
        '
        'SelectedSlot22
        '
        Me.SelectedSlot22.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot22.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot22.Location = New System.Drawing.Point(52, 337)
        Me.SelectedSlot22.Name = "SelectedSlot22"
        Me.SelectedSlot22.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot22.TabIndex = 23
        Me.SelectedSlot22.Text = "22"
        Me.SelectedSlot22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot22, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot22.UseVisualStyleBackColor = True
        '
        'AbortCancelButton
        '
        Me.AbortCancelButton.Location = New System.Drawing.Point(491, 241)
        Me.AbortCancelButton.Name = "AbortCancelButton"
        Me.AbortCancelButton.Size = New System.Drawing.Size(75, 23)
        Me.AbortCancelButton.TabIndex = 34
        Me.AbortCancelButton.Text = "Cancel"
        Me.AbortCancelButton.UseVisualStyleBackColor = True
        Me.AbortCancelButton.Visible = False
        '
        'DeleteRecipeButton
        '
        Me.DeleteRecipeButton.Location = New System.Drawing.Point(155, 199)
        Me.DeleteRecipeButton.Name = "DeleteRecipeButton"
        Me.DeleteRecipeButton.Size = New System.Drawing.Size(75, 23)
        Me.DeleteRecipeButton.TabIndex = 57
        Me.DeleteRecipeButton.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.DeleteRecipeButton, "Deletes the currently selected recipe. Deleting all recipes will cause default re" & _
        "cipies to be created if the software is restarted.")
        Me.DeleteRecipeButton.UseVisualStyleBackColor = True
        '
        'RetryButton
        '
        Me.RetryButton.Location = New System.Drawing.Point(410, 241)
        Me.RetryButton.Name = "RetryButton"
        Me.RetryButton.Size = New System.Drawing.Size(75, 23)
        Me.RetryButton.TabIndex = 33
        Me.RetryButton.Text = "Retry"
        Me.RetryButton.UseVisualStyleBackColor = True
        Me.RetryButton.Visible = False
        '
        'AddRecipeButton
        '
        Me.AddRecipeButton.Location = New System.Drawing.Point(7, 199)
        Me.AddRecipeButton.Name = "AddRecipeButton"
        Me.AddRecipeButton.Size = New System.Drawing.Size(75, 23)
        Me.AddRecipeButton.TabIndex = 56
        Me.AddRecipeButton.Text = "Add..."
        Me.ToolTip1.SetToolTip(Me.AddRecipeButton, "Creates a new recipe from the current set of selected wafer operations.")
        Me.AddRecipeButton.UseVisualStyleBackColor = True
        '
        'RecipeListBox
        '
        Me.RecipeListBox.FormattingEnabled = True
        Me.RecipeListBox.Location = New System.Drawing.Point(7, 20)
        Me.RecipeListBox.Name = "RecipeListBox"
        Me.RecipeListBox.ScrollAlwaysVisible = True
        Me.RecipeListBox.Size = New System.Drawing.Size(223, 173)
        Me.RecipeListBox.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.RecipeListBox, "Displays the list of available recipes. A recipe is a set of wafers to be inspect" & _
        "ed.")
        '
        'SlotColorLegendGroupBox
        '
        Me.SlotColorLegendGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.SlotColorLegendGroupBox.Controls.Add(Me.OnMacroSlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label12)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.OnStageSlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label14)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.StageOnlySlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label10)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.MacroOnlySlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label8)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.SelectedSlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.ErrorSlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.CompletedSlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.InProcessSlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.SkippedSlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.VacantSlotColorLabel)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label7)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label6)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label5)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label4)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label3)
        Me.SlotColorLegendGroupBox.Controls.Add(Me.Label2)
        Me.SlotColorLegendGroupBox.Location = New System.Drawing.Point(6, 226)
        Me.SlotColorLegendGroupBox.Name = "SlotColorLegendGroupBox"
        Me.SlotColorLegendGroupBox.Size = New System.Drawing.Size(224, 105)
        Me.SlotColorLegendGroupBox.TabIndex = 54
        Me.SlotColorLegendGroupBox.TabStop = False
        Me.SlotColorLegendGroupBox.Text = "Legend"
        '
        'OnMacroSlotColorLabel
        '
        Me.OnMacroSlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.OnMacroSlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OnMacroSlotColorLabel.Location = New System.Drawing.Point(117, 55)
        Me.OnMacroSlotColorLabel.Name = "OnMacroSlotColorLabel"
        Me.OnMacroSlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.OnMacroSlotColorLabel.TabIndex = 74
        Me.OnMacroSlotColorLabel.Text = "       "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(163, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 13)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "On Macro"
        '
        'OnStageSlotColorLabel
        '
        Me.OnStageSlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.OnStageSlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OnStageSlotColorLabel.Location = New System.Drawing.Point(117, 38)
        Me.OnStageSlotColorLabel.Name = "OnStageSlotColorLabel"
        Me.OnStageSlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.OnStageSlotColorLabel.TabIndex = 72
        Me.OnStageSlotColorLabel.Text = "       "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(163, 33)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(52, 13)
        Me.Label14.TabIndex = 71
        Me.Label14.Text = "On Stage"
        '
        'StageOnlySlotColorLabel
        '
        Me.StageOnlySlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.StageOnlySlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StageOnlySlotColorLabel.Location = New System.Drawing.Point(6, 55)
        Me.StageOnlySlotColorLabel.Name = "StageOnlySlotColorLabel"
        Me.StageOnlySlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.StageOnlySlotColorLabel.TabIndex = 70
        Me.StageOnlySlotColorLabel.Text = "       "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(52, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "Stage Only"
        '
        'MacroOnlySlotColorLabel
        '
        Me.MacroOnlySlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.MacroOnlySlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MacroOnlySlotColorLabel.Location = New System.Drawing.Point(6, 38)
        Me.MacroOnlySlotColorLabel.Name = "MacroOnlySlotColorLabel"
        Me.MacroOnlySlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.MacroOnlySlotColorLabel.TabIndex = 68
        Me.MacroOnlySlotColorLabel.Text = "       "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(52, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 67
        Me.Label8.Text = "Macro Only"
        '
        'SelectedSlotColorLabel
        '
        Me.SelectedSlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.SelectedSlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlotColorLabel.Location = New System.Drawing.Point(6, 21)
        Me.SelectedSlotColorLabel.Name = "SelectedSlotColorLabel"
        Me.SelectedSlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.SelectedSlotColorLabel.TabIndex = 55
        Me.SelectedSlotColorLabel.Text = "       "
        '
        'ErrorSlotColorLabel
        '
        Me.ErrorSlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.ErrorSlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorSlotColorLabel.Location = New System.Drawing.Point(117, 89)
        Me.ErrorSlotColorLabel.Name = "ErrorSlotColorLabel"
        Me.ErrorSlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.ErrorSlotColorLabel.TabIndex = 66
        Me.ErrorSlotColorLabel.Text = "       "
        '
        'CompletedSlotColorLabel
        '
        Me.CompletedSlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.CompletedSlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompletedSlotColorLabel.Location = New System.Drawing.Point(117, 72)
        Me.CompletedSlotColorLabel.Name = "CompletedSlotColorLabel"
        Me.CompletedSlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.CompletedSlotColorLabel.TabIndex = 65
        Me.CompletedSlotColorLabel.Text = "       "
        '
        'InProcessSlotColorLabel
        '
        Me.InProcessSlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.InProcessSlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InProcessSlotColorLabel.Location = New System.Drawing.Point(117, 21)
        Me.InProcessSlotColorLabel.Name = "InProcessSlotColorLabel"
        Me.InProcessSlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.InProcessSlotColorLabel.TabIndex = 64
        Me.InProcessSlotColorLabel.Text = "       "
        '
        'SkippedSlotColorLabel
        '
        Me.SkippedSlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.SkippedSlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SkippedSlotColorLabel.Location = New System.Drawing.Point(6, 89)
        Me.SkippedSlotColorLabel.Name = "SkippedSlotColorLabel"
        Me.SkippedSlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.SkippedSlotColorLabel.TabIndex = 63
        Me.SkippedSlotColorLabel.Text = "       "
        '
        'VacantSlotColorLabel
        '
        Me.VacantSlotColorLabel.BackColor = System.Drawing.Color.Black
        Me.VacantSlotColorLabel.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VacantSlotColorLabel.Location = New System.Drawing.Point(6, 72)
        Me.VacantSlotColorLabel.Name = "VacantSlotColorLabel"
        Me.VacantSlotColorLabel.Size = New System.Drawing.Size(40, 8)
        Me.VacantSlotColorLabel.TabIndex = 62
        Me.VacantSlotColorLabel.Text = "       "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(163, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Error"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(163, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "Completed"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(163, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "In Process"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(52, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "Skipped"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(52, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Don't Run"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Selected"
        '
        'HomeHandlerButton
        '
        Me.HomeHandlerButton.Location = New System.Drawing.Point(6, 19)
        Me.HomeHandlerButton.Name = "HomeHandlerButton"
        Me.HomeHandlerButton.Size = New System.Drawing.Size(121, 23)
        Me.HomeHandlerButton.TabIndex = 6
        Me.HomeHandlerButton.Text = "Re-home Handler"
        Me.ToolTip1.SetToolTip(Me.HomeHandlerButton, "Re-initializes and re-homes the handler.")
        Me.HomeHandlerButton.UseVisualStyleBackColor = True
        '
        'IgnoreButton
        '
        Me.IgnoreButton.Location = New System.Drawing.Point(329, 241)
        Me.IgnoreButton.Name = "IgnoreButton"
        Me.IgnoreButton.Size = New System.Drawing.Size(75, 23)
        Me.IgnoreButton.TabIndex = 32
        Me.IgnoreButton.Text = "Ignore"
        Me.IgnoreButton.UseVisualStyleBackColor = True
        Me.IgnoreButton.Visible = False
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(6, 48)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(121, 23)
        Me.ExitButton.TabIndex = 5
        Me.ExitButton.Text = "Exit Program"
        Me.ToolTip1.SetToolTip(Me.ExitButton, "Closes the program. The system will attempt to return wafers to the cassette befo" & _
        "re the program closes.")
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'SelectedSlotsGroupBox
        '
        Me.SelectedSlotsGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SaveRecipieChangesButton)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.DeleteRecipeButton)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.AddRecipeButton)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.RecipeListBox)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SlotColorLegendGroupBox)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot25)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot22)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot23)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot24)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot19)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot20)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot21)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot16)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot17)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot18)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot13)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot14)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot15)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot10)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot11)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot12)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot7)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot8)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot9)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot4)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot5)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot6)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot3)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot2)
        Me.SelectedSlotsGroupBox.Controls.Add(Me.SelectedSlot1)
        Me.SelectedSlotsGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.SelectedSlotsGroupBox.Name = "SelectedSlotsGroupBox"
        Me.SelectedSlotsGroupBox.Size = New System.Drawing.Size(236, 537)
        Me.SelectedSlotsGroupBox.TabIndex = 29
        Me.SelectedSlotsGroupBox.TabStop = False
        Me.SelectedSlotsGroupBox.Text = "Cassette Slot Selection"
        '
        'SaveRecipieChangesButton
        '
        Me.SaveRecipieChangesButton.Location = New System.Drawing.Point(88, 199)
        Me.SaveRecipieChangesButton.Name = "SaveRecipieChangesButton"
        Me.SaveRecipieChangesButton.Size = New System.Drawing.Size(61, 23)
        Me.SaveRecipieChangesButton.TabIndex = 59
        Me.SaveRecipieChangesButton.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.SaveRecipieChangesButton, "Saves the currently selected wafer operations as the currently selected recipe.")
        Me.SaveRecipieChangesButton.UseVisualStyleBackColor = True
        '
        'SelectedSlot19
        '
        Me.SelectedSlot19.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot19.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot19.Location = New System.Drawing.Point(144, 377)
        Me.SelectedSlot19.Name = "SelectedSlot19"
        Me.SelectedSlot19.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot19.TabIndex = 20
        Me.SelectedSlot19.Text = "19"
        Me.SelectedSlot19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot19, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot19.UseVisualStyleBackColor = True
        '
        'SelectedSlot20
        '
        Me.SelectedSlot20.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot20.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot20.Location = New System.Drawing.Point(190, 377)
        Me.SelectedSlot20.Name = "SelectedSlot20"
        Me.SelectedSlot20.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot20.TabIndex = 19
        Me.SelectedSlot20.Text = "20"
        Me.SelectedSlot20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot20, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot20.UseVisualStyleBackColor = True
        '
        'SelectedSlot21
        '
        Me.SelectedSlot21.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot21.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot21.Location = New System.Drawing.Point(6, 337)
        Me.SelectedSlot21.Name = "SelectedSlot21"
        Me.SelectedSlot21.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot21.TabIndex = 18
        Me.SelectedSlot21.Text = "21"
        Me.SelectedSlot21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot21, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot21.UseVisualStyleBackColor = True
        '
        'SelectedSlot16
        '
        Me.SelectedSlot16.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot16.Location = New System.Drawing.Point(6, 377)
        Me.SelectedSlot16.Name = "SelectedSlot16"
        Me.SelectedSlot16.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot16.TabIndex = 17
        Me.SelectedSlot16.Text = "16"
        Me.SelectedSlot16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot16, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot16.UseVisualStyleBackColor = True
        '
        'SelectedSlot17
        '
        Me.SelectedSlot17.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot17.Location = New System.Drawing.Point(52, 377)
        Me.SelectedSlot17.Name = "SelectedSlot17"
        Me.SelectedSlot17.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot17.TabIndex = 16
        Me.SelectedSlot17.Text = "17"
        Me.SelectedSlot17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot17, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot17.UseVisualStyleBackColor = True
        '
        'SelectedSlot18
        '
        Me.SelectedSlot18.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot18.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot18.Location = New System.Drawing.Point(98, 377)
        Me.SelectedSlot18.Name = "SelectedSlot18"
        Me.SelectedSlot18.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot18.TabIndex = 15
        Me.SelectedSlot18.Text = "18"
        Me.SelectedSlot18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot18, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot18.UseVisualStyleBackColor = True
        '
        'SelectedSlot13
        '
        Me.SelectedSlot13.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot13.Location = New System.Drawing.Point(98, 417)
        Me.SelectedSlot13.Name = "SelectedSlot13"
        Me.SelectedSlot13.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot13.TabIndex = 14
        Me.SelectedSlot13.Text = "13"
        Me.SelectedSlot13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot13, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot13.UseVisualStyleBackColor = True
        '
        'SelectedSlot14
        '
        Me.SelectedSlot14.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot14.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot14.Location = New System.Drawing.Point(144, 417)
        Me.SelectedSlot14.Name = "SelectedSlot14"
        Me.SelectedSlot14.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot14.TabIndex = 13
        Me.SelectedSlot14.Text = "14"
        Me.SelectedSlot14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot14, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot14.UseVisualStyleBackColor = True
        '
        'SelectedSlot15
        '
        Me.SelectedSlot15.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot15.Location = New System.Drawing.Point(190, 417)
        Me.SelectedSlot15.Name = "SelectedSlot15"
        Me.SelectedSlot15.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot15.TabIndex = 12
        Me.SelectedSlot15.Text = "15"
        Me.SelectedSlot15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot15, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot15.UseVisualStyleBackColor = True
        '
        'SelectedSlot10
        '
        Me.SelectedSlot10.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot10.Location = New System.Drawing.Point(190, 457)
        Me.SelectedSlot10.Name = "SelectedSlot10"
        Me.SelectedSlot10.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot10.TabIndex = 11
        Me.SelectedSlot10.Text = "10"
        Me.SelectedSlot10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot10, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot10.UseVisualStyleBackColor = True
        '
        'SelectedSlot11
        '
        Me.SelectedSlot11.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot11.Location = New System.Drawing.Point(6, 417)
        Me.SelectedSlot11.Name = "SelectedSlot11"
        Me.SelectedSlot11.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot11.TabIndex = 10
        Me.SelectedSlot11.Text = "11"
        Me.SelectedSlot11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot11, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot11.UseVisualStyleBackColor = True
        '
        'SelectedSlot12
        '
        Me.SelectedSlot12.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot12.Location = New System.Drawing.Point(52, 417)
        Me.SelectedSlot12.Name = "SelectedSlot12"
        Me.SelectedSlot12.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot12.TabIndex = 9
        Me.SelectedSlot12.Text = "12"
        Me.SelectedSlot12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot12, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot12.UseVisualStyleBackColor = True
        '
        'SelectedSlot7
        '
        Me.SelectedSlot7.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot7.Location = New System.Drawing.Point(52, 457)
        Me.SelectedSlot7.Name = "SelectedSlot7"
        Me.SelectedSlot7.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot7.TabIndex = 8
        Me.SelectedSlot7.Text = "7"
        Me.SelectedSlot7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot7, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot7.UseVisualStyleBackColor = True
        '
        'SelectedSlot8
        '
        Me.SelectedSlot8.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot8.Location = New System.Drawing.Point(98, 457)
        Me.SelectedSlot8.Name = "SelectedSlot8"
        Me.SelectedSlot8.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot8.TabIndex = 7
        Me.SelectedSlot8.Text = "8"
        Me.SelectedSlot8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot8, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot8.UseVisualStyleBackColor = True
        '
        'SelectedSlot9
        '
        Me.SelectedSlot9.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot9.Location = New System.Drawing.Point(144, 457)
        Me.SelectedSlot9.Name = "SelectedSlot9"
        Me.SelectedSlot9.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot9.TabIndex = 6
        Me.SelectedSlot9.Text = "9"
        Me.SelectedSlot9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot9, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot9.UseVisualStyleBackColor = True
        '
        'SelectedSlot4
        '
        Me.SelectedSlot4.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot4.Location = New System.Drawing.Point(144, 497)
        Me.SelectedSlot4.Name = "SelectedSlot4"
        Me.SelectedSlot4.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot4.TabIndex = 5
        Me.SelectedSlot4.Text = "4"
        Me.SelectedSlot4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot4, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot4.UseVisualStyleBackColor = True
        '
        'SelectedSlot5
        '
        Me.SelectedSlot5.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot5.Location = New System.Drawing.Point(190, 497)
        Me.SelectedSlot5.Name = "SelectedSlot5"
        Me.SelectedSlot5.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot5.TabIndex = 4
        Me.SelectedSlot5.Text = "5"
        Me.SelectedSlot5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot5, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot5.UseVisualStyleBackColor = True
        '
        'SelectedSlot6
        '
        Me.SelectedSlot6.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot6.Location = New System.Drawing.Point(6, 457)
        Me.SelectedSlot6.Name = "SelectedSlot6"
        Me.SelectedSlot6.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot6.TabIndex = 3
        Me.SelectedSlot6.Text = "6"
        Me.SelectedSlot6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot6, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot6.UseVisualStyleBackColor = True
        '
        'SelectedSlot3
        '
        Me.SelectedSlot3.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot3.Location = New System.Drawing.Point(98, 497)
        Me.SelectedSlot3.Name = "SelectedSlot3"
        Me.SelectedSlot3.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot3.TabIndex = 2
        Me.SelectedSlot3.Text = "3"
        Me.SelectedSlot3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot3, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot3.UseVisualStyleBackColor = True
        '
        'SelectedSlot2
        '
        Me.SelectedSlot2.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot2.Location = New System.Drawing.Point(52, 497)
        Me.SelectedSlot2.Name = "SelectedSlot2"
        Me.SelectedSlot2.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot2.TabIndex = 1
        Me.SelectedSlot2.Text = "2"
        Me.SelectedSlot2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot2, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot2.UseVisualStyleBackColor = True
        '
        'SelectedSlot1
        '
        Me.SelectedSlot1.Appearance = System.Windows.Forms.Appearance.Button
        Me.SelectedSlot1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectedSlot1.Location = New System.Drawing.Point(6, 497)
        Me.SelectedSlot1.Name = "SelectedSlot1"
        Me.SelectedSlot1.Size = New System.Drawing.Size(40, 34)
        Me.SelectedSlot1.TabIndex = 0
        Me.SelectedSlot1.Text = "1"
        Me.SelectedSlot1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SelectedSlot1, "Click to change operations; right click to turn specific operations on or off.")
        Me.SelectedSlot1.UseVisualStyleBackColor = True
        '
        'ShowHelpButton
        '
        Me.ShowHelpButton.Location = New System.Drawing.Point(6, 77)
        Me.ShowHelpButton.Name = "ShowHelpButton"
        Me.ShowHelpButton.Size = New System.Drawing.Size(121, 23)
        Me.ShowHelpButton.TabIndex = 4
        Me.ShowHelpButton.Text = "Help"
        Me.ToolTip1.SetToolTip(Me.ShowHelpButton, "Displays the Exclusion Macro Control Manual PDF.")
        Me.ShowHelpButton.UseVisualStyleBackColor = True
        '
        'DisableStageVacuum
        '
        Me.DisableStageVacuum.AutoSize = True
        Me.DisableStageVacuum.Location = New System.Drawing.Point(305, 304)
        Me.DisableStageVacuum.Name = "DisableStageVacuum"
        Me.DisableStageVacuum.Size = New System.Drawing.Size(134, 17)
        Me.DisableStageVacuum.TabIndex = 41
        Me.DisableStageVacuum.Text = "Disable Stage Vacuum"
        Me.DisableStageVacuum.UseVisualStyleBackColor = True
        Me.DisableStageVacuum.Visible = False
        '
        'VersionNumberLabel
        '
        Me.VersionNumberLabel.AutoSize = True
        Me.VersionNumberLabel.Location = New System.Drawing.Point(254, 536)
        Me.VersionNumberLabel.Name = "VersionNumberLabel"
        Me.VersionNumberLabel.Size = New System.Drawing.Size(161, 13)
        Me.VersionNumberLabel.TabIndex = 42
        Me.VersionNumberLabel.Text = "Syvanix Exclusion Macro Control"
        '
        'CassetteSizeLabel
        '
        Me.CassetteSizeLabel.AutoSize = True
        Me.CassetteSizeLabel.Location = New System.Drawing.Point(254, 522)
        Me.CassetteSizeLabel.Name = "CassetteSizeLabel"
        Me.CassetteSizeLabel.Size = New System.Drawing.Size(71, 13)
        Me.CassetteSizeLabel.TabIndex = 50
        Me.CassetteSizeLabel.Text = "Cassette Size"
        '
        'LogOutButton
        '
        Me.LogOutButton.Location = New System.Drawing.Point(695, 391)
        Me.LogOutButton.Name = "LogOutButton"
        Me.LogOutButton.Size = New System.Drawing.Size(121, 23)
        Me.LogOutButton.TabIndex = 47
        Me.LogOutButton.Text = "Log Out"
        Me.ToolTip1.SetToolTip(Me.LogOutButton, "Logs out. Will need to log back in as administrator or user to continue. A casset" & _
        "te cycle in progress will not be interrrupted.")
        Me.LogOutButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.HomeHandlerButton)
        Me.GroupBox1.Controls.Add(Me.ExitButton)
        Me.GroupBox1.Controls.Add(Me.ShowHelpButton)
        Me.GroupBox1.Location = New System.Drawing.Point(689, 279)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(133, 106)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Misc"
        '
        'StartCassetteButton
        '
        Me.StartCassetteButton.Location = New System.Drawing.Point(6, 20)
        Me.StartCassetteButton.Name = "StartCassetteButton"
        Me.StartCassetteButton.Size = New System.Drawing.Size(121, 23)
        Me.StartCassetteButton.TabIndex = 0
        Me.StartCassetteButton.Text = "Start Cassette"
        Me.ToolTip1.SetToolTip(Me.StartCassetteButton, "Starts a cassette cycle. ")
        Me.StartCassetteButton.UseVisualStyleBackColor = True
        '
        'ResetCassetteButton
        '
        Me.ResetCassetteButton.Location = New System.Drawing.Point(6, 49)
        Me.ResetCassetteButton.Name = "ResetCassetteButton"
        Me.ResetCassetteButton.Size = New System.Drawing.Size(121, 23)
        Me.ResetCassetteButton.TabIndex = 1
        Me.ResetCassetteButton.Text = "Reset Cassette"
        Me.ToolTip1.SetToolTip(Me.ResetCassetteButton, "Returns all wafers to the cassette and stops any running cassette cycle.")
        Me.ResetCassetteButton.UseVisualStyleBackColor = True
        '
        'PauseButton
        '
        Me.PauseButton.Location = New System.Drawing.Point(6, 107)
        Me.PauseButton.Name = "PauseButton"
        Me.PauseButton.Size = New System.Drawing.Size(121, 23)
        Me.PauseButton.TabIndex = 21
        Me.PauseButton.Text = "Pause"
        Me.ToolTip1.SetToolTip(Me.PauseButton, "Pauses the system. The handler will complete the currnt motion and then stop. Cli" & _
        "cking this" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "button when the handler is paused unpauses the handler and allows o" & _
        "peration to continue.")
        Me.PauseButton.UseVisualStyleBackColor = True
        '
        'MapCassetteButton
        '
        Me.MapCassetteButton.Location = New System.Drawing.Point(6, 136)
        Me.MapCassetteButton.Name = "MapCassetteButton"
        Me.MapCassetteButton.Size = New System.Drawing.Size(121, 23)
        Me.MapCassetteButton.TabIndex = 20
        Me.MapCassetteButton.Text = "Map Cassette"
        Me.ToolTip1.SetToolTip(Me.MapCassetteButton, "Runs the mapper. Mapping results will be displayed, with only the wafer numbers o" & _
        "f the slots that have wafers displayed.")
        Me.MapCassetteButton.UseVisualStyleBackColor = True
        '
        'AutoRestartCheckBox
        '
        Me.AutoRestartCheckBox.AutoSize = True
        Me.AutoRestartCheckBox.Location = New System.Drawing.Point(6, 165)
        Me.AutoRestartCheckBox.Name = "AutoRestartCheckBox"
        Me.AutoRestartCheckBox.Size = New System.Drawing.Size(85, 17)
        Me.AutoRestartCheckBox.TabIndex = 5
        Me.AutoRestartCheckBox.Text = "Auto Restart"
        Me.ToolTip1.SetToolTip(Me.AutoRestartCheckBox, "Starts a new cassette cycle as soon as the current cassette cycle finishes.")
        Me.AutoRestartCheckBox.UseVisualStyleBackColor = True
        '
        'ReleaseVacuumButton
        '
        Me.ReleaseVacuumButton.Location = New System.Drawing.Point(6, 78)
        Me.ReleaseVacuumButton.Name = "ReleaseVacuumButton"
        Me.ReleaseVacuumButton.Size = New System.Drawing.Size(121, 23)
        Me.ReleaseVacuumButton.TabIndex = 3
        Me.ReleaseVacuumButton.Text = "Release Stage Vac"
        Me.ToolTip1.SetToolTip(Me.ReleaseVacuumButton, "Releases the vacuum on the stage. The wafer will need to be removed manually. The " & _
        "user must confirm this operation after clicking this button.")
        Me.ReleaseVacuumButton.UseVisualStyleBackColor = True
        '
        'LoaderControlGroupBox
        '
        Me.LoaderControlGroupBox.Controls.Add(Me.PauseButton)
        Me.LoaderControlGroupBox.Controls.Add(Me.MapCassetteButton)
        Me.LoaderControlGroupBox.Controls.Add(Me.AutoRestartCheckBox)
        Me.LoaderControlGroupBox.Controls.Add(Me.ReleaseVacuumButton)
        Me.LoaderControlGroupBox.Controls.Add(Me.ResetCassetteButton)
        Me.LoaderControlGroupBox.Controls.Add(Me.StartCassetteButton)
        Me.LoaderControlGroupBox.Location = New System.Drawing.Point(689, 87)
        Me.LoaderControlGroupBox.Name = "LoaderControlGroupBox"
        Me.LoaderControlGroupBox.Size = New System.Drawing.Size(133, 186)
        Me.LoaderControlGroupBox.TabIndex = 30
        Me.LoaderControlGroupBox.TabStop = False
        Me.LoaderControlGroupBox.Text = "Loader Control"
        '
        'MapCassetteCheckBox
        '
        Me.MapCassetteCheckBox.AutoSize = True
        Me.MapCassetteCheckBox.Checked = True
        Me.MapCassetteCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MapCassetteCheckBox.Location = New System.Drawing.Point(254, 462)
        Me.MapCassetteCheckBox.Name = "MapCassetteCheckBox"
        Me.MapCassetteCheckBox.Size = New System.Drawing.Size(116, 17)
        Me.MapCassetteCheckBox.TabIndex = 48
        Me.MapCassetteCheckBox.Text = "Auto-Map Cassette"
        Me.ToolTip1.SetToolTip(Me.MapCassetteCheckBox, "If this is checked, the cassette will be mapped automatically at the start of a c" & _
        "assette cycle," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and will be remapped if the cassette is removed and replaced duri" & _
        "ng a cassette cycle.")
        Me.MapCassetteCheckBox.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1500
        '
        'DebugClickThingsTimer
        '
        Me.DebugClickThingsTimer.Interval = 1000
        '
        'NextMacroInspectionStageButton
        '
        Me.NextMacroInspectionStageButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextMacroInspectionStageButton.Location = New System.Drawing.Point(329, 327)
        Me.NextMacroInspectionStageButton.Name = "NextMacroInspectionStageButton"
        Me.NextMacroInspectionStageButton.Size = New System.Drawing.Size(237, 89)
        Me.NextMacroInspectionStageButton.TabIndex = 49
        Me.NextMacroInspectionStageButton.Text = "Next Macro Inspection Stage"
        Me.ToolTip1.SetToolTip(Me.NextMacroInspectionStageButton, "Stops the current stage of macro inspection (top or backside) and continues on to " & _
        "the next stage," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "which might mean stage inspection or returning the wafer to the casset" & _
        "te.")
        Me.NextMacroInspectionStageButton.UseVisualStyleBackColor = True
        Me.NextMacroInspectionStageButton.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.quavonix_logo_tiny
        Me.PictureBox1.Location = New System.Drawing.Point(588, 495)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(234, 55)
        Me.PictureBox1.TabIndex = 46
        Me.PictureBox1.TabStop = False
        '
        'ViewCheckboxGridButton
        '
        Me.ViewCheckboxGridButton.Location = New System.Drawing.Point(254, 433)
        Me.ViewCheckboxGridButton.Name = "ViewCheckboxGridButton"
        Me.ViewCheckboxGridButton.Size = New System.Drawing.Size(137, 23)
        Me.ViewCheckboxGridButton.TabIndex = 84
        Me.ViewCheckboxGridButton.Text = "View As Checkbox Grid"
        Me.ToolTip1.SetToolTip(Me.ViewCheckboxGridButton, "Displays a large grid of check boxes which allows individual operations for all 2" & _
        "5 wafers to be set. Useful for creating a recipie.")
        Me.ViewCheckboxGridButton.UseVisualStyleBackColor = True
        '
        'WaferSizeComboBox
        '
        Me.WaferSizeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WaferSizeComboBox.FormattingEnabled = True
        Me.WaferSizeComboBox.Location = New System.Drawing.Point(254, 498)
        Me.WaferSizeComboBox.Name = "WaferSizeComboBox"
        Me.WaferSizeComboBox.Size = New System.Drawing.Size(178, 21)
        Me.WaferSizeComboBox.TabIndex = 85
        Me.ToolTip1.SetToolTip(Me.WaferSizeComboBox, "This allows for selecting different sets of settings for the same size wafer.")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(254, 482)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(174, 13)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "Current Alternate Cassette Settings:"
        '
        'RobotStatusLabel
        '
        Me.RobotStatusLabel.AutoSize = True
        Me.RobotStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RobotStatusLabel.Location = New System.Drawing.Point(264, 73)
        Me.RobotStatusLabel.Name = "RobotStatusLabel"
        Me.RobotStatusLabel.Size = New System.Drawing.Size(39, 13)
        Me.RobotStatusLabel.TabIndex = 87
        Me.RobotStatusLabel.Text = "Label1"
        '
        'ContinuousModeLabel
        '
        Me.ContinuousModeLabel.AutoSize = True
        Me.ContinuousModeLabel.ForeColor = System.Drawing.Color.Red
        Me.ContinuousModeLabel.Location = New System.Drawing.Point(642, 479)
        Me.ContinuousModeLabel.Name = "ContinuousModeLabel"
        Me.ContinuousModeLabel.Size = New System.Drawing.Size(151, 13)
        Me.ContinuousModeLabel.TabIndex = 88
        Me.ContinuousModeLabel.Text = "Continuous Operation Enabled"
        Me.ContinuousModeLabel.Visible = False
        '
        'SFHandler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 562)
        Me.Controls.Add(Me.ContinuousModeLabel)
        Me.Controls.Add(Me.RobotStatusLabel)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.WaferSizeComboBox)
        Me.Controls.Add(Me.ViewCheckboxGridButton)
        Me.Controls.Add(Me.ShowSetupButton)
        Me.Controls.Add(Me.UserActionLabel)
        Me.Controls.Add(Me.MessageDetailLabel)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.AbortCancelButton)
        Me.Controls.Add(Me.RetryButton)
        Me.Controls.Add(Me.IgnoreButton)
        Me.Controls.Add(Me.SelectedSlotsGroupBox)
        Me.Controls.Add(Me.DisableStageVacuum)
        Me.Controls.Add(Me.VersionNumberLabel)
        Me.Controls.Add(Me.CassetteSizeLabel)
        Me.Controls.Add(Me.NextMacroInspectionStageButton)
        Me.Controls.Add(Me.LogOutButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LoaderControlGroupBox)
        Me.Controls.Add(Me.MapCassetteCheckBox)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SFHandler"
        Me.Text = "Syvanix Exclusion Macro Control"
        Me.SlotColorLegendGroupBox.ResumeLayout(False)
        Me.SlotColorLegendGroupBox.PerformLayout()
        Me.SelectedSlotsGroupBox.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.LoaderControlGroupBox.ResumeLayout(False)
        Me.LoaderControlGroupBox.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
