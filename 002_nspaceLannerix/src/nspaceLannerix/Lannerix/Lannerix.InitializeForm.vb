' Prepares the Lannerix form and links a customer or sales rep to the record identified by
' g_id_presupuesto. InitializeForm reads stored preferences into SharedState, writing a default
' row when one is missing, then fills the form's boxes and combos. It takes manufacturer and
' catalogue codes from g_ficheroDBF, saves them as preferences and loads the manufacturer logo.
' The two click handlers open a dialog, write the chosen id to the database and reload the record.
' All database work shares the connection gg_cnLanneRix and the slot SharedState.CurrentCommand,
' so each step replaces the command the previous step left there.
Imports System.Data.OleDb
Imports DataLayer
Imports DataLayer.DL_General
Imports nspaceLannerix.Mensaje
Imports App.Text

Namespace nspaceLannerix
Namespace Lannerix
Partial Public Class Lannerix
    Inherits Form

#Region "declaraciones"

    ''' <summary>
    ''' Shared, so one value serves every instance of the form. While it is Nothing,
    ''' ParseCatalogFromDbf returns at once and leaves the manufacturer and catalogue codes as they
    ''' were.
    ''' </summary>
    Public Shared g_ficheroDBF As String

#End Region

    ''' <summary>
    ''' Runs a fixed sequence of setup steps inside one Try. Any exception is logged and skips every
    ''' step after the one that failed, so a bad preference value can leave the form only partly
    ''' filled.
    ''' </summary>
    Private Sub InitializeForm()

        Try

            ' When gg_datos_cliente is False, the call only sets the flag and returns. The full
            ' setup runs on a later call, once the flag is already True.
            If SharedState.gg_datos_cliente = False Then
                SharedState.gg_datos_cliente = True
                Exit Sub
            End If

            ' The database check runs before any preference is read, because every step after it
            ' queries the same shared connection.
            DL_ComprobarBBDD_pre.comprobarBBDDlannerix(SharedState.gg_cnLanneRix)

            ' Each preference uses the same pattern. getRegistroTablaPreferencias returns Nothing
            ' when there is no value, so the key is deleted and then re-inserted with a default,
            ' and the SharedState field gets its built-in default. Deleting first clears any
            ' leftover row under that key before the insert.
            Dim l_tupla As Object = getRegistroTablaPreferencias(Tables.GetString(741581165))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(SymbolTable.GetString(741581128))
                insertarRegistroTablaPreferencias(SymbolTable.GetString(741581128), Lookup.Delimiters.GetString(741581147))
                SharedState.gg_conexion_activa_ftp = False
            Else
                ' CBool on the stored value throws InvalidCastException if the value is not
                ' convertible. The outer Catch then ends the whole initialisation at this point.
                SharedState.gg_conexion_activa_ftp = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(Lookup.LookupTables.GetString(741581124))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(LookupTables3.GetString(741581123))
                insertarRegistroTablaPreferencias(LookupTables3.GetString(741581123), TextTables.GetString(741581125))
                ' Integer-only amounts go with zero decimals. The two fields are always set
                ' together.
                SharedState.gg_soloEnteros = True
                SharedState.gg_decimales_importes = 0
            Else
                ' The decimal count follows the flag: a stored True gives gg_decimales_importes =
                ' 0, and a stored False gives 2.
                SharedState.gg_soloEnteros = CBool(l_tupla)
                If SharedState.gg_soloEnteros = True Then
                    SharedState.gg_decimales_importes = 0
                Else
                    SharedState.gg_decimales_importes = 2
                End If
            End If

            l_tupla = getRegistroTablaPreferencias(Lookup.LookupTables.GetString(741581122))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Lookup.Delimiters.GetString(741581142))
                insertarRegistroTablaPreferencias(Lookup.Delimiters.GetString(741581142), SymbolTable.GetString(741581129))
                ' The price list defaults to 1. A stored value passes through CInt, so a
                ' non-numeric value throws and stops the setup.
                SharedState.gg_tarifa = 1
            Else
                SharedState.gg_tarifa = CInt(l_tupla)
            End If

            ' From here to the Observaciones block, each preference is a Boolean display flag.
            ' Each flag falls back to False when no value is stored.
            l_tupla = getRegistroTablaPreferencias(SymbolTable.GetString(741581126))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Tables.GetString(741581162))
                insertarRegistroTablaPreferencias(Tables.GetString(741581162), Lookup.DelimiterTable.GetString(741581124))
                SharedState.gg_Apellidos = False
            Else
                SharedState.gg_Apellidos = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(Lookup.DelimiterTable.GetString(741581125))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Lexicon.GetString(741581146))
                insertarRegistroTablaPreferencias(Lexicon.GetString(741581146), LookupTables2.GetString(741581122))
                SharedState.gg_DNI = False
            Else
                SharedState.gg_DNI = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(LookupTables2.GetString(741581123))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(LookupTables3.GetString(741581150))
                insertarRegistroTablaPreferencias(LookupTables3.GetString(741581150), TextTables.GetString(741581120))
                SharedState.gg_Direccion = False
            Else
                SharedState.gg_Direccion = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(TextTables.GetString(741581121))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(LookupTables.GetString(741581146))
                insertarRegistroTablaPreferencias(LookupTables.GetString(741581146), Lookup.LookupTables.GetString(741581151))
                SharedState.gg_CP = False
            Else
                SharedState.gg_CP = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(Lookup.LookupTables.GetString(741581148))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Lookup.Delimiters.GetString(741581138))
                insertarRegistroTablaPreferencias(Lookup.Delimiters.GetString(741581138), SymbolTable.GetString(741581120))
                SharedState.gg_Provincia = False
            Else
                SharedState.gg_Provincia = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(SymbolTable.GetString(741581150))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Tables.GetString(741581158))
                insertarRegistroTablaPreferencias(Tables.GetString(741581158), Lookup.DelimiterTable.GetString(741581124))
                SharedState.gg_Localidad = False
            Else
                SharedState.gg_Localidad = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(Lookup.DelimiterTable.GetString(741581121))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Lexicon.GetString(741581141))
                insertarRegistroTablaPreferencias(Lexicon.GetString(741581141), LookupTables2.GetString(741581122))
                SharedState.gg_LocalidadEnvio = False
            Else
                SharedState.gg_LocalidadEnvio = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(LookupTables2.GetString(741581150))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Tables.GetString(741581159))
                insertarRegistroTablaPreferencias(Tables.GetString(741581159), Lookup.DelimiterTable.GetString(741581124))
                SharedState.gg_ProvinciaEnvio = False
            Else
                SharedState.gg_ProvinciaEnvio = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(Lookup.Delimiters.GetString(741581136))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Lookup.LookupTables.GetString(741581146))
                insertarRegistroTablaPreferencias(Lookup.LookupTables.GetString(741581146), LookupTables.GetString(741581120))
                SharedState.gg_CPEnvio = False
            Else
                SharedState.gg_CPEnvio = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(TextTables.GetString(741581151))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(LookupTables.GetString(741581144))
                insertarRegistroTablaPreferencias(LookupTables.GetString(741581144), Lookup.LookupTables.GetString(741581151))
                SharedState.gg_DirEnvio = False
            Else
                SharedState.gg_DirEnvio = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(Lookup.LookupTables.GetString(741581147))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Lookup.Delimiters.GetString(741581166))
                insertarRegistroTablaPreferencias(Lookup.Delimiters.GetString(741581166), SymbolTable.GetString(741581120))
                SharedState.gg_Email = False
            Else
                SharedState.gg_Email = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(SymbolTable.GetString(741581147))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Tables.GetString(741581154))
                insertarRegistroTablaPreferencias(Tables.GetString(741581154), Lookup.DelimiterTable.GetString(741581124))
                SharedState.gg_TelefonoMovil = False
            Else
                SharedState.gg_TelefonoMovil = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(Lookup.DelimiterTable.GetString(741581146))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Lexicon.GetString(741581167))
                insertarRegistroTablaPreferencias(Lexicon.GetString(741581167), LookupTables2.GetString(741581122))
                SharedState.gg_Telefono = False
            Else
                SharedState.gg_Telefono = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(LookupTables2.GetString(741581147))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(LookupTables3.GetString(741581145))
                insertarRegistroTablaPreferencias(LookupTables3.GetString(741581145), TextTables.GetString(741581120))
                SharedState.gg_FormaEnvio = False
            Else
                SharedState.gg_FormaEnvio = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(TextTables.GetString(741581141))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(LookupTables.GetString(741581167))
                insertarRegistroTablaPreferencias(LookupTables.GetString(741581167), Lookup.LookupTables.GetString(741581151))
                SharedState.gg_FormaPago = False
            Else
                SharedState.gg_FormaPago = CBool(l_tupla)
            End If

            l_tupla = getRegistroTablaPreferencias(Lookup.LookupTables.GetString(741581166))

            If l_tupla Is Nothing Then
                borrarRegistroTablaPreferencias(Lookup.Delimiters.GetString(741581157))
                insertarRegistroTablaPreferencias(Lookup.Delimiters.GetString(741581157), SymbolTable.GetString(741581120))
                SharedState.gg_Observaciones = False
            Else
                SharedState.gg_Observaciones = CBool(l_tupla)
            End If


            ' A new, empty table replaces any earlier one on each full initialisation, so options
            ' collected by a previous run are dropped.
            SharedState.gg_opciones_partes_posibles = New Hashtable

            infoActualizacion()


            ' The three TextChanged handlers are detached so that setting the default text below
            ' does not trigger date or amount recalculation. They are re-attached straight after.
            RemoveHandler NameTextBox.TextChanged, AddressOf CalculateDueDate
            RemoveHandler CodeBox.TextChanged, AddressOf RecalculateAmounts
            RemoveHandler ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged
            ' This assignment happens while CalculateDueDate is detached, so the default text does
            ' not start a due-date calculation.
            NameTextBox.Text = LookupTables3.GetString(741581146)

            LoadRoundingPreference()

            ' A zero or non-numeric global amount is replaced with a default string. For example,
            ' "0" parses to 0 and is replaced, "abc" fails IsNumeric and is replaced, and "15" is
            ' kept.
            If IsNumeric(ValueBox.Text) Then
                If CDbl(ValueBox.Text) = 0 Then
                    ValueBox.Text = SymbolTable.GetString(741581141)
                End If
            Else
                ValueBox.Text = TextTables.GetString(741581166)
            End If

            ' Handlers are re-attached only after the defaults are in place, so user edits from
            ' now on recalculate as normal.
            AddHandler NameTextBox.TextChanged, AddressOf CalculateDueDate
            AddHandler CodeBox.TextChanged, AddressOf RecalculateAmounts
            AddHandler ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged

            rellenarComboFPago()
            rellenarcomboFEnvio()

            ' Must run before the preference writes and the logo lookup below, because those read
            ' gg_codigo_fabricante and gg_codigo_catalogo, which this call may change.
            ParseCatalogFromDbf()

            ' The key comes from gg_fabricante_seleccionado and the value from
            ' gg_codigo_fabricante. Delete followed by insert replaces whatever was stored before.
            borrarRegistroTablaPreferencias(SharedState.gg_fabricante_seleccionado)
            insertarRegistroTablaPreferencias(SharedState.gg_fabricante_seleccionado, SharedState.gg_codigo_fabricante)

            ' Same replace-by-delete-and-insert step for the catalogue code, using the key in
            ' gg_catalogo_seleccionado.
            borrarRegistroTablaPreferencias(SharedState.gg_catalogo_seleccionado)
            insertarRegistroTablaPreferencias(SharedState.gg_catalogo_seleccionado, SharedState.gg_codigo_catalogo)

            rellenarComboPromociones()

            LoadLogoImage()

            ' Receives the form itself, so it can fill this form's own controls.
            DL_General.cargarTarifasFabricantesCatalogos(Me)


            ' A blank or whitespace-only manufacturer code skips the logo query, so the picture
            ' box keeps its current image.
            If SharedState.gg_codigo_fabricante.Trim.Length > 0 Then
                cargarLogoFabricante(SharedState.gg_codigo_fabricante)
            End If


            GroupPanel.Visible = False

            ' These boxes are reset to fixed table strings. Several pairs receive the same entry:
            ' Comment and Zip, Input and City, Address and Search.
            CommentTextBox.Text = Lexicon.GetString(741581126)
            InputBox.Text = LookupTables3.GetString(741581135)
            AddressTextBox.Text = LookupTables.GetString(741581147)
            CountryTextBox.Text = Lookup.Delimiters.GetString(741581135)

            StateTextBox.Text = Tables.GetString(741581146)
            ZipTextBox.Text = Lexicon.GetString(741581126)
            CityTextBox.Text = LookupTables3.GetString(741581135)
            SearchTextBox.Text = LookupTables.GetString(741581147)

        Catch ex As Exception
            ' The log line joins the failing method's name, taken from TargetSite, with the full
            ' exception text.
            escribirFicheroLog(LookupTables.GetString(741581127) & ex.TargetSite.Name & Lookup.DelimiterTable.GetString(741581130) & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Splits the value returned by catalogoDBF on underscores. For example, "X_Y" sets
    ''' manufacturer X and catalogue Y. "X_Y_Z" sets manufacturer X and joins Y and Z with a Lexicon
    ''' string to form the catalogue. One part, or four or more parts, leaves both codes unchanged.
    ''' </summary>
    Private Sub ParseCatalogFromDbf()

        Dim l_catalogo As String = String.Empty
        Dim l_parsecatalogo() As String

        Try

            If g_ficheroDBF Is Nothing Then
                Exit Sub
            End If

            ' l_catalogo starts as String.Empty. If catalogoDBF returns Nothing, the Trim call
            ' below throws, and the Catch handles it.
            l_catalogo = catalogoDBF(g_ficheroDBF)

            If l_catalogo.Trim.Length > 0 Then
                l_parsecatalogo = l_catalogo.Split("_"c)
                If l_parsecatalogo.Length = 2 Then
                    SharedState.gg_codigo_fabricante = l_parsecatalogo(0)
                    SharedState.gg_codigo_catalogo = l_parsecatalogo(1)
                ElseIf l_parsecatalogo.Length = 3 Then
                    SharedState.gg_codigo_fabricante = l_parsecatalogo(0)
                    SharedState.gg_codigo_catalogo = l_parsecatalogo(1) & Lexicon.GetString(741581149) & l_parsecatalogo(2)
                End If
            End If

        Catch ex As Exception
            ' Only the manufacturer code is reset on failure. The catalogue code keeps whatever
            ' value it had before.
            SharedState.gg_codigo_fabricante = Lookup.LookupTables.GetString(741581125)
        End Try


    End Sub

    ''' <summary>
    ''' Reads the manufacturer's image bytes with a single scalar query and shows them in
    ''' ManufacturerPictureBox. When no image is found, the current picture and label stay as they
    ''' are.
    ''' </summary>
    Public Sub cargarLogoFabricante(p_codigo_fabricante As String)

        Try

            SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
            ' Single quotes in the code are doubled so that a quote stays inside the SQL string
            ' literal. For example, O'Neil becomes O''Neil.
            SharedState.CurrentCommand.CommandText = Lookup.LookupTables.GetString(741581123) & Replace(p_codigo_fabricante, "'", "''") & SymbolTable.GetString(741581127)
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
            ' ExecuteScalar gives Nothing when no row matches and DBNull.Value when the column is
            ' null. Both cases are handled by the early exits below.
            Dim l_objeto_imagen As Object = SharedState.CurrentCommand.ExecuteScalar

            If l_objeto_imagen Is DBNull.Value Then Exit Sub
            If l_objeto_imagen Is Nothing Then Exit Sub

            Dim l_imagen_bytes() As Byte = CType(l_objeto_imagen, Byte())
            ' The stream is left open. A Bitmap built from a stream needs that stream to stay open
            ' for the Bitmap's lifetime.
            Dim msImage As New IO.MemoryStream(l_imagen_bytes)
            Dim l_imagen_fabricante As New Bitmap(msImage)

            ManufacturerPictureBox.Image = l_imagen_fabricante

            ' The label is hidden only after an image has loaded, so a failed decode leaves the
            ' label visible.
            ManufacturerDataLabel.Visible = False

        Catch ex As Exception
            escribirFicheroLog(Lookup.LookupTables.GetString(741581130) & ex.TargetSite.Name & Tables.GetString(741581124) & ex.ToString)
        End Try


    End Sub


    ''' <summary>
    ''' Links the customer chosen in frmAgregarCliente to the record g_id_presupuesto. If the scalar
    ''' check returns a count above zero, the user must confirm replacing the current customer.
    ''' After that, the payment and shipping combos are refreshed from the customer row and the
    ''' record is reloaded.
    ''' </summary>
    Private Sub OnAddClientClick(sender As Object, e As EventArgs)

        Try

            ' While g_presupuestoConPedido is set, the handler only shows a message and changes
            ' nothing.
            If g_presupuestoConPedido Then
                Msg(LookupTables3.GetString(741581120), TextTables.GetString(741581122), botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Lookup.DelimiterTable.GetString(741581131), 0, True)
                Exit Sub
            End If

            Dim l_frm_añadir_cliente As New frmAgregarCliente
            If l_frm_añadir_cliente.ShowDialog = Windows.Forms.DialogResult.OK Then

                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()

                ' An id of zero or less means no customer is chosen, so no update runs. The
                ' refresh after the If block still takes place.
                If SharedState.gg_id_cliente > 0 Then

                    SharedState.CurrentCommand = New OleDbCommand(Lookup.DelimiterTable.GetString(741581122) & CStr(g_id_presupuesto), SharedState.gg_cnLanneRix)
                    ' When this scalar is True, ValidateDeliveryData must succeed. Otherwise the
                    ' handler returns before any update or refresh.
                    Dim l_bloqueado_presupuesto As Boolean = CBool(SharedState.CurrentCommand.ExecuteScalar)
                    If l_bloqueado_presupuesto = True Then
                        If Not ValidateDeliveryData() Then
                            Exit Sub
                        End If
                    End If

                    SharedState.CurrentCommand = New OleDbCommand(LookupTables3.GetString(741581121) & CStr(g_id_presupuesto), SharedState.gg_cnLanneRix)
                    ' A result above zero leads to a Yes/No question. Answering No returns at
                    ' once, so the combos and record are not refreshed.
                    If SharedState.CurrentCommand.ExecuteScalar > 0 Then
                        If DL_General.Msg(LookupTables2.GetString(741581125), Lexicon.GetString(741581144), botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral, Lookup.Delimiters.GetString(741581135), 0, True) = respuesta.si Then
                            SharedState.CurrentCommand = New OleDbCommand(SymbolTable.GetString(741581124) & CStr(SharedState.gg_id_cliente) & Lookup.Delimiters.GetString(741581140) & CStr(g_id_presupuesto), SharedState.gg_cnLanneRix)
                            SharedState.CurrentCommand.ExecuteNonQuery()
                            LoadCustomerData()
                        Else
                            Exit Sub
                        End If
                    Else
                        SharedState.CurrentCommand = New OleDbCommand(Lookup.LookupTables.GetString(741581121) & CStr(SharedState.gg_id_cliente) & LookupTables.GetString(741581149) & CStr(g_id_presupuesto), SharedState.gg_cnLanneRix)
                        SharedState.CurrentCommand.ExecuteNonQuery()
                        LoadCustomerData()
                    End If
                End If
            End If

            ' This block runs even when the dialog is cancelled. In that case the combos and
            ' record are refreshed with the current gg_id_cliente.
            Dim ds_clientes As New DataSet
            SharedState.gg_ad = New OleDbDataAdapter(Lexicon.GetString(741581145) & CStr(SharedState.gg_id_cliente), SharedState.gg_cnLanneRix)
            SharedState.gg_ad.Fill(ds_clientes, TextTables.GetString(741581150))

            rellenarComboFPago()
            rellenarcomboFEnvio()

            ' SaveComboSelection is detached while SelectedValue is set from the customer row.
            ' This stops the values loaded from the database from being saved back as if the user
            ' had chosen them.
            RemoveHandler cmbFPago.SelectedIndexChanged, AddressOf SaveComboSelection
            RemoveHandler cmbFEnvio.SelectedIndexChanged, AddressOf SaveComboSelection

            ' With no matching customer row, the combos keep whatever selection the refill gave
            ' them.
            If ds_clientes.Tables(Lookup.Delimiters.GetString(741581141)).Rows.Count > 0 Then
                cmbFPago.SelectedValue = ds_clientes.Tables(SymbolTable.GetString(741581122)).Rows(0).Item(Tables.GetString(741581161)).ToString
                cmbFEnvio.SelectedValue = ds_clientes.Tables(LookupTables3.GetString(741581148)).Rows(0).Item(Lookup.LookupTables.GetString(741581149)).ToString
            End If
            AddHandler cmbFPago.SelectedIndexChanged, AddressOf SaveComboSelection
            AddHandler cmbFEnvio.SelectedIndexChanged, AddressOf SaveComboSelection

            ' Reloads the record after the change so the form shows the stored state.
            LoadBudget(g_id_presupuesto, TextTables.GetString(741581123))

        Catch ex As Exception
            escribirFicheroLog(Lexicon.GetString(741581143) & ex.TargetSite.Name & LookupTables3.GetString(741581149) & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Links the sales rep chosen in frmAgregarComercial to the record g_id_presupuesto. Unlike the
    ''' customer handler, nothing is reloaded when the dialog is not confirmed with OK.
    ''' </summary>
    Private Sub OnAddCommercialClick(sender As Object, e As EventArgs)

        Try

            If g_presupuestoConPedido Then
                Msg(Lookup.LookupTables.GetString(741581120), LookupTables.GetString(741581150), botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Lexicon.GetString(741581126), 0, True)
                Exit Sub
            End If

            Dim l_frm_añadir_comercial As New frmAgregarComercial
            If l_frm_añadir_comercial.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Sales rep data is loaded before the update, and the record is reloaded after it.
                LoadSalesRepData()

                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()

                'Si tenemos algun comercial
                If SharedState.gg_id_comercial > 0 Then
                    ' Runs only for a positive gg_id_comercial. With no sales rep chosen, the
                    ' record is only reloaded.
                    SharedState.CurrentCommand = New OleDbCommand(Lexicon.GetString(741581147) & CStr(SharedState.gg_id_comercial) & LookupTables2.GetString(741581120) & CStr(g_id_presupuesto), SharedState.gg_cnLanneRix)
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If

                ' The record is reloaded inside the OK branch, so cancelling the dialog leaves the
                ' form untouched.
                LoadBudget(g_id_presupuesto, Lookup.LookupTables.GetString(741581125))

            End If

        Catch ex As Exception
            ' Logged the same way as the other handlers: method name from TargetSite, followed by
            ' the full exception text.
            escribirFicheroLog(LookupTables3.GetString(741581151) & ex.TargetSite.Name & LookupTables.GetString(741581151) & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
End Namespace
