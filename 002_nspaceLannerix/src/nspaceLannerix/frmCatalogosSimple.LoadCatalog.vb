' Drives a two-level catalog picker. Choosing a manufacturer in ItemsListView fills DetailListView
' with that manufacturer's catalogs that have a price-list .ini file in the catalog folder.
' Choosing a catalog opens its database, records the choice in the preferences table and remembers
' it in _lastSelectedCatalog, which lets a later refill reselect it. LoadCatalog then reads
' Articulos into the shared data set and rebuilds CategoryTree. All three find the file as
' manufacturer tag, underscore, catalog tag and "_PRICE_LIST.ini", and stop on zero or several
' matches.
Imports DataLayer
Imports System.IO
Imports System.Data.OleDb

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

#Region " FAMILIAS PARA CARGA "

#End Region

#Region "Eventos load, selecciones e inserciones"

    ''' <summary>
    ''' Clears every catalog view first so nothing from the previous manufacturer stays visible,
    ''' then lists only the Catalogos rows whose TC_Fabricantes equals the selected manufacturer
    ''' tag; no matching rows leaves DetailListView empty.
    ''' </summary>
    Private Sub LoadItemsForSelection(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If ItemsListView.SelectedItems.Count = 0 Then Exit Sub

            Dim manufacturer As String = ItemsListView.SelectedItems(0).Tag

            SecondTabPage.Text = traducir("TC_General")
            StatusLabel.Text = "null"
            CategoryTree.Nodes.Clear()
            ButtonFlowPanel.Controls.Clear()

            GridLayoutPanel.Visible = False
            GridLayoutPanel.Controls.Clear()
            FooterPanel.Visible = False

            SecondaryTree.Nodes.Clear()
            DetailListView.Items.Clear()

            Dim rows() As DataRow = _catalogDataSet.Tables("Catalogos").Select("TC_Fabricantes='" & ItemsListView.SelectedItems(0).Tag & "'")

            For Each row As DataRow In rows

                Dim catalogDirectory As DirectoryInfo = New DirectoryInfo(gg_rutaCatalogosLanneRix)
                ' A catalog is listed only if its price list exists, e.g. tag "ABC" and TC_Nombre
                ' "CAT1" search for "ABC_CAT1_PRICE_LIST.ini"; no match skips the row at the next
                ' line.
                Dim priceListFiles() As IO.FileInfo = catalogDirectory.GetFiles(ItemsListView.SelectedItems(0).Tag & "_" & row("TC_Nombre") & "_PRICE_LIST.ini")

                If priceListFiles.Length = 0 Then Continue For

                ' TC_Comentarios acts as a Boolean flag: with the show-inactive box unchecked,
                ' rows where it is false are left out; checking the box lists them all.
                If Not ShowInactiveCheckBox.Checked And Not row("TC_Comentarios") Then
                    ' Si no tiene comentarios no va en el listado de la carga de tabs.
                    Continue For
                End If

                Dim listItem As New ListViewItem

                ' Rows whose TC_Info flag is false are drawn in red.
                If Not row("TC_Info") Then listItem.ForeColor = Color.Red Else listItem.ForeColor = Color.Black

                ' The shown text comes from TC_Descripcion_Cast when it and TC_Nombre_HTML both
                ' hold a value, otherwise from TC_Descripcion.
                If Not IsDBNull(row("TC_Descripcion_Cast")) Then
                    If Not IsDBNull(row("TC_Nombre_HTML")) Then
                        If row("TC_Descripcion").ToString.Length > 0 Then
                            listItem.Text = row("TC_Descripcion_Cast").ToString.Trim.ToUpper
                        Else
                            listItem.Text = row("TC_Descripcion_Cast").ToString.Trim.ToUpper
                        End If
                    Else
                        listItem.Text = row("TC_Descripcion").ToString.Trim.ToUpper
                    End If
                Else
                    listItem.Text = row("TC_Descripcion").ToString.Trim.ToUpper
                End If

                ' The tag, not the shown text, is the catalog code: SelectCatalogItem and
                ' LoadCatalog build the file name from it, and the reselection loop below compares
                ' it with _lastSelectedCatalog.
                listItem.Tag = CStr(row("TC_Descripcion")).Trim.ToUpper

                DetailListView.Items.Add(listItem)

            Next

            PrintButton.Visible = False
            ExportButton.Visible = False
            CloseButton.Visible = False
            OuterSplitContainer.Visible = False
            DetailTabs.SelectedIndex = 0
            DetailTabPage.Text = traducir("TC_General")

            ' Restores the catalog opened last time when it is among the rebuilt entries, calling
            ' SelectCatalogItem directly so it opens without a click; only the first match is
            ' used.
            If Not _lastSelectedCatalog Is Nothing Then
                For Each catalogItem As ListViewItem In DetailListView.Items
                    If catalogItem.Tag = _lastSelectedCatalog Then
                        catalogItem.Selected = True
                        SelectCatalogItem(DetailListView, New EventArgs)
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            escribirFicheroLog("frmCatalogosSimple_LoadItemsForSelection: " & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Clears the catalog views and hides the action buttons for the chosen DetailListView entry
    ''' without opening any file; exceptions here are swallowed without logging.
    ''' </summary>
    Private Sub ResetDetailView(ByVal sender As Object, ByVal e As EventArgs)
        Dim catalogName As String = "unknown"

        Try
            If DetailListView.SelectedItems.Count = 0 Then Exit Sub

            catalogName = DetailListView.SelectedItems(0).Text

            SecondTabPage.Text = traducir("TC_Catalogo")
            StatusLabel.Text = "null"
            CategoryTree.Nodes.Clear()
            ButtonFlowPanel.Controls.Clear()
            GridLayoutPanel.Visible = False
            GridLayoutPanel.Controls.Clear()
            FooterPanel.Visible = False
            SecondaryTree.Nodes.Clear()

            PrintButton.Visible = False
            ExportButton.Visible = False
            CloseButton.Visible = False
            OuterSplitContainer.Visible = False
            DetailTabs.SelectedIndex = 0

            DetailTabPage.Text = traducir("TC_General")

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the chosen catalog. It also reads ItemsListView.SelectedItems(0), so with no
    ''' manufacturer selected an exception is raised and logged.
    ''' </summary>
    Private Sub SelectCatalogItem(ByVal sender As Object, ByVal e As EventArgs)
        Dim manufacturerCode As String = "TC_Fabricantes"
        Dim catalogCode As String = "TC_Catalogo"

        Dim manufacturerName As String = "null"
        Dim catalogName As String = "unknown"

        Try
            If DetailListView.SelectedItems.Count = 0 Then Exit Sub

            Dim catalogDirectory As New IO.DirectoryInfo(gg_rutaCatalogosLanneRix)

            If Not catalogDirectory.Exists Then
                Exit Sub
            End If

            manufacturerCode = ItemsListView.SelectedItems(0).Tag
            catalogCode = DetailListView.SelectedItems(0).Tag

            ' The tags give the search pattern, e.g. "ABC" and "CAT1" look for
            ' "ABC_CAT1_PRICE_LIST.ini" in the catalog folder.
            Dim catalogFiles() As IO.FileInfo = catalogDirectory.GetFiles(manufacturerCode & "_" & catalogCode & "_PRICE_LIST.ini")

            If catalogFiles.Length = 0 Then
                DL_General.Msg("No existe el archivo " & Path.Combine(catalogDirectory.FullName, manufacturerCode & "_" & catalogCode & "_PRICE_LIST.ini") & "", "Requerido", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "null", 0, True)
                Exit Sub
            End If

            ' Several matches are only possible when a tag contains the wildcard characters * or
            ' ?; the method then does nothing.
            If catalogFiles.Length > 1 Then
                Exit Sub
            End If

            manufacturerName = ItemsListView.SelectedItems(0).Text
            catalogName = DetailListView.SelectedItems(0).Text

            SecondTabPage.Text = traducir("TC_Calvatro") & ": " & catalogName.ToUpper
            DetailTabPage.Text = traducir("TC_Insercion") & "_" & manufacturerName.ToUpper & "_" & catalogName.ToUpper

            ' Holds both codes upper-cased and joined by a hyphen, e.g. "abc" and "cat1" give
            ' "ABC-CAT1".
            g_fabricante_catalogo = manufacturerCode.ToUpper & "-" & catalogCode.ToUpper

            MainTabs.SelectedTab = MainTabs.TabPages("TP_Catalogos")
            PrintButton.Visible = True
            ExportButton.Visible = True

            ' TryOpenCatalog sets the shared gg_cnCatalogo connection; its result decides whether
            ' the close button, main panel, logo and tree context menu are usable.
            If TryOpenCatalog(catalogFiles(0)) Then
                CloseButton.Visible = True
                MainPanel.Visible = True
                LogoPictureBox.Cursor = Cursors.Hand
                LogoPictureBox.Enabled = True
                CategoryTree.ContextMenuStrip = GridContextMenu
            Else
                CloseButton.Visible = False
                MainPanel.Visible = False
                LogoPictureBox.Cursor = Cursors.Arrow
                LogoPictureBox.Enabled = False
                CategoryTree.ContextMenuStrip = Nothing
            End If

            ' PREFERENCIAS

            borrarRegistroTablaPreferencias(gg_fabricante_seleccionado)
            ' Each preference key is deleted before the new code is inserted, so the latest
            ' manufacturer and catalog replace the previous ones.
            insertarRegistroTablaPreferencias(gg_fabricante_seleccionado, manufacturerCode)

            borrarRegistroTablaPreferencias(gg_catalogo_seleccionado)
            insertarRegistroTablaPreferencias(gg_catalogo_seleccionado, catalogCode)

            ' Set whether or not TryOpenCatalog succeeded, but only when no exception occurred
            ' before this point.
            _lastSelectedCatalog = catalogCode
        Catch ex As Exception
            escribirFicheroLog("frmCatalogosSimple_SelectCatalogItem: " & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected catalog's articles and rebuilds the category tree; it needs both a
    ''' manufacturer and a catalog selected and the catalog folder present.
    ''' </summary>
    Private Sub LoadCatalog(ByVal sender As Object, ByVal e As EventArgs)
        Dim manufacturerCode As String = "null"
        Dim catalogCode As String = "null"
        Dim catalogName As String = "null"
        Dim manufacturerName As String = "unknown"
        Dim fileBaseName As String = "unknown"

        Try
            Dim catalogDirectory As IO.DirectoryInfo = New IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
            If Not catalogDirectory.Exists Then Exit Sub

            If ItemsListView.SelectedItems.Count = 0 Then Exit Sub
            If DetailListView.SelectedItems.Count = 0 Then Exit Sub

            manufacturerCode = ItemsListView.SelectedItems(0).Tag
            catalogCode = DetailListView.SelectedItems(0).Tag
            manufacturerName = ItemsListView.SelectedItems(0).Text
            catalogName = DetailListView.SelectedItems(0).Text

            Dim catalogFiles() As IO.FileInfo = catalogDirectory.GetFiles(manufacturerCode & "_" & catalogCode & "_PRICE_LIST.ini")

            If catalogFiles.Length = 0 Then
                Msg("No se ha encontrado el archivo " & Path.Combine(catalogDirectory.FullName, manufacturerCode & "_" & catalogCode & "_PRICE_LIST.ini") & "", "Archivo no encontrado", botones.OKOnly, iconos.Alerta, tipoMsg.msgGeneral, "null", 0, True)
                Exit Sub
            End If

            If catalogFiles.Length > 1 Then
                Exit Sub
            End If

            ProgressBar.Minimum = 0
            ProgressBar.Value = 0
            ProgressBar.Visible = True

            ' Strips the extension: "ABC_CAT1_PRICE_LIST.ini" gives "ABC_CAT1_PRICE_LIST", which
            ' splits into four parts. A code that itself contains an underscore yields more parts,
            ' and nothing is loaded.
            fileBaseName = catalogFiles(0).Name.Substring(0, catalogFiles(0).Name.IndexOf(catalogFiles(0).Extension))
            Dim nameParts() As String = fileBaseName.Split("_")

            If nameParts.Length = 4 Then

                ' Evitamos recarga de catalogo si es el mismo
                If CategoryTree.Nodes.Count > 0 Then
                    Dim firstNodeText As String
                    firstNodeText = CategoryTree.Nodes(0).Text
                    ' The root node text is compared with "manufacturer - catalog" built from the
                    ' two display texts; a match means the tree already shows this catalog, so the
                    ' reload is skipped.
                    If firstNodeText = ItemsListView.SelectedItems(0).Text & " - " & DetailListView.SelectedItems(0).Text Then Exit Sub
                End If

                g_catalogoDLS = catalogFiles(0).Name
                ' The returned connection is only tested for Nothing; the queries below run on the
                ' shared gg_cnCatalogo.
                Dim cadena_conexion As OleDbConnection = Conexion(g_catalogoDLS, False)
                If cadena_conexion Is Nothing Then
                Else

                    CurrentCommand = gg_cnCatalogo.CreateCommand()
                    CurrentCommand.CommandText = "SELECT BL_Matricula_ok FROM Parametros WHERE TC_Parametro='CATALOGO'"
                    Dim matriculaOK = CurrentCommand.ExecuteScalar()


                    ' Emptying the existing table keeps Fill from appending the new catalog's
                    ' articles to rows of the previous one.
                    If _catalogDataSet.Tables.Contains("Tc_Catalogo") Then
                        _catalogDataSet.Tables("Tc_Catalogo").Clear()
                    End If

                    _catalogAdapter = New OleDbDataAdapter("Select * from Articulos", gg_cnCatalogo)

                    _catalogAdapter.Fill(_catalogDataSet, "Tc_Catalogo")


                    ' ExecuteScalar gives DBNull for a null column and Nothing when no CATALOGO
                    ' row exists; each maps to its own placeholder in g_nombre_catalogo.
                    If matriculaOK Is System.DBNull.Value Then
                        g_nombre_catalogo = "unknown"
                    ElseIf matriculaOK Is Nothing Then
                        g_nombre_catalogo = "null"
                    Else
                        g_nombre_catalogo = matriculaOK
                    End If



                    CategoryTree.Nodes.Clear()
                    ' The selection handler is detached while the tree is built, collapsed and
                    ' expanded, and reattached just before the root is selected, so only that
                    ' final selection runs it.
                    RemoveHandler CategoryTree.AfterSelect, AddressOf OnCatalogNodeSelected

                    g_hash_entidades = New Hashtable
                    Call crearArbol("", 1)

                    CategoryTree.CollapseAll()
                    CategoryTree.Nodes(0).Expand()
                    AddHandler CategoryTree.AfterSelect, AddressOf OnCatalogNodeSelected

                    CategoryTree.SelectedNode = CategoryTree.Nodes(0)

                    MainTabs.SelectedTab = MainTabs.TabPages("TP_Catalogos")

                    PrintButton.Visible = True
                    ExportButton.Visible = True

                    Call liberaMemoria()


                End If
            End If
        Catch ex As Exception
            escribirFicheroLog("frmCatalogosSimple_LoadCatalog: " & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the file's database into the shared gg_cnCatalogo and returns the BL_Matricula_clon
    ''' flag of the CATALOGO parameter row, copied into _canDelete. Each early False also clears
    ''' _canDelete, but the catch path leaves it unchanged.
    ''' </summary>
    Private Function TryOpenCatalog(ByVal catalogFile As IO.FileInfo) As Boolean

        Dim result As Boolean = False

        Try

            If Not IO.File.Exists(catalogFile.FullName) Then
                _canDelete = False
                Return False
            End If

            gg_cnCatalogo = DL_General.Conexion(catalogFile.Name, False)

            If Not DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "Parametros", "BL_Matricula") Then
                _canDelete = False
                Return False
            End If

            If gg_cnCatalogo Is Nothing Then
                _canDelete = False
                Return False
            End If
            ' The connection returned by Conexion may already be open; it is opened only when
            ' closed.
            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If

            Dim command As OleDbCommand = gg_cnCatalogo.CreateCommand

            command.CommandText = "SELECT BL_Matricula_clon FROM Parametros WHERE TC_Parametro = 'CATALOGO'"

            ' No row makes ExecuteScalar return Nothing, which converts to False; a DBNull makes
            ' CBool throw, which ends in the catch and returns False.
            result = CBool(command.ExecuteScalar)

            _canDelete = result

            Return result

        Catch ex As Exception

            escribirFicheroLog("frmCatalogosSimple_TryOpenCatalog: " & ex.TargetSite.Name & " " & ex.ToString)

            Return False

        Finally

        End Try

    End Function

End Class
End Namespace
