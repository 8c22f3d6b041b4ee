' Connects the handler form to theCore in both directions. User clicks and slot checkbox changes
' are forwarded to core methods. Events the core raises, possibly on worker threads, are posted
' with StartCassetteButton.BeginInvoke to matching ...2 methods that change the controls on the UI
' thread. Pausing copies each listed control's Enabled flag into a field named after it and
' disables the control, and resuming writes those fields back. While paused (and, for most
' handlers, while PauseButton is disabled), the ...2 handlers write enable requests into those
' fields instead of the controls, so resuming shows the latest requested state. Status text per
' sender is kept in StatusMessages and StatusDetails under a lock on StatusMessages, and repeated
' or empty updates are dropped before they reach the UI or the log.
Partial Public Class SFHandler
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each slot handler passes its own checkbox together with its slot number, so the core
    ''' receives both, and the number must match the checkbox it is paired with.
    ''' </summary>
    Private Sub SelectedSlot22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot22.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot22, 22)
    End Sub

    Private Sub SelectedSlot23_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot23.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot23, 23)
    End Sub

    Private Sub SelectedSlot24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot24.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot24, 24)
    End Sub

    Private Sub SelectedSlot25_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot25.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot25, 25)
    End Sub

    ''' <summary>
    ''' Reads every display setting from theCore.configs and replaces each font with a new Font
    ''' object rather than altering it, since Font objects cannot be changed in place.
    ''' </summary>
    Private Sub setfont()

        Timer1.Interval = theCore.configs.LogMessageDisplayInterval

        ' Each legend label gets the same fore and back colour, so its text blends into the
        ' background and the label shows as a solid swatch of that slot state's colour.
        SelectedSlotColorLabel.ForeColor = theCore.configs.SelectedSlot
        MacroOnlySlotColorLabel.ForeColor = theCore.configs.MacroOnlySlot
        StageOnlySlotColorLabel.ForeColor = theCore.configs.StageOnlySlot
        VacantSlotColorLabel.ForeColor = theCore.configs.VacantSlot
        SkippedSlotColorLabel.ForeColor = theCore.configs.SkippedSlot
        InProcessSlotColorLabel.ForeColor = theCore.configs.InprocessSlot
        OnStageSlotColorLabel.ForeColor = theCore.configs.OnStageSlot
        OnMacroSlotColorLabel.ForeColor = theCore.configs.OnMacroSlot
        CompletedSlotColorLabel.ForeColor = theCore.configs.CompletedSlot
        ErrorSlotColorLabel.ForeColor = theCore.configs.ErrorSlot
        SelectedSlotColorLabel.BackColor = theCore.configs.SelectedSlot
        MacroOnlySlotColorLabel.BackColor = theCore.configs.MacroOnlySlot
        StageOnlySlotColorLabel.BackColor = theCore.configs.StageOnlySlot
        VacantSlotColorLabel.BackColor = theCore.configs.VacantSlot
        SkippedSlotColorLabel.BackColor = theCore.configs.SkippedSlot
        InProcessSlotColorLabel.BackColor = theCore.configs.InprocessSlot
        OnStageSlotColorLabel.BackColor = theCore.configs.OnStageSlot
        OnMacroSlotColorLabel.BackColor = theCore.configs.OnMacroSlot
        CompletedSlotColorLabel.BackColor = theCore.configs.CompletedSlot
        ErrorSlotColorLabel.BackColor = theCore.configs.ErrorSlot


        ' The form font is replaced first, and the lines below copy its name, style and unit, so
        ' the controls differ from it only in size.
        Me.Font = New System.Drawing.Font(Me.Font.Name, theCore.configs.BaseFontSize, Me.Font.Style, Me.Font.Unit)
        ' Math.Round returns a Double that becomes the Single size. With BaseFontSize 9.5 the sum
        ' is 15.5, which Math.Round takes to the even value 16.
        MessageLabel.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        MessageDetailLabel.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 2), Me.Font.Style, Me.Font.Unit)
        NextMacroInspectionStageButton.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 4), Me.Font.Style, Me.Font.Unit)


        ' Slot checkboxes use the same +6 size as MessageLabel. With BaseFontSize 8.25 that is
        ' 14.25, rounded to 14.
        SelectedSlot1.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot2.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot3.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot4.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot5.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot6.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot7.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot8.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot9.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot10.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot11.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot12.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot13.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot14.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot15.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot16.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot17.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot18.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot19.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot20.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot21.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot22.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot23.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot24.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        SelectedSlot25.Font = New System.Drawing.Font(Me.Font.Name, Math.Round(theCore.configs.BaseFontSize + 6), Me.Font.Style, Me.Font.Unit)
        ' 8.25 is the WinForms default font size, so the ratio is 1 at the default size.
        ' BaseFontSize 11 gives 11/8.25 ≈ 1.333, turning a 300 by 100 limit into 400 by 133 after
        ' CInt. The label's current MaximumSize is the base of the scaling.
        UserActionLabel.MaximumSize = New System.Drawing.Size(CInt(UserActionLabel.MaximumSize.Width * (theCore.configs.BaseFontSize / 8.25)), CInt(UserActionLabel.MaximumSize.Height * (theCore.configs.BaseFontSize / 8.25)))

        ContinuousModeLabel.Visible = theCore.configs.RunContinuousMode
    End Sub


#Region " user controls "

    ''' <summary>
    ''' Mapping requires a homed loader. The map and start buttons are disabled before the core is
    ''' asked, so a second click cannot start another map or a cycle meanwhile.
    ''' </summary>
    Private Sub MapCassetteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapCassetteButton.Click
        If theCore.fL.loaderIsHomed() Then
            MapCassetteButton.Enabled = False
            StartCassetteButton.Enabled = False
            theCore.handleManualMapCassetteRequest()
        Else
            MessageBox.Show("Must home handler before mapping cassette.")
        End If
    End Sub

    ''' <summary>
    ''' Pauses or resumes the handler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PauseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseButton.Click
        'pause things
        If Not theCore.IsPaused Then
            DisableAllControls()
            ' Both flags are set, and the ...2 handlers below read theCore.IsPaused to decide
            ' whether to change a live control or only its stored flag.
            theCore.masterStatus.Paused = True
            theCore.IsPaused = True
            PauseButton.Text = "Resume"
            theCore.logs.log("Application paused.", "Core", Enums.LogPriority.NORMAL)
        Else
            'enable whatever it is to be enabled
            EnableAllControls()
            theCore.masterStatus.Paused = False
            theCore.IsPaused = False
            PauseButton.Text = "Pause"
            theCore.logs.log("Application unpaused.", "Core", Enums.LogPriority.NORMAL)
        End If
    End Sub

    ''' <summary>
    ''' Must be balanced by EnableAllControls before it is called again, because each call
    ''' overwrites the stored flags and a second call would record the already-disabled state.
    ''' PauseButton and the prompt buttons are not in the list, so resuming and answering prompts
    ''' stay possible while paused.
    ''' </summary>
    Private Sub DisableAllControls()
        'first, store all of the "enabled" properties
        SelectedSlot1enabled = SelectedSlot1.Enabled
        SelectedSlot2enabled = SelectedSlot2.Enabled
        SelectedSlot3enabled = SelectedSlot3.Enabled
        SelectedSlot4enabled = SelectedSlot4.Enabled
        SelectedSlot5enabled = SelectedSlot5.Enabled
        SelectedSlot6enabled = SelectedSlot6.Enabled
        SelectedSlot7enabled = SelectedSlot7.Enabled
        SelectedSlot8enabled = SelectedSlot8.Enabled
        SelectedSlot9enabled = SelectedSlot9.Enabled
        SelectedSlot10enabled = SelectedSlot10.Enabled
        SelectedSlot11enabled = SelectedSlot11.Enabled
        SelectedSlot12enabled = SelectedSlot12.Enabled
        SelectedSlot13enabled = SelectedSlot13.Enabled
        SelectedSlot14enabled = SelectedSlot14.Enabled
        SelectedSlot15enabled = SelectedSlot15.Enabled
        SelectedSlot16enabled = SelectedSlot16.Enabled
        SelectedSlot17enabled = SelectedSlot17.Enabled
        SelectedSlot18enabled = SelectedSlot18.Enabled
        SelectedSlot19enabled = SelectedSlot19.Enabled
        SelectedSlot20enabled = SelectedSlot20.Enabled
        SelectedSlot21enabled = SelectedSlot21.Enabled
        SelectedSlot22enabled = SelectedSlot22.Enabled
        SelectedSlot23enabled = SelectedSlot23.Enabled
        SelectedSlot24enabled = SelectedSlot24.Enabled
        SelectedSlot25enabled = SelectedSlot25.Enabled

        ' SaveRecipeChangesButtonenabled holds the state of the control named
        ' SaveRecipieChangesButton; the two spellings are paired here and in EnableAllControls.
        AutoRestartCheckBoxenabled = AutoRestartCheckBox.Enabled
        StartCassetteButtonenabled = StartCassetteButton.Enabled
        WaferSizeComboBoxenabled = WaferSizeComboBox.Enabled
        HomeHandlerButtonenabled = HomeHandlerButton.Enabled
        ShowSetupButtonenabled = ShowSetupButton.Enabled
        ExitButtonenabled = ExitButton.Enabled
        DisableStageVacuumenabled = DisableStageVacuum.Enabled
        ShowHelpButtonenabled = ShowHelpButton.Enabled
        ReleaseVacuumButtonenabled = ReleaseVacuumButton.Enabled
        MapCassetteCheckBoxenabled = MapCassetteCheckBox.Enabled
        MapCassetteButtonenabled = MapCassetteButton.Enabled
        RecipeListBoxenabled = RecipeListBox.Enabled
        AddRecipeButtonenabled = AddRecipeButton.Enabled
        SaveRecipeChangesButtonenabled = SaveRecipieChangesButton.Enabled
        DeleteRecipeButtonenabled = DeleteRecipeButton.Enabled
        NextMacroInspectionStageButtonenabled = NextMacroInspectionStageButton.Enabled

        'disable everything
        SelectedSlot1.Enabled = False
        SelectedSlot2.Enabled = False
        SelectedSlot3.Enabled = False
        SelectedSlot4.Enabled = False
        SelectedSlot5.Enabled = False
        SelectedSlot6.Enabled = False
        SelectedSlot7.Enabled = False
        SelectedSlot8.Enabled = False
        SelectedSlot9.Enabled = False
        SelectedSlot10.Enabled = False
        SelectedSlot11.Enabled = False
        SelectedSlot12.Enabled = False
        SelectedSlot13.Enabled = False
        SelectedSlot14.Enabled = False
        SelectedSlot15.Enabled = False
        SelectedSlot16.Enabled = False
        SelectedSlot17.Enabled = False
        SelectedSlot18.Enabled = False
        SelectedSlot19.Enabled = False
        SelectedSlot20.Enabled = False
        SelectedSlot21.Enabled = False
        SelectedSlot22.Enabled = False
        SelectedSlot23.Enabled = False
        SelectedSlot24.Enabled = False
        SelectedSlot25.Enabled = False

        AutoRestartCheckBox.Enabled = False
        StartCassetteButton.Enabled = False
        WaferSizeComboBox.Enabled = False
        HomeHandlerButton.Enabled = False
        ShowSetupButton.Enabled = False
        ExitButton.Enabled = False
        DisableStageVacuum.Enabled = False
        ShowHelpButton.Enabled = False
        ReleaseVacuumButton.Enabled = False
        MapCassetteCheckBox.Enabled = False
        MapCassetteButton.Enabled = False
        RecipeListBox.Enabled = False
        AddRecipeButton.Enabled = False
        SaveRecipieChangesButton.Enabled = False
        DeleteRecipeButton.Enabled = False
        NextMacroInspectionStageButton.Enabled = False


    End Sub

    ''' <summary>
    ''' Restores the flags saved by DisableAllControls, or newer values the ...2 handlers wrote into
    ''' them during the pause. For example, a cycle that ended while paused leaves
    ''' StartCassetteButtonenabled True, so that button comes back enabled.
    ''' </summary>
    Private Sub EnableAllControls()
        'enable everything
        SelectedSlot1.Enabled = SelectedSlot1enabled
        SelectedSlot2.Enabled = SelectedSlot2enabled
        SelectedSlot3.Enabled = SelectedSlot3enabled
        SelectedSlot4.Enabled = SelectedSlot4enabled
        SelectedSlot5.Enabled = SelectedSlot5enabled
        SelectedSlot6.Enabled = SelectedSlot6enabled
        SelectedSlot7.Enabled = SelectedSlot7enabled
        SelectedSlot8.Enabled = SelectedSlot8enabled
        SelectedSlot9.Enabled = SelectedSlot9enabled
        SelectedSlot10.Enabled = SelectedSlot10enabled
        SelectedSlot11.Enabled = SelectedSlot11enabled
        SelectedSlot12.Enabled = SelectedSlot12enabled
        SelectedSlot13.Enabled = SelectedSlot13enabled
        SelectedSlot14.Enabled = SelectedSlot14enabled
        SelectedSlot15.Enabled = SelectedSlot15enabled
        SelectedSlot16.Enabled = SelectedSlot16enabled
        SelectedSlot17.Enabled = SelectedSlot17enabled
        SelectedSlot18.Enabled = SelectedSlot18enabled
        SelectedSlot19.Enabled = SelectedSlot19enabled
        SelectedSlot20.Enabled = SelectedSlot20enabled
        SelectedSlot21.Enabled = SelectedSlot21enabled
        SelectedSlot22.Enabled = SelectedSlot22enabled
        SelectedSlot23.Enabled = SelectedSlot23enabled
        SelectedSlot24.Enabled = SelectedSlot24enabled
        SelectedSlot25.Enabled = SelectedSlot25enabled

        AutoRestartCheckBox.Enabled = AutoRestartCheckBoxenabled
        StartCassetteButton.Enabled = StartCassetteButtonenabled
        WaferSizeComboBox.Enabled = WaferSizeComboBoxenabled
        HomeHandlerButton.Enabled = HomeHandlerButtonenabled
        ShowSetupButton.Enabled = ShowSetupButtonenabled
        ExitButton.Enabled = ExitButtonenabled
        DisableStageVacuum.Enabled = DisableStageVacuumenabled
        ShowHelpButton.Enabled = ShowHelpButtonenabled
        ReleaseVacuumButton.Enabled = ReleaseVacuumButtonenabled
        MapCassetteCheckBox.Enabled = MapCassetteCheckBoxenabled
        MapCassetteButton.Enabled = MapCassetteButtonenabled
        RecipeListBox.Enabled = RecipeListBoxenabled
        AddRecipeButton.Enabled = AddRecipeButtonenabled
        SaveRecipieChangesButton.Enabled = SaveRecipeChangesButtonenabled
        DeleteRecipeButton.Enabled = DeleteRecipeButtonenabled
        NextMacroInspectionStageButton.Enabled = NextMacroInspectionStageButtonenabled

    End Sub

    ''' <summary>
    ''' Same homing precondition as mapping, but unlike mapping, no buttons are disabled here before
    ''' the core is asked to start the cycle.
    ''' </summary>
    Private Sub StartCassetteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartCassetteButton.Click
        If theCore.fL.loaderIsHomed Then
            theCore.startCassetteCycle()
        Else
            MessageBox.Show("Must home handler before starting a cassette cycle.")
        End If
    End Sub

#End Region

#Region " core event handlers"

    Public Sub doDoneShuttingDown() Handles theCore.DoneShuttingDown
        ' Raised on the last worker loop's thread, so the close is queued on the window's own.
        ' The form is closed only if it has not already been disposed.
        If Me.InvokeRequired Then
            ' The queued call re-enters this method on the UI thread, where InvokeRequired is
            ' False and the second branch runs.
            Me.BeginInvoke(New MethodInvoker(AddressOf doDoneShuttingDown))
        ElseIf Not Me.IsDisposed Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' BeginInvoke posts to the thread that owns the controls and returns at once, so the log line
    ''' below may be written before the prompt appears.
    ''' </summary>
    Public Sub doNeedUserResponse(ByVal header As String, ByVal details As String, ByVal options() As String) Handles theCore.NeedUserResponse
        StartCassetteButton.BeginInvoke(New Action(Of String, String, String())(AddressOf doNeedUserResponse2), header, details, options)
        ' String.Join lists the option texts separated by commas, so options {"Retry","Abort"} are
        ' logged as "Retry,Abort".
        theCore.logs.log("User action requested: " + header + " (options displayed: " + String.Join(",", options) + ")", "Core", Enums.LogPriority.NORMAL)
    End Sub

    ''' <summary>
    ''' Filters before posting: a known sender whose stored message and detail already equal the new
    ''' pair, or an unknown sender sending an empty pair, is dropped with no UI update and no log
    ''' line. The dictionaries change only when doStatusUpdate2 runs on the UI thread, so the
    ''' comparison is against the last update applied there.
    ''' </summary>
    Public Sub doStatusUpdate(ByVal sender As String, ByVal message As String, ByVal detail As String) Handles theCore.StatusUpdate
        SyncLock StatusMessages
            ' In VB a Nothing string compares equal to "", so a Nothing message or detail counts
            ' as empty in both tests.
            If StatusMessages.ContainsKey(sender) And StatusDetails.ContainsKey(sender) Then
                If (StatusMessages.Item(sender) = message And StatusDetails.Item(sender) = detail) Then Exit Sub
            Else
                If ("" = message And "" = detail And Not StatusMessages.ContainsKey(sender) And Not StatusDetails.ContainsKey(sender)) Then
                    Exit Sub
                End If
            End If
        End SyncLock

        ' BeginInvoke needs a window handle, so before the handle exists or after disposal, only
        ' the log line is written.
        If Me.IsHandleCreated And Not Me.IsDisposed Then
            StartCassetteButton.BeginInvoke(New Action(Of String, String, String)(AddressOf doStatusUpdate2), sender, message, detail)
        End If

        theCore.logs.log("Status update from " + sender + ": " + message + " (" + detail + ")", "Core", Enums.LogPriority.NORMAL)
    End Sub

    ''' <summary>
    ''' Unlike the status filter, nothing is dropped here. An empty message still reaches the UI,
    ''' where it clears RobotStatusLabel, but it is not logged.
    ''' </summary>
    Public Sub doSubStatusUpdate(ByVal message As String, ByVal time As Integer) Handles theCore.SubStatusUpdate
        If Me.IsHandleCreated And Not Me.IsDisposed Then
            StartCassetteButton.BeginInvoke(New Action(Of String, Int32)(AddressOf doSubStatusUpdate2), message, time)
        End If

        If message <> "" Then
            theCore.logs.log("Sub Status Update: " + message, "Core", Enums.LogPriority.NORMAL)
        End If
    End Sub

    ''' <summary>
    ''' This forwarder and those below pass their arguments unchanged to the matching ...2 method
    ''' and do not check IsHandleCreated first, so they rely on the form's handle existing when the
    ''' core raises them.
    ''' </summary>
    Public Sub doEnableSizeSelection(ByVal enable As Boolean) Handles theCore.EnableSizeSelection
        StartCassetteButton.BeginInvoke(New Action(Of Boolean)(AddressOf doEnableSizeselection2), enable)
    End Sub

    Public Sub doEnableStartCassetteButton(ByVal enable As Boolean) Handles theCore.EnableStartCassetteButton
        StartCassetteButton.BeginInvoke(New Action(Of Boolean)(AddressOf doEnableStartCassetteButton2), enable)
    End Sub

    Public Sub doCassetteSizeUpdate(ByVal cassetteSizeString As String) Handles theCore.CassetteSizeUpdate
        StartCassetteButton.BeginInvoke(New Action(Of String)(AddressOf doCassetteSizeUpdate2), cassetteSizeString)
    End Sub

    Public Sub doCassetteCycleRunning(ByVal running As Boolean) Handles theCore.CassetteCycleRunningChanged
        StartCassetteButton.BeginInvoke(New Action(Of Boolean)(AddressOf doCassetteCycleRunning2), running)
    End Sub

    Public Sub doEnableSetupPanel(ByVal enable As Boolean) Handles theCore.EnableSetupPanel
        StartCassetteButton.BeginInvoke(New Action(Of Boolean)(AddressOf doEnableSetupPanel2), enable)
    End Sub

    Public Sub doEnableManualMacro(ByVal enable As Boolean) Handles theCore.EnableManualMacro
        StartCassetteButton.BeginInvoke(New Action(Of Boolean)(AddressOf doEnableManualMacro2), enable)
    End Sub

    Public Sub doNowHoming(ByVal homing As Boolean, ByVal allowHomeButton As Boolean) Handles theCore.NowHoming
        StartCassetteButton.BeginInvoke(New Action(Of Boolean, Boolean)(AddressOf doNowHoming2), homing, allowHomeButton)
    End Sub

    Public Sub doCheckCheckBox(ByVal slot As Integer, ByVal checked As Boolean) Handles theCore.CheckCheckBox
        StartCassetteButton.BeginInvoke(New Action(Of Integer, Boolean)(AddressOf doCheckCheckBox2), slot, checked)
    End Sub

    Public Sub doEnableCheckBox(ByVal slot As Integer, ByVal enabled As Boolean) Handles theCore.EnableCheckBox
        StartCassetteButton.BeginInvoke(New Action(Of Integer, Boolean)(AddressOf doEnableCheckBox2), slot, enabled)
    End Sub

    Public Sub doSetCheckboxText(ByVal slot As Integer, ByVal text As String) Handles theCore.SetCheckboxText
        StartCassetteButton.BeginInvoke(New Action(Of Integer, String)(AddressOf doSetCheckboxText2), slot, text)
    End Sub

    Public Sub doSetCheckboxColor(ByVal slot As Integer, ByVal forColor As System.Drawing.Color, ByVal backcolor As System.Drawing.Color) Handles theCore.SetCheckboxColor
        StartCassetteButton.BeginInvoke(New Action(Of Integer, System.Drawing.Color, System.Drawing.Color)(AddressOf doSetCheckboxColor2), slot, forColor, backcolor)
    End Sub

#End Region

#Region "core event handlers (UI thread)"

    ''' <summary>
    ''' Maps the option count onto the five prompt buttons: 1 goes to Retry; 2 to Yes and No; 3 to
    ''' Ignore, Retry and AbortCancel; 4 to Ignore, Yes, No and AbortCancel. Texts are assigned in
    ''' array order, so the core's option order decides which button carries which text.
    ''' </summary>
    Public Sub doNeedUserResponse2(ByVal header As String, ByVal details As String, ByVal options() As String)
        MessageLabel.Text = header
        UserActionLabel.Text = details
        If (options.Length = 1) Then
            RetryButton.Text = options(0)
            RetryButton.Visible = True
        ElseIf (options.Length = 2) Then
            YesButton.Text = options(0)
            NoButton.Text = options(1)
            YesButton.Visible = True
            NoButton.Visible = True
        ElseIf (options.Length = 3) Then
            IgnoreButton.Text = options(0)
            RetryButton.Text = options(1)
            AbortCancelButton.Text = options(2)
            IgnoreButton.Visible = True
            RetryButton.Visible = True
            AbortCancelButton.Visible = True
        ElseIf (options.Length = 4) Then
            IgnoreButton.Text = options(0)
            YesButton.Text = options(1)
            NoButton.Text = options(2)
            AbortCancelButton.Text = options(3)
            IgnoreButton.Visible = True
            AbortCancelButton.Visible = True
            YesButton.Visible = True
            NoButton.Visible = True
        Else
            ' This branch reads five entries, so it expects at least five options, and any beyond
            ' the fifth are not shown.
            IgnoreButton.Text = options(0)
            RetryButton.Text = options(1)
            AbortCancelButton.Text = options(2)
            YesButton.Text = options(3)
            NoButton.Text = options(4)
            YesButton.Visible = True
            NoButton.Visible = True
            IgnoreButton.Visible = True
            RetryButton.Visible = True
            AbortCancelButton.Visible = True
        End If

        'Activate the user controls.
        Timer1.Enabled = False
        UserActionLabel.Visible = True
    End Sub

    ''' <summary>
    ''' A Nothing or fully empty pair removes the sender's entry, and anything else replaces it. For
    ''' example, ("Loader","","") removes Loader, while ("Loader","Homing","") stores it even though
    ''' the detail is empty.
    ''' </summary>
    Public Sub doStatusUpdate2(ByVal sender As String, ByVal message As String, ByVal detail As String)
        SyncLock StatusMessages
            If message Is Nothing Or detail Is Nothing Then
                ' Dictionary.Remove returns False rather than failing when the sender has no
                ' entry.
                StatusMessages.Remove(sender)
                StatusDetails.Remove(sender)
            Else
                If message = "" And detail = "" Then
                    StatusMessages.Remove(sender)
                    StatusDetails.Remove(sender)
                Else
                    StatusMessages.Item(sender) = message
                    StatusDetails.Item(sender) = detail
                End If
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes the StatusMessages lock too, so SubStatusTimer and the label are written under the
    ''' same lock as the status dictionaries. The time value is stored as given.
    ''' </summary>
    Public Sub doSubStatusUpdate2(ByVal message As String, ByVal time As Integer)
        SyncLock StatusMessages
            RobotStatusLabel.Text = message
            SubStatusTimer = time
        End SyncLock
    End Sub

    ''' <summary>
    ''' While paused, or while PauseButton is disabled, the request goes into the stored flag that
    ''' EnableAllControls later restores, instead of into the live control.
    ''' </summary>
    Public Sub doEnableSizeselection2(ByVal enable As Boolean)
        If theCore.IsPaused Or Not PauseButton.Enabled Then
            WaferSizeComboBoxenabled = enable
        Else
            WaferSizeComboBox.Enabled = enable
        End If
    End Sub

    ''' <summary>
    ''' Same deferral rule as doEnableSizeselection2, applied to the start button.
    ''' </summary>
    Public Sub doEnableStartCassetteButton2(ByVal enable As Boolean)
        If theCore.IsPaused Or Not PauseButton.Enabled Then
            StartCassetteButtonenabled = enable
        Else
            StartCassetteButton.Enabled = enable
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the wafer size list only when the cassette size text actually changes and
    ''' CurrentCassette is above -1; otherwise the list and slot visibility stay as they are.
    ''' </summary>
    Public Sub doCassetteSizeUpdate2(ByVal cassetteSizeString As String)
        If cassetteSizeString <> CassetteSizeLabel.Text Then
            CassetteSizeLabel.Text = cassetteSizeString
            If theCore.configs.CurrentCassette > -1 Then
                Dim normalItems As Integer = theCore.configs.NumberSettings(theCore.configs.CurrentCassette)
                ' altIndex is read before the combo is touched and is selected after the rebuild,
                ' so it must fall within 0 to normalItems.
                Dim altIndex As Integer = theCore.configs.altSettingsIndex
                ' The combo must hold normalItems + 1 entries. With NumberSettings 2, a combo with
                ' 1 item gets two "ERROR" placeholders, and one with 5 items loses its last two.
                Do Until normalItems + 1 <= WaferSizeComboBox.Items.Count
                    WaferSizeComboBox.Items.Add("ERROR")
                Loop
                Do Until normalItems + 1 >= WaferSizeComboBox.Items.Count
                    ' Selection moves to the first item before each removal, so the item being
                    ' removed is never the selected one.
                    WaferSizeComboBox.SelectedIndex = 0
                    WaferSizeComboBox.Items.RemoveAt(WaferSizeComboBox.Items.Count - 1)
                Loop
                ' Overwrites every entry, placeholders included, with ElevatorSizeLabel for the
                ' current cassette, so that list needs at least normalItems + 1 entries.
                For co As Integer = 0 To normalItems
                    WaferSizeComboBox.Items(co) = theCore.configs.ElevatorSizeLabel(theCore.configs.CurrentCassette)(co)
                Next
                WaferSizeComboBox.SelectedIndex = altIndex
                ' Each slot checkbox from 1 to 25 is shown only if ValidSlotNumbers marks it valid
                ' for this cassette and the current alternate setting. Hiding a checkbox leaves
                ' its Checked and Enabled values unchanged.
                For co As Integer = 1 To 25
                    Dim checkBox As System.Windows.Forms.CheckBox = getSelectedSlotCheckBox(co)
                    checkBox.Visible = theCore.configs.ValidSlotNumbers(theCore.configs.CurrentCassette, co)(theCore.configs.altSettingsIndex)
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' A running cycle disables start, size, homing, mapping and recipe editing. When it stops, all
    ''' of them are enabled regardless of their state before the cycle. While paused or with
    ''' PauseButton disabled, the values go to the stored flags instead.
    ''' </summary>
    Public Sub doCassetteCycleRunning2(ByVal running As Boolean)
        If theCore.IsPaused Or Not PauseButton.Enabled Then
            StartCassetteButtonenabled = Not running
            WaferSizeComboBoxenabled = Not running
            HomeHandlerButtonenabled = Not running
            MapCassetteButtonenabled = Not running
            AddRecipeButtonenabled = Not running
            SaveRecipeChangesButtonenabled = Not running
            DeleteRecipeButtonenabled = Not running
            RecipeListBoxenabled = Not running
        Else
            StartCassetteButton.Enabled = Not running
            WaferSizeComboBox.Enabled = Not running
            HomeHandlerButton.Enabled = Not running
            MapCassetteButton.Enabled = Not running
            AddRecipeButton.Enabled = Not running
            SaveRecipieChangesButton.Enabled = Not running
            DeleteRecipeButton.Enabled = Not running
            RecipeListBox.Enabled = Not running
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, only IsPaused is checked, so a disabled PauseButton alone does
    ''' not defer this change.
    ''' </summary>
    Public Sub doEnableSetupPanel2(ByVal enable As Boolean)
        If theCore.IsPaused Then
            ShowSetupButtonenabled = enable
        Else
            ShowSetupButton.Enabled = enable
        End If
    End Sub

    Public Sub doEnableManualMacro2(ByVal enable As Boolean)
        ' Visibility is applied at once even while paused, because DisableAllControls stores only
        ' Enabled and resuming would not restore a deferred Visible value.
        NextMacroInspectionStageButton.Visible = enable
        If theCore.IsPaused Or Not PauseButton.Enabled Then
            NextMacroInspectionStageButtonenabled = enable
        Else
            NextMacroInspectionStageButton.Enabled = enable
        End If
    End Sub

#End Region


End Class
