' Sets up the catalog grid on a panelTarifasCatalogos and keeps the neighbouring panels in step
' with it. ConfigureGrid binds the grid to the gc_tFab_Cat_Ent table of CatalogDataSet and then
' hides, orders, labels and removes bound columns. It adds combo-box columns, two of them fed by
' TypeLookupTable and CategoryLookupTable, so those tables need to be filled before it runs. While
' it works, OnCurrentCellChanged is detached, and its Finally block attaches that handler again
' and subscribes OnColumnChanged to the table. When the current cell moves, OnCurrentCellChanged
' reads the row's id and code, stores the id in _currentEntityId, hands both to sfGrid_Cat_Ent and
' selects the same row index in the other panels of TableLayoutPanel1.
Imports System.Data.OleDb
Imports System.ComponentModel

Imports DataLayer


Namespace nspaceLannerix.nspaceGestionCatalogos
Partial Public Class frmGestionCatalogos
    Inherits Form

    ' Defining the ADO.NET objects

    Private _currentEntityId As Integer
    ''' <summary>
    ''' Lookup rows for the combo column whose cells store gc_fColCodigoEntidad values and show
    ''' gc_fColCodigo text; ConfigureGrid reads this field when it builds that column.
    ''' </summary>
    Private TypeLookupTable As DataTable
    ''' <summary>
    ''' Lookup rows for the combo column whose cells store gc_fColCodigoTarifa values and show
    ''' gc_fColCodigo text; ConfigureGrid reads it when it builds that column.
    ''' </summary>
    Private CategoryLookupTable As DataTable

    ''' <summary>
    ''' Every step finds a column by name. If the grid lacks that name, the indexer gives Nothing
    ''' and the next property set throws. The exception lands in the Catch and skips all remaining
    ''' configuration, though Finally still wires the handlers.
    ''' </summary>
    Friend Sub ConfigureGrid(panel As panelTarifasCatalogos)

        Try
            ' Detached first so that rebinding and the column changes below do not run
            ' OnCurrentCellChanged against a half-built grid; Finally attaches it again.
            RemoveHandler panel.CatalogGrid.CurrentCellChanged, AddressOf OnCurrentCellChanged
            ' The named column lookups that follow assume this table supplies grid columns with
            ' those names.
            panel.CatalogGrid.DataSource = CatalogDataSet.Tables(gc_tFab_Cat_Ent)

            panel.CatalogGrid.Font = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)

            ' These bound columns keep their data in the rows but are not shown.
            panel.CatalogGrid.Columns(gc_fColImportado).Visible = False
            panel.CatalogGrid.Columns(gc_fColCodActualizacion).Visible = False
            panel.CatalogGrid.Columns(gc_cEcoCrossColCategoria).Visible = False
            panel.CatalogGrid.Columns(gc_cColCategoria).Visible = False
            panel.CatalogGrid.Columns(gc_fColDescripcionMostrar).Visible = False
            panel.CatalogGrid.Columns(gc_fColCodigoAlbaran).Visible = False
            panel.CatalogGrid.Columns(gc_fColCodigoLiquidacion).Visible = False
            panel.CatalogGrid.Columns(gc_fColActivo).Visible = False
            panel.CatalogGrid.Columns(gc_fColParent).Visible = False
            panel.CatalogGrid.Columns(gc_cColCodigoIC).Visible = False
            panel.CatalogGrid.Columns(gc_fColCodigoFabricante).Visible = False
            panel.CatalogGrid.Columns(gc_fColCategoria).Visible = False
            panel.CatalogGrid.Columns(gc_cColCodigoEntidad).Visible = False
            panel.CatalogGrid.Columns(gc_fColCodigo).Visible = False

            panel.CatalogGrid.Columns(gc_fColAplicacionRapel).Visible = True
            panel.CatalogGrid.Columns(gc_fColFechaBonificado).Visible = True
            panel.CatalogGrid.Columns(gc_cEcoCrossColTipoVNVO).Visible = True

            panel.CatalogGrid.Columns(gc_cEcoCrossColCategoria).DisplayIndex = 0
            panel.CatalogGrid.Columns(gc_cColCodigoIC).DisplayIndex = 1
            panel.CatalogGrid.Columns(gc_fColDescripcionMostrar).DisplayIndex = 2
            panel.CatalogGrid.Columns(gc_fColCodigo).DisplayIndex = 3
            panel.CatalogGrid.Columns(gc_cColCodigoEntidad).DisplayIndex = 4
            panel.CatalogGrid.Columns(gc_fColCodigoFabricante).DisplayIndex = 5
            panel.CatalogGrid.Columns(gc_fColCategoria).DisplayIndex = 6


            panel.CatalogGrid.Columns(gc_fColDescripcionMostrar).Width = 300
            panel.CatalogGrid.Columns(gc_cColCategoria).Width = 50
            panel.CatalogGrid.Columns(gc_cColCodigoEntidad).Width = 50
            panel.CatalogGrid.Columns(gc_fColFechaBonificado).Width = 50
            panel.CatalogGrid.Columns(gc_cEcoCrossColTipoVNVO).Width = 50
            panel.CatalogGrid.Columns(gc_fColCodigoLiquidacion).Width = 50

            ' These widths repeat values set just above, and the last assignment wins, so a width
            ' change has to be made in both places.
            panel.CatalogGrid.Columns(gc_cEcoCrossColCategoria).Width = 50
            panel.CatalogGrid.Columns(gc_cColCodigoEntidad).Width = 50
            panel.CatalogGrid.Columns(gc_fColFechaBonificado).Width = 50
            panel.CatalogGrid.Columns(gc_cEcoCrossColTipoVNVO).Width = 50
            panel.CatalogGrid.Columns(gc_fColCodigoLiquidacion).Width = 50

            panel.CatalogGrid.Columns(gc_cColCodigoIC).Width = 50
            panel.CatalogGrid.Columns(gc_fColCodigoFabricante).Width = 50


            ' Some headers go through traducir and others use the constant text as it stands.
            panel.CatalogGrid.Columns(gc_fColFechaBonificado).HeaderText = traducir(gc_sBonificadoB)
            panel.CatalogGrid.Columns(gc_cEcoCrossColTipoVNVO).HeaderText = gc_sVNVO
            panel.CatalogGrid.Columns(gc_cEcoCrossColCategoria).HeaderText = gc_sECO

            panel.CatalogGrid.Columns(gc_cColCodigoEntidad).HeaderText = gc_sEntidad
            panel.CatalogGrid.Columns(gc_fColCodigoFabricante).HeaderText = gc_fColCodigoFabricante
            panel.CatalogGrid.Columns(gc_fColCodigoLiquidacion).HeaderText = gc_fColCodigoLiquidacion
            panel.CatalogGrid.Columns(gc_fColCategoria).HeaderText = gc_sCategoria
            panel.CatalogGrid.Columns(gc_fColAplicacionRapel).HeaderText = gc_sRapel
            panel.CatalogGrid.Columns(gc_cColCodigoIC).HeaderText = gc_sCodigoCodigoIC
            panel.CatalogGrid.Columns(gc_fColDescripcionMostrar).HeaderText = gc_sDescripcionMostrar
            panel.CatalogGrid.Columns(gc_cColCodigo).HeaderText = gc_sCodigoBreve
            panel.CatalogGrid.Columns(gc_fColUltimoPrecio).HeaderText = gc_sUltimoPrecio
            panel.CatalogGrid.Columns(gc_cColCosteSinIva).HeaderText = traducir(gc_sCosteSinIva)

            panel.CatalogGrid.Columns(gc_cColCodigoIC).ToolTipText = traducir(gc_sCodigoCodigoICB)
            panel.CatalogGrid.Columns(gc_cColCodigoFabricante).ToolTipText = traducir(gc_sCodigoFabricanteB)
            panel.CatalogGrid.Columns(gc_cColCodigoEntidad).ToolTipText = traducir(gc_sEntidadB)
            panel.CatalogGrid.Columns(gc_cColCategoria).ToolTipText = traducir(gc_sCodigoBreveB)
            panel.CatalogGrid.Columns(gc_cEcoCrossColTipoVNVO).ToolTipText = traducir(gc_sVNVOB)
            panel.CatalogGrid.Columns(gc_cEcoCrossColCategoria).ToolTipText = traducir(gc_sCategoriaB)
            panel.CatalogGrid.Columns(gc_fColFechaBonificado).ToolTipText = traducir(gc_sBonificacionB)

            panel.CatalogGrid.Columns(gc_cColCodigo).ReadOnly = True


            ' Removes five grid columns; the DataTable keeps them, so their values stay in the
            ' bound rows. From here on these columns are absent, which is why later code checks
            ' Columns.Contains before touching any of them.
            panel.CatalogGrid.Columns.Remove(gc_cEcoCrossColTipoVNVO)
            panel.CatalogGrid.Columns.Remove(gc_fColFechaBonificado)
            panel.CatalogGrid.Columns.Remove(gc_cEcoCrossColCategoria)
            panel.CatalogGrid.Columns.Remove(gc_fColCodigoLiquidacion)
            panel.CatalogGrid.Columns.Remove(gc_cColCodigoEntidad)


            ' A combo with a fixed list of four values; DisplayIndex 18, 19, 20 and 21 order the
            ' first four added combos among themselves.
            Dim dgcomboentc As DataGridViewComboBoxColumn = CreateComboColumn(gc_sTipoPrecio)

            With dgcomboentc.Items
                .AddRange(gc_codComercial, gc_sCNcab4, gc_sPVL, gc_sPVP)
            End With

            dgcomboentc.HeaderText = traducir(gc_sVNVOCabecera)
            dgcomboentc.ToolTipText = traducir(gc_sVNVODS)
            dgcomboentc.DisplayIndex = 18
            dgcomboentc.ReadOnly = False

            panel.CatalogGrid.Columns.Add(dgcomboentc)


            Dim dgcombocategorias As DataGridViewComboBoxColumn = CreateComboColumn(gc_sCategoria)

            With dgcombocategorias.Items
                .AddRange(g_sCatEco, g_sCatEstr, g_sCatVNVO, gc_sNOCNSino)
            End With


            dgcombocategorias.HeaderText = traducir(gc_sCategoria)
            dgcombocategorias.ToolTipText = traducir(gc_sCategoriasCNB)
            dgcombocategorias.DisplayIndex = 19

            panel.CatalogGrid.Columns.Add(dgcombocategorias)

            Dim dgcombolabs As DataGridViewComboBoxColumn = CreateComboColumn(gc_fColFechaBonificado)

            With dgcombolabs.Items
                .AddRange(g_sAct, g_sDesact, g_sPdtmig, g_sNoCN)
            End With

            dgcombolabs.HeaderText = traducir(gc_sActivo)
            dgcombolabs.ToolTipText = traducir(gc_sEstadoProducto)
            dgcombolabs.DisplayIndex = 20

            panel.CatalogGrid.Columns.Add(dgcombolabs)

            ' Each cell stores a gc_fColCodigoEntidad value and shows the matching gc_fColCodigo
            ' from TypeLookupTable; a cell value missing from that table raises the grid's
            ' DataError event.
            Dim dgcmbentidades As DataGridViewComboBoxColumn = CreateComboColumn(gc_fColCodigoEntidad)

            dgcmbentidades.DataSource = TypeLookupTable
            dgcmbentidades.DisplayMember = gc_fColCodigo
            dgcmbentidades.ValueMember = gc_fColCodigoEntidad

            dgcmbentidades.HeaderText = traducir(gc_sTarifa)
            dgcmbentidades.ToolTipText = traducir(gc_sTarifaImporte)
            dgcmbentidades.DisplayIndex = 21
            panel.CatalogGrid.Columns.Add(dgcmbentidades)


            ' Keyed by gc_fColCodigoTarifa from CategoryLookupTable. ShowExtendedColumns changes
            ' only its tooltip and width (90 versus 50), because the header is the same in both
            ' branches.
            Dim dgcomboentc2 As DataGridViewComboBoxColumn = CreateComboColumn(gc_sActivo)
            dgcomboentc2.DataSource = CategoryLookupTable
            dgcomboentc2.DisplayMember = gc_fColCodigo
            dgcomboentc2.ValueMember = gc_fColCodigoTarifa

            If ShowExtendedColumns Then

                dgcomboentc2.HeaderText = traducir(gc_fColDescuento)
                dgcomboentc2.ToolTipText = traducir(gc_sDescuentoLiquidacionTooltip)
                dgcomboentc2.Width = 90

            Else
                dgcomboentc2.HeaderText = traducir(gc_fColDescuento)
                dgcomboentc2.ToolTipText = traducir(gc_sDescuentoBreveB)
                dgcomboentc2.Width = 50
            End If


            ' DisplayIndex 8 places this combo among the bound columns rather than after the other
            ' added combos.
            dgcomboentc2.DisplayIndex = 8
            panel.CatalogGrid.Columns.Add(dgcomboentc2)

            ' Cells enter edit mode as soon as they become current, so a combo can be changed
            ' without a separate step to start editing.
            panel.CatalogGrid.EditMode = DataGridViewEditMode.EditOnEnter

            ' Extended mode widens the price and cost columns, relabels the amount columns and
            ' hides the rest.
            If ShowExtendedColumns Then
                panel.CatalogGrid.Columns(gc_fColFechaCambio).Width = 85

                panel.CatalogGrid.Columns(gc_fColUltimoPrecio).Width = 85

                panel.CatalogGrid.Columns(gc_fColCodigoTarifa).Width = 85

                panel.CatalogGrid.Columns(gc_cColCosteSinIva).Width = 90

                panel.CatalogGrid.Columns(gc_cColCodigoIC).HeaderText = traducir(gc_sImporte) & gc_sImporte_Ent_ayuda

                panel.CatalogGrid.Columns(gc_cColCodigoFabricante).HeaderText = traducir(gc_sImporte) & gc_sImporte_Ent_ayuda2

                ' The Contains guards cover columns removed above. Without them the indexer yields
                ' Nothing and the assignment throws, which ends configuration in the Catch.
                If panel.CatalogGrid.Columns.Contains(gc_cColCodigoEntidad) Then panel.CatalogGrid.Columns(gc_cColCodigoEntidad).HeaderText = traducir(gc_sImporte) & gc_sImporte_Ent_ayuda3

                panel.CatalogGrid.Columns(gc_cColCategoria).HeaderText = traducir(gc_sCodigoBreve)

                If panel.CatalogGrid.Columns.Contains(gc_cEcoCrossColTipoVNVO) Then panel.CatalogGrid.Columns(gc_cEcoCrossColTipoVNVO).Visible = False
                panel.CatalogGrid.Columns(gc_fColAplicacionRapel).Visible = False
                panel.CatalogGrid.Columns(gc_fColUltimoPrecio).Visible = False
                If panel.CatalogGrid.Columns.Contains(gc_fColCodigoLiquidacion) Then panel.CatalogGrid.Columns(gc_fColCodigoLiquidacion).Visible = False
                panel.CatalogGrid.Columns(gc_fColDescripcionMostrar).Visible = False
                panel.CatalogGrid.Columns(gc_fColCodigo).Visible = False
                panel.CatalogGrid.Columns(gc_cColCategoria).Visible = False

            End If

            'Restriccion modificar importe patron
            If gg_restriccion_modificar_importes Then
                ' When the global restriction flag is set, these columns are locked against
                ' editing; the columns removed above are guarded with Contains as before.
                panel.CatalogGrid.Columns(gc_fColCodigo).ReadOnly = True
                panel.CatalogGrid.Columns(gc_fColCodigoTarifa).ReadOnly = True
                If panel.CatalogGrid.Columns.Contains(gc_cEcoCrossColCategoria) Then panel.CatalogGrid.Columns(gc_cEcoCrossColCategoria).ReadOnly = True
                If panel.CatalogGrid.Columns.Contains(gc_cColCodigoEntidad) Then panel.CatalogGrid.Columns(gc_cColCodigoEntidad).ReadOnly = True
                panel.CatalogGrid.Columns(gc_fColDescripcionMostrar).ReadOnly = True
                panel.CatalogGrid.Columns(gc_fColCodigoAlbaran).ReadOnly = True
                panel.CatalogGrid.Columns(gc_fColUltimoPrecio).ReadOnly = True
                panel.CatalogGrid.Columns(gc_fColParent).ReadOnly = True
                If panel.CatalogGrid.Columns.Contains(gc_cEcoCrossColTipoVNVO) Then panel.CatalogGrid.Columns(gc_cEcoCrossColTipoVNVO).ReadOnly = True
                If panel.CatalogGrid.Columns.Contains(gc_fColFechaBonificado) Then panel.CatalogGrid.Columns(gc_fColFechaBonificado).ReadOnly = True
                panel.CatalogGrid.Columns(gc_cColCategoria).ReadOnly = True
                panel.CatalogGrid.Columns(gc_fColAplicacionRapel).ReadOnly = True
                If panel.CatalogGrid.Columns.Contains(gc_fColCodigoLiquidacion) Then panel.CatalogGrid.Columns(gc_fColCodigoLiquidacion).ReadOnly = True
            End If

        Catch ex As Exception

            ' Logs the error and swallows it, so the caller gets no sign that configuration
            ' stopped partway.
            Call escribirFicheroLog("Sub: " & ex.TargetSite.Name & "; error: " & ex.ToString)
        Finally

            ' Removing before adding keeps exactly one OnColumnChanged subscription however many
            ' times ConfigureGrid runs; removing a handler that is not attached does nothing.
            RemoveHandler CatalogDataSet.Tables(gc_tFab_Cat_Ent).ColumnChanged, AddressOf OnColumnChanged
            AddHandler CatalogDataSet.Tables(gc_tFab_Cat_Ent).ColumnChanged, AddressOf OnColumnChanged
            ' Attached again even after a failure, pairing with the detach at the top.
            AddHandler panel.CatalogGrid.CurrentCellChanged, AddressOf OnCurrentCellChanged
        End Try


    End Sub


    ''' <summary>
    ''' Column 0 holds the integer id and column 2 the code, read by column index after the removals
    ''' in ConfigureGrid, so changing the table's columns or the removals shifts what is read.
    ''' Panels are found by position in TableLayoutPanel1 (1 for catalogs, 2 for entities), and a
    ''' change in control order makes the casts throw.
    ''' </summary>
    Private Sub OnCurrentCellChanged(sender As Object, e As System.EventArgs)
        Dim strCodNN As String = String.Empty


        Try
            Dim dg As DataGridView = CType(sender, DataGridView)


            ' A DBNull id ends the handler with nothing stored or selected. When the grid has no
            ' current row, CurrentRow is Nothing, and the resulting exception goes to the Catch.
            If dg.Item(0, dg.CurrentRow.Index).Value Is DBNull.Value Then Exit Sub

            strCodNN = CStr(dg.Item(2, dg.CurrentRow.Index).Value)
            _currentEntityId = CInt(dg.Item(0, dg.CurrentRow.Index).Value)

            ' Passes the code and id to sfGrid_Cat_Ent together with the entity panel.
            Call sfGrid_Cat_Ent(CType(TableLayoutPanel1.Controls(2), panelTarifasEntidades), strCodNN, _currentEntityId)

            ' Selects the row with the same index in the catalog panel's grid; with current row 4,
            ' row 4 there becomes selected.
            If HasCatalogData() Then
                Dim catalogGrid As DataGridView = CType(TableLayoutPanel1.Controls(1), panelTarifasCatalogos).CatalogGrid

                catalogGrid.Rows(CType(sender, DataGridView).CurrentRow.Index).Selected = True
            End If

            If psValid_DataSet() Then

                ' With current row 4, the entity grid selects its row 4 and makes that row's cell
                ' 3 current; if that grid has fewer rows, the index throws and the error is
                ' logged.
                With CType(TableLayoutPanel1.Controls(2), panelTarifasEntidades).EntityGrid

                    .Rows(CType(sender, DataGridView).CurrentRow.Index).Selected = True
                    .CurrentCell = .Rows(CType(sender, DataGridView).CurrentRow.Index).Cells(3)
                End With
            End If


        Catch ex As Exception
            ' Any failure above is logged and swallowed, so selection in the other grids may stay
            ' unchanged.
            Call escribirFicheroLog("Sub: " & ex.TargetSite.Name & "; error: " & ex.ToString)
        End Try


    End Sub

End Class
End Namespace
