' Event handlers for a setup form that pass user input to a helper object. Button clicks become
' runThreadedCommand requests built from a command, a slot number, a drive, a position and an
' option string, and edits to text, combo and spinner controls go to helper methods that store
' settings. The helper raises updatePositionInterlocks and updateSelectedInterlock, which this
' form handles to mirror the interlock list and the selected interlock's fields in its controls.
' Those handlers write a control only when its value differs, because writing an editor raises its
' change handler, which would send the value straight back to the helper. One text entry enables
' or disables all I/O combos and motor-settings I/O pickers at once, and one increment box sets
' the step of every position spinner and keeps two sibling increment boxes in step.
Partial Public Class SFSetupForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends MoveMotorToPosition for drive S to UP. The slot argument is 0 and the option string is
    ''' empty, as in every command handler here except the two cassette handlers.
    ''' MacroZUpButton_Click sends exactly the same request.
    ''' </summary>
    Private Sub MacroSpinUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MacroSpinUpButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.S, Enums.Position.UP, "")
    End Sub

    ''' <summary>
    ''' Runs InitializeDrive on drive F with HOME as the position, unlike the move handlers, which
    ''' pass a target position.
    ''' </summary>
    Private Sub InitializeMacroFlipButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitializeMacroFlipButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.InitializeDrive, 0, Enums.Drive.F, Enums.Position.HOME, "")
    End Sub

    ''' <summary>
    ''' Sends PickUpMacro for drive F with MACRO; FlipMacroUpButton_Click sends the identical
    ''' request.
    ''' </summary>
    Private Sub MoveMacroFlipUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveMacroFlipUpButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.PickUpMacro, 0, Enums.Drive.F, Enums.Position.MACRO, "")
    End Sub


    ''' <summary>
    ''' Sends PutDownMacro for drive F with DOWN; FlipMacroDownButton_Click sends the identical
    ''' request, while the two 180 buttons pass UP with the same command.
    ''' </summary>
    Private Sub MoveMacroFlipDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveMacroFlipDownButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.PutDownMacro, 0, Enums.Drive.F, Enums.Position.DOWN, "")
    End Sub


    ''' <summary>
    ''' Same request as MacroSpinUpButton_Click: drive S to UP.
    ''' </summary>
    Private Sub MacroZUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MacroZUpButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.S, Enums.Position.UP, "")
    End Sub

    ''' <summary>
    ''' RotateMacroButton_Click and MoveMacroRButton_Click both move drive R to MACRO with identical
    ''' arguments.
    ''' </summary>
    Private Sub RotateMacroButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateMacroButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.R, Enums.Position.MACRO, "")
    End Sub

    Private Sub MoveMacroRButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveMacroRButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.R, Enums.Position.MACRO, "")
    End Sub

    ''' <summary>
    ''' Moves drive T to MACRO, the counterpart of the drive R move to MACRO above.
    ''' </summary>
    Private Sub MoveMacroTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveMacroTButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.T, Enums.Position.MACRO, "")
    End Sub

    ''' <summary>
    ''' Drive S to DOWN; MacroZDownButton_Click sends the identical request.
    ''' </summary>
    Private Sub MacroSpinDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MacroSpinDownButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.S, Enums.Position.DOWN, "")
    End Sub


    ''' <summary>
    ''' Passes the text box itself, not its text, to the helper method with the same name.
    ''' </summary>
    Private Sub TSlewSpeedTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSlewSpeedTextBox.TextChanged
        helper.TSlewSpeedTextBox_TextChanged(TSlewSpeedTextBox)
    End Sub

    ''' <summary>
    ''' Selection changes are forwarded only while the form-level updatingCassetteSize flag is
    ''' False, so any change raised while that flag is set is ignored here.
    ''' </summary>
    Private Sub WaferSizeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaferSizeComboBox.SelectedIndexChanged
        If updatingCassetteSize = False Then
            helper.WaferSizeComboBox_SelectedIndexChanged(WaferSizeComboBox)
        End If
    End Sub

    Private Sub CassetteSizeLabelTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CassetteSizeLabelTextBox.TextChanged
        helper.CassetteSizeLabelTextBox_TextChanged(CassetteSizeLabelTextBox)
    End Sub

    Private Sub MacroZDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MacroZDownButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.S, Enums.Position.DOWN, "")
    End Sub


    Private Sub FlipMacroUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlipMacroUpButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.PickUpMacro, 0, Enums.Drive.F, Enums.Position.MACRO, "")
    End Sub

    Private Sub FlipMacroDown180Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlipMacroDown180Button.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.PutDownMacro, 0, Enums.Drive.F, Enums.Position.UP, "")
    End Sub

    ''' <summary>
    ''' Each I/O combo handler below passes its own combo to the like-named helper method. Users can
    ''' change these combos only after IOPasswordTextBox has enabled them, but a selection set by
    ''' code still raises these handlers.
    ''' </summary>
    Private Sub CassetteSwitchIOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CassetteSwitchIOComboBox.SelectedIndexChanged
        helper.CassetteSwitchIOComboBox_SelectedIndexChanged(CassetteSwitchIOComboBox)
    End Sub

    Private Sub WaferSize3IOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaferSize3IOComboBox.SelectedIndexChanged
        helper.WaferSize3IOComboBox_SelectedIndexChanged(WaferSize3IOComboBox)
    End Sub

    Private Sub WaferSize4IOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaferSize4IOComboBox.SelectedIndexChanged
        helper.WaferSize4IOComboBox_SelectedIndexChanged(WaferSize4IOComboBox)
    End Sub

    Private Sub WaferSize5IOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaferSize5IOComboBox.SelectedIndexChanged
        helper.WaferSize5IOComboBox_SelectedIndexChanged(WaferSize5IOComboBox)
    End Sub

    Private Sub WaferSize6IOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaferSize6IOComboBox.SelectedIndexChanged
        helper.WaferSize6IOComboBox_SelectedIndexChanged(WaferSize6IOComboBox)
    End Sub

    Private Sub WaferSize8IOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaferSize8IOComboBox.SelectedIndexChanged
        helper.WaferSize8IOComboBox_SelectedIndexChanged(WaferSize8IOComboBox)
    End Sub

    Private Sub StageVacSensorIOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageVacSensorIOComboBox.SelectedIndexChanged
        helper.StageVacSensorIOComboBox_SelectedIndexChanged(StageVacSensorIOComboBox)
    End Sub

    Private Sub EndEffectorVacSensorIOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndEffectorVacSensorIOComboBox.SelectedIndexChanged
        helper.EndEffectorVacSensorIOComboBox_SelectedIndexChanged(EndEffectorVacSensorIOComboBox)
    End Sub

    Private Sub WaferMapperSensorIOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaferMapperSensorIOComboBox.SelectedIndexChanged
        helper.WaferMapperSensorIOComboBox_SelectedIndexChanged(WaferMapperSensorIOComboBox)
    End Sub

    Private Sub MapperEnableIOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapperEnableIOComboBox.SelectedIndexChanged
        helper.MapperEnableIOComboBox_SelectedIndexChanged(MapperEnableIOComboBox)
    End Sub

    Private Sub StageVacSolenoidIOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageVacSolenoidIOComboBox.SelectedIndexChanged
        helper.StageVacSolenoidIOComboBox_SelectedIndexChanged(StageVacSolenoidIOComboBox)
    End Sub

    Private Sub EndEffectorVacSolenoidIOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndEffectorVacSolenoidIOComboBox.SelectedIndexChanged
        helper.EndEffectorVacSolenoidIOComboBox_SelectedIndexChanged(EndEffectorVacSolenoidIOComboBox)
    End Sub


    Private Sub SystemVacSensorIOComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SystemVacSensorIOComboBox.SelectedIndexChanged
        helper.SystemVacSensorIOComboBox_SelectedIndexChanged(SystemVacSensorIOComboBox)
    End Sub


    ''' <summary>
    ''' Runs on every keystroke: the I/O controls are enabled only while the whole text equals the
    ''' fixed string exactly, with no trimming. Any other text, including an empty box or one extra
    ''' character, takes the Else branch and disables them all again.
    ''' </summary>
    Private Sub IOPasswordTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IOPasswordTextBox.TextChanged
        If IOPasswordTextBox.Text = "NotPassword" Then

            ' The thirteen combos in this branch are repeated in the Else branch; a combo added to
            ' only one branch would stay in whichever state it last received.
            CassetteSwitchIOComboBox.Enabled = True
            WaferSize3IOComboBox.Enabled = True
            WaferSize4IOComboBox.Enabled = True
            WaferSize5IOComboBox.Enabled = True
            WaferSize6IOComboBox.Enabled = True
            WaferSize8IOComboBox.Enabled = True
            StageVacSensorIOComboBox.Enabled = True
            EndEffectorVacSensorIOComboBox.Enabled = True
            WaferMapperSensorIOComboBox.Enabled = True
            StageVacSolenoidIOComboBox.Enabled = True
            EndEffectorVacSolenoidIOComboBox.Enabled = True
            SystemVacSensorIOComboBox.Enabled = True
            MapperEnableIOComboBox.Enabled = True

            ' The six motor-settings panels switch their I/O pickers through enableIOSelection,
            ' using the same flag as the combos above.
            RMotorSettings.enableIOSelection(True)
            TMotorSettings.enableIOSelection(True)
            UMotorSettings.enableIOSelection(True)
            FMotorSettings.enableIOSelection(True)
            SMotorSettings.enableIOSelection(True)
            ElevatorMotorSettings1.enableIOSelection(True)


        Else

            CassetteSwitchIOComboBox.Enabled = False
            WaferSize3IOComboBox.Enabled = False
            WaferSize4IOComboBox.Enabled = False
            WaferSize5IOComboBox.Enabled = False
            WaferSize6IOComboBox.Enabled = False
            WaferSize8IOComboBox.Enabled = False
            StageVacSensorIOComboBox.Enabled = False
            EndEffectorVacSensorIOComboBox.Enabled = False
            WaferMapperSensorIOComboBox.Enabled = False
            StageVacSolenoidIOComboBox.Enabled = False
            EndEffectorVacSolenoidIOComboBox.Enabled = False
            SystemVacSensorIOComboBox.Enabled = False
            MapperEnableIOComboBox.Enabled = False

            RMotorSettings.enableIOSelection(False)
            TMotorSettings.enableIOSelection(False)
            UMotorSettings.enableIOSelection(False)
            FMotorSettings.enableIOSelection(False)
            SMotorSettings.enableIOSelection(False)
            ElevatorMotorSettings1.enableIOSelection(False)


        End If
    End Sub


    ''' <summary>
    ''' The testMapper, GetStage and PutStage handlers all pass drive E and HOME with slot 0; only
    ''' the command value differs.
    ''' </summary>
    Private Sub testMapperButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles testMapperButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.testMapperButton_Click, 0, Enums.Drive.E, Enums.Position.HOME, "")
    End Sub

    Private Sub GetStageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetStageButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.GetStageButton_Click, 0, Enums.Drive.E, Enums.Position.HOME, "")
    End Sub


    Private Sub PutStageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PutStageButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.PutStageButton_Click, 0, Enums.Drive.E, Enums.Position.HOME, "")
    End Sub

    ''' <summary>
    ''' The four macro get/put buttons share two command values, and the position separates them:
    ''' DOWN here and in PutMacroDownButton_Click, UP in the GetMacroUp and PutMacroUp handlers.
    ''' </summary>
    Private Sub GetMacroDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetMacroDownButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.GetMacroButton_Click, 0, Enums.Drive.E, Enums.Position.DOWN, "")
    End Sub


    Private Sub PutMacroDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PutMacroDownButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.PutMacroButton_Click, 0, Enums.Drive.E, Enums.Position.DOWN, "")
    End Sub

    Private Sub GetMacroUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetMacroUpButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.GetMacroButton_Click, 0, Enums.Drive.E, Enums.Position.UP, "")
    End Sub

    Private Sub PutMacroUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PutMacroUpButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.PutMacroButton_Click, 0, Enums.Drive.E, Enums.Position.UP, "")
    End Sub

    ''' <summary>
    ''' The slot combo must have a selected item whose text is an integer. If it does not,
    ''' Integer.Parse throws, and with no Try here the exception leaves the handler before any
    ''' command is sent.
    ''' </summary>
    Private Sub GetCassetteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetCassetteButton.Click
        ' The option string is "Inverted" when the checkbox is ticked and stays empty otherwise.
        ' These two cassette handlers are the only ones that pass a non-empty option or a non-zero
        ' slot.
        Dim invert As String = ""
        If UseInvertedPositionForGetPutCassetteButtons.Checked = True Then
            invert = "Inverted"
        End If
        helper.runThreadedCommand(Enums.ThreadedCommand.GetCassetteButton_Click, _
                                  Integer.Parse(CStr(GetPutWaferSlotComboBox.SelectedItem)), _
                                  Enums.Drive.E, _
                                  Enums.Position.HOME, _
                                  invert)
    End Sub
    ''' <summary>
    ''' Same slot parsing and inversion choice as GetCassetteButton_Click, with the put command
    ''' instead of the get command.
    ''' </summary>
    Private Sub PutWaferCassetteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PutWaferCassetteButton.Click
        Dim invert As String = ""
        If UseInvertedPositionForGetPutCassetteButtons.Checked = True Then
            invert = "Inverted"
        End If
        helper.runThreadedCommand(Enums.ThreadedCommand.PutWaferCassetteButton_Click, _
                                  Integer.Parse(CStr(GetPutWaferSlotComboBox.SelectedItem)), _
                                  Enums.Drive.E, _
                                  Enums.Position.HOME, _
                                  invert)
    End Sub

    ''' <summary>
    ''' The laser on and off buttons call the helper directly instead of going through
    ''' runThreadedCommand.
    ''' </summary>
    Private Sub MapperLaserOnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapperLaserOnButton.Click
        helper.MapperLaserOnButton_Click()
    End Sub


    Private Sub MapperLaserOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapperLaserOffButton.Click
        helper.MapperLaserOffButton_Click()
    End Sub

    ''' <summary>
    ''' Passes the elevator test speed box itself to the helper, in the same way as the slew-speed
    ''' boxes.
    ''' </summary>
    Private Sub ElevatorTestSlewSpeedTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ElevatorTestSlewSpeedTextBox.TextChanged
        helper.ElevatorTestSlewSpeedTextBox_TextChanged(ElevatorTestSlewSpeedTextBox)

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when the button becomes checked and when it becomes unchecked, so
    ''' the helper is called on each change and receives the button, including its current Checked
    ''' state.
    ''' </summary>
    Private Sub PutPositionRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles PutPositionRadioButton.CheckedChanged
        helper.PutPositionRadioButton_CheckedChanged(PutPositionRadioButton)

    End Sub



    Private Sub GetPositionRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles GetPositionRadioButton.CheckedChanged
        helper.GetPositionRadioButton_CheckedChanged(GetPositionRadioButton)

    End Sub


    ''' <summary>
    ''' Asks the helper to show a readout of the robot positions; the call takes no arguments.
    ''' </summary>
    Private Sub ShowRobotPositionsButton_Click(sender As System.Object, e As System.EventArgs) Handles ShowRobotPositionsButton.Click
        helper.ShowPositionReadout()
    End Sub
    ''' <summary>
    ''' Each interlock handler passes the list's SelectedIndex, which is -1 when nothing is
    ''' selected, followed by False. Every interlock call in this file passes False as that last
    ''' argument.
    ''' </summary>
    Private Sub AddNewInterlockButton_Click(sender As Object, e As EventArgs) Handles AddNewInterlockButton.Click
        helper.AddNewInterlock(PositionInterlocksDisplayListBox.SelectedIndex, False)
    End Sub

    Private Sub DeleteSelectedInterlockButton_Click(sender As Object, e As EventArgs) Handles DeleteSelectedInterlockButton.Click
        helper.DeleteSelectedInterlock(PositionInterlocksDisplayListBox.SelectedIndex, False)
    End Sub

    Private Sub PositionInterlocksDisplayListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PositionInterlocksDisplayListBox.SelectedIndexChanged
        helper.PositionInterlocksDisplayListBox_SelectedIndexChanged(PositionInterlocksDisplayListBox, False)


    End Sub

    Private Sub InterlockPositionComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles InterlockPositionComboBox.SelectedIndexChanged
        helper.InterlockPositionComboBox_SelectedIndexChanged(InterlockPositionComboBox, PositionInterlocksDisplayListBox.SelectedIndex, False)
    End Sub

    Private Sub InterlockIOComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles InterlockIOComboBox.SelectedIndexChanged
        helper.InterlockIOComboBox_SelectedIndexChanged(InterlockIOComboBox, PositionInterlocksDisplayListBox.SelectedIndex, False)
    End Sub


    Private Sub InterlockValueCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles InterlockValueCheckBox.CheckedChanged
        helper.InterlockValueCheckBox_CheckedChanged(InterlockValueCheckBox.Checked, PositionInterlocksDisplayListBox.SelectedIndex, False)
    End Sub

    ''' <summary>
    ''' Handles the helper's list event. When helper.configs.showIOConfig is True, the descriptions
    ''' go to PositionInterlocksDisplayListBox; otherwise they go to
    ''' InterlockPolarityCheckedListBox. The list is updated in place instead of being cleared and
    ''' refilled, so rows whose text is unchanged are left as they are.
    ''' </summary>
    Private Sub updatePositionInterlocks(descriptions() As String) Handles helper.updatePositionInterlocks
        If (helper.configs.showIOConfig) Then
            ' First pass: only rows that already exist are compared, and a row is overwritten only
            ' when its text differs.
            For c As Integer = 0 To descriptions.Length - 1
                If (c < PositionInterlocksDisplayListBox.Items.Count) Then
                    If (PositionInterlocksDisplayListBox.Items(c) <> descriptions(c)) Then
                        PositionInterlocksDisplayListBox.Items(c) = descriptions(c)
                    End If
                End If
            Next

            ' Second pass: the list is brought to exactly descriptions.Length rows by appending
            ' the extra descriptions or by removing rows from the end. Example: with 5 rows and 3
            ' descriptions, rows 0 to 2 are compared, then rows 4 and 3 are removed. With 3 rows
            ' and 5 descriptions, descriptions 3 and 4 are appended. An empty array empties the
            ' list.
            If (descriptions.Length > PositionInterlocksDisplayListBox.Items.Count) Then
                For d As Integer = PositionInterlocksDisplayListBox.Items.Count To descriptions.Length - 1
                    PositionInterlocksDisplayListBox.Items.Add(descriptions(d))
                Next
            Else
                While (descriptions.Length < PositionInterlocksDisplayListBox.Items.Count)
                    PositionInterlocksDisplayListBox.Items.RemoveAt(PositionInterlocksDisplayListBox.Items.Count - 1)
                End While
            End If
        Else
            ' The same two-pass sync as above, applied to the polarity list when the I/O
            ' configuration view is off.
            For c As Integer = 0 To descriptions.Length - 1
                If (c < InterlockPolarityCheckedListBox.Items.Count) Then
                    If (InterlockPolarityCheckedListBox.Items(c) <> descriptions(c)) Then
                        InterlockPolarityCheckedListBox.Items(c) = descriptions(c)
                    End If
                End If
            Next

            If (descriptions.Length > InterlockPolarityCheckedListBox.Items.Count) Then
                For d As Integer = InterlockPolarityCheckedListBox.Items.Count To descriptions.Length - 1
                    InterlockPolarityCheckedListBox.Items.Add(descriptions(d))
                Next
            Else
                While (descriptions.Length < InterlockPolarityCheckedListBox.Items.Count)
                    InterlockPolarityCheckedListBox.Items.RemoveAt(InterlockPolarityCheckedListBox.Items.Count - 1)
                End While
            End If

        End If

    End Sub

    ''' <summary>
    ''' Copies the selected interlock's values into the editor controls. Each write is guarded
    ''' because setting a control raises its handler in this form, which would pass the same value
    ''' back to the helper for the current SelectedIndex.
    ''' </summary>
    Private Sub updateSelectedInterlock(pos As Enums.Position, io As Enums.IOLocation, val As Boolean, desc As String, errorstring As String, hardstop As Boolean) Handles helper.updateSelectedInterlock
        ' Enum values are matched to combo items by their ToString names, so the combo items must
        ' be the enum names for a match.
        If (InterlockPositionComboBox.SelectedItem <> pos.ToString) Then
            InterlockPositionComboBox.SelectedItem = pos.ToString
        End If
        If (InterlockIOComboBox.SelectedItem <> io.ToString) Then
            InterlockIOComboBox.SelectedItem = io.ToString
        End If
        ' The checkbox, description, error string and hard stop editors use the same
        ' compare-before-write guard as the combos above.
        If (InterlockValueCheckBox.Checked <> val) Then InterlockValueCheckBox.Checked = val
        If (Not InterlockDescriptionTextBox.Text = desc) Then InterlockDescriptionTextBox.Text = desc
        If (Not InterlockErrorStringTextBox.Text = errorstring) Then InterlockErrorStringTextBox.Text = errorstring
        If (InterlockHardStopEnabledCheckBox.Checked <> hardstop) Then InterlockHardStopEnabledCheckBox.Checked = hardstop
    End Sub


    ''' <summary>
    ''' Passes the port combo to the helper, which handles the selected robot port.
    ''' </summary>
    Private Sub RobotPortComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RobotPortComboBox.SelectedIndexChanged
        helper.RobotPortComboBox_SelectedIndexChanged(RobotPortComboBox)
    End Sub

    ''' <summary>
    ''' Moves drive R to MAPPING, the position that MapPosRNumbers stores below.
    ''' </summary>
    Private Sub MoveMapRButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveMapRButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveMotorToPosition, 0, Enums.Drive.R, Enums.Position.MAPPING, "")
    End Sub

    ''' <summary>
    ''' Each spinner below stores its value for one fixed pair of drive and position through
    ''' setDriveMovePosition, and the spinner is passed whole.
    ''' </summary>
    Private Sub MacroUpPosNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles MacroUpPosNumbers.ValueChanged
        helper.setDriveMovePosition(Enums.Drive.S, Enums.Position.UP, MacroUpPosNumbers)
    End Sub

    Private Sub MacroDownPosNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles MacroDownPosNumbers.ValueChanged
        helper.setDriveMovePosition(Enums.Drive.S, Enums.Position.DOWN, MacroDownPosNumbers)
    End Sub

    Private Sub StagePosRNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles StagePosRNumbers.ValueChanged
        helper.setDriveMovePosition(Enums.Drive.R, Enums.Position.STAGE, StagePosRNumbers)
    End Sub

    Private Sub CassettePosRNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles CassettePosRNumbers.ValueChanged
        helper.setDriveMovePosition(Enums.Drive.R, Enums.Position.CASSETTE, CassettePosRNumbers)
    End Sub

    Private Sub MacroPosRNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles MacroPosRNumbers.ValueChanged
        helper.setDriveMovePosition(Enums.Drive.R, Enums.Position.MACRO, MacroPosRNumbers)
    End Sub

    Private Sub MapPosRNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles MapPosRNumbers.ValueChanged
        helper.setDriveMovePosition(Enums.Drive.R, Enums.Position.MAPPING, MapPosRNumbers)
    End Sub

    ''' <summary>
    ''' The drive T handlers check helper for Nothing first, so a value change raised while helper
    ''' is not yet assigned is ignored instead of throwing. The R, S and U handlers have no such
    ''' check.
    ''' </summary>
    Private Sub StagePosTNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles StagePosTNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.setDriveMovePosition(Enums.Drive.T, Enums.Position.STAGE, StagePosTNumbers)
        End If

    End Sub

    Private Sub CassettePosTNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles CassettePosTNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.setDriveMovePosition(Enums.Drive.T, Enums.Position.CASSETTE, CassettePosTNumbers)
        End If
    End Sub

    Private Sub MacroPosTNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles MacroPosTNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.setDriveMovePosition(Enums.Drive.T, Enums.Position.MACRO, MacroPosTNumbers)
        End If
    End Sub

    ''' <summary>
    ''' The retract spinner stores drive T's HOME position; there is no separate retract position
    ''' value.
    ''' </summary>
    Private Sub RetractPosTNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles RetractPosTNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.setDriveMovePosition(Enums.Drive.T, Enums.Position.HOME, RetractPosTNumbers)
        End If
    End Sub

    ''' <summary>
    ''' UpPosZNumbers and DownPosZNumbers store drive U's UP and DOWN positions, not those of drive
    ''' S.
    ''' </summary>
    Private Sub UpPosZNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles UpPosZNumbers.ValueChanged
        helper.setDriveMovePosition(Enums.Drive.U, Enums.Position.UP, UpPosZNumbers)
    End Sub

    Private Sub DownPosZNumbers_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DownPosZNumbers.ValueChanged
        helper.setDriveMovePosition(Enums.Drive.U, Enums.Position.DOWN, DownPosZNumbers)
    End Sub

    ''' <summary>
    ''' Parses the text as a Decimal and applies it as the Increment of every position,
    ''' interpolation, cassette and mapper spinner. If parsing fails, for example on empty or
    ''' non-numeric text, all three increment boxes turn red and every spinner keeps its previous
    ''' step. A negative value such as "-1" parses, but NumericUpDown rejects a negative Increment
    ''' on the first assignment, so the boxes also turn red and no spinner changes.
    ''' </summary>
    Private Sub UpdownIncrementTextBox1_TextChanged(sender As Object, e As EventArgs) Handles UpDownIncrementTextBox1.TextChanged
        Try
            Dim x As Decimal
            x = Decimal.Parse(UpDownIncrementTextBox1.Text)
            MacroUpPosNumbers.Increment = x
            MacroDownPosNumbers.Increment = x

            StagePosRNumbers.Increment = x
            CassettePosRNumbers.Increment = x
            MacroPosRNumbers.Increment = x
            MapPosRNumbers.Increment = x

            StagePosTNumbers.Increment = x
            CassettePosTNumbers.Increment = x
            MacroPosTNumbers.Increment = x
            RetractPosTNumbers.Increment = x

            UpPosZNumbers.Increment = x
            DownPosZNumbers.Increment = x


            InterpolateStartRNumbers.Increment = x
            InterpolateStartTNumbers.Increment = x
            InterpolateEndRNumbers.Increment = x
            InterpolateEndTNumbers.Increment = x

            WaferSpacingNumbers.Increment = x
            StrokeNumbers.Increment = x
            Wafer1ZNumbers.Increment = x
            InvertedWafer1ZNumbers.Increment = x
            InvertedStrokeNumbers.Increment = x

            MapperStartNumbers.Increment = x
            MapperEndNumbers.Increment = x
            MapperFirstWaferNumbers.Increment = x
            MapperMarginNumbers.Increment = x
            MapperSpeedNumbers.Increment = x

            ' Writing box 2 raises UpDownIncrementTextBox2_TextChanged, which finds the two texts
            ' equal and stops there. These inequality checks are what end the copying back and
            ' forth between the boxes.
            If UpDownIncrementTextBox1.Text <> UpDownIncrementTextBox2.Text Then
                UpDownIncrementTextBox2.Text = UpDownIncrementTextBox1.Text
            End If

            If UpDownIncrementTextBox1.Text <> UpDownIncrementTextBox3.Text Then
                UpDownIncrementTextBox3.Text = UpDownIncrementTextBox1.Text
            End If
            ' The three boxes turn white only after every Increment assignment has succeeded, and
            ' they always share one color.
            UpDownIncrementTextBox1.BackColor = Color.White
            UpDownIncrementTextBox2.BackColor = Color.White
            UpDownIncrementTextBox3.BackColor = Color.White
        Catch ex As Exception
            UpDownIncrementTextBox1.BackColor = Color.Red
            UpDownIncrementTextBox2.BackColor = Color.Red
            UpDownIncrementTextBox3.BackColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' An edit in box 2 is copied into box 1, which runs the handler above to parse, apply and
    ''' color. That handler then finds box 2's text already equal and does not write it back.
    ''' </summary>
    Private Sub UpDownIncrementTextBox2_TextChanged(sender As Object, e As EventArgs) Handles UpDownIncrementTextBox2.TextChanged
        If UpDownIncrementTextBox1.Text <> UpDownIncrementTextBox2.Text Then
            UpDownIncrementTextBox1.Text = UpDownIncrementTextBox2.Text
        End If
    End Sub

    ''' <summary>
    ''' Passes the description text, not the control, to the helper, together with the selected
    ''' index and the same False flag.
    ''' </summary>
    Private Sub InterlockDescriptionTextBox_TextChanged(sender As Object, e As EventArgs) Handles InterlockDescriptionTextBox.TextChanged
        helper.InterlockDescriptionTextBox_TextChanged(InterlockDescriptionTextBox.Text, PositionInterlocksDisplayListBox.SelectedIndex, False)
    End Sub

    ''' <summary>
    ''' Unlike the description handler, this one passes the checkbox itself, not its Checked value.
    ''' </summary>
    Private Sub InterlockHardStopEnabledCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles InterlockHardStopEnabledCheckBox.CheckedChanged
        helper.InterlockHardStopEnabledCheckBox_CheckedChanged(InterlockHardStopEnabledCheckBox, PositionInterlocksDisplayListBox.SelectedIndex, False)
    End Sub

    Private Sub ShowAltSettingsConfigButton_Click(sender As Object, e As EventArgs) Handles ShowAltSettingsConfigButton.Click
        helper.ShowAltSettingsConfigButton_Click()
    End Sub

    ''' <summary>
    ''' Passes the checkbox state to setAutoCheckCassette each time it changes, in either direction.
    ''' </summary>
    Private Sub CheckCassetteSwitchesCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CheckCassetteSwitchesCheckBox.CheckedChanged
        helper.setAutoCheckCassette(CheckCassetteSwitchesCheckBox.Checked)
    End Sub

    ''' <summary>
    ''' Same request as MoveMacroFlipDownButton_Click: PutDownMacro for drive F with DOWN.
    ''' </summary>
    Private Sub FlipMacroDownButton_Click(sender As Object, e As EventArgs) Handles FlipMacroDownButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.PutDownMacro, 0, Enums.Drive.F, Enums.Position.DOWN, "")
    End Sub

    ''' <summary>
    ''' Same request as FlipMacroDown180Button_Click: PutDownMacro with UP instead of DOWN.
    ''' </summary>
    Private Sub MoveMacroFlipDown180Button_Click(sender As Object, e As EventArgs) Handles MoveMacroFlipDown180Button.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.PutDownMacro, 0, Enums.Drive.F, Enums.Position.UP, "")
    End Sub

    Private Sub FFastSlewSpeedTextBox_TextChanged(sender As Object, e As EventArgs) Handles FFastSlewSpeedTextBox.TextChanged
        helper.FFastSlewSpeedTextBox_TextChanged(FFastSlewSpeedTextBox)
    End Sub

    Private Sub FSlowSlewSpeedTextBox_TextChanged(sender As Object, e As EventArgs) Handles FSlowSlewSpeedTextBox.TextChanged
        helper.FSlowSlewSpeedTextBox_TextChanged(FSlowSlewSpeedTextBox)
    End Sub

    ''' <summary>
    ''' EnableMacroJoystickButton_Click and TestTopsideJoystickButton_Click send the same command on
    ''' drive E; DOWN here and UP there is the only difference.
    ''' </summary>
    Private Sub EnableMacroJoystickButton_Click(sender As Object, e As EventArgs) Handles EnableMacroJoystickButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.EnableMacroJoystickButton_Click, 0, Enums.Drive.E, Enums.Position.DOWN, "")
    End Sub

    Private Sub TestTopsideJoystickButton_Click(sender As Object, e As EventArgs) Handles TestTopsideJoystickButton.Click
        helper.runThreadedCommand(Enums.ThreadedCommand.EnableMacroJoystickButton_Click, 0, Enums.Drive.E, Enums.Position.UP, "")
    End Sub

    ''' <summary>
    ''' Stores the centre directly on helper.configs without calling a helper method. Text that is
    ''' not a whole number, such as "12.5", fails Integer.Parse, turns the box red and keeps the
    ''' previous value.
    ''' </summary>
    Private Sub FJoystickCenterTextBox_TextChanged(sender As Object, e As EventArgs) Handles FJoystickCenterTextBox.TextChanged
        Try
            helper.configs.FJoystickCenter = Integer.Parse(Me.FJoystickCenterTextBox.Text)
            Me.FJoystickCenterTextBox.BackColor = Color.White

        Catch ex As Exception
            Me.FJoystickCenterTextBox.BackColor = Color.Red

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the deadband: a whole number is stored directly on helper.configs, and
    ''' anything else turns the box red and leaves the stored deadband as it was.
    ''' </summary>
    Private Sub FJoystickDeadbandTextBox_TextChanged(sender As Object, e As EventArgs) Handles FJoystickDeadbandTextBox.TextChanged
        Try
            helper.configs.FJoystickDeadband = Integer.Parse(Me.FJoystickDeadbandTextBox.Text)
            Me.FJoystickDeadbandTextBox.BackColor = Color.White

        Catch ex As Exception
            Me.FJoystickDeadbandTextBox.BackColor = Color.Red

        End Try

    End Sub

    Private Sub FJoystickRangeTextBox_TextChanged(sender As Object, e As EventArgs) Handles FJoystickRangeTextBox.TextChanged
        Try
            ' The typed range is scaled by the F drive's MOTORPITCH and divided by 300 before it is
            ' stored. For example, 150 typed with a drive variable of "2000" stores 150 * 2000 /
            ' 300 = 1000. CInt rounds the result. A failed parse of either number, or a result too
            ' large for Integer, turns the box red and keeps the previous stored range.
            helper.configs.FJoystickRange = CInt(Double.Parse(Me.FJoystickRangeTextBox.Text) * Double.Parse(helper.configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.MOTORPITCH)) / 300)
            Me.FJoystickRangeTextBox.BackColor = Color.White

        Catch ex As Exception
            Me.FJoystickRangeTextBox.BackColor = Color.Red

        End Try

    End Sub

End Class
