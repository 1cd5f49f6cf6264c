' Lets the user decide what to do when a quote code clashes with an existing quote of the current
' user. The caller builds the form with a quote code and a user name, sets codigo, shows the form,
' and afterwards reads codigo and accion. On load and on every edit of the text box, the code is
' counted in presupuestos_cab and, when found, in the non-cancelled rows of pedidos_cab; those
' counts set the message, the state of UpdateButton and _tiene_pedido. Enter or NewButton runs
' comprobarExistePresupuesto for the typed code, while UpdateButton keeps the code already set;
' each path closes the form only after a Yes answer, and the checkbox picks the order variant of
' the result.
Imports System.Windows.Forms
Namespace nspaceLannerix
Public Class frmPresupuestoDuplicado    

    ''' <summary>
    ''' Code shown in the text box when the form loads, so the caller must set it through codigo
    ''' before showing the form; comprobarExistePresupuesto replaces it with the accepted code just
    ''' before closing.
    ''' </summary>
    Dim _codigo As String
    Dim _accion As String
    ''' <summary>
    ''' A non-empty name switches every message to the wording that names this user and disables
    ''' UpdateButton.
    ''' </summary>
    Dim _usuario As String
    ''' <summary>
    ''' Raw text of the box at the moment of the check, untrimmed, so a code typed as " A1 " is
    ''' queried and returned with its spaces.
    ''' </summary>
    Dim _nuevo_cod_cliente As String
    Dim _cod_pedido As String = ""
    ''' <summary>
    ''' Code the count queries look up; it starts as the constructor value and is replaced by the
    ''' trimmed text on each non-empty edit of the box.
    ''' </summary>
    Dim _cod_presupuesto As String
    ''' <summary>
    ''' Mirrors UpdateOrderCheckBox and decides whether a confirmed update reports ActualizarPre_Ped
    ''' or ActualizarPre; Load and TextChanged also reset it to False when the code has no quote,
    ''' without unchecking the box.
    ''' </summary>
    Dim _mostrar_pre_mismo_pedido As Boolean = False
    ''' <summary>
    ''' Set by each check of a code that has a quote: True when that quote has an open order, which
    ''' makes comprobarExistePresupuesto refuse the code; False when it has none.
    ''' </summary>
    Dim _tiene_pedido As Boolean = False

    ''' <summary>
    ''' Result read by the caller after the form closes: Renombrar when the typed code has no quote,
    ''' ActualizarPre or ActualizarPre_Ped when it has one, the latter chosen by the checkbox.
    ''' </summary>
    Public Enum DuplicadoResp As Integer
        Renombrar = 1
        ActualizarPre = 2
        ActualizarPre_Ped = 3
    End Enum

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist; the stored values are only read
    ''' later, by Load and the handlers.
    ''' </summary>
    Public Sub New(ByVal p_cod_presupuesto As String, ByVal p_usuario As String)
        InitializeComponent()
        _cod_presupuesto = p_cod_presupuesto
        _usuario = p_usuario
    End Sub

    Public Property codigo() As String
        Get
            Return _codigo
        End Get
        Set(ByVal value As String)
            _codigo = value
        End Set
    End Property

    ''' <summary>
    ''' Written only after a Yes answer in one of the confirmation dialogs, so closing the form in
    ''' any other way leaves it unset.
    ''' </summary>
    Public Property accion() As DuplicadoResp
        Get
            Return _accion
        End Get
        Set(ByVal value As DuplicadoResp)
            _accion = value
        End Set
    End Property

    Private Sub frmPresupuestoDuplicado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Msg As String = "Este código está duplicado, ¿Que acción desea realizar?"
        Dim existe As Integer
        Dim existe_ped As Integer
        Try
            DataLayer.DL_General.traducir(Me)
            ' Assigning Text raises TextChanged when the value changes, and that handler replaces
            ' _cod_presupuesto with the trimmed text before the queries below run.
            NewCodeTextBox.Text = _codigo

            CurrentCommand = gg_cnLanneRix.CreateCommand
            ' The user id is concatenated into the SQL, while the quote code goes in as the
            ' positional OleDb "?" parameter; the connection is opened on demand and left open for
            ' later commands.
            CurrentCommand.CommandText = "select count(cod_presupuesto) from presupuestos_cab where cod_presupuesto=? and cod_usuario=" & gg_id_usuario & ""
            CurrentCommand.Parameters.AddWithValue("?", _cod_presupuesto)
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            existe = CurrentCommand.ExecuteScalar

            ' A named user overrides the default message and disables UpdateButton even when the
            ' code has no quote, so the button stays usable only when both the name and the count
            ' are empty.
            If _usuario.Trim.Length > 0 Then
                Msg = "Este código está asociado al usuario [" & _cod_presupuesto & "] " & _usuario.Trim.ToUpper & ", ¿Que acción desea realizar?"
                UpdateButton.Enabled = False
            Else
                Msg = "Este código está duplicado." & vbCrLf & vbCrLf & _cod_presupuesto & ", ¿Que acción desea realizar?"
            End If

            ' Both branches below disable UpdateButton and differ in the message and in _tiene_pedido.
            ' So any existing quote with this code for the current user blocks the update button.
            If existe > 0 Then
                CurrentCommand = gg_cnLanneRix.CreateCommand
                ' Only orders with cancelado = 0 count, so a quote whose orders were all cancelled
                ' takes the branch without an order.
                CurrentCommand.CommandText = "select count(cod_pedido) from pedidos_cab where cod_presupuesto=? and cod_usuario=" & gg_id_usuario & " and cancelado = 0"
                CurrentCommand.Parameters.AddWithValue("?", _cod_presupuesto)
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                existe_ped = CurrentCommand.ExecuteScalar

                If existe_ped > 0 Then
                    If _usuario.Trim.Length > 0 Then
                        Msg = "Este presupuesto [" & _cod_presupuesto & "] está asociado a un pedido del usuario " & _usuario.Trim.ToUpper & ", ¿Que deséa hacer?"
                        UpdateButton.Enabled = False
                    Else
                        Msg = "Este presupuesto está asociado al pedido [" & _cod_presupuesto & "], ¿Que deséa hacer?"
                    End If
                    _tiene_pedido = True
                    UpdateButton.Enabled = False
                Else
                    If _usuario.Trim.Length > 0 Then
                        Msg = "Este presupuesto [" & _cod_presupuesto & "] está asociado al usuario " & _usuario.Trim.ToUpper & ", ¿Que deséa hacer?"
                        UpdateButton.Enabled = False
                    Else
                        Msg = "Este presupuesto está asociado al presupuesto [" & _cod_presupuesto & "]" & ", ¿Que deséa hacer?"
                    End If
                    _tiene_pedido = False
                    UpdateButton.Enabled = False
                End If
            Else
                ' When the code has no quote, the order flag is reset, the checkbox state is
                ' ignored until it changes again, and focus goes to the still-enabled button.
                _mostrar_pre_mismo_pedido = False
                UpdateButton.Focus()
            End If

            ' The message is built in Spanish and passed through traducir before display, the same
            ' way the form controls were translated at the start.
            Me.MessageLabel.Text = DataLayer.DL_General.traducir(Msg)

        Catch ex As Exception
            ' Any database or UI error is only logged; the form stays open with whatever message
            ' and button state were set before the failure.
            DataLayer.DL_General.escribirFicheroLog("Error en " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Confirms and closes without changing codigo, so the caller receives the code it passed in
    ''' together with the chosen action.
    ''' </summary>
    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateButton.Click
        Try
            ' A checked box gives ActualizarPre_Ped and an unchecked one gives ActualizarPre;
            ' answering No leaves the form open with accion unchanged.
            If _mostrar_pre_mismo_pedido Then
                If DataLayer.DL_General.Msg("Se eliminará el presupuesto actual: " & _codigo & " ¿Deséa seguir?", "Eliminar presupuesto", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True) = Mensaje.respuesta.si Then
                    accion = DuplicadoResp.ActualizarPre_Ped
                    Me.Close()
                End If
            Else
                If DataLayer.DL_General.Msg("Se eliminará el presupuesto actual: " & _codigo & " y el pedido asociado" & " ¿Deséa seguir?", "Eliminar presupuesto", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True) = Mensaje.respuesta.si Then
                accion = DuplicadoResp.ActualizarPre
                Me.Close()
                End If
            End If           
           
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        comprobarExistePresupuesto()
    End Sub

    ''' <summary>
    ''' Enter in the box does the same check as NewButton, so the user can confirm the typed code
    ''' from the keyboard.
    ''' </summary>
    Private Sub NewCodeTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NewCodeTextBox.KeyPress
        Dim ds As New DataSet
        Try
            If e.KeyChar = ControlChars.Cr Then
                comprobarExistePresupuesto()
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs two or three count queries on every change of the text, so each keystroke updates the
    ''' message, UpdateButton and _tiene_pedido for the code typed so far.
    ''' </summary>
    Private Sub NewCodeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewCodeTextBox.TextChanged
        Dim existe As Integer
        Dim Msg As String = "Funcion txtNuevoCodigo_TextChanged:"
        Try
            ' An empty or blank box keeps the previous code, message and button state.
            If NewCodeTextBox.Text.Trim.Length = 0 Then Exit Sub
            _cod_presupuesto = NewCodeTextBox.Text.Trim

            CurrentCommand = gg_cnLanneRix.CreateCommand
            CurrentCommand.CommandText = "select count(cod_presupuesto) from presupuestos_cab where cod_presupuesto=? and cod_usuario=" & gg_id_usuario & ""
            CurrentCommand.Parameters.AddWithValue("?", _cod_presupuesto)
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            existe = CurrentCommand.ExecuteScalar

            If _usuario.Trim.Length > 0 Then
                Msg = "Este código [" & _cod_presupuesto & "] está asociado al usuario " & _usuario.Trim.ToUpper & ""
                UpdateButton.Enabled = False
            Else
                ' Reruns the count already stored in existe with the same parameter, so a positive
                ' result here is followed by the existe > 0 branch below, which disables the
                ' button again.
                CurrentCommand.CommandText = "select count(cod_presupuesto) from presupuestos_cab where cod_presupuesto=? and cod_usuario=" & gg_id_usuario
                CurrentCommand.Parameters.Clear()
                CurrentCommand.Parameters.AddWithValue("?", _cod_presupuesto)
                Dim existePre As Integer = CurrentCommand.ExecuteScalar
                If existePre > 0 Then
                    Msg = "Este presupuesto está asociado al presupuesto [" & _cod_presupuesto & "]"
                    UpdateButton.Enabled = True
                Else
                    Msg = "Este presupuesto está asociado al pedido [" & _cod_presupuesto & "]"
                    UpdateButton.Enabled = False
                End If
            End If

            ' Unlike Load, this counts cod_presupuesto in pedidos_cab; any positive count marks
            ' the code as having an open order for comprobarExistePresupuesto.
            If existe > 0 Then
                CurrentCommand = gg_cnLanneRix.CreateCommand
                CurrentCommand.CommandText = "select count(cod_presupuesto) from pedidos_cab where cod_presupuesto=? and cod_usuario=" & gg_id_usuario & " and cancelado = 0"
                CurrentCommand.Parameters.AddWithValue("?", _cod_presupuesto)
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                Dim existe_ped As Integer = CurrentCommand.ExecuteScalar

                If existe_ped > 0 Then
                        If _usuario.Trim.Length > 0 Then
                        Msg = "Este presupuesto [" & _cod_presupuesto & "] está asociado al pedido del usuario " & _usuario.Trim.ToUpper & ""
                        UpdateButton.Enabled = False
                    Else
                        Msg = "Este presupuesto está asociado al pedido [" & _cod_presupuesto & "]"
                    End If
                        _tiene_pedido = True
                    UpdateButton.Enabled = False
                Else
                        If _usuario.Trim.Length > 0 Then
                        Msg = "Este presupuesto [" & _cod_presupuesto & "] está asociado al usuario " & _usuario.Trim.ToUpper & ""
                        UpdateButton.Enabled = False
                    Else
                        Msg = "Este presupuesto está asociado al presupuesto [" & _cod_presupuesto & "]"
                    End If
                        _tiene_pedido = False
                    UpdateButton.Enabled = False
                End If
            Else
                ' _tiene_pedido is not touched when the code has no quote, so it keeps the value
                ' from the last code that had one.
                _mostrar_pre_mismo_pedido = False
            End If

            Me.MessageLabel.Text = DataLayer.DL_General.traducir(Msg)

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Only keeps the flag in step with the box; nothing else is read from the checkbox.
    ''' </summary>
    Private Sub UpdateOrderCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateOrderCheckBox.CheckedChanged
        Try
            If UpdateOrderCheckBox.Checked Then
                _mostrar_pre_mismo_pedido = True
            Else
                _mostrar_pre_mismo_pedido = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    '____________________________________________________________________________________________________________________________________
    'Comprueba si el código introducido en el textbox ya está en uso y, según el caso, pregunta qué acción desea realizar
    '____________________________________________________________________________________________________________________________________
    Private Sub comprobarExistePresupuesto()
        ' Decides the result for the typed code: a missing quote offers Renombrar, an existing
        ' quote with an open order is refused, and an existing quote without one offers
        ' ActualizarPre or ActualizarPre_Ped depending on the checkbox.
        Dim ds As New DataSet
        Dim Msg As String = "Funcion comrpobarExistePresupuesto:"
        Try
            If NewCodeTextBox.Text.Trim.Length = 0 Then
                DataLayer.DL_General.Msg("Debe introducir un código", "Comprobar código", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True)
                NewCodeTextBox.Focus()
                Exit Sub
            End If
            ' The empty check above trims the text, but the value kept here is not trimmed and is
            ' what codigo returns.
            _nuevo_cod_cliente = NewCodeTextBox.Text

            ' The DataTable name is only a label for this DataSet; the rows are quotes of the
            ' current user with the typed code.
            gg_ad = New OleDb.OleDbDataAdapter("select   cod_presupuesto ,cod_cliente from presupuestos_cab where cod_presupuesto = ? and cod_usuario=" & gg_id_usuario, gg_cnLanneRix)
            gg_ad.SelectCommand.Parameters.AddWithValue("?", _nuevo_cod_cliente)
            gg_ad.Fill(ds, "ProveedorId_Estado")
            If ds.Tables("ProveedorId_Estado").Rows.Count > 0 Then
                ' registroBloqueado gets the quote's cod_cliente and its table; a non-empty result
                ' is treated as the name of the user editing that record and blocks every path
                ' below.
                Msg = DataLayer.DL_General.registroBloqueado(ds.Tables("ProveedorId_Estado").Rows(0)("cod_cliente").ToString, "presupuestos_cab")
                'Comprueba si existe un Presupuesto con el mismo código que al que se va a asignar al Presupuesto duplicado
                If _tiene_pedido Then
                    ' With an open order the code is always refused: a locked record also disables
                    ' UpdateButton, otherwise the user is simply asked for another code and the
                    ' form stays open.
                    If Msg.Trim.Length > 0 Then
                        Msg = "Se va a sustituir el presupuesto " & NewCodeTextBox.Text & " que está siendo actualizado por el usuario " & Msg.Trim.ToUpper & ". Seleccione otro código para el presupuesto duplicado."
                        DataLayer.DL_General.Msg(Msg, "Presupuesto en edición", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True)
                        UpdateButton.Enabled = False
                    Else
                        DataLayer.DL_General.Msg("El Presupuesto " & NewCodeTextBox.Text & " ya existe, introduzca otro Código por favor.", "Presupuestos duplicados", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True)
                    End If
                Else
                    ' Example: code "P100" exists, has no open order, is not locked and the box is
                    ' checked, so a Yes answer returns codigo "P100" with ActualizarPre_Ped.
                    If _mostrar_pre_mismo_pedido Then
                        If Msg.Trim.Length > 0 Then
                            Msg = "Se va a sustituir el presupuesto " & NewCodeTextBox.Text & " que está siendo actualizado por el usuario " & Msg.Trim.ToUpper & ". Seleccione otro código para el presupuesto duplicado."
                            DataLayer.DL_General.Msg(Msg, "Código en edición", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True)
                            UpdateButton.Enabled = False
                        Else
                            If DataLayer.DL_General.Msg("El código " & NewCodeTextBox.Text & " está asociado al presupuesto. ¿Desea cambiar el código al presupuesto existente presupuesto?", "Presupuestos duplicados", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True) = Mensaje.respuesta.si Then
                                ' codigo is set before Close so the caller reads the new code
                                ' together with the action.
                                codigo = _nuevo_cod_cliente
                                accion = DuplicadoResp.ActualizarPre_Ped
                                Me.Close()
                            End If
                        End If
                    Else
                        If Msg.Trim.Length > 0 Then
                            Msg = "Se va a sustituir el presupuesto " & NewCodeTextBox.Text & " que está siendo actualizado por el usuario " & Msg.Trim.ToUpper & ". Seleccione otro código para el presupuesto duplicado."
                            DataLayer.DL_General.Msg(Msg, "Presupuesto en edición", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True)
                            UpdateButton.Enabled = False
                        Else
                            If DataLayer.DL_General.Msg("El código " & NewCodeTextBox.Text & " está asociado al pedido. ¿Desea cambiar el código al presupuesto?", "Pedidos asociados", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True) = Mensaje.respuesta.si Then
                                codigo = _nuevo_cod_cliente
                                accion = DuplicadoResp.ActualizarPre
                                Me.Close()
                            End If
                        End If
                    End If


                End If

            Else
                ' Reached when no quote of the current user has this code; a Yes answer returns
                ' the typed code with Renombrar, and No leaves the form open.
                If DataLayer.DL_General.Msg("El pedido " & NewCodeTextBox.Text & " ya existe ¿Desea sustituir el pedido existente por el presupuesto?", "Pedido duplicado", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, Application.StartupPath, 0, True) = Mensaje.respuesta.si Then
                    codigo = _nuevo_cod_cliente
                    accion = DuplicadoResp.Renombrar
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ' Failures in the query or in registroBloqueado are only logged, so the form stays
            ' open and accion keeps its previous value.
            DataLayer.DL_General.escribirFicheroLog("Error en " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
