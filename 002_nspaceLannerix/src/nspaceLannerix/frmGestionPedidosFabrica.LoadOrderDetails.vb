' Loads one factory order into the detail form: FormLoad reads the order id from the owning
' Lannerix form, checks the order's robot flag, then fills the text boxes from the Pedidos row and
' its linked delivery note and work order. It finally binds the order's unsolved errors to the
' sub-order list. All queries share the global connection gg_cnLanneRix, and ReloadComboItems
' needs the _orderCode that LoadOrderDetails stores first. Each method catches its own exceptions
' and writes them to the log, so a failure leaves the form partly filled rather than closing it.
Imports System.Data.OleDb
Imports DataLayer
Imports App.Text

Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Translation runs first so the tooltip texts set below are not overwritten. The Owner must be
    ''' the Lannerix form, or reading g_id_pedido fails.
    ''' </summary>
    Private Sub FormLoad(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        DL_General.traducir(Me)

        AnadirNuevoElementoToolStripMenuItem.Text = DL_General.traducir("")
        ToolTip1.SetToolTip(BtnImprimir, DL_General.traducir(""))
        ToolTip1.SetToolTip(BtnCerrar, DL_General.traducir(""))
        ToolTip1.SetToolTip(BtnDuplicarPedido, DL_General.traducir(""))
        ToolTip1.SetToolTip(TxtNumeroCopias, DL_General.traducir(""))
        ToolTip1.SetToolTip(BtnBorrarSeleccionadas, DL_General.traducir(""))
        ToolTip1.SetToolTip(BtnBorrarSubPedidos, DL_General.traducir(""))

        ''Variables globales
        Me._budgetId = nspaceLannerix.Lannerix.Lannerix.g_id_presupuesto
        Me._orderId = CType(Me.Owner, nspaceLannerix.Lannerix.Lannerix).g_id_pedido
        ' GetOrderFlag runs before any other query, so it is also the step that opens the shared
        ' connection that the later ExecuteScalar calls need.
        Me._isDirty = GetOrderFlag()

        If Me._isDirty Then

            PanelPedidoCerrado.Visible = True
            ChkCerrarPedido.Enabled = False

            ' The handler is detached while Checked is set in code, so OnLockCheckedChanged does
            ' not run for this programmatic change. It is attached again afterwards for user
            ' clicks.
            RemoveHandler ChkCerrarPedido.CheckedChanged, AddressOf OnLockCheckedChanged
            ChkCerrarPedido.Checked = True
            AddHandler ChkCerrarPedido.CheckedChanged, AddressOf OnLockCheckedChanged

        End If

        ' Passing True makes LoadOrderDetails also rebind the error list once the order fields are
        ' filled.
        LoadOrderDetails(_orderId, True)
        CopyLinesToOrder(_orderId)

        ResizeDetailControls("")

    End Sub
    Private Sub LoadOrderDetails(ByVal p_id_pedido As Integer, ByVal p_recargar_proceso As Boolean)

        Dim adaptador As OleDbDataAdapter
        Dim ds_datos As DataSet

        Dim num_serie As String

        Dim id_origen As String

        Dim l_cp As Object 'Comentario de la tarea

        Try

            ds_datos = New DataSet

            ' The id is an Integer, so concatenating it yields a plain numeric filter.
            adaptador = New OleDb.OleDbDataAdapter("SELECT * FROM Pedidos WHERE id_pedido = " & p_id_pedido, gg_cnLanneRix)

            adaptador.Fill(ds_datos, "Pedidos")

            'recorrer datos

            For Each row As DataRow In ds_datos.Tables("Pedidos").Rows

                'Rellenar el Presupuesto
                TxtNumPed.Text = ds_datos.Tables("Pedidos").Rows(0)("presupuesto")
                ' This value is the key ReloadComboItems later uses to look up errors; if no row
                ' is found, _orderCode keeps its previous value.
                _orderCode = ds_datos.Tables("Pedidos").Rows(0)("num_pedido")


                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ' COMENTARIOS
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                l_cp = Nothing

                ' A DBNull, Nothing or all-blank value shows "NO COMMENTS". For example, "   "
                ' trims to length 0 and takes that branch, and any other text is shown unchanged.
                l_cp = ds_datos.Tables("Pedidos").Rows(0)("observaciones_internas_planificacion")

                If l_cp Is System.DBNull.Value Then
                    TxtRefPed.Text = "NO COMMENTS"
                ElseIf l_cp IsNot Nothing Then
                    If l_cp.Trim.Length = 0 Then
                        TxtRefPed.Text = "NO COMMENTS"
                    Else

                        TxtRefPed.Text = CType(l_cp, String)

                    End If
                Else
                    TxtRefPed.Text = "NO COMMENTS"
                End If

                ' This overwrites the budget number written to TxtNumPed at the top of the loop.
                TxtNumPed.Text = ds_datos.Tables("Pedidos").Rows(0)("num_pedido")
                TxtResumen.Text = ds_datos.Tables("Pedidos").Rows(0)("tipo_caja_pedido").ToString
                TxtObs.Text = ds_datos.Tables("Clientes").Rows(0)("Nombre").ToString
                TxtFechaPed.Text = ds_datos.Tables("Albaranes").Rows(0)("forma_pago").ToString

                TxtCompromiso.Text = ds_datos.Tables("Pedidos").Rows(0)("id_pedido").ToString
                id_origen = ds_datos.Tables("Pedidos").Rows(0)("id_origen").ToString

                ' A blank id_origen skips the lookup and shows "NO". Otherwise the cmr of that
                ' delivery note is read.
                If id_origen.Trim.Length > 0 Then
                    Dim cmdCmr As OleDbCommand = gg_cnLanneRix.CreateCommand
                    cmdCmr.CommandText = "SELECT cmr FROM albaranes WHERE id = ?"
                    cmdCmr.Parameters.AddWithValue("@id", id_origen)
                    CurrentCommand = cmdCmr

                    Dim o_cmr As Object

                    o_cmr = CurrentCommand.ExecuteScalar

                    ' ExecuteScalar returns Nothing when no delivery note matches, which also
                    ' shows "NO".
                    TxtCliente.Text = IIf(o_cmr Is Nothing, "NO", o_cmr)

                Else
                    TxtCliente.Text = "NO"
                End If

                num_serie = ds_datos.Tables("Pedidos").Rows(0)("num_serie").ToString

                ' The same pattern applies to num_serie: the material of the matching work order
                ' is shown, or "NO" when there is no serial or no match.
                If num_serie.Trim.Length > 0 Then
                    Dim cmdMaterial As OleDbCommand = gg_cnLanneRix.CreateCommand
                    cmdMaterial.CommandText = "SELECT material FROM ordenes WHERE id= ?"
                    cmdMaterial.Parameters.AddWithValue("@id", num_serie)
                    CurrentCommand = cmdMaterial

                    Dim o_almacen As Object
                    o_almacen = CurrentCommand.ExecuteScalar

                    TxtComercial.Text = IIf(o_almacen Is Nothing, "NO", o_almacen)

                Else
                    TxtComercial.Text = "NO"
                End If

                ' DBNull units show "ND". Any other value goes through soloEnteros before it is
                ' displayed.
                If ds_datos.Tables("Pedidos").Rows(0)("unidades") Is System.DBNull.Value Then
                    TxtImportePed.Text = "ND"
                Else
                    TxtImportePed.Text = DL_General.soloEnteros(ds_datos.Tables("Pedidos").Rows(0)("unidades"))
                End If

            Next
            'si proviene de cualquiera de los caminos en los que hay que recargar el proceso en fabricación
            If p_recargar_proceso Then
                ReloadComboItems()
            End If


        Catch excepcion As Exception
            ' The exception is only logged, so controls set before the failing step keep their new
            ' values.
            DL_General.escribirFicheroLog("rellenarDatosPedido (" & excepcion.TargetSite.Name & "):" & excepcion.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the order's robot column as a Boolean. A missing row gives Nothing, which converts
    ''' to False, and any exception is logged and also gives False.
    ''' </summary>
    Private Function GetOrderFlag() As Boolean

        GetOrderFlag = False

        Try

            ' The connection is opened only when it is closed, so repeated calls reuse an already
            ' open connection.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If

            CurrentCommand = gg_cnLanneRix.CreateCommand
            CurrentCommand.CommandText = "SELECT robot FROM pedidos WHERE id_pedido = " & _orderId

            GetOrderFlag = CurrentCommand.ExecuteScalar

        Catch excepcion As Exception
            DL_General.escribirFicheroLog("hayRobot (" & excepcion.TargetSite.Name & "):" & excepcion.ToString)
            GetOrderFlag = False
        End Try

    End Function
    Private Sub ReloadComboItems()

        Try

            Dim ds_tabla_errores As DataSet


            ds_tabla_errores = New DataSet


            ' Joins each unsolved error of the order with its message text. The query is filtered
            ' by _orderCode, the num_pedido value, not by id_pedido.
            Dim adErrores As New OleDbDataAdapter("SELECT errores_pedidos.clave_caja, mensajes_errores.descripcion_mensaje " & _
                                         "FROM mensajes_errores INNER JOIN errores_pedidos " & _
                                         "ON mensajes_errores.id_mensaje = errores_pedidos.id_mensaje " & _
                                         "WHERE id_pedido = ? AND NOT solucionado", gg_cnLanneRix)
            adErrores.SelectCommand.Parameters.AddWithValue("@id_pedido", _orderCode)
            gg_ad = adErrores

            gg_ad.Fill(ds_tabla_errores, "errores_pedidos")

            ' The selection handler is detached during rebinding, because changing DataSource and
            ' the members can raise SelectedIndexChanged before the list is ready.
            RemoveHandler LstSubPedidosFabrica.SelectedIndexChanged, AddressOf OnOrderSelected

            If ds_tabla_errores.Tables("errores_pedidos").Rows.Count > 0 Then

                LstSubPedidosFabrica.DataSource = ds_tabla_errores.Tables("errores_pedidos")

                LstSubPedidosFabrica.ValueMember = ds_tabla_errores.Tables("errores_pedidos").Columns("clave_caja").ToString

                LstSubPedidosFabrica.DisplayMember = ds_tabla_errores.Tables("errores_pedidos").Columns("descripcion_mensaje").ToString

            Else
                ' When there are no unsolved errors, the list is unbound and left empty.
                LstSubPedidosFabrica.DataSource = Nothing
            End If

            AddHandler LstSubPedidosFabrica.SelectedIndexChanged, AddressOf OnOrderSelected

            ' The delete button needs at least two entries. For example, one unsolved error leaves
            ' it disabled, and two enable it.
            If LstSubPedidosFabrica.Items.Count > 1 Then

                BtnBorrarSubPedidos.Enabled = True

            Else
                BtnBorrarSubPedidos.Enabled = False

            End If

        Catch excepcion As Exception
            DL_General.escribirFicheroLog("monstrarErrorPedido (" & excepcion.TargetSite.Name & "):" & excepcion.ToString)
        End Try


    End Sub

End Class
End Namespace
