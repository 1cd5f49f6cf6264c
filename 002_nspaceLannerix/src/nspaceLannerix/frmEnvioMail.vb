Imports System.Data.OleDb
Imports DataLayer.DL_General
Imports System.IO
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine

Namespace nspaceLannerix
''' <summary>
''' This form exports the report passed in g_listado to a temporary PDF, pre-fills the mail, and
''' logs each successful send per document and type.
''' </summary>
Public Class frmEnvioMail

    ' Variables que recibe el formulario 
    Public g_opcion As String ' Variable que indica que tipo de documento es: 
    ' Oferta aceptada, 
    ' Presupuesto 
    ' Nota de entrega
    ' Cuenta de gastos 
    ' u otro que se puede ir añadiendo poco a poco.

    Public RecordId As Integer ' id del documento al que se hace referencia

    ''' <summary>
    ''' This is untyped, and it must be set to the report object before the form loads, because Load
    ''' exports it.
    ''' </summary>
    Public g_listado    ' puntero a la clase del listado con todas sus propiedades

    ''' <summary>
    ''' This must be set before the form is shown, because Load inserts it into the subject and
    ''' message.
    ''' </summary>
    Public g_num_informe As String ' numero de informe asociado al documento que se va a enviar

    Dim g_archivo_a_enviar As String = "" ' variable en la que se almacena la ruta + nombre_archivo del archivo que se va a enviar

    Public g_empresa As String = "" ' cargar el nombre de la empresa de la que se va a mandar el correo/carta etc

    Public g_email_empresa As String = "" ' cargar el email de la empresa de la que se va a mandar el correo

    Private Sub frmEnvioMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim informePresupuesto As listadoPresupuesto
        Dim aleatorio As New Random()

        Dim strTitulo As String = "Correo electrónico"
        Dim strMensaje As String = strTitulo

        'asunto y mensaje de texto del email
        Dim strMensaje_texto As String = traducir("Email texto") & " Empresa" & traducir(", Pres.") & " "

        Try
            'revisión del idioma
            traducir(Me)
            'fin revisión del idioma

            HelpToolTip.SetToolTip(SendMailButton, traducir("Enviar email"))

            Dim da As OleDbDataAdapter
            Dim ds = New DataSet
            ' tipo_doc uses the same strings as g_opcion, because the click handler records sends
            ' with g_opcion.
            Dim comando As String = "SELECT email, id_contacto, nombre FROM registro_envios_email WHERE id_doc = " & RecordId & " AND tipo_doc = ?"

            da = New OleDbDataAdapter(comando, gg_cnLanneRix)
            da.SelectCommand.Parameters.AddWithValue("tipo_doc", g_opcion)
            da.Fill(ds, "email")

            'Cargar los contactos
            da = New OleDbDataAdapter("select nombre, cargo FROM contactos WHERE empresa = " & RecordId, gg_cnLanneRix)
            da.Fill(ds, "contactos")

            'para cada contacto de la empresa se debe agregar un nuevo item en el combobox
            For Each dr As DataRow In ds.Tables("contactos").Rows
                ShipmentsComboBox.Items.Add(dr.Item("nombre") & "-" _
                                    & dr.Item("cargo"))
            Next

            'Mostramos el panel de los historiales de los informes enviados por correo
            'si es que el informe ya ha sido enviado alguna vez.
            If ds.Tables("email").Rows.Count > 0 Then
                ShipmentHistoryPanel.Visible = True
            Else
                ShipmentHistoryPanel.Visible = False
            End If

            'Si solo hay un registro, el contacto principal por lo tanto no es null el campo rellenamos directamente
            'la caja de texto con el email de la empresa
            If ds.Tables("email").Rows.Count = 1 AndAlso ds.Tables("email").Rows(0)("email") IsNot DBNull.Value _
            AndAlso Not IsNothing(ds.Tables("email").Rows(0)("id_contacto")) Then

                If ds.Tables("email").Rows(0)("email").ToString.Length > 0 Then
                    ParaTextBox.Text = ds.Tables("email").Rows(0)("email").ToString.Trim
                End If
            End If

            'Guardamos en la ruta de ficheros temporales de Lannerix para que todos los usuarios que
            'usen esta aplicación temporalmente almacenada
            g_archivo_a_enviar = gg_rutaTmpLanneRix

            ' g_listado must hold the report class that matches g_opcion. Otherwise the cast
            ' throws and ends up in the Catch below.
            Select Case g_opcion
                Case "presupuestos"
                    '   mensaje
                    strMensaje = traducir("Enviar presupuesto por correo electrónico")
                    strTitulo = traducir("Presupuesto")
                    Me.Text = strMensaje

                    'Creamos el asunto y el mensaje
                    If strMensaje_texto IsNot DBNull.Value AndAlso strMensaje_texto.ToString.Trim.Length > 0 Then
                        ' Reemplazamos la palabra "Empresa" por el contenido de la variable g_empresa
                        strMensaje_texto = strMensaje_texto.Replace("Empresa", g_empresa)

                        ' Dentro de la palabra "Pres" estará reflejado el número de presupuesto
                        strMensaje_texto = strMensaje_texto.Replace("Pres.", traducir("Pres.") & " " & g_num_informe)
                    End If

                    ' The subject and the body start with the same text. The send handler reads
                    ' both boxes again, so the user's edits are what gets sent.
                    SubjectTextBox.Text = strMensaje_texto
                    MessageTextBox.Text = strMensaje_texto

                    '   generación de informe----------------------------------
                    informePresupuesto = g_listado

                    ' Creo un numero aleatorio para el presupuesto que se va a crear y poder enviarlo por email adjunto al mensaje
                    Dim str_presupuesto_random As String = "presupuesto" + aleatorio.Next(1, 1000).ToString + ".pdf"

                    'creo la ruta y el nombre del fichero
                    g_archivo_a_enviar = Path.Combine(g_archivo_a_enviar, str_presupuesto_random)

                    ' The export has to finish here, before the attach button or the send handler
                    ' read the file.
                    informePresupuesto.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, g_archivo_a_enviar)

                    '   botón
                    AttachButton.Text = "Presupuesto"
                    'FIN INFORME

                Case "oferta_aceptada"

                    'mensaje
                    strMensaje = traducir("Enviar oferta aceptada por correo electrónico")
                    strTitulo = traducir("Oferta aceptada")
                    Me.Text = strMensaje

                    'Creamos el asunto y el mensaje
                    If strMensaje_texto IsNot DBNull.Value AndAlso strMensaje_texto.ToString.Trim.Length > 0 Then
                        ' Reemplazamos la palabra "Empresa" por el contenido de la variable g_empresa
                        strMensaje_texto = strMensaje_texto.Replace("Empresa", g_empresa)

                        ' This changes the text only if the translated template contains "Total";
                        ' otherwise only the company name is filled in.
                        strMensaje_texto = strMensaje_texto.Replace("Total", traducir("Total") & " " & g_num_informe)
                    End If

                    SubjectTextBox.Text = strMensaje_texto
                    MessageTextBox.Text = strMensaje_texto

                    '   generación de informe----------------------------------
                    Dim informeOferta = CType(g_listado, listadoOfertaAceptada)

                    'creo la ruta y el nombre del fichero
                    Dim str_oferta_random As String = "Oferta aceptada" + aleatorio.Next(1, 1000).ToString + ".pdf"

                    g_archivo_a_enviar = Path.Combine(g_archivo_a_enviar, str_oferta_random)

                    informeOferta.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, g_archivo_a_enviar)

                    '   botón
                    AttachButton.Text = "Oferta"
                    'FIN INFORME

                Case "notas_entrega"

                    'mensaje
                    strMensaje = traducir("Enviar nota de entrega por correo electrónico")
                    strTitulo = traducir("Nota de entrega")
                    Me.Text = strMensaje

                    'Creamos el asunto y el mensaje
                    If strMensaje_texto IsNot DBNull.Value AndAlso strMensaje_texto.ToString.Trim.Length > 0 Then
                        ' Reemplazamos la palabra "Empresa" por el contenido de la variable g_empresa
                        strMensaje_texto = strMensaje_texto.Replace("Empresa", g_empresa)

                        ' This looks for "Total." with the dot, unlike the other cases.
                        strMensaje_texto = strMensaje_texto.Replace("Total.", traducir("Total") & " " & g_num_informe)
                    End If

                    SubjectTextBox.Text = strMensaje_texto
                    MessageTextBox.Text = strMensaje_texto

                    '   generación de informe----------------------------------
                    'creo la ruta y el nombre del fichero
                    Dim str_entrega_random As String = "NotaEntrega" + aleatorio.Next(1, 1000).ToString + ".pdf"

                    g_archivo_a_enviar = Path.Combine(g_archivo_a_enviar, str_entrega_random)

                    Dim informeNotaEntrega = CType(g_listado, listadoNotasEntrega)

                    informeNotaEntrega.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, g_archivo_a_enviar)

                    '   botón
                    AttachButton.Text = "Nota"
                    'FIN INFORME

                Case "entrega_cuenta"

                    ' mensaje
                    strMensaje = traducir("Enviar cuenta de gastos por correo electrónico")
                    strTitulo = traducir("Cuenta de gastos")
                    Me.Text = strMensaje

                    'Creamos el asunto y el mensaje
                    If strMensaje_texto IsNot DBNull.Value AndAlso strMensaje_texto.ToString.Trim.Length > 0 Then
                        ' Reemplazamos la palabra "Empresa" por el contenido de la variable g_empresa
                        strMensaje_texto = strMensaje_texto.Replace("Empresa", g_empresa)

                        ' The report number is not added for an expense account.
                        strMensaje_texto = strMensaje_texto.Replace("Total", traducir("Total"))
                    End If

                    SubjectTextBox.Text = strMensaje_texto
                    MessageTextBox.Text = strMensaje_texto

                    '   generación de informe----------------------------------
                    Dim str_cuenta_gastos_random As String = "Informe_gastos" + aleatorio.Next(1, 1000).ToString + ".pdf"

                    g_archivo_a_enviar = Path.Combine(g_archivo_a_enviar, str_cuenta_gastos_random)

                    Dim informeCuentaGastos = CType(g_listado, listadoEntregaCuenta)

                    informeCuentaGastos.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, g_archivo_a_enviar)

                    '   botón
                    AttachButton.Text = "cuenta_de_gastos"

            End Select
            'FIN INFORME
        Catch ex As Exception
            ' Any failure in the queries, the cast or the export is only logged. The form still
            ' opens with whatever was filled in before the error.
            escribirFicheroLog("Error al generar informe en " & ex.TargetSite.Name & " --> " & ex.ToString)
        End Try

    End Sub

    Private Sub btnEnviarMail_Click(sender As System.Object, e As System.EventArgs) Handles SendMailButton.Click
        ' These defaults stay in use when g_opcion matches none of the cases below.
        Dim strDoc As String = "Correo electrónico"
        Dim strAsunto As String = "Enviar nota de entrega por correo electrónico" 'asunto del email
        Dim strEmail As String 'email al que se transfiere el informe
        Dim strAsuntoEmail As String 'asunto escrito en el formulario
        Dim strMensaje As String 'Mensaje de texto del email

        Dim inError As Boolean = False

        Try
            'Determinamos el título y el tipo de documento en función de la opción
            Select Case g_opcion
                Case "presupuestos"
                    strAsunto = traducir("Enviar presupuesto por correo electrónico")
                    strDoc = traducir("Presupuesto")
                Case "notas_entrega"
                    strAsunto = traducir("Enviar nota de entrega por correo electrónico")
                    strDoc = traducir("Nota de entrega")
                Case "oferta_aceptada"
                    strAsunto = traducir("Enviar oferta aceptada por correo electrónico")
                    strDoc = traducir("Oferta aceptada")
                Case "entrega_cuenta"
                    strAsunto = traducir("Enviar cuenta de gastos por correo electrónico")
                    strDoc = traducir("Cuenta de gastos")
            End Select

            '1.- Comprobamos que el campo para asignar el destinatario no esté en blanco
            If (ParaTextBox.Text.Trim.Length = 0) Then
                InputErrorProvider.SetError(ParaTextBox, "Campo obligatorio")
                inError = True
            Else
                ' Clearing the error removes the mark left by an earlier empty attempt.
                InputErrorProvider.SetError(ParaTextBox, "")
            End If
            'Si hay error salimos
            If inError Then Exit Sub

            'nos quedamos con el correo electrónico
            strEmail = ParaTextBox.Text.Trim
            'el asunto
            strAsuntoEmail = SubjectTextBox.Text
            'mensaje del correo
            strMensaje = MessageTextBox.Text

            ' Nothing is sent or recorded unless the user answers yes.
            If Msg("¿Quiere enviar este " & strDoc & " al email " & strEmail, strAsunto, botones.YesNo, iconos.Pregunta) = Mensaje.respuesta.si Then
                'Enviamos el correo electrónico con el informe
                'Si el envío es correcto registramos que se envió por email en
                'la tabla correspondiente.
                If envioMail(gg_servidorSMTP, strEmail, gg_cuenta_correo_informes, strAsuntoEmail, strMensaje, g_archivo_a_enviar, g_email_empresa, gg_usuario_correo_informes, gg_clave_correo_informes) Then
                    CurrentCommand = gg_cnLanneRix.CreateCommand()
                    ' OLE DB parameters are positional, so the AddWithValue calls must stay in the
                    ' same order as the four "?" marks (id_doc, fecha, email, tipo_doc); the names
                    ' are not used for matching.
                    CurrentCommand.CommandText = "INSERT INTO registro_envios_email (id_doc, fecha, email, tipo_doc) VALUES (?, ?, ?, ?)"
                    CurrentCommand.Parameters.AddWithValue("id_doc", RecordId)
                    ' The date is stored as text in the short date format of the current culture.
                    CurrentCommand.Parameters.AddWithValue("fecha", Now.ToShortDateString)
                    CurrentCommand.Parameters.AddWithValue("email", strEmail)
                    CurrentCommand.Parameters.AddWithValue("tipo_doc", g_opcion)
                    ' ExecuteNonQuery needs an open connection, while the adapters in Load open
                    ' and close the connection themselves.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If
                    CurrentCommand.ExecuteNonQuery()

                    'borramos el archivo temporal en la ruta de Lannerix si es que existe
                    If File.Exists(g_archivo_a_enviar) Then
                        ' If the delete fails, for example while the PDF is still open in a
                        ' viewer, the error is swallowed so the success message is still shown.
                        Try
                            File.Delete(g_archivo_a_enviar)
                        Catch ex As Exception

                        End Try
                    End If

                    Msg("Correo electrónico enviado a " & strEmail & ".", strAsunto, botones.OKOnly, iconos.Informacion)
                Else
                    Msg("Problemas al enviar el correo a " & strEmail & ".", strAsunto, botones.OKOnly, iconos.Alerta)
                End If

            End If
        Catch ex As Exception
            escribirFicheroLog("Error al enviar email en la función " & ex.TargetSite.Name & " --> " & ex.ToString)
        End Try
    End Sub

    Private Sub btApdjunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttachButton.Click
        Try
            ' Comprobamos que la ruta que hay en la variable g_archivo_a_enviar esta poblada con un archivo y no 
            ' se ha borrado entre tanto hemos creado el report y finalmente lo abrimos
            If g_archivo_a_enviar.Trim.Length > 0 AndAlso File.Exists(g_archivo_a_enviar) Then
                ' The PDF opens in whatever program Windows associates with its extension.
                Process.Start(g_archivo_a_enviar)
            End If
        Catch ex As Exception
            escribirFicheroLog("Error al lanzar visor de Adobe " & ex.TargetSite.Name & " --> " & ex.ToString)
        End Try
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef m As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Con la tecla Escape se cierra el formulario
        Select Case keyData
            Case Keys.Escape
                Me.Close()
        End Select
        ' Returning False lets every key, Escape included, continue through normal processing.
        Return False
    End Function
End Class
End Namespace
