' A tariff catalogue management form: on load it checks whether the product record is locked,
' fills three grid panels (manufacturers, catalogues, entities) and picks a first row in each,
' cascading from one grid to the next. Manufacturers come from a database query but are kept only
' when a three-part file for them exists in the catalogue folder. The resulting rows are pivoted
' into one shared CatalogDataSet. The panels must sit at indices 0, 1 and 2 of TableLayoutPanel1,
' because the load code reaches each one by casting that index. The load ends by ticking one of
' three header checkboxes according to the saved gg_tarifa preference.
Imports System.Data.OleDb
Imports nspaceLannerix.ClsLannerixDB.estructurasDB
Imports DataLayer
Imports DataLayer.DL_General

Namespace nspaceLannerix.nspaceGestionCatalogos
    Partial Public Class frmGestionCatalogos
        Inherits Form

#Region "Variables"

        ''' <summary>
        ''' Recreated as an empty list on every load, before any grid row is chosen.
        ''' </summary>
        Private _catalogItemsBackup As ArrayList
        ''' <summary>
        ''' Set only at the end of the load to 1, 2 or 3. It matches gg_tarifa, and falls back to 1
        ''' when the saved preference is outside that range.
        ''' </summary>
        Private _pageIndex As Integer

#End Region

#Region "Eventos teclado y de la ventana"

        ''' <summary>
        ''' Escape is consumed in two steps: a first press hides PanelInfo if it is showing, and the
        ''' next press closes the form. Every other key, Delete included, returns False without
        ''' being handled here.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Escape
                    If PanelInfo.Visible Then
                        PanelInfo.Visible = False

                        Return True
                    Else
                        Me.Close()

                        Return True
                    End If
                Case Keys.Delete
                    Return False
            End Select

            Return False
        End Function

        ''' <summary>
        ''' The call order matters. CatalogDataSet must be a new, empty DataSet before
        ''' CreateTariffPanels runs, because the manufacturer loader adds its table to it. The
        ''' catalogue and entity grids are filled only after a manufacturer row exists. Any
        ''' exception stops the remaining steps and is only written to the log.
        ''' </summary>
        Private Sub BindCatalogPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim v_sReturn As String = "Error al comprobar si el registro del producto está bloqueado."

            Try
                ' The initial error text is replaced by the result of registroBloqueado. A
                ' non-blank result is the lock holder's name, and it makes both the manufacturer
                ' and catalogue grids read-only.
                v_sReturn = registroBloqueado(1, cteTR)
                If v_sReturn.Trim.Length > 0 Then
                    DirectCast(TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.ReadOnly = True
                    DirectCast(TableLayoutPanel1.Controls.Item(1), panelTarifasCatalogos).CatalogGrid.ReadOnly = True

                    'Mensaje indicando que el producto está bloqueado
                    LblUsuarioBloqueo.Text = "Registro o registros actualmente bloqueados por" & " " & v_sReturn.ToUpper
                End If

                'Comprobamos la BBDD
                DL_ComprobarBBDD_pre.comprobarFabricantesTarifas() 'Lo ejecutamos siempre desde el principio
                DL_ComprobarBBDD_pre.comprobarCatalogosTarifas() 'Lo ejecutamos siempre desde el principio

                'Traducimos
                traducir(Me)
                Me.ToolTip1.SetToolTip(Me.BtnMostrarColumnas, traducir("Actualizar fabricantes"))

                BuildDescriptionTables()
                BuildCodeTables()

                'Preparamos los datos para cargar los grids (resaltamos, que siempre cargaremos TRES grids)
                CatalogDataSet = New DataSet
                ' Clears TableLayoutPanel1 and rebuilds the panels, loading the manufacturer table
                ' into CatalogDataSet along the way.
                CreateTariffPanels()
                'Cargamos los datos de los grids
                LoadTariffCodes()
                _catalogItemsBackup = New ArrayList

                ' HasLoadedData shows its warning on every call that finds no data, and it was
                ' already called once inside LoadManufacturerTariffs. An empty folder can
                ' therefore show the message twice.
                If HasLoadedData() Then
                    Dim v_sFabricante As Object = CatalogDataSet.Tables(tblFabricantesTarifas).Rows(0).Item(fabFabricante)
                    Dim v_iCodigo As Object = CatalogDataSet.Tables(tblFabricantesTarifas).Rows(0).Item(fabCodigo)

                    ' The catalogue grid is filled from the first manufacturer row, and only when
                    ' its code is not DBNull. CInt and CStr would throw on a DBNull value.
                    If Not v_iCodigo Is System.DBNull.Value Then
                        Me.LoadCatalogRows(DirectCast(TableLayoutPanel1.Controls.Item(1), panelTarifasCatalogos), CStr(v_sFabricante), CInt(v_iCodigo))
                        Me.ConfigureGrid(DirectCast(TableLayoutPanel1.Controls.Item(1), panelTarifasCatalogos))
                        If Me.HasCatalogData() Then
                            Dim v_dgvCatalogos As DataGridView = DirectCast(TableLayoutPanel1.Controls.Item(1), panelTarifasCatalogos).CatalogGrid
                            v_dgvCatalogos.Rows(0).Selected = True
                            ' The handler is detached while the first catalogue cell is set in
                            ' code. This stops OnCurrentCellChanged from running for this
                            ' selection, and it is attached again straight after.
                            RemoveHandler DirectCast(TableLayoutPanel1.Controls.Item(1), panelTarifasCatalogos).CatalogGrid.CurrentCellChanged, AddressOf OnCurrentCellChanged
                            v_dgvCatalogos.CurrentCell = v_dgvCatalogos.Rows(0).Cells(2)
                            AddHandler DirectCast(TableLayoutPanel1.Controls.Item(1), panelTarifasCatalogos).CatalogGrid.CurrentCellChanged, AddressOf OnCurrentCellChanged
                            Dim v_sCatalogo As Object = CatalogDataSet.Tables(tblCatalogosTarifas).Rows(0).Item(catCatalogo)
                            ' The entity grid is keyed by the first catalogue's name and the code
                            ' in the first row of the entity table. That table must already hold
                            ' at least one row, or Rows(0) throws.
                            Dim v_iCodAlmacen As Object = CatalogDataSet.Tables(tblEntidadesTarifas).Rows(0).Item(entCodigo)
                            Me.sfGrid_Cat_Ent(DirectCast(TableLayoutPanel1.Controls.Item(2), panelTarifasEntidades), CStr(v_sCatalogo), CInt(v_iCodAlmacen))
                            'Marcamos al primer registro
                            If Me.psValid_DataSet() Then
                                ' The first entity row is selected with the current cell at column
                                ' 3. The catalogue grid used column 2 instead.
                                Dim dgv As DataGridView = DirectCast(TableLayoutPanel1.Controls.Item(2), panelTarifasEntidades).EntityGrid
                                dgv.Rows(0).Selected = True
                                dgv.CurrentCell = dgv.Rows(0).Cells(3)
                            End If
                        End If
                    End If

                    ' Runs whenever HasLoadedData passed, whether or not the catalogue and entity
                    ' grids were filled.
                    Dim dgFab As DataGridView = DirectCast(TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid
                    dgFab.Rows(0).Selected = True
                End If

                ' Puts a 13x13 checkbox over the header of manufacturer columns 3, 21 and 23. All
                ' three share OnTariffCheckedChanged. Resetting the flag afterwards keeps a later
                ' pass from adding duplicate boxes.
                If Me._checkboxesCreated Then
                    ' Obtenemos un control checkbox con las mismas caraterísticas
                    Dim v_rcColum As Rectangle = DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.GetColumnDisplayRectangle(3, False)
                    ' Y = 5 places the box inside the header band, and X + 3 insets it from the
                    ' column's left edge. For a column starting at X = 120, the box lands at (123,
                    ' 5).
                    v_rcColum.Y = 5
                    v_rcColum.X += 3
                    Dim v_chbAnnadir As New CheckBox
                    v_chbAnnadir.Name = cbGF_Mostrar
                    v_chbAnnadir.Size = New Size(13, 13)
                    v_chbAnnadir.Location = v_rcColum.Location
                    AddHandler v_chbAnnadir.CheckedChanged, AddressOf OnTariffCheckedChanged
                    DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Add(v_chbAnnadir)

                    Dim v_rcColumn2 As Rectangle = DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.GetColumnDisplayRectangle(21, False)
                    v_rcColumn2.Y = 5
                    v_rcColumn2.X += 3
                    Dim v_chbAnnadir2 As New CheckBox
                    v_chbAnnadir2.Name = cbRR_Mostrar
                    v_chbAnnadir2.Size = New Size(13, 13)
                    v_chbAnnadir2.Location = v_rcColumn2.Location
                    AddHandler v_chbAnnadir2.CheckedChanged, AddressOf OnTariffCheckedChanged
                    DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Add(v_chbAnnadir2)

                    Dim v_rcColumn3 As Rectangle = DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.GetColumnDisplayRectangle(23, False)
                    v_rcColumn3.Y = 5
                    v_rcColumn3.X += 3
                    Dim v_chbAnnadir3 As New CheckBox
                    v_chbAnnadir3.Name = cbTF_Mostrar
                    v_chbAnnadir3.Size = New Size(13, 13)
                    v_chbAnnadir3.Location = v_rcColumn3.Location
                    AddHandler v_chbAnnadir3.CheckedChanged, AddressOf OnTariffCheckedChanged
                    DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Add(v_chbAnnadir3)

                    _checkboxesCreated = False
                End If

                ' The checkbox is found by its Name through Controls.Item. Setting Checked to True
                ' on an unchecked box raises CheckedChanged, so OnTariffCheckedChanged runs as
                ' part of the load.
                Select Case gg_tarifa
                    Case 1
                        DirectCast(DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item(sqlTF_actualizacion), CheckBox).Checked = True
                        _pageIndex = 1
                    Case 2
                        DirectCast(DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item(sqlTF_preciosAlta), CheckBox).Checked = True
                        _pageIndex = 2
                    Case 3
                        DirectCast(DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item(sqlTF_ultimosPrecios), CheckBox).Checked = True
                        _pageIndex = 3
                    Case Else
                        ' For any other value, the stored preference is deleted and rewritten as
                        ' the first tariff option. gg_tarifa and _pageIndex are both set to 1, so
                        ' later code sees a valid value.
                        borrarRegistroTablaPreferencias(cteGG_tarifa)
                        insertarRegistroTablaPreferencias(cteGG_tarifa, constantes.PREFERENCIAS_TARIFA1)
                        gg_tarifa = 1
                        DirectCast(DirectCast(Me.TableLayoutPanel1.Controls.Item(0), panelTarifasFabricantes).ManufacturerGrid.Controls.Item(sqlTF_sMox), CheckBox).Checked = True
                        _pageIndex = 1
                End Select
            Catch ex As Exception
                ' Exceptions are only logged, so the form stays open with whatever panels were
                ' built before the failure.
                escribirFicheroLog("Sub frmGestionCatalogos_Load() -> " & ex.TargetSite.Name & vbTab & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Builds the three panels in a fixed order, so the manufacturers end up at index 0,
        ''' catalogues at 1 and entities at 2.
        ''' </summary>
        Private Sub CreateTariffPanels()
            Dim v_ctlPaneles(0) As Control
            Dim v_pnlCatalogos As panelTarifasCatalogos
            Dim v_pnlEntidades As panelTarifasEntidades
            Dim v_pnlFabricantes As panelTarifasFabricantes

            Try
                ' Removes any earlier panels, so reloading does not stack a second set of grids.
                TableLayoutPanel1.Controls.Clear()

                v_pnlFabricantes = New panelTarifasFabricantes
                v_pnlFabricantes.CaptionLabel.Text = traducir("")
                ' The manufacturer data is loaded before the panel is added and before its
                ' CurrentCellChanged handler is attached. Selecting its first row here therefore
                ' does not run OnManufacturerRowChanged.
                LoadManufacturerTariffs(v_pnlFabricantes)
                v_ctlPaneles(v_ctlPaneles.Length - 1) = v_pnlFabricantes
                ' The array grows by one slot after each panel. It goes 1 to 2 to 3 to 4 slots, so
                ' after the third panel the last slot holds Nothing.
                ReDim Preserve v_ctlPaneles(v_ctlPaneles.Length)

                v_pnlCatalogos = New panelTarifasCatalogos
                v_pnlCatalogos.CaptionLabel.Text = traducir("")
                v_ctlPaneles(v_ctlPaneles.Length - 1) = v_pnlCatalogos
                ReDim Preserve v_ctlPaneles(v_ctlPaneles.Length)

                v_pnlEntidades = New panelTarifasEntidades
                v_pnlEntidades.CaptionLabel.Text = traducir("")
                v_ctlPaneles(v_ctlPaneles.Length - 1) = v_pnlEntidades
                ReDim Preserve v_ctlPaneles(v_ctlPaneles.Length)

                ' Adds all panels in one call, in array order.
                TableLayoutPanel1.Controls.AddRange(v_ctlPaneles)

                ' Handlers are attached only after all panels exist, because the cell-change
                ' handlers depend on the other panels.
                AddHandler v_pnlFabricantes.ManufacturerGrid.CurrentCellChanged, AddressOf OnManufacturerRowChanged
                AddHandler v_pnlCatalogos.CatalogGrid.CurrentCellChanged, AddressOf OnCurrentCellChanged
                AddHandler v_pnlEntidades.EntityGrid.CurrentCellChanged, AddressOf OnEntityCurrentCellChanged
            Catch ex As Exception
                escribirFicheroLog("" & ex.TargetSite.Name & "" & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Pivots the manufacturer query into a table with one row per manufacturer and a pair of
        ''' columns per code. That table is added to CatalogDataSet. It is skipped entirely when the
        ''' catalogue folder does not exist, so CatalogDataSet then gets no table.
        ''' </summary>
        Private Sub LoadManufacturerTariffs(ByVal v_pnlFabricantes As panelTarifasFabricantes)
            Dim v_drFilasFabricante() As DataRow

            Dim v_sCodigo As String = String.Empty
            Dim v_sCodigoOculto As String = String.Empty
            Dim v_oOrden As Integer = 0

            Try
                Dim v_dirInfo As New IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
                If v_dirInfo.Exists = False Then
                    Exit Sub
                End If
                Dim v_ifiFicheros() As IO.FileInfo = v_dirInfo.GetFiles(ArchivoExcelBuscar)

                Dim v_sFich As String
                'Primero, metemos todos los ficheros que haya en la carpeta:
                Dim v_alListaCatalogos As New ArrayList
                Dim v_sAux() As String
                ' Each file name is cut at its extension and split on underscores. Only names with
                ' exactly three parts count, and the first part, trimmed and upper-cased, is
                ' listed once. For example, "ABC_X_Y.xls" adds "ABC", while "ABC_X.xls" is
                ' ignored.
                For Each v_ficCat As IO.FileInfo In v_dirInfo.GetFiles(ArchivoExcelBuscar)
                    v_sFich = v_ficCat.Name.Substring(0, v_ficCat.Name.IndexOf(v_ficCat.Extension))

                    v_sAux = v_sFich.Split("_"c)
                    If v_sAux.Length = 3 Then
                        If v_alListaCatalogos.IndexOf(v_sAux(0).Trim.ToUpper) = -1 Then
                            v_alListaCatalogos.Add(v_sAux(0).Trim.ToUpper)
                        End If
                    End If
                Next

                'Rellenamos el DataSet
                Dim v_dsFab_TF_Cat_Ent_Caduc As New DataSet

                'Creamos la tabla auxiliar donde tendrá todos los datos el grid
                Dim v_tblTemp As New DataTable(tblFabricantesTarifas)

                'Insertamos los datos de la tabla auxiliar en el DataSet
                gg_ad = New OleDbDataAdapter(sqlT_Fabricantes, gg_cnLanneRix)
                ' Fills the raw manufacturer rows into a local DataSet through the shared gg_ad
                ' adapter and the shared connection.
                gg_ad.Fill(v_dsFab_TF_Cat_Ent_Caduc, tblFabricantes)

                ' The pivot table starts with just these two columns. The per-code columns are
                ' added as the rows are read.
                v_tblTemp.Columns.Add(New DataColumn("Codigo", Type.GetType("System.Int32")))
                v_tblTemp.Columns.Add(New DataColumn(catOrden, Type.GetType("System.Object")))

                For Each Registro As DataRow In v_dsFab_TF_Cat_Ent_Caduc.Tables(tblFabricantes).Rows
                    Dim v_bExisteTablaEnRuta As Boolean = False

                    For Each v_sFicheroExistente As String In v_alListaCatalogos
                        ' The match ignores case and surrounding spaces, the same way the folder
                        ' names were normalised.
                        If v_sFicheroExistente.Trim.ToUpper = CStr(Registro(fabFabricanteGestionCat)).Trim.ToUpper Then
                            v_bExisteTablaEnRuta = True
                            Exit For
                        End If
                    Next

                    'Añadimos aquellos fabricantes de los que sí existen tablas en la carpeta de tarifas:
                    If v_bExisteTablaEnRuta Then
                        ' A new row is prepared for every matching record. It is only added to the
                        ' table when no row for the same manufacturer exists yet; otherwise it is
                        ' discarded.
                        Dim drFila As DataRow = v_tblTemp.NewRow

                        drFila(catFabricante) = Registro(entCodigo)

                        '*****Pasamos el array a nuestro datatable
                        If Not IsNothing(Registro(12)) Then
                            If Not IsDBNull(Registro(catNumeroCatalogos)) Then
                                If Registro(12).ToString.Trim.Length > 0 Then
                                    drFila(2) = Registro(9)
                                Else
                                    drFila(3) = Registro(8)
                                End If
                            Else
                                drFila(15) = Registro(12)
                            End If
                        Else
                            drFila(14) = Registro(fabFabricanteGestionCat)
                        End If


                        'Comprobamos el Codigo
                        If Registro(catCodigo) <> v_oOrden Then
                            ' A new column pair is added each time catCodigo differs from the
                            ' previous record's value, which starts at 0. Rows with the same code
                            ' must come together. A repeat after a different code would add a
                            ' column name that already exists, and the table rejects it with an
                            ' exception that ends the load.
                            v_tblTemp.Columns.Add(New DataColumn(CStr(Registro(13)), Type.GetType("System.String")))
                            v_tblTemp.Columns.Add(New DataColumn(CStr(cbEO_Entidad & Registro(2)), Type.GetType("System.String")))

                            v_sCodigo = CStr(Registro(13))
                            v_sCodigoOculto = CStr("Cod_" & Registro(12))
                            v_oOrden = CInt(Registro(catCodigo))

                        End If

                        ' Finds the existing row for this manufacturer, so each manufacturer stays
                        ' one row and each code becomes a column in it.
                        v_drFilasFabricante = v_tblTemp.Select(CStr("Fabricante = " & Registro(1)))
                        If v_drFilasFabricante.Length = 0 Then
                            drFila(v_sCodigo) = Registro(7)
                            drFila(v_sCodigoOculto) = Registro(catOrden)

                            v_tblTemp.Rows.Add(drFila)
                        Else
                            ' Updates only the first matching row, writing the current code's
                            ' columns.
                            v_drFilasFabricante(0)(v_sCodigo) = Registro(5)
                            v_drFilasFabricante(0)(v_sCodigoOculto) = Registro(catOrden)
                        End If
                    End If
                Next

                ' The pivot table is added to the shared DataSet before the grid is configured and
                ' any row is selected.
                CatalogDataSet.Tables.Add(v_tblTemp)

                Me.ConfigureGrid(v_pnlFabricantes)

                If Me.HasLoadedData() = True Then
                    v_pnlFabricantes.ManufacturerGrid.Rows(0).Selected = True
                End If
            Catch ex As Exception
                escribirFicheroLog("MODULO -> " & "Sub cargarListaFabricantesCatalogosEntidades" & " PROCEDIMIENTO -> " & ex.TargetSite.Name & ". " & vbTab & vbTab & ex.ToString)
            Finally

            End Try
        End Sub

        ''' <summary>
        ''' Returns False when CatalogDataSet has no tables, lacks the table named by
        ''' tblFabricantes, or that table has zero rows. In each of these cases it also shows a
        ''' warning.
        ''' </summary>
        Private Function HasLoadedData() As Boolean
            Dim HayDatos As Boolean = True

            Try
                ' The indexer returns Nothing for a missing table name, so it is tested before
                ' Rows is touched.
                If CatalogDataSet.Tables.Count = 0 Then
                    HayDatos = False
                ElseIf CatalogDataSet.Tables.Item(tblFabricantes) Is Nothing Then
                    HayDatos = False
                ElseIf CatalogDataSet.Tables(tblFabricantes).Rows.Count = 0 Then
                    HayDatos = False
                End If

                If HayDatos = False Then
                    Msg("No se han encontrado catálogos de tarifas en la siguiente ruta: ", cteAdvertenciaTitulo, botones.OKOnly, iconos.Alerta, tipoMsg.msgGeneral, "", 0, True)
                End If

                Return HayDatos
            Catch ex As Exception
                escribirFicheroLog("MODULO -> " & "Sub cargarListaFabricantesCatalogosEntidades" & " PROCEDIMIENTO -> " & ex.TargetSite.Name & vbTab & ex.ToString)
                ' A failure while checking is logged and treated as no data, without showing the
                ' warning.
                Return False
            End Try
        End Function

#End Region

    End Class
End Namespace
