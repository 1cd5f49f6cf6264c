' Maintains a translated list of "entregas a cuenta" descriptions stored through the shared OleDb
' connection gg_cnLanneRix, and can hand a chosen entry back to the owning form. Load calls
' cargarDatos, which fills the shared AccountData through the shared adapter gg_adECuenta and
' binds it to the list. Choosing an entry runs mostrarRegistros, which checks the record lock,
' reloads the table and sets EditState. Return in the text box runs salvarRegistro, which renames
' or inserts, and Delete in the list runs eliminarRegistro after an in-use check. The
' mostrarRegistros handler is detached around every rebind, and on close m_Origen is turned into
' the DialogResult.
Imports System.Data.OleDb
Imports App.Text
Imports DataLayer.DL_General
Namespace nspaceLannerix
Public Class frmEntregasCuenta
    ''' <summary>
    ''' Set in Load; being Shared, a later instance overwrites it.
    ''' </summary>
    Friend Shared ActiveInstance As frmEntregasCuenta
    ''' <summary>
    ''' Replaced on every load and reload; TAB_ENTREGASACUENTA is bound to the list, and
    ''' TAB_CONCEPTOSSUMA receives the rows of the in-use check before a delete.
    ''' </summary>
    Friend Shared AccountData As New DataSet
    ''' <summary>
    ''' Holds CONST_INSERTANDO, ENMODO_CONSULTANDO or the description of the selected entry;
    ''' salvarRegistro renames only when it is not CONST_INSERTANDO and an entry is selected.
    ''' </summary>
    Friend Shared EditState As String = New String(ENMODO_CONSULTANDO)
    ''' <summary>
    ''' Set True after any save or delete, so that Escape closes with DialogResult.Yes instead of
    ''' Cancel.
    ''' </summary>
    Friend Shared HasChanges As Boolean = False
    ''' <summary>
    ''' Result of registroBloqueado for the selected entry; non-blank means the entry is locked and
    ''' the text box is disabled.
    ''' </summary>
    Friend Shared LockOwner As String = ""
    ''' <summary>
    ''' Close reason read by FormClosed: "C" for Escape after changes, "A" for a pick by double
    ''' click, "E" for Escape without changes.
    ''' </summary>
    Dim m_Origen As String = "E"

    ''' <summary>
    ''' Releases the lock taken for CONST_ENTREGASCUENTA and maps C to Yes, A to OK and E to Cancel;
    ''' any exception is swallowed so the close still completes.
    ''' </summary>
    Private Sub frmEntregasCuenta_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            desbloquearRegistro(CONST_ENTREGASCUENTA)

            Select Case Me.m_Origen
                Case "C"
                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                Case "A"
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Case "E"
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmEntregasCuenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ActiveInstance = Me
            'Traducir el formulario
            traducir(Me)

            cargarDatos()

            AccountTextBox.Focus()
            ' Both the text box and EditState start as ENMODO_CONSULTANDO; since cargarDatos
            ' leaves nothing selected, a Return at this point takes the insert branch of
            ' salvarRegistro with whatever text is in the box.
            AccountTextBox.Text = ENMODO_CONSULTANDO
            EditState = ENMODO_CONSULTANDO
            HasChanges = False
            Me.m_Origen = "E"

        Catch ex As Exception
            escribirFicheroLog("(frmEntregasCuenta_Load): " & ex.TargetSite.Name & vbCr & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds AccountData and the shared adapter from CONST_ENTREGASCUENTASELCT and rebinds the
    ''' list, leaving no entry selected.
    ''' </summary>
    Private Sub cargarDatos()
        Try
            ' Detached so that setting DataSource and SelectedIndex below does not run
            ' mostrarRegistros, which would reload and lock-check.
            RemoveHandler AccountListBox.SelectedIndexChanged, AddressOf mostrarRegistros

            AccountData = New DataSet

            gg_adECuenta = New OleDbDataAdapter(New OleDbCommand(CONST_ENTREGASCUENTASELCT, gg_cnLanneRix))
            ' The builder derives insert, update and delete commands from the select; the insert
            ' path of salvarRegistro depends on it through gg_adECuenta.Update.
            gg_builderECuenta = New OleDbCommandBuilder(gg_adECuenta)
            gg_adECuenta.Fill(AccountData, TAB_ENTREGASACUENTA)

            'SI hay algun registro, traducelo:
            For Each fila As DataRow In AccountData.Tables(TAB_ENTREGASACUENTA).Rows
                fila.Item(COL_DESCRIPCION) = traducir(fila.Item(COL_DESCRIPCION).ToString)
            Next
            ' The translated descriptions would otherwise stay marked Modified and be sent to the
            ' database by a later gg_adECuenta.Update.
            AccountData.Tables(TAB_ENTREGASACUENTA).AcceptChanges()

            If AccountData.Tables(TAB_ENTREGASACUENTA).Rows.Count > 0 Then
                AccountListBox.DataSource = AccountData.Tables(TAB_ENTREGASACUENTA)
                AccountListBox.ValueMember = AccountData.Tables(TAB_ENTREGASACUENTA).Columns(FLD_ID).ToString
                AccountListBox.DisplayMember = AccountData.Tables(TAB_ENTREGASACUENTA).Columns(FLD_DESCRIPCION).ToString
            Else
                ' With no rows the list is unbound rather than bound to an empty table.
                AccountListBox.DataSource = Nothing
            End If

            AccountListBox.SelectedIndex = -1
            AddHandler AccountListBox.SelectedIndexChanged, AddressOf mostrarRegistros

        Catch ex As Exception
            escribirFicheroLog("(cargarDatos): " & ex.TargetSite.Name & vbCr & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The Escape path: when the owner's type name, trimmed and upper-cased, equals TYPE_LANNERIX,
    ''' its selection is cleared to -1; the form is closed in every case.
    ''' </summary>
    Private Sub seleccionarEntrada()
        If Me.Owner Is Nothing Then
            Me.Close()
            Exit Sub
        End If

        If Not Me.Owner.GetType.Name.Trim.ToUpper = TYPE_LANNERIX Then
            Me.Close()
            Exit Sub
        End If

        CType(Me.Owner, Lannerix.Lannerix).g_ecuentaSelecc = -1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs when the selection changes: it checks the lock, reloads the table so edits start from
    ''' current data, and shows the entry again or switches to insert mode.
    ''' </summary>
    Private Sub mostrarRegistros(sender As Object, e As EventArgs) Handles AccountListBox.SelectedIndexChanged
        Dim seleccionadoId As Object
        Dim indice As Integer = -1
        Dim foundRows() As DataRow
        Dim fila As DataRow

        Try
            AccountTextBox.Enabled = True
            LockedByLabel.Text = ""

            ' Reached when the selection is cleared, for example by SelectedIndex = -1.
            If AccountListBox.SelectedItem Is Nothing Then Exit Sub

            ' This index is found in the list before the reload; after the reload it is taken
            ' again from the row found by id.
            indice = AccountListBox.FindStringExact(CType(AccountListBox.SelectedItem, DataRowView).Row.Item(FLD_DESCRIPCION))
            seleccionadoId = AccountListBox.SelectedValue
            ' The lock check comes before the reload; a locked entry is still reloaded and shown,
            ' only the text box is disabled.
            LockOwner = registroBloqueado(seleccionadoId, CONST_ENTREGASCUENTA)
            If LockOwner.Trim.Length > 0 Then
                AccountTextBox.Enabled = False
                LockedByLabel.Text = CONST_BLOQUEO & LockOwner.ToUpper
            End If

            'Ahora, recargamos el datase, si no, puede editar algo que ya ha sido modificado por otro y 'pisa' la modificación del otro:
            AccountData = New DataSet
            ' Replaces the shared adapter, so an insert saved after a selection goes through this
            ' adapter's builder.
            gg_adECuenta = New OleDbDataAdapter(New OleDbCommand(CONST_ENTREGASCUENTASELECT_ID, gg_cnLanneRix))
            gg_builderECuenta = New OleDbCommandBuilder(gg_adECuenta)
            gg_adECuenta.Fill(AccountData, TAB_ENTREGASACUENTA)
            'SI hay algun registro, traducelo:
            For Each fila In AccountData.Tables(TAB_ENTREGASACUENTA).Rows
                fila.Item(COL_DESCRIPCION) = traducir(fila.Item(COL_DESCRIPCION).ToString)
            Next
            AccountData.Tables(TAB_ENTREGASACUENTA).AcceptChanges()

            ' Detached before rebinding; every path below re-adds it before leaving, except the
            ' one through the Catch.
            RemoveHandler AccountListBox.SelectedIndexChanged, AddressOf mostrarRegistros

            If AccountData.Tables(TAB_ENTREGASACUENTA).Rows.Count > 0 Then
                ' The id is concatenated into a filter on the in-memory table; no match means the
                ' entry disappeared after the list was loaded.
                foundRows = AccountData.Tables(TAB_ENTREGASACUENTA).Select(CONST_SELECTECUENTA_ID & seleccionadoId)
                If foundRows.Length = 0 Then
                    ' After the warning, the list is rebound with no selection, the form switches
                    ' to insert mode and the lock is released.
                    Msg(CONST_FILABORRADA, STR_ERROR, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, CONST_INSERTANDO, 0, 1)
                    RemoveHandler AccountListBox.SelectedIndexChanged, AddressOf mostrarRegistros
                    If AccountData.Tables(TAB_ENTREGASACUENTA).Rows.Count > 0 Then
                        AccountListBox.DataSource = AccountData.Tables(TAB_ENTREGASACUENTA)
                        AccountListBox.ValueMember = AccountData.Tables(TAB_ENTREGASACUENTA).Columns(FLD_ID).ToString
                        AccountListBox.DisplayMember = AccountData.Tables(TAB_ENTREGASACUENTA).Columns(FLD_DESCRIPCION).ToString
                        AccountListBox.SelectedIndex = -1
                    Else
                        AccountListBox.DataSource = Nothing
                    End If
                    AddHandler AccountListBox.SelectedIndexChanged, AddressOf mostrarRegistros
                    AccountTextBox.Enabled = True
                    AccountTextBox.Text = ""
                    LockedByLabel.Text = CONST_INSERTANDO
                    EditState = CONST_INSERTANDO
                    desbloquearRegistro(CONST_ENTREGASCUENTA)
                    Exit Sub
                Else
                    ' The row's position in the reloaded table serves both to read its text and to
                    ' reselect it, because the list is bound to that same table in that order.
                    indice = AccountData.Tables(TAB_ENTREGASACUENTA).Rows.IndexOf(foundRows(0))
                    AccountTextBox.Text = AccountData.Tables(TAB_ENTREGASACUENTA).Rows(indice)(COL_DESCRIPCION).ToString
                    ' EditState takes the description rather than the insert marker, so the next
                    ' save renames this row.
                    EditState = AccountData.Tables(TAB_ENTREGASACUENTA).Rows(indice)(FLD_DESCRIPCION).ToString
                    AccountListBox.DataSource = AccountData.Tables(TAB_ENTREGASACUENTA)
                    AccountListBox.ValueMember = AccountData.Tables(TAB_ENTREGASACUENTA).Columns(FLD_ID).ToString
                    AccountListBox.DisplayMember = AccountData.Tables(TAB_ENTREGASACUENTA).Columns(FLD_DESCRIPCION).ToString
                    ' Rebinding the source resets the selection, so the selected entry's position
                    ' is restored here.
                    AccountListBox.SelectedIndex = indice
                End If
            Else
                ' No rows at all: the form falls back to an empty list and releases the lock.
                AccountListBox.DataSource = Nothing
                AccountTextBox.Enabled = True
                AccountTextBox.Text = CONST_INSERTANDO
                LockedByLabel.Text = ENMODO_CONSULTANDO
                EditState = ENMODO_CONSULTANDO
                desbloquearRegistro(CONST_ENTREGASCUENTA)
            End If
            AddHandler AccountListBox.SelectedIndexChanged, AddressOf mostrarRegistros
        Catch ex As Exception
            escribirFicheroLog("(mostrarRegistros): " & ex.TargetSite.Name & vbCr & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the text box is blank or only spaces; otherwise it renames or inserts,
    ''' then reloads and returns to insert mode.
    ''' </summary>
    Private Sub salvarRegistro()
        Try
            If AccountTextBox.Text.Trim.Length > 0 Then
                ' EditState holds either the insert marker or the description of the selected
                ' entry; anything other than the insert marker, with an entry selected, means
                ' renaming that row.
                If Not EditState = CONST_INSERTANDO AndAlso AccountListBox.SelectedIndex >= 0 Then
                    ' Editing the bound row may clear the list's selection (and raise mostrarRegistros,
                    ' which puts the stored name back in the box): the id is read first, the handler
                    ' detached until the row is saved.
                    Dim idRegistro As Object = AccountListBox.SelectedValue
                    RemoveHandler AccountListBox.SelectedIndexChanged, AddressOf mostrarRegistros
                    AccountData.Tables(TAB_ENTREGASACUENTA).Rows(AccountListBox.SelectedIndex).BeginEdit()
                    AccountData.Tables(TAB_ENTREGASACUENTA).Rows(AccountListBox.SelectedIndex).Item(FLD_DESCRIPCION) = AccountTextBox.Text

                    'grabamos los registros
                    AccountData.Tables(TAB_ENTREGASACUENTA).AcceptChanges()
                    Dim cm As OleDbCommand = New OleDbCommand
                    ' ExecuteNonQuery needs an open connection, whereas adapter Fill and Update
                    ' open a closed connection themselves.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If
                    cm = gg_cnLanneRix.CreateCommand()
                    ' OleDb binds ? placeholders by position, so the description must be added
                    ' before the id; renaming id 7 to "Banco" binds "Banco", then 7.
                    cm.Parameters.Add(New OleDbParameter("ECUENTAS", OleDbType.VarChar)).Value = AccountTextBox.Text
                    cm.Parameters.Add(New OleDbParameter("ID_REGISTRO", OleDbType.Integer)).Value = idRegistro
                    cm.CommandText = "update entrgsacuenta set ECuentas=? where id=?"
                    cm.ExecuteNonQuery()
                    AddHandler AccountListBox.SelectedIndexChanged, AddressOf mostrarRegistros
                Else
                    Dim nuevoRegistro As DataRow

                    'instanciamos registro a tabla
                    nuevoRegistro = AccountData.Tables(TAB_ENTREGASACUENTA).NewRow

                    nuevoRegistro.Item(FLD_ID) = getMaxID(TAB_ENTREGASACUENTA, FLD_ID, gg_cnLanneRix)
                    nuevoRegistro.Item(COL_DESCRIPCION) = AccountTextBox.Text

                    'comprobamos que el nombre de la entrada de la tabla a insertar está duplicado primero en la tabla entargcuenta
                    Dim resultado() As DataRow = AccountData.Tables(TAB_ENTREGASACUENTA).Select(CONST_SELECTECUENTA & AccountTextBox.Text.Replace("'", "''") & CONST_COMILLAS)
                    If resultado.Length > 0 Then
                        'Exsiste el nombre en la tabla introducido es duplicado
                        Msg(CONST_FILAEXISTENTE, STR_ERROR, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, CONST_INSERTANDO, 0, 1)
                        AccountTextBox.Focus()
                        Exit Sub
                    Else
                        'añadimos la linea del tab entrgsacuenta
                        AccountData.Tables(TAB_ENTREGASACUENTA).Rows.Add(nuevoRegistro)
                        'y actualizamos
                        gg_adECuenta.Update(AccountData, TAB_ENTREGASACUENTA)
                    End If
                End If
                ' The selection is cleared before the reload; afterwards the form is back in
                ' insert mode and HasChanges marks the session as changed.
                AccountListBox.SelectedIndex = -1
                cargarDatos()

                EditState = CONST_INSERTANDO
                AccountTextBox.Text = ENMODO_CONSULTANDO
                HasChanges = True
            End If
        Catch ex As Exception
            escribirFicheroLog("(salvarRegistro): " & ex.TargetSite.Name & vbCr & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the box switches to insert mode, so clearing it and typing a new name while an
    ''' entry is selected adds a new entry instead of renaming it.
    ''' </summary>
    Private Sub textoModificado(sender As Object, e As EventArgs) Handles AccountTextBox.TextChanged
        If AccountTextBox.Text.Trim.Length = 0 Then
            EditState = CONST_INSERTANDO
        End If
    End Sub

    ''' <summary>
    ''' Bound to F5: puts the insert marker in both the text box and EditState.
    ''' </summary>
    Private Sub nuevoRegistro()
        Try
            AccountTextBox.Text = CONST_INSERTANDO
            EditState = CONST_INSERTANDO
            AccountTextBox.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected entry only if the in-use query returns no rows and the user confirms,
    ''' then reloads the list.
    ''' </summary>
    Friend Sub eliminarRegistro()
        Try
            If AccountListBox.SelectedIndex = -1 Then
                Msg(CONST_MSGREGNOSELEC, STR_ATENCION, botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, CONST_ID, 0, 1)
                Exit Sub
            End If

            ' This local adapter is not the shared gg_adECuenta, so the adapter that salvarRegistro
            ' uses for inserts keeps its own command.
            Dim daUso As OleDbDataAdapter = New OleDbDataAdapter
            daUso = New OleDbDataAdapter(CONST_BORRARENTREGAACUENTA, gg_cnLanneRix)
            ' The selected entry's value is bound as the query's only parameter.
            daUso.SelectCommand.Parameters.AddWithValue("id_entrega", AccountListBox.SelectedValue)
            ' Fill appends into TAB_CONCEPTOSSUMA of AccountData; any row means the entry is
            ' referenced.
            daUso.Fill(AccountData, TAB_CONCEPTOSSUMA)
            If AccountData.Tables(TAB_CONCEPTOSSUMA).Rows.Count > 0 Then ' si hay filas es que el registro está en uso
                Msg(CONST_FILAENUSO, STR_ATENCION, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, CONST_AVISO, 0, 1)
                ' Cleared so that these rows are not counted again by a later check against the
                ' same DataSet.
                AccountData.Tables(TAB_CONCEPTOSSUMA).Clear()
            Else
                If Msg(CONST_ELIMREGISTRO, STR_ATENCION, botones.YesNo, iconos.Eliminar, tipoMsg.msgGeneral, CONST_ID, 0, 1) = Mensaje.respuesta.si Then
                    Dim currentRow As Integer = AccountListBox.SelectedIndex
                    ' The id is read from the bound row, before cargarDatos replaces the table.
                    Dim id As Integer = CType(AccountListBox.SelectedItem, DataRowView).Row.Item(FLD_ID)

                    CurrentCommand = New OleDbCommand(CONST_BORRARCUENTAS, gg_cnLanneRix)
                    CurrentCommand.Parameters.AddWithValue("id", id)
                    CurrentCommand.ExecuteNonQuery()

                    ' Both branches below leave the same insert-mode state; HasChanges makes
                    ' Escape report Yes.
                    cargarDatos()
                    If AccountListBox.Items.Count > 0 Then
                        AccountListBox.SelectedIndex = -1
                        AccountTextBox.Text = CONST_INSERTANDO
                        EditState = CONST_INSERTANDO
                        AccountTextBox.Focus()
                    Else
                        AccountTextBox.Text = CONST_INSERTANDO
                        EditState = CONST_INSERTANDO
                        AccountTextBox.Focus()
                    End If
                    HasChanges = True
                End If
            End If

        Catch ex As Exception
            escribirFicheroLog("(eliminarRegistro_Click): " & ex.TargetSite.Name & vbCr & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Always returns False, so every key still goes on to normal processing after the action taken
    ''' here.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Escape
                If HasChanges Then
                    Me.m_Origen = "C"
                Else
                    Me.m_Origen = "E"
                End If
                seleccionarEntrada()
            Case Keys.F5
                nuevoRegistro()
            Case Keys.Delete
                ' Delete removes an entry only when the list has focus; in the text box it keeps
                ' editing the text.
                If AccountListBox.Focused Then
                    eliminarRegistro()
                End If
            Case Keys.Return
                ' Return saves only from the text box.
                If AccountTextBox.Focused Then
                    salvarRegistro()
                End If
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Escape handled here closes the form without touching the owner's selection, unlike
    ''' seleccionarEntrada.
    ''' </summary>
    Private Sub frmEntregasCuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If HasChanges Then
                Me.m_Origen = "C"
            Else
                Me.m_Origen = "E"
            End If

            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub AccountListBox_DoubleClick(sender As Object, e As EventArgs) Handles AccountListBox.DoubleClick
        If Me.Owner IsNot Nothing Then
            If Me.Owner.GetType.Name.Trim.ToUpper = TYPE_LANNERIX Then
                ' Passes the list position plus one, not the row id: the third item gives 3, and
                ' no selection gives 0.
                CType(Me.Owner, Lannerix.Lannerix).g_ecuentaSelecc = AccountListBox.SelectedIndex + 1
            End If
        End If
        ' "A" makes FormClosed return DialogResult.OK.
        Me.m_Origen = "A"
        Me.Close()
    End Sub

End Class
End Namespace
