Imports App.Text
Imports DataLayer.DL_General

Namespace nspaceLannerix
''' <summary>
''' Dialog to list, add, rename and delete shipping methods (table Fenvio). A double-clicked method
''' is returned to the owning screen.
''' </summary>
Public Class frmAgregarFenvio
#Region "Declaraciones"
    Friend _clientForm As System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the most recently constructed dialog.
    ''' </summary>
    Friend Shared _instance As frmAgregarFenvio
    Friend Shared _dataSet As New DataSet
    ''' <summary>
    ''' Values used: "Agregar", "aceptar", "cancelar". Only the lowercase ones map to a DialogResult
    ''' on close.
    ''' </summary>
    Dim accionCierre As String = "" 'Almacena el tipo de evento que se ha source_formado para cerrar el formulario

    Friend Shared _lockedBy As String = ""
    ''' <summary>
    ''' Shared, so the value is kept across openings of the dialog within the same process.
    ''' </summary>
    Friend Shared _dataChanged As Boolean = False

    Friend Shared _editMode As String = ""
#End Region


#Region "Constructores"
    Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
        '========05/11/2008==========================
        _instance = Me 'Para el tratamiento de errores y duplicidades

    End Sub
    ''' <summary>
    ''' Owner, not this field, decides where a chosen method is returned in cerrar and on
    ''' double-click.
    ''' </summary>
    Sub New(ByVal frmCliente As Form)

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
        '========05/11/2008==========================
        _instance = Me 'Para el tratamiento de errores y duplicidades
        _clientForm = frmCliente 'Para conocer que formulario llamó al actual
    End Sub
#End Region

    ''' <summary>
    ''' Always returns False, so the keys still reach the focused control. Delete acts only in the
    ''' list, and Return acts only in the text box.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Escape
                cerrar()
            Case Keys.F5
                refrescar()
            Case Keys.Delete
                If ltbFEnvio.Focused Then
                    eliminar()
                End If

            Case Keys.Return
                If txtFEnvio.Focused Then
                    guardar()
                End If
        End Select
        Return False
    End Function


    ''' <summary>
    ''' Controls are translated before the data is loaded, and the form starts with an empty text
    ''' box.
    ''' </summary>
    Private Sub frmAgregarFenvio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            traducir(Me)

            cargarDatos()
            txtFEnvio.Focus()
            txtFEnvio.Text = ""
            _editMode = ""
            accionCierre = "Agregar"
        Catch ex As Exception
            escribirFicheroLog("Módulo frmAgregarFenvio.frmAgregarFenvio_Load " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try
    End Sub

#Region "Declaraciones de procedimientos particulares"


    ''' <summary>
    ''' Reloads Fenvio into a new DataSet and rebinds the list, using the first column as value.
    ''' </summary>
    Private Sub cargarDatos()
        Dim dRow As DataRow
        Try
            'Desasignar cualquier manejador del controlador que contenga los registros 
            RemoveHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged 'Se desmarca el evento elegido
            _dataSet = New DataSet()
            SharedState.gg_adFEnvio = New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("select * from Fenvio ", gg_cnLanneRix))


            ' The command builder derives the insert, update and delete commands from the select.
            ' The Update calls in guardar and eliminar depend on it.
            SharedState.gg_builderFEnvio = New OleDb.OleDbCommandBuilder(SharedState.gg_adFEnvio)
            SharedState.gg_adFEnvio.Fill(_dataSet, "Fenvio")

            For Each dRow In _dataSet.Tables("Fenvio").Rows
                ' nombreF holds the translated name used for display. Saving writes to FEnvio.
                dRow("nombreF") = traducir(dRow("FEnvio").ToString)
            Next

            If _dataSet.Tables("Fenvio").Rows.Count > 0 Then

                ltbFEnvio.DataSource = _dataSet.Tables("Fenvio")
                ltbFEnvio.ValueMember = _dataSet.Tables("Fenvio").Columns(0).ToString
                ltbFEnvio.DisplayMember = _dataSet.Tables("Fenvio").Columns(1).ToString

            Else
                ltbFEnvio.DataSource = Nothing
            End If
            'Aignar manejador permanentemente al controlador
            ltbFEnvio.SelectedIndex = -1
            ' It is attached again only after SelectedIndex is set to -1, so the form opens with
            ' nothing selected and an empty text box.
            AddHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged 'Se marca el evento elegido

        Catch ex As Exception
            escribirFicheroLog("Módulo  frmAgregarFenvio.cargarDatos " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try
    End Sub

    Private Sub cerrar()
        Try
            If _dataChanged = True Then
                accionCierre = "aceptar" 'Avisar al formulario que hay que buscar los resultados
            Else
                accionCierre = "cancelar" 'No hay que actualizar resultado
            End If

            ' The owner is recognised by its upper-cased type name. Setting -1 tells it that no
            ' method was chosen.
            If Me.Owner IsNot Nothing Then
                If Me.Owner.GetType().Name.Trim().ToUpper() = "FRMAGREGARCLIENTE" Then
                    CType(Me.Owner, frmAgregarCliente).g_fenvSelecc = -1
                ElseIf Me.Owner.GetType().Name.Trim().ToUpper() = "LANNERIX" Then
                    CType(Me.Owner, Lannerix.Lannerix).g_fenvioSelecc = -1
                End If
            End If

            Me.Close()
        Catch ex As Exception
            escribirFicheroLog("Módulo frmAgregarFenvio.cerrar " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The table lock is released on every close. accionCierre maps to DialogResult as eliminar→Yes,
    ''' aceptar→OK and cancelar→Cancel. Any other value leaves DialogResult unchanged, and errors
    ''' here are ignored so that closing cannot fail.
    ''' </summary>
    Private Sub frmAgregarFenvio_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Releases this form's lock on the Fenvio records whichever way the form is closed.
            desbloquearRegistro(vk_tablaFEnvio)

            Select Case accionCierre
                Case "eliminar"
                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                Case "aceptar"
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Case "cancelar"
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each selection rereads Fenvio from the database. The text box therefore shows the latest
    ''' stored name, and a row removed by another user is detected.
    ''' </summary>
    Private Sub ltbFEnvio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbFEnvio.SelectedIndexChanged
        Dim resultados() As DataRow ' Para la búsqueda mediante select en un datatable
        Dim vl_nregistro As Integer = -1 ' Para guardar el indice de la posición de los resutados
        Dim mdv_id
        Dim dRow As DataRow
        Try
            txtFEnvio.Enabled = True
            lblUsuarioBloqueo.Text = ""

            ' vl_nregistro is the position in the list. The freshly loaded table is searched by id
            ' below, so a row another user removed above it does not shift the one shown.
            vl_nregistro = ltbFEnvio.SelectedIndex 'Se guarda la longitud de la selección realizada Lisbox antigua
            mdv_id = ltbFEnvio.SelectedValue 'Se obtien el valor seleccionado en Listbox

            'Se controla si el registro esta bloqueado
            _lockedBy = registroBloqueado(mdv_id, vk_tablaFEnvio)
            ' A non-empty user name means another user holds the record. It is still shown, but
            ' editing is disabled.
            If _lockedBy.Trim.Length > 0 Then
                txtFEnvio.Enabled = False
                lblUsuarioBloqueo.Text = "Bloq. " & _lockedBy.ToUpper
            End If
            '----------------------------------------------

            'Se refrescan los datos
            _dataSet = New DataSet()
            SharedState.gg_adFEnvio = New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("select * from Fenvio ", gg_cnLanneRix))

            SharedState.gg_builderFEnvio = New OleDb.OleDbCommandBuilder(SharedState.gg_adFEnvio)
            SharedState.gg_adFEnvio.Fill(_dataSet, "Fenvio")

            For Each dRow In _dataSet.Tables("Fenvio").Rows
                dRow("nombreF") = traducir(dRow("FEnvio").ToString)
            Next

            'Desasignar cualquier manejador del controlador que contenga los registros 
            RemoveHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged 'Se desmarca el evento elegido

            If _dataSet.Tables("Fenvio").Rows.Count > 0 Then
                resultados = _dataSet.Tables("Fenvio").Select("idFenvio=" & mdv_id)

                ' No match means the row was deleted after the list was loaded. The list is
                ' rebuilt and the form returns to an empty state.
                If resultados.Length = 0 Then ' El registro ha sido borrado
                    Msg(vv_msgRegDelete, "Lannerix - Agregar Forma de Envio", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True) 'Formas de envío

                    'Desasignar cualquier manejador del controlador que contenga los registros 
                    RemoveHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged 'Se desmarca el evento elegido
                    'Volver a llenar el combo con los datos actualizados
                    If _dataSet.Tables("Fenvio").Rows.Count > 0 Then
                        ltbFEnvio.DataSource = _dataSet.Tables("Fenvio")
                        ltbFEnvio.ValueMember = _dataSet.Tables("Fenvio").Columns(0).ToString
                        ltbFEnvio.DisplayMember = _dataSet.Tables("Fenvio").Columns(1).ToString
                        'borrar registro
                        ltbFEnvio.SelectedIndex = -1
                    Else
                        ltbFEnvio.DataSource = Nothing
                    End If
                    'Aignar manejador permanentemente al controlador
                    AddHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged 'Se marca el evento elegido

                    'Se inicializan los controles
                    txtFEnvio.Enabled = True
                    txtFEnvio.Text = ""
                    lblUsuarioBloqueo.Text = ""
                    _editMode = ""

                    'Se desbloquea el registro eliminado
                    desbloquearRegistro("Fenvio")
                    Exit Sub
                Else ' El registro existe

                    ' _editMode keeps the untranslated name of the row being edited, while the
                    ' text box shows the translated nombreF.
                    txtFEnvio.Text = resultados(0)("nombreF").ToString 'Rellenar controles con los datos actualizados
                    _editMode = resultados(0)("FEnvio").ToString 'Actualizar variabe de descripcion
                    'Volver a llenar el combo con los datos actualizados
                    ltbFEnvio.DataSource = _dataSet.Tables("Fenvio")
                    ltbFEnvio.ValueMember = _dataSet.Tables("Fenvio").Columns(0).ToString
                    ltbFEnvio.DisplayMember = _dataSet.Tables("Fenvio").Columns(1).ToString
                    'fijar registro seleccionado
                    ltbFEnvio.SelectedIndex = _dataSet.Tables("Fenvio").Rows.IndexOf(resultados(0))
                End If
            Else
                ltbFEnvio.DataSource = Nothing
                txtFEnvio.Enabled = True
                txtFEnvio.Text = ""
                lblUsuarioBloqueo.Text = ""
                _editMode = ""
                'Se desbloquea el registro eliminado
                desbloquearRegistro("Fenvio")
            End If
            'Aignar manejador permanentemente al controlador
            AddHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged 'Se marca el evento elegido

        Catch ex As Exception
            escribirFicheroLog("Módulo frmAgregarFenvio.ltbFEnvio_SelectedIndexChanged " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Empty or blank text does nothing. Unless _editMode is "agregar" or empty (no row picked), the row at the list's
    ''' selected index is updated.
    ''' </summary>
    Private Sub guardar()
        Dim resutados() As DataRow ' Para la búsqueda mediante expresión en un datatable
        Dim drAux As DataRow

        Try
            If txtFEnvio.Text.Trim.Length > 0 Then


                If _editMode <> "agregar" AndAlso _editMode <> "" Then 'Actualizar Registro

                    _dataSet.Tables("Fenvio").Rows(ltbFEnvio.SelectedIndex)("FEnvio") = txtFEnvio.Text
                Else
                    'Controlar duplicados
                    resutados = _dataSet.Tables("Fenvio").Select("FEnvio='" & txtFEnvio.Text.Trim.Replace("'", "''") & "'")
                    If resutados.Length > 0 Then
                        Msg(vv_msgRegDuplic, "Lannerix - Agregar Forma de Envio", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
                        Exit Sub
                    End If
                    drAux = _dataSet.Tables("Fenvio").NewRow
                    drAux("idFenvio") = getMaxID("Fenvio", "idFenvio", gg_cnLanneRix)
                    drAux("FEnvio") = txtFEnvio.Text
                    _dataSet.Tables("Fenvio").Rows.Add(drAux)

                End If
                ' Update sends only the changed rows through the builder's commands. cargarDatos
                ' then reloads the list from the stored data.
                SharedState.gg_adFEnvio.Update(_dataSet, "Fenvio")

                cargarDatos()

                ' Detached so that selecting the first item does not load it into the text box,
                ' which is cleared just above.
                RemoveHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged
                _editMode = ""
                txtFEnvio.Text = "" 'Poner el combo en blanco para seguir ingresando nuevos  datos
                ltbFEnvio.SelectedIndex = 0
                ' Any save or delete makes cerrar report "aceptar", so the caller knows to reload
                ' its results.
                _dataChanged = True
                AddHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged
            End If
        Catch ex As Exception
            escribirFicheroLog("Módulo frmAgregarFenvio.guardar " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try
    End Sub

    Private Sub txtFEnvio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFEnvio.TextChanged
        ' Emptying the text box drops the remembered name of the row being edited.
        If txtFEnvio.Text.Trim.Length = 0 Then
            _editMode = ""
        End If
    End Sub

    Private Sub refrescar()
        txtFEnvio.Text = "" 'Poner el combo en blanco para seguir ingresando nuevos  datos
        _editMode = ""
        txtFEnvio.Focus()
    End Sub

    ''' <summary>
    ''' Deletion needs a selected item, stops when clients still use the method, and asks for
    ''' confirmation first.
    ''' </summary>
    Private Sub eliminar()
        Try
            If ltbFEnvio.SelectedIndex = -1 Then
                Msg(vv_msgRegSelect, "Lannerix - Agregar Forma de Envio", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "", 0, True)
                Exit Sub
            End If

            Dim adFENVIO As New OleDb.OleDbDataAdapter 'Creando del Data Adapter para la ejecución de las consultas a realizar
            ' Clients refer to a shipping method through EnvioCom. OleDb binds ? parameters by
            ' position, so the parameter name is only a label.
            adFENVIO = New OleDb.OleDbDataAdapter("select count(*) from Cliente where Cliente.EnvioCom=?", gg_cnLanneRix) 'Llenando el Data Adapter
            adFENVIO.SelectCommand.Parameters.AddWithValue("@EnvioCom", ltbFEnvio.SelectedValue)
            adFENVIO.Fill(_dataSet, "cliente")

            If CInt(_dataSet.Tables("cliente").Rows(_dataSet.Tables("cliente").Rows.Count - 1)(0)) > 0 Then

                Msg(vv_msgRegDependencia, "Lannerix - Agregar Forma de Envio", botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, "fenvio", 0, True)
                ' Fill appends to an existing table, so the cliente result is cleared before the
                ' next check.
                _dataSet.Tables("cliente").Clear()
                Exit Sub

            Else

                If Msg(vv_msgEliminReg, "Lannerix - Agregar Forma de Envio", botones.YesNo, iconos.Eliminar, tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.si Then

                    ' The position is saved before Delete so that the previous entry can be
                    ' selected afterwards. Deleting the first entry gives -1, which means no
                    ' selection.
                    Dim vl_nregistro As Integer = ltbFEnvio.SelectedIndex 'Se guarda la longitud de la selección realizada

                    ' The list is bound to the table: Delete moves its selection, whose handler reloads the data.
                    RemoveHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged
                    _dataSet.Tables("Fenvio").Rows(ltbFEnvio.SelectedIndex).Delete() 'Borrando registro
                    SharedState.gg_adFEnvio.Update(_dataSet, "Fenvio") 'Guardar los cambios al dataset
                    AddHandler ltbFEnvio.SelectedIndexChanged, AddressOf ltbFEnvio_SelectedIndexChanged

                    If ltbFEnvio.Items.Count > 0 Then 'Controlar que exista algun elemento en el combo para poder asignarle el índice

                        ltbFEnvio.SelectedIndex = vl_nregistro - 1 'Borrando el combo para dejarlo disponible para un nuevo registro
                        txtFEnvio.Text = "eliminado" 'Pasar le valor a la variable para que no se controlen duplicados
                        ltbFEnvio.Text = "agregar"  'Poner el combo en blanco para seguir ingresando nuevos  datos
                        _editMode = "agregar"
                        txtFEnvio.Focus() 'Pasar el foco a la caja de texto con el indice anterior

                    Else 'No se continuan agregando registros

                        txtFEnvio.Text = "agregar" 'Pasar le valor a la variable para que no se controlen duplicados
                        ltbFEnvio.Text = "cancelar"  'Poner el combo en blanco para seguir ingresando nuevos  datos
                        _editMode = "cancelar"
                        txtFEnvio.Focus() 'Pasar el foco a la caja de texto con el indice anterior

                    End If

                    ' Marks the data as changed so that closing returns OK.
                    _dataChanged = True

                End If

            End If
        Catch ex As Exception
            escribirFicheroLog("Módulo frmAgregarFenvio.eliminar " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' The value handed back to the owner is the 1-based list position (SelectedIndex + 1), not the
    ''' idFenvio bound as ValueMember.
    ''' </summary>
    Private Sub ltbFEnvio_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbFEnvio.DoubleClick
        Try
            If Me.Owner IsNot Nothing Then
                If Me.Owner.GetType().Name.Trim().ToUpper() = "FRMAGREGARCLIENTE" Then
                    CType(Me.Owner, frmAgregarCliente).g_fenvSelecc = ltbFEnvio.SelectedIndex + 1
                ElseIf Me.Owner.GetType().Name.Trim().ToUpper() = "LANNERIX" Then
                    ' From the main screen, a method can be assigned only when gg_id_cliente is
                    ' not -1.
                    Select Case gg_id_cliente
                        Case -1
                            Msg(vv_msgRegistroNoGuardado, "Lannerix - Agregar Forma de Envio", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "cancelar", 0, True)
                            Exit Sub
                        Case Else
                            CType(Me.Owner, Lannerix.Lannerix).g_fenvioSelecc = ltbFEnvio.SelectedIndex + 1
                    End Select
                End If
            End If
            ' "cancelar" gives DialogResult.Cancel even after a choice. The chosen method travels
            ' through the owner's field instead.
            accionCierre = "cancelar"
            Me.Close()
        Catch ex As Exception
            escribirFicheroLog("Módulo frmAgregarFenvio.ltbFEnvio_DoubleClick " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try
    End Sub



#End Region

End Class

End Namespace
