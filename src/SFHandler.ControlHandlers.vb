' Connects the handler window's controls to the shared core object `theCore`. Most clicks only set
' a flag or value on the core, or pass the selected list index to a core method. Timer1 polls the
' core on every tick: it refreshes control states and rotates through the status entries kept in
' two hashtables sharing the same keys. It closes the form when the core asks. The `doXxx2`
' setters and `doNowHoming2` change individual slot checkboxes and switch the whole form between
' homing and normal mode. A debug timer clicks visible, enabled controls at random, with a
' self-adjusting probability, and appends each click to a text file.
Option Explicit On

Imports System.IO
Imports TorleLio.Enums

Partial Public Class SFHandler
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Status text keyed by sender; `StatusDetails` must hold the same keys, because `Timer1_Tick`
    ''' reads details with every key it finds here.
    ''' </summary>
    Private StatusMessages As Hashtable
    Private StatusDetails As Hashtable
    ''' <summary>
    ''' Counts down once per Timer1 tick; on reaching zero it clears `RobotStatusLabel` and drops to
    ''' -1 so the clear happens once. Starting from 3, the label is cleared on the third tick.
    ''' </summary>
    Private SubStatusTimer As Integer
    ''' <summary>
    ''' Key of the status entry shown last; Nothing makes the next tick start the rotation afresh.
    ''' </summary>
    Private lastDisplayedSender As String

    ''' <summary>
    ''' Ignores a second homing request while already rehoming. Otherwise it records the state, then
    ''' disables or enables the form. During homing the Home button stays usable only when
    ''' `allowHomeButton` is set; it is always re-enabled when homing ends, which undoes the
    ''' disabling done in `HomeHandlerButton_Click`.
    ''' </summary>
    Public Sub doNowHoming2(homing As Boolean, allowHomeButton As Boolean)

        ' A repeated homing signal while already rehoming does nothing, so controls and pause state are
        ' not touched twice.
        If homing And theCore.isRehoming Then

        Else

            ' Set before the pause check below, so the pause handler already sees the new rehoming
            ' state.
            theCore.isRehoming = homing

            ' Only when homing ends with the Home button allowed does a paused core get the pause
            ' button handler called.
            If theCore.IsPaused And allowHomeButton And homing = False Then
                PauseButton_Click(Nothing, Nothing)
            End If

            If homing Then
                DisableAllControls()
                HomeHandlerButton.Enabled = allowHomeButton
            Else
                EnableAllControls()
                HomeHandlerButton.Enabled = True
            End If

            ' Applied after the enable/disable calls, so these two buttons always follow the
            ' homing state whatever those calls did.
            ResetCassetteButton.Enabled = Not homing
            PauseButton.Enabled = Not homing
            ' Takes the stored flag rather than the homing state.
            ShowSetupButton.Enabled = ShowSetupButtonenabled

        End If

    End Sub


    ''' <summary>
    ''' Checks or unchecks the checkbox that `getSelectedSlotCheckBox` returns for this slot number;
    ''' the three setters below look up their checkbox the same way.
    ''' </summary>
    Public Sub doCheckCheckBox2(ByVal slot As Integer, ByVal checked As Boolean)
        Dim cb As CheckBox
        cb = getSelectedSlotCheckBox(slot)
        cb.Checked = checked
    End Sub


    Public Sub doEnableCheckBox2(ByVal slot As Integer, ByVal enabled As Boolean)
        Dim cb As CheckBox
        cb = getSelectedSlotCheckBox(slot)
        cb.Enabled = enabled
    End Sub


    Public Sub doSetCheckboxText2(ByVal slot As Integer, ByVal text As String)
        Dim cb As CheckBox
        cb = getSelectedSlotCheckBox(slot)
        cb.Text = text
    End Sub
    Public Sub doSetCheckboxColor2(ByVal slot As Integer, ByVal forColor As Drawing.Color, ByVal backcolor As Drawing.Color)
        Dim cb As CheckBox
        cb = getSelectedSlotCheckBox(slot)
        cb.ForeColor = forColor
        cb.BackColor = backcolor
    End Sub


    ''' <summary>
    ''' Runs per tick: updates control states from the core, picks one status entry to show, and may
    ''' auto-advance or close the form.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim statusOut As String = ""
        Dim tempDet As String
        Dim tempMes As String

        ' Nothing is updated until the core exists.
        If theCore Is Nothing Then
            Return
        End If

        ' Prefixed to every message shown this tick.
        If theCore.IsPaused Then
            statusOut = "(System Paused!) "
        End If

        ' Vacuum release is offered only with a wafer on the stage and the core neither paused,
        ' rehoming nor needing a rehome.
        ReleaseVacuumButton.Enabled = (Not theCore.WaferOnStage Is Nothing) And Not theCore.IsPaused And Not theCore.isRehoming And Not theCore.MustRehome

        If SubStatusTimer > 0 Then
            SubStatusTimer -= 1
        End If

        If SubStatusTimer = 0 Then
            RobotStatusLabel.Text = ""
            SubStatusTimer -= 1
        End If

        ' A "Homing" entry takes over: all other entries are dropped, so messages from other
        ' senders are lost while homing, and the homing message is shown on every tick.
        If StatusMessages.ContainsKey("Homing") Then
            tempMes = CType(StatusMessages("Homing"), String)
            tempDet = CType(StatusDetails("Homing"), String)

            StatusMessages.Clear()
            StatusDetails.Clear()

            StatusMessages.Add("Homing", tempMes)
            StatusDetails.Add("Homing", tempDet)

            MessageLabel.Text = statusOut + StatusMessages("Homing")
            MessageDetailLabel.Text = StatusDetails("Homing")
            RobotStatusLabel.Text = ""
        Else
            ' First pass: the loop does not exit early, so it ends showing the last key in the
            ' hashtable's enumeration order and remembers that key.
            If lastDisplayedSender Is Nothing Then 'hack hack hack
                If StatusMessages.Count > 0 Then
                    For Each tempMes In StatusMessages.Keys
                        MessageLabel.Text = statusOut + StatusMessages(tempMes)
                        MessageDetailLabel.Text = StatusDetails(tempMes)
                        lastDisplayedSender = tempMes
                    Next
                Else
                    ' Nothing queued: only the pause prefix, or an empty label, remains.
                    MessageLabel.Text = statusOut
                    MessageDetailLabel.Text = ""
                End If
            Else
                ' Shows the key that follows the last shown one. With keys A, B, C and B last
                ' shown, C is shown; with C last shown, nothing follows and the fallback below
                ' wraps to A.
                If StatusMessages.Count > 0 Then
                    Dim skipNext As Boolean = False
                    Dim gotOne As Boolean = False

                    For Each tempMes In StatusMessages.Keys
                        If skipNext Then
                            MessageLabel.Text = statusOut + StatusMessages(tempMes)
                            MessageDetailLabel.Text = StatusDetails(tempMes)
                            lastDisplayedSender = tempMes
                            gotOne = True
                            skipNext = False
                        Else
                            If lastDisplayedSender = tempMes Then
                                skipNext = True
                            End If
                        End If
                    Next

                    ' Also reached when the last shown key has since been removed; the first
                    ' enumerated key is shown instead.
                    If gotOne = False Then
                        For Each tempMes In StatusMessages.Keys
                            MessageLabel.Text = statusOut + StatusMessages(tempMes)
                            MessageDetailLabel.Text = StatusDetails(tempMes)
                            lastDisplayedSender = tempMes
                            Exit For
                        Next
                    End If
                Else
                    ' The labels keep their old text here; the next tick takes the first-pass
                    ' branch and blanks them there.
                    lastDisplayedSender = Nothing
                End If
            End If
        End If

        ' `Rnd()` is below 0.1 on about one tick in ten, which is how often continuous mode
        ' presses the next-stage button when it is usable.
        If Rnd() * 10 < 1 Then
            If NextMacroInspectionStageButton.Enabled And NextMacroInspectionStageButton.Visible And theCore.configs.RunContinuousMode Then
                NextMacroInspectionStageButton.PerformClick()
            End If
        End If

        ' Checked last, after this tick's UI updates.
        If theCore.NeedsToClose Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each response button passes its own caption, so the core receives the button's Text as the
    ''' answer.
    ''' </summary>
    Private Sub IgnoreButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IgnoreButton.Click
        handleResponseButtonClick(IgnoreButton.Text)
    End Sub

    Private Sub RetryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetryButton.Click
        Me.handleResponseButtonClick(Me.RetryButton.Text)
    End Sub

    Private Sub AbortCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortCancelButton.Click
        Me.handleResponseButtonClick(Me.AbortCancelButton.Text)
    End Sub

    Private Sub YesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YesButton.Click
        Me.handleResponseButtonClick(Me.YesButton.Text)
    End Sub

    Private Sub NoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoButton.Click
        Me.handleResponseButtonClick(Me.NoButton.Text)
    End Sub

    ''' <summary>
    ''' Hides every response button and the prompt, re-enables Timer1, and hands the caption to the
    ''' core.
    ''' </summary>
    Private Sub handleResponseButtonClick(ByVal text As String)
        Me.YesButton.Visible = False
        Me.NoButton.Visible = False
        Me.IgnoreButton.Visible = False
        Me.RetryButton.Visible = False
        Me.AbortCancelButton.Visible = False
        Me.Timer1.Enabled = True
        theCore.TheUserResponse = text
        Me.UserActionLabel.Visible = False
    End Sub

    ''' <summary>
    ''' Makes sure the core is paused while the setup panel is shown. It pauses through the pause
    ''' button when that button is enabled, otherwise by setting `IsPaused` directly. Afterwards it
    ''' undoes only the pause it made itself.
    ''' </summary>
    Private Sub ShowSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowSetupButton.Click

        Dim WasNotPaused As Boolean = False
        Dim pausedWithoutButton As Boolean = False

        If PauseButton.Enabled And theCore.IsPaused = False Then

            WasNotPaused = True

            Me.PauseButton_Click(Nothing, Nothing)
        ElseIf theCore.IsPaused = False Then
            pausedWithoutButton = True
            theCore.IsPaused = True

            ' In the direct-pause case the setup button is disabled until the end of this handler.
            Me.ShowSetupButton.Enabled = False
        End If

        theCore.showSetupPanel()

        ' A negative `CurrentCassette` skips the slot refresh. Otherwise slots 1 to 25 are shown
        ' or hidden from `ValidSlotNumbers` for the current cassette and `altSettingsIndex`.
        If theCore.configs.CurrentCassette >= 0 Then
            Dim x As Integer
            For x = 1 To 25
                Dim cb As CheckBox
                cb = getSelectedSlotCheckBox(x)
                cb.Visible = theCore.configs.ValidSlotNumbers(theCore.configs.CurrentCassette, x)(theCore.configs.altSettingsIndex)
            Next
        End If
        setfont()

        ToolTip1.Active = theCore.configs.ShowToolTips
        DebugClickThingsTimer.Enabled = theCore.configs.DoRandomButtonClicks
        ' Unpauses through the button only if this handler paused the core and the button is still
        ' enabled.
        If WasNotPaused And PauseButton.Enabled Then PauseButton_Click(Nothing, Nothing)
        If pausedWithoutButton Then theCore.IsPaused = False
        Me.ShowSetupButton.Enabled = True
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Skips the update while `theCore` is Nothing.
    ''' </summary>
    Private Sub MapCassetteCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapCassetteCheckBox.CheckedChanged
        If theCore IsNot Nothing Then
            theCore.automap = Me.MapCassetteCheckBox.Checked
        End If
    End Sub

    Private Sub AutoRestartCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRestartCheckBox.CheckedChanged
        theCore.AutoRestart = Me.AutoRestartCheckBox.Checked
    End Sub

    Private Sub RecipeListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecipeListBox.SelectedIndexChanged
        theCore.RecipeListBox_SelectedIndexChanged(Me.RecipeListBox.SelectedIndex)
    End Sub

    ''' <summary>
    ''' The core returns Nothing when no recipe was added, and the list is then left unchanged.
    ''' </summary>
    Private Sub AddRecipeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddRecipeButton.Click
        Dim newName As String = theCore.AddRecipeButton_Click()
        If newName IsNot Nothing Then
            Me.RecipeListBox.Items.Add(newName)
        End If

    End Sub

    ''' <summary>
    ''' The list item is removed only after the core reports that it deleted the recipe at the same
    ''' index.
    ''' </summary>
    Private Sub DeleteRecipeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRecipeButton.Click

        If theCore.DeleteRecipeButton_Click(Me.RecipeListBox.SelectedIndex) = True Then
            Me.RecipeListBox.Items.RemoveAt(Me.RecipeListBox.SelectedIndex)
        End If


    End Sub

    ''' <summary>
    ''' Unchecking the box also runs `AutoRestartCheckBox_CheckedChanged`, which clears
    ''' `theCore.AutoRestart`.
    ''' </summary>
    Private Sub ResetCassetteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetCassetteButton.Click
        theCore.ResetCassette()

        Me.AutoRestartCheckBox.Checked = False

    End Sub

    ''' <summary>
    ''' The button stays disabled until `doNowHoming2` re-enables it.
    ''' </summary>
    Private Sub HomeHandlerButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeHandlerButton.Click
        HomeHandlerButton.Enabled = False
        theCore.manualRehomePending = True
    End Sub

    ''' <summary>
    ''' Each control is clicked when `Rnd() * factor &lt; 1`, so with `debugClickProbability` p the
    ''' chance is 1/p for response buttons, 1/p² for checkboxes and main buttons, 1/(20p²) for the
    ''' lesser buttons and 1/(75p³) for Exit.
    ''' </summary>
    Private Sub DebugClickThingsTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugClickThingsTimer.Tick
        ' Starts at 5, so p is pulled toward at least 10/3 even when nothing is clicked.
        Dim totalClicks As Integer = 5

        Try

            ' Appends to a file with a relative path, which lands in the process's current
            ' directory.
            Dim debugFile As New StreamWriter(New FileStream("buttonsclicked.txt", FileMode.Append))

            ' Failures while clicking are written to the file, so the file is still closed below.
            Try

                'click some (many..?) buttons
                For Each someButton As Button In { _
                    Me.IgnoreButton, Me.RetryButton, Me.AbortCancelButton, Me.YesButton, Me.NoButton _
                    }
                    If (Rnd() * debugClickProbability) < 1 Then
                        If someButton.Enabled And someButton.Visible Then
                            debugFile.WriteLine(Now.ToString & " - Now clicking: " & someButton.Name)
                            someButton.PerformClick()
                            totalClicks += 1
                        End If
                    End If
                Next

                'click some check boxes
                For Each someCheckBox As CheckBox In { _
                    Me.SelectedSlot20, Me.SelectedSlot21, Me.SelectedSlot22, Me.SelectedSlot23, Me.SelectedSlot24, Me.SelectedSlot25, _
                  Me.SelectedSlot10, Me.SelectedSlot11, Me.SelectedSlot12, Me.SelectedSlot13, Me.SelectedSlot14, Me.SelectedSlot15, Me.SelectedSlot16, Me.SelectedSlot17, Me.SelectedSlot18, Me.SelectedSlot19, _
                  Me.SelectedSlot1, Me.SelectedSlot2, Me.SelectedSlot3, Me.SelectedSlot4, Me.SelectedSlot5, Me.MapCassetteCheckBox, Me.SelectedSlot6, _
                  Me.SelectedSlot7, Me.SelectedSlot8, Me.SelectedSlot9, Me.AutoRestartCheckBox _
                  }
                    If (Rnd() * debugClickProbability * debugClickProbability) < 1 Then
                        If someCheckBox.Enabled And someCheckBox.Visible Then
                            debugFile.WriteLine(Now.ToString & " - Now clicking: " & someCheckBox.Name)
                            ' Flipping `Checked` raises that checkbox's `CheckedChanged` handler.
                            someCheckBox.Checked = Not someCheckBox.Checked
                            totalClicks += 1
                        End If
                    End If
                Next

                'click some buttons some more
                For Each mainButton As Button In { _
                    Me.MapCassetteButton, Me.PauseButton, Me.StartCassetteButton, Me.NextMacroInspectionStageButton _
                    }
                    If (Rnd() * debugClickProbability * debugClickProbability) < 1 Then
                        If mainButton.Enabled And mainButton.Visible Then
                            debugFile.WriteLine(Now.ToString & " - Now clicking: " & mainButton.Name)
                            mainButton.PerformClick()
                            totalClicks += 1
                        End If
                    End If
                Next

                'click some less important buttons
                For Each lessButton As Button In { _
                    Me.HomeHandlerButton, Me.ShowSetupButton, Me.ResetCassetteButton, Me.LogOutButton, Me.ReleaseVacuumButton _
                    }
                    If (Rnd() * debugClickProbability * debugClickProbability * 20) < 1 Then
                        If lessButton.Enabled And lessButton.Visible Then
                            debugFile.WriteLine(Now.ToString & " - Now clicking: " & lessButton.Name)
                            lessButton.PerformClick()
                            totalClicks += 1
                        End If
                    End If
                Next

                'click less important buttons

                For Each reallyLessButton As Button In { _
                    Me.ExitButton _
                    }
                    If (Rnd() * debugClickProbability * debugClickProbability * debugClickProbability * 75) < 1 Then
                        If reallyLessButton.Enabled And reallyLessButton.Visible Then
                            debugFile.WriteLine(Now.ToString & " - Now clicking: " & reallyLessButton.Name)
                            reallyLessButton.PerformClick()
                            totalClicks += 1
                        End If
                    End If
                Next

                ' Averages p with twice the click count; with p = 10 and 3 clicks, totalClicks is
                ' 8 and p becomes (10 + 16) / 3 ≈ 8.67. More clicks therefore make later clicks
                ' rarer.
                Me.debugClickProbability = (debugClickProbability + (totalClicks * 2)) / 3

                debugFile.WriteLine("Probability set to " & debugClickProbability.ToString)

            Catch innerEx As Exception
                debugFile.WriteLine("EXCEPTION: " & innerEx.Message & vbCrLf & innerEx.StackTrace)
            End Try

            debugFile.Close()

            ' With chance 1/p², p is multiplied by 5 and another round runs at once. With p = 2
            ' the chance is 1/4; the nested round then sees p = 10, so the chance of going deeper
            ' drops to 1/100.
            If (Rnd() * debugClickProbability * debugClickProbability) < 1 Then
                debugClickProbability *= 5
                DebugClickThingsTimer_Tick(Nothing, Nothing)
            End If

        Catch ex As Exception
            ' Errors outside the inner block, such as opening the file, go to the core log
            ' instead.
            theCore.logs.log("Debug clicker exception: " & ex.Message, "Core", LogPriority.WARNING)
        End Try

        ' With chance 1/p, closes `theCore.ss` if it is set and not yet disposed.
        If (Rnd() * debugClickProbability) < 1 Then
            If Not theCore.ss Is Nothing Then
                theCore.logs.log("Closing Setup panel.", "Loader", LogPriority.NORMAL)
                If Not theCore.ss.IsDisposed Then theCore.ss.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A failed login closes the form, and the admin-only buttons are then shown or hidden by
    ''' `theCore.admin`.
    ''' </summary>
    Private Sub LogOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOutButton.Click
        If Not theCore.login(False) Then
            Close()
        End If

        Me.ShowSetupButton.Visible = theCore.admin
        Me.HomeHandlerButton.Visible = theCore.admin
        Me.SaveRecipieChangesButton.Visible = theCore.admin
        Me.DeleteRecipeButton.Visible = theCore.admin
    End Sub

    ''' <summary>
    ''' Only sets a pending flag on the core.
    ''' </summary>
    Private Sub ReleaseVacuumButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReleaseVacuumButton.Click
        theCore.ReleaseVacuumPending = True

    End Sub

    Private Sub NextMacroInspectionStageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextMacroInspectionStageButton.Click
        theCore.skipCurrentMacroStage()
    End Sub

    Private Sub ViewCheckboxGridButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewCheckboxGridButton.Click
        theCore.ViewCheckboxGridButton_Click()
    End Sub

    Private Sub WaferSizeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaferSizeComboBox.SelectedIndexChanged
        theCore.WaferSizeComboBox_SelectedIndexChanged(Me.WaferSizeComboBox.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Saves using the recipe currently selected in the list.
    ''' </summary>
    Private Sub SaveRecipieChangesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveRecipieChangesButton.Click
        theCore.SaveRecipieChangesButton_Click(Me.RecipeListBox.SelectedIndex)
    End Sub

    Private Sub ShowHelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHelpButton.Click
        theCore.ShowHelpFile()
    End Sub


End Class
