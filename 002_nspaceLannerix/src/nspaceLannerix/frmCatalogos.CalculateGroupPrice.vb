' Works out the price of a furniture group from the catalog database and builds the WinForms
' pieces that show its breakdown, dimensions and characteristics. CalculateGroupPrice asks
' obtenerPrecio for a price for the whole group. When that price is zero, or
' _accumulateGroupPrices is set, it also prices each piece list item and each pending panel, adds
' their totals and merges their characteristic lists. OnTabSelectedIndexChanged switches a group
' panel between the whole-entity view and the breakdown view. The first time the breakdown opens,
' it loads the part panels through AddPartPanels and then drives OnItemSelectionChanged, which
' fills the breakdown area and the image from CT_IMG. BuildPriceHeaderPanel and BuildInfoPanel
' each return a new TableLayoutPanel, or an empty one when they fail.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports DataLayer.DL_General

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

    ''' <summary>
    ''' Returns the result through precioGrupo rather than as a return value, and may point the
    ''' ByRef caracteristicas at a new list. Only the group-level obtenerPrecio call receives
    ''' detalle; the per-piece calls do not.
    ''' </summary>
    Private Sub CalculateGroupPrice(ByVal grupo As ucPanelInfoGrupo, ByRef precioGrupo As Double, ByRef caracteristicas As ArrayList, Optional ByVal detalle As ArrayList = Nothing)
        Dim precio As Double = 0
        Try
            'Primero de todo miramos si tiene un precio
            If g_catalogoDLS.Trim.Length > 0 Then
                ' Every obtenerPrecio call below reuses this one command on gg_cnCatalogo.
                Dim cmd As OleDbCommand = gg_cnCatalogo.CreateCommand
                Dim posiciones As ArrayList = New ArrayList
                Dim textos As ArrayList = New ArrayList

                Dim caracteristicasPieza As ArrayList 'm_pos_acb de cada acabado
                'Resto de elementos
                Dim ctrl As Control
                ' Every control in flPanelMueble is cast to PanelAcabadoSel. Any other control
                ' type throws, and the Catch then sets the price to 0. Each position key is
                ' "indice_posicion" and each text is "part;finish", so indice "3" with posicion
                ' "A" gives "3_A".
                For Each ctrl In grupo.flPanelMueble.Controls
                    Dim indice As String = CType(ctrl, PanelAcabadoSel).m_indice
                    Dim posicion As String = CType(ctrl, PanelAcabadoSel).m_posicion
                    Dim posicionOpcion As Integer = CType(ctrl, PanelAcabadoSel).m_posicion_opcion
                    posiciones.Add(indice & "_" & posicion)
                    textos.Add(CType(ctrl, PanelAcabadoSel).lblParte.Text & ";" & CType(ctrl, PanelAcabadoSel).lblAcabado.Text)
                Next
                ' Guarantees obtenerPrecio receives a non-null detalle list.
                If detalle Is Nothing Then detalle = New ArrayList
                ' The group-level lookup passes 3 where the per-piece lookups pass 2, and it fills
                ' caracteristicas directly.
                precio = obtenerPrecio(grupo.id_entidad, grupo.codigo, grupo.resumen, grupo.descripcion, 3, posiciones, textos, grupo.ancho, grupo.fondo, grupo.alto, cmd, caracteristicas, g_catalogoDLS, detalle)
                ' Pieces are priced when the group has no price of its own or when accumulation is
                ' on. With a group price of 100, accumulation on and pieces at 20 and 30, the
                ' result is 150. With a group price of 0 it is 50.
                If precio = 0 Or _accumulateGroupPrices = True Then
                    'Acabados grupo acabado
                    Dim contador As Integer = 0
                    ' These values live outside the piece loops. If an item's Tag holds no panels,
                    ' the previous item's entity, reference and dimensions are priced again.
                    Dim referencia As String = "ND"
                    Dim resumen As String = "" 'Res entidad padre despiece
                    Dim precioPieza As Double = 0
                    Dim totalPiezas As Double = 0
                    Dim ancho As String = "0"
                    Dim alto As String = ""
                    Dim fondo As String = "0"
                    Dim idEntidad As Integer
                    ' Each ListViewItem's Tag holds the PanelAcabadoSel panels of one piece. Every
                    ' panel adds a position and text, but the entity, reference, summary and
                    ' dimensions come from the last panel.
                    For Each item As ListViewItem In grupo.LstPiezas.Items
                        posiciones = New ArrayList
                        textos = New ArrayList
                        contador = 0
                        For Each pieza As PanelAcabadoSel In item.Tag
                            idEntidad = pieza.m_ide_enidad
                            referencia = pieza.m_ref
                            resumen = pieza.m_res_orig
                            Dim indice As String = pieza.m_indice
                            Dim posicion As String = pieza.m_posicion
                            posiciones.Add(indice & "_" & posicion)
                            textos.Add(pieza.lblParte.Text & ";" & pieza.lblAcabado.Text)
                            contador += 1

                            ancho = pieza.m_ancho
                            alto = pieza.m_alto
                            fondo = pieza.m_fondo
                        Next

                        caracteristicasPieza = New ArrayList
                        ' Prices the piece with description "AC" and a fresh characteristic list,
                        ' so the merge below only sees this piece's characteristics.
                        precioPieza = obtenerPrecio(idEntidad, referencia, resumen, "AC", 2, posiciones, textos, ancho, fondo, alto, cmd, caracteristicasPieza, g_catalogoDLS)
                        ' Copies the piece price and the last panel's summary and dimensions onto
                        ' every panel of the item, so the breakdown view shows the priced values.
                        For Each panelAcabado As PanelAcabadoSel In item.Tag
                            panelAcabado.m_res = resumen
                            panelAcabado.m_precio = precioPieza
                            panelAcabado.m_alto = alto
                            panelAcabado.m_ancho = ancho
                            panelAcabado.m_fondo = fondo
                        Next


                        'Entidades no compuestos
                        If precioPieza = 0 Then
                            'precio quitado por el filtro carecteristica
                            caracteristicasPieza = New ArrayList
                        End If
                        ' totalPiezas sums every piece price from both loops. A piece priced at 0
                        ' adds nothing and has its characteristics cleared just above.
                        totalPiezas += precioPieza
                        ' Characteristics are merged only when the group lookup found no price;
                        ' And evaluates both conditions. The lists are added element by element
                        ' over the shorter length, and the longer list's length is kept. Group
                        ' [1,2,3] with piece [4,5] gives [5,7,3]. Group [1] with piece [2,3] gives
                        ' [3,3].
                        If caracteristicasPieza.Count > 0 And precio = 0 Then
                            'Si las caracteristicas son mas amplias las cambio en el precio grupo
                            If caracteristicas.Count = 0 Then
                                ' An empty group list becomes a copy of the piece list, not a
                                ' reference to it.
                                caracteristicas = New ArrayList
                                For i As Integer = 0 To caracteristicasPieza.Count - 1
                                    caracteristicas.Add(caracteristicasPieza(i))
                                Next
                            ElseIf caracteristicas.Count > caracteristicasPieza.Count Then
                                For i As Integer = 0 To caracteristicasPieza.Count - 1
                                    caracteristicas(i) = CDbl(caracteristicas(i)) + CDbl(caracteristicasPieza(i))
                                Next
                            ElseIf caracteristicasPieza.Count > caracteristicas.Count Then
                                For i As Integer = 0 To caracteristicas.Count - 1
                                    caracteristicasPieza(i) = CDbl(caracteristicas(i)) + CDbl(caracteristicasPieza(i))
                                Next
                                ' When the piece list is longer, its elements already hold the
                                ' sums, and the ByRef parameter is pointed at a fresh copy of it.
                                caracteristicas = New ArrayList
                                For i As Integer = 0 To caracteristicasPieza.Count - 1
                                    caracteristicas.Add(caracteristicasPieza(i))
                                Next
                            ElseIf caracteristicas.Count = caracteristicasPieza.Count Then
                                For i As Integer = 0 To caracteristicasPieza.Count - 1
                                    caracteristicas(i) = CDbl(caracteristicas(i)) + CDbl(caracteristicasPieza(i))
                                Next
                            End If
                        End If
                    Next

                    'List View productos individuales del gurpo
                    For Each item As ListViewItem In PendingPanels
                        ' Pending panels are priced exactly like the piece list items above,
                        ' except that their description is "AC_COMPUESTO".
                        posiciones = New ArrayList
                        textos = New ArrayList
                        contador = 0
                        For Each pieza As PanelAcabadoSel In item.Tag
                            idEntidad = pieza.m_ide_enidad
                            referencia = pieza.m_ref
                            resumen = pieza.m_res_orig
                            Dim indice As String = pieza.m_indice
                            Dim posicion As String = pieza.m_posicion
                            posiciones.Add(indice & "_" & posicion)
                            textos.Add(pieza.lblParte.Text & ";" & pieza.lblAcabado.Text)
                            contador += 1

                            ancho = pieza.m_ancho
                            alto = pieza.m_alto
                            fondo = pieza.m_fondo
                        Next

                        caracteristicasPieza = New ArrayList
                        ' Same pricing call as for piece list items, with the description set to
                        ' "AC_COMPUESTO".
                        precioPieza = obtenerPrecio(idEntidad, referencia, resumen, "AC_COMPUESTO", 2, posiciones, textos, ancho, fondo, alto, cmd, caracteristicasPieza, g_catalogoDLS)
                        For Each panelAcabado As PanelAcabadoSel In item.Tag
                            panelAcabado.m_res = resumen
                            panelAcabado.m_precio = precioPieza
                            panelAcabado.m_alto = alto
                            panelAcabado.m_ancho = ancho
                            panelAcabado.m_fondo = fondo
                        Next


                        'Entidades no compuestos
                        If precioPieza = 0 Then
                            'precio quitado por el filtro carecteristica
                            caracteristicasPieza = New ArrayList
                        End If
                        totalPiezas += precioPieza
                        ' Uses the same merge rule as the piece list loop, so characteristics from
                        ' both sources add up in one list.
                        If caracteristicasPieza.Count > 0 And precio = 0 Then
                            'Si las caracteristicas son mas amplias las cambio en el precio grupo
                            If caracteristicas.Count = 0 Then
                                caracteristicas = New ArrayList
                                For i As Integer = 0 To caracteristicasPieza.Count - 1
                                    caracteristicas.Add(caracteristicasPieza(i))
                                Next
                            ElseIf caracteristicas.Count > caracteristicasPieza.Count Then
                                For i As Integer = 0 To caracteristicasPieza.Count - 1
                                    caracteristicas(i) = CDbl(caracteristicas(i)) + CDbl(caracteristicasPieza(i))
                                Next
                            ElseIf caracteristicasPieza.Count > caracteristicas.Count Then
                                For i As Integer = 0 To caracteristicas.Count - 1
                                    caracteristicasPieza(i) = CDbl(caracteristicas(i)) + CDbl(caracteristicasPieza(i))
                                Next
                                caracteristicas = New ArrayList
                                For i As Integer = 0 To caracteristicasPieza.Count - 1
                                    caracteristicas.Add(caracteristicasPieza(i))
                                Next
                            ElseIf caracteristicas.Count = caracteristicasPieza.Count Then
                                For i As Integer = 0 To caracteristicasPieza.Count - 1
                                    caracteristicas(i) = CDbl(caracteristicas(i)) + CDbl(caracteristicasPieza(i))
                                Next
                            End If
                        End If
                    Next

                    ' The pieces' total is added to whatever price the group lookup returned; zero
                    ' plus the pieces when the group had none.
                    precio = precio + totalPiezas
                End If
            End If
            ' precioGrupo is written only here and in the Catch, so callers never see a partial
            ' running total.
            precioGrupo = precio
        Catch ex As Exception
            ' On any error the price is forced to 0, but caracteristicas keeps whatever merging
            ' had already happened.
            escribirFicheroLog("obtenerPrecio:" & ex.TargetSite.Name & " : " & ex.ToString)
            precioGrupo = 0
        End Try
    End Sub

    ''' <summary>
    ''' Fills the breakdown area with the selected item's panels and shows the first panel's
    ''' reference, image and dimensions in the group header.
    ''' </summary>
    Private Sub OnItemSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim imagen As Bitmap = Nothing
            Dim cmd As OleDbCommand
            ' The group panel is reached four parents above the ListView, so this depends on the
            ' exact nesting of controls inside ucPanelInfoGrupo.
            Dim panelGrupo As ucPanelInfoGrupo = CType(CType(sender, Control).Parent.Parent.Parent.Parent, ucPanelInfoGrupo)
            ' SelectedIndexChanged also fires when the selection is cleared; with nothing selected
            ' there is nothing to show.
            If CType(sender, ListView).SelectedIndices.Count() = 0 Then Exit Sub
            If CType(sender, ListView).Items(CType(sender, ListView).SelectedIndices(0)) IsNot Nothing Then

                If ListPanel.Visible Then ListPanel.Visible = False
                ' Removes the previous item's panels before this item's panels are added.
                panelGrupo.flPanelDespiece.Controls.Clear()
                panelGrupo.flPanelDespiece.Refresh()
                Dim primero As Boolean = True
                ' Adding a panel to flPanelDespiece moves it there from any earlier parent, and
                ' the panels stay referenced by the item's Tag, so selecting the item again reuses
                ' the same objects.
                For Each panelAcabado As Object In CType(sender, ListView).Items(CType(sender, ListView).SelectedIndices(0)).Tag

                    ' Only the first panel of the item supplies the reference, image and
                    ' dimensions.
                    If primero = True Then
                        panelGrupo.LblRef.Text = CType(sender, ListView).Items(CType(sender, ListView).SelectedIndices(0)).Name

                        cmd = gg_cnCatalogo.CreateCommand
                        ' Looks up the image linked to the first panel's entity id, concatenated
                        ' into the SQL as an integer.
                        cmd.CommandText = "SELECT CT_IMG.i_0 " & _
                                "FROM CT_IMG INNER JOIN CR_ENT ON CT_IMG.id_img = CR_ENT.id_img WHERE CR_ENT.id_ent=" & CType(panelAcabado, PanelAcabadoSel).m_ide_enidad
                        Dim datos As Byte()
                        ' With no matching row, or a null image, the image is cleared. If
                        ' the data cannot be decompressed, the raw bytes are used as the image.
                        Dim resultado As Object = cmd.ExecuteScalar
                        If Not resultado Is Nothing AndAlso Not resultado Is DBNull.Value Then
                            datos = descomprimir(resultado)
                            If datos Is Nothing Then datos = resultado
                            Dim stream As New IO.MemoryStream(datos)
                            imagen = New Bitmap(stream)
                        End If

                        ' The old image is disposed only if it is neither the group's own entity
                        ' image, which tab 0 shows again, nor the new image.
                        Dim imagenAnterior As Image = panelGrupo.PboxImagen.Image
                        panelGrupo.PboxImagen.Image = imagen
                        If imagenAnterior IsNot Nothing AndAlso imagenAnterior IsNot panelGrupo.imagen_entidad AndAlso imagenAnterior IsNot imagen Then imagenAnterior.Dispose()

                        ' The header dimensions come from the values that CalculateGroupPrice
                        ' wrote back onto the panel.
                        panelGrupo.LblAlto.Text = CType(panelAcabado, PanelAcabadoSel).m_alto
                        panelGrupo.LblAncho.Text = CType(panelAcabado, PanelAcabadoSel).m_ancho
                        panelGrupo.LblFondo.Text = CType(panelAcabado, PanelAcabadoSel).m_fondo

                        primero = False
                    End If
                    panelGrupo.flPanelDespiece.Controls.Add(panelAcabado)

                Next
            End If
        Catch ex As Exception
            escribirFicheroLog("flPanelInfoGrupo_LstPiezas_SelectedIndexChanged:" & ex.TargetSite.Name & " : " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Tab 0 shows the entity itself, and tab 1 shows its breakdown into parts.
    ''' </summary>
    Private Sub OnTabSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The group panel is reached two parents above the TabControl.
            Dim panelGrupo As ucPanelInfoGrupo = CType(CType(sender, TabControl).Parent.Parent, ucPanelInfoGrupo)

            ' Returning to tab 0 restores the entity image and dimensions and empties the
            ' breakdown area.
            If panelGrupo.TabControlMuebleDespiece.SelectedIndex = 0 Then
                panelGrupo.PboxImagen.Image = panelGrupo.imagen_entidad
                panelGrupo.LblRef.Text = panelGrupo.codigo
                panelGrupo.LblAlto.Text = panelGrupo.alto
                panelGrupo.LblAncho.Text = panelGrupo.ancho
                panelGrupo.LblFondo.Text = panelGrupo.fondo

                panelGrupo.flPanelDespiece.Controls.Clear()
                panelGrupo.flPanelDespiece.Refresh()
            ElseIf panelGrupo.TabControlMuebleDespiece.SelectedIndex = 1 Then
                ' Part panels are built from tabla_despiece only once per group; despiece_cargado
                ' stops later tab switches from adding them again.
                If panelGrupo.despiece_cargado = False Then
                    For Each fila As DataRow In panelGrupo.tabla_despiece.Rows
                        AddPartPanels(fila, panelGrupo, False)
                    Next
                    panelGrupo.despiece_cargado = True
                End If
                ' The handler is detached while the first item is selected, so the selection does
                ' not trigger it. It is then called once directly, so the breakdown fills even
                ' when item 0 was already selected. An empty LstPiezas makes Items(0) throw, and
                ' that error is swallowed.
                RemoveHandler panelGrupo.LstPiezas.SelectedIndexChanged, AddressOf OnItemSelectionChanged
                panelGrupo.LstPiezas.Items(0).Selected = True
                AddHandler panelGrupo.LstPiezas.SelectedIndexChanged, AddressOf OnItemSelectionChanged
                OnItemSelectionChanged(panelGrupo.LstPiezas, New System.EventArgs)

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-row table with a translated "dimensiones" title in column 0 followed by value
    ''' labels.
    ''' </summary>
    Private Function BuildPriceHeaderPanel(ByVal valor As Double, ByVal valores As ArrayList) As TableLayoutPanel
        Try
            Dim lista As ArrayList = New ArrayList

            ' Collects the distinct positive values plus valor, sorted, to size the columns. A
            ' non-numeric element in valores throws, and the method then returns an empty panel.
            For Each v As Double In valores
                If v > 0 Then
                    If lista.Contains(v) = False Then
                        lista.Add(v)
                    End If
                End If
            Next
            If lista.Contains(valor) = False Then
                lista.Add(valor)
            End If
            lista.Sort()
            'Crear la tabla y añadir las cabeceras a la tabla
            Dim tabla As New TableLayoutPanel
            If lista.Count > 0 Then
                ' The column count comes from the collected list. With valores {80,0,120,80} and
                ' valor 100, the list is {80,100,120}, which gives 4 columns.
                tabla.ColumnCount = lista.Count + 1
            Else
                tabla.ColumnCount = 2
            End If

            tabla.AutoSize = True
            tabla.ColumnStyles.Add(New ColumnStyle())
            tabla.Margin = New System.Windows.Forms.Padding(0)
            tabla.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            tabla.RowCount = 1

            Dim titulo As New Label
            titulo.ForeColor = Color.Gray
            titulo.Text = traducir("dimensiones")
            titulo.TextAlign = ContentAlignment.MiddleRight
            titulo.Font = New Font("tahoma", 11, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            titulo.Width = 70

            tabla.Controls.Add(titulo, 0, 0)
            ' After sizing, the list is reset to valor alone, so only one value label is placed,
            ' in column 1.
            lista.Clear()
            lista.Add(valor)
            If lista.Count > 0 _
                Then
                For i As Integer = 0 To lista.Count - 1
                    Dim etiqueta As New Label
                    etiqueta.ForeColor = Color.Gray
                    ' The label matching valor gets the larger 14-point font.
                    If valor = lista.Item(i) Then
                        etiqueta.Font = New Font("tahoma", 14, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    Else
                        etiqueta.ForeColor = Color.Silver
                        etiqueta.Font = New Font("tahoma", 11, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    End If

                    etiqueta.TextAlign = ContentAlignment.MiddleRight
                    etiqueta.Name = "label" & i
                    etiqueta.Width = 60
                    ' The value text goes through cambioSeparadorDec before display.
                    etiqueta.Text = cambioSeparadorDec(CStr(lista.Item(i)))
                    tabla.Controls.Add(etiqueta, i + 1, 0)
                Next
            Else
                Dim etiquetaValor As New Label
                etiquetaValor.ForeColor = Color.Gray
                etiquetaValor.Font = New Font("tahoma", 14, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                etiquetaValor.TextAlign = ContentAlignment.MiddleRight
                etiquetaValor.Name = "label0"
                etiquetaValor.Width = 60
                etiquetaValor.Text = CStr(valor)
                tabla.Controls.Add(etiquetaValor, 1, 0)
            End If

            Return tabla
        Catch ex As Exception
            Return New TableLayoutPanel
        End Try
    End Function

    ''' <summary>
    ''' Builds a table of characteristics with a translated title in column 0. Each entry takes one
    ''' row, with its name in column 1 and its value in column 2. altura is written only when the
    ''' list is not empty: three entries give 18*3+30 = 84.
    ''' </summary>
    Private Function BuildInfoPanel(ByVal caracteristicas As ArrayList, ByRef altura As Integer) As TableLayoutPanel

        Try
            Dim tabla As New TableLayoutPanel
            If caracteristicas.Count > 0 Then
                tabla.RowCount = caracteristicas.Count + 1
                tabla.ColumnCount = 3
                altura = (18 * caracteristicas.Count) + 30
            Else
                ' An empty list gives an empty panel and leaves altura as the caller passed it.
                Return New TableLayoutPanel
            End If

            tabla.AutoSize = True
            tabla.ColumnStyles.Add(New ColumnStyle())
            tabla.Margin = New System.Windows.Forms.Padding(0)
            tabla.RowStyles.Add(New RowStyle(SizeType.Percent, 100))

            Dim titulo As New Label
            titulo.ForeColor = Color.Gray
            titulo.Text = traducir("ce-caracteristicas")
            titulo.TextAlign = ContentAlignment.TopLeft
            titulo.Font = New Font("tahoma", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            titulo.Width = 120
            titulo.Height = 18

            ' The title occupies row 0, and so does the first characteristic, because entry i goes
            ' to row i.
            tabla.Controls.Add(titulo, 0, 0)


            If caracteristicas.Count > 0 Then

                For i As Integer = 0 To caracteristicas.Count - 1
                    Dim etiquetaNombre As New Label
                    etiquetaNombre.ForeColor = Color.DimGray
                    etiquetaNombre.Font = New Font("tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    etiquetaNombre.TextAlign = ContentAlignment.TopLeft
                    etiquetaNombre.Name = "labelC" & i
                    etiquetaNombre.Width = 200
                    etiquetaNombre.Height = 18

                    Dim etiquetaValor As New Label
                    etiquetaValor.ForeColor = Color.DimGray
                    etiquetaValor.Font = New Font("tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    etiquetaValor.TextAlign = ContentAlignment.TopRight
                    etiquetaValor.Name = "labelCD" & i
                    etiquetaValor.Width = 20
                    etiquetaValor.Height = 18


                    ' Only entries with exactly one "=" are split into name and value. "Color=5"
                    ' shows "Color" and "5", and the value is also kept in Tag. In the name, "ː"
                    ' is shown as "-".
                    If CStr(caracteristicas(i)).Split(New Char() {"="c}).Length = 2 Then
                        etiquetaNombre.Text = CStr(caracteristicas(i)).Split(New Char() {"="c})(0).Replace("ː", "-")
                        etiquetaValor.Text = CStr(caracteristicas(i)).Split(New Char() {"="c})(1)
                        etiquetaValor.Tag = CStr(caracteristicas(i)).Split(New Char() {"="c})(1)

                        tabla.Controls.Add(etiquetaNombre, 1, i)
                        tabla.Controls.Add(etiquetaValor, 2, i)
                    Else
                        ' Entries without exactly one "=" are shown whole in the name column. The
                        ' two replacements together turn every "|" into "_" and leave "_" as it
                        ' was.
                        etiquetaNombre.Text = caracteristicas(i).ToString.Replace("_"c, "|") _
                           .Replace("|", "_")
                        tabla.Controls.Add(etiquetaNombre, 1, i)
                    End If

                Next
            End If
            Return tabla
        Catch ex As Exception
            ' Any failure yields an empty panel, so callers always get a control back.
            Return New TableLayoutPanel
        End Try
    End Function


End Class
End Namespace
