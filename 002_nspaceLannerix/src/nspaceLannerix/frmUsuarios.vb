Imports System.Data.OleDb
Imports DataLayer.DL_General
Imports App.Text.SharedState

Namespace nspaceLannerix
''' <summary>
''' Manages application users in a form, with a list of active users, editing boxes for name,
''' password and user type, and a type combo filled from TIPOS_USUARIOS. Each list item carries
''' "ID|CLAVE" in its Tag and the type ID in the Tag of its one subitem; selection, save and delete
''' all read and rewrite these tags. The field ultimoUsuarioSeleccionado links the methods:
''' fn_btnNuevoUsuario sets it to a marker string, and fn_btnguardar inserts when it holds that
''' exact marker and updates the selected item otherwise. Deleting only stamps FECHA_BAJA, and the
''' form will not close unless at least one user has the administrator type.
''' </summary>
Public Class frmUsuarios
    ''' <summary>
    ''' Holds the name of the last selected user or a marker string; only the marker assigned in
    ''' fn_btnNuevoUsuario makes fn_btnguardar insert, so this starting value leads to an update on
    ''' save.
    ''' </summary>
    Dim ultimoUsuarioSeleccionado As String = "!¬,2"
#Region "Eventos de la ventana"
    'EVENTO LOAD 
    Private Sub frmUsuarios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Translates the form's texts before any data is loaded.
        traducir(Me)
        fn_Cargar_Datos()
    End Sub
    ''' <summary>
    ''' Fills the type combo first and then rebuilds the user list from the database; any failure is
    ''' only written to the log file, leaving the list as it was at that point.
    ''' </summary>
    Private Sub fn_Cargar_Datos()
        Dim ds As New Data.DataSet

        Try
            LoadUserTypes()
            ' The inner join drops users whose type has no match in TIPOS_USUARIOS, and the
            ' FECHA_BAJA filter hides users removed by fn_btneliminar.
            Dim da As New Data.OleDb.OleDbDataAdapter("select a.ID, a.DESCRIPCION, a.CLAVE, a.ID_TIPO_USUARIO, b.ID, b.DESCRIPCION 'DESCRIPCION_TIPO_USUARIO' from USUARIOS as a, TIPOS_USUARIOS as b where a.ID_TIPO_USUARIO = b.ID and a.FECHA_BAJA is null Order by DESCRIPCION ASC", gg_cnLanneRix)
            da.Fill(ds, "USUARIOS")
            UsersListView.Items.Clear()
            For Each r As DataRow In ds.Tables("USUARIOS").Rows
                Dim lvi As New ListViewItem
                lvi.Text = r("DESCRIPCION").ToString
                ' Packs ID and password into one string, e.g. ID 7 with password abc gives
                ' "7|abc"; later code splits on "|" and takes part 0 as the ID and part 1 as the
                ' password.
                lvi.Tag = r("ID") & "|" & r("CLAVE").ToString
                Dim lvs As New ListViewItem.ListViewSubItem
                lvs.Text = r("DESCRIPCION_TIPO_USUARIO").ToString
                ' The type ID kept here is what the selection handler assigns to the combo's
                ' SelectedValue.
                lvs.Tag = r("ID_TIPO_USUARIO").ToString
                lvi.SubItems.Add(lvs)
                UsersListView.Items.Add(lvi)
            Next
            UsersListView.Sort()
        Catch ex As Exception
            escribirFicheroLog("Error en la rutina " & ex.TargetSite.Name & vbCr & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the type table by hand so a prompt row sits first, then lets Fill append the database
    ''' rows under the same column names.
    ''' </summary>
    Friend Sub LoadUserTypes()
        Dim ds As New Data.DataSet
        Dim dr As Data.DataRow
        Try
            Dim dt As New Data.DataTable("Tipos_Usuarios")
            dt.Columns.Add(New DataColumn("ID"))
            dt.Columns.Add(New DataColumn("DESCRIPCION"))
            ds.Tables.Add(dt)
            dr = ds.Tables("Tipos_Usuarios").NewRow
            ' The prompt row's ID is a marker string, not a number, so it cannot match any real
            ' type ID.
            dr("ID") = "!¬,4"
            dr("DESCRIPCION") = "SELECCIONE UN TIPO DE USUARIO..."
            ds.Tables("Tipos_Usuarios").Rows.Add(dr)
            Dim da As New Data.OleDb.OleDbDataAdapter("SELECT ID, DESCRIPCION FROM TIPOS_USUARIOS ORDER BY DESCRIPCION ASC", gg_cnLanneRix)
            ' Fill targets the existing table by name, so the database rows come after the prompt
            ' row and are not merged into a new table.
            da.Fill(ds, "Tipos_Usuarios")
            For Each r As DataRow In ds.Tables("Tipos_Usuarios").Rows
                ' Each description is translated, the prompt row included.
                r("DESCRIPCION") = traducir(r("DESCRIPCION").ToString)
            Next
            'CARGAMOS EL COMBO
            If ds.Tables("TIPOS_USUARIOS").Rows.Count > 0 Then
                ' Lookups by the upper-case name still find "Tipos_Usuarios" because DataSet table
                ' lookup falls back to a case-insensitive match when only one table fits; the
                ' count test is always true because of the prompt row.
                UserTypeComboBox.DataSource = ds.Tables("TIPOS_USUARIOS").DefaultView
                UserTypeComboBox.ValueMember = ds.Tables("TIPOS_USUARIOS").Columns("ID").ToString
                UserTypeComboBox.DisplayMember = ds.Tables("TIPOS_USUARIOS").Columns("DESCRIPCION").ToString
                ' Shows the first row's description, which is the prompt.
                UserTypeComboBox.Text = ds.Tables("TIPOS_USUARIOS").Rows(0).Item(1)
            End If
        Catch ex As Exception
            escribirFicheroLog("Error en la rutina " & ex.TargetSite.Name & vbCr & ex.ToString)
        End Try
    End Sub
    'EVENTO SELECTEDINDEXCHANGED
    Private Sub ltwUsuarios_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsersListView.SelectedIndexChanged
        Try
            ' Ignores the event when nothing or more than one item is selected, which also happens
            ' while the selection is being cleared.
            If UsersListView.SelectedItems.Count <> 1 Then Exit Sub
            NameTextBox.Text = UsersListView.SelectedItems(0).Text
            ' Takes the password from the second part of the "ID|CLAVE" tag.
            PasswordTextBox.Text = UsersListView.SelectedItems(0).Tag.ToString.Split("|")(1)

            'guardamos el último usuario leido, para poder cambiar una clave equivocada
            ultimoUsuarioSeleccionado = NameTextBox.Text
            ' A user with an empty type text gets SelectedValue 0, which matches no combo row.
            If UsersListView.SelectedItems(0).SubItems(1).Text.Trim.Length = 0 Then
                UserTypeComboBox.SelectedValue = 0
            Else
                UserTypeComboBox.SelectedValue = UsersListView.SelectedItems(0).SubItems(1).Tag
            End If
        Catch ex As Exception
            escribirFicheroLog("Error en la rutina " & ex.TargetSite.Name & vbCr & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the editing boxes for a new user, puts a default password in place and sets the
    ''' insert marker so the next save inserts.
    ''' </summary>
    Private Sub fn_btnNuevoUsuario()
        Try
            NameTextBox.Text = "NUEVO"
            NameTextBox.Focus()
            PasswordTextBox.Text = "seisestrellas"
            ultimoUsuarioSeleccionado = "!¬,4"
            ' Index 0 is the prompt row added by LoadUserTypes.
            UserTypeComboBox.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Saves the editing boxes as an update of the selected user or as a new user, depending on
    ''' ultimoUsuarioSeleccionado; it needs a combo item and a non-blank name, and otherwise does
    ''' nothing.
    ''' </summary>
    Private Sub fn_btnguardar()
        Dim cmd As Data.OleDb.OleDbCommand
        Dim ID As Integer = -1
        Dim ID_TIPO_USUARIO As Integer = -1
        Dim idTipoUsuario As Integer = -1
        Dim manejadorQuitado As Boolean = False

        Dim filaTipoUsuario As DataRowView = Nothing
        Try
            filaTipoUsuario = UserTypeComboBox.SelectedItem
            If filaTipoUsuario Is Nothing Then Exit Sub
            If NameTextBox.Text.Trim.Length > 0 Then
                ' Detaches the selection handler so that changing or selecting list items during
                ' the save does not copy them back into the editing boxes; the Finally block
                ' reattaches it if the save stops early.
                RemoveHandler UsersListView.SelectedIndexChanged, AddressOf ltwUsuarios_SelectedIndexChanged
                manejadorQuitado = True
                If ultimoUsuarioSeleccionado <> "!¬,4" Then
                    ' The update branch needs a selected list item; without one, SelectedItems(0)
                    ' throws and the error is only logged.
                    ID = UsersListView.SelectedItems(0).Tag.ToString.Split("|")(0)
                    idTipoUsuario = filaTipoUsuario.Row(0)
                    'Conectamos si hemos de conectar
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If
                    cmd = gg_cnLanneRix.CreateCommand
                    ' OleDb binds "?" placeholders by position, so the parameters must be added in
                    ' the order name, password; the type and ID are joined into the text as
                    ' numbers.
                    cmd.CommandText = "UPDATE USUARIOS SET DESCRIPCION = ?, CLAVE = ?, ID_TIPO_USUARIO = " & idTipoUsuario & " WHERE ID = " & ID
                    cmd.Parameters.AddWithValue("@DESCRIPCION", NameTextBox.Text.Trim)
                    cmd.Parameters.AddWithValue("@CLAVE", PasswordTextBox.Text.Trim)
                    cmd.ExecuteNonQuery()
                    'editamos el elemento que teníamos seleccionado

                    UsersListView.SelectedItems(0).Text = NameTextBox.Text.Trim
                    ' Rewrites the tag in the same "ID|CLAVE" form so later selections read the
                    ' new password.
                    UsersListView.SelectedItems(0).Tag = ID & "|" & PasswordTextBox.Text.Trim
                    UsersListView.SelectedItems(0).SubItems(1).Text = filaTipoUsuario.Row(1)
                    UsersListView.SelectedItems(0).SubItems(1).Tag = idTipoUsuario
                    ultimoUsuarioSeleccionado = NameTextBox.Text
                Else
                    idTipoUsuario = filaTipoUsuario.Row(0)

                    'Conectamos si hemos de conectar
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If
                    cmd = gg_cnLanneRix.CreateCommand
                    ' Only when the first row returned has type 1 does it load the type column of
                    ' all users and check the first row; a null or blank type there shows a
                    ' message and ends the save.
                    cmd.CommandText = "select top 1 ID_TIPO_USUARIO from USUARIOS"
                    Dim idTipoUsuarioAdmin As Integer = cmd.ExecuteScalar
                    If idTipoUsuarioAdmin = 1 Then
                        Dim ds As New Data.DataSet
                        Dim da As New Data.OleDb.OleDbDataAdapter("select ID_TIPO_USUARIO from USUARIOS", gg_cnLanneRix)
                        da.Fill(ds, "USUARIOS")
                        Dim mostrarMensaje As Boolean = False
                        If ds.Tables("USUARIOS")(0).Item("ID_TIPO_USUARIO") Is DBNull.Value Then
                            mostrarMensaje = True
                        ElseIf CStr(ds.Tables("USUARIOS")(0).Item("ID_TIPO_USUARIO")).Trim.Length = 0 Then
                            mostrarMensaje = True
                        End If
                        If mostrarMensaje Then
                            Msg("Hemos detectado que existe un problema con el id_tipo_usuario de los usuarios.", "LanneRix", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "!¬,4", 0, True)
                            ultimoUsuarioSeleccionado = ds.Tables("USUARIOS")(0).Item("ID")
                            NameTextBox.Text = ds.Tables("USUARIOS")(0).Item("DESCRIPCION")
                            PasswordTextBox.Text = "seisestrellas"
                            UserTypeComboBox.SelectedValue = ds.Tables("USUARIOS")(0).Item("ID_TIPO_USUARIO")
                            UsersListView.Items(0).Selected = True
                            PasswordTextBox.Focus()
                            Exit Sub
                        End If

                    End If

                    'YA EXISTE ESE USUARIO
                    cmd.CommandText = "SELECT COUNT(*) FROM USUARIOS WHERE DESCRIPCION = ?"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@DESCRIPCION", NameTextBox.Text.Trim)
                    Dim usManaager As Integer = cmd.ExecuteScalar
                    If usManaager > 0 Then
                        Msg("Ya existe un Usuario con ese nombre.", "Usuario repetido", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "!¬,2", 0, True)
                        NameTextBox.Focus()
                        Exit Sub
                    End If
                    ' Passwords must also be unique across every row of USUARIOS, removed users
                    ' included.
                    cmd.CommandText = "SELECT COUNT(*) FROM USUARIOS WHERE CLAVE = ?"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CLAVE", PasswordTextBox.Text.Trim)
                    Dim claveEncontrada As Integer = cmd.ExecuteScalar
                    If claveEncontrada > 0 Then
                        Msg("Ya hay un usuario con esa clave.", "Clave Repetida, indique otra", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "!¬,4", 0, True)
                        PasswordTextBox.Focus()
                        Exit Sub
                    End If
                    'comprobamos si es drecord vacío
                    If filaTipoUsuario.Row.Item(0) = 0 Then
                        Msg("Indique un tipo de usuario.", "Tipo Usuario vacío, indique un tipo de usuario.", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "!¬,4", 0, True)
                        UserTypeComboBox.Focus()
                        Exit Sub
                    End If
                    'insertamos
                    cmd.CommandText = "INSERT INTO USUARIOS(DESCRIPCION, CLAVE, ID_TIPO_USUARIO, FECHAS_ANADIDO_SISTEMA) VALUES(?, ?, " & idTipoUsuario & ", ?)"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@DESCRIPCION", NameTextBox.Text.Trim)
                    cmd.Parameters.AddWithValue("@CLAVE", PasswordTextBox.Text.Trim)
                    cmd.Parameters.Add("@FECHAS_ANADIDO_SISTEMA", OleDbType.Date).Value = Date.Now
                    cmd.ExecuteNonQuery()
                    'insertamos el elemento en el ltv
                    'hay que ver los TagID que ha creado y veremos que le asignao, por eso hacemos una SELECT 
                    cmd.CommandText = "SELECT TOP 1 ID FROM USUARIOS ORDER BY id DESC"
                    cmd.Parameters.Clear()
                    Dim idNuevo As Integer = cmd.ExecuteScalar
                    Dim lvItm As New ListViewItem
                    lvItm.Text = NameTextBox.Text.Trim
                    lvItm.Tag = idNuevo & "|" & PasswordTextBox.Text.Trim
                    Dim lvSub As New ListViewItem.ListViewSubItem
                    lvSub.Text = filaTipoUsuario.Row(1)
                    lvSub.Tag = filaTipoUsuario.Row(0)
                    lvItm.SubItems.Add(lvSub)
                    UsersListView.Items.Add(lvItm)

                    ' Leaves the form ready for another entry, but this field value differs from
                    ' the insert marker, so the next save takes the update branch unless F5 is
                    ' pressed again.
                    NameTextBox.Text = "NUEVO"
                    NameTextBox.Focus()
                    PasswordTextBox.Text = "seisestrellas"
                    UserTypeComboBox.SelectedIndex = 0
                    ultimoUsuarioSeleccionado = "!¬,2"
                    UsersListView.Sort()
                End If
                ' Reattaches the handler and clears the flag so the Finally block does not attach
                ' it a second time, which would run the handler twice per event.
                AddHandler UsersListView.SelectedIndexChanged, AddressOf ltwUsuarios_SelectedIndexChanged
                manejadorQuitado = False
            End If
        Catch ex As Exception
            escribirFicheroLog("Error en la rutina " & ex.TargetSite.Name & vbCr & ex.ToString)
        Finally
            If manejadorQuitado Then AddHandler UsersListView.SelectedIndexChanged, AddressOf ltwUsuarios_SelectedIndexChanged
        End Try
    End Sub


    ''' <summary>
    ''' Removes the selected user by setting FECHA_BAJA rather than deleting the row, and only after
    ''' a confirmation and only if no PRODUCTOS_COMERCIALES rows point to the user.
    ''' </summary>
    Private Sub fn_btneliminar()


        'CRITERIOS DE ELIMINACION
        '1.- NO PODEMOS TENER OPERACIONES RELACIONADAS CON EL USUARIO 
        Dim cmd As OleDbCommand
        Dim ID_USUARIO As Integer = -1
        Dim seleccionado As Integer
        Try
            If UsersListView.SelectedIndices.Count < 1 Then
                Msg("Seleccione un elemento de la lista", "Eliminar de la lista", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "!¬,2", 0, True)
                Exit Sub
            End If
            Dim valores As String = UsersListView.SelectedItems(0).Tag.ToString
            ' The ID is the first part of the "ID|CLAVE" tag.
            ID_USUARIO = valores.Split("|")(0)
            ' Conectamos si hemos de conectar
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            cmd = gg_cnLanneRix.CreateCommand
            ' Any related sales item blocks removal; a count of 0 lets it go on.
            cmd.CommandText = "SELECT COUNT(*) FROM PRODUCTOS_COMERCIALES WHERE ID_USUARIO = " & ID_USUARIO
            seleccionado = cmd.ExecuteScalar
            If seleccionado > 0 Then
                Msg("No se puede eliminar ese usuario.", "El usuario tiene elementos de venta relacionados", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "!¬,2", 0, True)
                Exit Sub
            End If
            'ELIMINAR el usuario es una baja -> LE SETEATOS EL FIELD de BAJA-> FECHA_BAJA 
            If Msg("¿Estás seguro que quieres eliminar ese usuario?", "Eliminando usuario", botones.YesNo, iconos.Eliminar, tipoMsg.msgGeneral, "!¬,4", 0, True) = Mensaje.respuesta.si Then
                cmd = gg_cnLanneRix.CreateCommand
                ' Once FECHA_BAJA is set, the user no longer appears in fn_Cargar_Datos, but its
                ' name and password still count in fn_btnguardar's duplicate checks.
                cmd.CommandText = "update USUARIOS Set FECHA_BAJA=? where ID=" & ID_USUARIO
                cmd.Parameters.Add("@FECHA_BAJA", OleDbType.Date).Value = Date.Now
                cmd.ExecuteNonQuery()

                'en el caso de que eliminemos el ultimo de la colección peta, ya que intenta llevar el selected al index 0 y no existe
                'para solucionarlo lo controlamos.
                UsersListView.Items.RemoveAt(UsersListView.SelectedIndices.Item(0))
                If UsersListView.Items.Count > 0 Then
                    UsersListView.Items.Item(0).Selected = True
                Else
                    NameTextBox.Text = "NUEVO"
                    NameTextBox.Focus()
                    PasswordTextBox.Text = "seisestrellas"
                    UserTypeComboBox.SelectedIndex = 0
                    ultimoUsuarioSeleccionado = "!¬,2"
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog("Error en la rutina " & ex.TargetSite.Name & vbCr & ex.ToString)
        End Try
    End Sub

    Private Sub fn_btnSalir()
        Try
            ' Closing only starts when an administrator exists; FormClosing then runs the same
            ' check again.
            If fn_algunoCambiosSinGuardar() Then Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when at least one USUARIOS row has the administrator type, counting
    ''' removed users too; a database error returns False, which blocks closing.
    ''' </summary>
    Private Function fn_algunoCambiosSinGuardar() As Boolean
        Try
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            Dim cmd As OleDbCommand = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "SELECT COUNT(*) FROM USUARIOS WHERE ID_TIPO_USUARIO = " & gg_id_tipo_usuario_administrador
            Dim cUsuarios As Integer = cmd.ExecuteScalar
            ' For example, if the only administrator was changed to another type, the count is 0,
            ' the message shows and closing is refused.
            If cUsuarios = 0 Then
                Msg("Es necesario dejar por lo menos 1 usuario con perfil administrador.", "No se puede realizar esa acción", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "!¬,2", 0, True)
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            escribirFicheroLog("Error en la rutina " & ex.TargetSite.Name & vbCr & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the user type editor modally; the combo here is not reloaded afterwards.
    ''' </summary>
    Private Sub fn_btnTiposUsuario(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddUserTypeButton.Click
        Try
            Dim frmTipos As New frmTiposUsuarios
            frmTipos.Owner = Me
            frmTipos.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shows the password as plain text while the box is checked and masked otherwise.
    ''' </summary>
    Private Sub handler_chkMostrarClave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowPasswordCheckBox.CheckedChanged
        If ShowPasswordCheckBox.Checked = True Then
            'mostramos las passwords
            PasswordTextBox.UseSystemPasswordChar = False
        Else
            PasswordTextBox.UseSystemPasswordChar = True
        End If
    End Sub

    Private Sub frmUsuarios_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If fn_algunoCambiosSinGuardar() = False Then
            ' Cancelling keeps the form open until an administrator user exists, whatever started
            ' the close.
            e.Cancel = True
        End If
    End Sub

#End Region

#Region "MAPEO DE TECLAS"
    ''' <summary>
    ''' Maps Escape to exit, F5 to a new user, Delete to removal only while the list has focus, and
    ''' Enter to save only while an editing control has focus; it always returns False, so every key
    ''' still reaches normal processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Escape
                fn_btnSalir()
            Case Keys.F5
                fn_btnNuevoUsuario()
            Case Keys.Delete
                If Me.UsersListView.Focused Then
                    fn_btneliminar()
                Else
                    Return False
                End If
            Case Keys.Return
                If Me.NameTextBox.Focused Or Me.PasswordTextBox.Focused Or Me.UserTypeComboBox.Focused Or Me.ShowPasswordCheckBox.Focused Then
                    fn_btnguardar()
                Else
                    Return False
                End If
        End Select
        Return False
    End Function

#End Region

End Class
End Namespace
