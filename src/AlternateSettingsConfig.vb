''' <summary>
''' Lets the user edit the alternate settings of the one cassette size read from the switch at load.
''' All edits go to a private Configuration copy, so the shared configuration is untouched until OK.
''' Load copies that cassette's slice from helper.configs into config2, and setSettings pushes
''' config2 into the controls. Each control handler writes its change back into config2, and the add
''' and delete buttons grow or shrink the per-setting arrays. OK copies the slice back into
''' helper.configs and closes; Cancel closes without copying.
''' </summary>
Class AlternateSettingsConfig
    ''' <summary>
    ''' The caller must set this before the form is shown. Load closes the form if it is Nothing,
    ''' and its comm and configs members supply the switch reading and the shared configuration.
    ''' </summary>
    Public helper As ConfigHelper

    ''' <summary>
    ''' True only while setSettings fills the controls. Every change handler exits early while it is
    ''' set, so the events raised by programmatic updates are not written back into config2.
    ''' </summary>
    Dim changingSettings As Boolean
    ''' <summary>
    ''' Read once at load and used as the first index into every per-cassette array of both
    ''' configurations.
    ''' </summary>
    Dim selectedCassette As Enums.CassetteSwitch
    Private loaded As Boolean = False
    ''' <summary>
    ''' Working copy that holds only the selected cassette's slice. Edits land here and reach
    ''' helper.configs only through OKButton_Click.
    ''' </summary>
    Dim config2 As Configuration
    Private Sub AlternateSettingsConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        changingSettings = False
        ' Without a helper there is nothing to copy from, so the form shows a message and closes
        ' before touching any other state.
        If helper Is Nothing Then
            MessageBox.Show("ConfigHelper not Set!")
            Me.Close()
            Return
        End If
        ' The switch is read only here. Changing it while the form is open does not change which
        ' cassette is edited.
        selectedCassette = helper.comm.getCassetteSizeSwitch()
        Dim desc As String
        desc = ""
        ' selectedCassette is treated as bit flags, so several sensors can be listed. For example,
        ' S_8 plus HBAR gives "200MM sensor, H-Bar sensor". A separator is added only when
        ' desc already has text.
        If selectedCassette And Enums.CassetteSwitch.S_8 Then : desc &= "200MM sensor" : End If
        If selectedCassette And Enums.CassetteSwitch.S_6 Then : If desc <> "" Then : desc &= ", " : End If : desc &= "150MM sensor" : End If
        If selectedCassette And Enums.CassetteSwitch.S_5 Then : If desc <> "" Then : desc &= ", " : End If : desc &= "125MM sensor" : End If
        If selectedCassette And Enums.CassetteSwitch.S_4 Then : If desc <> "" Then : desc &= ", " : End If : desc &= "100MM sensor" : End If
        If selectedCassette And Enums.CassetteSwitch.S_3 Then : If desc <> "" Then : desc &= ", " : End If : desc &= "3 inch sensor" : End If
        If selectedCassette And Enums.CassetteSwitch.HBAR Then : If desc <> "" Then : desc &= ", " : End If : desc &= "H-Bar sensor" : End If
        ' The label is filled before the negative-value check below, so it is shown even when that
        ' check stops the load.
        CurrentCassetteSwitchesLabel.Text = "Current Cassette Switches: " & desc
        ' A negative value cannot index the per-cassette arrays, so loading stops here, before
        ' config2 is created and before loaded is set.
        If selectedCassette < 0 Then MessageBox.Show("oops") : Return

        config2 = New Configuration
        ' The scalars are copied first because the setup call and the loop bound below both read
        ' numberSettings from config2.
        config2.allowCassette(selectedCassette) = helper.configs.allowCassette(selectedCassette)
        config2.numberSettings(selectedCassette) = helper.configs.numberSettings(selectedCassette)
        config2.currentAltSettings(selectedCassette) = helper.configs.currentAltSettings(selectedCassette)
        ' Sizes config2's per-index arrays for numberSettings before the loop below fills them.
        ' AddCopyButton_Click passes the selected index as copyFrom; the other calls pass 0.
        config2.setupNumberSettingValues(config2.numberSettings(selectedCassette), selectedCassette, 0)
        ' numberSettings is the highest setting index, not a count, so the bound is inclusive. A
        ' value of 2 means settings 0, 1 and 2 are copied.
        For i = 0 To config2.numberSettings(selectedCassette)
            config2.elevatorSizeLabel(selectedCassette)(i) = helper.configs.elevatorSizeLabel(selectedCassette)(i)
            config2.elevatorFirstWafer(selectedCassette)(i) = helper.configs.elevatorFirstWafer(selectedCassette)(i)
            config2.elevatorStroke(selectedCassette)(i) = helper.configs.elevatorStroke(selectedCassette)(i)
            config2.elevatorInvertedFirstWafer(selectedCassette)(i) = helper.configs.elevatorInvertedFirstWafer(selectedCassette)(i)
            config2.elevatorInvertedStroke(selectedCassette)(i) = helper.configs.elevatorInvertedStroke(selectedCassette)(i)
            config2.elevatorWaferSpacing(selectedCassette)(i) = helper.configs.elevatorWaferSpacing(selectedCassette)(i)
            config2.mapperSpeed(selectedCassette)(i) = helper.configs.mapperSpeed(selectedCassette)(i)
            config2.mapperStartHeight(selectedCassette)(i) = helper.configs.mapperStartHeight(selectedCassette)(i)
            config2.mapperEndHeight(selectedCassette)(i) = helper.configs.mapperEndHeight(selectedCassette)(i)
            config2.mapperFirstWafer(selectedCassette)(i) = helper.configs.mapperFirstWafer(selectedCassette)(i)
            config2.mapperErrorMargin(selectedCassette)(i) = helper.configs.mapperErrorMargin(selectedCassette)(i)
            config2.interpolateEnable(selectedCassette)(i) = helper.configs.interpolateEnable(selectedCassette)(i)
            config2.interpolateSlotStart(selectedCassette)(i) = helper.configs.interpolateSlotStart(selectedCassette)(i)
            config2.interpolateSlotEnd(selectedCassette)(i) = helper.configs.interpolateSlotEnd(selectedCassette)(i)
            config2.interpolateRStart(selectedCassette)(i) = helper.configs.interpolateRStart(selectedCassette)(i)
            config2.interpolateREnd(selectedCassette)(i) = helper.configs.interpolateREnd(selectedCassette)(i)
            config2.interpolateTStart(selectedCassette)(i) = helper.configs.interpolateTStart(selectedCassette)(i)
            config2.interpolateTEnd(selectedCassette)(i) = helper.configs.interpolateTEnd(selectedCassette)(i)
            ' Slot validity is kept per slot, numbered 1 to 25, and each slot holds one flag per
            ' setting index.
            For j As Integer = 1 To 25
                config2.validSlotNumbers(selectedCassette, j)(i) = helper.configs.validSlotNumbers(selectedCassette, j)(i)
            Next
        Next

        setSettings()
        loaded = True
    End Sub
    ''' <summary>
    ''' Shows config2's state for the selected cassette: the allow box, the list of setting names,
    ''' the current selection, its name and its 25 slot check boxes. It is called after load and
    ''' after every change to the list or to the current setting.
    ''' </summary>
    Private Sub setSettings()
        changingSettings = True
        Me.AllowCassetteCheckBox.Checked = config2.allowCassette(selectedCassette)
        ' Clearing the selection and the items, then reselecting, raises SelectedIndexChanged. The
        ' flag set above turns those events into no-ops.
        Me.AltSettingsList.SelectedIndex = -1
        Me.AltSettingsList.Items.Clear()
        For i = 0 To config2.numberSettings(selectedCassette)
            Me.AltSettingsList.Items.Add(config2.elevatorSizeLabel(selectedCassette)(i))
        Next
        ' currentAltSettings must lie within 0 to numberSettings, the range of items just added,
        ' for this selection and the label lookup below to succeed.
        Me.AltSettingsList.SelectedIndex = config2.currentAltSettings(selectedCassette)
        Me.AtlSettingNameTextBox.Text = config2.elevatorSizeLabel(selectedCassette)(config2.currentAltSettings(selectedCassette))
        For j As Integer = 1 To 25
            ' Each box mirrors the flag for its slot at the current setting index.
            If config2.validSlotNumbers(selectedCassette, j)(config2.currentAltSettings(selectedCassette)) Then
                Me.ValidSlotNumberCheckBoxes.setChecked(j, True)
            Else
                Me.ValidSlotNumberCheckBoxes.setChecked(j, False)
            End If
        Next
        changingSettings = False
    End Sub

    ''' <summary>
    ''' The user's pick becomes the current setting, and setSettings then reloads the name box and
    ''' the slot boxes for it.
    ''' </summary>
    Private Sub AltSettingsList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AltSettingsList.SelectedIndexChanged
        If changingSettings Then Exit Sub
        ' With nothing selected, the current setting falls back to index 0.
        If Me.AltSettingsList.SelectedIndex < 0 Then
            config2.currentAltSettings(selectedCassette) = 0
        Else
            config2.currentAltSettings(selectedCassette) = Me.AltSettingsList.SelectedIndex
        End If
        setSettings()
    End Sub

    Private Sub AtlSettingNameTextBox_TextChanged(sender As Object, e As EventArgs) Handles AtlSettingNameTextBox.TextChanged
        If changingSettings Then Exit Sub
        ' Only the stored label changes here. The list entry shows the new name after the next
        ' setSettings call.
        config2.elevatorSizeLabel(selectedCassette)(config2.currentAltSettings(selectedCassette)) = Me.AtlSettingNameTextBox.Text
    End Sub
    Private Sub AllowCassetteCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles AllowCassetteCheckBox.CheckedChanged
        If changingSettings Then Exit Sub
        config2.allowCassette(selectedCassette) = Me.AllowCassetteCheckBox.Checked
    End Sub

    ''' <summary>
    ''' The slot and state come from the check box group. The flag is stored at the current setting
    ''' index, so picking another setting in the list changes which flags these boxes edit.
    ''' </summary>
    Private Sub ValidSlotNumberCheckBoxes_CheckedChanged(slot As Integer, state As Boolean) Handles ValidSlotNumberCheckBoxes.CheckedChanged
        If changingSettings Then Exit Sub
        If state Then
            config2.validSlotNumbers(selectedCassette, slot)(config2.currentAltSettings(selectedCassette)) = True
        Else
            config2.validSlotNumbers(selectedCassette, slot)(config2.currentAltSettings(selectedCassette)) = False
        End If
    End Sub

    Private Sub AddCopyButton_Click(sender As Object, e As EventArgs) Handles AddCopyButton.Click
        ' The setup call receives the new highest index before numberSettings is raised. For
        ' example, with numberSettings 2 and setting 1 selected, it gets 3 with source 1;
        ' numberSettings then becomes 3, and label 3 takes the typed name.
        config2.setupNumberSettingValues(config2.numberSettings(selectedCassette) + 1, selectedCassette, config2.currentAltSettings(selectedCassette))
        Try
            ' If an exception occurs, its message is shown and setSettings still runs, so the list
            ' reflects whatever count was stored. The selection stays on the setting that was
            ' current before the add.
            config2.numberSettings(selectedCassette) += 1
            config2.elevatorSizeLabel(selectedCassette)(config2.numberSettings(selectedCassette)) = Me.NewSettingsNameTextBox.Text
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        setSettings()
    End Sub

    Private Sub AddDefaultButton_Click(sender As Object, e As EventArgs) Handles AddDefaultButton.Click
        ' Same steps as AddCopyButton_Click, except that the source index passed is 0 rather than
        ' the current setting.
        config2.setupNumberSettingValues(config2.numberSettings(selectedCassette) + 1, selectedCassette, 0)
        Try
            config2.numberSettings(selectedCassette) += 1
            config2.elevatorSizeLabel(selectedCassette)(config2.numberSettings(selectedCassette)) = Me.NewSettingsNameTextBox.Text
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        setSettings()
    End Sub

    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        ' Deletes the current setting by shifting every later entry down one place. With
        ' numberSettings 3 and index 1, entries 2 and 3 move to 1 and 2, and the count then drops
        ' to 2.
        Dim ind As Integer = config2.currentAltSettings(selectedCassette)
        ' When the current setting is the last one, this range is empty and the count cut below
        ' removes it on its own.
        For j As Integer = ind To config2.numberSettings(selectedCassette) - 1
            For k As Integer = 1 To 25
                config2.validSlotNumbers(selectedCassette, k)(j) = config2.validSlotNumbers(selectedCassette, k)(j + 1)
            Next
            config2.elevatorSizeLabel(selectedCassette)(j) = config2.elevatorSizeLabel(selectedCassette)(j + 1)
            config2.elevatorFirstWafer(selectedCassette)(j) = config2.elevatorFirstWafer(selectedCassette)(j + 1)
            config2.elevatorStroke(selectedCassette)(j) = config2.elevatorStroke(selectedCassette)(j + 1)
            config2.elevatorInvertedFirstWafer(selectedCassette)(j) = config2.elevatorInvertedFirstWafer(selectedCassette)(j + 1)
            config2.elevatorInvertedStroke(selectedCassette)(j) = config2.elevatorInvertedStroke(selectedCassette)(j + 1)
            config2.elevatorWaferSpacing(selectedCassette)(j) = config2.elevatorWaferSpacing(selectedCassette)(j + 1)
            config2.mapperSpeed(selectedCassette)(j) = config2.mapperSpeed(selectedCassette)(j + 1)
            config2.mapperStartHeight(selectedCassette)(j) = config2.mapperStartHeight(selectedCassette)(j + 1)
            config2.mapperEndHeight(selectedCassette)(j) = config2.mapperEndHeight(selectedCassette)(j + 1)
            config2.mapperFirstWafer(selectedCassette)(j) = config2.mapperFirstWafer(selectedCassette)(j + 1)
            config2.mapperErrorMargin(selectedCassette)(j) = config2.mapperErrorMargin(selectedCassette)(j + 1)
            config2.interpolateEnable(selectedCassette)(j) = config2.interpolateEnable(selectedCassette)(j + 1)
            config2.interpolateSlotStart(selectedCassette)(j) = config2.interpolateSlotStart(selectedCassette)(j + 1)
            config2.interpolateSlotEnd(selectedCassette)(j) = config2.interpolateSlotEnd(selectedCassette)(j + 1)
            config2.interpolateRStart(selectedCassette)(j) = config2.interpolateRStart(selectedCassette)(j + 1)
            config2.interpolateREnd(selectedCassette)(j) = config2.interpolateREnd(selectedCassette)(j + 1)
            config2.interpolateTStart(selectedCassette)(j) = config2.interpolateTStart(selectedCassette)(j + 1)
            config2.interpolateTEnd(selectedCassette)(j) = config2.interpolateTEnd(selectedCassette)(j + 1)
        Next
        ' With numberSettings 0 only one setting exists, and it is never removed. The shifting
        ' loop above ran from 0 to -1 and did nothing.
        If config2.numberSettings(selectedCassette) > 0 Then
            config2.numberSettings(selectedCassette) -= 1
            ' Cut to the new count, so that a setting added next is a fresh copy.
            config2.setupNumberSettingValues(config2.numberSettings(selectedCassette), selectedCassette, 0)
            ' Keeps the current index inside the new range. Deleting index 3 of 0..3 leaves 0..2,
            ' so the selection moves to 2.
            If config2.currentAltSettings(selectedCassette) > config2.numberSettings(selectedCassette) Then
                config2.currentAltSettings(selectedCassette) -= 1
            End If
        End If
        setSettings()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' The scalars are written first because the setup call and the loop below read the count
        ' from helper.configs.
        helper.configs.allowCassette(selectedCassette) = config2.allowCassette(selectedCassette)
        helper.configs.numberSettings(selectedCassette) = config2.numberSettings(selectedCassette)
        helper.configs.currentAltSettings(selectedCassette) = config2.currentAltSettings(selectedCassette)
        ' Brings the shared arrays to the edited count before the loop writes indices 0 to
        ' numberSettings into them. Only the selected cassette's slice of helper.configs is
        ' touched.
        helper.configs.setupNumberSettingValues(helper.configs.numberSettings(selectedCassette), selectedCassette, 0)
        For i = 0 To config2.numberSettings(selectedCassette)
            helper.configs.elevatorSizeLabel(selectedCassette)(i) = config2.elevatorSizeLabel(selectedCassette)(i)
            helper.configs.elevatorFirstWafer(selectedCassette)(i) = config2.elevatorFirstWafer(selectedCassette)(i)
            helper.configs.elevatorStroke(selectedCassette)(i) = config2.elevatorStroke(selectedCassette)(i)
            helper.configs.elevatorInvertedFirstWafer(selectedCassette)(i) = config2.elevatorInvertedFirstWafer(selectedCassette)(i)
            helper.configs.elevatorInvertedStroke(selectedCassette)(i) = config2.elevatorInvertedStroke(selectedCassette)(i)
            helper.configs.elevatorWaferSpacing(selectedCassette)(i) = config2.elevatorWaferSpacing(selectedCassette)(i)
            helper.configs.mapperSpeed(selectedCassette)(i) = config2.mapperSpeed(selectedCassette)(i)
            helper.configs.mapperStartHeight(selectedCassette)(i) = config2.mapperStartHeight(selectedCassette)(i)
            helper.configs.mapperEndHeight(selectedCassette)(i) = config2.mapperEndHeight(selectedCassette)(i)
            helper.configs.mapperFirstWafer(selectedCassette)(i) = config2.mapperFirstWafer(selectedCassette)(i)
            helper.configs.mapperErrorMargin(selectedCassette)(i) = config2.mapperErrorMargin(selectedCassette)(i)
            helper.configs.interpolateEnable(selectedCassette)(i) = config2.interpolateEnable(selectedCassette)(i)
            helper.configs.interpolateSlotStart(selectedCassette)(i) = config2.interpolateSlotStart(selectedCassette)(i)
            helper.configs.interpolateSlotEnd(selectedCassette)(i) = config2.interpolateSlotEnd(selectedCassette)(i)
            helper.configs.interpolateRStart(selectedCassette)(i) = config2.interpolateRStart(selectedCassette)(i)
            helper.configs.interpolateREnd(selectedCassette)(i) = config2.interpolateREnd(selectedCassette)(i)
            helper.configs.interpolateTStart(selectedCassette)(i) = config2.interpolateTStart(selectedCassette)(i)
            helper.configs.interpolateTEnd(selectedCassette)(i) = config2.interpolateTEnd(selectedCassette)(i)
            For j As Integer = 1 To 25
                helper.configs.validSlotNumbers(selectedCassette, j)(i) = config2.validSlotNumbers(selectedCassette, j)(i)
            Next
        Next
        ' The form closes only after the whole slice has been copied back.
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles TheCancelButton.Click
        ' Closing without copying discards every edit held in config2 and leaves helper.configs as
        ' it was at load.
        Me.Close()
    End Sub
End Class
