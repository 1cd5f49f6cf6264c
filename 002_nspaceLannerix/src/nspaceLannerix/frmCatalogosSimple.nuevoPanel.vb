' Builds and drives the clickable catalog tiles of this form's panel view, and exports composition
' PDFs. nuevoPanel turns a data row into a PanelInfo tile. It loads the tile's thumbnail from the
' database, translates its summary, and wires the panel and its four child controls to the same
' click, double-click, enter and leave handlers. Those handlers find the owning PanelInfo from the
' sender and share one convention: the tile's BackColor encodes its state, with three base colors
' set from the row's status, darkened on hover or click and restored on leave. A click loads the
' entity details and calls recuperarComposicion or LoadCatalogView, a double-click on a
' combined-network tile descends the category tree, and OnBackClicked climbs it. Stored blobs may
' be zipped or plain, so each blob read tries descomprimir first and falls back to the raw bytes.
Imports DataLayer
Imports System.Runtime.InteropServices

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits System.Windows.Forms.Form


#Region "funciones panel info"
    ''' <summary>
    ''' Writes the main PDF and the country PDF for a composition reference into folder p_ruta,
    ''' named p_ref.pdf and p_ref.Country.pdf. Returns True when both are written; on any exception
    ''' it closes the open stream, logs the error and returns False. The caller owns p_cmd and its
    ''' connection; its command text and parameters are overwritten here.
    ''' </summary>
    Public Function exportarArchivo(ByVal p_cmd As OleDb.OleDbCommand _
                                   , ByVal p_ref As String, ByVal p_ruta As String _
                                   , ByVal p_tipo As Integer) As Boolean

        Dim fs As IO.FileStream = Nothing
        Dim array_pdf() As Byte = Nothing
        Dim array_pdf_countries() As Byte = Nothing
        Dim l_idioma As String = "ESP"
        Try

            ' Type 2 reads both blobs directly by reference and type. Any p_tipo other than 2 or 3
            ' leaves both arrays Nothing, so the first Write throws and the function returns False
            ' through the Catch.
            If p_tipo = 2 Then

                p_cmd.CommandText = "select archivo_pdf from " & gc_tablaArchivosComposiciones _
                & " where cn_ref=?" & " and cn_tipoRef = " & p_tipo
                p_cmd.Parameters.Clear()
                p_cmd.Parameters.AddWithValue("?", p_ref)

                ' ExecuteScalar returns Nothing when no row matches.
                array_pdf = p_cmd.ExecuteScalar()
                array_pdf = descomprimir(array_pdf)

                ' descomprimir returns Nothing when the blob is not a readable zip, so the same
                ' query runs again and the stored bytes are used as they are.
                If array_pdf Is Nothing Then array_pdf = p_cmd.ExecuteScalar()

                p_cmd.CommandText = "select archivo_pdf_countries from " & gc_tablaArchivosComposiciones _
                & " where cn_ref=?" & " and cn_tipoRef = " & p_tipo
                p_cmd.Parameters.Clear()
                p_cmd.Parameters.AddWithValue("?", p_ref)

                array_pdf_countries = p_cmd.ExecuteScalar()
                array_pdf_countries = descomprimir(array_pdf_countries)

                If array_pdf_countries Is Nothing Then array_pdf_countries = p_cmd.ExecuteScalar()

            ElseIf p_tipo = 3 Then

                ' Type 3 first swaps the parent reference for the code of a child row in the
                ' collection table, taking the first row returned. That child code then drives the
                ' blob lookups and the output file names.
                p_cmd.CommandText = "select cn_codigo from " & gc_tablaColeccionComposiciones _
                    & " where cn_codigo_padre=?" & " and cn_tipoRef_padre = " & p_tipo
                p_cmd.Parameters.Clear()
                p_cmd.Parameters.AddWithValue("?", p_ref)

                p_ref = p_cmd.ExecuteScalar()

                ' No child row means there is nothing to export.
                If p_ref Is Nothing Then Return False

                p_cmd.CommandText = "select archivo_pdf from " & gc_tablaArchivosComposiciones _
                    & " where cn_ref=?" & " and cn_tipoRef = " & p_tipo
                p_cmd.Parameters.Clear()
                p_cmd.Parameters.AddWithValue("?", p_ref)

                array_pdf = p_cmd.ExecuteScalar()
                array_pdf = descomprimir(array_pdf)

                If array_pdf Is Nothing Then array_pdf = p_cmd.ExecuteScalar()

                p_cmd.CommandText = "select archivo_pdf_countries from " & gc_tablaArchivosComposiciones _
                    & " where cn_ref=?" & " and cn_tipoRef = " & p_tipo
                p_cmd.Parameters.Clear()
                p_cmd.Parameters.AddWithValue("?", p_ref)

                array_pdf_countries = p_cmd.ExecuteScalar()
                array_pdf_countries = descomprimir(array_pdf_countries)

                If array_pdf_countries Is Nothing Then array_pdf_countries = p_cmd.ExecuteScalar()

            End If

            ' Path.Combine handles p_ruta with or without a trailing separator; File.Create
            ' overwrites an existing file of that name.
            fs = IO.File.Create(IO.Path.Combine(p_ruta, p_ref + ".pdf"))
            fs.Write(array_pdf, 0, array_pdf.Length)
            fs.Close()

            fs = IO.File.Create(IO.Path.Combine(p_ruta, p_ref + ".Country.pdf"))
            fs.Write(array_pdf_countries, 0, array_pdf_countries.Length)
            fs.Close()

            Return True

        Catch Ex As Exception
            If fs IsNot Nothing Then fs.Close()
            escribirFicheroLog(Ex.ToString())
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds one catalog tile from a row of the catalog query. p_contIndices is stored as the
    ''' tile's index, which OnPanelDoubleClick uses to pick the matching child node in CategoryTree,
    ''' so it must follow the order of those nodes. Returns Nothing on any failure, so callers must
    ''' check the result before adding it.
    ''' </summary>
    Public Function nuevoPanel(ByVal fila As DataRow, ByVal p_contIndices As Integer) As PanelInfo

        Dim l_cmd As OleDb.OleDbCommand
        Dim mapabits As Bitmap
        Dim memstream As IO.MemoryStream
        Dim newpanel As PanelInfo
        Dim array_libres() As Byte
        Dim s_tamano As String
        Dim tamano() As String
        Dim l_ref As String
        Dim obj As Object
        Dim l_resumenTraducido As String
        Dim tamanobox, i As Integer
        Dim resumen As String
        Try

            l_ref = fila(_COL_CODIGO)

            s_tamano = l_ref
            tamano = s_tamano.Split(".")
            l_ref = LTrim(RTrim(tamano(tamano.Length - 1)))

            l_cmd = gg_cnCatalogo.CreateCommand

            ' ExecuteScalar keeps only the first row, so the thumbnail is the complementary file
            ' with the lowest cn_ordenarLibres for this row's ID.
            l_cmd.CommandText = "select cn_archivo FROM " & gc_tablaArchivosComplementarios _
                              & " WHERE cn_codigo=?" _
                              & " Order by cn_ordenarLibres ASC"
            l_cmd.Parameters.AddWithValue("?", fila(_COL_ID).ToString())

            obj = l_cmd.ExecuteScalar
            ' With no stored file, a default image from LargeImages is used: index 1 for type
            ' "SIN", index 0 for every other type.
            If obj Is Nothing Then

                If fila(_COL_TIPO).ToString = "SIN" Then
                    mapabits = CType(LargeImages.Images(1), Bitmap)
                Else
                    mapabits = CType(LargeImages.Images(0), Bitmap)
                End If

            Else

                ' Same zipped-or-plain fallback as in exportarArchivo.
                array_libres = descomprimir(obj)
                If array_libres Is Nothing Then array_libres = obj

                ' The memory stream is left open because a GDI+ Bitmap built from a stream needs
                ' that stream for as long as the image is in use.
                memstream = New IO.MemoryStream(array_libres)
                mapabits = New Bitmap(memstream)

            End If

            newpanel = New PanelInfo()

            newpanel.indicePanel = p_contIndices
            newpanel.id = fila(_COL_ID)
            newpanel.codigo = fila(_COL_CODIGO)
            newpanel.tipo = fila(_COL_TIPO)

            ' The summary shown is the translation of the grouping reference into the preferred
            ' database language, not a raw column.
            l_resumenTraducido = traducir("CATALOGOS", fila(_COL_ID_IDIOMA), fila(_COL_CN_REF_AGRUPADORA), gg_cnCatalogo, gg_idiomaBBDDPreferencias)

            newpanel.resumen = l_resumenTraducido

            ' DBNull cannot be assigned to a String field, so a null description becomes "".
            If fila(_COL_DESCRIPCION) Is DBNull.Value Then
                newpanel.descripcion = ""
            Else
                newpanel.descripcion = fila(_COL_DESCRIPCION)
            End If

            newpanel.Name = fila(_COL_CODIGO)

            newpanel.GetImageBox().Image = CType(mapabits, Image)
            newpanel.GetResumenLabel().Text = l_resumenTraducido

            ' Tooltips get the full translated summary before the label text is shortened below.
            HelpToolTip.SetToolTip(newpanel.GetImageBox(), l_resumenTraducido)
            HelpToolTip.SetToolTip(newpanel.GetReferenciaLabel(), l_resumenTraducido)
            HelpToolTip.SetToolTip(newpanel.GetResumenLabel(), l_resumenTraducido)
            HelpToolTip.SetToolTip(newpanel.GetMasBox(), l_resumenTraducido)

            resumen = ""
            tamanobox = 0

            ' Rough count of characters that fit: label width divided by font size. For example,
            ' width 150 and size 10 give 15; a longer text keeps characters 0 to 15 inclusive,
            ' which is 16 characters, followed by "...".
            tamanobox = CInt(newpanel.GetResumenLabel().Width / newpanel.GetResumenLabel().Font.Size)

            If newpanel.GetResumenLabel().Text.Length > tamanobox Then
                For i = 0 To tamanobox
                    resumen &= newpanel.GetResumenLabel().Text.Chars(i)
                Next
                newpanel.GetResumenLabel().Text = resumen + "..."
            End If

            ' The BackColor chosen here is the base state that the hover and click handlers toggle
            ' from; an estado matching none of the three cases keeps the default color, which
            ' those handlers leave alone. Only the commercialized and retired cases set the
            ' reference label text.
            Select Case fila(_COL_ESTADO).ToString()

                Case gc_PROYECTO
                    newpanel.GetMasBox().Visible = True
                    newpanel.BackColor = Color.LightGray

                Case gc_COMERCIALIZADO
                    newpanel.GetReferenciaLabel().Text = fila(_COL_CODIGO_COMERCIAL)
                    newpanel.GetMasBox().Visible = False
                    newpanel.BackColor = Color.LightSteelBlue

                Case gc_RETIRADO
                    newpanel.GetReferenciaLabel().Text = fila(_COL_CODIGO)
                    newpanel.GetMasBox().Visible = False
                    newpanel.BackColor = Color.Wheat

            End Select

            ' Child controls receive their own mouse events instead of the panel, so each of the
            ' four children gets the same handler, and the handlers resolve the sender back to
            ' this panel.
            AddHandler newpanel.MouseDown, AddressOf OnPanelMouseDown2

            AddHandler newpanel.GetImageBox().MouseDown, AddressOf OnPanelMouseDown2
            AddHandler newpanel.GetResumenLabel().MouseDown, AddressOf OnPanelMouseDown2
            AddHandler newpanel.GetMasBox().MouseDown, AddressOf OnPanelMouseDown2
            AddHandler newpanel.GetReferenciaLabel().MouseDown, AddressOf OnPanelMouseDown2


            'DOUBLE CLICK'

            AddHandler newpanel.DoubleClick, AddressOf OnPanelDoubleClick

            AddHandler newpanel.GetImageBox().DoubleClick, AddressOf OnPanelDoubleClick
            AddHandler newpanel.GetResumenLabel().DoubleClick, AddressOf OnPanelDoubleClick
            AddHandler newpanel.GetMasBox().DoubleClick, AddressOf OnPanelDoubleClick
            AddHandler newpanel.GetReferenciaLabel().DoubleClick, AddressOf OnPanelDoubleClick

            'MOUSE ENTER'

            AddHandler newpanel.MouseEnter, AddressOf OnPanelMouseEnter

            AddHandler newpanel.GetImageBox().MouseEnter, AddressOf OnPanelMouseEnter

            AddHandler newpanel.GetResumenLabel().MouseEnter, AddressOf OnPanelMouseEnter

            AddHandler newpanel.GetMasBox().MouseEnter, AddressOf OnPanelMouseEnter

            AddHandler newpanel.GetReferenciaLabel().MouseEnter, AddressOf OnPanelMouseEnter

            'MOUSE LEAVE'

            AddHandler newpanel.MouseLeave, AddressOf OnPanelMouseLeave

            AddHandler newpanel.GetImageBox().MouseLeave, AddressOf OnPanelMouseLeave

            AddHandler newpanel.GetResumenLabel().MouseLeave, AddressOf OnPanelMouseLeave

            AddHandler newpanel.GetMasBox().MouseLeave, AddressOf OnPanelMouseLeave

            AddHandler newpanel.GetReferenciaLabel().MouseLeave, AddressOf OnPanelMouseLeave

            Return newpanel
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Handles a click on a tile or one of its children by selecting it and filling the detail
    ''' footer. A right click while PrintButton is enabled acts as back navigation instead. Any
    ''' exception is logged with the failing method name.
    ''' </summary>
    Private Sub OnPanelMouseDown2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim cmd As OleDb.OleDbCommand
        Dim codigo As String = "no panel"
        Dim id As Integer
        Dim tipo As Integer
        Dim resumen As String = ""
        Dim descripcion As String
        Dim imagen_grande As Image
        Dim obj As Object
        Dim nbnombreArchivo As String
        Dim panel_apilado_nivel_1 As PanelInfo

        Dim pdf_combinado As Boolean

        Dim l_pdf_combinado As Boolean
        Dim l_tieneHijos As Boolean

        descripcion = ""
        nbnombreArchivo = ""
        imagen_grande = Nothing
        pdf_combinado = False

        l_tieneHijos = False
        l_pdf_combinado = False

        Try

            ' The exact runtime type name is compared, so a PictureBox or Label child maps to its
            ' Parent and any other sender is cast directly to PanelInfo.
            If sender.GetType.Name = "PictureBox" Then
                panel_apilado_nivel_1 = CType(CType(sender, PictureBox).Parent, PanelInfo)
            ElseIf sender.GetType.Name = "Label" Then
                panel_apilado_nivel_1 = CType(CType(sender, Label).Parent, PanelInfo)
            Else
                panel_apilado_nivel_1 = CType(sender, PanelInfo)
            End If

            If e.Button() = System.Windows.Forms.MouseButtons.Right And PrintButton.Enabled = True Then

                OnBackClicked(New Object, New EventArgs)
                Exit Sub

            End If

            ' Same darkening as OnPanelMouseEnter; if hover has already darkened the tile, no case
            ' matches and the color stays.
            Select Case panel_apilado_nivel_1.BackColor 'ultimo color

                Case Color.LightSteelBlue
                    panel_apilado_nivel_1.BackColor = Color.LightSlateGray

                Case Color.LightGray
                    panel_apilado_nivel_1.BackColor = Color.DarkGray

                Case Color.Wheat
                    panel_apilado_nivel_1.BackColor = Color.Tan
            End Select

            id = panel_apilado_nivel_1.id
            codigo = panel_apilado_nivel_1.codigo
            tipo = CType(panel_apilado_nivel_1.tipo, Integer)
            resumen = panel_apilado_nivel_1.resumen
            descripcion = panel_apilado_nivel_1.descripcion

            ' The shared catalog connection is opened only when it is closed, so an already open
            ' connection is reused.
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()

            cmd = gg_cnCatalogo.CreateCommand
            cmd.CommandText = "SELECT cn_nombrePdf FROM " & gc_tablaCompCabecera & " WHERE cn_ref=?" _
                                & " and cn_tipoRef = " & CType(tipo, String)
            cmd.Parameters.AddWithValue("?", codigo)

            ' A header row with a PDF name makes the tile's thumbnail the large image; with no
            ' row, a placeholder file name is used and no large image is set.
            obj = cmd.ExecuteScalar

            If obj Is Nothing Then
                imagen_grande = Nothing
                nbnombreArchivo = "nombre_archivo_desco"
            Else
                imagen_grande = panel_apilado_nivel_1.GetImageBox().Image
                nbnombreArchivo = CType(obj, String)
            End If

            ' Clearing happens before the type check, so a combined-network tile ends with an
            ' empty TopFlowPanel; its navigation is left to OnPanelDoubleClick.
            TopFlowPanel.Controls.Clear()
            FooterPanel.Refresh()

            If tipo = gc_tipoRef_combinado_red Then
                Exit Sub
            ElseIf tipo = 3 Then

                Try
                    ' The combined-PDF flag is read only when the column exists in the header
                    ' table; any error here is swallowed and leaves pdf_combinado False.
                    If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, gc_tablaCompCabecera _
                                                         , gc_colCompCabPdfCombinado) Then

                        If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()

                        CurrentCommand = gg_cnCatalogo.CreateCommand

                        CurrentCommand.CommandText = "select " + gc_colCompCabPdfCombinado + " from " _
                            + gc_tablaCompCabecera + " where cn_codigo = ?"
                        CurrentCommand.Parameters.AddWithValue("?", id)

                        Dim pPdfCombinado As Object = CurrentCommand.ExecuteScalar

                        ' Both checks are needed: ExecuteScalar gives Nothing for no row and
                        ' DBNull.Value for a null column.
                        If pPdfCombinado IsNot DBNull.Value AndAlso pPdfCombinado IsNot Nothing Then
                            pdf_combinado = CType(pPdfCombinado, Boolean)
                        End If

                    End If

                Catch ex As Exception
                End Try


                'comprobar si es hoja o padre

                cmd = gg_cnCatalogo.CreateCommand
                ' A row whose parent is this ID marks the composition as a parent rather than a
                ' leaf.
                cmd.CommandText = "select cn_codigo from " & gc_tablaColeccionComposiciones _
                                  & " where cn_codigo_padre = " & CType(id, String)

                ' ExecuteScalar returns Nothing when there is no child, which converts to False; a
                ' found child code is converted to Boolean by late binding.
                l_tieneHijos = cmd.ExecuteScalar

            End If

            cmd = gg_cnCatalogo.CreateCommand
            ' A non-blank country PDF name sets l_pdf_combinado, which is passed to
            ' LoadCatalogView for leaf entries.
            cmd.CommandText = "SELECT cn_nombrePdf_countries FROM " & gc_tablaCompCabecera & " WHERE cn_codigo = " _
                                   & CType(id, String)

            obj = cmd.ExecuteScalar
            l_pdf_combinado = obj IsNot Nothing AndAlso obj IsNot DBNull.Value AndAlso CStr(obj).Trim() <> ""

            ' The entity receives pdf_combinado, while setTienePdfCombinadoCountries receives
            ' l_tieneHijos.
            _currentEntity = New Entidad(id, g_fabricante_catalogo, codigo, resumen, descripcion, tipo, imagen_grande, nbnombreArchivo, pdf_combinado)
            _currentEntity.setTienePdfCombinadoCountries(l_tieneHijos)
            _currentEntity.setCodigoFabricante(codigo)

            If _isReadOnly Then
                AcceptButton.Enabled = False
            Else
                AcceptButton.Enabled = True
            End If

            SubtitleLabel.Text = codigo + " / " + resumen

            ' With no large image, the logo shows the default image and its Tag carries the PDF
            ' file name; otherwise Tag is "<<<<" and the delete box appears only when _canDelete
            ' is set.
            If imagen_grande Is Nothing Then
                LogoPictureBox.Image = LargeImages.Images(0)
                LogoPictureBox.Tag = nbnombreArchivo
                ExitPictureBox.Visible = False
            Else
                LogoPictureBox.Image = imagen_grande
                LogoPictureBox.Tag = "<<<<"


                If _canDelete Then
                    ExitPictureBox.Visible = True
                Else
                    ExitPictureBox.Visible = False
                End If

            End If

            ValueTextBox.Text = codigo
            DescriptionTextBox.Text = resumen

            ' Parents load their composition through recuperarComposicion; leaves load the catalog
            ' view with the country-PDF flag.
            If l_tieneHijos Then
                recuperarComposicion(codigo, tipo)
            Else
                LoadCatalogView(id, codigo, resumen, descripcion, tipo, l_pdf_combinado)
            End If


            FooterPanel.Visible = True

        Catch ex As Exception
            escribirFicheroLog(gc_TAB_ARCHIVOS_TEXTO & "|" & ex.TargetSite.Name _
                           & gc_TAB_ARCHIVOS_TEXTO & "|" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' A double-click on a combined-network tile descends into it: it enables printing and export,
    ''' rebuilds the tiles for its code, and moves the tree to the child node at the tile's index.
    ''' Any other type shows the split container on the second detail tab. Exceptions are swallowed
    ''' silently.
    ''' </summary>
    Private Sub OnPanelDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim id As String = "no panel"
        Dim tipo As Integer = 0
        Dim panel_apilado_nivel_1 As PanelInfo
        Dim indice As Integer = 0
        Try

            If sender.GetType.Name = "PictureBox" Then
                panel_apilado_nivel_1 = CType(CType(sender, PictureBox).Parent, PanelInfo)
            ElseIf sender.GetType.Name = "Label" Then
                panel_apilado_nivel_1 = CType(CType(sender, Label).Parent, PanelInfo)
            Else
                panel_apilado_nivel_1 = CType(sender, PanelInfo)
            End If

            id = panel_apilado_nivel_1.codigo
            tipo = CType(panel_apilado_nivel_1.tipo, Integer)
            indice = panel_apilado_nivel_1.indicePanel

            If tipo = gc_tipoRef_combinado_red Then
                PrintButton.Enabled = True
                ExportButton.Enabled = True
                crearPanelInfo(id, CType(tipo, String))

                ' AfterSelect is detached so the programmatic selection does not run
                ' OnCatalogNodeSelected on top of crearPanelInfo; Nodes(indice) relies on the
                ' tiles having been built in the same order as the node's children.
                RemoveHandler CategoryTree.AfterSelect, AddressOf OnCatalogNodeSelected
                CategoryTree.SelectedNode = CategoryTree.SelectedNode.Nodes(indice)
                AddHandler CategoryTree.AfterSelect, AddressOf OnCatalogNodeSelected

                CategoryTree.SelectedNode.Expand()

            Else
                OuterSplitContainer.Visible = True
                DetailTabs.SelectedIndex = 1
            End If
        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Shows the tile's summary in MessageLabel and darkens its base color: LightSteelBlue to
    ''' LightSlateGray, LightGray to DarkGray, Wheat to Tan.
    ''' </summary>
    Private Sub OnPanelMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim panel_apilado_nivel_1 As PanelInfo

        Try

            If sender.GetType.Name = "PictureBox" Then
                panel_apilado_nivel_1 = CType(CType(sender, PictureBox).Parent, PanelInfo)
            ElseIf sender.GetType.Name = "Label" Then
                panel_apilado_nivel_1 = CType(CType(sender, Label).Parent, PanelInfo)
            Else
                panel_apilado_nivel_1 = CType(sender, PanelInfo)
            End If

            MessageLabel.Text = panel_apilado_nivel_1.resumen

            Select Case panel_apilado_nivel_1.BackColor

                Case Color.LightSteelBlue
                    panel_apilado_nivel_1.BackColor = Color.LightSlateGray

                Case Color.LightGray
                    panel_apilado_nivel_1.BackColor = Color.DarkGray

                Case Color.Wheat
                    panel_apilado_nivel_1.BackColor = Color.Tan

            End Select

        Catch ex As Exception

            escribirFicheroLog(gc_TAB_ARCHIVOS_TEXTO & "|" & ex.TargetSite.Name _
                           & gc_TAB_ARCHIVOS_TEXTO & "|" & ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Does the inverse of OnPanelMouseEnter: it clears MessageLabel and maps each darkened color
    ''' back to its base color, so enter and leave must use the same three pairs.
    ''' </summary>
    Private Sub OnPanelMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim panel_apilado_nivel_1 As PanelInfo

        Try

            If sender.GetType.Name = "PictureBox" Then
                panel_apilado_nivel_1 = CType(CType(sender, PictureBox).Parent, PanelInfo)
            ElseIf sender.GetType.Name = "Label" Then
                panel_apilado_nivel_1 = CType(CType(sender, Label).Parent, PanelInfo)
            Else
                panel_apilado_nivel_1 = CType(sender, PanelInfo)
            End If

            MessageLabel.Text = ""

            Select Case panel_apilado_nivel_1.BackColor

                Case Color.LightSlateGray
                    panel_apilado_nivel_1.BackColor = Color.LightSteelBlue

                Case Color.DarkGray
                    panel_apilado_nivel_1.BackColor = Color.LightGray

                Case Color.Tan
                    panel_apilado_nivel_1.BackColor = Color.Wheat

            End Select

        Catch ex As Exception

            escribirFicheroLog(gc_TAB_ARCHIVOS_TEXTO & "|" & ex.TargetSite.Name _
                           & gc_TAB_ARCHIVOS_TEXTO & "|" & ex.ToString)

        End Try

    End Sub


#End Region

#Region "zone details"
    ''' <summary>
    ''' Moves the tree selection up one level and rebuilds the tiles for the parent node; a right
    ''' click on a tile also calls it. At the root there is no parent, so the method only clears the
    ''' entity and disables Accept. Exceptions are swallowed.
    ''' </summary>
    Private Sub OnBackClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim l_tablaPadre As String = ""
        Dim l_etiqueta As NodeSelection = Nothing
        Dim arrayNodos() As String = Nothing
        Try
            _currentEntity = Nothing
            AcceptButton.Enabled = False
            ' The handler is detached so that moving up doesn't trigger OnCatalogNodeSelected. It
            ' is attached again in both branches below.
            RemoveHandler CategoryTree.AfterSelect, AddressOf OnCatalogNodeSelected
            CategoryTree.SelectedNode = CategoryTree.SelectedNode.Parent

            If CategoryTree.SelectedNode Is Nothing Then
                AddHandler CategoryTree.AfterSelect, AddressOf OnCatalogNodeSelected
                Exit Sub
            Else
                AddHandler CategoryTree.AfterSelect, AddressOf OnCatalogNodeSelected
            End If

            ' The parent node's Tag holds the value passed to crearPanelInfo as a combined-network
            ' level.
            l_tablaPadre = CType(CategoryTree.SelectedNode.Tag, String)

            crearPanelInfo(l_tablaPadre, gc_tipoRef_combinado_red)

            ' Reaching the manufacturers level disables PrintButton, which also stops right-click
            ' back navigation from tiles; other levels are just collapsed.
            If l_tablaPadre = gc_tablaFabricantesCatalogo Then
                PrintButton.Enabled = False
            Else
                CategoryTree.SelectedNode.Collapse()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Opens the reference search form without blocking. g_origen marks the catalog module as the
    ''' caller, and Owner ties the form to this one so it stays in front of it.
    ''' </summary>
    Private Sub OnSearchClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim l_frm As New frmBuscarRefCatalogos
            l_frm.g_origen = gc_MODULO_CATALOGOS
            l_frm.Owner = Me
            l_frm.Show()
        Catch ex As Exception
        End Try
    End Sub


#End Region


    ''' <summary>
    ''' Unzips the first entry of a zip held in memory and returns its bytes. Null input or input
    ''' that is not a zip makes the stream setup or the entry access fail, and the Catch returns
    ''' Nothing; callers use that Nothing to fall back to the raw bytes.
    ''' </summary>
    Public Function descomprimir(ByVal array_libres() As Byte) As Byte()


        Try
            Dim ms As New IO.MemoryStream(array_libres)
            Dim input As New ICSharpCode.SharpZipLib.Zip.ZipInputStream(ms)

            Dim ficheroInmovilizadosZip As ICSharpCode.SharpZipLib.Zip.ZipEntry = input.GetNextEntry()

            Dim outputMemStream As New IO.MemoryStream()

            Dim nombre_archivo As String = IO.Path.GetFileName(ficheroInmovilizadosZip.Name)
            Dim tamano_archivo As Integer = 0

            ' An entry with no file name, such as a folder entry, is not read, so tamano_archivo
            ' stays 0 and an empty array is returned.
            If nombre_archivo <> String.Empty Then

                Dim data() As Byte

                Dim size As Integer = 2048
                ' ReDim with upper bound 2048 gives a 2049-byte buffer. Each pass writes only the
                ' count actually read, and a read of 0 ends the loop.
                ReDim data(2048)

                Dim read As Boolean = False

                While (Not read)

                    size = input.Read(data, 0, data.Length)

                    If size > 0 Then
                        tamano_archivo = tamano_archivo + size
                        outputMemStream.Write(data, 0, size)
                    Else
                        read = True
                    End If

                End While

                outputMemStream.Close()

            End If

            ' GetBuffer returns the stream's internal buffer, which can be longer than the data,
            ' so it is trimmed to tamano_archivo. For example, a 5000-byte entry read in chunks of
            ' 2049, 2049 and 902 leaves indices 0 to 4999.
            Dim array_pdf() As Byte = outputMemStream.GetBuffer()

            outputMemStream.Close()

            ReDim Preserve array_pdf(tamano_archivo - 1)

            Return array_pdf

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class
End Namespace
