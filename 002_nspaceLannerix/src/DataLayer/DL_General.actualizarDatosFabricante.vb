' Two shared routines of DL_General live here. One copies a manufacturer's texts and link codes
' from the catalogue connection into the LanneRix connection. The other searches the computer's
' drives for a root that holds the catalogue, index and permission folders. The copy routine
' reuses the shared command gg_cm and adapter gg_ad and reassigns gg_cm at each step, so each
' query must be fully set up just before it runs. Its steps run in a fixed order: compare the two
' dates, load the catalogue rows, create any missing link rows, then insert or update
' Fabricante_ComTexto. Both routines log exceptions with escribirFicheroLog instead of passing
' them to the caller.
Option Strict Off

Imports System.Data.OleDb
Imports System
Imports AppGlobals

Namespace DataLayer
Partial Public Class DL_General

    ''' <summary>
    ''' Synchronises one manufacturer's texts and attachment links from the catalogue connection
    ''' into the LanneRix connection. It then inserts or updates that manufacturer's
    ''' Fabricante_ComTexto row, but only when the catalogue is newer.
    ''' </summary>
    Public Shared Sub actualizarDatosFabricante(ByVal p_catLannerix As String, ByVal p_codigo_fabricante As String)

        ' Holds the LanneRix Fecha_Act first, and is later reused for the Count(*) result that
        ' chooses between insert and update.
        Dim l_dt As Object = Nothing
        ' Holds the catalogue's Fecha_Insertado, which is compared with l_dt and is also written
        ' to the fecha_insertado column.
        Dim l_dt_cat As Object = Nothing
        ' ExecuteScalar returns the first column of the first row, so the descending sort yields
        ' the highest Comtextodatostecnicos_codigo. It is Nothing when the table is empty. This
        ' value is later cast to Byte() and decompressed for the imagen column.
        Dim l_maxcod_texto As Object = Nothing
        Dim l_hay_datos As Boolean = True
        Dim l_hay_datos_cat As Boolean = True
        ' Starts True, so a missing or blank date on either side forces the update instead of
        ' skipping it.
        Dim l_actualizar As Boolean = True
        ' These two codes start at 0, so the Integer razon_social and cod_pais parameters receive
        ' 0 when no link row was looked up.
        Dim l_cod_adjunto_datostecnicos As Object = 0
        Dim l_cod_texto_datostecnicos As Object = 0

        ' Text values start as empty strings, so a DBNull source value is written as "" rather
        ' than as a null.
        Dim l_texto_oficial As Object = ""
        Dim l_noticia_oficial As Object = ""
        Dim l_posibles_problemas_oficial As Object = ""
        Dim l_cant_datos_tecnicos_tex_oficial As Object = ""
        Dim l_cant_datos_tecnicos_id_aplicacion_oficial As Object = ""
        Dim l_ds_texto As Object = ""
        Dim l_noticia As Object = ""
        Dim l_posibles_problemas As Object = ""
        Dim l_aplicacion As Object = ""
        Dim l_comtextodatostecnicos As Object = ""

        Try

            Dim ds As New DataSet

            ' Returns Nothing when no Prog_Odb_Catalogos row matches the code, and DBNull when the
            ' row exists but Fecha_Act is null.
            gg_cm = gg_cnLanneRix.CreateCommand
            gg_cm.CommandText = "Select Fecha_Act From Prog_Odb_Catalogos Where Cod_Programa =?"
            gg_cm.Parameters.AddWithValue("Cod_Programa", p_codigo_fabricante)
            l_dt = gg_cm.ExecuteScalar

            gg_cm = gg_cnCatalogo.CreateCommand
            gg_cm.CommandText = "Select Fecha_Insertado From Fabricantes Where Rut =?"
            gg_cm.Parameters.AddWithValue("Rut", p_codigo_fabricante)
            l_dt_cat = gg_cm.ExecuteScalar
            ' A date counts as present only if it is not DBNull, not Nothing and not blank after
            ' trimming. DBNull is tested first because CStr on DBNull.Value throws.
            If l_dt Is DBNull.Value Then
                l_hay_datos = False
            ElseIf l_dt Is Nothing Then
                l_hay_datos = False
            ElseIf (CStr(l_dt)).Trim.Length = 0 Then
                l_hay_datos = False
            End If

            If l_dt_cat Is DBNull.Value Then
                l_hay_datos_cat = False
            ElseIf l_dt_cat Is Nothing Then
                l_hay_datos_cat = False
            ElseIf (CStr(l_dt_cat)).Trim.Length = 0 Then
                l_hay_datos_cat = False
            End If

            ' And and AndAlso share precedence and group left to right, so CDate runs only when
            ' both dates are present. Example: equal dates, or a LanneRix date later than the
            ' catalogue date, skip all writes. A missing date on either side keeps l_actualizar
            ' True.
            If l_hay_datos And l_hay_datos_cat AndAlso CDate(l_dt) >= CDate(l_dt_cat) Then
                l_actualizar = False
            End If

            If l_actualizar Then

                ' The query has no WHERE clause, so the whole catalogue table is loaded under the
                ' name Fabricante_ComTexto, and only row 0 is read below.
                gg_ad = New OleDbDataAdapter("Select Comtexto_Codigo, TextoDatosTecnicos_texto,DatosTecnicos_Noticia,DatosTecnicos_NumCodigoTexto,DatosTecnicos_PosiblesProblemas,DatosTecnicos_Codigo From Catalogo_Odbol_ComTexto", gg_cnCatalogo)
                gg_ad.Fill(ds, Fabricante_ComTexto)

                gg_cm = gg_cnCatalogo.CreateCommand
                gg_cm.CommandText = "Select Comtextodatostecnicos_codigo From ComTextoDatosTecnicos order by Comtextodatostecnicos_codigo desc"
                l_maxcod_texto = gg_cm.ExecuteScalar
                ' An empty catalogue table ends the sub with nothing written, so the LanneRix date
                ' stays as it was.
                If ds.Tables(Fabricante_ComTexto).Rows.Count = 0 Then
                    Exit Sub
                End If

                ' This command is bound to LanneRix. It is the one reused for the count below
                ' unless a branch that follows replaces gg_cm.
                gg_cm = New OleDbCommand
                gg_cm.Connection = gg_cnLanneRix

                ' Each value is copied only when it is not DBNull; otherwise the empty-string
                ' default set above remains.
                If Not ds.Tables(Fabricante_ComTexto).Rows(0).Item(cm_TextosDatosTecnicos.Texto) Is DBNull.Value Then
                    l_texto_oficial = ds.Tables(Fabricante_ComTexto).Rows(0).Item(cm_TextosDatosTecnicos.Texto)
                End If
                If Not ds.Tables(Fabricante_ComTexto).Rows(0).Item(cm_TextosDatosTecnicos.Noticia) Is DBNull.Value Then
                    l_noticia_oficial = ds.Tables(Fabricante_ComTexto).Rows(0).Item(cm_TextosDatosTecnicos.Noticia)
                End If
                If Not ds.Tables(Fabricante_ComTexto).Rows(0).Item(cm_TextosDatosTecnicos.PosibiesProblemas) Is DBNull.Value Then
                    l_posibles_problemas_oficial = ds.Tables(Fabricante_ComTexto).Rows(0).Item(cm_TextosDatosTecnicos.PosibiesProblemas)
                End If
                ' Reading Rows(0) requires each named table to exist in ds with at least one row.
                ' If it does not, an exception ends the sub and is logged by the outer Catch.
                If Not ds.Tables(Fabricante_Dato).Rows(0).Item(cm_PerDat.NumCodigoTexto) Is DBNull.Value Then
                    l_cant_datos_tecnicos_tex_oficial = ds.Tables(Fabricante_Dato).Rows(0).Item(cm_TextosDatosTecnicos.NumCodigoTexto)
                End If
                If Not ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_Verhiculos.Verhiculo) Is DBNull.Value Then
                    l_cant_datos_tecnicos_id_aplicacion_oficial = ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_TextosDatosTecnicos.Codigo)
                End If
                If Not ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_TextosDatosTecnicos.Texto) Is DBNull.Value Then
                    l_ds_texto = ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_TextosDatosTecnicos.Texto)
                End If
                If Not ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_TextosDatosTecnicos.Noticia) Is DBNull.Value Then
                    l_noticia = ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_TextosDatosTecnicos.Noticia)
                End If
                If Not ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_TextosDatosTecnicos.PosibiesProblemas) Is DBNull.Value Then
                    l_posibles_problemas = ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_TextosDatosTecnicos.PosibiesProblemas)
                End If
                If Not ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_DatosTecnicos.DatosTecnicos_Id_Aplicacion) Is DBNull.Value Then
                    ' A blank Comtexto code skips the lookup and both inserts, so both link codes
                    ' keep their default of 0.
                    l_comtextodatostecnicos = ds.Tables(Fabricante_ComTexto).Rows(0).Item(cm_DatosTecnicos.Comtexto_Codigo)
                    If (CStr(l_comtextodatostecnicos)).Trim.Length > 0 Then
                        gg_cm = gg_cnLanneRix.CreateCommand
                        ' gc_Idioma is concatenated into the SQL text, while the Comtexto code is
                        ' passed as the positional parameter. Max returns DBNull when no row
                        ' matches.
                        gg_cm.CommandText = "Select Max(Codigo) from comtextodatostecnicos where Comtexto_codigo=? and Idioma=" & gc_Idioma
                        gg_cm.Parameters.AddWithValue("Comtexto_codigo", l_comtextodatostecnicos)
                        l_cod_texto_datostecnicos = gg_cm.ExecuteScalar
                        ' When no text row exists for this code and language, a new code is taken
                        ' from getMaxID and inserted. That new code then feeds the application
                        ' link below.
                        If l_cod_texto_datostecnicos Is Nothing OrElse l_cod_texto_datostecnicos Is DBNull.Value Then
                            l_cod_texto_datostecnicos = getMaxID("comtextodatostecnicos", "codigo", gg_cnLanneRix)
                            gg_cm = gg_cnLanneRix.CreateCommand
                            gg_cm.CommandText = "Insert into ComTextoDatosTecnicos (codigo,idioma,comtexto_codigo) values(?," & gc_Idioma & ",?) "
                            gg_cm.Parameters.AddWithValue("codigo", l_cod_texto_datostecnicos)
                            gg_cm.Parameters.AddWithValue("comtexto_codigo", l_comtextodatostecnicos)
                            gg_cm.ExecuteNonQuery()
                            'Si existe el adjunto
                            If Not ds.Tables(Fabricante_DatosTecnicosAdjunto).Rows(0).Item(cm_VerAdjunto.Texto) Is DBNull.Value Then
                                l_aplicacion = ds.Tables(Fabricante_ComTexto).Rows(0).Item(cm_TextosDatosTecnicos.Codigo_Pais)
                                If (CStr(l_aplicacion)).Trim.Length > 0 Then
                                    gg_cm = gg_cnLanneRix.CreateCommand
                                    gg_cm.CommandText = "Select Comtexto_codigo From ComAplicacionDatosTecnicos where Id_Aplicacion=?"
                                    gg_cm.Parameters.AddWithValue("Id_Aplicacion", l_aplicacion)
                                    l_cod_adjunto_datostecnicos = gg_cm.ExecuteScalar
                                    ' This tests only for Nothing, which ExecuteScalar returns
                                    ' when no row matches. An existing row with a null
                                    ' Comtexto_codigo returns DBNull, so no insert is made.
                                    If l_cod_adjunto_datostecnicos Is Nothing Then
                                        l_cod_adjunto_datostecnicos = getMaxID("ComAplicacionDatosTecnicos", "Comtexto_codigo", gg_cnLanneRix)
                                        gg_cm = gg_cnLanneRix.CreateCommand
                                        ' The new link row stores l_cod_texto_datostecnicos in
                                        ' Comtextodatostecnicos_Codigo, which ties the application
                                        ' to the text row found or created above.
                                        gg_cm.CommandText = "Insert into ComAplicacionDatosTecnicos (comtexto_codigo,id_aplicacion,Comtextodatostecnicos_Codigo) values(?,?,?)"
                                        gg_cm.Parameters.AddWithValue("comtexto_codigo", l_cod_adjunto_datostecnicos)
                                        gg_cm.Parameters.AddWithValue("id_aplicacion", l_aplicacion)
                                        gg_cm.Parameters.AddWithValue("Comtextodatostecnicos_Codigo", l_cod_texto_datostecnicos)
                                        gg_cm.ExecuteNonQuery()
                                    End If
                                End If
                            End If
                        Else
                            ' This branch is taken when a text row already exists. The application
                            ' link is still created if it is missing, using the existing text
                            ' code.
                            If Not ds.Tables(Fabricante_ComTexto).Rows(0).Item(cm_TextosDatosTecnicos.Codigo_Pais) Is DBNull.Value Then
                                l_aplicacion = ds.Tables(Fabricante_Vehiculos).Rows(0).Item(cm_VerAdjunto.idAplicacion)
                                If (CStr(l_aplicacion)).Trim.Length > 0 Then
                                    gg_cm = gg_cnLanneRix.CreateCommand
                                    gg_cm.CommandText = "Select Comtexto_codigo From ComAplicacionDatosTecnicos where Id_Aplicacion=? "
                                    gg_cm.Parameters.AddWithValue("Id_Aplicacion", l_aplicacion)
                                    l_cod_adjunto_datostecnicos = gg_cm.ExecuteScalar
                                    If l_cod_adjunto_datostecnicos Is Nothing Then
                                        l_cod_adjunto_datostecnicos = getMaxID("ComAplicacionDatosTecnicos", "Comtexto_codigo", gg_cnLanneRix)
                                        gg_cm = gg_cnLanneRix.CreateCommand
                                        gg_cm.CommandText = "Insert into ComAplicacionDatosTecnicos (comtexto_codigo,id_aplicacion,Comtextodatostecnicos_Codigo) values(?,?,?)"
                                        gg_cm.Parameters.AddWithValue("comtexto_codigo", l_cod_adjunto_datostecnicos)
                                        gg_cm.Parameters.AddWithValue("id_aplicacion", l_aplicacion)
                                        gg_cm.Parameters.AddWithValue("Comtextodatostecnicos_Codigo", l_cod_texto_datostecnicos)
                                        gg_cm.ExecuteNonQuery()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' Whatever command is current here, it is bound to gg_cnLanneRix. Clearing its
                ' parameters leaves only the Fabricante value for this count.
                gg_cm.Parameters.Clear()
                ' Only the value matters for the count: OleDb fills "?" placeholders by position,
                ' so the parameter name "Fabricante" has no effect.
                gg_cm.CommandText = "Select Count(*) From Fabricante_ComTexto Where rut=?"
                gg_cm.Parameters.AddWithValue("Fabricante", p_codigo_fabricante)
                l_dt = gg_cm.ExecuteScalar


                ' With Option Strict Off, the Object count is compared numerically. Zero means no
                ' row exists for this rut, so one is inserted; any other count leads to an update.
                If l_dt = 0 Then
                    gg_cm = gg_cnLanneRix.CreateCommand

                    ' The parameters are positional. Twelve are added here and one more below,
                    ' matching the thirteen columns of the INSERT in the same order, starting with
                    ' rut.
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Rut, OleDbType.LongVarChar)).Value = p_codigo_fabricante
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Nombre_Carp, OleDbType.LongVarChar)).Value = l_texto_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Carpeta_Catalogo, OleDbType.LongVarChar)).Value = l_noticia_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Carpeta_Indice, OleDbType.LongVarChar)).Value = l_posibles_problemas_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Carpeta_Permisos, OleDbType.LongVarChar)).Value = l_cant_datos_tecnicos_tex_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.URL_Web, OleDbType.LongVarChar)).Value = l_cant_datos_tecnicos_id_aplicacion_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Anyo_Operativo, OleDbType.LongVarChar)).Value = l_ds_texto
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Mes_Operativo, OleDbType.LongVarChar)).Value = l_noticia
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.BmpLogo, OleDbType.LongVarChar)).Value = l_posibles_problemas
                    ' razon_social receives the application link code and cod_pais receives the
                    ' text code, both typed as Integer.
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.RazonSocial, OleDbType.Integer)).Value = l_cod_adjunto_datostecnicos
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.CodigoPais, OleDbType.Integer)).Value = l_cod_texto_datostecnicos
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Fecha_Instertado, OleDbType.LongVarChar)).Value = l_dt_cat

                    ' The thirteenth value, for imagen, is DBNull when no code row was found.
                    ' Otherwise it is the decompressed bytes, with the parameter size set to their
                    ' length. The CType requires the scalar to be a byte array.
                    If l_maxcod_texto Is Nothing Then
                        gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Direccion, OleDbType.LongVarBinary, 0)).Value = DBNull.Value
                    Else
                        Dim Unzip() As Byte = descomprimir(CType(l_maxcod_texto, Byte()))
                        gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Telefono, OleDbType.LongVarBinary, Unzip.Length)).Value = Unzip
                    End If
                    ' CommandText can be set after the parameters, because only the state at
                    ' ExecuteNonQuery matters.
                    gg_cm.CommandText = "Insert into Fabricante_ComTexto (rut,nombre_carp,carpeta_catalogo,carpeta_indice,carpeta_permisos,url_web,anyo_operativo,mes_operativo,bmplogo,razon_social,cod_pais,fecha_insertado,imagen) values(?,?,?,?,?,?,?,?,?,?,?,?,?)"
                Else
                    ' The update uses the same values without rut first: eleven text and code
                    ' values, then imagen, then rut last to fill the WHERE placeholder, for
                    ' thirteen placeholders in all.
                    gg_cm = gg_cnLanneRix.CreateCommand
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Nombre_Carp, OleDbType.LongVarChar)).Value = l_texto_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Carpeta_Catalogo, OleDbType.LongVarChar)).Value = l_noticia_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Carpeta_Indice, OleDbType.LongVarChar)).Value = l_posibles_problemas_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Carpeta_Permisos, OleDbType.LongVarChar)).Value = l_cant_datos_tecnicos_tex_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.URL_Web, OleDbType.LongVarChar)).Value = l_cant_datos_tecnicos_id_aplicacion_oficial
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Anyo_Operativo, OleDbType.LongVarChar)).Value = l_ds_texto
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Mes_Operativo, OleDbType.LongVarChar)).Value = l_noticia
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.BmpLogo, OleDbType.LongVarChar)).Value = l_posibles_problemas
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.RazonSocial, OleDbType.Integer)).Value = l_cod_adjunto_datostecnicos
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.CodigoPais, OleDbType.Integer)).Value = l_cod_texto_datostecnicos
                    gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Fecha_Instertado, OleDbType.LongVarChar)).Value = l_dt_cat


                    If l_maxcod_texto Is Nothing Then
                        gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Telefono, OleDbType.LongVarBinary, 0)).Value = DBNull.Value
                    Else
                        Dim Unzip() As Byte = descomprimir(CType(l_maxcod_texto, Byte()))
                        gg_cm.Parameters.Add(New OleDbParameter(cm_Fabricantes.Direccion, OleDbType.LongVarBinary, Unzip.Length)).Value = Unzip
                    End If
                    ' rut must be added last, because it matches the final "?" in the WHERE
                    ' clause.
                    gg_cm.Parameters.AddWithValue("rut", p_codigo_fabricante)
                    gg_cm.CommandText = "Update Fabricante_ComTexto set nombre_carp=?,carpeta_catalogo=?,carpeta_indice=?,carpeta_permisos=?,url_web=?,anyo_operativo=?,mes_operativo=?,bmplogo=?,razon_social=?,cod_pais=?,fecha_insertado=?, imagen=? where rut=? "
                End If
                ' Runs whichever INSERT or UPDATE was built above.
                gg_cm.ExecuteNonQuery()
            End If
        Catch ex As Exception
            ' Exceptions are logged and swallowed, so the caller cannot tell a failed run. No
            ' transaction is used, so inserts made before a failure stay in place.
            escribirFicheroLog("Sub: " + ex.TargetSite.Name + ", Exception: " + ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the root of the first drive, other than C:\, that holds all three CD folders, such
    ''' as "D:\". It returns "" when no drive qualifies or when an error occurs.
    ''' </summary>
    Public Shared Function actualizarPor() As [String]

        Try
            Dim listaUnidades() As String
            Dim unidad As String
            Dim lista As String()
            Dim carpeta As String
            Dim err As Exception

            ' The Finally block pairs this entry log with "FIN actualizarPor" on every return
            ' path.
            escribirFicheroLog("actualizarPor")

            'Obtiene las unidades logicas del ordenador
            listaUnidades = System.IO.Directory.GetLogicalDrives()

            For Each unidad In listaUnidades
                Try

                    ' C:\ is skipped by an exact string comparison with the root string returned
                    ' by GetLogicalDrives.
                    If unidad <> "C:\" Then

                        'Obtiene las carpetas contenidas en el raiz de una unidad
                        lista = System.IO.Directory.GetDirectories(unidad)

                        ' The test below does not use carpeta, so the first pass decides the
                        ' result. A drive whose root has no subfolders is never tested.
                        For Each carpeta In lista

                            'Comprobamos si están las carpetas

                            If System.IO.Directory.Exists(unidad + gg_carpetaCatalogosCD) And
                               System.IO.Directory.Exists(unidad + gg_carpetaIndicesCD) And
                               System.IO.Directory.Exists(unidad + gg_carpetaPermisosCD) Then

                                ' The folder paths are built as root plus folder name, so the
                                ' returned root already ends in a backslash.
                                Return unidad
                            End If
                        Next

                    End If
                Catch ex As Exception
                    ' An error on one drive, such as a drive with no media, is caught here so the
                    ' search moves on to the next drive.
                    err = ex
                End Try

            Next

            ' Reached only after every drive was skipped, failed or lacked the folders.
            Return ""

        Catch ex As Exception
            escribirFicheroLog("actualizarPor" + ex.ToString)
            ' An error outside the per-drive loop is logged and also yields "".
            Return ""
        Finally
            ' Runs after either Return, so the end marker is always logged.
            escribirFicheroLog("FIN actualizarPor")
        End Try

    End Function

End Class
End Namespace
