' Holds shared helpers used around updating and maintaining the application. They pad images with
' white space, read a copied DBF table through OLE DB, order version folder names, and zip or
' unzip a database in memory. They also compact the Jet data file, launch the external updater,
' and report update notes. Most routines write failures to the log and return Nothing, False or
' their input instead of throwing. Temporary files go under the startup or temp folders and are
' deleted once read.
Imports nspaceLannerix
Imports nspaceLannerix.Clases
Imports System.IO
Imports JRO
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports ICSharpCode.SharpZipLib.Zip

Namespace DataLayer
Partial Public Class DL_General

    ''' <summary>
    ''' Treats top as the final total height: the original height is subtracted, leaving the number
    ''' of white rows to add above the image. For a 100-pixel-high image and top = 150, the canvas
    ''' is 150 high and the picture is drawn from row 50. The result is saved as BMP; any failure
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function AddTop(ByVal imageFile As Byte(), ByVal top As Integer) As Byte()
        Dim bmp As Bitmap
        Dim g As Graphics
        Dim imagen As Image
        Dim ms As MemoryStream
        Dim original As Image
        Dim rect As Rectangle

        Try
            ' The same bytes are decoded twice: once to read size, format and resolution, and once
            ' as the source for drawing.
            original = Image.FromStream(New MemoryStream(imageFile))
            top = top - original.Size.Height
            imagen = Image.FromStream(New MemoryStream(imageFile))
            ' Keeps the source pixel format and DPI so the padded bitmap matches the original
            ' apart from its height.
            bmp = New Bitmap(original.Width, original.Height + top, original.PixelFormat)
            bmp.SetResolution(original.HorizontalResolution, original.VerticalResolution)
            g = Graphics.FromImage(bmp)
            ' Whole canvas is painted white first, so the added strip is white rather than
            ' transparent or black.
            g.FillRectangle(Brushes.White, New Rectangle(0, 0, original.Width, original.Height + top))
            rect = New Rectangle(0, top, original.Width, original.Height)
            g.DrawImage(imagen, rect, 0, 0, original.Width, original.Height, GraphicsUnit.Pixel)
            ms = New MemoryStream()
            bmp.Save(ms, ImageFormat.Bmp)
            original.Dispose()
            imagen.Dispose()
            bmp.Dispose()
            g.Dispose()
            Return ms.GetBuffer()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike AddTop, Bottom is the number of rows to add, not a target height: the image is drawn
    ''' at row 0 and the extra rows stay white below it. A 100-pixel image with Bottom = 20 gives a
    ''' 120-pixel result. Output is JPEG, and any failure returns Nothing.
    ''' </summary>
    Public Shared Function AddBottom(ByVal imageFile As Byte(), ByVal Bottom As Integer) As Byte()
        Dim bmp As Bitmap
        Dim g As Graphics
        Dim imagen As Image
        Dim ms As MemoryStream
        Dim original As Image

        Try
            original = Image.FromStream(New MemoryStream(imageFile))
            imagen = Image.FromStream(New MemoryStream(imageFile))
            bmp = New Bitmap(original.Width, original.Height + Bottom, original.PixelFormat)
            bmp.SetResolution(original.HorizontalResolution, original.VerticalResolution)
            g = Graphics.FromImage(bmp)
            g.FillRectangle(Brushes.White, New Rectangle(0, 0, original.Width, original.Height + Bottom))
            g.DrawImage(imagen, New Rectangle(0, 0, original.Width, original.Height), 0, 0, original.Width, original.Height, GraphicsUnit.Pixel)
            ms = New MemoryStream()
            bmp.Save(ms, ImageFormat.Jpeg)
            original.Dispose()
            imagen.Dispose()
            bmp.Dispose()
            g.Dispose()
            Return ms.GetBuffer()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region "Importar DBF"
    ''' <summary>
    ''' Importa un fichero DBF y comprueba si la clave binárema es correcta.
    ''' </summary>
    ''' <returns>DataSet</returns>
    Private Shared Function LoadDbfDataSet() As DataSet
        Try
            Dim path As String
            Dim sc As OleDbConnection
            Dim vds As DataSet
            Dim carpeta As DirectoryInfo


            ' The DBF is read from a private copy in the temporal folder under the startup path,
            ' so the source file named by gg_archivoDBF is never opened by the provider.
            path = "\tmp.dbf"
            carpeta = Directory.CreateDirectory(Application.StartupPath & "\temporal")

            ' Clears a copy left from an earlier run, since File.Copy here does not overwrite.
            If File.Exists(carpeta.FullName & path) Then
                File.Delete(carpeta.FullName & path)
            End If

            File.Copy(gg_archivoDBF, carpeta.FullName & path)
            sc = New OleDbConnection(DBF & carpeta.FullName)
            gg_ad = New OleDbDataAdapter(SELECT_DBF & path & SELECT_0, sc)
            vds = New DataSet

            ' Fill only runs when comentarClaveIxtelor(True) succeeds, and
            ' comentarClaveIxtelor(False) is called on both the success and the failure path. If
            ' the call returns False, the DataSet stays empty.
            If comentarClaveIxtelor(True) Then
                Try
                    gg_ad.Fill(vds)
                Catch ex As Exception
                    comentarClaveIxtelor(False)
                    escribirFicheroLog("Error " & ex.TargetSite.Name & PTOS2 & ex.ToString)
                    Return Nothing
                End Try
                comentarClaveIxtelor(False)
            End If

            ' The adapter is rebuilt and this second DataSet is the one returned. If no table was
            ' filled, ds.Tables(0) below throws and the outer handler returns Nothing.
            gg_ad = New OleDbDataAdapter(SELECT_DBF & path & SELECT_0, sc)
            Dim ds As New DataSet

            If comentarClaveIxtelor(True) Then
                Try
                    gg_ad.Fill(ds)
                Catch ex As Exception
                    comentarClaveIxtelor(False)
                    escribirFicheroLog("Error " & ex.TargetSite.Name & PTOS2 & ex.ToString)
                    Return Nothing
                End Try
                comentarClaveIxtelor(False)
            End If

            ' Each xLUGNA value is trimmed and made to end with Barra, then copied upper-cased
            ' into LUGNA. For example, a value lacking the trailing Barra gets it appended before
            ' both columns are set.
            For Each dr As DataRow In ds.Tables(0).Rows
                If CType(dr(xLUGNA), String).Trim.Substring((CType(dr(xLUGNA), String).Length - 1), 1) <> Barra Then
                    dr(xLUGNA) = CType(dr(xLUGNA), String).Trim & Barra
                End If
                dr.BeginEdit()
                dr(LUGNA) = CType(dr(xLUGNA), String).ToUpper
                ' Accepting changes per row and per table leaves every row Unchanged, so a later
                ' adapter Update would not treat these edits as modifications.
                dr.AcceptChanges()
                ds.Tables(0).AcceptChanges()
            Next

            ' The temporary copy is removed once the data sits in memory.
            If File.Exists(carpeta.FullName & path) Then
                File.Delete(carpeta.FullName & path)
            End If

            Return ds
        Catch ex As Exception
            escribirFicheroLog("Error " & ex.TargetSite.Name & " en " & ex.ToString)
            Return Nothing
        End Try
    End Function
#End Region

    Public Shared Sub LanneRixUpdate()
        Try
            ' Only when actualizarLannerix reports an update does the updater start. Its single
            ' argument is "-", the full update file path, "-" and Actualizacion_Dones joined
            ' together. The running application then exits.
            If actualizarLannerix() Then
                Process.Start(gg_ruta_descarga & gg_fichero_exe_actualizacion, "-" & gg_ruta_descarga & gg_fichero_actualizacion & "-" & Actualizacion_Dones)
                Application.Exit()
            End If
        Catch ex As Exception
            escribirFicheroLog("Error " & ex.TargetSite.Name & " en " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Exchange-sorts the array in place into ascending major.minor.patch order, comparing each
    ''' part as an integer, and returns the same array. For "1.10.0" against "1.9.3" the majors tie,
    ''' and 10 &gt; 9 swaps them so "1.9.3" comes first.
    ''' </summary>
    Public Shared Function ordenarNumeroVersionActualizacion(ByVal p_carpetas As String()) As String()
        Try
            Dim aux As String
            Dim arVersionI As String()
            Dim arVersionJ As String()

            For i As Integer = 0 To p_carpetas.Length - 2
                For j As Integer = i + 1 To p_carpetas.Length - 1
                    ' Blank entries, and entries whose first part is not numeric, are never
                    ' compared, so they keep their positions.
                    If p_carpetas(i).Trim.Length > 0 And p_carpetas(j).Trim.Length > 0 Then
                        arVersionI = p_carpetas(i).Split("."c)
                        arVersionJ = p_carpetas(j).Split("."c)

                        If IsNumeric(arVersionI(0)) And IsNumeric(arVersionJ(0)) Then
                            If CType(arVersionI(0), Integer) > CType(arVersionJ(0), Integer) Then
                                aux = p_carpetas(i)
                                p_carpetas(i) = p_carpetas(j)
                                p_carpetas(j) = aux

                            ElseIf CType(arVersionI(0), Integer) = CType(arVersionJ(0), Integer) And CType(arVersionI(1), Integer) > CType(arVersionJ(1), Integer) Then
                                aux = p_carpetas(i)
                                p_carpetas(i) = p_carpetas(j)
                                p_carpetas(j) = aux

                            ElseIf CType(arVersionI(0), Integer) = CType(arVersionJ(0), Integer) And CType(arVersionI(1), Integer) = CType(arVersionJ(1), Integer) And CType(arVersionI(2), Integer) > CType(arVersionJ(2), Integer) Then
                                aux = p_carpetas(i)
                                p_carpetas(i) = p_carpetas(j)
                                p_carpetas(j) = aux

                            End If
                        End If
                    End If
                Next
            Next

            Return p_carpetas
        Catch ex As Exception
            escribirFicheroLog("Error " & ex.TargetSite.Name & PTOS2 & ex.ToString)
            Return p_carpetas
        End Try
    End Function

    ''' <summary>
    ''' Busy-waits on the clock rather than sleeping, so the calling thread and its CPU stay
    ''' occupied. Because the loop continues while the elapsed time is &lt;= p_tiempo, it runs
    ''' slightly past p_tiempo seconds. A value of 0 still waits until some time has passed.
    ''' </summary>
    Public Shared Sub espera(ByVal p_tiempo As Integer)
        Try
            Dim inicio As DateTime
            Dim final As DateTime
            Dim time As TimeSpan

            inicio = Now
            Do
                final = Now
                time = final.Subtract(inicio)
            Loop While (time.TotalSeconds <= p_tiempo)
        Catch ex As Exception
            ' nada que hacer
        End Try
    End Sub

    ''' <summary>
    ''' Extracts only the first entry of the zip held in array_libres and returns its bytes. If the
    ''' data is not a valid zip or has no entries, the exception path returns the input unchanged,
    ''' so plain data passes straight through.
    ''' </summary>
    Public Shared Function descomprimir(ByVal array_libres As Byte()) As Byte()
        Try
            Dim stream As MemoryStream = New MemoryStream(array_libres)
            Dim streamzip As ZipInputStream = New ZipInputStream(stream)
            Dim entry As ZipEntry = streamzip.GetNextEntry

            Dim filename As String
            Dim salida As MemoryStream
            Dim size As Integer

            salida = New MemoryStream()

            filename = Path.GetFileName(entry.Name)
            size = 0

            ' An entry whose name has no file part, such as a folder, is not read. size stays 0
            ' and the result is an empty array.
            If filename <> String.Empty Then
                Dim leidos As Integer = 2048
                ' New Byte(2048) creates 2049 elements in VB, and each Read fills up to that many.
                Dim data As Byte() = New Byte(2048) {}

                Dim finished As Boolean = False
                While Not finished
                    leidos = streamzip.Read(data, 0, data.Length)
                    If leidos > 0 Then
                        size += leidos
                        salida.Write(data, 0, leidos)
                    Else
                        finished = True
                    End If
                End While
                salida.Close()
            End If

            Dim array_salida As Byte()
            array_salida = salida.GetBuffer()
            salida.Close()

            ' GetBuffer can return more capacity than was written, so the array is cut to the size
            ' bytes actually counted.
            ReDim Preserve array_salida(size - 1)
            liberaMemoria()
            Return array_salida
        Catch ex As Exception
            Return array_libres
        End Try
    End Function

    ''' <summary>
    ''' Zips array_libres at maximum level as one entry named bbdd.mdb. It writes through a file in
    ''' a BBDD folder under gg_rutaTmpLanneRix, reads that file back and deletes the folder. The
    ''' returned bytes are the complete zip archive, and descomprimir reverses it. Any failure is
    ''' logged and returns Nothing.
    ''' </summary>
    Public Shared Function comprimir(ByVal array_libres As Byte()) As Byte()
        Try
            Dim NameZip As String = System.IO.Path.Combine(gg_rutaTmpLanneRix, "BBDD")
            Dim nombre_fichero As String = "bbdd.dls"
            System.IO.Directory.CreateDirectory(NameZip)

            Dim stream As ZipOutputStream = New ZipOutputStream(System.IO.File.Create(System.IO.Path.Combine(NameZip, nombre_fichero)))
            stream.SetLevel(9)
            Dim buffer As Byte() = Nothing
            Dim ms As MemoryStream = New MemoryStream(array_libres)
            ReDim buffer(System.Convert.ToInt32(ms.Length - 1))
            ms.Read(buffer, 0, buffer.Length)

            Dim entry As ZipEntry = New ZipEntry("bbdd.mdb")
            entry.Size = ms.Length
            stream.PutNextEntry(entry)

            ' Escribe el buffer comprimido al fichero
            stream.Write(buffer, 0, buffer.Length)
            stream.Finish()
            stream.Close()

            'Convertir el zip en un buffer
            Dim buffer_libre_comprimido As Byte() = Nothing
            Dim archivozip_comprimido As System.IO.FileStream = New System.IO.FileStream(System.IO.Path.Combine(NameZip, nombre_fichero), FileMode.Open, FileAccess.Read)
            Dim br As BinaryReader = New BinaryReader(archivozip_comprimido)
            buffer_libre_comprimido = br.ReadBytes(CInt(archivozip_comprimido.Length))
            archivozip_comprimido.Close()
            br.Close()

            Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(NameZip)
            ' Recursive delete removes the whole BBDD folder, including anything else placed
            ' there.
            di.Delete(True)

            Return buffer_libre_comprimido
        Catch ex As Exception
            escribirFicheroLog("Error " & ex.TargetSite.Name & " en " & ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Compacts LANNERIX.dls only when no LANNERIX.MDB exists beside it; if the MDB is present it
    ''' returns False without doing anything. With the size check on, files under 1,500,000,000
    ''' bytes return True untouched. p_mostrar_msg chooses between a progress form for the silent
    ''' run and a final message box. The form is closed in Finally whatever happens.
    ''' </summary>
    Public Shared Function compactarBBDD_Lannerix_Inicio(Optional ByVal p_comprobar_tamaño_dls As Boolean = True, Optional ByVal p_mostrar_msg As Boolean = False) As Boolean
        Dim ficheroOrigen As FileInfo
        Dim conexionDestino As String = String.Empty
        Dim conexionOrigen As String = String.Empty
        Dim f As FileInfo
        Dim fco As frmCompactarDls = Nothing

        Try
            Dim fich As New FileInfo(gg_rutaDatosLannerix & "\" & "LANNERIX.MDB")
            If Not fich.Exists Then
                ficheroOrigen = New FileInfo(Path.Combine(gg_rutaDatosLannerix, "LANNERIX.dls"))
                If p_comprobar_tamaño_dls AndAlso ficheroOrigen.Length < 1500000000 Then
                    Return True
                End If
                If p_mostrar_msg = False Then
                    fco = New frmCompactarDls
                    fco.Show()
                    fco.Refresh()
                    fco.Update()
                End If
                Dim nombreCarpetaBBDDCopia As String
                ' A dated backup copy goes into the temp folder before compaction, but only when a
                ' temp path is configured.
                If gg_rutaTmpLanneRix.Trim.Length > 0 Then
                    nombreCarpetaBBDDCopia = Path.Combine(gg_rutaTmpLanneRix, "Copia_" & Format(DateTime.Now, "yyyy_MM_dd"))
                    Directory.CreateDirectory(nombreCarpetaBBDDCopia)
                    ficheroOrigen.CopyTo(Path.Combine(nombreCarpetaBBDDCopia, "Copia_LANNERIX_" & Format(DateTime.Now, "dd_MM_yyyy") & ".dls"), True)
                End If
                ' Copiar duplicar la base de datos
                Dim clsid As New System.Guid("{d2d139de-b29c-11d0-a49f-00aa003e172e}")
                ' The JRO JetEngine is created from its COM CLSID. It compacts into
                ' LANNERIX_duplicar.dls using the same database password and Jet 4.0 format.
                Dim jetEngine As JetEngine = CType(Activator.CreateInstance(Type.GetTypeFromCLSID(clsid)), JetEngine)
                conexionDestino = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(gg_rutaDatosLannerix, "LANNERIX_duplicar.dls") & ";Jet OLEDB:Database Password=" & gg_passwordMDBDatosLannerix & ";Jet OLEDB:Compact Database 4.0=Yes"
                conexionOrigen = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ficheroOrigen.FullName & ";Jet OLEDB:Database Password=" & gg_passwordMDBDatosLannerix & ";"
                jetEngine.CompactDatabase(conexionOrigen, conexionDestino)
                ' The original is deleted only after CompactDatabase returns. A failed compaction
                ' throws before this line and leaves the original in place.
                ficheroOrigen.Delete()
                f = New FileInfo(Path.Combine(gg_rutaDatosLannerix, "LANNERIX_duplicar.dls"))
                ' ficheroOrigen still holds its path after Delete, so its Name puts the compacted
                ' copy back under the original file name.
                f.CopyTo(Path.Combine(gg_rutaDatosLannerix, ficheroOrigen.Name), True)
                f.Delete()
                If p_mostrar_msg = True Then
                    Msg("Se ha compactado con éxito la Base de Datos de LanneRix.", "Compactar Base de Datos de LanneRix.", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "Dirección: LanneRix.mdb", 0, True)
                End If
                Return True
            Else
                ' An existing LANNERIX.MDB means nothing is compacted.
                Return False
            End If
        Catch ex As Exception
            If p_mostrar_msg Then
                Msg("Error", "Error", botones.OKOnly, iconos.Alerta, tipoMsg.msgConCajaInfo, ex.ToString, 0, True)
            End If
            escribirFicheroLog("Error " & ex.TargetSite.Name & " en " & ex.ToString)
            Return False
        Finally
            If p_mostrar_msg = False AndAlso IsNothing(fco) = False Then
                fco.Close()
            End If
        End Try
    End Function

    Public Shared Function versionLannerix() As String
        Dim v As String = "0.0.0"
        Try
            Dim ver As String()
            Dim vi As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.StartupPath & "\LanneRix.exe")
            v = vi.FileVersion

            ver = v.Split("."c)
            If ver.Length >= 3 Then
                v = ver(0) & "." & ver(1) & "." & ver(2)
            End If

            Return v
        Catch ex As Exception
            escribirFicheroLog("Error " & ex.TargetSite.Name & " en " & ex.ToString)
            Return "Sin Versión"
        End Try
    End Function

    Public Shared Sub infoActualizacion()
        Dim txt As String = "LanneRix se ha actualizado con éxito." & vbCrLf & vbCrLf
        Try
            ' The notes file exists only after an update. Its lines, read as UTF-7, are appended
            ' below the fixed success header.
            If File.Exists(gg_rutaTmpLanneRix & gg_fichero_info_actualizacion_tmp) Then
                Dim sr As New StreamReader(gg_rutaTmpLanneRix & gg_fichero_info_actualizacion_tmp, System.Text.Encoding.UTF7)
                Dim i As Integer = 1
                While sr.Peek() >= 0
                    txt &= sr.ReadLine & vbCrLf
                End While
                sr.Close()

                ' Aunque este código sólo se ejecuta si hay cambios retornamos "Ok"
                If Msg("Cambios realizados en LanneRix", "Info actualización LanneRix", botones.OKOnly, iconos.Informacion, tipoMsg.msgConCajaInfo, txt, 0, True) = Mensaje.respuesta.ok Then
                    ' The file is deleted once the message is acknowledged, so the notes appear a
                    ' single time.
                    If File.Exists(gg_rutaTmpLanneRix & gg_fichero_info_actualizacion_tmp) Then
                        File.Delete(gg_rutaTmpLanneRix & gg_fichero_info_actualizacion_tmp)
                    End If
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog("Error " & ex.TargetSite.Name & " en " & ex.ToString)
        End Try
    End Sub

    Public Shared Sub crearFicheroBBDDActualizada(ByVal p_texto As String)
        Try
            ' Opens in append mode, so every call adds one timestamped line. Errors are swallowed
            ' and never reach the caller.
            Dim sw As StreamWriter = New StreamWriter(System.IO.Path.Combine(gg_rutaTmpLanneRix, gg_bbbdd_actualizada), True)
            sw.WriteLine(DateTime.Now & ": " & p_texto)
            sw.Flush()
            sw.Close()
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Function FechaGenerica(ByVal fecha As DateTime) As String
        Try
            If IsDate(fecha) Then
                Dim dia As String = DateAndTime.Day(fecha)
                Dim mes As String = Month(fecha)
                Dim año As String = Year(fecha)
                ' Adding 100 and keeping the last two characters pads month and day to two digits.
                ' Month 3 becomes 103 and then "03", giving a yyyy/MM/dd string.
                Return año & "/" & Right(mes + 100, 2) & "/" & Right(dia + 100, 2)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            escribirFicheroLog("Error " & ex.TargetSite.Name & " en " & ex.ToString)
            Return Nothing
        End Try
    End Function

End Class
End Namespace
