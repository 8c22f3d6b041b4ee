''' <summary>
''' Checks that showing the main window with a serial port that cannot open ends in a communications
''' failure with a Retry button, loaded configs and admin off.
''' </summary>
Public Class StartupTests
    <Fact>
    Public Sub StartOpensMainWindowAndAsksForTheHandlerWhenThePortIsMissing()
        ' The port name is a temp path this test never creates, so the serial link cannot open.
        UseSettings(IO.Path.Combine(IO.Path.GetTempPath(), "no-handler-here"))
        Dim form As New SFHandler
        Try
            form.Show()
            ' Fails if the label has not changed within the default 20 seconds.
            Assert.True(PumpUntil(Function() form.MessageLabel.Text = "COMMUNICATIONS FAILURE"))
            Assert.NotNull(form.theCore.configs)
            Assert.False(form.theCore.admin)
            Assert.True(form.RetryButton.Visible)
            Assert.Equal("Retry", form.RetryButton.Text)
            Assert.EndsWith(" 1.2", form.VersionNumberLabel.Text)
            Assert.False(String.IsNullOrEmpty(form.Text))
        Finally
            ' Runs even when an assertion fails, so no window or thread outlives the test.
            CloseMainWindow(form)
        End Try
    End Sub
End Class
