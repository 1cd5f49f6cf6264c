' Checks a client's invoice data against the fields the settings mark as required, and loads a
' budget's on-account deliveries as editable lines in MainLayout. ValidateDeliveryData reads the
' client's rows and runs one check for each enabled gg_ flag. It joins the translated names of the
' failing fields into one message, shows it through Msg and returns False. cargarEntregaCuenta
' fills the shared gg_dsLineasEntregaCuenta, rebuilds MainLayout with a header and one
' LineaEntregaCuenta per delivery row, and wires each line's controls to form handlers.
' OnLineKeyPress is one of those handlers: pressing Enter in a line's text box passes that line to
' SaveEntryLine.
Imports System.Data.OleDb
Imports App.Text
Imports DataLayer

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when every enabled check passes. It also returns True when the query finds no
    ''' row for the client, because mensaje then stays empty. Any exception is logged and yields
    ''' False, so a failed query blocks the caller in the same way that missing data does.
    ''' </summary>
    Private Function ValidateDeliveryData() As Boolean
        Try
            Dim mensaje As String = ""
            Dim ds As New DataSet
            ' The client id is appended to the select text. Only the first returned row is
            ' examined below, and any further rows are ignored.
            Dim da As New OleDbDataAdapter(L_FACTURA_DATOSFACTURA_SELECTBYIDCLIENTE & gg_id_cliente, gg_cnLanneRix)
            da.Fill(ds, "factura")
            ' With zero rows none of the checks run, and the code falls through to the
            ' empty-message branch that returns True.
            If ds.Tables("factura").Rows.Count > 0 Then
                'Nombre y Apellidos
                'Si está marcado el check de Nombre y Apellidos para obligar a tenerlo a la hora de imprimir
                If gg_Apellidos Then
                    ' Every enabled check has the same form. A local flag starts False and becomes
                    ' True only when all three conditions of the If hold. AndAlso short-circuits,
                    ' so a DBNull in the first column skips reading the other two.
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("empresa") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)(L_CLIENTE_FIELD_RAZONSOCIAL) IsNot Nothing AndAlso ds.Tables("factura").Rows(0)(L_CLIENTE_FIELD_RAZONSOCIAL).ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        ' The first failing field starts mensaje with a capitalised name. Later
                        ' failures append ", " and a lower-case name. With the untranslated keys,
                        ' a missing surname and DNI give "El apellido, el DNI".
                        mensaje = traducir("El apellido")
                    End If
                End If
                'DNI
                If gg_DNI Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("dni") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("cif") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("cif").ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        ' The trimmed length of mensaje decides whether to start the list or
                        ' append to it. The order of these blocks therefore fixes the order of the
                        ' names in the message.
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("el DNI")
                        Else
                            mensaje = traducir("El DNI")
                        End If
                    End If
                End If
                'Dirección
                If gg_Direccion Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("dir") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("calle") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("NombreCalle").ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("la dirección")
                        Else
                            mensaje = traducir("La dirección")
                        End If
                    End If
                End If
                'CP
                If gg_CP Then
                    Dim valido As Boolean = False
                    ' This check passes on the trimmed text of a third column. Whitespace alone
                    ' counts as empty, so "  " fails just like a blank value.
                    If ds.Tables("factura").Rows(0)("cp") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("cp") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("CodigoPostalLocalidad").ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("el CP")
                        Else
                            mensaje = traducir("El CP")
                        End If
                    End If
                End If
                'Provincia
                If gg_Provincia Then
                    Dim valido As Boolean = False
                    ' This condition compares a column value with zero through late binding. A
                    ' text value that cannot be read as a number raises an exception, which the
                    ' Catch below logs and turns into False.
                    If ds.Tables("factura").Rows(0)("dir") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("poblacion") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("poblacion") > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("la provincia")
                        Else
                            mensaje = traducir("La provincia")
                        End If
                    End If
                End If
                'Localidad
                If gg_Localidad Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("localidad") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("cp") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("provincia") > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("la localidad")
                        Else
                            mensaje = traducir("La localidad")
                        End If
                    End If
                End If
                'Localidad Envio
                If gg_LocalidadEnvio Then
                    Dim valido As Boolean = False
                    ' A numeric check like this one needs a value above zero. A stored 0 fails and
                    ' adds its field name to the message.
                    If ds.Tables("factura").Rows(0)("CodigoPostalEnvio") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("CodigoPostalEnvio") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("CodigoPostalEnvio") > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("la localidad de envío")
                        Else
                            mensaje = traducir("La localidad de envio")
                        End If
                    End If
                End If
                'Provincia Envio
                If gg_ProvinciaEnvio Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("provincia") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("idcalle") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("codigopostal") > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("la provincia de envío")
                        Else
                            mensaje = traducir("La provincia de envio")
                        End If
                    End If
                End If
                'CP Envio
                If gg_CPEnvio Then
                    Dim valido As Boolean = False
                    ' The CP and CP-de-envío blocks are independent. If both flags are on and both
                    ' fail, both names appear, for example "El CP, el CP de envío" before
                    ' translation.
                    If ds.Tables("factura").Rows(0)("cp") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("cp") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("CodigoPostal").ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("el CP de envío")
                        Else
                            mensaje = traducir("El CP de envio")
                        End If
                    End If
                End If
                'Dirección Envio
                If gg_DirEnvio Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("CallePrincipal") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("CiudadEnvio") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("calle").ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("la dirección de envío")
                        Else
                            mensaje = traducir("La dirección de envio")
                        End If
                    End If
                End If
                'Email
                If gg_Email Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("dir") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("email") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("telcasa").ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("el email")
                        Else
                            mensaje = traducir("El email")
                        End If
                    End If
                End If
                'Teléfono
                If gg_Telefono Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("telefono") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("ciudad") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("telcasa").ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("el teléfono")
                        Else
                            mensaje = traducir("El teléfono")
                        End If
                    End If
                End If
                'Teléfono Móvil
                If gg_TelefonoMovil Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("telefonoMovil") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("dni") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("telcasa").ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("el teléfono móvil")
                        Else
                            mensaje = traducir("El teléfono móvil")
                        End If
                    End If
                End If
                'Forma de Envio
                If gg_FormaEnvio Then
                    Dim valido As Boolean = False
                    ' If the third column is DBNull but the first is not, comparing it with zero
                    ' throws. The whole validation then ends in the Catch instead of listing the
                    ' field.
                    If ds.Tables("factura").Rows(0)("CodigoFormaEnvios") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("cp") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("envios") > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("la forma de envío")
                        Else
                            mensaje = traducir("La forma de envío")
                        End If
                    End If
                End If
                'Forma de Pago
                If gg_FormaPago Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("eligeFormaPago") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("provincia") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("CodPostal") > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("la forma de pago")
                        Else
                            mensaje = traducir("La forma de pago")
                        End If
                    End If
                End If
                'Observaciones
                If gg_Observaciones Then
                    Dim valido As Boolean = False
                    If ds.Tables("factura").Rows(0)("domicilio") IsNot DBNull.Value AndAlso ds.Tables("factura").Rows(0)("observaciones") IsNot Nothing AndAlso ds.Tables("factura").Rows(0)("dir").ToString.Trim.Length > 0 Then
                        valido = True
                    End If
                    If Not valido Then
                        If mensaje.Trim.Length > 0 Then
                            mensaje &= ", " & traducir("el campo observaciones")
                        Else
                            mensaje = traducir("El campo observaciones")
                        End If
                    End If
                End If
            End If
            ' The dialog appears only when at least one name was collected. The translated
            ' invalid-invoice resource is added in front, giving "<prefix>: El DNI, la dirección"
            ' for two failures.
            If mensaje.Trim.Length > 0 Then
                mensaje = traducir(My.Resources.msg_factura_no_valido) & ": " & mensaje
                ' Shows the combined text in an OK-only box with the exclamation icon.
                ' gg_path_error_log is passed through to Msg.
                Msg(mensaje, My.Resources.msg_error_checkFactura, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, gg_path_error_log, 0, False)
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ' The resource strings frame the failing method's name and the full exception text in
            ' the log entry.
            escribirFicheroLog(My.Resources.function_email & ex.TargetSite.Name & My.Resources.msg_error_replace & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' p_id_presupuesto must hold integer text, because CInt runs before the layout is cleared.
    ''' Text such as "abc" throws there, and the exception is logged with MainLayout left untouched.
    ''' Errors are never rethrown, so callers receive no failure signal.
    ''' </summary>
    Public Sub cargarEntregaCuenta(p_id_presupuesto As String)
        Try
            Dim MiConexion As OleDbCommand
            Dim tieneAlgunaEntregaACuenta As Boolean = False
            ' Each call replaces the shared DataSet with a new one. Other code that reads
            ' gg_dsLineasEntregaCuenta then sees only this budget's deliveries and ec_cb rows.
            gg_dsLineasEntregaCuenta = New DataSet
            ' The budget id is bound to the positional "?" placeholder. OleDb matches parameters
            ' by position, not by the name passed to AddWithValue.
            Dim da As New OleDbDataAdapter(L_ENTREGACUENTA_SELECTBYIDPRESUPUESTO & "?", gg_cnLanneRix)
            da.SelectCommand.Parameters.AddWithValue("?", CInt(p_id_presupuesto))
            da.Fill(gg_dsLineasEntregaCuenta, "entrega_cuenta")
            ' A second adapter adds the ec_cb table to the same DataSet, with no parameter bound.
            da = New OleDbDataAdapter(L_EC_CB, gg_cnLanneRix)
            da.Fill(gg_dsLineasEntregaCuenta, "ec_cb")
            ' Clearing first stops repeated calls from stacking lines. The header is added and
            ' BrowseButton enabled only when at least one delivery exists. An empty budget leaves
            ' the layout blank and BrowseButton as it was.
            MainLayout.Controls.Clear()
            If gg_dsLineasEntregaCuenta.Tables("entrega_cuenta").Rows.Count > 0 Then
                Dim lcec As New LineaCabeceraEntregaCuenta
                lcec.DeliveryDateLabel.Text = traducir(lcec.DeliveryDateLabel.Text)
                lcec.NotesLabel.Text = traducir(lcec.NotesLabel.Text)
                ' The amount caption becomes the translated label, then the colon separator, the
                ' currency symbol and the repeat separator.
                lcec.AmountLabel.Text = traducir(lcec.AmountLabel.Text) & traducidas.Separacion_dos_puntos & gg_simbolo_moneda & traducidas.Separacion_repetir
                MainLayout.Controls.Add(lcec)
                BrowseButton.Enabled = True
            End If
            ' ExecuteScalar needs an open connection, whereas Fill opens and closes a closed
            ' connection by itself. Nothing here closes the connection again.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            ' One command object serves every row; only its CommandText changes per basket
            ' delivery.
            MiConexion = gg_cnLanneRix.CreateCommand()
            ' Each delivery row becomes one LineaEntregaCuenta, added after the header in row
            ' order.
            For Each row As DataRow In gg_dsLineasEntregaCuenta.Tables(L_ENTREGACUENTA).Rows
                Dim ec As LineaEntregaCuenta
                ec = New LineaEntregaCuenta
                ' The combo is filled before its SelectedValue is set further down, so the stored
                ' account id can match an item.
                ec.rellenarcomboECuenta()
                ec.Name = row(L_ENTREGACUENTA_FIELD_NUMEROOFICIAL)
                ' g_id and g_id_entrega both take the row's generic id column.
                ec.g_id = row(L_GENERICO_FIELD_ID)
                ec.g_id_presupuesto = row(L_ENTREGACUENTA_FIELD_ID_PRESUPUESTO)
                ec.g_id_entrega = row(L_GENERICO_FIELD_ID)
                ec.g_fecha_entrega = row(L_ENTREGACUENTA_FIELD_FECHA)
                ec.g_importe = row(L_ENTREGACUENTA_FIELD_CANTIDAD)
                ec.g_id_promocion = row(L_ENTREGACUENTA_FIELD_ID_PROMOCION)
                ' One positive ec_cb id is enough to set tieneAlgunaEntregaACuenta, which later
                ' ticks EnableCheck. A zero id follows the combo branch.
                If row(L_ENTREGACUENTA_FIELD_ID_EC_CB) > 0 Then
                    'Es una entrega a cuenta de cesta de bienes existente. Meter el código en el label y deshabilitar el combo
                    tieneAlgunaEntregaACuenta = True
                    ec.GetPromotionBox().Visible = True
                    ' The ec_cb id is appended to the filter text to fetch a single code value.
                    MiConexion.CommandText = L_FILTRO_CODIGO & row(L_ENTREGACUENTA_FIELD_ID_EC_CB)
                    Dim codigo = MiConexion.ExecuteScalar()
                    ' ExecuteScalar gives DBNull for a null value and Nothing when no row matches.
                    ' DBNull leaves the box empty, Nothing shows the empty-field text, and any
                    ' other value shows the code.
                    If codigo IsNot DBNull.Value Then
                        If codigo IsNot Nothing Then
                            ec.GetPromotionBox().Text = codigo
                        Else
                            ec.GetPromotionBox().Text = traducidas.Campo_vacio
                        End If
                    Else
                        ec.GetPromotionBox().Text = ""
                    End If
                    ' Hiding the combo and add button and making the amount read-only stop the
                    ' user from re-linking or editing a basket delivery here.
                    ec.GetAccountCombo().Visible = False
                    ec.GetAddAccountButton().Visible = False
                    ec.GetAmountBox().ReadOnly = True
                Else
                    ' The handler is detached while SelectedValue is set. Loading the stored
                    ' account therefore does not run cmbECuenta_SelectedIndexChanged as though the
                    ' user had picked it.
                    RemoveHandler ec.GetAccountCombo().SelectedIndexChanged, AddressOf cmbECuenta_SelectedIndexChanged
                    ec.GetAccountCombo().SelectedValue = row(L_ENTREGACUENTA_FIELD_ID_EC)
                    AddHandler ec.GetAccountCombo().SelectedIndexChanged, AddressOf cmbECuenta_SelectedIndexChanged
                End If
                ' The box text comes from the concept column, while the date itself is kept in
                ' g_fecha_entrega.
                ec.GetDeliveryDateBox().Text = row(L_ENTREGACUENTA_FIELD_CONCEPTO)
                ' The stored amount is rounded to gg_decimales_importes places and then passed
                ' through soloEnteros before it is shown.
                ec.GetAmountBox().Text = soloEnteros(redondeo(row(L_ENTREGACUENTA_FIELD_CANTIDAD), gg_decimales_importes))
                ' Enter in either text box reaches OnLineKeyPress, which saves the line. Leaving
                ' either box runs OnAmountFieldLeave.
                AddHandler ec.GetDeliveryDateBox().KeyPress, AddressOf OnLineKeyPress
                AddHandler ec.GetAmountBox().KeyPress, AddressOf OnLineKeyPress
                AddHandler ec.GetDeliveryDateBox().Leave, AddressOf OnAmountFieldLeave
                AddHandler ec.GetAmountBox().Leave, AddressOf OnAmountFieldLeave
                ' Focus or clicks on the boxes, the add button, the combo, the promotion box or
                ' the line itself all go to OnLineControlEnter.
                AddHandler ec.GetDeliveryDateBox().Enter, AddressOf OnLineControlEnter
                AddHandler ec.GetAmountBox().Enter, AddressOf OnLineControlEnter
                AddHandler ec.GetAddAccountButton().MouseDown, AddressOf OnLineControlEnter
                AddHandler ec.GetAccountCombo().Click, AddressOf OnLineControlEnter
                AddHandler ec.MouseUp, AddressOf OnLineControlEnter
                AddHandler ec.GetPromotionBox().Enter, AddressOf OnLineControlEnter
                ' Ticking or clearing a line's delete check re-evaluates the delivery button
                ' state.
                AddHandler ec.GetDeleteDeliveryCheck().CheckStateChanged, AddressOf RefreshDeliveryButtonState
                AddHandler ec.GetAccountCombo().SelectedIndexChanged, AddressOf cmbECuenta_SelectedIndexChanged
                AddHandler ec.GetAddAccountButton().Click, AddressOf EditDeliveryAccountClick
                MainLayout.Controls.Add(ec)
            Next
            ' EnableCheck is only ever set to True here and never cleared. A tick from an earlier
            ' load therefore survives a reload that has no basket deliveries.
            If tieneAlgunaEntregaACuenta Then
                EnableCheck.Checked = True
            End If
            ' Sizing runs after all lines are in MainLayout, so it covers the final set of
            ' controls.
            ResizeDetailControls(L_ENTREGACUENTA)
        Catch ex As Exception
            escribirFicheroLog(My.Resources.function_load_ec & ex.TargetSite.Name & My.Resources.msg_error_replace & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles KeyPress for a line's text boxes. The box's Parent must be the LineaEntregaCuenta
    ''' itself, otherwise the conversion throws and is logged. Other keys pass through unchanged,
    ''' and e.Handled is not set, so Enter also reaches the box.
    ''' </summary>
    Friend Sub OnLineKeyPress(sender As Object, e As KeyPressEventArgs)
        Dim linea_ec As LineaEntregaCuenta = Nothing
        Try
            If e.KeyChar = Chr(Keys.Enter) Then
                linea_ec = DirectCast(sender, TextBox).Parent
                SaveEntryLine(linea_ec)
            End If
        Catch ex As Exception
            escribirFicheroLog(My.Resources.function_tb & ex.TargetSite.Name & My.Resources.msg_error_replace & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
