' Sets up the quote list form and runs a batch job over quotes picked from the loaded list. On
' load it reads the user's restrictions into shared flags and uses them to enable buttons and grid
' deletion. It also sets the number of decimals for amounts from a stored preference, fills the
' user filter combo from the database, and loads the quotes, grid style and a registry value.
' Escape closes the form, and Delete routes to quote deletion. The batch is started on a worker
' thread that hands itself to the form's thread. It sizes a progress bar from per-quote counts,
' writes recalculated values for each quote and then clears the grid's check box column.
Imports DataLayer.DL_General
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports App.Text

Namespace nspaceLannerix
    Partial Public Class frmListadoPresupuestos
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Returning True marks the key as handled so the focused control never sees it. Every
        ''' other key, and Delete when it is not consumed, returns False.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

            Select Case keyData
                Case Keys.Escape
                    ' Escape closes the form even while a cell or text box is being edited.
                    Me.Close()
                    Return True
                Case Keys.Delete
                    ' With the delete restriction set, or in a text box or a cell being edited,
                    ' Delete is not consumed here and False is returned, so the key goes on to the
                    ' focused control. FormLoad also turns off row deletion in the grid when the
                    ' restriction is set.
                    If Not SharedState.gg_restriccion_borrar_presupuestos AndAlso Not TypeOf ActiveControl Is TextBox AndAlso Not dgListadoPresupuestos2.IsCurrentCellInEditMode Then
                        DeleteSelectedBudgets()
                        Return True
                    End If
            End Select

            Return False
        End Function

        ''' <summary>
        ''' The steps run in a fixed order: restrictions first, because the flags read just below
        ''' depend on them. Any exception jumps to the log call and skips every later step, so the
        ''' quote list, grid style or version text may stay unloaded.
        ''' </summary>
        Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Try
                traducir(Me)

                'Restricciones del usuario. Se ejecuta antes que la consulta del combo fábricas.
                cargarRestricciones()

                ' When deletion is not restricted, only the button is set here; the grid's
                ' AllowUserToDeleteRows is left as it already was.
                If SharedState.gg_restriccion_borrar_presupuestos Then
                    btnBorrarPresupuestos.Enabled = False
                    dgListadoPresupuestos2.AllowUserToDeleteRows = False
                Else
                    btnBorrarPresupuestos.Enabled = True
                End If

                If SharedState.gg_mostrar_boton_xml Then
                    btnXML.Visible = True
                Else
                    btnXML.Visible = False
                End If

                Me.tlTips.SetToolTip(Me.btnPresupuestar, traducir(Lookup.Delimiters.GetString(741582188)))
                Me.tlTips.SetToolTip(Me.btnBorrarPresupuestos, traducir(Lookup.Delimiters.GetString(741582189)))
                Me.tlTips.SetToolTip(Me.btnPedidoFabrica, traducir(Lookup.Delimiters.GetString(741582186)))
                Me.tlTips.SetToolTip(Me.btnNuevoPre2, traducir(Lookup.Delimiters.GetString(741582187)))

                Me.txtTextoBusqueda.Focus()

                Dim estado_sobrescribir_csv As Object
                ' The stored preference decides whether amounts are shown as whole numbers. A
                ' missing row is recreated with a default, and whole numbers with zero decimals
                ' are assumed.
                estado_sobrescribir_csv = getRegistroTablaPreferencias(Lookup.Delimiters.GetString(741582184))

                If estado_sobrescribir_csv Is Nothing Then
                    borrarRegistroTablaPreferencias(Lookup.LookupTables.GetString(741581124))
                    insertarRegistroTablaPreferencias(Lookup.LookupTables.GetString(741581124), LookupTables.GetString(741582189))
                    SharedState.gg_soloEnteros = True 'Asignamos el valor a la variable global
                    SharedState.gg_decimales_importes = 0
                Else
                    ' The stored object is assigned to a Boolean flag by late-bound conversion.
                    ' True gives 0 decimals and False gives 2, so a stored False shows 12.5 as
                    ' 12.50.
                    SharedState.gg_soloEnteros = estado_sobrescribir_csv
                    If SharedState.gg_soloEnteros Then
                        SharedState.gg_decimales_importes = 0
                    Else
                        SharedState.gg_decimales_importes = 2
                    End If
                End If

                ' The handler is detached while the box is ticked in code, so HandleReloadBudgets
                ' does not run before the combo and list are loaded. The single load happens
                ' through cargarPresupuestos below.
                RemoveHandler chkPresupuestosConfirmados2.CheckedChanged, AddressOf HandleReloadBudgets
                chkPresupuestosConfirmados2.Checked = True
                AddHandler chkPresupuestosConfirmados2.CheckedChanged, AddressOf HandleReloadBudgets

                g_id_usuario = SharedState.gg_id_usuario

                'Se cargan los datos del combo fabricantes.
                LoadManufacturerCombo()

                ' An empty or blank manufacturer falls back to a fixed argument. If g_fabricante
                ' is Nothing, Trim throws and the catch logs it, skipping the rest of the load.
                If g_fabricante.Trim.Length = 0 Then
                    cargarPresupuestos(SymbolTable.GetString(741581608))
                Else
                    cargarPresupuestos(g_fabricante)
                End If

                ' Same detach and reattach pattern as above, so ticking the box in code does not
                ' call UpdateFilterControls.
                RemoveHandler chkMostrarPresupuestados.CheckedChanged, AddressOf UpdateFilterControls
                chkMostrarPresupuestados.Checked = True
                AddHandler chkMostrarPresupuestados.CheckedChanged, AddressOf UpdateFilterControls

                definirEstiloGrid()

                LoadRegistryText()
            Catch ex As Exception
                escribirFicheroLog(Lookup.LookupTables.GetString(741581130) & ex.TargetSite.Name & SymbolTable.GetString(741581072) & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Builds a two-column table whose first row is a fixed entry with translated display text,
        ''' then appends the query results. The table is bound to the user combo, with one column
        ''' used as value and one as display text.
        ''' </summary>
        Friend Sub LoadManufacturerCombo()
            Dim ds As New DataSet
            Dim newRow As DataRow, table As DataTable, row As DataRow
            Try

                ' The label is only ever made visible here; for non-admin users it keeps its
                ' designer state.
                If SharedState.gg_id_tipo_usuario = SharedState.gg_id_tipo_usuario_administrador Then
                    lblFiltrado.Visible = True
                End If

                table = New DataTable(Lookup.Delimiters.GetString(741582185))
                table.Columns.Add(New DataColumn(LookupTables2.GetString(741581085)))
                table.Columns.Add(New DataColumn(LookupTables3.GetString(741581583)))
                ds.Tables.Add(table)

                newRow = ds.Tables(Lookup.DelimiterTable.GetString(741581481)).NewRow()
                newRow(LookupTables3.GetString(741581085)) = TextTables.GetString(741581166)
                newRow(LookupTables.GetString(741580935)) = Lookup.LookupTables.GetString(741581597) & traducir(LookupTables.GetString(741582186)) & LookupTables3.GetString(741581620)
                ds.Tables(Lookup.LookupTables.GetString(741581488)).Rows.Add(newRow)

                ' The adapter opens the shared connection for Fill if it is closed and closes it
                ' again afterwards.
                Dim ad As New OleDbDataAdapter(Lookup.Delimiters.GetString(741582183), SharedState.gg_cnLanneRix)

                ad.Fill(ds, LookupTables3.GetString(741582105))

                ' Copies one column into the other as text for every row, so the bound value and
                ' display columns hold string data.
                For Each row In ds.Tables(SymbolTable.GetString(741581478)).Rows
                    row(SymbolTable.GetString(741580941)) = row(Lexicon.GetString(741580934)).ToString
                Next

                ' Detached so that setting DataSource, members and Text below does not fire
                ' OnUserFilterChanged.
                RemoveHandler cboUsuarios2.SelectedIndexChanged, AddressOf OnUserFilterChanged

                If ds.Tables(SymbolTable.GetString(741581478)).Rows.Count > 0 Then
                    cboUsuarios2.DataSource = ds.Tables(TextTables.GetString(741581485)).DefaultView
                    cboUsuarios2.ValueMember = ds.Tables(SymbolTable.GetString(741581478)).Columns(Lookup.Delimiters.GetString(741581072)).ToString
                    cboUsuarios2.DisplayMember = ds.Tables(Lexicon.GetString(741582187)).Columns(LookupTables2.GetString(741581112)).ToString
                    ' Shows the second column of the first row, which sets the combo's initial
                    ' text.
                    cboUsuarios2.Text = ds.Tables(Lookup.LookupTables.GetString(741581488)).Rows(0)(1)
                End If

                AddHandler cboUsuarios2.SelectedIndexChanged, AddressOf OnUserFilterChanged

            Catch ex As Exception
                escribirFicheroLog(Lookup.Delimiters.GetString(741581151) & ex.TargetSite.Name & LookupTables2.GetString(741581155) & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Carga los permisos del usuario para administrar las funcionalidades disponibles en el menú.
        ''' </summary>
        Public Shared Sub cargarRestricciones()
            ' All four flags are reset to False first, so flags from an earlier user do not carry
            ' over. With no restriction array, every flag stays False and nothing is restricted.
            Try

                'Tolera nuevas restricciones sin colapsar el programa a usuarios que aún no las tienen.
                SharedState.gg_restriccion_modificar_importes = False
                SharedState.gg_restriccion_borrar_presupuestos = False
                SharedState.gg_restriccion_borrar_entregas_cuenta = False
                SharedState.gg_restriccion_borrar_pedidos_fabrica = False

                If IsNothing(SharedState.gg_array_id_restricciones_usuario) Then
                    Exit Sub
                End If

                ' Each flag becomes True only when its id appears in the user's array. The four
                ' checks are independent, so any combination can result.
                If SharedState.gg_array_id_restricciones_usuario.Contains(SharedState.gg_id_restriccion_modificar_importes) Then
                    SharedState.gg_restriccion_modificar_importes = True
                End If

                If SharedState.gg_array_id_restricciones_usuario.Contains(SharedState.gg_id_restriccion_borrar_presupuestos) Then
                    SharedState.gg_restriccion_borrar_presupuestos = True
                End If

                If SharedState.gg_array_id_restricciones_usuario.Contains(SharedState.gg_id_restriccion_borrar_entregas_cuenta) Then
                    SharedState.gg_restriccion_borrar_entregas_cuenta = True
                End If

                If SharedState.gg_array_id_restricciones_usuario.Contains(SharedState.gg_id_restriccion_borrar_pedidos_fabrica) Then
                    SharedState.gg_restriccion_borrar_pedidos_fabrica = True
                End If

            Catch ex As Exception
                escribirFicheroLog(TextTables.GetString(741581135) & ex.TargetSite.Name & Lookup.LookupTables.GetString(741581133) & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Opens a subkey under HKEY_LOCAL_MACHINE read-only and shows one of its values in
        ''' txtRuta2. A missing value casts to Nothing and leaves the box empty. It runs inside
        ''' FormLoad's Try, so failures here are logged there.
        ''' </summary>
        Private Sub LoadRegistryText()
            Dim Key As RegistryKey
            Key = Registry.LocalMachine.OpenSubKey(LookupTables2.GetString(741581561), False)

            Dim VersionLannerix As String = CType(Key.GetValue(Lookup.Delimiters.GetString(741582182)), String)
            Key.Close()

            txtRuta2.Text = VersionLannerix

        End Sub

        ''' <summary>
        ''' OnRefreshRequested and OnReloadRequested both just open the selected quote.
        ''' </summary>
        Private Sub OnRefreshRequested(ByVal sender As System.Object, ByVal e As System.EventArgs)
            OpenSelectedBudget()
        End Sub

        Private Sub OnReloadRequested(ByVal sender As System.Object, ByVal e As System.EventArgs)
            OpenSelectedBudget()
        End Sub

        Private Sub OnStartClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                ' The batch is started on its own thread, which hands the work to the form's
                ' thread. Exceptions from starting the thread are swallowed.
                Dim hilo As New Threading.Thread(AddressOf RunBackgroundUpdate)
                ' A new thread is a foreground thread unless IsBackground is set, so it keeps the
                ' process alive until it finishes.
                hilo.Start()
            Catch ex As Exception
            End Try
        End Sub

        Private Sub RunBackgroundUpdate()
            ' On the worker thread, Invoke reruns this whole method on the form's thread and
            ' blocks until it ends; the worker then returns at once. All database and control work
            ' therefore happens on the form's thread, which is busy for the whole batch.
            If Me.InvokeRequired Then
                Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf RunBackgroundUpdate))
                Return
            End If
            Dim id_presupuesto As Integer
            Dim dsDetalle As DataSet
            Dim totalProgreso As Integer = 0
            Dim est As Object
            Dim counterX As Integer

            Try
                ' The form stays disabled while the batch runs. If an exception occurs, control
                ' jumps to the log call and the Finally block restores the form.
                pbImportarBBD.Visible = True
                lblTitComentario.Visible = True
                Me.Enabled = False

                Dim borrar() As DataRow
                ' Rows are chosen with a DataTable.Select filter on the loaded quote table. An
                ' empty result skips both loops, leaves the progress maximum at 0 and still shows
                ' the final message.
                borrar = Me._budgetDataSet.Tables(LookupTables.GetString(741581579)).Select(LookupTables.GetString(741582184))

                Dim cm As OleDbCommand
                cm = SharedState.gg_cnLanneRix.CreateCommand

                Dim row1 As DataRow

                For Each row1 In borrar
                    id_presupuesto = row1(Tables.GetString(741581110))

                    cm = SharedState.gg_cnLanneRix.CreateCommand
                    cm.CommandText = Tables.GetString(741582086) & id_presupuesto

                    ' The scalar results are summed by late binding. For example, counts of 4, 0
                    ' and 6 give a progress maximum of 10. A DBNull result throws and ends the
                    ' batch through the catch.
                    totalProgreso += cm.ExecuteScalar
                Next

                pbImportarBBD.Minimum = 0
                pbImportarBBD.Maximum = totalProgreso

                Dim row As DataRow

                ' Second pass does the work for each quote. The detail lines are filled into dsDetalle
                ' and copied before any change is written.
                For Each row In borrar
                    id_presupuesto = row(Lookup.Delimiters.GetString(741581072))

                    dsDetalle = New DataSet
                    ' The shared adapter is replaced for each query, so it ends up holding the
                    ' last query made here.
                    SharedState.gg_ad = New OleDbDataAdapter(Lexicon.GetString(741581238) & id_presupuesto & TextTables.GetString(741581484), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(dsDetalle, LookupTables.GetString(741581092))

                    'Antes de borrar las líneas de detalle, almacenamos una copia de las mismas.
                    copiaLineasDetalle(row, dsDetalle)

                    SharedState.gg_ad = New OleDbDataAdapter(LookupTables.GetString(741582185) & id_presupuesto & SymbolTable.GetString(741581563), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(dsDetalle, Tables.GetString(741580893))

                    ' Reads the first row of each filled table. If a query returned no rows,
                    ' Rows(0) throws and the batch stops, but updates already executed for earlier
                    ' quotes stay written.
                    est = dsDetalle.Tables(TextTables.GetString(741580878)).Rows(0)(LookupTables.GetString(741581216))
                    Dim total_cuentas As Object = dsDetalle.Tables(LookupTables2.GetString(741580877)).Rows(0)(LookupTables3.GetString(741582103))

                    ' Null sums are turned into 0 so the concatenated command text gets a number
                    ' instead of an empty gap.
                    If est Is DBNull.Value Then
                        est = 0
                    End If

                    If total_cuentas Is DBNull.Value Then
                        total_cuentas = 0
                    End If

                    SharedState.CurrentCommand = New OleDbCommand(Lookup.LookupTables.GetString(741581489) & est & Lookup.DelimiterTable.GetString(741581479) & total_cuentas & LookupTables3.GetString(741582100) & id_presupuesto, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.ExecuteNonQuery()
                Next

                ' The current-cell handler is detached while column 1 is reset and reattached
                ' afterwards.
                RemoveHandler dgListadoPresupuestos2.CurrentCellChanged, AddressOf OnGridCurrentRowChanged

                For counterX = 0 To dgListadoPresupuestos2.Rows.Count - 1
                    Dim celda As Object = dgListadoPresupuestos2.Item(1, counterX)

                    ' Column 1 is treated as a check box. DBNull and True both become False, so
                    ' every listed row ends unticked.
                    If CType(celda, DataGridViewCheckBoxCell).Value Is DBNull.Value Then
                        dgListadoPresupuestos2.Item(1, counterX).Value = False
                    ElseIf CType(celda, DataGridViewCheckBoxCell).Value = True Then
                        dgListadoPresupuestos2.Item(1, counterX).Value = False
                    End If
                Next

                AddHandler dgListadoPresupuestos2.CurrentCellChanged, AddressOf OnGridCurrentRowChanged

                pbImportarBBD.Visible = False
                lblTitComentario.Visible = False
                Me.Enabled = True

                ' The message appears only after a full run, once the form has been enabled again.
                Msg(Tables.GetString(741582082), Lookup.DelimiterTable.GetString(741581476), botones.OKOnly, iconos.Pregunta, tipoMsg.msgGeneral, Lookup.LookupTables.GetString(741581125), 0, True)

            Catch ex As Exception
                escribirFicheroLog(Lexicon.GetString(741581143) & ex.TargetSite.Name & Lookup.LookupTables.GetString(741581287) & ex.ToString)
            Finally
                ' The Finally block runs after success as well, repeating the restore above, so
                ' the form is enabled again even when the batch failed partway.
                pbImportarBBD.Visible = False
                lblTitComentario.Visible = False
                Me.Enabled = True
            End Try
        End Sub

    End Class
End Namespace
