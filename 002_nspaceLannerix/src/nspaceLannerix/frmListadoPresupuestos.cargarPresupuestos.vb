Imports System.Data.OleDb
Imports App.Text
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmListadoPresupuestos
    Inherits System.Windows.Forms.Form


#Region "Procedimientos"

    ''' <summary>
    ''' Stores the chosen listing option, builds a filter from the user and the confirmed checkbox,
    ''' runs the query for that option, and binds the result to the grid. The other methods here
    ''' call it again with the stored option to refresh the list after an edit.
    ''' </summary>
    Public Sub cargarPresupuestos(ByVal opcion As String)
        Dim sSql As String = Tables.GetString(741581146)
        Dim descripcion As String = Lexicon.GetString(741581126)
        Dim sWhere As String = LookupTables3.GetString(741581135)
        Dim hoy_date As Date

        Dim drUsuario() As DataRow
        Dim dtUsuario As DataTable
        Dim drPre As DataRow
        Dim fecha_inicio As String
        Dim fecha_fin As String

        Dim drTipo() As DataRow
        Dim dtTipo As DataTable
        Dim drTipoX As DataRow
        Dim drEstado() As DataRow
        Dim dtEstado As DataTable
        Dim drEstadoX As DataRow

        Dim ad As OleDbDataAdapter

        Try
            ' The option is stored before any query runs. OpenSelectedBudget and NewBudget pass it
            ' back in, so a refresh repeats this same listing even when the current call fails
            ' later.
            SharedState.gg_mostrar_presupuestos_por = opcion

            ' Converting the short date string back to Date drops the time part. The value is
            ' later joined into query text, so it follows the current culture's date format.
            hoy_date = Date.Now.ToShortDateString

            ' Only the administrator type takes the user from the combo. Other users keep the
            ' g_id_usuario already set. The selected item must be a DataRowView whose first column
            ' converts to Integer; otherwise the catch logs the error and the grid keeps its old
            ' source.
            If SharedState.gg_id_tipo_usuario = SharedState.gg_id_tipo_usuario_administrador Then
                g_id_usuario = CInt(CType(cboUsuarios2.SelectedItem, DataRowView)(0))
            End If

            ' A user ID of 0 adds no user condition, so sWhere keeps its starting value.
            If g_id_usuario <> 0 Then
                sWhere = Lexicon.GetString(741582179) & g_id_usuario & LookupTables2.GetString(741581151)
            End If

            ' The confirmed condition either starts the filter or is appended to it. Because of
            ' the Trim check, a filter of only spaces counts as empty.
            If chkPresupuestosConfirmados2.Checked Then
                If sWhere.Trim.Length = 0 Then
                    sWhere = SymbolTable.GetString(741581472)
                Else
                    sWhere &= LookupTables.GetString(741582179)
                End If
            End If

            ' A new DataSet is created on every call. The grid keeps showing the previous one
            ' until it is rebound near the end.
            _budgetDataSet = New DataSet

            ' Each branch joins fixed SQL pieces, the filter and one value into a single text
            ' query. When the filter is not empty, some branches add a connector after it and
            ' others put one before it.
            Select Case opcion
                Case Lookup.DelimiterTable.GetString(741580843)
                    If sWhere.Trim.Length > 0 Then
                        sWhere &= Lookup.Delimiters.GetString(741582177)
                    End If
                    sSql = Lexicon.GetString(741582176) & sWhere & Tables.GetString(741582111) & g_Codigo & LookupTables.GetString(741582177)
                    ' The adapter is kept in shared state, so later code sees the adapter of the
                    ' last listing loaded through these branches.
                    SharedState.gg_ad = New OleDbDataAdapter(sSql, SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, SymbolTable.GetString(741581651))

                Case TextTables.GetString(741581477)
                    If sWhere.Trim.Length > 0 Then
                        sWhere &= Lexicon.GetString(741582207)
                    End If
                    SharedState.gg_ad = New OleDbDataAdapter(LookupTables.GetString(741582207) & sWhere & LookupTables3.GetString(741582122) & g_Numero & Tables.GetString(741582106), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, SymbolTable.GetString(741581651))

                Case TextTables.GetString(741581244)
                    If sWhere.Trim.Length > 0 Then
                        sWhere = Lookup.DelimiterTable.GetString(741581496) & sWhere
                    End If

                    SharedState.gg_ad = New OleDbDataAdapter(TextTables.GetString(741581472) & sWhere & Lookup.LookupTables.GetText(741582146), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, SymbolTable.GetString(741581651))

                Case TextTables.GetString(741581502) 'FECHA
                    If sWhere.Trim.Length > 0 Then
                        sWhere &= Lexicon.GetString(741582207)
                    End If
                    SharedState.gg_ad = New OleDbDataAdapter(LookupTables.GetString(741582207) & sWhere & LookupTables3.GetString(741582119) & hoy_date & LookupTables2.GetString(741581447), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, Tables.GetString(741582110))

                Case LookupTables.GetString(741582200)
                    _budgetDataSet.Clear()
                    If sWhere.Trim.Length > 0 Then
                        sWhere = Tables.GetString(741582102) & sWhere
                    End If
                    SharedState.gg_ad = New OleDbDataAdapter(LookupTables3.GetString(741582114) & sWhere & LookupTables.GetString(741582201), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, Lookup.Delimiters.GetString(741582146))

                    ' The rows are filtered on the client here. The table is cloned to get its
                    ' schema without rows, the rows matching the combo text are imported, and the
                    ' clone replaces the original under a table name. For example, 10 loaded rows
                    ' with 3 matches leave a table of 3.
                    dtUsuario = New DataTable
                    dtUsuario = _budgetDataSet.Tables(0).Clone
                    drUsuario = _budgetDataSet.Tables(TextTables.GetString(741581447)).Select(LookupTables.GetString(741582198) & cboUsuarioFiltro2.Text & LookupTables3.GetString(741582115) & cboUsuarioFiltro2.Text & Lexicon.GetString(741582203))

                    For Each drPre In drUsuario
                        dtUsuario.ImportRow(drPre)
                    Next

                    _budgetDataSet.Tables.Remove(Lexicon.GetString(741581688))
                    dtUsuario.TableName = LookupTables.GetString(741581579)
                    _budgetDataSet.Tables.Add(dtUsuario)

                Case Lookup.LookupTables.GetText(741582175) 'FECHAS
                    ' The picker texts go through Convert.ToDateTime and then FechaGenerica. If
                    ' either result is Nothing, the method returns before querying, and the grid
                    ' still shows the table it was bound to before this call.
                    fecha_inicio = DL_General.FechaGenerica(Convert.ToDateTime(dtpDesde2.Text))
                    fecha_fin = DL_General.FechaGenerica(Convert.ToDateTime(dtpHasta2.Text))
                    If fecha_inicio Is Nothing Or fecha_fin Is Nothing Then Exit Sub

                    If sWhere.Trim.Length > 0 Then
                        sWhere &= SymbolTable.GetString(741581495)
                    End If
                    SharedState.gg_ad = New OleDbDataAdapter(LookupTables2.GetString(741581444) & sWhere & Lookup.DelimiterTable.GetString(741581489) & fecha_inicio & Tables.GetString(741582098) & fecha_fin & Lookup.DelimiterTable.GetString(741582158), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, Lookup.Delimiters.GetString(741582146))

                ' Same pattern as the user-filter branch: load, select the rows matching the type
                ' combo text, import them into a clone, and swap it in.
                Case LookupTables3.GetString(741582143) 'Tipos
                    _budgetDataSet.Clear()
                    If sWhere.Trim.Length > 0 Then
                        sWhere = Lookup.Delimiters.GetString(741582196) & sWhere
                    End If
                    SharedState.gg_ad = New OleDbDataAdapter(Lexicon.GetString(741582196) & sWhere & LookupTables3.GetString(741582141), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, LookupTables.GetString(741581579))

                    dtTipo = New DataTable
                    dtTipo = _budgetDataSet.Tables(0).Clone
                    drTipo = _budgetDataSet.Tables(LookupTables2.GetString(741581440)).Select(LookupTables2.GetString(741581441) & cboTipos2.Text & TextTables.GetString(741581805))

                    For Each drTipoX In drTipo
                        dtTipo.ImportRow(drTipoX)
                    Next

                    _budgetDataSet.Tables.Remove(Lookup.Delimiters.GetString(741582146))
                    dtTipo.TableName = Lexicon.GetString(741581688)
                    _budgetDataSet.Tables.Add(dtTipo)

                ' Same load, select and swap pattern, filtered by the status combo text.
                Case LookupTables2.GetString(741581455) 'Estados
                    _budgetDataSet.Clear()
                    If sWhere.Trim.Length > 0 Then
                        sWhere = Lookup.LookupTables.GetText(741582173) & sWhere
                    End If
                    SharedState.gg_ad = New OleDbDataAdapter(Lookup.DelimiterTable.GetString(741582154) & sWhere & LookupTables2.GetString(741581469), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, TextTables.GetString(741581447))

                    dtEstado = New DataTable
                    dtEstado = _budgetDataSet.Tables(0).Clone
                    drEstado = _budgetDataSet.Tables(Tables.GetString(741582110)).Select(Tables.GetString(741582127) & cboEstados2.Text & Lexicon.GetString(741582203))

                    For Each drEstadoX In drEstado
                        dtEstado.ImportRow(drEstadoX)
                    Next

                    _budgetDataSet.Tables.Remove(Lookup.LookupTables.GetText(741582174))
                    dtEstado.TableName = Lookup.DelimiterTable.GetString(741581678)
                    _budgetDataSet.Tables.Add(dtEstado)

                ' Lists the quotations linked to g_Numero_propuesta, using the same connector rule
                ' as the two-date branch.
                Case Tables.GetString(741582081) 'PPTOS ACEPTADOS DE LA PROPUESTA
                    If sWhere.Trim.Length > 0 Then
                        sWhere &= SymbolTable.GetString(741581495)
                    End If

                    SharedState.gg_ad = New OleDbDataAdapter(LookupTables2.GetString(741581444) & sWhere & Lookup.DelimiterTable.GetString(741582173) & g_Numero_propuesta & Lookup.LookupTables.GetText(741582161), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, LookupTables3.GetString(741581574))

                Case Tables.GetString(741582141)
                    _budgetDataSet.Clear()
                    If sWhere.Trim.Length > 0 Then
                        sWhere = SymbolTable.GetString(741581036) & sWhere
                    End If
                    SharedState.gg_ad = New OleDbDataAdapter(LookupTables2.GetString(741581484) & sWhere & TextTables.GetString(741581489), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(_budgetDataSet, Lookup.LookupTables.GetText(741582174))

                ' This branch uses the local adapter ad instead of SharedState.gg_ad, so the
                ' shared adapter keeps the one from the last listing that set it.
                Case Else 'Fabricante
                    ad = New OleDbDataAdapter
                    If sWhere.Trim.Length > 0 Then
                        sWhere &= LookupTables.GetString(741582082)
                    End If
                    ad = New OleDbDataAdapter(Tables.GetString(741582139) & sWhere & Lookup.Delimiters.GetString(741582089) & g_fabricante & LookupTables3.GetString(741582128), SharedState.gg_cnLanneRix)
                    ad.Fill(_budgetDataSet, Lookup.DelimiterTable.GetString(741581678))

            End Select

            ' The grid is rebound by table name after the branch, so any branch that ran to the
            ' end shows its result here.
            dgListadoPresupuestos2.DataSource = _budgetDataSet.Tables(Lookup.LookupTables.GetText(741582174))

            ' Each call attaches the handler to the new dataset's table, so edits in that table
            ' reach OnSelectionColumnChanged.
            AddHandler _budgetDataSet.Tables(SymbolTable.GetString(741581651)).ColumnChanged, AddressOf OnSelectionColumnChanged

            ' When the select expression matches no rows, the selection button is disabled and
            ' greyed to RGB 204,204,204. This method only disables it and never enables it again.
            If _budgetDataSet.Tables(LookupTables.GetString(741581579)).Select(LookupTables.GetString(741582184)).Length = 0 Then
                btnSeleccion2.Enabled = False
                btnSeleccion2.BackColor = Color.FromArgb(204, 204, 204)
            End If

            ' The checkbox caption is the translated text, a separator, the row count and a
            ' closing text. For example, 12 loaded rows put 12 in the label.
            chkPresupuestosConfirmados2.Text = DL_General.traducir(LookupTables3.GetString(741582287)) & Lexicon.GetString(741582081) & _budgetDataSet.Tables(LookupTables3.GetString(741581574)).Rows.Count & TextTables.GetString(741581237)

        Catch ex As Exception
            ' Any failure is logged with the failing method's name and the full exception text.
            ' Nothing is shown to the user.
            DL_General.escribirFicheroLog(LookupTables3.GetString(741581151) & ex.TargetSite.Name & SymbolTable.GetString(741581072) & ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Has two modes. With no editor held, it opens a new editor window for the selected quotation,
    ''' then refreshes this list. With an editor held, it loads the quotation into that editor and
    ''' closes this list.
    ''' </summary>
    Private Sub OpenSelectedBudget()
        Dim lngOption As Integer = 0

        Dim myRow As DataGridViewRow
        Dim lngID As Integer

        Try

            ' With no current row, the user gets a message and nothing opens.
            myRow = dgListadoPresupuestos2.CurrentRow
            If myRow Is Nothing Then
                DL_General.Msg(LookupTables.GetString(741582178) _
                    , Lookup.LookupTables.GetText(741582154), DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, LookupTables2.GetString(741581151), 0, True)
                Exit Sub
            End If

            ' A null ID cell ends the method without a message.
            If myRow.Cells(Tables.GetString(741581110)).Value Is DBNull.Value Then Exit Sub

            lngID = myRow.Cells(Lookup.LookupTables.GetText(741581159)).Value
            If _budgetGrid Is Nothing Then
                Try
                    'Comprobar si hay algun lannerix abierto 
                    If g_cerrar_lannerix Then
                        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
                            If Trim(frmOpen.Name) = Trim(Lookup.LookupTables.GetText(741582152)) Then
                                frmOpen.Close()

                            End If
                        Next
                    End If

                Catch ex As Exception

                End Try

                _budgetGrid = New Lannerix.Lannerix(lngID)
                _budgetGrid.pnlMenu.Hide()

                Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoPresupuestos))
                _budgetGrid.lblMenu.Image = My.Resources.MENU_1

                ' LoadBudget is called twice in this order: first the overload with text, then the
                ' one with flags. The fourth flag is True here but False in the existing-editor
                ' branch.
                _budgetGrid.LoadBudget(lngID, LookupTables2.GetString(741581151))
                _budgetGrid.LoadBudget(lngID, False, Nothing, True, True)
                ' Show does not block. The list refreshes right after the editor appears, not when
                ' it closes. Clearing _budgetGrid means the next open creates another window.
                _budgetGrid.Show()
                Me.cargarPresupuestos(SharedState.gg_mostrar_presupuestos_por)
                _budgetGrid = Nothing
            Else
                ' The shared ID is set before loading, so the existing editor and the static field
                ' refer to the same quotation when this list closes.
                Lannerix.Lannerix.g_id_presupuesto = lngID
                _budgetGrid.LoadBudget(lngID, LookupTables2.GetString(741581151))
                _budgetGrid.LoadBudget(lngID, False, Nothing, False, True)
                Me.Close()

            End If


        Catch ex As Exception
            DL_General.escribirFicheroLog(Lookup.LookupTables.GetText(741581130) & ex.TargetSite.Name & Tables.GetString(741581186) & ex.ToString)
        End Try
    End Sub 'open presupuesto

    ''' <summary>
    ''' Works like OpenSelectedBudget, but creates an empty quotation instead of loading one.
    ''' </summary>
    Private Sub NewBudget()
        Try

            If _budgetGrid Is Nothing Then
                _budgetGrid = New Lannerix.Lannerix
                _budgetGrid.pnlMenu.Hide()

                Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoPresupuestos))
                _budgetGrid.lblMenu.Image = My.Resources.MENU_1
                ' The date picker is set to today at midnight.
                _budgetGrid.DatePicker.Value = New Date(Today.Year, Today.Month, Today.Day)
                _budgetGrid.CreateNewBudget(New Object, New System.EventArgs)
                ' ShowDialog blocks until the editor closes, so the refresh on the next line
                ' includes the new quotation.
                _budgetGrid.ShowDialog()
                cargarPresupuestos(SharedState.gg_mostrar_presupuestos_por)
                _budgetGrid = Nothing
            Else
                _budgetGrid.CreateNewBudget(New Object, New System.EventArgs)
                Me.Close()
            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(LookupTables2.GetString(741581121) & ex.TargetSite.Name & TextTables.GetString(741581152) & ex.ToString)
        End Try
    End Sub 'New presupuesto

    Private Sub DeleteSelectedBudgets() 'Delete Presupuesto
        Dim CurrRow As DataGridViewRow
        Dim lngID As Integer
        Dim lngPosActual As Integer
        Dim lngTotalReg As Integer

        Dim selectedRow As DataGridViewRow
        Dim transaccion As OleDbTransaction = Nothing

        Try
            ' An empty grid returns before the confirmation prompt.
            If dgListadoPresupuestos2.Rows.Count = 0 Then Exit Sub

            If DL_General.Msg(SymbolTable.GetString(741581473) _
                  , Lookup.Delimiters.GetString(741582176), DL_General.botones.YesNo, DL_General.iconos.Eliminar, DL_General.tipoMsg.msgGeneral, LookupTables3.GetString(741581135), 0, True) = Mensaje.respuesta.si Then


                lngPosActual = dgListadoPresupuestos2.CurrentRow.Index
                lngTotalReg = CType(dgListadoPresupuestos2.DataSource, DataTable).Rows.Count

                'recorremos las filas seleccionadas
                For Each selectedRow In dgListadoPresupuestos2.SelectedRows
                    ' Every selected row is deleted by the ID in its cell, and only after the user
                    ' confirmed.
                    lngID = selectedRow.Cells(Tables.GetString(741581110)).Value

                    ' The connection is opened only if it is closed, and it stays open afterwards.
                    If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                    ' Each quotation gets its own transaction. Quotations committed earlier in the
                    ' loop stay deleted if a later one fails. The rollback in the catch covers
                    ' only the one in progress.
                    transaccion = SharedState.gg_cnLanneRix.BeginTransaction

                    ' Seven delete commands run in this order, each tied to the transaction, with
                    ' the ID joined into the command text. All seven must succeed before the
                    ' commit.
                    SharedState.CurrentCommand = New OleDbCommand(Lookup.DelimiterTable.GetString(741581503) & lngID, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = transaccion
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    SharedState.CurrentCommand = New OleDbCommand(LookupTables.GetString(741582176) & lngID & SymbolTable.GetString(741581263), SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = transaccion
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    SharedState.CurrentCommand = New OleDbCommand(Lexicon.GetString(741582177) & lngID, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = transaccion
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    SharedState.CurrentCommand = New OleDbCommand(SymbolTable.GetString(741581475) & lngID, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = transaccion
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    SharedState.CurrentCommand = New OleDbCommand(LookupTables3.GetString(741582127) & lngID, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = transaccion
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    SharedState.CurrentCommand = New OleDbCommand(Lookup.DelimiterTable.GetString(741581136) & lngID, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = transaccion
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    SharedState.CurrentCommand = New OleDbCommand(LookupTables.GetString(741582206) & lngID, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = transaccion
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    'guardamos los cambios
                    transaccion.Commit()
                    ' Clearing the variable after the commit stops the catch from rolling back a
                    ' transaction that is already committed.
                    transaccion = Nothing

                    ' The grid row is removed only after its deletes have been committed.
                    dgListadoPresupuestos2.Rows.Remove(selectedRow)
                Next selectedRow


                ' If rows remain and an editor is held, the editor reloads the quotation of the
                ' grid's current row. If no rows remain, -1 is loaded and stored as the shared ID.
                If dgListadoPresupuestos2.Rows.Count > 0 Then
                    If Not _budgetGrid Is Nothing Then
                        CurrRow = dgListadoPresupuestos2.CurrentRow
                        lngID = CurrRow.Cells(Lexicon.GetString(741581087)).Value
                        Lannerix.Lannerix.g_id_presupuesto = lngID
                        _budgetGrid.LoadBudget(lngID, Tables.GetString(741581146))
                        _budgetGrid.LoadBudget(lngID, False, Nothing, True, True)

                    End If
                Else
                    If Not _budgetGrid Is Nothing Then
                        _budgetGrid.LoadBudget(-1, Lookup.LookupTables.GetText(741581125))
                        _budgetGrid.LoadBudget(-1, False, Nothing, False, True)
                    End If
                    Lannerix.Lannerix.g_id_presupuesto = -1
                End If

            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(Lookup.DelimiterTable.GetString(741581150) & ex.TargetSite.Name & LookupTables3.GetString(741581278) & ex.ToString)
            ' The error is logged first. Only then is any open transaction for the current
            ' quotation rolled back.
            If transaccion IsNot Nothing Then transaccion.Rollback()
        End Try
    End Sub

#End Region

End Class
End Namespace
