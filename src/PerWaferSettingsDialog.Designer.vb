<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PerWaferSettingsDialog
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.BackMacroEnabledLabel = New System.Windows.Forms.Label()
        Me.TopMacroEnabledLabel = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PrealignEnabledLabel = New System.Windows.Forms.Label()
        Me.BackMacroEnabledCheckBoxes = New TorleLio._25CheckBoxes()
        Me.TopMacroEnabledCheckBoxes = New TorleLio._25CheckBoxes()
        Me.BackStageEnabledCheckBoxes = New TorleLio._25CheckBoxes()
        Me.TopStageEnabledCheckBoxes = New TorleLio._25CheckBoxes()
        Me.InitialMacroEnabledCheckBoxes = New TorleLio._25CheckBoxes()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(562, 296)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(100, 40)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(562, 342)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(100, 40)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'BackMacroEnabledLabel
        '
        Me.BackMacroEnabledLabel.AutoSize = True
        Me.BackMacroEnabledLabel.Location = New System.Drawing.Point(118, 9)
        Me.BackMacroEnabledLabel.Name = "BackMacroEnabledLabel"
        Me.BackMacroEnabledLabel.Size = New System.Drawing.Size(110, 13)
        Me.BackMacroEnabledLabel.TabIndex = 2
        Me.BackMacroEnabledLabel.Text = "Back Macro Enabled:"
        '
        'TopMacroEnabledLabel
        '
        Me.TopMacroEnabledLabel.AutoSize = True
        Me.TopMacroEnabledLabel.Location = New System.Drawing.Point(230, 9)
        Me.TopMacroEnabledLabel.Name = "TopMacroEnabledLabel"
        Me.TopMacroEnabledLabel.Size = New System.Drawing.Size(104, 13)
        Me.TopMacroEnabledLabel.TabIndex = 4
        Me.TopMacroEnabledLabel.Text = "Top Macro Enabled:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(457, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Top Stage Enabled:"
        '
        'PrealignEnabledLabel
        '
        Me.PrealignEnabledLabel.AutoSize = True
        Me.PrealignEnabledLabel.Location = New System.Drawing.Point(343, 9)
        Me.PrealignEnabledLabel.Name = "PrealignEnabledLabel"
        Me.PrealignEnabledLabel.Size = New System.Drawing.Size(108, 13)
        Me.PrealignEnabledLabel.TabIndex = 8
        Me.PrealignEnabledLabel.Text = "Back Stage Enabled:"
        '
        'BackMacroEnabledCheckBoxes
        '
        Me.BackMacroEnabledCheckBoxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BackMacroEnabledCheckBoxes.Location = New System.Drawing.Point(121, 25)
        Me.BackMacroEnabledCheckBoxes.Name = "BackMacroEnabledCheckBoxes"
        Me.BackMacroEnabledCheckBoxes.Size = New System.Drawing.Size(96, 458)
        Me.BackMacroEnabledCheckBoxes.TabIndex = 9
        '
        'TopMacroEnabledCheckBoxes
        '
        Me.TopMacroEnabledCheckBoxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopMacroEnabledCheckBoxes.Location = New System.Drawing.Point(233, 25)
        Me.TopMacroEnabledCheckBoxes.Name = "TopMacroEnabledCheckBoxes"
        Me.TopMacroEnabledCheckBoxes.Size = New System.Drawing.Size(96, 458)
        Me.TopMacroEnabledCheckBoxes.TabIndex = 10
        '
        'BackStageEnabledCheckBoxes
        '
        Me.BackStageEnabledCheckBoxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BackStageEnabledCheckBoxes.Location = New System.Drawing.Point(346, 25)
        Me.BackStageEnabledCheckBoxes.Name = "BackStageEnabledCheckBoxes"
        Me.BackStageEnabledCheckBoxes.Size = New System.Drawing.Size(96, 458)
        Me.BackStageEnabledCheckBoxes.TabIndex = 11
        '
        'TopStageEnabledCheckBoxes
        '
        Me.TopStageEnabledCheckBoxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopStageEnabledCheckBoxes.Location = New System.Drawing.Point(460, 25)
        Me.TopStageEnabledCheckBoxes.Name = "TopStageEnabledCheckBoxes"
        Me.TopStageEnabledCheckBoxes.Size = New System.Drawing.Size(96, 458)
        Me.TopStageEnabledCheckBoxes.TabIndex = 12
        '
        'InitialMacroEnabledCheckBoxes
        '
        Me.InitialMacroEnabledCheckBoxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InitialMacroEnabledCheckBoxes.Location = New System.Drawing.Point(12, 25)
        Me.InitialMacroEnabledCheckBoxes.Name = "InitialMacroEnabledCheckBoxes"
        Me.InitialMacroEnabledCheckBoxes.Size = New System.Drawing.Size(96, 458)
        Me.InitialMacroEnabledCheckBoxes.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Initial Macro Enabled:"
        '
        'PerWaferSettingsDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(674, 491)
        Me.Controls.Add(Me.InitialMacroEnabledCheckBoxes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TopStageEnabledCheckBoxes)
        Me.Controls.Add(Me.BackStageEnabledCheckBoxes)
        Me.Controls.Add(Me.TopMacroEnabledCheckBoxes)
        Me.Controls.Add(Me.BackMacroEnabledCheckBoxes)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.PrealignEnabledLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TopMacroEnabledLabel)
        Me.Controls.Add(Me.BackMacroEnabledLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PerWaferSettingsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PerWaferSettingsDialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents BackMacroEnabledLabel As System.Windows.Forms.Label
    Friend WithEvents TopMacroEnabledLabel As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PrealignEnabledLabel As System.Windows.Forms.Label
    Friend WithEvents BackMacroEnabledCheckBoxes As TorleLio._25CheckBoxes
    Friend WithEvents TopMacroEnabledCheckBoxes As TorleLio._25CheckBoxes
    Friend WithEvents BackStageEnabledCheckBoxes As TorleLio._25CheckBoxes
    Friend WithEvents TopStageEnabledCheckBoxes As TorleLio._25CheckBoxes
    Friend WithEvents InitialMacroEnabledCheckBoxes As TorleLio._25CheckBoxes
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
