' Handles picking a factory sub-order from the list, deleting orders, and resizing the detail line
' controls. Picking an order stores its id in _orderId, loads its details and rebuilds the detail
' lines while Panel5 is hidden. The Delete-key handler and the delete-group handler run three
' DELETE commands in one transaction on the shared gg_cnLanneRix connection, then reload the list
' and pick an order again. Both handlers read their key from fields (_orderId, _budgetId) set
' elsewhere, so an order must be selected first. Resizing walks nested layout panels and sets each
' line's width from the form width.
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits Form


    ''' <summary>
    ''' Records the chosen id in _orderId, which the Delete-key handler later uses as its WHERE key.
    ''' Any failure in loading, copying or resizing is only written to the log file.
    ''' </summary>
    Private Sub OnOrderSelected(sender As Object, e As EventArgs)

        Try

            _orderId = CType(LstSubPedidosFabrica.SelectedValue, Integer)

            LoadOrderDetails(_orderId, False)

            ' Panel5 stays hidden while lines are copied and resized, so the intermediate layout
            ' is not drawn.
            Panel5.Visible = False

            CopyLinesToOrder(_orderId)

            ResizeDetailControls(Resources.constLinea)

            Panel5.Visible = True

        Catch ex As Exception
            DL_General.escribirFicheroLog(Resources.constNombreClase & ex.TargetSite.Name & Resources.constTratandoExcepcionControlada & ex.ToString)
        End Try

    End Sub


    Private Sub OnDeleteKeyDown(sender As Object, e As KeyEventArgs)
        ' Takes the list's display text before anything changes, so the warning and confirmation
        ' messages can name the record.
        Dim strAno As String = String.Empty
        Dim transaccion As OleDb.OleDbTransaction = Nothing

        Try
            If e.KeyCode = Keys.Delete Then

                strAno = LstSubPedidosFabrica.Text
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                ' The id is joined onto the query text. The scalar result decides whether deletion
                ' is allowed.
                CurrentCommand = New OleDb.OleDbCommand(Resources.constQuery & CType(_orderId, String), gg_cnLanneRix)
                Dim rsAnoBorrar As Object = CurrentCommand.ExecuteScalar

                ' The object result goes through late-bound Boolean conversion. A value that
                ' converts to True means dependent orders exist, so the user is told and nothing
                ' is deleted.
                If rsAnoBorrar Then
                    DL_General.Msg(Resources.const_El_ & strAno & Resources.const_tiene_pedidos, Resources.constOPERACION_INVALIDA, DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, Resources.Mensaje_Usuario, 0, True)
                    Return
                End If
                If DL_General.Msg(Resources.constConfirmarBorrarAno & strAno & "?", Resources.constCONFIRMAR_BORRAR, DL_General.botones.YesNo, DL_General.iconos.Pregunta, DL_General.tipoMsg.msgGeneral, Resources.Mensaje_Usuario, 0, True) = Mensaje.respuesta.si Then
                    ' Group, group-element and header rows are deleted under one transaction, so
                    ' the three deletes are committed together or rolled back together.
                    transaccion = gg_cnLanneRix.BeginTransaction()
                    CurrentCommand = New OleDb.OleDbCommand(Resources.const_DELETE_FROM_tblGrupos_Pedidos_WHERE_Ano__ & _orderId, gg_cnLanneRix)
                    CurrentCommand.Transaction = transaccion
                    CurrentCommand.ExecuteNonQuery()
                    CurrentCommand = New OleDb.OleDbCommand(Resources.const_DELETE_FROM_tblGruposElementos_Pedidos_WHERE_Ano__ & _orderId, gg_cnLanneRix)
                    CurrentCommand.Transaction = transaccion
                    CurrentCommand.ExecuteNonQuery()
                    CurrentCommand = New OleDb.OleDbCommand(Resources.const_DELETE_FROM_tblCabecera_Pedidos_WHERE_Ano__ & _orderId, gg_cnLanneRix)
                    CurrentCommand.Transaction = transaccion
                    CurrentCommand.ExecuteNonQuery()
                    transaccion.Commit()
                    ' The old index is saved before the reload so the selection can move to the
                    ' previous entry.
                    Dim iNumEl As Integer = LstSubPedidosFabrica.SelectedIndex
                    ReloadComboItems()
                    ' _orderId is refreshed from whatever the reloaded list now selects, so later
                    ' deletes don't reuse the removed id.
                    _orderId = CType(LstSubPedidosFabrica.SelectedValue, Integer)
                    ' With old index 3, index 2 is selected. With 1 or 0, OnOrderSelected is
                    ' called directly on the current selection. With -1, nothing happens.
                    If iNumEl > 0 Then
                        If (iNumEl - 1) > 0 Then
                            LstSubPedidosFabrica.SelectedIndex = iNumEl - 1
                        Else
                            OnOrderSelected(LstSubPedidosFabrica, New System.EventArgs)
                        End If
                    ElseIf iNumEl = 0 Then
                        OnOrderSelected(LstSubPedidosFabrica, New System.EventArgs)
                    End If
                End If

            End If

        Catch ex As OleDb.OleDbException
            If transaccion IsNot Nothing Then transaccion.Rollback()
        Catch ex As Exception
            DL_General.escribirFicheroLog(Resources.constNombreClase & ex.TargetSite.Name & Resources.constTratandoExcepcionControlada & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the order whose id is in _budgetId, after the user confirms. Resources.const__
    ''' closes each WHERE clause after the id.
    ''' </summary>
    Private Sub OnDeleteGroupClick(sender As Object, e As EventArgs)

        Dim transaccion As OleDb.OleDbTransaction = Nothing

        Try

            If DL_General.Msg(Resources.constConfirmarBorrarPedido, Resources.constConfirmarBorrarPedido, DL_General.botones.YesNo, DL_General.iconos.Pregunta, DL_General.tipoMsg.msgGeneral, Resources.Mensaje_Usuario, 0, True) = Mensaje.respuesta.si Then

                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                ' All three deletes share one transaction, as in the Delete-key handler.
                transaccion = gg_cnLanneRix.BeginTransaction()

                CurrentCommand = New OleDb.OleDbCommand(Resources.const_DELETE_FROM_tblGrupos_Pedidos_WHERE_Id_Grupo_Pedido__ & _budgetId & Resources.const__, gg_cnLanneRix)
                CurrentCommand.Transaction = transaccion
                CurrentCommand.ExecuteNonQuery()

                CurrentCommand = New OleDb.OleDbCommand(Resources.const_DELETE_FROM_tblGruposElementos_Pedidos_WHERE_Id_Grupo_Pedido__ & _budgetId & Resources.const__, gg_cnLanneRix)
                CurrentCommand.Transaction = transaccion
                CurrentCommand.ExecuteNonQuery()

                CurrentCommand = New OleDb.OleDbCommand(Resources.const_DELETE_FROM_tblCabecera_Pedidos_WHERE_Id_Pedido__ & _budgetId & Resources.const__, gg_cnLanneRix)
                CurrentCommand.Transaction = transaccion
                CurrentCommand.ExecuteNonQuery()

                transaccion.Commit()

                ReloadComboItems()

                ' After the reload the first entry is selected and OnOrderSelected is called
                ' explicitly, so the detail panel is rebuilt for it.
                LstSubPedidosFabrica.SelectedIndex = 0
                OnOrderSelected(LstSubPedidosFabrica, New System.EventArgs)

            End If


        Catch ex As OleDb.OleDbException
            If transaccion IsNot Nothing Then transaccion.Rollback()
        Catch ex As Exception
            DL_General.escribirFicheroLog(Resources.constNombreClase & ex.TargetSite.Name & Resources.constTratandoExcepcionControlada & ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Every form resize reapplies the line widths through ResizeDetailControls.
    ''' </summary>
    Private Sub OnFormResize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeDetailControls(Resources.constLinea)
    End Sub


    ''' <summary>
    ''' Acts only when tipo equals Resources.constTipo. Controls are matched by their runtime type
    ''' name against resource strings, not by type checks.
    ''' </summary>
    Private Sub ResizeDetailControls(ByVal tipo As String)

        Dim i As Integer
        Dim n As Integer

        Try
            If tipo = Resources.constTipo Then

                Dim g_ldCabeceraPedidos As LineaDetalleCabeceraPedidos
                Dim g_ldElementosGruposPedidos As LineaDetalleElementosGruposPedidos

                For i = 0 To TableCabeceraLineasDetalle.Controls.Count - 1
                    Dim sControl As String = TableCabeceraLineasDetalle.Controls.Item(i).GetType.Name
                    Select Case sControl
                        Case Resources.constLineaDetalleCabeceraPedidos
                            ' Assigning a Control to the derived line type relies on implicit
                            ' narrowing, so a type mismatch would only fail at run time.
                            g_ldCabeceraPedidos = TableCabeceraLineasDetalle.Controls.Item(i)
                            ' Top-level lines are 100 pixels narrower than the form. A 1000-pixel
                            ' form gives 900-pixel lines.
                            g_ldCabeceraPedidos.Width = Me.Width - 100
                    End Select
                Next

                For n = 0 To TableLayoutPanel1.Controls.Count - 1
                    Dim sControl As String = TableLayoutPanel1.Controls.Item(n).GetType.Name
                    Select Case sControl
                        Case Resources.constLineaDetalleGruposPedidos
                            ' g_ldGruposPedidos and the other g_ld fields are class-level, so
                            ' after this loop they hold the last control matched.
                            g_ldGruposPedidos = TableLayoutPanel1.Controls.Item(n)
                            g_ldGruposPedidos.Width = Me.Width - 100
                            For j = 0 To g_ldGruposPedidos.FooterLayout.Controls.Count - 1
                                g_ldElementosGruposPedidos = g_ldGruposPedidos.FooterLayout.Controls.Item(j)
                                ' Each element in a group footer is 141 pixels narrower than its
                                ' group. With a 900-pixel group that gives 759.
                                g_ldElementosGruposPedidos.Width = g_ldGruposPedidos.Width - 141
                            Next
                        Case Resources.constLineaDetalleElementosPedidos
                            g_ldElementosPedidos = TableLayoutPanel1.Controls.Item(n)
                            g_ldElementosPedidos.Width = Me.Width - 100
                        Case Resources.const_LineaDetalleComposicionPedidos
                            g_ldCompoPedidos = TableLayoutPanel1.Controls.Item(n)
                            g_ldCompoPedidos.Width = Me.Width - 100
                            ' Composition lines hold their own panel of elements and groups, which
                            ' is walked one level deeper.
                            For k = 0 To g_ldCompoPedidos.TableLayoutPanel2.Controls.Count - 1
                                Dim sTIpoControlCompo As String = g_ldCompoPedidos.TableLayoutPanel2.Controls.Item(k).GetType.Name
                                Select Case sTIpoControlCompo
                                    Case Resources.constLineaDetalleElementosPedidos
                                        g_ldElementosPedidos = g_ldCompoPedidos.TableLayoutPanel2.Controls.Item(k)
                                        ' Elements inside a composition take the composition's
                                        ' full width rather than a form-based width.
                                        g_ldElementosPedidos.Width = g_ldCompoPedidos.Width
                                    Case Resources.constLineaDetalleGruposPedidos
                                        g_ldGruposPedidos = g_ldCompoPedidos.TableLayoutPanel2.Controls.Item(k)
                                        ' Groups nested in a composition still size from the form
                                        ' width, and their footers are 141 pixels narrower again.
                                        g_ldGruposPedidos.Width = Me.Width - 100
                                        For j = 0 To g_ldGruposPedidos.FooterLayout.Controls.Count - 1
                                            g_ldElementosGruposPedidos = g_ldGruposPedidos.FooterLayout.Controls.Item(j)
                                            g_ldElementosGruposPedidos.Width = g_ldGruposPedidos.Width - 141
                                        Next
                                End Select
                            Next
                    End Select
                Next

            End If


        Catch ex As Exception
            DL_General.escribirFicheroLog(Resources.constNombreClase & ex.TargetSite.Name & Resources.constTratandoExcepcionControlada & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
