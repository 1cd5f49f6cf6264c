' Updates the catalogue files (.dls) installed on this PC to the newest versions, exports each
' updated catalogue into decoder folders and activates it. Main prepares the local database,
' preferences and permissions, then shows this form or the export dialog. The Load handler picks a
' route: copy version files from a server folder when actualizarPor returns a path, or download
' them over FTP after MySQL authorization checks. Both scans fill catalogos_servidor with
' pipe-separated records, which a worker thread walks to fetch and merge each version before
' calling actualizarCatalogo, while a timer reads datosFichero to drive the progress bar.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports Launcher.Support

Namespace DecoActDC
''' <summary>
''' The fields below are shared by the UI thread, the worker thread held in hilo, and the
''' thread-pool timer callback actualizarProgressBar. Each of these reads or writes labels, the
''' progress bar and the window state.
''' </summary>
Public Class frmDecoActDC

#Region "Declaracion de variables"
    ''' <summary>
    ''' Worker thread that runs actualizarCategoriasDEPURAR or actualizarCategoriasDEPURARDVD. It is
    ''' started only after the user confirms and a second comprobarProcesos check passes.
    ''' </summary>
    Private hilo As Threading.Thread
    ''' <summary>
    ''' Calls actualizarProgressBar on a thread-pool thread while version files are copied,
    ''' downloaded or merged. The worker methods create it for each catalogue and dispose it.
    ''' </summary>
    Private timer_progress As System.Threading.Timer
    ''' <summary>
    ''' Root of the server catalogue share, as returned by actualizarPor. An empty or blank value
    ''' sends the Load handler down the FTP route, and this field then stays empty.
    ''' </summary>
    Private ruta_catalogos_servidor As String = ""
    ''' <summary>
    ''' Machine key obtained from GetComputerKey. It is assigned only in
    ''' comprobarTamCatalogosDECODVD. The MySQL authorization queries use it, and so do both
    ''' activation calls in actualizarCatalogo.
    ''' </summary>
    Private gg_cdg_maquina As String
    ''' <summary>
    ''' One string per catalogue to update, with fields split by '|': code, installed version,
    ''' target version, bytes to fetch, field 4, installed file size, display name. Field 4 depends
    ''' on the route: the server-folder scan puts the code there again, and the FTP scan puts the
    ''' catalogue size read from MySQL. Example: 'ABC_XYZ|3|5|2048|ABC_XYZ|1000|Abc Xyz'.
    ''' </summary>
    Private catalogos_servidor As ArrayList
    ''' <summary>
    ''' Shared with actualizarProgressBar, which reads two keys. 'cad' is the path of the file being
    ''' written at the moment, and 'tam_proceso' is the number of bytes already finished for the
    ''' current catalogue. The worker rebuilds this table for each catalogue, so tam_proceso starts
    ''' again from "0".
    ''' </summary>
    Private datosFichero As Hashtable
#End Region

    ''' <summary>
    ''' Entry point. STAThread gives Windows Forms the single-threaded apartment its dialogs
    ''' require. The steps run in a fixed order: log path, local database, preferences, language
    ''' texts, registry permissions, then one form. The Catch is empty, so any failure ends the
    ''' program with no message and no log line.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main(ByVal args As String())
        Try
            Application.EnableVisualStyles()

            ' gg_ficheroLog holds only a file name until this point. Combining it with the startup
            ' folder makes it an absolute path, which every later escribirFicheroLog call writes
            ' to.
            gg_rutaPrograma = Application.StartupPath
            gg_ficheroLog = Path.Combine(gg_rutaPrograma, gg_ficheroLog)

            ' The previous run's log is deleted, so each run starts a fresh file.
            If System.IO.File.Exists(gg_ficheroLog) Then
                System.IO.File.Delete(gg_ficheroLog)
            End If

            ' Without the local database no preference can be read, so the program ends silently.
            If conexionDecoActDC() = False Then
                Return
            End If

            ' The preference helpers below work on gg_cnDecoActDC, so it is opened first if it is
            ' still closed.
            If gg_cnDecoActDC.State = ConnectionState.Closed Then
                gg_cnDecoActDC.Open()
            End If

            'verificamos las conexiones disponibles
            Dim estadoFTP As Object = getRegistroTablaPreferencias("estado_ftp")
            ' A missing estado_ftp preference is written as "true" after any leftover row of that
            ' name is deleted. FTP therefore counts as active on a first run.
            If estadoFTP Is Nothing Then
                'no existe esta preferencia
                borrarRegistroTablaPreferencias("estado_ftp")
                insertraRegistroTablaPreferencias("estado_ftp", "true")
                gg_conexion_activa_ftp = True
            Else
                ' The Object is converted implicitly to Boolean. The stored text must therefore
                ' parse as a Boolean such as "true" or "false"; any other value throws, and the
                ' empty Catch ends the program.
                gg_conexion_activa_ftp = estadoFTP
            End If

            ' The texts are loaded before either form is created, because both forms are
            ' translated as they load.
            cargarTextosIdioma()
            'indicamos los catalogos autorizados para acceder
            If obtenerDatosClavesReg() = False Then
                ' When the registry permission check fails, one log line is written and nothing
                ' else is shown.
                escribirFicheroLog("No hay permiso")
                Return
            End If

            ' Any command-line argument opens this update form. With no arguments, the catalogue
            ' export dialog opens instead, with False as its only argument.
            If args.Length > 0 Then

                Dim frm = New frmDecoActDC
                frm.ShowDialog()

            Else
                Dim frm = New frmExportarCatalogos(False)
                frm.ShowDialog()
            End If

        Catch ex As Exception
        End Try
    End Sub

#Region "Evento Load"
    ''' <summary>
    ''' Runs on the UI thread and decides what to update. A program update takes priority over
    ''' catalogue updates. The catalogue work itself is handed to a worker thread by
    ''' actualizarCatalogosDECO or actualizarCatalogosDECODVD, so this handler returns while the
    ''' form stays open and shows progress.
    ''' </summary>
    Private Sub frmDecoActDC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            'traducimos la ventana
            traducir(Me)

            ' The log file was reset by Main, so this line is the first entry of the update run.
            escribirFicheroLog("Inicio del proceso. Actualizamos el catálogo decodificador del ACT")

            ' If comprobarProcesos fails, the form closes before any catalogue file is touched.
            If comprobarProcesos() = False Then
                Me.Close()
                Return
            End If

            ' Lets the worker thread and the timer callback set label text, progress values and
            ' the window state directly, without Invoke. Without this line, those cross-thread
            ' accesses raise InvalidOperationException whenever Windows Forms performs its
            ' cross-thread check.
            Control.CheckForIllegalCrossThreadCalls = False
            ' actualizarDecoActDC(True) returns True when a program update is pending. The updater
            ' executable in gg_ruta_descarga is then started with "parametro", the path of the
            ' downloaded update and "0", and this program exits without looking at catalogues.
            If actualizarDecoActDC(True) = True Then

                Process.Start(gg_ruta_descarga & gg_fichero_exe_actualizacion, "parametro " & gg_ruta_descarga & gg_fichero_actualizacion & " 0")

                Application.Exit()
                Return
            End If

            ' A non-empty path selects the server-folder route; an empty or blank result selects
            ' the FTP route.
            ruta_catalogos_servidor = actualizarPor()

            If ruta_catalogos_servidor.Trim.Length > 0 Then

                'revisamos catalogos y tamano a actualizar
                actualizarCatalogosDECO()
            Else
                'actualizamos desde el servidor FTP
                actualizarCatalogosDECODVD()

            End If
            Return

        Catch ex As Exception
            ' Any exception closes the form. The Finally block still writes the closing log line
            ' on every path, including the normal Return.
            escribirFicheroLog("PROCESO ConfigurarCorreo :" & ex.ToString())
            Me.Close()
            Return
        Finally
            escribirFicheroLog("Fin del proceso OrdenarEquipos")
        End Try
    End Sub
#End Region


#Region "Realizamos la actualizacion de catalogos de ACT"

    ''' <summary>
    ''' Server-folder route, running on the UI thread. It scans for pending versions, checks free
    ''' disk space, asks the user, and starts the worker thread. The Select shows a single catalogue
    ''' by its code in a Yes/No question, and several catalogues as a list in the info box. Every
    ''' path that does not start the thread closes the form; when a scan error is caught here, it is
    ''' only logged.
    ''' </summary>
    Private Sub actualizarCatalogosDECO()
        Try
            Dim comprobarCatalogos As Boolean = False
            Dim tam_actualizar As Long = 0
            Dim tam_pc As Long = 0
            Dim confirmar As Boolean = True
            'revisamos si hay algun catalogo a actualizar en la ruta del servidor
            catalogos_servidor = comprobarTamCatalogosDEPURAR()

            If Not catalogos_servidor Is Nothing Then

                'comprobamos que haya algun catalogo 
                If catalogos_servidor.Count > 0 Then

                    Dim ficheros As String = String.Empty
                    Dim fichero_actualizar As String = String.Empty
                    Dim fabricante As String = String.Empty
                    ' The first record is split before the Select, so that the single-catalogue
                    ' messages can name its code from datos(0).
                    Dim datos() As String = CStr(catalogos_servidor.Item(0)).Split("|"c)

                    'confirmamos si tenemos espacio libre en el pc
                    confirmar = tieneTamanoParaActualizar(catalogos_servidor, tam_actualizar)

                    ' confirmar is True when the pending bytes fit on the disk. The size messages
                    ' below use tam_actualizar as it stands after the tieneTamanoParaActualizar
                    ' call above.
                    Select Case catalogos_servidor.Count
                        Case 1

                            If confirmar = True Then

                                If Msg("Se van a cargar los catalogos del fabricante " & datos(0) & ". ¿Deseas continuar?", "Confirmación", botones.YesNo, iconos.Descarga, tipoMsg.msgGeneral, "", 0) = Mensaje.respuesta.Yes Then
                                    comprobarCatalogos = True
                                End If

                            Else

                                Dim tam_texto As String = ""
                                Dim mensaje_error As Boolean = True

                                Dim tam_reducido As Long = 0
                                ' Converts bytes to megabytes; assigning the Double quotient to a
                                ' Long rounds it. Example: 2,684,354,560 bytes gives 2560 MB. That
                                ' has more than three digits, so the text becomes 2560/1024
                                ' rounded to one decimal, "2.5 GBs". A result of 750 MB stays "750
                                ' MBs".
                                tam_reducido = tam_actualizar / 1024 / 1024

                                If CStr(tam_reducido).Length > 3 Then
                                    tam_texto = Math.Round(tam_reducido / 1024, 1) & " GBs"
                                Else
                                    tam_texto = CInt(tam_reducido) & " MBs"
                                End If

                                ' mensaje_error is never cleared, so this loop ends only through
                                ' Exit Do. That happens when enough space is found after Retry, or
                                ' when the user cancels. The size text was built once, before the
                                ' loop, so it does not change between retries.
                                Do While mensaje_error

                                    If Msg("Se van a cargar los catalogos del fabricante " & datos(0) & ". Para continuar con la misma debes de liberar" & tam_texto & ". ¿Deseas reintentar la actualización?", "Confirmación", botones.RetryCancel, iconos.Descarga, tipoMsg.msgGeneral, "", 0) = Mensaje.respuesta.reintentar Then

                                        ' Retry measures the free space again with the same list
                                        ' of records.
                                        confirmar = tieneTamanoParaActualizar(catalogos_servidor, tam_actualizar)

                                        If confirmar = True Then
                                            comprobarCatalogos = True
                                            Exit Do
                                        Else
                                            mensaje_error = True
                                        End If

                                    Else

                                        comprobarCatalogos = False
                                        Exit Do

                                    End If

                                Loop

                            End If

                        Case Is > 1

                            ' Builds two lists from the codes in field 0: a comma-separated one
                            ' for the info box and a dash-separated one for the out-of-space
                            ' message. The trailing separators stay in both.
                            For Each catalogo As String In catalogos_servidor
                                datos = catalogo.Split("|"c)
                                ficheros = ficheros & datos(0) & ", "
                                fabricante = fabricante & datos(0) & "-"
                            Next

                            ' The same confirm flow as the single-catalogue case, but all pending
                            ' catalogues are listed in the info box of the message.
                            If confirmar = True Then
                                If Msg("Se van a cargar los catálogos de los fabricantes", "Confirmación", botones.YesNo, iconos.Descarga, tipoMsg.msgConCajaInfo, ficheros, 0) = Mensaje.respuesta.Yes Then
                                    comprobarCatalogos = True
                                End If
                            Else

                                Dim tam_texto As String = ""
                                Dim mensaje_error As Boolean = True

                                Dim tam_reducido As Long = 0
                                tam_reducido = tam_actualizar / 1024 / 1024

                                If CStr(tam_reducido).Length > 3 Then
                                    tam_texto = Math.Round(tam_reducido / 1024, 1) & " GBs"
                                Else
                                    tam_texto = CInt(tam_reducido) & " MBs"
                                End If

                                ' Same retry rule as above: the loop is left only through Retry
                                ' with enough space, or through Cancel.
                                Do While mensaje_error

                                    If Msg("No tienes suficiente espacio en el ordenador para continuar con la actualizacion de los catálogos de los fabricantes " & fabricante & ". Para continuar con la misma debes de liberar " & tam_texto & ". ¿Deseas reintentar la actualización?", "Confirmación", botones.RetryCancel, iconos.Descarga, tipoMsg.msgGeneral, "", 180) = Mensaje.respuesta.reintentar Then

                                        confirmar = tieneTamanoParaActualizar(catalogos_servidor, tam_actualizar)

                                        If confirmar = True Then
                                            comprobarCatalogos = True
                                            Exit Do
                                        Else
                                            mensaje_error = True
                                        End If

                                    Else

                                        comprobarCatalogos = False
                                        Exit Do

                                    End If

                                Loop

                            End If

                    End Select


                    ' A second comprobarProcesos check sits between the user's confirmation and
                    ' the thread start. If it fails, the form closes and no file is touched.
                    If comprobarCatalogos = True Then

                        If comprobarProcesos() = False Then
                            Me.Close()
                            Return
                        End If

                        ' The worker reads catalogos_servidor and ruta_catalogos_servidor from the
                        ' fields and updates the controls directly. This method returns at once,
                        ' and the form stays open while the thread runs.
                        hilo = New System.Threading.Thread(AddressOf actualizarCategoriasDEPURAR)

                        hilo.Start()

                    Else
                        Me.Close()

                    End If

                Else
                    Me.Close()
                End If

            Else
                Me.Close()
            End If

        Catch ex As Exception
            ' Errors here are only logged, and the form is left open.
            escribirFicheroLog("ERROR PROCESO actualizarCatalogosDECO :" & ex.ToString())
        End Try
    End Sub

#End Region

#Region "Cogemos los datos de los catalogos del servidor"
    ''' <summary>
    ''' Builds the pending-update records for the server-folder route. The authorized codes come
    ''' from the encrypted "Catalogos" registry value. For each code, the newest local .dls file
    ''' gives the installed version, and the server folder is walked to find the unbroken chain of
    ''' versions that follow it, adding up their sizes. Returns the list, which may be empty, or
    ''' Nothing when the folder is missing or any step throws.
    ''' </summary>
    Private Function comprobarTamCatalogosDEPURAR() As ArrayList

        Dim catalogos_permitidos() As String = Nothing
        Dim clave_registro As String
        Dim catalogos_autorizados As String = String.Empty
        Dim registro As RegistryKey
        Dim directorio_dvd As DirectoryInfo
        Dim datos_catalogopc() As String
        Dim datos_catalogo_servidor() As String
        Dim datosFichero_dvd As ArrayList
        Dim tam_pc As Long
        Dim tam_catalogos As String
        Dim tam_catalogo_inicial As Long
        tam_catalogos = "0"
        tam_pc = 0
        tam_catalogo_inicial = 0
        Dim version As Integer
        Dim version_servidor As Integer = 0
        Dim version_pc As Integer
        Dim codigo_fabricante As String

        Try
            'recuperamos los catalogos autorizados del registro
            registro = Registry.LocalMachine.OpenSubKey("SOFTWARE\DecoActDC", True)
            ' HKLM\SOFTWARE\DecoActDC must exist. If OpenSubKey returns Nothing, the GetValue call
            ' throws and the Catch returns Nothing.
            clave_registro = CStr(registro.GetValue("Catalogos", Nothing))
            ' Desencripta returns a pointer to an ANSI string, which is copied into a managed
            ' string here.
            catalogos_autorizados = Marshal.PtrToStringAnsi(Desencripta(gg_clave_desencripta, clave_registro))

            If catalogos_autorizados.Trim.Length > 0 Then
                catalogos_permitidos = catalogos_autorizados.Split(";"c)
                ' A trailing ';' leaves an empty last element after Split, and ReDim Preserve
                ' drops it. Example: "A_B;C_D;" splits into three items and is cut to two. If the
                ' decrypted list is blank, catalogos_permitidos stays Nothing, the loop below
                ' throws, and the method returns Nothing.
                If catalogos_autorizados.LastIndexOf(";") + 1 = catalogos_autorizados.Length Then
                    ReDim Preserve catalogos_permitidos(catalogos_permitidos.Length - 2)
                End If
            End If

            'comprobamos que exista el directorio de los catalogos del servidor
            If Directory.Exists(Path.Combine(ruta_catalogos_servidor, gg_carpetaCatalogosCD)) = False Then

                ' A missing server folder is logged and the scan returns Nothing, so the caller
                ' closes the form.
                escribirFicheroLog("La ruta donde se almacenan los catálogos del servidor DVD " & gg_carpetaCatalogosCD & " no existe en el directorio.")

                Return Nothing
            End If

            ' The server catalogue folder is also stored in the global gg_rutaCatalogosCD.
            gg_rutaCatalogosCD = Path.Combine(ruta_catalogos_servidor, gg_carpetaCatalogosCD)

            'obtenemos la lista de los ficheros que hay en el servidor
            directorio_dvd = New DirectoryInfo(Path.Combine(ruta_catalogos_servidor, gg_carpetaCatalogosCD))

            datosFichero_dvd = New ArrayList
            ' The order returned by ordenarFicheros decides the order in which server files are
            ' visited. The version chain below grows only when versions arrive in ascending order.
            datosFichero_dvd.AddRange(ordenarFicheros(directorio_dvd.GetFiles("*.*")))

            catalogos_servidor = New ArrayList

            'comprobamos que se admita un fabricante
            obtenerDescripcionFabricanteCatalogo("", True)

            ' obtenerDescripcionFabricanteCatalogo runs before this loop, and the description
            ' lookups in the loop read gg_fabricantes and gg_fabricantes_catalogos.
            For i As Integer = 0 To catalogos_permitidos.Length - 1

                codigo_fabricante = catalogos_permitidos(i)

                version = 0
                tam_catalogos = CStr(0)

                'comprobamos el tamano que hay en el pc del fichero
                Dim directorio_importar As New DirectoryInfo(gg_rutaCatalogos)
                ' Takes all local files whose names start with the code and end in .dls, and
                ' treats the last one in the returned array as the installed catalogue.
                Dim ficheros_pc() As FileInfo = directorio_importar.GetFiles(codigo_fabricante & "*.dls")

                If ficheros_pc.Length > 0 Then

                    ' The extension is removed and the name is split on '_'. Example:
                    ' "abc_xyz_3.dls" gives ['abc','xyz','3'], so the installed version is 3. A
                    ' name without a third part throws here, and the whole scan returns Nothing.
                    datos_catalogopc = ficheros_pc(ficheros_pc.GetUpperBound(0)).Name.Replace(ficheros_pc(ficheros_pc.GetUpperBound(0)).Extension, "").Split("_"c)
                    version_pc = CInt(datos_catalogopc(2))

                    tam_pc = ficheros_pc(ficheros_pc.GetUpperBound(0)).Length

                Else
                    version_pc = 0
                    ' With no local file, versions start at 0, so the first accepted server file
                    ' must be version 1.
                    tam_pc = 0
                End If


                ' Walks every server file with this code. The first accepted version must be
                ' exactly the installed version + 1, and each later one exactly the last accepted
                ' + 1. Example: installed 3 with server files _1 to _6 accepts 4, 5 and 6, so
                ' version ends at 6 and tam_catalogos holds the three sizes added together. If _5
                ' is missing, the chain stops at 4.
                For Each fichero_servidor As FileInfo In datosFichero_dvd

                    ' A server file name with fewer than two underscores makes the indexing below
                    ' throw, which ends the whole scan with Nothing.
                    datos_catalogo_servidor = fichero_servidor.Name.Split("_"c)

                    If (datos_catalogo_servidor(0) & "_" & datos_catalogo_servidor(1)).Trim.ToUpper = codigo_fabricante.Trim.ToUpper Then

                        ' The version is the text of the third part before its first dot:
                        ' "abc_xyz_4.dls" gives 4.
                        version_servidor = CInt(datos_catalogo_servidor(2).Substring(0, datos_catalogo_servidor(2).IndexOf(".")))

                        If version_servidor = 1 Then
                            tam_catalogo_inicial = fichero_servidor.Length
                        End If

                        If version = 0 Then
                            If version_pc < version_servidor And version_pc = version_servidor - 1 Then
                                version = version_servidor
                                ' tam_catalogos is kept as a string and converted on each
                                ' addition, so the record receives a plain decimal total.
                                tam_catalogos = CStr(CDbl(tam_catalogos) + fichero_servidor.Length)
                            End If
                        ElseIf version_pc < version_servidor And version = version_servidor - 1 Then
                            version = version_servidor
                            tam_catalogos = CStr(CDbl(tam_catalogos) + fichero_servidor.Length)
                        End If

                    End If

                Next

                'comprobamos si se ha devuelto algun catalogo
                If version > 0 Then

                    'recuperamos la descripcion del fabricante
                    Dim datos() As String = catalogos_permitidos(i).Split("_"c)
                    ' Reached only when at least one newer version was found. Codes with nothing
                    ' to fetch get no record.
                    Dim desc As String = ""
                    Dim fabricante_abreviado As String = ""
                    Dim fabricante_completo As String = ""

                    ' A code of the form MAKER_CATALOG becomes a display name. For "ABC_XYZ",
                    ' "ABC" is looked up in gg_fabricantes, and "XYZ" in the table stored under
                    ' "ABC" in gg_fabricantes_catalogos. Each lookup falls back to the upper-cased
                    ' part when the key is absent or the value is blank, and the result is the two
                    ' parts joined by a space. A code of any other shape is used as it is.
                    If datos.Length = 2 Then

                        Dim fabricante_catalogo As New Hashtable

                        If gg_fabricantes.ContainsKey(datos(0).Trim.ToUpper) Then
                            fabricante_abreviado = CStr(gg_fabricantes.Item(datos(0).Trim.ToUpper))

                            If fabricante_abreviado.Trim.Length = 0 Then
                                fabricante_abreviado = datos(0).Trim.ToUpper
                            End If

                        Else
                            fabricante_abreviado = datos(0).Trim.ToUpper
                        End If


                        If gg_fabricantes_catalogos.ContainsKey(datos(0).Trim.ToUpper) Then

                            fabricante_catalogo = CType(gg_fabricantes_catalogos.Item(datos(0).Trim.ToUpper), Hashtable)

                            If fabricante_catalogo.ContainsKey(datos(1).Trim.ToUpper) Then
                                fabricante_completo = CStr(fabricante_catalogo.Item(datos(1).Trim.ToUpper))

                                If fabricante_completo.Trim.Length = 0 Then
                                    fabricante_completo = datos(1).Trim.ToUpper
                                End If

                            Else
                                fabricante_completo = datos(1).Trim.ToUpper
                            End If
                        Else
                            fabricante_completo = datos(1).Trim.ToUpper
                        End If

                        desc = fabricante_abreviado & " " & fabricante_completo

                    Else
                        desc = codigo_fabricante
                    End If

                    'guardamos los datos en la estructura del array
                    catalogos_servidor.Add(codigo_fabricante & "|" & version_pc & "|" & version & "|" & tam_catalogos & "|" & catalogos_permitidos(i) & "|" & tam_pc & "|" & desc)

                End If

            Next

            ' The loop wrote its records straight into the catalogos_servidor field; the caller
            ' assigns this same list to the field again.
            Return catalogos_servidor

        Catch ex As Exception
            escribirFicheroLog("PROCESO comprobarTamCatalogosDEPURAR: " & ex.ToString())
            Return Nothing
        End Try
    End Function

#End Region

#Region "Actualización de catálogos desde el servidor FTP"

    ''' <summary>
    ''' FTP route, with the same confirm-and-start sequence as actualizarCatalogosDECO. The records
    ''' come from comprobarTamCatalogosDECODVD, and the messages show their display name in field 6
    ''' instead of the code. The worker started here is actualizarCategoriasDEPURARDVD. An empty
    ''' result is logged as nothing to update, and the Finally logs the end of this step even while
    ''' the thread is still running.
    ''' </summary>
    Private Sub actualizarCatalogosDECODVD()
        Dim comprobarCatalogos As Boolean = False
        Dim tam_pc As Long = 0
        Dim tam_actualizar As Long = 0
        Dim confirmar As Boolean = True
        Try
            escribirFicheroLog("Inicio del proceso de actualización de catálogos por FTP.")

            'revisamos si hay algun catalogo a actualizar en el servidor
            catalogos_servidor = comprobarTamCatalogosDECODVD()

            If Not catalogos_servidor Is Nothing Then

                'comprobamos que haya algun catalogo 
                If catalogos_servidor.Count > 0 Then

                    Dim ficheros As String = String.Empty
                    Dim fichero_actualizar As String = String.Empty
                    Dim fabricante As String = String.Empty

                    ' The first record is split before the Select, so that the single-catalogue
                    ' messages can use its display name from datos(6).
                    Dim datos() As String = CStr(catalogos_servidor.Item(0)).Split("|"c)

                    'confirmamos si tenemos espacio libre en el pc
                    confirmar = tieneTamanoParaActualizar(catalogos_servidor, tam_actualizar)

                    ' confirmar was set just above by tieneTamanoParaActualizar, and the messages
                    ' below take their size figure from tam_actualizar.
                    Select Case catalogos_servidor.Count

                        Case 1

                            If confirmar = True Then

                                If Msg("Se van a cargar los catalogos del fabricante " & datos(6) & ". ¿Deseas continuar?", "Confirmación", botones.YesNo, iconos.Descarga, tipoMsg.msgGeneral, "", 0) = Mensaje.respuesta.Yes Then
                                    comprobarCatalogos = True
                                End If

                            Else

                                Dim tam_texto As String = ""
                                Dim mensaje_error As Boolean = True

                                ' Here tam_actualizar itself is overwritten with megabytes, the
                                ' Double quotient being rounded when assigned to the Long. It is
                                ' then formatted as in the server-folder route: 1536 MB gives
                                ' 1536/1024 = "1.5 GBs". This megabyte value is what
                                ' tam_actualizar holds when Retry passes it back to
                                ' tieneTamanoParaActualizar.
                                tam_actualizar = tam_actualizar / 1024 / 1024

                                If CStr(tam_actualizar).Length > 3 Then
                                    tam_texto = Math.Round(tam_actualizar / 1024, 1) & " GBs"
                                Else
                                    tam_texto = CInt(tam_actualizar) & " MBs"
                                End If

                                ' The loop ends only through Exit Do, after Retry with enough
                                ' space or after Cancel. The size text is not rebuilt between
                                ' retries.
                                Do While mensaje_error

                                    If Msg("Se van a cargar los catalogos del fabricante " & datos(6) & ". Para continuar con la misma debes de liberar " & tam_texto & ". ¿Deseas reintentar la actualización?", "Confirmación", botones.RetryCancel, iconos.Descarga, tipoMsg.msgGeneral, "", 0) = Mensaje.respuesta.reintentar Then

                                        confirmar = tieneTamanoParaActualizar(catalogos_servidor, tam_actualizar)

                                        If confirmar = True Then
                                            comprobarCatalogos = True
                                            Exit Do
                                        Else
                                            mensaje_error = True
                                        End If

                                    Else

                                        comprobarCatalogos = False
                                        Exit Do

                                    End If

                                Loop

                            End If

                        Case Is > 1

                            ' Collects display names rather than codes: separated by commas for
                            ' the info box, and by spaces for the out-of-space message.
                            For Each catalogo As String In catalogos_servidor
                                datos = catalogo.Split("|"c)
                                ficheros = ficheros & datos(6) & ", "
                                fabricante = fabricante & datos(6) & " "
                            Next

                            If confirmar = True Then

                                If Msg("Se van a cargar los catalogos de los fabricante", "Confirmación", botones.YesNo, iconos.Descarga, tipoMsg.msgConCajaInfo, ficheros, 0) = Mensaje.respuesta.Yes Then
                                    comprobarCatalogos = True
                                End If

                            Else

                                Dim tam_texto As String = ""
                                Dim mensaje_error As Boolean = True

                                tam_actualizar = tam_actualizar / 1024 / 1024

                                If CStr(tam_actualizar).Length > 3 Then
                                    tam_texto = Math.Round(tam_actualizar / 1024, 1) & " GBs"
                                Else
                                    tam_texto = CInt(tam_actualizar) & " MBs"
                                End If

                                Do While mensaje_error

                                    If Msg("No tienes suficiente espacio en el ordenador para continuar con la actualizacion de los catálogos de los fabricantes " & fabricante & ". Para continuar con la misma debes de liberar " & tam_texto & ". ¿Deseas reintentar la actualización?", "Confirmación", botones.RetryCancel, iconos.Descarga, tipoMsg.msgGeneral, "", 200) = Mensaje.respuesta.reintentar Then

                                        confirmar = tieneTamanoParaActualizar(catalogos_servidor, tam_actualizar)

                                        If confirmar = True Then
                                            comprobarCatalogos = True
                                            Exit Do
                                        Else
                                            mensaje_error = True
                                        End If

                                    Else
                                        comprobarCatalogos = False
                                        Exit Do
                                    End If

                                Loop

                            End If

                    End Select


                    If comprobarCatalogos = True Then

                        If comprobarProcesos() = False Then
                            Me.Close()
                            Return
                        End If

                        ' The worker uses the FTP session left open by the scan and decrypts the
                        ' connection data again for reconnections. This method returns at once.
                        hilo = New System.Threading.Thread(AddressOf actualizarCategoriasDEPURARDVD)

                        hilo.Start()

                    Else
                        Me.Close()

                    End If

                Else
                    ' An empty but valid scan result is logged, and the form closes with no
                    ' update.
                    escribirFicheroLog("No hay catalogos para actualizar.")
                    Me.Close()
                End If

            Else
                Me.Close()
            End If


        Catch ex As Exception
            escribirFicheroLog("ERROR PROCESO actualizarCatalogosDECODVD :" & ex.ToString())
        Finally
            escribirFicheroLog("Fin proceso.")
        End Try

    End Sub
#End Region

#Region "Comprobamos los catálogos autorizados que hay en el servidor FTP"

    ''' <summary>
    ''' Builds the pending-update records for the FTP route. It reads the machine key, the
    ''' authorized code list and the decrypted connection file, lists the FTP directory, and then
    ''' checks in MySQL that the machine and each catalogue are active. It then computes the same
    ''' version chain as the server-folder scan, sizing each file with GetLength, and puts the
    ''' catalogue size from the catalogos table in field 4. Each failing step logs and returns
    ''' Nothing, and the outer Finally closes the MySQL objects even after an early Return.
    ''' </summary>
    Private Function comprobarTamCatalogosDECODVD() As ArrayList

        Dim catalogos_permitidos() As String = Nothing
        Dim catalogos_autorizados As String = String.Empty
        Dim lector As StreamReader = Nothing
        Dim datos_ftp As String = String.Empty
        Dim servidor_mysql As String = String.Empty
        Dim clave_mysql As String = String.Empty
        Dim usuario_mysql As String = String.Empty
        Dim base_datos As String = String.Empty
        Dim ruta_ftp As String = String.Empty
        Dim lista_ficheros As String = String.Empty
        Dim ficheros_servidor() As String = Nothing
        Dim version_pc As Integer = 0
        Dim version_servidor As Integer = 0
        Dim version As Integer = 0
        Dim tam_catalogos As Long = 0
        Dim datos_catalogopc() As String = Nothing
        Dim datos_catalogo_servidor() As String = Nothing
        Dim tam_pc As Long = 0
        Dim tam_catalogo_inicial As Long = 0
        Dim directorio_ftp As String = ""
        Dim tam_mysql As Object = Nothing
        Dim conectado As Boolean

        Try
            Try
                'obtenemos la clave del equipo
                Try
                    ' GetComputerKey returns an ANSI string pointer. The copied key is kept in
                    ' gg_cdg_maquina, which the activation step in actualizarCatalogo uses later.
                    gg_cdg_maquina = Marshal.PtrToStringAnsi(GetComputerKey(Nothing))
                Catch ex As Exception
                    escribirFicheroLog("ERROR al obtener la clave del equipo: " & ex.ToString())
                    Return Nothing
                End Try

                Try
                    ' The authorized list comes from the global gg_catalogosAutorizados, not from
                    ' the registry.
                    catalogos_autorizados = Marshal.PtrToStringAnsi(Desencripta(gg_clave_desencripta, gg_catalogosAutorizados))
                    If catalogos_autorizados.Trim.Length > 0 Then
                        catalogos_permitidos = catalogos_autorizados.Split(";"c)
                        ' ReDim Preserve always drops the last split element, so the list is read
                        ' as ending with ';'. Example: "A_B;C_D;" gives the two codes A_B and C_D.
                        ReDim Preserve catalogos_permitidos(catalogos_permitidos.Length - 2)
                    End If

                    'desencriptamos el fichero con los datos de conexion
                    DesencriptaFichero(gg_clave_desencripta_indices, Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_grupo_enc), Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                    ' The group connection file is decrypted first. Only when that leaves no plain
                    ' file is the second encrypted file tried. If neither produces it, the scan
                    ' stops with a log line.
                    If Not File.Exists(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des)) Then
                        DesencriptaFichero(gg_clave_desencripta_indices, Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_enc), Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                    End If

                    If Not File.Exists(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des)) Then
                        escribirFicheroLog("No existe el fichero " & gg_fichero_ftp_catalogos_des)
                        Return Nothing
                    End If

                    lector = New StreamReader(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                    datos_ftp = lector.ReadToEnd()
                    lector.Close()
                    ' The plain connection data exists on disk only between decryption and this
                    ' read, and is deleted straight after. actualizarCategoriasDEPURARDVD decrypts
                    ' it again when it needs to reconnect.
                    File.Delete(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                Catch ex As Exception
                    escribirFicheroLog("ERROR al leer el fichero de conexión: " & ex.ToString())
                    Return Nothing
                End Try

                ' The MySQL server, user, password and database, and the FTP directory, are used
                ' below in the form these variables hold after this call.
                conexionFTP(datos_ftp, servidor_mysql, usuario_mysql, clave_mysql, base_datos, directorio_ftp)

                'obtenemos la lista de ficheros del FTP
                Try
                    ' The directory is set and listed twice. Only the second listing is kept, and
                    ' it is taken from the path that GetCurrentDirectory reports; that path is
                    ' also stored in ruta_ftp for the size queries.
                    conectado = SetCurrentDirectory(directorio_ftp)
                    ruta_ftp = Marshal.PtrToStringAnsi(GetCurrentDirectory())
                    lista_ficheros = Marshal.PtrToStringAnsi(GetFiles(directorio_ftp))
                    SetCurrentDirectory(directorio_ftp)
                    ruta_ftp = Marshal.PtrToStringAnsi(GetCurrentDirectory())
                    lista_ficheros = Marshal.PtrToStringAnsi(GetFiles(ruta_ftp))

                    If lista_ficheros.Trim.Length > 0 Then
                        ' GetFiles returns names separated by '?', sometimes with a trailing '?'.
                        ' That trailing '?' is cut off before splitting, so no empty name reaches
                        ' ordenarFicheros. An empty listing means there is nothing to update.
                        If lista_ficheros.LastIndexOf("?") + 1 = lista_ficheros.Length Then
                            lista_ficheros = lista_ficheros.Substring(0, lista_ficheros.LastIndexOf("?"))
                        End If
                        ficheros_servidor = ordenarFicheros(lista_ficheros.Split("?"c))
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    escribirFicheroLog("ERROR al obtener el listado de ficheros del FTP: " & ex.ToString())
                    Return Nothing
                End Try

                Try
                    ' The connection string is built from the decrypted values. A failed Open is
                    ' logged and returns Nothing.
                    gg_cnMySQL = New MySqlConnection("server=" & servidor_mysql & ";user id=" & usuario_mysql & ";database=" & base_datos & ";password=" & clave_mysql)
                    gg_cnMySQL.Open()
                Catch ex As Exception
                    escribirFicheroLog("ERROR al conectar con el servidor de catálogos: " & ex.ToString())
                    Return Nothing
                End Try

                ' An extra guard in case Open returned without an exception but the connection is
                ' still not open.
                If gg_cnMySQL.State = ConnectionState.Closed Then
                    escribirFicheroLog("No hay conexión con el servidor de catálogos.")
                    Return Nothing
                End If

                'comprobamos que el equipo este autorizado
                Try
                    gg_cmMySQL = gg_cnMySQL.CreateCommand()
                    ' Parameterized lookup of this machine's key. No row (Nothing) or a false
                    ' activo value both stop the scan as unauthorized. A NULL activo makes
                    ' Convert.ToBoolean throw, and that is logged as an error.
                    gg_cmMySQL.CommandText = "SELECT activo FROM equipos WHERE codigo_equipo = @equipo"
                    gg_cmMySQL.Parameters.AddWithValue("@equipo", gg_cdg_maquina)
                    Dim equipo_activo As Object = gg_cmMySQL.ExecuteScalar()
                    If equipo_activo Is Nothing Then
                        escribirFicheroLog("El equipo '" & gg_cdg_maquina & "' no está autorizado.")
                        Return Nothing
                    End If
                    Dim autorizado_equipo As Boolean = Convert.ToBoolean(equipo_activo)
                    If Not autorizado_equipo Then
                        escribirFicheroLog("El equipo '" & gg_cdg_maquina & "' no está autorizado.")
                        Return Nothing
                    End If
                Catch ex As Exception
                    escribirFicheroLog("ERROR al comprobar la autorización del equipo: " & ex.ToString())
                    Return Nothing
                End Try

                ' Runs before the loop whose description lookups read gg_fabricantes and
                ' gg_fabricantes_catalogos, with the FTP path as its source.
                obtenerDescripcionFabricanteCatalogo(ruta_ftp, False)

                Try
                    catalogos_servidor = New ArrayList

                    For i As Integer = 0 To catalogos_permitidos.Length - 1

                        Dim codigo_fabricante As String = catalogos_permitidos(i)
                        ' Per-code state is reset at the start of each pass, so versions and sizes
                        ' from the previous code do not leak into this record.
                        version = 0
                        tam_catalogos = 0
                        datos_catalogopc = Nothing
                        version_pc = 0
                        tam_pc = 0

                        ' The connection state is checked on each pass, and a closed connection
                        ' ends the whole scan.
                        If gg_cnMySQL.State = ConnectionState.Closed Then
                            escribirFicheroLog("No hay conexión con el servidor de catálogos.")
                            Return Nothing
                        End If

                        'comprobamos que el equipo tenga permiso para el catalogo
                        Dim autorizado As Boolean = True
                        ' A catalogue counts as authorized only when equipos_catalogos has a row
                        ' for this machine and code with activo true. Otherwise it is skipped
                        ' without a record or a log line. Each query builds a new command on
                        ' gg_cmMySQL.
                        gg_cmMySQL = gg_cnMySQL.CreateCommand()
                        gg_cmMySQL.CommandText = "SELECT activo FROM equipos_catalogos WHERE codigo_equipo = @equipo AND catalogo = @catalogo"
                        gg_cmMySQL.Parameters.AddWithValue("@equipo", gg_cdg_maquina)
                        gg_cmMySQL.Parameters.AddWithValue("@catalogo", codigo_fabricante)
                        Dim resultado As Object = gg_cmMySQL.ExecuteScalar()
                        If resultado Is Nothing Then
                            autorizado = False
                        Else
                            Dim catalogo_activo As Boolean = Convert.ToBoolean(resultado)
                            If Not catalogo_activo Then
                                autorizado = False
                            End If
                        End If

                        If autorizado Then

                            'comprobamos la version que hay en el pc
                            Dim directorio_importar As New DirectoryInfo(gg_rutaCatalogos)
                            ' Same rule as the server-folder scan: the last matching local .dls
                            ' file gives the installed version and size. A name without a third
                            ' '_' part throws and drops the whole scan through the Catch.
                            Dim ficheros_pc() As FileInfo = directorio_importar.GetFiles(codigo_fabricante & "*.dls")

                            If ficheros_pc.Length > 0 Then
                                datos_catalogopc = ficheros_pc(ficheros_pc.GetUpperBound(0)).Name.Replace(ficheros_pc(ficheros_pc.GetUpperBound(0)).Extension, "").Split("_"c)
                                version_pc = CInt(datos_catalogopc(2))
                                tam_pc = ficheros_pc(ficheros_pc.GetUpperBound(0)).Length
                            Else
                                version_pc = 0
                                tam_pc = 0
                            End If

                            For Each fichero_servidor As String In ficheros_servidor

                                datos_catalogo_servidor = fichero_servidor.Split("_"c)

                                ' Only names that split into exactly three parts on '_' are
                                ' considered. "abc_xyz_4.dls" counts, while a name with a fourth
                                ' part is skipped instead of throwing.
                                If datos_catalogo_servidor.Length = 3 AndAlso (datos_catalogo_servidor(0) & "_" & datos_catalogo_servidor(1)).Trim.ToUpper = codigo_fabricante.Trim.ToUpper Then

                                    version_servidor = CInt(datos_catalogo_servidor(2).Substring(0, datos_catalogo_servidor(2).IndexOf(".")))

                                    If version_servidor = 1 Then
                                        tam_catalogo_inicial = CLng(GetLength(ruta_ftp, fichero_servidor))
                                    End If

                                    If version = 0 Then
                                        ' Same chain rule as the server-folder scan: first
                                        ' installed + 1, then last accepted + 1. Each accepted
                                        ' file's size is requested from the FTP server and added
                                        ' to tam_catalogos.
                                        If version_pc < version_servidor AndAlso version_pc + 1 = version_servidor Then
                                            version = version_servidor
                                            tam_catalogos = tam_catalogos + CLng(GetLength(ruta_ftp, fichero_servidor))
                                        End If
                                    ElseIf version_pc < version_servidor And version = version_servidor - 1 Then
                                        version = version_servidor
                                        tam_catalogos = tam_catalogos + CLng(GetLength(ruta_ftp, fichero_servidor))
                                    End If

                                End If

                            Next

                            ' Only codes with at least one newer version reach the description and
                            ' size lookup below.
                            If version > 0 Then

                                'recuperamos la descripcion del fabricante
                                Dim datos() As String = catalogos_permitidos(i).Split("_"c)
                                Dim desc As String = ""
                                Dim fabricante_abreviado As String = ""
                                Dim fabricante_completo As String = ""

                                If datos.Length = 2 Then

                                    Dim fabricante_catalogo As New Hashtable

                                    If gg_fabricantes.ContainsKey(datos(0).Trim.ToUpper) Then
                                        fabricante_abreviado = CStr(gg_fabricantes.Item(datos(0).Trim.ToUpper))

                                        If fabricante_abreviado.Trim.Length = 0 Then
                                            fabricante_abreviado = datos(0).Trim.ToUpper
                                        End If

                                    Else
                                        fabricante_abreviado = datos(0).Trim.ToUpper
                                    End If

                                    If gg_fabricantes_catalogos.ContainsKey(datos(0).Trim.ToUpper) Then

                                        fabricante_catalogo = CType(gg_fabricantes_catalogos.Item(datos(0).Trim.ToUpper), Hashtable)

                                        If fabricante_catalogo.ContainsKey(datos(1).Trim.ToUpper) Then
                                            fabricante_completo = CStr(fabricante_catalogo.Item(datos(1).Trim.ToUpper))

                                            If fabricante_completo.Trim.Length = 0 Then
                                                fabricante_completo = datos(1).Trim.ToUpper
                                            End If

                                        Else
                                            fabricante_completo = datos(1).Trim.ToUpper
                                        End If
                                    Else
                                        fabricante_completo = datos(1).Trim.ToUpper
                                    End If

                                    desc = fabricante_abreviado & " " & fabricante_completo

                                Else
                                    desc = codigo_fabricante
                                End If

                                'recuperamos el tamano del catalogo en la base de datos
                                Try
                                    ' A catalogue with no row in catalogos is logged and skipped,
                                    ' and Continue For moves on to the next authorized code. An
                                    ' exception in this block drops only this catalogue, not the
                                    ' whole scan.
                                    gg_cmMySQL = gg_cnMySQL.CreateCommand()
                                    gg_cmMySQL.CommandText = "SELECT tamano FROM catalogos WHERE catalogo = @catalogo"
                                    gg_cmMySQL.Parameters.AddWithValue("@catalogo", codigo_fabricante)
                                    tam_mysql = gg_cmMySQL.ExecuteScalar()

                                    If tam_mysql Is Nothing Then
                                        escribirFicheroLog("No se encuentra el tamaño del catálogo " & codigo_fabricante & " no existe en el directorio.")
                                        Continue For
                                    End If

                                    'guardamos los datos de la estructura del catalogo
                                    catalogos_servidor.Add(codigo_fabricante & "|" & version_pc & "|" & version & "|" & tam_catalogos & "|" & tam_mysql & "|" & tam_pc & "|" & desc)
                                Catch ex As Exception
                                    escribirFicheroLog("ERROR al obtener el tamaño del catálogo: " & ex.ToString())
                                End Try

                            End If

                        End If

                    Next
                Catch ex As Exception
                    escribirFicheroLog("ERROR al revisar los catálogos del servidor: " & ex.ToString())
                    Return Nothing
                End Try

                ' The records are also left in the catalogos_servidor field; the Finally below
                ' runs before the caller receives them.
                Return catalogos_servidor

            Catch ex As Exception
                escribirFicheroLog("PROCESO comprobarTamCatalogosDECODVD : " & ex.ToString())
                Return Nothing
            End Try
        Finally
            ' Runs on every exit, including each early Return: it disposes the last command and
            ' closes the MySQL connection if it is open. The FTP session is left as it is for the
            ' worker.
            If gg_cmMySQL IsNot Nothing Then
                gg_cmMySQL.Dispose()
            End If
            If gg_cnMySQL IsNot Nothing AndAlso gg_cnMySQL.State = ConnectionState.Open Then
                gg_cnMySQL.Close()
            End If
        End Try
    End Function

#End Region

#Region "Realizamos las tareas de actualizacion para los catalogos de ACT"

    ''' <summary>
    ''' Worker-thread body for the server-folder route. For each record it copies the version files
    ''' from the server folder into gg_rutaCatalogos and merges each one with GenMod into the
    ''' previous full .dls, ending with code_target.dls. If that file opens through Conexion,
    ''' actualizarCatalogo exports and activates it. A failed or missing copy ends the whole run,
    ''' while a failed merge throws into the Catch, which restores the backup of the catalogue in
    ''' progress and closes the form.
    ''' </summary>
    Private Sub actualizarCategoriasDEPURAR()
        Dim fabricante As String = String.Empty
        Dim catalogo_fab As String = String.Empty
        Dim nombre_catalogo As String = String.Empty
        Dim extension As String = ""
        Dim tam_fichero As Decimal = 0
        Dim tam_actual As Long
        Dim version_actualizar_max As Integer
        Dim version_actualizar As Integer
        Dim nombre_fichero_origen As String
        Dim fichero_destino As String
        Dim nombre_fichero_destino As String
        Dim descripcion As String
        Dim datos_codigo() As String
        Dim datos() As String
        Dim nuevo_fichero As FileInfo

        Try

            For Each catalogo As String In catalogos_servidor

                UpdateProgressBar.Minimum = 0
                ' The progress maximum is the byte estimate from calcularTamanoProgreso. CInt
                ' throws OverflowException when the estimate exceeds Int32.MaxValue, and the Catch
                ' then handles it.
                UpdateProgressBar.Maximum = CInt(calcularTamanoProgreso(catalogo))
                UpdateProgressBar.Step = 5

                datos = catalogo.Split("|"c)

                ' Versions run from the installed one (field 1) to the target (field 2). The loop
                ' below fetches installed + 1 through target.
                version_actualizar = CInt(datos(1))
                version_actualizar_max = CInt(datos(2))

                datos_codigo = datos(0).Split("_"c)
                fabricante = datos_codigo(0)
                catalogo_fab = datos_codigo(1)
                ' Field 6 is the display name, and the descripcion read below is field 4; on this
                ' route field 4 holds the catalogue code, and actualizarCatalogo receives it for
                ' activation.
                nombre_catalogo = datos(6)

                'recuperamos los datos
                descripcion = datos(4)

                InfoLabel1.Text = traducir("Actualizando Fabricante: ") & " " & nombre_catalogo

                InfoLabel2.Text = traducir("Actualizando")

                ' With nothing installed, the origin name "code_0.dls" is never read, because
                ' version 1 replaces it before the first merge, and no backup is taken. Otherwise
                ' the installed file's attributes are reset to Normal, so the merge step can
                ' delete it, and crearCopiaCatalogoDLS saves the copy that the Catch restores.
                If datos(1) = 0 Then

                    nombre_fichero_origen = (datos(0) & "_0.dls").ToLower()

                Else

                    nombre_fichero_origen = (datos(0) & "_" & datos(1) & ".dls").ToLower

                    Dim fichero_nuevo As FileInfo = New FileInfo(gg_rutaCatalogos & nombre_fichero_origen)
                    fichero_nuevo.Attributes = FileAttributes.Normal

                    crearCopiaCatalogoDLS(fabricante, catalogo_fab, CStr(version_actualizar))

                End If

                'datos del catalogo que se utilizan para actualizar
                'el tamaño de la barra de progreso
                datosFichero = New Hashtable
                ' A fresh table for each catalogue, so tam_proceso starts from "0" and the timer
                ' never adds bytes from the previous catalogue.
                datosFichero.Add("cgf", fabricante)
                datosFichero.Add("ver", catalogo_fab)
                datosFichero.Add("cad", "")
                datosFichero.Add("tam_proceso", "0")
                datosFichero.Add("tam_real", tam_actual)

                ' The timer first fires after 500 ms and then every 500 ms. It is disposed after
                ' this catalogue's versions are done.
                timer_progress = New System.Threading.Timer(AddressOf actualizarProgressBar, Nothing, 500, 500)

                ' Version 1 is a complete catalogue and is copied as "code_1.dls". Later versions
                ' are copied without an extension as "code_i" and merged. Example with installed 3
                ' and target 5: "abc_xyz_4" merged with "abc_xyz_3.dls" gives "abc_xyz_4.dls" and
                ' both inputs are deleted; then "abc_xyz_5" merged with that gives
                ' "abc_xyz_5.dls".
                For i As Integer = datos(1) + 1 To datos(2)

                    If i = 1 Then
                        extension = ".dls"
                    Else
                        extension = ""
                    End If

                    nombre_fichero_destino = (datos(0) & "_" & i).ToLower() & extension
                    fichero_destino = (datos(0) & "_" & i & ".dls").ToLower()
                    ' The complete version 1 is the first merge's origin.
                    If i = 1 Then nombre_fichero_origen = fichero_destino

                    ' While the copy runs, the timer measures the file that is being copied.
                    datosFichero.Item("cad") = gg_rutaCatalogos & nombre_fichero_destino

                    ' The server file name is appended straight to the combined folder path, and
                    ' local names straight to gg_rutaCatalogos, so both folder values must end
                    ' with a separator. The copy overwrites any existing file and has its
                    ' attributes set to Normal. A failure is logged and returns from the whole
                    ' method; remaining catalogues are skipped and nothing is restored.
                    Try
                        'copiamos el fichero que hay en el servidor
                        File.Copy(Path.Combine(ruta_catalogos_servidor, gg_carpetaCatalogosCD) & nombre_fichero_destino, gg_rutaCatalogos & nombre_fichero_destino, True)

                        File.SetAttributes(gg_rutaCatalogos & nombre_fichero_destino, FileAttributes.Normal)
                    Catch ex As Exception
                        escribirFicheroLog("El catálogo " & gg_carpetaCatalogosCD & "\" & nombre_fichero_destino & " " & ex.ToString())
                        Return
                    End Try

                    'comprobamos si se ha copiado el catalogo
                    If System.IO.File.Exists(gg_rutaCatalogos & nombre_fichero_destino) = True Then

                        'cogemos el tamano real del fichero para sumarlo a la barra de progreso
                        nuevo_fichero = New FileInfo(gg_rutaCatalogos & nombre_fichero_destino)

                        ' The finished file size is added to tam_proceso, so the timer shows
                        ' completed work plus the current size of whatever file 'cad' points to
                        ' next.
                        tam_fichero = nuevo_fichero.Length

                        'sumamos el tamano a la barra de progreso
                        datosFichero.Item("tam_proceso") = CDec(datosFichero.Item("tam_proceso") + tam_fichero)

                        ' Version 1 needs no merge because it is already complete; each later
                        ' version is applied on top of the current origin.
                        If i > 1 Then

                            'ponemos el estado en el que esta procesando
                            InfoLabel1.Text = fabricante & "-" & catalogo_fab & "-" & traducir("Descomprimiendo A Partir Del Fichero ")

                            ' During the merge, the timer follows the output file as it grows.
                            datosFichero.Item("cad") = gg_rutaCatalogos & fichero_destino

                            'unimos catalogos
                            If Not GenMod(gg_rutaCatalogos & nombre_fichero_origen, gg_rutaCatalogos & nombre_fichero_destino, gg_rutaCatalogos & fichero_destino) = True Then
                                ' Any GenMod result other than True is turned into an exception,
                                ' so the Catch restores the backup and closes the form.
                                Throw New Exception
                            Else

                                'obtenemos el tamano del archivo unido
                                nuevo_fichero = New FileInfo(gg_rutaCatalogos & fichero_destino)
                                tam_fichero = nuevo_fichero.Length

                                'sumamos el tamano a la barra de progreso
                                datosFichero.Item("tam_proceso") = CDec(datosFichero.Item("tam_proceso") + tam_fichero)

                                ' After a successful merge, both inputs are removed and the output
                                ' becomes the origin of the next step. Only the newest full .dls
                                ' remains in the catalogue folder.
                                File.Delete(gg_rutaCatalogos & nombre_fichero_origen)
                                File.Delete(gg_rutaCatalogos & nombre_fichero_destino)

                                nombre_fichero_origen = fichero_destino

                            End If
                        End If
                    Else
                        ' A copy that reported no error but left no file also ends the whole run,
                        ' with no restore.
                        escribirFicheroLog("El catálogo " & gg_carpetaCatalogosCD & nombre_fichero_destino & " no existe en el directorio.")
                        Return
                    End If

                Next

                'desecha el timer para que no siga lanzando
                timer_progress.Dispose()

                'comprobamos que existe el catalogo
                If Conexion(fabricante & "_" & catalogo_fab & "_" & datos(2) & ".dls") Is Nothing Then
                    ' Conexion is given the target file name. Nothing means the file cannot be
                    ' opened, so the catalogue is only logged, without export or activation.
                    escribirFicheroLog("No existe el catalogo " & fabricante & "_" & catalogo_fab & "_" & datos(2) & ".dls")
                Else

                    'exportamos los datos del catalogo
                    actualizarCatalogo(fabricante, catalogo_fab, descripcion, datos(0), version_actualizar, version_actualizar_max, nombre_catalogo)

                    ' actualizarCatalogo works through gg_cnCatalogo, which is closed here once
                    ' that catalogue's export is finished.
                    gg_cnCatalogo.Close()

                End If

            Next

            ' Disposes the last catalogue's timer again; calling Dispose a second time on a
            ' System.Threading.Timer has no effect.
            timer_progress.Dispose()

            InfoLabel1.Text = traducir("Proceso Finalizado...")

            UpdateProgressBar.Visible = False
            InfoLabel2.Visible = False

            ' The window state is reset only after every catalogue has been processed.
            Me.WindowState = FormWindowState.Normal

        Catch exc As System.Threading.ThreadAbortException

        Catch ex As Exception
            ' Restores the .dls backup of the catalogue that was being processed when the
            ' exception occurred. The form then closes from this worker thread, which is possible
            ' because the cross-thread check was turned off in Load.
            restaurarCopiaCatalogoDLS(fabricante, catalogo_fab, CStr(version_actualizar))
            escribirFicheroLog("PROCESO actualizarCategoriasDEPURAR : " & ex.ToString)
            Me.Close()
        End Try
    End Sub

#End Region

#Region "Realizamos las tareas de actualizacion de los catalogos desde el FTP"

    ''' <summary>
    ''' Worker-thread body for the FTP route, parallel to actualizarCategoriasDEPURAR. It downloads
    ''' each version with up to three attempts and reconnects when the FTP session drops. A backup
    ''' is taken for every catalogue, even when nothing is installed, and the timer is disposed once
    ''' after all catalogues. At the end it disconnects and reports what
    ''' gg_catalogos_error_actualizacion holds.
    ''' </summary>
    Private Sub actualizarCategoriasDEPURARDVD()
        Dim tam_actual As Long
        Dim datos_ftp As String = String.Empty
        Dim fabricante As String = String.Empty
        Dim catalogo_fab As String = String.Empty
        Dim nombre_catalogo As String = String.Empty
        Dim descripcion As String = String.Empty
        Dim intentos As Integer = 0
        Dim descargado As Boolean = False
        Dim nombre_fichero_origen As String = String.Empty
        Dim version_actualizar As Integer = 0
        Dim version_actualizar_max As Integer = 0
        Dim extension As String = String.Empty
        Dim nombre_fichero_destino As String = String.Empty
        Dim fichero_destino As String = String.Empty
        Dim ruta_ftp As String = String.Empty
        Dim tam_fichero As Decimal = 0
        Dim lector As StreamReader = Nothing
        Dim datos() As String
        Dim datos_codigo() As String
        Dim nuevo_fichero As FileInfo

        Try
            ' The connection data is decrypted again here so that conexionFTP can reconnect in the
            ' middle of a download. The plain file is deleted right after it is read.
            Try
                'desencriptamos el fichero con los datos de conexion
                DesencriptaFichero(gg_clave_desencripta_indices, Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_grupo_enc), Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                ' Same fallback as the scan: the group file first, then the second encrypted file.
                ' If neither produces the plain file, the worker ends before touching any
                ' catalogue.
                If Not File.Exists(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des)) Then
                    DesencriptaFichero(gg_clave_desencripta_indices, Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_enc), Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                End If

                If Not File.Exists(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des)) Then
                    escribirFicheroLog("No existe el fichero " & gg_fichero_ftp_catalogos_des)
                    Return
                End If

                lector = New StreamReader(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                datos_ftp = lector.ReadToEnd()
                lector.Close()
                File.Delete(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))

                ' ruta_ftp is the FTP server's current directory, which the scan set to the
                ' catalogue directory, and every download takes its files from there.
                ruta_ftp = Marshal.PtrToStringAnsi(GetCurrentDirectory())
            Catch ex As Exception
                escribirFicheroLog("ERROR al leer el fichero de conexión: " & ex.ToString())
                Return
            End Try

            For Each catalogo As String In catalogos_servidor

                UpdateProgressBar.Minimum = 0
                UpdateProgressBar.Maximum = CInt(calcularTamanoProgreso(catalogo))
                UpdateProgressBar.Step = 5

                datos = catalogo.Split("|"c)

                version_actualizar = CInt(datos(1))
                version_actualizar_max = CInt(datos(2))

                datos_codigo = datos(0).Split("_"c)
                fabricante = datos_codigo(0)
                catalogo_fab = datos_codigo(1)
                nombre_catalogo = datos(6)
                descripcion = datos(4)

                ' The backup is taken before anything is downloaded, so the Catch can restore this
                ' catalogue whatever step fails.
                crearCopiaCatalogoDLS(fabricante, catalogo_fab, CStr(version_actualizar))

                InfoLabel1.Text = traducir("Descargando Fabricante: ") & " " & nombre_catalogo

                InfoLabel2.Text = traducir("Actualizando")

                If datos(1) = 0 Then
                    nombre_fichero_origen = (datos(0) & "_0.dls").ToLower()
                    Dim fichero_nuevo As New FileInfo(gg_rutaCatalogos & nombre_fichero_origen)
                Else
                    ' When a catalogue is installed, its file attributes are reset to Normal so
                    ' the merge step can delete it.
                    nombre_fichero_origen = (datos(0) & "_" & datos(1) & ".dls").ToLower()
                    Dim fichero_actual As New FileInfo(gg_rutaCatalogos & nombre_fichero_origen)
                    fichero_actual.Attributes = FileAttributes.Normal
                End If

                'datos del catalogo que se utilizan para actualizar
                'el tamaño de la barra de progreso
                datosFichero = New Hashtable
                datosFichero.Add("cgf", fabricante)
                datosFichero.Add("ver", catalogo_fab)
                datosFichero.Add("cad", "")
                datosFichero.Add("tam_proceso", "0")
                datosFichero.Add("tam_real", tam_actual)

                ' On this route the timer fires every 100 ms.
                timer_progress = New System.Threading.Timer(AddressOf actualizarProgressBar, Nothing, 100, 100)

                ' Same version rule as the server-folder route: version 1 arrives complete as
                ' .dls, and later versions arrive without an extension and are merged.
                For i As Integer = datos(1) + 1 To datos(2)

                    If i = 1 Then
                        extension = ".dls"
                    Else
                        extension = ""
                    End If

                    nombre_fichero_destino = (datos(0) & "_" & i).ToLower() & extension
                    fichero_destino = (datos(0) & "_" & i & ".dls").ToLower()
                    ' The complete version 1 is the first merge's origin.
                    If i = 1 Then nombre_fichero_origen = fichero_destino

                    datosFichero.Item("cad") = gg_rutaCatalogos & nombre_fichero_destino

                    'intentamos la descarga hasta tres veces
                    intentos = 0
                    ' A failed attempt deletes any partial file. If IsConnectionOpen reports the
                    ' session lost, conexionFTP reconnects with the saved data. Trace: fail, fail,
                    ' succeed gives intentos 1, 2, 3 and ends with descargado True; three failures
                    ' end with it False. After a failed reconnect, Exit For leaves this
                    ' catalogue's version loop, not only this Do loop, and skips the message
                    ' below.
                    Do
                        descargado = GetFile(ruta_ftp, nombre_fichero_destino, gg_rutaCatalogos & nombre_fichero_destino)

                        If Not descargado Then
                            File.Delete(gg_rutaCatalogos & nombre_fichero_destino)

                            If Not IsConnectionOpen() Then
                                escribirFicheroLog("Se ha perdido la conexión con el FTP. Reconectando...")

                                If Not conexionFTP(datos_ftp, "", "", "", "", "") Then
                                    escribirFicheroLog("No se ha podido reconectar con el FTP.")
                                    Msg("Se ha perdido la conexión con el servidor. Inténtalo más tarde.", "Confirmación", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "", 0)
                                    Exit For
                                End If
                            End If
                        End If

                        intentos = intentos + 1
                    Loop Until intentos = 3 Or descargado

                    ' After three failed attempts, the user is told which version number failed,
                    ' and the remaining versions of this catalogue are skipped. The target file is
                    ' then missing, so the Conexion check below only logs it.
                    If Not descargado Then
                        escribirFicheroLog("No se ha podido descargar el fichero " & nombre_fichero_destino & " no existe en el directorio.")
                        File.Delete(gg_rutaCatalogos & nombre_fichero_destino)
                        Msg("No se ha podido descargar el catálogo " & nombre_catalogo & " [fichero " & i & "]", traducir("Error en la descarga del catálogo") & " " & fabricante & "-" & catalogo_fab & ".", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "", 0)
                        Exit For
                    End If

                    'cogemos el tamano real del fichero para sumarlo a la barra de progreso
                    nuevo_fichero = New FileInfo(gg_rutaCatalogos & nombre_fichero_destino)
                    ' The downloaded size is added to tam_proceso, in the same way as in the
                    ' server-folder route.
                    tam_fichero = nuevo_fichero.Length
                    datosFichero.Item("tam_proceso") = CDec(datosFichero.Item("tam_proceso") + tam_fichero)

                    ' Same merge rule as the server-folder route: both inputs are deleted and the
                    ' output becomes the next origin.
                    If i > 1 Then

                        InfoLabel1.Text = nombre_catalogo & "-" & traducir("Descomprimiendo A Partir Del Fichero ")

                        datosFichero.Item("cad") = gg_rutaCatalogos & fichero_destino

                        'unimos catalogos
                        If Not GenMod(gg_rutaCatalogos & nombre_fichero_origen, gg_rutaCatalogos & nombre_fichero_destino, gg_rutaCatalogos & fichero_destino) = True Then
                            ' A failed merge throws into the Catch, which restores the backup of
                            ' this catalogue and closes the form.
                            Throw New Exception
                        Else
                            nuevo_fichero = New FileInfo(gg_rutaCatalogos & fichero_destino)
                            tam_fichero = nuevo_fichero.Length
                            datosFichero.Item("tam_proceso") = CDec(datosFichero.Item("tam_proceso") + tam_fichero)

                            File.Delete(gg_rutaCatalogos & nombre_fichero_origen)
                            File.Delete(gg_rutaCatalogos & nombre_fichero_destino)

                            nombre_fichero_origen = fichero_destino
                        End If
                    End If

                Next

                'comprobamos que existe el catalogo
                If Conexion(fabricante & "_" & catalogo_fab & "_" & datos(2) & ".dls") Is Nothing Then
                    ' A missing target, for example after a skipped download, ends here with a log
                    ' line. No restore call is made on this path.
                    escribirFicheroLog("No existe el catalogo " & fabricante & "_" & catalogo_fab & "_" & datos(2) & ".dls")
                Else
                    actualizarCatalogo(fabricante, catalogo_fab, descripcion, datos(0), version_actualizar, version_actualizar_max, nombre_catalogo)
                End If

            Next

            ' Only the most recently created timer is disposed here, after every catalogue. The
            ' FTP session is closed next.
            timer_progress.Dispose()

            DesconectarFtp()

            ' Reports the contents of gg_catalogos_error_actualizacion. A single entry is named in
            ' a plain message, and several are joined by line breaks in the info box.
            Dim errores As String = ""
            Dim catalogo_error As String = ""

            'avisamos de los catalogos que no se han podido actualizar
            If gg_catalogos_error_actualizacion.Count = 1 Then
                catalogo_error = CStr(gg_catalogos_error_actualizacion(0))
                Msg("No se ha podido actualizar el catálogo " & catalogo_error & ". Vuelve a intentarlo más tarde.", "Confirmación", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "", 0)
            ElseIf gg_catalogos_error_actualizacion.Count > 1 Then
                For Each fichero_error As String In gg_catalogos_error_actualizacion
                    errores = errores & fichero_error & vbCrLf
                Next
                Msg("No se han podido actualizar los siguientes catálogos.", "Confirmación", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgConCajaInfo, errores.Trim(), 0)
            End If

            InfoLabel1.Text = traducir("Proceso Finalizado...")

            UpdateProgressBar.Visible = False
            InfoLabel2.Visible = False

            Me.WindowState = FormWindowState.Normal

        Catch exc As System.Threading.ThreadAbortException
            ' A cancelled thread is logged; unlike other exceptions, it does not restore or close.
            escribirFicheroLog("PROCESO actualizarCategoriasDEPURARDVD (hilo cancelado): " & exc.ToString())
        Catch ex As Exception
            ' Restores the .dls backup of the catalogue in progress, then closes the form from
            ' this worker thread.
            restaurarCopiaCatalogoDLS(fabricante, catalogo_fab, CStr(version_actualizar))
            escribirFicheroLog("PROCESO actualizarCategoriasDEPURAR : " & ex.ToString)
            Me.Close()
        End Try
    End Sub

#End Region

#Region "Calculamos el tamano maximo de la barra de progreso"

    ''' <summary>
    ''' Estimates the total bytes written for one record; the result becomes the progress maximum.
    ''' The formula is the installed size times the number of versions to apply, plus the download
    ''' bytes in field 3, because each merge writes a full catalogue. Example: installed 100,000,000
    ''' bytes, versions 3 to 5, download 30,000,000, gives 100,000,000 × 2 + 30,000,000 =
    ''' 230,000,000.
    ''' </summary>
    Private Function calcularTamanoProgreso(ByVal catalogo As String) As Long
        Dim datos() As String
        Dim tam_total As Long = 0
        Dim fichero As FileInfo

        Try
            datos = catalogo.Split("|"c)

            ' When field 5 is 0, the installed size is read from "code_installed.dls" if that file
            ' exists; otherwise only the download total counts. The string fields are converted to
            ' numbers implicitly.
            If datos(5) = 0 Then
                fichero = New FileInfo(gg_rutaCatalogos & datos(0) & "_" & datos(1) & ".dls")

                If fichero.Exists Then
                    tam_total = fichero.Length * (datos(2) - datos(1)) + datos(3)
                Else
                    tam_total = 0 * (datos(2) - datos(1)) + datos(3)
                End If
            Else
                tam_total = datos(5) * (datos(2) - datos(1)) + datos(3)
            End If

            Return tam_total

        Catch ex As Exception
            ' On error, the value computed so far is returned, which is 0 unless the last
            ' assignment succeeded.
            escribirFicheroLog("PROCESO calcularTamanoProgreso : " & ex.ToString())
            Return tam_total
        End Try
    End Function

#End Region

#Region "Contamos los registros a exportar del catalogo"

    ''' <summary>
    ''' Adds up the row counts of Imagenes, Miniaturas, Documentos and Recetas in the catalogue
    ''' database, giving the progress maximum for actualizarCatalogo. Opens gg_cnCatalogo if it is
    ''' closed and leaves it open. On error, the partial total is returned: for example 500 if
    ''' Imagenes counted 500 and the Miniaturas query failed.
    ''' </summary>
    Private Function contarRegistrosCatalogo() As Long
        Dim total As Long = 0

        Try
            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If

            gg_cm = gg_cnCatalogo.CreateCommand()
            gg_cm.CommandText = "SELECT COUNT(*) FROM Imagenes"
            total = CLng(gg_cm.ExecuteScalar())

            gg_cm = gg_cnCatalogo.CreateCommand()
            gg_cm.CommandText = "SELECT COUNT(*) FROM Miniaturas"
            total = total + gg_cm.ExecuteScalar()

            gg_cm = gg_cnCatalogo.CreateCommand()
            gg_cm.CommandText = "SELECT COUNT(*) FROM Documentos"
            total = total + gg_cm.ExecuteScalar()

            gg_cm = gg_cnCatalogo.CreateCommand()
            gg_cm.CommandText = "SELECT COUNT(*) FROM Recetas"
            total = total + gg_cm.ExecuteScalar()

            Return total

        Catch ex As Exception
            escribirFicheroLog("PROCESO contarRegistrosCatalogo : " & ex.ToString())
            Return total
        End Try
    End Function

#End Region

#Region "Exportamos los datos del catalogo a las carpetas del decodificador"

    ''' <summary>
    ''' Exports one updated catalogue from gg_cnCatalogo into folders under gg_rutaCatalogosDeco,
    ''' then activates it. It first backs up the existing export with crearCopiaCatalogoDECO, then
    ''' runs one step per kind of content, each inside its own Try. A failing step calls
    ''' guardarArrayCatalogo with "maker_catalog", logs, calls restaurarCopiaCatalogo and returns,
    ''' so later steps never run. Only when every step and the activation succeed is the saved
    ''' config moved back and the backups deleted.
    ''' </summary>
    Private Sub actualizarCatalogo(ByVal fabricante As String, ByVal catalogo As String, ByVal descripcion As String, ByVal codigo As String, ByVal version_actual As Integer, ByVal version_max As Integer, ByVal nombre_catalogo As String)
        Dim carpeta_catalogo As String = String.Empty
        Dim carpeta_fabricante As String = String.Empty
        Dim carpeta_imagenes As String = String.Empty
        Dim carpeta_documentos As String
        Dim ruta As String = String.Empty
        Dim contador As Integer = 0
        Dim comando As OleDbCommand = Nothing
        Dim comando_fichero As OleDbCommand = Nothing
        Dim adaptador As OleDbDataAdapter
        Dim adaptador_info As OleDbDataAdapter = Nothing
        Dim ds As DataSet = Nothing
        Dim ds_info As DataSet = Nothing
        Dim fila As DataRow = Nothing
        Dim datos_fichero() As Byte = Nothing
        Dim fs As FileStream
        Dim exportados As New Hashtable
        Dim grafico As Graphics
        Dim fuente As System.Drawing.Font
        Dim ancho_disponible As Integer
        Dim ancho As Integer
        Dim exportar As Boolean
        Dim activado As Boolean

        Try
            InfoLabel1.Text = traducir("Actualizando catálogo") & " " & nombre_catalogo.ToUpper

            UpdateProgressBar.Minimum = 0
            ' A single counter, contador, advances through the image, miniature and document loops
            ' against this maximum.
            UpdateProgressBar.Maximum = CInt(contarRegistrosCatalogo())
            UpdateProgressBar.Step = 5

            ' Available label width in pixels. Any path wider than this minus 15 px is shown as
            ' the deco root, then "...\", then the file name.
            ancho_disponible = Me.Width - InfoLabel2.Location.X
            grafico = InfoLabel2.CreateGraphics()
            fuente = InfoLabel2.Font

            'copia de seguridad del catalogo
            Try
                InfoLabel2.Text = traducir("Creando copia de seguridad del catálogo...")
                InfoLabel2.Refresh()

                ' A False result stops with a message and no restore call; nothing has been
                ' written to the export folders at this point.
                If Not crearCopiaCatalogoDECO(fabricante, catalogo) Then
                    Msg("No se ha podido crear la copia de seguridad del catálogo.", "Actualización de catálogos", botones.OKOnly, iconos.Alerta, tipoMsg.msgGeneral, "", 0)
                    Return
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR copia catálogo: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            InfoLabel1.Text = traducir("Exportando el catálogo " & nombre_catalogo)

            'creamos las carpetas del catalogo
            Try
                ' The folder names come from the Configuracion table in the catalogue database. A
                ' NULL value makes CStr throw, which leads to the restore path. An empty name
                ' stops with a log line only, without a restore.
                comando = New OleDbCommand("SELECT CarpetaFabricante FROM Configuracion", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If
                carpeta_fabricante = CStr(comando.ExecuteScalar())

                If carpeta_fabricante Is DBNull.Value Then
                    escribirFicheroLog("No existe la carpeta del fabricante.")
                    Return
                End If

                If carpeta_fabricante.ToString().Trim.Length = 0 Then
                    escribirFicheroLog("La carpeta del fabricante está vacía.")
                    Return
                End If

                comando = New OleDbCommand("SELECT CarpetaCatalogo FROM Configuracion", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If
                carpeta_catalogo = CStr(comando.ExecuteScalar())

                If carpeta_catalogo Is DBNull.Value Then
                    escribirFicheroLog("No existe la carpeta del catálogo.")
                    Return
                End If

                If carpeta_catalogo.ToString().Trim.Length = 0 Then
                    escribirFicheroLog("La carpeta del catálogo está vacía.")
                    Return
                End If

                ' Exported layout: deco root\maker folder\catalogue folder. The images, the
                ' Miniaturas folder, the documents and the Sonidos folder sit below it.
                Directory.CreateDirectory(gg_rutaCatalogosDeco & carpeta_fabricante & "\" & carpeta_catalogo)

                comando = New OleDbCommand("SELECT CarpetaImagenes FROM Configuracion", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If
                carpeta_imagenes = CStr(comando.ExecuteScalar())

                ruta = gg_rutaCatalogosDeco & carpeta_fabricante & "\" & carpeta_catalogo & "\" & carpeta_imagenes
                Directory.CreateDirectory(ruta)
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR creando carpetas: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos las imagenes
            Try
                ruta = gg_rutaCatalogosDeco & carpeta_fabricante & "\" & carpeta_catalogo & "\" & carpeta_imagenes
                Directory.CreateDirectory(ruta)

                adaptador = New OleDbDataAdapter("SELECT Imagen, Codigo FROM Imagenes", gg_cnCatalogo)
                ds = New DataSet

                InfoLabel2.Text = traducir("Exportando imágenes...")
                InfoLabel2.Refresh()

                adaptador.Fill(ds, "Tabla")
                ' exportados is cleared for each table, so codes are tracked per table.
                exportados.Clear()

                ' Images are written once per Codigo. The first row with a given code is exported;
                ' later rows with the same code only advance the counter.
                For Each fila In ds.Tables("Tabla").Rows
                    exportar = False

                    If exportados.Count <> 0 Then
                        If Not exportados.ContainsKey(fila(1)) Then
                            exportados.Add(fila(1), "")
                            exportar = True
                        End If
                    Else
                        exportados.Add(fila(1), "")
                        exportar = True
                    End If

                    If exportar Then
                        ' When descomprimir returns Nothing, the stored bytes are written
                        ' unchanged.
                        datos_fichero = descomprimir(CType(fila(0), Byte()))
                        If datos_fichero Is Nothing Then
                            datos_fichero = CType(fila(0), Byte())
                        End If

                        ' rutaExportacion throws when the Codigo value would place the file
                        ' outside the images folder, which sends this step to its restore path.
                        fs = File.Create(rutaExportacion(ruta, ruta & "\" & fila(1) & ".jpg"))
                        fs.Write(datos_fichero, 0, datos_fichero.Length)
                        fs.Close()

                        ' The label is set according to the measured width against
                        ' ancho_disponible, then refreshed at once.
                        ancho = CInt(grafico.MeasureString(ruta & "\" & fila(1) & ".jpg", fuente).Width)
                        If ancho > ancho_disponible - 15 Then
                            InfoLabel2.Text = gg_rutaCatalogosDeco & "...\" & fila(1) & ".jpg"
                        Else
                            InfoLabel2.Text = ruta & "\" & fila(1) & ".jpg"
                        End If
                        InfoLabel2.Refresh()
                    End If

                    ds.Dispose()

                    contador = contador + 1
                    ' Value changes only while it is below Maximum, so counts beyond the estimate
                    ' never raise an out-of-range error.
                    If UpdateProgressBar.Maximum > contador Then
                        UpdateProgressBar.Value = contador
                    End If

                    liberaMemoria()
                Next

                ds.Clear()
                ds.Dispose()
                liberaMemoria()
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando imágenes: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos las miniaturas
            Try
                ' Miniatures always go into a fixed "Miniaturas" folder, as .bmp files named by
                ' Codigo.
                ruta = gg_rutaCatalogosDeco & carpeta_fabricante & "\" & carpeta_catalogo & "\Miniaturas"
                Directory.CreateDirectory(ruta)

                adaptador = New OleDbDataAdapter("SELECT Miniatura, Codigo FROM Miniaturas", gg_cnCatalogo)
                ds = New DataSet

                InfoLabel2.Text = traducir("Exportando imágenes...")
                InfoLabel2.Refresh()

                adaptador.Fill(ds, "Tabla")
                exportados.Clear()

                For Each fila In ds.Tables("Tabla").Rows
                    exportar = False

                    If exportados.Count <> 0 Then
                        If Not exportados.ContainsKey(fila(1)) Then
                            exportados.Add(fila(1), "")
                            exportar = True
                        End If
                    Else
                        exportados.Add(fila(1), "")
                        exportar = True
                    End If

                    If exportar Then
                        datos_fichero = descomprimir(CType(fila(0), Byte()))
                        If datos_fichero Is Nothing Then
                            datos_fichero = CType(fila(0), Byte())
                        End If

                        fs = File.Create(rutaExportacion(ruta, ruta & "\" & fila(1) & ".bmp"))
                        fs.Write(datos_fichero, 0, datos_fichero.Length)
                        fs.Close()

                        ancho = CInt(grafico.MeasureString(ruta & "\" & fila(1) & ".bmp", fuente).Width)
                        If ancho > ancho_disponible - 15 Then
                            InfoLabel2.Text = gg_rutaCatalogosDeco & "...\" & fila(1) & ".bmp"
                        Else
                            InfoLabel2.Text = ruta & "\" & fila(1) & ".bmp"
                        End If
                        InfoLabel2.Refresh()
                    End If

                    contador = contador + 1
                    If UpdateProgressBar.Maximum > contador Then
                        UpdateProgressBar.Value = contador
                    End If
                Next
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando miniaturas: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos los documentos
            Try
                ' The documents folder name is read from Configuracion, in the same way as the
                ' other folder names.
                comando = New OleDbCommand("SELECT CarpetaDocumentos FROM Configuracion", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If
                carpeta_documentos = CStr(comando.ExecuteScalar())

                ruta = gg_rutaCatalogosDeco & carpeta_fabricante & "\" & carpeta_catalogo & "\" & carpeta_documentos
                Directory.CreateDirectory(ruta)

                adaptador = New OleDbDataAdapter("SELECT Documento, Nombre FROM Documentos", gg_cnCatalogo)
                ds = New DataSet

                InfoLabel2.Text = traducir("Exportando imágenes...")

                adaptador.Fill(ds, "Tabla")

                ' Documents are written under their Nombre value with no duplicate check; a
                ' repeated name overwrites the earlier file.
                For Each fila In ds.Tables("Tabla").Rows
                    datos_fichero = descomprimir(CType(fila(0), Byte()))
                    If datos_fichero Is Nothing Then
                        datos_fichero = CType(fila(0), Byte())
                    End If

                    fs = File.Create(rutaExportacion(ruta, ruta & "\" & fila(1)))
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()

                    ancho = CInt(grafico.MeasureString(ruta & "\" & fila(1), fuente).Width)
                    If ancho > ancho_disponible - 15 Then
                        InfoLabel2.Text = gg_rutaCatalogosDeco & "...\" & fila(1)
                    Else
                        InfoLabel2.Text = ruta & "\" & fila(1)
                    End If
                    InfoLabel2.Refresh()

                    contador = contador + 1
                    If UpdateProgressBar.Maximum > contador Then
                        UpdateProgressBar.Value = contador
                    End If
                Next

                liberaMemoria()

                ' From this point, ruta is the catalogue root, and every later step writes into
                ' it.
                ruta = gg_rutaCatalogosDeco & carpeta_fabricante & "\" & carpeta_catalogo
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando documentos: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos el logo
            Try
                InfoLabel2.Text = ruta & "\logo"
                comando_fichero = New OleDbCommand("SELECT Logo FROM Configuracion", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If

                ' The blob is read once to be decompressed, and read a second time when it turns
                ' out not to be compressed. A NULL Logo fails the Byte() cast and goes to the
                ' restore path.
                datos_fichero = descomprimir(CType(comando_fichero.ExecuteScalar(), Byte()))
                If datos_fichero Is Nothing Then
                    datos_fichero = CType(comando_fichero.ExecuteScalar(), Byte())
                End If

                If datos_fichero IsNot Nothing Then
                    fs = File.Create(ruta & "\logo.jpg")
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando logo: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos la cabecera
            Try
                InfoLabel2.Text = ruta & "\cabecera.jpg"
                comando_fichero = New OleDbCommand("SELECT Cabecera FROM Configuracion", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If

                datos_fichero = descomprimir(CType(comando_fichero.ExecuteScalar(), Byte()))
                If datos_fichero Is Nothing Then
                    datos_fichero = CType(comando_fichero.ExecuteScalar(), Byte())
                End If

                If datos_fichero IsNot Nothing Then
                    fs = File.Create(ruta & "\cabecera.jpg")
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando cabecera: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos la informacion del catalogo
            Try
                InfoLabel2.Text = traducir("Exportando información del catálogo...")
                InfoLabel2.Refresh()

                adaptador_info = New OleDbDataAdapter("SELECT Fichero, Texto FROM Informacion", gg_cnCatalogo)
                ds_info = New DataSet
                adaptador_info.Fill(ds_info, "Tabla")

                If ds_info.Tables("Tabla").Rows.Count > 0 Then
                    ' Only the first Informacion row is used. An empty file "info_<Fichero>" is
                    ' created, then Texto is appended to it as one line.
                    Dim fichero_info As StreamWriter = File.CreateText(rutaExportacion(ruta, ruta & "\info_" & ds_info.Tables("Tabla").Rows(0)("Fichero")))
                    fichero_info.Close()

                    Dim escritor As StreamWriter = File.AppendText(rutaExportacion(ruta, ruta & "\info_" & ds_info.Tables("Tabla").Rows(0)("Fichero")))
                    escritor.WriteLine(ds_info.Tables("Tabla").Rows(0)("Texto"))
                    escritor.Close()
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando información: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos las recetas
            Try
                Dim adaptador_exportadas As New OleDbDataAdapter("SELECT Id FROM RecetasExportadas", gg_cnCatalogo)
                Dim ds_exportadas As New DataSet
                adaptador_exportadas.Fill(ds_exportadas, "Tabla")

                ' When RecetasExportadas has no rows, the rows of FicherosRecetas are written as
                ' files under their names. Otherwise a text file is built for each row of Recetas.
                Dim num_registros As Integer = ds_exportadas.Tables("Tabla").Rows.Count

                If num_registros = 0 Then

                    adaptador_info = New OleDbDataAdapter("SELECT Nombre, cad FROM FicherosRecetas", gg_cnCatalogo)
                    ds_info.Clear()
                    adaptador_info.Fill(ds_info, "Tabla")

                    Dim num_filas As Integer = ds.Tables("Tabla").Rows.Count

                    For Each fila_fichero As DataRow In ds_info.Tables("Tabla").Rows
                        InfoLabel2.Text = ruta & "\" & fila_fichero("Nombre")

                        datos_fichero = CType(fila_fichero("cad"), Byte())
                        datos_fichero = descomprimir(datos_fichero)
                        If datos_fichero Is Nothing Then
                            datos_fichero = CType(fila_fichero("cad"), Byte())
                        End If

                        fs = File.Create(rutaExportacion(ruta, ruta & "\" & fila_fichero("Nombre")))
                        fs.Write(datos_fichero, 0, datos_fichero.Length)
                        fs.Close()
                    Next

                Else

                    InfoLabel2.Text = traducir("Exportando recetas...")

                    Dim adaptador_recetas As New OleDbDataAdapter("SELECT Id, Descripcion FROM Recetas", gg_cnCatalogo)
                    Dim ds_recetas As New DataSet
                    adaptador_recetas.Fill(ds_recetas, "Tabla")

                    Dim adaptador_ruta As New OleDbDataAdapter("SELECT CarpetaDocumentos FROM Configuracion", gg_cnCatalogo)
                    Dim ds_ruta As New DataSet
                    adaptador_ruta.Fill(ds_ruta, "Tabla")

                    Dim ruta_documentos As String = Nothing

                    If ds_ruta.Tables("Tabla").Rows.Count = 0 Then
                        escribirFicheroLog("No existe la carpeta de documentos.")
                    ElseIf ds_ruta.Tables("Tabla").Rows(0)(0) Is DBNull.Value Then
                        escribirFicheroLog("No existe la carpeta de documentos.")
                    Else
                        ruta_documentos = CStr(ds_ruta.Tables("Tabla").Rows(0)(0))
                        ' A separator is added when the value lacks one, so "Docs" becomes "Docs\"
                        ' and the paths built below read "Docs\file". With no row or a NULL value,
                        ' ruta_documentos stays Nothing and no recipe text is written.
                        If Not (Strings.Right(ruta_documentos, 1) = "\" Or Strings.Right(ruta_documentos, 1) = "/") Then
                            ruta_documentos &= "\"
                        End If
                    End If

                    If ruta_documentos <> Nothing Then

                        Dim num_receta As Integer = 1
                        num_registros = ds_recetas.Tables("Tabla").Rows.Count

                        Dim r As Integer = 0
                        For r = 0 To ds_recetas.Tables("Tabla").Rows.Count - 1

                            Dim tiene_texto As Boolean = False
                            Dim texto As String = Nothing

                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If

                            ' A recipe with non-empty text in RecetasTexto is written straight
                            ' from that text as "<Fichero>.txt" in ISO-8859-1. That table is
                            ' queried only when comprobarTablasBBDD finds it in this database.
                            If comprobarTablasBBDD(gg_cnCatalogo, "RecetasTexto") Then
                                Dim comando_texto As New OleDbCommand("SELECT Texto FROM RecetasTexto WHERE IdReceta = ?", gg_cnCatalogo)
                                comando_texto.Parameters.AddWithValue("?", ds_recetas.Tables("Tabla").Rows(r)(0))
                                Dim valor_texto As Object = comando_texto.ExecuteScalar()

                                If valor_texto IsNot DBNull.Value AndAlso valor_texto <> Nothing Then
                                    tiene_texto = True
                                    texto = CStr(valor_texto)
                                End If
                            End If

                            If tiene_texto Then

                                Dim comando_nombre As New OleDbCommand("SELECT Fichero FROM Recetas WHERE Id = ?", gg_cnCatalogo)
                                comando_nombre.Parameters.AddWithValue("?", ds_recetas.Tables("Tabla").Rows(r)(0))
                                Dim nombre_receta As String = CStr(comando_nombre.ExecuteScalar())

                                Dim bytes_texto() As Byte = Encoding.GetEncoding("iso-8859-1").GetBytes(texto)
                                Dim fichero_texto As New FileStream(rutaExportacion(ruta, ruta & "\" & nombre_receta & ".txt"), FileMode.Create)
                                For b As Integer = 0 To bytes_texto.Length - 1
                                    fichero_texto.WriteByte(bytes_texto(b))
                                Next
                                fichero_texto.Close()

                            Else

                                Dim fila_receta As DataRow = ds_recetas.Tables("Tabla").Rows(r)
                                Dim texto_receta As New RichTextBox
                                texto_receta.Text = Nothing

                                Dim adaptador_receta As New OleDbDataAdapter("SELECT Nombre, Tipo FROM Recetas WHERE Id = ?", gg_cnCatalogo)
                                adaptador_receta.SelectCommand.Parameters.AddWithValue("?", fila_receta(0))
                                Dim ds_receta As New DataSet
                                adaptador_receta.Fill(ds_receta, "Tabla")

                                Dim nombre As String = CStr(ds_receta.Tables("Tabla").Rows(0)(0))
                                Dim tipo As Integer = CInt(ds_receta.Tables("Tabla").Rows(0)(1))

                                Dim adaptador_fichero As New OleDbDataAdapter("SELECT Fichero, Nombre FROM RecetasFicheros WHERE IdReceta = ? ORDER BY Orden", gg_cnCatalogo)
                                adaptador_fichero.SelectCommand.Parameters.AddWithValue("?", fila_receta(0))
                                Dim ds_fichero As New DataSet
                                adaptador_fichero.Fill(ds_fichero, "Tabla")

                                Dim nombre_fichero As String = Nothing

                                ' No file row, or a NULL file, logs the recipe name and leaves
                                ' nombre_fichero as Nothing; the recipe is then skipped at the
                                ' write step below.
                                If ds_fichero.Tables("Tabla").Rows.Count = 0 Then
                                    If tipo = 2 Then
                                        escribirFicheroLog("No existe el fichero del programa '" & nombre & "'")
                                    Else
                                        escribirFicheroLog("No existe el fichero de la receta '" & nombre & "'")
                                    End If
                                ElseIf ds_fichero.Tables("Tabla").Rows(0)(0) Is DBNull.Value Then
                                    If tipo = 2 Then
                                        escribirFicheroLog("No existe el fichero del programa '" & nombre & "'")
                                    Else
                                        escribirFicheroLog("No existe el fichero de la receta '" & nombre & "'")
                                    End If
                                Else
                                    nombre_fichero = ds_fichero.Tables("Tabla").Rows(0)(1) & ".txt"

                                    Dim adaptador_pasos As New OleDbDataAdapter("SELECT Paso, IdParametro FROM RecetasPasos WHERE IdReceta = ?", gg_cnCatalogo)
                                    adaptador_pasos.SelectCommand.Parameters.AddWithValue("?", fila_receta(0))
                                    Dim ds_pasos As New DataSet
                                    adaptador_pasos.Fill(ds_pasos, "Tabla")

                                    texto_receta.Text = fila_receta(1) & vbCrLf
                                    texto_receta.Text = texto_receta.Text & ruta_documentos & ds_fichero.Tables("Tabla").Rows(0)(0) & ";"

                                    If tipo = 2 Then
                                        texto_receta.Text = texto_receta.Text & "PROGRAMA;"
                                    Else
                                        texto_receta.Text = texto_receta.Text & "RECETA;"
                                    End If

                                    texto_receta.Text = texto_receta.Text & ds_pasos.Tables("Tabla").Rows(0)(0) & ";"

                                    ' The parameter loop runs only when the first step's
                                    ' IdParametro is not 0, and then reads the parameter of every
                                    ' step. A recipe with no RecetasPasos rows makes Rows(0)
                                    ' throw, which sends the whole export to the restore path.
                                    If ds_pasos.Tables("Tabla").Rows(0)("IdParametro") <> 0 Then
                                        Dim p As Integer = 0
                                        For p = 0 To ds_pasos.Tables("Tabla").Rows.Count - 1
                                            Dim comando_parametro As New OleDbCommand("SELECT Valor FROM Parametros WHERE Id = ? ORDER BY Orden", gg_cnCatalogo)
                                            comando_parametro.Parameters.AddWithValue("?", ds_pasos.Tables("Tabla").Rows(p)("IdParametro"))
                                            Dim parametro As String = CStr(comando_parametro.ExecuteScalar())
                                            texto_receta.Text = texto_receta.Text & "PARAM;" & parametro & ";"
                                        Next
                                    End If

                                    texto_receta.Text = texto_receta.Text & vbCrLf

                                    ' Builds one line per subrecipe and leaves out rows where the
                                    ' recipe refers to itself. Each line holds the documents
                                    ' folder plus Paso, then PROGRAMA or RECETA from the
                                    ' subrecipe's own Tipo, then its Nombre, then its parameters.
                                    Dim adaptador_sub As New OleDbDataAdapter("SELECT Paso, IdSubreceta, IdParametro FROM RecetasSubrecetas WHERE IdReceta = ? AND IdSubreceta <> ?", gg_cnCatalogo)
                                    adaptador_sub.SelectCommand.Parameters.AddWithValue("?", fila_receta(0))
                                    adaptador_sub.SelectCommand.Parameters.AddWithValue("?", fila_receta(0))
                                    Dim ds_sub As New DataSet
                                    adaptador_sub.Fill(ds_sub, "Tabla")

                                    For s As Integer = 0 To ds_sub.Tables("Tabla").Rows.Count - 1
                                        Dim fila_sub As DataRow = ds_sub.Tables("Tabla").Rows(s)

                                        texto_receta.Text = texto_receta.Text & ruta_documentos & fila_sub("Paso") & ";"

                                        Dim comando_tipo As New OleDbCommand("SELECT Tipo FROM Recetas WHERE Id = ?", gg_cnCatalogo)
                                        comando_tipo.Parameters.AddWithValue("?", fila_sub("IdSubreceta"))
                                        If gg_cnCatalogo.State = ConnectionState.Closed Then
                                            gg_cnCatalogo.Open()
                                        End If
                                        tipo = CInt(comando_tipo.ExecuteScalar())

                                        If tipo = 2 Then
                                            texto_receta.Text = texto_receta.Text & "PROGRAMA;"
                                        Else
                                            texto_receta.Text = texto_receta.Text & "RECETA;"
                                        End If

                                        Dim comando_sub As New OleDbCommand("SELECT Nombre FROM Recetas WHERE Id = ?", gg_cnCatalogo)
                                        comando_sub.Parameters.AddWithValue("?", fila_sub("IdSubreceta"))
                                        If gg_cnCatalogo.State = ConnectionState.Closed Then
                                            gg_cnCatalogo.Open()
                                        End If
                                        Dim nombre_sub As String = CStr(comando_sub.ExecuteScalar())

                                        texto_receta.Text = texto_receta.Text & nombre_sub & ";"

                                        ' Consecutive rows with the same IdSubreceta are folded
                                        ' into one line: their parameters are appended, and s is
                                        ' advanced inside the loop so the For skips them. Example:
                                        ' rows 0 and 1 both for subrecipe 7 give one line with two
                                        ' PARAM entries, and the next line starts at row 2. An
                                        ' empty parameter value ends the line.
                                        Dim fin_parametros As Boolean = False
                                        While Not fin_parametros
                                            Dim comando_param_sub As New OleDbCommand("SELECT Valor FROM Parametros WHERE Id = ? ORDER BY Orden", gg_cnCatalogo)
                                            comando_param_sub.Parameters.AddWithValue("?", ds_sub.Tables("Tabla").Rows(s)("IdParametro"))
                                            Dim valor_param As String = CStr(comando_param_sub.ExecuteScalar())

                                            If valor_param <> Nothing Then
                                                texto_receta.Text = texto_receta.Text & "PARAM;" & valor_param & ";"

                                                If s + 1 < ds_sub.Tables("Tabla").Rows.Count Then
                                                    If ds_sub.Tables("Tabla").Rows(s)("IdSubreceta") = ds_sub.Tables("Tabla").Rows(s + 1)("IdSubreceta") Then
                                                        s = s + 1
                                                    Else
                                                        fin_parametros = True
                                                    End If
                                                Else
                                                    fin_parametros = True
                                                End If
                                            Else
                                                fin_parametros = True
                                            End If
                                        End While

                                        texto_receta.Text = texto_receta.Text & vbCrLf
                                    Next
                                End If

                                ' A recipe logged above as having no file is skipped.
                                If nombre_fichero = Nothing Then Continue For
                                ' The text is written byte by byte in ISO-8859-1, so each Latin
                                ' character takes one byte, under the RecetasFicheros name plus
                                ' ".txt".
                                Dim bytes_receta() As Byte = Encoding.GetEncoding("iso-8859-1").GetBytes(texto_receta.Text)
                                Dim fichero_receta As New FileStream(rutaExportacion(ruta, ruta & "\" & nombre_fichero), FileMode.Create)
                                For b As Integer = 0 To bytes_receta.Length - 1
                                    fichero_receta.WriteByte(bytes_receta(b))
                                Next
                                fichero_receta.Close()

                                num_receta = num_receta + 1
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando recetas: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos la configuracion
            Try
                InfoLabel2.Text = ruta & "\config.ini"
                InfoLabel2.Refresh()

                ' config.ini comes from the FicheroConfiguracion blob; a NULL value fails the cast
                ' and leads to the restore path.
                comando_fichero = New OleDbCommand("SELECT FicheroConfiguracion FROM Configuracion", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If

                datos_fichero = descomprimir(CType(comando_fichero.ExecuteScalar(), Byte()))
                If datos_fichero Is Nothing Then
                    datos_fichero = CType(comando_fichero.ExecuteScalar(), Byte())
                End If

                If datos_fichero IsNot Nothing Then
                    fs = File.Create(ruta & "\config.ini")
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando configuración: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos los parametros
            Try
                InfoLabel2.Text = ruta & "\parametros.ini"
                InfoLabel2.Refresh()

                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If

                Dim comando_contar As New OleDbCommand("SELECT COUNT(*) FROM Parametros", gg_cnCatalogo)
                Dim num_parametros As Integer = CInt(comando_contar.ExecuteScalar())

                ' With no Parametros rows, the stored FicheroParametros blob is written. Otherwise
                ' parametros.ini is built with one "[Seccion]" block per row and a
                ' ParametroNN=value line for each non-null column from 01 to 12, with a blank line
                ' between blocks.
                If num_parametros = 0 Then
                    comando_fichero = New OleDbCommand("SELECT FicheroParametros FROM Configuracion", gg_cnCatalogo)
                    datos_fichero = CType(comando_fichero.ExecuteScalar(), Byte())
                    datos_fichero = descomprimir(datos_fichero)
                    If datos_fichero Is Nothing Then
                        datos_fichero = CType(comando_fichero.ExecuteScalar(), Byte())
                    End If

                    If datos_fichero IsNot Nothing Then
                        fs = File.Create(ruta & "\parametros.ini")
                        fs.Write(datos_fichero, 0, datos_fichero.Length)
                        fs.Close()
                    End If
                Else
                    Dim adaptador_parametros As New OleDbDataAdapter("SELECT * FROM Parametros", gg_cnCatalogo)
                    Dim ds_parametros As New DataSet
                    adaptador_parametros.Fill(ds_parametros, "Tabla")

                    Dim texto_parametros As New RichTextBox

                    For Each fila_parametro As DataRow In ds_parametros.Tables("Tabla").Rows
                        If texto_parametros.Text <> Nothing Then
                            texto_parametros.Text = texto_parametros.Text & vbCrLf
                        End If

                        texto_parametros.Text = texto_parametros.Text & "[" & fila_parametro("Seccion") & "]" & vbCrLf

                        If fila_parametro("Parametro01") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro01=" & fila_parametro("Parametro01") & vbCrLf
                        End If
                        If fila_parametro("Parametro02") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro02=" & fila_parametro("Parametro02") & vbCrLf
                        End If
                        If fila_parametro("Parametro03") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro03=" & fila_parametro("Parametro03") & vbCrLf
                        End If
                        If fila_parametro("Parametro04") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro04=" & fila_parametro("Parametro04") & vbCrLf
                        End If
                        If fila_parametro("Parametro05") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro05=" & fila_parametro("Parametro05") & vbCrLf
                        End If
                        If fila_parametro("Parametro06") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro06=" & fila_parametro("Parametro06") & vbCrLf
                        End If
                        If fila_parametro("Parametro07") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro07=" & fila_parametro("Parametro07") & vbCrLf
                        End If
                        If fila_parametro("Parametro08") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro08=" & fila_parametro("Parametro08") & vbCrLf
                        End If
                        If fila_parametro("Parametro09") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro09=" & fila_parametro("Parametro09") & vbCrLf
                        End If
                        If fila_parametro("Parametro10") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro10=" & fila_parametro("Parametro10") & vbCrLf
                        End If
                        If fila_parametro("Parametro11") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro11=" & fila_parametro("Parametro11") & vbCrLf
                        End If
                        If fila_parametro("Parametro12") IsNot DBNull.Value Then
                            texto_parametros.Text = texto_parametros.Text & "Parametro12=" & fila_parametro("Parametro12") & vbCrLf
                        End If
                    Next

                    ' Every comma in the built text becomes a period, in names and values alike.
                    ' Example: "Parametro01=1,5" is written as "Parametro01=1.5".
                    texto_parametros.Text = texto_parametros.Text.Replace(",", ".")

                    ' Written in ISO-8859-1, byte by byte, as with the recipe files.
                    Dim bytes_parametros() As Byte = Encoding.GetEncoding("iso-8859-1").GetBytes(texto_parametros.Text)
                    Dim fichero_parametros As New FileStream(ruta & "\parametros.ini", FileMode.Create)
                    For b As Integer = 0 To bytes_parametros.Length - 1
                        fichero_parametros.WriteByte(bytes_parametros(b))
                    Next
                    fichero_parametros.Close()
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando parámetros: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos el manual
            Try
                InfoLabel2.Text = ruta & "\manual.pdf"
                InfoLabel2.Refresh()

                Dim comando_manual As New OleDbCommand("SELECT COUNT(*) FROM Manual", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If

                Dim num_manuales As Integer = 0
                num_manuales = CInt(comando_manual.ExecuteScalar())

                ' The manual is written only when the Manual table has rows. ExecuteScalar takes
                ' the Fichero value of the first row returned.
                If num_manuales > 0 Then
                    comando_fichero = New OleDbCommand("SELECT Fichero FROM Manual", gg_cnCatalogo)
                    If gg_cnCatalogo.State = ConnectionState.Closed Then
                        gg_cnCatalogo.Open()
                    End If

                    datos_fichero = descomprimir(CType(comando_fichero.ExecuteScalar(), Byte()))
                    If datos_fichero Is Nothing Then
                        datos_fichero = CType(comando_fichero.ExecuteScalar(), Byte())
                    End If

                    fs = File.Create(ruta & "\manual.pdf")
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando manual: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos los ficheros auxiliares
            Try
                ' ds_info is cleared and refilled into the same "Tabla". Each row is written under
                ' its Nombre through rutaExportacion.
                adaptador_info = New OleDbDataAdapter("SELECT Nombre, cad FROM FicherosAuxiliares", gg_cnCatalogo)
                ds_info.Clear()
                adaptador_info.Fill(ds_info, "Tabla")

                For Each fila_auxiliar As DataRow In ds_info.Tables("Tabla").Rows
                    InfoLabel2.Text = ruta & "\" & fila_auxiliar("Nombre")

                    datos_fichero = CType(fila_auxiliar("cad"), Byte())
                    datos_fichero = descomprimir(datos_fichero)
                    If datos_fichero Is Nothing Then
                        datos_fichero = CType(fila_auxiliar("cad"), Byte())
                    End If

                    fs = File.Create(rutaExportacion(ruta, ruta & "\" & fila_auxiliar("Nombre")))
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()
                Next
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando ficheros auxiliares: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos las plantillas
            Try
                Dim adaptador_plantillas As New OleDbDataAdapter("SELECT Fichero, Nombre FROM Plantillas", gg_cnCatalogo)
                Dim ds_plantillas As New DataSet
                adaptador_plantillas.Fill(ds_plantillas, "Tabla")

                ' The label shows the Nombre column, and the file is written under column 1
                ' (Nombre) from the column 0 bytes.
                For Each fila In ds_plantillas.Tables("Tabla").Rows
                    InfoLabel2.Text = ruta & "\" & fila("Nombre")

                    datos_fichero = CType(fila(0), Byte())
                    datos_fichero = descomprimir(datos_fichero)
                    If datos_fichero Is Nothing Then
                        datos_fichero = CType(fila(0), Byte())
                    End If

                    fs = File.Create(rutaExportacion(ruta, ruta & "\" & fila(1)))
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()
                Next
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando plantillas: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos el sonido de inicio
            Try
                InfoLabel2.Text = ruta & "\Sonidos\inicio.wav"
                InfoLabel2.Refresh()

                comando_fichero = New OleDbCommand("SELECT SonidoInicio FROM Configuracion", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If

                datos_fichero = descomprimir(CType(comando_fichero.ExecuteScalar(), Byte()))
                If datos_fichero Is Nothing Then
                    datos_fichero = CType(comando_fichero.ExecuteScalar(), Byte())
                End If

                If datos_fichero IsNot Nothing Then
                    ' The Sonidos folder is created only when there is a sound to write.
                    If Not Directory.Exists(ruta & "\Sonidos") Then
                        Directory.CreateDirectory(ruta & "\Sonidos")
                    End If

                    fs = File.Create(ruta & "\Sonidos\inicio.wav")
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando sonido de inicio: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos el sonido de fin
            Try
                InfoLabel2.Text = ruta & "\Sonidos\fin.wav"
                InfoLabel2.Refresh()

                comando_fichero = New OleDbCommand("SELECT SonidoFin FROM Configuracion", gg_cnCatalogo)
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If

                datos_fichero = descomprimir(CType(comando_fichero.ExecuteScalar(), Byte()))
                If datos_fichero Is Nothing Then
                    datos_fichero = CType(comando_fichero.ExecuteScalar(), Byte())
                End If

                If datos_fichero IsNot Nothing Then
                    If Not Directory.Exists(ruta & "\Sonidos") Then
                        Directory.CreateDirectory(ruta & "\Sonidos")
                    End If

                    fs = File.Create(ruta & "\Sonidos\fin.wav")
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()
                End If
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando sonido de fin: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'exportamos los iconos
            Try
                ' Icons follow the same pattern as templates: the bytes come from Fichero and the
                ' file name from Nombre, checked by rutaExportacion.
                Dim adaptador_iconos As New OleDbDataAdapter("SELECT Fichero, Nombre FROM Iconos", gg_cnCatalogo)
                Dim ds_iconos As New DataSet
                adaptador_iconos.Fill(ds_iconos, "Tabla")

                For Each fila In ds_iconos.Tables("Tabla").Rows
                    InfoLabel2.Text = ruta & "\" & fila("Nombre")

                    datos_fichero = CType(fila(0), Byte())
                    datos_fichero = descomprimir(datos_fichero)
                    If datos_fichero Is Nothing Then
                        datos_fichero = CType(fila(0), Byte())
                    End If

                    fs = File.Create(rutaExportacion(ruta, ruta & "\" & fila(1)))
                    fs.Write(datos_fichero, 0, datos_fichero.Length)
                    fs.Close()
                Next
            Catch ex As Exception
                guardarArrayCatalogo(fabricante & "_" & catalogo)
                escribirFicheroLog("ERROR exportando iconos: " & ex.ToString())
                restaurarCopiaCatalogo(fabricante, catalogo, CStr(version_actual))
                Return
            End Try

            'activamos el catalogo
            activado = False
            ' ActivarCatalogoNuevo, which also receives the catalogue code, is tried first, and
            ' ActivarCatalogo is the fallback. descripcion is field 4 of the record: the code on
            ' the server-folder route and the MySQL size on the FTP route. gg_cdg_maquina is set
            ' only by the FTP scan.
            If ActivarCatalogoNuevo("ACTIVATION_KEY_PLACEHOLDER", gg_cdg_maquina, descripcion, codigo) Then
                activado = True
            ElseIf ActivarCatalogo("ACTIVATION_KEY_PLACEHOLDER", gg_cdg_maquina, descripcion) Then
                activado = True
            End If

            ' Without activation, nothing is moved or deleted, so the backup folder and the .bak
            ' files stay in place.
            If activado Then

                'recuperamos la configuracion de la copia de seguridad
                If Directory.Exists(gg_rutaCatalogosDeco & fabricante & "_copia\" & catalogo & "\" & catalogo & "_config") Then
                    ' A saved config folder is moved back from the backup, and "<catalog>_config"
                    ' is preferred over "config". Both paths are built from the maker and
                    ' catalogue codes, not from the folder names read from Configuracion.
                    ' Directory.Move throws if the target already exists, and the outer Catch only
                    ' logs it, leaving the backup in place.
                    Directory.Move(gg_rutaCatalogosDeco & fabricante & "_copia\" & catalogo & "\" & catalogo & "_config", gg_rutaCatalogosDeco & fabricante & "\" & catalogo & "\config")
                ElseIf Directory.Exists(gg_rutaCatalogosDeco & fabricante & "_copia\" & catalogo & "\config") Then
                    Directory.Move(gg_rutaCatalogosDeco & fabricante & "_copia\" & catalogo & "\config", gg_rutaCatalogosDeco & fabricante & "\" & catalogo & "\config")
                End If

                'eliminamos la copia de seguridad
                If Directory.Exists(gg_rutaCatalogosDeco & fabricante & "_copia\") AndAlso Directory.Exists(gg_rutaCatalogosDeco & fabricante & "_copia\") Then
                    InfoLabel2.Text = "Eliminando copia de seguridad..."
                    InfoLabel2.Refresh()
                    ' Deletes the whole "<maker>_copia" tree recursively.
                    Directory.Delete(gg_rutaCatalogosDeco & fabricante & "_copia\", True)
                End If

                ' Deletes every file in gg_rutaCatalogos that matches "maker_catalog*.bak".
                For Each fichero As String In Directory.GetFiles(gg_rutaCatalogos, fabricante & "_" & catalogo & "*.bak")
                    File.Delete(fichero)
                Next
            End If

        Catch ex As Exception
            ' Exceptions outside the per-step blocks, such as in activation or cleanup, are only
            ' logged, with no restore.
            escribirFicheroLog("PROCESO actualizarCatalogo : " & ex.ToString())
        End Try
    End Sub

#End Region

#Region "Actualizar porcentaje del progress bar del programa"

    ''' <summary>
    ''' Timer callback running on a thread-pool thread. Progress is the finished bytes in
    ''' tam_proceso plus the current size of the file named by 'cad'. Example: 40,000,000 finished
    ''' bytes and a 5,000,000-byte partial file give 45,000,000, which is set only if it is below
    ''' Maximum.
    ''' </summary>
    Private Sub actualizarProgressBar(ByVal StateInfo As Object)
        Try

            ' While 'cad' is empty or names a file that does not exist yet, this line or the
            ' Length read throws. The empty Catch then skips that tick.
            Dim nuevo_fichero As New FileInfo(CStr(datosFichero.Item("cad")))

            Dim tam_proceso As Decimal
            Dim tam_acumulado As String = CStr(Math.Round(CDec(datosFichero.Item("tam_proceso"))))
            tam_proceso = Math.Round(nuevo_fichero.Length) + tam_acumulado

            If UpdateProgressBar.Maximum > tam_proceso Then
                UpdateProgressBar.Value = tam_proceso
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Resolves both paths and returns the file's full path only if it lies inside the folder;
    ''' otherwise it throws IOException, which each export step handles with its restore path. The
    ''' separator added to the base stops sibling folders from matching. With folder "C:\E\Img",
    ''' "C:\E\Img\a.jpg" passes, "C:\E\Img2\a.jpg" fails, and "C:\E\Img\..\a.jpg" resolves to
    ''' "C:\E\a.jpg" and fails. The comparison ignores case.
    ''' </summary>
    Private Function rutaExportacion(ByVal carpeta As String, ByVal fichero As String) As String
        Dim base As String = Path.GetFullPath(carpeta)
        If Not base.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            base &= Path.DirectorySeparatorChar
        End If
        Dim completa As String = Path.GetFullPath(fichero)
        If Not completa.StartsWith(base, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("El fichero " & fichero & " queda fuera de la carpeta " & carpeta)
        End If
        Return completa
    End Function

    ''' <summary>
    ''' Closes the form and ignores any exception raised while closing.
    ''' </summary>
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Try
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
