' Designer-generated partial form declaring the setup window's buttons, labels and numeric field;
' WithEvents lets Handles clauses bind their events.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SFSetupForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend scope lets any code in the same assembly reach these controls.
    ''' </summary>
    Friend WithEvents InitializeIOsButton As System.Windows.Forms.Button
    Friend WithEvents CheckInputValuesButton As System.Windows.Forms.Button
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown holds its entry as a Decimal Value kept between Minimum and Maximum.
    ''' </summary>
    Friend WithEvents AutoRehomeHoursNumbers As System.Windows.Forms.NumericUpDown

    ' True while UpdateCassetteSize2 refills WaferSizeComboBox; WaferSizeComboBox_SelectedIndexChanged then ignores the change.
    Dim updatingCassetteSize As Boolean
End Class
