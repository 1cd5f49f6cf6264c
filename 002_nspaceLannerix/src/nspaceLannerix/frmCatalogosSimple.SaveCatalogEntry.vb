' Builds budget lines from a two-level finish tree and writes their order numbers into the
' database. The existing lines of budget _budgetId are loaded first, so the DataSet has the table
' schema that new rows are made from. SecondaryTree is walked into a SortedList with consecutive
' keys: the root's Acabados is at key 1 and each leaf follows it, while every leaf's positions and
' style are gathered for the root row. One DataRow is then built per list entry and the table is
' passed to Agrupar. Order numbers are then rewritten by SQL, from a start value the owner
' computes when a parent of the marked row is found, or from a value read for the budget
' otherwise. All steps share the connection gg_cnLanneRix, and the owner window must be a
' Lannerix.Lannerix.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

#Region "Variables"

#End Region

#Region "Métodos"
    ''' <summary>
    ''' Turns the tree in SecondaryTree into budget lines for budget _budgetId: one parent line
    ''' for the root item, then one child line for each leaf. It then renumbers the line order and
    ''' reloads the owner window. Any exception ends the method and is only written to the log.
    ''' Statements already executed against the database stay applied.
    ''' </summary>
    Private Sub SaveCatalogEntry()
        Dim lineBudgetId As Integer
        Dim extraValue, marginValue, indentValue As Integer
        Dim trailingText As String
        Dim firstFinish As Acabados
        Dim adapter As OleDbDataAdapter
        Dim colorText As String
        Dim finishesByIndex As SortedList
        Dim isFirst As Boolean
        Dim quantity, catalogText As String
        Dim command As OleDbCommand
        Dim unusedObject As Object
        Dim unusedCounter, suffixCounter As Integer
        Dim maxEntity, firstMaxEntity, kindText As String
        Dim dataSet As DataSet
        Dim discountText As String
        Dim flagF, isSpecial, specialHeight, specialWidth, specialDepth As Boolean
        Dim sizeText, captionText, promptText, sqlText, emptyCode As String
        Dim maxId, catalogIdFromName, parentEntity As Integer
        Dim ignoreSpecialIncrement As Boolean
        Dim grossAmount, specialAmount, netAmount As Double
        Dim titleText, measurement As String
        Dim specialIncrementAmount As Double
        Dim index As Integer
        Dim materialText, measureText As String
        Dim activeFlag As Boolean
        Dim unusedText, catalogName, catalogPrefix As String
        Dim newRow As DataRow
        Dim visibleFlag As Boolean
        Dim detailText As String
        Dim hiddenFlag As Boolean
        Dim labelText2, codeText, baseCode As String
        Dim order As Integer
        Dim colorText2, sizeText2, materialText2, errorText As String
        Dim imageBytes As Byte()
        Dim plus As String
        Dim unusedNumber As Integer
        Dim positionsText, allPositions As String
        Dim price As Double = 0
        grossAmount = 0
        netAmount = 0
        Dim maximumPoints, minimumPoints, configText As String
        Dim points As Double = 0
        ' plus and trailingText are read once, before the loop. trailingText is never reset, so a
        ' shortening done inside the loop carries over into every later row.
        plus = AppStrings.MiscTexts.GetText(741581125)
        trailingText = AppGlobals.ErrorTexts.GetString(741581146)
        specialAmount = 0
        specialIncrementAmount = 0
        hiddenFlag = False
        unusedObject = Nothing
        Dim reference, label, reference2, summary As String
        Dim unusedObject2 As Object = Nothing
        unusedCounter = 0
        unusedNumber = 0
        finishesByIndex = Nothing
        ' Key 1 is taken by the root tag. Every later key is above it, so the row loop reaches the
        ' root first, and isFirst sends it down the parent branch.
        index = 1
        isFirst = True
        ' firstMaxEntity and baseCode start as placeholders. The root row replaces both before any
        ' child row reads them.
        firstMaxEntity = AppGlobals.QueryTexts.GetString(741581135)
        baseCode = AppGlobals.MessageTexts.GetString(741581149)
        suffixCounter = 1
        Dim sqlText3, queryText2, finishesText As String
        Dim allStyles As String = AppGlobals.MessageTexts.GetString(741581149)
        firstFinish = Nothing
        positionsText = AppGlobals.MessageTexts.GetString(741581149)
        allPositions = AppGlobals.LabelTexts.GetString(741581126)
        order = -1
        visibleFlag = True
        activeFlag = True
        Dim level As Integer
        Dim unit, parentId As String
        Dim categoryNode, childNode As TreeNode
        Dim childEntry As DictionaryEntry
        Dim childParts As String()
        Dim categoryEntry As DictionaryEntry
        Dim categoryParts As String()
        Dim entry As DictionaryEntry
        Dim imageStream As MemoryStream
        Dim finishEntry As DictionaryEntry
        Dim finishParts As String()
        Dim parentCode As String
        Dim orderRow, lineRow As DataRow

        Try
            dataSet = New DataSet()
            ' _budgetId is concatenated into the SQL text. Fill creates the named table with the
            ' result's schema, and NewRow in the loop below depends on that, so this fill must run
            ' before the loop.
            adapter = New OleDbDataAdapter(AppGlobals.MessageTexts.GetString(741581418) & CStr(_budgetId) & AppStrings.SqlTexts.GetString(741581404), AppGlobals.AppData.gg_cnLanneRix)
            adapter.Fill(dataSet, AppGlobals.TitleTexts.GetString(741581140))
            finishesByIndex = New SortedList()
            ' The tree must have a root node. With none, Nodes(0) throws and the Catch ends the
            ' method before any row is built.
            finishesByIndex.Add(index, SecondaryTree.Nodes(0).Tag)

            ' Only two levels under the root are read. A category with children contributes its
            ' children, a category without children contributes itself, and deeper descendants are
            ' not visited.
            For Each categoryNode In SecondaryTree.Nodes(0).Nodes
                index += 1
                If categoryNode.GetNodeCount(False) > 0 Then
                    For Each childNode In categoryNode.Nodes
                        finishesByIndex.Add(index, childNode.Tag)
                        ' Keys of the form "a|b" are turned into 0-based pairs. For example, "3|5"
                        ' adds "2", a separator, "4" and a closing text. Keys that do not split
                        ' into exactly two parts are skipped. A part that is not numeric makes
                        ' CDbl throw.
                        For Each childEntry In CType(childNode.Tag, Acabados).SelectedFinishes()
                            childParts = CStr(childEntry.Key).Split("|"c)
                            If childParts.Length = 2 Then
                                allPositions = allPositions & CStr(CDbl(childParts(0)) - 1) & AppGlobals.ErrorTexts.GetString(741581271) & CStr(CDbl(childParts(1)) - 1) & AppGlobals.CaptionTexts.GetString(741581152)
                            End If
                        Next
                        ' Each leaf's style is appended here, and the collected text is later
                        ' handed to the root's Alternatives.
                        allStyles = allStyles & AppGlobals.LabelTexts.GetString(741581163) & CType(childNode.Tag, Acabados).Style()
                        index += 1
                    Next
                    ' This undoes the increment made after the last child, so the next category's
                    ' own increment lands on the next free key. Example: root at 1, then a
                    ' category with two children takes 2 and 3, and a leaf category takes 4.
                    ' Without this step, key 4 would be skipped, and since SortedList.Add throws
                    ' on a duplicate key, the keys must stay unique.
                    index -= 1
                Else
                    finishesByIndex.Add(index, categoryNode.Tag)
                    For Each categoryEntry In CType(categoryNode.Tag, Acabados).SelectedFinishes()
                        categoryParts = CStr(categoryEntry.Key).Split("|"c)
                        If categoryParts.Length = 2 Then
                            allPositions = allPositions & CStr(CDbl(categoryParts(0)) - 1) & AppGlobals.CaptionTexts.GetString(741580807) & CStr(CDbl(categoryParts(1)) - 1) & AppStrings.ConfigTexts.GetString(741581088)
                        End If
                    Next
                    allStyles = allStyles & AppGlobals.TitleTexts.GetString(741581155) & CType(categoryNode.Tag, Acabados).Style()
                End If
            Next

            ' The root entry gets the styles of all leaves. It is stored back under key 1 so that
            ' the row loop reads the updated value.
            firstFinish = CType(finishesByIndex(1), Acabados)
            firstFinish.Alternatives(allStyles)
            finishesByIndex(1) = firstFinish

            ' SortedList enumerates in ascending key order, so rows are built as the root first
            ' and then the leaves in tree order.
            For Each entry In finishesByIndex
                newRow = dataSet.Tables(AppGlobals.ErrorTexts.GetString(741581089)).NewRow()
                maxId = DL_General.getMaxID(AppGlobals.CaptionTexts.GetString(741581177), AppGlobals.QueryTexts.GetString(741581085), AppGlobals.AppData.gg_cnLanneRix)
                emptyCode = AppGlobals.MessageTexts.GetString(741581149)
                ' The catalog text comes from _currentEntity, not from the entry, so every row
                ' gets the same catalog fields.
                catalogText = _currentEntity.Catalog()
                unusedText = AppGlobals.MessageTexts.GetString(741581149)
                If catalogText.Length > 0 Then
                    ' The catalog text must contain the separator. Without it, IndexOf returns -1,
                    ' Substring(0, -1) throws, and the whole method ends in the Catch.
                    catalogPrefix = catalogText.Substring(0, catalogText.IndexOf(AppGlobals.TitleTexts.GetString(741581302)))
                    catalogName = catalogText.Substring(catalogText.IndexOf(AppGlobals.QueryTexts.GetString(741581261)) + 1)
                Else
                    catalogPrefix = AppStrings.MiscTexts.GetText(741581125)
                    catalogName = AppGlobals.ErrorTexts.GetString(741581146)
                End If
                catalogIdFromName = DL_General.getIdCatalogo(catalogName)
                reference = CType(entry.Value, Acabados).Reference()
                label = CType(entry.Value, Acabados).Label()
                reference2 = CType(entry.Value, Acabados).Reference()
                summary = CType(entry.Value, Acabados).Summary()
                kindText = AppGlobals.QueryTexts.GetString(741581135)
                detailText = AppGlobals.MessageTexts.GetString(741581149)
                ' IIf evaluates both branches, so Color() is called even when it is Nothing. A
                ' Nothing value is stored as the text "0".
                colorText = CStr(IIf(CType(entry.Value, Acabados).Color() Is Nothing, 0, CType(entry.Value, Acabados).Color()))
                materialText = CStr(IIf(CType(entry.Value, Acabados).Material() Is Nothing, 0, CType(entry.Value, Acabados).Material()))
                sizeText = CStr(IIf(CType(entry.Value, Acabados).Size() Is Nothing, 0, CType(entry.Value, Acabados).Size()))
                colorText2 = CStr(IIf(CType(entry.Value, Acabados).Color() Is Nothing, 0, CType(entry.Value, Acabados).Color()))
                materialText2 = CStr(IIf(CType(entry.Value, Acabados).Material() Is Nothing, 0, CType(entry.Value, Acabados).Material()))
                sizeText2 = CStr(IIf(CType(entry.Value, Acabados).Size() Is Nothing, 0, CType(entry.Value, Acabados).Size()))
                quantity = AppGlobals.LabelTexts.GetString(741581299)
                lineBudgetId = _budgetId
                indentValue = 0
                extraValue = 0
                marginValue = 0
                positionsText = AppGlobals.CaptionTexts.GetString(741581123)
                ' The root row has parent 0 and level 0. Its entity number is kept in
                ' firstMaxEntity, and its code is kept in baseCode, so each child row can point to
                ' it and derive its own code.
                If isFirst Then
                    parentEntity = 0
                    maxEntity = CStr(DL_General.getMaxDecoentity(_budgetId))
                    level = 0
                    codeText = _currentEntity.Code() & AppStrings.MiscTexts.GetText(741581411)
                    baseCode = codeText
                    firstMaxEntity = maxEntity
                    finishesText = CType(entry.Value, Acabados).Style()
                    ' The root row starts its positions from the positions collected across all
                    ' leaves. Its own selected finishes are appended after them below.
                    positionsText = allPositions
                    isFirst = False
                Else
                    ' Child rows point to the root's entity number. CInt throws if that value is
                    ' not numeric.
                    parentEntity = CInt(firstMaxEntity)
                    maxEntity = CStr(DL_General.getMaxDecoentity(_budgetId, dataSet.Tables(AppStrings.MiscTexts.GetText(741581136))))
                    finishesText = AppStrings.SqlTexts.GetString(741581131)
                    level = 1
                    ' The child code is the root code, a separator and a three-digit counter,
                    ' giving 001 and then 002. Beyond 999 the counter grows to four digits,
                    ' because PadLeft never truncates.
                    codeText = baseCode & AppGlobals.CaptionTexts.GetString(741581215) & CStr(suffixCounter).PadLeft(3, "0"c)
                    suffixCounter += 1
                End If
                isSpecial = False
                specialWidth = False
                specialHeight = False
                specialDepth = False
                ignoreSpecialIncrement = False
                flagF = False
                promptText = AppGlobals.PromptTexts.GetString(741581147)
                sqlText = AppStrings.SqlTexts.GetString(741581131)
                ' Price, gross, net and points all start from the same Notes value before
                ' aplicaParametros is called. Notes text that is not numeric makes CDbl throw.
                price = CDbl(CType(entry.Value, Acabados).Notes())
                grossAmount = CDbl(CType(entry.Value, Acabados).Notes())
                netAmount = CDbl(CType(entry.Value, Acabados).Notes())
                points = CDbl(CType(entry.Value, Acabados).Notes())
                measurement = AppGlobals.PromptTexts.GetString(741581133)
                sqlText3 = AppStrings.SqlTexts.GetString(741581164)
                queryText2 = AppGlobals.QueryTexts.GetString(741581146)
                ' The current entity's image is encoded as JPEG for every row, so each row stores
                ' the same bytes. MemoryStream.ToArray returns an array even when the stream is
                ' empty, never Nothing.
                imageStream = New MemoryStream()
                _currentEntity.Image().Save(imageStream, System.Drawing.Imaging.ImageFormat.Jpeg)
                imageBytes = imageStream.ToArray()
                unit = AppGlobals.PromptTexts.GetString(741581756)
                ' Rows whose finish has no selection keep the finishesText and positionsText set
                ' above. The trailing-text trim below is skipped for them.
                If CType(entry.Value, Acabados).SelectedFinishes() IsNot Nothing Then
                    For Each finishEntry In CType(entry.Value, Acabados).SelectedFinishes()
                        ' Each selected finish's value is appended with a separator. Positions
                        ' follow the same 1-based to 0-based rule as the tree walk.
                        finishesText &= finishEntry.Value & AppGlobals.QueryTexts.GetString(741581278)
                        finishParts = CStr(finishEntry.Key).Split("|"c)
                        If finishParts.Length = 2 Then
                            positionsText = positionsText & CStr(CDbl(finishParts(0)) - 1) & AppGlobals.TitleTexts.GetString(741581141) & CStr(CDbl(finishParts(1)) - 1) & AppGlobals.PromptTexts.GetString(741581131)
                        End If
                    Next
                    finishesText = finishesText.Trim()
                    ' Only a one-character match at the very end of the trimmed text qualifies,
                    ' and exactly one character is then removed. Example: "ab" plus the separator
                    ' becomes "ab".
                    If trailingText.Trim().Length > 0 AndAlso trailingText.Trim().LastIndexOf(AppStrings.ConfigTexts.GetString(741580837)) + 1 = trailingText.Trim().Length Then
                        trailingText = trailingText.Trim().Substring(0, trailingText.Trim().Length - 1).Trim()
                    End If
                End If
                errorText = AppGlobals.ErrorTexts.GetString(741581146)
                captionText = AppGlobals.CaptionTexts.GetString(741581123)
                configText = AppStrings.ConfigTexts.GetString(741581167)
                titleText = AppGlobals.TitleTexts.GetString(741581166)
                measureText = AppGlobals.PromptTexts.GetString(741581133)
                minimumPoints = AppStrings.SqlTexts.GetString(741581164)
                maximumPoints = AppGlobals.QueryTexts.GetString(741581146)
                discountText = AppGlobals.MessageTexts.GetString(741581141)
                labelText2 = AppGlobals.LabelTexts.GetString(741581137)

                ' minimumPoints and maximumPoints are converted to numbers here, so they must parse as
                ' numbers.
                DL_General.aplicaParametros(catalogText, reference, points, plus, CDbl(minimumPoints), CDbl(maximumPoints), price, grossAmount, netAmount, isSpecial, specialWidth, specialHeight, specialDepth, ignoreSpecialIncrement, measurement, CStr(0), discountText, quantity, unit, AppStrings.SqlTexts.GetString(741581067), specialAmount, specialIncrementAmount, True, True)

                newRow(AppGlobals.MessageTexts.GetString(741581146)) = maxId
                newRow(AppGlobals.PromptTexts.GetString(741581754)) = emptyCode
                newRow(AppGlobals.QueryTexts.GetString(741581272)) = catalogText
                newRow(AppGlobals.LabelTexts.GetString(741580881)) = g_nombre_catalogo
                newRow(AppStrings.ConfigTexts.GetString(741581247)) = catalogIdFromName
                ' A label that is not blank fills its own column. A blank label or a label of
                ' Nothing puts the reference into a column instead.
                If label IsNot Nothing Then
                    If label.Trim().Length > 0 Then
                        newRow(AppGlobals.QueryTexts.GetString(741581088)) = label
                    Else
                        reference = CType(entry.Value, Acabados).Reference()
                        newRow(AppGlobals.CaptionTexts.GetString(741581178)) = reference
                    End If
                Else
                    newRow(AppStrings.MiscTexts.GetText(741581153)) = reference
                End If
                newRow(AppGlobals.CaptionTexts.GetString(741581179)) = reference2
                newRow(AppGlobals.TitleTexts.GetString(741581182)) = summary
                newRow(AppStrings.SqlTexts.GetString(741581265)) = summary
                newRow(AppGlobals.MessageTexts.GetString(741581161)) = kindText
                newRow(AppStrings.MiscTexts.GetText(741581249)) = detailText
                newRow(AppGlobals.CaptionTexts.GetString(741581181)) = colorText
                newRow(AppGlobals.TitleTexts.GetString(741581285)) = materialText
                newRow(AppStrings.SqlTexts.GetString(741581175)) = sizeText
                newRow(AppGlobals.MessageTexts.GetString(741581273)) = colorText2
                newRow(AppStrings.MiscTexts.GetText(741581177)) = materialText2
                newRow(AppGlobals.CaptionTexts.GetString(741581203)) = sizeText2
                newRow(AppGlobals.TitleTexts.GetString(741581183)) = quantity
                newRow(AppStrings.SqlTexts.GetString(741581403)) = _budgetId
                newRow(AppGlobals.PromptTexts.GetString(741581070)) = parentEntity
                newRow(AppGlobals.CaptionTexts.GetString(741581086)) = indentValue
                newRow(AppStrings.SqlTexts.GetString(741581063)) = extraValue
                newRow(AppStrings.MiscTexts.GetText(741581191)) = marginValue
                newRow(AppGlobals.TitleTexts.GetString(741581068)) = maxEntity
                newRow(AppStrings.SqlTexts.GetString(741581087)) = level
                newRow(AppStrings.ConfigTexts.GetString(741581213)) = isSpecial
                newRow(AppStrings.MiscTexts.GetText(741581436)) = specialHeight
                newRow(AppGlobals.QueryTexts.GetString(741581259)) = specialWidth
                newRow(AppGlobals.TitleTexts.GetString(741581062)) = specialDepth
                newRow(AppGlobals.ErrorTexts.GetString(741581223)) = ignoreSpecialIncrement
                newRow(AppGlobals.MessageTexts.GetString(741581227)) = flagF
                newRow(AppGlobals.PromptTexts.GetString(741581341)) = promptText
                newRow(AppGlobals.QueryTexts.GetString(741581169)) = sqlText
                newRow(AppGlobals.LabelTexts.GetString(741581105)) = finishesText.Trim()
                newRow(AppStrings.SqlTexts.GetString(741581103)) = price
                newRow(AppStrings.ConfigTexts.GetString(741581057)) = discountText
                newRow(AppGlobals.PromptTexts.GetString(741581263)) = grossAmount
                newRow(AppGlobals.CaptionTexts.GetString(741581272)) = netAmount
                newRow(AppGlobals.LabelTexts.GetString(741581057)) = points
                newRow(AppStrings.SqlTexts.GetString(741581066)) = measurement
                newRow(AppGlobals.MessageTexts.GetString(741581276)) = sqlText3
                newRow(AppStrings.MiscTexts.GetText(741581076)) = queryText2
                ' imageBytes comes from ToArray and cannot be Nothing, so the bytes are what gets
                ' stored here.
                newRow(AppGlobals.CaptionTexts.GetString(741581230)) = IIf(imageBytes Is Nothing, DBNull.Value, imageBytes)
                newRow(AppGlobals.TitleTexts.GetString(741581206)) = unit
                newRow(AppStrings.SqlTexts.GetString(741581308)) = trailingText
                newRow(AppGlobals.PromptTexts.GetString(741581060)) = errorText
                newRow(AppGlobals.QueryTexts.GetString(741581223)) = AppGlobals.CaptionTexts.GetString(741581123)
                newRow(AppGlobals.MessageTexts.GetString(741581098)) = 0
                newRow(AppGlobals.CaptionTexts.GetString(741581094)) = 0
                newRow(AppStrings.SqlTexts.GetString(741581269)) = 0
                newRow(AppStrings.MiscTexts.GetText(741581065)) = 0
                newRow(AppGlobals.TitleTexts.GetString(741581070)) = 0
                newRow(AppGlobals.MessageTexts.GetString(741581066)) = codeText
                newRow(AppStrings.MiscTexts.GetText(741581103)) = 0
                newRow(AppGlobals.TitleTexts.GetString(741581096)) = 0
                newRow(AppGlobals.MessageTexts.GetString(741581091)) = positionsText.Trim()
                newRow(AppGlobals.PromptTexts.GetString(741581309)) = -1
                newRow(AppGlobals.LabelTexts.GetString(741581397)) = visibleFlag
                newRow(AppStrings.SqlTexts.GetString(741581645)) = hiddenFlag
                newRow(AppStrings.ConfigTexts.GetString(741581302)) = activeFlag
                ' maxEntity is written to two columns of the same row.
                newRow(AppStrings.MiscTexts.GetText(741581118)) = maxEntity
                dataSet.Tables(AppGlobals.QueryTexts.GetString(741581143)).Rows.Add(newRow)
                ' AcceptChanges gives every row in the set the state Unchanged before the table is
                ' passed on.
                dataSet.AcceptChanges()
            Next

            command = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
            ' Looks up the parent of the row marked in the owner window. Owner must be a
            ' Lannerix.Lannerix or the cast throws. No matching row gives Nothing and leads to the
            ' append branch below.
            command.CommandText = AppGlobals.CaptionTexts.GetString(741581415) & CStr(_budgetId) & AppStrings.MiscTexts.GetText(741581213) & CType(Owner, Lannerix.Lannerix).g_idFilaMarcada
            ' The marked row id comes from the owner window and is appended to the SQL text
            ' without quoting.
            parentId = CStr(command.ExecuteScalar())
            ' Agrupar receives the table holding the rows built above. The order updates below run
            ' only after it returns.
            Agrupar(dataSet.Tables(AppGlobals.LabelTexts.GetString(741581180)))
            If parentId IsNot Nothing Then
                command = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
                command.CommandText = AppGlobals.QueryTexts.GetString(741581375) & CStr(_budgetId) & AppGlobals.PromptTexts.GetString(741581328) & parentId
                parentCode = CStr(command.ExecuteScalar())
                ' The owner computes the first order number. The last argument is the count of the
                ' root's direct child nodes plus one; for example, three categories give 4.
                order = CType(Owner, Lannerix.Lannerix).recuperarOrdenacionSiguiente(_budgetId, parentCode, SecondaryTree.Nodes(0).Nodes.Count + 1)
                dataSet = New DataSet()
                adapter = New OleDbDataAdapter(AppGlobals.TitleTexts.GetString(741581382) & CStr(_budgetId) & AppGlobals.CaptionTexts.GetString(741581410), AppGlobals.AppData.gg_cnLanneRix)
                adapter.Fill(dataSet, AppStrings.MiscTexts.GetText(741581136))
                ' One UPDATE is run per returned row, and the order is raised by one each time.
                ' Example: a start of 7 and three rows give 7, 8 and 9.
                For Each orderRow In dataSet.Tables(AppGlobals.TitleTexts.GetString(741581191)).Rows
                    command.CommandText = CStr(AppGlobals.TitleTexts.GetString(741581380) & CStr(order) & AppGlobals.PromptTexts.GetString(741581081) & CStr(_budgetId) & AppStrings.ConfigTexts.GetString(741580908) & orderRow(AppGlobals.LabelTexts.GetString(741581087)))
                    command.ExecuteNonQuery()
                    order += 1
                Next
            Else
                command = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
                command.CommandText = AppGlobals.ErrorTexts.GetString(741581367) & CStr(_budgetId)
                ' CInt throws if the scalar is not a number. Both branches below give the scalar
                ' plus one: 0 gives 1, and 12 gives 13.
                order = CInt(command.ExecuteScalar())
                If order = 0 Then
                    order = 1
                Else
                    order += 1
                End If
                dataSet = New DataSet()
                adapter = New OleDbDataAdapter(AppStrings.MiscTexts.GetText(741581208) & CStr(_budgetId) & AppGlobals.MessageTexts.GetString(741581409), AppGlobals.AppData.gg_cnLanneRix)
                adapter.Fill(dataSet, AppStrings.SqlTexts.GetString(741581170))
                ' Each returned row gets consecutive order numbers from the start value, one
                ' UPDATE per row, as in the branch above.
                For Each lineRow In dataSet.Tables(AppStrings.MiscTexts.GetText(741581136)).Rows
                    command.CommandText = CStr(AppStrings.MiscTexts.GetText(741581430) & CStr(order) & AppGlobals.ErrorTexts.GetString(741580922) & CStr(_budgetId) & AppGlobals.LabelTexts.GetString(741581212) & lineRow(AppGlobals.PromptTexts.GetString(741581141)))
                    command.ExecuteNonQuery()
                    order += 1
                Next
            End If

            ' The shared detail dataset and adapter are replaced and refilled before the owner
            ' window redraws lines and totals. The window then shows the renumbered order.
            ' lineBudgetId always equals _budgetId at this point.
            AppGlobals.AppData.gg_dsLineasDetalle = New DataSet()
            ' lineBudgetId is concatenated into the SQL text of the shared adapter.
            AppGlobals.AppData.gg_adLineasDetalle = New OleDbDataAdapter(AppGlobals.ErrorTexts.GetString(741581252) & CStr(lineBudgetId) & AppGlobals.QueryTexts.GetString(741581369), AppGlobals.AppData.gg_cnLanneRix)
            AppGlobals.AppData.gg_adLineasDetalle.Fill(AppGlobals.AppData.gg_dsLineasDetalle, AppGlobals.CaptionTexts.GetString(741581177))
            CType(Owner, Lannerix.Lannerix).RefreshLines(_budgetId, True, g_control, False, True)
            CType(Owner, Lannerix.Lannerix).LoadBudgetTotals(False)
        Catch ex As Exception
            ' The log line holds the failing method's name and the full exception text. The Sub
            ' then returns normally, so the caller cannot tell success from failure.
            DL_General.escribirFicheroLog(AppGlobals.TitleTexts.GetString(741581121) & ex.TargetSite.Name & AppGlobals.PromptTexts.GetString(741581151) & ex.ToString())
        End Try
    End Sub

#End Region

End Class
End Namespace
