Imports System.IO
Imports System.Threading

Imports DecoActDC.Actualizar
Imports Launcher.Support
Imports Launcher.Support.GlobalState
Namespace DecoActDC
Public Class frmProgreso

#Region "VARIABLES"
    Dim gv_valor_min As Long
    Dim gv_valor_max As Long
    Dim gv_dir_origen As String
    Dim gv_dir_destino As String
    Dim gv_fichero As String
    Dim gv_ficheroExe As String
    Dim hash_fichero_size As Hashtable

    Private hilo As Thread
    Private time_transcurrido As System.Threading.Timer
    ''' <summary>
    ''' The worker sets this once its retries end, so FormClosing accepts the close the worker then
    ''' requests.
    ''' </summary>
    Private descarga_finalizada As Boolean

#End Region

#Region "CONSTRUCTOR"
    ''' <summary>
    ''' Paths are joined by plain concatenation, so p_dir_destino needs its trailing separator.
    ''' </summary>
    Public Sub New(ByVal p_valor_min As Long, ByVal p_valor_max As Long, ByVal p_dir_origen As String, ByVal p_dir_destino As String, ByVal p_fichero As String, ByVal p_ficheroExe As String)
        MyBase.New()

        ' Llamada necesaria para el Diseñador de Windows
        InitializeComponent()

        gv_valor_min = p_valor_min
        gv_valor_max = p_valor_max
        gv_dir_origen = p_dir_origen
        gv_dir_destino = p_dir_destino
        gv_fichero = p_fichero
        gv_ficheroExe = p_ficheroExe
    End Sub
#End Region

#Region "EVENTOS DEL FORMULARIO"

    Private Sub frmProgreso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CheckForIllegalCrossThreadCalls = False

            'CARGAR LOS TEXTOS DEL FORMULARIO EN EL IDIOMA SELECCIONADO
            traducir(Me)

            ' Removing an old copy stops the timer from reporting that copy's size as progress
            ' before the new download starts.
            If File.Exists(gv_dir_destino & gv_fichero) Then File.Delete(gv_dir_destino & gv_fichero)

            Me.ProgressBar.Minimum = 0
            ' The bar counts bytes on disk, so gv_valor_max is the expected byte size and must fit
            ' Maximum, which is an Integer.
            Me.ProgressBar.Maximum = gv_valor_max

            ' The download runs off the UI thread so the form keeps painting and can refuse to
            ' close.
            Me.hilo = New Thread(AddressOf descargarFichero)
            Me.hilo.Start()

        Catch ex As Exception
            'ESCRIBIMOS EN EL FICHERO LOG DE LA APLICACION
            escribirFicheroLog("frmProgreso.Load() --> " & ex.ToString)
        End Try
    End Sub

    Private Sub frmProgreso_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing is refused while the worker runs, unless the file is already marked
            ' downloaded; if Load failed before hilo was created, the error is swallowed and the
            ' close goes through.
            If gg_fichero_descargado = False Then
                If hilo.IsAlive AndAlso Not descarga_finalizada Then e.Cancel = True
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "HILO DESCARGA"
    ''' <summary>
    ''' Each attempt fetches gv_ficheroExe, then gv_fichero, into the destination folder. There are
    ''' up to three attempts, and the loop stops at the first one where both succeed. The outcome is
    ''' left in gg_fichero_descargado.
    ''' </summary>
    Private Sub descargarFichero()
        Dim contador As Integer = 0

        Try
            'CREAMOS LA HASHTABLE QUE VA A CONTENER EL NOMBRE DEL FICHERO Y SU TAMAÑO
            hash_fichero_size = New Hashtable
            hash_fichero_size.Add("EXE", "EXE")

            'EJECUTAMOS EL TIMER QUE COMPRUEBA EL TAMAÑO DEL FICHERO.
            Me.time_transcurrido = New System.Threading.Timer(AddressOf Timer1_Timer, Nothing, 10, 10)

            'RECUPERAR EL FICHERO Actualziar.exe MEDIANTE FTP
            Do
                If GlobalState.GetFile(gv_dir_origen, gv_ficheroExe, gv_dir_destino & gv_ficheroExe) Then
                    If GlobalState.GetFile(gv_dir_origen, gv_fichero, gv_dir_destino & gv_fichero) Then
                        gg_fichero_descargado = True
                    Else
                        gg_fichero_descargado = False
                    End If
                Else
                    gg_fichero_descargado = False
                End If

                contador = contador + 1
            Loop Until contador = 3 Or gg_fichero_descargado = True

            descarga_finalizada = True
            ' The flag is set first so FormClosing does not cancel this close; BeginInvoke runs
            ' Close on the UI thread.
            Me.BeginInvoke(New Action(AddressOf Me.Close))

        Catch ex As Exception
            'ESCRIBIMOS EN EL FICHERO LOG DE LA APLICACION
            escribirFicheroLog("frmProgreso.Load.thread() --> " & ex.ToString)
        Finally
            If Me.time_transcurrido IsNot Nothing Then Me.time_transcurrido.Dispose()
        End Try
    End Sub
#End Region

#Region "EVENTOS DEL TIMER"

    Private Sub Timer1_Timer(ByVal state As Object)
        Try
            ' Runs on a thread-pool thread, reading the partial file's length for the UI thread.
            If File.Exists(gv_dir_destino & gv_fichero) Then
                Dim fi As New IO.FileInfo(gv_dir_destino & gv_fichero)
                Dim sz As Long = fi.Length

                ' Ticks before the handle exists or after disposal are dropped, since BeginInvoke
                ' needs a live handle.
                If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then Me.BeginInvoke(New Action(Of Long)(AddressOf actualizarProgreso), sz)
            End If

        Catch ex As Exception
            'ESCRIBIMOS EN EL FICHERO LOG DE LA APLICACION
            escribirFicheroLog("frmProgreso.Timer1_Timer() --> " & ex.ToString)
        End Try
    End Sub

    Private Sub actualizarProgreso(ByVal sz As Long)
        ' Only sizes below Maximum are shown; with Maximum 5000, a length of 5000 is skipped, so
        ' Value stays in range.
        If Me.ProgressBar.Maximum > sz Then Me.ProgressBar.Value = sz
    End Sub

#End Region

End Class
End Namespace
