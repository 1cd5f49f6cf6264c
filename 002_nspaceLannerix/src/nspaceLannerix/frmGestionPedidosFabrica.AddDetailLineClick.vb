' Adds a blank detail line to a factory order and keeps three copies of it in step: the database
' record, a row in the in-memory table TB_PedidosFabrica_GruposElementos, and a
' LineaDetalleElementosPedidos row control in TableLayoutPanel1. AddDetailLineClick first calls
' NextLineNumber, which reads the order's lines, picks a free id_primario slot and shifts later
' lines up. It then inserts the record and uses the returned id as both the row's id and the
' control's Name. It wires the new control's text boxes and delete check box to OnLineKeyUp,
' OnTextBoxLeave, HighlightSelectedRow and chkControl_CheckStateChanged. All of these share form
' state: _orderId, _budgetId, _selectedLineKey, _childIndex, _dataSet, the gg_cnLanneRix
' connection and the g_/gg_ row fields.
Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits Form

    ''' <summary>
    ''' Builds a new line from fixed defaults: type 2, quantity "1", all sizes and amounts "0", and
    ''' empty texts. It writes the same values to the DataRow, to the insert call and to the
    ''' control. Any exception is logged and swallowed. If the failure comes after NextLineNumber's
    ''' UPDATE, the shifted id_primario values stay in the database even though no line was added.
    ''' </summary>
    Private Sub AddDetailLineClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' NewRow only builds a row with the table's schema and does not add it. The row joins
            ' the table later, once the insert has returned its id.
            Dim drInnerGrupoElemento As DataRow = _dataSet.Tables("TB_PedidosFabrica_GruposElementos").NewRow
            Dim lc_id_pedido As Int32 = _orderId
            Dim lc_codigo_catalogo As String = ""
            Dim lc_id_primario As Int32 = 0
            ' ref and refDBF both start from the shared gg_refLineaTexto text, so the new line
            ' carries that reference in both columns.
            Dim lc_ref As String = gg_refLineaTexto
            Dim lc_refDBF As String = gg_refLineaTexto
            Dim lc_codigo As String = ""
            Dim lc_res As String = ""
            Dim lc_medidas As String = ""
            Dim lc_des As String = ""
            Dim lc_obs As String = ""
            Dim lc_alto As String = "0"
            Dim lc_largo As String = "0"
            Dim lc_fondo As String = "0"
            Dim lc_origalto As String = "0"
            Dim lc_origlargo As String = "0"
            Dim lc_origfondo As String = "0"
            Dim lc_cantidad As String = "1"
            Dim lc_id_padre As Int32 = 0
            Dim lc_nivel As Int32 = 0
            Dim lc_grupo_elemento As Int32 = 0
            Dim lc_orden_grupo As Int32 = 0
            ' The decoentity id is whatever getMaxID reports for tb_DecoEntities.id on the shared
            ' connection. It is kept as text and passed unchanged to the row, the insert and the
            ' control.
            Dim lc_id_decoentity As String = CStr(DataLayer.DL_General.getMaxID("tb_DecoEntities", "id", gg_cnLanneRix))
            ' Type 2 matters to NextLineNumber. When a later line is added to the same group, a
            ' type 2 line puts the next free slot right after its own id_primario.
            Dim lc_tipo As Int32 = 2
            Dim lc_especial As Boolean = False
            Dim lc_bloquear As Boolean = False
            Dim lc_style_ref As String = ""
            Dim lc_precio As String = "0"
            Dim lc_importe As String = "0"
            Dim lc_importe_especial As String = "0"
            Dim lc_importe_neto As String = "0"
            Dim lc_punto As String = "0"
            Dim lc_plus As String = "0"
            Dim lc_medicion As String = "0"
            Dim lc_sim_x As String = "0"
            Dim lc_sim_z As String = "0"
            Dim lc_dto As String = "0"
            Dim lc_unidad As String = ""
            Dim lc_acabados As String = ""
            Dim lc_imagen As Byte() = Nothing
            Dim lc_parametros As String = ""
            Dim lc_formula_medicion As String = ""
            Dim lc_precio_grupo As String = ""
            Dim lc_importe_grupo As String = ""
            Dim lc_importe_neto_grupo As String = ""
            Dim lc_precio_minimo As String = ""
            Dim lc_precio_maximo As String = ""
            ' orden_global is looked up from the budget and this line's ref before anything is
            ' stored, and it is then written to both the row and the database.
            Dim lc_orden_global As String = DataLayer.DL_General.getOrdenGlobal(_budgetId, lc_ref)
            Dim lc_nombre_catalogo As String = ""
            Dim lc_coste As String = "0"
            Dim lc_coste_especial As String = "0"
            ' NextLineNumber must run before the insert below, because it is the step that frees
            ' the position in the database. _selectedLineKey must hold whole-number text here, since
            ' it is passed as the group. Otherwise CInt throws, the catch logs it and no line is
            ' added.
            Dim lc_orden As String = CStr(NextLineNumber(lc_id_pedido, CInt(_selectedLineKey)))

            ' The row is filled with the same local values that are passed to
            ' insertarLineasDetallePedido. This lets the in-memory table match the stored record
            ' without reading it back. Both grupo_elemento and id_grupo get lc_grupo_elemento (0).
            ' id_primario gets 0, while the slot from NextLineNumber goes to orden.
            drInnerGrupoElemento("id_pedido") = lc_id_pedido
            drInnerGrupoElemento("codigo_catalogo") = lc_codigo_catalogo
            drInnerGrupoElemento("id_primario") = lc_id_primario
            drInnerGrupoElemento("ref") = lc_ref
            drInnerGrupoElemento("refDBF") = lc_refDBF
            drInnerGrupoElemento("codigo") = lc_codigo
            drInnerGrupoElemento("res") = lc_res
            drInnerGrupoElemento("medidas") = lc_medidas
            drInnerGrupoElemento("des") = lc_des
            drInnerGrupoElemento("obs") = lc_obs
            drInnerGrupoElemento("alto") = lc_alto
            drInnerGrupoElemento("largo") = lc_largo
            drInnerGrupoElemento("fondo") = lc_fondo
            drInnerGrupoElemento("origalto") = lc_origalto
            drInnerGrupoElemento("origlargo") = lc_origlargo
            drInnerGrupoElemento("origfondo") = lc_origfondo
            drInnerGrupoElemento("cantidad") = lc_cantidad
            drInnerGrupoElemento("id_presupuesto") = _budgetId
            drInnerGrupoElemento("grupo_elemento") = lc_grupo_elemento
            drInnerGrupoElemento("id_grupo") = lc_grupo_elemento
            drInnerGrupoElemento("orden_grupo") = lc_orden_grupo
            drInnerGrupoElemento("id_decoentity") = lc_id_decoentity
            drInnerGrupoElemento("tipo") = lc_tipo
            drInnerGrupoElemento("especial") = lc_especial
            drInnerGrupoElemento("bloquear") = lc_bloquear
            drInnerGrupoElemento("style") = lc_style_ref
            drInnerGrupoElemento("precio") = lc_precio
            drInnerGrupoElemento("importe") = lc_importe
            drInnerGrupoElemento("importe_especial") = lc_importe_especial
            drInnerGrupoElemento("importe_neto") = lc_importe_neto
            drInnerGrupoElemento("punto") = lc_punto
            drInnerGrupoElemento("plus") = lc_plus
            drInnerGrupoElemento("medicion") = lc_medicion
            drInnerGrupoElemento("sim_x") = lc_sim_x
            drInnerGrupoElemento("sim_z") = lc_sim_z
            drInnerGrupoElemento("dto") = lc_dto
            drInnerGrupoElemento("unidad") = lc_unidad
            drInnerGrupoElemento("acabados") = lc_acabados
            ' IIf evaluates both arms but returns only one of them. With lc_imagen Nothing, as it
            ' is here, the column receives DBNull.Value instead of a null byte array.
            drInnerGrupoElemento("imagen") = IIf(lc_imagen Is Nothing, DBNull.Value, lc_imagen)
            drInnerGrupoElemento("parametros") = lc_parametros
            drInnerGrupoElemento("formula_medicion") = lc_formula_medicion

            drInnerGrupoElemento("grupo_precio_optimizado") = lc_precio_grupo
            drInnerGrupoElemento("grupo_importe_optimizado") = lc_importe_grupo
            drInnerGrupoElemento("grupo_importe_neto_optimizado") = lc_importe_neto_grupo

            drInnerGrupoElemento("precio_min_optimizado") = lc_precio_minimo
            drInnerGrupoElemento("precio_max_optimizado") = lc_precio_maximo
            drInnerGrupoElemento("orden_global") = lc_orden_global
            drInnerGrupoElemento("nombre_catalogo") = lc_nombre_catalogo
            drInnerGrupoElemento("coste") = lc_coste
            drInnerGrupoElemento("orden") = lc_orden
            ' id_origen -1 matches the last argument of the insert call below.
            drInnerGrupoElemento("id_origen") = -1

            ' The shared connection is opened only when its state is exactly Closed.
            ' NextLineNumber applies the same check before its UPDATE.
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' The returned Int32 becomes the line's id everywhere below. lc_coste_especial is
            ' passed to the insert but is not written to the in-memory row, so that column keeps
            ' its default there.
            Dim l_resultado As Int32 = DataLayer.DL_General.insertarLineasDetallePedido(_orderId, _
                                                                        lc_codigo_catalogo, _
                                                                        lc_id_primario, _
                                                                        lc_ref, _
                                                                        lc_refDBF, _
                                                                        lc_codigo, _
                                                                        lc_res, _
                                                                        lc_medidas, _
                                                                        lc_des, _
                                                                        lc_obs, _
                                                                        lc_alto, _
                                                                        lc_largo, _
                                                                        lc_fondo, _
                                                                        lc_origalto, _
                                                                        lc_origlargo, _
                                                                        lc_origfondo, _
                                                                        lc_cantidad, _
                                                                        lc_id_padre, _
                                                                        lc_nivel, _
                                                                        lc_grupo_elemento, _
                                                                        lc_orden_grupo, _
                                                                        lc_id_decoentity, _
                                                                        lc_tipo, _
                                                                        lc_especial, _
                                                                        lc_bloquear, _
                                                                        lc_style_ref, _
                                                                        lc_precio, _
                                                                        lc_importe, _
                                                                        lc_importe_especial, _
                                                                        lc_importe_neto, _
                                                                        lc_punto, _
                                                                        lc_plus, _
                                                                        lc_medicion, _
                                                                        lc_sim_x, _
                                                                        lc_sim_z, _
                                                                        lc_dto, _
                                                                        lc_unidad, _
                                                                        lc_acabados, _
                                                                        lc_imagen, _
                                                                        lc_parametros, _
                                                                        lc_formula_medicion, _
                                                                        lc_precio_grupo, _
                                                                        lc_importe_grupo, _
                                                                        lc_importe_neto_grupo, _
                                                                        lc_precio_minimo, _
                                                                        lc_precio_maximo, _
                                                                        lc_orden_global, _
                                                                        lc_nombre_catalogo, _
                                                                        lc_coste, _
                                                                        lc_coste_especial, _
                                                                        lc_orden, _
                                                                        -1)
            ' The id has to be set before Rows.Add, because the row then enters the table with its
            ' database key already in place.
            drInnerGrupoElemento("id") = l_resultado
            _dataSet.Tables("TB_PedidosFabrica_GruposElementos").Rows.Add(drInnerGrupoElemento)
            ' AcceptChanges marks every row in the whole DataSet as unchanged, including this new
            ' one. A later adapter Update would therefore not insert this row again. It also
            ' commits any other pending edits in the DataSet.
            _dataSet.AcceptChanges()

            ' Cargamos el control en detalle
            Dim lLineasDetallePedido As New LineaDetalleElementosPedidos
            ' Anchoring left and right makes the row stretch with the panel's column width.
            lLineasDetallePedido.Anchor = AnchorStyles.Left Or AnchorStyles.Right
            ' The Int32 id is converted to text for Name, so id 57 gives Name "57". OnLineKeyUp
            ' finds rows by this Name through _selectedLineKey.
            lLineasDetallePedido.Name = l_resultado
            lLineasDetallePedido.id = l_resultado
            lLineasDetallePedido.id_pedido = lc_id_pedido

            ' codigo_fabricante and codigo_catalogo are set here and then set again just below.
            ' The later empty-string values are the ones that remain.
            lLineasDetallePedido.codigo_fabricante = ""
            lLineasDetallePedido.codigo_catalogo = lc_codigo_catalogo

            lLineasDetallePedido.codigo_fabricante = ""
            lLineasDetallePedido.codigo_catalogo = ""

            lLineasDetallePedido.nombre_catalogo = lc_nombre_catalogo
            lLineasDetallePedido.ref = lc_ref
            lLineasDetallePedido.refDBF = lc_refDBF
            ' The summary joins code, res and sizes with spaces and trims the result. With all
            ' three empty here, "  " trims to "", so the description box starts blank.
            lLineasDetallePedido.res = (lc_codigo & " " & lc_res & " " & lc_medidas).Trim()
            lLineasDetallePedido.des = lc_des
            lLineasDetallePedido.obs = lc_obs
            lLineasDetallePedido.alto = lc_alto
            lLineasDetallePedido.largo = lc_largo
            lLineasDetallePedido.fondo = lc_fondo
            lLineasDetallePedido.origalto = lc_origalto
            lLineasDetallePedido.origlargo = lc_origlargo
            lLineasDetallePedido.origfondo = lc_origfondo
            lLineasDetallePedido.cantidad = lc_cantidad
            lLineasDetallePedido.id_presupuesto = _budgetId
            lLineasDetallePedido.id_padre = lc_id_padre
            lLineasDetallePedido.decoentity = lc_id_decoentity
            lLineasDetallePedido.tipo = lc_tipo
            lLineasDetallePedido.especial = lc_especial
            lLineasDetallePedido.style = lc_style_ref
            lLineasDetallePedido.precio = lc_precio
            lLineasDetallePedido.dto = lc_dto
            lLineasDetallePedido.importe = lc_importe
            lLineasDetallePedido.importe_especial = lc_importe_especial
            lLineasDetallePedido.importe_neto = lc_importe_neto
            lLineasDetallePedido.punto = lc_punto
            lLineasDetallePedido.plus = lc_plus
            lLineasDetallePedido.medicion = lc_medicion
            lLineasDetallePedido.sim_x = lc_sim_x
            lLineasDetallePedido.sim_z = lc_sim_z
            lLineasDetallePedido.unidad = lc_unidad
            lLineasDetallePedido.acabados = lc_acabados
            lLineasDetallePedido.parametros = lc_parametros
            lLineasDetallePedido.formula_medicion = lc_formula_medicion

            lLineasDetallePedido.precio_grupo = lc_precio_grupo
            lLineasDetallePedido.importe_grupo = lc_importe_grupo
            lLineasDetallePedido.importe_neto_grupo = lc_importe_neto_grupo

            lLineasDetallePedido.precio_minimo = lc_precio_minimo
            lLineasDetallePedido.precio_maximo = lc_precio_maximo

            ' The visible boxes are filled from the control's properties and the locals. Point,
            ' price and the three amount boxes pass through soloEnteros, while quantity and
            ' discount are shown exactly as stored.
            lLineasDetallePedido.ResTextBox.Text = lLineasDetallePedido.res
            lLineasDetallePedido.ResEspecialTextBox.Text = lLineasDetallePedido.res_especial
            lLineasDetallePedido.CantidadTextBox.Text = lc_cantidad
            lLineasDetallePedido.DtoTextBox.Text = lc_dto
            lLineasDetallePedido.PuntoTextBox.Text = DataLayer.DL_General.soloEnteros(lc_punto)
            lLineasDetallePedido.PrecioTextBox.Text = DataLayer.DL_General.soloEnteros(lc_precio)
            lLineasDetallePedido.ImporteTextBox.Text = DataLayer.DL_General.soloEnteros(lc_importe)
            lLineasDetallePedido.ImporteEspecialTextBox.Text = DataLayer.DL_General.soloEnteros(lc_importe_especial)
            lLineasDetallePedido.ImporteNetoTextBox.Text = DataLayer.DL_General.soloEnteros(lc_importe_neto)

            ' Only the description, quantity, discount and price boxes trigger recalculation on
            ' KeyUp and run OnTextBoxLeave on Leave. The ref, amount and net amount boxes only
            ' highlight the row when entered.
            AddHandler lLineasDetallePedido.ResTextBox.KeyUp, AddressOf OnLineKeyUp
            AddHandler lLineasDetallePedido.CantidadTextBox.KeyUp, AddressOf OnLineKeyUp
            AddHandler lLineasDetallePedido.DtoTextBox.KeyUp, AddressOf OnLineKeyUp
            AddHandler lLineasDetallePedido.PrecioTextBox.KeyUp, AddressOf OnLineKeyUp

            AddHandler lLineasDetallePedido.ResTextBox.Leave, AddressOf OnTextBoxLeave
            AddHandler lLineasDetallePedido.CantidadTextBox.Leave, AddressOf OnTextBoxLeave
            AddHandler lLineasDetallePedido.DtoTextBox.Leave, AddressOf OnTextBoxLeave
            AddHandler lLineasDetallePedido.PrecioTextBox.Leave, AddressOf OnTextBoxLeave

            AddHandler lLineasDetallePedido.ResTextBox.Enter, AddressOf HighlightSelectedRow
            AddHandler lLineasDetallePedido.RefTextBox.Enter, AddressOf HighlightSelectedRow
            AddHandler lLineasDetallePedido.CantidadTextBox.Enter, AddressOf HighlightSelectedRow
            AddHandler lLineasDetallePedido.DtoTextBox.Enter, AddressOf HighlightSelectedRow
            AddHandler lLineasDetallePedido.PrecioTextBox.Enter, AddressOf HighlightSelectedRow
            AddHandler lLineasDetallePedido.ImporteTextBox.Enter, AddressOf HighlightSelectedRow
            AddHandler lLineasDetallePedido.ImporteNetoTextBox.Enter, AddressOf HighlightSelectedRow
            ' MouseUp on the row control itself also highlights it, so clicking outside any box
            ' still selects the row.
            AddHandler lLineasDetallePedido.MouseUp, AddressOf HighlightSelectedRow

            ' Toggling this row's delete box re-evaluates whether the delete-selected button
            ' should be enabled.
            AddHandler lLineasDetallePedido.BorrarCheckBox.CheckStateChanged, AddressOf chkControl_CheckStateChanged

            ' Controls.Add appends the row at the end. SetChildIndex then moves it to _childIndex
            ' + 1, so with _childIndex 3 it lands at position 4, right after the current row.
            TableLayoutPanel1.Controls.Add(lLineasDetallePedido)
            TableLayoutPanel1.Refresh()
            TableLayoutPanel1.Controls.SetChildIndex(lLineasDetallePedido, _childIndex + 1)
            ' Focusing the description box raises its Enter event. HighlightSelectedRow therefore
            ' marks the new line as selected, ready for typing.
            lLineasDetallePedido.ResTextBox.Focus()
        Catch ex As Exception
            ' The log entry is the form name, the failing method's name and the full exception
            ' text. Nothing is rethrown, so the click handler always returns normally.
            DataLayer.DL_General.escribirFicheroLog("frmGestionPedidosFabrica-" + ex.TargetSite.Name + "-" + ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Works out the id_primario slot for a new line in group lc_grupo of order lc_key_control and
    ''' frees that slot in the database before returning it. The slot is chosen from the group's
    ''' lines. The shift then moves every line of the whole order whose id_primario is at or above
    ''' the slot.
    ''' </summary>
    Private Function NextLineNumber(ByVal lc_key_control As Int32, ByVal lc_grupo As Int32) As Int32
        Try
            Dim adpGetLineas As OleDb.OleDbDataAdapter
            Dim lineasLibre As OleDb.OleDbCommand

            Dim dsGetLineas As DataSet = New DataSet
            ' A fresh DataSet is loaded on each call with every line of the order, so the scan
            ' sees the database as it is now, not the form's cached table.
            adpGetLineas = New OleDb.OleDbDataAdapter("SELECT * FROM tb_LineasDetallePedidos WHERE id_pedido = " & lc_key_control, gg_cnLanneRix)
            adpGetLineas.Fill(dsGetLineas, "lineasGrupos")

            ' The slot starts at 1. If the group has no lines of the kinds checked below, the new
            ' line takes slot 1 and every line of the order is shifted up by one.
            Dim orden_libre As Int32 = 1
            ' orden_libre is overwritten on each matching row, so the last matching row in the
            ' order Select returns decides the result.
            Dim lineas_grupos() As DataRow = dsGetLineas.Tables("lineasGrupos").Select("grupo_elemento = " & lc_grupo)

            For Each lineaPresupuesto As DataRow In lineas_grupos
                ' A type 0 line that is not special acts as a parent. The slot goes after the
                ' highest id_primario among its children, that is, the rows whose id_padre is its
                ' id. For example, children with 4, 7 and 5 give a slot of 8, and no children give
                ' 1.
                If (lineaPresupuesto("tipo") = 0 And lineaPresupuesto("especial") = 0) Then
                    Dim lineas_grupo() As DataRow = dsGetLineas.Tables("lineasGrupos").Select("id_padre = " & lineaPresupuesto("id"))

                    Dim orden_mayor As Int32 = 0
                    For Each l_linea_grupo As DataRow In lineas_grupo
                        If (orden_mayor < l_linea_grupo("id_primario")) Then
                            orden_mayor = l_linea_grupo("id_primario")
                        End If
                    Next
                    orden_libre = orden_mayor + 1
                ElseIf ((lineaPresupuesto("tipo") = 0 And lineaPresupuesto("especial") = 1) Or lineaPresupuesto("tipo") = 2) Then
                    orden_libre = CInt(lineaPresupuesto("id_primario")) + 1
                End If
            Next

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            lineasLibre = gg_cnLanneRix.CreateCommand
            lineasLibre.CommandText = "UPDATE tb_LineasDetallePedidos SET id_primario = id_primario + 1 WHERE id_pedido = " & lc_key_control & " AND id_primario >= " & orden_libre

            lineasLibre.ExecuteNonQuery()

            Return orden_libre
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmGestionPedidosFabrica-" + ex.TargetSite.Name + "-" + ex.ToString())
            ' The exception is rethrown after logging. AddDetailLineClick's own catch then logs it
            ' a second time, and the insert never runs.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Enables BtnBorrarSeleccionadas when any delete check box in the panel is checked, including
    ''' those in group and element rows nested inside composition rows. It disables the button when
    ''' none is checked. The scan runs only for a sender named "chkBloquear_elemento", and it stops
    ''' at the first checked box it finds. The g_ and gg_ row fields are left pointing at the last
    ''' control inspected.
    ''' </summary>
    Public Sub chkControl_CheckStateChanged(sender As Object, e As EventArgs)
        Try
            ' The row is highlighted before the name check, so every check box wired here
            ' highlights its row even when the button state is left alone.
            HighlightSelectedRow(sender, New System.EventArgs)
            ' The CType cast throws if the sender is not a CheckBox, and the catch logs that
            ' exception.
            Dim bloquear As String = CType(sender, CheckBox).Name

            If (bloquear = "chkBloquear_elemento") Then
                For i_linea_control As Integer = 0 To TableLayoutPanel1.Controls.Count - 1
                    ' Rows are matched by their exact type name, so a control whose type has any
                    ' other name is skipped.
                    Dim s_Type As String = TableLayoutPanel1.Controls(i_linea_control).GetType().Name

                    If (s_Type = "LineaDetalleGruposPedidos") Then
                        gg_ldGruposPedidos = CType(TableLayoutPanel1.Controls(i_linea_control), LineaDetalleGruposPedidos)
                        If (gg_ldGruposPedidos.BorrarCheckBox.CheckState = CheckState.Checked) Then
                            ' When gg_restriccion_borrar_pedidos_fabrica is True, finding a
                            ' checked box leaves the button as it was and ends the method.
                            If (gg_restriccion_borrar_pedidos_fabrica = False) Then
                                BtnBorrarSeleccionadas.Enabled = True
                            End If
                            Exit Sub
                        End If
                    ElseIf (s_Type = "LineaDetalleElementosPedidos") Then
                        g_ldElementosPedidos = CType(TableLayoutPanel1.Controls(i_linea_control), LineaDetalleElementosPedidos)
                        If (g_ldElementosPedidos.BorrarCheckBox.CheckState = CheckState.Checked) Then
                            If (gg_restriccion_borrar_pedidos_fabrica = False) Then
                                BtnBorrarSeleccionadas.Enabled = True
                            End If
                            Exit Sub
                        End If
                    ElseIf (s_Type = "LineaDetalleComposicionPedidos") Then
                        g_ldCompoPedidos = CType(TableLayoutPanel1.Controls(i_linea_control), LineaDetalleComposicionPedidos)
                        If (g_ldCompoPedidos.chkBorrar.CheckState = CheckState.Checked) Then
                            If (gg_restriccion_borrar_pedidos_fabrica = False) Then
                                BtnBorrarSeleccionadas.Enabled = True
                            End If
                            Exit Sub
                        Else
                            ' An unchecked composition row is searched one level deeper, in its
                            ' TableLayoutPanel2, for checked group or element rows. Exit Sub there
                            ' ends the whole method, not just this inner loop.
                            For Each c_control As Control In g_ldCompoPedidos.TableLayoutPanel2.Controls
                                Dim tipoControlComposicion As String = c_control.GetType().Name
                                If (tipoControlComposicion = "LineaDetalleGruposPedidos") Then
                                    gg_ldGruposPedidos = CType(c_control, LineaDetalleGruposPedidos)
                                    If (gg_ldGruposPedidos.BorrarCheckBox.CheckState = CheckState.Checked) Then
                                        If (gg_restriccion_borrar_pedidos_fabrica = False) Then
                                            BtnBorrarSeleccionadas.Enabled = True
                                        End If
                                        Exit Sub 'SALIMOS DE TODO
                                    End If
                                ElseIf (tipoControlComposicion = "LineaDetalleElementosPedidos") Then
                                    gg_ldElementosPedidos = CType(c_control, LineaDetalleElementosPedidos)
                                    If (gg_ldElementosPedidos.BorrarCheckBox.CheckState = CheckState.Checked) Then
                                        If (gg_restriccion_borrar_pedidos_fabrica = False) Then
                                            BtnBorrarSeleccionadas.Enabled = True
                                        End If
                                        Exit Sub 'SALIMOS DE TODO
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                ' This line is reached only when no checked box was found anywhere. The button is
                ' then disabled whatever the restriction flag is.
                BtnBorrarSeleccionadas.Enabled = False
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmGestionPedidosFabrica-" + ex.TargetSite.Name + "-" + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates the row whose text box raised KeyUp. The row is found from the box's parent, or
    ''' by name through _selectedLineKey when the box sits directly in a panel.
    ''' </summary>
    Friend Sub OnLineKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' l_grupo is local, so a LineaDetalleElementosGrupos row is recalculated without being
        ' stored in any form field.
        Dim l_grupo As LineaDetalleElementosGrupos = Nothing
        Try
            ' Tab and the comma, period and decimal keys return without recalculating. Moving
            ' between boxes or typing a separator therefore leaves the row unchanged until the
            ' next key.
            If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Oemcomma Or e.KeyCode = Keys.Decimal Or e.KeyCode = Keys.OemPeriod Then Exit Sub

            ' How the row is found depends on the type name of the text box's direct parent. A
            ' parent type not listed below leads to no recalculation at all.
            Select Case CType(sender, TextBox).Parent.GetType().Name
                Case "TableLayoutPanel"
                    ' Here the row is looked up by the Name held in _selectedLineKey, not taken from
                    ' the sender. If no control has that Name, the indexer returns Nothing, the
                    ' call throws, and the catch logs it without recalculating.
                    Dim s_Type As String = TableLayoutPanel1.Controls(_selectedLineKey).GetType().Name
                    If (s_Type = "LineaDetalleElementosPedidos") Then
                        g_ldElementosPedidos = CType(TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleElementosPedidos)
                        RecalculateLine(g_ldElementosPedidos)
                    ElseIf (s_Type = "LineaDetalleGruposPedidos") Then
                        g_ldGruposPedidos = CType(TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos)
                        RecalculateLine(g_ldGruposPedidos)
                    End If
                ' A box whose parent is a plain Panel uses the same Name lookup through
                ' _selectedLineKey as the TableLayoutPanel case above.
                Case "Panel"
                    Dim s_Type As String = TableLayoutPanel1.Controls(_selectedLineKey).GetType().Name
                    If (s_Type = "LineaDetalleElementosPedidos") Then
                        g_ldElementosPedidos = CType(TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleElementosPedidos)
                        RecalculateLine(g_ldElementosPedidos)
                    ElseIf (s_Type = "LineaDetalleGruposPedidos") Then
                        g_ldGruposPedidos = CType(TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos)
                        RecalculateLine(g_ldGruposPedidos)
                    End If
                ' When the box sits directly inside a row control, that parent is the row. It is
                ' stored in the shared field before RecalculateLine runs.
                Case "LineaDetalleElementosPedidos"
                    g_ldElementosPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleElementosPedidos)
                    RecalculateLine(g_ldElementosPedidos)
                Case "LineaDetalleGruposPedidos"
                    g_ldGruposPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleGruposPedidos)
                    RecalculateLine(g_ldGruposPedidos)
                Case "LineaDetalleElementosGrupos"
                    l_grupo = CType(CType(sender, TextBox).Parent, LineaDetalleElementosGrupos)
                    RecalculateLine(l_grupo)
            End Select
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmGestionPedidosFabrica-" + ex.TargetSite.Name + "-" + ex.ToString())
        End Try
    End Sub

End Class
End Namespace
