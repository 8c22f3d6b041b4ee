<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PositionReadout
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
        Me.ElevatorEncoderPositionTextBox = New System.Windows.Forms.TextBox()
        Me.ElevatorEncoderCountsLabel = New System.Windows.Forms.Label()
        Me.CassetteElevatorPositionTextBox = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UpDownZPositionTextBox = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.EndEffectorPositionTextBox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.RotationPositionTextBox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.MacroFlipCountsTextBox = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.MacroSpinCountsTextBox = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.HideButton = New System.Windows.Forms.Button()
        Me.UpdateCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UpdateFrequencyTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ElevatorEncoderPositionTextBox
        '
        Me.ElevatorEncoderPositionTextBox.Location = New System.Drawing.Point(148, 116)
        Me.ElevatorEncoderPositionTextBox.Name = "ElevatorEncoderPositionTextBox"
        Me.ElevatorEncoderPositionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ElevatorEncoderPositionTextBox.TabIndex = 27
        '
        'ElevatorEncoderCountsLabel
        '
        Me.ElevatorEncoderCountsLabel.AutoSize = True
        Me.ElevatorEncoderCountsLabel.Location = New System.Drawing.Point(8, 119)
        Me.ElevatorEncoderCountsLabel.Name = "ElevatorEncoderCountsLabel"
        Me.ElevatorEncoderCountsLabel.Size = New System.Drawing.Size(134, 13)
        Me.ElevatorEncoderCountsLabel.TabIndex = 26
        Me.ElevatorEncoderCountsLabel.Text = "Elevator Encoder (Counts):"
        Me.ElevatorEncoderCountsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CassetteElevatorPositionTextBox
        '
        Me.CassetteElevatorPositionTextBox.Location = New System.Drawing.Point(148, 90)
        Me.CassetteElevatorPositionTextBox.Name = "CassetteElevatorPositionTextBox"
        Me.CassetteElevatorPositionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.CassetteElevatorPositionTextBox.TabIndex = 25
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 93)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(135, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Cassette Elevator (Counts):"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UpDownZPositionTextBox
        '
        Me.UpDownZPositionTextBox.Location = New System.Drawing.Point(148, 64)
        Me.UpDownZPositionTextBox.Name = "UpDownZPositionTextBox"
        Me.UpDownZPositionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.UpDownZPositionTextBox.TabIndex = 23
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(35, 67)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(108, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Up Down U (Counts):"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EndEffectorPositionTextBox
        '
        Me.EndEffectorPositionTextBox.Location = New System.Drawing.Point(148, 38)
        Me.EndEffectorPositionTextBox.Name = "EndEffectorPositionTextBox"
        Me.EndEffectorPositionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.EndEffectorPositionTextBox.TabIndex = 21
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(31, 41)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(111, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "End Effector (Counts):"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RotationPositionTextBox
        '
        Me.RotationPositionTextBox.Location = New System.Drawing.Point(148, 12)
        Me.RotationPositionTextBox.Name = "RotationPositionTextBox"
        Me.RotationPositionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.RotationPositionTextBox.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(50, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Rotation (Counts):"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MacroFlipCountsTextBox
        '
        Me.MacroFlipCountsTextBox.Location = New System.Drawing.Point(146, 169)
        Me.MacroFlipCountsTextBox.Name = "MacroFlipCountsTextBox"
        Me.MacroFlipCountsTextBox.Size = New System.Drawing.Size(102, 20)
        Me.MacroFlipCountsTextBox.TabIndex = 31
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(72, 172)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(68, 13)
        Me.Label34.TabIndex = 30
        Me.Label34.Text = "Flip (Counts):"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MacroSpinCountsTextBox
        '
        Me.MacroSpinCountsTextBox.Location = New System.Drawing.Point(146, 143)
        Me.MacroSpinCountsTextBox.Name = "MacroSpinCountsTextBox"
        Me.MacroSpinCountsTextBox.Size = New System.Drawing.Size(102, 20)
        Me.MacroSpinCountsTextBox.TabIndex = 29
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(67, 146)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(73, 13)
        Me.Label35.TabIndex = 28
        Me.Label35.Text = "Spin (Counts):"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HideButton
        '
        Me.HideButton.Location = New System.Drawing.Point(299, 12)
        Me.HideButton.Name = "HideButton"
        Me.HideButton.Size = New System.Drawing.Size(135, 23)
        Me.HideButton.TabIndex = 38
        Me.HideButton.Text = "Hide Position Readout"
        Me.HideButton.UseVisualStyleBackColor = True
        '
        'UpdateCheckBox
        '
        Me.UpdateCheckBox.AutoSize = True
        Me.UpdateCheckBox.Location = New System.Drawing.Point(310, 240)
        Me.UpdateCheckBox.Name = "UpdateCheckBox"
        Me.UpdateCheckBox.Size = New System.Drawing.Size(124, 17)
        Me.UpdateCheckBox.TabIndex = 39
        Me.UpdateCheckBox.Text = "Update Continuously"
        Me.UpdateCheckBox.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(160, 278)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Update Frequency (milliseconds):"
        '
        'UpdateFrequencyTextBox
        '
        Me.UpdateFrequencyTextBox.Location = New System.Drawing.Point(329, 278)
        Me.UpdateFrequencyTextBox.Name = "UpdateFrequencyTextBox"
        Me.UpdateFrequencyTextBox.Size = New System.Drawing.Size(100, 20)
        Me.UpdateFrequencyTextBox.TabIndex = 41
        Me.UpdateFrequencyTextBox.Text = "200"
        '
        'PositionReadout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(446, 324)
        Me.ControlBox = False
        Me.Controls.Add(Me.UpdateFrequencyTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UpdateCheckBox)
        Me.Controls.Add(Me.HideButton)
        Me.Controls.Add(Me.MacroFlipCountsTextBox)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.MacroSpinCountsTextBox)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.ElevatorEncoderPositionTextBox)
        Me.Controls.Add(Me.ElevatorEncoderCountsLabel)
        Me.Controls.Add(Me.CassetteElevatorPositionTextBox)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.UpDownZPositionTextBox)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.EndEffectorPositionTextBox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.RotationPositionTextBox)
        Me.Controls.Add(Me.Label8)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PositionReadout"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Current Motor Positions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ElevatorEncoderPositionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ElevatorEncoderCountsLabel As System.Windows.Forms.Label
    Friend WithEvents CassetteElevatorPositionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UpDownZPositionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents EndEffectorPositionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents RotationPositionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MacroFlipCountsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents MacroSpinCountsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents HideButton As System.Windows.Forms.Button
    Friend WithEvents UpdateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UpdateFrequencyTextBox As System.Windows.Forms.TextBox
End Class
