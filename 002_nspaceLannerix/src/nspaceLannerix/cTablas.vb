Namespace nspaceLannerix
''' <summary>
''' Type and control names that frmGestionPedidosFabrica matches against GetType.Name and
''' TextBox.Name to tell the parts of an order line apart.
''' </summary>
Friend Class cTablas
    Public Const clDetElementosPedidos As String = "LineaDetalleElementosPedidos"
    Public Const clDetGrupos As String = "LineaDetalleGruposPedidos"
    Public Const clDetElementosGrupos As String = "LineaDetalleElementosGruposPedidos"
    Public Const clDetCompoPedidos As String = "LineaDetalleComposicionPedidos"
    Public Const pnElementosPedidos As String = "Panel"
    Public Const pnGruposPedidos As String = "TableLayoutPanel"
    Public Const tbDetNumPedidos As String = "TextBox"
    Public Const bt_DetNumPedidos As String = "Button"
    Public Const ch_DetPedidoOfertado As String = "CheckBox"
    Public Const pb_DetPedidoOfertado As String = "PictureBox"
    Public Const tbDetOrden As String = "txtOrden"
    Public Const tbDetUds As String = "txtLineaCantidad"
    Public Const tbDetPosicion As String = "txtPosicion"
End Class
End Namespace
