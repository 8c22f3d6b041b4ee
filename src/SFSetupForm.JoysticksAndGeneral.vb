' Event handlers for the setup form's joystick, interpolation, mapper, slot-color, password and
' general option controls. Most of them copy a control's value into helper.configs or pass the
' control to a matching helper method. Text boxes parse their text inside Try and paint themselves
' white on success or red on failure, so a failed parse leaves the stored value as it was. The
' joystick speed and range boxes scale the typed number by a drive's MOTORPITCH variable, so that
' drive variable must parse as a number before these boxes will accept any input. The
' interpolation move and IO buttons hand their work to helper.runThreadedCommand.
Partial Public Class SFSetupForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any failure lands in the Catch: the box text fails to parse, the stored MOTORPITCH text
    ''' fails to parse, or CInt gets a scaled result beyond Int32's range. FJoystickSpeed then keeps
    ''' its previous value and only the color changes.
    ''' </summary>
    Private Sub FJoystickSpeedTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FJoystickSpeedTextBox.TextChanged
        Try
            ' The typed value is scaled by the F drive's MOTORPITCH / 300 before it is stored. For
            ' example, typing 150 with a drive variable of "2000" stores 150 * 2000 / 300 = 1000.
            ' CInt rounds to the nearest integer, so 333.33 becomes 333.
            helper.configs.FJoystickSpeed = CInt((Double.Parse(FJoystickSpeedTextBox.Text) * Double.Parse(helper.configs.DriveVariables(Enums.Drive.F, Enums.DriveVariable.MOTORPITCH)) / 300))
            FJoystickSpeedTextBox.BackColor = Color.White
        Catch ex As Exception
            FJoystickSpeedTextBox.BackColor = Color.Red
        End Try

    End Sub

    ''' <summary>
    ''' Integer.Parse rejects decimals such as 12.5 and numbers outside Int32's range, and the Catch
    ''' then leaves SJoystickCenter at its previous value. No range check is made, so negative
    ''' numbers are stored as typed.
    ''' </summary>
    Private Sub SJoystickCenterTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SJoystickCenterTextBox.TextChanged
        Try
            helper.configs.SJoystickCenter = Integer.Parse(SJoystickCenterTextBox.Text)
            SJoystickCenterTextBox.BackColor = Color.White
        Catch ex As Exception
            SJoystickCenterTextBox.BackColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Same parse-or-red pattern as the center box. The whole number is stored unscaled, unlike the
    ''' speed and range values.
    ''' </summary>
    Private Sub SJoystickDeadbandTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SJoystickDeadbandTextBox.TextChanged
        Try
            helper.configs.SJoystickDeadband = Integer.Parse(SJoystickDeadbandTextBox.Text)
            SJoystickDeadbandTextBox.BackColor = Color.White
        Catch ex As Exception
            SJoystickDeadbandTextBox.BackColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' The MOTORPITCH parse sits in the same Try as the box text. If the S drive's value does not
    ''' parse, every keystroke here turns the box red even when the typed number is valid.
    ''' </summary>
    Private Sub SJoystickSpeedTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SJoystickSpeedTextBox.TextChanged
        Try
            ' The same /300 scaling as the F speed applies, so 150 with "600" stores 300.
            helper.configs.SJoystickSpeed = CInt((Double.Parse(SJoystickSpeedTextBox.Text) * Double.Parse(helper.configs.DriveVariables(Enums.Drive.S, Enums.DriveVariable.MOTORPITCH)) / 300))
            SJoystickSpeedTextBox.BackColor = Color.White
        Catch ex As Exception
            SJoystickSpeedTextBox.BackColor = Color.Red
        End Try
    End Sub

    Private Sub SJoystickRangeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SJoystickRangeTextBox.TextChanged
        ' For example, 10 typed with an S MOTORPITCH of "600" stores 20. CInt rounds halfway
        ' results to the even integer, so a product of 2.5 would store 2.
        Try
            ' Range is scaled exactly like the S speed, so changing the S drive's MOTORPITCH
            ' changes what both stored values mean.
            helper.configs.SJoystickRange = CInt((Double.Parse(SJoystickRangeTextBox.Text) * Double.Parse(helper.configs.DriveVariables(Enums.Drive.S, Enums.DriveVariable.MOTORPITCH)) / 300))
            SJoystickRangeTextBox.BackColor = Color.White
        Catch ex As Exception
            SJoystickRangeTextBox.BackColor = Color.Red
        End Try

    End Sub

    ''' <summary>
    ''' Active switches every tip on ToolTip1 at once. If that assignment throws, ShowToolTips is
    ''' not written, and the Catch swallows the exception while the checkbox keeps its new state.
    ''' </summary>
    Private Sub EnableTooltipsCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableTooltipsCheckBox.CheckedChanged
        Try
            ToolTip1.Active = EnableTooltipsCheckBox.Checked
            helper.configs.ShowToolTips = EnableTooltipsCheckBox.Checked
        Catch ex As Exception
            ' ignore
        End Try
    End Sub


    ''' <summary>
    ''' The control itself is passed rather than its Checked value. The interpolation slot and R/T
    ''' handlers below do the same with their own controls.
    ''' </summary>
    Private Sub InterpolateEnableCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InterpolateEnableCheckBox.CheckedChanged
        helper.InterpolateEnableCheckBox_CheckedChanged(InterpolateEnableCheckBox)

    End Sub

    Private Sub InterpolateStartSlotNumberBox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InterpolateStartSlotNumberBox.ValueChanged
        helper.InterpolateStartSlotNumberBox_ValueChanged(InterpolateStartSlotNumberBox)

    End Sub

    ''' <summary>
    ''' The control is named InterpolateSlotEndNumberBox but the helper method is
    ''' InterpolateEndSlotNumberBox_ValueChanged, so search for both names when renaming either.
    ''' </summary>
    Private Sub InterpolateSlotEndNumberBox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InterpolateSlotEndNumberBox.ValueChanged
        helper.InterpolateEndSlotNumberBox_ValueChanged(InterpolateSlotEndNumberBox)

    End Sub

    Private Sub InterlockErrorStringTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InterlockErrorStringTextBox.TextChanged
        ' SelectedIndex is -1 when no interlock is selected in PositionInterlocksDisplayListBox,
        ' and that value is passed on unchanged. InterlockPolarityCheckedListBox_ItemCheck passes
        ' the same False as its third argument.
        helper.InterlockErrorStringTextBox_TextChanged(InterlockErrorStringTextBox.Text, PositionInterlocksDisplayListBox.SelectedIndex, False)

    End Sub

    Private Sub MacroPosUNumbers_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MacroPosUNumbers.ValueChanged
        ' Passes the U drive and the MACRO position together with the control, so this box edits
        ' that one drive-position pair.
        helper.setDriveMovePosition(Enums.Drive.U, Enums.Position.MACRO, MacroPosUNumbers)

    End Sub

    Private Sub MoveCassetteInterpolateStartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveCassetteInterpolateStartButton.Click
        ' The slot is looked up first by the current cassette, converted with CInt, and then by
        ' altSettingsIndex. An index outside the stored arrays throws here, on the UI thread,
        ' before runThreadedCommand is called. The E drive, HOME position and empty text are the
        ' same fixed arguments the IO initialize button passes.
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveInterpolateCassetteButton_Click, helper.configs.InterpolateSlotStart(CInt(helper.configs.CurrentCassette))(helper.configs.altSettingsIndex), Enums.Drive.E, Enums.Position.HOME, "")
    End Sub

    Private Sub MoveCassetteInterpolateEndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveCassetteInterpolateEndButton.Click
        ' Same command as the start button; only the looked-up slot differs, and it is taken from
        ' InterpolateSlotEnd.
        helper.runThreadedCommand(Enums.ThreadedCommand.MoveInterpolateCassetteButton_Click, helper.configs.InterpolateSlotEnd(CInt(helper.configs.CurrentCassette))(helper.configs.altSettingsIndex), Enums.Drive.E, Enums.Position.HOME, "")
    End Sub

    Private Sub InterpolateStartRNumbers_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InterpolateStartRNumbers.ValueChanged
        helper.InterpolateStartRNumbers_ValueChanged(InterpolateStartRNumbers)
    End Sub

    Private Sub InterpolateStartTNumbers_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InterpolateStartTNumbers.ValueChanged
        helper.InterpolateStartTNumbers_ValueChanged(InterpolateStartTNumbers)
    End Sub

    Private Sub InterpolateEndRNumbers_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InterpolateEndRNumbers.ValueChanged
        helper.InterpolateEndRNumbers_ValueChanged(InterpolateEndRNumbers)
    End Sub

    Private Sub InterpolateEndTNumbers_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InterpolateEndTNumbers.ValueChanged
        helper.InterpolateEndTNumbers_ValueChanged(InterpolateEndTNumbers)

    End Sub

    Private Sub WaferSpacingNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaferSpacingNumbers.ValueChanged
        ' The Nothing check lets this event fire while helper is still unassigned without raising
        ' a NullReferenceException. The stroke, Wafer1Z and mapper handlers use the same guard.
        If helper IsNot Nothing Then
            helper.WaferSpacingNumbers_ValueChanged(WaferSpacingNumbers)
        End If

    End Sub

    Private Sub StrokeNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrokeNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.StrokeNumbers_ValueChanged(StrokeNumbers)
        End If

    End Sub

    Private Sub Wafer1ZNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Wafer1ZNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.Wafer1ZNumbers_ValueChanged(Wafer1ZNumbers)
        End If

    End Sub

    Private Sub SelectedSlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlotColorButton.Click
        ' The dialog opens on the button's current color, and on Cancel neither the button nor the
        ' config changes. The button's BackColor is the on-screen copy of the stored color. The
        ' other slot color buttons below repeat this flow, each with its own config field.
        Dim d As New ColorDialog
        d.Color = SelectedSlotColorButton.BackColor

        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SelectedSlotColorButton.BackColor = d.Color
            helper.configs.SelectedSlot = d.Color

        End If
    End Sub

    Private Sub VacantSlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VacantSlotColorButton.Click
        Dim d As New ColorDialog
        d.Color = VacantSlotColorButton.BackColor


        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            VacantSlotColorButton.BackColor = d.Color
            helper.configs.VacantSlot = d.Color

        End If
    End Sub


    Private Sub SkippedSlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkippedSlotColorButton.Click
        Dim d As New ColorDialog
        d.Color = SkippedSlotColorButton.BackColor


        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SkippedSlotColorButton.BackColor = d.Color
            helper.configs.SkippedSlot = d.Color

        End If
    End Sub

    Private Sub InProcessSlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InProcessSlotColorButton.Click
        Dim d As New ColorDialog
        d.Color = InProcessSlotColorButton.BackColor

        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            InProcessSlotColorButton.BackColor = d.Color
            helper.configs.InprocessSlot = d.Color

        End If
    End Sub

    Private Sub CompletedSlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompletedSlotColorButton.Click
        Dim d As New ColorDialog
        d.Color = CompletedSlotColorButton.BackColor

        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CompletedSlotColorButton.BackColor = d.Color
            helper.configs.CompletedSlot = d.Color

        End If
    End Sub

    Private Sub ErrorSlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorSlotColorButton.Click
        Dim d As New ColorDialog
        d.Color = ErrorSlotColorButton.BackColor

        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ErrorSlotColorButton.BackColor = d.Color
            helper.configs.ErrorSlot = d.Color

        End If
    End Sub

    Private Sub MacroOnlySlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MacroOnlySlotColorButton.Click
        Dim d As New ColorDialog
        d.Color = MacroOnlySlotColorButton.BackColor

        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            MacroOnlySlotColorButton.BackColor = d.Color
            helper.configs.MacroOnlySlot = d.Color

        End If
    End Sub

    Private Sub StageOnlySlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StageOnlySlotColorButton.Click
        Dim d As New ColorDialog
        d.Color = StageOnlySlotColorButton.BackColor

        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            StageOnlySlotColorButton.BackColor = d.Color
            helper.configs.StageOnlySlot = d.Color

        End If
    End Sub

    Private Sub OnStageSlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnStageSlotColorButton.Click
        Dim d As New ColorDialog
        d.Color = OnStageSlotColorButton.BackColor

        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            OnStageSlotColorButton.BackColor = d.Color
            helper.configs.OnStageSlot = d.Color

        End If
    End Sub

    Private Sub OnMacroSlotColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnMacroSlotColorButton.Click
        Dim d As New ColorDialog
        d.Color = OnMacroSlotColorButton.BackColor

        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            OnMacroSlotColorButton.BackColor = d.Color
            helper.configs.OnMacroSlot = d.Color

        End If
    End Sub
    Private Sub FontSizeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontSizeTextBox.TextChanged
        Dim result As Double
        Try
            result = Double.Parse(FontSizeTextBox.Text)
            ' Accepts 2 to 16 inclusive. "16" is stored, while "16.5" or "1.5" only turns the box
            ' red and leaves BaseFontSize unchanged. Text that Double.Parse rejects falls to the
            ' Catch with the same result.
            If result > 16 Or result < 2 Then
                FontSizeTextBox.BackColor = Color.Red
            Else
                helper.configs.BaseFontSize = Double.Parse(FontSizeTextBox.Text)
                FontSizeTextBox.BackColor = Color.White
            End If
        Catch ex As Exception
            FontSizeTextBox.BackColor = Color.Red
        End Try
    End Sub

    Private Sub ButtonClickerCheckbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClickerCheckbox.CheckedChanged
        helper.configs.DoRandomButtonClicks = ButtonClickerCheckbox.Checked
        ' Randomize reseeds VB's Rnd generator from the system timer, so each toggle starts a
        ' different random sequence. It runs whether the box was checked or cleared.
        Randomize()
    End Sub


    Private Sub EnableContinuousOperationCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableContinuousOperationCheckBox.CheckedChanged

        helper.configs.RunContinuousMode = EnableContinuousOperationCheckBox.Checked

    End Sub


    Private Sub ChangeUserPasswordButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangeUserPasswordButton.Click
        Dim inputBox As New SetPasswordDialog
        inputBox.password = helper.configs.UserPassword
        ' ShowDialog's result is not checked, so the stored password is whatever the dialog's
        ' password holds when it closes, whichever way it was closed. Dispose is called only after
        ' that value is read, because a form shown with ShowDialog is hidden on close, not
        ' disposed.
        inputBox.ShowDialog()
        helper.configs.UserPassword = CStr(inputBox.password)
        inputBox.Dispose()
    End Sub

    Private Sub ChangeAdminPasswordButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangeAdminPasswordButton.Click
        ' Same flow as the user password, but reading and writing AdminPassword.
        Dim inputBox As New SetPasswordDialog
        inputBox.password = helper.configs.AdminPassword
        inputBox.ShowDialog()
        helper.configs.AdminPassword = CStr(inputBox.password)
        inputBox.Dispose()
    End Sub

    Private Sub PauseOnVacantSlotCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseOnVacantSlotCheckBox.CheckedChanged
        helper.configs.PauseOnVacantSlot = PauseOnVacantSlotCheckBox.Checked
    End Sub


    Private Sub ThrowErrorOnMissingWaferCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThrowErrorOnMissingWaferCheckBox.CheckedChanged
        helper.configs.ThrowErrorOnMissingWafer = ThrowErrorOnMissingWaferCheckBox.Checked
    End Sub

    Private Sub ReverseLoadOrderCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReverseLoadOrderCheckBox.CheckedChanged
        helper.configs.ReverseLoadOrder = ReverseLoadOrderCheckBox.Checked
    End Sub

    Private Sub WaitBeforeMacroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles WaitBeforeMacroCheckBox.CheckedChanged
        helper.configs.waitBeforeMacro = WaitBeforeMacroCheckBox.Checked
    End Sub

    Private Sub CheckCassetteIntervalTextBox_TextChanged(sender As Object, e As EventArgs) Handles CheckCassetteIntervalTextBox.TextChanged
        Try
            ' No range check is made, so zero or negative intervals are stored as typed. Only text
            ' that Integer.Parse rejects turns the box red and keeps the old value.
            helper.configs.AutoCheckCassetteInterval = Integer.Parse(CheckCassetteIntervalTextBox.Text)
            CheckCassetteIntervalTextBox.BackColor = Color.White
        Catch ex As Exception
            CheckCassetteIntervalTextBox.BackColor = Color.Red
        End Try
    End Sub

    Private Sub LogMessageDisplayIntervalTextBox_TextChanged(sender As Object, e As EventArgs) Handles LogMessageDisplayIntervalTextBox.TextChanged
        Try
            ' Same parse-or-red pattern as the cassette interval, again with no range check.
            helper.configs.LogMessageDisplayInterval = Integer.Parse(LogMessageDisplayIntervalTextBox.Text)
            LogMessageDisplayIntervalTextBox.BackColor = Color.White
        Catch ex As Exception
            LogMessageDisplayIntervalTextBox.BackColor = Color.Red
        End Try
    End Sub

    Private Sub MapperStartNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapperStartNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.MapperStartNumbers_ValueChanged(MapperStartNumbers)
        End If

    End Sub

    Private Sub MapperEndNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapperEndNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.MapperEndNumbers_ValueChanged(MapperEndNumbers)
        End If
    End Sub

    Private Sub MapperFirstWaferNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapperFirstWaferNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.MapperFirstWaferNumbers_ValueChanged(MapperFirstWaferNumbers)
        End If

    End Sub

    Private Sub MapperMarginNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapperMarginNumbers.ValueChanged
        If helper IsNot Nothing Then
            helper.MapperMarginNumbers_ValueChanged(MapperMarginNumbers)
        End If

    End Sub


    Private Sub MapperSpeedNumbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapperSpeedNumbers.ValueChanged
        If helper IsNot Nothing Then

            helper.MapperSpeedNumbers_ValueChanged(MapperSpeedNumbers)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the mapper and wafer handlers, this handler and the two below call helper without a
    ''' Nothing check, so they need helper to be set before they fire.
    ''' </summary>
    Private Sub UseInvertedPositionCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseInvertedPositionCheckBox.CheckedChanged
        helper.UseInvertedPositionCheckBox_CheckedChanged(UseInvertedPositionCheckBox)

    End Sub

    Private Sub InvertedWafer1ZNumbers_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InvertedWafer1ZNumbers.ValueChanged
        helper.InvertedWafer1ZNumbers_ValueChanged(InvertedWafer1ZNumbers)
    End Sub

    Private Sub InvertedStrokeNumbers_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InvertedStrokeNumbers.ValueChanged
        helper.InvertedStrokeNumbers_ValueChanged(InvertedStrokeNumbers)

    End Sub

    Private Sub UpDownIncrementTextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDownIncrementTextBox3.TextChanged
        ' Copying only when the texts differ means matching text causes no assignment. This
        ' handler therefore raises no further TextChanged on UpDownIncrementTextBox1 once the two
        ' boxes agree.
        If Not UpDownIncrementTextBox1.Text = UpDownIncrementTextBox3.Text Then
            UpDownIncrementTextBox1.Text = UpDownIncrementTextBox3.Text
        End If


    End Sub


    ''' <summary>
    ''' e.Index is the position of the clicked item in the list and is passed as the interlock
    ''' index, together with the state the click is about to set.
    ''' </summary>
    Private Sub InterlockPolarityCheckedListBox_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles InterlockPolarityCheckedListBox.ItemCheck
        ' ItemCheck is raised before the check state changes, so the state the click sets is
        ' e.NewValue. CBool maps Unchecked to False, and maps both Checked and Indeterminate to True.
        helper.InterlockValueCheckBox_CheckedChanged(CBool(e.NewValue), e.Index, False)
    End Sub

    Private Sub InterlockPolarityCheckedListBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles InterlockPolarityCheckedListBox.SelectedIndexChanged

    End Sub

    Private Sub InterlockPolarityCheckedListBox_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles InterlockPolarityCheckedListBox.SelectedValueChanged

    End Sub

    Private Sub InitializeIOsButton_Click(sender As System.Object, e As System.EventArgs) Handles InitializeIOsButton.Click
        ' Passes 0 in the argument position where the interpolation buttons pass a slot number,
        ' with the same drive, position and text arguments.
        helper.runThreadedCommand(Enums.ThreadedCommand.InitializeAllIOs, 0, Enums.Drive.E, Enums.Position.HOME, "")
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub


    Private Sub AutoRehomeHoursNumbers_ValueChanged(sender As Object, e As EventArgs) Handles AutoRehomeHoursNumbers.ValueChanged
        Try
            ' CInt rounds the Decimal Value half to even, so 2.5 becomes 2. The Catch is reached
            ' only if the value is beyond Int32's range, because the control keeps Value between
            ' its Minimum and Maximum.
            helper.configs.AutoRehomeHours = CInt(AutoRehomeHoursNumbers.Value)
            AutoRehomeHoursNumbers.BackColor = Color.White
        Catch ex As Exception
            AutoRehomeHoursNumbers.BackColor = Color.Red
        End Try
    End Sub
End Class
