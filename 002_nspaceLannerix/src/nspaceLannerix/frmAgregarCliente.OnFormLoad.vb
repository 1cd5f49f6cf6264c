' Handles keyboard shortcuts, load-time setup and saving of the option checkboxes for the client
' form. Loading translates the form, stores the value getMaxID returns in gg_id_cliente, loads
' customers, fills an empty code, and then restores checkbox states through LoadPreferences.
' SavePreferences runs when Escape hides the details panel. It rewrites the same records
' LoadPreferences reads, keyed by the CheckBox prefix plus each control's name. Errors in loading
' and in preference handling are logged, not raised.
Imports DataLayer.DL_General
Imports nspaceLannerix.DataLayer.DL_Enums

Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every branch reaches Return False, so the key is reported as unhandled and still goes on to
    ''' the focused control. Escape closes the details panel first and closes the form only when the
    ''' panel is already hidden.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Escape
                If DetailsPanel.Visible Then
                    DetailsPanel.Visible = False
                    SavePreferences()
                    If IsNothing(ExcelApp) = False Then ExcelApp.Quit()
                Else
                    CloseForm()
                End If
            Case Keys.Delete
                If ClientList.Focused = True Then DeleteClient()
            Case Keys.Enter
                If ClientList.Focused = False Then
                    ' Enter saves only when none of these buttons has focus, so pressing Enter on
                    ' a button triggers that button alone.
                    If SaveButton.Focused = False And CancelButton.Focused = False And HelpButton.Focused = False And PrintButton.Focused = False And ClearButton.Focused = False And CloseButton.Focused = False Then
                        SaveClient(False)
                        ' With no selected row, the id update and the dialog close are skipped.
                        If ClientList.SelectedItems.Count = 0 Then Exit Function
                        gg_id_cliente = CInt(ClientList.SelectedItems(0).SubItems(0).Text)
                        ' When the form was opened from the main form, it closes with
                        ' DialogResult.OK so the caller can read gg_id_cliente.
                        If g_desde_frm_ppal = True Then
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                            Me.Close()
                        End If
                    End If
                End If
            Case Keys.F5
                ResetClientForm()
        End Select
        Return False
    End Function

    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            traducir(Me)

            HelpToolTip.SetToolTip(Me.SearchClientButton, traducir("Informes de Clientes con mas de 2.000 visitas pagadas"))
            HelpToolTip.SetToolTip(Me.SaveButton2, traducir("Borrar cliente"))
            HelpToolTip.SetToolTip(Me.CancelButton2, traducir("Borrar cliente"))

            _fieldsCleared = True

            gg_id_cliente = getMaxID(strNombreTabla, strNombreCampoID, gg_cnLanneRix)

            LoadCustomers(False, "tab_principal")

            ' The handler is detached while a generated code is assigned, so ValidateTextBox does
            ' not run on this programmatic change.
            RemoveHandler CodeTextBox.TextChanged, AddressOf Me.ValidateTextBox

            If CodeTextBox.Text.Trim.Length = 0 Then CodeTextBox.Text = GenerateNextClientCode()

            SearchInput.Focus()

            AddHandler CodeTextBox.TextChanged, AddressOf Me.ValidateTextBox

            ' Setting the radio button here does not fire UpdateModeLayout.
            RemoveHandler SearchAllRadio.CheckedChanged, AddressOf Me.UpdateModeLayout
            SearchAllRadio.Checked = True
            AddHandler SearchAllRadio.CheckedChanged, AddressOf Me.UpdateModeLayout

            LoadPreferences()

        Catch ex As Exception
            escribirFicheroLog(gs_funcion & ex.TargetSite.Name & gs_error & ex.ToString)
        End Try
    End Sub

    Private Sub LoadPreferences()
        Try
            Dim valor_registro As Object

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand = gg_cnLanneRix.CreateCommand

            CurrentCommand.CommandText = strSelectCountGridPreferencias
            Dim valor As Object
            valor = CurrentCommand.ExecuteScalar

            ' A count of zero means nothing is stored, so the checkboxes keep their designer
            ' states.
            If valor > 0 Then
                For Each ctr As Control In OptionsGroup.Controls
                    If TypeOf ctr Is CheckBox Then
                        valor_registro = getRegistroTablaPreferencias(PrefijoControl.CheckBox & ctr.Name)
                        ' A missing or DBNull value leaves that checkbox unchanged.
                        If IsNothing(valor_registro) = False Then
                            If valor_registro Is DBNull.Value = False Then
                                DirectCast(ctr, CheckBox).Checked = CBool(valor_registro)
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            escribirFicheroLog(gs_funcion & ex.TargetSite.Name & gs_error & ex.ToString)
        End Try
    End Sub

    Private Sub SavePreferences()
        Try
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand = gg_cnLanneRix.CreateCommand

            ' All stored preferences are deleted first. Then one record is inserted per checkbox,
            ' holding its Checked value as text, which LoadPreferences converts back with CBool.
            CurrentCommand.CommandText = strDeleteTablaPreferencias
            CurrentCommand.ExecuteNonQuery()

            For Each ctr As Control In OptionsGroup.Controls
                If TypeOf ctr Is CheckBox Then insertarRegistroTablaPreferencias(PrefijoControl.CheckBox & ctr.Name, CStr(DirectCast(ctr, CheckBox).Checked))
            Next

        Catch ex As Exception
            escribirFicheroLog(gs_funcion & ex.TargetSite.Name & gs_error & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
