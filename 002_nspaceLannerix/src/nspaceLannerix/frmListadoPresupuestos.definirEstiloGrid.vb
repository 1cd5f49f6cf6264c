Imports System.Data.OleDb
Imports System.IO

Namespace nspaceLannerix
Partial Public Class frmListadoPresupuestos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Configures the budget grid after it is bound. It sets headers, read-only flags, widths and
    ''' hidden columns, and disables the row actions. When g_id_presupuesto is above zero, it then
    ''' preselects that budget. Every column is looked up by a name from a resource string, so a
    ''' name with no matching column raises an exception. The Catch logs that exception and skips
    ''' the rest of the styling, including the preselection, without showing anything to the user.
    ''' </summary>
    Sub definirEstiloGrid()

        Try
            ' Each header comes from DL_General.traducir applied to its own resource entry. The
            ' entry that names the column and the entry holding the text to translate are separate
            ' lookups, so changing one does not change the other.
            dgListadoPresupuestos2.Columns(AppStrings.SqlTexts.GetString(741581500)).HeaderText = DataLayer.DL_General.traducir(AppStrings.SqlTexts.GetString(741581501))
            dgListadoPresupuestos2.Columns(AppStrings.ConfigTexts.GetString(741581774)).HeaderText = DataLayer.DL_General.traducir(AppStrings.ConfigTexts.GetString(741581813))
            dgListadoPresupuestos2.Columns(AppStrings.MiscTexts.GetString(741582153)).HeaderText = DataLayer.DL_General.traducir(AppStrings.MiscTexts.GetString(741582150))
            dgListadoPresupuestos2.Columns(AppGlobals.QueryTexts.GetString(741582124)).HeaderText = DataLayer.DL_General.traducir(AppGlobals.QueryTexts.GetString(741582125))
            dgListadoPresupuestos2.Columns(AppGlobals.TitleTexts.GetString(741581182)).HeaderText = DataLayer.DL_General.traducir(AppGlobals.TitleTexts.GetString(741581269))
            dgListadoPresupuestos2.Columns(AppGlobals.ErrorTexts.GetString(741582108)).HeaderText = DataLayer.DL_General.traducir(AppGlobals.ErrorTexts.GetString(741581739))
            dgListadoPresupuestos2.Columns(AppGlobals.MessageTexts.GetString(741581502)).HeaderText = DataLayer.DL_General.traducir(AppGlobals.MessageTexts.GetString(741581503))
            dgListadoPresupuestos2.Columns(AppGlobals.PromptTexts.GetString(741582204)).HeaderText = DataLayer.DL_General.traducir(AppGlobals.PromptTexts.GetString(741582205))
            dgListadoPresupuestos2.Columns(AppGlobals.CaptionTexts.GetString(741581474)).HeaderText = DataLayer.DL_General.traducir(AppGlobals.CaptionTexts.GetString(741581475))


            ' Marking columns read-only blocks in-place edits of those cells. Columns not listed
            ' here keep the grid's default editability.
            dgListadoPresupuestos2.Columns(AppGlobals.LabelTexts.GetString(741581783)).ReadOnly = True
            dgListadoPresupuestos2.Columns(AppStrings.MiscTexts.GetString(741582153)).ReadOnly = True
            dgListadoPresupuestos2.Columns(AppGlobals.ErrorTexts.GetString(741582104)).ReadOnly = True
            dgListadoPresupuestos2.Columns(AppGlobals.CaptionTexts.GetString(741581183)).ReadOnly = True
            dgListadoPresupuestos2.Columns(AppStrings.ConfigTexts.GetString(741582207)).ReadOnly = True
            dgListadoPresupuestos2.Columns(AppGlobals.TitleTexts.GetString(741581628)).ReadOnly = True
            dgListadoPresupuestos2.Columns(AppGlobals.PromptTexts.GetString(741582204)).ReadOnly = True
            dgListadoPresupuestos2.Columns(AppStrings.SqlTexts.GetString(741581495)).ReadOnly = True
            ' Widths are in pixels and are applied after the headers. The widths set here win over
            ' any width produced while the grid was being bound.
            dgListadoPresupuestos2.Columns(AppGlobals.QueryTexts.GetString(741582118)).Width = 70
            dgListadoPresupuestos2.Columns(AppGlobals.ErrorTexts.GetString(741581182)).Width = 170
            dgListadoPresupuestos2.Columns(AppGlobals.TitleTexts.GetString(741581449)).Width = 65
            dgListadoPresupuestos2.Columns(AppGlobals.MessageTexts.GetString(741581501)).Width = 100
            dgListadoPresupuestos2.Columns(AppGlobals.CaptionTexts.GetString(741581183)).Width = 190
            dgListadoPresupuestos2.Columns(AppGlobals.PromptTexts.GetString(741581788)).Width = 160
            dgListadoPresupuestos2.Columns(AppGlobals.MessageTexts.GetString(741581502)).Width = 100
            dgListadoPresupuestos2.Columns(AppGlobals.CaptionTexts.GetString(741581062)).Width = 80
            dgListadoPresupuestos2.Columns(AppStrings.SqlTexts.GetString(741581084)).Width = 0
            dgListadoPresupuestos2.Columns(AppGlobals.QueryTexts.GetString(741582117)).Width = 120

            ' Hidden columns stay in the grid's Columns collection and in the bound table.
            ' DeleteSelectedBudgets can still read a cell by column name, whether the column is
            ' visible or not.
            dgListadoPresupuestos2.Columns(AppGlobals.ErrorTexts.GetString(741581110)).Visible = False
            dgListadoPresupuestos2.Columns(AppGlobals.CaptionTexts.GetString(741581501)).Visible = False
            dgListadoPresupuestos2.Columns(AppStrings.ConfigTexts.GetString(741582203)).Visible = False
            dgListadoPresupuestos2.Columns(AppGlobals.TitleTexts.GetString(741581069)).Visible = False

            ' MappingType.Hidden keeps these DataSet columns out of the XML written by the
            ' DataSet's WriteXml, while their values remain in each DataRow.
            _budgetDataSet.Tables(AppGlobals.PromptTexts.GetString(741581579)).Columns(AppStrings.MiscTexts.GetString(741581521)).ColumnMapping = MappingType.Hidden
            _budgetDataSet.Tables(AppGlobals.ErrorTexts.GetString(741582110)).Columns(AppStrings.SqlTexts.GetString(741581088)).ColumnMapping = MappingType.Hidden

            ' Until the user picks a row, the four action buttons are disabled. Nothing in this
            ' method enables them again.
            txtBuscar.Focus()
            cmdBorrar.Enabled = False
            cmdAbrir.Enabled = False
            cmdEnviarEmail.Enabled = False
            cmdAbrirCarpeta.Enabled = False

            'selecciono el presupuesto anterior (si se pasan parametros...)
            If Lannerix.Lannerix.g_id_presupuesto > 0 AndAlso _budgetDataSet.Tables(AppStrings.MiscTexts.GetString(741582174)).Rows.Count > 0 Then
                ' The grid selects row 0 by default, so that selection is cleared first. Otherwise
                ' two rows could end up highlighted once the matching row is selected.
                dgListadoPresupuestos2.Rows(0).Selected = False
                ' A single row is selected without comparing ids. With one row, that row is taken
                ' to be the budget that was passed in.
                If _budgetDataSet.Tables(AppStrings.MiscTexts.GetString(741582174)).Rows.Count = 1 Then
                    dgListadoPresupuestos2.Rows(0).Selected = True
                Else
                    Dim tblPresupuestos As DataTable
                    ' The DataSource is converted to a DataTable. If it holds anything else, the
                    ' conversion throws and the Catch below logs it.
                    tblPresupuestos = dgListadoPresupuestos2.DataSource
                    ' The same index i addresses both the table row and the grid row. The match is
                    ' correct only while grid rows follow the DataTable's order.
                    For i = 0 To tblPresupuestos.Rows.Count - 1
                        ' The integer global is compared late-bound with the row's id value. Exit
                        ' For stops at the first match, so at most one row is selected.
                        If Lannerix.Lannerix.g_id_presupuesto = tblPresupuestos.Rows(i).Item(AppGlobals.MessageTexts.GetString(741581146)) Then
                            dgListadoPresupuestos2.Rows(i).Selected = True
                            Exit For
                        End If
                    Next
                End If
            End If


        Catch Ex As Exception
            ' The log entry is a prefix, the name of the method where the exception was thrown, a
            ' separator and the full exception text including the stack trace.
            DataLayer.DL_General.escribirFicheroLog(AppGlobals.ErrorTexts.GetString(741581138) + Ex.TargetSite.Name + AppGlobals.LabelTexts.GetString(741581163) + Ex.ToString)

        End Try


    End Sub

    ''' <summary>
    ''' Reloads the list with the filter stored in _budgetFilter, so the reload shows the same
    ''' subset the user last searched for.
    ''' </summary>
    Private Sub HandleReloadBudgets(ByVal sender As Object, ByVal e As System.EventArgs)
        cargarPresupuestos(_budgetFilter)
    End Sub

    ''' <summary>
    ''' The name says delete, but the code writes files. After a Yes confirmation, it calls
    ''' WriteBudgetReport once for each selected grid row, hides the panel, and offers to open the
    ''' output folder held in txtRuta2. An empty grid returns at once without asking anything.
    ''' </summary>
    Private Sub DeleteSelectedBudgets(ByVal sender As Object, ByVal e As System.EventArgs)

        If dgListadoPresupuestos2.Rows.Count = 0 Then Exit Sub

        Dim oneAlbaran As String
        Dim fila As DataGridViewRow
        ' Only the reply Mensaje.respuesta.si continues. Any other reply leaves the files and the
        ' panel untouched.
        If DataLayer.DL_General.Msg(AppGlobals.LabelTexts.GetString(741582206), AppGlobals.TitleTexts.GetString(741581453), DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, AppGlobals.MessageTexts.GetString(741581149), 0, True) = Mensaje.respuesta.si Then

            For Each fila In dgListadoPresupuestos2.SelectedRows
                ' This cell's value becomes the budget id. VB's implicit conversion turns it into
                ' a String before it is passed to WriteBudgetReport.
                oneAlbaran = fila.Cells(AppStrings.ConfigTexts.GetString(741581774)).Value
                WriteBudgetReport(oneAlbaran)
            Next
            ' The panel is hidden only after every selected row has been processed. A row that
            ' WriteBudgetReport skips, because its load failed or the user refused an overwrite,
            ' does not stop the loop.
            panelGenerarXML.Visible = False
            If DataLayer.DL_General.Msg(AppStrings.ConfigTexts.GetString(741582206) + txtRuta2.Text.Trim + AppStrings.SqlTexts.GetString(741581498), AppStrings.SqlTexts.GetString(741581499), DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, AppStrings.MiscTexts.GetString(741581125), 0, True) = Mensaje.respuesta.si Then
                ' Process.Start with a folder path opens that folder through the Windows shell.
                Process.Start(txtRuta2.Text.Trim)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the output folder with FBD1. On OK, and only if the folder exists, the
    ''' path goes into txtRuta2 and is also stored under a writable LocalMachine registry subkey. If
    ''' OpenSubKey returns Nothing because the subkey is absent, only the text box is updated.
    ''' </summary>
    Private Sub BrowseForFolder(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Result As System.Windows.Forms.DialogResult = FBD1.ShowDialog() ' Show the dialog.
        If Result = DialogResult.OK Then ' Test result.

            Dim folderR As String
            folderR = FBD1.SelectedPath

            If Not Directory.Exists(folderR) Then
                Exit Sub
            Else

                txtRuta2.Text = folderR
                Dim registryKey As Microsoft.Win32.RegistryKey = Nothing
                ' Registry failures, such as a security exception when the process may not write
                ' under LocalMachine, are only logged. The chosen path stays in txtRuta2 either
                ' way.
                Try
                    registryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(AppGlobals.ErrorTexts.GetString(741582109), True)
                    If registryKey IsNot Nothing Then
                        registryKey.SetValue(AppStrings.MiscTexts.GetString(741582151), folderR)
                    End If
                Catch ex As Exception
                    DataLayer.DL_General.escribirFicheroLog(ex.ToString)
                Finally
                    ' Finally closes the key on both the success and the failure path. It checks
                    ' for Nothing first, because OpenSubKey may have returned nothing or thrown
                    ' before assignment.
                    If registryKey IsNot Nothing Then registryKey.Close()
                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Shows the generation panel and never hides it. When the panel is already visible, it returns
    ''' without re-checking the path.
    ''' </summary>
    Private Sub UpdateControlStates(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.panelGenerarXML.Visible Then
            Exit Sub
        End If

        ' The folder in txtRuta2 is checked again, after trimming, each time the panel opens. A
        ' folder deleted since it was chosen therefore leaves btnGenerarXML disabled.
        If Directory.Exists(Me.txtRuta2.Text.Trim) Then
            btnGenerarXML.Enabled = True
        Else
            btnGenerarXML.Enabled = False
        End If

        panelGenerarXML.Visible = True

    End Sub

    ''' <summary>
    ''' Hides the panel. UpdateControlStates must run again to show the panel and refresh the button
    ''' state.
    ''' </summary>
    Private Sub HidePanel(ByVal sender As Object, ByVal e As System.EventArgs)
        panelGenerarXML.Visible = False

    End Sub

    ''' <summary>
    ''' Builds the report text for one budget in _reportBox and saves it to a file in the folder
    ''' held in txtRuta2. The file name is built from resource strings around the client id. The
    ''' text is built in this order: a header, then LoadBudgetDetails, BuildBudgetReport and
    ''' BuildReport each appending their part, then a trailer. Only after that is the file written.
    ''' </summary>
    Private Sub WriteBudgetReport(ByVal idpresupuesto As String)

        Dim ficheroCreado As IO.StreamWriter
        Dim idCliente As String

        ' Clearing the box first keeps text from the previous budget out of this report, because
        ' every later step appends.
        Me._reportBox.Text = Nothing

        _reportBox.Text = AppGlobals.PromptTexts.GetString(741582202)


        Try
            ' LoadBudgetDetails has already logged its exception before rethrowing. Here the
            ' failure only stops this budget's report, and no file is created.
            LoadBudgetDetails(idpresupuesto)
        Catch ex As Exception
            Exit Sub
        End Try

        ' BuildBudgetReport must run after the details are loaded. Its return value is the client
        ' id used in every file path below.
        idCliente = BuildBudgetReport(idpresupuesto)
        BuildReport(idpresupuesto, idCliente)

        _reportBox.Text = _reportBox.Text + AppGlobals.PromptTexts.GetString(741582203)

        ' If a report already exists for this client, the user must approve the overwrite. Yes
        ' deletes the old file. No leaves the old file in place and writes nothing.
        If (IO.File.Exists(txtRuta2.Text + AppStrings.ConfigTexts.GetString(741581020) + idCliente + AppGlobals.ErrorTexts.GetString(741582107))) Then
            If DataLayer.DL_General.Msg(AppGlobals.LabelTexts.GetString(741582205) + txtRuta2.Text + AppGlobals.PromptTexts.GetString(741581111) + idCliente + AppGlobals.ErrorTexts.GetString(741582105), AppGlobals.QueryTexts.GetString(741582120), DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, AppGlobals.ErrorTexts.GetString(741581146), 0, True) = Mensaje.respuesta.si Then
                IO.File.Delete(txtRuta2.Text + AppGlobals.LabelTexts.GetString(741581001) + idCliente + AppGlobals.QueryTexts.GetString(741582121))
            Else
                Exit Sub
            End If
        End If

        ' CreateText creates the file, or truncates it if it exists, and it is closed at once. The
        ' AppendText below then starts from an empty file, so the file holds exactly the report
        ' text plus one line terminator.
        ficheroCreado = IO.File.CreateText(txtRuta2.Text + AppGlobals.PromptTexts.GetString(741581111) + idCliente + AppStrings.ConfigTexts.GetString(741582204))
        ficheroCreado.Close()

        Dim ficheroInforme As StreamWriter
        ficheroInforme = File.AppendText(txtRuta2.Text + AppGlobals.CaptionTexts.GetString(741580849) + idCliente + AppStrings.MiscTexts.GetString(741582144))

        ficheroInforme.WriteLine(_reportBox.Text)
        ficheroInforme.Close()

    End Sub

    ''' <summary>
    ''' Appends the detail section for one budget to _reportBox. It queries the shared connection
    ''' gg_cnLanneRix with a command text built from two resource strings around idpresupuesto. Each
    ''' field of the first result row becomes either a line with its value or a fixed fallback text.
    ''' Exceptions are logged and rethrown so the caller can abandon the report.
    ''' </summary>
    Private Sub LoadBudgetDetails(ByVal idpresupuesto As String)

        Dim cmdBD As OleDbDataAdapter
        Dim ds As DataSet

        Dim dr As DataRow


        Try
            ' The shared connection is opened only if it is not already open, and it is left open
            ' on return for the next call.
            If AppGlobals.AppData.gg_cnLanneRix.State <> ConnectionState.Open Then AppGlobals.AppData.gg_cnLanneRix.Open()

            _reportBox.Text = _reportBox.Text + AppGlobals.TitleTexts.GetString(741581450)

            cmdBD = New OleDbDataAdapter(AppGlobals.LabelTexts.GetString(741582204) + idpresupuesto + AppGlobals.QueryTexts.GetString(741581112), AppGlobals.AppData.gg_cnLanneRix)
            ds = New DataSet
            ' Fill creates the named table in the fresh DataSet even when the query matches no
            ' rows. That is why the row count can be tested next.
            cmdBD.Fill(ds, AppGlobals.TitleTexts.GetString(741581808))

            ' With no matching budget, the section still gets its full fixed sequence of fallback
            ' texts, so the report keeps the same layout as for a found budget.
            If ds.Tables(AppGlobals.PromptTexts.GetString(741581729)).Rows.Count = 0 Then
                _reportBox.Text = _reportBox.Text + AppGlobals.TitleTexts.GetString(741581451)
                _reportBox.Text = _reportBox.Text + AppStrings.MiscTexts.GetString(741582149)
                _reportBox.Text = _reportBox.Text + AppStrings.SqlTexts.GetString(741581494)
                _reportBox.Text = _reportBox.Text + AppGlobals.CaptionTexts.GetString(741581473)
                _reportBox.Text = _reportBox.Text + AppGlobals.MessageTexts.GetString(741581500)
                _reportBox.Text = _reportBox.Text + AppGlobals.TitleTexts.GetString(741581448)
                _reportBox.Text = _reportBox.Text + AppStrings.MiscTexts.GetString(741582147)
                _reportBox.Text = _reportBox.Text + AppStrings.SqlTexts.GetString(741581492)
                _reportBox.Text = _reportBox.Text + AppGlobals.CaptionTexts.GetString(741581503)
                _reportBox.Text = _reportBox.Text + AppGlobals.MessageTexts.GetString(741581498)
                _reportBox.Text = _reportBox.Text + AppGlobals.TitleTexts.GetString(741581446)


            Else
                ' Only the first returned row is used. Any further rows for the same id are
                ' ignored.
                dr = ds.Tables(AppGlobals.CaptionTexts.GetString(741581712)).Rows(0)

                ' Every field below follows the same pattern. A DBNull check picks between a
                ' composed line, made of fixed resource texts with the field value in the middle,
                ' and a single fallback text.
                If dr(AppGlobals.ErrorTexts.GetString(741581814)) IsNot DBNull.Value Then
                    _reportBox.Text = _reportBox.Text & AppStrings.ConfigTexts.GetString(741582205) & AppStrings.ConfigTexts.GetString(741582205) & AppStrings.ConfigTexts.GetString(741582202) & dr(AppStrings.SqlTexts.GetString(741581493)) & AppGlobals.ErrorTexts.GetString(741582103) & AppGlobals.ErrorTexts.GetString(741581237)
                Else
                    _reportBox.Text = _reportBox.Text + AppGlobals.MessageTexts.GetString(741581499)
                End If

                If dr(AppStrings.SqlTexts.GetString(741581654)) IsNot DBNull.Value Then
                    _reportBox.Text = _reportBox.Text & AppGlobals.MessageTexts.GetString(741581496) & AppGlobals.MessageTexts.GetString(741581496) & AppGlobals.MessageTexts.GetString(741581494) & dr(AppGlobals.ErrorTexts.GetString(741581583)) & AppStrings.SqlTexts.GetString(741581488) & AppStrings.SqlTexts.GetString(741581215)
                Else
                    _reportBox.Text = _reportBox.Text + AppStrings.ConfigTexts.GetString(741582199)
                End If

                If dr(AppGlobals.ErrorTexts.GetString(741580885)) IsNot DBNull.Value Then
                    ' A non-null value that is empty after Trim gets the fallback text, just like
                    ' a null one.
                    If dr(AppGlobals.TitleTexts.GetString(741581445)).ToString.Trim.Length > 0 Then
                        _reportBox.Text = _reportBox.Text & AppGlobals.LabelTexts.GetString(741582201) & AppGlobals.LabelTexts.GetString(741582201) & AppGlobals.LabelTexts.GetString(741582198) & dr(AppGlobals.CaptionTexts.GetString(741581689)) & AppGlobals.QueryTexts.GetString(741582140) & AppGlobals.QueryTexts.GetString(741581600)
                    Else
                        _reportBox.Text = _reportBox.Text + AppGlobals.TitleTexts.GetString(741581442)
                    End If
                Else
                    _reportBox.Text = _reportBox.Text + AppStrings.SqlTexts.GetString(741581494)
                End If

                _reportBox.Text = _reportBox.Text + AppGlobals.CaptionTexts.GetString(741581473)
                If dr(AppStrings.MiscTexts.GetString(741581010)) IsNot DBNull.Value Then

                    ' A value equal to 0 is treated like a missing one, so a field holding 0 gets
                    ' the fallback text instead of a line showing 0.
                    If dr(AppStrings.ConfigTexts.GetString(741580864)) Is Nothing Or dr(AppStrings.MiscTexts.GetString(741581010)) = 0 Then
                        _reportBox.Text = _reportBox.Text + AppStrings.ConfigTexts.GetString(741582194)
                    Else
                        _reportBox.Text = _reportBox.Text & AppGlobals.PromptTexts.GetString(741582196) & AppGlobals.PromptTexts.GetString(741582196) & AppGlobals.PromptTexts.GetString(741582197) & dr(AppGlobals.MessageTexts.GetString(741581491)) & AppStrings.ConfigTexts.GetString(741582195) & AppStrings.ConfigTexts.GetString(741581228)
                    End If
                Else
                    _reportBox.Text = _reportBox.Text + AppStrings.MiscTexts.GetString(741582170)
                End If

                If dr(AppGlobals.MessageTexts.GetString(741581240)) IsNot DBNull.Value Then

                    ' A value equal to one particular resource string counts as no value and gets
                    ' the fallback text.
                    If dr(AppGlobals.ErrorTexts.GetString(741580882)) Is Nothing Or dr(AppGlobals.MessageTexts.GetString(741581240)) = AppGlobals.MessageTexts.GetString(741581141) Then
                        _reportBox.Text = _reportBox.Text + AppGlobals.MessageTexts.GetString(741581489)
                    Else
                        _reportBox.Text = _reportBox.Text & AppStrings.MiscTexts.GetString(741582171) & AppStrings.MiscTexts.GetString(741582171) & AppStrings.MiscTexts.GetString(741582168) & dr(AppStrings.ConfigTexts.GetString(741582193)) & AppGlobals.MessageTexts.GetString(741582158) & AppGlobals.MessageTexts.GetString(741581237)
                    End If
                Else
                    _reportBox.Text = _reportBox.Text + AppGlobals.PromptTexts.GetString(741582192)
                End If

                If dr(AppStrings.ConfigTexts.GetString(741580869)) IsNot DBNull.Value Then
                    ' In VB, comparing with Nothing compares against the type's default. An empty
                    ' string, or 0 for a number, therefore takes the fallback branch.
                    If dr(AppStrings.SqlTexts.GetString(741581233)) = Nothing Then
                        _reportBox.Text = _reportBox.Text + AppGlobals.TitleTexts.GetString(741581464)
                    Else
                        _reportBox.Text = _reportBox.Text & AppStrings.SqlTexts.GetString(741582155) & AppStrings.SqlTexts.GetString(741582155) & AppStrings.SqlTexts.GetString(741582150) & dr(AppGlobals.LabelTexts.GetString(741582193)) & AppGlobals.TitleTexts.GetString(741581465) & AppGlobals.TitleTexts.GetString(741581225)
                    End If
                Else
                    _reportBox.Text = _reportBox.Text + AppGlobals.ErrorTexts.GetString(741582121)
                End If

                If dr(AppGlobals.LabelTexts.GetString(741582095)) IsNot DBNull.Value Then
                    ' The same rule as above applies here: a null check first, then a value equal
                    ' to the given resource string counts as absent.
                    If dr(AppGlobals.CaptionTexts.GetString(741581494)) Is Nothing Or dr(AppGlobals.LabelTexts.GetString(741582095)) = AppGlobals.LabelTexts.GetString(741581137) Then
                        _reportBox.Text = _reportBox.Text + AppGlobals.LabelTexts.GetString(741582092)
                    Else
                        _reportBox.Text = _reportBox.Text & AppGlobals.ErrorTexts.GetString(741582096) & AppGlobals.ErrorTexts.GetString(741582096) & AppGlobals.ErrorTexts.GetString(741582119) & dr(AppGlobals.TitleTexts.GetString(741581688)) & AppGlobals.LabelTexts.GetString(741582090) & AppGlobals.LabelTexts.GetString(741581012)
                    End If
                Else
                    _reportBox.Text = _reportBox.Text + AppStrings.SqlTexts.GetString(741581492)
                End If

                _reportBox.Text = _reportBox.Text + AppGlobals.CaptionTexts.GetString(741581503)
                If dr(AppStrings.MiscTexts.GetString(741582164)) IsNot DBNull.Value Then
                    ' A zero value gets the fallback text, as with the earlier numeric field.
                    If dr(AppStrings.ConfigTexts.GetString(741580880)) Is Nothing Or dr(AppStrings.MiscTexts.GetString(741582164)) = 0 Then
                        _reportBox.Text = _reportBox.Text + AppStrings.ConfigTexts.GetString(741582095)
                    Else
                        _reportBox.Text = _reportBox.Text & AppGlobals.PromptTexts.GetString(741582196) & AppGlobals.PromptTexts.GetString(741582196) & AppGlobals.PromptTexts.GetString(741582088) & dr(AppGlobals.MessageTexts.GetString(741582156)) & AppStrings.ConfigTexts.GetString(741582093) & AppStrings.ConfigTexts.GetString(741581228)
                    End If
                Else
                    _reportBox.Text = _reportBox.Text + AppStrings.MiscTexts.GetString(741582162)
                End If

                ' Appended only when a row was found. The empty-result branch ends its section
                ' with its own fixed texts.
                _reportBox.Text = _reportBox.Text + AppStrings.SqlTexts.GetString(741582148)

            End If

        Catch ex As Exception
            ' The log receives the full exception text. The bare Throw rethrows the same exception
            ' with its stack intact, and WriteBudgetReport catches it to stop.
            DataLayer.DL_General.escribirFicheroLog(ex.ToString)
            Throw

        Finally
            ' Finally runs on success and on failure, so the section's closing text is always
            ' appended, even when the query threw.
            _reportBox.Text = _reportBox.Text + AppStrings.MiscTexts.GetString(741582163)

        End Try

    End Sub


End Class
End Namespace
