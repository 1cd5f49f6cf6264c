Option Explicit On
Imports System.Data.OleDb
Imports DataLayer

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------
    ' Variables Globales del módulo
    '-----------------------------------------------------------------------
    ' Variable global que almacena el identificador del presupuesto
    ' activo en la pantalla

#Region "Textbox_KeyPress"
    '--------------------------------------------------------------------------------------------------------------------------------------
    ' NOMBRE: ClientKeyPress
    ' PARÁMETROS DE ENTRADA: sender: Control que lanza el evento, e: KeyPressEventArgs
    ' PARÁMETROS DE SALIDA: ninguno
    ' DESCRIPCIÓN: Evento lanzado cuando se pulsa una tecla en el campo textbox_cliente. Se abre el formulario buscar por nombre pasándole el nombre del cliente.
    '--------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ClientKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try

            If e.KeyChar = ControlChars.Cr Then
                ' creamos un dataset
                Dim dt_cliente As New DataSet

                ' fijamos sobre que tabla se van a realizar los cambios
                gg_ad = New OleDbDataAdapter(cs_selectAllClientesNombreLike1 + txtNombreCliente.Text.Replace("'", "''") + cs_selectAllClientesNombreLike2, gg_cnLanneRix)
                ' rellenamos la tabla de clientes del dataset
                gg_ad.Fill(dt_cliente, cs_tablaclientes)

                RemoveHandler txtNombreCliente.LostFocus, AddressOf ClientNameLeave

                ' si existen clientes con ese nombre
                If dt_cliente.Tables(cs_tablaclientes).Rows.Count > 0 Then

                    ' creamos una instancia del formulario buscar
                    Dim frm_buscar As New frmBuscar
                    ' guardamos en la variable global el identificador del formulario
                    ' que se abre con la busqueda para saber donde hay que poner el resultado
                    ' que se ha buscado
                    gg_busca_nombre = txtNombreCliente.Text

                    gg_busca_por = cs_parametro_2

                    ' mostramos el formulario de busqueda de clientes
                    frm_buscar.ShowDialog()
                    ' vaciamos el dataset de clientes
                    dt_cliente.Clear()
                    ' obtenemos el cliente seleccionado
                    gg_ad = New OleDbDataAdapter(cs_selectAllClientesWhere + CStr(gg_id_cliente), gg_cnLanneRix)
                    ' rellenamos la tabla de clientes del dataset
                    gg_ad.Fill(dt_cliente, cs_tablaclientes)

                    'si se ha seleccionado un cliente
                    If dt_cliente.Tables(cs_tablaclientes).Rows.Count > 0 Then

                        'BUSCAR PERSONA DE CONTACTO
                        CustomerCodeTextBox.Text = dt_cliente.Tables(cs_tablapersonas_contacto).Rows(0).Item(cs_fld_persona_contacto_nombre).ToString.Trim

                        ' referenmos los campos del dataset con los de presupuesto
                        txtNombreCliente.Text = dt_cliente.Tables(cs_tablaclientes).Rows(0).Item(cs_fld_cliente_nombre).ToString.Trim

                    Else
                        'BUSCAR PERSONA DE CONTACTO
                        CustomerCodeTextBox.Text = cs_cadenaVacia
                        txtNombreCliente.Text = cs_cadenaVacia

                    End If

                    LoadCustomerData()

                Else
                    If txtNombreCliente.Text.Trim.Length > 0 Then

                        Dim resp As Mensaje.respuesta
                        resp = DL_General.Msg(cs_pregunta_no_existe & vbNewLine & vbNewLine & cs_mensaje, cs_form_aviso, DL_General.botones.YesNo, DL_General.iconos.Pregunta, _
                                DL_General.tipoMsg.msgGeneral, cs_mensaje, 0, True)
                        If resp <> Mensaje.respuesta.si Then 'BotOn No
                            gg_id_cliente = -1
                            txtNombreCliente.Text = cs_cadenaVacia
                            AgreeCheck.Checked = False
                            AgreeCheck.Enabled = False
                        Else
                            'Ańadir cliente
                            Dim frm_agregarCliente As New frmAgregarCliente
                            frm_agregarCliente.SearchInput.Text = txtNombreCliente.Text
                            If frm_agregarCliente.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                                gg_id_cliente = -1
                                AgreeCheck.Checked = False
                                AgreeCheck.Enabled = False
                            Else
                                txtNombreCliente.Text = frm_agregarCliente.SearchInput.Text
                            End If
                            LoadCustomerData()
                        End If
                    End If
                End If
                AddHandler txtNombreCliente.LostFocus, AddressOf ClientNameLeave
            End If

        Catch ex As Exception

            DL_General.escribirFicheroLog(cs_clase_error & ex.TargetSite.Name & cs_clase_error_ex & ex.ToString)

        End Try

    End Sub

    '------------------------------------------------------------------------
    ' NOMBRE: CommercialNameKeyPress
    ' PARÁMETROS DE ENTRADA : sender: Control que lanza el evento, e: KeyPressEventArgs
    ' PARÁMETROS DE SALIDA  : ninguno
    ' DESCRIPCIÓN: Evento lanzado cuando se pulsa una tecla en el campo del nombre del comercial.
    '------------------------------------------------------------------------
    Private Sub CommercialNameKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try

            If e.KeyChar = ControlChars.Cr Then
                ' creamos un dataset
                Dim dt_informeComercial As New DataSet
                ' fijamos sobre que tabla se van a realizar los cambios
                gg_ad = New OleDbDataAdapter(cs_selectAllComerciales1 + NotesTextBox.Text.Replace("'", "''") + cs_selectAllComerciales2, gg_cnLanneRix)
                ' rellenamos la tabla de comerciales del dataset
                gg_ad.Fill(dt_informeComercial, cs_tablacomerciales)

                'si ya existe
                If dt_informeComercial.Tables(cs_tablacomerciales).Rows.Count > 0 Then

                    ' creamos una instancia del formulario buscar
                    Dim frm_buscar As New frmBuscar
                    ' guardamos en la variable global el identificador del formulario
                    ' que se abre con la busqueda para saber donde hay que poner el resultado
                    ' que se ha buscado
                    gg_busca_nombre = NotesTextBox.Text

                    gg_busca_por = cs_parametro_3

                    RemoveHandler txtInformeComComercial.LostFocus, AddressOf SellerCodeLeave
                    RemoveHandler NotesTextBox.LostFocus, AddressOf SellerNameLeave
                    ' mostramos el formulario de busqueda de comerciales
                    frm_buscar.ShowDialog()
                    ' vaciamos el dataset de comerciales
                    dt_informeComercial.Clear()
                    ' obtenemos el comercial seleccionado
                    gg_ad = New OleDbDataAdapter(cs_selectAllComercialesWhere + CStr(gg_id_comercial), gg_cnLanneRix)
                    ' rellenamos la tabla de comerciales del dataset
                    gg_ad.Fill(dt_informeComercial, cs_tablacomerciales)

                    If dt_informeComercial.Tables(cs_tablacomerciales).Rows.Count > 0 Then

                        NotesTextBox.Text = dt_informeComercial.Tables(cs_tablacomerciales).Rows(0).Item(cs_fld_comercial_nombre).ToString.Trim
                        txtInformeComComercial.Text = dt_informeComercial.Tables(cs_tablacomerciales).Rows(0).Item(cs_fld_comercial_informe).ToString.Trim

                    Else

                        NotesTextBox.Text = cs_no_existe
                        txtInformeComComercial.Text = cs_no_existe

                    End If
                    AddHandler NotesTextBox.LostFocus, AddressOf SellerNameLeave
                    AddHandler txtInformeComComercial.LostFocus, AddressOf SellerCodeLeave

                Else

                    RemoveHandler NotesTextBox.LostFocus, AddressOf SellerNameLeave
                    RemoveHandler txtInformeComComercial.LostFocus, AddressOf SellerCodeLeave

                    Dim resp As Mensaje.respuesta
                    resp = DL_General.Msg(cs_pregunta_no_comercial_nombre & vbNewLine & vbNewLine & cs_mensaje_2, cs_no_existe, DL_General.botones.YesNo, DL_General.iconos.Pregunta, _
                            DL_General.tipoMsg.msgGeneral, cs_mensaje, 0, True)


                    If resp <> Mensaje.respuesta.si Then 'BotOn No
                        gg_id_comercial = -1
                        NotesTextBox.Text = cs_no_existe
                        txtInformeComComercial.Text = cs_cadenaVacia
                    Else        'BOTÓN SI
                        'Ańadir comercial
                        Dim frm_agregarComercial As New frmAgregarComercial

                        frm_agregarComercial.CodeTextBox.Text = NotesTextBox.Text
                        If frm_agregarComercial.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            gg_id_comercial = -1
                            NotesTextBox.Text = cs_no_existe
                            txtInformeComComercial.Text = cs_cadenaVacia
                        Else

                            NotesTextBox.Text = frm_agregarComercial.CodeTextBox.Text
                            txtInformeComComercial.Text = frm_agregarComercial.NameTextBox.Text
                        End If

                    End If

                    AddHandler NotesTextBox.LostFocus, AddressOf SellerNameLeave
                    AddHandler txtInformeComComercial.LostFocus, AddressOf SellerCodeLeave
                End If

            End If

        Catch ex As Exception

            DL_General.escribirFicheroLog(cs_clase_error & ex.TargetSite.Name & cs_clase_error_ex & ex.ToString)

        End Try

    End Sub

    '------------------------------------------------------------------------
    ' NOMBRE: CommercialCodeKeyPress
    ' PARÁMETROS DE ENTRADA : sender: Control que lanza el evento, e: KeyPressEventArgs
    ' PARÁMETROS DE SALIDA  : ninguno
    ' DESCRIPCIÓN: Evento lanzado cuando se pulsa una tecla en el campo del informe del comercial.
    '------------------------------------------------------------------------
    Private Sub CommercialCodeKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try

            If e.KeyChar = ControlChars.Cr Then


                Dim dt_comercial As New DataSet

                ' fijamos sobre que tabla se van a realizar los cambios
                gg_ad = New OleDbDataAdapter(cs_selectAllComercialesInCom1 + txtInformeComComercial.Text.Replace("'", "''") + cs_selectAllComercialesInCom2, gg_cnLanneRix)
                ' rellenamos la tabla de comerciales del dataset
                gg_ad.Fill(dt_comercial, cs_tablacomerciales)

                ' si existen comerciales con ese informe
                If dt_comercial.Tables(cs_tablacomerciales).Rows.Count > 0 Then

                    ' creamos una instancia del formulario buscar
                    Dim frm_buscar As New frmBuscar
                    ' guardamos en la variable global el identificador del formulario
                    ' que se abre con la busqueda para saber donde hay que poner el resultado
                    ' que se ha buscado
                    gg_busca_nombre = txtInformeComComercial.Text

                    gg_busca_por = cs_parametro_4


                    ' mostramos el formulario de busqueda de comerciales
                    RemoveHandler txtInformeComComercial.LostFocus, AddressOf SellerCodeLeave
                    RemoveHandler NotesTextBox.LostFocus, AddressOf SellerNameLeave
                    frm_buscar.ShowDialog()
                    ' vaciamos el dataset de comerciales
                    dt_comercial.Clear()
                    ' obtenemos el comercial seleccionado
                    gg_ad = New OleDbDataAdapter(cs_selectAllComercialesWhere + CStr(gg_id_comercial), gg_cnLanneRix)
                    ' rellenamos la tabla de comerciales del dataset
                    gg_ad.Fill(dt_comercial, cs_tablacomerciales)

                    'si se ha seleccionado un comercial
                    If dt_comercial.Tables(cs_tablacomerciales).Rows.Count > 0 Then

                        NotesTextBox.Text = dt_comercial.Tables(cs_tablacomerciales).Rows(0).Item(cs_fld_comercial_nombre).ToString.Trim
                        ' referenmos los campos del dataset con los de presupuesto
                        txtInformeComComercial.Text = dt_comercial.Tables(cs_tablacomerciales).Rows(0).Item(cs_fld_comercial_informe).ToString.Trim
                    Else

                        NotesTextBox.Text = cs_no_existe
                        txtInformeComComercial.Text = cs_no_existe

                    End If

                    AddHandler NotesTextBox.LostFocus, AddressOf SellerNameLeave
                    AddHandler txtInformeComComercial.LostFocus, AddressOf SellerCodeLeave
                Else

                    RemoveHandler NotesTextBox.LostFocus, AddressOf SellerNameLeave
                    RemoveHandler txtInformeComComercial.LostFocus, AddressOf SellerCodeLeave

                    Dim resp As Mensaje.respuesta
                    resp = DL_General.Msg(cs_pregunta_no_comercial_nombre & vbNewLine & vbNewLine & cs_mensaje_2, cs_no_existe, DL_General.botones.YesNo, DL_General.iconos.Pregunta, _
                            DL_General.tipoMsg.msgGeneral, cs_mensaje, 0, True)


                    If resp <> Mensaje.respuesta.si Then 'BotOn No
                        gg_id_comercial = -1
                        NotesTextBox.Text = cs_no_existe
                        txtInformeComComercial.Text = cs_cadenaVacia
                    Else        'BOTÓN SI
                        'Ańadir comercial
                        Dim frm_agregarComercial As New frmAgregarComercial

                        frm_agregarComercial.NameTextBox.Text = txtInformeComComercial.Text
                        If frm_agregarComercial.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            gg_id_comercial = -1
                            NotesTextBox.Text = cs_no_existe
                            txtInformeComComercial.Text = cs_cadenaVacia
                        Else

                            NotesTextBox.Text = frm_agregarComercial.CodeTextBox.Text
                            txtInformeComComercial.Text = frm_agregarComercial.NameTextBox.Text
                        End If

                    End If
                    AddHandler NotesTextBox.LostFocus, AddressOf SellerNameLeave
                    AddHandler txtInformeComComercial.LostFocus, AddressOf SellerCodeLeave
                End If

            End If

        Catch ex As Exception

            DL_General.escribirFicheroLog(cs_clase_error & ex.TargetSite.Name & cs_clase_espacio & ex.ToString)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------
    ' NOMBRE: DigitsAndSlashKeyPress
    ' PARÁMETROS DE ENTRADA: sender: Control que lanza el evento, e: KeyPressEventArgs
    ' PARÁMETROS DE SALIDA: ninguno
    ' DESCRIPCIÓN: Evento lanzado cuando se pulsa una tecla. Este evento se controla para que solo se puedan introducir numeros, barra, dos puntos y la tecla borrar hacia atrás.
    '--------------------------------------------------------------------------------------------------------------------------------------
    Private Sub DigitsAndSlashKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not (e.KeyChar >= Chr(47) And e.KeyChar <= Chr(58) Or e.KeyChar = ControlChars.Back) Then
            e.Handled = True
            Return
        End If
        e.Handled = False
    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------
    ' NOMBRE: NumberKeyPress
    ' PARÁMETROS DE ENTRADA: sender: Control que lanza el evento, e: KeyPressEventArgs
    ' PARÁMETROS DE SALIDA: ninguno
    ' DESCRIPCIÓN: Evento lanzado cuando se pulsa una tecla en el campo referente al importe. Este evento se controla para que solo se puedan introducir numeros, barra, coma, punto, mas, menos o borrar hacia atrás.
    '--------------------------------------------------------------------------------------------------------------------------------------
    Private Sub NumberKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Not (e.KeyChar >= Chr(43) And e.KeyChar <= Chr(58) Or e.KeyChar = ControlChars.Back _
            Or e.KeyChar = Chr(43) Or e.KeyChar = Chr(47)) Then
            e.Handled = True
            Return
        End If
        e.Handled = False
    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------
    ' NOMBRE: NumberFilterKeyPress
    ' PARÁMETROS DE ENTRADA: sender: Control que lanza el evento, e: KeyPressEventArgs
    ' PARÁMETROS DE SALIDA: ninguno
    ' DESCRIPCIÓN: Evento lanzado cuando se pulsa una tecla. Este evento se controla para que solo se puedan introducir numeros, barra, coma, punto, mas, menos o borrar hacia atrás.
    '--------------------------------------------------------------------------------------------------------------------------------------
    Private Sub NumberFilterKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Not (e.KeyChar >= Chr(43) And e.KeyChar <= Chr(58) Or e.KeyChar = ControlChars.Back _
            Or e.KeyChar = Chr(43) Or e.KeyChar = Chr(47)) Then
            e.Handled = True
            Return
        End If
        e.Handled = False
    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------
    ' NOMBRE: CalculateDueDate
    ' PARÁMETROS DE ENTRADA: sender: Control que lanza el evento, e: EventArgs
    ' PARÁMETROS DE SALIDA: ninguno
    ' DESCRIPCIÓN: Calcula la fecha de vencimiento a partir de la fecha y del número de días de vencimiento.
    '--------------------------------------------------------------------------------------------------------------------------------------
    Private Sub CalculateDueDate(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim diaVen As Double
        Dim fecha As DateTime
        Dim fecha_actual As String()
        Dim fechaSuma As DateTime

        Try

            ' si está relleno el campo de numero de dias
            If NameTextBox.Text.Trim.Length > 0 Then
                'Si el campo numérico tiene valor
                If IsNumeric(NameTextBox.Text) Then
                    If CInt(NameTextBox.Text) > 0 Then

                        ' obtenemos la fecha
                        fecha_actual = EmailTextBox.Text.Split("/"c)

                        diaVen = CDbl(NameTextBox.Text)

                        fecha = New DateTime(CInt(fecha_actual(2)), CInt(fecha_actual(1)), CInt(fecha_actual(0)))
                        fechaSuma = fecha.AddDays(diaVen)

                        DatePicker.Text = CStr(fechaSuma)

                    ElseIf CInt(NameTextBox.Text) = 0 Then

                        DatePicker.Text = Date.Now.ToShortDateString

                    End If
                End If
            End If

        Catch ex As Exception

            DL_General.escribirFicheroLog(cs_clase_error & ex.TargetSite.Name & cs_clase_error_ex & ex.ToString)

        End Try

    End Sub

#End Region

#Region "Textbox_LostFocus"


    '--------------------------------------------------------------------------------------------------------------------------------------
    ' NOMBRE: SaveDateDifference
    ' PARÁMETROS DE ENTRADA: sender: Control que lanza el evento, e: EventArgs
    ' PARÁMETROS DE SALIDA: ninguno
    ' DESCRIPCIÓN: Evento lanzado cuando cambia la fecha de entrega. El mínimo de la fecha de entrega
    ' es la fecha del presupuesto.
    '--------------------------------------------------------------------------------------------------------------------------------------
    Private Sub SaveDateDifference(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim fechaPresu As Date
        Dim fechaVence As Date
        Dim dif As Long
        Dim fecha_minima As Integer

        Dim mySqlTransaction As OleDbTransaction = Nothing

        Try

            ' si las fechas estan informadas
            If EmailTextBox.Text.Trim.Length > 0 Then

                ' obtenemos las fechas ( las pasamos a date pq si lo hacemos directamente sobre el textbox 
                ' se queda cacheada incluso cuando cambia la celda)
                fechaPresu = Convert.ToDateTime(EmailTextBox.Text).ToShortDateString
                fechaVence = Convert.ToDateTime(DatePicker.Text).ToShortDateString

                ' comparamos las fechas
                fecha_minima = Date.Compare(fechaPresu, fechaVence)

                ' calculamos la diferencia en días
                dif = DateDiff(DateInterval.DayOfYear, fechaPresu, fechaVence)


                If fecha_minima > 0 Then
                    DatePicker.Text = EmailTextBox.Text
                    NameTextBox.Text = CStr(0)

                Else

                    ' lanzamos el update para insertar el número de dias entre ambas fechas
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    mySqlTransaction = gg_cnLanneRix.BeginTransaction

                    ' fecha de entrega
                    CurrentCommand = New OleDbCommand(cs_updateAccessFechaEntrega + DatePicker.Text + cs_updateAccessFechaEntrega_2 + _
                                             CStr(g_id_presupuesto), gg_cnLanneRix)
                    CurrentCommand.Transaction = mySqlTransaction
                    CurrentCommand.ExecuteNonQuery()


                    'días de vencimiento
                    CurrentCommand = New OleDbCommand(cs_updateAccessDías + CStr(dif) + cs_updateAccessDías_2 + _
                                             CStr(g_id_presupuesto), gg_cnLanneRix)
                    CurrentCommand.Transaction = mySqlTransaction
                    CurrentCommand.ExecuteNonQuery()

                    mySqlTransaction.Commit()


                    ' desactivamos el evento de cambio de la fecha de entrega
                    RemoveHandler DatePicker.TextChanged, AddressOf SaveDateDifference
                    ' insertamos los días de vencimiento
                    NameTextBox.Text = CStr(dif)
                    ' activamos el evento de cambio de la fecha de entrega
                    AddHandler DatePicker.TextChanged, AddressOf SaveDateDifference

                End If
            End If

        Catch ex As OleDbException

            If mySqlTransaction IsNot Nothing Then mySqlTransaction.Rollback()
            DL_General.escribirFicheroLog(cs_clase_error & ex.TargetSite.Name & cs_error_insertar & ex.ToString)

        Catch ex As Exception

            DL_General.escribirFicheroLog(cs_clase_error & ex.TargetSite.Name & cs_clase_error_ex & ex.ToString)
        End Try

    End Sub

    '------------------------------------------------------------------------
    ' NOMBRE: RecalculateAmounts
    ' PARÁMETROS DE ENTRADA: sender: Control que lanza el evento, e: EventArgs
    ' PARÁMETROS DE SALIDA: ninguno
    ' DESCRIPCIÓN: Se calculan el importe con descuento y el importe con iva del presupuesto.
    '--------------------------------------------------------------------------------------------------------------------------------------
    Private Sub RecalculateAmounts(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim descuento As Double = 0
        Try

            '-------------------------------------------------------------------
            ' VALIDAR DATOS DE ENTRADA
            '----------------------------
            ' iva
            If Not IsNumeric(CodeBox.Text.Trim) Then
                CodeBox.Text = CStr(0)
            End If

            If (CDbl(CodeBox.Text.Trim) > 100) Or (CDbl(CodeBox.Text.Trim)) < 0 Then

                If IsNumeric(_cachedCatalog) Then

                    CodeBox.Text = CStr(DL_General.redondeo(CType(_cachedCatalog, Decimal), gg_decimales_importes))

                Else

                    CodeBox.Text = _cachedCatalog

                End If
                'si la longitud es 0 no hacemos nada
            ElseIf Len(NotesBox.Text.Trim) = 0 Then

            Else

                ' si llega aquí los datos estan bien

                '-----------------------------------------------------------------
                ' OBTENCIÓN DE DATOS
                '----------------------
                Dim cantidad As Double ' Cantidad a descontar
                Dim dcto As Double ' Valor del descuento

                Dim pvp As Double ' Valor final

                ' obtenemos la cantidad a descontar
                cantidad = CDbl(NotesBox.Text.Trim)

                ' obtenemos el descuento
                If ValueBox.Text.Trim.Length = 0 Then
                    descuento = 0
                    pvp = cantidad
                ElseIf IsNumeric(ValueBox.Text) Then

                    descuento = DL_General.cambioSeparadorDec(ValueBox.Text)

                    pvp = cantidad - (cantidad * (descuento / 100))

                Else
                    ' si el dato es erróneo lo tratamos como si no hubiera descuento
                    descuento = 0
                    pvp = cantidad
                End If

                'si existe el recargo de equivalencia se lo restamos
                If DiscountAmountTextBox.Text.Trim.Length > 0 AndAlso IsNumeric(DiscountAmountTextBox.Text) Then
                    If descuento > 0 Then
                        'SI HAY DESCUENTO SE LO RESTAMOS AL Nuevo total presupuesto, para que no cambie la BASE IMPONIBLE 
                        pvp = pvp - CDbl(DiscountAmountTextBox.Text)
                    Else
                        'SI NO HAY DESCUENTO SE LO RESTAMOS AL total presupuesto
                        pvp = cantidad - CDbl(DiscountAmountTextBox.Text)
                    End If
                End If

                '-----------------------------------------------------------------
                ' CALCULAR PVP
                '----------------
                ' obtenemos el iva o el recargo de equivalencia
                Dim iva As Double

                If CodeBox.Text.Trim.Length = 0 Then
                    iva = 0
                    dcto = pvp
                ElseIf IsNumeric(CodeBox.Text) Then

                    iva = DL_General.cambioSeparadorDec(CodeBox.Text)

                    dcto = pvp + (pvp * (iva / 100))


                Else
                    ' si el dato es erróneo lo tratamos como si no hubiera iva
                    iva = 0
                    dcto = pvp
                End If


                '-----------------------------------------------------------------
                ' INFORMAR DATOS
                '------------------
                DiscountedAmount = DL_General.redondeo(CType(pvp, Decimal), gg_decimales_importes)
                ' precio final del artículo con iva
                BaseAmount2 = DL_General.redondeo(CType(dcto, Decimal), gg_decimales_importes)
                ' porcentaje de iva o re


                RoundedTotal = iva


                'escribimos el importe del articulo
                AmountBox.Text = CStr(BaseAmount2)

            End If

        Catch ex As Exception

            DL_General.escribirFicheroLog(cs_clase_error & ex.TargetSite.Name & cs_clase_error_ex & ex.ToString)

        End Try

    End Sub

    '------------------------------------------------------------------------
    ' NOMBRE: OnIvaValidating
    ' PARÁMETROS DE ENTRADA: sender: Control que lanza el evento, e: CancelEventArgs
    ' PARÁMETROS DE SALIDA: ninguno
    ' DESCRIPCIÓN: Evento lanzado antes de que el campo valide los datos.
    '------------------------------------------------------------------------
    Private Sub OnIvaValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        ' validamos el iva haciendo la corrección de los números negativos
        validarIva()
    End Sub

    '------------------------------------------------------------------------
    ' NOMBRE: validarIva
    ' PARÁMETROS DE ENTRADA: p_mostrar_msg
    ' PARÁMETROS DE SALIDA: ninguno
    ' DESCRIPCIÓN: Valida los importes con iva y actualiza el presupuesto.
    '------------------------------------------------------------------------
    Public Sub validarIva(Optional ByVal p_mostrar_msg As Boolean = True)
        '------------------------------------------------------------------------
        ' VARIBALES
        Dim iva As Double = 0
        Dim rec_equiv As Double = 0
        Dim pvp_iva_rec As Double = 0 ' precio final más iva
        Dim pvp_sin_iva As Double = 0 ' precio final sin iva
        Dim dif As Double = 0

        Try
            '-------------------------------------------------------------------------------
            ' VALIDACION DEL IMPORTE SI ES NEGATIVO RESTAURAMOS EL VALOR ANTERIOR
            If DL_General.soloEnteros(DL_General.redondeo(CType(BaseAmount2, Decimal), gg_decimales_importes)) < 0 Then

                If IsNumeric(_cachedCatalog) Then

                    CodeBox.Text = CStr(DL_General.redondeo(CType(_cachedCatalog, Decimal), gg_decimales_importes))

                Else

                    CodeBox.Text = _cachedCatalog

                End If


                Exit Sub

            End If
            '------------------------------------------------------------------------
            ' CALCULOS DE VALIDACIÓN
            pvp_iva_rec = CDbl(DL_General.soloEnteros(DL_General.redondeo(CType(BaseAmount2, Decimal), gg_decimales_importes)))
            pvp_sin_iva = CDbl(DL_General.soloEnteros(DL_General.redondeo(CType(InputBox.Text, Decimal), gg_decimales_importes)))
            ' calculamos la diferencia
            dif = pvp_iva_rec - pvp_sin_iva

            If (dif < 0) And (pvp_sin_iva > 0) Then
                DL_General.Msg(cs_mensaje_anomalias_en_los_importes, cs_form_aviso, DL_General.botones.OKOnly, _
                               DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, cs_mensaje, 0, True)
                If IsNumeric(_cachedCatalog) Then

                    CodeBox.Text = CStr(DL_General.redondeo(CType(_cachedCatalog, Decimal), gg_decimales_importes))

                Else

                    CodeBox.Text = _cachedCatalog

                End If


                Exit Sub

            End If
            ' comprobamos si la suma es correcta
            If (dif + pvp_sin_iva) <> (pvp_iva_rec) Then

                ' mostramos el mensaje
                DL_General.Msg(cs_mensaje_anomalias_en_los_importes_2, _
                               cs_form_aviso, DL_General.botones.OKOnly, _
                               DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, cs_mensaje, 0, True)

                'y salimos sin escribir el campo
                If IsNumeric(_cachedCatalog) Then

                    CodeBox.Text = CStr(DL_General.redondeo(CType(_cachedCatalog, Decimal), gg_decimales_importes))

                Else

                    CodeBox.Text = _cachedCatalog

                End If

                '-----------------------------------------------------------------------------
            Else

                '-----------------------------------------------------------------------------
                ' ESCRITURA DE LOS CAMPOS

                OutputBox.Text = CStr(dif)

                AmountBox.Text = CStr(DL_General.soloEnteros(DL_General.redondeo(CType(BaseAmount2, Decimal), gg_decimales_importes)))


                '------------------
                ' Lanzar el update

                ' declaramos variables
                Dim ds_actualizar As New DataSet

                ' abrimos la conexión si está cerrada
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

                'actualizamos los campos de iva
                CurrentCommand = New OleDbCommand(cs_updateIvas_1 + CStr(RoundedTotal) + cs_updateIvas_3 + CStr(DiscountedAmount) _
                                         + cs_updateIvas_2 + CStr(BaseAmount2) + cs_updateIvas_4 _
                                         + CStr(g_id_presupuesto), gg_cnLanneRix)

                CurrentCommand.ExecuteNonQuery()

                DL_General.borrarRegistroTablaPreferencias(cs_preferenciasDecimales)
                DL_General.insertarRegistroTablaPreferencias(cs_preferenciasDecimales, CStr(RoundedTotal))

            End If

        Catch ex As Exception

            DL_General.escribirFicheroLog(cs_clase_error & ex.TargetSite.Name & cs_clase_error_ex & ex.ToString)

        End Try

    End Sub

#End Region

End Class
End Namespace
