' Builds the finish-selection panels for one catalog group. The group's breakdown rows are read
' from the catalog database, and for each row and each unit of its quantity, FillPartRows expands
' the element's options into a scratch table, with one PanelAcabadoSel created per scratch row.
' Descriptions, option ids and images come from the in-memory catalog tables items,
' opciones_despiece, imagenes_despiece and diseños_tipo. Each unit's panels get hiding flags, go
' into the info panel's flow layout, and are then grouped by design reference so one visible panel
' can stand for several elements. After a row's units, AddPartPanels receives whether every part
' had a single option.
Imports System.Data.OleDb
Imports System.IO

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form


    Public Sub recuperarAcabadosGrupo(ByVal p_ds As DataSet, ByVal p_fila As DataRow, ByVal p_ucPanelInfoGrupo As ucPanelInfoGrupo)
        Dim str_descripcion_grupo As String = ""
        Dim des_ref_resol As String = ""
        Dim imaBitmap As Bitmap = Nothing
        Dim id_das As Integer = 0
        Dim cantidad_resol = 0
        Try

            PendingPanels = New ArrayList

            ' Scratch table reused for every unit; its columns must match the ones FillPartRows
            ' writes into.
            Dim dt_acabados_aux As New DataTable("da_acabados_aux")
            dt_acabados_aux.Columns.Add(New DataColumn("desc_elemento", Type.GetType("System.String")))
            dt_acabados_aux.Columns.Add(New DataColumn("des_res_orig", Type.GetType("System.String")))
            dt_acabados_aux.Columns.Add(New DataColumn("res_orig", Type.GetType("System.Boolean")))
            dt_acabados_aux.Columns.Add(New DataColumn("ide_elemento", Type.GetType("System.Int32")))
            dt_acabados_aux.Columns.Add(New DataColumn("indice", Type.GetType("System.Int32")))
            dt_acabados_aux.Columns.Add(New DataColumn("muestra_resolucion", Type.GetType("System.Int32")))


            Dim ds_despiece As New DataSet
            ' Both collections live across all rows and units of the group, so duplicate hiding
            ' and design grouping span the whole group, not just one unit.
            Dim lista_descripcion As New ArrayList
            Dim lista_id_elemento As New Hashtable
            ' OleDb binds the ? placeholder by position, so the parameter name added below does
            ' not matter, only its order.
            Dim data_des_pie As OleDbDataAdapter = New OleDb.OleDbDataAdapter("select * from detalle_despiece where ide_grupo = ?;", AppGlobals.AppData.gg_cnCatalogo)
            data_des_pie.SelectCommand.Parameters.AddWithValue("@ide_grupo", p_fila.Item("ide_grupo"))
            data_des_pie.Fill(ds_despiece, "detalle_despiece")
            p_ucPanelInfoGrupo.tabla_despiece = ds_despiece.Tables("detalle_despiece")
            For Each r As DataRow In ds_despiece.Tables("detalle_despiece").Rows
                ' Each unit of the quantity produces a full set of part panels; a quantity of zero
                ' adds no panels for this row.
                Dim num_muebles_const_al As Integer = r("cantidad")
                ' Collects one flag per part per unit: True for single-option parts, False for
                ' multi-option ones; parts with no items add nothing.
                Dim lista_resoluciones_valor As New ArrayList

                For c As Integer = 0 To num_muebles_const_al - 1
                    Dim seleccion_creada As Boolean = False


                    ' Cleared before refilling so each unit sees only its own element's option
                    ' rows.
                    dt_acabados_aux.Rows.Clear()
                    FillPartRows(r.Item("ide_elemento"), dt_acabados_aux)

                    Dim m_impres_Codes(,) As String = Nothing
                    Dim lista_estilos_aux As New ArrayList

                    Dim fun_imagen_descomprimido As Byte()

                    Dim des_res_orig As String
                    ' Filter string passed to recuperarCondicionados; each part appends its option
                    ' position and a bar, so positions 2 and 5 give 'HTB'2|5|.
                    Dim des_resolucion_aux As String = "'HTB'"
                    id_das = 0
                    Dim pa As New ArrayList
                    For m As Integer = 0 To dt_acabados_aux.Rows.Count - 1
                        Dim f As DataRow = dt_acabados_aux.Rows(m)
                        ' With grouping on, element ids sharing a design reference are collected
                        ' under that reference for merging into one panel later.
                        If UseGrouping = True Then
                            Dim rows_ref_resol() As DataRow = _catalogDataSet.Tables("diseños_tipo").Select("ide_diseño = " & f("des_res_orig"))
                            If rows_ref_resol.Length > 0 Then
                                If lista_id_elemento.ContainsKey(rows_ref_resol(0)("referencia_diseno")) Then
                                    ' Appends with a bar separator, so elements 12 and 15 under
                                    ' one reference end up stored as "12|15".
                                    lista_id_elemento(rows_ref_resol(0)("referencia_diseno")) = lista_id_elemento(rows_ref_resol(0)("referencia_diseno")) & "|" & f("ide_elemento")
                                Else
                                    lista_id_elemento.Add(rows_ref_resol(0)("referencia_diseno"), f("ide_elemento"))
                                End If
                            End If
                        End If

                        Dim des_resolucion As Integer = 0
                        Dim pos_opcion As Integer = 0
                        Dim parte_una_medida As Boolean = False
                        ' Child items ordered by columna_pintado. Exactly one means the part has a
                        ' single option, read from opciones_despiece. More than one means the
                        ' first item's image supplies the picture, description and option id.
                        Dim pmed = _catalogDataSet.Tables("items").Select("ide_padre = " & f("ide_elemento"), "columna_pintado asc")
                        If pmed.Length = 1 Then
                            parte_una_medida = True
                            lista_resoluciones_valor.Add(True)

                            Dim rowsOpci = _catalogDataSet.Tables("opciones_despiece").Select("ide_item = " & pmed(0)("ide_item"))

                            If rowsOpci.Length > 0 Then
                                str_descripcion_grupo = rowsOpci(0)("desc_opcion")
                                des_resolucion = rowsOpci(0)("ide_op_despiece")
                                pos_opcion = rowsOpci(0)("pos_opcion")
                            End If
                        ElseIf pmed.Length > 1 Then

                            lista_resoluciones_valor.Add(False)

                            Dim imagen_asociada() As DataRow = _catalogDataSet.Tables("imagenes_despiece").Select("ide_imagenes = " & pmed(0)("ide_imagenes"))
                            If imagen_asociada.Length > 0 Then
                                ' When descomprimir returns Nothing, the stored bytes are used as
                                ' the image data unchanged.
                                fun_imagen_descomprimido = descomprimir(imagen_asociada(0)("imagen"))
                                If fun_imagen_descomprimido Is Nothing Then
                                    fun_imagen_descomprimido = imagen_asociada(0)("imagen")
                                End If
                                Dim im_co As New MemoryStream(fun_imagen_descomprimido)
                                imaBitmap = New Bitmap(im_co)

                                str_descripcion_grupo = imagen_asociada(0)("desc_imagen")
                                des_resolucion = imagen_asociada(0)("ide_pre_despiece")
                                pos_opcion = imagen_asociada(0)("pos_pregunta")
                            End If

                        End If
                        des_ref_resol = f("desc_elemento")
                        des_res_orig = des_ref_resol.Trim + " - " + str_descripcion_grupo.Trim

                        Dim pa_preaca As New PanelAcabadoSel
                        pa_preaca.m_ref = r.Item("referencia_grupo")
                        pa_preaca.m_res = r.Item("ide_resolucion")
                        pa_preaca.m_res_orig = r.Item("descripcion_resolucion")
                        ' m_indice is the part's position within this unit, while m_indice_mueble
                        ' takes the group-wide running count, so two rows with three parts each
                        ' give 0 to 5.
                        pa_preaca.m_indice = m
                        pa_preaca.m_cantidad = num_muebles_const_al

                        pa_preaca.picAcabado.Image = imaBitmap

                        pa_preaca.lblParte.Text = des_ref_resol

                        pa_preaca.lblAcabado.Text = str_descripcion_grupo

                        pa_preaca.m_ide_acabado = f("ide_elemento")
                        pa_preaca.m_tipo_acabado = f("res_orig")
                        pa_preaca.m_posicion = 0
                        pa_preaca.m_ide_opcion = des_resolucion
                        pa_preaca.m_posicion_opcion = pos_opcion
                        pa_preaca.m_acabado_style = f("res_orig") & f("desc_elemento")

                        pa_preaca.m_indice_mueble = cantidad_resol

                        pa_preaca.BackColor = Color.White

                        ' Clicking the finish picture runs LoadOptionsOnClick for this panel.
                        AddHandler pa_preaca.picAcabado.Click, AddressOf LoadOptionsOnClick

                        ' The row-level flag marks every panel of the row, in every unit, with
                        ' m_no_pasa_presupuesto.
                        If r.Item("muestra_resolucion") Then
                            pa_preaca.m_no_pasa_presupuesto = True
                        End If

                        If ShowAllParts = True Then
                            ' With ShowAllParts on, this column holds the item id from
                            ' FillPartRows, so any nonzero id sets m_parte_no_muestra.
                            If f("muestra_resolucion") Then
                                pa_preaca.m_parte_no_muestra = True
                            End If
                        End If

                        If parte_una_medida = True Then
                            pa_preaca.m_oculto_un_solo_acabado = True
                        End If


                        ' Only the first panel for an element id anywhere in the group stays
                        ' visible here; repeats from later units or rows are hidden.
                        If lista_descripcion.Contains(f("ide_elemento")) Then
                            pa_preaca.Visible = False
                        Else
                            lista_descripcion.Add(f("ide_elemento"))
                        End If


                        pa.Add(pa_preaca)
                        ' ReDim Preserve may only grow the last dimension, so the array is 2 by n:
                        ' row 0 holds the element id and row 1 the design or option id. After
                        ' three parts the bounds are (1,2).
                        ReDim Preserve m_impres_Codes(1, id_das)
                        des_resolucion_aux = des_resolucion_aux + CStr(pos_opcion) + "|"
                        lista_estilos_aux.Add(f("res_orig") & f("desc_elemento"))

                        m_impres_Codes(0, id_das) = f("ide_elemento")
                        m_impres_Codes(1, id_das) = f("des_res_orig")
                        cantidad_resol = cantidad_resol + 1
                        id_das = id_das + 1

                    Next

                    ' Drops any table of this name from the breakdown dataset before each unit's
                    ' condition lookup.
                    If ds_despiece.Tables.Contains("tmp_elem_condicionados") Then
                        ds_despiece.Tables.Remove("tmp_elem_condicionados")
                    End If

                    Dim lista_acabados As New ArrayList
                    Dim lista_acabados_geometricos As New ArrayList
                    ' The condition lookup runs only when the unit produced parts; otherwise both
                    ' result lists stay empty.
                    If lista_estilos_aux.Count > 0 Then
                        DataLayer.DL_General.recuperarCondicionados(m_impres_Codes, lista_estilos_aux, des_resolucion_aux.Trim, lista_acabados, lista_acabados_geometricos)
                    End If


                    ' HTB panels are checked against the finish list and EDM panels against the
                    ' geometric list; panels of any other type keep m_oculto_condicionado unset
                    ' here.
                    For Each ctl As Control In pa
                        If CType(ctl, PanelAcabadoSel).m_tipo_acabado = "HTB" Then
                            If lista_acabados.Contains(CType(ctl, PanelAcabadoSel).m_acabado_style) = False Then
                                CType(ctl, PanelAcabadoSel).m_oculto_condicionado = True
                            End If
                        Else
                            If CType(ctl, PanelAcabadoSel).m_tipo_acabado = "EDM" Then
                                If lista_acabados_geometricos.Contains(CType(ctl, PanelAcabadoSel).m_acabado_style) = False Then
                                    CType(ctl, PanelAcabadoSel).m_oculto_condicionado = True
                                End If
                            End If

                        End If


                    Next


                    ' Any of the three flags hides the panel, but it is still added to the flow
                    ' panel so the grouping pass below can find it among its controls.
                    For Each ctl As Control In pa


                        Dim seleccion_creada_despiece As Boolean = True

                        If CType(ctl, PanelAcabadoSel).m_oculto_condicionado = True Then

                            seleccion_creada_despiece = False
                        End If

                        If CType(ctl, PanelAcabadoSel).m_oculto_un_solo_acabado = True Then
                            seleccion_creada_despiece = False
                        End If

                        If CType(ctl, PanelAcabadoSel).m_parte_no_muestra = True Then
                            seleccion_creada_despiece = False
                        End If

                        If seleccion_creada_despiece = True Then

                        Else
                            CType(ctl, PanelAcabadoSel).Visible = False
                        End If

                        flowLayoutPanel_add(p_ucPanelInfoGrupo.flPanelMueble, ctl)

                    Next

                    ' Runs after each unit over the accumulated map and every panel placed so far.
                    ' Only references with two or more ids are merged. For each id the first
                    ' matching panel in control order is taken. With "12|15", panel 12 is
                    ' relabelled with the reference and keeps the map entry, and panel 15 is
                    ' hidden with m_mostrar False.
                    For Each kvp As DictionaryEntry In lista_id_elemento
                        Dim ListaIDElemV As String = CStr(kvp.Value)
                        Dim ArrayListaIDElemV() = ListaIDElemV.Split("|"c)
                        If ArrayListaIDElemV.Length > 1 Then
                            For i2 = 0 To ArrayListaIDElemV.Length - 1
                                For Each p As PanelAcabadoSel In p_ucPanelInfoGrupo.flPanelMueble.Controls
                                    If ArrayListaIDElemV(i2) = p.m_ide_acabado Then
                                        If i2 = 0 Then
                                            p.lblParte.Text = kvp.Key
                                            p.m_partes_agrupadas = New Hashtable
                                            p.m_partes_agrupadas.Add(kvp.Key, kvp.Value)
                                        Else
                                            p.Visible = False
                                            p.m_mostrar = False
                                        End If
                                        Exit For
                                    End If
                                Next
                            Next

                        End If
                    Next

                Next

                ' Counts single-option parts; for flags True, False, True the count is 2 against 3
                ' entries, so AddPartPanels gets False.
                Dim contador_res As Integer = 0
                For Each qrtrt As Boolean In lista_resoluciones_valor
                    If qrtrt = True Then
                        contador_res = contador_res + 1
                    End If
                Next

                ' When every flag is True, including the empty case where both counts are zero,
                ' AddPartPanels gets True, but only if sol_det_despiece is false.
                If Not lista_resoluciones_valor.Count = contador_res Then
                    AddPartPanels(r, p_ucPanelInfoGrupo, False)
                Else
                    If Not r.Item("sol_det_despiece") Then
                        AddPartPanels(r, p_ucPanelInfoGrupo, True)
                    End If
                End If

            Next
            p_ucPanelInfoGrupo.despiece_cargado = True
        Catch exc As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns every option of every item under one element into one scratch row, so an element with
    ''' two items of three options each yields six rows and six panels.
    ''' </summary>
    Private Sub FillPartRows(ByVal arg_ide_elemento As Integer, ByRef arg_dt_acabados_aux As DataTable)

        Try
            ' Items whose ide_grupo is the element id, highest ide first; this order sets the
            ' panel order and each panel's m_indice.
            Dim r_items() As DataRow = _catalogDataSet.Tables("items").Select("ide_grupo = " & arg_ide_elemento, "ide desc")

            For Each r_item As DataRow In r_items
                Dim r_opciones() As DataRow = _catalogDataSet.Tables("opciones_despiece").Select("ide_item = " & r_item("ide_item"))

                For Each r_opcion As DataRow In r_opciones
                    Dim nr As DataRow = arg_dt_acabados_aux.NewRow
                    nr("desc_elemento") = r_opcion("ide_padre")
                    ' des_res_orig takes ide_diseno only when ide_res_orig is not null and
                    ' ide_resolucion_orig is non-blank; every other case falls back to
                    ' ide_op_despiece.
                    If Not r_opcion("ide_res_orig") Is System.DBNull.Value Then
                        If Not r_opcion("ide_diseno") Is Nothing Then
                            If r_opcion("ide_resolucion_orig").ToString.Trim.Length > 0 Then
                                nr("des_res_orig") = r_opcion("ide_diseno")
                            Else
                                nr("des_res_orig") = r_opcion("ide_op_despiece")
                            End If
                        Else
                            nr("des_res_orig") = r_opcion("ide_op_despiece")
                        End If
                    Else
                        nr("des_res_orig") = r_opcion("ide_op_despiece")
                    End If
                    nr("res_orig") = r_opcion("tipo_resolucion")
                    ' The scratch row's element id is the option's child group id, which the
                    ' caller uses for item lookups, duplicate hiding and grouping.
                    nr("ide_elemento") = r_opcion("ide_grupo_hijo")

                    ' Stores the item id when ShowAllParts is on, otherwise False (zero in this
                    ' Int32 column), so only the ShowAllParts case can flag a part as hidden.
                    If ShowAllParts = True Then
                        nr("muestra_resolucion") = r_opcion("ide_item")
                    Else
                        nr("muestra_resolucion") = False
                    End If

                    arg_dt_acabados_aux.Rows.Add(nr)
                Next
            Next
        Catch ex As Exception

        End Try


    End Sub
End Class
End Namespace
