' Handles a click on a finish tile in the grid of finish options: it finds the clicked tile,
' records it in the top strip as the chosen finish for its part, and then reprices. Grid tiles and
' strip entries are linked by a shared "row|column" naming scheme. If the secondary tree has
' nodes, the chosen finishes are stored in the Acabados tags of the selected node and its
' children. Node prices are then recomputed through DL_General.obtenerPrecio and summed by
' SumNodeValues into _accumulatedTotal. If the tree is empty, one price is computed for the
' current entity instead. SumNodeValues relies on its caller zeroing _accumulatedTotal first.
Imports DataLayer
Imports System.Data.OleDb

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

#Region "Capturas, Declaracion de Variables y Subrutinas"

#End Region


#Region "   Mantenimiento Acabados Seleccionados Menú derecho"

    ''' <summary>
    ''' Accepts the tile itself or its PictureBox or Label child as sender; any other sender is
    ''' treated as the tile. Every failure is caught and written to the log file, so a bad name or a
    ''' missing control silently stops the repricing.
    ''' </summary>
    Private Sub PanelClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim strBuscar As String = "0"
        Dim elementos() As String = Nothing
        Dim codigo As String = "0"
        Dim idEntidad As String = ""
        Dim resumen As String = ""
        Dim descripcion As String = "0"
        Dim tipo As String = ""
        Dim precioTotal As String = ""
        Dim referencia As String = ""
        Dim idNodo As String = "1"
        Dim resumenNodo As String = "1"
        Dim precioNodo As String = ""
        Dim codigosObs As ArrayList = Nothing
        Dim catalogo As String = ""
        Dim bEstaRustico3 As Boolean = False
        Dim cmdSql As OleDbCommand
        Dim tipoControl As String
        Dim selControl As PanelAcabadosSimple
        Dim scrollElemento As PanelAcabadoSelSimple
        Dim acabados As ArrayList

        Try
            ' cmdSql, created on the catalog connection, is the command passed to every
            ' obtenerPrecio call below.
            cmdSql = SharedState.gg_cnCatalogo.CreateCommand()

            tipoControl = sender.GetType().Name

            If tipoControl = "PictureBox" Then
                selControl = CType(sender, PictureBox).Parent

            ElseIf tipoControl = "Label" Then
                selControl = CType(sender, Label).Parent
            Else
                selControl = sender
            End If

            ' The clicked tile is highlighted before the "already selected" and "cancelled" exits
            ' below, so it stays highlighted even when nothing else changes.
            selControl.BackColor = Color.DarkGray
            selControl.BorderStyle = BorderStyle.FixedSingle
            selControl.Refresh()

            strBuscar = selControl.Name
            ' Tile names have the form "row|column". elementos(0) is the row, which is also the
            ' name of that row's entry in TopFlowPanel, and elementos(1) is the column; clicking
            ' tile "3|2" looks up strip entry "3".
            elementos = strBuscar.Split("|")

            'Inicializar Datos Acabado
            scrollElemento = Me.TopFlowPanel.Controls(elementos(0))
            acabados = New ArrayList
            If Not scrollElemento Is Nothing Then
                ' The strip entry keeps the column in its Tag, so entry "3" with Tag "2" matches
                ' tile "3|2". Clicking the finish that is already chosen therefore does nothing
                ' more.
                If scrollElemento.Name & "|" & scrollElemento.Tag = strBuscar Then
                    Exit Sub
                End If

                Dim posicionAnterior As Integer = scrollElemento.Tag

                scrollElemento.GetPictureBox1.Image = selControl.GetPictureBox1.Image
                scrollElemento.GetParteLabel.Text = Me.GridLayoutPanel.Controls(elementos(0) & "|lb").Text
                scrollElemento.GetAcabadoLabel.Text = selControl.GetTextoAcabadoLabel.Text

                scrollElemento.posicion = selControl.posicion

                ' At this point the entry's Name and Tag still hold the previous row and column.
                ' They locate the previously chosen tile, which gets its LightGray, borderless
                ' look back before the entry is pointed at the new tile.
                Dim fd As Integer = scrollElemento.Name
                Dim ft As Integer = scrollElemento.Tag

                CType(Me.GridLayoutPanel.Controls(fd & "|" & ft), PanelAcabadosSimple).BackColor = Color.LightGray
                CType(Me.GridLayoutPanel.Controls(fd & "|" & ft), PanelAcabadosSimple).BorderStyle = BorderStyle.None
                CType(Me.GridLayoutPanel.Controls(fd & "|" & ft), PanelAcabadosSimple).Refresh()

                scrollElemento.Name = elementos(0)
                scrollElemento.Tag = elementos(1)
                scrollElemento.ide = selControl.ide

            Else
                ' When this row has no strip entry yet, the user is asked to confirm. Answering no
                ' leaves the tile highlighted but adds no entry and skips repricing.
                If DL_General.Msg("No hay elementos, ¿desea quitar el acabado para todos las piezas?", "Acabado", _
                                      DL_General.botones.YesNo, DL_General.iconos.AñadirAlPre, DL_General.tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.no Then
                    Exit Sub
                End If


                Me.GridLayoutPanel.Visible = True
                Me.TopFlowPanel.Visible = True
                scrollElemento = New PanelAcabadoSelSimple


                scrollElemento.GetPictureBox1.Image = selControl.GetPictureBox1.Image
                ' A new entry takes its part caption from the grid control named row plus
                ' "|lbRef", whereas an existing entry is updated from the control named row plus
                ' "|lb".
                scrollElemento.GetParteLabel.Text = Me.GridLayoutPanel.Controls(elementos(0) & "|lbRef").Text
                scrollElemento.GetAcabadoLabel.Text = selControl.GetTextoAcabadoLabel.Text

                scrollElemento.posicion = selControl.posicion
                scrollElemento.Name = elementos(0)
                scrollElemento.Tag = elementos(1)
                scrollElemento.ide = selControl.ide

                Me.TopFlowPanel.Controls.Add(scrollElemento)
            End If

            codigo = _currentEntity.Code
            idEntidad = _currentEntity.Id
            resumen = _currentEntity.SummaryText
            descripcion = _currentEntity.Description
            tipo = _currentEntity.Kind

            ' Three parallel views of the strip are built in control order. hash maps "row|column"
            ' to the tile's posicion, listhijah holds the same pair zero-based, and acabados holds
            ' "part caption|finish caption". For example, entry "3" with Tag "2" gives key "3|2"
            ' and list item "2|1". SortedList.Add throws on a repeated key, which would end the
            ' handler in the Catch.
            Dim hash As New SortedList()
            Dim listhijah As New ArrayList


            For Each c As Control In Me.TopFlowPanel.Controls
                Dim accId As String = CType(c, PanelAcabadoSelSimple).Name
                Dim accCs As String = CType(c, PanelAcabadoSelSimple).Tag
                Dim accPos As Integer = CType(c, PanelAcabadoSelSimple).posicion
                hash.Add(accId & "|" & accCs, accPos)
                listhijah.Add(CType(CInt(accId) - 1, String) & "|" & CType(CInt(accCs) - 1, String))
                acabados.Add(CType(c, PanelAcabadoSelSimple).GetParteLabel.Text & "|" & CType(c, PanelAcabadoSelSimple).GetAcabadoLabel.Text)
            Next

            'Comprobación con Panel de Importes
            If Me.SecondaryTree.Nodes.Count > 0 Then

                Dim esRustBus As Boolean = False
                bEstaRustico3 = _currentEntity.Cumulative

                ' The entity's esrustico flag in the elementos table decides, further down,
                ' whether the whole tree is repriced from its collected keys. If no row is
                ' returned, the flag stays False.
                SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                SharedState.CurrentCommand.CommandText = "select esrustico from elementos where codigo = " & idEntidad

                Dim o As Object = SharedState.CurrentCommand.ExecuteScalar()
                If Not o Is Nothing Then
                    esRustBus = o
                End If

                If Not Me.SecondaryTree.SelectedNode Is Nothing Then

                    ' When the selected node has children, the same finish map and list are stored
                    ' on that node and on each of its direct children.
                    If Me.SecondaryTree.SelectedNode.GetNodeCount(False) > 0 Then
                        DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).SelectedFinishes = hash
                        DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).Finishes = listhijah

                        For i As Integer = 0 To Me.SecondaryTree.SelectedNode.GetNodeCount(False) - 1

                            DirectCast(Me.SecondaryTree.SelectedNode.Nodes(i).Tag, Acabados).SelectedFinishes = hash

                            DirectCast(Me.SecondaryTree.SelectedNode.Nodes(i).Tag, Acabados).Finishes = listhijah

                            ' The price inputs are read from the selected node, not from child i,
                            ' and the resulting price is written to every child, so each pass
                            ' computes the same value. Repricing here happens only when the
                            ' current entity is flagged Cumulative.
                            referencia = DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).Reference
                            idNodo = DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).Id
                            resumenNodo = DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).Summary

                            If (bEstaRustico3) Then

                                Dim largoNodo As String = ""
                                Dim altoNodo As String = ""
                                Dim fondoNodo As String = ""

                                ' The node's dimensions are loaded through LoadLanneRixData and
                                ' passed to obtenerPrecio in largo, fondo, alto order.
                                LoadLanneRixData(CInt(idNodo), catalogo, largoNodo, altoNodo, fondoNodo)

                                precioNodo = DL_General.obtenerPrecio(CInt(idNodo), referencia, resumenNodo, "1", 2, listhijah, acabados, largoNodo, fondoNodo, altoNodo, cmdSql, Nothing, g_catalogoDLS, codigosObs)

                                For Each nodoHijo As TreeNode In Me.SecondaryTree.SelectedNode.Nodes
                                    DirectCast(nodoHijo.Tag, Acabados).Notes = precioNodo
                                Next

                                ' The tree total is restarted from zero, summed by SumNodeValues
                                ' and stored as the root node's Notes.
                                _accumulatedTotal = 0
                                SumNodeValues(Me.SecondaryTree.Nodes(0))

                                DirectCast(Me.SecondaryTree.Nodes(0).Tag, Acabados).Notes = _accumulatedTotal

                            End If

                        Next

                    ElseIf Me.SecondaryTree.Nodes.Count > 0 Then
                        ' A selected node without children is priced on its own, and its Title is
                        ' stored back as its Summary. Its material, size and color go into the
                        ' argument slots that the other calls fill with length, depth and height.
                        Dim nodo As TreeNode = Me.SecondaryTree.SelectedNode

                        DirectCast(nodo.Tag, Acabados).SelectedFinishes = hash
                        DirectCast(nodo.Tag, Acabados).Finishes = listhijah

                        referencia = DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).Reference
                        idNodo = DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).Id
                        resumenNodo = DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).Title

                        Dim materialNodo As String = DirectCast(nodo.Tag, Acabados).Material
                        Dim colorNodo As String = DirectCast(nodo.Tag, Acabados).Color
                        Dim tamanoNodo As String = DirectCast(nodo.Tag, Acabados).Size

                        precioNodo = DL_General.obtenerPrecio(CInt(idNodo), referencia, resumenNodo, "1", 2, listhijah, acabados, materialNodo, tamanoNodo, colorNodo, cmdSql, Nothing, g_catalogoDLS, codigosObs)
                        DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).Notes = precioNodo
                        DirectCast(Me.SecondaryTree.SelectedNode.Tag, Acabados).Summary = resumenNodo

                        _accumulatedTotal = 0
                        SumNodeValues(Me.SecondaryTree.Nodes(0))

                        DirectCast(Me.SecondaryTree.Nodes(0).Tag, Acabados).Notes = _accumulatedTotal

                    End If

                    ' For an esrustico entity the whole tree is priced again. The four lists are
                    ' replaced with empty ones before CollectTreeNodes walks from the root, and a
                    ' new price is computed only when _keyList ends up non-empty.
                    If esRustBus Then
                        _keyList = New ArrayList
                        _nodeLabels = New ArrayList
                        _groupRows = New ArrayList
                        _nodeExtras2 = New ArrayList

                        CollectTreeNodes(Me.SecondaryTree.Nodes(0))

                        If _keyList.Count > 0 Then
                            Dim listaPosiciones As New ArrayList

                            For Each clave As String In _keyList
                                ' A key may hold several space-separated "row|column" pairs, and
                                ' each pair is shifted to zero-based; "3|2 4|1" adds "2|1" and
                                ' "3|0". A non-numeric part makes CInt throw and ends the handler.
                                Dim partes() As String = clave.Trim.Split(" "c)
                                If partes.Length > 1 Then
                                    For Each parte As String In partes
                                        listaPosiciones.Add(CStr(CInt(parte.Split("|"c)(0)) - 1) & "|" & CStr(CInt(parte.Split("|"c)(1)) - 1))
                                    Next
                                Else
                                    listaPosiciones.Add(CStr(CInt(clave.Split("|"c)(0)) - 1) & "|" & CStr(CInt(clave.Split("|"c)(1)) - 1))
                                End If
                            Next

                            acabados = New ArrayList
                            Dim indiceGrupo As Integer = 0
                            ' Only rows with exactly two "|"-separated fields are used, taking the
                            ' second field plus the matching _nodeExtras2 entry. indiceGrupo is 0
                            ' for the first group and 1 for every later group, so only the first
                            ' two _nodeExtras2 entries are read.
                            For Each grupo As ArrayList In _groupRows
                                For Each fila As String In grupo
                                    Dim campos() As String = fila.Split("|"c)
                                    If campos.Length = 2 Then
                                        acabados.Add(campos(1) & "|" & _nodeExtras2(indiceGrupo))
                                    End If
                                Next
                                indiceGrupo = 1
                            Next

                            Dim materialRaiz As String = DirectCast(Me.SecondaryTree.Nodes(0).Tag, Acabados).Material
                            Dim colorRaiz As String = DirectCast(Me.SecondaryTree.Nodes(0).Tag, Acabados).Color
                            Dim tamanoRaiz As String = DirectCast(Me.SecondaryTree.Nodes(0).Tag, Acabados).Size

                            precioTotal = DL_General.obtenerPrecio(CInt(idEntidad), codigo, resumen, descripcion, CInt(tipo), listaPosiciones, acabados, materialRaiz, tamanoRaiz, colorRaiz, cmdSql, Nothing, g_catalogoDLS, codigosObs)

                            ' A zero price triggers a fresh sum of the tree into
                            ' _accumulatedTotal; otherwise the total keeps whatever the node
                            ' repricing above left in it.
                            If CDbl(precioTotal) = 0 Then
                                _accumulatedTotal = 0
                                SumNodeValues(Me.SecondaryTree.Nodes(0))
                            End If

                            ' For a Cumulative entity the amount is this price plus the tree sum;
                            ' otherwise it is the tree sum alone. For example, a price of 100 with
                            ' a sum of 40 gives 140 when Cumulative and 40 when not. With
                            ' gg_soloEnteros set, the amount passes through soloEnteros before it
                            ' is shown and stored.
                            If SharedState.gg_soloEnteros Then
                                If bEstaRustico3 Then
                                    precioTotal = CDbl(precioTotal) + _accumulatedTotal
                                Else
                                    precioTotal = _accumulatedTotal
                                End If
                                Me.TitleLabel.Text = DL_General.traducir("Importe") & ": " & DL_General.soloEnteros(precioTotal)
                                Me.FilterTextBox.Text = DL_General.soloEnteros(precioTotal)
                                _currentEntity.Summary = DL_General.soloEnteros(precioTotal)
                            Else
                                If bEstaRustico3 Then
                                    precioTotal = CDbl(precioTotal) + _accumulatedTotal
                                Else
                                    precioTotal = _accumulatedTotal
                                End If
                                Me.TitleLabel.Text = DL_General.traducir("Importe") & ": " & precioTotal
                                Me.FilterTextBox.Text = precioTotal
                                _currentEntity.Summary = precioTotal
                            End If

                            ' The root's Notes ends up holding the final amount, replacing the sum
                            ' stored there earlier.
                            DirectCast(Me.SecondaryTree.Nodes(0).Tag, Acabados).Notes = precioTotal
                        End If
                    Else
                        ' Without the esrustico flag, the entity's Summary simply takes the tree
                        ' sum.
                        _currentEntity.Summary = _accumulatedTotal
                    End If

                End If

            Else

                ' With an empty tree, one price is computed for the entity. Its dimensions come
                ' from the detail line g_control, with decimal separators converted, when one is
                ' set, and from LoadLanneRixData otherwise.
                If Not g_control Is Nothing Then
                    Dim alto As String = DL_General.cambioSeparadorDec(CType(g_control, LineaDetalleElementos).alto)
                    Dim largo As String = DL_General.cambioSeparadorDec(CType(g_control, LineaDetalleElementos).largo)
                    Dim fondo As String = DL_General.cambioSeparadorDec(CType(g_control, LineaDetalleElementos).fondo)

                    Me.Refresh()
                    precioTotal = DL_General.obtenerPrecio(CInt(idEntidad), codigo, resumen, descripcion, CInt(tipo), listhijah, acabados, largo, fondo, alto, cmdSql, Nothing, g_catalogoDLS, codigosObs)
                    Me.Refresh()

                    If SharedState.gg_soloEnteros Then
                        Me.TitleLabel.Text = DL_General.traducir("Importe") & ": " & DL_General.soloEnteros(precioTotal)
                        Me.FilterTextBox.Text = DL_General.soloEnteros(precioTotal)
                    Else
                        Me.TitleLabel.Text = DL_General.traducir("Importe") & ": " & precioTotal
                        Me.FilterTextBox.Text = precioTotal
                    End If
                Else
                    Dim largoEnt As String = ""
                    Dim altoEnt As String = ""
                    Dim fondoEnt As String = ""

                    LoadLanneRixData(CInt(idEntidad), catalogo, largoEnt, altoEnt, fondoEnt)

                    precioTotal = DL_General.obtenerPrecio(CInt(idEntidad), codigo, resumen, descripcion, CInt(tipo), listhijah, acabados, largoEnt, fondoEnt, altoEnt, cmdSql, Nothing, g_catalogoDLS, codigosObs)
                    ' Only this path copies the summary text into the entity's Catalog.
                    _currentEntity.Catalog = resumen

                    If SharedState.gg_soloEnteros Then
                        Me.TitleLabel.Text = DL_General.traducir("Importe") & ": " & DL_General.soloEnteros(precioTotal)
                        Me.FilterTextBox.Text = DL_General.soloEnteros(precioTotal)
                    Else
                        Me.TitleLabel.Text = DL_General.traducir("Importe") & ": " & precioTotal
                        Me.FilterTextBox.Text = precioTotal
                    End If
                End If

                ' Both empty-tree paths store the unrounded price in Summary, even when the labels
                ' show the soloEnteros form.
                _currentEntity.Summary = precioTotal
                Me.SubtitleLabel.Text = codigo & " - " & resumen

            End If

        Catch ex As Exception
            ' TargetSite names the method that threw, which may be a called method rather than
            ' this handler.
            DL_General.escribirFicheroLog("Exception en " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try

    End Sub

#End Region


#Region "Acumular Acabados"
    ''' <summary>
    ''' Adds numeric Notes values to _accumulatedTotal without resetting it, so callers zero it
    ''' first. Only two levels below oNode are visited. A direct child that has children adds its
    ''' own children's Notes but not its own, and a leaf child adds its own Notes. For example, leaf
    ''' A "10" plus B with children B1 "5" and B2 "x" adds 15. Each child that has children is also
    ''' passed to CollectTreeNodes. Any exception, including one from a Nothing oNode, is swallowed
    ''' and leaves the total as far as it got.
    ''' </summary>
    Private Sub SumNodeValues(Optional ByVal oNode As TreeNode = Nothing)

        Dim nodo As TreeNode
        Dim nodoh As TreeNode

        Try
            For Each nodo In oNode.Nodes
                If nodo.GetNodeCount(True) > 0 Then
                    CollectTreeNodes(nodo)
                    If Not nodo.Tag Is Nothing Then
                        For Each nodoh In nodo.Nodes
                            'controlar que valor sea numerico
                            If IsNumeric(DirectCast(nodoh.Tag, Acabados).Notes) Then
                                _accumulatedTotal += DirectCast(nodoh.Tag, Acabados).Notes
                            End If
                        Next
                    End If
                ElseIf Not nodo.Tag Is Nothing Then
                    If IsNumeric(DirectCast(nodo.Tag, Acabados).Notes) Then
                        _accumulatedTotal += DirectCast(nodo.Tag, Acabados).Notes
                    End If
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub
#End Region


End Class
End Namespace
