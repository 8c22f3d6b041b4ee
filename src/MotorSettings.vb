''' <summary>
''' Edits the settings of one drive held in the shared configs object: its variables in a two-column
''' grid, and its plus and minus limit inputs with their active-high flag. Setting D picks the drive
''' and refills both limit lists, so it must come before populateDataGrids, which loads the grid and
''' selects the stored limits. populated is false while the grid is filled, so the cell-change
''' handler ignores rows added by code. Afterwards each grid, list or checkbox edit is written back
''' to configs at once.
''' </summary>
Class MotorSettings

    Dim selectedDrive As Enums.Drive
    Dim populated As Boolean = False
    Public configs As Configuration

    Private Sub VariablesDataGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles VariablesDataGrid.CellContentClick

    End Sub

    Public Property D() As Enums.Drive
        Get
            Return selectedDrive
        End Get
        Set(ByVal Value As Enums.Drive)
            selectedDrive = Value
            PlusLimitComboBox.Items.Clear()
            MinusLimitComboBox.Items.Clear()
            For Each i As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If i <> Enums.IOLocation.UNKNOWN Then
                    ' Only IO locations on the chosen drive whose IONumber is not 5 are offered,
                    ' and UNKNOWN never is.
                    If (Configuration.IODrive(i) = Value And Not Configuration.IONumber(i) = 5) Then
                        PlusLimitComboBox.Items.Add(i.ToString())
                        MinusLimitComboBox.Items.Add(i.ToString())
                    End If
                End If
            Next
        End Set
    End Property

    Public Sub savechangestemp()
        For i = 0 To [Enum].GetValues(GetType(Enums.DriveVariable)).Length - 1
            ' Row i is taken as the i-th DriveVariable, which matches the order populateDataGrids
            ' adds rows in; an empty cell is stored as Nothing.
            If VariablesDataGrid.Rows(i).Cells(1).Value = "" Then
                configs.DriveVariables(selectedDrive, i) = Nothing
            Else
                configs.DriveVariables(selectedDrive, i) = VariablesDataGrid.Rows(i).Cells(1).Value
            End If
        Next
    End Sub

    Public Sub enableIOSelection(ByVal enable As Boolean)
        PlusLimitComboBox.Enabled = enable
        MinusLimitComboBox.Enabled = enable
    End Sub

    Public Sub populateDataGrids()
        populated = False
        VariablesDataGrid.Rows.Clear()
        For Each v As Enums.DriveVariable In [Enum].GetValues(GetType(Enums.DriveVariable))
            ' A variable with no stored value shows as an empty cell, the same form the handlers
            ' turn back into Nothing.
            If configs.DriveVariables(selectedDrive, v) IsNot Nothing Then
                VariablesDataGrid.Rows.Add(v.ToString(), configs.DriveVariables(selectedDrive, v))
            Else
                VariablesDataGrid.Rows.Add(v.ToString(), "")
            End If
        Next
        PlusLimitComboBox.SelectedItem = configs.DrivePlusLimit(selectedDrive).ToString()
        MinusLimitComboBox.SelectedItem = configs.DriveMinusLimit(selectedDrive).ToString()
        LimitsActiveHighCheckBox.Checked = configs.DriveLimitActiveHigh(selectedDrive)
        populated = True
    End Sub

    Private Sub VariablesDataGrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles VariablesDataGrid.CellValueChanged
        If populated Then
            Try
                ' The variable comes from the name in column 0; any exception while parsing or
                ' storing is caught and shown in a message box.
                Dim v As Enums.DriveVariable = [Enum].Parse(GetType(Enums.DriveVariable), VariablesDataGrid.Rows(e.RowIndex).Cells(0).Value)
                If VariablesDataGrid.Rows(e.RowIndex).Cells(1).Value = "" Then
                    configs.DriveVariables(selectedDrive, v) = Nothing
                Else
                    configs.DriveVariables(selectedDrive, v) = VariablesDataGrid.Rows(e.RowIndex).Cells(1).Value
                End If
            Catch ex As Exception
                MessageBox.Show("Bad data entered: " + ex.Message)
            End Try
        End If
    End Sub

    Private Sub PlusLimitComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlusLimitComboBox.SelectedIndexChanged
        ' Unlike the grid handler this is not gated by populated, so selecting the stored limit
        ' during population writes that same value back.
        configs.DrivePlusLimit(selectedDrive) = [Enum].Parse(GetType(Enums.IOLocation), PlusLimitComboBox.SelectedItem)
    End Sub

    Private Sub MinusLimitComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinusLimitComboBox.SelectedIndexChanged
        configs.DriveMinusLimit(selectedDrive) = [Enum].Parse(GetType(Enums.IOLocation), MinusLimitComboBox.SelectedItem)
    End Sub

    Private Sub LimitsActiveHighCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimitsActiveHighCheckBox.CheckedChanged
        configs.DriveLimitActiveHigh(selectedDrive) = LimitsActiveHighCheckBox.Checked
    End Sub
End Class
