Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents, so a Handles clause naming this field follows whichever instance is
    ''' currently assigned, and assigning a new Panel moves those handlers to it. Like every field
    ''' here it has no initializer and holds Nothing until assigned.
    ''' </summary>
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach this button, not only this form.
    ''' </summary>
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    ''' <summary>
    ''' DoWork runs on a pool thread, so controls on this form should only be touched from
    ''' ProgressChanged or RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Setting Value outside Minimum..Maximum throws ArgumentOutOfRangeException, so progress
    ''' figures must stay within that range.
    ''' </summary>
    Friend WithEvents ProgressIndicator As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' FlowLayoutPanel places its children one after another, so the order they are added decides
    ''' where each appears.
    ''' </summary>
    Friend WithEvents ChoicePanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents OptionsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Thumbnail As System.Windows.Forms.PictureBox
    Friend WithEvents Preview As System.Windows.Forms.PictureBox
    Friend WithEvents InputBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents PathBox As System.Windows.Forms.TextBox
    Friend WithEvents HintLabel2 As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    ''' <summary>
    ''' TableLayoutPanel places each child in a row and column cell, not at a free position.
    ''' </summary>
    Friend WithEvents LayoutGrid As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Images looked up by index will shift if an image is removed or reordered.
    ''' </summary>
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A ContextMenuStrip appears only for controls whose ContextMenuStrip property points to it.
    ''' </summary>
    Friend WithEvents ItemMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is a separate ImageList from IconList, so an index into one does not pick the matching
    ''' image in the other.
    ''' </summary>
    Friend WithEvents StateIcons As System.Windows.Forms.ImageList
    Friend WithEvents SearchBox As System.Windows.Forms.TextBox
    Friend WithEvents CountLabel2 As System.Windows.Forms.Label
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents DetailLabel2 As System.Windows.Forms.Label
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents BannerImage As System.Windows.Forms.PictureBox
    Friend WithEvents ContentPanel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' ToolTip keeps its text per control through SetToolTip rather than on the controls
    ''' themselves.
    ''' </summary>
    Friend WithEvents Tips As System.Windows.Forms.ToolTip
    Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' SplitContainer exposes Panel1 and Panel2, and child controls belong inside those panels.
    ''' </summary>
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents EmailBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorLabel2 As System.Windows.Forms.Label
    Friend WithEvents ValueBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox As System.Windows.Forms.TextBox
    Friend WithEvents WarningLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents ResultLabel As System.Windows.Forms.Label
    Friend WithEvents StepPanel As System.Windows.Forms.Panel
    Friend WithEvents AgreeCheck As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TabPage is shown only inside a TabControl's TabPages, and no TabControl field is declared
    ''' in this class.
    ''' </summary>
    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents ResetButton As System.Windows.Forms.Button
End Class
End Namespace
