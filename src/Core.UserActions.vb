' Handles the operator-facing side of a 25-slot wafer cassette: mapping which slots hold wafers,
' choosing which inspections each slot gets, starting the cassette cycle, and pausing for manual
' stage inspection. Per-slot choices live in cassette(1..25), which the slot context menus, the
' per-wafer grid dialog and the saved recipes in configs.recipes all read and overwrite.
' mapCassette records occupancy in the same slots, so ShowSelection only enables Start once a slot
' is both occupied and has an operation enabled. Progress goes out through the events typed by the
' delegates below, while shared flags such as CassetteIsMapped, CassetteCycleRunning, MustRehome,
' DoingSetup and ManualRemapCassettePending decide which steps run. Setup, recipe naming,
' confirmations and login are shown here as modal dialogs.
Imports TorleLio.Enums
Imports TorleLio.Wafer

Partial Public Class Core



#Region "Cassette Handling"

    ''' <summary>
    ''' The sender argument is a source tag such as "Mapper", "LoadWafers" or "StageInspection".
    ''' This file raises StatusUpdate with two empty strings for a tag once that task is over or has
    ''' succeeded.
    ''' </summary>
    Public Delegate Sub StatusUpdateEventHandler(ByVal sender As String, ByVal message As String, ByVal detail As String)
    Public Delegate Sub SubStatusUpdateEventHandler(ByVal message As String, ByVal timer As Integer)
    Public Delegate Sub EnableCheckBoxEventHandler(ByVal slot As Integer, ByVal enabled As Boolean)
    Public Delegate Sub CheckCheckBoxEventHandler(ByVal slot As Integer, ByVal checked As Boolean)
    Public Delegate Sub SetCheckboxTextEventHandler(ByVal slot As Integer, ByVal text As String)
    Public Delegate Sub SetCheckboxColorEventHandler(ByVal slot As Integer, ByVal forColor As Color, ByVal backcolor As Color)

    ''' <summary>
    ''' Each of these four takes one flag that turns a group of controls on or off. ShowSelection
    ''' drives the Start Cassette button and the size selection with them.
    ''' </summary>
    Public Delegate Sub EnableStartCassetteButtonEventHandler(ByVal enable As Boolean)
    Public Delegate Sub EnableManualMacroEventHandler(ByVal enable As Boolean)
    Public Delegate Sub EnableSetupPanelEventHandler(ByVal enable As Boolean)
    Public Delegate Sub EnableSizeSelectionEventHandler(ByVal enable As Boolean)

    Public Delegate Sub NeedUserResponseEventHandler(ByVal header As String, ByVal details As String, ByVal options() As String)
    Public Delegate Sub NowHomingEventHandler(ByVal homing As Boolean, ByVal allowRehomeButton As Boolean)
    Public Delegate Sub CassetteSizeUpdateEventHandler(ByVal cassetteSizeString As String)

    Public Delegate Sub CassetteCycleRunningChangedEventHandler(ByVal running As Boolean)
    Public Delegate Sub DoneShuttingDownEventHandler()


    ''' <summary>
    ''' Blocks the calling thread while an operator does a manual stage inspection, then marks the
    ''' inspection done on WaferOnStage. The message names backside or topside from the wafer's next
    ''' operation. In continuous mode the operator waits are replaced by sleeps, and the first
    ''' interlock wait is skipped.
    ''' </summary>
    Public Sub handleStageInspection()
        If WaferOnStage Is Nothing Then Exit Sub
        Dim nxtOp As Wafer.waferOperation = WaferOnStage.getNextOperation
        If nxtOp = waferOperation.BacksideStage Then
            RaiseEvent StatusUpdate("StageInspection", "Waiting for operator", "Please move stage and perform backside stage inspection.")
        Else
            RaiseEvent StatusUpdate("StageInspection", "Waiting for operator", "Please move stage and perform topside stage inspection.")
        End If

        If configs.RunContinuousMode Then
            If nxtOp = waferOperation.BacksideStage Then
                Threading.Thread.Sleep(2000)
            Else
                ' Rnd returns a value in [0, 1), so this sleeps between 0 and 44999 ms. For
                ' example, 0.5 gives 22500 ms.
                Threading.Thread.Sleep(CInt(Math.Floor(Rnd() * 45000)))
            End If
        End If

        Dim status As New ActionStatus(MasterStatus)
        ' Waits until the stage interlock check returns True, or until quit, rehome, continuous
        ' mode or checkForReleaseVac(True) ends the wait. VB's And does not short-circuit, so
        ' checkForReleaseVac(True) is called on every pass even when another term is already
        ' False.
        While (Not comm.checkInterlocks(Enums.Position.STAGE, status)) And Not Quit And Not MustRehome And Not configs.RunContinuousMode And Not checkForReleaseVac(True)
            Threading.Thread.Sleep(250)
        End While
        ' Waits until the stage interlock check returns False again. The loop also ends if
        ' WaferOnStage becomes Nothing, which is why the wafer is tested again below before it is
        ' told the inspection finished.
        While comm.checkInterlocks(Enums.Position.STAGE, status) And Not Quit And Not MustRehome And Not WaferOnStage Is Nothing
            RaiseEvent StatusUpdate("StageInspection", "Waiting for Operator", "Please return stage: " + status.ErrorString)
            ' Resetting after each message means the next check fills a fresh status, so the text
            ' shows only the latest check's error.
            status.reset()
            Threading.Thread.Sleep(250)
            checkForReleaseVac(True) 'forcing this to happen here, when the continuous cassette cycle is configured, to prevent it from hanging up
        End While
        RaiseEvent StatusUpdate("StageInspection", "", "")
        If Not WaferOnStage Is Nothing Then
            WaferOnStage.stageInspectionFinished()
        End If
    End Sub

    ''' <summary>
    ''' Only raises a flag and returns at once. The remap itself runs later, when doManualRemap sees
    ''' the flag.
    ''' </summary>
    Public Sub handleManualMapCassetteRequest()
        ManualRemapCassettePending = True
    End Sub

    ''' <summary>
    ''' Runs a pending remap unless a rehome is required. The flag is cleared only when the remap
    ''' ran, so a request made during a rehome stays pending for the next call.
    ''' </summary>
    Private Sub doManualRemap()
        If ManualRemapCassettePending And Not MustRehome Then
            ' forceRemap is True, so the slots are re-read even if the cassette was already
            ' mapped.
            mapCassette(True)
            ShowSelection()
            If Not MustRehome Then
                Dim status As New ActionStatus(MasterStatus)
                ' Drive E is sent to HOME only when the cassette interlock check returns False.
                If Not comm.checkInterlocks(Enums.Position.CASSETTE, status) Then
                    ctl.MoveDrive(Drive.E, Position.HOME, False, False)
                End If
            End If
            RaiseEvent CassetteCycleRunningChanged(CassetteCycleRunning)
            ManualRemapCassettePending = False
        End If

    End Sub

    ''' <summary>
    ''' Reads slot occupancy from fl.MapCassette into cassette(1..25) and returns whether the
    ''' cassette counts as mapped. The result is False for no cassette, a mapping error, a
    ''' cross-slotted wafer, a wafer in a slot that is invalid for the current cassette settings,
    ''' or, when configured, a selected slot with no wafer.
    ''' </summary>
    Public Function mapCassette(Optional ByVal forceRemap As Boolean = False) As Boolean
        RaiseEvent StatusUpdate("Mapper", "", "")
        ' The status event and the reset run even on the early return below, so a cached result
        ' still clears the Mapper message.
        mapCassetteStatus.reset()

        If CassetteIsMapped And Not forceRemap Then
            Return True
        End If

        Dim invalidWafer As Boolean = False
        Dim missingWafer As Boolean = False
        Dim invalidWaferList As String = ""

        If Not CassetteLoaded(False) Then
            CassetteIsMapped = False
        Else
            RaiseEvent StatusUpdate("Mapper", "Mapping Cassette", "Please wait...")

            Dim slotmap() As Boolean
            Try
                slotmap = fl.MapCassette(Drive.E, mapCassetteStatus, "")
            Catch ex As Exception
                RaiseEvent StatusUpdate("Mapper", "", "")
                Throw ex
            End Try
            ' A map with two or fewer entries is treated like a mapping error and falls to the
            ' "Error Mapping Cassette" branch.
            If Not mapCassetteStatus.HadError And slotmap.Count > 2 Then
                ' Entry 0 is not a slot. When it is True, the cassette is reported as
                ' cross-slotted and no slot is updated.
                If slotmap(0) = False Then
                    Dim num As Integer = slotmap.Count - 1
                    ' Only slots 1..25 exist. A 27-entry map gives num 26, clamped to 25. A
                    ' 10-entry map checks slots 1..9 and leaves slots 10..25 as they were.
                    If num > 25 Then
                        num = 25
                    End If
                    For i = 1 To num
                        If slotmap(i) Then
                            cassette(i).occupied()

                            ' The valid-slot table is read for the current cassette and the active
                            ' alternate setting. A False entry marks an invalid wafer, but the
                            ' loop still continues, so every slot gets its occupancy set.
                            If configs.ValidSlotNumbers(configs.CurrentCassette, i)(configs.altSettingsIndex) = False Then
                                If invalidWafer Then
                                    ' Slots are appended to one message. Occupied invalid slots 3
                                    ' and 7 give "Wafer inserted into invalid slot: 3,7".
                                    invalidWaferList += "," + i.ToString
                                Else
                                    invalidWaferList = "Wafer inserted into invalid slot: " + i.ToString
                                End If
                                RaiseEvent StatusUpdate("Mapper", "INVALID WAFER DETECTED", invalidWaferList)
                                invalidWafer = True
                            End If
                        Else
                            cassette(i).vacant()
                            If configs.ThrowErrorOnMissingWafer Then
                                ' An empty slot counts as missing only when
                                ' ThrowErrorOnMissingWafer is set and the slot has at least one
                                ' operation enabled. Unselected empty slots are fine.
                                If cassette(i).BottomMacroEnabled Or cassette(i).InitialMacroEnabled Or cassette(i).TopMacroEnabled Or cassette(i).BottomStageEnabled Or cassette(i).TopStageEnabled Then
                                    missingWafer = True
                                    RaiseEvent StatusUpdate("Mapper", "MISSING WAFER DETECTED", "One or more selected wafers are not in the cassette.")
                                End If
                            End If
                        End If
                    Next
                    ' Both errors are gathered over the whole loop and only then decide the mapped
                    ' state.
                    CassetteIsMapped = Not missingWafer And Not invalidWafer
                Else
                    RaiseEvent StatusUpdate("Mapper", "CROSS SLOTTED WAFER DETECTED", "Remove cassette and fix cross slotted wafer." + vbNewLine + "Press Start or Reset Cassette to continue." + vbNewLine + mapCassetteStatus.ErrorString)
                    CassetteIsMapped = False
                End If
            Else
                RaiseEvent StatusUpdate("Mapper", "Error Mapping Cassette", mapCassetteStatus.ErrorString)
                CassetteIsMapped = False
            End If
        End If
        ' The Mapper status is cleared only on success, so any error text raised above stays
        ' visible.
        If CassetteIsMapped Then
            RaiseEvent StatusUpdate("Mapper", "", "")
        End If
        Return CassetteIsMapped
    End Function

    ''' <summary>
    ''' Calling start on every slot and setting CassetteCycleRunning happens once. Further calls
    ''' while the cycle runs do nothing.
    ''' </summary>
    Public Sub startCassetteCycle()
        If Not CassetteCycleRunning Then
            For i As Integer = 1 To 25
                cassette(i).start()
            Next
            CassetteCycleRunning = True
            RaiseEvent CassetteCycleRunningChanged(True)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes slot colours and the Start button from the current selection and occupancy. While
    ''' a cycle runs, the button and the load message are left alone. Size selection is enabled only
    ''' when no cycle runs.
    ''' </summary>
    Public Sub ShowSelection()
        Dim hasSelectedWafers As Boolean = False
        If MustRehome Then
            RaiseEvent StatusUpdate("LoadWafers", "", "")
        ElseIf CassetteLoaded(False) Then
            For i As Integer = 1 To 25
                ResetSlotColor(i)
                ' A slot counts only if it has an operation enabled and cassette(i).WaferInSlot is
                ' True. Selections on empty slots alone keep Start disabled.
                If (cassette(i).BottomStageEnabled Or cassette(i).TopStageEnabled Or cassette(i).InitialMacroEnabled Or cassette(i).TopMacroEnabled Or cassette(i).BottomMacroEnabled) And cassette(i).WaferInSlot Then
                    hasSelectedWafers = True
                End If
            Next
            If Not CassetteCycleRunning Then
                If hasSelectedWafers Then
                    RaiseEvent StatusUpdate("LoadWafers", "Press ""Start Cassette"" to begin cassette cycle.", "")
                    RaiseEvent EnableStartCassetteButton(True)
                Else
                    RaiseEvent StatusUpdate("LoadWafers", "Please select slots to run.", "No slots selected.")
                    RaiseEvent EnableStartCassetteButton(False)
                End If
            End If
        Else
            RaiseEvent EnableStartCassetteButton(False)
            RaiseEvent StatusUpdate("LoadWafers", "No cassette loaded, please load cassette.", "")
        End If
        RaiseEvent EnableSizeSelection(Not CassetteCycleRunning)
    End Sub

    ''' <summary>
    ''' Cancels all work in progress, waits for it to stop, then shows the setup dialog modally.
    ''' DoingSetup stays True for that whole time.
    ''' </summary>
    Public Sub showSetupPanel()
        DoingSetup = True
        ' Every status is cancelled first, and only then is each one waited on, so all three can
        ' wind down at once instead of one after another.
        theStatus(waferOperation.GetCassette).Cancelled = True
        If Not WaferOnMacro Is Nothing Then
            WaferOnMacro.status.Cancelled = True
        End If
        If Not WaferOnStage Is Nothing Then
            WaferOnStage.status.Cancelled = True
        End If
        If Not WaferOnRobot Is Nothing Then
            WaferOnRobot.status.Cancelled = True
        End If
        If Not WaferOnMacro Is Nothing Then
            ' Cancelled is set again on each 20 ms poll until the status stops reporting Running.
            While WaferOnMacro.status.Running
                WaferOnMacro.status.Cancelled = True
                Threading.Thread.Sleep(20)
            End While
        End If
        If Not WaferOnStage Is Nothing Then
            While WaferOnStage.status.Running
                WaferOnStage.status.Cancelled = True
                Threading.Thread.Sleep(20)
            End While
        End If
        If Not WaferOnRobot Is Nothing Then
            While WaferOnRobot.status.Running
                WaferOnRobot.status.Cancelled = True
                Threading.Thread.Sleep(20)
            End While
        End If

        Try
            ' Any earlier setup form is closed before a new one with a fresh ConfigHelper is made.
            ' ShowDialog blocks until the operator closes it.
            If Not ss Is Nothing Then ss.Close()
            Dim helper As New ConfigHelper(configs, logs, comm, ctl, fl)

            ss = New SFSetupForm
            ss.setHelper(helper)
            ss.ShowDialog()
        Catch ex As Exception
            ' Errors from building or showing the form are shown to the operator rather than
            ' passed on, so DoingSetup is still cleared below.
            MessageBox.Show(ex.Message)
        End Try
        DoingSetup = False
    End Sub

    Public Sub ShowHelpFile()
        Dim pathToHelpFile As String = Application.StartupPath

        ' Appends a separator only when StartupPath lacks one, so the file name is joined with
        ' exactly one backslash.
        If Not pathToHelpFile.EndsWith("\") Then
            pathToHelpFile = pathToHelpFile + "\"
        End If
        pathToHelpFile = pathToHelpFile + "ExclusionMacroManual.pdf"

        ' Mono's Process.Start runs programs only and opens no document, so on Linux the file goes
        ' to the desktop's opener, xdg-open, with its separators turned round.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The path is wrapped in quotes so that a path containing spaces reaches xdg-open as
            ' one argument.
            Process.Start("xdg-open", """" & pathToHelpFile.Replace("\", "/") & """")
        Else
            Process.Start(pathToHelpFile)
        End If
    End Sub


#Region "Navigator Buttons"

    ''' <summary>
    ''' Applies one context-menu choice to a slot's operation flags, then rebuilds that slot's menu,
    ''' restarts the slot unless its edits are disabled, and recolours it. Single operations match
    ''' by StartsWith, so longer item text with the same start still matches. The two "All
    ''' Operations" items must match exactly.
    ''' </summary>
    Private Sub NormalButtonContextMenu_ItemClicked(ByVal slot As Integer, ByVal item As String)

        If item.StartsWith("Enable Topside Stage Inspection") Then
            cassette(slot).TopStageEnabled = True
        End If
        If item.StartsWith("Disable Topside Stage Inspection") Then
            cassette(slot).TopStageEnabled = False
        End If
        If item.StartsWith("Enable Backside Stage Inspection") Then
            cassette(slot).BottomStageEnabled = True
        End If
        If item.StartsWith("Disable Backside Stage Inspection") Then
            cassette(slot).BottomStageEnabled = False
        End If
        If item.StartsWith("Enable Topside Macro Inspection") Then
            cassette(slot).TopMacroEnabled = True
        End If
        If item.StartsWith("Disable Topside Macro Inspection") Then
            cassette(slot).TopMacroEnabled = False
        End If
        If item.StartsWith("Enable Backside Macro Inspection") Then
            cassette(slot).BottomMacroEnabled = True
        End If
        If item.StartsWith("Disable Backside Macro Inspection") Then
            cassette(slot).BottomMacroEnabled = False
        End If

        If item.StartsWith("Enable Initial Macro Inspection") Then
            cassette(slot).InitialMacroEnabled = True
        End If
        If item.StartsWith("Disable Initial Macro Inspection") Then
            cassette(slot).InitialMacroEnabled = False
        End If

        If item.Equals("Enable All Operations") Then
            cassette(slot).TopStageEnabled = True
            cassette(slot).BottomStageEnabled = True
            cassette(slot).TopMacroEnabled = True
            cassette(slot).BottomMacroEnabled = True
            cassette(slot).InitialMacroEnabled = True
        End If
        If item.Equals("Disable All Operations") Then
            cassette(slot).TopStageEnabled = False
            cassette(slot).BottomStageEnabled = False
            cassette(slot).TopMacroEnabled = False
            cassette(slot).BottomMacroEnabled = False
            cassette(slot).InitialMacroEnabled = False
        End If

        ' The menu is rebuilt after the flags change, so its Enable and Disable entries follow the
        ' new state.
        prepareContextMenu(slot)

        If Not cassette(slot).disableEdits Then
            cassette(slot).start()
        End If

        ResetSlotColor(slot)

    End Sub

    ''' <summary>
    ''' Each of the 25 handlers only forwards its fixed slot number and the clicked item's text.
    ''' Menu N always edits slot N.
    ''' </summary>
    Private Sub ButtonContextMenu1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu1.ItemClicked
        NormalButtonContextMenu_ItemClicked(1, e.ClickedItem.ToString)

    End Sub

    Private Sub ButtonContextMenu2_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu2.ItemClicked
        NormalButtonContextMenu_ItemClicked(2, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu3_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu3.ItemClicked
        NormalButtonContextMenu_ItemClicked(3, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu4_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu4.ItemClicked
        NormalButtonContextMenu_ItemClicked(4, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu5_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu5.ItemClicked
        NormalButtonContextMenu_ItemClicked(5, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu6_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu6.ItemClicked
        NormalButtonContextMenu_ItemClicked(6, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu7_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu7.ItemClicked
        NormalButtonContextMenu_ItemClicked(7, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu8_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu8.ItemClicked
        NormalButtonContextMenu_ItemClicked(8, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu9_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu9.ItemClicked
        NormalButtonContextMenu_ItemClicked(9, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu10_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu10.ItemClicked
        NormalButtonContextMenu_ItemClicked(10, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu11_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu11.ItemClicked
        NormalButtonContextMenu_ItemClicked(11, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu12_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu12.ItemClicked
        NormalButtonContextMenu_ItemClicked(12, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu13_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu13.ItemClicked
        NormalButtonContextMenu_ItemClicked(13, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu14_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu14.ItemClicked
        NormalButtonContextMenu_ItemClicked(14, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu15_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu15.ItemClicked
        NormalButtonContextMenu_ItemClicked(15, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu16_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu16.ItemClicked
        NormalButtonContextMenu_ItemClicked(16, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu17_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu17.ItemClicked
        NormalButtonContextMenu_ItemClicked(17, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu18_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu18.ItemClicked
        NormalButtonContextMenu_ItemClicked(18, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu19_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu19.ItemClicked
        NormalButtonContextMenu_ItemClicked(19, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu20_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu20.ItemClicked
        NormalButtonContextMenu_ItemClicked(20, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu21_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu21.ItemClicked
        NormalButtonContextMenu_ItemClicked(21, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu22_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu22.ItemClicked
        NormalButtonContextMenu_ItemClicked(22, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu23_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu23.ItemClicked
        NormalButtonContextMenu_ItemClicked(23, e.ClickedItem.ToString)
    End Sub

    Private Sub ButtonContextMenu24_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu24.ItemClicked
        NormalButtonContextMenu_ItemClicked(24, e.ClickedItem.ToString)
    End Sub

    ''' <summary>
    ''' Slot 25 is the last cassette slot, matching the 1..25 loops used throughout this file.
    ''' </summary>
    Private Sub ButtonContextMenu25_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ButtonContextMenu25.ItemClicked
        NormalButtonContextMenu_ItemClicked(25, e.ClickedItem.ToString)

    End Sub

#End Region

#Region "Navigator Recipe Tab"


    ''' <summary>
    ''' An index outside configs.recipes, such as -1 when nothing is selected, clears every
    ''' operation on all 25 slots. A valid index copies that recipe's per-slot flags. Either way the
    ''' menus, slot selection and Start button are refreshed, and the recipe list is saved.
    ''' </summary>
    Public Sub RecipeListBox_SelectedIndexChanged(ByVal selectedindex As Integer)
        Dim slot As Integer
        If selectedindex < 0 Or selectedindex >= configs.recipes.Count Then
            For slot = 1 To 25
                cassette(slot).TopStageEnabled = False
                cassette(slot).BottomStageEnabled = False
                cassette(slot).TopMacroEnabled = False
                cassette(slot).BottomMacroEnabled = False
                cassette(slot).InitialMacroEnabled = False
                prepareContextMenu(slot)
            Next
        Else
            Dim recipe As SlotRecipe = configs.recipes.Item(selectedindex)
            For slot = 1 To 25
                cassette(slot).TopStageEnabled = recipe.getSlotTopStage(slot)
                cassette(slot).BottomStageEnabled = recipe.getSlotBackStage(slot)
                cassette(slot).BottomMacroEnabled = recipe.getSlotBackMacro(slot)
                cassette(slot).TopMacroEnabled = recipe.getSlotTopMacro(slot)
                cassette(slot).InitialMacroEnabled = recipe.getSlotInitalMacro(slot)
                prepareContextMenu(slot)
            Next
        End If
        EnableSlotSelection()
        ShowSelection()
        configs.saveRecipies()
    End Sub

    ''' <summary>
    ''' Returns the new recipe's name only when a new recipe was added. Cancelling the name dialog
    ''' returns Nothing. So does hitting an existing name, whether or not the operator chose to
    ''' overwrite it.
    ''' </summary>
    Public Function AddRecipeButton_Click() As String 'return name of new recipe if a recipe was added, nothing otherwise
        Dim GetName As New GetNameDialog
        Dim result As DialogResult = GetName.ShowDialog
        If result = DialogResult.OK Then
            For Each testrecipe As SlotRecipe In configs.recipes
                ' Names are compared with case-sensitive Equals, so "Std" and "std" count as
                ' different recipes. Only the first match is handled.
                If testrecipe.name.Equals(GetName.theName) Then
                    result = MessageBox.Show("Recipie already exists! Replace existing recipie?", "Error", MessageBoxButtons.OKCancel)
                    If result = DialogResult.OK Then
                        For slot As Integer = 1 To 25
                            ' setslot takes its flags in the order initial macro, backside macro,
                            ' topside macro, backside stage, topside stage. The same order is used
                            ' at every call here.
                            testrecipe.setslot(slot, cassette(slot).InitialMacroEnabled, cassette(slot).BottomMacroEnabled, cassette(slot).TopMacroEnabled, cassette(slot).BottomStageEnabled, cassette(slot).TopStageEnabled)
                        Next
                    End If
                    Return Nothing
                End If
            Next
            Dim newrecipe As New SlotRecipe(GetName.theName)
            For slot As Integer = 1 To 25
                newrecipe.setslot(slot, cassette(slot).InitialMacroEnabled, cassette(slot).BottomMacroEnabled, cassette(slot).TopMacroEnabled, cassette(slot).BottomStageEnabled, cassette(slot).TopStageEnabled)
            Next
            configs.recipes.Add(newrecipe)
            configs.saveRecipies()
            Return GetName.theName
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' After confirmation, the current 25 slot selections overwrite the recipe at selectedindex in
    ''' configs.recipes. Nothing is saved here; RecipeListBox_SelectedIndexChanged saves the list on
    ''' the next recipe selection.
    ''' </summary>
    Public Sub SaveRecipieChangesButton_Click(ByVal selectedindex As Integer)
        Dim result As DialogResult = MessageBox.Show("Really save changes?", "Confirm Save Changes", MessageBoxButtons.OKCancel)
        If result = DialogResult.OK Then
            For slot As Integer = 1 To 25
                configs.recipes.Item(selectedindex).setslot(slot,
                                                             cassette(slot).InitialMacroEnabled, cassette(slot).BottomMacroEnabled,
                                                             cassette(slot).TopMacroEnabled, cassette(slot).BottomStageEnabled, cassette(slot).TopStageEnabled)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after the recipe was removed and the list saved. Cancel leaves the list
    ''' unchanged and returns False.
    ''' </summary>
    Public Function DeleteRecipeButton_Click(ByVal selectedindex As Integer) As Boolean
        Dim result As DialogResult = MessageBox.Show("Really delete recipe?", "Confirm Delete Recipe", MessageBoxButtons.OKCancel)
        If result = DialogResult.OK Then
            configs.recipes.RemoveAt(selectedindex)
            configs.saveRecipies()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Stores the chosen alternate setting for the current cassette type. A cassette value below 0
    ''' means no cassette type, and the call does nothing.
    ''' </summary>
    Public Sub WaferSizeComboBox_SelectedIndexChanged(ByVal selectedIndex As Integer)
        If CType(configs.CurrentCassette, Integer) > -1 Then
            ' The upper bound is inclusive. With NumberSettings 2, indexes 0, 1 and 2 are stored
            ' and 3 is ignored. Out-of-range values are dropped silently.
            If selectedIndex <= configs.NumberSettings(CType(configs.CurrentCassette, Integer)) And selectedIndex >= 0 Then
                configs.CurrentAltSettings(CType(configs.CurrentCassette, Integer)) = selectedIndex
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns False when the program should close. A blank user password with allowAutoLogIn skips
    ''' the dialog and logs in as a normal user.
    ''' </summary>
    Public Function login(ByVal allowAutoLogIn As Boolean) As Boolean
        If configs.UserPassword = "" And allowAutoLogIn = True Then
            logs.log("User logged in automatically as user password is blank.", "Core", LogPriority.NORMAL)
            admin = False
        Else
            Dim temp As New CheckPasswordDialog
            temp.setUserPass(configs.UserPassword)
            temp.setAdminPass(configs.AdminPassword)

            Dim result As DialogResult = temp.ShowDialog
            ' The dialog's result encodes the outcome: OK is administrator, Yes is user, No is the
            ' operator quitting. Any other result is treated as a wrong password.
            If result = DialogResult.OK Then
                logs.log("Administrator logged in.", "Core", LogPriority.NORMAL)
                admin = True
            ElseIf result = DialogResult.Yes Then
                logs.log("User logged in.", "Core", LogPriority.NORMAL)
                admin = False
            ElseIf result = DialogResult.No Then
                logs.log("User decided to close program instead of logging in.", "Core", LogPriority.NORMAL)
                Return False
            Else
                logs.log("Invalid password, exiting program.", "Core", LogPriority.NORMAL)
                MessageBox.Show("Invalid password, program will now exit.")
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Lets the operator edit all five operation flags for every slot in one grid. This is refused
    ''' while a cassette cycle runs.
    ''' </summary>
    Public Sub ViewCheckboxGridButton_Click()
        If CassetteCycleRunning Then
            MessageBox.Show("Sorry, can't change this now. Wait until the current cassette cycle finishes and try again.")
            Exit Sub
        End If

        Dim temp As New PerWaferSettingsDialog()
        ' Each array has 26 entries, 0..25, so slot numbers index directly and entry 0 is unused.
        Dim InitialMacro(25), TopMacro(25), BackMacro(25), BackStage(25), TopStage(25) As Boolean

        For i As Integer = 1 To 25
            InitialMacro(i) = cassette(i).InitialMacroEnabled
            TopMacro(i) = cassette(i).TopMacroEnabled
            BackMacro(i) = cassette(i).BottomMacroEnabled
            BackStage(i) = cassette(i).BottomStageEnabled
            TopStage(i) = cassette(i).TopStageEnabled
        Next

        temp.setInitialMacro(InitialMacro)
        temp.setTopMacro(TopMacro)
        temp.setBackMacro(BackMacro)
        temp.setBackStage(BackStage)
        temp.setTopStage(TopStage)

        Dim result As DialogResult = temp.ShowDialog()

        ' Slots are updated only on OK. A cancelled dialog leaves every flag unchanged.
        If result = DialogResult.OK Then
            For i As Integer = 1 To 25
                cassette(i).InitialMacroEnabled = temp.getInitialMacro(i)
                cassette(i).TopMacroEnabled = temp.getTopMacro(i)
                cassette(i).BottomMacroEnabled = temp.getBackMacro(i)
                cassette(i).BottomStageEnabled = temp.getBackStage(i)
                cassette(i).TopStageEnabled = temp.getTopStage(i)
            Next
        End If
        ' Runs even after Cancel, so slot colours and the Start button always match the current
        ' flags.
        ShowSelection()
    End Sub

#End Region

End Class
