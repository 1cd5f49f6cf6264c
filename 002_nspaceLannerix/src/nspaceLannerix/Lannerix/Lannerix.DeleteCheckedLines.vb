' Event handlers of the main budget form: deleting a budget that carries an order, opening the
' order list, configuration and catalog windows, reloading factory orders by source, driving a
' progress dialog from a background worker, and removing checked detail lines from the layout
' grid. Most handlers wrap their work in Try/Catch and write failures to the log file instead of
' rethrowing, so an error leaves the form open with whatever steps already ran. The handlers share
' form-wide state such as g_id_presupuesto, g_presupuestoConPedido, the connection gg_cnLanneRix
' and the dataset gg_dsLineasDetalle. Line deletion hands each checked line to SaveDetailLine
' before its control is removed, then calls LoadBudget for the current budget.
Imports DataLayer.DL_General
Imports System.Data.OleDb
Imports App.Text

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form


    Private Sub HandleClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try

        Catch ex As Exception
            ' Failures are logged with the failing method name and the full exception text and are
            ' not rethrown; the same pattern closes the other handlers.
            escribirFicheroLog(gc_SEPARADOR_ERROR & ex.TargetSite.Name & gc_SEPARADOR_ERRORES & ex.ToString)
        End Try
    End Sub

#Region "Variables"
#End Region

#Region "EVENTOS"

    ''' <summary>
    ''' On a key-down message, the numeric keypad decimal key is replaced by the separator in
    ''' gg_separador_decimal and consumed by returning True; every other key returns False without
    ''' calling the base implementation.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keydata As System.Windows.Forms.Keys) As Boolean

        Select Case msg.Msg
            Case _keyDownMessage
                Select Case keydata
                    Case Keys.Decimal
                        ' SendKeys queues the separator as ordinary keystrokes to the focused
                        ' control, so the typed character follows the configured separator rather
                        ' than the keypad key.
                        SendKeys.Send(gg_separador_decimal)
                        Return True
                End Select
        End Select
        Return False
    End Function
    ''' <summary>
    ''' Acts only when the current budget is flagged g_presupuestoConPedido. It refuses while any
    ''' order for the budget is still live, otherwise asks for confirmation and deletes order rows,
    ''' detail rows and the temporary budget row inside one transaction.
    ''' </summary>
    Private Sub DeleteBudgetOrders(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TRAmodificada As String = "TRAmodificada"
        Try
            If g_presupuestoConPedido Then
                Dim tr_eliminarPedido As OleDbTransaction
                Dim cm As OleDbCommand
                Dim REGISTROS_PEDIDOS As Integer = 0

                If gg_cnLanneRix.State = ConnectionState.Closed Then
                    gg_cnLanneRix.Open()
                End If

                cm = gg_cnLanneRix.CreateCommand

                ' An order counts as live when TRAborrada is FALSE or NULL; the budget id is
                ' concatenated into the SQL text.
                cm.CommandText = "SELECT  Count(*) FROM pedidos WHERE  id_presupuesto_provisional = " & g_id_presupuesto & "  AND  (TRAborrada = FALSE OR TRAborrada IS NULL)"
                ' ExecuteScalar returns the count as an Object; the assignment relies on implicit
                ' conversion to Integer.
                REGISTROS_PEDIDOS = cm.ExecuteScalar

                ' Any live order blocks deletion: a count of 1 shows the message and exits with
                ' nothing deleted.
                If REGISTROS_PEDIDOS > 0 Then
                    Msg("El presupuesto " & PhoneTextBox.Text & " no se puede eliminar porque esta asociado a un pedido", "Eliminar presupuesto", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "frmLannerix", 0, True)
                    Exit Sub
                End If

                ' This prompt is reached only when the count was 0; answering no leaves the
                ' database and the form untouched.
                If Msg("¿Desea eliminar el presupuesto " & PhoneTextBox.Text & " que tiene asociado un pedido?", "Eliminar presupuesto", botones.YesNo, iconos.Eliminar, tipoMsg.msgGeneral, "Lannerix", 0, True) = Mensaje.respuesta.si Then

                    ' BeginTransaction requires an open connection, so the state is checked again
                    ' here.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If

                    ' Each of the three commands is attached to this transaction, so the deletes
                    ' are committed together or not at all.
                    tr_eliminarPedido = gg_cnLanneRix.BeginTransaction

                    Try
                        CurrentCommand = New OleDbCommand("DELETE FROM pedidos WHERE id_presupuesto_provisional = " & g_id_presupuesto & " AND TRAborrada = TRUE", gg_cnLanneRix)
                        CurrentCommand.Transaction = tr_eliminarPedido
                        CurrentCommand.ExecuteNonQuery()

                        CurrentCommand = New OleDbCommand("DELETE FROM pedidosLineasDetalle WHERE id_presupuesto_provisional = " & g_id_presupuesto & " AND TRAborrada = FALSE", gg_cnLanneRix)
                        CurrentCommand.Transaction = tr_eliminarPedido
                        CurrentCommand.ExecuteNonQuery()

                        CurrentCommand = New OleDbCommand("DELETE FROM presupuestosTemp WHERE id = " & g_id_presupuesto, gg_cnLanneRix)
                        CurrentCommand.Transaction = tr_eliminarPedido
                        CurrentCommand.ExecuteNonQuery()

                        tr_eliminarPedido.Commit()

                    Catch ex As Exception
                        ' Rollback undoes any delete that already ran; Throw hands the error to
                        ' the outer Catch, which logs it, so the form reset after the Try is
                        ' skipped on failure.
                        tr_eliminarPedido.Rollback()
                        Throw
                    End Try

                    ' Reached only after Commit succeeds; the flag, the controls and the item list
                    ' are reset to a budget without an order.
                    g_presupuestoConPedido = False
                    deshabilitarControles(False)
                    ItemList.Items.Clear()

                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(gc_SEPARADOR_ERROR & ex.TargetSite.Name & gc_SEPARADOR_ERRORES & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the order list modally, passing this form as owner; Dispose runs once the dialog has
    ''' closed.
    ''' </summary>
    Private Sub OpenOrderList(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frm As frmListadoPedidos
        Try
            frm = New frmListadoPedidos(Me)
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception

            escribirFicheroLog(gc_SEPARADOR_ERROR & ex.TargetSite.Name & gc_SEPARADOR_ERRORES & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Detaches itself from all three radios so CheckedChanged events raised while orders are
    ''' loading do not re-enter this handler; Finally reattaches them even when loading fails.
    ''' </summary>
    Private Sub OnOrderFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RemoveHandler SecondOptionRadio.CheckedChanged, AddressOf OnOrderFilterChanged
            RemoveHandler OptionRadio.CheckedChanged, AddressOf OnOrderFilterChanged
            RemoveHandler ThirdOptionRadio.CheckedChanged, AddressOf OnOrderFilterChanged

            ' Each radio selects the order source passed to cargarPedidosFabrica: LANNERIX,
            ' PRESUPUESTOS or PEDIDOS.
            If OptionRadio.Checked Then
                cargarPedidosFabrica(CStr(g_id_presupuesto), "LANNERIX")
            ElseIf ThirdOptionRadio.Checked Then
                cargarPedidosFabrica(CStr(g_id_presupuesto), "PRESUPUESTOS")
            ElseIf SecondOptionRadio.Checked Then
                cargarPedidosFabrica(CStr(g_id_presupuesto), "PEDIDOS")
            End If
        Catch ex As Exception
            escribirFicheroLog(gc_SEPARADOR_ERROR & ex.TargetSite.Name & gc_SEPARADOR_ERRORES & ex.ToString)
        Finally
            AddHandler SecondOptionRadio.CheckedChanged, AddressOf OnOrderFilterChanged
            AddHandler OptionRadio.CheckedChanged, AddressOf OnOrderFilterChanged
            AddHandler ThirdOptionRadio.CheckedChanged, AddressOf OnOrderFilterChanged
        End Try
    End Sub

    ''' <summary>
    ''' Opens the configuration window modally; this handler returns only after it is closed.
    ''' </summary>
    Private Sub OpenConfiguration(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frmConfiguracion As New frmConfiguracion
        frmConfiguracion.ShowDialog()
    End Sub

    ''' <summary>
    ''' Creates the progress dialog that OnWorkerProgressChanged and OnWorkerCompleted use through
    ''' _progressForm; ShowDialog blocks this DoWork call until the dialog closes.
    ''' </summary>
    Private Sub OnWorkerDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        _progressForm = New frmProgreso

        ' Setting Maximum to 0 first also pulls Minimum and Value down to 0 if they were higher,
        ' so the bar starts empty with a range of 0 to 100.
        _progressForm.ProgressBar.Maximum = 0
        _progressForm.ProgressBar.Maximum = 100


        _progressForm.ShowDialog()
    End Sub


    Private Sub OnWorkerProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' ProgressPercentage must stay within 0 to 100; a value outside the range makes the Value
        ' setter throw ArgumentOutOfRangeException.
        _progressForm.ProgressBar.Value = e.ProgressPercentage
    End Sub

    Private Sub OnWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        _progressForm.Close()
    End Sub

    Private Sub OpenCatalog(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim blPrimeraCarga As Boolean = False

        Try
            Dim frmCatalogos As frmCatalogos
            Dim frm As System.Windows.Forms.Form
            ' Registers this form in gg_frm_lannerix before a catalog window opens, and clears
            ' _isLoading.
            gg_frm_lannerix = Me
            _isLoading = False


            ' The read-only flag is also set when gg_usuario_bloqueo is non-blank after trimming,
            ' not only when the budget has an order.
            If g_presupuestoConPedido Or gg_usuario_bloqueo.Trim.Length > 0 Then
                ' El presupuesto tiene pedido y se carga en modo lectura
                blPrimeraCarga = True
            End If

            ' gg_cambio_acabados_catalogo picks the window: frmCatalogos replaces any open
            ' instance, otherwise frmCatalogosSimple is opened; both get the budget id and the
            ' read-only flag.
            If gg_cambio_acabados_catalogo Then
                '-------------------------------------------------------------------------
                'Cerramos el anterior formulario
                '-------------------------------------------------------------------------
                For Each frm In Application.OpenForms
                    If Trim(frm.Name) = Trim("frmCatalogos") Then
                        frm.Close()
                        ' Exit For right after Close stops enumerating Application.OpenForms, a
                        ' collection that closing the form changes.
                        Exit For
                    End If
                Next

                '-------------------------------------------------------------------------
                'Abrimos el nuevo formulario
                '-------------------------------------------------------------------------
                frmCatalogos = New frmCatalogos(g_id_presupuesto, blPrimeraCarga)
                ' Show is non-modal, so this handler returns while the catalog stays open.
                frmCatalogos.Show()
            Else
                Dim frmCatalogosCalidades As New frmCatalogosSimple(g_id_presupuesto, blPrimeraCarga)
                frmCatalogosCalidades.Show()
            End If

        Catch ex As Exception
            Dim nombreLog As String = "frmLannerix"
            escribirFicheroLog(gc_SEPARADOR_ERROR & ex.TargetSite.Name & gc_SEPARADOR_ERRORES & ex.ToString)
        End Try

    End Sub

#End Region

    Friend Sub OnElementLineKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Chr(Keys.Enter) is character 13, the carriage return the Enter key produces in
            ' KeyPress.
            If e.KeyChar = Chr(Keys.Enter) Then
                '-------------------------------------------------------------------------
                'Mostramos mensaje de confirmacion
                '-------------------------------------------------------------------------
                If Msg("Desea eliminar la linea seleccionada ?", "Eliminar linea", botones.YesNo, iconos.Eliminar, tipoMsg.msgGeneral, "Lannerix", 0, True) = Mensaje.respuesta.no Then
                    Exit Sub
                End If

                ' The sender is stored in gg_ldElementos, so this handler expects an element line
                ' control; any other type fails the conversion and is only logged.
                gg_ldElementos = sender
                SaveDetailLine(gg_ldElementos)
            End If
        Catch ex As Exception
            escribirFicheroLog(gc_SEPARADOR_ERROR & ex.TargetSite.Name & gc_SEPARADOR_ERRORES & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Asks once for confirmation, then walks LayoutGrid and hands every checked group, element or
    ''' composition line, including checked children inside composition lines, to SaveDetailLine
    ''' before removing its control. Afterwards it clears the entry fields, reloads the budget and
    ''' resets the VAT field.
    ''' </summary>
    Private Sub DeleteCheckedLines(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lineasBorradas As ArrayList
        Dim i As Integer
        Dim totalControles As Integer
        Dim blBorrado As Boolean
        Dim ctrl As Control
        Dim filasElementos As DataRow()
        Dim importeElementos As Double
        Dim filaElemento As DataRow
        Dim filasGrupos As DataRow()
        Dim importeGrupos As Double
        Dim filaGrupo As DataRow
        Dim altura As Integer
        Dim ctrlCompo As Control
        Dim tipoLinea As String
        Dim tipoHijo As String
        Try
            '-------------------------------------------------------------------------
            'Mostramos mensaje de confirmacion
            '-------------------------------------------------------------------------
            If Msg("¿Desea eliminar las lineas seleccionadas?", "Eliminar lineas", botones.YesNo, iconos.Eliminar, tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.no Then
                Exit Sub
            End If

            lineasBorradas = New ArrayList
            i = 0
            ' The grid is walked by index rather than For Each because controls are removed during
            ' the walk.
            totalControles = LayoutGrid.Controls.Count
            Do While totalControles <> i
                ' Line kinds are told apart by their runtime type name, so only these three names
                ' are handled; other controls are skipped.
                tipoLinea = LayoutGrid.Controls(i).GetType.Name
                If tipoLinea = "LineaDetalleGrupos" Then
                    gg_ldGrupos = LayoutGrid.Controls(i)
                    If gg_ldGrupos.BorrarCheckBox.CheckState = CheckState.Checked Then
                        lineasBorradas.Add(gg_ldGrupos.Name)
                        ' If the deleted line is the marked row, the marker is reset to 0; the
                        ' comparison with Name relies on implicit conversion.
                        If g_idFilaMarcada = gg_ldGrupos.Name Then
                            g_idFilaMarcada = 0
                        End If
                        ' SaveDetailLine runs while the control is still in the grid, before
                        ' RemoveByKey drops it by its Name.
                        SaveDetailLine(gg_ldGrupos)
                        LayoutGrid.Controls.RemoveByKey(gg_ldGrupos.Name)
                        ' Removal shifts the next control into index i; the decrement plus the
                        ' later increment revisit it. With 3 controls and removal at index 1, i
                        ' goes 0 then 1, and totalControles becomes 2, so the former third control
                        ' is checked.
                        i = i - 1
                    End If
                ElseIf tipoLinea = "LineaDetalleElementos" Then
                    gg_ldElementos = LayoutGrid.Controls(i)
                    If gg_ldElementos.ChkBorrar.CheckState = CheckState.Checked Then
                        lineasBorradas.Add(gg_ldElementos.Name)
                        If g_idFilaMarcada = gg_ldElementos.Name Then
                            g_idFilaMarcada = 0
                        End If
                        SaveDetailLine(gg_ldElementos)
                        LayoutGrid.Controls.RemoveByKey(gg_ldElementos.Name)
                        i = i - 1
                    End If
                ElseIf tipoLinea = "LineaDetalleComposicion" Then
                    gg_ldCompo = LayoutGrid.Controls(i)
                    If gg_ldCompo.ChkBorrar.CheckState = CheckState.Checked Then
                        lineasBorradas.Add(gg_ldCompo.Name)
                        If g_idFilaMarcada = gg_ldCompo.Name Then
                            g_idFilaMarcada = 0
                        End If
                        SaveDetailLine(gg_ldCompo)
                        LayoutGrid.Controls.RemoveByKey(gg_ldCompo.Name)
                        i = i - 1
                    Else
                        blBorrado = False
                        ' Children are copied to an array so removing them from TableLayoutPanel22
                        ' does not disturb the loop.
                        Dim hijos(gg_ldCompo.TableLayoutPanel22.Controls.Count - 1) As Control
                        gg_ldCompo.TableLayoutPanel22.Controls.CopyTo(hijos, 0)
                        For Each ctrl In hijos
                            tipoHijo = ctrl.GetType.Name
                            If tipoHijo = "LineaDetalleElementos" Then
                                gg_ldElementos = ctrl
                                If gg_ldElementos.ChkBorrar.CheckState = CheckState.Checked Then
                                    lineasBorradas.Add(gg_ldElementos.Name)
                                    If g_idFilaMarcada = gg_ldElementos.Name Then
                                        g_idFilaMarcada = 0
                                    End If
                                    SaveDetailLine(gg_ldElementos)
                                    importeElementos = 0
                                    ' The composition total is the sum of importe over every
                                    ' dataset row with the same compo_dbf, read after
                                    ' SaveDetailLine, so it reflects what that call left in the
                                    ' table.
                                    filasElementos = gg_dsLineasDetalle.Tables(0).Select("compo_dbf = '" & gg_ldCompo.compo_dbf & "'")
                                    For Each filaElemento In filasElementos
                                        importeElementos = importeElementos + filaElemento("importe")
                                    Next
                                    gg_ldCompo.importe = soloEnteros(importeElementos)
                                    gg_ldCompo.TxtLineaImporteNeto.Text = soloEnteros(importeElementos)
                                    gg_ldCompo.TableLayoutPanel22.Controls.RemoveByKey(gg_ldElementos.Name)
                                    blBorrado = True
                                End If
                            ElseIf tipoHijo = "LineaDetalleGrupos" Then
                                gg_ldGrupos = ctrl
                                If gg_ldGrupos.BorrarCheckBox.CheckState = CheckState.Checked Then
                                    lineasBorradas.Add(gg_ldGrupos.Name)
                                    If g_idFilaMarcada = gg_ldGrupos.Name Then
                                        g_idFilaMarcada = 0
                                    End If
                                    SaveDetailLine(gg_ldGrupos)
                                    importeGrupos = 0
                                    ' Same recomputation as for element children, taken over all
                                    ' rows of the composition.
                                    filasGrupos = gg_dsLineasDetalle.Tables(0).Select("compo_dbf = '" & gg_ldCompo.compo_dbf & "'")
                                    For Each filaGrupo In filasGrupos
                                        importeGrupos = importeGrupos + filaGrupo("importe")
                                    Next
                                    gg_ldCompo.importe = soloEnteros(importeGrupos)
                                    gg_ldCompo.TxtLineaImporteNeto.Text = soloEnteros(importeGrupos)
                                    gg_ldCompo.TableLayoutPanel22.Controls.RemoveByKey(gg_ldGrupos.Name)
                                    blBorrado = True
                                End If
                            End If
                        Next

                        ' A composition with no children left is removed too, even if nothing was
                        ' deleted from it in this pass, and the index is stepped back as above.
                        If gg_ldCompo.TableLayoutPanel22.Controls.Count = 0 Then
                            LayoutGrid.Controls.RemoveByKey(gg_ldCompo.Name)
                            i = i - 1
                        ElseIf blBorrado Then
                            If Preview.Tag = "cerrado" Then
                                ' In collapsed mode the height grows by its current height per
                                ' remaining child: 27 with 2 children left becomes 81.
                                gg_ldCompo.Height += gg_ldCompo.Height * gg_ldCompo.TableLayoutPanel22.Controls.Count
                            Else
                                altura = 0
                                ' In expanded mode the height is rebuilt at 27 per child row, an
                                ' open group adding 27 per control in its TableLayoutPanel2: one
                                ' open group holding 3 controls plus one element gives 108 + 27 =
                                ' 135, so Height is 162.
                                For Each ctrlCompo In gg_ldCompo.TableLayoutPanel22.Controls
                                    Dim tipoCompo As String = ctrlCompo.GetType.Name
                                    If tipoCompo = "LineaDetalleGrupos" Then
                                        If CType(ctrlCompo, LineaDetalleGrupos).PictureBox1.Tag = "abierto" Then
                                            altura = altura + (27 + CType(ctrlCompo, LineaDetalleGrupos).TableLayoutPanel2.Controls.Count * 27)
                                        Else
                                            altura = altura + 27
                                        End If
                                    ElseIf tipoCompo = "LineaDetalleElementos" Then
                                        altura = altura + 27
                                    End If
                                Next
                                gg_ldCompo.Height = 27 + altura
                            End If
                        End If
                    End If
                End If
                ' The count is re-read every pass so the loop bound follows removals.
                totalControles = LayoutGrid.Controls.Count
                i = i + 1
            Loop

            ' With no lines left, the hover panel is cleared, cancel and refresh are disabled and
            ' the marked row index returns to -1.
            If totalControles = 0 Then
                HoverLayout.Controls.Clear()
                CancelButton.Enabled = False
                RefreshButton.Enabled = False
                g_indice_fila_marcada = -1
            End If

            ' The entry fields and the finishes panel are cleared because the selected line they
            ' showed may be gone.
            NextButton.Enabled = False
            NameBox.Text = ""
            SearchBox.Text = ""
            CommentTextBox.Text = ""
            InputBox.Text = ""
            AddressTextBox.Text = ""
            CountryTextBox.Text = ""
            StateTextBox.Text = ""
            ZipTextBox.Text = ""
            CityTextBox.Text = ""
            SearchTextBox.Text = ""
            LogoPictureBox.Image = Nothing
            EntityFinishesPanel.Controls.Clear()
            LayoutGrid.Refresh()
            ' Reloads the current budget after the deletions.
            LoadBudget(g_id_presupuesto, "")

            ' CDbl throws on empty or non-numeric text; the Catch logs it and only this VAT step
            ' is lost.
            If fabricante_con_tarifa_iva_incluido() Then
                ' With VAT-inclusive rates, a zero in CodeBox locks the field and shows
                ' VatInfoPictureBox; any other value unlocks it.
                If CDbl(CodeBox.Text) = 0 Then
                    CodeBox.Enabled = False
                    VatInfoPictureBox.Visible = True
                Else
                    CodeBox.Enabled = True
                    VatInfoPictureBox.Visible = False
                End If
            Else
                If CDbl(CodeBox.Text) = 0 Then
                    ' Without VAT-inclusive rates, a zero value is replaced by 21 and validated
                    ' through validarIva(True), and the field stays editable.
                    CodeBox.Text = "21"
                    validarIva(True)
                End If
                CodeBox.Enabled = True
                VatInfoPictureBox.Visible = False
            End If
        Catch ex As Exception
            escribirFicheroLog(gc_SEPARADOR_ERROR & ex.TargetSite.Name & gc_SEPARADOR_ERRORES & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
