<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ElevatorMotorSettings
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.VariablesDataGrid = New System.Windows.Forms.DataGridView()
        Me.VariablesNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VariablesValueCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MinusLimitComboBox = New System.Windows.Forms.ComboBox()
        Me.PlusLimitComboBox = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LimitsActiveHighCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.VariablesDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'VariablesDataGrid
        '
        Me.VariablesDataGrid.AllowUserToAddRows = False
        Me.VariablesDataGrid.AllowUserToDeleteRows = False
        Me.VariablesDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.VariablesDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.VariablesNameCol, Me.VariablesValueCol})
        Me.VariablesDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.VariablesDataGrid.Name = "VariablesDataGrid"
        Me.VariablesDataGrid.RowHeadersWidth = 15
        Me.VariablesDataGrid.RowTemplate.Height = 20
        Me.VariablesDataGrid.Size = New System.Drawing.Size(130, 150)
        Me.VariablesDataGrid.TabIndex = 3
        '
        'VariablesNameCol
        '
        Me.VariablesNameCol.FillWeight = 40.0!
        Me.VariablesNameCol.Frozen = True
        Me.VariablesNameCol.HeaderText = "Name"
        Me.VariablesNameCol.Name = "VariablesNameCol"
        Me.VariablesNameCol.ReadOnly = True
        Me.VariablesNameCol.Width = 40
        '
        'VariablesValueCol
        '
        Me.VariablesValueCol.FillWeight = 70.0!
        Me.VariablesValueCol.Frozen = True
        Me.VariablesValueCol.HeaderText = "Value"
        Me.VariablesValueCol.Name = "VariablesValueCol"
        Me.VariablesValueCol.Width = 70
        '
        'MinusLimitComboBox
        '
        Me.MinusLimitComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MinusLimitComboBox.Enabled = False
        Me.MinusLimitComboBox.FormattingEnabled = True
        Me.MinusLimitComboBox.Location = New System.Drawing.Point(137, 64)
        Me.MinusLimitComboBox.Name = "MinusLimitComboBox"
        Me.MinusLimitComboBox.Size = New System.Drawing.Size(40, 21)
        Me.MinusLimitComboBox.TabIndex = 22
        '
        'PlusLimitComboBox
        '
        Me.PlusLimitComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PlusLimitComboBox.Enabled = False
        Me.PlusLimitComboBox.FormattingEnabled = True
        Me.PlusLimitComboBox.Location = New System.Drawing.Point(137, 24)
        Me.PlusLimitComboBox.Name = "PlusLimitComboBox"
        Me.PlusLimitComboBox.Size = New System.Drawing.Size(40, 21)
        Me.PlusLimitComboBox.TabIndex = 21
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(143, 48)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(34, 13)
        Me.Label33.TabIndex = 20
        Me.Label33.Text = "- Limit"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(140, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(37, 13)
        Me.Label32.TabIndex = 19
        Me.Label32.Text = "+ Limit"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(148, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "High"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(140, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Active"
        '
        'LimitsActiveHighCheckBox
        '
        Me.LimitsActiveHighCheckBox.AutoSize = True
        Me.LimitsActiveHighCheckBox.Location = New System.Drawing.Point(151, 117)
        Me.LimitsActiveHighCheckBox.Name = "LimitsActiveHighCheckBox"
        Me.LimitsActiveHighCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.LimitsActiveHighCheckBox.TabIndex = 23
        Me.LimitsActiveHighCheckBox.UseVisualStyleBackColor = True
        '
        'ElevatorMotorSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LimitsActiveHighCheckBox)
        Me.Controls.Add(Me.MinusLimitComboBox)
        Me.Controls.Add(Me.PlusLimitComboBox)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.VariablesDataGrid)
        Me.Name = "ElevatorMotorSettings"
        Me.Size = New System.Drawing.Size(180, 150)
        CType(Me.VariablesDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents VariablesDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents VariablesNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VariablesValueCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinusLimitComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PlusLimitComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LimitsActiveHighCheckBox As System.Windows.Forms.CheckBox
End Class
