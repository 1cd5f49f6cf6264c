Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports App.Text

Namespace DataLayer
Partial Public Class DL_General

    ''' <summary>
    ''' Refreshes the shared manufacturer and catalogue maps from the source table, then rewrites
    ''' the local Access history tables with those mappings. The source is MySQL when its decrypted
    ''' connection data opens a connection, and otherwise the shared Access connection. It returns
    ''' True only after every update and insert has run. Any failure before that is logged and
    ''' returns False.
    ''' </summary>
    Overloads Public Shared Function obtenerDescripcion_VigenteFabricanteCatalogo_mysql() As Boolean
        Dim sconex As String = "Conexión datos origen (My SQL) LANNERIX"
        Dim sconexde As String = "Conexión datos destino (Access) LANNERIX"

        Dim contador As Integer = 0
        Dim adaptador_de_datos As OleDbDataAdapter
        Dim da_lannerix_origen As MySqlDataAdapter
        Dim consulta_General As String
        ' Rows must be inactive or have a null activo flag, and must have both codes. The ordering
        ' by manufacturer and then catalogue decides which row wins when the loop below keeps only
        ' the first occurrence of a key.
        Const consulta_obtenerFabricantes_Catalogos As String = "select distinct mrdlibre_tolocal.ca_fabricante, mrdlibre_tolocal.ca_catalogo, mrdlibre_tolocal.Descripcion_catalogo_local, mrdlibre_tolocal.Esta_Descatalogado_local from mrdlibre_tolocal where (mrdlibre_tolocal.activo = false or mrdlibre_tolocal.activo is null) and ca_fabricante is not null and ca_catalogo is not null order by mrdlibre_tolocal.ca_fabricante, mrdlibre_tolocal.ca_catalogo;"
        Dim dst_Lannerix As DataSet
        Dim fabricantes_catalogos() As String
        Dim fabricanteCatalogo As String()
        Dim catalogos As String()
        Dim fabricante As String
        Dim catalogo As String
        Dim descripcion As String
        Dim descatalogado As String
        Dim existe_fabricantes_catalogos As Boolean = False
        Dim lineas() As String
        Dim comando As OleDbCommand
        Dim cn_dde_mysql As MySqlConnection

        fabricantes_catalogos = Nothing
        Dim separador_barrabaja As String = "_"
        Dim consultaDestino As String = "select tabla_mapeo.ca_fabricante, tabla_mapeo.ColumnaDatosFabrica, tabla_mapeo.RutaBBDDODBC, tabla_mapeo.RutaTablaConsultaODBC, tabla_mapeo.ColumnaFechaModificacion, tabla_mapeo.ColumnaFechaCreacion from tabla_mapeo where tabla_mapeo.RutaBBDDODBC is not null and tabla_mapeo.ColumnaFechaModificacion is not null and tabla_mapeo.ColumnaFechaCreacion is not null;"
        ' The three shared tables are recreated on every call, so nothing from an earlier run
        ' survives. An early return leaves them empty for other callers.
        SharedState.gg_fabricantes = New Hashtable()
        SharedState.gg_fabricantes_catalogos = New Hashtable()
        SharedState.gg_catalogos = New Hashtable()

        cn_dde_mysql = Nothing
        da_lannerix_origen = Nothing

        Dim usuario_gd As String = String.Empty
        Dim clave_encript As String = String.Empty
        Dim sr As StreamReader
        Dim servidor_gd As String = String.Empty
        Dim nombreBBDDMAPEOCOLUMNA As String = String.Empty
        Dim lineaContenido As String = String.Empty

        Try
            Try
                'Desencriptamos el fichero con la info de la conexión.
                SharedState.DesencriptaFichero(SharedState.gg_clave_desencripta, SharedState.gg_fichero_ftp_lannerix_enc, SharedState.gg_fichero_ftp_lannerix_des)

                ' Decryption errors may not surface as exceptions, so the existence of the output
                ' file is the real test that a readable connection file was produced.
                If Not File.Exists(SharedState.gg_fichero_ftp_lannerix_des) Then
                    Return False
                End If
            Catch ex As Exception
                escribirFicheroLog("DL_GENERAL.obtenerDescripcion_Fabricante_Catalogo.desencriptarConexion_Mysql" & ex.ToString)
                Return False
            End Try

            Try
                ' The decrypted file is deleted as soon as its text is in memory, before any
                ' parsing, so a later parse error does not leave it on disk.
                sr = New StreamReader(SharedState.gg_fichero_ftp_lannerix_des)
                lineaContenido = sr.ReadToEnd()
                sr.Close()

                'borramos el fichero con la info de la conexión desencriptado.
                File.Delete(SharedState.gg_fichero_ftp_lannerix_des)

                lineas = lineaContenido.Split(vbLf)

                For i As Integer = 0 To lineas.Length - 1

                    ' Each key is matched by prefix, and the value is whatever follows the first
                    ' separator. If the separator is missing, IndexOf gives -1 and Substring(0)
                    ' takes the whole line. A key that appears twice keeps the value of the later
                    ' line.
                    If lineas(i).StartsWith(DL_General.constantes_dl.db_constantes.donde_usuario) Then
                        usuario_gd = lineas(i).Substring(lineas(i).IndexOf(DL_General.gg_separador_igual) + 1)

                    ElseIf lineas(i).StartsWith(DL_General.constantes_dl.db_constantes.donde_password) Then
                        clave_encript = lineas(i).Substring(lineas(i).IndexOf(DL_General.gg_separador_igual) + 1)

                    ElseIf lineas(i).StartsWith(DL_General.constantes_dl.db_constantes.donde_servidor) Then
                        ' Server and database name are cut at different separators from the user
                        ' and password lines, so each key's line format must keep its own
                        ' separator.
                        servidor_gd = lineas(i).Substring(lineas(i).IndexOf(DL_General.gg_separador_puntos) + 1)

                    ElseIf lineas(i).StartsWith(DL_General.constantes_dl.db_constantes.registro_nombreBDD_DL) Then
                        nombreBBDDMAPEOCOLUMNA = lineas(i).Substring(lineas(i).IndexOf(DL_General.gg_separador_punto) + 1)

                    End If
                Next
            Catch ex As Exception
                escribirFicheroLog("DL_GENERAL.obtenerDescripcion_Fabricante_Catalogo.LeerFicheroConexionLanneRix_Mysql" & ex.ToString)
                ' This failure result is the constant converted to Boolean, not a literal False.
                Return CBool(DL_General.constantes_dl.db_constantes.falso_access)
            End Try
            Dim errores_conexion As Boolean = False

            Try
                ' Keys missing from the file leave empty strings in the connection string, and
                ' Open then fails into the fallback below.
                cn_dde_mysql = New MySqlConnection("User Id=" & usuario_gd & "; Host=" & servidor_gd & ";" & "Database=" & nombreBBDDMAPEOCOLUMNA & ";" & "password=" & clave_encript)
                cn_dde_mysql.Open()

            Catch ex As Exception
                escribirFicheroLog("DL_GENERAL.obtenerDescripcion_Fabricante_Catalogo.ConexionOrigen_Mysql" & ex.ToString)
                ' A failed MySQL open does not end the method. It only switches the source to the
                ' local Access connection.
                errores_conexion = True
            End Try

            Dim dic_est_descatalogado As System.Collections.Hashtable = New System.Collections.Hashtable
            Dim dic_est_descatalogado_general As System.Collections.Hashtable = New System.Collections.Hashtable
            Dim ds_origen As DataSet = New DataSet

            If errores_conexion = False Then
                da_lannerix_origen = New MySqlDataAdapter(consulta_obtenerFabricantes_Catalogos, cn_dde_mysql)
                Try
                    da_lannerix_origen.Fill(ds_origen, DL_General.constantes_dl.db_constantes.tabla_mrdlibre_tolocal_mysql)
                Catch ex As Exception
                    escribirFicheroLog("DL_GENERAL.obtenerDescripcion_Fabricante_Catalogo.Tabla_mrdlibre_tolocal_mysql. " & ex.ToString)
                    Return False
                End Try
            Else
                ' The same SQL text runs through OleDb against the shared Access connection, so
                ' the query has to stay valid in both dialects.
                adaptador_de_datos = New OleDbDataAdapter(consulta_obtenerFabricantes_Catalogos, SharedState.gg_cnLanneRix)
                Try
                    adaptador_de_datos.Fill(ds_origen, DL_General.constantes_dl.db_constantes.tabla_mrdlibre_tolocal)
                Catch ex As Exception
                    escribirFicheroLog("DL_GENERAL.obtenerDescripcion_Fabricante_Catalogo.Tabla_mrdlibre_tolocal_access. " & ex.ToString)
                    Return False
                End Try
            End If

            ' An empty source is logged together with the query text and reported as False, before
            ' any local table is touched.
            If ds_origen.Tables.Item(DL_General.constantes_dl.db_constantes.tabla_mrdlibre_tolocal_mysql).Rows.Count = 0 Then
                escribirFicheroLog("DL_GENERAL.obtenerDescripcion_Fabricante_Catalogo" & "No se han encontrado datos en la consulta:" & da_lannerix_origen.SelectCommand.CommandText & ".")
                Return False
            End If


            ' Each row's combined value splits into a manufacturer half and a catalogue half, and
            ' each half then splits on "_". For "A_B" and "C_D", A maps to C in gg_fabricantes and
            ' B maps to D inside A's catalogue table. A half without "_" has no index 1, and the
            ' resulting exception reaches the outer Catch.
            For Each FABRS_CATALS_row As DataRow In ds_origen.Tables(DL_General.constantes_dl.tabla_descripcion_fabricante_catalogo_lannerix).Rows
                fabricantes_catalogos = FABRS_CATALS_row(constantes_dl.descripcion_fabcata).Split(separador_guionbaja)

                If fabricantes_catalogos.Length = 2 Then
                    fabricanteCatalogo = fabricantes_catalogos(0).Split("_"c)
                    catalogos = fabricantes_catalogos(1).Split("_"c)
                    ' A fresh inner table is made for each row but is stored only when the
                    ' manufacturer is new. For a known manufacturer it is replaced by the stored
                    ' one.
                    SharedState.gg_catalogos = New Hashtable

                    dic_est_descatalogado = New System.Collections.Hashtable

                    ' Only the first row per manufacturer sets its mapped code. Later rows for the
                    ' same manufacturer do not change it.
                    If Not SharedState.gg_fabricantes.ContainsKey(fabricanteCatalogo(0).Trim.ToUpper) Then
                        SharedState.gg_fabricantes.Add(fabricanteCatalogo(0).Trim.ToUpper, catalogos(0).Trim.ToUpper)
                    End If

                    If Not SharedState.gg_fabricantes_catalogos.ContainsKey(fabricanteCatalogo(0).Trim.ToUpper) Then
                        SharedState.gg_catalogos.Add(fabricanteCatalogo(1).Trim.ToUpper, catalogos(1).Trim.ToUpper)
                        SharedState.gg_fabricantes_catalogos.Add(fabricanteCatalogo(0).Trim.ToUpper, SharedState.gg_catalogos)
                        ' The discontinued value is stored as read, so it may be DBNull. The later
                        ' CBool then handles that case.
                        dic_est_descatalogado.Add(fabricanteCatalogo(1).Trim.ToUpper, FABRS_CATALS_row(constantes_dl.Esta_Descatalogado_local))
                        dic_est_descatalogado_general.Add(fabricanteCatalogo(0).Trim.ToUpper, dic_est_descatalogado)
                    Else
                        SharedState.gg_catalogos = SharedState.gg_fabricantes_catalogos.Item(fabricanteCatalogo(0).Trim.ToUpper)
                        dic_est_descatalogado = dic_est_descatalogado_general.Item(fabricanteCatalogo(0).Trim.ToUpper)
                        ' A repeated catalogue under the same manufacturer is ignored, so the
                        ' first row's mapping and discontinued state are kept.
                        If Not SharedState.gg_catalogos.ContainsKey(fabricanteCatalogo(1).Trim.ToUpper) Then
                            SharedState.gg_catalogos.Add(fabricanteCatalogo(1).Trim.ToUpper, catalogos(1).Trim.ToUpper)
                            SharedState.gg_fabricantes_catalogos.Item(fabricanteCatalogo(0).Trim.ToUpper) = SharedState.gg_catalogos
                            dic_est_descatalogado.Add(fabricanteCatalogo(1).Trim.ToUpper, FABRS_CATALS_row(constantes_dl.Esta_Descatalogado_local))
                            dic_est_descatalogado_general.Item(fabricanteCatalogo(0).Trim.ToUpper) = dic_est_descatalogado
                        End If
                    End If
                End If
            Next

            ' The shared Access connection is opened here if needed and is not closed by this
            ' method.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                SharedState.gg_cnLanneRix.Open()
            End If

            comando = SharedState.gg_cnLanneRix.CreateCommand


            'ahora insertamos la info añadida al historico de la versión de BBDD 2.35

            If Not DL_UtilBBDD.comprobarColumnasBBDD(SharedState.gg_cnLanneRix, DL_General.constantes_dl.historico_tablas.tabs_catals, DL_General.constantes_dl.tabs_catals.fabricante) Then
                'cambiamos la estructura de la BBDD para poner valor por defecto y que no salga el valor null y para nuevas columnas.
                DL_ComprobarBBDD_pre.ApplyColumnUpgrades(SharedState.gg_cnLanneRix)
            End If

            ' The old history table gets its own column check. When its column is missing, the
            ' upgrade that also copies data is applied.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(SharedState.gg_cnLanneRix, DL_General.constantes_dl.historico_tablas.tabla_old_tabs_catals, DL_General.constantes_dl.old_tabs_catals.fabricante) Then
                'cambiamos la estructura de la BBDD para poner valor por defecto y que no salga el valor null y para nuevas columnas.
                DL_ComprobarBBDD_pre.ApplyColumnUpgradesWithCopy(SharedState.gg_cnLanneRix)
            End If

            Dim dst_antigua, dst_origen As DataSet
            dst_antigua = New DataSet

            ' Both the old history table and the current catalogue table are loaded into one
            ' DataSet under separate names. The loops below read them by those names.
            adaptador_de_datos = New OleDbDataAdapter(DL_General.constantes_dl.consultas.constantes.consulta_old_tabs_catals_access, SharedState.gg_cnLanneRix)
            adaptador_de_datos.Fill(dst_antigua, DL_General.constantes_dl.db_constantes.tabla_old_tabs_catals)
            adaptador_de_datos = New OleDbDataAdapter(DL_General.constantes_dl.consultas.constantes.consulta_tabs_catals_access, SharedState.gg_cnLanneRix)
            adaptador_de_datos.Fill(dst_antigua, DL_General.constantes_dl.db_constantes.tabla_tabs_catals)

            'Actualizamos los fabricantes del historico.
            For Each rowU_a As DataRow In dst_antigua.Tables(DL_General.constantes_dl.historico_fabcata).Rows
                ' A known manufacturer is rewritten to its mapped code, and an unknown one to its
                ' own upper-cased code. The WHERE value keeps the original case. Old code "abc "
                ' with mapping ABC to XYZ sets XYZ where the code is "abc".
                If SharedState.gg_fabricantes.ContainsKey(rowU_a(DL_General.constantes_dl.antigua_fabricante_fic).ToString.Trim.ToUpper) Then
                    comando.CommandText = DL_General.constantes_dl.consultas.constantes.update & DL_General.constantes_dl.db_constantes.tabla_tabs_catals_access & DL_General.constantes_dl.sentencia_SET_lannerix & DL_General.constantes_dl.ca_fabricante_lannerix_deactual & SharedState.gg_fabricantes.Item(rowU_a(DL_General.constantes_dl.antigua_fabricante_fic).ToString.Trim.ToUpper) & DL_General.sentencia_where_actualiza_col_activo & rowU_a(DL_General.constantes_dl.antigua_fabricante_fic).ToString.Trim & DL_General.constantes_dl.db_constantes.puntoycoma_lannerix
                    comando.ExecuteNonQuery()
                Else
                    comando.CommandText = DL_General.constantes_dl.consultas.constantes.update & DL_General.constantes_dl.db_constantes.tabla_tabs_catals_access & DL_General.constantes_dl.sentencia_SET_lannerix & DL_General.constantes_dl.ca_fabricante_lannerix_deactual & rowU_a(DL_General.constantes_dl.antigua_fabricante_fic).ToString.Trim.ToUpper & DL_General.sentencia_where_actualiza_col_activo & rowU_a(DL_General.constantes_dl.antigua_fabricante_fic).ToString.Trim & DL_General.constantes_dl.db_constantes.puntoycoma_lannerix
                    comando.ExecuteNonQuery()
                End If
            Next

            'Ahora se hace la actualizacion de la descatalogacion de los fabricantes catalogos
            For Each dt_row_FC_origen As DataRow In dst_antigua.Tables(DL_General.constantes_dl.db_constantes.tabla_tabs_catals).Rows

                ' Catalogue rows of mapped manufacturers are updated or inserted from the maps.
                ' Rows of other manufacturers are inserted again with their own discontinued
                ' value.
                If SharedState.gg_fabricantes_catalogos.ContainsKey(dt_row_FC_origen.Item(DL_General.constantes_dl.fabricante).ToString.Trim.ToUpper) Then

                    Dim MAP_dict_fabricante_catalogoORIGEN As System.Collections.Hashtable = New System.Collections.Hashtable
                    MAP_dict_fabricante_catalogoORIGEN = DirectCast(SharedState.gg_fabricantes_catalogos.Item(dt_row_FC_origen.Item(DL_General.constantes_dl.fabricante).ToString.Trim.ToUpper), System.Collections.Hashtable)

                    Dim MAP_dict_fabricante_estado_catalogoORIGEN As System.Collections.Hashtable = New System.Collections.Hashtable
                    ' Every key of gg_fabricantes_catalogos was added together with a status
                    ' table, so this lookup finds one for any manufacturer that passed the check
                    ' above.
                    MAP_dict_fabricante_estado_catalogoORIGEN = DirectCast(dic_est_descatalogado_general.Item(dt_row_FC_origen.Item(DL_General.constantes_dl.fabricante).ToString.Trim.ToUpper), System.Collections.Hashtable)

                    Dim Existe_catalogo_VIGENTE As Boolean = False

                    'si no es null la columna, cargamos el estado_del valor en el Dict de Existe_catalogo
                    If Not IsNothing(MAP_dict_fabricante_estado_catalogoORIGEN.Item(dt_row_FC_origen.Item(DL_General.constantes_dl.catalogo).ToString.ToUpper)) Then
                        Try
                            ' A stored DBNull makes CBool throw. The empty Catch then leaves the
                            ' flag False.
                            Existe_catalogo_VIGENTE = CBool(MAP_dict_fabricante_estado_catalogoORIGEN.Item(dt_row_FC_origen.Item(DL_General.constantes_dl.catalogo).ToString.ToUpper))
                        Catch ex As Exception
                        End Try
                    End If

                    'si el MAP_DICT_fabricantes ya tiene el catalogo
                    If MAP_dict_fabricante_catalogoORIGEN.ContainsKey(dt_row_FC_origen.Item(DL_General.constantes_dl.catalogo).ToString.ToUpper) Then
                        ' The Boolean is concatenated as its text, True or False. The row is
                        ' identified by its id, and the catalogue code comes from the source
                        ' mapping.
                        comando.CommandText = DL_General.constantes_dl.consultas.constantes.update & DL_General.constantes_dl.db_constantes.tabla_tabs_catals_access & DL_General.constantes_dl.sentencia_SET_lannerix & DL_General.constantes_dl.ca_catalogo_lannerix_deactual & MAP_dict_fabricante_catalogoORIGEN.Item(dt_row_FC_origen.Item(DL_General.constantes_dl.catalogo).ToString.ToUpper) & DL_General.constantes_dl.db_constantes.esta_descatalogado_lannerix_deactual & Existe_catalogo_VIGENTE & DL_General.sentencia_where_actualiza_col_activo & dt_row_FC_origen.Item(DL_General.constantes_dl.id)
                        comando.ExecuteNonQuery()

                    Else
                        ' A catalogue the source does not list for this manufacturer is inserted
                        ' with its own code and creation date, and the flag is taken from the
                        ' status lookup above.
                        comando.CommandText = DL_General.insert_valores_descripcion_catalogo_lannerix & dt_row_FC_origen.Item(DL_General.constantes_dl.catalogo).ToString.Trim.ToUpper & DL_General.constantes_dl.coma_lannerix & Existe_catalogo_VIGENTE & DL_General.constantes_dl.coma_lannerix & dt_row_FC_origen.Item(DL_General.constantes_dl.fecha_alta)
                        comando.ExecuteNonQuery()
                    End If
                Else
                    Dim desca As Boolean
                    desca = False

                    'con este if no machacamos con NULL, el valor actual de esta_descatalogado.
                    If Not IsNothing(dt_row_FC_origen.Item(DL_General.constantes_dl.Esta_Descatalogado_local)) Then
                        Try
                            ' DBNull is not Nothing, so it passes the IsNothing test. CBool then
                            ' throws inside the Try and desca stays False.
                            desca = CBool(dt_row_FC_origen.Item(DL_General.constantes_dl.Esta_Descatalogado_local))
                        Catch ex As Exception
                        End Try
                    End If

                    ' The insert is built as a plain concatenated string, so the text values go
                    ' into the SQL exactly as they are formatted.
                    comando.CommandText = DL_General.constantes_dl.consultas.constantes.inserta_valores_tabs_catals & dt_row_FC_origen.Item(DL_General.constantes_dl.fabricante).ToString.Trim.ToUpper & DL_General.constantes_dl.db_constantes.coma_lannerix & desca & DL_General.constantes_dl.db_constantes.coma_lannerix & dt_row_FC_origen.Item(DL_General.constantes_dl.fecha_alta)
                    comando.ExecuteNonQuery()
                End If

            Next

            ' The result is True only after every local statement has run without an exception.
            obtenerDescripcion_VigenteFabricanteCatalogo_mysql = True
        Catch ex As Exception
            ' The fixed message carries no exception detail. Statements that already ran are not
            ' rolled back by this method.
            escribirFicheroLog(DL_General.constanteserrores_dl.gD.gf_gl.mensajes.mensaje_error_DL_GENERAL_obtenerDescripcion_Fabricante_Catalogo)
            obtenerDescripcion_VigenteFabricanteCatalogo_mysql = False
        Finally
            ' Only the MySQL connection is disposed here. The shared Access connection stays open
            ' for other callers.
            If cn_dde_mysql IsNot Nothing Then
                cn_dde_mysql.Dispose()
            End If
        End Try
    End Function


End Class
End Namespace
