''' <summary>
''' One check box per cassette slot, slot 1 at the top to slot 25 at the bottom.
''' </summary>
Public Class _25CheckBoxes

    ''' <summary>
    ''' Raised whenever a box changes, whether the operator clicked it or setChecked changed it.
    ''' </summary>
    Public Event CheckedChanged(ByVal slot As Integer, ByVal state As Boolean)

    ''' <summary>
    ''' Index 0 is unused so that the index is the slot number.
    ''' </summary>
    Private boxes(25) As CheckBox

    Public Sub New()
        InitializeComponent()
        For i As Integer = 1 To 25
            boxes(i) = New CheckBox()
            boxes(i).Location = New Point(3, 3 + (i - 1) * 18)
            boxes(i).AutoSize = True
            boxes(i).Text = "Slot " & i
            boxes(i).Tag = i
            AddHandler boxes(i).CheckedChanged, AddressOf Box_CheckedChanged
            Me.Controls.Add(boxes(i))
        Next i
    End Sub

    Public Sub setChecked(ByVal slot As Integer, ByVal value As Boolean)
        boxes(slot).Checked = value
    End Sub

    Public Function getChecked(ByVal slot As Integer) As Boolean
        Return boxes(slot).Checked
    End Function

    Private Sub Box_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim box As CheckBox = CType(sender, CheckBox)
        RaiseEvent CheckedChanged(CInt(box.Tag), box.Checked)
    End Sub
End Class
