Imports System.Data.OleDb
Imports DataLayer.DL_General

Namespace nspaceLannerix
Partial Public Class frmAgregarFpago
    Inherits System.Windows.Forms.Form

    Friend OwnerForm As System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the most recently constructed dialog, shared by all instances.
    ''' </summary>
    Friend Shared _instance As frmAgregarFpago
    ''' <summary>
    ''' Only "AltaEditDep", "AltaCliente" and "Nothing" set a DialogResult in the FormClosed
    ''' handler; "New" and "" leave it as it was.
    ''' </summary>
    Private state As String = "Nothing" 'estado del formulario respecto de la BD
    ''' <summary>
    ''' Shared, so every instance of the dialog reads and replaces the same DataSet.
    ''' </summary>
    Friend Shared _paymentData As New DataSet
    ''' <summary>
    ''' While this equals g_texto_sin_seleccion, Enter adds a new entry; any other value means the
    ''' selected row is being edited.
    ''' </summary>
    Friend Shared _currentMode As String = New String(g_texto_sin_seleccion) 'se usa para guardar el contenido del txt antes de confirmar con Enter
    ''' <summary>
    ''' Shared and only ever set to True in this class, so it keeps its value from one opening of
    ''' the dialog to the next.
    ''' </summary>
    Friend Shared _hasChanges As Boolean = False
    Friend Shared _lockedUser As String = ""


    Public Sub New()

        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _instance = Me

    End Sub
    Public Sub New(ByVal frmCliente As System.Windows.Forms.Form)

        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _instance = Me
        ' Stored only in OwnerForm; the return paths read Me.Owner, which is set by Owner or
        ' ShowDialog.
        OwnerForm = frmCliente

    End Sub

    'CONTROL DE ATAJOS POR TECLADO
    '-----------------------------------
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' The function never sets a return value, so it returns False and each key here also goes
        ' on to the focused control's normal handling.
        Select Case (keyData)

            Case Keys.Escape
                'PARA SALIR DEL FORMULARIO
                If _hasChanges = True Then
                    state = "New"
                Else
                    state = ""
                End If
                Me.btnSalir()

            Case Keys.Delete

                ' Only acts on the list, so Delete inside the text box keeps its usual meaning.
                If Me.ltbFPago.Focused Then
                    Me.eliminarFPago()
                End If

            Case Keys.F5
                'PARA DAR UN NUEVO ALTA
                Me.nuevoFPago()

            Case Keys.Return
                'PARA CONFIRMAR UNA EDICION EN LA LISTA DE FORMAS DE PAGO
                If Me.txtFPago.Focused Then
                    Me.btnConfirmarEdicionFPago()
                ElseIf Me.ltbFPago.Focused Then
                End If
        End Select

    End Function

    'INICIALIZAR FORMULARIO  
    '------------------------------------------ 
    Private Sub frmAgregarFpago_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call traducir(Me)

            Call cargarFPagos()

            'PONGO EL FOCO EN EL MANTENIMIENTO DE ESTE FORMULARIO
            Me.txtFPago.Focus()

            Me.txtFPago.Text = g_texto_sin_seleccion
            _currentMode = g_texto_sin_seleccion
            ' Form state after loading; Escape replaces it with "New" or "".
            state = "New"

        Catch ex As Exception
            Call escribirFicheroLog("Se ha producido un error en la ejecución de la función " & ex.TargetSite.Name & ". ErrorFeed: " & ex.ToString)
        End Try

    End Sub 'frmAgregarFpago_Load

    'CARGAR FPAGOS 
    '---------------------------------------- 
    Private Sub cargarFPagos()
        Try
            'DEASOCIO EL EVENTO para evitar efectos no deseados mientras cargo el ltb
            RemoveHandler ltbFPago.SelectedIndexChanged, AddressOf Me.ltbFPago_SelectedIndexChanged
            _paymentData = New DataSet

            'lleno el dataset con los datos de la tabla formas de pago
            gg_adFPago = New OleDbDataAdapter(New OleDbCommand(qSelectFpago, gg_cnLanneRix))
            ' Update later builds its INSERT and UPDATE from this builder, so adapter and builder
            ' must be recreated together from the same select query.
            gg_builderFPago = New OleDbCommandBuilder(gg_adFPago)
            gg_adFPago.Fill(_paymentData, tFPago)

            For Each drFPago As DataRow In _paymentData.Tables(tFPago).Rows
                'Traduzco los nombres de las FF de PAGO del dataset x su traduccion
                drFPago(c2Traduccion) = traducir(drFPago(c2).ToString)
            Next drFPago

            If _paymentData.Tables(tFPago).Rows.Count > 0 Then
                Me.ltbFPago.DataSource = _paymentData.Tables(tFPago)
                ' ID and name columns are taken by position here, while the selection handler uses
                ' h0Val and h1Val; both must point to the same columns.
                Me.ltbFPago.ValueMember = _paymentData.Tables(tFPago).Columns.Item(0).ToString 'fuerzo la columna de ID
                Me.ltbFPago.DisplayMember = _paymentData.Tables(tFPago).Columns.Item(1).ToString 'fuerzo la columna de la ff de pago
            Else
                Me.ltbFPago.DataSource = Nothing
            End If

            ' Starts with no selection, so no entry is locked until the user picks one.
            Me.ltbFPago.SelectedIndex = -1 'LO DESELECCIONO
            'ASOCIO EL EVENTO
            AddHandler ltbFPago.SelectedIndexChanged, AddressOf Me.ltbFPago_SelectedIndexChanged

        Catch ex As Exception
            Call escribirFicheroLog("Se ha producido un error en la ejecución de la función " & ex.TargetSite.Name & ". ErrorFeed: " & ex.ToString)
        End Try
    End Sub

    'BOTON SALIR
    '------------------------------ 
    Private Sub btnSalir()
        If Not Me.Owner Is Nothing Then
            ' Compared by upper-cased type name; any other owner gets no value set.
            Select Case Me.Owner.GetType.Name.Trim.ToUpper
                Case "FRMAGREGARCLIENTE"
                    ' -1 tells the owner that no payment method was chosen.
                    CType(Me.Owner, frmAgregarCliente).g_fpagoSelecc = -1
                Case "LANNERIX"
                    CType(Me.Owner, nspaceLannerix.Lannerix.Lannerix).g_fpagoSelecc = -1
            End Select
        End If
        Me.Close()
    End Sub

    'AL CERRAR EL FORMULARIO
    '------------------------------------ 
    Private Sub frmAgregarFpago_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            'desbloqueo el registro para que pueda ser editado por otros
            Call desbloquearRegistro(tFPago)
            Select Case Me.state
                Case "AltaEditDep"
                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                Case "AltaCliente"
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Case "Nothing"
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ltbFPago_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbFPago.SelectedIndexChanged

        'POR SI EN LA DESCARGA Y RECARGA DE LA CONSULTA HUBIERA REGISTROS ELIMINADOS...
        'sino seguiria buscando los criterios sel anterior y provocaria una excepcion
        Dim indexSelected As Integer = -1

        Try
            Me.txtFPago.Enabled = True
            lblUsuarioBloqueo.Text = g_texto_sin_seleccion
            'GUARDO EL ID DEL REGISTRO PARA CUANDO RECARGUE EL DATASET tras la actualizacion de datos
            indexSelected = Me.ltbFPago.SelectedIndex
            ' With no selection SelectedValue is Nothing, and CInt turns it into 0.
            Dim idRegistro As Object = Me.ltbFPago.SelectedValue

            'COMPRUEBO Y BLOQUEO EL REGISTRO PARA QUE SOLO PUEDA SER EDITADO POR EL USUARIO ACTUAL
            _lockedUser = registroBloqueado(CInt(idRegistro), "FPago")
            ' A non-empty result means another user holds the entry: it is shown but cannot be
            ' edited.
            If _lockedUser.Trim.Length > 0 Then 'REGISTRO BLOQUEADO: Muestro los datos del FPago pero no dejo que se pueda editar
                Me.txtFPago.Enabled = False
                lblUsuarioBloqueo.Text = "Edición actualmente bloqueada desde: " & _lockedUser.ToUpper
            End If

            'Actualizo el DataSet con las formas de pago que debe mostrar el componente
            _paymentData = New DataSet

            'lleno el dataset con los datos de la tabla formas de pago
            gg_adFPago = New OleDbDataAdapter(New OleDbCommand(qSelectFpago, gg_cnLanneRix))
            gg_builderFPago = New OleDbCommandBuilder(gg_adFPago)
            gg_adFPago.Fill(_paymentData, tFPago)
            For Each drFPago As DataRow In _paymentData.Tables(tFPago).Rows
                'Traduzco la forma de pago del dataset x su traduccion
                drFPago(c2Traduccion) = traducir(drFPago(c2).ToString)
            Next drFPago
            'DEASOCIO EL EVENTO para evitar efectos no deseados mientras cargo el ltb
            RemoveHandler ltbFPago.SelectedIndexChanged, AddressOf Me.ltbFPago_SelectedIndexChanged

            If _paymentData.Tables(tFPago).Rows.Count > 0 Then
                'COMPRUEBO QUE EL ID DEL REGISTRO SELECCIONADO PREVIAMENTE, PERMANECE EN EL DATASET ACTUALIZADO
                Dim result As DataRow() = _paymentData.Tables(tFPago).Select(c1Val & idRegistro)
                If result.Length = 0 Then
                    Msg(" El serial seleccionado ha dejado de estar disponible por otro usuario. ",
                        mensajeTitle, botones.OKOnly,
                        iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)

                    'SI HUBIERA REGISTROS AUN TRAS LA ELIMINACION DEL SELECCIONADO LOS MUESTRO SIN SELECCION
                    If _paymentData.Tables(tFPago).Rows.Count > 0 Then
                        Me.ltbFPago.DataSource = _paymentData.Tables(tFPago)
                        Me.ltbFPago.ValueMember = _paymentData.Tables(tFPago).Columns.Item(h0Val).ToString 'fuerzo la columna de ID
                        Me.ltbFPago.DisplayMember = _paymentData.Tables(tFPago).Columns.Item(h1Val).ToString 'fuerzo la columna del nombre
                        Me.ltbFPago.SelectedIndex = -1
                    Else
                        Me.ltbFPago.DataSource = Nothing
                    End If

                    Me.txtFPago.Enabled = True

                    Me.txtFPago.Text = g_texto_sin_seleccion
                    lblUsuarioBloqueo.Text = g_texto_sin_seleccion
                    _currentMode = g_texto_sin_seleccion
                    'desbloqueo el registro para que no permanezca bloqueado si nadie realmente lo esta trabajando
                    desbloquearRegistro("FPago")
                    'Y VUELVO A ASOCIAR EL EVENTO
                    AddHandler ltbFPago.SelectedIndexChanged, AddressOf Me.ltbFPago_SelectedIndexChanged
                    Exit Sub
                End If

                ' Rows are addressed by position, so this relies on qSelectFpago returning rows in
                ' the same order the list showed before the reload.
                Me.txtFPago.Text = _paymentData.Tables(tFPago).Rows(indexSelected).Item(c2).ToString
                'GUARDO EL ITEM A EDITAR
                _currentMode = _paymentData.Tables(tFPago).Rows(indexSelected).Item(c2).ToString

                Me.ltbFPago.DataSource = _paymentData.Tables(tFPago)
                ' The handler is still detached here, so restoring the selection does not start
                ' another lock and reload.
                Me.ltbFPago.ValueMember = _paymentData.Tables(tFPago).Columns.Item(h0Val).ToString  'fuerzo la columna de ID
                Me.ltbFPago.DisplayMember = _paymentData.Tables(tFPago).Columns.Item(h1Val).ToString 'fuerzo la columna de la forma de pago
                Me.ltbFPago.SelectedIndex = indexSelected

            Else
                'DEJO DE TENER REGISTROS
                Me.ltbFPago.DataSource = Nothing  'se supone que no habra ninguno
                Me.txtFPago.Enabled = True
                Me.txtFPago.Text = g_texto_sin_seleccion
                lblUsuarioBloqueo.Text = g_texto_sin_seleccion
                _currentMode = g_texto_sin_seleccion
                'desbloqueo el registro para que no permanezca bloqueado si nadie realmente lo esta trabajando
                Call desbloquearRegistro(tFPago)
            End If

            'Y VUELVO A ASOCIAR EL EVENTO
            AddHandler ltbFPago.SelectedIndexChanged, AddressOf Me.ltbFPago_SelectedIndexChanged

        Catch ex As Exception
            Call escribirFicheroLog("Se ha producido un error en la ejecución de la función " & ex.TargetSite.Name & ". ErrorFeed: " & ex.ToString)
        End Try
    End Sub

    Private Sub txtFPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFPago.KeyPress
        Try

            'COMPROBACION DE ALTA DE UNA NUEVA FORMA DE PAGO O EDICION DE LA EXISTENTE AL PULSAR ENTER
            If (e.KeyChar = Chr(13) And Me.txtFPago.Text.Trim.Length > 0) Then

                If _currentMode <> g_texto_sin_seleccion Then

                    'EDICION DEL REGISTRO SELECCIONADO
                    _paymentData.Tables(tFPago).Rows(Me.ltbFPago.SelectedIndex).BeginEdit()
                    _paymentData.Tables(tFPago).Rows(Me.ltbFPago.SelectedIndex).Item(c2Traduccion) = Me.txtFPago.Text
                    ' AcceptChanges marks the edited row unchanged, so a later gg_adFPago.Update
                    ' will not send it again; this edit reaches the database only through the
                    ' explicit UPDATE below.
                    _paymentData.Tables(tFPago).AcceptChanges()
                    Dim cmd As OleDbCommand = New OleDbCommand
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If
                    cmd = gg_cnLanneRix.CreateCommand

                    'APLICO EL NUEVO valor de la forma de pago
                    cmd.Parameters.Add(New OleDbParameter(c2Param, OleDbType.VarChar)).Value = Me.txtFPago.Text
                    ' OLE DB binds parameters by position, not by name, so these two must be added
                    ' in the same order as c2Param and c0Param appear in the UPDATE text below.
                    cmd.Parameters.Add(New OleDbParameter(c0Param, OleDbType.Integer)).Value = Me.ltbFPago.SelectedValue

                    cmd.CommandText = "UPDATE " & tFPago & " SET " & c2Param & " WHERE " & c0Param

                    'EJECUTO SQL
                    cmd.ExecuteNonQuery()

                Else

                    'REALIZO EL ALTA DEL REGISTRO
                    Dim drFpago As DataRow = _paymentData.Tables(tFPago).NewRow
                    'el id es autoincremental aunque le pase el maxID
                    drFpago(c0) = getMaxID(tFPago, c0, gg_cnLanneRix)
                    drFpago(c2) = Me.txtFPago.Text

                    'antes de anadir valido que la FF que quiero crear no existe ya
                    Dim existente As DataRow() = _paymentData.Tables(tFPago).Select(c2Val & Me.txtFPago.Text.Replace("'", "''") & "'")

                    If existente.Length > 0 Then
                        Msg("La forma de pago que está intentando crear ya existe. No se puede crear una clase duplicada. ",
                            mensajeTitle, botones.OKOnly,
                            iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
                        Me.txtFPago.Focus()
                        ' The new row was never added to the table, so leaving here discards it.
                        Exit Sub
                    End If

                    _paymentData.Tables(tFPago).Rows.Add(drFpago)
                    ' Sends the added row through the INSERT built by gg_builderFPago.
                    gg_adFPago.Update(_paymentData, tFPago)

                End If

                Me.ltbFPago.SelectedIndex = -1 'reinicio la seleccion
                Call cargarFPagos()
                _currentMode = g_texto_sin_seleccion
                Me.txtFPago.Text = g_texto_sin_seleccion

                ' Makes a later Escape set state to "New" instead of "".
                _hasChanges = True

            End If

        Catch ex As Exception
            Call escribirFicheroLog("Se ha producido un error en la ejecución de la función " & ex.TargetSite.Name & ". ErrorFeed: " & ex.ToString)
        End Try
    End Sub

    Private Sub txtFPago_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFPago.TextChanged
        'si la caja queda vacia se vuelve al modo de alta de un nuevo registro
        Select Case Me.txtFPago.Text.Trim.Length
            Case 0
                ' Clearing the box drops edit mode, so the next Enter adds a new entry instead of
                ' renaming the selected one.
                _currentMode = g_texto_sin_seleccion
        End Select
    End Sub

    Public Sub nuevoFPago()
        Try
            Me.txtFPago.Text = g_texto_sin_seleccion
            Me.txtFPago.Focus()
        Catch ex As Exception
            Call escribirFicheroLog("Se ha producido un error en la ejecución de la función " & ex.TargetSite.Name & ". ErrorFeed: " & ex.ToString)
        End Try
    End Sub

    'BOTON ELIMINAR FPAGO
    '---------------------------------------------- 
    Private Sub eliminarFPago()
        Try
            If Me.ltbFPago.SelectedIndex = -1 Then
                'DOY AVISO
                Msg("Debe seleccionar una forma de pago del listado. ",
                    mensajeTitle, botones.OKOnly,
                    iconos.Informacion, tipoMsg.msgGeneral, "", 0, True)
            Else
                Dim daClientesXFormaPago As OleDbDataAdapter = New OleDbDataAdapter
                'RECUPERO LOS CLIENTES ASOCIADOS A LA FPAGO ACTUAL
                daClientesXFormaPago = New OleDbDataAdapter(qFPagoByID & CInt(Me.ltbFPago.SelectedValue), gg_cnLanneRix)
                ' Fill appends to an existing table, so rows from an earlier check would still be
                ' counted; fPagoClear empties it on the refusal path, and on the delete path
                ' cargarFPagos replaces the whole DataSet.
                daClientesXFormaPago.Fill(_paymentData, tClientesFPago)

                ' Any linked client row blocks the deletion.
                If _paymentData.Tables(tClientesFPago).Rows.Count > 0 Then
                    'DOY AVISO
                    Msg(" No se puede borrar una forma de pago que está asociada a algún cliente. ",
                        mensajeTitle, botones.OKOnly,
                        iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
                    fPagoClear()
                    'Me salgo porque no puedo borrar
                    Exit Sub
                End If

                'ALERTA: Al borrar una ff de pago tambien se borra su relacion con todos los clientes que pudiera haber 
                If Msg(" Se va a eliminar la forma de pago. ¿Está seguro de que quiere continuar? ",
                       mensajeTitle, botones.YesNo,
                       iconos.Eliminar, tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.si Then

                    Dim indexSelected As Integer = Me.ltbFPago.SelectedIndex
                    Dim idFPago As Integer = CType(CType(ltbFPago.SelectedItem, System.Data.DataRowView).Row(h0Val), Integer)
                    ' idFPago is an Integer, so only a number is concatenated into the SQL text.
                    CurrentCommand = New OleDbCommand("DELETE FROM fpagoXcliente WHERE fpago_id = " & idFPago, gg_cnLanneRix)

                    CurrentCommand.ExecuteNonQuery()
                    ' The list is bound to the table: Delete moves its selection, whose handler reloads the data.
                    RemoveHandler ltbFPago.SelectedIndexChanged, AddressOf ltbFPago_SelectedIndexChanged
                    _paymentData.Tables(tFPago).Rows(indexSelected).Delete()
                    gg_adFPago.Update(_paymentData, tFPago)
                    AddHandler ltbFPago.SelectedIndexChanged, AddressOf ltbFPago_SelectedIndexChanged
                    cargarFPagos()

                    If Me.ltbFPago.Items.Count > 0 Then
                        Me.ltbFPago.SelectedIndex = -1
                        Me.txtFPago.Text = g_texto_sin_seleccion
                        _currentMode = g_texto_sin_seleccion
                        Me.txtFPago.Focus()
                    Else
                        Me.txtFPago.Text = g_texto_sin_seleccion
                        _currentMode = g_texto_sin_seleccion
                        Me.txtFPago.Focus()
                    End If

                    _hasChanges = True
                End If
            End If
        Catch ex As Exception
            Call escribirFicheroLog("Se ha producido un error en la ejecución de la función " & ex.TargetSite.Name & ". ErrorFeed: " & ex.ToString)
        End Try
    End Sub

    'vacio la tabla de clientes asociados para no arrastrarla a la siguiente consulta
    Private Sub fPagoClear()
        _paymentData.Tables(tClientesFPago).Clear()
    End Sub


    'BOTON CONFIRMAR EDICIONES EN CURSO
    '-------------------------------------------- 
    Private Sub btnConfirmarEdicionFPago()
        Try
            If Me.txtFPago.Text.Trim.Length > 0 Then 'sino quiero hacer nada
                If _currentMode <> g_texto_sin_seleccion Then
                    ' This path writes the change into the DataTable and lets gg_adFPago.Update
                    ' send it, unlike the KeyPress path, which runs its own UPDATE.
                    _paymentData.Tables(tFPago).Rows(Me.ltbFPago.SelectedIndex).Item(c2) = Me.txtFPago.Text
                Else

                    Dim drClase As DataRow

                    'COMPRUEBO QUE NO EXISTEN FORMAS DE PAGO CON EL MISMO NOMBRE
                    Dim newFpagoArray As DataRow() = _paymentData.Tables(tFPago).Select(c2Val & Me.txtFPago.Text.Trim.Replace("'", "''") & "'")

                    If newFpagoArray.Length > 0 Then
                        Msg("La forma de pago que está intentando crear ya existe. No se puede crear una clase duplicada. ",
                            mensajeTitle, botones.OKOnly,
                            iconos.Exclamacion, tipoMsg.msgGeneral, "", 0, True)
                        Exit Sub
                    End If

                    drClase = _paymentData.Tables(tFPago).NewRow()
                    'el id es autoincremental aunque le pase el maxID
                    drClase(c0Val) = getMaxID(tFPago, c0Val, gg_cnLanneRix)
                    drClase(c2) = Me.txtFPago.Text

                    _paymentData.Tables(tFPago).Rows.Add(drClase)
                End If

                gg_adFPago.Update(_paymentData, tFPago)
                _currentMode = g_texto_sin_seleccion
                Me.txtFPago.Text = g_texto_sin_seleccion
                cargarFPagos()
                ' Detached so that selecting the first row after the reload neither locks it nor
                ' reloads the table.
                RemoveHandler ltbFPago.SelectedIndexChanged, AddressOf Me.ltbFPago_SelectedIndexChanged
                Me.ltbFPago.SelectedIndex = 0
                _hasChanges = True
                AddHandler ltbFPago.SelectedIndexChanged, AddressOf Me.ltbFPago_SelectedIndexChanged
            End If
        Catch ex As Exception
            Call escribirFicheroLog("Se ha producido un error en la ejecución de la función " & ex.TargetSite.Name & ". ErrorFeed: " & ex.ToString)
        End Try
    End Sub

    Private Sub btnElegirFormaPago(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbFPago.DoubleClick

        If Not Me.Owner Is Nothing Then
            Select Case Me.Owner.GetType.Name.Trim.ToUpper
                Case "FRMAGREGARCLIENTE"
                    ' Hands back the 1-based list position, not the ValueMember ID: the third item
                    ' (index 2) gives 3. The caller must read it against the same ordering, and -1
                    ' from btnSalir means nothing was chosen.
                    CType(Me.Owner, frmAgregarCliente).g_fpagoSelecc = Me.ltbFPago.SelectedIndex + 1

                Case "LANNERIX"
                    ' -1 means no client is loaded; the dialog stays open until one is chosen with
                    ' a client present.
                    If gg_id_cliente <> -1 Then 'registro nuevo o existente
                        CType(Me.Owner, nspaceLannerix.Lannerix.Lannerix).g_fpagoSelecc = Me.ltbFPago.SelectedIndex + 1
                    Else
                        'OBLIGADO ALTA CLIENTE SI NO LO INTENTA SALIR
                        Msg("El cliente debe tener una forma de pago asociada. Se debe dar de alta y seleccionar la que corresponda del listado. ",
                            mensajeTitle, botones.OKOnly,
                            iconos.Informacion, tipoMsg.msgGeneral, "", 0, True)
                        Exit Sub
                    End If
            End Select
        End If
        ' Maps to DialogResult.OK in the FormClosed handler.
        state = "AltaCliente"
        Me.Close()

    End Sub

End Class
End Namespace
