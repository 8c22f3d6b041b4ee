' Acts as the main window for a machine driven through a Core object: it signs the user in,
' initialises Core, and sets up the 25 slot checkboxes from Core's configuration. Each slot
' checkbox change is forwarded to Core with the slot's 1-based number, so Core decides what a
' selection means. Core is created only in the Load handler, after the window is painted, and the
' other handlers here call it assuming it already exists. Closing is a two-step handshake: each
' close attempt asks Core to shut down and is cancelled until Core reports AllClosed, after which
' FormClosed lets Core finish.
Partial Public Class SFHandler
    Inherits System.Windows.Forms.Form

    Friend WithEvents SelectedSlot5 As System.Windows.Forms.CheckBox
    Friend WithEvents SelectedSlot6 As System.Windows.Forms.CheckBox
    Friend WithEvents SelectedSlot3 As System.Windows.Forms.CheckBox
    Friend WithEvents SelectedSlot2 As System.Windows.Forms.CheckBox
    Friend WithEvents SelectedSlot1 As System.Windows.Forms.CheckBox
    Friend WithEvents ShowHelpButton As System.Windows.Forms.Button
    Friend WithEvents DisableStageVacuum As System.Windows.Forms.CheckBox
    Friend WithEvents VersionNumberLabel As System.Windows.Forms.Label
    Friend WithEvents CassetteSizeLabel As System.Windows.Forms.Label
    Friend WithEvents LogOutButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents StartCassetteButton As System.Windows.Forms.Button
    Friend WithEvents ResetCassetteButton As System.Windows.Forms.Button
    Friend WithEvents PauseButton As System.Windows.Forms.Button
    Friend WithEvents MapCassetteButton As System.Windows.Forms.Button
    Friend WithEvents AutoRestartCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReleaseVacuumButton As System.Windows.Forms.Button
    Friend WithEvents LoaderControlGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MapCassetteCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents DebugClickThingsTimer As System.Windows.Forms.Timer
    Friend WithEvents NextMacroInspectionStageButton As System.Windows.Forms.Button
    Friend WithEvents ViewCheckboxGridButton As System.Windows.Forms.Button
    Friend WithEvents WaferSizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SaveRecipieChangesButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RobotStatusLabel As System.Windows.Forms.Label
    Friend WithEvents ContinuousModeLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' Public and WithEvents so Core's events can be handled with Handles clauses; it stays Nothing
    ''' until Form1_Load creates it, after the window is already on screen.
    ''' </summary>
    Public WithEvents theCore As Core

    ''' <summary>
    ''' One flag per slot 1 to 25 and per loader or recipe control, each starting True and named
    ''' after the control it pairs with.
    ''' </summary>
    Private SelectedSlot1enabled As Boolean = True
    Private SelectedSlot2enabled As Boolean = True
    Private SelectedSlot3enabled As Boolean = True
    Private SelectedSlot4enabled As Boolean = True
    Private SelectedSlot5enabled As Boolean = True
    Private SelectedSlot6enabled As Boolean = True
    Private SelectedSlot7enabled As Boolean = True
    Private SelectedSlot8enabled As Boolean = True
    Private SelectedSlot9enabled As Boolean = True
    Private SelectedSlot10enabled As Boolean = True
    Private SelectedSlot11enabled As Boolean = True
    Private SelectedSlot12enabled As Boolean = True
    Private SelectedSlot13enabled As Boolean = True
    Private SelectedSlot14enabled As Boolean = True
    Private SelectedSlot15enabled As Boolean = True
    Private SelectedSlot16enabled As Boolean = True
    Private SelectedSlot17enabled As Boolean = True
    Private SelectedSlot18enabled As Boolean = True
    Private SelectedSlot19enabled As Boolean = True
    Private SelectedSlot20enabled As Boolean = True
    Private SelectedSlot21enabled As Boolean = True
    Private SelectedSlot22enabled As Boolean = True
    Private SelectedSlot23enabled As Boolean = True
    Private SelectedSlot24enabled As Boolean = True
    Private SelectedSlot25enabled As Boolean = True
    Private AutoRestartCheckBoxenabled As Boolean = True
    Private StartCassetteButtonenabled As Boolean = True
    Private WaferSizeComboBoxenabled As Boolean = True
    Private HomeHandlerButtonenabled As Boolean = True
    Private ShowSetupButtonenabled As Boolean = True
    Private ExitButtonenabled As Boolean = True
    Private DisableStageVacuumenabled As Boolean = True
    Private ShowHelpButtonenabled As Boolean = True
    Private ReleaseVacuumButtonenabled As Boolean = True
    Private DisableCassetteSizeCheckCheckBoxenabled As Boolean = True
    Private MapCassetteCheckBoxenabled As Boolean = True
    Private MapCassetteButtonenabled As Boolean = True
    Private RecipeListBoxenabled As Boolean = True
    Private AddRecipeButtonenabled As Boolean = True
    Private SaveRecipeChangesButtonenabled As Boolean = True
    Private DeleteRecipeButtonenabled As Boolean = True
    Private NextMacroInspectionStageButtonenabled As Boolean = True
    Private debugClickProbability As Double = 30

    ''' <summary>
    ''' Maps a 1-based slot number to its checkbox so code can loop over slots instead of naming 25
    ''' fields; any number outside 1 to 25, such as 0 or 26, returns Nothing, so callers passing
    ''' computed numbers must check the result.
    ''' </summary>
    Public Function getSelectedSlotCheckBox(ByVal slot As Integer) As CheckBox
        Select Case slot
            Case 1 : Return SelectedSlot1
            Case 2 : Return SelectedSlot2
            Case 3 : Return SelectedSlot3
            Case 4 : Return SelectedSlot4
            Case 5 : Return SelectedSlot5
            Case 6 : Return SelectedSlot6
            Case 7 : Return SelectedSlot7
            Case 8 : Return SelectedSlot8
            Case 9 : Return SelectedSlot9
            Case 10 : Return SelectedSlot10
            Case 11 : Return SelectedSlot11
            Case 12 : Return SelectedSlot12
            Case 13 : Return SelectedSlot13
            Case 14 : Return SelectedSlot14
            Case 15 : Return SelectedSlot15
            Case 16 : Return SelectedSlot16
            Case 17 : Return SelectedSlot17
            Case 18 : Return SelectedSlot18
            Case 19 : Return SelectedSlot19
            Case 20 : Return SelectedSlot20
            Case 21 : Return SelectedSlot21
            Case 22 : Return SelectedSlot22
            Case 23 : Return SelectedSlot23
            Case 24 : Return SelectedSlot24
            Case 25 : Return SelectedSlot25
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Runs only after FormClosing has let the close go ahead, that is once Core reported
    ''' AllClosed, so Finish_Close is the last step of the shutdown handshake.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        theCore.logs.log("Form finished closing.", "Core", Enums.LogPriority.NORMAL)
        theCore.Finish_Close()
    End Sub

    ''' <summary>
    ''' Each close attempt, whether from the user or from Me.Close after a failed login, asks Core
    ''' to close and disables the controls so no new commands start during shutdown; if Core has not
    ''' finished, the close is cancelled and a later close attempt repeats this check.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        theCore.logs.log("Form attepting to close.", "Core", Enums.LogPriority.NORMAL)
        theCore.close()
        ' Controls are disabled even when the close is then cancelled, so the window can stay open
        ' but inert.
        DisableAllControls()

        If Not theCore.AllClosed Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first because the labels cleared below are created there; the
    ''' two tables start empty and no status sender counts as displayed yet.
    ''' </summary>
    Public Sub New()

        Me.InitializeComponent()

        StatusMessages = New Hashtable
        StatusDetails = New Hashtable
        lastDisplayedSender = Nothing
        MessageLabel.Text = ""
        MessageDetailLabel.Text = ""
        UserActionLabel.Text = ""
    End Sub


    ''' <summary>
    ''' Order matters here: the window is shown and pending messages are pumped before Core is
    ''' constructed, so the "Please Log In" text is visible while login runs. A failed login closes
    ''' the form, which routes through FormClosing and Core's close.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MessageLabel.Text = "Please Log In"
        RobotStatusLabel.Text = ""

        Me.Show()
        System.Windows.Forms.Application.DoEvents()
        theCore = New Core

        If Not theCore.login(True) Then
            ' Core already exists at this point, so the close handshake in FormClosing can call
            ' it.
            Me.Close()
        Else
            MessageLabel.Text = "Detecting model number and connected drives..."
            theCore.do_init()

            ' Appends to the label's existing text, so whatever text the label starts with acts as
            ' a prefix to Core.Version.
            Me.VersionNumberLabel.Text &= Core.Version
            setfont()

            ' Slot numbers run 1 to 25, the same range getSelectedSlotCheckBox maps, so thisSlot
            ' is one of the declared checkboxes.
            For i As Integer = 1 To 25
                Dim thisSlot As CheckBox = getSelectedSlotCheckBox(i)
                thisSlot.ContextMenuStrip = theCore.prepareContextMenu(i)

                Try
                    ' Visibility comes from a per-cassette table indexed by slot and then by
                    ' altSettingsIndex; if any lookup throws, for example an index past the end of
                    ' the table, the exception is swallowed and the checkbox keeps its previous
                    ' visibility.
                    thisSlot.Visible = theCore.configs.ValidSlotNumbers(theCore.configs.CurrentCassette, i)(theCore.configs.altSettingsIndex)
                Catch ex As Exception

                End Try
            Next

            ' Recipe names are added in the order of configs.recipes, so the list shows them in
            ' that collection's order.
            For Each s As SlotRecipe In theCore.configs.recipes
                RecipeListBox.Items.Add(s.name)
            Next

            ' Setup, homing and recipe save and delete controls are shown only to admin users;
            ' everything else stays as laid out.
            ShowSetupButton.Visible = theCore.admin
            HomeHandlerButton.Visible = theCore.admin
            SaveRecipieChangesButton.Visible = theCore.admin
            DeleteRecipeButton.Visible = theCore.admin

            ' Copies the checkbox's state into Core once at load, so Core starts with the same
            ' automap setting the screen shows.
            theCore.automap = MapCassetteCheckBox.Checked

            ' The random-click timer runs only when the configuration turns it on.
            DebugClickThingsTimer.Enabled = theCore.configs.DoRandomButtonClicks
        End If

    End Sub

    ''' <summary>
    ''' Each slot handler passes both the checkbox and its number so Core can work with that control
    ''' directly; CheckedChanged also fires when code sets Checked, so programmatic changes reach
    ''' Core too.
    ''' </summary>
    Private Sub SelectedSlot1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot1.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot1, 1)
    End Sub

    Private Sub SelectedSlot2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot2.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot2, 2)
    End Sub

    Private Sub SelectedSlot3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot3.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot3, 3)
    End Sub

    Private Sub SelectedSlot4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot4.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot4, 4)
    End Sub

    Private Sub SelectedSlot5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot5.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot5, 5)
    End Sub
    Private Sub SelectedSlot6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot6.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot6, 6)
    End Sub
    Private Sub SelectedSlot7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot7.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot7, 7)
    End Sub

    Private Sub SelectedSlot8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot8.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot8, 8)
    End Sub

    Private Sub SelectedSlot9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot9.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot9, 9)
    End Sub

    Private Sub SelectedSlot10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot10.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot10, 10)
    End Sub

    Private Sub SelectedSlot11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot11.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot11, 11)
    End Sub
    Private Sub SelectedSlot12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot12.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot12, 12)
    End Sub
    Private Sub SelectedSlot13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot13.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot13, 13)
    End Sub

    Private Sub SelectedSlot14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot14.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot14, 14)
    End Sub

    Private Sub SelectedSlot15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot15.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot15, 15)
    End Sub

    Private Sub SelectedSlot16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot16.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot16, 16)
    End Sub

    Private Sub SelectedSlot17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot17.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot17, 17)
    End Sub


    Private Sub SelectedSlot18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot18.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot18, 18)
    End Sub

    Private Sub SelectedSlot19_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot19.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot19, 19)
    End Sub

    Private Sub SelectedSlot20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot20.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot20, 20)
    End Sub

    ''' <summary>
    ''' Same forwarding as the other slots; when adding or editing a handler, the number passed must
    ''' match the one getSelectedSlotCheckBox maps to this checkbox.
    ''' </summary>
    Private Sub SelectedSlot21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedSlot21.CheckedChanged
        theCore.handleCheckChanged(SelectedSlot21, 21)
    End Sub
End Class
