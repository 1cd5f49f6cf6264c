' Builds a new line row for the current budget, either from defaults or by copying the columns of
' a given row, and then reloads the main form's detail lines and totals. AddCatalogEntry fills one
' set of locals in one of two branches and passes them to DL_General.aplicaParametros. It then
' reads the budget's existing lines through an OleDbDataAdapter so that their table supplies the
' schema for the new DataRow. It depends on shared state in AppGlobals.AppData: the connection
' gg_cnLanneRix, the main form gg_frm_lannerix with its marked row id, and the detail-line DataSet
' and adapter, which it replaces. Column names, query pieces and default texts all come from the
' lookup tables in AppGlobals and AppStrings by numeric key.
Imports System.Data.OleDb

Namespace nspaceLannerix
    Partial Public Class frmCatalogos
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Adds one line to the budget identified by _budgetId. With no sourceRow every field
        ''' takes a default; otherwise the fields are copied from sourceRow. Any exception is
        ''' written to the log file and swallowed, so the caller gets no sign of failure and no
        ''' confirmation is shown.
        ''' </summary>
        Friend Sub AddCatalogEntry(Optional ByVal sourceRow As DataRow = Nothing)
            Dim value3, value4, value2 As Integer
            Dim text1, text2, quantity, manufacturerCatalog, origin As String
            Dim counter As Integer
            ' text4 and text22 get a lookup text at declaration, but both branches assign them
            ' again, so these first values never reach the new row.
            Dim text4 As String = AppGlobals.TitleTexts.GetString(741581151)
            Dim secondId, text5, discountText As String
            Dim flag6, isSpecial, specialHeight, specialWidth, specialDepth As Boolean
            Dim text6, text7, text8, text9, code As String
            Dim newId, lineType, value1, budgetId As Integer
            Dim ignoreSpecialIncrement As Boolean
            Dim grossAmount, specialAmount, netAmount As Double
            Dim text10, text11 As String
            Dim specialIncrementAmount As Double
            Dim text12, measurement As String
            Dim flag7 As Boolean
            Dim text14 As String
            Dim flag8 As Boolean
            Dim text15 As String
            Dim flag9 As Boolean
            Dim text16, globalOrder As String
            Dim nextOrder As Integer
            Dim text17, text18, text19, text20 As String
            Dim imageData As Byte()
            Dim plus As Double
            Dim counter2 As Integer
            Dim text21 As String
            Dim text22 As String = AppGlobals.PromptTexts.GetString(741581147)
            ' nextOrder starts at -1, but both branches replace it with the result of
            ' recuperarOrdenacionSiguiente before it is written to the row.
            nextOrder = -1
            ' flag8 and flag9 are not changed anywhere below, so every new row gets True and False
            ' in their columns whichever branch runs.
            flag8 = True
            flag9 = False
            Dim price As Double
            Dim maximumPoints, minimumPoints, text25 As String
            Dim points As Double
            Dim lineReference, lineReference2, text26, text27, text28, text29, text30, text31 As String
            Dim flag10 As Boolean = False
            ' origin and flag7 are likewise fixed for every new row, copied or default.
            origin = AppGlobals.CaptionTexts.GetString(741581123)
            flag7 = True
            counter = 0
            counter2 = 0
            Dim lineKind As Integer
            Dim unit As String
            Dim adapter As OleDbDataAdapter
            Dim lineData As DataSet
            Dim newRow As DataRow
            Try
                ' newId is fetched before the branch is chosen; the copy branch overwrites it
                ' straight away with the source row's own id column, so only a default entry keeps
                ' this value.
                newId = DataLayer.DL_General.getMaxID(AppStrings.MiscTexts.GetString(741581136), AppGlobals.PromptTexts.GetString(741581141), AppGlobals.AppData.gg_cnLanneRix)
                If sourceRow Is Nothing Then
                    ' budgetId has to be set here, before recuperarOrdenacionSiguiente at the end
                    ' of this branch, because that call takes budgetId; an unassigned Integer
                    ' would pass 0.
                    budgetId = _budgetId
                    code = AppStrings.MiscTexts.GetString(741581125)
                    manufacturerCatalog = AppGlobals.ErrorTexts.GetString(741581146)
                    lineType = 0
                    lineReference = AppGlobals.AppData.gg_refLineaTexto
                    lineReference2 = AppGlobals.AppData.gg_refLineaTexto
                    text26 = AppStrings.ConfigTexts.GetString(741581135)
                    text28 = AppGlobals.TitleTexts.GetString(741581151)
                    text27 = AppGlobals.PromptTexts.GetString(741581147)
                    text5 = AppStrings.SqlTexts.GetString(741581131)
                    text15 = AppGlobals.QueryTexts.GetString(741581135)
                    text2 = AppGlobals.MessageTexts.GetString(741581141)
                    text12 = AppGlobals.LabelTexts.GetString(741581137)
                    text6 = AppStrings.MiscTexts.GetString(741581142)
                    text17 = AppGlobals.ErrorTexts.GetString(741581156)
                    text19 = AppGlobals.CaptionTexts.GetString(741581166)
                    text18 = AppStrings.ConfigTexts.GetString(741581167)
                    quantity = AppGlobals.TitleTexts.GetString(741581199)
                    value1 = 0
                    value2 = 0
                    value3 = 0
                    value4 = 0
                    ' The default secondId comes from a second getMaxID call on a different table
                    ' and column pair, converted to String; it is written to two columns of the
                    ' new row.
                    secondId = CStr(DataLayer.DL_General.getMaxID(AppGlobals.CaptionTexts.GetString(741581177), AppGlobals.QueryTexts.GetString(741581113), AppGlobals.AppData.gg_cnLanneRix))
                    lineKind = 2
                    isSpecial = False
                    specialWidth = False
                    specialHeight = False
                    specialDepth = False
                    ignoreSpecialIncrement = False
                    flag6 = False
                    text8 = AppStrings.SqlTexts.GetString(741581131)
                    text9 = AppGlobals.QueryTexts.GetString(741581135)
                    text31 = AppGlobals.MessageTexts.GetString(741581149)
                    ' The numeric defaults are parsed from lookup texts with CDbl; a text that
                    ' does not parse throws InvalidCastException, which ends in the Catch before
                    ' any row is built.
                    price = CDbl(AppGlobals.LabelTexts.GetString(741581137))
                    specialAmount = CDbl(AppGlobals.PromptTexts.GetString(741581133))
                    specialIncrementAmount = CDbl(AppGlobals.ErrorTexts.GetString(741581156))
                    grossAmount = CDbl(AppGlobals.QueryTexts.GetString(741581146))
                    netAmount = CDbl(AppStrings.ConfigTexts.GetString(741581167))
                    points = CDbl(AppGlobals.LabelTexts.GetString(741581137))
                    plus = CDbl(AppGlobals.PromptTexts.GetString(741581147))
                    measurement = AppGlobals.ErrorTexts.GetString(741581156)
                    text29 = AppGlobals.CaptionTexts.GetString(741581166)
                    text30 = AppStrings.ConfigTexts.GetString(741581167)
                    discountText = AppGlobals.TitleTexts.GetString(741581166)
                    unit = AppGlobals.PromptTexts.GetString(741581756)
                    text1 = AppStrings.SqlTexts.GetString(741581131)
                    ' With no image, imageData stays Nothing and is stored as DBNull.Value when
                    ' the row is built.
                    imageData = Nothing
                    text20 = AppStrings.ConfigTexts.GetString(741581135)
                    text7 = AppGlobals.TitleTexts.GetString(741581151)
                    text25 = AppGlobals.PromptTexts.GetString(741581133)
                    text10 = AppStrings.SqlTexts.GetString(741581164)
                    text11 = AppGlobals.QueryTexts.GetString(741581146)
                    minimumPoints = AppGlobals.MessageTexts.GetString(741581141)
                    maximumPoints = AppGlobals.LabelTexts.GetString(741581137)
                    ' getOrdenGlobal is called with _budgetId and lineReference, so lineReference
                    ' must already hold gg_refLineaTexto from earlier in this branch.
                    globalOrder = DataLayer.DL_General.getOrdenGlobal(_budgetId, lineReference)
                    text14 = AppGlobals.PromptTexts.GetString(741581147)
                    text16 = AppStrings.SqlTexts.GetString(741581164)
                    text21 = AppGlobals.QueryTexts.GetString(741581146)
                    text4 = AppGlobals.MessageTexts.GetString(741581149)
                    text22 = AppGlobals.LabelTexts.GetString(741581126)
                    flag10 = False
                    ' The ordering value depends on the row currently marked on the main form
                    ' (g_idFilaMarcada), so the new line's position follows whatever the user has
                    ' selected there.
                    nextOrder = AppGlobals.AppData.gg_frm_lannerix.recuperarOrdenacionSiguiente(budgetId, AppGlobals.AppData.gg_frm_lannerix.g_idFilaMarcada, 1)
                Else
                    ' In the copy branch each column is read with CInt, CStr, CDbl or CBool, and
                    ' each of these throws on DBNull. So every column read without an IIf guard
                    ' must be non-null in sourceRow. Only the image, text21 and flag10 are
                    ' guarded.
                    newId = CInt(sourceRow(AppGlobals.CaptionTexts.GetString(741581155)))
                    code = CStr(sourceRow(AppStrings.SqlTexts.GetString(741581189)))
                    manufacturerCatalog = CStr(sourceRow(AppStrings.MiscTexts.GetString(741581180)))
                    text14 = CStr(sourceRow(AppGlobals.TitleTexts.GetString(741581088)))
                    lineType = CInt(sourceRow(AppGlobals.MessageTexts.GetString(741581180)))
                    lineReference = CStr(sourceRow(AppGlobals.CaptionTexts.GetString(741581178)))
                    lineReference2 = CStr(sourceRow(AppStrings.SqlTexts.GetString(741581181)))
                    text26 = CStr(sourceRow(AppStrings.MiscTexts.GetString(741581071)))
                    text28 = CStr(sourceRow(AppGlobals.TitleTexts.GetString(741581270)))
                    text27 = CStr(sourceRow(AppGlobals.MessageTexts.GetString(741581159)))
                    text5 = CStr(sourceRow(AppGlobals.CaptionTexts.GetString(741581169)))
                    text15 = CStr(sourceRow(AppStrings.SqlTexts.GetString(741581171)))
                    text2 = CStr(sourceRow(AppStrings.MiscTexts.GetString(741581169)))
                    text12 = CStr(sourceRow(AppGlobals.TitleTexts.GetString(741581285)))
                    text6 = CStr(sourceRow(AppGlobals.MessageTexts.GetString(741581182)))
                    text17 = CStr(sourceRow(AppGlobals.CaptionTexts.GetString(741581291)))
                    text19 = CStr(sourceRow(AppStrings.SqlTexts.GetString(741581291)))
                    text18 = CStr(sourceRow(AppStrings.MiscTexts.GetString(741581192)))
                    quantity = CStr(sourceRow(AppGlobals.TitleTexts.GetString(741581183)))
                    ' budgetId always comes from the form's _budgetId and never from sourceRow, so
                    ' a copied line is placed in the current budget. It is set before the ordering
                    ' call at the end of this branch.
                    budgetId = _budgetId
                    value1 = CInt(sourceRow(AppGlobals.CaptionTexts.GetString(741581259)))
                    value2 = CInt(sourceRow(AppStrings.SqlTexts.GetString(741581061)))
                    value3 = CInt(sourceRow(AppGlobals.QueryTexts.GetString(741581403)))
                    value4 = CInt(sourceRow(AppGlobals.MessageTexts.GetString(741581168)))
                    secondId = CStr(sourceRow(AppGlobals.LabelTexts.GetString(741581251)))
                    lineKind = CInt(sourceRow(AppStrings.ConfigTexts.GetString(741581180)))
                    isSpecial = CBool(sourceRow(AppGlobals.QueryTexts.GetString(741581157)))
                    specialWidth = CBool(sourceRow(AppGlobals.ErrorTexts.GetString(741580876)))
                    specialHeight = CBool(sourceRow(AppGlobals.PromptTexts.GetString(741581249)))
                    specialDepth = CBool(sourceRow(AppGlobals.LabelTexts.GetString(741581272)))
                    ignoreSpecialIncrement = CBool(sourceRow(AppStrings.ConfigTexts.GetString(741581061)))
                    flag6 = CBool(sourceRow(AppGlobals.QueryTexts.GetString(741581172)))
                    text8 = CStr(sourceRow(AppGlobals.ErrorTexts.GetString(741581061)))
                    text9 = CStr(sourceRow(AppGlobals.PromptTexts.GetString(741581750)))
                    text31 = CStr(sourceRow(AppGlobals.LabelTexts.GetString(741581105)))
                    price = CDbl(sourceRow(AppStrings.ConfigTexts.GetString(741581264)))
                    specialAmount = CDbl(sourceRow(AppGlobals.QueryTexts.GetString(741581106)))
                    specialIncrementAmount = CDbl(sourceRow(AppGlobals.ErrorTexts.GetString(741581270)))
                    grossAmount = CDbl(sourceRow(AppGlobals.PromptTexts.GetString(741581263)))
                    ' The discount is taken from the main form's DiscountAmountTextBox at call
                    ' time, not from sourceRow. The default branch uses a lookup text instead and
                    ' reads netAmount directly rather than computing it.
                    discountText = AppGlobals.AppData.gg_frm_lannerix.DiscountAmountTextBox.Text
                    If IsNumeric(discountText) Then
                        ' The discount is a percentage of the gross amount. For example, gross 200
                        ' with discount "15" gives 200 - 200 * 0.15 = 170. A non-numeric or empty
                        ' discount leaves net equal to gross.
                        netAmount = grossAmount - grossAmount * (CDbl(discountText) / 100)
                    Else
                        netAmount = grossAmount
                    End If
                    points = CDbl(sourceRow(AppStrings.SqlTexts.GetString(741581251)))
                    ' The column value is turned into text and then parsed by CDbl using the
                    ' current culture's number format, so an empty or non-numeric value throws and
                    ' ends in the Catch.
                    plus = CDbl(sourceRow(AppStrings.MiscTexts.GetString(741581060)).ToString())
                    measurement = CStr(sourceRow(AppGlobals.LabelTexts.GetString(741581085)))
                    text29 = CStr(sourceRow(AppStrings.ConfigTexts.GetString(741581097)))
                    text30 = CStr(sourceRow(AppGlobals.QueryTexts.GetString(741581270)))
                    ' IIf evaluates both of its arguments, so the value column is read even when
                    ' the tested column is DBNull. imageData stays Nothing when the tested column
                    ' is DBNull; otherwise the value of the other key is cast to Byte().
                    imageData = CType(IIf(sourceRow(AppGlobals.ErrorTexts.GetString(741581080)) Is DBNull.Value, Nothing, sourceRow(AppGlobals.MessageTexts.GetString(741581073))), Byte())
                    unit = CStr(sourceRow(AppGlobals.CaptionTexts.GetString(741581087)))
                    text1 = CStr(sourceRow(AppStrings.SqlTexts.GetString(741581308)))
                    text20 = CStr(sourceRow(AppGlobals.QueryTexts.GetString(741581249)))
                    text7 = CStr(sourceRow(AppGlobals.ErrorTexts.GetString(741581416)))
                    text25 = CStr(sourceRow(AppGlobals.PromptTexts.GetString(741581210)))
                    text10 = CStr(sourceRow(AppGlobals.LabelTexts.GetString(741581072)))
                    text11 = CStr(sourceRow(AppStrings.ConfigTexts.GetString(741581202)))
                    minimumPoints = CStr(sourceRow(AppGlobals.QueryTexts.GetString(741581191)))
                    maximumPoints = CStr(sourceRow(AppGlobals.ErrorTexts.GetString(741581439)))
                    globalOrder = CStr(sourceRow(AppGlobals.PromptTexts.GetString(741581078)))
                    text16 = CStr(sourceRow(AppGlobals.LabelTexts.GetString(741581229)))
                    ' When the tested column is DBNull, text21 falls back to a lookup text.
                    ' Because IIf evaluates both arguments, both named columns must exist in
                    ' sourceRow or the indexer throws.
                    text21 = CStr(IIf(sourceRow(AppStrings.ConfigTexts.GetString(741581219)) Is DBNull.Value, AppGlobals.TitleTexts.GetString(741581166), sourceRow(AppGlobals.CaptionTexts.GetString(741581239))))
                    text4 = CStr(sourceRow(AppStrings.SqlTexts.GetString(741581081)))
                    text22 = CStr(sourceRow(AppStrings.MiscTexts.GetString(741581101)))
                    ' A DBNull in the tested column gives False. Otherwise CBool converts the
                    ' value read under the second key.
                    flag10 = CBool(IIf(sourceRow(AppGlobals.TitleTexts.GetString(741580903)) Is DBNull.Value, False, sourceRow(AppStrings.SqlTexts.GetString(741581110))))
                    ' This is the same ordering call as in the default branch, made after budgetId
                    ' has been assigned above.
                    nextOrder = AppGlobals.AppData.gg_frm_lannerix.recuperarOrdenacionSiguiente(budgetId, AppGlobals.AppData.gg_frm_lannerix.g_idFilaMarcada, 1)
                End If
                ' This runs after both branches, so the parameters are applied to defaults and
                ' copied values alike. CDbl(minimumPoints) and CDbl(maximumPoints) throw if those texts are not
                ' numeric.
                DataLayer.DL_General.aplicaParametros(manufacturerCatalog, lineReference, points, CStr(plus), CDbl(minimumPoints), CDbl(maximumPoints), price, grossAmount, netAmount, isSpecial, specialWidth, specialHeight, specialDepth, ignoreSpecialIncrement, measurement, CStr(0), discountText, quantity, unit, AppStrings.ConfigTexts.GetString(741581058), specialAmount, specialIncrementAmount, True, True)
                ' Fill loads the budget's current lines. The table it creates only supplies the
                ' schema for NewRow, so the new row has exactly the columns the query returns.
                lineData = New DataSet()
                ' budgetId is an Integer, so only digits are concatenated into the query text.
                adapter = New OleDbDataAdapter(AppStrings.MiscTexts.GetString(741581208) & CStr(budgetId) & AppStrings.SqlTexts.GetString(741581717), AppGlobals.AppData.gg_cnLanneRix)
                adapter.Fill(lineData, AppGlobals.TitleTexts.GetString(741581191))
                ' Any column name below that is missing from this schema makes the assignment
                ' throw ArgumentException, and the method then ends in the Catch.
                newRow = lineData.Tables(AppGlobals.MessageTexts.GetString(741581195)).NewRow()
                ' In a default entry this is the getMaxID result; in a copy it is the source row's
                ' id.
                newRow(AppGlobals.PromptTexts.GetString(741581141)) = newId
                newRow(AppGlobals.CaptionTexts.GetString(741581154)) = code
                newRow(AppGlobals.TitleTexts.GetString(741581154)) = manufacturerCatalog
                newRow(AppStrings.SqlTexts.GetString(741581267)) = text14
                newRow(AppGlobals.MessageTexts.GetString(741581180)) = lineType
                newRow(AppGlobals.PromptTexts.GetString(741581251)) = lineReference
                newRow(AppGlobals.QueryTexts.GetString(741581171)) = lineReference2
                newRow(AppGlobals.LabelTexts.GetString(741581086)) = text26
                newRow(AppGlobals.ErrorTexts.GetString(741581058)) = text27
                newRow(AppStrings.ConfigTexts.GetString(741581391)) = text28
                newRow(AppGlobals.PromptTexts.GetString(741580911)) = text5
                newRow(AppGlobals.QueryTexts.GetString(741580990)) = text15
                newRow(AppGlobals.LabelTexts.GetString(741581074)) = text2
                newRow(AppGlobals.ErrorTexts.GetString(741581056)) = text12
                newRow(AppStrings.ConfigTexts.GetString(741581091)) = text6
                newRow(AppGlobals.PromptTexts.GetString(741581171)) = text17
                newRow(AppGlobals.QueryTexts.GetString(741581256)) = text19
                newRow(AppGlobals.LabelTexts.GetString(741581065)) = text18
                newRow(AppGlobals.ErrorTexts.GetString(741581198)) = quantity
                ' The budget column always receives the form's _budgetId, set in either branch.
                newRow(AppStrings.ConfigTexts.GetString(741581240)) = budgetId
                newRow(AppStrings.MiscTexts.GetString(741581067)) = value1
                newRow(AppGlobals.QueryTexts.GetString(741581405)) = value2
                newRow(AppGlobals.ErrorTexts.GetString(741581424)) = value3
                newRow(AppGlobals.PromptTexts.GetString(741581379)) = value4
                ' secondId is written here and again to another column further down, so both
                ' columns of the new row hold the same value.
                newRow(AppGlobals.LabelTexts.GetString(741581251)) = secondId
                newRow(AppGlobals.ErrorTexts.GetString(741581217)) = lineKind
                newRow(AppGlobals.MessageTexts.GetString(741581268)) = isSpecial
                newRow(AppGlobals.PromptTexts.GetString(741581249)) = specialHeight
                newRow(AppGlobals.CaptionTexts.GetString(741581082)) = specialWidth
                newRow(AppGlobals.LabelTexts.GetString(741581272)) = specialDepth
                newRow(AppStrings.SqlTexts.GetString(741581079)) = ignoreSpecialIncrement
                newRow(AppStrings.ConfigTexts.GetString(741581377)) = flag6
                newRow(AppStrings.MiscTexts.GetString(741581068)) = text8
                newRow(AppGlobals.CaptionTexts.GetString(741581280)) = text9
                newRow(AppGlobals.TitleTexts.GetString(741581057)) = text31
                newRow(AppStrings.SqlTexts.GetString(741581103)) = price
                ' The discount is stored as the raw text, even when it is not numeric and
                ' netAmount was left equal to grossAmount.
                newRow(AppStrings.ConfigTexts.GetString(741581057)) = discountText
                newRow(AppGlobals.PromptTexts.GetString(741581068)) = specialAmount
                newRow(AppGlobals.CaptionTexts.GetString(741581074)) = specialIncrementAmount
                newRow(AppGlobals.LabelTexts.GetString(741581112)) = grossAmount
                newRow(AppStrings.SqlTexts.GetString(741581060)) = netAmount
                newRow(AppStrings.ConfigTexts.GetString(741581310)) = points
                newRow(AppStrings.MiscTexts.GetString(741581060)) = plus
                newRow(AppGlobals.QueryTexts.GetString(741581303)) = measurement
                newRow(AppGlobals.LabelTexts.GetString(741581082)) = text29
                newRow(AppGlobals.ErrorTexts.GetString(741581671)) = text30
                ' Nothing is mapped to DBNull.Value here, so a missing image is stored as a
                ' database null.
                newRow(AppStrings.ConfigTexts.GetString(741581403)) = IIf(imageData Is Nothing, DBNull.Value, imageData)
                newRow(AppGlobals.PromptTexts.GetString(741581209)) = unit
                newRow(AppGlobals.QueryTexts.GetString(741581271)) = text1
                newRow(AppStrings.SqlTexts.GetString(741581090)) = text20
                newRow(AppGlobals.MessageTexts.GetString(741581186)) = text7
                newRow(AppStrings.MiscTexts.GetString(741581204)) = text25
                newRow(AppGlobals.CaptionTexts.GetString(741581094)) = text10
                newRow(AppGlobals.TitleTexts.GetString(741581710)) = text11
                newRow(AppStrings.SqlTexts.GetString(741581118)) = minimumPoints
                newRow(AppGlobals.MessageTexts.GetString(741581731)) = maximumPoints
                newRow(AppStrings.MiscTexts.GetString(741581110)) = globalOrder
                newRow(AppGlobals.CaptionTexts.GetString(741581083)) = text16
                newRow(AppGlobals.TitleTexts.GetString(741581096)) = text21
                newRow(AppStrings.SqlTexts.GetString(741581081)) = text4
                newRow(AppGlobals.MessageTexts.GetString(741581091)) = text22
                ' nextOrder is the value from recuperarOrdenacionSiguiente, which depends on the
                ' main form's marked row.
                newRow(AppStrings.MiscTexts.GetString(741581096)) = nextOrder
                newRow(AppGlobals.QueryTexts.GetString(741581434)) = flag8
                newRow(AppGlobals.TitleTexts.GetString(741581179)) = flag9
                newRow(AppGlobals.ErrorTexts.GetString(741581425)) = flag10
                newRow(AppGlobals.MessageTexts.GetString(741580893)) = origin
                newRow(AppStrings.MiscTexts.GetString(741581387)) = flag7
                newRow(AppGlobals.QueryTexts.GetString(741581433)) = secondId
                ' The new row is added only to the in-memory table filled above.
                lineData.Tables(AppGlobals.TitleTexts.GetString(741581191)).Rows.Add(newRow)
                ' AcceptChanges marks every row in lineData as Unchanged, including the new one,
                ' so its RowState is no longer Added. A later DataAdapter.Update on this DataSet
                ' would not insert it.
                lineData.AcceptChanges()
                ' Agrupar receives the table that, under the name given by this lookup key, now
                ' holds the existing lines plus the new row.
                Agrupar(lineData.Tables(AppGlobals.PromptTexts.GetString(741581092)))
                ' The shared detail DataSet and adapter are replaced with new instances that run
                ' the same query, so any code reading gg_dsLineasDetalle or gg_ad afterwards sees
                ' the lines as read at this point. This happens just before the main form reloads.
                AppGlobals.AppData.gg_dsLineasDetalle = New DataSet()
                AppGlobals.AppData.gg_ad = New OleDbDataAdapter(AppStrings.MiscTexts.GetString(741581208) & CStr(budgetId) & AppStrings.SqlTexts.GetString(741581717), AppGlobals.AppData.gg_cnLanneRix)
                AppGlobals.AppData.gg_ad.Fill(AppGlobals.AppData.gg_dsLineasDetalle, AppGlobals.ErrorTexts.GetString(741581152))
                ' The detail lines are reloaded first and the budget totals afterwards, both on
                ' the main form held in gg_frm_lannerix.
                AppGlobals.AppData.gg_frm_lannerix.LoadDetailLines(_budgetId, True, g_control, False)
                AppGlobals.AppData.gg_frm_lannerix.LoadBudgetTotals(False)
                ' The confirmation text includes a column value from sourceRow, or from the new row for a default entry.
                DataLayer.DL_General.Msg(AppGlobals.QueryTexts.GetString(741581429) & If(sourceRow, newRow).Item(AppGlobals.PromptTexts.GetString(741581251)) & AppStrings.MiscTexts.GetString(741581380),
                                         AppGlobals.PromptTexts.GetString(741581382),
                                         DataLayer.DL_General.botones.OKOnly,
                                         DataLayer.DL_General.iconos.AñadirAlPre,
                                         DataLayer.DL_General.tipoMsg.msgGeneral,
                                         AppGlobals.LabelTexts.GetString(741581126), 0, True)
            Catch ex As Exception
                ' The log entry joins a lookup text, the name of the method in which the exception
                ' was raised, a separator text and the full exception text with its stack trace.
                DataLayer.DL_General.escribirFicheroLog(AppGlobals.MessageTexts.GetString(741581121) & ex.TargetSite.Name & AppGlobals.LabelTexts.GetString(741581142) & ex.ToString())
            End Try
        End Sub

    End Class
End Namespace
