Imports DataLayer.DL_General

Namespace nspaceLannerix
Partial Public Class frmElementoGrupoCatalogo
    Inherits Form

    ''' <summary>
    ''' Fills p_ucPanelInfoGrupo for the finish line in p_fila. It loads the ficha rows with that
    ''' id_linea_detalle_acabado. For each one it reads the quote's lin_pres lines with the same
    ''' supplier reference and adds one PanelAcabadoSel per line to flPanelMueble. It then adds
    ''' ListViewItems to LstPiezas, whose Tag holds further panels that are built but not placed on
    ''' the form. The shared adapter gg_ad is replaced before every query.
    ''' </summary>
    Sub recuperarAcabadosGrupo(p_fila As DataRow, p_ucPanelInfoGrupo As ucPanelInfoGrupo)
        Dim l_ds As New DataSet()
        Dim l_descripcion As String
        Dim l_imagen As Bitmap
        Dim l_indice As Integer = 0
        ' Unlike l_indice, which restarts at zero for each ficha row, this counter runs across the
        ' whole call, so every panel in flPanelMueble gets a distinct m_indice_mueble.
        Dim l_indice_mueble As Integer = 0
        Dim l_stream As System.IO.MemoryStream

        Dim l_ps As PanelAcabadoSel
        Dim l_ref As String
        Dim l_ref_miniatura As Boolean = False
        Dim l_nivel As Integer = 0

        Dim l_foto As Byte()
        Dim l_grafico As String
        Dim l_ht As Hashtable

        Dim l_num_notas As Integer
        Dim listaAgrupadosModelosAcabados As ArrayList

        Dim dr_mueble As DataRow()

        Dim numFilas As ArrayList
        Dim auxAgrupadosAcabados As ArrayList

        Dim i As Integer

        Try
            ' Clearing first means that calling the method again replaces the panels rather than
            ' adding more after them.
            p_ucPanelInfoGrupo.flPanelMueble.Controls.Clear()
            p_ucPanelInfoGrupo.flPanelMueble.Refresh()
            ' Todas las refencias de un mismo elemento
            gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM lin_pres WHERE ide_presupuesto=" & CStr(g_id_Presupuesto), gg_cnLanneRix)
            gg_ad.Fill(l_ds, "lin_pres")

            gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM ficha WHERE id_linea_detalle_acabado=?", gg_cnLanneRix)
            ' OleDb binds "?" placeholders by position, so only the order of AddWithValue calls
            ' matters, not the parameter name.
            gg_ad.SelectCommand.Parameters.AddWithValue("@id_linea_detalle_acabado", p_fila("id_linea_detalle_acabado"))
            gg_ad.Fill(l_ds, "ficha")
            ' Both collections are created once, outside the ficha loop, so what they collect
            ' carries over from one ficha row to the next.
            listaAgrupadosModelosAcabados = New ArrayList
            l_ht = New Hashtable

            For Each fila As DataRow In l_ds.Tables("ficha").Rows()
                gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM lin_pres WHERE ide_presupuesto=" & CStr(g_id_Presupuesto) & " AND ref_prov=?", gg_cnLanneRix)
                gg_ad.SelectCommand.Parameters.AddWithValue("@ref_prov", fila("Referencia_Pro"))
                l_ds.Tables("lin_pres").Clear()
                gg_ad.Fill(l_ds, "lin_pres")

                l_indice = 0
                l_ref_miniatura = False
                numFilas = New ArrayList
                For i = 0 To l_ds.Tables("lin_pres").Rows.Count - 1
                    Dim filaModeloAcabadoAgrupado As DataRow = l_ds.Tables("lin_pres").Rows(i)
                    ' A furniture description already shown, for this ficha row or an earlier one,
                    ' is skipped. Each Des_Mueble therefore gives at most one panel per call.
                    If listaAgrupadosModelosAcabados.Contains(filaModeloAcabadoAgrupado("Des_Mueble")) Then Continue For
                    ' Single quotes are doubled so that a description such as O'Neil stays one
                    ' string literal inside the DataTable.Select filter.
                    Dim dr_mueble_agrupado As DataRow() = CatalogData.Tables("categoria").Select("CatDescripcion0_ = '" & filaModeloAcabadoAgrupado("Des_Mueble").ToString().Replace("'", "''") & "'")
                    If dr_mueble_agrupado.Length > 0 Then
                        ' l_ht maps a category Nombre to its ide_acabado values joined with "|".
                        ' For example, finishes 12 then 15 under one name give "12|15".
                        If (l_ht.ContainsKey(dr_mueble_agrupado(0)("Nombre"))) Then
                            l_ht(dr_mueble_agrupado(0)("Nombre")) = l_ht(dr_mueble_agrupado(0)("Nombre")) & "|" & filaModeloAcabadoAgrupado("ide_acabado")
                        Else
                            l_ht.Add(dr_mueble_agrupado(0)("Nombre"), filaModeloAcabadoAgrupado("ide_acabado"))
                        End If
                    End If


                    ' When descomprimir returns Nothing, the raw pfoto bytes are used as the image
                    ' instead.
                    l_foto = descomprimir(filaModeloAcabadoAgrupado("imagen"))
                    If l_foto Is Nothing Then
                        l_foto = filaModeloAcabadoAgrupado("pfoto")
                    End If

                    ' The stream is left open because a Bitmap built from a stream needs that
                    ' stream for the Bitmap's whole lifetime.
                    l_stream = New System.IO.MemoryStream(l_foto)
                    l_imagen = New Bitmap(l_stream)

                    l_descripcion = filaModeloAcabadoAgrupado("desc_acabado")
                    l_grafico = filaModeloAcabadoAgrupado("grsuplem")

                    l_ref = l_grafico.Trim() & " * " & l_descripcion.Trim()

                    l_ps = New PanelAcabadoSel()
                    ' Reference, sizes and price come from the ficha row. The finish fields below
                    ' come from the lin_pres row.
                    l_ps.m_ref = fila("Referencia_Pro")
                    l_ps.m_ref_aux = fila("ref_prov")
                    l_ps.m_res = fila("res1")
                    l_ps.m_res_orig = fila("res2")
                    l_ps.m_alto = fila("alto")
                    l_ps.m_ancho = fila("ancho")
                    l_ps.m_fondo = fila("fondo")
                    l_ps.m_id_linea_detalle_acabado = filaModeloAcabadoAgrupado("id_linea_detalle_acabado")
                    l_ps.m_indice = l_indice


                    l_ps.picAcabado.Image = l_imagen
                    l_ps.lblParte.Text = l_grafico
                    l_ps.lblAcabado.Text = l_descripcion

                    l_ps.m_ide_acabado = filaModeloAcabadoAgrupado("ide_acabado")
                    l_ps.m_tipo_acabado = filaModeloAcabadoAgrupado("tipo_acabado")
                    l_ps.m_posicion = filaModeloAcabadoAgrupado("posicion")
                    l_ps.m_ide_opcion = filaModeloAcabadoAgrupado("ide_opcion")
                    l_ps.m_posicion_opcion = filaModeloAcabadoAgrupado("posicion_opcion")
                    l_ps.m_acabado_style = filaModeloAcabadoAgrupado("styleAcabado")
                    l_ps.m_indice_mueble = l_indice_mueble


                    l_ps.m_precio = fila("pvp")
                    l_ps.m_mostrar = filaModeloAcabadoAgrupado("lin_pres")

                    l_ps.BackColor = Color.White
                    ' A click on the finish picture is handled by LoadAcabadoOptions.
                    AddHandler l_ps.picAcabado.Click, AddressOf LoadAcabadoOptions

                    p_ucPanelInfoGrupo.flPanelMueble.Controls.Add(l_ps)
                    l_indice += 1
                    l_indice_mueble += 1

                    listaAgrupadosModelosAcabados.Add(filaModeloAcabadoAgrupado("Des_Mueble"))
                Next

                ' For each category holding more than one finish id, the panel for the first id is
                ' relabelled with the category name and given m_partes_agrupadas. Panels for the
                ' remaining ids get m_mostrar = False. Because l_ht is shared, this pass runs
                ' again after every ficha row over everything gathered so far.
                Dim enumerator = l_ht.GetEnumerator()
                While enumerator.MoveNext()
                    Dim KeyValue As DictionaryEntry = enumerator.Current
                    Dim listaAcabados As String() = CStr(KeyValue.Value).Split("|"c)
                    If listaAcabados.Length > 1 Then
                        For index As Integer = 0 To listaAcabados.Length - 1
                            For Each panel As PanelAcabadoSel In p_ucPanelInfoGrupo.flPanelMueble.Controls
                                ' Exit For stops at the first panel whose m_ide_acabado matches.
                                ' Any later panel with the same id is left untouched.
                                If (listaAcabados(index) = panel.m_ide_acabado) Then
                                    If index = 0 Then
                                        panel.lblParte.Text = KeyValue.Key
                                        panel.m_partes_agrupadas = New Hashtable()
                                        panel.m_partes_agrupadas.Add(KeyValue.Key, KeyValue.Value)
                                        Exit For
                                    Else
                                        panel.m_mostrar = False
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    End If
                End While

                ' Emptying lin_pres here lets the next ficha row's Fill start from no rows.
                If l_ds.Tables.IndexOf("lin_pres") <> -1 Then
                    l_ds.Tables("lin_pres").Clear()
                End If

            Next

            ' Se añaden los Grupos
            If l_ds.Tables.IndexOf("ficha") <> -1 Then
                l_ds.Tables("lin_pres").Clear()
            End If

            l_num_notas = 0

            dr_mueble = l_ds.Tables("acabado").Select("isnull(ncaracteristicas,0)<>0 AND desc_acabado like '%" & p_fila("desc_acabado"))

            ' If the Select finds no row, indexing element 0 throws and the catch logs it, so no
            ' LstPiezas items are added.
            l_num_notas = dr_mueble(0)("ncaracteristicas")

            For Each drFichaGrupo As DataRow In l_ds.Tables("ficha").Rows

                gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM lin_pres WHERE ide_presupuesto=" & CStr(g_id_Presupuesto) & " AND ref_prov=?", gg_cnLanneRix)
                gg_ad.SelectCommand.Parameters.AddWithValue("@ref_prov", drFichaGrupo("Referencia_Pro"))
                ' This Fill has no Clear before it. The table is emptied at the end of each ficha
                ' iteration, so it holds only this reference's lines.
                gg_ad.Fill(l_ds, "lin_pres")
                l_nivel = 0

                If l_num_notas > 1 Then
                    ' The level count is divided by the number of notes. For example, nivel 6 with
                    ' 3 notes gives 6/3 - 1 = 1, so the loop runs twice. CInt rounds halves to
                    ' even, so nivel 5 with 2 notes gives CInt(1.5) = 2.
                    l_nivel = CInt(drFichaGrupo("nivel") / l_num_notas - 1)
                Else
                    ' With 0 or 1 notes the raw level is used: nivel 1 gives 0, one pass. nivel 0
                    ' gives -1, so the loop below does not run and the piece gets no list item.
                    l_nivel = CInt(drFichaGrupo("nivel") - 1)
                End If


                ' Each pass builds a fresh panel list and its own ListViewItem, so a piece shows
                ' once per level in LstPiezas.
                For nivel As Integer = 0 To l_nivel
                    l_indice = 0
                    auxAgrupadosAcabados = New ArrayList
                    ' A reference with no lin_pres lines still gets one placeholder panel, marked
                    ' "(SIN ACABADO)" with zero ids, hidden and with m_mostrar False.
                    If l_ds.Tables("lin_pres").Rows.Count = 0 Then
                        l_ps = New PanelAcabadoSel()

                        l_ps.m_ref = drFichaGrupo("ref")
                        l_ps.m_ref_aux = drFichaGrupo("ref_prov")
                        l_ps.m_res = drFichaGrupo("res1")
                        l_ps.m_res_orig = drFichaGrupo("res2")
                        l_ps.m_alto = drFichaGrupo("Alto")
                        l_ps.m_ancho = drFichaGrupo("Ancho")
                        l_ps.m_fondo = drFichaGrupo("Fondo")
                        l_ps.m_id_linea_detalle_acabado = 0
                        l_ps.m_indice = l_indice


                        l_ps.lblParte.Text = "(SIN ACABADO)"
                        l_ps.lblAcabado.Text = "1"

                        l_ps.m_ide_acabado = 0
                        l_ps.m_tipo_acabado = "1"
                        l_ps.m_posicion = 0
                        l_ps.m_ide_opcion = 0
                        l_ps.m_posicion_opcion = 0
                        l_ps.m_acabado_style = "N"

                        l_ps.m_alto = drFichaGrupo("Alto")
                        l_ps.m_ancho = drFichaGrupo("Ancho")
                        l_ps.m_fondo = drFichaGrupo("Fondo")

                        l_ps.m_precio = drFichaGrupo("pvp")
                        l_ps.m_cantidad = drFichaGrupo("cantidad")

                        l_foto = descomprimir(drFichaGrupo("imagen"))

                        If l_foto Is Nothing Then
                            l_foto = drFichaGrupo("pfoto")
                        End If

                        l_stream = New System.IO.MemoryStream(l_foto)
                        l_imagen = New Bitmap(l_stream)

                        ' m_imagen_parte holds the ficha row's picture. The placeholder has no
                        ' finish picture set on picAcabado.
                        l_ps.m_imagen_parte = l_imagen

                        l_ps.BackColor = Color.White
                        AddHandler l_ps.picAcabado.Click, AddressOf LoadAcabadoOptions
                        l_ps.Visible = False

                        l_ps.m_mostrar = False


                        auxAgrupadosAcabados.Add(l_ps)

                    Else

                        ' One panel is built per lin_pres line of this reference, numbered 0, 1, 2
                        ' through l_indice within this level.
                        For Each dr_grupo As DataRow In l_ds.Tables("lin_pres").Rows
                            l_foto = descomprimir(dr_grupo("imagen"))
                            If l_foto Is Nothing Then
                                l_foto = dr_grupo("pfoto")
                            End If

                            l_stream = New System.IO.MemoryStream(l_foto)
                            l_imagen = New Bitmap(l_stream)

                            l_descripcion = dr_grupo("desc_acabado")
                            l_grafico = dr_grupo("grsuplem")

                            l_ref = l_grafico.Trim() & " * " & l_descripcion.Trim()

                            l_ps = New PanelAcabadoSel()

                            l_ps.m_ref = drFichaGrupo("Referencia_Pro")
                            l_ps.m_ref_aux = drFichaGrupo("ref_prov")
                            l_ps.m_res = drFichaGrupo("res1")
                            l_ps.m_res_orig = drFichaGrupo("res2")
                            l_ps.m_alto = drFichaGrupo("alto")
                            l_ps.m_ancho = drFichaGrupo("ancho")
                            l_ps.m_fondo = drFichaGrupo("fondo")
                            l_ps.m_id_linea_detalle_acabado = dr_grupo("id_linea_detalle_acabado")
                            l_ps.m_indice = l_indice

                            ' picAcabado shows the finish image of the lin_pres line, while
                            ' m_imagen_parte, set below, holds the piece image decoded from the
                            ' ficha row.
                            l_ps.picAcabado.Image = l_imagen
                            l_ps.lblParte.Text = l_grafico
                            l_ps.lblAcabado.Text = l_descripcion

                            l_ps.m_ide_acabado = dr_grupo("ide_acabado")
                            l_ps.m_tipo_acabado = dr_grupo("tipo_acabado")
                            l_ps.m_posicion = dr_grupo("posicion")
                            l_ps.m_ide_opcion = dr_grupo("ide_opcion")
                            l_ps.m_posicion_opcion = dr_grupo("posicion_opcion")
                            l_ps.m_acabado_style = dr_grupo("styleAcabado")
                            l_ps.m_alto = drFichaGrupo("Alto")
                            l_ps.m_ancho = drFichaGrupo("Ancho")
                            l_ps.m_fondo = drFichaGrupo("Fondo")
                            l_ps.m_precio = drFichaGrupo("pvp")
                            l_ps.m_cantidad = drFichaGrupo("cantidad")


                            l_foto = descomprimir(drFichaGrupo("imagen"))
                            If l_foto Is Nothing Then
                                l_foto = drFichaGrupo("pfoto")
                            End If

                            l_stream = New System.IO.MemoryStream(l_foto)
                            l_imagen = New Bitmap(l_stream)

                            l_ps.m_imagen_parte = l_imagen
                            l_ps.BackColor = Color.White
                            AddHandler l_ps.picAcabado.Click, AddressOf LoadAcabadoOptions

                            ' m_mostrar follows the lin_pres flag of the line: a false flag keeps
                            ' the panel hidden from display.
                            If Not dr_grupo("lin_pres") Then
                                l_ps.m_mostrar = False
                            Else
                                l_ps.m_mostrar = True
                            End If

                            auxAgrupadosAcabados.Add(l_ps)

                            l_indice += 1
                        Next
                    End If
                    ' The item's Name is the ficha row's ide_acabado. Its Tag carries the panels
                    ' built for this level, for use when the item is chosen.
                    Dim nuevoListViewItem As New ListViewItem()
                    nuevoListViewItem.Name = drFichaGrupo("ide_acabado")
                    nuevoListViewItem.Text = drFichaGrupo("grsuplem") & " - " & drFichaGrupo("desc_acabado") & ""
                    nuevoListViewItem.Tag = auxAgrupadosAcabados
                    nuevoListViewItem.SubItems.Add(drFichaGrupo("Nombre_Elemento"))
                    p_ucPanelInfoGrupo.LstPiezas.Items.Add(nuevoListViewItem)
                Next

                If l_ds.Tables.IndexOf("lin_pres") <> -1 Then
                    l_ds.Tables("lin_pres").Clear()
                End If

            Next

        Catch ex As Exception
            ' Any failure is only logged. Panels and list items added before the failure stay on
            ' the form.
            escribirFicheroLog("Error(recuperarAcabadosGrupo): " & ex.TargetSite.Name & " - " & ex.ToString())
        End Try
    End Sub

End Class
End Namespace
