' Prices one catalogue item by assembling a single rule string and handing it to the evaluator
' behind LeerCodigoJavaScript, then reading the outcome back through the Get* accessors.
' obtenerPrecio resolves the item's id or code, reads its category text from libreria, and merges
' that text with the selected finishes, part variants, dimensions and the two library table names.
' getLibreriaGeneral and getLibreriaExterna supply those table names and cache them per catalogue
' in the shared gg_libreria_general and gg_libreria_externa tables. LeerCodigoJavaScript must run
' before GetPuntos, GetReferencia and the other readers, which only report the last evaluation.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Threading
Imports App.Text

Namespace DataLayer

Partial Public Class DL_General

    ''' <summary>
    ''' Returns the evaluated price, or 0 when the item, its category text, a t_precios= section or
    ''' a match is missing, or when anything throws. Besides the price, it can overwrite p_codigo
    ''' and p_resumen, always replaces p_precios with a new list, and appends to p_incrementos when
    ''' one is passed. p_cmd must already be usable against the libreria table.
    ''' </summary>
    Public Shared Function obtenerPrecio(ByVal p_id As Integer, ByRef p_codigo As String, ByRef p_resumen As String, ByVal p_descripcion As String, ByVal p_tipo As Integer, ByVal p_acabados_sel As ArrayList, ByVal p_array_partes_acabados_sel As ArrayList, ByVal p_ancho As String, ByVal p_fondo As String, ByVal p_alto As String, _
                               ByVal p_cmd As OleDb.OleDbCommand, ByRef p_precios As ArrayList, ByVal p_catalogoDLS As String, Optional ByRef p_incrementos As ArrayList = Nothing) As Double
        Try
            'Puede que el precio del mueble varie en funcion de alguna opcion
            Dim ll_contiene_opciones As Boolean = False

            Dim ll_libreria_externa As String = ""
            Dim ll_libreria_general As String = ""
            Dim ll_no_encontrado As String = ""
            Dim ls_salidas_int As String = ""
            Dim ls_t_categoria_idioma As String = ""
            Dim ls_y As String = " AND "
            Dim ll_precio As Double = 0
            Dim ll_codigo_mueble As String = ""
            Dim ll_precio_1 As Double = 0
            Dim ll_precio_2 As Double = 0
            Dim ll_encontrado As Boolean = False

            Dim ds As New DataSet
            Dim ls_no_igual As String = "NO_IGUAL"
            Dim ls_or As String = " OR "
            Dim ls_tabla_opciones As String = "mueble_opcion_28 "
            Dim ls_texto_aux As String = ""
            Dim ls_acabados As String = ""
            Dim ls_cadena_no_igual As String = ""
            Dim ls_texto_aux_2 As String = ""
            Dim ll_array_acabados As New ArrayList
            ' Replaced up front, so the caller gets an empty list even when the method returns 0
            ' early.
            p_precios = New ArrayList

            'BUSCCMA LA CATEGORIA DEL MISMO IDIOMA QUE EL PROGRAMA 
            ls_t_categoria_idioma = "[ t_categoria_idioma_" & gg_LanguageDeco.ToUpper() & "]"

            ' Comprobamos si el separador decimal del equipo es == ",". 
            If gg_separador_decimal = "," Then
                ' The dimensions are written into the rule text, so comma decimals become dots;
                ' "60,5" becomes "60.5".
                p_ancho = p_ancho.Replace(gg_separador_decimal, ".")
                p_fondo = p_fondo.Replace(gg_separador_decimal, ".")
                p_alto = p_alto.Replace(gg_separador_decimal, ".")
            End If

            ' Each dimension appears as both bounds of a NO_IGUAL term, e.g. " ( NO_IGUAL (w) 60.5
            ' , 60.5 ) AND ", with the last term having no trailing AND.
            ls_cadena_no_igual = " ( NO_IGUAL (w) " & p_ancho & " , " & p_ancho & " ) AND "
            ls_cadena_no_igual = ls_cadena_no_igual & " ( NO_IGUAL (d) " & p_fondo & " , " & p_fondo & " ) AND "
            ls_cadena_no_igual = ls_cadena_no_igual & "( NO_IGUAL  (h) " & p_alto & " , " & p_alto & " ) "

            ' An id of -1 means the caller knows only the code and type, so the id is looked up;
            ' otherwise the code is looked up from the id.
            If p_id = -1 Then
                ll_libreria_general = getLibreriaGeneral(p_catalogoDLS)
                ll_contiene_opciones = getEsDecodata(p_catalogoDLS)

                ll_libreria_externa = getLibreriaExterna(p_catalogoDLS, ll_contiene_opciones)
                'buscamos el id del mueble
                p_cmd.CommandText = "SELECT [id] FROM libreria WHERE [codigo]='" & p_codigo.Replace("'", "''") & "' AND tipo=" & CStr(p_tipo)
                p_id = CInt(p_cmd.ExecuteScalar)
            Else
                If ll_libreria_general.Trim.Length = 0 Then
                    ll_libreria_general = getLibreriaGeneral(p_catalogoDLS)
                End If
                ll_contiene_opciones = getEsDecodata(p_catalogoDLS)
                If ll_libreria_externa.Trim.Length = 0 Then
                    ll_libreria_externa = getLibreriaExterna(p_catalogoDLS, ll_contiene_opciones)
                End If
                'buscamos el codigo del mueble
                p_cmd.CommandText = "SELECT [codigo] FROM libreria WHERE id=" & CStr(p_id)
                p_codigo = CStr(p_cmd.ExecuteScalar)
            End If


            p_cmd.CommandText = "SELECT [t_categoria_idioma] FROM libreria WHERE [id]=" & CStr(p_id)
            Dim categoria As Object = p_cmd.ExecuteScalar
            ' No libreria row for this id, so there is nothing to price.
            If categoria Is Nothing Then
                Return 0
            End If
            Dim ll_no_precio As String = CStr(categoria)
            ll_no_encontrado = CStr(categoria)
            Dim ll_pos As Integer
            Dim ll_data_salidas As String
            ' For option-based catalogues the category text must contain "salidas="; its number
            ' becomes a "salidas-int=N|" token. For example, "salidas=3;..." gives
            ' "salidas-int=3|".
            If ll_contiene_opciones Then
                ll_pos = ll_no_precio.IndexOf("salidas=")
                ll_data_salidas = ll_no_precio.Substring(ll_pos)

                Dim ll_datos_salidas As String() = ll_data_salidas.Split(";"c)
                Dim ll_array_datos As Integer = 0
                ll_data_salidas = LTrim(RTrim(ll_datos_salidas(0)))
                ' Right drops the "salidas=" prefix, leaving only the count for CInt.
                ll_data_salidas = Right(ll_data_salidas, ll_data_salidas.Length - Len("salidas="))
                Dim ll_salidas_iniciales As Integer = CInt(ll_data_salidas)
                ls_salidas_int = "salidas-int=" & CStr(ll_salidas_iniciales) & "|"
            End If

            ' Starts the OR-chain that each selected finish extends below, with the salidas token
            ' first when options apply.
            ls_y = " OR "
            If ll_contiene_opciones Then
                ls_y = ls_y & ls_salidas_int & ""
            End If

            'recorremos los acabados y buscamos las partes
            Dim ll_columna_acabados As Integer = 1
            ' Each finish entry may be "x|n", where n is the output number (default 1).
            ' p_array_partes_acabados_sel must hold a "variant|value" entry at the same index, or
            ' the Split(...)(1) throws and the method returns 0. Example (no options): "A|2" with
            ' "V1|3" adds "(column_number=0 AND salida=2) OR " and " ([codigo_variante]='V1' AND
            ' c2=3) ".
            For ll_acabado As Integer = 0 To p_acabados_sel.Count - 1
                'buscamos la salida del acabado
                Dim ll_datos_acabado As String() = CStr(p_acabados_sel(ll_acabado)).Split("|"c)
                Dim ll_salida_acabado As Integer = 1
                If ll_datos_acabado.Length = 2 Then
                    ll_salida_acabado = CInt(ll_datos_acabado(1))
                End If
                If ll_contiene_opciones Then
                    ' Option catalogues number outputs from 1 and test the cN flag. Others below
                    ' use the 0-based column index with the output number.
                    ls_y = ls_y & "(salida=" & CStr(ll_acabado + 1) & " AND c" & CStr(ll_salida_acabado) & "=1) OR "

                    ll_array_acabados.Add(" ([codigo_variante]='" & CStr(p_array_partes_acabados_sel(ll_acabado)).Split("|"c)(0) & "' AND c" & CStr(ll_salida_acabado) & "=" & CStr(p_array_partes_acabados_sel(ll_acabado)).Split("|"c)(1) & ") ")
                Else
                    ls_y = ls_y & "(column_number=" & CStr(ll_acabado) & " AND salida=" & CStr(ll_salida_acabado) & ") OR "

                    ll_array_acabados.Add(" ([codigo_variante]='" & CStr(p_array_partes_acabados_sel(ll_acabado)).Split("|"c)(0) & "' AND c" & CStr(ll_salida_acabado) & "=" & CStr(p_array_partes_acabados_sel(ll_acabado)).Split("|"c)(1) & ") ")
                End If

            Next
            Dim ll_str_buscada As String = ""
            Dim ll_str_descripcion As String = ""
            Dim ll_precios As String = ""
            Dim ll_con_precio As String = ""

            'Obtenemos el numero de la columna que me indica en precio
            Dim ll_columna_precio_cero As Boolean = False
            Dim ll_y_salidas As Boolean = True
            Dim ll_in As Short = 0


            ' Without a price table there is nothing to evaluate.
            If ll_no_precio.IndexOf("t_precios=") = -1 Then
                Return 0
            End If
            ll_precios = ll_no_precio.Substring(ll_no_precio.IndexOf("t_precios="))
            ' Copies the t_precios= section character by character while tracking bracket depth in
            ' ll_in. Only the first "[" gets NO_IGUAL inserted after it. Once depth returns to
            ' zero, the rest is copied unchanged. Example: "t_precios=[a,b];x" becomes
            ' "t_precios=[NO_IGUALa,b];x".
            For x As Integer = 0 To ll_precios.Length - 1
                ll_con_precio = ll_con_precio & ll_precios.Substring(x, 1)
                If ll_y_salidas Then
                    'si es una abertura sin salidas
                    If ll_precios.Substring(x, 1) = "[" Then
                        ll_in = ll_in + 1
                        If Not ll_columna_precio_cero Then
                            ll_columna_precio_cero = True
                            ll_con_precio = ll_con_precio & ls_no_igual
                        End If
                    End If
                    If ll_precios.Substring(x, 1) = "]" Then
                        ll_in = ll_in - 1
                        If ll_in = 0 Then
                            ll_con_precio = ll_con_precio.Substring(0, ll_con_precio.Length - 1) & "]"

                            ll_y_salidas = False
                        End If
                    End If
                End If
            Next

            ' Extra field values for the evaluator. The item code, summary and description are
            ' inserted exactly as received.
            Dim ll_sql_con_valores As String = ""
            ll_sql_con_valores = ll_sql_con_valores & " [codigo]='" & p_codigo & "', "
            ll_sql_con_valores = ll_sql_con_valores & "[resumen]='" & p_resumen & "', "
            ll_sql_con_valores = ll_sql_con_valores & "[descripcion]='" & p_descripcion & "',"
            'Pinchamos el tipo pq viene del DD
            If p_array_partes_acabados_sel.Count > 0 Then
                ll_sql_con_valores = ll_sql_con_valores & "[tipo]='articulo_DD',"
                For i As Integer = 0 To p_array_partes_acabados_sel.Count - 1
                    If i + 1 = p_array_partes_acabados_sel.Count Then
                        If CStr(p_array_partes_acabados_sel(i)).Split("|"c).Length = 2 Then
                            ll_sql_con_valores = ll_sql_con_valores & CStr(p_array_partes_acabados_sel(i)).Split("|"c)(0) & "' AND c" & CStr(p_array_partes_acabados_sel(i)).Split("|"c)(1) & "='1' "
                        End If
                    Else
                        If CStr(p_array_partes_acabados_sel(i)).Split("|"c).Length = 2 Then
                            ll_sql_con_valores = ll_sql_con_valores & CStr(p_array_partes_acabados_sel(i)).Split("|"c)(0) & "' AND c" & CStr(p_array_partes_acabados_sel(i)).Split("|"c)(1) & "='1' AND"
                        End If
                    End If
                Next
            Else
                ll_sql_con_valores = ll_sql_con_valores & "[tipo]='mueble_DD',"
            End If


            ' A catalogue name with exactly three "_"-separated parts supplies the unprefixed
            ' library name and the catalogue id, e.g. "abc_12_x" gives "abc" and "12". Anything
            ' else leaves both as "libreria".
            Dim m_array_catalogoDLS As String() = p_catalogoDLS.Split("_"c)
            'buscamos la libreria sin prefijo e id_catalogo_dls
            Dim m_sin_prefijo As String = "libreria"
            Dim m_id_catalogoDLS As String = "libreria"
            If p_catalogoDLS.Trim.Length > 0 AndAlso m_array_catalogoDLS.Length = 3 Then
                m_sin_prefijo = m_array_catalogoDLS(0)
                m_id_catalogoDLS = m_array_catalogoDLS(1)
            End If
            Dim lh_valor_tarifa As New Hashtable

            lh_valor_tarifa = getValorTarifaFabricanteCatalogo(m_sin_prefijo, m_id_catalogoDLS, p_codigo)

            ' Joins the variant conditions with AND and appends ") ", which closes the "(" opened
            ' in the assembled rule string. Two entries give "e1 AND e2) ".
            If ll_array_acabados.Count > 0 Then
                ls_acabados = ""
                For i As Integer = 0 To ll_array_acabados.Count - 1
                    ls_acabados &= ll_array_acabados.Item(i) & " AND "
                Next
                ls_acabados = ls_acabados.Substring(0, ls_acabados.Length - " AND ".Length) & ") "
            End If

            ' Reuses ll_no_precio for the full rule string: finish chain, variant conditions,
            ' field values, language column, dimension terms, both library tables, the category
            ' text before t_precios=, then the marked price section. The untouched category text
            ' stays in ll_no_encontrado for the parsing further down.
            ll_no_precio = ls_y & " AND (" & ls_acabados & " AND " & ll_sql_con_valores & " ; " & ls_t_categoria_idioma & " AND " & ls_cadena_no_igual & " FROM " & ll_libreria_externa & ") " & ll_libreria_general & " AND " & ll_no_precio.Substring(0, ll_no_precio.IndexOf("t_precios=")) & " ; " & ll_con_precio

            ' The second argument selects option mode (1) or column mode (0), matching how the
            ' chains above were built.
            If ll_contiene_opciones Then
                ll_encontrado = LeerCodigoJavaScript(ll_no_precio, 1)
            Else
                ll_encontrado = LeerCodigoJavaScript(ll_no_precio, 0)
            End If

            If ll_encontrado Then
                ll_precio = GetPuntos()
                ll_codigo_mueble = CStr(CInt(GetPlus()))
                ll_precio_1 = GetPuntosMinimo()
                ll_precio_2 = GetPuntosMaximo()
                ' The reported minimum or maximum replaces the computed price when it is larger.
                If ll_precio_1 And ll_precio_1 > ll_precio Then
                    ll_precio = ll_precio_1
                End If
                If ll_precio_2 And ll_precio_2 > ll_precio Then
                    ll_precio = ll_precio_2
                End If

                ll_precio = CDbl(soloEnteros(ll_precio))

                ' Errors here are swallowed, so a malformed tariff list leaves p_precios short or
                ' empty without changing the returned price.
                Try
                    If ll_no_encontrado.IndexOf("=") > 0 Then
                        'Obtenemos la tarifa de precios que utiliza el mueble
                        Dim ll_str As String = ll_no_encontrado.Substring(0, ll_no_encontrado.IndexOf("salidas=")).Trim
                        If ll_str.IndexOf(";") > 0 Then
                            ll_str = ll_str.Substring(ll_str.IndexOf("=") + 1).Trim
                        End If

                        If ll_str.IndexOf(",") > 0 Then
                            ll_str = ll_str.Substring(0, ll_str.IndexOf("[")).Trim
                        End If

                        ' Each positive numeric entry goes through cambioSeparadorDec and
                        ' soloEnteros, and is added only if that string is not already present; a
                        ' repeated 20 adds nothing.
                        If ll_str.IndexOf(",") > 0 Then
                            'Obtenemos los precios del mueble
                            For j As Integer = 0 To ll_str.Split(","c).Length - 1
                                'Si es numerico
                                If IsNumeric(ll_str.Split(","c)(j)) Then
                                    If CDbl(ll_str.Split(","c)(j)) > 0 Then
                                        Dim ll_valor_mayor As String = CStr(soloEnteros(cambioSeparadorDec(ll_str.Split(","c)(j))))
                                        If Not p_precios.Contains(ll_valor_mayor) Then
                                            p_precios.Add(ll_valor_mayor)
                                        End If
                                    End If
                                End If
                            Next
                        Else
                            If IsNumeric(ll_str) Then
                                If CDbl(ll_str) > 0 Then
                                    Dim ll_valor_mayor As String = CStr(soloEnteros(ll_str))
                                    If Not p_precios.Contains(ll_valor_mayor) Then
                                        p_precios.Add(ll_valor_mayor)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try

                'Incrementos
                Try
                    ' Runs only when the caller passed a list. "incremento=" must appear after the
                    ' first character to be found.
                    If Not p_incrementos Is Nothing Then
                        'Buscamos si exite la clave de los incrementos
                        If ll_no_encontrado.IndexOf("incremento=") > 0 Then
                            'Obtenemos los precios de los incrementos
                            Dim ll_incrementos As String = ll_no_encontrado.Substring(0, ll_no_encontrado.IndexOf("salidas=")).Trim
                            If ll_incrementos.IndexOf("incremento=") > 0 Then
                                ll_incrementos = ll_incrementos.Substring(ll_incrementos.IndexOf("incremento=")).Trim
                                Dim l_incrementos As New ArrayList
                                l_incrementos.AddRange(ll_incrementos.Split(";"c))
                                For Each ll_data_incremento As String In l_incrementos
                                    If ll_data_incremento.IndexOf("precio_") > -1 Then
                                        p_incrementos.Add(ll_data_incremento.Replace("incremento_precio_", "").Trim)
                                    End If
                                Next
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try


                'Cargamos las demás variables
                ll_str_buscada = Marshal.PtrToStringAnsi(GetReferencia())
                ' Blank results leave the caller's code and summary as they were.
                If ll_str_buscada.Trim.Length > 0 Then
                    p_codigo = ll_str_buscada.Trim
                End If
                ll_str_descripcion = Marshal.PtrToStringAnsi(GetResumen())
                If ll_str_descripcion.Trim.Length > 0 Then
                    p_resumen = ll_str_descripcion.Trim
                End If

                'Para recuperar acabados
                ll_precios = Marshal.PtrToStringAnsi(GetTexto())
            Else
                ' No match from the evaluator means no price.
                Return 0
            End If

            Return ll_precio
        Catch ex As ThreadAbortException
        Catch ex As Exception
            ' After logging, the function falls through without a Return, so the caller receives
            ' 0.
            escribirFicheroLog(vbTab & vbTab & vbTab & ex.TargetSite.Name & vbNewLine & ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Returns the library table name for a catalogue, caching it in gg_libreria_general. On a
    ''' cache miss, the active entry of _catalogos_dls is read. That query does not depend on
    ''' p_catalogo, so every catalogue caches whatever name is active at that moment.
    ''' </summary>
    Public Shared Function getLibreriaGeneral(ByVal p_catalogo As String) As String
        Dim ll_libreria_general As String = "libreria"
        Try
            If gg_libreria_general.ContainsKey(p_catalogo) Then
                ll_libreria_general = CStr(gg_libreria_general.Item(p_catalogo))
            Else
                ' Uses gg_cnCatalogo as it is; if that connection is not open, ExecuteScalar
                ' throws and the catch returns "libreria".
                CurrentCommand = New OleDb.OleDbCommand("SELECT nombre FROM _catalogos_dls WHERE activo=1", gg_cnCatalogo)
                Dim nombre As Object = CurrentCommand.ExecuteScalar
                ' No active row falls back to the plain libreria table, and that fallback is
                ' cached too.
                If nombre Is Nothing Then
                    ll_libreria_general = "libreria"
                Else
                    ll_libreria_general = CStr(nombre)
                End If
                gg_libreria_general.Add(p_catalogo, ll_libreria_general)
            End If

            Return ll_libreria_general
        Catch ex As Exception
            escribirFicheroLog(vbTab & vbTab & ex.TargetSite.Name & vbNewLine & ex.ToString)
            ' Errors return the default without caching it, so the next call queries again.
            Return "libreria"
        End Try
    End Function

    ''' <summary>
    ''' Returns the external library table for a catalogue, cached in gg_libreria_externa. The cache
    ''' key is only the catalogue, so the p_es_decodata value of the first call decides the cached
    ''' table for every later call.
    ''' </summary>
    Public Shared Function getLibreriaExterna(ByVal p_catalogo As String, ByVal p_es_decodata As Boolean) As String
        Dim ll_libreria_externa As String = "libreria_internet"

        Try
            If gg_libreria_externa.ContainsKey(p_catalogo) Then
                ll_libreria_externa = CStr(gg_libreria_externa.Item(p_catalogo))
            Else
                ' The flag chooses which _catalogos_dls_info row applies, via t_categoria_idioma 1
                ' or 0. Empty or null table names are excluded.
                If p_es_decodata Then
                    CurrentCommand = New OleDb.OleDbCommand("SELECT tabla FROM _catalogos_dls_info WHERE tabla is not null AND tabla<>'' and t_categoria_idioma=1", gg_cnCatalogo)
                Else
                    CurrentCommand = New OleDb.OleDbCommand("SELECT tabla FROM _catalogos_dls_info WHERE tabla is not null AND tabla<>'' and t_categoria_idioma=0", gg_cnCatalogo)
                End If
                ' Unlike getLibreriaGeneral, this opens the shared catalogue connection when it is
                ' closed.
                If gg_cnCatalogo.State = ConnectionState.Closed Then
                    gg_cnCatalogo.Open()
                End If
                Dim tabla As Object = CurrentCommand.ExecuteScalar
                ' No matching row falls back to libreria_internet, and that value is cached.
                If tabla Is Nothing Then
                    ll_libreria_externa = "libreria_internet"
                Else
                    ll_libreria_externa = CStr(tabla)
                End If
                gg_libreria_externa.Add(p_catalogo, ll_libreria_externa)
            End If

            Return ll_libreria_externa
        Catch ex As Exception
            escribirFicheroLog(vbTab & vbTab & ex.TargetSite.Name & vbNewLine & ex.ToString)
            ' Errors return the default without caching, so a later call retries the query.
            Return "libreria_internet"
        End Try

    End Function

End Class
End Namespace
