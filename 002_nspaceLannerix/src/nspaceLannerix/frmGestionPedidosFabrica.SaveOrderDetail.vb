' Records one detail line of a factory order in the database from the control that shows it,
' choosing the work by the control's runtime type name. Composition lines add a row to
' composiciones_pedidos, and every other control adds matching rows to decogrids and decoack.
' Window height and width are then copied from decoventanas into decogrids, and the order's
' decogrids rows are renumbered so num_linea runs 1, 2, 3 in their existing order. All statements
' share the gg_cnLanneRix connection, and any failure is written to the log file instead of being
' raised.
Option Explicit On
Imports System.Data.OleDb

Imports DataLayer.DL_General
Imports App.Text.SharedState

Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Any control type other than the three handled below skips the first Select and reaches the
    ''' decogrids and decoack inserts with the defaults: pedido 0, decoentity "*" and tipo 0.
    ''' </summary>
    Private Sub SaveOrderDetail(ByVal ctrl As System.Windows.Forms.Control)

        Dim p_strTypeControl As String
        Dim p_intIdentificador As Integer
        Dim p_intIdPedido As Integer
        Dim p_intIdPadre As Integer
        Dim p_intTipo As Integer
        Dim p_strDecoentity As String
        Dim p_strCompo As String
        Dim p_strCompo_Dbf As String

        Dim p_ds As DataSet

        Dim ad As OleDbDataAdapter

        Dim p_Long As Object
        Dim p_lat_suj As Object
        Dim l_ds As DataSet

        'inicializacion de variables
        p_strDecoentity = "*"
        ' These defaults cover fields that a branch does not set. Composition lines keep tipo 0
        ' and id_padre 0, so the parent-window step below never runs for them.
        p_intTipo = 0
        p_strCompo = "*"
        p_strCompo_Dbf = "*"

        Try

            p_strTypeControl = ctrl.GetType.Name


            Select Case p_strTypeControl
                Case "LineaDetalleElementosPedidos"
                    gg_ldElementosPedidos = ctrl
                    ' Name is converted implicitly to Integer, so it must be numeric text.
                    ' Otherwise the cast throws and the catch logs it before anything is written.
                    p_intIdentificador = gg_ldElementosPedidos.Name
                    p_intIdPedido = gg_ldElementosPedidos.id_pedido
                    p_strDecoentity = gg_ldElementosPedidos.decoentity
                    p_intIdPadre = gg_ldElementosPedidos.id_padre
                    p_intTipo = gg_ldElementosPedidos.tipo
                Case "LineaDetalleGruposPedidos"
                    gg_ldGruposPedidos = ctrl
                    p_intIdentificador = gg_ldGruposPedidos.Name
                    p_intIdPedido = gg_ldGruposPedidos.id_pedido
                    p_strDecoentity = gg_ldGruposPedidos.decoentity
                    p_intIdPadre = gg_ldGruposPedidos.id_padre
                    p_intTipo = gg_ldGruposPedidos.tipo
                Case "LineaDetalleComposicionPedidos"
                    g_ldCompoPedidos = ctrl
                    p_intIdPedido = g_ldCompoPedidos.id_pedido
                    p_strCompo = g_ldCompoPedidos.compo
                    p_strCompo_Dbf = g_ldCompoPedidos.compo_dbf
            End Select
            ' The connection is opened only when it is closed, and it is left open after the
            ' method ends.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            CurrentCommand = gg_cnLanneRix.CreateCommand
            Select Case ctrl.GetType.Name
                Case "LineaDetalleComposicionPedidos"

                    ' num_composiciones is always stored as '1', and composicion takes compo_dbf,
                    ' not compo.
                    CurrentCommand = New OleDbCommand("INSERT INTO composiciones_pedidos(id_pedido, num_composiciones, composicion) VALUES(?,'1',?)", gg_cnLanneRix)
                    CurrentCommand.Parameters.Add("?", OleDbType.Integer).Value = p_intIdPedido
                    CurrentCommand.Parameters.Add("?", OleDbType.VarWChar).Value = p_strCompo_Dbf
                    CurrentCommand.ExecuteNonQuery()

                Case Else


                    CurrentCommand = New OleDbCommand("INSERT INTO decogrids(pedido, decoentity, gr_tipogrid) VALUES(?,?,?)", gg_cnLanneRix)
                    CurrentCommand.Parameters.Add("?", OleDbType.Integer).Value = p_intIdPedido
                    CurrentCommand.Parameters.Add("?", OleDbType.VarWChar).Value = p_strDecoentity
                    CurrentCommand.Parameters.Add("?", OleDbType.Integer).Value = p_intTipo
                    CurrentCommand.ExecuteNonQuery()

                    CurrentCommand = New OleDbCommand("INSERT INTO decoack(pedido, decoentity) VALUES(?,?)", gg_cnLanneRix)
                    CurrentCommand.Parameters.Add("?", OleDbType.Integer).Value = p_intIdPedido
                    CurrentCommand.Parameters.Add("?", OleDbType.VarWChar).Value = p_strDecoentity
                    CurrentCommand.ExecuteNonQuery()
            End Select


            'Obtenemos latitudes y longitudes si es un ventanal dentro de un grupo.
            If p_intTipo = 1 And p_intIdPadre <> 0 Then
                l_ds = New DataSet
                ' This runs only for tipo 1 with a parent window. If no row matches, Rows(0)
                ' throws and the catch logs it, and the inserts above stay in the database.
                gg_ad = New OleDbDataAdapter("SELECT alto, ancho FROM decoventanas WHERE pedido = " & p_intIdPedido & " and ventanal=" & p_intIdPadre, gg_cnLanneRix)
                gg_ad.Fill(l_ds, "decoventanas")

                p_lat_suj = l_ds.Tables("decoventanas").Rows(0).Item("ancho")
                p_Long = l_ds.Tables("decoventanas").Rows(0).Item("alto")
                If p_lat_suj Is DBNull.Value Then p_lat_suj = 0
                If p_Long Is DBNull.Value Then p_Long = 0
                ' Only the parent's decogrids row is changed (decogrid = id_padre). gr_longitud
                ' receives the ancho value and gr_amplitud receives the alto value.
                CurrentCommand = New OleDbCommand("UPDATE decogrids set gr_longitud = " & p_lat_suj & ", gr_amplitud=" & p_Long & " where pedido = " & p_intIdPedido & " and decogrid=" & p_intIdPadre, gg_cnLanneRix)
                CurrentCommand.ExecuteNonQuery()
            End If

            'si estamos marcando un  GRUPO
            p_ds = New DataSet
            ' The control's own identifier selects the ventanal row. For composition lines that
            ' identifier is 0.
            gg_ad = New OleDbDataAdapter("SELECT alto, ancho FROM decoventanas WHERE pedido = " & p_intIdPedido & " and ventanal=" & p_intIdentificador, gg_cnLanneRix)
            gg_ad.Fill(p_ds, "decoventanas")

            p_lat_suj = p_ds.Tables("decoventanas").Rows(0).Item("ancho")
            p_Long = p_ds.Tables("decoventanas").Rows(0).Item("alto")
            If p_lat_suj Is DBNull.Value Then p_lat_suj = 0
            If p_Long Is DBNull.Value Then p_Long = 0
            CurrentCommand = Nothing
            ' There is no decogrid filter, so alto and ancho are written to every decogrids row of
            ' the order.
            CurrentCommand = New OleDbCommand("UPDATE decogrids set alto = " & p_Long & ", ancho=" & p_lat_suj & " where pedido = " & p_intIdPedido, gg_cnLanneRix)
            CurrentCommand.ExecuteNonQuery()

            'Una vez hechos los cambios oportunos en el dataset pasar el DataSet a las tablas correspondientes en la BBDD del PC
            '------------------------------------------------

            _dataSet = New DataSet
            ' Rows are renumbered in their current num_linea order. For example, rows numbered 2,
            ' 5 and 9 become 1, 2 and 3.
            ad = New OleDbDataAdapter("SELECT lannerix_id, num_linea FROM decogrids WHERE pedido = " & p_intIdPedido & " ORDER BY num_linea", gg_cnLanneRix)
            ad.Fill(_dataSet, "decogrids")
            Dim i As Integer = 1
            'Grabar tablas relacionadas con la Base de datos Access en mi PC

            For Each dr As DataRow In _dataSet.Tables("decogrids").Rows()
                CurrentCommand = New OleDbCommand("UPDATE decogrids set num_linea=" & i & " where pedido = " & p_intIdPedido & " and lannerix_id=" & dr.Item("lannerix_id"), gg_cnLanneRix)
                CurrentCommand.ExecuteNonQuery()
                i = i + 1
            Next
            ' _dataSet is reloaded with the renumbered lines, so the field holds the order's
            ' num_linea list after the call.
            _dataSet = New DataSet
            ad = New OleDbDataAdapter("SELECT num_linea FROM decogrids WHERE pedido = " & p_intIdPedido & " ORDER BY num_linea", gg_cnLanneRix)
            ad.Fill(_dataSet, "decogrids")


        Catch ex As OleDbException
            ' The log entry is the fixed prefix, then the name of the method that threw, then the
            ' full exception text. The exception is not rethrown, so callers see no failure.
            escribirFicheroLog("AnotarParaFabricarConTAG" & ex.TargetSite.Name() & ": " & ex.ToString)
        Catch ex As Exception
            escribirFicheroLog("AnotarParaFabricarConTAG" & ex.TargetSite.Name() & ": " & ex.ToString)
        End Try
    End Sub

End Class

End Namespace
