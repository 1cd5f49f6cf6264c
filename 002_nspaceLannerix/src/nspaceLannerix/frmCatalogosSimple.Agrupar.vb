' Agrupar builds tablaAux from the caller's table in ordered passes and then stores it line by
' line. The first pass tags rows with a colour text taken from cortes, and folds each untagged row
' into the first earlier row with the same key columns. A second pass appends further rows as they
' are. Item rows are then numbered, reference rows and their sub-lines are numbered into tablaREF,
' and each pending reference is either added to tablaAux or folded into a matching line already
' there. The last pass uses the connection held on App.Text.SharedState: it runs two commands on
' the form's _budgetId and inserts every tablaAux row through DL_General. All passes reuse the
' same locals, and several steps change tablaOrig's rows in place, which the caller then sees.
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

    ''' <summary>
    ''' Merges the rows of tablaOrig into tablaAux, numbers items and references and their
    ''' sub-lines, then rewrites the catalogue's stored lines from tablaAux. Everything up to the
    ''' two statements keyed on _budgetId works only on in-memory tables. An exception anywhere
    ''' before them ends the method in the catch with the database untouched.
    ''' </summary>
    Public Sub Agrupar(ByVal tablaOrig As DataTable)
        ' aca_asp, aca_comb and aca_pri are never assigned, so 0 goes into these columns for
        ' every row.
        Dim aca_asp, aca_comb, aca_pri As Integer
        Dim acabados, alto As String
        Dim cantidad As Integer
        Dim catalogo, compo, cortes, decoentity, des, dto As String
        Dim es_decodata As Boolean
        Dim especial As Boolean = False
        Dim especial_alto As Boolean
        Dim especial_ancho As Boolean = False
        especial_alto = False
        Dim especial_fondo As Boolean = False
        Dim fondo, formula_medicion, funcion_aux, funcion_calcula As String
        Dim idLinea, id_catalogo As Integer
        Dim id_entidades_deco As String
        Dim id_padre As Integer
        Dim ignora_incremento_especial As Boolean = False
        es_decodata = False
        ' The amounts and measurements are kept as text. The merge branch converts them with CDbl
        ' before adding, and the final pass runs most of them through
        ' DL_General.cambioSeparadorDec before the insert.
        Dim importe, importe_especial, importe_neto, importe_punto, importeGrupo, importeNetoGrupo, incremento_especial_moneda, largo, medicion As String
        Dim no_actualizar As Boolean
        Dim nombre_catalogo As String
        Dim nuevo_elem_grupo As Boolean
        Dim obs As String
        Dim oculto As Boolean = False
        ' Each starting value given from here to the declarations below is replaced from the row
        ' being read before any code uses it. These texts only fill the locals until the first row
        ' is read.
        funcion_aux = App.Text.LookupTables3.GetString(741581135)
        funcion_calcula = App.Text.SymbolTable.GetString(741581149)
        Dim orden_dls, orden_global, ordenacion_lineas, origalto, origfondo, origlargo, parametros As String
        Dim imagen As Byte()
        Dim plus, posicion, posiciones, precio, precio_maximo, precio_minimo As String
        Dim precioGrupo, punto, ref, refDBF, res, res_especial, res_original, res_parametrico, sim_x, sim_z As String
        Dim style As String = App.Text.Lexicon.GetString(741581126)
        precio = Lookup.Delimiters.GetString(741581167)
        precio_minimo = App.Text.LookupTables2.GetString(741581166)
        precio_maximo = App.Text.LookupTables.GetString(741581133)
        importe_neto = Lookup.DelimiterTable.GetString(741581164)
        punto = App.Text.LookupTables3.GetString(741581146)
        plus = App.Text.SymbolTable.GetString(741581141)
        medicion = App.Text.Lexicon.GetString(741581137)
        importe = App.Text.Tables.GetString(741581156)
        importe_especial = App.Text.TextTables.GetString(741581166)
        incremento_especial_moneda = Lookup.Delimiters.GetString(741581167)
        importe_punto = App.Text.LookupTables2.GetString(741581166)
        acabados = App.Text.LookupTables.GetString(741581147)
        cortes = Lookup.Delimiters.GetString(741581135)
        parametros = App.Text.LookupTables2.GetString(741581151)
        formula_medicion = App.Text.LookupTables.GetString(741581147)
        precioGrupo = Lookup.DelimiterTable.GetString(741581164)
        importeGrupo = App.Text.LookupTables3.GetString(741581146)
        importeNetoGrupo = App.Text.SymbolTable.GetString(741581141)
        orden_global = App.Text.Lexicon.GetString(741581126)
        nombre_catalogo = Lookup.LookupTables.GetString(741581125)
        orden_dls = App.Text.Tables.GetString(741581156)
        posicion = App.Text.TextTables.GetString(741581166)
        no_actualizar = False
        posiciones = App.Text.TextTables.GetString(741581123)
        ordenacion_lineas = Lookup.Delimiters.GetString(741581135)
        nuevo_elem_grupo = True
        Dim tieneRPL As Boolean = False
        compo = App.Text.TextTables.GetString(741581123)
        id_entidades_deco = Lookup.Delimiters.GetString(741581135)

        Dim tipoLinea As Integer
        Dim unidad As String
        Dim cantRef As Integer
        Dim rowsRef, rowsPendientes As DataRow()
        Dim cont As Integer
        Dim acabadoRef As String
        Dim rowITEM, rowitemssuma, rowHechas, rowIguales As DataRow()
        Dim encontrado As Boolean
        ' asignados has one slot per sub-line of the reference being placed. A slot holds either
        ' the index, as text, of the tablaOrig row it was paired with, or one of two marker texts.
        Dim asignados As String()
        Dim refTexto, tipoimpRef As String
        ' tablaAux is the table that gets stored. tablaREF holds reference rows and their
        ' sub-lines between the numbering and placement steps, and tablaItem receives copies of
        ' the numbered item rows.
        Dim tablaAux, tablaItem, tablaREF As DataTable
        Dim bCian, bMagenta, bNegro As Boolean
        Dim sColor As String
        Dim nuevaCantidad As Integer
        Dim importePrev, importeNetoPrev, medicionPrev As Double
        Dim rowsGrupo As DataRow()
        Dim contSub As Integer
        Dim itemRef As String
        Dim sumaArray As DataRow()
        Dim repeticiones As Integer
        Dim rowsIgualesRef As DataRow()
        Dim sufijo As String
        Dim canti As Integer
        Dim rowitems As DataRow()
        Dim encontrado4, encontrado3, superado2, encontrado2 As Boolean
        Dim importeclase, parametricos As String
        Dim ordenSuma As Integer
        Dim rows_o As DataRow()
        Dim itemActual, claveItem As String
        Dim itemOrden, claveOrden As String
        Dim anadir As Boolean
        Dim rowsDetalle As DataRow()
        Dim indice As Integer

        Try

            ' Select returns an array, so writing to these rows inside the loop does not change
            ' which rows the loop visits.
            rowHechas = tablaOrig.Select(App.Text.LookupTables3.GetString(741581352))
            ' Clone copies tablaOrig's columns and constraints but no rows. tablaAux therefore
            ' starts empty, and ImportRow can copy rows into it column for column.
            tablaAux = tablaOrig.Clone
            ' Each row is read in full into the shared locals at the top of the iteration. The
            ' later steps of the iteration work from those locals, except where res is read again
            ' after tagging.
            For Each row As DataRow In rowHechas
                ' A column read with ToString gives an empty string for a null. The direct
                ' assignments below rely on implicit conversion, and only the IIf lines supply a
                ' default for a null.
                catalogo = row(App.Text.LookupTables2.GetString(741581154)).ToString()
                id_catalogo = row(App.Text.Tables.GetString(741581267))
                ref = row(App.Text.SymbolTable.GetString(741581248)).ToString()
                refDBF = row(App.Text.LookupTables.GetString(741581204)).ToString()
                res = row(App.Text.TextTables.GetString(741581183)).ToString()
                res_especial = row(App.Text.Lexicon.GetString(741581655)).ToString()
                res_parametrico = row(Lookup.DelimiterTable.GetString(741581169)).ToString()
                res_original = row(Lookup.Delimiters.GetString(741581391)).ToString()
                des = row(Lookup.LookupTables.GetString(741581179)).ToString()
                obs = row(App.Text.LookupTables3.GetString(741580990)).ToString

                ' alto, largo and fondo are held as text and enter the match key that way, so two
                ' rows match only when the text forms of these values agree.
                alto = row(App.Text.LookupTables2.GetString(741581178))
                largo = row(App.Text.Tables.GetString(741581056))
                fondo = row(App.Text.SymbolTable.GetString(741581182))
                origalto = row(App.Text.LookupTables.GetString(741581171))
                origlargo = row(App.Text.TextTables.GetString(741581068))
                origfondo = row(App.Text.Lexicon.GetString(741581065))
                cantidad = row(Lookup.DelimiterTable.GetString(741581272))
                id_padre = row(Lookup.Delimiters.GetString(741581290))
                decoentity = row(Lookup.LookupTables.GetString(741581174))
                ' tipoLinea decides two things later: 0 replaces precio in this pass, and 1 makes
                ' the final pass save finishes through guardarAcabados.
                tipoLinea = row(App.Text.LookupTables3.GetString(741581165))

                especial = row(App.Text.LookupTables2.GetString(741581171))
                especial_alto = row(App.Text.Tables.GetString(741580879))
                especial_ancho = row(App.Text.SymbolTable.GetString(741581065))
                especial_fondo = row(App.Text.LookupTables.GetString(741581292))
                ignora_incremento_especial = row(App.Text.TextTables.GetString(741581283))
                es_decodata = row(App.Text.Lexicon.GetString(741580981))
                oculto = row(Lookup.DelimiterTable.GetString(741581645))
                ' IIf is a function, so both the fallback text and the column value are evaluated
                ' before one is returned. The result is converted to the local's type on
                ' assignment.
                funcion_aux = IIf(row(Lookup.Delimiters.GetString(741581287)) Is DBNull.Value, App.Text.LookupTables2.GetString(741581151), row(App.Text.LookupTables.GetString(741581341)))
                funcion_calcula = IIf(row(App.Text.TextTables.GetString(741581280)) Is DBNull.Value, Lookup.Delimiters.GetString(741581135), row(App.Text.LookupTables2.GetString(741581240)))
                style = row(App.Text.Tables.GetString(741581085))
                sim_x = row(App.Text.SymbolTable.GetString(741581276))
                sim_z = row(App.Text.LookupTables.GetString(741581277))
                ' The measurement is converted with CDbl, passed through DL_General.redondeo with
                ' -1, and held as text. The merge branch converts it back with CDbl to add it to
                ' the kept row.
                medicion = DL_General.redondeo(CDbl(row(App.Text.TextTables.GetString(741581102))), -1)
                importe = row(App.Text.LookupTables3.GetString(741581156))
                importe_especial = IIf(row(App.Text.LookupTables2.GetString(741581066)) Is DBNull.Value, App.Text.LookupTables.GetString(741581133), row(Lookup.DelimiterTable.GetString(741581075)))
                incremento_especial_moneda = IIf(row(Lookup.Delimiters.GetString(741581059)) Is DBNull.Value, App.Text.LookupTables2.GetString(741581166), row(App.Text.LookupTables.GetString(741581066)))
                importe_punto = IIf(row(App.Text.TextTables.GetString(741581072)) Is DBNull.Value, Lookup.Delimiters.GetString(741581167), row(App.Text.LookupTables2.GetString(741581168)))
                importe_neto = row(App.Text.Tables.GetString(741581272))
                precio = row(App.Text.SymbolTable.GetString(741581171))
                precio_minimo = row(App.Text.LookupTables.GetString(741581332))
                precio_maximo = row(App.Text.TextTables.GetString(741581056))
                dto = row(App.Text.Lexicon.GetString(741581083))
                ' A null image becomes Nothing rather than DBNull. The final pass repeats the same
                ' test before the insert.
                imagen = IIf(row(Lookup.DelimiterTable.GetString(741581098)) Is DBNull.Value, Nothing, row(Lookup.DelimiterTable.GetString(741581098)))
                punto = IIf(row(Lookup.Delimiters.GetString(741581310)) Is DBNull.Value, App.Text.LookupTables2.GetString(741581151), row(App.Text.LookupTables.GetString(741581208)))
                plus = IIf(row(App.Text.TextTables.GetString(741581076)) Is DBNull.Value, Lookup.Delimiters.GetString(741581135), row(App.Text.LookupTables2.GetString(741581202)))
                unidad = IIf(row(App.Text.Tables.GetString(741580915)) Is DBNull.Value, App.Text.TextTables.GetString(741581123), row(Lookup.Delimiters.GetString(741581326)))
                acabados = row(Lookup.LookupTables.GetString(741581075))
                parametros = row(App.Text.LookupTables2.GetString(741581074))
                formula_medicion = row(App.Text.Tables.GetString(741581416))

                precioGrupo = row(App.Text.SymbolTable.GetString(741581098))
                importeGrupo = row(App.Text.LookupTables.GetString(741581080))
                importeNetoGrupo = row(App.Text.TextTables.GetString(741581096))
                orden_global = row(App.Text.Lexicon.GetString(741581102))
                nombre_catalogo = row(Lookup.DelimiterTable.GetString(741581267))
                orden_dls = row(Lookup.Delimiters.GetString(741581273))
                posicion = IIf(row(Lookup.LookupTables.GetString(741581252)) Is DBNull.Value, App.Text.Tables.GetString(741581156), row(App.Text.TextTables.GetString(741581239)))
                cortes = IIf(row(App.Text.Lexicon.GetString(741581103)) Is DBNull.Value, Lookup.LookupTables.GetString(741581125), row(App.Text.Tables.GetString(741581113)))
                posiciones = IIf(row(App.Text.SymbolTable.GetString(741581091)) Is DBNull.Value, App.Text.Lexicon.GetString(741581126), row(Lookup.LookupTables.GetString(741581101)))
                ordenacion_lineas = IIf(row(App.Text.LookupTables3.GetString(741581200)) Is DBNull.Value, App.Text.SymbolTable.GetString(741581149), row(App.Text.Lexicon.GetString(741581248)))

                nuevo_elem_grupo = row(Lookup.DelimiterTable.GetString(741581402))
                oculto = row(Lookup.Delimiters.GetString(741581111))
                ' These two flags default to False when their column is null. nuevo_elem_grupo and
                ' oculto above are read without a null check.
                tieneRPL = IIf(row(Lookup.LookupTables.GetString(741581433)) Is DBNull.Value, False, row(App.Text.LookupTables.GetString(741581648)))
                no_actualizar = IIf(row(App.Text.TextTables.GetString(741581395)) Is DBNull.Value, False, row(App.Text.LookupTables3.GetString(741581371)))
                compo = IIf(row(App.Text.LookupTables2.GetString(741581119)) Is DBNull.Value, App.Text.LookupTables.GetString(741581147), row(Lookup.DelimiterTable.GetString(741581259)))
                id_entidades_deco = IIf(row(Lookup.Delimiters.GetString(741581277)) Is DBNull.Value, App.Text.LookupTables2.GetString(741581151), row(App.Text.LookupTables.GetString(741581262)))


                ' Rows with tipoLinea 0 get a fixed precio regardless of the stored one.
                If tipoLinea = 0 Then
                    precio = App.Text.Tables.GetString(741581362)
                End If

                ' The three flags are reset for every row, so a tag found on one row does not
                ' carry over to the next.
                bMagenta = False
                bCian = False
                bNegro = False
                ' And evaluates both operands. cortes cannot be Nothing here because it was set
                ' just above from the row or from a fallback text. A blank cortes, or one equal to
                ' the compared text after trimming, leaves all three flags False.
                If cortes.Trim.Length > 0 And Not cortes.Trim = App.Text.LookupTables.GetString(741581133) Then
                    ' Only cortes is upper-cased, so the searched texts match only if they are
                    ' upper case themselves. bMagenta wins over bCian, and bNegro combines with
                    ' either or stands alone.
                    If cortes.ToUpper.IndexOf(Lookup.DelimiterTable.GetString(741581115)) >= 0 Then
                        bMagenta = True
                    ElseIf cortes.ToUpper.IndexOf(App.Text.Tables.GetString(741581310)) >= 0 Then
                        bCian = True
                    End If

                    If cortes.ToUpper.IndexOf(Lookup.LookupTables.GetString(741581088)) >= 0 Then
                        bNegro = True
                    End If
                End If

                ' sColor starts from one text and is replaced by one of five others, one for each
                ' combination the flags allow: bMagenta alone, bMagenta with bNegro, bCian alone,
                ' bCian with bNegro, and bNegro alone. The tests below use sColor.Trim.Length, so
                ' the starting text counts as no tag only if it trims to nothing.
                sColor = App.Text.SymbolTable.GetString(741581149)
                If bMagenta Then
                    sColor = App.Text.Tables.GetString(741581360)
                    If bNegro Then
                        sColor = App.Text.LookupTables2.GetString(741581404)
                    End If
                ElseIf bCian Then
                    sColor = Lookup.Delimiters.GetString(741581343)
                    If bNegro Then
                        sColor = Lookup.DelimiterTable.GetString(741581420)
                    End If
                ElseIf bNegro Then
                    sColor = App.Text.LookupTables.GetString(741581357)
                End If

                ' The tag is appended and committed on the tablaOrig row. res is then read
                ' again, so the key and the values written back below use the row as it now
                ' stands.
                If Not no_actualizar AndAlso sColor.Trim.Length > 0 Then
                    row(App.Text.Lexicon.GetString(741581086)) = row(Lookup.LookupTables.GetString(741581082)) & sColor
                    row.AcceptChanges()
                    res = row(Lookup.Delimiters.GetString(741581268))
                End If

                ' Only rows without a colour tag are merged. Tagged rows always become separate
                ' lines in the Else branch, even when no_actualizar kept the tag off the row.
                If sColor.Trim.Length = 0 Then
                    ' A non-empty parametros joins the match key, so rows that differ only in parametros
                    ' stay separate.
                    If parametros.Length > 0 Then
                        ' The filter is built by concatenation. In res and res_especial each
                        ' single quote is doubled, so an apostrophe cannot end the quoted literal
                        ' early, and Boolean flags enter as True or False. tablaAux only holds
                        ' rows imported earlier in this pass, so the first row of each group
                        ' becomes the kept one and keeps its own des, obs, precio and other
                        ' columns.
                        rowIguales = tablaAux.Select(App.Text.Lexicon.GetString(741581439) & catalogo & App.Text.LookupTables2.GetString(741581403) & ref &
                                                     App.Text.Lexicon.GetString(741581318) & Replace(res, "'", "''") & App.Text.LookupTables2.GetString(741581401) & alto &
                                                     App.Text.Lexicon.GetString(741581319) & largo & Lookup.LookupTables.GetString(741581424) & fondo &
                                                     App.Text.Tables.GetString(741581216) & style & App.Text.TextTables.GetString(741581256) & sim_x &
                                                     Lookup.Delimiters.GetString(741581339) & sim_z & App.Text.LookupTables2.GetString(741581398) & Replace(res_especial, "'", "''") &
                                                     App.Text.LookupTables.GetString(741581350) & especial & App.Text.Tables.GetString(741581517) & especial_alto &
                                                     App.Text.LookupTables3.GetString(741581519) & especial_ancho & Lookup.Delimiters.GetString(741581334) & especial_fondo &
                                                     App.Text.Lexicon.GetString(741581315) & parametros & Lookup.LookupTables.GetString(741581176))
                    Else
                        ' This is the same key without parametros. A row with an empty parametros
                        ' can therefore match an earlier kept row whose parametros is set, because
                        ' that column is not tested here.
                        rowIguales = tablaAux.Select(App.Text.LookupTables3.GetString(741581516) & catalogo & App.Text.TextTables.GetString(741581433) & ref &
                                                     App.Text.LookupTables3.GetString(741581376) & Replace(res, "'", "''") & App.Text.TextTables.GetString(741581431) & alto &
                                                     App.Text.LookupTables3.GetString(741581099) & largo & App.Text.SymbolTable.GetString(741581431) & fondo &
                                                     App.Text.Lexicon.GetString(741581108) & style & Lookup.LookupTables.GetString(741581322) & sim_x &
                                                     App.Text.Tables.GetString(741581515) & sim_z & App.Text.TextTables.GetString(741581429) & Replace(res_especial, "'", "''") &
                                                     Lookup.Delimiters.GetString(741581330) & especial & App.Text.Lexicon.GetString(741581341) & especial_alto &
                                                     App.Text.LookupTables.GetString(741581348) & especial_ancho & App.Text.Tables.GetString(741581513) & especial_fondo)
                    End If


                    ' With no match, the current values are written back to the row and ImportRow
                    ' copies it into tablaAux. These include the defaults chosen for nulls and the
                    ' tipoLinea 0 precio.
                    If rowIguales.Length = 0 Then


                        ' These assignments change the caller's tablaOrig row itself, not a copy.
                        ' None of them is committed, so ImportRow copies the row together with its
                        ' changed row state.
                        row(Lookup.Delimiters.GetString(741581247)) = id_catalogo
                        row(Lookup.LookupTables.GetString(741581180)) = catalogo
                        row(App.Text.TextTables.GetString(741581178)) = ref
                        row(App.Text.LookupTables2.GetString(741581203)) = refDBF
                        row(Lookup.DelimiterTable.GetString(741581077)) = res
                        row(App.Text.SymbolTable.GetString(741581159)) = res_especial
                        row(Lookup.LookupTables.GetString(741581170)) = res_parametrico
                        row(App.Text.TextTables.GetString(741581670)) = res_original
                        row(App.Text.LookupTables2.GetString(741581256)) = des
                        row(Lookup.DelimiterTable.GetString(741581171)) = obs
                        row(App.Text.SymbolTable.GetString(741581152)) = alto
                        row(Lookup.LookupTables.GetString(741581279)) = largo
                        row(App.Text.TextTables.GetString(741581070)) = fondo
                        row(App.Text.LookupTables2.GetString(741581186)) = origalto
                        row(Lookup.DelimiterTable.GetString(741581291)) = origlargo
                        row(App.Text.SymbolTable.GetString(741581192)) = origfondo
                        row(Lookup.LookupTables.GetString(741581288)) = cantidad

                        row(App.Text.LookupTables3.GetString(741581229)) = id_padre
                        row(App.Text.LookupTables2.GetString(741581711)) = aca_pri
                        row(App.Text.SymbolTable.GetString(741581070)) = aca_asp
                        row(App.Text.TextTables.GetString(741581061)) = aca_comb
                        row(Lookup.DelimiterTable.GetString(741581141)) = decoentity
                        row(App.Text.SymbolTable.GetString(741581259)) = tipoLinea

                        row(App.Text.LookupTables.GetString(741581254)) = especial
                        row(App.Text.TextTables.GetString(741581082)) = especial_ancho
                        row(App.Text.Lexicon.GetString(741580817)) = especial_alto
                        row(Lookup.DelimiterTable.GetString(741581192)) = especial_fondo
                        row(Lookup.Delimiters.GetString(741581061)) = ignora_incremento_especial
                        row(Lookup.LookupTables.GetString(741581090)) = es_decodata

                        row(App.Text.LookupTables3.GetString(741581190)) = oculto
                        row(App.Text.LookupTables2.GetString(741581116)) = funcion_aux
                        row(Lookup.DelimiterTable.GetString(741581184)) = funcion_calcula
                        row(App.Text.SymbolTable.GetString(741581058)) = style

                        row(Lookup.LookupTables.GetString(741581080)) = precio


                        row(App.Text.TextTables.GetString(741581163)) = importe
                        row(App.Text.LookupTables2.GetString(741581066)) = importe_especial
                        row(Lookup.DelimiterTable.GetString(741581059)) = incremento_especial_moneda
                        row(App.Text.SymbolTable.GetString(741581256)) = importe_punto
                        row(Lookup.LookupTables.GetString(741581163)) = importe_neto

                        row(App.Text.TextTables.GetString(741581101)) = punto
                        row(App.Text.LookupTables2.GetString(741581202)) = plus

                        row(Lookup.DelimiterTable.GetString(741581066)) = medicion

                        row(App.Text.SymbolTable.GetString(741581276)) = sim_x
                        row(Lookup.LookupTables.GetString(741581076)) = sim_z
                        row(App.Text.TextTables.GetString(741581058)) = dto
                        row(App.Text.LookupTables2.GetString(741581206)) = unidad
                        row(Lookup.DelimiterTable.GetString(741581308)) = acabados
                        row(App.Text.LookupTables.GetString(741581060)) = parametros
                        row(App.Text.LookupTables3.GetString(741581223)) = formula_medicion
                        row(App.Text.Lexicon.GetString(741581290)) = precioGrupo
                        row(App.Text.Tables.GetString(741581274)) = importeGrupo
                        row(Lookup.Delimiters.GetString(741581202)) = importeNetoGrupo
                        row(App.Text.LookupTables.GetString(741581332)) = precio_minimo
                        row(App.Text.LookupTables3.GetString(741581269)) = precio_maximo

                        row(App.Text.Lexicon.GetString(741581102)) = orden_global
                        row(App.Text.Tables.GetString(741581507)) = nombre_catalogo
                        row(Lookup.Delimiters.GetString(741581273)) = orden_dls
                        row(App.Text.LookupTables.GetString(741581247)) = posicion
                        row(App.Text.LookupTables3.GetString(741581260)) = cortes
                        row(App.Text.Lexicon.GetString(741581428)) = posiciones

                        row(App.Text.Tables.GetString(741581116)) = ordenacion_lineas
                        row(Lookup.Delimiters.GetString(741581113)) = nuevo_elem_grupo
                        row(Lookup.LookupTables.GetString(741581402)) = oculto
                        row(App.Text.LookupTables3.GetString(741581508)) = tieneRPL

                        row(App.Text.LookupTables2.GetString(741581119)) = compo
                        row(Lookup.DelimiterTable.GetString(741581232)) = id_entidades_deco

                        tablaAux.ImportRow(row)
                    Else
                        ' BeginEdit holds the changes until the AcceptChanges below, which ends
                        ' the edit and commits the new totals on the kept row.
                        rowIguales(0).BeginEdit()
                        ' The kept row's quantity grows by cantidad, and importe, importe_neto and medicion grow
                        ' by this row's figures. For example, 3 + 2 gives 5, and 1.5 + 2 gives
                        ' 3.5. importe_especial, incremento_especial_moneda and importe_punto take this row's values, so the last
                        ' merged row wins.
                        nuevaCantidad = cantidad + CInt(rowIguales(0)(App.Text.Lexicon.GetString(741581282)))
                        ' All previous totals are read into Doubles before any of them is
                        ' overwritten, so each sum uses the kept row's own earlier value.
                        importePrev = rowIguales(0)(App.Text.LookupTables.GetString(741581263))
                        importeNetoPrev = rowIguales(0)(App.Text.SymbolTable.GetString(741581063))
                        medicionPrev = rowIguales(0)(App.Text.Tables.GetString(741581302))
                        ' The new quantity is written before the totals, and the totals add the
                        ' merged row's own figures rather than being scaled by the quantity. For
                        ' example, importe 10 on the kept row and 4 on the merged row give 14,
                        ' whatever the quantities are.
                        rowIguales(0)(App.Text.LookupTables2.GetString(741581183)) = nuevaCantidad
                        rowIguales(0)(App.Text.LookupTables3.GetString(741581156)) = importePrev + CDbl(importe)
                        rowIguales(0)(App.Text.LookupTables2.GetString(741581066)) = importe_especial
                        rowIguales(0)(App.Text.TextTables.GetString(741581074)) = incremento_especial_moneda
                        rowIguales(0)(Lookup.LookupTables.GetString(741581113)) = importe_punto
                        rowIguales(0)(App.Text.SymbolTable.GetString(741581063)) = importeNetoPrev + CDbl(importe_neto)
                        rowIguales(0)(App.Text.LookupTables.GetString(741581058)) = medicionPrev + CDbl(medicion)
                        ' Each merge appends the separator and the merged row's decoentity, so the kept
                        ' row lists every decoentity folded into it.
                        rowIguales(0)(Lookup.DelimiterTable.GetString(741581232)) &= App.Text.Lexicon.GetString(741580932) & decoentity

                        rowIguales(0).AcceptChanges()
                    End If
                Else
                    ' Tagged rows always become a line of their own. The assignments repeat the
                    ' no-match branch above except at the end: tieneRPL, id_entidades_deco and the
                    ' later oculto are not written, and compo and decoentity go under their own
                    ' column texts.
                    row(Lookup.Delimiters.GetString(741581247)) = id_catalogo
                    row(Lookup.LookupTables.GetString(741581180)) = catalogo
                    row(App.Text.TextTables.GetString(741581178)) = ref
                    row(App.Text.LookupTables2.GetString(741581203)) = refDBF
                    row(Lookup.DelimiterTable.GetString(741581077)) = res
                    row(App.Text.SymbolTable.GetString(741581159)) = res_especial
                    row(Lookup.LookupTables.GetString(741581170)) = res_parametrico
                    row(App.Text.TextTables.GetString(741581670)) = res_original
                    row(App.Text.LookupTables2.GetString(741581256)) = des
                    row(Lookup.DelimiterTable.GetString(741581171)) = obs
                    row(App.Text.SymbolTable.GetString(741581152)) = alto
                    row(Lookup.LookupTables.GetString(741581279)) = largo
                    row(App.Text.TextTables.GetString(741581070)) = fondo
                    row(App.Text.LookupTables2.GetString(741581186)) = origalto
                    row(Lookup.DelimiterTable.GetString(741581291)) = origlargo
                    row(App.Text.SymbolTable.GetString(741581192)) = origfondo
                    row(Lookup.LookupTables.GetString(741581288)) = cantidad

                    row(App.Text.LookupTables3.GetString(741581229)) = id_padre
                    row(App.Text.LookupTables2.GetString(741581711)) = aca_pri
                    row(App.Text.SymbolTable.GetString(741581070)) = aca_asp
                    row(App.Text.TextTables.GetString(741581061)) = aca_comb
                    row(Lookup.DelimiterTable.GetString(741581141)) = decoentity
                    row(App.Text.SymbolTable.GetString(741581259)) = tipoLinea

                    row(App.Text.LookupTables.GetString(741581254)) = especial
                    row(App.Text.TextTables.GetString(741581082)) = especial_ancho
                    row(App.Text.Lexicon.GetString(741580817)) = especial_alto
                    row(Lookup.DelimiterTable.GetString(741581192)) = especial_fondo
                    row(Lookup.Delimiters.GetString(741581061)) = ignora_incremento_especial
                    row(Lookup.LookupTables.GetString(741581090)) = es_decodata

                    row(App.Text.LookupTables3.GetString(741581190)) = oculto
                    row(App.Text.LookupTables2.GetString(741581116)) = funcion_aux
                    row(Lookup.DelimiterTable.GetString(741581184)) = funcion_calcula
                    row(App.Text.SymbolTable.GetString(741581058)) = style

                    row(Lookup.LookupTables.GetString(741581080)) = precio


                    row(App.Text.TextTables.GetString(741581163)) = importe
                    row(App.Text.LookupTables2.GetString(741581066)) = importe_especial
                    row(Lookup.DelimiterTable.GetString(741581059)) = incremento_especial_moneda
                    row(App.Text.SymbolTable.GetString(741581256)) = importe_punto
                    row(Lookup.LookupTables.GetString(741581163)) = importe_neto

                    row(App.Text.TextTables.GetString(741581101)) = punto
                    row(App.Text.LookupTables2.GetString(741581202)) = plus

                    row(Lookup.DelimiterTable.GetString(741581066)) = medicion

                    row(App.Text.SymbolTable.GetString(741581276)) = sim_x
                    row(Lookup.LookupTables.GetString(741581076)) = sim_z
                    row(App.Text.TextTables.GetString(741581058)) = dto
                    row(App.Text.LookupTables2.GetString(741581206)) = unidad
                    row(Lookup.DelimiterTable.GetString(741581308)) = acabados
                    row(App.Text.LookupTables.GetString(741581060)) = parametros
                    row(App.Text.LookupTables3.GetString(741581223)) = formula_medicion
                    row(App.Text.Lexicon.GetString(741581290)) = precioGrupo
                    row(App.Text.Tables.GetString(741581274)) = importeGrupo
                    row(Lookup.Delimiters.GetString(741581202)) = importeNetoGrupo
                    row(App.Text.LookupTables.GetString(741581332)) = precio_minimo
                    row(App.Text.LookupTables3.GetString(741581269)) = precio_maximo

                    row(App.Text.Lexicon.GetString(741581102)) = orden_global
                    row(App.Text.Tables.GetString(741581507)) = nombre_catalogo
                    row(Lookup.Delimiters.GetString(741581273)) = orden_dls
                    row(App.Text.LookupTables.GetString(741581247)) = posicion
                    row(App.Text.LookupTables3.GetString(741581260)) = cortes
                    row(App.Text.Lexicon.GetString(741581428)) = posiciones

                    row(App.Text.Tables.GetString(741581116)) = ordenacion_lineas
                    row(Lookup.Delimiters.GetString(741581113)) = nuevo_elem_grupo

                    row(Lookup.LookupTables.GetString(741581212)) = compo
                    row(App.Text.TextTables.GetString(741581088)) = decoentity

                    ' The tagged row is imported without a key lookup, so two tagged rows with
                    ' equal keys stay two lines.
                    tablaAux.ImportRow(row)
                End If

            Next

            ' Rows picked by this second filter are appended after all first-pass rows, with no
            ' tagging, merging or write-back. tablaAux keeps this order into the final pass, so
            ' these lines are stored after the first-pass lines.
            rowHechas = tablaOrig.Select(App.Text.Lexicon.GetString(741581348))

            For Each rowResto As DataRow In rowHechas
                tablaAux.ImportRow(rowResto)
            Next

            ' encontrado must start False. A reference without sub-lines never reaches the check
            ' that sets it in the placement loop, so it uses this starting value.
            encontrado = False
            tipoimpRef = App.Text.Tables.GetString(741581146)
            acabadoRef = App.Text.TextTables.GetString(741581123)

            ' Both clones have tablaAux's columns, which are tablaOrig's, so rows of tablaOrig or
            ' tablaAux can be imported into them directly.
            tablaREF = tablaAux.Clone
            tablaItem = tablaAux.Clone

            ' Item rows are numbered from 1 in the order Select returns them. cont is not reset
            ' afterwards, so references continue the same count: with two item rows, those get 001
            ' and 002 and the first reference gets 003. PadLeft only pads, so 1000 stays four
            ' digits.
            rowITEM = tablaOrig.Select(Lookup.LookupTables.GetString(741581338))
            cont = 1
            For Each rowREF As DataRow In rowITEM
                ' The number is written to the tablaOrig row before the copy is made, so
                ' tablaItem's copy and the caller's row both carry it. A copy of this row already
                ' imported into tablaAux by an earlier pass does not.
                rowREF(App.Text.Lexicon.GetString(741581102)) = rowREF(Lookup.LookupTables.GetString(741581153)) & Lookup.LookupTables.GetString(741581196) & CStr(cont).PadLeft(3, "0"c)
                cont += 1
                tablaItem.ImportRow(rowREF)
            Next

            rowsRef = tablaOrig.Select(App.Text.LookupTables.GetString(741581361))
            refTexto = App.Text.Tables.GetString(741581146)
            For Each rowGrupo As DataRow In rowsRef
                itemRef = rowGrupo(App.Text.LookupTables.GetString(741581246))
                ' refTexto restarts from the same text for every reference, replacing the value
                ' set before the loop, so texts from one reference never reach the next.
                refTexto = Lookup.DelimiterTable.GetString(741581131)
                ' cantRef is the reference's own quantity. Each sub-line's repeat count, and each
                ' merged sub-line's increase, is measured against it.
                cantRef = rowGrupo(Lookup.Delimiters.GetString(741581254))
                rowGrupo(Lookup.LookupTables.GetString(741581110)) = rowGrupo(App.Text.Tables.GetString(741581036)) & App.Text.Tables.GetString(741581141) & CStr(cont).PadLeft(3, "0"c)
                tablaREF.ImportRow(rowGrupo)
                contSub = 1
                ' The second argument of Select is a sort expression, so sub-lines are visited,
                ' numbered and added to refTexto in that order. The filter ties them to this
                ' reference through one of its columns.
                sumaArray = tablaOrig.Select(App.Text.LookupTables.GetString(741581283) & rowGrupo(Lookup.DelimiterTable.GetString(741581141)) & App.Text.Tables.GetString(741581544), Lookup.DelimiterTable.GetString(741581424))

                For Each rowsuma As DataRow In sumaArray
                    ' The sub-line's fields go into the locals the first pass used. The final pass
                    ' reads every stored row again, so these values do not reach the insert
                    ' directly.
                    catalogo = rowsuma(App.Text.LookupTables.GetString(741581295)).ToString
                    id_catalogo = rowsuma(App.Text.TextTables.GetString(741580835))
                    ref = rowsuma(App.Text.Lexicon.GetString(741581278)).ToString
                    refDBF = rowsuma(Lookup.DelimiterTable.GetString(741581181)).ToString
                    res = rowsuma(Lookup.Delimiters.GetString(741581268)).ToString
                    res_especial = rowsuma(Lookup.LookupTables.GetString(741581173)).ToString
                    res_parametrico = rowsuma(App.Text.LookupTables3.GetString(741581081)).ToString
                    res_original = rowsuma(App.Text.LookupTables2.GetString(741581270)).ToString
                    des = rowsuma(App.Text.Tables.GetString(741581293)).ToString
                    obs = rowsuma(App.Text.SymbolTable.GetString(741581153)).ToString
                    alto = rowsuma(App.Text.LookupTables.GetString(741581256))
                    largo = rowsuma(App.Text.TextTables.GetString(741581274))
                    fondo = rowsuma(App.Text.Lexicon.GetString(741581256))
                    origalto = rowsuma(Lookup.DelimiterTable.GetString(741581293))
                    origlargo = rowsuma(Lookup.Delimiters.GetString(741581429))
                    origfondo = rowsuma(Lookup.LookupTables.GetString(741581192))
                    cantidad = rowsuma(App.Text.LookupTables3.GetString(741581119))
                    ' id_padre and the other key fields come from the sub-line, so the lookup
                    ' below compares sub-lines, not references.
                    id_padre = rowsuma(App.Text.LookupTables2.GetString(741581172))
                    decoentity = rowsuma(App.Text.Tables.GetString(741581118))
                    tipoLinea = rowsuma(App.Text.SymbolTable.GetString(741581259))
                    especial = rowsuma(App.Text.LookupTables.GetString(741581254))

                    style = rowsuma(App.Text.TextTables.GetString(741581255))

                    posiciones = IIf(rowsuma(App.Text.Lexicon.GetString(741581428)) Is DBNull.Value, Lookup.LookupTables.GetString(741581125), rowsuma(App.Text.Tables.GetString(741581418)))
                    ' This is floating division followed by CInt, which rounds halves to even. For
                    ' example, cantidad 6 and cantRef 4 give 1.5, so 2; cantidad 5 and cantRef 2 give 2.5,
                    ' so 2. A cantRef of 0 gives infinity or NaN, and CInt then throws
                    ' OverflowException, ending the method before the database is touched.
                    repeticiones = CInt(1 * cantidad / cantRef)


                    ' The sub-line's text and a separator are appended once per repetition. For
                    ' example, cantidad 4 and cantRef 2 give a repeticiones of 2, so the text goes
                    ' in twice; a repeticiones of 0 or less appends nothing.
                    For x As Integer = 0 To repeticiones - 1
                        refTexto &= rowsuma(App.Text.LookupTables3.GetString(741581670)) & App.Text.LookupTables3.GetString(741581278)
                    Next

                    ' A null in this column is filled in on the tablaOrig row before the row is
                    ' imported below, so the copy carries the fallback text. Otherwise cortes
                    ' takes the row's value.
                    If rowsuma(App.Text.LookupTables.GetString(741581291)) Is DBNull.Value Then

                        rowsuma(App.Text.LookupTables.GetString(741581291)) = Lookup.LookupTables.GetString(741581125)
                    Else
                        cortes = rowsuma(App.Text.TextTables.GetString(741581110))
                    End If


                    ' tablaREF holds every reference and sub-line added so far, not only this
                    ' reference's. The match can therefore be a sub-line added under an earlier
                    ' reference, as long as id_padre, catalogo, ref, res and posiciones agree.
                    rowsIgualesRef = tablaREF.Select(App.Text.TextTables.GetString(741581175) & id_padre & App.Text.TextTables.GetString(741581343) & catalogo &
                                                     App.Text.LookupTables3.GetString(741581092) & ref & App.Text.TextTables.GetString(741581717) & Replace(res, "'", "''") &
                                                     App.Text.LookupTables3.GetString(741581546) & posiciones & App.Text.SymbolTable.GetString(741581127))
                    If rowsIgualesRef.Length = 0 Then
                        ' contSub counts only added sub-lines, so a merged sub-line leaves no gap
                        ' in the numbering. The number joins the reference's column, a separator,
                        ' cont and contSub, each padded to three digits: for example, cont 3 and
                        ' contSub 2 give 003 and 002.
                        sufijo = CStr(contSub).PadLeft(3, "0"c)
                        rowsuma(App.Text.LookupTables2.GetString(741581745)) = rowGrupo(App.Text.LookupTables.GetString(741581251)) & App.Text.LookupTables.GetString(741580903) & CStr(cont).PadLeft(3, "0"c) & App.Text.LookupTables.GetString(741580903) & sufijo
                        contSub += 1
                        tablaREF.ImportRow(rowsuma)
                    Else
                        ' A sub-line matching on id_padre, catalogo, ref, res and posiciones is not
                        ' added again. Its quantity grows by cantRef, and two totals are
                        ' recomputed as unit value times the new quantity. For example, 4 + 2
                        ' gives 6, and 1.5 × 6 gives 9.
                        canti = rowsIgualesRef(0)(Lookup.Delimiters.GetString(741581254)) + cantRef
                        rowsIgualesRef(0)(App.Text.TextTables.GetString(741581064)) = canti
                        rowsIgualesRef(0)(App.Text.LookupTables.GetString(741581263)) = rowsIgualesRef(0)(App.Text.TextTables.GetString(741581163)) * canti
                        rowsIgualesRef(0)(App.Text.LookupTables.GetString(741581157)) = rowsIgualesRef(0)(App.Text.TextTables.GetString(741581272)) * canti
                        ' AcceptChanges on the whole table commits every pending change in
                        ' tablaREF, including rows imported earlier, not only the merged sub-line.
                        tablaREF.AcceptChanges()
                    End If

                Next

                cantRef = 0
                ' cont moves on only after all sub-lines of this reference are numbered, so they
                ' all share the reference's number.
                cont += 1
                ' The trimmed refTexto is stored only when exactly one tablaREF row matches
                ' itemRef. With no match or with several, the text built for this reference is
                ' dropped.
                rowsGrupo = tablaREF.Select(App.Text.SymbolTable.GetString(741581337) & itemRef)

                If rowsGrupo.Length = 1 Then
                    rowsGrupo(0)(App.Text.SymbolTable.GetString(741581091)) = refTexto.Trim
                End If

            Next

            ' Placement pass with three outcomes per row picked here. With no stored match, the
            ' row is added after its sub-lines. With a match that a fold accepts, the stored line
            ' grows by one unit. With matches but no fold, the row is added first and its
            ' sub-lines follow it.
            rowsPendientes = tablaREF.Select(Lookup.DelimiterTable.GetString(741581266))

            For Each row3 As DataRow In rowsPendientes
                decoentity = row3(App.Text.LookupTables.GetString(741581246))
                tipoimpRef = row3(App.Text.TextTables.GetString(741581178))
                ' A null in this column is filled with a fallback text on the tablaREF row;
                ' otherwise its value goes into acabadoRef.
                If row3(App.Text.Lexicon.GetString(741581103)) Is DBNull.Value Then
                    row3(App.Text.Lexicon.GetString(741581103)) = App.Text.LookupTables2.GetString(741581151)
                Else
                    acabadoRef = row3(Lookup.DelimiterTable.GetString(741581081))
                End If

                refTexto = row3(Lookup.LookupTables.GetString(741581101))
                ignora_incremento_especial = row3(App.Text.LookupTables3.GetString(741581203))
                ' rowitemssuma holds this row's sub-lines in tablaREF, found through decoentity.
                rowitemssuma = tablaREF.Select(App.Text.LookupTables2.GetString(741581212) & decoentity)
                ' The search runs over tablaAux, which by now holds the first-pass rows, the
                ' second-pass rows and any references placed earlier. tipoimpRef, refTexto and
                ' four more columns of row3 form the key.
                rowitems = tablaAux.Select(App.Text.LookupTables3.GetString(741581543) & tipoimpRef & Lookup.Delimiters.GetString(741581434) & refTexto &
                                           App.Text.LookupTables2.GetString(741581257) & App.Text.LookupTables2.GetString(741581398) & row3(Lookup.LookupTables.GetString(741581173)) &
                                           App.Text.LookupTables.GetString(741581350) & row3(App.Text.Tables.GetString(741581260)) &
                                           Lookup.DelimiterTable.GetString(741581342) & row3(App.Text.TextTables.GetString(741581085)) &
                                           App.Text.LookupTables3.GetString(741581519) & row3(Lookup.Delimiters.GetString(741581512)) &
                                           App.Text.SymbolTable.GetString(741581330) & row3(App.Text.LookupTables2.GetString(741581062)))

                If rowitems.Length = 0 Then
                    ' With no stored match, row3's totals are rebuilt from its own columns before
                    ' the import. One column becomes the product of two others: for example, 2 and
                    ' 3.5 give 7.
                    row3(App.Text.Tables.GetString(741581198)) = row3(App.Text.TextTables.GetString(741581064))
                    row3(App.Text.SymbolTable.GetString(741581064)) = row3(App.Text.Lexicon.GetString(741580891)) * row3(App.Text.LookupTables.GetString(741581113))
                    row3(App.Text.Tables.GetString(741581211)) = row3(App.Text.TextTables.GetString(741581065))
                    row3(App.Text.SymbolTable.GetString(741581063)) = row3(App.Text.Lexicon.GetString(741581112))
                    row3(App.Text.LookupTables.GetString(741581210)) = row3(Lookup.DelimiterTable.GetString(741581103))
                    row3(App.Text.TextTables.GetString(741581094)) = row3(Lookup.Delimiters.GetString(741581258))
                    row3(App.Text.Lexicon.GetString(741581288)) = row3(Lookup.LookupTables.GetString(741581072))

                    ' The four flags and parametricos are reset for each reference, so results
                    ' from one reference's sub-lines never mark the next.
                    encontrado2 = False
                    encontrado3 = False
                    encontrado4 = False
                    superado2 = False
                    parametricos = Lookup.DelimiterTable.GetString(741581131)
                    For Each rowii As DataRow In rowitemssuma
                        ' Each sub-line is imported into tablaAux before it is inspected.
                        ' Sub-lines therefore come before their reference, and any change the loop
                        ' makes to a sub-line reaches only the tablaREF row, not the copy.
                        tablaAux.ImportRow(rowii)
                        If Not encontrado2 Then
                            If rowii(App.Text.SymbolTable.GetString(741581056)) IsNot DBNull.Value Then
                                ' CallByName reads a property by name and then a property of that
                                ' result, both late-bound. Only the first sub-line that passes
                                ' this test supplies parametricos, because encontrado2 then skips
                                ' the test for the rest.
                                If CallByName(CallByName(rowii(App.Text.LookupTables2.GetString(741581074)), App.Text.LookupTables3.GetString(741581567), CallType.Get), App.Text.LookupTables3.GetString(741581564), CallType.Get) > 0 Then
                                    ' DL_General.sacarParametricos builds parametricos from four
                                    ' columns of that one sub-line; the text is appended to row3
                                    ' after the loop.
                                    parametricos = DL_General.sacarParametricos(rowii(App.Text.TextTables.GetString(741581294)), rowii(Lookup.Delimiters.GetString(741581512)), rowii(App.Text.LookupTables2.GetString(741581058)), rowii(App.Text.LookupTables.GetString(741581292)))
                                    encontrado2 = True
                                End If
                            End If
                        End If

                        ' A null in this column skips the class tests for the sub-line and sets a
                        ' column of the tablaREF row to a fallback text instead.
                        If rowii(Lookup.DelimiterTable.GetString(741581081)) IsNot DBNull.Value Then

                            ' And does not short-circuit, so both late-bound reads run even when
                            ' the first comparison fails. Within one sub-line encontrado3 wins
                            ' over encontrado4, while superado2 is tested on its own; each flag
                            ' stays True once any sub-line sets it.
                            If CallByName(CallByName(rowii(App.Text.TextTables.GetString(741581110)), App.Text.LookupTables.GetString(741581011), CallType.Get), App.Text.LookupTables.GetString(741581008), CallType.Get) > 0 And CallByName(rowii(App.Text.LookupTables2.GetString(741581310)), App.Text.LookupTables3.GetString(741581567), CallType.Get) <> App.Text.LookupTables2.GetString(741581166) Then
                                If CStr(rowii(App.Text.SymbolTable.GetString(741581270))).Trim.ToUpper.IndexOf(Lookup.Delimiters.GetString(741581307)) >= 0 Then
                                    encontrado3 = True
                                ElseIf CStr(rowii(Lookup.Delimiters.GetString(741581119))).Trim.ToUpper.IndexOf(App.Text.SymbolTable.GetString(741581264)) >= 0 Then
                                    encontrado4 = True
                                End If

                                If CStr(rowii(App.Text.TextTables.GetString(741581110))).Trim.ToUpper.IndexOf(App.Text.LookupTables3.GetString(741581251)) >= 0 Then
                                    superado2 = True
                                End If
                            End If
                        Else
                            rowii(App.Text.LookupTables3.GetString(741581260)) = App.Text.TextTables.GetString(741581123)
                        End If
                    Next
                    If encontrado2 Then
                        row3(Lookup.Delimiters.GetString(741581245)) &= App.Text.LookupTables3.GetString(741581232) & parametricos
                    End If


                    ' importeclase follows the flags' precedence: encontrado3 first, then
                    ' encontrado4, then superado2 alone, and superado2 switches each of the first
                    ' two to a second text. For example, encontrado3 False with encontrado4 and
                    ' superado2 True gives the text chosen by the encontrado4 branch's inner If.
                    importeclase = Lookup.Delimiters.GetString(741581135)

                    If encontrado3 Then
                        importeclase = Lookup.DelimiterTable.GetString(741581339)
                        If superado2 Then
                            importeclase = App.Text.Lexicon.GetString(741581534)
                        End If
                    ElseIf encontrado4 Then
                        importeclase = App.Text.SymbolTable.GetString(741581357)
                        If superado2 Then
                            importeclase = App.Text.Tables.GetString(741581449)
                        End If

                    ElseIf superado2 Then
                        importeclase = Lookup.LookupTables.GetString(741581372)
                    End If

                    ' The class is written only when encontrado3 or superado2 is set, so the text
                    ' chosen for encontrado4 alone is not used. It is appended to one column and
                    ' replaces another.
                    If encontrado3 Or superado2 Then
                        row3(Lookup.LookupTables.GetString(741581071)) &= importeclase
                        row3(Lookup.DelimiterTable.GetString(741581081)) = importeclase
                    End If

                    ' row3 is imported after its sub-lines, so in this branch the reference
                    ' follows them in the stored order.
                    tablaAux.ImportRow(row3)
                Else
                    ' asignados gets one slot per sub-line. With no sub-lines, ReDim with an upper
                    ' bound of -1 makes an empty array. The slot check below then never runs,
                    ' encontrado stays False, and the reference folds into the first stored match.
                    ReDim asignados(rowitemssuma.Length - 1)
                    For x As Integer = 0 To rowitems.Length - 1
                        ' ordenSuma, taken from the stored match, selects the tablaOrig rows whose
                        ' column holds the same value. The loops below pair each sub-line with one
                        ' of those rows.
                        ordenSuma = rowitems(x)(App.Text.TextTables.GetString(741581305))

                        rows_o = tablaOrig.Select(Lookup.DelimiterTable.GetString(741581296) & ordenSuma)
                        ' All slots are reset to the same marker text for every stored match, so
                        ' pairings made for the previous candidate do not carry into this one.
                        For y As Integer = 0 To asignados.Length - 1
                            asignados(y) = App.Text.Lexicon.GetString(741581208)
                        Next
                        For y As Integer = 0 To rowitemssuma.Length - 1
                            ' A sub-line and a tablaOrig row pair when one column agrees after
                            ' trimming and upper-casing and another agrees exactly as text.
                            claveItem = rowitemssuma(y)(Lookup.DelimiterTable.GetString(741581177)).ToString.Trim.ToUpper
                            itemActual = rowitemssuma(y)(App.Text.TextTables.GetString(741581207)).ToString

                            For r As Integer = 0 To rows_o.Length - 1
                                claveOrden = rows_o(r)(Lookup.DelimiterTable.GetString(741581177)).ToString.Trim.ToUpper
                                itemOrden = rows_o(r)(App.Text.TextTables.GetString(741581207)).ToString
                                ' anadir ends True when index r is already held by a slot, so each
                                ' tablaOrig row pairs with at most one sub-line. The first free
                                ' matching row is taken and the scan stops. For example, two equal
                                ' sub-lines checked against matching rows 0 and 1 get 0 and 1.
                                If claveItem = claveOrden And itemActual = itemOrden Then
                                    anadir = False
                                    For i3 As Integer = 0 To asignados.Length - 1
                                        If asignados(i3) = CStr(r) Then
                                            anadir = True
                                        End If
                                    Next

                                    If anadir = False Then
                                        asignados(y) = CStr(r)
                                        Exit For
                                    End If
                                End If
                                ' The Exit For above runs first, so the second marker replaces the
                                ' slot only when no free match was found. When rows_o is empty the
                                ' slot keeps the reset marker.
                                If r = rows_o.Length - 1 Then
                                    asignados(y) = App.Text.TextTables.GetString(741581302)
                                End If

                            Next


                        Next
                        ' encontrado becomes True at the first slot holding the compared text, and
                        ' the scan stops there. Otherwise each slot sets it back to False, so it
                        ' only shows whether such a slot exists.
                        For y As Integer = 0 To asignados.Length - 1
                            If asignados(y) = App.Text.LookupTables2.GetString(741581338) Then
                                encontrado = True
                                Exit For
                            End If
                            encontrado = False
                        Next
                        If Not encontrado Then
                            ' The first stored match whose check leaves encontrado False absorbs
                            ' the reference, and the Exit For below ends the search. Its quantity
                            ' rises by one and its totals are recomputed from it. row3 and its
                            ' sub-lines are not imported in this case.
                            rowitems(x)(App.Text.TextTables.GetString(741581064)) = rowitems(x)(App.Text.TextTables.GetString(741581064)) + 1
                            rowitems(x)(App.Text.LookupTables.GetString(741581263)) = rowitems(x)(App.Text.LookupTables.GetString(741581257)) * rowitems(x)(Lookup.LookupTables.GetString(741581288))
                            rowitems(x)(App.Text.LookupTables.GetString(741581157)) = rowitems(x)(App.Text.LookupTables.GetString(741581263))
                            ' Detail rows are the tablaAux rows linked to the stored line through
                            ' one of its columns.
                            rowsDetalle = tablaAux.Select(App.Text.Tables.GetString(741581299) & rowitems(x)(App.Text.Tables.GetString(741581118)))
                            ' decoentity is appended after a separator, so the stored line
                            ' collects the decoentity of every reference folded into it.
                            rowitems(x)(App.Text.Tables.GetString(741581327)) &= App.Text.LookupTables2.GetString(741581141) & decoentity
                            indice = 0
                            For Each rowbuscado As DataRow In rowsDetalle
                                ' Each detail row is rescaled from the stored line's new quantity,
                                ' its own value and the line's value minus one. For example,
                                ' quantity 3, a detail value of 4 and a line value of 3 give 3 × 4
                                ' / (3 − 1) = 6, and the detail row's totals are then recomputed
                                ' from the new figure.
                                rowbuscado(App.Text.TextTables.GetString(741581064)) = rowitems(x)(App.Text.TextTables.GetString(741581064)) * rowbuscado(App.Text.SymbolTable.GetString(741581173)) / (rowitems(x)(App.Text.SymbolTable.GetString(741581173)) - 1)
                                rowbuscado(App.Text.LookupTables3.GetString(741581156)) = rowbuscado(App.Text.SymbolTable.GetString(741581171)) * rowbuscado(App.Text.LookupTables2.GetString(741581183))
                                rowbuscado(Lookup.LookupTables.GetString(741581163)) = rowbuscado(App.Text.Tables.GetString(741581057))
                                ' Detail rows are paired with sub-lines by position. Detail rows
                                ' beyond the last sub-line get none.
                                If indice < rowitemssuma.Length Then
                                    rowbuscado(App.Text.Lexicon.GetString(741581285)) &= Lookup.Delimiters.GetString(741581173) & rowitemssuma(indice)(Lookup.Delimiters.GetString(741581089))
                                End If
                                indice += 1
                            Next

                            Exit For
                        End If
                    Next

                    ' encontrado is True here only when the loop reached its end without a fold,
                    ' that is, when every stored match had a flagged slot. row3 then becomes a
                    ' line of its own: one column is set to 1, another to 0, and its totals are
                    ' recomputed from them.
                    If encontrado Then
                        row3(App.Text.LookupTables.GetString(741581113)) = 1
                        row3(App.Text.Lexicon.GetString(741580868)) = 0
                        row3(Lookup.Delimiters.GetString(741581258)) = row3(App.Text.LookupTables2.GetString(741581086)) * row3(Lookup.LookupTables.GetString(741581288))
                        row3(Lookup.DelimiterTable.GetString(741581060)) = row3(App.Text.LookupTables3.GetString(741581156))
                        row3(Lookup.Delimiters.GetString(741580876)) = row3(App.Text.LookupTables2.GetString(741581086))
                        row3(Lookup.LookupTables.GetString(741581290)) = row3(App.Text.Tables.GetString(741581057))
                        row3(App.Text.LookupTables3.GetString(741581268)) = row3(App.Text.SymbolTable.GetString(741581064))
                        ' A fresh Select gives the current sub-lines. They are imported after
                        ' row3, so in this branch the reference comes before them.
                        rowitemssuma = tablaREF.Select(App.Text.LookupTables2.GetString(741581212) & decoentity)


                        tablaAux.ImportRow(row3)

                        For Each roww As DataRow In rowitemssuma

                            ' Each sub-line's totals are rebuilt, and it takes one value from row3
                            ' before it is copied. These changes also stay on the tablaREF row.
                            roww(App.Text.Tables.GetString(741581198)) = roww(App.Text.TextTables.GetString(741581064))
                            roww(App.Text.SymbolTable.GetString(741581258)) = 0
                            roww(App.Text.TextTables.GetString(741581163)) = roww(Lookup.Delimiters.GetString(741581264)) * roww(App.Text.Lexicon.GetString(741581282))
                            roww(App.Text.LookupTables.GetString(741581157)) = roww(Lookup.DelimiterTable.GetString(741581073))
                            roww(App.Text.TextTables.GetString(741581271)) = row3(Lookup.Delimiters.GetString(741581252))
                            tablaAux.ImportRow(roww)

                        Next
                    End If
                End If

                ' encontrado is reset for the next reference, which relies on it starting False
                ' when it has no sub-lines.
                encontrado = False
            Next

            ' The shared connection is opened only when it is closed, and the method leaves it
            ' open. The two commands and every getMaxID call below use it.
            If App.Text.SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then

                App.Text.SharedState.gg_cnLanneRix.Open()
            End If

            ' Both statements are keyed on _budgetId and run before any insert. Nothing in this
            ' method reverses them, so a failure in the loop below leaves only the lines inserted
            ' up to that point.
            App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnLanneRix.CreateCommand
            ' CurrentCommand on the shared state is replaced here, and its text is then changed
            ' for the second statement.
            App.Text.SharedState.CurrentCommand.CommandText = Lookup.LookupTables.GetString(741581412) & _budgetId
            App.Text.SharedState.CurrentCommand.ExecuteNonQuery()
            App.Text.SharedState.CurrentCommand.CommandText = Lookup.DelimiterTable.GetString(741581407) & _budgetId
            App.Text.SharedState.CurrentCommand.ExecuteNonQuery()
            ' Rows are inserted in tablaAux order: first-pass rows, then second-pass rows, then
            ' placed references and sub-lines in the order the placement pass imported them.
            For Each row2 As DataRow In tablaAux.Rows
                catalogo = row2(App.Text.TextTables.GetString(741581268)).ToString
                id_catalogo = row2(App.Text.Lexicon.GetString(741581249))
                ref = row2(Lookup.DelimiterTable.GetString(741581177)).ToString
                refDBF = row2(Lookup.Delimiters.GetString(741581386)).ToString
                res = row2(Lookup.LookupTables.GetString(741581071)).ToString
                res_especial = row2(App.Text.LookupTables3.GetString(741581525)).ToString
                res_parametrico = row2(App.Text.LookupTables2.GetString(741581153)).ToString
                res_original = row2(App.Text.Tables.GetString(741581265)).ToString
                des = row2(App.Text.SymbolTable.GetString(741581161)).ToString
                obs = row2(App.Text.LookupTables.GetString(741581182)).ToString
                ' Measurements and most amounts go through DL_General.cambioSeparadorDec before
                ' the insert. medicion, importe_especial, incremento_especial_moneda,
                ' importe_punto, the group amounts, precio_minimo and precio_maximo are passed as
                ' read.
                alto = DL_General.cambioSeparadorDec(row2(App.Text.TextTables.GetString(741581181)))
                largo = DL_General.cambioSeparadorDec(row2(App.Text.Lexicon.GetString(741581070)))
                fondo = DL_General.cambioSeparadorDec(row2(Lookup.DelimiterTable.GetString(741581175)))
                origalto = DL_General.cambioSeparadorDec(row2(Lookup.Delimiters.GetString(741581070)))
                origlargo = DL_General.cambioSeparadorDec(row2(Lookup.LookupTables.GetString(741581177)))
                origfondo = DL_General.cambioSeparadorDec(row2(App.Text.LookupTables3.GetString(741581181)))
                cantidad = row2(App.Text.LookupTables2.GetString(741581183))
                id_padre = row2(App.Text.Tables.GetString(741581168))
                decoentity = row2(App.Text.SymbolTable.GetString(741581155))
                tipoLinea = row2(App.Text.LookupTables.GetString(741581176))
                especial = row2(App.Text.TextTables.GetString(741581137))
                ' The flags read through IIf default to False on null. nuevo_elem_grupo below is
                ' the exception and defaults to True.
                especial_alto = IIf(row2(App.Text.Lexicon.GetString(741580817)) Is DBNull.Value, False, row2(App.Text.LookupTables2.GetString(741581058)))
                especial_ancho = IIf(row2(App.Text.Tables.GetString(741580876)) Is DBNull.Value, False, row2(Lookup.DelimiterTable.GetString(741581056)))
                especial_fondo = IIf(row2(Lookup.Delimiters.GetString(741581065)) Is DBNull.Value, False, row2(App.Text.SymbolTable.GetString(741581069)))
                ignora_incremento_especial = IIf(row2(App.Text.LookupTables.GetString(741581244)) Is DBNull.Value, False, row2(Lookup.LookupTables.GetString(741581168)))
                es_decodata = IIf(row2(App.Text.LookupTables3.GetString(741581172)) Is DBNull.Value, False, row2(App.Text.TextTables.GetString(741581104)))
                oculto = IIf(row2(App.Text.Lexicon.GetString(741581209)) Is DBNull.Value, False, row2(App.Text.LookupTables2.GetString(741581179)))
                funcion_aux = IIf(row2(App.Text.Tables.GetString(741581061)) Is DBNull.Value, App.Text.TextTables.GetString(741581123), row2(Lookup.Delimiters.GetString(741581287)))
                funcion_calcula = IIf(row2(Lookup.LookupTables.GetString(741581119)) Is DBNull.Value, App.Text.Tables.GetString(741581146), row2(App.Text.TextTables.GetString(741581280)))
                style = row2(App.Text.Lexicon.GetString(741581105))
                sim_x = row2(Lookup.DelimiterTable.GetString(741581092))
                sim_z = row2(Lookup.Delimiters.GetString(741581289))
                importe = DL_General.cambioSeparadorDec(row2(Lookup.LookupTables.GetString(741581072)))
                importe_especial = IIf(row2(App.Text.LookupTables3.GetString(741581106)) Is DBNull.Value, App.Text.SymbolTable.GetString(741581141), row2(App.Text.Lexicon.GetString(741580868)))
                incremento_especial_moneda = IIf(row2(Lookup.DelimiterTable.GetString(741581059)) Is DBNull.Value, App.Text.LookupTables3.GetString(741581146), row2(App.Text.SymbolTable.GetString(741581076)))
                importe_punto = IIf(row2(App.Text.LookupTables.GetString(741581169)) Is DBNull.Value, Lookup.DelimiterTable.GetString(741581164), row2(App.Text.LookupTables3.GetString(741581068)))
                importe_neto = DL_General.cambioSeparadorDec(row2(App.Text.LookupTables2.GetString(741581082)))
                precio = DL_General.cambioSeparadorDec(row2(App.Text.Tables.GetString(741581083)))
                medicion = row2(App.Text.SymbolTable.GetString(741581087))
                dto = DL_General.cambioSeparadorDec(row2(App.Text.LookupTables.GetString(741580874)))
                imagen = IIf(row2(App.Text.TextTables.GetString(741581230)) Is DBNull.Value, Nothing, row2(App.Text.TextTables.GetString(741581230)))
                punto = DL_General.cambioSeparadorDec(row2(App.Text.Lexicon.GetString(741581057)))
                ' A plus that is blank after trimming is replaced by a fallback text instead of
                ' being converted.
                If row2(Lookup.DelimiterTable.GetString(741581101)).ToString.Trim.Length = 0 Then
                    plus = Lookup.LookupTables.GetString(741581125)
                Else
                    plus = DL_General.cambioSeparadorDec(row2(Lookup.Delimiters.GetString(741581255)))
                End If
                unidad = IIf(row2(Lookup.LookupTables.GetString(741581259)) Is DBNull.Value, App.Text.Tables.GetString(741581146), row2(App.Text.TextTables.GetString(741581087)))
                acabados = row2(App.Text.Lexicon.GetString(741581060))
                parametros = row2(Lookup.Delimiters.GetString(741581083))
                formula_medicion = row2(Lookup.LookupTables.GetString(741581058))
                precioGrupo = row2(App.Text.LookupTables3.GetString(741581066))
                importeGrupo = row2(App.Text.LookupTables2.GetString(741581065))
                importeNetoGrupo = row2(App.Text.Tables.GetString(741581076))
                precio_minimo = row2(App.Text.SymbolTable.GetString(741581286))
                precio_maximo = row2(App.Text.LookupTables.GetString(741581308))
                orden_global = row2(App.Text.TextTables.GetString(741581220))
                nombre_catalogo = row2(App.Text.Lexicon.GetString(741580881))
                orden_dls = row2(Lookup.DelimiterTable.GetString(741581095))
                posicion = IIf(row2(Lookup.Delimiters.GetString(741581219)) Is DBNull.Value, App.Text.LookupTables2.GetString(741581166), row2(App.Text.LookupTables.GetString(741581247)))
                cortes = IIf(row2(App.Text.TextTables.GetString(741581110)) Is DBNull.Value, Lookup.Delimiters.GetString(741581135), row2(App.Text.LookupTables2.GetString(741581310)))
                posiciones = IIf(row2(App.Text.Tables.GetString(741581418)) Is DBNull.Value, App.Text.TextTables.GetString(741581123), row2(Lookup.Delimiters.GetString(741581078)))
                tieneRPL = IIf(row2(Lookup.LookupTables.GetString(741581433)) Is DBNull.Value, False, row2(App.Text.LookupTables.GetString(741581648)))
                ordenacion_lineas = row2(App.Text.TextTables.GetString(741581271))
                nuevo_elem_grupo = IIf(row2(App.Text.Lexicon.GetString(741581397)) Is DBNull.Value, True, row2(App.Text.LookupTables2.GetString(741581308)))
                no_actualizar = IIf(row2(App.Text.Tables.GetString(741581199)) Is DBNull.Value, False, row2(Lookup.DelimiterTable.GetString(741581359)))
                compo = IIf(row2(Lookup.Delimiters.GetString(741581242)) Is DBNull.Value, App.Text.LookupTables2.GetString(741581151), row2(App.Text.LookupTables.GetString(741581030)))
                id_entidades_deco = IIf(row2(App.Text.TextTables.GetString(741581088)) Is DBNull.Value, Lookup.Delimiters.GetString(741581135), row2(App.Text.LookupTables2.GetString(741581668)))


                ' A new id is fetched for every row, right before its insert, with the same two
                ' texts and the shared connection. The finishes saved below and the inserted line
                ' both use this id.
                idLinea = DL_General.getMaxID(App.Text.LookupTables.GetString(741581092), Lookup.LookupTables.GetString(741581159), App.Text.SharedState.gg_cnLanneRix)
                If tipoLinea = 1 Then
                    ' Only tipoLinea 1 rows get finishes saved, and the acabados returned replaces
                    ' the row's own acabados for this insert.
                    acabados = DL_General.guardarAcabados(idLinea, _budgetId, catalogo.Trim, refDBF, style, sim_x, sim_z, alto, largo, fondo, origalto, origlargo, origfondo, cortes, True)
                End If

                ' The insert takes the locals read above, idLinea and _budgetId. cantidad goes in
                ' as text, and acabados is either the row's own value or the text returned by
                ' guardarAcabados.
                DL_General.insertarLineasDetalle(_budgetId, idLinea, catalogo, id_catalogo, ref, refDBF, res, res_especial, res_parametrico, des, obs,
                                                 alto, largo, fondo, origalto, origlargo, origfondo, CStr(cantidad), id_padre, aca_pri, aca_asp, aca_comb, decoentity, tipoLinea,
                                                 especial, especial_ancho, especial_alto, especial_fondo, ignora_incremento_especial, es_decodata, oculto, funcion_aux, funcion_calcula, style, precio,
                                                 importe, importe_especial, incremento_especial_moneda, importe_neto, punto, plus, medicion, sim_x, sim_z,
                                                 dto, unidad, acabados, imagen, parametros, formula_medicion, precioGrupo, importeGrupo, importeNetoGrupo, precio_minimo, precio_maximo, orden_global, nombre_catalogo,
                                                 orden_dls, posicion, cortes, posiciones, ordenacion_lineas, tieneRPL, res_original, no_actualizar, compo, importe_punto, nuevo_elem_grupo, id_entidades_deco)
                ' acabados is cleared after each insert; the next row sets it again from its own
                ' column before it is used.
                acabados = App.Text.TextTables.GetString(741581123)
            Next
        Catch ex As Exception
            ' The exception is logged and handed on, so the caller does not take a failed grouping
            ' for a saved one.
            DL_General.escribirFicheroLog(App.Text.SymbolTable.GetString(741581121) & ex.TargetSite.Name & App.Text.Lexicon.GetString(741581142) & ex.ToString)
            ' Throw with no operand rethrows the caught exception and keeps its original stack
            ' trace.
            Throw
        End Try


    End Sub

End Class
End Namespace
