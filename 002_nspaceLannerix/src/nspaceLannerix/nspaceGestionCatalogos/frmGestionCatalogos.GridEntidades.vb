' Sets up and drives the catalog-entity tariff grid of the catalog management form. ConfigureGrid
' binds an entity grid to the tbl_Catalogos_Entidades table of CatalogDataSet, then hides, orders,
' sizes, renames and locks its columns and adds lookup combo columns, with the ShowExtendedColumns
' flag and the shared amount-restriction flag choosing variants. ToggleExtendedColumns flips that
' flag and reapplies ConfigureGrid to the first two panels of the layout.
' OnEntityCurrentCellChanged, which ConfigureGrid hooks, mirrors the current row as a selection in
' the third panel's grid. LoadTariffCodes fills _catalogItems with the current budget's tariff
' codes through the shared OleDb connection, and failures go to the log file rather than to the
' user.
Imports DataLayer.DL_General
Imports App.Text

Namespace nspaceLannerix.nspaceGestionCatalogos
Partial Public Class frmGestionCatalogos
    Inherits Form

#Region " Declaraciones "
#End Region

#Region " Tab Fabricantes / Catálogos / Entidades "
    ''' <summary>
    ''' Builds the whole column layout of the panel's entity grid in one pass. The same method
    ''' reruns whenever ShowExtendedColumns changes, so header texts, widths and visibility follow
    ''' the current flag value.
    ''' </summary>
    Friend Sub ConfigureGrid(ByVal panel As panelTarifasEntidades)

        ' Combo columns created here and appended after the bound columns. Their DisplayIndex
        ' values place them after the reordered bound columns, except for the tariff type column,
        ' which goes to position 8.
        Dim productCountColumn As DataGridViewComboBoxColumn
        Dim catalogNameColumn As DataGridViewComboBoxColumn
        Dim priceColumn As DataGridViewComboBoxColumn
        Dim vatColumn As DataGridViewComboBoxColumn
        Dim tariffTypeColumn As DataGridViewComboBoxColumn

        Try
            ' Unhooks the cell handler before rebinding and reshaping the grid, so layout changes
            ' don't fire row mirroring midway. Removing a handler that isn't attached does
            ' nothing, so the first call is harmless.
            RemoveHandler panel.EntityGrid().CurrentCellChanged, AddressOf OnEntityCurrentCellChanged
            ' Binding to the table generates one bound column per table column, named after it.
            ' Every later lookup by name depends on these names matching the table's column names
            ' exactly.
            panel.EntityGrid().DataSource = CatalogDataSet.Tables("tbl_Catalogos_Entidades")
            panel.EntityGrid().Font = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
            ' The name indexer of the column collection returns Nothing for an unknown name, so
            ' any property set on a missing column raises an exception. Control then jumps to the
            ' Catch, the remaining configuration is skipped, and the Finally still rehooks the
            ' handlers.
            panel.EntityGrid().Columns("ID").Visible = False
            panel.EntityGrid().Columns("Num. Prod. Faltantes").Visible = False
            panel.EntityGrid().Columns("Cod_Entidad_ICS").Visible = False
            panel.EntityGrid().Columns("Gastos Envío Fijo").Visible = False
            panel.EntityGrid().Columns("Gastos Envio (%)").Visible = False
            panel.EntityGrid().Columns("Tipo Tarifa").Visible = False
            panel.EntityGrid().Columns("TAC_Catalogo_Entidad").Visible = False
            panel.EntityGrid().Columns("PVD Manual").Visible = False
            panel.EntityGrid().Columns("PVD Automático").Visible = False
            panel.EntityGrid().Columns("Decomiso").Visible = False
            panel.EntityGrid().Columns("PVR Catálogo").Visible = False
            panel.EntityGrid().Columns("ID_Pais").Visible = False
            panel.EntityGrid().Columns("Tipo IVA").Visible = False
            panel.EntityGrid().Columns("Nom. Fabricante").Visible = False
            panel.EntityGrid().Columns("Dto Fábrica (%)").Visible = False
            panel.EntityGrid().Columns("Cod_Catalogo").Visible = False
            panel.EntityGrid().Columns("PV Fábrica").Visible = True
            panel.EntityGrid().Columns("Gastos Envío Fijo").Visible = True
            panel.EntityGrid().Columns("Precio tarifa con IVA").Visible = True
            ' DisplayIndex changes only the on-screen order. Code that reads cells by index, such
            ' as columns 2 and 3 in OnEntityCurrentCellChanged, still uses the bound column order.
            panel.EntityGrid().Columns("Nom. Catalogos").DisplayIndex = 0
            panel.EntityGrid().Columns("Nom. Fabricante").DisplayIndex = 1
            panel.EntityGrid().Columns("Año").DisplayIndex = 2
            panel.EntityGrid().Columns("PV Fábrica").DisplayIndex = 3
            panel.EntityGrid().Columns("Mrg. Comercial CON I.V.A.").DisplayIndex = 4
            panel.EntityGrid().Columns("Impr. alter. PVR catalogo (*)").DisplayIndex = 5
            panel.EntityGrid().Columns("V.N.I. (*)").DisplayIndex = 6
            panel.EntityGrid().Columns("Dto Extra (%) (*)").DisplayIndex = 7
            panel.EntityGrid().Columns("Precio tarifa (%) (*)").DisplayIndex = 8
            panel.EntityGrid().Columns("Gastos Envío Fijo").DisplayIndex = 9
            panel.EntityGrid().Columns("Gastos Envío Porcentual (*)").DisplayIndex = 10
            panel.EntityGrid().Columns("Tipo IVA").DisplayIndex = 11
            panel.EntityGrid().Columns("Gastos Envío Porcentual (*)").DisplayIndex = 12
            panel.EntityGrid().Columns("Precio tarifa con IVA").DisplayIndex = 13
            panel.EntityGrid().Columns("Dto Fábrica (%)").Width = 120
            panel.EntityGrid().Columns("Impr. alter. PVR catalogo (*)").Width = 175
            panel.EntityGrid().Columns("V.N.I. (*)").Width = 50
            panel.EntityGrid().Columns("Año").Width = 50
            panel.EntityGrid().Columns("Mrg. Comercial CON I.V.A.").Width = 50
            panel.EntityGrid().Columns("Precio tarifa (%) (*)").Width = 50
            panel.EntityGrid().Columns("Gastos Envío Fijo").Width = 50
            panel.EntityGrid().Columns("Dto Fábrica (%)").Width = 50
            panel.EntityGrid().Columns("Dto Extra (%) (*)").Width = 50
            panel.EntityGrid().Columns("Precio tarifa (%) (*)").Width = 50
            panel.EntityGrid().Columns("Gastos Envío Fijo").Width = 50
            panel.EntityGrid().Columns("V.N.I. (*)").Width = 50
            panel.EntityGrid().Columns("PVR Entidad SIN I.V.A.").Width = 50
            panel.EntityGrid().Columns("PVP Entidad CON I.V.A.").Width = 50
            ' Header texts mostly go through traducir so they follow the interface language. Some
            ' headers are set from literal strings and stay fixed.
            panel.EntityGrid().Columns("Nom. Catalogos").HeaderText = traducir("Nom. Catálogo")
            panel.EntityGrid().Columns("Nom. Fabricante").HeaderText = traducir("Fabricante")
            panel.EntityGrid().Columns("Dto Entidad (%) (*)").HeaderText = "Dto. Entidad (%)"
            panel.EntityGrid().Columns("PVP Entidad").HeaderText = "PVR Ent. sin IVA"
            panel.EntityGrid().Columns("Precio tarifa (%) (*)").HeaderText = "PVR Ent. con IVA"
            panel.EntityGrid().Columns("PVR Entidad CON I.V.A.").HeaderText = traducir("PVR Ent. con IVA")
            panel.EntityGrid().Columns("Dto Extra (%) (*)").HeaderText = traducir("Dto. Extra (%)")
            panel.EntityGrid().Columns("Dto Fábrica (%)").HeaderText = traducir("Dto. Fabrica (%)")
            panel.EntityGrid().Columns("V.N.I. (*)").HeaderText = traducir("Vta CON I.V.A. (%)")
            panel.EntityGrid().Columns("Impr. alter. PVR catalogo (*)").HeaderText = traducir("Impr. alter. PVR cat. (*)")
            panel.EntityGrid().Columns("Gastos Envío Porcentual (*)").HeaderText = traducir("Gastos Envio (%)")
            panel.EntityGrid().Columns("Tipo IVA").HeaderText = traducir("I.V.A.")
            panel.EntityGrid().Columns("Gastos Envío Fijo").HeaderText = traducir("Gastos Envio Fijo")
            panel.EntityGrid().Columns("PVD Manual").HeaderText = traducir("P.V.D. Manual")
            panel.EntityGrid().Columns("PVD Manual").ToolTipText = traducir("PVD inidicado manualmente")
            panel.EntityGrid().Columns("PV Fábrica").ToolTipText = traducir("PVD inidicado manualmente")
            panel.EntityGrid().Columns("Tipo Precio PVD").ToolTipText = traducir("PVD inidicado manualmente")
            panel.EntityGrid().Columns("PVR Entidad CON I.V.A.").ToolTipText = traducir("Descuento aplicado según la tarifa definida, una vez aplicado, resta el descuento manual")
            panel.EntityGrid().Columns("Dto Extra (%) (*)").ToolTipText = traducir("Descuento aplicado según la tarifa definida, una vez aplicado, resta el descuento manual")
            panel.EntityGrid().Columns("Dto Fábrica (%)").ToolTipText = traducir("Descuento aplicado según la tarifa definida, una vez aplicado, resta el descuento manual")
            panel.EntityGrid().Columns("V.N.I. (*)").ToolTipText = traducir("I.V.A. que acompaña al P.V.R. ")
            panel.EntityGrid().Columns("Cod_Entidad_ICS").ReadOnly = True
            panel.EntityGrid().Columns("Nom. Catalogos").ReadOnly = True
            panel.EntityGrid().Columns("Nom. Catalogos").ReadOnly = True
            ' These columns are removed after earlier lines have already set their properties.
            ' From here on, name lookups for them return Nothing, which is why the restriction
            ' block checks Contains before touching two of them.
            panel.EntityGrid().Columns.Remove("Tipo Precio PVD")
            panel.EntityGrid().Columns.Remove("PVR Entidad CON I.V.A.")
            panel.EntityGrid().Columns.Remove("V.N.I. (*)")
            panel.EntityGrid().Columns.Remove("Precio tarifa con IVA")
            panel.EntityGrid().Columns.Remove("Decomiso")
            ' A combo cell column with a fixed list of four source options, shown as an
            ' informational column at display position 22.
            productCountColumn = CreateComboColumn("Num. Prod. Faltantes")
            productCountColumn.Items.AddRange(New Object() {"ICS", "Color", "Propio", "Manual"})
            productCountColumn.HeaderText = traducir("Num. Catálogo")
            productCountColumn.ToolTipText = traducir("Columna meramente informativa")
            productCountColumn.DisplayIndex = 22
            panel.EntityGrid().Columns.Add(productCountColumn)
            catalogNameColumn = CreateComboColumn("Nom. Catalogos")
            catalogNameColumn.Items.AddRange(New Object() {"Nom. Fabricante", "Dto Fábrica (%)", "PV Fábrica", "Gastos Envío Fijo"})
            catalogNameColumn.HeaderText = traducir("Gastos Envio (%)")
            catalogNameColumn.ToolTipText = traducir("Descuento aplicado según la tarifa definida, una vez aplicado, resta el descuento manual")
            catalogNameColumn.DisplayIndex = 23
            panel.EntityGrid().Columns.Add(catalogNameColumn)
            priceColumn = CreateComboColumn("Num. Prod. Faltantes")
            priceColumn.Items.AddRange(New Object() {"ICS", "Color", "Propio", "Manual"})
            priceColumn.HeaderText = traducir("Precio tarifa")
            priceColumn.ToolTipText = traducir("VIRTUAL. Recalcula el Precio Tarifa con IVA")
            priceColumn.DisplayIndex = 24
            panel.EntityGrid().Columns.Add(priceColumn)
            ' The cell keeps the ID of a row of TypeLookupTable and shows its Porcentaje_Iva text.
            ' The cell value must therefore match an ID in that table for the combo to display it.
            vatColumn = CreateComboColumn("PVR Entidad SIN I.V.A.")
            vatColumn.DataSource = TypeLookupTable
            vatColumn.DisplayMember = "Porcentaje_Iva"
            vatColumn.ValueMember = "ID"
            vatColumn.HeaderText = traducir("Tipo IVA")
            vatColumn.ToolTipText = traducir("Tipo IVA")
            vatColumn.DisplayIndex = 25
            panel.EntityGrid().Columns.Add(vatColumn)
            ' The cell stores Cod_Tipo_Tarifa and shows Nom_Tipo_Tarifa from CategoryLookupTable.
            tariffTypeColumn = CreateComboColumn("Tipo Tarifa")
            tariffTypeColumn.DataSource = CategoryLookupTable
            tariffTypeColumn.DisplayMember = "Nom_Tipo_Tarifa"
            tariffTypeColumn.ValueMember = "Cod_Tipo_Tarifa"
            ' With extended columns on, the tariff column gets a wider layout labelled as tariff
            ' name: 90 pixels instead of 50.
            If ShowExtendedColumns Then
                tariffTypeColumn.HeaderText = traducir("Nom. Tarifa")
                tariffTypeColumn.ToolTipText = traducir("Tipo tarifa")
                tariffTypeColumn.Width = 90
            Else
                tariffTypeColumn.HeaderText = traducir("Tipo tarifa")
                tariffTypeColumn.ToolTipText = traducir("PCI")
                tariffTypeColumn.Width = 50
            End If
            tariffTypeColumn.DisplayIndex = 8
            panel.EntityGrid().Columns.Add(tariffTypeColumn)
            ' EditOnEnter starts editing as soon as a cell gets focus, so combo cells open for
            ' editing without a second click.
            panel.EntityGrid().EditMode = DataGridViewEditMode.EditOnEnter
            ' The extended layout widens the margin columns, prefixes several headers with the
            ' translated margin label plus a suffix (for example " %" or " Importe"), and hides
            ' secondary margin and shipping columns.
            If ShowExtendedColumns Then
                panel.EntityGrid().Columns("Mrg.").Width = 80
                panel.EntityGrid().Columns("Mrg. Com.").Width = 80
                panel.EntityGrid().Columns("Mrg. Rec.").Width = 80
                panel.EntityGrid().Columns("Catalogo").Width = 100
                panel.EntityGrid().Columns("Dto Entidad (%) (*)").HeaderText = traducir("Mrg. Dto.") & " %"
                panel.EntityGrid().Columns("Mrg. PVP Imp. Entidad (*)").HeaderText = traducir("Mrg. Dto.") & " Importe"
                panel.EntityGrid().Columns("Mrg. Comercial CON I.V.A.").HeaderText = traducir("Mrg. Dto.") & " (*)"
                panel.EntityGrid().Columns("Mrg. Comercial Manual(*)").HeaderText = traducir("Mrg. Comercial Manual")
                panel.EntityGrid().Columns("Mrg. Com.").Visible = False
                panel.EntityGrid().Columns("Mrg. Rec.").Visible = False
                panel.EntityGrid().Columns("Mrg. Gastos Envio (*)").Visible = False
                panel.EntityGrid().Columns("Tipo IVA").Visible = False
                panel.EntityGrid().Columns("Gastos Envío Fijo").Visible = False
                panel.EntityGrid().Columns("Mrg. Comercial (*)").Visible = False
                panel.EntityGrid().Columns("Mrg. Dto Extra (%) (*)").Visible = False
            End If
            ' When the shared restriction flag is set, every price, margin, discount and shipping
            ' amount column becomes read-only, so the user can view amounts but not edit them.
            If SharedState.gg_restriccion_modificar_importes Then
                panel.EntityGrid().Columns("PVP Entidad").ReadOnly = True
                panel.EntityGrid().Columns("PVP Entidad CON I.V.A.").ReadOnly = True
                panel.EntityGrid().Columns("PVD Manual").ReadOnly = True
                panel.EntityGrid().Columns("Mrg. PVP Imp. Entidad (*)").ReadOnly = True
                panel.EntityGrid().Columns("Mrg. Comercial CON I.V.A.").ReadOnly = True
                panel.EntityGrid().Columns("Mrg. Recargo Financiero (*)").ReadOnly = True
                panel.EntityGrid().Columns("PV Fábrica").ReadOnly = True
                panel.EntityGrid().Columns("Gastos Envío Fijo").ReadOnly = True
                ' Guarded by Contains because this column was removed above; without the guard the
                ' lookup returns Nothing and the property set would throw.
                If panel.EntityGrid().Columns.Contains("Precio tarifa con IVA") Then panel.EntityGrid().Columns("Precio tarifa con IVA").ReadOnly = True
                panel.EntityGrid().Columns("Gastos Envío Porcentual (*)").ReadOnly = True
                panel.EntityGrid().Columns("Dto Extra (%) (*)").ReadOnly = True
                If panel.EntityGrid().Columns.Contains("V.N.I. (*)") Then panel.EntityGrid().Columns("V.N.I. (*)").ReadOnly = True
                panel.EntityGrid().Columns("Gastos Envío Fijo").ReadOnly = True
                panel.EntityGrid().Columns("Precio tarifa (%) (*)").ReadOnly = True
            End If
        Catch ex As Exception
            ' Logs the form name, the failing method name from TargetSite and the full exception
            ' text, separated by a tab.
            escribirFicheroLog("frmGestionCatalogos->" & ex.TargetSite.Name & vbTab & ex.ToString())
        Finally
            ' Runs even after a failure, so the grid always ends with the cell handler attached
            ' exactly once, matching the removal at the start.
            AddHandler panel.EntityGrid().CurrentCellChanged, AddressOf OnEntityCurrentCellChanged
            ' Removing before adding keeps a single ColumnChanged subscription on the shared
            ' table, however many times ConfigureGrid runs for different panels.
            RemoveHandler CatalogDataSet.Tables("tbl_Catalogos_Entidades").ColumnChanged, AddressOf OnColumnChanged
            AddHandler CatalogDataSet.Tables("tbl_Catalogos_Entidades").ColumnChanged, AddressOf OnColumnChanged
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the sender grid's current row as a selected row in the entity grid held by the third
    ''' control of the layout panel.
    ''' </summary>
    Private Sub OnEntityCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim firstValue As String = String.Empty
        Dim secondValue As String = String.Empty

        Try
            Dim grid As DataGridView = sender
            ' No current row happens while the grid is empty or being rebound, so the handler does
            ' nothing then.
            If grid.CurrentRow Is Nothing Then Exit Sub
            If grid(0, grid.CurrentRow.Index) Is Nothing Then Exit Sub
            If grid(0, grid.CurrentRow.Index) Is DBNull.Value Then Exit Sub
            ' Cells are read by column index, not display position, and implicitly converted to
            ' String. A DBNull value here throws InvalidCastException, which the Catch logs.
            firstValue = grid(2, grid.CurrentRow.Index).Value
            secondValue = grid(3, grid.CurrentRow.Index).Value
            ' Assumes control 2 of the layout panel is a panelTarifasEntidades; any other control
            ' there fails the DirectCast and is only logged.
            Dim entityGrid As DataGridView = DirectCast(GetTableLayoutPanel1().Controls(2), panelTarifasEntidades).EntityGrid()
            ' Selects the row with the same index in the target grid, so the two grids must hold
            ' their rows in matching order. An index beyond the target's row count throws and is
            ' logged.
            entityGrid.Rows(DirectCast(sender, DataGridView).CurrentRow.Index).Selected = True
        Catch ex As Exception
            escribirFicheroLog("frmGestionCatalogos->" & ex.TargetSite.Name & vbTab & ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Switches between showing tariff type names and codes, updates the button tooltip and the
    ''' info button and panel, then rebuilds the first two panels' grids with the new flag.
    ''' </summary>
    Private Sub ToggleExtendedColumns() Handles btnMostrarColumnas.Click

        Try
            ' When switching the extended view off, the info button is shown again; when switching
            ' it on, both the button and the info panel are hidden.
            If ShowExtendedColumns Then
                ShowExtendedColumns = False
                GetToolTip1().SetToolTip(GetBtnMostrarColumnas(), traducir("Visualizar nombre de los tipos de tarifas"))
                GetBtnInfo().Visible = True
            Else
                ShowExtendedColumns = True
                GetToolTip1().SetToolTip(GetBtnMostrarColumnas(), traducir("Visualizar códigos de los tipos de tarifas"))
                GetBtnInfo().Visible = False
                GetPanelInfo().Visible = False
            End If
            ' ConfigureGrid reads ShowExtendedColumns, so the flag must be changed before these
            ' calls. Any exception in this method is discarded without being logged.
            ConfigureGrid(DirectCast(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes))
            ConfigureGrid(DirectCast(GetTableLayoutPanel1().Controls(1), panelTarifasCatalogos))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reloads _catalogItems with the Codigo_Tarifa values of every tariff header that belongs to
    ''' the current budget.
    ''' </summary>
    Private Sub LoadTariffCodes()

        Dim budgetId As Integer

        Try
            ' A new list is created on each call, so earlier results are never mixed in.
            _catalogItems = New ArrayList
            ' Without an owner form the budget id stays 0, so only headers whose fk_Presupuesto is
            ' 0 are read.
            If Not Me.Owner Is Nothing Then budgetId = Lannerix.Lannerix.g_id_presupuesto
            ' The shared connection is opened only when closed, and it is left open for other code
            ' that uses it afterwards.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
            SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
            ' budgetId is an Integer, so concatenating it gives a plain numeric literal with no
            ' quoting.
            SharedState.CurrentCommand.CommandText = "Select * From tbl_Tarifas_Precios_Cabecera Where fk_Presupuesto=" & budgetId
            Using reader As OleDb.OleDbDataReader = SharedState.CurrentCommand.ExecuteReader(CommandBehavior.SingleResult)
            While reader.Read()
                ' Spaces become underscores: a code "Tarifa A" is stored as "Tarifa_A". A null
                ' code makes CStr throw, which ends the load.
                _catalogItems.Add(CStr(reader("Codigo_Tarifa")).Replace(" ", "_"))
            End While
            End Using
        Catch ex As Exception
            escribirFicheroLog("frmGestionCatalogos->" & ex.TargetSite.Name & "    " & ex.ToString())
            ' On any failure the list is emptied, so callers see no tariff codes rather than only
            ' part of them.
            _catalogItems.Clear()
        End Try

    End Sub

#End Region

End Class
End Namespace
