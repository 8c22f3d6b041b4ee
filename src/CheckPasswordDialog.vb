''' <summary>
''' The login dialog. ShowDialog returns OK for the admin password, Yes for the user password,
''' No when the operator chooses to close the program, and Cancel for any other password.
''' </summary>
Public Class CheckPasswordDialog

    Private userPass As String
    Private adminPass As String

    Public Sub setUserPass(ByVal pass As String)
        userPass = pass
    End Sub

    Public Sub setAdminPass(ByVal pass As String)
        adminPass = pass
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Pressing Enter also runs this, since OK_Button is the AcceptButton. The admin password
        ' is checked first, so a password that is both logs in as admin.
        If PasswordTextBox.Text = adminPass Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        ElseIf PasswordTextBox.Text = userPass Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub CloseProgram_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseProgram_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub
End Class
