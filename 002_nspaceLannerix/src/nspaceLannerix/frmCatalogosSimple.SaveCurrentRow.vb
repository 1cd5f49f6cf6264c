' Lets the user change the finish selection of one budget detail line and writes that change back
' into the in-memory detail-lines table. SaveCurrentRow reads the selector panels in TopFlowPanel
' and rebuilds the line's style, finish and position texts. It has DL_General.aplicaParametros
' recompute the amounts, stores them on the row, regroups the table and has the owning window
' reload. SaveAndRegroupRows works from the tree instead: CollectTreeNodes fills _nodeLabels and
' _keyList leaf by leaf, and ParsePositionList turns the keys into zero-based form. Each key then
' updates, inserts or replaces a finish sub-row before database commands run and the budget
' reloads. Both methods find their row through g_posiciones and the catalog, reference and res
' globals, and SaveCurrentRow updates g_posiciones once it has finished.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports DataLayer
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the panel-based selection onto the single matching detail row. It does nothing unless
    ''' exactly one row matches and the rebuilt positions differ from g_posiciones.
    ''' </summary>
    Private Sub SaveCurrentRow()
        'ACTUALIZA EL ESTILO DE ACABADO QUE SE HA CAMBIADO DEL COMBO COMPOSICION/ESTILO DE ACABADO
        Dim finishesText, quantity, manufacturerCatalog, discountText As String
        Dim recalculate, heightChanged, widthChanged, depthChanged As Boolean

        Dim rows() As DataRow
        Dim lineId As String

        Dim grossAmount, specialAmount, netAmount, specialIncrementAmount As Double
        Dim codeText, measurement, entityName, positions As String
        Dim price, maximumPoints, minimumPoints, points As Double

        ' styleText and positions both start from the same fixed text, and the panel loop appends
        ' to each one separately.
        Dim styleText As String = AppGlobals.QueryTexts.GetText(741581135)
        finishesText = AppGlobals.MessageTexts.GetText(741581149)
        entityName = AppStrings.SqlTexts.GetText(741581131)
        positions = AppGlobals.QueryTexts.GetText(741581135)
        Dim unit As String
        Dim panelControl As Control
        Dim parts() As String

        Try
            Dim linesTable As DataTable = AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppGlobals.MessageTexts.GetText(741581137))
            ' The nine parts alternate fixed texts with the current global values, and
            ' String.Concat joins them into one DataTable.Select filter.
            parts = New String(8) {}
            parts(0) = AppGlobals.TitleTexts.GetText(741581115)
            parts(1) = g_fabricante_catalogo
            parts(2) = AppGlobals.ErrorTexts.GetText(741581259)
            parts(3) = g_ref
            parts(4) = AppGlobals.MessageTexts.GetText(741581116)
            parts(5) = g_res
            parts(6) = AppGlobals.PromptTexts.GetText(741581319)
            parts(7) = g_posiciones
            parts(8) = AppGlobals.CaptionTexts.GetText(741581089)

            rows = linesTable.Select(String.Concat(parts))

            ' Zero or several matches leave the row, the globals and the owner untouched, and no
            ' message is shown.
            If rows.Length = 1 Then
                ' Every control in TopFlowPanel is cast to PanelAcabadoSelSimple, so a control of
                ' any other type throws. The Catch below logs it and the whole save is abandoned.
                For Each panelControl In Me.TopFlowPanel.Controls
                    finishesText = finishesText & DirectCast(panelControl, PanelAcabadoSelSimple).GetAcabadoLabel().Text & AppGlobals.QueryTexts.GetText(741581149)
                    styleText = styleText & DirectCast(panelControl, PanelAcabadoSelSimple).posicion & AppGlobals.QueryTexts.GetText(741581278)
                    ' The panel's Name and Tag are parsed as integers and lowered by one. A panel
                    ' named "3" with Tag "2" therefore adds 2 and 1, the same zero-based form
                    ' ParsePositionList produces.
                    positions = positions & CInt(DirectCast(panelControl, PanelAcabadoSelSimple).Name) - 1 & AppGlobals.MessageTexts.GetText(741581282) & CInt(CStr(DirectCast(panelControl, PanelAcabadoSelSimple).Tag)) - 1 & AppGlobals.TitleTexts.GetText(741581155)
                Next

                ' Trimming first means the comparison below ignores leading or trailing blanks
                ' left by the joining texts.
                positions = positions.Trim()

                ' An unchanged selection returns here without touching the row, which also avoids
                ' an extra budget reload.
                If g_posiciones <> positions Then

                    If finishesText.Trim.Length > 0 Then
                        ' If the last occurrence of the looked-up text is the final character,
                        ' exactly one character is dropped. For a trimmed length of 10 with the
                        ' match at index 9, 9+1 equals 10, so Substring(0, 9) is kept.
                        If (finishesText.Trim.LastIndexOf(AppGlobals.TitleTexts.GetText(741581130)) + 1) = (finishesText.Trim.Length) Then
                            finishesText = finishesText.Trim.Substring(0, finishesText.Trim.Length - 1).Trim
                        End If
                    End If

                    ' The line id is captured before the row is edited so that LoadDetailLine can
                    ' reopen the same line at the end.
                    lineId = CStr(rows(0)(AppGlobals.TitleTexts.GetText(741581085)))
                    rows(0)(AppGlobals.QueryTexts.GetText(741581118)) = styleText.Trim
                    rows(0)(AppStrings.MiscTexts.GetText(741581075)) = finishesText
                    rows(0)(AppGlobals.PromptTexts.GetText(741581222)) = positions

                    ' Each measure is compared with its original value, and any difference sets
                    ' recalculate together with that measure's own flag.
                    If g_largo <> g_origlargo Then
                        recalculate = True
                        widthChanged = True
                    End If

                    If g_alto <> g_origalto Then
                        recalculate = True
                        heightChanged = True
                    End If

                    If g_fondo <> g_origfondo Then
                        recalculate = True
                        depthChanged = True
                    End If

                    ' And, unlike AndAlso, evaluates both operands, so a DBNull in either column
                    ' makes CStr or the comparison throw, which the Catch then logs.
                    If CStr(rows(0)(AppStrings.SqlTexts.GetText(741581090))).Length > 0 And rows(0)(AppGlobals.CaptionTexts.GetText(741581294)) <> AppGlobals.CaptionTexts.GetText(741581166) Then
                        ' CallByName reads properties of the row values by name at run time. A
                        ' dimension flag is cleared when its lookup below returns more than -1,
                        ' and when all three end up cleared, recalculate is dropped.
                        If CallByName(CallByName(rows(0)(AppGlobals.CaptionTexts.GetText(741581093)), AppGlobals.PromptTexts.GetText(741581011), CallType.Get), AppGlobals.PromptTexts.GetText(741581008), CallType.Get) > 0 And CallByName(rows(0)(AppStrings.MiscTexts.GetText(741581058)), AppStrings.ConfigTexts.GetText(741581194), CallType.Get) <> AppStrings.MiscTexts.GetText(741581142) Then
                            If widthChanged Then

                                If CallByName(rows(0)(AppGlobals.CaptionTexts.GetText(741581093)), AppGlobals.PromptTexts.GetText(741581316), CallType.Get, AppStrings.ConfigTexts.GetText(741581102)) > -1 Then
                                    widthChanged = False
                                End If

                            End If

                            If heightChanged Then

                                If CallByName(rows(0)(AppStrings.SqlTexts.GetText(741581377)), AppGlobals.LabelTexts.GetText(741581437), CallType.Get, AppGlobals.QueryTexts.GetText(741581087)) > -1 Then
                                    heightChanged = False
                                End If

                            End If

                            If depthChanged Then

                                If CallByName(rows(0)(AppStrings.MiscTexts.GetText(741581058)), AppStrings.ConfigTexts.GetText(741581435), CallType.Get, AppGlobals.ErrorTexts.GetText(741581091)) > -1 Then
                                    depthChanged = False
                                End If

                            End If

                            If widthChanged = False And heightChanged = False And depthChanged = False Then
                                recalculate = False
                            End If
                        Else
                            ' If the late-bound conditions fail, recalculate is cleared while the
                            ' three dimension flags keep their values.
                            recalculate = False
                        End If
                    End If

                    manufacturerCatalog = g_fabricante_catalogo
                    ' Points, minimum, maximum and price all start from the same Thumbnail value,
                    ' and CDbl throws if that value is not numeric.
                    points = CDbl(_currentEntity.Thumbnail)
                    entityName = _currentEntity.Name
                    minimumPoints = CDbl(_currentEntity.Thumbnail)
                    maximumPoints = CDbl(_currentEntity.Thumbnail)
                    price = CDbl(_currentEntity.Thumbnail)
                    grossAmount = CDbl(AppGlobals.QueryTexts.GetText(741581146))
                    netAmount = CDbl(AppStrings.ConfigTexts.GetText(741581167))
                    ' recalculate is overwritten here from the row, so the checks above reach
                    ' aplicaParametros only through the three dimension flags.
                    recalculate = CBool(rows(0)(AppGlobals.ErrorTexts.GetText(741581260)))
                    measurement = CStr(rows(0)(AppGlobals.TitleTexts.GetText(741581075)))
                    codeText = DirectCast(Owner, Lannerix.Lannerix).CodeBox.Text
                    discountText = CStr(rows(0)(AppStrings.SqlTexts.GetText(741581102)))
                    quantity = CStr(rows(0)(AppStrings.SqlTexts.GetText(741581272)))
                    unit = CStr(rows(0)(AppStrings.SqlTexts.GetText(741581096)))

                    ' The row columns below are written from the same variables passed here, so
                    ' whatever values they hold after this call are what gets stored.
                    DL_General.aplicaParametros(manufacturerCatalog, g_ref, points, entityName, minimumPoints, maximumPoints, price, grossAmount, netAmount, recalculate, widthChanged, heightChanged, depthChanged, False, measurement, codeText, discountText, quantity, unit, AppGlobals.ErrorTexts.GetText(741581084), specialAmount, specialIncrementAmount, True, True)

                    'ACTUALIZAMOS LA LINEA DE SU ESTILO CON LOS TOTALES DE ACABADOS, TIEMPO...
                    rows(0)(AppGlobals.LabelTexts.GetText(741581057)) = points
                    rows(0)(AppGlobals.CaptionTexts.GetText(741581057)) = minimumPoints
                    rows(0)(AppGlobals.PromptTexts.GetText(741581308)) = maximumPoints
                    rows(0)(AppGlobals.MessageTexts.GetText(741581171)) = price
                    rows(0)(AppGlobals.ErrorTexts.GetText(741581057)) = grossAmount
                    rows(0)(AppGlobals.TitleTexts.GetText(741581082)) = netAmount

                    ' The order is fixed: the row is edited, the table is regrouped, then the
                    ' owner reloads the budget, its totals, and finally the single line by lineId.
                    Agrupar(AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppGlobals.MessageTexts.GetText(741581137)))

                    DirectCast(Owner, Lannerix.Lannerix).LoadBudget(_budgetId, True, g_control, False, True) 'YA GUARDAMOS EN BASE DE DATOS.

                    DirectCast(Owner, Lannerix.Lannerix).LoadBudgetTotals(False)

                    DirectCast(Owner, Lannerix.Lannerix).LoadDetailLine(CInt(lineId))
                    ' The globals are updated last, so if an earlier step throws, g_posiciones
                    ' keeps its old value and the next call compares against it again.
                    AppGlobals.AppData.gg_ldElementos.style = styleText
                    g_style = styleText
                    g_posiciones = positions
                End If
            End If
        Catch ex As Exception
            ' Errors are only logged with the method name and the full exception text. Row edits
            ' made before the failure stay in the table.
            DL_General.escribirFicheroLog(AppGlobals.PromptTexts.GetText(741581127) & ex.TargetSite.Name & AppStrings.SqlTexts.GetText(741581130) & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Applies the tree selection to the grouped line found by g_posiciones. For each of the line's
    ''' finish sub-rows, it updates the row, inserts new rows or replaces the code, depending on the
    ''' collected keys.
    ''' </summary>
    Private Sub SaveAndRegroupRows()
        'ACTUALIZAMOS EL STYLE QUE SE HA CAMBIADO DESDE EL PEQUEÑO COMBOBOX PARA SELECCIONAR COMPOSICION/ESTILO DE ACABADO
        Dim positions As String = AppStrings.MiscTexts.GetText(741581125)
        Dim keys As String = AppGlobals.ErrorTexts.GetText(741581146)
        Dim labels As String = AppGlobals.CaptionTexts.GetText(741581123)

        Dim index As Integer = 0
        Dim developCount As Integer = 0

        Dim rows(), lineRows() As DataRow
        Dim lineRow As DataRow
        Dim count As Integer
        Dim counter As Integer

        Dim newRow As Object

        Dim parts() As String


        Try

            ' Without a stored position list there is no row to look up, so nothing happens.
            If g_posiciones IsNot Nothing Then

                positions = g_posiciones

                Dim linesTable As DataTable
                linesTable = AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppStrings.ConfigTexts.GetText(741581178))
                ' The filter has the same nine-part shape as in SaveCurrentRow, but it takes its
                ' position value from g_posiciones.
                parts = New String(8) {}
                parts(0) = AppGlobals.LabelTexts.GetText(741581439)
                parts(1) = g_fabricante_catalogo
                parts(2) = AppStrings.SqlTexts.GetText(741581378)
                parts(3) = g_ref
                parts(4) = AppStrings.ConfigTexts.GetText(741581399)
                parts(5) = g_res
                parts(6) = AppStrings.MiscTexts.GetText(741581419)
                parts(7) = positions
                parts(8) = AppGlobals.PromptTexts.GetText(741581101)
                rows = linesTable.Select(String.Concat(parts))

                If rows.Length = 1 Then

                    ' Both lists are recreated because CollectTreeNodes only appends to them.
                    _nodeLabels = New ArrayList
                    _keyList = New ArrayList

                    ' Nodes(0) requires the tree to have at least one root node, otherwise the
                    ' call throws and the Catch logs it.
                    CollectTreeNodes(Me.SecondaryTree.Nodes(0))

                    ' The number of developments is read before the loop because it divides each
                    ' sub-row's count below.
                    developCount = CInt(rows(0)(AppStrings.ConfigTexts.GetText(741581254)))
                    'SACAMOS EL NUMERO DE DESARROLLOS SI LA LINEA ORIGEN ESTA AGRUPADA

                    _keyList = ParsePositionList(_keyList)

                    If _keyList Is Nothing Then
                        Exit Sub
                    End If

                    ' The zero-based keys are joined into one string so they can be compared with
                    ' positions at the test below.
                    For Each keyItem As String In _keyList
                        keys = keys & AppGlobals.QueryTexts.GetText(741581278) & keyItem
                    Next

                    keys = keys.Trim

                    If _nodeLabels Is Nothing Then
                        Exit Sub
                    End If

                    For Each labelItem As String In _nodeLabels
                        labels = labels & AppGlobals.QueryTexts.GetText(741581278) & labelItem
                    Next

                    labels = labels.Trim

                    ' Rows are rewritten only when the new keys differ from the stored positions.
                    If keys <> positions Then

                        rows(0)(AppGlobals.CaptionTexts.GetText(741581255)) = labels
                        rows(0)(AppGlobals.QueryTexts.GetText(741581670)) = keys

                        'CRITERIO DE BUSQUEDA DESDE/HASTA
                        lineRows = AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppStrings.ConfigTexts.GetText(741581178)).Select(AppStrings.ConfigTexts.GetText(741581269) & rows(0)(AppGlobals.QueryTexts.GetText(741581113)))


                        For Each lineRow In lineRows

                            'RECORREMOS EL STYLE PARA ACABADO Y OBTENEMOS CADA UNO DE SUS LINEAS DE ACABADO
                            count = CInt(lineRow(AppGlobals.PromptTexts.GetText(741581113)))

                            ' For a grouped line, the count is split across the developments. With
                            ' 6 and 3, CInt(2.0) gives 2. With 5 and 2, CInt(2.5) rounds to the
                            ' even value, 2.
                            If developCount > 1 Then
                                count = CInt(1 * count / developCount)
                            End If

                            ' The For limit is evaluated once, so lowering count inside the loop
                            ' does not shorten it. It only changes the count > 1 test on later
                            ' passes. With count 3, passes 0 and 1 insert rows and pass 2 updates
                            ' the existing one.
                            For counter = 0 To count - 1

                                ' index runs across all sub-rows together, so the total number of
                                ' passes must not exceed the number of collected keys, or the Item
                                ' access throws.
                                If _keyList(index) <> lineRow(AppGlobals.ErrorTexts.GetText(741581418)) Then

                                    If count > 1 Then

                                        ' BuildDetailRow returns an Object, so the column
                                        ' assignments below are late-bound. If it returns Nothing,
                                        ' nothing is inserted, but count is still lowered.
                                        newRow = frmCatalogos.BuildDetailRow(lineRow, g_nombre_catalogo, _budgetId)

                                        If newRow IsNot Nothing Then

                                            newRow(AppGlobals.MessageTexts.GetText(741581058)) = _nodeLabels.Item(index)
                                            newRow(AppGlobals.CaptionTexts.GetText(741581207)) = _keyList.Item(index)
                                            ' The code is the parent's code plus a joining text
                                            ' plus the one-based index padded to three digits, so
                                            ' index 4 gives "005".
                                            newRow(AppStrings.SqlTexts.GetText(741581091)) = rows(0)(AppGlobals.CaptionTexts.GetText(741581220)) & AppGlobals.CaptionTexts.GetText(741581215) & (index + 1).ToString.PadLeft(3, "0")
                                            newRow(AppGlobals.ErrorTexts.GetText(741581116)) = lineRow(AppGlobals.TitleTexts.GetText(741581091))
                                            newRow(AppGlobals.PromptTexts.GetText(741581113)) = 1 * developCount

                                            'AÑADIMOS EL ACABADO
                                            AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppStrings.ConfigTexts.GetText(741581178)).Rows.InsertAt(DirectCast(newRow, DataRow), index + 1)

                                        End If

                                        ' The existing row's count is set to the development count
                                        ' and its column is advanced by one from the related
                                        ' column.
                                        lineRow(AppGlobals.LabelTexts.GetText(741581282)) = 1 * developCount
                                        lineRow(AppGlobals.LabelTexts.GetText(741581248)) = lineRow(AppStrings.MiscTexts.GetText(741581096)) + 1
                                        count = count - 1
                                    Else
                                        'EXISTE LINEA PARA ACTUALIZAR EL ACABADO
                                        lineRow(AppGlobals.QueryTexts.GetText(741581118)) = _nodeLabels.Item(index)
                                        lineRow(AppGlobals.TitleTexts.GetText(741581101)) = _keyList.Item(index)
                                        lineRow(AppGlobals.ErrorTexts.GetText(741581242)) = rows(0)(AppGlobals.PromptTexts.GetText(741581078)) & AppGlobals.PromptTexts.GetText(741580903) & (index + 1).ToString.PadLeft(3, "0")
                                        lineRow(AppGlobals.LabelTexts.GetText(741581248)) = lineRow(AppStrings.MiscTexts.GetText(741581096))
                                    End If
                                Else
                                    'SUSTITUIR EL ACABADO POR OTRO
                                    lineRow(AppGlobals.CaptionTexts.GetText(741581220)) = rows(0)(AppStrings.SqlTexts.GetText(741581091)) & AppStrings.SqlTexts.GetText(741581196) & (index + 1).ToString.PadLeft(3, "0")
                                    ' When the key already matches, only the code is renumbered
                                    ' and one column is copied from another on the same row.
                                    lineRow(AppStrings.MiscTexts.GetText(741581096)) = lineRow(AppGlobals.ErrorTexts.GetText(741581116))
                                End If

                                ' index advances once per pass whatever branch was taken, which
                                ' keeps it aligned with _keyList and _nodeLabels.
                                index = index + 1
                            Next

                        Next

                        'CÁLCULOS ACABADOS
                        rows(0)(AppGlobals.MessageTexts.GetText(741581171)) = _currentEntity.Thumbnail

                        'DESAGRUPAMOS
                        If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                            ' The shared connection is opened only if it is closed, and it is left
                            ' open afterwards for later use.
                            AppGlobals.AppData.gg_cnLanneRix.Open()
                        End If

                        ' Both statements reuse the shared command object, with _budgetId appended
                        ' to each text, and they run in this order.
                        AppGlobals.AppData.gg_cm = AppGlobals.AppData.gg_cnLanneRix.CreateCommand
                        AppGlobals.AppData.gg_cm.CommandText = AppStrings.MiscTexts.GetText(741581412) & _budgetId
                        AppGlobals.AppData.gg_cm.ExecuteNonQuery()

                        AppGlobals.AppData.gg_cm.CommandText = AppStrings.SqlTexts.GetText(741581407) & _budgetId
                        AppGlobals.AppData.gg_cm.ExecuteNonQuery()

                        ' The regroup happens after the database statements and before the owner
                        ' reloads the budget and its totals.
                        Agrupar(AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppStrings.MiscTexts.GetText(741581155)))

                        DirectCast(Owner, Lannerix.Lannerix).LoadBudget(_budgetId, True, g_control, False, True) 'YA GUARDAMOS EN BASE DE DATOS.

                        DirectCast(Owner, Lannerix.Lannerix).LoadBudgetTotals(False)


                    End If

                End If

            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(AppGlobals.TitleTexts.GetText(741581121) & ex.TargetSite.Name & AppGlobals.PromptTexts.GetText(741581151) & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Walks the tree depth first. Any node with descendants is recursed into, and each leaf whose
    ''' Tag is set adds one label and one key in visiting order.
    ''' </summary>
    Private Sub CollectTreeNodes(Optional ByVal parentNode As TreeNode = Nothing)
        'RECORRE EL TREEVIEW1 BUSCANDO LOS ACABADOS BUSCANDO LAS
        'LINEAS DE ACABADO ASOCIADAS A SU NUMERO DE ACABADO 
        Dim childNode As TreeNode
        Dim labelText, keyText As String

        Dim entry As Collections.DictionaryEntry
        Dim finishesEnumerator As Collections.IDictionaryEnumerator

        Try

            ' An exception inside a recursive call is caught by that call's own Try, so the parent
            ' carries on with the next sibling. The lists may then be missing entries for that
            ' branch.
            For Each childNode In parentNode.Nodes

                ' GetNodeCount(True) counts all descendants, so a node counts as a leaf only when
                ' it has no children at any depth.
                If childNode.GetNodeCount(True) > 0 Then
                    CollectTreeNodes(childNode)
                Else
                    If childNode.Tag IsNot Nothing Then

                        ' The Tag is converted to Acabados implicitly. Any other type throws and
                        ' ends this level of the walk without a log entry.
                        Dim finish As Acabados = childNode.Tag

                        If finish.SelectedFinishes IsNot Nothing Then
                            labelText = AppGlobals.MessageTexts.GetText(741581149)
                            keyText = AppStrings.SqlTexts.GetText(741581131)

                            ' Each entry's value goes into the label and each key into the key
                            ' text, in the order the dictionary enumerates them.
                            finishesEnumerator = finish.SelectedFinishes.GetEnumerator()
                            While finishesEnumerator.MoveNext()

                                Dim currentItem = finishesEnumerator.Current
                                Dim currentEntry = CType(currentItem, DictionaryEntry)

                                entry = currentEntry

                                labelText = labelText & AppGlobals.CaptionTexts.GetText(741581152) & entry.Value
                                keyText = keyText & AppGlobals.LabelTexts.GetText(741581163) & entry.Key


                            End While

                            ' Each tagged leaf adds exactly one label and one key, which keeps
                            ' _nodeLabels and _keyList index-aligned for SaveAndRegroupRows.
                            _nodeLabels.Add(labelText.Trim)
                            _keyList.Add(keyText.Trim)

                            _nodeValues.Add(finish.Alternatives)

                            If _nodeExtras2 IsNot Nothing Then
                                _nodeExtras2.Add(finish.Code)
                            End If
                            If _groupRows IsNot Nothing Then
                                _groupRows.Add(finish.Finishes)
                            End If

                        Else

                            ' Leaves without selected finishes add their style and category, but
                            ' no _nodeValues entry, so _nodeValues can hold fewer items than the
                            ' other two lists.
                            _nodeLabels.Add(finish.Style)
                            _keyList.Add(finish.Category)

                            If _groupRows IsNot Nothing Then
                                _groupRows.Add(finish.Finishes)
                            End If
                        End If

                    End If
                End If

            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Converts each key text of space-separated "a|b" pairs into one-based-minus-one form and
    ''' keeps one output entry per input, in the same order.
    ''' </summary>
    Private Function ParsePositionList(ByVal positionList As ArrayList) As ArrayList
        Dim trimmed As String
        Dim pairs() As String
        Dim result As ArrayList

        Try

            Dim positions, pair, pairParts() As String

            result = New ArrayList
            For Each item As String In positionList
                trimmed = item.Trim()

                pairs = trimmed.Split({" "c})

                positions = AppGlobals.LabelTexts.GetText(741581126)

                For Each pair In pairs

                    ' Only pieces with exactly two parts are used, so empty pieces from doubled
                    ' spaces are skipped.
                    pairParts = pair.Split({"|"c})
                    If pairParts.Length = 2 Then
                        ' Each part is converted to a number implicitly and lowered by one, so
                        ' "3|2 1|1" contributes 2 and 1, then 0 and 0, joined by the looked-up
                        ' texts.
                        positions = positions & AppGlobals.MessageTexts.GetText(741581072) & (pairParts(0) - 1) & AppGlobals.LabelTexts.GetText(741580932) & (pairParts(1) - 1)
                    End If
                Next
                result.Add(positions.Trim)
            Next

            Return result
        Catch ex As Exception
            ' Any failure, such as a non-numeric part, discards all results, and the caller then
            ' exits without saving.
            Return Nothing
        End Try


    End Function
End Class
End Namespace
