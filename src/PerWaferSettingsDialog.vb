' Edits five sets of on/off flags for slots 1 to 25. Callers hand in arrays through the set
' methods before showing the form. Load copies them into five checkbox groups, and OK copies the
' boxes back and closes with DialogResult.OK. The get methods then read single slots. Cancel
' copies nothing back.
Imports System.Windows.Forms

Public Class PerWaferSettingsDialog
    ''' <summary>
    ''' Each array has 26 elements, indexes 0 to 25, but the loops use only 1 to 25, so index 0
    ''' stays untouched.
    ''' </summary>
    Dim InitialMacros(25) As Boolean
    Dim BackMacros(25) As Boolean
    Dim TopMacros(25) As Boolean
    Dim BackStages(25) As Boolean
    Dim TopStages(25) As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The setters keep the caller's array reference, so these writes also change the caller's
        ' arrays.
        For i As Integer = 1 To 25
            InitialMacros(i) = InitialMacroEnabledCheckBoxes.getChecked(i)
            BackMacros(i) = BackMacroEnabledCheckBoxes.getChecked(i)
            TopMacros(i) = TopMacroEnabledCheckBoxes.getChecked(i)
            BackStages(i) = BackStageEnabledCheckBoxes.getChecked(i)
            TopStages(i) = TopStageEnabledCheckBoxes.getChecked(i)
        Next i
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Stores the reference, not a copy, and the array needs at least 26 elements or Load throws.
    ''' </summary>
    Public Sub setInitialMacro(ByVal InitMacro() As Boolean)
        InitialMacros = InitMacro
    End Sub

    Public Sub setBackMacro(ByVal BackMacro() As Boolean)
        BackMacros = BackMacro
    End Sub

    Public Sub setTopMacro(ByVal TopMacro() As Boolean)
        TopMacros = TopMacro
    End Sub
    Public Sub setBackStage(ByVal BackStage() As Boolean)
        BackStages = BackStage
    End Sub

    Public Sub setTopStage(ByVal Topstage() As Boolean)
        TopStages = Topstage
    End Sub
    ''' <summary>
    ''' Read these after OK; slots 1 to 25 map to the checkboxes.
    ''' </summary>
    Public Function getInitialMacro(ByVal slot As Integer) As Boolean
        Return InitialMacros(slot)
    End Function
    Public Function getBackMacro(ByVal slot As Integer) As Boolean
        Return BackMacros(slot)
    End Function
    Public Function getTopMacro(ByVal slot As Integer) As Boolean
        Return TopMacros(slot)
    End Function
    Public Function getBackStage(ByVal slot As Integer) As Boolean
        Return BackStages(slot)
    End Function
    Public Function getTopStage(ByVal slot As Integer) As Boolean
        Return TopStages(slot)
    End Function
    ''' <summary>
    ''' Runs once when the form first shows, so setters called later do not reach the checkboxes.
    ''' </summary>
    Private Sub PerWaferSettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i As Integer = 1 To 25
            InitialMacroEnabledCheckBoxes.setChecked(i, InitialMacros(i))
            BackMacroEnabledCheckBoxes.setChecked(i, BackMacros(i))
            TopMacroEnabledCheckBoxes.setChecked(i, TopMacros(i))
            BackStageEnabledCheckBoxes.setChecked(i, BackStages(i))
            TopStageEnabledCheckBoxes.setChecked(i, TopStages(i))
        Next i
    End Sub
End Class
