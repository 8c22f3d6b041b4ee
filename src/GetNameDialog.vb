''' <summary>
''' Modal name prompt: OK or Cancel sets DialogResult and closes the form, and the caller then reads
''' the typed text through theName.
''' </summary>
Public Class GetNameDialog

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the text box contents as they are, even after Cancel, so only DialogResult tells the
    ''' two outcomes apart.
    ''' </summary>
    Public ReadOnly Property theName() As String
        Get
            Return (Me.NameTextBox.Text)
        End Get
    End Property

    Private Sub NameTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles NameTextBox.TextChanged

    End Sub
End Class
