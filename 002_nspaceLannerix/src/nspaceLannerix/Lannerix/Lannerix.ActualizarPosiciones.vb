' Helpers for the Lannerix form that parse a position code into price, quantity and comment
' values, check whether a catalogue has tariff lines in the database, and carry quantities from an
' earlier snapshot of positions into a newly built measurement table. They rely on shared state in
' AppGlobals.AppData (the OleDb connection and the detail-lines dataset) and on the form's
' g_id_presupuesto. Errors are either written to the log through DL_General.escribirFicheroLog or
' swallowed, so callers never see an exception.
Imports DataLayer

Namespace nspaceLannerix.Lannerix

    Partial Public Class Lannerix
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Fills the three ByRef fields from marker-tagged segments, and leaves a field untouched
        ''' if no segment carries its marker. When the code holds gc_IN_itemFactura, it is split on
        ''' "|" and each piece is handled in turn, so a later piece with the same marker overwrites
        ''' an earlier one. Otherwise the whole code is treated as one segment.
        ''' </summary>
        Private Sub ParseFields(p_codigoPosicion As String, ByRef p_id_precio_unidades_presupuesto As String, ByRef p_cantidad As String, ByRef p_comentarios As String)
            Try
                Dim arr_items_IN_pos As String()
                If p_codigoPosicion.Contains(nspaceLannerix.gc_IN_itemFactura) = True Then
                    Dim primeraPosicion As String = p_codigoPosicion
                    arr_items_IN_pos = primeraPosicion.Split("|")
                    For Each pos As String In arr_items_IN_pos
                        ' Line breaks become gc_coma in this branch, whereas the single-segment
                        ' branch below strips gc_coma entirely.
                        primeraPosicion = pos.Replace(nspaceLannerix.gc_salto_linea, nspaceLannerix.gc_coma)
                        ' Markers are tested in the order pres, cant, comentarios, and only the
                        ' first one found in a segment is used. For example, a segment that leaves
                        ' 12 once its marker is removed yields "12", while one that leaves text
                        ' yields 0.
                        If primeraPosicion.Contains(nspaceLannerix.gc_pres) = True Then 'Precio unidades presupuesto.
                            If IsNumeric(primeraPosicion.Replace(nspaceLannerix.gc_pres, "")) Then
                                p_id_precio_unidades_presupuesto = primeraPosicion.Replace(nspaceLannerix.gc_pres, "")
                            Else
                                p_id_precio_unidades_presupuesto = 0
                            End If
                        ElseIf primeraPosicion.Contains(nspaceLannerix.gc_cant) = True Then 'Cantidad.
                            If IsNumeric(primeraPosicion.Replace(nspaceLannerix.gc_cant, "")) Then
                                p_cantidad = primeraPosicion.Replace(nspaceLannerix.gc_cant, "")
                            Else
                                p_cantidad = 0
                            End If
                        ElseIf primeraPosicion.Contains(nspaceLannerix.gc_comentarios) = True Then 'Comentarios.
                            ' Comments are kept only when what remains is numeric; any other text
                            ' becomes 0.
                            If IsNumeric(primeraPosicion.Replace(nspaceLannerix.gc_comentarios, "")) Then
                                p_comentarios = primeraPosicion.Replace(nspaceLannerix.gc_comentarios, "")
                            Else
                                p_comentarios = 0
                            End If
                        End If
                    Next
                Else
                    Dim primeraPosicion As String = p_codigoPosicion.Replace(nspaceLannerix.gc_coma, "")
                    If primeraPosicion.Contains(nspaceLannerix.gc_pres) = True Then 'Precio unidades presupuesto.
                        If IsNumeric(primeraPosicion.Replace(nspaceLannerix.gc_pres, "")) Then
                            p_id_precio_unidades_presupuesto = primeraPosicion.Replace(nspaceLannerix.gc_pres, "")
                        Else
                            p_id_precio_unidades_presupuesto = 0
                        End If
                    ElseIf primeraPosicion.Contains(nspaceLannerix.gc_cant) = True Then 'Cantidad.
                        If IsNumeric(primeraPosicion.Replace(nspaceLannerix.gc_cant, "")) Then
                            p_cantidad = primeraPosicion.Replace(nspaceLannerix.gc_cant, "")
                        Else
                            p_cantidad = 0
                        End If
                    ElseIf primeraPosicion.Contains(nspaceLannerix.gc_comentarios) = True Then 'Comentarios.
                        If IsNumeric(primeraPosicion.Replace(nspaceLannerix.gc_comentarios, "")) Then
                            p_comentarios = primeraPosicion.Replace(nspaceLannerix.gc_comentarios, "")
                        Else
                            p_comentarios = 0
                        End If
                    End If
                End If
                Return
            Catch ex As Exception
                ' If parsing fails part way through, fields already assigned keep their new values
                ' and the error is only logged.
                DL_General.escribirFicheroLog(nspaceLannerix.gc_IdentificarcionSub & ex.TargetSite.Name & nspaceLannerix.gc_separador_cabecera_detalle_log_de_error & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Returns True without querying unless the argument splits on "_" into exactly two parts.
        ''' For "A_B", it counts tariff lines whose catalogo matches "A" and then those whose tarifa
        ''' matches "A B", and returns True only if both counts are above zero.
        ''' </summary>
        Public Function tieneTarifas(p_catalogo As String) As Boolean
            Try
                Dim arr_lote_agrupa_tarifa() As String = p_catalogo.Split("_")
                If arr_lote_agrupa_tarifa.Length <> 2 Then
                    Return True 'A la funcion llaman o a comprobar la tarifa pasandole el catalogo completo o a comprobar solamente la agrupacion de tarifa.
                End If

                ' The shared connection is opened on demand and left open afterwards.
                If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then AppGlobals.AppData.gg_cnLanneRix.Open()
                Dim cm As OleDb.OleDbCommand
                cm = AppGlobals.AppData.gg_cnLanneRix.CreateCommand

                cm.CommandText = "select count(*) from " & nspaceLannerix.g_Nombre_LineasTarifa & " as lt where catalogo like ?"
                ' The value goes through LIKE, so any wildcard characters inside it act as
                ' patterns rather than literal text.
                cm.Parameters.AddWithValue("@catalogo", arr_lote_agrupa_tarifa(0))
                Dim NumRegistros As Object
                NumRegistros = cm.ExecuteScalar()

                ' AndAlso short-circuits, so the > 0 comparison runs only after DBNull and Nothing
                ' have been ruled out.
                If (NumRegistros IsNot DBNull.Value) AndAlso (NumRegistros IsNot Nothing) AndAlso (NumRegistros > 0) Then
                    cm.Parameters.Clear()
                    cm.CommandText = "select count(*) from " & nspaceLannerix.g_Nombre_LineasTarifa & " as lt where tarifa like ?"
                    cm.Parameters.AddWithValue("@tarifa", arr_lote_agrupa_tarifa(0) & " " & arr_lote_agrupa_tarifa(1))
                    NumRegistros = cm.ExecuteScalar()
                    If (NumRegistros IsNot DBNull.Value) AndAlso (NumRegistros IsNot Nothing) AndAlso (NumRegistros > 0) Then
                        Return True 'Hemos encontrado el catalogo.
                    End If
                End If

                Return False 'No hay tarifa para el catalogo.
            Catch ex As Exception
                DL_General.escribirFicheroLog(nspaceLannerix.gc_IdentificarcionSub & ex.TargetSite.Name & nspaceLannerix.gc_separador_cabecera_detalle_log_de_error & ex.ToString)
                ' Any database or parsing error is reported as "no tariff".
                Return False
            End Try
        End Function

        Public Sub actualizarPosiciones()
            Try
                ' Returns quietly when the dataset has not yet been loaded with the
                ' items_presupuesto table.
                If IsNothing(AppGlobals.AppData.gg_dsLineasDetalle.Tables("items_presupuesto")) Then Return

                ' The filter is built by concatenation, so g_id_presupuesto is read as a numeric
                ' literal in the expression.
                Dim arr_datarows_items_presupuesto As DataRow() = AppGlobals.AppData.gg_dsLineasDetalle.Tables("items_presupuesto").Select("id_presupuesto = " & g_id_presupuesto)

                For Each dr_p As DataRow In arr_datarows_items_presupuesto
                    Dim arr_items As DataRow() = AppGlobals.AppData.gg_dsLineasDetalle.Tables("items_presupuesto").Select("id_item_factura = " & CType(dr_p.Item(nspaceLannerix.gc_id_item), Integer) & nspaceLannerix.gc_and & g_id_presupuesto)

                    For Each dr_i As DataRow In arr_items
                    Next
                Next
            Catch ex As Exception 'Solo manejamos la excepcion para que no de error a la hora de salir.
            End Try
        End Sub

        ''' <summary>
        ''' Restores each title row's cantidad from the snapshot taken before the update. Matching
        ''' requires posicion = id_item, id_titulo = id_capitulo and the same nivel.
        ''' </summary>
        Public Sub actualizarPosiciones(p_tabla_nueva As DataTable, p_datatablePosicionesAntesActualizacionPre As DataTable)
            Try
                If IsNothing(p_tabla_nueva) Then Return
                If IsNothing(p_datatablePosicionesAntesActualizacionPre) Then Return

                For Each drLineaMedicion As DataRow In p_tabla_nueva.Rows
                    ' Only rows with orden_estructura 0 are considered, and of these only nivel 1
                    ' rows (titles) get a quantity copied.
                    If drLineaMedicion.Item("orden_estructura") = 0 Then
                        If drLineaMedicion.Item("nivel") = 1 Then 'Titulo.
                            Dim arr_posiciones_anteriores As DataRow() = p_datatablePosicionesAntesActualizacionPre.Select("posicion = " & drLineaMedicion.Item("id_item") & " AND id_titulo = " & drLineaMedicion.Item("id_capitulo") & " AND nivel = " & drLineaMedicion.Item("nivel"))
                            If arr_posiciones_anteriores.Count > 0 Then
                                drLineaMedicion.BeginEdit()
                                ' When several earlier rows match, the first one returned by
                                ' Select supplies the quantity.
                                drLineaMedicion.Item("cantidad") = arr_posiciones_anteriores(0).Item("cantidad")
                                ' AcceptChanges marks the row Unchanged, so the copied quantity
                                ' will not show up as a pending modification for any later change
                                ' tracking.
                                drLineaMedicion.AcceptChanges()
                            End If
                        ElseIf drLineaMedicion.Item("id_capitulo") = 0 Then 'Capitulo
                        End If
                    End If
                Next

            Catch ex As Exception
                ' Errors are discarded here, so a failure on one row silently stops processing of
                ' all remaining rows.
                Dim dummy As String = ""
            End Try
        End Sub

    End Class

End Namespace
