Namespace nspaceLannerix
Partial Class frmCatalogos
    Inherits System.Windows.Forms.Form

    Friend WithEvents _tabManufacturers As System.Windows.Forms.TabPage
    Friend WithEvents _manufacturerList As System.Windows.Forms.ListView
    Friend WithEvents _manufacturerColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents _catalogList As System.Windows.Forms.ListView
    Friend WithEvents _catalogColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents _tabCatalogs As System.Windows.Forms.TabPage
    Friend WithEvents _catalogTree As System.Windows.Forms.TreeView
    Friend WithEvents _addToBudgetButton As System.Windows.Forms.Button
    Friend WithEvents _backgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents _upButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _searchButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _tabInfoPanels As System.Windows.Forms.TabPage
    Friend WithEvents _newEntityButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _newEntityPanel As System.Windows.Forms.Panel
    Friend WithEvents _newEntityPriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _newEntitySummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _newEntityCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _pointLabel As System.Windows.Forms.Label
    Friend WithEvents _closeElementPanelButton As System.Windows.Forms.Button
    Friend WithEvents _imagePictureBox As System.Windows.Forms.PictureBox
End Class
End Namespace
