' Inserts detail-line rows for an order id and dated amount rows for a presupuesto id into the
' main database through OleDb, and loads configuration rows from the catalog database into shared
' hashtables. All three methods work through SharedState. The two insert methods build their
' command in the shared CurrentCommand on gg_cnLanneRix, opening that connection only when it is
' closed and leaving it open. guardarFilasStyle reads from gg_cnCatalogo and refills the
' gg_filas_* tables. Every method catches its own exceptions and logs them with escribirFicheroLog
' instead of throwing, so callers see failure only as a zero result or as empty or partial tables.
Imports System.Text
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports nspaceLannerix.BE
Imports nspaceLannerix.BC
Imports nspaceLannerix.LN
Imports System.Runtime.InteropServices
Imports App.Text
Imports Lookup

Namespace DataLayer

Partial Public Class DL_General

    ''' <summary>
    ''' Inserts one detail line and returns the integer from a follow-up scalar query on the same
    ''' connection. It returns 0 when anything throws, because ultimoID keeps its default. Numbers
    ''' arrive as strings: blank dimensions become NULL, monetary values are first rounded to
    ''' gg_decimales_importes places, and decimals pass through cambioSeparadorDec before binding.
    ''' </summary>
    Public Shared Function insertarLineasDetallePedido(ByVal id_pedido As Int32, ByVal catalogo As String, ByVal id_catalogo As Integer, _
                                                       ByVal ref As String, ByVal refDBF As String, ByVal res As String, _
                                                       ByVal res_especial As String, ByVal res_parametrico As String, ByVal des As String, _
                                                       ByVal obs As String, _
                                                       ByVal alto As String, ByVal largo As String, ByVal fondo As String, _
                                                       ByVal origalto As String, ByVal origlargo As String, ByVal origfondo As String, ByVal cantidad As String, _
                                                       ByVal id_padre As Integer, ByVal aca_pri As Integer, ByVal aca_asp As Integer, ByVal aca_comb As Integer, _
                                                       ByVal decoentity As String, ByVal tipo As Integer, ByVal especial As Boolean, ByVal oculto As Boolean, _
                                                       ByVal style As String, ByVal precio As String, ByVal importe As String, ByVal importe_especial As String, ByVal importe_neto As String, _
                                                       ByVal punto As String, ByVal plus As String, ByVal medicion As String, ByVal sim_x As String, ByVal sim_z As String, _
                                                       ByVal dto As String, ByVal unidad As String, ByVal acabados As String, ByVal photo() As Byte, _
                                                       ByVal parametros As String, ByVal formula_medicion As String, _
                                                       ByVal precioGrupo As String, ByVal importeGrupo As String, ByVal importeNetoGrupo As String, _
                                                       ByVal precio_minimo As String, ByVal precio_maximo As String, ByVal orden_global As String, ByVal nombre_catalogo As String, _
                                                       ByVal orden_dls As String, ByVal posicion As String, ByVal ordenacion_lineas As String, ByVal id_linea_detalle As Integer) As Integer
        ' Stays 0 unless both the insert and the scalar query succeed, so 0 is the value callers
        ' get on failure.
        Dim ultimoID As Integer

        Try

            ' Replacing the shared CurrentCommand discards whatever command other code left there;
            ' every parameter below is added to this new instance.
            SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand

            ' OleDb binds parameters by position, not by name, so the order of the Add calls from
            ' here down must match the placeholders in the command text loaded below; the names
            ' serve only as labels.
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@idp", OleDbType.Integer)).Value = id_pedido
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@cat", OleDbType.VarChar)).Value = catalogo
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@idc", OleDbType.Integer)).Value = id_catalogo
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ref", OleDbType.VarChar)).Value = ref
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@rDBF", OleDbType.VarChar)).Value = refDBF
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@res", OleDbType.VarChar)).Value = res
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@res_esp", OleDbType.VarChar)).Value = res_especial
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@res_par", OleDbType.VarChar)).Value = res_parametrico
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@des", OleDbType.VarChar)).Value = des
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@obs", OleDbType.LongVarChar)).Value = obs


            ' A blank or whitespace-only dimension is stored as NULL rather than zero; a Nothing
            ' string would throw on Trim and end in the catch, returning 0.
            If alto.Trim.Length = 0 Then
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@alt", OleDbType.Double)).Value = DBNull.Value
            Else
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@alt", OleDbType.Double)).Value = cambioSeparadorDec(alto)
            End If

            If largo.Trim.Length = 0 Then
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@larg", OleDbType.Double)).Value = DBNull.Value
            Else
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@larg", OleDbType.Double)).Value = cambioSeparadorDec(largo)
            End If

            If fondo.Trim.Length = 0 Then
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@fon", OleDbType.Double)).Value = DBNull.Value
            Else
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@fon", OleDbType.Double)).Value = cambioSeparadorDec(fondo)
            End If

            ' The original dimensions follow the same blank-to-NULL rule as the current ones.
            If origalto.Trim.Length = 0 Then
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@alte_orig", OleDbType.Double)).Value = DBNull.Value
            Else
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@alte_orig", OleDbType.Double)).Value = cambioSeparadorDec(origalto)
            End If

            If origlargo.Trim.Length = 0 Then
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@larg_orig", OleDbType.Double)).Value = DBNull.Value
            Else
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@larg_orig", OleDbType.Double)).Value = cambioSeparadorDec(origlargo)
            End If
            If origfondo.Trim.Length = 0 Then
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@fond_orig", OleDbType.Double)).Value = DBNull.Value
            Else
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@fond_orig", OleDbType.Double)).Value = cambioSeparadorDec(origfondo)
            End If

            ' Monetary strings are parsed with CType, which follows the current culture, then
            ' rounded to gg_decimales_importes places and written back as strings. Unlike the
            ' dimensions, a blank value here throws, so the whole insert is skipped and the result
            ' is 0.
            precio = redondeo(CType(precio, Decimal), SharedState.gg_decimales_importes)
            importe = redondeo(CType(importe, Decimal), SharedState.gg_decimales_importes)
            importe_neto = redondeo(CType(importe_neto, Decimal), SharedState.gg_decimales_importes)
            punto = redondeo(CType(punto, Decimal), SharedState.gg_decimales_importes)

            precioGrupo = redondeo(CType(precioGrupo, Decimal), SharedState.gg_decimales_importes)
            importeGrupo = redondeo(CType(importeGrupo, Decimal), SharedState.gg_decimales_importes)
            importeNetoGrupo = redondeo(CType(importeNetoGrupo, Decimal), SharedState.gg_decimales_importes)

            ' cantidad, sim_x, sim_z and ordenacion_lineas are assigned as strings to
            ' integer-typed parameters, so their conversion happens when the command runs rather
            ' than here.
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@uni", OleDbType.Integer)).Value = cantidad
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@idp2", OleDbType.Integer)).Value = id_padre
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@acap", OleDbType.Integer)).Value = aca_pri
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@acaa", OleDbType.Integer)).Value = aca_asp
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@acac", OleDbType.Integer)).Value = aca_comb
            ' decoentity is converted before execution, so a blank or non-numeric value throws at
            ' this point and the method returns 0 without inserting.
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ent", OleDbType.Integer)).Value = CType(decoentity, Integer)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@tipo", OleDbType.Integer)).Value = tipo
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@esp", OleDbType.Boolean)).Value = especial
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@style", OleDbType.VarChar)).Value = style
            ' The amounts rounded above are bound as Double only after cambioSeparadorDec has
            ' processed their string form.
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@pre", OleDbType.Double)).Value = cambioSeparadorDec(precio)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@imp", OleDbType.Double)).Value = cambioSeparadorDec(importe)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@imp_net", OleDbType.Double)).Value = cambioSeparadorDec(importe_neto)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@pv", OleDbType.Double)).Value = cambioSeparadorDec(punto)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@plus", OleDbType.VarChar)).Value = cambioSeparadorDec(plus)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@medicion", OleDbType.VarChar)).Value = medicion
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@simX", OleDbType.Integer)).Value = sim_x
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@simZ", OleDbType.Integer)).Value = sim_z
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@dto", OleDbType.Double)).Value = cambioSeparadorDec(dto)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@unidad", OleDbType.VarChar)).Value = unidad
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@acs", OleDbType.LongVarChar)).Value = acabados

            ' A missing photo is stored as NULL. Otherwise the parameter size is set to the array
            ' length, so the whole image is sent as one long binary value.
            If photo Is Nothing Then
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@photo", OleDbType.LongVarBinary, 0)).Value = DBNull.Value
            Else
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@photo", OleDbType.LongVarBinary, photo.Length)).Value = photo
            End If

            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@param", OleDbType.VarChar)).Value = parametros
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@formula_medicion", OleDbType.VarChar)).Value = formula_medicion

            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@prec_grupo", OleDbType.Double)).Value = cambioSeparadorDec(precioGrupo)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@imp_grupo", OleDbType.Double)).Value = cambioSeparadorDec(importeGrupo)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@imp_net_grupo", OleDbType.Double)).Value = cambioSeparadorDec(importeNetoGrupo)

            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@precio_minimo", OleDbType.Double)).Value = cambioSeparadorDec(precio_minimo)
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@precio_maximo", OleDbType.Double)).Value = cambioSeparadorDec(precio_maximo)
            ' orden_global is the only text value trimmed before binding.
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@orden_global", OleDbType.VarChar)).Value = orden_global.Trim
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ordenDLS", OleDbType.VarChar)).Value = orden_dls
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@nombre_catalogo", OleDbType.VarChar)).Value = nombre_catalogo
            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ordenacion_lineas", OleDbType.Integer)).Value = ordenacion_lineas

            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@linea_oculta", OleDbType.Integer)).Value = oculto

            SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@id_linea_detalle", OleDbType.Integer)).Value = id_linea_detalle

            ' Command text comes from the lookup tables, and its placeholders must line up
            ' one-to-one with the parameter list built above.
            SharedState.CurrentCommand.CommandText = App.Text.LookupTables.GetString(741581040)

            ' The connection is opened lazily and left open, so the follow-up query and later
            ' calls reuse it.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()

            SharedState.CurrentCommand.ExecuteNonQuery()

            ' A fresh command replaces the insert command, so the scalar query runs without the
            ' insert's parameters, on the same connection right after the insert.
            SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
            SharedState.CurrentCommand.CommandText = LookupTables3.GetString(741580942)

            ' The Object result is converted to Int32 implicitly. A NULL or non-numeric result
            ' throws, and the function then returns 0 even though the row was already inserted.
            Dim cont As Int32 = SharedState.CurrentCommand.ExecuteScalar
            ultimoID = cont

        Catch ex As Exception
            ' The log entry joins a fixed prefix, the name of the method that threw and the full
            ' exception text; nothing is rethrown to the caller.
            escribirFicheroLog(SymbolTable.GetString(741581121) & ex.TargetSite.Name & DelimiterTable.GetString(741581287) & ex.ToString)
        End Try

        Return ultimoID

    End Function

    ''' <summary>
    ''' Inserts one amount-and-date row for a presupuesto, choosing between two statements by
    ''' p_promocion, with the amount rounded to gg_decimales_importes places in both. Failures are
    ''' only logged, so the caller gets no sign that nothing was written.
    ''' </summary>
    Public Shared Sub insertarEntregaCuenta(ByVal p_id_presupuesto As Integer, ByVal p_id_entrega As Integer, ByVal p_fecha_entrega As DateTime, ByVal p_importe As Decimal, ByVal p_promocion As Boolean, ByVal p_id_promocion As Integer)
        Try

            SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand

            ' The promotion statement takes five positional parameters: it forces the delivery id
            ' to 0 and adds p_id_promocion. The other statement takes four and uses p_id_entrega.
            If p_promocion Then  'Si viene de una promocion
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@id_pto", OleDbType.Integer)).Value = p_id_presupuesto
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@id_entrega", OleDbType.Integer)).Value = 0
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@fecha", OleDbType.Date)).Value = p_fecha_entrega
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@importe", OleDbType.Double)).Value = redondeo(p_importe, SharedState.gg_decimales_importes)
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@id_promocion", OleDbType.Double)).Value = p_id_promocion
                SharedState.CurrentCommand.CommandText = TextTables.GetString(741581029)
            Else
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@id_pto", OleDbType.Integer)).Value = p_id_presupuesto
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@id_entrega", OleDbType.Integer)).Value = p_id_entrega
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@fecha", OleDbType.Date)).Value = p_fecha_entrega
                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@importe", OleDbType.Double)).Value = redondeo(p_importe, SharedState.gg_decimales_importes)
                SharedState.CurrentCommand.CommandText = DelimiterTable.GetString(741581055)
            End If

            ' As in the detail-line insert, the main connection is opened only if closed and is
            ' left open afterwards.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()

            SharedState.CurrentCommand.ExecuteNonQuery()

        Catch ex As Exception
            escribirFicheroLog(App.Text.LookupTables.GetString(741581127) + ex.TargetSite.Name & Delimiters.GetString(741581088) & ex.ToString)
        End Try
    End Sub


    'Cargar en hashtables (GG_filas_A, GG_filas_B y GG_filas_C) la configuracion de los ficheros A, B & C
    Public Shared Sub guardarFilasStyle()
        ' Default configuration text, parsed when the catalog query does not yield a byte array.
        Dim sTextoConfig As String = DelimiterTable.GetString(741581131)

        Try

            ' All seven tables are replaced before any query runs. Earlier contents are therefore
            ' lost even if loading fails, and callers then see empty tables.
            SharedState.gg_filas_A = New Hashtable
            SharedState.gg_filas_C = New Hashtable
            SharedState.gg_filas_B = New Hashtable
            SharedState.gg_filas_T = New Hashtable
            SharedState.gg_filas_L = New Hashtable
            SharedState.gg_filas_P = New Hashtable
            SharedState.gg_filas_VT = New Hashtable

            ' Reads from the catalog connection, not the main one used by the insert methods, and
            ' opens it only if it is closed.
            If SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then SharedState.gg_cnCatalogo.Open()
            Dim cm = SharedState.gg_cnCatalogo.CreateCommand

            cm.CommandText = Lexicon.GetString(741581030)

            ' TryCast yields Nothing for NULL or any non-byte-array result. In that case the query
            ' is tried once more, and if that also fails the default text above is parsed instead.
            Dim binario() As Byte = TryCast(cm.ExecuteScalar(), Byte())
            If binario Is Nothing Then binario = TryCast(cm.ExecuteScalar(), Byte())

            If Not binario Is Nothing Then
                Dim enc As New System.Text.UTF8Encoding
                ' The stored bytes are decoded as UTF-8 text.
                sTextoConfig = enc.GetString(binario)
            End If

            ' The parsing below trims each piece, so stray spaces or line-break characters around
            ' a row, its key and its value do not reach the tables.
            Dim aFilas As String() = sTextoConfig.Split(ControlChars.CrLf)

            ' The first non-blank character of a row picks the table, and rows starting with any
            ' other character are ignored. Each row has its own Try, so a malformed row or a
            ' duplicate key (Hashtable.Add throws) is skipped silently and the first entry for
            ' that key is kept.
            For Each sFila As String In aFilas
                Try
                    If sFila.Trim.Length > 0 Then
                        Select Case sFila.Trim.Substring(0, 1)
                            Case "A"
                                ' The key of an A row starts two characters after the first @ and
                                ' ends at the next =, and the value is everything after the first
                                ' =. For A@xKEY=VAL, @ is at index 1, so the key text starts at
                                ' index 3 and gives KEY, and the value is VAL.
                                SharedState.gg_filas_A.Add(sFila.Trim.Substring(sFila.Trim.IndexOf("@") + 2).Split("=")(0), sFila.Trim.Substring(sFila.Trim.IndexOf("=") + 1))
                            Case "B"
                                ' B, C, T and V rows use the text before the first = as key and
                                ' the text after the first : as value, so B1=x:y gives key B1 and
                                ' value y. With no = the Substring call throws and the row is
                                ' skipped. With no :, IndexOf returns -1, so the whole row becomes
                                ' the value.
                                SharedState.gg_filas_B.Add(sFila.Substring(0, sFila.IndexOf("=")).Trim, sFila.Substring(sFila.IndexOf(":") + 1).Trim)
                            Case "C"
                                SharedState.gg_filas_C.Add(sFila.Substring(0, sFila.IndexOf("=")).Trim, sFila.Substring(sFila.IndexOf(":") + 1).Trim)
                            Case "T"
                                SharedState.gg_filas_T.Add(sFila.Substring(0, sFila.IndexOf("=")).Trim, sFila.Substring(sFila.IndexOf(":") + 1).Trim)
                            Case "L"
                                ' L rows end the key at the first # instead of =, with the value
                                ' again taken after the first :.
                                SharedState.gg_filas_L.Add(sFila.Substring(0, sFila.IndexOf("#")).Trim, sFila.Substring(sFila.IndexOf(":") + 1).Trim)
                            Case "P"
                                ' P rows reverse the delimiters: the key is the text before the
                                ' first :, and the value is the text after the first =.
                                SharedState.gg_filas_P.Add(sFila.Substring(0, sFila.IndexOf(":")).Trim, sFila.Substring(sFila.IndexOf("=") + 1).Trim)
                            Case "V"
                                ' Every row starting with V goes to gg_filas_VT.
                                SharedState.gg_filas_VT.Add(sFila.Substring(0, sFila.IndexOf("=")).Trim(), sFila.Substring(sFila.IndexOf(":") + 1).Trim())
                        End Select
                    End If

                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
            ' Only failures outside the per-row loop reach this log. The tables created above
            ' remain in place, possibly empty.
            escribirFicheroLog(SymbolTable.GetString(741581121) + ex.TargetSite.Name & Lexicon.GetString(741581163) & ex.ToString)
        End Try
    End Sub

End Class

End Namespace
