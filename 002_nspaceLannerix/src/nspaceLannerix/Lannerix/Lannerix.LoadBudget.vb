' Loads one budget header by id into this form and shows its lock and order state. It then fills
' the customer, sales-rep, payment, shipping and promotion controls from the same database
' connection. Every query reuses the shared adapter AppData.gg_ad, and the header row lives in the
' shared dataset AppData.gg_dsPresupuesto under the table name "cabecera". LoadBudget sets
' AppData.gg_id_cliente before calling LoadCustomerData and AppData.gg_id_comercial before calling
' LoadSalesRepData, so those ids must be assigned first. While values are written in code, change
' handlers are detached so the handlers do not treat loading as a user edit. Each method logs its
' exceptions with DL_General.escribirFicheroLog and does not rethrow, so a failure can leave the
' form partly filled.
Imports System.Data.OleDb

Imports DataLayer
Imports nspaceLannerix.AppGlobals

Namespace nspaceLannerix.Lannerix

    Partial Public Class Lannerix
        Inherits Form

#Region "Busqueda de presupuesto"
        ''' <summary>
        ''' Reads the header row for idPresupuesto and copies its columns into the form. An id with
        ''' no row resets the form to new-budget defaults. It ends by loading the sales rep and
        ''' calling SaveLineDelivery for the same id.
        ''' </summary>
        Friend Sub LoadBudget(ByVal idPresupuesto As Integer, _
                          Optional ByVal filtro As String = "")

            Try
                '*******************************************************************************************
                '**** la rutina siguiente (o función) detecta si el presupuesto está bloqueado, en ese caso no deja modificarlo, salvo que el usuario que lo bloqueo lo libere
                AppData.gg_usuario_bloqueo = DL_General.registroBloqueado(idPresupuesto, enumerados.enumTablasBloqueos.presupuesto)

                ' A lock user that is non-empty after trimming means the budget is locked. For
                ' example, "jperez" shows "Bloqueado por: JPEREZ" and all controls are disabled,
                ' whether or not orders exist.
                If (AppData.gg_usuario_bloqueo.Trim.Length > 0) Then
                    Me.HintLabel.Text = "Bloqueado por: " & AppData.gg_usuario_bloqueo.ToUpper
                    deshabilitarControles(True)

                    'también hay que comprobrar si el presupuesto está ligado a algún pedido
                    If DL_General.existenPedidos(g_id_presupuesto) Then
                        ' g_presupuestoConPedido is set in both branches, so it always reflects
                        ' the latest order check whether or not the budget is locked.
                        g_presupuestoConPedido = True
                    Else
                        g_presupuestoConPedido = False
                    End If

                Else
                    ' An unlocked budget can still end up read-only when orders exist, as handled
                    ' next.
                    Me.HintLabel.Text = "DESBLOQUEADO"

                    If DL_General.existenPedidos(g_id_presupuesto) Then
                        ' también hay que comprobrar su hay pedidos ligados a este presupuesto en el caso de que el presupuesto esté libre
                        g_presupuestoConPedido = True
                        ' When orders exist, everything is disabled except SearchButton, so the
                        ' user can still move to another budget.
                        deshabilitarControles(True)
                        Me.SearchButton.Enabled = True
                    Else
                        g_presupuestoConPedido = False
                        ' Controls are fully enabled only in this case: not locked and no linked
                        ' orders.
                        deshabilitarControles(False)

                    End If

                End If

                '*******************************************************************************************

                AppData.gg_dsPresupuesto.Tables.Clear()

                ' Tables.Clear just before this removes the previous "cabecera" table, so Fill
                ' creates a fresh one holding only this budget's row instead of appending to old
                ' rows.
                AppData.gg_ad = New OleDbDataAdapter("SELECT * FROM pre_presupuestos WHERE id= " & idPresupuesto, AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(AppData.gg_dsPresupuesto, "cabecera")

                ' Zero rows means the id does not exist, for example a budget not yet saved. The
                ' form gets defaults, with IdTextBox and several boxes holding the
                ' enumPresupuesto.Nuevo marker.
                If AppData.gg_dsPresupuesto.Tables("cabecera").Rows.Count = 0 Then

                    Me.SearchTextBox.Text = String.Empty
                    Me.IdTextBox.Text = enumerados.enumPresupuesto.Nuevo
                    Me.PhoneTextBox.Text = String.Empty
                    Me.VersionTextBox.Text = "1"
                    Me.VatLabel.Text = "0"
                    ' EmailTextBox receives today's short date here, the same value the found
                    ' branch gives it from the fecha column.
                    Me.EmailTextBox.Text = System.DateTime.Now.ToShortDateString
                    Me.DatePicker.Text = System.DateTime.Now.ToShortDateString
                    ' esta es la fecha por defecto, la que se entendería que es "la fecha"

                    Me.NameTextBox.Text = " "
                    Me.CodeBox.Text = "0"
                    Me.ValueBox.Text = enumerados.enumPresupuesto.Nuevo
                    Me.NotesBox.Text = "0"
                    Me.PathBox.Text = "0"
                    Me.EmailBox.Text = " "
                    Me.AmountBox.Text = "0"
                    Me.DiscountAmountTextBox.Text = enumerados.enumPresupuesto.Nuevo
                    ' Setting -1 before LoadCustomerData makes it take its id-not-positive branch,
                    ' which clears the customer fields and disables AgreeCheck.
                    AppData.gg_id_cliente = -1
                    LoadCustomerData()
                    ' The -1 reaches LoadSalesRepData at the end of this method and makes it clear
                    ' the sales-rep fields.
                    AppData.gg_id_comercial = -1

                Else

                    ' Only row 0 is read, because the query filters on a single id.
                    Me.IdTextBox.Text = AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("id")
                    Me.PhoneTextBox.Text = AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("codigo")
                    Me.VersionTextBox.Text = AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumPresupuesto.version).ToString
                    Me.VatLabel.Text = AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumDatosIva.iva).ToString
                    ' The fecha value goes through ToString and Convert.ToDateTime. A DBNull fecha
                    ' becomes "" and makes ToDateTime throw, which sends control to the Catch with
                    ' the rest of the form unfilled.
                    Me.EmailTextBox.Text = Convert.ToDateTime(AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumPresupuesto.fecha).ToString).ToShortDateString

                    ' debido a que aveces, sin saber por qué el check cliente entregar cambia de valor, me creo dudas de como se comportan otros 

                    RemoveHandler Me.DatePicker.TextChanged, AddressOf SaveDateDifference
                    ' SaveDateDifference and CalculateDueDate are detached so these two
                    ' assignments do not run them. The matching AddHandler lines must stay paired.
                    ' If an exception occurs in between, the Catch does not reattach them.
                    RemoveHandler Me.NameTextBox.TextChanged, AddressOf CalculateDueDate
                    Me.DatePicker.Text = Convert.ToDateTime(AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumPresupuesto.fecha).ToString).ToShortDateString
                    Me.NameTextBox.Text = AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumPresupuesto.observaciones).ToString
                    AddHandler Me.DatePicker.TextChanged, AddressOf SaveDateDifference
                    AddHandler Me.NameTextBox.TextChanged, AddressOf CalculateDueDate

                    RemoveHandler Me.AgreeCheck.CheckedChanged, AddressOf SaveCheckedOption
                    ' cliente_entrega is converted implicitly to Boolean while SaveCheckedOption
                    ' is detached, so loading the flag does not save it back.
                    Me.AgreeCheck.Checked = AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("cliente_entrega")
                    AddHandler Me.AgreeCheck.CheckedChanged, AddressOf SaveCheckedOption

                    ' The customer id must be assigned before LoadCustomerData, which queries the
                    ' cliente table with it.
                    AppData.gg_id_cliente = AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("cliente").ToString
                    LoadCustomerData()

                    ' Stored now and used only later by LoadSalesRepData, after the other header
                    ' fields are filled.
                    AppData.gg_id_comercial = AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("comercial").ToString

                    ' A null id_cliente_facturar shows the Nuevo marker. Otherwise the value is
                    ' passed through DL_General.soloEnteros.
                    If AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumPresupuesto.id_cliente_facturar) Is DBNull.Value Then
                        Me.NotesBox.Text = enumerados.enumPresupuesto.Nuevo
                    Else
                        Me.NotesBox.Text = DL_General.soloEnteros(AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumPresupuesto.id_cliente_facturar))
                    End If
                    ' tenia un problema con ponerle e l valor por defecto, pero luego al cam\biar el select de promocion, mantiene el anterior
                    RemoveHandler Me.ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged
                    ' The descuento column is loaded with txt_pem_importe_global_TextChanged
                    ' detached. A null becomes 0.
                    If AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumPresupuesto.descuento) Is DBNull.Value Then
                        Me.ValueBox.Text = 0
                    Else
                        Me.ValueBox.Text = AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumPresupuesto.descuento)
                    End If

                    ' esta línea sólo existe para actuailzar la varible global gg_dto
                    AppData.gg_dto = Me.ValueBox.Text
                    ' Reattached only after gg_dto has taken the loaded ValueBox text, so the
                    ' handler sees a consistent global on the next user edit.
                    AddHandler Me.ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged

                    RemoveHandler Me.DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                    ' porcentaje_promocion fills DiscountAmountTextBox while its TextChanged
                    ' handler is detached. A null becomes 0.
                    If AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("porcentaje_promocion") Is DBNull.Value Then
                        Me.DiscountAmountTextBox.Text = 0
                    Else
                        Me.DiscountAmountTextBox.Text = DL_General.soloEnteros(AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("porcentaje_promocion"))
                    End If
                    AddHandler Me.DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged

                    ' Rebinds FilterCombo and selects its first item on every load, so the
                    ' promotion selection is not carried over from the previously loaded budget.
                    Call rellenarComboPromociones()

                    ' The null test uses enumDatosIva.nombre, but the values come from
                    ' enumDatosIva.iva. EmailBox gets PathBox's text passed through soloEnteros a
                    ' second time.
                    If AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumDatosIva.nombre) Is DBNull.Value Then
                        Me.PathBox.Text = enumerados.enumPresupuesto.Nuevo
                        Me.EmailBox.Text = "0"
                    Else
                        Me.PathBox.Text = DL_General.soloEnteros(AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumDatosIva.iva))
                        Me.EmailBox.Text = DL_General.soloEnteros(Me.PathBox.Text)
                    End If

                    ' RecalculateAmounts is detached while importe_descuento is rounded to
                    ' AppData.gg_decimales_importes decimals and shown. A null shows 0.
                    RemoveHandler Me.CodeBox.TextChanged, AddressOf RecalculateAmounts
                    If AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("importe_descuento") Is DBNull.Value Then
                        Me.CodeBox.Text = 0
                    Else
                        Me.CodeBox.Text = DL_General.redondeo(AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("importe_descuento"), AppData.gg_decimales_importes)
                    End If

                    AddHandler Me.CodeBox.TextChanged, AddressOf RecalculateAmounts

                    ' A null iva leaves AmountBox as a single space rather than "0", unlike the
                    ' other numeric boxes.
                    If AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumDatosIva.iva) Is DBNull.Value Then
                        Me.AmountBox.Text = " "
                    Else
                        Me.AmountBox.Text = DL_General.soloEnteros(AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumDatosIva.iva))
                    End If

                    ' A null fecha_objetivo shows the Nuevo marker. Otherwise it shows as a short
                    ' date through the same ToString and ToDateTime path as fecha.
                    If AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("fecha_objetivo") Is DBNull.Value Then
                        Me.InputBox.Text = enumerados.enumPresupuesto.Nuevo
                    Else
                        Me.InputBox.Text = Convert.ToDateTime(AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item("fecha_objetivo").ToString).ToShortDateString
                    End If

                    ' Same test and source columns as PathBox above, so OutputBox ends up with the
                    ' same iva value as PathBox.
                    If AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumDatosIva.nombre) Is DBNull.Value Then
                        Me.OutputBox.Text = "0"
                    Else
                        Me.OutputBox.Text = DL_General.soloEnteros(AppData.gg_dsPresupuesto.Tables("cabecera").Rows(0).Item(enumerados.enumDatosIva.iva))
                    End If

                End If
                ' Runs after both branches, so the properties take either the loaded values or the
                ' defaults. For example, a missing budget gives BaseAmount "0" from NotesBox and
                ' DiscountPercent the Nuevo marker from ValueBox.
                Me.BaseAmount = Me.NotesBox.Text
                Me.DiscountedAmount = Me.PathBox.Text
                Me.BaseAmount2 = Me.AmountBox.Text
                Me.RoundedTotal = Me.CodeBox.Text
                Me.DiscountPercent = Me.ValueBox.Text
                ' LoadSalesRepData reads AppData.gg_id_comercial, which was set in whichever
                ' branch ran above.
                LoadSalesRepData()
                SaveLineDelivery(idPresupuesto)

            Catch ex As Exception
                ' The error is only logged, so callers get no signal that loading failed.
                DL_General.escribirFicheroLog(AppData.gg_texto_estandar_error & " " & ex.TargetSite.Name & " " & ex.ToString)

            End Try
        End Sub

        ''' <summary>
        ''' Reads the "redondeo" preference and shows it in CodeBox. A missing value is inserted as
        ''' "0". An empty value is deleted and reinserted as "0", so the stored preference is
        ''' repaired as well as displayed.
        ''' </summary>
        Private Sub LoadRoundingPreference()
            Try
                Dim valorRedondeo As Object = DL_General.getRegistroTablaPreferencias("redondeo")
                If valorRedondeo Is Nothing Then
                    DL_General.insertarRegistroTablaPreferencias("redondeo", "0")
                    valorRedondeo = "0"
                ElseIf valorRedondeo = "" Then
                    DL_General.borrarRegistroTablaPreferencias("redondeo")
                    DL_General.insertarRegistroTablaPreferencias("redondeo", "0")
                    valorRedondeo = "0"
                End If

                ' Numeric values are converted with CDec and rounded to gg_decimales_importes
                ' decimals. Non-numeric text is shown unchanged.
                If IsNumeric(valorRedondeo) Then
                    Me.CodeBox.Text = DL_General.redondeo(CDec(valorRedondeo), AppData.gg_decimales_importes)
                Else
                    Me.CodeBox.Text = valorRedondeo
                End If
            Catch ex As Exception
                ' Any failure, including a failing CDec or a preference call, leaves CodeBox
                ' showing 0.
                Me.CodeBox.Text = 0
            End Try
        End Sub
#End Region

#Region "Datos de Cliente"
        ''' <summary>
        ''' Fills the customer boxes, payment and shipping combos, and AgreeCheck from
        ''' AppData.gg_id_cliente. Ids of zero or less, and ids with no cliente row, both clear the
        ''' fields and disable AgreeCheck.
        ''' </summary>
        Private Sub LoadCustomerData()

            'cuando borramos el presupuesto, el código siguiente nada recoge y por tanto hemos de limpiar el interfaz
            Try

                If AppData.gg_id_cliente > 0 Then
                    ' gg_datos_cliente is reset to False at the start of every positive-id load.
                    AppData.gg_datos_cliente = False

                    Dim datosCliente As New DataSet

                    ' A new dataset is used for each call, so no rows from an earlier customer
                    ' remain.
                    AppData.gg_ad = New OleDbDataAdapter("select * from cliente where cliente.id= " & AppData.gg_id_cliente, AppData.gg_cnLanneRix)
                    AppData.gg_ad.Fill(datosCliente, "cliente")

                    If datosCliente.Tables("cliente").Rows.Count > 0 Then

                        ' CustomerCodeTextBox shows the customer's observaciones column, and
                        ' CustomerAddressTextBox shows razon_social trimmed.
                        Me.CustomerCodeTextBox.Text = datosCliente.Tables("cliente").Rows(0).Item("observaciones").ToString()
                        Me.CustomerAddressTextBox.Text = datosCliente.Tables("cliente").Rows(0).Item("razon_social").ToString.Trim

                        ' Both combos are rebuilt next, so their previously bound tables are
                        ' replaced for each customer.
                        RemoveHandler Me.PaymentCombo.SelectedIndexChanged, AddressOf SaveComboSelection
                        RemoveHandler Me.ShippingCombo.SelectedIndexChanged, AddressOf SaveComboSelection

                        rellenarComboFPago()
                        rellenarcomboFEnvio()

                        ' A non-numeric or null pago selects value 0, which is the blank first row
                        ' that rellenarComboFPago inserts.
                        If IsNumeric(datosCliente.Tables("cliente").Rows(0).Item("pago")) Then
                            Me.PaymentCombo.SelectedValue = CInt(datosCliente.Tables("cliente").Rows(0).Item("pago").ToString)
                        Else
                            Me.PaymentCombo.SelectedValue = 0
                        End If

                        ' Same rule for envio against the blank row from rellenarcomboFEnvio.
                        If IsNumeric(datosCliente.Tables("cliente").Rows(0).Item("envio")) Then
                            Me.ShippingCombo.SelectedValue = CInt(datosCliente.Tables("cliente").Rows(0).Item("envio").ToString)
                        Else
                            Me.ShippingCombo.SelectedValue = 0
                        End If

                        AddHandler Me.PaymentCombo.SelectedIndexChanged, AddressOf SaveComboSelection
                        AddHandler Me.ShippingCombo.SelectedIndexChanged, AddressOf SaveComboSelection

                        ' AgreeCheck becomes editable only when a customer row was actually found.
                        Me.AgreeCheck.Enabled = True

                    Else
                        ' A positive id with no matching row is treated like having no customer.
                        Me.CustomerCodeTextBox.Text = Nothing

                        Me.CustomerAddressTextBox.Text = Nothing

                        Me.PaymentCombo.SelectedValue = 0 'en el combob lo ponemos en blanco, redundante pues se espera la misma respuesta del dbE
                        Me.ShippingCombo.SelectedValue = 0
                        ' 0 converts to False, so the check is cleared as well as disabled.
                        Me.AgreeCheck.Checked = 0
                        Me.AgreeCheck.Enabled = False

                    End If
                Else
                    ' Reached for -1, which LoadBudget sets for a budget that does not exist.
                    Me.CustomerCodeTextBox.Text = Nothing

                    Me.CustomerAddressTextBox.Text = Nothing

                    Me.PaymentCombo.SelectedValue = 0 'en el combob lo ponemos en blanco, redundante pues se espera la misma respuesta del dbE
                    Me.ShippingCombo.SelectedValue = 0
                    Me.AgreeCheck.Checked = 0
                    Me.AgreeCheck.Enabled = False

                End If

            Catch ex As Exception
                DL_General.escribirFicheroLog(AppData.gg_texto_estandar_error & " " & ex.TargetSite.Name & " " & ex.ToString)
            End Try

        End Sub

        ''' <summary>
        ''' Shows the sales rep's phone and email from pre_comerciales for AppData.gg_id_comercial.
        ''' The fields are cleared when the id is zero or less or no row matches.
        ''' </summary>
        Private Sub LoadSalesRepData()

            Try

                If AppData.gg_id_comercial > 0 Then
                    Dim datosComercial As New DataSet

                    AppData.gg_ad = New OleDbDataAdapter("select * from pre_comerciales where pre_comerciales.id= " & AppData.gg_id_comercial, AppData.gg_cnLanneRix)
                    AppData.gg_ad.Fill(datosComercial, "pre_comerciales")

                    If datosComercial.Tables("pre_comerciales").Rows.Count > 0 Then

                        ' telefono_1 goes into NotesTextBox and email1 into SalesRepEmailTextBox.
                        ' ToString turns null columns into empty text.
                        Me.NotesTextBox.Text = datosComercial.Tables("pre_comerciales").Rows(0).Item("telefono_1").ToString()
                        Me.SalesRepEmailTextBox.Text = datosComercial.Tables("pre_comerciales").Rows(0).Item("email1").ToString()

                    Else
                        Me.SalesRepEmailTextBox.Text = Nothing

                        Me.NotesTextBox.Text = Nothing

                    End If
                Else
                    Me.SalesRepEmailTextBox.Text = Nothing

                    Me.NotesTextBox.Text = Nothing
                End If

            Catch ex As Exception
                DL_General.escribirFicheroLog(AppData.gg_texto_estandar_error & " " & ex.TargetSite.Name & " " & ex.ToString)

            End Try

        End Sub

#End Region

#Region "FUNCIONES RUTINA COMBOS "
        ''' <summary>
        ''' Builds a two-column table and adds a blank row with id "0" first. Fill then appends the
        ''' forma_pagos rows into that same table, so the blank row stays at the top above the rows
        ''' sorted by descripcion.
        ''' </summary>
        Public Sub rellenarComboFPago()
            Dim dsFormasPago As DataSet
            Dim filaVacia As DataRow
            Dim tablaFormasPago As DataTable

            Try
                dsFormasPago = New DataSet
                tablaFormasPago = New DataTable("forma_pagos")
                ' The columns are created without a type, so they hold strings, which is why the
                ' blank id and the selected value are written as "0".
                tablaFormasPago.Columns.Add(New DataColumn("id"))
                tablaFormasPago.Columns.Add(New DataColumn("descripcion"))
                dsFormasPago.Tables.Add(tablaFormasPago)

                ' fila en blanco al principio del combo
                filaVacia = dsFormasPago.Tables("forma_pagos").NewRow
                filaVacia("id") = "0"
                filaVacia("descripcion") = ""
                dsFormasPago.Tables("forma_pagos").Rows.Add(filaVacia)

                AppData.gg_ad = New OleDbDataAdapter("SELECT id, descripcion FROM forma_pagos ORDER BY descripcion", AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsFormasPago, "forma_pagos")

                ' Every description is passed through DL_General.traducir, including the blank
                ' row's empty one.
                For Each fila As DataRow In dsFormasPago.Tables("forma_pagos").Rows
                    fila("descripcion") = DL_General.traducir(fila("descripcion").ToString)
                Next

                ' SaveComboSelection is detached while DataSource and the members are set, because
                ' binding changes the selected index. It is reattached after the blank row is
                ' selected.
                RemoveHandler Me.PaymentCombo.SelectedIndexChanged, AddressOf SaveComboSelection
                Me.PaymentCombo.DataSource = dsFormasPago.Tables("forma_pagos")
                Me.PaymentCombo.DisplayMember = "descripcion"
                Me.PaymentCombo.ValueMember = "id"
                Me.PaymentCombo.SelectedValue = "0"
                AddHandler Me.PaymentCombo.SelectedIndexChanged, AddressOf SaveComboSelection
            Catch ex As Exception
                DL_General.escribirFicheroLog(AppData.gg_texto_estandar_error & " " & ex.TargetSite.Name & " " & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Same construction as rellenarComboFPago, using forma_envios and ShippingCombo: a blank
        ''' "0" row first, then the sorted rows, with translated descriptions.
        ''' </summary>
        Public Sub rellenarcomboFEnvio()
            Dim dsFormasEnvio As DataSet
            Dim filaVacia As DataRow
            Dim tablaFormasEnvio As DataTable

            Try
                dsFormasEnvio = New DataSet
                tablaFormasEnvio = New DataTable("forma_envios")
                tablaFormasEnvio.Columns.Add(New DataColumn("id"))
                tablaFormasEnvio.Columns.Add(New DataColumn("descripcion"))
                dsFormasEnvio.Tables.Add(tablaFormasEnvio)

                ' fila en blanco al principio del combo
                filaVacia = dsFormasEnvio.Tables("forma_envios").NewRow
                filaVacia("id") = "0"
                filaVacia("descripcion") = ""
                dsFormasEnvio.Tables("forma_envios").Rows.Add(filaVacia)

                AppData.gg_ad = New OleDbDataAdapter("SELECT id, descripcion FROM forma_envios ORDER BY descripcion", AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsFormasEnvio, "forma_envios")

                For Each fila As DataRow In dsFormasEnvio.Tables("forma_envios").Rows
                    fila("descripcion") = DL_General.traducir(fila("descripcion").ToString)
                Next

                RemoveHandler Me.ShippingCombo.SelectedIndexChanged, AddressOf SaveComboSelection
                Me.ShippingCombo.DataSource = dsFormasEnvio.Tables("forma_envios")
                Me.ShippingCombo.DisplayMember = "descripcion"
                Me.ShippingCombo.ValueMember = "id"
                ' Selecting "0" leaves the combo on the blank first row until LoadCustomerData
                ' picks the customer's shipping method.
                Me.ShippingCombo.SelectedValue = "0"
                AddHandler Me.ShippingCombo.SelectedIndexChanged, AddressOf SaveComboSelection
            Catch ex As Exception
                DL_General.escribirFicheroLog(AppData.gg_texto_estandar_error & " " & ex.TargetSite.Name & " " & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Binds FilterCombo to GetDtoItems, using its Text and Value members, with
        ''' OnFilterComboChanged detached. The first item is then selected. An empty list makes
        ''' SelectedIndex = 0 throw, which is logged, and the handler then stays detached.
        ''' </summary>
        Public Sub rellenarComboPromociones()
            Try
                RemoveHandler Me.FilterCombo.SelectedIndexChanged, AddressOf OnFilterComboChanged
                Me.FilterCombo.DataSource = GetDtoItems()
                Me.FilterCombo.DisplayMember = "Text"
                Me.FilterCombo.ValueMember = "Value"
                Me.FilterCombo.SelectedIndex = 0
                AddHandler Me.FilterCombo.SelectedIndexChanged, AddressOf OnFilterComboChanged
            Catch ex As Exception
                DL_General.escribirFicheroLog(AppData.gg_texto_estandar_error & " " & ex.TargetSite.Name & " " & ex.ToString)
            End Try
        End Sub
#End Region

    End Class

End Namespace
