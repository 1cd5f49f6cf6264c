' A message form whose constructor only stores the caption, text, button set, icon index, message
' type, info text and height, and whose Load handler applies them. Load gives the two generic
' buttons a caption and a Name for the chosen button set, shows or hides the info box, sizes the
' form, translates and fills the controls. A click maps the clicked button's Name to a respuesta
' value in g_respuesta and closes the form, so the caller reads g_respuesta after the form closes.
Namespace DecoActDC
Public Class Mensaje
    ' Declaramos el tipo enumerado para la respuesta
    Public Enum respuesta
        No
        Yes
        Ok
        cancel
        actualizar
        reintentar
    End Enum

#Region "-- Declaración de variables --"

    Private g_titulo As String = ""
    Private g_msg As String = ""
    Private g_botones As Integer
    Private g_icono As Integer
    Private g_tipoMsg As Integer
    Private g_TextoInfo As String
    ''' <summary>
    ''' Holds the height as text: the Integer from the constructor is stored as a string and
    ''' converted back when compared with zero and assigned to Height.
    ''' </summary>
    Private g_AltoForm As String
    ''' <summary>
    ''' Keeps its default, No (the first member, value 0), if the form closes without a matching
    ''' button click, for example with the Ninguno button set.
    ''' </summary>
    Public g_respuesta As respuesta

#End Region

#Region "-- Constructor --"
    Sub New(ByVal p_tituloMsg As String, ByVal p_textoMsg As String, ByVal p_botonesMsg As Integer, ByVal p_iconoMsg As Integer, ByVal p_tipoMsg As Integer, ByVal p_textoInfo As String, ByVal p_altoForm As Integer)

        ' Pasamos los datos enviados por el usuario.
        g_titulo = p_tituloMsg
        g_msg = p_textoMsg
        g_botones = p_botonesMsg
        g_icono = p_iconoMsg
        g_tipoMsg = p_tipoMsg
        g_TextoInfo = p_textoInfo
        g_AltoForm = p_altoForm

        ' llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub
#End Region

#Region "-- Mensaje--"
    Private Sub Mensaje_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Actualizamos los textos del formulario de mensajes  
            ' Selecciono el numero de lo botones que quiero
            Select Case g_botones
                Case Actualizar.botones.OKCancel
                    FirstButton.Text = "Ok"
                    FirstButton.Name = "btnOk"
                    FirstButton.DialogResult = Windows.Forms.DialogResult.Cancel
                    SecondButton.Text = "Cancelar"
                    SecondButton.Name = "btnCancelar"
                Case Actualizar.botones.OKOnly
                    ' 1 Boton
                    FirstButton.Text = "Ok"
                    FirstButton.Name = "btnOk"
                    SecondButton.Visible = False
                Case Actualizar.botones.YesNo
                    FirstButton.Text = "No"
                    FirstButton.Name = "btnNo"
                    SecondButton.Text = "Si"
                    SecondButton.Name = "btnSi"
                Case Actualizar.botones.RetryCancel
                    FirstButton.Text = "Cancelar"
                    FirstButton.Name = "btnCancelar"
                    SecondButton.Text = "Reintentar"
                    SecondButton.Name = "btnReintentar"
                Case Actualizar.botones.ActualizarCancelar
                    FirstButton.Text = "Cancelar"
                    FirstButton.Name = "btnCancelar"
                    SecondButton.Text = "Actualizar"
                    SecondButton.Name = "btnActualizar"
                Case Actualizar.botones.Ninguno
                    FirstButton.Visible = False
                    SecondButton.Visible = False
            End Select

            Select Case g_tipoMsg
                Case Actualizar.tipoMsg.msgGeneral
                    InfoTextBox.Visible = False
                    MessageLabel.Font = New Font("Tahoma", 9)
                    ' A positive height always wins. A height of 0 falls back to 165 for a general
                    ' message and 270 when the info box is shown.
                    If g_AltoForm > 0 Then
                        Me.Height = g_AltoForm
                    Else
                        Me.Height = 165
                    End If

                Case Actualizar.tipoMsg.msgConCajaInfo
                    InfoTextBox.Visible = True
                    If g_AltoForm > 0 Then
                        Me.Height = g_AltoForm
                    Else
                        Me.Height = 270
                    End If
            End Select          ' Fin del select
            ' Traducimos
            traducir(Me)
            ' An icon index outside the image list throws here, so control jumps to the Catch and
            ' the title, message and info text are never filled.
            IconPictureBox.Image = IconImages.Images(g_icono)

            ' Actualizamos los controles del formulario de mensajes
            traducir(g_titulo)
            traducir(g_msg)
            traducir(g_TextoInfo)
            ' LLenamos los controles
            TitleLabel.Text = g_titulo
            MessageLabel.Text = g_msg
            InfoTextBox.Text = g_TextoInfo

        Catch ex As Exception
            ' The error is only logged, so the form still opens with whatever was set before the
            ' failure.
            Actualizar.escribirFicheroLog("Error en " + ex.TargetSite.Name + ": " + ex.ToString)
        End Try
    End Sub

#End Region

#Region "-- Botones --"
    Private Sub btnRespuesta(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstButton.Click, SecondButton.Click
        Try
            ' The Name was assigned in Mensaje_Load, so the same physical button can mean No, Ok
            ' or Cancelar depending on the button set.
            Select Case DirectCast(sender, Button).Name
                Case "btnNo"
                    g_respuesta = respuesta.No
                Case "btnSi"
                    g_respuesta = respuesta.Yes

                Case "btnOk"
                    g_respuesta = respuesta.Ok

                Case "btnCancelar"
                    g_respuesta = respuesta.cancel
                Case "btnActualizar"
                    g_respuesta = respuesta.actualizar
                Case "btnReintentar"
                    g_respuesta = respuesta.reintentar

            End Select

        Catch ex As Exception
        Finally
            ' The form is closed in Finally, so every click ends it, even when the Name matches no
            ' case.
            Me.Close()
        End Try
    End Sub
#End Region

End Class
End Namespace
