' Builds a grid of clickable item panels, one column per group returned by Finishes of the passed
' Acabados, and then fills TopFlowPanel with summary panels that mirror the current selection.
' Each group string holds a numeric id and a title; the id filters a table of _catalogDataSet, and
' each matching row becomes a PanelAcabadosSimple with translated text, an image and click
' handlers routed to PanelClicked. Grid controls are named from their column and row, and the
' selection phase depends on that: it finds panels again through GridLayoutPanel.Controls by name.
' The selection comes from one of several sources, chosen in order: SelectedFinishes of the passed
' object when g_posiciones has text, rows matched against Style, SelectedFinishes of the tree's
' selected node, or one panel per column found under a fixed name. Any exception is written to the
' log and not rethrown.
Namespace nspaceLannerix
    Partial Public Class frmCatalogosSimple
        Inherits Form

        ''' <summary>
        ''' acabado is cast to Acabados with no type check, so any other type throws
        ''' InvalidCastException, which the Catch below logs. With cargarSeleccion False the grid is
        ''' still built, but TopFlowPanel is left cleared and empty.
        ''' </summary>
        Friend Sub LoadPanels(ByVal acabado As Object, Optional ByVal cargarSeleccion As Boolean = True)
            ' This first title is overwritten by every group before it is used, so it only matters
            ' if no group reaches a header label.
            Dim titulo As String = AppGlobals.LabelTexts.GetString(741581126)
            Dim progreso As Integer = 0
            Dim columna As Integer = 0
            Dim fila As Integer = 0
            ' Starts at -1 so the first group reads index 0 of Alternatives.
            Dim indiceGrupo As Integer = -1
            Dim grupos As System.Collections.ArrayList
            Dim seleccion As System.Collections.SortedList
            Dim idGrupo As Integer
            Dim imagen As System.Drawing.Bitmap
            Dim flujo As System.IO.MemoryStream
            Dim panelAcabado As PanelAcabadosSimple
            Dim imagenBytes As Byte()
            Dim seleccionados As System.Collections.ArrayList
            Dim posiciones As String()
            Dim grupo As String
            Dim registros As DataRow()
            Dim partes As String()
            Dim registro As DataRow
            Dim etiqueta As Label
            Dim contador As Integer
            Dim entrada As System.Collections.DictionaryEntry
            Dim claves As String()
            Dim panelSeleccion As PanelAcabadoSelSimple
            Dim i As Integer
            Dim indice As Integer
            Dim separadores As Char()
            Try
                posiciones = Nothing
                seleccionados = Nothing
                ' Style is split on single spaces, and token k-1 is compared against rows of
                ' column k. For example, "A B" gives {"A","B"}, but "A  B" gives {"A","","B"},
                ' which shifts B to column 3. seleccionados exists only when Style has text, so
                ' the Style-based selection further down runs only then.
                If CType(acabado, Acabados).Style() IsNot Nothing AndAlso
                   CType(acabado, Acabados).Style().Trim().Length > 0 Then
                    Dim estilo As String = CType(acabado, Acabados).Style()
                    separadores = New [Char](0) {}
                    separadores(0) = " "c
                    posiciones = estilo.Split(separadores)
                    seleccionados = New System.Collections.ArrayList()
                End If
                grupos = CType(acabado, Acabados).Finishes()
                GridLayoutPanel.Controls.Clear()
                ' The grid stays hidden until the very end. An early exit or an exception
                ' therefore leaves it invisible.
                GridLayoutPanel.Visible = False
                TopFlowPanel.Controls.Clear()
                ' Leaving here skips the final visibility lines, so with no groups both panels
                ' stay hidden.
                If grupos Is Nothing Then Exit Sub
                ' Each group becomes one column. columna counts from 1, and the grid column index
                ' is columna - 1.
                For Each grupo In grupos
                    indiceGrupo = indiceGrupo + 1
                    columna = columna + 1
                    fila = 0
                    ' A Nothing slot is added for every column, so index columna - 1 already
                    ' exists when a match is stored and stays Nothing when none is found.
                    If seleccionados IsNot Nothing Then seleccionados.Add(Nothing)
                    Dim texto As String = grupo
                    separadores = New [Char](0) {}
                    separadores(0) = "|"c
                    ' A group string like "12|Top" gives idGrupo 12 and titulo "Top". A
                    ' non-numeric first part throws on conversion, and a missing "|" throws on
                    ' partes(1).
                    partes = texto.Split(separadores)
                    idGrupo = CType(partes(0), Int32)
                    titulo = partes(1)
                    ' The filter is a configured expression with idGrupo appended, and the rows
                    ' are sorted by a configured order.
                    registros = _catalogDataSet.Tables(AppStrings.ConfigTexts.GetString(741581640)).
                    Select(AppStrings.ConfigTexts.GetString(741581412) & idGrupo, AppGlobals.TitleTexts.GetString(741581759))
                    For Each registro In registros
                        ' Only the first row of each group adds a header. It resets RowCount to 1
                        ' and places the title label in row 0, so item panels start at row 1.
                        If fila = 0 Then
                            GridLayoutPanel.RowCount = fila + 1
                            GridLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize, 5.0!))
                            ' When this group is not an alternative, the loop ends on its first
                            ' row. The column then gets no label and no panels but still counts in
                            ' columna.
                            If Not CType(acabado, Acabados).Alternatives()(indiceGrupo) Then Exit For
                            etiqueta = New Label()
                            etiqueta.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581377), 7.0!, System.Drawing.FontStyle.Bold)
                            etiqueta.Text = titulo
                            ' Names join the column, a separator string and the row, such as
                            ' column 2 with row 0. The later lookups rebuild these same strings.
                            etiqueta.Name = CStr(columna) & AppStrings.SqlTexts.GetString(741581281) & CStr(fila)
                            GridLayoutPanel.Controls.Add(etiqueta, columna - 1, fila)
                            fila = fila + 1
                        End If
                        'agregar elemento
                        panelAcabado = New PanelAcabadosSimple()
                        panelAcabado.ide = CType(registro.Item(AppGlobals.CaptionTexts.GetString(741581644)), Int32)
                        ' Name and Tag carry the same column/row key. The first item of a column
                        ' with a header has fila = 1.
                        panelAcabado.Name = CStr(columna) & AppStrings.SqlTexts.GetString(741581281) & CStr(fila)
                        panelAcabado.Tag = CStr(columna) & AppStrings.SqlTexts.GetString(741581281) & CStr(fila)
                        ' Whether this column has text decides which table and which id and text
                        ' columns are passed to traducir for the displayed label.
                        If registro.Item(AppGlobals.MessageTexts.GetString(741580891)).ToString().Trim().Length > 0 Then
                            panelAcabado.GetTextoAcabadoLabel().Text = DataLayer.DL_General.traducir(AppStrings.ConfigTexts.GetString(741581640), CType(registro.Item(AppGlobals.TitleTexts.GetString(741581781)), Int32), CStr(registro.Item(AppGlobals.PromptTexts.GetString(741580908))), AppGlobals.AppData.gg_cnCatalogo, AppGlobals.AppData.gg_idiomaBBDDPreferencias & AppStrings.MiscTexts.GetText(741581395))
                        Else
                            panelAcabado.GetTextoAcabadoLabel().Text = DataLayer.DL_General.traducir(AppGlobals.QueryTexts.GetString(741581661), CType(registro.Item(AppGlobals.MessageTexts.GetString(741580986)), Int32), CStr(registro.Item(AppGlobals.LabelTexts.GetString(741580960))), AppGlobals.AppData.gg_cnCatalogo, AppGlobals.AppData.gg_idiomaBBDDPreferencias & AppGlobals.TitleTexts.GetString(741580982))
                        End If
                        panelAcabado.posicion = CType(registro.Item(AppStrings.SqlTexts.GetString(741581383)), Int32)

                        'segun las posiciones de los elementos cargamos uno u otro acabado
                        If posiciones IsNot Nothing AndAlso (posiciones.Length > 0 And posiciones.Length >= columna) AndAlso posiciones(columna - 1) = registro.Item(AppGlobals.CaptionTexts.GetString(741581402)) Then
                            ' The slot stores the grid row (fila) of the matched panel, which is
                            ' later combined with the column number to rebuild its name.
                            seleccionados(columna - 1) = fila
                        End If

                        imagenBytes = CType(registro.Item(AppGlobals.QueryTexts.GetString(741580884)), Byte())
                        ' If descomprimir returns Nothing, the raw bytes of another column are
                        ' used instead.
                        imagenBytes = descomprimir(imagenBytes)
                        If imagenBytes Is Nothing Then imagenBytes = CType(registro.Item(AppStrings.SqlTexts.GetString(741581803)), Byte())
                        ' The stream is left open, because a Bitmap built from a stream needs that
                        ' stream for its whole lifetime.
                        flujo = New System.IO.MemoryStream(imagenBytes)
                        imagen = New System.Drawing.Bitmap(flujo)
                        panelAcabado.GetPictureBox1().Image = imagen
                        ' Three handlers are attached so that a click on the panel, its picture or
                        ' its label all reach PanelClicked.
                        AddHandler panelAcabado.Click, AddressOf PanelClicked               'click para el modelo
                        AddHandler panelAcabado.GetPictureBox1().Click, AddressOf PanelClicked    ' click para el pic
                        AddHandler panelAcabado.GetTextoAcabadoLabel().Click, AddressOf PanelClicked    ' click para el label

                        ' RowCount grows with fila, so the row index exists before Controls.Add
                        ' places the panel there.
                        GridLayoutPanel.RowCount = fila + 1
                        GridLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
                        GridLayoutPanel.Controls.Add(panelAcabado, columna - 1, fila)
                        fila = fila + 1

                    Next
                    progreso = progreso + 1
                    ' The value must lie within the bar's Minimum and Maximum, or an
                    ' ArgumentOutOfRangeException ends the load through the Catch.
                    SecondaryProgressBar.Value = progreso
                Next

                TopFlowPanel.Visible = False
                TopFlowPanel.Controls.Clear()
                If cargarSeleccion Then
                    ' seleccionadas
                    If g_posiciones.Trim().Length > 0 Then
                        ' The keys of the SortedList are grid control names. Each key is also
                        ' split on "|", giving the Name and Tag of the summary panel.
                        seleccion = CType(acabado, Acabados).SelectedFinishes()
                        If seleccion IsNot Nothing Then
                            ' contador picks the header of column contador. The n-th entry, in the
                            ' SortedList's sorted key order, is therefore labeled with column n's
                            ' title.
                            contador = 1
                            For Each entrada In seleccion
                                panelSeleccion = New PanelAcabadoSelSimple()
                                Dim clave As String = entrada.Key.ToString()
                                separadores = New [Char](0) {}
                                separadores(0) = "|"c
                                claves = clave.Split(separadores)
                                ' A selected grid panel is marked by a dark gray background, a
                                ' regular 7-point font and a single border, the same styling used
                                ' in every branch.
                                CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).BackColor = System.Drawing.Color.DarkGray
                                CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).GetTextoAcabadoLabel().Font = New System.Drawing.Font(AppGlobals.LabelTexts.GetString(741581184), 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                                CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                                panelSeleccion.Name = claves(0)
                                panelSeleccion.Tag = claves(1)
                                panelSeleccion.GetParteLabel().Text = GridLayoutPanel.Controls(CStr(contador) & AppGlobals.PromptTexts.GetString(741581434)).Text
                                panelSeleccion.GetAcabadoLabel().Text = CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).GetTextoAcabadoLabel().Text
                                panelSeleccion.GetPictureBox1().Image = CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).GetPictureBox1().Image
                                panelSeleccion.ide = CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).ide
                                panelSeleccion.posicion = CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).posicion
                                TopFlowPanel.Controls.Add(panelSeleccion)
                                contador = contador + 1
                            Next
                        Else
                            ' Without a stored selection, the rows matched from Style are used.
                            ' Item i - 1 is the matched row in column i, or Nothing when column
                            ' i has no match.
                            If seleccionados IsNot Nothing Then
                                ' columna now equals the number of groups, so every column is
                                ' visited.
                                For i = 1 To columna
                                    ' A column where no row matched Style gets no summary panel.
                                    If seleccionados.Item(i - 1) Is Nothing Then Continue For
                                    panelSeleccion = New PanelAcabadoSelSimple()
                                    ' The panel name is rebuilt from the column number and the
                                    ' matched row number stored in seleccionados.
                                    CType(GridLayoutPanel.Controls(CStr(i) & AppGlobals.LabelTexts.GetString(741580932) & seleccionados.Item(i - 1)), PanelAcabadosSimple).BackColor = System.Drawing.Color.DarkGray
                                    CType(GridLayoutPanel.Controls(CStr(i) & AppStrings.MiscTexts.GetText(741581138) & seleccionados.Item(i - 1)), PanelAcabadosSimple).GetTextoAcabadoLabel().Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581350), 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                                    CType(GridLayoutPanel.Controls(CStr(i) & AppGlobals.PromptTexts.GetString(741580909) & seleccionados.Item(i - 1)), PanelAcabadosSimple).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                                    panelSeleccion.Name = CStr(i)
                                    ' Tag holds the matched row number, not a string part as in
                                    ' the SortedList branches.
                                    panelSeleccion.Tag = seleccionados.Item(i - 1)
                                    panelSeleccion.posicion = CType(GridLayoutPanel.Controls(CStr(i) & AppGlobals.ErrorTexts.GetString(741581271) & seleccionados.Item(i - 1)), PanelAcabadosSimple).posicion

                                    panelSeleccion.GetParteLabel().Text = GridLayoutPanel.Controls(CStr(i) & AppGlobals.CaptionTexts.GetString(741581398)).Text
                                    panelSeleccion.GetAcabadoLabel().Text = CType(GridLayoutPanel.Controls(CStr(i) & AppStrings.ConfigTexts.GetString(741581173) & seleccionados.Item(i - 1)), PanelAcabadosSimple).GetTextoAcabadoLabel().Text
                                    panelSeleccion.GetPictureBox1().Image = CType(GridLayoutPanel.Controls(CStr(i) & AppStrings.MiscTexts.GetText(741581138) & seleccionados.Item(i - 1)), PanelAcabadosSimple).GetPictureBox1().Image
                                    TopFlowPanel.Controls.Add(panelSeleccion)
                                Next
                            End If
                        End If
                    Else
                        ' This branch is reached when g_posiciones is empty; the selection is then
                        ' taken from the tree's selected node rather than from acabado.
                        If SecondaryTree.SelectedNode IsNot Nothing Then
                            seleccion = CType(SecondaryTree.SelectedNode.Tag, Acabados).SelectedFinishes()
                            If seleccion IsNot Nothing Then
                                contador = 1
                                ' indice follows the entry position so it can index Alternatives.
                                ' It advances even for skipped entries, so the header of column
                                ' indice + 1 stays aligned with the entry.
                                indice = -1
                                For Each entrada In seleccion
                                    indice = indice + 1
                                    ' Alternatives is indexed by entry position, so more entries
                                    ' than Alternatives has items throws.
                                    If Not CType(SecondaryTree.SelectedNode.Tag, Acabados).Alternatives()(indice) Then
                                        Continue For
                                    End If
                                    panelSeleccion = New PanelAcabadoSelSimple()

                                    Dim clave As String = entrada.Key.ToString()
                                    separadores = New [Char](0) {}
                                    separadores(0) = "|"c
                                    claves = clave.Split(separadores)
                                    CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).BackColor = System.Drawing.Color.DarkGray
                                    CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).GetTextoAcabadoLabel().Font = New System.Drawing.Font(AppGlobals.PromptTexts.GetString(741581317), 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                                    CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

                                    panelSeleccion.Name = claves(0)
                                    panelSeleccion.Tag = claves(1)
                                    panelSeleccion.GetParteLabel().Text = GridLayoutPanel.Controls(CStr(indice + 1) & AppGlobals.ErrorTexts.GetString(741581405)).Text
                                    panelSeleccion.GetAcabadoLabel().Text = CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).GetTextoAcabadoLabel().Text
                                    panelSeleccion.GetPictureBox1().Image = CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).GetPictureBox1().Image
                                    panelSeleccion.ide = CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).ide
                                    panelSeleccion.posicion = CType(GridLayoutPanel.Controls(entrada.Key), PanelAcabadosSimple).posicion
                                    TopFlowPanel.Controls.Add(panelSeleccion)
                                    contador = contador + 1
                                Next
                            Else
                                ' With no stored selection, one panel per column is marked, found
                                ' under the column number plus a fixed suffix, and its Tag is set
                                ' to a fixed string.
                                For i = 1 To columna
                                    panelSeleccion = New PanelAcabadoSelSimple()
                                    CType(GridLayoutPanel.Controls(CStr(i) & AppStrings.ConfigTexts.GetString(741581430)), PanelAcabadosSimple).BackColor = System.Drawing.Color.DarkGray
                                    CType(GridLayoutPanel.Controls(CStr(i) & AppGlobals.QueryTexts.GetString(741581329)), PanelAcabadosSimple).GetTextoAcabadoLabel().Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581377), 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                                    CType(GridLayoutPanel.Controls(CStr(i) & AppGlobals.PromptTexts.GetString(741581314)), PanelAcabadosSimple).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

                                    panelSeleccion.Name = CStr(i)
                                    panelSeleccion.Tag = AppGlobals.ErrorTexts.GetString(741581187)
                                    panelSeleccion.posicion = CType(GridLayoutPanel.Controls(CStr(i) & AppGlobals.ErrorTexts.GetString(741581400)), PanelAcabadosSimple).posicion

                                    panelSeleccion.GetParteLabel().Text = GridLayoutPanel.Controls(CStr(i) & AppStrings.SqlTexts.GetString(741581711)).Text
                                    panelSeleccion.GetAcabadoLabel().Text = CType(GridLayoutPanel.Controls(CStr(i) & AppStrings.SqlTexts.GetString(741581384)), PanelAcabadosSimple).GetTextoAcabadoLabel().Text
                                    panelSeleccion.GetPictureBox1().Image = CType(GridLayoutPanel.Controls(CStr(i) & AppStrings.SqlTexts.GetString(741581384)), PanelAcabadosSimple).GetPictureBox1().Image

                                    TopFlowPanel.Controls.Add(panelSeleccion)
                                Next
                            End If
                        End If
                    End If
                End If
                ' Both panels are shown only when every step succeeded. After an exception they
                ' stay hidden and the progress bar stays visible.
                GridLayoutPanel.Visible = True
                TopFlowPanel.Visible = True
                SecondaryProgressBar.Visible = False
            Catch ex As Exception
                ' The log line records the failing method's name and the full exception text.
                ' Callers receive no signal that loading failed.
                DataLayer.DL_General.escribirFicheroLog(AppGlobals.MessageTexts.GetString(741581121) & ex.TargetSite.Name & AppGlobals.LabelTexts.GetString(741581142) & ex.ToString())
            End Try
        End Sub

    End Class
End Namespace
