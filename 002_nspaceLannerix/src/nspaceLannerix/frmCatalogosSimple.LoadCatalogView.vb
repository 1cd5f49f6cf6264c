' Builds the form's finish-selection view for one catalog entry, and the layout depends on pGrupo.
' Group 2 lays out final finishes as a grid of PanelAcabadosSimple tiles, one column per component
' group, then prices the highlighted selection. Group 3 builds a tree of CatalogItem/Acabados
' entries under one root node, prices each entry through DL_General.obtenerPrecio and sums the
' results into the root. Both paths start from one DataSet, dsTraduccion, holding the translation
' and catalog tables; later lookups filter it with Select. Shared form state steers the result:
' g_posiciones holds earlier chosen positions, g_control can supply dimensions, and _currentEntity
' receives measurements and totals.
Imports System.IO
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Text
Imports System.Data.OleDb
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

    ''' <summary>
    ''' pGrupo picks the branch, and only 2 and 3 build anything. pCategoria is the catalog id used
    ''' in the group-3 queries. pTitulo is the group-components value bound in the group-2 query.
    ''' pIDAcabado and pNodo are passed through to obtenerPrecio. pCambioImagenes matters only in
    ''' group 3. Any other pGrupo loads the tables and clears the grid, which then stays hidden.
    ''' </summary>
    Private Sub LoadCatalogView(ByVal pCategoria As Integer, ByVal pTitulo As String, ByVal pIDAcabado As String, ByVal pNodo As String, ByVal pGrupo As Integer, ByVal pCambioImagenes As Boolean)
        Dim adaptador As OleDbDataAdapter
        Dim cmbBusq As Boolean
        Dim co As OleDbCommand
        ' columna counts the columns created so far, so after the first column it is 1. numFila is
        ' the next free row inside the current column.
        Dim columna As Integer = 0
        Dim numFila As Integer = 0
        Dim dsTraduccion As DataSet
        ' CompA holds the header text of the current column. An empty value means no column has
        ' been started yet.
        Dim CompA As String = ""
        ' This is the value shown and stored if obtenerPrecio is never reached. Each priced path
        ' replaces it with the string obtenerPrecio returns.
        Dim costePersonalizacion As String = "0"
        cmbBusq = False
        ' The same base name is passed to every LoadLanneRixData call in both branches.
        Dim nombreBase As String = gc_fg_nombreTraduccion
        Try
            ' The grid is hidden here and shown again only at the end of a finished branch. If an
            ' exception occurs, or pGrupo is not handled, it stays hidden.
            GridLayoutPanel.Visible = False
            ' Clearing is required because every later lookup finds a tile by name through
            ' Controls(name). Tiles left from an earlier call would share names such as "1_icono1"
            ' with the new ones.
            GridLayoutPanel.Controls.Clear()
            dsTraduccion = New DataSet
            ' Both tables go into the same DataSet. The gt_Catalogo table is used further down
            ' only to count how many catalog rows share a component ID.
            adaptador = New OleDbDataAdapter("select * from " & gt_Traduccion, gg_cnCatalogo)
            adaptador.Fill(dsTraduccion, "traducciones")
            adaptador = New OleDbDataAdapter("select * from " & gt_Catalogo, gg_cnCatalogo)
            adaptador.Fill(dsTraduccion, gt_Catalogo)
            ' This single command object is handed to every obtenerPrecio call made in either
            ' branch.
            co = gg_cnCatalogo.CreateCommand

            Select Case pGrupo
                '---------------ACABADOS FINALES----------------------------------------
                Case 2

                    ' With stored positions the detail split is collapsed and the second tab is
                    ' selected. The side panel is also disabled, so the selection shown comes from
                    ' g_posiciones.
                    If g_posiciones.Trim.Length > 0 Then
                        DetailSplitContainer.Panel1Collapsed = True
                        DetailTabs.SelectedIndex = 1
                        SidePanel.Enabled = False
                    End If

                    ' Group 2 has no tree. The outer left panel is collapsed and the tree is
                    ' emptied so no nodes from an earlier group-3 view remain.
                    OuterSplitContainer.Panel1Collapsed = True
                    OuterSplitContainer.Refresh()
                    SecondaryTree.Nodes.Clear()

                    'añadir finales
                    SecondaryProgressBar.Visible = True
                    SecondaryProgressBar.Minimum = 0

                    ' The column check decides only whether each row's variable-price flag is read
                    ' further down. The query is the same either way, so a missing column skips
                    ' the flag test instead of failing on it.
                    If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, gt_Relaciones, gc_rel_finales_precio_variable) Then
                        cmbBusq = True
                        ' pTitulo is bound as an OleDb positional parameter, while pGrupo is
                        ' concatenated as a number, for example "... tipo=2".
                        adaptador = New OleDbDataAdapter("select * from " & gt_Relaciones & " where " & gc_rel_grupoComponentes & "=? and " & gc_rel_tipo & "=" & pGrupo, gg_cnCatalogo)
                        adaptador.SelectCommand.Parameters.AddWithValue("?", pTitulo)
                    Else
                        cmbBusq = False
                        adaptador = New OleDbDataAdapter("select * from " & gt_Relaciones & " where " & gc_rel_grupoComponentes & "=? and " & gc_rel_tipo & "=" & pGrupo, gg_cnCatalogo)
                        adaptador.SelectCommand.Parameters.AddWithValue("?", pTitulo)
                    End If

                    ' The relation rows are stored in dsTraduccion under the gt_finales table
                    ' name, next to the translations and the catalog.
                    adaptador.Fill(dsTraduccion, gt_finales)

                    ' The bar's maximum is the total number of relation rows, one for each tile.
                    SecondaryProgressBar.Maximum = dsTraduccion.Tables(gt_finales).Rows.Count

                    ' Each relation row becomes one tile. A new column starts whenever a row's
                    ' translated name differs from the previous row's, so rows of one group must
                    ' come one after another to share a column. Example: names A, A, B give column
                    ' 1 with a header and two tiles, and column 2 with a header and one tile.
                    For Each fila As DataRow In dsTraduccion.Tables(gt_finales).Rows
                        Dim add As Boolean = True
                        If cmbBusq Then
                            ' A row flagged as variable-price is still laid out, but hidden.
                            If CBool(fila(gc_rel_finales_precio_variable)) Then
                                add = False
                            End If
                        End If
                        Dim filaC() As DataRow
                        ' The filter counts catalog rows whose ID equals the row's component ID. A
                        ' tile with fewer than two matches is added but hidden.
                        filaC = dsTraduccion.Tables(gt_Catalogo).Select(gc_C_ID & "=" & fila(gc_rel_componentes))
                        If filaC.Length <= 1 Then
                            add = False
                        End If

                        ' nomA is the translated relation text. It is the grouping key compared
                        ' with CompA.
                        Dim nomA As String = DL_General.traducir(gt_Relaciones, fila(gc_idioma_ID), fila(gc_rel_text), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_rel_text)

                        ' On the first row CompA is empty, so a new auto-sized column is added. A
                        ' row whose translation is blank keeps CompA empty, so the next row starts
                        ' yet another column.
                        If CompA.Trim.Length = 0 Then
                            GridLayoutPanel.ColumnCount = columna + 1
                            GridLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))

                            'la primera vez que entra
                            CompA = nomA
                            columna = columna + 1
                            numFila = 0
                        ElseIf CompA <> nomA Then
                            GridLayoutPanel.ColumnCount = columna + 1
                            GridLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))

                            'muestro los elementos de la nueva fila
                            CompA = nomA
                            columna = columna + 1
                            numFila = 0
                        End If


                        ' A new column first gets a header label in row 0, and its tiles start at
                        ' row 1. Example: column 2 gets "2_cabecera0", then "2_icono1" and
                        ' "2_icono2".
                        If numFila = 0 Then
                            GridLayoutPanel.RowCount = numFila + 1
                            GridLayoutPanel.RowStyles.Add(New RowStyle(SizeType.AutoSize, 5S))

                            Dim lblCategoria As New Label
                            lblCategoria.Font = New Font("verdana", 7, FontStyle.Bold)
                            lblCategoria.Text = CompA.Trim.ToUpper
                            ' The "{column}_cabecera0" name is used later to read the part name
                            ' for the summary panels.
                            lblCategoria.Name = columna & "_cabecera" & numFila
                            ' Only the first row of a column decides whether its header is
                            ' visible.
                            If Not add Then
                                lblCategoria.Visible = False
                            End If
                            GridLayoutPanel.Controls.Add(lblCategoria, columna - 1, numFila)

                            numFila = numFila + 1
                        End If

                        Dim pe As New PanelAcabadosSimple
                        ' Tiles are named "{column}_icono{row}" with both numbers 1-based. The
                        ' position-painting code below rebuilds these names to find them.
                        pe.Name = columna & "_icono" & numFila
                        ' A non-empty nombreSimple means the tile caption is the translated
                        ' component text; otherwise the relation text is used.
                        If fila("nombreSimple").ToString.Trim.Length > 0 Then
                            Dim traduccion As String = DL_General.traducir(gt_Componente, fila(gc_c_idioma_ID), fila(gc_c_text), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_c_text)
                            pe.GetTextoAcabadoLabel().Text = (traduccion)
                        Else
                            Dim tradComp As String = DL_General.traducir(gt_Relaciones, fila(gc_idioma_ID), fila(gc_rel_text), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_rel_text)
                            pe.GetTextoAcabadoLabel().Text = (tradComp)
                        End If

                        ' The position value is carried over to the summary panel built for the
                        ' selected tile.
                        pe.posicion = fila(gc_rel_posicion)
                        Dim dato() As Byte = CType(fila(gc_c_imagen), Byte())
                        ' Image bytes come from the component image column after decompression. If
                        ' descomprimir returns Nothing, the raw relation image bytes are used
                        ' instead.
                        dato = (descomprimir(dato))
                        If dato Is Nothing Then
                            dato = CType(fila(gc_rel_imagen), Byte())
                        End If
                        Dim miistream As New System.IO.MemoryStream(dato)
                        Dim unabmp As New Bitmap(miistream)
                        pe.GetPictureBox1().Image = unabmp
                        ' The tile's Tag stores the add flag. The summary code reads it back to
                        ' hide summaries of hidden tiles.
                        pe.Tag = add
                        ' All three handlers point at PanelClicked, so a click on the panel, its
                        ' picture or its label is handled the same way.
                        AddHandler pe.Click, AddressOf PanelClicked
                        AddHandler pe.GetPictureBox1().Click, AddressOf PanelClicked
                        AddHandler pe.GetTextoAcabadoLabel().Click, AddressOf PanelClicked
                        GridLayoutPanel.RowCount = numFila + 1
                        GridLayoutPanel.RowStyles.Add(New RowStyle(SizeType.AutoSize))
                        ' Hidden tiles are still placed in the grid, so later rows keep their row
                        ' numbers and name lookups still find them.
                        If Not add Then
                            pe.Visible = False
                        End If
                        GridLayoutPanel.Controls.Add(pe, columna - 1, numFila)
                        ' The bar shows the row index within the current column, which starts
                        ' again at 1 in each new column.
                        SecondaryProgressBar.Value = numFila

                        numFila = numFila + 1

                    Next

                    Dim arrNodosFin As ArrayList = Nothing
                    Dim arrPrec As ArrayList = Nothing

                    'pintar imagenes de acabados
                    Dim aPos As String = g_posiciones.Trim
                    Dim arrAcabadosPos() As String = aPos.Split(" ")
                    If g_posiciones.Trim.Length > 0 Then

                        arrNodosFin = New ArrayList
                        arrPrec = New ArrayList

                        Dim primCol As Integer = 1
                        ' The i-th pair highlights a tile in column i, taken from the loop index.
                        ' Its own column number is used only in arrNodosFin. Example "0|2 1|0":
                        ' arrNodosFin gets "1_3" and "2_1", and tiles "1_icono3" and "2_icono1"
                        ' are highlighted.
                        For ga As Integer = 1 To arrAcabadosPos.Length
                            Dim dato As String = arrAcabadosPos(ga - 1)
                            Dim vector() As String = dato.Split("|")
                            ' Tokens that do not split into exactly two parts are skipped, but
                            ' they still use up a column number.
                            If vector.Length = 2 Then

                                ' vector(0) is a string, but adding 1 makes VB convert it to a
                                ' number, so "0" becomes 1 rather than "01".
                                arrNodosFin.Add((vector(0) + 1) & "_" & (vector(1) + 1))

                                Dim peAc As New PanelAcabadoSelSimple
                                ' The chosen tile is marked with a dark grey background, a regular
                                ' font and a single border. A summary panel is then filled from
                                ' it.
                                CType(GridLayoutPanel.Controls(ga & "_icono" & vector(1) + 1), PanelAcabadosSimple).BackColor = Color.DarkGray
                                CType(GridLayoutPanel.Controls(ga & "_icono" & vector(1) + 1), PanelAcabadosSimple).GetTextoAcabadoLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                                CType(GridLayoutPanel.Controls(ga & "_icono" & vector(1) + 1), PanelAcabadosSimple).BorderStyle = BorderStyle.FixedSingle
                                ' The summary panel is hidden when the tile it mirrors was hidden.
                                If Not CBool(CType(GridLayoutPanel.Controls(ga & "_icono" & vector(1) + 1), PanelAcabadosSimple).Tag) Then
                                    peAc.Visible = False
                                End If

                                ' The summary's Name holds the column number and its Tag holds the
                                ' 1-based row of the chosen tile.
                                peAc.Name = ga
                                peAc.Tag = vector(1) + 1
                                peAc.posicion = CType(GridLayoutPanel.Controls(ga & "_icono" & vector(1) + 1), PanelAcabadosSimple).posicion
                                peAc.GetParteLabel().Text = GridLayoutPanel.Controls(ga & "_cabecera0").Text

                                peAc.GetAcabadoLabel().Text = CType(GridLayoutPanel.Controls(ga & "_icono" & vector(1) + 1), PanelAcabadosSimple).GetTextoAcabadoLabel().Text
                                peAc.GetPictureBox1().Image = CType(GridLayoutPanel.Controls(ga & "_icono" & vector(1) + 1), PanelAcabadosSimple).GetPictureBox1().Image

                                TopFlowPanel.Controls.Add(peAc)
                                ' In this branch arrPrec gets only the part name. The default
                                ' branch below adds "part_finish" instead.
                                arrPrec.Add(peAc.GetParteLabel().Text)

                            End If
                        Next
                    Else
                        ' Without stored positions, the first tile of each column is the default
                        ' selection.
                        arrNodosFin = New ArrayList
                        arrPrec = New ArrayList
                        ' arrNodosFin uses a zero-based column here while the tile lookups use
                        ' ga+1. Example with two columns: arrNodosFin gets "0_1" and "1_1", and
                        ' tiles "1_icono1" and "2_icono1" are highlighted.
                        For ga As Integer = 0 To columna - 1
                            arrNodosFin.Add(ga & "_1")

                            Dim peAc As New PanelAcabadoSelSimple

                            CType(GridLayoutPanel.Controls(ga + 1 & "_icono1"), PanelAcabadosSimple).BackColor = Color.DarkGray
                            CType(GridLayoutPanel.Controls(ga + 1 & "_icono1"), PanelAcabadosSimple).GetTextoAcabadoLabel().Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                            CType(GridLayoutPanel.Controls(ga + 1 & "_icono1"), PanelAcabadosSimple).BorderStyle = BorderStyle.FixedSingle
                            If Not CBool(CType(GridLayoutPanel.Controls(ga + 1 & "_icono1"), PanelAcabadosSimple).Tag) Then
                                peAc.Visible = False
                            End If

                            peAc.Name = ga + 1
                            ' Tag "0" marks a default selection, unlike the row number stored for
                            ' a stored position.
                            peAc.Tag = "0"
                            peAc.posicion = CType(GridLayoutPanel.Controls(ga + 1 & "_icono1"), PanelAcabadosSimple).posicion
                            peAc.GetParteLabel().Text = GridLayoutPanel.Controls(ga + 1 & "_cabecera0").Text
                            peAc.GetAcabadoLabel().Text = CType(GridLayoutPanel.Controls(ga + 1 & "_icono1"), PanelAcabadosSimple).GetTextoAcabadoLabel().Text

                            peAc.GetPictureBox1().Image = CType(GridLayoutPanel.Controls(ga + 1 & "_icono1"), PanelAcabadosSimple).GetPictureBox1().Image

                            TopFlowPanel.Controls.Add(peAc)
                            ' The key combines header and caption, for example "DOOR_OAK", and is
                            ' passed to obtenerPrecio as the selected finishes.
                            arrPrec.Add(peAc.GetParteLabel().Text & "_" & peAc.GetAcabadoLabel().Text)
                        Next

                    End If


                    'alto, largo, fondo
                    If Not g_control Is Nothing Then
                        ' The variable named ancho holds the control's alto value. All three
                        ' values go through cambioSeparadorDec before pricing.
                        Dim ancho As String = DL_General.cambioSeparadorDec(CType(g_control, LineaDetalleElementos).alto)
                        Dim largo As String = DL_General.cambioSeparadorDec(CType(g_control, LineaDetalleElementos).largo)
                        Dim fondo As String = DL_General.cambioSeparadorDec(CType(g_control, LineaDetalleElementos).fondo)

                        Dim origAncho As String = DL_General.cambioSeparadorDec(CType(g_control, LineaDetalleElementos).origAlto)
                        Dim origLargo As String = DL_General.cambioSeparadorDec(CType(g_control, LineaDetalleElementos).origLargo)
                        Dim origFondo As String = DL_General.cambioSeparadorDec(CType(g_control, LineaDetalleElementos).origFondo)

                        Dim arrPosiciones As ArrayList = New ArrayList
                        Dim alPReposo As ArrayList = Nothing
                        ' Prices the current selection with the control's dimensions. The call
                        ' takes largo, fondo, ancho in that order, so the order here must be kept.
                        costePersonalizacion = DL_General.obtenerPrecio(pCategoria, pTitulo, pIDAcabado, pNodo, pGrupo, arrNodosFin, arrPrec, largo, fondo, ancho, co, alPReposo, g_catalogoDLS, arrPosiciones)
                    Else
                        Dim largo As String = "0"
                        Dim ancho As String = "0"
                        Dim fondo As String = "0"
                        ' The three strings start at "0" and are passed to LoadLanneRixData.
                        ' Whatever they hold afterwards is used for pricing and is written to the
                        ' entity.
                        LoadLanneRixData(pCategoria, nombreBase, largo, ancho, fondo)

                        Dim arrPosiciones As ArrayList = New ArrayList
                        Dim alPReposo As ArrayList = Nothing

                        costePersonalizacion = DL_General.obtenerPrecio(pCategoria, pTitulo, pIDAcabado, pNodo, pGrupo, arrNodosFin, arrPrec, largo, fondo, ancho, co, alPReposo, g_catalogoDLS, arrPosiciones)

                        ' The entity gets the finish id, then ancho as canto, largo as largura and
                        ' fondo as grancho.
                        _currentEntity.modificarMedidas(pIDAcabado)
                        _currentEntity.modificarCanto(ancho)
                        _currentEntity.modificarLargura(largo)
                        _currentEntity.modificarGrancho(fondo)

                    End If

                    ' The title shows the price string exactly as obtenerPrecio returned it, after
                    ' the translated "Total_final" label.
                    TitleLabel.Text = DL_General.traducir("Total_final") & ":" & costePersonalizacion
                    ' Whatever gg_soloEnteros is, the text box and the entity both get the value
                    ' passed through soloEnteros.
                    If gg_soloEnteros Then
                        FilterTextBox.Text = DL_General.soloEnteros(costePersonalizacion)
                        _currentEntity.modificarTotal(DL_General.soloEnteros(costePersonalizacion))
                    Else
                        FilterTextBox.Text = DL_General.soloEnteros(costePersonalizacion)
                        _currentEntity.modificarTotal(DL_General.soloEnteros(costePersonalizacion))
                    End If

                    ' The grid is shown only after every tile, highlight and price has been set.
                    GridLayoutPanel.Visible = True
                    SecondaryProgressBar.Visible = False
                    '---------------ACABADOS FINALES----------------------------------------

                Case 3
                    'acabados
                    Dim totalFinales As Double = 0
                    ' sumaFinales adds up the per-part prices. totalFinales is the overall figure
                    ' stored on the root node. costeNodo is the price of one part.
                    Dim sumaFinales As Double = 0
                    Dim costeNodo As Double = 0
                    Dim ForzarCalculo As Boolean = False
                    ' A forced calculation makes the per-part sum be added even when the substrate
                    ' total is not zero.
                    ForzarCalculo = _currentEntity.obtenerCalculoForzado

                    ' Group 3 shows the outer left panel, because the result is a tree.
                    OuterSplitContainer.Panel1Collapsed = False

                    If g_posiciones.Trim.Length > 0 Then
                        DetailSplitContainer.Panel1Collapsed = True
                        DetailTabs.SelectedIndex = 1
                        SidePanel.Enabled = False
                    End If

                    OuterSplitContainer.Refresh()
                    Dim col As Integer = 0
                    Dim filaSelPos() As String = Nothing
                    Dim listaAux As ArrayList = Nothing
                    Dim controlesAux() As Control = Nothing
                    Dim dato As Acabados = Nothing
                    ' indice counts the relation rows that were not skipped. It is the index into
                    ' listaSelPos and into the g_style tokens.
                    Dim indice As Integer = 0
                    SecondaryProgressBar.Visible = True
                    SecondaryProgressBar.Minimum = 0

                    ' As in group 2, the column check decides only whether the variable-price flag
                    ' is read. The query is the same, with pCategoria concatenated as a number.
                    If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, gt_Catalogo, gc_fs_precio_variable) Then
                        adaptador = New OleDbDataAdapter("select * from " & gt_Relaciones & " where " & gc_rel_grupoComponentes & "=" & pCategoria & " and " & gc_rel_tipo & "=3", gg_cnCatalogo)
                        cmbBusq = True
                    Else
                        adaptador = New OleDbDataAdapter("select * from " & gt_Relaciones & " where " & gc_rel_grupoComponentes & "=" & pCategoria & " and " & gc_rel_tipo & "=3", gg_cnCatalogo)
                        cmbBusq = False
                    End If

                    adaptador.Fill(dsTraduccion, gt_Relaciones)

                    SecondaryProgressBar.Maximum = dsTraduccion.Tables(gt_Relaciones).Rows.Count

                    ' -1 means no category has been seen yet. Afterwards ite holds the category ID
                    ' whose Acabados is being filled.
                    Dim ite As Integer = -1
                    SecondaryTree.Nodes.Clear()
                    Dim nPadre As New TreeNode
                    ' The root is shown as "title:finish" and named "title_finish". Its Acabados
                    ' later receives the dimensions and the total price.
                    nPadre.Text = pTitulo & ":" & pIDAcabado
                    nPadre.Name = pTitulo & "_" & pIDAcabado
                    nPadre.ImageIndex = 3
                    dato = New Acabados(pCategoria)
                    dato.Label = pTitulo
                    dato.Title = pIDAcabado
                    dato.Notes = pIDAcabado
                    nPadre.Tag = dato
                    SecondaryTree.Nodes.Add(nPadre)
                    ' nodoAcabado keeps a form-level reference to this root.
                    nodoAcabado = nPadre
                    ' The handler is detached while the root is selected, so selecting it here
                    ' does not run OnCatalogNodeChanged. Child nodes added later go under
                    ' SelectedNode, which relies on this root staying selected.
                    RemoveHandler SecondaryTree.AfterSelect, AddressOf OnCatalogNodeChanged
                    SecondaryTree.SelectedNode = nPadre
                    AddHandler SecondaryTree.AfterSelect, AddressOf OnCatalogNodeChanged

                    'Añadir los finales
                    Dim arrAcabados As ArrayList = New ArrayList
                    Dim colFinales As SortedList = Nothing
                    Dim listColumnasProd As ArrayList = Nothing
                    Dim listaFinales As ArrayList = New ArrayList
                    Dim arrOpc As ArrayList = New ArrayList
                    Dim listaVisibles As ArrayList = New ArrayList
                    Dim cont_opciones As Integer = 1
                    Dim pos As Integer = 0
                    Dim contColumnas As Integer = 0
                    Dim listaSelPos As ArrayList = New ArrayList
                    ' g_posiciones may hold several "$"-separated groups of space-separated
                    ' "col|row" pairs. They are flattened into one ordered list.
                    Dim arr() As String = g_posiciones.Split("$")
                    'cargo las posiciones seleccionadas en el widget de medidas
                    For Each filaPos As String In arr
                        Dim arrPos() As String = filaPos.Trim.Split(" ")
                        For Each pos_NodoAcabado As String In arrPos
                            Dim arrBusc() As String = pos_NodoAcabado.Trim.Split("|")
                            If arrBusc.Length = 2 Then
                                ' Zero-based pairs become 1-based keys. Example "0|1 2|0$1|3"
                                ' gives "1_2", "3_1", "2_4". Anything that is not exactly two
                                ' parts is ignored.
                                listaSelPos.Add((arrBusc(0) + 1) & "_" & (arrBusc(1) + 1))
                            End If
                        Next
                    Next

                    'pintar las cabeceras con las categorias
                    For Each filaElem As DataRow In dsTraduccion.Tables(gt_Relaciones).Rows
                        Dim add As Boolean = True
                        If cmbBusq Then
                            If CBool(filaElem(gc_fs_precio_variable)) Then
                                add = False
                            End If
                        End If
                        Dim filaC() As DataRow
                        filaC = dsTraduccion.Tables(gt_Catalogo).Select(gc_C_ID & "=" & filaElem(gc_rel_componentes))

                        If filaC.Length <= 1 Then
                            add = False
                        End If

                        ' A true value in this column drops the row completely: no column, no
                        ' option, and indice does not advance.
                        If CBool(filaElem(gc_fs_visible)) Then
                            add = False
                        Else
                            GridLayoutPanel.ColumnCount = columna + 1
                            GridLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))

                            'la primera vez que entra
                            If Not filaElem(gc_fg_TextoTraduccion) Is DBNull.Value Then
                                If Not filaElem(gc_fs_Descripcion) Is Nothing Then
                                    If filaElem(gc_groot_descriptivo).ToString.Length > 0 Then
                                        CompA = DL_General.traducir(gt_Catalogo, filaElem(gc_c_idioma_ID), filaElem(gc_c_descriptivo), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_c_descriptivo)
                                    Else
                                        CompA = DL_General.traducir(gt_grupoCatalogo, filaElem(gc_gc_idioma_ID), filaElem(gc_gc_texto), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_gc_texto)
                                    End If

                                Else
                                    CompA = DL_General.traducir(gt_Componente, filaElem(gc_c_idioma_ID), filaElem(gc_c_text), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_c_text)
                                End If
                            Else
                                CompA = DL_General.traducir(gt_Catalogo, filaElem(gc_c_idioma_ID), filaElem(gc_c_text), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_c_descriptivo)
                            End If

                            columna = columna + 1
                            numFila = 0
                            ' The first category takes its Acabados id from the tag column. Its
                            ' option entries have the form "icon:header".
                            If ite = -1 Then
                                Dim categoria_prec As String = ""
                                ite = filaElem(gc_fs_ID_Categoria)
                                Dim opciones As New ArrayList
                                opciones.Add(filaElem(gc_icono) & ":" & CompA)
                                dato = New Acabados(CInt(filaElem(gc_fg_Tag)))
                                dato.Finishes = opciones
                                dato.Position = filaElem(gc_fs_textoNodoSeleccionado)
                                dato.Label = filaElem(gc_fs_ID)
                                ' listaVisibles is assigned by reference. Later rows of the same
                                ' category append to this same list, and so change
                                ' dato.Alternatives as well.
                                listaVisibles.Add(add)
                                dato.Alternatives = listaVisibles
                                ' Category uses the same order of choice as the header text, but
                                ' reads the raw columns instead of translations.
                                If Not filaElem(gc_fg_TextoTraduccion) Is DBNull.Value Then
                                    If Not filaElem(gc_fs_Descripcion) Is Nothing Then
                                        If filaElem(gc_groot_descriptivo).ToString.Length > 0 Then
                                            dato.Category = filaElem(gc_fg_TextoTraduccion)
                                        Else
                                            dato.Category = filaElem(gc_gc_texto)
                                        End If
                                    Else
                                        dato.Category = filaElem(gc_fs_textoNodoSeleccionado)
                                    End If
                                Else
                                    dato.Category = filaElem(gc_c_text)
                                End If

                                ' The translated search text becomes both the Title and the Notes
                                ' of this part, and in upper case the CatalogItem's display text.
                                categoria_prec = DL_General.traducir(gt_search, filaElem(gc_fg_idioma_ID), filaElem(gc_fg_textoAMandar), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                                dato.Title = categoria_prec
                                dato.Notes = categoria_prec

                                ' With stored positions, the g_style entries are joined with a "$"
                                ' before each and split on spaces. Token indice is paired with
                                ' position key indice. listaSelPos must therefore hold at least
                                ' indice+1 keys.
                                If g_posiciones.Trim.Length > 0 Then

                                    colFinales = New SortedList

                                    Dim arrayNodos As String() = CStr(listaSelPos(indice)).Split("|")

                                    Dim linea As String = ""
                                    For Each cad As String In g_style
                                        linea = linea & "$" & cad
                                    Next
                                    ' Example: g_style {"a b", "c"} gives "$a b$c", which splits
                                    ' into "$a" and "b$c".
                                    Dim arrValidos() As String = linea.Trim.Split(" ")
                                    colFinales.Add(listaSelPos(indice), arrValidos(indice))
                                    dato.SelectedFinishes = colFinales

                                Else

                                    ' Without stored positions, the option groups of this root are
                                    ' loaded. Each row replaces Style, Group, SelectedFinishes and
                                    ' Extras, so dato ends with the last row's values.
                                    ' listaFinales and arrOpc gain one entry per row.
                                    Dim dsOpciones As New DataSet
                                    Dim adapOpciones As New OleDbDataAdapter(
                                             "select * from gt_grupoCatalogo where NODROOTDCO = ? AND OCULTODCO <> true", gg_cnCatalogo)
                                    adapOpciones.SelectCommand.Parameters.AddWithValue("?", CStr(filaElem(gc_groot_ID)))

                                    adapOpciones.Fill(dsOpciones, "gt_grupoCatalogo")
                                    For Each filOp As DataRow In dsOpciones.Tables(gt_grupoCatalogo).Rows
                                        dato.Style = filOp(gc_idDlist)
                                        dato.Group = filOp(gc_gc_texto)
                                        cont_opciones = 1
                                        colFinales = New SortedList
                                        ' cont_opciones is set back to 1 on every row, so the key
                                        ' always begins with "1".
                                        colFinales.Add(cont_opciones & gt_opcion & gc_rel_id, CStr(filOp(gc_gc_texto)))
                                        listaFinales.Add(cont_opciones & gt_opcion)
                                        dato.SelectedFinishes = colFinales
                                        listColumnasProd = New ArrayList

                                        listColumnasProd.Add(pos & gt_path & filOp(gc_componentes))
                                        arrOpc.Add(pos & gt_path)

                                        dato.Extras = listColumnasProd
                                        cont_opciones = cont_opciones + 1
                                        pos = pos + 1
                                    Next

                                End If

                                ' The CatalogItem wraps dato. Later passes read its Code, Name,
                                ' Description and Finishes, and add dimensions and prices to it.
                                arrAcabados.Add(New CatalogItem(filaElem(gc_fs_ID), filaElem(gc_fs_ID_Categoria), categoria_prec.ToUpper, dato, filaElem(gc_fs_identificadorGeneral)))

                            ElseIf ite <> filaElem(gc_fs_ID_Categoria) Then
                                Dim ElemSeleccionado As String = gc_fg_nombreTraduccion

                                Dim opciones As New ArrayList
                                opciones.Add(filaElem(gc_fs_ID) & ":" & CompA)

                                dato = New Acabados(CInt(filaElem(gc_c_idioma_ID)))
                                dato.Finishes = opciones
                                dato.Position = filaElem(gc_c_descriptivo)
                                dato.Label = filaElem(gc_fs_ID_Categoria)

                                ElemSeleccionado = DL_General.traducir(gt_search, filaElem(gc_fg_idioma_ID), filaElem(gc_fg_textoAMandar), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                                dato.Title = ElemSeleccionado
                                dato.Notes = ElemSeleccionado
                                ' A fresh list keeps the new category's visibility flags apart
                                ' from the previous Acabados.
                                listaVisibles = New ArrayList
                                listaVisibles.Add(add)
                                dato.Alternatives = listaVisibles

                                If Not filaElem(gc_fg_TextoTraduccion) Is DBNull.Value Then
                                    If Not filaElem(gc_fs_Descripcion) Is Nothing Then
                                        If filaElem(gc_groot_descriptivo).ToString.Length > 0 Then
                                            dato.Category = filaElem(gc_fg_TextoTraduccion)
                                        Else
                                            dato.Category = filaElem(gc_gc_texto)
                                        End If
                                    Else
                                        dato.Category = filaElem(gc_fs_textoNodoSeleccionado)
                                    End If
                                Else
                                    dato.Category = filaElem(gc_c_text)
                                End If

                                ' Same pairing of position key and g_style token as for the first
                                ' category, again taken at the current indice.
                                If g_posiciones.Trim.Length > 0 Then

                                    colFinales = New SortedList

                                    Dim arrWidgetPos As String = ""
                                    For Each cad As String In g_style
                                        arrWidgetPos = arrWidgetPos & "$" & cad
                                    Next
                                    Dim arrVill() As String = arrWidgetPos.Trim.Split(" ")

                                    colFinales.Add(listaSelPos(indice), arrVill(indice))
                                    dato.SelectedFinishes = colFinales

                                Else
                                    'pintar la desc del elemento con la posicion del fabricante
                                    Dim dsElemPos As New DataSet
                                    ' Manufacturer rows for this element come back ordered by
                                    ' XDESCFIT. As above, the last row's Style, Group,
                                    ' SelectedFinishes and Extras are the ones that remain.
                                    Dim adapElemPos As New OleDbDataAdapter(
                                             "select * from " & gt_srcFinal & " where NODROOTIFR = ?  ORDER BY XDESCFIT ASC", gg_cnCatalogo)
                                    adapElemPos.SelectCommand.Parameters.AddWithValue("?", CStr(filaElem(gc_fs_ID)))
                                    adapElemPos.Fill(dsElemPos, gt_srcFinal)
                                    For Each fila_Elem As DataRow In dsElemPos.Tables(gt_srcFinal).Rows
                                        dato.Style = fila_Elem(gc_IdiomaDLS)
                                        dato.Group = fila_Elem(gc_gc_texto)

                                        cont_opciones = 1
                                        colFinales = New SortedList
                                        colFinales.Add(cont_opciones & gt_pos, CStr(fila_Elem(gc_gc_texto)))
                                        listaFinales.Add(cont_opciones & gt_pos)

                                        dato.SelectedFinishes = colFinales

                                        listColumnasProd = New ArrayList
                                        listColumnasProd.Add(gt_descrFin & fila_Elem(gc_idioma_ID_descripcion_fab))
                                        arrOpc.Add(pos & gt_descrFin)

                                        dato.Extras = listColumnasProd
                                        cont_opciones = cont_opciones + 1
                                        pos = pos + 1
                                    Next

                                End If

                                ' ite is updated only when a category changes. The first category
                                ' set it already when dato was created.
                                arrAcabados.Add(New CatalogItem(filaElem(gc_fs_ID), filaElem(gc_fs_ID_Categoria), ElemSeleccionado.ToUpper, dato, filaElem(gc_c_descriptivo)))
                                ite = filaElem(gc_fs_ID_Categoria)

                            Else
                                ' A row of the same category appends "rootID + gt_path + header"
                                ' to the existing Finishes list, so no new Acabados or CatalogItem
                                ' is created.
                                Dim listaOpciones_catalogo As ArrayList = dato.Finishes
                                listaOpciones_catalogo.Add(filaElem(gc_groot_ID) & gt_path & CompA)
                                dato.Finishes = listaOpciones_catalogo

                                listaVisibles.Add(add)
                                dato.Alternatives = listaVisibles

                                If g_posiciones.Trim.Length > 0 Then
                                    ' This adds to the collection built for the category's first
                                    ' row. SortedList.Add throws on a duplicate key, so a position
                                    ' key that repeats ends in the outer Catch.
                                    colFinales.Add(listaSelPos(indice), gt_path)
                                    dato.SelectedFinishes = colFinales

                                Else
                                    Dim dsOpciones As New DataSet

                                    Dim adapOpciones As New OleDbDataAdapter(
                                             "select * from gt_grupoCatalogo where NODROOTDCO = ? AND OCULTODCO <> true", gg_cnCatalogo)
                                    adapOpciones.SelectCommand.Parameters.AddWithValue("?", filaElem(gc_fs_ID_Categoria))

                                    adapOpciones.Fill(dsOpciones, gt_grupoCatalogo)
                                    ' The counters continue from the earlier rows of this category
                                    ' instead of restarting at 1.
                                    For Each filOp As DataRow In dsOpciones.Tables(gt_grupoCatalogo).Rows
                                        dato.Style = filOp(gc_idDlist)
                                        dato.Group = filOp(gc_gc_texto)

                                        colFinales.Add(cont_opciones & gt_option & gc_rel_id, CStr(filOp(gc_gc_texto)))
                                        listaFinales.Add(cont_opciones & gt_opcion)
                                        dato.SelectedFinishes = colFinales

                                        listColumnasProd.Add(gt_path & filOp(gc_componentes))
                                        arrOpc.Add(cont_opciones & gt_path)

                                        dato.Extras = listColumnasProd
                                        cont_opciones = cont_opciones + 1
                                        pos = pos + 1
                                    Next
                                End If

                            End If

                            ' Only rows that became columns advance indice. Example: with visible
                            ' flags False, True, False, the first and third rows use indices 0 and
                            ' 1.
                            indice = indice + 1
                            SecondaryProgressBar.Value = indice

                        End If

                    Next

                    Dim calculoSustrato As Boolean = False
                    CurrentCommand = gg_cnCatalogo.CreateCommand
                    CurrentCommand.CommandText = "select SUSTRATOFCA from s_fichascatalogo where IDFCAT=" & pCategoria
                    ' ExecuteScalar returns Nothing when no catalog row matches, and the substrate
                    ' calculation then stays off.
                    Dim valCalSus As Object = CurrentCommand.ExecuteScalar
                    If Not valCalSus Is Nothing Then
                        calculoSustrato = CBool(valCalSus)
                    End If

                    ' When substrate calculation is on, a list of "option gt_option code" texts is
                    ' built for every finish of every part, and the whole configuration is priced
                    ' once.
                    If calculoSustrato Then
                        Dim arrTextoCatalogo As New ArrayList

                        For Each llav As CatalogItem In arrAcabados
                            For Each textPS As String In llav.Finishes.Finishes
                                ' Every Finishes entry must contain a ":" or a "|". The part after
                                ' the first one is paired with the part's Code.
                                Dim pos_sust() As String = textPS.Split(New Char() {":"c, "|"c})
                                arrTextoCatalogo.Add(pos_sust(1) & gt_option & llav.Finishes.Code)
                            Next
                        Next

                        ' Each part's Extras are appended after the position keys, so listaSelPos
                        ' now holds both.
                        For Each llav As CatalogItem In arrAcabados
                            For Each textPS As String In llav.Finishes.Extras
                                listaSelPos.Add(textPS)
                            Next
                        Next

                        ' With stored positions the price goes into costePersonalizacion. Only the
                        ' root dimensions set here are used later.
                        If g_posiciones.Trim.Length > 0 Then
                            Dim largo As String = "0"
                            Dim ancho As String = "0"
                            Dim fondo As String = "0"
                            LoadLanneRixData(pCategoria, nombreBase, largo, ancho, fondo)

                            Dim arrPosiciones As New ArrayList
                            Dim alTotal As ArrayList = Nothing

                            costePersonalizacion = DL_General.obtenerPrecio(pCategoria, pTitulo, pIDAcabado, pNodo, pGrupo, listaFinales, arrTextoCatalogo,
                                                                       largo, fondo, ancho, co, alTotal, g_catalogoDLS, arrPosiciones)

                            ' The root stores ancho as Code, largo as Color and fondo as Material.
                            ' The per-part nodes use the same mapping below.
                            CType(SecondaryTree.Nodes(0).Tag, Acabados).Code = DL_General.cambioSeparadorDec(ancho)
                            CType(SecondaryTree.Nodes(0).Tag, Acabados).Color = DL_General.cambioSeparadorDec(largo)
                            CType(SecondaryTree.Nodes(0).Tag, Acabados).Material = DL_General.cambioSeparadorDec(fondo)
                        Else
                            Dim largo As String = "0"
                            Dim ancho As String = "0"
                            Dim fondo As String = "0"
                            LoadLanneRixData(pCategoria, nombreBase, largo, ancho, fondo)

                            Dim arrPosiciones As New ArrayList
                            Dim alTotal As ArrayList = Nothing
                            ' The price string returned here is converted to Double by assignment.
                            ' A non-zero result is kept as the total unless the calculation is
                            ' forced.
                            totalFinales = DL_General.obtenerPrecio(pCategoria, pTitulo, pIDAcabado, pNodo, pGrupo, listaSelPos, arrTextoCatalogo,
                                                             largo, fondo, ancho, co, alTotal, g_catalogoDLS, arrPosiciones)

                            CType(SecondaryTree.Nodes(0).Tag, Acabados).Code = DL_General.cambioSeparadorDec(ancho)
                            CType(SecondaryTree.Nodes(0).Tag, Acabados).Color = DL_General.cambioSeparadorDec(largo)
                            CType(SecondaryTree.Nodes(0).Tag, Acabados).Material = DL_General.cambioSeparadorDec(fondo)
                        End If
                    Else
                        Dim largo As String = "0"
                        Dim ancho As String = "0"
                        Dim fondo As String = "0"
                        LoadLanneRixData(pCategoria, nombreBase, largo, ancho, fondo)
                        CType(SecondaryTree.Nodes(0).Tag, Acabados).Code = DL_General.cambioSeparadorDec(ancho)
                        CType(SecondaryTree.Nodes(0).Tag, Acabados).Color = DL_General.cambioSeparadorDec(largo)
                        CType(SecondaryTree.Nodes(0).Tag, Acabados).Material = DL_General.cambioSeparadorDec(fondo)
                        ' Without substrate calculation the total starts at 0, so the per-part sum
                        ' below becomes the total.
                        totalFinales = 0
                    End If

                    If pCambioImagenes Then
                        Dim WidthImg As String = gc_fs_widthImg
                        Dim HeightImg As String = gc_fs_heightImg
                        Dim TamWHImg As String = "150"
                        Dim cadE As String = ""
                        Dim busq As String = ""

                        CurrentCommand = gg_cnCatalogo.CreateCommand
                        ' The first priced article with a non-empty DCAT supplies the size string.
                        ' If there is none, the string is built from LoadLanneRixData.
                        CurrentCommand.CommandText = "select uni_precio from " & gt_ArticulosProducto & " where " & gc_ap_ID & "=" & pCategoria & " and DCAT <> '' and DCAT is not null limit 1 "
                        Dim resScalar As Object = CurrentCommand.ExecuteScalar

                        If resScalar Is Nothing OrElse resScalar Is DBNull.Value OrElse CStr(resScalar).Trim.Length = 0 Then
                            LoadLanneRixData(pCategoria, nombreBase, WidthImg, HeightImg, TamWHImg)
                            ' Example: values "120,5", "60", "150" give "largo=120.5 ancho=60
                            ' fondo=150;". Decimal commas become dots.
                            cadE = "largo=" & WidthImg & " ancho=" & HeightImg & " fondo=" & TamWHImg & ";"
                            cadE = cadE.Replace(",", ".")
                        Else
                            cadE = resScalar
                        End If

                        Dim nombreJson As String = gc_fg_nombreTraduccion
                        ' Files for the root and for each part are extracted into the temporary
                        ' folder before GetSizeParam and the parameter file are read.
                        TryExtractFile(pCategoria, gg_rutaTmpLanneRix, "Sustratos.jpg", nombreJson)
                        TryExtractFile(pCategoria, gg_rutaTmpLanneRix, "acabados.jpg", nombreJson)

                        For Each acab As CatalogItem In arrAcabados
                            TryExtractFile(CInt(acab.Code), gg_rutaTmpLanneRix, "acabados.jpg", gc_fg_nombreTraduccion)
                            TryExtractFile(CInt(acab.Code), gg_rutaTmpLanneRix, "Sustratos.jpg", "camara")
                        Next

                        GetSizeParam(Path.Combine(gg_rutaTmpLanneRix, nombreJson), cadE, busq)

                        If File.Exists(Path.Combine(gg_rutaTmpLanneRix, gg_archivo_parametrico)) Then
                            Dim datoParam() As String = File.ReadAllLines(Path.Combine(gg_rutaTmpLanneRix, gg_archivo_parametrico), Encoding.UTF8)
                            For Each relpiez As CatalogItem In arrAcabados
                                For Each parmdco As String In datoParam
                                    ' Each parameter line that contains the part's Name, ignoring
                                    ' case, is split on spaces. Matching tokens are rewritten into
                                    ' Detail, Label and Note. A later matching token replaces an
                                    ' earlier one.
                                    If parmdco.ToUpper.IndexOf(relpiez.Name.ToUpper) <> -1 Then
                                        Dim cadAAnadir As String = parmdco
                                        Dim arrayLinea() As String = parmdco.Split(" ")
                                        For Each sCad As String In arrayLinea
                                            If sCad.Contains("CarroFrente") Then
                                                Dim replDeco1 As String = sCad.Replace("prf", "")
                                                replDeco1 = replDeco1.Replace("FRENTE", gc_fg_nombreTraduccion)
                                                replDeco1 = replDeco1.Replace("camdeco2", "camara")
                                                replDeco1 = replDeco1.Replace("tablero", "if")
                                                relpiez.Detail = replDeco1
                                            ElseIf sCad.Contains("CarroProf") Then
                                                Dim replDeco2 As String = sCad.Replace("prf", "tablero")
                                                replDeco2 = replDeco2.Replace("FRENTE", "")
                                                replDeco2 = replDeco2.Replace("camdeco2", "camara")
                                                ' Only the CarroProf value has its dots turned into
                                                ' commas.
                                                replDeco2 = replDeco2.Replace(".", ",")
                                                relpiez.Label = replDeco2
                                            ElseIf sCad.Contains("CarroSN") Then
                                                Dim replDeco3 As String = sCad.Replace("if", "")
                                                replDeco3 = replDeco3.Replace("prf", "tablero")
                                                replDeco3 = replDeco3.Replace("FRENTE", "")
                                                replDeco3 = replDeco3.Replace("camdeco2", "camima")
                                                relpiez.Note = replDeco3
                                            End If
                                        Next

                                    End If
                                Next
                            Next
                        End If
                        ' File.Delete does not fail when a file is missing, so this clean-up runs
                        ' whether or not the extraction produced each file.
                        File.Delete(Path.Combine(gg_rutaTmpLanneRix, nombreJson) & ".json")
                        File.Delete(Path.Combine(gg_rutaTmpLanneRix, nombreJson) & "_nombreComp.par")

                        For Each acab As CatalogItem In arrAcabados
                            File.Delete(Path.Combine(gg_rutaTmpLanneRix, acab.Name) & "_acabados.jpg")
                            File.Delete(Path.Combine(gg_rutaTmpLanneRix, acab.Name) & "_Sustratos.jpg")
                        Next
                    Else

                        For Each acab As CatalogItem In arrAcabados
                            Dim med1 As String = "0"
                            Dim med2 As String = "0"
                            Dim med3 As String = "0"
                            ' Without image changes, each part's dimensions come straight from
                            ' LoadLanneRixData.
                            LoadLanneRixData(CInt(acab.Code), nombreBase, med1, med2, med3)
                            ' Detail, Label and Note are read back below as largo, ancho and fondo
                            ' for the per-part price.
                            acab.Detail = med1
                            acab.Label = med2
                            acab.Note = med3
                        Next
                    End If

                    ' Each part is priced on its own as group 2, with its Extras as the selection.
                    ' listaSelPos is replaced on every pass.
                    For Each objetivo As CatalogItem In arrAcabados
                        listaSelPos = New ArrayList
                        Dim pecho As New ArrayList

                        ' pecho gets one identical "group option code" entry for each finish.
                        ' Example: three finishes give three copies.
                        For Each textd As String In objetivo.Finishes.Finishes
                            pecho.Add(objetivo.Finishes.Group & gt_option & objetivo.Finishes.Code)
                        Next

                        For Each textSel As String In objetivo.Finishes.Extras
                            listaSelPos.Add(textSel)
                        Next

                        Dim largo As String = objetivo.Detail
                        Dim ancho As String = objetivo.Label
                        Dim fondo As String = objetivo.Note
                        Dim ga As New ArrayList
                        Dim alResultado As ArrayList = Nothing
                        Dim titNodo2 As String = objetivo.Name

                        ' titNodo2 is read back after the call and becomes the part's Name and the
                        ' Summary.
                        costeNodo = DL_General.obtenerPrecio(CInt(objetivo.Code), titNodo2, objetivo.Description, "", 2, listaSelPos, pecho,
                                                                 largo, fondo, ancho, co, alResultado, g_catalogoDLS, ga)

                        objetivo.Name = titNodo2
                        objetivo.Finishes.Summary = titNodo2
                        ' Title must be copied before the next statement puts "DisplayName - " in
                        ' front of Description.
                        objetivo.Finishes.Title = objetivo.Description
                        objetivo.Description = objetivo.DisplayName & " - " & objetivo.Description
                        ' Id holds this part's price. The root's Id holds the total.
                        objetivo.Finishes.Id = costeNodo

                        objetivo.Finishes.Code = DL_General.cambioSeparadorDec(ancho)
                        objetivo.Finishes.Material = DL_General.cambioSeparadorDec(fondo)
                        objetivo.Finishes.Color = DL_General.cambioSeparadorDec(largo)

                        sumaFinales = sumaFinales + costeNodo

                        Dim arrNodos() As TreeNode
                        ' Find looks at every level by node name. The rewritten Description
                        ' decides whether this part becomes a new leaf, replaces a leaf with a
                        ' group node, or joins an existing group.
                        arrNodos = SecondaryTree.Nodes.Find(objetivo.Description, True)
                        ' Example: the first part named "X - Y" becomes a leaf. A second one turns
                        ' it into an untagged group node holding both. A third one is added to
                        ' that group.
                        If arrNodos.Length = 0 Then
                            Dim nodCatCat As New TreeNode
                            nodCatCat.Text = objetivo.Description
                            nodCatCat.Name = objetivo.Description
                            nodCatCat.Tag = objetivo.Finishes
                            nodCatCat.ImageIndex = 2
                            SecondaryTree.SelectedNode.Nodes.Add(nodCatCat)
                        ElseIf Not arrNodos(0).Tag Is Nothing Then
                            Dim nodCat As New TreeNode
                            nodCat.Text = objetivo.Description
                            nodCat.Name = objetivo.Description
                            nodCat.ImageIndex = 1

                            Dim nodComp As New TreeNode
                            nodComp.Text = arrNodos(0).Text
                            nodComp.Name = CType(arrNodos(0).Tag, Acabados).Position
                            nodComp.Tag = arrNodos(0).Tag
                            nodComp.ImageIndex = 2

                            nodCat.Nodes.Add(nodComp)
                            arrNodos(0).Remove()

                            Dim nodAux As New TreeNode
                            nodAux.Text = objetivo.Description
                            nodAux.Name = objetivo.Finishes.Position
                            nodAux.Tag = objetivo.Finishes
                            nodAux.ImageIndex = 2
                            nodCat.Nodes.Add(nodAux)

                            SecondaryTree.SelectedNode.Nodes.Add(nodCat)
                        Else
                            Dim nodAux As New TreeNode
                            nodAux.Text = objetivo.Description
                            nodAux.Name = objetivo.Index
                            nodAux.Tag = objetivo.Finishes
                            nodAux.ImageIndex = 2
                            arrNodos(0).Nodes.Add(nodAux)
                        End If

                    Next

                    ' Example: parts priced 10 and 15.5 with a total of 0 give 25.5. A total of 40
                    ' stays 40, or becomes 65.5 when the calculation is forced.
                    If totalFinales = 0 Or ForzarCalculo Then
                        totalFinales = totalFinales + sumaFinales
                    End If
                    CType(SecondaryTree.Nodes(0).Tag, Acabados).Id = totalFinales

                    ' Each group node gets an Acabados tag. When all children share one Style, the
                    ' group takes the first child's Acabados. Otherwise it gets a copy whose Style
                    ' is gc_fg_nombreTraduccion.
                    For h As Integer = 0 To SecondaryTree.Nodes(0).GetNodeCount(False) - 1
                        If SecondaryTree.Nodes(0).Nodes(h).GetNodeCount(False) > 0 Then
                            Dim primerHijo As TreeNode = Nothing
                            Dim primerAcabado As Acabados = Nothing
                            Dim categoriaAnt As String = ""
                            Dim mismoNodo As Boolean = True
                            For x As Integer = 0 To SecondaryTree.Nodes(0).Nodes(h).GetNodeCount(False) - 1

                                primerHijo = SecondaryTree.Nodes(0).Nodes(h)
                                ' A blank Style counts as having no reference yet, so the next
                                ' child becomes the reference and primerAcabado moves to it.
                                If categoriaAnt.Trim.Length > 0 Then
                                    If CType(SecondaryTree.Nodes(0).Nodes(h).Nodes(x).Tag, Acabados).Style.Trim = categoriaAnt.Trim Then
                                    Else
                                        mismoNodo = False
                                        Exit For
                                    End If
                                Else
                                    categoriaAnt = CType(SecondaryTree.Nodes(0).Nodes(h).Nodes(x).Tag, Acabados).Style
                                    ' A Nothing Style is replaced by gc_fg_nombreTraduccion before
                                    ' any comparison.
                                    If categoriaAnt Is Nothing Then
                                        categoriaAnt = gc_fg_nombreTraduccion
                                    End If
                                    primerAcabado = CType(SecondaryTree.Nodes(0).Nodes(h).Nodes(x).Tag, Acabados)

                                End If
                            Next
                            If mismoNodo Then
                                Dim nodCatCat As New Acabados(primerAcabado.Id, primerAcabado.Finishes, primerAcabado.SelectedFinishes, primerAcabado.Style, primerAcabado.Position)
                                primerHijo.Tag = primerAcabado
                            Else
                                Dim nodCatCat As New Acabados(primerAcabado.Id, primerAcabado.Finishes, primerAcabado.SelectedFinishes, gc_fg_nombreTraduccion, primerAcabado.Position)
                                primerHijo.Tag = nodCatCat

                            End If

                        End If

                    Next

                    SecondaryTree.ExpandAll()

                    ' The title shows the Double total as it is. The text box may show it reduced
                    ' to whole numbers.
                    TitleLabel.Text = DL_General.traducir("Total_final") & ":" & totalFinales

                    If gg_soloEnteros Then
                        FilterTextBox.Text = DL_General.soloEnteros(totalFinales)
                    Else
                        FilterTextBox.Text = totalFinales
                    End If

                    GridLayoutPanel.Visible = True
                    SecondaryProgressBar.Visible = False

                    ' Calling the handler with a new empty node refreshes the detail area once the
                    ' tree is complete.
                    OnCatalogNodeChanged(New Object, New TreeViewEventArgs(New TreeNode()))
            End Select
        Catch ex As Exception
            ' The exception is logged with the failing method's name and then swallowed, so the
            ' view can be left half-built and the grid hidden.
            DL_General.escribirFicheroLog("Primasistema" & ex.TargetSite.Name & ":" & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
