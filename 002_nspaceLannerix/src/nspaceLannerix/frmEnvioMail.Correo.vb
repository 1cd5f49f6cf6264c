Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports Microsoft.Win32

Namespace nspaceLannerix
''' <summary>
''' Sending a document by e-mail, as the e-mail window and the report viewer call it, and the mail
''' settings it uses: HKLM\Software\LorraTro\LanneRix\Correo, beside the program's other settings.
''' </summary>
Friend Module Correo

    ''' <summary>
    ''' Reads the mail settings into the program's store. servidorSMTP is "host" or "host:port".
    ''' </summary>
    Friend Sub cargarDatosCorreo()
        Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\LorraTro\LanneRix\Correo")
            If regKey Is Nothing Then Return
            gg_servidorSMTP = regKey.GetValue("servidorSMTP", "")
            gg_cuenta_correo = regKey.GetValue("cuenta_correo", "")
            gg_usuario_servidorCorreo = regKey.GetValue("usuario", "")
            gg_clave_servidorCorreo = regKey.GetValue("clave", "")
            gg_cuenta_correo_informes = regKey.GetValue("cuenta_correo_informes", "")
            gg_usuario_correo_informes = regKey.GetValue("usuario_informes", "")
            gg_clave_correo_informes = regKey.GetValue("clave_informes", "")
        End Using
    End Sub

    ''' <summary>
    ''' Sends p_asunto/p_mensaje from p_de to p_para through p_servidor, with p_adjunto attached when
    ''' the file exists. True when the server took the message; a failure is logged and gives False.
    ''' </summary>
    Friend Function envioMail(ByVal p_servidor As String, ByVal p_para As String, ByVal p_de As String, ByVal p_asunto As String,
                              ByVal p_mensaje As String, ByVal p_adjunto As String, ByVal p_responderA As String,
                              ByVal p_usuario As String, ByVal p_clave As String, Optional ByVal p_html As Boolean = False) As Boolean
        Try
            Dim servidor() As String = p_servidor.Split(":"c)
            Using mensaje As New MailMessage(p_de, p_para, p_asunto, p_mensaje)
                mensaje.IsBodyHtml = p_html
                If Not String.IsNullOrEmpty(p_responderA) Then mensaje.ReplyToList.Add(p_responderA)
                If File.Exists(p_adjunto) Then mensaje.Attachments.Add(New Attachment(p_adjunto))
                Dim cliente As New SmtpClient(servidor(0), If(servidor.Length > 1, CInt(servidor(1)), 25))
                If Not String.IsNullOrEmpty(p_usuario) Then cliente.Credentials = New NetworkCredential(p_usuario, p_clave)
                cliente.Send(mensaje)
            End Using
            Return True
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("envioMail: " & ex.ToString)
            Return False
        End Try
    End Function

End Module
End Namespace
