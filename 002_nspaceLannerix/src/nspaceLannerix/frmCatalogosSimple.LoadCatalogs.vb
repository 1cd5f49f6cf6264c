' Builds the catalog window. It lists the manufacturer catalogs from the database that have
' matching image files on disk, sets the form up on load and maps Escape, Enter and Delete to the
' panel that is open. OnFormLoad translates the texts, sizes the form against its owner, opens the
' connection, calls LoadCatalogs and then restores the show-inactive preference. SelectCatalogNode
' reloads the same list and then selects, in turn, a list item, a detail item and a tree node.
' LoadCatalogs shares _catalogDataSet, _catalogAdapter and _selectedTag with the rest of the
' class, and the connection must be opened before it runs.
Imports System.Data.OleDb
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits System.Windows.Forms.Form

    Friend WithEvents FolderImageBox As System.Windows.Forms.PictureBox
    Friend WithEvents RemoveFolderImageBox As System.Windows.Forms.PictureBox
    Friend WithEvents NewFolderPanel As System.Windows.Forms.Panel
    Friend WithEvents EditManufacturerSummaryPanel As System.Windows.Forms.Panel
    Friend WithEvents CatalogSummaryLabel As System.Windows.Forms.Label
    Friend WithEvents CatalogSummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ManufacturerSummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ManufacturerSummaryLabel As System.Windows.Forms.Label
    Friend WithEvents ManufacturerNameLabel As System.Windows.Forms.Label
    Friend WithEvents ManufacturerEditPanel As System.Windows.Forms.Panel
    Friend WithEvents ManufacturerLogoBox As System.Windows.Forms.PictureBox
    Friend WithEvents ManufacturerTitleLabel As System.Windows.Forms.Label
    Friend WithEvents CloseManufacturerPanelButton As System.Windows.Forms.Button
    Friend WithEvents ShowInactiveCheckBox As System.Windows.Forms.CheckBox

    'datasets de trabajo


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Escape hides only the first visible panel, checked in the order BottomPanel,
        ' NewFolderPanel, EditManufacturerSummaryPanel. The form closes only when none of them is
        ' shown. Enter saves through the panel picked by the same order and does nothing when no
        ' panel is open.
        Select Case keyData
            Case Keys.Escape
                If BottomPanel.Visible Then
                    BottomPanel.Visible = False
                ElseIf NewFolderPanel.Visible Then
                    NewFolderPanel.Visible = False
                ElseIf EditManufacturerSummaryPanel.Visible Then
                    EditManufacturerSummaryPanel.Visible = False
                Else
                    Me.Close()
                End If

            Case Keys.Enter
                If BottomPanel.Visible Then
                    ValidateAndSave()
                ElseIf NewFolderPanel.Visible Then
                    SaveCatalogEntry()
                ElseIf EditManufacturerSummaryPanel.Visible Then
                    SaveManufacturerInfo()
                End If

            ' Delete acts only while _canDelete is set.
            Case Keys.Delete
                If _canDelete Then
                    borrarEntidad()
                End If

        End Select
        ' Every key is reported as unhandled, so it still goes on to normal processing after the
        ' actions above.
        Return False

    End Function


    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The whole form is translated first, so the two button texts set next replace the generic
        ' translation.
        DL_General.traducir(Me)

        ExportButton.Text = DL_General.traducir("Nuevo")
        PrintButton.Text = DL_General.traducir("Borrar")

        HelpToolTip.SetToolTip(RemoveFolderImageBox, DL_General.traducir(DL_General.TooltipsComunesUsuario.menuContextualAgregar_Quitar))
        HelpToolTip.SetToolTip(FolderImageBox, DL_General.traducir(DL_General.TooltipsComunesUsuario.menuContextualAgregar_Quitar))
        HelpToolTip.SetToolTip(CancelButton, DL_General.traducir(DL_General.TooltipsComunesUsuario.Nuevo))
        HelpToolTip.SetToolTip(CloseManufacturerPanelButton, DL_General.traducir(DL_General.TooltipsComunesUsuario.Nuevo))
        HelpToolTip.SetToolTip(LogoPictureBox, DL_General.traducir(DL_General.TooltipsComunesUsuario.menuContextualAgregar_Quitar))
        HelpToolTip.SetToolTip(AcceptButton, DL_General.traducir(DL_General.TooltipsComunesUsuario.Nuevo))
        HelpToolTip.SetToolTip(ClosePictureBox, DL_General.traducir(DL_General.TooltipsComunesUsuario.menuContextualAgregar_Quitar))
        HelpToolTip.SetToolTip(ExitPictureBox, DL_General.traducir(DL_General.TooltipsComunesUsuario.menuContextualAgregar_Quitar))
        HelpToolTip.SetToolTip(QueryPictureBox, DL_General.traducir(DL_General.TooltipsComunesUsuario.Consultar))

        'tamaño y pocision del formulario
        Me.Width = CType(Owner, Lannerix.Lannerix).Width - 50
        ' Owner must be a Lannerix.Lannerix, or the cast fails. For example, an owner 1000 wide at
        ' X=100 gives a form 950 wide at X=125, leaving 25 px on each side.
        Me.Location = New Point(CType(Owner, Lannerix.Lannerix).Location.X + 25, CType(Owner, Lannerix.Lannerix).Height - Me.Height - 25)
        ' The connection is opened before LoadCatalogs, because its adapters use gg_cnLanneRix.
        DL_General.conexionLanneRix()



        'CARGA INICIAL
        'carga el contenido del catalogo
        LoadCatalogs()


        ' If the stored preference is missing, the checkbox keeps its designer value and the
        ' ultimosCampos_disp record is rewritten for cat_simple by deleting it first and then
        ' inserting it. Otherwise the stored value is cast to Boolean.
        Dim preferenciaMostrarNoVigentes As Object = DL_General.getRegistroTablaPreferencias(DL_General.TablaPreferencias.mostrarNoVigentes_cat)
        If preferenciaMostrarNoVigentes Is Nothing Then
            DL_General.borrarRegistroTablaPreferencias(DL_General.TablaPreferencias.ultimosCampos_disp)
            DL_General.insertarRegistroTablaPreferencias(DL_General.TablaPreferencias.ultimosCampos_disp, DL_General.SeccionAplicacion.cat_simple)
        Else
            ShowInactiveCheckBox.Checked = CBool(preferenciaMostrarNoVigentes)
        End If


        ' Under the amount-change restriction the filter box becomes read-only.
        If AppGlobals.AppData.gg_restriccion_modificar_importes Then
            FilterTextBox.ReadOnly = True
        End If

    End Sub


    ''' <summary>
    ''' Reloads the catalogs and selects the list item whose text is cadNombre, then the detail item
    ''' for cadFileName, then the tree node keyed on cadIdFilename.
    ''' </summary>
    Private Sub SelectCatalogNode(ByVal cadNombre As String, ByVal cadFileName As String, ByVal cadIdFilename As String, ByVal cadNuevoValor As String)

        Dim registros As TreeNode()
        Dim idDetected As String

        Try

            ' Detaches the Load handler so that OnFormLoad does not run a second time for this
            ' form.
            RemoveHandler Load, AddressOf OnFormLoad
            DL_General.conexionLanneRix()
            LoadCatalogs()
            ' If no item has this text, FindItemWithText returns Nothing and the call throws. The
            ' empty Catch then skips every later step without any message.
            ItemsListView.Items(ItemsListView.FindItemWithText(cadNombre).Index).Selected = True

            DetailListView.Items(DetailListView.FindItemWithText(cadFileName).Index).Selected = True

            Me.Refresh()
            LoadCatalog(New Object, New System.EventArgs())


            ' Picks the key suffix. fileName maps to detected and ruta maps to resultados. For
            ' example, "12" with fileName searches for "12~detected". Any other value leaves
            ' idDetected as Nothing, so the key is just "12~".
            Select Case cadNuevoValor
                Case DataLayer.TipoDatoTraduccion.fileName.ToString
                    idDetected = DataLayer.TipoDatoTraduccion.detected.ToString
                Case DataLayer.TipoDatoTraduccion.ruta.ToString
                    idDetected = DataLayer.TipoDatoTraduccion.resultados.ToString
            End Select


            ' The search with True covers all descendant nodes, and only the first match is
            ' selected.
            registros = CategoryTree.Nodes.Find(cadIdFilename & "~" & idDetected, True)
            If registros.Length > 0 Then
                CategoryTree.SelectedNode = registros(0)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub LoadCatalogs()

        Try
            ' Each call builds a new DataSet, so tables from earlier loads are discarded.
            _catalogDataSet = New DataSet
            _catalogAdapter = New OleDb.OleDbDataAdapter(DataLayer.CAD_SELECT_TABLA_CATALOGOS, AppGlobals.AppData.gg_cnLanneRix)
            _catalogAdapter.Fill(_catalogDataSet, DataLayer.TABLA_CATALOGOS)

            ' The same field is reused, so after this line _catalogAdapter holds the
            ' detected-files adapter and not the catalogs adapter.
            _catalogAdapter = New OleDb.OleDbDataAdapter(DataLayer.Q_FILESDETECTADOS, AppGlobals.AppData.gg_cnLanneRix)
            _catalogAdapter.Fill(_catalogDataSet, DataLayer.TABLA_DETECTADOS)

            ItemsListView.Items.Clear()

            ' A row is listed only if the catalog folder holds at least one file named after its
            ' codigo_fabricante followed by anything and ending in ".imagen". For example, code
            ' ABC matches ABC01.imagen.
            For Each drCat As DataRow In _catalogDataSet.Tables(DataLayer.TABLA_CATALOGOS).Rows
                Dim directorio As New IO.DirectoryInfo(AppGlobals.AppData.gg_rutaCatalogosLanneRix)
                Dim archivos() As IO.FileInfo = directorio.GetFiles(drCat.Item("codigo_fabricante") & "*.imagen")
                ' A nonzero count converts to True.
                If archivos.Length Then
                    Dim lvItem As New ListViewItem
                    ' When catalogo is not null, the text is fabnombre, or codigo_fabricante if
                    ' fabnombre is empty. When catalogo is null, the text is nombreCarpeta. Each
                    ' choice is trimmed and upper-cased.
                    If Not IsNothing(drCat.Item("nombreCarpeta")) Then
                        If Not IsDBNull(drCat.Item("catalogo")) Then
                            If drCat.Item("fabnombre").ToString.Length > 0 Then
                                lvItem.Text = drCat.Item("fabnombre").ToString.Trim.ToUpper
                            Else
                                lvItem.Text = drCat.Item("codigo_fabricante").ToString.Trim.ToUpper
                            End If
                        Else
                            lvItem.Text = drCat.Item("nombreCarpeta").ToString.Trim.ToUpper
                        End If
                    Else
                        lvItem.Text = drCat.Item("catalogo").ToString.Trim.ToUpper
                    End If
                    ' The upper-cased code in Tag is what _selectedTag is compared against below.
                    lvItem.Tag = CStr(drCat.Item("codigo_fabricante")).ToUpper
                    ItemsListView.Items.Add(lvItem)
                End If
            Next

            ' Restores the earlier selection by matching Tag. Only the first matching item is
            ' selected.
            If Not _selectedTag Is Nothing Then
                For Each l As ListViewItem In ItemsListView.Items
                    If l.Tag = _selectedTag Then
                        l.Selected = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
End Namespace
