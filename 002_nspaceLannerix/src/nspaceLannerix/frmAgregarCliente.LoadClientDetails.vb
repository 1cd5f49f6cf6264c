' Drives a client picker form. Selecting a row in the client list loads that client's record into
' the edit controls, shows whether another user holds a lock on it, and restores the period combo
' boxes. Pressing Enter or the accept button stores the chosen id in the shared gg_id_cliente and
' closes the form with DialogResult.OK. A collapsible search panel enables only the inputs that
' match the chosen radio button. Each filter input's change event stores its value in a field and
' calls LoadCustomers to query again. The _isLoading flag is shared state: LoadClientDetails
' raises it for the whole load, so OnNameTextChanged does not count the program's own field fills
' as pending user changes.
Imports App.Text
Imports DataLayer.DL_General

Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form

    'variable que indica si ha habido modificaciones en el proceso de edicion
    Private Sub LoadClientDetails()
        ' Loads the selected client. It clears old validator errors, reads the id from the first
        ' column of the selected row, shows any lock, queries the table joined to the view, and
        ' fills the controls only when exactly one fetched row matches the id. _isLoading is reset
        ' in Finally, so change tracking is restored whether the load succeeds, exits early or
        ' fails.
        Dim mensajeRegistroBloqueo As String = ""
        Dim ds As New DataSet()
        Dim i As Integer = -1
        Dim vClientesRows As DataRow()
        Dim vClientesRow As DataRow
        Dim lvi As ListViewItem
        Try
            ' Returning here still runs Finally, which sets _isLoading to False.
            If Me.ClientList.SelectedItems.Count = 0 Then Exit Sub
            ' Raised before any control is written, so the text fills below do not set
            ' _hasPendingChanges through OnNameTextChanged.
            Me._isLoading = True
            ' Removes error markers left over from validating the previously shown client.
            Me.Validator.SetError(Me.CodeTextBox, "")
            Me.Validator.SetError(Me.EmailTextBox, "")
            Me.Validator.SetError(Me.SearchInput, "")
            Me.Validator.SetError(Me.PhoneInput, "")
            Me.Validator.SetError(Me.RemarksTextBox, "")

            Me._fieldsCleared = False

            ' The first column of the list row holds the numeric id. Non-numeric text makes CType
            ' throw, and the Catch then logs the error.
            gg_id_cliente = CType(Me.ClientList.SelectedItems(0).SubItems(0).Text, Integer)

            ' The panel is re-enabled and the lock label cleared before the lock check, so one
            ' client's lock state does not carry over to the next. The check below may disable the
            ' panel again.
            Me.ControlsPanel.Enabled = True
            Me.LockUserLabel.Text = ""


            ' A non-blank result counts as a lock. The panel is disabled and the label shows "El
            ' usuario" followed by the upper-cased result, so the record can be viewed but not
            ' edited.
            mensajeRegistroBloqueo = DataLayer.DL_General.registroBloqueado(gg_id_cliente, CamposCliente.entidadClientes)
            If mensajeRegistroBloqueo.Trim.Length > 0 Then
                Me.ControlsPanel.Enabled = False
                Me.LockUserLabel.Text = "El usuario " + mensajeRegistroBloqueo.ToUpper
            End If

            i = Me.ClientList.SelectedItems(0).Index

            ' Builds the query by joining strings: every column of nombreTabla plus campo7 from
            ' the view, inner-joined on the client code, with n appended after the join condition.
            ' Only clients present in both sources are returned. The shared gg_ad adapter holds
            ' it.
            gg_ad = New System.Data.OleDb.OleDbDataAdapter("select " + nombreTabla + ".*," + CamposCliente.vcliente + ".campo7 " + _
                    "from " + nombreTabla + " " + _
                    "inner join " + CamposCliente.vcliente + " " + _
                    "on " + nombreTabla + "." + CamposCliente.gg_codigo_cliente + "=" + CamposCliente.vcliente + ".CodigoCliente " + n, gg_cnLanneRix)
            ' The rows go into a table named after the view constant, and the lookups below find
            ' the table by that name.
            gg_ad.Fill(ds, CamposCliente.vcliente)

            If ds.Tables(CamposCliente.vcliente).Rows.Count > 0 Then
                ' Filters the in-memory table with an "id = value" expression. The number of
                ' matches picks the branch: 0 warns and appends rows, 1 fills the controls, and
                ' more than 1 matches neither branch, so nothing is filled.
                vClientesRows = ds.Tables(CamposCliente.vcliente).Select(CamposCliente.id_cliente + "= " + CStr(gg_id_cliente))
                If vClientesRows.Length = 0 Then
                    ' No fetched row has the selected id. After the message, every fetched row is
                    ' added to ClientList as code, name and alias. Items already in the list are
                    ' kept.
                    Msg(t._108, m._025, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
                    For Each vClientesRow In ds.Tables(CamposCliente.vcliente).Rows
                        lvi = New ListViewItem()
                        lvi.Text = vClientesRow(CamposCliente.CodigoCliente)
                        lvi.SubItems.Add(vClientesRow(CamposCliente.Cliente))
                        lvi.SubItems.Add(vClientesRow(CamposCliente.aliascliente))
                        Me.ClientList.Items.Add(lvi)
                    Next
                ElseIf vClientesRows.Length = 1 Then
                    ' Each value is converted with ToString, so a DBNull column shows as an empty
                    ' text box.
                    Me.CodeTextBox.Text = vClientesRows(0)(CamposCliente.Fecha).ToString
                    Me.SearchInput.Text = vClientesRows(0)(CamposCliente.Cliente).ToString
                    Me.CommentInput.Text = vClientesRows(0)(CamposCliente.CodigoCliente).ToString
                    Me.EmailTextBox.Text = vClientesRows(0)(CamposCliente.Empresa).ToString
                    Me.PhoneTextBox.Text = vClientesRows(0)(CamposCliente.Opcion).ToString
                    Me.NotesInput.Text = vClientesRows(0)(CamposCliente.Contacto).ToString
                    Me.AddressTextBox.Text = vClientesRows(0)("campo7").ToString
                    Me.RemarksTextBox.Text = vClientesRows(0)("").ToString
                    Me.CodeInput.Text = vClientesRows(0)("").ToString
                    Me.AddressInput.Text = vClientesRows(0)("").ToString
                    Me.PhoneInput.Text = vClientesRows(0)("").ToString
                    Me.FaxInput.Text = vClientesRows(0)("").ToString

                    ' The handlers are detached while both combos are reset to index 0, so
                    ' RefreshDependentComboBoxes does not run for these resets. They are attached
                    ' again afterwards so that later changes, including those below, still rebuild
                    ' the dependent lists.
                    RemoveHandler Me.StateCombo.SelectedIndexChanged, AddressOf Me.RefreshDependentComboBoxes
                    RemoveHandler Me.CityCombo.SelectedIndexChanged, AddressOf Me.RefreshDependentComboBoxes
                    Me.StateCombo.SelectedIndex = 0
                    Me.CityCombo.SelectedIndex = 0
                    AddHandler Me.StateCombo.SelectedIndexChanged, AddressOf Me.RefreshDependentComboBoxes
                    AddHandler Me.CityCombo.SelectedIndexChanged, AddressOf Me.RefreshDependentComboBoxes

                    ' Invoicing period: a stored type of "Dia" only rebuilds the dependants. Any
                    ' other type takes the stored values. A null falls back to CamposCliente.vpMes.
                    If Not IsNothing(vClientesRows(0)(CamposCliente.PeriodoFactura)) Then
                        If Not IsDBNull(vClientesRows(0)("")) Then
                            If vClientesRows(0)(CamposCliente.TipoPeriodoFactura).ToString = "Dia" Then
                                ' The handler is called directly with StateCombo as sender because
                                ' this branch does not change StateCombo, so no
                                ' SelectedIndexChanged event would rebuild the dependants.
                                RefreshDependentComboBoxes(Me.StateCombo, New System.EventArgs)

                                Me.CountryCombo.SelectedValue = u._004
                            Else
                                ' The handlers are attached again by now, so if this assignment
                                ' changes the index, the dependent lists are rebuilt before
                                ' CountryCombo gets its value.
                                Me.StateCombo.SelectedValue = vClientesRows(0)("").ToString

                                If Not IsNothing(vClientesRows(0)("")) Then
                                    If Not IsDBNull(vClientesRows(0)("")) Then
                                        Me.CountryCombo.SelectedValue = vClientesRows(0)("").ToString
                                    Else
                                        Me.CountryCombo.SelectedValue = u._005
                                    End If
                                Else
                                    Me.CountryCombo.SelectedValue = CamposCliente.vpDia
                                End If
                            End If
                        Else
                            ' The handler is called directly after vpMes is set, so the dependants
                            ' are rebuilt even if the selected index did not actually change.
                            Me.StateCombo.SelectedValue = CamposCliente.vpMes
                            RefreshDependentComboBoxes(Me.StateCombo, New System.EventArgs)
                            Me.CountryCombo.SelectedValue = u._004
                        End If
                    Else
                        ' Reached when the period value is Nothing: StateCombo takes vpAño and
                        ' CountryCombo takes u._005.
                        Me.StateCombo.SelectedValue = CamposCliente.vpAño
                        RefreshDependentComboBoxes(Me.StateCombo, New System.EventArgs)
                        Me.CountryCombo.SelectedValue = u._005
                    End If

                    ' Recurring period: a stored type of "Dia" only rebuilds the dependants. Any
                    ' other type takes the stored period and start day. A null type falls back to
                    ' CamposCliente.vpDia.
                    If Not IsNothing(vClientesRows(0)(CamposCliente.PeriodoPeriodico)) Then
                        If Not IsDBNull(vClientesRows(0)(CamposCliente.TipoPeriodoPeriodico)) Then
                            If vClientesRows(0)(CamposCliente.TipoPeriodoPeriodico).ToString = "Dia" Then
                                ' Same pattern as the invoicing block, applied to CityCombo and
                                ' SalesRepCombo: the "Dia" type only triggers a rebuild of the
                                ' dependants.
                                RefreshDependentComboBoxes(Me.CityCombo, New System.EventArgs)
                                Me.SalesRepCombo.SelectedValue = u._005
                            Else
                                ' The stored period is assigned through the re-attached handler,
                                ' so SalesRepCombo is set after its list has been rebuilt.
                                Me.CityCombo.SelectedValue = vClientesRows(0)("PeriodoPeriodico").ToString
                                If Not IsNothing(vClientesRows(0)("diainiciocliente")) Then
                                    If Not IsDBNull(vClientesRows(0)("")) Then
                                        Me.SalesRepCombo.SelectedValue = vClientesRows(0)("").ToString
                                    Else
                                        Me.SalesRepCombo.SelectedValue = "Dia"
                                    End If
                                Else
                                    Me.SalesRepCombo.SelectedValue = u._005
                                End If
                            End If
                        Else
                            ' A DBNull type falls back to vpDia, with an explicit rebuild in case
                            ' the index did not change.
                            Me.CityCombo.SelectedValue = CamposCliente.vpDia
                            RefreshDependentComboBoxes(Me.CityCombo, New System.EventArgs)
                            Me.SalesRepCombo.SelectedValue = u._005
                        End If
                    Else
                        ' A Nothing period falls back to u._004 and a SalesRepCombo value of
                        ' "Dia".
                        Me.CityCombo.SelectedValue = u._004
                        RefreshDependentComboBoxes(Me.CityCombo, New System.EventArgs)
                        Me.SalesRepCombo.SelectedValue = "Dia"
                    End If

                    ' The diainicio column goes to TypeCombo. DBNull falls back to u._004 and
                    ' Nothing to vpAño.
                    If Not IsNothing(vClientesRows(0)("diainicio")) Then
                        If Not IsDBNull(vClientesRows(0)("diainicio")) Then
                            Me.TypeCombo.SelectedValue = vClientesRows(0)("diainicio").ToString
                        Else
                            Me.TypeCombo.SelectedValue = u._004
                        End If
                    Else
                        Me.TypeCombo.SelectedValue = CamposCliente.vpAño
                    End If

                    ' CategoryCombo takes diainiciocliente as text, and both null paths fall back
                    ' to "Dia".
                    If Not IsNothing(vClientesRows(0)("diainiciocliente")) Then
                        If Not IsDBNull(vClientesRows(0)("")) Then
                            Me.CategoryCombo.SelectedValue = vClientesRows(0)("diainiciocliente").ToString
                        Else
                            Me.CategoryCombo.SelectedValue = "Dia"
                        End If
                    Else
                        Me.CategoryCombo.SelectedValue = "Dia"
                    End If
                    ' Leaves after a full fill. Finally still clears _isLoading.
                    Exit Sub
                End If
            Else
                ' An empty query result empties the client list entirely.
                Me.ClientList.Items.Clear()
            End If
        Catch exc As Exception
            ' Exceptions are logged to the file, not rethrown, so the form stays open and the
            ' controls keep whatever they held when the failure happened.
            escribirFicheroLog(t._113 + exc.TargetSite.Name + t._109 + exc.ToString)
        Finally
            Me._isLoading = False
        End Try
    End Sub
    ''' <summary>
    ''' Pressing Enter accepts the highlighted client. ChrW(Keys.Enter) is the carriage-return
    ''' character. With no selection, SelectedItems(0) throws, the Catch logs it, and the form stays
    ''' open.
    ''' </summary>
    Private Sub OnSelectKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Try
            If e.KeyChar = ChrW(Keys.Enter) Then
                ' The id is stored before DialogResult is set and the form closes, so
                ' gg_id_cliente already holds the choice by the time the dialog returns.
                gg_id_cliente = CType(Me.ClientList.SelectedItems(0).SubItems(0).Text, Integer)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch exc As Exception
            escribirFicheroLog(t._113 + exc.TargetSite.Name + a._002 + exc.ToString)
        End Try
    End Sub
    Private Sub OnAcceptClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Unlike the Enter path, a click with no selection returns quietly without logging
            ' anything.
            If Me.ClientList.SelectedItems.Count = 0 Then Exit Sub
            gg_id_cliente = CType(Me.ClientList.SelectedItems(0).SubItems(0).Text, Integer)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch exc As Exception
            escribirFicheroLog(t._113 + exc.TargetSite.Name + u._001 + exc.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each header click installs a new comparer built from the clicked column and the current
    ''' flag, then inverts the flag. Repeated clicks therefore pass True, False, True and so on.
    ''' Assigning ListViewItemSorter makes the ListView sort immediately.
    ''' </summary>
    Private Sub OnColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs)
        Me.ClientList.ListViewItemSorter = New ListViewItemComparer(e.Column, Me._isInitialState)
        If Me._isInitialState Then
            Me._isInitialState = False
        Else
            Me._isInitialState = True
        End If
    End Sub
    ''' <summary>
    ''' Counts only user edits as pending changes. Fills made during LoadClientDetails are skipped
    ''' by the _isLoading guard.
    ''' </summary>
    Private Sub OnNameTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If _isLoading = True Then Exit Sub

        Me._hasPendingChanges = True
    End Sub
    ''' <summary>
    ''' Tag holds the panel state, where "Normal" means collapsed. Expanding shrinks the list by the
    ''' group box height plus 10. For example, a 300-pixel list with a 120-pixel group box becomes
    ''' 170, and collapsing adds the same 130 back. If Tag is Nothing it does not equal "Normal", so
    ''' the first call collapses.
    ''' </summary>
    Private Sub ToggleDetailsPanel(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.SearchClientButton.Tag = "Normal" Then
                Me.ClientList.Height = Me.ClientList.Height - Me.SearchGroupBox.Height - 10
                Me.SearchClientButton.Tag = "Extendida"
                ' Focus goes to the phone box only if phone search was already the chosen mode.
                If Me.SearchByPhoneRadio.Checked Then
                    Me.SearchPhoneTextBox.Focus()
                End If
                Me.SearchGroupBox.Enabled = True
                Me.SearchByCodeRadio.Enabled = True
                Me.SearchByNameRadio.Enabled = True
                Me.SearchByPhoneRadio.Enabled = True
                Exit Sub
            End If
            Me.ClientList.Height = Me.ClientList.Height + Me.SearchGroupBox.Height + 10
            Me.SearchClientButton.Tag = "Normal"
            Me.SearchGroupBox.Enabled = False
            Me.SearchByCodeRadio.Enabled = False
            Me.SearchByNameRadio.Enabled = False
            Me.SearchByPhoneRadio.Enabled = False
            ' Collapsing switches the search back to show-all, so no single-field filter stays
            ' selected while its inputs are hidden.
            Me.SearchAllRadio.Checked = True
        Catch exc As Exception
            escribirFicheroLog(t._107 + exc.TargetSite.Name + _104 + exc.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the search inputs for the checked radio button. Only that mode's inputs are enabled
    ''' and focused, and all four text boxes are cleared. The date pickers are reset to today in
    ''' every mode except the two that use them, so a date range entered there is kept.
    ''' </summary>
    Private Sub UpdateModeLayout(ByVal sender As Object, ByVal e As EventArgs)
        Dim exc As Exception
        Try
            If Me.SearchByPhoneRadio.Checked Then
                Me.SearchCodeTextBox.Enabled = False
                Me.SearchNameTextBox.Enabled = False
                Me.SearchPhoneTextBox.Enabled = True
                Me.SearchPostalCodeTextBox.Enabled = False
                Me.StartDatePicker.Enabled = False
                Me.ExpiryDatePicker.Enabled = False
                Me.EndDatePicker.Enabled = False
                Me.BirthDatePicker.Enabled = False
                ' Focus is set before clearing, so the cursor is already in the enabled box when
                ' its text empties.
                Me.SearchPhoneTextBox.Focus()
                Me.SearchCodeTextBox.Text = ""
                Me.SearchNameTextBox.Text = ""
                Me.SearchPhoneTextBox.Text = ""
                Me.SearchPostalCodeTextBox.Text = ""
                Me.StartDatePicker.Text = Date.Today.ToShortDateString
                Me.ExpiryDatePicker.Text = Date.Today.ToShortDateString
                Me.EndDatePicker.Text = Date.Today.ToShortDateString
                Me.BirthDatePicker.Text = Date.Today.ToShortDateString
            ElseIf Me.SearchByNameRadio.Checked Then
                Me.SearchCodeTextBox.Enabled = False
                Me.SearchNameTextBox.Enabled = True
                Me.SearchPhoneTextBox.Enabled = False
                Me.SearchPostalCodeTextBox.Enabled = False
                Me.StartDatePicker.Enabled = False
                Me.ExpiryDatePicker.Enabled = False
                Me.EndDatePicker.Enabled = False
                Me.BirthDatePicker.Enabled = False
                Me.SearchNameTextBox.Focus()
                Me.SearchCodeTextBox.Text = ""
                Me.SearchNameTextBox.Text = ""
                Me.SearchPhoneTextBox.Text = ""
                Me.SearchPostalCodeTextBox.Text = ""
                Me.StartDatePicker.Text = Date.Today.ToShortDateString
                Me.ExpiryDatePicker.Text = Date.Today.ToShortDateString
                Me.EndDatePicker.Text = Date.Today.ToShortDateString
                Me.BirthDatePicker.Text = Date.Today.ToShortDateString
            ElseIf Me.SearchByCodeRadio.Checked Then
                Me.SearchCodeTextBox.Enabled = True
                Me.SearchNameTextBox.Enabled = False
                Me.SearchPhoneTextBox.Enabled = False
                Me.SearchPostalCodeTextBox.Enabled = False
                Me.StartDatePicker.Enabled = False
                Me.ExpiryDatePicker.Enabled = False
                Me.EndDatePicker.Enabled = False
                Me.BirthDatePicker.Enabled = False
                Me.SearchCodeTextBox.Focus()
                Me.SearchCodeTextBox.Text = ""
                Me.SearchNameTextBox.Text = ""
                Me.SearchPhoneTextBox.Text = ""
                Me.SearchPostalCodeTextBox.Text = ""
                Me.StartDatePicker.Text = Date.Today.ToShortDateString
                Me.ExpiryDatePicker.Text = Date.Today.ToShortDateString
                Me.EndDatePicker.Text = Date.Today.ToShortDateString
                Me.BirthDatePicker.Text = Date.Today.ToShortDateString
            ElseIf Me.ClientTypeRadio.Checked Then
                Me.SearchCodeTextBox.Enabled = False
                Me.SearchNameTextBox.Enabled = False
                Me.SearchPhoneTextBox.Enabled = False
                Me.SearchPostalCodeTextBox.Enabled = True
                Me.StartDatePicker.Enabled = False
                Me.ExpiryDatePicker.Enabled = False
                Me.EndDatePicker.Enabled = False
                Me.BirthDatePicker.Enabled = False
                Me.SearchPostalCodeTextBox.Focus()
                Me.SearchCodeTextBox.Text = ""
                Me.SearchNameTextBox.Text = ""
                Me.SearchPhoneTextBox.Text = ""
                Me.SearchPostalCodeTextBox.Text = ""
                Me.StartDatePicker.Text = Date.Today.ToShortDateString
                Me.ExpiryDatePicker.Text = Date.Today.ToShortDateString
                Me.EndDatePicker.Text = Date.Today.ToShortDateString
                Me.BirthDatePicker.Text = Date.Today.ToShortDateString
            ElseIf Me.ClientKindRadio.Checked Then
                Me.SearchCodeTextBox.Enabled = False
                Me.SearchNameTextBox.Enabled = False
                Me.SearchPhoneTextBox.Enabled = False
                Me.SearchPostalCodeTextBox.Enabled = False
                ' This mode enables the start and expiry pickers and keeps their current dates
                ' rather than resetting them.
                Me.StartDatePicker.Enabled = True
                Me.ExpiryDatePicker.Enabled = True
                Me.EndDatePicker.Enabled = False
                Me.BirthDatePicker.Enabled = False
                Me.StartDatePicker.Focus()
                Me.SearchCodeTextBox.Text = ""
                Me.SearchNameTextBox.Text = ""
                Me.SearchPhoneTextBox.Text = ""
                Me.SearchPostalCodeTextBox.Text = ""
            ElseIf Me.MaleRadio.Checked Then
                Me.SearchCodeTextBox.Enabled = False
                Me.SearchNameTextBox.Enabled = False
                Me.SearchPhoneTextBox.Enabled = False
                Me.SearchPostalCodeTextBox.Enabled = False
                Me.StartDatePicker.Enabled = False
                Me.ExpiryDatePicker.Enabled = False
                ' This mode enables the end and birth pickers, and those two keep their dates too.
                Me.EndDatePicker.Enabled = True
                Me.BirthDatePicker.Enabled = True
                Me.EndDatePicker.Focus()
                Me.SearchCodeTextBox.Text = ""
                Me.SearchNameTextBox.Text = ""
                Me.SearchPhoneTextBox.Text = ""
                Me.SearchPostalCodeTextBox.Text = ""
            ElseIf Me.SearchAllRadio.Checked Then
                ' Show-all disables every input and resets every value, so no filter value is left
                ' behind.
                Me.SearchCodeTextBox.Enabled = False
                Me.SearchNameTextBox.Enabled = False
                Me.SearchPhoneTextBox.Enabled = False
                Me.SearchPostalCodeTextBox.Enabled = False
                Me.StartDatePicker.Enabled = False
                Me.ExpiryDatePicker.Enabled = False
                Me.EndDatePicker.Enabled = False
                Me.BirthDatePicker.Enabled = False
                Me.SearchCodeTextBox.Text = ""
                Me.SearchNameTextBox.Text = ""
                Me.SearchPhoneTextBox.Text = ""
                Me.SearchPostalCodeTextBox.Text = ""
                Me.StartDatePicker.Text = Date.Today.ToShortDateString
                Me.ExpiryDatePicker.Text = Date.Today.ToShortDateString
                Me.EndDatePicker.Text = Date.Today.ToShortDateString
                Me.BirthDatePicker.Text = Date.Today.ToShortDateString
            End If
        Catch exc
            escribirFicheroLog("" + exc.TargetSite.Name + t._109 + exc.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each filter handler stores its input in its own field, clears FilterMode, and calls
    ''' LoadCustomers(True, ""). The list is therefore queried again on every text or date change.
    ''' </summary>
    Private Sub OnSearchCodeChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me._firstFilter = Me.SearchCodeTextBox.Text
        Me.FilterMode = ""
        Me.LoadCustomers(True, "")
    End Sub
    Private Sub OnSearchNameChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me._secondFilter = Me.SearchNameTextBox.Text
        Me.FilterMode = ""
        Me.LoadCustomers(True, "")
    End Sub
    Private Sub OnSearchPhoneChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me._thirdFilter = Me.SearchPhoneTextBox.Text
        Me.FilterMode = ""
        Me.LoadCustomers(True, "")
    End Sub
    ''' <summary>
    ''' The postal code text is kept in _savedPostalCodeText, which LoadCustomers reads like the
    ''' other filter fields.
    ''' </summary>
    Private Sub OnSearchPostalCodeChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me._savedPostalCodeText = Me.SearchPostalCodeTextBox.Text
        Me.FilterMode = ""
        Me.LoadCustomers(True, "")
    End Sub
    ''' <summary>
    ''' The date pickers store their Text, which is the formatted date, not a Date value.
    ''' </summary>
    Private Sub OnStartDateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me._savedStartDateText = Me.StartDatePicker.Text
        Me.FilterMode = ""
        Me.LoadCustomers(True, "")
    End Sub
    Private Sub OnExpiryDateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me._savedExpiryDateText = Me.ExpiryDatePicker.Text
        Me.FilterMode = ""
        Me.LoadCustomers(True, "")
    End Sub
    Private Sub OnEndDateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me._savedEndDateText = Me.EndDatePicker.Text
        Me.FilterMode = ""
        Me.LoadCustomers(True, "")
    End Sub
    Private Sub OnBirthDateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me._savedBirthDateText = Me.BirthDatePicker.Text
        Me.FilterMode = ""
        Me.LoadCustomers(True, "")
    End Sub
    ''' <summary>
    ''' Only ever shows DetailsPanel; nothing in this method hides it again.
    ''' </summary>
    Private Sub ToggleExtraField(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.DetailsPanel.Visible Then
            Me.DetailsPanel.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The refresh click does not reload the list; it calls ExportToExcel.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As EventArgs)
        ExportToExcel()
    End Sub
End Class
End Namespace
