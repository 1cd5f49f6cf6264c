Namespace nspaceLannerix
Partial Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form

    Friend WithEvents AnadirNuevoElementoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBorrarSeleccionadas As System.Windows.Forms.Button
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents btnBajarLineaDetalle As System.Windows.Forms.Button
    Friend WithEvents btnSubirLineaDetalle As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents lstSubPedidosFabrica As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDuplicarPedido As System.Windows.Forms.Button
    Friend WithEvents txtNumeroCopias As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnBorrarSubPedidos As System.Windows.Forms.Button
    Friend WithEvents TableCabeceraLineasDetalle As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtImportePed As System.Windows.Forms.TextBox
End Class
End Namespace
