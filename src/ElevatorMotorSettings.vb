''' <summary>
''' Edits one drive's settings inside a shared Configuration. Setting D chooses the drive and fills
''' both limit combo boxes with that drive's IO locations. populateDataGrids then loads the drive's
''' stored variables, limits and active-high flag into the controls. The event handlers write each
''' edit back into configs, keyed by the selected drive. configs must be assigned and D set before
''' populateDataGrids runs.
''' </summary>
Friend Class ElevatorMotorSettings
    Private selectedDrive As Enums.Drive
    ''' <summary>
    ''' Stays False while populateDataGrids refills the grid, so CellValueChanged ignores rows added
    ''' by code and only writes back edits made afterwards.
    ''' </summary>
    Private populated As Boolean = False
    Public configs As Configuration

    Private Sub VariablesDataGrid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles VariablesDataGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' The drive this motor uses
    ''' </summary>
    Public Property D As Enums.Drive
        Get
            Return selectedDrive
        End Get
        Set(value As Enums.Drive)
            'for some reason when you change the value of these ComboBoxes their metadata gets changed weirdly
            selectedDrive = value
            ' Both lists are cleared and rebuilt so they only offer locations whose IODrive
            ' matches the new drive, skipping UNKNOWN and any location whose IONumber is 5.
            PlusLimitComboBox.Items.Clear()
            MinusLimitComboBox.Items.Clear()
            For Each S As Enums.IOLocation In [Enum].GetValues(GetType(Enums.IOLocation))
                If Not S = Enums.IOLocation.UNKNOWN Then
                    If Configuration.IODrive(S) = value And Not Configuration.IONumber(S) = 5 Then
                        PlusLimitComboBox.Items.Add(S.ToString())
                        MinusLimitComboBox.Items.Add(S.ToString())
                    End If
                End If
            Next
        End Set
    End Property

    Public Sub savechangestemp()
        ' Rows exist only for stored variables, so each row's variable is found by its name.
        For Index = 0 To VariablesDataGrid.Rows.Count - 1
            ' Column 0 holds the variable's name as written by populateDataGrids, so Enum.Parse
            ' turns it back into the LynxVariable used as the key.
            Dim var As Enums.LynxVariable = [Enum].Parse(GetType(Enums.LynxVariable), VariablesDataGrid.Rows(Index).Cells(0).Value)
            ' An empty value cell stores Nothing, and populateDataGrids later gives that variable
            ' no row.
            If VariablesDataGrid.Rows(Index).Cells(1).Value = "" Then
                configs.DriveVariables(selectedDrive, var) = Nothing
            Else
                configs.DriveVariables(selectedDrive, var) = VariablesDataGrid.Rows(Index).Cells(1).Value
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
        For Each var As Enums.LynxVariable In [Enum].GetValues(GetType(Enums.LynxVariable))
            ' Only variables holding a value get a row, so the grid lists just the drive's stored
            ' variables.
            If Not configs.DriveVariables(selectedDrive, var) Is Nothing Then
                VariablesDataGrid.Rows.Add(var.ToString(), configs.DriveVariables(selectedDrive, var))
            End If
        Next
        ' The selection is made by name, so it can only match entries the D setter added for this
        ' drive. These assignments also fire the combo box and checkbox handlers, which write the
        ' same values back.
        PlusLimitComboBox.SelectedItem = configs.DrivePlusLimit(selectedDrive).ToString()
        MinusLimitComboBox.SelectedItem = configs.DriveMinusLimit(selectedDrive).ToString()
        LimitsActiveHighCheckBox.Checked = configs.DriveLimitActiveHigh(selectedDrive)
        populated = True

    End Sub


    Private Sub VariablesDataGrid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles VariablesDataGrid.CellValueChanged
        'need to handle this because combobox tries to set box to empty string at some point in 
        'initialization, which will cause a change of value in the datagridview.  Therefore populated stops this.
        If populated Then
            Dim selectedVariable As Enums.DriveVariable
            Try
                ' Any parse or conversion error here goes to the Catch, which shows the message
                ' instead of storing the value.
                selectedVariable = [Enum].Parse(GetType(Enums.LynxVariable), VariablesDataGrid.Rows(e.RowIndex).Cells(0).Value)
                If VariablesDataGrid.Rows(e.RowIndex).Cells(1).Value = "" Then
                    configs.DriveVariables(selectedDrive, selectedVariable) = Nothing
                Else
                    configs.DriveVariables(selectedDrive, selectedVariable) = VariablesDataGrid.Rows(e.RowIndex).Cells(1).Value
                End If
            Catch ex As Exception
                MessageBox.Show("Bad data entered: " & ex.Message)
            End Try
        End If
    End Sub

    Private Sub PlusLimitComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlusLimitComboBox.SelectedIndexChanged
        ' Parses the listed name back into the IOLocation and stores it immediately for the
        ' selected drive.
        configs.DrivePlusLimit(selectedDrive) = [Enum].Parse(GetType(Enums.IOLocation), PlusLimitComboBox.SelectedItem)
    End Sub
    Private Sub MinusLimitComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinusLimitComboBox.SelectedIndexChanged
        configs.DriveMinusLimit(selectedDrive) = [Enum].Parse(GetType(Enums.IOLocation), MinusLimitComboBox.SelectedItem)
    End Sub

    Private Sub LimitsActiveHighCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LimitsActiveHighCheckBox.CheckedChanged
        ' Written as soon as the box changes, including when populateDataGrids sets it.
        configs.DriveLimitActiveHigh(selectedDrive) = LimitsActiveHighCheckBox.Checked
    End Sub
End Class
