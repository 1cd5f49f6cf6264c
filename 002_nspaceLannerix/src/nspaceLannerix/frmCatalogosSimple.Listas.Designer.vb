Namespace nspaceLannerix
Partial Class frmCatalogosSimple
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents FirstTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ItemsListView As System.Windows.Forms.ListView
    Friend WithEvents NameColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents DetailListView As System.Windows.Forms.ListView
    Friend WithEvents DetailColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SecondTabPage As System.Windows.Forms.TabPage
    Friend WithEvents CategoryTree As System.Windows.Forms.TreeView
    Friend WithEvents SmallImages As System.Windows.Forms.ImageList
    Friend WithEvents LargeImages As System.Windows.Forms.ImageList
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents LoadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents DetailSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents PrintButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExportButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents BottomStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents MessageLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents OuterSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents SecondaryStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents SecondaryProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TopFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents GridLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SecondaryTree As System.Windows.Forms.TreeView
    Friend WithEvents DetailTabs As System.Windows.Forms.TabControl
    Friend WithEvents DetailTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents ThirdTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents CanvasPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
End Class
End Namespace
