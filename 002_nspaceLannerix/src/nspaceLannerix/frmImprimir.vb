Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports DataLayer.DL_General
Imports App.Text

Namespace nspaceLannerix
Public Class frmImprimir

#Region "Variables"
    ''' <summary>
    ''' Full path of the attachment that mostrarListadoPresupuesto() passes to envioMail. It is
    ''' built there from gg_rutaTmpLanneRix and gg_fichero_adjunto each time the send runs.
    ''' </summary>
    Dim fichero As String = String.Empty
    ''' <summary>
    ''' Budget id, kept as text. It is appended to SQL command texts and converted with CInt for the
    ''' mail form's RecordId. The parameterless constructor leaves it empty, and then CInt throws
    ''' inside mostrarListado; the Catch there only logs the error, so the mail dialog never opens.
    ''' </summary>
    Dim p_id_presupuesto As String = String.Empty
    ''' <summary>
    ''' Together with the next five fields, this value comes only from the seven-argument
    ''' constructor. mostrarListadoPresupuesto() uses them to replace the markers in the mail
    ''' template and to build the recipient. With the other constructors they stay empty strings.
    ''' </summary>
    Dim p_empresa_email As String = String.Empty
    Dim p_empresa_nombre As String = String.Empty
    Dim p_pedidos_fabrica_num_ped As String = String.Empty
    Dim p_fabricantes_nombre As String = String.Empty
    Dim p_fabricantes_codigo As String = String.Empty
    Dim p_fabricantes_email As String = String.Empty
    ''' <summary>
    ''' Report objects set by the caller before showing the form. The email and export handlers pick
    ''' the one that matches g_tipo_Listado, so the object for the current kind must be set, or the
    ''' call on it throws and is caught.
    ''' </summary>
    Public g_listadoPresupuesto As listadoPresupuesto
    Public g_listadoPresupuestoSimple As listadoPresupuestoSimple
    ''' <summary>
    ''' Selects the report kind by comparison with the g_Listado_* constants. An empty value matches
    ''' no case, so the email and both export buttons then do nothing. mostrarListadoSimple sets it
    ''' after it loads its report.
    ''' </summary>
    Public g_tipo_Listado As String = ""
    ''' <summary>
    ''' Report number handed to the mail form as g_num_informe. mostrarListadoSimple fills it from
    ''' the first row of the provider budget table.
    ''' </summary>
    Public g_num_Listado As String = ""
    Public g_listadoPedido As listadoPedido
    Public g_listadoEntregaCuenta As listadoEntregaCuenta
    Public g_listadoOfertaAceptada As listadoOfertaAceptada
    Public g_listadoNotasEntrega As listadoNotasEntrega
    Public g_listado As String
    Public g_cod As String = ""
#End Region
#Region "Constructores"
    ''' <summary>
    ''' Leaves every field at its initial value. The Load handler is attached by hand here because
    ''' frmImprimir_Load carries no Handles clause, so each constructor must repeat the AddHandler.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf frmImprimir_Load
    End Sub
    ''' <summary>
    ''' Sets only the budget id. The company and provider fields stay empty, so the direct send in
    ''' mostrarListadoPresupuesto() would fill the template markers with empty text.
    ''' </summary>
    Public Sub New(ByVal p_id As String)
        InitializeComponent()
        p_id_presupuesto = p_id
        AddHandler Me.Load, AddressOf frmImprimir_Load
    End Sub
    ''' <summary>
    ''' The parameters share names with the fields, which is why the assignments use Me. to reach
    ''' the fields. Only p_id maps to a field with a different name.
    ''' </summary>
    Public Sub New(ByVal p_id As String, ByVal p_empresa_nombre As String, ByVal p_empresa_email As String, ByVal p_pedidos_fabrica_num_ped As String, _
                   ByVal p_fabricantes_nombre As String, ByVal p_fabricantes_codigo As String, ByVal p_fabricantes_email As String)
        InitializeComponent()
        p_id_presupuesto = p_id
        Me.p_empresa_email = p_empresa_email
        Me.p_empresa_nombre = p_empresa_nombre
        Me.p_pedidos_fabrica_num_ped = p_pedidos_fabrica_num_ped
        Me.p_fabricantes_nombre = p_fabricantes_nombre
        Me.p_fabricantes_codigo = p_fabricantes_codigo
        Me.p_fabricantes_email = p_fabricantes_email
        AddHandler Me.Load, AddressOf frmImprimir_Load
    End Sub
    ' The mail settings the send uses are read as the viewer opens.
    Private Sub frmImprimir_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The form's own captions are translated before the mail settings are loaded.
        traducir(Me)
        cargarDatosCorreo()
    End Sub
#End Region

    ''' <summary>
    ''' Routes the send request by report kind. The simple budget is mailed directly by
    ''' mostrarListadoPresupuesto(). The other four kinds open frmEnvioMail through mostrarListado
    ''' with their report object. The order kind (g_Listado_pedido_cab) has no case here, so for
    ''' orders this button does nothing, although both export buttons handle it.
    ''' </summary>
    Private Sub btnEnviarEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendEmailButton.Click
        Select Case (g_tipo_Listado)
            Case g_Listado_presupuesto
                mostrarListado(g_Listado_presupuesto, g_listadoPresupuesto)
            Case g_Listado_presupuestoSimple
                mostrarListadoPresupuesto()
            Case g_Listado_oferta_aceptada
                mostrarListado(g_Listado_oferta_aceptada, g_listadoOfertaAceptada)
            Case g_Listado_nota_entrega_sc
                mostrarListado(g_Listado_nota_entrega_sc, g_listadoNotasEntrega)
            Case g_Listado_entrega_a_cuenta
                mostrarListado(g_Listado_entrega_a_cuenta, g_listadoEntregaCuenta)
        End Select
    End Sub
    ''' <summary>
    ''' Reads the company row, takes its name and email, and opens the mail form modally with the
    ''' report object, number, kind and id. It stops with a warning when no company email is found.
    ''' Errors are only written to the log file, with no message to the user.
    ''' </summary>
    Private Sub mostrarListado(ByVal p_listado As String, ByVal p_actor As Object)
        Dim ds As DataSet
        Dim ad As OleDbDataAdapter
        Dim empresa As String = ""
        Dim p_email_empresa As String = ""
        Try
            ds = New DataSet
            ' Fill opens a closed connection itself and closes it again afterwards, so no State
            ' check is needed here, unlike the ExecuteScalar calls elsewhere.
            ad = New System.Data.OleDb.OleDbDataAdapter(g_cmd_empresa_vacio, gg_cnLanneRix)
            ad.Fill(ds, g_tbl_empresa)
            ' When the query returns no rows, name and email both stay empty, and the email guard
            ' below ends the method.
            If ds.Tables(g_tbl).Rows.Count > 0 Then
                ' The name is kept only when the field is not DBNull and is non-empty. It is
                ' stored trimmed, so "  ACME  " becomes "ACME".
                If ds.Tables(g_tbl_empresa).Rows(0)(g_campo_empresa) IsNot DBNull.Value AndAlso Not IsNothing(ds.Tables(g_tbl_Contadores).Rows(0)(g_campo_contador_num)) AndAlso ds.Tables(g_tbl_empresa).Rows(0)(g_campo_empresa).ToString.Length > 0 Then
                    empresa = ds.Tables(g_tbl_empresa).Rows(0)(g_campo_empresa).ToString.Trim
                End If
                ' Same pattern for the email. The value is stored trimmed only when it is present
                ' and has length greater than zero.
                If ds.Tables(g_tbl_empresa_email_contador).Rows(0)(g_campo_empresa_email) IsNot DBNull.Value AndAlso Not IsNothing(ds.Tables(g_tbl_Contadores).Rows(0)(g_Valor_Fecha)) AndAlso ds.Tables(g_tbl_empresa).Rows(0)(g_campo_valor_Texto).ToString.Length > 0 Then
                    p_email_empresa = ds.Tables(g_tbl_empresa).Rows(0)(g_campo_valor_Texto).ToString.Trim
                End If
            End If

            ' The mail form cannot work without a sender address. An empty or all-blank email
            ' shows the warning and returns before the dialog is created.
            If p_email_empresa.Trim.Length = 0 Then
                MessageBox.Show(msg_sin_email_configurado, g_Aviso_Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            Dim oFrmEnvioEmail As New frmEnvioMail
            oFrmEnvioEmail.g_listado = p_actor
            oFrmEnvioEmail.g_num_informe = g_num_Listado
            oFrmEnvioEmail.g_opcion = p_listado
            ' CInt requires a numeric id. "125" gives 125, while an empty or non-numeric id throws
            ' here and lands in the Catch, so the dialog is skipped.
            oFrmEnvioEmail.RecordId = CInt(p_id_presupuesto)
            oFrmEnvioEmail.g_empresa = empresa
            oFrmEnvioEmail.g_email_empresa = p_email_empresa
            ' Runs modally, so this method returns only after the mail form is closed.
            oFrmEnvioEmail.ShowDialog()

        Catch ex As Exception
            ' Each log line starts with tabs and the failing method's name, followed by the full
            ' exception text.
            escribirFicheroLog(vbTab & vbTab & ex.TargetSite.Name & vbTab & vbTab & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the simple budget straight to the provider. The steps run in order: warn if it was
    ''' mailed before, validate the provider data, build the attachment path and template, validate
    ''' the provider email, and confirm the recipient. After a successful send it writes a history
    ''' row and marks the budget as sent. Each check can end the method early, and nothing is
    ''' recorded unless envioMail returns True.
    ''' </summary>
    Private Sub mostrarListadoPresupuesto()
        Dim destinatario As String = String.Empty
        Try
            Dim contador As Integer = 0
            CurrentCommand = gg_cnLanneRix.CreateCommand()
            ' The id is appended directly to the command text, so it must hold the bare numeric
            ' id.
            CurrentCommand.CommandText = cmd_num_emails & p_id_presupuesto
            ' ExecuteScalar needs an open connection, unlike adapter Fill, so a closed connection
            ' is opened first and left open.
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' Counts earlier emails for this budget. For example, 2 means it was already sent
            ' twice, so the user is asked whether to resend; answering No ends the method.
            contador = CInt(CurrentCommand.ExecuteScalar)
            If contador > 0 Then
                If Msg(msg_presupuesto_enviado_con_anterioridad, g_Aviso_Text, botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.no Then Exit Sub
            End If
            ' The validation shows its own messages. A False result, which also covers a failed
            ' query, stops the send.
            If Not comprobar_datos_envio_presupuesto() Then Return
            fichero = IO.Path.Combine(gg_rutaTmpLanneRix, gg_fichero_adjunto)

            CurrentCommand = gg_cnLanneRix.CreateCommand()
            CurrentCommand.CommandText = cmd_existe_mensaje_email
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' The template comes back as an Object because the result may be Nothing when there is
            ' no row, or DBNull when the field is empty.
            Dim mensaje_email As Object = CurrentCommand.ExecuteScalar
            Dim mensajeTexto As String = ""
            Dim Asunto As String = ""
            ' Markers are replaced only in a non-empty template. Each Replace swaps one marker
            ' text for a constructor value, for example rec_num_pres for
            ' p_pedidos_fabrica_num_ped.
            If mensaje_email IsNot Nothing AndAlso Not (mensaje_email Is DBNull.Value) AndAlso mensaje_email.ToString.Trim.Length > 0 Then
                mensaje_email = CStr(mensaje_email).Replace(rec_empresa, p_empresa_nombre)
                mensaje_email = CStr(mensaje_email).Replace(rec_num_pres, p_pedidos_fabrica_num_ped)
                mensaje_email = CStr(mensaje_email).Replace(rec_empresa_comercial, p_empresa_email)
                mensaje_email = CStr(mensaje_email).Replace(rec_fabricante, p_fabricantes_nombre)
            End If
            ' The plain-text body is always the fixed request text followed by the company name,
            ' whatever the template holds.
            mensajeTexto = txt_solicitud_oferta & p_empresa_nombre
            ' The provider code, not an email address, is passed in as the lookup value. The check
            ' shows its own messages and returns False to stop here.
            If Not validar_datos_mail_prov(p_fabricantes_codigo) Then Return
            ' Text shown in the confirmation box: provider name, separator, then provider email.
            destinatario = p_fabricantes_nombre & g_separador_email & p_fabricantes_email
            ' The provider email also goes into the second argument of envioMail and into the
            ' history row.
            Asunto = p_fabricantes_email
            ' Only an explicit Yes continues. Any other answer ends the method without a message.
            If Msg(txt_enviar_email, g_email, botones.YesNo, iconos.Pregunta, tipoMsg.msgConCajaInfo, destinatario, 0, True) = Mensaje.respuesta.si Then
                ' Only a True result leads to the bookkeeping below. False shows the retry message
                ' and changes nothing in the database.
                If envioMail(gg_servidorSMTP, Asunto, gg_cuenta_correo, mensajeTexto, CStr(mensaje_email), fichero, p_empresa_email, gg_usuario_servidorCorreo, gg_clave_servidorCorreo, True) Then
                    ' The connection is checked again so that the following commands run on an
                    ' open connection.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    CurrentCommand = gg_cnLanneRix.CreateCommand()
                    CurrentCommand.CommandText = cmd_codigo_pedido & p_id_presupuesto
                    ' The order code is fetched first because it is one of the values of the
                    ' history insert.
                    Dim codigo_pedido As String = CStr(CurrentCommand.ExecuteScalar)
                    ' The insert is built as text by joining the id, today's short date (its
                    ' format follows the current culture), Asunto and the order code with the
                    ' separator constants, then closing with the last-field constant.
                    CurrentCommand.CommandText = g_cmd_insert_historico_email & p_id_presupuesto & g_campo_separador & Now.ToShortDateString() & g_campo_separador & Asunto & g_campo_separador & codigo_pedido & g_campo_separador_ult_campo
                    CurrentCommand.ExecuteNonQuery()
                    CurrentCommand = gg_cnLanneRix.CreateCommand()
                    ' Marks the budget as sent. A later attempt to send it then finds the earlier
                    ' email count and asks before resending.
                    CurrentCommand.CommandText = cmd_marcar_presupuesto_enviado & p_id_presupuesto
                    CurrentCommand.ExecuteNonQuery()
                    Msg(txt_email_enviado_ok & p_fabricantes_nombre & y_Punto, txt_email_enviado_ok, botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "", 0, True)
                Else
                    Msg(txt_email_enviado_ok_error & p_fabricantes_nombre & y_solicitalo_de_nuevo, txt_enviar_email_error, botones.OKOnly, iconos.Alerta, tipoMsg.msgGeneral, "", 0, True)
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(vbTab & ex.TargetSite.Name & vbTab & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks that the provider has usable contact data. Each missing or blank field appends a
    ''' message to err and raises total_incorrectos. The count then decides between a one-line
    ''' message and a box listing every reason. Returns True only when err ends up blank.
    ''' </summary>
    Private Function comprobar_datos_envio_presupuesto() As Boolean
        Dim err As String = String.Empty
        Dim total_incorrectos As Integer = 0
        Try
            Dim ds As New DataSet
            gg_ad = New OleDbDataAdapter(g_cmd_prov_comprobacion, gg_cnLanneRix)
            gg_ad.Fill(ds, g_fabricantes_comprobacion)
            ' With no provider row the count jumps by 4, so the multi-reason box is always chosen
            ' even though err holds a single message.
            If ds.Tables(g_fabricantes).Rows.Count = 0 Then
                err = msg_contacto_inexistente
                total_incorrectos = total_incorrectos + 4
            Else
                ' Each of the three checks follows the same rule: DBNull adds the "inexistente"
                ' message, and a present but blank value adds the "incorrecto" one. Either case
                ' adds 1. The first check assigns err while the later ones append; both have the
                ' same effect because err is still empty here.
                If ds.Tables(g_direcciones).Rows(0)(g_campo_empresa_email_p) IsNot DBNull.Value Then
                    If ds.Tables(g_contador).Rows(0)(g_campo_empresa).ToString.Trim.Length = 0 Then
                        err = msg_email_incorrecto
                        total_incorrectos = total_incorrectos + 1
                    End If
                Else
                    err = msg_email_inexistente
                    total_incorrectos = total_incorrectos + 1
                End If

                If ds.Tables(g_empresa_email).Rows(0)(g_campo_tel_fax_mail_p) IsNot DBNull.Value Then
                    If ds.Tables(g_fabricantes).Rows(0)(g_campo_fax_p).ToString.Trim.Length = 0 Then
                        err &= msg_telefono_incorrecto
                        total_incorrectos = total_incorrectos + 1
                    End If
                Else
                    err &= msg_telefono_inexistente
                    total_incorrectos = total_incorrectos + 1
                End If
                If ds.Tables(g_contador).Rows(0)(g_campo_condiciones_p) IsNot DBNull.Value Then
                    If ds.Tables(g_direcciones).Rows(0)(g_campo_NIF_p).ToString.Trim.Length = 0 Then
                        err &= msg_pers_contacto_incorrecto
                        total_incorrectos = total_incorrectos + 1
                    End If
                Else
                    err &= msg_pers_contacto_inexistente
                    total_incorrectos = total_incorrectos + 1
                End If
            End If

            ' Worked case: if only the phone is missing, the total is 1, and the message is built
            ' from err with msg_prov_incorrecto removed, wrapped in msg_el_prov and
            ' msg_seleccionar_otro_prov. With two failures, the info box shows err in full.
            If err.Trim.Length > 0 Then
                If total_incorrectos = 1 Then
                    Msg(msg_el_prov & err.Replace(msg_prov_incorrecto, "") & msg_seleccionar_otro_prov, msg_prov_incorrecto, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
                Else
                    Msg(msg_prov_incorrecto_con_varios_motivos_error, txt_enviar_email_error, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgConCajaInfo, err, 0, True)
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
            escribirFicheroLog(vbTab & ex.TargetSite.Name & vbTab & ex.ToString)
            ' A failed query counts as invalid, so the caller aborts instead of sending.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Validates the provider's email record. The lookup value is inserted between g_cmd_prov_base
    ''' and g_campo_where_arrob2. When no row is found the count is set to 1 rather than
    ''' incremented, so that case always takes the single-message branch.
    ''' </summary>
    Private Function validar_datos_mail_prov(ByVal p_email As String) As Boolean
        Dim err As String = String.Empty
        Dim total_incorrectos As Integer = 0
        Try
            Dim ds As New DataSet
            gg_ad = New OleDbDataAdapter(g_cmd_prov_base & p_email & g_campo_where_arrob2, gg_cnLanneRix)
            gg_ad.Fill(ds, g_empresa_email_comprobacion)
            If ds.Tables(g_empresa_email).Rows.Count = 0 Then
                err &= msg_correo_inexistente
                total_incorrectos = 1
            Else
                If ds.Tables(g_empresa_email).Rows(0)(g_campo_tel_fax_mail_p) IsNot DBNull.Value Then
                    If ds.Tables(g_fabricantes).Rows(0)(g_campo_fax_p).ToString.Trim.Length = 0 Then
                        err &= msg_correo_incorrecto
                        total_incorrectos = total_incorrectos + 1
                    End If
                Else
                    err &= msg_correo_inexistente
                    total_incorrectos = total_incorrectos + 1
                End If
            End If

            ' Same choice as in the earlier check, but with different captions. A count of 1
            ' strips msg_prov_correo_incorrecto from err, and a higher count lists err in the info
            ' box.
            If err.Trim.Length > 0 Then
                If total_incorrectos = 1 Then
                    Msg(msg_el_prov & err.Replace(msg_prov_correo_incorrecto, "") & msg_seleccionar_otro_prov, g_empresas_single, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
                Else
                    Msg(msg_prov_incorrecto_con_varios_motivos_error, g_id_empresas, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgConCajaInfo, err, 0, True)
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
            escribirFicheroLog(vbTab & ex.TargetSite.Name & vbTab & ex.ToString)
            ' An exception counts as a failed check, so the send does not go ahead.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Exports the current report to PDF. Filter and DefaultExt are set on every click because the
    ''' same dialog is shared with the Word export. A blank file name returns. If g_tipo_Listado
    ''' matches no branch, nothing is written. A missing report object throws, and the error is
    ''' logged and shown to the user.
    ''' </summary>
    Private Sub btnExportarPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportPdfButton.Click
        Dim archivo As String = ""
        Try
            FileSaveDialog.Filter = g_pdf_file
            FileSaveDialog.DefaultExt = g_str_pdf
            If FileSaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                archivo = FileSaveDialog.FileName
                If archivo.Trim.Length = 0 Then Return
                ' The branches mirror the report kinds. The order kind appears here even though
                ' the email button has no case for it.
                If g_tipo_Listado = g_Listado_presupuesto Then
                    g_listadoPresupuesto.ExportToDisk(ExportFormatType.PortableDocFormat, archivo)
                ElseIf g_tipo_Listado = g_Listado_presupuestoSimple Then
                    g_listadoPresupuestoSimple.ExportToDisk(ExportFormatType.PortableDocFormat, archivo)
                ElseIf g_tipo_Listado = g_Listado_pedido_cab Then
                    g_listadoPedido.ExportToDisk(ExportFormatType.PortableDocFormat, archivo)
                ElseIf g_tipo_Listado = g_Listado_oferta_aceptada Then
                    g_listadoOfertaAceptada.ExportToDisk(ExportFormatType.PortableDocFormat, archivo)
                ElseIf g_tipo_Listado = g_Listado_nota_entrega_sc Then
                    g_listadoNotasEntrega.ExportToDisk(ExportFormatType.PortableDocFormat, archivo)
                ElseIf g_tipo_Listado = g_Listado_entrega_a_cuenta Then
                    g_listadoEntregaCuenta.ExportToDisk(ExportFormatType.PortableDocFormat, archivo)
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(vbTab & ex.TargetSite.Name & vbTab & ex.ToString)
            MessageBox.Show(ex.Message, g_Aviso_Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Exports to Word format. The dialog filter and default extension come from g_excel_filter and
    ''' g_pedidos_abrev, but the file is always written as WordForWindows, whatever extension the
    ''' user picks.
    ''' </summary>
    Private Sub btnExportarDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDocButton.Click
        Dim archivo As String = ""
        Try
            FileSaveDialog.Filter = g_excel_filter
            FileSaveDialog.DefaultExt = g_pedidos_abrev
            If FileSaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                archivo = FileSaveDialog.FileName
                If archivo.Trim.Length = 0 Then Return
                If g_tipo_Listado = g_Listado_presupuesto Then
                    g_listadoPresupuesto.ExportToDisk(ExportFormatType.WordForWindows, archivo)
                ElseIf g_tipo_Listado = g_Listado_presupuestoSimple Then
                    g_listadoPresupuestoSimple.ExportToDisk(ExportFormatType.WordForWindows, archivo)
                ElseIf g_tipo_Listado = g_Listado_pedido_cab Then
                    g_listadoPedido.ExportToDisk(ExportFormatType.WordForWindows, archivo)
                ElseIf g_tipo_Listado = g_Listado_oferta_aceptada Then
                    g_listadoOfertaAceptada.ExportToDisk(ExportFormatType.WordForWindows, archivo)
                ElseIf g_tipo_Listado = g_Listado_nota_entrega_sc Then
                    g_listadoNotasEntrega.ExportToDisk(ExportFormatType.WordForWindows, archivo)
                ElseIf g_tipo_Listado = g_Listado_entrega_a_cuenta Then
                    g_listadoEntregaCuenta.ExportToDisk(ExportFormatType.WordForWindows, archivo)
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(vbTab & ex.TargetSite.Name & vbTab & ex.ToString)
            MessageBox.Show(ex.Message, g_Aviso_Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Builds and shows the simple budget report. It loads the budget list and saves its plan
    ''' image, then flattens the detail and element rows into one table sorted by line number. Next
    ''' it adds the company, order, logo, supply-time and photo tables, sets the report parameters
    ''' and shows the report. Only after that does it record the kind, number and report object for
    ''' the email and export buttons, and mark the budget in four update commands.
    ''' </summary>
    Public Sub mostrarListadoSimple()
        Dim sufijo_desc As String = ""
        Dim sufijo_subtotal As String = ""
        Dim linea_cab As String = ""
        Dim str_titulo As String = ""
        Dim str_presupuesto As String = ""
        Try
            Dim oListado As New listadoPresupuestoSimple
            Dim subreport As ReportDocument = oListado.OpenSubreport(subinforme_rpt)
            Dim dsSubInforme_tmp As DataSet = New DataSet()
            gg_ad = New OleDbDataAdapter(cmd_lista_pres & p_id_presupuesto, gg_cnLanneRix)
            gg_ad.Fill(dsSubInforme_tmp, g_tbl_lista_pres)

            ' With no budget rows the method exits before touching the viewer, so g_tipo_Listado
            ' keeps its previous value.
            If dsSubInforme_tmp.Tables(g_Vista_Presupuesto).Rows.Count = 0 Then
                Exit Sub
            Else
                'comentario cuando no se quiera tratar la imagen del plano
                Using grPlanos As System.Drawing.Graphics = Me.CreateGraphics()
                    ' The first row's temporary-file field, the id and a Graphics of this form go
                    ' to guardarPlanos. Using disposes the Graphics once the call returns.
                    guardarPlanos(dsSubInforme_tmp.Tables(g_TablaDatosAdjunto)(0)(g_Fichero_Tmp), p_id_presupuesto, grPlanos)
                End Using
            End If

            Dim ds As DataSet = New DataSet
            gg_ad = New OleDbDataAdapter(g_cmd_fabribase & p_id_presupuesto & g_cmd_presfabri_where, gg_cnLanneRix)
            gg_ad.Fill(ds, cmd_pres_fabric_ref_tbl)
            ' An Int32 column is added to the detail list table before any row is copied, so the
            ' line-number sort used later has a column to read.
            ds.Tables(g_detallePresLista).Columns.Add(New DataColumn(g_CampoNumLinTemp, System.Type.GetType("System.Int32")))

            ' Target table for the flattened rows. ImportRow copies values by matching column
            ' names, so only source columns whose names match these 33 columns carry data across.
            Dim dtPresSimple As System.Data.DataTable = New System.Data.DataTable(g_tbl_pres_simple)
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_01, System.Type.GetType(g_tipo_col_a)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_02, System.Type.GetType(g_tipo_col_b)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_03, System.Type.GetType(g_tipo_col_c)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_04, System.Type.GetType("System.Int32")))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_05, System.Type.GetType(g_tipo_col_d)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_06, System.Type.GetType(g_tipo_col_e)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_07, System.Type.GetType(g_tipo_col_b)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_08, System.Type.GetType(g_tipo_col_c)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_09, System.Type.GetType("System.Int32")))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_10, System.Type.GetType(g_tipo_col_d)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_11, System.Type.GetType(g_tipo_col_e)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_12, System.Type.GetType(g_tipo_col_b)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_13, System.Type.GetType(g_tipo_col_c)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_14, System.Type.GetType("System.Int32")))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_15, System.Type.GetType(g_tipo_col_f)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_16, System.Type.GetType(g_tipo_col_a)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_17, System.Type.GetType(g_tipo_col_g)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_18, System.Type.GetType(g_tipo_col_h)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_19, System.Type.GetType(g_tipo_col_i)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_20, System.Type.GetType(g_tipo_col_f)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_21, System.Type.GetType(g_tipo_col_e)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_22, System.Type.GetType(g_tipo_col_g)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_23, System.Type.GetType(g_tipo_col_j)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_24, System.Type.GetType("System.Int32")))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_25, System.Type.GetType(g_tipo_col_d)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_26, System.Type.GetType(g_tipo_col_e)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_27, System.Type.GetType(g_tipo_col_b)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_28, System.Type.GetType(g_tipo_col_c)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_29, System.Type.GetType("System.Int32")))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_30, GetType(Byte())))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_31, System.Type.GetType(g_tipo_col_e)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_32, System.Type.GetType(g_tipo_col_b)))
            dtPresSimple.Columns.Add(New DataColumn(g_col_ps_33, System.Type.GetType(g_tipo_col_h)))

            ' First pass: the visible and hidden detail rows are copied across.
            Dim tablasRows As Data.DataRow() = ds.Tables(cmd_tbl_pf_detalle).Select(g_Where_Visibleyoculto)
            Dim prefijoNumPres As String = ""
            Dim ref_tablafabri As String = txt_referencia_alt_fabri
            For Each custRow As DataRow In tablasRows
                linea_cab = ""
                str_titulo = ""
                str_presupuesto = ""
                ' Read through CallByName, which is late-bound, so the nested discount property is
                ' resolved only at run time. The row is adjusted only when the discount is
                ' present, that property exceeds 1, and the row type is txt_tipo_linea.
                If custRow(g_tbl_pf_detalle_dto) IsNot DBNull.Value AndAlso CallByName(CallByName(custRow(g_tbl_pf_detalle_dto), g_prop_dto_a, CallType.Get), g_prop_dto_b, CallType.Get) > 1 AndAlso custRow(g_tbl_pf_detalle_tipo) = txt_tipo_linea Then
                    ' A subtotal text row takes its description from the br column with the total
                    ' text removed. A row whose ServirNum equals gg_refLineaTexto after trimming
                    ' and upper-casing gets br cleared instead.
                    If CStr(custRow(g_tbl_pf_detalle_desc)).StartsWith(gg_refLineaTexto & txt_subtotal & g_only_white_spaces) Then
                        custRow(g_tbl_pf_detalle_desc) = CStr(custRow(g_tbl_pf_detalle_br)).Replace(gg_refLineaTexto & txt_Total_Suma_total_de_partida, "")
                    ElseIf CStr(custRow(g_tbl_pf_detalle_ServirNum)).ToUpper.Trim = gg_refLineaTexto Then
                        custRow(g_tbl_pf_detalle_br) = ""
                    End If
                End If
                ' The three parts are reset to empty at the top of every pass, so the value
                ' written to desc_partvis here is an empty string.
                prefijoNumPres = prefijoNumPres & str_titulo & str_presupuesto & linea_cab
                custRow(g_tbl_pf_detalle_desc_partvis) = prefijoNumPres.Trim
                dtPresSimple.ImportRow(custRow)
                prefijoNumPres = ""
            Next

            ' Second pass: element rows are added after the first-pass rows. Their final order
            ' comes from the sort on the line-number column further down.
            Dim elementosRows As Data.DataRow() = ds.Tables(cmd_tbl_pf_detalle).Select(g_Where_Elementos)
            For Each elemRow As DataRow In elementosRows
                elemRow(g_tbl_pf_elem_ref) = ""
                Dim desc_elemento As String = CStr(elemRow(g_tbl_pf_elem_desc))
                elemRow(g_tbl_pf_elem_desc_partida) = desc_elemento.Trim
                sufijo_desc = ""
                ' When the measurements field is non-empty the suffix is reset to empty, so the
                ' text appended to the description is empty in every case; the color suffix below
                ' follows the same pattern.
                If elemRow(g_tbl_pf_elem_medidas) IsNot DBNull.Value Then
                    sufijo_desc = elemRow(g_tbl_pf_elem_medidas).ToString.ToLower.Trim
                    If sufijo_desc.Length > 0 Then
                        sufijo_desc = ""
                    End If
                End If
                elemRow(g_tbl_pf_elem_desc) &= sufijo_desc
                sufijo_subtotal = ""
                If elemRow(g_tbl_pf_elem_color) IsNot DBNull.Value Then
                    sufijo_subtotal = elemRow(g_tbl_pf_elem_color).ToString.ToLower.Trim
                    If sufijo_subtotal.Length > 0 Then
                        sufijo_subtotal = ""
                    End If
                End If
                elemRow(g_tbl_pf_lista_subtotal) &= sufijo_subtotal
                prefijoNumPres = ""
                ' Picks the detail lines that belong to this element, using the filter built from
                ' txt_id_elementop_ and the element id.
                Dim lineasRows As Data.DataRow() = ds.Tables(g_detallePresLista).Select(txt_id_elementop_ & elemRow(g_tbl_pf_id))
                For Each row As DataRow In lineasRows
                    Dim cod_elem As String = ""
                    Dim descrip As String = ""
                    Dim neto As String = ""
                    Dim fecha As String = ""
                    Dim cod_prov As String = ""
                    Dim dto As String = ""
                    ' Worked case: "PUERTA CORREDERA" becomes "Puerta corredera" plus a tab. The
                    ' first character is upper-cased and the rest lower-cased. Descriptions of one
                    ' character or fewer are skipped, which keeps descrip(0) and Substring(1) in
                    ' range.
                    If row(g_tbl_pf_lista_subtotal) IsNot DBNull.Value AndAlso row(g_tbl_pf_lista_desc).ToString.Trim.Length > 1 Then
                        descrip = row(g_tbl_pf_lista_desc).ToString.Trim()
                        descrip = CStr(descrip(0)).ToUpper & descrip.Substring(1).ToLower.Trim & vbTab
                    End If
                    If row(g_tbl_pf_lista_uds_prov) IsNot DBNull.Value Then
                        cod_prov = row(g_tbl_pf_lista_uds_prov).ToString.Trim & txt_sufijo_uds
                    End If
                    ' cod_elem, fecha, neto and dto stay empty in this loop. Both branches
                    ' therefore append units, description and the reference text for each line.
                    If mostrar_cod_elem(CStr(row(cod_tbl_pf_lista_tipopresump))) Then
                        prefijoNumPres = prefijoNumPres & cod_prov & cod_elem & descrip & fecha & neto & dto & ref_tablafabri
                    Else
                        prefijoNumPres = prefijoNumPres & cod_prov & descrip & fecha & neto & dto & ref_tablafabri
                    End If
                Next
                ' All line texts of the element are joined onto the element row before it is
                ' copied into the flat table.
                elemRow(g_tbl_pf_detalle_desc_partvis) = prefijoNumPres
                dtPresSimple.ImportRow(elemRow)
                prefijoNumPres = ""
            Next

            ' Clone copies only the schema. Select with an empty filter and a sort field returns
            ' every row ordered by txt_CampoNumLinTemp, and importing them in that order gives the
            ' report a table sorted by line.
            Dim dtCorregido As System.Data.DataTable = dtPresSimple.Clone
            Dim myRow As DataRow()
            myRow = dtPresSimple.Select("", txt_CampoNumLinTemp)
            For Each otherRow As DataRow In myRow
                dtCorregido.ImportRow(otherRow)
            Next
            dsSubInforme_tmp.Tables.Add(dtCorregido)
            ' Each further query fills its own table in the same dataset, under the name the
            ' report reads.
            gg_ad = New OleDbDataAdapter(cmd_datossubreport, gg_cnLanneRix)
            gg_ad.Fill(dsSubInforme_tmp, cmd_empresa_ref_tabla2)
            gg_ad = New OleDbDataAdapter(gg_cmd_datoemprolistados, gg_cnLanneRix)
            gg_ad.Fill(dsSubInforme_tmp, g_TablaDatosEmpresa)
            gg_ad = New OleDbDataAdapter(g_cmd_losproductoselegidos, gg_cnLanneRix)
            gg_ad.Fill(dsSubInforme_tmp, g_PedidosProveedorLista)
            gg_ad = New OleDbDataAdapter(g_cmd_numerodepedidosporprov, gg_cnLanneRix)
            gg_ad.Fill(dsSubInforme_tmp, g_CabeceraPedidoLista)
            gg_ad = New OleDbDataAdapter(cmd_imagenempresa, gg_cnLanneRix)
            gg_ad.Fill(dsSubInforme_tmp, g_TablaLogoEmpresa)
            gg_ad = New OleDbDataAdapter(cmd_tiempo_suministro, gg_cnLanneRix)
            gg_ad.Fill(dsSubInforme_tmp, g_Tiempo_de_suministro)
            gg_ad = New System.Data.OleDb.OleDbDataAdapter(cmd_Fotosproductos & p_id_presupuesto & cmd_loFrotosdelproducto, gg_cnLanneRix)
            gg_ad.Fill(dsSubInforme_tmp, g_tablafotos)

            ' Each photo is passed through descomprimir, and the result replaces the image field
            ' only when it is not Nothing. A DBNull image makes the CType throw, which ends the
            ' whole method in the Catch.
            If (dsSubInforme_tmp.Tables.Contains(g_tablafotos)) Then
                Dim bytes() As Byte
                For Each fotoRow As System.Data.DataRow In dsSubInforme_tmp.Tables(g_tablafotos).Rows
                    bytes = descomprimir(CType(fotoRow(g_tablafotos_imagen), Byte()))
                    If bytes IsNot Nothing Then fotoRow.Item(cod_tbl_fotos_codElemp) = bytes
                Next
            End If
            ' Each ParameterField below gets a name and one discrete value and is added to the
            ' collection. The viewer receives the whole collection before the report is assigned.
            Me.Text = g_Presupuestos_num
            Dim parameterFields As New ParameterFields()
            Dim parameterField_AceptarPresupuesto As New ParameterField
            Dim pdvAceptarPresupuesto As New ParameterDiscreteValue()
            Dim parameterField_AceptarPresupuesto2 As New ParameterField
            Dim pdvAceptarPresupuesto2 As New ParameterDiscreteValue()
            Dim parameterField_Enviado As New ParameterField
            Dim pdvEnviado As New ParameterDiscreteValue()
            Dim parameterField_Aceptado As ParameterField = New ParameterField()
            Dim pdvAceptado As New ParameterDiscreteValue()
            Dim parameterField_MostrarTiempoSuministro As New ParameterField
            Dim pdvMostrarTiempoSuministro As New ParameterDiscreteValue()
            Dim parameterField_MasProveedores As New ParameterField
            Dim pdvMasProveedores As New ParameterDiscreteValue()
            Dim parameterFieldSoloEnteros As New ParameterField
            Dim pdvSoloEnteros As New ParameterDiscreteValue()
            Dim parameterFieldDecimalesEnPrecios As New ParameterField
            Dim decimalesEnPrecios As New ParameterDiscreteValue()
            parameterField_AceptarPresupuesto.ParameterFieldName = parameterField_AceptarPresupuesto_txt
            pdvAceptarPresupuesto.Value = True
            parameterField_AceptarPresupuesto.CurrentValues.Add(pdvAceptarPresupuesto)
            parameterFields.Add(parameterField_AceptarPresupuesto)
            parameterField_AceptarPresupuesto2.ParameterFieldName = cmd_campoaepresup
            pdvAceptarPresupuesto2.Value = True
            parameterField_AceptarPresupuesto2.CurrentValues.Add(pdvAceptarPresupuesto2)
            parameterFields.Add(parameterField_AceptarPresupuesto2)
            parameterField_Enviado.ParameterFieldName = parameterField_Enviado_txt
            pdvEnviado.Value = False
            parameterField_Enviado.CurrentValues.Add(pdvEnviado)
            parameterFields.Add(parameterField_Enviado)
            parameterField_Aceptado.ParameterFieldName = cmd_cont_Aceptado
            pdvAceptado.Value = False
            parameterField_Aceptado.CurrentValues.Add(pdvAceptado)
            parameterFields.Add(parameterField_Aceptado)
            ' Supply time is shown unless its table came back empty.
            Dim MostrarTiempoSuministro As Boolean = False
            MostrarTiempoSuministro = True
            If dsSubInforme_tmp.Tables(g_Tiempo_de_suministro).Rows.Count = 0 Then
                MostrarTiempoSuministro = False
            End If
            parameterField_MostrarTiempoSuministro.ParameterFieldName = parameterField_MostrarTiempoSuministro_txt
            pdvMostrarTiempoSuministro.Value = MostrarTiempoSuministro
            parameterField_MostrarTiempoSuministro.CurrentValues.Add(pdvMostrarTiempoSuministro)
            parameterFields.Add(parameterField_MostrarTiempoSuministro)
            ' Provider details are shown only when there are order header rows and the company
            ' flag field is neither DBNull nor Nothing. The value is passed as the text "True" or
            ' "False". Reading the company row throws if that table is empty, but only when header
            ' rows exist.
            Dim MasProveedores As Boolean = True
            If dsSubInforme_tmp.Tables(g_CabeceraPedidoLista).Rows.Count = 0 Then
                MasProveedores = False
            ElseIf dsSubInforme_tmp.Tables(g_TablaDatosEmpresa).Rows(0)(g_MostrarEmailsCampoCorreo) Is DBNull.Value Then
                MasProveedores = False
            ElseIf dsSubInforme_tmp.Tables(g_TablaDatosEmpresa).Rows(0)(g_MostrarEmailsCampoCorreo) Is Nothing Then
                MasProveedores = False
            End If
            parameterField_MasProveedores.ParameterFieldName = parameterField_MasProveedores_txt
            pdvMasProveedores.Value = CStr(MasProveedores)
            parameterField_MasProveedores.CurrentValues.Add(pdvMasProveedores)
            parameterFields.Add(parameterField_MasProveedores)
            parameterFieldSoloEnteros.ParameterFieldName = parameterField_SoloEnteros_txt
            pdvSoloEnteros.Value = gg_soloEnteros
            parameterFieldSoloEnteros.CurrentValues.Add(pdvSoloEnteros)
            parameterFields.Add(parameterFieldSoloEnteros)
            parameterFieldDecimalesEnPrecios.ParameterFieldName = parameterField_DecimalesEnPrecios_txt
            decimalesEnPrecios.Value = True
            parameterFieldDecimalesEnPrecios.CurrentValues.Add(decimalesEnPrecios)
            parameterFields.Add(parameterFieldDecimalesEnPrecios)
            ' The report gets the whole dataset, so every table name filled above must match a
            ' table in the report.
            oListado.SetDataSource(dsSubInforme_tmp)
            ReportViewer.ParameterFieldInfo = parameterFields
            ReportViewer.ReportSource = oListado
            ReportViewer.EnableToolTips = False
            liberaMemoria()
            ' Translates the text objects of the report that has just become the viewer's source.
            mostrarListadoPresupuesto(Me, cmd_listado_presupuesto_Simple)
            ' Recorded only after the report is shown, so an earlier failure leaves the email and
            ' export buttons pointing at the previous report.
            g_tipo_Listado = g_Listado_presupuestoSimple
            ' Reads the first row of the provider budget table. If that table is empty this throws
            ' into the Catch, and g_listadoPresupuestoSimple is not set even though the viewer
            ' already shows the report.
            g_num_Listado = dsSubInforme_tmp.Tables(g_datos_presupuesto_fabricante).Rows(0)(cmd_codigo).ToString()
            g_listadoPresupuestoSimple = oListado
            liberaMemoria()
            ' The four updates run with no State check, so they rely on gg_cnLanneRix already
            ' being open; a closed connection makes the first ExecuteNonQuery throw into the
            ' Catch.
            CurrentCommand = New OleDbCommand(cmd_marcar_presupuesto_pdf_enviado & p_id_presupuesto, gg_cnLanneRix)
            CurrentCommand.ExecuteNonQuery()
            CurrentCommand = New OleDbCommand(cmd_marcar_presupuesto_doc_enviado & p_id_presupuesto, gg_cnLanneRix)
            CurrentCommand.ExecuteNonQuery()
            CurrentCommand = New OleDbCommand(cmd_Marcar_doc_pres_excel_env & p_id_presupuesto, gg_cnLanneRix)
            CurrentCommand.ExecuteNonQuery()
            CurrentCommand = New OleDbCommand(cmd_Marcar_pres_prov_vacio & p_id_presupuesto, gg_cnLanneRix)
            CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog(vbTab & ex.TargetSite.Name & vbTab & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Translates every text object of the report in the viewer. texto selects which report type
    ''' ReportSource is cast to. Visual Basic identifiers ignore case, so g_listado_presupuesto is
    ''' the same constant as g_Listado_presupuesto. A value matching neither case, or an empty
    ''' viewer, leaves the report untouched.
    ''' </summary>
    Private Sub mostrarListadoPresupuesto(ByVal frm As frmImprimir, ByVal texto As String)
        Try
            Select Case texto
                Case g_listado_presupuesto
                    If Not (frm.ReportViewer.ReportSource Is Nothing) Then
                        ' The implicit cast throws if the viewer holds a different report type,
                        ' and the error is only logged.
                        Dim report As listadoPresupuesto = frm.ReportViewer.ReportSource
                        Dim myText As CrystalDecisions.CrystalReports.Engine.TextObject
                        ' Only objects of kind TextObject are cast and translated. Fields, lines
                        ' and pictures are skipped.
                        For i As Integer = 0 To report.ReportDefinition.ReportObjects.Count - 1
                            If report.ReportDefinition.ReportObjects.Item(i).Kind = CrystalDecisions.Shared.ReportObjectKind.TextObject Then
                                ' We next set an object to the report object collection.	
                                myText = report.ReportDefinition.ReportObjects.Item(i)
                                myText.Text = traducir(myText.Text)
                            End If
                        Next i
                        Exit Sub
                    End If
                Case g_listado_presupuestoSimple
                    If Not (frm.ReportViewer.ReportSource Is Nothing) Then
                        Dim report As listadoPresupuestoSimple = frm.ReportViewer.ReportSource
                        Dim myText As CrystalDecisions.CrystalReports.Engine.TextObject
                        For i As Integer = 0 To report.ReportDefinition.ReportObjects.Count - 1
                            If report.ReportDefinition.ReportObjects.Item(i).Kind = CrystalDecisions.Shared.ReportObjectKind.TextObject Then
                                ' We next set an object to the report object collection.	
                                myText = report.ReportDefinition.ReportObjects.Item(i)
                                myText.Text = traducir(myText.Text)
                            End If
                        Next i
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception
            escribirFicheroLog(vbTab & vbTab & ex.TargetSite.Name & vbTab & vbTab & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as the Win32 COPYDATASTRUCT: dwData is a caller-defined value, cbData the size
    ''' in bytes of the buffer that lpData points to.
    ''' </summary>
    Private Structure CopyDataPayload
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

End Class
End Namespace
