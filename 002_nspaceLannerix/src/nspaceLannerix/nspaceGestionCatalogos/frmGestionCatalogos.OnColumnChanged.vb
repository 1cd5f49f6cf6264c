Imports System.Data.OleDb
Imports DataLayer

Namespace nspaceLannerix.nspaceGestionCatalogos
Partial Public Class frmGestionCatalogos
    Inherits Form

    ''' <summary>
    ''' Handles ColumnChanged for the catalogue dataset's tables. It reads the cell's stored value
    ''' from the database, checks the proposed value, then either puts the stored value back into
    ''' the row or writes the cleaned value to the row, to the main table and to its history tables.
    ''' For some columns it also runs a VAT update or refreshes the owner form's VAT controls.
    ''' </summary>
    Friend Sub OnColumnChanged(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim ls_tablaDB As String = String.Empty
        Dim ls_Entidad As String = cte_SinValor
        Dim hay_Cambios As Boolean
        Dim ls_Catalogo As String = cte_CatalogoPorDefecto
        Dim estr_RowId As Integer
        Dim l_ColumnaId As Integer
        Dim lc_caracter_a_validar As String
        Dim lc_caracteres_permitidos As String = cte_caracteres_decimales
        hay_Cambios = False
        Dim l_fabricante As Integer
        Dim ls_valorAnterior As Object = Nothing
        Try

            ls_tablaDB = CType(sender, DataTable).TableName
            ' Detaches this handler so that the writes to e.Row(e.Column) below do not raise
            ' ColumnChanged again and re-enter this method; the Finally block attaches it again on
            ' every exit, including each Exit Sub.
            RemoveHandler CatalogDataSet.Tables(ls_tablaDB).ColumnChanged, AddressOf OnColumnChanged
            ' An empty name only triggers an informational message; processing continues either
            ' way.
            If e.Row.Item(cte_ColumnaNombre, DataRowVersion.Current) = Nothing Then
                DL_General.Msg(msgGestionClientes5, tituloRetroalimentacionConfiguracion, DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, cte_TextoVacio, 0, True)
            End If

            ' estr_RowId and l_ColumnaId together key every SELECT and UPDATE below for the
            ' catalogue and manufacturer tables.
            estr_RowId = e.Row.Item(cte_ColumnaId, DataRowVersion.Current)
            ' Reads the row's column whose name is the edited column's name with the
            ' cte_ColumnaFechaInsercion text removed. If the name does not contain that text, this
            ' is the edited column's own current value.
            l_ColumnaId = e.Row.Item(e.Column.ColumnName.Replace(cte_ColumnaFechaInsercion, cte_SinValor), DataRowVersion.Current)
            ' The shared connection is opened on demand and is not closed by this method.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            ' Each case builds a query for the value the database currently holds for this cell,
            ' so that a rejected edit can be put back.
            Select Case ls_tablaDB
                Case tablaDBCatalogos
                    CurrentCommand = New OleDbCommand(sqlSELECTtar_nombre_catalogos & l_ColumnaId & sqlAND & cte_primaryKey & " = " & estr_RowId, gg_cnLanneRix)

                Case tablaDBfabricantes

                    CurrentCommand = New OleDbCommand(sqlSELECTtar_nombre & l_ColumnaId & sqlAND & cte_primaryKey & " = " & estr_RowId, gg_cnLanneRix)
                Case tablaDBentidades, tablaDBFabricante_has_Catalogo

                    ' These two tables are keyed by catalogue, entity and manufacturer rather than
                    ' by a single primary key.
                    ls_Entidad = CStr(e.Row.Item(cte_ColumnaEntidad, DataRowVersion.Current))
                    l_fabricante = e.Row.Item("Fabricante", DataRowVersion.Current)
                    ' Converting through CInt puts a plain integer into the SQL; a stored 7.0, for
                    ' example, is written as 7.
                    ls_Catalogo = CStr(CInt(e.Row.Item("Catalogo", DataRowVersion.Current)))


                    CurrentCommand = New OleDbCommand(sqlSELECTtar_nombre_entidades & l_ColumnaId & sqlAND & cte_ColumnaCatalogoId & " = " & ls_Catalogo & sqlAND & cte_ColumnaEntidadId & " = " & ls_Entidad & sqlAND & cte_ColumnaFabricanteId & " = " & l_fabricante, gg_cnLanneRix)


            End Select
            ' ExecuteScalar returns the first column of the first row, or Nothing when no row
            ' matches. A DBNull result is kept as DBNull, and any other result becomes a string.
            ls_valorAnterior = CurrentCommand.ExecuteScalar
            If Not IsDBNull(ls_valorAnterior) Then ls_valorAnterior = CStr(ls_valorAnterior)

            ' A null, Nothing or whitespace-only proposal is never saved. The row gets the stored
            ' value back, so an entry of "   " trims to length 0 and is reverted.
            If e.ProposedValue Is DBNull.Value Then
                e.Row(e.Column) = ls_valorAnterior
                Exit Sub
            End If
            If e.ProposedValue Is Nothing Then
                e.Row(e.Column) = ls_valorAnterior
                Exit Sub
            End If
            If CStr(e.ProposedValue).Trim.Length = 0 Then
                e.Row(e.Column) = ls_valorAnterior
                Exit Sub
            End If
            ' The text to save is the trimmed proposal with every occurrence of cte_ComentariosSQL
            ' removed; all later checks and writes use this text.
            Dim ls_ValorActualizar As Object = CStr(e.ProposedValue).Trim.Replace(cte_ComentariosSQL, cte_SinValor)
            Dim caracteres_cumple As Boolean = True
            Dim ls_pasa_validacion As Boolean = True
            'Se dice que si la tarifa o el importe tiene que estar compuesta solo de numeros y del separador decimal
            If e.Column.ColumnName <> cte_ColumnaNombre And e.Column.ColumnName <> ColumnaIva And e.Column.ColumnName <> cte_ColumnaDescuento And e.Column.ColumnName <> cte_ColumnaOrden And e.Column.ColumnName <> cte_primaryKey Then

                ' The tariff column and the other columns use different allowed sets and different
                ' characters that may appear only once.
                If e.Column.ColumnName = ColumnaTarifa Then
                    lc_caracteres_permitidos = cte_characteresTarifa
                    lc_caracter_a_validar = cte_coma_value
                Else
                    lc_caracteres_permitidos = cte_caracteres_decimales
                    lc_caracter_a_validar = cte_point_value

                End If
                ' Both flags start False here. The loop sets caracteres_cumple True after each
                ' allowed character and stops at the first one outside the set. With a set of
                ' digits and a dot, "12.5" passes and "12a" stops at "a".
                caracteres_cumple = False
                ls_pasa_validacion = False
                For Each caracter_valor_actual As Char In CStr(ls_ValorActualizar).ToCharArray
                    If lc_caracteres_permitidos.IndexOf(caracter_valor_actual) = -1 Then
                        caracteres_cumple = False
                        Exit For
                    Else : caracteres_cumple = True
                    End If

                Next
                ' Each character in lc_caracter_a_validar may occur at most once. With a dot as
                ' that character, "1.2.3" counts two dots and fails.
                For Each caracter_no_permitido As Char In lc_caracter_a_validar.ToCharArray
                    Dim l_num_repeticiones As Integer = 0
                    For Each valor_actual As Char In CStr(ls_ValorActualizar).ToCharArray
                        If caracter_no_permitido = valor_actual Then
                            l_num_repeticiones += 1
                        End If
                    Next
                    If l_num_repeticiones > 1 Then
                        caracteres_cumple = False
                        Exit For
                    End If
                Next

            End If
            ' A numeric value passes here, but the combined check below still rejects it if the
            ' character check failed.
            If IsNumeric(ls_ValorActualizar) Then
                ' A value that begins with cte_SeparadorDecimal gets cte_ceroValor put in front of
                ' it.
                If CStr(ls_ValorActualizar).IndexOf(cte_SeparadorDecimal) = 0 Then
                    ls_ValorActualizar = cte_ceroValor & CStr(ls_ValorActualizar)

                End If
                ls_pasa_validacion = True
            ElseIf caracteres_cumple Then
                ' A value containing cte_criterioImporte is rejected when it starts with
                ' cte_criterioImporteMenor. Otherwise it passes only if cte_punto_and_zero appears
                ' once, splitting into two parts, and the text ends with it.
                If ls_ValorActualizar.IndexOf(cte_criterioImporte) <> -1 Then
                    If ls_ValorActualizar.IndexOf(cte_criterioImporteMenor) = 0 Then
                        ls_pasa_validacion = False
                    Else
                        ' Split into two parts means exactly one occurrence of the separator;
                        ' three parts, for example, fail.
                        Dim partesImporte() As Object = ls_ValorActualizar.Split(cte_punto_and_zero)
                        If (partesImporte.Length - 1 = 1) And ls_ValorActualizar.Substring(ls_ValorActualizar.Length - 1) = cte_punto_and_zero Then
                            ls_pasa_validacion = True
                        Else
                            ls_pasa_validacion = False
                        End If
                    End If
                End If

                ' This has the same shape as the importe check, using the line markers and
                ' cte_punto_and_one.
                If ls_ValorActualizar.IndexOf(cte_criterioLinea) <> -1 Then
                    If ls_ValorActualizar.IndexOf(cte_criterioLineaInicio) = 0 Then
                        ls_pasa_validacion = False
                    Else
                        Dim partesLinea() As Object = ls_ValorActualizar.Split(cte_punto_and_one)
                        If (partesLinea.Length - 1 = 1) And ls_ValorActualizar.Substring(ls_ValorActualizar.Length - 1) = cte_punto_and_one Then
                            ls_pasa_validacion = True
                        Else
                            ls_pasa_validacion = False
                        End If
                    End If
                End If

                ' cte_criterioInferior is accepted only for the manufacturer and
                ' manufacturer-catalogue tables, and only at the start of the value. Accepting it
                ' sets hay_Cambios, which makes those cases below take the value from the grid
                ' cell.
                If ls_ValorActualizar.IndexOf(cte_criterioInferior) <> -1 Then
                    If ls_tablaDB = tablaDBfabricantes Or ls_tablaDB = tablaDBFabricante_has_Catalogo Then
                        If ls_ValorActualizar.IndexOf(cte_criterioInferiorInicio) <> 0 Then
                            ls_pasa_validacion = False
                        Else
                            ls_pasa_validacion = True
                            hay_Cambios = True
                        End If

                    Else : ls_pasa_validacion = False

                    End If
                End If

            Else

                ' A non-numeric value that failed the character check is rejected.
                ls_pasa_validacion = False
            End If
            ' On rejection, the row gets the value read from the database, not the value it held
            ' before the edit.
            If (caracteres_cumple = False) Or (ls_pasa_validacion = False) Then
                e.Row(e.Column) = ls_valorAnterior
                Exit Sub
            End If


            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If

            Dim sqlActualizacionPrincipal As String = String.Empty
            Select Case ls_tablaDB
                ' A numeric value is passed through DL_General.cambioSeparadorDec before it goes
                ' into both the row and the SQL. A text value goes into the row unchanged and into
                ' the SQL with each single quote doubled, so it stays inside the string literal.
                Case tablaDBCatalogos
                    If IsNumeric(ls_ValorActualizar) Then
                        'Actualizamos la columna normalmente
                        e.Row(e.Column) = CStr(DL_General.cambioSeparadorDec(CStr(ls_ValorActualizar)))
                        sqlActualizacionPrincipal = cte_sql_update_catalogos & CStr(DL_General.cambioSeparadorDec(CStr(ls_ValorActualizar))) & "'"
                    Else
                        e.Row(e.Column) = CStr(ls_ValorActualizar)
                        sqlActualizacionPrincipal = cte_sql_update_catalogos & CStr(ls_ValorActualizar).Replace("'", "''") & cte_concatenador
                    End If
                    ' The main catalogue row is updated first; the history updates that follow
                    ' reuse the same id pair.
                    CurrentCommand = New OleDbCommand(cte_sqlUpdateCatalogos & sqlActualizacionPrincipal & sqlWHERE & cte_primaryKey & " = " & estr_RowId & sqlAND & cte_ColumnaId & " = " & l_ColumnaId, gg_cnLanneRix)
                    CurrentCommand.ExecuteNonQuery()

                    ' sqlActualizacionPrincipal is rebuilt with the history SET fragment, and the
                    ' entities history update below also uses it.
                    If IsNumeric(ls_ValorActualizar) Then
                        sqlActualizacionPrincipal = cte_sql_update_catalogos_historico & CStr(DL_General.cambioSeparadorDec(CStr(ls_ValorActualizar))) & cte_sql_update_coma_end
                    Else
                        sqlActualizacionPrincipal = cte_sql_update_catalogos_historico & CStr(ls_ValorActualizar).Replace("'", "''") & cte_sql_update_esc_comillas
                    End If
                    CurrentCommand = New OleDbCommand(cte_sqlUpdateHistoricoCatalogos & sqlActualizacionPrincipal & sqlWHERE & cte_ColumnaId & " = " & l_ColumnaId & sqlAND & cte_primaryKey & " = " & estr_RowId & cte_sqlFinHistorico, gg_cnLanneRix)

                    CurrentCommand.ExecuteNonQuery()

                    'se trata de actualizar los historicos de todas las entidades y fabricantes que le petenezca esta tarifa
                    CurrentCommand = New OleDbCommand(cte_sqlUpdateHistoricoEntidades & sqlActualizacionPrincipal & sqlWHERE & cte_ColumnaId & " = " & l_ColumnaId & sqlAND & cte_primaryKey & " = " & estr_RowId & cte_sqlFinHistoricoEntidades, gg_cnLanneRix)
                    CurrentCommand.ExecuteNonQuery()

                    Dim ls_tarifa As Integer = 0
                    Dim ls_pasa As Boolean = True
                    ' Maps the edited column to tariff 1, 2 or 3; any column not listed keeps
                    ' ls_tarifa 0 and ls_pasa True.
                    Select Case e.Column.ColumnName.Replace(cte_ColumnaFechaInsercion, cte_SinValor)
                        Case cte_ColumnaTarifa1
                            ls_tarifa = 1

                        Case cte_ColumnaTarifa2
                            ls_tarifa = 2
                        Case cte_ColumnaTarifa3
                            ls_tarifa = 3
                        ' For the VAT-included column, the owner form's code box and VAT icon are
                        ' set from DL_General.fabricante_con_tarifa_iva_incluido, and the
                        ' catalogue VAT update is skipped. Owner must be of the Lannerix form
                        ' type; otherwise the cast throws and the Catch block handles it.
                        Case cte_ColumnaIvaIncluido
                            If DL_General.fabricante_con_tarifa_iva_incluido() Then
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Text = cte_textoIvaIncluido
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Enabled = False
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).VatInfoPictureBox.Visible = True
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).validarIva(False)
                            Else
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Text = cte_textoSinIva
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Enabled = True
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).VatInfoPictureBox.Visible = False
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).validarIva(False)
                            End If
                            ls_pasa = False

                    End Select
                    ' A tariff column runs the VAT update only for the active tariff. Editing
                    ' tariff 2 while gg_tarifa is 1 gives ls_pasa False.
                    If ls_tarifa <> 0 Then
                        If ls_tarifa = gg_tarifa Then
                            ls_pasa = True
                        Else
                            ls_pasa = False
                        End If
                    End If

                    ' Runs the VAT update for this catalogue row when the edit is on the active
                    ' tariff or on a column that is not mapped above.
                    If ls_pasa Then
                        CurrentCommand = New OleDbCommand(sqlUPDATEiva_catalogo & estr_RowId & cte_sqlFinIvaCatalogo, gg_cnLanneRix)
                        CurrentCommand.ExecuteNonQuery()
                    End If


                Case tablaDBfabricantes

                    Dim sqlUpdateHsitoricoCambioNombre As String = cte_SinValor
                    ' When hay_Cambios is set, the value saved comes from the same column in the
                    ' current row of the manufacturer grid in Controls(0), not from the proposed
                    ' value.
                    If hay_Cambios Then

                        Dim DgvFabricante As System.Windows.Forms.DataGridView
                        Dim valorActual As Object
                        ' Assumes the first control of the layout panel is a
                        ' panelTarifasFabricantes that has a current row.
                        DgvFabricante = CType(GetTableLayoutPanel1().Controls(0), panelTarifasFabricantes).ManufacturerGrid
                        valorActual = DgvFabricante.Item(e.Column.ColumnName, DgvFabricante.CurrentRow.Index).Value
                        If IsNumeric(valorActual) Then
                            ' A numeric grid value is written with cte_prefijo_fabricante in
                            ' front; a non-numeric one has cte_sufijo_fabricante placed in front
                            ' of it.
                            e.Row(e.Column) = cte_prefijo_fabricante & CStr(DL_General.cambioSeparadorDec(CStr(valorActual)))
                            sqlActualizacionPrincipal = cte_sqlSetValorFabricante & CStr(DL_General.cambioSeparadorDec(CStr(valorActual))) & cte_sql_fin_comillas
                        Else

                            e.Row(e.Column) = cte_sufijo_fabricante & CStr(valorActual)
                            sqlActualizacionPrincipal = cte_sql_update_catalogos_historico & CStr(valorActual).Replace("'", "''") & cte_sql_update_coma_end
                        End If

                        ' When the validated text does not contain cte_fabricante_email, the
                        ' history gets its own SET fragment. When it does contain it, the history
                        ' reuses the main fragment.
                        If CStr(ls_ValorActualizar).IndexOf(cte_fabricante_email) = -1 Then
                            If IsNumeric(valorActual) Then
                                sqlUpdateHsitoricoCambioNombre = cte_email_historico & CStr(DL_General.cambioSeparadorDec(CStr(ls_ValorActualizar))) & cte_sql_update_esc_comillas
                            Else
                                sqlUpdateHsitoricoCambioNombre = cte_sqlHistoricoNombre & CStr(ls_ValorActualizar).Replace("'", "''") & cte_sqlwhereHistoricofabricante
                            End If
                        Else
                            sqlUpdateHsitoricoCambioNombre = sqlActualizacionPrincipal
                        End If
                    Else

                        ' Without hay_Cambios, the value is handled as in the catalogue case, with
                        ' numeric values converted by DL_General.cambioSeparadorDec.
                        If IsNumeric(ls_ValorActualizar) Then
                            e.Row(e.Column) = CStr(DL_General.cambioSeparadorDec(CStr(ls_ValorActualizar)))
                            sqlActualizacionPrincipal = cte_email & CStr(DL_General.cambioSeparadorDec(CStr(ls_ValorActualizar))) & cte_sql_fin_comillas
                        Else
                            e.Row(e.Column) = CStr(ls_ValorActualizar)
                            sqlActualizacionPrincipal = cte_sql_update_fabricantes & CStr(ls_ValorActualizar).Replace("'", "''") & cte_sql_update_coma_end
                        End If

                        If CStr(ls_ValorActualizar).IndexOf(cte_fabricante_email) = -1 Then
                            If IsNumeric(ls_ValorActualizar) Then
                                sqlUpdateHsitoricoCambioNombre = cte_email_historico & CStr(DL_General.cambioSeparadorDec(CStr(ls_ValorActualizar))) & cte_sql_update_esc_comillas
                            Else
                                sqlUpdateHsitoricoCambioNombre = cte_sqlHistoricoTexto & CStr(ls_ValorActualizar).Replace("'", "''") & cte_sqlFinHistoricoTexto
                            End If
                        Else
                            sqlUpdateHsitoricoCambioNombre = sqlActualizacionPrincipal
                        End If


                    End If


                    ' The manufacturer table is updated, then its history table, both keyed by the
                    ' same id pair.
                    CurrentCommand = New OleDbCommand(cte_sqlUpdateFabricantes & sqlActualizacionPrincipal & sqlWHERE & cte_ColumnaId & " = " & l_ColumnaId & sqlAND & cte_primaryKey & " = " & estr_RowId, gg_cnLanneRix)
                    CurrentCommand.ExecuteNonQuery()


                    CurrentCommand = New OleDbCommand(cte_sqlUpdateHistoricoFabricantes & sqlUpdateHsitoricoCambioNombre & sqlWHERE & cte_ColumnaId & " = " & l_ColumnaId & sqlAND & cte_primaryKey & " = " & estr_RowId, gg_cnLanneRix)
                    CurrentCommand.ExecuteNonQuery()
                    Dim ls_tarifa As Integer = 0
                    Dim ls_pasa As Boolean = True
                    ' Strips cte_importe from the column name to find the amount column. Unlike
                    ' the catalogue case, the active tariff is compared with _pageIndex here.
                    Select Case e.Column.ColumnName.Replace(cte_importe, cte_TextoVacio)
                        Case cte_ColumnaImporte1
                            ls_tarifa = 1

                        Case cte_ColumnaImporte2
                            ls_tarifa = 2
                        Case cte_ColumnaImporte3
                            ls_tarifa = 3
                        Case cte_ColumnaImporteIva
                            If DL_General.fabricante_con_tarifa_iva_incluido() Then
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Text = cte_textoIvaIncluidoFabricante
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Enabled = False
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).VatInfoPictureBox.Visible = True
                            Else
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Text = cte_textoSinIva
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Enabled = True
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).VatInfoPictureBox.Visible = False
                            End If
                            ls_pasa = False

                    End Select
                    ' Editing amount 3 while _pageIndex is 3 gives ls_pasa True, so the
                    ' manufacturer VAT update runs.
                    If ls_tarifa <> 0 Then
                        If ls_tarifa = _pageIndex Then
                            ls_pasa = True
                        Else
                            ls_pasa = False
                        End If
                    End If

                    If ls_pasa Then
                        CurrentCommand = New OleDbCommand(sqlUPDATEiva_fabricante & estr_RowId & cte_sqlFinIvaFabricante, gg_cnLanneRix)
                        CurrentCommand.ExecuteNonQuery()
                    End If

                ' For this table, only the entities history update is issued, keyed by catalogue,
                ' entity, manufacturer and l_ColumnaId.
                Case tablaDBFabricante_has_Catalogo

                    ' Repeats the detach made at the start; the Finally block adds one
                    ' subscription back.
                    RemoveHandler CatalogDataSet.Tables(ls_tablaDB).ColumnChanged, AddressOf OnColumnChanged
                    If hay_Cambios Then
                        Dim DgvCatalogo As System.Windows.Forms.DataGridView
                        Dim valorActual As Object
                        ' Assumes the second control of the layout panel is a
                        ' panelTarifasCatalogos that has a current row.
                        DgvCatalogo = CType(GetTableLayoutPanel1().Controls(1), panelTarifasCatalogos).CatalogGrid
                        valorActual = DgvCatalogo.Item(e.Column.ColumnName, DgvCatalogo.CurrentRow.Index).Value


                        ' A numeric grid value without cte_sqlupdate_raiz gets the cte_prefijo_pvp
                        ' prefix and the PVP SET fragment; one that contains it is written plainly
                        ' with the raiz fragment.
                        If IsNumeric(valorActual) Then
                            If CStr(valorActual).IndexOf(cte_sqlupdate_raiz) = -1 Then
                                e.Row(e.Column) = cte_prefijo_pvp & CStr(DL_General.cambioSeparadorDec(CStr(valorActual)))
                                sqlActualizacionPrincipal = cte_sqlSetPvp & CStr(DL_General.cambioSeparadorDec(CStr(valorActual))) & cte_sqlFinPvp
                            Else
                                e.Row(e.Column) = CStr(DL_General.cambioSeparadorDec(CStr(valorActual)))
                                sqlActualizacionPrincipal = cte_sqlSetRaiz & CStr(DL_General.cambioSeparadorDec(CStr(valorActual))) & cte_sqlwhereHistoricofabricante

                            End If
                        ElseIf CStr(valorActual).IndexOf(cte_criterioInferior) = -1 Then
                            ' Non-numeric text without cte_criterioInferior gets cte_prefijo_texto
                            ' in front. Text that contains it is written as it is.
                            e.Row(e.Column) = cte_prefijo_texto & CStr(valorActual)
                            sqlActualizacionPrincipal = cte_sqlSetTexto & CStr(valorActual).Replace("'", "''") & cte_concatenador
                        Else
                            e.Row(e.Column) = CStr(valorActual)
                            sqlActualizacionPrincipal = cte_sqlSetValor & CStr(valorActual).Replace("'", "''") & cte_sql_update_esc_comillas

                        End If
                    Else
                        RemoveHandler CatalogDataSet.Tables(ls_tablaDB).ColumnChanged, AddressOf OnColumnChanged

                        If IsNumeric(ls_ValorActualizar) Then
                            e.Row(e.Column) = CStr(DL_General.cambioSeparadorDec(CStr(ls_ValorActualizar)))
                            sqlActualizacionPrincipal = cte_sql_update_catalogos & CStr(DL_General.cambioSeparadorDec(CStr(ls_ValorActualizar))) & "'"
                        Else
                            e.Row(e.Column) = CStr(ls_ValorActualizar)
                            sqlActualizacionPrincipal = cte_sql_update_catalogos & CStr(ls_ValorActualizar).Replace("'", "''") & cte_concatenador
                        End If
                    End If
                    ' ls_Catalogo, ls_Entidad and l_fabricante were read from this row when the
                    ' previous value was fetched.
                    CurrentCommand = New OleDbCommand(cte_sqlUpdateHistoricoEntidades & sqlActualizacionPrincipal & sqlWHERE & cte_ColumnaCatalogoId & " = " & ls_Catalogo & sqlAND & cte_ColumnaEntidadId & " = " & ls_Entidad & sqlAND & cte_ColumnaFabricanteId & " = " & l_fabricante & sqlAND & cte_ColumnaId & " = " & l_ColumnaId, gg_cnLanneRix)
                    CurrentCommand.ExecuteNonQuery()

                    Dim ls_tarifa As Integer = 0
                    Dim ls_pasa As Boolean = True
                    ' Only column 3 refreshes the owner's VAT controls. Its ls_pasa False is then
                    ' overwritten below, because ls_tarifa is 3.
                    Select Case e.Column.ColumnName.Replace(cte_importe_formateado, cte_sufijo_formateado)
                        Case cte_ColumnaFormateado1
                            ls_tarifa = 1

                        Case cte_ColumnaFormateado2
                            ls_tarifa = 2
                        Case cte_ColumnaFormateado3
                            ls_tarifa = 3
                            ' The VAT text here also depends on
                            ' DL_General.fabricante_con_tarifa_iva_incluido, but validarIva is not
                            ' called in this case.
                            If DL_General.fabricante_con_tarifa_iva_incluido() Then
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Text = cte_textoIvaIncluido
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Enabled = False
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).VatInfoPictureBox.Visible = True
                            Else
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Text = cte_textoSinIvaCatalogo
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).CodeBox.Enabled = True
                                CType(Owner, nspaceLannerix.Lannerix.Lannerix).VatInfoPictureBox.Visible = False
                            End If
                            ls_pasa = False

                    End Select
                    ' Editing column 3 while _pageIndex is 3 sets ls_pasa back to True, so the
                    ' entity VAT update runs even after the VAT controls have been refreshed.
                    If ls_tarifa <> 0 Then
                        If ls_tarifa = _pageIndex Then
                            ls_pasa = True
                        Else
                            ls_pasa = False
                        End If
                    End If

                    If ls_pasa Then
                        ' The entity VAT update is keyed by the entity alone.
                        CurrentCommand = New OleDbCommand(sqlUPDATEiva_entidad & ls_Entidad & cte_sqlFinIvaEntidad, gg_cnLanneRix)
                        CurrentCommand.ExecuteNonQuery()
                    End If
            End Select

        Catch ex As Exception
            ' Any failure, including an invalid cast or a database error, is logged and then shown
            ' to the user as a message.
            DL_General.escribirFicheroLog(msgErrorFuncion1 & ex.TargetSite.Name & msgErrorFuncion2 & ex.ToString)
            ' The row is restored only if the stored value was read before the failure and the
            ' query returned a row.
            If ls_valorAnterior IsNot Nothing Then e.Row(e.Column) = ls_valorAnterior
            DL_General.Msg(ex.Message, tituloRetroalimentacionConfiguracion, DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, cte_TextoVacio, 0, True)

        Finally
            ' Runs on every exit path, so each call leaves the handler attached again.
            AddHandler CatalogDataSet.Tables(ls_tablaDB).ColumnChanged, AddressOf OnColumnChanged
        End Try
    End Sub

End Class
End Namespace
