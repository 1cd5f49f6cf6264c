Namespace nspaceLannerix
Partial Class frmOpcionesImpresion
    Inherits System.Windows.Forms.Form

    Friend WithEvents ShowTotalWithTaxCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SecondaryCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents PrintProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents OptionsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ThirdCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FourthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FifthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SixthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SeventhCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EighthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NinthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TenthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EleventhCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TwelfthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ThirteenthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonPanel As System.Windows.Forms.FlowLayoutPanel
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents PreviewPanel As System.Windows.Forms.Panel
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents RangeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CopiesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents OrientationGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MarginsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents PaperGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SettingsTabs As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SpareControl As System.Windows.Forms.TabPage
End Class
End Namespace
