' Fills the catalog gallery's empty group and element info panels with image, dimensions, finishes
' and price data read from the OLE DB catalog. It also handles the print button, the "always show"
' preference checkbox and the list of catalogs for the selected item. crearPanelInfo_aux reloads
' the catalog rows on each call, fills at most two empty panels, and disables _refreshTimer once
' no empty panel remains. The panel_vacio flag on each panel is the state that keeps a panel from
' being filled twice. SaveCheckPreference rewrites the en_catalogo preference and then rebuilds
' DetailList through LoadCatalogItems, which may open the preferred catalog directly.
Imports System.Data.OleDb

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the empty info panels in GalleryPanel in small batches. _isInitialized stays True for
    ''' the whole call and is reset in Finally, including on the early return when nothing is left
    ''' to fill. Each pass re-reads the catalog table. For each empty panel it then looks up the row
    ''' by id_entidad, loads the image and dimensions, computes the price and wires the panel's
    ''' events.
    ''' </summary>
    Public Sub crearPanelInfo_aux()
        Try
            _isInitialized = True
            Dim ds As DataSet
            Dim adaptador As OleDbDataAdapter
            Dim cmd As OleDbCommand
            Dim m_titulo As String = NOMBRE_APLICACION
            Dim fila As DataRow()
            Dim imagen_producto As Bitmap = Nothing
            Dim indice_panel As Integer = 0
            Dim tabla_dimensiones_elem As String
            Dim ref_elem As String
            Dim res_elem As String
            Dim ancho_elem As String
            Dim fondo_elem As String
            Dim alto_elem As String
            Dim valor_ancho_elemento As Integer
            Dim precio_acu_elem As Double
            Dim precio_total_grupo As Double = 0
            Dim numero_caracteres_linea_grupo As Integer
            Dim numero_caracteres_linea_elemento As Integer
            Dim precio_elemento As Double
            Dim precio_partes_elemento As Double = 0
            Dim array_acabados_grupo As ArrayList = Nothing
            Dim array_descripciones_grupo As ArrayList = Nothing
            Dim array_acabados_elemento As ArrayList
            Dim array_descripciones_elemento As ArrayList
            Dim tabla_ref As String
            Dim tabla_ancho As String = "campo10"
            Dim tabla_alto As String = "campo11"
            Dim tabla_fondo As String = NOMBRE_APLICACION
            Dim intercalar As Boolean = False
            Dim contador As Integer = 0
            Dim lista_nodos_selec_elemento As Control() = New Control() {}
            Dim index_panel_nodos As Integer = 0
            Dim tiene_composicion As Boolean = False
            Dim redondear As Boolean = False
            Dim tamano_acabado_elemento As Integer
            ' Cap on panels filled per call. contador counts only panels whose row was found, so
            ' with five empty panels that all have rows, one call fills two and leaves three still
            ' flagged empty.
            Dim num_paneles As Integer = 2
            Dim pps_precio_todas_filas As ArrayList = Nothing
            Dim pps_precio_todas_filas_elemento As ArrayList = Nothing
            Dim arraylist_ref As ArrayList = Nothing
            Dim arraylist_ref_elemento As ArrayList = Nothing
            Dim hay_paneles_grupos As Boolean = False
            ' Pre-scan: any group or element panel still flagged panel_vacio means there is work
            ' to do, and the scan stops at the first one found.
            For Each ctl As Control In Me.GalleryPanel.Controls
                Dim s_tipo_control As String = ctl.GetType.Name
                If s_tipo_control = "ucPanelInfoGrupo" Then
                    Dim pic As ucPanelInfoGrupo = ctl
                    If pic.panel_vacio Then
                        hay_paneles_grupos = True
                        Exit For
                    End If
                ElseIf s_tipo_control = "ucPanelInfoElemento" Then
                    Dim pic As ucPanelInfoElemento = ctl
                    If pic.panel_vacio Then
                        hay_paneles_grupos = True
                        Exit For
                    End If
                End If
            Next
            ' With nothing left to fill, the refresh timer is switched off; the Finally block
            ' still runs on this Exit Sub.
            If Not hay_paneles_grupos Then
                Me._refreshTimer.Enabled = False
                Exit Sub
            End If
            Me.GalleryPanel.Refresh()
            ds = New DataSet
            ' All rows of the table named by _catalogFilter are loaded once into TablaFILAS, and
            ' each panel is matched against them by CAMPO0. cmd is reused for every count and
            ' price query below.
            adaptador = New OleDbDataAdapter("SELECT * FROM " & _catalogFilter & " order by campo2", AppGlobals.AppData.gg_cnCatalogo)
            adaptador.Fill(ds, "TablaFILAS")
            cmd = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
            For Each ctl As Control In Me.GalleryPanel.Controls
                If contador >= num_paneles Then
                    Exit For
                End If
                Dim s_tipo_control As String = ctl.GetType.Name
                If s_tipo_control = "ucPanelInfoGrupo" Then
                    Dim pic As ucPanelInfoGrupo = ctl
                    If pic.panel_vacio Then
                        ' The flag is cleared before the row lookup. A panel with no matching row
                        ' is therefore also treated as done and never retried, but it does not
                        ' count toward num_paneles.
                        pic.panel_vacio = False
                        fila = ds.Tables("TablaFILAS").Select("CAMPO0=" & CStr(pic.id_entidad))
                        If fila.Length > 0 Then
                            imagen_producto = GetElementImage(pic.id_entidad)
                            pic.PboxImagen.Image = imagen_producto
                            pic.imagen_entidad = imagen_producto
                            ref_elem = NOMBRE_APLICACION
                            res_elem = "NOMBRE_APLICACION"
                            ancho_elem = "NOMBRE_APLICACION"
                            fondo_elem = NOMBRE_APLICACION
                            tabla_ref = "campo9"
                            ' The three strings are seeded before LoadCatalogData and read back
                            ' afterwards. Whatever they hold then fills the width, height and
                            ' depth labels and properties, in that order.
                            LoadCatalogData(pic.id_entidad, tabla_ref, ref_elem, res_elem, ancho_elem)
                            pic.LblRef.Text = pic.codigo
                            pic.LblAncho.Text = ref_elem
                            pic.LblAlto.Text = res_elem
                            pic.LblFondo.Text = ancho_elem
                            pic.ancho = ref_elem
                            pic.alto = res_elem
                            pic.fondo = ancho_elem
                            ' ExecuteScalar returns the number of child rows, and its conversion
                            ' to Boolean makes any nonzero count mean the group is a composition.
                            cmd.CommandText = "SELECT COUNT(*) FROM DOC_COMPOSICIONES WHERE ID_ENTIDAD_PADRE=" & CStr(pic.id_entidad)
                            tiene_composicion = cmd.ExecuteScalar
                            If tiene_composicion Then
                                pic.compo = True
                                pic.ref_compo = pic.codigo.ToUpper
                                ' A composition is priced as a whole by recuperarComposicion. Its
                                ' price becomes the only entry of the row-price list, and
                                ' arraylist_ref stays empty, so FlowLayoutPanel2 is left
                                ' untouched.
                                precio_total_grupo = Me.recuperarComposicion(pic.codigo, 2, pic)
                                pps_precio_todas_filas = New ArrayList
                                pps_precio_todas_filas.Add(precio_total_grupo)
                                arraylist_ref = New ArrayList
                            Else
                                ' recuperarAcabadosGrupo fills flPanelMueble with PanelAcabadoSel
                                ' controls, and only those with m_mostrar set feed the price
                                ' query.
                                Me.recuperarAcabadosGrupo(ds, fila(0), pic)
                                array_acabados_grupo = New ArrayList
                                array_descripciones_grupo = New ArrayList

                                For Each pnl_nodo_acab As Control In pic.flPanelMueble.Controls
                                    If Not CType(pnl_nodo_acab, PanelAcabadoSel).m_mostrar Then
                                    Else
                                        Dim indice As String = CStr(CType(pnl_nodo_acab, PanelAcabadoSel).m_indice)
                                        Dim posicion As String = CStr(CType(pnl_nodo_acab, PanelAcabadoSel).m_posicion)
                                        Dim posicion_opcion As Integer = CType(pnl_nodo_acab, PanelAcabadoSel).m_posicion_opcion
                                        ' Each finish is encoded as index and position joined by a
                                        ' double bar, and its description as part and finish
                                        ' joined by an arrow, kept in matching order in the two
                                        ' lists.
                                        array_acabados_grupo.Add(indice & "||" & posicion)
                                        array_descripciones_grupo.Add(CType(pnl_nodo_acab, PanelAcabadoSel).lblParte.Text & " ==> " & CType(pnl_nodo_acab, PanelAcabadoSel).lblAcabado.Text)
                                    End If
                                Next

                                arraylist_ref = New ArrayList
                                ' Group price in mode 3; the row-price list and arraylist_ref
                                ' handed to obtenerPrecio are the ones displayed further down.
                                precio_total_grupo = DataLayer.DL_General.obtenerPrecio(pic.id_entidad, _
                                                                pic.codigo, _
                                                                pic.resumen, _
                                                                pic.descripcion, _
                                                                3, _
                                                                array_acabados_grupo, _
                                                                array_descripciones_grupo, _
                                                                pic.ancho, _
                                                                pic.fondo, _
                                                                pic.alto, _
                                                                cmd, _
                                                                pps_precio_todas_filas, _
                                                                g_catalogoDLS, arraylist_ref)
                                ' Element prices are summed when the group has no price of its own
                                ' or when _accumulateGroupPrices is set. In the second case they
                                ' are added on top of the group price: a group price of 100 with
                                ' pieces of 40 and 25 gives 165.
                                If precio_total_grupo = 0 Or _accumulateGroupPrices Then
                                    tamano_acabado_elemento = 0
                                    ref_elem = "campo9"
                                    res_elem = "campo13"
                                    ancho_elem = "campo10"
                                    alto_elem = "campo11"
                                    fondo_elem = NOMBRE_APLICACION
                                    precio_acu_elem = 0
                                    precio_elemento = 0
                                    'Obtiene los acabados del elemento (si los tiene). 
                                    'Ahora el precio del grupo lo acumula con todos los elementos del grupo.
                                    For Each tn As Windows.Forms.ListViewItem In pic.LstPiezas.Items
                                        ' The finish lists are recreated for each piece so that
                                        ' each price query sees only that piece's finishes.
                                        array_acabados_elemento = New ArrayList
                                        array_descripciones_elemento = New ArrayList
                                        tamano_acabado_elemento = 0
                                        ' Each piece's Tag holds its finish panels. The entity id,
                                        ' reference and dimensions used for pricing are those of
                                        ' the last panel in the list, while every panel adds one
                                        ' encoded finish and one description.
                                        For Each acab_panel As PanelAcabadoSel In tn.Tag
                                            valor_ancho_elemento = acab_panel.m_ide_enidad
                                            ref_elem = acab_panel.m_ref
                                            res_elem = acab_panel.m_res
                                            ancho_elem = acab_panel.m_ancho
                                            alto_elem = acab_panel.m_alto
                                            fondo_elem = acab_panel.m_fondo
                                            Dim indice As String = CStr(acab_panel.m_indice)
                                            Dim posicion As String = CStr(acab_panel.m_posicion)
                                            array_acabados_elemento.Add(indice & "||" & posicion)
                                            array_descripciones_elemento.Add(acab_panel.lblParte.Text & " ==> " & acab_panel.lblAcabado.Text)
                                            tamano_acabado_elemento += 1
                                        Next
                                        pps_precio_todas_filas_elemento = New ArrayList
                                        precio_elemento = DataLayer.DL_General.obtenerPrecio(valor_ancho_elemento, _
                                                                        ref_elem, _
                                                                        res_elem, _
                                                                        CATALOGO_ELEMENTOS, _
                                                                        2, _
                                                                        array_acabados_elemento, _
                                                                        array_descripciones_elemento, _
                                                                        ancho_elem, _
                                                                        fondo_elem, _
                                                                        alto_elem, _
                                                                        cmd, _
                                                                        pps_precio_todas_filas_elemento, _
                                                                        g_catalogoDLS, Nothing)
                                        ' A zero price discards any row prices returned for that
                                        ' piece before its price is added to the running sum.
                                        If precio_elemento = 0 Then
                                            pps_precio_todas_filas_elemento = New ArrayList
                                        End If
                                        precio_acu_elem += precio_elemento
                                        If pps_precio_todas_filas_elemento.Count > 0 Then
                                        End If
                                    Next
                                    precio_total_grupo += precio_acu_elem
                                End If
                            End If
                            ' The label, the price field and the text box all show the total
                            ' reduced to whole numbers by soloEnteros.
                            pic.LblPuntos.Text = "Precio: " & DataLayer.DL_General.soloEnteros(precio_total_grupo)
                            pic.precio = DataLayer.DL_General.soloEnteros(precio_total_grupo)
                            pic.TxtPuntos.Text = DataLayer.DL_General.soloEnteros(precio_total_grupo)
                            pic.FlowLayoutPanel1.Controls.Clear()
                            ' The header panel is built from the total and the row-price list. The
                            ' info panel is added only when reference lines came back. The count
                            ' that BuildInfoPanel leaves in numero_caracteres_linea_grupo, reset
                            ' to 0 beforehand, is added to the panel height.
                            flowLayoutPanel_add(pic.FlowLayoutPanel1, BuildPriceHeaderPanel(precio_total_grupo, pps_precio_todas_filas))
                            If arraylist_ref.Count > 0 Then
                                numero_caracteres_linea_grupo = 0
                                pic.FlowLayoutPanel2.Controls.Clear()
                                flowLayoutPanel_add(pic.FlowLayoutPanel2, BuildInfoPanel(arraylist_ref, numero_caracteres_linea_grupo))
                                pic.Height = pic.Height + numero_caracteres_linea_grupo
                            End If
                            ' Handlers are attached only here, after panel_vacio was cleared. A
                            ' later call therefore skips this panel and does not attach them twice
                            ' unless the flag is set back to True.
                            AddHandler pic.BtnAnadirAlPresupuesto.Click, AddressOf OnActionButtonClick
                            AddHandler pic.LstPiezas.SelectedIndexChanged, AddressOf OnItemSelectionChanged
                            AddHandler pic.TabControlMuebleDespiece.SelectedIndexChanged, AddressOf OnTabSelectedIndexChanged
                            AddHandler pic.TxtCodigo.Enter, AddressOf OnNameTextChanged
                            AddHandler pic.TxtResumen.Enter, AddressOf OnCodeTextChanged
                            AddHandler pic.TxtPuntos.Enter, AddressOf OnValueTextChanged
                            AddHandler pic.TxtCodigo.Leave, AddressOf OnNameValidating
                            AddHandler pic.TxtResumen.Leave, AddressOf OnCodeValidating
                            AddHandler pic.TxtPuntos.Leave, AddressOf OnValueValidating
                            contador += 1
                        End If
                    End If
                ElseIf s_tipo_control = "ucPanelInfoElemento" Then
                    Dim pic As ucPanelInfoElemento = ctl
                    If pic.panel_vacio Then
                        pic.panel_vacio = False
                        fila = ds.Tables("TablaFILAS").Select("CAMPO0=" & CStr(pic.id_entidad))
                        If fila.Length > 0 Then
                            ' The second assignment overrides the first, so the element panel ends
                            ' with the colour RGB 135,158,201.
                            pic.BackColor = Color.Blue
                            pic.BackColor = Color.FromArgb(135, 158, 201)
                            imagen_producto = GetElementImage(pic.id_entidad)
                            pic.GetPboxImagen().Image = imagen_producto
                            ref_elem = NOMBRE_APLICACION
                            alto_elem = NOMBRE_APLICACION
                            fondo_elem = "NOMBRE_APLICACION"
                            tabla_ref = "campo9"
                            tabla_dimensiones_elem = "campo13"
                            pic.Refresh()
                            ' Element dimensions are read with the campo13 column name. The three
                            ' strings read back afterwards fill the width, height and depth labels
                            ' and properties.
                            LoadCatalogData(pic.id_entidad, tabla_dimensiones_elem, ref_elem, alto_elem, fondo_elem)
                            pic.GetLblAncho().Text = ref_elem
                            pic.GetLblAlto().Text = alto_elem
                            pic.GetLblFondo().Text = fondo_elem
                            pic.ancho = ref_elem
                            pic.alto = alto_elem
                            pic.fondo = fondo_elem
                            pic.Refresh()
                            ' recuperarAcabadosElemento receives the two element lists, and the
                            ' price call below uses them as they stand after it returns.
                            Me.recuperarAcabadosElemento(ds, fila(0), pic, array_descripciones_elemento, array_acabados_elemento)
                            arraylist_ref_elemento = New ArrayList
                            pic.Refresh()
                            ' Element price in mode 2. It reuses pps_precio_todas_filas, the same
                            ' variable the group branch sets, for the row prices shown in the
                            ' header panel.
                            precio_partes_elemento = DataLayer.DL_General.obtenerPrecio(pic.id_entidad, _
                                            pic.codigo, _
                                            pic.resumen, _
                                            pic.descripcion, _
                                            2, _
                                            array_acabados_elemento, _
                                            array_descripciones_elemento, _
                                            pic.ancho, _
                                            pic.fondo, _
                                            pic.alto, _
                                            cmd, _
                                            pps_precio_todas_filas, _
                                            g_catalogoDLS, arraylist_ref_elemento)
                            pic.GetFlowLayoutPanel1().Controls.Clear()
                            flowLayoutPanel_add(pic.GetFlowLayoutPanel1(), BuildPriceHeaderPanel(precio_partes_elemento, pps_precio_todas_filas))
                            ' As in the group branch, the info panel and the extra height come
                            ' from the reference lines returned by the price query.
                            If arraylist_ref_elemento.Count > 0 Then
                                numero_caracteres_linea_elemento = 0
                                pic.GetFlowLayoutPanel2().Controls.Clear()
                                flowLayoutPanel_add(pic.GetFlowLayoutPanel2(), BuildInfoPanel(arraylist_ref_elemento, numero_caracteres_linea_elemento))
                                pic.Height = pic.Height + numero_caracteres_linea_elemento
                            End If
                            ' Unlike the group panel, the element price is stored and displayed as
                            ' is, without soloEnteros.
                            pic.precio = precio_partes_elemento
                            pic.GetTxtPuntos().Text = CStr(precio_partes_elemento)
                            AddHandler pic.GetBtnAnadirAlPresupuesto().Click, AddressOf OnActionButtonClick
                            AddHandler pic.GetTxtCodigo().Enter, AddressOf OnNameTextChanged
                            AddHandler pic.GetTxtResumen().Enter, AddressOf OnCodeTextChanged
                            AddHandler pic.GetTxtPuntos().Enter, AddressOf OnValueTextChanged
                            AddHandler pic.GetTxtCodigo().Leave, AddressOf OnNameValidating
                            AddHandler pic.GetTxtResumen().Leave, AddressOf OnCodeValidating
                            AddHandler pic.GetTxtPuntos().Leave, AddressOf OnValueValidating
                            contador += 1
                        End If
                    End If
                End If
            Next ctl


        Catch ex As System.Threading.ThreadAbortException
            ' An aborted thread leaves without logging, and any other error is written to the log
            ' file with the failing method's name. In both cases Finally clears _isInitialized and
            ' calls liberaMemoria.
            Exit Sub
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("CatalogoGeneral.aux " & ex.TargetSite.Name & " " & ex.ToString)
        Finally
            _isInitialized = False
            DataLayer.DL_General.liberaMemoria()
        End Try
    End Sub

    ''' <summary>
    ''' Has an empty body, so wiring it to an event has no effect.
    ''' </summary>
    Private Sub HandlePlaceholder(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the print form modally for the catalog named in DetailTab.Tag, passing the current
    ''' data set and the display options so the print matches the screen settings. Dispose is called
    ''' explicitly because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub ShowPrintDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolButton.Click
        Dim f_impresion As frmImprimirCatalogo = New frmImprimirCatalogo
        f_impresion.Owner = Me
        f_impresion.g_nombre_catalogo = Me.DetailTab.Tag
        f_impresion.DlsData = _catalogDataSet
        f_impresion.g_catalogoDLS = g_catalogoDLS
        f_impresion.g_campo_no_muestra = Me.ShowAllParts
        f_impresion.g_acum_prec_ele_gru = Me._accumulateGroupPrices
        f_impresion.g_partes_agrupadas = Me.UseGrouping
        f_impresion.ShowDialog()
        f_impresion.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the state of the active checkbox as the en_catalogo preference, deleting the old
    ''' record first so only one remains. The catalog list is then rebuilt, since LoadCatalogItems
    ''' filters on the same checkbox.
    ''' </summary>
    Private Sub SaveCheckPreference(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            DataLayer.DL_General.borrarRegistroTablaPreferencias("en_catalogo")
            If Me.GetActiveCheckBox.Checked Then
                'si estaba desactivado se almacena en la tabla de preferencias
                DataLayer.DL_General.insertarRegistroTablaPreferencias("en_catalogo", "SI")

            Else
                ' An unchecked box stores the NO constant in place of SI.
                DataLayer.DL_General.insertarRegistroTablaPreferencias("en_catalogo", NO)
            End If
            LoadCatalogItems()

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("chkMuestraSiempreNodosSelect_Click " & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds DetailList with the catalogs of the item selected in ItemList. A row is listed only
    ''' when at least one file matching its item tag and campo2 exists in the catalog folder. While
    ''' the active checkbox is unchecked, the row's campo1 value must also evaluate true. Any
    ''' exception is swallowed, leaving the list as far as it got.
    ''' </summary>
    Private Sub LoadCatalogItems()
        Dim catalogo_sel As String
        Dim i_contador As Integer = 0
        Dim fila_catalo() As DataRow
        Dim arraydir As System.IO.DirectoryInfo
        Dim filesindir As System.IO.FileInfo()
        Dim drcon As DataRow
        Dim lvi As Windows.Forms.ListViewItem
        Dim lista_nodos_selec_producto() As DataRow
        Dim lvi_auxiliar As Windows.Forms.ListViewItem
        Try
            ' With no selection the method returns before clearing anything, so DetailList keeps
            ' its previous content.
            If Me.ItemList.SelectedItems.Count = 0 Then
                Exit Sub
            Else
                catalogo_sel = Me.ItemList.SelectedItems(0).Tag
                Me.SecondTab.Text = NOMBRE_APLICACION
                Me.DetailList.Items.Clear()
                'Recupero de tabla de preferencias si el grupo de elementos se aplica para todos los productos
                fila_catalo = _listDataSet.Tables("TABLAFILAS").Select("campo1=" & _
                "'" & Me.ItemList.SelectedItems(0).Tag & "'" & NOMBRE_APLICACION)

                ' Rows come from the list data set, selected by campo1 equal to the selected
                ' item's tag.
                For Each drcon In fila_catalo
                    arraydir = New System.IO.DirectoryInfo(AppGlobals.AppData.gg_rutaCatalogosLanneRix)
                    filesindir = arraydir.GetFiles(Me.ItemList.SelectedItems(0).Tag & "_" & drcon("campo2") & NOMBRE_APLICACION)
                    ' With no catalog file on disk, the row is skipped.
                    If filesindir.Length = 0 Then
                    Else
                        If Not Me.GetActiveCheckBox.Checked And Not drcon("campo1") Then
                            Continue For
                        End If
                        lvi = New System.Windows.Forms.ListViewItem()
                        ' Entries whose NombreVisible value is false are shown in red.
                        If Not drcon("NombreVisible") Then
                            lvi.ForeColor = Color.Red
                        Else
                            lvi.ForeColor = Color.Black
                        End If
                        ' The display text falls back from largodescripcion to descripcion to
                        ' referencia, and to id when referencia is null. It is always trimmed
                        ' and upper-cased.
                        If Not IsDBNull(drcon("referencia")) Then
                            If Not IsDBNull(drcon("Descripcion")) Then
                                ' A null largodescripcion converts to an empty string, so it also
                                ' falls through to descripcion.
                                If drcon("largodescripcion").ToString.Length > 0 Then
                                    lvi.Text = drcon("largodescripcion").ToString.Trim.ToUpper
                                Else
                                    lvi.Text = drcon("descripcion").ToString.Trim.ToUpper
                                End If
                            Else
                                lvi.Text = drcon("referencia").ToString.Trim.ToUpper
                            End If
                        Else
                            lvi.Text = drcon("id").ToString.Trim.ToUpper
                        End If
                        ' The tag is the trimmed, upper-cased reference, or an empty string when
                        ' referencia is null. It is the value the preferred-record match below
                        ' compares against.
                        lvi.Tag = drcon("referencia").ToString.Trim.ToUpper
                        Me.DetailList.Items.Add(lvi)
                    End If
                Next

                ' The add, remove and print buttons are hidden every time the list is rebuilt.
                Me.AddToolButton.Visible = False
                Me.RemoveToolButton.Visible = False
                Me.PrintToolButton.Visible = False

                Me.SubTabs.SelectedIndex = 0
                Me.DetailTab.Text = DataLayer.DL_General.traducir("Proyecto ")
                ' When a preferred record is set, its row for the selected item decides what
                ' happens if its mostrar value is false. With the checkbox unchecked, the label,
                ' tree and gallery are cleared. With it checked, the matching list entry is
                ' selected and opened through OpenSelectedCatalog.
                If Not Me._preferredCatalogRecord Is Nothing Then
                    lista_nodos_selec_producto = Me._listDataSet.Tables("TABLAFILAS").Select("CODIGO=" & "'" & Me.ItemList.SelectedItems(0).Tag & "'" & " AND campo2='" & Me._preferredCatalogRecord & "'" & NOMBRE_APLICACION)
                    If Not Me.GetActiveCheckBox.Checked Then
                        If lista_nodos_selec_producto.Length > 0 Then
                            If Not lista_nodos_selec_producto(0).Item("mostrar") Then
                                Me.ToolLabel.Text = NOMBRE_APLICACION
                                Me.CategoryTree.Nodes.Clear()
                                Me.GalleryPanel.Controls.Clear()
                            End If
                        End If
                    Else
                        If lista_nodos_selec_producto.Length > 0 Then
                            If Not lista_nodos_selec_producto(0).Item("mostrar") Then
                                For Each lvi_auxiliar In Me.DetailList.Items
                                    ' The first entry whose tag equals _preferredCatalogRecord is
                                    ' selected. OpenSelectedCatalog is called afterwards even if
                                    ' no entry matched.
                                    If lvi_auxiliar.Tag = Me._preferredCatalogRecord Then
                                        lvi_auxiliar.Selected = True
                                        Exit For
                                    End If
                                Next
                                Me.OpenSelectedCatalog(Nothing, New System.EventArgs)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#Region "Clases"


    Partial Public Class Acabados
        ''' <summary>
        ''' The constructors here set only _id, _finishes, _lookup, _label and _alias; _active
        ''' starts True and _isSelectable starts False.
        ''' </summary>
        Private _code As String
        Private _code2 As String
        Private _color As String
        Private _material As String
        Private _height As String
        Private _background As String
        Private _notes As String
        Private _id As Integer
        Private _finishes As ArrayList
        Private _lookup As SortedList
        Private _extraOptions As ArrayList
        Private _label As String
        Private _alias As String
        Private _subtitle As String
        Private _imagePath As String
        Private _comment As String
        Private _order As Integer
        Private _active As Boolean = True
        Private _isSelectable As Boolean = False
        Public Sub New()
        End Sub
        Public Sub New(ByVal p_id As Integer)
            Me._id = p_id
        End Sub
        ''' <summary>
        ''' Keeps the passed finish list and sorted list by reference, so later changes made by the
        ''' caller are seen here. p_style goes to _label and p_posicion to _alias.
        ''' </summary>
        Public Sub New(ByVal p_id As Integer, ByVal p_acabados As ArrayList, ByVal p_acabados_sel As SortedList, ByVal p_style As String, ByVal p_posicion As String)
            Me._id = p_id
            Me._finishes = p_acabados
            Me._lookup = p_acabados_sel
            Me._label = p_style
            Me._alias = p_posicion
        End Sub
        ''' <summary>
        ''' Returns _code, which none of these constructors assigns, so it is Nothing unless it is
        ''' set elsewhere.
        ''' </summary>
        Friend ReadOnly Property Title() As String
            Get
                Return _code
            End Get
        End Property
    End Class


#End Region

End Class
End Namespace
