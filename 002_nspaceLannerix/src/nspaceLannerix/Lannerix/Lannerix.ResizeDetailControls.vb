' Sizes the form's detail and delivery rows to the window width, removes promotion delivery lines
' when the check box is cleared, opens the catalog editor dialog for the selected element or
' group, and lets the finishes panel be dragged. The fields gg_ldGrupos and gg_ldElementos hold
' the current selection: ResizeDetailControls reassigns them while walking controls but puts them
' back, and OpenCatalogEditor reads them to pick a dialog, trying the element first. The drag
' handlers share _dragging, _dragStarted and the start coordinates, so a mouse down must come
' before moves have any effect. Errors in the larger methods are written with escribirFicheroLog
' rather than raised.
Imports System.Data.OleDb
Imports nspaceLannerix.AppGlobals
Imports DataLayer

Namespace nspaceLannerix.Lannerix
    Partial Public Class Lannerix
        Inherits System.Windows.Forms.Form


        ''' <summary>
        ''' Widens detail and delivery rows from the current form width: top-level rows get Me.Width
        ''' - 110 and lines nested in a group get 84 less than the group. tipoResize picks the
        ''' scope, where CadenaResize covers all three layouts and CadenaResizeEntrada only the
        ''' delivery rows in MainLayout; any other value changes nothing.
        ''' </summary>
        Private Sub ResizeDetailControls(ByVal tipoResize As String)
            Dim cabeceraEntrega As LineaCabeceraEntregaCuenta
            Dim lineaEntrega As LineaEntregaCuenta
            ' Kept so the Finally block can restore the selection whatever the loops below assign.
            Dim seleccionGrupos As Object = gg_ldGrupos
            Dim seleccionElementos As Object = gg_ldElementos

            Try

                If tipoResize = CadenaResize Then
                    For i As Integer = 0 To HoverLayout.Controls.Count - 1
                        Select Case HoverLayout.Controls(i).GetType().Name
                            Case NombreControlCab
                                ' The gg_ld* fields are also read by OpenCatalogEditor; the
                                ' assignments in these loops move them, but the group and element
                                ' selections are restored when the resize ends.
                                gg_ldCabecera = HoverLayout.Controls(i)
                                ' With a form 900 wide, each matched row becomes 790 wide.
                                gg_ldCabecera.Width = Me.Width - 110
                        End Select
                    Next
                    For i As Integer = 0 To LayoutGrid.Controls.Count - 1
                        Select Case LayoutGrid.Controls(i).GetType().Name
                            Case NombreControlGrupo
                                gg_ldGrupos = LayoutGrid.Controls(i)
                                gg_ldGrupos.Width = Me.Width - 110
                                Dim gr_elo As LineaDetalleElementosGrupos
                                ' Each child is cast to LineaDetalleElementosGrupos, so the
                                ' group's inner panel is expected to hold only that type;
                                ' continuing the 900 example, each becomes 706 wide.
                                For iElo As Integer = 0 To gg_ldGrupos.GetTableLayoutPanel2.Controls.Count - 1
                                    gr_elo = gg_ldGrupos.GetTableLayoutPanel2.Controls(iElo)
                                    gr_elo.Width = gg_ldGrupos.Width - 84
                                Next
                            Case NombreControlElemento
                                gg_ldElementos = LayoutGrid.Controls(i)
                                gg_ldElementos.Width = Me.Width - 110
                            Case NombreControlCompo
                                gg_ldCompo = LayoutGrid.Controls(i)
                                gg_ldCompo.Width = Me.Width - 110
                                Dim gr_elo As LineaDetalleElementos
                                ' A composition can hold both elements and groups, so each child
                                ' is matched by type name before it is cast and sized.
                                For iElo As Integer = 0 To gg_ldCompo.TableLayoutPanel22.Controls.Count - 1
                                    Select Case gg_ldCompo.TableLayoutPanel22.Controls(iElo).GetType().Name
                                        Case NombreControlElemento
                                            gr_elo = gg_ldCompo.TableLayoutPanel22.Controls(iElo)
                                            ' Elements inside a composition take the composition's
                                            ' full width, with no 110 or 84 margin.
                                            gr_elo.Width = gg_ldCompo.Width
                                        Case NombreControlGrupo
                                            gg_ldGrupos = gg_ldCompo.TableLayoutPanel22.Controls(iElo)
                                            gg_ldGrupos.Width = Me.Width - 110
                                            For iEloGrupo As Integer = 0 To gg_ldGrupos.GetTableLayoutPanel2.Controls.Count - 1
                                                Dim gr_elo_grupo As LineaDetalleElementosGrupos
                                                gr_elo_grupo = gg_ldGrupos.GetTableLayoutPanel2.Controls(iEloGrupo)
                                                gr_elo_grupo.Width = gg_ldGrupos.Width - 84
                                            Next
                                    End Select

                                Next
                        End Select

                    Next
                    ' Delivery header and lines get the same width as the detail rows, so both
                    ' areas line up after a resize.
                    For i As Integer = 0 To MainLayout.Controls.Count - 1
                        Select Case MainLayout.Controls(i).GetType().Name
                            Case NombreControlCabEnt
                                cabeceraEntrega = MainLayout.Controls(i)
                                cabeceraEntrega.Width = Me.Width - 110
                            Case NombreControlLineaEnt
                                lineaEntrega = MainLayout.Controls(i)
                                lineaEntrega.Width = Me.Width - 110
                        End Select
                    Next
                ElseIf tipoResize = CadenaResizeEntrada Then
                    ' Only the delivery area is sized here; HoverLayout and LayoutGrid keep their
                    ' widths.
                    For i As Integer = 0 To MainLayout.Controls.Count - 1
                        Select Case MainLayout.Controls(i).GetType().Name
                            Case NombreControlCabEnt
                                cabeceraEntrega = MainLayout.Controls(i)
                                cabeceraEntrega.Width = Me.Width - 110
                            Case NombreControlLineaEnt
                                lineaEntrega = MainLayout.Controls(i)
                                lineaEntrega.Width = Me.Width - 110
                        End Select
                    Next
                End If
            Catch ex As Exception
                ' The log entry names the failing method; the Finally block below still restores
                ' the selection.
                escribirFicheroLog(CadenaBuscarControResize + ex.TargetSite.Name + CadenaPuntoDosPuntos + ex.ToString)
            Finally
                gg_ldGrupos = seleccionGrupos
                gg_ldElementos = seleccionElementos
            End Try
        End Sub

        ''' <summary>
        ''' Checking enables the status panel; unchecking disables it and also removes every
        ''' promotion delivery line.
        ''' </summary>
        Private Sub OnCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If EnableCheck.Checked Then
                StatusPanel.Enabled = True
            Else
                StatusPanel.Enabled = False
                RemovePromotionRows()
            End If
        End Sub

        ''' <summary>
        ''' Walks MainLayout by index, deleting each delivery line whose g_id_promocion is set, then
        ''' removes the delivery header if it is the only control left and disables the reset
        ''' button.
        ''' </summary>
        Private Sub RemovePromotionRows()
            Dim nombresBorrados As New ArrayList
            Dim cabeceraEntrega As LineaCabeceraEntregaCuenta
            Dim lineaEntrega As LineaEntregaCuenta

            Try
                Dim i As Integer = 0
                Dim ultimo As Integer = MainLayout.Controls.Count - 1
                ' The upper bound is re-read after each pass because removals shrink the
                ' collection while the loop runs.
                While ultimo >= i
                    If MainLayout.Controls(i).GetType().Name = NombreControlLineaEnt Then
                        lineaEntrega = MainLayout.Controls(i)
                        ' The promotion id is used here as a condition, so a line counts as a
                        ' promotion when its id converts to True.
                        If lineaEntrega.g_id_promocion Then
                            nombresBorrados.Add(lineaEntrega.Name)
                            ' Clears the marked-row id when the marked line is the one being
                            ' deleted.
                            If MarkedLineId = lineaEntrega.Name Then
                                g_idFilaMarcada = 0
                            End If
                            ' The line is deleted and its preference record, keyed by the
                            ' promotions prefix plus the promotion id, is cleared before the
                            ' control leaves the layout.
                            DeleteEntryLine(lineaEntrega)
                            borrarRegistroTablaPreferencias(tipoRegistros.promocionesPanelTotales & lineaEntrega.g_id_promocion)
                            MainLayout.Controls.RemoveByKey(lineaEntrega.Name)
                            ' Removal shifts the next control into this index, so stepping back
                            ' makes the increment below check the same slot again.
                            i -= 1
                        End If
                    End If
                    ultimo = MainLayout.Controls.Count - 1
                    i += 1
                End While
                ' Example: header plus two promotion lines gives 3 controls; both lines are
                ' removed at index 1, the count drops to 1, ultimo becomes 0 and the header at
                ' index 0 is removed too. With an empty layout ultimo stays -1 and nothing
                ' happens.
                If ultimo = 0 Then
                    cabeceraEntrega = MainLayout.Controls(0)
                    MainLayout.Controls.RemoveByKey(cabeceraEntrega.Name)
                    BrowseButton.Enabled = False
                End If
                ' Reached only when no exception was raised above.
                ResetButton.Enabled = False
            Catch ex As Exception
                escribirFicheroLog(CadenaQuitarPromocion + ex.TargetSite.Name + CadenaPuntoDosPuntos + ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Opens the element or group catalog dialog for the current selection, filling it from the
        ''' selected control's properties and data read from the database. It returns without a
        ''' dialog when there are no detail lines or when any control row for the budget has a blank
        ''' manufacturer code.
        ''' </summary>
        Private Sub OpenCatalogEditor(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim da As OleDbDataAdapter
            Dim bloquear As Boolean = False

            Try

                If gg_dsLineasDetalle.Tables(TablaLineaDetalle).Rows.Count = 0 Then
                    Exit Sub
                End If

                Dim dsControles As New DataSet
                da = New OleDbDataAdapter(ObtenerControles & g_id_presupuesto, gg_cnLanneRix)
                da.Fill(dsControles, NombreControles)
                Dim fila As DataRow
                For Each fila In dsControles.Tables(NombreTablaControles).Rows
                    If fila(CampoCodigoFabricante).ToString().Trim().Length = 0 Then
                        Exit Sub
                    End If
                Next

                ' Adding is blocked when the budget already has an order or another user holds a
                ' lock on it.
                If (g_presupuestoConPedido = True Or gg_usuario_bloqueo.Trim.Length > 0) Then
                    bloquear = True
                End If

                ' The finishes panel is hidden and emptied before either dialog opens, as
                ' HidePanel2 also does.
                AllFinishesPanel.Visible = False
                FinishesPanel.Controls.Clear()
                ' An element selection wins; the group branch runs only when no element is
                ' selected.
                If (gg_ldElementos IsNot Nothing) Then
                    Dim frmElemento As frmElementoGrupoCatalogo
                    frmElemento = New frmElementoGrupoCatalogo
                    frmElemento.Owner = Me
                    frmElemento.g_id_Presupuesto = g_id_presupuesto
                    frmElemento.g_id_Elemento = gg_ldElementos.id
                    frmElemento.g_fabricante_catalogo = gg_ldElementos.codigo_fabricante & Separador & gg_ldElementos.codigo_catalogo
                    frmElemento.g_codigo_fabricante = gg_ldElementos.codigo_fabricante
                    frmElemento.g_codigo_catalogo = gg_ldElementos.codigo_catalogo
                    frmElemento.g_ref = gg_ldElementos.ref
                    frmElemento.g_tipo = gg_ldElementos.tipo
                    frmElemento.g_res = gg_ldElementos.res
                    frmElemento.g_alto = gg_ldElementos.alto
                    frmElemento.g_largo = gg_ldElementos.largo
                    frmElemento.g_fondo = gg_ldElementos.fondo
                    frmElemento.g_origalto = gg_ldElementos.origalto
                    frmElemento.g_origlargo = gg_ldElementos.origlargo
                    frmElemento.g_origfondo = gg_ldElementos.origfondo
                    frmElemento.g_sim_x = gg_ldElementos.sim_x
                    frmElemento.g_sim_z = gg_ldElementos.sim_z
                    frmElemento.g_style = gg_ldElementos.style.Trim()
                    ' Option "0" marks the element dialog; the group dialog below gets "1".
                    frmElemento.g_opcion = CStr(0)
                    frmElemento.g_control = gg_ldElementos
                    frmElemento.g_cortes = gg_ldElementos.cortes
                    frmElemento.g_posiciones = gg_ldElementos.posiciones
                    If bloquear = True Then
                        frmElemento.g_bloquear_añadir = True
                    Else
                        frmElemento.g_bloquear_añadir = False
                    End If
                    frmElemento.ShowDialog()
                Else
                    If (gg_ldGrupos IsNot Nothing) Then
                        Dim array_CodigosElementos As New ArrayList

                        Dim ds_vari As New DataSet()
                        da = New OleDbDataAdapter("Select * from VariablesCompos where refcompo=? and idUso=" & g_id_presupuesto & " and tipoCompo=" & TipoGrupo & " and idCompoPresupuesto=" & g_id_presupuesto, gg_cnLanneRix)
                        ' A missing group reference is sent as an empty string, so the query
                        ' matches on that value instead of on a null.
                        da.SelectCommand.Parameters.AddWithValue("@refcompo", If(gg_ldGrupos.ref, String.Empty))
                        da.Fill(ds_vari, "variables")
                        ' Builds the style list handed to the group dialog, adding each row's
                        ' style once per whole multiple. Example: selectorincremento 6 with a
                        ' group quantity of 2 adds the style three times.
                        For Each row_vari_gn As DataRow In ds_vari.Tables("Variables").Rows
                            If (row_vari_gn("res") IsNot DBNull.Value AndAlso row_vari_gn("style") IsNot DBNull.Value) Then
                                If IsNumeric(row_vari_gn("res")) AndAlso IsNumeric(row_vari_gn("selectorincremento")) Then
                                    ' The ratio is an integer division that drops the remainder:
                                    ' 6 / 4 gives 1, 7 / 2 gives 3. A quantity
                                    ' of 0 or non-numeric text throws, so the error is logged and
                                    ' no editor opens.
                                    Dim resultado_grupo As Integer = CInt(row_vari_gn("selectorincremento")) \ CInt(gg_ldGrupos.GetLineaCantidadTextBox.Text)
                                    For i As Integer = 0 To resultado_grupo - 1

                                        ' The style is added only when both the manufacturer and
                                        ' catalog codes are present.
                                        If row_vari_gn("codigoFabricante") IsNot DBNull.Value AndAlso row_vari_gn("codigoCatalogo") IsNot DBNull.Value Then

                                            array_CodigosElementos.Add(row_vari_gn("style"))

                                        End If
                                    Next
                                End If

                            End If
                        Next

                        ' The scalar query needs an open connection, unlike the adapter fills
                        ' above, which open it themselves when needed.
                        If gg_cnLanneRix.State = ConnectionState.Closed Then
                            gg_cnLanneRix.Open()
                        End If

                        Dim cmd As OleDbCommand = gg_cnLanneRix.CreateCommand
                        cmd.CommandText = "Select posiciones from Grupos_ElementosGrupos where id = ?"
                        cmd.Parameters.AddWithValue("@id", CInt(gg_ldGrupos.id))

                        Dim posicionesValor As Object = cmd.ExecuteScalar
                        ' A database null becomes Nothing, so the dialog gets no positions instead
                        ' of DBNull.
                        Dim posiciones_gn As String = If(IsDBNull(posicionesValor), Nothing, posicionesValor)

                        Dim frmGrupo As frmElementoGrupoCatalogo
                        frmGrupo = New frmElementoGrupoCatalogo
                        frmGrupo.Owner = Me
                        frmGrupo.g_id_Presupuesto = g_id_presupuesto
                        frmGrupo.g_id_grupo = gg_ldGrupos.id
                        frmGrupo.g_fabricante_catalogo = gg_ldGrupos.codigo_fabricante & CadenaFabricaCatalogo & gg_ldGrupos.codigo_catalogo
                        frmGrupo.g_codigo_fabricante = gg_ldGrupos.codigo_fabricante
                        frmGrupo.g_codigo_catalogo = gg_ldGrupos.codigo_catalogo
                        frmGrupo.g_ref = gg_ldGrupos.ref
                        frmGrupo.g_tipo = gg_ldGrupos.tipo
                        frmGrupo.g_res = gg_ldGrupos.res
                        frmGrupo.g_alto = gg_ldGrupos.alto
                        frmGrupo.g_largo = gg_ldGrupos.largo
                        frmGrupo.g_fondo = gg_ldGrupos.fondo
                        frmGrupo.g_origalto = gg_ldGrupos.origalto
                        frmGrupo.g_origlargo = gg_ldGrupos.origlargo
                        frmGrupo.g_origfondo = gg_ldGrupos.origfondo
                        frmGrupo.g_sim_x = gg_ldGrupos.sim_x
                        frmGrupo.g_sim_z = gg_ldGrupos.sim_z
                        ' Unlike the element dialog, the group dialog receives the list of styles
                        ' built above instead of one trimmed style.
                        frmGrupo.g_style = array_CodigosElementos
                        frmGrupo.g_opcion = CStr(1)
                        frmGrupo.g_control = gg_ldGrupos
                        frmGrupo.g_cortes = gg_ldGrupos.cortes
                        If bloquear = True Then
                            frmGrupo.g_bloquear_añadir = True
                        Else
                            frmGrupo.g_bloquear_añadir = False
                        End If

                        frmGrupo.g_posiciones = posiciones_gn

                        frmGrupo.ShowDialog()
                    End If
                End If

            Catch ex As Exception
                ' Any failure, including the division above, is logged, and no dialog is shown if
                ' it happens before ShowDialog.
                escribirFicheroLog(CadenaMenuVariables + ex.TargetSite.Name & CadenaPuntoDosPuntos + ex.ToString)
            End Try


        End Sub

        Private Sub HidePanel2(ByVal sender As Object, ByVal e As System.EventArgs)

            AllFinishesPanel.Visible = False
            FinishesPanel.Controls.Clear()
        End Sub

        ''' <summary>
        ''' Only arms the drag; the start point is taken on the first move.
        ''' </summary>
        Private Sub OnDragMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            _dragging = True
        End Sub

        ''' <summary>
        ''' Clearing both flags makes the next drag record a fresh start point.
        ''' </summary>
        Private Sub OnDragMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            _dragging = False
            _dragStarted = False
        End Sub

        ''' <summary>
        ''' The start point stays fixed for the whole drag, so each move shifts the panel by the
        ''' cursor's distance from it in the sender's coordinates.
        ''' </summary>
        Private Sub OnDragMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            If (_dragging = True) Then
                If (_dragStarted = False) Then
                    _dragStarted = True
                    _dragStartX = e.X
                    _dragStartY = e.Y

                End If

                ' Example: a start of (10, 5) and a move to (14, 5) moves the panel 4 pixels
                ' right.
                AllFinishesPanel.Location = New Point(AllFinishesPanel.Location.X + e.X - _dragStartX, AllFinishesPanel.Location.Y + e.Y - _dragStartY)
            End If
        End Sub

    End Class
End Namespace
