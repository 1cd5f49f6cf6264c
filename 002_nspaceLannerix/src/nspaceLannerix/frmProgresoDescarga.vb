' Shows a progress bar while a worker thread calls getFile twice, first for the executable name
' and then for the main file, each from the origin directory into the destination directory. A
' threading timer checks the main file's size on disk every second and sends it to the UI thread
' to move the bar. The result goes into the shared flag gg_fichero_descargado, and the form closes
' itself when the worker finishes. Load and the worker read the fields that the six-argument
' constructor sets.
Imports System.Threading
Imports DataLayer.DL_General

Namespace nspaceLannerix
Public Class frmProgresoDescarga
    Private gf_valor_min As Long
    Private gf_valor_max As Long
    Private gf_dir_origen As String
    ''' <summary>
    ''' Joined directly to file names with no separator added, so it needs to end with one.
    ''' </summary>
    Private gf_dir_destino As String
    Private gf_nombre_fichero As String

    Private gf_nombre_fichero_exe As String

    Private gf_Hashtable As Hashtable
    Private fhilo As Thread
    Private timer As System.Threading.Timer

    Public Sub New(p_valor_min As Long, p_valor_max As Long, p_dir_origen As String, p_dir_destino As String, p_fichero As String, p_ficheroExe As String)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        gf_valor_min = p_valor_min
        gf_valor_max = p_valor_max
        gf_dir_origen = p_dir_origen
        gf_dir_destino = p_dir_destino
        gf_nombre_fichero = p_fichero
        gf_nombre_fichero_exe = p_ficheroExe
    End Sub

    Public Sub New()
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
    End Sub

    Private Sub frmProgresoDescarga_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A positive total replaces the designer's Maximum, so 5000000 gives a 5000000-step bar.
        ' CInt throws for totals above Integer.MaxValue.
        If gf_valor_max > 0 Then Me.ProgressBar.Maximum = CInt(gf_valor_max)
        ' A separate thread keeps the form responsive while the blocking getFile calls run.
        Me.fhilo = New Thread(AddressOf descargar)
        Me.fhilo.Start()

    End Sub
    Private Sub descargar()
        Try
            Me.gf_Hashtable = New Hashtable()
            Me.gf_Hashtable.Add(Me.gf_nombre_fichero, "Descarga1")
            ' The first tick fires 1000 ms after creation and then repeats every 1000 ms until the
            ' Finally block disposes the timer.
            Me.timer = New System.Threading.Timer(AddressOf timerTask_Progreso, Nothing, 1000, 1000)
            ' The main file is requested only after the executable call returns True.
            If (getFile(gf_dir_origen, gf_nombre_fichero_exe, gf_dir_destino & gf_nombre_fichero_exe)) Then
                If (getFile(gf_dir_origen, gf_nombre_fichero, gf_dir_destino & gf_nombre_fichero)) Then
                    gg_fichero_descargado = True
                Else
                    gg_fichero_descargado = False
                End If
            Else
                gg_fichero_descargado = False
            End If
        Catch ex As Exception
            ' On an exception the error is logged and gg_fichero_descargado is set to False.
            escribirFicheroLog("Error en " + ex.TargetSite.Name + ": " + ex.ToString)
            gg_fichero_descargado = False
        Finally
            ' Disposing here stops ticks whether or not an exception occurred, but a tick that is
            ' already queued can still run.
            If Me.timer IsNot Nothing Then Me.timer.Dispose()
        End Try
        ' Close has to run on the UI thread, and the handle check keeps BeginInvoke from running
        ' on a form that is gone.
        If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))
    End Sub
    Private Sub timerTask_Progreso(ByVal o As Object)
        Try
            ' The destination file may not exist yet on early ticks, so the size is read only once
            ' it does.
            If (System.IO.File.Exists(Me.gf_dir_destino & Me.gf_nombre_fichero)) Then
                Dim info As New System.IO.FileInfo(gf_dir_destino & gf_nombre_fichero)
                Dim f_file_length As Long
                f_file_length = info.Length
                ' Timer callbacks run on pool threads, so the bar is updated through the form's
                ' thread.
                Me.BeginInvoke(New Action(Of Long)(AddressOf actualizarProgreso), f_file_length)
            End If
        Catch ex As Exception
            escribirFicheroLog("Error en " + ex.TargetSite.Name + ": " + ex.ToString)
        End Try
    End Sub
    Private Sub actualizarProgreso(ByVal p_longitud As Long)
        ' Strictly lower lengths only: with Maximum 5000000, a length of 5000000 is skipped and
        ' the bar keeps its last value.
        If (Me.ProgressBar.Maximum > p_longitud) Then
            Me.ProgressBar.Value = CInt(p_longitud)
        End If
    End Sub

    <System.Runtime.InteropServices.DllImport("EncriptaLorrolio.dll")> _
    Public Shared Function DesencriptaFichero(ByVal clave As String, ByVal archivo_in As String, ByVal archivo_out As String) As Boolean
    End Function
    Private Declare Function getFile Lib "FTP_LORROLIO.dll" (ByVal servidor As String, ByVal fich As String, ByVal destino As String) As Boolean
End Class
End Namespace
