' Moves the selected detail line of an order one place down in TableLayoutPanel1 by swapping it
' with the control after it. It then shifts the numeric values that order the matching DataRows in
' _dataSet and writes them back to the database. The kind of each line (element, group or
' composition) is told apart by its control's runtime type name. Each pairing of current and next
' kind has its own arithmetic, because a group moves with all of its elements and a composition
' with all of its rows. Every database write for one move runs in one transaction on
' AppGlobals.AppData.gg_cnLanneRix, and on success _childIndex follows the moved line.
Imports System.Data.OleDb
Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form


#Region "procedimientos"

    ''' <summary>
    ''' Expects _childIndex to hold the index of the selected line and _orderId the order being
    ''' edited. When the line is already last, or its rows are not found, the method only does the
    ''' final reload. Otherwise it swaps the two controls, edits rows, runs the commands, commits
    ''' and leaves _childIndex one higher. Example: with 6 controls, a line at 3 ends at 4 and both
    ''' buttons stay enabled; a line moved from 4 to 5 disables the down button.
    ''' </summary>
    Private Sub MoveDetailLine()
        Dim cmd As OleDbCommand = Nothing
        Dim lineRows As DataRow()
        Dim compoLine, nextCompoLine As LineaDetalleComposicionPedidos
        Dim elementLine, nextElementLine As LineaDetalleElementosPedidos
        Dim groupLine, nextGroupLine As LineaDetalleGruposPedidos
        Dim lineCount As Integer
        Dim nextElementRows, groupElementRows, groupRows As DataRow()
        Dim compositionRows As DataRow()
        Dim groupSize As Integer
        Dim groupElements, followingElementRows As DataRow()
        Dim followingGroupSize As Integer
        Dim followingGroupElements, followingGroupRows As DataRow()
        Dim compoSize As Integer
        Dim followingCompoRows As DataRow()
        Dim compoLineCount As Integer
        Dim compoRows, nextElementRowsOfCompo As DataRow()
        Dim nextGroupSize As Integer
        Dim nextGroupElements, nextGroupRows As DataRow()
        Dim nextCompoSize As Integer
        Dim nextCompoRows As DataRow()
        Dim adapter As OleDbDataAdapter
        Dim trans As OleDbTransaction = Nothing
        ' Kept so that the Catch block can move the control back to where it started if anything
        ' after the swap throws.
        Dim startIndex As Integer = _childIndex
        Try
            ' The branch is chosen by comparing the control's .NET type name with resource texts,
            ' so the match must be exact and is case-sensitive.
            Dim currentType As String = TableLayoutPanel1.Controls(_childIndex).GetType().Name
            If currentType = AppGlobals.MessageTexts.GetString(741581564) Then
                lineCount = 0
                ' A last control has nothing below it. The Return still runs the Finally block, so
                ' the table reload also happens on this path.
                If _childIndex = TableLayoutPanel1.Controls.Count - 1 Then
                    Return
                End If
                elementLine = CType(TableLayoutPanel1.Controls(_childIndex), LineaDetalleElementosPedidos)
                lineRows = _dataSet.Tables(AppStrings.MiscTexts.GetString(741580828)).Select(AppStrings.MiscTexts.GetString(741580867) & elementLine.id)
                ' Exactly one matching row is required here. Zero or several rows end the move
                ' before any control is swapped or any transaction is begun.
                If lineRows.Length <> 1 Then
                    Return
                End If
                ' The shared connection is opened only when it is closed, and this method leaves
                ' it open. The command must be given the transaction, because OleDb refuses to run
                ' a command on a connection that has a pending local transaction unless the
                ' command is enlisted in it.
                If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                    AppGlobals.AppData.gg_cnLanneRix.Open()
                End If
                cmd = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
                trans = AppGlobals.AppData.gg_cnLanneRix.BeginTransaction()
                cmd.Transaction = trans
                ' Controls(_childIndex + 1) is in range, because the last-control case has already
                ' returned.
                Dim nextType As String = TableLayoutPanel1.Controls(_childIndex + 1).GetType().Name
                If nextType = AppGlobals.MessageTexts.GetString(741581564) Then
                    nextElementLine = CType(TableLayoutPanel1.Controls(_childIndex + 1), LineaDetalleElementosPedidos)
                    ' Swap example: with the line at index 3, _childIndex becomes 4, the next
                    ' control is placed at 3 and the selected line at 4.
                    _childIndex += 1
                    TableLayoutPanel1.Controls.SetChildIndex(nextElementLine, _childIndex - 1)
                    TableLayoutPanel1.Controls.SetChildIndex(elementLine, _childIndex)
                    ' Rows and database are changed only when this value is at least 1. Below
                    ' that, the controls are still swapped and a transaction with no commands is
                    ' committed.
                    If lineRows(0)(AppStrings.ConfigTexts.GetString(741581252)) >= 1 Then
                        ' If no row matches, indexing (0) throws and the Catch block logs it and
                        ' puts the swapped controls back.
                        nextElementRows = _dataSet.Tables(AppGlobals.QueryTexts.GetString(741580802)).Select(AppGlobals.QueryTexts.GetString(741582184) & CInt(lineRows(0)(AppGlobals.ErrorTexts.GetString(741581116)) + 1))
                        ' The DataRow edits come before the commands, and each command takes its
                        ' numbers from those same rows after the edits.
                        lineRows(0)(AppGlobals.LabelTexts.GetString(741581248)) = CInt(lineRows(0)(AppStrings.ConfigTexts.GetString(741581252)) + 1)
                        nextElementRows(0)(AppStrings.ConfigTexts.GetString(741581252)) = CInt(nextElementRows(0)(AppStrings.MiscTexts.GetString(741581096)) - 1)
                        With cmd
                            ' The command text is built by concatenating resource texts with
                            ' _orderId and integer values. CInt turns each DataRow value into a
                            ' whole number before it is appended.
                            .CommandText = AppGlobals.TitleTexts.GetString(741581520) & CInt(lineRows(0)(AppStrings.MiscTexts.GetString(741581096))) & AppGlobals.CaptionTexts.GetString(741581560) & _orderId & AppGlobals.TitleTexts.GetString(741581221) & CInt(lineRows(0)(AppStrings.MiscTexts.GetString(741581159)))
                        End With
                        cmd.ExecuteNonQuery()
                        With cmd
                            .CommandText = AppStrings.SqlTexts.GetString(741581449) & CInt(nextElementRows(0)(AppGlobals.PromptTexts.GetString(741581309))) & AppGlobals.QueryTexts.GetString(741582182) & _orderId & AppGlobals.LabelTexts.GetString(741581212) & CInt(nextElementRows(0)(AppGlobals.MessageTexts.GetString(741581146)))
                        End With
                        cmd.ExecuteNonQuery()
                    End If
                ElseIf nextType = AppGlobals.LabelTexts.GetString(741581472) Then
                    ' An element passing a group jumps over the group's own line and all of its
                    ' elements.
                    nextGroupLine = CType(TableLayoutPanel1.Controls(_childIndex + 1), LineaDetalleGruposPedidos)
                    _childIndex += 1
                    TableLayoutPanel1.Controls.SetChildIndex(nextGroupLine, _childIndex - 1)
                    TableLayoutPanel1.Controls.SetChildIndex(elementLine, _childIndex)
                    groupRows = _dataSet.Tables(AppGlobals.QueryTexts.GetString(741580802)).Select(AppGlobals.QueryTexts.GetString(741581244) & nextGroupLine.id)
                    ' Select's second argument is a sort expression, so the group's element rows
                    ' come back ordered and their commands later run in that order.
                    groupElementRows = _dataSet.Tables(AppGlobals.CaptionTexts.GetString(741580830)).Select(AppGlobals.CaptionTexts.GetString(741581175) & groupRows(0)(AppGlobals.LabelTexts.GetString(741581251)), AppGlobals.LabelTexts.GetString(741581248))
                    ' lineCount counts the group row itself plus its elements. A group with 2
                    ' elements gives 3, so a value of 5 read from the current row is written back
                    ' as 8, while the group row and each of its elements drop by 1.
                    lineCount = groupElementRows.Length + 1
                    If lineRows(0)(AppGlobals.MessageTexts.GetString(741580871)) >= 1 Then
                        lineRows(0)(AppGlobals.MessageTexts.GetString(741580871)) = CInt(lineRows(0)(AppGlobals.CaptionTexts.GetString(741581271)) + lineCount)
                        groupRows(0)(AppGlobals.PromptTexts.GetString(741581309)) = CInt(groupRows(0)(AppGlobals.CaptionTexts.GetString(741581271)) - 1)
                        For Each elementRow As DataRow In groupElementRows
                            elementRow(AppGlobals.TitleTexts.GetString(741581091)) = CInt(elementRow(AppGlobals.PromptTexts.GetString(741581309)) - 1)
                        Next
                        With cmd
                            .CommandText = AppGlobals.ErrorTexts.GetString(741582189) & CInt(lineRows(0)(AppGlobals.QueryTexts.GetString(741581200))) & AppGlobals.LabelTexts.GetString(741581495) & _orderId & AppGlobals.ErrorTexts.GetString(741581090) & CInt(lineRows(0)(AppGlobals.QueryTexts.GetString(741581085)))
                        End With
                        cmd.ExecuteNonQuery()
                        With cmd
                            .CommandText = AppStrings.ConfigTexts.GetString(741581458) & CInt(groupRows(0)(AppGlobals.CaptionTexts.GetString(741581271))) & AppGlobals.TitleTexts.GetString(741581509) & _orderId & AppStrings.SqlTexts.GetString(741580881) & CInt(groupRows(0)(AppGlobals.PromptTexts.GetString(741581141)))
                        End With
                        cmd.ExecuteNonQuery()
                        ' One command per element row, run on the same command object; each pass
                        ' replaces the previous CommandText before executing.
                        For Each elementRow As DataRow In groupElementRows
                            With cmd
                                .CommandText = AppGlobals.MessageTexts.GetString(741581453) & CInt(elementRow(AppGlobals.ErrorTexts.GetString(741581116))) & AppStrings.ConfigTexts.GetString(741581476) & _orderId & AppGlobals.PromptTexts.GetString(741580910) & CInt(elementRow(AppGlobals.MessageTexts.GetString(741581146)))
                            End With
                            cmd.ExecuteNonQuery()
                        Next
                    End If
                ElseIf nextType = AppStrings.MiscTexts.GetString(741581451) Then
                    ' A composition is several rows sharing one compo_dbf value and shown by one
                    ' control, so the element jumps over all of those rows.
                    nextCompoLine = CType(TableLayoutPanel1.Controls(_childIndex + 1), LineaDetalleComposicionPedidos)
                    _childIndex += 1
                    TableLayoutPanel1.Controls.SetChildIndex(nextCompoLine, _childIndex - 1)
                    TableLayoutPanel1.Controls.SetChildIndex(elementLine, _childIndex)
                    compositionRows = _dataSet.Tables(AppGlobals.LabelTexts.GetString(741580828)).Select(AppGlobals.LabelTexts.GetString(741581492) & nextCompoLine.compo_dbf & AppGlobals.PromptTexts.GetString(741581101), AppGlobals.PromptTexts.GetString(741581309))
                    ' Unlike the group case, no 1 is added: the count is only the composition's
                    ' rows. For example, 4 rows turn a value of 2 into 6 and lower each
                    ' composition row by 1. This case has no check on the current value.
                    lineCount = compositionRows.Length
                    lineRows(0)(AppGlobals.MessageTexts.GetString(741580871)) = CInt(lineRows(0)(AppGlobals.CaptionTexts.GetString(741581271)) + lineCount)
                    For Each compoRow As DataRow In compositionRows
                        compoRow(AppGlobals.QueryTexts.GetString(741581200)) = CInt(compoRow(AppGlobals.MessageTexts.GetString(741580871)) - 1)
                    Next
                    With cmd
                        .CommandText = AppGlobals.TitleTexts.GetString(741581520) & CInt(lineRows(0)(AppStrings.MiscTexts.GetString(741581096))) & AppGlobals.CaptionTexts.GetString(741581560) & _orderId & AppGlobals.TitleTexts.GetString(741581221) & CInt(lineRows(0)(AppStrings.MiscTexts.GetString(741581159)))
                    End With
                    cmd.ExecuteNonQuery()
                    For Each compoRow As DataRow In compositionRows
                        With cmd
                            .CommandText = AppStrings.ConfigTexts.GetString(741581458) & CInt(compoRow(AppStrings.SqlTexts.GetString(741581105))) & AppGlobals.MessageTexts.GetString(741581454) & _orderId & AppStrings.MiscTexts.GetString(741581213) & CInt(compoRow(AppStrings.ConfigTexts.GetString(741581072)))
                        End With
                        cmd.ExecuteNonQuery()
                    Next
                End If
            ElseIf currentType = AppGlobals.PromptTexts.GetString(741581474) Then
                ' Group branch: a group's size is its own row plus its element rows, and that
                ' whole block moves by the size of whatever is below it.
                groupSize = 0
                If _childIndex = TableLayoutPanel1.Controls.Count - 1 Then
                    Return
                End If
                groupLine = CType(TableLayoutPanel1.Controls(_childIndex), LineaDetalleGruposPedidos)
                lineRows = _dataSet.Tables(AppGlobals.QueryTexts.GetString(741580802)).Select(AppGlobals.QueryTexts.GetString(741581244) & groupLine.id)
                ' Any number of matching rows is accepted here and the first one is used, whereas
                ' the element branch requires exactly one.
                If lineRows.Length = 0 Then
                    Return
                End If
                groupElements = _dataSet.Tables(AppGlobals.CaptionTexts.GetString(741580830)).Select(AppGlobals.CaptionTexts.GetString(741581175) & lineRows(0)(AppStrings.SqlTexts.GetString(741581141)), AppStrings.SqlTexts.GetString(741581105))
                ' Example: a group with 2 elements has groupSize 3.
                groupSize = groupElements.Length + 1
                If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                    AppGlobals.AppData.gg_cnLanneRix.Open()
                End If
                cmd = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
                trans = AppGlobals.AppData.gg_cnLanneRix.BeginTransaction()
                cmd.Transaction = trans
                Dim nextType As String = TableLayoutPanel1.Controls(_childIndex + 1).GetType().Name
                ' An element below the group moves up past the whole block. The group row and each
                ' of its elements go up by 1, and the element goes down by groupSize, for example
                ' by 3 past a group of two elements.
                If nextType = AppGlobals.CaptionTexts.GetString(741581549) Then
                    nextElementLine = CType(TableLayoutPanel1.Controls(_childIndex + 1), LineaDetalleElementosPedidos)
                    _childIndex += 1
                    TableLayoutPanel1.Controls.SetChildIndex(nextElementLine, _childIndex - 1)
                    TableLayoutPanel1.Controls.SetChildIndex(groupLine, _childIndex)
                    If lineRows(0)(AppGlobals.QueryTexts.GetString(741581200)) >= 1 Then
                        followingElementRows = _dataSet.Tables(AppGlobals.ErrorTexts.GetString(741580859)).Select(AppGlobals.ErrorTexts.GetString(741582186) & nextElementLine.id)
                        lineRows(0)(AppGlobals.CaptionTexts.GetString(741581271)) = CInt(lineRows(0)(AppStrings.SqlTexts.GetString(741581105)) + 1)
                        ' Every element of the group shifts with the group row, so the block keeps
                        ' its internal order after the move.
                        For Each elementRow As DataRow In groupElements
                            elementRow(AppGlobals.MessageTexts.GetString(741580871)) = CInt(elementRow(AppGlobals.LabelTexts.GetString(741581248)) + 1)
                        Next
                        followingElementRows(0)(AppGlobals.ErrorTexts.GetString(741581116)) = CInt(followingElementRows(0)(AppGlobals.MessageTexts.GetString(741580871)) - groupSize)
                        With cmd
                            .CommandText = AppGlobals.PromptTexts.GetString(741581479) & CInt(lineRows(0)(AppGlobals.ErrorTexts.GetString(741581116))) & AppStrings.ConfigTexts.GetString(741581476) & _orderId & AppGlobals.PromptTexts.GetString(741580910) & CInt(lineRows(0)(AppGlobals.ErrorTexts.GetString(741581110)))
                        End With
                        cmd.ExecuteNonQuery()
                        For Each elementRow As DataRow In groupElements
                            With cmd
                                .CommandText = AppGlobals.TitleTexts.GetString(741581520) & CInt(elementRow(AppGlobals.QueryTexts.GetString(741581200))) & AppGlobals.LabelTexts.GetString(741581495) & _orderId & AppGlobals.ErrorTexts.GetString(741581090) & CInt(elementRow(AppGlobals.TitleTexts.GetString(741581085)))
                            End With
                            cmd.ExecuteNonQuery()
                        Next
                        With cmd
                            .CommandText = AppGlobals.ErrorTexts.GetString(741582189) & CInt(followingElementRows(0)(AppStrings.MiscTexts.GetString(741581096))) & AppGlobals.CaptionTexts.GetString(741581560) & _orderId & AppGlobals.TitleTexts.GetString(741581221) & CInt(followingElementRows(0)(AppStrings.ConfigTexts.GetString(741581072)))
                        End With
                        cmd.ExecuteNonQuery()
                    End If
                ElseIf nextType = AppGlobals.TitleTexts.GetString(741581526) Then
                    ' Two groups trade places as blocks. The current group and its elements rise
                    ' by followingGroupSize, and the following group and its elements fall by
                    ' groupSize. Example: groups with 2 and 1 elements give groupSize 3 and
                    ' followingGroupSize 2.
                    followingGroupSize = 0
                    nextGroupLine = CType(TableLayoutPanel1.Controls(_childIndex + 1), LineaDetalleGruposPedidos)
                    _childIndex += 1
                    TableLayoutPanel1.Controls.SetChildIndex(nextGroupLine, _childIndex - 1)
                    TableLayoutPanel1.Controls.SetChildIndex(groupLine, _childIndex)
                    followingGroupRows = _dataSet.Tables(AppGlobals.CaptionTexts.GetString(741580830)).Select(AppGlobals.CaptionTexts.GetString(741581212) & nextGroupLine.id)
                    ' Sorted by the second argument, so the following group's element commands run
                    ' in that order.
                    followingGroupElements = _dataSet.Tables(AppGlobals.QueryTexts.GetString(741580802)).Select(AppGlobals.QueryTexts.GetString(741581518) & followingGroupRows(0)(AppGlobals.TitleTexts.GetString(741581068)), AppGlobals.TitleTexts.GetString(741581091))
                    followingGroupSize = followingGroupElements.Length + 1
                    If lineRows(0)(AppStrings.ConfigTexts.GetString(741581252)) >= 1 Then
                        lineRows(0)(AppStrings.ConfigTexts.GetString(741581252)) = CInt(lineRows(0)(AppGlobals.QueryTexts.GetString(741581200)) + followingGroupSize)
                        For Each elementRow As DataRow In groupElements
                            elementRow(AppGlobals.CaptionTexts.GetString(741581271)) = CInt(elementRow(AppStrings.ConfigTexts.GetString(741581252)) + followingGroupSize)
                        Next
                        followingGroupRows(0)(AppGlobals.MessageTexts.GetString(741580871)) = CInt(followingGroupRows(0)(AppGlobals.PromptTexts.GetString(741581309)) - groupSize)
                        For Each elementRow As DataRow In followingGroupElements
                            elementRow(AppStrings.MiscTexts.GetString(741581096)) = CInt(elementRow(AppGlobals.ErrorTexts.GetString(741581116)) - groupSize)
                        Next
                        With cmd
                            .CommandText = AppStrings.MiscTexts.GetString(741581456) & CInt(lineRows(0)(AppStrings.SqlTexts.GetString(741581105))) & AppGlobals.MessageTexts.GetString(741581454) & _orderId & AppStrings.MiscTexts.GetString(741581213) & CInt(lineRows(0)(AppStrings.SqlTexts.GetString(741581154)))
                        End With
                        cmd.ExecuteNonQuery()
                        For Each elementRow As DataRow In groupElements
                            With cmd
                                .CommandText = AppGlobals.LabelTexts.GetString(741581493) & CInt(elementRow(AppGlobals.CaptionTexts.GetString(741581271))) & AppGlobals.TitleTexts.GetString(741581509) & _orderId & AppStrings.SqlTexts.GetString(741580881) & CInt(elementRow(AppGlobals.LabelTexts.GetString(741581087)))
                            End With
                            cmd.ExecuteNonQuery()
                        Next
                        With cmd
                            .CommandText = AppStrings.SqlTexts.GetString(741581449) & CInt(followingGroupRows(0)(AppGlobals.PromptTexts.GetString(741581309))) & AppGlobals.QueryTexts.GetString(741582182) & _orderId & AppGlobals.LabelTexts.GetString(741581212) & CInt(followingGroupRows(0)(AppGlobals.MessageTexts.GetString(741581146)))
                        End With
                        cmd.ExecuteNonQuery()
                        For Each elementRow As DataRow In followingGroupElements
                            With cmd
                                .CommandText = AppGlobals.ErrorTexts.GetString(741582189) & CInt(elementRow(AppGlobals.TitleTexts.GetString(741581091))) & AppStrings.SqlTexts.GetString(741581567) & _orderId & AppGlobals.MessageTexts.GetString(741581109) & CInt(elementRow(AppGlobals.ErrorTexts.GetString(741581110)))
                            End With
                            cmd.ExecuteNonQuery()
                        Next
                    End If
                ElseIf nextType = AppStrings.ConfigTexts.GetString(741581482) Then
                    ' Group over composition: the group block rises by the composition's row count
                    ' and each composition row falls by groupSize. This case has no check on the
                    ' current value.
                    compoSize = 0
                    nextCompoLine = CType(TableLayoutPanel1.Controls(_childIndex + 1), LineaDetalleComposicionPedidos)
                    _childIndex += 1
                    ' These calls come in the opposite order to the other cases but give the same
                    ' result. Moving the group to _childIndex pushes the composition control down
                    ' to _childIndex - 1, so the second call finds it already there.
                    TableLayoutPanel1.Controls.SetChildIndex(groupLine, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(nextCompoLine, _childIndex - 1)
                    followingCompoRows = _dataSet.Tables(AppGlobals.ErrorTexts.GetString(741580859)).Select(AppGlobals.ErrorTexts.GetString(741582204) & nextCompoLine.compo_dbf & AppGlobals.QueryTexts.GetString(741581112), AppGlobals.QueryTexts.GetString(741581200))
                    compoSize = followingCompoRows.Length
                    lineRows(0)(AppStrings.MiscTexts.GetString(741581096)) = CInt(lineRows(0)(AppGlobals.TitleTexts.GetString(741581091)) + compoSize)
                    For Each elementRow As DataRow In groupElements
                        elementRow(AppGlobals.LabelTexts.GetString(741581248)) = CInt(elementRow(AppStrings.MiscTexts.GetString(741581096)) + compoSize)
                    Next
                    For Each compoRow As DataRow In followingCompoRows
                        compoRow(AppGlobals.QueryTexts.GetString(741581200)) = CInt(compoRow(AppGlobals.MessageTexts.GetString(741580871)) - groupSize)
                    Next
                    With cmd
                        .CommandText = AppGlobals.QueryTexts.GetString(741582187) & CInt(lineRows(0)(AppStrings.ConfigTexts.GetString(741581252))) & AppGlobals.PromptTexts.GetString(741581496) & _orderId & AppGlobals.QueryTexts.GetString(741581058) & CInt(lineRows(0)(AppStrings.ConfigTexts.GetString(741581072)))
                    End With
                    cmd.ExecuteNonQuery()
                    For Each elementRow As DataRow In groupElements
                        With cmd
                            .CommandText = AppStrings.SqlTexts.GetString(741581449) & CInt(elementRow(AppGlobals.LabelTexts.GetString(741581248))) & AppGlobals.ErrorTexts.GetString(741582173) & _orderId & AppStrings.ConfigTexts.GetString(741580908) & CInt(elementRow(AppStrings.SqlTexts.GetString(741581154)))
                        End With
                        cmd.ExecuteNonQuery()
                    Next
                    For Each compoRow As DataRow In followingCompoRows
                        With cmd
                            .CommandText = AppStrings.MiscTexts.GetString(741581456) & CInt(compoRow(AppStrings.ConfigTexts.GetString(741581252))) & AppGlobals.PromptTexts.GetString(741581496) & _orderId & AppGlobals.QueryTexts.GetString(741581058) & CInt(compoRow(AppStrings.MiscTexts.GetString(741581159)))
                        End With
                        cmd.ExecuteNonQuery()
                    Next
                End If
            ElseIf currentType = AppGlobals.CaptionTexts.GetString(741581546) Then
                ' Composition branch: all rows of the selected composition move together, so their
                ' count is how far the line below moves up.
                compoLineCount = 0
                If _childIndex = TableLayoutPanel1.Controls.Count - 1 Then
                    Return
                End If
                compoLine = CType(TableLayoutPanel1.Controls(_childIndex), LineaDetalleComposicionPedidos)
                ' The second argument sorts the rows, so compoRows(0) is the first row in that
                ' order and is the one checked just below.
                compoRows = _dataSet.Tables(AppGlobals.ErrorTexts.GetString(741580859)).Select(AppGlobals.ErrorTexts.GetString(741582204) & compoLine.compo_dbf & AppGlobals.TitleTexts.GetString(741581257), AppGlobals.TitleTexts.GetString(741581091))
                If compoRows.Length = 0 Then
                    Return
                End If
                ' A first value below 1 ends the move before the controls are swapped or a
                ' transaction is started.
                If compoRows(0)(AppGlobals.MessageTexts.GetString(741580871)) < 1 Then
                    Return
                End If
                ' Example: a composition of 3 rows gives compoLineCount 3.
                compoLineCount = compoRows.Length
                If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                    AppGlobals.AppData.gg_cnLanneRix.Open()
                End If
                cmd = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
                trans = AppGlobals.AppData.gg_cnLanneRix.BeginTransaction()
                cmd.Transaction = trans
                Dim nextType As String = TableLayoutPanel1.Controls(_childIndex + 1).GetType().Name
                ' The element below moves up by compoLineCount and each composition row moves down
                ' by 1. With 3 rows, a value of 7 read from the element row is written back as 4.
                If nextType = AppGlobals.LabelTexts.GetString(741581500) Then
                    nextElementLine = CType(TableLayoutPanel1.Controls(_childIndex + 1), LineaDetalleElementosPedidos)
                    _childIndex += 1
                    TableLayoutPanel1.Controls.SetChildIndex(nextElementLine, _childIndex - 1)
                    TableLayoutPanel1.Controls.SetChildIndex(compoLine, _childIndex)
                    ' If no row matches nextElementLine.id, indexing (0) just below throws, and
                    ' the Catch block rolls back and restores the controls.
                    nextElementRowsOfCompo = _dataSet.Tables(AppGlobals.PromptTexts.GetString(741580836)).Select(AppGlobals.PromptTexts.GetString(741582175) & nextElementLine.id)
                    nextElementRowsOfCompo(0)(AppGlobals.LabelTexts.GetString(741581248)) = CInt(nextElementRowsOfCompo(0)(AppStrings.SqlTexts.GetString(741581105)) - compoLineCount)
                    For Each compoRow As DataRow In compoRows
                        compoRow(AppGlobals.ErrorTexts.GetString(741581116)) = CInt(compoRow(AppGlobals.CaptionTexts.GetString(741581271)) + 1)
                    Next
                    With cmd
                        .CommandText = AppGlobals.MessageTexts.GetString(741581453) & CInt(nextElementRowsOfCompo(0)(AppGlobals.QueryTexts.GetString(741581200))) & AppGlobals.LabelTexts.GetString(741581495) & _orderId & AppGlobals.ErrorTexts.GetString(741581090) & CInt(nextElementRowsOfCompo(0)(AppStrings.MiscTexts.GetString(741581159)))
                    End With
                    cmd.ExecuteNonQuery()
                    For Each compoRow As DataRow In compoRows
                        With cmd
                            .CommandText = AppStrings.ConfigTexts.GetString(741581458) & CInt(compoRow(AppStrings.SqlTexts.GetString(741581105))) & AppGlobals.MessageTexts.GetString(741581454) & _orderId & AppStrings.MiscTexts.GetString(741581213) & CInt(compoRow(AppStrings.ConfigTexts.GetString(741581072)))
                        End With
                        cmd.ExecuteNonQuery()
                    Next
                ElseIf nextType = AppGlobals.PromptTexts.GetString(741581474) Then
                    ' The composition's rows rise by nextGroupSize (the group row plus its
                    ' elements), and the group and its elements fall by compoLineCount. Example: 3
                    ' rows passing a group with 1 element rise by 2, while the group rows fall by
                    ' 3.
                    nextGroupSize = 0
                    nextGroupLine = CType(TableLayoutPanel1.Controls(_childIndex + 1), LineaDetalleGruposPedidos)
                    _childIndex += 1
                    TableLayoutPanel1.Controls.SetChildIndex(nextGroupLine, _childIndex - 1)
                    TableLayoutPanel1.Controls.SetChildIndex(compoLine, _childIndex)
                    nextGroupRows = _dataSet.Tables(AppStrings.MiscTexts.GetString(741580828)).Select(AppStrings.MiscTexts.GetString(741580867) & nextGroupLine.id)
                    ' The group's element rows are looked up through a value read from the group's
                    ' own row and are sorted by the second argument.
                    nextGroupElements = _dataSet.Tables(AppGlobals.PromptTexts.GetString(741580836)).Select(AppGlobals.PromptTexts.GetString(741581283) & nextGroupRows(0)(AppGlobals.CaptionTexts.GetString(741581305)), AppGlobals.CaptionTexts.GetString(741581271))
                    nextGroupSize = nextGroupElements.Length + 1
                    For Each compoRow As DataRow In compoRows
                        compoRow(AppStrings.SqlTexts.GetString(741581105)) = CInt(compoRow(AppGlobals.QueryTexts.GetString(741581200)) + nextGroupSize)
                    Next
                    nextGroupRows(0)(AppGlobals.CaptionTexts.GetString(741581271)) = CInt(nextGroupRows(0)(AppGlobals.LabelTexts.GetString(741581248)) - compoLineCount)
                    For Each elementRow As DataRow In nextGroupElements
                        elementRow(AppGlobals.TitleTexts.GetString(741581091)) = CInt(elementRow(AppGlobals.PromptTexts.GetString(741581309)) - compoLineCount)
                    Next
                    With cmd
                        .CommandText = AppGlobals.TitleTexts.GetString(741581520) & CInt(nextGroupRows(0)(AppStrings.ConfigTexts.GetString(741581252))) & AppGlobals.PromptTexts.GetString(741581496) & _orderId & AppGlobals.QueryTexts.GetString(741581058) & CInt(nextGroupRows(0)(AppStrings.SqlTexts.GetString(741581154)))
                    End With
                    cmd.ExecuteNonQuery()
                    For Each elementRow As DataRow In nextGroupElements
                        With cmd
                            .CommandText = AppGlobals.LabelTexts.GetString(741581493) & CInt(elementRow(AppGlobals.CaptionTexts.GetString(741581271))) & AppGlobals.TitleTexts.GetString(741581509) & _orderId & AppStrings.SqlTexts.GetString(741580881) & CInt(elementRow(AppGlobals.LabelTexts.GetString(741581087)))
                        End With
                        cmd.ExecuteNonQuery()
                    Next
                    For Each compoRow As DataRow In compoRows
                        With cmd
                            .CommandText = AppStrings.ConfigTexts.GetString(741581458) & CInt(compoRow(AppStrings.SqlTexts.GetString(741581105))) & AppGlobals.MessageTexts.GetString(741581454) & _orderId & AppStrings.MiscTexts.GetString(741581213) & CInt(compoRow(AppStrings.ConfigTexts.GetString(741581072)))
                        End With
                        cmd.ExecuteNonQuery()
                    Next
                ElseIf nextType = AppGlobals.PromptTexts.GetString(741581472) Then
                    ' Two compositions trade places. Each row of the selected one rises by the
                    ' next composition's row count, and each row of the next one falls by
                    ' compoLineCount. Example: with 2 and 3 rows, the first rows rise by 3 and the
                    ' others fall by 2.
                    nextCompoSize = 0
                    nextCompoLine = CType(TableLayoutPanel1.Controls(_childIndex + 1), LineaDetalleComposicionPedidos)
                    _childIndex += 1
                    TableLayoutPanel1.Controls.SetChildIndex(compoLine, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(nextCompoLine, _childIndex - 1)
                    nextCompoRows = _dataSet.Tables(AppStrings.MiscTexts.GetString(741580828)).Select(AppStrings.MiscTexts.GetString(741580916) & nextCompoLine.compo_dbf & AppStrings.SqlTexts.GetString(741581145), AppStrings.SqlTexts.GetString(741581105))
                    nextCompoSize = nextCompoRows.Length
                    For Each compoRow As DataRow In compoRows
                        compoRow(AppGlobals.TitleTexts.GetString(741581091)) = CInt(compoRow(AppGlobals.PromptTexts.GetString(741581309)) + nextCompoSize)
                    Next
                    For Each compoRow As DataRow In nextCompoRows
                        compoRow(AppGlobals.CaptionTexts.GetString(741581271)) = CInt(compoRow(AppStrings.ConfigTexts.GetString(741581252)) - compoLineCount)
                    Next
                    ' The command is replaced by a new one on the same connection. It has to be
                    ' bound to trans again, because a freshly created command carries no
                    ' transaction.
                    cmd.Dispose()
                    cmd = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
                    cmd.Transaction = trans
                    For Each compoRow As DataRow In compoRows
                        With cmd
                            .CommandText = AppGlobals.CaptionTexts.GetString(741581563) & CInt(compoRow(AppGlobals.PromptTexts.GetString(741581309))) & AppGlobals.QueryTexts.GetString(741582182) & _orderId & AppGlobals.LabelTexts.GetString(741581212) & CInt(compoRow(AppGlobals.CaptionTexts.GetString(741581155)))
                        End With
                        cmd.ExecuteNonQuery()
                    Next
                    For Each compoRow As DataRow In nextCompoRows
                        With cmd
                            .CommandText = AppStrings.SqlTexts.GetString(741581449) & CInt(compoRow(AppGlobals.LabelTexts.GetString(741581248))) & AppGlobals.ErrorTexts.GetString(741582173) & _orderId & AppStrings.ConfigTexts.GetString(741580908) & CInt(compoRow(AppStrings.SqlTexts.GetString(741581154)))
                        End With
                        cmd.ExecuteNonQuery()
                    Next
                End If
            End If
            ' trans is still Nothing only when currentType matched none of the three kinds. After
            ' Commit it is set to Nothing so the Finally block does not dispose it a second time.
            If trans IsNot Nothing Then
                trans.Commit()
                trans.Dispose()
                trans = Nothing
            End If
            ' Sets the buttons for the line's new place: the last position allows only up, the
            ' first only down, any other place both, and a negative index disables both.
            If _childIndex > 0 Then
                If TableLayoutPanel1.Controls.Count - 1 = _childIndex Then
                    BtnSubirLineaDetalle.Enabled = True
                    BtnBajarLineaDetalle.Enabled = False
                Else
                    BtnSubirLineaDetalle.Enabled = True
                    BtnBajarLineaDetalle.Enabled = True
                End If
            ElseIf _childIndex = 0 Then
                BtnSubirLineaDetalle.Enabled = False
                BtnBajarLineaDetalle.Enabled = True
            Else
                BtnSubirLineaDetalle.Enabled = False
                BtnBajarLineaDetalle.Enabled = False
            End If
        Catch ex As Exception
            ' Errors are logged, shown and not rethrown, so the caller sees a normal return. Any
            ' UPDATEs already executed are rolled back and the swapped controls are put back.
            DataLayer.DL_General.escribirFicheroLog(AppGlobals.ErrorTexts.GetString(741581138) & ex.TargetSite.Name & AppGlobals.CaptionTexts.GetString(741581128) & ex.ToString())
            ' trans exists only once a branch has begun it, so failures before that point have
            ' nothing to roll back.
            If trans IsNot Nothing Then
                trans.Rollback()
            End If
            ' Only the moved control is repositioned. Putting it back at startIndex pushes the
            ' control it passed back to its old index, which undoes the swap.
            If _childIndex <> startIndex Then
                TableLayoutPanel1.Controls.SetChildIndex(TableLayoutPanel1.Controls(_childIndex), startIndex)
                _childIndex = startIndex
            End If
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            ' Runs on success, after the Catch and on every early Return alike.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
            ' After a commit trans is already Nothing, so this disposes it only when an exception
            ' came before Commit.
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
            ' Because this runs on every exit, each call ends by reloading rows selected by a
            ' query built with _orderId, even calls that changed nothing.
            _dataSet.Tables(AppGlobals.CaptionTexts.GetString(741580830)).Clear()
            adapter = New OleDbDataAdapter(AppGlobals.QueryTexts.GetString(741582107) & _orderId & AppGlobals.PromptTexts.GetString(741581342), AppGlobals.AppData.gg_cnLanneRix)
            ' The inner Finally disposes the adapter and its select command even if Fill throws.
            ' Such an exception is raised from the outer Finally and reaches the caller, because
            ' the Catch above does not cover it.
            Try
                adapter.Fill(_dataSet, AppGlobals.PromptTexts.GetString(741580836))
            Finally
                adapter.SelectCommand.Dispose()
                adapter.Dispose()
            End Try
        End Try
    End Sub

#End Region

#Region "funciones"

#End Region


End Class
End Namespace
