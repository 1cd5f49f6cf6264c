Imports DataLayer
Imports System.IO

Namespace nspaceLannerix
Public Class Mensaje

    ''' <summary>
    ''' Para que se vea el formulario, ejecutar en mydocument:
    ''' <example>
    ''' Dim l_msg As New Mensaje("Titulo", "Texto....", 0, 0, 0, "", 0, True)
    ''' l_msg.ShowDialog
    ''' </example>
    ''' </summary>
    ''' <param name="p_tituloMsg"></param>
    ''' <param name="p_textoMsg"></param>
    ''' <param name="p_botonesMsg">Opciones: 0,1,2,3,4,5 </param>
    ''' <param name="p_iconoMsg">0,1,2,3,4,5,6,7,8,9 </param>
    ''' <param name="p_tipoMsg">0: Muestra icono y no muestra el textbox de información detallada; / 1: Muestra la información detallada</param>
    ''' <param name="p_textoInfo">Texto que se mostrará en la información detallada</param>
    ''' <param name="p_altoForm">Si valor > 0, se usa como alto del formulario. Si no, con p_tipoMsg -> 0
    ''' el formulario tendrá un alto de 140 y con p_tipoMsg -> 1 un alto de 330.</param>
    Sub New(ByVal p_tituloMsg As String, ByVal p_textoMsg As String, ByVal p_botonesMsg As Integer, _
            ByVal p_iconoMsg As Integer, ByVal p_tipoMsg As Integer, ByVal p_textoInfo As String, _
            ByVal p_altoForm As Integer, ByVal p_traducir As Boolean)

        titulomsg = p_tituloMsg
        textoMsg = p_textoMsg
        botonesMsg = p_botonesMsg
        iconoMsg = p_iconoMsg
        tipoMsg = p_tipoMsg
        textoinfo = p_textoInfo
        altoForm = p_altoForm
        traducir = p_traducir

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private titulomsg As String = "Control e información"
    Private textoMsg As String = "Texto del mensaje"
    Public g_respuesta As respuesta

#Region "Declaracion de variables tipo Integer"
    Private botonesMsg As Integer
    Private iconoMsg As Integer
    Private tipoMsg As Integer
    ''' <summary>
    ''' These are declared As String, so the Integer and Boolean arguments are converted to text
    ''' here and converted back when they are compared or tested.
    ''' </summary>
    Private altoForm As String
    Private textoinfo As String
    Private traducir As String
#End Region

    ''' <summary>
    ''' Se rellena el formulario con los valores recibidos a través del constructor
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Mensaje_Load(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Botones:
            Select Case botonesMsg
                Case DL_General.botones.OKCancel
                    btn1.Text = "Cancelar"
                    btn1.Name = "Cancelar"
                    ' Only case 0 changes DialogResult. In the other cases btn1 returns No and
                    ' btn2 returns Yes from ShowDialog, whatever g_respuesta says.
                    btn1.DialogResult = Windows.Forms.DialogResult.Cancel
                    btn2.Text = "OK"
                    btn2.Name = "Ok"
                Case DL_General.botones.OKOnly
                    btn1.Text = "OK"
                    btn1.Name = "Ok"
                    btn2.Visible = False
                Case DL_General.botones.YesNo
                    btn1.Text = "Cancelar"
                    btn1.Name = "Cancelar"
                    btn2.Text = "Si"
                Case DL_General.botones.RetryCancel 'Cuando se producen distintos fallos. En el formulario de error de programa
                    btn1.Text = "Enviar error"
                    btn1.Name = "EnviarError"
                    btn2.Text = "Reintentar"
                    btn2.Name = "Reintentar"
                Case DL_General.botones.ActualizarCancelar 'Cuando se ha actualizado distintos elementos y se necesita reiniciar el programa.
                    btn1.Text = "Actualizar"
                    btn1.Name = "Actualizar"
                    btn2.Text = "Cancelar"
                    btn2.Name = "Cancelar"
                Case DL_General.botones.Ninguno
                    btn1.Visible = False
                    btn2.Visible = False
            End Select

            Select Case tipoMsg
                Case DL_General.tipoMsg.msgGeneral
                    txtInfo.Visible = False            'CON ICONO
                    lblTextoMsg.Font = New Font("Calibri", 9)
                    If altoForm > 0 Then
                        Me.Height = altoForm
                    Else
                        Me.Height = 140
                    End If
                Case DL_General.tipoMsg.msgConCajaInfo
                    txtInfo.Visible = True             'CON INFORMACION
                    If altoForm > 0 Then
                        Me.Height = altoForm
                    Else
                        ' txtInfo is anchored on all sides with a designer height of 0, so it only
                        ' gets space as the form grows.
                        Me.Height = 330
                    End If

            End Select
            DL_General.traducir(Me)
            ' iconoMsg must be 0 to 9. Any other value throws, and the title and text below are
            ' never set.
            imgIcono.Image = ImageList.Images(iconoMsg)

            If traducir Then
                DL_General.traducir(titulomsg)
                DL_General.traducir(textoMsg)
                DL_General.traducir(textoinfo)
            End If

            Me.Text = titulomsg
            lblTextoMsg.Text = textoMsg

            ' A "$" anywhere switches on link mode. The text is split on "·", and a piece
            ' containing "^" becomes a link, while other pieces are inserted as plain text. A
            ' Nothing textoinfo throws here and only gets logged.
            If textoinfo.IndexOf("$") <> -1 Then
                Dim informacion() As String = textoinfo.Split("·")
                Dim parte As String
                For Each parte In informacion
                    If parte.IndexOf("^") <> -1 Then
                        txtInfo.InsertLink(parte)
                    Else
                        txtInfo.SelectedText = parte
                    End If
                Next
                ' Moves the caret back to the start after the inserts.
                txtInfo.Select(0, 0)
            Else
                txtInfo.Text = textoinfo
            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog("Mensaje.mostrar():  " & ex.TargetSite.Name & "----" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' determinará cual de los botóes se ha pulsado, y así determinar qué proceso lanzar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub procedimentoBotones(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btn2.Click, btn1.Click

        Try

            Const REINTENTAR = "Reintentar"
            ' This matches the button that keeps its designer name: the "Si" of case 2 (Load
            ' renames the buttons in cases 0, 3 and 4).
            Const SI = "btn2"
            Const OK = "Ok"
            Const CANCELAR = "Cancelar"
            Const ENVIAR_ERROR = "EnviarError"
            Const ACTUALIZAR = "Actualizar"

            Select Case DirectCast(sender, Button).Name
                Case CANCELAR
                    ' no is the first enum member, so it is also the value of g_respuesta when the
                    ' form is closed without a click or the button name matches no case.
                    g_respuesta = respuesta.no
                Case SI
                    g_respuesta = respuesta.si
                Case OK
                    g_respuesta = respuesta.ok
                Case ENVIAR_ERROR
                    g_respuesta = respuesta.cancel
                Case ACTUALIZAR
                    g_respuesta = respuesta.actualizar
                Case REINTENTAR
                    g_respuesta = respuesta.reintentar
            End Select
        Catch ex As Exception
        Finally
            'Si se elimina esto, se queda el formulario en segundo plano funcionando sin respuesta
            Me.Close()
        End Try
    End Sub
    Public p As Diagnostics.Process = New Diagnostics.Process

    ''' <summary>
    ''' Cuando se haga click en un link del textbox, este llama a la ventana de "ir
    ''' a la carpeta" o, si el link es el número de una subfunción de error,
    ''' se mostrará el significado de ésta
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mostrarVentanaCarpeta(ByVal sender As Object, ByVal _
                                      e As System.Windows.Forms.
                                          LinkClickedEventArgs) Handles txtInfo.LinkClicked
        Dim ruta As String = ""
        Try
            If e IsNot Nothing Then
                ruta = e.LinkText
                ' The file picked in the dialog is not used.
                If IO.Directory.Exists(ruta) Then
                    OpenFileDialog1.InitialDirectory = ruta
                    OpenFileDialog1.Filter = "Archivos xls|*.xls?|mdb|*.mdb"
                    OpenFileDialog1.FileName = ""
                    OpenFileDialog1.ShowDialog()
                Else 'Si el numero del link es de una subfuncion de error
                    Dim frmFuncionError As New frmMostrarFuncionError
                    ' Any link that is not an existing folder must read "Info=N", with N counted
                    ' from 1. For example "Info=3" shows gg_funciones_error(2). A non-numeric or
                    ' out-of-range N throws, the empty Catch swallows it, and nothing is shown.
                    Dim numeroFuncion As String = ruta.Replace("Info=", "").Trim
                    frmFuncionError.rtbFuncion.Text = AppGlobals.AppData.gg_funciones_error(CInt(numeroFuncion) - 1)
                    frmFuncionError.ShowDialog()
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub
    Enum respuesta
        no
        si
        ok
        cancel
        actualizar
        reintentar
        sobreescribir
        renombrar
        ignorar
    End Enum

End Class
End Namespace
