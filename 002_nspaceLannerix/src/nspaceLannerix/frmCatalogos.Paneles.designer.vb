Namespace nspaceLannerix
Partial Class frmCatalogos
    Inherits System.Windows.Forms.Form

    Friend WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents removeImagePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents helpLabel As System.Windows.Forms.Label
    Friend WithEvents treeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents newFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents modifyFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents editManufacturerSummaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panel8 As System.Windows.Forms.Panel
    Friend WithEvents pictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents folderPanelTitleLabel As System.Windows.Forms.Label
    Friend WithEvents closeFolderPanelButton As System.Windows.Forms.Button
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents newFolderCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents newFolderSummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents folderImagePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents removeFolderImagePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents newFolderPanel As System.Windows.Forms.Panel
    Friend WithEvents editManufacturerSummaryPanel As System.Windows.Forms.Panel
    Friend WithEvents label12 As System.Windows.Forms.Label
    Friend WithEvents catalogSummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents manufacturerSummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents label13 As System.Windows.Forms.Label
    Friend WithEvents label14 As System.Windows.Forms.Label
    Friend WithEvents panel11 As System.Windows.Forms.Panel
    Friend WithEvents pictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents manufacturerPanelTitleLabel As System.Windows.Forms.Label
    Friend WithEvents closeManufacturerPanelButton As System.Windows.Forms.Button
    Friend WithEvents allFinishesPanel As System.Windows.Forms.Panel
    Friend WithEvents panel9 As System.Windows.Forms.Panel
    Friend WithEvents label11 As System.Windows.Forms.Label
End Class
End Namespace
