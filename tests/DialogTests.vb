Imports System.Reflection

''' <summary>
''' The login and password dialogs and the slot grid, driven through the code that opens them. The
''' program shows them modally, so a timer ticking inside the dialog's own message loop fills in the
''' open dialog and presses its button.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new DialogTests for each test, so every test gets its own Core and a
    ''' message-box count that starts at zero.
    ''' </summary>
    Private core As Core
    ''' <summary>
    ''' Answer adds one for each Windows Forms window it closes after its target dialog has been
    ''' handled, so a test can tell whether the code under test showed a message box.
    ''' </summary>
    Private messageBoxes As Integer

    Public Sub New()
        ' Points the settings at a port path in the temp folder that no HandlerLink serves, so the
        ' Core built next runs with no handler attached.
        UseSettings(IO.Path.Combine(IO.Path.GetTempPath(), "no-handler-here"))
        core = New Core
        ' Known passwords, so that LogIn can type one that matches or one that does not.
        core.configs.UserPassword = "user"
        core.configs.AdminPassword = "admin"
    End Sub

    ''' <summary>
    ''' Runs after each test, because xUnit disposes the instance it built for that test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops the Logger's flush thread.
        core.configs.ShuttingDown = True
    End Sub

    ''' <summary>
    ''' Runs act once on the first open form of type T; message boxes that open later are counted
    ''' and closed.
    ''' </summary>
    Private Function Answer(Of T As Form)(ByVal act As Action(Of T)) As Timer
        ' Captured by the tick closure; once set, act is never run again, and only stray Windows
        ' Forms windows are handled after that.
        Dim done As Boolean = False
        ' A Windows Forms timer ticks on the UI thread's message loop, and that includes the loop
        ' a modal dialog runs. This is how the dialog gets filled in while ShowDialog blocks the
        ' test.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' Takes a copy with ToList first, because act or Close can change
                                ' Application.OpenForms while the loop runs.
                                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                    If Not done AndAlso TypeOf f Is T Then
                                        done = True
                                        act(DirectCast(f, T))
                                    ElseIf done AndAlso f.GetType().Assembly Is GetType(Form).Assembly Then
                                        messageBoxes += 1
                                        f.Close()
                                    End If
                                Next
                            End Sub
        ' The caller holds the timer in a Using block; disposing it stops the ticks once the call
        ' that opened the dialog returns.
        tm.Start()
        Return tm
    End Function

    Private Function LogIn(ByVal typed As String) As Boolean
        ' The dialog opens inside core.login, and the timer answers it there. If no dialog
        ' appeared, the timer would keep ticking until the Using block ends.
        Using Answer(Of CheckPasswordDialog)(Sub(d)
                                                 d.PasswordTextBox.Text = typed
                                                 d.OK_Button.PerformClick()
                                             End Sub)
            Return core.login(True)
        End Using
    End Function

    <Fact>
    Public Sub AdminPasswordLogsInAsAdmin()
        Assert.True(LogIn("admin"))
        Assert.True(core.admin)
    End Sub

    <Fact>
    Public Sub UserPasswordLogsInWithoutAdmin()
        ' Sets admin first, so that a user login has to clear it for the assertion below to hold.
        core.admin = True
        Assert.True(LogIn("user"))
        Assert.False(core.admin)
    End Sub

    <Fact>
    Public Sub WrongPasswordRefusesLoginWithAMessage()
        Assert.False(LogIn("guess"))
        ' Exactly one message box closed: the refusal shown for the wrong password.
        Assert.Equal(1, messageBoxes)
    End Sub

    <Fact>
    Public Sub CloseProgramRefusesLoginWithoutAMessage()
        ' This timer clicks CloseProgram instead of OK, so the dialog closes with no password
        ' checked.
        Using Answer(Of CheckPasswordDialog)(Sub(d) d.CloseProgram_Button.PerformClick())
            Assert.False(core.login(True))
        End Using
        ' Nothing else was shown after the dialog, so the counter is still at zero.
        Assert.Equal(0, messageBoxes)
    End Sub

    ''' <summary>
    ''' Presses a setup window button without showing the window (its Load talks to the handler).
    ''' </summary>
    Private Sub ChangePassword(ByVal button As Button, ByVal typed As String, ByVal ok As Boolean)
        ' The dialog opens from inside the button's Click handler, so the timer answers it there
        ' with OK or Cancel.
        Using Answer(Of SetPasswordDialog)(Sub(d)
                                               d.PasswordTextBox.Text = typed
                                               If ok Then d.OK_Button.PerformClick() Else d.Cancel_Button.PerformClick()
                                           End Sub)
            ' The protected OnClick is called through reflection. Button.PerformClick does nothing
            ' when the button cannot be selected, and a button on a window that is never shown
            ' cannot be.
            GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(button, New Object() {EventArgs.Empty})
        End Using
    End Sub

    <Fact>
    Public Sub SetupWindowPasswordChangesReachTheConfiguration()
        Using ss As New SFSetupForm
            ' The helper is built from the same configs, logs and drives as core, so a changed
            ' password lands in core.configs, where the asserts read it.
            ss.setHelper(New ConfigHelper(core.configs, core.logs, core.comm, core.ctl, core.fl))
            ChangePassword(ss.ChangeUserPasswordButton, "newuser", True)
            ' Cancel with an empty box, to check that a cancelled change leaves AdminPassword as
            ' "admin".
            ChangePassword(ss.ChangeAdminPasswordButton, "", False)
        End Using
        Assert.Equal("newuser", core.configs.UserPassword)
        Assert.Equal("admin", core.configs.AdminPassword)
    End Sub

    <Fact>
    Public Sub SlotGridHandsTicksBackToTheCassette()
        ' A different field on a different slot is set beforehand, so the asserts can show the
        ' grid touches only what it changed.
        core.cassette(7).TopStageEnabled = True
        Dim changed As New List(Of Integer)
        Using Answer(Of PerWaferSettingsDialog)(Sub(d)
                                                    ' Records each slot number the grid reports through
                                                    ' CheckedChanged; the expected list is just 3.
                                                    AddHandler d.InitialMacroEnabledCheckBoxes.CheckedChanged, Sub(slot, state) changed.Add(slot)
                                                    d.InitialMacroEnabledCheckBoxes.Controls.OfType(Of CheckBox)().First(Function(b) b.Text = "Slot 3").Checked = True
                                                    d.OK_Button.PerformClick()
                                                End Sub)
            ' Opens the grid modally; it returns after OK, once the timer has ticked the Slot 3
            ' box.
            core.ViewCheckboxGridButton_Click()
        End Using
        Assert.Equal(New Integer() {3}, changed.ToArray())
        Assert.True(core.cassette(3).InitialMacroEnabled)
        Assert.True(core.cassette(7).TopStageEnabled)
        ' Slot 7's InitialMacroEnabled stays false, so ticking slot 3 did not spread to other
        ' slots.
        Assert.False(core.cassette(7).InitialMacroEnabled)
    End Sub
End Class
