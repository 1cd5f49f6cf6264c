' Edits the list of user types and, for the selected type, which restrictions are assigned to it,
' writing each change straight to the database over the shared OleDb connection gg_cnLanneRix.
' Loading fills a shared DataSet through the shared adapter gg_adTiposUsuario and binds the types
' list. Each selection change then checks the record lock and reloads two restriction lists into a
' second DataSet. Adds, renames and deletes of types go through that DataSet and the adapter's
' generated commands. Restriction assignments run as SQL commands built by string concatenation
' and are mirrored in the bound tables. After a type change the form sets HasPendingChanges and
' asks the owning frmUsuarios to reload its types; on close it unlocks the table's records and
' turns the last action into a DialogResult.
Imports DataLayer.DL_General
Imports System.Data.OleDb

Namespace nspaceLannerix
Public Class frmTiposUsuarios
    ''' <summary>
    ''' Shared by all instances of the form; each list load replaces it with a new DataSet, so any
    ''' reference taken to the previous one no longer sees later edits.
    ''' </summary>
    Friend Shared UserTypesDataSet As New DataSet
    ''' <summary>
    ''' Rebuilt on every type selection by _cargarDatosListadoRestricciones; the single-restriction
    ''' handlers then edit the tables of mydsDatos in place instead of reloading.
    ''' </summary>
    Dim mydaRestricciones As OleDbDataAdapter
    Dim mydsDatos As DataSet
    ''' <summary>
    ''' The value the FormClosed handler compares to choose a DialogResult; Load resets it to
    ''' txtValorDefectoAccion.Text, and Escape overwrites it according to HasPendingChanges.
    ''' </summary>
    Dim sAccion As String = txtDesbloquearRegistros.Text
    ''' <summary>
    ''' Holds either the selected type's name or one of the marker texts txtConsultarLC.Text or
    ''' txtModoEditarTiTuTUForm.Text; _actualizarTipoUsuario reads it to choose between renaming and
    ''' inserting.
    ''' </summary>
    Friend Shared CurrentTypeName As String = New String(CType(literal_tipos.Text, Char()))
    ''' <summary>
    ''' Shared, and set back to False each time the form loads, so every instance starts with no
    ''' changes.
    ''' </summary>
    Friend Shared HasPendingChanges As Boolean = False

    ''' <summary>
    ''' Kept as a field so the adapter keeps its generated insert, update and delete commands, which
    ''' the later Update calls rely on.
    ''' </summary>
    Dim mycbbTiposUsuario As OleDbCommandBuilder

    ''' <summary>
    ''' Always returns False without calling the base, so every key is reported as not handled here
    ''' and goes on through normal key processing after the action below.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        If keyData = Keys.Escape Then
            ' The chosen text depends only on whether a save or delete happened in this session;
            ' the FormClosed handler maps it to the DialogResult.
            If HasPendingChanges Then
                sAccion = txtAccionCambios.Text
            Else
                sAccion = txtAccionSinCambios.Text
            End If
            _cerrarTipoUsuario()
        ElseIf keyData = Keys.F5 Then
            ResetTypeInput()
        ElseIf keyData = Keys.Delete Then
            ' Delete acts only while the types list has focus, so the key still edits text
            ' normally inside the text box.
            If ltbTiposUsuarios.Focused Then
                _eliminarTipoUsuario()
            End If
        ElseIf keyData = Keys.Enter Then
            ' Enter saves only from the name box; in any other control it has no effect here.
            If txtTipoUsuario.Focused Then
                _actualizarTipoUsuario()
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Order matters: the list load leaves SelectedIndex at -1, so setting it to 0 below changes
    ''' the index and fires _buscarIndiceTipoUsuario. That handler then overwrites the text box and
    ''' CurrentTypeName with the first type's name and loads its restrictions.
    ''' </summary>
    Private Sub _cargarTipoUsuario(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'traducir de ser necesario
            traducir(Me)
            ' Cleared before anything can be saved, so the flag reflects only changes made while
            ' this form is open.
            HasPendingChanges = False

            _cargarListadoTiposUsuario()

            txtTipoUsuario.Focus()

            txtTipoUsuario.Text = txtModoEditarTiTuTUForm.Text
            CurrentTypeName = txtModoEditarTiTuTUForm.Text

            If ltbTiposUsuarios.Items.Count > 0 Then
                ltbTiposUsuarios.SelectedIndex = 0
            End If
            ' Set last so that nothing earlier in Load can leave a different close action behind.
            sAccion = txtValorDefectoAccion.Text
        Catch ex As Exception
            ' Log line: the message text, a tab, the name of the method that threw, a line break
            ' and the full exception text.
            escribirFicheroLog(txtCargarLC.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the selection handler while rebinding, so setting DataSource and SelectedIndex does
    ''' not load restrictions for intermediate selections. On an exception the Catch only logs, so
    ''' the handler stays detached until the next reload that succeeds.
    ''' </summary>
    Private Sub _cargarListadoTiposUsuario()

        Try
            RemoveHandler ltbTiposUsuarios.SelectedIndexChanged, AddressOf _buscarIndiceTipoUsuario
            UserTypesDataSet = New DataSet
            gg_adTiposUsuario = New OleDbDataAdapter(New OleDbCommand(txtTodasTablaTiposUsuarios.Text, gg_cnLanneRix))
            ' The builder derives the adapter's insert, update and delete commands from the select
            ' query. The rename, insert and delete paths below depend on these commands when they
            ' call Update.
            mycbbTiposUsuario = New OleDbCommandBuilder(gg_adTiposUsuario)
            gg_adTiposUsuario.Fill(UserTypesDataSet, cadena_tablaTiposUsuarios)

            'se declara la columna clave de la tabla 
            Dim pK(0) As DataColumn
            ' The key makes Rows.Find by type ID possible; the rename and delete paths use it.
            pK(0) = UserTypesDataSet.Tables(cadena_tablaTiposUsuarios).Columns(txtIDUsuario.Text)
            UserTypesDataSet.Tables(txtTiposusTabla.Text).PrimaryKey = pK

            ' With no rows the list is left unbound and empty; later code that reads SelectedItem
            ' then gets Nothing.
            If UserTypesDataSet.Tables(txtTiposusTabla.Text).Rows.Count > 0 Then
                ltbTiposUsuarios.DataSource = UserTypesDataSet.Tables(cadena_tablaTiposUsuariosCopy)

                ' Column 0 is the ID and column 1 is the name; every handler below reads Item(0)
                ' as the type or restriction ID and Item(1) as the name.
                ltbTiposUsuarios.ValueMember = UserTypesDataSet.Tables(cadena_tablaTiposUsuariosCopy2).Columns.Item(0).ToString    'campo oculto
                ltbTiposUsuarios.DisplayMember = UserTypesDataSet.Tables(txtTiposusTabla.Text).Columns.Item(1).ToString    'campo visible
                ' No item is selected after binding, so the caller decides which one to select and
                ' when the selection event fires.
                ltbTiposUsuarios.SelectedIndex = -1
            Else
                ltbTiposUsuarios.DataSource = Nothing
            End If
            AddHandler ltbTiposUsuarios.SelectedIndexChanged, AddressOf _buscarIndiceTipoUsuario
        Catch ex As Exception
            escribirFicheroLog(txtCargarListadoLC.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Close raises FormClosed, where the DialogResult is set; any exception from Close is
    ''' swallowed.
    ''' </summary>
    Private Sub _cerrarTipoUsuario()
        Try
            Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unlocks the records first, then sets the result. If sAccion matches none of the three cases,
    ''' DialogResult keeps its current value. If two case texts are equal, the earlier case wins.
    ''' </summary>
    Private Sub _cerrarTiposUsuario(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            desbloquearRegistro(txtTiposusTabla.Text)

            Select Case sAccion
                Case txtValorDefectoAccion.Text
                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                Case txtConsultarLC.Text
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Case txtEliminarLC.Text
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End Select

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the name box from column 1, sets CurrentTypeName so the next save renames this type,
    ''' and checks whether another session holds a lock on the record. A non-empty lock result
    ''' disables editing and shows the holder in upper case; for example "abc" produces
    ''' txtRegistroBloqueado.Text followed by "ABC". The restriction lists are loaded whether or not
    ''' the record is locked.
    ''' </summary>
    Private Sub _buscarIndiceTipoUsuario(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbTiposUsuarios.SelectedIndexChanged
        Dim registroBloqueado As String = v_resetString
        Try
            Dim dr As DataRowView = CType(ltbTiposUsuarios.SelectedItem, DataRowView)

            ' dr is Nothing when the selection is cleared or the list is unbound; the name box and
            ' both restriction lists then keep their previous contents.
            If dr IsNot Nothing Then
                txtTipoUsuario.Text = dr.Item(1)
                CurrentTypeName = dr.Item(1)
                txtTipoUsuario.Enabled = True
                lblUsuarioBloqueo.Text = literal_NuevoTipoUsuario.Text
                registroBloqueado = DataLayer.DL_General.registroBloqueado(CType(dr.Item(0), Integer), cadena_tablaTiposUsuarios)

                If registroBloqueado.Trim.Length > 0 Then
                    txtTipoUsuario.Enabled = False
                    lblUsuarioBloqueo.Text = txtRegistroBloqueado.Text & registroBloqueado.ToUpper
                End If
                _cargarDatosListadoRestricciones(CType(dr.Item(0), Integer))
            End If
        Catch ex As Exception
            escribirFicheroLog(txtBuscarIndexLC.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs two queries for the given type ID, each built by putting the number between two texts,
    ''' for example 7 becomes the digits "7". Both results are filled into one new mydsDatos under
    ''' different table names. Each table gets a primary key on the restriction ID so the
    ''' single-move handlers can use Rows.Find, and each is bound to one of the two restriction list
    ''' boxes.
    ''' </summary>
    Private Sub _cargarDatosListadoRestricciones(ByVal iIDTipo As Integer)
        Try
            mydsDatos = New DataSet
            mydaRestricciones = New OleDbDataAdapter(txtCondicionWHERE.Text & iIDTipo & txtOrdenacionASC.Text, gg_cnLanneRix)
            Dim mycbbRestricciones As OleDbCommandBuilder = New OleDbCommandBuilder(mydaRestricciones)
            mydaRestricciones.Fill(mydsDatos, txtCopiaListado.Text)

            Dim pK(0) As DataColumn
            pK(0) = mydsDatos.Tables(txtRestriccCopia.Text).Columns(txtIDRestricc.Text)
            mydsDatos.Tables(txtRestricTabla.Text).PrimaryKey = pK

            ltbRestricciones.DataSource = mydsDatos.Tables(txtRestricCopia2.Text)
            ltbRestricciones.ValueMember = mydsDatos.Tables(txtRes1Tabla.Text).Columns(txtColIDRestricc.Text).ToString
            ltbRestricciones.DisplayMember = mydsDatos.Tables(txtRestriccCopia3.Text).Columns(txtColNombreRestricc.Text).ToString

            ' Filling into the same DataSet adds a second table beside the first rather than
            ' replacing it.
            mydaRestricciones = New OleDbDataAdapter(txtCondicionWHERE2.Text & iIDTipo & txtIDTipo.Text, gg_cnLanneRix)
            mydaRestricciones.Fill(mydsDatos, txtRestriccVELVIDEXTabla.Text)
            Dim pK2(0) As DataColumn
            pK2(0) = mydsDatos.Tables(txtRestriccionesAsignadas.Text).Columns(txtRestriccVentana.Text)
            mydsDatos.Tables(txtRestriccVELVIDEXTabla.Text).PrimaryKey = pK2

            ltbRestriccionesAsignadas.DataSource = mydsDatos.Tables(txtRestriccionesAsignadas.Text)
            ltbRestriccionesAsignadas.ValueMember = mydsDatos.Tables(txtComboIDRestricTablaCopy.Text).Columns(txtColIDRestriccAsignada.Text).ToString
            ltbRestriccionesAsignadas.DisplayMember = mydsDatos.Tables(txtRestricNombre.Text).Columns(txtColNombreRestriccAsignada.Text).ToString
        Catch ex As Exception
            escribirFicheroLog(txtCargarDatosLC.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the box is empty or holds only spaces, the mode text goes back to the edit marker; any
    ''' other typing leaves CurrentTypeName unchanged, so the next Enter still renames the selected
    ''' type.
    ''' </summary>
    Private Sub _comprobarTipoUsuario(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipoUsuario.TextChanged
        Try
            If txtTipoUsuario.Text.Trim.Length = 0 Then
                CurrentTypeName = txtModoEditarTiTuTUForm.Text
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into insert mode: with CurrentTypeName equal to txtConsultarLC.Text, the next
    ''' save in _actualizarTipoUsuario adds a new type instead of renaming. F5 calls this.
    ''' </summary>
    Friend Sub ResetTypeInput()
        Try
            txtTipoUsuario.Text = txtConsultarLC.Text
            CurrentTypeName = txtConsultarLC.Text
            txtTipoUsuario.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the name in the text box: empty or blank input is ignored and an existing name is
    ''' rejected. Otherwise it either renames the selected row or inserts a new one, writes through
    ''' gg_adTiposUsuario, reselects the item by name and tells the owner form to reload.
    ''' </summary>
    Private Sub _actualizarTipoUsuario()

        'declaro variables
        Dim dr As DataRow
        Dim sTemp() As DataRow
        Dim posicionFind As Integer = -1
        Dim iIDTipo As Integer = -1

        Try
            If txtTipoUsuario.Text.Trim.Length > 0 Then
                Dim arrSource() As DataColumn
                ' Single quotes are doubled so the name stays one literal inside the Select
                ' filter; for example it's becomes it''s.
                sTemp = UserTypesDataSet.Tables(txtRestText.Text).Select(txtFiltroNombreTipo.Text & txtTipoUsuario.Text.Trim.Replace("'", "''") & txtFiltroFin.Text)
                If sTemp.Length > 0 Then
                    Msg(txtTipoUsuarioExistente.Text, txtTipoUsuarioDuplicado.Text, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, txtModoEditarTiTuTUForm.Text, 0, True)
                    txtTipoUsuario.Focus()
                    Exit Sub
                End If

                ' Detached so that updating the table and reselecting by name do not reload
                ' restrictions or overwrite the text box partway through the save.
                RemoveHandler ltbTiposUsuarios.SelectedIndexChanged, AddressOf _buscarIndiceTipoUsuario

                ' CurrentTypeName decides the mode: equal to txtConsultarLC.Text, or with no type
                ' selected, the text is a new type to insert; otherwise the selected type is renamed.
                If CurrentTypeName <> txtConsultarLC.Text AndAlso ltbTiposUsuarios.SelectedItem IsNot Nothing Then
                    'si el registro existe
                    iIDTipo = CType(CType(ltbTiposUsuarios.SelectedItem, DataRowView).Row.Item(0), Integer)
                    ' The administrator type cannot be renamed; the handler detached above is
                    ' attached again before leaving.
                    If iIDTipo = gg_id_tipo_usuario_administrador Then
                        Msg(txtValNuevoValorSi.Text, txtNoCambiarEsteTipoUsuario.Text, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, txtModoEditarTiTuTUForm.Text, 0, True)
                        AddHandler ltbTiposUsuarios.SelectedIndexChanged, AddressOf _buscarIndiceTipoUsuario
                        Exit Sub
                    End If

                    ' Edits the row found by ID in the keyed table; the Update below then sends it
                    ' through the builder's generated UPDATE.
                    UserTypesDataSet.Tables(txtTiposusTabla.Text).Rows.Find(iIDTipo).Item(txtRestText.Text) = txtTipoUsuario.Text
                    gg_adTiposUsuario.Update(UserTypesDataSet, cadena_tablaTiposUsuariosCopy)

                    ' The renamed item is found by name. FindStringExact returns -1 when the name
                    ' is not found, and assigning -1 clears the selection.
                    posicionFind = ltbTiposUsuarios.FindStringExact(txtTipoUsuario.Text)
                    If posicionFind <> ltbTiposUsuarios.SelectedIndex Then
                        ltbTiposUsuarios.SelectedIndex = posicionFind
                    End If
                    ' Afterwards the mode holds the new name, so a further Enter renames the same
                    ' type again instead of inserting.
                    CurrentTypeName = txtTipoUsuario.Text
                Else
                    'si el registro es nuevo
                    dr = UserTypesDataSet.Tables(cadena_tablaTiposUsuariosCopy3).NewRow
                    ' The new ID comes from getMaxID, read from the database before the insert,
                    ' and is set explicitly on the row.
                    dr.Item(txtIDUsuario.Text) = DataLayer.DL_General.getMaxID(txtTiposusTabla.Text, txtIDUsuario.Text, gg_cnLanneRix)
                    dr.Item(txtRestText.Text) = txtTipoUsuario.Text
                    UserTypesDataSet.Tables(cadena_tablaTiposUsuariosCopy).Rows.Add(dr)
                    ' Update sends the added row as an INSERT and accepts it, so the row stays in
                    ' the table as unchanged.
                    gg_adTiposUsuario.Update(UserTypesDataSet, cadena_tablaTiposUsuarios)

                    RemoveHandler ltbTiposUsuarios.SelectedIndexChanged, AddressOf _buscarIndiceTipoUsuario

                    ' Clearing DataSource before binding again forces the list to rebuild with the
                    ' new row, and the display and value members are set again afterwards.
                    ltbTiposUsuarios.DataSource = Nothing
                    ltbTiposUsuarios.DataSource = UserTypesDataSet.Tables(cadena_tablaTiposUsuariosCopy4)

                    ltbTiposUsuarios.ValueMember = UserTypesDataSet.Tables(cadena_tablaTiposUsuarios).Columns.Item(0).ToString    'campo oculto
                    ltbTiposUsuarios.DisplayMember = UserTypesDataSet.Tables(cadena_tablaTiposUsuariosCopy3).Columns.Item(1).ToString    'campo visible

                    arrSource = New DataColumn() {UserTypesDataSet.Tables(cadena_tablaTiposUsuariosCopy3).Columns(txtIDUsuario.Text)}
                    ' The table's key stays the ID column, so Rows.Find on this table still
                    ' matches by ID.
                    UserTypesDataSet.Tables(txtTiposusTabla.Text).PrimaryKey = arrSource

                    ' Selects the new item by its name. The selection handler is detached here, so
                    ' the restriction lists are not reloaded for it.
                    posicionFind = ltbTiposUsuarios.FindStringExact(txtTipoUsuario.Text)

                    If posicionFind <> ltbTiposUsuarios.SelectedIndex Then
                        ltbTiposUsuarios.SelectedIndex = posicionFind
                    End If

                    AddHandler ltbTiposUsuarios.SelectedIndexChanged, AddressOf _buscarIndiceTipoUsuario

                    ' Both are reset to the insert marker, so the next Enter adds another new type
                    ' rather than renaming the one just added.
                    txtTipoUsuario.Text = txtConsultarLC.Text
                    CurrentTypeName = txtConsultarLC.Text
                End If
                ' Marks that the database changed, which makes Escape choose
                ' txtAccionCambios.Text.
                HasPendingChanges = True

                AddHandler ltbTiposUsuarios.SelectedIndexChanged, AddressOf _buscarIndiceTipoUsuario
                ' Owner must be a frmUsuarios: another form type makes the cast throw, and with no
                ' owner the call throws; either way the Catch only logs, after the save has
                ' already been written.
                CType(Owner, frmUsuarios).LoadUserTypes()

            End If
        Catch ex As Exception
            escribirFicheroLog(txtActualizarLC.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected type after three checks: an item must be selected, the type must not be
    ''' the administrator, and no rows may come back from the query for this type ID. The user must
    ''' also confirm. The type row goes first through the adapter, then two commands delete
    ''' restriction rows for that ID. This local mydsDatos hides the field of the same name.
    ''' </summary>
    Private Sub _eliminarTipoUsuario()
        'declaro variables
        Dim gg_adTiposUsuario_ As OleDbDataAdapter
        Dim mydsDatos As New DataSet

        Try
            If ltbTiposUsuarios.SelectedIndex = -1 Then
                DataLayer.DL_General.Msg(txtTiEl.Text, txtSeleccionarRegistroEliminar.Text, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, txtEliminarTipoUsuarioCaption.Text, 0, True)
                Exit Sub
            End If

            gg_adTiposUsuario_ = New OleDbDataAdapter
            Dim iIDTipo As Integer = CType(CType(ltbTiposUsuarios.SelectedItem, DataRowView).Row.Item(0), Integer)

            If iIDTipo = gg_id_tipo_usuario_administrador Then
                Msg(txtNoEliminarTipoAstamiento.Text, txtEsRegistroInicial.Text, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, txtModoEditarTiTuTUForm.Text, 0, True)
                Exit Sub
            End If

            gg_adTiposUsuario_ = New OleDbDataAdapter(txtComboUsuariosCopy.Text & iIDTipo & txtIDTipo.Text, gg_cnLanneRix)
            gg_adTiposUsuario_.Fill(mydsDatos, txtTiposusTabla.Text)

            ' Any row returned means the type is still in use, so it is refused and nothing is
            ' deleted.
            If mydsDatos.Tables(txtRestText.Text).Rows.Count > 0 Then
                Msg(txtAlertaNoEliminarRegistroAsigando.Text, txtTipoUsuarioNoEliminar.Text, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, txtModoEditarTiTuTUForm.Text, 0, True)
            Else
                ' Only a "yes" answer continues; "no" leaves both the data and the selection as
                ' they were.
                If Msg(txtAlertaEliminarRegistro.Text, txtEliminarRegistro.Text, botones.YesNo, iconos.Eliminar, tipoMsg.msgGeneral, txtEliminarTipoUsuarioCaption.Text, 0, True) = Mensaje.respuesta.si Then
                    Dim comDeleteRestriccionesVELVIDEX As OleDbCommand
                    ' The index is stored before the row is removed, because deletion changes both
                    ' the list and its selection.
                    Dim lPosicion As Integer = ltbTiposUsuarios.SelectedIndex
                    UserTypesDataSet.Tables(txtRestUsuariosCopia.Text).Rows.Find(iIDTipo).Delete()

                    ' Update sends the row marked Deleted as a DELETE and then removes it from the
                    ' table, so it also leaves the bound list.
                    gg_adTiposUsuario.Update(UserTypesDataSet, cadena_tablaTiposUsuariosCopy3)

                    comDeleteRestriccionesVELVIDEX = gg_cnLanneRix.CreateCommand()
                    comDeleteRestriccionesVELVIDEX.CommandText = txtDeleteRestriccionesVELVIDEX.Text & iIDTipo
                    comDeleteRestriccionesVELVIDEX.ExecuteNonQuery()

                    comDeleteRestriccionesVELVIDEX.CommandText = txtDeleteOtrasRestricciones.Text & iIDTipo
                    comDeleteRestriccionesVELVIDEX.ExecuteNonQuery()

                    ' Selects the item above the deleted one: removing index 3 selects index 2,
                    ' while removing index 0 gives -1 and clears the selection.
                    If ltbTiposUsuarios.Items.Count > 0 Then
                        ltbTiposUsuarios.SelectedIndex = lPosicion - 1
                        txtTipoUsuario.Text = txtRestText.Text
                        ltbTiposUsuarios.Text = txtModoEditarTiTuTUForm.Text
                        CurrentTypeName = txtModoEditarTiTuTUForm.Text
                        txtTipoUsuario.Focus()
                    Else
                        txtTipoUsuario.Text = txtModoEditarTiTuTUForm.Text
                        ltbTiposUsuarios.Text = txtConsultarLC.Text
                        CurrentTypeName = txtConsultarLC.Text
                        txtTipoUsuario.Focus()
                    End If
                    HasPendingChanges = True
                    CType(Owner, frmUsuarios).LoadUserTypes()
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(txtModoEditarTiTuTU.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every assigned restriction of the selected type, one DELETE per item in the assigned
    ''' list using the type ID and the item's column 0. It then reloads both lists from the
    ''' database. With no type selected, dr is Nothing, the read throws before any command runs, and
    ''' the Catch logs it.
    ''' </summary>
    Private Sub _quitarRestricciones(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuitarTodos.Click
        Dim comDeleteTodasRestrictVELVIDEX As OleDbCommand

        'declaro variables
        Dim iIDTipoUsuario As Integer = -1
        Dim dr, drRestric As DataRowView

        Try
            dr = CType(ltbTiposUsuarios.SelectedItem, DataRowView)
            iIDTipoUsuario = CType(dr.Item(0), Integer)

            For Each drRestric In ltbRestriccionesAsignadas.Items
                comDeleteTodasRestrictVELVIDEX = gg_cnLanneRix.CreateCommand
                comDeleteTodasRestrictVELVIDEX.CommandText = txtDeleteRestr.Text & iIDTipoUsuario & txtDeleteRestr2.Text & drRestric.Item(0)
                comDeleteTodasRestrictVELVIDEX.ExecuteNonQuery()
            Next

            ' Unbound first; the reload below binds both lists again from the rows actually stored
            ' in the database.
            ltbRestriccionesAsignadas.DataSource = Nothing
            _cargarDatosListadoRestricciones(iIDTipoUsuario)

        Catch ex As Exception
            escribirFicheroLog(txtDeleteOtrasRestricciones.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns every listed available restriction to the selected type, one INSERT per item, then
    ''' reloads both lists from the database. A failure partway leaves the earlier inserts stored,
    ''' because the Catch only logs.
    ''' </summary>
    Private Sub _aniadirRestricciones(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAñadirTodos.Click
        Dim comAssignParameterTodasRestrict As OleDbCommand

        'declaro vriables
        Dim iIDTipoUsuario As Integer = -1
        Dim dr, drRestric As DataRowView

        Try
            dr = CType(ltbTiposUsuarios.SelectedItem, DataRowView)
            iIDTipoUsuario = CType(dr.Item(0), Integer)

            For Each drRestric In ltbRestricciones.Items
                comAssignParameterTodasRestrict = gg_cnLanneRix.CreateCommand
                comAssignParameterTodasRestrict.CommandText = txtInsertRestricc.Text & iIDTipoUsuario & txtRestricc.Text & drRestric.Item(0) & txtInsertRestriccFin.Text
                comAssignParameterTodasRestrict.ExecuteNonQuery()
            Next

            ltbRestricciones.DataSource = Nothing
            _cargarDatosListadoRestricciones(iIDTipoUsuario)

        Catch ex As Exception
            escribirFicheroLog(txtValRestricciones.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected assigned restriction back to the available list without a reload. A new
    ''' row copies its ID and name, the old row is deleted by key and the new row is inserted at
    ''' index 0, so it appears first. The bound tables change before the DELETE runs, so if the
    ''' command fails the lists show the move until the next reload.
    ''' </summary>
    Private Sub _unaRestrincionMenosAsignada(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
        Dim comDeleteRestrictVELVIDEX As OleDbCommand
        Dim iIDTipoUsuario As Integer = -1
        Dim iIDTipoRestric As Integer = -1

        Try
            Dim filaRestriccion As DataRow
            Dim drTipoUsuario As DataRowView = CType(ltbTiposUsuarios.SelectedItem, DataRowView)
            iIDTipoUsuario = CType(drTipoUsuario.Item(0), Integer)
            iIDTipoRestric = CType(CType(ltbRestriccionesAsignadas.SelectedItem, DataRowView).Row.Item(0), Integer)

            filaRestriccion = mydsDatos.Tables(txtRestriccionesAsignadas.Text).NewRow
            filaRestriccion.Item(0) = mydsDatos.Tables(txtRestricTabla.Text).Rows.Find(iIDTipoRestric).Item(0)
            filaRestriccion.Item(1) = mydsDatos.Tables(cadena_tablaTiposUsuariosCopy).Rows.Find(iIDTipoRestric).Item(1)

            ' Delete marks the row as deleted, and the bound view hides deleted rows, so the item
            ' leaves its list immediately.
            mydsDatos.Tables(txtRestriccVELVIDEXTabla.Text).Rows.Find(iIDTipoRestric).Delete()
            mydsDatos.Tables(txtRestriccVentana.Text).Rows.InsertAt(filaRestriccion, 0)

            comDeleteRestrictVELVIDEX = gg_cnLanneRix.CreateCommand

            comDeleteRestrictVELVIDEX.CommandText = txtDeleteFromRestr.Text & iIDTipoUsuario & txtDeleteFromRestr2.Text & iIDTipoRestric

            comDeleteRestrictVELVIDEX.ExecuteNonQuery()

        Catch ex As Exception
            escribirFicheroLog(txtAlertaDeleteRestr.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Button version of a single assignment: the same local move runs in the other direction,
    ''' followed by one INSERT for the type and restriction IDs. If the insert fails, the lists keep
    ''' showing the move until the next reload.
    ''' </summary>
    Private Sub _unaRestringAsignada(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        Dim comAssignRestricc As OleDbCommand
        Dim iIDTipoUsuario As Integer = -1
        Dim iIDTipoRestric As Integer = -1
        Dim filaRestriccion As DataRow
        Dim drTipoUsuario As DataRowView

        Try
            drTipoUsuario = CType(ltbTiposUsuarios.SelectedItem, DataRowView)
            iIDTipoUsuario = CType(drTipoUsuario.Item(0), Integer)
            iIDTipoRestric = CType(CType(ltbRestricciones.SelectedItem, DataRowView).Row.Item(0), Integer)

            filaRestriccion = mydsDatos.Tables(txtRestUsuariosCopia.Text).NewRow
            filaRestriccion.Item(0) = mydsDatos.Tables(txtComboIDRestricTablaCopy.Text).Rows.Find(iIDTipoRestric).Item(0)
            filaRestriccion.Item(1) = mydsDatos.Tables(cadena_tablaTiposUsuariosCopy).Rows.Find(iIDTipoRestric).Item(1)

            mydsDatos.Tables(txtRestriccionesAsignadas.Text).Rows.Find(iIDTipoRestric).Delete()
            mydsDatos.Tables(txtRestriccVELVIDEXTabla.Text).Rows.InsertAt(filaRestriccion, 0)

            comAssignRestricc = gg_cnLanneRix.CreateCommand
            comAssignRestricc.CommandText = txtInsertRestrict.Text & iIDTipoUsuario & txtInsertRestrict1.Text & iIDTipoRestric & txtInsertRestrictFin.Text

            comAssignRestricc.ExecuteNonQuery()

        Catch ex As Exception
            escribirFicheroLog(txtTiposUsuariosTabla.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Double-click version of a single assignment. It has the same steps as the button handler:
    ''' copy the row, delete it by key from one table, insert it at index 0 of the other, then run
    ''' one INSERT.
    ''' </summary>
    Private Sub _asignarRestriccionDobleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbRestricciones.DoubleClick
        Dim comAssignRestricc As OleDbCommand
        Dim iIDTipoUsuario As Integer = -1
        Dim iIDTipoRestric As Integer = -1
        Dim filaRestriccion As DataRow
        Dim drTipoUsuario As DataRowView

        Try
            drTipoUsuario = CType(ltbTiposUsuarios.SelectedItem, DataRowView)
            iIDTipoUsuario = CType(drTipoUsuario.Item(0), Integer)
            iIDTipoRestric = CType(CType(ltbRestricciones.SelectedItem, DataRowView).Row.Item(0), Integer)

            filaRestriccion = mydsDatos.Tables(txtRestriccVELVIDEXTabla.Text).NewRow
            filaRestriccion.Item(0) = mydsDatos.Tables(txtRestriccOrigen.Text).Rows.Find(iIDTipoRestric).Item(0)
            filaRestriccion.Item(1) = mydsDatos.Tables(txtRestriccCopia.Text).Rows.Find(iIDTipoRestric).Item(1)

            mydsDatos.Tables(txtRestriccVentana.Text).Rows.Find(iIDTipoRestric).Delete()
            mydsDatos.Tables(txtRestriccDestino.Text).Rows.InsertAt(filaRestriccion, 0)

            comAssignRestricc = gg_cnLanneRix.CreateCommand
            comAssignRestricc.CommandText = txtInsertRestricc.Text & iIDTipoUsuario & txtInsertRestriccMedio.Text & iIDTipoRestric & txtInsertRestriccFin.Text

            comAssignRestricc.ExecuteNonQuery()

        Catch ex As Exception
            escribirFicheroLog(txtAsignarRestriccLC.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Double-click version of removing one assigned restriction. Both ID and name are read from
    ''' the same keyed table before its row is deleted, then one DELETE for the type and restriction
    ''' IDs runs.
    ''' </summary>
    Private Sub _quitarRestriccionDobleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbRestriccionesAsignadas.DoubleClick
        Dim comDeleteRestrictVELVIDEX As OleDbCommand
        Dim iIDTipoUsuario As Integer = -1
        Dim iIDTipoRestric As Integer = -1

        Try
            Dim filaRestriccion As DataRow
            Dim drTipoUsuario As DataRowView = CType(ltbTiposUsuarios.SelectedItem, DataRowView)
            iIDTipoUsuario = CType(drTipoUsuario.Item(0), Integer)
            iIDTipoRestric = CType(CType(ltbRestriccionesAsignadas.SelectedItem, DataRowView).Row.Item(0), Integer)

            filaRestriccion = mydsDatos.Tables(txtRestricTabla.Text).NewRow
            filaRestriccion.Item(0) = mydsDatos.Tables(txtRestriccVELVIDEXTabla.Text).Rows.Find(iIDTipoRestric).Item(0)
            filaRestriccion.Item(1) = mydsDatos.Tables(txtRestriccVELVIDEXTabla.Text).Rows.Find(iIDTipoRestric).Item(1)

            mydsDatos.Tables(txtRestriccAsignadasTabla.Text).Rows.Find(iIDTipoRestric).Delete()
            mydsDatos.Tables(cadena_tablaTiposUsuariosCopy).Rows.InsertAt(filaRestriccion, 0)

            comDeleteRestrictVELVIDEX = gg_cnLanneRix.CreateCommand

            comDeleteRestrictVELVIDEX.CommandText = txtDeleteRestriccAsig.Text & iIDTipoUsuario & txtDeleteRestriccAsig2.Text & iIDTipoRestric

            comDeleteRestrictVELVIDEX.ExecuteNonQuery()

        Catch ex As Exception
            escribirFicheroLog(txtTiposUsuariosTabla.Text & Chr(9) & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
