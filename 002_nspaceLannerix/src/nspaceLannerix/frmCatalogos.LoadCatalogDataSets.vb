' Manages the catalog list that sits below the selected manufacturer. Selecting, clicking and
' double-clicking an entry reset the view, check the entry and load it. A single click looks for
' exactly one file matching "manufacturerKey_*_catalogKey.mdb" in the catalog folder, stores the
' pair in the preferences table and sets up the tool buttons. A double click opens that database,
' fills _catalogDataSet with translation tables and builds CategoryTree. Each step works through
' the shared gg_cnCatalogo connection and the module-level g_ variables. RefreshCatalogFlag and
' IsValidCatalogFile read single values from that connection to set form flags.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports DataLayer
Imports App.Text
Imports System.Windows.Forms
Imports System.Drawing

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form


    ''' <summary>
    ''' Puts the catalog view back to its empty state whenever the catalog selection changes: clears
    ''' the tree and gallery, hides the tool buttons, returns to the first sub-tab and resets the
    ''' tab captions to their plain form.
    ''' </summary>
    Private Sub CatalogSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailList.SelectedIndexChanged
    Dim selectedKey As String = ""
    Try
        ' The event also fires while no item is selected, and in that case nothing is reset.
        If DetailList.SelectedItems.Count = 0 Then Return
        selectedKey = DetailList.SelectedItems(0).Tag
        SecondTab.Text = traducir("Catálogos")
        ToolLabel.Text = "Catálogo: "
        CategoryTree.Nodes.Clear()
        GalleryPanel.Controls.Clear()
        AddToolButton.Visible = False
        RemoveToolButton.Visible = False
        PrintToolButton.Visible = False
        DeleteButton.Visible = False
        SubTabs.SelectedIndex = 0
        DetailTab.Text = traducir("Campos obligatorios")
    Catch ex As Exception

    End Try
    End Sub


    ''' <summary>
    ''' Checks that the clicked catalog has exactly one database file. Only then does it switch to
    ''' the tree tab, show the add and remove tools and record the manufacturer and catalog as the
    ''' current selection.
    ''' </summary>
    Private Sub OpenSelectedCatalog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailList.Click
    Dim manufacturerKey As String = ""
    Dim manufacturerName As String = ""
    Dim catalogName As String = ""
    Dim catalogKey As String = ""
    Try
        If DetailList.SelectedItems.Count = 0 Then Return

        ' If the catalog folder is missing, the click does nothing and shows no message.
        Dim dir As New DirectoryInfo(gg_rutaCatalogosLanneRix)
        If dir.Exists = False Then
            Return
        End If

        ' Tag holds the key used in file names and Text the name shown in captions. If ItemList
        ' has no selection, indexing throws and the Catch logs it.
        manufacturerName = ItemList.SelectedItems(0).Text
        catalogName = DetailList.SelectedItems(0).Text
        manufacturerKey = ItemList.SelectedItems(0).Tag
        catalogKey = DetailList.SelectedItems(0).Tag

        ' With keys "AB" and "K1", the pattern "AB_*_K1.mdb" matches files such as "AB_X_K1.mdb"
        ' with any middle part.
        Dim ss_files() As IO.FileInfo = dir.GetFiles(manufacturerKey + "_*_" + catalogKey + ".mdb")
        'Cargamos fichero catálogo

        If ss_files.Length = 0 Then
            Msg("No se encuentran archivos catálogo: " & vbCrLf & IO.Path.Combine(dir.FullName, manufacturerKey + "_*_" + catalogKey + ".mdb") & vbCrLf & "Contacte con QuaneVan o su representante de zona.", "No hay catálogo", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
            Return
        ElseIf ss_files.Length > 1 Then
            ' When several files match, none is chosen; the user must remove the duplicates first.
            Msg("El fabricante " & manufacturerKey & " - " & catalogKey & " seleccionado" & vbCrLf & _
                "Se han encontrado varios catálogos de este fabricante en " & dir.FullName & vbCrLf & _
                "Elimine los catálogos duplicados y vuelva a seleccionarlo" & vbCrLf & vbCrLf, "Existen varios catálgos", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
            Return
        Else
            SecondTab.Text = traducir("Catálogo") + ": " + catalogName.ToUpper
            DetailTab.Text = traducir("Campos obligatorios") + ": " + manufacturerName.ToUpper + " - " + catalogName.ToUpper
            DetailTab.Tag = manufacturerName.ToUpper + ": " + catalogName.ToUpper

            ' Keys are upper-cased, so "ab" and "k1" give "AB - K1".
            g_fabricante_catalogo = manufacturerKey.ToUpper + " - " + catalogKey.ToUpper

            MainTabs.SelectedTab = MainTabs.TabPages("tp_arbolCatalogo")
            AddToolButton.Visible = True
            RemoveToolButton.Visible = True

            ' IsValidCatalogFile also points gg_cnCatalogo at this file. Printing and the tree
            ' context menu are offered only when its first entity row's comment column reads True.
            If IsValidCatalogFile(ss_files(0)) Then
                PrintToolButton.Visible = True
                CategoryTree.ContextMenuStrip = ContextMenu
            Else
                PrintToolButton.Visible = False
                CategoryTree.ContextMenuStrip = Nothing
            End If

            'GUARDO EL FABRICANTE Y EL CATALOGO SELECCIONADO EN TABLA DE PREFERENCIAS PARA PODER UTILIZAR ESTAS 
            'VARIABLES CON LOS REPORTES
            borrarRegistroTablaPreferencias(gg_fabricante_seleccionado)
            ' Each value is deleted and then inserted, so the preferences table carries the latest
            ' manufacturer and catalog keys for the reports.
            insertarRegistroTablaPreferencias(gg_fabricante_seleccionado, manufacturerKey.ToUpper)

            borrarRegistroTablaPreferencias(gg_catalogo_seleccionado)
            insertarRegistroTablaPreferencias(gg_catalogo_seleccionado, catalogKey.ToUpper)
            _preferredCatalogRecord = catalogKey.ToUpper
        End If

    Catch ex As Exception
        ' Any failure is written to the log file with the failing method's name and the full
        ' exception text.
        escribirFicheroLog("tc_fabricantes_SelectedIndexChanged -> " & ex.TargetSite.Name & vbCrLf & ex.ToString)
    End Try
    End Sub

    ''' <summary>
    ''' Opens the catalog database and loads its translation tables and category tree. FilterPanel
    ''' is shown as a wait popup while this runs and is hidden on success or on error.
    ''' </summary>
    Private Sub LoadCatalogDataSets(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailList.DoubleClick
    Dim fileBaseName As String = ""
    Dim manufacturerName As String = ""
    Dim catalogKey As String = ""
    Dim manufacturerKey As String = ""
    Dim catalogName As String = ""
    Dim rootText As String
    Dim scalarValue As Object
    Try
        Dim dir As New DirectoryInfo(gg_rutaCatalogosLanneRix)
        If dir.Exists = False Then
            Return
        End If


        ' Both a manufacturer and a catalog must be selected.
        If ItemList.SelectedItems.Count = 0 Then Return
        If Me.DetailList.SelectedItems.Count = 0 Then Return

        manufacturerKey = ItemList.SelectedItems(0).Tag
        catalogKey = Me.DetailList.SelectedItems(0).Tag
        manufacturerName = ItemList.SelectedItems(0).Text
        catalogName = Me.DetailList.SelectedItems(0).Text


        Dim ss_files() As IO.FileInfo = dir.GetFiles(manufacturerKey + "_*_" + catalogKey + ".mdb")
        'Cargamos fichero catálogo

        If ss_files.Length = 0 Then
            Msg("No se han encontrado archivos catálogo: " & vbCrLf & Path.Combine(dir.FullName, manufacturerKey + "_*_" + catalogKey + ".mdb") + "." & vbCrLf & vbCrLf & "No hay entidades de este catálogo.", "No hay entidades en el catálogo", botones.OKOnly, iconos.Alerta, tipoMsg.msgGeneral, "", 0, True)
            Return
        ElseIf ss_files.Length > 1 Then
            ' Several matching files make the double click return without a message.
            Return
        Else
            'Vemos los nombres de las tablas, que podrán ser 2 (tabla de entidades y tabla de correspondencia o 3 si es usuario quanevan: tabla correspondencia y tabla tablas) para poder cargarlos en el arbol
            fileBaseName = ss_files(0).Name.Substring(0, ss_files(0).Name.IndexOf(ss_files(0).Extension))
            Dim arr_tablas = fileBaseName.Split("_")
            ' Only names with exactly three underscore parts are loaded; "AB_X_Y_K1.mdb" matches
            ' the pattern but splits into four parts and is skipped.
            If arr_tablas.Length = 3 Then
                'Montamos el arbol con los catalogos
                If Me.CategoryTree.Nodes.Count > 0 Then
                    rootText = Me.CategoryTree.Nodes(0).Text
                    ' If the root node already carries the "manufacturer - catalog" caption of the
                    ' current selection, the catalog counts as loaded and nothing is reloaded.
                    If rootText = Me.ItemList.SelectedItems(0).Text + " - " + Me.DetailList.SelectedItems(0).Text Then Return
                End If
                g_catalogoDLS = ss_files(0).Name
                ' When no connection can be made, loading stops before the popup is shown.
                If DL_General.Conexion(g_catalogoDLS, False) Is Nothing Then
                    Exit Sub
                End If

                'Montamos popup

                FilterPanel.Location = New System.Drawing.Point((Me.DetailList.Width / 2 - FilterPanel.Width / 2), Me.DetailList.Height / 2 - FilterPanel.Height / 2)
                ' Centres the panel over DetailList; for a 400x300 list and a 200x100 panel it
                ' lands at (100, 100). Refresh paints it before the long loading work blocks the
                ' form.
                FilterPanel.Visible = True
                FilterPanel.Refresh()

                ' Both flags come from schema checks on the open catalog, so they change per file.
                ShowAllParts = comprobarColumnasBBDD(gg_cnCatalogo, "Descripcion_Larga_Texto_Largo", "Código_LanneRix")
                UseGrouping = comprobarTablasBBDD(gg_cnCatalogo, "tbentidades_catalogo")

                ' Sets _accumulateGroupPrices for this catalog before any data is loaded.
                RefreshCatalogFlag()

                _command = New OleDbCommand
                _command.Connection = gg_cnCatalogo

                _queryDataSet = New DataSet
                _queryAdapter = New OleDbDataAdapter

                DL_General.guardarFilasStyle()

                _catalogDataSet = New DataSet
                'Cargamos Dataset tablas traducción campos
                _catalogAdapter = New OleDbDataAdapter("Select ID_ENTIDAD,ID_TABLA_TRADUCCION_CAMPO,INGLES As Campo,ESPAÑOL as Traduccion from tb_idiomas_tablas_traduccion_campo Where FRANCES is null order by ESPAÑOL;", gg_cnCatalogo)
                ' Each pair of tables shares a name, with "1" appended for the French one. In this
                ' first pair, rows with a null FRANCES go to the Spanish table and the rest to the
                ' French one. Each Fill adds a new named table to the same DataSet.
                _catalogAdapter.Fill(_catalogDataSet, "tb_idiomas_tablas_traduccion_campo")

                _catalogAdapter = New OleDbDataAdapter("Select ID_ENTIDAD,ID_TABLA_TRADUCCION_CAMPO,INGLES As Campo,FRANCES as Traduccion from tb_idiomas_tablas_traduccion_campo Where FRANCES is not null order by FRANCES;", gg_cnCatalogo)
                _catalogAdapter.Fill(_catalogDataSet, "tb_idiomas_tablas_traduccion_campo1")

                _catalogAdapter = New OleDbDataAdapter("Select id_VALOR_CAMPO_TECNICO_IDIOMAS,insert_BBDD, INGLES As dato,ESPAÑOL as Traduccion from TB_CAMPO_TECNICO_VALORES_IDIOMAS;", gg_cnCatalogo)
                ' The value tables take every row for both languages, with no filter or order.
                _catalogAdapter.Fill(_catalogDataSet, "TB_CAMPO_TECNICO_VALORES")

                _catalogAdapter = New OleDbDataAdapter("Select id_VALOR_CAMPO_TECNICO_IDIOMAS, insert_BBDD,INGLES As dato,FRANCES as Traduccion from TB_CAMPO_TECNICO_VALORES_IDIOMAS;", gg_cnCatalogo)
                _catalogAdapter.Fill(_catalogDataSet, "TB_CAMPO_TECNICO_VALORES1")

                _catalogAdapter = New OleDbDataAdapter("Select CAMPOS As Campo,ESPAÑOL as Traduccion from tb_tablas_traduccion_campo Where FRANCES is null order by ESPAÑOL;", gg_cnCatalogo)
                _catalogAdapter.Fill(_catalogDataSet, "tb_tablas_traduccion_campo")

                _catalogAdapter = New OleDbDataAdapter("Select Campos As Campo,FRANCES as Traduccion from tb_tablas_traduccion_campo Where FRANCES is not null order by FRANCES;", gg_cnCatalogo)
                _catalogAdapter.Fill(_catalogDataSet, "tb_tablas_traduccion_campo1")

                _catalogAdapter = New OleDbDataAdapter("Select INGLES As dato,ESPAÑOL as Traduccion from tb_valores_detalle;", gg_cnCatalogo)
                _catalogAdapter.Fill(_catalogDataSet, "TB_VALORES_DETALLE")

                _catalogAdapter = New OleDbDataAdapter("Select INGLES As dato,FRANCES as Traduccion from tb_valores_detalle;", gg_cnCatalogo)
                _catalogAdapter.Fill(_catalogDataSet, "TB_VALORES_DETALLE1")

                ' This table is loaded only when it exists, so code reading _catalogDataSet cannot
                ' count on it.
                If comprobarTablasBBDD(gg_cnCatalogo, "tb_entidades_idiomas") Then
                    _catalogAdapter = New OleDbDataAdapter("select * from tb_entidades_idiomas ;", gg_cnCatalogo)
                    _catalogAdapter.Fill(_catalogDataSet, "tb_entidades_idiomas")

                End If

                'PARA CONTROLAR QUE EXISTA COLUMNA NOMBRE CATALOGO EN TB_valores
                CurrentCommand = gg_cnCatalogo.CreateCommand
                CurrentCommand.CommandText = "select nombre_catalogo from tbvalores"
                ' ExecuteScalar returns the first column of the first row. It returns Nothing when
                ' tbvalores has no rows, which gives "Nameless", and DBNull when the column is
                ' null, which gives "Sin nombre". A missing column throws, the Catch runs and
                ' loading stops.
                scalarValue = CurrentCommand.ExecuteScalar
                If scalarValue Is DBNull.Value Then
                    g_nombre_catalogo = "Sin nombre"
                ElseIf scalarValue Is Nothing Then
                    g_nombre_catalogo = "Nameless"
                Else
                    g_nombre_catalogo = scalarValue
                End If

                CategoryTree.Nodes.Clear()

                ' The AfterSelect handler is detached while the tree is rebuilt and collapsed,
                ' then reattached just before the root is selected, so OnNodeSelected runs for
                ' that selection.
                RemoveHandler CategoryTree.AfterSelect, AddressOf OnNodeSelected

                ' A fresh Hashtable replaces the previous catalog's one before the tree is built.
                g_hash_entidades = New Hashtable
                crearArbol("", 1)
                CategoryTree.CollapseAll()

                ' An empty tree makes Nodes(0) throw, which ends up in the Catch and hides the
                ' popup.
                CategoryTree.Nodes(0).Expand()
                AddHandler CategoryTree.AfterSelect, AddressOf OnNodeSelected
                CategoryTree.SelectedNode = CategoryTree.Nodes(0)

                SecondTab.Text = traducir("Catálogo") + ": " + catalogName.ToUpper
                DetailTab.Text = traducir("Campos obligatorios") + ": " + manufacturerName.ToUpper + " - " + catalogName.ToUpper

                MainTabs.SelectedTab = MainTabs.TabPages("tp_arbolCatalogo")
                AddToolButton.Visible = True
                RemoveToolButton.Visible = True

                ' The three library settings are derived from the file name; _isDecodata must be
                ' set before getLibreriaExterna, which takes it as an argument.
                _currentFilter = getLibreriaGeneral(g_catalogoDLS)
                _isDecodata = getEsDecodata(g_catalogoDLS)
                _externalLibrary = getLibreriaExterna(g_catalogoDLS, _isDecodata)
                liberaMemoria()
                FilterPanel.Visible = False
            End If

        End If
    Catch ex As Exception
        escribirFicheroLog("tc_catalogos_SelectedIndexChanged -> " & ex.TargetSite.Name & vbCrLf & ex.ToString)
        FilterPanel.Visible = False
    End Try
    End Sub
    ''' <summary>
    ''' Set by LoadCatalogDataSets for each catalog it opens.
    ''' </summary>
    Private _isDecodata As Boolean

    ''' <summary>
    ''' Sets _accumulateGroupPrices from the visibilidad value in the first row of
    ''' TBCATALOGO_FABRICANTES. The flag is False when the column is missing, the connection is
    ''' Nothing or the query fails.
    ''' </summary>
    Private Sub RefreshCatalogFlag()
    Dim dc_visibilidad As OleDbCommand
    Dim visibilidad As Boolean = False
    Try
        'Comprobamos si existe el campo visibilidad en la tabla tbcatalogo_fabricantes
        If comprobarColumnasBBDD(gg_cnCatalogo, "visibilidad", "tbcatalogo_fabricantes") = False Then
            _accumulateGroupPrices = False
            Return
        End If
        If gg_cnCatalogo Is Nothing Then
            _accumulateGroupPrices = False
            Return
        End If

        ' The connection may be closed at this point, so it is opened before the command is
        ' created.
        If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()

        dc_visibilidad = gg_cnCatalogo.CreateCommand
        dc_visibilidad.CommandText = "Select visibilidad from TBCATALOGO_FABRICANTES"

        ' Converting to Boolean turns Nothing, from an empty table, into False. A DBNull value
        ' throws, and the Catch then sets False.
        visibilidad = dc_visibilidad.ExecuteScalar
        _accumulateGroupPrices = visibilidad

    Catch ex As Exception
        _accumulateGroupPrices = False
        escribirFicheroLog("X-> " & ex.TargetSite.Name & vbCrLf & ex.ToString)
    End Try
    End Sub
    ''' <summary>
    ''' Points gg_cnCatalogo at the given file and returns its first entity row's
    ''' Comentarios_objeto_desarrollo_0 value as a Boolean, storing the same result in
    ''' _catalogFileValid.
    ''' </summary>
    Private Function IsValidCatalogFile(ByVal catalogFile As System.IO.FileInfo) As Boolean
    Try
        If File.Exists(catalogFile.FullName) = False Then
            _catalogFileValid = False
            Return False
        End If
        ' Opens by file name only; every later step here and in other handlers uses this
        ' connection.
        gg_cnCatalogo = DL_General.Conexion(catalogFile.Name, False)

        If comprobarColumnasBBDD(gg_cnCatalogo, "Comentarios_objeto_desarrollo_0", "Comentarios_objeto_desarrollo_1") = False Then
            _catalogFileValid = False
            Return False
        End If
        If gg_cnCatalogo Is Nothing Then
            _catalogFileValid = False
            Return False
        End If

        If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()

        Dim dc_visibilidad_eliminar As OleDbCommand
        dc_visibilidad_eliminar = gg_cnCatalogo.CreateCommand
        dc_visibilidad_eliminar.CommandText = "SELECT TOP 1 Comentarios_objeto_desarrollo_0  from tbentidades_catalogo"

        ' An empty tbentidades_catalogo gives Nothing, which converts to False.
        Dim gs_columna_elim As Boolean = dc_visibilidad_eliminar.ExecuteScalar
        _catalogFileValid = gs_columna_elim
        Return gs_columna_elim

    Catch ex As Exception
        escribirFicheroLog("X-> " & ex.TargetSite.Name & vbCrLf & ex.ToString)
        ' On an exception the method returns False but leaves _catalogFileValid unchanged.
        Return False
    End Try
    End Function

End Class
End Namespace
