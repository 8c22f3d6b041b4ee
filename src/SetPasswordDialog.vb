Public Class SetPasswordDialog

    ''' <summary>
    ''' The caller sets this to the current password before ShowDialog. OK replaces it with the
    ''' typed text (which may be blank); Cancel leaves it as it was.
    ''' </summary>
    Public password As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Pressing Enter also runs this, since OK_Button is the AcceptButton.
        password = PasswordTextBox.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
