' Builds a DatosDLS result for one catalog reference. It reads the reference's rows over the
' shared OleDb catalog connection, then turns style slots, cut formulas and finish families into
' variable text, an ordered list and an order string. These are joined with dimensions, libraries,
' tariffs and parameters into one text for LeerCodigoJavaScript. When that call returns True,
' points, texts and measurement are read back through the Get* functions. Most earlier failures
' return a DatosDLS whose error flag is True plus a message. Commands and readers share
' gg_cnCatalogo, CurrentCommand and gg_dr, and the normal flow closes each reader before the next
' command runs.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.IO
Imports nspaceLannerix.Lannerix
Imports App.Text
Imports Lookup

Namespace DataLayer
Partial Public Class DL_General

    ''' <summary>
    ''' The six size strings are normalised to point decimals below, and largo, fondo and alto are
    ''' compared as text against origlargo, origfondo and origalto to build lookup keys. style holds
    ''' the slot values split below. sim_x and sim_z are joined into one symmetry key.
    ''' p_cortes_familias_acabados is a list of entries separated by semicolons, with fields
    ''' separated by commas. especial and the three ByRef especial flags are handed to
    ''' ejecutarCodigoMedicion, and the three flags are also copied into every DatosDLS built here.
    ''' </summary>
    Public Shared Function getDatosDLS(ByVal catalogo As String, ByVal codigo_fabricante As String, ByVal codigo_catalogo As String, ByVal ref As String, ByVal [style] As String, ByVal sim_x As String, ByVal sim_z As String, ByVal alto As String, ByVal largo As String, ByVal fondo As String, ByVal origalto As String, ByVal origlargo As String, ByVal origfondo As String, ByVal para As String, ByRef especial As Boolean, ByVal grupo_elemento As String, ByVal tabla_nombre_catalogo As Boolean, ByVal p_cortes_familias_acabados As String, ByVal p_cortes_acabados As String, ByRef especialAlto As Boolean, ByRef especialLargo As Boolean, ByRef especialFondo As Boolean) As DatosDLS

        ' esSolrilio stays False until getEsSolrilio runs, so the failure results built before
        ' that call always report False for it, whatever the catalog is.
        Dim esSolrilio As Boolean = False
        ' codGrupElem stays 0 when grupo_elemento matches neither of the two values tested below,
        ' and that 0 is then used as-is in the reference query.
        Dim codGrupElem As Integer = 0
        ' Collects one text entry per style slot or lookup, in the order they are produced; at the
        ' end the entries are joined into s_lista_json in that same order.
        Dim lista_orden_iny_med As ArrayList
        Dim datos_dls As DatosDLS
        Dim i_fila As Integer

        ' d_puntos, the minimum, the maximum and the special increment stay 0 unless
        ' LeerCodigoJavaScript succeeds, so every failure result carries zeros in those places.
        Dim d_puntos As Double = 0
        Dim s_plus As String = Delimiters.GetString(741581135)
        Dim d_puntos_minimo As Double = 0
        Dim d_puntos_maximo As Double = 0
        Dim d_incremento_especial As Double = 0
        Dim s_resumen As String = String.Empty
        Dim s_referencia As String = String.Empty
        Dim s_texto As String = String.Empty
        Dim s_fase_construc_virtual As String = String.Empty
        ' The three special-size texts start from fixed table texts and are replaced by
        ' GetEspecialAlto, GetEspecialAncho and GetEspecialFondo only on the success path.
        Dim s_especial_alto As String = LookupTables3.GetString(741581135)
        Dim s_especial_ancho As String = SymbolTable.GetString(741581149)
        Dim s_especial_fondo As String = Lexicon.GetString(741581126)
        Dim s_descripcion_catalogo_caract_idioma_trad As String = String.Empty
        Dim s_descripcion_catalogo_idioma_trad As String = String.Empty
        ' DSFormula is filled only when the price group code is not 0; otherwise it stays empty
        ' and no formula processing happens.
        Dim DSFormula As New DataSet
        Dim s_libreria_general As String = String.Empty
        Dim libreriaexterna As String = String.Empty
        Dim s_parametros As String = String.Empty
        ' Holds the raw scalar from the price group query; only a missing row (Nothing) is treated
        ' as a failure before it is converted with CInt.
        Dim cod_grupo_precio As Object = Nothing
        Dim o_codigo As Object = Nothing
        ' o_mando is set once from a fixed text and never changed; it is passed with CStr into the
        ' success result.
        Dim o_mando As Object = LookupTables2.GetString(741581151)
        Dim s_funcion As Object = Nothing
        Dim s_fase_construc As String = String.Empty
        Dim s_cod_tipo_material As String = String.Empty
        Dim planchabase As String = String.Empty
        Dim s_sim_xz As String = String.Empty
        Dim s_condicion As String = String.Empty
        Dim s_codigo As String = String.Empty
        Dim b_codigo_ok As Boolean = False
        Dim array_signos() As String = Nothing
        Dim s_inyeccion As String = String.Empty
        Dim s_variables As String = String.Empty
        Dim s_lista_json As String = String.Empty
        Dim s_tipo_revestimiento As String = String.Empty
        Dim s_unidad As String = String.Empty
        ' s_medicion keeps this starting text unless one of the measurement routes near the end
        ' evaluates a formula.
        Dim s_medicion As String = Lookup.LookupTables.GetText(741581142)
        ' str_material keeps this starting text unless grupo_elemento selects the element case,
        ' where the material query can replace it.
        Dim str_material As String = Tables.GetString(741581156)
        Dim s_materiales As String = String.Empty
        Dim s_cod_simbolo As String = String.Empty
        Dim s_dimensiones As String = String.Empty
        Dim s_formula_medicion As String = App.Text.LookupTables.GetString(741581147)
        Dim s_tarifa_1 As String = DelimiterTable.GetString(741581131)
        Dim s_tarifa_2 As String = LookupTables3.GetString(741581135)
        Dim s_tarifa_3 As String = SymbolTable.GetString(741581149)
        ' Starts True and is replaced by GetIgnoraIncrementoEspecial only after a successful run,
        ' so every failure result passes True in its place.
        Dim b_ignora_incremento As Boolean = True
        ' Counts the entries added by the style loop and then by the default lookups; the default
        ' path uses it as the next entry number, so its entries continue after the style slots.
        Dim num_signos As Integer = 0

        Dim b_funcion_libre As Boolean
        Dim b_libre As Boolean
        Dim b_inyectado As Boolean
        Dim b_buscar As Boolean
        Dim nivel As Short
        Dim s_tarifas As String
        Dim tarifas As Hashtable
        Dim s_libreria As String
        Dim s_codigo_final As String
        Dim s_codigo_js As String
        Dim s_orden As String
        Dim s_parametros_para As String
        Dim s_prefijo As String
        Dim s_resto As String
        Dim res_camp_vir_fase_constr As Object
        ' A 2-by-n table: row 0 holds the value used as s_codigo in the cut queries, and row 1
        ' holds the type that the cut cases switch on and that the style queries filter by.
        Dim array_formulas(,) As String
        Dim b_hay_cortes As Boolean
        Dim ordenMostrar As Integer
        Dim s_tipo_material_corte As String
        Dim dr_medida As OleDbDataReader
        Dim dr_dimension As OleDbDataReader
        Dim dr_familia As OleDbDataReader
        Dim dr_familia2 As OleDbDataReader
        Dim dr As OleDbDataReader
        Dim s_clave_dim As String
        Dim s_dim_largo As String
        Dim s_dim_fondo As String
        Dim s_dim_alto As String
        Dim array_familias() As String
        Dim s_familia As String
        Dim datos_familia() As String
        Dim array_familias2() As String
        Dim s_familia2 As String
        Dim datos_familia2() As String
        Dim s_tipo_material As String
        Dim s_clave_dim2 As String
        Dim s_dim_largo2 As String
        Dim s_dim_fondo2 As String
        Dim s_dim_alto2 As String
        Dim array_familias3() As String
        Dim s_familia3 As String
        Dim datos_familia3() As String
        Dim array_familias4() As String
        Dim s_familia4 As String
        Dim datos_familia4() As String

        Try
            ' Decimal commas are replaced by points in all six size strings, so the text
            ' comparisons below and the size text in s_dimensiones share one format; for example
            ' "12,5" becomes "12.5". Any other separator setting leaves the strings untouched.
            If gg_separador_decimal = "," Then
                alto = alto.Replace(gg_separador_decimal, ".")
                largo = largo.Replace(gg_separador_decimal, ".")
                fondo = fondo.Replace(gg_separador_decimal, ".")
                origalto = origalto.Replace(gg_separador_decimal, ".")
                origlargo = origlargo.Replace(gg_separador_decimal, ".")
                origfondo = origfondo.Replace(gg_separador_decimal, ".")
            End If

            lista_orden_iny_med = New ArrayList

            ' The shared catalog connection is opened on demand and left open; nothing in this
            ' method closes it.
            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If

            ' The catalog path is the catalog folder setting followed directly by catalogo, with
            ' no separator inserted between them, so the folder text has to end with one for the
            ' file check to succeed.
            Dim iCatalogo As New FileInfo(gg_rutaCatalogosLanneRix & catalogo)
            If iCatalogo.Exists = False Then
                Dim msgError As String = "El fichero de catálogo " & gg_rutaCatalogosLanneRix & catalogo & " no existe. " & vbCrLf
                ' Failure result: zero points, fixed texts in the text slots, the three especial
                ' flags echoed back, b_ignora_incremento and esSolrilio as they stand, then True
                ' in the 26th argument and the message in the 27th.
                datos_dls = New DatosDLS(0, Lookup.LookupTables.GetText(741581125), 0, 0, Lexicon.GetString(741581126), LookupTables2.GetString(741581151), Lexicon.GetString(741581126), LookupTables2.GetString(741581151), Lexicon.GetString(741581126), LookupTables2.GetString(741581151), Lexicon.GetString(741581126), LookupTables2.GetString(741581151), Lexicon.GetString(741581126), 0, TextTables.GetString(741581123), LookupTables3.GetString(741581146), TextTables.GetString(741581166), LookupTables3.GetString(741581146), especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, Tables.GetString(741581146), DelimiterTable.GetString(741581131), True, msgError, d_incremento_especial)
                Return datos_dls
            End If

            'obtenemos el código de grupo elemento
            If grupo_elemento = SymbolTable.GetString(741581018) Then
                codGrupElem = TIPOS.ELEMENTO
                Try
                    CurrentCommand = gg_cnCatalogo.CreateCommand()
                    CurrentCommand.CommandText = Lexicon.GetString(741581010) & Replace(ref, "'", "''") & LookupTables3.GetString(741581034)
                    Dim o_material As Object = CurrentCommand.ExecuteScalar
                    If o_material Is System.DBNull.Value Then
                        str_material = Lookup.LookupTables.GetText(741581142)
                    ElseIf o_material Is Nothing Then
                        str_material = Lexicon.GetString(741581137)
                    Else
                        str_material = CStr(o_material)
                    End If
                Catch ex As Exception
                End Try
            ElseIf grupo_elemento = LookupTables3.GetString(741581032) Then
                codGrupElem = TIPOS.GRUPO
            End If

            ' The reference row is looked up by the escaped ref together with codGrupElem; with no
            ' rows the reader is closed and a failure result naming both values is returned.
            CurrentCommand = gg_cnCatalogo.CreateCommand()
            CurrentCommand.CommandText = SymbolTable.GetString(741581015) & Replace(ref, "'", "''") & DelimiterTable.GetString(741581030) & codGrupElem
            gg_dr = CurrentCommand.ExecuteReader
            If Not gg_dr.HasRows Then
                Dim msgError As String = App.Text.LookupTables.GetString(741581029) & ref & LookupTables3.GetString(741581028) & ref & Lexicon.GetString(741581038) & codGrupElem & Lexicon.GetString(741581039)
                datos_dls = New DatosDLS(0, Tables.GetString(741581146), 0, 0, Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), 0, Delimiters.GetString(741581135), SymbolTable.GetString(741581141), Delimiters.GetString(741581167), SymbolTable.GetString(741581141), especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, TextTables.GetString(741581123), LookupTables3.GetString(741581135), True, msgError, d_incremento_especial)
                gg_dr.Close()
                Return datos_dls
            End If
            ' Only the first row is read. Its stored reference replaces ref, so every later query,
            ' message and the dimension text use the catalog's form of the reference instead of
            ' the caller's. s_parametros goes through CInt for traducir when the translated
            ' description column is not NULL, so it must then hold an integer.
            If gg_dr.Read Then
                s_parametros = gg_dr(Delimiters.GetString(741581050))
                s_referencia = gg_dr.Item(Lexicon.GetString(741581028))
                ref = s_referencia
                If gg_dr(LookupTables3.GetString(741581052)) IsNot DBNull.Value Then
                    s_descripcion_catalogo_caract_idioma_trad = traducir(SymbolTable.GetString(741581028), CInt(s_parametros), gg_dr.Item(Lexicon.GetString(741581026)), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                End If
                If gg_dr(Lookup.LookupTables.GetText(741581051)) IsNot DBNull.Value Then
                    s_descripcion_catalogo_idioma_trad = gg_dr(DelimiterTable.GetString(741581049))
                End If
                ' A NULL coating type becomes a fixed text; this value later decides, together
                ' with the unit, whether a measurement formula is evaluated or only kept as text.
                If gg_dr(TextTables.GetString(741581054)) Is DBNull.Value Then
                    s_tipo_revestimiento = Delimiters.GetString(741581135)
                Else
                    s_tipo_revestimiento = gg_dr.Item(App.Text.LookupTables.GetString(741581025))
                End If
            End If
            gg_dr.Close()

            Try
                ' The virtual construction phase is queried only when tabla_nombre_catalogo is
                ' True, with grupo_elemento placed into the query text three times and
                ' s_parametros at the end. NULL, no row and any exception each map to a separate
                ' fixed text; when the flag is False the phase stays empty.
                If tabla_nombre_catalogo Then
                    CurrentCommand = gg_cnCatalogo.CreateCommand()
                    CurrentCommand.CommandText = Lookup.LookupTables.GetText(741581048) & grupo_elemento & App.Text.LookupTables.GetString(741581049) & grupo_elemento & Lookup.LookupTables.GetText(741581046) & grupo_elemento & App.Text.LookupTables.GetString(741581046) & s_parametros
                    res_camp_vir_fase_constr = CurrentCommand.ExecuteScalar
                    If res_camp_vir_fase_constr Is System.DBNull.Value Then
                        s_fase_construc_virtual = App.Text.LookupTables.GetString(741581147)
                    ElseIf res_camp_vir_fase_constr Is Nothing Then
                        s_fase_construc_virtual = LookupTables2.GetString(741581151)
                    Else
                        s_fase_construc_virtual = CStr(res_camp_vir_fase_constr)
                    End If
                End If
            Catch ex As Exception
                s_fase_construc_virtual = SymbolTable.GetString(741581149)
            End Try

            ' getFuncion gets s_parametros and the manufacturer and catalog codes joined by a
            ' fixed separator; its result is an object later called late-bound through CallByName.
            ' A blank result is not treated as an error: the method returns zero points with the
            ' descriptions, reference, material and phase already read, and the error flag False.
            s_funcion = getFuncion(s_parametros, codigo_fabricante & Lexicon.GetString(741581127) & codigo_catalogo)
            If s_funcion.ToString.Trim.Length = 0 Then
                datos_dls = New DatosDLS(0, Lookup.LookupTables.GetText(741581125), 0, 0, s_descripcion_catalogo_caract_idioma_trad, s_descripcion_catalogo_idioma_trad, s_referencia, s_medicion, s_tipo_revestimiento, s_formula_medicion, s_fase_construc_virtual, codigo_fabricante, codigo_catalogo, str_material, Delimiters.GetString(741581135), SymbolTable.GetString(741581141), Delimiters.GetString(741581167), SymbolTable.GetString(741581141), especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, TextTables.GetString(741581123), LookupTables3.GetString(741581135), False, App.Text.LookupTables.GetString(741581147), d_incremento_especial)
                Return datos_dls
            End If

            ' esSolrilio must be known before getLibreriaExterna, which takes it as an argument.
            ' It must also be known before the loops below, which number entries differently
            ' depending on it.
            s_libreria_general = getLibreriaGeneral(catalogo)
            esSolrilio = getEsSolrilio(catalogo)
            libreriaexterna = getLibreriaExterna(catalogo, esSolrilio)

            ' The price group code comes from a scalar query on the escaped grupo_elemento and
            ' s_parametros; a missing row (Nothing) returns a failure result naming the reference
            ' and the group.
            CurrentCommand = gg_cnCatalogo.CreateCommand()
            CurrentCommand.CommandText = App.Text.LookupTables.GetString(741581041) & Replace(grupo_elemento, "'", "''") & DelimiterTable.GetString(741580942) & s_parametros
            cod_grupo_precio = CurrentCommand.ExecuteScalar
            If cod_grupo_precio Is Nothing Then
                Dim msgError As String = TextTables.GetString(741581046) & ref & LookupTables2.GetString(741580938) & grupo_elemento & Lexicon.GetString(741581047) & CStr(cod_grupo_precio) & Lexicon.GetString(741581039)
                datos_dls = New DatosDLS(0, Tables.GetString(741581146), 0, 0, Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581133), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581133), Lookup.LookupTables.GetText(741581142), App.Text.LookupTables.GetString(741581133), especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, Lexicon.GetString(741581126), LookupTables2.GetString(741581151), True, msgError, d_incremento_especial)
                Return datos_dls
            End If

            ' s_orden starts from a fixed text and grows by one segment for each entry that is
            ' given a position.
            s_orden = Lookup.LookupTables.GetText(741581125)
            ' A price group of 0 skips all formula, style and cut processing: s_variables ends up
            ' holding only the header added later, s_orden keeps its starting text and
            ' s_lista_json stays empty.
            If CInt(cod_grupo_precio) <> 0 Then
                ' All formula rows for the price group are loaded into DSFormula through the
                ' shared adapter gg_ad; when none come back a failure result naming the reference
                ' and group is returned.
                gg_ad = New OleDbDataAdapter(Lookup.LookupTables.GetText(741580933) & CStr(cod_grupo_precio) & DelimiterTable.GetString(741580932), gg_cnCatalogo)
                gg_ad.Fill(DSFormula, TextTables.GetString(741581043))
                If DSFormula.Tables(DelimiterTable.GetString(741580933)).Rows.Count = 0 Then
                    Dim msgError As String = LookupTables3.GetString(741580955) & ref & Lexicon.GetString(741580930) & CStr(cod_grupo_precio) & Lexicon.GetString(741581039)
                    datos_dls = New DatosDLS(0, Tables.GetString(741581146), 0, 0, Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), 0, Delimiters.GetString(741581135), SymbolTable.GetString(741581141), Delimiters.GetString(741581167), SymbolTable.GetString(741581141), especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, TextTables.GetString(741581123), LookupTables3.GetString(741581135), True, msgError, d_incremento_especial)
                    Return datos_dls
                End If

                'extraemos las formulas del ds y los insertamos en un array
                array_formulas = Nothing
                For i_fila = 0 To DSFormula.Tables(DelimiterTable.GetString(741580933)).Rows.Count - 1
                    ' ReDim Preserve may only grow the last dimension, so the table is laid out as
                    ' (field, row) and widened by one column per data row; with three rows it ends
                    ' as array_formulas(1, 2).
                    ReDim Preserve array_formulas(1, i_fila)
                    array_formulas(0, i_fila) = DSFormula.Tables(TextTables.GetString(741581043)).Rows(i_fila).Item(SymbolTable.GetString(741580933))
                    array_formulas(1, i_fila) = DSFormula.Tables(LookupTables2.GetString(741580956)).Rows(i_fila).Item(Lookup.LookupTables.GetText(741581063))
                Next

                ' Style slots are processed only when style is not blank. Slots line up with
                ' formulas by position, so slot i filters by array_formulas(1, i) and uses
                ' array_formulas(0, i) in its second query.
                If style.Trim.Length > 0 Then
                    array_signos = Split(style.Trim, Lookup.LookupTables.GetText(741581287))
                    ordenMostrar = 0
                    Try
                        ' Solrilio numbering is 1-based (i_signo + 1) and the other mode is
                        ' 0-based. Keep both forms in step when changing either.
                        For i_signo As Integer = 0 To array_signos.Length - 1
                            ' A slot value of -1 skips both lookups and adds fixed entries. Any
                            ' other value must convert with CDbl; a non-numeric value, or a slot
                            ' index beyond the formula count, raises an exception that the empty
                            ' Catch below swallows, ending the loop with the entries built so far.
                            If CDbl(array_signos(i_signo)) <> -1 Then
                                CurrentCommand = gg_cnCatalogo.CreateCommand()
                                ' The slot value and the formula type select the row giving the
                                ' construction phase and the material type; with no row the reader
                                ' is closed and the whole method returns a failure result.
                                CurrentCommand.CommandText = LookupTables2.GetString(741580954) & array_signos(i_signo) & SymbolTable.GetString(741580928) & array_formulas(1, i_signo) & LookupTables3.GetString(741581112)
                                gg_dr = CurrentCommand.ExecuteReader
                                If Not gg_dr.HasRows Then
                                    Dim msgError As String = LookupTables2.GetString(741580955) & ref & DelimiterTable.GetString(741580954) & array_signos(i_signo) & Lookup.LookupTables.GetText(741580948) & array_formulas(1, i_signo) & Lexicon.GetString(741581039)
                                    datos_dls = New DatosDLS(0, Tables.GetString(741581146), 0, 0, Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581133), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581133), Lookup.LookupTables.GetText(741581142), App.Text.LookupTables.GetString(741581133), especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, Lexicon.GetString(741581126), LookupTables2.GetString(741581151), True, msgError, d_incremento_especial)
                                    gg_dr.Close()
                                    Return datos_dls
                                End If
                                If gg_dr.Read Then
                                    ' The phase read here becomes part of the next query in the
                                    ' same slot, and the lower-cased material type goes into the
                                    ' list entry and into s_materiales.
                                    s_fase_construc = gg_dr(Tables.GetString(741580917))
                                    s_cod_tipo_material = gg_dr(LookupTables3.GetString(741580945)).ToString.ToLower
                                End If
                                gg_dr.Close()

                                CurrentCommand = gg_cnCatalogo.CreateCommand()
                                ' When comprobarColumnasBBDD reports True, the query variant whose
                                ' row also carries the free flag is used and b_libre is read from
                                ' that row; otherwise every entry counts as not free.
                                If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, Delimiters.GetString(741580901), SymbolTable.GetString(741580954)) Then
                                    CurrentCommand.CommandText = TextTables.GetString(741580952) & array_formulas(0, i_signo) & Tables.GetString(741580988) & s_fase_construc & DelimiterTable.GetString(741580951)
                                    b_funcion_libre = True
                                Else
                                    CurrentCommand.CommandText = Lookup.LookupTables.GetText(741580944) & array_formulas(0, i_signo) & Lexicon.GetString(741580951) & s_fase_construc & LookupTables2.GetString(741580949)
                                    b_funcion_libre = False
                                End If

                                gg_dr = CurrentCommand.ExecuteReader
                                If gg_dr.HasRows Then
                                    If gg_dr.Read Then
                                        planchabase = gg_dr(LookupTables2.GetString(741581096))
                                        ' The symbol is upper-cased here, so the list entries and
                                        ' s_materiales always carry it in upper case.
                                        s_cod_simbolo = CStr(gg_dr(Lookup.LookupTables.GetText(741580959))).ToUpper
                                        If b_funcion_libre Then
                                            b_libre = gg_dr(Lookup.LookupTables.GetText(741581050))
                                        Else
                                            b_libre = False
                                        End If
                                        ' In both modes each found row appends one variable
                                        ' definition numbered by slot index and one list entry
                                        ' holding the symbol, base value and material type; only
                                        ' the numbering base and the fixed texts around the values
                                        ' differ.
                                        If esSolrilio Then
                                            s_variables &= SymbolTable.GetString(741580949) & (i_signo + 1) & LookupTables2.GetString(741580944) & planchabase & Lexicon.GetString(741581263)
                                            lista_orden_iny_med.Add(Lookup.LookupTables.GetText(741580971) & s_cod_simbolo & App.Text.LookupTables.GetString(741580956) & planchabase & Lookup.LookupTables.GetText(741580928) & s_cod_tipo_material & App.Text.LookupTables.GetString(741580944))
                                            ' Free entries still add variables and list entries
                                            ' but get no position in s_orden. ordenMostrar counts
                                            ' only non-free entries. For example, entries free,
                                            ' normal, normal give positions 0 and 1 in the plain
                                            ' mode, or 1 and 2 in Solrilio mode.
                                            If Not b_libre Then
                                                s_orden &= (ordenMostrar + 1) & Delimiters.GetString(741581173) & planchabase & SymbolTable.GetString(741581072)
                                                ordenMostrar += 1
                                            End If
                                        Else
                                            s_variables &= LookupTables3.GetString(741581039) & i_signo & LookupTables3.GetString(741580967) & planchabase & TextTables.GetString(741581281)
                                            lista_orden_iny_med.Add(Delimiters.GetString(741580973) & s_cod_simbolo & SymbolTable.GetString(741581016) & planchabase & Delimiters.GetString(741581010) & s_cod_tipo_material & SymbolTable.GetString(741581014))
                                            If Not b_libre Then
                                                s_orden &= ordenMostrar & Tables.GetString(741581271) & planchabase & DelimiterTable.GetString(741581287)
                                                ordenMostrar += 1
                                            End If
                                        End If
                                        ' num_signos advances for every slot that read a row or
                                        ' took the -1 branch, free or not, so it counts list
                                        ' entries rather than positions in s_orden.
                                        num_signos += 1
                                    End If
                                End If
                                gg_dr.Close()
                            Else
                                ' A -1 slot always adds a fixed variable text, an order segment
                                ' and a fixed list entry, numbered by the 0-based i_signo even in
                                ' Solrilio mode.
                                s_variables &= Delimiters.GetString(741580970) & i_signo & Lexicon.GetString(741580973)
                                s_orden &= i_signo & TextTables.GetString(741580974)
                                lista_orden_iny_med.Add(Tables.GetString(741580979))
                                num_signos += 1
                            End If
                            ' s_materiales is appended for every slot that reaches this line,
                            ' including -1 slots and slots whose second query read no row; values
                            ' not refreshed in this pass are left from the previous slot, or are
                            ' the empty starting values for the first slot.
                            s_materiales &= s_cod_simbolo & App.Text.LookupTables.GetString(741580972) & s_cod_tipo_material & Lookup.LookupTables.GetText(741581138)
                        Next
                    Catch ex As Exception
                    End Try
                    ' When the searched text sits at the very end of s_materiales, exactly one
                    ' character is removed from the end.
                    If s_materiales.LastIndexOf(LookupTables3.GetString(741581295)) = s_materiales.Length - 1 Then
                        s_materiales = s_materiales.Substring(0, s_materiales.Length - 1)
                    End If
                End If

                b_hay_cortes = False
                ' b_hay_cortes is set as soon as any formula type equals one of four codes; that
                ' single match sends all formulas through the cut cases instead of the default
                ' lookups.
                For i_col As Integer = 0 To array_formulas.GetUpperBound(1)
                    If array_formulas(1, i_col) = Tables.GetString(741580977) Or array_formulas(1, i_col) = Delimiters.GetString(741580967) Or array_formulas(1, i_col) = SymbolTable.GetString(741580970) Or array_formulas(1, i_col) = Delimiters.GetString(741580965) Then
                        b_hay_cortes = True
                        Exit For
                    End If
                Next

                If b_hay_cortes Then
                    ' sim_x and sim_z are joined in that order, so swapping them gives a different
                    ' key.
                    s_sim_xz = sim_x & sim_z
                    ' array_formulas.Length counts both rows, so halving it gives the formula
                    ' count: 3 formulas give a Length of 6 and indices 0 to 2. Each formula type
                    ' falls into at most one case, and other types add nothing.
                    For i_formula As Integer = 0 To array_formulas.Length / 2 - 1
                        s_tipo_material_corte = Tables.GetString(741581146)
                        Select Case array_formulas(1, i_formula)
                            ' Symmetry cut: the joined key picks one of four conditions. If it
                            ' matches none, s_condicion and s_codigo keep the values of an earlier
                            ' formula or their empty starting values. s_cod_simbolo is not read
                            ' here, so the list entry carries the symbol left by the previous
                            ' step.
                            Case LookupTables2.GetString(741580969)
                                planchabase = 0
                                Select Case s_sim_xz
                                    Case LookupTables3.GetString(741580988)
                                        s_condicion = Lexicon.GetString(741580966)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case App.Text.LookupTables.GetString(741580964)
                                        s_condicion = LookupTables3.GetString(741580987)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case Delimiters.GetString(741580963)
                                        s_condicion = App.Text.LookupTables.GetString(741580962)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case Tables.GetString(741581645)
                                        s_condicion = Delimiters.GetString(741580961)
                                        s_codigo = array_formulas(0, i_formula)
                                End Select
                                CurrentCommand = New OleDbCommand(LookupTables3.GetString(741580985) & s_codigo & s_condicion, gg_cnCatalogo)
                                dr_medida = CurrentCommand.ExecuteReader
                                If dr_medida.Read Then
                                    planchabase = dr_medida(Lookup.LookupTables.GetText(741581252))
                                    s_tipo_material_corte = dr_medida(LookupTables3.GetString(741580945)).ToString.ToLower
                                End If
                                dr_medida.Close()
                                ' In VB a String compared with Nothing is equal when it is empty,
                                ' so an empty base value read from the row becomes "0".
                                If planchabase = Nothing Then
                                    planchabase = 0
                                End If
                                ' Entries follow the style loop's pattern but are numbered by
                                ' formula index, plus one in Solrilio mode. The order segment is
                                ' added only when the base value differs from a fixed text, so
                                ' such an entry gets a variable and a list entry but no position.
                                If esSolrilio Then
                                    s_variables &= DelimiterTable.GetString(741580960) & (i_formula + 1) & TextTables.GetString(741580963) & planchabase & LookupTables3.GetString(741581108)
                                    lista_orden_iny_med.Add(SymbolTable.GetString(741581019) & s_cod_simbolo & Delimiters.GetString(741580980) & planchabase & SymbolTable.GetString(741581017) & s_tipo_material_corte & Delimiters.GetString(741580978))
                                    If planchabase <> DelimiterTable.GetString(741581164) Then
                                        s_orden &= (i_formula + 1) & LookupTables3.GetString(741581295) & planchabase & TextTables.GetString(741581152)
                                    End If
                                Else
                                    s_variables &= Delimiters.GetString(741580970) & i_formula & Delimiters.GetString(741580976) & planchabase & SymbolTable.GetString(741581289)
                                    lista_orden_iny_med.Add(Lexicon.GetString(741580990) & s_cod_simbolo & LookupTables2.GetString(741581038) & planchabase & Lexicon.GetString(741580830) & s_tipo_material_corte & LookupTables2.GetString(741581028))
                                    If planchabase <> LookupTables3.GetString(741581146) Then
                                        s_orden &= i_formula & Delimiters.GetString(741581173) & planchabase & SymbolTable.GetString(741581072)
                                    End If
                                End If

                            Case LookupTables2.GetString(741581645)
                                ' Dimension cut: largo, fondo and alto each get one of two markers
                                ' depending on whether they equal their originals, and the three
                                ' markers form a key with eight combinations, each mapped to its
                                ' own condition. The comparison is textual, so "10" against "10.0"
                                ' counts as changed.
                                If largo = origlargo Then
                                    s_dim_largo = LookupTables2.GetString(741581166)
                                Else
                                    s_dim_largo = Tables.GetString(741581187)
                                End If
                                If fondo = origfondo Then
                                    s_dim_fondo = Tables.GetString(741581156)
                                Else
                                    s_dim_fondo = SymbolTable.GetString(741581129)
                                End If
                                If alto = origalto Then
                                    s_dim_alto = SymbolTable.GetString(741581141)
                                Else
                                    s_dim_alto = App.Text.LookupTables.GetString(741581307)
                                End If
                                s_clave_dim = s_dim_largo & s_dim_fondo & s_dim_alto
                                Select Case s_clave_dim
                                    Case Delimiters.GetString(741581642)
                                        s_condicion = App.Text.LookupTables.GetString(741581646)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case Lookup.LookupTables.GetText(741581639)
                                        s_condicion = TextTables.GetString(741581643)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case LookupTables3.GetString(741581636)
                                        s_condicion = Lexicon.GetString(741581647)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case LookupTables2.GetString(741581634)
                                        s_condicion = DelimiterTable.GetString(741581639)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case Tables.GetString(741581675)
                                        s_condicion = Delimiters.GetString(741581637)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case Lexicon.GetString(741581643)
                                        s_condicion = Tables.GetString(741581668)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case LookupTables3.GetString(741581635)
                                        s_condicion = Lexicon.GetString(741581640)
                                        s_codigo = array_formulas(0, i_formula)
                                    Case App.Text.LookupTables.GetString(741581638)
                                        s_condicion = LookupTables3.GetString(741581633)
                                        s_codigo = array_formulas(0, i_formula)
                                End Select
                                CurrentCommand = New OleDbCommand(Tables.GetString(741581666) & s_codigo & s_condicion, gg_cnCatalogo)
                                dr_dimension = CurrentCommand.ExecuteReader
                                ' When no row matches, the base value is reset to 0 and the symbol
                                ' and material to fixed texts, so no value from an earlier formula
                                ' reaches this entry.
                                If dr_dimension.Read Then
                                    planchabase = dr_dimension(LookupTables2.GetString(741581096))
                                    s_cod_simbolo = CStr(dr_dimension(Tables.GetString(741581262))).ToUpper
                                    s_tipo_material_corte = dr_dimension(Delimiters.GetString(741580926)).ToString.ToLower
                                Else
                                    planchabase = 0
                                    s_cod_simbolo = Lexicon.GetString(741581126)
                                    s_tipo_material_corte = Lookup.LookupTables.GetText(741581125)
                                End If
                                dr_dimension.Close()
                                If planchabase = Nothing Then
                                    planchabase = 0
                                End If
                                If esSolrilio Then
                                    s_variables &= LookupTables2.GetString(741581658) & (i_formula + 1) & Lookup.LookupTables.GetText(741581662) & planchabase & App.Text.LookupTables.GetString(741581032)
                                    lista_orden_iny_med.Add(DelimiterTable.GetString(741581632) & s_cod_simbolo & Tables.GetString(741581639) & planchabase & DelimiterTable.GetString(741580992) & s_tipo_material_corte & Tables.GetString(741581694))
                                    If planchabase <> LookupTables2.GetString(741581166) Then
                                        s_orden &= (i_formula + 1) & App.Text.LookupTables.GetString(741580909) & planchabase & Lookup.LookupTables.GetText(741581287)
                                    End If
                                Else
                                    s_variables &= Tables.GetString(741581690) & i_formula & Tables.GetString(741581689) & planchabase & DelimiterTable.GetString(741581292)
                                    lista_orden_iny_med.Add(LookupTables3.GetString(741581658) & s_cod_simbolo & TextTables.GetString(741581011) & planchabase & LookupTables3.GetString(741580970) & s_tipo_material_corte & TextTables.GetString(741581633))
                                    If planchabase <> App.Text.LookupTables.GetString(741581133) Then
                                        s_orden &= i_formula & Tables.GetString(741581271) & planchabase & DelimiterTable.GetString(741581287)
                                    End If
                                End If

                            Case TextTables.GetString(741581662)
                                ' Family cut: a blank list, or one equal to a fixed text, adds
                                ' nothing. Otherwise entries are scanned until the first whose
                                ' first field, trimmed and upper-cased, equals either of two
                                ' codes. Its second and third fields form the key, tried together
                                ' first and, with no rows, the second field alone: fields ab and
                                ' cd try ABCD, then AB. A matching entry with fewer than three
                                ' fields raises an exception caught by the outer Catch.
                                If p_cortes_familias_acabados.Trim.Length > 0 And Not (p_cortes_familias_acabados.Trim = Lexicon.GetString(741581137)) Then
                                    array_familias = p_cortes_familias_acabados.Split(";"c)
                                    s_familia = TextTables.GetString(741581123)
                                    For i_fam As Integer = 0 To array_familias.Length - 1
                                        datos_familia = array_familias(i_fam).Split(","c)
                                        If datos_familia(0).Trim.ToUpper = LookupTables3.GetString(741581257) Or datos_familia(0).Trim.ToUpper = Tables.GetString(741581310) Then
                                            s_familia = datos_familia(1).Trim.ToUpper & datos_familia(2).Trim.ToUpper
                                            s_codigo = array_formulas(0, i_formula)
                                            CurrentCommand = New OleDbCommand(App.Text.LookupTables.GetString(741581661) & s_codigo & Lookup.LookupTables.GetText(741581659) & Replace(s_familia, "'", "''") & App.Text.LookupTables.GetString(741581101), gg_cnCatalogo)
                                            dr_familia = CurrentCommand.ExecuteReader
                                            If Not dr_familia.HasRows Then
                                                dr_familia.Close()
                                                s_familia = datos_familia(1).Trim.ToUpper
                                                CurrentCommand = New OleDbCommand(Delimiters.GetString(741581651) & s_codigo & SymbolTable.GetString(741581632) & Replace(s_familia, "'", "''") & Delimiters.GetString(741581155), gg_cnCatalogo)
                                                dr_familia = CurrentCommand.ExecuteReader
                                            End If
                                            ' If neither query returns a row, planchabase and
                                            ' s_cod_simbolo keep their values from an earlier
                                            ' step, and only the material type is the default set
                                            ' at the start of this formula.
                                            If dr_familia.Read Then
                                                planchabase = dr_familia(DelimiterTable.GetString(741581108))
                                                s_cod_simbolo = CStr(dr_familia(Delimiters.GetString(741581116))).ToUpper
                                                s_tipo_material_corte = dr_familia(App.Text.LookupTables.GetString(741581658)).ToString.ToLower
                                            End If
                                            dr_familia.Close()
                                            If planchabase = Nothing Then
                                                planchabase = 0
                                            End If
                                            If esSolrilio Then
                                                s_variables &= LookupTables2.GetString(741581658) & (i_formula + 1) & Lookup.LookupTables.GetText(741581662) & planchabase & App.Text.LookupTables.GetString(741581032)
                                                lista_orden_iny_med.Add(DelimiterTable.GetString(741581632) & s_cod_simbolo & Tables.GetString(741581639) & planchabase & DelimiterTable.GetString(741580992) & s_tipo_material_corte & Tables.GetString(741581694))
                                                If planchabase <> LookupTables2.GetString(741581166) Then
                                                    s_orden &= (i_formula + 1) & App.Text.LookupTables.GetString(741580909) & planchabase & Lookup.LookupTables.GetText(741581287)
                                                End If
                                            Else
                                                s_variables &= Tables.GetString(741581690) & i_formula & Tables.GetString(741581689) & planchabase & DelimiterTable.GetString(741581292)
                                                lista_orden_iny_med.Add(LookupTables3.GetString(741581658) & s_cod_simbolo & TextTables.GetString(741581011) & planchabase & LookupTables3.GetString(741580970) & s_tipo_material_corte & TextTables.GetString(741581633))
                                                If planchabase <> App.Text.LookupTables.GetString(741581133) Then
                                                    s_orden &= i_formula & Tables.GetString(741581271) & planchabase & DelimiterTable.GetString(741581287)
                                                End If
                                            End If
                                            ' Only the first matching entry is used; later entries
                                            ' with the same code are ignored.
                                            Exit For
                                        End If
                                    Next
                                End If

                            Case Delimiters.GetString(741580965)
                                ' Second family cut: same scan with a single accepted code, but
                                ' the fallback key is the third field alone, so fields ab and cd
                                ' try ABCD and then CD.
                                If p_cortes_familias_acabados.Trim.Length > 0 And Not (p_cortes_familias_acabados.Trim = Lookup.LookupTables.GetText(741581142)) Then
                                    array_familias2 = p_cortes_familias_acabados.Split(";"c)
                                    s_familia2 = LookupTables2.GetString(741581151)
                                    For i_fam2 As Integer = 0 To array_familias2.Length - 1
                                        datos_familia2 = array_familias2(i_fam2).Split(","c)
                                        If datos_familia2(0).Trim.ToUpper = Lexicon.GetString(741581658) Then
                                            s_familia2 = datos_familia2(1).Trim.ToUpper & datos_familia2(2).Trim.ToUpper
                                            s_codigo = array_formulas(0, i_formula)
                                            CurrentCommand = New OleDbCommand(LookupTables2.GetString(741581676) & s_codigo & Lexicon.GetString(741581659) & Replace(s_familia2, "'", "''") & LookupTables2.GetString(741581257), gg_cnCatalogo)
                                            dr_familia2 = CurrentCommand.ExecuteReader
                                            ' The first reader is closed before the fallback query
                                            ' is issued on the same connection.
                                            If Not dr_familia2.HasRows Then
                                                dr_familia2.Close()
                                                s_familia2 = datos_familia2(2).Trim.ToUpper
                                                CurrentCommand = New OleDbCommand(TextTables.GetString(741581675) & s_codigo & LookupTables3.GetString(741581671) & Replace(s_familia2, "'", "''") & TextTables.GetString(741581089), gg_cnCatalogo)
                                                dr_familia2 = CurrentCommand.ExecuteReader
                                            End If
                                            If dr_familia2.Read Then
                                                planchabase = dr_familia2(App.Text.LookupTables.GetString(741581247))
                                                s_cod_simbolo = CStr(dr_familia2(TextTables.GetString(741580931))).ToUpper
                                                s_tipo_material_corte = dr_familia2(LookupTables2.GetString(741580910)).ToString.ToLower
                                            End If
                                            dr_familia2.Close()
                                            If planchabase = Nothing Then
                                                planchabase = 0
                                            End If
                                            If esSolrilio Then
                                                s_variables &= Delimiters.GetString(741580970) & (i_formula + 1) & Lexicon.GetString(741581657) & planchabase & LookupTables2.GetString(741581090)
                                                lista_orden_iny_med.Add(App.Text.LookupTables.GetString(741581672) & s_cod_simbolo & Lookup.LookupTables.GetText(741581677) & planchabase & App.Text.LookupTables.GetString(741581010) & s_tipo_material_corte & Lookup.LookupTables.GetText(741581674))
                                                If planchabase <> Delimiters.GetString(741581167) Then
                                                    s_orden &= (i_formula + 1) & LookupTables2.GetString(741581141) & planchabase & Lexicon.GetString(741581163)
                                                End If
                                            Else
                                                s_variables &= Lookup.LookupTables.GetText(741581670) & i_formula & Lookup.LookupTables.GetText(741581662) & planchabase & App.Text.LookupTables.GetString(741581032)
                                                lista_orden_iny_med.Add(DelimiterTable.GetString(741581632) & s_cod_simbolo & Tables.GetString(741581639) & planchabase & DelimiterTable.GetString(741580992) & s_tipo_material_corte & Tables.GetString(741581694))
                                                If planchabase <> LookupTables2.GetString(741581166) Then
                                                    s_orden &= i_formula & Lookup.LookupTables.GetText(741581138) & planchabase & App.Text.LookupTables.GetString(741581131)
                                                End If
                                            End If
                                            Exit For
                                        End If
                                    Next
                                End If
                        End Select
                    Next
                Else
                    ' Default path when no cut codes are present. Up to four lookups follow:
                    ' symmetry, dimension key, and two kinds of family entry. Each found row adds
                    ' one entry and advances num_signos, so numbering continues after the style
                    ' slots. For example, after 2 slots the next entry is numbered 2 in plain mode
                    ' or 3 in Solrilio mode.
                    s_tipo_material = Tables.GetString(741581146)
                    ' Default symmetry lookup: same four-way key as the cut case but without a
                    ' formula code in the query. An unmatched key reuses s_condicion from any
                    ' earlier step. s_tipo_material starts from a fixed text and is replaced only
                    ' from a read row.
                    s_sim_xz = sim_x & sim_z
                    Select Case s_sim_xz
                        Case Delimiters.GetString(741581677)
                            s_condicion = App.Text.LookupTables.GetString(741581694)
                        Case App.Text.LookupTables.GetString(741580964)
                            s_condicion = LookupTables3.GetString(741580987)
                        Case LookupTables3.GetString(741581665)
                            s_condicion = Lexicon.GetString(741581651)
                        Case Lexicon.GetString(741581649)
                            s_condicion = Tables.GetString(741581569)
                    End Select
                    CurrentCommand = New OleDbCommand(Lexicon.GetString(741581678) & s_condicion, gg_cnCatalogo)
                    dr = CurrentCommand.ExecuteReader
                    ' The entry is added only when the query returns rows, so a missing symmetry
                    ' row moves every later default entry down by one: after 2 style slots the
                    ' dimension entry then gets 2 instead of 3 in plain mode.
                    If dr.HasRows Then
                        If dr.Read Then
                            planchabase = dr(TextTables.GetString(741581239))
                            s_cod_simbolo = CStr(dr(Lexicon.GetString(741580934))).ToUpper
                            s_tipo_material = dr(Tables.GetString(741580914)).ToString.ToLower
                        End If
                        If planchabase = Nothing Then
                            planchabase = 0
                        End If
                        If esSolrilio Then
                            s_variables &= Lookup.LookupTables.GetText(741581670) & (num_signos + 1) & Delimiters.GetString(741580976) & planchabase & SymbolTable.GetString(741581289)
                            lista_orden_iny_med.Add(Lexicon.GetString(741580990) & s_cod_simbolo & LookupTables2.GetString(741581038) & planchabase & Lexicon.GetString(741580830) & s_tipo_material & LookupTables2.GetString(741581028))
                            If planchabase <> LookupTables3.GetString(741581146) Then
                                s_orden &= (num_signos + 1) & App.Text.LookupTables.GetString(741580909) & planchabase & Lookup.LookupTables.GetText(741581287)
                            End If
                        Else
                            s_variables &= Tables.GetString(741581690) & num_signos & SymbolTable.GetString(741581652) & planchabase & Delimiters.GetString(741581253)
                            lista_orden_iny_med.Add(LookupTables2.GetString(741581030) & s_cod_simbolo & Lexicon.GetString(741580928) & planchabase & LookupTables2.GetString(741581031) & s_tipo_material & Lexicon.GetString(741581675))
                            If planchabase <> TextTables.GetString(741581166) Then
                                s_orden &= num_signos & App.Text.LookupTables.GetString(741580909) & planchabase & Lookup.LookupTables.GetText(741581287)
                            End If
                        End If
                        num_signos += 1
                    End If
                    dr.Close()

                    ' Same three-marker dimension key as in the cut case, with its own marker and
                    ' condition texts and a query without a formula code.
                    If largo = origlargo Then
                        s_dim_largo2 = DelimiterTable.GetString(741581164)
                    Else
                        s_dim_largo2 = Delimiters.GetString(741581200)
                    End If
                    If fondo = origfondo Then
                        s_dim_fondo2 = Delimiters.GetString(741581167)
                    Else
                        s_dim_fondo2 = Lookup.LookupTables.GetText(741581284)
                    End If
                    If alto = origalto Then
                        s_dim_alto2 = Lookup.LookupTables.GetText(741581142)
                    Else
                        s_dim_alto2 = LookupTables3.GetString(741581162)
                    End If
                    s_clave_dim2 = s_dim_largo2 & s_dim_fondo2 & s_dim_alto2
                    Select Case s_clave_dim2
                        Case App.Text.LookupTables.GetString(741581684)
                            s_condicion = LookupTables3.GetString(741581686)
                        Case DelimiterTable.GetString(741581649)
                            s_condicion = SymbolTable.GetString(741581653)
                        Case LookupTables3.GetString(741581636)
                            s_condicion = Lexicon.GetString(741581647)
                        Case Lexicon.GetString(741581668)
                            s_condicion = Tables.GetString(741581586)
                        Case Tables.GetString(741581675)
                            s_condicion = Delimiters.GetString(741581637)
                        Case Delimiters.GetString(741581693)
                            s_condicion = App.Text.LookupTables.GetString(741581683)
                        Case App.Text.LookupTables.GetString(741581680)
                            s_condicion = LookupTables3.GetString(741581682)
                        Case LookupTables3.GetString(741581683)
                            s_condicion = Lexicon.GetString(741581667)
                    End Select
                    CurrentCommand = New OleDbCommand(LookupTables3.GetString(741581681) & s_condicion, gg_cnCatalogo)
                    dr = CurrentCommand.ExecuteReader
                    If dr.HasRows Then
                        If dr.Read Then
                            planchabase = dr(Lookup.LookupTables.GetText(741581252))
                            s_cod_simbolo = CStr(dr(LookupTables3.GetString(741581583))).ToUpper
                            s_tipo_material = dr(Lexicon.GetString(741580960)).ToString.ToLower
                        Else
                            ' This reset applies only when rows exist but none can be read; with
                            ' no rows at all, nothing is added and num_signos is unchanged.
                            planchabase = 0
                            s_cod_simbolo = App.Text.LookupTables.GetString(741581147)
                            s_tipo_material = DelimiterTable.GetString(741581131)
                        End If
                        If planchabase = Nothing Then
                            planchabase = 0
                        End If
                        If esSolrilio Then
                            s_variables &= Lookup.LookupTables.GetText(741581670) & (num_signos + 1) & Delimiters.GetString(741580976) & planchabase & SymbolTable.GetString(741581289)
                            lista_orden_iny_med.Add(Lexicon.GetString(741580990) & s_cod_simbolo & LookupTables2.GetString(741581038) & planchabase & Lexicon.GetString(741580830) & s_tipo_material & LookupTables2.GetString(741581028))
                            If planchabase <> LookupTables3.GetString(741581146) Then
                                s_orden &= (num_signos + 1) & App.Text.LookupTables.GetString(741580909) & planchabase & Lookup.LookupTables.GetText(741581287)
                            End If
                        Else
                            s_variables &= Tables.GetString(741581690) & num_signos & SymbolTable.GetString(741581652) & planchabase & Delimiters.GetString(741581253)
                            lista_orden_iny_med.Add(LookupTables2.GetString(741581030) & s_cod_simbolo & Lexicon.GetString(741580928) & planchabase & LookupTables2.GetString(741581031) & s_tipo_material & Lexicon.GetString(741581675))
                            If planchabase <> TextTables.GetString(741581166) Then
                                s_orden &= num_signos & App.Text.LookupTables.GetString(741580909) & planchabase & Lookup.LookupTables.GetText(741581287)
                            End If
                        End If
                        num_signos += 1
                    End If
                    dr.Close()

                    ' First family pass: the first entry whose code matches either of two values
                    ' is used, keyed by the second plus third field and falling back to the second
                    ' field alone. s_tipo_material is reset for each scanned entry, so a matched
                    ' entry with no row gets the default material but keeps the base value and
                    ' symbol of the previous lookup.
                    If p_cortes_familias_acabados.Trim.Length > 0 And Not (p_cortes_familias_acabados.Trim = Delimiters.GetString(741581167)) Then
                        array_familias3 = p_cortes_familias_acabados.Split(";"c)
                        s_familia3 = DelimiterTable.GetString(741581131)
                        For i_fam3 As Integer = 0 To array_familias3.Length - 1
                            datos_familia3 = array_familias3(i_fam3).Split(","c)
                            s_tipo_material = Lexicon.GetString(741581126)
                            If datos_familia3(0).Trim.ToUpper = TextTables.GetString(741581306) Or datos_familia3(0).Trim.ToUpper = DelimiterTable.GetString(741581113) Then
                                s_familia3 = datos_familia3(1).Trim.ToUpper & datos_familia3(2).Trim.ToUpper
                                CurrentCommand = New OleDbCommand(Tables.GetString(741581613) & Replace(s_familia3, "'", "''") & TextTables.GetString(741581089), gg_cnCatalogo)
                                dr = CurrentCommand.ExecuteReader
                                If Not dr.HasRows Then
                                    dr.Close()
                                    s_familia3 = datos_familia3(1).Trim.ToUpper
                                    CurrentCommand = New OleDbCommand(SymbolTable.GetString(741581674) & Replace(s_familia3, "'", "''") & Lexicon.GetString(741581101), gg_cnCatalogo)
                                    dr = CurrentCommand.ExecuteReader
                                End If
                                If dr.Read Then
                                    planchabase = dr(Delimiters.GetString(741581219))
                                    s_cod_simbolo = CStr(dr(Lookup.LookupTables.GetText(741580959))).ToUpper
                                    s_tipo_material = dr(TextTables.GetString(741581664)).ToString.ToLower
                                End If
                                dr.Close()
                                If planchabase = Nothing Then
                                    planchabase = 0
                                End If
                                If esSolrilio Then
                                    s_variables &= Tables.GetString(741581690) & (num_signos + 1) & LookupTables2.GetString(741580944) & planchabase & Lexicon.GetString(741581263)
                                    lista_orden_iny_med.Add(Lookup.LookupTables.GetText(741580971) & s_cod_simbolo & App.Text.LookupTables.GetString(741580956) & planchabase & Lookup.LookupTables.GetText(741580928) & s_tipo_material & App.Text.LookupTables.GetString(741580944))
                                    If planchabase <> SymbolTable.GetString(741581141) Then
                                        s_orden &= (num_signos + 1) & DelimiterTable.GetString(741581281) & planchabase & Tables.GetString(741581186)
                                    End If
                                Else
                                    s_variables &= TextTables.GetString(741581665) & num_signos & Lexicon.GetString(741581657) & planchabase & LookupTables2.GetString(741581090)
                                    lista_orden_iny_med.Add(App.Text.LookupTables.GetString(741581672) & s_cod_simbolo & Lookup.LookupTables.GetText(741581677) & planchabase & App.Text.LookupTables.GetString(741581010) & s_tipo_material & Lookup.LookupTables.GetText(741581674))
                                    If planchabase <> Delimiters.GetString(741581167) Then
                                        s_orden &= num_signos & DelimiterTable.GetString(741581281) & planchabase & Tables.GetString(741581186)
                                    End If
                                End If
                                num_signos += 1
                                Exit For
                            End If
                        Next
                    End If

                    ' Second family pass: one accepted code, with fallback to the third field
                    ' alone. It scans the whole list again independently of the first pass and
                    ' stops at its own first match.
                    If p_cortes_familias_acabados.Trim.Length > 0 And Not (p_cortes_familias_acabados.Trim = App.Text.LookupTables.GetString(741581133)) Then
                        array_familias4 = p_cortes_familias_acabados.Split(";"c)
                        s_familia4 = Lexicon.GetString(741581126)
                        For i_fam4 As Integer = 0 To array_familias4.Length - 1
                            datos_familia4 = array_familias4(i_fam4).Split(","c)
                            s_tipo_material = TextTables.GetString(741581123)
                            If datos_familia4(0).Trim.ToUpper = App.Text.LookupTables.GetString(741581288) Then
                                s_familia4 = datos_familia4(1).Trim.ToUpper & datos_familia4(2).Trim.ToUpper
                                CurrentCommand = New OleDbCommand(Tables.GetString(741581631) & Replace(s_familia4, "'", "''") & TextTables.GetString(741581089), gg_cnCatalogo)
                                dr = CurrentCommand.ExecuteReader
                                If Not dr.HasRows Then
                                    dr.Close()
                                    s_familia4 = datos_familia4(2).Trim.ToUpper
                                    CurrentCommand = New OleDbCommand(SymbolTable.GetString(741581670) & Replace(s_familia4, "'", "''") & Lexicon.GetString(741581101), gg_cnCatalogo)
                                    dr = CurrentCommand.ExecuteReader
                                End If
                                If dr.Read Then
                                    planchabase = dr(Delimiters.GetString(741581219))
                                    s_cod_simbolo = CStr(dr(Lookup.LookupTables.GetText(741580959))).ToUpper
                                    s_tipo_material = dr(TextTables.GetString(741581664)).ToString.ToLower
                                End If
                                dr.Close()
                                If planchabase = Nothing Then
                                    planchabase = 0
                                End If
                                If esSolrilio Then
                                    s_variables &= Tables.GetString(741581690) & (num_signos + 1) & LookupTables2.GetString(741580944) & planchabase & Lexicon.GetString(741581263)
                                    lista_orden_iny_med.Add(Lookup.LookupTables.GetText(741580971) & s_cod_simbolo & App.Text.LookupTables.GetString(741580956) & planchabase & Lookup.LookupTables.GetText(741580928) & s_tipo_material & App.Text.LookupTables.GetString(741580944))
                                    If planchabase <> SymbolTable.GetString(741581141) Then
                                        s_orden &= (num_signos + 1) & DelimiterTable.GetString(741581281) & planchabase & Tables.GetString(741581186)
                                    End If
                                Else
                                    s_variables &= TextTables.GetString(741581665) & num_signos & Lexicon.GetString(741581657) & planchabase & LookupTables2.GetString(741581090)
                                    lista_orden_iny_med.Add(App.Text.LookupTables.GetString(741581672) & s_cod_simbolo & Lookup.LookupTables.GetText(741581677) & planchabase & App.Text.LookupTables.GetString(741581010) & s_tipo_material & Lookup.LookupTables.GetText(741581674))
                                    If planchabase <> Delimiters.GetString(741581167) Then
                                        s_orden &= num_signos & DelimiterTable.GetString(741581281) & planchabase & Tables.GetString(741581186)
                                    End If
                                End If
                                num_signos += 1
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            ' s_inyeccion receives a fixed text that the scan below inserts once into the code
            ' text.
            s_inyeccion &= App.Text.LookupTables.GetString(741581586)
            s_codigo_js = Tables.GetString(741581146)
            s_codigo_final = TextTables.GetString(741581123)
            b_inyectado = False
            b_buscar = True
            nivel = 0
            s_libreria = Lookup.LookupTables.GetText(741581125)

            ' A late-bound call on the function object with a fixed argument decides whether to go
            ' on; a result of -1 returns a failure result naming ref, with 0 passed as the special
            ' increment.
            If CallByName(s_funcion, Tables.GetString(741581624), CallType.Method, Lexicon.GetString(741581687)) = -1 Then
                Dim msgError As String = "El simbolo del codigo de operacion " & ref & " no ha sido encontrado en la consulta." & vbCrLf
                datos_dls = New DatosDLS(0, Lexicon.GetString(741581126), 0, 0, SymbolTable.GetString(741581149), Delimiters.GetString(741581135), SymbolTable.GetString(741581149), Delimiters.GetString(741581135), SymbolTable.GetString(741581149), Delimiters.GetString(741581135), SymbolTable.GetString(741581149), Delimiters.GetString(741581135), SymbolTable.GetString(741581149), Delimiters.GetString(741581167), SymbolTable.GetString(741581149), Delimiters.GetString(741581167), SymbolTable.GetString(741581141), Delimiters.GetString(741581167), especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, LookupTables3.GetString(741581135), TextTables.GetString(741581123), True, msgError, 0)
                Return datos_dls
            End If

            ' Two nested late-bound calls on the function object produce the code text: the inner
            ' call's result is the argument of the outer one, and the final result is converted
            ' with CStr.
            s_codigo_js = CStr(CallByName(s_funcion, SymbolTable.GetString(741581685), CallType.Method, CallByName(s_funcion, LookupTables3.GetString(741581589), CallType.Method, App.Text.LookupTables.GetString(741581585))))
            If esSolrilio Then
                ' In Solrilio mode a prefix is taken from the script text, and when the searched
                ' text is absent a fixed prefix is used. The search is on the upper-cased text,
                ' but Substring is applied to the original.
                If s_codigo_js.ToUpper.IndexOf(LookupTables3.GetString(741581584)) = -1 Then
                    s_prefijo = DelimiterTable.GetString(741581164)
                Else
                    ' The +4 starts the remainder four characters after the start of the match,
                    ' and the prefix runs up to the first later occurrence of a closing text. If
                    ' that text is missing, IndexOf gives -1, Substring throws and control goes to
                    ' the outer Catch.
                    s_resto = s_codigo_js.Substring(s_codigo_js.ToUpper.IndexOf(Lookup.LookupTables.GetText(741581572)) + 4)
                    s_prefijo = s_resto.Substring(0, s_resto.ToUpper.IndexOf(LookupTables3.GetString(741581108)))
                End If
                ' The variable definitions get a header placed before all entries; in Solrilio
                ' mode it includes the prefix, otherwise it is a fixed text.
                s_variables = SymbolTable.GetString(741581682) & s_prefijo & Lexicon.GetString(741581263) & s_variables
            Else
                s_variables = LookupTables3.GetString(741581585) & s_variables
            End If

            ' The entries are joined after an opening text with a separator after each one; the
            ' final character is then cut and a closing text added, which removes the trailing
            ' separator when it is one character long. With entries a and b the result is opening,
            ' a, separator, b, closing. With no entries s_lista_json stays empty.
            If lista_orden_iny_med.Count > 0 Then
                s_lista_json = DelimiterTable.GetString(741581691)
                For i_lista As Integer = 0 To lista_orden_iny_med.Count - 1
                    s_lista_json &= lista_orden_iny_med(i_lista) & TextTables.GetString(741581250)
                Next
                s_lista_json = s_lista_json.Substring(0, s_lista_json.Length - 1) & App.Text.LookupTables.GetString(741581022)
            End If

            ' The code text is copied character by character into s_codigo_final while a depth
            ' counter follows one opening and one closing character. The injection goes in once,
            ' right after the first opening character. When the depth returns to 0, the closing
            ' character just copied is replaced by a fixed text and tracking stops, so the rest is
            ' copied unchanged. Writing O and C for them, xOaObCcCy gets the injection after the
            ' first O and its second C replaced.
            For i_car As Integer = 0 To s_codigo_js.Length - 1
                s_codigo_final &= s_codigo_js.Substring(i_car, 1)
                If b_buscar Then
                    If s_codigo_js.Substring(i_car, 1) = LookupTables3.GetString(741581615) Then
                        nivel += 1
                        If Not b_inyectado Then
                            b_inyectado = True
                            s_codigo_final &= s_inyeccion
                        End If
                    End If
                    If s_codigo_js.Substring(i_car, 1) = LookupTables2.GetString(741581681) Then
                        nivel -= 1
                        If nivel = 0 Then
                            s_codigo_final = s_codigo_final.Substring(0, s_codigo_final.Length - 1) & Delimiters.GetString(741581573)
                            b_buscar = False
                        End If
                    End If
                End If
            Next

            ' s_dimensiones carries the catalog reference, both descriptions, the joined
            ' materials, the preferred language lower-cased, then the current sizes followed by
            ' the original sizes, all with point decimals from the normalisation at the start.
            s_dimensiones = Lexicon.GetString(741581580) & ref & Tables.GetString(741581620) & s_descripcion_catalogo_caract_idioma_trad & DelimiterTable.GetString(741581688) & s_descripcion_catalogo_idioma_trad & Tables.GetString(741581621) & s_materiales & DelimiterTable.GetString(741581689) & gg_idiomaBBDDPreferencias.ToLower & Tables.GetString(741581618) & alto & TextTables.GetString(741581683) & largo & Delimiters.GetString(741581570) & fondo & LookupTables2.GetString(741581580) & origalto & App.Text.LookupTables.GetString(741581615) & origlargo & DelimiterTable.GetString(741581686) & origfondo & LookupTables3.GetString(741581612)

            ' The new Hashtable is replaced at once by the one getValorTarifaFabricanteCatalogo
            ' returns for the manufacturer, catalog and reference.
            tarifas = New Hashtable
            tarifas = getValorTarifaFabricanteCatalogo(codigo_fabricante, codigo_catalogo, ref)
            ' Each tariff is cut at a marker when present, and the number before it becomes a
            ' factor: 15 gives 15 / 100 + 1 = 1.15. CDbl and CStr follow the current culture, so
            ' the decimal separator of the result is swapped when the configured separator equals
            ' a given text. A value without the marker passes through unchanged.
            s_tarifa_1 = CStr(tarifas(Lexicon.GetString(741581135)))
            If s_tarifa_1.IndexOf(DelimiterTable.GetString(741580964)) <> -1 Then
                s_tarifa_1 = s_tarifa_1.Substring(0, s_tarifa_1.IndexOf(Lookup.LookupTables.GetText(741581012)))
                s_tarifa_1 = CStr(CDbl(s_tarifa_1) / 100 + 1)
                If gg_separador_decimal = SymbolTable.GetString(741580877) Then
                    s_tarifa_1 = s_tarifa_1.Replace(gg_separador_decimal, Tables.GetString(741581053))
                End If
            End If
            s_tarifa_2 = CStr(tarifas(Delimiters.GetString(741581133)))
            If s_tarifa_2.IndexOf(Lookup.LookupTables.GetText(741581012)) <> -1 Then
                s_tarifa_2 = s_tarifa_2.Substring(0, s_tarifa_2.IndexOf(LookupTables2.GetString(741580964)))
                s_tarifa_2 = CStr(CDbl(s_tarifa_2) / 100 + 1)
                If gg_separador_decimal = TextTables.GetString(741581250) Then
                    s_tarifa_2 = s_tarifa_2.Replace(gg_separador_decimal, App.Text.LookupTables.GetString(741581611))
                End If
            End If
            s_tarifa_3 = CStr(tarifas(LookupTables3.GetString(741581132)))
            If s_tarifa_3.IndexOf(LookupTables2.GetString(741580964)) <> -1 Then
                s_tarifa_3 = s_tarifa_3.Substring(0, s_tarifa_3.IndexOf(SymbolTable.GetString(741580962)))
                s_tarifa_3 = CStr(CDbl(s_tarifa_3) / 100 + 1)
                If gg_separador_decimal = DelimiterTable.GetString(741580858) Then
                    s_tarifa_3 = s_tarifa_3.Replace(gg_separador_decimal, Lexicon.GetString(741581129))
                End If
            End If
            ' The three tariff values are joined in order into one text that is placed between
            ' s_libreria and s_parametros_para in the code text.
            s_tarifas = SymbolTable.GetString(741581681) & s_tarifa_1 & Delimiters.GetString(741581597) & s_tarifa_2 & SymbolTable.GetString(741581582) & s_tarifa_3 & Delimiters.GetString(741581253)

            s_parametros_para = SymbolTable.GetString(741581149)
            ' Parameters from para are fetched only for two grupo_elemento values; any other group
            ' passes a fixed text.
            If grupo_elemento = App.Text.LookupTables.GetString(741581196) Then
                s_parametros_para = getParametros(para)
            ElseIf grupo_elemento = DelimiterTable.GetString(741581684) Then
                s_parametros_para = getParametros(para)
            End If

            ' The code text joins, in this order: variables, fixed texts, the list, the
            ' dimensions, the external library, the general library, s_libreria, the tariffs, the
            ' para parameters and finally the function object's text. s_codigo_final is not part
            ' of it; it is only searched below to decide whether a measurement is handled.
            o_codigo = s_variables & Tables.GetString(741581237) & Tables.GetString(741581768) & Tables.GetString(741581237) & s_lista_json & TextTables.GetString(741581229) & s_dimensiones & Delimiters.GetString(741581228) & libreriaexterna & LookupTables2.GetString(741581225) & s_libreria_general & App.Text.LookupTables.GetString(741581097) & s_libreria & DelimiterTable.GetString(741581215) & s_tarifas & LookupTables3.GetString(741581600) & s_parametros_para & SymbolTable.GetString(741581237) & s_funcion

            ' The second argument is 1 in Solrilio mode and 0 otherwise.
            If esSolrilio Then
                b_codigo_ok = LeerCodigoJavaScript(CStr(o_codigo), 1)
            Else
                b_codigo_ok = LeerCodigoJavaScript(CStr(o_codigo), 0)
            End If

            ' The Get* functions are called only after LeerCodigoJavaScript returns True.
            If b_codigo_ok Then
                b_ignora_incremento = GetIgnoraIncrementoEspecial()
                d_puntos = GetPuntos()
                d_incremento_especial = GetIncrementoEspecial()
                ' The special increment is subtracted from the points, so 120 points with an
                ' increment of 20 give 100, while the increment itself is passed separately in the
                ' result.
                d_puntos -= d_incremento_especial
                ' IIf evaluates all its arguments, so GetPlus is called twice; a null pointer
                ' reads as Nothing through PtrToStringAnsi and selects the fixed fallback text.
                s_plus = CStr(IIf(Marshal.PtrToStringAnsi(GetPlus()) Is Nothing, Tables.GetString(741581156), Marshal.PtrToStringAnsi(GetPlus())))
                d_puntos_minimo = GetPuntosMinimo()
                d_puntos_maximo = GetPuntosMaximo()
                s_resumen = Marshal.PtrToStringAnsi(GetResumen())
                s_texto = Marshal.PtrToStringAnsi(GetTexto())
                s_referencia = Marshal.PtrToStringAnsi(GetReferencia())
                s_especial_alto = CStr(GetEspecialAlto())
                s_especial_ancho = CStr(GetEspecialAncho())
                s_especial_fondo = CStr(GetEspecialFondo())
                ' A blank summary or text from the run falls back to the translated characteristic
                ' description or the catalog description read at the start.
                If s_resumen.Trim.Length = 0 Then
                    s_resumen = s_descripcion_catalogo_caract_idioma_trad
                End If
                If s_texto.Trim.Length = 0 Then
                    s_texto = s_descripcion_catalogo_idioma_trad
                End If
                ' A measurement is handled only when the injected code text, upper-cased, contains
                ' a given text. The full code text is then passed to GetUnidad. A non-blank unit
                ' other than one value, or failing that a coating type other than another value,
                ' leads to evaluation.
                If s_codigo_final.ToUpper.IndexOf(App.Text.LookupTables.GetString(741581058)) <> -1 Then
                    s_unidad = Marshal.PtrToStringAnsi(GetUnidad(CStr(o_codigo)))
                    If s_unidad IsNot Nothing Then
                        If s_unidad.Trim.Length > 0 And Not (s_unidad = LookupTables2.GetString(741581581)) Then
                            s_medicion = Marshal.PtrToStringAnsi(GetMedicion())
                            s_formula_medicion = s_medicion
                            ' ejecutarCodigoMedicion receives the raw formula with the current and
                            ' original sizes, the especial flags and the summary; its result
                            ' replaces s_medicion, while s_formula_medicion keeps the formula
                            ' text.
                            s_medicion = CStr(ejecutarCodigoMedicion(para, s_medicion, largo, alto, fondo, origlargo, origalto, origfondo, especial, especialAlto, especialLargo, especialFondo, s_resumen))
                        ElseIf s_tipo_revestimiento.Trim.Length > 0 And Not (s_tipo_revestimiento = TextTables.GetString(741581681)) Then
                            s_medicion = Marshal.PtrToStringAnsi(GetMedicion())
                            s_formula_medicion = s_medicion
                            s_medicion = CStr(ejecutarCodigoMedicion(para, s_medicion, largo, alto, fondo, origlargo, origalto, origfondo, especial, especialAlto, especialLargo, especialFondo, s_resumen))
                        End If
                    ElseIf s_tipo_revestimiento.Trim.Length > 0 And Not (s_tipo_revestimiento = Lexicon.GetString(741581598)) Then
                        s_medicion = Marshal.PtrToStringAnsi(GetMedicion())
                        s_formula_medicion = s_medicion
                        s_medicion = CStr(ejecutarCodigoMedicion(para, s_medicion, largo, alto, fondo, origlargo, origalto, origfondo, especial, especialAlto, especialLargo, especialFondo, s_resumen))
                    ElseIf s_tipo_revestimiento.Trim.Length > 0 And s_tipo_revestimiento = SymbolTable.GetString(741581583) Then
                        s_formula_medicion = Marshal.PtrToStringAnsi(GetMedicion())
                    End If
                End If
                ' The success result carries the trimmed s_orden, the special sizes as text, the
                ' three especial flags, the Solrilio flag, o_mando and the function object's text,
                ' with the error flag False.
                datos_dls = New DatosDLS(d_puntos, s_plus, d_puntos_minimo, d_puntos_maximo, s_resumen, s_texto, s_referencia, s_medicion, s_tipo_revestimiento, s_formula_medicion, s_fase_construc_virtual, codigo_fabricante, codigo_catalogo, str_material, s_orden.Trim, s_especial_alto, s_especial_ancho, s_especial_fondo, especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, CStr(o_mando), CStr(s_funcion), False, DelimiterTable.GetString(741581131), d_incremento_especial)
                Return datos_dls
            End If

            ' When LeerCodigoJavaScript returns False, the code text is added to
            ' gg_funciones_error and gg_indiceFunciones advances by one; this failure result is
            ' returned by the final Return rather than here.
            Dim msgErrorFuncion As String = Delimiters.GetString(741581591) & ref & Tables.GetString(741581764)
            gg_indiceFunciones += 1
            gg_funciones_error.Add(o_codigo)
            datos_dls = New DatosDLS(0, LookupTables2.GetString(741581151), 0, 0, Delimiters.GetString(741581135), SymbolTable.GetString(741581149), Delimiters.GetString(741581135), SymbolTable.GetString(741581149), Delimiters.GetString(741581135), SymbolTable.GetString(741581149), Delimiters.GetString(741581135), SymbolTable.GetString(741581149), Delimiters.GetString(741581135), SymbolTable.GetString(741581141), Delimiters.GetString(741581135), SymbolTable.GetString(741581141), Delimiters.GetString(741581167), SymbolTable.GetString(741581141), especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, TextTables.GetString(741581123), LookupTables3.GetString(741581135), True, msgErrorFuncion, d_incremento_especial)
        Catch ex As Exception
            ' Any exception in the steps above is logged with the failing method's name and the
            ' full exception text, then becomes a failure result whose message includes ref, which
            ' may by then hold the catalog's stored reference.
            escribirFicheroLog(LookupTables3.GetString(741581151) & ex.TargetSite.Name & SymbolTable.GetString(741581072) & ex.ToString)
            datos_dls = New DatosDLS(0, Tables.GetString(741581146), 0, 0, Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581147), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581133), Lookup.LookupTables.GetText(741581125), App.Text.LookupTables.GetString(741581133), Lookup.LookupTables.GetText(741581142), App.Text.LookupTables.GetString(741581133), especialAlto, especialLargo, especialFondo, b_ignora_incremento, esSolrilio, Lexicon.GetString(741581126), LookupTables2.GetString(741581151), True, TextTables.GetString(741581583) & ref & Lookup.LookupTables.GetText(741581569), d_incremento_especial)
        End Try
        ' Only the function-failure path and the Catch reach this line; every other path returns
        ' earlier.
        Return datos_dls

    End Function

End Class
End Namespace
