' Handles selection in the form's two tree views and rebuilds the detail panels to match.
' OnCatalogNodeSelected reacts to the main catalog tree: it sets menu items, buttons, the active
' tab and the detail area by whether the node is the root, a node with image index picJerar1, or
' any other node, then calls crearPanelInfo. OnCatalogNodeChanged reacts to the secondary tree and
' either hands a root with children to LoadAcabadoPanels or passes the node's Tag to LoadPanels.
' LoadAcabadoPanels reads the parallel lists _groupRows, _keyList and _nodeValues and builds one
' finish panel per enabled entry from an OleDb catalog table. Each handler writes exceptions to
' the log file instead of raising them.
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports DataLayer.DL_General
Imports DataLayer
Imports System.IO.File
Imports System.Runtime.InteropServices
Imports System.Threading.Thread

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

    '---Panel Info-Clasificaciones-Zonas

    Private Sub OnCatalogNodeSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' Only the non-root branch reads this value, and it overwrites it first with the node's
        ' Tag.
        Dim ind_cat As String = "11"

        ' The Finally block adds the Enter handler back even when the body throws and the error is
        ' only logged.
        Try
            'Hacemos para que no se dispare el evento Enter del cuadro de texto
            RemoveHandler ValueTextBox.Enter, AddressOf CaptureNameInput

            ' The root is found by reference, not by text. It shows the info panel at level 1 with
            ' no editable detail area.
            If Me.CategoryTree.SelectedNode Is Me.CategoryTree.Nodes(0) Then
                crearPanelInfo(idiomas.Items(14), 1)
                PrintButton.Enabled = False
                DetailTabs.SelectedIndex = 0

                OuterSplitContainer.Visible = False
                AcceptButton.Enabled = False

                NewMenuItem.Visible = True
                DeleteMenuItem.Visible = True

                EditMenuItem.Visible = False
            Else

                NewMenuItem.Visible = False

                ' The Tag is converted to a String. It must hold a string-convertible value for
                ' the Trim and ToUpper calls below.
                ind_cat = Me.CategoryTree.SelectedNode.Tag
                Dim indAdd As Integer
                ' The image index tells the node kind. A value equal to picJerar1 takes the first
                ' branch below, and any other value is treated as an editable item.
                indAdd = Me.CategoryTree.SelectedNode.ImageIndex
                LastNameInput = idiomas.Items(17)
                LastCodeInput = idiomas.Items(20)
                LastDetailInput = idiomas.Items(14)

                PrintButton.Enabled = True
                ExportButton.Enabled = True

                ' With this image index, the node can be edited or deleted but shows only the
                ' first tab.
                If indAdd = picJerar1 Then
                    DeleteMenuItem.Visible = True
                    EditMenuItem.Visible = True

                    PrintButton.Enabled = True
                    DetailTabs.SelectedIndex = 0
                    OuterSplitContainer.Visible = False
                    AcceptButton.Enabled = False

                Else
                    ' For other nodes, the second tab and the detail area are shown, and Accept is
                    ' enabled only when the form is not read-only.
                    DeleteMenuItem.Visible = False
                    EditMenuItem.Visible = False

                    DetailTabs.SelectedIndex = 1
                    OuterSplitContainer.Visible = True
                    If _isReadOnly Then
                        AcceptButton.Enabled = False
                    Else
                        AcceptButton.Enabled = True
                    End If
                End If

                ' The comparison ignores case and surrounding spaces. For example, " ab " and "AB"
                ' match, so g_style is kept.
                If ind_cat.Trim.ToUpper <> g_ref.Trim.ToUpper Then
                    g_style = Nothing
                End If
                crearPanelInfo(ind_cat, indAdd)
            End If

        Catch ex As System.Exception
            escribirFicheroLog("TreeView1_AfterSelect " + ex.TargetSite.Name + vbNewLine + ex.ToString())

        Finally
            'Volvemos a activar el enter al salir del treeview.
            AddHandler ValueTextBox.Enter, AddressOf CaptureNameInput
        End Try
    End Sub

    Private Sub OnCatalogNodeChanged(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Dim valor As Object
        Dim Cont, Cont2 As Integer
        Dim seEncuentra As Boolean
        Dim nodeCount As Integer
        Dim matAc As Acabados
        Dim cadOrdenada, cadMatOrdenada As String
        Dim acabadoPrimerHijo As DictionaryEntry
        Dim acabadoHijo As DictionaryEntry

        Try

            ' A root node with children shows the combined finish panels instead of a single
            ' entry.
            If (SecondaryTree.SelectedNode.Parent Is Nothing And SecondaryTree.SelectedNode.Nodes.Count > 0) Then
                LoadAcabadoPanels()
                Exit Sub
            End If
            ' For image index 1 nodes, every direct child's finish keys are compared with the
            ' first child's.
            If SecondaryTree.SelectedNode.ImageIndex = 1 Then
                nodeCount = SecondaryTree.SelectedNode.GetNodeCount(False)
                matAc = Nothing
                cadOrdenada = ""
                seEncuentra = True
                'Montamos la cadena de los materiales del primer padre. Así podremos comparar cadenas
                matAc = SecondaryTree.SelectedNode.Nodes(0).Tag

                Cont2 = 0
                ' This builds a "|key" sequence in enumeration order. Finishes A and B give
                ' "|A|B".
                For Each acabadoPrimerHijo In matAc.SelectedFinishes
                    cadOrdenada = cadOrdenada + "|" & acabadoPrimerHijo.Key
                Next

                ' GetNodeCount(False) counts direct children only. Child 0 is included and always
                ' matches itself.
                For Cont = 0 To nodeCount - 1

                    matAc = SecondaryTree.SelectedNode.Nodes(Cont).Tag
                    ' The string starts as Nothing. Nothing + "|" gives "|", so the format equals
                    ' cadOrdenada's. A child with no finishes stays Nothing, and in VB that
                    ' compares equal to "".
                    cadMatOrdenada = Nothing
                    For Each acabadoHijo In matAc.SelectedFinishes
                        cadMatOrdenada = cadMatOrdenada + "|" & acabadoHijo.Key
                    Next

                    ' The first differing child ends the scan.
                    If cadMatOrdenada <> cadOrdenada Then
                        'Aqui salimos y mostramos por pantall el panel de añadir
                        seEncuentra = False
                        Exit For
                    End If

                Next

                If seEncuentra Then
                    valor = SecondaryTree.SelectedNode.Tag
                    If Not valor Is Nothing Then
                        LoadPanels(valor, True)
                    Else
                        GridLayoutPanel.Visible = False
                        TopFlowPanel.Visible = False
                    End If
                Else
                    ' When the children differ, the Tag is passed without the Nothing check used
                    ' elsewhere.
                    valor = SecondaryTree.SelectedNode.Tag
                    LoadPanels(valor, True)
                End If
            Else

                ' Other nodes load their Tag, or hide both panels when it is Nothing.
                valor = SecondaryTree.SelectedNode.Tag
                If Not valor Is Nothing Then
                    LoadPanels(valor, True)
                Else
                    GridLayoutPanel.Visible = False
                    TopFlowPanel.Visible = False
                End If
            End If

        Catch ex As System.Exception
            escribirFicheroLog("PopupTreeView_aTV " + ex.TargetSite.Name + vbNewLine + ex.ToString())
        End Try
    End Sub

    Private Sub LoadAcabadoPanels()
        Dim ds As DataSet

        Dim daMaterial As OleDbDataAdapter
        Dim drAux As DataRow
        Dim id_Catalogo As Integer
        Dim codMat As String = "x"
        Dim imagen As Bitmap
        Dim memStream As System.IO.MemoryStream
        Dim img() As Byte
        Dim posIni As String = idiomas.Items(14)
        Dim traerAcabados As ArrayList
        Dim valor() As String
        Dim datosAc() As String
        Dim valorAc() As String
        Dim panelMaterial As PanelAcabadoSelSimple

        Try

            ' These lists are indexed in parallel: entry i of _groupRows, _keyList and _nodeValues
            ' describes the same group. They are reset before being refilled.
            _nodeLabels = New ArrayList
            _keyList = New ArrayList
            _groupRows = New ArrayList
            _nodeValues = New ArrayList

            'Obtenemos los Acabados que hay presentes en este nodo

            CollectTreeNodes(SecondaryTree.Nodes(0))

            ' Both panels are cleared, but only TopFlowPanel is refilled here.
            GridLayoutPanel.Controls.Clear()
            TopFlowPanel.Controls.Clear()

            For Cont3 As Integer = 0 To _groupRows.Count - 1
                traerAcabados = _groupRows(Cont3)
                ' The key holds one space-separated "name|position" piece per finish, matched by
                ' Cont4. From "P1|3 P2|5", index 1 gives panel name P2 and position "5".
                valor = CStr(_keyList(Cont3)).Trim.Split(" "c)
                For Cont4 As Integer = 0 To traerAcabados.Count - 1
                    ' Entries whose flag is False get no panel.
                    If Not _nodeValues(Cont3)(Cont4) Then Continue For

                    'Creamos los distintos acabados para el panel
                    'Los almacenaremos codigo+- + id_catalogo + posini
                    datosAc = traerAcabados(Cont4).getValoresAcabados("MT")
                    id_Catalogo = datosAc(0)
                    codMat = datosAc(1)
                    valorAc = valor(Cont4).Split("|"c)
                    posIni = valorAc(1)

                    ds = New DataSet
                    ' The table name joins catalogoSeleccionado with the catalog id. The whole
                    ' table is queried again for each finish.
                    daMaterial = New OleDbDataAdapter("SELECT * from " & catalogoSeleccionado & id_Catalogo & " order by id_catalogo,posici", gg_cnCatalogo)

                    daMaterial.Fill(ds, catalogoSeleccionado & id_Catalogo)

                    ' The position is 1-based, so "3" selects row index 2.
                    drAux = ds.Tables(catalogoSeleccionado & id_Catalogo).Rows(posIni - 1)

                    img = drAux("Color")

                    ' If decompressing the Color bytes gives Nothing, the Imagen column bytes are
                    ' used as they are.
                    img = descomprimir(img)

                    If img Is Nothing Then
                        img = drAux("Imagen")
                    End If
                    ' GDI+ needs the stream to stay open while the Bitmap is in use, so it is not
                    ' disposed here.
                    memStream = New System.IO.MemoryStream(img)
                    imagen = New Bitmap(memStream)
                    panelMaterial = New PanelAcabadoSelSimple

                    panelMaterial.Name = valorAc(0)
                    panelMaterial.Tag = posIni
                    panelMaterial.GetParteLabel().Text = codMat
                    panelMaterial.GetPictureBox1().Image = imagen

                    panelMaterial.ide = drAux("id_catalogo")
                    panelMaterial.posicion = drAux("posici")

                    ' A non-blank custom description is translated by catalog id and position.
                    ' Otherwise the template description is translated by tipoPlantilla and
                    ' nomCatalogo.
                    If drAux("descripcionPers").ToString.Trim.Length > 0 Then
                        panelMaterial.GetAcabadoLabel().Text = traducir(catalogoSeleccionado, drAux("id_catalogo"), drAux("posici"), gg_cnCatalogo, gg_idiomaBBDDPreferencias & "descripcionPers")
                    Else
                        panelMaterial.GetAcabadoLabel().Text = traducir(idiomas.Items(22), drAux("tipoPlantilla"), drAux("nomCatalogo"), gg_cnCatalogo, gg_idiomaBBDDPreferencias & "descripcion")
                    End If

                    TopFlowPanel.Controls.Add(panelMaterial)

                Next
            Next

        Catch ex As Exception
            ' An exception stops building the remaining panels. Panels already added stay visible.
            Dim mensaje As String = idiomas.Items(23)
            escribirFicheroLog("LoadAcabadoPanels " + mensaje + vbNewLine + ex.ToString())
            'Justo por que se cierra la estructura

        End Try
    End Sub

End Class
End Namespace
