' Three custom controls share the global connection gg_cnLanneRix and the global command and
' adapter fields. The DataGrid subclass lists budgets: cargarPresupuestos loads rows from the
' v_datos_listPresu view for a chosen option and saves that option in gg_mostrar_presupuestos_por.
' When Delete is pressed, Eliminar removes the selected budgets and calls cargarPresupuestos again
' with the saved option. The two ListBox subclasses back the payment-method and shipping-method
' dialogs. Return passes the chosen position to the owner form and closes the dialog, and Delete
' checks whether the item is in use before deleting it and reloading the list into the dialog's
' shared DataSet.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports nspaceLannerix.DL
Namespace nspaceLannerix
''' <summary>
''' Grid for the budget list; its DataSource is expected to be the DataTable bound by
''' cargarPresupuestos, because Eliminar reads rows and IDs from it.
''' </summary>
Public Class DataGridListado
    Inherits System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Compared against msg.Msg so deletion starts only from the key-down message of the Delete
    ''' key.
    ''' </summary>
    Dim WM_KEYDOWN As Integer = &H100

    ''' <summary>
    ''' On a Delete key-down it runs Eliminar first, then always passes the key to the base grid, so
    ''' the grid's own Delete handling and return value still apply.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keydata As Keys) As Boolean
        ' Select Case True runs the first Case whose condition is True, so these nested blocks act
        ' as two chained If tests.
        Select Case True
            Case keydata = Keys.Delete
                Select Case True
                    Case msg.Msg = WM_KEYDOWN
                        Call Eliminar()
                End Select
        End Select
        Return MyBase.ProcessCmdKey(msg, keydata)
    End Function

    ''' <summary>
    ''' Counts the selected rows and shows a notice if there are none. Otherwise it asks for
    ''' confirmation, deletes each selected budget's header and detail in a transaction of its own,
    ''' and then reloads the grid with the last filter option.
    ''' </summary>
    Private Sub Eliminar()
        '------Funcionalidad: Permite eliminar cuando se pulsa la techa Supr las líneas seleccionadas en el control DataGrid.
        '               El salto a la siguiente fila seleccionada lo hace sola.
        '------Parámetros: Ninguno.
        '------Paquetes que llaman: No procede.
        '------Paquetes que llama: No procede.
        '------Fecha creación: No procede.
        '------Fecha última modificación: 24/06/2005.
        Dim ocTx As System.Data.OleDb.OleDbTransaction = Nothing
        ' An OleDbException rolls back the transaction still pending for the current budget and is
        ' logged. Any other exception is only logged. Budgets committed before the failure stay
        ' deleted.
        Try
            'Abrimos la conexión con la BD.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            Dim dtTabla As New DataTable
            Dim lngNumFilas As Integer = 0
            ' Late binding under Option Strict Off turns the grid's DataSource into the DataTable,
            ' which replaces the empty table created just above.
            dtTabla = DataSource
            ' Row i is checked against the grid's selection by display index. For example, with
            ' five rows and rows 1 and 3 selected, lngNumFilas ends at 2.
            For i As Integer = 0 To DataSource.Rows.Count - 1
                If IsSelected(i) = True Then
                    lngNumFilas += 1
                End If
            Next
            ' With nothing selected the user only gets the informational message and the database
            ' is not touched.
            If lngNumFilas = 0 Then
                DL_General.Msg(Idioma.Traducir(getResourceMessage("msgSelecItemEliminar")), Idioma.Traducir(getResourceMessage("msgTitleEliminar")), DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgTopicModuloPresupuestosListado")), 0)
            Else
                'lanzamos mensaje de confirmación de eliminación.
                If DL_General.Msg(Idioma.Traducir(getResourceMessage("msgConfirmEliminarPre")), Idioma.Traducir(getResourceMessage("msgTitleEliminar")), DL_General.botones.YesNo, DL_General.iconos.Exclamacion, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgTopicModuloPresupuestosListado")), 0) = Mensaje.respuesta.si Then
                    'Abrimos la conexión con la BD.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If
                    ' Grid row i is read through the grid's bound view, so it follows the order
                    ' the grid shows. Rows are deleted only in the database, so the
                    ' indexes stay stable for the whole loop.
                    For i As Integer = 0 To dtTabla.Rows.Count - 1
                        If IsSelected(i) Then
                            Dim drFilaEliminar As DataRow
                            Dim lngIdPresu As Integer
                            ' The CurrencyManager for DataSource and DataMember holds DataRowView
                            ' items, and .Row gives the underlying DataRow, from which the budget
                            ' ID is read.
                            drFilaEliminar = CType(CType(BindingContext(DataSource, DataMember), CurrencyManager).List(i), DataRowView).Row
                            ' The ID column name comes from the resource lookup; under Option
                            ' Strict Off the field value is converted implicitly to Integer.
                            lngIdPresu = drFilaEliminar.Item(getResourceFieldPresupuesto("ID_PRESUPUESTO"))

                            'Buscamos el número de presupuesto a eliminar.
                            If gg_cnLanneRix.State = ConnectionState.Closed Then
                                gg_cnLanneRix.Open()
                            End If
                            ' A new transaction per selected budget makes the header delete and
                            ' the detail delete commit or fail together. Selecting two rows
                            ' therefore produces two separate transactions.
                            ocTx = gg_cnLanneRix.BeginTransaction()
                            'Eliminamos los datos correspondientes a la cabecera del presupuesto
                            gg_cm = New OleDbCommand(getResourceSql("stngEliminarPresupuesto") & lngIdPresu, gg_cnLanneRix)
                            ' While the connection has a pending local transaction, an
                            ' OleDbCommand must carry that transaction or ExecuteNonQuery throws.
                            gg_cm.Transaction = ocTx
                            ' The SQL text comes from resources and is completed by appending the
                            ' numeric ID, so the resource text must end where a number fits.
                            gg_cm.ExecuteNonQuery()

                            'Eliminamos los datos correspondientes al detalle del presupuesto
                            gg_cm = New OleDbCommand(getResourceSql("stngEliminarDetallePresupuesto") & lngIdPresu, gg_cnLanneRix)
                            gg_cm.Transaction = ocTx
                            gg_cm.ExecuteNonQuery()

                            ocTx.Commit()
                            ' Clearing the reference after Commit means the catch block will not
                            ' call Rollback on a transaction that has already been committed.
                            ocTx = Nothing
                        End If
                    Next

                    ' Reloading with the stored option keeps the grid on the same filtered view
                    ' and drops the deleted rows.
                    cargarPresupuestos(gg_mostrar_presupuestos_por)

                    ' Nos situamos filtrado a la primera fila del grid
                    Dim cLDR_WO As Lannerix.Lannerix = Nothing
                    If Not cLDR_WO Is Nothing Then
                        With cLDR_WO
                            .ePropiedad_Control_Seleccionar(-1, String.Empty)
                            .FFiltrado_Control(-1, False, Nothing, False, True)
                        End With
                    End If

                End If
            End If

        Catch OleDb As OleDbException
            If Not ocTx Is Nothing Then
                ' Rollback applies only to the budget being processed when the OleDb error
                ' occurred.
                ocTx.Rollback()
            End If
            ' The log line joins the resource prefix, the name of the method that threw
            ' (TargetSite) and the full exception text.
            DL_General.escribirFicheroLog(getResourceMessage("msgErrorGeneralRollBack") & OleDb.TargetSite.Name & "-" & OleDb.ToString)
        Catch ex As Exception
            DL_General.escribirFicheroLog(getResourceMessage("msgErrorGeneralCarga") & ex.TargetSite.Name & "-" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Each call builds a new DataSet from the v_datos_listPresu view. It matches opcion against
    ''' localized option texts, fills or filters one table, hides the ID columns and binds the
    ''' resulting table to the grid.
    ''' </summary>
    Public Overloads Sub cargarPresupuestos(ByVal opcion As String)
        '------Funcionalidad: Permite filtrar los presupuestos a mostrar en el listado del grid según la opción seleccionada.
        '------Parámetros: Opción seleccionada entre: Ver todos, Ver de hoy, etc.
        '------Fecha última modificación: 24/05/2005
        Try
            ' Saved before loading so that Eliminar can repeat the same view; it is saved even if
            ' the load below fails.
            gg_mostrar_presupuestos_por = opcion
            Dim dsLannerix As DataSet
            ' The short date string is converted back to a Date under Option Strict Off, which
            ' leaves today at midnight. When concatenated into SQL it becomes text again in the
            ' current culture's format.
            Dim dtmFecha_hoy As Date = Date.Now().ToShortDateString
            dsLannerix = New DataSet
            ' opcion is compared with localized resource texts. If none matches, no table is
            ' filled, the table lookups by name below fail, the exception is logged and the grid
            ' keeps its previous DataSource.
            Select Case opcion
                Case getResourceMessage("msgVerTodos") 'Ver Todos
                    ' All budgets, newest date first; budgets sharing a date are ordered by
                    ' highest ID.
                    gg_ad = New OleDbDataAdapter("SELECT * FROM v_datos_listPresu ORDER BY FECHA_PRESUPUESTO DESC, ID_PRESUPUESTO DESC", gg_cnLanneRix)
                    gg_ad.Fill(dsLannerix, getResourceDataSet("stngDstPresupuestos"))
                Case getResourceMessage("msgOpListadoPresuHoy") 'Hoy
                    'Consulta que se realiza si se va a recuperar los presupuestos de hoy.
                    gg_ad = New OleDbDataAdapter("SELECT * FROM v_datos_listPresu WHERE FECHA_PRESUPUESTO='" & dtmFecha_hoy & "' ORDER BY ID_PRESUPUESTO DESC", gg_cnLanneRix)
                    ' Today's budgets are matched by equality between FECHA_PRESUPUESTO and the
                    ' date text built above.
                    gg_ad.Fill(dsLannerix, getResourceDataSet("stngDstHoy"))
                Case getResourceMessage("msgOpListadoPresuCliente") 'Filtrado por Cliente
                    dsLannerix.Clear()
                    ' Cargamos los registros existeten en la BD en el Dst que posteriormente filtraremos por el cliente
                    gg_ad = New OleDbDataAdapter("SELECT * FROM V_DATOS_LISTPRESU ORDER BY RAZON_CLIENTE", gg_cnLanneRix)
                    ' Every budget is loaded sorted by client name, and the client filter is then
                    ' applied in memory instead of in SQL.
                    gg_ad.Fill(dsLannerix, getResourceDataSet("stngDstNuevoSistema"))
                    Dim dttListPresu As New DataTable
                    ' Clone copies only the schema (columns and constraints), giving an empty
                    ' table with the same shape to receive the filtered rows.
                    dttListPresu = dsLannerix.Tables(0).Clone
                    ' Filtramos por cliente
                    Dim rowFilter() As DataRow = dsLannerix.Tables(getResourceDataSet("stngDstListadoPresupuestos")).Select("RAZON_CLIENTE like '" & Replace(frmListadoPresupuestos.g_nombreCliente, "'", "''") & "%'")
                    Dim drTempo As DataRow
                    ' Cargamos el DataTable con los datos filados por Cliente
                    For Each drTempo In rowFilter
                        ' ImportRow copies each row's values and row state into the cloned table.
                        dttListPresu.ImportRow(drTempo)
                    Next
                    ' The full table is removed and the filtered copy is added under the listing
                    ' table's name, so later lookups by that name find only the filtered rows.
                    dsLannerix.Tables.Remove(getResourceDataSet("stngDstNuevoSistema"))
                    dttListPresu.TableName = getResourceDataSet("stngDstListadoPresupuestos")
                    dsLannerix.Tables.Add(dttListPresu)
                Case getResourceMessage("msgOpListadoPresuFechas") 'Filtrado por Rango de Fechas
                    ' BETWEEN includes both end dates, and the two bounds come from the listing
                    ' form with single quotes doubled. How the date literals are read depends on
                    ' the database.
                    gg_ad = New OleDbDataAdapter("SELECT * FROM V_DATOS_LISTPRESU WHERE FECHA_PRESUPUESTO BETWEEN '" & Replace(frmListadoPresupuestos.g_fecha_pre1, "'", "''") & "' AND '" & Replace(frmListadoPresupuestos.g_fecha_pre2, "'", "''") & "' ORDER BY FECHA_PRESUPUESTO DESC, ID_PRESUPUESTO DESC", gg_cnLanneRix)
                    gg_ad.Fill(dsLannerix, getResourceDataSet("stngDstRangoFechas"))
                ' The salesperson option also loads everything, here sorted by NOMBRE_COMERCIAL,
                ' and filters in memory with the same clone-and-import steps as the client option.
                Case getResourceMessage("msgOpListadoPresuComercial") 'Filtrado por Comercial
                    dsLannerix.Clear()
                    ' Cargamos los registros existeten en la BD en el Dst que posteriormente filtraremos por el comercial
                    gg_ad = New OleDbDataAdapter("SELECT * FROM V_DATOS_LISTPRESU ORDER BY NOMBRE_COMERCIAL", gg_cnLanneRix)
                    gg_ad.Fill(dsLannerix, getResourceDataSet("stngDstListadoPresupuestos"))
                    Dim dttListPresu As New DataTable
                    dttListPresu = dsLannerix.Tables(0).Clone
                    ' Filtramos por Comercial
                    Dim rowFilter() As DataRow = dsLannerix.Tables(getResourceDataSet("stngDstRangoFechas")).Select("NOMBRE_COMERCIAL like '" & Replace(frmListadoPresupuestos.g_nombreComercial, "'", "''") & "%'")
                    Dim drTempo As DataRow
                    ' Cargamos el DataTable con los datos filados por Comercial
                    For Each drTempo In rowFilter
                        dttListPresu.ImportRow(drTempo)
                    Next
                    dsLannerix.Tables.Remove(getResourceDataSet("stngDstRangoFechas"))
                    dttListPresu.TableName = getResourceDataSet("stngDstPresupuestos")
                    dsLannerix.Tables.Add(dttListPresu)
                ' The opportunity option loads every row sorted by OPORTUNIDAD and then filters in
                ' memory.
                Case getResourceMessage("msgOpListadoPresuOportunidad") 'Filtrado por Oportunidad
                    dsLannerix.Clear()
                    ' Cargamos los registros existeten en la BD en el Dst que posteriormente filtraremos por la oportunidad
                    gg_ad = New OleDbDataAdapter("SELECT * FROM V_DATOS_LISTPRESU ORDER BY OPORTUNIDAD", gg_cnLanneRix)
                    gg_ad.Fill(dsLannerix, getResourceDataSet("stngDstComercial"))
                    Dim dttListPresu As New DataTable
                    dttListPresu = dsLannerix.Tables(0).Clone
                    ' Filtramos por Oportunidad
                    Dim rowFilter() As DataRow = dsLannerix.Tables(getResourceDataSet("stngDstListadoPresupuestos")).Select("OPORTUNIDAD like '" & Replace(frmListadoPresupuestos.g_nombreCliente, "'", "''") & "%'")
                    Dim drTempo As DataRow
                    ' Cargamos el DataTable con los datos filados por Oportunidad
                    For Each drTempo In rowFilter
                        dttListPresu.ImportRow(drTempo)
                    Next
                    dsLannerix.Tables.Remove(getResourceDataSet("stngDstHoy"))
                    dttListPresu.TableName = getResourceDataSet("stngDstRangoFechas")
                    dsLannerix.Tables.Add(dttListPresu)
            End Select
            ' ColumnMapping Hidden keeps the ID columns in each DataRow, where Eliminar reads
            ' ID_PRESUPUESTO, while the DataGrid's default table style does not show them.
            dsLannerix.Tables(getResourceDataSet("stngDstRecuperarIdPresupuesto")).Columns(getResourceFieldPresupuesto("ID_PRESUPUESTO")).ColumnMapping = MappingType.Hidden
            dsLannerix.Tables(getResourceDataSet("stngDstListadoPresupuestos")).Columns(getResourceFieldCliente("ID_CLIENTE")).ColumnMapping = MappingType.Hidden

            ' Cargamos el DataGrid cog los valores del dataset
            DataSource = dsLannerix.Tables(getResourceDataSet("stngDstPresupuestos"))
        Catch ex As Exception
            ' A load failure is only logged; DataSource is not changed, so the grid keeps showing
            ' its earlier rows.
            DL_General.escribirFicheroLog(getResourceMessage("msgErrorGeneralCarga") & ex.TargetSite.Name & "-" & ex.ToString)
        End Try
    End Sub
End Class

''' <summary>
''' List box of payment methods in the frmAgregarFpago dialog. Return hands the chosen position to
''' the owning client or budget form and closes the dialog; Delete removes an unused payment method
''' and rebinds the list.
''' </summary>
Public Class miListadoFPago
    Inherits System.Windows.Forms.ListBox
    ''' <summary>
    ''' Key-down message id; only key-down messages trigger the Return and Delete handling.
    ''' </summary>
    Dim WM_KEYDOWN As Integer = &H100
    ''' <summary>
    ''' Returns True after handling Delete so the list box does not process that key further. All
    ''' other cases, including Return, early exits and errors, return False and leave the key to
    ''' normal processing.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef p_msg As System.Windows.Forms.Message, ByVal keydata As Keys) As Boolean

        Try
            ' A non-blank g_Opcion on the dialog turns off both the Return and the Delete
            ' handling.
            If Not (frmAgregarFpago.g_Opcion.Trim.Length > 0) Then

                If p_msg.Msg = WM_KEYDOWN Then
                    If keydata = Keys.Return Then
                        ' The owner's type name is trimmed, upper-cased and compared with resource
                        ' names to decide which form receives the selection.
                        If Not (frmAgregarFpago.g_frmAgregar.Owner Is Nothing) Then
                            'Se realizan estas acciones si el FPago se va a guardar para un cliente.
                            If frmAgregarFpago.g_frmAgregar.Owner.GetType().Name.Trim.ToUpper() = getResourceMessage("msgModuloClientesFicha").ToUpper Then
                                ' The position comes from the dialog's cbxFpago combo, shifted to
                                ' start at 1. The third item, index 2, gives 3, and no selection
                                ' (-1) gives 0.
                                CType(frmAgregarFpago.g_frmAgregar.Owner, frmAgregarCliente).g_fpagoSelecc = frmAgregarFpago.g_frmAgregar.cbxFpago.SelectedIndex + 1
                                'Se realizan estas acciones si el FPago se va a guardar para un presupuesto.
                            ElseIf frmAgregarFpago.g_frmAgregar.Owner.GetType().Name.Trim.ToUpper() = getResourceMessage("msgModuloPresupuestosFicha").ToUpper Then
                                ' A budget owner needs a client to be chosen already
                                ' (gg_id_cliente other than -1). Otherwise a message is shown and
                                ' the function exits with the dialog still open.
                                If Not (gg_id_cliente = -1) Then
                                    CType(frmAgregarFpago.g_frmAgregar.Owner, nspaceLannerix.Lannerix.Lannerix).g_fpagoSelecc = frmAgregarFpago.g_frmAgregar.cbxFpago.SelectedIndex + 1
                                Else
                                    DL_General.Msg(Idioma.Traducir(getResourceMessage("msgMsgErrorFpago")), Idioma.Traducir(getResourceMessage("msgModuloPresupuestosFichaTitleError")), DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgModuloPresupuestosFichaTopic")), 0)
                                    Exit Function
                                End If
                            End If
                        End If
                        ' Return closes the dialog whenever the code reaches here, including when
                        ' the owner is missing or matches neither form.
                        frmAgregarFpago.g_frmAgregar.Close()
                    End If
                    If keydata = Keys.Delete Then
                        ' Delete with no list item selected only shows a notice.
                        If Me.SelectedIndex = -1 Then
                            DL_General.Msg(Idioma.Traducir(getResourceMessage("msgMsgSelecItem")), Idioma.Traducir(getResourceMessage("msgMsgErrorFpago")), DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgModuloPresupuestosFichaTopic")), 0)
                        Else
                            Dim da As New OleDbDataAdapter
                            ' Usage check: the resource SQL plus the selected value is filled into
                            ' the dialog's shared DataSet.
                            da = New OleDbDataAdapter(getResourceSql("stngComprobarFPago") & Me.SelectedValue, gg_cnLanneRix)
                            da.Fill(frmAgregarFpago.dsListaFPagos, getResourceDataSet("stngDstComprobacionFPago"))
                            ' Any returned row means the payment method is still referenced, so it
                            ' is not deleted. Because Fill adds rows to existing tables, the
                            ' t_borrar table is cleared afterwards.
                            If frmAgregarFpago.dsListaFPagos.Tables(getResourceDataSet("stngDstTabla")).Rows.Count > 0 Then
                                DL_General.Msg(Idioma.Traducir(getResourceMessage("msgMsgNoFpago")), Idioma.Traducir(getResourceMessage("msgModuloPresupuestosFichaTitleError")), DL_General.botones.OKOnly, DL_General.iconos.Exclamacion, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgModuloPresupuestosFichaTopic")), 0)
                                frmAgregarFpago.dsListaFPagos.Tables("t_borrar").Clear()
                            ElseIf DL_General.Msg(Idioma.Traducir(getResourceMessage("msgMsgEliminarFpago")), Idioma.Traducir(getResourceMessage("msgModuloPresupuestosFichaTitleError")), DL_General.botones.YesNo, DL_General.iconos.Eliminar, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgModuloPresupuestosFichaTopic")), 0) = Mensaje.respuesta.si Then
                                Dim lngCurrentItem As Integer = Me.SelectedIndex
                                Dim lngIdElementoEliminar As Integer
                                ' The ID comes from the bound DataRowView's row, not from
                                ' SelectedValue.
                                lngIdElementoEliminar = CType(Me.SelectedItem, DataRowView).Row(getResourceFieldFPago("ID_F_PAGO"))
                                gg_cm = New OleDbCommand(getResourceSql("stngEliminarItemFPago") & lngIdElementoEliminar, gg_cnLanneRix)
                                ' This runs without a transaction and needs gg_cnLanneRix to be
                                ' open already, because ExecuteNonQuery does not open it, unlike
                                ' Fill.
                                gg_cm.ExecuteNonQuery()
                                ' The shared DataSet is replaced, and the adapter and command
                                ' builder are stored in globals. The builder derives insert,
                                ' update and delete commands from the adapter's select when Update
                                ' is called.
                                frmAgregarFpago.dsListaFPagos = New DataSet
                                gg_adFPago = New OleDbDataAdapter(New OleDbCommand(getResourceSql("stngCargarFPago"), gg_cnLanneRix))
                                gg_builderFPago = New OleDbCommandBuilder(gg_adFPago)
                                gg_adFPago.Fill(frmAgregarFpago.dsListaFPagos, getResourceDataSet("stngDstFPago"))
                                Dim drTempo As DataRow
                                For Each drTempo In frmAgregarFpago.dsListaFPagos.Tables(getResourceDataSet("stngDstNuevoFPago")).Rows
                                    ' Each row's DESCRIPCION is overwritten with the translation
                                    ' of its TEXTO_MULTIIDIOMA text, so the list shows the current
                                    ' language.
                                    drTempo.Item(getResourceFieldFPago("DESCRIPCION")) = DL_General.traducir(drTempo.Item(getResourceFieldFPago("TEXTO_MULTIIDIOMA")).ToString)
                                Next
                                ' With rows, the list binds with the value taken from column 0 and
                                ' the display text from column 1, so the load query's column order
                                ' matters. With no rows, the list is unbound.
                                If frmAgregarFpago.dsListaFPagos.Tables(getResourceDataSet("stngDstFPago")).Rows.Count > 0 Then
                                    Me.DataSource = frmAgregarFpago.dsListaFPagos.Tables(getResourceDataSet("stngDstFPago"))
                                    Me.ValueMember = frmAgregarFpago.dsListaFPagos.Tables(getResourceDataSet("stngDstFPago")).Columns(0).ToString
                                    Me.DisplayMember = frmAgregarFpago.dsListaFPagos.Tables(getResourceDataSet("stngDstFormasPago")).Columns(1).ToString
                                Else
                                    Me.DataSource = Nothing
                                End If
                                ' After a reload, the selection is cleared and the dialog's text
                                ' box and g_txtFpago are set to a resource text that depends on
                                ' whether any items remain. Focus then moves to the text box.
                                If Me.Items.Count > 0 Then
                                    Me.SelectedIndex = -1
                                    frmAgregarFpago.g_frmAgregar.txtFpago.Text = getResourceMessage("msgListados")
                                    frmAgregarFpago.g_txtFpago = getResourceMessage("msgListados")
                                    frmAgregarFpago.g_frmAgregar.txtFpago.Focus()
                                Else
                                    frmAgregarFpago.g_frmAgregar.txtFpago.Text = getResourceMessage("msgEntero1")
                                    frmAgregarFpago.g_txtFpago = getResourceMessage("msgEntero1")
                                    frmAgregarFpago.g_frmAgregar.txtFpago.Focus()
                                End If
                            End If
                        End If
                        ' Marks Delete as handled whether or not anything was deleted.
                        ProcessCmdKey = True
                        Exit Function
                    End If
                End If
            End If
            ProcessCmdKey = False
        Catch ex As Exception
            ' Errors are logged and the function returns its default False.
            DL_General.escribirFicheroLog(getResourceMessage("msgErrorGeneralCarga") & ex.TargetSite.Name & "-" & ex.ToString)
        End Try
    End Function
End Class

''' <summary>
''' Shipping-method counterpart of miListadoFPago working with frmAgregarFenvio. Unlike the payment
''' list, on Return it passes this list box's own selected position to the owner form.
''' </summary>
Public Class miListadoFEnvio
    Inherits System.Windows.Forms.ListBox
    Dim WM_KEYDOWN As Integer = &H100
    Protected Overloads Overrides Function ProcessCmdKey(ByRef p_msg As System.Windows.Forms.Message, ByVal keydata As Keys) As Boolean
        Try
            ' A non-blank g_Opcion on the shipping dialog turns off both key actions.
            If Not (frmAgregarFenvio.g_Opcion.Trim.Length > 0) Then

                If p_msg.Msg = WM_KEYDOWN Then
                    If keydata = Keys.Return Then
                        If Not (frmAgregarFenvio.g_frmAgregar.Owner Is Nothing) Then
                            'Se realizan estas acciones si la FEnvio se va a guardar para un cliente.
                            If frmAgregarFenvio.g_frmAgregar.Owner.GetType().Name.Trim.ToUpper() = getResourceMessage("msgModuloClientesFicha").ToUpper Then
                                ' This list's own index is shifted to start at 1 (index 0 gives
                                ' 1). With no selection the stored value is 0.
                                CType(frmAgregarFenvio.g_frmAgregar.Owner, frmAgregarCliente).g_fenvSelecc = Me.SelectedIndex + 1
                                'Se realizan estas acciones si la FEnvio se va a guardar para un presupuesto.
                            ElseIf frmAgregarFenvio.g_frmAgregar.Owner.GetType().Name.Trim.ToUpper() = getResourceMessage("msgModuloPresupuestosFicha").ToUpper Then
                                ' A budget owner needs a chosen client. Otherwise the message is
                                ' shown and the dialog stays open.
                                If Not (gg_id_cliente = -1) Then
                                    CType(frmAgregarFenvio.g_frmAgregar.Owner, nspaceLannerix.Lannerix.Lannerix).g_fenvioSelecc = Me.SelectedIndex + 1
                                Else
                                    DL_General.Msg(Idioma.Traducir(getResourceMessage("msgMsgErrorFenv")), Idioma.Traducir(getResourceMessage("msgModuloPresupuestosFichaTitleError")), DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgModuloPresupuestosFichaTopic")), 0)
                                    Exit Function
                                End If
                            End If

                        End If
                        ' Return closes the shipping dialog once the owner checks pass.
                        frmAgregarFenvio.g_frmAgregar.Close()
                    End If

                    If keydata = Keys.Delete Then
                        '----Funcionalidad: Permite eliminar registros del listado de formas de envío que contiene los datos maestro que se emplean en los presupuestos.
                        '------Parámetros: No procede.
                        '------Fecha creación: No procede.
                        '------Fecha última modificación: 24/06/2005.
                        If Me.SelectedIndex = -1 Then
                            ' Delete without a selected item only shows this notice.
                            DL_General.Msg(Idioma.Traducir(getResourceMessage("msgMsgSelecItem")), Idioma.Traducir(getResourceMessage("msgModuloPresupuestosFichaTitleError")), DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgModuloPresupuestosFichaTopic")), 0)
                        Else
                            'Creamos un Dataadapter
                            Dim da As New OleDbDataAdapter
                            ' Usage check for the selected shipping method; the resource SQL is
                            ' completed by appending SelectedValue.
                            da = New OleDbDataAdapter(getResourceSql("stngComprobarFenv") & Me.SelectedValue, gg_cnLanneRix)
                            da.Fill(frmAgregarFenvio.dsListaFEnvios, getResourceDataSet("stngDstFEnvio"))
                            ' Rows found here block the delete, and t_borrar is cleared because
                            ' later fills add to existing tables.
                            If frmAgregarFenvio.dsListaFEnvios.Tables(getResourceDataSet("stngDstTabla")).Rows.Count > 0 Then
                                'Si entra es porque ya hay algún presupuesto dado de alta con dicha forma de envío.
                                DL_General.Msg(Idioma.Traducir(getResourceMessage("msgMsgNoFenv")), Idioma.Traducir(getResourceMessage("msgModuloPresupuestosFichaTitleError")), DL_General.botones.OKOnly, DL_General.iconos.Exclamacion, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgModuloPresupuestosFichaTopic")), 0)
                                frmAgregarFenvio.dsListaFEnvios.Tables("t_borrar").Clear()

                                'Lanzamos mensaje de confirmación de eliminación.
                            ElseIf DL_General.Msg(Idioma.Traducir(getResourceMessage("msgConfirmEliminarFenv")), Idioma.Traducir(getResourceMessage("msgModuloPresupuestosFichaTitleError")), DL_General.botones.YesNo, DL_General.iconos.Eliminar, DL_General.tipoMsg.msgGeneral, traducirVariableEnExpresion(getResourceMessage("msgModuloPresupuestosFichaTopic")), 0) = Mensaje.respuesta.si Then
                                Dim lngCurrentItem As Integer = Me.SelectedIndex
                                Dim lngIdElementoEliminar As Integer
                                ' The ID is read from the bound DataRowView rather than from
                                ' SelectedValue.
                                lngIdElementoEliminar = CType(Me.SelectedItem, DataRowView).Row(getResourceFieldFEnvio("ID_F_ENVIO"))
                                gg_cm = New OleDbCommand(getResourceSql("stngEliminarItemFenv") & lngIdElementoEliminar, gg_cnLanneRix)
                                ' Runs outside any transaction and needs the global connection to
                                ' be open.
                                gg_cm.ExecuteNonQuery()

                                ' A new DataSet, adapter and command builder replace the shared
                                ' ones before the list is reloaded.
                                frmAgregarFenvio.dsListaFEnvios = New DataSet
                                gg_adFEnvio = New OleDbDataAdapter(New OleDbCommand(getResourceSql("stngCargarFEnvio"), gg_cnLanneRix))
                                gg_builderFEnvio = New OleDbCommandBuilder(gg_adFEnvio)
                                gg_adFEnvio.Fill(frmAgregarFenvio.dsListaFEnvios, getResourceDataSet("stngDstCargarFEnvio"))

                                Dim drTempo As DataRow
                                For Each drTempo In frmAgregarFenvio.dsListaFEnvios.Tables(getResourceDataSet("stngDstNuevoFEnvio")).Rows
                                    ' DESCRIPCION is replaced with the translated
                                    ' TEXTO_MULTIIDIOMA so the list shows the current language.
                                    drTempo.Item(getResourceFieldFEnvio("DESCRIPCION")) = DL_General.traducir(drTempo.Item(getResourceFieldFEnvio("TEXTO_MULTIIDIOMA")).ToString)
                                Next

                                ' With rows, the list binds with the value from column 0 and the
                                ' display text from column 1. With no rows, it is unbound.
                                If frmAgregarFenvio.dsListaFEnvios.Tables(getResourceDataSet("stngDstCargarFEnvio")).Rows.Count > 0 Then
                                    Me.DataSource = frmAgregarFenvio.dsListaFEnvios.Tables(getResourceDataSet("stngDstFenvio"))
                                    Me.ValueMember = frmAgregarFenvio.dsListaFEnvios.Tables(getResourceDataSet("stngDstCargarFEnvio")).Columns(0).ToString
                                    Me.DisplayMember = frmAgregarFenvio.dsListaFEnvios.Tables(getResourceDataSet("stngDstFormasEnvio")).Columns(1).ToString
                                Else
                                    Me.DataSource = Nothing
                                End If

                                ' The selection is cleared, the text box and g_txtFenvio get a
                                ' resource text that depends on whether items remain, and focus
                                ' returns to the text box.
                                If Me.Items.Count > 0 Then
                                    Me.SelectedIndex = -1
                                    frmAgregarFenvio.g_frmAgregar.txtFenvio.Text = getResourceMessage("msgListados")
                                    frmAgregarFenvio.g_txtFenvio = getResourceMessage("msgListados")
                                    frmAgregarFenvio.g_frmAgregar.txtFenvio.Focus()
                                Else
                                    frmAgregarFenvio.g_frmAgregar.txtFenvio.Text = getResourceMessage("msgEntero1")
                                    frmAgregarFenvio.g_txtFenvio = getResourceMessage("msgEntero1")
                                    frmAgregarFenvio.g_frmAgregar.txtFenvio.Focus()
                                End If
                            End If
                        End If
                        ' Delete is reported as handled even when nothing was removed.
                        ProcessCmdKey = True
                        Exit Function

                    End If
                End If
            End If
            ' Return and any other key fall through to False so normal key processing continues.
            ProcessCmdKey = False
        Catch ex As Exception
            DL_General.escribirFicheroLog(getResourceMessage("msgErrorGeneralCarga") & ex.TargetSite.Name & "-" & ex.ToString)
        End Try
    End Function
End Class
End Namespace
