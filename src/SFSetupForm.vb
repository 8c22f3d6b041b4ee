<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SFSetupForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents InitializeIOsButton As System.Windows.Forms.Button
    Friend WithEvents CheckInputValuesButton As System.Windows.Forms.Button
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents AutoRehomeHoursNumbers As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Dim at class level makes this field Private to SFSetupForm and all its partial parts. Like
    ''' any Boolean field, it starts as False.
    ''' </summary>
    Dim updatingCassetteSize As Boolean
End Class
