' Shared helpers that read catalogue databases and the main connection. They check whether the
' manufacturers on the detail lines have VAT-inclusive tariffs, read per-catalogue flags,
' translate descriptions, load group entities, resolve selection codes and parse decimal amounts,
' and the file also declares shared enums and structures. Four methods find a catalogue file in
' gg_rutaCatalogosLanneRix by a lowercased name pattern, pass the chosen name to Conexion and
' store the result in the shared gg_cnCatalogo, so each call replaces the connection the previous
' call left there. No code here closes a connection it opens. Most methods turn exceptions into a
' fallback value instead of throwing.
Imports System.Data.OleDb
Imports System.IO
Imports Lannerix.CL
Imports App.Text
Namespace DataLayer
Partial Public Class DL_General

#Region "TDB_Fabricante_Codigo_IVA_Incluido"

    'Comprueba si el fabricante de las lineas de detalle tiene tarifas con IVA incluido.
    Public Shared Function fabricante_con_tarifa_iva_incluido() As Boolean
        ' Walks the pre_prefacturas rows of gg_dsLineasDetalle and stops at the first query that
        ' yields a true tarifa_iva_incluido. Because resultado is only assigned values that are
        ' not true, reaching the end of the loop always returns False.
        Try
            Dim resultado As Boolean = False

            ' Uses the shared main connection and opens it if it is closed; it is left open
            ' afterwards.
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            Dim cm As OleDbCommand = gg_cnLanneRix.CreateCommand
            ' Holds the uppercased manufacturer names already seen, so the two manufacturer-level
            ' lookups run only for the first row of each manufacturer, ignoring case: "abc" and
            ' "ABC" count once.
            Dim lista_fab As New ArrayList

            Dim campos As String() = Nothing
            For Each dr As DataRow In gg_dsLineasDetalle.Tables("pre_prefacturas").Rows
                If Not lista_fab.Contains(dr("fabricante").ToString.ToUpper) Then
                    lista_fab.Add(dr("fabricante").ToString.ToUpper)
                    ' The tariff code must split on "_" into exactly two parts. The first part is
                    ' matched against the tariff's id_fab and the second against the
                    ' manufacturer's id_fab. "A_B" gives A and B, while "A" or "A_B_C" skip the
                    ' row entirely.
                    campos = CType(dr("tarifa"), String).Split(New Char() {"_"c})
                    If campos.Length <> 2 Then
                        Continue For
                    End If

                    ' The first lookup searches the temporary tariff table by tariff code alone.
                    cm.CommandText = "Select tarifa_iva_incluido FROM temp_tarifa WHERE ID_FAB=?;"
                    cm.Parameters.Clear()
                    ' OleDb binds ? placeholders by position, not by parameter name, so the order
                    ' of the AddWithValue calls is what counts.
                    cm.Parameters.AddWithValue("@id_fab", campos(0))
                    Dim resultadoIVA As Object = cm.ExecuteScalar
                    If Not resultadoIVA Is Nothing AndAlso resultadoIVA IsNot DBNull.Value AndAlso CStr(resultadoIVA).Trim.Length > 0 Then
                        ' The text "-1" becomes "True" and is then converted to Boolean. A stored
                        ' -1 therefore returns True at once, while "0" converts to False and the
                        ' search continues.
                        resultado = CStr(resultadoIVA).Replace("-1", "True")

                        If resultado = True Then Return True
                    End If


                    ' The second lookup falls back to the permanent tarifas joined to fabricantes
                    ' through fabricante_real, and both code parts must match.
                    cm.CommandText = "select tarifa_iva_incluido from tarifas t, fabricantes f where t.fabricante_real=f.id and t.id_fab=? and f.id_fab=?;"
                    cm.Parameters.Clear()
                    cm.Parameters.AddWithValue("@t_id_fab", campos(0))
                    ' This value is added second so it binds to the second placeholder, f.id_fab.
                    cm.Parameters.AddWithValue("@f_id_fab", campos(1))
                    Dim resultadoNormal As Object = cm.ExecuteScalar
                    If Not resultadoNormal Is Nothing AndAlso resultadoNormal IsNot DBNull.Value AndAlso CStr(resultadoNormal).Trim.Length > 0 Then
                        resultado = CStr(resultadoNormal).Replace("-1", "True")

                        If resultado = True Then Return True
                    End If

                End If

                ' This query runs for every row, repeated manufacturers included, and uses the
                ' codes from the row's own tariff. Rows whose tariff did not split into two parts
                ' never reach it.
                campos = CType(dr("tarifa"), String).Split(New Char() {"_"c})
                If campos.Length <> 2 Then Continue For
                ' This lookup is catalogue-specific: the row's catalogue id, the tariff code and
                ' the manufacturer resolved through temp_fabricante must all match.
                cm.CommandText = "Select tarifa_iva_incluido from temp_tarifa" _
                & " where ide_cat=?" _
                & " and id_fab=?" _
                & " and fabricante_real=(SELECT id FROM temp_fabricante WHERE id_fab=?);"
                cm.Parameters.Clear()
                ' The catalogue id comes from the column named by CB_General.g_campo_id_catalogo,
                ' and the three values must stay in placeholder order.
                cm.Parameters.AddWithValue("@ide_cat", dr(CB_General.g_campo_id_catalogo))
                cm.Parameters.AddWithValue("@id_fab", campos(0))
                cm.Parameters.AddWithValue("@fab_id_fab", campos(1))

                Dim resultadoCatalogo As Object = cm.ExecuteScalar

                If Not resultadoCatalogo Is Nothing AndAlso resultadoCatalogo IsNot DBNull.Value AndAlso CStr(resultadoCatalogo).Trim.Length > 0 Then
                    resultado = CStr(resultadoCatalogo).Replace("-1", "True")

                    If resultado = True Then Return True
                End If

            Next

            Return resultado
        Catch ex As Exception
            ' Any failure, such as a null tarifa that cannot be cast to String, is logged and
            ' reported as no VAT-inclusive tariff.
            DL_General.escribirFicheroLog("TDB_Fabricante_Codigo_IVA_Incluido: " & ex.TargetSite.Name & "->" & ex.ToString)
            Return False
        End Try
    End Function

#End Region

#Region "TDB_TABLAS_REELACIONADAS"

    'Comprueba si tiene mostrar_cod_elem el catalogo pasado por parametro.
    Public Shared Function mostrar_cod_elem(ByVal p_catalogo As String) As Boolean
        ' Looks for files matching the trimmed, lowercased name followed by any text and
        ' ".catalogo"; unless exactly one file matches, the answer is False. For "ab", both
        ' ab_1.catalogo and abc.catalogo match, so the result is False.
        Try
            Dim resultado As Boolean = False

            Dim DirInfo As New System.IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
            Dim DirInfoFile() As System.IO.FileInfo = DirInfo.GetFiles(p_catalogo.Trim.ToLower & "*.catalogo")

            If DirInfoFile.Length <> 1 Then Return False

            ' Replaces the shared gg_cnCatalogo with the connection for the single matched file.
            gg_cnCatalogo = Conexion(DirInfoFile(0).Name, False)


            ' A catalogue whose tarifas table lacks the mostrar_cod_elem column yields False
            ' rather than running the query.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "tarifas", "mostrar_cod_elem") Then Return False


            If gg_cnCatalogo Is Nothing Then Return False
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()

            Dim cm As OleDbCommand = gg_cnCatalogo.CreateCommand
            cm.CommandText = "select mostrar_cod_elem from tarifas"

            ' Takes the value of the first row. An empty table gives Nothing, which converts to
            ' False, while a null value fails the Boolean conversion and ends in the Catch.
            resultado = cm.ExecuteScalar

            Return resultado
        Catch ex As Exception
            DL_General.escribirFicheroLog("TDB_TABLAS_REELACIONADAS: " & ex.TargetSite.Name & "->" & ex.ToString)
            ' Nothing converted to the Boolean return type is False.
            Return Nothing
        Finally

        End Try
    End Function

    'Traduccion de descripciones de etiquetas en PRE/PED y reparto con parámetro catálogo
    Public Shared Function traducir(ByVal p_tabla As String, ByVal p_ide As Integer, ByVal p_des As String, ByVal p_catalogo As OleDbConnection, Optional ByVal p_idioma As String = "SPANISH") As String
        Try
            Dim resultado As String
            Dim cm As OleDbCommand
            Dim traduccion As Object = Nothing

            ' Spanish is the base language, so the given description is returned without touching
            ' the database.
            If p_idioma = "SPANISH" Then Return p_des

            If p_catalogo.State = ConnectionState.Closed Then
                p_catalogo.Open()
            End If
            cm = p_catalogo.CreateCommand
            ' The column is "descripcion_" plus the language, quoted with the identifier quotes
            ' the open connection reports. For p_idioma "ENGLISH" it reads descripcion_ENGLISH.
            Dim columna As String = New OleDbCommandBuilder().QuoteIdentifier("descripcion_" & p_idioma, p_catalogo)
            ' Each known table reads the translated column for the row with the given id. A found
            ' translation is trimmed, and a null, missing or blank one falls back to p_des.
            Select Case p_tabla
                Case "tarifas"
                    ' p_ide is an Integer, so only its digits are concatenated into the SQL.
                    cm.CommandText = "select " & columna & " from tarifas where id_tarifa=" & p_ide
                    traduccion = cm.ExecuteScalar
                    If traduccion IsNot DBNull.Value AndAlso Not traduccion Is Nothing AndAlso traduccion.ToString.Trim.Length > 0 Then
                        resultado = traduccion.ToString.Trim
                    Else
                        resultado = p_des
                    End If
                Case "elementos"
                    ' The text comes from the tariff the element belongs to, reached through the
                    ' join on id_tarifa.
                    cm.CommandText = "select t." & columna & " from tarifas t, elementos e where e.id_tarifa=t.id_tarifa and e.id_elemento=" & p_ide
                    traduccion = cm.ExecuteScalar
                    If traduccion IsNot DBNull.Value AndAlso Not traduccion Is Nothing AndAlso traduccion.ToString.Trim.Length > 0 Then
                        resultado = traduccion.ToString.Trim
                    Else
                        resultado = p_des
                    End If
                Case "grupos"
                    cm.CommandText = "select g." & columna & " from grupos g where g.id_grupo=" & p_ide
                    traduccion = cm.ExecuteScalar
                    If traduccion IsNot DBNull.Value AndAlso Not traduccion Is Nothing AndAlso traduccion.ToString.Trim.Length > 0 Then
                        resultado = traduccion.ToString.Trim
                    Else
                        resultado = p_des
                    End If
                Case "temp_elemento"
                    cm.CommandText = "select e." & columna & " from temp_elemento e where e.id_elemento=" & p_ide
                    traduccion = cm.ExecuteScalar
                    If traduccion IsNot DBNull.Value AndAlso Not traduccion Is Nothing AndAlso traduccion.ToString.Trim.Length > 0 Then
                        resultado = traduccion.ToString.Trim
                    Else
                        resultado = p_des
                    End If
                Case "temp_grupo"
                    cm.CommandText = "select g." & columna & " from temp_grupo g where g.id_grupo=" & p_ide
                    traduccion = cm.ExecuteScalar
                    If traduccion IsNot DBNull.Value AndAlso Not traduccion Is Nothing AndAlso traduccion.ToString.Trim.Length > 0 Then
                        resultado = traduccion.ToString.Trim
                    Else
                        resultado = p_des
                    End If
                Case "temp_carpeta"
                    cm.CommandText = "select c." & columna & " from temp_carpeta c where c.id_carpeta=" & p_ide
                    traduccion = cm.ExecuteScalar
                    If traduccion IsNot DBNull.Value AndAlso Not traduccion Is Nothing AndAlso traduccion.ToString.Trim.Length > 0 Then
                        resultado = traduccion.ToString.Trim
                    Else
                        resultado = p_des
                    End If
                Case ""
                    cm.CommandText = "" & p_idioma & "" & p_ide
                    traduccion = cm.ExecuteScalar
                    If traduccion IsNot DBNull.Value AndAlso Not traduccion Is Nothing AndAlso traduccion.ToString.Trim.Length > 0 Then
                        resultado = traduccion.ToString.Trim
                    Else
                        resultado = p_des
                    End If
                Case ""
                    cm.CommandText = "" & p_idioma & "" & p_ide
                    traduccion = cm.ExecuteScalar
                    If traduccion IsNot DBNull.Value AndAlso Not traduccion Is Nothing AndAlso traduccion.ToString.Trim.Length > 0 Then
                        resultado = traduccion.ToString.Trim
                    Else
                        resultado = p_des
                    End If
                ' An unknown table name returns the original description.
                Case Else
                    resultado = p_des
            End Select

            Return resultado

        Catch ex As Exception
            ' Any error, such as a language column that does not exist, returns the untranslated
            ' description.
            Return p_des
        End Try
    End Function

#End Region

#Region "DATOS FUNCION"
    Public Shared Function Aplicar_datos_funcion(ByVal p_catalogo As String) As Boolean
        Try
            ' Kept as Object so the column value is stored as read. It is converted to Boolean
            ' only on return, and a value that cannot convert ends in the Catch with False.
            Dim resultado As Object = False

            Dim DirInfo As New System.IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
            Dim DirInfoFile() As System.IO.FileInfo = DirInfo.GetFiles(p_catalogo.Trim.ToLower & "*.catalogo")
            Dim campos As String() = Nothing
            Dim catalogo As String = String.Empty
            Dim cat As String = String.Empty
            Dim fab As String = ""

            ' Uses the last matching file whose name splits on "_" into exactly three parts,
            ' rebuilt with each part trimmed; "12_7_01.catalogo" stays "12_7_01.catalogo". If no
            ' file qualifies, the name stays empty.
            For Each fichero As System.IO.FileInfo In DirInfoFile
                campos = fichero.Name.Split(New Char() {"_"c})
                If campos.Length = 3 Then
                    fab = campos(0).Trim & "_" & campos(1).Trim & "_" & campos(2).Trim
                End If
            Next

            'Abrimos conexion con 
            gg_cnCatalogo = Conexion(fab, False)

            ' If lug_obras lacks the aplicar_datos_funcion column, the result stays False.
            If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "lug_obras", "aplicar_datos_funcion") Then

                If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()
                ' The command is stored in the shared CurrentCommand field rather than a local
                ' variable.
                CurrentCommand = gg_cnCatalogo.CreateCommand

                CurrentCommand.CommandText = "select aplicar_datos_funcion from lug_obras"
                Dim valor As Object = CurrentCommand.ExecuteScalar

                ' A null or absent first value leaves the result False.
                If Not valor Is DBNull.Value AndAlso Not valor Is Nothing Then
                    resultado = valor
                End If

            End If


            Return resultado
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "ENTIDADES (GRUPOS, ELEMENTOS, SETAS)"
    'Función que fija en un DataSet todas las entidades con sus descripciones y los Id's al catalogo que se pasa como paremetro.
    Public Shared Function getdsEntidadGrupo(ByVal p_catalogo As String) As DataSet
        ' Picks the catalogue file and sets gg_cnCatalogo the same way as Aplicar_datos_funcion.
        Try
            Dim resultado As Object = ""

            Dim new_da As OleDbDataAdapter
            Dim DirInfo As New System.IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
            Dim DirInfoFile() As System.IO.FileInfo = DirInfo.GetFiles(p_catalogo.Trim.ToLower & "*.catalogo")
            Dim campos As String() = Nothing
            Dim catalogo As String = String.Empty
            Dim cat As String = String.Empty
            Dim fab As String = ""

            For Each fichero As System.IO.FileInfo In DirInfoFile
                campos = fichero.Name.Split(New Char() {"_"c})
                If campos.Length = 3 Then
                    fab = campos(0).Trim & "_" & campos(1).Trim & "_" & campos(2).Trim
                End If
            Next

            'Abrimos conexion con 
            gg_cnCatalogo = Conexion(fab, False)

            ' Both grupos and elementos must exist or Nothing is returned, although only grupos is
            ' read below.
            If Not DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, "grupos") Then Return Nothing
            If Not DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, "elementos") Then Return Nothing

            Dim dsGruposElementosSetas As New DataSet
            ' Group ids and their Spanish description and summary are aliased to ide,
            ' desc_traducida and resumen_traducida in the "entidades" table, whatever the user's
            ' language.
            new_da = New OleDbDataAdapter("select id_grupo as ide, descripcion_SPANISH as desc_traducida, resumen_SPANISH as resumen_traducida FROM grupos " _
                                          , gg_cnCatalogo)
            new_da.Fill(dsGruposElementosSetas, "entidades")


            Return dsGruposElementosSetas
        Catch ex As Exception
            ' Callers get Nothing both for a missing table and for any error.
            Return Nothing
        End Try
    End Function

    'Funcion que nos traduce la referencia de entidad de la linea conforme al catalogo.
    Public Shared Function refEntidadGrupo(ByVal p_catalogo As String, ByVal p_ref As String, ByRef p_res As String) As String
        Try
            Dim resultado As Object = ""

            Dim new_da As OleDbDataAdapter
            Dim DirInfo As New System.IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
            Dim DirInfoFile() As System.IO.FileInfo = DirInfo.GetFiles(p_catalogo.Trim.ToLower & "*.catalogo")
            Dim campos As String() = Nothing
            Dim catalogo As String = String.Empty
            Dim cat As String = String.Empty
            Dim fab As String = ""

            For Each fichero As System.IO.FileInfo In DirInfoFile
                campos = fichero.Name.Split(New Char() {"_"c})
                If campos.Length = 3 Then
                    fab = campos(0).Trim & "_" & campos(1).Trim & "_" & campos(2).Trim
                End If
            Next

            'Abrimos conexion con 
            gg_cnCatalogo = Conexion(fab, False)

            ' Without a selecciones table the result is an empty string, unlike the no-match case,
            ' which returns p_ref.
            If Not DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, "selecciones") Then Return resultado

            Dim dsSeleccion As New DataSet
            new_da = New OleDbDataAdapter("select cod_selec, desc_traducida, resumen_traducida from selecciones where ide= ?" _
                                          , gg_cnCatalogo)
            ' The reference is compared with ide as a text parameter.
            new_da.SelectCommand.Parameters.AddWithValue("@ide", p_ref)
            new_da.Fill(dsSeleccion, "selecciones")

            If dsSeleccion.Tables("selecciones").Rows.Count > 0 Then
                ' Only the first matching row is used. p_res is set only when a row is found, and
                ' a null summary fails the cast and ends in the Catch, which returns p_ref.
                p_res = CType(dsSeleccion.Tables("selecciones").Rows(0)("resumen_traducida"), String)
                Return dsSeleccion.Tables("selecciones").Rows(0)("cod_selec")
            Else
                ' When no selection matches, the reference is returned unchanged and p_res keeps
                ' the caller's value.
                Return p_ref
            End If
        Catch ex As Exception
            Return p_ref
        End Try
    End Function

#End Region

#Region "TIPOS_APLICAR_DTOS_GRL_REPAR"
    Public Shared Function cambioSeparadorDec(ByVal p_cantidad As String) As Double
        Try
            ' Empty or blank text gives 0. A Nothing argument fails on Trim, and the Catch
            ' converts Nothing to 0.
            If p_cantidad.Trim.Length = 0 Then Return 0

            ' The text is rewritten only when the decimal separator is a comma and the text
            ' contains CL_General.g_punto. In that case the thousands separator is replaced with
            ' the decimal separator before CDec converts it, and every other case is a plain
            ' conversion under the current culture.
            If gg_separador_decimal = "," Then
                If p_cantidad.Contains(CL_General.g_punto) Then
                    Return CDec(p_cantidad.Replace(gg_separador_miles, gg_separador_decimal))
                Else
                    Return CType(p_cantidad, Double)
                End If
            Else
                Return CType(p_cantidad, Double)
            End If

        Catch ex As Exception
            ' Repeats the same conversion outside the Try, so text that cannot be read as a number
            ' throws to the caller.
            Return CType(p_cantidad, Double)
        End Try

    End Function
#End Region

#Region "ESTRUCTURAS Y ENUMERADOS"
    ''' <summary>
    ''' Entity kinds are numbered from 1, so 0 is not a named value.
    ''' </summary>
    Public Enum TIPOS As Integer
        CARPETA = 1
        ELEMENTO = 2
        GRUPO = 3
    End Enum

    ''' <summary>
    ''' Button combinations, numbered 0 to 6.
    ''' </summary>
    Public Enum botones As Integer
        OKCancel = 0
        OKOnly = 1
        YesNo = 2
        RetryCancel = 3
        ActualizarCancelar = 4
        Ninguno = 5
        SobreescribirRenombrarIgnorar = 6
    End Enum

    ''' <summary>
    ''' Pairs a FileInfo with a separate name string, nombre_plano.
    ''' </summary>
    Public Structure g_strucfichero
        Public fichero As System.IO.FileInfo
        Public nombre_plano As String
    End Structure

    ''' <summary>
    ''' Icon choices, numbered 0 to 9.
    ''' </summary>
    Public Enum iconos As Integer
        Exclamacion = 0
        Informacion = 1
        Alerta = 2
        Descarga = 3
        Pregunta = 4
        Eliminar = 5
        PedidoFabrica = 6
        Guardar = 7
        AñadirAlPre = 8
        Mochila = 9
    End Enum

    ''' <summary>
    ''' tarifas is an ArrayList reference, so copies of this structure share one list, and it is
    ''' Nothing until assigned.
    ''' </summary>
    Public Structure strucCatalogo
        Public id As String
        Public id_fab As String
        Public fab As String
        Public cat As String
        Public tarifas As ArrayList
        Public id_tarifa As String
        Public valor As String
    End Structure

    ''' <summary>
    ''' As in strucCatalogo, structure copies share the same tarifas list.
    ''' </summary>
    Public Structure strucEntidad
        Public id As String
        Public id_catalogo As String
        Public fab As String
        Public cat As String
        Public codigo_entidad As String
        Public tipo_entidad As String
        Public resumen_entidad As String
        Public tarifas As ArrayList
    End Structure

    ''' <summary>
    ''' logo and tarifas are references, so a copy of this structure shares the same byte array and
    ''' list.
    ''' </summary>
    Public Structure strucFabricante
        Public id As String
        Public codigo As String
        Public nombre As String
        Public cif As String
        Public direccion As String
        Public telefono As String
        Public fax As String
        Public email As String
        Public web As String
        Public logo As Byte()
        Public dirloc As Integer
        Public dirpro As Integer
        Public cp As String
        Public tarifas As ArrayList
        Public id_tarifa As String
        Public valor As String
    End Structure

    ''' <summary>
    ''' A plain pair of id and value strings.
    ''' </summary>
    Public Structure strucTarifas
        Public id As String
        Public valor As String
    End Structure

    ''' <summary>
    ''' Two message kinds, numbered 0 and 1.
    ''' </summary>
    Public Enum tipoMsg As Integer
        msgGeneral = 0
        msgConCajaInfo = 1
    End Enum
#End Region

    ''' <summary>
    ''' Keeps the catalogue files named exactly <paramref name="nombre"/> or <paramref name="nombre"/>
    ''' followed by "_": for "12_7", "12_7.mdb" and "12_7_01.mdb" stay and "12_70.mdb" goes.
    ''' </summary>
    Public Shared Function FicherosDelCatalogo(ByVal ficheros As FileInfo(), ByVal nombre As String) As FileInfo()
        ' Matching ignores case and compares names without their extension. The input array is
        ' left as it is, and an empty array results when nothing matches.
        Return Array.FindAll(ficheros, Function(f) Path.GetFileNameWithoutExtension(f.Name).Equals(nombre, StringComparison.OrdinalIgnoreCase) OrElse Path.GetFileNameWithoutExtension(f.Name).StartsWith(nombre & "_", StringComparison.OrdinalIgnoreCase))
    End Function

End Class
End Namespace
