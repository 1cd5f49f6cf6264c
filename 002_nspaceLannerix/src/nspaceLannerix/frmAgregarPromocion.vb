' Maintains the promotion records in the Promociones table over the shared OleDb connection, and
' hands a chosen promotion back to the form that owns this one. dataLoad fills a shared DataSet
' and rebuilds the list view from it. Selecting an item runs loadData, which re-queries the table,
' copies the row into the text boxes and stores its ID in EditState. ejecutarAccion then issues an
' UPDATE when EditState holds an ID, or an INSERT when it is empty; both it and eliminar reload
' the list afterwards. ProcessCmdKey routes Enter, Delete, F5 and Escape to these actions, and
' accionCierre decides how the form closes.
Imports System.Data.OleDb
Imports App.Text

Namespace nspaceLannerix
Public Class frmAgregarPromocion
    ''' <summary>
    ''' Shared by every instance of the form and replaced wholesale by dataLoad and loadData, so the
    ''' duplicate-description check in ejecutarAccion sees whatever the last reload fetched.
    ''' </summary>
    Friend Shared DataSet As New DataSet
    ''' <summary>
    ''' Mode flag read by ejecutarAccion: an empty string means insert, and any other value (the
    ''' selected promotion's ID as text) means update. The Load handler overwrites the initial value
    ''' with "".
    ''' </summary>
    Friend Shared EditState As String = New String(CType("abierto", Char()))
    ''' <summary>
    ''' Set True after each successful save or delete. Nothing in this form resets it, and because
    ''' it is Shared it carries over to later openings of the form.
    ''' </summary>
    Friend Shared DataChanged As Boolean = False
    ''' <summary>
    ''' Chooses the DialogResult in cerrarFormulario; Load and Escape set it to "salir", while
    ''' abrirEntregaCuenta sets a value that cerrarFormulario does not map.
    ''' </summary>
    Dim accionCierre As String = "lstPromocion"
    Friend Shared DefaultStatus As String = "No hay acción seleccionada"
    ''' <summary>
    ''' Budget ID passed to the owner's cargarEntregaCuenta after an update; it stays -1 unless the
    ''' caller sets it.
    ''' </summary>
    Public g_id_presupuesto As Integer = -1

    ''' <summary>
    ''' Returning False in every case lets the key continue through normal processing, so the
    ''' focused control still receives it after the action has run.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Escape
                ' Both branches pick "salir", so Escape always ends in DialogResult.Yes whether or
                ' not anything was saved.
                If DataChanged = True Then
                    accionCierre = "salir"

                Else
                    accionCierre = "salir"

                End If
                cerrarFormulario()
            Case Keys.F5
                cleanForm()
            Case Keys.Delete
                If PromotionListView.Focused = True Then
                    eliminar()
                End If
            Case Keys.Enter
                ' Enter in any of the three input boxes saves; Enter on the list instead returns
                ' the selected promotion to the owner and closes.
                If DescriptionTextBox.Focused Or DiscountTextBox.Focused Or AmountTextBox.Focused Then
                    ejecutarAccion()
                Else
                    If PromotionListView.Focused = True Then
                        abrirEntregaCuenta()
                    End If
                End If
        End Select
        Return False
    End Function

    Private Sub frmAgregarPromocion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            DataLayer.DL_General.traducir(Me)
            ' The list is filled before the fields are set, so it is populated when the form first
            ' appears.
            dataLoad()

            DescriptionTextBox.Focus()
            ' Non-empty text keeps the TextChanged handler from clearing EditState here; EditState
            ' is then cleared explicitly so the form starts in insert mode.
            DescriptionTextBox.Text = "0"
            DiscountTextBox.Text = "0"
            EditState = ""
            accionCierre = "salir"
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmEntregaCta_Load" & ex.TargetSite.Name & " - Error-> " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reloads promotions into the shared DataSet and rebuilds the list in ID_PROMOCIONES order.
    ''' </summary>
    Private Sub dataLoad()
        Try
            ' Detaching first keeps Items.Clear and the adds below from raising
            ' SelectedIndexChanged into loadData while the list is half built; the handler is
            ' attached again at the end.
            RemoveHandler PromotionListView.SelectedIndexChanged, AddressOf loadData
            DataSet = New DataSet
            SharedState.gg_adDto = New OleDbDataAdapter(New OleDbCommand("SELECT * FROM Promociones ORDER BY ID_PROMOCIONES", SharedState.gg_cnLanneRix))
            SharedState.gg_adDto.Fill(DataSet, "Promociones")

            'Traducir 
            For Each row As DataRow In DataSet.Tables("Promociones").Rows
                ' Fills the TRADUCIDO column in memory only; no command here writes it back.
                row.Item("TRADUCIDO") = DataLayer.DL_General.traducir(row.Item("NOMBRE").ToString)
            Next

            PromotionListView.Items.Clear()
            For Each row As DataRow In DataSet.Tables("Promociones").Rows
                Dim elemento As New ListViewItem
                elemento.Text = row("DESCRIPCION")
                elemento.SubItems.Add(DataLayer.DL_General.soloEnteros(row("DTO")))
                elemento.SubItems.Add(DataLayer.DL_General.soloEnteros(row("IMPORTE")))
                ' Tag holds the primary key, which loadData, ejecutarAccion and eliminar use for
                ' lookups instead of the list position.
                elemento.Tag = row("ID_PROMOCIONES")
                PromotionListView.Items.Add(elemento)
            Next
            AddHandler PromotionListView.SelectedIndexChanged, AddressOf loadData

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("dataLoad  - Error-> " & ex.TargetSite.Name & " - Error-> " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the whole table from the database on each selection change instead of reading the
    ''' cached DataSet, so a promotion deleted elsewhere since the last reload is detected.
    ''' </summary>
    Private Sub loadData(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PromotionListView.SelectedIndexChanged
        Try
            DescriptionTextBox.Enabled = True
            DiscountTextBox.Enabled = True
            TitleLabel.Text = "0"

            Dim selectedid As Integer = -1
            ' SelectedIndexChanged also fires when the selection is emptied, for example by
            ' cleanForm. SelectedItems(0) then throws and the Catch logs it, leaving the boxes
            ' enabled and TitleLabel at "0".
            selectedid = PromotionListView.SelectedItems(0).Index
            Dim selectedValue As Object = PromotionListView.SelectedItems(0).Tag

            DataSet = New DataSet
            SharedState.gg_adDto = New OleDbDataAdapter(New OleDbCommand("SELECT * FROM Promociones ORDER BY ID_PROMOCIONES", SharedState.gg_cnLanneRix))
            SharedState.gg_builderDto = New OleDbCommandBuilder(SharedState.gg_adFPago)
            SharedState.gg_adDto.Fill(DataSet, "Promociones")

            'Traducir 
            For Each row As DataRow In DataSet.Tables("Promociones").Rows
                row.Item("TRADUCIDO") = DataLayer.DL_General.traducir(row.Item("NOMBRE").ToString)
            Next

            RemoveHandler PromotionListView.SelectedIndexChanged, AddressOf loadData

            If DataSet.Tables("Promociones").Rows.Count > 0 Then
                ' The filter expression is built from the Tag value; for example, a Tag of 7 gives
                ' ID_PROMOCIONES=7.
                Dim row() As DataRow = DataSet.Tables("Promociones").Select("ID_PROMOCIONES=" & selectedValue)
                If row.Length = 0 Then
                    DataLayer.DL_General.Msg("El registro seleccionado ya fue borrado", "Atención!", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    ' The handler was already detached above. Exit Sub skips the AddHandler at the
                    ' end, so the AddHandler after this rebuild is the one that reattaches it.
                    RemoveHandler PromotionListView.SelectedIndexChanged, AddressOf loadData
                    ' The list is rebuilt from the fresh data so that the vanished item disappears
                    ' from it.
                    PromotionListView.Items.Clear()
                    For Each rows As DataRow In DataSet.Tables("Promociones").Rows
                        Dim elemento As New ListViewItem
                        elemento.Text = rows("DESCRIPCION")
                        elemento.SubItems.Add(DataLayer.DL_General.soloEnteros(rows("DTO")))
                        elemento.SubItems.Add(DataLayer.DL_General.soloEnteros(rows("IMPORTE")))
                        elemento.Tag = rows("ID_PROMOCIONES")
                        PromotionListView.Items.Add(elemento)
                    Next
                    AddHandler PromotionListView.SelectedIndexChanged, AddressOf loadData

                    DescriptionTextBox.Enabled = True
                    DescriptionTextBox.Text = ""
                    DiscountTextBox.Enabled = True
                    DiscountTextBox.Text = ""
                    TitleLabel.Text = ""
                    ' Clearing EditState returns the form to insert mode, so a later Enter cannot
                    ' update a row that no longer exists.
                    EditState = ""
                    Exit Sub

                Else
                    ' The row matched by ID above is shown, so the list and the table may differ
                    ' in order.
                    DescriptionTextBox.Text = row(0)("Descripcion").ToString
                    DiscountTextBox.Text = DataLayer.DL_General.soloEnteros(row(0)("DTO").ToString)
                    AmountTextBox.Text = DataLayer.DL_General.soloEnteros(row(0)("IMPORTE").ToString)
                    ' The selected ID puts the form in edit mode.
                    EditState = row(0)("ID_PROMOCIONES").ToString
                End If
            Else
                ' Reached when the table has no rows at all.
                PromotionListView.Items.Clear()
                DescriptionTextBox.Enabled = True
                DescriptionTextBox.Text = ""
                DiscountTextBox.Enabled = True
                DiscountTextBox.Text = ""
                AmountTextBox.Text = ""
                TitleLabel.Text = ""
                EditState = ""
            End If
            AddHandler PromotionListView.SelectedIndexChanged, AddressOf loadData

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("loadData  - Error-> " & ex.TargetSite.Name & (ControlChars.Lf & " - Error-> ") & ex.ToString())
        End Try
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescriptionTextBox.TextChanged
        ' Emptying the description, or leaving only spaces, drops back to insert mode. Typing a
        ' name after clearing the box therefore creates a new promotion instead of renaming the
        ' selected one.
        If DescriptionTextBox.Text.Trim().Length = 0 Then
            EditState = ""
        End If
    End Sub

    Private Sub lstPromocion_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PromotionListView.DoubleClick
        abrirEntregaCuenta()
    End Sub

    Private Sub txtTexto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DiscountTextBox.KeyPress
        ' Accepts Backspace and the characters from '+' to ':' in character-code order: '+', ',',
        ' '-', '.', '/', the digits and ':'. For example, '5' and ',' pass, while 'a' and space
        ' are swallowed. Pasted text is not filtered by this handler.
        If (e.KeyChar >= "+"c And e.KeyChar <= ":"c) Or e.KeyChar = ControlChars.Back Or e.KeyChar = "+"c Or e.KeyChar = "/"c Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtImporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AmountTextBox.KeyPress
        ' Same character filter as the discount box.
        If (e.KeyChar >= "+"c And e.KeyChar <= ":"c) Or e.KeyChar = ControlChars.Back Or e.KeyChar = "+"c Or e.KeyChar = "/"c Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing DescriptionTextBox fires TextChanged, which empties EditState. Clearing the
    ''' selection raises SelectedIndexChanged with nothing selected.
    ''' </summary>
    Private Sub cleanForm()
        Try
            DescriptionTextBox.Text = ""
            DiscountTextBox.Text = ""
            AmountTextBox.Text = ""
            DescriptionTextBox.Focus()
            PromotionListView.SelectedItems.Clear()
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("cleanForm" & ex.TargetSite.Name & " - Error-> " & ex.ToString())
        End Try
    End Sub

    Private Sub ejecutarAccion()
        Try
            If DescriptionTextBox.Text.Trim.Length = 0 Then
                DataLayer.DL_General.Msg("Campo descripción requerido", "Atención!", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                DescriptionTextBox.Focus()
                Exit Sub
            End If

            Dim descuento As Object
            Dim importe As Object

            ' An empty box is written back as 0 so the comparison below has a number to convert.
            If DiscountTextBox.Text.Length > 0 Then
                descuento = DiscountTextBox.Text.Trim
            Else
                DiscountTextBox.Text = 0
                descuento = 0
            End If

            If AmountTextBox.Text.Length > 0 Then
                importe = AmountTextBox.Text.Trim
            Else
                AmountTextBox.Text = 0
                importe = 0
            End If

            ' The Text values are converted to numbers for this comparison, so a promotion may
            ' carry a discount or an amount but not both. For example, 10 and 5 is rejected, while
            ' 10 and 0 passes. Text that does not convert, such as a lone '/', throws here and the
            ' Catch logs it without saving.
            If DiscountTextBox.Text > 0 And AmountTextBox.Text > 0 Then
                DataLayer.DL_General.Msg("Introduzca descuento o importe de prima", "Atención!", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                DescriptionTextBox.Focus()
                Exit Sub
            End If

            ' Opens the shared connection only if it is closed, and leaves it open afterwards.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
            Dim cmdDtoInsert As OleDbCommand

            If EditState <> "" Then
                cmdDtoInsert = SharedState.gg_cnLanneRix.CreateCommand
                ' OleDb binds parameters by position, not by name. The Add calls must therefore
                ' follow the order of the placeholders in the UPDATE text: description, discount,
                ' amount, then ID.
                cmdDtoInsert.Parameters.Add(New OleDbParameter("DESCRIPCION", OleDbType.VarChar)).Value = DescriptionTextBox.Text

                If DiscountTextBox.Text.Trim.Length = 0 Then
                    cmdDtoInsert.Parameters.Add(New OleDbParameter("dto", OleDbType.VarChar)).Value = 0
                Else
                    If IsNumeric(DiscountTextBox.Text) = True Then
                        cmdDtoInsert.Parameters.Add(New OleDbParameter("dto", OleDbType.VarChar)).Value = DiscountTextBox.Text.Trim
                    Else
                        cmdDtoInsert.Parameters.Add(New OleDbParameter("dto", OleDbType.VarChar)).Value = 0
                    End If
                End If

                If AmountTextBox.Text.Trim.Length = 0 Then
                    cmdDtoInsert.Parameters.Add(New OleDbParameter("IMPORTE", OleDbType.VarChar)).Value = 0
                Else
                    If IsNumeric(DiscountTextBox.Text) = True Then
                        cmdDtoInsert.Parameters.Add(New OleDbParameter("IMPORTE", OleDbType.VarChar)).Value = AmountTextBox.Text.Trim
                    Else
                        cmdDtoInsert.Parameters.Add(New OleDbParameter("IMPORTE", OleDbType.VarChar)).Value = 0
                    End If
                End If

                ' The key comes from the list's current selection, not from EditState. With no
                ' selection, SelectedItems(0) throws and nothing is updated.
                cmdDtoInsert.Parameters.Add(New OleDbParameter("ID_PROMOCIONES", OleDbType.Integer)).Value = PromotionListView.SelectedItems(0).Tag
                cmdDtoInsert.CommandText = "UPDATE Promociones SET DESCRIPCION=@DESCRIPCION, DTO=@DTO, IMPORTE=@IMPORTE WHERE ID_PROMOCIONES=@ID_PROMOCIONES"
                cmdDtoInsert.ExecuteNonQuery()
                ' If the owner is not that form type, the cast throws after the UPDATE has already
                ' run, and the Catch skips the reset and reload below.
                DirectCast(Me.Owner, nspaceLannerix.Lannerix.Lannerix).cargarEntregaCuenta(g_id_presupuesto)
            Else
                ' An insert is refused when the description already exists in the cached table, as
                ' of the last reload rather than the live database. Single quotes are doubled for
                ' the filter syntax; for example, Kid's pack becomes 'Kid''s pack'.
                Dim row() As DataRow = DataSet.Tables("Promociones").Select("DESCRIPCION='" & DescriptionTextBox.Text.Replace("'", "''") & "'")
                If row.Length > 0 Then
                    DataLayer.DL_General.Msg("La promoción ya existe", "Atención!", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    DescriptionTextBox.Focus()
                    Exit Sub
                End If

                cmdDtoInsert = SharedState.gg_cnLanneRix.CreateCommand
                ' The ID is added first because ID_PROMOCIONES is first in the INSERT column list,
                ' and OleDb binds parameters in order.
                cmdDtoInsert.Parameters.Add(New OleDbParameter("ID_PROMOCIONES", OleDbType.VarChar)).Value = DataLayer.DL_General.getMaxID("Promociones", "ID_PROMOCIONES", SharedState.gg_cnLanneRix)
                cmdDtoInsert.Parameters.Add(New OleDbParameter("DESCRIPCION", OleDbType.VarChar)).Value = DescriptionTextBox.Text

                If DiscountTextBox.Text.Trim.Length = 0 Then
                    cmdDtoInsert.Parameters.Add(New OleDbParameter("dto", OleDbType.VarChar)).Value = 0
                Else
                    If IsNumeric(DiscountTextBox.Text) = True Then
                        cmdDtoInsert.Parameters.Add(New OleDbParameter("dto", OleDbType.VarChar)).Value = DiscountTextBox.Text.Trim
                    Else
                        cmdDtoInsert.Parameters.Add(New OleDbParameter("dto", OleDbType.VarChar)).Value = 0
                    End If
                End If

                If AmountTextBox.Text.Trim.Length = 0 Then
                    cmdDtoInsert.Parameters.Add(New OleDbParameter("IMPORTE", OleDbType.VarChar)).Value = 0
                Else
                    If IsNumeric(AmountTextBox.Text) = True Then
                        cmdDtoInsert.Parameters.Add(New OleDbParameter("IMPORTE", OleDbType.VarChar)).Value = AmountTextBox.Text.Trim
                    Else
                        cmdDtoInsert.Parameters.Add(New OleDbParameter("IMPORTE", OleDbType.VarChar)).Value = 0
                    End If
                End If

                cmdDtoInsert.CommandText = "INSERT INTO Promociones (ID_PROMOCIONES, Descripcion, Dto, IMPORTE) VALUES (@ID_PROMOCIONES, @Descripcion, @Dto, @IMPORTE)"
                cmdDtoInsert.ExecuteNonQuery()
            End If

            ' Reloading shows the new or changed row and refreshes the DataSet used by the next
            ' duplicate check.
            dataLoad()
            EditState = ""
            ' The box is refilled with non-empty text, so an immediate Enter would insert a
            ' promotion with that description unless the user edits it.
            DescriptionTextBox.Text = "Descripción"
            DescriptionTextBox.Focus()
            DiscountTextBox.Text = ""
            AmountTextBox.Text = ""
            DataChanged = True

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("ejecutarAccion()" & ex.TargetSite.Name & " - Error-> " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Refuses deletion when dependent rows exist; otherwise it asks for confirmation, deletes the
    ''' row and reloads the list.
    ''' </summary>
    Private Sub eliminar()
        Try
            If PromotionListView.SelectedItems.Count = 0 Then
                DataLayer.DL_General.Msg("Debe seleccionar una promoción", "Atención!", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                Exit Sub
            End If
            Dim dataadapter As New OleDbDataAdapter
            ' Looks for Promociones rows whose FK_CLIENTES equals the selected ID, and any match
            ' blocks the deletion. The ? placeholder is bound by position to the value added next.
            dataadapter = New OleDbDataAdapter("SELECT * FROM Promociones WHERE FK_CLIENTES=?", SharedState.gg_cnLanneRix)
            dataadapter.SelectCommand.Parameters.AddWithValue("FK_CLIENTES", PromotionListView.SelectedItems(0).Tag)
            ' The rows go into a "query_record" table inside the shared DataSet, next to
            ' Promociones.
            dataadapter.Fill(DataSet, "query_record")

            If DataSet.Tables("query_record").Rows.Count > 0 Then
                DataLayer.DL_General.Msg("La promoción tiene pedidos asociados" & ControlChars.Lf & "No se puede borrar", "Atención!", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "frmEntregaCta_Load", 0, True)
                ' The table is emptied so that a later check starts from zero rows; on the delete
                ' path, dataLoad replaces the whole DataSet instead.
                DataSet.Tables("query_record").Clear()
            Else
                If DataLayer.DL_General.Msg("¿Está seguro de que desea eliminar esta promoción?", "Eliminar", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Eliminar, DataLayer.DL_General.tipoMsg.msgGeneral, "OK", 0, True) = Mensaje.respuesta.si Then
                    ' The Tag is converted to Integer before being concatenated into the DELETE
                    ' text.
                    Dim idPromocion As Integer = PromotionListView.SelectedItems(0).Tag
                    SharedState.CurrentCommand = New OleDbCommand("DELETE FROM Promociones where ID_PROMOCIONES=" & idPromocion, SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    ' Reloading also discards query_record, because dataLoad creates a new
                    ' DataSet.
                    dataLoad()

                    If PromotionListView.Items.Count > 0 Then
                        DescriptionTextBox.Text = ""
                        DiscountTextBox.Text = ""
                        EditState = ""
                        DescriptionTextBox.Focus()
                    Else
                        DescriptionTextBox.Text = ""
                        DiscountTextBox.Text = ""
                        EditState = ""
                        DescriptionTextBox.Focus()

                    End If
                    DataChanged = True
                End If
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("eliminar()" & ex.TargetSite.Name & " - Error-> " & ex.ToString())
        End Try
    End Sub
    Private Sub abrirEntregaCuenta()
        Try
            If Not (Owner Is Nothing) Then
                ' The type name is compared without case, so only an owner whose class is named
                ' Lannerix receives the choice.
                If Owner.GetType().Name.Trim.ToUpper = "LANNERIX" Then
                    ' Passes the 1-based list position, not the ID: the third row gives 3 even if
                    ' its ID is 12. Because the list is in ID order, the position equals the ID
                    ' only when IDs run 1, 2, 3 without gaps. With no selection,
                    ' SelectedIndices(0) throws and the form stays open.
                    DirectCast(Me.Owner, nspaceLannerix.Lannerix.Lannerix).g_PromocionSelecc = PromotionListView.SelectedIndices(0) + 1
                End If
            End If
            accionCierre = "cerrarEntregaCuenta"
            ' Closes directly instead of going through cerrarFormulario, so this accionCierre
            ' value never reaches its Select Case.
            Me.Close()
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("loadData  - Error-> " & ex.TargetSite.Name & (ControlChars.Lf & " - Error-> ") & ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Setting DialogResult on a form shown with ShowDialog closes it; values of accionCierre not listed
    ''' here leave the form open.
    ''' </summary>
    Private Sub cerrarFormulario()
        Try
            ' Only the Escape shortcut calls this, after setting "salir", so the DialogResult
            ' produced here is Yes.
            Select Case accionCierre
                Case "salir"
                    Me.DialogResult = DialogResult.Yes
                Case "aceptar"
                    Me.DialogResult = DialogResult.OK
                Case "cancelar"
                    Me.DialogResult = DialogResult.Cancel
            End Select
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("cerrarFormulario()" & ex.TargetSite.Name & " - Error-> " & ex.ToString())
        End Try
    End Sub
End Class
End Namespace
