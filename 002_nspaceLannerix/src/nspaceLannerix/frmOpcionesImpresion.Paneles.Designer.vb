Namespace nspaceLannerix
Partial Class frmOpcionesImpresion
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondPanel As System.Windows.Forms.Panel
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents SizeTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents SampleTextLabel As System.Windows.Forms.Label
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents DeliveriesPanel As System.Windows.Forms.Panel
    Friend WithEvents ThirdPanel As System.Windows.Forms.Panel
    Friend WithEvents SeventhLabel As System.Windows.Forms.Label
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend WithEvents VatTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeliveriesList As System.Windows.Forms.ListView
    Friend WithEvents SecondColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ThirdColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents FourthColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ShowDeliveriesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowDeliveryNotesSummaryCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ObservationsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SixthLabel As System.Windows.Forms.Label
    Friend WithEvents ShowHeaderOnAllPagesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GeneralSettingsPanel As System.Windows.Forms.Panel
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EighthLabel As System.Windows.Forms.Label
    Friend WithEvents NinthLabel As System.Windows.Forms.Label
    Friend WithEvents ProposalNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TenthLabel As System.Windows.Forms.Label
    Friend WithEvents EleventhLabel As System.Windows.Forms.Label
    Friend WithEvents ScheduleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ShowOriginalSummaryCheck As System.Windows.Forms.CheckBox
    Friend WithEvents IncludePromotionsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TotalsSymbolComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TwelfthLabel As System.Windows.Forms.Label
    Friend WithEvents ShowCutsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GroupedFinishesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FinishesSummaryCheck As System.Windows.Forms.CheckBox
    Friend WithEvents BoldTextCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PlansCheck As System.Windows.Forms.CheckBox
End Class
End Namespace
