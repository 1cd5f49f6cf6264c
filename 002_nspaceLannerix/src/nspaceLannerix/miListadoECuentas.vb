' A list box for the deposits-on-account form that turns Enter and Delete key presses into actions
' on that form. Enter writes a 1-based pick back to the owning window when a customer is set, then
' closes the form. Delete passes to the form's own delete routine. The handler reads the form's
' shared members (LockOwner, ActiveInstance, its list box) rather than keeping its own state, so
' an active instance must exist before keys are pressed.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms

Namespace nspaceLannerix
''' <summary>
''' Overriding ProcessCmdKey lets the list catch Enter and Delete before the ListBox's own keyboard
''' handling sees them.
''' </summary>
Public Class miListadoECuentas
    Inherits ListBox

    ''' <summary>
    ''' Matches the Win32 WM_KEYDOWN code, so only key-down messages trigger actions and key-up or
    ''' repeat messages of other kinds are ignored.
    ''' </summary>
    Private m_keyDownMessage As Integer = &H100

    ''' <summary>
    ''' Returns True when a key has been consumed. False lets the message go on to normal
    ''' processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef p_msg As Message, ByVal keydata As Keys) As Boolean
        Try
            ' While any lock owner name is set, the function exits with the Boolean default False,
            ' so keys keep their ordinary list box behaviour and nothing is selected or deleted.
            If frmEntregasCuenta.LockOwner.Trim.Length > 0 Then Exit Function

            If p_msg.Msg = m_keyDownMessage Then
                If keydata = Keys.Return Then
                    ' The selection is only passed back when the owner's type name, trimmed and
                    ' upper-cased, is LANNERIX and gg_id_cliente is not -1, so other owners or no
                    ' customer leave the owner untouched.
                    If frmEntregasCuenta.ActiveInstance.Owner IsNot Nothing AndAlso frmEntregasCuenta.ActiveInstance.Owner.GetType.Name.Trim.ToUpper = "LANNERIX" AndAlso gg_id_cliente <> -1 Then
                        ' The stored value is the index plus one. For example, the first row
                        ' (index 0) gives 1, and no selection (index -1) gives 0. The index is
                        ' read from the active form's list box, not from Me.
                        CType(frmEntregasCuenta.ActiveInstance.Owner, Lannerix.Lannerix).g_ecuentaSelecc = frmEntregasCuenta.ActiveInstance.AccountListBox.SelectedIndex + 1
                    End If
                    ' Closing happens for every Enter press, whether or not the owner was updated.
                    ' Execution then falls through to the final Return False.
                    frmEntregasCuenta.ActiveInstance.Close()
                End If

                If keydata = Keys.Delete Then
                    ' The concepts window's own delete (entrgsacuenta, its usage check and reload);
                    ' the t_ecuenta lines below are another version's, reached by nothing else.
                    frmEntregasCuenta.ActiveInstance.eliminarRegistro()
                    ' Returning True marks Delete as handled, so the list box does no further
                    ' processing of the key after the form's delete routine runs.
                    Return True
                    If Me.SelectedIndex = -1 Then
                        DataLayer.DL_General.Msg("No se ha seleccionado ninguna Entrega a Cuenta", "No se selecció ninguna Entrega a cuenta.", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    Else
                        Dim adp_aux As New OleDbDataAdapter

                        Dim cmd_aux As New OleDbCommand("select * from t_ecuenta where cod_ecuenta=?", gg_cnLanneRix)
                        cmd_aux.Parameters.AddWithValue("@cod_ecuenta", Me.SelectedValue)
                        adp_aux = New OleDbDataAdapter(cmd_aux)
                        adp_aux.Fill(frmEntregasCuenta.AccountData, "aux")

                        If frmEntregasCuenta.AccountData.Tables("aux").Rows.Count > 0 Then
                            DataLayer.DL_General.Msg("La Entrega a Cuenta seleccionada está incluida en una Entrega a Cuenta imposible su eliminación.", "Entrega a Cuenta imposible su eliminación.", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                            frmEntregasCuenta.AccountData.Tables("aux").Clear()
                        Else
                            If DataLayer.DL_General.Msg("Se procede a borrar la Entrega a Cuenta", "¿Está seguro que desea borrar la Entrega a cuenta?", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Eliminar, DataLayer.DL_General.tipoMsg.msgGeneral, "No hay entregas a cuenta", 0, True) = Mensaje.respuesta.si Then
                                Dim fila As Integer
                                Dim kidficha As Integer

                                fila = Me.SelectedIndex
                                kidficha = CInt(CType(Me.SelectedItem, DataRowView).Row("cod_ecuenta"))

                                CurrentCommand = New OleDbCommand("DELETE FROM T_Ecuenta WHERE (cod_ecuenta = ?)", gg_cnLanneRix)
                                CurrentCommand.Parameters.AddWithValue("@cod_ecuenta", kidficha)
                                CurrentCommand.ExecuteNonQuery()

                                frmEntregasCuenta.AccountData = New DataSet
                                gg_adECuenta = New OleDbDataAdapter(New OleDbCommand("select * from t_ecuenta;", gg_cnLanneRix))
                                gg_builderECuenta = New OleDbCommandBuilder(gg_adECuenta)
                                gg_adECuenta.Fill(frmEntregasCuenta.AccountData, "t_ecuenta")

                                For Each f As DataRow In frmEntregasCuenta.AccountData.Tables("t_ecuenta").Rows
                                    f("txt_descrip") = DataLayer.DL_General.traducir(f("txt_descrip").ToString())
                                Next

                                If frmEntregasCuenta.AccountData.Tables("t_ecuenta").Rows.Count > 0 Then
                                    Me.DataSource = frmEntregasCuenta.AccountData.Tables("t_ecuenta")
                                    Me.ValueMember = frmEntregasCuenta.AccountData.Tables("t_ecuenta").Columns(0).ToString
                                    Me.DisplayMember = frmEntregasCuenta.AccountData.Tables("t_ecuenta").Columns(1).ToString
                                Else
                                    Me.DataSource = Nothing
                                End If

                                If Items.Count > 0 Then
                                    Me.SelectedIndex = -1
                                    frmEntregasCuenta.ActiveInstance.AccountTextBox.Text = "Entrega a cuenta"
                                    frmEntregasCuenta.EditState = "Entrega a cuenta"
                                    frmEntregasCuenta.ActiveInstance.AccountTextBox.Focus()
                                Else
                                    frmEntregasCuenta.ActiveInstance.AccountTextBox.Text = "No hay entregas a cuenta"
                                    frmEntregasCuenta.EditState = "No hay entregas a cuenta"
                                    frmEntregasCuenta.ActiveInstance.AccountTextBox.Focus()
                                End If
                            End If
                        End If
                    End If

                    Return True
                End If
            End If
            ' Reached for non-key-down messages, for Enter after the form closes, and for all
            ' other keys, such as arrows, which then move the selection normally.
            Return False
        Catch ex As Exception
            ' Exceptions are only written to the log file. No message is shown, and the function
            ' falls out with the default False.
            DataLayer.DL_General.escribirFicheroLog("Error en " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Function

End Class
End Namespace
