' Handles a click on a finish option in the catalog panel: it highlights the option, writes its
' option data into the summary panel being edited, and re-evaluates which finishes stay visible.
' The edited summary panel arrives through the catalog flow panel's Tag, and its owning group
' control is reached by walking up the parent chain. On the first tab, the choice spreads to every
' piece whose finishes include it or a finish grouped with it. Each affected piece goes through
' recuperarCondicionados to flag restricted and single-finish entries, and the summary flow panel
' is rebuilt from all list items, with grouped parts merged under one label. On the second tab
' only the selected list item is updated, and both paths end by recomputing the group price and
' rebuilding the price header.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient
Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    'Declaraciones de variables a nivel de formulario (Globales)

#End Region 'Declaraciones

#Region "Metodos_Parte_Acabados"

    ''' <summary>
    ''' Uses the standard event signature so it can serve as the click handler of a finish panel or
    ''' of its inner picture or label; e is never read.
    ''' </summary>
    Private Sub SelectFinishPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim ucGrupoActual As ucPanelInfoGrupo = Nothing
            ' Assigning Nothing to an Integer gives 0, so ide_acabado stays 0 if the search below
            ' never reaches the edited panel's position.
            Dim ide_acabado As Integer = Nothing
            Dim flAcab As FlowLayoutPanel
            ' Stays Nothing within this method; it is only passed to CalculateGroupPrice and
            ' BuildPriceHeaderPanel at the end of each branch.
            Dim modelos_asociados As ArrayList = Nothing

            Dim PanelAcabadoAct As PanelAcabadoSel = Nothing
            Dim PanelAcabado As PanelAcabado

            ' The exact runtime type name is compared, so a click on the inner PictureBox or Label
            ' is mapped to its parent finish panel and any other sender is cast directly; a sender
            ' that is none of these throws and ends in the Catch.
            Dim nombre_tipo_accion As String = sender.GetType().Name
            Select Case nombre_tipo_accion
                Case "PictureBox"
                    PanelAcabado = CType(CType(sender, PictureBox).Parent, PanelAcabado)
                Case "Label"
                    PanelAcabado = CType(CType(sender, Label).Parent, PanelAcabado)
                Case Else
                    PanelAcabado = CType(sender, PanelAcabado)
            End Select

            'Ponemos el panel seleccionado en BackColor Gris y demás seleccionados en blanco
            For Each PA As Control In GetCatalogFlowPanel().Controls
                ' Every control in the catalog flow panel is cast to PanelAcabado, so it must hold
                ' only those. The FixedSingle border marks the highlighted panel, which is reset
                ' to the normal look, and the loop stops at the first one found.
                If (CType(PA, PanelAcabado).BorderStyle = BorderStyle.FixedSingle) Then
                    CType(PA, PanelAcabado).BackColor = Color.LightGray
                    CType(PA, PanelAcabado).BorderStyle = BorderStyle.None
                    CType(PA, PanelAcabado).Refresh()
                    Exit For
                End If
            Next
            'Cargamos el panel seleccionado con el color y efecto de seleccionado
            PanelAcabado.BackColor = Color.DarkGray
            ' Setting the border here is what lets the next click find and un-highlight this
            ' panel.
            PanelAcabado.BorderStyle = BorderStyle.FixedSingle
            PanelAcabado.Refresh()

            ' The catalog flow panel's Tag carries the summary panel being edited and is
            ' reassigned further down; if it holds no PanelAcabadoSel, the next line throws.
            PanelAcabadoAct = CType(GetCatalogFlowPanel().Tag, PanelAcabadoSel)
            ' The group control sits exactly five Parent levels above the summary panel, so
            ' changing the container nesting inside ucPanelInfoGrupo breaks this cast.
            ucGrupoActual = CType(PanelAcabadoAct.Parent.Parent.Parent.Parent.Parent, ucPanelInfoGrupo)

            flAcab = CType(PanelAcabadoAct.Parent, FlowLayoutPanel)
            Dim BBDDcolumn_UIacabado As Boolean = DataLayer.DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, tb_COM_ACABADO, tb_COM_AAD_COD_GUIS)
            ' Tab 0 spreads the choice over all pieces of the group, tab 1 only touches the
            ' selected list item, and any other tab gets nothing beyond the highlight.
            If (ucGrupoActual.TabControlMuebleDespiece.SelectedIndex = 0) Then

                Dim indice As Integer = 0
                Dim acabados_combinables As New ArrayList

                For Each flAcabados As Control In flAcab.Controls
                    ' Finds the sibling at the edited panel's m_indice_mueble position by counting
                    ' controls, and copies the clicked option's position, option id, picture and
                    ' text into it.
                    If PanelAcabadoAct.m_indice_mueble = indice Then
                        CType(flAcabados, PanelAcabadoSel).m_posicion_opcion = PanelAcabado.m_posicion_opcion
                        CType(flAcabados, PanelAcabadoSel).m_ide_opcion = PanelAcabado.m_ide_opcion
                        CType(flAcabados, PanelAcabadoSel).m_posicion = PanelAcabado.m_posicion
                        CType(flAcabados, PanelAcabadoSel).picAcabado.Image = PanelAcabado.PictureBox1.Image
                        CType(flAcabados, PanelAcabadoSel).lblAcabado.Text = PanelAcabado.lblTextoAcabado.Text

                        ide_acabado = CType(flAcabados, PanelAcabadoSel).m_ide_acabado
                        ' m_partes_agrupadas is only set on the panel heading a group of parts, by
                        ' the grouping pass at the end of this branch; its values list grouped
                        ' finish ids joined by '|'. Example: ide_acabado 12 with value '12|15|18'
                        ' yields acabados_combinables '15' and '18'.
                        If ((CType(flAcabados, PanelAcabadoSel).m_partes_agrupadas) IsNot Nothing) Then
                            For Each parte As DictionaryEntry In CType(flAcabados, PanelAcabadoSel).m_partes_agrupadas
                                Dim partes As String() = parte.Value.Split("|")
                                For j As Integer = 0 To partes.Length - 1
                                    ' Ids are compared numerically with ide_acabado but stored as
                                    ' strings, so later Contains checks look up CStr of the
                                    ' integer id.
                                    If ide_acabado <> CDbl(partes(j)) AndAlso Not acabados_combinables.Contains(partes(j)) Then
                                        acabados_combinables.Add(partes(j))
                                    End If
                                Next
                            Next
                        End If
                        ' Only one sibling matches the position, so the search ends here.
                        Exit For
                    End If
                    indice += 1
                Next

                ' Each list item's Tag must hold an ArrayList of PanelAcabadoSel, one per finish
                ' of that piece.
                For Each lviGrupo_m As ListViewItem In ucGrupoActual.LstPiezas.Items
                    indice = 0
                    Dim arrString_res As String(,) = Nothing
                    Dim arrStyles_acabs As New ArrayList
                    ' opc_articulo starts with gs_POS_OPCION and then receives each gathered
                    ' option's m_posicion_opcion plus gs_POS_OPCION_SEP, in the same order as the
                    ' columns of arrString_res.
                    Dim opc_articulo As String = gs_POS_OPCION
                    Dim arrList_Ocultos_combi_aux As New ArrayList
                    Dim arrList_unSoloAcabado_aux As New ArrayList
                    Dim todos_campos_no_mostrar As Boolean = True
                    Dim existe_acab As Boolean = False

                    For i As Integer = 0 To CType(lviGrupo_m.Tag, ArrayList).Count - 1
                        Dim opcionMueble As PanelAcabadoSel = CType(CType(lviGrupo_m.Tag, ArrayList)(i), PanelAcabadoSel)
                        ' Once a match is seen, existe_acab keeps every later option in the
                        ' collection, so the whole piece is gathered rather than only the matching
                        ' finishes.
                        If opcionMueble.m_ide_acabado = ide_acabado Or existe_acab Or acabados_combinables.Contains(CStr(opcionMueble.m_ide_acabado)) Then
                            existe_acab = True

                            ' If the first match is not at index 0, i is reset to -1 so that Next
                            ' restarts at 0 and the earlier options are gathered too. Example with
                            ' three options and the match at i=2: i=2 sets the flag and jumps
                            ' back, then i=0, 1 and 2 fill columns 0 to 2.
                            If (i > 0) And todos_campos_no_mostrar Then
                                i = -1
                                todos_campos_no_mostrar = False
                            Else
                                todos_campos_no_mostrar = False

                                ' ReDim Preserve can only grow the last dimension, so row 0 holds
                                ' the finish id, row 1 its type, and indice adds one column per
                                ' option.
                                ReDim Preserve arrString_res(1, indice)
                                arrString_res(0, indice) = CStr(opcionMueble.m_ide_acabado)
                                arrString_res(1, indice) = CStr(opcionMueble.m_tipo_acabado)

                                arrStyles_acabs.Add(opcionMueble.m_acabado_style)

                                ' The chosen finish and every finish grouped with it receive the
                                ' clicked option's data, which keeps hidden grouped parts in step
                                ' with the visible head panel.
                                If opcionMueble.m_ide_acabado = ide_acabado Then 'Actualizamos posicion del actualizado
                                    opcionMueble.m_posicion_opcion = PanelAcabado.m_posicion_opcion
                                    opcionMueble.m_ide_opcion = PanelAcabado.m_ide_opcion
                                    opcionMueble.m_posicion = PanelAcabado.m_posicion
                                    opcionMueble.picAcabado.Image = PanelAcabado.PictureBox1.Image
                                    opcionMueble.lblAcabado.Text = PanelAcabado.lblTextoAcabado.Text

                                ElseIf acabados_combinables.Contains(CStr(opcionMueble.m_ide_acabado)) Then
                                    opcionMueble.m_posicion_opcion = PanelAcabado.m_posicion_opcion
                                    opcionMueble.m_ide_opcion = PanelAcabado.m_ide_opcion
                                    opcionMueble.m_posicion = PanelAcabado.m_posicion
                                    opcionMueble.picAcabado.Image = PanelAcabado.PictureBox1.Image
                                    opcionMueble.lblAcabado.Text = PanelAcabado.lblTextoAcabado.Text
                                End If

                                'Cargamos la opcion seleccionada
                                opc_articulo &= CStr(opcionMueble.m_posicion_opcion) & gs_POS_OPCION_SEP
                                indice += 1
                            End If
                        End If
                    Next

                    ' Pieces containing neither the chosen finish nor a grouped one are left
                    ' untouched.
                    If existe_acab Then
                        ' Receives the id/type matrix, the styles and the trimmed option string;
                        ' the two lists passed in are then read as the styles allowed for
                        ' restriction finishes and for single-finish finishes.
                        DataLayer.DL_General.recuperarCondicionados(arrString_res, arrStyles_acabs, opc_articulo.Trim, arrList_Ocultos_combi_aux, arrList_unSoloAcabado_aux)
                        ''Filtro de los acabados introducidos del mueble por los ocultos por RESTRICCIONES.
                        For Each opcionMueble As PanelAcabadoSel In lviGrupo_m.Tag

                            ' A restriction finish whose style is absent from the returned list is
                            ' flagged hidden, and a single-finish finish is checked against the
                            ' other list; finishes of any other type keep their current flag.
                            If (opcionMueble.m_tipo_acabado = tb_COM_ACABADO_RESTRICCIONES_ATRIB) Then
                                If Not arrList_Ocultos_combi_aux.Contains(opcionMueble.m_acabado_style) Then
                                    opcionMueble.m_oculto_condicionado = True
                                Else
                                    opcionMueble.m_oculto_condicionado = False
                                End If
                                'Copiar porque hace falta para la UNICIDAD***
                            ElseIf (opcionMueble.m_tipo_acabado = tb_COM_ACABADO_UNICIDAD) Then
                                If Not arrList_unSoloAcabado_aux.Contains(opcionMueble.m_acabado_style) Then
                                    opcionMueble.m_oculto_condicionado = True
                                Else
                                    opcionMueble.m_oculto_condicionado = False
                                End If
                            End If
                        Next
                        Dim list_partes_ocultas As New ArrayList
                        Dim todos_campos_no_mostrar_parte As Boolean
                        ' A part is shown only when none of its three hide flags is set.
                        For Each opcio As PanelAcabadoSel In lviGrupo_m.Tag
                            todos_campos_no_mostrar_parte = True
                            If opcio.m_oculto_condicionado Then
                                todos_campos_no_mostrar_parte = False
                            End If
                            If opcio.m_oculto_un_solo_acabado Then
                                todos_campos_no_mostrar_parte = False
                            End If
                            If opcio.m_parte_no_muestra Then
                                todos_campos_no_mostrar_parte = False
                            End If
                            If todos_campos_no_mostrar_parte Then
                                opcio.Visible = True
                            Else
                                opcio.Visible = False
                            End If
                            list_partes_ocultas.Add(opcio)
                        Next

                        ' The Tag is replaced by a new ArrayList that holds the same panels in the
                        ' same order.
                        lviGrupo_m.Tag = list_partes_ocultas
                    End If
                Next

                'Limpiamos panel que muestra el resumen del mueble que esta editando para pintarlo de nuevo
                '----------------------------------------------------------
                Dim listaIdeAcabados_Edit As New ArrayList
                Dim contadorFlowUI As Integer = 0
                Dim dicAcabadosPartesFiltradas_UI As New Hashtable
                ' Disposing a control removes it from Controls, so the loop runs backwards to keep
                ' indices valid; Clear then removes anything left.
                For k As Integer = ucGrupoActual.flPanelMueble.Controls.Count - 1 To 0 Step -1
                    ucGrupoActual.flPanelMueble.Controls(k).Dispose()
                Next
                ucGrupoActual.flPanelMueble.Controls.Clear()
                ucGrupoActual.flPanelMueble.Refresh()

                ' The summary is rebuilt from every list item's Tag, not only the edited piece,
                ' and contadorFlowUI gives each new panel its running position across all items.
                For Each lviGrupo_m_edit As ListViewItem In ucGrupoActual.LstPiezas.Items
                    For Each opcionMueble_edit As PanelAcabadoSel In lviGrupo_m_edit.Tag
                        'Recuperamos los acabados de partes que se van a filtrar por estar en la misma agrupación**
                        If DataLayer.DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, gg_TB_COMBINACIONES_ACABADOS_MUEBLE2) Then
                            Dim resQueryDT As DataRow() = _catalogDataSet.Tables(tb_COM_AAD).Select(tb_COM_IDE_ACABADO & opcionMueble_edit.m_ide_acabado)

                            If resQueryDT.Length > 0 Then
                                ' Builds a map from grouping id to member finish ids joined by '|'
                                ' in the order met. Example: key X meeting 12, then 15, then 18
                                ' ends as '12|15|18'.
                                If dicAcabadosPartesFiltradas_UI.ContainsKey(resQueryDT(0)(tb_COM_ACABADO_IDE_ACABADO_AGR)) Then
                                    dicAcabadosPartesFiltradas_UI(resQueryDT(0)(tb_COM_ACABADO_IDE_ACABADO_AGR)) = dicAcabadosPartesFiltradas_UI(resQueryDT(0)(tb_COM_ACABADO_IDE_ACABADO_AGR)) & "|" & opcionMueble_edit.m_ide_acabado
                                Else
                                    dicAcabadosPartesFiltradas_UI.Add(resQueryDT(0)(tb_COM_ACABADO_IDE_ACABADO_AGR), opcionMueble_edit.m_ide_acabado)
                                End If


                            End If
                        End If
                        '-------------
                        PanelAcabadoAct = New PanelAcabadoSel
                        ' A new PanelAcabadoSel replaces each disposed one and copies the data
                        ' fields; m_oculto_condicionado, m_partes_agrupadas and m_mostrar are not
                        ' copied onto it.
                        PanelAcabadoAct.m_ref = opcionMueble_edit.m_ref
                        PanelAcabadoAct.m_res = opcionMueble_edit.m_res
                        PanelAcabadoAct.m_id_linea_detalle_acabado = opcionMueble_edit.m_id_linea_detalle_acabado
                        PanelAcabadoAct.m_indice = opcionMueble_edit.m_indice
                        PanelAcabadoAct.picAcabado.Image = opcionMueble_edit.picAcabado.Image
                        PanelAcabadoAct.lblParte.Text = opcionMueble_edit.lblParte.Text
                        PanelAcabadoAct.lblAcabado.Text = opcionMueble_edit.lblAcabado.Text
                        PanelAcabadoAct.m_ide_acabado = opcionMueble_edit.m_ide_acabado
                        PanelAcabadoAct.m_tipo_acabado = opcionMueble_edit.m_tipo_acabado
                        PanelAcabadoAct.m_posicion = opcionMueble_edit.m_posicion
                        PanelAcabadoAct.m_ide_opcion = opcionMueble_edit.m_ide_opcion
                        PanelAcabadoAct.m_posicion_opcion = opcionMueble_edit.m_posicion_opcion
                        PanelAcabadoAct.m_acabado_style = opcionMueble_edit.m_acabado_style
                        ' m_indice_mueble records this panel's position in flPanelMueble, which
                        ' the next click counts to find it again.
                        PanelAcabadoAct.m_indice_mueble = contadorFlowUI
                        PanelAcabadoAct.BackColor = Color.White
                        ' Clicking the new panel's picture calls LoadOptionsOnClick.
                        AddHandler PanelAcabadoAct.picAcabado.Click, AddressOf LoadOptionsOnClick


                        'Filtramos los ocultos
                        Dim campos_no_mostrar As Boolean = True
                        If opcionMueble_edit.m_oculto_condicionado Then
                            campos_no_mostrar = False
                        End If
                        If opcionMueble_edit.m_oculto_un_solo_acabado Then
                            campos_no_mostrar = False
                        End If
                        If opcionMueble_edit.m_parte_no_muestra Then
                            campos_no_mostrar = False
                        End If
                        ' A finish id already added for an earlier piece is hidden, so a finish
                        ' shared by several pieces appears only once, at its first occurrence.
                        If listaIdeAcabados_Edit.Contains(opcionMueble_edit.m_ide_acabado) Then
                            campos_no_mostrar = False
                        End If
                        ' m_mostrar is cleared on grouped members by the grouping pass, which
                        ' keeps them hidden when the summary is rebuilt.
                        If Not opcionMueble_edit.m_mostrar Then
                            campos_no_mostrar = False
                        End If

                        If campos_no_mostrar Then
                            PanelAcabadoAct.Visible = True
                        Else
                            PanelAcabadoAct.Visible = False
                        End If

                        ucGrupoActual.flPanelMueble.Controls.Add(PanelAcabadoAct)

                        contadorFlowUI += 1
                        listaIdeAcabados_Edit.Add(opcionMueble_edit.m_ide_acabado)
                        ' The panel holding the chosen finish becomes the catalog flow panel's
                        ' Tag, because the panel read at the start has just been disposed; if
                        ' several panels carry the id, the last one wins.
                        If ide_acabado = opcionMueble_edit.m_ide_acabado Then
                            GetCatalogFlowPanel().Tag = PanelAcabadoAct
                        End If
                    Next
                Next
                'Actualizar Panel de Acabados para que muestre el nuevo valor de posición tras hacer click en foto*
                '------------------------------------------------------------------------------------------------------------
                For Each entrada_dic As DictionaryEntry In dicAcabadosPartesFiltradas_UI
                    'Separamos el string que indica los datos de las partes agrupadas
                    Dim flPartes_acab As String() = (CStr(entrada_dic.Value)).Split(CChar("|"))

                    ' Only groups with two or more members are merged. The first id's panel takes
                    ' the group key as its part label and a one-entry m_partes_agrupadas, which is
                    ' read at the top of this branch on the next click. The other members are
                    ' hidden and their m_mostrar is cleared.
                    If flPartes_acab.Length > 1 Then
                        For j As Integer = 0 To flPartes_acab.Length - 1

                            ' Each id is matched to the first summary panel carrying it, and Exit
                            ' For stops there.
                            For Each flAcabados As PanelAcabadoSel In ucGrupoActual.flPanelMueble.Controls
                                If CDbl(flPartes_acab(j)) = flAcabados.m_ide_acabado Then
                                    If j = 0 Then
                                        flAcabados.lblParte.Text = CStr(entrada_dic.Key)
                                        flAcabados.m_partes_agrupadas = New Hashtable
                                        flAcabados.m_partes_agrupadas.Add(entrada_dic.Key, entrada_dic.Value)
                                    Else
                                        flAcabados.Visible = False
                                        flAcabados.m_mostrar = False
                                    End If
                                    Exit For
                                End If
                            Next

                        Next
                    End If
                Next
                ucGrupoActual.flPanelMueble.Refresh()
                'Pintamos el precio a la izquierda de la foto
                Dim precioMueble As Double = 0
                ' Relies on CalculateGroupPrice filling precioMueble; the group stores the
                ' whole-number form from soloEnteros, while the header is built from the full
                ' value.
                CalculateGroupPrice(ucGrupoActual, precioMueble, modelos_asociados, Nothing)
                ucGrupoActual.precio = DataLayer.DL_General.soloEnteros(precioMueble)
                ucGrupoActual.FlowLayoutPanel1.Controls.Clear()
                ucGrupoActual.FlowLayoutPanel1.Controls.Add(BuildPriceHeaderPanel(precioMueble, modelos_asociados))

            ElseIf (ucGrupoActual.TabControlMuebleDespiece.SelectedIndex = 1) Then 'Si se selecciona la vista de detalle hay que filtrar los muebles que no se hayan rellenado para no mandarlos en la actualización de BBDD, AVANZADOS lo aplicaremos en MUEBLE
                ' Second tab: only the selected list item is re-evaluated; SelectedItems(0) needs
                ' an item to be selected, otherwise the exception goes to the Catch.
                Dim arrString_res As String(,) = Nothing
                Dim arrStyles_acabs As New ArrayList
                Dim opc_articulo As String = gs_POS_OPCION
                Dim arrList_Ocultos_combi_aux As ArrayList
                Dim arrList_unSoloAcabado_aux As ArrayList
                Dim ind As Integer
                arrList_Ocultos_combi_aux = New ArrayList
                arrList_unSoloAcabado_aux = New ArrayList
                ind = 0
                Dim precioMueble_vta_dta As Double = 0

                For Each flAcabados As Control In ucGrupoActual.LstPiezas.SelectedItems(0).Tag
                    ReDim Preserve arrString_res(1, ind)
                    ' The option whose position equals the edited panel's m_indice contributes the
                    ' clicked option's position to the option string and gets its data copied; the
                    ' others contribute their own positions.
                    If PanelAcabadoAct.m_indice = ind Then
                        arrString_res(0, ind) = CStr(CType(flAcabados, PanelAcabadoSel).m_ide_acabado)
                        arrString_res(1, ind) = CType(flAcabados, PanelAcabadoSel).m_tipo_acabado
                        arrStyles_acabs.Add(CType(flAcabados, PanelAcabadoSel).m_acabado_style)
                        opc_articulo &= CStr(PanelAcabado.m_posicion_opcion) & gs_POS_OPCION_SEP
                        CType(flAcabados, PanelAcabadoSel).m_posicion_opcion = PanelAcabado.m_posicion_opcion
                        CType(flAcabados, PanelAcabadoSel).m_ide_opcion = PanelAcabado.m_ide_opcion
                        CType(flAcabados, PanelAcabadoSel).m_posicion = PanelAcabado.m_posicion
                        CType(flAcabados, PanelAcabadoSel).picAcabado.Image = PanelAcabado.PictureBox1.Image
                        CType(flAcabados, PanelAcabadoSel).lblAcabado.Text = PanelAcabado.lblTextoAcabado.Text
                    Else
                        arrString_res(0, ind) = CStr(CType(flAcabados, PanelAcabadoSel).m_ide_acabado)
                        arrString_res(1, ind) = CType(flAcabados, PanelAcabadoSel).m_tipo_acabado
                        arrStyles_acabs.Add(CType(flAcabados, PanelAcabadoSel).m_acabado_style)
                        opc_articulo &= CStr(CType(flAcabados, PanelAcabadoSel).m_posicion_opcion) & gs_POS_OPCION_SEP
                    End If

                    ind += 1
                Next

                opc_articulo = opc_articulo.Trim

                'Filtro para mandar sólo la combinación mostrada en la actualización de BBDD (Filtro por 'NO MOSTRAR TODAS LAS COMBINACIONES')**
                '-----------------------------------------------------
                DataLayer.DL_General.recuperarCondicionados(arrString_res, arrStyles_acabs, opc_articulo, arrList_Ocultos_combi_aux, arrList_unSoloAcabado_aux)
                '-----------------------------------------------------
                ''Filtro de los acabados introducidos del mueble por los ocultos por RESTRICCIONES.

                For Each acab As PanelAcabadoSel In ucGrupoActual.LstPiezas.SelectedItems(0).Tag
                    ' Same restriction and single-finish flagging as on the first tab, applied
                    ' only to the selected item's options.
                    If (acab.m_tipo_acabado = tb_COM_ACABADO_RESTRICCIONES_ATRIB) Then
                        If Not arrList_Ocultos_combi_aux.Contains(acab.m_acabado_style) Then

                            acab.m_oculto_condicionado = True
                        Else
                            acab.m_oculto_condicionado = False
                        End If
                        'Copiar porque hace falta para la UNICIDAD***
                    ElseIf (acab.m_tipo_acabado = tb_COM_ACABADO_UNICIDAD) Then
                        If Not arrList_unSoloAcabado_aux.Contains(acab.m_acabado_style) Then
                            acab.m_oculto_condicionado = True
                        Else
                            acab.m_oculto_condicionado = False
                        End If
                    End If
                Next
                'Pintamos la combinación ya filtrada*
                '-----------------------------------------------------
                Dim campos_no_mostrar As Boolean
                ' Visibility of the selected item's panels follows the same three hide flags.
                For Each flAcabados As PanelAcabadoSel In ucGrupoActual.LstPiezas.SelectedItems(0).Tag
                    campos_no_mostrar = True
                    If flAcabados.m_oculto_condicionado Then
                        campos_no_mostrar = False
                    End If
                    If flAcabados.m_oculto_un_solo_acabado Then
                        campos_no_mostrar = False
                    End If
                    If flAcabados.m_parte_no_muestra Then
                        campos_no_mostrar = False
                    End If

                    If campos_no_mostrar Then
                        flAcabados.Visible = True
                    Else
                        flAcabados.Visible = False
                    End If
                Next

                Dim listaIdeAcabados As New ArrayList
                Dim contadorFlowUI As Integer = 0
                Dim dicAcabadosPartesFiltradas_UI As New Hashtable
                'Actualizar Panel de Acabados para que muestre el nuevo valor de posición tras hacer click en foto*
                '------------------------------------------------------------------------------------------------------------
                For k As Integer = ucGrupoActual.flPanelMueble.Controls.Count - 1 To 0 Step -1
                    ' Same backwards disposal of the summary panel as on the first tab.
                    ucGrupoActual.flPanelMueble.Controls(k).Dispose()
                Next
                ucGrupoActual.flPanelMueble.Controls.Clear()
                ucGrupoActual.flPanelMueble.Refresh()
                For Each lviGrupo_m_edit As ListViewItem In ucGrupoActual.LstPiezas.Items
                    For Each opcionMueble_edit As PanelAcabadoSel In lviGrupo_m_edit.Tag
                        'Recuperamos los acabados de partes que se van a filtrar por estar en la misma agrupación**
                        If DataLayer.DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, gg_TB_COMBINACIONES_ACABADOS_MUEBLE2) Then
                            ' Here the lookup uses the combinations table itself, keyed by the
                            ' principal id, and member ids are joined with ' ,'.
                            Dim resQueryDT As DataRow() = _catalogDataSet.Tables(gg_TB_COMBINACIONES_ACABADOS_MUEBLE2).Select(tb_COM_COMBINACIONES_ACABADOS & opcionMueble_edit.m_ide_acabado)

                            If resQueryDT.Length > 0 Then
                                If dicAcabadosPartesFiltradas_UI.ContainsKey(resQueryDT(0)(tb_COM_ACABADO_IDE_PRIN)) Then
                                    dicAcabadosPartesFiltradas_UI(resQueryDT(0)(tb_COM_ACABADO_IDE_PRIN)) = dicAcabadosPartesFiltradas_UI(resQueryDT(0)(tb_COM_ACABADO_IDE_PRIN)) & " ," & opcionMueble_edit.m_ide_acabado
                                Else
                                    dicAcabadosPartesFiltradas_UI.Add(resQueryDT(0)(tb_COM_ACABADO_IDE_PRIN), opcionMueble_edit.m_ide_acabado)
                                End If


                            End If
                        End If
                        '-------------
                        PanelAcabadoAct = New PanelAcabadoSel
                        ' Each summary panel is rebuilt with the same field copies, click handler
                        ' and hiding rules as on the first tab.
                        PanelAcabadoAct.m_ref = opcionMueble_edit.m_ref
                        PanelAcabadoAct.m_res = opcionMueble_edit.m_res
                        PanelAcabadoAct.m_id_linea_detalle_acabado = opcionMueble_edit.m_id_linea_detalle_acabado
                        PanelAcabadoAct.m_indice = opcionMueble_edit.m_indice
                        PanelAcabadoAct.picAcabado.Image = opcionMueble_edit.picAcabado.Image
                        PanelAcabadoAct.lblParte.Text = opcionMueble_edit.lblParte.Text
                        PanelAcabadoAct.lblAcabado.Text = opcionMueble_edit.lblAcabado.Text
                        PanelAcabadoAct.m_ide_acabado = opcionMueble_edit.m_ide_acabado
                        PanelAcabadoAct.m_tipo_acabado = opcionMueble_edit.m_tipo_acabado
                        PanelAcabadoAct.m_posicion = opcionMueble_edit.m_posicion
                        PanelAcabadoAct.m_ide_opcion = opcionMueble_edit.m_ide_opcion
                        PanelAcabadoAct.m_posicion_opcion = opcionMueble_edit.m_posicion_opcion
                        PanelAcabadoAct.m_acabado_style = opcionMueble_edit.m_acabado_style
                        PanelAcabadoAct.m_indice_mueble = contadorFlowUI


                        PanelAcabadoAct.BackColor = Color.White
                        AddHandler PanelAcabadoAct.picAcabado.Click, AddressOf LoadOptionsOnClick


                        'Filtramos los ocultos
                        campos_no_mostrar = True
                        If opcionMueble_edit.m_oculto_condicionado Then
                            campos_no_mostrar = False
                        End If
                        If opcionMueble_edit.m_oculto_un_solo_acabado Then
                            campos_no_mostrar = False
                        End If
                        If opcionMueble_edit.m_parte_no_muestra Then
                            campos_no_mostrar = False
                        End If
                        If listaIdeAcabados.Contains(opcionMueble_edit.m_ide_acabado) Then
                            campos_no_mostrar = False
                        End If
                        If Not opcionMueble_edit.m_mostrar Then
                            campos_no_mostrar = False
                        End If

                        'Pintamos
                        If campos_no_mostrar Then
                            PanelAcabadoAct.Visible = True
                        Else
                            PanelAcabadoAct.Visible = False
                        End If

                        ucGrupoActual.flPanelMueble.Controls.Add(PanelAcabadoAct)

                        contadorFlowUI += 1
                        listaIdeAcabados.Add(opcionMueble_edit.m_ide_acabado)
                    Next
                Next

                'Pintamos el precio a la izquierda de la foto
                CalculateGroupPrice(ucGrupoActual, precioMueble_vta_dta, modelos_asociados, Nothing)
                ' Price and header are rebuilt in the same way as on the first tab, from
                ' precioMueble_vta_dta.
                ucGrupoActual.precio = DataLayer.DL_General.soloEnteros(precioMueble_vta_dta)
                ucGrupoActual.FlowLayoutPanel1.Controls.Clear()
                ucGrupoActual.FlowLayoutPanel1.Controls.Add(BuildPriceHeaderPanel(precioMueble_vta_dta, modelos_asociados))
            End If

        Catch ex As Exception
            ' Any failure is only written to the log with the failing method's name and is not
            ' rethrown, so the screen may be left partly updated.
            DataLayer.DL_General.escribirFicheroLog("ERROR -> " & ex.TargetSite.Name & " -> " & ex.ToString)
        End Try
    End Sub

#End Region 'Metodos

End Class
End Namespace
