' Maintains the lines of a factory order and edits its header fields in place. CopyLinesToOrder
' fills in missing supplier references and line numbers in tb_pedidos_clientes_items, reloads the
' lines into _dataSet and then calls LoadOrderLines. The Remember handlers store a text box's
' value when it gets focus. OnFieldLostFocus compares against that stored value, restores it, or
' writes the new value to every line of the order. _isDirty works as the closed-order flag:
' OnLockCheckedChanged and OpenPrintOptions set it, and once it is set, field edits are reverted
' when the field loses focus. Errors are written to the log file and not rethrown.
Imports System.Data.OleDb
Imports App.Text
Imports DataLayer

Namespace nspaceLannerix
    Partial Public Class frmGestionPedidosFabrica
        Inherits System.Windows.Forms.Form

        'Para salvar valor del textbox antes de modificarlo

        Friend Sub CopyLinesToOrder(ByVal id_pedido As Integer)
            'id_pedido: id del pedido de la fabrica
            'Comprobamos que el pedido al proveedor tiene asignadas las referencias. En caso que no tenga, las asociamos
            Dim Da_Adapter As OleDbDataAdapter
            Dim cm_insertar As OleDbCommand
            ' _dataSet is a form-level field; it is rebuilt here and again before LoadOrderLines,
            ' so it only holds rows freshly read for this order.
            _dataSet = New DataSet
            Dim dt_cad_ref As DataSet
            Dim i_insert As Integer
            Dim i_existe As Integer

            Try
                ' The shared connection is opened only when it is closed, and this method does not
                ' close it afterwards.
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                dt_cad_ref = New DataSet

                'comprobamos el pedido a proveedor tiene asignadas las referencias. 
                Da_Adapter = New OleDbDataAdapter("SELECT id_item, ref_proveedor FROM tb_pedidos_clientes_items WHERE id_pedido=" + CStr(id_pedido), gg_cnLanneRix)
                Da_Adapter.Fill(dt_cad_ref, "orden_items")
                For Each dr As DataRow In dt_cad_ref.Tables("orden_items").Rows
                    ' A DBNull ref_proveedor gives an empty string from ToString, so null and
                    ' blank references are both filled from ref_cliente, with one UPDATE per line.
                    If dr("ref_proveedor").ToString.Trim.Length = 0 Then
                        cm_insertar = New OleDbCommand("UPDATE tb_pedidos_clientes_items SET ref_proveedor=ref_cliente WHERE id_pedido=" + CStr(id_pedido) + " AND id_item=" & dr("id_item"), gg_cnLanneRix)
                        cm_insertar.ExecuteNonQuery()
                    End If
                Next

                'ahora recorremos tb_pedidos_clientes_items y actualizamos los items con num_item vacios
                gg_ad = New OleDbDataAdapter("SELECT id_item, num_item FROM tb_pedidos_clientes_items WHERE id_pedido=" + CStr(id_pedido) + " ORDER BY num_item", gg_cnLanneRix)
                gg_ad.Fill(_dataSet, "orden_items")
                ' i_insert is not reset between lines, so each renumbered line gets a higher
                ' number than the one before. Example: with existing numbers 1, 2 and 4 and two
                ' unnumbered lines, the first line probes 1, 2 and 3 and takes 3; the second
                ' probes 4 and 5 and takes 5.
                i_insert = 0
                For Each dr As DataRow In _dataSet.Tables("orden_items").Rows
                    ' Only lines whose num_item is null or zero are renumbered; lines that already
                    ' have a number keep it.
                    If dr("num_item") Is DBNull.Value OrElse dr("num_item") = 0 Then
                        i_existe = 0
                        ' Each candidate number is checked against the database rather than the
                        ' loaded rows, so numbers written earlier in this loop also count as
                        ' taken.
                        Do
                            i_insert += 1
                            cm_insertar = New OleDbCommand("SELECT COUNT(*) FROM tb_pedidos_clientes_items WHERE id_pedido=" + CStr(id_pedido) + " AND num_item=" + CStr(i_insert), gg_cnLanneRix)
                            i_existe = cm_insertar.ExecuteScalar
                        Loop Until i_existe = 0
                        ' Besides the number, a renumbered line also gets cantidades reset to 1
                        ' and pvp reset to 0.
                        cm_insertar = New OleDbCommand("UPDATE tb_pedidos_clientes_items SET num_item=" + CStr(i_insert) + ", cantidades= 1, pvp= 0 WHERE id_pedido=" + CStr(id_pedido) + " AND id_item=" & dr("id_item"), gg_cnLanneRix)
                        cm_insertar.ExecuteNonQuery()
                    End If
                Next

                'recuperamos datos de los items del pedido a proveedor
                _dataSet = New DataSet
                ' All columns are read back after the updates, ordered by the new numbers, before
                ' LoadOrderLines runs.
                gg_ad = New OleDbDataAdapter("SELECT * FROM tb_pedidos_clientes_items WHERE id_pedido=" + CStr(id_pedido) + " ORDER BY num_item", gg_cnLanneRix)
                gg_ad.Fill(_dataSet, "orden_items")

                'mostramos datos proveedor
                LoadOrderLines(False, Nothing)
            Catch ex As Exception
                ' Updates that ran before an exception stay in the database; nothing here rolls
                ' them back.
                escribirFicheroLog("frmGestionPedidosFabrica.CopyLinesToOrder" & vbNewLine & ex.TargetSite.Name & ": " & vbNewLine & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Each Remember handler stores the field's value on focus; OnFieldLostFocus uses it as
        ''' both the unchanged baseline and the value to restore.
        ''' </summary>
        Private Sub RememberReferenceText(ByVal sender As System.Object, ByVal e As System.EventArgs)
            _savedReferenceText = TxtRefPed.Text
        End Sub
        Private Sub RememberSummaryText(ByVal sender As System.Object, ByVal e As System.EventArgs)
            _savedSummaryText = TxtResumen.Text
        End Sub
        Private Sub RememberObservationsText(ByVal sender As System.Object, ByVal e As System.EventArgs)
            _savedObservationsText = Me.TxtObs.Text
        End Sub
        Private Sub RememberCommitmentText(ByVal sender As System.Object, ByVal e As System.EventArgs)
            _savedCommitmentText = TxtCompromiso.Text
        End Sub

        'Al salir del campo
        Private Sub OnFieldLostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
            'Salimos del campo
            Dim textBox As Control = CType(sender, TextBox)
            ' sql holds a SET clause with a single positional ?, and sql_antes holds the saved
            ' value; both stay empty for a name the Select does not list.
            Dim sql As String = String.Empty
            Dim sql_antes As String = String.Empty
            Try
                Select Case textBox.Name
                    Case "t_ref_pedido"
                        ' Both focus handlers are detached while this field is processed, so the
                        ' message box or a text restore cannot re-enter this handler or overwrite
                        ' the saved value; each exit path below attaches them again.
                        RemoveHandler TxtRefPed.LostFocus, AddressOf OnFieldLostFocus
                        RemoveHandler TxtRefPed.GotFocus, AddressOf RememberReferenceText
                        Dim nonDbNull As Object = Nothing
                        ' Once the order is closed, any edit is undone and nothing is saved.
                        If _isDirty Then
                            TxtRefPed.Text = _savedReferenceText
                            AddHandler TxtRefPed.LostFocus, AddressOf OnFieldLostFocus
                            AddHandler TxtRefPed.GotFocus, AddressOf RememberReferenceText
                            Exit Sub
                        End If
                        If TxtRefPed.Text.Trim.Length > 0 Then
                            ' The comparison uses trimmed text, so an edit that only adds
                            ' surrounding spaces counts as unchanged and is not saved.
                            If TxtRefPed.Text.Trim = _savedReferenceText Then
                                'Si no ha cambiado
                                AddHandler TxtRefPed.LostFocus, AddressOf OnFieldLostFocus
                                AddHandler TxtRefPed.GotFocus, AddressOf RememberReferenceText
                                Exit Sub
                            End If
                            'Comprobamos si es repetido
                            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                            CurrentCommand = gg_cnLanneRix.CreateCommand
                            ' The duplicate check covers lines of every order, not only this one.
                            CurrentCommand.CommandText = "SELECT COUNT(*) FROM tb_pedidos_clientes_items WHERE ref_cliente=?"
                            CurrentCommand.Parameters.AddWithValue("@ref_cliente", TxtRefPed.Text.Trim)
                            nonDbNull = CurrentCommand.ExecuteScalar
                            If nonDbNull IsNot DBNull.Value Then
                                If nonDbNull IsNot Nothing Then
                                    If nonDbNull > 0 Then
                                        Msg("La referencia de línea ya existe", "Pedidos", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "", 0, True)
                                        TxtRefPed.Text = _savedReferenceText
                                        AddHandler TxtRefPed.LostFocus, AddressOf OnFieldLostFocus
                                        AddHandler TxtRefPed.GotFocus, AddressOf RememberReferenceText
                                        Exit Sub
                                    End If
                                    'Valor que vamos a insertar en base Datos
                                    sql = "ref_cliente=?"
                                    sql_antes = _savedReferenceText
                                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                                    CurrentCommand = gg_cnLanneRix.CreateCommand
                                    CurrentCommand.CommandText = "SELECT env_fabrica FROM tb_pedidos_clientes WHERE id_pedido=" + CStr(_orderId)
                                    nonDbNull = CurrentCommand.ExecuteScalar
                                    ' When the order has env_fabrica set, the new reference is
                                    ' also written to tb_pedidos for the row whose id_item equals
                                    ' _budgetId, before the main update below.
                                    If nonDbNull Then
                                        CurrentCommand = New OleDbCommand("UPDATE tb_pedidos SET ref_cliente=? WHERE id_item=" + CStr(_budgetId), gg_cnLanneRix)
                                        CurrentCommand.Parameters.AddWithValue("@ref_cliente", textBox.Text)
                                        CurrentCommand.ExecuteNonQuery()
                                    End If
                                End If
                            End If
                        Else
                            ' An emptied reference skips the duplicate check and is still saved
                            ' when the stored value was not empty.
                            sql = "ref_cliente=?"
                            sql_antes = _savedReferenceText
                        End If
                        AddHandler TxtRefPed.LostFocus, AddressOf OnFieldLostFocus
                        AddHandler TxtRefPed.GotFocus, AddressOf RememberReferenceText
                    Case "t_num_pedido"
                        ' For the remaining fields, a closed order restores the stored text into
                        ' its text box without detaching handlers; otherwise the case only picks
                        ' the target column and the baseline.
                        If _isDirty Then
                            TxtResumen.Text = _savedSummaryText
                            Exit Sub
                        End If
                        sql = "ref_cliente=?"
                        sql_antes = _savedSummaryText
                    Case "t_proveedor"
                        If _isDirty Then
                            Me.TxtObs.Text = _savedObservationsText
                            Exit Sub
                        End If
                        sql = "doc_cliente=?"
                        sql_antes = _savedObservationsText
                    Case "t_ref_proveedor"
                        If _isDirty Then
                            TxtCompromiso.Text = _savedCommitmentText
                            Exit Sub
                        End If
                        sql = "ref_proveedor=?"
                        sql_antes = _savedCommitmentText
                End Select
                ' Only a change from the saved value is written, and the UPDATE filters on
                ' id_pedido alone, so it sets the column on every line of the order. OleDb binds ?
                ' by position, so the name @valor is not matched against anything.
                If sql_antes <> textBox.Text Then
                    Try
                        If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                        CurrentCommand = New OleDbCommand("UPDATE tb_pedidos_clientes_items SET " + sql + " WHERE id_pedido =" + CStr(_orderId), gg_cnLanneRix)
                        CurrentCommand.Parameters.AddWithValue("@valor", textBox.Text)
                        CurrentCommand.ExecuteNonQuery()
                        If textBox.Name = "t_ref_pedido" Then 'para actualizar la referencia del pedido en la lista principal de pedidos
                            ' This needs the owner form to be a Lannerix.Lannerix with a selected
                            ' row in ItemList; otherwise the inner Catch logs the exception after
                            ' the database write has already happened.
                            CType(Me.Owner, nspaceLannerix.Lannerix.Lannerix).ItemList.SelectedItems(0).SubItems(2).Text = textBox.Text
                        End If
                        If textBox.Name = "t_cliente" Then
                            ' The selected index is kept across ReloadComboItems and restored with
                            ' OnOrderSelected detached, so restoring the selection does not fire
                            ' the order-selection logic.
                            Dim i_index_ As Integer = LstSubPedidosFabrica.SelectedIndex
                            ReloadComboItems()
                            RemoveHandler LstSubPedidosFabrica.SelectedIndexChanged, AddressOf OnOrderSelected
                            LstSubPedidosFabrica.SelectedIndex = i_index_
                            AddHandler LstSubPedidosFabrica.SelectedIndexChanged, AddressOf OnOrderSelected
                        End If
                    Catch ex As Exception
                        escribirFicheroLog("frmGestionPedidosFabrica.OnFieldLostFocus" & vbNewLine & ex.TargetSite.Name & ": " & vbNewLine & ex.ToString)
                    End Try
                End If
            Catch ex As Exception
                escribirFicheroLog("frmGestionPedidosFabrica.OnFieldLostFocus" & vbNewLine & ex.TargetSite.Name & ": " & vbNewLine & ex.ToString)
                If textBox.Name = "t_ref_pedido" Then
                    ' RemoveHandler on a handler that is not attached does nothing, so removing
                    ' and then adding leaves the handlers attached again whether the exception
                    ' came before or after they were detached.
                    RemoveHandler TxtRefPed.LostFocus, AddressOf OnFieldLostFocus
                    RemoveHandler TxtRefPed.GotFocus, AddressOf RememberReferenceText
                    AddHandler TxtRefPed.LostFocus, AddressOf OnFieldLostFocus
                    AddHandler TxtRefPed.GotFocus, AddressOf RememberReferenceText
                End If
            End Try
        End Sub
        Private Sub OnCloseClicked(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.Close()
        End Sub
        Private Sub OpenPrintOptions(ByVal sender As Object, ByVal e As System.EventArgs)
            Try
                ' Printing requires a reference, and focus returns to the reference field when it
                ' is missing.
                If TxtRefPed.Text.Trim.Length = 0 Then
                    Msg("Tiene que haber una referencia de cliente", "Pedidos", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "", 0, True)
                    TxtRefPed.Focus()
                    Exit Sub
                End If
                Dim f_opciones As New frmOpcionesImpresion(_orderId, "DEP", TxtResumen.Text)
                f_opciones.Owner = Me
                f_opciones.ShowDialog()
                f_opciones.Dispose()
                ' The flag is read again after the modal dialog returns; if it is set, the form
                ' switches to its closed state.
                _isDirty = GetOrderFlag()
                If _isDirty Then
                    PanelPedidoCerrado.Visible = True
                    ChkCerrarPedido.Enabled = False
                    ' The box is checked with OnLockCheckedChanged detached, which avoids the
                    ' confirmation prompt and a second env_fabrica update.
                    RemoveHandler ChkCerrarPedido.CheckedChanged, AddressOf OnLockCheckedChanged
                    ChkCerrarPedido.Checked = True
                    AddHandler ChkCerrarPedido.CheckedChanged, AddressOf OnLockCheckedChanged
                End If
            Catch Ex As Exception
                escribirFicheroLog("frmGestionPedidosFabrica.OpenPrintOptions" & vbNewLine & Ex.TargetSite.Name & ": " & vbNewLine & Ex.ToString)
            End Try
        End Sub
        Private Sub OpenEmailForm(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The email form is shown modally with the order id and the trimmed reference.
            Dim f_emails As New frmGestionEmail
            f_emails.g_id_pedido = _orderId
            f_emails.g_ref_pedido = TxtRefPed.Text.Trim
            f_emails.Owner = Me
            f_emails.ShowDialog()
        End Sub
        Private Sub OnLockCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCerrarPedido.CheckedChanged
            Try
                ' Once the order is closed, further check changes are ignored.
                If _isDirty Then Exit Sub
                If TxtRefPed.Text.Trim.Length = 0 Then
                    Msg("El pedido debe tener referencia", "Pedidos", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "", 0, True)
                    ' The box is unchecked with this handler detached; otherwise the reset would
                    ' run this handler again and repeat the message.
                    RemoveHandler ChkCerrarPedido.CheckedChanged, AddressOf OnLockCheckedChanged
                    ChkCerrarPedido.Checked = False
                    AddHandler ChkCerrarPedido.CheckedChanged, AddressOf OnLockCheckedChanged
                    Exit Sub
                End If
                If Msg("¿Desea finalizar la preparación del pedido?", "Pedidos", botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.no Then
                    RemoveHandler ChkCerrarPedido.CheckedChanged, AddressOf OnLockCheckedChanged
                    ChkCerrarPedido.Checked = False
                    AddHandler ChkCerrarPedido.CheckedChanged, AddressOf OnLockCheckedChanged
                    Exit Sub
                End If
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                ' Closing sets env_fabrica in tb_pedidos_clientes; _isDirty and the disabled
                ' checkbox then keep the form closed, so field edits get reverted.
                CurrentCommand = New OleDbCommand("UPDATE tb_pedidos_clientes SET env_fabrica=True WHERE id_pedido = " + CStr(_orderId), gg_cnLanneRix)
                CurrentCommand.ExecuteNonQuery()
                _isDirty = True
                PanelPedidoCerrado.Visible = True
                ChkCerrarPedido.Enabled = False
            Catch Ex As Exception
                escribirFicheroLog("frmGestionPedidosFabrica.OnLockCheckedChanged" & vbNewLine & Ex.TargetSite.Name & ": " & vbNewLine & Ex.ToString)
            End Try
        End Sub
    End Class
End Namespace
