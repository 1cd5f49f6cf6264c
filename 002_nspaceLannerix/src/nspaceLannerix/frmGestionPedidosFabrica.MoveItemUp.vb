' Moves the selected detail line of an order one position up, both on screen in TableLayoutPanel1
' and in the stored ordering of the order's detail tables. It picks a branch from the runtime type
' name of the control at _childIndex and of the control before it, covering three line kinds:
' elements, groups and compositions. Each branch swaps the two controls' child indexes and shifts
' order-related columns on the matching rows of _dataSet. It then writes those values with UPDATE
' statements run through one command on gg_cnLanneRix, filtered by _orderId. Afterwards it sets
' the up/down buttons for the new position, and the Finally block always reloads taPedidos_detalle
' for the order.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms.ComboBox
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.IO.StringReader
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib
Imports System.Data.OleDb
Imports RichTextBoxLinks

Namespace nspaceLannerix

#Region "FORMULARIO NUEVO PEDIDO"

Partial Public Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads and updates _childIndex, the panel position of the selected line. When the move
    ''' happens, _childIndex ends one lower, so it keeps pointing at the moved control. No
    ''' transaction wraps the UPDATEs, so statements that already ran stay in the database if a
    ''' later one throws.
    ''' </summary>
    Private Sub MoveItemUp()
        'SUBIR LINEA DETALLE PEDIDO
        Try
            ' The first line cannot move up. Exit Sub inside Try still runs the Finally block, so
            ' taPedidos_detalle is reloaded even here.
            If _childIndex = 0 Then Exit Sub
            Dim miBBDD As OleDb.OleDbCommand ' Comando de actualización
            Dim nu_avg As Integer = 0
            ' Dispatch compares type name strings. If the control's class is none of the three
            ' names, no branch runs, and only the button refresh and the reload happen.
            Dim code As String = TableLayoutPanel1.Controls(_childIndex).GetType.Name
            If code = "LineaDetalleElementosPedidos" Then
                Dim LineaElem As LineaDetalleElementosPedidos = TableLayoutPanel1.Controls(_childIndex)
                ' The filter is built by concatenation. The method leaves unless exactly one
                ' detail row has this control's id.
                Dim FilaElem() As DataRow = _dataSet.Tables("taPedidos_detalle").Select("id=" & LineaElem.id)
                If FilaElem.Length <> 1 Then Exit Sub
                ' Opens the shared connection only when its state is Closed. Any other state is
                ' used as is.
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                miBBDD = gg_cnLanneRix.CreateCommand
                Dim anteClass As String = TableLayoutPanel1.Controls(_childIndex - 1).GetType.Name
                If anteClass = "LineaDetalleElementosPedidos" Then
                    Dim LineaElemPrev As LineaDetalleElementosPedidos = TableLayoutPanel1.Controls(_childIndex - 1)
                    ' _childIndex is lowered first, so the moved line takes the new index and the
                    ' former previous line takes the one after it.
                    _childIndex = _childIndex - 1
                    TableLayoutPanel1.Controls.SetChildIndex(LineaElem, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(LineaElemPrev, _childIndex + 1)
                    ' When orden is 1, the method leaves after the on-screen swap and sends no
                    ' UPDATE.
                    If FilaElem(0).Item("orden") = 1 Then Exit Sub
                    ' Stored ordering is changed only when num_elem is greater than 1.
                    If FilaElem(0).Item("num_elem") > 1 Then
                        ' & binds more loosely than -, so orden - 1 is computed before
                        ' concatenation. An orden of 5 gives the filter "compo_pedv=4".
                        Dim FilaElemPrev() As DataRow = _dataSet.Tables("taPedidos_detalle_elem").Select("compo_pedv=" & FilaElem(0).Item("orden") - 1)
                        FilaElem(0).BeginEdit()
                        ' The moved row's orden becomes its num_elem minus one. A num_elem of 3
                        ' gives an orden of 2.
                        FilaElem(0).Item("orden") = CInt(FilaElem(0).Item("num_elem") - 1)
                        ' AcceptChanges leaves the row unchanged in the DataTable. The database is
                        ' changed only by the explicit UPDATE statements below, not by an adapter.
                        FilaElem(0).AcceptChanges()
                        FilaElemPrev(0).BeginEdit()
                        ' The row found above gains one num_elem, taking the place the moved line
                        ' left.
                        FilaElemPrev(0).Item("num_elem") = CInt(FilaElemPrev(0).Item("num_elem") + 1)
                        FilaElemPrev(0).AcceptChanges()
                        miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaElem(0).Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem(0).Item("id"))
                        miBBDD.ExecuteNonQuery()
                        ' This writes the previous row's new num_elem into the orden column of
                        ' taPedidos_detalle.
                        miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaElemPrev(0).Item("num_elem")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElemPrev(0).Item("id"))
                        miBBDD.ExecuteNonQuery()
                    End If
                ElseIf anteClass = "LineaDetalleGruposPedidos" Then
                    Dim LineaGrupPrev As LineaDetalleGruposPedidos = TableLayoutPanel1.Controls(_childIndex - 1)
                    _childIndex = _childIndex - 1
                    TableLayoutPanel1.Controls.SetChildIndex(LineaElem, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(LineaGrupPrev, _childIndex + 1)
                    ' This looks up the group row that belongs to the group control now below the
                    ' element.
                    Dim FilaGrups() As DataRow = _dataSet.Tables("taPedidos_detalle_grup").Select("id=" & LineaGrupPrev.id)
                    ' This takes the elements whose compo_pedv equals the group's orden, sorted by
                    ' orden.
                    Dim FilaElemenGrupPrev() As DataRow = _dataSet.Tables("taPedidos_detalle_elem").Select("compo_pedv=" & FilaGrups(0).Item("orden"), "orden")
                    ' nu_avg counts the group line plus its elements. A group with 3 elements
                    ' gives 4.
                    nu_avg = FilaElemenGrupPrev.Length + 1
                    ' The element jumps over the whole group block. An orden of 10 with nu_avg 4
                    ' stores 6 in num_elem, and that value is written as orden below.
                    FilaElem(0).Item("num_elem") = CInt(FilaElem(0).Item("orden") - nu_avg)
                    ' The group and each of its elements move one down. These edits are not
                    ' followed by AcceptChanges, so the rows stay marked Modified.
                    FilaGrups(0).Item("orden") = CInt(FilaGrups(0).Item("orden") + 1)
                    For Each FilaElementGrups As DataRow In FilaElemenGrupPrev
                        FilaElementGrups.Item("orden") = CInt(FilaElementGrups.Item("orden") + 1)
                    Next
                    miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaElem(0).Item("num_elem")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaGrups(0).Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaGrups(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    ' Each element of the passed group is written back to taPedidos_detalle_elem,
                    ' matched by its own id.
                    For Each FilaElementGrups As DataRow In FilaElemenGrupPrev
                        miBBDD.CommandText = "update taPedidos_detalle_elem set orden=" & CInt(FilaElementGrups.Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElementGrups.Item("id"))
                        miBBDD.ExecuteNonQuery()
                    Next
                ElseIf anteClass = "LineaDetalleComposicionPedidos" Then
                    Dim LineaComPrev As LineaDetalleComposicionPedidos = TableLayoutPanel1.Controls(_childIndex - 1)
                    _childIndex = _childIndex - 1
                    TableLayoutPanel1.Controls.SetChildIndex(LineaElem, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(LineaComPrev, _childIndex + 1)
                    ' This takes taPedidos_detalle_grup rows of the previous composition whose
                    ' unidades begins with '*', sorted by orden.
                    Dim FilaElemenComPrev() As DataRow = _dataSet.Tables("taPedidos_detalle_grup").Select("compo_pedv=" & LineaComPrev.compo_dbf & " and Mid(unidades,1,1)='*'", "orden")
                    ' Unlike the group case, no +1 is added, so only the matching rows are
                    ' counted.
                    nu_avg = FilaElemenComPrev.Length
                    ' The element moves above the composition rows. An orden of 8 with 3 rows
                    ' gives 5.
                    FilaElem(0).Item("orden") = CInt(FilaElem(0).Item("orden") - nu_avg)
                    For Each FilaElementCom As DataRow In FilaElemenComPrev
                        ' Each composition row gets num_elem equal to its orden plus one.
                        FilaElementCom.Item("num_elem") = CInt(FilaElementCom.Item("orden") + 1)
                    Next
                    miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaElem(0).Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    For Each FilaElementCom As DataRow In FilaElemenComPrev
                        ' These rows are matched on the idom column, not on id.
                        miBBDD.CommandText = "update taPedidos_detalle_elem set num_elem=" & CInt(FilaElementCom.Item("num_elem")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElementCom.Item("idom"))
                        miBBDD.ExecuteNonQuery()
                    Next
                End If
            ElseIf code = "LineaDetalleGruposPedidos" Then
                ' vari_tota is used only when the previous line is another group.
                Dim vari_tota As Integer = 0
                Dim LineaGrup As LineaDetalleGruposPedidos = TableLayoutPanel1.Controls(_childIndex)
                Dim FilaGrup() As DataRow = _dataSet.Tables("taPedidos_detalle_grup").Select("id=" & LineaGrup.id)
                If FilaGrup.Length <> 1 Then Exit Sub
                ' These are the group's own elements: compo_pedv equals the group's orden, sorted
                ' by orden_grup.
                Dim FilasElemts() As DataRow = _dataSet.Tables("taPedidos_detalle_elem").Select("compo_pedv=" & FilaGrup(0).Item("orden"), "orden_grup")
                ' nu_avg is the size of the block being moved, the group line plus its elements.
                ' Two elements give 3.
                nu_avg = FilasElemts.Length + 1
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                miBBDD = gg_cnLanneRix.CreateCommand
                Dim anteClass As String = TableLayoutPanel1.Controls(_childIndex - 1).GetType.Name
                If anteClass = "LineaDetalleElementosPedidos" Then
                    Dim LineaElemPrev As LineaDetalleElementosPedidos = TableLayoutPanel1.Controls(_childIndex - 1)
                    _childIndex = _childIndex - 1
                    TableLayoutPanel1.Controls.SetChildIndex(LineaGrup, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(LineaElemPrev, _childIndex + 1)
                    ' The group takes the position just before its num_elem, and each of its
                    ' elements moves up by one.
                    FilaGrup(0).Item("orden") = CInt(FilaGrup(0).Item("num_elem") - 1)
                    For Each FilaElem As DataRow In FilasElemts
                        FilaElem.Item("orden") = CInt(FilaElem.Item("orden") - 1)
                    Next
                    ' The passed element is found in taPedidos_detalle_elem_grup through
                    ' ResultadoAtributo equal to the control's id.
                    Dim FailaElemPrev() As DataRow = _dataSet.Tables("taPedidos_detalle_elem_grup").Select("ResultadoAtributo=" & LineaElemPrev.id)
                    ' The passed element is pushed down by the whole block. A num_elem of 4 with
                    ' nu_avg 3 gives 7.
                    FailaElemPrev(0).Item("num_elem") = CInt(FailaElemPrev(0).Item("num_elem") + nu_avg)
                    miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FailaElemPrev(0).Item("num_elem")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FailaElemPrev(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    miBBDD.CommandText = "update taPedidos_detalle_grup set num_elem=" & CInt(FilaGrup(0).Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaGrup(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    For Each FilaElem As DataRow In FilasElemts
                        ' The WHERE clause matches id against each row's orden_grup value.
                        miBBDD.CommandText = "update taPedidos_detalle_elem set orden_grup=" & CInt(FilaElem.Item("num_elem")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem.Item("orden_grup"))
                        miBBDD.ExecuteNonQuery()
                    Next
                ElseIf anteClass = "LineaDetalleGruposPedidos" Then
                    Dim LineaGrupPrev As LineaDetalleGruposPedidos = TableLayoutPanel1.Controls(_childIndex - 1)
                    _childIndex = _childIndex - 1
                    TableLayoutPanel1.Controls.SetChildIndex(LineaGrup, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(LineaGrupPrev, _childIndex + 1)
                    Dim FilaGrupPrev() As DataRow = _dataSet.Tables("taPedidos_detalle_grup").Select("id=" & LineaGrupPrev.id)
                    ' This takes the previous group's elements, sorted by num_elem.
                    Dim FlaeGrupPrevFisi() As DataRow = _dataSet.Tables("taPedidos_detalle_elem").Select("compo_pedv=" & FilaGrupPrev(0).Item("orden"), "num_elem")
                    ' vari_tota is the size of the previous group's block. Two elements give 3.
                    vari_tota = FlaeGrupPrevFisi.Length + 1
                    ' The current group jumps over the previous block. An orden of 9 with
                    ' vari_tota 3 gives 6.
                    FilaGrup(0).Item("orden") = CInt(FilaGrup(0).Item("orden") - vari_tota)
                    For Each FilaElem As DataRow In FilasElemts
                        ' Each element of the current group is placed at its num_elem minus the
                        ' previous block size.
                        FilaElem.Item("orden") = CInt(FilaElem.Item("num_elem") - vari_tota)
                    Next
                    ' The previous group and its elements each move down by the size of the
                    ' current block.
                    FilaGrupPrev(0).Item("orden") = CInt(FilaGrupPrev(0).Item("orden") + nu_avg)
                    For Each FilaElem As DataRow In FlaeGrupPrevFisi
                        FilaElem.Item("orden") = CInt(FilaElem.Item("orden") + nu_avg)
                    Next
                    miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaGrupPrev(0).Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaGrupPrev(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    For Each FilaElem As DataRow In FlaeGrupPrevFisi
                        ' The previous group's elements are written to
                        ' taPedidos_detalle_elem_grup, in the pv_bdt column.
                        miBBDD.CommandText = "update taPedidos_detalle_elem_grup set pv_bdt=" & CInt(FilaElem.Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem.Item("id"))
                        miBBDD.ExecuteNonQuery()
                    Next
                    miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaGrup(0).Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaGrup(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    For Each FilaElem As DataRow In FilasElemts
                        ' Each current element's new orden is written into the compo_pedv column.
                        miBBDD.CommandText = "update taPedidos_detalle_elem set compo_pedv=" & CInt(FilaElem.Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem.Item("id"))
                        miBBDD.ExecuteNonQuery()
                    Next
                ElseIf anteClass = "LineaDetalleComposicionPedidos" Then
                    Dim LineaComPrev As LineaDetalleComposicionPedidos = TableLayoutPanel1.Controls(_childIndex - 1)
                    _childIndex = _childIndex - 1
                    TableLayoutPanel1.Controls.SetChildIndex(LineaGrup, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(LineaComPrev, _childIndex + 1)
                    ' This takes the previous composition's '*' rows from taPedidos_detalle_elem,
                    ' sorted by orden.
                    Dim FilasComs() As DataRow = _dataSet.Tables("taPedidos_detalle_elem").Select("compo_pedv=" & LineaComPrev.compo_dbf & " and Mid(unidades,1,1)='*'", "orden")
                    ' nu_avg2 is the count of those rows, which is how far the group block moves
                    ' up.
                    Dim nu_avg2 As Integer = FilasComs.Length
                    ' The group and each of its elements are lowered by nu_avg2. A group at orden
                    ' 7 above 2 composition rows moves to 5.
                    FilaGrup(0).Item("orden") = CInt(FilaGrup(0).Item("orden") - nu_avg2)
                    For Each FilaElemen As DataRow In FilasElemts
                        FilaElemen.Item("orden") = CInt(FilaElemen.Item("orden") - nu_avg2)
                    Next
                    For Each FilaElem As DataRow In FilasComs
                        ' Each composition row is placed at its num_elem plus the group block
                        ' size.
                        FilaElem.Item("orden") = CInt(FilaElem.Item("num_elem") + nu_avg)
                    Next
                    For Each FilaElem As DataRow In FilasComs
                        miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaElem.Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem.Item("id"))
                        miBBDD.ExecuteNonQuery()
                    Next
                    miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaGrup(0).Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaGrup(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    For Each FilaElemen As DataRow In FilasElemts
                        miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaElemen.Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElemen.Item("id"))
                        miBBDD.ExecuteNonQuery()
                    Next
                End If
            ElseIf code = "LineaDetalleComposicionPedidos" Then
                ' vari_tota and vari_tota2 hold the previous block size in the group and
                ' composition cases.
                Dim vari_tota As Integer = 0
                Dim vari_tota2 As Integer = 0
                Dim LineaCom As LineaDetalleComposicionPedidos = TableLayoutPanel1.Controls(_childIndex)
                ' This takes this composition's rows in taPedidos_detalle: ResultadoAtributo
                ' equals compo_dbf and unidades begins with '*', sorted by orden.
                Dim FilaCompo() As DataRow = _dataSet.Tables("taPedidos_detalle").Select("ResultadoAtributo=" & LineaCom.compo_dbf & " and Mid(unidades,1,1)='*'", "orden")
                ' A composition with no matching rows is not moved on screen either.
                If FilaCompo.Length = 0 Then Exit Sub
                ' nu_avg is the number of rows in the moving composition block.
                nu_avg = FilaCompo.Length
                ' FilasElemts is assigned only in the group case below.
                Dim FilasElemts() As DataRow
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                miBBDD = gg_cnLanneRix.CreateCommand
                Dim anteClass As String = TableLayoutPanel1.Controls(_childIndex - 1).GetType.Name
                If anteClass = "LineaDetalleElementosPedidos" Then
                    Dim LineaElemPrev As LineaDetalleElementosPedidos = TableLayoutPanel1.Controls(_childIndex - 1)
                    _childIndex = _childIndex - 1
                    TableLayoutPanel1.Controls.SetChildIndex(LineaCom, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(LineaElemPrev, _childIndex + 1)
                    For Each FilaElem As DataRow In FilaCompo
                        ' Each composition row gets num_elem from pv_bdt minus one.
                        FilaElem.Item("num_elem") = CInt(FilaElem.Item("pv_bdt") - 1)
                    Next
                    Dim FilaCompo2() As DataRow = _dataSet.Tables("taPedidos_detalle_elem_grup").Select("ResultadoAtributo=" & LineaElemPrev.id)
                    ' The passed element moves down by the composition size. An orden of 4 with 3
                    ' rows gives 7.
                    FilaCompo2(0).Item("orden") = CInt(FilaCompo2(0).Item("orden") + nu_avg)
                    miBBDD.CommandText = "update taPedidos_detalle_elem_grup set pv_bdt=" & CInt(FilaCompo2(0).Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaCompo2(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    For Each FilaElem As DataRow In FilaCompo
                        ' As in the element branch, composition rows are matched on idom.
                        miBBDD.CommandText = "update taPedidos_detalle_elem set num_elem=" & CInt(FilaElem.Item("num_elem")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem.Item("idom"))
                        miBBDD.ExecuteNonQuery()
                    Next
                ElseIf anteClass = "LineaDetalleGruposPedidos" Then
                    Dim LineaGrupPrev As LineaDetalleGruposPedidos = TableLayoutPanel1.Controls(_childIndex - 1)
                    _childIndex = _childIndex - 1
                    TableLayoutPanel1.Controls.SetChildIndex(LineaCom, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(LineaGrupPrev, _childIndex + 1)
                    Dim FilaGrup() As DataRow = _dataSet.Tables("taPedidos_detalle_grup").Select("id=" & LineaGrupPrev.id)
                    ' This takes the passed group's elements, sorted by num_elem.
                    FilasElemts = _dataSet.Tables("taPedidos_detalle_elem").Select("compo_pedv=" & FilaGrup(0).Item("orden"), "num_elem")
                    ' vari_tota is that group's block size, its elements plus the group line.
                    vari_tota = FilasElemts.Length + 1
                    For Each FilaElem As DataRow In FilaCompo
                        ' Each composition row moves up by the group block size. An orden of 12
                        ' past a 3-element group gives 8.
                        FilaElem.Item("orden") = CInt(FilaElem.Item("orden") - vari_tota)
                    Next
                    ' The group and its elements each move down by the composition size nu_avg.
                    FilaGrup(0).Item("orden") = CInt(FilaGrup(0).Item("orden") + nu_avg)
                    For Each FilaElem As DataRow In FilasElemts
                        FilaElem.Item("num_elem") = CInt(FilaElem.Item("num_elem") + nu_avg)
                    Next
                    miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaGrup(0).Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaGrup(0).Item("id"))
                    miBBDD.ExecuteNonQuery()
                    For Each FilaElem As DataRow In FilasElemts
                        miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaElem.Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem.Item("id"))
                        miBBDD.ExecuteNonQuery()
                    Next
                    For Each FilaElem As DataRow In FilaCompo
                        miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaElem.Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem.Item("id"))
                        miBBDD.ExecuteNonQuery()
                    Next
                ElseIf anteClass = "LineaDetalleComposicionPedidos" Then
                    Dim LineaComPrev As LineaDetalleComposicionPedidos = TableLayoutPanel1.Controls(_childIndex - 1)
                    _childIndex = _childIndex - 1
                    TableLayoutPanel1.Controls.SetChildIndex(LineaCom, _childIndex)
                    TableLayoutPanel1.Controls.SetChildIndex(LineaComPrev, _childIndex + 1)
                    ' This takes the previous composition's '*' rows in taPedidos_detalle, sorted
                    ' by num_elem.
                    Dim FilaComPrev() As DataRow = _dataSet.Tables("taPedidos_detalle").Select("compo_pedv=" & LineaComPrev.compo_dbf & " and Mid(unidades,1,1)='*'", "num_elem")
                    vari_tota2 = FilaComPrev.Length
                    For Each FilaElem As DataRow In FilaCompo
                        ' Each row of the moving composition moves up by the previous
                        ' composition's row count.
                        FilaElem.Item("orden") = CInt(FilaElem.Item("orden") - vari_tota2)
                    Next
                    For Each FilaElem As DataRow In FilaComPrev
                        ' Each previous composition row shifts by nu_avg in num_elem. That value
                        ' is written into compo_pedv below.
                        FilaElem.Item("num_elem") = CInt(FilaElem.Item("num_elem") + nu_avg)
                    Next
                    For Each FilaElem As DataRow In FilaCompo
                        miBBDD.CommandText = "update taPedidos_detalle set orden=" & CInt(FilaElem.Item("orden")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem.Item("id"))
                        miBBDD.ExecuteNonQuery()
                    Next
                    For Each FilaElem As DataRow In FilaComPrev
                        miBBDD.CommandText = "update taPedidos_detalle_elem set compo_pedv=" & CInt(FilaElem.Item("num_elem")) & " where compo_pedv=" & _orderId & " and id=" & CInt(FilaElem.Item("id"))
                        miBBDD.ExecuteNonQuery()
                    Next
                End If
            End If
            ' Button state follows the final _childIndex. The last position disables Down,
            ' position 0 disables Up, and a negative index disables both.
            If _childIndex > 0 Then
                If TableLayoutPanel1.Controls.Count - 1 = _childIndex Then
                    GetBtnSubirLineaDetalle().Enabled = True
                    GetBtnBajarLineaDetalle().Enabled = False
                Else
                    GetBtnSubirLineaDetalle().Enabled = True
                    GetBtnBajarLineaDetalle().Enabled = True
                End If
            ElseIf _childIndex = 0 Then
                GetBtnSubirLineaDetalle().Enabled = False
                GetBtnBajarLineaDetalle().Enabled = True
            Else
                GetBtnSubirLineaDetalle().Enabled = False
                GetBtnBajarLineaDetalle().Enabled = False
            End If
        Catch Aby As Exception
            ' Any failure is shown with its full ToString in a message box, and the Finally block
            ' then still runs.
            MsgBox(Aby.ToString)
        Finally
            ' The Finally block runs on every exit, including each Exit Sub. Only
            ' taPedidos_detalle is reloaded from the database; the other tables keep the in-memory
            ' edits made above.
            _dataSet.Tables("taPedidos_detalle").Clear()
            ' The reload uses the same connection and lists rows by orden. The panel controls
            ' themselves are not rebuilt here.
            Dim mpoAdaptadorlin As New OleDb.OleDbDataAdapter("select * from taPedidos_detalle where compo_pedv=" & _orderId & " order by orden", gg_cnLanneRix)
            mpoAdaptadorlin.Fill(_dataSet, "taPedidos_detalle")
        End Try
    End Sub
End Class


#End Region

End Namespace
