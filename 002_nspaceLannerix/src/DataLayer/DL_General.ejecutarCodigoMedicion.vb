' Static lookup and parsing helpers for the partial DL_General class. The lookups read catalogue
' flags, group functions, element and group images, the licence point value and catalogue ids over
' the OleDb connections held in SharedState. Several of them cache results in SharedState
' hashtables so each key is queried once. Every query is built in the shared
' SharedState.CurrentCommand slot, so these calls should not interleave. The text helpers apply a
' signed modifier to a point value, rewrite measurement codes with the current dimensions and pass
' them to SharedState.GetCalculaMedicion, and extract PARAMETROS entries. Errors are logged
' through escribirFicheroLog and become sentinel returns such as False, "NULO", 0 or the caller's
' default.
Imports App.Text

Namespace DataLayer

Partial Public Class DL_General

#Region "Declaraciones API Limpiar memoria"
#End Region

    ''' <summary>
    ''' Caches one flag per p_catalogo in gg_es_solrilio, so the query runs only on the first call
    ''' for each name. The Boolean reaches the caller through the String return type as "True" or
    ''' "False".
    ''' </summary>
    Public Shared Function getEsSolrilio(ByVal p_catalogo As String) As String
        Dim encontrado As Boolean = False
        Try
            If SharedState.gg_es_solrilio.ContainsKey(p_catalogo) Then
                encontrado = CBool(SharedState.gg_es_solrilio.Item(p_catalogo))
            Else
                SharedState.CurrentCommand = New OleDb.OleDbCommand("SELECT es_solrilio FROM catalogos", SharedState.gg_cnCatalogo)
                ' The connection is opened only when closed and is left open for later lookups.
                If SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then SharedState.gg_cnCatalogo.Open()
                Dim resultado As Object = SharedState.CurrentCommand.ExecuteScalar()

                ' ExecuteScalar yields Nothing when no row exists, which is cached as False. A
                ' DBNull value makes CBool throw, so the catch returns False without caching and
                ' the query is retried next time.
                If resultado Is Nothing Then
                    encontrado = False
                Else
                    encontrado = CBool(resultado)
                End If

                SharedState.gg_es_solrilio.Add(p_catalogo, encontrado)
            End If
            Return encontrado
        Catch ex As System.Exception
            escribirFicheroLog("[getEsSolrilio]: " & ex.TargetSite.Name & "-" & ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The cache key joins the entity id with the trimmed, upper-cased code, for example entity
    ''' "12" and code " ab " give "12-AB". A Nothing code makes Trim throw, and the call returns
    ''' "NULO".
    ''' </summary>
    Public Shared Function getFuncion(ByVal p_ide_entidad As String, ByVal p_codigo_catalogo As String) As String
        Dim funcion As String = ""
        Dim codigo As String = ""
        Try

            codigo = p_codigo_catalogo.Trim.ToUpper
            If SharedState.gg_funcion.ContainsKey(p_ide_entidad & "-" & codigo) Then
                funcion = CStr(SharedState.gg_funcion.Item(p_ide_entidad & "-" & codigo))
            Else
                ' This lookup does not open gg_cnCatalogo itself, so the connection must already
                ' be open, otherwise ExecuteScalar throws and "NULO" is returned.
                SharedState.CurrentCommand = New OleDb.OleDbCommand("SELECT funcion FROM elementos_grupos WHERE ide_entidad=?", SharedState.gg_cnCatalogo)
                ' OleDb binds parameters by position to the ? markers, so the parameter name is
                ' ignored. A Nothing id is sent as an empty string.
                SharedState.CurrentCommand.Parameters.AddWithValue("@ide_entidad", If(p_ide_entidad, ""))
                Dim resultado As Object = SharedState.CurrentCommand.ExecuteScalar()

                If resultado Is Nothing Then
                    ' The "N" default is cached too, so a missing row is not queried again. The
                    ' "NULO" error result is never cached.
                    funcion = "N" 'Cuando no existe el registro
                Else
                    funcion = CStr(resultado)
                End If

                SharedState.gg_funcion.Add(p_ide_entidad & "-" & codigo, funcion)
            End If

            Return funcion

        Catch ex As System.Exception
            escribirFicheroLog("[getFuncion]: " & ex.TargetSite.Name & "-" & ex.ToString)
            Return "NULO"
        End Try

    End Function

    ''' <summary>
    ''' Looks up an image through a two-level cache, catalogue then reference. p_tipo 1 reads
    ''' elementos with puntos=2 into gg_catalogo_elem. p_tipo 0 reads grupos with nivel=3 into
    ''' gg_catalogo_grupo. Any other p_tipo returns Nothing without touching either cache.
    ''' </summary>
    Public Shared Function getImagenElementoGrupo(ByVal p_catalogo As String, ByVal p_refDBF As String, ByVal p_tipo As Integer) As Object
        Dim imagen As Object = Nothing
        Try
            If SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then SharedState.gg_cnCatalogo.Open()

            ' A fresh table is used when the catalogue has no cache entry yet. Otherwise ht is
            ' replaced by the cached table.
            Dim ht As Hashtable = New Hashtable()
            'p_tipo=1 es un elemento de capitulo
            If p_tipo = 1 Then
                If SharedState.gg_catalogo_elem.ContainsKey(p_catalogo) Then
                    ht = CType(SharedState.gg_catalogo_elem.Item(p_catalogo), Hashtable)
                    If ht.ContainsKey(p_refDBF) Then
                        imagen = ht.Item(p_refDBF)
                    Else
                        SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                        ' Concatenating the number yields the literal text "puntos=2", so only the
                        ' reference is a bound parameter.
                        SharedState.CurrentCommand.CommandText = "SELECT imagen FROM elementos WHERE referencia=? and puntos=" & 2 & ""
                        SharedState.CurrentCommand.Parameters.AddWithValue("@referencia", If(p_refDBF, ""))
                        imagen = SharedState.CurrentCommand.ExecuteScalar()
                    End If
                Else
                    SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                    SharedState.CurrentCommand.CommandText = "SELECT imagen FROM elementos WHERE referencia=? and puntos=" & 2 & ""
                    SharedState.CurrentCommand.Parameters.AddWithValue("@referencia", If(p_refDBF, ""))
                    imagen = SharedState.CurrentCommand.ExecuteScalar()
                End If

                ' Remove then Add overwrites the entry whether or not it existed, since
                ' Hashtable.Remove ignores a missing key. A Nothing image is stored as well, so
                ' later hits return Nothing without querying.
                ht.Remove(p_refDBF)
                ht.Add(p_refDBF, imagen)

                ' When ht came from the cache, this re-registers the same table object under the
                ' catalogue.
                SharedState.gg_catalogo_elem.Remove(p_catalogo)
                SharedState.gg_catalogo_elem.Add(p_catalogo, ht)

                'p_tipo=0 es un elemento de tipo grupo
            ElseIf p_tipo = 0 Then
                If SharedState.gg_catalogo_grupo.ContainsKey(p_catalogo) Then
                    ht = CType(SharedState.gg_catalogo_grupo.Item(p_catalogo), Hashtable)
                    If ht.ContainsKey(p_refDBF) Then
                        imagen = ht.Item(p_refDBF)
                    Else
                        SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                        SharedState.CurrentCommand.CommandText = "SELECT imagen FROM grupos WHERE codigo=? and nivel=" & 3 & ""
                        SharedState.CurrentCommand.Parameters.AddWithValue("@codigo", If(p_refDBF, ""))
                        imagen = SharedState.CurrentCommand.ExecuteScalar()
                    End If
                Else
                    SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                    SharedState.CurrentCommand.CommandText = "SELECT imagen FROM grupos WHERE codigo=? and nivel=" & 3 & ""
                    SharedState.CurrentCommand.Parameters.AddWithValue("@codigo", If(p_refDBF, ""))
                    imagen = SharedState.CurrentCommand.ExecuteScalar()
                End If

                ht.Remove(p_refDBF)
                ht.Add(p_refDBF, imagen)

                SharedState.gg_catalogo_grupo.Remove(p_catalogo)
                SharedState.gg_catalogo_grupo.Add(p_catalogo, ht)
            End If

            Return imagen

        Catch ex As System.Exception
            escribirFicheroLog("[getImagenElementoGrupo]: " & ex.TargetSite.Name & "-" & ex.ToString)
            ' The error result is the String "NULO", even though normal results are image objects
            ' or Nothing, so callers must check the type.
            Return "NULO"
        End Try

    End Function

    ''' <summary>
    ''' Adjusts p_puntos in place. With 50 points, "+20" gives 50+50*20/100=60, "X2" gives 100, "-5"
    ''' gives 45 and "S5" gives 55. Zero or negative points, unknown signs and lowercase letters
    ''' leave the value unchanged.
    ''' </summary>
    Public Shared Sub aplicarPlus(ByRef p_puntos As Double, ByVal p_plus As String)

        Dim signo As String = ""
        Dim porcentaje As Double = 0
        Try
            If p_puntos <= 0 Then Return
            'El plus es de 2 caracteres o más, el primer caracter es el signo y el resto es la cantidad.
            'Ejemplo: “+20” Se incrementa en un 20% los puntos.
            If p_plus.Trim.Length >= 2 Then
                ' The length test uses the trimmed text but Substring does not, so " +20" reads
                ' the sign as a space, which matches no case.
                signo = p_plus.Substring(0, 1)
                ' A non-numeric amount throws before any assignment, so p_puntos keeps its value
                ' after the error is logged.
                porcentaje = CType(p_plus.Substring(1), Double)

                Select Case signo
                    Case "+"
                        'El porcentaje se aplica sobre los puntos del elemento de solrilio.
                        p_puntos = p_puntos + (p_puntos * porcentaje) / 100
                    Case "X"
                        p_puntos = p_puntos * porcentaje
                    Case "-"
                        'La cantidad es la que se resta a los puntos.
                        p_puntos = p_puntos - porcentaje
                    Case "S"
                        'La cantidad es la que se suma a los puntos.
                        p_puntos = p_puntos + porcentaje
                End Select

            End If

        Catch ex As System.Exception
            escribirFicheroLog("[aplicarPlus]: " & ex.TargetSite.Name & "-" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two modes. With an empty para and a medicion containing "=", it substitutes the
    ''' current dimensions into medicion and sets the especial flags. With a para mentioning
    ''' MEDICION, it builds the code from para instead. The code from para takes priority, and the
    ''' result is rounded through redondeo.
    ''' </summary>
    Public Shared Function ejecutarCodigoMedicion(ByVal para As String, ByVal medicion As String, _
    ByVal largo As String, ByVal alto As String, ByVal fondo As String, _
    ByVal origlargo As String, ByVal origalto As String, ByVal origfondo As String, _
    ByRef especial As Boolean, ByRef especialAlto As Boolean, ByRef especialLargo As Boolean, ByRef especialFondo As Boolean, _
    ByRef resumen_medidas_medicion As String) As Double

        Dim key As String = ""
        Dim codigo_para As String = ""
        Dim parametros As String() = New String() {"LARGO", "FONDO", "ALTO"}
        Dim codigo As String()
        Dim nuevomedicion_para As String()
        ' no_medidos starts with one empty slot. The first name found reuses that slot through
        ' indice 0, and ReDim Preserve grows the array for each later name.
        Dim no_medidos(0) As String
        Dim indice As Integer = 0
        Dim medicion_codigo As Double = 0
        Dim medidas As String = ""
        Dim dim_alto As String = ""
        Dim dim_fondo As String = ""

        Try
            ' The String separator is converted to its first Char, so medicion splits on each ';'.
            nuevomedicion_para = medicion.Split(";")

            ' And evaluates every operand, so medicion must not be Nothing here. especial is reset
            ' only in this branch.
            If medicion.Trim.Length > 0 And medicion.IndexOf("=") <> -1 And para = "" Then
                especial = False
                For i As Integer = 0 To nuevomedicion_para.Length - 1
                    If nuevomedicion_para(i).Trim.Length > 0 And nuevomedicion_para(i).IndexOf("=") <> -1 Then
                        codigo = nuevomedicion_para(i).Split("=")
                        ' A "LARGO=1" entry with largo "0.8" becomes "'0.8'", and the dimension is
                        ' recorded as set by the formula. LAR, ANC and PRO entries build
                        ' centimetre summaries from the value returned by cambioSeparadorDec times
                        ' 100. ANC uses the height under the label ALT:, and PRO uses the depth
                        ' under PRF:.
                        Select Case codigo(0)
                            Case "LARGO"
                                nuevomedicion_para(i) = "'" & largo & "'"
                                ReDim Preserve no_medidos(indice)
                                no_medidos(indice) = "LARGO"
                                indice += 1
                            Case "FONDO"
                                nuevomedicion_para(i) = "'" & fondo & "'"
                                ReDim Preserve no_medidos(indice)
                                no_medidos(indice) = "FONDO"
                                indice += 1
                            Case "ALTO"
                                nuevomedicion_para(i) = "'" & alto & "'"
                                ReDim Preserve no_medidos(indice)
                                no_medidos(indice) = "ALTO"
                                indice += 1
                            Case "LAR"
                                medidas = "LAR:" & traducir("CENTIMETROS") & "=" & cambioSeparadorDec(largo) * 100
                            Case "ANC"
                                dim_alto = "ALT:" & traducir("CENTIMETROS") & "=" & cambioSeparadorDec(alto) * 100
                            Case "PRO"
                                dim_fondo = "PRF:" & traducir("CENTIMETROS") & "=" & cambioSeparadorDec(fondo) * 100
                        End Select
                    End If
                    ' Entries are concatenated with no separator, and "=" is added to any entry
                    ' lacking one. For example "LARGO=1;X" with largo "0.8" gives "'0.8'=X=".
                    key &= IIf(nuevomedicion_para(i).IndexOf("=") = -1, nuevomedicion_para(i) & "=", nuevomedicion_para(i))
                Next

                especialLargo = False
                especialFondo = False
                especialAlto = False
                ' A dimension the formula did not set counts as special when it differs from its
                ' original value. Its summary part is then cleared, with medidas belonging to the
                ' length.
                For j = 0 To parametros.Length - 1
                    'Si el parámetro no se ha definido en medicion
                    If Array.IndexOf(no_medidos, parametros(j)) = -1 Then
                        Select Case parametros(j)
                            Case "LARGO"
                                If Not largo = origlargo Then
                                    'si entra aquí es que la medición es especial
                                    especial = True
                                    especialLargo = True
                                    medidas = ""
                                End If
                            Case "FONDO"
                                If Not fondo = origfondo Then
                                    'si entra aquí es que la medición es especial
                                    especial = True
                                    especialFondo = True
                                    dim_fondo = ""
                                End If
                            Case "ALTO"
                                If Not alto = origalto Then
                                    'si entra aquí es que la medición es especial
                                    especial = True
                                    especialAlto = True
                                    dim_alto = ""
                                End If
                        End Select
                    End If
                Next
                ' The comma is appended even when all three summary parts are empty.
                resumen_medidas_medicion &= ", " & (medidas & dim_fondo & dim_alto).Trim
            End If

            ' The loop starts at 1, so the first segment of para is skipped. "DE LA MEDIDA"
            ' becomes "CENTIMETROS" before splitting.
            If para.Trim.Length > 0 And para.IndexOf("MEDICION") <> -1 And para <> "VER_CONTENIDO" Then
                Dim rep_medicion As String = para.Replace("DE LA MEDIDA", "CENTIMETROS")
                Dim nuevomedicion_para_tmp As String() = rep_medicion.Split(";")
                Dim codigo_izq As String
                For z As Integer = 1 To nuevomedicion_para_tmp.Length - 1
                    ' For an entry containing "COD" with no "=", codigo(1) does not exist, so the
                    ' exception path returns 0.
                    If nuevomedicion_para_tmp(z).Trim.Length > 0 And nuevomedicion_para_tmp(z).IndexOf("COD") <> -1 Then
                        codigo = nuevomedicion_para_tmp(z).Split("=")
                        codigo_izq = codigo(0).ToUpper
                        Select Case codigo_izq
                            Case "LARGO"
                                nuevomedicion_para_tmp(z) = "LAR=" & codigo(1)
                            Case "ANCHO"
                                nuevomedicion_para_tmp(z) = "ANC=" & codigo(1)
                            Case "PROFUNDO"
                                nuevomedicion_para_tmp(z) = "PRO=" & codigo(1)
                        End Select
                    End If
                    ' Each entry is upper-cased, ANCHO is renamed to ALTO and ';' is appended. For
                    ' example "largo=COD1" becomes "LAR=COD1;".
                    codigo_para &= (nuevomedicion_para_tmp(z)).ToUpper.Replace("ANCHO", "ALTO") & ";"
                Next
            End If

            If codigo_para.Length > 0 Then
                ' The last segment of medicion is appended, which is an empty string when medicion
                ' ends with ';'.
                codigo_para &= nuevomedicion_para(nuevomedicion_para.Length - 1)
                medicion_codigo = SharedState.GetCalculaMedicion(codigo_para)
                Return redondeo(CType(medicion_codigo, Decimal), -1)
            ElseIf key.Length > 0 Then
                medicion_codigo = SharedState.GetCalculaMedicion(key)
                Return redondeo(CType(medicion_codigo, Decimal), -1)
            Else
                Return 0
            End If

        Catch ex As Exception
            escribirFicheroLog("[ejecutarCodigoMedicion]: " & ex.TargetSite.Name & "-" & ex.ToString)
            ' On error the ByRef flags and summary may already be partly updated.
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Carriage returns also act as separators, so each line or ';' segment becomes its own row.
    ''' Rows starting with an apostrophe or // are skipped. "A=1;'x;B=2" gives "PARAMETROS=A=1,
    ''' PARAMETROS=B=2, ". The result is "NADA" when every row was skipped and "NO" when there is no
    ''' ';' or the input is "PUNTOS".
    ''' </summary>
    Public Shared Function getParametros(ByVal p_para As String) As String
        Dim filas As String()
        Dim parametros As String = ""

        Try
            If p_para.Trim.Length > 0 And p_para.IndexOf(";") <> -1 And p_para <> "PUNTOS" Then
                Dim rep_parametros As String = p_para.Replace(vbCr, ";")

                'Obtener los parámetros. Dentro de parámetros los delimitaré por coma.
                filas = rep_parametros.Split(";")
                For Each parametro In filas
                    'Elimino las líneas de comentario
                    If parametro.Trim.StartsWith(Chr(39)) Then Continue For
                    If parametro.Trim.StartsWith("//") Then Continue For
                    If parametro.Trim.Length <> 0 Then
                        ' The row is kept untrimmed, so surrounding spaces stay in the output.
                        parametros &= "PARAMETROS" & "=" & parametro & ", "
                    End If
                Next

                If parametros.Trim.Length > 0 Then
                    Return parametros
                Else
                    Return "NADA"
                End If
            Else
                Return "NO"
            End If
        Catch ex As System.Exception
            escribirFicheroLog("[getParametros]: " & ex.TargetSite.Name & "-" & ex.ToString)
            Return "NULO"
        End Try

    End Function

    ''' <summary>
    ''' Spaces act as separators too, so tokens split on whitespace and ';'. The first token
    ''' starting with p_nombre returns the text after its first '='. For "PARAMETROS X=5 Y=7" and
    ''' p_nombre "Y", the result is "7".
    ''' </summary>
    Public Shared Function getValorParametros(ByVal p_para As String, ByVal p_nombre As String, ByVal p_valor As String) As String
        Dim filas As String()
        Try
            If p_para.Trim.Length > 0 And p_para.IndexOf("PARAMETROS") <> -1 And p_para <> "MEDICION" Then
                Dim rep_parametros As String = p_para.Replace(" ", ";")

                filas = rep_parametros.Split(";")
                For Each parametro In filas
                    'Elimino las líneas de comentario
                    If parametro.Trim.StartsWith(Chr(39)) Then Continue For
                    If parametro.Trim.StartsWith("//") Then Continue For

                    ' StartsWith is a prefix test, so the name "X" also matches "XL=3". A matching
                    ' token without '=' is returned whole, because IndexOf gives -1 and Substring
                    ' starts at 0.
                    If parametro.Trim.Length <> 0 AndAlso parametro.StartsWith(p_nombre) Then
                        Return parametro.Substring(parametro.IndexOf("=") + 1)
                    End If
                Next
            End If
            Return p_valor

        Catch ex As System.Exception
            escribirFicheroLog("[getValorParametros]: " & ex.TargetSite.Name & "-" & ex.ToString)
            Return p_valor
        End Try

    End Function

    ''' <summary>
    ''' Returns 1.0 when LICENCIA has no row. A DBNull value fails the cast, so the catch also
    ''' returns 1.0.
    ''' </summary>
    Public Shared Function getValorPunto() As Double
        Dim punto As Double = 1.0

        Try

            SharedState.CurrentCommand = New OleDb.OleDbCommand("SELECT PUNTO FROM LICENCIA", SharedState.gg_cnLanneRix)
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
            ' ExecuteScalar runs twice, once to test for a row and once to read it.
            If Not SharedState.CurrentCommand.ExecuteScalar Is Nothing Then punto = CType(SharedState.CurrentCommand.ExecuteScalar, Double)

            Return punto 'por defecto 1.0

        Catch ex As System.Exception
            escribirFicheroLog("[getValorPunto]: " & ex.TargetSite.Name & "-" & ex.ToString)
            Return punto
        End Try

    End Function

    ''' <summary>
    ''' Returns -1 when no catalogue matches or the query fails. As in getValorPunto, the query runs
    ''' twice.
    ''' </summary>
    Public Shared Function getIdCatalogo(ByVal p_catalogo As String) As Integer
        Dim resultado As Integer = -1
        Try
            SharedState.CurrentCommand = New OleDb.OleDbCommand("SELECT id_catalogo FROM CATALOGOS WHERE catalogo=?", SharedState.gg_cnLanneRix)
            SharedState.CurrentCommand.Parameters.AddWithValue("@catalogo", If(p_catalogo, ""))
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
            If Not SharedState.CurrentCommand.ExecuteScalar Is Nothing Then resultado = CType(SharedState.CurrentCommand.ExecuteScalar, Integer)

            Return resultado

        Catch ex As System.Exception
            escribirFicheroLog("[getIdCatalogo]: " & ex.TargetSite.Name & "-" & ex.ToString)
            Return resultado
        End Try

    End Function

End Class

End Namespace
