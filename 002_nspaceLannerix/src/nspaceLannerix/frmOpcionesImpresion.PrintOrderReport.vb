' Builds an order report for the document in _documentId, shows it in a viewer form and exports it
' to a PDF file. The header query runs first, and an empty result stops everything with a message.
' Otherwise the document's lines are copied one by one into dt_final, with their cost, finishes
' and labour text composed from the form's check boxes. Calculated elements also absorb the text
' of their child lines. The sorted rows, several auxiliary tables and resized images all go into
' ds_informe, which feeds a listadoPedido report whose parameters come from the same check boxes.
' Every query reuses SharedState.gg_ad over SharedState.gg_cnLanneRix, PrintWorker receives
' progress from 10 to 100, and any exception is written to the log instead of reaching the caller.
Imports CrystalDecisions.Shared
Imports System.IO
Imports App.Text

Namespace nspaceLannerix
    Partial Public Class frmOpcionesImpresion
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Reads _documentId and many check boxes of this form, and replaces SharedState.gg_ad and
        ''' SharedState.CurrentCommand as it runs. The method returns without error both when the
        ''' header query finds nothing and when an exception is logged, so a caller cannot tell
        ''' these outcomes from a finished report by the return alone.
        ''' </summary>
        Private Sub PrintOrderReport()
            ' Set to True in the first loop when TwelfthCheckBox is checked, and in the second
            ' loop when TwelfthCheckBox or ThirteenthCheckBox is checked, for any row that has a
            ' cost value. It ends up in the increments report parameter, so it stays False for a
            ' document whose lines all lack cost data.
            Dim hayIncrementos As Boolean = False
            ' These five strings stay String.Empty unless the matching auxiliary table has at
            ' least one row. They are passed unchanged to the frmImprimir constructor, so the
            ' viewer gets empty text rather than Nothing for missing data.
            Dim presupuestoHojaAcabado As String = String.Empty
            Dim numeroPaginasHojaAcabados As String = String.Empty
            Dim datoElementosCalculados As String = String.Empty
            Dim presupuestoIntroduccion As String = String.Empty
            Dim presupuestoConclusiones As String = String.Empty
            Dim presupuestoAnotacionesMedicion As String = String.Empty
            ' Used as the prefix of a calculated element's text, and only when finishes are not
            ' grouped and ShowReferenceCheck is checked.
            Dim prefijoCalculado As String = LookupTables2.GetString(741581151)
            ' Declared at method level but reset at the top of the labour step for every line of
            ' the first loop, so no value carries over from one line to the next.
            Dim costeManoObra As String = LookupTables.GetString(741581147)
            Try
                Dim ds_informe As New DataSet
                ' The header query is built by appending _documentId to the looked-up SQL text.
                ' The adapter is stored in SharedState.gg_ad, which is replaced by every later
                ' query in this method, so only the most recent adapter remains reachable there
                ' afterwards.
                SharedState.gg_ad = New OleDb.OleDbDataAdapter(Lookup.Delimiters.GetString(741582113) & _documentId, SharedState.gg_cnLanneRix)
                SharedState.gg_ad.Fill(ds_informe, TextTables.GetString(741582182))
                ' An empty header table means there is nothing to print. A message box is shown
                ' and the method exits before any progress is reported, so no viewer is opened and
                ' no PDF is written.
                If ds_informe.Tables(Lookup.DelimiterTable.GetString(741580899)).Rows.Count = 0 Then
                    DataLayer.DL_General.Msg(LookupTables.GetString(741582138), Lookup.LookupTables.GetString(741582094), DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, LookupTables2.GetString(741581151), 0, True)
                    Exit Sub
                End If
                PrintWorker.ReportProgress(10)
                Dim unidadPresupuesto As String = String.Empty
                ' Taken from the first header row, which exists because of the check above. Later
                ' it is compared with 0 to choose which of the two with-tax and without-tax value
                ' labels is printed when FourthCheckBox is unchecked.
                unidadPresupuesto = ds_informe.Tables(SymbolTable.GetString(741581547)).Rows(0)(Tables.GetString(741581499))


                ' A scalar query fills fechaSistema. The shared connection is opened only if it is
                ' closed, because ExecuteScalar needs an open connection while the adapters' Fill
                ' calls open and close it on their own.
                SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
                SharedState.CurrentCommand.CommandText = TextTables.GetString(741582178)
                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                    SharedState.gg_cnLanneRix.Open()
                End If
                ' The looked-up default stays in place when the scalar query returns Nothing;
                ' otherwise the query result replaces it. The value reaches the report as the
                ' rate-date parameter further down.
                Dim fechaSistema As String = Lookup.DelimiterTable.GetString(741581164)
                If Not SharedState.CurrentCommand.ExecuteScalar() Is Nothing Then
                    fechaSistema = SharedState.CurrentCommand.ExecuteScalar()
                End If

                Dim ds_info_lineas As New DataSet
                ' The document's lines are loaded into their own DataSet. The SQL is _documentId
                ' wrapped between two looked-up fragments.
                SharedState.gg_ad = New OleDb.OleDbDataAdapter(Lexicon.GetString(741582141) & _documentId & LookupTables3.GetString(741582318), SharedState.gg_cnLanneRix)
                SharedState.gg_ad.Fill(ds_info_lineas, Lookup.Delimiters.GetString(741581182))
                ' An extra column is added to the loaded lines table, with its type resolved by
                ' Type.GetType from a looked-up type name. The loops below write composed text
                ' into row columns, and this column must exist before they run.
                ds_info_lineas.Tables(LookupTables3.GetString(741581143)).Columns.Add(New DataColumn(TextTables.GetString(741582176), Type.GetType(LookupTables3.GetString(741581154))))
                ' dt_final receives the 36 columns added below. ImportRow later matches columns by
                ' name, so source columns missing here are dropped and columns here missing in the
                ' source stay null. The column typed Byte() holds the decompressed images.
                Dim dt_final As DataTable = New DataTable(LookupTables3.GetString(741580802))
                PrintWorker.ReportProgress(20)
                dt_final.Columns.Add(New DataColumn(Lookup.Delimiters.GetString(741581072), Type.GetType(SymbolTable.GetString(741581808))))
                dt_final.Columns.Add(New DataColumn(Lexicon.GetString(741581432), Type.GetType(LookupTables2.GetString(741581350))))
                dt_final.Columns.Add(New DataColumn(LookupTables.GetString(741581295), Type.GetType(Lookup.LookupTables.GetString(741581702))))
                dt_final.Columns.Add(New DataColumn(Tables.GetString(741581507), Type.GetType(Lookup.DelimiterTable.GetString(741581818))))
                dt_final.Columns.Add(New DataColumn(LookupTables3.GetString(741581088), Type.GetType(TextTables.GetString(741581353))))
                dt_final.Columns.Add(New DataColumn(Lookup.Delimiters.GetString(741581268), Type.GetType(SymbolTable.GetString(741581517))))
                dt_final.Columns.Add(New DataColumn(Lexicon.GetString(741581069), Type.GetType(LookupTables2.GetString(741581350))))
                dt_final.Columns.Add(New DataColumn(LookupTables.GetString(741581256), Type.GetType(Lookup.LookupTables.GetString(741581702))))
                dt_final.Columns.Add(New DataColumn(Tables.GetString(741581056), Type.GetType(Lookup.DelimiterTable.GetString(741581818))))
                dt_final.Columns.Add(New DataColumn(LookupTables3.GetString(741581258), Type.GetType(TextTables.GetString(741581353))))
                dt_final.Columns.Add(New DataColumn(Lookup.Delimiters.GetString(741581070), Type.GetType(SymbolTable.GetString(741581517))))
                dt_final.Columns.Add(New DataColumn(Lexicon.GetString(741581268), Type.GetType(LookupTables2.GetString(741581350))))
                dt_final.Columns.Add(New DataColumn(LookupTables.GetString(741581168), Type.GetType(Lookup.LookupTables.GetString(741581702))))
                dt_final.Columns.Add(New DataColumn(Tables.GetString(741581198), Type.GetType(Lookup.DelimiterTable.GetString(741581354))))
                dt_final.Columns.Add(New DataColumn(LookupTables3.GetString(741582175), Type.GetType(TextTables.GetString(741581706))))
                dt_final.Columns.Add(New DataColumn(Lookup.Delimiters.GetString(741581290), Type.GetType(SymbolTable.GetString(741581808))))
                dt_final.Columns.Add(New DataColumn(Lexicon.GetString(741582171), Type.GetType(LookupTables2.GetString(741581799))))
                dt_final.Columns.Add(New DataColumn(LookupTables.GetString(741580875), Type.GetType(Lookup.LookupTables.GetString(741581542))))
                dt_final.Columns.Add(New DataColumn(Tables.GetString(741581414), Type.GetType(Lookup.DelimiterTable.GetString(741581354))))
                dt_final.Columns.Add(New DataColumn(LookupTables3.GetString(741581113), Type.GetType(TextTables.GetString(741581353))))
                dt_final.Columns.Add(New DataColumn(Lookup.Delimiters.GetString(741581180), Type.GetType(SymbolTable.GetString(741581808))))
                dt_final.Columns.Add(New DataColumn(Lexicon.GetString(741581231), Type.GetType(LookupTables2.GetString(741581564))))
                dt_final.Columns.Add(New DataColumn(LookupTables.GetString(741581257), Type.GetType(Lookup.LookupTables.GetString(741581702))))
                dt_final.Columns.Add(New DataColumn(Tables.GetString(741581057), Type.GetType(Lookup.DelimiterTable.GetString(741581818))))
                dt_final.Columns.Add(New DataColumn(LookupTables3.GetString(741581091), Type.GetType(TextTables.GetString(741581353))))
                dt_final.Columns.Add(New DataColumn(Lookup.Delimiters.GetString(741581077), Type.GetType(SymbolTable.GetString(741581517))))
                dt_final.Columns.Add(New DataColumn(Lexicon.GetString(741581060), Type.GetType(LookupTables2.GetString(741581350))))
                dt_final.Columns.Add(New DataColumn(LookupTables.GetString(741582146), Type.GetType(Lookup.LookupTables.GetString(741581702))))
                dt_final.Columns.Add(New DataColumn(Tables.GetString(741581080), GetType(Byte())))
                dt_final.Columns.Add(New DataColumn(LookupTables3.GetString(741581249), Type.GetType(TextTables.GetString(741581353))))
                dt_final.Columns.Add(New DataColumn(Lookup.Delimiters.GetString(741581397), Type.GetType(SymbolTable.GetString(741581517))))
                dt_final.Columns.Add(New DataColumn(Lexicon.GetString(741581102), Type.GetType(LookupTables2.GetString(741581350))))
                dt_final.Columns.Add(New DataColumn(LookupTables.GetString(741581332), Type.GetType(Lookup.LookupTables.GetString(741581702))))
                dt_final.Columns.Add(New DataColumn(Tables.GetString(741581439), Type.GetType(Lookup.DelimiterTable.GetString(741581818))))
                dt_final.Columns.Add(New DataColumn(LookupTables3.GetString(741581200), Type.GetType(TextTables.GetString(741581706))))
                dt_final.Columns.Add(New DataColumn(Lookup.Delimiters.GetString(741581060), Type.GetType(SymbolTable.GetString(741581517))))

                ' The first Select filter picks the lines handled by the first loop. The second
                ' Select, after this loop, picks the calculated elements from the same table with
                ' a different filter.
                Dim arrLineasElementos() As DataRow = ds_info_lineas.Tables(Lexicon.GetString(741581180)).Select(Lexicon.GetString(741582287))
                ' resultado holds the text composed for the current row. It is reset to a
                ' looked-up value after every import, so each row's text starts from that value
                ' rather than from the previous row's text.
                Dim resultado As String = LookupTables.GetString(741581147)

                ' Appended after every child line's text in the second loop. FinishesPositionCheck
                ' picks between two looked-up separators, and the same check later decides whether
                ' the trailing characters are trimmed from a calculated element's text.
                Dim partidaPresupuestariaMostrar As String
                If FinishesPositionCheck.Checked Then
                    partidaPresupuestariaMostrar = LookupTables.GetString(741582285)
                Else
                    partidaPresupuestariaMostrar = TextTables.GetString(741582202)
                End If
                PrintWorker.ReportProgress(30)
                For Each drLinea As DataRow In arrLineasElementos
                    ' All three tests must pass: a column is not DBNull, a nested property of
                    ' another column is greater than 1 (read late-bound through two CallByName Get
                    ' calls), and a type column equals a looked-up value. The row's reference text
                    ' is then rewritten against SharedState.gg_refLineaTexto.
                    If Not drLinea.Item(LookupTables.GetString(741581251)) Is DBNull.Value AndAlso CallByName(CallByName(drLinea.Item(Tables.GetString(741581036)), LookupTables2.GetString(741581094), CallType.Get), LookupTables2.GetString(741582149), CallType.Get) > 1 AndAlso drLinea.Item(SymbolTable.GetString(741581259)) = SymbolTable.GetString(741581301) Then
                        ' If the text starts with SharedState.gg_refLineaTexto plus a suffix, that
                        ' combined prefix is replaced wherever it occurs in the text. Otherwise
                        ' the text is overwritten only when its trimmed upper-case form equals
                        ' SharedState.gg_refLineaTexto exactly.
                        If CStr(drLinea.Item(TextTables.GetString(741581178))).StartsWith(SharedState.gg_refLineaTexto & TextTables.GetString(741580807)) Then
                            drLinea.Item(Lexicon.GetString(741581278)) = CStr(drLinea.Item(Lookup.LookupTables.GetString(741581153))).Replace(SharedState.gg_refLineaTexto & Lookup.LookupTables.GetString(741581138), Lookup.LookupTables.GetString(741581125))
                        Else
                            If CStr(drLinea.Item(LookupTables3.GetString(741581088))).ToUpper().Trim() = SharedState.gg_refLineaTexto Then
                                drLinea.Item(Lookup.LookupTables.GetString(741581153)) = LookupTables.GetString(741581147)
                            End If
                        End If
                    End If
                    ' A type column value of 2 overwrites another column with a looked-up value.
                    ' This runs only when the tested column is not DBNull, and no other value of
                    ' the type column changes anything here.
                    If Not drLinea.Item(Tables.GetString(741581217)) Is DBNull.Value Then
                        If drLinea.Item(SymbolTable.GetString(741581259)) = 2 Then
                            drLinea.Item(Lookup.DelimiterTable.GetString(741581239)) = Tables.GetString(741581146)

                        End If

                    End If
                    ' Default for lines with no finishes column value. With GroupedFinishesCheck
                    ' checked, the row is wrapped in a one-element array so recuperarAcabados can
                    ' handle it like a group, and the result, with delimiters added, is also
                    ' written back into the row.
                    Dim acabados As String = Tables.GetString(741581146)
                    If Not drLinea.Item(LookupTables.GetString(741581281)) Is DBNull.Value Then
                        If GroupedFinishesCheck.Checked Then
                            Dim tmpArrDr(0) As DataRow
                            tmpArrDr(0) = drLinea
                            acabados = Lookup.DelimiterTable.GetString(741582198) & recuperarAcabados(tmpArrDr, 1) & SymbolTable.GetString(741582201)
                            drLinea.Item(LookupTables3.GetString(741581271)) = acabados
                        Else
                            ' Ungrouped finishes come straight from the row. Text that is blank
                            ' after trimming is kept as read, for example "  " stays "  ".
                            ' Non-blank text is either wrapped in delimiters when
                            ' ShowFinishesCheck is checked, or replaced by a looked-up value when
                            ' it is not.
                            acabados = drLinea.Item(TextTables.GetString(741581099))
                            If (acabados.Trim.Length > 0) Then
                                If (ShowFinishesCheck.Checked = True) Then
                                    acabados = Tables.GetString(741582156) & acabados.Trim & LookupTables2.GetString(741581079)
                                Else
                                    acabados = Lookup.Delimiters.GetString(741581135)
                                End If
                            End If
                        End If
                    End If

                    'Cálculo de la determinación del coste
                    Dim costeLinea As String = Tables.GetString(741581146)
                    ' The cost text starts as the row's cost column. TwelfthCheckBox and
                    ' ThirteenthCheckBox may each append a late-bound value, but only when a
                    ' nested property read through CallByName is greater than 0. The first
                    ' addition is enclosed in delimiters; the second only has a separator in
                    ' front.
                    If Not drLinea.Item(SymbolTable.GetString(741581154)) Is DBNull.Value Then

                        costeLinea = drLinea.Item(LookupTables2.GetString(741581182))

                        If TwelfthCheckBox.Checked Then
                            hayIncrementos = True
                            If Not drLinea.Item(SymbolTable.GetString(741581159)) Is DBNull.Value AndAlso CallByName(CallByName(drLinea.Item(LookupTables2.GetString(741581156)), LookupTables3.GetString(741581567), CallType.Get), LookupTables3.GetString(741581564), CallType.Get) > 0 Then
                                costeLinea = costeLinea & (TextTables.GetString(741582194) & CallByName(drLinea.Item(Lookup.Delimiters.GetString(741581267)), Lookup.DelimiterTable.GetString(741582196), CallType.Get) & SymbolTable.GetString(741582199))
                            End If
                        End If
                        If ThirteenthCheckBox.Checked Then
                            If Not drLinea.Item(SymbolTable.GetString(741581178)) Is DBNull.Value AndAlso CallByName(CallByName(drLinea.Item(LookupTables.GetString(741581072)), SymbolTable.GetString(741581084), CallType.Get), SymbolTable.GetString(741581085), CallType.Get) > 0 Then

                                costeLinea = costeLinea & (Lookup.Delimiters.GetString(741581088) & CallByName(drLinea.Item(LookupTables2.GetString(741581153)), LookupTables3.GetString(741581567), CallType.Get))
                            End If
                        End If
                        ' With ShowCutsCheck unchecked, two If/ElseIf chains each apply at most
                        ' one Replace, the first matching Contains test winning. So a string
                        ' containing markers from two branches of the same chain has only the
                        ' first one replaced.
                        If ShowCutsCheck.CheckState = CheckState.Unchecked Then
                            If costeLinea.Contains(TextTables.GetString(741582195)) Then
                                costeLinea = costeLinea.Replace(LookupTables2.GetString(741582175), Lexicon.GetString(741581126))
                            ElseIf costeLinea.Contains(Lookup.DelimiterTable.GetString(741582197)) Then
                                costeLinea = costeLinea.Replace(SymbolTable.GetString(741582196), Lookup.Delimiters.GetString(741581135))
                            ElseIf costeLinea.Contains(Tables.GetString(741582333)) Then
                                costeLinea = costeLinea.Replace(Lookup.Delimiters.GetString(741582282), SymbolTable.GetString(741581149))
                            ElseIf costeLinea.Contains(Lookup.DelimiterTable.GetString(741582194)) Then
                                costeLinea = costeLinea.Replace(SymbolTable.GetString(741582197), Lookup.Delimiters.GetString(741581135))
                            ElseIf costeLinea.Contains(Tables.GetString(741582331)) Then
                                costeLinea = costeLinea.Replace(Lookup.Delimiters.GetString(741582280), SymbolTable.GetString(741581149))
                            End If

                            If costeLinea.Contains(Lookup.LookupTables.GetString(741582107)) Then
                                costeLinea = costeLinea.Replace(TextTables.GetString(741582193), LookupTables3.GetString(741581135))
                            ElseIf costeLinea.Contains(LookupTables2.GetString(741582168)) Then
                                costeLinea = costeLinea.Replace(Lookup.DelimiterTable.GetString(741582195), Tables.GetString(741581146))
                            ElseIf costeLinea.Contains(SymbolTable.GetString(741582192)) Then
                                costeLinea = costeLinea.Replace(Lookup.LookupTables.GetString(741582104), LookupTables.GetString(741581147))
                            ElseIf costeLinea.Contains(TextTables.GetString(741582092)) Then
                                costeLinea = costeLinea.Replace(LookupTables2.GetString(741582166), Lexicon.GetString(741581126))
                            ElseIf costeLinea.Contains(Lookup.DelimiterTable.GetString(741582095)) Then
                                costeLinea = costeLinea.Replace(LookupTables3.GetString(741582329), TextTables.GetString(741581123))
                            End If
                        Else
                            ' When cuts are shown, the text is changed only if BoldTextCheck is
                            ' checked, again through two independent chains of one Replace each.
                            ' With bold off, the cost text is stored exactly as composed.
                            If (BoldTextCheck.Checked) Then
                                If costeLinea.Contains(LookupTables3.GetString(741582326)) Then
                                    costeLinea = costeLinea.Replace(Lexicon.GetString(741582279), LookupTables2.GetString(741582164))
                                ElseIf costeLinea.Contains(Tables.GetString(741582328)) Then
                                    costeLinea = costeLinea.Replace(Lookup.Delimiters.GetString(741582276), SymbolTable.GetString(741582193))
                                ElseIf costeLinea.Contains(Lookup.DelimiterTable.GetString(741582203)) Then
                                    costeLinea = costeLinea.Replace(SymbolTable.GetString(741582094), Lookup.Delimiters.GetString(741582275))
                                ElseIf costeLinea.Contains(Tables.GetString(741582329)) Then
                                    costeLinea = costeLinea.Replace(Lookup.Delimiters.GetString(741582272), SymbolTable.GetString(741582092))
                                ElseIf costeLinea.Contains(Lookup.DelimiterTable.GetString(741582090)) Then
                                    costeLinea = costeLinea.Replace(SymbolTable.GetString(741582093), Lookup.Delimiters.GetString(741582273))
                                End If


                                If costeLinea.Contains(LookupTables.GetString(741582279)) Then
                                    costeLinea = costeLinea.Replace(LookupTables3.GetString(741582321), TextTables.GetString(741582089))
                                ElseIf costeLinea.Contains(Lexicon.GetString(741582272)) Then
                                    costeLinea = costeLinea.Replace(Tables.GetString(741582327), Lookup.DelimiterTable.GetString(741582088))
                                ElseIf costeLinea.Contains(LookupTables2.GetString(741582160)) Then
                                    costeLinea = costeLinea.Replace(Lookup.DelimiterTable.GetString(741582089), Tables.GetString(741582325))
                                ElseIf costeLinea.Contains(Lexicon.GetString(741582302)) Then
                                    costeLinea = costeLinea.Replace(Tables.GetString(741582323), Lookup.DelimiterTable.GetString(741582086))
                                ElseIf costeLinea.Contains(LookupTables2.GetString(741582191)) Then
                                    costeLinea = costeLinea.Replace(Lookup.DelimiterTable.GetString(741582095), Tables.GetString(741582321))
                                End If

                            End If
                        End If
                        ' The composed cost is trimmed before it is stored in the row, so leading
                        ' or trailing delimiters from the steps above that end in spaces do not
                        ' reach the report.
                        drLinea.Item(Lookup.Delimiters.GetString(741581268)) = costeLinea.Trim()
                    End If


                    ' Labour text is reset for every line. A non-DBNull value is lower-cased and
                    ' trimmed, then either prefixed when ThirdCheckBox is checked or cleared when
                    ' it is not, so labour appears in a line's text only with that box checked.
                    costeManoObra = LookupTables.GetString(741581147)
                    If Not drLinea.Item(Lookup.LookupTables.GetString(741581179)) Is DBNull.Value Then

                        costeManoObra = drLinea.Item(LookupTables3.GetString(741580892)).ToString().ToLower().Trim()
                        If ThirdCheckBox.Checked Then
                            costeManoObra = LookupTables3.GetString(741582219) & costeManoObra
                        Else
                            costeManoObra = LookupTables.GetString(741581147)

                        End If
                    End If

                    ' The row's text is the reset value of resultado followed by cost, finishes
                    ' and labour. Any of the three can be a looked-up default when its source
                    ' column is DBNull.
                    resultado = resultado & costeLinea & acabados & costeManoObra
                    drLinea.Item(LookupTables2.GetString(741582157)) = resultado

                    ' Stored images are passed through descomprimir. A Nothing result leaves the
                    ' image column untouched, so a row whose data fails to decompress keeps
                    ' whatever the column already held.
                    If Not drLinea.Item(Lookup.DelimiterTable.GetString(741581098)) Is DBNull.Value Then
                        Dim imagenArr() As Byte = DataLayer.DL_General.descomprimir(drLinea.Item(Lookup.Delimiters.GetString(741581403)))
                        If Not imagenArr Is Nothing Then
                            drLinea.Item(LookupTables3.GetString(741581210)) = imagenArr
                        End If
                    End If

                    ' ImportRow copies the row, with the edits above made in place, into dt_final.
                    ' The source row in ds_info_lineas keeps those edits too.
                    dt_final.ImportRow(drLinea)
                    resultado = Lookup.LookupTables.GetString(741581125)
                Next
                PrintWorker.ReportProgress(40)
                ' Second pass, over calculated elements. Each one is given a cost and labour
                ' header, followed by its child lines, which are found in the same lines table by
                ' the parent's key.
                Dim arrLineasCalculadasElementos() As DataRow = ds_info_lineas.Tables(TextTables.GetString(741581177)).Select(TextTables.GetString(741581399))
                For Each drLineaCalculada As DataRow In arrLineasCalculadasElementos
                    ' The cost text is built as in the first loop, with one difference. Here
                    ' ThirteenthCheckBox also sets hayIncrementos, even if its nested property
                    ' test then fails.
                    Dim costeCalculElemento As String = LookupTables.GetString(741581147)
                    If Not drLineaCalculada.Item(TextTables.GetString(741581183)) Is DBNull.Value Then
                        costeCalculElemento = drLineaCalculada.Item(SymbolTable.GetString(741581154))

                        If TwelfthCheckBox.Checked Then
                            hayIncrementos = True
                            If Not drLineaCalculada.Item(TextTables.GetString(741581213)) Is DBNull.Value AndAlso CallByName(CallByName(drLineaCalculada.Item(SymbolTable.GetString(741581159)), Tables.GetString(741581289), CallType.Get), Tables.GetString(741581286), CallType.Get) > 0 Then

                                costeCalculElemento = costeCalculElemento & (Lookup.DelimiterTable.GetString(741582082) & CallByName(drLineaCalculada.Item(LookupTables3.GetString(741581525)), Lookup.LookupTables.GetString(741581645), CallType.Get) & TextTables.GetString(741582111))

                            End If
                        End If
                        If ThirteenthCheckBox.Checked Then
                            hayIncrementos = True
                            If Not drLineaCalculada.Item(Tables.GetString(741581066)) Is DBNull.Value AndAlso CallByName(CallByName(drLineaCalculada.Item(SymbolTable.GetString(741581178)), Tables.GetString(741581289), CallType.Get), Tables.GetString(741581286), CallType.Get) > 0 Then

                                costeCalculElemento = costeCalculElemento & (Lookup.DelimiterTable.GetString(741581287) & CallByName(drLineaCalculada.Item(LookupTables3.GetString(741581081)), Lookup.LookupTables.GetString(741581645), CallType.Get))

                            End If
                        End If
                        ' This repeats the cut and bold replacement chains of the first loop with
                        ' other looked-up markers. Again, each chain changes at most one kind of
                        ' marker per element.
                        If ShowCutsCheck.CheckState = CheckState.Unchecked Then
                            If costeCalculElemento.Contains(LookupTables.GetString(741582300)) Then
                                costeCalculElemento = costeCalculElemento.Replace(LookupTables3.GetString(741582326), TextTables.GetString(741581123))
                            ElseIf costeCalculElemento.Contains(Lexicon.GetString(741582297)) Then
                                costeCalculElemento = costeCalculElemento.Replace(Tables.GetString(741582328), Lookup.DelimiterTable.GetString(741581131))
                            ElseIf costeCalculElemento.Contains(LookupTables2.GetString(741582178)) Then
                                costeCalculElemento = costeCalculElemento.Replace(Lookup.DelimiterTable.GetString(741582203), Tables.GetString(741581146))
                            ElseIf costeCalculElemento.Contains(Lexicon.GetString(741582292)) Then
                                costeCalculElemento = costeCalculElemento.Replace(Tables.GetString(741582329), Lookup.DelimiterTable.GetString(741581131))
                            ElseIf costeCalculElemento.Contains(LookupTables2.GetString(741582150)) Then
                                costeCalculElemento = costeCalculElemento.Replace(Lookup.DelimiterTable.GetString(741582090), Tables.GetString(741581146))
                            End If
                            If costeCalculElemento.Contains(Lookup.Delimiters.GetString(741582293)) Then
                                costeCalculElemento = costeCalculElemento.Replace(LookupTables.GetString(741582279), Lookup.LookupTables.GetString(741581125))
                            ElseIf costeCalculElemento.Contains(LookupTables3.GetString(741582236)) Then
                                costeCalculElemento = costeCalculElemento.Replace(Lexicon.GetString(741582272), LookupTables2.GetString(741581151))
                            ElseIf costeCalculElemento.Contains(Tables.GetString(741582316)) Then
                                costeCalculElemento = costeCalculElemento.Replace(Lookup.Delimiters.GetString(741582290), SymbolTable.GetString(741581149))
                            ElseIf costeCalculElemento.Contains(LookupTables.GetString(741582286)) Then
                                costeCalculElemento = costeCalculElemento.Replace(LookupTables3.GetString(741582235), TextTables.GetString(741581123))
                            ElseIf costeCalculElemento.Contains(Lexicon.GetString(741582129)) Then
                                costeCalculElemento = costeCalculElemento.Replace(Lookup.LookupTables.GetString(741582141), LookupTables.GetString(741581147))
                            End If
                        Else
                            If (BoldTextCheck.Checked) Then
                                If costeCalculElemento.Contains(Lookup.LookupTables.GetString(741582126)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(TextTables.GetString(741582195), LookupTables3.GetString(741582230))
                                ElseIf costeCalculElemento.Contains(LookupTables2.GetString(741582185)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(Lookup.DelimiterTable.GetString(741582197), Tables.GetString(741582239))
                                ElseIf costeCalculElemento.Contains(Lexicon.GetString(741582298)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(Tables.GetString(741582333), Lookup.DelimiterTable.GetString(741582107))
                                ElseIf costeCalculElemento.Contains(LookupTables2.GetString(741582180)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(Lookup.DelimiterTable.GetString(741582194), Tables.GetString(741582237))
                                ElseIf costeCalculElemento.Contains(Lexicon.GetString(741582299)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(Tables.GetString(741582331), Lookup.DelimiterTable.GetString(741582104))
                                End If

                                If costeCalculElemento.Contains(SymbolTable.GetString(741582205)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(Lookup.LookupTables.GetString(741582107), LookupTables.GetString(741582314))
                                ElseIf costeCalculElemento.Contains(TextTables.GetString(741582206)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(LookupTables2.GetString(741582168), Lexicon.GetString(741582316))
                                ElseIf costeCalculElemento.Contains(LookupTables3.GetString(741582209)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(Lexicon.GetString(741582317), LookupTables2.GetString(741582201))
                                ElseIf costeCalculElemento.Contains(TextTables.GetString(741582092)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(LookupTables2.GetString(741582166), Lexicon.GetString(741582315))
                                ElseIf costeCalculElemento.Contains(LookupTables3.GetString(741582329)) Then
                                    costeCalculElemento = costeCalculElemento.Replace(Lexicon.GetString(741582129), LookupTables2.GetString(741582199))
                                End If


                            End If
                        End If

                        ' Unlike the first loop, the cost is stored without Trim.
                        drLineaCalculada.Item(Lookup.DelimiterTable.GetString(741581077)) = costeCalculElemento
                    End If

                    ' Labour is accepted only when the column is not DBNull and its trimmed text
                    ' is non-empty. Unlike the first loop it is not lower-cased, and it is cleared
                    ' when ThirdCheckBox is unchecked.
                    Dim costeManoObraCalculada As String = TextTables.GetString(741581123)
                    If Not drLineaCalculada.Item(Lookup.DelimiterTable.GetString(741581168)) Is DBNull.Value AndAlso drLineaCalculada.Item(Lookup.Delimiters.GetString(741581265)).ToString().Trim().Length > 0 Then

                        costeManoObraCalculada = drLineaCalculada.Item(Lookup.Delimiters.GetString(741581265)).ToString().Trim()

                        If ThirdCheckBox.Checked Then
                            costeManoObraCalculada = LookupTables.GetString(741582311) & costeManoObraCalculada
                        Else
                            costeManoObraCalculada = LookupTables3.GetString(741581135)
                        End If

                    End If

                    ' Four header forms apply when finishes are not grouped, chosen by
                    ' ShowReferenceCheck and FinishesPositionCheck. Only the ShowReferenceCheck
                    ' forms start with prefijoCalculado. Grouped finishes use a fifth form that
                    ' ends with its own looked-up separator.
                    If Not GroupedFinishesCheck.Checked Then
                        If ShowReferenceCheck.Checked Then
                            If FinishesPositionCheck.Checked Then
                                resultado = prefijoCalculado & TextTables.GetString(741581723) & costeCalculElemento & costeManoObraCalculada & TextTables.GetString(741582202)
                            Else
                                resultado = prefijoCalculado & LookupTables2.GetString(741582197) & costeCalculElemento & costeManoObraCalculada & LookupTables2.GetString(741582194)
                            End If
                        ElseIf FinishesPositionCheck.Checked Then
                            resultado = costeCalculElemento & costeManoObraCalculada & Lookup.Delimiters.GetString(741582313)
                        Else
                            resultado = costeCalculElemento & costeManoObraCalculada & LookupTables2.GetString(741582194)
                        End If
                    Else
                        resultado = costeCalculElemento & costeManoObraCalculada & LookupTables.GetString(741582308)
                    End If

                    ' Children are selected by appending the parent's key value to a looked-up
                    ' filter. An element with no matching rows gets an empty array, so its text is
                    ' just the header built above.
                    Dim arrLineasHijas() As DataRow = ds_info_lineas.Tables(TextTables.GetString(741581177)).Select(TextTables.GetString(741581175) & drLineaCalculada.Item(Lookup.Delimiters.GetString(741581089)))
                    If Not GroupedFinishesCheck.Checked Then
                        For Each drLineaHija As DataRow In arrLineasHijas
                            Dim manoObraHija As String = Tables.GetString(741581146)
                            Dim acabadosHija As String = TextTables.GetString(741581123)
                            Dim prefijoHija As String = Lookup.Delimiters.GetString(741581135)
                            Dim codigoHija As String = LookupTables2.GetString(741581151)
                            ' Every child starts with looked-up defaults for labour, finishes,
                            ' prefix, code and name. These are overwritten only by non-DBNull
                            ' columns, so missing data shows up as the defaults in the joined
                            ' text.
                            If Not drLineaHija.Item(Tables.GetString(741581036)) Is DBNull.Value Then
                                codigoHija = drLineaHija.Item(SymbolTable.GetString(741581248)).ToString().Trim() & SymbolTable.GetString(741581157)
                            End If
                            Dim nombreHija As String = LookupTables2.GetString(741581151)
                            ' Names longer than two characters after trimming are rebuilt as a
                            ' looked-up prefix, the first character in upper case and the rest in
                            ' lower case, trimmed. For example "MESA" becomes the prefix plus
                            ' "Mesa". Names of two characters or fewer, such as "AB", are kept
                            ' exactly as read.
                            If Not drLineaHija.Item(Tables.GetString(741581102)) Is DBNull.Value Then
                                nombreHija = CStr(drLineaHija.Item(SymbolTable.GetString(741581154)))
                                If nombreHija.Trim().Length > 2 Then
                                    nombreHija = LookupTables2.GetString(741581151) & nombreHija(0).ToString().ToUpper() & nombreHija.Substring(1).ToLower().Trim()
                                End If
                            End If
                            ' Child finishes follow the same rule as ungrouped finishes in the
                            ' first loop: blank text is kept, non-blank text is wrapped when
                            ' ShowFinishesCheck is checked and replaced otherwise.
                            If Not drLineaHija.Item(Lookup.DelimiterTable.GetString(741581308)) Is DBNull.Value Then
                                acabadosHija = CStr(drLineaHija.Item(Lookup.Delimiters.GetString(741581306)))
                                If acabadosHija.Trim().Length > 0 Then
                                    If ShowFinishesCheck.Checked Then
                                        acabadosHija = SymbolTable.GetString(741581262) & acabadosHija.Trim() & LookupTables2.GetString(741581079)
                                    Else
                                        acabadosHija = Lookup.DelimiterTable.GetString(741581131)
                                    End If
                                End If
                            End If
                            If Not drLineaHija.Item(Lookup.Delimiters.GetString(741581254)) Is DBNull.Value Then
                                prefijoHija = CStr(drLineaHija.Item(Lookup.LookupTables.GetString(741581288)))
                            End If
                            If Not drLineaHija.Item(LookupTables3.GetString(741580892)) Is DBNull.Value AndAlso drLineaHija.Item(LookupTables2.GetString(741581256)).ToString().Trim().Length > 0 Then
                                manoObraHija = drLineaHija.Item(LookupTables2.GetString(741581256)).ToString().Trim()
                                If ThirdCheckBox.Checked Then
                                    manoObraHija = Lexicon.GetString(741582333) & manoObraHija
                                Else
                                    manoObraHija = LookupTables3.GetString(741581135)
                                End If
                            End If
                            ' DataLayer.DL_General.mostrar_cod_elem, given the child's text from a
                            ' column, decides whether the child's code goes between the prefix and
                            ' the name. Both forms end with partidaPresupuestariaMostrar, which
                            ' acts as the separator between consecutive children.
                            If DataLayer.DL_General.mostrar_cod_elem(CStr(drLineaHija.Item(LookupTables2.GetString(741581557)))) Then
                                resultado = resultado & prefijoHija & Lexicon.GetString(741581142) & codigoHija & nombreHija & acabadosHija & manoObraHija & partidaPresupuestariaMostrar
                            Else
                                resultado = resultado & prefijoHija & Lexicon.GetString(741581142) & nombreHija & acabadosHija & manoObraHija & partidaPresupuestariaMostrar
                            End If
                            ' The child's image is decompressed into the child row in the lines
                            ' table. The child itself is not imported into dt_final by this loop;
                            ' it reaches the report only if the second loop's filter selects it as
                            ' well.
                            If Not drLineaHija.Item(TextTables.GetString(741581230)) Is DBNull.Value Then
                                Dim imagenHija() As Byte = DataLayer.DL_General.descomprimir(drLineaHija.Item(Lexicon.GetString(741581327)))
                                If Not imagenHija Is Nothing Then
                                    drLineaHija.Item(Lookup.Delimiters.GetString(741581403)) = imagenHija
                                End If
                            End If
                        Next
                    Else
                        ' With grouped finishes, the children are not listed one by one. Their
                        ' finishes are summarised by recuperarAcabados with the second argument 0,
                        ' unlike the 1 used for a single line in the first loop.
                        resultado = resultado & TextTables.GetString(741582116) & recuperarAcabados(arrLineasHijas, 0) & LookupTables2.GetString(741582089)
                    End If

                    If Not drLineaCalculada.Item(Lookup.DelimiterTable.GetString(741581098)) Is DBNull.Value Then
                        Dim imagenArr() As Byte = DataLayer.DL_General.descomprimir(drLineaCalculada.Item(Lookup.Delimiters.GetString(741581403)))
                        If Not imagenArr Is Nothing Then
                            drLineaCalculada.Item(LookupTables3.GetString(741581210)) = imagenArr
                        End If
                    End If

                    ' With finishes not grouped and FinishesPositionCheck checked, text shorter
                    ' than 3 characters is not stored at all. Otherwise, if the looked-up marker
                    ' occurs anywhere in the trimmed text, the last two characters are dropped.
                    ' For example, a trimmed text of 12 characters is stored as its first 10.
                    ' Without the marker the text is stored untrimmed.
                    If Not GroupedFinishesCheck.Checked Then
                        If FinishesPositionCheck.Checked Then
                            If resultado.Length >= 3 Then
                                If resultado.Trim.LastIndexOf(TextTables.GetString(741582114)) <> -1 Then
                                    drLineaCalculada.Item(LookupTables3.GetString(741582248)) = resultado.Trim.Substring(0, resultado.Trim.Length() - 2)
                                Else
                                    drLineaCalculada.Item(Lookup.LookupTables.GetString(741582128)) = resultado

                                End If
                            End If
                        Else
                            drLineaCalculada.Item(SymbolTable.GetString(741581485)) = resultado
                        End If
                    Else
                        drLineaCalculada.Item(Lookup.DelimiterTable.GetString(741582177)) = resultado

                    End If

                    ' Reset after the import, so the next element starts from a fresh value
                    ' instead of this element's text.
                    dt_final.ImportRow(drLineaCalculada)
                    resultado = Lexicon.GetString(741581126)
                Next
                ' Clone copies dt_final's schema and table name but not its rows. Select with two
                ' arguments filters and sorts, and importing the result in order gives the report
                ' its rows already sorted.
                Dim nuevoDataTableLineasOcultas As DataTable = dt_final.Clone()
                Dim arr_lineas_ocultas() As DataRow = dt_final.Select(LookupTables2.GetString(741581151), Lexicon.GetString(741581248))

                For Each drLineaOculta As DataRow In arr_lineas_ocultas
                    nuevoDataTableLineasOcultas.ImportRow(drLineaOculta)
                Next
                PrintWorker.ReportProgress(50)
                ' The new table goes into ds_informe under dt_final's name. A DataSet rejects a
                ' second table with the same name, so none of the header tables may use that name.
                ds_informe.Tables.Add(nuevoDataTableLineasOcultas)
                ' Five more tables are filled. Only the first depends on _documentId; the other
                ' four use fixed looked-up queries.
                SharedState.gg_ad = New OleDb.OleDbDataAdapter(Lookup.Delimiters.GetString(741582305) & _documentId & Tables.GetString(741581402), SharedState.gg_cnLanneRix)
                SharedState.gg_ad.Fill(ds_informe, LookupTables3.GetString(741581545))

                SharedState.gg_ad = New OleDb.OleDbDataAdapter(Lookup.LookupTables.GetString(741582281), SharedState.gg_cnLanneRix)
                SharedState.gg_ad.Fill(ds_informe, Tables.GetString(741581665))

                SharedState.gg_ad = New OleDb.OleDbDataAdapter(LookupTables2.GetString(741581560), SharedState.gg_cnLanneRix)
                SharedState.gg_ad.Fill(ds_informe, LookupTables.GetString(741581805))

                SharedState.gg_ad = New OleDb.OleDbDataAdapter(SymbolTable.GetString(741582143), SharedState.gg_cnLanneRix)
                SharedState.gg_ad.Fill(ds_informe, Lexicon.GetString(741582323))

                SharedState.gg_ad = New OleDb.OleDbDataAdapter(TextTables.GetString(741582132), SharedState.gg_cnLanneRix)
                SharedState.gg_ad.Fill(ds_informe, Lookup.Delimiters.GetString(741581817))

                ' The finishes summary is built from an integer read from the first row of a
                ' filled table. If that table is empty, Rows(0) throws, and the handler at the end
                ' logs the error and no report is shown.
                Dim strResumen As String = recuperarAcabadosResumen(CInt(ds_informe.Tables(Lookup.LookupTables.GetString(741581228)).Rows(0)(Lookup.Delimiters.GetString(741581240))))

                ' PlansCheck and NinthCheckBox choose one of three queries: both checked, plans
                ' only, or ninth only. With neither checked no table is filled, which is why later
                ' code checks whether the table exists or tests PlansCheck first.
                If (Me.NinthCheckBox.Checked And Me.PlansCheck.Checked) Then
                    SharedState.gg_ad = New OleDb.OleDbDataAdapter(TextTables.GetString(741582130) & _documentId & Lookup.LookupTables.GetString(741582275), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(ds_informe, Lookup.DelimiterTable.GetString(741581661))
                ElseIf (Me.PlansCheck.Checked) Then
                    SharedState.gg_ad = New OleDb.OleDbDataAdapter(Lookup.Delimiters.GetString(741582328) & _documentId & Tables.GetString(741582264), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(ds_informe, LookupTables3.GetString(741581575))
                ElseIf (Me.NinthCheckBox.Checked) Then
                    SharedState.gg_ad = New OleDb.OleDbDataAdapter(LookupTables.GetString(741582218) & _documentId & Lookup.Delimiters.GetString(741582329), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(ds_informe, Lexicon.GetString(741582301))
                End If


                If ds_informe.Tables.Contains(Lookup.Delimiters.GetString(741581657)) Then
                    ' Every row of the table gets its image decompressed and resized against the
                    ' form's DPI. A row whose data decompresses to Nothing is left as loaded.
                    For Each drEmp As DataRow In ds_informe.Tables(Lexicon.GetString(741582301)).Rows
                        Dim arrEmp() As Byte = DataLayer.DL_General.descomprimir(drEmp.Item(SymbolTable.GetString(741582132)))
                        If Not arrEmp Is Nothing Then
                            Dim dibujo As Graphics = Me.CreateGraphics()
                            Dim imagen As Image
                            Using memImagen As New MemoryStream(arrEmp)
                                imagen = New Bitmap(Image.FromStream(memImagen))
                            End Using
                            Dim int_ancho As Integer, int_alto As Integer
                            If ShowHeaderOnAllPagesCheck.Checked Then
                                ' The target size is the product of a fixed inch value and the
                                ' DPI, rounded, then scaled by 0.72 when the header repeats on all
                                ' pages, or by 0.84 otherwise. At 96 DPI the width is
                                ' CInt(8.2677...*96) = 794, which gives 572 or 667, and the height
                                ' is 1123, which gives 809 or 943.
                                int_ancho = CInt(CInt(8.26771653543307 * dibujo.DpiX) * 0.72)
                                int_alto = CInt(CInt(11.69291338582677 * dibujo.DpiY) * 0.72)
                            Else
                                int_ancho = CInt(CInt(8.26771653543307 * dibujo.DpiX) * 0.84)
                                int_alto = CInt(CInt(11.69291338582677 * dibujo.DpiY) * 0.84)
                            End If

                            ' The resized image is stored first. Then AddTop is applied with
                            ' int_alto, reading and writing one column pair when the header
                            ' repeats and another pair when it does not.
                            drEmp.Item(TextTables.GetString(741582280)) = DataLayer.DL_General.redimensionarImagen(CStr(drEmp(Lookup.Delimiters.GetString(741582326))), drEmp.Item(LookupTables2.GetString(741582083)).ToString, imagen, int_ancho, int_alto, dibujo)
                            If ShowHeaderOnAllPagesCheck.Checked Then
                                drEmp.Item(SymbolTable.GetString(741582132)) = DataLayer.DL_General.AddTop(drEmp.Item(Lexicon.GetString(741581702)), int_alto)
                            Else
                                drEmp.Item(TextTables.GetString(741582280)) = DataLayer.DL_General.AddTop(drEmp.Item(Lookup.Delimiters.GetString(741582298)), int_alto)
                            End If
                            ' The Graphics object was created only to read DpiX and DpiY, and it
                            ' is disposed once this row's image has been processed.
                            dibujo.Dispose()


                        End If
                    Next
                End If

                ' Each of these blocks reads the first row of a table only after checking that the
                ' table has rows, so empty tables leave the String.Empty defaults for the viewer
                ' form.
                If ds_informe.Tables(Lookup.Delimiters.GetString(741582150)).Rows.Count > 0 Then
                    presupuestoHojaAcabado = ds_informe.Tables(Lookup.Delimiters.GetString(741582150)).Rows(0).Item(Lookup.DelimiterTable.GetString(741581466)).ToString
                    numeroPaginasHojaAcabados = ds_informe.Tables(SymbolTable.GetString(741581135)).Rows(0).Item(Tables.GetString(741581262)).ToString
                End If

                If ds_informe.Tables(Lookup.Delimiters.GetString(741580919)).Rows.Count > 0 Then
                    datoElementosCalculados = ds_informe.Tables(Lookup.Delimiters.GetString(741580919)).Rows(0).Item(Lookup.DelimiterTable.GetString(741581216)).ToString
                End If

                If ds_informe.Tables(SymbolTable.GetString(741580914)).Rows.Count > 0 Then
                    presupuestoIntroduccion = ds_informe.Tables(LookupTables3.GetString(741581545)).Rows(0).Item(Lookup.LookupTables.GetString(741580959)).ToString
                    presupuestoConclusiones = ds_informe.Tables(TextTables.GetString(741580812)).Rows(0).Item(LookupTables.GetString(741580833)).ToString
                    presupuestoAnotacionesMedicion = ds_informe.Tables(LookupTables3.GetString(741581545)).Rows(0).Item(Lookup.LookupTables.GetString(741581476)).ToString
                End If

                ' The background image, when present and not DBNull, is decoded, resized by
                ' redimensionarImagenContenedor to fit 250 by 135 at the form's DPI, re-encoded as
                ' BMP, and written back into the same row. The report therefore receives the
                ' resized bytes.
                If ds_informe.Tables(TextTables.GetString(741580812)).Rows.Count > 0 AndAlso Not IsDBNull(ds_informe.Tables(Tables.GetString(741580819)).Rows(0).Item(LookupTables2.GetString(741581431))) Then
                    Dim imagenFondo() As Byte = CType(ds_informe.Tables(Lookup.LookupTables.GetString(741580953)).Rows(0).Item(Lookup.Delimiters.GetString(741582222)), Byte())
                    Dim image1 As Image
                    Using streamFondo As New MemoryStream(imagenFondo)
                        image1 = New Bitmap(Image.FromStream(streamFondo))
                    End Using
                    image1 = DataLayer.DL_General.redimensionarImagenContenedor(image1, 250, 135, CInt(Me.CreateGraphics().DpiX))
                    Dim bmp As New Bitmap(image1, image1.Size)
                    Dim memoryStreamRed As New MemoryStream


                    bmp.Save(memoryStreamRed, System.Drawing.Imaging.ImageFormat.Bmp)
                    imagenFondo = memoryStreamRed.ToArray()
                    ds_informe.Tables(Lookup.LookupTables.GetString(741580953)).Rows(0).Item(Lookup.Delimiters.GetString(741582222)) = imagenFondo
                End If


                PrintWorker.ReportProgress(60)
                ' The viewer form receives the document id as text along with the strings gathered
                ' above. Its title is set from a looked-up value.
                Dim formularioVisualizacionDocumento As New frmImprimir(CStr(_documentId), numeroPaginasHojaAcabados, presupuestoHojaAcabado, datoElementosCalculados, presupuestoIntroduccion, presupuestoConclusiones, presupuestoAnotacionesMedicion)
                formularioVisualizacionDocumento.Text = LookupTables2.GetString(741582111)
                Dim listado_presupuesto As New listadoPedido

                ' The report is bound to ds_informe after every table, including the sorted lines
                ' table, has been added. Tables added after this call would not be part of the
                ' report's data.
                listado_presupuesto.SetDataSource(ds_informe)
                ' Each parameter is a ParameterField holding one ParameterDiscreteValue, collected
                ' here and assigned to the viewer's ParameterFieldInfo further down. The first ten
                ' are also set directly on the report document with SetParameterValue.
                Dim parameterFieldsInformeActual As CrystalDecisions.Shared.ParameterFields = New ParameterFields()
                Dim pfColores As New ParameterField()
                Dim pdvColores As New ParameterDiscreteValue()
                Dim pfSumatorios As New ParameterField()
                Dim pdvSumatorios As New ParameterDiscreteValue()
                Dim pfPiePagina As New ParameterField()
                Dim pdvPiePagina As New ParameterDiscreteValue()
                Dim pfMostrarNotas As New ParameterField()
                Dim pdvMostrarNotas As New ParameterDiscreteValue()
                Dim pfMostrarEspecial As New ParameterField()
                Dim pdvMostrarEspecial As New ParameterDiscreteValue()
                Dim pfMostrarResumen As New ParameterField()
                Dim pdvMostrarResumen As New ParameterDiscreteValue()
                Dim pfMostrarMedicion As New ParameterField()
                Dim pdvMostrarMedicion As New ParameterDiscreteValue()
                Dim pfMostrarImagenes As New ParameterField()
                Dim pdvMostrarImagenes As New ParameterDiscreteValue()
                Dim pfMostrarPrecio As New ParameterField()
                Dim pdvMostrarPrecio As New ParameterDiscreteValue()
                Dim pfMostrarAcabados As New ParameterField()
                Dim pdvMostrarAcabados As New ParameterDiscreteValue()
                Dim pfMostrarResumenCapitulos As New ParameterField()
                Dim pdvMostrarResumenCapitulos As New ParameterDiscreteValue()
                Dim pfValPrint As New ParameterField()
                Dim pdvValPrint As New ParameterDiscreteValue()
                Dim pfFechaTarifa As New ParameterField()
                Dim pdvFechaTarifa As New ParameterDiscreteValue()
                Dim pfMostrarSecundario As New ParameterField()
                Dim pdvMostrarSecundario As New ParameterDiscreteValue()
                Dim pfLogueado As New ParameterField()
                Dim pdvLogueado As New ParameterDiscreteValue()
                Dim pfSoloEnteros As New ParameterField()
                Dim pdvSoloEnteros As New ParameterDiscreteValue()
                Dim pfCosteTotal As New ParameterField()
                Dim pdvCosteTotal As New ParameterDiscreteValue()
                Dim pfCosteManoObra As New ParameterField()
                Dim pdvCosteManoObra As New ParameterDiscreteValue()
                Dim pfIncrementos As New ParameterField()
                Dim pdvIncrementos As New ParameterDiscreteValue()
                Dim pfIva As New ParameterField()
                Dim pdvIva As New ParameterDiscreteValue()
                Dim pfCabeceraTodasPaginas As New ParameterField()
                Dim pdvCabeceraTodasPaginas As New ParameterDiscreteValue()
                Dim pfSimboloTotales As New ParameterField()
                Dim pdvSimboloTotales As New ParameterDiscreteValue()
                Dim pfSeparadorDecimal As New ParameterField()
                Dim pdvSeparadorDecimal As New ParameterDiscreteValue()
                Dim pfSeparadorMiles As New ParameterField()
                Dim pdvSeparadorMiles As New ParameterDiscreteValue()
                Dim pfResumenAcabados As New ParameterField()
                Dim pdvResumenAcabados As New ParameterDiscreteValue()
                Dim pfNegrita As New ParameterField()
                Dim pdvNegrita As New ParameterDiscreteValue()
                Dim pfMostrarHojaCapitulo As New ParameterField()
                Dim pdvMostrarHojaCapitulo As New ParameterDiscreteValue()
                Dim pf_unidades_linea As New ParameterField()
                Dim pdvUnidadesLinea As New ParameterDiscreteValue()

                PrintWorker.ReportProgress(70)

                pfColores.ParameterFieldName = LookupTables2.GetString(741581557)
                Dim colorAzul As Boolean = ShowCatalogCheck.Checked
                pdvColores.Value = colorAzul
                pfColores.CurrentValues.Add(pdvColores)
                parameterFieldsInformeActual.Add(pfColores)
                ' ShowCatalogCheck supplies this first flag. It is sent to the report both through
                ' the collection and by name through SetParameterValue.
                listado_presupuesto.SetParameterValue(Lookup.DelimiterTable.GetString(741582094), colorAzul)

                pfSumatorios.ParameterFieldName = Lookup.Delimiters.GetString(741582197)
                Dim ocultarDecisiones As Boolean = ShowReferenceCheck.Checked
                pdvSumatorios.Value = ocultarDecisiones
                pfSumatorios.CurrentValues.Add(pdvSumatorios)
                parameterFieldsInformeActual.Add(pfSumatorios)
                listado_presupuesto.SetParameterValue(LookupTables.GetString(741581641), ocultarDecisiones)

                pfPiePagina.ParameterFieldName = TextTables.GetString(741582277)
                Dim cadena As String = TextTables.GetString(741582274)
                ' ShowReferenceCheck chooses the footer text. The collection receives the text
                ' translated by traducir, while SetParameterValue receives cadena untranslated.
                If ShowReferenceCheck.Checked Then
                    cadena = TextTables.GetString(741582275)
                Else
                    cadena = Lexicon.GetString(741581819)
                End If

                pdvPiePagina.Value = DataLayer.DL_General.traducir(cadena)
                pfPiePagina.CurrentValues.Add(pdvPiePagina)
                parameterFieldsInformeActual.Add(pfPiePagina)
                listado_presupuesto.SetParameterValue(Lookup.Delimiters.GetString(741582220), cadena)

                pfMostrarNotas.ParameterFieldName = LookupTables.GetString(741582238)
                Dim mostrarNotas As Boolean = ShowNotesCheck.Checked
                pdvMostrarNotas.Value = mostrarNotas
                pfMostrarNotas.CurrentValues.Add(pdvMostrarNotas)
                parameterFieldsInformeActual.Add(pfMostrarNotas)
                listado_presupuesto.SetParameterValue(LookupTables3.GetString(741580807), mostrarNotas)

                pfMostrarEspecial.ParameterFieldName = LookupTables2.GetString(741581533)
                ' This flag is converted to a String with CStr, so the report gets "True" or
                ' "False" text rather than a Boolean.
                Dim mostrarEspecial As String = CStr(ShowSpecialCheck.Checked)
                pdvMostrarEspecial.Value = mostrarEspecial
                pfMostrarEspecial.CurrentValues.Add(pdvMostrarEspecial)
                parameterFieldsInformeActual.Add(pfMostrarEspecial)
                listado_presupuesto.SetParameterValue(Lookup.DelimiterTable.GetString(741581562), mostrarEspecial)

                pfMostrarResumen.ParameterFieldName = SymbolTable.GetString(741582284)
                Dim mostrarResumen As Boolean = SummaryOnlyCheck.Checked
                pdvMostrarResumen.Value = mostrarResumen
                pfMostrarResumen.CurrentValues.Add(pdvMostrarResumen)
                parameterFieldsInformeActual.Add(pfMostrarResumen)
                listado_presupuesto.SetParameterValue(Lookup.LookupTables.GetString(741582295), mostrarResumen)

                pfMostrarMedicion.ParameterFieldName = LookupTables3.GetString(741582197)
                Dim mostrarMedicion As Boolean = ShowMeasurementCheck.Checked
                pdvMostrarMedicion.Value = mostrarMedicion
                pfMostrarMedicion.CurrentValues.Add(pdvMostrarMedicion)
                parameterFieldsInformeActual.Add(pfMostrarMedicion)
                listado_presupuesto.SetParameterValue(Lexicon.GetString(741582210), mostrarMedicion)

                pfMostrarImagenes.ParameterFieldName = Lookup.DelimiterTable.GetString(741582134)
                Dim mostrarImagenes As Boolean = ShowImageElementsCheck.Checked
                pdvMostrarImagenes.Value = mostrarImagenes
                pfMostrarImagenes.CurrentValues.Add(pdvMostrarImagenes)
                parameterFieldsInformeActual.Add(pfMostrarImagenes)
                listado_presupuesto.SetParameterValue(SymbolTable.GetString(741582283), mostrarImagenes)

                pfMostrarPrecio.ParameterFieldName = LookupTables.GetString(741581662)
                Dim mostrarPrecio As Boolean = ShowPriceCheck.Checked
                pdvMostrarPrecio.Value = mostrarPrecio
                pfMostrarPrecio.CurrentValues.Add(pdvMostrarPrecio)
                parameterFieldsInformeActual.Add(pfMostrarPrecio)
                listado_presupuesto.SetParameterValue(LookupTables3.GetString(741581676), mostrarPrecio)

                pfMostrarAcabados.ParameterFieldName = LookupTables2.GetString(741581751)
                Dim mostrarAcabados As Boolean = ShowFinishesCheck.Checked
                pdvMostrarAcabados.Value = mostrarAcabados
                pfMostrarAcabados.CurrentValues.Add(pdvMostrarAcabados)
                parameterFieldsInformeActual.Add(pfMostrarAcabados)
                listado_presupuesto.SetParameterValue(Lookup.DelimiterTable.GetString(741582135), mostrarAcabados)

                Dim mostrarResumenCapitulos As Boolean = PlansCheck.Checked
                ' Chapter summaries are turned off when the plans table came back empty. AndAlso
                ' matters here: with PlansCheck unchecked that table may not exist, and
                ' short-circuiting keeps it from being looked up.
                If mostrarResumenCapitulos AndAlso ds_informe.Tables(Lexicon.GetString(741582301)).Rows.Count = 0 Then
                    mostrarResumenCapitulos = False
                End If
                pfMostrarResumenCapitulos.ParameterFieldName = Lookup.Delimiters.GetString(741582217)
                pdvMostrarResumenCapitulos.Value = mostrarResumenCapitulos
                pfMostrarResumenCapitulos.CurrentValues.Add(pdvMostrarResumenCapitulos)
                parameterFieldsInformeActual.Add(pfMostrarResumenCapitulos)
                listado_presupuesto.SetParameterValue(Lookup.DelimiterTable.GetString(741582132), mostrarResumenCapitulos)

                ' FourthCheckBox takes precedence. Otherwise unidadPresupuesto decides between two
                ' pairs of labels, and ShowTotalWithTaxCheck picks the with-tax or without-tax
                ' label within the chosen pair.
                Dim val_Print As String = LookupTables3.GetString(741581135)
                If FourthCheckBox.Checked Then
                    val_Print = LookupTables3.GetString(741581898)
                ElseIf (unidadPresupuesto = 0) Then
                    If (ShowTotalWithTaxCheck.CheckState = CheckState.Checked) Then
                        val_Print = Lookup.LookupTables.GetString(741582291)
                    Else
                        val_Print = LookupTables3.GetString(741581896)
                    End If

                Else
                    If (ShowTotalWithTaxCheck.CheckState = CheckState.Checked) Then
                        val_Print = Lookup.DelimiterTable.GetString(741582131)
                    Else
                        val_Print = Lookup.Delimiters.GetString(741582212)
                    End If

                End If
                pfValPrint.ParameterFieldName = Lookup.LookupTables.GetString(741582289)
                pdvValPrint.Value = val_Print
                pfValPrint.CurrentValues.Add(pdvValPrint)
                parameterFieldsInformeActual.Add(pfValPrint)
                listado_presupuesto.SetParameterValue(SymbolTable.GetString(741582278), val_Print)

                pfFechaTarifa.ParameterFieldName = Lookup.LookupTables.GetString(741582318)
                Dim valorFecha As String = fechaSistema.ToString()
                pdvFechaTarifa.Value = valorFecha
                pfFechaTarifa.CurrentValues.Add(pdvFechaTarifa)
                parameterFieldsInformeActual.Add(pfFechaTarifa)
                listado_presupuesto.SetParameterValue(LookupTables.GetString(741582232), valorFecha)

                pfMostrarSecundario.ParameterFieldName = LookupTables3.GetString(741581894)
                Dim mostrarSecundario As Boolean = SecondaryCheckBox.Checked
                pdvMostrarSecundario.Value = mostrarSecundario
                pfMostrarSecundario.CurrentValues.Add(pdvMostrarSecundario)
                parameterFieldsInformeActual.Add(pfMostrarSecundario)
                listado_presupuesto.SetParameterValue(Lexicon.GetString(741582239), mostrarSecundario)

                ' The logged-in flag is False when the table has no rows or when the first row's
                ' value is DBNull or Nothing. It is passed as a String, so the report gets "True"
                ' or "False".
                Dim logueado As Boolean = True
                If ds_informe.Tables(Lookup.LookupTables.GetString(741580953)).Rows.Count = 0 Then
                    logueado = False
                Else
                    If ds_informe.Tables(LookupTables.GetString(741580825)).Rows(0)(SymbolTable.GetString(741582279)) Is DBNull.Value Then
                        logueado = False
                    ElseIf ds_informe.Tables(LookupTables.GetString(741580825)).Rows(0)(SymbolTable.GetString(741582279)) Is Nothing Then
                        logueado = False
                    End If

                End If

                ' From here on, parameters go only into the viewer's collection; the report
                ' document gets no SetParameterValue calls for them.
                pfLogueado.ParameterFieldName = Lexicon.GetString(741582234)
                Dim valorLogueado As String = logueado
                pdvLogueado.Value = valorLogueado
                pfLogueado.CurrentValues.Add(pdvLogueado)
                parameterFieldsInformeActual.Add(pfLogueado)

                pfSoloEnteros.ParameterFieldName = LookupTables2.GetString(741582102)
                Dim valorSoloEnteros As String = SharedState.gg_soloEnteros
                pdvSoloEnteros.Value = valorSoloEnteros
                pfSoloEnteros.CurrentValues.Add(pdvSoloEnteros)
                parameterFieldsInformeActual.Add(pfSoloEnteros)

                ' Both totals are read from first rows, converted to Decimal, passed through
                ' redondeo with -1 and then soloEnteros, and turned into text. An empty table or a
                ' DBNull value throws here and ends in the handler below.
                Dim costeManoObraRedondeado As String = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(ds_informe.Tables(Lookup.Delimiters.GetString(741580919)).Rows(0)(Lookup.DelimiterTable.GetString(741581073))), -1)))
                Dim costeTotalRedondeado As String = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(ds_informe.Tables(Tables.GetString(741581490)).Rows(0)(LookupTables2.GetString(741581082))), -1)))

                pfCosteTotal.ParameterFieldName = LookupTables2.GetString(741582103)
                Dim valorCosteTotal As String = costeTotalRedondeado
                pdvCosteTotal.Value = valorCosteTotal
                pfCosteTotal.CurrentValues.Add(pdvCosteTotal)
                parameterFieldsInformeActual.Add(pfCosteTotal)

                pfCosteManoObra.ParameterFieldName = LookupTables2.GetString(741582100)
                Dim valorCosteManoObra As String = costeManoObraRedondeado
                pdvCosteManoObra.Value = valorCosteManoObra
                pfCosteManoObra.CurrentValues.Add(pdvCosteManoObra)
                parameterFieldsInformeActual.Add(pfCosteManoObra)

                pfIncrementos.ParameterFieldName = LookupTables2.GetString(741582101)
                Dim valorIncrementos As Boolean = hayIncrementos
                pdvIncrementos.Value = valorIncrementos
                pfIncrementos.CurrentValues.Add(pdvIncrementos)
                parameterFieldsInformeActual.Add(pfIncrementos)

                pfIva.ParameterFieldName = Lexicon.GetString(741582230)
                Dim textoIva As String
                ' A blank VAT box falls back to a looked-up default. Text longer than two
                ' characters is capitalised unless its upper-case form matches a looked-up
                ' exception, so "vat rate" becomes "Vat rate", while "ab" stays as typed.
                If VatTextBox.Text.Trim().Length > 0 Then
                    textoIva = VatTextBox.Text.Trim()
                    If textoIva.Trim().Length > 2 Then
                        If textoIva.Trim().ToUpper() <> Lookup.DelimiterTable.GetString(741581084) Then
                            textoIva = CStr(textoIva(0)).ToUpper() & textoIva.Substring(1).ToLower()
                        End If
                    End If
                Else
                    textoIva = SymbolTable.GetString(741581067)
                End If
                pdvIva.Value = textoIva
                pfIva.CurrentValues.Add(pdvIva)
                parameterFieldsInformeActual.Add(pfIva)

                pfCabeceraTodasPaginas.ParameterFieldName = LookupTables3.GetString(741581892)
                pdvCabeceraTodasPaginas.Value = ShowHeaderOnAllPagesCheck.Checked
                pfCabeceraTodasPaginas.CurrentValues.Add(pdvCabeceraTodasPaginas)
                parameterFieldsInformeActual.Add(pfCabeceraTodasPaginas)

                pfSimboloTotales.ParameterFieldName = Lookup.DelimiterTable.GetString(741582287)
                ' The totals symbol is looked-up text joined to the combo box's selected item.
                ' When nothing is selected, VB's & operator treats the Nothing item as an empty
                ' string.
                pdvSimboloTotales.Value = Tables.GetString(741581186) & TotalsSymbolComboBox.SelectedItem
                pfSimboloTotales.CurrentValues.Add(pdvSimboloTotales)
                parameterFieldsInformeActual.Add(pfSimboloTotales)

                pfSeparadorDecimal.ParameterFieldName = Lookup.LookupTables.GetString(741582315)
                Dim separadorDecimal As String = SharedState.gg_separador_decimal
                pdvSeparadorDecimal.Value = separadorDecimal
                pfSeparadorDecimal.CurrentValues.Add(pdvSeparadorDecimal)
                parameterFieldsInformeActual.Add(pfSeparadorDecimal)

                pfSeparadorMiles.ParameterFieldName = Lexicon.GetString(741582231)
                Dim separadorMiles As String = SharedState.gg_separador_miles
                pdvSeparadorMiles.Value = separadorMiles
                pfSeparadorMiles.CurrentValues.Add(pdvSeparadorMiles)
                parameterFieldsInformeActual.Add(pfSeparadorMiles)

                pfResumenAcabados.ParameterFieldName = SymbolTable.GetString(741582276)
                pdvResumenAcabados.Value = strResumen
                pfResumenAcabados.CurrentValues.Add(pdvResumenAcabados)
                parameterFieldsInformeActual.Add(pfResumenAcabados)

                pfNegrita.ParameterFieldName = Lookup.Delimiters.GetString(741582211)
                Dim textoNegrita As Boolean = BoldTextCheck.Checked
                pdvNegrita.Value = textoNegrita
                pfNegrita.CurrentValues.Add(pdvNegrita)
                parameterFieldsInformeActual.Add(pfNegrita)

                pfMostrarHojaCapitulo.ParameterFieldName = LookupTables.GetString(741582231)
                Dim mostrarHojaCapitulo As Boolean = FinishesSummaryCheck.Checked
                pdvMostrarHojaCapitulo.Value = mostrarHojaCapitulo
                pfMostrarHojaCapitulo.CurrentValues.Add(pdvMostrarHojaCapitulo)
                parameterFieldsInformeActual.Add(pfMostrarHojaCapitulo)

                pf_unidades_linea.ParameterFieldName = LookupTables3.GetString(741581893)
                Dim unidadesLinea As String = SharedState.gg_simbolo_moneda
                pdvUnidadesLinea.Value = unidadesLinea
                pf_unidades_linea.CurrentValues.Add(pdvUnidadesLinea)
                parameterFieldsInformeActual.Add(pf_unidades_linea)

                ' The PDF export goes to this path under the temporary folder. ExportToDisk writes
                ' the file at the end, after the viewer is shown.
                Dim rutaFicheroAdjunto As String = Path.Combine(SharedState.gg_rutaTmpLanneRix, SharedState.gg_fichero_adjunto)

                ' The parameter collection is assigned before the report becomes the viewer's
                ' source, and fonts are applied to the report before it is handed over.
                formularioVisualizacionDocumento.ReportViewer.ParameterFieldInfo = parameterFieldsInformeActual
                ApplyReportFonts(listado_presupuesto)
                formularioVisualizacionDocumento.ReportViewer.ReportSource = listado_presupuesto
                formularioVisualizacionDocumento.ReportViewer.EnableToolTips = False
                Dim rpDinamicoRE As CrystalDecisions.CrystalReports.Engine.ReportDocument
                Dim rpUnidad As CrystalDecisions.CrystalReports.Engine.SubreportObject

                Dim foNuevaAltura As CrystalDecisions.CrystalReports.Engine.FieldObject

                ' The height given to two fields of a subreport depends on whether the header
                ' repeats on all pages, just as the image scale factor above does.
                Dim altura As Integer
                If ShowHeaderOnAllPagesCheck.Checked Then
                    altura = 12797
                Else
                    altura = 14817
                End If

                ' The subreport object is found by name in the main report and opened by its
                ' subreport name. Its two field objects are then cast to FieldObject, and a
                ' missing name or a different object type throws into the handler.
                rpUnidad = CType(listado_presupuesto.ReportDefinition.ReportObjects(Lexicon.GetString(741581151)), CrystalDecisions.CrystalReports.Engine.SubreportObject)
                rpDinamicoRE = rpUnidad.OpenSubreport(rpUnidad.SubreportName)

                foNuevaAltura = CType(rpDinamicoRE.ReportDefinition.ReportObjects(LookupTables2.GetString(741582098)), CrystalDecisions.CrystalReports.Engine.FieldObject)
                foNuevaAltura.Height = altura
                foNuevaAltura = CType(rpDinamicoRE.ReportDefinition.ReportObjects(SymbolTable.GetString(741582277)), CrystalDecisions.CrystalReports.Engine.FieldObject)
                foNuevaAltura.Height = altura

                PrintWorker.ReportProgress(80)
                ' DataLayer.DL_General.liberaMemoria is called here and again after the export.
                ' The progress bar is hidden before the viewer opens, although PrintWorker still
                ' receives the 90 and 100 steps afterwards.
                DataLayer.DL_General.liberaMemoria()
                PrintProgressBar.Visible = False
                listado_presupuesto.PrintOptions.PaperOrientation = PaperOrientation.Portrait
                ' The viewer's texts are translated, and the report type and report object are
                ' stored on the viewer form before Show. Show returns immediately, so the export
                ' below runs while the viewer is open.
                TranslateReportTexts(formularioVisualizacionDocumento, LookupTables2.GetString(741580962))
                formularioVisualizacionDocumento.g_tipo_Listado = Lookup.LookupTables.GetString(741582312)
                formularioVisualizacionDocumento.g_listadoPedido = listado_presupuesto
                formularioVisualizacionDocumento.Show()
                PrintWorker.ReportProgress(90)
                ' The same report document shown in the viewer is exported to PDF at
                ' rutaFicheroAdjunto. An error here is logged, but the viewer stays open.
                listado_presupuesto.ExportToDisk(ExportFormatType.PortableDocFormat, rutaFicheroAdjunto)
                DataLayer.DL_General.liberaMemoria()
                PrintWorker.ReportProgress(100)

            Catch ex As Exception
                ' Every exception is logged with the failing method's name and the full exception
                ' text, and it is not rethrown. A failure after Show leaves the viewer open, and
                ' progress may stop short of 100.
                DataLayer.DL_General.escribirFicheroLog(Tables.GetString(741581138) & ex.TargetSite.Name & TextTables.GetString(741581152) & ex.ToString())
            End Try
        End Sub

    End Class
End Namespace
