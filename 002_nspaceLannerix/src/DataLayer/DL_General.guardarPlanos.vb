' Collects a project's plan images from the working directory and from folders listed in a DBF
' dataset, and stores each one in the database against a budget id. guardarPlanos first runs the
' delete command for that budget on the shared connection gg_cnLanneRix. It then builds a list of
' files, each paired with a translated plan label, and for each file reads an optional notes file.
' It re-encodes and compresses the image and inserts one row. FindEncoderByMimeType supplies the
' codec for that re-encoding, and redimensionarImagen fits an image into a pixel container and
' returns its bytes as a BMP.
Imports nspaceLannerix.BE
Imports nspaceLannerix.LN
Imports AppGlobals.AppData
Imports System.Drawing.Imaging

Namespace DataLayer
Partial Public Class DL_General
    ''' <summary>
    ''' Works in three phases: delete, then wildcard searches that fill l_array, then one insert per
    ''' collected file. A failed delete returns silently with nothing inserted. Any exception after
    ''' that ends the whole loop and is logged, so rows inserted before the failure remain in the
    ''' table.
    ''' </summary>
    Public Shared Sub guardarPlanos(p_codigo_proyecto As String,
                                    p_id_presupuesto As Integer,
                                    p_g As Drawing.Graphics)
        'guardo todos los planos del presupuesto en la tabla deco_plano
        Dim l_array As ArrayList
        ' Used for the delete and then recreated for each file, so the insert parameters never
        ' pile up from one file to the next.
        Dim l_comando As OleDb.OleDbCommand

        Dim l_archivo As IO.FileInfo
        Dim l_find_file() As IO.FileInfo
        Dim l_noencontrado As Integer = 0
        Dim l_i As Integer = 0
        ' Reused both while filling the list and as the loop variable of the insert loop.
        Dim l_StruFichero As g_strucfichero

        ' The outer Try covers everything after the delete and sends failures to the log line at
        ' the end.
        Try
            Try
                'Borro los que haya actualmente guardado en la tabla de planos en la base de datos      
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                ' Deleting before inserting makes a repeated save replace the budget's rows
                ' instead of adding to them. The id is an Integer, so only its digits are
                ' concatenated into the SQL text.
                l_comando = New OleDb.OleDbCommand(gc_sqlBorrarPlanosPresupuesto & p_id_presupuesto, gg_cnLanneRix)
                l_comando.ExecuteNonQuery()
            Catch ex As Exception
                ' Returns without logging, so a closed or failing connection leaves the table as
                ' it was and inserts nothing.
                Exit Sub
            End Try


            ' Every search below appends to this list, and none of them reads back from it.
            l_array = New ArrayList
            'Meto los archivos en un arraylis hasta ver si existe alguno
            Dim Di As New IO.DirectoryInfo(gg_rutaArcWorkDeco)

            'CI, alzados y secciones
            l_find_file = Di.GetFiles(p_codigo_proyecto & "*C.*")

            ' The pattern is the project code, then anything, then "C" just before the extension.
            ' For code "P01", "P01XC.jpg" matches.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Corte Constructivo")

                l_array.Add(l_StruFichero)
            Next

            'mobiliario
            For l_i = 6 To 9
                ' Probes the four prefixes gc_plano_a & "6" through gc_plano_a & "9". For l_i = 7
                ' the pattern is gc_plano_a & "7" & code & gc_Separador & "*.*".
                l_find_file = Di.GetFiles(gc_plano_a & CStr(l_i) & p_codigo_proyecto & gc_Separador & "*.*")

                For Each fi As IO.FileInfo In l_find_file
                    l_StruFichero = New g_strucfichero
                    l_StruFichero.fichero = fi
                    l_StruFichero.nombre_plano = traducir("Mobiliario")
                    l_array.Add(l_StruFichero)
                Next

            Next


            'Alzados
            For l_i = 1 To 4
                ' Has no wildcard unless the constants contain one, so each of the four indexes
                ' finds at most one file.
                l_find_file = Di.GetFiles(gc_alzado_a & CStr(l_i) & p_codigo_proyecto & gc_ext_alzado)

                For Each fi As IO.FileInfo In l_find_file
                    l_StruFichero = New g_strucfichero
                    l_StruFichero.fichero = fi
                    l_StruFichero.nombre_plano = traducir("Alzado")
                    l_array.Add(l_StruFichero)
                Next
            Next

            'Distribuciones
            For l_i = 1 To 4
                ' This search and the literal "DI" search below both use the label Planta de
                ' Distribución, but they match different name shapes.
                l_find_file = Di.GetFiles(gc_pd_nombre_prefijo & CStr(l_i) & "_" & p_codigo_proyecto & gc_ext_bmp)

                For Each fi As IO.FileInfo In l_find_file
                    l_StruFichero = New g_strucfichero
                    l_StruFichero.fichero = fi
                    l_StruFichero.nombre_plano = traducir("Planta de Distribución")

                    l_array.Add(l_StruFichero)
                Next

            Next

            'Distribuciones
            For l_i = 1 To 4
                ' The extension is the literal ".bmp" here, not gc_ext_bmp.
                l_find_file = Di.GetFiles("DI" & CStr(l_i) & "_" & p_codigo_proyecto & ".bmp")

                For Each fi As IO.FileInfo In l_find_file
                    l_StruFichero = New g_strucfichero
                    l_StruFichero.fichero = fi
                    l_StruFichero.nombre_plano = traducir("Planta de Distribución")

                    l_array.Add(l_StruFichero)
                Next

            Next


            'Comunes de zona
            l_find_file = Di.GetFiles("PC" & p_codigo_proyecto & gc_ext_jpg)

            ' Without a wildcard, GetFiles returns either the single exact file or an empty array.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Planta Completa")
                l_array.Add(l_StruFichero)
            Next

            'Comunes generales
            l_find_file = Di.GetFiles("CO" & p_codigo_proyecto & gc_ext_jpg)

            ' Same single-file lookup as the previous block, with the "CO" prefix.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Componente Generico")
                l_array.Add(l_StruFichero)
            Next

            'Mat Constructivos generales
            l_find_file = Di.GetFiles("MC" & p_codigo_proyecto & gc_ext_jpg)


            ' Same single-file lookup, with the "MC" prefix.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Materiales Constructivos")
                l_array.Add(l_StruFichero)
            Next

            'distribuciones
            l_find_file = Di.GetFiles("DT" & p_codigo_proyecto & gc_ext_bmp)

            ' Uses the same label as the numbered distribution searches, but with no index in the
            ' name.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Planta de Distribución")
                l_array.Add(l_StruFichero)
            Next


            'Superposicion
            l_find_file = Di.GetFiles("PP" & p_codigo_proyecto & gc_ext_jpg)

            ' Same single-file lookup, with the "PP" prefix.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Superposicion")
                l_array.Add(l_StruFichero)
            Next

            'anexos y anexos externos
            l_find_file = Di.GetFiles("AN*" & p_codigo_proyecto & "_*.jpg")
            ' Matches annexes whose name has an underscore suffix after the project code, such as
            ' AN2P01_3.jpg for code P01.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Anexo")
                l_array.Add(l_StruFichero)
            Next

            'Anexos menos presupuesto
            l_find_file = Di.GetFiles("AN*" & p_codigo_proyecto & ".jpg")
            ' Matches annexes whose name ends directly with the project code, so the two annex
            ' searches cover separate name shapes.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Anexo")
                l_array.Add(l_StruFichero)
            Next

            'Memoria fotografica
            l_find_file = Di.GetFiles("FM" & p_codigo_proyecto & "*.jpg")
            ' Takes any suffix after the code, so several photo files per project are collected.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Memoria Fotográfica")
                l_array.Add(l_StruFichero)
            Next


            'cuadro de mando
            l_find_file = Di.GetFiles("CM" & p_codigo_proyecto & gc_ext_jpg)

            ' Same single-file lookup, with the "CM" prefix.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Cuadro de Mando")
                l_array.Add(l_StruFichero)
            Next

            'FOTOMONTAJES
            l_find_file = Di.GetFiles("FO" & p_codigo_proyecto & gc_ext_jpg)

            ' Same single-file lookup, with the "FO" prefix.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Fotomontaje")
                l_array.Add(l_StruFichero)
            Next

            'secciones
            l_find_file = Di.GetFiles(p_codigo_proyecto & "*S.*")

            ' Like the first search, but with "S" just before the extension.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Sección")
                l_array.Add(l_StruFichero)
            Next

            'planos de zonas
            For l_i = 1 To 1000
                ' Makes one directory search for each zone number from 1 to 1000, so every save
                ' costs 1000 GetFiles calls. Zone numbers above 1000 are never collected.
                l_find_file = Di.GetFiles("PZ" & CStr(l_i) & "_" & p_codigo_proyecto & _
                                          "PC.JPG")
                For Each fi As IO.FileInfo In l_find_file
                    l_StruFichero = New g_strucfichero
                    l_StruFichero.fichero = fi
                    l_StruFichero.nombre_plano = traducir("Planos de Zona")
                    l_array.Add(l_StruFichero)
                Next
            Next

            'DETALLES
            l_find_file = Di.GetFiles("DI" & p_codigo_proyecto & "*.*")

            ' "DI" followed directly by the code, so names like DI1_P01.bmp from the earlier
            ' searches do not match here.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Detalle")
                l_array.Add(l_StruFichero)
            Next

            'Propuesta 1
            l_find_file = Di.GetFiles("PL" & p_codigo_proyecto & gc_ext_jpg)
            ' Same single-file lookup, with the "PL" prefix.
            For Each fi As IO.FileInfo In l_find_file
                l_StruFichero = New g_strucfichero
                l_StruFichero.fichero = fi
                l_StruFichero.nombre_plano = traducir("Propuesta 1")
                l_array.Add(l_StruFichero)
            Next

            'Leo N archivos que guarda el archivo
            Dim l_dt_planos_anexos As DataSet = LoadDbfDataSet()
            If Not l_dt_planos_anexos Is Nothing Then
                For Each l_fila As DataRow In l_dt_planos_anexos.Tables(0).Rows
                    ' A row that fails, for example because the cast or path construction throws,
                    ' is skipped without stopping the remaining rows.
                    Try
                        Dim l_ruta_plano As String = CStr(l_fila.Item(0))
                        If l_ruta_plano.Trim.Length > 0 Then
                            ' Adds a trailing backslash only when it is missing. "D:\datos"
                            ' becomes "D:\datos\" before gc_str_anexos is appended.
                            If l_ruta_plano.Trim.Substring(l_ruta_plano.Trim.Length - 1, 1) <> "\" Then
                                l_ruta_plano = l_ruta_plano.Trim & "\"
                            End If
                            l_ruta_plano &= gc_str_anexos

                            Dim l_di_planos_anexos As New IO.DirectoryInfo(l_ruta_plano)

                            If l_di_planos_anexos.Exists Then
                                l_find_file = l_di_planos_anexos.GetFiles("AP*" & p_codigo_proyecto & gc_ext_jpg)
                                For Each fi As IO.FileInfo In l_find_file
                                    l_StruFichero = New g_strucfichero
                                    l_StruFichero.fichero = fi
                                    l_StruFichero.nombre_plano = traducir("Plano de Anexo")
                                    l_array.Add(l_StruFichero)
                                Next


                            End If
                        End If

                    Catch ex As Exception

                    End Try
                Next
            End If

            'Consrigo los caminos de los archivos
            For Each l_StruFichero In l_array
                ' Reset for each file, so a row only ever gets the notes of its own image.
                Dim l_notasDeco As String = ""
                Dim l_archivo_plano() As Byte

                ' Length comes from the FileInfo taken during the search. Empty files are logged
                ' and skipped without creating a command.
                If l_StruFichero.fichero.Length <= 0 Then
                    escribirFicheroLog("ERROR guardando plano: " & l_StruFichero.fichero.Name & " TAMAÑO: " & l_StruFichero.fichero.Length)
                    Continue For
                End If

                ' Binds to the shared connection, which is reopened before execution if it has
                ' been closed.
                l_comando = New OleDb.OleDbCommand
                l_comando.Connection = gg_cnLanneRix

                'Leo el archivo
                If l_StruFichero.fichero.Name.Length > 0 Then

                    Dim l_find_file_log() As IO.FileInfo

                    Dim l_Dir As New IO.DirectoryInfo(l_StruFichero.fichero.DirectoryName)
                    ' The notes file shares the image's name with the extension swapped for
                    ' gc_ext_notas. Only the first match is read.
                    l_find_file_log = l_Dir.GetFiles(l_StruFichero.fichero.Name.Replace(l_StruFichero.fichero.Extension, gc_ext_notas))

                    Dim l_contar_separador As Integer = 0
                    Dim l_notas_pendientes As Integer = 0
                    If l_find_file_log.Length > 0 Then

                        ' Lines are joined with gc_salto_lin until a line equals the separator,
                        ' compared trimmed and uppercased, so the constant must be uppercase to
                        ' match. The next three lines are grouped: the first two end with
                        ' gc_punto_y_coma and the third with gc_separador1. For lines a, SEP, x,
                        ' y, z, b the result is a+salto, gc_Separador+SEP+SEP,
                        ' x;y;z+gc_separador1, b+salto.
                        Using l_lector_plano As New IO.StreamReader(l_find_file_log(0).FullName)
                        Dim l_linea_leida As String
                        While l_lector_plano.Peek() >= 0
                            l_linea_leida = l_lector_plano.ReadLine
                            If l_linea_leida.Trim.ToUpper = gc_notas_pendientes_separador_txt Then
                                l_notasDeco &= gc_Separador & l_linea_leida & gc_notas_pendientes_separador_txt
                                l_contar_separador = 1
                            ElseIf (l_contar_separador = 0) Then
                                l_notasDeco &= l_linea_leida & gc_salto_lin
                            ElseIf l_contar_separador = 3 Then
                                l_notasDeco &= l_linea_leida & gc_separador1
                                l_contar_separador = 0
                            Else
                                l_notasDeco &= l_linea_leida & gc_punto_y_coma
                                l_contar_separador += 1
                            End If

                        End While
                        End Using

                        ' Drops a trailing gc_punto_y_coma left when the file ends inside a group.
                        ' "x;y;" becomes "x;y".
                        If l_notasDeco.Trim.Length > 0 AndAlso l_notasDeco.Trim.LastIndexOf(gc_punto_y_coma) = l_notasDeco.Trim.Length - 1 Then
                            l_notasDeco = l_notasDeco.Trim.Substring(0, l_notasDeco.Trim.Length - 1)
                        End If
                        ' The prefix is added only when a notes file exists, so a file without
                        ' notes inserts an empty string.
                        l_notasDeco = traducir(gc_separador_camps_fitxer) & gc_notas_pendientes_separador_txt & l_notasDeco


                    End If
                    Dim l_bmp As Bitmap
                    Dim l_imagen_original As Image

                    'Cargo la imagen del archivo
                    l_imagen_original = Image.FromFile(l_StruFichero.fichero.FullName, True)
                    Dim l_info As IO.FileInfo = New IO.FileInfo(l_StruFichero.fichero.FullName)

                    ' The comparison is case-sensitive, so ".BMP" takes the other branch. For
                    ' ".bmp", clearing to white and redrawing turns transparent pixels white.
                    If l_StruFichero.fichero.Extension = ".bmp" Then
                        l_bmp = New Bitmap(l_imagen_original, l_imagen_original.Size)
                        Dim l_gr As Drawing.Graphics
                        l_gr = Drawing.Graphics.FromImage(l_bmp)

                        l_gr.Clear(Color.White)
                        l_gr.DrawImage(l_imagen_original, 0, 0, l_bmp.Width, l_bmp.Height)
                        l_gr.Dispose()
                    Else
                        l_bmp = New Bitmap(l_imagen_original, l_imagen_original.Size)
                    End If
                    l_imagen_original.Dispose()

                    ' Re-encodes with the codec matching gc_image_encoder_info at quality 100. The
                    ' encoded bytes are then passed through comprimir before storage.
                    Dim myStream As New IO.MemoryStream
                    Dim myEncoder As System.Drawing.Imaging.Encoder
                    Dim myEncoderParameters As EncoderParameters
                    Dim myImageCodecInfo As System.Drawing.Imaging.ImageCodecInfo
                    Dim myEncoderParameter As EncoderParameter

                    ' Create an Encoder object based on the GUID for
                    ' the Quality parameter category.
                    myEncoder = System.Drawing.Imaging.Encoder.Quality
                    ' Create an EncoderParameters object. 
                    ' An EncoderParameters object has an array of EncoderParameter 
                    ' objects. In this case, there is only one 
                    ' EncoderParameter object in the array.
                    myEncoderParameters = New EncoderParameters(1)
                    ' Save the image with a quality of 100.
                    myEncoderParameter = New EncoderParameter(myEncoder, 100L)
                    myEncoderParameters.Param(0) = myEncoderParameter
                    myImageCodecInfo = FindEncoderByMimeType(gc_image_encoder_info)
                    l_bmp.Save(myStream, myImageCodecInfo, myEncoderParameters)
                    l_bmp.Dispose()

                    l_archivo_plano = myStream.ToArray
                    l_archivo_plano = comprimir(l_archivo_plano)

                    ' OleDb binds parameters by position, so the order of these five Adds must
                    ' match the placeholder order in gc_sqlInsertarPlano.
                    l_comando.Parameters.Add(New OleDb.OleDbParameter(gc_parcampo1, OleDb.OleDbType.Integer)).Value = p_id_presupuesto
                    l_comando.Parameters.Add(New OleDb.OleDbParameter(gc_parcampo2, OleDb.OleDbType.LongVarChar)).Value = l_StruFichero.fichero.Name
                    l_comando.Parameters.Add(New OleDb.OleDbParameter(gc_parcampo3, OleDb.OleDbType.LongVarChar)).Value = l_StruFichero.nombre_plano
                    l_comando.Parameters.Add(New OleDb.OleDbParameter(gc_parcampo4, OleDb.OleDbType.LongVarChar)).Value = l_notasDeco
                    ' The declared size is the compressed byte count, so the whole array is sent.
                    l_comando.Parameters.Add(New OleDb.OleDbParameter(gc_parcampo5, OleDb.OleDbType.LongVarBinary, l_archivo_plano.Length)).Value = l_archivo_plano


                    l_comando.CommandText = gc_sqlInsertarPlano

                    ' The connection was last opened in the delete step. This reopens it if
                    ' anything closed it in between.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

                    l_comando.ExecuteNonQuery()
                End If

            Next

            Exit Sub
        Catch ex As Exception
            ' Catches failures from searching, image loading, encoding or inserting, and ends the
            ' save after logging.
            escribirFicheroLog("No se ha podido guardar los planos en BBDD: " & ex.TargetSite.Name & ". Resultado: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Searches the installed encoders linearly and returns the first whose MimeType string equals
    ''' the argument exactly, for example "image/jpeg". Returns Nothing when none matches.
    ''' </summary>
    Private Shared Function FindEncoderByMimeType(ByVal mimeType As String) As System.Drawing.Imaging.ImageCodecInfo
        Dim j As Integer
        Dim encoders() As System.Drawing.Imaging.ImageCodecInfo
        encoders = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next j
        Return Nothing
    End Function
    ''' <summary>
    ''' Fits an image inside a width and height container while keeping its aspect ratio, with
    ''' landscape images turned to portrait, and returns the result as BMP bytes. An exception
    ''' leaves the return value unassigned, so the caller gets Nothing.
    ''' </summary>
    Public Shared Function redimensionarImagen(ByVal p_nombre_archivo As String,
                                               p_medidas As String,
                                               ByVal p_imagen As Image,
                                               ByVal p_pixel_ancho_contenedor As Integer,
                                               ByVal p_pixel_alto_contenedor As Integer,
                                               ByVal p_g As Drawing.Graphics) As Byte()
        Try

            'asigno el ancho máximo y el alto máximo
            Dim l_width As Integer
            Dim l_height As Integer

            ' Width and height start from the image and are swapped or rescaled below. l_rotado
            ' records a swap that has not yet been applied to the pixels.
            l_width = p_imagen.Size.Width
            l_height = p_imagen.Size.Height
            Dim l_rotado As Boolean = False
            ' Only strictly wider images count as landscape, so square ones stay as they are.
            If l_width > l_height Then
                If p_nombre_archivo.Trim.EndsWith(gc_ext_jpg) Then
                    ' For names ending in gc_ext_jpg, only the dimensions are swapped here. The
                    ' real rotation happens on the output bitmap.
                    l_width = p_imagen.Size.Height
                    l_height = p_imagen.Size.Width
                    l_rotado = True
                Else
                    ' Rotates the caller's p_imagen in place, so the caller's object comes back
                    ' portrait.
                    p_imagen.RotateFlip(RotateFlipType.Rotate270FlipNone)
                    l_width = p_imagen.Size.Width
                    l_height = p_imagen.Size.Height
                End If
            End If


            ' After the swap or rotation, height is never smaller than width, so the ratio is at
            ' least 1.
            Dim l_ratio As Double = l_height / l_width

            ' Scales only when the image exceeds the container, so smaller images keep their
            ' native size. A 1000x2000 image in a 600x800 container has ratio 2: width 600 gives
            ' height 1200 > 800, so height becomes 800 and width 400.
            If (l_height > p_pixel_alto_contenedor) Or (l_width > p_pixel_ancho_contenedor) Then
                'Pongo a lo alto de la imagen el máximo

                If p_nombre_archivo.Trim.EndsWith(gc_ext_bmp) Then

                    If (p_medidas.Trim.Length > 0) Then

                        Dim l_ancho_imagen As Integer
                        Dim l_alto_imagen As Integer

                        l_ancho_imagen = p_pixel_ancho_contenedor
                        ' Assigning a Double to an Integer rounds to the nearest whole number.
                        l_alto_imagen = p_pixel_ancho_contenedor * l_ratio

                        If p_pixel_alto_contenedor < l_alto_imagen Then
                            l_alto_imagen = p_pixel_alto_contenedor
                            l_ancho_imagen = p_pixel_alto_contenedor * (1 / l_ratio)
                        End If

                        ' When the fitted width exceeds 90% of the container width, the container
                        ' is replaced by the two inch constants times p_g's DPI times 0.74. At 96
                        ' DPI that gives CInt(793.7)=794*0.74≈588 wide and 1123*0.74≈831 high.
                        ' This branch is the only use of p_g.
                        If l_ancho_imagen > p_pixel_ancho_contenedor * 0.9 Then

                            p_pixel_ancho_contenedor = CInt(8.26771653543307 * p_g.DpiX) * 0.74
                            p_pixel_alto_contenedor = CInt(11.69291338582677 * p_g.DpiY) * 0.74

                        End If

                        ' Refits using the possibly replaced container, with the same width-first,
                        ' then height-capped rule.
                        l_width = p_pixel_ancho_contenedor
                        l_height = p_pixel_ancho_contenedor * l_ratio

                        If p_pixel_alto_contenedor < l_height Then
                            l_height = p_pixel_alto_contenedor
                            l_width = p_pixel_alto_contenedor * (1 / l_ratio)
                        End If
                    Else
                        ' Without p_medidas, the original container is used as given.
                        l_width = p_pixel_ancho_contenedor
                        l_height = p_pixel_ancho_contenedor * l_ratio

                        If p_pixel_alto_contenedor < l_height Then
                            l_height = p_pixel_alto_contenedor
                            l_width = p_pixel_alto_contenedor * (1 / l_ratio)
                        End If

                    End If
                Else

                    'Si el ratio de la pantalla es mas ancha que alta
                    l_width = p_pixel_ancho_contenedor
                    ' Width-first fit, capped by the container height when the resulting height is
                    ' too large.
                    l_height = p_pixel_ancho_contenedor * l_ratio

                    If p_pixel_alto_contenedor < l_height Then
                        l_height = p_pixel_alto_contenedor
                        l_width = p_pixel_alto_contenedor * (1 / l_ratio)
                    End If
                End If
            End If

            ' The computed dimensions, in portrait orientation, that the output bitmap must end
            ' with.
            Dim l_Size As New Size(l_width, l_height)
            Dim l_bmp As Bitmap

            ' l_rotado is set only in the gc_ext_jpg branch above. For BMP names, the image is
            ' redrawn over a white background at the target size.
            If p_nombre_archivo.Trim.EndsWith(gc_ext_bmp) Then
                If l_rotado = True Then
                    l_bmp = New Bitmap(p_imagen, New Size(l_Size.Height, l_Size.Width))
                    Dim lo_gr As Drawing.Graphics
                    lo_gr = Drawing.Graphics.FromImage(l_bmp)

                    lo_gr.Clear(Color.White)
                    lo_gr.DrawImage(p_imagen, New Rectangle(0, 0, l_height, l_width))
                    lo_gr.Dispose()
                    l_bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
                Else
                    l_bmp = New Bitmap(p_imagen, New Size(l_Size.Width, l_Size.Height))
                    Dim lo_gr As Drawing.Graphics
                    lo_gr = Drawing.Graphics.FromImage(l_bmp)

                    lo_gr.Clear(Color.White)
                    lo_gr.DrawImage(p_imagen, New Rectangle(0, 0, l_width, l_height))
                    lo_gr.Dispose()
                End If

            Else
                If l_rotado = True Then
                    ' Built with swapped size in the image's original landscape orientation, then
                    ' rotated 270°. A 2000x1000 jpg in a 600x800 container becomes an 800x400
                    ' bitmap, which is rotated to 400x800.
                    l_bmp = New Bitmap(p_imagen, New Size(l_Size.Height, l_Size.Width))
                    l_bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
                Else
                    ' Direct resize to the fitted portrait size.
                    l_bmp = New Bitmap(p_imagen, l_Size)
                End If
            End If

            Dim l_memoryStream As New IO.MemoryStream

            ' The output is always BMP, whatever the input format.
            l_bmp.Save(l_memoryStream, Imaging.ImageFormat.Bmp)
            l_bmp.Dispose()

            redimensionarImagen = l_memoryStream.ToArray

            Exit Function
        Catch ex As Exception

        End Try
    End Function
End Class
End Namespace
