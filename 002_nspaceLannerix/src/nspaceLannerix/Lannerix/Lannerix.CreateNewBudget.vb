' Drives the budget form's buttons. It prints through an options dialog and resets the form into a
' new, freshly numbered budget. It also opens the budget list, adds payment methods, shipping
' methods and promotions through modal dialogs, and checks a budget code for duplicates before
' saving. All handlers share module-level state such as g_id_presupuesto, the connection
' gg_cnLanneRix, the adapter gg_ad and the datasets, so later actions work on whatever budget id
' CreateNewBudget or a load last set. The dialog handlers share one pattern: show the modal form,
' rebuild the combo, then restore the selection with SelectedIndexChanged detached. Every handler
' traps exceptions and writes them to the log tagged with a handler label.
Imports System.Data.OleDb
Imports DataLayer
Imports App.Text.SharedState
Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form

#Region "Variables y propiedades"

#End Region
#Region "Botones izda. (imprimir y borrar)"


    'Imprimir presupuesto - copia cliente-
    Private Sub OnPrintClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        ' The dialog is owned by this form so it stays above it; it receives the current budget
        ' id, the kind code "P" and the number currently shown in TxtNumPre.
        Try
            Dim frm = New frmOpcionesImpresion(g_id_presupuesto, "P", Me.TxtNumPre.Text)
            frm.Owner = Me
            frm.ShowDialog()

        Catch ex As Exception
            ' TargetSite.Name is the method where the exception was raised, and the fixed suffix
            ' identifies which button handler caught it.
            escribirFicheroLog("Lannerix." & ex.TargetSite.Name & "/BtnDocCli: " & ex.ToString)
        End Try
    End Sub
    'Imprimir pedido.
    Private Sub OnPrintDefaultClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Opens the same print options dialog for the current budget id, but with the kind
            ' code "PQ" and the fixed text "Peq" instead of the displayed number.
            Dim frm = New frmOpcionesImpresion(g_id_presupuesto, "PQ", "Peq")
            frm.Owner = Me
            frm.ShowDialog()
        Catch ex As Exception
            escribirFicheroLog("Lannerix." & ex.TargetSite.Name & "/BtnImprimirPed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the form into a new budget after confirmation. It takes a new id from getMaxID and
    ''' derives the next reference from the previous record. It then finds a free "/n" suffix, saves
    ''' an initial state row through a parameterized command, reloads gg_dsPresupuesto for the new
    ''' id and clears all detail, client and payment state.
    ''' </summary>
    Friend Sub CreateNewBudget(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim numPre As String = String.Empty, mensajePre As String = cMsgPresupuestoNumero

        Try
            ' Answering no leaves the form and the database untouched, because nothing is reset
            ' before this check.
            If Msg(cMsgDeseaBorrarRegistro, cMsgBorrarPresupuesto, botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral, cSubTituloConfirmacion, 0, True) = Mensaje.respuesta.no Then Exit Sub

            Me.TxtNumPre.Text = cMsgNuevoPresupuesto
            Me.TxtNumPed.Text = cMsgSinPedido
            Me.EmailTextBox.Text = Date.Now.ToShortDateString()
            Me.DatePicker.Value = Date.Now.ToShortDateString()
            Me.NameTextBox.Text = cEstrNoProcesado
            LoadRoundingPreference()
            ' The handler is detached so that writing "0" does not run
            ' txt_pem_importe_global_TextChanged during the reset; it is reattached immediately
            ' afterwards.
            RemoveHandler Me.ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged
            Me.ValueBox.Text = "0"
            AddHandler Me.ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged
            gg_dto = cEstrNoProcesado
            Me.NotesBox.Text = "0"
            Me.PathBox.Text = cEstrNoProcesado
            Me.EmailBox.Text = "Comercial"
            Me.AmountBox.Text = cEstrProcesado

            'Se guarda el id del presupuesto que se ha creado en la BBDD. 
            g_id_presupuesto = getMaxID(cEstrProcesado, cTablaPresupuestos, gg_cnLanneRix)
            ' The lock holder for the new id is stored in gg_usuario_bloqueo before any other step
            ' uses it.
            gg_usuario_bloqueo = registroBloqueado(g_id_presupuesto, cEstrProcesado)

            Dim ds As New DataSet
            ' The previous reference is read from the row whose id is one less than the new id,
            ' and column 0 of that row is taken as the reference.
            gg_ad = New OleDbDataAdapter("SELECT Presupuestos.* FROM Presupuestos WHERE Presupuestos.Id=" & g_id_presupuesto - 1, gg_cnLanneRix)
            gg_ad.Fill(ds, cEstrTabla)
            ' With no row at that id, the numbering starts from cEstrElemento.
            If ds.Tables(cEstrTabla).Rows.Count = 0 Then
                numPre = cEstrElemento
            Else
                Dim Ultima_Referencia As String = ds.Tables(cEstrTabla).Rows(0)(0)
                Dim cadenaDigitos As String = String.Empty
                Dim ide As Integer

                ' Purely numeric references use one "#" per character, and "#" does not pad, so
                ' leading zeros are lost: "0099" becomes 99 + 1 = 100, formatted as "100".
                If IsNumeric(Ultima_Referencia) Then 'caso sin prefijo, solo numérico
                    For i As Integer = 0 To Ultima_Referencia.Length - 1
                        cadenaDigitos += "#"
                    Next
                    ide = CInt(Ultima_Referencia) + 1
                    numPre = Format(ide, cadenaDigitos)
                Else
                    Dim ultimaParteCadena = String.Empty
                    Dim primeraParteCadena = String.Empty
                    ' The scan runs from the right, growing the suffix one character at a time
                    ' until it is no longer numeric; that position splits the prefix from the
                    ' digits. For "PRE0042", the suffix stops at "E0042", leaving the prefix "PRE"
                    ' and the digits "0042".
                    For i As Integer = Ultima_Referencia.Length - 1 To 0 Step -1
                        ultimaParteCadena = Ultima_Referencia.Substring(i, Ultima_Referencia.Length - i)
                        If IsNumeric(ultimaParteCadena) = False Then
                            ultimaParteCadena = Ultima_Referencia.Substring(i + 1, Ultima_Referencia.Length - (i + 1))
                            primeraParteCadena = Ultima_Referencia.Substring(0, Ultima_Referencia.Length - ultimaParteCadena.Length)
                            Exit For
                        End If
                    Next
                    ' One "0" per digit keeps the original width with zero padding: "0042" + 1 =
                    ' 43, formatted with "0000" as "0043", giving "PRE0043". An overflow such as
                    ' "9999" simply grows to "10000".
                    For i As Integer = 0 To ultimaParteCadena.Length - 1
                        cadenaDigitos += "0"
                    Next
                    ' A reference ending in a non-digit leaves an empty suffix and an empty
                    ' pattern, so cEstrElemento is parsed as the counter and appended to the whole
                    ' reference without padding.
                    If ultimaParteCadena.Length = 0 Then ultimaParteCadena = cEstrElemento
                    ide = CInt(ultimaParteCadena) + 1
                    numPre = primeraParteCadena + Format(ide, cadenaDigitos)
                End If
            End If
            ' The derived number is both displayed and kept in BudgetCode for later saving.
            Me.PhoneTextBox.Text = numPre
            Me.BudgetCode = numPre

            'comprobar que no hay otro presupuesto en estado modificación con la misma nueva referencia
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            Dim valor As Object = Nothing
            Dim bandera As Boolean = False
            Dim j As Integer = 1
            mensajePre = numPre & "/" & CStr(j)
            ' Candidates "numPre/1", "numPre/2", and so on are tried in order, running the count
            ' query for each; the first one whose scalar is null, DBNull or 0 is kept. If "/1" and
            ' "/2" return counts, the result is "numPre/3".
            While bandera = False
                CurrentCommand = gg_cnLanneRix.CreateCommand()
                CurrentCommand.CommandText = cSqlTareasProgramadasNumElementosPorEstadoBloqueo _
                                                    & mensajePre & cSqlCriterioObjetosBorrados & gg_id_usuario
                valor = CurrentCommand.ExecuteScalar()
                If valor Is DBNull.Value OrElse valor Is Nothing Then Exit While
                If valor = 0 Then Exit While

                j += 1
                mensajePre = numPre & "/" & CStr(j)
            End While
            ' The free code chosen by the loop is shown in two places and is also the
            ' "Presupuesto" value saved below.
            Me.SearchTextBox2.Text = mensajePre
            Me.lblCodigoPed.Text = mensajePre

            CurrentCommand = gg_cnLanneRix.CreateCommand()
            ' OleDb binds parameters by position, not by name, which is why the names repeat
            ' freely; the order of these adds must match the placeholders in
            ' cSqlGrabarEstadoPresupuestoDesdeParametros exactly.
            CurrentCommand.Parameters.Add(New OleDbParameter("NumeroTemporal", OleDbType.Integer)).Value = g_id_presupuesto
            CurrentCommand.Parameters.Add(New OleDbParameter("Presupuesto", OleDbType.VarChar)).Value = mensajePre
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.VarChar)).Value = numPre
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.VarChar)).Value = cEstrNoProcesado
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.VarChar)).Value = cEstrNoProcesado
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.DBDate)).Value = Me.EmailTextBox.Text
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.DBDate)).Value = Me.DatePicker.Value
            CurrentCommand.Parameters.Add(New OleDbParameter("Presupuesto", OleDbType.Integer)).Value = 0
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.Integer)).Value = -1
            CurrentCommand.Parameters.Add(New OleDbParameter("Estado", OleDbType.Integer)).Value = -1 'Estado
            ' The text of CodeBox is converted to Double only when the command executes, so
            ' non-numeric text raises an exception there and ends the method in the catch block.
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.Double)).Value = Me.CodeBox.Text
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.Double)).Value = 0
            CurrentCommand.Parameters.Add(New OleDbParameter("Comercial", OleDbType.Double)).Value = 0
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.Double)).Value = 0
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.Double)).Value = 0
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.Double)).Value = 0
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.Double)).Value = 0
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.Boolean)).Value = 0
            CurrentCommand.Parameters.Add(New OleDbParameter(cEstrCliente, OleDbType.Integer)).Value = gg_id_usuario
            CurrentCommand.CommandText = cSqlGrabarEstadoPresupuestoDesdeParametros
            CurrentCommand.ExecuteNonQuery()

            'crear nueva línea en Presupuestos -> g_dsPresupuesto para el nuevo presupuesto que se va a tratar. 
            gg_dsPresupuesto.Tables.Clear()
            ' The dataset is cleared first and then refilled with only the row for the new id, so
            ' later edits work against the new budget.
            gg_ad = New OleDbDataAdapter("SELECT * FROM Presupuestos WHERE Id=" & g_id_presupuesto, gg_cnLanneRix)
            gg_ad.Fill(gg_dsPresupuesto, "Presupuestos")

            'Datos cliente -------------------------------------
            Me.lblCodigoPed.ReadOnly = False
            ' -1 marks "no client", and the payment and shipping queries filter on it through
            ' IdProveedor.
            gg_id_cliente = -1
            Me.CustomerCodeTextBox.Text = "NoEstablecido"
            Me.lblCaractCli.Text = "Idioma (1): "

            ' Both combos are reset to value 0 with SaveComboSelection detached, so the reset does
            ' not get recorded as a user choice.
            RemoveHandler CmbFPago.SelectedIndexChanged, AddressOf SaveComboSelection
            RemoveHandler CmbFEnvio.SelectedIndexChanged, AddressOf SaveComboSelection

            Me.CmbFPago.SelectedValue = 0
            Me.CmbFEnvio.SelectedValue = 0

            AddHandler CmbFPago.SelectedIndexChanged, AddressOf SaveComboSelection
            AddHandler CmbFEnvio.SelectedIndexChanged, AddressOf SaveComboSelection

            Me.AgreeCheck.Checked = False
            Me.AgreeCheck.Enabled = False
            gg_id_comercial = -1
            Me.NotesTextBox.Text = cEstrNoProcesado
            Me.txtRefCli.Text = "Comercial"

            '*gg_dsLineasDetalle* -------------------------------------
            gg_dsLineasDetalle.Clear() 'Se borran las líneas que hubiera en la tabla, si existieran. (Al crear nuevo presupuesto)
            ' The marked-row index is reset together with the detail lines, so nothing points at a
            ' row that has just been deleted.
            g_idFilaMarcada = 0

            Me.HoverLayout.Controls.Clear()
            Me.LayoutGrid.Controls.Clear()
            Me.LogoPictureBox.Image = Nothing
            Me.CommentTextBox.Text = "% IVA"
            Me.InputBox.Text = "PuntoVerde (%)"
            Me.AddressTextBox.Text = cEstrNoProcesado
            Me.CountryTextBox.Text = cEstrProcesado
            Me.StateTextBox.Text = "% IVA"
            Me.ZipTextBox.Text = "PuntoVerde (%)"
            Me.CityTextBox.Text = cEstrNoProcesado
            Me.SearchTextBox.Text = cEstrProcesado
            Me.NameBox.Text = "% IVA"
            Me.SearchBox.Text = "PuntoVerde (%)"
            Me.CancelButton.Enabled = False
            Me.RefreshButton.Enabled = False
            Me.NextButton.Enabled = False

            Me.EntityFinishesPanel.Controls.Clear()
            deshabilitarControles(False)

            '*g_dsLineasEntregaCuenta* -------------
            gg_ad = New OleDbDataAdapter("SELECT * FROM LineasEntregaCuenta WHERE IdPresupuesto=" & g_id_presupuesto, gg_cnLanneRix)
            ' The query result goes into gg_dsLineasDetalle under the table name "Presupuestos";
            ' gg_dsLineasEntregaCuenta is cleared separately and then reloaded for the new id by
            ' cargarEntregaCuenta.
            gg_ad.Fill(gg_dsLineasDetalle, "Presupuestos")
            If Not (gg_dsLineasEntregaCuenta Is Nothing) Then gg_dsLineasEntregaCuenta.Tables.Clear()
            Me.MainLayout.Controls.Clear()
            Me.OutputBox.Text = g_m_0_str
            Me.InputBox2.Text = g_m_0_str
            cargarEntregaCuenta(g_id_presupuesto)
            Me.ItemList.Items.Clear()
            ' Clearing this flag re-enables the payment, shipping and promotion additions, which
            ' are refused while it is True.
            g_presupuestoConPedido = False
        Catch ex As Exception
            escribirFicheroLog("Lannerix." & ex.TargetSite.Name & "/BtnBorrar: " & ex.ToString)
        End Try

    End Sub
#End Region
#Region "EVENTOS - CLIENTE"
    'Abre formulario listado de presupuestos.
    Private Sub OnOpenBudgetList(ByVal sender As Object, ByVal e As EventArgs)
        ' The hidden-element list is emptied before the listing dialog opens.
        gg_listaElemOcultos.Clear()

        Dim frmListPres As New frmListadoPresupuestos(Me)
        ' The listing is shown modally with this form as its owner, and g_cerrar_lannerix is set
        ' to False before it opens.
        frmListPres.g_cerrar_lannerix = False
        frmListPres.ShowDialog(Me)

    End Sub

#End Region
#Region "AÑADIR/CAMBIAR FILA EN COMBO FECHA ENVIO / FORMA PAGO"
    Private Sub OnAddPaymentClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Once the budget has an order, no payment method can be added; the user is told to
            ' create a new budget instead.
            If g_presupuestoConPedido Then
                Msg(cMsgEsNecesarioCrearNuevoPresupuesto,
             cTituloImposibleCrearRegistro, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "Crear registro", 0, True)
                Exit Sub
            End If

            'Ids de las filas actualmente seleccionadas de las tablas de los combo (ayuda para volver a seleccionar fila).
            Dim selectedRowFPago As DataRowView = Me.CmbFPago.SelectedItem

            Dim frm = New frmAgregarFpago
            frm.Owner = Me
            frm.ShowDialog()

            Dim ds As New DataSet
            gg_ad = New OleDbDataAdapter("SELECT FPago.Id,FPago.Forma,FPago.Defecto FROM FPago WHERE IdProveedor=" & CStr(gg_id_cliente), gg_cnLanneRix)
            gg_ad.Fill(ds, cEstrTabla)
            ' rellenarComboFPago rebuilds the combo, which is why the selection has to be restored
            ' below.
            rellenarComboFPago()

            RemoveHandler CmbFPago.SelectedIndexChanged, AddressOf SaveComboSelection
            ' A g_fpagoSelecc other than -1 takes priority. Otherwise the row remembered earlier
            ' is found again by the text in its column 1; FindString matches on the start of the
            ' item text and returns -1, which clears the selection, when nothing matches.
            If g_fpagoSelecc <> -1 Then
                Me.CmbFPago.SelectedIndex = g_fpagoSelecc
            ElseIf selectedRowFPago IsNot Nothing Then
                Me.CmbFPago.SelectedIndex = Me.CmbFPago.FindString(selectedRowFPago.Row(1))
            End If
            ' The handler is reattached only after the selection is restored, so restoring it does
            ' not run SaveComboSelection.
            AddHandler CmbFPago.SelectedIndexChanged, AddressOf SaveComboSelection
        Catch ex As Exception
            escribirFicheroLog("Lannerix." & ex.TargetSite.Name & "/AddNewFPago: " & ex.ToString)
        End Try
    End Sub
    Private Sub OnAddShippingClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Same guard as for payment methods: budgets with an order cannot get new shipping
            ' methods.
            If g_presupuestoConPedido Then
                Msg(cMsgEsNecesarioCrearNuevoPresupuesto,
             cMsgImposibleCrearRegistro, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "Crear registro", 0, True)
                Exit Sub
            End If
            'Ids de las filas actualmente seleccionadas de las tablas de los combo (ayuda para volver a seleccionar fila).
            Dim selectedRowFEnvio As DataRowView = Me.CmbFEnvio.SelectedItem

            Dim frm = New frmAgregarFenvio
            frm.Owner = Me
            frm.ShowDialog()

            Dim ds As New DataSet
            gg_ad = New OleDbDataAdapter("SELECT * FROM FEnvio WHERE IdProveedor=" & CStr(gg_id_cliente), gg_cnLanneRix)
            gg_ad.Fill(ds, "FEnvio")
            ' rellenarcomboFEnvio rebuilds the shipping combo and loses its selection, so the
            ' selection is restored below with the handler detached.
            rellenarcomboFEnvio()

            RemoveHandler CmbFEnvio.SelectedIndexChanged, AddressOf SaveComboSelection
            ' g_fenvioSelecc wins when it is not -1; otherwise the previous row's column-1 text is
            ' looked up with FindString.
            If g_fenvioSelecc <> -1 Then
                Me.CmbFEnvio.SelectedIndex = g_fenvioSelecc
            ElseIf selectedRowFEnvio IsNot Nothing Then
                Me.CmbFEnvio.SelectedIndex = Me.CmbFEnvio.FindString(selectedRowFEnvio.Row(1))
            End If

            AddHandler CmbFEnvio.SelectedIndexChanged, AddressOf SaveComboSelection
        Catch ex As Exception
            escribirFicheroLog("Lannerix." & ex.TargetSite.Name & "/AddNewFEnvio: " & ex.ToString)
        End Try

    End Sub
#End Region
#Region "promociones"
    Private Sub OnAddPromotionClick(ByVal sender As Object, ByVal e As EventArgs) Handles addPromotionsButton.Click
        Try
            If g_presupuestoConPedido Then
                Msg("Esta acción no está permitida en el presupuesto actual",
                    "Nueva promoción", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, cMsgCreacionRegistro, 0, True)
                Exit Sub
            End If

            ' The current promotion index is saved before the dialog so it can be reselected after
            ' rellenarComboPromociones repopulates the list.
            g_PromocionSelecc = Me.FilterCombo.SelectedIndex

            Dim frm As New frmAgregarPromocion
            ' The dialog receives the current budget id through its public field before it is
            ' shown.
            frm.g_id_presupuesto = g_id_presupuesto
            frm.Owner = Me
            frm.ShowDialog()

            rellenarComboPromociones()

            ' The selection is restored only when both the saved index and the budget id are set.
            ' The handler is not detached here, so setting ValueBox runs
            ' txt_pem_importe_global_TextChanged with the promotion's integer discount.
            If (g_PromocionSelecc <> -1) AndAlso (g_id_presupuesto <> -1) Then
                Me.FilterCombo.SelectedIndex = g_PromocionSelecc
                Me.ValueBox.Text = soloEnteros(CType(Me.FilterCombo.SelectedItem, DtoItem).Dto)
            End If

        Catch ex As Exception
            escribirFicheroLog("Lannerix." & ex.TargetSite.Name & "/BtnPromociones: " & ex.ToString)
        End Try
    End Sub
#End Region

    Private Sub OnCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub
#Region "duplicar"

    ''' <summary>
    ''' Looks up the lock holder for a code from scheduled-task rows belonging to other users, then
    ''' counts other budgets with the same NPresupuesto. Duplicates are resolved through
    ''' frmPresupuestoDuplicado; otherwise the budget is saved directly. Finally, the totals shown
    ''' on the form are copied into properties.
    ''' </summary>
    Private Sub CheckDuplicateBudget(ByVal cod As String)
        Dim resp As Integer
        Dim ds As New DataSet
        Dim threshold As String = String.Empty
        Dim tmp As Object

        Try
            'si no existe, comprobar que no hay otro con el mismo id en estado modificación
            CurrentCommand = gg_cnLanneRix.CreateCommand()
            ' The code is bound as a parameter, while the current user id is concatenated so that
            ' the user's own rows are excluded.
            CurrentCommand.CommandText = "SELECT NumElementos from Tareasprogramadas WHERE codigo=? and idUsuario <>" & gg_id_usuario
            CurrentCommand.Parameters.Add(New OleDbParameter("codigo", OleDbType.VarChar)).Value = cod

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            tmp = CurrentCommand.ExecuteScalar()
            ' Null, DBNull and blank results all become 0 and set UserIdMissing, so the CInt below
            ' receives 0 instead of an empty value.
            If Not (tmp Is DBNull.Value) AndAlso Not (tmp Is Nothing) Then
                If (CStr(tmp).Trim().Length = 0) Then tmp = 0 : UserIdMissing = True
            ElseIf (tmp Is Nothing OrElse tmp Is DBNull.Value) Then
                tmp = 0 : UserIdMissing = True
            End If
            gg_usuario_bloqueo = registroBloqueado(CInt(tmp), "Presupuesto")
            If (gg_usuario_bloqueo.Trim().Length > 0) Then
            End If
            'comprobar que no hay otro presupuesto con la misma nueva referencia
            CurrentCommand = gg_cnLanneRix.CreateCommand()
            ' Excluding the current id keeps the budget from counting as a duplicate of itself.
            CurrentCommand.CommandText = "SELECT Count(*) FROM Presupuestos WHERE NPresupuesto=? and Id <>" & g_id_presupuesto
            CurrentCommand.Parameters.Add(New OleDbParameter("NPresupuesto", OleDbType.VarChar)).Value = cod
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            resp = CurrentCommand.ExecuteScalar()
            If resp > 0 Then
                Dim frmDup As New frmPresupuestoDuplicado(cod, gg_usuario_bloqueo)
                frmDup.codigo = cod
                frmDup.ShowDialog()
                ' Only these three answers show the progress panel and save; any other answer
                ' skips both, and only the property copy below still runs.
                If (frmDup.accion = frmPresupuestoDuplicado.DuplicadoResp.ActualizarPre _
                Or frmDup.accion = frmPresupuestoDuplicado.DuplicadoResp.ActualizarPre_Ped _
                    Or frmDup.accion = frmPresupuestoDuplicado.DuplicadoResp.Renombrar) Then
                    Me.WindowState = FormWindowState.Maximized
                    Me.BringToFront()
                    ' The panel is centred horizontally with its bottom edge at mid-height: a
                    ' 1000x800 form and a 400x200 panel give (300, 200).
                    Me.ContentPanel.Location = New Point((CInt(Me.Size.Width / 2 - Me.ContentPanel.Size.Width / 2)), (CInt(Me.Size.Height / 2 - Me.ContentPanel.Size.Height)))
                    Me.ContentPanel.Visible = True
                    Me.ContentPanel.BringToFront()
                    ' Refresh paints the panel before the save starts, since the save runs on this
                    ' thread and blocks repainting.
                    Me.Refresh()
                End If

                ' ActualizarPre and Renombrar save with the same message, while ActualizarPre_Ped
                ' uses another and then also generates factory orders. All three use
                ' frmDup.codigo, read back after the dialog, instead of cod.
                Select Case frmDup.accion
                    Case frmPresupuestoDuplicado.DuplicadoResp.ActualizarPre
                        crearNuevoPresupuestoBBDD(frmDup.codigo, cMsgNumeroDuplicado, False)
                    Case frmPresupuestoDuplicado.DuplicadoResp.ActualizarPre_Ped
                        crearNuevoPresupuestoBBDD(frmDup.codigo, cMsgPresupuestoDuplicado, False)
                        GenerateFactoryOrders(False)
                    Case frmPresupuestoDuplicado.DuplicadoResp.Renombrar
                        crearNuevoPresupuestoBBDD(frmDup.codigo, cMsgNumeroDuplicado, False)
                End Select
            Else
                ' No duplicate exists, so the panel is shown the same way and the budget is saved
                ' under cod directly.
                Me.WindowState = FormWindowState.Maximized
                Me.BringToFront()
                Me.ContentPanel.Location = New Point((CInt(Me.Size.Width / 2 - Me.ContentPanel.Size.Width / 2)), (CInt(Me.Size.Height / 2 - Me.ContentPanel.Size.Height)))
                Me.ContentPanel.Visible = True
                Me.ContentPanel.BringToFront()
                Me.Refresh()

                crearNuevoPresupuestoBBDD(cod, cMsgActualizarPresupuesto, False)
                ' This branch hides the panel again after saving; the duplicate branch leaves it
                ' as it is.
                Me.ContentPanel.Visible = False

            End If
            ' These copies run after either branch, including when the duplicate dialog saved
            ' nothing, so the properties always hold the values currently shown on the form.
            BaseAmount = Me.NotesBox.Text
            DiscountedAmount = Me.PathBox.Text
            BaseAmount2 = Me.AmountBox.Text
            RoundedTotal = Me.CodeBox.Text
            DiscountPercent = Me.ValueBox.Text

        Catch ex As Exception
            escribirFicheroLog("Lannerix." & ex.TargetSite.Name & "/Duplicar_presupuesto: " & ex.ToString)
        End Try

    End Sub
#End Region

End Class

End Namespace
