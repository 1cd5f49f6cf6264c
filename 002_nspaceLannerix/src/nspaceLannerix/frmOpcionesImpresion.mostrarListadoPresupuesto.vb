' Builds a report preview for the document in _documentId with a Crystal Reports document, and
' shows it in the frmImprimir viewer. mostrarListadoPresupuesto loads rows over the shared OleDb
' connection. It rebuilds item and component rows into a new in-memory table, adding group header
' rows, catalog images and assembled description text. It then fills more tables and resizes logo
' and plan images. The form's checkbox states steer each stage and are finally turned into report
' parameters set on the viewer. Progress goes to PrintWorker, and any exception is only written to
' the log file.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports nspaceLannerix.AppGlobals
Imports nspaceLannerix.AppStrings

Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits Form

    ''' <summary>
    ''' Needs _documentId set and a PrintWorker that reports progress, because
    ''' BackgroundWorker.ReportProgress throws when progress reporting is off. The shared fields
    ''' AppData.gg_ad and AppData.gg_cnCatalogo are overwritten as the method runs and are left
    ''' holding the last adapter and catalog connection. The two row passes share nivel_sup,
    ''' primero, ar_tempElem and descripcion, so the second pass must follow the first: it carries
    ''' on the level tracking and skips groups that already have a header row.
    ''' </summary>
    Public Sub mostrarListadoPresupuesto()
        ' All these locals start from lookup texts. Several are reassigned before use, so the
        ' starting values matter only on paths that never assign them, such as importeDto when the
        ' stored discount is not positive.
        Dim importeDto As String = MiscTexts.Lookup(741581142)
        Dim porcentajeDto As String = ErrorTexts.GetString(741581146)
        Dim textoMedidaElemento As String = TitleTexts.GetString(741581151)
        Dim textoNotaElemento As String = PromptTexts.GetString(741581147)
        Dim textoAcabado As String = PromptTexts.GetString(741581147)
        Dim textoMedida As String = ConfigTexts.GetString(741581135)
        Dim textoNota As String = TitleTexts.GetString(741581151)
        ' primero starts True and turns False the first time a row brings a level different from
        ' an already positive nivel_sup. Example: levels 3, 3, 5 set nivel_sup to 3, leave it
        ' alone on the second 3, and then the 5 finds nivel_sup 3 > 0 and clears primero. If all
        ' levels are equal, or only one row has a level, it stays True and goes to the report that
        ' way.
        Dim primero As Boolean = True
        Dim nivel_sup As Double = 0
        ' mostrarDetalle is set only in the first row pass, as soon as a row enters the
        ' chapter-text block while TwelfthCheckBox is checked, whether or not any detail text is
        ' then appended. It ends up as a report parameter.
        Dim mostrarDetalle As Boolean = False
        Dim textoVisuales As String = QueryTexts.GetString(741581135)
        Dim resumenAcabados As String = MessageTexts.GetString(741581149)
        Dim existeVarios As Boolean = False
        ' calcularDto stays True unless a positive stored discount amount is used in place of a
        ' percentage, and it is passed to the report unchanged.
        Dim calcularDto As Boolean = True
        Dim descripcion As String
        Dim separador As String
        Try
            ' gg_cnLanneRix is a shared connection. It is opened only when closed and is not
            ' closed in this method.
            If AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                AppData.gg_cnLanneRix.Open()
            End If

            ' rePresupuesto is the report that becomes the viewer's source. reVUTexto opens a
            ' subreport under the same lookup key used later to find the SubreportObject whose
            ' field heights are set.
            Dim rePresupuesto As New listadoPresupuesto
            Dim reVUTexto As CrystalDecisions.CrystalReports.Engine.ReportDocument
            reVUTexto = rePresupuesto.OpenSubreport(LabelTexts.GetString(741581151))

            Dim dsDatosPresupuesto As New DataSet
            ' The document id is appended to the query text as a string. The result fills the
            ' header dataset that finally becomes the report's data source. If the table checked
            ' below has no rows, an information message is shown and the method returns before any
            ' progress is reported.
            AppData.gg_ad = New OleDbDataAdapter(SqlTexts.GetString(741581069) & CStr(_documentId), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsDatosPresupuesto, PromptTexts.GetString(741581579))
            If dsDatosPresupuesto.Tables(LabelTexts.GetString(741581688)).Rows.Count = 0 Then
                DataLayer.DL_General.Msg(MessageTexts.GetString(741582181), ConfigTexts.GetString(741582114), DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, QueryTexts.GetString(741581135), 0, True)
                Exit Sub
            End If
            ' Progress rises through 10, 20, 30, 35, 40, 40, 50, 60, 70, 80 and 100.
            ' PrintProgressBar is hidden only on the path that reaches the viewer, so after an
            ' exception it stays as it was.
            PrintWorker.ReportProgress(10)

            Dim dsDatosVistaUnione As New DataSet
            ' A second dataset holds the item rows of the same document, queried with the document
            ' id placed between two lookup texts. Both passes below edit these rows in place
            ' before copying them into the new table.
            AppData.gg_ad = New OleDbDataAdapter(ErrorTexts.GetString(741582294) & CStr(_documentId) & LabelTexts.GetString(741580873), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsDatosVistaUnione, PromptTexts.GetString(741582160))

            ' ar_tempCapituloCompleto records the keys already renumbered. Each key therefore
            ' starts only one renumbering run, even when many rows share it.
            Dim ar_tempCapituloCompleto As New ArrayList
            Dim num_capitulo As Integer
            For Each drwUnion As DataRow In dsDatosVistaUnione.Tables(LabelTexts.GetString(741582160)).Rows
                If drwUnion(MessageTexts.GetString(741581260)).ToString.Trim.Length > 0 AndAlso Not ar_tempCapituloCompleto.Contains(drwUnion(ConfigTexts.GetString(741581248)).ToString.Trim) Then
                    ' Renumbering starts at this row's number. Each row returned by the Select,
                    ' taken in the Select's sort order, gets the next integer. Example: a row
                    ' numbered 4 with three matching rows gives them 5, 6 and 7. The filter is a
                    ' lookup text joined with this row's value.
                    num_capitulo = CInt(drwUnion(LabelTexts.GetString(741581182)))
                    Dim drwHC As DataRow() = dsDatosVistaUnione.Tables(ErrorTexts.GetString(741582296)).Select(CStr(ErrorTexts.GetString(741582292) & drwUnion(CaptionTexts.GetString(741582181))), CaptionTexts.GetString(741582181))
                    For Each drwHzC As DataRow In drwHC
                        num_capitulo += 1
                        ' BeginEdit followed by AcceptChanges commits the new number and marks the
                        ' row unchanged, so the DataSet no longer sees it as a pending change.
                        drwHzC.BeginEdit()
                        drwHzC(ErrorTexts.GetString(741581172)) = num_capitulo
                        drwHzC.AcceptChanges()
                    Next
                    ar_tempCapituloCompleto.Add(drwUnion(QueryTexts.GetString(741581111)).ToString.Trim)
                End If
            Next

            ' The column added here has the same key that the FinishesPositionCheck branch of the
            ' second pass writes descripcion into. That write needs this column to exist on the
            ' rows it edits.
            dsDatosVistaUnione.Tables(TitleTexts.GetString(741581489)).Columns.Add(New DataColumn(LabelTexts.GetString(741582138), Type.GetType(TitleTexts.GetString(741581350))))

            ' dtbVistaUnionesTextoFactur collects the report's item rows: group header rows built
            ' with NewRow, and item rows copied with ImportRow. ImportRow fills columns by name,
            ' so only the 34 columns declared below are kept from the item rows, and values in any
            ' other source column are dropped.
            Dim dtbVistaUnionesTextoFactur As New DataTable(TitleTexts.GetString(741581140))

            PrintWorker.ReportProgress(20)

            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MiscTexts.Lookup(741581159), Type.GetType(PromptTexts.GetString(741581180))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(SqlTexts.GetString(741581189), Type.GetType(ErrorTexts.GetString(741581068))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(CaptionTexts.GetString(741581268), Type.GetType(QueryTexts.GetString(741581154))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MessageTexts.GetString(741581103), Type.GetType(ConfigTexts.GetString(741581177))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(TitleTexts.GetString(741581192), Type.GetType(LabelTexts.GetString(741581170))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MiscTexts.Lookup(741581071), Type.GetType(PromptTexts.GetString(741581155))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(SqlTexts.GetString(741581168), Type.GetType(ErrorTexts.GetString(741581068))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(CaptionTexts.GetString(741581168), Type.GetType(QueryTexts.GetString(741581154))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MessageTexts.GetString(741581152), Type.GetType(ConfigTexts.GetString(741581177))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(TitleTexts.GetString(741581285), Type.GetType(LabelTexts.GetString(741581170))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MiscTexts.Lookup(741581070), Type.GetType(PromptTexts.GetString(741581155))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(SqlTexts.GetString(741581293), Type.GetType(ErrorTexts.GetString(741581068))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(CaptionTexts.GetString(741581068), Type.GetType(QueryTexts.GetString(741581154))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MessageTexts.GetString(741581192), Type.GetType(ConfigTexts.GetString(741581177))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(TitleTexts.GetString(741581183), Type.GetType(LabelTexts.GetString(741581173))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MiscTexts.Lookup(741581064), Type.GetType(PromptTexts.GetString(741581180))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(SqlTexts.GetString(741581167), Type.GetType(ErrorTexts.GetString(741581169))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(CaptionTexts.GetString(741581086), Type.GetType(QueryTexts.GetString(741581152))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MessageTexts.GetString(741581070), Type.GetType(ConfigTexts.GetString(741581170))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(TitleTexts.GetString(741581064), Type.GetType(LabelTexts.GetString(741581173))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MiscTexts.Lookup(741581174), Type.GetType(PromptTexts.GetString(741581155))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(SqlTexts.GetString(741581087), Type.GetType(ErrorTexts.GetString(741581169))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(CaptionTexts.GetString(741581137), Type.GetType(QueryTexts.GetString(741581069))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MessageTexts.GetString(741581083), Type.GetType(ConfigTexts.GetString(741581177))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(TitleTexts.GetString(741581086), Type.GetType(LabelTexts.GetString(741581170))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MiscTexts.Lookup(741581072), Type.GetType(PromptTexts.GetString(741581155))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(SqlTexts.GetString(741581060), Type.GetType(ErrorTexts.GetString(741581068))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(CaptionTexts.GetString(741581102), Type.GetType(QueryTexts.GetString(741581154))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MessageTexts.GetString(741581291), Type.GetType(ConfigTexts.GetString(741581177))))
            ' This column is typed directly as a byte array. Every other column's type is resolved
            ' at run time with Type.GetType from a lookup text.
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(TitleTexts.GetString(741581080), GetType(Byte())))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MiscTexts.Lookup(741581110), Type.GetType(PromptTexts.GetString(741581155))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(SqlTexts.GetString(741582177), Type.GetType(ErrorTexts.GetString(741581068))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(CaptionTexts.GetString(741581271), Type.GetType(QueryTexts.GetString(741581152))))
            dtbVistaUnionesTextoFactur.Columns.Add(New DataColumn(MessageTexts.GetString(741580893), Type.GetType(ConfigTexts.GetString(741581177))))

            PrintWorker.ReportProgress(30)

            Dim refVarias As DataRow()
            ' refVarias is the input of the first row pass: rows of the item table chosen by a
            ' lookup filter.
            refVarias = dsDatosVistaUnione.Tables(ConfigTexts.GetString(741582161)).Select(ConfigTexts.GetString(741582131))

            descripcion = LabelTexts.GetString(741581126)
            ' separador is placed between component descriptions in the second pass.
            ' FinishesPositionCheck chooses it, and the same box also decides which column
            ' receives those descriptions.
            If FinishesPositionCheck.Checked Then
                separador = LabelTexts.GetString(741582128)
            Else
                separador = SqlTexts.GetString(741582201)
            End If
            PrintWorker.ReportProgress(35)
            ' ar_tempElem holds the group keys that already have a header row in
            ' dtbVistaUnionesTextoFactur. Both passes share it, so a group met in the first pass
            ' gets no second header in the second pass.
            Dim ar_tempElem As New ArrayList
            For Each rowCap As DataRow In refVarias
                ' The three text parts are reset for every row. A row with no size, note or finish
                ' therefore adds the lookup defaults to descripcion, not the previous row's text.
                textoAcabado = ErrorTexts.GetString(741581146)
                textoMedida = LabelTexts.GetString(741581126)
                textoNota = MiscTexts.Lookup(741581125)

                ' A header row is inserted the first time a non-blank group key is met. It gets
                ' zeros in its counter columns, a 1 in one column, and a position equal to the
                ' computed aggregate minus 1; for example, an aggregate of 5 gives 4.
                ' Convert.ToInt16 throws for values above 32767, and the outer Catch logs that.
                If rowCap(QueryTexts.GetString(741581078)).ToString.Trim.Length > 0 AndAlso Not ar_tempElem.Contains(rowCap(LabelTexts.GetString(741581656)).ToString.Trim) Then
                    Dim coleccion As String = LabelTexts.GetString(741581126)
                    Dim rowReDatosCapitulo As DataRow = dtbVistaUnionesTextoFactur.NewRow
                    rowReDatosCapitulo(ConfigTexts.GetString(741581210)) = rowCap(TitleTexts.GetString(741581154)).ToString.Trim
                    rowReDatosCapitulo(PromptTexts.GetString(741581064)) = rowCap(SqlTexts.GetString(741581267)).ToString.Trim
                    rowReDatosCapitulo(QueryTexts.GetString(741581083)) = rowCap(MessageTexts.GetString(741581174)).ToString.Trim
                    rowReDatosCapitulo(LabelTexts.GetString(741581287)) = 0
                    rowReDatosCapitulo(ConfigTexts.GetString(741581089)) = 0
                    rowReDatosCapitulo(QueryTexts.GetString(741581165)) = 1
                    rowReDatosCapitulo(ErrorTexts.GetString(741581260)) = 0
                    rowReDatosCapitulo(PromptTexts.GetString(741580874)) = 0
                    rowReDatosCapitulo(LabelTexts.GetString(741580891)) = 0
                    rowReDatosCapitulo(ConfigTexts.GetString(741581258)) = 0
                    rowReDatosCapitulo(QueryTexts.GetString(741581091)) = 0
                    rowReDatosCapitulo(ErrorTexts.GetString(741581117)) = SqlTexts.GetString(741581131)
                    Dim refPosProv As Integer = Convert.ToInt16(dsDatosVistaUnione.Tables(QueryTexts.GetString(741582291)).Compute(QueryTexts.GetString(741582304), CaptionTexts.GetString(741582203) + rowCap(ConfigTexts.GetString(741581242)).ToString + MessageTexts.GetString(741581127)))
                    rowReDatosCapitulo(PromptTexts.GetString(741581309)) = refPosProv - 1

                    Dim refGrupo As String
                    ' refGrupo is cut at the first position of AppData.gg_separador_compo.
                    ' Example: with separator "-", "ABC-12" gives "ABC". If the separator is
                    ' missing, IndexOf returns -1, Substring throws, and the whole listing ends in
                    ' the outer Catch.
                    refGrupo = rowCap(MessageTexts.GetString(741580893)).ToString.Substring(0, rowCap(CaptionTexts.GetString(741580869)).ToString.IndexOf(AppData.gg_separador_compo))
                    rowReDatosCapitulo(TitleTexts.GetString(741581192)) = refGrupo
                    Dim di As New DirectoryInfo(AppData.gg_rutaCatalogosLanneRix)
                    Dim referencia As String = rowCap(CaptionTexts.GetString(741581693)).ToString.Trim
                    ' Catalog files in AppData.gg_rutaCatalogosLanneRix are searched with the
                    ' lower-cased reference plus a lookup pattern. A file name that splits into
                    ' exactly three parts on underscores rebuilds coleccion from those parts, with
                    ' lookup texts between them. Names with another part count are ignored, and
                    ' when several files qualify, the last one enumerated wins.
                    Dim filesBuscando As FileInfo() = di.GetFiles(referencia.ToLower + PromptTexts.GetString(741581275))
                    Dim partesNombreFichero() As String = Nothing
                    For Each fi As FileInfo In filesBuscando
                        partesNombreFichero = fi.Name.Split("_"c)
                        If partesNombreFichero.Length = 3 Then
                            coleccion = partesNombreFichero(0).Trim + MessageTexts.GetString(741581108) + partesNombreFichero(1).Trim + TitleTexts.GetString(741581302) + partesNombreFichero(2).Trim
                        End If
                    Next
                    ' The catalog branch runs only when a matching file has changed coleccion.
                    ' AppData.gg_cnCatalogo is replaced with a connection for that collection, a
                    ' scalar query on refGrupo gives the photo name, and the group image is
                    ' fetched and decompressed. If descomprimir returns Nothing, the image column
                    ' is left unset.
                    If coleccion <> PromptTexts.GetString(741581147) Then
                        AppData.gg_cnCatalogo = DataLayer.DL_General.Conexion(coleccion, False)
                        Dim cmdAdapterFotoCa As New OleDbCommand(PromptTexts.GetString(741582282) + refGrupo + SqlTexts.GetString(741582199), AppData.gg_cnCatalogo)
                        Dim nombreFotoSolo As String
                        nombreFotoSolo = CStr(cmdAdapterFotoCa.ExecuteScalar())
                        rowReDatosCapitulo(MiscTexts.Lookup(741581071)) = nombreFotoSolo
                        rowReDatosCapitulo(CaptionTexts.GetString(741582176)) = QueryTexts.GetString(741581135)
                        Dim arBytesImagen As Byte()
                        arBytesImagen = CType(DataLayer.DL_General.getImagenElementoGrupo(coleccion, refGrupo, 0), Byte())
                        arBytesImagen = DataLayer.DL_General.descomprimir(arBytesImagen)
                        If arBytesImagen IsNot Nothing Then
                            rowReDatosCapitulo(ConfigTexts.GetString(741581403)) = arBytesImagen
                        End If
                    Else
                        rowReDatosCapitulo(ErrorTexts.GetString(741581080)) = Nothing
                    End If
                    ' The header row is added before the current item is imported, so in table
                    ' order each group's header comes before its first item.
                    dtbVistaUnionesTextoFactur.Rows.Add(rowReDatosCapitulo)
                    ar_tempElem.Add(rowCap(PromptTexts.GetString(741581030)).ToString.Trim)
                End If

                ' The nested CallByName reads a property of the field and then a property of that
                ' result, both named by lookup texts and resolved late-bound at run time, and
                ' requires the final value to exceed 1. A missing property throws into the outer
                ' Catch. Inside, rows tied to AppData.gg_refLineaTexto have their text columns
                ' rewritten.
                If rowCap(LabelTexts.GetString(741581278)) IsNot DBNull.Value AndAlso CallByName(CallByName(rowCap(PromptTexts.GetString(741581251)), MessageTexts.GetString(741581084), CallType.Get), MessageTexts.GetString(741581085), CallType.Get) > 1 Then
                    If rowCap(CaptionTexts.GetString(741581156)) = CaptionTexts.GetString(741581198) Then
                        ' A text that starts with AppData.gg_refLineaTexto plus a suffix has that
                        ' prefix replaced. A field equal to AppData.gg_refLineaTexto after
                        ' upper-casing and trimming instead resets the column to a lookup text.
                        If CStr(rowCap(SqlTexts.GetString(741581177))).StartsWith(AppData.gg_refLineaTexto + SqlTexts.GetString(741581281)) Then
                            rowCap(ConfigTexts.GetString(741581175)) = CStr(rowCap(TitleTexts.GetString(741581192))).Replace(AppData.gg_refLineaTexto + TitleTexts.GetString(741581141), TitleTexts.GetString(741581151))
                        ElseIf CStr(rowCap(ErrorTexts.GetString(741581036))).ToUpper.Trim = AppData.gg_refLineaTexto Then
                            rowCap(TitleTexts.GetString(741581192)) = LabelTexts.GetString(741581126)
                        End If
                    End If
                    If rowCap(PromptTexts.GetString(741581030)).ToString.Trim.Length > 0 Then
                        rowCap(PromptTexts.GetString(741581251)) = MiscTexts.Lookup(741582171) + CStr(rowCap(ErrorTexts.GetString(741581036)))
                        rowCap(CaptionTexts.GetString(741581092)) = QueryTexts.GetString(741581135)
                    End If
                End If

                Dim textoCapitulo As String = QueryTexts.GetString(741581135)
                ' The chapter text source depends on ShowOriginalSummaryCheck. When it is checked,
                ' one of two columns is used, depending on whether a third is null; otherwise a
                ' fixed column is used. The final text is trimmed and written back to the row
                ' before the import.
                If rowCap(TitleTexts.GetString(741581182)) IsNot DBNull.Value AndAlso CallByName(CallByName(rowCap(MiscTexts.Lookup(741581071)), ConfigTexts.GetString(741581194), CallType.Get), ConfigTexts.GetString(741581014), CallType.Get) > 0 Then
                    If ShowOriginalSummaryCheck.Checked Then
                        If rowCap(SqlTexts.GetString(741581265)) IsNot DBNull.Value Then
                            textoCapitulo = CStr(rowCap(ConfigTexts.GetString(741581391)))
                        Else
                            textoCapitulo = CStr(rowCap(SqlTexts.GetString(741581077)))
                        End If
                    Else
                        textoCapitulo = CStr(rowCap(LabelTexts.GetString(741581086)))
                    End If
                    ' Detail text is appended only when its own field passes the nested property
                    ' check, but mostrarDetalle is set in either case.
                    If TwelfthCheckBox.Checked Then
                        mostrarDetalle = True
                        If rowCap(ConfigTexts.GetString(741581267)) IsNot DBNull.Value AndAlso CallByName(CallByName(rowCap(LabelTexts.GetString(741581655)), CaptionTexts.GetString(741581119), CallType.Get), CaptionTexts.GetString(741581116), CallType.Get) > 0 Then
                            textoCapitulo &= QueryTexts.GetString(741582220) & CallByName(rowCap(MessageTexts.GetString(741581159)), ErrorTexts.GetString(741581289), CallType.Get) & ConfigTexts.GetString(741582300)
                        End If
                    End If
                    If ThirteenthCheckBox.Checked AndAlso rowCap(TitleTexts.GetString(741581153)) IsNot DBNull.Value AndAlso CallByName(CallByName(rowCap(ErrorTexts.GetString(741581066)), TitleTexts.GetString(741581094), CallType.Get), TitleTexts.GetString(741582149), CallType.Get) > 0 Then
                        textoCapitulo &= LabelTexts.GetString(741581163) & rowCap(MiscTexts.Lookup(741581170))
                    End If
                    ' Each If/ElseIf chain does at most one Replace, the one for the first
                    ' Contains test that matches, so this pass changes at most two patterns. The
                    ' Contains tests and the Replace arguments come from separate lookups.
                    ' BoldTextCheck is read only when ShowCutsCheck is not Unchecked, so the
                    ' Unchecked case wins.
                    If ShowCutsCheck.CheckState = CheckState.Unchecked Then
                        If textoCapitulo.Contains(MessageTexts.GetString(741582086)) Then
                            textoCapitulo = textoCapitulo.Replace(MiscTexts.Lookup(741582126), PromptTexts.GetString(741581147))
                        ElseIf textoCapitulo.Contains(CaptionTexts.GetString(741582080)) Then
                            textoCapitulo = textoCapitulo.Replace(TitleTexts.GetString(741582185), LabelTexts.GetString(741581126))
                        ElseIf textoCapitulo.Contains(QueryTexts.GetString(741582213)) Then
                            textoCapitulo = textoCapitulo.Replace(LabelTexts.GetString(741582298), TitleTexts.GetString(741581151))
                        ElseIf textoCapitulo.Contains(CaptionTexts.GetString(741582110)) Then
                            textoCapitulo = textoCapitulo.Replace(TitleTexts.GetString(741582180), LabelTexts.GetString(741581126))
                        ElseIf textoCapitulo.Contains(QueryTexts.GetString(741582211)) Then
                            textoCapitulo = textoCapitulo.Replace(LabelTexts.GetString(741582299), TitleTexts.GetString(741581151))
                        End If
                        If textoCapitulo.Contains(SqlTexts.GetString(741582080)) Then
                            textoCapitulo = textoCapitulo.Replace(MessageTexts.GetString(741582205), ConfigTexts.GetString(741581135))
                        ElseIf textoCapitulo.Contains(MiscTexts.Lookup(741582120)) Then
                            textoCapitulo = textoCapitulo.Replace(CaptionTexts.GetString(741582206), QueryTexts.GetString(741581135))
                        ElseIf textoCapitulo.Contains(TitleTexts.GetString(741582160)) Then
                            textoCapitulo = textoCapitulo.Replace(SqlTexts.GetString(741582089), ErrorTexts.GetString(741581146))
                        ElseIf textoCapitulo.Contains(MessageTexts.GetString(741582080)) Then
                            textoCapitulo = textoCapitulo.Replace(MiscTexts.Lookup(741582117), PromptTexts.GetString(741581147))
                        ElseIf textoCapitulo.Contains(CaptionTexts.GetString(741582107)) Then
                            textoCapitulo = textoCapitulo.Replace(ConfigTexts.GetString(741582292), MessageTexts.GetString(741581149))
                        End If
                    ElseIf BoldTextCheck.Checked Then
                        ' When BoldTextCheck is checked, two more chains swap patterns for other
                        ' lookup texts, again with at most one replacement per chain.
                        If textoCapitulo.Contains(ConfigTexts.GetString(741582132)) Then
                            textoCapitulo = textoCapitulo.Replace(PromptTexts.GetString(741582300), MiscTexts.Lookup(741582115))
                        ElseIf textoCapitulo.Contains(QueryTexts.GetString(741582310)) Then
                            textoCapitulo = textoCapitulo.Replace(LabelTexts.GetString(741582297), TitleTexts.GetString(741582176))
                        ElseIf textoCapitulo.Contains(CaptionTexts.GetString(741582105)) Then
                            textoCapitulo = textoCapitulo.Replace(TitleTexts.GetString(741582178), LabelTexts.GetString(741582291))
                        ElseIf textoCapitulo.Contains(QueryTexts.GetString(741582232)) Then
                            textoCapitulo = textoCapitulo.Replace(LabelTexts.GetString(741582292), TitleTexts.GetString(741582207))
                        ElseIf textoCapitulo.Contains(CaptionTexts.GetString(741582102)) Then
                            textoCapitulo = textoCapitulo.Replace(TitleTexts.GetString(741582150), LabelTexts.GetString(741582318))
                        End If
                        If textoCapitulo.Contains(ErrorTexts.GetString(741582236)) Then
                            textoCapitulo = textoCapitulo.Replace(ConfigTexts.GetString(741582293), MessageTexts.GetString(741582107))
                        ElseIf textoCapitulo.Contains(PromptTexts.GetString(741582319)) Then
                            textoCapitulo = textoCapitulo.Replace(QueryTexts.GetString(741582236), CaptionTexts.GetString(741582101))
                        ElseIf textoCapitulo.Contains(MiscTexts.Lookup(741582104)) Then
                            textoCapitulo = textoCapitulo.Replace(CaptionTexts.GetString(741582109), QueryTexts.GetString(741582229))
                        ElseIf textoCapitulo.Contains(PromptTexts.GetString(741582286)) Then
                            textoCapitulo = textoCapitulo.Replace(QueryTexts.GetString(741582235), CaptionTexts.GetString(741582097))
                        ElseIf textoCapitulo.Contains(MiscTexts.Lookup(741582141)) Then
                            textoCapitulo = textoCapitulo.Replace(CaptionTexts.GetString(741582107), QueryTexts.GetString(741582226))
                        End If
                    End If
                    rowCap(LabelTexts.GetString(741581086)) = textoCapitulo.Trim
                End If

                ' Level tracking needs a field that is non-null, non-Nothing and not blank. A
                ' non-numeric value is cleared to DBNull. A numeric 0 takes the level from another
                ' column and clears a column; any other number is itself the level. A level that
                ' differs from nivel_sup replaces it, and also clears primero when nivel_sup was
                ' already positive.
                If rowCap(SqlTexts.GetString(741581102)) IsNot DBNull.Value AndAlso rowCap(CaptionTexts.GetString(741581058)) IsNot Nothing AndAlso CStr(rowCap(ConfigTexts.GetString(741581057))).Trim.Length >= 1 Then
                    If IsNumeric(rowCap(CaptionTexts.GetString(741581058))) Then
                        If rowCap(ConfigTexts.GetString(741581057)) = 0 Then
                            If rowCap(ErrorTexts.GetString(741581100)) <> nivel_sup Then
                                If nivel_sup > 0 Then
                                    primero = False
                                End If
                                nivel_sup = CDbl(rowCap(MiscTexts.Lookup(741581077)))
                            End If
                            rowCap(QueryTexts.GetString(741581063)) = DBNull.Value
                        ElseIf rowCap(TitleTexts.GetString(741581071)) <> nivel_sup Then
                            If nivel_sup > 0 Then
                                primero = False
                            End If
                            nivel_sup = CDbl(rowCap(ConfigTexts.GetString(741581057)))
                        End If
                    Else
                        rowCap(SqlTexts.GetString(741581102)) = DBNull.Value
                    End If
                End If

                ' With GroupedFinishesCheck, the row alone is wrapped in a one-element array and
                ' passed to recuperarAcabados with 1 as the second argument; the second pass
                ' passes 0. Otherwise the raw text is wrapped in lookup texts when
                ' ShowFinishesCheck is checked, or replaced by a lookup text when it is not.
                If rowCap(QueryTexts.GetString(741581271)) IsNot DBNull.Value AndAlso CallByName(CallByName(rowCap(ConfigTexts.GetString(741581306)), SqlTexts.GetString(741582196), CallType.Get), SqlTexts.GetString(741582102), CallType.Get) > 0 Then
                    If GroupedFinishesCheck.Checked Then
                        Dim dtrAcabado As DataRow() = New DataRow() {rowCap}
                        textoAcabado = recuperarAcabados(dtrAcabado, 1)
                        rowCap(CaptionTexts.GetString(741581099)) = textoAcabado
                    Else
                        textoAcabado = CStr(rowCap(QueryTexts.GetString(741581271)))
                        If ShowFinishesCheck.Checked Then
                            textoAcabado = TitleTexts.GetString(741581261) + textoAcabado.Trim + QueryTexts.GetString(741582255)
                        Else
                            textoAcabado = SqlTexts.GetString(741581131)
                        End If
                        rowCap(MiscTexts.Lookup(741581075)) = textoAcabado
                    End If
                End If

                ' Under ThirdCheckBox, the size text is trimmed, its first character upper-cased
                ' and the rest lower-cased, so "WIDTH 120" becomes "Width 120" plus a lookup
                ' suffix. An empty value throws at textoMedida(0). With the box unchecked, a
                ' lookup text replaces the value. A further suffix is appended in both cases
                ' before the value is stored.
                If rowCap(LabelTexts.GetString(741581192)) IsNot DBNull.Value AndAlso CallByName(CallByName(rowCap(PromptTexts.GetString(741580911)), MessageTexts.GetString(741581084), CallType.Get), MessageTexts.GetString(741581085), CallType.Get) > 1 Then
                    textoMedida = rowCap(ConfigTexts.GetString(741581265)).ToString.Trim
                    If ThirdCheckBox.Checked Then
                        textoMedida = CStr(textoMedida(0)).ToUpper + textoMedida.Substring(1).ToLower.Trim + SqlTexts.GetString(741582098)
                    Else
                        textoMedida = MessageTexts.GetString(741581149)
                    End If
                    rowCap(PromptTexts.GetString(741580911)) = textoMedida + SqlTexts.GetString(741581011)
                End If

                ' The note text follows the same capitalisation rule under ShowNotesCheck, with
                ' its own suffixes.
                If rowCap(QueryTexts.GetString(741580990)) IsNot DBNull.Value AndAlso CallByName(CallByName(rowCap(ConfigTexts.GetString(741581750)), SqlTexts.GetString(741582196), CallType.Get), SqlTexts.GetString(741582102), CallType.Get) > 1 Then
                    textoNota = rowCap(ErrorTexts.GetString(741581087)).ToString.Trim
                    If ShowNotesCheck.Checked Then
                        textoNota = CStr(textoNota(0)).ToUpper + textoNota.Substring(1).ToLower.Trim + TitleTexts.GetString(741582192)
                    Else
                        textoNota = SqlTexts.GetString(741581131)
                    End If
                    rowCap(ConfigTexts.GetString(741581750)) = textoNota + TitleTexts.GetString(741581013)
                End If

                ' descripcion joins size, note and finish in that order, then goes to one of three
                ' columns: SixthCheckBox replaces it with a fixed text, GroupedFinishesCheck
                ' stores it lower-cased, and otherwise it is stored trimmed. It is reset after the
                ' import so the next row starts empty.
                descripcion = descripcion + textoMedida + textoNota + textoAcabado
                If SixthCheckBox.Checked Then
                    rowCap(SqlTexts.GetString(741582177)) = ErrorTexts.GetString(741581146)
                ElseIf GroupedFinishesCheck.Checked Then
                    rowCap(CaptionTexts.GetString(741582176)) = descripcion.Trim.ToLower
                Else
                    rowCap(MiscTexts.Lookup(741582128)) = descripcion.Trim
                End If

                ' Stored image bytes are decompressed into the row before the copy. If the result
                ' is Nothing, the original bytes stay in place.
                If rowCap(QueryTexts.GetString(741581210)) IsNot DBNull.Value Then
                    Dim arBytesCapitulo As Byte() = DataLayer.DL_General.descomprimir(CType(rowCap(TitleTexts.GetString(741581080)), Byte()))
                    If arBytesCapitulo IsNot Nothing Then
                        rowCap(MessageTexts.GetString(741581073)) = arBytesCapitulo
                    End If
                End If
                ' ImportRow copies the row with the edits made above. The source row in
                ' dsDatosVistaUnione keeps those edits too.
                dtbVistaUnionesTextoFactur.ImportRow(rowCap)
                descripcion = ErrorTexts.GetString(741581146)
            Next
            PrintWorker.ReportProgress(40)

            Dim arregloValorDP As DataRow()
            ' The second pass runs over rows chosen by another filter. It repeats the header-row
            ' insertion, checking the ar_tempElem entries from the first pass, and continues the
            ' level tracking with the same nivel_sup and primero.
            arregloValorDP = dsDatosVistaUnione.Tables(ConfigTexts.GetString(741582161)).Select(ConfigTexts.GetString(741581465))
            For Each dtrOrden As DataRow In arregloValorDP
                If dtrOrden(CaptionTexts.GetString(741580869)).ToString.Trim.Length > 0 AndAlso Not ar_tempElem.Contains(dtrOrden(TitleTexts.GetString(741581119)).ToString.Trim) Then
                    Dim coleccion As String = TitleTexts.GetString(741581151)
                    Dim rowQuitadaCapituloPresu As DataRow = dtbVistaUnionesTextoFactur.NewRow
                    rowQuitadaCapituloPresu(MessageTexts.GetString(741581162)) = dtrOrden(LabelTexts.GetString(741581172)).ToString.Trim
                    rowQuitadaCapituloPresu(MiscTexts.Lookup(741581250)) = dtrOrden(ErrorTexts.GetString(741581507)).ToString.Trim
                    rowQuitadaCapituloPresu(CaptionTexts.GetString(741581293)) = dtrOrden(ConfigTexts.GetString(741581240)).ToString.Trim
                    rowQuitadaCapituloPresu(TitleTexts.GetString(741581172)) = 0
                    rowQuitadaCapituloPresu(MessageTexts.GetString(741581155)) = 0
                    rowQuitadaCapituloPresu(CaptionTexts.GetString(741581156)) = 1
                    rowQuitadaCapituloPresu(SqlTexts.GetString(741581057)) = 0
                    rowQuitadaCapituloPresu(MiscTexts.Lookup(741581077)) = 0
                    rowQuitadaCapituloPresu(TitleTexts.GetString(741581086)) = 0
                    rowQuitadaCapituloPresu(MessageTexts.GetString(741581064)) = 0
                    rowQuitadaCapituloPresu(CaptionTexts.GetString(741581272)) = 0
                    rowQuitadaCapituloPresu(SqlTexts.GetString(741581259)) = ErrorTexts.GetString(741581146)
                    ' Same position rule as in the first pass: the aggregate minus 1, converted
                    ' through Convert.ToInt16.
                    Dim refPosProv As Integer = Convert.ToInt16(dsDatosVistaUnione.Tables(CaptionTexts.GetString(741582112)).Compute(CaptionTexts.GetString(741582113), QueryTexts.GetString(741582190) + dtrOrden(MessageTexts.GetString(741580893)).ToString + ConfigTexts.GetString(741581155)))
                    rowQuitadaCapituloPresu(MiscTexts.Lookup(741581096)) = refPosProv - 1

                    Dim refGrupo As String
                    refGrupo = dtrOrden(ConfigTexts.GetString(741581242)).ToString.Substring(0, dtrOrden(QueryTexts.GetString(741581078)).ToString.IndexOf(AppData.gg_separador_compo))
                    rowQuitadaCapituloPresu(LabelTexts.GetString(741581278)) = refGrupo
                    Dim di As New DirectoryInfo(AppData.gg_rutaCatalogosLanneRix)
                    Dim referencia As String = dtrOrden(QueryTexts.GetString(741581655)).ToString.Trim
                    Dim filesBuscando As FileInfo() = di.GetFiles(referencia.ToLower + MiscTexts.Lookup(741581231))
                    Dim partesNombreFichero() As String = Nothing
                    For Each fi As FileInfo In filesBuscando
                        partesNombreFichero = fi.Name.Split("_"c)
                        If partesNombreFichero.Length = 3 Then
                            coleccion = partesNombreFichero(0).Trim + ConfigTexts.GetString(741581292) + partesNombreFichero(1).Trim + LabelTexts.GetString(741581127) + partesNombreFichero(2).Trim
                        End If
                    Next
                    If coleccion <> MiscTexts.Lookup(741581125) Then
                        AppData.gg_cnCatalogo = DataLayer.DL_General.Conexion(coleccion, False)
                        Dim cmdAdapterFotoCa As New OleDbCommand(MiscTexts.Lookup(741582278) + refGrupo + ErrorTexts.GetString(741582241), AppData.gg_cnCatalogo)
                        Dim nombreFotoSolo As String
                        nombreFotoSolo = CStr(cmdAdapterFotoCa.ExecuteScalar())
                        rowQuitadaCapituloPresu(PromptTexts.GetString(741581104)) = nombreFotoSolo
                        rowQuitadaCapituloPresu(QueryTexts.GetString(741582248)) = CaptionTexts.GetString(741581123)
                        Dim arBytesImagen As Byte()
                        arBytesImagen = CType(DataLayer.DL_General.getImagenElementoGrupo(coleccion, refGrupo, 0), Byte())
                        arBytesImagen = DataLayer.DL_General.descomprimir(arBytesImagen)
                        If arBytesImagen IsNot Nothing Then
                            rowQuitadaCapituloPresu(MessageTexts.GetString(741581073)) = arBytesImagen
                        End If
                    Else
                        rowQuitadaCapituloPresu(SqlTexts.GetString(741581098)) = Nothing
                    End If
                    dtbVistaUnionesTextoFactur.Rows.Add(rowQuitadaCapituloPresu)
                    ar_tempElem.Add(dtrOrden(MiscTexts.Lookup(741581212)).ToString.Trim)
                End If

                ' When the field passes the nested check and another field is not blank, one
                ' column is rebuilt as a lookup prefix plus the field, and another is reset. A
                ' further column is then reset for every row.
                If dtrOrden(TitleTexts.GetString(741581192)) IsNot DBNull.Value AndAlso CallByName(CallByName(dtrOrden(MiscTexts.Lookup(741581153)), ConfigTexts.GetString(741581194), CallType.Get), ConfigTexts.GetString(741581014), CallType.Get) > 1 AndAlso dtrOrden(MessageTexts.GetString(741580893)).ToString.Trim.Length > 0 Then
                    dtrOrden(MessageTexts.GetString(741581248)) = ConfigTexts.GetString(741582205) + CStr(dtrOrden(TitleTexts.GetString(741581192)))
                    dtrOrden(PromptTexts.GetString(741581064)) = MiscTexts.Lookup(741581125)
                End If
                dtrOrden(SqlTexts.GetString(741581308)) = ErrorTexts.GetString(741581146)

                If dtrOrden(QueryTexts.GetString(741581063)) IsNot DBNull.Value AndAlso dtrOrden(ConfigTexts.GetString(741581057)) IsNot Nothing AndAlso CStr(dtrOrden(TitleTexts.GetString(741581071))).Trim.Length >= 1 Then
                    If IsNumeric(dtrOrden(ConfigTexts.GetString(741581057))) Then
                        If dtrOrden(TitleTexts.GetString(741581071)) = 0 Then
                            If dtrOrden(CaptionTexts.GetString(741581058)) <> nivel_sup Then
                                If nivel_sup > 0 Then
                                    primero = False
                                End If
                                nivel_sup = CDbl(dtrOrden(ErrorTexts.GetString(741581100)))
                            End If
                            dtrOrden(MessageTexts.GetString(741581083)) = DBNull.Value
                        ElseIf dtrOrden(PromptTexts.GetString(741580874)) <> nivel_sup Then
                            If nivel_sup > 0 Then
                                primero = False
                            End If
                            nivel_sup = CDbl(dtrOrden(TitleTexts.GetString(741581071)))
                        End If
                    Else
                        dtrOrden(QueryTexts.GetString(741581063)) = DBNull.Value
                    End If
                End If

                ' The element text is chosen like the chapter text, but here the Thirteenth text
                ' is appended before the Twelfth text, and mostrarDetalle is not changed. Each
                ' append needs only a non-null field, without the nested property check.
                Dim textoElemento As String = CaptionTexts.GetString(741581123)
                If ShowOriginalSummaryCheck.CheckState = CheckState.Checked Then
                    If dtrOrden(ErrorTexts.GetString(741581265)) IsNot DBNull.Value Then
                        textoElemento = CStr(dtrOrden(MessageTexts.GetString(741581093)))
                    Else
                        textoElemento = CStr(dtrOrden(ErrorTexts.GetString(741581102)))
                    End If
                Else
                    textoElemento = CStr(dtrOrden(TitleTexts.GetString(741581182)))
                End If
                If ThirteenthCheckBox.CheckState = CheckState.Checked AndAlso dtrOrden(ConfigTexts.GetString(741581245)) IsNot DBNull.Value Then
                    textoElemento &= MiscTexts.Lookup(741581287) & dtrOrden(ErrorTexts.GetString(741581066))
                End If
                If TwelfthCheckBox.CheckState = CheckState.Checked AndAlso dtrOrden(MiscTexts.Lookup(741581173)) IsNot DBNull.Value Then
                    textoElemento &= QueryTexts.GetString(741582220) & dtrOrden(MessageTexts.GetString(741581159)) & ConfigTexts.GetString(741582300)
                End If
                ' Same chained substitution rule as in the first pass: at most one Replace per
                ' chain, with the Unchecked ShowCutsCheck case winning over BoldTextCheck.
                If ShowCutsCheck.CheckState = CheckState.Unchecked Then
                    If textoElemento.Contains(SqlTexts.GetString(741582087)) Then
                        textoElemento = textoElemento.Replace(MessageTexts.GetString(741582086), ConfigTexts.GetString(741581135))
                    ElseIf textoElemento.Contains(MiscTexts.Lookup(741582099)) Then
                        textoElemento = textoElemento.Replace(CaptionTexts.GetString(741582080), QueryTexts.GetString(741581135))
                    ElseIf textoElemento.Contains(PromptTexts.GetString(741582275)) Then
                        textoElemento = textoElemento.Replace(QueryTexts.GetString(741582213), CaptionTexts.GetString(741581123))
                    ElseIf textoElemento.Contains(MiscTexts.Lookup(741582087)) Then
                        textoElemento = textoElemento.Replace(CaptionTexts.GetString(741582110), QueryTexts.GetString(741581135))
                    ElseIf textoElemento.Contains(PromptTexts.GetString(741582272)) Then
                        textoElemento = textoElemento.Replace(QueryTexts.GetString(741582211), CaptionTexts.GetString(741581123))
                    End If
                    If textoElemento.Contains(TitleTexts.GetString(741582183)) Then
                        textoElemento = textoElemento.Replace(SqlTexts.GetString(741582080), ErrorTexts.GetString(741581146))
                    ElseIf textoElemento.Contains(MessageTexts.GetString(741582084)) Then
                        textoElemento = textoElemento.Replace(MiscTexts.Lookup(741582120), PromptTexts.GetString(741581147))
                    ElseIf textoElemento.Contains(CaptionTexts.GetString(741582109)) Then
                        textoElemento = textoElemento.Replace(TitleTexts.GetString(741582160), LabelTexts.GetString(741581126))
                    ElseIf textoElemento.Contains(SqlTexts.GetString(741582083)) Then
                        textoElemento = textoElemento.Replace(MessageTexts.GetString(741582080), ConfigTexts.GetString(741581135))
                    ElseIf textoElemento.Contains(MiscTexts.Lookup(741582141)) Then
                        textoElemento = textoElemento.Replace(ErrorTexts.GetString(741582234), SqlTexts.GetString(741581131))
                    End If
                ElseIf BoldTextCheck.Checked Then
                    If textoElemento.Contains(ErrorTexts.GetString(741582221)) Then
                        textoElemento = textoElemento.Replace(ConfigTexts.GetString(741582132), MessageTexts.GetString(741582280))
                    ElseIf textoElemento.Contains(PromptTexts.GetString(741582273)) Then
                        textoElemento = textoElemento.Replace(QueryTexts.GetString(741582310), CaptionTexts.GetString(741582302))
                    ElseIf textoElemento.Contains(MiscTexts.Lookup(741582124)) Then
                        textoElemento = textoElemento.Replace(CaptionTexts.GetString(741582105), QueryTexts.GetString(741581899))
                    ElseIf textoElemento.Contains(PromptTexts.GetString(741582303)) Then
                        textoElemento = textoElemento.Replace(QueryTexts.GetString(741582232), CaptionTexts.GetString(741582300))
                    ElseIf textoElemento.Contains(MiscTexts.Lookup(741582123)) Then
                        textoElemento = textoElemento.Replace(CaptionTexts.GetString(741582102), QueryTexts.GetString(741581897))
                    End If
                    If textoElemento.Contains(LabelTexts.GetString(741582294)) Then
                        textoElemento = textoElemento.Replace(ErrorTexts.GetString(741582236), SqlTexts.GetString(741582129))
                    ElseIf textoElemento.Contains(ConfigTexts.GetString(741582294)) Then
                        textoElemento = textoElemento.Replace(PromptTexts.GetString(741582319), MiscTexts.Lookup(741582316))
                    ElseIf textoElemento.Contains(MessageTexts.GetString(741582192)) Then
                        textoElemento = textoElemento.Replace(MiscTexts.Lookup(741582104), PromptTexts.GetString(741582233))
                    ElseIf textoElemento.Contains(ConfigTexts.GetString(741582288)) Then
                        textoElemento = textoElemento.Replace(PromptTexts.GetString(741582286), MiscTexts.Lookup(741582317))
                    ElseIf textoElemento.Contains(MessageTexts.GetString(741582082)) Then
                        textoElemento = textoElemento.Replace(MiscTexts.Lookup(741582141), PromptTexts.GetString(741582230))
                    End If
                End If
                dtrOrden(QueryTexts.GetString(741581153)) = textoElemento.Trim

                ' The size text is lower-cased. A non-empty value gets a lookup prefix under
                ' ThirdCheckBox, or becomes a lookup text without it; an empty value is appended
                ' as empty. The &= appends to what the column already holds, so the row keeps its
                ' earlier text followed by this part.
                textoMedidaElemento = MessageTexts.GetString(741581149)
                If dtrOrden(PromptTexts.GetString(741580911)) IsNot DBNull.Value Then
                    textoMedidaElemento = dtrOrden(CaptionTexts.GetString(741581169)).ToString.ToLower.Trim
                    If textoMedidaElemento.Length > 0 Then
                        If ThirdCheckBox.Checked Then
                            textoMedidaElemento = CaptionTexts.GetString(741582296) + textoMedidaElemento
                        Else
                            textoMedidaElemento = MiscTexts.Lookup(741581125)
                        End If
                    End If
                End If
                dtrOrden(ErrorTexts.GetString(741581102)) &= textoMedidaElemento

                textoNotaElemento = PromptTexts.GetString(741581147)
                If dtrOrden(CaptionTexts.GetString(741581168)) IsNot DBNull.Value Then
                    textoNotaElemento = dtrOrden(LabelTexts.GetString(741581069)).ToString.ToLower.Trim
                    If textoNotaElemento.Length > 0 Then
                        If ShowNotesCheck.Checked Then
                            textoNotaElemento = LabelTexts.GetString(741582333) + textoNotaElemento
                        Else
                            textoNotaElemento = QueryTexts.GetString(741581135)
                        End If
                    End If
                End If
                dtrOrden(MessageTexts.GetString(741581154)) &= textoNotaElemento

                descripcion = CaptionTexts.GetString(741581123)
                ' Or evaluates both operands, so the field is converted to Boolean even when
                ' ShowFinishesCheck is checked, and a value that cannot convert throws. The
                ' components are rows of the same table, filtered by this row's value.
                If dtrOrden(LabelTexts.GetString(741582228)) Or ShowFinishesCheck.Checked Then
                    Dim dtrComponentes As DataRow() = dsDatosVistaUnione.Tables(ConfigTexts.GetString(741582161)).Select(CStr(ConfigTexts.GetString(741581269) & dtrOrden(TitleTexts.GetString(741581068))))
                    If Not GroupedFinishesCheck.Checked Then
                        ' Each component adds, in this order: quantity, reference (only when
                        ' mostrar_cod_elem accepts the component's code), summary, finish, size
                        ' and note. separador is inserted only when descripcion already holds
                        ' non-blank text. Example: components giving "2 A" and "1 B" produce "2 A"
                        ' + separador + "1 B".
                        For Each rowComponente As DataRow In dtrComponentes
                            Dim textoReferencia As String = TitleTexts.GetString(741581151)
                            Dim textoResumen As String = PromptTexts.GetString(741581147)
                            Dim textoMedidaComp As String = SqlTexts.GetString(741581131)
                            Dim textoAcabadoComp As String = QueryTexts.GetString(741581135)
                            Dim textoCantidad As String = MessageTexts.GetString(741581149)
                            Dim textoNotaComp As String = LabelTexts.GetString(741581126)
                            ' The reference appears only when ShowReferenceCheck is checked and
                            ' the value is not blank, and it is followed by a lookup suffix.
                            If rowComponente(SqlTexts.GetString(741581177)) IsNot DBNull.Value AndAlso ShowReferenceCheck.Checked AndAlso rowComponente(CaptionTexts.GetString(741581178)).ToString.Trim.Length > 0 Then
                                textoReferencia = rowComponente(CaptionTexts.GetString(741581178)).ToString.Trim + CaptionTexts.GetString(741581128)
                            End If
                            ' The summary text is capitalised like the size text and needs more
                            ' than one character after trimming. Shorter values keep the default.
                            If ShowOriginalSummaryCheck.CheckState = CheckState.Checked Then
                                If rowComponente(SqlTexts.GetString(741581265)) IsNot DBNull.Value Then
                                    If rowComponente(CaptionTexts.GetString(741581670)).ToString.Trim.Length > 1 Then
                                        textoResumen = rowComponente(CaptionTexts.GetString(741581670)).ToString.Trim
                                        textoResumen = CStr(textoResumen(0)).ToUpper + textoResumen.Substring(1).ToLower.Trim + SqlTexts.GetString(741581287)
                                    End If
                                End If
                            ElseIf rowComponente(TitleTexts.GetString(741581182)) IsNot DBNull.Value AndAlso rowComponente(ErrorTexts.GetString(741581102)).ToString.Trim.Length > 1 Then
                                textoResumen = rowComponente(ErrorTexts.GetString(741581102)).ToString.Trim
                                textoResumen = CStr(textoResumen(0)).ToUpper + textoResumen.Substring(1).ToLower.Trim + PromptTexts.GetString(741581131)
                            End If
                            If rowComponente(QueryTexts.GetString(741581271)) IsNot DBNull.Value AndAlso ShowFinishesCheck.Checked AndAlso rowComponente(ConfigTexts.GetString(741581306)).ToString.Trim.Length > 1 Then
                                textoAcabadoComp = QueryTexts.GetString(741582293) + rowComponente(MessageTexts.GetString(741581291)).ToString.Trim + MessageTexts.GetString(741581377)
                            End If
                            If rowComponente(MiscTexts.Lookup(741581179)) IsNot DBNull.Value AndAlso ThirdCheckBox.Checked AndAlso rowComponente(SqlTexts.GetString(741581168)).ToString.Trim.Length > 0 Then
                                textoMedidaComp = rowComponente(SqlTexts.GetString(741581168)).ToString.Trim
                            End If
                            If rowComponente(MessageTexts.GetString(741581153)) IsNot DBNull.Value AndAlso ShowNotesCheck.Checked Then
                                textoNotaComp = rowComponente(TitleTexts.GetString(741581230)).ToString.Trim
                            End If
                            If rowComponente(SqlTexts.GetString(741581272)) IsNot DBNull.Value Then
                                textoCantidad = rowComponente(ConfigTexts.GetString(741581254)).ToString.Trim + ConfigTexts.GetString(741581145)
                            End If
                            If descripcion.Trim.Length > 0 Then
                                descripcion += separador
                            End If
                            If DataLayer.DL_General.mostrar_cod_elem(CStr(rowComponente(ConfigTexts.GetString(741581210)))) Then
                                descripcion = descripcion + textoCantidad + textoReferencia + textoResumen + textoAcabadoComp + textoMedidaComp + textoNotaComp
                            Else
                                descripcion = descripcion + textoCantidad + textoResumen + textoAcabadoComp + textoMedidaComp + textoNotaComp
                            End If
                        Next
                    Else
                        ' With GroupedFinishesCheck, recuperarAcabados builds the whole text from
                        ' the component rows, with 0 as the second argument, replacing anything
                        ' gathered so far.
                        descripcion = recuperarAcabados(dtrComponentes, 0)
                    End If
                End If

                If dtrOrden(ErrorTexts.GetString(741581080)) IsNot DBNull.Value Then
                    Dim arBytesElemento As Byte() = DataLayer.DL_General.descomprimir(CType(dtrOrden(MessageTexts.GetString(741581073)), Byte()))
                    If arBytesElemento IsNot Nothing Then
                        dtrOrden(CaptionTexts.GetString(741581230)) = arBytesElemento
                    End If
                End If

                ' SixthCheckBox replaces descripcion with a lookup text. Otherwise
                ' FinishesPositionCheck sends it to the column added to the union table earlier,
                ' or it goes to another column. When neither the field nor ShowFinishesCheck
                ' holds, a column is set to a lookup text instead.
                If dtrOrden(TitleTexts.GetString(741582099)) Or ShowFinishesCheck.Checked Then
                    If SixthCheckBox.Checked Then
                        dtrOrden(ConfigTexts.GetString(741582167)) = MessageTexts.GetString(741581149)
                    ElseIf FinishesPositionCheck.Checked Then
                        dtrOrden(LabelTexts.GetString(741582138)) = descripcion
                    Else
                        dtrOrden(QueryTexts.GetString(741582248)) = descripcion
                    End If
                Else
                    dtrOrden(PromptTexts.GetString(741582146)) = MiscTexts.Lookup(741581125)
                End If
                dtbVistaUnionesTextoFactur.ImportRow(dtrOrden)
                descripcion = QueryTexts.GetString(741581135)
            Next

            ' dtbNegativos is a schema-only Clone, filled with rows that Select picks with a
            ' lookup filter and sort order, so the report sees those rows in that order.
            ' dtbVistaUnionesTextoFactur itself is never added to dsDatosPresupuesto.
            Dim dtbNegativos As DataTable
            dtbNegativos = dtbVistaUnionesTextoFactur.Clone()
            Dim dr As DataRow()
            dr = dtbVistaUnionesTextoFactur.Select(CaptionTexts.GetString(741581123), QueryTexts.GetString(741581200))
            For Each unidad As DataRow In dr
                dtbNegativos.ImportRow(unidad)
            Next
            dsDatosPresupuesto.Tables.Add(dtbNegativos)

            ' Six more tables are filled into dsDatosPresupuesto from fixed query texts.
            ' AppData.gg_ad is replaced for each, so only the last adapter remains in the shared
            ' field.
            AppData.gg_ad = New OleDbDataAdapter(MiscTexts.Lookup(741582311), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsDatosPresupuesto, ErrorTexts.GetString(741581681))
            AppData.gg_ad = New OleDbDataAdapter(TitleTexts.GetString(741582096), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsDatosPresupuesto, PromptTexts.GetString(741580871))
            AppData.gg_ad = New OleDbDataAdapter(MessageTexts.GetString(741582302), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsDatosPresupuesto, LabelTexts.GetString(741581056))
            AppData.gg_ad = New OleDbDataAdapter(CaptionTexts.GetString(741582290), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsDatosPresupuesto, ConfigTexts.GetString(741581660))
            AppData.gg_ad = New OleDbDataAdapter(SqlTexts.GetString(741582279), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsDatosPresupuesto, QueryTexts.GetString(741581573))
            AppData.gg_ad = New OleDbDataAdapter(MiscTexts.Lookup(741582335), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsDatosPresupuesto, ErrorTexts.GetString(741581688))

            ' The logo bytes are loaded into a new Bitmap copied from the stream's image. This
            ' lets the Using block close the stream, since GDI+ needs the source stream open for
            ' as long as an image read from it lives. The copy is resized to fit 250 by 135 at the
            ' form's DpiX, saved as BMP, and written back over the original bytes.
            If dsDatosPresupuesto.Tables(PromptTexts.GetString(741581035)).Rows.Count > 0 AndAlso Not IsDBNull(dsDatosPresupuesto.Tables(TitleTexts.GetString(741581037)).Rows(0)(QueryTexts.GetString(741581912))) Then
                Dim arBytesLogo As Byte() = CType(dsDatosPresupuesto.Tables(ConfigTexts.GetString(741581660)).Rows(0)(SqlTexts.GetString(741582275)), Byte())
                If arBytesLogo IsNot Nothing Then
                    Dim imgLogo As Image
                    Using streamImagen As New MemoryStream(arBytesLogo)
                        imgLogo = New Bitmap(Image.FromStream(streamImagen))
                    End Using
                    imgLogo = DataLayer.DL_General.redimensionarImagenContenedor(imgLogo, 250, 135, CInt(Me.CreateGraphics().DpiX))
                    Dim bmp As New Bitmap(imgLogo, imgLogo.Size)
                    Dim ImagenStream As New MemoryStream()
                    bmp.Save(ImagenStream, ImageFormat.Bmp)
                    arBytesLogo = ImagenStream.ToArray()
                    dsDatosPresupuesto.Tables(TitleTexts.GetString(741581037)).Rows(0)(QueryTexts.GetString(741581912)) = arBytesLogo
                End If
            End If

            Dim cmd As OleDbCommand
            ' With ShowDeliveriesCheck, the delivery rows of the document are filled, and a new
            ' column is set on each row from one of two lookup tables, chosen by whether a field
            ' is 0. Exactly one match copies the value; zero or several matches leave a lookup
            ' text.
            If ShowDeliveriesCheck.Checked Then
                AppData.gg_ad = New OleDbDataAdapter(ErrorTexts.GetString(741581910) & CStr(_documentId), AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsDatosPresupuesto, MiscTexts.Lookup(741582091))
                Dim dsDatosEntregas As New DataSet
                AppData.gg_ad = New OleDbDataAdapter(TitleTexts.GetString(741582118), AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsDatosEntregas, PromptTexts.GetString(741582244))
                AppData.gg_ad = New OleDbDataAdapter(MessageTexts.GetString(741582295), AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsDatosEntregas, LabelTexts.GetString(741582137))
                dsDatosPresupuesto.Tables(ConfigTexts.GetString(741580847)).Columns.Add(MessageTexts.GetString(741582292), Type.GetType(ConfigTexts.GetString(741581177)))
                For Each rowEntrega As DataRow In dsDatosPresupuesto.Tables(CaptionTexts.GetString(741582308)).Rows
                    If rowEntrega(ConfigTexts.GetString(741582231)) = 0 Then
                        Dim drEntrega As DataRow() = dsDatosEntregas.Tables(SqlTexts.GetString(741582300)).Select(CStr(SqlTexts.GetString(741580888) & rowEntrega(QueryTexts.GetString(741581934))))
                        If drEntrega.Length = 1 Then
                            rowEntrega(PromptTexts.GetString(741582253)) = drEntrega(0)(CaptionTexts.GetString(741580929))
                        Else
                            rowEntrega(TitleTexts.GetString(741582139)) = LabelTexts.GetString(741581126)
                        End If
                    Else
                        Dim drEntrega As DataRow() = dsDatosEntregas.Tables(SqlTexts.GetString(741582293)).Select(CStr(SqlTexts.GetString(741580888) & rowEntrega(QueryTexts.GetString(741581926))))
                        If drEntrega.Length = 1 Then
                            rowEntrega(PromptTexts.GetString(741582253)) = drEntrega(0)(CaptionTexts.GetString(741581183))
                        Else
                            rowEntrega(TitleTexts.GetString(741582139)) = LabelTexts.GetString(741581126)
                        End If
                    End If
                Next

                If AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                    AppData.gg_cnLanneRix.Open()
                End If
                cmd = AppData.gg_cnLanneRix.CreateCommand
                cmd.CommandText = SqlTexts.GetString(741582289) & CStr(_documentId) & TitleTexts.GetString(741582131)
                ' The count query places the document id between two lookup texts, and a result
                ' above 0 sets existeVarios.
                If cmd.ExecuteScalar > 0 Then
                    existeVarios = True
                Else
                    existeVarios = False
                End If
            Else
                ' Without deliveries, an empty seven-column table is created under the same table
                ' key and then filled from another query.
                Dim dtbEntregas As New DataTable(MiscTexts.Lookup(741582091))
                dtbEntregas.Columns.Add(New DataColumn(QueryTexts.GetString(741581160), Type.GetType(CaptionTexts.GetString(741581706))))
                dtbEntregas.Columns.Add(New DataColumn(ConfigTexts.GetString(741581679), Type.GetType(MessageTexts.GetString(741581808))))
                dtbEntregas.Columns.Add(New DataColumn(LabelTexts.GetString(741582135), Type.GetType(TitleTexts.GetString(741581799))))
                dtbEntregas.Columns.Add(New DataColumn(PromptTexts.GetString(741580841), Type.GetType(MiscTexts.Lookup(741582216))))
                dtbEntregas.Columns.Add(New DataColumn(ErrorTexts.GetString(741581009), Type.GetType(SqlTexts.GetString(741582318))))
                dtbEntregas.Columns.Add(New DataColumn(QueryTexts.GetString(741581925), Type.GetType(CaptionTexts.GetString(741581706))))
                dtbEntregas.Columns.Add(New DataColumn(ConfigTexts.GetString(741580844), Type.GetType(MessageTexts.GetString(741581517))))
                dsDatosPresupuesto.Tables.Add(dtbEntregas)

                Dim dsDatosListadoPresupuesto As New DataSet
                AppData.gg_ad = New OleDbDataAdapter(ErrorTexts.GetString(741581930) & CStr(_documentId) & LabelTexts.GetString(741582267), AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsDatosListadoPresupuesto, PromptTexts.GetString(741582268))

                For Each rowFGP As DataRow In dsDatosListadoPresupuesto.Tables(LabelTexts.GetString(741582137)).Rows
                    Dim rowDA As DataRow = dsDatosPresupuesto.Tables(PromptTexts.GetString(741582271)).NewRow
                    rowDA(CaptionTexts.GetString(741581155)) = rowFGP(ConfigTexts.GetString(741581072))
                    rowDA(LabelTexts.GetString(741581193)) = rowFGP(MiscTexts.Lookup(741581672))
                    rowDA(SqlTexts.GetString(741582316)) = rowFGP(QueryTexts.GetString(741581921))
                    rowDA(ConfigTexts.GetString(741582250)) = rowFGP(TitleTexts.GetString(741582148))
                    rowDA(MiscTexts.Lookup(741581072)) = rowFGP(ErrorTexts.GetString(741581009))
                    rowDA(QueryTexts.GetString(741581934)) = rowFGP(MessageTexts.GetString(741582312))
                    rowDA(TitleTexts.GetString(741582139)) = rowFGP(PromptTexts.GetString(741582253))
                    ' InsertAt with index 0 puts each new row first, so the source order is
                    ' reversed: rows A, B, C arrive as C, B, A. AcceptChanges runs on the whole
                    ' DataSet after every insert and marks every row in every table unchanged.
                    dsDatosPresupuesto.Tables(SqlTexts.GetString(741582315)).Rows.InsertAt(rowDA, 0)
                    dsDatosPresupuesto.AcceptChanges()
                Next

                If AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                    AppData.gg_cnLanneRix.Open()
                End If
                cmd = AppData.gg_cnLanneRix.CreateCommand
                cmd.CommandText = ConfigTexts.GetString(741582228) & CStr(_documentId) & ErrorTexts.GetString(741581907)
                If cmd.ExecuteScalar > 0 Then
                    existeVarios = True
                Else
                    existeVarios = False
                End If
            End If

            AppData.gg_ad = New OleDbDataAdapter(ConfigTexts.GetString(741582251) & CStr(_documentId), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsDatosPresupuesto, CaptionTexts.GetString(741582328))

            ' A single row gives its value when that value is not null. Several rows join their
            ' non-null values: the first starts the text, and each later one is preceded by a
            ' lookup separator. Zero rows, or only nulls, keep the initial lookup text.
            If dsDatosPresupuesto.Tables(SqlTexts.GetString(741581658)).Rows.Count = 1 Then
                If dsDatosPresupuesto.Tables(SqlTexts.GetString(741581658)).Rows(0)(LabelTexts.GetString(741582265)) IsNot DBNull.Value Then
                    textoVisuales = CStr(dsDatosPresupuesto.Tables(MiscTexts.Lookup(741580841)).Rows(0)(ConfigTexts.GetString(741582248)))
                End If
            ElseIf dsDatosPresupuesto.Tables(MiscTexts.Lookup(741580841)).Rows.Count > 1 Then
                Dim primerVisual As Boolean = True
                For Each linkeado As DataRow In dsDatosPresupuesto.Tables(MessageTexts.GetString(741582310)).Rows
                    If linkeado(MiscTexts.Lookup(741582214)) IsNot DBNull.Value Then
                        If primerVisual Then
                            textoVisuales = CStr(linkeado(LabelTexts.GetString(741582265)))
                            primerVisual = False
                        Else
                            textoVisuales &= ErrorTexts.GetString(741580883) & linkeado(CaptionTexts.GetString(741582327))
                        End If
                    End If
                Next
            End If

            resumenAcabados = recuperarAcabadosResumen(_documentId)
            PrintWorker.ReportProgress(40)

            ' Checking both boxes loads one query, only PlansCheck another, and only NinthCheckBox
            ' a third, each filling a table named by its own lookup text. With neither box
            ' checked, nothing is loaded.
            If NinthCheckBox.Checked And PlansCheck.Checked Then
                AppData.gg_ad = New OleDbDataAdapter(TitleTexts.GetString(741582187) & CStr(_documentId) & CaptionTexts.GetString(741582324), AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsDatosPresupuesto, MessageTexts.GetString(741581648))
            ElseIf PlansCheck.Checked Then
                AppData.gg_ad = New OleDbDataAdapter(PromptTexts.GetString(741582316) & CStr(_documentId) & ConfigTexts.GetString(741582246), AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsDatosPresupuesto, LabelTexts.GetString(741582301))
            ElseIf NinthCheckBox.Checked Then
                AppData.gg_ad = New OleDbDataAdapter(QueryTexts.GetString(741581948) & CStr(_documentId) & PromptTexts.GetString(741582265), AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsDatosPresupuesto, ErrorTexts.GetString(741581684))
            End If
            If dsDatosPresupuesto.Tables.Contains(PromptTexts.GetString(741581576)) Then
                ' Each plan image is decompressed, copied into a Bitmap, resized to a page-based
                ' size, and then given a top margin through AddTop with that height. If
                ' descomprimir returns Nothing, the row is skipped.
                For Each rowVaNe As DataRow In dsDatosPresupuesto.Tables(ErrorTexts.GetString(741581684)).Rows
                    Dim arrayBytesVariosNe As Byte()
                    arrayBytesVariosNe = DataLayer.DL_General.descomprimir(CType(rowVaNe(CaptionTexts.GetString(741582280)), Byte()))
                    If arrayBytesVariosNe IsNot Nothing Then
                        Dim graphics As Graphics
                        graphics = Me.CreateGraphics()
                        Dim imagenOriginalVarios As Image
                        Using stream As New MemoryStream(arrayBytesVariosNe)
                            imagenOriginalVarios = New Bitmap(Image.FromStream(stream))
                        End Using
                        Dim int_alto As Integer
                        Dim int_ancho As Integer
                        If ShowHeaderOnAllPagesCheck.Checked Then
                            ' The constants are multiplied by dots per inch, rounded with CInt,
                            ' then scaled. At 96 DPI, 8.2677 × 96 = 793.7 rounds to 794, and
                            ' 11.6929 × 96 = 1122.5 rounds to 1123. With headers on all pages,
                            ' 0.72 gives 572 by 809; otherwise 0.84 gives 667 by 943.
                            int_ancho = CInt(CInt(8.26771653543307 * graphics.DpiX) * 0.72)
                            int_alto = CInt(CInt(11.69291338582677 * graphics.DpiY) * 0.72)
                        Else
                            int_ancho = CInt(CInt(8.26771653543307 * graphics.DpiX) * 0.84)
                            int_alto = CInt(CInt(11.69291338582677 * graphics.DpiY) * 0.84)
                        End If
                        ' redimensionarImagen receives two row fields, the image, the target size
                        ' and the Graphics, and its result replaces a column. AddTop then reads a
                        ' column, and its result is stored in a column chosen by
                        ' ShowHeaderOnAllPagesCheck.
                        rowVaNe(SqlTexts.GetString(741581459)) = DataLayer.DL_General.redimensionarImagen(CStr(rowVaNe(QueryTexts.GetString(741581949))), rowVaNe(MessageTexts.GetString(741582311)).ToString, imagenOriginalVarios, int_ancho, int_alto, graphics)
                        If ShowHeaderOnAllPagesCheck.Checked Then
                            rowVaNe(CaptionTexts.GetString(741582280)) = DataLayer.DL_General.AddTop(CType(rowVaNe(ConfigTexts.GetString(741582298)), Byte()), int_alto)
                        Else
                            rowVaNe(SqlTexts.GetString(741581459)) = DataLayer.DL_General.AddTop(CType(rowVaNe(QueryTexts.GetString(741582086)), Byte()), int_alto)
                        End If
                        graphics.Dispose()
                    End If
                Next
            End If

            ' frm_imprimir is the viewer. It receives the report, the parameters and the listing
            ' values below, and is shown modally at the end.
            Dim frm_imprimir As New frmImprimir(CStr(_documentId))
            frm_imprimir.Text = TitleTexts.GetString(741582287)

            PrintWorker.ReportProgress(50)

            Dim ParameterFields As New CrystalDecisions.Shared.ParameterFields
            Dim ParameterField As CrystalDecisions.Shared.ParameterField
            Dim ParameterDiscreteValue As CrystalDecisions.Shared.ParameterDiscreteValue
            Dim mostrarCatalogo As Boolean
            Dim mostrarReferencia As Boolean
            Dim mostrarEspecial As Boolean
            Dim mostrarMedicion As Boolean
            Dim mostrarImagenes As Boolean
            Dim mostrarPrecio As Boolean
            Dim mostrarMedidas As Boolean
            Dim mostrarNotas As Boolean
            Dim soloResumen As Boolean
            Dim mostrarAcabados As Boolean
            Dim mostrarPlanos As Boolean

            PrintWorker.ReportProgress(60)

            ' Every report parameter follows one pattern: a new ParameterField named by a lookup
            ' text, holding one ParameterDiscreteValue, added to ParameterFields. Most values are
            ' checkbox states; a few are converted with CStr, so those report parameters receive
            ' the text "True" or "False" rather than a Boolean.
            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = ErrorTexts.GetString(741582279)
            mostrarCatalogo = ShowCatalogCheck.Checked
            ParameterDiscreteValue.Value = mostrarCatalogo
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = ConfigTexts.GetString(741582197)
            mostrarReferencia = ShowReferenceCheck.Checked
            ParameterDiscreteValue.Value = mostrarReferencia
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = PromptTexts.GetString(741581597)
            mostrarEspecial = ShowSpecialCheck.Checked
            ParameterDiscreteValue.Value = mostrarEspecial
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = QueryTexts.GetString(741582197)
            mostrarMedicion = ShowMeasurementCheck.Checked
            ParameterDiscreteValue.Value = mostrarMedicion
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = LabelTexts.GetString(741582260)
            mostrarImagenes = ShowImageElementsCheck.Checked
            ParameterDiscreteValue.Value = mostrarImagenes
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = ErrorTexts.GetString(741581927)
            mostrarPrecio = ShowPriceCheck.Checked
            ParameterDiscreteValue.Value = mostrarPrecio
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = ConfigTexts.GetString(741581799)
            mostrarMedidas = ThirdCheckBox.Checked
            ParameterDiscreteValue.Value = mostrarMedidas
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = PromptTexts.GetString(741580842)
            mostrarNotas = ShowNotesCheck.Checked
            ParameterDiscreteValue.Value = mostrarNotas
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = QueryTexts.GetString(741581950)
            soloResumen = SummaryOnlyCheck.Checked
            ParameterDiscreteValue.Value = soloResumen
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = LabelTexts.GetString(741581663)
            mostrarAcabados = ShowFinishesCheck.Checked
            ParameterDiscreteValue.Value = mostrarAcabados
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            mostrarPlanos = False
            ' mostrarPlanos is True when either plan box is checked, but drops back to False when
            ' the checked table has no rows.
            If Not PlansCheck.Checked And Not NinthCheckBox.Checked Then
                mostrarPlanos = False
            Else
                mostrarPlanos = True
                If dsDatosPresupuesto.Tables(CaptionTexts.GetString(741582081)).Rows.Count = 0 Then
                    mostrarPlanos = False
                End If
            End If

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = SqlTexts.GetString(741582132)
            ParameterDiscreteValue.Value = mostrarPlanos
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ' importeBase, porcentajeIva and importeTotal come from the first row of their tables
            ' and go through redondeo with -1 and then soloEnteros. They are kept as strings and
            ' parsed back with CDbl below, so their text must parse in the current culture.
            Dim importeBase As String = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(dsDatosPresupuesto.Tables(TitleTexts.GetString(741581440)).Rows(0)(QueryTexts.GetString(741581947))), -1)))
            Dim porcentajeIva As String = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(dsDatosPresupuesto.Tables(CaptionTexts.GetString(741581447)).Rows(0)(PromptTexts.GetString(741581067))), -1)))
            Dim importeTotal As String = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(dsDatosPresupuesto.Tables(MiscTexts.Lookup(741582174)).Rows(0)(ConfigTexts.GetString(741581082))), -1)))

            porcentajeDto = AppData.gg_dto
            ' When AppData.gg_dto is blank or equals a marker lookup text, a positive stored
            ' discount amount is used, rounded with AppData.gg_decimales_importes, and calcularDto
            ' becomes False. A zero or non-numeric stored amount leaves importeDto at its starting
            ' text. Otherwise the amount is computed from the percentage: a base of 1000 and a
            ' percentage of 10 give 1000 × 10 / 100 = 100.
            If porcentajeDto = TitleTexts.GetString(741581166) Or porcentajeDto.Trim.Length = 0 Then
                If IsNumeric(dsDatosPresupuesto.Tables(MiscTexts.Lookup(741582174)).Rows(0)(ConfigTexts.GetString(741582245))) Then
                    If CDbl(dsDatosPresupuesto.Tables(LabelTexts.GetString(741581688)).Rows(0)(CaptionTexts.GetString(741582323))) > 0 Then
                        importeDto = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(dsDatosPresupuesto.Tables(ErrorTexts.GetString(741582110)).Rows(0)(TitleTexts.GetString(741582282))), AppData.gg_decimales_importes)))
                        calcularDto = False
                    End If
                End If
            Else
                importeDto = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(CDbl(importeBase) * (CDbl(porcentajeDto) / 100)), AppData.gg_decimales_importes)))
            End If

            Dim importeBaseIva As String = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(dsDatosPresupuesto.Tables(QueryTexts.GetString(741581574)).Rows(0)(MiscTexts.Lookup(741581163))), -1)))
            ' The tax amount is the tax base times the tax percentage over 100, for example 500
            ' and 21 giving 105, then rounded with AppData.gg_decimales_importes.
            Dim importeIva As String = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(CDbl(importeBaseIva) * (CDbl(porcentajeIva) / 100)), AppData.gg_decimales_importes)))

            Dim ImporteMostrar As String = String.Empty
            ' A blank or marker discount (the stored-amount case above) counts as 0 here.
            Dim porcentajeDtoNum As Double = If(IsNumeric(porcentajeDto), CDbl(porcentajeDto), 0)
            ' ImporteMostrar is set by independent If blocks in sequence, so a later matching
            ' block overwrites an earlier one. Example: discount 0, tax 21, with
            ' ShowTotalWithTaxCheck, ShowTotalCheck and SecondaryCheckBox all checked. This block
            ' sets one text, and then the tax-above-zero block with SecondaryCheckBox replaces it.
            ' With neither total box checked, the value stays empty.
            If porcentajeDtoNum = 0 And ShowTotalWithTaxCheck.CheckState = CheckState.Checked Then
                ImporteMostrar = ErrorTexts.GetString(741581923)
            End If
            If porcentajeDtoNum > 0 And ShowTotalWithTaxCheck.CheckState = CheckState.Checked Then
                If SecondaryCheckBox.CheckState = CheckState.Checked Then
                    ImporteMostrar = LabelTexts.GetString(741582258)
                Else
                    ImporteMostrar = SqlTexts.GetString(741582309)
                End If
            End If
            If CDbl(porcentajeIva) > 0 And ShowTotalCheck.CheckState = CheckState.Checked And SecondaryCheckBox.CheckState = CheckState.Checked Then
                ImporteMostrar = QueryTexts.GetString(741581945)
            End If
            If CDbl(porcentajeIva) = 0 And porcentajeDtoNum = 0 And ShowTotalCheck.CheckState = CheckState.Checked Then
                If SecondaryCheckBox.CheckState = CheckState.Checked Then
                    ImporteMostrar = CaptionTexts.GetString(741582320)
                Else
                    ImporteMostrar = LabelTexts.GetString(741582259)
                End If
            End If
            If CDbl(porcentajeIva) = 0 And porcentajeDtoNum > 0 And ShowTotalCheck.CheckState = CheckState.Checked Then
                If SecondaryCheckBox.CheckState = CheckState.Checked Then
                    ImporteMostrar = TitleTexts.GetString(741582283)
                Else
                    ImporteMostrar = ErrorTexts.GetString(741581920)
                End If
            End If
            If CDbl(porcentajeIva) > 0 And ShowTotalCheck.CheckState = CheckState.Checked And SecondaryCheckBox.CheckState = CheckState.Unchecked Then
                ImporteMostrar = CaptionTexts.GetString(741582321)
            End If

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = LabelTexts.GetString(741582256)
            ParameterDiscreteValue.Value = ImporteMostrar
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = QueryTexts.GetString(741581943)
            ' The discount parameter receives the raw AppData.gg_dto text, including a blank or
            ' marker value.
            Dim textoPorcentajeDto As String = porcentajeDto.ToString
            ParameterDiscreteValue.Value = textoPorcentajeDto
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = CaptionTexts.GetString(741582223)
            Dim mostrarSecundario As Boolean = SecondaryCheckBox.Checked
            ParameterDiscreteValue.Value = mostrarSecundario
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = TitleTexts.GetString(741582281)
            Dim textoImporteDto As String = importeDto.ToString
            ParameterDiscreteValue.Value = textoImporteDto
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = LabelTexts.GetString(741582257)
            Dim textoImporteBaseIva As String = importeBaseIva.ToString
            ParameterDiscreteValue.Value = textoImporteBaseIva
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = TitleTexts.GetString(741582278)
            Dim textoImporteIva As String = importeIva.ToString
            ParameterDiscreteValue.Value = textoImporteIva
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = LabelTexts.GetString(741581902)
            Dim textoFuente As String = CStr(FifthCheckBox.Checked)
            ParameterDiscreteValue.Value = textoFuente
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ' hayLogo is False when the table is empty, or when its first row's logo field is
            ' DBNull or Nothing; the field is not checked in any other way.
            Dim hayLogo As Boolean = True
            If dsDatosPresupuesto.Tables(PromptTexts.GetString(741582128)).Rows.Count = 0 Then
                hayLogo = False
            ElseIf dsDatosPresupuesto.Tables(MiscTexts.Lookup(741580848)).Rows(0)(ConfigTexts.GetString(741582222)) Is DBNull.Value Then
                hayLogo = False
            ElseIf dsDatosPresupuesto.Tables(MiscTexts.Lookup(741580848)).Rows(0)(ConfigTexts.GetString(741582222)) Is Nothing Then
                hayLogo = False
            End If

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = TitleTexts.GetString(741582279)
            Dim textoHayLogo As String = CStr(hayLogo)
            ParameterDiscreteValue.Value = textoHayLogo
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = LabelTexts.GetString(741581903)
            ' mostrarEntregas is True only when the deliveries table has rows and
            ' ShowDeliveriesCheck is checked.
            Dim mostrarEntregas As Boolean = False
            If dsDatosPresupuesto.Tables(LabelTexts.GetString(741582248)).Rows.Count > 0 Then
                If ShowDeliveriesCheck.Checked Then
                    mostrarEntregas = True
                Else
                    mostrarEntregas = False
                End If
            End If
            ParameterDiscreteValue.Value = mostrarEntregas
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = TitleTexts.GetString(741582277)
            ' ocultarDescripcion follows SixthCheckBox, which in both passes also replaced the
            ' descriptions with a lookup text.
            Dim ocultarDescripcion As Boolean = SixthCheckBox.Checked
            ParameterDiscreteValue.Value = ocultarDescripcion
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = SqlTexts.GetString(741582334)
            Dim stringComboTemas As String = SqlTexts.GetString(741581131)
            ' Any failure reading the owner's combo falls back to the default text, whether the
            ' owner is not Lannerix.Lannerix, nothing is selected or the cast fails. A first
            ' column of 0 also selects the default.
            Try
                If EleventhCheckBox.Checked Then
                    If CType(CType(Owner, Lannerix.Lannerix).ComboBoxIdiomas.SelectedItem, DataRowView)(0) = 0 Then
                        stringComboTemas = TitleTexts.GetString(741581151)
                    Else
                        stringComboTemas = CType(CType(Owner, Lannerix.Lannerix).ComboBoxIdiomas.SelectedItem, DataRowView)(1).ToString
                    End If
                Else
                    stringComboTemas = TitleTexts.GetString(741581151)
                End If
            Catch ex As Exception
                stringComboTemas = PromptTexts.GetString(741581147)
            End Try
            ParameterDiscreteValue.Value = stringComboTemas
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = PromptTexts.GetString(741581902)
            ' Mirrors the previous block for TenthCheckBox and ComboBoxLenguaje_tema, with the
            ' same fallback on any exception.
            Dim stringComboTextos As String = PromptTexts.GetString(741581147)
            Try
                If TenthCheckBox.Checked Then
                    If CType(CType(Owner, Lannerix.Lannerix).ComboBoxLenguaje_tema.SelectedItem, DataRowView)(0) = 0 Then
                        stringComboTextos = ConfigTexts.GetString(741581135)
                    Else
                        stringComboTextos = CType(CType(Owner, Lannerix.Lannerix).ComboBoxLenguaje_tema.SelectedItem, DataRowView)(1).ToString
                    End If
                Else
                    stringComboTextos = ConfigTexts.GetString(741581135)
                End If
            Catch ex As Exception
                stringComboTextos = TitleTexts.GetString(741581151)
            End Try
            ParameterDiscreteValue.Value = stringComboTextos
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = TitleTexts.GetString(741582274)
            Dim textoImporteBase As String = importeBase
            ParameterDiscreteValue.Value = textoImporteBase
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = TitleTexts.GetString(741582275)
            ParameterDiscreteValue.Value = importeTotal
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = CaptionTexts.GetString(741582221)
            ' The whole-number flag comes straight from AppData.gg_soloEnteros, not from a control
            ' on this form.
            Dim soloEnteros As Boolean = AppData.gg_soloEnteros
            ParameterDiscreteValue.Value = soloEnteros
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = SqlTexts.GetString(741582335)
            Dim hayDetalle As Boolean = mostrarDetalle
            ParameterDiscreteValue.Value = hayDetalle
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = ErrorTexts.GetString(741581949)
            Dim textoVisualesMostrar As String
            ' A blank visuals text is replaced by a lookup text before it is passed.
            If textoVisuales.Trim.Length > 0 Then
                textoVisualesMostrar = textoVisuales.Trim
            Else
                textoVisualesMostrar = LabelTexts.GetString(741581126)
            End If
            ParameterDiscreteValue.Value = textoVisualesMostrar
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = MessageTexts.GetString(741582335)
            Dim textoIva As String
            ' textoIva is also part of a later parameter, joined with a lookup text and a
            ' translated text.
            If VatTextBox.Text.Trim.Length > 0 Then
                textoIva = VatTextBox.Text.Trim
            Else
                textoIva = DataLayer.DL_General.traducir(MiscTexts.Lookup(741581521))
            End If
            ParameterDiscreteValue.Value = textoIva
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = MessageTexts.GetString(741582332)
            Dim sinColumnas As Boolean = False
            ' sinColumnas is True only when ShowMeasurementCheck, ShowSpecialCheck and
            ' ShowPriceCheck are all unchecked.
            If Not ShowMeasurementCheck.Checked And Not ShowSpecialCheck.Checked And Not ShowPriceCheck.Checked Then
                sinColumnas = True
            End If
            ParameterDiscreteValue.Value = sinColumnas
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = QueryTexts.GetString(741581838)
            ParameterDiscreteValue.Value = primero
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = LabelTexts.GetString(741581899)
            ' ShowHeaderOnAllPagesCheck also chose the plan image scale and the subreport field
            ' height.
            ParameterDiscreteValue.Value = ShowHeaderOnAllPagesCheck.Checked
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = MessageTexts.GetString(741582333)
            ' The parameter is a lookup prefix joined with the combo's selected item. With no
            ' selection, & treats Nothing as an empty string, leaving only the prefix.
            ParameterDiscreteValue.Value = ConfigTexts.GetString(741581088) & TotalsSymbolComboBox.SelectedItem
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = CaptionTexts.GetString(741582218)
            Dim separadorDecimal As String = AppData.gg_separador_decimal
            ParameterDiscreteValue.Value = separadorDecimal
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = ErrorTexts.GetString(741581942)
            Dim separadorMiles As String = AppData.gg_separador_miles
            ParameterDiscreteValue.Value = separadorMiles
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = MiscTexts.Lookup(741582238)
            ParameterDiscreteValue.Value = calcularDto
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = CaptionTexts.GetString(741582219)
            ParameterDiscreteValue.Value = textoIva + PromptTexts.GetString(741581131) + DataLayer.DL_General.traducir(MiscTexts.Lookup(741582239))
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = PromptTexts.GetString(741581669)
            ' Recomputes the tax percentage the same way porcentajeIva does, but passes the
            ' soloEnteros result directly instead of its CStr text.
            ParameterDiscreteValue.Value = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(dsDatosPresupuesto.Tables(CaptionTexts.GetString(741581447)).Rows(0)(PromptTexts.GetString(741581067))), -1))
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = LabelTexts.GetString(741581897)
            ' resumenAcabados holds the text built earlier by recuperarAcabadosResumen for this
            ' document.
            ParameterDiscreteValue.Value = resumenAcabados
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = TitleTexts.GetString(741582302)
            Dim textoNegrita As Boolean = BoldTextCheck.Checked
            ParameterDiscreteValue.Value = textoNegrita
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            ParameterField = New CrystalDecisions.Shared.ParameterField
            ParameterDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
            ParameterField.ParameterFieldName = SqlTexts.GetString(741582331)
            Dim resumenAcabadosFinal As Boolean = FinishesSummaryCheck.Checked
            ParameterDiscreteValue.Value = resumenAcabadosFinal
            ParameterField.CurrentValues.Add(ParameterDiscreteValue)
            ParameterFields.Add(ParameterField)

            PrintWorker.ReportProgress(70)

            ' Fonts, the data source and logon are all applied to rePresupuesto before it is
            ' handed to the viewer. SetDataSource receives dsDatosPresupuesto with every table
            ' filled or added above.
            ApplyReportFonts(rePresupuesto)
            rePresupuesto.SetDataSource(dsDatosPresupuesto)
            ApplyLogonToReport(rePresupuesto)

            PrintWorker.ReportProgress(80)

            ' Parameters are set on the viewer, not on rePresupuesto, so they apply only when the
            ' report is shown through frm_imprimir.ReportViewer.
            frm_imprimir.ReportViewer.ParameterFieldInfo = ParameterFields
            frm_imprimir.ReportViewer.ReportSource = rePresupuesto
            frm_imprimir.ReportViewer.EnableToolTips = False

            Dim altura As Integer = 0
            ' altura is the height given to two field objects in the subreport. The
            ' header-on-all-pages option uses the smaller value, just as it chose the smaller plan
            ' image scale.
            If ShowHeaderOnAllPagesCheck.Checked Then
                altura = 12797
            Else
                altura = 14817
            End If

            Dim suReport As CrystalDecisions.CrystalReports.Engine.SubreportObject
            ' The SubreportObject is found under the same lookup key used for reVUTexto, and the
            ' fields inside it are found by name. A missing name throws, and the outer Catch logs
            ' it.
            suReport = CType(rePresupuesto.ReportDefinition.ReportObjects(LabelTexts.GetString(741581151)), CrystalDecisions.CrystalReports.Engine.SubreportObject)
            Dim ReportSubCatalogo As CrystalDecisions.CrystalReports.Engine.ReportDocument
            ReportSubCatalogo = suReport.OpenSubreport(suReport.SubreportName)

            Dim objField1 As CrystalDecisions.CrystalReports.Engine.FieldObject
            objField1 = CType(ReportSubCatalogo.ReportDefinition.ReportObjects(TitleTexts.GetString(741582098)), CrystalDecisions.CrystalReports.Engine.FieldObject)
            objField1.Height = altura
            Dim objField2 As CrystalDecisions.CrystalReports.Engine.FieldObject
            objField2 = CType(ReportSubCatalogo.ReportDefinition.ReportObjects(MessageTexts.GetString(741582277)), CrystalDecisions.CrystalReports.Engine.FieldObject)
            objField2.Height = altura
            PrintWorker.ReportProgress(100)
            ' liberaMemoria runs once before the dialog and again after the viewer and the report
            ' are disposed.
            DataLayer.DL_General.liberaMemoria()
            PrintProgressBar.Visible = False

            TranslateReportTexts(frm_imprimir, PromptTexts.GetString(741581170))

            frm_imprimir.g_tipo_Listado = ErrorTexts.GetString(741581084)
            ' This needs at least one row in that table, and its value is passed to frm_imprimir as the
            ' listing number.
            frm_imprimir.g_num_Listado = dsDatosPresupuesto.Tables(MessageTexts.GetString(741581651)).Rows(0)(ErrorTexts.GetString(741582208)).ToString
            frm_imprimir.g_listadoPresupuesto = rePresupuesto
            ' ShowDialog blocks until the viewer closes, so frm_imprimir and rePresupuesto are
            ' disposed only after the user has finished with them.
            frm_imprimir.ShowDialog()
            frm_imprimir.Dispose()
            rePresupuesto.Dispose()
            DataLayer.DL_General.liberaMemoria()

        Catch ex As Exception
            ' Errors are only logged, with the failing method's name from TargetSite and the full
            ' exception text; the user sees no message.
            DataLayer.DL_General.escribirFicheroLog(QueryTexts.GetString(741581151) + ex.TargetSite.Name + MessageTexts.GetString(741581072) + ex.ToString)
        End Try

    End Sub

End Class
End Namespace
