Imports System.IO

''' <summary>
''' The main window's jobs, each started by its control on an SFHandler window with its own Core.
''' </summary>
Public Class MainWindowTests
    ''' <summary>
    ''' Temp-folder port path that no HandlerLink serves; used for tests that need no handler.
    ''' </summary>
    Private Shared ReadOnly NoHandler As String = Path.Combine(Path.GetTempPath(), "no-handler-here")
    ''' <summary>
    ''' A new window per test; xUnit builds a fresh MainWindowTests for each test.
    ''' </summary>
    Private form As SFHandler
    Private link As HandlerLink

    ''' <summary>
    ''' Reads the Core the window made for itself, so it works only after InWindow has built the
    ''' form.
    ''' </summary>
    Private ReadOnly Property core As Core
        Get
            Return form.theCore
        End Get
    End Property

    ''' <summary>
    ''' Runs test on a new main window: on the handler stand-in started with standIn and let start
    ''' without homing (Wait), or with no handler (standIn Nothing), where it waits at the
    ''' communications prompt. prepare may change the settings first; home answers Home instead.
    ''' </summary>
    Private Sub InWindow(ByVal standIn As String, ByVal test As Action, Optional ByVal prepare As Action(Of Configuration) = Nothing, Optional ByVal home As Boolean = False)
        ' A null standIn means no handler, and "" means a HandlerLink with no extra arguments.
        link = If(standIn Is Nothing, Nothing, New HandlerLink(standIn))
        If link Is Nothing Then UseSettings(NoHandler)
        ' The settings are loaded, changed by prepare and saved before the SFHandler is built, so
        ' that the window's Core picks the changes up when it loads.
        Dim c As New Configuration
        c.load()
        If prepare IsNot Nothing Then prepare(c)
        c.save()
        form = New SFHandler
        Try
            ' Show rather than ShowDialog, so the test thread stays free and pumps the window's
            ' messages through PumpUntil.
            form.Show()
            If link Is Nothing Then
                ' With no handler, the window stops at the communications prompt, where
                ' RetryButton shows.
                Assert.True(PumpUntil(Function() form.RetryButton.Visible))
            Else
                ' With a handler, the start-up homing prompt offers Wait on NoButton. Clicking
                ' YesButton instead, when home is set, starts homing.
                Assert.True(PumpUntil(Function() form.NoButton.Visible And form.NoButton.Text = "Wait"))
                CType(If(home, form.YesButton, form.NoButton), Button).PerformClick()
                ' The start-up is done when the Core is no longer AllClosed and Exit is enabled.
                Assert.True(PumpUntil(Function() Not core.AllClosed And form.ExitButton.Enabled))
            End If
            test()
        Finally
            ' A test may already have closed the window. The window is closed before the link is
            ' disposed, so the Core closes while the port still has a peer.
            If Not form.IsDisposed Then CloseMainWindow(form)
            core.configs.ShuttingDown = True
            If link IsNot Nothing Then link.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs act, inside the modal loop, on the first open window of type T; with T Form, on the
    ''' first message box (a window of the Windows Forms assembly itself).
    ''' </summary>
    Private Shared Function Answer(Of T As Form)(ByVal act As Action(Of T)) As Timer
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
            ' When T is some dialog type, the first open form of that type is taken. When T is
            ' Form, the main window would match too, so only windows from the Windows Forms
            ' assembly itself are taken, which means message boxes.
            Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(w) GetType(T) IsNot GetType(Form) Or w.GetType().Assembly Is GetType(Form).Assembly)
            If f IsNot Nothing Then
                ' Stops the timer before act, because act may open another modal loop, and a live
                ' timer would tick inside it and run act again.
                tm.Stop()
                act(f)
            End If
        End Sub
        tm.Start()
        Return tm
    End Function

    Private Shared Function Confirm() As Timer
        ' Presses the OK button of the first message box that opens.
        Return Answer(Of Form)(Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
    End Function

    Private Shared Sub ClickAndConfirm(ByVal button As Button)
        Using Confirm()
            button.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub LogOutShowsTheAdministratorHisButtonsAndCloseEndsTheProgram()
        InWindow("", Sub()
            ' The window starts with no admin and the admin-only save button hidden.
            Assert.False(core.admin Or form.SaveRecipieChangesButton.Visible)
            ' Set on the window's own configs, because that is where the login dialog checks it.
            core.configs.AdminPassword = "admin"
            Using Answer(Of CheckPasswordDialog)(Sub(d)
                d.PasswordTextBox.Text = "admin"
                d.OK_Button.PerformClick()
            End Sub)
                ' LogOut opens the password dialog, and the admin password turns on the admin
                ' buttons checked below.
                form.LogOutButton.PerformClick()
            End Using
            Assert.True(form.ShowSetupButton.Visible And form.HomeHandlerButton.Visible And form.SaveRecipieChangesButton.Visible And form.DeleteRecipeButton.Visible)
            ' The second login is answered with CloseProgram, which ends the program, so the
            ' window closes or hides.
            Using Answer(Of CheckPasswordDialog)(Sub(d) d.CloseProgram_Button.PerformClick())
                form.LogOutButton.PerformClick()
            End Using
            Assert.True(PumpUntil(Function() form.IsDisposed Or Not form.Visible))
        End Sub)
    End Sub

    <Fact>
    Public Sub SlotClicksCycleTheSelectionsAndMarkAWaferInProcessRejected()
        InWindow(Nothing, Sub()
            Dim c As Configuration = core.configs
            Dim slot As Wafer = core.cassette(1)
            ' Colour, macro on, stage on.
            For Each state As Object() In {New Object() {c.SelectedSlot, True, True}, New Object() {c.StageOnlySlot, False, True}, New Object() {c.MacroOnlySlot, True, False}, New Object() {c.VacantSlot, False, False}}
                ' Each click moves slot 1 to its next state. From the start, the clicks go through
                ' selected (macro and stage on), stage only, macro only, and vacant, which is the
                ' order of the rows above.
                form.SelectedSlot1.Checked = True
                Assert.Equal(state, New Object() {form.SelectedSlot1.BackColor, slot.TopMacroEnabled And slot.InitialMacroEnabled, slot.TopStageEnabled And slot.BottomStageEnabled})
            Next
            ' DisableSlotSelection reaches the box through the UI thread, hence the wait for
            ' Checked.
            core.DisableSlotSelection(1)
            Assert.True(PumpUntil(Function() form.SelectedSlot1.Checked))
            ' Unchecking a box that was disabled marks its wafer rejected and labels it XX. A
            ' second uncheck clears both and puts back the slot number "1".
            form.SelectedSlot1.Checked = False
            Assert.True(slot.rejected And form.SelectedSlot1.Text = "XX")
            form.SelectedSlot1.Checked = False
            Assert.False(slot.rejected Or form.SelectedSlot1.Text <> "1")
        End Sub)
    End Sub

    <Fact>
    Public Sub SlotMenuItemsSwitchOperationsAndTheMenuShowsTheNewState()
        InWindow(Nothing, Sub()
            Dim menu As ContextMenuStrip = form.SelectedSlot5.ContextMenuStrip
            Dim slot As Wafer = core.cassette(5)
            ' Reads the item texts again on each call, so it sees labels changed by earlier
            ' clicks.
            Dim items As Func(Of IEnumerable(Of String)) = Function() menu.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text)
            ' A click on an item of the open menu raises the menu's ItemClicked.
            Dim click As Action(Of String) = Sub(text) GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(menu, {New ToolStripItemClickedEventArgs(menu.Items(items().ToList().FindIndex(Function(i) i.StartsWith(text))))})
            ' click matches on the start of the text, because after use an item gains a state
            ' suffix such as " (now on)", as the asserts below show.
            click("Enable Backside Stage Inspection")
            Assert.True(slot.BottomStageEnabled And Not slot.TopStageEnabled)
            Assert.Contains("Enable Backside Stage Inspection (now on)", items())
            ' The colour is updated through the UI thread, so the test waits for it and does not
            ' read it at once.
            Assert.True(PumpUntil(Function() form.SelectedSlot5.BackColor = core.configs.StageOnlySlot))
            click("Enable All Operations")
            click("Disable Initial Macro Inspection")
            ' "Enable All Operations" turns every operation on, then the second click turns only
            ' the initial macro off again.
            Assert.True(slot.TopStageEnabled And slot.TopMacroEnabled And slot.BottomMacroEnabled And Not slot.InitialMacroEnabled)
            Assert.Contains("Enable Initial Macro Inspection (now off)", items())
        End Sub)
    End Sub

    <Fact>
    Public Sub SlotGridCancelKeepsTheSlotsAndTheGridIsRefusedDuringACycle()
        InWindow(Nothing, Sub()
            ' Set before the grid opens; the grid unticks slot 6 and then cancels, so the value
            ' must still be true afterwards.
            core.cassette(6).TopMacroEnabled = True
            Using Answer(Of PerWaferSettingsDialog)(Sub(d)
                d.TopMacroEnabledCheckBoxes.setChecked(6, False)
                d.Cancel_Button.PerformClick()
            End Sub)
                form.ViewCheckboxGridButton.PerformClick()
            End Using
            Assert.True(core.cassette(6).TopMacroEnabled)
            core.startCassetteCycle()
            ' A message box refuses; a grid would never be closed.
            ClickAndConfirm(form.ViewCheckboxGridButton)
        End Sub)
    End Sub

    <Fact>
    Public Sub RecipesApplyAreAddedReplacedSavedAndDeletedAndOutliveARestart()
        ' A fresh temp recipes file, so the changes go there and the restarted Configuration below
        ' reads them back.
        Configuration.RecipesFile = Path.GetTempFileName()
        InWindow("", Sub()
            Dim add As Action = Sub()
                Using Answer(Of GetNameDialog)(Sub(d)
                    d.NameTextBox.Text = "Mine"
                    d.OK_Button.PerformClick()
                End Sub)
                    form.AddRecipeButton.PerformClick()
                End Using
            End Sub
            ' Choosing recipe 1 applies it to the cassette; slot 9 ends up with top stage on and
            ' top macro off.
            form.RecipeListBox.SelectedIndex = 1
            Assert.True(core.cassette(9).TopStageEnabled And Not core.cassette(9).TopMacroEnabled)
            ' The first add appends "Mine".
            add()
            core.cassette(3).InitialMacroEnabled = True
            ' Adding "Mine" again asks whether to replace it. OK replaces it in place with the
            ' current slots, so recipes(3) now has slot 3's initial macro on.
            Using Confirm()
                add()
            End Using
            Assert.True(core.configs.recipes(3).getSlotInitalMacro(3))
            form.RecipeListBox.SelectedIndex = 0
            core.cassette(4).BottomStageEnabled = True
            ' The save and delete buttons are admin-only, so they are made visible here; their
            ' Click handlers still need the confirmation.
            form.SaveRecipieChangesButton.Visible = True
            ClickAndConfirm(form.SaveRecipieChangesButton)
            form.RecipeListBox.SelectedIndex = 1
            form.DeleteRecipeButton.Visible = True
            ' Deleting recipe 1 leaves three names, so "Mine" moves from index 3 to index 2.
            ClickAndConfirm(form.DeleteRecipeButton)
            Dim names() As String = {"Topside Macro", "Topside Macro and Stage", "Mine"}
            Assert.Equal(names, form.RecipeListBox.Items.Cast(Of String)())
            ' Closing the window saves the recipes, and the restarted Configuration loads them
            ' from RecipesFile.
            CloseMainWindow(form)
            Dim restarted As New Configuration
            restarted.load()
            Assert.Equal(names, restarted.recipes.Select(Function(r) r.name))
            ' Recipe 0 kept slot 4's back stage from the save, and "Mine", now at index 2, kept
            ' slot 3's initial macro.
            Assert.True(restarted.recipes(0).getSlotBackStage(4) And restarted.recipes(2).getSlotInitalMacro(3))
        End Sub)
    End Sub

    <Fact>
    Public Sub PromptShowsItsOptionsAndHandsTheClickedOneToTheWaitingThread()
        InWindow("", Sub()
            Dim response As String = Nothing
            ' getUserResponse blocks until a button is clicked, so it runs on its own thread while
            ' the test thread pumps the window.
            Dim asking As New Threading.Thread(Sub() response = core.getUserResponse("Pick", "One of five", {"a", "b", "c", "d", "e"}))
            asking.Start()
            Assert.True(PumpUntil(Function() form.MessageLabel.Text = "Pick" And form.NoButton.Visible))
            Assert.Equal("One of five", form.UserActionLabel.Text)
            ' The five options fill Ignore, Retry, AbortCancel, Yes and No in that order, so
            ' clicking AbortCancel should return "c".
            Assert.Equal({"a", "b", "c", "d", "e"}, {form.IgnoreButton.Text, form.RetryButton.Text, form.AbortCancelButton.Text, form.YesButton.Text, form.NoButton.Text})
            form.AbortCancelButton.PerformClick()
            Assert.True(asking.Join(5000))
            Assert.Equal("c", response)
            ' After the answer the prompt's buttons are hidden again.
            Assert.False(form.IgnoreButton.Visible Or form.NoButton.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub CassetteSizeShowsWithItsSettingsAndChoosingOneChangesTheShownSlots()
        InWindow("--size 16", Sub()
            ' The link reports size 16, which the window labels "150mm".
            Assert.True(PumpUntil(Function() form.CassetteSizeLabel.Text = "150mm"))
            Assert.Equal({"150mm", "150mm 13 slots"}, form.WaferSizeComboBox.Items.Cast(Of String)())
            ' Choosing the second setting shows its label and hides the slots it marks invalid.
            form.WaferSizeComboBox.SelectedIndex = 1
            Assert.True(PumpUntil(Function() form.CassetteSizeLabel.Text = "150mm 13 slots"))
            Assert.True(form.SelectedSlot13.Visible And Not form.SelectedSlot14.Visible)
        End Sub, Sub(c)
            ' The prepare step gives cassette 16 a second setting, built with
            ' setupNumberSettingValues from setting 0. It is named "150mm 13 slots" and has slots
            ' 14 to 25 marked invalid, so only slots 1 to 13 stay visible.
            c.NumberSettings(16) = 1
            c.setupNumberSettingValues(1, 16, 0)
            c.ElevatorSizeLabel(16)(1) = "150mm 13 slots"
            For s As Integer = 14 To 25
                c.ValidSlotNumbers(16, s)(1) = False
            Next
        End Sub)
    End Sub

    <Fact>
    Public Sub StatusMessagesRotateSubStatusExpiresAndReleaseVacuumFollowsTheStage()
        InWindow("", Sub()
            ' The robot thread's idle message; status updates fall back to it.
            Dim idle As String = "Please select slots to run."
            Assert.True(PumpUntil(Function() form.MessageLabel.Text = idle))
            ' A status update shows its message and detail for a while, then gives way to the idle
            ' text again.
            form.doStatusUpdate("Test", "Test message", "Test detail")
            Assert.True(PumpUntil(Function() form.MessageLabel.Text = "Test message" And form.MessageDetailLabel.Text = "Test detail"))
            Assert.True(PumpUntil(Function() form.MessageLabel.Text = idle))
            ' Each idle pass of the robot thread clears the sub status; homeLock holds it.
            SyncLock core.homeLock
                ' Waits 600 ms inside the lock before posting, and 1000 ms after, so the label is
                ' seen still reading "Moving" while the robot thread cannot clear it.
                PumpUntil(Function() False, 600)
                form.doSubStatusUpdate("Moving", 4)
                PumpUntil(Function() False, 1000)
                Assert.Equal("Moving", form.RobotStatusLabel.Text)
                ' The label empties within 3 seconds even while homeLock is held, so it is the
                ' timed expiry that clears it, not the robot thread.
                Assert.True(PumpUntil(Function() form.RobotStatusLabel.Text = "", 3000))
            End SyncLock
            ' ReleaseVacuumButton is enabled only while a wafer is on the stage, and the UI thread
            ' updates it.
            core.WaferOnStage = core.cassette(1)
            Assert.True(PumpUntil(Function() form.ReleaseVacuumButton.Enabled))
            core.WaferOnStage = Nothing
            Assert.True(PumpUntil(Function() Not form.ReleaseVacuumButton.Enabled))
        End Sub)
    End Sub

    <Fact>
    Public Sub AutoRehomePromptComesBackAnHourAfterWaitAndRehomeHomesTheLoader()
        InWindow("", Sub()
            Dim c As Configuration = core.configs
            c.AutoRehomeHours = 8
            ' With an 8-hour period, a last rehome 8.1 hours ago is due, so the rehome prompt
            ' appears.
            c.lastAutoRehome = Now.AddHours(-8.1)
            Assert.True(PumpUntil(Function() form.MessageLabel.Text = "Auto Rehome Loader" And form.NoButton.Visible))
            Assert.Equal({"Rehome", "Wait"}, {form.YesButton.Text, form.NoButton.Text})
            ' Wait sets lastAutoRehome to about 7 hours ago. With the 8-hour period, the prompt
            ' comes back one hour later.
            form.NoButton.PerformClick()
            Assert.True(PumpUntil(Function() c.lastAutoRehome > Now.AddHours(-8)))
            Assert.InRange(c.lastAutoRehome, Now.AddHours(-7.01), Now.AddHours(-6.99))
            ' Set 9 hours back, the prompt is due at once. Rehome homes the loader and sets
            ' lastAutoRehome to within the last minute.
            c.lastAutoRehome = Now.AddHours(-9)
            Assert.True(PumpUntil(Function() form.YesButton.Visible And form.YesButton.Text = "Rehome"))
            form.YesButton.PerformClick()
            Assert.True(PumpUntil(Function() c.lastAutoRehome > Now.AddMinutes(-1), 90000))
        End Sub)
    End Sub

    <Fact>
    Public Sub ARehomeThatFailsWaitsForTheNextRequest()
        InWindow("", Sub()
            Dim c As Configuration = core.configs
            Dim attempts As Integer = 0
            ' Counts homing attempts by the status message each one sends.
            AddHandler core.StatusUpdate, Sub(sender, message, detail) If message = "Homing handler please wait....." Then attempts += 1
            ' As in HandlerTests, the E plus-limit input is set to 0 on the link so that E never
            ' reaches home, and the 1-second timeout ends the attempt quickly.
            link.Send("set " & c.DrivePlusLimit(Drive.E).ToString() & " 0")
            c.DriveHomeTimeout(Drive.E) = 1000
            ' Answering the login dialog with OK shows the Home Handler button waited for below.
            Using Answer(Of CheckPasswordDialog)(Sub(d) d.OK_Button.PerformClick())
                form.LogOutButton.PerformClick()
            End Using
            ' The message boxes raised during the failed homing are answered with OK.
            Using Answer(Of Form)(Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
                Assert.True(PumpUntil(Function() form.HomeHandlerButton.Enabled))
                form.HomeHandlerButton.PerformClick()
                Assert.True(PumpUntil(Function() form.YesButton.Visible And form.YesButton.Text = "Home"))
                form.YesButton.PerformClick()
                Assert.True(PumpUntil(Function() form.MessageLabel.Text = "ERROR DETECTED", 90000))
            End Using
            ' Waits three more seconds for a retry. A count of one shows the failed rehome waits
            ' for the next request instead of starting again.
            PumpUntil(Function() False, 3000)
            Assert.Equal(1, attempts)
        End Sub, home:=True)
    End Sub

    <Fact>
    Public Sub HelpHandsTheManualShippedBesideTheProgramToTheDesktopsOpener()
        ' The manual next to the test binaries starts with the PDF signature.
        Assert.StartsWith("%PDF-", File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "/ExclusionMacroManual.pdf"))
        Dim bin As String = Path.Combine(Path.GetTempPath(), "opener-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(bin)
        ' A fake xdg-open writes its first argument to "opened". Putting its folder first on PATH
        ' makes the program run this script.
        File.WriteAllText(bin & "/xdg-open", "#!/bin/sh" & vbLf & "echo ""$1"" > " & bin & "/opened" & vbLf)
        Process.Start("chmod", "+x " & bin & "/xdg-open").WaitForExit()
        Dim searched As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & searched)
        Try
            UseSettings(NoHandler)
            Dim helped As New Core
            ' The fake opener should receive the manual path under Application.StartupPath.
            helped.ShowHelpFile()
            helped.configs.ShuttingDown = True
            Assert.True(PumpUntil(Function() File.Exists(bin & "/opened") AndAlso File.ReadAllText(bin & "/opened") <> ""))
            Assert.Equal(Application.StartupPath & "/ExclusionMacroManual.pdf", File.ReadAllText(bin & "/opened").Trim())
        Finally
            ' PATH is restored, since environment variables are shared by the whole test process.
            Environment.SetEnvironmentVariable("PATH", searched)
            Directory.Delete(bin, True)
        End Try
    End Sub

    <Fact>
    Public Sub ExitStopsTheThreadsSavesTheRecipesClosesTheWindowAndFlushesTheLog()
        Configuration.RecipesFile = Path.GetTempFileName()
        ' A unique log name, so that the cleanup below removes only this test's files.
        Dim log As String = "exit-" & Guid.NewGuid().ToString("N") & ".log"
        InWindow("", Sub()
            form.ExitButton.PerformClick()
            Assert.True(PumpUntil(Function() form.IsDisposed Or Not form.Visible, 30000))
            Assert.True(core.AllClosed And core.configs.ShuttingDown)
            ' After Exit the recipes file has three lines.
            Assert.Equal(3, File.ReadAllLines(Configuration.RecipesFile).Length)
            ' The log is written by a separate thread, so the test waits for the closing line to
            ' show up in the file.
            Assert.True(PumpUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("Form finished closing.")))
        End Sub, Sub(c) c.logfile = log)
        ' Deletes every file whose name ends with the log name, including any with a prefix.
        Array.ForEach(Directory.GetFiles(".", "*" & log), AddressOf File.Delete)
    End Sub

    <Fact>
    Public Sub ExitDuringACycleClosesTheWindowOnceTheLoopsHaveEnded()
        Configuration.RecipesFile = Path.GetTempFileName()
        ' "--slots 2" starts the handler process with two slots; home:=True homes the handler at
        ' the start-up prompt.
        InWindow("--slots 2", Sub()
            Assert.True(PumpUntil(Function() form.MessageLabel.Text = "Please select slots to run.", 90000))
            form.RecipeListBox.SelectedItem = "Topside Stage"
            Assert.True(PumpUntil(Function() form.StartCassetteButton.Enabled))
            form.StartCassetteButton.PerformClick()
            ' Exit is pressed once a wafer is on the stage, which is mid-cycle; the window must
            ' still close within 30 seconds.
            Assert.True(PumpUntil(Function() core.WaferOnStage IsNot Nothing, 60000))
            form.ExitButton.PerformClick()
            Assert.True(PumpUntil(Function() form.IsDisposed, 30000), "The window stayed open.")
        End Sub, home:=True)
    End Sub

    <Fact>
    Public Sub RandomClicksPressTheButtonsAndPromptsAndRecordThem()
        ' Removed first, so the file checked below can only come from this run.
        File.Delete("buttonsclicked.txt")
        InWindow(Nothing, Sub()
            ' Its login dialog would wait for an answer.
            form.LogOutButton.Visible = False
            ' With DoRandomButtonClicks set by the prepare step, the program writes each button it
            ' clicks to buttonsclicked.txt, including the communications prompt's RetryButton.
            Assert.True(PumpUntil(Function() File.Exists("buttonsclicked.txt") AndAlso File.ReadAllText("buttonsclicked.txt").Contains("Now clicking: RetryButton"), 90000))
        End Sub, Sub(c) c.DoRandomButtonClicks = True)
        File.Delete("buttonsclicked.txt")
    End Sub

    <Fact>
    Public Sub LogGoesToADayFileAndToOneFilePerSender()
        UseSettings(NoHandler)
        Dim logged As New Core
        Dim c As Configuration = logged.configs
        ' Day files use the name prefix yyyy_MM_dd_ plus the log file name; files per sender put
        ' the sender and "_" between the two.
        Dim day As String = Now.ToString("yyyy_MM_dd_")
        c.LogFilePerDay = True
        c.logfile = "day-" & Guid.NewGuid().ToString("N") & ".log"
        logged.logs.log("robot moved", "Controller", LogPriority.DEBUG)
        logged.logs.log("cassette read", "Core", LogPriority.NORMAL)
        ' Set here so that the logger's thread writes its lines and ends; the files are only
        ' waited for after that.
        c.ShuttingDown = True
        Try
            Assert.True(PumpUntil(Function() File.Exists(day & "Core_" & c.logfile)))
            ' The day file holds both lines, while each sender's file holds just its own line,
            ' ending in "-- " and the message.
            Assert.Equal(2, File.ReadAllLines(day & c.logfile).Length)
            Assert.EndsWith("-- robot moved", File.ReadAllLines(day & "Controller_" & c.logfile).Single())
            Assert.EndsWith("-- cassette read", File.ReadAllLines(day & "Core_" & c.logfile).Single())
        Finally
            Array.ForEach(Directory.GetFiles(".", "*" & c.logfile), AddressOf File.Delete)
        End Try
    End Sub
End Class
