Namespace nspaceLannerix
Partial Class frmCatalogos
    Inherits System.Windows.Forms.Form

    Friend WithEvents _pictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents _tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents _tabManufacturers As System.Windows.Forms.TabPage
    Friend WithEvents _manufacturerList As System.Windows.Forms.ListView
    Friend WithEvents _manufacturerColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents _splitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents _catalogList As System.Windows.Forms.ListView
    Friend WithEvents _catalogColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents _tabCatalogs As System.Windows.Forms.TabPage
    Friend WithEvents _catalogTree As System.Windows.Forms.TreeView
    Friend WithEvents _addToBudgetButton As System.Windows.Forms.Button
    Friend WithEvents _imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents _imageList2 As System.Windows.Forms.ImageList
    Friend WithEvents _toolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents _backgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _splitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents _panel3 As System.Windows.Forms.Panel
    Friend WithEvents _toolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents _toolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _upButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _searchButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents _statusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents _toolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _toolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents _tabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents _tabInfoPanels As System.Windows.Forms.TabPage
    Friend WithEvents _panel5 As System.Windows.Forms.Panel
    Friend WithEvents _newEntityButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _newEntityPanel As System.Windows.Forms.Panel
    Friend WithEvents _panel7 As System.Windows.Forms.Panel
    Friend WithEvents _newEntityPriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _newEntitySummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _newEntityCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _pointLabel As System.Windows.Forms.Label
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _closeElementPanelButton As System.Windows.Forms.Button
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _imagePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _pictureBox1 As System.Windows.Forms.PictureBox
End Class
End Namespace
