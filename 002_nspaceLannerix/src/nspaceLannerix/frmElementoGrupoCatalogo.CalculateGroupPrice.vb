' Computes and displays prices for a catalogue group on this form, reading catalogue data through
' the shared OleDb connection gg_cnCatalogo. CalculateGroupPrice walks the finish selections
' stored in each ListViewItem Tag of a ucPanelInfoGrupo. It prices each piece through
' obtenerPrecio, then prices the whole group and adds the piece sums on top. recuperarParametros
' reads the semicolon-separated variable text for an entity, and CalculateGroupPrice calls it once
' per piece. ProcessAddOrRemoveClick reacts to a button inside an element or group panel, and the
' two Build functions turn price lists into TableLayoutPanel layouts, returning an empty panel if
' building fails.
Imports DataLayer
Namespace nspaceLannerix
Partial Public Class frmElementoGrupoCatalogo
    Inherits Form

#Region " Private Variables "

#End Region

#Region "Métodos New"

    ''' <summary>
    ''' p_precio is written only when exactly one .dls file matches the group. p_res_grupo is
    ''' replaced with new lists and handed to each obtenerPrecio call. p_res_grupo_acabado is passed
    ''' through as received. Every PanelAcabadoSel priced here gets its m_res and m_precio
    ''' overwritten.
    ''' </summary>
    Private Sub CalculateGroupPrice(ByVal p_ucPanelInfoGrupo As ucPanelInfoGrupo, ByRef p_precio As Double,
                                    ByRef p_res_grupo As ArrayList, Optional ByVal p_res_grupo_acabado As ArrayList = Nothing)
        'Este método calcula el precio total de los grupos de acabado
        Dim l_ls_acabado As ArrayList, l_s_acabado As ArrayList
        ' Running total of the per-piece finish prices over all ListView items, added to the
        ' group-level price at the end.
        Dim l_suma_precio_acabado As Double = 0
        ' Name of the matching .dls file; it stays blank unless the search finds exactly one.
        Dim l_fichero_dls As String = gt_valBlanco
        ' Receives the value string from recuperarParametros through its ByRef parameter and is
        ' rebuilt on each piece.
        Dim l_cond_desp_gacabado As String = gt_valBlanco
        Dim l_grupo_acabado As ListViewItem
        Dim l_cmd As OleDb.OleDbCommand
        Dim l_precio_acabado As Double = 0
        Dim l_num_res As String
        Dim l_ref_res, l_res_orig, l_ancho, l_fondo, l_alto As String
        Dim l_ind_ele As String
        Dim l_pos_ele As String
        Dim l_ide_ele As Integer
        Dim l_PanelAcabadoSel As PanelAcabadoSel
        Dim l_PanelAcabadoSelRecuperar As PanelAcabadoSel
        Try

            Dim l_di = New IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
            ' Pattern is manufacturer code, a dash, any text, the catalogue code and ".dls"; for
            ' example codes "ABC" and "01" give "ABC-*01.dls".
            Dim l_arrayFich As IO.FileInfo() = l_di.GetFiles(gg_ldGrupos.codigo_fabricante & "-*" & gg_ldGrupos.codigo_catalogo & ".dls")

            ' With zero or several matches all pricing is skipped, and p_precio and p_res_grupo
            ' stay as the caller passed them.
            If l_arrayFich.Length = 1 Then
                l_fichero_dls = l_arrayFich(0).Name

                p_res_grupo = New ArrayList
                ' One command object is shared by every obtenerPrecio call in this method.
                l_cmd = gg_cnCatalogo.CreateCommand
                ' The aux lists gather selections from all pieces for the final group-level price.
                ' l_ls_acabado and l_s_acabado hold only the current piece.
                Dim l_ls_acabado_aux As New ArrayList
                Dim l_num_sabor_acabado_aux As New ArrayList
                ' Each item's Tag is enumerated as PanelAcabadoSel objects, so Tag must hold an
                ' enumerable of them.
                For Each l_grupo_acabado In p_ucPanelInfoGrupo.LstPiezas.Items
                    l_ls_acabado = New ArrayList
                    l_s_acabado = New ArrayList

                    ' If a Tag holds no selections, these blanks are what obtenerPrecio receives
                    ' for that piece.
                    l_num_res = ""
                    l_ref_res = ""
                    l_res_orig = ""
                    l_ancho = ""
                    l_fondo = ""
                    l_alto = ""
                    ' Reference, original res and dimensions are overwritten on each pass, so the
                    ' last selection in the Tag supplies them. Index and position pairs are
                    ' collected from every selection.
                    For Each l_PanelAcabadoSel In l_grupo_acabado.Tag
                        l_ind_ele = l_PanelAcabadoSel.m_indice
                        l_pos_ele = l_PanelAcabadoSel.m_posicion
                        l_ide_ele = l_PanelAcabadoSel.m_posicion_opcion
                        l_ref_res = l_PanelAcabadoSel.m_ref_aux
                        l_res_orig = l_PanelAcabadoSel.m_res_orig
                        l_ancho = l_PanelAcabadoSel.m_ancho
                        l_fondo = l_PanelAcabadoSel.m_fondo
                        l_alto = l_PanelAcabadoSel.m_alto
                        l_precio_acabado = l_PanelAcabadoSel.m_precio

                        ' Index 3, position 2, part "Top" and finish "Oak" give "3,2" and
                        ' "Top_Oak" for the piece lists, and "3_2" and "Top=Oak" in the group
                        ' lists.
                        l_ls_acabado.Add(l_ind_ele & ","c & l_pos_ele)
                        l_s_acabado.Add(l_PanelAcabadoSel.lblParte.Text & "_"c & l_PanelAcabadoSel.lblAcabado.Text)
                        l_ls_acabado_aux.Add(l_ind_ele & "_"c & l_pos_ele)
                        l_num_sabor_acabado_aux.Add(l_PanelAcabadoSel.lblParte.Text & "="c & l_PanelAcabadoSel.lblAcabado.Text)
                    Next

                    ' Renewed before each piece is priced, so lists built for earlier pieces are
                    ' not carried into later calls.
                    p_res_grupo = New ArrayList
                    l_num_res = recuperarParametros(p_ucPanelInfoGrupo.id_entidad, l_cond_desp_gacabado)
                    ' The m_price read from the Tag is discarded here; the piece price comes only
                    ' from obtenerPrecio.
                    l_precio_acabado = 0
                    '------------------- RECUPERAMOS EL PRECIO DE LOS ACABADOS
                    l_precio_acabado += obtenerPrecio(-1, l_ref_res, l_res_orig, gc_ds_acabado, 2, l_ls_acabado, l_s_acabado, l_ancho, l_fondo, l_alto, l_cmd, p_res_grupo, l_fichero_dls, p_res_grupo_acabado)
                    l_suma_precio_acabado = l_suma_precio_acabado + l_precio_acabado
                    ' Every selection of the piece gets the same piece price and the original res
                    ' of the last selection read.
                    For Each l_PanelAcabadoSelRecuperar In l_grupo_acabado.Tag
                        l_PanelAcabadoSelRecuperar.m_res = l_res_orig
                        l_PanelAcabadoSelRecuperar.m_precio = l_precio_acabado
                    Next
                Next
                ' Group price from the reference and dimensions in gg_ldGrupos plus every
                ' selection collected across all pieces.
                p_precio = obtenerPrecio(p_ucPanelInfoGrupo.id_entidad, gg_ldGrupos.ref, gg_ldGrupos.res, gc_ds_acabado, 3,
                                             l_ls_acabado_aux, l_num_sabor_acabado_aux, gg_ldGrupos.largo, gg_ldGrupos.fondo, gg_ldGrupos.alto, l_cmd, p_res_grupo, g_catalogoDLS, p_res_grupo_acabado)
                ' For example, a group call returning 100 with pieces priced 20 and 15 gives
                ' p_precio 135.
                p_precio = p_precio + l_suma_precio_acabado
            End If
        Catch ex As Exception
            ' Errors are logged and passed on to the caller, since p_precio and p_res_grupo may be incomplete.
            escribirFicheroLog(gc_me_calcularPrecioGrupoAcabado & ex.TargetSite.Name & gc_me_catch & ex.ToString)
            ' Rethrown after logging, so callers must handle the failure themselves.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' sender must be a Button whose grandparent is a ucPanelInfoElemento when Tag is gt_btE, or a
    ''' ucPanelInfoGrupo when Tag is gt_btG. A failed cast lands in the Catch. With any other Tag
    ''' the defaults below are used.
    ''' </summary>
    Private Sub ProcessAddOrRemoveClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim l_referencia As String
        Dim l_tipo As String
        Dim l_resumen As String
        Dim l_descripcion As String
        Dim l_ancho As String
        Dim l_fondo As String
        Dim l_alto As String
        ' Default wording, replaced by the translated element or group message when the Tag
        ' matches.
        Dim l_crear_producto As String = gt_si_acc_crear
        Dim l_Lannerix As Lannerix.Lannerix = Nothing
        Dim l_id_entidad As Integer = 0
        Dim l_ucPanelInfoElemento As ucPanelInfoElemento = Nothing
        Dim l_ucPanelInfoGrupo As ucPanelInfoGrupo = Nothing

        l_referencia = gt_valBlanco
        l_tipo = gt_tipoElemento
        l_resumen = gt_valBlanco
        l_descripcion = gt_valBlanco
        l_ancho = gt_valBlanco
        l_fondo = gt_valBlanco
        l_alto = gt_valBlanco

        Try
            If (CType(sender, Button).Tag = gt_btE) Then
                Dim l_msg As String = traducir(gt_msg_a_elemento)
                l_crear_producto = l_msg
                l_ucPanelInfoElemento = CType(CType(sender, Button).Parent.Parent, ucPanelInfoElemento)
                l_id_entidad = l_ucPanelInfoElemento.id_entidad
                l_referencia = l_ucPanelInfoElemento.codigo
                l_tipo = l_ucPanelInfoElemento.tipo
                l_resumen = l_ucPanelInfoElemento.resumen
                l_descripcion = l_ucPanelInfoElemento.descripcion
                l_ancho = l_ucPanelInfoElemento.ancho
                l_alto = l_ucPanelInfoElemento.alto
                l_fondo = l_ucPanelInfoElemento.fondo
            ElseIf (CType(sender, Button).Tag = gt_btG) Then
                Dim l_msg As String = traducir(gt_msg_a_grupo)
                l_crear_producto = l_msg
                l_ucPanelInfoGrupo = CType(CType(sender, Button).Parent.Parent, ucPanelInfoGrupo)
                l_id_entidad = l_ucPanelInfoGrupo.id_entidad
                l_referencia = l_ucPanelInfoGrupo.codigo
                l_tipo = l_ucPanelInfoGrupo.tipo
                l_resumen = l_ucPanelInfoGrupo.resumen
                l_descripcion = l_ucPanelInfoGrupo.descripcion
                l_ancho = l_ucPanelInfoGrupo.ancho
                l_alto = l_ucPanelInfoGrupo.alto
                l_fondo = l_ucPanelInfoGrupo.fondo
            End If
            l_crear_producto = l_crear_producto.ToLower

            ' The prompt appears only in gc_opcion_A_Grupo mode when the panel reference equals
            ' g_ref ignoring case and outer spaces; " ab1 " matches "AB1".
            If (Me.g_opcion = gc_opcion_A_Grupo And Me.g_ref.Trim.ToUpper = l_referencia.Trim.ToUpper) Then
                If Msg(gt_msg_crear_producto_lannerix & l_crear_producto & gt_msg_desea_continuar_2, "", DL_General.botones.YesNo, DL_General.iconos.AñadirAlPre, DL_General.tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.si Then
                    ' Only the panel variable for the clicked kind is set. The type read from that
                    ' panel must therefore agree with the button Tag, or the update receives
                    ' Nothing.
                    If (l_tipo = gt_elemento) Then
                        UpdateElementLine(l_ucPanelInfoElemento)
                    ElseIf (l_tipo = gt_tipoGrupo) Then
                        RefreshGroupDetails(l_ucPanelInfoGrupo)
                    End If
                End If
            End If

            ' Runs whether or not the prompt was shown or answered, but not after an exception.
            Conexion(Me.g_catalogoDLS, False)

        Catch ex As Exception
            ' Errors are logged and not rethrown, so the click ends silently.
            escribirFicheroLog(gc_me_bt_guardar_Click & ex.TargetSite.Name & gc_me_catch & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' montamos la cabecera de la tabla de precios.
    ''' </summary>
    Private Function BuildPriceHeaderPanel(ByVal p_pvp As Double, ByVal p_precios As ArrayList) As TableLayoutPanel
        ' Keeps distinct positive prices, then adds p_pvp even if it is zero or negative, and
        ' sorts ascending. For example, prices 10, 0, 12, 10 with pvp 11 become 10, 11, 12.
        Try
            Dim l_precios As New ArrayList
            For Each l_precio As Double In p_precios
                If l_precio > 0 Then
                    If Not l_precios.Contains(l_precio) Then
                        l_precios.Add(l_precio)
                    End If
                End If
            Next
            If Not l_precios.Contains(p_pvp) Then
                l_precios.Add(p_pvp)
            End If
            l_precios.Sort()

            Dim table As TableLayoutPanel = New TableLayoutPanel
            If l_precios.Count > 0 Then
                ' One title column plus one column per price.
                table.ColumnCount = l_precios.Count + 1
            Else
                table.ColumnCount = 2
            End If
            table.AutoSize = True
            table.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            table.Margin = New Padding(0)
            table.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            table.RowCount = 1

            Dim l_lblTitulo As New Label
            l_lblTitulo.ForeColor = System.Drawing.Color.Gray
            l_lblTitulo.Text = traducir("guardar como")
            l_lblTitulo.TextAlign = Drawing.ContentAlignment.MiddleRight
            l_lblTitulo.Font = New System.Drawing.Font(gc_fuente_LATO_REGULAR_TFF, 11, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            l_lblTitulo.Width = 70
            table.Controls.Add(l_lblTitulo, 0, 0)

            If l_precios.Count > 0 Then
                Dim l_lblPrecio As Label

                For index As Integer = 0 To l_precios.Count - 1
                    l_lblPrecio = New Label
                    l_lblPrecio.ForeColor = System.Drawing.Color.Gray
                    ' The p_pvp label is 14 pt gray and stands out; every other price is 11 pt
                    ' silver.
                    If p_pvp = l_precios(index) Then
                        l_lblPrecio.Font = New System.Drawing.Font(gc_fuente_LATO_REGULAR_TFF, 14, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    Else
                        l_lblPrecio.ForeColor = System.Drawing.Color.Silver
                        l_lblPrecio.Font = New System.Drawing.Font(gc_fuente_LATO_REGULAR_TFF, 11, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    End If
                    l_lblPrecio.TextAlign = Drawing.ContentAlignment.MiddleRight
                    l_lblPrecio.Name = "l_lblTitulo" & index
                    l_lblPrecio.Width = 60
                    ' CStr formats the Double with the current culture.
                    l_lblPrecio.Text = CStr(l_precios(index))
                    table.Controls.Add(l_lblPrecio, index + 1, 0)
                Next
            Else
                Dim l_lblPrecio = New Label
                l_lblPrecio.ForeColor = System.Drawing.Color.Gray
                l_lblPrecio.Font = New System.Drawing.Font(gc_fuente_LATO_REGULAR_TFF, 14, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                l_lblPrecio.TextAlign = Drawing.ContentAlignment.MiddleRight
                l_lblPrecio.Name = "lblPrecioCabecera"
                l_lblPrecio.Width = 60
                l_lblPrecio.Text = p_pvp
                table.Controls.Add(l_lblPrecio, 1, 0)
            End If
            Return table
        Catch ex As Exception
            ' Any failure yields an empty panel instead of an exception.
            Return New TableLayoutPanel
        End Try
    End Function
    ''' <summary>
    ''' Montamos el panel con los descuentos que tenemos aplicados.
    ''' </summary>
    Private Function BuildParameterPanel(ByVal p_precios As ArrayList, ByRef p_height As Integer) As TableLayoutPanel
        Try
            Dim l_tablaPrecio As New TableLayoutPanel
            Dim l_lblTituloDescuento As Label
            Dim l_lbl_descuento1, l_lblValorDescuento As Label

            ' An empty list returns a bare panel and leaves p_height as the caller set it.
            If p_precios.Count > 0 Then
                l_tablaPrecio.RowCount = p_precios.Count + 1
                l_tablaPrecio.ColumnCount = 3
                ' 18 pixels per entry plus 30; four entries give 102.
                p_height = (18 * p_precios.Count) + 30
            Else
                Return New TableLayoutPanel
            End If
            l_tablaPrecio.AutoSize = True
            l_tablaPrecio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            l_tablaPrecio.Margin = New Padding(0)
            l_tablaPrecio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))

            l_lblTituloDescuento = New Label
            l_lblTituloDescuento.ForeColor = System.Drawing.Color.Gray
            l_lblTituloDescuento.Text = traducir(gt_descuentos)
            l_lblTituloDescuento.TextAlign = Drawing.ContentAlignment.TopLeft
            l_lblTituloDescuento.Font = New System.Drawing.Font(gc_fuente_LATO_REGULAR_TFF, 10, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            l_lblTituloDescuento.Width = 120
            l_lblTituloDescuento.Height = 18
            ' The title sits in column 0, row 0. Entries start at row 0 in columns 1 and 2, so the
            ' first entry shares the title's row.
            l_tablaPrecio.Controls.Add(l_lblTituloDescuento, 0, 0)

            If p_precios.Count > 0 Then
                For index As Integer = 0 To p_precios.Count - 1
                    l_lbl_descuento1 = New Label
                    l_lbl_descuento1.ForeColor = System.Drawing.Color.DimGray
                    l_lbl_descuento1.Font = New System.Drawing.Font(gc_fuente_LATO_REGULAR_TFF, 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    l_lbl_descuento1.TextAlign = Drawing.ContentAlignment.TopLeft
                    l_lbl_descuento1.Name = gc_lbl_descuento & index
                    l_lbl_descuento1.Width = 200
                    l_lbl_descuento1.Height = 18

                    l_lblValorDescuento = New Label
                    l_lblValorDescuento.ForeColor = System.Drawing.Color.DimGray
                    l_lblValorDescuento.Font = New System.Drawing.Font(gc_fuente_LATO_REGULAR_TFF, 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    l_lblValorDescuento.TextAlign = Drawing.ContentAlignment.TopRight
                    l_lblValorDescuento.Name = gc_lbl_rdescuento & index
                    l_lblValorDescuento.Width = 20
                    l_lblValorDescuento.Height = 18

                    ' Entries shaped "name=value" become a label and a right-aligned value that
                    ' also keeps the value in Tag. Others, including "a=b=c" with three parts,
                    ' become a single label with tag replacements.
                    If CStr(p_precios(index)).Split("="c).Length = 2 Then
                        l_lbl_descuento1.Text = CStr(p_precios(index)).Split("="c)(0).Replace(gc_tag_lannerix_saber, gt_punto)
                        l_lblValorDescuento.Text = CStr(p_precios(index)).Split("="c)(1)
                        l_lblValorDescuento.Tag = CStr(p_precios(index)).Split("="c)(1)
                        l_tablaPrecio.Controls.Add(l_lbl_descuento1, 1, index)
                        l_tablaPrecio.Controls.Add(l_lblValorDescuento, 2, index)
                    Else
                        l_lbl_descuento1.Text = p_precios(index).ToString.Replace(gc_tag_lannerix_saber, gt_descuentos).Replace(gc_tag_lannerix_acabado, gc_tag_precioDTO)
                        l_tablaPrecio.Controls.Add(l_lbl_descuento1, 1, index)
                    End If
                Next
            End If
            Return l_tablaPrecio
        Catch ex As Exception
            Return New TableLayoutPanel
        End Try
    End Function

    ''' <summary>
    ''' Returns the accumulated parameter text for the entity, or gt_tipo_res if it is empty.
    ''' Through p_valor_para it also returns a value built from the local name, res and parameter
    ''' entries.
    ''' </summary>
    Public Function recuperarParametros(ByVal p_ide_entidad As Integer, ByRef p_valor_para As String) As String
        Dim l_para, l_res, l_ref As String
        Dim l_cmd As OleDb.OleDbCommand
        Dim l_sql As String
        Dim l_valor As Object
        Dim l_todCondDespElem() As String
        Dim l_condDespElem, l_condDespElemUpper As String
        l_para = gt_tipoPara
        l_res = gt_val_res
        l_ref = gc_var_res
        Dim l_res2 = gt_tipo_res
        Try
            p_valor_para = gt_valBlanco
            l_cmd = gg_cnCatalogo.CreateCommand
            ' The entity id is concatenated into the SQL, and ExecuteScalar yields the first
            ' column of the first row.
            l_sql = "Select VIsembleVarResCDA From Isemble Inner Join Isemblevar On Isemble.IdeIsemble = Isemblevar.IdeIsemble where Isemble.IdeIsemble = " & p_ide_entidad
            l_cmd.CommandText = l_sql
            l_valor = l_cmd.ExecuteScalar
            ' No row or a null column leaves p_valor_para blank and skips parsing.
            If (l_valor IsNot DBNull.Value) AndAlso l_valor IsNot Nothing Then
                If l_valor.ToString.Trim.Length > 0 Then
                    ' Splits on ";" and skips entries that are blank or start with "--" after
                    ' trimming.
                    l_todCondDespElem = l_valor.ToString.Split(";"c)
                    For Each l_condDespElem In l_todCondDespElem
                        If l_condDespElem.Trim.StartsWith("--") Then 'evitamos los comentarios
                            Continue For
                        End If
                        If l_condDespElem.Trim.Length = 0 Then
                            Continue For
                        End If
                        ' Every kept entry is appended to l_para with a leading space and a
                        ' trailing gt_pyc.
                        l_para &= " " & l_condDespElem & gt_pyc
                        ' The tag is replaced before the prefix checks. A later matching entry
                        ' overwrites an earlier one.
                        l_condDespElemUpper = l_condDespElem.Replace(gc_tag_lannerix_saber, gt_pyc)
                        If (l_condDespElemUpper.StartsWith(gc_par_nombre_local)) Then
                            l_ref = l_condDespElemUpper.Replace(gc_ref_par, gc_me_recuperarParametros)
                        End If
                        If (l_condDespElemUpper.StartsWith(gt_tipo_res)) Then
                            l_res = l_condDespElemUpper.Replace(gc_res_par, gc_tag_lannerix_saber)
                        End If
                        If (l_condDespElemUpper.StartsWith(gc_tipo_param)) Then
                            l_res2 = l_condDespElemUpper.Replace(gc_tipo_res, gc_var_res)
                        End If
                    Next
                    ' Built only when the column held non-blank text; otherwise p_valor_para stays
                    ' blank.
                    p_valor_para = l_ref & gc_com & l_res & gt_varEstrella & l_res2
                End If
            End If
            ' Because l_para starts from gt_tipoPara, the gt_tipo_res fallback applies only if
            ' that text and every appended entry trim to nothing.
            If l_para.Trim.Length > 0 Then
                Return l_para
            End If
            Return gt_tipo_res
        Catch ex As Exception
            ' On failure, returns whatever entries were appended before the error; p_valor_para
            ' may still be blank.
            Return l_para
        End Try
    End Function

#End Region

End Class
End Namespace
