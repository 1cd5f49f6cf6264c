Imports System.IO
Imports System.Data.OleDb
Imports DataLayer
Imports nspaceLannerix.T_Presentador

Namespace nspaceLannerix.nspaceGestionCatalogos
Partial Public Class frmGestionCatalogos
    Inherits Form

    Private _catalogItems As ArrayList

    'esta variable almacena la clave a buscar para el fabricante seleccionado, si la hubiera
    Private _selectedId As Integer



    Private Sub OnManufacturerRowChanged(ByVal sender As Object, ByVal e As EventArgs)
        'en este evento se produce cuando cambia el fabricante seleccionado
        'cuando se produce el cambio de fabricante debe 
        'a) cambiar los datos de los tarifas_Catalogos 
        'b) opcionalmente debe cambiar los datos de las tarifas_Fabricantes.
        Dim dgv_fab As DataGridView
        Dim nombre_fabricante As String = String.Empty
        Try
            'obtengo el DGV que ha lanzado el evento
            dgv_fab = CType(sender, DataGridView)
            ' With no current row, for example in an empty grid, there is nothing to load.
            If (dgv_fab.CurrentRow Is Nothing) Then
                Exit Sub
            End If
            ' A row whose id is DBNull has no key to look up.
            If dgv_fab.Item(0, dgv_fab.CurrentRow.Index).Value Is System.DBNull.Value Then
                Exit Sub
            End If
            ' Column 0 holds the manufacturer id and column 1 its name.
            nombre_fabricante = dgv_fab.Item(1, dgv_fab.CurrentRow.Index).Value
            _selectedId = dgv_fab.Item(0, dgv_fab.CurrentRow.Index).Value

            'añado el DTView como DataSource del DGV_Catalogos
            LoadCatalogRows(CType(GetTableLayoutPanel1().Controls(1), panelTarifasCatalogos), nombre_fabricante, _selectedId)


            If HasLoadedData() Then
                'entonces hay que seleccionar la fila que toque.
                CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Rows(CType(sender, DataGridView).CurrentRow.Index).Selected = True
            End If

            'seleccionar el primer catalogo ( si existe ) en el DGV_Catalogos y raisearle el CurrentChangedEvent
            If HasCatalogData() Then
                ' Controls(0) of the layout panel must be the manufacturer panel and Controls(1)
                ' the catalogue panel, because the casts depend on that order.
                CType(GetTableLayoutPanel1().Controls(1), panelTarifasCatalogos).CatalogGrid.Rows(0).Selected = True
                ' Setting Selected does not change the current cell, so the handler is called
                ' directly to show the first catalogue.
                OnCurrentCellChanged(CType(GetTableLayoutPanel1().Controls(1), panelTarifasCatalogos).CatalogGrid, New EventArgs())
            End If
        Catch excp As Exception
            ' Errors here are only written to the log, and the user sees no message.
            DL_General.escribirFicheroLog(constantes.NOMBRESUBRUTINA & excp.TargetSite.Name & constantes.ERROR & excp.ToString)
        End Try
    End Sub

    ''' <summary>
    '''   este evento captura los eventos de checked y unchecked de los checkbox que se utilizan en el edit box de los fabricantes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub OnTariffCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The handlers are detached first because unchecking the other two boxes below would
            ' otherwise re-enter this method for each of them. The Finally block reattaches them
            ' even after an error.
            RemoveHandler CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa1), CheckBox).CheckedChanged, AddressOf OnTariffCheckedChanged
            RemoveHandler CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa2), CheckBox).CheckedChanged, AddressOf OnTariffCheckedChanged
            RemoveHandler CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa3), CheckBox).CheckedChanged, AddressOf OnTariffCheckedChanged
            Select Case (CType(sender, CheckBox).Name)
                Case constantes.Tarifa1
                    CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa2), CheckBox).Checked = False
                    CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa3), CheckBox).Checked = False

                    ' The PREFERENCIAS record is deleted before the new one is inserted, so the
                    ' new choice replaces the previous one rather than adding to it.
                    DL_General.borrarRegistroTablaPreferencias(constantes.PREFERENCIAS)
                    DL_General.insertarRegistroTablaPreferencias(constantes.PREFERENCIAS, constantes.PREFERENCIAS_TARIFA1)
                    gg_tarifa = 1

                Case constantes.Tarifa2
                    CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa1), CheckBox).Checked = False
                    CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa3), CheckBox).Checked = False
                    'borro los datos de la tabla de preferencias
                    DL_General.borrarRegistroTablaPreferencias(constantes.PREFERENCIAS)
                    DL_General.insertarRegistroTablaPreferencias(constantes.PREFERENCIAS, constantes.PREFERENCIAS_TARIFA2)
                    gg_tarifa = 2

                Case constantes.Tarifa3
                    CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa1), CheckBox).Checked = False
                    CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa2), CheckBox).Checked = False
                    'borro los datos de la tabla de preferencias
                    DL_General.borrarRegistroTablaPreferencias(constantes.PREFERENCIAS)
                    DL_General.insertarRegistroTablaPreferencias(constantes.PREFERENCIAS, constantes.PREFERENCIAS_TARIFA3)
                    gg_tarifa = 3
            End Select

            ' Clicking the checked box unchecks it, and forcing it back keeps exactly one tariff
            ' checked. The preference is still rewritten in that case.
            If (Not CType(sender, CheckBox).Checked) Then
                CType(sender, CheckBox).Checked = True
            End If
        Catch excp As Exception
            MessageBox.Show(excp.ToString, constantes.ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            AddHandler CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa1), CheckBox).CheckedChanged, AddressOf OnTariffCheckedChanged
            AddHandler CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa2), CheckBox).CheckedChanged, AddressOf OnTariffCheckedChanged
            AddHandler CType(CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid().Controls(constantes.Tarifa3), CheckBox).CheckedChanged, AddressOf OnTariffCheckedChanged
        End Try
    End Sub



    ''' <summary>
    ''' Builds the catalogue table for one manufacturer, with one row per reference and a date
    ''' column plus a price column per tariff type, from the database rows whose manufacturer also
    ''' has a catalogue file.
    ''' </summary>
    Private Sub LoadCatalogRows(ByVal objDGVCat As panelTarifasCatalogos, ByVal nombre_fabricante As String, ByVal clave As Integer)
        Dim tipoTarifaAnterior As Integer = 0
        Dim columnaPrecioOrdenCompra, columnaCambioOrdenCompra As String
        Dim carpetaCatalogos As DirectoryInfo


        Dim filasReferencia() As DataRow
        Dim dsDatosCatalogosToSort As DataSet
        Dim tablaCatalogo As DataTable

        columnaPrecioOrdenCompra = String.Empty : columnaCambioOrdenCompra = String.Empty
        Dim hayLineasDeCatalogoConCambioDeTipoTarifa As Boolean = False

        Try
            ' If the catalogue folder is missing, the method returns before touching the dataset,
            ' so the rows of the previous manufacturer stay in place.
            carpetaCatalogos = New DirectoryInfo(gg_rutaCatalogosLanneRix)
            If Not carpetaCatalogos.Exists Then
                Exit Sub
            End If
            'desconecto el evento de cambio de celda para que  no lance en cada linea el currentcellchangedevent
            RemoveHandler objDGVCat.CatalogGrid.CurrentCellChanged, AddressOf OnCurrentCellChanged

            Dim files As FileInfo() = carpetaCatalogos.GetFiles(constantes.ACATALOGO & constantes.ARTICULOS & constantes.FILE_XLS_EXT)
            Dim nombrecatalogo As String
            Dim arrcatalogos As New ArrayList
            Dim arrcadnombre() As String

            For Each file As FileInfo In carpetaCatalogos.GetFiles(constantes.ACATALOGO & constantes.ARTICULOS & constantes.FILE_XLS_EXT)
                ' The file name without its extension is split on "_". Only names with exactly
                ' three parts count, and the middle part, trimmed and uppercased, becomes the
                ' manufacturer key. For example, "cat_ abc _01" gives "ABC".
                nombrecatalogo = file.Name.Substring(0, file.Name.IndexOf(file.Extension))
                arrcadnombre = nombrecatalogo.Split("_"c)
                If arrcadnombre.Length = 3 Then
                    ' The key is added only when it is not already in the list, so each
                    ' manufacturer appears once however many files it has.
                    If Not arrcatalogos.IndexOf(arrcadnombre(1).Trim.ToUpper) <> -1 Then
                        arrcatalogos.Add(arrcadnombre(1).Trim.ToUpper)
                    End If

                End If
            Next

            dsDatosCatalogosToSort = New DataSet
            tablaCatalogo = New DataTable(constantes.TablaTarifasCatalogo)
            gg_ad = New OleDbDataAdapter(constantes.SELECCIONAR_TODO_DE & clave & constantes.ARTICULOS_PRECIOS, gg_cnLanneRix)
            gg_ad.Fill(dsDatosCatalogosToSort, constantes.TablaTarifasCatalogo)

            tablaCatalogo.Columns.Add(New DataColumn(constantes.ID, Type.GetType(constantes.SystemInt32)))
            tablaCatalogo.Columns.Add(New DataColumn(constantes.FABRICANTE, Type.GetType(constantes.SystemString)))
            tablaCatalogo.Columns.Add(New DataColumn(constantes.REF, Type.GetType(constantes.SystemString)))

            For Each registrovieo As DataRow In dsDatosCatalogosToSort.Tables(constantes.A_TABLA).Rows
                Dim cadfab As String
                Dim encontrado As Boolean = False
                For Each cadfab In arrcatalogos
                    ' Both sides are trimmed and uppercased, matching how the keys were stored
                    ' above, so case and padding in the database don't block a match.
                    If cadfab.Trim.ToUpper = CType(registrovieo(constantes.A_FABRICANTE), String).Trim.ToUpper Then
                        encontrado = True
                        Exit For
                    End If
                Next
                If encontrado Then
                    'si el diccionario contiene una tarifa con articulos para este fabricante ( es fabricante de articulos) lo proceso
                    'introduzco el contenido del catalogo en la tablaCatalogo
                    Dim registroNuevo As DataRow = tablaCatalogo.NewRow()
                    'proceso hasta que encuentre una linea de catalogo con tarifa diferente a la anterior.
                    'cuando tenga una tarifa diferente pondré la que yo quiera para el campo
                    registroNuevo(constantes.ID) = registrovieo(constantes.ID)
                    registroNuevo(constantes.A_FABRICANTE) = registrovieo(constantes.A_FABRICANTE)
                    If Not IsNothing(registrovieo(constantes.TARIFA)) Then
                        If Not IsDBNull(registrovieo(constantes.TARIFA)) Then
                            'si la tarifa esta vacia, pondré la tarifa 1

                            'la línea tiene asignada una tarifa
                            If registrovieo(constantes.TARIFA).ToString.Trim.Length > 0 Then
                                registroNuevo(constantes.A_REFERENCIA) = registrovieo(constantes.T_REFERENCIA)
                            Else
                                registroNuevo(constantes.A_FABRICANTE) = registrovieo(constantes.T_FABRICANTE)
                            End If

                        Else
                            registroNuevo(constantes.REF) = registrovieo(constantes.FU_REALREF)
                        End If
                    Else
                        registroNuevo(constantes.T_REF) = registrovieo(constantes.A_REFERENCIA)
                    End If


                    ' Columns are added only when the tariff type id differs from the previous
                    ' row's, so the query must return rows grouped by ID_TIPO_TARIFA. A type seen
                    ' again later would add a column name that already exists,
                    ' DataColumnCollection.Add would throw, and the load would end in the catch
                    ' below. Because tipoTarifaAnterior starts at 0, a first type id of 0 opens no columns.
                    If registrovieo(constantes.ID_TIPO_TARIFA) <> tipoTarifaAnterior Then
                        tablaCatalogo.Columns.Add(New DataColumn(CType(registrovieo(constantes.TIPO_TARIFA), String), Type.GetType(constantes.SystemDateTime)))
                        tablaCatalogo.Columns.Add(New DataColumn(CType(constantes.FU & registrovieo(constantes.TIPO_TARIFA), String), Type.GetType(constantes.SystemDouble)))
                        columnaPrecioOrdenCompra = registrovieo(constantes.TIPO_TARIFA)
                        columnaCambioOrdenCompra = constantes.FU & registrovieo(constantes.TIPO_TARIFA)
                        tipoTarifaAnterior = CInt(registrovieo(constantes.ID_TIPO_TARIFA))
                    End If

                    'ahora para la columna que elija buscare el precio de orden de compra en el otro ficheros'
                    filasReferencia = tablaCatalogo.Select(constantes.FILTRO_REF & registrovieo(constantes.FU_REALREF))

                    ' Each reference gets one table row. The first line for a reference adds the
                    ' new row. Later lines for the same reference, under other tariff types, only
                    ' fill that type's column pair on the existing row, and registroNuevo is
                    ' dropped.
                    If filasReferencia.Length = 0 Then
                        ' The column names written here are the ones set at the last tariff type
                        ' change, so every line of one type group writes to the same pair.
                        registroNuevo(columnaPrecioOrdenCompra) = registrovieo(constantes.A_PRECIO)
                        registroNuevo(columnaCambioOrdenCompra) = registrovieo(constantes.DEVOLVERAPRECIO)
                        tablaCatalogo.Rows.Add(registroNuevo)
                    Else
                        filasReferencia(0)(columnaPrecioOrdenCompra) = registrovieo(constantes.A_PRECIO)
                        filasReferencia(0)(columnaCambioOrdenCompra) = registrovieo(constantes.DEVOLVERAPRECIO)
                    End If
                    If _catalogItems.Contains((Trim(nombre_fabricante.ToUpper) & constantes.CARACTER_RAYA_BAJO & CType(registrovieo(constantes.A_REFERENCIA), String).ToUpper)) Then
                        hayLineasDeCatalogoConCambioDeTipoTarifa = True

                    End If


                End If
            Next



            ' When the catalogue table already exists, the filtered table is emptied and refilled
            ' with the sorted rows, so the existing table object is kept. On first load the sorted
            ' copy is added to the dataset instead.
            If CatalogDataSet.Tables(constantes.TablaTarifasCatalogo) Is Nothing = False Then

                CatalogDataSet.Tables(constantes.TablaTarifasCatalogoFiltrada).Clear()
                Dim dv As New DataView(tablaCatalogo)
                dv.Sort = constantes.FABRICANTE & constantes.REF
                ' ToTable returns the rows in the view's sort order, which is how the result ends
                ' up ordered by the FABRICANTE and REF columns.
                Dim dt As DataTable = dv.ToTable()
                For Each fila As DataRow In dt.Rows
                    CatalogDataSet.Tables(constantes.TablaTarifasCatalogoFiltrada).ImportRow(fila)
                Next

            Else

                Dim dv1 As New DataView(tablaCatalogo)
                dv1.Sort = constantes.FABRICANTE & constantes.REF
                Dim dt1 As DataTable = dv1.ToTable()
                CatalogDataSet.Tables.Add(dt1)


            End If

        Catch excp As Exception
            DL_General.escribirFicheroLog(constantes.NOMBRESUBRUTINA & excp.TargetSite.Name & constantes.ERROR_SEPARADOR_DOS_PUNTOS & excp.ToString)
        Finally
            ' The handler is reattached on every exit path, including errors.
            AddHandler objDGVCat.CatalogGrid.CurrentCellChanged, AddressOf OnCurrentCellChanged
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the catalogue table exists and the filtered table has at least one
    ''' row.
    ''' </summary>
    Private Function HasCatalogData() As Boolean
        Dim hayLineasEnCatalogo As Boolean = True


        Try
            ' The checks run in order, and Tables(name) returns Nothing for a missing table. Any
            ' exception, such as one from a missing filtered table, also gives False.
            If CatalogDataSet.Tables.Count = 0 Then
                hayLineasEnCatalogo = False
            ElseIf CatalogDataSet.Tables(constantes.TablaTarifasCatalogo) Is Nothing Then
                hayLineasEnCatalogo = False
            ElseIf CatalogDataSet.Tables(constantes.TablaTarifasCatalogoFiltrada).Rows.Count = 0 Then
                hayLineasEnCatalogo = False
            End If

            Return hayLineasEnCatalogo
        Catch excp As Exception
            DL_General.escribirFicheroLog(constantes.NOMBRESUBRUTINA & excp.TargetSite.Name & constantes.ERROR & excp.ToString)
            Return False
        End Try
    End Function


End Class
End Namespace
