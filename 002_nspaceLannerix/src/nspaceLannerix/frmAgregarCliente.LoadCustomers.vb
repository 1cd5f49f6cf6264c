' Fills the customer-picker form's filter combo boxes and its customer list from the database
' through the shared adapter gg_ad and connection gg_cnLanneRix. LoadCustomers first optionally
' rebuilds each combo's table, with a placeholder "all" row added before the database rows. It
' then runs one customer query chosen by the form's FilterMode and the _firstFilter, _secondFilter
' and _thirdFilter fields and copies the rows into ClientList. Finally it sorts the list,
' optionally selects a customer, and shows the row count. Any exception is written to the log
' rather than raised to the caller.
Imports DataLayer.DL_General
Imports System.Data.OleDb

Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When customersOnly is True the combo rebuild is skipped and only the list is reloaded.
    ''' selectCode, when not blank, names the customer to select once the list is filled.
    ''' </summary>
    Private Sub LoadCustomers(ByVal customersOnly As Boolean, Optional ByVal selectCode As String = "")
        Dim ds As New DataSet
        Try

            If Not customersOnly Then

                ' Setting DataSource or Text on a combo can raise SelectedIndexChanged, so the
                ' handler is detached while binding and re-attached afterwards to keep
                ' RefreshDependentComboBoxes from running on half-built data.
                RemoveHandler StateCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes

                Dim dt As New DataTable("ProvCli")

                dt.Columns.Add(New DataColumn("prov_cli"))
                dt.Columns.Add(New DataColumn("prov_con_cli"))
                ds.Tables.Add(dt)
                Dim row As DataRow = ds.Tables("ProvCli").NewRow
                row("prov_cli") = ""
                row("prov_con_cli") = "-- " & traducir("Todas") & " --"
                ds.Tables("ProvCli").Rows.Add(row)

                ' The inner UNION merges provinces from Clientes rows with ban_cli=0 and from
                ' every Clientes_prv row, dropping duplicates, so a province found in both tables
                ' appears once. len()>0 drops empty and null values.
                gg_ad = New OleDbDataAdapter("SELECT prov_cli, prov_cli AS prov_con_cli FROM (SELECT prov_cli FROM Clientes WHERE len(prov_cli)>0 and ban_cli=0 UNION SELECT prov_cli FROM Clientes_prv WHERE len(prov_cli)>0) t order by prov_cli", gg_cnLanneRix)
                ' DataSet table lookup ignores case when only one table matches, so "provCli"
                ' resolves to the "ProvCli" table built above. The database rows are appended
                ' after the placeholder, which stays at index 0.
                gg_ad.Fill(ds, "provCli")

                ' The count is at least 1 because of the placeholder, so the binding runs even
                ' when the query returns no provinces; Rows(0) is then the "all" entry that
                ' becomes the displayed text.
                If ds.Tables("provCli").Rows.Count > 0 Then
                    StateCombo.DataSource = ds.Tables("ProvCli").DefaultView
                    StateCombo.ValueMember = ds.Tables("provCli").Columns(0).ToString
                    StateCombo.DisplayMember = ds.Tables("provCli").Columns(1).ToString
                    StateCombo.Text = ds.Tables("ProvCli").Rows(0).Item(1)
                End If

                AddHandler StateCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes

                RemoveHandler CityCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes

                dt = New DataTable("LocCli")

                dt.Columns.Add(New DataColumn("loc_cli"))
                dt.Columns.Add(New DataColumn("loc_con_cli"))
                ds.Tables.Add(dt)

                row = ds.Tables("LocCli").NewRow
                row("loc_cli") = ""
                row("loc_con_cli") = "-- " & traducir("Todas") & " --"
                ds.Tables("LocCli").Rows.Add(row)

                ' Same merge as for provinces, applied to the locality column.
                gg_ad = New OleDbDataAdapter("SELECT loc_cli, loc_cli AS loc_con_cli FROM (SELECT loc_cli FROM Clientes WHERE len(loc_cli)>0 and ban_cli=0 UNION SELECT loc_cli FROM Clientes_prv WHERE len(loc_cli)>0) t order by loc_cli", gg_cnLanneRix)
                gg_ad.Fill(ds, "locCli")

                If ds.Tables("locCli").Rows.Count > 0 Then
                    CityCombo.DataSource = ds.Tables("LocCli").DefaultView
                    CityCombo.ValueMember = ds.Tables("locCli").Columns(0).ToString
                    CityCombo.DisplayMember = ds.Tables("locCli").Columns(1).ToString
                    CityCombo.Text = ds.Tables("LocCli").Rows(0).Item(1)

                End If

                AddHandler CityCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes

                dt = New DataTable("Pais")

                dt.Columns.Add(New DataColumn("cod_pais"))
                dt.Columns.Add(New DataColumn("pais"))
                ds.Tables.Add(dt)

                row = ds.Tables("Pais").NewRow
                row("cod_pais") = ""
                row("pais") = "-- " & traducir("Todos") & " --"
                ds.Tables("Pais").Rows.Add(row)

                ' No query fills the country table, so CountryCombo is bound to the single "all"
                ' entry.
                If ds.Tables("Pais").Rows.Count > 0 Then
                    CountryCombo.DataSource = ds.Tables("Pais").DefaultView
                    CountryCombo.ValueMember = ds.Tables("Pais").Columns(0).ToString
                    CountryCombo.DisplayMember = ds.Tables("Pais").Columns(1).ToString
                    CountryCombo.Text = ds.Tables("Pais").Rows(0).Item(1)
                End If

                dt = New DataTable("Oficina")

                dt.Columns.Add(New DataColumn("cod_oficina"))
                dt.Columns.Add(New DataColumn("oficina"))
                ds.Tables.Add(dt)

                row = ds.Tables("Oficina").NewRow
                row("cod_oficina") = ""
                row("oficina") = "-- " & traducir("Todos") & " --"
                ds.Tables("Oficina").Rows.Add(row)

                ' As with countries, SalesRepCombo receives only the placeholder row.
                If ds.Tables("Oficina").Rows.Count > 0 Then
                    SalesRepCombo.DataSource = ds.Tables("Oficina").DefaultView
                    SalesRepCombo.ValueMember = ds.Tables("Oficina").Columns(0).ToString
                    SalesRepCombo.DisplayMember = ds.Tables("Oficina").Columns(1).ToString
                    SalesRepCombo.Text = ds.Tables("Oficina").Rows(0).Item(1)
                End If

                dt = New DataTable("Fam")

                dt.Columns.Add(New DataColumn("cod_cat"))
                dt.Columns.Add(New DataColumn("categoria"))
                ds.Tables.Add(dt)

                row = ds.Tables("Fam").NewRow
                row("cod_cat") = ""
                row("categoria") = "-- " & traducir("Todas") & " --"
                ds.Tables("Fam").Rows.Add(row)

                ' The LEFT JOIN keeps customers without a matching category, which yields a row
                ' whose cod_cat and categoria are null.
                gg_ad = New OleDbDataAdapter("SELECT distinct c.cod_cat, c.categoria FROM Clientes a LEFT JOIN Categorias c ON a.cod_categoria_cli=c.cod_cat order by c.categoria", gg_cnLanneRix)
                gg_ad.Fill(ds, "fam")

                ' Each category name, placeholder included, is passed through traducir before
                ' binding; a null name becomes an empty string through ToString first.
                For Each category As DataRow In ds.Tables("fam").Rows
                    category("categoria") = traducir(category("categoria").ToString)
                Next

                If ds.Tables("fam").Rows.Count > 0 Then
                    CategoryCombo.DataSource = ds.Tables("fam").DefaultView
                    CategoryCombo.ValueMember = ds.Tables("fam").Columns(0).ToString
                    CategoryCombo.DisplayMember = ds.Tables("Fam").Columns(1).ToString
                    CategoryCombo.Text = ds.Tables("Fam").Rows(0).Item(1)
                End If

                dt = New DataTable("Est")

                dt.Columns.Add(New DataColumn("id_cmp"))
                dt.Columns.Add(New DataColumn("est"))
                ds.Tables.Add(dt)

                row = ds.Tables("Est").NewRow
                row("id_cmp") = ""
                row("est") = "-- " & traducir("Todas") & " --"
                ds.Tables("Est").Rows.Add(row)

                ' The state list comes from the Estados table, not from customers, so states with
                ' no customers still appear.
                gg_ad = New OleDbDataAdapter("SELECT id_cmp, est FROM Estados WHERE Len(est)>0 ORDER BY est", gg_cnLanneRix)
                gg_ad.Fill(ds, "est")

                For Each state As DataRow In ds.Tables("est").Rows
                    state("est") = traducir(state("est").ToString)
                Next

                If ds.Tables("est").Rows.Count > 0 Then
                    TypeCombo.DataSource = ds.Tables("est").DefaultView
                    TypeCombo.ValueMember = ds.Tables("est").Columns(0).ToString
                    TypeCombo.DisplayMember = ds.Tables("Est").Columns(1).ToString
                    TypeCombo.Text = ds.Tables("Est").Rows(0).Item(1)
                End If

            End If

            ' Every case fills a table named "clientes". A FilterMode not listed here leaves that
            ' table absent, so the loop below fails after the list is cleared, and the catch block
            ' logs it.
            Select Case FilterMode
                Case "" 'Caso en que recargamos todos los clientes
                    gg_ad = New OleDbDataAdapter("SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes ORDER BY nom_cli", gg_cnLanneRix)
                    gg_ad.Fill(ds, "clientes")

                Case "area"
                    ' The filter values are joined into the SQL text as they are, so they must
                    ' already be valid numeric literals for these columns.
                    gg_ad = New OleDbDataAdapter("SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes WHERE id_area_cli = " + _firstFilter + " ORDER BY nom_cli", gg_cnLanneRix)
                    gg_ad.Fill(ds, "clientes")

                Case "grupo"
                    ' The group filter searches both customer tables; the UNION removes a customer
                    ' that appears with identical values in both.
                    gg_ad = New OleDbDataAdapter("SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM (SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes WHERE cod_categoria_cli = " & _secondFilter & " UNION SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes_prv WHERE cod_categoria_cli = " & _secondFilter & ") t ORDER BY nom_cli", gg_cnLanneRix)
                    gg_ad.Fill(ds, "clientes")

                Case "est"
                    gg_ad = New OleDbDataAdapter("SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM (SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes WHERE id_cmp_cli = " & _thirdFilter & " UNION SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes_prv WHERE id_cmp_cli = " & _thirdFilter & ") t ORDER BY nom_cli", gg_cnLanneRix)
                    gg_ad.Fill(ds, "clientes")

                Case "provincias"
                    ' OleDb binds parameters by position, so the "?" receives the trimmed text box
                    ' value and the "@prov_cli" name has no effect.
                    gg_ad = New OleDbDataAdapter("SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes WHERE prov_cli = ? ORDER BY nom_cli", gg_cnLanneRix)
                    gg_ad.SelectCommand.Parameters.AddWithValue("@prov_cli", SearchPostalCodeTextBox.Text.Trim)
                    gg_ad.Fill(ds, "clientes")

                Case "fechas_alta"
                    ' Convert.ToDateTime throws if the picker text cannot be parsed, which ends in
                    ' the catch block.
                    Dim fechaDesde As String = FechaGenerica(Convert.ToDateTime(StartDatePicker.Text))
                    Dim fechaHasta As String = FechaGenerica(Convert.ToDateTime(ExpiryDatePicker.Text))

                    ' If either converted date is Nothing, the method leaves before the list is
                    ' cleared, so the previous results stay visible.
                    If fechaDesde Is Nothing Or fechaHasta Is Nothing Then
                        Exit Sub
                    End If

                    ' The # delimiters mark date literals in the SQL, and BETWEEN includes both
                    ' end dates; only customers with ban_cli=0 are returned.
                    gg_ad = New OleDbDataAdapter("SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes WHERE (fecha BETWEEN #" & fechaDesde & "# AND #" & fechaHasta & "# And ban_cli=0) ORDER BY nom_cli", gg_cnLanneRix)
                    gg_ad.Fill(ds, "clientes")
                Case "fechas_vto"
                    Dim vigorDesde As String = FechaGenerica(Convert.ToDateTime(EndDatePicker.Text))
                    Dim vigorHasta As String = FechaGenerica(Convert.ToDateTime(BirthDatePicker.Text))

                    If vigorDesde Is Nothing Or vigorHasta Is Nothing Then
                        Exit Sub
                    End If

                    ' Same pattern as the registration-date range, applied to the f_vigor column.
                    gg_ad = New OleDbDataAdapter("SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes WHERE (f_vigor BETWEEN #" & vigorDesde & "# AND #" & vigorHasta & "# and ban_cli=0) ORDER BY nom_cli", gg_cnLanneRix)
                    gg_ad.Fill(ds, "clientes")

            End Select


            ' Clearing here, after the query has succeeded, means a failed query in a date case
            ' leaves the old list intact.
            ClientList.Items.Clear()

            For Each f As DataRow In ds.Tables("clientes").Rows
                Dim item As New ListViewItem

                ' The code becomes the item text and the next four values become subitems in
                ' order, so subitem 1 is the name, followed by tax id, phone and locality; the
                ' province and ban_cli columns are loaded but not shown.
                item.Text = f("cod_cli")
                item.SubItems.Add(f("nom_cli").ToString)
                item.SubItems.Add(f("cif_cli").ToString)
                item.SubItems.Add(f("telf_cli").ToString)
                item.SubItems.Add(f("loc_cli").ToString)
                ClientList.Items.Add(item)

            Next

            ' This calls the form's column-click handling as if the header of column 1, the name
            ' column, had been clicked.
            OnColumnClick(ClientList, New System.Windows.Forms.ColumnClickEventArgs(1))

            If selectCode.Trim.Length > 0 Then
                ' FindItemWithText selects the first item whose text or any subitem starts with
                ' selectCode. When nothing matches, it returns Nothing, and no item is selected.
                Dim match As ListViewItem = ClientList.FindItemWithText(selectCode)
                If match IsNot Nothing Then
                    ' The match's index is used to select the same item in ClientList.Items.
                    ClientList.Items(match.Index).Selected = True
                End If
            End If

            ' The number shown is the count of rows loaded by the active filter, not of all
            ' customers in the database.
            StatusLabel.Text = traducir("--Todos los Clientes--") + " (" + CStr(ds.Tables("clientes").Rows.Count) + ")"

        Catch ex As Exception
            ' The exception is logged with the failing method's name and full text and then
            ' swallowed, so the form stays open with whatever the controls held when the error
            ' occurred.
            escribirFicheroLog("Error en " & ex.TargetSite.Name & ". Descripcion: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form.
    ''' </summary>
    Private Sub CloseForm()
        Me.Close()
    End Sub

End Class
End Namespace
