' Exports catalog data to disk as a Windows form that works in stages. On load it reads three
' folder paths from the registry into globals. Only when that succeeds does it start
' compactarCatalogos on a worker thread. That thread measures and copies the catalog files found
' beside the application folder into g_rutaCatalogosDls, then checks free disk space. It then sums
' row counts per catalog through ComprimirCatalogos to size the progress bar. Finally it calls
' compactarCatalogosZip once per accepted catalog to write files pulled from g_cnCatalogo under
' g_rutaCatalogosDeco, with g_cont as the progress counter shared by all those calls.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Core
Imports System.Data.OleDb
Imports System.Threading
Imports System.Management
Imports Config

Namespace InstCatZip
Public Class frmExportacionCatalogo
    Dim target_id As String = String.Empty    '--Target_ID
    ''' <summary>
    ''' Key of the catalog being processed; compactarCatalogos assigns it for each catalog before
    ''' Conexion and compactarCatalogosZip run. GuardarValorRegistro runs before any assignment, so
    ''' its message captions show this initial value.
    ''' </summary>
    Dim cat As String = "1644473058"
    ''' <summary>
    ''' Companion key of the catalog in cat, assigned alongside it and shown with it in captions and
    ''' in the form title.
    ''' </summary>
    Dim cve As String = "1644473058"
    ''' <summary>
    ''' Worker thread started from Load; Closing reads it to refuse closing while the export is
    ''' still running.
    ''' </summary>
    Private thrdP As Thread       ' Thread Principal

    'Constructor
    Public Sub New()
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        AddHandler Me.Load, AddressOf frmExportacionCatalogo_Load
    End Sub

    ''' <summary>
    ''' Wired by AddHandler in the constructor rather than by a Handles clause, so adding Handles
    ''' Me.Load as well would run it twice. When GuardarValorRegistro returns False no thread is
    ''' started and the form stays open with only the error message it showed.
    ''' </summary>
    Private Sub frmExportacionCatalogo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            VersionLabel.Text = versionInstCatZip()
            If GuardarValorRegistro() Then
                ' Running the export on its own thread lets Load return at once; keeping the
                ' reference is what lets Closing see whether the work is still alive.
                thrdP = New Thread(AddressOf compactarCatalogos)
                thrdP.Start()
            End If
        Catch ex As Exception
            ' Any failure while starting up is reported through msg and ends the application, so
            ' the form never stays open half-initialised.
            msg(g_mostrarError, "frmExportacionCatalogo_Load", ex.Message, ex)
            Application.Exit()
        End Try
    End Sub

    ''' <summary>
    ''' While thrdP is alive every close request, including CancelButton and the window's close box,
    ''' is cancelled; once the thread ends, or when it was never started, closing proceeds normally.
    ''' </summary>
    Private Sub frmExportacionCatalogo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If thrdP IsNot Nothing Then
                If thrdP.IsAlive Then e.Cancel = True
            End If

        Catch ex As Exception
            msg(g_mostrarError, "frmProgreso()", "1644473058", ex)

        End Try
    End Sub

    ''' <summary>
    ''' Runs compactarCatalogos directly on the UI thread rather than on thrdP, so the form is
    ''' unresponsive until it returns and Closing does not see this run as busy.
    ''' </summary>
    Private Sub RetryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetryButton.Click
        Try
            compactarCatalogos()

        Catch ex As Exception
            msg(g_mostrarError, "frmProgreso_Load", "1644473058", ex)
            Application.Exit()

        End Try
    End Sub

    'metodo principal
    Private Sub compactarCatalogos()
        ' Works in three guarded stages that share the locals declared here: find and size the
        ' files, copy them to g_rutaCatalogosDls, then count and write each catalog.
        ' Application.Exit in a Catch only asks the application to close and does not leave this
        ' method, so execution carries on into the next stage after an error.
        Dim ruta_catalogos As String = "1644473058"
        Dim ruta_dls As String = "1644473058"

        Dim cves_compactar As ArrayList = Nothing
        Dim catalogos_compactar As ArrayList = Nothing

        Dim carpetasDls_catalogo() As String = Nothing

        ' Sum of the raw sizes of every file found, in bytes, used for the disk-space check.
        Dim memoriaTotal As Long = 0
        ' In the first stage this is an extra reserve of one and a half times each file's size. In
        ' the third stage it is reset and reused to hold the total row count used as the progress
        ' bar maximum.
        Dim memoriaAsignada As Long = 0

        Dim espacioOptimo As Boolean = True
        ' Filled by reference in verificarEspacio with the drive string that is then shown in the
        ' low-space message.
        Dim espacio_unidad As String = "1644473058"
        Dim espacioRequerido As Long = 0

        Try
            ' obtener catalogos del servidor para crear los catalogos necesarios
            ruta_catalogos = Application.StartupPath
            ' The files are looked for in a sibling of the application folder: the parent of the
            ' startup folder combined with g_carpetaDlsCd.
            Dim pd As DirectoryInfo = Directory.GetParent(ruta_catalogos)
            ruta_dls = Path.Combine(pd.FullName, g_carpetaDlsCd)
            ' When that folder does not exist the array stays Nothing, so the loop below throws,
            ' and the Catch of this stage reports the error and exits.
            If Directory.Exists(ruta_dls) Then carpetasDls_catalogo = Directory.GetFiles(ruta_dls, "1644473035")

            ' contar los archivos de catalogos en el dir
            catalogos_compactar = New ArrayList()
            cves_compactar = New ArrayList()

            ' Sizes are added for every file, even those skipped below. Each full path is then
            ' replaced by its bare name and split on underscores; only a name with at least three
            ' parts yields a catalog key and a cve. For example, A_B_cat.dls gives A and B, while
            ' A_B.dls has two parts and is skipped.
            For i As Integer = 0 To carpetasDls_catalogo.Length - 1
                memoriaTotal += (New FileInfo(carpetasDls_catalogo(i))).Length
                ' The product is a Double, and the sum is rounded back into the Long. Example:
                ' files of 100 MB and 40 MB give memoriaTotal 140 MB and memoriaAsignada 210 MB.
                memoriaAsignada += (New FileInfo(carpetasDls_catalogo(i))).Length * 1.5
                carpetasDls_catalogo(i) = (New FileInfo(carpetasDls_catalogo(i))).Name

                Dim split() As String = carpetasDls_catalogo(i).Split("_"c)
                If split.Length > 2 Then
                    catalogos_compactar.Add(split(0))
                    cves_compactar.Add(split(1))
                End If
            Next
            ' The file list keeps only those recorded names, so the same index refers to one catalog
            ' in all three lists.
            carpetasDls_catalogo = Array.FindAll(carpetasDls_catalogo, Function(nombre) nombre.Split("_"c).Length > 2)

            ' verificarEspacio receives the two sums separately and adds them itself, so
            ' espacioRequerido on the next line is the same total it compares against free space.
            espacioOptimo = verificarEspacio(memoriaTotal, memoriaAsignada, espacio_unidad)
            espacioRequerido = (memoriaTotal + memoriaAsignada)
            If espacioOptimo = False Then
                ExportProgressBar.Visible = False
                InfoLabel.Text = "El espacio en disco de la unidad " & espacio_unidad & " es insuficiente, espacio requerido para el proceso..."

                ' Converts bytes to megabytes; because espacioRequerido is a Long, the result is
                ' rounded back to a whole number.
                espacioRequerido = espacioRequerido / 1024 / 1024
                ' A megabyte figure with more than three digits is shown in gigabytes to one
                ' decimal, otherwise in whole megabytes. For example, 1536 MB has four digits and
                ' shows as 1.5 Gb, while 800 MB shows as 800 Mb.
                If CStr(espacioRequerido).Length > 3 Then
                    DetailLabel.Text = "Máximo " & Math.Round(espacioRequerido / 1024, 1) & " Gb."
                Else
                    DetailLabel.Text = "Máximo " & CInt(espacioRequerido) & " Mb."
                End If
                ' Leaves before any file is copied, with the labels explaining the shortage; the
                ' worker thread then ends, so the form can be closed or Retry pressed.
                Exit Sub
            Else
                ExportProgressBar.Visible = True
            End If
        Catch ex As Exception
            ' A failure while listing or sizing files, including the missing-folder case above, is
            ' reported here.
            msg(g_mostrarError, "leerDlsCatalogo", "1644473001", ex)
            Application.Exit()
        End Try

        Try
            ExportProgressBar.Minimum = 0
            ' A fixed range of 0 to 1500 is used only while copying. ProgressTimer adds 100 per
            ' tick, so the bar fills after 15 ticks whatever the number of files.
            ExportProgressBar.Maximum = 500 * 3
            ExportProgressBar.Step = 5

            ' Called from the worker thread, so timerEnable marshals the change onto the UI
            ' thread.
            timerEnable(ProgressTimer, True)
            ' Walks the filtered file list, whose indices line up with catalogos_compactar and
            ' cves_compactar.
            For i As Integer = 0 To carpetasDls_catalogo.Length - 1
                Me.Text = "Exportando catálogo: " & catalogos_compactar(i) & "_" & cves_compactar(i)
                ' CallByName reads, by late binding, the property named by the literal from each
                ' list element to build the status text.
                InfoLabel.Text = "Exportando catálogo: " & CallByName(catalogos_compactar(i), "1644473003", CallType.Get) & "_" & CallByName(cves_compactar(i), "1644473003", CallType.Get) & "_cat.dls"

                'copiar structura de catalogos al destino
                If File.Exists(Path.Combine(g_rutaCatalogosDls, carpetasDls_catalogo(i))) Then
                    File.SetAttributes(Path.Combine(g_rutaCatalogosDls, carpetasDls_catalogo(i)), FileAttributes.Normal)
                End If
                File.Copy(Path.Combine(ruta_dls, carpetasDls_catalogo(i)), Path.Combine(g_rutaCatalogosDls, carpetasDls_catalogo(i)), True)
                ' Resetting the copy's attributes as well keeps read-only flags from the source
                ' from carrying over into the destination folder.
                File.SetAttributes(Path.Combine(g_rutaCatalogosDls, carpetasDls_catalogo(i)), FileAttributes.Normal)
            Next
            timerEnable(ProgressTimer, False)

            ' Forces the bar to its maximum once every copy has finished, whatever value the timer
            ' reached.
            ExportProgressBar.Value = 500 * 3 '100%
        Catch ex As Exception
            msg(g_mostrarError, "leerDlsCatalogo", "1644473010", ex)
            Application.Exit()
        End Try

        'comprimir de nuevo catalogos
        Try
            ' Three parallel lists of the catalogs Conexion accepts, so the writing loop below
            ' handles only those, with matching indices.
            Dim catalogosComprimir As ArrayList = New ArrayList()
            Dim catalogosCves As ArrayList = New ArrayList()
            Dim catalogosArchivos As ArrayList = New ArrayList()

            ' Assigning Nothing to a Long sets it to 0; from here on the variable sums row counts
            ' instead of bytes.
            memoriaAsignada = Nothing
            For i As Integer = 0 To catalogos_compactar.Count - 1
                cat = catalogos_compactar(i)
                cve = cves_compactar(i)

                ' Only a catalog for which Conexion returns something is kept. ComprimirCatalogos
                ' then counts its rows on g_cnCatalogo, and the count is added to the total.
                If Conexion(carpetasDls_catalogo(i)) IsNot Nothing Then
                    catalogosComprimir.Add(cat)
                    catalogosCves.Add(cve)
                    catalogosArchivos.Add(carpetasDls_catalogo(i))
                    memoriaAsignada += ComprimirCatalogos()
                End If
            Next

            ExportProgressBar.Minimum = 0
            ' The maximum is the counted rows plus the current g_cont, and the value starts at
            ' g_cont, so the bar covers exactly the rows still to be written. For example, with
            ' g_cont at 0 and counts of 40 and 60, the range is 0 to 100.
            ExportProgressBar.Maximum = memoriaAsignada + g_cont
            ExportProgressBar.Step = 5

            ExportProgressBar.Value = g_cont '100%
            For i As Integer = 0 To catalogosComprimir.Count - 1
                cat = catalogosComprimir(i)
                cve = catalogosCves(i)

                Me.Text = "Compactando catalogo: " & cat & "_" & cve

                ' Conexion is called again just before writing. If it now returns Nothing, the
                ' form is asked to close and the remaining catalogs are skipped.
                If Conexion(catalogosArchivos(i)) Is Nothing Then
                    Me.Close()
                    Exit Sub
                Else
                    ' Writes the files for this catalog; the cat and cve fields are also set to
                    ' the same values just above.
                    compactarCatalogosZip(cat, cve)
                End If
            Next

            ' The form is hidden before the completion message, and the application exits
            ' whichever button closes the box.
            Me.Visible = False
            Dim mgBox As DialogResult = MessageBox.Show("Se ha terminado satisfactoriamente el proceso" & vbCrLf & "Aceptar para cerrar programa", "Exportación finalizada", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If mgBox = Windows.Forms.DialogResult.OK Then
                Application.Exit()
            Else
                Application.Exit()
            End If

        Catch ex As Exception
            msg(g_mostrarError, "leerDlsCatalogo", "1644473058", ex)
            Application.Exit()
        End Try
    End Sub

    ''' <summary>
    ''' Enumerates the instances of a WMI class through System.Management and returns a numeric
    ''' property of the first instance whose identifying property equals unidad exactly. No match,
    ''' or any exception, yields -1. The match is plain string equality, so unidad must already have
    ''' the form built in verificarEspacio.
    ''' </summary>
    Public Function GetDiskSpace(ByVal unidad As String) As Long
        Try
            Dim moc As ManagementObjectCollection
            Dim mo As ManagementObject
            Dim mc As ManagementClass = New ManagementClass("1644473034")

            moc = mc.GetInstances
            For Each mo In moc
                If CStr(mo.Item("1644473036")) = unidad Then
                    Return CULng(mo.Item("1644473039"))
                End If
            Next

            ' -1 is the value for an unknown size; verificarEspacio treats it as not enough space
            ' because it requires a positive result.
            Return -1

        Catch ex As Exception
            Return -1

        End Try
    End Function

    ' VERIFICA SI EL ESPACIO EN DISCO ES SUFICIENTE
    Private Function verificarEspacio(ByVal memo_fisica_catalogos As Long, ByVal memo_tempo_zip As Long, ByRef unidad As String) As Boolean
        ' Builds the drive string from the first character of the full target path plus a literal
        ' and hands it back by reference for the error message. Returns True only when the free
        ' space is positive and strictly larger than the two sums added together. For example, 500
        ' MB free against 350 MB needed passes, while 350 MB free fails. An exception is logged
        ' and returns True, so the export then proceeds unchecked.
        Dim espacio_libre As Long = 0
        Dim memo_total_necesaria As Long

        Try
            unidad = New DirectoryInfo(g_rutaCatalogosDls).FullName.Substring(0, 1) + "1644473038"
            espacio_libre = Me.GetDiskSpace(unidad)
            memo_total_necesaria = memo_fisica_catalogos + memo_tempo_zip

            ' And evaluates both sides here; both are plain comparisons, so the result matches
            ' AndAlso.
            If ((espacio_libre > 0) And (espacio_libre > memo_total_necesaria)) Then Return True
            Return False

        Catch ex As Exception
            msg(g_mostrarError, "verificarEspacio()", "1644473058", ex)
            Return True

        End Try
    End Function

    ' comprimir catalogos
    Private Sub compactarCatalogosZip(ByVal carp As String, ByVal cve As String)
        ' Writes all files for one catalog. It reads three scalar values that name the target
        ' folder and moves any existing forms folder into a hidden temporary folder. It then
        ' deletes the catalog folder and runs a fixed sequence of query-to-file steps, each in its
        ' own Try. At the end it moves the saved forms folder back and removes the temporary
        ' folder. The order matters: the delete must come after the move or the forms data would
        ' be lost. The outer Catch is empty, so any error outside the inner steps silently ends
        ' this catalog.
        Dim ruta_catalogos_cve As String = String.Empty

        Dim resul As Object = Nothing
        Dim resul2 As Object = Nothing
        Dim resulsQuery As Object = Nothing

        Dim ruta_forma As DirectoryInfo
        Dim ruta_archivos As DirectoryInfo
        Dim dS As DataSet = Nothing
        Dim dsQuery As DataSet = Nothing
        Dim cmAux As OleDbCommand
        Dim daAux As OleDbDataAdapter

        ' Keys of the rows already written in the current batch, so a repeated key is written
        ' once. It is cleared before the configuration batch so each batch is deduplicated
        ' separately.
        Dim dtbClaves As New System.Collections.Hashtable()

        Try
            InfoLabel.Text = "Catalogo:" & carp & "_" & cve
            DetailLabel.Text = "Compactando..." & cve

            Try
                'obtener direccion en el servidor del catalogos
                cmAux = New OleDbCommand("1644473045", g_cnCatalogo)
                ' The shared connection is opened on demand before each command and is left open
                ' afterwards.
                If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                resul = cmAux.ExecuteScalar()

                ' A DBNull or all-blank result ends this catalog before anything on disk is
                ' touched. Comparing the trimmed length with Nothing is a comparison with 0.
                If (resul Is DBNull.Value) Then
                    Exit Sub
                ElseIf (resul.ToString.Trim.Length = Nothing) Then
                    Exit Sub
                End If

                'direccion de la forma
                cmAux = New OleDbCommand("1644473047", g_cnCatalogo)
                If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                resul2 = cmAux.ExecuteScalar()

                If (resul2 Is DBNull.Value) Then
                    Exit Sub
                ElseIf (resul2.ToString.Trim.Length = Nothing) Then
                    Exit Sub
                End If

                'crear patch del catalogo
                Directory.CreateDirectory(g_rutaCatalogosDeco & resul & "1644473002" & resul2)

                cmAux = New OleDbCommand("1644473015", g_cnCatalogo)
                If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                resulsQuery = cmAux.ExecuteScalar()

                If (resulsQuery Is DBNull.Value) Then
                    Exit Sub
                ElseIf (resulsQuery.ToString.Trim.Length = Nothing) Then
                    Exit Sub
                End If

            Catch ex As Exception
                ' A failure reading the three values still leaves the method running, with
                ' whichever of resul, resul2 and resulsQuery were set.
                Application.Exit()
            End Try

            Try
                ' The forms data may sit in either of two layouts under carp and cve; rutaFormas
                ' is tried first.
                Dim rutaFormas As DirectoryInfo = New DirectoryInfo(g_rutaCatalogosDeco + carp + "1644473002" & cve + "1644473002" & cve + "1644473016")
                Dim rutaDireFormas As DirectoryInfo = New DirectoryInfo(g_rutaCatalogosDeco + carp + "1644473002" & cve + "1644473021")

                ' Either layout being present is enough to create the hidden temporary folder that
                ' will hold the data while the catalog folder is rebuilt.
                If rutaFormas.Exists Or rutaDireFormas.Exists Then
                    'ruta temporal para el destino de los zips
                    Dim rutaForm As DirectoryInfo = Directory.CreateDirectory(g_rutaCatalogosDeco + carp + "1644473023")
                    rutaForm.Attributes = FileAttributes.Hidden

                    ' A leftover copy for this cve from an earlier run is removed, because
                    ' Directory.Move throws when its destination already exists.
                    If Directory.Exists(g_rutaCatalogosDeco & carp & "1644473023" + cve) Then
                        Directory.Delete(g_rutaCatalogosDeco + carp + "1644473023" + cve, True)
                    End If
                End If

                ' Only one layout is moved, with the first taking precedence. The folder created
                ' just before each Move is the parent that the move target is built from.
                If rutaFormas.Exists Then
                    ruta_forma = Directory.CreateDirectory(g_rutaCatalogosDeco + carp + "1644473023" & cve + "1644473002" & cve)
                    Directory.Move(rutaFormas.FullName + "1644473002", ruta_forma.FullName + "1644473016")

                ElseIf rutaDireFormas.Exists Then
                    ruta_archivos = Directory.CreateDirectory(g_rutaCatalogosDeco + carp + "1644473023" & cve + "1644472969")

                    Directory.Move(rutaDireFormas.FullName, ruta_archivos.FullName + "1644473016")
                End If

                Call liberaMemoria() ' libera memoria

            Catch ex As Exception
                Application.Exit()
            End Try
            ' The catalog's current folder is deleted only after its forms data has been moved
            ' into the temporary folder.
            If Directory.Exists(g_rutaCatalogosDeco + carp + "1644473002" & cve) Then
                Directory.Delete(g_rutaCatalogosDeco + carp + "1644473002" & cve, True)
            End If

            'compactar raiz catalogos
            Try
                ' Target folder for the first batch of stored files, under resul and resul2 and
                ' named by resulsQuery.
                ruta_catalogos_cve = g_rutaCatalogosDeco & resul & "1644473002" & resul2 & "1644473002" & resulsQuery

                [Directory].CreateDirectory(ruta_catalogos_cve)

                daAux = New OleDbDataAdapter("1644472972", g_cnCatalogo)
                dsQuery = New DataSet()

                DetailLabel.Text = "1644472975"    ' Creando zips...
                daAux.Fill(dsQuery, "1644472974")  ' ArchivoGzip

                ' Each row holds the stored bytes in column 0 and a key in column 1; the key, plus
                ' a suffix literal, becomes the file name.
                For Each rowZip As DataRow In dsQuery.Tables("1644472974").Rows
                    '** verificar  si el zip existe. No compactar
                    Dim claveNueva As Boolean = False

                    ' The Count is used as a Boolean, true when nonzero. Both branches amount to
                    ' adding the key only if it is absent. Example: keys 7, 7, 9 write files for 7
                    ' and 9, skip the second 7, and still add 3 to g_cont.
                    If dtbClaves.Count Then
                        If dtbClaves.ContainsKey(rowZip(1)) = False Then
                            dtbClaves.Add(rowZip(1), "1644473058")
                            claveNueva = True
                        End If
                    Else
                        dtbClaves.Add(rowZip(1), "1644473058")
                        claveNueva = True
                    End If

                    If claveNueva = True Then
                        ' When descomprimir returns Nothing, the stored bytes are written
                        ' unchanged.
                        Dim Data As Byte() = descomprimir(rowZip(0))
                        If Data Is Nothing Then Data = rowZip(0)

                        ' File.Create overwrites any file of the same name left from an earlier
                        ' run.
                        Dim stream_zip As FileStream = File.Create(ruta_catalogos_cve + "1644473002" & rowZip(1) & "1644472984")
                        stream_zip.Write(Data, 0, Data.Length)
                        stream_zip.Close()

                        DetailLabel.Text = ruta_catalogos_cve + "1644473002" & rowZip(1) & "1644472984"     'archivo
                        DetailLabel.Refresh()
                    End If

                    ' g_cont grows for every row, written or skipped, so progress follows the row
                    ' count that ComprimirCatalogos summed.
                    g_cont += 1

                    ' Value is only set while it stays below Maximum, so more rows than were
                    ' counted cannot push it out of range and throw.
                    If ExportProgressBar.Maximum > g_cont Then
                        ExportProgressBar.Value = g_cont
                    End If
                Next

                dsQuery.Clear()
                dsQuery.Dispose()
                Call liberaMemoria() ' libera memoria

            Catch ex As Exception
                Application.Exit()
            End Try

            '-----------------------------------------------------------------
            'compactar configuraciones
            Try
                ' Second batch, for configurations, goes to a folder named by a different suffix
                ' under resul and resul2.
                ruta_catalogos_cve = g_rutaCatalogosDeco & resul & "1644473002" & resul2 & "1644472988"

                [Directory].CreateDirectory(ruta_catalogos_cve)

                daAux = New OleDbDataAdapter("1644472990", g_cnCatalogo)
                dsQuery = New DataSet()

                DetailLabel.Text = "1644472975"    ' Creando zips...
                daAux.Fill(dsQuery, "1644472974")  ' ArchivoGzip
                ' Cleared so a key already written in the first batch is written again in this
                ' folder.
                dtbClaves.Clear()

                For Each rowZip As DataRow In dsQuery.Tables("1644472974").Rows
                    '** verificar  si el zip existe. No compactar
                    Dim claveNueva As Boolean = False

                    If dtbClaves.Count Then
                        If dtbClaves.ContainsKey(rowZip(1)) = False Then
                            dtbClaves.Add(rowZip(1), "1644473058")
                            claveNueva = True
                        End If
                    Else
                        dtbClaves.Add(rowZip(1), "1644473058")
                        claveNueva = True
                    End If

                    If claveNueva = True Then
                        Dim Data As Byte() = descomprimir(rowZip(0))
                        If Data Is Nothing Then Data = rowZip(0)

                        Dim stream_zip As FileStream = File.Create(ruta_catalogos_cve + "1644473002" & rowZip(1) & "1644472929")
                        stream_zip.Write(Data, 0, Data.Length)
                        stream_zip.Close()

                        DetailLabel.Text = ruta_catalogos_cve + "1644473002" & rowZip(1) & "1644472929"     'archivo
                        DetailLabel.Refresh()
                    End If

                    g_cont += 1

                    If ExportProgressBar.Maximum > g_cont Then
                        ExportProgressBar.Value = g_cont
                    End If
                Next

                dsQuery.Clear()
                dsQuery.Dispose()
                Call liberaMemoria() ' libera memoria

            Catch ex As Exception
                Application.Exit()
            End Try

            ' compactar archivos sin cves en ruta de catalogo
            Try
                ' The folder for files stored without a cve comes from a scalar query; the result
                ' is converted to String by late binding.
                cmAux = New OleDbCommand("1644472928", g_cnCatalogo)
                If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                Dim dirArchivos As String = cmAux.ExecuteScalar

                ruta_catalogos_cve = g_rutaCatalogosDeco & resul & "1644473002" & resul2 & "1644473002" & dirArchivos
                [Directory].CreateDirectory(ruta_catalogos_cve)

                daAux = New OleDbDataAdapter("1644472931", g_cnCatalogo)
                dsQuery = New DataSet()

                DetailLabel.Text = "1644472975"    ' Creando zips...
                DetailLabel.Refresh()
                daAux.Fill(dsQuery, "1644472974")  ' ArchivoGzip

                ' This batch has no key check, so rows that share a name overwrite one another and
                ' the last one wins.
                For Each rowZip As DataRow In dsQuery.Tables("1644472974").Rows
                    Dim Data As Byte() = descomprimir(rowZip(0))
                    If Data Is Nothing Then Data = rowZip(0)

                    Dim stream_zip As FileStream = File.Create(ruta_catalogos_cve + "1644473002" & rowZip(1))
                    stream_zip.Write(Data, 0, Data.Length)
                    stream_zip.Close()

                    DetailLabel.Text = ruta_catalogos_cve + "1644473002" & rowZip(1)   'archivo
                    DetailLabel.Refresh()

                    g_cont += 1

                    If ExportProgressBar.Maximum > g_cont Then
                        ExportProgressBar.Value = g_cont
                    End If
                Next

                dsQuery.Clear()
                dsQuery.Dispose()

                Call liberaMemoria() ' libera memoria

                ' Resets the path to the catalog root under resul and resul2, which every later
                ' step writes into. If this step fails earlier, later steps use the last path
                ' assigned above.
                ruta_catalogos_cve = g_rutaCatalogosDeco & resul & "1644473002" & resul2

            Catch ex As Exception
                Application.Exit()
            End Try

            ' crear archivo de formas desde la BD
            Try
                DetailLabel.Text = ruta_catalogos_cve + "1644472935"    '\Archivos\Archivos.ver2
                daAux = New OleDbDataAdapter("1644472936", g_cnCatalogo)
                dsQuery = New DataSet()

                daAux.Fill(dsQuery, "1644472939")  ' Archivos

                ' Rows are read by named columns for the data and the file name; each file is
                ' written under the catalog root.
                For Each rowZip As DataRow In dsQuery.Tables("1644472939").Rows
                    Dim Data As Byte() = rowZip("1644472938")

                    'Descomprimir
                    Data = descomprimir(Data)
                    If Data Is Nothing Then Data = rowZip("1644472938")

                    Dim stream_zip As FileStream = File.Create(ruta_catalogos_cve + "1644473002" & rowZip("1644472941"))
                    stream_zip.Write(Data, 0, Data.Length)
                    stream_zip.Close()

                Next

            Catch ex As Exception
                Application.Exit()
            End Try
            ' crear archivo de direcciones desde la BD
            Try
                ' Same pattern as the previous step, with a different query; the rows go into the
                ' same root folder.
                DetailLabel.Text = ruta_catalogos_cve + "1644472940"
                daAux = New OleDbDataAdapter("1644472943", g_cnCatalogo)
                dsQuery = New DataSet()

                daAux.Fill(dsQuery, "1644472939")  ' Archivos

                For Each rowZip As DataRow In dsQuery.Tables("1644472939").Rows
                    Dim Data As Byte() = rowZip("1644472938")

                    'Descomprimir
                    Data = descomprimir(Data)
                    If Data Is Nothing Then Data = rowZip("1644472938")

                    Dim stream_zip As FileStream = File.Create(ruta_catalogos_cve + "1644473002" & rowZip("1644472941"))
                    stream_zip.Write(Data, 0, Data.Length)
                    stream_zip.Close()
                Next

            Catch ex As Exception
                Application.Exit()
            End Try
            ' crear el archivo mensaje.txt
            Try
                DetailLabel.Text = ("1644472942")    'Creando El Archivo "Mensaje.TXT"
                DetailLabel.Refresh()

                daAux = New OleDbDataAdapter("1644472945", g_cnCatalogo)
                dS = New DataSet()
                ' dS is created here and reused by the later steps for additional and
                ' customisation files, which call dS.Clear on it, so this step has to run first.
                daAux.Fill(dS, "1644472974")

                ' Only the first row is used. CreateText truncates or creates the file, and
                ' AppendText then writes that row's text plus a line break, so the file holds
                ' exactly one value.
                If dS.Tables("1644472974").Rows.Count > 0 Then
                    Dim stream_txt As StreamWriter = File.CreateText(ruta_catalogos_cve + "1644472944" & dS.Tables("1644472974").Rows(0)("1644472947"))
                    stream_txt.Close()
                    Dim stream_txt2 As StreamWriter = File.AppendText(ruta_catalogos_cve + "1644472944" & dS.Tables("1644472974").Rows(0)("1644472947"))
                    stream_txt2.WriteLine(dS.Tables("1644472974").Rows(0)("1644472946"))
                    stream_txt2.Close()
                End If

            Catch ex As Exception
                Application.Exit()
            End Try
            ' crear archivos adicionales en la ruta Archivos
            Try
                daAux = New OleDbDataAdapter("1644472949", g_cnCatalogo)

                dsQuery = New DataSet()
                daAux.Fill(dsQuery, "1644472974")

                ' A row count of Nothing means zero. When the first query finds no rows, the
                ' fallback query's rows are written as plain files; otherwise the forms text below
                ' is generated.
                Dim numArchivos As Integer = dsQuery.Tables("1644472974").Rows.Count

                If (numArchivos = Nothing) Then
                    daAux = New OleDbDataAdapter("1644472948", g_cnCatalogo)
                    dS.Clear()
                    daAux.Fill(dS, "1644472974")
                    numArchivos = dS.Tables("1644472974").Rows.Count

                    For Each row As DataRow In dS.Tables("1644472974").Rows
                        DetailLabel.Text = ruta_catalogos_cve & "1644473002" & row("1644472951")    '&nombre_archivo
                        Dim Data As Byte() = row("1644472950")  '&archivo

                        'Descomprimir
                        Data = descomprimir(Data)
                        If Data Is Nothing Then Data = row("1644472950")

                        Dim stream_file As FileStream
                        stream_file = File.Create(ruta_catalogos_cve & "1644473002" & row("1644472951"))   '&nombre_archivo
                        stream_file.Write(Data, 0, Data.Length)
                        stream_file.Close()
                    Next
                Else
                    DetailLabel.Text = "1644472952" ' Catalogo

                    Dim daCveForma As New OleDbDataAdapter("1644472955", g_cnCatalogo)
                    Dim dsCveForma As New DataSet()
                    daCveForma.Fill(dsCveForma, "1644472974")
                    Dim daUltCveForma As New OleDbDataAdapter("1644472928", g_cnCatalogo)
                    Dim dsUltCveForma As New DataSet()
                    daUltCveForma.Fill(dsUltCveForma, "1644472974")
                    Dim strUltCveForma As String = Nothing

                    ' The row count is used as a Boolean. strUltCveForma comes from the first cell
                    ' and stays Nothing when there is no row or the cell is DBNull.
                    If (dsUltCveForma.Tables("1644472974").Rows.Count) Then
                        If (dsUltCveForma.Tables("1644472974").Rows(0)(0) Is DBNull.Value) Then
                        Else
                            strUltCveForma = dsUltCveForma.Tables("1644472974").Rows(0)(0)

                            ' A value whose last character is neither of two literals gets the
                            ' separator appended, so keys can be concatenated directly after it.
                            If ((Strings.Right(strUltCveForma, 1) = "1644473002") Or (Strings.Right(strUltCveForma, 1) = "1644472954")) Then
                            Else
                                strUltCveForma = strUltCveForma + "1644473002"
                            End If
                        End If
                    End If

                    ' In Visual Basic a string compared with Nothing is compared with the empty
                    ' string, so this block runs only when a non-empty value was found.
                    If strUltCveForma <> Nothing Then
                        Dim num_cves As Integer = 1
                        numArchivos = dsCveForma.Tables("1644472974").Rows.Count
                        'Desplegar la Cadena de las Cves de las Formas
                        Dim row_index As Integer
                        ' One output file is produced per row of the forms query.
                        For row_index = 0 To dsCveForma.Tables("1644472974").Rows.Count - 1
                            Dim coincide As Boolean = False
                            Dim archivo_bdd As Boolean = False
                            Dim cadArchivo As String = Nothing

                            If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                            ' The schema lookup returns the columns of the table named by the
                            ' literal; only when that table exists is stored text fetched for the
                            ' form key.
                            Dim columnas_tabla As DataTable = g_cnCatalogo.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "1644472957", Nothing})
                            If columnas_tabla.Rows.Count > 0 Then
                                Dim arch_cmd As New OleDbCommand("1644472956" & dsCveForma.Tables("1644472974").Rows(row_index)(0), g_cnCatalogo)
                                Dim varAux As Object = arch_cmd.ExecuteScalar

                                ' Nothing from an empty result and DBNull are both rejected. Under
                                ' late binding an empty string also compares equal to Nothing, so
                                ' empty text counts as absent.
                                If (varAux IsNot DBNull.Value) AndAlso (varAux <> Nothing) Then
                                    archivo_bdd = True
                                    cadArchivo = varAux
                                End If
                            End If

                            ' Stored text is encoded with the named encoding and written byte by
                            ' byte to its file name plus a suffix; FileMode.Create replaces any
                            ' existing file.
                            If archivo_bdd = True Then
                                Dim cmNomArchivo As New OleDbCommand("1644472959" & dsCveForma.Tables("1644472974").Rows(row_index)(0) & "1644472958", g_cnCatalogo)
                                Dim nomArchivo As String = cmNomArchivo.ExecuteScalar
                                Dim bytes_texto As Byte() = System.Text.Encoding.GetEncoding("1644472897").GetBytes(cadArchivo)

                                Dim streamG As New FileStream(ruta_catalogos_cve + "1644473002" + nomArchivo + "1644472896", FileMode.Create)

                                For cont As Integer = 0 To bytes_texto.Length - 1
                                    streamG.WriteByte(bytes_texto(cont))
                                Next

                                streamG.Close()
                            Else
                                Dim rowForma As DataRow = dsCveForma.Tables("1644472974").Rows(row_index)
                                ' The RichTextBox serves only as a text buffer; every piece of the
                                ' form is appended to its Text.
                                Dim strForma As New RichTextBox()
                                strForma.Text = Nothing

                                ' Direcciones
                                Dim daFormNomDir As New OleDbDataAdapter("1644472899" & rowForma(0), g_cnCatalogo)
                                Dim dsFormNomDir As New DataSet()
                                daFormNomDir.Fill(dsFormNomDir, "1644472974")
                                ' Only the first row of the address query is read. An empty result
                                ' makes Rows(0) throw, which ends this whole step through its
                                ' Catch.
                                Dim nombreDireForma As String = dsFormNomDir.Tables("1644472974").Rows(0)(0)
                                Dim tipoDireForma As Integer = dsFormNomDir.Tables("1644472974").Rows(0)(1)

                                Dim daFormNomCom As New OleDbDataAdapter("1644472898" & rowForma(0) & "1644472958", g_cnCatalogo)
                                Dim dsFormNomCom As New DataSet()
                                daFormNomCom.Fill(dsFormNomCom, "1644472974")
                                Dim NomArchFormCom As String = Nothing

                                ' With no row, or a DBNull first cell, NomArchFormCom stays
                                ' Nothing and no text is built; the branches on tipoDireForma
                                ' there do nothing.
                                If (dsFormNomCom.Tables("1644472974").Rows.Count = Nothing) Then
                                    If (tipoDireForma = 2) Then
                                    End If
                                ElseIf (dsFormNomCom.Tables("1644472974").Rows(0)(0) Is DBNull.Value) Then
                                    If (tipoDireForma = 2) Then
                                    End If
                                Else
                                    ' The output file name is column 1 of the same row plus a
                                    ' suffix literal.
                                    NomArchFormCom = dsFormNomCom.Tables("1644472974").Rows(0)(1) & "1644472896"

                                    ' Personas de la Direccion
                                    Dim daFormPerson As New OleDbDataAdapter("1644472901" & rowForma(0), g_cnCatalogo)
                                    Dim dsFormPerson As New DataSet()
                                    daFormPerson.Fill(dsFormPerson, "1644472974")

                                    ' The header block is the form's field, the key prefix with
                                    ' column 0, a literal chosen by the address type, and then the
                                    ' first person's value.
                                    strForma.Text = rowForma(1) & "1644472900"
                                    strForma.Text = strForma.Text + strUltCveForma & dsFormNomCom.Tables("1644472974").Rows(0)(0) & "1644472903"

                                    If (tipoDireForma = 2) Then
                                        strForma.Text = strForma.Text + "1644472902"
                                    Else
                                        strForma.Text = strForma.Text + "1644472905"
                                    End If
                                    strForma.Text = strForma.Text & dsFormPerson.Tables("1644472974").Rows(0)(0) & "1644472903"
                                    'Llamadas Telefonicas
                                    If (dsFormPerson.Tables("1644472974").Rows(0)("1644472904") <> 0) Then
                                        Dim numFila As Integer
                                        For numFila = 0 To dsFormPerson.Tables("1644472974").Rows.Count - 1
                                            Dim cmNumTel As New OleDbCommand("1644472907" & dsFormPerson.Tables("1644472974").Rows(numFila)("1644472904") & "1644472958", g_cnCatalogo)
                                            Dim strNumTel As String = cmNumTel.ExecuteScalar
                                            strForma.Text = strForma.Text + "1644472906" & strNumTel & "1644472903"
                                        Next
                                    End If
                                    strForma.Text = strForma.Text + "1644472900"

                                    ' The form key is concatenated twice into the command text.
                                    Dim daFormNumForma As New OleDbDataAdapter("1644472909" & rowForma(0) & "1644472908" & rowForma(0), g_cnCatalogo)
                                    Dim dsFormNumForma As New DataSet()

                                    daFormNumForma.Fill(dsFormNumForma, "1644472974")
                                    ' When consecutive rows share the value in the column compared
                                    ' below, the inner loop advances row_index1 through all of them,
                                    ' and the For step then moves past the group. For example,
                                    ' with keys A, A, B, the first pass consumes rows 0 and 1, and
                                    ' the next pass starts at row 2. Rows must arrive grouped by
                                    ' that column for this to merge them.
                                    For row_index1 As Integer = 0 To dsFormNumForma.Tables("1644472974").Rows.Count - 1
                                        Dim rowFormNumForma As DataRow
                                        rowFormNumForma = dsFormNumForma.Tables("1644472974").Rows(row_index1)
                                        strForma.Text = strForma.Text + strUltCveForma & rowFormNumForma("1644472941") & "1644472903"

                                        Dim cmPromoForma As New OleDbCommand("1644472911" & rowFormNumForma("1644472910"), g_cnCatalogo)
                                        If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                                        ' tipoDireForma is overwritten for each row, so the value
                                        ' read above only governs the first block of the text.
                                        tipoDireForma = cmPromoForma.ExecuteScalar

                                        If (tipoDireForma = 2) Then
                                            strForma.Text = strForma.Text + "1644472902"
                                        Else
                                            strForma.Text = strForma.Text + "1644472905"
                                        End If

                                        Dim cmNumHojas As New OleDbCommand("1644472913" & rowFormNumForma("1644472910"), g_cnCatalogo)
                                        If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                                        Dim numHojas As String = cmNumHojas.ExecuteScalar
                                        strForma.Text = strForma.Text + numHojas + "1644472903"

                                        Dim arch_mas As Boolean = False
                                        ' Adds folio lines for the current group. It stops when
                                        ' the lookup returns nothing, when the last row is
                                        ' reached, or when the next row's key differs; otherwise
                                        ' it advances row_index1 to the next row.
                                        While arch_mas = False
                                            Dim cmFolioNum As New OleDbCommand("1644472907" & dsFormNumForma.Tables("1644472974").Rows(row_index1)("1644472904") & "1644472958", g_cnCatalogo)
                                            Dim strFolioNum As String = cmFolioNum.ExecuteScalar

                                            ' Under late binding an empty string also compares
                                            ' equal to Nothing, so an empty folio ends the group.
                                            If strFolioNum <> Nothing Then
                                                strForma.Text = strForma.Text + "1644472906" + strFolioNum + "1644472903"
                                                If ((row_index1 + 1) < dsFormNumForma.Tables("1644472974").Rows.Count) Then
                                                    If (dsFormNumForma.Tables("1644472974").Rows(row_index1)("1644472910") = dsFormNumForma.Tables("1644472974").Rows(row_index1 + 1)("1644472910")) Then
                                                        row_index1 = row_index1 + 1
                                                    Else
                                                        arch_mas = True
                                                    End If
                                                Else
                                                    arch_mas = True
                                                End If
                                            Else
                                                arch_mas = True
                                            End If
                                        End While

                                        ' A closing literal is appended after each group, so
                                        ' groups are delimited in the text.
                                        strForma.Text = strForma.Text + "1644472900"
                                    Next
                                End If

                                ' The assembled text is encoded with the same named encoding as
                                ' the stored-text branch and written byte by byte.
                                Dim bytes_forma As Byte() = System.Text.Encoding.GetEncoding("1644472897").GetBytes(strForma.Text)
                                Dim streamG As New FileStream(ruta_catalogos_cve + "1644473002" + NomArchFormCom, FileMode.Create)

                                For cont As Integer = 0 To bytes_forma.Length - 1
                                    streamG.WriteByte(bytes_forma(cont))
                                Next

                                streamG.Close()
                                num_cves += 1
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                Application.Exit()
            End Try
            ' crear archivo firma
            Try
                DetailLabel.Text = ("1644472912")  'Creando El Archivo "Firma.FIR"
                Me.Refresh()

                cmAux = New OleDbCommand("1644472915", g_cnCatalogo)
                If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                ' descomprimir gets the scalar result. When it returns Nothing the command is
                ' executed a second time and the raw result is used, and the file is written only
                ' when that result is not Nothing.
                Dim result As Byte() = descomprimir(cmAux.ExecuteScalar)
                If (result Is Nothing) Then result = cmAux.ExecuteScalar

                If (result IsNot Nothing) Then
                    ' codigo nuevo para escribir el archivo de encabezado
                    Dim streamG As FileStream = File.Create(ruta_catalogos_cve + "1644472914")
                    streamG.Write(result, 0, result.Length)
                    streamG.Close()

                End If

            Catch ex As Exception
                Application.Exit()
            End Try

            ' crear archivo referencia
            Try
                DetailLabel.Text = ("1644472917")    'Creando El Archivo "Referen.TXT"
                Me.Refresh()

                If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()

                Dim cm_ref As New OleDbCommand("1644472916", g_cnCatalogo)
                ' A count of zero, which is what comparing an Integer with Nothing tests, means
                ' the single stored file is written as is. Otherwise the file text is built from
                ' rows.
                Dim cont_ref As Integer = cm_ref.ExecuteScalar

                If cont_ref = Nothing Then
                    cmAux = New OleDbCommand("1644472919", g_cnCatalogo)

                    Dim result As Byte() = descomprimir(cmAux.ExecuteScalar)
                    If (result Is Nothing) Then result = cmAux.ExecuteScalar

                    If (result IsNot Nothing) Then
                        Dim stream_ref As FileStream = File.Create(ruta_catalogos_cve + "1644472918")
                        stream_ref.Write(result, 0, result.Length)
                        stream_ref.Close()
                    End If

                Else
                    daAux = New OleDbDataAdapter("1644472921", g_cnCatalogo)
                    Dim ds_ref As New DataSet()

                    daAux.Fill(ds_ref, "1644472974")
                    Dim rich_txt_ref As New RichTextBox

                    For Each row_ref As DataRow In ds_ref.Tables("1644472974").Rows
                        ' Every row except the first is preceded by a separator line. Text
                        ' compared with Nothing is false only when it is empty.
                        If rich_txt_ref.Text <> Nothing Then rich_txt_ref.Text = rich_txt_ref.Text + "1644472900"
                        ' Each row starts with a fixed line around its main column. The checks
                        ' that follow add one prefixed line for each optional column that is not
                        ' DBNull.
                        rich_txt_ref.Text = rich_txt_ref.Text + "1644472920" & row_ref("1644472923") & "1644472922" & "1644472900"

                        If (row_ref("1644472925") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472924" & row_ref("1644472925") & "1644472900"
                        End If

                        If (row_ref("1644472927") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472926" & row_ref("1644472927") & "1644472900"
                        End If

                        If (row_ref("1644472865") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472864" & row_ref("1644472865") & "1644472900"
                        End If

                        If (row_ref("1644472867") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472866" & row_ref("1644472867") & "1644472900"
                        End If

                        If (row_ref("1644472869") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472868" & row_ref("1644472869") & "1644472900"
                        End If

                        If (row_ref("1644472871") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472870" & row_ref("1644472871") & "1644472900"
                        End If

                        If (row_ref("1644472873") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472872" & row_ref("1644472873") & "1644472900"
                        End If

                        If (row_ref("1644472875") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472874" & row_ref("1644472875") & "1644472900"
                        End If

                        If (row_ref("1644472877") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472876" & row_ref("1644472877") & "1644472900"
                        End If

                        If (row_ref("1644472879") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472878" & row_ref("1644472879") & "1644472900"
                        End If

                        If (row_ref("1644472881") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472880" & row_ref("1644472881") & "1644472900"
                        End If

                        If (row_ref("1644472883") IsNot DBNull.Value) Then
                            rich_txt_ref.Text = rich_txt_ref.Text + "1644472882" & row_ref("1644472883") & "1644472900"
                        End If
                    Next

                    ' Replaces every occurrence of one literal with another across the whole text,
                    ' after all rows are joined and before encoding.
                    rich_txt_ref.Text = rich_txt_ref.Text.Replace("1644472885", "1644473065")
                    Dim bytes_ref As Byte() = System.Text.Encoding.GetEncoding("1644472897").GetBytes(rich_txt_ref.Text)
                    Dim streamR As New FileStream(ruta_catalogos_cve + "1644472918", FileMode.Create)

                    For cont As Integer = 0 To bytes_ref.Length - 1
                        streamR.WriteByte(bytes_ref(cont))
                    Next

                    streamR.Close()
                End If

            Catch ex As Exception
                Application.Exit()
            End Try

            ' customizamodelo
            Try
                DetailLabel.Text = ruta_catalogos_cve + "1644472884"   '\Customiza\Mudelus
                Me.Refresh()

                cmAux = New OleDbCommand("1644472887", g_cnCatalogo)
                If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                Dim num_archs As Integer = 0
                ' A count query decides whether the stored file exists; only a positive count
                ' fetches and writes it.
                num_archs = cmAux.ExecuteScalar

                If num_archs > 0 Then
                    cmAux = New OleDbCommand("1644472886", g_cnCatalogo)
                    If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                    Dim Data As Byte() = descomprimir(cmAux.ExecuteScalar)
                    ' As in the other single-file steps, the command runs again for the raw bytes
                    ' when descomprimir returns Nothing.
                    If (Data Is Nothing) Then Data = cmAux.ExecuteScalar

                    Dim stream_zip As FileStream = File.Create(ruta_catalogos_cve + "1644472884")
                    stream_zip.Write(Data, 0, Data.Length)
                    stream_zip.Close()
                End If

            Catch ex As Exception
                Application.Exit()
            End Try
            ' crear archivos referentes a customiza
            Try
                daAux = New OleDbDataAdapter("1644472889", g_cnCatalogo)
                ' Clear empties the rows from the earlier steps, because Fill into an existing
                ' table adds rows rather than replacing them.
                dS.Clear()
                daAux.Fill(dS, "1644472974")

                ' Named columns give the data and the file name, and each file is written under
                ' the catalog root.
                For Each row As DataRow In dS.Tables("1644472974").Rows
                    DetailLabel.Text = ruta_catalogos_cve & "1644473002" & row("1644472951")    '&nombre_archivo
                    DetailLabel.Refresh()

                    Dim Data As Byte() = row("1644472950")    '&archivo

                    'Descomprimir
                    Data = descomprimir(Data)
                    If Data Is Nothing Then Data = row("1644472950")

                    Dim stream_file As FileStream
                    stream_file = File.Create(ruta_catalogos_cve & "1644473002" & row("1644472951"))   '&nombre_archivo
                    stream_file.Write(Data, 0, Data.Length)
                    stream_file.Close()
                Next

            Catch ex As Exception
                Application.Exit()
            End Try

            Try
                Dim daNumFiles As New OleDbDataAdapter("1644472888", g_cnCatalogo)
                Dim dsNumFiles As New DataSet()

                daNumFiles.Fill(dsNumFiles, "1644472974")
                ' This query is read by position: column 0 is the data and column 1 the file name,
                ' while the label uses the named column.
                For Each row As DataRow In dsNumFiles.Tables("1644472974").Rows
                    DetailLabel.Text = ruta_catalogos_cve & "1644473002" & row("1644472951")  ' &nombre_archivo
                    DetailLabel.Refresh()

                    Dim Data As Byte() = row(0) ' archivo

                    'Descomprimir
                    Data = descomprimir(Data)
                    If Data Is Nothing Then Data = row(0)

                    Dim stream_file As FileStream
                    stream_file = File.Create(ruta_catalogos_cve + "1644473002" & row(1))
                    stream_file.Write(Data, 0, Data.Length)
                    stream_file.Close()

                Next

            Catch ex As Exception
                Application.Exit()
            End Try

            ' ver 1
            Try
                DetailLabel.Text = ruta_catalogos_cve + "1644472891"  '\envases
                Me.Refresh()

                cmAux = New OleDbCommand("1644472890", g_cnCatalogo)
                If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                ' A query for one stored file; the file is written only when a result exists,
                ' after making sure the folder named by the literal exists.
                Dim Data As Byte() = descomprimir(cmAux.ExecuteScalar)
                If (Data Is Nothing) Then Data = cmAux.ExecuteScalar

                If (Data IsNot Nothing) Then
                    If Not (Directory.Exists(ruta_catalogos_cve + "1644472893")) Then
                        Directory.CreateDirectory(ruta_catalogos_cve + "1644472893")
                    End If

                    Dim stream_zip As FileStream = File.Create(ruta_catalogos_cve + "1644472891")
                    stream_zip.Write(Data, 0, Data.Length)
                    stream_zip.Close()

                End If

            Catch ex As Exception
                Application.Exit()
            End Try
            ' ver 2
            Try
                DetailLabel.Text = ruta_catalogos_cve + "1644472892"
                Me.Refresh()
                cmAux = New OleDbCommand("1644472895", g_cnCatalogo)

                If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
                ' Same as the previous step, for a second stored file that uses the same folder.
                Dim Data As Byte() = descomprimir(cmAux.ExecuteScalar)
                If (Data Is Nothing) Then Data = cmAux.ExecuteScalar

                If (Data IsNot Nothing) Then
                    If Not (Directory.Exists(ruta_catalogos_cve + "1644472893")) Then
                        Directory.CreateDirectory(ruta_catalogos_cve + "1644472893")
                    End If

                    Dim stream_zip As FileStream = File.Create(ruta_catalogos_cve + "1644472892")
                    stream_zip.Write(Data, 0, Data.Length)
                    stream_zip.Close()

                End If

            Catch ex As Exception
                Application.Exit()

            End Try

            ' Whichever layout was saved, it is moved back to the same place, the second layout's
            ' path under carp and cve, so data saved in the first layout returns in the second.
            If (Directory.Exists(g_rutaCatalogosDeco & carp & "1644473023" + cve + "1644473002" + cve + "1644473016")) Then
                Directory.Move(g_rutaCatalogosDeco + carp + "1644473023" + cve + "1644473002" + cve + "1644473016", g_rutaCatalogosDeco + carp + "1644473002" + cve + "1644473021")
            ElseIf (Directory.Exists(g_rutaCatalogosDeco + carp + "1644473023" + cve + "1644473021")) Then
                Directory.Move(g_rutaCatalogosDeco + carp + "1644473023" + cve + "1644473021", g_rutaCatalogosDeco + carp + "1644473002" + cve + "1644473021")
            End If

            ' The temporary folder and anything left in it are removed once the forms data has
            ' been restored.
            If Directory.Exists(g_rutaCatalogosDeco & carp & "1644473023") Then
                If Directory.Exists(g_rutaCatalogosDeco & carp & "1644473023") Then
                    Directory.Delete(g_rutaCatalogosDeco & carp & "1644473023", True)
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds the results of four scalar count queries on g_cnCatalogo, giving the number of rows
    ''' compactarCatalogosZip will step through for the current catalog. _command is reassigned for
    ''' each query. On an exception msg is called and the sum so far is returned. For example,
    ''' counts of 10 and 25 followed by a failure return 35 instead of the full total.
    ''' </summary>
    Private Function ComprimirCatalogos() As Long
        Dim contador As Long = 0

        Try
            If g_cnCatalogo.State = ConnectionState.Closed Then g_cnCatalogo.Open()
            _command = g_cnCatalogo.CreateCommand()

            '--cuenta archivos del catalogo zip
            _command.CommandText = "1644473043"
            contador = _command.ExecuteScalar

            '-- numero de archivos catalogo a comprimir
            _command = g_cnCatalogo.CreateCommand()
            _command.CommandText = "1644473046"
            contador += _command.ExecuteScalar

            '-- numero de archivos sin cve en la raiz de catalogo
            _command = g_cnCatalogo.CreateCommand()
            _command.CommandText = "1644473050"
            contador += _command.ExecuteScalar


            ' cuenta archivos en ruta de catalgo
            _command = g_cnCatalogo.CreateCommand()
            _command.CommandText = "1644473053"
            contador += _command.ExecuteScalar
        Catch ex As Exception
            msg(g_mostrarError, "ComprimirCatalogos()", "1644473058", ex)
        End Try

        Return contador
    End Function

    ''' <summary>
    ''' Reads three registry keys under LocalMachine, opened with write access, and stores a folder
    ''' path from each into a global, trimmed and ending in the separator literal. It returns False
    ''' after a message box when a key or value is missing or empty, or when the first or third
    ''' folder does not exist; the second folder is created instead. Exceptions inside each section
    ''' are only logged, so True can be returned after a section failed. clave_guardar records which
    ''' section was reached, for the outer message.
    ''' </summary>
    Private Function GuardarValorRegistro() As Boolean
        Dim clave_guardar As String = "1644473058"
        Try
            Try
                clave_guardar = "1644473049"
                Dim kLm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("1644473048", True)

                If kLm Is Nothing Then
                    MessageBox.Show("1644473051", "Compactando catalogo: " + cat + "1644473054" + cve, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    ' GetValue returns the default literal when the value name is absent, so a
                    ' missing value reaches the empty check below instead of throwing.
                    g_rutaDatosLanneRix = kLm.GetValue("1644472993", "1644473058")

                    If g_rutaDatosLanneRix.Trim.Length = Nothing Then
                        MessageBox.Show("1644472992", "Compactando catalogo: " + cat + "1644473054" + cve, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                        Dim rutaDbInstDL As DirectoryInfo = New DirectoryInfo(g_rutaDatosLanneRix)
                        If Not rutaDbInstDL.Exists Then
                            MessageBox.Show("1644472999" + g_rutaDatosLanneRix + "1644472998", "Compactando catalogo: " + cat + "1644473054" + cve, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                            ' A path not already ending in the literal gets it appended once, so
                            ' later code can join names onto it directly.
                            If (g_rutaDatosLanneRix.Trim.Substring(g_rutaDatosLanneRix.Trim.Length - 1, 1) <> "1644473002") Then g_rutaDatosLanneRix = g_rutaDatosLanneRix.Trim() + "1644473002"
                        End If
                    End If
                End If
            Catch ex As Exception
                msg(g_mostrarError, "GuardarValorRegistro()", "1644473004", ex)
            End Try

            Try
                clave_guardar = "1644473007"
                ' unidad de catalogos
                Dim kLmDeco As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("1644473009", True)

                If kLmDeco Is Nothing Then
                    MessageBox.Show("1644473008", "Compactando catalogo: " + cat + "1644473054" + cve, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    g_rutaCatalogosDeco = kLmDeco.GetValue("1644473011", "1644473058")

                    If g_rutaCatalogosDeco.Trim.Length = Nothing Then
                        MessageBox.Show("1644473013", "Compactando catalogo: " + cat + "1644473054" + cve, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                        Dim rutaCatalogos As DirectoryInfo = New DirectoryInfo(g_rutaCatalogosDeco)

                        ' Unlike the data folder checked above, a missing catalog folder is
                        ' created instead of rejected.
                        If Not rutaCatalogos.Exists Then rutaCatalogos.Create()
                        If (g_rutaCatalogosDeco.Trim.Substring(g_rutaCatalogosDeco.Trim.Length - 1, 1) <> "1644473002") Then g_rutaCatalogosDeco = g_rutaCatalogosDeco.Trim() + "1644473002"
                    End If
                End If
            Catch ex As Exception
                msg(g_mostrarError, "GuardarValorRegistro()", "1644472962", ex)
            End Try

            Try
                ' unidad de catalogos
                Dim kLmDls As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("1644472964", True)
                ' The result of OpenSubKey is used without a Nothing check; when the key is absent
                ' GetValue throws, the Catch of this section logs it, and the method still returns
                ' True.
                g_rutaCatalogosDls = kLmDls.GetValue("1644472930", "1644473058")

                If g_rutaCatalogosDls.Trim.Length = Nothing Then
                    MessageBox.Show("1644472933", "Compactando catalogo: " + cat + "1644473054" + cve, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    Dim rutaCatDls As DirectoryInfo = New DirectoryInfo(g_rutaCatalogosDls)

                    If Not rutaCatDls.Exists Then
                        MessageBox.Show("1644472999" & g_rutaCatalogosDls & "1644472932", "Compactando catalogo: " + cat + "1644473054" + cve, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                        If (g_rutaCatalogosDls.Trim.Substring(g_rutaCatalogosDls.Trim.Length - 1, 1) <> "1644473002") Then g_rutaCatalogosDls = g_rutaCatalogosDls.Trim() + "1644473002"
                    End If
                End If

            Catch ex As Exception
                msg(g_mostrarError, "GuardarValorRegistro()", "1644472934", ex)
            End Try

            Return True
        Catch ex As Exception
            MessageBox.Show("1644472937" + clave_guardar + "1644472932", "Compactando catalogo: " + cat + "1644473054" + cve, MessageBoxButtons.OK, MessageBoxIcon.Error)
            msg(g_mostrarError, "GuardarValorRegistro()", "1644472934", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only a request; Closing cancels it while thrdP is alive.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Delegate Sub TimerEnableHandler(ByVal timer As System.Windows.Forms.Timer, ByVal valor As Boolean)
    ''' <summary>
    ''' When called from another thread it re-invokes itself on the UI thread through Invoke. It
    ''' always sets ProgressTimer, whatever timer is passed.
    ''' </summary>
    Public Sub timerEnable(ByVal timer As System.Windows.Forms.Timer, ByVal valor As Boolean)
        If Me.InvokeRequired Then
            Dim dl As TimerEnableHandler = New TimerEnableHandler(AddressOf timerEnable)
            Me.Invoke(dl, timer, valor)
        Else
            ProgressTimer.Enabled = valor
        End If
    End Sub

    ''' <summary>
    ''' Running total for the simulated copy progress; it is not reset when the timer is enabled
    ''' again, so a second run keeps counting from where the first stopped.
    ''' </summary>
    Dim cnt_progress As Integer = 0
    Private Sub ProgressTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick
        Try
            ' Each tick adds 100. Past the maximum of 1500 the assignment throws
            ' ArgumentOutOfRangeException, and the empty Catch leaves the bar at its last valid
            ' value.
            cnt_progress += 100
            ExportProgressBar.Value = cnt_progress
        Catch ex As Exception
        End Try
    End Sub


End Class
End Namespace
