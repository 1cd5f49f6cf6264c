' Adds one detail line to the current budget (`_budgetId`) and then refreshes the owner form. The
' line is either blank, built from default values, or a copy of a given row. Both paths fill the
' same local variables, run them through `DL_General.aplicaParametros`, write them into a new row
' of a table queried for the budget, and hand that table to `Agrupar`. A second query then drives
' one command per returned row, built from a running counter. After that, the shared detail
' `DataSet` and adapter in `AppGlobals.AppData` are rebuilt, and the owner reloads the budget and
' its totals. `Owner` must be a `Lannerix` form, all database work uses the shared connection
' `gg_cnLanneRix`, and any exception is only logged.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Passing no row builds a blank line; passing a row copies its values into a new line. The
	''' result is not returned: it is the refreshed owner form and the rebuilt global detail data. A
	''' missing column, a DBNull read by `CStr`/`CInt`/`CBool`/`CDbl`, or non-numeric text for a
	''' numeric field throws into the `Catch`. When that happens, every step already done stays
	''' done.
	''' </summary>
	Friend Sub LoadRecord(Optional ByVal row As System.Data.DataRow = Nothing)
		Dim intValue1, intValue2, intValue3, intValue4 As Integer
		Dim manufacturerCatalog, lineRef, lineRef2, secondaryId, discountText, globalOrder As String
		Dim text1, text2, text3, text4, text5, text6, text7, text8, text9, text10 As String
		Dim text11, quantity, text13, text14, text15, plus, measurement, text18, text19, unit As String
		Dim text21, text22, text23, text24, text25, text26, minimumPoints, maximumPoints, text29, text30 As String
		Dim text31 As String
		Dim command As OleDbCommand
		Dim isSpecial, specialWidth, specialHeight, specialDepth, ignoreSpecialIncrement, flag6 As Boolean
		Dim newId, lineLevel, budgetId As Integer
		Dim lineType As Integer
		Dim imageData() As Byte
		' The amounts start at 0. Both branches overwrite them before the pricing step, so these
		' starting values never reach the new row.
		Dim price As Double = 0
		Dim specialAmount As Double = 0
		Dim specialIncrementAmount As Double = 0
		Dim grossAmount As Double = 0
		Dim netAmount As Double = 0
		Dim points As Double = 0
		' `text32`, `text33` and `text34` get fresh values in both branches, so these initial
		' values are not what ends up in the row.
		Dim text32 As String = AppStrings.ConfigTexts.GetText(741581135)
		Dim text33 As String = AppGlobals.TitleTexts.GetText(741581151)
		' The value -1 is a placeholder. Both branches replace it with the owner's next ordering
		' value.
		Dim nextOrder As Integer = -1
		' `flag7`, `flag8` and `flag10` are never changed in this method, so every new line is
		' written with True, False and True in those three columns.
		Dim flag7 As Boolean = True
		Dim flag8 As Boolean = False
		Dim flag9 As Boolean = False
		Dim text34 As String = AppGlobals.ErrorTexts.GetText(741581146)
		Dim flag10 As Boolean = True
		Dim adapter As OleDbDataAdapter
		Dim lineCounter As Integer
		Dim ds As DataSet
		Dim markedRow As Integer
		Dim newRow As DataRow

		Try
			' `getMaxID` is called for both kinds of line. For a copied line its result is
			' replaced by the source row's id in the `Else` branch, so only a blank line keeps
			' this value.
			newId = DataLayer.DL_General.getMaxID(AppGlobals.LabelTexts.GetText(741581180), AppGlobals.TitleTexts.GetText(741581085), AppGlobals.AppData.gg_cnLanneRix)
			' A blank line takes its text values from the string resources and its numeric
			' defaults from fixed literals.
			If row Is Nothing Then
				budgetId = _budgetId
				text1 = AppGlobals.LabelTexts.GetText(741581126)
				manufacturerCatalog = AppStrings.MiscTexts.GetText(741581125)
				lineLevel = 0
				lineRef = AppGlobals.AppData.gg_refLineaTexto
				lineRef2 = AppGlobals.AppData.gg_refLineaTexto
				text2 = AppGlobals.CaptionTexts.GetText(741581123)
				text3 = AppStrings.ConfigTexts.GetText(741581135)
				text4 = AppGlobals.TitleTexts.GetText(741581151)
				text5 = AppGlobals.PromptTexts.GetText(741581147)
				text6 = AppStrings.SqlTexts.GetText(741581164)
				text7 = AppGlobals.QueryTexts.GetText(741581146)
				text8 = AppGlobals.MessageTexts.GetText(741581141)
				text9 = AppGlobals.LabelTexts.GetText(741581137)
				text10 = AppStrings.MiscTexts.GetText(741581142)
				text11 = AppGlobals.ErrorTexts.GetText(741581156)
				quantity = AppGlobals.CaptionTexts.GetText(741581157)
				intValue1 = 0
				intValue2 = 0
				intValue3 = 0
				intValue4 = 0
				' A second `getMaxID` lookup, converted to text, gives the blank line its
				' `secondaryId`. The same value is later written to two columns of the new row.
				secondaryId = CStr(DataLayer.DL_General.getMaxID(AppStrings.MiscTexts.GetText(741581136), AppGlobals.PromptTexts.GetText(741581246), AppGlobals.AppData.gg_cnLanneRix))
				' A blank line is always created with `lineType` 2. A copied line keeps the type
				' of its source row.
				lineType = 2
				isSpecial = False
				specialWidth = False
				specialHeight = False
				specialDepth = False
				ignoreSpecialIncrement = False
				flag6 = False
				text13 = AppGlobals.TitleTexts.GetText(741581151)
				text14 = AppGlobals.PromptTexts.GetText(741581147)
				text15 = AppStrings.SqlTexts.GetText(741581131)
				' `CDbl` parses these resource strings under the current culture. Any of them that
				' is not numeric throws before the row is built.
				price = CDbl(AppGlobals.QueryTexts.GetText(741581146))
				specialAmount = CDbl(AppStrings.ConfigTexts.GetText(741581167))
				specialIncrementAmount = CDbl(AppGlobals.LabelTexts.GetText(741581137))
				grossAmount = CDbl(AppGlobals.PromptTexts.GetText(741581133))
				netAmount = CDbl(AppGlobals.ErrorTexts.GetText(741581156))
				points = CDbl(AppGlobals.QueryTexts.GetText(741581146))
				plus = AppStrings.ConfigTexts.GetText(741581135)
				measurement = AppGlobals.TitleTexts.GetText(741581166)
				text18 = AppGlobals.PromptTexts.GetText(741581133)
				text19 = AppStrings.SqlTexts.GetText(741581164)
				discountText = AppGlobals.QueryTexts.GetText(741581146)
				unit = AppGlobals.MessageTexts.GetText(741581583)
				text21 = AppGlobals.LabelTexts.GetText(741581126)
				imageData = Nothing
				text22 = AppStrings.SqlTexts.GetText(741581131)
				text23 = AppGlobals.QueryTexts.GetText(741581135)
				text24 = AppGlobals.MessageTexts.GetText(741581141)
				text25 = AppGlobals.LabelTexts.GetText(741581137)
				text26 = AppStrings.MiscTexts.GetText(741581142)
				minimumPoints = AppGlobals.ErrorTexts.GetText(741581156)
				maximumPoints = AppGlobals.CaptionTexts.GetText(741581166)
				' The blank line's global order is asked of the data layer, using the current
				' budget and the line reference just set from `gg_refLineaTexto`.
				globalOrder = DataLayer.DL_General.getOrdenGlobal(_budgetId, lineRef)
				text29 = AppGlobals.MessageTexts.GetText(741581149)
				text30 = AppGlobals.LabelTexts.GetText(741581137)
				text31 = AppStrings.MiscTexts.GetText(741581142)
				text32 = AppGlobals.ErrorTexts.GetText(741581146)
				text33 = AppGlobals.CaptionTexts.GetText(741581123)
				flag9 = False
				text34 = AppGlobals.CaptionTexts.GetText(741581123)
				' Owner must be a Lannerix form, or the cast throws. The order is taken relative
				' to the row currently marked in the owner.
				nextOrder = CType(Owner, Lannerix.Lannerix).recuperarOrdenacionSiguiente(budgetId, CType(Owner, Lannerix.Lannerix).g_idFilaMarcada, 1)
			Else
				' For a copy, the source row's own id replaces the `getMaxID` result, and most
				' columns are read field by field. `CStr`, `CInt`, `CBool` and `CDbl` all throw on
				' DBNull, so only the few columns wrapped in `IIf` or `ToString` tolerate nulls.
				newId = CInt(row(AppGlobals.CaptionTexts.GetText(741581155)))
				text1 = CStr(row(AppStrings.SqlTexts.GetText(741581189)))
				manufacturerCatalog = CStr(row(AppStrings.MiscTexts.GetText(741581180)))
				text29 = CStr(row(AppGlobals.TitleTexts.GetText(741581088)))
				lineLevel = CInt(row(AppGlobals.MessageTexts.GetText(741581180)))
				lineRef = CStr(row(AppGlobals.CaptionTexts.GetText(741581178)))
				lineRef2 = CStr(row(AppStrings.SqlTexts.GetText(741581181)))
				text2 = CStr(row(AppStrings.MiscTexts.GetText(741581071)))
				text3 = CStr(row(AppGlobals.TitleTexts.GetText(741581156)))
				text4 = CStr(row(AppGlobals.MessageTexts.GetText(741581161)))
				text5 = CStr(row(AppGlobals.CaptionTexts.GetText(741581168)))
				text6 = CStr(row(AppStrings.SqlTexts.GetText(741581068)))
				text7 = CStr(row(AppStrings.MiscTexts.GetText(741581279)))
				text8 = CStr(row(AppGlobals.TitleTexts.GetText(741581177)))
				text9 = CStr(row(AppGlobals.MessageTexts.GetText(741581273)))
				text10 = CStr(row(AppGlobals.CaptionTexts.GetText(741581068)))
				text11 = CStr(row(AppStrings.SqlTexts.GetText(741581290)))
				quantity = CStr(row(AppStrings.MiscTexts.GetText(741581288)))
				' budgetId is _budgetId in both branches, so a copied record always lands in the
				' current budget, whatever budget it came from.
				budgetId = _budgetId
				intValue1 = CInt(row(AppGlobals.MessageTexts.GetText(741581310)))
				intValue2 = CInt(row(AppGlobals.CaptionTexts.GetText(741581086)))
				intValue3 = CInt(row(AppStrings.ConfigTexts.GetText(741581427)))
				intValue4 = CInt(row(AppGlobals.TitleTexts.GetText(741581064)))
				secondaryId = CStr(row(AppGlobals.PromptTexts.GetText(741581246)))
				lineType = CInt(row(AppGlobals.LabelTexts.GetText(741581110)))
				isSpecial = CBool(row(AppStrings.ConfigTexts.GetText(741581213)))
				specialWidth = CBool(row(AppGlobals.QueryTexts.GetText(741581259)))
				specialHeight = CBool(row(AppGlobals.ErrorTexts.GetText(741580879)))
				specialDepth = CBool(row(AppGlobals.PromptTexts.GetText(741581292)))
				ignoreSpecialIncrement = CBool(row(AppGlobals.LabelTexts.GetText(741581276)))
				flag6 = CBool(row(AppStrings.ConfigTexts.GetText(741581377)))
				text13 = CStr(row(AppGlobals.QueryTexts.GetText(741581398)))
				text14 = CStr(row(AppGlobals.ErrorTexts.GetText(741581345)))
				text15 = CStr(row(AppGlobals.PromptTexts.GetText(741581175)))
				price = CDbl(row(AppGlobals.LabelTexts.GetText(741580891)))
				specialAmount = CDbl(row(AppStrings.ConfigTexts.GetText(741581060)))
				specialIncrementAmount = CDbl(row(AppGlobals.QueryTexts.GetText(741581107)))
				grossAmount = CDbl(row(AppGlobals.ErrorTexts.GetText(741581057)))
				' The discount is not taken from the source row. It is read from the owner form's
				' `ValueBox`, so the same row copied with different text in that box gets a
				' different net amount.
				discountText = CType(Owner, Lannerix.Lannerix).ValueBox.Text
				If IsNumeric(discountText) Then
					' Worked example: a gross amount of 200 with "15" typed gives 200 - 200 * 0.15 = 170. A
					' blank or non-numeric box keeps the full gross amount. "-10" gives 220, and a value
					' over 100 gives a negative net amount.
					netAmount = grossAmount - grossAmount * (CDbl(discountText) / 100)
				Else
					netAmount = grossAmount
				End If
				points = CDbl(row(AppStrings.MiscTexts.GetText(741581087)))
				' `ToString` turns a DBNull into an empty string instead of throwing, as `CStr`
				' would.
				plus = row(AppGlobals.TitleTexts.GetText(741581202)).ToString()
				measurement = CStr(row(AppGlobals.MessageTexts.GetText(741581087)))
				text18 = CStr(row(AppGlobals.CaptionTexts.GetText(741581066)))
				text19 = CStr(row(AppStrings.SqlTexts.GetText(741581072)))
				imageData = CType(IIf(row(AppStrings.MiscTexts.GetText(741581098)) Is DBNull.Value, Nothing, row(AppGlobals.QueryTexts.GetText(741581210))), Byte())
				unit = CStr(row(AppGlobals.ErrorTexts.GetText(741580915)))
				text21 = CStr(row(AppGlobals.PromptTexts.GetText(741581281)))
				text22 = CStr(row(AppStrings.SqlTexts.GetText(741581090)))
				text23 = CStr(row(AppStrings.MiscTexts.GetText(741581058)))
				text24 = CStr(row(AppGlobals.TitleTexts.GetText(741581260)))
				text25 = CStr(row(AppGlobals.MessageTexts.GetText(741581288)))
				text26 = CStr(row(AppGlobals.CaptionTexts.GetText(741581096)))
				minimumPoints = CStr(row(AppStrings.SqlTexts.GetText(741581118)))
				maximumPoints = CStr(row(AppStrings.MiscTexts.GetText(741581099)))
				globalOrder = CStr(row(AppGlobals.TitleTexts.GetText(741581745)))
				text30 = CStr(row(AppGlobals.MessageTexts.GetText(741581099)))
				' The same `IIf` pattern supplies a resource text when the tested column is
				' DBNull. As with every `IIf`, both arguments are read before the choice is made.
				text31 = CStr(IIf(row(AppGlobals.CaptionTexts.GetText(741581239)) Is DBNull.Value, AppStrings.ConfigTexts.GetText(741581167), row(AppGlobals.ErrorTexts.GetText(741581088))))
				text32 = CStr(row(AppGlobals.PromptTexts.GetText(741581291)))
				text33 = CStr(row(AppGlobals.LabelTexts.GetText(741581428)))
				' A DBNull in the tested column gives False. Otherwise the other column is
				' converted with `CBool`, which throws on text it cannot read as a Boolean.
				flag9 = CBool(IIf(row(AppStrings.ConfigTexts.GetText(741581682)) Is DBNull.Value, False, row(AppGlobals.PromptTexts.GetText(741581648))))
				text34 = CStr(IIf(row(AppGlobals.LabelTexts.GetText(741581656)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581125), row(AppGlobals.MessageTexts.GetText(741580893))))
				' This repeats the blank branch's ordering lookup, relative to the owner's marked
				' row.
				nextOrder = CType(Owner, Lannerix.Lannerix).recuperarOrdenacionSiguiente(budgetId, CType(Owner, Lannerix.Lannerix).g_idFilaMarcada, 1)
			End If

			' Runs after both branches and before the row is filled, so blank and copied lines go
			' through the same pricing step. minimumPoints and maximumPoints must hold numeric text, or CDbl
			' throws.
			DataLayer.DL_General.aplicaParametros(manufacturerCatalog, lineRef, points, plus, CDbl(minimumPoints), CDbl(maximumPoints), price, grossAmount, netAmount, isSpecial, specialWidth, specialHeight, specialDepth, ignoreSpecialIncrement, measurement, CStr(0), discountText, quantity, unit, AppStrings.SqlTexts.GetText(741581067), specialAmount, specialIncrementAmount, True, True)

			' The new row is built from the schema this query returns. Every column name used
			' below must exist in that table, or the assignment throws.
			ds = New DataSet
			' budgetId is an Integer, so only digits are joined into this query text.
			adapter = New OleDbDataAdapter(AppStrings.ConfigTexts.GetText(741581203) & CStr(budgetId) & AppGlobals.LabelTexts.GetText(741581429), AppGlobals.AppData.gg_cnLanneRix)
			' `Fill` opens and closes the connection itself when it is closed, so no explicit
			' `Open` is needed before this point.
			adapter.Fill(ds, AppGlobals.QueryTexts.GetText(741581143))
			' `NewRow` only creates a detached row. Nothing is in the table until `Rows.Add`
			' below.
			newRow = ds.Tables(AppGlobals.ErrorTexts.GetText(741581152)).NewRow()
			newRow(AppGlobals.MessageTexts.GetText(741581146)) = newId
			newRow(AppGlobals.PromptTexts.GetText(741581754)) = text1
			newRow(AppGlobals.QueryTexts.GetText(741581272)) = manufacturerCatalog
			newRow(AppGlobals.LabelTexts.GetText(741580881)) = text29
			newRow(AppGlobals.ErrorTexts.GetText(741581267)) = lineLevel
			newRow(AppGlobals.MessageTexts.GetText(741581248)) = lineRef
			newRow(AppStrings.MiscTexts.GetText(741581182)) = lineRef2
			newRow(AppGlobals.CaptionTexts.GetText(741581183)) = text2
			newRow(AppGlobals.TitleTexts.GetText(741581156)) = text3
			newRow(AppStrings.SqlTexts.GetText(741581265)) = text2
			newRow(AppGlobals.MessageTexts.GetText(741581161)) = text4
			newRow(AppStrings.MiscTexts.GetText(741581249)) = text5
			newRow(AppGlobals.CaptionTexts.GetText(741581181)) = text6
			newRow(AppGlobals.TitleTexts.GetText(741581285)) = text7
			newRow(AppStrings.SqlTexts.GetText(741581175)) = text8
			newRow(AppGlobals.MessageTexts.GetText(741581273)) = text9
			newRow(AppStrings.MiscTexts.GetText(741581177)) = text10
			newRow(AppGlobals.CaptionTexts.GetText(741581203)) = text11
			newRow(AppGlobals.TitleTexts.GetText(741581183)) = quantity
			newRow(AppStrings.SqlTexts.GetText(741581403)) = budgetId
			newRow(AppStrings.ConfigTexts.GetText(741581290)) = intValue1
			newRow(AppStrings.MiscTexts.GetText(741581066)) = intValue2
			newRow(AppGlobals.TitleTexts.GetText(741581717)) = intValue3
			newRow(AppGlobals.MessageTexts.GetText(741581168)) = intValue4
			newRow(AppGlobals.CaptionTexts.GetText(741581305)) = secondaryId
			newRow(AppGlobals.TitleTexts.GetText(741581136)) = lineType
			newRow(AppGlobals.ErrorTexts.GetText(741581260)) = isSpecial
			newRow(AppGlobals.MessageTexts.GetText(741581068)) = specialHeight
			newRow(AppGlobals.PromptTexts.GetText(741581264)) = specialWidth
			newRow(AppGlobals.CaptionTexts.GetText(741581267)) = specialDepth
			newRow(AppGlobals.LabelTexts.GetText(741581276)) = ignoreSpecialIncrement
			newRow(AppStrings.SqlTexts.GetText(741581755)) = flag6
			newRow(AppStrings.ConfigTexts.GetText(741581287)) = text13
			newRow(AppGlobals.PromptTexts.GetText(741581750)) = text14
			newRow(AppGlobals.QueryTexts.GetText(741581118)) = text15
			newRow(AppGlobals.LabelTexts.GetText(741580891)) = price
			newRow(AppStrings.SqlTexts.GetText(741581102)) = discountText
			newRow(AppGlobals.MessageTexts.GetText(741581258)) = specialAmount
			newRow(AppGlobals.PromptTexts.GetText(741581263)) = grossAmount
			newRow(AppGlobals.CaptionTexts.GetText(741581272)) = netAmount
			newRow(AppGlobals.LabelTexts.GetText(741581057)) = points
			newRow(AppStrings.SqlTexts.GetText(741581101)) = plus
			newRow(AppGlobals.MessageTexts.GetText(741581087)) = measurement
			newRow(AppStrings.MiscTexts.GetText(741581295)) = text18
			newRow(AppGlobals.CaptionTexts.GetText(741581097)) = text19
			' A null image is stored as DBNull, because a `DataRow` column cannot hold `Nothing`
			' for a byte array.
			newRow(AppGlobals.TitleTexts.GetText(741581080)) = IIf(imageData Is Nothing, DBNull.Value, imageData)
			newRow(AppStrings.SqlTexts.GetText(741581096)) = unit
			newRow(AppGlobals.MessageTexts.GetText(741581291)) = text21
			newRow(AppGlobals.QueryTexts.GetText(741581249)) = text22
			newRow(AppGlobals.LabelTexts.GetText(741581075)) = text23
			newRow(AppGlobals.ErrorTexts.GetText(741581300)) = text24
			newRow(AppStrings.ConfigTexts.GetText(741581226)) = text25
			newRow(AppGlobals.PromptTexts.GetText(741580843)) = text26
			newRow(AppGlobals.QueryTexts.GetText(741581191)) = minimumPoints
			newRow(AppGlobals.LabelTexts.GetText(741581424)) = maximumPoints
			newRow(AppGlobals.ErrorTexts.GetText(741581242)) = globalOrder
			newRow(AppStrings.ConfigTexts.GetText(741581273)) = text30
			newRow(AppGlobals.PromptTexts.GetText(741581247)) = text31
			newRow(AppGlobals.QueryTexts.GetText(741581260)) = text32
			newRow(AppGlobals.LabelTexts.GetText(741581428)) = text33
			newRow(AppGlobals.ErrorTexts.GetText(741581116)) = nextOrder
			newRow(AppGlobals.MessageTexts.GetText(741581732)) = flag7
			newRow(AppGlobals.PromptTexts.GetText(741581289)) = flag8
			newRow(AppGlobals.CaptionTexts.GetText(741581414)) = flag9
			newRow(AppGlobals.LabelTexts.GetText(741581656)) = text34
			newRow(AppGlobals.ErrorTexts.GetText(741581199)) = flag10
			newRow(AppGlobals.MessageTexts.GetText(741581101)) = secondaryId
			' The row is added to this in-memory table only. No adapter `Update` follows in this
			' method.
			ds.Tables(AppGlobals.PromptTexts.GetText(741581092)).Rows.Add(newRow)
			' `AcceptChanges` marks the added row as Unchanged. An adapter `Update` on this
			' `DataSet` would therefore not insert it; `Agrupar` receives the table with the row
			' already accepted.
			ds.AcceptChanges()
			' `Agrupar` gets the whole budget table including the new line. It runs before the
			' second query, so whatever it does comes before the per-row commands.
			Agrupar(ds.Tables(AppStrings.SqlTexts.GetText(741581170)))

			ds = New DataSet
			' This second query always uses `_budgetId`, not the local `budgetId`. Both branches
			' set the two to the same value.
			adapter = New OleDbDataAdapter(AppGlobals.CaptionTexts.GetText(741581147) & CStr(_budgetId) & AppStrings.MiscTexts.GetText(741581437), AppGlobals.AppData.gg_cnLanneRix)
			adapter.Fill(ds, AppGlobals.MessageTexts.GetText(741581137))
			' The counter restarts at 0 on every call, so the numbering covers all rows the query
			' returns, not just the new one.
			lineCounter = 0
			command = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
			' `ExecuteNonQuery`, unlike `Fill`, requires an open connection, so the connection is
			' opened here if needed. It is left open afterwards.
			If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
				AppGlobals.AppData.gg_cnLanneRix.Open()
			End If
			For Each lineRow As DataRow In ds.Tables(AppStrings.SqlTexts.GetText(741581159)).Rows
				lineCounter = lineCounter + 1
				' The running counter, `_budgetId` and one column of the current row are joined
				' into each command. For example, with three rows returned, the commands carry 1,
				' 2 and 3 in the order the query returned the rows.
				command.CommandText = AppGlobals.TitleTexts.GetText(741581385) & CStr(lineCounter) & AppGlobals.PromptTexts.GetText(741581331) & CStr(_budgetId) & AppStrings.ConfigTexts.GetText(741581319) & lineRow(AppGlobals.LabelTexts.GetText(741580836))
				command.ExecuteNonQuery()
			Next

			' The shared detail `DataSet` and adapter are replaced with fresh instances filled for
			' this budget. Any other code holding the previous instances keeps the old data.
			AppGlobals.AppData.gg_dsLineasDetalle = New DataSet
			AppGlobals.AppData.gg_ad = New OleDbDataAdapter(AppGlobals.QueryTexts.GetText(741581425) & CStr(budgetId) & AppStrings.ConfigTexts.GetText(741580854), AppGlobals.AppData.gg_cnLanneRix)
			AppGlobals.AppData.gg_ad.Fill(AppGlobals.AppData.gg_dsLineasDetalle, AppGlobals.MessageTexts.GetText(741581195))
			' The owner's marked row, kept as text, is saved as an Integer before the reload.
			' `CInt` throws if that text is not numeric.
			markedRow = CInt(CType(Owner, Lannerix.Lannerix).g_idFilaMarcada)
			' The owner reloads the budget and then its totals, in that order, so the totals are
			' computed from the freshly loaded lines.
			CType(Owner, Lannerix.Lannerix).LoadBudget(_budgetId, True, g_control, False, True)
			CType(Owner, Lannerix.Lannerix).LoadBudgetTotals(False)
			' The saved value is written back after the reload, whatever the reload set it to.
			' Because it went through `CInt`, text such as "007" comes back as "7".
			CType(Owner, Lannerix.Lannerix).g_idFilaMarcada = CStr(markedRow)
		Catch ex As Exception
			' Failures are written to the log file and not rethrown, so the caller cannot tell a
			' failed call from a successful one.
			DataLayer.DL_General.escribirFicheroLog(AppGlobals.MessageTexts.GetText(741581121) & ex.TargetSite.Name & AppGlobals.LabelTexts.GetText(741581142) & ex.ToString())
		End Try
	End Sub
End Class
End Namespace
