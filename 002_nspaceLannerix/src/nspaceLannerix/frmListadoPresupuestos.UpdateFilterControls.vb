' Drives the filter area of the budget list form. Radio buttons choose one search criterion:
' UpdateFilterControls enables only the matching input and clears the others, and each input's
' change handler copies its text into a shared g_ field, clears _budgetFilter and reloads the list
' through cargarPresupuestos. OnGridCurrentRowChanged reads the lock owner of the current budget
' into gg_usuario_bloqueo, and OnSelectionColumnChanged then uses it to decide whether the
' show-budget button may change. Errors in most handlers go to the log file through
' escribirFicheroLog instead of reaching the user.
Namespace nspaceLannerix
Partial Public Class frmListadoPresupuestos
    Inherits Form

    ''' <summary>
    ''' Shows or hides the extra filter group, using chkMasFiltros.Tag as a string flag. Only the
    ''' exact string "False" takes the first branch; any other Tag takes the Else branch.
    ''' </summary>
    Private Sub ToggleDetailsPanel(sender As System.Object, e As System.EventArgs)
        Try
            If chkMasFiltros.Tag = "False" Then
                ' Shrinking by the group height plus a 13-pixel margin is undone exactly by the
                ' Else branch. For example, a 200-pixel panel with an 80-pixel group becomes 107,
                ' and the next toggle returns it to 200.
                panelSuperior.Height = panelSuperior.Height - grupoBusqueda.Height - 13
                chkMasFiltros.Tag = "True"
                If rbX_telefono.Checked = True Then
                    txtTelefono.Focus()
                End If
                grupoBusqueda.Enabled = True
                rbX_fecha.Enabled = True
                rbX_telefono.Enabled = True
                rbX_cliente.Enabled = True
            Else
                panelSuperior.Height = panelSuperior.Height + grupoBusqueda.Height + 13

                chkMasFiltros.Tag = "False"
                grupoBusqueda.Enabled = False
                rbX_fecha.Enabled = False
                rbX_telefono.Enabled = False
                rbX_cliente.Enabled = False

                ' Collapsing the filters leaves "0000-00-00" in _budgetFilter and falls back to
                ' the show-all radio button, so no narrower criterion stays selected while its
                ' controls are disabled.
                _budgetFilter = "0000-00-00"
                rbX_todos.Checked = True

            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error producido en el evento " & ex.TargetSite.Name & " -> " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to DeleteSelectedBudgets with no checks of its own.
    ''' </summary>
    Private Sub ResetFilters(sender As System.Object, e As System.EventArgs)
        DeleteSelectedBudgets()
    End Sub

    ''' <summary>
    ''' Delegates to NewBudget with no checks of its own.
    ''' </summary>
    Private Sub ApplyFilters(sender As System.Object, e As System.EventArgs)
        NewBudget()
    End Sub

    ''' <summary>
    ''' The ElseIf chain means the first checked radio button in this order decides the layout.
    ''' Every branch enables at most one criterion input (both date pickers for the date range),
    ''' disables the rest and clears the text of the other inputs.
    ''' </summary>
    Private Sub UpdateFilterControls(sender As System.Object, e As System.EventArgs)
        Try
            If rbX_telefono.Checked Then
                txtTelefono.Enabled = True
                txtNumero2.Enabled = False
                dtpFechaV1.Enabled = False
                dtpFechaV2.Enabled = False
                txtCliente.Enabled = False
                cbxNombreComercial.Enabled = False
                txtCodigo2.Enabled = False
                txtNumeroPropuesta2.Enabled = False
                txtTelefono.Focus()
                ' The phone box is cleared after it takes focus, so switching to this criterion
                ' always starts from an empty phone.
                txtTelefono.Text = ""
                txtCliente.Text = ""
                cbxNombreComercial.Text = ""
                txtNumero2.Text = ""
                txtCodigo2.Text = ""
                txtNumeroPropuesta2.Text = ""

            ElseIf rbX_cliente.Checked Then
                txtCliente.Enabled = True
                cbxNombreComercial.Enabled = False
                dtpFechaV1.Enabled = False
                dtpFechaV2.Enabled = False
                txtTelefono.Enabled = False
                txtNumero2.Enabled = False
                txtCodigo2.Enabled = False
                txtNumeroPropuesta2.Enabled = False
                ' Unlike the other branches, this one keeps the customer text, so a name already
                ' typed stays in the box.
                txtCliente.Focus()
                txtTelefono.Text = ""
                cbxNombreComercial.Text = ""
                txtNumero2.Text = ""
                txtCodigo2.Text = ""
                txtNumeroPropuesta2.Text = ""

            ElseIf rbX_nombre_comercial.Checked Then
                cbxNombreComercial.Enabled = True
                txtCliente.Enabled = False
                dtpFechaV1.Enabled = False
                dtpFechaV2.Enabled = False
                txtTelefono.Enabled = False
                txtNumero2.Enabled = False
                txtCodigo2.Enabled = False
                txtNumeroPropuesta2.Enabled = False
                cbxNombreComercial.Focus()
                txtTelefono.Text = ""
                txtCliente.Text = ""
                txtNumero2.Text = ""
                txtCodigo2.Text = ""
                txtNumeroPropuesta2.Text = ""

            ElseIf rbX_fecha.Checked Then
                dtpFechaV1.Enabled = True
                dtpFechaV2.Enabled = True
                txtCliente.Enabled = False
                cbxNombreComercial.Enabled = False
                txtTelefono.Enabled = False
                txtNumero2.Enabled = False
                txtCodigo2.Enabled = False
                txtNumeroPropuesta2.Enabled = False
                dtpFechaV1.Focus()
                txtTelefono.Text = ""
                txtCliente.Text = ""
                cbxNombreComercial.Text = ""
                txtNumero2.Text = ""
                txtCodigo2.Text = ""
                txtNumeroPropuesta2.Text = ""

            ElseIf rbX_todos.Checked Then
                dtpFechaV1.Enabled = False
                dtpFechaV2.Enabled = False
                txtCliente.Enabled = False
                cbxNombreComercial.Enabled = False
                txtTelefono.Enabled = False
                txtNumero2.Enabled = False
                txtCodigo2.Enabled = False
                txtNumeroPropuesta2.Enabled = False
                txtTelefono.Text = ""
                txtCliente.Text = ""
                cbxNombreComercial.Text = ""
                txtNumero2.Text = ""
                txtCodigo2.Text = ""
                txtNumeroPropuesta2.Text = ""
                ' Show-all is the only branch that reloads the list immediately, with an empty
                ' filter, because it has no input whose change would trigger the reload.
                cargarPresupuestos("")

            ElseIf rbtBuscarCodigo2.Checked Then
                txtCodigo2.Enabled = True
                dtpFechaV1.Enabled = False
                dtpFechaV2.Enabled = False
                txtCliente.Enabled = False
                cbxNombreComercial.Enabled = False
                txtTelefono.Enabled = False
                txtNumero2.Enabled = False
                txtNumeroPropuesta2.Enabled = False
                txtCodigo2.Focus()
                txtTelefono.Text = ""
                txtCliente.Text = ""
                cbxNombreComercial.Text = ""
                txtNumero2.Text = ""
                txtNumeroPropuesta2.Text = ""

            ElseIf rbtBuscarNumero2.Checked Then
                txtNumero2.Enabled = True
                dtpFechaV1.Enabled = False
                dtpFechaV2.Enabled = False
                txtCliente.Enabled = False
                cbxNombreComercial.Enabled = False
                txtTelefono.Enabled = False
                txtCodigo2.Enabled = False
                txtNumeroPropuesta2.Enabled = False
                txtNumero2.Focus()
                txtTelefono.Text = ""
                txtCliente.Text = ""
                cbxNombreComercial.Text = ""
                txtCodigo2.Text = ""
                txtNumeroPropuesta2.Text = ""

            ElseIf rbtBuscarNumeroPropuesta2.Checked Then
                txtNumeroPropuesta2.Enabled = True
                dtpFechaV1.Enabled = False
                dtpFechaV2.Enabled = False
                txtCliente.Enabled = False
                cbxNombreComercial.Enabled = False
                txtTelefono.Enabled = False
                txtCodigo2.Enabled = False
                txtNumero2.Enabled = False
                txtNumeroPropuesta2.Focus()
                txtTelefono.Text = ""
                txtCliente.Text = ""
                cbxNombreComercial.Text = ""
                txtCodigo2.Text = ""
                txtNumero2.Text = ""
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error producido en el evento " & ex.TargetSite.Name & " -> " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Each of the change handlers below follows one pattern: copy the control's current text into
    ''' its g_ field, reset _budgetFilter to empty, then reload with an empty argument. The list is
    ''' therefore refreshed on every change of the control.
    ''' </summary>
    Private Sub OnPhoneChanged(sender As System.Object, e As System.EventArgs)
        g_telefono = txtTelefono.Text
        _budgetFilter = ""
        cargarPresupuestos("")
    End Sub

    Private Sub OnDateFromChanged(sender As System.Object, e As System.EventArgs)
        g_fecha_pre1 = dtpFechaV1.Text
        _budgetFilter = ""
        cargarPresupuestos("")
    End Sub

    Private Sub OnDateToChanged(sender As System.Object, e As System.EventArgs)
        g_fecha_pre2 = dtpFechaV2.Text
        _budgetFilter = ""
        cargarPresupuestos("")
    End Sub

    Private Sub OnTradeNameChanged(sender As System.Object, e As System.EventArgs)
        g_nombreComercial = cbxNombreComercial.Text
        _budgetFilter = ""
        cargarPresupuestos("")
    End Sub

    Private Sub OnCustomerNameChanged(sender As System.Object, e As System.EventArgs)
        g_nombreCliente = txtCliente.Text
        _budgetFilter = ""
        cargarPresupuestos("")
    End Sub

    Private Sub OnCodeChanged(sender As System.Object, e As System.EventArgs)
        g_Codigo = txtCodigo2.Text
        _budgetFilter = ""
        cargarPresupuestos("")
    End Sub

    Private Sub OnNumberChanged(sender As System.Object, e As System.EventArgs)
        g_Numero = txtNumero2.Text
        _budgetFilter = ""
        cargarPresupuestos("")
    End Sub

    Private Sub OnProposalNumberChanged(sender As System.Object, e As System.EventArgs)
        g_Numero_propuesta = txtNumeroPropuesta2.Text
        _budgetFilter = ""
        cargarPresupuestos("")
    End Sub

    Private Sub OnUserFilterChanged(sender As System.Object, e As System.EventArgs)
        ' Takes column 1 of the selected DataRowView as the user name. There is no Try here, so an
        ' empty selection or a non-DataRowView item raises an exception to the caller.
        g_nombreUsuario = CStr(DirectCast(cboUsuarios2.SelectedItem, DataRowView)(1))

        If rbtBuscarCodigo2.Checked Then
            _budgetFilter = ""
        ElseIf rbtBuscarNumero2.Checked Then
            _budgetFilter = ""
        ElseIf rbtBuscarNumeroPropuesta2.Checked Then
            _budgetFilter = ""
        ElseIf rbX_nombre_comercial.Checked Then
            _budgetFilter = ""
        ElseIf rbX_fecha.Checked Then
            _budgetFilter = ""
        ElseIf rbX_cliente.Checked Then
            _budgetFilter = ""
        ElseIf rbX_telefono.Checked Then
            _budgetFilter = ""
        ElseIf rbX_todos.Checked Then
            _budgetFilter = ""
        End If
        ' If none of the listed radio buttons is checked, _budgetFilter keeps its earlier value.
        ' For example, "0000-00-00" left by collapsing the panel is passed on to
        ' cargarPresupuestos.
        cargarPresupuestos(_budgetFilter)
    End Sub


    Private Sub OnGridCurrentRowChanged(sender As System.Object, e As System.EventArgs)
        Dim fila As DataGridViewRow
        Dim idPresupuesto As Integer = -1
        Try
            fila = dgListadoPresupuestos2.CurrentRow
            ' Exits without changes when no row is current or the id cell holds DBNull. In that
            ' case the delete button and the label keep their previous state.
            If fila Is Nothing Then Exit Sub
            If fila.Cells("").Value Is DBNull.Value Then Exit Sub
            idPresupuesto = CInt(fila.Cells("").Value)

            ' registroBloqueado returns the name of the user holding the lock on this
            ' ppto_cabecera record. A non-blank name disables deletion and puts the upper-cased
            ' name in the label. The value stays in gg_usuario_bloqueo for
            ' OnSelectionColumnChanged.
            gg_usuario_bloqueo = DataLayer.DL_General.registroBloqueado(idPresupuesto, "ppto_cabecera")
            If gg_usuario_bloqueo.Trim.Length > 0 Then
                btnEliminar.Enabled = False
                Me.lblUsuarioBloqueo2.Text = "Presupuestos   (" & gg_usuario_bloqueo.ToUpper
            Else
                btnEliminar.Enabled = True
                Me.lblUsuarioBloqueo2.Text = "Presupuestos"
            End If

            If _budgetGrid IsNot Nothing Then
                ' The selected id is also published in Lannerix.Lannerix.g_id_presupuesto before
                ' the grid loads the budget.
                Lannerix.Lannerix.g_id_presupuesto = idPresupuesto
                ' Both calls run only when a budget grid instance is attached. Any exception in
                ' this handler is written to the log.
                _budgetGrid.LoadBudget(idPresupuesto, "")

                _budgetGrid.LoadBudget(idPresupuesto, False, Nothing, True, True)
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error producido en el evento " & ex.TargetSite.Name & " -> " & ex.ToString)
        End Try
    End Sub




    ''' <summary>
    ''' Enables the show-budget button when at least one grid row has its first cell checked.
    ''' Exceptions here are caught without logging.
    ''' </summary>
    Friend Sub OnSelectionColumnChanged(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try

            ' The handler detaches itself so that column changes raised while it runs do not
            ' re-enter it. The Finally block re-attaches it on every exit path, including the
            ' early Exit Sub statements.
            RemoveHandler _budgetDataSet.Tables("ppto_cabecera").ColumnChanged, AddressOf OnSelectionColumnChanged

            If _budgetDataSet.Tables("ppto_cabecera").Rows.Count = 0 Then
                Exit Sub
            End If

            ' Rows whose original prov_id compares equal to Nothing are ignored, and the button is
            ' left as it was.
            If e.Row("prov_id", DataRowVersion.Original) = Nothing Then
                Exit Sub
            End If

            Dim clPresupuesto As Boolean, btnEnviar As Boolean
            clPresupuesto = False
            btnEnviar = False

            For i As Integer = 0 To (dgListadoPresupuestos2.RowCount - 1)
                ' Reading column 0 as Boolean throws for a DBNull cell. The exception lands in the
                ' empty Catch and leaves the button untouched.
                clPresupuesto = CType(dgListadoPresupuestos2.Rows(i).Cells(0).Value, Boolean)

                If clPresupuesto = True Then


                    btnEnviar = True
                    Exit For

                End If
            Next

            ' When another user holds the lock, the button state is not touched at all, so it
            ' keeps whatever state it had before.
            If gg_usuario_bloqueo.Trim.Length = 0 Then
                If btnEnviar Then
                    btnMostrarPresupuesto.Enabled = True

                    btnMostrarPresupuesto.BackColor = Color.LightGray

                Else
                    btnMostrarPresupuesto.Enabled = False
                    ' The disabled colour is RGB 204,204,204, which is distinct from the LightGray
                    ' used when the button is enabled.
                    btnMostrarPresupuesto.BackColor = Color.FromArgb(204, 204, 204)
                End If
            End If


        Catch ex As Exception
        Finally
            AddHandler _budgetDataSet.Tables("ppto_cabecera").ColumnChanged, AddressOf OnSelectionColumnChanged
        End Try
    End Sub

    ''' <summary>
    ''' Copies the start date text into the end date picker, which sets the date range to a single
    ''' day by default.
    ''' </summary>
    Private Sub CopyDateFromToDateTo(sender As System.Object, e As System.EventArgs)
        dtpFechaV2.Text = dtpFechaV1.Text
    End Sub
End Class
End Namespace
