' Resets the client entry fields, works out the next client code from the highest stored one, and
' reloads the province, town and shipping-method combo boxes after the matching add dialogs close.
' Each add-button handler builds a DataTable whose first row is a "please select" placeholder and
' then fills the rest from the shared connection gg_cnLanneRix through the shared adapter gg_ad,
' so list positions reported by a dialog are shifted by one. Code that changes the StateCombo,
' CityCombo or ClientList selection from code first detaches RefreshDependentComboBoxes or
' OnClientSelected and reattaches it afterwards, so the reload does not set off the town filter or
' a client load. Closing the form checks for unsaved changes and quits the Excel instance held in
' ExcelApp.
Imports System.data.oleDB
Imports DataLayer.DL_General

Namespace nspaceLannerix
Partial Public Class frmAgregarCliente

    Inherits Form

#Region "Funciones"

#Region "Controles auxiliares"

    ''' <summary>
    ''' Limpiar todos los controles. Inicializar los controles que procedan.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetClientForm()
        ' The whole reset runs only when the user answers Yes to the confirmation built by Msg;
        ' any other answer leaves every field as it was.
        Try
            If DataLayer.DL_General.Msg(My.Resources.str_pregLimpiar, My.Resources.str_info, DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, My.Resources.str_provNoCorresp, 0, True) = Mensaje.respuesta.Si Then
                'Controles causantes de validación
                RemoveHandler ClientList.SelectedIndexChanged, AddressOf OnClientSelected
                ' Setting StateCombo and CityCombo to index 0 below would otherwise raise
                ' RefreshDependentComboBoxes, which rebuilds CityCombo's town list while the form
                ' is being cleared.
                RemoveHandler StateCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes
                RemoveHandler CityCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes
                'Borrar validaciones existentes
                Validator.SetError(CodeTextBox, My.Resources.str_cadenaVacia)
                Validator.SetError(EmailTextBox, My.Resources.str_cadenaVacia)
                Validator.SetError(SearchInput, My.Resources.str_cadenaVacia)
                Validator.SetError(PhoneInput, My.Resources.str_cadenaVacia)
                Validator.SetError(RemarksTextBox, My.Resources.str_cadenaVacia)
                'Actualizar ID cliente antes de limpiar
                gg_id_cliente = getMaxID(My.Resources.str_tclien, My.Resources.str_id_cliente, gg_cnLanneRix)
                'Limpia y Establece valor inicial de los controles
                CodeTextBox.Text = My.Resources.str_cero
                SearchInput.Text = My.Resources.str_00000
                CommentInput.Text = My.Resources.str_cadenaVacia
                EmailTextBox.Text = My.Resources.str_cadenaVacia
                PhoneTextBox.Text = My.Resources.str_cadenaDni
                NotesInput.Text = My.Resources.str_cadenaVacia
                AddressTextBox.Text = My.Resources.str_cero
                RemarksTextBox.Text = My.Resources.str_cadenaVacia
                CodeInput.Text = My.Resources.str_cadenaDni
                AddressInput.Text = My.Resources.str_cadenaVacia
                PhoneInput.Text = My.Resources.str_cero
                FaxInput.Text = My.Resources.str_cadenaVacia
                ' Index 0 is the placeholder entry in the combos that the routines here fill, so
                ' this returns them to the unselected state; a combo with no items throws here,
                ' and the error ends in the log.
                CountryCombo.SelectedIndex = 0
                StateCombo.SelectedIndex = 0
                SalesRepCombo.SelectedIndex = 0
                CityCombo.SelectedIndex = 0
                TypeCombo.SelectedIndex = 0
                CategoryCombo.SelectedIndex = 0

                ' This runs while OnClientSelected is detached, so clearing the selection does not
                ' trigger it.
                ClientList.SelectedItems.Clear()
                _fieldsCleared = True
                desbloquearRegistro(My.Resources.str_tclien)
                'Vuelve a insertar los handlers para que existan validaciones
                AddHandler ClientList.SelectedIndexChanged, AddressOf OnClientSelected
                AddHandler StateCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes
                AddHandler CityCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes
                'El primer control a la hora de incluir datos es el cod cliente porque es el único que se autogenera
                CodeTextBox.Text = GenerateNextClientCode()
                SearchInput.Focus()
            End If
        Catch ex As Exception
            ' Errors are only logged: the user sees no message, and the form keeps whatever state
            ' the reset had reached.
            escribirFicheroLog(My.Resources.str_limpiarControlesError & ex.TargetSite.Name & My.Resources.str_coma & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Devolver el siguiente código de cliente para insertar una nueva fila
    ''' </summary>
    ''' <returns>Código del siguiente Registro</returns>
    ''' <remarks></remarks>
    Private Function GenerateNextClientCode() As String
        ' Holds the non-numeric prefix of the highest code; if that code is made only of digits,
        ' the loop never replaces this default and it becomes the prefix of the result.
        Dim codform As String = "00000"
        Dim codICV As String = My.Resources.str_cadenaVacia
        Dim codid As String
        ' Returned unchanged when the query yields Nothing, DBNull or an empty string.
        Dim codigoSiguiente As String = My.Resources.cero
        Dim idSiguiente As Object
        Try
            ' The shared connection is opened on demand and left open for later calls.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            Dim cmd As OleDbCommand = gg_cnLanneRix.CreateCommand
            cmd.CommandText = My.Resources.str_selectMaxCodCliente
            Dim resultado As Object = cmd.ExecuteScalar
            If resultado IsNot Nothing AndAlso resultado IsNot DBNull.Value Then
                'Separa cadena numérica de cadena de caracteres
                If CStr(resultado).Length > 0 Then
                    ' Scans from the last character backwards, adding each digit to the front of
                    ' codICV until the first non-digit; everything up to and including that
                    ' character becomes the prefix. For a stored maximum of "CL0042" this gives
                    ' codICV "0042" and codform "CL".
                    For i As Integer = CStr(resultado).Length - 1 To 0 Step -1
                        ' resultado is an Object, so resultado(i) is resolved late-bound to the
                        ' character at position i.
                        If IsNumeric(resultado(i)) Then
                            codICV = codICV.Insert(0, CStr(resultado(i)))
                        Else
                            codform = CStr(resultado).Substring(0, i + 1)
                            Exit For
                        End If
                    Next
                    ' The format mask gains one str_cero for each digit found, so its width
                    ' follows the length of the numeric tail of the stored code.
                    codid = My.Resources.str_formato8Ceros
                    For index As Integer = 0 To codICV.Length - 1 Step 1
                        codid += My.Resources.str_cero
                    Next
                    ' A code with no trailing digits would leave codICV empty and make CInt fail,
                    ' so the tail is treated as zero and the next number is 1.
                    If codICV.Length = 0 Then
                        codICV = My.Resources.str_cero
                    End If
                    ' Following the example, CInt("0042") + 1 gives 43, which Format pads with the
                    ' mask built above and appends to "CL". A numeric tail beyond the Integer
                    ' range throws and ends in the Catch below.
                    idSiguiente = CInt(codICV) + 1
                    codigoSiguiente = codform + Format(idSiguiente, codid)
                End If
            End If
            Return codigoSiguiente
        Catch es As Exception
            escribirFicheroLog(My.Resources.str_coge_ID_MaxError & es.TargetSite.Name & My.Resources.str_separador & es.ToString)
            ' Failures, including a connection that cannot be opened, are logged and answered with
            ' str_00000 rather than raised, so callers always receive a string.
            Return My.Resources.str_00000
        End Try
    End Function

#End Region

#Region "Gestión botones locales, provincias y formas de envio"

    ''' <summary>
    ''' Gestiona la inserción de nuevas localidades desde cualquier desplegable. También comprueba si se ha insertado dentro de la misma localidad y actualiza los 3 desplegables
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnAddLocalidadClick(sender As Object, e As EventArgs)
        Dim nombreBoton As String
        Dim idLocalCliente As String
        Try
            nombreBoton = DirectCast(sender, Button).Name
            idLocalCliente = CountryCombo.SelectedValue
            ' The dialog starts from the current province index and, after OK, reports back
            ' through g_indice_provincia, g_id_provincia and g_indice_localidad, which the steps
            ' below read.
            Dim frmLocali As New frmAgregarLocalidad
            frmLocali.g_indice_provincia = StateCombo.SelectedIndex
            Dim result As DialogResult = frmLocali.ShowDialog()
            If result = DialogResult.OK Then
                ' Detaching the handler stops RefreshDependentComboBoxes from reacting while
                ' StateCombo is moved to the province the dialog reports.
                RemoveHandler StateCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes
                StateCombo.SelectedIndex = frmLocali.g_indice_provincia
                AddHandler StateCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes

                Dim dsProvinLocali As New DataSet
                Dim provinLocaliTable As New DataTable(My.Resources.str_tlocal)
                provinLocaliTable.Columns.Add(New DataColumn(My.Resources.str_id_localidad))
                provinLocaliTable.Columns.Add(New DataColumn(My.Resources.str_nombre))
                dsProvinLocali.Tables.Add(provinLocaliTable)
                'La primera línea tiene que ser la seleccione provincia
                Dim drProv As DataRow = dsProvinLocali.Tables(My.Resources.str_tlocal).NewRow()
                drProv.Item(My.Resources.str_id_localidad) = My.Resources.str_cadenaVacia
                drProv.Item(My.Resources.str_nombre) = My.Resources.coma + traducir(My.Resources.str_pleaseSelect) & ")"
                dsProvinLocali.Tables(My.Resources.str_tlocal).Rows.Add(drProv)

                ' The province id from the dialog is concatenated into the SQL text between the
                ' two resource fragments, so only towns of that province are loaded.
                gg_ad = New OleDbDataAdapter(My.Resources.str_getAllLocalidades & frmLocali.g_id_provincia & My.Resources.comillaRParentesis, gg_cnLanneRix)
                gg_ad.Fill(dsProvinLocali, My.Resources.str_tlocal)
                'Actualiza el valor del combo tras Aceptar
                If dsProvinLocali.Tables(My.Resources.str_tlocal).Rows.Count > 0 Then
                    CountryCombo.DataSource = dsProvinLocali.Tables(My.Resources.str_tlocal).DefaultView
                    CountryCombo.ValueMember = dsProvinLocali.Tables(My.Resources.str_tlocal).Columns(0).ToString
                    CountryCombo.DisplayMember = dsProvinLocali.Tables(My.Resources.str_tlocal).Columns(1).ToString
                    CountryCombo.Text = dsProvinLocali.Tables(My.Resources.str_tlocal).Rows(0).Item(1)
                End If
                'Siempre se inserta una localidad y, en la posición, siguiente a la del usuario, pero si es la primera selecciona la primera
                CountryCombo.SelectedIndex = frmLocali.g_indice_localidad + 1
            End If
        Catch es As Exception
            escribirFicheroLog(My.Resources.str_btLocaliAgreError & es.TargetSite.Name & My.Resources.str_espacioDosPuntos & es.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Works like OnAddLocalidadClick, but for CityCombo and SalesRepCombo: the dialog starts from
    ''' CityCombo's index, SalesRepCombo gets the towns of the returned province, and CountryCombo
    ''' is reloaded as well when both province combos point at the same entry.
    ''' </summary>
    Private Sub OnAddSecondaryLocalidadClick(sender As Object, e As EventArgs)
        Dim idxFisc As Integer = -1
        Dim nombreBoton As String
        Dim idLocalFiscCliente As String
        Try
            nombreBoton = DirectCast(sender, Button).Name
            idLocalFiscCliente = SalesRepCombo.SelectedValue
            Dim frmLocali As New frmAgregarLocalidad
            frmLocali.g_indice_provincia = CityCombo.SelectedIndex
            Dim result As DialogResult = frmLocali.ShowDialog()
            If result = DialogResult.OK Then
                ' As in the other handler, CityCombo moves to the dialog's province while
                ' RefreshDependentComboBoxes is detached.
                RemoveHandler CityCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes
                CityCombo.SelectedIndex = frmLocali.g_indice_provincia
                AddHandler CityCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes

                Dim dsProvinLocali As New DataSet
                Dim provinLocaliTable As New DataTable(My.Resources.str_tlocal)
                provinLocaliTable.Columns.Add(New DataColumn(My.Resources.str_id_localidad))
                provinLocaliTable.Columns.Add(New DataColumn(My.Resources.str_nombre))
                dsProvinLocali.Tables.Add(provinLocaliTable)
                'La primera línea tiene que ser la seleccione provincia
                Dim drProv As DataRow = dsProvinLocali.Tables(My.Resources.str_tlocal).NewRow()
                drProv.Item(My.Resources.str_id_localidad) = My.Resources.str_cadenaVacia
                drProv.Item(My.Resources.str_nombre) = My.Resources.coma + traducir(My.Resources.str_pleaseSelect) & ")"
                dsProvinLocali.Tables(My.Resources.str_tlocal).Rows.Add(drProv)

                gg_ad = New OleDbDataAdapter(My.Resources.str_getAllLocalidades & frmLocali.g_id_provincia & My.Resources.comillaRParentesis, gg_cnLanneRix)
                gg_ad.Fill(dsProvinLocali, My.Resources.str_tlocal)
                'Actualiza el valor del combo tras Aceptar
                If dsProvinLocali.Tables(My.Resources.str_tlocal).Rows.Count > 0 Then
                    SalesRepCombo.DataSource = dsProvinLocali.Tables(My.Resources.str_tlocal).DefaultView
                    SalesRepCombo.ValueMember = dsProvinLocali.Tables(My.Resources.str_tlocal).Columns(0).ToString
                    SalesRepCombo.DisplayMember = dsProvinLocali.Tables(My.Resources.str_tlocal).Columns(1).ToString
                    SalesRepCombo.Text = dsProvinLocali.Tables(My.Resources.str_tlocal).Rows(0).Item(1)
                End If
                ' The same placeholder offset as above, applied to SalesRepCombo.
                SalesRepCombo.SelectedIndex = frmLocali.g_indice_localidad + 1
                'En el primer tab, al insertar localidad, puede haber dos combos con los mismos valores
                If StateCombo.SelectedIndex = CityCombo.SelectedIndex Then
                    ' The old CountryCombo position is saved because rebinding resets the
                    ' selection; it is restored by index, not by value, once the new rows are
                    ' bound.
                    idxFisc = CountryCombo.SelectedIndex
                    Dim dsProvinLocali2 As New DataSet
                    Dim provinLocaliTable2 As New DataTable(My.Resources.str_tlocal)
                    provinLocaliTable2.Columns.Add(New DataColumn(My.Resources.str_nombre))
                    provinLocaliTable2.Columns.Add(New DataColumn(My.Resources.str_id_localidad))
                    dsProvinLocali2.Tables.Add(provinLocaliTable2)
                    Dim drProv2 As DataRow = dsProvinLocali2.Tables(My.Resources.str_tlocal).NewRow()
                    drProv2.Item(My.Resources.str_id_localidad) = My.Resources.str_cadenaVacia
                    drProv2.Item(My.Resources.str_nombre) = My.Resources.coma + traducir(My.Resources.str_pleaseSelect) & ")"
                    dsProvinLocali2.Tables(My.Resources.str_tlocal).Rows.Add(drProv2)

                    ' Uses the same province id from the dialog as for SalesRepCombo, so both
                    ' combos end up with rows from the same query.
                    gg_ad = New OleDbDataAdapter(My.Resources.str_getAllLocalidades & frmLocali.g_id_provincia & My.Resources.comillaRParentesis, gg_cnLanneRix)
                    gg_ad.Fill(dsProvinLocali2, My.Resources.str_tlocal)
                    'Actualiza el valor del combo tras Aceptar
                    If dsProvinLocali2.Tables(My.Resources.str_tlocal).Rows.Count > 0 Then
                        CountryCombo.DataSource = dsProvinLocali2.Tables(My.Resources.str_tlocal).DefaultView
                        CountryCombo.ValueMember = dsProvinLocali2.Tables(My.Resources.str_tlocal).Columns(0).ToString
                        CountryCombo.DisplayMember = dsProvinLocali2.Tables(My.Resources.str_tlocal).Columns(1).ToString
                        CountryCombo.Text = dsProvinLocali2.Tables(My.Resources.str_tlocal).Rows(0).Item(1)
                    End If
                    CountryCombo.SelectedIndex = idxFisc
                End If
            End If
        Catch es As Exception
            escribirFicheroLog(My.Resources.str_btLocaliAgreError & es.TargetSite.Name & My.Resources.str_separador & es.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inserta una provincia y posiciona los combos en provincia insertada y localidad seleccione provincia
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnAddProvinciaClick(sender As Object, e As EventArgs)
        Dim nombreBoton As String
        Dim idProvinciaCif As String
        Dim idProvinciaFisc As String
        Try
            nombreBoton = DirectCast(sender, Button).Name
            ' The current selections are kept as values so they can be restored after both
            ' province combos are rebound.
            idProvinciaCif = StateCombo.SelectedValue
            idProvinciaFisc = CityCombo.SelectedValue
            Dim frmProvincia As New frmAgregarProvincia
            'Result nos dice si se ha aceptado un nuevo registro o no
            Dim result As DialogResult = frmProvincia.ShowDialog()
            'Recargar ComboBox Provincia
            RemoveHandler StateCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes
            ' Both handlers stay detached until the old values are restored below, so rebinding
            ' does not run the town filter.
            RemoveHandler CityCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes
            'Rellena los adaptadores
            Dim dsProvinLocali As New DataSet
            ' Both province lists are rebuilt whatever the dialog returns; the Cancel check comes
            ' only after the reload.
            Dim provinLocaliTable As New DataTable(My.Resources.str_ttreeProv)
            provinLocaliTable.Columns.Add(New DataColumn(My.Resources.str_id_provincia))
            provinLocaliTable.Columns.Add(New DataColumn(My.Resources.str_nombre))
            dsProvinLocali.Tables.Add(provinLocaliTable)
            'La primera línea tiene que ser la seleccione provincia
            Dim drProv As DataRow = dsProvinLocali.Tables(My.Resources.str_ttreeProv).NewRow()
            drProv.Item(My.Resources.str_id_provincia) = My.Resources.str_cadenaVacia
            drProv.Item(My.Resources.str_nombre) = My.Resources.coma + traducir(My.Resources.str_pleaseSelect) & ")"
            dsProvinLocali.Tables(My.Resources.str_ttreeProv).Rows.Add(drProv)
            'Rellena el dataset con la tabla de localidades
            provinLocaliTable = New DataTable(My.Resources.str_tlocal)
            provinLocaliTable.Columns.Add(New DataColumn(My.Resources.str_nombre))
            provinLocaliTable.Columns.Add(New DataColumn(My.Resources.str_id_localidad))
            dsProvinLocali.Tables.Add(provinLocaliTable)
            'La primera línea tiene que ser la seleccione provincia
            drProv = dsProvinLocali.Tables(My.Resources.str_tlocal).NewRow()
            drProv.Item(My.Resources.str_id_localidad) = My.Resources.str_pleaseSelect
            drProv.Item(My.Resources.str_nombre) = My.Resources.coma + traducir(My.Resources.str_pleaseSelect) & ")"
            dsProvinLocali.Tables(My.Resources.str_tlocal).Rows.Add(drProv)
            ' One adapter with the province query fills both tables, so StateCombo and CityCombo
            ' receive the same province rows after their placeholders.
            gg_ad = New OleDbDataAdapter(My.Resources.str_getAllProvincias, gg_cnLanneRix)
            gg_ad.Fill(dsProvinLocali, My.Resources.str_ttreeProv)
            gg_ad.Fill(dsProvinLocali, My.Resources.str_tlocal)
            'Actualiza el valor del combo tras Aceptar
            If dsProvinLocali.Tables(My.Resources.str_ttreeProv).Rows.Count > 0 Then
                StateCombo.DataSource = dsProvinLocali.Tables(My.Resources.str_ttreeProv).DefaultView
                StateCombo.ValueMember = dsProvinLocali.Tables(My.Resources.str_ttreeProv).Columns(0).ToString
                StateCombo.DisplayMember = dsProvinLocali.Tables(My.Resources.str_ttreeProv).Columns(1).ToString
                StateCombo.Text = dsProvinLocali.Tables(My.Resources.str_ttreeProv).Rows(0).Item(1)
            End If
            'Mantiene el valor del combo normalmente porque en ambo estará primera posición para cuando hay que insertar
            StateCombo.SelectedValue = idProvinciaCif
            ' A previous value that is no longer in the list leaves no selection, so the
            ' placeholder at index 0 is chosen instead.
            If StateCombo.SelectedValue Is Nothing Then
                StateCombo.SelectedIndex = 0
            End If
            If dsProvinLocali.Tables(My.Resources.str_tlocal).Rows.Count > 0 Then
                CityCombo.DataSource = dsProvinLocali.Tables(My.Resources.str_tlocal).DefaultView
                CityCombo.ValueMember = dsProvinLocali.Tables(My.Resources.str_tlocal).Columns(0).ToString
                CityCombo.DisplayMember = dsProvinLocali.Tables(My.Resources.str_tlocal).Columns(1).ToString
                CityCombo.Text = dsProvinLocali.Tables(My.Resources.str_tlocal).Rows(0).Item(1)
            End If
            CityCombo.SelectedValue = idProvinciaFisc
            ' The same fallback for CityCombo.
            If CityCombo.SelectedValue Is Nothing Then
                CityCombo.SelectedIndex = 0
            End If
            AddHandler StateCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes
            AddHandler CityCombo.SelectedIndexChanged, AddressOf RefreshDependentComboBoxes

            'Si pulsa CANCELAR no hay que hacer nada.
            If result = DialogResult.Cancel Then
                Exit Sub
            End If
            ' The button that raised the event decides which combo gets the new province.
            ' gg_provSelecc is read as a list position and shifted by one for the placeholder, so
            ' 3 selects index 4; with a single item only the placeholder exists, and index 0 is
            ' kept.
            Select Case nombreBoton
                'Si ha pulsado insertar desde Cif
                Case My.Resources.str_btProviCifAgre
                    If (StateCombo.Items.Count > gg_provSelecc) Then
                        If StateCombo.Items.Count = 1 Then
                            StateCombo.SelectedIndex = 0
                        Else
                            StateCombo.SelectedIndex = gg_provSelecc + 1
                        End If
                        Exit Sub
                    End If
                    'Si ha pulsado insertar desde FISC
                Case My.Resources.str_btProviFiscAgre
                    If (CityCombo.Items.Count > gg_provSelecc) Then
                        If CityCombo.Items.Count = 1 Then
                            CityCombo.SelectedIndex = 0
                        Else
                            CityCombo.SelectedIndex = gg_provSelecc + 1
                        End If
                        Exit Sub
                    End If
            End Select
        Catch es As Exception
            escribirFicheroLog(My.Resources.str_btProviReeAgregarError & es.TargetSite.Name & My.Resources.str_separador & es.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Insertar forma de envio y seleccionarla en el combo
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnAddFenvioClick(sender As Object, e As EventArgs)
        Try
            'Guarda la posición del combo FENVIO para volver a ella si no se inserta ninguna forma de envio
            Dim indiceCombo As Integer = TypeCombo.SelectedIndex
            Dim result As DialogResult
            Dim fEnvioCliente As New frmAgregarFenvio
            ' The add dialog is opened modally with this form as its owner.
            fEnvioCliente.Owner = Me
            result = fEnvioCliente.ShowDialog()
            Dim formaEnvioTable As New DataSet
            Dim dtFEnvio As New DataTable(My.Resources.str_testadoCliente)
            dtFEnvio.Columns.Add(New DataColumn(My.Resources.str_id_fenvio))
            dtFEnvio.Columns.Add(New DataColumn(My.Resources.str_nombre))
            formaEnvioTable.Tables.Add(dtFEnvio)
            'La primera línea tiene que ser la seleccione
            Dim drEA As DataRow = formaEnvioTable.Tables(My.Resources.str_testadoCliente).NewRow()
            ' Unlike the province and town lists, this placeholder carries My.Resources.cero as
            ' its id.
            drEA.Item(My.Resources.str_id_fenvio) = My.Resources.cero
            drEA.Item(My.Resources.str_nombre) = My.Resources.coma + traducir(My.Resources.str_pleaseSelect) & ")"
            formaEnvioTable.Tables(My.Resources.str_testadoCliente).Rows.Add(drEA)
            gg_ad = New OleDbDataAdapter(My.Resources.str_listadoFEnvio, gg_cnLanneRix)
            gg_ad.Fill(formaEnvioTable, My.Resources.str_testadoCliente)
            'Traducir los nombres de las formas de envio
            For Each drFEnvio As DataRow In formaEnvioTable.Tables(My.Resources.str_testadoCliente).Rows
                ' Every row, the placeholder included, goes through traducir before the table is
                ' bound.
                drFEnvio.Item(My.Resources.str_nombre) = traducir(drFEnvio.Item(My.Resources.str_nombre).ToString)
            Next
            'Rellenar Combo
            If formaEnvioTable.Tables(My.Resources.str_testadoCliente).Rows.Count > 0 Then
                TypeCombo.DataSource = formaEnvioTable.Tables(My.Resources.str_testadoCliente).DefaultView
                TypeCombo.ValueMember = formaEnvioTable.Tables(My.Resources.str_testadoCliente).Columns(0).ToString
                TypeCombo.DisplayMember = formaEnvioTable.Tables(My.Resources.str_testadoCliente).Columns(1).ToString
                TypeCombo.Text = formaEnvioTable.Tables(My.Resources.str_testadoCliente).Rows(0).Item(1)
            End If
            'Cargar combos asociados a la forma de envio
            gg_ad = New OleDbDataAdapter(My.Resources.str_faEnvioPorCliente & gg_id_cliente, gg_cnLanneRix)
            ' The current client's shipping method, keyed by gg_id_cliente concatenated into the
            ' query, is loaded into a second table of the same DataSet, and its first row decides
            ' the selection.
            gg_ad.Fill(formaEnvioTable, My.Resources.str_tfactu)
            If formaEnvioTable.Tables(My.Resources.str_tfactu).Rows.Count > 0 Then
                TypeCombo.SelectedValue = formaEnvioTable.Tables(My.Resources.str_tfactu).Rows(0).Item(My.Resources.str_idfenvio).ToString
            End If
            ' On Cancel the index saved before the dialog opened is restored, replacing the
            ' selection taken from the client's data.
            If result = DialogResult.Cancel Then
                TypeCombo.SelectedIndex = indiceCombo
                Exit Sub
            End If
            ' A g_fenvSelecc of -1 keeps the selection taken from the client's data; any other
            ' value that differs from the saved index is applied as a combo index.
            If g_fenvSelecc = -1 Then
                Exit Sub
            End If
            If indiceCombo <> g_fenvSelecc Then
                TypeCombo.SelectedIndex = g_fenvSelecc
            End If
        Catch es As Exception
            escribirFicheroLog(My.Resources.str_btFormaEnvioAgre_ClickError & es.TargetSite.Name & My.Resources.str_separador & es.ToString)
        End Try
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Closing with unsaved edits asks through SaveClient(True) and stays open unless it may go on;
    ''' the Excel instance this form started is quit.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' SaveClient(True) is called only when _hasPendingChanges is set; a False result cancels
        ' the close and also skips the Excel shutdown, so ExcelApp stays alive while the form
        ' stays open.
        If _hasPendingChanges AndAlso Not SaveClient(True) Then
            e.Cancel = True
            Exit Sub
        End If
        ' ExcelApp is quit and its reference cleared on every close that is not cancelled.
        If ExcelApp IsNot Nothing Then ExcelApp.Quit()
        ExcelApp = Nothing
    End Sub

    ''' <summary>A selected client in the list is loaded into the fields.</summary>
    Private Sub OnClientSelected(ByVal sender As Object, ByVal e As EventArgs)
        ' Each change of ClientList's selected index reloads the fields through LoadClientDetails.
        LoadClientDetails()
    End Sub

    ''' <summary>A required box that holds text loses its error mark.</summary>
    Private Sub ValidateTextBox(ByVal sender As Object, ByVal e As EventArgs)
        ' The text is trimmed first, so a box holding only spaces keeps its mark; passing "" to
        ' SetError removes the message.
        If CType(sender, TextBox).Text.Trim.Length > 0 Then Validator.SetError(CType(sender, Control), "")
    End Sub

    ''' <summary>
    ''' A province picked in the filter limits the town filter to the towns of its clients; the
    ''' "all" entry (empty value) brings every town back.
    ''' </summary>
    Private Sub RefreshDependentComboBoxes(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' CityCombo is also wired to this handler, but only changes raised by StateCombo act;
            ' a CityCombo with no data source is left alone.
            If sender IsNot StateCombo OrElse CityCombo.DataSource Is Nothing Then Exit Sub
            ' Works on the table behind the combo's DataView, so changes show in the combo without
            ' rebinding.
            Dim towns As DataTable = CType(CityCombo.DataSource, DataView).Table
            ' Rows are removed from the end down to index 1, which keeps row 0 and keeps the
            ' remaining indexes valid while deleting.
            For i As Integer = towns.Rows.Count - 1 To 1 Step -1
                towns.Rows.RemoveAt(i)
            Next
            ' OleDb binds parameters by position, not by name, so the province value is added
            ' twice, once for each "?"; an empty value makes "? = ''" true and returns the towns
            ' of every province.
            Dim ad As New OleDb.OleDbDataAdapter("SELECT DISTINCT loc_cli, loc_cli AS loc_con_cli FROM Clientes WHERE len(loc_cli)>0 AND (prov_cli = ? OR ? = '') ORDER BY loc_cli", gg_cnLanneRix)
            ad.SelectCommand.Parameters.AddWithValue("@prov_cli", CStr(StateCombo.SelectedValue))
            ad.SelectCommand.Parameters.AddWithValue("@todas", CStr(StateCombo.SelectedValue))
            ' Fill appends the matching towns after the kept first row.
            ad.Fill(towns)
        Catch ex As Exception
            ' Failures are only logged, with gs_funcion and gs_error placed around the method
            ' name.
            escribirFicheroLog(gs_funcion & ex.TargetSite.Name & gs_error & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
