' Removes the checked detail lines from the order panel of this form, and adds two small handlers
' that pass control to the line-moving routines. DeleteCheckedLines asks for confirmation, then
' walks TableLayoutPanel1 by index. Each checked line of the three line types is passed to
' SaveOrderDetail before it is removed and disposed. Composition lines are also searched for
' checked inner lines, and their amount and height are then recalculated. Afterwards the form
' state is reset and LoadOrderDetails rebuilds the view from _orderId; _selectedLineKey and
' _childIndex are shared with the handlers at the end.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports DataLayer
Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits Form

    'ESTADOS-----------------------------------------------------

    Private Sub DeleteCheckedLines(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' Answering no leaves before any control is touched, so nothing is saved or removed.
            If DL_General.Msg("¿Está seguro de que quiere eliminar estos elementos?" & vbCrLf & vbCrLf &
                              "Esta operación no es reversible.", "Eliminar Grupo", DL_General.botones.YesNo, DL_General.iconos.Eliminar, DL_General.tipoMsg.msgGeneral, "btn_GrupoElim_Click", 0, True) = Mensaje.respuesta.no Then Exit Sub
            'controlamos el tipo de objeto, y no borramos los elementos de tipo Label
            Dim v_seleccionados As New ArrayList
            ' An index and a bound are used instead of For Each because controls are removed from
            ' TableLayoutPanel1 during the walk.
            Dim c As Integer = 0
            Dim fin As Integer = TableLayoutPanel1.Controls.Count

            ' The loop ends when c equals fin, and fin is re-read after every pass. With 3
            ' controls, removing index 1 sets c to 0, the bottom step makes it 1 again, fin
            ' becomes 2, and the control that moved into slot 1 is checked next.
            While c <> fin
                ' The type is matched by its name, so any control of another type in the panel is
                ' left as it is.
                Dim v_tipoObj As String = TableLayoutPanel1.Controls.Item(c).GetType.Name
                If v_tipoObj = "LineaDetalleGruposPedidos" Then

                    g_ldGruposPedidos = TableLayoutPanel1.Controls.Item(c)

                    If g_ldGruposPedidos.BorrarCheckBox.CheckState = CheckState.Checked Then
                        v_seleccionados.Add(g_ldGruposPedidos.Name)
                        ' If the removed line is the one named in _selectedLineKey, it is set to "0"
                        ' so it no longer names a control that is gone.
                        If _selectedLineKey = g_ldGruposPedidos.Name Then _selectedLineKey = CStr(0)
                        ' SaveOrderDetail receives the line while it is still in the panel and not
                        ' yet disposed.
                        SaveOrderDetail(g_ldGruposPedidos)
                        TableLayoutPanel1.Controls.RemoveByKey(g_ldGruposPedidos.Name)
                        g_ldGruposPedidos.Dispose()
                        ' RemoveByKey shifts the following controls down one slot, so c is stepped
                        ' back and the increment at the loop end revisits the same index.
                        c = c - 1
                    End If
                ElseIf v_tipoObj = "LineaDetalleElementosPedidos" Then

                    g_ldElementosPedidos = TableLayoutPanel1.Controls.Item(c)
                    If g_ldElementosPedidos.BorrarCheckBox.CheckState = CheckState.Checked Then
                        v_seleccionados.Add(g_ldElementosPedidos.Name)
                        If _selectedLineKey = g_ldElementosPedidos.Name Then _selectedLineKey = CStr(0)
                        SaveOrderDetail(g_ldElementosPedidos)
                        TableLayoutPanel1.Controls.RemoveByKey(g_ldElementosPedidos.Name)
                        g_ldElementosPedidos.Dispose()
                        c = c - 1
                    End If
                ElseIf v_tipoObj = "LineaDetalleComposicionPedidos" Then
                    g_ldCompoPedidos = TableLayoutPanel1.Controls.Item(c)

                    ' Composition lines expose their delete box as chkBorrar, unlike the other two
                    ' line types.
                    If g_ldCompoPedidos.chkBorrar.CheckState = CheckState.Checked Then
                        v_seleccionados.Add(g_ldCompoPedidos.Name)
                        If _selectedLineKey = g_ldCompoPedidos.Name Then _selectedLineKey = CStr(0)
                        SaveOrderDetail(g_ldCompoPedidos)
                        TableLayoutPanel1.Controls.RemoveByKey(g_ldCompoPedidos.Name)
                        g_ldCompoPedidos.Dispose()
                        c = c - 1
                    Else

                        ' v_hayCambios records whether any inner line was removed, so the height
                        ' below is recalculated only in that case.
                        Dim v_hayCambios As Boolean = False
                        For Each g_componente As Control In g_ldCompoPedidos.TableLayoutPanel2.Controls
                            Dim v_tipoObjinterno As String = g_componente.GetType.Name
                            If v_tipoObjinterno = "LineaDetalleElementosPedidos" Then

                                ' Inner lines are held in the shared AppGlobals.AppData fields
                                ' rather than in this form's own fields.
                                AppGlobals.AppData.gg_ldElementosPedidos = g_componente
                                If AppGlobals.AppData.gg_ldElementosPedidos.BorrarCheckBox.CheckState = CheckState.Checked Then
                                    v_seleccionados.Add(AppGlobals.AppData.gg_ldElementosPedidos.Name)
                                    If _selectedLineKey = AppGlobals.AppData.gg_ldElementosPedidos.Name Then _selectedLineKey = CStr(0)
                                    SaveOrderDetail(AppGlobals.AppData.gg_ldElementosPedidos)
                                    'INICIO MODIFICACION 20111105
                                    Dim ge_SumaImportes As Double = 0
                                    ' The composition amount is rebuilt from the dataset rather
                                    ' than by subtracting the removed line. It sums importe over
                                    ' rows of table 0 with tipo 'E', the same compo_dbf and a null
                                    ' borrado. Rows of 10 and 15 give 25, passed through
                                    ' soloEnteros.
                                    Dim ge_FilaEncontrada As DataRow
                                    Dim ge_tabladatos As DataRow()
                                    'Sumamos los importes de los elementos existentes
                                    ge_tabladatos = AppGlobals.AppData.gg_dsLineasDetalle.Tables(0).Select("tipo = 'E' and compo_dbf = " & g_ldCompoPedidos.compo_dbf & " AND borrado is null")
                                    For Each ge_FilaEncontrada In ge_tabladatos
                                        ge_SumaImportes += ge_FilaEncontrada.Item("importe")
                                    Next
                                    ' The same value goes to the importe property and to the
                                    ' displayed net amount so they agree.
                                    g_ldCompoPedidos.importe = DL_General.soloEnteros(ge_SumaImportes)
                                    g_ldCompoPedidos.txtLineaImporteNeto.Text = DL_General.soloEnteros(ge_SumaImportes)
                                    'FIN MODIFICACION 20111105
                                    g_ldCompoPedidos.TableLayoutPanel2.Controls.RemoveByKey(AppGlobals.AppData.gg_ldElementosPedidos.Name)
                                    AppGlobals.AppData.gg_ldElementosPedidos.Dispose()
                                    v_hayCambios = True
                                End If
                            ElseIf v_tipoObjinterno = "LineaDetalleGruposPedidos" Then

                                AppGlobals.AppData.gg_ldGruposPedidos = g_componente
                                If AppGlobals.AppData.gg_ldGruposPedidos.BorrarCheckBox.CheckState = CheckState.Checked Then
                                    v_seleccionados.Add(AppGlobals.AppData.gg_ldGruposPedidos.Name)
                                    If _selectedLineKey = AppGlobals.AppData.gg_ldGruposPedidos.Name Then _selectedLineKey = CStr(0)
                                    SaveOrderDetail(AppGlobals.AppData.gg_ldGruposPedidos)

                                    'INICIO MODIFICACION 20111105
                                    Dim ge_SumaImportes As Double = 0
                                    ' Here only rows with tipo 'G' are summed, so after a group is
                                    ' removed the composition amount is set from group rows alone.
                                    Dim ge_FilaEncontrada As DataRow
                                    Dim ge_tabladatos As DataRow()
                                    'Sumamos los importes de los grupos existentes
                                    ge_tabladatos = AppGlobals.AppData.gg_dsLineasDetalle.Tables(0).Select("tipo = 'G' and compo_dbf = " & g_ldCompoPedidos.compo_dbf & " AND borrado is null")
                                    For Each ge_FilaEncontrada In ge_tabladatos
                                        ge_SumaImportes += ge_FilaEncontrada.Item("importe")
                                    Next
                                    g_ldCompoPedidos.importe = DL_General.soloEnteros(ge_SumaImportes)
                                    g_ldCompoPedidos.txtLineaImporteNeto.Text = DL_General.soloEnteros(ge_SumaImportes)
                                    'FIN MODIFICACION 20111105

                                    g_ldCompoPedidos.TableLayoutPanel2.Controls.RemoveByKey(AppGlobals.AppData.gg_ldGruposPedidos.Name)
                                    AppGlobals.AppData.gg_ldGruposPedidos.Dispose()
                                    v_hayCambios = True
                                End If

                            End If
                        Next

                        ' A composition left with no inner lines is removed from the outer panel
                        ' as well, and c is stepped back as for a direct removal.
                        If g_ldCompoPedidos.TableLayoutPanel2.Controls.Count = 0 Then
                            TableLayoutPanel1.Controls.RemoveByKey(g_ldCompoPedidos.Name)
                            g_ldCompoPedidos.Dispose()
                            c = c - 1
                        Else
                            If v_hayCambios Then
                                ' The "abajo" tag on PictureBox1 selects the flat formula.
                                ' Otherwise each inner line's own expanded state is taken into
                                ' account.
                                If PictureBox1.Tag = "abajo" Then
                                    ' The height is rebuilt as 27 for the header plus 27 per
                                    ' remaining inner line, so 2 lines left give 81.
                                    g_ldCompoPedidos.Height = 27 + 27 * g_ldCompoPedidos.TableLayoutPanel2.Controls.Count
                                Else
                                    ' Each group tagged "arriba" adds 27 plus 27 per footer
                                    ' control, and any other group or element adds 27. One such
                                    ' group with 2 footer controls and one element give 81 + 27 =
                                    ' 108, so the height becomes 135.
                                    Dim v_nuevaDimension As Integer = 0
                                    For Each c_componente As Control In g_ldCompoPedidos.TableLayoutPanel2.Controls
                                        Dim tipoobjecto As String = c_componente.GetType.Name
                                        If tipoobjecto = "LineaDetalleGruposPedidos" Then
                                            If CType(c_componente, LineaDetalleGruposPedidos).ToggleImage.Tag = "arriba" Then
                                                v_nuevaDimension += 27 + (CType(c_componente, LineaDetalleGruposPedidos).FooterLayout.Controls.Count * 27)
                                            Else
                                                v_nuevaDimension += 27
                                            End If
                                        ElseIf tipoobjecto = "LineaDetalleElementosPedidos" Then
                                            v_nuevaDimension += 27
                                        End If
                                    Next
                                    g_ldCompoPedidos.Height = 27 + v_nuevaDimension
                                End If
                            End If
                        End If
                    End If

                End If
                ' Re-reading the count keeps the bound right after any removal made in this pass.
                fin = TableLayoutPanel1.Controls.Count
                c = c + 1
            End While

            'Si el panel no dispone de componentes tenemos que dejar en un estado limpio a la aplicación
            If fin = 0 Then
                ' With the panel empty, the up and down buttons are hidden and _childIndex is set
                ' to -1 so that HandleRowChanged will not move anything.
                BtnBajarLineaDetalle.Visible = False
                BtnSubirLineaDetalle.Visible = False
                _childIndex = -1
            End If
            ' The delete button is disabled after every completed run, even when nothing was
            ' checked.
            BtnBorrarSeleccionadas.Enabled = False

            TableLayoutPanel1.Refresh()

            ' The details are reloaded for _orderId, so the panel is rebuilt after the removals
            ' and recalculations above.
            LoadOrderDetails(_orderId, False)


        Catch ex As Exception
            ' Any exception is written to the log file with its target site and full text, and is
            ' not raised again.
            DL_General.escribirFicheroLog(" - ERROR - btn_GrupoElim_Click" & vbCrLf & vbCrLf & "Message:" & ex.TargetSite.Name & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub

    Private Sub HandleRowChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Only an index above 0 moves the item up, so the first child (0) and the cleared
            ' state (-1) are skipped.
            If _childIndex > 0 Then
                MoveItemUp()
            End If
        Catch ex As Exception
            DL_General.escribirFicheroLog(" - ERROR - chk_btnSeleccionado_CheckedChanged" & vbCrLf & vbCrLf & "Message:" & ex.TargetSite.Name & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The handler only guards on _selectedLineKey and delegates the move itself to MoveDetailLine.
    ''' Any error is logged.
    ''' </summary>
    Private Sub HandleSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' MoveDetailLine is skipped while _selectedLineKey holds "pnl_Centro".
            If _selectedLineKey <> "pnl_Centro" Then
                MoveDetailLine()
            End If
        Catch ex As Exception
            DL_General.escribirFicheroLog(" - ERROR - btn_fase_datos_Click" & vbCrLf & vbCrLf & "Message:" & ex.TargetSite.Name & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
