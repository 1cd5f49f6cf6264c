' Drives a form for browsing catalogs and their entities. Keys close or confirm whichever overlay
' panel is showing, load reads preferences and fills the catalog list, and choosing a catalog
' fills the entity list. LoadCatalogs rebuilds a shared DataSet with "catalogo" and "entidad"
' tables over gg_cnLanneRix and lists only rows with a matching file under
' gg_rutaCatalogosLanneRix. OnCatalogSelected filters the "entidad" table by the chosen catalog's
' Tag, so LoadCatalogs must run first. Errors are written with escribirFicheroLog rather than
' raised.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

    Friend WithEvents closeFinishesPanelButton As Button
    Friend WithEvents finishesPanel As FlowLayoutPanel
    Friend WithEvents printButton As ToolStripButton
    Friend WithEvents showInactiveCheckBox As CheckBox

    ''' <summary>
    ''' Escape hides the first visible panel in the order Header, Footer, Body, List and closes the
    ''' form only when none is visible; Return runs the save matching the first visible panel. Every
    ''' path returns False without calling the base method, so the key is still reported as
    ''' unhandled.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Try
            Select Case keyData
                Case Keys.Escape
                    If Me.HeaderPanel.Visible Then
                        Me.HeaderPanel.Visible = False
                    ElseIf Me.FooterPanel.Visible Then
                        Me.FooterPanel.Visible = False
                    ElseIf Me.BodyPanel.Visible Then
                        Me.BodyPanel.Visible = False
                    ElseIf Me.ListPanel.Visible Then
                        Me.ListPanel.Visible = False
                        ' Hiding the list panel also discards every control added to
                        ' finishesPanel.
                        Me.finishesPanel.Controls.Clear()
                    Else
                        Me.Close()
                    End If
                Case Keys.Return
                    If Me.HeaderPanel.Visible Then
                        SaveEntity()
                    ElseIf Me.FooterPanel.Visible Then
                        ValidateAndSave()
                    ElseIf Me.BodyPanel.Visible Then
                        SaveManufacturerPair()
                    End If
                Case Keys.Delete
                    ' Delete acts only while _catalogFileValid is set.
                    If _catalogFileValid Then
                        borrarEntidad()
                    End If
                ' Ctrl+B opens the search form modelessly with this form as owner; its own Try
                ' logs a failure to open without leaving the outer handler.
                Case Keys.Control Or Keys.B
                    Try
                        Dim frmPanelBuscar As New frmBuscarRefCatalogos
                        frmPanelBuscar.Owner = Me
                        frmPanelBuscar.Show()
                        frmPanelBuscar.Focus()
                    Catch ex As Exception
                        escribirFicheroLog("frmCatalogos." & ex.TargetSite.Name & " " & ex.ToString)
                    End Try
            End Select
        Catch ex As Exception
            escribirFicheroLog("frmCatalogos." & ex.TargetSite.Name & " " & ex.ToString)
            Return False
        End Try
        Return False
    End Function
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            traducir(Me)
            Me.RemoveToolButton.Text = traducir("Cambiar a inglés")
            Me.AddToolButton.Text = traducir("Traducir catalogo")
            Me.HelpToolTip.SetToolTip(Me.LogoBox, traducir("Eliminar entidad"))
            Me.HelpToolTip.SetToolTip(Me.ImageBox, traducir("Cancelar crear nueva entidad"))
            Me.HelpToolTip.SetToolTip(Me.OkButton, traducir("Cancelar nueva referencia"))
            Me.HelpToolTip.SetToolTip(Me.CancelButton, traducir("Cancelar nueva referencia"))
            Me.HelpToolTip.SetToolTip(Me.ThumbnailPicture, traducir("Cancelar crear nueva entidad"))
            Me.HelpToolTip.SetToolTip(Me.SaveButton, traducir("Cancelar nueva referencia"))
            Me.HelpToolTip.SetToolTip(Me.PreviewBox, traducir("Eliminar entidad"))

            ' The connection is set up before LoadCatalogs, which fills its adapters through
            ' gg_cnLanneRix.
            conexionLanneRix()
            LoadCatalogs()
            Dim valorPref As Object
            ' When the "catalogosmuertos" preference exists it sets the checkbox; otherwise the
            ' "catalogo-carpeta" preference is replaced, by deleting then inserting, with the My
            ' Documents folder.
            valorPref = getRegistroTablaPreferencias("catalogosmuertos")
            If Not valorPref Is Nothing Then
                Me.showInactiveCheckBox.Checked = CType(valorPref, Boolean)
            Else
                borrarRegistroTablaPreferencias("catalogo-carpeta")
                insertarRegistroTablaPreferencias("catalogo-carpeta", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
            End If
            ' Places the list panel 13 pixels right of MainTabs at a fixed height of 290.
            Me.ListPanel.Location = New Point(Me.MainTabs.Width + 13, 290)
        Catch ex As Exception
            escribirFicheroLog("frmCatalogos." & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the catalogs, selects the catalog by its shown text strNombre and the entity by
    ''' strNombreTrad, loads the data sets, then selects the matching tree node. If either text is
    ''' not found, FindItemWithText gives Nothing, reading Index throws, and the exception is logged
    ''' so the remaining steps are skipped.
    ''' </summary>
    Private Sub SelectCatalogItem(ByVal strNombre As String, ByVal strNombreTrad As String, ByVal idAntecedente As String, ByVal tipo As String)
        Dim aEntidades() As TreeNode
        ' Any tipo other than "departamentos" or "apellidos" keeps the code "r".
        Dim strTipo As String = "r"
        Try
            conexionLanneRix()
            LoadCatalogs()
            'Seleccionamos un catálogo y una entidad en la lista de catálogos y entidades
            ItemList.Items(ItemList.FindItemWithText(strNombre).Index).Selected = True
            DetailList.Items(DetailList.FindItemWithText(strNombreTrad).Index).Selected = True
            Me.Refresh()
            LoadCatalogDataSets(New Object, New EventArgs)
            Select Case tipo
                Case "departamentos"
                    strTipo = "d"
                Case "apellidos"
                    strTipo = "a"
            End Select

            ' The search key is idAntecedente plus " (" plus the code letter; for idAntecedente
            ' "12" and tipo "apellidos" it is "12 (a". Find compares node keys across all levels,
            ' and only the first match is selected.
            aEntidades = CategoryTree.Nodes.Find(idAntecedente & " (" & strTipo, True)
            If aEntidades.Length > 0 Then
                CategoryTree.SelectedNode = aEntidades(0)
            End If
        Catch ex As Exception
            escribirFicheroLog("frmCatalogos." & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each call replaces _listDataSet, so any rows read earlier are discarded.
    ''' </summary>
    Private Sub LoadCatalogs()
        Try

            _listDataSet = New DataSet()
            ' One adapter field is reused for both queries, filling "catalogo" and then "entidad"
            ' in the same DataSet.
            _catalogAdapter = New OleDb.OleDbDataAdapter("mostrarCatalogos", gg_cnLanneRix)
            _catalogAdapter.Fill(_listDataSet, "catalogo")
            _catalogAdapter = New OleDb.OleDbDataAdapter("mostrarCatalogos2", gg_cnLanneRix)
            _catalogAdapter.Fill(_listDataSet, "entidad")

            ItemList.Items.Clear()
            For Each fila As DataRow In _listDataSet.Tables("catalogo").Rows
                Dim dirs As DirectoryInfo = New DirectoryInfo(gg_rutaCatalogosLanneRix)
                ' The pattern is a prefix match: codcat "AB" matches "AB-17.pdf" and also any file
                ' starting "ABC".
                Dim archivos() As FileInfo = dirs.GetFiles(fila("codcat") & "*")
                ' The file count is used as a Boolean, so any nonzero count lists the catalog.
                If archivos.Length Then
                    'Si el catálogo tiene fichero asociado en disco, lo mostramos
                    Dim lv As New ListViewItem()
                    ' Display text precedence: a non-empty nombreTr, else nombre, else codcat,
                    ' trimmed and uppercased; nombreTr is only consulted when nombre is not null.
                    If Not IsDBNull(fila("nombre")) Then
                        If Not IsDBNull(fila("nombreTr")) Then
                            If fila("nombreTr").ToString.Length > 0 Then
                                lv.Text = fila("nombreTr").ToString.Trim.ToUpper
                            Else
                                lv.Text = fila("nombre").ToString.Trim.ToUpper
                            End If
                        Else
                            lv.Text = fila("nombre").ToString.Trim.ToUpper
                        End If
                    Else
                        lv.Text = fila("codcat").ToString.Trim.ToUpper
                    End If
                    ' The Tag keeps nombre uppercased but not trimmed; OnCatalogSelected uses it
                    ' as the codcat filter and file prefix, and a null nombre gives an empty Tag.
                    lv.Tag = fila("nombre").ToString.ToUpper
                    ItemList.Items.Add(lv)
                End If
            Next

            ' Reselects the preferred record by Tag, stopping at the first match; selecting raises
            ' SelectedIndexChanged, which runs OnCatalogSelected.
            If Not _preferredManufacturerRecord Is Nothing Then
                For Each lvi As ListViewItem In ItemList.Items
                    If lvi.Tag = _preferredManufacturerRecord Then
                        lvi.Selected = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            escribirFicheroLog("frmCatalogos." & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub
    Private Sub OnCatalogSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemList.SelectedIndexChanged
        Try
            ' With no selection the handler leaves the tree, gallery and entity list as they were.
            If ItemList.SelectedItems.Count = 0 Then Exit Sub
            Dim lvItem As String = CType(ItemList.SelectedItems(0).Tag, String)
            Me.SecondTab.Text = "Mostrar original"
            Me.ToolLabel.Text = "Traducir catalogo"

            CategoryTree.Nodes.Clear()
            Me.GalleryPanel.Controls.Clear()
            Me.DetailList.Items.Clear()
            ' Apostrophes are doubled so the filter expression stays valid; a Tag of O'NEIL
            ' becomes codcat='O''NEIL'.
            Dim filas() As DataRow = _listDataSet.Tables("entidad").Select("codcat='" & Replace(CStr(ItemList.SelectedItems(0).Tag), "'", "''") & "'")
            For Each fila As DataRow In filas
                Dim dirs As DirectoryInfo = New DirectoryInfo(gg_rutaCatalogosLanneRix)

                ' Entity files are named catalog Tag, hyphen, codent, any extension; Tag "AB" and
                ' codent "17" give the pattern "AB-17.*".
                Dim archivos() As FileInfo = dirs.GetFiles(ItemList.SelectedItems(0).Tag & "-" & fila("codent") & ".*")
                If archivos.Length Then
                    'Si la entidad tiene fichero asociado en disco, la mostramos
                    If Not showInactiveCheckBox.Checked And Not (fila("activo")) Then
                        'Si no seleccionado la opcion de ver muertos y la entidad está de baja, no la mostramos 
                        Continue For
                    End If
                    Dim li As New ListViewItem()
                    If Not IsDBNull(fila("nombre")) Then
                        If Not IsDBNull(fila("nombreTr")) Then
                            If fila("nombreTr").ToString.Length > 0 Then
                                li = New ListViewItem(fila("nombreTr").ToString.Trim.ToUpper)
                            Else
                                li = New ListViewItem(fila("nombre").ToString.Trim.ToUpper)
                            End If
                        Else
                            li = New ListViewItem(fila("nombre").ToString.Trim.ToUpper)
                        End If
                    Else
                        li = New ListViewItem(fila("codent").ToString.Trim.ToUpper)
                    End If
                    ' Entities whose "estado" is false are drawn in red, the rest in black.
                    If Not (fila("estado")) Then li.ForeColor = System.Drawing.Color.Red Else li.ForeColor = System.Drawing.Color.Black
                    ' The uppercased codent in the Tag is what the preferred-record match below
                    ' compares against.
                    li.Tag = fila("codent").ToString.ToUpper
                    Me.DetailList.Items.Add(li)
                End If
            Next
            ' Every time a catalog is chosen the extra toolbar buttons are hidden and the first
            ' sub-tab is shown again.
            Me.AddToolButton.Visible = False
            Me.RemoveToolButton.Visible = False
            Me.printButton.Visible = False
            Me.PrintToolButton.Visible = False
            Me.SubTabs.SelectedIndex = 0
            Me.DetailTab.Text = traducir("Ent.")
            ' The preferred record is trimmed and uppercased before comparing to each trimmed Tag;
            ' the first match is selected and opened directly through OpenSelectedCatalog.
            If Not _preferredCatalogRecord Is Nothing Then
                For Each li As ListViewItem In Me.DetailList.Items
                    If CStr(li.Tag).Trim = CType(_preferredCatalogRecord, String).Trim.ToUpper Then
                        li.Selected = True
                        OpenSelectedCatalog(Me.DetailList, New EventArgs)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            escribirFicheroLog("frmCatalogos." & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
