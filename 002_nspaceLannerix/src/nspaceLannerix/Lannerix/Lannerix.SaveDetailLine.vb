' Keeps a quote's detail lines and totals in step with the database, and handles the header fields
' of the quote form. GetDtoItems turns the group rows into DtoItem objects. SaveDetailLine works
' out the quote and group ids from the detail-line control it is given, then runs the linking
' updates in one transaction. After that it recalculates the group head and quote totals,
' renumbers the lines and reloads them. The header event handlers cache what each field held
' before it changed. ValidateClientEntry uses the cached client name to decide whether a new
' client lookup is needed, then writes the client onto the quote and reloads the logo. Every
' method here shares SharedState's single connection, adapter and current command, so each call
' replaces the command and adapter the last call left behind.
Imports ExcelInterop = Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Reflection
Imports System.IO
Imports System.Drawing.Printing
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports System.Drawing.Drawing2D
Imports MySql.Data.MySqlClient
Imports App.Text
Imports DataLayer

Namespace nspaceLannerix.Lannerix

Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region "Variables de ventana"

#End Region

    ' Constructor de DtoItems (rellena la clase (DTO) con los datos de la pestaña de detalle.
    Public Function GetDtoItems() As List(Of DtoItem)

        ' Any failure is written to the log and the caller gets Nothing rather than a list, so
        ' callers must check for Nothing before walking the result.
        Try
            Dim l As New List(Of DtoItem)
            Dim ds As New DataSet
            Dim dt As New DataTable("Grupos")

            With dt
                .Columns.Add(New DataColumn(LineasDetalle.id))
                .Columns.Add(New DataColumn(LineasDetalle.descripcion))
                .Columns.Add(New DataColumn(LineasDetalle.importe))
                .Columns.Add(New DataColumn(LineasDetalle.cantidad))
            End With

            ds.Tables.Add(dt)

            ' dr is a placeholder row added ahead of the fill. The loop compares rows by reference
            ' so this row never becomes a DtoItem.
            Dim dr As DataRow

            'Crear el primer registro "Globales".
            dr = ds.Tables(Globales.tablaGrupos).NewRow
            ' The placeholder's quote id is the text "temp" and its quantity is "0"; its group id
            ' is the groups prefix joined to the translated global-groups label and a trailing
            ' dot.
            dr(Grupos.id_presupuesto) = "temp"
            dr(Grupos.id_grupo) = Globales.prefijoGrupos & DL_General.traducir(Globales.gruposGlobales) & "."
            dr(Grupos.id_padre) = ""
            dr(Grupos.cantidad) = "0"
            ds.Tables(Globales.tablaGrupos).Rows.Add(dr)

            SharedState.gg_ad = New OleDbDataAdapter(Sentencias.CadenaSQL.Grupos.buscarEnGrupos, SharedState.gg_cnLanneRix)
            ' The fill appends the rows found by the groups search query to the same table, after
            ' the placeholder row.
            SharedState.gg_ad.Fill(ds, Globales.tablaGrupos)

            For Each r As DataRow In ds.Tables(Grupos.tabla).Rows
                If r Is dr Then Continue For
                ' Each remaining row is converted field by field. A DBNull or non-numeric value
                ' makes CInt or CDec throw, so the whole call returns Nothing instead of a partial
                ' list.
                l.Add(New DtoItem(CInt(r(Grupos.id_grupo)), CStr(r(Grupos.descripcion)), CDec(r(LineasDetalle.importe)), CDec(r(LineasDetalle.cantidad))))
            Next

            Return l
        Catch ex As Exception
            DL_General.escribirFicheroLog(MethodBase.GetCurrentMethod.Name & ex.TargetSite.Name & ":" & ex.ToString)
            Return Nothing
        End Try

    End Function

    ' Carga el logo del vendedor y lo almacena en el picturebox.
    Private Sub LoadLogoImage()

        Try

            SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
            SharedState.CurrentCommand.CommandText = Sentencias.CadenaSQL.Imagenes.buscar

            ' ExecuteScalar needs an open connection, so the shared connection is opened here if
            ' an earlier step left it closed.
            If SharedState.gg_cnLanneRix.State = System.Data.ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()

            ' ExecuteScalar returns the first column of the first row. It is Nothing when the
            ' query finds no rows and DBNull when the stored image is null; both leave the current
            ' banner in place.
            Dim dato As Object = SharedState.CurrentCommand.ExecuteScalar

            If dato Is DBNull.Value Then Exit Sub

            If dato Is Nothing Then
                Exit Sub
            End If

            Dim byteArray As Byte() = CType(dato, Byte())

            If byteArray.Length = 0 Then Exit Sub 'Imagen vacia

            Dim ms = New MemoryStream(byteArray)
            ' The stored bytes are read as an image through an in-memory stream. Bytes that are
            ' not a valid image throw here and go to the log, and the banner is left unchanged.
            Dim bm As New Bitmap(ms)

            BannerImage.Image = bm
            ' The count label is hidden only once a logo has actually been loaded.
            CountLabel.Visible = False

        Catch ex As Exception

            DL_General.escribirFicheroLog(MethodBase.GetCurrentMethod.Name & ex.TargetSite.Name & ":" & ex.ToString)

        End Try

    End Sub

#Region "Manipular datos"

    ' Guarda en la base de datos la fila indicada con el objeto control y recarga las líneas de detalle.
    Private Sub SaveDetailLine(ByVal pControl As Control)

        ' These defaults are replaced only when a composition control is passed. For element and
        ' group controls, campo_ficharecurso_dbf keeps this literal text.
        Dim campo_ficharecurso As String = "id_ficharecurso"
        Dim campo_ficharecurso_dbf As String = "id_ficharecurso_dbf"

        Dim tipoElemento As Integer = 0
        Dim id_grupo, decoentity, id_padre, id_presupuesto, tipo As Integer
        Dim otData As OleDbTransaction = Nothing
        ' Running counter that gives each detail line its new sequential id, starting at 1.
        Dim nuevaLineaDetalle As Integer 'Contador de nueva fila a insertar (si procede).

        Try

            ' The control's runtime type name picks which detail-line class to cast to, so it must
            ' match one of the table-name constants exactly. Any other type leaves every id at 0.
            Dim nombre As String = pControl.GetType().Name

            If nombre = Globales.tablaElementos Then

                SharedState.gg_ldElementos = DirectCast(pControl, LineaDetalleElementos)
                ' The control's Name is put into an Integer, so the control must be named with its
                ' numeric group id or the conversion throws.
                id_grupo = SharedState.gg_ldElementos.Name
                id_presupuesto = SharedState.gg_ldElementos.id_presupuesto
                decoentity = SharedState.gg_ldElementos.decoentity
                id_padre = SharedState.gg_ldElementos.id_padre
                tipo = SharedState.gg_ldElementos.tipo

            ElseIf nombre = LineasDetalle.tabla Then 'Si el control es de Grupos.

                SharedState.gg_ldGrupos = DirectCast(pControl, LineaDetalleGrupos)
                id_grupo = SharedState.gg_ldGrupos.Name
                id_presupuesto = SharedState.gg_ldGrupos.id_presupuesto
                decoentity = SharedState.gg_ldGrupos.decoentity
                id_padre = SharedState.gg_ldGrupos.id_padre
                tipo = SharedState.gg_ldGrupos.tipo

            ElseIf nombre = Globales.tablaComposicion Then 'Si el control es de composicion.

                SharedState.gg_ldCompo = DirectCast(pControl, LineaDetalleComposicion)
                id_presupuesto = SharedState.gg_ldCompo.id_presupuesto
                ' Composition controls supply only the quote id and the two composition keys.
                ' Group id, parent and type stay 0, so the group-head block further down is
                ' skipped.
                campo_ficharecurso = SharedState.gg_ldCompo.compo
                campo_ficharecurso_dbf = SharedState.gg_ldCompo.compo_dbf

            End If

            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                SharedState.gg_cnLanneRix.Open()
            End If
            ' The transaction covers only the linking updates in the Select Case below. The total
            ' and renumbering updates after the commit run outside it and cannot be rolled back.
            otData = SharedState.gg_cnLanneRix.BeginTransaction()

            Select Case pControl.GetType().Name()

                Case Globales.tablaComposicion 'Es un Elemento.

                    ' Stamps the quote id into the resource field of this quote's composition rows
                    ' whose parent matches the control's composition key, but only where that
                    ' field is still null or not positive.
                    SharedState.CurrentCommand = New OleDbCommand("update " & Sentencias.campos_tablas.composicion.tabla & " set " & Sentencias.campos_tablas.composicion.id_ficharecurso & "=" & id_presupuesto & " where " & Sentencias.campos_tablas.composicion.id_presupuesto & "=" & id_presupuesto & " and " & Sentencias.campos_tablas.composicion.id_padre & "=" & campo_ficharecurso_dbf & " and(isnull(" & Sentencias.campos_tablas.composicion.id_ficharecurso & ") or " & Sentencias.campos_tablas.composicion.id_ficharecurso & "<=0)", SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = otData
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    ' Second pass on the same parent key, with no quote filter: every composition
                    ' row of element type under that parent gets the quote id in its resource
                    ' field.
                    SharedState.CurrentCommand = New OleDbCommand("update " & Sentencias.campos_tablas.composicion.tabla & " set " & Sentencias.campos_tablas.composicion.id_ficharecurso & "=" & id_presupuesto & " where " & Sentencias.campos_tablas.composicion.id_padre & "=" & campo_ficharecurso_dbf & " and " & Sentencias.campos_tablas.composicion.tabla & "." & Sentencias.campos_tablas.composicion.tipo & "=" & tipoFila.Elemento, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = otData
                    SharedState.CurrentCommand.ExecuteNonQuery()

                Case Else 'Es un grupo.

                    ' Moves all composition rows whose parent is this group onto the quote. The
                    ' extra assignment text held in Globales.elementosComposicion is appended to
                    ' the SET list.
                    SharedState.CurrentCommand = New OleDbCommand("update " & Globales.tablaComposicion & " set " & Composicion.id_presupuesto & "=" & id_presupuesto & ", " & Globales.elementosComposicion & " where " & Composicion.id_padre & "=" & id_grupo, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = otData
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    ' Same gap-filling stamp as the composition case, but keyed on the control's
                    ' decoentity and limited to this quote.
                    SharedState.CurrentCommand = New OleDbCommand("update " & Sentencias.campos_tablas.composicion.tabla & " set " & Sentencias.campos_tablas.composicion.id_ficharecurso & "=" & id_presupuesto & " where " & Sentencias.campos_tablas.composicion.id_presupuesto & "=" & id_presupuesto & " and " & Sentencias.campos_tablas.composicion.id_padre & "=" & decoentity & " and(isnull(" & Sentencias.campos_tablas.composicion.id_ficharecurso & ") or " & Sentencias.campos_tablas.composicion.id_ficharecurso & "<=0)", SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = otData
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    ' Then sets the resource field on every composition row under decoentity,
                    ' whatever value it already held.
                    SharedState.CurrentCommand = New OleDbCommand("update " & Sentencias.campos_tablas.composicion.tabla & " set " & Sentencias.campos_tablas.composicion.id_ficharecurso & "=" & id_presupuesto & " where " & Sentencias.campos_tablas.composicion.id_padre & "=" & decoentity, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = otData
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    ' Finally attaches every detail line of this group to the quote.
                    SharedState.CurrentCommand = New OleDbCommand("update " & LineasDetalle.tabla & " set " & LineasDetalle.id_presupuesto & "=" & id_presupuesto & " where " & LineasDetalle.id_grupo & "=" & id_grupo, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.Transaction = otData
                    SharedState.CurrentCommand.ExecuteNonQuery()

            End Select

            otData.Commit()
            ' Clearing the reference here stops the OleDbException handler from rolling back a
            ' transaction that has already been committed.
            otData = Nothing

            'Actualizar campos de la LineaDetalle tipo Grupo.
            If tipo = 1 And id_padre <> 0 Then 'And id_padre<>0 ya estoy en grupo.

                Dim dsGrupo As New DataSet
                SharedState.gg_ad = New OleDbDataAdapter("select * from " & LineasDetalle.tabla & " where " & LineasDetalle.id_presupuesto & "=" & id_presupuesto & " and " & LineasDetalle.id_grupo & "=" & id_padre & " order by " & LineasDetalle.id, SharedState.gg_cnLanneRix)
                SharedState.gg_ad.Fill(dsGrupo, Globales.tablaGrupos)

                Dim cantCabeza, importeCabeza As Object

                ' Rows(0) is the head row of the parent group, the lowest id under that group. If
                ' no row matches, this throws and the method stops after the commit.
                cantCabeza = dsGrupo.Tables(Globales.tablaGrupos).Rows(0)(Grupos.cantidad)
                importeCabeza = dsGrupo.Tables(Globales.tablaGrupos).Rows(0)(LineasDetalle.importe)

                If cantCabeza Is DBNull.Value Then cantCabeza = 0
                If importeCabeza Is DBNull.Value Then importeCabeza = 0

                ' DBNull values were changed to 0 above, so ValorSql always gets a value. The
                ' update runs without a transaction.
                SharedState.CurrentCommand = New OleDbCommand("update " & LineasDetalle.tabla & " set " & Grupos.cantidad & "=" & ValorSql(cantCabeza) & ", " & LineasDetalle.importe & "=" & ValorSql(importeCabeza) & " where " & LineasDetalle.id_presupuesto & "=" & id_presupuesto & " and " & LineasDetalle.id_grupo & "=" & id_padre, SharedState.gg_cnLanneRix)
                SharedState.CurrentCommand.ExecuteNonQuery()

            End If

            Dim ds4 As New DataSet
            ' Quote totals come from the top-level detail line, the one whose parent is 0. The
            ' first such row is taken.
            SharedState.gg_ad = New OleDbDataAdapter("select " & Grupos.cantidad & ", " & LineasDetalle.importe & " from " & LineasDetalle.tabla & " where " & LineasDetalle.id_presupuesto & "=" & id_presupuesto & " and " & LineasDetalle.id_padre & "=0", SharedState.gg_cnLanneRix)
            SharedState.gg_ad.Fill(ds4, Globales.tablaGrupos)

            Dim cantBase As Object = ds4.Tables(Globales.tablaGrupos).Rows(0)(Grupos.cantidad)
            Dim impBase As Object = ds4.Tables(Globales.tablaGrupos).Rows(0)(LineasDetalle.importe)
            ' The tax percentage is read straight from CodeBox, whose text CacheCodeBoxText also
            ' caches. Text that cannot be used as a number makes the next line throw, and the
            ' general handler logs it.
            Dim ivaBase As Object = CodeBox.Text
            Dim impIVABase As Object = 0

            If cantBase Is DBNull.Value Then cantBase = 0
            If impBase Is DBNull.Value Then impBase = 0

            ' Total with tax is the amount plus amount times rate over 100. For example, an amount
            ' of 200 with CodeBox at 21 gives 200 + 200 × 0.21 = 242.
            impIVABase = CDbl(impBase) + CDbl(impBase) * (ivaBase / 100)

            SharedState.CurrentCommand = Nothing
            ' Writes the quantity, the net amount and the amount with tax onto the quote's groups
            ' row.
            SharedState.CurrentCommand = New OleDbCommand("update " & Globales.tablaGrupos & " set " & Grupos.cantidad & "=" & ValorSql(cantBase) & ", " & LineasDetalle.importe & "=" & ValorSql(impBase) & ", " & Grupos.importe_iva & "=" & ValorSql(impIVABase) & " where " & Grupos.id_presupuesto & "=" & id_presupuesto, SharedState.gg_cnLanneRix)
            SharedState.CurrentCommand.ExecuteNonQuery()

            ' The cached detail table is emptied and refilled so the renumbering loop below walks
            ' the current rows in id order.
            SharedState.gg_dsLineasDetalle.Tables(Globales.tablaLineasDetalle).Clear()
            SharedState.gg_ad = New OleDbDataAdapter("select * from " & LineasDetalle.tabla & " where " & LineasDetalle.id_presupuesto & "=" & id_presupuesto & " order by " & LineasDetalle.id & " ASC", SharedState.gg_cnLanneRix)
            SharedState.gg_adLineasDetalle.Fill(SharedState.gg_dsLineasDetalle, LineasDetalle.tabla)

            'Actualiza los ID´s de cada fila.
            nuevaLineaDetalle = 1

            For Each drLd As DataRow In SharedState.gg_dsLineasDetalle.Tables(Tablas.lineasDetalle).Rows

                ' Each line's id is set to its position in the reloaded order, matched by group
                ' id. Three lines become 1, 2 and 3. If two lines share a group id, the later pass
                ' overwrites the earlier one.
                SharedState.CurrentCommand = New OleDbCommand("update " & LineasDetalle.tabla & " set " & LineasDetalle.id & "=" & nuevaLineaDetalle & " where " & LineasDetalle.id_presupuesto & "=" & id_presupuesto & " and " & LineasDetalle.id_grupo & "=" & drLd(LineasDetalle.id_grupo), SharedState.gg_cnLanneRix)
                SharedState.CurrentCommand.ExecuteNonQuery()

                nuevaLineaDetalle += 1

            Next

            'Vuelve a cargar el dataset en orden.
            SharedState.gg_dsLineasDetalle.Tables(Globales.tablaLineasDetalle).Clear()
            ' The table is reloaded after renumbering so the screen shows the new ids in ascending
            ' order.
            SharedState.gg_ad = New OleDbDataAdapter("select * from " & LineasDetalle.tabla & " where " & LineasDetalle.id_presupuesto & "=" & id_presupuesto & " order by " & LineasDetalle.id & " ASC", SharedState.gg_cnLanneRix)
            SharedState.gg_adLineasDetalle.Fill(SharedState.gg_dsLineasDetalle, LineasDetalle.tabla)

        Catch ex As OleDbException
            ' Rollback happens only while the transaction is still open, that is, when the failure
            ' came from one of the linking updates. Failures after the commit are only logged.
            If otData IsNot Nothing Then otData.Rollback()
            DL_General.escribirFicheroLog(MethodBase.GetCurrentMethod.Name & ex.TargetSite.Name & ":" & ex.ToString)
        Catch ex As Exception
            DL_General.escribirFicheroLog(MethodBase.GetCurrentMethod.Name & ex.TargetSite.Name & ":" & ex.ToString)
        End Try

    End Sub

#End Region

#Region "Metodos de la clase frmLannerix_nuevo."

    ''' <summary>
    ''' These handlers each copy a field's text into a form-level cache. ValidateClientEntry
    ''' compares against the cached client name to detect a real change.
    ''' </summary>
    Private Sub OnClientNameChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedClientName = CustomerCodeTextBox.Text
    End Sub

    Private Sub OnClientDetailChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedClientDetail = txtClienteDireccion.Text
    End Sub

    ''' <summary>
    ''' The combo boxes' selected values are stored as strings.
    ''' </summary>
    Private Sub OnTypeSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _lineCounter = cbVenta.SelectedValue.ToString()
    End Sub

    Private Sub OnGroupSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _selectedGroupId = cbEjecucion.SelectedValue.ToString()
    End Sub

    Private Sub CacheNotesText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedNotesText = NotesTextBox.Text
    End Sub

    Private Sub CachePlanPresText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedClient = txtPlanPres.Text
    End Sub

    Private Sub CacheFechaPresupText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedFechaPresupText = dtpFechaPresup.Text
    End Sub

    Private Sub CacheSearchText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedSearchText = SearchTextBox.Text
    End Sub

    Private Sub CachePhoneText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BudgetCode = PhoneTextBox.Text
    End Sub

    Private Sub CachePieInformacion2Text(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedPieInformacion2Text = txtPieInformacion2.Text
    End Sub

    Private Sub CachePieConcepExtra2Text(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedDescription = txtPieConcepExtra2.Text
    End Sub

    Private Sub CacheNameText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedNameText = NameTextBox.Text
    End Sub

    Private Sub CacheDatePickerText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedDatePickerText = DatePicker.Text
    End Sub

    ''' <summary>
    ''' CodeBox is the same box SaveDetailLine reads as the tax percentage.
    ''' </summary>
    Private Sub CacheCodeBoxText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedCatalog = CodeBox.Text
    End Sub

    Private Sub CacheValueBoxText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PreviousDiscount = ValueBox.Text
    End Sub

    Private Sub ValidateClientEntry(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim ds As New DataSet

            ' Nothing happens unless the client text differs from the value cached when it
            ' changed, so leaving the field untouched skips the lookup, the quote update and the
            ' logo reload.
            If _cachedClientName <> CustomerCodeTextBox.Text Then

                ' Single quotes are doubled so the typed name can sit inside the quoted SQL
                ' literal that the closing-quote constant ends.
                SharedState.gg_ad = New OleDbDataAdapter(Sentencias.CadenaSQL.Cliente.buscarPorNombre & CustomerCodeTextBox.Text.Replace("'", "''") & Sentencias.Cliente.cierreComillas, SharedState.gg_cnLanneRix)
                SharedState.gg_ad.Fill(ds)

                If ds.Tables(0).Rows.Count = 0 Then
                    ' No match with blank input clears the client. The id goes to -1, both text
                    ' boxes are emptied, and the agreement check is unticked and disabled.
                    If CustomerCodeTextBox.Text.Trim.Length = 0 Then
                        SharedState.gg_id_cliente = -1
                        CustomerCodeTextBox.Text = ""
                        txtClienteDireccion.Text = ""
                        AgreeCheck.Checked = False
                        AgreeCheck.Enabled = False
                    Else
                        ' No match with text asks whether to register the client. A Yes opens the
                        ' add-client dialog pre-filled with the typed name.
                        If (DL_General.Msg("El cliente no ha sido dado de alta. ", "Introduzca el cliente: ", DL_General.botones.YesNo,
                                           DL_General.iconos.Pregunta, DL_General.tipoMsg.msgGeneral, "Ok", 0, True) = Mensaje.respuesta.si) Then
                            Dim objFrmAgregarCliente As New frmAgregarCliente
                            objFrmAgregarCliente.CodeTextBox.Text = CustomerCodeTextBox.Text
                            objFrmAgregarCliente.g_desde_frm_ppal = True
                            ' If the dialog is cancelled, the client is cleared as in the blank
                            ' case. Otherwise the name and address are copied back from the
                            ' dialog.
                            If objFrmAgregarCliente.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                                SharedState.gg_id_cliente = -1
                                CustomerCodeTextBox.Text = ""
                                txtClienteDireccion.Text = ""
                                AgreeCheck.Checked = False
                                AgreeCheck.Enabled = False
                            Else
                                CustomerCodeTextBox.Text = objFrmAgregarCliente.CodeTextBox.Text
                                txtClienteDireccion.Text = objFrmAgregarCliente.SearchInput.Text
                            End If
                        Else
                            SharedState.gg_id_cliente = -1
                            CustomerCodeTextBox.Text = ""
                            txtClienteDireccion.Text = ""
                            AgreeCheck.Checked = False
                            AgreeCheck.Enabled = False
                        End If
                    End If
                Else
                    ' On a match, only the first returned row is used. Its id becomes the current
                    ' client, and its surname and first address line replace the typed text.
                    SharedState.gg_id_cliente = CInt(ds.Tables(0).Rows(0).Item(Cliente.id_cliente))
                    CustomerCodeTextBox.Text = CStr(ds.Tables(0).Rows(0).Item(Cliente.cli_apellidos))
                    txtClienteDireccion.Text = CStr(ds.Tables(0).Rows(0).Item(Cliente.cli_direccion1))
                End If

                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                    SharedState.gg_cnLanneRix.Open()
                End If

                ' The client id, which is -1 when the client was cleared, is written onto the
                ' current quote's groups row. The logo is reloaded afterwards.
                SharedState.CurrentCommand = New OleDbCommand("update " & Globales.tablaGrupos & " set " & Cliente.campos.id_cliente & "=" & CStr(SharedState.gg_id_cliente) & " where " & Grupos.id_presupuesto & "=" & CStr(g_id_presupuesto), SharedState.gg_cnLanneRix)
                SharedState.CurrentCommand.ExecuteNonQuery()

                Me.LoadLogoImage()
            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(MethodBase.GetCurrentMethod.Name & ex.TargetSite.Name & ":" & ex.ToString)
        End Try
    End Sub

#End Region

End Class

End Namespace
