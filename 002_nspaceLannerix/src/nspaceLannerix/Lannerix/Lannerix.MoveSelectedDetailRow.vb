' Moves the marked detail row of LayoutGrid one position down by swapping it with the control
' directly below it, then rewrites ordering columns in the in-memory gg_dsLineasDetalle tables and
' sends UPDATE statements through gg_cnLanneRix. MoveSelectedDetailRow branches twice on control
' type names: first on the marked control (LineaDetalleElementos, LineaDetalleGrupos or
' LineaDetalleComposicion), then on the control below it, giving nine cases. Each case swaps child
' indices, edits DataRow columns and persists values read back from those rows. The shared state
' is g_indice_fila_marcada, which follows the moved row, plus g_id_presupuesto and the shared
' connection and DataSet. Afterwards the Refresh and Cancel buttons are set from the new position,
' and the Finally block reloads the presupuesto detail table.
Imports nspaceLannerix.Lannerix.Lannerix
Imports System.Data.OleDb
Imports DataLayer
Imports nspaceLannerix.ST
Imports App.Text.SharedState

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and works on the row whose index is held in g_indice_fila_marcada. Any
    ''' exception is caught and logged, not rethrown. A failure partway through can leave the grid
    ''' swapped with only some UPDATEs run. The Finally block runs on every early Exit Sub as well.
    ''' </summary>
    Private Sub MoveSelectedDetailRow()
        Try
            ' Dispatches on the runtime type name as a string. A control of any other type matches
            ' no case, so only the button logic and the reload run. An out-of-range index throws
            ' here and ends up in the Catch.
            Select Case Me.LayoutGrid.Controls(g_indice_fila_marcada).GetType.Name
                Case "LineaDetalleElementos"
                    Dim numero_hijos As Integer = 0
                    Dim existe_hijo As Boolean = False
                    ' The last row has nothing below it to swap with, so nothing moves. The
                    ' Finally reload still runs.
                    If g_indice_fila_marcada = Me.LayoutGrid.Controls.Count - 1 Then
                        Exit Sub
                    End If
                    Dim linea_padre As LineaDetalleElementos = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada), LineaDetalleElementos)
                    ' The filter text is FILTRO_SELECT_DATA_ROW with the control's id appended.
                    ' The next check requires exactly one matching row; zero or several matches
                    ' abort before anything moves.
                    Dim array_padres() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_PRESUPUESTO).Select(FILTRO_SELECT_DATA_ROW & linea_padre.id)

                    If array_padres.Length <> 1 Then
                        Exit Sub
                    End If
                    ' The connection is opened only when it is Closed and is left open afterwards.
                    ' Later commands in this method and in the Finally block reuse it.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If

                    ' One command object is reused for every UPDATE in this branch; each statement
                    ' overwrites CommandText before ExecuteNonQuery.
                    Dim miComando As OleDbCommand = gg_cnLanneRix.CreateCommand

                    ' The index plus one is valid here because the last-row case has already
                    ' exited.
                    Select Case LayoutGrid.Controls(g_indice_fila_marcada + 1).GetType.Name
                        Case "LineaDetalleElementos"
                            Dim linea_hijo As LineaDetalleElementos = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada + 1), LineaDetalleElementos)

                            ' The swap: the index is advanced first, then the control below takes
                            ' the old slot and the marked control takes the new one. Example:
                            ' marked at 3 and neighbour at 4 gives index 4, neighbour at 3, marked
                            ' at 4, so the selection follows the moved row.
                            g_indice_fila_marcada = g_indice_fila_marcada + 1
                            Me.LayoutGrid.Controls.SetChildIndex(linea_hijo, g_indice_fila_marcada - 1)
                            Me.LayoutGrid.Controls.SetChildIndex(linea_padre, g_indice_fila_marcada)

                            ' The data edits run only when this column is at least 1; otherwise
                            ' the move is visual only. Comparing an Object cell with an Integer
                            ' relies on late binding.
                            If array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ELEMENTOS_CANTIDAD) >= 1 Then
                                ' Looks up the grupos row whose filter key is this row's ORDEN
                                ' plus one. If nothing matches, indexing (0) below throws and the
                                ' Catch handles it.
                                Dim array_hermanos_hacia_abajo() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_GRUPOS).Select(FILTRO_SELECT_DATA_ROW & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) + 1))

                                ' Example: ORDEN 5 sets LINEA_DESDE to 6, and the neighbour's
                                ' ORDEN becomes its own LINEA_DESDE minus one.
                                array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) = CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) + 1)
                                array_hermanos_hacia_abajo(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) = CInt(array_hermanos_hacia_abajo(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) - 1)

                                ' The statements read their values back from the DataRows just
                                ' edited, so the in-memory edits must come before building the
                                ' command text.
                                miComando.CommandText = "Update DECLPARTIDAS Set ORDEN = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()

                                miComando.CommandText = "Update DECLGRUPOS Set ORDEN = " & CInt(array_hermanos_hacia_abajo(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(array_hermanos_hacia_abajo(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                            End If

                        ' A grupos control below is moved together with its element rows, and the
                        ' counts used for the shift come from the DataSet, not the grid.
                        Case "LineaDetalleGrupos"
                            existe_hijo = False
                            Dim linea_hijo As LineaDetalleGrupos = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada + 1), LineaDetalleGrupos)
                            g_indice_fila_marcada = g_indice_fila_marcada + 1
                            Me.LayoutGrid.Controls.SetChildIndex(linea_hijo, g_indice_fila_marcada - 1)
                            Me.LayoutGrid.Controls.SetChildIndex(linea_padre, g_indice_fila_marcada)

                            Dim array_hijos() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_PRESUPUESTO).Select(FILTRO_SELECT_DATA_ROW & linea_hijo.id)
                            ' Element rows are found with the neighbour's LINEA_DESDE as the
                            ' filter key and are sorted by the ORDEN column constant. An empty
                            ' array_hijos throws at (0) and lands in the Catch.
                            Dim array_nietos() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_ELEMENTOS).Select(FILTRO_SELECT_DATA_ROW & array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE), COL_TABLA_PRESUPUESTO_LINEA_DETALLE_ORDEN)
                            ' Block size is the element rows plus one for the group row itself.
                            ' Example: 3 element rows give 4.
                            numero_hijos = array_nietos.Length + 1
                            'Actualizar padres afectados
                            If array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ELEMENTOS_CANTIDAD) >= 1 Then

                                ' Example: LINEA_DESDE 10 with a block size of 4 writes 14 into
                                ' the CANTIDAD column.
                                array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ELEMENTOS_CANTIDAD) = CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) + numero_hijos)

                                ' Each element row of the moved group has its ORDEN lowered by
                                ' one, matching the group's step up by one position.
                                array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) = CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) - 1)
                                For Each nieto In array_nietos
                                    nieto.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) = CInt(nieto.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) - 1)
                                Next

                                ' Persists the marked row's value first, then the neighbour group,
                                ' then one UPDATE per element row. This mirrors the in-memory
                                ' edits above.
                                miComando.CommandText = "Update DECLPARTIDAS Set CANTIDAD_ELEMENTOS = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                                miComando.CommandText = "Update DECLGRUPOS Set LINEA_DESDE = " & CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LINEA_DETALLE_ORDEN)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()

                                ' One statement is executed per element row; an empty array_nietos
                                ' issues none.
                                For Each hijo_actualizado In array_nietos
                                    miComando.CommandText = "Update DECLELEMEN Set ORDEN = " & CInt(hijo_actualizado.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(hijo_actualizado.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                    miComando.ExecuteNonQuery()
                                Next

                            End If
                        ' A composicion control below is handled through its rows in the
                        ' composicion table. Those rows are keyed by compo_dbf plus
                        ' CONDICION_AND_SELECT_DATA_ROW and sorted by ORDEN.
                        Case "LineaDetalleComposicion"
                            Dim linea_hijo As LineaDetalleComposicion = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada + 1), LineaDetalleComposicion)
                            Dim array_hijos() As DataRow
                            g_indice_fila_marcada = g_indice_fila_marcada + 1
                            Me.LayoutGrid.Controls.SetChildIndex(linea_hijo, g_indice_fila_marcada - 1)
                            Me.LayoutGrid.Controls.SetChildIndex(linea_padre, g_indice_fila_marcada)
                            array_hijos = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_COMPOSICION).Select(FILTRO_SELECT_DATA_ROW & linea_hijo.compo_dbf & CONDICION_AND_SELECT_DATA_ROW, COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN)
                            ' Unlike the grupos case, no extra one is added, so the count is just
                            ' the matching composicion rows.
                            numero_hijos = array_hijos.Length

                            ' Example: LIN_DESDE 7 with 2 composicion rows becomes 9.
                            array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE) = CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE) + numero_hijos)

                            ' Each composicion row's ORDEN is set from its LIN_DESDE minus one.
                            For Each hijo In array_hijos
                                hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) = CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE) - 1)
                            Next
                            ' Writes the marked row's value to DECLELEMEN. Each composicion row
                            ' then gets its own DECLCOMPONENTES update.
                            miComando.CommandText = "Update DECLELEMEN Set ORDEN = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ELEMENTOS_CANTIDAD)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                            miComando.ExecuteNonQuery()

                            For Each hijo In array_hijos
                                miComando.CommandText = "Update DECLCOMPONENTES Set ELEMENTO_DESDE = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                            Next
                    End Select
                ' A marked grupos row requires at least one matching row; when several match, only
                ' the first is used.
                Case "LineaDetalleGrupos"
                    Dim numero_hijos As Integer = 0
                    Dim existe_hijo As Boolean = False
                    If g_indice_fila_marcada = Me.LayoutGrid.Controls.Count - 1 Then
                        Exit Sub
                    End If
                    Dim linea_padre As LineaDetalleGrupos = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada), LineaDetalleGrupos)
                    Dim array_padres() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_GRUPOS).Select(FILTRO_SELECT_DATA_ROW & linea_padre.id)

                    If array_padres.Length = 0 Then
                        Exit Sub
                    End If

                    ' Computed before the inner switch because three inner cases reuse it. Rows
                    ' are keyed by the marked group's ELE_DESDE and sorted by LINEA_DESDE. The
                    ' block size is their count plus one.
                    Dim hijos_a_copiar_hacia_arriba() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_COMPOSICION).Select(FILTRO_SELECT_DATA_ROW & array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ELE_DESDE), COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)
                    numero_hijos = hijos_a_copiar_hacia_arriba.Length + 1

                    ' Same open-if-closed rule as the other branches; the connection stays open
                    ' for the Finally reload.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

                    Dim miComando As OleDbCommand = gg_cnLanneRix.CreateCommand

                    Select Case LayoutGrid.Controls(g_indice_fila_marcada + 1).GetType.Name
                        ' The marked group moves below a single elements row, so its block shifts
                        ' down one place and that row moves up by the group's block size.
                        Case "LineaDetalleElementos"

                            Dim linea_hijo As LineaDetalleElementos = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada + 1), LineaDetalleElementos)

                            g_indice_fila_marcada = g_indice_fila_marcada + 1
                            ' Same swap pattern as the other cases: the index advances and the two
                            ' controls exchange slots.
                            Me.LayoutGrid.Controls.SetChildIndex(linea_hijo, g_indice_fila_marcada - 1)
                            Me.LayoutGrid.Controls.SetChildIndex(linea_padre, g_indice_fila_marcada)

                            ' The guard here is on ORDEN, not the CANTIDAD column used in the
                            ' elements branch. Below 1, the swap stays visual only.
                            If array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) >= 1 Then
                                ' If no elements row matches the control below, indexing (0)
                                ' throws and the Catch handles it.
                                Dim hermano_a_copiar_hacia_abajo() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_ELEMENTOS).Select(FILTRO_SELECT_DATA_ROW & linea_hijo.id)

                                ' Example: ORDEN 4 in the detail-order column gives 5 in the ORDEN
                                ' column.
                                array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) = CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LINEA_DETALLE_ORDEN) + 1)

                                ' Each row in the marked group's block moves down one position,
                                ' because the elements row takes the slot above them.
                                For Each hijo In hijos_a_copiar_hacia_arriba
                                    hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) = CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) + 1)
                                Next
                                ' The row below moves up past the whole block. Example:
                                ' LINEA_DESDE 8 with a block size of 3 gives ORDEN 5.
                                hermano_a_copiar_hacia_abajo(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) = CInt(hermano_a_copiar_hacia_abajo(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) - numero_hijos)

                                ' Persists the marked group first, then each of its rows, then the
                                ' row that moved up. All values are read back from the edited
                                ' DataRows.
                                miComando.CommandText = "Update DECLCOMPONENTES Set ELEMENTO_DESDE = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                                For Each hijo In hijos_a_copiar_hacia_arriba
                                    miComando.CommandText = "Update DECLELEMEN Set ORDEN = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                    miComando.ExecuteNonQuery()
                                Next

                                miComando.CommandText = "Update DECLCOMPONENTES Set ELEMENTO_DESDE = " & CInt(hermano_a_copiar_hacia_abajo(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(hermano_a_copiar_hacia_abajo(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()

                            End If

                        ' Two groups swap, so each side shifts by the other's block size.
                        ' numero_nietos is the lower group's rows plus one; numero_hijos is the
                        ' marked group's block size from before the inner switch.
                        Case "LineaDetalleGrupos"
                            Dim numero_nietos As Integer = 0
                            Dim linea_hijo As LineaDetalleGrupos = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada + 1), LineaDetalleGrupos)
                            Dim array_hijos() As DataRow
                            g_indice_fila_marcada = g_indice_fila_marcada + 1
                            Me.LayoutGrid.Controls.SetChildIndex(linea_hijo, g_indice_fila_marcada - 1)
                            Me.LayoutGrid.Controls.SetChildIndex(linea_padre, g_indice_fila_marcada)
                            ' The neighbour group must have a row in the grupos table, or indexing
                            ' (0) below throws.
                            array_hijos = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_GRUPOS).Select(FILTRO_SELECT_DATA_ROW & linea_hijo.id)
                            Dim hermanos() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_PRESUPUESTO).Select(FILTRO_SELECT_DATA_ROW & array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ELE_DESDE), COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)
                            numero_nietos = hermanos.Length + 1

                            ' Edits and UPDATEs run only when LINEA_DESDE is at least 1; otherwise
                            ' only the controls swap.
                            If array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) >= 1 Then
                                ' Example: ORDEN 6 with a lower block of 3 gives LINEA_DESDE 9.
                                array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) = CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) + numero_nietos)
                                For Each hijo_act In hijos_a_copiar_hacia_arriba
                                    hijo_act.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE) = CInt(hijo_act.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) + numero_nietos)
                                Next
                                ' The lower group moves up by the marked group's block size.
                                ' Example: ORDEN 9 with numero_hijos 4 gives 5.
                                array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE) = CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) - numero_hijos)
                                For Each hijo As DataRow In hermanos
                                    hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ELEMENTOS_CANTIDAD) = CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LINEA_DETALLE_ORDEN) - numero_hijos)
                                Next

                                ' Updates run in this order: marked group, its rows, lower group,
                                ' then the lower group's rows. Each value is read from its edited
                                ' DataRow.
                                miComando.CommandText = "Update DECLCOMPONENTES Set ELEMENTO_DESDE = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()

                                For Each hijo_act In hijos_a_copiar_hacia_arriba
                                    miComando.CommandText = "Update DECLELEMEN Set ORDEN = " & CInt(hijo_act.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(hijo_act.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                    miComando.ExecuteNonQuery()
                                Next
                                miComando.CommandText = "Update DECLCOMPONENTES Set ELEMENTO_DESDE = " & CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                                For Each hijo As DataRow In hermanos
                                    miComando.CommandText = "Update DECLGRUPOS Set LINEA_DESDE = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                    miComando.ExecuteNonQuery()
                                Next
                            End If

                        ' Here the marked control is placed first and the neighbour second. The
                        ' result is the same: moving the marked control to index+1 already pushes
                        ' the neighbour to index, so the second call changes nothing.
                        Case "LineaDetalleComposicion"
                            Dim numero_nietos As Integer = 0
                            Dim linea_hijo As LineaDetalleComposicion = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada + 1), LineaDetalleComposicion)
                            g_indice_fila_marcada = g_indice_fila_marcada + 1
                            Me.LayoutGrid.Controls.SetChildIndex(linea_padre, g_indice_fila_marcada)
                            Me.LayoutGrid.Controls.SetChildIndex(linea_hijo, g_indice_fila_marcada - 1)
                            ' The composicion neighbour's rows come from the elements table keyed
                            ' by compo_dbf plus CONDICION_AND_SELECT_DATA_ROW. Their count is used
                            ' without adding one.
                            Dim array_hijos() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_ELEMENTOS).Select(FILTRO_SELECT_DATA_ROW & linea_hijo.compo_dbf & CONDICION_AND_SELECT_DATA_ROW, COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE)
                            numero_nietos = array_hijos.Length
                            ' Example: LINEA_DESDE 12 with 3 composicion rows gives 15.
                            array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) = CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) + numero_nietos)
                            For Each hijo_act In hijos_a_copiar_hacia_arriba
                                hijo_act.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) = CInt(hijo_act.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) + numero_nietos)
                            Next
                            ' The composicion rows move up by the marked group's block size
                            ' numero_hijos.
                            For Each hijo In array_hijos
                                hijo.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE) = CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) - numero_hijos)
                            Next
                            ' This case has no guard, so these UPDATEs run whenever this pair is
                            ' swapped.
                            miComando.CommandText = "Update DECLGRUPOS Set LINEA_DESDE = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(array_padres(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                            miComando.ExecuteNonQuery()
                            For Each hijo_act In hijos_a_copiar_hacia_arriba
                                miComando.CommandText = "Update DECLPARTIDAS Set ORDEN = " & CInt(hijo_act.Item(COL_TABLA_PRESUPUESTO_LINEA_DETALLE_ORDEN)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(hijo_act.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                            Next
                            For Each hijo In array_hijos
                                miComando.CommandText = "Update DECLCOMPONENTES Set ELEMENTO_DESDE = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                            Next
                    End Select
                ' A marked composicion spans every elements row matching compo_dbf plus the
                ' condition, so all of them move together and numero_hermanos is their count.
                Case "LineaDetalleComposicion"
                    Dim numero_hermanos As Integer = 0
                    Dim numero_hijos As Integer = 0
                    If g_indice_fila_marcada = Me.LayoutGrid.Controls.Count - 1 Then
                        Exit Sub
                    End If

                    Dim linea_padre As LineaDetalleComposicion = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada), LineaDetalleComposicion)
                    ' Sorted by ORDEN so that element (0) is the first row of the block for the
                    ' guard below.
                    Dim array_padres() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_ELEMENTOS).Select(FILTRO_SELECT_DATA_ROW & linea_padre.compo_dbf & CONDICION_AND_SELECT_DATA_ROW, COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN)

                    If array_padres.Length = 0 Then
                        Exit Sub
                    End If

                    ' Unlike the other branches, this guard runs before the swap. A first row with
                    ' order below 1 leaves the grid untouched as well.
                    If array_padres(0).Item(COL_TABLA_PRESUPUESTO_LINEA_DETALLE_ORDEN) < 1 Then
                        Exit Sub
                    End If

                    numero_hermanos = array_padres.Length
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

                    Dim miComando As OleDbCommand = gg_cnLanneRix.CreateCommand

                    Select Case LayoutGrid.Controls(g_indice_fila_marcada + 1).GetType.Name
                        ' A single elements row below moves up by the composicion's row count, and
                        ' every composicion row moves down by one.
                        Case "LineaDetalleElementos"
                            Dim linea_hijo As LineaDetalleElementos = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada + 1), LineaDetalleElementos)

                            g_indice_fila_marcada = g_indice_fila_marcada + 1
                            Me.LayoutGrid.Controls.SetChildIndex(linea_hijo, g_indice_fila_marcada - 1)
                            Me.LayoutGrid.Controls.SetChildIndex(linea_padre, g_indice_fila_marcada)

                            Dim array_hijos() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_GRUPOS).Select(FILTRO_SELECT_DATA_ROW & linea_hijo.id)

                            ' Example: ORDEN 10 with 3 composicion rows gives LINEA_DESDE 7.
                            array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) = CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) - numero_hermanos)
                            For Each hermano In array_padres
                                hermano.Item(COL_TABLA_PRESUPUESTO_LINEA_DETALLE_ORDEN) = CInt(hermano.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE) + 1)
                            Next

                            ' Persists the row that moved up, then one DECLCOMPONENTES update per
                            ' composicion row.
                            miComando.CommandText = "Update DECLPARTIDAS Set ORDEN = " & CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                            miComando.ExecuteNonQuery()

                            For Each hermano In array_padres
                                miComando.CommandText = "Update DECLCOMPONENTES Set ELEMENTO_DESDE = " & CInt(hermano.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(hermano.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                            Next

                        ' A group below swaps with the composicion block. The group and its rows
                        ' move up by numero_hermanos; the composicion rows move down by the
                        ' group's block size.
                        Case "LineaDetalleGrupos"
                            numero_hijos = 0
                            Dim linea_hijo As LineaDetalleGrupos = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada + 1), LineaDetalleGrupos)

                            g_indice_fila_marcada = g_indice_fila_marcada + 1
                            Me.LayoutGrid.Controls.SetChildIndex(linea_hijo, g_indice_fila_marcada - 1)
                            Me.LayoutGrid.Controls.SetChildIndex(linea_padre, g_indice_fila_marcada)

                            Dim array_hijos() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_GRUPOS).Select(FILTRO_SELECT_DATA_ROW & linea_hijo.id)
                            ' The group's rows are keyed by its ELE_DESDE and sorted by the
                            ' CANTIDAD column constant. The block size is their count plus one.
                            Dim array_elementos() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_ELEMENTOS).Select(FILTRO_SELECT_DATA_ROW & array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ELE_DESDE), COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ELEMENTOS_CANTIDAD)
                            numero_hijos = array_elementos.Length + 1

                            For Each hermano In array_padres
                                ' Example: ORDEN 4 with a group block of 3 gives LINEA_DESDE 7 for
                                ' each composicion row.
                                hermano.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) = CInt(hermano.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) + numero_hijos)
                            Next
                            ' The group row moves up by the composicion's row count. Example:
                            ' ORDEN 9 with 2 composicion rows gives 7.
                            array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ELEMENTOS_CANTIDAD) = CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) - numero_hermanos)
                            For Each elemento In array_elementos
                                elemento.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE) = CInt(elemento.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) - numero_hermanos)
                            Next

                            ' Persists the group row, then each of its rows, then each composicion
                            ' row, in that order.
                            miComando.CommandText = "Update DECLGRUPOS Set LINEA_DESDE = " & CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LINEA_DETALLE_ORDEN)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(array_hijos(0).Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                            miComando.ExecuteNonQuery()

                            For Each elemento In array_elementos
                                ' This loop creates a fresh command on the same connection for
                                ' each statement. The other loops reuse one command.
                                miComando = gg_cnLanneRix.CreateCommand
                                miComando.CommandText = "Update DECLGRUPOS Set ORDEN = " & CInt(elemento.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ELEMENTOS_CANTIDAD)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(elemento.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                            Next

                            For Each hermano In array_padres
                                miComando = gg_cnLanneRix.CreateCommand
                                miComando.CommandText = "Update DECLCOMPONENTES Set ELEMENTO_HASTA = " & CInt(hermano.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(hermano.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                            Next

                        ' Two composicion blocks swap. The marked block moves down by the lower
                        ' block's row count, and the lower block moves up by numero_hermanos.
                        Case "LineaDetalleComposicion"
                            numero_hijos = 0
                            Dim linea_hijo As LineaDetalleComposicion = CType(Me.LayoutGrid.Controls.Item(g_indice_fila_marcada + 1), LineaDetalleComposicion)

                            g_indice_fila_marcada = g_indice_fila_marcada + 1
                            ' Marked control first, neighbour second, with the same outcome as the
                            ' opposite order (see the grupos-over-composicion case).
                            Me.LayoutGrid.Controls.SetChildIndex(linea_padre, g_indice_fila_marcada)
                            Me.LayoutGrid.Controls.SetChildIndex(linea_hijo, g_indice_fila_marcada - 1)
                            ' The lower block's rows come from the presupuesto table, keyed by
                            ' compo_dbf plus the condition and sorted by LIN_DESDE. Their count is
                            ' the shift for the marked block.
                            Dim array_elementos() As DataRow = gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_PRESUPUESTO).Select(FILTRO_SELECT_DATA_ROW & linea_hijo.compo_dbf & CONDICION_AND_SELECT_DATA_ROW, COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE)
                            numero_hijos = array_elementos.Length

                            For Each hermano In array_padres
                                ' Example: ORDEN 5 with a lower block of 2 rows gives 7.
                                hermano.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) = CInt(hermano.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) + numero_hijos)
                            Next
                            For Each hijo In array_elementos
                                hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE) = CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN) - numero_hermanos)
                            Next
                            ' Persists the marked block's rows first, then the lower block's rows.
                            For Each hermano In array_padres
                                miComando.CommandText = "Update DECLCOMPONENTES Set ELEMENTO_HASTA = " & CInt(hermano.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE)) & " where ID_PPTO = " & g_id_presupuesto & " and DBF = " & CInt(hermano.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                            Next

                            For Each hijo In array_elementos
                                miComando.CommandText = "Update DECLGRUPOS Set LINEA_DESDE = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN)) & " where ID_PPTO = '" & g_id_presupuesto & "' and DBF = " & CInt(hijo.Item(COL_TABLA_PRESUPUESTO_LDET_COMUN_ID))
                                miComando.ExecuteNonQuery()
                            Next

                    End Select
            End Select

            ' The buttons are set from the index after the move. At the last row, Refresh is on
            ' and Cancel is off. In the middle both are on. At index 0, Refresh is off and Cancel
            ' is on. A negative index turns both off. After a successful move the index is at
            ' least 1.
            If g_indice_fila_marcada > 0 Then
                If Me.LayoutGrid.Controls.Count - 1 = g_indice_fila_marcada Then
                    Me.RefreshButton.Enabled = True
                    Me.CancelButton.Enabled = False
                Else
                    Me.RefreshButton.Enabled = True
                    Me.CancelButton.Enabled = True
                End If
            ElseIf g_indice_fila_marcada = 0 Then
                Me.RefreshButton.Enabled = False
                Me.CancelButton.Enabled = True
            Else
                Me.RefreshButton.Enabled = False
                Me.CancelButton.Enabled = False
            End If
        Catch ex As Exception
            ' The log entry is a fixed label plus the failing method's name and the full exception
            ' text. The exception is not rethrown, so callers never see it.
            DL_General.escribirFicheroLog("toolStripButtonBajarLinea_Click() " & ex.TargetSite.Name & ":" & ex.ToString)
        Finally
            ' Runs on success, failure and every early exit. It replaces the in-memory presupuesto
            ' detail table with database contents, discarding edits made to that table above. The
            ' grupos, elementos and composicion tables are not reloaded here.
            gg_dsLineasDetalle.Tables(NOMBRE_TABLA_LINEAS_DETALLE_PRESUPUESTO).Clear()
            ' The query is built from the table name constant, g_id_presupuesto and
            ' TERMINACION_FILTRO_SELECT_DATA_ROW. Fill reuses gg_cnLanneRix in whatever state the
            ' Try block left it.
            Dim miAdapterLineasPresupuesto As New OleDbDataAdapter("Select * from " & NOMBRE_TABLA_LINEAS_DETALLE_PRESUPUESTO & " where ID_PPTO = " & g_id_presupuesto & TERMINACION_FILTRO_SELECT_DATA_ROW, gg_cnLanneRix)
            miAdapterLineasPresupuesto.Fill(gg_dsLineasDetalle, NOMBRE_TABLA_LINEAS_DETALLE_PRESUPUESTO)
        End Try
    End Sub

End Class

End Namespace
