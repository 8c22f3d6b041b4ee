<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlternateSettingsConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AltSettingsList = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.AtlSettingNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CurrentCassetteSwitchesLabel = New System.Windows.Forms.Label()
        Me.AllowCassetteCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.AddCopyButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.NewSettingsNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.AddDefaultButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.TheCancelButton = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ValidSlotNumberCheckBoxes = New TorleLio._25CheckBoxes()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AltSettingsList
        '
        Me.AltSettingsList.FormattingEnabled = True
        Me.AltSettingsList.Location = New System.Drawing.Point(12, 144)
        Me.AltSettingsList.Name = "AltSettingsList"
        Me.AltSettingsList.Size = New System.Drawing.Size(219, 95)
        Me.AltSettingsList.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Alternate Configuration Names:"
        '
        'AtlSettingNameTextBox
        '
        Me.AtlSettingNameTextBox.Location = New System.Drawing.Point(12, 264)
        Me.AtlSettingNameTextBox.Name = "AtlSettingNameTextBox"
        Me.AtlSettingNameTextBox.Size = New System.Drawing.Size(188, 20)
        Me.AtlSettingNameTextBox.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 248)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Edit Name of Selected Alt Config:"
        '
        'CurrentCassetteSwitchesLabel
        '
        Me.CurrentCassetteSwitchesLabel.AutoSize = True
        Me.CurrentCassetteSwitchesLabel.Location = New System.Drawing.Point(42, 9)
        Me.CurrentCassetteSwitchesLabel.Name = "CurrentCassetteSwitchesLabel"
        Me.CurrentCassetteSwitchesLabel.Size = New System.Drawing.Size(134, 13)
        Me.CurrentCassetteSwitchesLabel.TabIndex = 26
        Me.CurrentCassetteSwitchesLabel.Text = "Current Cassette Switches:"
        '
        'AllowCassetteCheckBox
        '
        Me.AllowCassetteCheckBox.AutoSize = True
        Me.AllowCassetteCheckBox.Location = New System.Drawing.Point(93, 38)
        Me.AllowCassetteCheckBox.Name = "AllowCassetteCheckBox"
        Me.AllowCassetteCheckBox.Size = New System.Drawing.Size(169, 17)
        Me.AllowCassetteCheckBox.TabIndex = 27
        Me.AllowCassetteCheckBox.Text = "Allow This Size Wafers to Run"
        Me.AllowCassetteCheckBox.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(237, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "(checked = valid slot)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(237, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Valid Slot Numbers:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(237, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "(selected config only)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(42, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(284, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "(the sensors will not be checked while this window is open)"
        '
        'AddCopyButton
        '
        Me.AddCopyButton.Location = New System.Drawing.Point(167, 102)
        Me.AddCopyButton.Name = "AddCopyButton"
        Me.AddCopyButton.Size = New System.Drawing.Size(131, 23)
        Me.AddCopyButton.TabIndex = 34
        Me.AddCopyButton.Text = "Add (copy selected)"
        Me.AddCopyButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(12, 290)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(188, 23)
        Me.DeleteButton.TabIndex = 35
        Me.DeleteButton.Text = "Delete Selected Config"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'NewSettingsNameTextBox
        '
        Me.NewSettingsNameTextBox.Location = New System.Drawing.Point(150, 76)
        Me.NewSettingsNameTextBox.Name = "NewSettingsNameTextBox"
        Me.NewSettingsNameTextBox.Size = New System.Drawing.Size(126, 20)
        Me.NewSettingsNameTextBox.TabIndex = 36
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "New Configuration Name:"
        '
        'AddDefaultButton
        '
        Me.AddDefaultButton.Location = New System.Drawing.Point(12, 102)
        Me.AddDefaultButton.Name = "AddDefaultButton"
        Me.AddDefaultButton.Size = New System.Drawing.Size(149, 23)
        Me.AddDefaultButton.TabIndex = 38
        Me.AddDefaultButton.Text = "Add (use defaults)"
        Me.AddDefaultButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(233, 290)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(54, 23)
        Me.OKButton.TabIndex = 39
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'TheCancelButton
        '
        Me.TheCancelButton.Location = New System.Drawing.Point(293, 290)
        Me.TheCancelButton.Name = "TheCancelButton"
        Me.TheCancelButton.Size = New System.Drawing.Size(54, 23)
        Me.TheCancelButton.TabIndex = 40
        Me.TheCancelButton.Text = "Cancel"
        Me.TheCancelButton.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.ValidSlotNumberCheckBoxes)
        Me.Panel1.Location = New System.Drawing.Point(240, 178)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(98, 106)
        Me.Panel1.TabIndex = 41
        '
        'ValidSlotNumberCheckBoxes
        '
        Me.ValidSlotNumberCheckBoxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ValidSlotNumberCheckBoxes.Location = New System.Drawing.Point(3, 3)
        Me.ValidSlotNumberCheckBoxes.Name = "ValidSlotNumberCheckBoxes"
        Me.ValidSlotNumberCheckBoxes.Size = New System.Drawing.Size(66, 456)
        Me.ValidSlotNumberCheckBoxes.TabIndex = 34
        '
        'AlternateSettingsConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 319)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TheCancelButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.AddDefaultButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NewSettingsNameTextBox)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.AddCopyButton)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.AllowCassetteCheckBox)
        Me.Controls.Add(Me.CurrentCassetteSwitchesLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.AtlSettingNameTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.AltSettingsList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AlternateSettingsConfig"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Advanced Cassette Switch Configuration"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AltSettingsList As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents AtlSettingNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CurrentCassetteSwitchesLabel As System.Windows.Forms.Label
    Friend WithEvents AllowCassetteCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents AddCopyButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents NewSettingsNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AddDefaultButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents TheCancelButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ValidSlotNumberCheckBoxes As TorleLio._25CheckBoxes
End Class
