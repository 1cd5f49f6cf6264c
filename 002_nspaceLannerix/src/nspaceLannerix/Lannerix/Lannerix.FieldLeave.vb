' Event handlers for the budget editing form that run when fields lose focus or Enter is pressed.
' They look up client and commercial records, offer to create missing ones through modal dialogs,
' and write the chosen IDs or edited text back to the budget row keyed by g_id_presupuesto. All of
' them share gg_cnLanneRix, which is opened only when closed and then left open, along with gg_ad,
' CurrentCommand and the gg_id_cliente and gg_id_comercial globals. Handlers that open dialogs
' detach focus handlers first and attach them again afterwards, so the focus changes do not call
' them again. Exceptions are logged and swallowed.
Imports System.Data.OleDb
Imports App.Text
Imports DataLayer
Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form

    ''' <summary>
    ''' Resolves the client ID typed in _txtCliente to a PE_CLIENTES row and stores the result in
    ''' gg_id_cliente. If no row matches, it either resets the fields or offers to create the
    ''' client. In every branch the budget row is then updated and LoadCustomerData refreshes the
    ''' display.
    ''' </summary>
    Private Sub ClientNameLeave(sender As Object, e As EventArgs)

        Try

            Dim dsCliente As New DataSet

            ' Skips the lookup and the save while the text still equals _cachedClientDetail.
            If _cachedClientDetail = _txtCliente.Text Then Exit Sub


            ' OleDb binds parameters by position to the ? placeholders, so the name "@valor" has
            ' no effect; only the order of the added parameters matters.
            gg_ad = New OleDbDataAdapter("SELECT * FROM PE_CLIENTES WHERE IDCLIENTE = ?", gg_cnLanneRix)
            gg_ad.SelectCommand.Parameters.AddWithValue("@valor", _txtCliente.Text)
            gg_ad.Fill(dsCliente)

            ' Fill creates the table even when no rows match, so Tables(0) exists here and only
            ' the row count decides the branch.
            If dsCliente.Tables(0).Rows.Count = 0 Then

                ' An empty entry clears the selection: the ID becomes -1, the code box returns to
                ' "0" and AgreeCheck is locked unchecked.
                If _txtCliente.Text.Trim.Length = 0 Then

                    gg_id_cliente = -1
                    CustomerCodeTextBox.Text = "Seleccione..."
                    _txtCliente.Text = "0"
                    AgreeCheck.Checked = False
                    AgreeCheck.Enabled = False

                Else

                    CustomerCodeTextBox.Text = "Alta nuevo cliente..."

                    If DL_General.Msg("Cliente no encontrado, desea darlo de alta?", "0", DL_General.botones.YesNo, DL_General.iconos.Pregunta, DL_General.tipoMsg.msgGeneral, CustomerCodeTextBox.Text, 0, True) = Mensaje.respuesta.si Then

                        ' The new-client dialog opens with the unmatched text prefilled.
                        Dim frm As New frmAgregarCliente
                        frm.SearchInput.Text = _txtCliente.Text

                        If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then

                            gg_id_cliente = -1
                            CustomerCodeTextBox.Text = "Alta nuevo cliente..."
                            _txtCliente.Text = "Seleccione..."
                            AgreeCheck.Checked = False
                            AgreeCheck.Enabled = False
                        Else
                            ' gg_id_cliente is not assigned on this path, so the UPDATE below
                            ' writes whatever value it already holds.
                            _txtCliente.Text = frm.SearchInput.Text
                            AgreeCheck.Enabled = True
                        End If
                    Else
                        ' The user declined to create the client, so the selection is reset
                        ' exactly as on cancel.
                        gg_id_cliente = -1
                        CustomerCodeTextBox.Text = "Alta nuevo cliente..."
                        _txtCliente.Text = "Seleccione..."
                        AgreeCheck.Checked = False
                        AgreeCheck.Enabled = False
                    End If

                End If

            Else
                ' Only the first matching row is used; AgreeCheck is unchecked but made available
                ' for the new client.
                gg_id_cliente = dsCliente.Tables(0).Rows(0)("IDCLIENTE")
                AgreeCheck.Checked = False
                AgreeCheck.Enabled = True
            End If

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' The ID is concatenated into the SQL rather than bound, and -1 is written when no
            ' client was chosen. For example, gg_id_cliente 42 and g_id_presupuesto 7 give "UPDATE
            ' PE_PRESUPUESTOS SET ID_CLIENTE = 42,  ESPR = 1 WHERE IDPRESUP = 7". ESPR is set to 1
            ' on every save.
            CurrentCommand = New OleDbCommand("UPDATE PE_PRESUPUESTOS SET ID_CLIENTE = " & gg_id_cliente & ",  ESPR = 1 WHERE IDPRESUP = " & g_id_presupuesto, gg_cnLanneRix)
            CurrentCommand.ExecuteNonQuery()

            ' Runs after the UPDATE so the display reflects the stored client, including the -1
            ' reset case.
            LoadCustomerData()

        Catch e1 As Exception
            DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up a commercial by its NCOMCOM code from NotesTextBox, offers to create it when
    ''' missing, and stores the chosen ID on the budget as ID_COMERCIAL.
    ''' </summary>
    Private Sub SellerNameLeave(sender As Object, e As EventArgs)
        Try

            Dim dsComercial As New DataSet

            ' The lookup and the save are skipped while the code still equals _cachedNotesText.
            If _cachedNotesText = NotesTextBox.Text Then Exit Sub


            gg_ad = New OleDbDataAdapter("SELECT * FROM PE_COMERCIALES WHERE NCOMCOM = ?", gg_cnLanneRix)
            gg_ad.SelectCommand.Parameters.AddWithValue("@valor", NotesTextBox.Text)
            gg_ad.Fill(dsComercial)

            If dsComercial.Tables(0).Rows.Count = 0 Then

                If NotesTextBox.Text.Trim.Length = 0 Then

                    ' The two assignments run in order, so the box ends showing "Seleccione...".
                    gg_id_comercial = -1
                    NotesTextBox.Text = "Alta nuevo comercial..."
                    NotesTextBox.Text = "Seleccione..."

                ElseIf DL_General.Msg("Comercial no encontrado, desea darlo de alta?", "0", DL_General.botones.YesNo, DL_General.iconos.Pregunta, DL_General.tipoMsg.msgGeneral, "Seleccione...", 0, True) = Mensaje.respuesta.si Then
                    ' The new-commercial dialog starts with the typed code in its code field.
                    Dim frm As New frmAgregarComercial
                    frm.CodeTextBox.Text = NotesTextBox.Text

                    If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                        gg_id_comercial = -1
                        NotesTextBox.Text = "No asignado"
                        NotesTextBox.Text = "Seleccione..."
                    Else
                        ' The second assignment wins, so the box shows the dialog's name field;
                        ' gg_id_comercial is not assigned here.
                        NotesTextBox.Text = frm.CodeTextBox.Text
                        NotesTextBox.Text = frm.NameTextBox.Text
                    End If


                Else
                    ' When creation is declined the box ends showing "No asignado".
                    gg_id_comercial = -1
                    NotesTextBox.Text = "Seleccione..."
                    NotesTextBox.Text = "No asignado"
                End If


            Else
                ' With a match, the ID comes from the first row and the box ends showing
                ' NomComercial, because it is written last.
                gg_id_comercial = dsComercial.Tables(0).Rows(0)("IDComercial")
                NotesTextBox.Text = dsComercial.Tables(0).Rows(0)("NcomCom")
                NotesTextBox.Text = dsComercial.Tables(0).Rows(0)("NomComercial")
            End If

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' gg_id_comercial is concatenated, so -1 is stored when nothing was chosen.
            CurrentCommand = New OleDbCommand("UPDATE PE_PRESUPUESTOS SET ID_COMERCIAL = " & gg_id_comercial & ", ESPR = 1 WHERE IDPRESUP = " & g_id_presupuesto, gg_cnLanneRix)
            CurrentCommand.ExecuteNonQuery()

        Catch e1 As Exception
            DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same flow as SellerNameLeave, but it matches on NOMCOMERCIAL, compares against
    ''' _cachedClient, and leaves the code in the box on a match.
    ''' </summary>
    Private Sub SellerCodeLeave(sender As Object, e As EventArgs)
        Try


            Dim dsComercial As New DataSet

            If _cachedClient = NotesTextBox.Text Then Exit Sub


            gg_ad = New OleDbDataAdapter("SELECT * FROM PE_COMERCIALES WHERE NOMCOMERCIAL = ?", gg_cnLanneRix)
            gg_ad.SelectCommand.Parameters.AddWithValue("@valor", NotesTextBox.Text)
            gg_ad.Fill(dsComercial)

            If dsComercial.Tables(0).Rows.Count = 0 Then
                If NotesTextBox.Text.Trim.Length = 0 Then
                    gg_id_comercial = -1
                    NotesTextBox.Text = "No asignado"
                    NotesTextBox.Text = "Seleccione..."

                Else
                    ' Shown in the box while the yes/no question is open.
                    NotesTextBox.Text = "Alta nuevo comercial..."

                    If DL_General.Msg("Comercial no encontrado, desea darlo de alta?", "0", DL_General.botones.YesNo, DL_General.iconos.Pregunta, DL_General.tipoMsg.msgGeneral, "No asignado", 0, True) = Mensaje.respuesta.si Then
                        Dim frm As New frmAgregarComercial

                        frm.NameTextBox.Text = NotesTextBox.Text

                        If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            gg_id_comercial = -1
                            NotesTextBox.Text = "Seleccione..."
                            NotesTextBox.Text = "No asignado"
                        Else
                            NotesTextBox.Text = frm.CodeTextBox.Text
                            NotesTextBox.Text = frm.NameTextBox.Text
                        End If
                    Else
                        gg_id_comercial = -1
                        NotesTextBox.Text = "No asignado"
                        NotesTextBox.Text = "Seleccione..."
                    End If
                End If

            Else
                ' The box ends showing the NCOMCOM code of the first matching row.
                gg_id_comercial = dsComercial.Tables(0).Rows(0)("IDCOMERCIAL")
                NotesTextBox.Text = dsComercial.Tables(0).Rows(0)("NCOMCOM")

            End If

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' Writes the same ID_COMERCIAL and ESPR columns as SellerNameLeave.
            CurrentCommand = New OleDbCommand("UPDATE PE_PRESUPUESTOS SET ID_COMERCIAL = " & gg_id_comercial & ", ESPR = 1 WHERE IDPRESUP = " & g_id_presupuesto, gg_cnLanneRix)
            CurrentCommand.ExecuteNonQuery()

        Catch e1 As Exception
            DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves a new TERMINO (order number) for the current budget. An empty entry or a
    ''' duplicate restores BudgetCode.
    ''' </summary>
    Private Sub UserNameLeave(sender As Object, e As EventArgs)
        Try

            ' Both handlers are detached so the message box below does not fire this LostFocus
            ' handler again. The Finally block reattaches them on every exit path, including each
            ' Exit Sub.
            RemoveHandler PhoneTextBox.GotFocus, AddressOf CachePhoneText
            RemoveHandler PhoneTextBox.LostFocus, AddressOf UserNameLeave

            ' A budget ID of -1 means no budget is loaded, so nothing is validated or saved.
            If g_id_presupuesto = -1 Then Exit Sub


            If PhoneTextBox.Text.Trim.Length = 0 Then

                ' Blank input is not saved; the previous code is put back.
                PhoneTextBox.Text = BudgetCode

            Else

                ' Only a changed value is checked and saved.
                If BudgetCode <> PhoneTextBox.Text Then

                    Dim ds As New DataSet
                    ' The duplicate check is scoped to gg_id_usuario, which is concatenated, while
                    ' the typed number is bound to the ? parameter.
                    gg_ad = New OleDbDataAdapter("SELECT * FROM PE_PRESUPUESTOS WHERE TERMINO = ? AND ID = " & gg_id_usuario, gg_cnLanneRix)
                    gg_ad.SelectCommand.Parameters.AddWithValue("@valor", PhoneTextBox.Text)
                    gg_ad.Fill(ds, "PE_PRESUPUESTOS")
                    If ds.Tables("PE_PRESUPUESTOS").Rows.Count > 0 Then
                        DL_General.Msg("El número de pedido " & PhoneTextBox.Text & " ya existe en el sistema y no se puede asignar al presupuesto.", "Seleccione otro número", DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, "No asignado", 0, True)
                        ' The rejected number is replaced by BudgetCode and nothing is written.
                        PhoneTextBox.Text = BudgetCode
                        Exit Sub

                    End If

                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    ' The new order number is bound as a parameter, and the budget ID is
                    ' concatenated into the WHERE clause.
                    CurrentCommand = New OleDbCommand("UPDATE PE_PRESUPUESTOS SET TERMINO = ? WHERE IDPRESUP = " & g_id_presupuesto, gg_cnLanneRix)
                    CurrentCommand.Parameters.AddWithValue("@valor", PhoneTextBox.Text)
                    CurrentCommand.ExecuteNonQuery()

                End If


            End If

            Exit Sub

        Catch e1 As Exception
            DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
            Exit Sub
        Finally
            AddHandler PhoneTextBox.GotFocus, AddressOf CachePhoneText
            AddHandler PhoneTextBox.LostFocus, AddressOf UserNameLeave
        End Try

    End Sub


    ''' <summary>
    ''' Shared LostFocus handler for two text boxes. It picks the target column by control name and
    ''' saves the text only if it differs from that box's cached value.
    ''' </summary>
    Private Sub SaveFieldOnLeave(sender As Object, e As EventArgs)


        Dim tx As Control

        Dim updateSql As String
        updateSql = String.Empty
        Dim cachedText As String
        cachedText = String.Empty

        Try

            ' DirectCast throws if the sender is not a TextBox; the outer Catch logs that case.
            tx = DirectCast(sender, TextBox)

            ' Only these two control names map to a column and a cached value.
            Select Case tx.Name
                Case "_txtComercialNom"
                    updateSql = "NOMBRECOMERCIAL = ?"
                    cachedText = _cachedPieInformacion2Text
                Case "_txtComercial"
                    updateSql = "NCOMCOM = ?"
                    cachedText = _cachedDescription

            End Select

            If cachedText <> tx.Text Then
                ' Database errors get their own Catch, so they are logged separately from cast
                ' errors.
                Try
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    ' The column fragment comes from the Select Case above, and the text itself is
                    ' bound to its ? placeholder.
                    CurrentCommand = New OleDbCommand("UPDATE PE_PRESUPUESTOS SET " & updateSql & " WHERE IDPRESUP = " & g_id_presupuesto, gg_cnLanneRix)
                    CurrentCommand.Parameters.AddWithValue("@valor", tx.Text)
                    CurrentCommand.ExecuteNonQuery()
                Catch e1 As Exception
                    DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
                End Try

            End If

        Catch e1 As Exception
            DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the payment terms from NameTextBox and DatePicker.Text into CONDPAGO and CDTO0 inside
    ''' one transaction, so both columns change together or, after an OleDbException, neither does.
    ''' </summary>
    Private Sub SaveBudgetHeader(sender As Object, e As EventArgs)

        Dim tr As OleDbTransaction = Nothing

        Try

            ' Nothing is saved while the payment terms still equal _cachedNameText.
            If _cachedNameText = NameTextBox.Text Then Exit Sub


            If NameTextBox.Text.Trim.Length = 0 Then

                ' Blank payment terms are stored as "0"; the integer is converted implicitly to
                ' text.
                NameTextBox.Text = 0

            End If

            Try

                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                ' Each command is assigned tr before it executes, because OleDb refuses to run a
                ' command on a connection with a pending transaction unless the command is
                ' enlisted in it.
                tr = gg_cnLanneRix.BeginTransaction
                CurrentCommand = New OleDbCommand("UPDATE PE_PRESUPUESTOS SET CONDPAGO = ? WHERE IDPRESUP = " & g_id_presupuesto, gg_cnLanneRix)
                CurrentCommand.Parameters.AddWithValue("@valor", NameTextBox.Text)
                CurrentCommand.Transaction = tr
                CurrentCommand.ExecuteNonQuery()

                CurrentCommand = New OleDbCommand("UPDATE PE_PRESUPUESTOS SET CDTO0 = ? WHERE IDPRESUP = " & g_id_presupuesto, gg_cnLanneRix)
                CurrentCommand.Parameters.AddWithValue("@valor", DatePicker.Text)
                CurrentCommand.Transaction = tr
                CurrentCommand.ExecuteNonQuery()

                ' The commit is reached only after both updates succeed.
                tr.Commit()

            Catch e1 As OleDbException
                ' tr is still Nothing if the failure happened before BeginTransaction returned, so
                ' the check avoids calling Rollback on Nothing.
                If tr IsNot Nothing Then tr.Rollback()
                DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)

            Catch e1 As Exception
                DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)

            End Try

            Exit Sub

        Catch e1 As Exception
            DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Normalises the amount in CodeBox when it loses focus.
    ''' </summary>
    Private Sub FormatAmountOnLeave(sender As Object, e As EventArgs)
        Try
            If CodeBox.Text.Trim.Length = 0 Then
                ' Blank input becomes "0" and no formatting is applied.
                CodeBox.Text = 0
                Exit Sub
            End If
            ' IsNumeric follows the current culture. Numeric text is converted with CDec, rounded
            ' with redondeo to gg_decimales_importes places, and then passed through
            ' cambioSeparadorDec. Text that is not numeric goes only through cambioSeparadorDec.
            If IsNumeric(CodeBox.Text) Then
                CodeBox.Text = DL_General.cambioSeparadorDec(DL_General.redondeo(CDec(CodeBox.Text), gg_decimales_importes))
            Else
                CodeBox.Text = DL_General.cambioSeparadorDec(CodeBox.Text)
            End If

        Catch e1 As Exception
            DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Normalises ValueBox when it loses focus. Blank input becomes "0"; any other text passes
    ''' through cambioSeparadorDec and then soloEnteros.
    ''' </summary>
    Private Sub FormatIntegerOnLeave(sender As Object, e As EventArgs)
        Try
            If ValueBox.Text.Trim.Length = 0 Then
                ValueBox.Text = 0
                Exit Sub
            End If
            ValueBox.Text = DL_General.soloEnteros(DL_General.cambioSeparadorDec(ValueBox.Text))

        Catch e1 As Exception
            DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' When Enter is pressed in CustomerCodeTextBox, searches clients by name. With matches it
    ''' opens the search dialog; with none it offers creation. This path updates the form and then
    ''' calls LoadCustomerData, but it runs no UPDATE on PE_PRESUPUESTOS itself.
    ''' </summary>
    Private Sub SearchClientOnEnter(ByVal senderObject As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try
            ' Chr(Keys.Enter) is the carriage return character (13), so every other key is
            ' ignored.
            If e.KeyChar = Chr(Keys.Enter) Then

                Dim dsClienteC As New DataSet

                gg_ad = New OleDbDataAdapter("SELECT * FROM PE_CLIENTES WHERE NOMCOMERCIAL LIKE ?", gg_cnLanneRix)
                ' The text is wrapped in % for a substring match. For example, "sol" becomes
                ' "%sol%" and matches any name containing "sol".
                gg_ad.SelectCommand.Parameters.AddWithValue("@valor", "%" & CustomerCodeTextBox.Text & "%")
                gg_ad.Fill(dsClienteC, "PE_CLIENTES")

                If dsClienteC.Tables("PE_CLIENTES").Rows.Count > 0 Then

                    Dim frm As New frmBuscar

                    ' These globals are set before the search dialog opens.
                    gg_busca_nombre = CustomerCodeTextBox.Text
                    gg_busca_por = "Clientes"

                    ' The LostFocus handlers are detached because the modal dialog takes focus
                    ' away from both boxes. Without this they would run against half-updated
                    ' values.
                    RemoveHandler CustomerCodeTextBox.LostFocus, AddressOf ValidateClientEntry
                    RemoveHandler _txtCliente.LostFocus, AddressOf ClientNameLeave

                    frm.ShowDialog()

                    ' Fill appends to an existing table, so the name-search rows are cleared
                    ' first; otherwise they would be counted in the ID check below.
                    dsClienteC.Clear()

                    ' The dialog's result is read back through gg_id_cliente. If it is -1, or no
                    ' row has that ID, the else branch resets the fields.
                    gg_ad = New OleDbDataAdapter("SELECT * FROM PE_CLIENTES WHERE IDCLIENTE = " & gg_id_cliente, gg_cnLanneRix)
                    gg_ad.Fill(dsClienteC, "PE_CLIENTES")

                    If dsClienteC.Tables("PE_CLIENTES").Rows.Count > 0 Then

                        CustomerCodeTextBox.Text = dsClienteC.Tables("PE_CLIENTES").Rows(0)("NOMCOMERCIAL").ToString.Trim

                        _txtCliente.Text = dsClienteC.Tables("PE_CLIENTES").Rows(0)("IDCLIENTE").ToString.Trim
                    Else
                        gg_id_cliente = -1
                        CustomerCodeTextBox.Text = "Alta nuevo cliente..."
                        _txtCliente.Text = "Seleccione..."
                        AgreeCheck.Checked = False
                        AgreeCheck.Enabled = False

                    End If

                    AddHandler CustomerCodeTextBox.LostFocus, AddressOf ValidateClientEntry
                    AddHandler _txtCliente.LostFocus, AddressOf ClientNameLeave


                Else

                    ' Handlers are detached here too, because the question and creation dialogs
                    ' also move focus.
                    RemoveHandler CustomerCodeTextBox.LostFocus, AddressOf ValidateClientEntry
                    RemoveHandler _txtCliente.LostFocus, AddressOf ClientNameLeave

                    If DL_General.Msg("Cliente no encontrado, desea darlo de alta?", "0", DL_General.botones.YesNo, DL_General.iconos.Pregunta, DL_General.tipoMsg.msgGeneral, "Seleccione...", 0, True) = Mensaje.respuesta.si Then

                        Dim frm As New frmAgregarCliente

                        ' The typed name goes into the dialog's code field, and SearchInput starts
                        ' as "Seleccione...".
                        frm.CodeTextBox.Text = CustomerCodeTextBox.Text.Trim
                        frm.SearchInput.Text = "Seleccione..."

                        If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then

                            gg_id_cliente = -1
                            CustomerCodeTextBox.Text = "Alta nuevo cliente..."
                            _txtCliente.Text = "Seleccione..."
                            AgreeCheck.Checked = False
                            AgreeCheck.Enabled = False

                        Else

                            ' Only the text box is updated here, from the dialog's SearchInput;
                            ' gg_id_cliente is not assigned on this path.
                            _txtCliente.Text = frm.SearchInput.Text

                        End If
                    Else
                        gg_id_cliente = -1
                        CustomerCodeTextBox.Text = "Alta nuevo cliente..."
                        _txtCliente.Text = "Seleccione..."
                        AgreeCheck.Checked = False
                        AgreeCheck.Enabled = False

                    End If

                    AddHandler CustomerCodeTextBox.LostFocus, AddressOf ValidateClientEntry
                    AddHandler _txtCliente.LostFocus, AddressOf ClientNameLeave

                End If

                ' Runs after either path has settled the client fields.
                LoadCustomerData()

            End If

        Catch e1 As Exception
            ' Removing before adding keeps each handler attached exactly once, whether the
            ' exception happened before or after they were reattached.
            RemoveHandler CustomerCodeTextBox.LostFocus, AddressOf ValidateClientEntry
            RemoveHandler _txtCliente.LostFocus, AddressOf ClientNameLeave
            AddHandler CustomerCodeTextBox.LostFocus, AddressOf ValidateClientEntry
            AddHandler _txtCliente.LostFocus, AddressOf ClientNameLeave
            DL_General.escribirFicheroLog("Error en " & e1.TargetSite.Name & ": " & e1.ToString)
        End Try


    End Sub


End Class
End Namespace
