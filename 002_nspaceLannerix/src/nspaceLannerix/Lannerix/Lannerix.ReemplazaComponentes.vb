' Moves the marked row of LayoutGrid up one place by swapping it with the control just above it.
' It then renumbers the "unidad" ordering values of the affected lineas_detalle rows, both in
' gg_dsLineasDetalle and through commands on gg_cnLanneRix. A row control is either a single
' element line, a group line whose associated rows are found with the sql0 filter on its dbf_pr,
' or a composition whose rows share its compo_dbf and the in-modification tipo. In each pairing,
' the moving block's unidad values drop by the size of the block above, and that block's values
' rise by the size of the moving block, so the two trade places. g_indice_fila_marcada is shared
' form state: it must point at the marked control before the call, and it is decremented to follow
' that control.
Imports nspaceLannerix
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.Office.Interop
Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form

    ''' <summary>
    ''' The work is chosen by the runtime type name of the marked control and then by the type name
    ''' of the control above it. A subclass of one of the three row types would match no Case, and
    ''' nothing would move.
    ''' </summary>
    Private Sub ReemplazaComponentes()

        Dim e As System.Data.OleDb.OleDbCommand
        Dim lineasdet_id() As DataRow
        Dim grupo As String = ""

        Dim j As Integer = 0
        Dim k As Integer
        Dim lineadetGrupos As LineaDetalleGrupos
        Dim grpasociados() As DataRow
        Dim elemasociados() As DataRow
        Dim elemas_Asociados() As DataRow
        Dim Ln As LineaDetalleElementos
        Dim nuevoindice As LineaDetalleElementos
        Dim nuevoindice2 As LineaDetalleGrupos
        Dim grpasociados1() As DataRow
        Dim gpasociados() As DataRow
        Dim v_elemas1() As DataRow
        Dim v_grps1() As DataRow
        Dim v_grps() As DataRow
        Dim ln_det_comp As LineaDetalleComposicion
        Dim gr_comp() As DataRow
        Dim newindice As LineaDetalleComposicion
        Dim elem_comp() As DataRow
        Dim Desde As Integer
        Dim elem_comp1() As DataRow
        Dim deesde As Integer
        Dim grp_comp() As DataRow
        Dim grp_comp1() As DataRow
        Dim desdee As Integer
        Try
            ' Index 0 has no control above it, so there is nothing to swap with.
            If g_indice_fila_marcada = 0 Then Exit Sub
            Select Case Me.LayoutGrid.Controls(g_indice_fila_marcada).GetType().Name
                Case "LineaDetalleElementos"

                    Ln = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada), LineaDetalleElementos)
                    ' The element's data row is looked up by its id. Anything other than exactly
                    ' one match stops the method before any control is moved.
                    lineasdet_id = gg_dsLineasDetalle.Tables("lineas_detalle").Select("id=" & Ln.id)
                    If lineasdet_id.Length <> 1 Then Exit Sub

                    ' The shared connection is opened only when it is closed. It is left open
                    ' afterwards for later calls.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    ' The kind of the neighbour above decides how many unidad positions each side
                    ' shifts.
                    Select Case Me.LayoutGrid.Controls(g_indice_fila_marcada - 1).GetType().Name
                        Case "LineaDetalleElementos"

                            nuevoindice = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada - 1), LineaDetalleElementos)

                            ' The marked index is decremented before the swap, so the two
                            ' SetChildIndex calls place the marked element at the neighbour's old
                            ' slot and the neighbour just below it.
                            g_indice_fila_marcada = g_indice_fila_marcada - 1


                            LayoutGrid.Controls.SetChildIndex(Ln, g_indice_fila_marcada)
                            LayoutGrid.Controls.SetChildIndex(nuevoindice, g_indice_fila_marcada + 1)
                            ' When the element already has unidad 1, only the on-screen order
                            ' changes and the method returns here. In that case the button states
                            ' below are not updated.
                            If lineasdet_id(0)("unidad") = 1 Then
                                Exit Sub
                            ElseIf lineasdet_id(0)("unidad") > 1 Then


                                ' The swap partner in the data is taken as the row whose unidad is
                                ' exactly one lower. Only the first match is used. For example, an
                                ' element at 5 trades with the row at 4, giving 4 and 5
                                ' respectively.
                                elemasociados = gg_dsLineasDetalle.Tables("lineas_detalle").Select("unidad=" & lineasdet_id(0)("unidad") - 1)

                                ' Both rows get the new values, and AcceptChanges marks them
                                ' unchanged in the DataSet. The database is updated separately by
                                ' the two commands that follow.
                                lineasdet_id(0).BeginEdit()
                                lineasdet_id(0)("unidad") = CInt(lineasdet_id(0)("unidad") - 1)
                                lineasdet_id(0).AcceptChanges()
                                elemasociados(0).BeginEdit()
                                elemasociados(0)("unidad") = CInt(elemasociados(0)("unidad") + 1)
                                elemasociados(0).AcceptChanges()
                                e = gg_cnLanneRix.CreateCommand
                                ' The command text is built from the sql1/sql3/sql5 fragments with
                                ' the new unidad, g_id_presupuesto and the row id. The neighbour
                                ' row uses the sql2/sql4/sql6 fragments instead.
                                e.CommandText = sql1 & CInt(lineasdet_id(0)("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(lineasdet_id(0)("id"))
                                e.ExecuteNonQuery()
                                e = gg_cnLanneRix.CreateCommand
                                e.CommandText = sql2 & CInt(elemasociados(0)("unidad")) & sql4 & g_id_presupuesto & sql6 & CInt(elemasociados(0)("id"))
                                e.ExecuteNonQuery()

                            End If
                        ' Element moving above a group: the group header and all its associated
                        ' rows shift down by one, and the element jumps over the whole block.
                        Case "LineaDetalleGrupos"
                            nuevoindice2 = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada - 1), LineaDetalleGrupos)


                            g_indice_fila_marcada = g_indice_fila_marcada - 1


                            LayoutGrid.Controls.SetChildIndex(Ln, g_indice_fila_marcada)
                            LayoutGrid.Controls.SetChildIndex(nuevoindice2, g_indice_fila_marcada + 1)
                            v_grps = gg_dsLineasDetalle.Tables("lineas_detalle").Select("id=" & nuevoindice2.id)
                            ' The group's associated rows are selected with the sql0 filter plus
                            ' the header's dbf_pr and sorted by unidad.
                            grpasociados1 = gg_dsLineasDetalle.Tables("lineas_detalle").Select(sql0 & v_grps(0)("dbf_pr"), "unidad")


                            ' The block size counts the header plus its rows. For example, a
                            ' header with 2 rows gives j = 3, so an element at 8 moves to 5, the
                            ' header moves from 5 to 6, and the rows at 6 and 7 become 7 and 8.
                            j = grpasociados1.Length + 1

                            lineasdet_id(0)("unidad") = CInt(lineasdet_id(0)("unidad") - j)
                            v_grps(0)("unidad") = CInt(v_grps(0)("unidad") + 1)
                            For Each WdgL As DataRow In grpasociados1
                                WdgL("unidad") = CInt(WdgL("unidad") + 1)
                            Next

                            ' Each changed row gets its own command: first the element, then the
                            ' header with the sql21 fragment, then every associated row.
                            e = gg_cnLanneRix.CreateCommand
                            e.CommandText = sql1 & CInt(lineasdet_id(0)("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(lineasdet_id(0)("id"))
                            e.ExecuteNonQuery()

                            e = gg_cnLanneRix.CreateCommand
                            e.CommandText = sql21 & CInt(v_grps(0)("unidad")) & sql4 & g_id_presupuesto & sql6 & CInt(v_grps(0)("id"))
                            e.ExecuteNonQuery()
                            For Each w As DataRow In grpasociados1

                                e = gg_cnLanneRix.CreateCommand
                                e.CommandText = sql1 & CInt(w("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(w("id"))
                                e.ExecuteNonQuery()
                            Next
                        ' Element moving above a composition: every row of that composition shifts
                        ' down one, and the element moves up by the composition's row count.
                        Case "LineaDetalleComposicion"

                            newindice = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada - 1), LineaDetalleComposicion)


                            g_indice_fila_marcada = g_indice_fila_marcada - 1
                            LayoutGrid.Controls.SetChildIndex(Ln, g_indice_fila_marcada)
                            LayoutGrid.Controls.SetChildIndex(newindice, g_indice_fila_marcada + 1)

                            ' Composition rows are matched by compo_dbf and the in-modification
                            ' tipo, sorted by unidad. The header row of a group is not involved
                            ' here.
                            gr_comp = gg_dsLineasDetalle.Tables("lineas_detalle").Select("dbf_pr=" & "'" & newindice.compo_dbf & "'" & " AND tipo=" & lineas_detalle_tipo.linea_detalle_en_modificacion, "unidad")
                            j = gr_comp.Length

                            ' For example, 3 composition rows at 4 to 6 with the element at 7 give
                            ' the element 4 and the rows 5 to 7.
                            lineasdet_id(0)("unidad") = CInt(lineasdet_id(0)("unidad") - j)
                            For Each w As DataRow In gr_comp
                                w("unidad") = CInt(w("unidad") + 1)

                            Next
                            e = gg_cnLanneRix.CreateCommand
                            e.CommandText = sql1 & CInt(lineasdet_id(0)("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(lineasdet_id(0)("id"))
                            e.ExecuteNonQuery()
                            ' The command created above is reused, changing only its text for each
                            ' composition row.
                            For Each w As DataRow In gr_comp
                                e.CommandText = sql1 & CInt(w("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(w("id"))
                                e.ExecuteNonQuery()
                            Next
                    End Select
                ' The marked control is a group, so the moving block is its header plus its
                ' associated rows. The header must resolve to exactly one data row.
                Case "LineaDetalleGrupos"

                    deesde = 0
                    lineadetGrupos = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada), LineaDetalleGrupos)
                    lineasdet_id = gg_dsLineasDetalle.Tables("lineas_detalle").Select("id=" & lineadetGrupos.id)
                    If lineasdet_id.Length <> 1 Then Exit Sub
                    grpasociados = gg_dsLineasDetalle.Tables("lineas_detalle").Select(sql0 & lineasdet_id(0)("dbf_pr"), "unidad")
                    ' j is the size of the moving group block (rows plus header). It is the amount
                    ' the block above is pushed down in every inner case.
                    j = grpasociados.Length + 1


                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    ' One command object is created here and reused for every statement in the
                    ' inner cases.
                    e = gg_cnLanneRix.CreateCommand
                    Select Case Me.LayoutGrid.Controls(g_indice_fila_marcada - 1).GetType().Name
                        Case "LineaDetalleElementos"
                            nuevoindice = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada - 1), LineaDetalleElementos)
                            g_indice_fila_marcada = g_indice_fila_marcada - 1
                            LayoutGrid.Controls.SetChildIndex(lineadetGrupos, g_indice_fila_marcada)
                            LayoutGrid.Controls.SetChildIndex(nuevoindice, g_indice_fila_marcada + 1)
                            ' Group moving above an element: the header and each of its rows rise
                            ' by one, and the element drops by j. For example, a group at 6 with
                            ' rows 7 and 8 gives 5, 6 and 7, and the element moves from 5 to 8.
                            lineasdet_id(0)("unidad") = CInt(lineasdet_id(0)("unidad") - 1)
                            For Each WParte As DataRow In grpasociados
                                WParte("unidad") = CInt(WParte("unidad") - 1)
                            Next
                            v_elemas1 = gg_dsLineasDetalle.Tables("lineas_detalle").Select("id=" & nuevoindice.id)
                            v_elemas1(0)("unidad") = CInt(v_elemas1(0)("unidad") + j)
                            e.CommandText = sql21 & CInt(v_elemas1(0)("unidad")) & sql4 & g_id_presupuesto & sql6 & CInt(v_elemas1(0)("id"))
                            e.ExecuteNonQuery()
                            e.CommandText = sql1 & CInt(lineasdet_id(0)("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(lineasdet_id(0)("id"))
                            e.ExecuteNonQuery()
                            For Each wl As DataRow In grpasociados
                                e.CommandText = sql1 & CInt(wl("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(wl("id"))
                                e.ExecuteNonQuery()
                            Next
                        ' Group moving above another group: each block shifts by the size of the
                        ' other.
                        Case "LineaDetalleGrupos"
                            nuevoindice2 = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada - 1), LineaDetalleGrupos)
                            g_indice_fila_marcada = g_indice_fila_marcada - 1
                            LayoutGrid.Controls.SetChildIndex(lineadetGrupos, g_indice_fila_marcada)
                            LayoutGrid.Controls.SetChildIndex(nuevoindice2, g_indice_fila_marcada + 1)


                            grp_comp = gg_dsLineasDetalle.Tables("lineas_detalle").Select("id=" & nuevoindice2.id)

                            grp_comp1 = gg_dsLineasDetalle.Tables("lineas_detalle").Select(sql0 & grp_comp(0)("dbf_pr"), "unidad")

                            ' deesde is the size of the upper group block. For example, an upper
                            ' group at 2 with one row (deesde = 2) and a marked group at 4 with
                            ' rows 5 and 6 (j = 3) end as 2, 3 and 4 for the marked block and 5
                            ' and 6 for the upper one.
                            deesde = grp_comp1.Length + 1

                            lineasdet_id(0)("unidad") = CInt(lineasdet_id(0)("unidad") - deesde)
                            For Each w1 As DataRow In grpasociados
                                w1("unidad") = CInt(w1("unidad") - deesde)
                            Next

                            grp_comp(0)("unidad") = CInt(grp_comp(0)("unidad") + j)
                            For Each w1 As DataRow In grp_comp1
                                w1("unidad") = CInt(w1("unidad") + j)

                            Next
                            ' The upper group's header is written with sql1 here, not the sql21
                            ' fragment used for headers elsewhere.
                            e.CommandText = sql1 & CInt(grp_comp(0)("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(grp_comp(0)("id"))
                            e.ExecuteNonQuery()
                            For Each w1 As DataRow In grp_comp1
                                e.CommandText = sql1 & CInt(w1("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(w1("id"))
                                e.ExecuteNonQuery()
                            Next

                            e.CommandText = sql1 & CInt(lineasdet_id(0)("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(lineasdet_id(0)("id"))
                            e.ExecuteNonQuery()
                            For Each w1 As DataRow In grpasociados
                                e.CommandText = sql1 & CInt(w1("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(w1("id"))
                                e.ExecuteNonQuery()
                            Next
                        ' Group moving above a composition: the group block rises by the
                        ' composition's row count, and the composition rows fall by j.
                        Case "LineaDetalleComposicion"
                            newindice = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada - 1), LineaDetalleComposicion)


                            g_indice_fila_marcada = g_indice_fila_marcada - 1

                            LayoutGrid.Controls.SetChildIndex(lineadetGrupos, g_indice_fila_marcada)
                            LayoutGrid.Controls.SetChildIndex(newindice, g_indice_fila_marcada + 1)

                            elem_comp = gg_dsLineasDetalle.Tables("lineas_detalle").Select("dbf_pr=" & "'" & newindice.compo_dbf & "'" & " AND tipo=" & lineas_detalle_tipo.linea_detalle_en_modificacion, "unidad")
                            ' Desde counts only the composition rows, because a composition has no
                            ' separate header row in this selection.
                            Desde = elem_comp.Length
                            lineasdet_id(0)("unidad") = CInt(lineasdet_id(0)("unidad") - Desde)
                            For Each w1 As DataRow In grpasociados
                                w1("unidad") = CInt(w1("unidad") - Desde)

                            Next
                            ' The composition rows are changed and written first, then the group
                            ' header and its rows.
                            For Each w1 As DataRow In elem_comp
                                w1("unidad") = CInt(w1("unidad") + j)

                            Next
                            For Each w1 As DataRow In elem_comp
                                e.CommandText = sql1 & CInt(w1("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(w1("id"))
                                e.ExecuteNonQuery()
                            Next

                            e.CommandText = sql1 & CInt(lineasdet_id(0)("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(lineasdet_id(0)("id"))
                            e.ExecuteNonQuery()
                            For Each w1 As DataRow In grpasociados
                                e.CommandText = sql1 & CInt(w1("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(w1("id"))
                                e.ExecuteNonQuery()
                            Next
                    End Select
                ' The marked control is a composition, so the moving block is all of its
                ' in-modification rows, sorted by unidad.
                Case "LineaDetalleComposicion"
                    desdee = 0
                    k = 0
                    ln_det_comp = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada), LineaDetalleComposicion)
                    lineasdet_id = gg_dsLineasDetalle.Tables("lineas_detalle").Select("dbf_pr=" & "'" & ln_det_comp.compo_dbf & "'" & " AND tipo=" & lineas_detalle_tipo.linea_detalle_en_modificacion, "unidad")
                    ' A composition with no matching rows has nothing to renumber, and the method
                    ' stops before moving controls.
                    If lineasdet_id.Length = 0 Then Exit Sub
                    ' j is the number of composition rows. It is the amount the block above is
                    ' pushed down.
                    j = lineasdet_id.Length
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    e = gg_cnLanneRix.CreateCommand
                    Select Case Me.LayoutGrid.Controls(g_indice_fila_marcada - 1).GetType().Name
                        Case "LineaDetalleElementos"
                            nuevoindice = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada - 1), LineaDetalleElementos)
                            g_indice_fila_marcada = g_indice_fila_marcada - 1
                            LayoutGrid.Controls.SetChildIndex(ln_det_comp, g_indice_fila_marcada)
                            LayoutGrid.Controls.SetChildIndex(nuevoindice, g_indice_fila_marcada + 1)
                            ' Composition moving above an element: each composition row rises by
                            ' one, and the element drops by j.
                            For Each wc As DataRow In lineasdet_id
                                wc("unidad") = CInt(wc("unidad") - 1)
                            Next
                            elemas_Asociados = gg_dsLineasDetalle.Tables("lineas_detalle").Select("id=" & nuevoindice.id)
                            elemas_Asociados(0)("unidad") = CInt(elemas_Asociados(0)("unidad") + j)


                            ' The element above is written with the sql21/sql4/sql6 fragments, and
                            ' the composition rows are written with sql1/sql3/sql5.
                            e.CommandText = sql21 & CInt(elemas_Asociados(0)("unidad")) & sql4 & g_id_presupuesto & sql6 & CInt(elemas_Asociados(0)("id"))
                            e.ExecuteNonQuery()

                            For Each wc As DataRow In lineasdet_id
                                e.CommandText = sql1 & CInt(wc("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(wc("id"))
                                e.ExecuteNonQuery()
                            Next
                        ' Composition moving above a group: the composition rows rise by the
                        ' group's block size, and the group header and its rows fall by j.
                        Case "LineaDetalleGrupos"
                            nuevoindice2 = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada - 1), LineaDetalleGrupos)

                            g_indice_fila_marcada = g_indice_fila_marcada - 1

                            LayoutGrid.Controls.SetChildIndex(ln_det_comp, g_indice_fila_marcada)
                            LayoutGrid.Controls.SetChildIndex(nuevoindice2, g_indice_fila_marcada + 1)

                            v_grps1 = gg_dsLineasDetalle.Tables("lineas_detalle").Select("id=" & nuevoindice2.id)

                            elem_comp1 = gg_dsLineasDetalle.Tables("lineas_detalle").Select(sql0 & v_grps1(0)("dbf_pr"), "unidad")
                            ' desdee counts the upper group's associated rows plus its header. For
                            ' example, a header at 3 with rows 4 and 5 gives 3, so composition
                            ' rows at 6 and 7 become 3 and 4, and the group ends at 5 to 7.
                            desdee = elem_comp1.Length + 1

                            For Each wc As DataRow In lineasdet_id
                                wc("unidad") = CInt(wc("unidad") - desdee)
                            Next

                            v_grps1(0)("unidad") = CInt(v_grps1(0)("unidad") + j)

                            For Each wc As DataRow In elem_comp1
                                wc("unidad") = CInt(wc("unidad") + j)
                            Next

                            e.CommandText = sql1 & CInt(v_grps1(0)("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(v_grps1(0)("id"))
                            e.ExecuteNonQuery()

                            For Each wc As DataRow In elem_comp1
                                e.CommandText = sql1 & CInt(wc("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(wc("id"))
                                e.ExecuteNonQuery()
                            Next

                            ' The composition rows are written last, using the sql4 and sql6
                            ' fragments around the presupuesto and id.
                            For Each wc As DataRow In lineasdet_id
                                e.CommandText = sql1 & CInt(wc("unidad")) & sql4 & g_id_presupuesto & sql6 & CInt(wc("id"))
                                e.ExecuteNonQuery()
                            Next


                        ' Composition moving above another composition: each side shifts by the
                        ' other's row count.
                        Case "LineaDetalleComposicion"

                            newindice = DirectCast(LayoutGrid.Controls(g_indice_fila_marcada - 1), LineaDetalleComposicion)

                            g_indice_fila_marcada = g_indice_fila_marcada - 1


                            LayoutGrid.Controls.SetChildIndex(ln_det_comp, g_indice_fila_marcada)
                            LayoutGrid.Controls.SetChildIndex(newindice, g_indice_fila_marcada + 1)
                            gpasociados = gg_dsLineasDetalle.Tables("lineas_detalle").Select("dbf_pr=" & "'" & newindice.compo_dbf & "'" & " AND tipo=" & lineas_detalle_tipo.linea_detalle_en_modificacion, "unidad")
                            ' k is the row count of the upper composition. For example, with k = 2
                            ' (rows 3 and 4) and j = 3 (rows 5 to 7), the marked rows become 3 to
                            ' 5 and the upper rows become 6 and 7.
                            k = gpasociados.Length
                            For Each wc As DataRow In lineasdet_id
                                wc("unidad") = CInt(wc("unidad") - k)
                            Next
                            For Each wc As DataRow In gpasociados
                                wc("unidad") = CInt(wc("unidad") + j)
                            Next
                            For Each wc As DataRow In lineasdet_id
                                e.CommandText = sql1 & CInt(wc("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(wc("id"))
                                e.ExecuteNonQuery()
                            Next
                            For Each wc As DataRow In gpasociados
                                e.CommandText = sql1 & CInt(wc("unidad")) & sql3 & g_id_presupuesto & sql5 & CInt(wc("id"))
                                e.ExecuteNonQuery()
                            Next

                    End Select
            End Select
            ' The button states follow the marked row's new position. Above row 0, RefreshButton
            ' is enabled, and CancelButton is enabled unless the row is now the last control.
            If g_indice_fila_marcada > 0 Then

                If LayoutGrid.Controls.Count - 1 = g_indice_fila_marcada Then
                    RefreshButton.Enabled = True
                    CancelButton.Enabled = False
                Else

                    RefreshButton.Enabled = True
                    CancelButton.Enabled = True

                End If
            ElseIf g_indice_fila_marcada = 0 Then
                ' At index 0, the row cannot move up any further.
                RefreshButton.Enabled = False
                CancelButton.Enabled = True
            Else
                RefreshButton.Enabled = False
                CancelButton.Enabled = False
            End If

        Catch ex As Exception
            ' Any failure only shows the exception text. Controls already moved and rows already
            ' changed before the failure keep their new values.
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
