Imports DataLayer
Imports App.Text
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Imaging

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region "Elección de opciones custom"

    ''' <summary>
    ''' Click handler for a finish option panel, or for its picture or label, which the Select below
    ''' resolves to the parent panel. It highlights the clicked option and copies it into the
    ''' matching entity panel of EntityFinishesPanel. It then rebuilds the selection strings, shows
    ''' or hides the custom and conditioned entity panels, writes the choice and the visibility to
    ''' the database and reprices the line. The element-line branch runs when gg_ldElementos is set;
    ''' otherwise the group-element branch runs when gg_ldElemGrupos is set. Totals and the lines
    ''' dataset are reloaded in every case.
    ''' </summary>
    Private Sub ApplyFinishSelection(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim lc_condicionado As ArrayList
        Dim lc_condicionado_reset As ArrayList
        Dim cmd_aux As OleDbCommand
        Dim acabados As String() = Nothing
        Dim img_opcion As Image
        Dim stream_opcion As MemoryStream
        Dim panelEntityDes As panelAcabadoEntidad
        Dim panel_Acab As PanelAcabado
        Dim imagen_opcion As Byte()
        Dim tag_picture As String
        ' The initial phrase is only a starting value. Both branches later overwrite this variable
        ' with a price, and that price is written to labels, fields and SQL.
        Dim cadena_log_normalizada As String = leerFrase(771424285)
        lc_condicionado = New ArrayList
        lc_condicionado_reset = New ArrayList
        imagen_opcion = Nothing
        img_opcion = Nothing
        stream_opcion = Nothing
        ' Set only when the catalog's FabBusqueda table has an Ocultar_medida_previa column. Only
        ' the group branch reads it, to decide whether each accessory needs the extra catalog
        ' lookup and visibility handling.
        Dim flagBBDDNueva As Boolean = False
        Dim frescript As ArrayList
        Dim error_op As ArrayList
        Try
            'Compruebo que la Base de Datos es nueva     -oculto medida previa-
            If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "FabBusqueda", "Ocultar_medida_previa") Then
                flagBBDDNueva = True
            End If
            lc_condicionado = New ArrayList
            lc_condicionado_reset = New ArrayList

            DL_General.guardarFilasStyle()
            'saco el panel que ha sido pinchado
            Dim tipo_sender As String = Sender.GetType().Name
            ' A click on the picture or label is redirected to the PanelAcabado that contains it,
            ' so all three controls act as one target.
            Select Case tipo_sender
                Case "PictureBox"
                    panel_Acab = DirectCast(DirectCast(Sender, PictureBox).Parent, PanelAcabado)
                Case "Label"
                    panel_Acab = DirectCast(DirectCast(Sender, Label).Parent, PanelAcabado)
                Case Else
                    ' Any other sender must itself be a PanelAcabado. Otherwise DirectCast throws,
                    ' the catch logs it and nothing is changed.
                    panel_Acab = DirectCast(Sender, PanelAcabado)
            End Select


            ' Removes the previous highlight: the first panel with a FixedSingle border is greyed
            ' and unbordered, and the search stops there. Every child of FinishesPanel must be a
            ' PanelAcabado, or the cast throws.
            For Each ctrl As Control In FinishesPanel.Controls
                If DirectCast(ctrl, PanelAcabado).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle Then
                    DirectCast(ctrl, PanelAcabado).BackColor = Color.LightGray
                    DirectCast(ctrl, PanelAcabado).BorderStyle = System.Windows.Forms.BorderStyle.None
                    DirectCast(ctrl, PanelAcabado).Refresh()
                    Exit For
                End If
            Next

            'Cojo el panel pinchado, resaltando el que está seleccionando
            panel_Acab.BackColor = Color.DarkGray
            panel_Acab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            panel_Acab.Refresh()
            ' The panel's Name is split on "|". The second token is compared with entity indexes
            ' in the element branch, so a Name without a "|" makes that comparison throw.
            tag_picture = panel_Acab.Name
            acabados = tag_picture.Split("|"c)
            'Vemos qué acabado se ha pinchado

            panelEntityDes = DirectCast(FinishesPanel.Tag, panelAcabadoEntidad)

            Dim capar_descripcion As Boolean
            capar_descripcion = DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "FabElementos", "Presupuesto")

            'Si existen en la Base de Datos los elementos, recupero sus acabados
            If Not gg_ldElementos Is Nothing Then

                ' Element-line branch. The entity panels are walked in order, and each one adds to
                ' the id/type matrix, the style list and the SQL fragments built below.
                Dim cmd_detalle As OleDbCommand
                Dim directorio_aux As System.IO.DirectoryInfo
                Dim fich As System.IO.FileInfo()
                Dim arrayList_opc_mat As String(,) = Nothing
                Dim acabados_style As ArrayList
                Dim aux_opcion_pos As String
                Dim acabados_posiciones_custom As ArrayList
                Dim acabados_posiciones_condicionado As ArrayList
                Dim posicion As Integer
                Dim posiciones As String
                Dim acabados_cat As String
                Dim acabados_selecionados_CustomStyle As ArrayList
                Dim ots_CustomStyle As ArrayList

                ' The three string seeds start SQL SET fragments whose quote is left open. Values
                ' are appended to them during the loop and they are spliced into an UPDATE further
                ' down.
                acabados_style = New ArrayList
                aux_opcion_pos = "opcion_posicion='"
                acabados_posiciones_custom = New ArrayList
                acabados_posiciones_condicionado = New ArrayList
                posicion = 0
                posiciones = "posiciones = '"
                acabados_cat = "acabados_seleccionados='"
                acabados_selecionados_CustomStyle = New ArrayList
                ots_CustomStyle = New ArrayList

                For Each ots As Control In EntityFinishesPanel.Controls
                    ' Only the last dimension of a VB array can grow with ReDim Preserve, which is
                    ' why the entity index is the second subscript. Row 0 holds the finish id and
                    ' row 1 the finish type.
                    ReDim Preserve arrayList_opc_mat(1, posicion)
                    ' The entity at m_indice takes the clicked panel's option position, option id,
                    ' position, image and text. Its option position is followed by "|", while the
                    ' others are followed by "-". For three entities with option positions 4, 7
                    ' (newly chosen) and 2 the result is "opcion_posicion='4-7|2-".
                    If panelEntityDes.m_indice = posicion Then
                        arrayList_opc_mat(0, posicion) = DirectCast(ots, panelAcabadoEntidad).m_ide_acabado
                        arrayList_opc_mat(1, posicion) = DirectCast(ots, panelAcabadoEntidad).m_tipo_acabado
                        acabados_style.Add(DirectCast(ots, panelAcabadoEntidad).m_acabado_style)
                        aux_opcion_pos = aux_opcion_pos & panel_Acab.m_posicion_opcion & "|"
                        DirectCast(ots, panelAcabadoEntidad).m_posicion_opcion = panel_Acab.m_posicion_opcion
                        DirectCast(ots, panelAcabadoEntidad).m_ide_opcion = panel_Acab.m_ide_opcion
                        DirectCast(ots, panelAcabadoEntidad).m_posicion = panel_Acab.m_posicion
                        DirectCast(ots, panelAcabadoEntidad).picAcabado.Image = panel_Acab.PictureBox1.Image
                        DirectCast(ots, panelAcabadoEntidad).lblAcabado.Text = panel_Acab.lblTextoAcabado.Text
                    Else
                        arrayList_opc_mat(0, posicion) = DirectCast(ots, panelAcabadoEntidad).m_ide_acabado
                        arrayList_opc_mat(1, posicion) = DirectCast(ots, panelAcabadoEntidad).m_tipo_acabado
                        acabados_style.Add(DirectCast(ots, panelAcabadoEntidad).m_acabado_style)
                        aux_opcion_pos = aux_opcion_pos & DirectCast(ots, panelAcabadoEntidad).m_posicion_opcion & "-"
                    End If

                    ' Builds "index:position-" pairs, such as "posiciones = '0:3-1:5-", and "Part:
                    ' Finish - " pairs. Both read m_posicion after the selected entity was
                    ' updated, so they already hold the new choice.
                    posiciones = posiciones & posicion & ":" & DirectCast(ots, panelAcabadoEntidad).m_posicion & "-"
                    acabados_cat = acabados_cat & DirectCast(ots, panelAcabadoEntidad).lblParte.Text.Trim & ": " & DirectCast(ots, panelAcabadoEntidad).lblAcabado.Text.Trim & " - "
                    acabados_selecionados_CustomStyle.Add(posicion & ":" & CStr(DirectCast(ots, panelAcabadoEntidad).m_posicion))
                    ots_CustomStyle.Add(DirectCast(ots, panelAcabadoEntidad).lblParte.Text & " " & DirectCast(ots, panelAcabadoEntidad).lblAcabado.Text)
                    posicion = posicion + 1

                Next

                ' Only acabados_cat loses its trailing separator. For example "…Handle: Steel - "
                ' is trimmed to "…Handle: Steel -" and then cut to "…Handle: Steel". posiciones
                ' and aux_opcion_pos keep their last "-".
                posiciones = posiciones.Trim
                acabados_cat = acabados_cat.Trim
                aux_opcion_pos = aux_opcion_pos.Trim

                If acabados_cat.EndsWith("-") Then
                    acabados_cat = acabados_cat.Substring(0, acabados_cat.Length - 1).Trim
                End If

                ' The line object receives the strings with their SQL prefixes included.
                gg_ldElementos.posiciones = posiciones
                gg_ldElementos.acabados = acabados_cat

                'Extraemos los acabados Custom y Condicionado
                Dim flagAcabados As Boolean
                ' The two lists passed in start empty. After the call they are read as the sets of
                ' custom and conditioned styles that decide which entity panels are shown.
                DL_General.recuperarCondicionados(arrayList_opc_mat, acabados_style, aux_opcion_pos, acabados_posiciones_custom, acabados_posiciones_condicionado)

                posicion = 0
                flagAcabados = True
                For Each PanelAcabadoObjeto As Control In EntityFinishesPanel.Controls
                    ' Only panels flagged m_primero_oculto are re-evaluated here. Each flagged
                    ' panel is shown, with m_mostrar set to match, only when its style is in the
                    ' list for its finish type.
                    If DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_primero_oculto Then
                        If DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_tipo_acabado = leerFrase(771412881) Then
                            If acabados_posiciones_custom.Contains(DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_acabado_style) Then
                                DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).Visible = True
                                DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar = True
                            Else
                                DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).Visible = False
                                DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar = False
                            End If

                        ElseIf DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_tipo_acabado = leerFrase(771412883) Then
                            If acabados_posiciones_condicionado.Contains(DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_acabado_style) Then
                                DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).Visible = True
                                DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar = True
                            Else
                                DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).Visible = False
                                DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar = False
                            End If
                        End If
                        ' The entity index is compared with the second token of the clicked
                        ' panel's name, and the flag records whether that entity ended up hidden.
                        If posicion = acabados(1) Then
                            flagAcabados = Not DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar
                        End If
                    End If

                    posicion = posicion + 1
                Next

                'actualizamos el acabado seleccionado; para cada uno.
                If gg_cnLanneRix.State = ConnectionState.Closed Then
                    gg_cnLanneRix.Open()
                End If

                Dim cm_detalle_acabados As OleDbCommand
                cm_detalle_acabados = New OleDbCommand
                cm_detalle_acabados = gg_cnLanneRix.CreateCommand

                ' OleDb binds parameters by their order in the collection, not by name. The Add
                ' sequence here (text, image, option id, position, option position) must therefore
                ' match the placeholder order in the command text.
                Dim p_acabado As OleDbParameter
                p_acabado = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771413873), OleDbType.VarChar))
                p_acabado.Value = panel_Acab.lblTextoAcabado.Text

                Dim p_imagen_acabado As OleDbParameter

                imagen_opcion = Nothing
                img_opcion = panel_Acab.PictureBox1.Image


                ' The option image is re-encoded as JPEG into memory. A panel without an image
                ' makes Save throw, which aborts the whole handler before any update runs.
                stream_opcion = New MemoryStream
                img_opcion.Save(stream_opcion, System.Drawing.Imaging.ImageFormat.Jpeg)
                imagen_opcion = stream_opcion.ToArray()
                If imagen_opcion Is Nothing Then
                    p_imagen_acabado = cm_detalle_acabados.Parameters.Add(New OleDbParameter("Foto", OleDbType.LongVarBinary, 0))
                    p_imagen_acabado.Value = DBNull.Value
                Else
                    ' The parameter size is set to the exact byte length of the encoded image.
                    p_imagen_acabado = cm_detalle_acabados.Parameters.Add(New OleDbParameter("Foto", OleDbType.LongVarBinary, imagen_opcion.Length))
                    p_imagen_acabado.Value = imagen_opcion
                End If


                Dim p_posicion_opcion As OleDbParameter
                p_posicion_opcion = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771432850), OleDbType.Integer))
                p_posicion_opcion.Value = panel_Acab.m_ide_opcion


                Dim p_posicion As OleDbParameter
                p_posicion = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771415842), OleDbType.Integer))
                p_posicion.Value = panel_Acab.m_posicion

                Dim p_posicion_opcion_elegida As OleDbParameter
                p_posicion_opcion_elegida = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771432848), OleDbType.Integer))
                p_posicion_opcion_elegida.Value = panel_Acab.m_posicion_opcion



                ' The fixed command text is keyed by the edited entity's detail-finish id, so only
                ' that row gets the new option.
                cm_detalle_acabados.CommandText = leerFrase(771413878) & panelEntityDes.m_id_linea_detalle_acabado
                cm_detalle_acabados.ExecuteNonQuery()


                ' One command is reused for every entity. The parameter collection is cleared
                ' after each execution, so each run carries exactly one Boolean, the panel's
                ' m_mostrar, keyed by that panel's detail-finish id.
                cm_detalle_acabados = gg_cnLanneRix.CreateCommand
                'Actualizo si el acabado visualmente está visible para el usuario en la BBDD
                For Each PanelAcabadoObjeto As Control In EntityFinishesPanel.Controls
                    Dim p_mostrar_acabado As OleDbParameter
                    p_mostrar_acabado = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771432849), OleDbType.Boolean))
                    p_mostrar_acabado.Value = DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar
                    cm_detalle_acabados.CommandText = leerFrase(771412817) & DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_id_linea_detalle_acabado
                    cm_detalle_acabados.ExecuteNonQuery()
                    cm_detalle_acabados.Parameters.Clear()
                Next
                Dim dsAcabados As New DataSet
                Dim daAcabados As New OleDbDataAdapter(leerFrase(771413921) & g_id_presupuesto, gg_cnLanneRix)
                daAcabados.Fill(dsAcabados, leerFrase(771413793))
                Dim prefijo_acabados As String = "acabados_seleccionados='"
                ' Single quotes are doubled only after the prefix, so the prefix's own opening
                ' quote survives. "acabados_seleccionados='O'Neil Oak" becomes
                ' "acabados_seleccionados='O''Neil Oak".
                Dim acabados_sql As String = prefijo_acabados & acabados_cat.Substring(prefijo_acabados.Length).Replace("'", "''")
                ' The three fragments, each starting with its own column prefix, are placed
                ' between fixed text and keyed by the element id.
                cm_detalle_acabados.CommandText = leerFrase(771417887) & aux_opcion_pos & leerFrase(741580902) & acabados_sql & leerFrase(771418912) & posiciones & leerFrase(771417888) & gg_ldElementos.id
                cm_detalle_acabados.ExecuteNonQuery()

                Dim fp_deco_list_aux As frmCatalogos
                fp_deco_list_aux = New frmCatalogos
                directorio_aux = New System.IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
                ' The price source is the catalog file named "<manufacturer code>-<catalog
                ' code>.htm" in the catalogs folder. Codes 12 and A give "12-A.htm".
                fich = directorio_aux.GetFiles(gg_ldElementos.codigo_fabricante & "-" & gg_ldElementos.codigo_catalogo & ".htm")

                ' The line is repriced only when exactly one file matches. With no match or
                ' several matches, the stored prices are left as they were.
                If fich.Length = 1 Then
                    Dim lla_catalogo As String
                    lla_catalogo = fich(0).Name
                    frescript = New ArrayList
                    cmd_aux = gg_cnCatalogo.CreateCommand
                    error_op = Nothing
                    ' Mode 2 with zero dimensions. The selection lists built above go in, and the
                    ' returned price text is used as-is for every price label and field.
                    cadena_log_normalizada = DL_General.obtenerPrecio(-1, gg_ldElementos.ref, gg_ldElementos.res, gg_ldElementos.des, 2, acabados_selecionados_CustomStyle, ots_CustomStyle, 0, 0, 0, cmd_aux, frescript, lla_catalogo, error_op)
                    gg_ldElementos.lbPrecio.Text = cadena_log_normalizada
                    gg_ldElementos.lbimporte.Text = cadena_log_normalizada
                    gg_ldElementos.punto_lbl.Text = cadena_log_normalizada
                    gg_ldElementos.importe_lbl.Text = cadena_log_normalizada
                    ' A new finish drops any earlier discount or special amount, so those fields
                    ' go to zero while all price fields take the new price.
                    gg_ldElementos.importe_con_desc_lbl.Text = 0
                    gg_ldElementos.precio_descuentos_lbl.Text = 0
                    gg_ldElementos.precio_con_incremento_lbl.Text = cadena_log_normalizada
                    gg_ldElementos.punto = cadena_log_normalizada
                    gg_ldElementos.precio = cadena_log_normalizada
                    gg_ldElementos.importe = cadena_log_normalizada
                    gg_ldElementos.importe_neto = cadena_log_normalizada
                    gg_ldElementos.importe_especial = 0
                    gg_ldElementos.incremento_especial_moneda = 0
                    ' The same price text goes into every price column and both discount columns
                    ' are reset to '0'. The row is matched by budget id and element id.
                    CurrentCommand = New OleDbCommand("UPDATE FabElementos SET precio='" & cadena_log_normalizada & "',costo='" & cadena_log_normalizada & "',PVP='" & cadena_log_normalizada & "',precio_punto='" & cadena_log_normalizada & "',pvp_con_incremento='" & cadena_log_normalizada & "',[Importe Punto]='" & cadena_log_normalizada & "',coste='" & cadena_log_normalizada & "',Importe='" & cadena_log_normalizada & "',descuento='0', porcentaje_dcto='0',precio_importe='" & cadena_log_normalizada & "'WHERE Presupuesto=" & g_id_presupuesto & " AND Id_FabElemento=" & gg_ldElementos.id, gg_cnLanneRix)
                    CurrentCommand.ExecuteNonQuery()
                End If


            ElseIf Not gg_ldElemGrupos Is Nothing Then

                ' Group-element branch. It is reached only when no element line is set, and it
                ' repeats the entity walk with a different description format and an extra
                ' repricing pass over the group's contents.
                Dim arrayList_opc_mat As String(,) = Nothing
                Dim acabados_style As ArrayList
                Dim aux_opcion_pos As String
                Dim acabados_posiciones_custom As ArrayList
                Dim acabados_posiciones_condicionado As ArrayList
                Dim posicion As Integer
                Dim posiciones As String
                Dim acabados_cat As String
                Dim acabados_selecionados_CustomStyle As ArrayList
                Dim ots_CustomStyle As ArrayList

                acabados_style = New ArrayList
                aux_opcion_pos = "opcion_posicion='"
                acabados_posiciones_custom = New ArrayList
                acabados_posiciones_condicionado = New ArrayList
                posicion = 0
                posiciones = "posiciones = '"
                acabados_cat = "acabados_seleccionados='"
                acabados_selecionados_CustomStyle = New ArrayList
                ots_CustomStyle = New ArrayList

                For Each ots As Control In EntityFinishesPanel.Controls
                    ReDim Preserve arrayList_opc_mat(1, posicion)
                    If panelEntityDes.m_indice = posicion Then
                        arrayList_opc_mat(0, posicion) = DirectCast(ots, panelAcabadoEntidad).m_ide_acabado
                        arrayList_opc_mat(1, posicion) = DirectCast(ots, panelAcabadoEntidad).m_tipo_acabado
                        acabados_style.Add(DirectCast(ots, panelAcabadoEntidad).m_acabado_style)
                        aux_opcion_pos = aux_opcion_pos & panel_Acab.m_posicion_opcion & "|"
                        DirectCast(ots, panelAcabadoEntidad).m_posicion_opcion = panel_Acab.m_posicion_opcion
                        DirectCast(ots, panelAcabadoEntidad).m_ide_opcion = panel_Acab.m_ide_opcion
                        DirectCast(ots, panelAcabadoEntidad).m_posicion = panel_Acab.m_posicion
                        DirectCast(ots, panelAcabadoEntidad).picAcabado.Image = panel_Acab.PictureBox1.Image
                        DirectCast(ots, panelAcabadoEntidad).lblAcabado.Text = panel_Acab.lblTextoAcabado.Text

                    Else
                        arrayList_opc_mat(0, posicion) = DirectCast(ots, panelAcabadoEntidad).m_ide_acabado
                        arrayList_opc_mat(1, posicion) = DirectCast(ots, panelAcabadoEntidad).m_tipo_acabado
                        acabados_style.Add(DirectCast(ots, panelAcabadoEntidad).m_acabado_style)
                        aux_opcion_pos = aux_opcion_pos & DirectCast(ots, panelAcabadoEntidad).m_posicion_opcion & "-"

                    End If
                    posiciones = posiciones & posicion & ":" & DirectCast(ots, panelAcabadoEntidad).m_posicion & "-"
                    ' With a single entity the description is just the finish text, with no part
                    ' label or " - " separator.
                    If EntityFinishesPanel.Controls.Count = 1 Then
                        acabados_cat = acabados_cat & DirectCast(ots, panelAcabadoEntidad).lblAcabado.Text.Trim
                    Else
                        acabados_cat = acabados_cat & DirectCast(ots, panelAcabadoEntidad).lblParte.Text.Trim & ": " & DirectCast(ots, panelAcabadoEntidad).lblAcabado.Text.Trim & " - "
                    End If

                    acabados_selecionados_CustomStyle.Add(posicion & ":" & CStr(DirectCast(ots, panelAcabadoEntidad).m_posicion))
                    ' Here the part and finish are joined with ": ", while the element branch
                    ' joins them with a space.
                    ots_CustomStyle.Add(DirectCast(ots, panelAcabadoEntidad).lblParte.Text & ": " & DirectCast(ots, panelAcabadoEntidad).lblAcabado.Text)
                    posicion = posicion + 1
                Next

                posiciones = posiciones.Trim
                acabados_cat = acabados_cat.Trim
                aux_opcion_pos = aux_opcion_pos.Trim

                If acabados_cat.EndsWith("-") Then
                    acabados_cat = acabados_cat.Substring(0, acabados_cat.Length - 1).Trim
                End If

                gg_ldElemGrupos.posiciones = posiciones
                gg_ldElemGrupos.acabados = acabados_cat

                'Extraemos los acabados Custom y Condicionado
                DL_General.recuperarCondicionados(arrayList_opc_mat, acabados_style, aux_opcion_pos, acabados_posiciones_custom, acabados_posiciones_condicionado)

                posicion = 0
                ' Every entity panel is re-evaluated here, not only those flagged
                ' m_primero_oculto. A panel of another finish type keeps its visibility unchanged.
                For Each PanelAcabadoObjeto As Control In EntityFinishesPanel.Controls

                    If DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_tipo_acabado = leerFrase(771412883) Then
                        If acabados_posiciones_custom.Contains(DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_acabado_style) Then
                            DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).Visible = True
                            DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar = True
                        Else
                            DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).Visible = False
                            DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar = False
                        End If
                    ElseIf DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_tipo_acabado = leerFrase(771432842) Then
                        If acabados_posiciones_condicionado.Contains(DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_acabado_style) Then
                            DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).Visible = True
                            DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar = True
                        Else
                            DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).Visible = False
                            DirectCast(PanelAcabadoObjeto, panelAcabadoEntidad).m_mostrar = False

                        End If
                    End If

                    posicion = posicion + 1
                Next
                'Actualizo los acabados seleccionados en la base de datos
                If gg_cnLanneRix.State = ConnectionState.Closed Then
                    gg_cnLanneRix.Open()
                End If

                Dim cm_detalle_acabados As OleDbCommand

                cm_detalle_acabados = New OleDbCommand
                cm_detalle_acabados = gg_cnLanneRix.CreateCommand

                Dim p_acabado As OleDbParameter
                p_acabado = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771413889), OleDbType.VarChar))
                p_acabado.Value = panel_Acab.lblTextoAcabado.Text

                Dim p_imagen_acabado As OleDbParameter

                imagen_opcion = Nothing
                img_opcion = panel_Acab.PictureBox1.Image


                stream_opcion = New MemoryStream
                img_opcion.Save(stream_opcion, System.Drawing.Imaging.ImageFormat.Jpeg)
                imagen_opcion = stream_opcion.ToArray()
                If imagen_opcion Is Nothing Then
                    p_imagen_acabado = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771413873), OleDbType.LongVarBinary, 0))
                    p_imagen_acabado.Value = DBNull.Value
                Else
                    p_imagen_acabado = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771413873), OleDbType.LongVarBinary, imagen_opcion.Length))
                    p_imagen_acabado.Value = imagen_opcion
                End If

                Dim p_posicion_opcion As OleDbParameter
                p_posicion_opcion = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771432866), OleDbType.Integer))
                p_posicion_opcion.Value = panel_Acab.m_ide_opcion


                Dim p_posicion As OleDbParameter
                p_posicion = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771413870), OleDbType.Integer))
                p_posicion.Value = panel_Acab.m_posicion

                Dim p_posicion_opcion_elegida As OleDbParameter
                p_posicion_opcion_elegida = cm_detalle_acabados.Parameters.Add(New OleDbParameter(leerFrase(771413867), OleDbType.Integer))
                p_posicion_opcion_elegida.Value = panel_Acab.m_posicion_opcion


                cm_detalle_acabados.CommandText = leerFrase(771413878) & panelEntityDes.m_id_linea_detalle_acabado
                cm_detalle_acabados.ExecuteNonQuery()

                ' Per-budget rows are loaded once and then filtered in memory with Select for each
                ' element inside the group.
                Dim ds_inst As New DataSet
                Dim da_inst As New OleDbDataAdapter(leerFrase(771425061) & g_id_presupuesto, gg_cnLanneRix)
                da_inst.Fill(ds_inst, leerFrase(771417891))

                Dim fich_fab As System.IO.FileInfo()
                Dim ruta_fich_fab_inst As String
                Dim directorio_fab As System.IO.DirectoryInfo

                directorio_fab = New System.IO.DirectoryInfo(gg_rutaCatalogosLanneRix)

                fich_fab = directorio_fab.GetFiles(gg_ldGrupos.codigo_fabricante & "-" & gg_ldGrupos.codigo_catalogo & ".htm")

                ' The group's base price becomes 0 when the catalog file is missing or ambiguous.
                ' Otherwise it is computed in mode 3 from the group's dimensions and reduced by
                ' soloEnteros.
                If fich_fab.Length = 0 Then
                    cadena_log_normalizada = 0
                ElseIf fich_fab.Length > 1 Then
                    cadena_log_normalizada = 0
                Else
                    ruta_fich_fab_inst = fich_fab(0).Name
                    cmd_aux = gg_cnCatalogo.CreateCommand
                    frescript = New ArrayList
                    error_op = Nothing
                    ' Dimensions pass through cambioSeparadorDec before pricing. The reference and
                    ' code come from the group, while the description comes from the edited group
                    ' element.
                    cadena_log_normalizada = DL_General.obtenerPrecio(-1, gg_ldGrupos.ref, gg_ldGrupos.res, gg_ldElemGrupos.des, 3, acabados_selecionados_CustomStyle, ots_CustomStyle, DL_General.cambioSeparadorDec(gg_ldElemGrupos.largo), DL_General.cambioSeparadorDec(gg_ldElemGrupos.fondo), DL_General.cambioSeparadorDec(gg_ldElemGrupos.alto), cmd_aux, frescript, ruta_fich_fab_inst, error_op)
                    cadena_log_normalizada = DL_General.soloEnteros(cadena_log_normalizada)

                End If

                Dim dsElementosdentro As New DataSet
                ' Loads the element rows that belong to this group in this budget. Each row is
                ' repriced below.
                Dim daElementosdentro As New OleDbDataAdapter(leerFrase(771428934) & g_id_presupuesto & leerFrase(771424326) & gg_ldGrupos.id & leerFrase(771428967), gg_cnLanneRix)
                daElementosdentro.Fill(dsElementosdentro, leerFrase(771428974))


                Dim cadena As String
                Dim style As String
                Dim clave As String
                Dim precio_acabado As String
                Dim precio_Calc As Double
                Dim precio_Calc_Aux As Double
                Dim ldr_ins_elem As DataRow
                Dim ityera_Catalogo As Integer
                Dim i As Integer
                Dim flag_precio_calculado As Boolean
                Dim ldr_condicionado As DataRow()
                Dim contador_objeto_elevador As Integer
                Dim ldr_accesorio As DataRow
                Dim ban_elem_acabado As Boolean
                Dim add_acabados As Boolean
                Dim ccBBDD As Object
                Dim flagVisibilidad As Boolean
                Dim drInfo As OleDbDataReader
                Dim ccBBDDNew As Object
                ' style, clave and cadena are seeded from fixed phrases, and they are reseeded for
                ' each element row inside the loop.
                style = leerFrase(771424332)
                clave = leerFrase(771424345)
                cadena = leerFrase(771424339)
                precio_Calc = 0
                precio_Calc_Aux = 0
                acabados_selecionados_CustomStyle = New ArrayList
                ots_CustomStyle = New ArrayList

                For Each ldr_ins_elem In dsElementosdentro.Tables(leerFrase(771428965)).Rows
                    acabados_selecionados_CustomStyle = New ArrayList
                    ots_CustomStyle = New ArrayList

                    style = leerFrase(771424332)
                    cadena = leerFrase(771424339)
                    clave = leerFrase(771424345)
                    ityera_Catalogo = 1
                    If gg_ldGrupos.cantidad > 1 Then
                        ' With a group quantity above 1, the passes per element are the row's
                        ' quantity divided by the group quantity. Assigning the Double to an
                        ' Integer rounds half to even, so 6 / 4 = 1.5 gives 2 and 5 / 2 = 2.5
                        ' gives 2.
                        ityera_Catalogo = ldr_ins_elem(leerFrase(741581183)) / gg_ldGrupos.cantidad
                    Else
                        ityera_Catalogo = ldr_ins_elem(leerFrase(771424336))
                    End If
                    flag_precio_calculado = False

                    ' Every pass reruns the accessory loop and its database updates. Only the
                    ' first pass prices the element, because flag_precio_calculado is then set.
                    For i = 0 To ityera_Catalogo - 1

                        ldr_condicionado = ds_inst.Tables(leerFrase(741580902)).Select(leerFrase(761833328) & ldr_ins_elem(leerFrase(741581154)))
                        ' Numbers the accessories within one pass. The number becomes the "n:"
                        ' prefix in the selection lists and in cadena.
                        contador_objeto_elevador = 0
                        For Each ldr_accesorio In ldr_condicionado

                            flagVisibilidad = False
                            add_acabados = False

                            ccBBDD = ldr_accesorio(leerFrase(771424344))
                            ban_elem_acabado = True
                            cmd_aux = gg_cnCatalogo.CreateCommand

                            ' Only when the extra catalog column exists, one catalog row is read
                            ' for each accessory. It gives a comparison value and a visibility
                            ' flag, and a DBNull flag counts as not visible.
                            If flagBBDDNueva = True Then  'Solo para las BB.DD nuevas Analizamos "Ocultar_medida_previa", en las viejas la variable flagBBDDNueva será siempre False
                                ccBBDDNew = leerFrase(771424297)
                                cmd_aux.CommandText = leerFrase(771424314) & ldr_accesorio(leerFrase(761832242)) & leerFrase(771424296)

                                drInfo = cmd_aux.ExecuteReader(CommandBehavior.SingleRow)
                                If drInfo.Read Then
                                    ccBBDDNew = drInfo(leerFrase(771428977))
                                    If (drInfo(leerFrase(771424269)) Is DBNull.Value) Then
                                        flagVisibilidad = False
                                    Else
                                        flagVisibilidad = CBool(drInfo(leerFrase(771424286)))
                                    End If

                                End If
                                ' The reader is closed before cmd_aux is recreated on the same
                                ' catalog connection, which cannot run another command while a
                                ' reader is open.
                                drInfo.Close()

                                If flagVisibilidad Then

                                    ' The DBNull, Nothing and IsNumeric checks come first with
                                    ' AndAlso, so CInt is never applied to a value that cannot be
                                    ' converted.
                                    If Not IsDBNull(ccBBDDNew) AndAlso ccBBDDNew IsNot Nothing AndAlso IsNumeric(ccBBDDNew) AndAlso CInt(ccBBDDNew) = CInt(ldr_accesorio(leerFrase(761833330))) Then
                                        add_acabados = True
                                    End If

                                    cm_detalle_acabados = gg_cnLanneRix.CreateCommand

                                    If add_acabados = True Then

                                        ' A matching accessory runs one update and hides its
                                        ' entity panel. Its m_primero_oculto flag stays on the
                                        ' panel object for the element branch's visibility pass.
                                        ' ban_elem_acabado = False keeps it out of clave.
                                        cm_detalle_acabados.CommandText = leerFrase(771413888) & ldr_accesorio(leerFrase(773819618))
                                        cm_detalle_acabados.ExecuteNonQuery()

                                        'Actualizo los acabado en las opciones que se muestran a la derecha
                                        For Each ots_elementoOculto As Control In EntityFinishesPanel.Controls
                                            If DirectCast(ots_elementoOculto, panelAcabadoEntidad).m_id_linea_detalle_acabado = ldr_accesorio(leerFrase(770983005)) Then
                                                DirectCast(ots_elementoOculto, panelAcabadoEntidad).m_primero_oculto = True
                                                DirectCast(ots_elementoOculto, panelAcabadoEntidad).Visible = False
                                                DirectCast(ots_elementoOculto, panelAcabadoEntidad).m_mostrar = False
                                                Exit For
                                            End If
                                        Next
                                        ban_elem_acabado = False
                                    Else
                                        ' If nothing matches, the panel with the same
                                        ' detail-finish id is shown or hidden according to its
                                        ' m_mostrar, and the matching update runs. The search
                                        ' stops at the first match.
                                        For Each ots_elementoVisible As Control In EntityFinishesPanel.Controls
                                            If DirectCast(ots_elementoVisible, panelAcabadoEntidad).m_id_linea_detalle_acabado = ldr_accesorio(leerFrase(776854309)) Then
                                                If DirectCast(ots_elementoVisible, panelAcabadoEntidad).m_mostrar = True Then
                                                    DirectCast(ots_elementoVisible, panelAcabadoEntidad).m_primero_oculto = False
                                                    DirectCast(ots_elementoVisible, panelAcabadoEntidad).Visible = True
                                                    cm_detalle_acabados.CommandText = leerFrase(771413873) & ldr_accesorio(leerFrase(776854309))
                                                    cm_detalle_acabados.ExecuteNonQuery()
                                                    ban_elem_acabado = True
                                                Else
                                                    DirectCast(ots_elementoVisible, panelAcabadoEntidad).Visible = False
                                                    cm_detalle_acabados.CommandText = leerFrase(771413914) & ldr_accesorio(leerFrase(776854309))
                                                    cm_detalle_acabados.ExecuteNonQuery()
                                                    ban_elem_acabado = False

                                                End If

                                                Exit For
                                            End If
                                        Next
                                    End If
                                Else
                                    ' With the visibility flag off, the same show-or-hide rule
                                    ' applies, using a different pair of update texts.
                                    For Each ots_elementoVisible As Control In EntityFinishesPanel.Controls
                                        If DirectCast(ots_elementoVisible, panelAcabadoEntidad).m_id_linea_detalle_acabado = ldr_accesorio(leerFrase(776854214)) Then
                                            If DirectCast(ots_elementoVisible, panelAcabadoEntidad).m_mostrar = True Then
                                                DirectCast(ots_elementoVisible, panelAcabadoEntidad).m_primero_oculto = False
                                                DirectCast(ots_elementoVisible, panelAcabadoEntidad).Visible = True
                                                cm_detalle_acabados.CommandText = leerFrase(771412820) & ldr_accesorio(leerFrase(776854214))
                                                cm_detalle_acabados.ExecuteNonQuery()
                                                ban_elem_acabado = True
                                            Else
                                                DirectCast(ots_elementoVisible, panelAcabadoEntidad).Visible = False
                                                cm_detalle_acabados.CommandText = leerFrase(771412798) & ldr_accesorio(leerFrase(776854214))
                                                cm_detalle_acabados.ExecuteNonQuery()
                                                ban_elem_acabado = False

                                            End If

                                            Exit For
                                        End If
                                    Next

                                End If

                                ' In the new-database path, clave gains a part only for
                                ' accessories still flagged as included, and style entries are
                                ' separated by "|".
                                acabados_selecionados_CustomStyle.Add(contador_objeto_elevador & ":" & ldr_accesorio(leerFrase(741581219)))
                                ots_CustomStyle.Add(ldr_accesorio(leerFrase(741580916)) & ":" & ldr_accesorio(leerFrase(741580911)))
                                If ban_elem_acabado = True Then
                                    clave &= ldr_accesorio(leerFrase(772023333)) & ":" & ldr_accesorio(leerFrase(770983014)) & ": "
                                End If
                                style &= ldr_accesorio(leerFrase(776854346)) & "|"
                                cadena &= contador_objeto_elevador & " " & ldr_accesorio(leerFrase(771407325)) & leerFrase(771416842)
                                contador_objeto_elevador = contador_objeto_elevador + 1
                            Else
                                ' In the old-database path, every accessory goes into clave, and
                                ' style entries are separated by "-".
                                acabados_selecionados_CustomStyle.Add(contador_objeto_elevador & leerFrase(741581138) & ldr_accesorio(leerFrase(741581108)))
                                ots_CustomStyle.Add(ldr_accesorio(leerFrase(772023333)) & ":" & ldr_accesorio(leerFrase(770983014)))
                                clave &= ldr_accesorio(leerFrase(741580806)) & leerFrase(741580807) & ldr_accesorio(leerFrase(741580831)) & leerFrase(741581145)
                                style &= ldr_accesorio(leerFrase(741580862)) & "-"
                                cadena &= contador_objeto_elevador & ": " & ldr_accesorio(leerFrase(741581252)) & "|"
                                contador_objeto_elevador = contador_objeto_elevador + 1
                            End If

                        Next

                        ' Each element row is priced once, in mode 2, from its own columns and the
                        ' accessory lists of the first pass. A missing or ambiguous catalog file
                        ' prices it at 0.
                        If flag_precio_calculado = False Then

                            precio_acabado = ldr_ins_elem(leerFrase(816191897))
                            If fich_fab.Length = 0 Then
                                precio_Calc = 0
                            ElseIf fich_fab.Length > 1 Then
                                precio_Calc = 0
                            Else
                                ruta_fich_fab_inst = fich_fab(0).Name
                                cmd_aux = gg_cnCatalogo.CreateCommand
                                frescript = New ArrayList
                                error_op = Nothing
                                precio_Calc = DL_General.obtenerPrecio(-1, ldr_ins_elem(leerFrase(761842018)), precio_acabado, ldr_ins_elem(leerFrase(741580911)), 2, acabados_selecionados_CustomStyle, ots_CustomStyle, DL_General.cambioSeparadorDec(ldr_ins_elem(leerFrase(767465042))), DL_General.cambioSeparadorDec(ldr_ins_elem(leerFrase(771415125))), DL_General.cambioSeparadorDec(ldr_ins_elem(leerFrase(809332151))), cmd_aux, frescript, ruta_fich_fab_inst, error_op)
                            End If

                            ' The group total collects unit price times passes. A unit price of
                            ' 120 over 2 passes adds 240.
                            precio_Calc_Aux = precio_Calc_Aux + (precio_Calc * ityera_Catalogo)
                            clave = clave.Trim
                            ' Colons in clave are swapped for a fixed phrase, and a trailing "-"
                            ' is then cut off.
                            clave = clave.Replace(":", leerFrase(761840517))
                            If clave.EndsWith("-") Then
                                clave = clave.Substring(0, clave.Length - 1).Trim
                            End If
                            ' Writes the element's finish price, unit price, the two quantity
                            ' products, style, and the quote-escaped clave and cadena, keyed by a
                            ' column of the element row.
                            cm_detalle_acabados.CommandText = leerFrase(806033705) & precio_acabado & leerFrase(806032697) & precio_Calc & leerFrase(806058298) & precio_Calc & leerFrase(806059321) & precio_Calc * ldr_ins_elem(leerFrase(741581183)) & leerFrase(741580840) & precio_Calc * ldr_ins_elem(leerFrase(741581198)) & leerFrase(741580849) & style.Trim & leerFrase(806059329) & clave.Replace("'", "''") & leerFrase(806058313) & cadena.Trim.Replace("'", "''") & leerFrase(806058312) & ldr_ins_elem(leerFrase(809364157))
                            cm_detalle_acabados.ExecuteNonQuery()

                            ' The on-screen labels and fields change only for the row the user is
                            ' editing, matched by its id.
                            If ldr_ins_elem(leerFrase(761833330)) = gg_ldElemGrupos.id Then

                                gg_ldElemGrupos.lbPrecio.Text = precio_acabado
                                gg_ldElemGrupos.lbDescuento.Text = precio_Calc
                                gg_ldElemGrupos.lbcantidad.Text = precio_Calc * ldr_ins_elem(leerFrase(771424336))
                                gg_ldElemGrupos.lbimporte.Text = precio_Calc * ldr_ins_elem(leerFrase(741581183))
                                gg_ldElemGrupos.precio = precio_Calc
                                gg_ldElemGrupos.punto = precio_Calc
                                gg_ldElemGrupos.importe = precio_Calc * ldr_ins_elem(leerFrase(521750642))
                                gg_ldElemGrupos.importe_neto = precio_Calc * ldr_ins_elem(leerFrase(521751111))
                                gg_ldElemGrupos.style = style.Trim

                            End If
                            flag_precio_calculado = True
                            ' The lists, cadena and clave are reset after pricing; style is not.
                            acabados_selecionados_CustomStyle = New ArrayList
                            ots_CustomStyle = New ArrayList
                            cadena = leerFrase(761843477)
                            clave = leerFrase(767465046)
                        End If

                    Next ' Bucle de elevador
                Next

                ' cadena_log_normalizada still holds the group's base price from the catalog
                ' lookup, or 0, and here it is combined with the rounded accessory total.
                cadena_log_normalizada = cadena_log_normalizada + DL_General.soloEnteros(precio_Calc_Aux)

                cadena_log_normalizada = DL_General.soloEnteros(cadena_log_normalizada)


                gg_ldGrupos.precio = CDbl(cadena_log_normalizada)
                gg_ldGrupos.importe = CDbl(cadena_log_normalizada)

                gg_ldGrupos.importe_especial = 0
                gg_ldGrupos.incremento_especial_moneda = 0

                gg_ldGrupos.importe_neto = CDbl(cadena_log_normalizada)
                gg_ldGrupos.lbPrecio.Text = cadena_log_normalizada
                ' Both labels show the group price times the group quantity. CDbl throws on
                ' non-numeric text, which skips the database update.
                gg_ldGrupos.lbDescuento.Text = CDbl(cadena_log_normalizada) * gg_ldGrupos.cantidad
                gg_ldGrupos.lbcantidad.Text = CDbl(cadena_log_normalizada) * gg_ldGrupos.cantidad
                ' Resets the group's discount columns and writes the new price to every price
                ' column. The incremented price and the price amount take price times quantity, so
                ' 390 × 2 gives 780.
                CurrentCommand = New OleDbCommand("UPDATE FabGrupos SET precio='" & cadena_log_normalizada & "',costo='" & cadena_log_normalizada & "',PVP='" & cadena_log_normalizada & "',[Importe Punto]='" & cadena_log_normalizada & "',Coste='" & cadena_log_normalizada & "',Importe='" & cadena_log_normalizada & "',t_descuento='0',porcentaje_dcto='0',[Importe Neto] ='" & cadena_log_normalizada & "',pvp_con_incremento='" & CDbl(cadena_log_normalizada) * gg_ldGrupos.cantidad & "',precio_importe='" & CDbl(cadena_log_normalizada) * gg_ldGrupos.cantidad & "' WHERE Presupuesto=" & g_id_presupuesto & " AND Id_FabElementosGrupos=" & gg_ldGrupos.id, gg_cnLanneRix)
                CurrentCommand.ExecuteNonQuery()


                gg_ldGrupos.lbPunto.Text = cadena_log_normalizada

                gg_ldGrupos.punto = CDbl(cadena_log_normalizada)

            End If

            ' Runs after either branch, or when neither line is set. Totals are recalculated, and
            ' the shared lines dataset is replaced by a fresh fill, so it reflects the updates
            ' just executed.
            LoadBudgetTotals(False)
            gg_dsLineasDetalle = New DataSet
            gg_ad = New OleDbDataAdapter(leerFrase(767466951) & g_id_presupuesto & leerFrase(806034713), gg_cnLanneRix)
            gg_ad.Fill(gg_dsLineasDetalle, leerFrase(767466952))

        Catch ex As Exception
            ' Any exception ends the handler and is only logged. Updates already executed stay in
            ' the database because no transaction wraps them.
            DL_General.escribirFicheroLog("Errores durante la ejecución de " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try

    End Sub

#End Region



End Class
End Namespace
