' Saves and deletes client records for this form through the shared OleDb connection
' gg_cnLanneRix, the shared adapter gg_ad, the shared command gg_cm and the global client id
' gg_id_cliente. SaveClient checks two required inputs and looks up the typed code. It then either
' updates the record of the client currently loaded or inserts a new one under a fresh id, and
' mirrors the id and the first three values into ClientList. DeleteClient builds a detail text
' from rows related to the selected client, then runs two deletes in one transaction and reloads
' the list. Both methods share the _fieldsCleared flag: DeleteClient sets it when the list
' empties, and SaveClient reads it to tell a fresh entry from an edit.
Imports System.Math
Imports DataLayer.DL_General
Imports nspaceLannerix.AppStrings
Imports nspaceLannerix.AppGlobals
Imports nspaceLannerix.AppGlobals.AppData
Imports RichTextBoxLinks
Imports System.Windows.Forms
Imports System.String

Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the data was saved or the caller may move on, and False when it must stay.
    ''' With preguntar True, a failed check becomes a Yes/No question, so the answer picks the
    ''' result. Otherwise an alert is shown and the result is False. preguntar defaults to False,
    ''' because Nothing converts to False for a Boolean. Any exception is logged and gives False.
    ''' </summary>
    Private Function SaveClient(Optional ByVal preguntar As Boolean = Nothing) As Boolean
        Try
            Dim p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, p11, p12 As String
            Dim i1, i2, i3, i4, i5, i6 As Integer
            Dim idString As String
            Dim ds As New DataSet
            'comprobamos nulos
            Dim varNulos As Boolean = False
            ' Both inputs are checked before anything returns, so each empty one gets its own
            ' marker on Validator in one pass. A filled input has its marker reset.
            If CodeTextBox.Text.Trim.Length = 0 Then
                Validator.SetError(CodeTextBox, SqlTexts.GetText(741581579))
                varNulos = True
            Else
                Validator.SetError(CodeTextBox, TitleTexts.GetText(741581151))
            End If
            If SearchInput.Text.Trim.Length = 0 Then
                Validator.SetError(SearchInput, CaptionTexts.GetText(741581568))
                varNulos = True
            Else
                Validator.SetError(SearchInput, MiscTexts.GetText(741581125))
            End If
            ' Missing required input never reaches the database. Both the question form and the
            ' alert form end here.
            If varNulos Then
                If preguntar Then
                    If Msg(MessageTexts.GetText(741581599), ConfigTexts.GetText(741581600), botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral, QueryTexts.GetText(741581135), 0, True) = Mensaje.respuesta.si Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Msg(MiscTexts.GetText(741581586), PromptTexts.GetText(741581770), botones.OKOnly, iconos.Alerta, tipoMsg.msgGeneral, LabelTexts.GetText(741581126), 0, True)
                End If
                Return False
            End If
            'comprobamos si existe registro
            gg_ad = New OleDb.OleDbDataAdapter(CaptionTexts.GetText(741581569) & CodeTextBox.Text.Replace("'", "''") & MiscTexts.GetText(741581176), gg_cnLanneRix)
            ' The adapter's query text ends with the untrimmed code, with every single quote
            ' doubled. Any row filled into ds means a record with this code already exists.
            gg_ad.Fill(ds, SqlTexts.GetText(741581576))
            If ds.Tables(MiscTexts.GetText(741581097)).Rows.Count > 0 Then
                ' _fieldsCleared is set by DeleteClient after it empties the inputs, so in that
                ' state a match means the typed code is already taken by another client. It is not
                ' an edit of the current one.
                If _fieldsCleared Then
                    If preguntar Then
                        If Msg(MiscTexts.GetText(741581587) & CodeTextBox.Text.Trim & ConfigTexts.GetText(741581630), ConfigTexts.GetText(741581600), botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral, QueryTexts.GetText(741581135), 0, True) = Mensaje.respuesta.si Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Msg(MiscTexts.GetText(741581587) & CodeTextBox.Text.Trim & ConfigTexts.GetText(741581628), ConfigTexts.GetText(741581600), botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, QueryTexts.GetText(741581135), 0, True)
                        CodeTextBox.SelectAll()
                        CodeTextBox.Focus()
                        Return False
                    End If
                Else
                    ' Otherwise the match is taken as the client being edited, and the user
                    ' confirms the update. Answering No returns True at once and leaves
                    ' _hasPendingChanges as it was.
                    If Msg(CaptionTexts.GetText(741581599) & SearchInput.Text.Trim & LabelTexts.GetText(741581163) & CommentInput.Text.Trim & SqlTexts.GetText(741581575), PromptTexts.GetText(741581770), botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral, LabelTexts.GetText(741581126), 0, True) = Mensaje.respuesta.si Then
                        p1 = CodeTextBox.Text.Trim
                        p2 = SearchInput.Text.Trim
                        p3 = CommentInput.Text.Trim
                        p4 = EmailTextBox.Text.Trim
                        p5 = PhoneTextBox.Text.Trim
                        p6 = NotesInput.Text.Trim
                        p7 = RemarksTextBox.Text.Trim
                        p8 = CodeInput.Text.Trim
                        p9 = AddressInput.Text.Trim
                        p10 = PhoneInput.Text.Trim
                        p11 = FaxInput.Text.Trim
                        p12 = AddressTextBox.Text.Trim
                        ' A combo with no selected value makes this conversion throw. The outer
                        ' Catch then logs it and returns False before any command is built.
                        i1 = CInt(CountryCombo.SelectedValue.ToString)
                        i2 = CInt(StateCombo.SelectedValue.ToString)
                        i3 = CInt(SalesRepCombo.SelectedValue.ToString)
                        i4 = CInt(CityCombo.SelectedValue.ToString)
                        i5 = CInt(CategoryCombo.SelectedValue.ToString)
                        i6 = CInt(TypeCombo.SelectedValue.ToString)
                        'modificamos datos
                        If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                        gg_cm = gg_cnLanneRix.CreateCommand()

                        ' OleDb binds parameters by position, not by name, so the order of these
                        ' Add calls must match the placeholder order in the command text. p12
                        ' comes fourth here, and gg_id_cliente, the id of the loaded client, comes
                        ' last.
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MiscTexts.GetText(741581614), OleDb.OleDbType.VarChar)).Value = p1
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetText(741581595), OleDb.OleDbType.VarChar)).Value = p2
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(LabelTexts.GetText(741581607), OleDb.OleDbType.VarChar)).Value = p3
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetText(741581773), OleDb.OleDbType.VarChar)).Value = p12
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetText(741581592), OleDb.OleDbType.VarChar)).Value = p4
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(LabelTexts.GetText(741581604), OleDb.OleDbType.VarChar)).Value = p5
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MiscTexts.GetText(741581611), OleDb.OleDbType.VarChar)).Value = p6
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetText(741581593), OleDb.OleDbType.Integer)).Value = i1
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetText(741581594), OleDb.OleDbType.Integer)).Value = i2
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetText(741581571), OleDb.OleDbType.VarChar)).Value = p10
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetText(741581769), OleDb.OleDbType.VarChar)).Value = p11
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetText(741581590), OleDb.OleDbType.Integer)).Value = i3
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetText(741581593), OleDb.OleDbType.Integer)).Value = i4
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetText(741581569), OleDb.OleDbType.VarChar)).Value = p7
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetText(741581766), OleDb.OleDbType.VarChar)).Value = p8
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetText(741581588), OleDb.OleDbType.VarChar)).Value = p9
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(LabelTexts.GetText(741581630), OleDb.OleDbType.Integer)).Value = i5
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetText(741581624), OleDb.OleDbType.Integer)).Value = i6
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetText(741581767), OleDb.OleDbType.Integer)).Value = gg_id_cliente
                        gg_cm.CommandText = PromptTexts.GetText(741581762)
                        gg_cm.ExecuteNonQuery()
                        ' The parameters are cleared so the shared gg_cm carries none of this
                        ' update's values into later use.
                        gg_cm.Parameters.Clear()

                        ' Subitem 0 of a row holds the id, and subitems 1 to 3 hold the code and
                        ' the next two values, the same layout the insert branch builds. A
                        ' selected row is required. Without one, the exception comes after the
                        ' update has already run, and the method returns False.
                        ClientList.SelectedItems(0).SubItems(1).Text = p1
                        ClientList.SelectedItems(0).SubItems(2).Text = p2
                        ClientList.SelectedItems(0).SubItems(3).Text = p3
                        ClientList.Items(ClientList.FindItemWithText(p1).Index).Selected = True
                    Else
                        Return True
                    End If
                End If
            Else
                idString = TitleTexts.GetText(741581151)
                idString = SearchInput.Text.Trim
                ' The description shown in the insert question is the trimmed SearchInput text,
                ' plus a separator and the comment only when the comment is not blank.
                If CommentInput.Text.Trim.Length > 0 Then
                    idString = idString & QueryTexts.GetText(741581278) & CommentInput.Text.Trim
                End If
                If Msg(ErrorTexts.GetText(741581792) & idString & CaptionTexts.GetText(741581591), CaptionTexts.GetText(741581588), botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral, SqlTexts.GetText(741581131), 0, True) = Mensaje.respuesta.si Then
                    p1 = CodeTextBox.Text.Trim
                    p2 = SearchInput.Text.Trim
                    p3 = CommentInput.Text.Trim
                    p4 = EmailTextBox.Text.Trim
                    p5 = PhoneTextBox.Text.Trim
                    p6 = NotesInput.Text.Trim
                    p7 = RemarksTextBox.Text.Trim
                    p8 = CodeInput.Text.Trim
                    p9 = AddressInput.Text.Trim
                    p10 = PhoneInput.Text.Trim
                    p11 = FaxInput.Text.Trim
                    p12 = AddressTextBox.Text.Trim
                    i1 = CInt(CountryCombo.SelectedValue.ToString)
                    i2 = CInt(StateCombo.SelectedValue.ToString)
                    i3 = CInt(SalesRepCombo.SelectedValue.ToString)
                    i4 = CInt(CityCombo.SelectedValue.ToString)
                    i5 = CInt(CategoryCombo.SelectedValue.ToString)
                    i6 = CInt(TypeCombo.SelectedValue.ToString)

                    ' gg_id_cliente is replaced by the value from getMaxID. The new record and its
                    ' list row share this id, and later updates through the branch above target
                    ' it.
                    gg_id_cliente = getMaxID(ConfigTexts.GetText(741581623), MessageTexts.GetText(741581146), gg_cnLanneRix)
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    gg_cm = gg_cnLanneRix.CreateCommand()
                    ' The order is again positional, but here the id is the first parameter, while
                    ' in the update it is the last. The remaining values follow the same sequence
                    ' as in the update.
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetText(741581589), OleDb.OleDbType.Integer)).Value = gg_id_cliente
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetText(741581786), OleDb.OleDbType.VarChar)).Value = p1
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetText(741581770), OleDb.OleDbType.VarChar)).Value = p2
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetText(741581587), OleDb.OleDbType.VarChar)).Value = p3
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetText(741581604), OleDb.OleDbType.VarChar)).Value = p12
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetText(741581769), OleDb.OleDbType.VarChar)).Value = p4
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetText(741581584), OleDb.OleDbType.VarChar)).Value = p5
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetText(741581785), OleDb.OleDbType.VarChar)).Value = p6
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetText(741581765), OleDb.OleDbType.Integer)).Value = i1
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetText(741581781), OleDb.OleDbType.Integer)).Value = i2
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetText(741581815), OleDb.OleDbType.VarChar)).Value = p10
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetText(741581603), OleDb.OleDbType.VarChar)).Value = p11
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetText(741581763), OleDb.OleDbType.Integer)).Value = i3
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetText(741581779), OleDb.OleDbType.Integer)).Value = i4
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetText(741581812), OleDb.OleDbType.VarChar)).Value = p7
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetText(741581600), OleDb.OleDbType.VarChar)).Value = p8
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetText(741581760), OleDb.OleDbType.VarChar)).Value = p9
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetText(741581615), OleDb.OleDbType.Integer)).Value = i5
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetText(741581606), OleDb.OleDbType.Integer)).Value = i6
                    gg_cm.CommandText = QueryTexts.GetText(741581777)
                    gg_cm.ExecuteNonQuery()
                    gg_cm.Parameters.Clear()
                    ' The new row gets the same column layout as an updated row. It is scrolled
                    ' into view and selected so it becomes the current client.
                    Dim lvi As ListViewItem
                    lvi = New ListViewItem
                    lvi.Text = CType(gg_id_cliente, String)
                    lvi.SubItems.Add(p1)
                    lvi.SubItems.Add(p2)
                    lvi.SubItems.Add(p3)
                    ClientList.Items.Add(lvi)
                    lvi.EnsureVisible()
                    lvi.Selected = True
                End If
            End If
            ' Reached after a successful update or insert, and also when the insert question is
            ' answered No. In each of these cases pending changes are marked as handled and True
            ' is returned.
            Me._hasPendingChanges = False
            Return True
        Catch ex As Exception
            ' The log line joins a text-table prefix, the name of the method that threw, a
            ' separator and the full exception text.
            escribirFicheroLog(ErrorTexts.GetText(741581138) & ex.TargetSite.Name & CaptionTexts.GetText(741581152) & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Requires a selected row in ClientList. Its subitem 0 text is the client id, appended as is
    ''' to the lookup and delete queries. The lookup and message building come before the Try, so a
    ''' failure there reaches the caller. Only the confirmed delete is caught and logged.
    ''' </summary>
    Private Sub DeleteClient()
        Dim indice As Integer
        Dim idString As String
        idString = ClientList.SelectedItems(0).SubItems(0).Text 'obtiene id de la fila (cliente seleccionado)
        indice = ClientList.SelectedItems(0).Index    'obtiene el indice del id del cliente
        Dim dt As DataSet
        Dim trans As OleDb.OleDbTransaction = Nothing
        dt = New DataSet
        gg_ad = New OleDb.OleDbDataAdapter(CaptionTexts.GetText(741581598) & idString, gg_cnLanneRix)
        gg_ad.Fill(dt, MessageTexts.GetText(741581597))
        Dim DLString As String = String.Empty
        Dim strNohayFacturas As String = String.Empty
        Dim dr As DataRow
        ' The detail text depends on how many rows the lookup returned. Zero rows give a message
        ' with the client name. One row inserts a column of that row. More than one joins a
        ' segment per row, so three rows give three segments in strNohayFacturas.
        If dt.Tables(MessageTexts.GetText(741581597)).Rows.Count = 0 Then
            DLString = QueryTexts.GetText(741581772) & SearchInput.Text & PromptTexts.GetText(741581768)
        ElseIf dt.Tables(ErrorTexts.GetText(741581801)).Rows.Count = 1 Then
            DLString = MiscTexts.GetText(741581585) & dt.Tables(ConfigTexts.GetText(741581629)).Rows(0).Item(SqlTexts.GetText(741581158)) & ErrorTexts.GetText(741581798) & ErrorTexts.GetText(741581799) & ErrorTexts.GetText(741581796) & SearchInput.Text & LabelTexts.GetText(741581606)
        ElseIf dt.Tables(MiscTexts.GetText(741581615)).Rows.Count > 1 Then
            For Each dr In dt.Tables(SqlTexts.GetText(741581572)).Rows
                strNohayFacturas = strNohayFacturas & SqlTexts.GetText(741581573) & dr(CaptionTexts.GetText(741581597)) & QueryTexts.GetText(741581770)
            Next
            DLString = MiscTexts.GetText(741581610) & strNohayFacturas & PromptTexts.GetText(741581766) & SearchInput.Text & QueryTexts.GetText(741581771)
        End If
        ' The detail text goes to Msg with msgConCajaInfo. Any answer other than Yes leaves the
        ' data untouched.
        If Msg(LabelTexts.GetText(741581603), TitleTexts.GetText(741581577), botones.YesNo, iconos.Eliminar, tipoMsg.msgConCajaInfo, DLString, 0, True) = Mensaje.respuesta.si Then
            Try
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                ' Both deletes run on one transaction. If the second fails, the rollback in the
                ' Catch also undoes the first.
                trans = gg_cnLanneRix.BeginTransaction()
                gg_cm = New OleDb.OleDbCommand(PromptTexts.GetText(741581767) & idString, gg_cnLanneRix)
                gg_cm.Transaction = trans
                gg_cm.ExecuteNonQuery()
                gg_cm = New OleDb.OleDbCommand(CaptionTexts.GetText(741581592) & idString, gg_cnLanneRix)
                gg_cm.Transaction = trans
                gg_cm.ExecuteNonQuery()
                trans.Commit()
                ' trans is set to Nothing right after Commit. An exception from the reload or the
                ' reselection below then skips the Rollback, which must not run on a committed
                ' transaction.
                trans = Nothing
                ' After the reload, an empty list means no client is left to show. Every input is
                ' reset to a text-table value, and _fieldsCleared tells SaveClient that the next
                ' save is a fresh entry.
                LoadCustomers(False, SqlTexts.GetText(741581131))
                If ClientList.Items.Count = 0 Then
                    CodeTextBox.Text = MiscTexts.GetText(741581125)
                    SearchInput.Text = MessageTexts.GetText(741581149)
                    CommentInput.Text = SqlTexts.GetText(741581131)
                    EmailTextBox.Text = TitleTexts.GetText(741581151)
                    PhoneTextBox.Text = CaptionTexts.GetText(741581123)
                    NotesInput.Text = MiscTexts.GetText(741581125)
                    RemarksTextBox.Text = MessageTexts.GetText(741581149)
                    CodeInput.Text = SqlTexts.GetText(741581131)
                    AddressInput.Text = TitleTexts.GetText(741581151)
                    PhoneInput.Text = CaptionTexts.GetText(741581123)
                    FaxInput.Text = MiscTexts.GetText(741581125)
                    AddressTextBox.Text = MessageTexts.GetText(741581149)
                    Me._fieldsCleared = True
                    Return
                End If
                ' The saved index indice points to the row just below the deleted one. Deleting
                ' index 3 selects index 2, while deleting index 0 selects the new first row.
                If indice = 0 Then
                    ClientList.Items(indice).Selected = True
                Else
                    ClientList.Items(indice - 1).Selected = True
                End If
            Catch ex As Exception
                    ' Rollback runs only while the transaction is still open, meaning a delete
                    ' failed before Commit.
                    If trans IsNot Nothing Then trans.Rollback()
                    escribirFicheroLog(MessageTexts.GetText(741581121) & ex.TargetSite.Name & LabelTexts.GetText(741581163) & ex.ToString)
            End Try
        End If 'end if return value si
    End Sub

End Class
End Namespace
