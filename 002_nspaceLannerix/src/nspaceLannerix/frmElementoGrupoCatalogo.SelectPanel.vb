Namespace nspaceLannerix
Partial Public Class frmElementoGrupoCatalogo
    Inherits Form

    Private Sub SelectPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        'Gestionamos el elemento seleccionado teniendo en cuenta el tipo de acabado
        Dim lint_acabadoSeleccionado As Integer = 0
        Dim l_drcComponentesCatalogoIncompletos As ArrayList = Nothing

        Try
            DataLayer.DL_General.guardarFilasStyle()

            'PanelAcabado: es un panel con una imagen y un label.

            'Obtenemos el siguiente tipo como una cadena:
            'PictureBox, Label, PanelAcabado
            Dim l_tipo As String = sender.GetType().Name
            Dim l_panel_seleccionado As PanelAcabado

            ' The type is matched by its exact name, so the image or label must sit directly
            ' inside a PanelAcabado. Any other sender must itself be a PanelAcabado, or the cast
            ' throws.
            If (l_tipo = "PictureBox") Then
                'Obtenemos la referencia al objeto padre.
                l_panel_seleccionado = CType(CType(sender, PictureBox).Parent, PanelAcabado)
            ElseIf (l_tipo = "Label") Then
                'Obtenemos la referencia al objeto padre.
                l_panel_seleccionado = CType(CType(sender, Label).Parent, PanelAcabado)
            Else
                l_panel_seleccionado = CType(sender, PanelAcabado)
            End If

            'Primero buscamos si tenemos alguna opcion seleccionada para deseleccionarla y quitar la borderline
            Dim lctr_control As Control
            For Each lctr_control In PanelAcabados.Controls
                ' Only the first bordered panel is reset. This relies on at most one finish panel
                ' being selected at a time.
                If (CType(lctr_control, PanelAcabado).BorderStyle = BorderStyle.FixedSingle) Then 'Deseleccionamos la selección anterior
                    CType(lctr_control, PanelAcabado).BackColor = Color.LightGray
                    CType(lctr_control, PanelAcabado).BorderStyle = BorderStyle.None
                    CType(lctr_control, PanelAcabado).Refresh()
                    Exit For
                End If
            Next

            'Asignamos la selección en la que hemos clicado
            l_panel_seleccionado.BackColor = Color.DarkGray
            l_panel_seleccionado.BorderStyle = BorderStyle.FixedSingle
            l_panel_seleccionado.Refresh()

            'Recuperamos el elemento seleccionado
            Dim l_ucGrupo As ucPanelInfoGrupo = CType(CType(l_panel_seleccionado.Parent.Parent.Parent.Parent, frmElementoGrupoCatalogo).FlowLayoutPanel1.Controls(0), ucPanelInfoGrupo)

            'El control pasado como parametro es el panelAcabado (picturebox o label)
            Dim l_cadena_control As String = l_panel_seleccionado.Name

            Dim l_array_controlNombre As String() = l_cadena_control.Split("|"c)

            'Guardamos la referencia del elemento seleccionado en la cabecera del mueble
            Dim l_elementoMueble As PanelAcabadoSel = PanelAcabados.Tag
            ' PanelAcabados.Tag must hold a PanelAcabadoSel placed in a FlowLayoutPanel. Its
            ' siblings are the header panels walked below.
            Dim l_panelFlotante As FlowLayoutPanel = l_elementoMueble.Parent

            'Comprobamos tablas sql y controles, si es necesario se crean
            Dim l_resultado As Boolean = DataLayer.DL_UtilBBDD.comprobarColumnasBBDD(AppGlobals.AppData.gg_cnCatalogo, "[r]GE_TMU_AC_PZ", "GE_TMU_AC_PZ")

            'Con el catalogo tendremos un array list del tipo muebles [mueble{grupo{opciones{acabados{partes{}}}}}]
            If AppGlobals.AppData.gg_ldGrupos Is Nothing = False Then
                ' Tab 0 spreads the choice to every piece that uses it. Tab 1 changes only the
                ' header that was clicked.
                If l_ucGrupo.TabControlMuebleDespiece.SelectedIndex = 0 Then 'Single click en elemento del despiece (isnerta uc con info del grupo)
                    Dim l_lint_indice_mueble As Integer = 0
                    Dim lstr_partes_acabadoString As String = "" 'Valor de las partes del acabado, necesario para buscar su posible repetición
                    'Vamos a buscar un acabado que contenga parte de este acabado seleccionado, para ello recuperamos la posicion del mueble en la cabecera que esta seleccionada, ya que solo buscaremos acabados parecidos en el mueble
                    'en el que esta situado el elemento seleccionado, si no haya catalogo con muchos acuerdos y en otros muebles no se incluya.

                    Dim lArray_posiciones As New ArrayList
                    Dim lArray_laminas As New ArrayList
                    Dim llArray_laminas As ArrayList

                    Dim lctr_cabecera_mueble As Control
                    For Each lctr_cabecera_mueble In l_panelFlotante.Controls
                        ' The header is found by position: the counter advances once per control,
                        ' and only the header at m_indice_mueble is updated.
                        If l_elementoMueble.m_indice_mueble = l_lint_indice_mueble Then
                            CType(lctr_cabecera_mueble, PanelAcabadoSel).m_posicion_opcion = l_panel_seleccionado.m_posicion_opcion
                            CType(lctr_cabecera_mueble, PanelAcabadoSel).m_ide_opcion = l_panel_seleccionado.m_ide_opcion
                            CType(lctr_cabecera_mueble, PanelAcabadoSel).m_posicion = l_panel_seleccionado.m_posicion
                            CType(lctr_cabecera_mueble, PanelAcabadoSel).picAcabado.Image = l_panel_seleccionado.PictureBox1.Image
                            CType(lctr_cabecera_mueble, PanelAcabadoSel).lblAcabado.Text = l_panel_seleccionado.lblTextoAcabado.Text

                            'Busco las partes del elemento seleccionado en el icono de la cabecera y recupero y comparo con todas las piezas, agrupadas por acabados.
                            lint_acabadoSeleccionado = CType(lctr_cabecera_mueble, PanelAcabadoSel).m_ide_acabado

                            ' With no grouped parts, lArray_laminas stays empty, so later only
                            ' options with exactly the selected finish id match.
                            If CType(lctr_cabecera_mueble, PanelAcabadoSel).m_partes_agrupadas Is Nothing = True Then
                                Exit For
                            End If

                            For Each l_dicPartes As DictionaryEntry In CType(lctr_cabecera_mueble, PanelAcabadoSel).m_partes_agrupadas
                                Dim lstring_partes As String() = CType(l_dicPartes.Value.Get_Info("ႭႰ."), String())
                                Dim lint_contador_partes As Integer
                                For lint_contador_partes = 0 To lstring_partes.Length - 1
                                    ' Part ids are stored as strings and converted to Double for
                                    ' the comparison. A part that is not numeric throws, and the
                                    ' exception is only logged.
                                    If Not lint_acabadoSeleccionado = CType(lstring_partes(lint_contador_partes), Double) Then
                                        If Not lArray_laminas.Contains(lstring_partes(lint_contador_partes)) Then
                                            lArray_laminas.Add(lstring_partes(lint_contador_partes))
                                        End If
                                    End If
                                Next
                            Next

                            ' Once the matching header is handled, the other headers are not
                            ' visited.
                            Exit For
                        End If
                        l_lint_indice_mueble += 1
                    Next

                    Dim l_lint_indice_opcion As Integer


                    'En cada mueble buscamos maximo 1 acabado que pueda sustituir al seleccionado
                    Dim itemMueble As ListViewItem

                    'En esta variable guardamos en 0 el ID del acabado y en 1 el tipo
                    Dim aAcabados(,) As String
                    Dim laccabadoCandidato As ArrayList

                    For Each itemMueble In l_ucGrupo.LstPiezas.Items
                        l_lint_indice_mueble = 0

                        'Array donde almacenaremos el codigo del mueble y el elemento del mueble, en caso de que exista en el mueble buscado
                        aAcabados = Nothing

                        ' The candidate lists and the key are reset for each piece, so conditions
                        ' from one piece never leak into the next.
                        laccabadoCandidato = New ArrayList  'Array donde almacenaremos el estilo de los acabados que cumplen las condiciones
                        lstr_partes_acabadoString = "RTRTR."
                        lArray_posiciones = New ArrayList

                        'Comprobamos si el estilo del acabado es válido para este amueblamiento.
                        llArray_laminas = New ArrayList
                        Dim l_condicionado_acabado As Boolean = True

                        Dim l_bCondicionadoOk As Boolean = False

                        For l_lint_indice_opcion = 0 To CType(itemMueble.Tag, ArrayList).Count - 1
                            l_elementoMueble = CType(itemMueble.Tag, ArrayList)(l_lint_indice_opcion)

                            ' After one option matches, the Or on l_bCondicionadoOk admits all
                            ' remaining options of the piece, whatever their finish.
                            ' lArray_laminas holds strings, so the id is compared through CStr.
                            If l_elementoMueble.m_ide_acabado = lint_acabadoSeleccionado Or l_bCondicionadoOk = True Or lArray_laminas.Contains(CStr(l_elementoMueble.m_ide_acabado)) Then
                                l_bCondicionadoOk = True
                                ' The first match found past index 0 restarts the loop at 0 by
                                ' setting the index to -1, because the loop adds 1 before the next
                                ' pass. Since l_bCondicionadoOk then stays True, every option of
                                ' this piece is collected from the start, not only those after the
                                ' match. l_condicionado_acabado makes this restart happen once per
                                ' piece.
                                If l_lint_indice_opcion > 0 And l_condicionado_acabado = True Then
                                    l_lint_indice_opcion = -1
                                    l_condicionado_acabado = False
                                Else
                                    l_condicionado_acabado = False

                                    'En este moento incluimos el codigo de acabado del elemento seleccionado para que sea sustituido por otro de la columna mas posiciones
                                    'Redimensionamos el array
                                    ReDim Preserve aAcabados(1, l_lint_indice_mueble)

                                    aAcabados(0, l_lint_indice_mueble) = l_elementoMueble.m_ide_acabado
                                    aAcabados(1, l_lint_indice_mueble) = l_elementoMueble.m_tipo_acabado

                                    'Guardando el style de cada acabado en la tabla. Para respetar el catálogo.
                                    laccabadoCandidato.Add(l_elementoMueble.m_acabado_style)

                                    ' The option with the selected finish, or one of its grouped
                                    ' parts, takes the clicked option's position, id and image.
                                    ' Other collected options keep their own values.
                                    If l_elementoMueble.m_ide_acabado = lint_acabadoSeleccionado Then
                                        l_elementoMueble.m_posicion_opcion = l_panel_seleccionado.m_posicion_opcion
                                        l_elementoMueble.m_ide_opcion = l_panel_seleccionado.m_ide_opcion
                                        l_elementoMueble.m_posicion = l_panel_seleccionado.m_posicion
                                        l_elementoMueble.picAcabado.Image = l_panel_seleccionado.PictureBox1.Image
                                        l_elementoMueble.lblAcabado.Text = l_panel_seleccionado.lblTextoAcabado.Text
                                    Else
                                        If lArray_laminas.Contains(CStr(l_elementoMueble.m_ide_acabado)) Then
                                            l_elementoMueble.m_posicion_opcion = l_panel_seleccionado.m_posicion_opcion
                                            l_elementoMueble.m_ide_opcion = l_panel_seleccionado.m_ide_opcion
                                            l_elementoMueble.m_posicion = l_panel_seleccionado.m_posicion
                                            l_elementoMueble.picAcabado.Image = l_panel_seleccionado.PictureBox1.Image
                                            l_elementoMueble.lblAcabado.Text = l_panel_seleccionado.lblTextoAcabado.Text
                                        End If
                                    End If

                                    ' The key gains one option position and "." per collected
                                    ' option. Positions 4 and 1 add "4.1." after the prefix.
                                    lstr_partes_acabadoString &= l_elementoMueble.m_posicion_opcion & "."

                                    l_lint_indice_mueble += 1
                                End If
                            End If
                        Next

                        'Si hemos encontrado algún acabado que contenga parte del buscado en el mueble, recuperamos los condicionados
                        If l_bCondicionadoOk = True Then
                            'Recuperando las laminas que el cliente demanda.

                            DataLayer.DL_General.recuperarCondicionados(aAcabados, laccabadoCandidato, lstr_partes_acabadoString.Trim, lArray_posiciones, llArray_laminas)
                            Dim l_alAcabadosModificados As New ArrayList

                            Dim lctr_elementoAcabado As PanelAcabadoSel
                            For Each lctr_elementoAcabado In CType(itemMueble.Tag, ArrayList)
                                ' LAMINAS panels are shown by the first returned list and MATERIAL
                                ' panels by the second. Panels of any other type keep their
                                ' visibility.
                                If lctr_elementoAcabado.m_tipo_acabado = "LAMINAS" Then
                                    If lArray_posiciones.Contains(lctr_elementoAcabado.m_acabado_style) Then
                                        lctr_elementoAcabado.Visible = True
                                        lctr_elementoAcabado.m_mostrar = True
                                    Else
                                        lctr_elementoAcabado.Visible = False
                                        lctr_elementoAcabado.m_mostrar = False
                                    End If
                                ElseIf lctr_elementoAcabado.m_tipo_acabado = "MATERIAL" Then
                                    If llArray_laminas.Contains(lctr_elementoAcabado.m_acabado_style) Then
                                        lctr_elementoAcabado.Visible = True
                                        lctr_elementoAcabado.m_mostrar = True
                                    Else
                                        lctr_elementoAcabado.Visible = False
                                        lctr_elementoAcabado.m_mostrar = False
                                    End If
                                End If
                                l_alAcabadosModificados.Add(lctr_elementoAcabado)
                            Next
                            ' Tag is replaced by a new list with the same panels in the same
                            ' order.
                            itemMueble.Tag = l_alAcabadosModificados
                        End If
                    Next

                    'En esta variable guardaremos los acabados que ya hemos añadido al panel flotante de los muebles
                    Dim l_alAcabadosAnadidos As New ArrayList
                    Dim l_integer_contAcabados As Integer = 0

                    ' Despues de haber realizado la recolación de condicionados de acabados, generamos el panel flotante
                    Dim lhtaAgrupandoAcabados As New Hashtable

                    Dim l_PanelAcabadoSel As PanelAcabadoSel

                    'recorremos todos los elementos item de los muebles
                    Do While l_ucGrupo.flPanelMueble.Controls.Count > 0
                        l_ucGrupo.flPanelMueble.Controls(0).Dispose()
                    Loop
                    l_ucGrupo.flPanelMueble.Refresh()

                    For Each itemMueble In l_ucGrupo.LstPiezas.Items

                        For Each l_elementoMueble In itemMueble.Tag

                            ' A hidden finish still records its id as added. A later visible panel
                            ' with the same id is then skipped, so the first occurrence of an id
                            ' across all pieces decides.
                            If Not CType(l_elementoMueble, PanelAcabadoSel).m_mostrar Then
                                l_alAcabadosAnadidos.Add(CType(l_elementoMueble, PanelAcabadoSel).m_ide_acabado)
                            Else 'Solo añadimos el acabado si se va a mostrar
                                If l_alAcabadosAnadidos.Contains(CType(l_elementoMueble, PanelAcabadoSel).m_ide_acabado) = False Then
                                    'Agrupamos los acabados por la descripción de su parte (si ya existe lo concateno sino lo añado).
                                    'Hashtable{Descripcion_Parte, acabados}
                                    Dim drrAcabado() As DataRow = CatalogData.Tables("g_lppaced_laminas").Select("GLPPACED_OP_ID=" & CType(l_elementoMueble, PanelAcabadoSel).m_ide_acabado)
                                    If drrAcabado.Length > 0 Then
                                        ' The table is keyed by part description, and its value is
                                        ' the "|"-joined list of finish ids.
                                        If lhtaAgrupandoAcabados.ContainsKey(drrAcabado(0)("GLPPA_DESCRIPCION")) Then
                                            lhtaAgrupandoAcabados(drrAcabado(0)("GLPPA_DESCRIPCION")) = lhtaAgrupandoAcabados(drrAcabado(0)("GLPPA_DESCRIPCION")) & "|" & CType(l_elementoMueble, PanelAcabadoSel).m_ide_acabado
                                        Else
                                            lhtaAgrupandoAcabados.Add(drrAcabado(0)("GLPPA_DESCRIPCION"), CType(l_elementoMueble, PanelAcabadoSel).m_ide_acabado)
                                        End If
                                    End If
                                    ' y creo elemento acabado
                                    l_PanelAcabadoSel = New PanelAcabadoSel
                                    l_PanelAcabadoSel.m_ref = CType(l_elementoMueble, PanelAcabadoSel).m_ref
                                    l_PanelAcabadoSel.m_res = CType(l_elementoMueble, PanelAcabadoSel).m_res.Trim
                                    l_PanelAcabadoSel.m_id_linea_detalle_acabado = CType(l_elementoMueble, PanelAcabadoSel).m_id_linea_detalle_acabado
                                    l_PanelAcabadoSel.m_indice = CType(l_elementoMueble, PanelAcabadoSel).m_indice
                                    l_PanelAcabadoSel.picAcabado.Image = CType(l_elementoMueble, PanelAcabadoSel).picAcabado.Image
                                    l_PanelAcabadoSel.lblParte.Text = CType(l_elementoMueble, PanelAcabadoSel).lblParte.Text
                                    l_PanelAcabadoSel.lblAcabado.Text = CType(l_elementoMueble, PanelAcabadoSel).lblAcabado.Text
                                    l_PanelAcabadoSel.m_ide_acabado = CType(l_elementoMueble, PanelAcabadoSel).m_ide_acabado
                                    l_PanelAcabadoSel.m_tipo_acabado = CType(l_elementoMueble, PanelAcabadoSel).m_tipo_acabado
                                    l_PanelAcabadoSel.m_posicion = CType(l_elementoMueble, PanelAcabadoSel).m_posicion
                                    l_PanelAcabadoSel.m_ide_opcion = CType(l_elementoMueble, PanelAcabadoSel).m_ide_opcion
                                    l_PanelAcabadoSel.m_posicion_opcion = CType(l_elementoMueble, PanelAcabadoSel).m_posicion_opcion
                                    l_PanelAcabadoSel.m_acabado_style = CType(l_elementoMueble, PanelAcabadoSel).m_acabado_style
                                    ' m_indice_mueble becomes the panel's position among the added
                                    ' controls of flPanelMueble. On the next click the header is
                                    ' found by comparing this value with a running counter over
                                    ' the same controls, so both must keep the same order.
                                    l_PanelAcabadoSel.m_indice_mueble = l_integer_contAcabados

                                    l_PanelAcabadoSel.BackColor = Color.White
                                    ' A click on the new header's image opens the options of that
                                    ' finish.
                                    AddHandler l_PanelAcabadoSel.picAcabado.Click, AddressOf LoadAcabadoOptions

                                    If Not CType(l_elementoMueble, PanelAcabadoSel).m_mostrar Then
                                        l_PanelAcabadoSel.Visible = False
                                    End If

                                    l_ucGrupo.flPanelMueble.Controls.Add(l_PanelAcabadoSel)
                                    l_integer_contAcabados += 1

                                    l_alAcabadosAnadidos.Add(CType(l_elementoMueble, PanelAcabadoSel).m_ide_acabado)

                                    'Comprobamos si tenemos que seleccionar alguno de los elementos
                                    If lint_acabadoSeleccionado = CType(l_elementoMueble, PanelAcabadoSel).m_ide_acabado Then
                                        ' The new header panel for the selected finish replaces
                                        ' the old reference, because the old panels were just
                                        ' removed. The next click reads PanelAcabados.Tag to find
                                        ' the header and its parent panel.
                                        PanelAcabados.Tag = l_PanelAcabadoSel
                                    End If
                                End If
                            End If

                        Next
                    Next

                    For Each ldicPartes As DictionaryEntry In lhtaAgrupandoAcabados
                        'Obtengo la posición de cadenas de cada elemento para saber que elementos sobreponer

                        Dim lArrayOpciones() As String = CStr(ldicPartes.Value).Split("|"c)

                        ' A description with one finish id keeps its panel as it is. With several,
                        ' the first id becomes the header that shows the group description and
                        ' carries the group in m_partes_agrupadas, and the others are hidden.
                        If lArrayOpciones.Length > 1 Then
                            Dim lint_contOpciones As Integer

                            'i = 0 sera la cabecera de opciones
                            For lint_contOpciones = 0 To lArrayOpciones.Length - 1
                                For Each lctr_elemento As PanelAcabadoSel In l_ucGrupo.flPanelMueble.Controls

                                    If CType(lArrayOpciones(lint_contOpciones), Double) = lctr_elemento.m_ide_acabado Then
                                        If lint_contOpciones = 0 Then
                                            'Cabecera, le cambio el texto por la agrupación a la que corresponde
                                            lctr_elemento.lblParte.Text = CStr(ldicPartes.Key)

                                            'Le agrego la tabla de Hahstables sobre la que aplico las imagenes de las piezas
                                            lctr_elemento.m_partes_agrupadas = New Hashtable
                                            lctr_elemento.m_partes_agrupadas.Add(ldicPartes.Key, ldicPartes.Value)
                                        Else
                                            lctr_elemento.Visible = False
                                            lctr_elemento.m_mostrar = False
                                        End If

                                        ' Only the first panel with a given id is changed for each
                                        ' id in the group.
                                        Exit For
                                    End If
                                Next
                            Next

                        End If
                    Next

                    l_ucGrupo.flPanelMueble.Refresh()

                    Dim l_dbl_precio As Double = 0

                    ' The price starts at 0 on every call and is computed again from the whole
                    ' group. Incomplete components may be reported through
                    ' l_drcComponentesCatalogoIncompletos, which starts as Nothing.
                    CalculateGroupPrice(l_ucGrupo, l_dbl_precio, l_drcComponentesCatalogoIncompletos, Nothing)

                    'Redondeo el precio
                    l_ucGrupo.precio = CDbl(DataLayer.DL_General.soloEnteros(l_dbl_precio))

                    'Asigno el rpecio al grupo
                    AppGlobals.AppData.gg_ldGrupos.punto = l_dbl_precio
                    AppGlobals.AppData.gg_ldGrupos.precio = l_dbl_precio
                    AppGlobals.AppData.gg_ldGrupos.importe = l_dbl_precio
                    AppGlobals.AppData.gg_ldGrupos.importe_neto = l_dbl_precio

                    ' Any special amount or special increase is cleared, so the new price does not
                    ' carry an earlier adjustment.
                    AppGlobals.AppData.gg_ldGrupos.importe_especial = 0
                    AppGlobals.AppData.gg_ldGrupos.incremento_especial_moneda = 0

                    Do While l_ucGrupo.FlowLayoutPanel1.Controls.Count > 0
                        l_ucGrupo.FlowLayoutPanel1.Controls(0).Dispose()
                    Loop

                    ' The header shows the new price and any incomplete components.
                    l_ucGrupo.FlowLayoutPanel1.Controls.Add(BuildPriceHeaderPanel(l_dbl_precio, l_drcComponentesCatalogoIncompletos))

                ElseIf l_ucGrupo.TabControlMuebleDespiece.SelectedIndex = 1 Then
                    'Single click en elemento de la cabecera, (recargamos la vista detallada)
                    'Esto ocurre cuando estamos seleccionando acabados para los distintos muebles de un grupo

                    'Guardamos la lista de opciones de cada mueble
                    Dim l_arrayOpciones(,) As String = Nothing
                    'Almacen en el que guardaremos el estilo de cada opcion
                    Dim alLaminas As New ArrayList()
                    Dim cadenaTextoClave As String = "1"

                    'Array de preguntas.
                    Dim laPreguntas As New ArrayList
                    Dim lArPosiciones As New ArrayList

                    Dim lint_cont_opciones As Integer = 0

                    Dim lStr_posiciones As String = "PZ."
                    Dim lstr_acabado As String = "OC."

                    'Estructura de datos en la que guardaremos cada posición y el codigo de acabado detallado.
                    Dim larrayTabla_posiciones_opcion As New ArrayList
                    Dim larrayTabla_acabado_detallado As New ArrayList

                    For Each elementoAcabado As Control In l_panelFlotante.Controls
                        '0 la referencia a la fila (su posición) y la posicion de la columna.
                        ReDim Preserve l_arrayOpciones(1, lint_cont_opciones)

                        ' Only the header whose m_indice equals its position takes the values of
                        ' the clicked option. All others add their current values, so the key and
                        ' the arrays always hold one entry per header panel.
                        If l_elementoMueble.m_indice = lint_cont_opciones Then
                            'Establecemos el estilo propio para las piezas a actualizar.
                            l_arrayOpciones(0, lint_cont_opciones) = CType(elementoAcabado, PanelAcabadoSel).m_ide_acabado
                            l_arrayOpciones(1, lint_cont_opciones) = CType(elementoAcabado, PanelAcabadoSel).m_tipo_acabado

                            alLaminas.Add(CType(elementoAcabado, PanelAcabadoSel).m_acabado_style)

                            'Creamos la cadena general.
                            cadenaTextoClave &= CType(l_panel_seleccionado, PanelAcabado).m_posicion_opcion & "."

                            'Establecemos los valores de las opciones del componente
                            CType(elementoAcabado, PanelAcabadoSel).m_posicion_opcion = l_panel_seleccionado.m_posicion_opcion
                            CType(elementoAcabado, PanelAcabadoSel).m_ide_opcion = l_panel_seleccionado.m_ide_opcion
                            CType(elementoAcabado, PanelAcabadoSel).m_posicion = l_panel_seleccionado.m_posicion
                            CType(elementoAcabado, PanelAcabadoSel).picAcabado.Image = l_panel_seleccionado.PictureBox1.Image
                            CType(elementoAcabado, PanelAcabadoSel).lblAcabado.Text = l_panel_seleccionado.lblTextoAcabado.Text

                        Else
                            l_arrayOpciones(0, lint_cont_opciones) = CType(elementoAcabado, PanelAcabadoSel).m_ide_acabado
                            l_arrayOpciones(1, lint_cont_opciones) = CType(elementoAcabado, PanelAcabadoSel).m_tipo_acabado

                            alLaminas.Add(CType(elementoAcabado, PanelAcabadoSel).m_acabado_style)

                            cadenaTextoClave &= CType(elementoAcabado, PanelAcabadoSel).m_posicion_opcion & "."
                        End If


                        'Agrupamos por posición y el código de acabado respectivo.
                        lStr_posiciones &= lint_cont_opciones & "-" & CType(elementoAcabado, PanelAcabadoSel).m_posicion & "."

                        lstr_acabado &= CType(elementoAcabado, PanelAcabadoSel).lblParte.Text.Trim & "-" & CType(elementoAcabado, PanelAcabadoSel).lblAcabado.Text.Trim & "."

                        larrayTabla_posiciones_opcion.Add(lint_cont_opciones.ToString & "-" & CType(elementoAcabado, PanelAcabadoSel).m_posicion)
                        larrayTabla_acabado_detallado.Add(CType(elementoAcabado, PanelAcabadoSel).lblParte.Text & "-" & CType(elementoAcabado, PanelAcabadoSel).lblAcabado.Text)
                        lint_cont_opciones += 1
                    Next

                    ' Trim only removes surrounding spaces, so the trailing "." separators stay in
                    ' the strings.
                    lStr_posiciones = lStr_posiciones.Trim
                    lstr_acabado = lstr_acabado.Trim
                    cadenaTextoClave = cadenaTextoClave.Trim

                    If lstr_acabado.EndsWith("||") Then
                        lstr_acabado = lstr_acabado.Substring(0, lstr_acabado.Length - 1).Trim
                    End If

                    'Actualizamos la cadena de posiciones y de acabados para poder mostrarlas.
                    AppGlobals.AppData.gg_ldGrupos.posiciones = lStr_posiciones
                    AppGlobals.AppData.gg_ldGrupos.acabados = lstr_acabado

                    'Recuperando las laminas que el cliente demanda.
                    DataLayer.DL_General.recuperarCondicionados(l_arrayOpciones, alLaminas, cadenaTextoClave, laPreguntas, lArPosiciones)

                    lint_cont_opciones = 0
                    Dim opcionVisible As Boolean = True

                    For Each elementoAcabado As Control In l_panelFlotante.Controls

                        If CType(elementoAcabado, PanelAcabadoSel).m_tipo_acabado = "LAMINAS" Then
                            If laPreguntas.Contains(CType(elementoAcabado, PanelAcabadoSel).m_acabado_style) Then
                                CType(elementoAcabado, PanelAcabadoSel).Visible = True
                                CType(elementoAcabado, PanelAcabadoSel).m_mostrar = True
                            Else
                                CType(elementoAcabado, PanelAcabadoSel).Visible = False
                                CType(elementoAcabado, PanelAcabadoSel).m_mostrar = False
                            End If
                        ElseIf CType(elementoAcabado, PanelAcabadoSel).m_tipo_acabado = "MATERIAL" Then
                            If lArPosiciones.Contains(CType(elementoAcabado, PanelAcabadoSel).m_acabado_style) Then
                                CType(elementoAcabado, PanelAcabadoSel).Visible = True
                                CType(elementoAcabado, PanelAcabadoSel).m_mostrar = True
                            Else
                                CType(elementoAcabado, PanelAcabadoSel).Visible = False
                                CType(elementoAcabado, PanelAcabadoSel).m_mostrar = False
                            End If
                        End If

                        ' The second "|"-separated part of the clicked panel's Name is read as a
                        ' header index. A name without "|" throws, and the exception only reaches
                        ' the log.
                        If lint_cont_opciones = CType(l_array_controlNombre(1), Double) Then
                            opcionVisible = CType(elementoAcabado, PanelAcabadoSel).m_mostrar
                        End If

                        lint_cont_opciones += 1
                    Next

                    Dim l_dbl_precio As Double = 0

                    CalculateGroupPrice(l_ucGrupo, l_dbl_precio, l_drcComponentesCatalogoIncompletos, Nothing)

                    'Redondeo el precio
                    l_ucGrupo.precio = CDbl(DataLayer.DL_General.soloEnteros(l_dbl_precio))

                    'Establezco precio
                    AppGlobals.AppData.gg_ldGrupos.punto = l_dbl_precio
                    AppGlobals.AppData.gg_ldGrupos.precio = l_dbl_precio
                    AppGlobals.AppData.gg_ldGrupos.importe = l_dbl_precio
                    AppGlobals.AppData.gg_ldGrupos.importe_neto = l_dbl_precio
                    AppGlobals.AppData.gg_ldGrupos.importe_especial = 0
                    AppGlobals.AppData.gg_ldGrupos.incremento_especial_moneda = 0

                    Do While l_ucGrupo.FlowLayoutPanel1.Controls.Count > 0
                        l_ucGrupo.FlowLayoutPanel1.Controls(0).Dispose()
                    Loop

                    l_ucGrupo.FlowLayoutPanel1.Controls.Add(BuildPriceHeaderPanel(l_dbl_precio, l_drcComponentesCatalogoIncompletos))

                End If
            End If

        Catch ex As Exception
            ' An exception is logged and not rethrown, so the screen can be left partly updated.
            DataLayer.DL_General.escribirFicheroLog(l_control & TAB & ex.TargetSite.Name & TAB & ex.ToString)
        End Try
    End Sub

    Private Sub ShowPieceDetails(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim l_bInfo As Boolean = True
        Try
            'Recuperamos el control de informacion del grupo.
            Dim l_ucGrupo As ucPanelInfoGrupo = CType(CType(sender, Control).Parent.Parent.Parent.Parent, ucPanelInfoGrupo)

            ' With nothing selected there is nothing to show, so the despiece is left as it is.
            If CType(sender, ListView).SelectedIndices.Count = 0 Then
                Exit Sub
            End If

            If CType(sender, ListView).Items(CType(sender, ListView).SelectedIndices(0)) IsNot Nothing Then
                l_ucGrupo.flPanelDespiece.Controls.Clear()

                If PanelTodosAcabados.Visible = True Then
                    PanelTodosAcabados.Visible = False
                End If

                'Añadimos las piezas del grupo seleccionado al despiece
                Dim l_pieza As Object
                For Each l_pieza In CType(sender, ListView).Items(CType(sender, ListView).SelectedIndices(0)).Tag

                    ' Only the first piece fills the image, reference and size labels.
                    If l_bInfo Then
                        l_ucGrupo.PboxImagen.Image = CType(l_pieza, PanelAcabadoSel).m_imagen_parte
                        l_ucGrupo.LblRef.Text = CType(l_pieza, PanelAcabadoSel).m_ref
                        l_ucGrupo.LblAlto.Text = CType(l_pieza, PanelAcabadoSel).m_alto
                        l_ucGrupo.LblAncho.Text = CType(l_pieza, PanelAcabadoSel).m_ancho
                        l_ucGrupo.LblFondo.Text = CType(l_pieza, PanelAcabadoSel).m_fondo

                        l_bInfo = False
                    End If

                    ' Adding a control to another parent removes it from its previous one, so
                    ' these panels move into the despiece rather than being copied.
                    l_ucGrupo.flPanelDespiece.Controls.Add(CType(l_pieza, Control))
                Next
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(l_control & TAB & ex.TargetSite.Name & TAB & ex.ToString)
        End Try
    End Sub

    Private Sub TabSelectedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim l_tab As ucPanelInfoGrupo = CType(CType(sender, TabControl).Parent.Parent, ucPanelInfoGrupo)

            ' Tab 0 shows the group's own image, code and sizes and empties the despiece.
            If l_tab.TabControlMuebleDespiece.SelectedIndex = 0 Then
                l_tab.PboxImagen.Image = l_tab.imagen_entidad
                l_tab.LblRef.Text = l_tab.codigo
                l_tab.LblAlto.Text = l_tab.alto
                l_tab.LblAncho.Text = l_tab.ancho
                l_tab.LblFondo.Text = l_tab.fondo

                l_tab.flPanelDespiece.Controls.Clear()

            ElseIf l_tab.TabControlMuebleDespiece.SelectedIndex = 1 Then
                ' Selecting the first piece fails on an empty list, and the empty Catch then ends
                ' the handler without a message.
                l_tab.LstPiezas.Items(0).Selected = True
                ' The handler is called directly with the list as sender, so the despiece is
                ' filled for the piece just selected.
                ShowPieceDetails(l_tab.LstPiezas, New EventArgs)
            End If

        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
