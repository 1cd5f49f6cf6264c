' Builds selectable finish panels for each part in a product breakdown, and shows the alternative
' finishes for a part when its picture is clicked. AddPartPanels reads the finishes of a breakdown
' row's option from the catalog connection. For each variant it creates one PanelAcabadoSel per
' finish, sets each panel's visibility from flags and condition lists, and wraps the panels in a
' ListViewItem. That item goes either to the group's piece list or to PendingPanels. Clicking a
' panel's picture runs LoadOptionsOnClick, which first loads the owning group's whole breakdown
' once and then fills the catalog flow panel with PanelAcabado controls for that finish's options.
' Both methods share gg_cnCatalogo and the in-memory _catalogDataSet lookup tables, and both log
' errors instead of raising them.
Imports System.Math
Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Office.Interop


Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Imports DataLayer
Imports RichTextBoxLinks
Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

#Region " CARGA DE DESPIECE "

    ''' <summary>
    ''' The row must supply ide_acabado2, orden_variante_max, ide_tabla, cod_ref, resolucion,
    ''' resolucion_original, cantidad, semielaborado and oculta_en_presupuestos. panel_grupo is only
    ''' written to when _cargar_ensamblaje is False.
    ''' </summary>
    Private Sub AddPartPanels(ByVal dr_fila_despiece As DataRow, ByRef panel_grupo As ucPanelInfoGrupo, Optional ByVal _cargar_ensamblaje As Boolean = False)
        Dim rowdx As Integer = 1
        Try

            Dim c_referencia As String

            Dim ds_acabados As DataSet


            Dim img As Bitmap = Nothing
            Dim contador_partes As Integer = 0

            Dim da_imagen As OleDbDataAdapter

            ' "?" stays as the reference text of any finish that finds no match in the lookup
            ' tables.
            c_referencia = "?"

            ds_acabados = New DataSet

            ' ShowAllParts picks the source view: the full reference view ordered by image id, or
            ' the option view in option order. Both are filtered by the same single parameter.
            If ShowAllParts Then
                da_imagen = New OleDbDataAdapter("select * from referencias_acabados_en_opciones_view" _
                                                 & " where ide_opcion = ?" _
                                                 & " order by ide_imag", gg_cnCatalogo)
            Else
                da_imagen = New OleDbDataAdapter("select * from acabados_en_opciones_view" _
                                                 & " where ide_opcion = ?" _
                                                 & " order by orden_en_opcion", gg_cnCatalogo)
            End If
            ' OleDb binds "?" placeholders by position, so this parameter's name does not matter,
            ' but its order does.
            da_imagen.SelectCommand.Parameters.AddWithValue("@ide_opcion", dr_fila_despiece.Item("ide_acabado2"))

            da_imagen.Fill(ds_acabados, "acabados")

            Dim cond1(,) As String
            Dim cond2 As String
            Dim random_list As ArrayList


            cond1 = Nothing
            random_list = New ArrayList
            cond2 = ""
            Dim primera_iteracion As Boolean = False
            contador_partes = 0
            Dim num_ultima As Integer = 0
            ' rowdx is set to 1 above and never changed, so num_ultima is orden_variante_max - 1.
            ' For example, 3 gives variants 0, 1 and 2.
            If rowdx > 1 Then
                num_ultima = CInt((dr_fila_despiece.Item("orden_variante_max") / rowdx) - 1)
            Else
                num_ultima = CInt(dr_fila_despiece.Item("orden_variante_max") - 1)
            End If
            Dim num_variante As Integer
            For num_variante = 0 To num_ultima


                ' Resetting the counter per variant makes m_indice and the cond1 columns count
                ' from 0 again in every variant.
                contador_partes = 0


                ' Collects this variant's panels; the list later becomes the ListViewItem's Tag.
                Dim arr_acabados_no_cond_noadd As New ArrayList

                For Each dr_acabados_hijos As DataRow In ds_acabados.Tables("acabados").Rows


                    Dim ide_opcion As Integer = 0
                    Dim var_cod_ref As Integer = 0
                    Dim es_multi As Boolean = False
                    img = Nothing
                    c_referencia = "?"


                    Dim rowp_tab2() As DataRow

                    ' The number of rows in _catalogDataSet that match this finish's id decides
                    ' where the image and reference come from. With no match, img stays Nothing
                    ' and both ids stay 0.
                    rowp_tab2 = _catalogDataSet.Tables("acabados").Select("ide_acabado = " & dr_acabados_hijos("ide_acabado"), "ide_acabado")

                    ' With exactly one match, only the reference text and ids are read from
                    ' acabados_en_opciones_con_imagenes and no image is loaded. es_multi later
                    ' hides this panel.
                    If rowp_tab2.Length = 1 Then
                        es_multi = True

                        Dim rowp_tab10() As DataRow
                        rowp_tab10 = _catalogDataSet.Tables("acabados_en_opciones_con_imagenes").Select("ide_opcion = " & rowp_tab2(0).Item("ide_acabado"))

                        If rowp_tab10.Length > 0 Then
                            c_referencia = rowp_tab10(0).Item("FICHERO_IMAGEN")
                            ide_opcion = rowp_tab10(0).Item("ide_opcion")
                            var_cod_ref = rowp_tab10(0).Item("POSICION_OPCION")
                        End If

                    ElseIf rowp_tab2.Length > 1 Then
                        Dim rowp_tab8() As DataRow
                        rowp_tab8 = _catalogDataSet.Tables("acabados_en_opciones_com_imagenes").Select("ide_imag = " & rowp_tab2(0).Item("ide_imag"))

                        If rowp_tab8.Length > 0 Then

                            Dim buff_img_uncom() As Byte
                            ' When descomprimir returns Nothing, the stored bytes are used
                            ' directly as an uncompressed image.
                            buff_img_uncom = descomprimir(rowp_tab8(0).Item("imagen_comprimida"))

                            If buff_img_uncom Is Nothing Then
                                buff_img_uncom = rowp_tab8(0).Item("imagen_comprimida")
                            End If

                            Dim mstream_acab As New System.IO.MemoryStream(buff_img_uncom)

                            img = New Bitmap(mstream_acab)
                            c_referencia = rowp_tab8(0).Item("FICHERO_IMAGEN")
                            ide_opcion = rowp_tab8(0).Item("ide_imag")
                            var_cod_ref = rowp_tab8(0).Item("ide_orden")
                        End If


                    End If

                    Dim acabado_comp_nombre_material_val As String
                    ' Rows with an id_legacy show denominacion_material when it is non-blank,
                    ' otherwise nombre. Rows without an id_legacy show designacion.
                    If dr_acabados_hijos.Item("id_legacy") IsNot DBNull.Value Then
                        If dr_acabados_hijos("denominacion_material") IsNot Nothing Then
                            If dr_acabados_hijos("denominacion_material").ToString.Trim.Length > 0 Then
                                acabado_comp_nombre_material_val = dr_acabados_hijos("denominacion_material").ToString.Trim
                            Else
                                acabado_comp_nombre_material_val = dr_acabados_hijos("nombre")
                            End If
                        Else
                            acabado_comp_nombre_material_val = dr_acabados_hijos("id_legacy")
                        End If
                    Else
                        acabado_comp_nombre_material_val = dr_acabados_hijos.Item("designacion")
                    End If


                    Dim id_ref_orden_var_nom_acab As String = acabado_comp_nombre_material_val.Trim & vbCrLf _
                                                                  & c_referencia.Trim





                    ' One panel is built per finish row in every variant. For example, 3 variants
                    ' with 4 finishes give 12 panels, 4 per list item.
                    Dim monte_comp As New PanelAcabadoSel

                    monte_comp.m_ide_enidad = dr_fila_despiece.Item("ide_tabla")
                    monte_comp.m_ref = dr_fila_despiece.Item("cod_ref")

                    monte_comp.m_res = dr_fila_despiece.Item("resolucion")

                    monte_comp.m_res_orig = dr_fila_despiece.Item("resolucion_original")

                    monte_comp.m_cantidad = dr_fila_despiece.Item("cantidad")

                    ' m_indice is the panel's position within its variant; LoadOptionsOnClick uses
                    ' it to name the option panels.
                    monte_comp.m_indice = contador_partes



                    monte_comp.picAcabado.Image = img


                    monte_comp.lblParte.Text = acabado_comp_nombre_material_val
                    monte_comp.lblAcabado.Text = c_referencia


                    monte_comp.m_ide_acabado = dr_acabados_hijos.Item("ide_acabado")


                    monte_comp.m_tipo_acabado = dr_acabados_hijos.Item("descripcion")

                    monte_comp.m_posicion = 0

                    monte_comp.m_ide_opcion = ide_opcion
                    monte_comp.m_posicion_opcion = var_cod_ref

                    ' This key is what the condition lists are searched for. For example,
                    ' descripcion "acab_corte" with ide_imag 17 gives "acab_corte17".
                    monte_comp.m_acabado_style = dr_acabados_hijos.Item("descripcion") & dr_acabados_hijos.Item("ide_imag")
                    monte_comp.m_imagen_parte = img

                    monte_comp.BackColor = Color.White


                    ' LoadOptionsOnClick receives the picture box as Sender and reaches this panel
                    ' through its Parent.
                    AddHandler monte_comp.picAcabado.Click, AddressOf LoadOptionsOnClick


                    If CBool(dr_fila_despiece.Item("oculta_en_presupuestos")) Then
                    End If

                    If dr_fila_despiece.Item("semielaborado") Then
                        monte_comp.m_no_pasa_presupuesto = True
                    End If

                    ' The catalog-hidden flag is only honoured when ShowAllParts is on.
                    If ShowAllParts AndAlso dr_acabados_hijos("oculta_en_catalogos") Then
                        monte_comp.m_parte_no_muestra = True
                    End If

                    If es_multi Then
                        monte_comp.m_oculto_un_solo_acabado = True
                    End If
                    arr_acabados_no_cond_noadd.Add(monte_comp)

                    ' ReDim Preserve can only grow the last dimension. cond1 is therefore laid out
                    ' as 2 rows by n columns: row 0 holds ide_acabado and row 1 holds designacion.
                    ReDim Preserve cond1(1, contador_partes)
                    ' Builds an "@@"-terminated list of positions; for example, positions 3 and 5
                    ' give "3@@5@@".
                    cond2 = cond2 & var_cod_ref & "@@"
                    random_list.Add(dr_acabados_hijos.Item("ide_acabado") & dr_acabados_hijos.Item("descripcion"))
                    cond1(0, contador_partes) = dr_acabados_hijos("ide_acabado")
                    cond1(1, contador_partes) = dr_acabados_hijos("designacion")
                    contador_partes = contador_partes + 1
                Next dr_acabados_hijos

                Dim and_list, add_list As ArrayList
                and_list = New ArrayList
                add_list = New ArrayList
                ' The condition lookup runs only if at least one finish was read; otherwise
                ' and_list and add_list stay empty.
                If random_list.Count > 0 Then


                    DL_General.recuperarCondicionados(cond1, random_list, cond2, and_list, add_list)

                End If

                ' Only "acab_corte" and "acab_add" panels are filtered here. Each stays shown only
                ' if its style key appears in the matching list, and panels of any other type are
                ' left unflagged.
                For Each ctrl_p As Control In arr_acabados_no_cond_noadd
                    If TryCast(ctrl_p, PanelAcabadoSel).m_tipo_acabado = "acab_corte" Then
                        If Not and_list.Contains(TryCast(ctrl_p, PanelAcabadoSel).m_acabado_style) Then
                            TryCast(ctrl_p, PanelAcabadoSel).m_oculto_condicionado = True
                        End If
                    ElseIf TryCast(ctrl_p, PanelAcabadoSel).m_tipo_acabado = "acab_add" Then
                        If Not add_list.Contains(TryCast(ctrl_p, PanelAcabadoSel).m_acabado_style) Then
                            TryCast(ctrl_p, PanelAcabadoSel).m_oculto_condicionado = True
                        End If
                    End If

                Next

                ' A panel is visible only when none of the three hiding flags is set.
                For Each ctrl_p As Control In arr_acabados_no_cond_noadd

                    Dim puede_ver_ud As Boolean = True
                    If TryCast(ctrl_p, PanelAcabadoSel).m_oculto_condicionado Then

                        puede_ver_ud = False

                    End If

                    If TryCast(ctrl_p, PanelAcabadoSel).m_oculto_un_solo_acabado Then
                        puede_ver_ud = False
                    End If

                    If TryCast(ctrl_p, PanelAcabadoSel).m_parte_no_muestra Then
                        puede_ver_ud = False
                    End If

                    If puede_ver_ud Then
                        ctrl_p.Visible = True
                    Else
                        ctrl_p.Visible = False
                    End If
                Next

                ' The list is non-empty exactly when the finishes query returned rows, so no item
                ' is created for an empty option.
                If arr_acabados_no_cond_noadd.Count > 0 Then
                    Dim mi_item_partes = New ListViewItem

                    ' Name is the reference plus the 1-based variant, e.g. "A100:1" for variant 0.
                    ' Text is the reference followed by the resolution in brackets.
                    mi_item_partes.Name = dr_fila_despiece.Item("cod_ref") & ":" & (num_variante + 1)
                    mi_item_partes.Text = dr_fila_despiece.Item("cod_ref") & " [" & dr_fila_despiece.Item("resolucion") & "]"
                    mi_item_partes.Tag = arr_acabados_no_cond_noadd
                    mi_item_partes.SubItems.Add(dr_fila_despiece.Item("resolucion_original"))


                    ' For assembly loads the item is kept in PendingPanels instead of being put
                    ' into the group's list.
                    If _cargar_ensamblaje Then
                        PendingPanels.Add(mi_item_partes)
                    Else
                        panel_grupo.LstPiezas.Items.Add(mi_item_partes)
                    End If
                End If
            Next num_variante


        Catch excp As Exception
            ' Items added for earlier variants stay in place when a later step throws.
            DL_General.escribirFicheroLog("CARGA DESPIECE " & excp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles a click on a part's finish picture. It lists that finish's options in the catalog
    ''' flow panel and wires their click handlers according to the kind of panel that hosts the
    ''' part.
    ''' </summary>
    Private Sub LoadOptionsOnClick(ByVal Sender As Object, ByVal e As EventArgs)
        Dim ord_aux As Integer = 0
        Dim num_variables As Boolean = False

        Try
            ' Reopens the catalog connection whenever a catalog source name is set, before any
            ' query below uses it.
            If g_catalogoDLS <> "" Then
                gg_cnCatalogo = DL_General.Conexion(g_catalogoDLS, False)
            End If

            ' Relies on the picture sitting exactly six Parent levels below the hosting info
            ' panel. Any other nesting skips this block and the handler wiring below.
            If TypeOf CType(Sender, Control).Parent.Parent.Parent.Parent.Parent.Parent Is ucPanelInfoGrupo Then
                Dim _ucpig As ucPanelInfoGrupo = CType(CType(Sender, Control).Parent.Parent.Parent.Parent.Parent.Parent, ucPanelInfoGrupo)
                ' despiece_cargado keeps repeated clicks from adding the group's pieces to
                ' LstPiezas more than once.
                If Not _ucpig.despiece_cargado Then
                    For Each Fila_despiece As DataRow In _ucpig.tabla_despiece.Rows
                        AddPartPanels(Fila_despiece, _ucpig, False)
                    Next
                    _ucpig.despiece_cargado = True
                End If

            End If
            ' The designacion column decides which field labels each option below.
            If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "referencias_acabados_en_opciones_view", "designacion") Then

                num_variables = True

            Else
                num_variables = False
            End If

            ' Disposing a control removes it from its parent's collection, so Count drops on each
            ' pass and the loop ends.
            Do While GetCatalogFlowPanel.Controls.Count > 0
                GetCatalogFlowPanel.Controls(0).Dispose()
            Loop
            GetCatalogFlowPanel.Controls.Clear()
            GetCatalogFlowPanel.Refresh()
            ListPanel.Visible = True

            ' Sender is the picture box, so its direct Parent is the PanelAcabadoSel that was
            ' clicked.
            Dim acabado_elegido As PanelAcabadoSel = CType(CType(Sender, Control).Parent, PanelAcabadoSel)
            Dim ide_acabado_sel As Integer = acabado_elegido.m_ide_acabado
            Dim dataset_tabla2 As New DataSet
            Dim da_tabla2 As New OleDbDataAdapter("select * from referencias_acabados_en_opciones_view" _
                                                  & " where ide_opcion = ?" _
                                                  & " order by ide_imag", gg_cnCatalogo)
            ' The chosen panel's finish id is used as the option id for this query.
            da_tabla2.SelectCommand.Parameters.AddWithValue("@ide_opcion", ide_acabado_sel)

            da_tabla2.Fill(dataset_tabla2, "acabados_en_opciones_com_imagenes")

            For Each fila_tabla2 As DataRow In dataset_tabla2.Tables("acabados_en_opciones_com_imagenes").Rows
                Dim micacabado_comp As New PanelAcabado
                ' Names combine the part index and the row order; for example, part 2's third
                ' option is "2#2".
                micacabado_comp.Name = acabado_elegido.m_indice & "#" & ord_aux

                Dim buff_img() As Byte
                buff_img = fila_tabla2.Item("imagen")

                ' If decompression returns Nothing, the image falls back to the imagen_original
                ' column.
                buff_img = descomprimir(buff_img)

                If buff_img Is Nothing Then
                    buff_img = fila_tabla2.Item("imagen_original")
                End If

                Dim mstream_acab As New System.IO.MemoryStream(buff_img)
                Dim img As Bitmap
                img = New Bitmap(mstream_acab)


                ' 22/04/2010 AÑADIMOS IDE_OPCION
                micacabado_comp.m_ide_opcion = fila_tabla2.Item("opcion")

                micacabado_comp.m_posicion = ord_aux

                micacabado_comp.m_posicion_opcion = fila_tabla2.Item("ide_orden")


                micacabado_comp.PictureBox1.Image = img

                ' With the designacion column, a blank designacion falls back to
                ' FICHERO_NORMALIZADO. Without the column, fichero_imagen is shown.
                If num_variables Then
                    If fila_tabla2.Item("designacion").ToString.Trim.Length > 0 Then
                        micacabado_comp.lblTextoAcabado.Text = fila_tabla2.Item("designacion").ToString
                    Else
                        micacabado_comp.lblTextoAcabado.Text = fila_tabla2.Item("FICHERO_NORMALIZADO").ToString
                    End If

                Else
                    micacabado_comp.lblTextoAcabado.Text = fila_tabla2.Item("fichero_imagen").ToString
                End If


                ' Group panels select through SelectFinishPanel and element panels through
                ' SelectFinish. Both hosts hide the options on double-click.
                If TypeOf CType(Sender, Control).Parent.Parent.Parent.Parent.Parent.Parent Is ucPanelInfoGrupo Then
                    AddHandler micacabado_comp.Click, AddressOf SelectFinishPanel
                    AddHandler micacabado_comp.PictureBox1.Click, AddressOf SelectFinishPanel
                    AddHandler micacabado_comp.lblTextoAcabado.Click, AddressOf SelectFinishPanel


                    AddHandler micacabado_comp.DoubleClick, AddressOf HideFinishPanel
                    AddHandler micacabado_comp.PictureBox1.DoubleClick, AddressOf HideFinishPanel
                    AddHandler micacabado_comp.lblTextoAcabado.DoubleClick, AddressOf HideFinishPanel


                ElseIf TypeOf CType(Sender, Control).Parent.Parent.Parent.Parent.Parent.Parent Is ucPanelInfoElemento Then
                    AddHandler micacabado_comp.Click, AddressOf SelectFinish
                    AddHandler micacabado_comp.PictureBox1.Click, AddressOf SelectFinish
                    AddHandler micacabado_comp.lblTextoAcabado.Click, AddressOf SelectFinish


                    AddHandler micacabado_comp.DoubleClick, AddressOf HideFinishPanel
                    AddHandler micacabado_comp.PictureBox1.DoubleClick, AddressOf HideFinishPanel
                    AddHandler micacabado_comp.lblTextoAcabado.DoubleClick, AddressOf HideFinishPanel


                End If


                ' Highlights the option whose id equals the one already stored on the clicked
                ' part.
                If micacabado_comp.m_ide_opcion = acabado_elegido.m_ide_opcion Then
                    micacabado_comp.BackColor = Color.DarkGray
                    micacabado_comp.BorderStyle = BorderStyle.FixedSingle
                    micacabado_comp.Refresh()
                End If
                GetCatalogFlowPanel.Controls.Add(micacabado_comp)

                ord_aux = ord_aux + 1
            Next
            ' Stores the clicked PanelAcabadoSel on the flow panel, alongside the options just
            ' listed for it.
            GetCatalogFlowPanel.Tag = acabado_elegido


        Catch ex As Exception
            ' Logs the failing method's name together with the full exception text.
            DL_General.escribirFicheroLog("VARIABLES_BC CLICK FOTO ACABADO " & ex.TargetSite.Name & "@@" & ex.ToString)
        End Try
    End Sub

#End Region

End Class
End Namespace
