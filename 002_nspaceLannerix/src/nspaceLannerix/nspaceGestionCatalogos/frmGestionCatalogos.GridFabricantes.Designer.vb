Imports DataLayer

Namespace nspaceLannerix.nspaceGestionCatalogos
Partial Public Class frmGestionCatalogos
    Inherits System.Windows.Forms.Form

    Protected CatalogDataSet As DataSet
    Private ManufacturerTable As DataTable
    Private CategoryTable As DataTable
    Private ShowExtendedColumns As Boolean
    Private _checkboxesCreated As Boolean

    Friend Sub ConfigureGrid(panel As panelTarifasFabricantes)
        Try
            Dim colAportacion3 As DataGridViewComboBoxColumn
            Dim colCoste As DataGridViewComboBoxColumn
            Dim colAportacion2 As DataGridViewComboBoxColumn
            Dim colAportacion4 As DataGridViewComboBoxColumn
            Dim colPrecio As DataGridViewComboBoxColumn
            Try
                Dim g_DV_Fab_Cat_Tar As New DataView(CatalogDataSet.Tables("APFPVPP"))
                g_DV_Fab_Cat_Tar.Sort = "ENTCodigo asc, APAPAcronimo"
                Dim g_dseAUXControles As DataTable = g_DV_Fab_Cat_Tar.ToTable()

                CatalogDataSet.Tables.Clear()
                CatalogDataSet.Tables.Add(g_dseAUXControles)


                '-----------------------DEFAULT --------------------------
                panel.ManufacturerGrid.DataSource = g_dseAUXControles

                panel.ManufacturerGrid.Font = New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point)

                panel.ManufacturerGrid.Columns("COSCodigo").Visible = False
                panel.ManufacturerGrid.Columns("CDIAcronimo").Visible = False
                panel.ManufacturerGrid.Columns("TAFAcronimo").Visible = False
                panel.ManufacturerGrid.Columns("PVPFechaAlta").Visible = False
                panel.ManufacturerGrid.Columns("PVPAcronimo").Visible = False
                panel.ManufacturerGrid.Columns("PVPEntrada").Visible = False
                panel.ManufacturerGrid.Columns("APFAportacion").Visible = False
                panel.ManufacturerGrid.Columns("CDIFechaAlta").Visible = False
                panel.ManufacturerGrid.Columns("CDIPrecio").Visible = False
                panel.ManufacturerGrid.Columns("FABAcronimo").Visible = False
                panel.ManufacturerGrid.Columns("APFFechaAlta").Visible = False
                panel.ManufacturerGrid.Columns("PCECodigo").Visible = False
                panel.ManufacturerGrid.Columns("ENTEntrada").Visible = False

                panel.ManufacturerGrid.Columns("APAPAcronimo").Visible = True
                panel.ManufacturerGrid.Columns("PCEAcronimo").Visible = True
                panel.ManufacturerGrid.Columns("APFFechaBaja").Visible = True

                panel.ManufacturerGrid.Columns("ENTCodigo").DisplayIndex = 0
                panel.ManufacturerGrid.Columns("PCEAcronimo").DisplayIndex = 1
                panel.ManufacturerGrid.Columns("APAPAcronimo").DisplayIndex = 2
                panel.ManufacturerGrid.Columns("APFFechaBaja").DisplayIndex = 3
                panel.ManufacturerGrid.Columns("APFPrecio1").DisplayIndex = 4
                panel.ManufacturerGrid.Columns("APFAportacion1").DisplayIndex = 5

                panel.ManufacturerGrid.Columns("ENTDescripcion").Width = 300

                panel.ManufacturerGrid.Columns("APFFecha").Width = 50
                panel.ManufacturerGrid.Columns("APFFechaBaja").Width = 50
                panel.ManufacturerGrid.Columns("PCEAcronimo").Width = 50
                panel.ManufacturerGrid.Columns("APFAportacion1").Width = 50
                panel.ManufacturerGrid.Columns("APFPrecio1").Width = 50
                panel.ManufacturerGrid.Columns("APFPrecio2").Width = 50
                panel.ManufacturerGrid.Columns("APFPrecio3").Width = 50
                panel.ManufacturerGrid.Columns("APFPrecio4").Width = 50
                panel.ManufacturerGrid.Columns("APFAportacion2").Width = 50
                panel.ManufacturerGrid.Columns("APFAportacion3").Width = 50
                panel.ManufacturerGrid.Columns("APFAportacion4").Width = 50
                panel.ManufacturerGrid.Columns("CDIPrecio").Width = 50


                panel.ManufacturerGrid.Columns("ENTCodigo").HeaderText = "ENTCodigo".traducir
                panel.ManufacturerGrid.Columns("APFFecha").HeaderText = "APFFecha" + "Acuerdo".traducir
                panel.ManufacturerGrid.Columns("PCEAcronimo").HeaderText = "APFFecha" + "Tarifa".traducir
                panel.ManufacturerGrid.Columns("APAPAcronimo").HeaderText = "APFFecha" + "Inicio".traducir
                panel.ManufacturerGrid.Columns("APFFechaBaja").HeaderText = "APFFechaBaja".traducir
                panel.ManufacturerGrid.Columns("APFAportacion1").HeaderText = "Aportacion1".traducir
                panel.ManufacturerGrid.Columns("APFPrecio1").HeaderText = "APFPrecio1".traducir
                panel.ManufacturerGrid.Columns("APFPrecio2").HeaderText = "APFPrecio2".traducir
                panel.ManufacturerGrid.Columns("APFPrecio3").HeaderText = "APFPrecio3".traducir
                panel.ManufacturerGrid.Columns("APFPrecio4").HeaderText = "APFPrecio4".traducir
                panel.ManufacturerGrid.Columns("APFAportacion2").HeaderText = "APFAportacion2".traducir
                panel.ManufacturerGrid.Columns("APFAportacion3").HeaderText = "APFAportacion3".traducir
                panel.ManufacturerGrid.Columns("APFAportacion4").HeaderText = "APFAportacion4".traducir

                panel.ManufacturerGrid.Columns("APFFecha").ToolTipText = "APFFecha".traducir
                panel.ManufacturerGrid.Columns("PCEAcronimo").ToolTipText = "Tarifa".traducir
                panel.ManufacturerGrid.Columns("APAPAcronimo").ToolTipText = "Tarifa".traducir
                panel.ManufacturerGrid.Columns("APFFechaBaja").ToolTipText = "APFFechaBaja".traducir
                panel.ManufacturerGrid.Columns("APFAportacion1").ToolTipText = "Aportacion1".traducir
                panel.ManufacturerGrid.Columns("APFPrecio1").ToolTipText = "APFPrecio1".traducir
                panel.ManufacturerGrid.Columns("APFPrecio2").ToolTipText = "APFPrecio2".traducir

                panel.ManufacturerGrid.Columns("ENTCodigo").SortMode = DataGridViewColumnSortMode.NotSortable
                panel.ManufacturerGrid.Columns("PCEAcronimo").SortMode = DataGridViewColumnSortMode.NotSortable
                panel.ManufacturerGrid.Columns("APFFechaBaja").SortMode = DataGridViewColumnSortMode.NotSortable

                panel.ManufacturerGrid.Columns("APFPrecio1").ReadOnly = True

                panel.ManufacturerGrid.Columns.Remove("APFFechaAlta")
                panel.ManufacturerGrid.Columns.Remove("ENTEntrada")
                panel.ManufacturerGrid.Columns.Remove("APAPAcronimo")
                panel.ManufacturerGrid.Columns.Remove("PVPEntrada")
                panel.ManufacturerGrid.Columns.Remove("PCEAcronimo")


                '------------------------------------------------
                '--------------Columnas combos-------------------
                '------------------------------------------------

                colAportacion3 = CreateComboColumn("APFAportacion3")

                colAportacion3.Items.AddRange("PVP", "Manual")

                colAportacion3.HeaderText = "APFAportacion3".traducir
                colAportacion3.ToolTipText = "APFAportacion3".traducir
                colAportacion3.DisplayIndex = 17
                panel.ManufacturerGrid.Columns.Add(colAportacion3)

                colAportacion2 = CreateComboColumn("APFAportacion2")

                colAportacion2.Items.AddRange("Clientes", "Manual")

                colAportacion2.HeaderText = "APFAportacion2".traducir
                colAportacion2.ToolTipText = "APFAportacion2".traducir

                colAportacion2.DisplayIndex = 18
                panel.ManufacturerGrid.Columns.Add(colAportacion2)

                colAportacion4 = CreateComboColumn("APFAportacion4")

                colAportacion4.Items.AddRange("Compra", "DBase")

                colAportacion4.HeaderText = "APFAportacion4".traducir
                colAportacion4.ToolTipText = "APFAportacion4".traducir

                colAportacion4.DisplayIndex = 19
                panel.ManufacturerGrid.Columns.Add(colAportacion4)

                colCoste = CreateComboColumn("COSCodigo")

                colCoste.DataSource = ManufacturerTable
                colCoste.DisplayMember = "COSDescripcion"
                colCoste.ValueMember = "COSCodigo"


                colCoste.HeaderText = "COSCodigo".traducir
                colCoste.ToolTipText = "COSCodigo".traducir

                colCoste.DisplayIndex = 20
                panel.ManufacturerGrid.Columns.Add(colCoste)

                colPrecio = CreateComboColumn("CDIPrecio")

                colPrecio.DataSource = CategoryTable
                colPrecio.DisplayMember = "CDIAcronimo"
                colPrecio.ValueMember = "CDIEquivalente"

                If ShowExtendedColumns Then
                    colPrecio.HeaderText = "CDIPrecio".traducir
                    colPrecio.ToolTipText = "CDIAcronimo".traducir

                    colPrecio.Width = 90
                Else
                    colPrecio.HeaderText = "CDIAcronimo".traducir
                    colPrecio.ToolTipText = "CDIPrecio".traducir

                    colPrecio.Width = 50
                End If
                colPrecio.DisplayIndex = 8

                panel.ManufacturerGrid.Columns.Add(colPrecio)

                panel.ManufacturerGrid.EditMode = DataGridViewEditMode.EditOnEnter

                If ShowExtendedColumns Then
                    panel.ManufacturerGrid.Columns("TAFPrecio").Width = 85
                    panel.ManufacturerGrid.Columns("PVPPrecio").Width = 85
                    panel.ManufacturerGrid.Columns("APFDescuento").Width = 85
                    panel.ManufacturerGrid.Columns("COSCodigo").Width = 90
                    panel.ManufacturerGrid.Columns("ENTCodigo").HeaderText = "APFFecha" + "FechaBaja".traducir + "1"

                    panel.ManufacturerGrid.Columns("APFFechaBaja1").HeaderText = "APFFechaBaja" + "Acuerdo".traducir + "1"

                    panel.ManufacturerGrid.Columns("TAFBase").HeaderText = "APFFecha" + "FechaBaja".traducir + "3"


                    panel.ManufacturerGrid.Columns("CDIPrecio2").HeaderText = "CDIPrecio".traducir


                    panel.ManufacturerGrid.Columns("APFAportacion3").Visible = False

                    panel.ManufacturerGrid.Columns("APFAportacion4").Visible = False
                    panel.ManufacturerGrid.Columns("TAFPrecio2").Visible = False


                    panel.ManufacturerGrid.Columns("CDIAcronimo").Visible = False

                    panel.ManufacturerGrid.Columns("COSCodigo").Visible = False
                    panel.ManufacturerGrid.Columns("APFAportacion1").Visible = False
                    panel.ManufacturerGrid.Columns("PVPPrecio4").Visible = False

                    If Not _checkboxesCreated Then

                        Dim g_RectanguloColumnaFiltro As Rectangle = panel.ManufacturerGrid.GetColumnDisplayRectangle(3, False)
                        g_RectanguloColumnaFiltro.Y = 5
                        g_RectanguloColumnaFiltro.X = g_RectanguloColumnaFiltro.Location.X + 3

                        Dim g_chk As New CheckBox
                        g_chk.Name = "APFPrecio1"
                        g_chk.Size = New Size(13, 13)
                        g_chk.Location = g_RectanguloColumnaFiltro.Location

                        AddHandler g_chk.CheckedChanged, AddressOf OnTariffCheckedChanged


                        panel.ManufacturerGrid.Controls.RemoveByKey("APFAportacion1")

                        'Añadimos la columna del datagrid un check <----------
                        panel.ManufacturerGrid.Controls.Add(g_chk)

                        Dim g_RectanguloColumnaFiltro2 As Rectangle = panel.ManufacturerGrid.GetColumnDisplayRectangle(17, False)
                        g_RectanguloColumnaFiltro2.Y = 5
                        g_RectanguloColumnaFiltro2.X = g_RectanguloColumnaFiltro2.Location.X + 3

                        'Añadimos checkn de seleccionar todos
                        Dim g_chkDtoF As New CheckBox
                        g_chkDtoF.Name = "APFPrecio2"
                        g_chkDtoF.Size = New Size(13, 13)
                        g_chkDtoF.Location = g_RectanguloColumnaFiltro2.Location

                        AddHandler g_chkDtoF.CheckedChanged, AddressOf OnTariffCheckedChanged

                        panel.ManufacturerGrid.Controls.RemoveByKey("APFAportacion3")

                        'Añadimos la columna del datagrid un check <----------
                        panel.ManufacturerGrid.Controls.Add(g_chkDtoF)


                        Dim g_RectanguloColumnaFiltro3 As Rectangle = panel.ManufacturerGrid.GetColumnDisplayRectangle(19, False)
                        g_RectanguloColumnaFiltro3.Y = 5
                        g_RectanguloColumnaFiltro3.X = g_RectanguloColumnaFiltro3.Location.X + 3

                        'Añadimos checkn de seleccionar todos
                        Dim g_chkTaFa As New CheckBox
                        g_chkTaFa.Name = "APFPrecio3"
                        g_chkTaFa.Size = New Size(13, 13)
                        g_chkTaFa.Location = g_RectanguloColumnaFiltro3.Location

                        AddHandler g_chkTaFa.CheckedChanged, AddressOf OnTariffCheckedChanged

                        panel.ManufacturerGrid.Controls.RemoveByKey("APFAportacion4")

                        'Añadimos la columna del datagrid un check <----------
                        panel.ManufacturerGrid.Controls.Add(g_chkTaFa)

                        Select Case AppGlobals.AppData.gg_tarifa

                            Case 1
                                CType(CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item("APFPrecio1"), CheckBox).Checked = True

                            Case 2
                                CType(CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item("APFPrecio2"), CheckBox).Checked = True
                            Case 3
                                CType(CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item("APFPrecio3"), CheckBox).Checked = True
                            Case Else


                                Call borrarRegistroTablaPreferencias("iTarifaFabSis")
                                Call insertarRegistroTablaPreferencias("iTarifaFabSis", "1")
                                AppGlobals.AppData.gg_tarifa = 1
                                CType(CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item("APFPrecio1"), CheckBox).Checked = True
                        End Select

                    End If
                Else

                    If Not _checkboxesCreated Then

                        Dim g_RectanguloColumnaFiltro As Rectangle = panel.ManufacturerGrid.GetColumnDisplayRectangle(3, False)
                        g_RectanguloColumnaFiltro.Y = 5
                        g_RectanguloColumnaFiltro.X = g_RectanguloColumnaFiltro.Location.X + 3

                        Dim g_chk As New CheckBox
                        g_chk.Name = "APFPrecio1"
                        g_chk.Size = New Size(13, 13)
                        g_chk.Location = g_RectanguloColumnaFiltro.Location

                        AddHandler g_chk.CheckedChanged, AddressOf OnTariffCheckedChanged


                        panel.ManufacturerGrid.Controls.RemoveByKey("APFDescuento")

                        'Añadimos la columna del datagrid un check <----------
                        CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Add(g_chk)

                        Dim g_RectanguloColumnaFiltro2 As Rectangle = panel.ManufacturerGrid.GetColumnDisplayRectangle(17, False)
                        g_RectanguloColumnaFiltro2.Y = 5
                        g_RectanguloColumnaFiltro2.X = g_RectanguloColumnaFiltro2.Location.X + 3

                        'Añadimos checkn de seleccionar todos
                        Dim g_chkDtoF As New CheckBox
                        g_chkDtoF.Name = "APFPrecio2"
                        g_chkDtoF.Size = New Size(13, 13)
                        g_chkDtoF.Location = g_RectanguloColumnaFiltro2.Location

                        AddHandler g_chkDtoF.CheckedChanged, AddressOf OnTariffCheckedChanged

                        panel.ManufacturerGrid.Controls.RemoveByKey("APFAportacion2")

                        'Añadimos la columna del datagrid un check <----------
                        CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Add(g_chkDtoF)


                        Dim g_RectanguloColumnaFiltro3 As Rectangle = panel.ManufacturerGrid.GetColumnDisplayRectangle(19, False)
                        g_RectanguloColumnaFiltro3.Y = 5
                        g_RectanguloColumnaFiltro3.X = g_RectanguloColumnaFiltro3.Location.X + 3

                        'Añadimos checkn de seleccionar todos
                        Dim g_chkTaFa As New CheckBox
                        g_chkTaFa.Name = "APFPrecio3"
                        g_chkTaFa.Size = New Size(13, 13)
                        g_chkTaFa.Location = g_RectanguloColumnaFiltro3.Location

                        AddHandler g_chkTaFa.CheckedChanged, AddressOf OnTariffCheckedChanged

                        panel.ManufacturerGrid.Controls.RemoveByKey("APFAportacion4")

                        'Añadimos la columna del datagrid un check <----------
                        panel.ManufacturerGrid.Controls.Add(g_chkTaFa)

                        Select Case AppGlobals.AppData.gg_tarifa

                            Case 1
                                CType(CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item("APFPrecio1"), CheckBox).Checked = True
                            Case 2
                                CType(CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item("APFPrecio2"), CheckBox).Checked = True
                            Case 3
                                CType(CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item("APFPrecio3"), CheckBox).Checked = True
                            Case Else


                                Call borrarRegistroTablaPreferencias("iTarifaFab")
                                Call insertarRegistroTablaPreferencias("iTarifaFab", "1")

                                AppGlobals.AppData.gg_tarifa = 1
                                CType(CType(GetTableLayoutPanel1().Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item("APFPrecio1"), CheckBox).Checked = True
                        End Select
                    End If
                End If

                If AppGlobals.AppData.gg_restriccion_modificar_importes Then

                    panel.ManufacturerGrid.Columns("COSCodigo").ReadOnly = True
                    panel.ManufacturerGrid.Columns("APFPrecio1").ReadOnly = True
                    panel.ManufacturerGrid.Columns("CDIPrecio").ReadOnly = True
                    panel.ManufacturerGrid.Columns("APFFechaBaja").ReadOnly = True
                    panel.ManufacturerGrid.Columns("PVPPrecio").ReadOnly = True
                    panel.ManufacturerGrid.Columns("TAFBase").ReadOnly = True
                    panel.ManufacturerGrid.Columns("APFAportacion2").ReadOnly = True
                    panel.ManufacturerGrid.Columns("APFPrecio2").ReadOnly = True
                    panel.ManufacturerGrid.Columns("APFPrecio3").ReadOnly = True
                    panel.ManufacturerGrid.Columns("TAFPrecio").ReadOnly = True
                    panel.ManufacturerGrid.Columns("APFFechaBaja1").ReadOnly = True
                    panel.ManufacturerGrid.Columns("APFAportacion1").ReadOnly = True
                    panel.ManufacturerGrid.Columns("PVPPrecio4").ReadOnly = True
                End If
            Catch ex As Exception
                escribirFicheroLog("Error en " & ex.TargetSite.Name & ": " & ex.ToString)
            End Try
        Finally
            AddHandler CatalogDataSet.Tables("APFPVPP").ColumnChanged, AddressOf OnColumnChanged
        End Try

    End Sub

End Class

End Namespace
