' Builds the info area of the catalog form. crearPanelInfo empties GalleryPanel, queries the
' Elementos table on gg_cnCatalogo according to _currentIndex and _catalogFilter, and fills the
' panel with folder, element or group panels. nuevoPanelCarpeta builds each folder panel with its
' image, summary, base color and event handlers. The mouse handlers toggle that base color with a
' darker one and show the summary in StatusText. A double click on any part of a folder panel
' updates _catalogFilter (and sometimes _currentIndex) and calls crearPanelInfo again, so each
' navigation step rebuilds the whole gallery.
Imports System.Data.OleDb
Imports System.IO
Imports System.Threading

Namespace nspaceLannerix
    Partial Public Class frmCatalogos
        Inherits Form

        ''' <summary>
        ''' Set to Nothing by OnPanelDoubleClick when the double-clicked code differs from g_ref,
        ''' ignoring case and surrounding spaces.
        ''' </summary>
        Public g_style As Object 'guarda el cellstyle seleccionado

        ''' <summary>
        ''' The result depends on _currentIndex: 1 lists the eligible rows of the folder named by
        ''' _catalogFilter, 2 shows the element whose referencia is _catalogFilter, and 3 shows a
        ''' group of that folder. New panels are collected first and then added to GalleryPanel in
        ''' one AddRange call.
        ''' </summary>
        Public Sub crearPanelInfo()
            '
            'coloca los controles en la zona Info
            '
            Dim sql As String = ""
            ' m_index is never changed, so cases 2 and 3 always use the first row the query
            ' returns.
            Dim m_index As Integer = 0
            ' Declaring with upper bound -1 gives an empty array, so each ReDim Preserve
            ' controles(controles.Length) below adds exactly one slot, and the new panel goes into
            ' the last index.
            Dim controles(-1) As Control
            Dim i As Integer = 0
            ' Counts only the panels actually created. It becomes each folder panel's indicePanel,
            ' which OnPanelDoubleClick later uses as a child node index in CategoryTree.
            Dim cur_index As Integer = 0
            Dim comWork As OleDbCommand 'comando para hacer actualizaciones de control

            Try
                controlVisible(GalleryPanel, False)
                ' ToList takes a snapshot first, because disposing a control removes it from its
                ' parent's Controls collection, and that would change the collection during the
                ' loop.
                For Each ctrl As Control In GalleryPanel.Controls.OfType(Of Control)().ToList()
                    ctrl.Dispose()
                Next

                GalleryPanel.Controls.Clear()
                ToolStripProgressBarVisible(ToolProgress, True)
                ToolProgress.Minimum = 0

                ' comWork is passed only to the element and group panel builders in cases 2 and 3.
                comWork = gg_cnCatalogo.CreateCommand()

                Select Case _currentIndex
                    Case 1  'representa la seleccion de elementos en la carpeta
                        Dim cont As Integer = 0
                        Dim dsAreas As New DataSet
                        ' OleDb binds ? placeholders by position, so the parameter name is only a
                        ' label. A Nothing filter is sent as an empty string.
                        sql = "select * from Elementos where referencia_carpeta=?"
                        Dim daAreas As New OleDbDataAdapter(sql, gg_cnCatalogo)
                        daAreas.SelectCommand.Parameters.AddWithValue("@referencia_carpeta", If(_catalogFilter, ""))
                        daAreas.Fill(dsAreas, "Elementos")

                        ' The first pass only counts rows to size the progress bar. Example: CR 0,
                        ' IC False, Relacionado False is counted; CR 1, IC True, Relacionado False
                        ' is also counted, because IC is checked only when CR is not 1.
                        For Each fila As DataRow In dsAreas.Tables("Elementos").Rows
                            If fila.Item("CR") <> 1 Then
                                If Not fila.Item("IC") And Not fila.Item("Relacionado") Then
                                    'Solo lo calculo si no es comercial.
                                    cont += 1
                                End If
                            Else
                                If Not fila.Item("Relacionado") Then
                                    cont += 1
                                End If
                            End If
                        Next

                        ToolProgress.Value = 0
                        ToolProgress.Minimum = 0
                        ToolProgress.Maximum = cont

                        Dim carpeta As ucPanelInfoCarpetas
                        Dim carpeta2 As ucPanelInfoCarpetas
                        Dim carpeta3 As ucPanelInfoCarpetas

                        ' Skip rules depend on Tipo. Elemento rows are skipped when IC is set,
                        ' Grupo rows when IC or Relacionado is set, and Mecanicos/Componentes rows
                        ' when Relacionado or RD is set. Rows with any other Tipo create no panel
                        ' but still move the progress bar.
                        For Each fila As DataRow In dsAreas.Tables("Elementos").Rows  'Carga los elementos
                            If fila.Item("Tipo") = "Elemento" Then
                                If fila.Item("IC") Then Continue For
                                carpeta = nuevoPanelCarpeta(fila, cur_index)

                                ' nuevoPanelCarpeta returns Nothing when anything in it throws.
                                ' Such a row is left out and does not use up an index, so the
                                ' indices stay consecutive.
                                If carpeta IsNot Nothing Then
                                    ReDim Preserve controles(controles.Length)
                                    controles(controles.Length - 1) = carpeta

                                    cur_index += 1
                                End If
                            ElseIf fila.Item("Tipo") = "Grupo" Then
                                If fila.Item("IC") Or fila.Item("Relacionado") Then Continue For
                                carpeta2 = nuevoPanelCarpeta(fila, cur_index)

                                If carpeta2 IsNot Nothing Then
                                    ReDim Preserve controles(controles.Length)
                                    controles(controles.Length - 1) = carpeta2

                                    cur_index += 1
                                End If
                            ElseIf fila.Item("Tipo") = "Mecanicos/Componentes" Then
                                If fila.Item("Relacionado") Or fila.Item("RD") Then Continue For
                                carpeta3 = nuevoPanelCarpeta(fila, cur_index)

                                If carpeta3 IsNot Nothing Then
                                    ReDim Preserve controles(controles.Length)
                                    controles(controles.Length - 1) = carpeta3

                                    cur_index += 1
                                End If
                            End If

                            i += 1
                            ToolProgress.Value = Math.Min(i, ToolProgress.Maximum)
                            ToolProgress.ProgressBar.Refresh()

                            DataLayer.DL_General.liberaMemoria()
                        Next

                    ' The semantic filter is concatenated from _currentIndex, which is 2 in this
                    ' branch. If no row matches, Rows(0) throws, the outer Catch logs the error,
                    ' and the gallery stays empty.
                    Case 2
                        'visualiza un elemento
                        Dim cbcatalogo As New OleDbDataAdapter("select referencia_carpeta, id, semantic,serie_elemento,especie_elemento from Elementos where referencia=? and semantic=" & _currentIndex, gg_cnCatalogo)
                        cbcatalogo.SelectCommand.Parameters.AddWithValue("@referencia", If(_catalogFilter, ""))
                        Dim dsCatalogo As New DataSet
                        cbcatalogo.Fill(dsCatalogo, "Elementos")
                        Dim panelIE As ucPanelInfoElemento
                        panelIE = nuevoPanelElemento(dsCatalogo, dsCatalogo.Tables("Elementos").Rows(m_index), cur_index, comWork, False)
                        If panelIE IsNot Nothing Then
                            ReDim Preserve controles(controles.Length)
                            controles(controles.Length - 1) = panelIE
                        End If

                    Case 3  'representa la seleccion de grupos en la carpeta
                        'carga el funcionamiento de grupo

                        Dim dsArchivos As New DataSet 'contiene un tipo de datos grupo

                        ' Only rows with tipo Grupo and semantic 3 in the filtered folder are
                        ' read. DISTINCT drops rows that repeat all four columns.
                        Dim daArchivos As New OleDbDataAdapter("select distinct referencia_carpeta, referencia, tipo, id from Elementos where referencia_carpeta=? and tipo='Grupo' and semantic=" & _currentIndex, gg_cnCatalogo)
                        daArchivos.SelectCommand.Parameters.AddWithValue("@referencia_carpeta", If(_catalogFilter, ""))

                        daArchivos.Fill(dsArchivos, "Grupos")
                        If dsArchivos.Tables("Grupos").Rows.Count = 0 Then
                            Exit Sub
                        End If
                        Dim panelIE As ucPanelInfoGrupo
                        panelIE = nuevoPanelGrupo(dsArchivos, dsArchivos.Tables("Grupos").Rows(m_index), cur_index, comWork, False)
                        If panelIE IsNot Nothing Then
                            ReDim Preserve controles(controles.Length)
                            controles(controles.Length - 1) = panelIE
                        End If

                End Select

                ' The panel is hidden while the controls are added and ajustarAncho runs, so it
                ' appears only after its width has been adjusted.
                If controles IsNot Nothing AndAlso controles.Length > 0 Then
                    GalleryPanel.Visible = False
                    GalleryPanel.Controls.AddRange(controles)
                    ajustarAncho()

                    GalleryPanel.Visible = True
                End If

                ToolProgress.Visible = False

                DataLayer.DL_General.liberaMemoria()

            Catch ex As ThreadAbortException

            Catch ex As Exception
                ' The failing method's name and the full exception text go to the log.
                ' ThreadAbortException is caught separately above so it is not logged, and the
                ' runtime raises it again when that handler ends.
                DataLayer.DL_General.escribirFicheroLog("Error en " + ex.TargetSite.Name + ": " + ex.ToString)
            Finally
                ' Finally runs after success, after a logged error and after Exit Sub. Only case 1
                ' creates a new _refreshTimer, which calls HandlePlaceholder on each Tick.
                If _currentIndex = 1 Then
                    'crea el timer que finaliza la carga de la barra de progreso y saca todos los controles.
                    _refreshTimer = New System.Windows.Forms.Timer
                    _refreshTimer.Enabled = True
                    AddHandler _refreshTimer.Tick, AddressOf HandlePlaceholder
                End If
            End Try
        End Sub


        ''' <summary>
        ''' Builds one folder panel from an Elementos row. Any exception, such as a missing column,
        ''' a DBNull converted to String or image bytes that cannot be read, makes it return
        ''' Nothing.
        ''' </summary>
        Public Function nuevoPanelCarpeta(ByVal fila As DataRow, ByVal p_contIndices As Integer) As ucPanelInfoCarpetas

            Try
                Dim nombre As String = fila.Item("Nombre")
                Dim figure() As String = nombre.Split(".")
                nombre = LTrim(RTrim(figure(figure.Length - 1)))
                Dim comFoto As OleDbCommand
                comFoto = gg_cnCatalogo.CreateCommand

                ' Single quotes in referencia are doubled so the literal stays valid SQL.
                ' ExecuteScalar returns the first column of the first row, or Nothing when there
                ' is no row.
                comFoto.CommandText = "select foto_comprimido from Imagenes where referencia_ie='" & fila.Item("referencia").ToString().Replace("'", "''") & Cbq(805)
                Dim readerM As Object = comFoto.ExecuteScalar

                Dim imgBmp As Bitmap
                'Creacion del bitmap
                If readerM Is Nothing OrElse readerM Is DBNull.Value Then
                    ' With no stored image (no row or NULL), Elemento rows use LargeImages index 1
                    ' and every other Tipo uses index 0.
                    If fila.Item("Tipo").ToString = "Elemento" Then
                        imgBmp = LargeImages.Images(1)
                    Else
                        imgBmp = LargeImages.Images(0)
                    End If
                Else
                    ' When descomprimir returns Nothing, the raw column bytes are decoded as the
                    ' image. The MemoryStream is left open because a Bitmap loaded from a stream
                    ' needs that stream for as long as the image exists.
                    Dim gZipBytes() As Byte = descomprimir(readerM)
                    If gZipBytes Is Nothing Then
                        gZipBytes = readerM
                    End If
                    Dim imageStream As New MemoryStream(gZipBytes)
                    imgBmp = New Bitmap(imageStream)
                End If

                Dim ucTabs As ucPanelInfoCarpetas
                ucTabs = New ucPanelInfoCarpetas
                ucTabs.indicePanel = p_contIndices
                ucTabs.id = fila.Item("id")
                ucTabs.codigo = fila.Item("referencia")
                ' semantic is stored as tipo. OnPanelDoubleClick converts it with CInt to choose
                ' between drilling down and opening the item.
                ucTabs.tipo = fila.Item("semantic")

                ' The translated summary is used for the label text, all four tooltips and, on
                ' hover, StatusText.
                Dim resumen As String = DataLayer.DL_General.traducir("Elementos", fila.Item("referencia_idioma"), fila.Item("Resumen"), gg_cnCatalogo, gg_idiomaBBDDPreferencias)

                ucTabs.resumen = resumen
                If fila.Item("Descripcion") Is DBNull.Value Then
                    ' A NULL Descripcion is replaced by a string of spaces, so the property never
                    ' holds DBNull.
                    ucTabs.descripcion = "        "
                Else
                    ucTabs.descripcion = fila.Item("Descripcion")
                End If
                ucTabs.Name = fila.Item("referencia")
                ucTabs.ImagePicture.Image = imgBmp

                ucTabs.ResultLabel.Text = resumen

                HelpTip.SetToolTip(ucTabs.ImagePicture, resumen)  'todos tienen el mismo tooltip
                HelpTip.SetToolTip(ucTabs.ReferenceLabel, resumen)
                HelpTip.SetToolTip(ucTabs.ResultLabel, resumen)
                HelpTip.SetToolTip(ucTabs.PlusPicture, resumen)

                Dim textosalida As String = ""
                Dim nc As Integer = 0
                ' nc estimates how many characters fit by dividing the label width by the font
                ' size in points. Example: width 150 and size 8.25 give 18.18, rounded to 18.
                ' Longer text is cut to characters 0 through 18 (19 characters) and then gets "
                ' ..." appended.
                nc = Math.Round(ucTabs.ResultLabel.Width / ucTabs.ResultLabel.Font.Size)

                If ucTabs.ResultLabel.Text.Length > nc Then
                    For i As Integer = 0 To nc
                        textosalida = textosalida & ucTabs.ResultLabel.Text(i)
                    Next
                    ucTabs.ResultLabel.Text = textosalida & " ..."
                End If

                ' The NO column picks the base color. Normalizado gives LightGray with the plus
                ' icon, No gives LightSteelBlue with NO_idioma as the label, and Sustituido gives
                ' Wheat with the reference as the label. Any other value keeps the default color,
                ' which the hover handlers leave unchanged.
                Select Case fila.Item("NO").ToString
                    Case "Normalizado"
                        ucTabs.PlusPicture.Visible = True
                        ucTabs.BackColor = Color.LightGray
                    Case "No"

                        ucTabs.ReferenceLabel.Text = fila.Item("NO_idioma")
                        ucTabs.PlusPicture.Visible = False
                        ucTabs.BackColor = Color.LightSteelBlue
                    Case "Sustituido"

                        ucTabs.ReferenceLabel.Text = fila.Item("referencia")
                        ucTabs.PlusPicture.Visible = False
                        ucTabs.BackColor = Color.Wheat

                End Select

                ' The same handlers are attached to the panel and all four of its child controls,
                ' so the whole surface reacts. The handlers find the panel again through Parent.
                AddHandler ucTabs.DoubleClick, AddressOf OnPanelDoubleClick
                AddHandler ucTabs.ImagePicture.DoubleClick, AddressOf OnPanelDoubleClick
                AddHandler ucTabs.ResultLabel.DoubleClick, AddressOf OnPanelDoubleClick
                AddHandler ucTabs.PlusPicture.DoubleClick, AddressOf OnPanelDoubleClick
                AddHandler ucTabs.ReferenceLabel.DoubleClick, AddressOf OnPanelDoubleClick

                AddHandler ucTabs.MouseEnter, AddressOf OnPanelMouseEnter
                AddHandler ucTabs.ImagePicture.MouseEnter, AddressOf OnPanelMouseEnter
                AddHandler ucTabs.ResultLabel.MouseEnter, AddressOf OnPanelMouseEnter
                AddHandler ucTabs.PlusPicture.MouseEnter, AddressOf OnPanelMouseEnter
                AddHandler ucTabs.ReferenceLabel.MouseEnter, AddressOf OnPanelMouseEnter

                AddHandler ucTabs.MouseLeave, AddressOf OnPanelMouseLeave
                AddHandler ucTabs.ImagePicture.MouseLeave, AddressOf OnPanelMouseLeave
                AddHandler ucTabs.ResultLabel.MouseLeave, AddressOf OnPanelMouseLeave
                AddHandler ucTabs.PlusPicture.MouseLeave, AddressOf OnPanelMouseLeave
                AddHandler ucTabs.ReferenceLabel.MouseLeave, AddressOf OnPanelMouseLeave

                '************************************************ 
                Return ucTabs 'Devolvemos el contenedor ucTabs
                '************************************************  

            Catch ex As Exception

                Return Nothing
            End Try

        End Function


        ''' <summary>
        ''' The handler resolves the panel, then either drills into the folder or opens the item,
        ''' and rebuilds the gallery in both cases.
        ''' </summary>
        Private Sub OnPanelDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            '
            'cuando se hace doble click en alguno de los elementos que componen el panel
            'de valor, este evento se ejecuta. Da igual en que elemento se haga doble click
            ' El evento de los elementos que no son una label devuelve UserControl y no ucPanelInfoCarpetas,
            'así que estos casos los casamos forzándo el casting a ucPanelInfoCarpetas
            Dim sender_pc As ucPanelInfoCarpetas
            Dim rx As String = "referencia_singular"
            Dim tipo As Integer
            Dim found As Integer = 0

            ' Any failure in this handler is logged.
            Try
                ' GetType.Name is the exact class name, so only plain PictureBox and Label senders
                ' take the Parent route. Any other sender must itself be a ucPanelInfoCarpetas, or
                ' the CType throws into the Catch.
                Select Case sender.GetType.Name

                    Case "PictureBox"
                        sender_pc = CType(CType(sender, PictureBox).Parent, ucPanelInfoCarpetas)


                    Case "Label"
                        sender_pc = CType(CType(sender, Label).Parent, ucPanelInfoCarpetas)


                    Case Else
                        sender_pc = CType(sender, ucPanelInfoCarpetas)

                End Select

                rx = sender_pc.codigo
                tipo = CInt(sender_pc.tipo)
                found = sender_pc.indicePanel

                ' On a match, the panel's code becomes the new folder filter and the gallery is
                ' rebuilt with _currentIndex unchanged. The tree then moves to the child node at
                ' indicePanel.
                If tipo = Cbq(116) Then
                    AddToolButton.Enabled = True
                    RemoveToolButton.Enabled = True

                    _catalogFilter = rx
                    'el siguiente cargará la infomación relativa a la seleccion

                    crearPanelInfo()

                    'selección del panel-info creado
                    RemoveHandler CategoryTree.AfterSelect, AddressOf OnNodeSelected
                    ' This needs a selected node with at least found + 1 children. Otherwise it
                    ' throws, and the Catch below logs the error.
                    CategoryTree.SelectedNode = CategoryTree.SelectedNode.Nodes(found)
                    ' The handler is attached again only after the tree selection has been set in
                    ' code, so that change does not fire OnNodeSelected and start a second
                    ' rebuild.
                    AddHandler CategoryTree.AfterSelect, AddressOf OnNodeSelected
                    CategoryTree.SelectedNode.Expand()


                Else

                    ' Any other type opens the item. Storing tipo in _currentIndex makes
                    ' crearPanelInfo take case 2 or 3 for those values, and no branch for any
                    ' other value.
                    SubTabs.SelectedIndex = 1

                    AddMenuItem.Visible = False

                    _filterText = "Documentación"
                    _panelSubtitle = "Core"
                    _panelFooter = "Elemento"

                    AddToolButton.Enabled = True
                    RemoveToolButton.Enabled = True
                    EditMenuItem.Visible = False
                    DeleteMenuItem.Visible = False

                    ' g_ref must not be Nothing, or Trim throws and the outer Catch logs the error
                    ' before anything is rebuilt.
                    If (rx.Trim.ToUpper <> g_ref.Trim.ToUpper) Then
                        g_style = Nothing 'no muestra lo que habia en la grilla de espacio
                    End If

                    _catalogFilter = rx
                    _currentIndex = tipo


                    Try

                        ' A running _workerThread is aborted before the rebuild starts. The inner
                        ' Catch keeps a ThreadAbortException raised here away from the outer
                        ' logging handler.
                        If _workerThread IsNot Nothing Then

                            _workerThread.Abort()
                        End If
                    Catch ex As ThreadAbortException

                    End Try

                    crearPanelInfo()
                End If

            Catch ex As Exception
                DataLayer.DL_General.escribirFicheroLog("Error en " + ex.TargetSite.Name + ": " + ex.ToString)
            End Try
        End Sub


        ''' <summary>
        ''' Shows the panel's summary in StatusText and darkens its base color. The color pairs are
        ''' the exact reverse of those in OnPanelMouseLeave.
        ''' </summary>
        Private Sub OnPanelMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
            'cuando el ratón entra en alguno de los elementos que componen el panel
            'se muestra el resumen y se oscurece el fondo
            Dim sender_pc As ucPanelInfoCarpetas

            Try
                Select Case sender.GetType.Name

                    Case "PictureBox"
                        sender_pc = CType(CType(sender, PictureBox).Parent, ucPanelInfoCarpetas)


                    Case "Label"
                        sender_pc = CType(CType(sender, Label).Parent, ucPanelInfoCarpetas)


                    Case Else
                        sender_pc = CType(sender, ucPanelInfoCarpetas)

                End Select

                StatusText.Text = sender_pc.resumen

                ' Only the three base colors are mapped: LightSteelBlue becomes LightSlateGray,
                ' LightGray becomes DarkGray, and Wheat becomes Tan. Any other color is left as it
                ' is.
                Select Case sender_pc.BackColor
                    Case Color.LightSteelBlue
                        sender_pc.BackColor = Color.LightSlateGray
                    Case Color.LightGray
                        sender_pc.BackColor = Color.DarkGray
                    Case Color.Wheat
                        sender_pc.BackColor = Color.Tan
                End Select


            Catch ex As Exception
                DataLayer.DL_General.escribirFicheroLog(Cbq(114) + ex.TargetSite.Name + Cbq(115) + ex.ToString)
            End Try
        End Sub

        Private Sub OnPanelMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
            'cuando el ratón sale de alguno de los elementos que componen el panel
            'se restaura el texto y el fondo
            Dim sender_pc As ucPanelInfoCarpetas


            Try
                Select Case sender.GetType.Name

                    Case "PictureBox"
                        sender_pc = CType(CType(sender, PictureBox).Parent, ucPanelInfoCarpetas)


                    Case "Label"
                        sender_pc = CType(CType(sender, Label).Parent, ucPanelInfoCarpetas)


                    Case Else
                        sender_pc = CType(sender, ucPanelInfoCarpetas)

                End Select


                ' StatusText gets a fixed text instead of the value it had before. The Select
                ' below turns each darkened color back into its base color.
                StatusText.Text = "Ver/Ocultar/Buscar"

                'poniendo el fondo a lo que tenia en el mouse enter
                Select Case sender_pc.BackColor
                    Case Color.LightSlateGray
                        sender_pc.BackColor = Color.LightSteelBlue
                    Case Color.DarkGray
                        sender_pc.BackColor = Color.LightGray
                    Case Color.Tan
                        sender_pc.BackColor = Color.Wheat
                End Select
            Catch ex As Exception
                DataLayer.DL_General.escribirFicheroLog(Cbq(114) + ex.TargetSite.Name + Cbq(115) + ex.ToString)

            End Try

        End Sub

    End Class
End Namespace
