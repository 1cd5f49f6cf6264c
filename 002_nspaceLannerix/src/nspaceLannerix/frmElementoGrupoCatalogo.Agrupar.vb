' Collapses the rows of a source DataTable into a grouped table and saves the result through
' DataLayer.DL_General. Rows of a first filter merge with an equal row, summing the quantity and
' three amounts, unless their acabados text gives them a suffix. Rows of a second filter are
' copied unchanged. Parents and their numbered children are then gathered in tablaHijos. Each
' group is either added to tablaAgrupada with its members, or folded into an existing equal group
' whose original rows pair with every member. Finally two commands keyed by g_id_Presupuesto run,
' and every grouped row is inserted with a new id.
Imports App.Text

Namespace nspaceLannerix
Partial Public Class frmElementoGrupoCatalogo
    Inherits Form

    ''' <summary>
    ''' tablaOrig itself is changed: values are written back into its rows, several of them receive
    ''' AcceptChanges, and copies go into the grouped tables through ImportRow. The Catch block logs
    ''' any exception and rethrows it, so a failure part way leaves whatever the two commands and
    ''' the earlier inserts already did.
    ''' </summary>
    Public Sub Agrupar(ByVal tablaOrig As DataTable)

        ' valorFijo1, valorFijo2 and valorFijo3 are never assigned in this method, so every write
        ' of them into a row or into insertarLineasDetalle passes the Integer default 0.
        Dim valorFijo1, valorFijo2, valorFijo3 As Integer
        Dim cantidad, campo03, campo19, conAcabados, idLinea As Integer
        Dim campo22 As Boolean = False
        Dim campo23 As Boolean = False
        Dim campo24 As Boolean = False
        Dim campo25 As Boolean = False
        Dim campo26 As Boolean = False
        Dim campo27 As Boolean = False
        Dim campo28 As Boolean = False
        Dim campo01, codigo, campo10, campo43 As String
        Dim campo04, campo05, campo06, campo07, campo08, campo09, campo11 As String
        Dim campo12, campo13, campo14, campo15, campo16, campo17 As String
        Dim campo32, campo33, campo47, idGrupo As String
        ' These initial lookup values are replaced from each row at the top of the first loop
        ' before any use, so they only seed the variables; the defaults that matter are the ones
        ' chosen inside the loops when a cell is DBNull.
        Dim campo29 As String = LookupTables.GetText(741581147)
        Dim campo30 As String = Lookup.DelimiterTable.GetText(741581131)
        Dim imagen As Byte()
        Dim campo31 As String = LookupTables3.GetText(741581135)
        Dim campo40 As String = Tables.GetText(741581156)
        Dim campo41 As String = TextTables.GetText(741581166)
        Dim campo42 As String = Lookup.Delimiters.GetText(741581167)
        Dim campo39 As String = LookupTables2.GetText(741581166)
        Dim campo45 As String = LookupTables.GetText(741581133)
        Dim campo46 As String = Lookup.DelimiterTable.GetText(741581164)
        Dim importe As String = LookupTables3.GetText(741581146)
        Dim campo35 As String = Lexicon.GetText(741581137)
        Dim campo36 As String = Lookup.LookupTables.GetString(741581142)
        Dim campo37 As String = Tables.GetText(741581156)
        Dim campo38 As String = TextTables.GetText(741581166)
        Dim idAcabados As String = Lookup.Delimiters.GetText(741581135)
        Dim acabados As String = Tables.GetText(741581146)
        Dim campo49 As String = TextTables.GetText(741581123)
        Dim campo50 As String = Lookup.Delimiters.GetText(741581135)
        Dim campo51 As String = LookupTables2.GetText(741581166)
        Dim campo52 As String = LookupTables.GetText(741581133)
        Dim campo53 As String = Lookup.DelimiterTable.GetText(741581164)
        Dim campo54 As String = LookupTables3.GetText(741581135)
        Dim campo55 As String = SymbolTable.GetText(741581149)
        Dim campo56 As String = Lexicon.GetText(741581137)
        Dim campo57 As String = Lookup.LookupTables.GetString(741581142)
        ' campo61 starts as True, and campo62 and campo63 as False. Each is reread from every row.
        ' In the final loop campo61 falls back to True on DBNull, while the other two fall back to
        ' False.
        Dim campo63 As Boolean = False
        Dim campo59 As String = Lookup.LookupTables.GetString(741581125)
        Dim campo60 As String = Tables.GetText(741581146)
        Dim campo61 As Boolean = True
        Dim campo62 As Boolean = False
        Dim campo64 As String = Lookup.LookupTables.GetString(741581125)
        Dim campo65 As String = Tables.GetText(741581146)

        ' Row arrays returned by DataTable.Select hold references to rows of tablaOrig,
        ' tablaAgrupada or tablaHijos, so assignments through them change those tables directly.
        Dim filasOrigen, filasPadre, filasGrupos, filasSecundarias, filasDelGrupo, filasIguales As DataRow()
        Dim filasGrupo, filasHijas, filasExistentes, filasCoincidentes, filasOriginales As DataRow()
        ' tablaAgrupada collects the output rows in the order they will be inserted. tablaHijos
        ' holds parent rows and their numbered children while groups are built. tablaSecundarios
        ' receives renumbered copies of a third set of rows.
        Dim tablaAgrupada, tablaSecundarios, tablaHijos As DataTable
        Dim indices() As String
        Dim textoHijos, campoGrupo, campoAcabadosGrupo, sufijo, idGrupoPadre, sufijoHijo, sufijoGrupo, parametricos As String
        Dim codigoHijo, acabadoHijo, codigoOriginal, acabadoOriginal As String
        Dim bNoEncontrado, bMarca1, bMarca2, bMarca3, bMarca4, bMarca5, bMarca6, bParametricos, bUsado As Boolean
        ' contador is shared by the secondary-row numbering and the parent numbering, so parent
        ' numbers continue after the last secondary row instead of restarting at 1.
        Dim cantidadPadre, contador, nuevaCantidad, contadorHijo, repeticiones, cantidadTotal, idCoincidente As Integer
        Dim valorPrevio1, valorPrevio2, valorPrevio3 As Double

        Try
            ' tablaOrig.Clone copies the schema only, so tablaAgrupada starts empty but with the
            ' same columns, which lets ImportRow copy rows from tablaOrig into it.
            filasOrigen = tablaOrig.Select(LookupTables.GetText(741581520))
            tablaAgrupada = tablaOrig.Clone()

            For Each fila As DataRow In filasOrigen
                ' Column 1 is read by position; every other column here is read by a name taken
                ' from the lookup tables.
                campo01 = fila(1).ToString()
                codigo = fila(LookupTables3.GetText(741581272)).ToString()
                ' CInt, CStr and CBool applied directly to a cell throw on DBNull, so these
                ' columns must hold a value in every selected row; only the columns wrapped in IIf
                ' tolerate DBNull.
                campo03 = CInt(fila(LookupTables2.GetText(741581161)))
                campo04 = fila(Tables.GetText(741581036)).ToString()
                campo05 = fila(SymbolTable.GetText(741581156)).ToString()
                campo06 = fila(LookupTables.GetText(741581104)).ToString()
                campo07 = fila(TextTables.GetText(741581213)).ToString()
                campo08 = fila(Lexicon.GetText(741581269)).ToString()
                campo09 = fila(Lookup.DelimiterTable.GetText(741581265)).ToString()
                campo10 = fila(Lookup.Delimiters.GetText(741581265)).ToString()
                campo11 = fila(Lookup.LookupTables.GetString(741581249)).ToString()
                campo12 = CStr(fila(LookupTables3.GetText(741581087)))
                campo13 = CStr(fila(LookupTables2.GetText(741581285)))
                campo14 = CStr(fila(Tables.GetText(741581091)))
                campo15 = CStr(fila(SymbolTable.GetText(741581273)))
                campo16 = CStr(fila(LookupTables.GetText(741581271)))
                campo17 = CStr(fila(TextTables.GetText(741581203)))
                cantidad = CInt(fila(Lexicon.GetText(741581282)))
                campo19 = CInt(fila(Lookup.DelimiterTable.GetText(741581167)))
                idGrupo = CStr(fila(Lookup.Delimiters.GetText(741581089)))
                conAcabados = CInt(fila(Lookup.LookupTables.GetString(741581063)))
                campo22 = CBool(fila(LookupTables3.GetText(741581157)))
                campo23 = CBool(fila(LookupTables2.GetText(741581058)))
                campo24 = CBool(fila(Tables.GetText(741580876)))
                campo25 = CBool(fila(SymbolTable.GetText(741581069)))
                campo26 = CBool(fila(LookupTables.GetText(741581244)))
                campo27 = CBool(fila(TextTables.GetText(741581104)))
                campo28 = CBool(fila(Lexicon.GetText(741581209)))
                ' Each IIf tests one cell for DBNull and yields either a lookup default or the
                ' cell named by its third argument. IIf evaluates both branches, so that cell is
                ' read in every case.
                campo29 = CStr(IIf(fila(Lookup.DelimiterTable.GetText(741581648)) Is DBNull.Value, LookupTables3.GetText(741581135), fila(SymbolTable.GetText(741581417))))
                campo30 = CStr(IIf(fila(LookupTables.GetText(741581750)) Is DBNull.Value, Lookup.DelimiterTable.GetText(741581131), fila(LookupTables3.GetText(741581169))))
                campo31 = CStr(fila(LookupTables2.GetText(741581057)))
                campo32 = CStr(fila(Tables.GetText(741581295)))
                campo33 = CStr(fila(SymbolTable.GetText(741581290)))
                ' importe is the row's amount passed through DL_General.redondeo with -1 and held
                ' as text; the merge branch turns it back into a Double with CDbl before adding
                ' it.
                importe = CStr(DataLayer.DL_General.redondeo(CDec(CDbl(fila(LookupTables.GetText(741581058)))), -1))
                campo35 = CStr(fila(Lookup.LookupTables.GetString(741581072)))
                campo36 = CStr(IIf(fila(LookupTables3.GetText(741581106)) Is DBNull.Value, SymbolTable.GetText(741581141), fila(Lexicon.GetText(741580868))))
                campo37 = CStr(IIf(fila(Lookup.DelimiterTable.GetText(741581059)) Is DBNull.Value, LookupTables3.GetText(741581146), fila(SymbolTable.GetText(741581076))))
                campo38 = CStr(IIf(fila(LookupTables.GetText(741581169)) Is DBNull.Value, Lookup.DelimiterTable.GetText(741581164), fila(LookupTables3.GetText(741581068))))
                campo39 = CStr(fila(LookupTables2.GetText(741581082)))
                campo40 = CStr(fila(Tables.GetText(741581083)))
                campo41 = CStr(fila(SymbolTable.GetText(741581286)))
                campo42 = CStr(fila(LookupTables.GetText(741581308)))
                campo43 = CStr(fila(TextTables.GetText(741581058)))
                ' imagen becomes Nothing for a DBNull cell; otherwise the cell must hold a Byte
                ' array, or the CType cast throws.
                imagen = CType(IIf(fila(Lexicon.GetText(741581327)) Is DBNull.Value, Nothing, fila(Lexicon.GetText(741581327))), Byte())
                campo45 = CStr(fila(Lookup.DelimiterTable.GetText(741581251)))
                campo46 = CStr(fila(Lookup.Delimiters.GetText(741581255)))
                campo47 = CStr(IIf(fila(Lookup.LookupTables.GetString(741581259)) Is DBNull.Value, Tables.GetText(741581146), fila(TextTables.GetText(741581087))))
                idAcabados = CStr(fila(Lexicon.GetText(741581060)))
                campo49 = CStr(fila(Lookup.Delimiters.GetText(741581083)))
                campo50 = CStr(fila(Lookup.LookupTables.GetString(741581058)))
                campo51 = CStr(fila(LookupTables3.GetText(741581066)))
                campo52 = CStr(fila(LookupTables2.GetText(741581065)))
                campo53 = CStr(fila(Tables.GetText(741581076)))
                campo54 = CStr(fila(SymbolTable.GetText(741581066)))
                campo55 = CStr(fila(LookupTables.GetText(741581064)))
                campo56 = CStr(fila(TextTables.GetText(741581083)))
                campo57 = CStr(IIf(fila(Lexicon.GetText(741581058)) Is DBNull.Value, Lookup.LookupTables.GetString(741581142), fila(Tables.GetText(741581088))))
                acabados = CStr(IIf(fila(SymbolTable.GetText(741581270)) Is DBNull.Value, Lexicon.GetText(741581126), fila(Lookup.LookupTables.GetString(741581095))))
                campo59 = CStr(IIf(fila(LookupTables3.GetText(741581670)) Is DBNull.Value, SymbolTable.GetText(741581149), fila(Lexicon.GetText(741581428))))
                campo60 = CStr(IIf(fila(Lookup.DelimiterTable.GetText(741581105)) Is DBNull.Value, LookupTables3.GetText(741581135), fila(SymbolTable.GetText(741580871))))
                campo61 = CBool(fila(LookupTables.GetText(741581402)))
                ' campo28 is read a second time here from another column, replacing the value
                ' taken earlier in this iteration before anything uses it.
                campo28 = CBool(fila(TextTables.GetText(741581113)))
                campo62 = CBool(IIf(fila(Lexicon.GetText(741581225)) Is DBNull.Value, False, fila(LookupTables2.GetText(741580903))))
                campo63 = CBool(IIf(fila(Tables.GetText(741581199)) Is DBNull.Value, False, fila(Lookup.DelimiterTable.GetText(741581359))))
                campo64 = CStr(IIf(fila(Lookup.Delimiters.GetText(741581242)) Is DBNull.Value, LookupTables2.GetText(741581151), fila(LookupTables.GetText(741581030))))
                campo65 = CStr(IIf(fila(TextTables.GetText(741581088)) Is DBNull.Value, Lookup.Delimiters.GetText(741581135), fila(LookupTables2.GetText(741581668))))

                ' When conAcabados is 0, the value read into campo40 is discarded and a fixed
                ' lookup text takes its place; that text is later written back into the imported
                ' row.
                If conAcabados = 0 Then
                    campo40 = Lookup.LookupTables.GetString(741581518)
                End If

                bMarca1 = False
                bMarca2 = False
                bMarca3 = False
                ' The marks are recomputed for every row from the upper-cased acabados text. They
                ' stay False when acabados is blank or equals one lookup value. The first two
                ' marks exclude each other through ElseIf, so when both tokens occur only bMarca1
                ' is set; bMarca3 is tested on its own.
                If acabados.Trim().Length > 0 And Not acabados.Trim() = LookupTables2.GetText(741581166) Then
                    If acabados.ToUpper().IndexOf(LookupTables.GetText(741581286)) >= 0 Then
                        bMarca1 = True
                    ElseIf acabados.ToUpper().IndexOf(Lookup.LookupTables.GetString(741581275)) >= 0 Then
                        bMarca2 = True
                    End If
                    If acabados.ToUpper().IndexOf(Lexicon.GetText(741581658)) >= 0 Then
                        bMarca3 = True
                    End If
                End If

                ' sufijo keeps this lookup default unless a mark is set. The six mark combinations
                ' pick six different lookup texts. For example, bMarca2 together with bMarca3
                ' selects the text of the inner branch, not the one for bMarca2 alone.
                sufijo = LookupTables3.GetText(741581135)
                If bMarca1 Then
                    sufijo = Lookup.LookupTables.GetString(741581516)
                    If bMarca3 Then
                        sufijo = Lookup.Delimiters.GetText(741581539)
                    End If
                ElseIf bMarca2 Then
                    sufijo = TextTables.GetText(741581375)
                    If bMarca3 Then
                        sufijo = LookupTables.GetText(741581559)
                    End If
                ElseIf bMarca3 Then
                    sufijo = LookupTables2.GetText(741581356)
                End If

                ' A suffix is appended to a column of the source row only when campo63 is False.
                ' AcceptChanges commits that edit in tablaOrig, and campo06 is reread afterwards
                ' so later steps see the row's current text.
                If Not campo63 AndAlso sufijo.Trim().Length > 0 Then
                    fila(SymbolTable.GetText(741581154)) = fila(Lexicon.GetText(741581753)) & sufijo
                    fila.AcceptChanges()
                    campo06 = CStr(fila(TextTables.GetText(741581183)))
                End If

                ' Only rows whose trimmed suffix is empty are candidates for merging; rows with a
                ' suffix take the Else branch and are always imported as separate rows.
                If sufijo.Trim().Length = 0 Then
                    If campo49.Length > 0 Then
                        ' The equality filter embeds the values as literals in a DataTable.Select
                        ' expression, with the single quotes in campo06 and campo07 doubled so
                        ' they stay inside their quoted literal. When campo49 is not empty, the
                        ' variant used here adds one more condition on it.
                        filasIguales = tablaAgrupada.Select(SymbolTable.GetText(741581716) & codigo & Lookup.Delimiters.GetText(741581206) & campo04 &
                                                            SymbolTable.GetText(741581116) & Replace(campo06, "'", "''") & Lookup.Delimiters.GetText(741581537) & campo12 &
                                                            SymbolTable.GetText(741581516) & campo13 & Lexicon.GetText(741581542) & campo14 &
                                                            Lookup.LookupTables.GetString(741581506) & campo31 & Tables.GetText(741581461) & campo32 &
                                                            TextTables.GetText(741581369) & campo33 & Lookup.Delimiters.GetText(741581567) & Replace(campo07, "'", "''") &
                                                            LookupTables2.GetText(741581355) & campo22 & Lookup.LookupTables.GetString(741581504) & campo23 &
                                                            Lookup.DelimiterTable.GetText(741581370) & campo24 & TextTables.GetText(741581366) & campo25 &
                                                            SymbolTable.GetText(741581515) & campo49 & Lexicon.GetText(741581101))
                    Else
                        filasIguales = tablaAgrupada.Select(Lookup.DelimiterTable.GetText(741581368) & codigo & Tables.GetText(741581259) & campo04 &
                                                            Lookup.DelimiterTable.GetText(741581366) & Replace(campo06, "'", "''") & Tables.GetText(741581251) & campo12 &
                                                            Lookup.DelimiterTable.GetText(741581367) & campo13 & LookupTables3.GetText(741581467) & campo14 &
                                                            SymbolTable.GetText(741581511) & campo31 & Lexicon.GetText(741581541) & campo32 &
                                                            Lookup.LookupTables.GetString(741581522) & campo33 & Tables.GetText(741581459) & Replace(campo07, "'", "''") &
                                                            TextTables.GetText(741581364) & campo22 & SymbolTable.GetText(741581509) & campo23 &
                                                            LookupTables2.GetText(741581349) & campo24 & Lookup.LookupTables.GetString(741581548) & campo25)
                    End If

                    ' No equal row exists yet, so the gathered values, including the zero-valued
                    ' valorFijo fields, are written into the source row. A copy of it is then
                    ' imported into tablaAgrupada, where later equal rows will find it.
                    If filasIguales.Length = 0 Then
                        fila(TextTables.GetText(741581154)) = campo01
                        fila(LookupTables2.GetText(741581161)) = campo03
                        fila(Tables.GetText(741581060)) = codigo
                        fila(Lookup.Delimiters.GetText(741581175)) = campo04
                        fila(LookupTables.GetText(741581204)) = campo05
                        fila(LookupTables3.GetText(741581153)) = campo06
                        fila(Lexicon.GetText(741581655)) = campo07
                        fila(Tables.GetText(741581066)) = campo08
                        fila(Lookup.Delimiters.GetText(741581391)) = campo09
                        fila(LookupTables.GetText(741580911)) = campo10
                        fila(LookupTables3.GetText(741580990)) = campo11
                        fila(Lexicon.GetText(741581074)) = campo12
                        fila(Tables.GetText(741581056)) = campo13
                        fila(Lookup.Delimiters.GetText(741581091)) = campo14
                        fila(LookupTables.GetText(741581171)) = campo15
                        fila(LookupTables3.GetText(741581256)) = campo16
                        fila(Lexicon.GetText(741581065)) = campo17
                        fila(Tables.GetText(741581198)) = cantidad
                        fila(SymbolTable.GetText(741581310)) = campo19
                        fila(LookupTables.GetText(741581312)) = valorFijo1
                        fila(Lexicon.GetText(741581434)) = valorFijo2
                        fila(Lookup.Delimiters.GetText(741581424)) = valorFijo3
                        fila(LookupTables3.GetText(741581113)) = idGrupo
                        fila(Lexicon.GetText(741581110)) = conAcabados
                        fila(Lookup.DelimiterTable.GetText(741581057)) = campo22
                        fila(Lookup.Delimiters.GetText(741581512)) = campo24
                        fila(Lookup.LookupTables.GetString(741581436)) = campo23
                        fila(LookupTables3.GetText(741581132)) = campo25
                        fila(LookupTables2.GetText(741581063)) = campo26
                        fila(Tables.GetText(741581374)) = campo27
                        fila(SymbolTable.GetText(741581802)) = campo28
                        fila(LookupTables.GetText(741581341)) = campo29
                        fila(LookupTables3.GetText(741581169)) = campo30
                        fila(Lexicon.GetText(741581105)) = campo31
                        fila(Tables.GetText(741581083)) = campo40
                        fila(Lookup.Delimiters.GetText(741581258)) = campo35
                        fila(LookupTables.GetText(741581068)) = campo36
                        fila(LookupTables3.GetText(741581107)) = campo37
                        fila(Lexicon.GetText(741581558)) = campo38
                        fila(Tables.GetText(741581272)) = campo39
                        fila(Lookup.Delimiters.GetText(741581310)) = campo45
                        fila(LookupTables.GetText(741581063)) = campo46
                        fila(LookupTables3.GetText(741581303)) = importe
                        fila(Lexicon.GetText(741581082)) = campo32
                        fila(Tables.GetText(741581671)) = campo33
                        fila(Lookup.Delimiters.GetText(741581057)) = campo43
                        fila(LookupTables.GetText(741581209)) = campo47
                        fila(LookupTables3.GetText(741581271)) = idAcabados
                        fila(Lookup.DelimiterTable.GetText(741581090)) = campo49
                        fila(SymbolTable.GetText(741581186)) = campo50
                        fila(Lookup.LookupTables.GetString(741581204)) = campo51
                        fila(TextTables.GetText(741581094)) = campo52
                        fila(LookupTables2.GetText(741581710)) = campo53
                        fila(Lookup.DelimiterTable.GetText(741581118)) = campo41
                        fila(SymbolTable.GetText(741581731)) = campo42
                        fila(Lookup.LookupTables.GetString(741581110)) = campo54
                        fila(TextTables.GetText(741581092)) = campo55
                        fila(LookupTables2.GetText(741580875)) = campo56
                        fila(Lookup.DelimiterTable.GetText(741581108)) = campo57
                        fila(SymbolTable.GetText(741581270)) = acabados
                        fila(Lookup.LookupTables.GetString(741581101)) = campo59
                        fila(TextTables.GetText(741581271)) = campo60
                        fila(LookupTables2.GetText(741581308)) = campo61
                        fila(Tables.GetText(741581243)) = campo28
                        fila(SymbolTable.GetText(741581117)) = campo62
                        fila(LookupTables.GetText(741581030)) = campo64
                        fila(LookupTables3.GetText(741581433)) = campo65
                        tablaAgrupada.ImportRow(fila)
                    Else
                        ' An equal row exists, so only the first match is updated. The quantity is
                        ' summed, three numeric columns grow by campo35, campo39 and importe, and
                        ' three text columns take the current row's values. For example, an
                        ' existing quantity of 2 and a row quantity of 3 give 5. AcceptChanges
                        ' then ends the edit.
                        filasIguales(0).BeginEdit()
                        nuevaCantidad = cantidad + CInt(filasIguales(0)(Lookup.LookupTables.GetString(741581288)))
                        valorPrevio1 = CDbl(filasIguales(0)(Lookup.DelimiterTable.GetText(741581073)))
                        valorPrevio2 = CDbl(filasIguales(0)(Lexicon.GetText(741581062)))
                        valorPrevio3 = CDbl(filasIguales(0)(TextTables.GetText(741581102)))
                        filasIguales(0)(LookupTables.GetText(741581113)) = nuevaCantidad
                        filasIguales(0)(SymbolTable.GetText(741581064)) = valorPrevio1 + CDbl(campo35)
                        filasIguales(0)(LookupTables.GetText(741581068)) = campo36
                        filasIguales(0)(Lookup.Delimiters.GetText(741581059)) = campo37
                        filasIguales(0)(Tables.GetText(741580892)) = campo38
                        filasIguales(0)(Lexicon.GetText(741581062)) = valorPrevio2 + CDbl(campo39)
                        filasIguales(0)(Lookup.DelimiterTable.GetText(741581066)) = valorPrevio3 + CDbl(importe)
                        filasIguales(0).AcceptChanges()
                    End If
                Else
                    ' Suffixed rows are written back and imported one by one, so two rows with the
                    ' same suffix are never combined.
                    fila(Lexicon.GetText(741581432)) = campo01
                    fila(Tables.GetText(741581267)) = campo03
                    fila(SymbolTable.GetText(741581162)) = codigo
                    fila(Lookup.LookupTables.GetString(741581153)) = campo04
                    fila(TextTables.GetText(741581179)) = campo05
                    fila(LookupTables2.GetText(741581182)) = campo06
                    fila(Lookup.DelimiterTable.GetText(741581228)) = campo07
                    fila(SymbolTable.GetText(741581178)) = campo08
                    fila(Lookup.LookupTables.GetString(741581082)) = campo09
                    fila(TextTables.GetText(741581169)) = campo10
                    fila(LookupTables2.GetText(741581230)) = campo11
                    fila(Lookup.DelimiterTable.GetText(741581068)) = campo12
                    fila(SymbolTable.GetText(741581275)) = campo13
                    fila(Lookup.LookupTables.GetString(741581070)) = campo14
                    fila(TextTables.GetText(741581291)) = campo15
                    fila(LookupTables2.GetText(741581174)) = campo16
                    fila(Lookup.DelimiterTable.GetText(741581290)) = campo17
                    fila(SymbolTable.GetText(741581173)) = cantidad
                    fila(LookupTables.GetText(741581070)) = campo19
                    fila(TextTables.GetText(741581086)) = valorFijo1
                    fila(Lookup.DelimiterTable.GetText(741581063)) = valorFijo2
                    fila(Lookup.LookupTables.GetString(741581191)) = valorFijo3
                    fila(LookupTables2.GetText(741581068)) = idGrupo
                    fila(Lookup.DelimiterTable.GetText(741581087)) = conAcabados
                    fila(Lookup.Delimiters.GetText(741581213)) = campo22
                    fila(Lookup.LookupTables.GetString(741581189)) = campo24
                    fila(LookupTables3.GetText(741581194)) = campo23
                    fila(LookupTables2.GetText(741581062)) = campo25
                    fila(Tables.GetText(741581223)) = campo26
                    fila(SymbolTable.GetText(741581227)) = campo27
                    fila(LookupTables.GetText(741581289)) = campo28
                    fila(TextTables.GetText(741581114)) = campo29
                    fila(LookupTables2.GetText(741581240)) = campo30
                    fila(Lookup.DelimiterTable.GetText(741581264)) = campo31
                    fila(SymbolTable.GetText(741581171)) = campo40
                    fila(Lookup.LookupTables.GetString(741581072)) = campo35
                    fila(TextTables.GetText(741581065)) = campo36
                    fila(LookupTables2.GetText(741581175)) = campo37
                    fila(Lookup.DelimiterTable.GetText(741581086)) = campo38
                    fila(SymbolTable.GetText(741581063)) = campo39
                    fila(Lookup.LookupTables.GetString(741581087)) = campo45
                    fila(TextTables.GetText(741581076)) = campo46
                    fila(LookupTables2.GetText(741581075)) = importe
                    fila(Lookup.DelimiterTable.GetText(741581092)) = campo32
                    fila(SymbolTable.GetText(741581290)) = campo33
                    fila(Lookup.LookupTables.GetString(741581077)) = campo43
                    fila(TextTables.GetText(741581087)) = campo47
                    fila(LookupTables2.GetText(741581102)) = idAcabados
                    fila(Lookup.Delimiters.GetText(741581083)) = campo49
                    fila(LookupTables.GetText(741581085)) = campo50
                    fila(LookupTables3.GetText(741581066)) = campo51
                    fila(Lexicon.GetText(741581072)) = campo52
                    fila(Tables.GetText(741581076)) = campo53
                    fila(Lookup.Delimiters.GetText(741581086)) = campo41
                    fila(LookupTables.GetText(741581308)) = campo42
                    fila(LookupTables3.GetText(741581212)) = campo54
                    fila(Lexicon.GetText(741580881)) = campo55
                    fila(Tables.GetText(741581579)) = campo56
                    fila(Lookup.Delimiters.GetText(741581219)) = campo57
                    fila(LookupTables.GetText(741581291)) = acabados
                    fila(LookupTables3.GetText(741581670)) = campo59
                    fila(Lexicon.GetText(741581248)) = campo60
                    fila(Tables.GetText(741581106)) = campo61
                    fila(SymbolTable.GetText(741580893)) = campo64
                    fila(Lookup.LookupTables.GetString(741581118)) = campo65
                    tablaAgrupada.ImportRow(fila)
                End If
            Next

            ' Rows matching a second filter are copied into tablaAgrupada without change or
            ' merging, after all rows of the first filter.
            filasOrigen = tablaOrig.Select(LookupTables3.GetText(741582159))
            For Each filaAux As DataRow In filasOrigen
                tablaAgrupada.ImportRow(filaAux)
            Next

            ' campoGrupo and campoAcabadosGrupo only get lookup defaults here; the group loop
            ' reads them from each group row.
            bNoEncontrado = False
            campoGrupo = Lexicon.GetText(741581126)
            campoAcabadosGrupo = Lookup.LookupTables.GetString(741581125)
            ' Both tables start with tablaAgrupada's columns and no rows.
            tablaHijos = tablaAgrupada.Clone()
            tablaSecundarios = tablaAgrupada.Clone()

            ' Each row of this third selection gets a numbered code: the original column, a
            ' separator and contador padded to three digits, so the seventh row ends in 007. The
            ' source row is changed before its copy goes into tablaSecundarios.
            filasSecundarias = tablaOrig.Select(SymbolTable.GetText(741581545))
            contador = 1
            For Each filaSec As DataRow In filasSecundarias
                filaSec(LookupTables3.GetText(741581212)) = filaSec(SymbolTable.GetText(741581248)) & SymbolTable.GetText(741581205) & CStr(contador).PadLeft(3, "0"c)
                contador += 1
                tablaSecundarios.ImportRow(filaSec)
            Next

            ' Parent rows are handled one at a time. Each parent is numbered with the current
            ' contador and copied into tablaHijos. Its children are then either numbered under it
            ' or merged into an equal child already present.
            filasPadre = tablaOrig.Select(Lookup.Delimiters.GetText(741581465))
            textoHijos = Lexicon.GetText(741581126)
            For Each filaPadre As DataRow In filasPadre
                idGrupoPadre = CStr(filaPadre(Lookup.Delimiters.GetText(741581089)))
                ' textoHijos restarts for every parent and accumulates one entry per unit of each
                ' child.
                textoHijos = LookupTables2.GetText(741581151)
                cantidadPadre = CInt(filaPadre(Tables.GetText(741581198)))
                ' contador continues from the secondary loop, so with three secondary rows the
                ' first parent receives the number 004.
                filaPadre(SymbolTable.GetText(741581066)) = filaPadre(Lexicon.GetText(741581278)) & Lexicon.GetText(741581149) & CStr(contador).PadLeft(3, "0"c)
                tablaHijos.ImportRow(filaPadre)
                contadorHijo = 1

                ' Children are selected from tablaOrig with a filter built from the parent's value
                ' in one column, and are ordered by a sort expression from the lookup tables.
                filasHijas = tablaOrig.Select(CStr(Lookup.Delimiters.GetText(741581269) & filaPadre(LookupTables2.GetText(741581068)) & Lexicon.GetText(741581459)), LookupTables2.GetText(741581507))
                For Each filaHija As DataRow In filasHijas
                    codigo = filaHija(Lookup.Delimiters.GetText(741581210)).ToString()
                    campo03 = CInt(filaHija(Lookup.LookupTables.GetString(741581181)))
                    campo04 = filaHija(LookupTables3.GetText(741581088)).ToString()
                    campo05 = filaHija(LookupTables2.GetText(741581203)).ToString()
                    campo06 = filaHija(Tables.GetText(741581102)).ToString()
                    campo07 = filaHija(SymbolTable.GetText(741581159)).ToString()
                    campo08 = filaHija(LookupTables.GetText(741581072)).ToString()
                    campo09 = filaHija(TextTables.GetText(741581670)).ToString()
                    campo10 = filaHija(Lexicon.GetText(741581192)).ToString()
                    campo11 = filaHija(Lookup.DelimiterTable.GetText(741581171)).ToString()
                    campo12 = CStr(filaHija(Lookup.Delimiters.GetText(741581190)))
                    campo13 = CStr(filaHija(Lookup.LookupTables.GetString(741581279)))
                    campo14 = CStr(filaHija(LookupTables3.GetText(741581258)))
                    campo15 = CStr(filaHija(LookupTables2.GetText(741581186)))
                    campo16 = CStr(filaHija(Tables.GetText(741581228)))
                    campo17 = CStr(filaHija(SymbolTable.GetText(741581192)))
                    cantidad = CInt(filaHija(LookupTables.GetText(741581113)))
                    campo19 = CInt(filaHija(TextTables.GetText(741581259)))
                    idGrupo = CStr(filaHija(Lexicon.GetText(741581251)))
                    conAcabados = CInt(filaHija(Lookup.DelimiterTable.GetText(741581087)))
                    campo22 = CBool(filaHija(Lookup.Delimiters.GetText(741581213)))
                    campo31 = CStr(filaHija(Lookup.LookupTables.GetString(741581079)))
                    campo59 = CStr(IIf(filaHija(LookupTables3.GetText(741581670)) Is DBNull.Value, SymbolTable.GetText(741581149), filaHija(Lexicon.GetText(741581428))))

                    repeticiones = 1
                    ' repeticiones is the child quantity per parent unit. CInt rounds the quotient
                    ' to the nearest integer, with ties going to even, so 6 over 2 gives 3 while 5
                    ' over 2 gives 2.
                    repeticiones = CInt(1 * cantidad / cantidadPadre)
                    For iRepeticion As Integer = 0 To repeticiones - 1
                        ' Each repetition appends the child's text from one column plus a
                        ' separator, so a child with 3 repetitions adds its text three times.
                        textoHijos &= filaHija(LookupTables.GetText(741581222)) & LookupTables.GetText(741581131)
                    Next

                    ' A DBNull value in this child column is replaced with a lookup default in the
                    ' source row; otherwise acabados is refreshed from the row.
                    If filaHija(Lookup.Delimiters.GetText(741581119)) IsNot DBNull.Value Then
                        acabados = CStr(filaHija(Lookup.LookupTables.GetString(741581095)))
                    Else
                        filaHija(Lookup.Delimiters.GetText(741581119)) = SymbolTable.GetText(741581149)
                    End If

                    ' The search covers every row already in tablaHijos, including parents and the
                    ' children of earlier parents. An equal child found under a previous parent is
                    ' therefore merged rather than added again.
                    filasExistentes = tablaHijos.Select(Lookup.LookupTables.GetString(741581274) & campo19 & Lookup.LookupTables.GetString(741581442) & codigo &
                                                        LookupTables.GetText(741581730) & campo04 & Lookup.LookupTables.GetString(741581184) & Replace(campo06, "'", "''") &
                                                        LookupTables.GetText(741581477) & campo59 & Lookup.DelimiterTable.GetText(741581145))

                    ' A new child gets the parent's code, the parent number and its own
                    ' three-digit counter. For example, parent number 4 and the second child give
                    ' the code followed by 004 and 002, joined by a separator. contadorHijo grows
                    ' only when a child is added.
                    If filasExistentes.Length = 0 Then
                        sufijoHijo = CStr(contadorHijo).PadLeft(3, "0"c)
                        filaHija(TextTables.GetText(741581220)) = filaPadre(Lookup.Delimiters.GetText(741581175)) & Lookup.Delimiters.GetText(741580837) & CStr(contador).PadLeft(3, "0"c) & Lookup.Delimiters.GetText(741580837) & sufijoHijo
                        contadorHijo += 1
                        tablaHijos.ImportRow(filaHija)
                    Else
                        ' For an equal child, cantidadPadre is added to the stored quantity, and
                        ' two columns are recomputed as per-unit values times the new total.
                        ' Stored 2 plus parent quantity 3 gives 5, and a per-unit value of 10 then
                        ' gives 50. AcceptChanges commits all of tablaHijos.
                        cantidadTotal = CInt(filasExistentes(0)(Tables.GetText(741581198)) + cantidadPadre)
                        filasExistentes(0)(Lookup.LookupTables.GetString(741581288)) = cantidadTotal
                        filasExistentes(0)(Lookup.Delimiters.GetText(741581258)) = filasExistentes(0)(Lookup.LookupTables.GetString(741581072)) * cantidadTotal
                        filasExistentes(0)(Lookup.Delimiters.GetText(741581087)) = filasExistentes(0)(Lookup.LookupTables.GetString(741581163)) * cantidadTotal
                        tablaHijos.AcceptChanges()
                    End If
                Next

                ' cantidadPadre is cleared and contador advanced once per parent, whether or not
                ' it had children, so each parent keeps a distinct number.
                cantidadPadre = 0
                contador += 1
                ' ImportRow added a copy of the parent, so changing filaPadre would not reach it;
                ' the copy is found again in tablaHijos by its group id. The accumulated text is
                ' stored only when exactly one row has that id.
                filasGrupo = tablaHijos.Select(Lookup.DelimiterTable.GetText(741581560) & idGrupoPadre)
                If filasGrupo.Length = 1 Then
                    filasGrupo(0)(Lookup.DelimiterTable.GetText(741581119)) = textoHijos.Trim()
                End If
            Next

            ' Group rows are taken from tablaHijos. For each group, filasDelGrupo gathers its rows
            ' in tablaHijos, and filasCoincidentes finds rows in tablaAgrupada with the same group
            ' text, the same textoHijos and the same values in five further columns.
            filasGrupos = tablaHijos.Select(LookupTables2.GetText(741581528))
            For Each filaGrupo As DataRow In filasGrupos
                idGrupo = CStr(filaGrupo(Lookup.Delimiters.GetText(741581089)))
                campoGrupo = CStr(filaGrupo(Lookup.LookupTables.GetString(741581153)))
                ' When this group cell is DBNull, a lookup default is written into it and
                ' campoAcabadosGrupo keeps its value from the previous group; otherwise
                ' campoAcabadosGrupo is read from the row.
                If filaGrupo(LookupTables3.GetText(741581260)) IsNot DBNull.Value Then
                    campoAcabadosGrupo = CStr(filaGrupo(LookupTables2.GetText(741581310)))
                Else
                    filaGrupo(LookupTables3.GetText(741581260)) = TextTables.GetText(741581123)
                End If
                ' textoHijos and campo26 come from the group row, and textoHijos then becomes part
                ' of the equality filter for existing groups.
                textoHijos = CStr(filaGrupo(SymbolTable.GetText(741581091)))
                campo26 = CBool(filaGrupo(LookupTables.GetText(741581244)))

                filasDelGrupo = tablaHijos.Select(TextTables.GetText(741581175) & idGrupo)
                filasCoincidentes = tablaAgrupada.Select(CStr(LookupTables.GetText(741581503) & campoGrupo & Tables.GetText(741582164) & textoHijos &
                                                              TextTables.GetText(741581089) & TextTables.GetText(741581429) & filaGrupo(SymbolTable.GetText(741581159)) &
                                                              Lookup.Delimiters.GetText(741581330) & filaGrupo(Lexicon.GetText(741581231)) &
                                                              LookupTables2.GetText(741581527) & filaGrupo(Lookup.LookupTables.GetString(741581436)) &
                                                              LookupTables.GetText(741581348) & filaGrupo(Tables.GetText(741580876)) &
                                                              Lookup.DelimiterTable.GetText(741581452) & filaGrupo(TextTables.GetText(741581267))))

                ' No equal group exists yet. The group row's columns are filled from other columns
                ' of the same row, including one product of two columns. Its members and then the
                ' group row itself are imported into tablaAgrupada.
                If filasCoincidentes.Length = 0 Then
                    filaGrupo(Lexicon.GetText(741581282)) = filaGrupo(Lookup.LookupTables.GetString(741581288))
                    filaGrupo(Lookup.DelimiterTable.GetText(741581073)) = filaGrupo(LookupTables3.GetText(741581282)) * filaGrupo(Lookup.Delimiters.GetText(741581254))
                    filaGrupo(Lexicon.GetText(741580868)) = filaGrupo(Lookup.LookupTables.GetString(741581081))
                    filaGrupo(Lookup.DelimiterTable.GetText(741581060)) = filaGrupo(LookupTables3.GetText(741581156))
                    filaGrupo(Lookup.Delimiters.GetText(741580876)) = filaGrupo(LookupTables2.GetText(741581086))
                    filaGrupo(Lookup.LookupTables.GetString(741581290)) = filaGrupo(Tables.GetText(741581057))
                    filaGrupo(LookupTables3.GetText(741581268)) = filaGrupo(SymbolTable.GetText(741581064))

                    bParametricos = False
                    bMarca4 = False
                    bMarca5 = False
                    bMarca6 = False
                    parametricos = LookupTables2.GetText(741581151)

                    ' In this branch every member is copied into tablaAgrupada ahead of its group
                    ' row, so in the insert loop the members get their line ids before the group
                    ' does.
                    For Each filaComp As DataRow In filasDelGrupo
                        tablaAgrupada.ImportRow(filaComp)
                        ' Only the first member supplies the parametric text: one whose cell is
                        ' non-null and whose late-bound property reads give a value above zero.
                        ' AndAlso keeps a DBNull cell from reaching CallByName, and bParametricos
                        ' blocks later members.
                        If Not bParametricos AndAlso filaComp(Lookup.DelimiterTable.GetText(741581090)) IsNot DBNull.Value AndAlso CallByName(CallByName(filaComp(TextTables.GetText(741581294)), LookupTables.GetText(741581011), CallType.Get), LookupTables.GetText(741581008), CallType.Get) > 0 Then
                            parametricos = DataLayer.DL_General.sacarParametricos(CStr(filaComp(Lookup.LookupTables.GetString(741581111))), CBool(filaComp(Tables.GetText(741580876))), CBool(filaComp(TextTables.GetText(741581085))), CBool(filaComp(Lookup.Delimiters.GetText(741581065))))
                            bParametricos = True
                        End If

                        ' The member marks follow the same pattern as the row marks: bMarca4 and
                        ' bMarca5 exclude each other and bMarca6 is independent. All three are set
                        ' only for members whose text passes the length and value test. When the
                        ' tested cell is DBNull, a lookup default is written into a member column
                        ' instead.
                        If filaComp(LookupTables2.GetText(741581310)) IsNot DBNull.Value Then
                            If CallByName(CallByName(filaComp(Lookup.LookupTables.GetString(741581095)), Lookup.Delimiters.GetText(741581194), CallType.Get), Lookup.Delimiters.GetText(741581014), CallType.Get) > 0 And CallByName(filaComp(TextTables.GetText(741581110)), LookupTables.GetText(741581011), CallType.Get) <> TextTables.GetText(741581166) Then
                                If CStr(filaComp(Lookup.DelimiterTable.GetText(741581081))).Trim().ToUpper().IndexOf(Tables.GetText(741581281)) >= 0 Then
                                    bMarca4 = True
                                ElseIf CStr(filaComp(Tables.GetText(741581113))).Trim().ToUpper().IndexOf(Lookup.DelimiterTable.GetText(741581113)) >= 0 Then
                                    bMarca5 = True
                                End If
                                If CStr(filaComp(Lookup.LookupTables.GetString(741581095))).Trim().ToUpper().IndexOf(LookupTables.GetText(741581288)) >= 0 Then
                                    bMarca6 = True
                                End If
                            End If
                        Else
                            filaComp(LookupTables.GetText(741581291)) = Lookup.LookupTables.GetString(741581125)
                        End If
                    Next

                    ' The parametric text is appended once to a column of the group row, after a
                    ' lookup separator.
                    If bParametricos Then
                        filaGrupo(Tables.GetText(741581066)) &= LookupTables.GetText(741580894) & parametricos
                    End If

                    ' sufijoGrupo is picked from the marks with the same priority as sufijo:
                    ' bMarca4 before bMarca5, each with a combined form when bMarca6 is also set.
                    sufijoGrupo = Tables.GetText(741581146)
                    If bMarca4 Then
                        sufijoGrupo = LookupTables2.GetText(741581521)
                        If bMarca6 Then
                            sufijoGrupo = LookupTables3.GetText(741582180)
                        End If
                    ElseIf bMarca5 Then
                        sufijoGrupo = Lookup.DelimiterTable.GetText(741581445)
                        If bMarca6 Then
                            sufijoGrupo = Lexicon.GetText(741581490)
                        End If
                    ElseIf bMarca6 Then
                        sufijoGrupo = SymbolTable.GetText(741581449)
                    End If

                    ' The suffix is applied only when bMarca4, bMarca5 or bMarca6 is set.
                    If bMarca4 Or bMarca5 Or bMarca6 Then
                        ' The suffix is appended to one column of the group row and also stored on
                        ' its own in another column.
                        filaGrupo(SymbolTable.GetText(741581154)) &= sufijoGrupo
                        filaGrupo(LookupTables2.GetText(741581310)) = sufijoGrupo
                    End If
                    tablaAgrupada.ImportRow(filaGrupo)
                Else
                    ' An equal group already exists. indices gets one slot per member of the
                    ' current group and is used to pair each member with a distinct row among the
                    ' candidate's original rows.
                    ReDim indices(filasDelGrupo.Length - 1)
                    For iCoincidente As Integer = 0 To filasCoincidentes.Length - 1
                        idCoincidente = CInt(filasCoincidentes(iCoincidente)(Lookup.LookupTables.GetString(741581174)))
                        ' The candidate's rows are read from tablaOrig, not from tablaAgrupada,
                        ' using the id taken from the candidate row.
                        filasOriginales = tablaOrig.Select(LookupTables2.GetText(741581212) & idCoincidente)

                        ' The slots are reset to a lookup value before each candidate, so pairings
                        ' made for a previous candidate do not count as used.
                        For iIndice As Integer = 0 To indices.Length - 1
                            indices(iIndice) = LookupTables3.GetText(741581274)
                        Next

                        ' Each member takes the first original row that has the same trimmed,
                        ' upper-cased code and the same acabados text and that no earlier member
                        ' has taken. With members A, A, B and originals A, B, A, the members get
                        ' 0, 2 and 1.
                        For iHijo As Integer = 0 To filasDelGrupo.Length - 1
                            codigoHijo = filasDelGrupo(iHijo)(LookupTables2.GetText(741581192)).ToString().Trim().ToUpper()
                            acabadoHijo = filasDelGrupo(iHijo)(Lookup.LookupTables.GetString(741581101)).ToString()
                            For iOriginal As Integer = 0 To filasOriginales.Length - 1
                                codigoOriginal = filasOriginales(iOriginal)(LookupTables2.GetText(741581192)).ToString().Trim().ToUpper()
                                acabadoOriginal = filasOriginales(iOriginal)(Lookup.LookupTables.GetString(741581101)).ToString()
                                If codigoHijo = codigoOriginal And acabadoHijo = acabadoOriginal Then
                                    bUsado = False
                                    For iRevisado As Integer = 0 To indices.Length - 1
                                        If indices(iRevisado) = CStr(iOriginal) Then
                                            bUsado = True
                                        End If
                                    Next
                                    If Not bUsado Then
                                        indices(iHijo) = CStr(iOriginal)
                                        Exit For
                                    End If
                                End If
                                ' This test runs after a failed comparison or after a match that
                                ' was already used. A member therefore gets the not-found marker
                                ' only when even the last original row gave it no free pairing.
                                If iOriginal = filasOriginales.Length - 1 Then
                                    indices(iHijo) = Lookup.LookupTables.GetString(741581426)
                                End If
                            Next
                        Next

                        ' bNoEncontrado ends True exactly when some slot holds the marker: the
                        ' loop exits on the first marker and clears the flag for every slot before
                        ' it.
                        For iComprobado As Integer = 0 To indices.Length - 1
                            If indices(iComprobado) = TextTables.GetText(741581302) Then
                                bNoEncontrado = True
                                Exit For
                            End If
                            bNoEncontrado = False
                        Next

                        ' The first fully paired candidate absorbs the group. Its quantity goes up
                        ' by one, two of its columns are recomputed and its member rows in
                        ' tablaAgrupada are rescaled. Exit For then stops the search over further
                        ' candidates.
                        If Not bNoEncontrado Then
                            filasCoincidentes(iCoincidente)(Lookup.LookupTables.GetString(741581288)) = filasCoincidentes(iCoincidente)(Lookup.LookupTables.GetString(741581288)) + 1
                            filasCoincidentes(iCoincidente)(Lookup.Delimiters.GetText(741581258)) = filasCoincidentes(iCoincidente)(Lookup.Delimiters.GetText(741581264)) * filasCoincidentes(iCoincidente)(SymbolTable.GetText(741581173))
                            filasCoincidentes(iCoincidente)(Lookup.Delimiters.GetText(741581087)) = filasCoincidentes(iCoincidente)(Lookup.Delimiters.GetText(741581258))
                            filasDelGrupo = tablaAgrupada.Select(CStr(Lexicon.GetText(741581236) & filasCoincidentes(iCoincidente)(Lexicon.GetText(741581251))))
                            For Each filaRecalculo As DataRow In filasDelGrupo
                                ' Each member row's column is set to the candidate's value in it,
                                ' times the member's value in a second column, divided by the
                                ' candidate's second-column value minus one. With 60, 2 and 3 this
                                ' gives 60 × 2 / 2 = 60. The next two columns are recomputed from
                                ' the result.
                                filaRecalculo(Lookup.Delimiters.GetText(741581254)) = filasCoincidentes(iCoincidente)(Lookup.Delimiters.GetText(741581254)) * filaRecalculo(Lexicon.GetText(741581282)) / (filasCoincidentes(iCoincidente)(Lexicon.GetText(741581282)) - 1)
                                filaRecalculo(SymbolTable.GetText(741581064)) = filaRecalculo(Lexicon.GetText(741580891)) * filaRecalculo(LookupTables.GetText(741581113))
                                filaRecalculo(Tables.GetText(741581272)) = filaRecalculo(TextTables.GetText(741581163))
                            Next
                            Exit For
                        End If
                    Next

                    ' No candidate could pair every member, so the group is added as a new one
                    ' with quantity 1 and a zero in one column. Its members are taken again from
                    ' tablaHijos and imported with recomputed columns and a value copied from the
                    ' group row. Unlike the new-group branch, here the group row is imported
                    ' before its members.
                    If bNoEncontrado Then
                        filaGrupo(Tables.GetText(741581198)) = 1
                        filaGrupo(LookupTables.GetText(741581068)) = 0
                        filaGrupo(Lexicon.GetText(741581112)) = filaGrupo(Lookup.LookupTables.GetString(741581080)) * filaGrupo(Lookup.DelimiterTable.GetText(741581272))
                        filaGrupo(TextTables.GetText(741581272)) = filaGrupo(Lookup.Delimiters.GetText(741581258))
                        filaGrupo(Lexicon.GetText(741581290)) = filaGrupo(Lookup.LookupTables.GetString(741581080))
                        filaGrupo(Lookup.DelimiterTable.GetText(741581411)) = filaGrupo(LookupTables3.GetText(741581156))
                        filaGrupo(Lookup.Delimiters.GetText(741581202)) = filaGrupo(LookupTables2.GetText(741581107))
                        filasDelGrupo = tablaHijos.Select(Lookup.LookupTables.GetString(741581274) & idGrupo)
                        tablaAgrupada.ImportRow(filaGrupo)
                        For Each filaHijoGrupo As DataRow In filasDelGrupo
                            filaHijoGrupo(LookupTables3.GetText(741581119)) = filaHijoGrupo(SymbolTable.GetText(741581173))
                            filaHijoGrupo(LookupTables2.GetText(741581066)) = 0
                            filaHijoGrupo(SymbolTable.GetText(741581064)) = filaHijoGrupo(Lexicon.GetText(741580891)) * filaHijoGrupo(LookupTables.GetText(741581113))
                            filaHijoGrupo(Tables.GetText(741581272)) = filaHijoGrupo(TextTables.GetText(741581163))
                            filaHijoGrupo(SymbolTable.GetText(741580871)) = filaGrupo(Lexicon.GetText(741581248))
                            tablaAgrupada.ImportRow(filaHijoGrupo)
                        Next
                    End If
                End If
                ' bNoEncontrado is cleared so this group's result cannot leak into the next group
                ' when that group has no members and the check loop does not run.
                bNoEncontrado = False
            Next

            ' The shared connection SharedState.gg_cnLanneRix is opened only when closed and is
            ' left open afterwards; SharedState.CurrentCommand is replaced with a new command on
            ' it.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                SharedState.gg_cnLanneRix.Open()
            End If
            SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand()

            ' Both statements are built by appending g_id_Presupuesto to lookup text, and both run
            ' before any grouped row is inserted.
            SharedState.CurrentCommand.CommandText = Lookup.DelimiterTable.GetText(741581438) & g_id_Presupuesto
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand.CommandText = TextTables.GetText(741580817) & g_id_Presupuesto
            SharedState.CurrentCommand.ExecuteNonQuery()

            ' Rows are inserted in tablaAgrupada order. Numeric columns stored as text pass
            ' through cambioSeparadorDec before being sent, and DBNull cells get lookup or Boolean
            ' defaults as in the first loop.
            For Each filaFinal As DataRow In tablaAgrupada.Rows
                campo01 = filaFinal(1).ToString()
                codigo = filaFinal(Lookup.Delimiters.GetText(741581210)).ToString()
                campo03 = CInt(filaFinal(Lookup.LookupTables.GetString(741581181)))
                campo04 = filaFinal(LookupTables3.GetText(741581088)).ToString()
                campo05 = filaFinal(LookupTables2.GetText(741581203)).ToString()
                campo06 = filaFinal(Tables.GetText(741581102)).ToString()
                campo07 = filaFinal(SymbolTable.GetText(741581159)).ToString()
                campo08 = filaFinal(LookupTables.GetText(741581072)).ToString()
                campo09 = filaFinal(TextTables.GetText(741581670)).ToString()
                campo10 = filaFinal(Lexicon.GetText(741581192)).ToString()
                campo11 = filaFinal(Lookup.DelimiterTable.GetText(741581171)).ToString()
                campo12 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(Lookup.Delimiters.GetText(741581190)))))
                campo13 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(Lookup.LookupTables.GetString(741581279)))))
                campo14 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(LookupTables3.GetText(741581258)))))
                campo15 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(LookupTables2.GetText(741581186)))))
                campo16 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(Tables.GetText(741581228)))))
                campo17 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(SymbolTable.GetText(741581192)))))
                cantidad = CInt(filaFinal(LookupTables.GetText(741581113)))
                campo19 = CInt(filaFinal(TextTables.GetText(741581259)))
                idGrupo = CStr(filaFinal(Lexicon.GetText(741581251)))
                conAcabados = CInt(filaFinal(Lookup.DelimiterTable.GetText(741581087)))
                campo22 = CBool(filaFinal(Lookup.Delimiters.GetText(741581213)))
                campo23 = CBool(IIf(filaFinal(Lookup.LookupTables.GetString(741581436)) Is DBNull.Value, False, filaFinal(LookupTables.GetText(741581249))))
                campo24 = CBool(IIf(filaFinal(TextTables.GetText(741581082)) Is DBNull.Value, False, filaFinal(LookupTables3.GetText(741581259))))
                campo25 = CBool(IIf(filaFinal(LookupTables2.GetText(741581062)) Is DBNull.Value, False, filaFinal(Lexicon.GetText(741581272))))
                campo26 = CBool(IIf(filaFinal(Lookup.DelimiterTable.GetText(741581079)) Is DBNull.Value, False, filaFinal(Tables.GetText(741581223))))
                campo27 = CBool(IIf(filaFinal(SymbolTable.GetText(741581227)) Is DBNull.Value, False, filaFinal(Lookup.Delimiters.GetText(741581377))))
                campo28 = CBool(IIf(filaFinal(Lookup.LookupTables.GetString(741581402)) Is DBNull.Value, False, filaFinal(LookupTables.GetText(741581289))))
                campo29 = CStr(IIf(filaFinal(TextTables.GetText(741581114)) Is DBNull.Value, Lookup.Delimiters.GetText(741581135), filaFinal(LookupTables2.GetText(741581116))))
                campo30 = CStr(IIf(filaFinal(Tables.GetText(741581345)) Is DBNull.Value, TextTables.GetText(741581123), filaFinal(Lookup.Delimiters.GetText(741581665))))
                campo31 = CStr(filaFinal(Lookup.LookupTables.GetString(741581079)))
                campo32 = CStr(filaFinal(LookupTables3.GetText(741581059)))
                campo33 = CStr(filaFinal(LookupTables2.GetText(741580909)))
                campo35 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(Tables.GetText(741581057)))))
                campo36 = CStr(IIf(filaFinal(SymbolTable.GetText(741581258)) Is DBNull.Value, Lexicon.GetText(741581137), filaFinal(Lookup.LookupTables.GetString(741581081))))
                campo37 = CStr(IIf(filaFinal(LookupTables3.GetText(741581107)) Is DBNull.Value, SymbolTable.GetText(741581141), filaFinal(Lexicon.GetText(741581252))))
                campo38 = CStr(IIf(filaFinal(Lookup.DelimiterTable.GetText(741581086)) Is DBNull.Value, LookupTables3.GetText(741581146), filaFinal(SymbolTable.GetText(741581256))))
                campo39 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(LookupTables.GetText(741581157)))))
                campo40 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(TextTables.GetText(741581060)))))
                ' importe is sent as stored, without going through cambioSeparadorDec like the
                ' neighbouring amounts.
                importe = CStr(filaFinal(Lexicon.GetText(741581085)))
                campo43 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(Lookup.DelimiterTable.GetText(741581102)))))
                imagen = CType(IIf(filaFinal(Lookup.Delimiters.GetText(741581403)) Is DBNull.Value, Nothing, filaFinal(Lookup.Delimiters.GetText(741581403))), Byte())
                campo45 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(Lookup.LookupTables.GetString(741581087)))))
                ' A blank cell skips cambioSeparadorDec and uses a lookup default instead.
                If filaFinal(LookupTables3.GetText(741581187)).ToString().Trim().Length = 0 Then
                    campo46 = Tables.GetText(741581146)
                Else
                    campo46 = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(filaFinal(LookupTables2.GetText(741581202)))))
                End If
                campo47 = CStr(IIf(filaFinal(Tables.GetText(741580915)) Is DBNull.Value, TextTables.GetText(741581123), filaFinal(Lookup.Delimiters.GetText(741581326))))
                idAcabados = CStr(filaFinal(Lookup.LookupTables.GetString(741581075)))
                campo49 = CStr(filaFinal(LookupTables2.GetText(741581074)))
                campo50 = CStr(filaFinal(Tables.GetText(741581416)))
                campo51 = CStr(filaFinal(SymbolTable.GetText(741581098)))
                campo52 = CStr(filaFinal(LookupTables.GetText(741581080)))
                campo53 = CStr(filaFinal(TextTables.GetText(741581096)))
                campo41 = CStr(filaFinal(Lexicon.GetText(741581201)))
                campo42 = CStr(filaFinal(Lookup.DelimiterTable.GetText(741581209)))
                campo54 = CStr(filaFinal(Lookup.Delimiters.GetText(741581216)))
                campo55 = CStr(filaFinal(Lookup.LookupTables.GetString(741581250)))
                campo56 = CStr(filaFinal(LookupTables3.GetText(741581114)))
                campo57 = CStr(IIf(filaFinal(LookupTables2.GetText(741581096)) Is DBNull.Value, LookupTables.GetText(741581133), filaFinal(Lookup.DelimiterTable.GetText(741581108))))
                acabados = CStr(IIf(filaFinal(Lookup.Delimiters.GetText(741581119)) Is DBNull.Value, LookupTables2.GetText(741581151), filaFinal(LookupTables.GetText(741581291))))
                campo59 = CStr(IIf(filaFinal(TextTables.GetText(741581207)) Is DBNull.Value, Lookup.Delimiters.GetText(741581135), filaFinal(LookupTables2.GetText(741581101))))
                campo62 = CBool(IIf(filaFinal(Tables.GetText(741581425)) Is DBNull.Value, False, filaFinal(Lookup.DelimiterTable.GetText(741581110))))
                campo60 = CStr(filaFinal(Lookup.Delimiters.GetText(741581252)))
                campo61 = CBool(IIf(filaFinal(Lookup.LookupTables.GetString(741581385)) Is DBNull.Value, True, filaFinal(LookupTables.GetText(741581402))))
                campo63 = CBool(IIf(filaFinal(TextTables.GetText(741581395)) Is DBNull.Value, False, filaFinal(LookupTables3.GetText(741581371))))
                campo64 = CStr(IIf(filaFinal(LookupTables2.GetText(741581119)) Is DBNull.Value, LookupTables.GetText(741581147), filaFinal(Lookup.DelimiterTable.GetText(741581259))))
                campo65 = CStr(IIf(filaFinal(Lookup.Delimiters.GetText(741581277)) Is DBNull.Value, LookupTables2.GetText(741581151), filaFinal(LookupTables.GetText(741581262))))

                ' A new line id is requested for every row through getMaxID on the shared
                ' connection. The same id is passed to guardarAcabados and to
                ' insertarLineasDetalle, which ties the two records together.
                idLinea = DataLayer.DL_General.getMaxID(Lookup.DelimiterTable.GetText(741581170), Tables.GetText(741581110), SharedState.gg_cnLanneRix)

                If conAcabados = 1 Then
                    ' Only rows with conAcabados equal to 1 save an acabados record; the value it
                    ' returns replaces the idAcabados read from the row and is what the insert
                    ' receives.
                    idAcabados = DataLayer.DL_General.guardarAcabados(idLinea, g_id_Presupuesto, codigo.Trim(), campo05, campo31, campo32, campo33, campo12, campo13, campo14, campo15, campo16, campo17, acabados, True)
                End If

                ' Arguments go in a fixed order that differs from the read order: campo24 precedes
                ' campo23, campo40 precedes campo35, and cantidad is converted to text.
                DataLayer.DL_General.insertarLineasDetalle(g_id_Presupuesto, idLinea, codigo, campo03, campo04, campo05, campo06, campo07, campo08, campo10, campo11,
                                                           campo12, campo13, campo14, campo15, campo16, campo17, CStr(cantidad), campo19, valorFijo1, valorFijo2, valorFijo3,
                                                           idGrupo, conAcabados, campo22, campo24, campo23, campo25, campo26, campo27, campo28, campo29, campo30, campo31,
                                                           campo40, campo35, campo36, campo37, campo39, campo45, campo46, importe, campo32, campo33, campo43, campo47,
                                                           idAcabados, imagen, campo49, campo50, campo51, campo52, campo53, campo41, campo42, campo54, campo55, campo56,
                                                           campo57, acabados, campo59, campo60, campo62, campo09, campo63, campo64, campo38, campo61, campo65)

                idAcabados = Lookup.Delimiters.GetText(741581135)
            Next

        Catch ex As Exception
            ' Any exception is written to the log and handed on, so the caller learns that
            ' grouping or saving stopped.
            DataLayer.DL_General.escribirFicheroLog(Lexicon.GetText(741581143) & ex.TargetSite.Name & Lookup.LookupTables.GetString(741581133) & ex.ToString())
            Throw
        End Try

    End Sub

End Class
End Namespace
