Imports System.io.File
Imports System.IO
Imports System.Data.OleDb
Imports DecoActDC.Mensaje
Imports System.ComponentModel
Imports Launcher.Support
Imports Launcher.Support.GlobalState
Imports Launcher.Support.StringDecryptor
Namespace DecoActDC
''' <summary>
''' Form that lists the downloaded .dls catalogue packages this installation is allowed to use and
''' lets the user tick some of them. A BackgroundWorker then unpacks each ticked catalogue's
''' database contents into the Deco catalogue folders. Pressing Delete on selected rows instead
''' removes their downloaded and unpacked files.
''' </summary>
Public Class frmExportarCatalogos
    ''' <summary>
    ''' Rows shown in DgCatalogos. obtenerCatalogosDownload rebuilds this list on load and after
    ''' every worker run and binds it as the grid's DataSource, so each grid row's DataBoundItem is
    ''' one of these Catalogo objects.
    ''' </summary>
    Private catalogos As List(Of Catalogo)
    ''' <summary>
    ''' Total number of progress steps for an export. It is summed from tamañoExportacion for every
    ''' selected catalogue whose database opens, and it is the divisor of the percentage sent to the
    ''' progress bar.
    ''' </summary>
    Private numCatalogos As Int64 = 0
    ''' <summary>
    ''' Progress steps already done in the current export. It goes up once per row of the three file
    ''' tables and keeps counting across catalogues; for example, 50 done out of 200 reports 25.
    ''' </summary>
    Private c_numCatalogoActual As Int64 = 0
    ''' <summary>
    ''' Value that seleccionarTodos writes into every tick box on its next call. It flips after each
    ''' call, so starting from True the first call ticks all rows and the second clears them.
    ''' </summary>
    Private p_estadoSeleccion As Boolean = True
    ''' <summary>
    ''' Sum of the tamaño of the ticked catalogues, in the file-length units stored in Catalogo.
    ''' validarDatos resets and recomputes it before each export and uses it only for the free-space
    ''' check.
    ''' </summary>
    Private tamañoSeleccionado As Int64 = 0
    ''' <summary>
    ''' Handed to actualizarDecoActDC during load. It comes from the constructor argument and stays
    ''' True when the parameterless constructor is used.
    ''' </summary>
    Private ficheroActInstalado As Boolean = True
    ''' <summary>
    ''' Chooses the worker's job in SUBPROCESO_DoWork. "COPY" runs seleccionarDescargados, which
    ''' deletes files for the selected rows; any other value, including the initial empty string,
    ''' runs the export.
    ''' </summary>
    Private strAccion As String = String.Empty
    ''' <summary>
    ''' Records which caption and image BtnSelectAll currently shows. Every click of that button
    ''' flips it.
    ''' </summary>
    Private bolDownLoadVisible As Boolean = True
    ''' <summary>
    ''' Created in the signalled state. PauseWorker resets it while the close confirmation is on
    ''' screen, and ContinueWorker sets it again.
    ''' </summary>
    Public resetevent As New System.Threading.ManualResetEvent(True)

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub
    Public Sub New(ByVal p_opcion As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' CBool accepts "True" or "False", or a numeric string where "0" is False. Any other text
        ' throws InvalidCastException out of the constructor.
        ficheroActInstalado = CBool(p_opcion)
    End Sub
    ''' <summary>
    ''' Intercepts keys before the focused control sees them, but acts only on Delete while the
    ''' worker is idle and the grid has focus. It asks for confirmation, naming the catalogue from
    ''' the second cell when exactly one row is selected, and on Yes starts the worker in "COPY"
    ''' mode. The function never assigns a return value, so it returns False and every key, Delete
    ''' included, still goes on to normal processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef p_mensaje As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim p_respuesta As respuesta
        Try
            ' Ignoring keys while busy matters because calling RunWorkerAsync on a running
            ' BackgroundWorker throws InvalidOperationException.
            If SubProcess.IsBusy Then Exit Function
            If keyData = Keys.Delete Then
                strAccion = "COPY"
                If DgCatalogos.Focused Then
                    Dim p_filas As DataGridViewSelectedRowCollection = DgCatalogos.SelectedRows
                    ' Only the selected rows are affected, not the ticked ones. The message
                    ' differs between one row and several.
                    If p_filas.Count = 1 Then
                        p_respuesta = Msg(DecryptString(39049571) & p_filas(0).Cells(1).Value & DecryptString(39049402), DecryptString(39049568), Actualizar.botones.YesNo, Actualizar.iconos.Pregunta, Actualizar.tipoMsg.msgGeneral, String.Empty, 0)
                    ElseIf p_filas.Count > 1 Then
                        p_respuesta = Msg(DecryptString(39049502), DecryptString(39049503), Actualizar.botones.YesNo, Actualizar.iconos.Pregunta, Actualizar.tipoMsg.msgGeneral, String.Empty, 0)
                    End If
                    If p_respuesta = respuesta.Yes Then
                        ' strAccion is set to "COPY" again right before the start, so DoWork takes
                        ' the deletion branch.
                        strAccion = "COPY"
                        SubProcess.RunWorkerAsync()
                    End If
                End If
            End If
        Catch ex As Exception
            ' A failure here only goes to the log file; the user sees nothing.
            escribirFicheroLog(DecryptString(39049500) & ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Startup sequence: first frmDecoActDC is shown, then the form is translated and the log path
    ''' and version label are prepared. After that the code either launches the updater and closes,
    ''' or fills the catalogue grid. All steps share one Try with an empty Catch, so a failure at
    ''' any point silently skips the remaining steps while the Finally still logs the end.
    ''' </summary>
    Private Sub frmExportarCatalogos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim P_frm As New frmDecoActDC
            ' ShowDialog blocks here until frmDecoActDC is closed, so nothing below runs before
            ' that form is dismissed.
            P_frm.ShowDialog()

            escribirFicheroLog("Iniciando Aplicación")

            ' Captions and grid headers are translated before the grid is filled.
            ' obtenerNombreCabezerasGrid translates header text in place, so it is meant to run
            ' once per form.
            traducir(Me)
            obtenerNombreCabezerasGrid()
            DgCatalogos.BringToFront()

            Application.EnableVisualStyles()

            gg_rutaPrograma = Application.StartupPath
            ' Until this line gg_ficheroLog holds a bare name; here it becomes a full path under
            ' the program folder. The program folder is also kept in gg_rutaPrograma, which the
            ' decryption steps in obtenerCatalogosDownload rely on.
            gg_ficheroLog = Path.Combine(gg_rutaPrograma, gg_ficheroLog)

            ' The log file left by a previous run is deleted, so the file holds only entries
            ' written from here on.
            If Exists(gg_ficheroLog) Then File.Delete(gg_ficheroLog)

            LblVersion.Text = versionDecoAct()

            ' When actualizarDecoActDC reports that an update applies, the update executable in
            ' the download folder is started. Its argument is the update file path placed between
            ' two strings resolved by DecryptString. The form then closes without loading any
            ' catalogue.
            If actualizarDecoActDC(ficheroActInstalado) Then
                Process.Start(gg_ruta_descarga & gg_fichero_exe_actualizacion, DecryptString(39049450) & gg_ruta_descarga & gg_fichero_actualizacion & DecryptString(39049451))
                Me.Close()
            Else
                ' The grid is filled only on the no-update path. liberaMemoria follows the file
                ' and database work done while loading.
                obtenerCatalogosDownload()
                liberaMemoria()
            End If

        Catch ex As Exception

        Finally
            escribirFicheroLog("Fin Iniciando Aplicación")
        End Try
    End Sub
    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalir.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' CheckForIllegalCrossThreadCalls is turned off because the export path changes buttons,
    ''' labels and the grid directly from the worker thread. Without this, the framework's
    ''' cross-thread check would throw when debugging. The Do While with an unconditional Exit Do
    ''' runs its body at most once, so it acts as an If: the export starts only when validarDatos
    ''' returns True.
    ''' </summary>
    Private Sub bntExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExportar.Click
        CheckForIllegalCrossThreadCalls = False
        Do While validarDatos()
            SubProcess.RunWorkerAsync()
            Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Two flags change on every click: the caption and image (bolDownLoadVisible) and the tick
    ''' state (p_estadoSeleccion). Both start True and only this handler calls seleccionarTodos, so
    ''' they stay in step.
    ''' </summary>
    Private Sub btnSeleccionarTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectAll.Click

        If bolDownLoadVisible Then
            ' ImageList1 must hold at least two images: index 1 after the first click and index 0
            ' after the second.
            BtnSelectAll.Image = ImageList1.Images(1)
            BtnSelectAll.Text = traducir("Seleccionar Descargados")
            bolDownLoadVisible = False
        Else
            BtnSelectAll.Image = ImageList1.Images(0)
            BtnSelectAll.Text = traducir("Seleccionar todos")
            bolDownLoadVisible = True
        End If
        seleccionarTodos()

    End Sub
    ''' <summary>
    ''' Closing during a run needs confirmation. The worker is paused through resetevent; on No it
    ''' is resumed and the close is cancelled, and on Yes the form closes with the event still
    ''' reset. When the worker is idle the form closes without asking.
    ''' </summary>
    Private Sub frmExportarCatalogos_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If SubProcess.IsBusy Then
            PauseWorker()
            If MessageBox.Show("Realmente desea salir?", "SALIR", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                ContinueWorker()
                e.Cancel = True 'Cancelamos
                Exit Sub
            End If
            e.Cancel = False
        End If
    End Sub
    ''' <summary>
    ''' The event is reset only while a worker is running, so calling this when idle leaves it
    ''' signalled.
    ''' </summary>
    Public Sub PauseWorker()
        If SubProcess.IsBusy Then
            resetevent.Reset()
        End If
    End Sub
    ''' <summary>
    ''' Sets the event unconditionally; calling this when nothing is paused changes nothing.
    ''' </summary>
    Public Sub ContinueWorker()
        resetevent.Set()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. The export branch first disables every button and the grid so the
    ''' selection cannot change mid-copy, and RunWorkerCompleted enables them again. The deletion
    ''' branch leaves the controls enabled.
    ''' </summary>
    Private Sub SUBPROCESO_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles SubProcess.DoWork
        If strAccion = "COPY" Then
            seleccionarDescargados()
        Else
            'Exportar catalogos seleccionados
            BtnExportar.Enabled = False
            BtnSelectAll.Enabled = False
            BtnSalir.Enabled = False
            BtnConfig.Enabled = False
            DgCatalogos.Enabled = False
            copiarCatalogosDownLoad()
        End If

    End Sub
    ''' <summary>
    ''' A percentage outside the bar's Minimum to Maximum range throws ArgumentOutOfRangeException,
    ''' and the empty Catch discards it, so such a report leaves the bar as it was.
    ''' seleccionarDescargados sets Maximum to its row count, which is not 100.
    ''' </summary>
    Private Sub subProceso_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles SubProcess.ProgressChanged
        Try
            ProgressBar1.Value = e.ProgressPercentage
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs after both worker branches. The grid is rebuilt from disk so new versions and removed
    ''' catalogues show, the controls disabled in DoWork are enabled again, and a minimized window
    ''' is restored.
    ''' </summary>
    Private Sub subProceso_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles SubProcess.RunWorkerCompleted

        'Actualizar Grid de Catalogos
        obtenerCatalogosDownload()
        ' The grid is brought back in front of PanelInfo, which the export raised over it.
        DgCatalogos.BringToFront()

        BtnExportar.Enabled = True
        BtnSelectAll.Enabled = True
        BtnSalir.Enabled = True
        BtnConfig.Enabled = True
        DgCatalogos.Enabled = True
        Me.WindowState = FormWindowState.Normal

    End Sub
    ''' <summary>
    ''' Writes p_estadoSeleccion into the first cell of every row, which is the tick-box column,
    ''' then inverts it for the next call. Any exception is swallowed, leaving the rows as far as
    ''' they got.
    ''' </summary>
    Private Sub seleccionarTodos()
        Try
            For Each fila As DataGridViewRow In DgCatalogos.Rows
                fila.Cells(0).Value = p_estadoSeleccion
            Next
            If p_estadoSeleccion Then
                p_estadoSeleccion = False
            Else
                p_estadoSeleccion = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds the grid's list in several steps. It decrypts the authorised catalogue codes, reads
    ''' FTP settings from an encrypted file, and loads manufacturer and catalogue display names. It
    ''' then keeps the highest-versioned .dls file per authorised code, opens each kept file as a
    ''' database to read its version row, looks up the version already unpacked in the Deco folder,
    ''' and adds one Catalogo per file.
    ''' </summary>
    Private Sub obtenerCatalogosDownload()

        'Variables
        Dim versionActCatalogo As String = String.Empty
        Dim arrayCatalogos() As String = Nothing
        Dim catalogoAct As String
        Dim catalogoDeco As String = String.Empty
        Dim versionActCatalogoProveedor As String = String.Empty
        Dim proveedorDeco As String = String.Empty
        Dim versionDeco As String = String.Empty
        Dim reader As StreamReader = Nothing
        Dim datosFtp As String = String.Empty
        Dim rutaFtp As String = String.Empty
        Dim ftpServidor As String = String.Empty
        Dim ftpUsuario As String = String.Empty
        Dim ftpClave As String = String.Empty
        Dim ftpCarpeta As String = String.Empty

        Try
            escribirFicheroLog("Inicio obtenerCatalogosDownload")
            Dim diCatalogos As New IO.DirectoryInfo(Path.Combine(Application.StartupPath, gg_rutaCatalogos))

            ' Only .dls files directly inside the catalogue download folder are considered;
            ' subfolders are not searched.
            Dim ficherosCatalogos() As IO.FileInfo = diCatalogos.GetFiles("*.dls")
            ' Desencripta returns a pointer to ANSI text holding the authorised codes, separated
            ' by ';'.
            versionActCatalogo = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(Desencripta(gg_clave_desencripta, gg_catalogosAutorizados))

            If versionActCatalogo.Trim.Length > 0 Then
                arrayCatalogos = versionActCatalogo.Split(";")
                ' The text ends in ';', so Split leaves an empty last element that this ReDim
                ' drops. For example, "A_ES;B_FR;" splits to {"A_ES","B_FR",""} and is cut to
                ' {"A_ES","B_FR"}. Blank text leaves arrayCatalogos as Nothing.
                ReDim Preserve arrayCatalogos(arrayCatalogos.Length - 2)
            End If

            'Desencriptamos el fichero de catalogos con acceso restringido
            Try
                ' In this inner Try a failure is logged and the method still goes on to the FTP
                ' and grid steps. In that case datosFtp keeps whatever value it had, which is
                ' empty when the settings file could not be read.
                versionActCatalogo = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(Desencripta(gg_clave_desencripta, gg_catalogosAutorizados))

                If versionActCatalogo.Trim.Length > 0 Then
                    arrayCatalogos = versionActCatalogo.Split(";")
                    ReDim Preserve arrayCatalogos(arrayCatalogos.Length - 2)
                End If
                ' The group settings file is tried first. The general settings file is decrypted
                ' to the same output path only when the first attempt produced no file.
                DesencriptaFichero(gg_clave_desencripta_indices, Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_grupo_enc), Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                If Not Exists(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des)) Then
                    DesencriptaFichero(gg_clave_desencripta_indices, Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_enc), Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                End If
                ' If neither file could be decrypted, only a log line is written. The StreamReader
                ' below then throws, and the inner Catch logs a second time.
                If Not Exists(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des)) Then
                    escribirFicheroLog("No se puede des-encriptar el fichero" + gg_fichero_ftp_catalogos_des)
                End If
                reader = New StreamReader(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
                datosFtp = reader.ReadToEnd
                reader.Close()
                ' The decrypted plain-text copy is deleted right after it is read, so it does not
                ' remain in the program folder.
                File.Delete(Path.Combine(gg_rutaPrograma, gg_fichero_ftp_catalogos_des))
            Catch ex As Exception
                escribirFicheroLog("No se puede des-encriptar el fichero" + ex.ToString)
            End Try

            ' conexionFTP receives the settings text together with the server, user, password and
            ' folder variables. The path that GlobalState.GetCurrentDirectory returns afterwards,
            ' read as ANSI text, is passed to obtenerDescripcionFabricanteCatalogo.
            conexionFTP(datosFtp, ftpServidor, ftpUsuario, ftpClave, ftpCarpeta, String.Empty)
            rutaFtp = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(GlobalState.GetCurrentDirectory())
            obtenerDescripcionFabricanteCatalogo(rutaFtp, False)

            'obtenemos todos los catalogos descargados
            Dim tableCatalogos As New Hashtable()

            For Each fileCatalogo As IO.FileInfo In ficherosCatalogos
                Dim key As String = String.Empty
                ' The key is the file name without its extension, cut at the last underscore, then
                ' trimmed and upper-cased. For example, "abc_es_0012.dls" gives "ABC_ES", and
                ' "0012" is that file's version suffix.
                key = fileCatalogo.Name.Replace(fileCatalogo.Extension, String.Empty).Substring(0, fileCatalogo.Name.Replace(fileCatalogo.Extension, String.Empty).LastIndexOf("_")).Trim().ToUpper()
                'Añadimos solo los catalogos permitidos
                If Array.IndexOf(arrayCatalogos, key) <> -1 Then

                    ' When several downloads share a key, only one is kept. The two version
                    ' suffixes are compared as strings, and the later one replaces the stored
                    ' FileInfo, so "ABC_ES_0013" wins over "ABC_ES_0012". Because characters are
                    ' compared left to right, suffixes of equal length order the same way as their
                    ' numbers.
                    If tableCatalogos.ContainsKey(key) Then
                        Dim ficheroExistente As IO.FileInfo = tableCatalogos.Item(key)
                        Dim versionExistente As String = ficheroExistente.Name.Replace(ficheroExistente.Extension, String.Empty).Substring(ficheroExistente.Name.Replace(ficheroExistente.Extension, String.Empty).LastIndexOf("_") + 1)
                        Dim versionFichero As String = fileCatalogo.Name.Replace(fileCatalogo.Extension, String.Empty).Substring(fileCatalogo.Name.Replace(fileCatalogo.Extension, String.Empty).LastIndexOf("_") + 1)

                        If (versionFichero > versionExistente) Then
                            tableCatalogos.Remove(key)
                            tableCatalogos.Add(key, fileCatalogo)
                        End If

                    Else
                        tableCatalogos.Add(key, fileCatalogo)
                    End If
                End If

            Next

            'obtener datos de BBDD de catalogo
            catalogos = New List(Of Catalogo)

            ' Hashtable enumeration order is not defined, so grid rows do not follow the folder
            ' listing order.
            For Each objEntry As DictionaryEntry In tableCatalogos
                catalogoDeco = String.Empty
                proveedorDeco = String.Empty
                ' Default kept in the Catalogo when the database has no version row.
                versionActCatalogoProveedor = DecryptString(39049450)
                versionDeco = String.Empty

                ' Conexion opens the .dls file through the shared gg_cnCatalogo connection. A file
                ' it cannot open is left out of the grid.
                If Conexion(CType(objEntry.Value(), IO.FileInfo).Name) Is Nothing Then Continue For

                gg_cm = gg_cnCatalogo.CreateCommand()
                ' Only the version row with id 1 is read. Its codigo_catalogo, sw_catalogo and
                ' proveedor_catalogo columns become catalogoDeco, proveedorDeco and
                ' versionActCatalogoProveedor.
                gg_cm.CommandText = "select * from version where id=1"
                Dim datos = gg_cm.ExecuteReader()
                If datos.Read Then
                    catalogoDeco = datos("codigo_catalogo")
                    proveedorDeco = datos("sw_catalogo")
                    versionActCatalogoProveedor = datos("proveedor_catalogo")
                    ' The reader is closed only when a row was read. The connection is closed
                    ' right after in both cases.
                    datos.Close()
                End If
                gg_cnCatalogo.Close()

                'Obtener la version de catalogo del Deco si existiera en la Base de datos 
                Dim ruta As New IO.DirectoryInfo(Path.Combine(Application.StartupPath, gg_rutaCatalogosDeco) + catalogoDeco + "\" + proveedorDeco)
                If ruta.Exists Then

                    Dim ficheros() As IO.FileInfo = ruta.GetFiles

                    ' The unpacked version comes from the first file whose name starts with
                    ' "version_" and whose extension is numeric; for example, "version_x.15" gives
                    ' "15". With no such file, or no folder, versionDeco stays empty, and
                    ' validarDatos then skips the downgrade warning for that row.
                    For Each fichero As IO.FileInfo In ficheros
                        If fichero.Name.StartsWith("version_") Then
                            If IsNumeric(fichero.Extension.Replace(".", String.Empty)) Then
                                versionDeco = fichero.Extension.Replace(".", String.Empty)
                                Exit For
                            End If
                        End If
                    Next

                Else
                    versionDeco = String.Empty
                End If

                ' "catalogue\provider" pair stored as the Catalogo's last constructor argument.
                catalogoAct = catalogoDeco & "\" & proveedorDeco

                'Obtenemos el proveedor de catalogo en la Tabla temporal de fabricantes y catalogos
                Dim catalogo_proveedor() As String = objEntry.Key.Split("_")

                Dim nombreFabricante As String = String.Empty
                Dim nombreCatalogo As String = String.Empty
                Dim catalogoOrigen As String = String.Empty

                If catalogo_proveedor.Length = 2 Then
                    Dim tbCatalogos As New Hashtable

                    ' A manufacturer code that is missing from gg_fabricantes, or mapped to a
                    ' blank name, is displayed as the upper-cased code itself.
                    If gg_fabricantes.ContainsKey(catalogo_proveedor(0).Trim.ToUpper) Then
                        nombreFabricante = gg_fabricantes(catalogo_proveedor(0).Trim.ToUpper)
                        If nombreFabricante.Trim.Length = 0 Then nombreFabricante = catalogo_proveedor(0).Trim.ToUpper
                    Else
                        nombreFabricante = catalogo_proveedor(0).Trim.ToUpper
                    End If

                    ' The catalogue name is looked up in that manufacturer's table inside
                    ' gg_fabricantes_catalogos, with the same fallback. So "ABC_ES" with no
                    ' entries displays as "ABC\ES".
                    If gg_fabricantes_catalogos.ContainsKey(catalogo_proveedor(0).Trim.ToUpper) Then
                        tbCatalogos = gg_fabricantes_catalogos(catalogo_proveedor(0).Trim.ToUpper)
                        If tbCatalogos.ContainsKey(catalogo_proveedor(1).Trim.ToUpper) Then
                            nombreCatalogo = tbCatalogos(catalogo_proveedor(1).Trim.ToUpper)
                            If nombreCatalogo.Trim.Length = 0 Then nombreCatalogo = catalogo_proveedor(1).Trim.ToUpper
                        Else
                            nombreCatalogo = catalogo_proveedor(1).Trim.ToUpper
                        End If
                    Else
                        nombreCatalogo = catalogo_proveedor(1).Trim.ToUpper
                    End If
                    catalogoOrigen = nombreFabricante & "\" & nombreCatalogo
                Else
                    catalogoOrigen = proveedorDeco
                End If

                ' The file size is passed as the text of FileInfo.Length in bytes; validarDatos
                ' later sums it through the tamaño property.
                catalogos.Add(New Catalogo(catalogoOrigen, catalogoDeco, proveedorDeco, CType(objEntry.Value(), IO.FileInfo).Name, versionActCatalogoProveedor, versionDeco, CStr(CType(objEntry.Value(), IO.FileInfo).Length), catalogoAct))

            Next

            'ejecutamos un recarga del Grid de catalogos
            Me.DgCatalogos.AutoGenerateColumns = False
            ' AutoGenerateColumns is off, so only the designer's columns appear, each bound to a
            ' Catalogo property.
            Me.DgCatalogos.DataSource = catalogos

        Catch ex As Exception
            ' Any failure above is only logged, and the grid keeps its previous DataSource.
            escribirFicheroLog(DecryptString(39049512) + ex.ToString)
        Finally
            escribirFicheroLog("Salida obtenerCatalogosDownload")

        End Try
    End Sub
    ''' <summary>
    ''' A click inside the colExportar check box sets that cell's value to False. Clicks in other
    ''' columns are ignored, and errors are discarded.
    ''' </summary>
    Private Sub dgCatalogos_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgCatalogos.CellContentClick
        Try
            If e.ColumnIndex = DgCatalogos.Columns("colExportar").Index Then
                Dim p_celda As DataGridViewCheckBoxCell = CType(DgCatalogos.Rows(e.RowIndex).Cells("colExportar"), DataGridViewCheckBoxCell)
                p_celda.Value = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Gatekeeper for the export; it returns True only after every check passes and the user
    ''' confirms. The checks run in this order: running-process check, at least one ticked row,
    ''' downgrade warning, free space, final confirmation. Any exception returns False without a
    ''' message.
    ''' </summary>
    Private Function validarDatos() As Boolean
        Dim p_numAvisos As Integer
        Dim p_espacioLibre As Int64
        Dim p_seleccionados As List(Of Catalogo)
        Dim p_espacioNecesario As Int64
        Dim p_catalogosAviso As String = String.Empty
        Dim p_unidad As String = String.Empty
        p_numAvisos = 0
        p_espacioLibre = 0
        p_espacioNecesario = 0

        Try
            ' When comprobarProcesos returns False, the export is refused here with no message of
            ' this method's own.
            If Not comprobarProcesos() Then
                Return False
            End If

            p_seleccionados = New List(Of Catalogo)
            tamañoSeleccionado = 0
            For Each fila As DataGridViewRow In DgCatalogos.Rows
                ' A row counts as ticked when its first cell's value equals True. Each ticked
                ' row's bound Catalogo is collected and its tamaño added to the freshly reset
                ' total.
                If fila.Cells(0).Value = True Then
                    p_seleccionados.Add(CType(fila.DataBoundItem, Catalogo))
                    tamañoSeleccionado += CType(fila.DataBoundItem, Catalogo).tamaño
                End If
            Next

            ' With nothing ticked, an exclamation message is shown and the export does not start.
            If p_seleccionados.Count = 0 Then
                Msg(DecryptString(39049493), DecryptString(39049490), Actualizar.botones.OKOnly, Actualizar.iconos.Exclamacion, Actualizar.tipoMsg.msgGeneral, String.Empty, 0)
                Return False
            End If

            For Each p_catalogo As Catalogo In p_seleccionados
                ' Flags catalogues whose downloaded version is lower than the one already
                ' unpacked. The test is skipped when versionDLS is "aaa" or versionDeco is empty;
                ' for example, versionDLS "12" against versionDeco "15" adds the name. Both values
                ' go through CInt, so a non-numeric version throws and validarDatos returns False.
                If p_catalogo.versionDLS <> "aaa" AndAlso p_catalogo.versionDeco.Trim.Length > 0 AndAlso CInt(p_catalogo.versionDLS) < CInt(p_catalogo.versionDeco) Then
                    p_catalogosAviso = p_catalogosAviso & p_catalogo.nombre_catalogo & DecryptString(39049218)
                    p_numAvisos += 1
                End If
            Next

            If p_catalogosAviso.Trim.Length > 0 Then
                ' One flagged catalogue is named inside the question, while several are listed in
                ' the message's info box. Answering No cancels the export.
                If p_numAvisos = 1 Then
                    If Msg(DecryptString(39049491) & p_catalogosAviso & DecryptString(39049488), DecryptString(39049490), Actualizar.botones.YesNo, Actualizar.iconos.Informacion, Actualizar.tipoMsg.msgGeneral, String.Empty, 0) = respuesta.No Then
                        Return False
                    End If
                ElseIf p_numAvisos > 1 AndAlso Msg(DecryptString(39049489), DecryptString(39049490), Actualizar.botones.YesNo, Actualizar.iconos.Informacion, Actualizar.tipoMsg.msgConCajaInfo, p_catalogosAviso, 0) = respuesta.No Then
                    Return False
                End If
            End If

            ' The drive is the first character of the full catalogue path, for example "C" for
            ' "C:\...", with a suffix added before the GetDiskSpace call.
            p_unidad = New IO.DirectoryInfo(gg_rutaCatalogos).FullName.Substring(0, 1) & DecryptString(39049251)
            p_espacioLibre = GetDiskSpace(p_unidad)
            ' The export needs 1.5 times the selected size: 400 MB of packages requires 600 MB
            ' free.
            p_espacioNecesario = CLng(tamañoSeleccionado * 1.5)
            ' A GetDiskSpace result of zero or less skips the check entirely.
            If p_espacioLibre > 0 And p_espacioLibre < p_espacioNecesario Then
                ' g_sinEspacioEnDisco becomes True here and False once the check passes, so it
                ' always reflects the latest check.
                g_sinEspacioEnDisco = True
                ' For the message, the requirement is converted from bytes to MB. Four or more
                ' digits switch to GB with one decimal, so 1536 MB is shown as 1.5 and 600 MB as
                ' 600.
                p_espacioNecesario = CLng(p_espacioNecesario / 1024 / 1024)
                Dim p_texto As String = String.Empty
                If CStr(p_espacioNecesario).Length > 3 Then
                    p_texto = DecryptString(39049486) & CStr(Math.Round(p_espacioNecesario / 1024, 1)) & DecryptString(39049372)
                Else
                    p_texto = DecryptString(39049486) & CStr(CInt(p_espacioNecesario)) & DecryptString(39049370)
                End If
                Msg(DecryptString(39049487) & p_unidad & DecryptString(39049484) & p_texto, DecryptString(39049490), Actualizar.botones.OKOnly, Actualizar.iconos.Exclamacion, Actualizar.tipoMsg.msgGeneral, String.Empty, 0)
                Return False
            End If
            g_sinEspacioEnDisco = False

            ' The final question uses a singular or plural message depending on how many rows are
            ' ticked; No cancels.
            If p_seleccionados.Count = 1 Then
                If Msg(DecryptString(39049483), DecryptString(39049490), Actualizar.botones.YesNo, Actualizar.iconos.Pregunta, Actualizar.tipoMsg.msgGeneral, String.Empty, 0) = respuesta.No Then
                    Return False
                End If
            Else
                If Msg(DecryptString(39049481), DecryptString(39049490), Actualizar.botones.YesNo, Actualizar.iconos.Pregunta, Actualizar.tipoMsg.msgGeneral, String.Empty, 0) = respuesta.No Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            ' Any exception during validation returns False, so the worker does not start.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Export worker body. For each ticked catalogue whose .dls opens, it reads the target codes,
    ''' moves the previously unpacked data folder aside and deletes the catalogue folder. It then
    ''' writes every file stored in the database tables under gg_rutaCatalogosDeco, generates text
    ''' files from table rows, writes a version file, and finally moves the saved data folder back.
    ''' Progress is measured in file rows across all catalogues.
    ''' </summary>
    Private Sub copiarCatalogosDownLoad()
        Dim p_codigoCatalogo As String = String.Empty
        Dim p_codigoProveedor As String = String.Empty
        Dim p_codigoCarpeta As String = String.Empty
        Dim p_fabricante As String = String.Empty
        Dim p_catalogo As String = String.Empty
        Dim p_catalogoDLS As String = String.Empty
        Dim p_nombreCatalogo As String = String.Empty
        Dim p_ruta As String = String.Empty
        Dim p_totalCatalogos As Integer = 0
        Dim p_catalogoActual As Integer = 0
        Dim p_porcentaje As Integer = 0
        Dim p_seleccionados As List(Of Catalogo)
        Dim p_comando As OleDbCommand = Nothing
        Dim p_comandoBinario As OleDbCommand = Nothing
        Dim p_adaptador As OleDbDataAdapter
        Dim p_datos As DataSet = Nothing
        Dim p_adaptadorVersion As OleDbDataAdapter = Nothing
        Dim p_dsVersion As DataSet = Nothing
        Dim p_fila As DataRow = Nothing
        Dim p_bytes() As Byte = Nothing
        Dim p_fichero As FileStream = Nothing
        Dim p_stream As FileStream
        Dim p_grafico As Graphics
        Dim p_fuente As Font
        Dim p_tamañoTexto As SizeF
        Dim p_anchoTexto As Integer
        Dim p_anchoRuta As Integer
        Dim p_nuevo As Boolean
        Dim p_tablaFicheros As New Hashtable()

        Try
            Try
                escribirFicheroLog(DecryptString(39049479))
                p_seleccionados = New List(Of Catalogo)
                ' The bar starts at 0, and the info panel is raised over the grid for the whole
                ' run.
                SubProcess.ReportProgress(0)
                PanelInfo.BringToFront()
                LblInfo1.Text = traducir(DecryptString(39049476))
                LblInfo2.Text = traducir(DecryptString(39049534))
                ' Width available to LblInfo2. Paths measured wider than this minus 15 pixels are
                ' shown in a shortened form, and the Graphics from CreateGraphics is reused for
                ' every measurement.
                p_anchoTexto = PanelInfo.Width - LblInfo2.Location.X
                p_grafico = LblInfo2.CreateGraphics()
                p_fuente = LblInfo2.Font

                For Each p_filaGrid As DataGridViewRow In DgCatalogos.Rows
                    If p_filaGrid.Cells(0).Value = True Then
                        p_seleccionados.Add(CType(p_filaGrid.DataBoundItem, Catalogo))
                    End If
                Next

                ' Both counters are reset at the start of each export, so the percentage starts
                ' again from 0.
                numCatalogos = 0
                c_numCatalogoActual = 0
                ' The first pass only sizes the job. tamañoExportacion is called right after
                ' Conexion has opened each catalogue, so it works on that catalogue's database.
                ' p_totalCatalogos counts catalogues whose versionDLS is not "aaa" and serves as
                ' the total in the "n of total" label.
                For Each p_cat As Catalogo In p_seleccionados
                    If p_cat.versionDLS <> "aaa" Then
                        If Conexion(p_cat.catalogoDLS) IsNot Nothing Then
                            numCatalogos += tamañoExportacion()
                        End If
                        p_totalCatalogos += 1
                    End If
                Next

                ' The second pass does the work. p_catalogoActual counts every selected catalogue,
                ' including skipped ones, for the label.
                For Each p_cat As Catalogo In p_seleccionados
                    p_catalogoActual += 1
                    p_fabricante = p_cat.fabricante
                    p_catalogo = p_cat.catalogo
                    p_catalogoDLS = p_cat.catalogoDLS
                    p_nombreCatalogo = p_cat.nombre_catalogo

                    ' A catalogue whose database does not open is skipped entirely, including the
                    ' backup and restore of its folders.
                    If Conexion(p_catalogoDLS) IsNot Nothing Then
                        LblInfo1.Text = traducir(DecryptString(39049706) & p_nombreCatalogo & DecryptString(39049704) & p_catalogoActual & DecryptString(39049702) & p_totalCatalogos & DecryptString(39049312))
                        LblInfo2.Text = traducir(DecryptString(39049534))

                        'Datos del catalogo
                        Try
                            ' The catalogue, provider and folder codes are read as scalars. A null
                            ' or empty code is logged and Exit Sub ends the whole export, so later
                            ' catalogues are not processed. An exception calls Application.Exit,
                            ' which requests shutdown but does not stop this method, so the
                            ' following steps still run.
                            p_comando = New OleDbCommand(DecryptString(39049522), gg_cnCatalogo)
                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If
                            p_codigoCatalogo = CStr(p_comando.ExecuteScalar())
                            If CObj(p_codigoCatalogo) Is DBNull.Value Then
                                escribirFicheroLog(DecryptString(39049520))
                                Exit Sub
                            End If
                            If p_codigoCatalogo.ToString.Trim.Length = 0 Then
                                escribirFicheroLog(DecryptString(39049521))
                                Exit Sub
                            End If

                            p_comando = New OleDbCommand(DecryptString(39049518), gg_cnCatalogo)
                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If
                            p_codigoProveedor = CStr(p_comando.ExecuteScalar())
                            If CObj(p_codigoProveedor) Is DBNull.Value Then
                                escribirFicheroLog(DecryptString(39049700))
                                Exit Sub
                            End If
                            If p_codigoProveedor.ToString.Trim.Length = 0 Then
                                escribirFicheroLog(DecryptString(39049517))
                                Exit Sub
                            End If
                            ' The provider folder is created before the folder code is read.
                            ' CreateDirectory does nothing when the folder already exists.
                            IO.Directory.CreateDirectory(gg_rutaCatalogosDeco & p_codigoCatalogo & "\" & p_codigoProveedor)

                            p_comando = New OleDbCommand(DecryptString(39049515), gg_cnCatalogo)
                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If
                            p_codigoCarpeta = CStr(p_comando.ExecuteScalar())
                            If CObj(p_codigoCarpeta) Is DBNull.Value Then
                                escribirFicheroLog(DecryptString(39049701))
                                Exit Sub
                            End If
                            If p_codigoCarpeta.ToString.Trim.Length = 0 Then
                                escribirFicheroLog(DecryptString(39049698))
                                Exit Sub
                            End If
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049511) & ex.ToString)
                            Application.Exit()
                        End Try

                        'Guardamos la version anterior del catalogo
                        Try
                            ' The data folder and an alternate folder of this catalogue are looked
                            ' up. If either exists, a hidden temporary folder is created under the
                            ' manufacturer, and any earlier copy of this catalogue inside it is
                            ' deleted. Then one of the two is moved there, the data folder taking
                            ' precedence.
                            Dim p_dirDatos As New IO.DirectoryInfo(gg_rutaCatalogosDeco & p_fabricante & "\" & p_catalogo & "\" & p_catalogo & DecryptString(39049699))
                            Dim p_dirAnterior As New IO.DirectoryInfo(gg_rutaCatalogosDeco & p_fabricante & "\" & p_catalogo & DecryptString(39049673))
                            If p_dirDatos.Exists Or p_dirAnterior.Exists Then
                                Dim p_dirTemporal As IO.DirectoryInfo = IO.Directory.CreateDirectory(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433))
                                p_dirTemporal.Attributes = FileAttributes.Hidden
                                If IO.Directory.Exists(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433) & p_catalogo) Then
                                    IO.Directory.Delete(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433) & p_catalogo, True)
                                End If
                            End If
                            If p_dirDatos.Exists Then
                                Dim p_dirDestino As IO.DirectoryInfo = IO.Directory.CreateDirectory(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433) & p_catalogo & "\" & p_catalogo)
                                IO.Directory.Move(p_dirDatos.FullName & "\", p_dirDestino.FullName & DecryptString(39049699))
                            ElseIf p_dirAnterior.Exists Then
                                Dim p_dirDestino As IO.DirectoryInfo = IO.Directory.CreateDirectory(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433) & p_catalogo & DecryptString(39049696))
                                IO.Directory.Move(p_dirAnterior.FullName, p_dirDestino.FullName & DecryptString(39049699))
                            End If
                            ' liberaMemoria runs after the move, before the catalogue folder is
                            ' deleted.
                            liberaMemoria()
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049697) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            ' With the data moved aside, the whole catalogue folder is deleted, so
                            ' no file from the earlier contents survives.
                            If IO.Directory.Exists(gg_rutaCatalogosDeco & p_fabricante & "\" & p_catalogo) Then
                                IO.Directory.Delete(gg_rutaCatalogosDeco & p_fabricante & "\" & p_catalogo, True)
                            End If
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049630) & ex.ToString)
                            Application.Exit()
                        End Try

                        ' The label switches from preparing to unpacking this catalogue, with its
                        ' position among p_totalCatalogos.
                        LblInfo1.Text = traducir(DecryptString(39049631) & p_nombreCatalogo & DecryptString(39049704) & p_catalogoActual & DecryptString(39049702) & p_totalCatalogos & DecryptString(39049312))

                        Try
                            ' First file table, written to catalogue\provider\folder-code. Only
                            ' the first row for each name in column 1 is written; later rows with
                            ' the same name are skipped but still count as progress steps.
                            p_ruta = gg_rutaCatalogosDeco & p_codigoCatalogo & "\" & p_codigoProveedor & "\" & p_codigoCarpeta
                            IO.Directory.CreateDirectory(p_ruta)
                            p_adaptador = New OleDbDataAdapter(DecryptString(39049508), gg_cnCatalogo)
                            p_datos = New DataSet
                            LblInfo2.Text = traducir(DecryptString(39049509))
                            LblInfo2.Refresh()
                            p_adaptador.Fill(p_datos, DecryptString(39049506))
                            ' p_tablaFicheros is cleared for each table, so duplicate names are
                            ' detected only within one table.
                            p_tablaFicheros.Clear()
                            For Each p_fila In p_datos.Tables(DecryptString(39049506)).Rows
                                p_nuevo = False
                                ' Both branches add a name the first time it is seen, so the
                                ' result equals a plain ContainsKey test: the first row for a name
                                ' is written and later ones are ignored.
                                If p_tablaFicheros.Count <> 0 Then
                                    If Not p_tablaFicheros.ContainsKey(p_fila(1)) Then
                                        p_tablaFicheros.Add(p_fila(1), String.Empty)
                                        p_nuevo = True
                                    End If
                                Else
                                    p_tablaFicheros.Add(p_fila(1), String.Empty)
                                    p_nuevo = True
                                End If
                                If p_nuevo Then
                                    ' When descomprimir returns Nothing, the blob is used as
                                    ' stored, so each file is written either decompressed or raw.
                                    p_bytes = descomprimir(CType(p_fila(0), Byte()))
                                    If p_bytes Is Nothing Then
                                        p_bytes = CType(p_fila(0), Byte())
                                    End If
                                    ' rutaDentroDe rejects a name from the database that resolves
                                    ' outside p_ruta, such as one containing "..\". The resulting
                                    ' IOException lands in this step's Catch.
                                    p_stream = File.Create(rutaDentroDe(p_ruta, p_ruta & "\" & p_fila(1) & DecryptString(39049507)))
                                    p_stream.Write(p_bytes, 0, p_bytes.Length)
                                    p_stream.Close()
                                    p_tamañoTexto = p_grafico.MeasureString(p_ruta & "\" & p_fila(1) & DecryptString(39049507), p_fuente)
                                    p_anchoRuta = CInt(p_tamañoTexto.Width)
                                    ' Long paths are shown as the Deco root, a fixed middle part
                                    ' and the file name, so the label stays readable.
                                    If p_anchoRuta > p_anchoTexto - 15 Then
                                        LblInfo2.Text = gg_rutaCatalogosDeco & DecryptString(39049504) & p_fila(1) & DecryptString(39049507)
                                    Else
                                        LblInfo2.Text = p_ruta & "\" & p_fila(1) & DecryptString(39049507)
                                    End If
                                    LblInfo2.Refresh()
                                End If
                                ' The percentage uses the count before this row; for example, step
                                ' 50 of 200 reports 25.
                                p_porcentaje = CInt(c_numCatalogoActual * 100 / numCatalogos)
                                SubProcess.ReportProgress(p_porcentaje)
                                c_numCatalogoActual += 1
                                p_datos.Dispose()
                            Next
                            p_datos.Clear()
                            p_datos.Dispose()
                            liberaMemoria()
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049695) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            ' Second file table, with the same duplicate check and progress
                            ' counting. It is written under the provider folder with a different
                            ' fixed suffix and file extension.
                            p_ruta = gg_rutaCatalogosDeco & p_codigoCatalogo & "\" & p_codigoProveedor & DecryptString(39049692)
                            IO.Directory.CreateDirectory(p_ruta)
                            p_adaptador = New OleDbDataAdapter(DecryptString(39049690), gg_cnCatalogo)
                            p_datos = New DataSet
                            LblInfo2.Text = traducir(DecryptString(39049509))
                            LblInfo2.Refresh()
                            p_adaptador.Fill(p_datos, DecryptString(39049506))
                            p_tablaFicheros.Clear()
                            For Each p_fila In p_datos.Tables(DecryptString(39049506)).Rows
                                p_nuevo = False
                                If p_tablaFicheros.Count <> 0 Then
                                    If Not p_tablaFicheros.ContainsKey(p_fila(1)) Then
                                        p_tablaFicheros.Add(p_fila(1), String.Empty)
                                        p_nuevo = True
                                    End If
                                Else
                                    p_tablaFicheros.Add(p_fila(1), String.Empty)
                                    p_nuevo = True
                                End If
                                If p_nuevo Then
                                    p_bytes = descomprimir(CType(p_fila(0), Byte()))
                                    If p_bytes Is Nothing Then
                                        p_bytes = CType(p_fila(0), Byte())
                                    End If
                                    p_stream = File.Create(rutaDentroDe(p_ruta, p_ruta & "\" & p_fila(1) & DecryptString(39049682)))
                                    p_stream.Write(p_bytes, 0, p_bytes.Length)
                                    p_stream.Close()
                                    p_tamañoTexto = p_grafico.MeasureString(p_ruta & "\" & p_fila(1) & DecryptString(39049682), p_fuente)
                                    p_anchoRuta = CInt(p_tamañoTexto.Width)
                                    If p_anchoRuta > p_anchoTexto - 15 Then
                                        LblInfo2.Text = gg_rutaCatalogosDeco & DecryptString(39049504) & p_fila(1) & DecryptString(39049682)
                                    Else
                                        LblInfo2.Text = p_ruta & "\" & p_fila(1) & DecryptString(39049682)
                                    End If
                                    LblInfo2.Refresh()
                                End If
                                p_porcentaje = CInt(c_numCatalogoActual * 100 / numCatalogos)
                                SubProcess.ReportProgress(p_porcentaje)
                                c_numCatalogoActual += 1
                            Next
                            liberaMemoria()
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049672) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            ' Third file table: its target folder name is read from the database,
                            ' and every row is written with no duplicate check. A failure here is
                            ' only logged, and Continue For skips all remaining steps for this
                            ' catalogue, including moving the saved data back, closing the
                            ' connection and liberaMemoria.
                            p_comando = New OleDbCommand(DecryptString(39049666), gg_cnCatalogo)
                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If
                            Dim p_carpetaFicheros As String = CStr(p_comando.ExecuteScalar())
                            p_ruta = gg_rutaCatalogosDeco & p_codigoCatalogo & "\" & p_codigoProveedor & "\" & p_carpetaFicheros
                            IO.Directory.CreateDirectory(p_ruta)
                            p_adaptador = New OleDbDataAdapter(DecryptString(39049664), gg_cnCatalogo)
                            p_datos = New DataSet
                            LblInfo2.Text = traducir(DecryptString(39049509))
                            LblInfo2.Refresh()
                            p_adaptador.Fill(p_datos, DecryptString(39049506))
                            For Each p_fila In p_datos.Tables(DecryptString(39049506)).Rows
                                p_bytes = descomprimir(CType(p_fila(0), Byte()))
                                If p_bytes Is Nothing Then
                                    p_bytes = CType(p_fila(0), Byte())
                                End If
                                ' Unlike the first two tables, the name in column 1 is used as is,
                                ' with no extension appended.
                                p_stream = File.Create(rutaDentroDe(p_ruta, p_ruta & "\" & p_fila(1)))
                                p_stream.Write(p_bytes, 0, p_bytes.Length)
                                p_stream.Close()
                                p_tamañoTexto = p_grafico.MeasureString(p_ruta & "\" & p_fila(1), p_fuente)
                                p_anchoRuta = CInt(p_tamañoTexto.Width)
                                If p_anchoRuta > p_anchoTexto - 15 Then
                                    LblInfo2.Text = gg_rutaCatalogosDeco & DecryptString(39049504) & p_fila(1)
                                Else
                                    LblInfo2.Text = p_ruta & "\" & p_fila(1)
                                End If
                                LblInfo2.Refresh()
                                p_porcentaje = CInt(c_numCatalogoActual * 100 / numCatalogos)
                                SubProcess.ReportProgress(p_porcentaje)
                                c_numCatalogoActual += 1
                            Next
                            liberaMemoria()
                            ' From here on p_ruta is the catalogue\provider folder, and all later
                            ' steps write into it.
                            p_ruta = gg_rutaCatalogosDeco & p_codigoCatalogo & "\" & p_codigoProveedor
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049628) & ex.ToString)
                            Continue For
                        End Try

                        Try
                            LblInfo2.Text = p_ruta & DecryptString(39049629)
                            ' Two tables whose rows hold a blob column and a name column, both
                            ' read by column name. Each row becomes one file directly in p_ruta,
                            ' decompressed when possible.
                            p_adaptador = New OleDbDataAdapter(DecryptString(39049608), gg_cnCatalogo)
                            p_datos = New DataSet
                            p_adaptador.Fill(p_datos, DecryptString(39049609))
                            For Each p_fila In p_datos.Tables(DecryptString(39049609)).Rows
                                p_bytes = CType(p_fila(DecryptString(39049606)), Byte())
                                p_bytes = descomprimir(p_bytes)
                                If p_bytes Is Nothing Then
                                    p_bytes = CType(p_fila(DecryptString(39049606)), Byte())
                                End If
                                p_stream = File.Create(rutaDentroDe(p_ruta, p_ruta & "\" & p_fila(DecryptString(39049603))))
                                p_stream.Write(p_bytes, 0, p_bytes.Length)
                                p_stream.Close()
                            Next
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049624) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            LblInfo2.Text = p_ruta & DecryptString(39049625)
                            p_adaptador = New OleDbDataAdapter(DecryptString(39049601), gg_cnCatalogo)
                            p_datos = New DataSet
                            p_adaptador.Fill(p_datos, DecryptString(39049609))
                            For Each p_fila In p_datos.Tables(DecryptString(39049609)).Rows
                                p_bytes = CType(p_fila(DecryptString(39049606)), Byte())
                                p_bytes = descomprimir(p_bytes)
                                If p_bytes Is Nothing Then
                                    p_bytes = CType(p_fila(DecryptString(39049606)), Byte())
                                End If
                                p_stream = File.Create(rutaDentroDe(p_ruta, p_ruta & "\" & p_fila(DecryptString(39049603))))
                                p_stream.Write(p_bytes, 0, p_bytes.Length)
                                p_stream.Close()
                            Next
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049623) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            LblInfo2.Text = traducir(DecryptString(39049620))
                            LblInfo2.Refresh()
                            p_dsVersion = New DataSet
                            ' The version file is named from a fixed prefix plus the version_
                            ' value of the first row. It is created empty, then reopened to append
                            ' one line from another column. obtenerCatalogosDownload looks in this
                            ' folder for a version_ file with a numeric extension to fill
                            ' versionDeco.
                            p_adaptadorVersion = New OleDbDataAdapter(DecryptString(39049621), gg_cnCatalogo)
                            p_adaptadorVersion.Fill(p_dsVersion, DecryptString(39049375))
                            If p_dsVersion.Tables(DecryptString(39049375)).Rows.Count > 0 Then
                                Dim p_escritor As StreamWriter = File.CreateText(p_ruta & DecryptString(39049618) & p_dsVersion.Tables(DecryptString(39049375)).Rows(0)("version_"))
                                p_escritor.Close()
                                p_escritor = File.AppendText(p_ruta & DecryptString(39049618) & p_dsVersion.Tables(DecryptString(39049375)).Rows(0)("version_"))
                                p_escritor.WriteLine(p_dsVersion.Tables(DecryptString(39049375)).Rows(0)(DecryptString(39049619)))
                                p_escritor.Close()
                            End If
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049617) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            Dim p_adaptadorTablas As New OleDbDataAdapter(DecryptString(39049614), gg_cnCatalogo)
                            Dim p_dsTablas As New DataSet
                            p_adaptadorTablas.Fill(p_dsTablas, DecryptString(39049506))
                            ' When the first query returns no rows, the files of another table are
                            ' written as stored. Otherwise, library text files are generated from
                            ' the database.
                            Dim p_numFilas As Integer = p_dsTablas.Tables(DecryptString(39049506)).Rows.Count
                            If p_numFilas = 0 Then
                                p_dsVersion = New DataSet
                                p_adaptadorVersion = New OleDbDataAdapter(DecryptString(39049610), gg_cnCatalogo)
                                p_adaptadorVersion.Fill(p_dsVersion, DecryptString(39049506))
                                For Each p_filaFichero As DataRow In p_dsVersion.Tables(DecryptString(39049506)).Rows
                                    LblInfo2.Text = p_ruta & "\" & p_filaFichero(DecryptString(39049611))
                                    p_bytes = CType(p_filaFichero(DecryptString(39049373)), Byte())
                                    p_bytes = descomprimir(p_bytes)
                                    If p_bytes Is Nothing Then
                                        p_bytes = CType(p_filaFichero(DecryptString(39049373)), Byte())
                                    End If
                                    p_stream = File.Create(rutaDentroDe(p_ruta, p_ruta & "\" & p_filaFichero(DecryptString(39049611))))
                                    p_stream.Write(p_bytes, 0, p_bytes.Length)
                                    p_stream.Close()
                                Next
                            Else
                                LblInfo2.Text = DecryptString(39049653)
                                Dim p_adaptadorLibrerias As New OleDbDataAdapter(DecryptString(39049600), gg_cnCatalogo)
                                Dim p_dsLibrerias As New DataSet
                                p_adaptadorLibrerias.Fill(p_dsLibrerias, DecryptString(39049506))
                                Dim p_adaptadorRuta As New OleDbDataAdapter(DecryptString(39049666), gg_cnCatalogo)
                                Dim p_dsRuta As New DataSet
                                p_adaptadorRuta.Fill(p_dsRuta, DecryptString(39049506))
                                Dim p_rutaBase As String = Nothing
                                If p_dsRuta.Tables(DecryptString(39049506)).Rows.Count = 0 Then
                                    escribirFicheroLog(DecryptString(39049650))
                                ElseIf p_dsRuta.Tables(DecryptString(39049506)).Rows(0)(0) Is DBNull.Value Then
                                    escribirFicheroLog(DecryptString(39049650))
                                Else
                                    ' The base path from the database gets a trailing separator
                                    ' unless it already ends with a backslash or the other
                                    ' accepted character; for example, "D:\lib" becomes "D:\lib\".
                                    ' When the row is missing or null, only a log line is written
                                    ' and no library file is produced.
                                    p_rutaBase = CStr(p_dsRuta.Tables(DecryptString(39049506)).Rows(0)(0))
                                    If Not (Strings.Right(p_rutaBase, 1) = "\" Or Strings.Right(p_rutaBase, 1) = DecryptString(39049221)) Then
                                        p_rutaBase &= "\"
                                    End If
                                End If

                                If p_rutaBase <> Nothing Then
                                    ' One output file per library row. The connection is reopened
                                    ' if an earlier step left it closed.
                                    For p_indice As Integer = 0 To p_dsLibrerias.Tables(DecryptString(39049506)).Rows.Count - 1
                                        Dim p_tieneTexto As Boolean = False
                                        Dim p_texto As String = Nothing
                                        If gg_cnCatalogo.State = ConnectionState.Closed Then
                                            gg_cnCatalogo.Open()
                                        End If
                                        ' When the extra table exists and holds text for this
                                        ' library, that text is written as is. Its file name comes
                                        ' from a second query plus a fixed extension, and the text
                                        ' is encoded with the configured code page and written one
                                        ' byte at a time.
                                        If comprobarTablasBBDD(gg_cnCatalogo, DecryptString(39049663)) Then
                                            Dim p_cmdTexto As New OleDbCommand(DecryptString(39049660) & p_dsLibrerias.Tables(DecryptString(39049506)).Rows(p_indice)(0), gg_cnCatalogo)
                                            Dim p_valor As Object = p_cmdTexto.ExecuteScalar()
                                            If p_valor IsNot DBNull.Value AndAlso p_valor <> Nothing Then
                                                p_tieneTexto = True
                                                p_texto = CStr(p_valor)
                                            End If
                                        End If

                                        If p_tieneTexto Then
                                            Dim p_cmdNombre As New OleDbCommand(DecryptString(39049661) & p_dsLibrerias.Tables(DecryptString(39049506)).Rows(p_indice)(0) & DecryptString(39049658), gg_cnCatalogo)
                                            Dim p_nombreFichero As String = CStr(p_cmdNombre.ExecuteScalar())
                                            Dim p_bytesTexto() As Byte = System.Text.Encoding.GetEncoding(DecryptString(39049659)).GetBytes(p_texto)
                                            Dim p_escritura As New FileStream(rutaDentroDe(p_ruta, p_ruta & "\" & p_nombreFichero & DecryptString(39049656)), FileMode.Create)
                                            For p_byte As Integer = 0 To p_bytesTexto.Length - 1
                                                p_escritura.WriteByte(p_bytesTexto(p_byte))
                                            Next
                                            p_escritura.Close()
                                        Else
                                            ' Otherwise the file text is composed in a RichTextBox
                                            ' that serves only as a string buffer. The pieces are:
                                            ' a header from the library row, the base path plus
                                            ' file, a marker chosen by whether the type is 2, the
                                            ' data value with any linked lines, and then one block
                                            ' per line row.
                                            Dim p_filaLibreria As DataRow = p_dsLibrerias.Tables(DecryptString(39049506)).Rows(p_indice)
                                            Dim p_rtb As New RichTextBox
                                            p_rtb.Text = Nothing
                                            Dim p_adaptadorNombre As New OleDbDataAdapter(DecryptString(39049657) & p_filaLibreria(0), gg_cnCatalogo)
                                            Dim p_dsNombre As New DataSet
                                            p_adaptadorNombre.Fill(p_dsNombre, DecryptString(39049506))
                                            Dim p_nombre As String = CStr(p_dsNombre.Tables(DecryptString(39049506)).Rows(0)(0))
                                            Dim p_tipo As Integer = CInt(p_dsNombre.Tables(DecryptString(39049506)).Rows(0)(1))
                                            Dim p_adaptadorFichero As New OleDbDataAdapter(DecryptString(39049654) & p_filaLibreria(0) & DecryptString(39049658), gg_cnCatalogo)
                                            Dim p_dsFichero As New DataSet
                                            p_adaptadorFichero.Fill(p_dsFichero, DecryptString(39049506))
                                            Dim p_nombreSalida As String = Nothing
                                            ' A missing or null file row only logs a message
                                            ' chosen by type, and p_nombreSalida stays Nothing.
                                            If p_dsFichero.Tables(DecryptString(39049506)).Rows.Count = 0 Then
                                                If p_tipo = 2 Then
                                                    escribirFicheroLog(DecryptString(39049655) & p_nombre & DecryptString(39049217))
                                                Else
                                                    escribirFicheroLog(DecryptString(39049652) & p_nombre & DecryptString(39049217))
                                                End If
                                            ElseIf p_dsFichero.Tables(DecryptString(39049506)).Rows(0)(0) Is DBNull.Value Then
                                                If p_tipo = 2 Then
                                                    escribirFicheroLog(DecryptString(39049655) & p_nombre & DecryptString(39049217))
                                                Else
                                                    escribirFicheroLog(DecryptString(39049652) & p_nombre & DecryptString(39049217))
                                                End If
                                            Else
                                                p_nombreSalida = p_dsFichero.Tables(DecryptString(39049506)).Rows(0)(1) & DecryptString(39049656)
                                                Dim p_adaptadorDatos As New OleDbDataAdapter(DecryptString(39049651) & p_filaLibreria(0), gg_cnCatalogo)
                                                Dim p_dsDatos As New DataSet
                                                p_adaptadorDatos.Fill(p_dsDatos, DecryptString(39049506))
                                                p_rtb.Text = p_filaLibreria(1) & DecryptString(39049218)
                                                p_rtb.Text = p_rtb.Text & p_rutaBase & p_dsFichero.Tables(DecryptString(39049506)).Rows(0)(0) & DecryptString(39049354)
                                                If p_tipo = 2 Then
                                                    p_rtb.Text = p_rtb.Text & DecryptString(39049648)
                                                Else
                                                    p_rtb.Text = p_rtb.Text & DecryptString(39049649)
                                                End If
                                                p_rtb.Text = p_rtb.Text & p_dsDatos.Tables(DecryptString(39049506)).Rows(0)(0) & DecryptString(39049354)
                                                ' A nonzero link value in the first data row pulls
                                                ' in one extra prefixed line for each data row.
                                                If p_dsDatos.Tables(DecryptString(39049506)).Rows(0)(DecryptString(39049646)) <> 0 Then
                                                    For p_i As Integer = 0 To p_dsDatos.Tables(DecryptString(39049506)).Rows.Count - 1
                                                        Dim p_cmd As New OleDbCommand(DecryptString(39049647) & p_dsDatos.Tables(DecryptString(39049506)).Rows(p_i)(DecryptString(39049646)) & DecryptString(39049658), gg_cnCatalogo)
                                                        Dim p_linea As String = CStr(p_cmd.ExecuteScalar())
                                                        p_rtb.Text = p_rtb.Text & DecryptString(39049644) & p_linea & DecryptString(39049354)
                                                    Next
                                                End If
                                                p_rtb.Text = p_rtb.Text & DecryptString(39049218)
                                                Dim p_adaptadorLineas As New OleDbDataAdapter(DecryptString(39049645) & p_filaLibreria(0) & DecryptString(39049642) & p_filaLibreria(0), gg_cnCatalogo)
                                                Dim p_dsLineas As New DataSet
                                                p_adaptadorLineas.Fill(p_dsLineas, DecryptString(39049506))
                                                ' Each line row adds base path plus name, a type
                                                ' marker read for that row, and its value. A row
                                                ' that shares its key column with the next row is
                                                ' merged into the same block: the While moves p_j
                                                ' forward, so for keys 5, 5, 7 rows 0 and 1 form one
                                                ' block and the For continues at row 2.
                                                For p_j As Integer = 0 To p_dsLineas.Tables(DecryptString(39049506)).Rows.Count - 1
                                                    Dim p_filaLinea As DataRow = p_dsLineas.Tables(DecryptString(39049506)).Rows(p_j)
                                                    p_rtb.Text = p_rtb.Text & p_rutaBase & p_filaLinea(DecryptString(39049603)) & DecryptString(39049354)
                                                    Dim p_cmdTipo As New OleDbCommand(DecryptString(39049643) & p_filaLinea(DecryptString(39049640)), gg_cnCatalogo)
                                                    If gg_cnCatalogo.State = ConnectionState.Closed Then
                                                        gg_cnCatalogo.Open()
                                                    End If
                                                    p_tipo = CInt(p_cmdTipo.ExecuteScalar())
                                                    If p_tipo = 2 Then
                                                        p_rtb.Text = p_rtb.Text & DecryptString(39049648)
                                                    Else
                                                        p_rtb.Text = p_rtb.Text & DecryptString(39049649)
                                                    End If
                                                    Dim p_cmdValor As New OleDbCommand(DecryptString(39049641) & p_filaLinea(DecryptString(39049640)), gg_cnCatalogo)
                                                    If gg_cnCatalogo.State = ConnectionState.Closed Then
                                                        gg_cnCatalogo.Open()
                                                    End If
                                                    Dim p_valorLinea As String = CStr(p_cmdValor.ExecuteScalar())
                                                    p_rtb.Text = p_rtb.Text & p_valorLinea & DecryptString(39049354)
                                                    Dim p_fin As Boolean = False
                                                    While Not p_fin
                                                        Dim p_cmdSiguiente As New OleDbCommand(DecryptString(39049647) & p_dsLineas.Tables(DecryptString(39049506)).Rows(p_j)(DecryptString(39049646)) & DecryptString(39049658), gg_cnCatalogo)
                                                        Dim p_siguiente As String = CStr(p_cmdSiguiente.ExecuteScalar())
                                                        If p_siguiente <> Nothing Then
                                                            p_rtb.Text = p_rtb.Text & DecryptString(39049644) & p_siguiente & DecryptString(39049354)
                                                            If p_j + 1 < p_dsLineas.Tables(DecryptString(39049506)).Rows.Count Then
                                                                If p_dsLineas.Tables(DecryptString(39049506)).Rows(p_j)(DecryptString(39049640)) = p_dsLineas.Tables(DecryptString(39049506)).Rows(p_j + 1)(DecryptString(39049640)) Then
                                                                    p_j = p_j + 1
                                                                Else
                                                                    p_fin = True
                                                                End If
                                                            Else
                                                                p_fin = True
                                                            End If
                                                        Else
                                                            p_fin = True
                                                        End If
                                                    End While
                                                    p_rtb.Text = p_rtb.Text & DecryptString(39049218)
                                                Next
                                            End If
                                            ' The composed text is written with the same code page
                                            ' as the direct-text case, under p_ruta.
                                            Dim p_bytesSalida() As Byte = System.Text.Encoding.GetEncoding(DecryptString(39049659)).GetBytes(p_rtb.Text)
                                            Dim p_salida As New FileStream(rutaDentroDe(p_ruta, p_ruta & "\" & p_nombreSalida), FileMode.Create)
                                            For p_byte As Integer = 0 To p_bytesSalida.Length - 1
                                                p_salida.WriteByte(p_bytesSalida(p_byte))
                                            Next
                                            p_salida.Close()
                                        End If
                                    Next
                                End If
                            End If
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049813) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            LblInfo2.Text = p_ruta & DecryptString(39049639)
                            LblInfo2.Refresh()
                            ' Single stored blob written to a fixed name. When decompression
                            ' returns Nothing, the query runs again to fetch the raw value, and
                            ' the file is written only when there are bytes.
                            p_comandoBinario = New OleDbCommand(DecryptString(39049636), gg_cnCatalogo)
                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If
                            p_bytes = descomprimir(CType(p_comandoBinario.ExecuteScalar(), Byte()))
                            If p_bytes Is Nothing Then
                                p_bytes = CType(p_comandoBinario.ExecuteScalar(), Byte())
                            End If
                            If p_bytes IsNot Nothing Then
                                p_fichero = File.Create(p_ruta & DecryptString(39049639))
                                p_fichero.Write(p_bytes, 0, p_bytes.Length)
                                p_fichero.Close()
                            End If
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049808) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            LblInfo2.Text = p_ruta & DecryptString(39049634)
                            LblInfo2.Refresh()
                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If
                            ' A count query chooses the source. Zero rows means a stored blob is
                            ' written. Otherwise the file is generated from table rows, each
                            ' giving a heading line from one column followed by one prefixed line
                            ' per non-null column.
                            Dim p_cmdCuenta As New OleDbCommand(DecryptString(39049635), gg_cnCatalogo)
                            Dim p_numRegistros As Integer = CInt(p_cmdCuenta.ExecuteScalar())
                            If p_numRegistros = 0 Then
                                p_comandoBinario = New OleDbCommand(DecryptString(39049632), gg_cnCatalogo)
                                p_bytes = CType(p_comandoBinario.ExecuteScalar(), Byte())
                                p_bytes = descomprimir(p_bytes)
                                If p_bytes Is Nothing Then
                                    p_bytes = CType(p_comandoBinario.ExecuteScalar(), Byte())
                                End If
                                If p_bytes IsNot Nothing Then
                                    p_fichero = File.Create(p_ruta & DecryptString(39049634))
                                    p_fichero.Write(p_bytes, 0, p_bytes.Length)
                                    p_fichero.Close()
                                End If
                            Else
                                Dim p_adaptadorDatos As New OleDbDataAdapter(DecryptString(39049633), gg_cnCatalogo)
                                Dim p_dsDatos As New DataSet
                                p_adaptadorDatos.Fill(p_dsDatos, DecryptString(39049506))
                                Dim p_rtb As New RichTextBox
                                For Each p_filaDatos As DataRow In p_dsDatos.Tables(DecryptString(39049506)).Rows
                                    ' A separator goes between records but not before the first
                                    ' one.
                                    If p_rtb.Text <> Nothing Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049218)
                                    End If
                                    p_rtb.Text = p_rtb.Text & DecryptString(39049252) & p_filaDatos(DecryptString(39049822)) & DecryptString(39049312) & DecryptString(39049218)
                                    If p_filaDatos(DecryptString(39049823)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049820) & p_filaDatos(DecryptString(39049823)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049821)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049818) & p_filaDatos(DecryptString(39049821)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049819)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049816) & p_filaDatos(DecryptString(39049819)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049817)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049814) & p_filaDatos(DecryptString(39049817)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049815)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049812) & p_filaDatos(DecryptString(39049815)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049810)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049811) & p_filaDatos(DecryptString(39049810)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049809)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049806) & p_filaDatos(DecryptString(39049809)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049807)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049804) & p_filaDatos(DecryptString(39049807)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049805)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049802) & p_filaDatos(DecryptString(39049805)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049803)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049800) & p_filaDatos(DecryptString(39049803)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049801)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049798) & p_filaDatos(DecryptString(39049801)) & DecryptString(39049218)
                                    End If
                                    If p_filaDatos(DecryptString(39049799)) IsNot DBNull.Value Then
                                        p_rtb.Text = p_rtb.Text & DecryptString(39049796) & p_filaDatos(DecryptString(39049799)) & DecryptString(39049218)
                                    End If
                                Next
                                ' A final replacement swaps a decrypted substring for "."
                                ' throughout the text before it is encoded and written.
                                p_rtb.Text = p_rtb.Text.Replace(DecryptString(39049797), ".")
                                Dim p_bytesTexto() As Byte = System.Text.Encoding.GetEncoding(DecryptString(39049659)).GetBytes(p_rtb.Text)
                                Dim p_escritura As New FileStream(p_ruta & DecryptString(39049634), FileMode.Create)
                                For p_byte As Integer = 0 To p_bytesTexto.Length - 1
                                    p_escritura.WriteByte(p_bytesTexto(p_byte))
                                Next
                                p_escritura.Close()
                            End If
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049845) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            LblInfo2.Text = p_ruta & DecryptString(39049795)
                            LblInfo2.Refresh()
                            Dim p_cmdCuenta As New OleDbCommand(DecryptString(39049792), gg_cnCatalogo)
                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If
                            Dim p_numRegistros As Integer = CInt(p_cmdCuenta.ExecuteScalar())
                            ' This file is written only when its count query finds rows.
                            If p_numRegistros > 0 Then
                                p_comandoBinario = New OleDbCommand(DecryptString(39049793), gg_cnCatalogo)
                                If gg_cnCatalogo.State = ConnectionState.Closed Then
                                    gg_cnCatalogo.Open()
                                End If
                                p_bytes = descomprimir(CType(p_comandoBinario.ExecuteScalar(), Byte()))
                                If p_bytes Is Nothing Then
                                    p_bytes = CType(p_comandoBinario.ExecuteScalar(), Byte())
                                End If
                                p_fichero = File.Create(p_ruta & DecryptString(39049795))
                                p_fichero.Write(p_bytes, 0, p_bytes.Length)
                                p_fichero.Close()
                            End If
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049854) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            ' Two more tables of named files follow. The first is read by column
                            ' name; the second by position, with the bytes in column 0 and the
                            ' name in column 1.
                            p_dsVersion = New DataSet
                            p_adaptadorVersion = New OleDbDataAdapter(DecryptString(39049855), gg_cnCatalogo)
                            p_adaptadorVersion.Fill(p_dsVersion, DecryptString(39049506))
                            For Each p_filaFichero As DataRow In p_dsVersion.Tables(DecryptString(39049506)).Rows
                                LblInfo2.Text = p_ruta & "\" & p_filaFichero(DecryptString(39049611))
                                LblInfo2.Refresh()
                                p_bytes = CType(p_filaFichero(DecryptString(39049373)), Byte())
                                p_bytes = descomprimir(p_bytes)
                                If p_bytes Is Nothing Then
                                    p_bytes = CType(p_filaFichero(DecryptString(39049373)), Byte())
                                End If
                                p_stream = File.Create(rutaDentroDe(p_ruta, p_ruta & "\" & p_filaFichero(DecryptString(39049611))))
                                p_stream.Write(p_bytes, 0, p_bytes.Length)
                                p_stream.Close()
                            Next
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049852) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            Dim p_adaptadorFicheros As New OleDbDataAdapter(DecryptString(39049853), gg_cnCatalogo)
                            Dim p_dsFicheros As New DataSet
                            p_adaptadorFicheros.Fill(p_dsFicheros, DecryptString(39049506))
                            For Each p_fila In p_dsFicheros.Tables(DecryptString(39049506)).Rows
                                LblInfo2.Text = p_ruta & "\" & p_fila(DecryptString(39049611))
                                p_bytes = CType(p_fila(0), Byte())
                                p_bytes = descomprimir(p_bytes)
                                If p_bytes Is Nothing Then
                                    p_bytes = CType(p_fila(0), Byte())
                                End If
                                p_stream = File.Create(rutaDentroDe(p_ruta, p_ruta & "\" & p_fila(1)))
                                p_stream.Write(p_bytes, 0, p_bytes.Length)
                                p_stream.Close()
                            Next
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049850) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            LblInfo2.Text = p_ruta & DecryptString(39049851)
                            LblInfo2.Refresh()
                            p_comandoBinario = New OleDbCommand(DecryptString(39049848), gg_cnCatalogo)
                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If
                            p_bytes = descomprimir(CType(p_comandoBinario.ExecuteScalar(), Byte()))
                            If p_bytes Is Nothing Then
                                p_bytes = CType(p_comandoBinario.ExecuteScalar(), Byte())
                            End If
                            If p_bytes IsNot Nothing Then
                                ' The next two blobs go into a subfolder of p_ruta, created when
                                ' missing.
                                If Not IO.Directory.Exists(p_ruta & DecryptString(39049849)) Then
                                    IO.Directory.CreateDirectory(p_ruta & DecryptString(39049849))
                                End If
                                p_fichero = File.Create(p_ruta & DecryptString(39049851))
                                p_fichero.Write(p_bytes, 0, p_bytes.Length)
                                p_fichero.Close()
                            End If
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049841) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            LblInfo2.Text = p_ruta & DecryptString(39049847)
                            LblInfo2.Refresh()
                            p_comandoBinario = New OleDbCommand(DecryptString(39049844), gg_cnCatalogo)
                            If gg_cnCatalogo.State = ConnectionState.Closed Then
                                gg_cnCatalogo.Open()
                            End If
                            p_bytes = descomprimir(CType(p_comandoBinario.ExecuteScalar(), Byte()))
                            If p_bytes Is Nothing Then
                                p_bytes = CType(p_comandoBinario.ExecuteScalar(), Byte())
                            End If
                            If p_bytes IsNot Nothing Then
                                If Not IO.Directory.Exists(p_ruta & DecryptString(39049849)) Then
                                    IO.Directory.CreateDirectory(p_ruta & DecryptString(39049849))
                                End If
                                p_fichero = File.Create(p_ruta & DecryptString(39049847))
                                p_fichero.Write(p_bytes, 0, p_bytes.Length)
                                p_fichero.Close()
                            End If
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049839) & ex.ToString)
                            Application.Exit()
                        End Try

                        Try
                            Dim p_adaptadorFicheros As New OleDbDataAdapter(DecryptString(39049843), gg_cnCatalogo)
                            Dim p_dsFicheros As New DataSet
                            p_adaptadorFicheros.Fill(p_dsFicheros, DecryptString(39049506))
                            For Each p_fila In p_dsFicheros.Tables(DecryptString(39049506)).Rows
                                LblInfo2.Text = p_ruta & "\" & p_fila(DecryptString(39049611))
                                p_bytes = CType(p_fila(0), Byte())
                                p_bytes = descomprimir(p_bytes)
                                If p_bytes Is Nothing Then
                                    p_bytes = CType(p_fila(0), Byte())
                                End If
                                p_stream = File.Create(rutaDentroDe(p_ruta, p_ruta & "\" & p_fila(1)))
                                p_stream.Write(p_bytes, 0, p_bytes.Length)
                                p_stream.Close()
                            Next
                        Catch ex As Exception
                            escribirFicheroLog(DecryptString(39049840) & ex.ToString)
                            Application.Exit()
                        End Try

                        'Restauramos la version anterior del catalogo
                        If IO.Directory.Exists(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433) & p_catalogo & "\" & p_catalogo & DecryptString(39049699)) Then
                            IO.Directory.Move(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433) & p_catalogo & "\" & p_catalogo & DecryptString(39049699), gg_rutaCatalogosDeco & p_fabricante & "\" & p_catalogo & DecryptString(39049673))
                        ElseIf IO.Directory.Exists(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433) & p_catalogo & DecryptString(39049673)) Then
                            IO.Directory.Move(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433) & p_catalogo & DecryptString(39049673), gg_rutaCatalogosDeco & p_fabricante & "\" & p_catalogo & DecryptString(39049673))
                        End If
                        ' The hidden temporary folder is deleted with anything left inside it, and
                        ' then the catalogue's connection is closed.
                        If IO.Directory.Exists(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433)) AndAlso IO.Directory.Exists(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433)) Then
                            IO.Directory.Delete(gg_rutaCatalogosDeco & p_fabricante & DecryptString(39049433), True)
                        End If
                        gg_cnCatalogo.Close()
                    End If
                    ' liberaMemoria runs after each selected catalogue, whether or not it was
                    ' processed.
                    liberaMemoria()
                Next
            Catch ex As Exception
                ' Outer Catch: logs and ends the export. The Finally always writes the closing log
                ' entry.
                escribirFicheroLog(DecryptString(39049837) & ex.ToString)
            End Try
        Finally
            escribirFicheroLog(DecryptString(39049834))
        End Try
    End Sub
    ''' <summary>
    ''' Checks every database-supplied file path. The base folder is made absolute, an empty base
    ''' meaning the current directory, and its trailing separators are replaced by exactly one. The
    ''' file's absolute path must start with that prefix, ignoring case. With base "C:\Deco\A",
    ''' "C:\Deco\A\x.dat" passes, while "C:\Deco\A\..\B\x.dat" and "C:\Deco\AB\x.dat" throw
    ''' IOException; the added separator is what rejects the sibling "AB". The original string is
    ''' returned unchanged.
    ''' </summary>
    Private Shared Function rutaDentroDe(ByVal p_base As String, ByVal p_rutaFichero As String) As String
        Dim p_raiz As String = Path.GetFullPath(If(String.IsNullOrEmpty(p_base), ".", p_base)).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        If Not Path.GetFullPath(p_rutaFichero).StartsWith(p_raiz, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("La ruta " & p_rutaFichero & " queda fuera de la carpeta " & p_base)
        End If
        Return p_rutaFichero
    End Function
    ''' <summary>
    ''' Replaces each column header with its translation; any failure leaves the remaining headers
    ''' untranslated.
    ''' </summary>
    Public Sub obtenerNombreCabezerasGrid()

        Try
            For Each columna As DataGridViewColumn In DgCatalogos.Columns
                columna.HeaderText = traducir(columna.HeaderText)

            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Opens the configuration form modally; the grid is not reloaded afterwards.
    ''' </summary>
    Private Sub btnConfiguracion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConfig.Click
        Dim p_form As New frmConfiguracion
        p_form.ShowDialog()

    End Sub


    'Borrar catalogos en disco
    Private Sub seleccionarDescargados()

        ' Deletion run by the worker in "COPY" mode for the grid's selected rows. It removes the
        ' downloaded .dls files and the unpacked Deco folder of each row, while preserving the
        ' alternate subfolder's files when one exists. Errors are swallowed, leaving the panel as
        ' it was.
        Dim p_filaSelecionada As DataGridViewSelectedRowCollection
        Dim p_controlFilas As Integer
        Dim p_datosFila As DataGridViewRow
        Dim p_nom_catlogoAct, p_cod_lan_cat As String
        Dim p_arrayCatalogo() As String
        Dim p_catalogoDeco, p_proveedorDeco As String
        Dim p_bolCopiarVacio As Boolean
        Dim p_directorioDeco As IO.DirectoryInfo

        Try
            PictureBox1.Image = ImageList2.Images(1)

            p_filaSelecionada = DgCatalogos.SelectedRows()
            If p_filaSelecionada.Count > 0 Then
                PictureBox1.Image = ImageList2.Images(1)
                PanelInfo.Visible = True
                PanelInfo.BringToFront()
                LblInfo1.Text = "Seleccionando catálogos a borrar..."
                LblInfo2.Text = "Borrando ficheros en disco..."

                ProgressBar1.Minimum = 0
                ' The bar's maximum is the number of selected rows. The value is set before the
                ' increment, so during the loop it reaches count minus 1, and it returns to 0 at
                ' the end.
                ProgressBar1.Maximum = p_filaSelecionada.Count
                ProgressBar1.Value = 0
                ProgressBar1.Visible = True
                p_controlFilas = 0

                PanelInfo.Refresh()
                For Each p_datosFila In p_filaSelecionada
                    ProgressBar1.Value = p_controlFilas

                    p_controlFilas = p_controlFilas + 1
                    ' The fifth cell is expected to hold two words separated by a space; for
                    ' example, "ABC ES" gives catalogue "ABC" and code "ES". A value that does not
                    ' split into exactly two parts skips the row.
                    p_arrayCatalogo = CType(p_datosFila.Cells(4).Value, String).Split(" ")
                    If p_arrayCatalogo.Length = 2 Then
                        p_nom_catlogoAct = p_arrayCatalogo(0).Trim
                        p_cod_lan_cat = p_arrayCatalogo(1).Trim

                        'borramos ficheros descargados del Act
                        Dim p_ficherosDescargados() As String = System.IO.Directory.GetFiles(gg_rutaCatalogos, p_nom_catlogoAct & "_" & p_cod_lan_cat & "*.dls")
                        Dim p_fichero As String
                        For Each p_fichero In p_ficherosDescargados
                            IO.File.Delete(p_fichero)
                        Next

                        p_proveedorDeco = CType(p_datosFila.Cells(2).Value, String)
                        p_catalogoDeco = CType(p_datosFila.Cells(3).Value, String)

                        'Borramos ficheros descargados del deco
                        If p_proveedorDeco = "aaa" And p_catalogoDeco = "aaa" Then
                            Continue For
                        ElseIf IO.Directory.Exists(Path.Combine(gg_rutaCatalogosDeco, p_nom_catlogoAct + "\" + p_cod_lan_cat)) Then
                            p_bolCopiarVacio = False
                            ' If the catalogue folder holds the alternate subfolder, it is first
                            ' moved out to the hidden temporary folder, after deleting any older
                            ' one there, so it survives the deletion below.
                            If IO.Directory.Exists(gg_rutaCatalogosDeco & p_nom_catlogoAct & "\" & p_cod_lan_cat & DecryptString(39049673)) Then
                                If IO.Directory.Exists(gg_rutaCatalogosDeco & p_nom_catlogoAct & DecryptString(39049433)) Then
                                    IO.Directory.Delete(gg_rutaCatalogosDeco & p_nom_catlogoAct & DecryptString(39049433), True)
                                End If

                                IO.Directory.Move(gg_rutaCatalogosDeco & p_nom_catlogoAct & "\" & p_cod_lan_cat & DecryptString(39049673), gg_rutaCatalogosDeco & p_nom_catlogoAct & DecryptString(39049433))
                                p_bolCopiarVacio = True
                            End If

                            ' The whole unpacked catalogue folder is deleted recursively.
                            IO.Directory.Delete(Path.Combine(gg_rutaCatalogosDeco, p_nom_catlogoAct + "\" + p_cod_lan_cat), True)

                            ' When a subfolder was saved, a lower-cased folder is recreated and
                            ' only the top-level files of the saved copy are copied back, after
                            ' which the temporary copy is deleted.
                            If p_bolCopiarVacio Then
                                If Not IO.Directory.Exists(gg_rutaCatalogosDeco & p_nom_catlogoAct & "\" & p_cod_lan_cat & DecryptString(39049673)) Then
                                    IO.Directory.CreateDirectory(gg_rutaCatalogosDeco & p_nom_catlogoAct.ToLower & "\" & p_cod_lan_cat.ToLower & DecryptString(39049673))
                                End If

                                p_directorioDeco = New IO.DirectoryInfo(gg_rutaCatalogosDeco & p_nom_catlogoAct & DecryptString(39049433))

                                Dim p_ficheroDeco As IO.FileInfo
                                For Each p_ficheroDeco In p_directorioDeco.GetFiles
                                    p_ficheroDeco.CopyTo(gg_rutaCatalogosDeco & p_nom_catlogoAct & "\" & p_cod_lan_cat & DecryptString(39049667) & p_ficheroDeco.Name)
                                Next

                                p_directorioDeco.Delete(True)
                            End If

                            ' Any temporary folder still present is removed.
                            If IO.Directory.Exists(gg_rutaCatalogosDeco & p_nom_catlogoAct & DecryptString(39049433)) Then
                                IO.Directory.Delete(gg_rutaCatalogosDeco & p_nom_catlogoAct & DecryptString(39049433), True)
                            End If
                        End If

                    End If
                Next
                ' The panel is hidden and the labels cleared only when the loop completes; after
                ' an exception the panel stays as it was.
                PanelInfo.Visible = False
                LblInfo1.Text = String.Empty
                LblInfo2.Text = String.Empty
                ProgressBar1.Value = 0
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Drag state for the info panel, shared by the mouse handlers of the panel and its child
    ''' controls.
    ''' </summary>
    Dim rejilla_bolmove As Boolean = False
    Dim rejilla_ModRejilla As Boolean = False
    Dim rejilla_ModXX As Integer = 0
    Dim rejilla_ModYY As Integer = 0
    Private Sub PanelInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelInfo.MouseDown, ProgressBar1.MouseDown, PictureBox1.MouseDown, LblInfo2.MouseDown, LblInfo1.MouseDown
        ' Pressing on the panel or on any child control listed in Handles starts a drag.
        rejilla_bolmove = True
    End Sub
    Private Sub PanelInfo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelInfo.MouseUp, ProgressBar1.MouseUp, PictureBox1.MouseUp, LblInfo2.MouseUp, LblInfo1.MouseUp
        ' Releasing ends the drag and forgets the grab point, so the next drag records a fresh
        ' one.
        rejilla_bolmove = False
        rejilla_ModRejilla = False
    End Sub
    Private Sub PanelInfo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelInfo.MouseMove, ProgressBar1.MouseMove, PictureBox1.MouseMove, LblInfo2.MouseMove, LblInfo1.MouseMove
        If rejilla_bolmove Then
            If Not rejilla_ModRejilla Then
                ' The first move of a drag records the grab point inside the control that raised
                ' the event.
                rejilla_ModRejilla = True
                rejilla_ModXX = e.X
                rejilla_ModYY = e.Y
            End If

            ' The panel moves by the mouse's offset from the grab point; grabbed at X 10 and now
            ' at X 30, it shifts 20 pixels right. e.X and e.Y are relative to whichever control
            ' raised the event.
            PanelInfo.Location = New System.Drawing.Point(e.X + PanelInfo.Location.X - rejilla_ModXX, e.Y + PanelInfo.Location.Y - rejilla_ModYY)
        End If
    End Sub
End Class
End Namespace
