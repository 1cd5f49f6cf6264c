Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports AppGlobals.SharedState

Namespace DataLayer
Partial Public Class DL_General

    ''' <summary>
    ''' Montará  las tablas de fabricantes y catalogos con sus descripciones. El resultado de la ejecución de este
    ''' método serán dos tablas: catalogos y fabricantes
    ''' </summary>

    Public Shared Function obtenerDescripcionFabricanteCatalogo() As Boolean

        ' Ficheros
        Dim strContenido As String = ResourceStrings.LookupTables.GetString(741581125)

        'dataset para sacar los datos
        Dim ds As DataSet

        'Adaptadores para llenar los dataset
        Dim adapter As OleDbDataAdapter

        'Command para hacer las consultas
        Dim cmd As OleDbCommand

        Dim directorioFTP As String = AppGlobals.SymbolTable.GetString(741581149)

        'Indice
        Dim i As Integer = 0

        Dim results() As String = Nothing

        'Respuesta de los métodos
        Dim Success As Boolean
        Dim salirTmCo As Boolean = False

        'datos obtenidos del FTP
        Dim datosFTP As String = ResourceStrings.DelimiterTable.GetString(741581131)
        Dim rutaFTP As String = AppGlobals.LookupTables2.GetString(741581151)

        gg_fabricantes = New Hashtable
        gg_fabricantes_catalogos = New Hashtable
        gg_catalogos = New Hashtable

        Try
            'desencriptamos el fichero que esta en el ftp
            AppGlobals.SharedState.DesencriptaFichero(gg_clave_desencripta, gg_fichero_ftp_catalogos, gg_fichero_ftp_catalogos_des)

            'obtenemos los datos del fichero desencriptado

            If File.Exists(gg_fichero_ftp_catalogos_des) Then
                Dim Lector As New StreamReader(gg_fichero_ftp_catalogos_des)
                datosFTP = Lector.ReadToEnd
                Lector.Close()
                File.Delete(gg_fichero_ftp_catalogos_des)
            Else
                escribirFicheroLog(AppGlobals.LookupTables2.GetString(741580934))
                Success = False
                Return (Success)
            End If

            'nos conectamos al ftp
            If Not conexionFTP(datosFTP, rutaFTP) Then
                Success = False
                Return (Success)
            End If

            'nos situamos en el directorio del ftp
            AppGlobals.SharedState.SetCurrentDirectory(rutaFTP)
            directorioFTP = Marshal.PtrToStringAnsi(AppGlobals.SharedState.GetCurrentDirectory())

            Dim cad_al As String

            'salirTmCo =False solo saldra cuando se haya copiado algun fichero o bien cuando se haya 
            'superado los intentos de copiado del fichero
            Do
                'recuperamos el string de ruta en TEMP
                cad_al = IO.Path.Combine(gg_rutaTmpLanneRix, gg_fichero_descripcion)
                salirTmCo = AppGlobals.SharedState.GetFile(directorioFTP, gg_fichero_descripcion, cad_al)
                If Not salirTmCo Then
                    'borrar el fichero que pudiera quedar, no ha copiado bien
                    File.Delete(IO.Path.Combine(gg_rutaTmpLanneRix, gg_fichero_descripcion))
                    escribirFicheroLog(AppGlobals.LookupTables2.GetString(741580935) & CType(i + 1, String))
                End If
                i = i + 1
            Loop Until i = 3 Or salirTmCo

            If Not salirTmCo Then
                escribirFicheroLog(AppGlobals.Lexicon.GetString(741581041) & directorioFTP & AppGlobals.LookupTables2.GetString(741580933) & gg_fichero_descripcion & AppGlobals.SymbolTable.GetString(741580943))
                Success = False
                Return (Success)
            Else
                'nos desconectamos del ftp
                AppGlobals.SharedState.DesconectarFtp()
                'comprobamos que existe el fichero
                'de otro modo saldra un error de fichero no encontrado en el Streamreader
                If Not File.Exists(IO.Path.Combine(gg_rutaTmpLanneRix, gg_fichero_descripcion)) Then
                    escribirFicheroLog(ResourceStrings.LookupTables.GetString(741580936) & gg_rutaTmpLanneRix & gg_fichero_descripcion & AppGlobals.LookupTables.GetString(741580937))
                    Success = False
                    Return (Success)
                Else
                    Dim Lector As New StreamReader(IO.Path.Combine(gg_rutaTmpLanneRix, gg_fichero_descripcion))
                    strContenido = Lector.ReadToEnd
                    Lector.Close()

                    'Borramos el fichero temporal
                    If File.Exists(IO.Path.Combine(gg_rutaTmpLanneRix, gg_fichero_descripcion)) Then
                        File.Delete(IO.Path.Combine(gg_rutaTmpLanneRix, gg_fichero_descripcion))
                    End If
                End If
            End If

            'Tratamos el String para obtener los datos de los catálogos
            If strContenido.Trim.Length > 0 Then
                results = strContenido.Split("?"c)

                gg_fabricantes = New Hashtable
                gg_catalogos = New Hashtable
                gg_fabricantes_catalogos = New Hashtable

                For Each texto_fila As String In results
                    Dim arrFilas() As String = texto_fila.Split("|"c)
                    If arrFilas.Length = 2 Then
                        Dim arrFabri() As String = arrFilas(0).Split("_"c)
                        Dim arrCatalogos() As String = arrFilas(1).Split("_"c)

                        gg_catalogos = New Hashtable

                        If Not gg_fabricantes.ContainsKey(arrFabri(0).Trim.ToUpper) Then
                            gg_fabricantes.Add(arrFabri(0).Trim.ToUpper, arrCatalogos(0).Trim.ToUpper)
                        End If

                        'Añadirmos los catálogos
                        'Controlar que no se nos meta un catalogo para el
                        'mismo fabricante

                        If Not gg_fabricantes_catalogos.ContainsKey(arrFabri(0).Trim.ToUpper) Then
                            gg_catalogos.Add(arrFabri(1).Trim.ToUpper, arrCatalogos(1).Trim.ToUpper)
                            gg_fabricantes_catalogos.Add(arrFabri(0).Trim.ToUpper, gg_catalogos)
                        Else
                            gg_catalogos = gg_fabricantes_catalogos.Item(arrFabri(0).Trim.ToUpper)
                            If Not gg_catalogos.ContainsKey(arrFabri(1).Trim.ToUpper) Then
                                gg_catalogos.Add(arrFabri(1).Trim.ToUpper, arrCatalogos(1).Trim.ToUpper)
                                gg_fabricantes_catalogos.Item(arrFabri(0)) = gg_catalogos
                            End If
                        End If
                    End If
                Next
            Else
                escribirFicheroLog(ResourceStrings.Delimiters.GetString(741580939) & IO.Path.Combine(gg_rutaTmpLanneRix, gg_fichero_descripcion) & ResourceStrings.Delimiters.GetString(741580936))
                Success = False
                Return (Success)
            End If

            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If

            'Asignamos la conexión
            cmd = gg_cnLanneRix.CreateCommand

            ' comprobar estar columnas si no estan creadas lanzamos el sql a crear la columna
            If Not DL_UtilBBDD.comprobarColumnasBBDD(gg_cnLanneRix, AppGlobals.Lexicon.GetString(741580942), AppGlobals.LookupTables2.GetString(741580930)) Then
                DL_ComprobarBBDD_pre.ApplyColumnUpgrades(gg_cnLanneRix)
            End If

            ' comprobar estar columnas si no estan creadas lanzamos el sql a crear la columna
            If Not DL_UtilBBDD.comprobarColumnasBBDD(gg_cnLanneRix, AppGlobals.LookupTables.GetString(741580932), ResourceStrings.LookupTables.GetString(741581051)) Then
                DL_ComprobarBBDD_pre.ApplyColumnUpgradesWithCopy(gg_cnLanneRix)
            End If


            ' Creamos el objeto DataSet
            ds = New DataSet

            'creamos una tabla
            adapter = New OleDbDataAdapter(AppGlobals.LookupTables3.GetString(741580930), gg_cnLanneRix)
            adapter.Fill(ds, AppGlobals.LookupTables2.GetString(741580928))

            ' LLenamos el dataSet
            adapter = New OleDbDataAdapter(AppGlobals.LookupTables3.GetString(741580928), gg_cnLanneRix)
            'Asignamos el resultado de la select al DataSet.
            adapter.Fill(ds, AppGlobals.LookupTables2.GetString(741580807))

            For Each row As DataRow In ds.Tables(AppGlobals.SymbolTable.GetString(741580914)).Rows
                If gg_fabricantes.ContainsKey(row.Item(AppGlobals.TextTables.GetString(741580846)).ToString.Trim.ToUpper) Then
                    cmd.CommandText = AppGlobals.Tables.GetString(741580973) & gg_fabricantes(row.Item(AppGlobals.LookupTables3.GetString(741580818)).ToString.Trim.ToUpper) & AppGlobals.TextTables.GetString(741580943) & row.Item(AppGlobals.SymbolTable.GetString(741580844)).ToString.Trim & ResourceStrings.Delimiters.GetString(741581155)
                    cmd.ExecuteNonQuery()
                Else
                    cmd.CommandText = ResourceStrings.DelimiterTable.GetString(741580928) & row.Item(AppGlobals.Lexicon.GetString(741580843)).ToString.Trim.ToUpper & ResourceStrings.DelimiterTable.GetString(741580958) & row.Item(AppGlobals.Lexicon.GetString(741580843)).ToString.Trim & AppGlobals.Tables.GetString(741581064)
                    cmd.ExecuteNonQuery()
                End If
            Next


            Dim rowcopy As Hashtable

            For Each row As DataRow In ds.Tables(AppGlobals.LookupTables.GetString(741580932)).Rows

                If gg_fabricantes_catalogos.ContainsKey(row.Item(AppGlobals.Lexicon.GetString(741580843)).ToString.Trim.ToUpper) Then
                    rowcopy = New Hashtable
                    rowcopy = gg_fabricantes_catalogos(row.Item(ResourceStrings.DelimiterTable.GetString(741580843)).ToString.Trim.ToUpper)
                    If rowcopy.ContainsKey(row.Item(AppGlobals.Lexicon.GetString(741580934)).ToString.ToUpper) Then
                        cmd.CommandText = ResourceStrings.Delimiters.GetString(741580958) & rowcopy(row.Item(ResourceStrings.LookupTables.GetString(741580959)).ToString.ToUpper) & ResourceStrings.LookupTables.GetString(741580956) & row.Item(ResourceStrings.DelimiterTable.GetString(741581154))

                        cmd.ExecuteNonQuery()
                    Else
                        cmd.CommandText = ResourceStrings.LookupTables.GetString(741580957) & row.Item(AppGlobals.Tables.GetString(741580854)).ToString.Trim.ToUpper & AppGlobals.Tables.GetString(741580967) & row.Item(AppGlobals.LookupTables3.GetString(741581085))
                        cmd.ExecuteNonQuery()
                    End If

                Else
                    cmd.CommandText = AppGlobals.TextTables.GetString(741580956) & row.Item(ResourceStrings.Delimiters.GetString(741580834)).ToString.Trim.ToUpper & ResourceStrings.Delimiters.GetString(741580955) & row.Item(AppGlobals.Lexicon.GetString(741581087))
                    cmd.ExecuteNonQuery()
                End If


            Next

            Success = True
        Catch ex As Exception
            escribirFicheroLog(AppGlobals.TextTables.GetString(741580957))
            Success = False
        End Try

        Return (Success)

    End Function

End Class
End Namespace
