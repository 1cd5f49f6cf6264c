' Filters a style's finish codes against condition tables held in the shared gg_filas_*
' dictionaries and hands back the codes to hide. It also inserts finish rows for budget detail
' lines through OleDb and reports, with a per-key cache, whether the possible-parts table has
' rows. recuperarCondicionados needs gg_filas_L, gg_filas_A, gg_filas_T, gg_filas_L, gg_filas_B
' and gg_filas_C filled before it runs. The insert and count methods all build their query in the
' shared CurrentCommand, and each opens its connection when it finds it closed. Errors are written
' through escribirFicheroLog; the inserts rethrow them and the other two methods swallow them.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop

Namespace DataLayer
Partial Public Class DL_General


    ''' <summary>
    ''' Pairs each entry of p_acabados_style with the hyphen-separated section of p_style at the
    ''' same position, then uses the condition tables to decide which finish codes are discarded.
    ''' Only the discarded codes leave the method. Those starting with "T" are appended to
    ''' p_T_mostrar and those starting with "L" to p_L_mostrar, and a code already present in either
    ''' list is not added again. Any exception is logged and swallowed, so the caller may receive
    ''' partly filled lists.
    ''' </summary>
    Public Shared Sub recuperarCondicionados(ByVal p_acabados(,) As String, ByVal p_acabados_style As ArrayList, ByVal p_style As String, ByRef p_T_mostrar As ArrayList, ByRef p_L_mostrar As ArrayList)
        Try
            'OCULTAMOS ACABADOS QUE NO CORRESPONDAN EN CASO DE QUE TENGA VARIAS OPCIONES

            Dim array_posibles As New ArrayList
            ' Codes collected here become the method's output once the loop ends.
            Dim array_descartados As New ArrayList

            ' Example: p_style "A-B" gives the sections {"A","B"}. The first style entry is then
            ' checked against parent "A" and the second against parent "B".
            Dim secciones() As String = Split(p_style.Trim, "-")
            Dim i As Integer = 0
            Dim nombre_diseno_padre As String = "0"
            For Each acabado_style As String In p_acabados_style
                ' Once i reaches the number of sections, the remaining entries are skipped. A
                ' style list longer than the style is therefore cut to the number of sections.
                If secciones.Length <> i Then
                    nombre_diseno_padre = secciones(i)
                    i = i + 1
                    ' Substring(0, 1) throws on an empty entry, and that exception ends the whole
                    ' method through the Catch.
                    If acabado_style.Substring(0, 1) = "L" Then
                        ' An L code is examined when it is not yet possible, or when it has
                        ' already been discarded.
                        If array_descartados.Contains(acabado_style) OrElse Not array_posibles.Contains(acabado_style) Then
                            ' The value is a ";"-separated list of the designs this code is
                            ' conditioned on.
                            Dim L_condicionados As String = gg_filas_L.Item(acabado_style)
                            ' Length - 1 = 1 means the value holds exactly one ";". For example,
                            ' "A;" splits into {"A",""}, so the code has a single condition and is
                            ' accepted as possible instead of being discarded.
                            If L_condicionados.Split(";").Length - 1 = 1 AndAlso Not array_posibles.Contains(acabado_style) Then
                                array_posibles.Add(acabado_style)
                            Else
                                ' Otherwise the L code itself is discarded. Each of its conditions
                                ' is then followed through gg_filas_A to mark the codes that
                                ' depend on it.
                                array_descartados.Add(acabado_style)
                                For index = 0 To L_condicionados.Split(";").Length - 1
                                    ' Only the condition that equals this position's parent
                                    ' section can discard dependent codes. The Else branch below
                                    ' can only add them as possible.
                                    If nombre_diseno_padre = L_condicionados.Split(";")(index) Then
                                        ' Each gg_filas_A value is a ";"-list whose tokens start
                                        ' with "T" or "L". Empty tokens, such as the one left by a
                                        ' trailing ";", are ignored, and so are tokens starting
                                        ' with any other letter.
                                        If gg_filas_A.ContainsKey(L_condicionados.Split(";")(index)) Then
                                            Dim condicionados As String = gg_filas_A.Item(L_condicionados.Split(";")(index))
                                            For index_II = 0 To condicionados.Split(";").Length - 1
                                                If condicionados.Split(";")(index_II).Length <> 0 Then
                                                    If condicionados.Split(";")(index_II).Substring(0, 1) = "T" Then
                                                        ' Searches for the T code whose own condition list
                                                        ' holds the same items, in any order, as the list
                                                        ' gg_filas_C stores under the token.
                                                        For Each tree_opcion As DictionaryEntry In gg_filas_T
                                                            Dim T_condicionados As String() = CStr(tree_opcion.Value).Trim.Split(";") 'ALMACENAMOS LAS OPCIONES QUE ENTRAN EN CONDICIONADOS
                                                            Dim L_origen As String() = CStr(gg_filas_C.Item(condicionados.Split(";")(index_II))).Trim.Split(";") 'ALMACENAMOS OPCIONES ORIGEN
                                                            If SameItems(T_condicionados, L_origen) Then
                                                                ' A matched T code whose condition list holds
                                                                ' exactly one ";" becomes possible, and any other
                                                                ' match is discarded. The search stops at the first
                                                                ' key added to either list. A match that was already
                                                                ' discarded lets the search go on to the next key.
                                                                If (T_condicionados.Length - 1 = 1) Then 'ACABADO IS ACTIVE
                                                                    'SI LAS OPCIONES COINCIDEN, AÑADIMOS EL ACABADO AL ARRAY DE R_POSIBLES
                                                                    If array_posibles.Contains(tree_opcion.Key) Then 'YA EXISTE EN EL ARRAY DE R_POSIBLES
                                                                        Exit For
                                                                    Else
                                                                        array_posibles.Add(tree_opcion.Key)
                                                                        Exit For
                                                                    End If
                                                                Else
                                                                    If Not array_descartados.Contains(tree_opcion.Key) Then
                                                                        array_descartados.Add(tree_opcion.Key)
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            End If
                                                        Next
                                                    ElseIf condicionados.Split(";")(index_II).Substring(0, 1) = "L" Then
                                                        ' Same search as the T branch, but it runs over
                                                        ' gg_filas_L and takes the origin list from
                                                        ' gg_filas_B.
                                                        For Each tree_opcion As DictionaryEntry In gg_filas_L
                                                            Dim L_condicionados_1 As String() = CStr(tree_opcion.Value).Trim.Split(";") 'ALMACENAMOS LAS OPCIONES QUE ENTRAN EN CONDICIONADOS
                                                            Dim L_origen As String() = CStr(gg_filas_B.Item(condicionados.Split(";")(index_II))).Trim.Split(";") 'ALMACENAMOS OPCIONES ORIGEN
                                                            If SameItems(L_condicionados_1, L_origen) Then
                                                                If (L_condicionados_1.Length - 1 = 1) Then 'ACABADO IS ACTIVE
                                                                    'SI LAS OPCIONES COINCIDEN, AÑADIMOS EL ACABADO AL ARRAY DE R_POSIBLES
                                                                    If array_posibles.Contains(tree_opcion.Key) Then 'YA EXISTE EN EL ARRAY DE R_POSIBLES
                                                                        Exit For
                                                                    Else
                                                                        array_posibles.Add(tree_opcion.Key)
                                                                        Exit For
                                                                    End If
                                                                Else
                                                                    If Not array_descartados.Contains(tree_opcion.Key) Then
                                                                        array_descartados.Add(tree_opcion.Key)
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            End If
                                                        Next

                                                    End If
                                                End If
                                            Next
                                        End If
                                    Else
                                        ' For conditions that are not this position's parent,
                                        ' matching codes are only added as possible, and only when
                                        ' neither list holds them yet. This branch never discards
                                        ' anything.
                                        If gg_filas_A.ContainsKey(L_condicionados.Split(";")(index)) Then
                                            Dim condicionados As String = gg_filas_A.Item(L_condicionados.Split(";")(index))
                                            For index_II = 0 To condicionados.Split(";").Length - 1
                                                If condicionados.Split(";")(index_II).Length <> 0 Then
                                                    If condicionados.Split(";")(index_II).Substring(0, 1) = "T" Then
                                                        For Each tree_opcion As DictionaryEntry In gg_filas_T
                                                            Dim T_condicionados As String() = CStr(tree_opcion.Value).Trim.Split(";") 'ALMACENAMOS LAS OPCIONES QUE ENTRAN EN CONDICIONADOS
                                                            Dim L_origen As String() = CStr(gg_filas_C.Item(condicionados.Split(";")(index_II))).Trim.Split(";") 'ALMACENAMOS OPCIONES ORIGEN
                                                            If SameItems(T_condicionados, L_origen) Then
                                                                'SI LAS OPCIONES COINCIDEN, AÑADIMOS EL ACABADO AL ARRAY DE R_POSIBLES
                                                                If Not array_posibles.Contains(tree_opcion.Key) And Not array_descartados.Contains(tree_opcion.Key) Then
                                                                    array_posibles.Add(tree_opcion.Key)
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next
                                                    ElseIf condicionados.Split(";")(index_II).Substring(0, 1) = "L" Then
                                                        For Each tree_opcion As DictionaryEntry In gg_filas_L
                                                            Dim L_condicionados_1 As String() = CStr(tree_opcion.Value).Trim.Split(";") 'ALMACENAMOS LAS OPCIONES QUE ENTRAN EN CONDICIONADOS
                                                            Dim L_origen As String() = CStr(gg_filas_B.Item(condicionados.Split(";")(index_II))).Trim.Split(";") 'ALMACENAMOS OPCIONES ORIGEN
                                                            If SameItems(L_condicionados_1, L_origen) Then
                                                                'SI LAS OPCIONES COINCIDEN, AÑADIMOS EL ACABADO AL ARRAY DE R_POSIBLES
                                                                If Not array_posibles.Contains(tree_opcion.Key) And Not array_descartados.Contains(tree_opcion.Key) Then
                                                                    array_posibles.Add(tree_opcion.Key)
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next

                                                    End If
                                                End If
                                            Next
                                        End If

                                    End If
                                Next
                            End If
                        End If
                    ElseIf acabado_style.Substring(0, 1) = "" Then
                        Dim continuar As Boolean = True
                        If Not array_posibles.Contains(acabado_style) Then
                            For Each tree_opcion As DictionaryEntry In gg_filas_VT
                                For index As Integer = 1 To CallByName(CallByName(tree_opcion.Value, "", CallType.Method, ""), "", CallType.Get) - 1
                                    If CallByName(tree_opcion.Value, "", CallType.Method, "")(index) = acabado_style Then
                                        array_posibles.Add(acabado_style)
                                        continuar = False
                                        Exit For
                                    End If
                                Next
                                If Not continuar Then Exit For
                            Next
                            If continuar AndAlso Not array_descartados.Contains(acabado_style) Then
                                array_descartados.Add(acabado_style)
                            End If
                        End If
                    End If

                End If
            Next

            ' Each discarded code is routed by its first letter, and codes with any other prefix
            ' are dropped. The output lists are only appended to, so entries the caller put there
            ' beforehand stay.
            For Each a As String In array_descartados
                If a.Substring(0, 1) = "T" Then
                    If Not p_T_mostrar.Contains(a) Then p_T_mostrar.Add(a)
                ElseIf a.Substring(0, 1) = "L" Then
                    If Not p_L_mostrar.Contains(a) Then p_L_mostrar.Add(a)
                End If
            Next
        Catch ex As Exception
            ' The error goes to the log file and is not rethrown, so the output lists are the
            ' caller's only result.
            Call escribirFicheroLog("ERROR" & " * " & ex.TargetSite.Name & " * " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Compares the arrays as multisets: they match when they have the same length and the same
    ''' items after sorting. For example, {"B","A",""} matches {"","A","B"}, while {"A","A"} does
    ''' not match {"A","B"}. Both arrays are sorted in place, which the callers above allow because
    ''' they always pass freshly split arrays.
    ''' </summary>
    Private Shared Function SameItems(ByVal array1() As String, ByVal array2() As String) As Boolean
        'SI RETORNA FALSE SIGNIFICA QUE NO ES EL MSIMO DATO
        'SI RETORNA TRUE SIGNIFICA QUE LOS ARRAY CONTIENEN LOS MISMOS DATOS
        If Not array1.GetUpperBound(0) = array2.GetUpperBound(0) Then Return False
        Array.Sort(array1)
        Array.Sort(array2)
        For i = 0 To array1.GetUpperBound(0)
            If Not array1(i) = array2(i) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Inserts one finish row for a detail line into Linea_detalle_Acabado on gg_cnLanneRix. The
    ''' connection is opened if it is closed and is left open after the insert.
    ''' </summary>
    Public Shared Sub insertarLineasDetalleAcabados(ByVal id_presupuesto As Integer, ByVal id_linea_detalle As Integer, ByVal textoAcabado As String, ByVal jpg As String, ByVal photo As Byte(), ByVal id_acabado As Integer, ByVal tipo As String, ByVal id_opcion As Integer, ByVal posicion As Integer, ByVal posicion_opcion As Integer, ByVal mostrar As Boolean, ByVal acabados_style As String, ByVal material As String)
        Try
            ' Each call replaces the shared CurrentCommand with a fresh command, so any command
            ' built earlier in CurrentCommand is lost.
            CurrentCommand = gg_cnLanneRix.CreateCommand()
            ' OleDb binds "?" placeholders by position, not by parameter name. These Add calls
            ' must stay in the same order as the column list in the INSERT below.
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Presupuesto_Id", OleDb.OleDbType.Integer)).Value = id_presupuesto
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Id", OleDb.OleDbType.Integer)).Value = id_linea_detalle
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Acabado_Txt", OleDb.OleDbType.VarChar)).Value = textoAcabado
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Acabado_photo", OleDb.OleDbType.VarChar)).Value = jpg
            ' A missing photo is stored as a database NULL with size 0. Otherwise the parameter
            ' size is the image's byte count.
            If photo Is Nothing Then
                CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Acabado_Img", OleDb.OleDbType.LongVarBinary, 0)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Acabado_Img", OleDb.OleDbType.LongVarBinary, photo.Length)).Value = photo
            End If
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Id", OleDb.OleDbType.Integer)).Value = id_acabado
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("tipo", OleDb.OleDbType.VarChar)).Value = tipo
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Opcion_Id", OleDb.OleDbType.Integer)).Value = id_opcion
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Posicion", OleDb.OleDbType.Integer)).Value = posicion
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Posicion_Opcion", OleDb.OleDbType.Integer)).Value = posicion_opcion
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Mostrar", OleDb.OleDbType.Integer)).Value = mostrar
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Style", OleDb.OleDbType.VarChar)).Value = acabados_style
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Material", OleDb.OleDbType.VarChar)).Value = material

            ' The thirteen placeholders line up with the thirteen parameters added above, in
            ' order.
            CurrentCommand.CommandText = "INSERT INTO [Linea_detalle_Acabado] (Presupuesto_Id, Linea_detalle_Id, Linea_detalle_Acabado_Txt, Linea_detalle_Acabado_photo, linea_detalle_Acabado_Img, Id, Tipo, Opcion_Id, Posicion, Posicion_Opcion, Mostrar, Style, material) VALUES (?, ?, ?, ?, ?, ?, ?, ?,?,?,?,?,?)"
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            ' A failed insert is logged and then passed on to the caller.
            Call escribirFicheroLog("ERROR" & " * " & ex.TargetSite.Name & " * " & ex.ToString)
            ' Throw without an argument rethrows the same exception with its original stack trace.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reduced form of the method above that writes only the first five values, into
    ''' Linea_Simple_Acabado. It keeps the same positional binding, the same NULL for a missing
    ''' photo and the same log-then-rethrow error path.
    ''' </summary>
    Public Shared Sub insertarLineasDetalleAcabadosSimple(ByVal id_presupuesto As Integer, ByVal id_linea_detalle As Integer, ByVal textoAcabado As String, ByVal jpg As String, ByVal photo As Byte())
        Try
            CurrentCommand = gg_cnLanneRix.CreateCommand()
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Presupuesto_Id", OleDb.OleDbType.Integer)).Value = id_presupuesto
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Id", OleDb.OleDbType.Integer)).Value = id_linea_detalle
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Acabado_Txt", OleDb.OleDbType.VarChar)).Value = textoAcabado
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Acabado_photo", OleDb.OleDbType.VarChar)).Value = jpg
            If photo Is Nothing Then
                CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Acabado_Img", OleDb.OleDbType.LongVarBinary, 0)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("Linea_detalle_Acabado_Img", OleDb.OleDbType.LongVarBinary, photo.Length)).Value = photo
            End If


            ' The five placeholders are bound in the order of the Add calls above.
            CurrentCommand.CommandText = "INSERT INTO [Linea_Simple_Acabado] (Presupuesto_Id, Linea_detalle_Id, Linea_detalle_Acabado_Txt, Linea_detalle_Acabado_photo, linea_detalle_Acabado_Img) VALUES (?, ?, ?, ?, ?)"
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            Call escribirFicheroLog("ERROR" & " * " & ex.TargetSite.Name & " * " & ex.ToString)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether the possible-parts table exists and has rows. The answer is cached per
    ''' p_catLannerix so that later calls skip the query.
    ''' </summary>
    Public Shared Function comprobarPartesPosibles(ByVal p_catLannerix As String) As Boolean
        Try
            ' The catalogue connection is opened before the cache is consulted, even when the
            ' answer then comes from the cache.
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()
            Dim f_partes_posibles_creado As Boolean = False
            ' When the cache dictionary has not been created, the result is False and nothing is
            ' queried or cached.
            If gg_opciones_partes_posibles Is Nothing Then
                Return False
            Else
                ' An empty cache cannot hold this key, so the check runs straight away.
                If gg_opciones_partes_posibles.Count = 0 Then
                    ' The rows are counted only when the table exists. A missing table is cached
                    ' as False for this key.
                    If DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, gg_tabla_opciones_partes_posibles) Then
                        CurrentCommand = gg_cnCatalogo.CreateCommand
                        ' The count reads the table named by gg_tabla_opciones_partes_posibles.
                        ' p_catLannerix serves only as the cache key.
                        CurrentCommand.CommandText = "SELECT COUNT(*) FROM " & gg_tabla_opciones_partes_posibles
                        Dim num_filas As Object = CurrentCommand.ExecuteScalar
                        ' ExecuteScalar returns the count as an Object, which is compared
                        ' late-bound with 0. For example, 12 rows caches True and 0 rows caches
                        ' False.
                        If num_filas > 0 Then
                            gg_opciones_partes_posibles.Add(p_catLannerix, True)
                            f_partes_posibles_creado = True
                        Else
                            gg_opciones_partes_posibles.Add(p_catLannerix, False)
                            f_partes_posibles_creado = False
                        End If
                    Else
                        gg_opciones_partes_posibles.Add(p_catLannerix, False)
                        f_partes_posibles_creado = False
                    End If
                Else
                    ' A cached True or False is returned without touching the database.
                    If gg_opciones_partes_posibles.Item(p_catLannerix) = True Then
                        f_partes_posibles_creado = True
                    ElseIf gg_opciones_partes_posibles.Item(p_catLannerix) IsNot Nothing AndAlso gg_opciones_partes_posibles.Item(p_catLannerix) = False Then
                        f_partes_posibles_creado = False
                    Else
                        ' When the value cached for this key is Nothing, the same existence check
                        ' and count run as for an empty cache, and the result is added to the
                        ' cache.
                        If gg_opciones_partes_posibles.Item(p_catLannerix) Is Nothing Then
                            If DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, gg_tabla_opciones_partes_posibles) Then
                                CurrentCommand = gg_cnCatalogo.CreateCommand
                                CurrentCommand.CommandText = "SELECT COUNT(*) FROM " & gg_tabla_opciones_partes_posibles
                                Dim num_filas As Object = CurrentCommand.ExecuteScalar
                                If num_filas > 0 Then
                                    gg_opciones_partes_posibles.Add(p_catLannerix, True)
                                    f_partes_posibles_creado = True
                                Else
                                    gg_opciones_partes_posibles.Add(p_catLannerix, False)
                                    f_partes_posibles_creado = False
                                End If
                            Else
                                gg_opciones_partes_posibles.Add(p_catLannerix, False)
                                f_partes_posibles_creado = False
                            End If
                        End If
                    End If
                End If
                Return f_partes_posibles_creado
            End If

        Catch ex As Exception

            ' A failure before the result is cached leaves the key uncached, so the next call for
            ' that key queries again. The caller just receives False.
            Call escribirFicheroLog("ERROR" & " * " & ex.TargetSite.Name & " * " & ex.ToString)
            Return False
        End Try

    End Function
End Class
End Namespace
