Imports nspaceLannerix.AppGlobals
Imports nspaceLannerix.AppGlobals.AppData
Imports nspaceLannerix.AppStrings

Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one combined text from the given rows. For each row it loads the related piece rows
    ''' over gg_cnLanneRix, skips rows whose key was already written, adds in the units of other
    ''' rows with matching pieces, and appends a description whose form depends on the piece count.
    ''' p_tipo is not read in this body.
    ''' </summary>
    Public Function recuperarAcabados(ByVal p_elems() As DataRow, ByVal p_tipo As Integer) As String
        Try
            ' Catalogo gathers each accepted row's description followed by a separator, so the
            ' order of p_elems decides the order of the output.
            Dim Catalogo As String = PromptTexts.Ⴍ(741581147)

            Dim dsBBDD As DataSet
            Dim daBBDD As OleDb.OleDbDataAdapter

            ' alPk holds one key string per written description, so a later row producing an equal
            ' key adds nothing.
            Dim alPk As New ArrayList
            ' _groupedEntries is a form-level field that BuildGroupSummary fills and the
            ' multi-piece branch reads; it is cleared again before each row's grouping pass.
            _groupedEntries = New Hashtable

            For Each lineDocProm As DataRow In p_elems
                dsBBDD = New DataSet
                ' The query is built by placing the row's value between two fixed fragments; Fill
                ' opens gg_cnLanneRix if it is closed and closes it again afterwards.
                daBBDD = New OleDb.OleDbDataAdapter(LabelTexts.Ⴍ(741582120) & lineDocProm.Item(MiscTexts.cbq(741582205)) & PromptTexts.Ⴍ(741582122), gg_cnLanneRix)
                daBBDD.Fill(dsBBDD, LabelTexts.Ⴍ(741581693))

                Dim tmpDescripcion As String
                Dim tmpCatalogo As String

                tmpDescripcion = CaptionTexts.Ⴍ(741581123)
                ' The three lists stay parallel: index i in each refers to the same piece row, and
                ' every later loop over aPiezas relies on that.
                Dim aPiezas, aPiezasLit, aPiezasCant As New ArrayList

                Dim uds As Integer = 0

                ' A row with no related piece rows adds nothing to the result.
                If dsBBDD.Tables(ConfigTexts.Ⴍ(741582126)).Rows.Count <> 0 Then
                    ' tmpCatalogo is the catalogue summary of this row's pieces; it is also the
                    ' key looked up in _groupedEntries.
                    tmpCatalogo = BuildDescriptionList(dsBBDD.Tables(CaptionTexts.Ⴍ(741582166)))
                    ' The key joins a row field, the number of piece rows and tmpCatalogo. Two
                    ' rows agreeing on all three produce one description.
                    If alPk.Contains(lineDocProm.Item(CaptionTexts.Ⴍ(741581006)) & CaptionTexts.Ⴍ(741580807) & dsBBDD.Tables(MiscTexts.cbq(741582202)).Rows.Count & MiscTexts.cbq(741581138) & tmpCatalogo) = False Then
                        alPk.Add(lineDocProm.Item(MiscTexts.cbq(741580849)) & MiscTexts.cbq(741581138) & dsBBDD.Tables(MessageTexts.Ⴍ(741581676)).Rows.Count & MessageTexts.Ⴍ(741581282) & tmpCatalogo)
                        For Each rwAux As DataRow In dsBBDD.Tables(PromptTexts.Ⴍ(741581575)).Rows
                            aPiezas.Add(rwAux.Item(ErrorTexts.Ⴍ(741581623)))
                            aPiezasLit.Add(rwAux.Item(SqlTexts.Ⴍ(741582189)))
                            aPiezasCant.Add(rwAux.Item(ErrorTexts.Ⴍ(741582303)))
                        Next
                        ' uds starts from this row's own units, with the row value converted
                        ' implicitly to Integer.
                        uds = lineDocProm.Item(LabelTexts.Ⴍ(741582117))
                        Dim udsOtras As Integer = 0
                        ' Every other row whose piece list matches adds its units. For example, a
                        ' row with 2 units plus matching rows of 3 and 1 units gives uds = 6.
                        For Each lpaPlDvInterno As DataRow In p_elems
                            ' Rows whose compared field equals the current row's, including the
                            ' current row itself, are left out of the sum.
                            If lineDocProm.Item(LabelTexts.Ⴍ(741582114)) = lpaPlDvInterno.Item(PromptTexts.Ⴍ(741581614)) Then
                                Continue For
                            End If
                            dsBBDD = New DataSet
                            daBBDD = New OleDb.OleDbDataAdapter(CaptionTexts.Ⴍ(741582160) & lpaPlDvInterno.Item(ConfigTexts.Ⴍ(741582168)) & MessageTexts.Ⴍ(741582186), gg_cnLanneRix)
                            daBBDD.Fill(dsBBDD, CaptionTexts.Ⴍ(741582190))
                            Dim aPiezas2, aPiezasLit2, aPiezasCant2 As New ArrayList
                            For Each rwAux As DataRow In dsBBDD.Tables(SqlTexts.Ⴍ(741582183)).Rows
                                aPiezas2.Add(rwAux.Item(CaptionTexts.Ⴍ(741582163)))
                                aPiezasLit2.Add(rwAux.Item(QueryTexts.Ⴍ(741581614)))
                                aPiezasCant2.Add(rwAux.Item(CaptionTexts.Ⴍ(741582188)))
                            Next
                            Dim bCoincide As Boolean = True
                            ' A match needs the same number of pieces, equal values at each
                            ' position and equal row fields. Position matters, so the same pieces
                            ' in a different order do not match.
                            If aPiezasLit.Count = aPiezasLit2.Count Then
                                For i As Integer = 0 To aPiezasLit.Count - 1
                                    If aPiezas(i) <> aPiezas2(i) Or aPiezasLit(i) <> aPiezasLit2(i) Or lineDocProm.Item(MessageTexts.Ⴍ(741581767)) <> lpaPlDvInterno.Item(TitleTexts.Ⴍ(741580997)) Then
                                        bCoincide = False
                                        Exit For
                                    End If
                                Next
                            Else
                                bCoincide = False
                            End If
                            If bCoincide Then
                                udsOtras += lpaPlDvInterno.Item(MessageTexts.Ⴍ(741582187))
                            End If
                        Next
                        uds += udsOtras
                        ' Cleared so that only the grouping built by the scan below is seen when
                        ' describing this row.
                        _groupedEntries = New Hashtable

                        ' Every row, the current one included, is queried again. Only rows whose
                        ' piece row count equals this row's piece count are passed to
                        ' BuildGroupSummary under tmpCatalogo.
                        For Each rw As DataRow In p_elems
                            dsBBDD = New DataSet
                            daBBDD = New OleDb.OleDbDataAdapter(ErrorTexts.Ⴍ(741582301) & rw.Item(CaptionTexts.Ⴍ(741580816)) & QueryTexts.Ⴍ(741582292), gg_cnLanneRix)
                            daBBDD.Fill(dsBBDD, ErrorTexts.Ⴍ(741582298))

                            If aPiezas.Count = dsBBDD.Tables(ConfigTexts.Ⴍ(741582119)).Rows.Count Then
                                BuildGroupSummary(dsBBDD.Tables(MiscTexts.cbq(741582197)), tmpCatalogo)
                            End If
                        Next

                        ' The description takes one of three shapes: no pieces, one piece, or
                        ' several pieces.
                        If aPiezas.Count = 0 Then
                            tmpDescripcion = tmpDescripcion & uds & SqlTexts.Ⴍ(741581196) & lineDocProm.Item(CaptionTexts.Ⴍ(741581183)) & QueryTexts.Ⴍ(741581278)
                        ElseIf aPiezas.Count = 1 Then
                            ' With a single input row and a single piece, only the piece text is
                            ' written. Otherwise the units, a row field and the piece text are all
                            ' written.
                            If p_elems.Length = 1 Then
                                tmpDescripcion = PromptTexts.Ⴍ(741582142)
                                tmpDescripcion = tmpDescripcion & aPiezasLit(0) & SqlTexts.Ⴍ(741581287)
                                tmpDescripcion = tmpDescripcion.Trim & ConfigTexts.Ⴍ(741581184)
                            Else
                                tmpDescripcion = tmpDescripcion & uds & ErrorTexts.Ⴍ(741581141) & lineDocProm.Item(QueryTexts.Ⴍ(741581153)) & CaptionTexts.Ⴍ(741581236)
                                tmpDescripcion = tmpDescripcion & aPiezasLit(0) & MessageTexts.Ⴍ(741581072)
                                tmpDescripcion = tmpDescripcion.Trim & PromptTexts.Ⴍ(741581034)
                            End If
                        Else
                            Dim bSeEscribio As Boolean = False
                            ' The catalogue name from BuildSelectionFilter is tried only when
                            ' tmpCatalogo came back blank and comprobarTablasBBDD returns true for
                            ' gg_cnCatalogo. A blank name falls through to the generic text below.
                            If tmpCatalogo.Trim.Length = 0 AndAlso DataLayer.DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, PromptTexts.Ⴍ(741582143)) Then
                                Dim nomCat As String = BuildSelectionFilter(aPiezas, aPiezasLit, aPiezasCant)
                                If nomCat.Trim.Length > 0 Then
                                    tmpDescripcion = tmpDescripcion & uds & PromptTexts.Ⴍ(741580903) & lineDocProm.Item(ErrorTexts.Ⴍ(741581102)) & SqlTexts.Ⴍ(741581287) & nomCat
                                    bSeEscribio = True
                                End If
                            End If
                            If Not bSeEscribio Then
                                tmpDescripcion = tmpDescripcion & uds & MiscTexts.cbq(741581196) & lineDocProm.Item(SqlTexts.Ⴍ(741581077)) & ErrorTexts.Ⴍ(741582156)
                                ' When the grouping pass stored an entry under tmpCatalogo,
                                ' FormatRangeLabel writes it and fills xAux with the pieces it
                                ' covered; the remaining pieces are then appended one by one.
                                If _groupedEntries.Contains(tmpCatalogo) Then
                                    Dim xAux As New ArrayList

                                    tmpDescripcion = tmpDescripcion & FormatRangeLabel(_groupedEntries(tmpCatalogo), xAux)

                                    For i As Integer = 0 To aPiezas.Count - 1
                                        If xAux.Contains(aPiezas(i)) = False Then
                                            ' tmpDescripcion already holds the units text here, so
                                            ' this first branch runs only if that text trims to
                                            ' empty.
                                            If tmpDescripcion.Trim.Length = 0 Then
                                                tmpDescripcion = tmpDescripcion & aPiezasLit(i) & CaptionTexts.Ⴍ(741581152)
                                            Else
                                                tmpDescripcion = tmpDescripcion & MiscTexts.cbq(741582195) & aPiezasLit(i) & QueryTexts.Ⴍ(741581278)
                                            End If
                                        End If
                                    Next
                                Else
                                    ' Tests whether every piece text equals the first one.
                                    ' tmpAncho is replaced by a piece text only while it still
                                    ' trims to empty.
                                    Dim tmpAncho As String = TitleTexts.Ⴍ(741581151)
                                    Dim bTodosIguales As Boolean = True
                                    For Each str As String In aPiezasLit
                                        If tmpAncho.Trim.Length = 0 Then
                                            tmpAncho = str
                                        End If
                                        If tmpAncho <> str Then
                                            bTodosIguales = False
                                            Exit For
                                        End If
                                    Next
                                    ' When every piece text is the same, one copy is written
                                    ' instead of repeating it.
                                    If bTodosIguales Then
                                        tmpDescripcion = tmpDescripcion & aPiezasLit(0) & ErrorTexts.Ⴍ(741581186)
                                    Else
                                        Dim aAncho As New ArrayList
                                        Dim nCoinctan As Integer = 0
                                        For i As Integer = 0 To aPiezas.Count - 1
                                            dsBBDD = New DataSet
                                            ' Each piece's aPiezasCant value completes a query on
                                            ' gg_cnCatalogo. A first-row value of 0 flags the
                                            ' piece in aAncho and counts it in nCoinctan. Reading
                                            ' Rows(0) needs at least one returned row; an
                                            ' exception here makes the whole method return the
                                            ' fixed fallback text.
                                            daBBDD = New OleDb.OleDbDataAdapter(MiscTexts.cbq(741582193) & aPiezasCant(i), gg_cnCatalogo)
                                            daBBDD.Fill(dsBBDD, TitleTexts.Ⴍ(741581495))

                                            If dsBBDD.Tables(MessageTexts.Ⴍ(741582178)).Rows(0).Item(ErrorTexts.Ⴍ(741582297)) = 0 Then
                                                aAncho.Add(True)
                                                nCoinctan += 1
                                            Else
                                                aAncho.Add(False)
                                            End If
                                        Next

                                        ' A single flagged piece is handled as if none were
                                        ' flagged, so every piece is written by its text alone.
                                        If nCoinctan = 1 Then
                                            For i As Integer = 0 To aAncho.Count - 1
                                                aAncho.Item(i) = False
                                            Next
                                        End If
                                        ' aLitEscritos records texts already written in collapsed
                                        ' form, so later pieces with the same text are skipped.
                                        Dim aLitEscritos As New ArrayList

                                        For i As Integer = 0 To aPiezas.Count - 1
                                            If aLitEscritos.Contains(aPiezasLit(i)) Then
                                                Continue For
                                            End If
                                            If aAncho.Item(i) Then
                                                ' nCoinct counts the pieces that share this text.
                                                ' For example, with flagged texts A, A, B, nCoinctan
                                                ' is 3 and A occurs twice, so each A piece is
                                                ' written as its value plus its text. If all three
                                                ' were A, A would be written once.
                                                Dim nCoinct As Integer = 0
                                                For j As Integer = 0 To aPiezas.Count - 1
                                                    If aPiezasLit(i) = aPiezasLit(j) Then
                                                        nCoinct += 1
                                                    End If
                                                Next
                                                If nCoinctan = nCoinct Then
                                                    ' A separator follows every entry except the one at
                                                    ' the last index.
                                                    If i < aPiezas.Count - 1 Then
                                                        tmpDescripcion = tmpDescripcion & aPiezasLit(i) & MessageTexts.Ⴍ(741582179)
                                                    Else
                                                        tmpDescripcion = tmpDescripcion & aPiezasLit(i)
                                                    End If

                                                    If aLitEscritos.Contains(aPiezasLit(i)) = False Then
                                                        aLitEscritos.Add(aPiezasLit(i))
                                                    End If
                                                Else
                                                    If i < aPiezas.Count - 1 Then
                                                        tmpDescripcion = tmpDescripcion & aPiezas(i) & MiscTexts.cbq(741581196) & aPiezasLit(i) & CaptionTexts.Ⴍ(741582185)
                                                    Else
                                                        tmpDescripcion = tmpDescripcion & aPiezas(i) & QueryTexts.Ⴍ(741581010) & aPiezasLit(i)
                                                    End If
                                                End If
                                            Else
                                                If i < aPiezas.Count - 1 Then
                                                    tmpDescripcion = tmpDescripcion & aPiezasLit(i) & ConfigTexts.Ⴍ(741582142)
                                                Else
                                                    tmpDescripcion = tmpDescripcion & aPiezasLit(i)
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                                ' Every multi-piece description that took the generic path ends
                                ' with the trimmed text plus a closing fragment.
                                tmpDescripcion = tmpDescripcion.Trim & MiscTexts.cbq(741581074)
                            End If
                        End If
                        ' The trailing separator of the last description is removed by the trim on
                        ' return.
                        Catalogo = Catalogo & tmpDescripcion & MessageTexts.Ⴍ(741581072)
                    End If
                End If
            Next

            ' The whole result is lower-cased, so letter case from the database texts does not
            ' reach the caller.
            Return Catalogo.Trim.ToLower
        Catch ex As Exception
            ' Any exception in a query or conversion discards the partial output and returns one
            ' fixed text.
            Return TitleTexts.Ⴍ(741581151)
        End Try
    End Function

    ''' <summary>
    ''' Builds one text from a table of piece rows by looking up a catalogue value for each row on
    ''' gg_cnCatalogo. Each distinct, non-blank value is written once with the row's text. A row
    ''' with no value falls back to two of its own fields.
    ''' </summary>
    Private Function BuildDescriptionList(ByVal p_tabla As DataTable) As String
        Dim resultado As String = MessageTexts.Ⴍ(741581149)
        Try
            Dim alCatalogos As New ArrayList
            ' The connection is opened only if closed, but the Finally block always closes it, so
            ' callers cannot count on it staying open after this call.
            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If
            Dim cmD As OleDb.OleDbCommand = gg_cnCatalogo.CreateCommand
            For Each rw As DataRow In p_tabla.Rows
                ' One scalar query is run per row. ExecuteScalar gives Nothing when the query
                ' returns no row, which takes the fallback branch.
                cmD.CommandText = PromptTexts.Ⴍ(741582123) & rw.Item(SqlTexts.Ⴍ(741582188))
                Dim valor As String = cmD.ExecuteScalar
                If Not valor Is Nothing Then
                    ' Blank and repeated catalogue values add nothing. For example, rows resolving
                    ' to A, A and B give two entries.
                    If (valor.ToString.Trim.Length > 0) And Not alCatalogos.Contains(valor) Then
                        alCatalogos.Add(valor)
                        ' The first entry gets no leading separator; whether resultado counts as
                        ' empty depends on its starting text after Trim.
                        If resultado.Trim.Length = 0 Then
                            resultado = resultado & valor & MiscTexts.cbq(741581196) & rw.Item(SqlTexts.Ⴍ(741582189))
                        Else
                            resultado = resultado & ConfigTexts.Ⴍ(741581145) & valor & LabelTexts.Ⴍ(741581149) & rw.Item(PromptTexts.Ⴍ(741582120))
                        End If
                    End If
                Else
                    If resultado.Trim.Length = 0 Then
                        resultado = resultado & rw.Item(LabelTexts.Ⴍ(741582118)) & LabelTexts.Ⴍ(741581149) & rw.Item(PromptTexts.Ⴍ(741582120))
                    Else
                        resultado = resultado & CaptionTexts.Ⴍ(741581128) & rw.Item(ConfigTexts.Ⴍ(741581574)) & MessageTexts.Ⴍ(741581205) & rw.Item(TitleTexts.Ⴍ(741581497))
                    End If
                End If
            Next
            Return resultado
        Catch ex As Exception
            ' On error a fixed text is returned, and the caller uses it both as a key part and in
            ' its output.
            Return SqlTexts.Ⴍ(741581131)
        Finally
            gg_cnCatalogo.Close()
        End Try
    End Function

End Class
End Namespace
