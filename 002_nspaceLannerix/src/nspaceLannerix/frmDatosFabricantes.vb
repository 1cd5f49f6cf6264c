' Edits manufacturer records in a Windows Forms dialog backed by an OleDb connection. On load it
' fills the province combo and the manufacturer list. Selecting the first list item runs
' lstFabricantes_SelectedIndexChanged, which sets _id_fabricantes, loads that record into the text
' boxes, combos and logo, and decides from the lock flag and DL_General.registroBloqueado whether
' the panel is editable. Text edits set _modificado. Enter, choosing a new logo and closing with
' pending edits all go through ss_btnGuardarFabricante, which runs an UPDATE for _id_fabricantes
' and refills _ds_fabricantes. Both combos start with a translated placeholder row at index 0, and
' the methods that rebind cmbPro detach ef_cargarComboLocalidad first.
Imports DataLayer
Imports App.Text

Namespace nspaceLannerix
''' <summary>
''' One instance edits one manufacturer at a time, the one whose id was last stored in
''' _id_fabricantes by the list selection handler.
''' </summary>
Public Class frmDatosFabricantes

#Region " Constructor "

    ''' <summary>
    ''' Leaves _bloqueo_controles False, so whether the panel can be edited depends only on the
    ''' record lock check.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    Public Sub New(ByVal p_bloqueo_controles As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' When True, the panel stays disabled on load and on every list selection, whatever
        ' registroBloqueado reports.
        Me._bloqueo_controles = p_bloqueo_controles

    End Sub

#End Region

    'Campos DataSet
    Private _ds_fabricantes As DataSet

    'Campos identificador del fabricante
    Private _id_fabricantes As String

    'Campos Bloqueo de registro
    Private _bloqueo_controles As Boolean = False
    ''' <summary>
    ''' Set by CambiosForm on any text change and cleared only after a save that raises no
    ''' exception; the FormClosed handler reads it to decide whether to save.
    ''' </summary>
    Private _modificado As Boolean = False

    ''' <summary>
    ''' Every handled key returns False, so the key still goes on to normal processing, and keys not
    ''' listed also return the default False. Enter saves unless one of the two add buttons has
    ''' focus (so Enter activates that button instead) or the panel is disabled because the record
    ''' is locked or read-only.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        'En este evento establecemos las combinaciones de teclas asignadas a las acciones que queramos ejecutar.
        'Devuelve: Si se ejecuta alguna de las combinaciones, devuelve verdadero o falso

        Select Case keyData

            Case Keys.Return
                'Si no estamos sobre los botones de añadir, guardamos
                If Not btnAnadirProvincia.Focused And Not btnAnadirLocalidad.Focused And PanelControles.Enabled Then
                    ' True makes the save show its confirmation message.
                    Me.ss_btnGuardarFabricante(True)
                End If
                Return False

            Case Keys.Escape
                ' Closing raises FormClosed, which saves pending edits and releases the record
                ' lock.
                Me.Close()
                Return False

            Case Keys.Delete
                Return False

            Case Keys.F5
                Return False

        End Select

    End Function

    ''' <summary>
    ''' The order of the calls matters, because each step depends on state that the previous one set
    ''' up.
    ''' </summary>
    Private Sub Proveedores_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strMsg As String = str_cadenaVacia

        Try
            'Traducir formulario
            DL_General.traducir(Me)

            'Agregar Tootip a los controles
            ToolTip1.SetToolTip(imgQuitarImagen, DL_General.traducir("Quitar imagen predeterminada"))
            ToolTip1.SetToolTip(picFabricante, DL_General.traducir("Título"))

            ' Provinces are loaded first so that cmbPro already has rows when the list selection
            ' below loads a record and selects its province.
            ef_cargarComboProvincias()
            ' This selects list item 0, which fires SelectedIndexChanged and sets _id_fabricantes
            ' before it is used further down in this method.
            ef_cargarLookFabricantes()
            ' This runs after the list load because it inspects the _ds_fabricantes that the list
            ' load fills.
            ef_deshabilitarPanelControles()

            Dim arr_item(lstFabricantes.Items.Count - 1) As ListViewItem
            lstFabricantes.Items.CopyTo(arr_item, 0)

            Dim listCopy As List(Of ListViewItem) = New List(Of ListViewItem)
            listCopy.AddRange(arr_item)

            If _bloqueo_controles Then

                PanelControles.Enabled = False

            Else

                ' A non-empty result means another user holds the record, so the panel is disabled
                ' and that user is shown in lblUsuarioBloqueo.
                strMsg = DL_General.registroBloqueado(CInt(Me._id_fabricantes), str_tabla_Fabricantes)

                If strMsg.Trim.Length > 0 Then

                    PanelControles.Enabled = False

                    Me.lblUsuarioBloqueo.Text = str_BloqueoForm + strMsg.ToUpper
                End If

            End If


        Catch ex As Exception
            ' Errors are only written to the log file, and the form stays open.
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds cmbPro from str_SelectProvincias. A placeholder row goes first, and the database
    ''' rows follow from index 1.
    ''' </summary>
    Private Sub ef_cargarComboProvincias()
        Dim ds_combo As New DataSet
        Dim dr As DataRow

        Try
            ' Binding the DataSource raises SelectedIndexChanged. Detaching the handler until the
            ' end stops a locality reload halfway through the rebind.
            RemoveHandler cmbPro.SelectedIndexChanged, AddressOf ef_cargarComboLocalidad

            'Iniciamos la consulta
            Dim dt_provincia As New DataTable(str_tabla_Provincias)

            dt_provincia.Columns.Add(New DataColumn(str_columna_Id))
            dt_provincia.Columns.Add(New DataColumn(str_columna_Nombre))
            ds_combo.Tables.Add(dt_provincia)

            ' The placeholder has no Id value, only the translated "- Seleccionar ... -" text. It
            ' is added before Fill so that Fill appends the real provinces after it.
            dr = ds_combo.Tables(str_tabla_Provincias).NewRow
            dr(str_columna_Nombre) = ""
            dr(str_columna_Nombre) = "- " & DL_General.traducir("Seleccionar") & " " & str_tabla_Provincias & " -"
            ds_combo.Tables(str_tabla_Provincias).Rows.Add(dr)

            gg_ad = New OleDb.OleDbDataAdapter(str_SelectProvincias, gg_cnLanneRix)
            gg_ad.Fill(ds_combo, str_tabla_Provincias)

            If ds_combo.Tables(str_tabla_Provincias).Rows.Count > 0 Then
                cmbPro.DataSource = ds_combo.Tables(str_tabla_Provincias).DefaultView
                cmbPro.ValueMember = ds_combo.Tables(str_tabla_Provincias).Columns(0).ToString
                cmbPro.DisplayMember = ds_combo.Tables(str_tabla_Provincias).Columns(1).ToString
                ' The combo opens showing the placeholder text.
                cmbPro.Text = ds_combo.Tables(str_tabla_Provincias).Rows(0).Item(1)
            End If

            AddHandler cmbPro.SelectedIndexChanged, AddressOf ef_cargarComboLocalidad


        Catch ex As Exception
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current manufacturer. toogle only controls the confirmation message, and its
    ''' Nothing default means False. On an exception the error is logged and _modificado stays True,
    ''' so closing the form will try the save again.
    ''' </summary>
    Private Sub ss_btnGuardarFabricante(Optional ByRef toogle As Boolean = Nothing)
        Dim strSQL As String
        Dim gdtComandoSql As OleDb.OleDbCommand
        Dim img As System.Drawing.Image

        Dim imageData() As Byte
        Dim ms As New IO.MemoryStream

        Try

            gdtComandoSql = New OleDb.OleDbCommand

            gdtComandoSql.Connection = gg_cnLanneRix

            ' OleDb binds parameters by position, not by name, so the order of these Add calls,
            ' ending with the logo, must match the placeholder order in str_SQLUpdateFabricante.
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomColumnaNombre, OleDb.OleDbType.LongVarChar)).Value = Me.txtNombre.Text
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomColumnaCIF, OleDb.OleDbType.LongVarChar)).Value = Me.txtCIF.Text
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomCampoVeh_Direcc, OleDb.OleDbType.LongVarChar)).Value = Me.txtDireccion.Text
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomColumnaCP, OleDb.OleDbType.LongVarChar)).Value = Me.txtCP.Text
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomColuTelefonoVeh, OleDb.OleDbType.LongVarChar)).Value = Me.txtTelefono.Text
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomCampoVeh_Fax, OleDb.OleDbType.LongVarChar)).Value = Me.txtFax.Text
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomCampoVeh_Email, OleDb.OleDbType.LongVarChar)).Value = Me.txtEmail.Text
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomCampoVeh_Web, OleDb.OleDbType.LongVarChar)).Value = Me.txtWeb.Text
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomColumnaLoc, OleDb.OleDbType.Integer)).Value = Me.cmbLoc.SelectedValue.ToString
            gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_nomColumnaPro, OleDb.OleDbType.Integer)).Value = Me.cmbPro.SelectedValue.ToString

            ' The visibility of imgQuitarImagen serves as the flag for a custom logo. With the
            ' default picture the button is hidden, and DBNull is written to the logo column.
            If imgQuitarImagen.Visible Then

                ' The shown picture is passed through redimensionarImagenContenedor, encoded as
                ' JPEG into memory, and the bytes become the last parameter.
                img = DL_General.redimensionarImagenContenedor(picFabricante.Image, 330, 120, 72)
                img.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                imageData = ms.ToArray()
                ' The image is disposed only when the helper returned a new image. Disposing the
                ' one still shown in picFabricante would break the control.
                If img IsNot picFabricante.Image Then img.Dispose()
                ms.Dispose()

                gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_portadaLogotipo, OleDb.OleDbType.LongVarBinary, imageData.Length)).Value = imageData
            Else
                gdtComandoSql.Parameters.Add(New OleDb.OleDbParameter(str_portadaLogotipo, OleDb.OleDbType.LongVarBinary)).Value = DBNull.Value
            End If

            ' The id is appended as text to the end of the statement, so the statement must end
            ' with the key condition.
            strSQL = str_SQLUpdateFabricante & Me._id_fabricantes
            gdtComandoSql.CommandText = strSQL

            ' The connection is opened on demand and left open for later commands.
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            gdtComandoSql.ExecuteNonQuery()

            ' Only the DataSet is refreshed. The list view items are not rebuilt, so their labels
            ' stay as they were when ef_cargarLookFabricantes last ran.
            Me._ds_fabricantes.Clear()

            gg_ad = New OleDb.OleDbDataAdapter(str_SelectFabricante, gg_cnLanneRix)
            gg_ad.Fill(Me._ds_fabricantes, str_tabla_Fabricantes)
            If toogle Then
                DL_General.Msg(str_msgGuardadoOK, str_tituloInformacion, DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, str_cadenaVacia, 0, True)
            End If


            ' Cleared only after the update and the refill have both succeeded.
            _modificado = False

        Catch ex As Exception
            DL_General.escribirFicheroLog(str_BloqueoErrorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the add-province dialog and then rebuilds cmbPro, whether the dialog returns OK or
    ''' Cancel, while trying to keep the previous selection.
    ''' </summary>
    Private Sub btnAnadirProvincia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnadirProvincia.Click
        Dim nombreBtn As String

        Try
            nombreBtn = CType(sender, System.Windows.Forms.Button).Name

            ' The selection is saved before the dialog opens, because the combo's rows are
            ' replaced below.
            Dim provSelecc As String = Convert.ToString(cmbPro.SelectedValue)

            Dim frmAgregarProvincia As New frmAgregarProvincia
            Dim dRes As DialogResult = frmAgregarProvincia.ShowDialog()

            'deshabilitamos el evento del combobox. Para que no salga el mensaje de anadir provincia
            RemoveHandler cmbPro.SelectedIndexChanged, AddressOf ef_cargarComboLocalidad

            Dim ds_combo As New DataSet
            Dim dr As DataRow

            'Iniciamos la consulta
            Dim dt_provincia As New DataTable(str_tabla_Provincias)

            dt_provincia.Columns.Add(New DataColumn(str_columna_Id))
            dt_provincia.Columns.Add(New DataColumn(str_columna_Nombre))
            ds_combo.Tables.Add(dt_provincia)

            dr = ds_combo.Tables(str_tabla_Provincias).NewRow
            dr(str_columna_Nombre) = ""
            dr(str_columna_Nombre) = "- " & DL_General.traducir("Seleccionar") & " " & str_tabla_Provincias & " -"
            ds_combo.Tables(str_tabla_Provincias).Rows.Add(dr)

            gg_ad = New OleDb.OleDbDataAdapter(str_SelectProvincias, gg_cnLanneRix)
            gg_ad.Fill(ds_combo, str_tabla_Provincias)

            If ds_combo.Tables(str_tabla_Provincias).Rows.Count > 0 Then
                cmbPro.DataSource = ds_combo.Tables(str_tabla_Provincias).DefaultView
                cmbPro.ValueMember = ds_combo.Tables(str_tabla_Provincias).Columns(0).ToString
                cmbPro.DisplayMember = ds_combo.Tables(str_tabla_Provincias).Columns(1).ToString
                cmbPro.Text = ds_combo.Tables(str_tabla_Provincias).Rows(0).Item(1)
            End If

            'cargamos la provincia seleccionada
            cmbPro.SelectedValue = provSelecc
            ' If the saved value is not found among the new rows, the placeholder at index 0 is
            ' selected instead.
            If cmbPro.SelectedValue Is Nothing Then
                cmbPro.SelectedIndex = 0
            End If

            'habilitamos el evento 
            AddHandler cmbPro.SelectedIndexChanged, AddressOf ef_cargarComboLocalidad

            ' On Cancel the restored selection stays as it is.
            If dRes = Windows.Forms.DialogResult.Cancel Then Exit Sub

            Select Case nombreBtn

                Case "btnAnadirProvincia"

                    ' gg_provSelecc is an index into the provinces without the placeholder, so 1
                    ' is added. For example, gg_provSelecc 3 with 10 items selects index 4. With
                    ' the handler attached again, this selection reloads the localities.
                    If cmbPro.Items.Count > gg_provSelecc Then
                        If cmbPro.Items.Count = 1 Then
                            cmbPro.SelectedIndex = 0
                        Else
                            cmbPro.SelectedIndex = gg_provSelecc + 1
                        End If

                    End If


            End Select

        Catch ex As Exception
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the add-locality dialog with the current province index. On OK it reads back the
    ''' province index, province id and locality index that the dialog holds, and rebuilds cmbLoc
    ''' for that province.
    ''' </summary>
    Private Sub btnAnadirLocalidad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnadirLocalidad.Click
        Dim nombreBtn As String
        Dim dRes As DialogResult
        Dim locSelecc As String

        Try
            nombreBtn = CType(sender, System.Windows.Forms.Button).Name
            locSelecc = Convert.ToString(cmbLoc.SelectedValue)

            Dim frmLocalidad As New frmAgregarLocalidad
            frmLocalidad.g_indice_provincia = cmbPro.SelectedIndex
            dRes = frmLocalidad.ShowDialog()

            If dRes = Windows.Forms.DialogResult.OK Then

                'deshabilitamos el evento del combobox. Para que no salga el mensaje de anadir provincia
                RemoveHandler cmbPro.SelectedIndexChanged, AddressOf ef_cargarComboLocalidad

                ' The handler is detached so this province change does not reload localities
                ' itself, because the list is rebuilt below from g_id_provincia.
                cmbPro.SelectedIndex = frmLocalidad.g_indice_provincia

                'habilitamos el evento 
                AddHandler cmbPro.SelectedIndexChanged, AddressOf ef_cargarComboLocalidad

                Dim ds_combo As New DataSet
                Dim dr As DataRow
                'Iniciamos la consulta
                Dim dt_localidad As New DataTable(str_tabla_Localidad)
                dt_localidad.Columns.Add(New DataColumn(str_columna_Id))
                dt_localidad.Columns.Add(New DataColumn(str_columna_Nombre))

                ds_combo.Tables.Add(dt_localidad)

                dr = ds_combo.Tables(str_tabla_Localidad).NewRow
                dr(str_columna_Nombre) = ""

                dr(str_columna_Nombre) = "- " & DL_General.traducir("Seleccionar") & " " & str_tabla_Localidad & " -"
                ds_combo.Tables(str_tabla_Localidad).Rows.Add(dr)

                ' The province id is appended and closed with str_comillaSimple, so it is compared
                ' as a quoted text value.
                gg_ad = New OleDb.OleDbDataAdapter(str_SelectLocalidad & frmLocalidad.g_id_provincia & str_comillaSimple, gg_cnLanneRix)
                gg_ad.Fill(ds_combo, str_tabla_Localidad)
                If ds_combo.Tables(str_tabla_Localidad).Rows.Count > 0 Then
                    cmbLoc.DataSource = ds_combo.Tables(str_tabla_Localidad).DefaultView
                    cmbLoc.ValueMember = ds_combo.Tables(str_tabla_Localidad).Columns(0).ToString
                    cmbLoc.DisplayMember = ds_combo.Tables(str_tabla_Localidad).Columns(1).ToString
                    cmbLoc.Text = ds_combo.Tables(str_tabla_Localidad).Rows(0).Item(1)
                End If

                ' 1 is added to skip the placeholder row. For example, g_indice_localidad 2
                ' selects index 3.
                cmbLoc.SelectedIndex = frmLocalidad.g_indice_localidad + 1

            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds cmbLoc for the province selected in cmbPro. It runs from the Handles clause, from
    ''' the AddHandler/RemoveHandler pairs elsewhere in this class, and directly from the list
    ''' selection handler with cmbPro as sender. It only acts when the sender is named cmbPro.
    ''' </summary>
    Private Sub ef_cargarComboLocalidad(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPro.SelectedIndexChanged
        Dim ComboBox As New System.Windows.Forms.ComboBox

        Try

            'Inicializamos el combo
            ComboBox = DirectCast(sender, System.Windows.Forms.ComboBox)

            'Obtenemos el código postal del combo de localidad
            Dim codPostal As String = String.Empty

            Select Case ComboBox.Name

                Case "cmbPro"

                    'Vaciamos el combo localidades
                    cmbLoc.DataSource = Nothing

                    'Creamos un DataTable con info temporal
                    Dim dt_localidad As DataTable
                    dt_localidad = New DataTable(str_tabla_Localidad)
                    dt_localidad.Columns.Add(New DataColumn(str_columna_Id))
                    dt_localidad.Columns.Add(New DataColumn(str_columna_Nombre))

                    'Creamos un DataSet
                    Dim dsCombo = New DataSet

                    dsCombo.Tables.Add(dt_localidad)

                    'Iniciamos un Row
                    Dim dRow = dsCombo.Tables(str_tabla_Localidad).NewRow
                    dRow(str_columna_Nombre) = ""
                    dRow(str_columna_Nombre) = "- " & DL_General.traducir("Seleccionar") & " " & str_tabla_Localidad & " -"
                    dsCombo.Tables(str_tabla_Localidad).Rows.Add(dRow)

                    ' The province id selected in cmbPro is placed inside quotes at the end of
                    ' str_SelectLocalidad.
                    gg_ad = New OleDb.OleDbDataAdapter(str_SelectLocalidad & cmbPro.SelectedValue & str_comillaSimple, gg_cnLanneRix)
                    gg_ad.Fill(dsCombo, str_tabla_Localidad)

                    If dsCombo.Tables(str_tabla_Localidad).Rows.Count > 0 Then
                        cmbLoc.DataSource = dsCombo.Tables(str_tabla_Localidad).DefaultView
                        cmbLoc.ValueMember = dsCombo.Tables(str_tabla_Localidad).Columns(0).ToString
                        cmbLoc.DisplayMember = dsCombo.Tables(str_tabla_Localidad).Columns(1).ToString
                        ' The locality combo shows its placeholder until the caller selects a
                        ' value.
                        cmbLoc.Text = dsCombo.Tables(str_tabla_Localidad).Rows(0).Item(1)
                    End If


            End Select

        Catch ex As Exception
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected manufacturer into the controls and decides whether they are editable.
    ''' </summary>
    Private Sub lstFabricantes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFabricantes.SelectedIndexChanged
        Dim existe_fabricante As Integer = 0
        Dim i_nomFab As Integer = 0
        Dim id_fabricante As String = String.Empty
        Dim strMensaje As String = str_cadenaVacia

        Try
            ' A ListView also raises this event when the selection is cleared, so the case with no
            ' selection returns and leaves the form unchanged.
            If lstFabricantes.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            ' Tag holds the ID column value set in ef_cargarLookFabricantes.
            id_fabricante = lstFabricantes.SelectedItems(0).Tag

            If id_fabricante.Trim.Length = 0 Then
                Exit Sub
            Else

                'Iniciamos la consulta para localizar el fabricante
                Dim ds_localizarFabricante As DataSet = New DataSet
                ' The record is read again from the database instead of from _ds_fabricantes, so
                ' the form shows the latest stored values.
                Dim ad_localizarFabricante As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(str_SelectFabricanteID & id_fabricante & str_comillaSimple, gg_cnLanneRix)

                'Rellenamos el dataset
                ad_localizarFabricante.Fill(ds_localizarFabricante, str_tabla_Fabricantes)

                ' The row is filtered again by id, and the form is filled only when exactly one
                ' row matches. Zero or duplicate rows leave the form as it was.
                Dim drFiltro As DataRow() = ds_localizarFabricante.Tables(str_tabla_Fabricantes).Select(str_nomColumnaID & str_igual & id_fabricante & str_comillaSimple)

                If drFiltro.Length = 1 Then
                    'Rellenamos el datalist                        
                    Me._id_fabricantes = CStr(drFiltro(0)(str_nomColumnaID))
                    ' Same lock rules as in Load, and here lblUsuarioBloqueo is also cleared when
                    ' the record is editable.
                    If Me._bloqueo_controles Then
                        PanelControles.Enabled = False
                    Else
                        strMensaje = DL_General.registroBloqueado(Me._id_fabricantes, str_tabla_Fabricantes)
                        If strMensaje.Trim.Length > 0 Then

                            PanelControles.Enabled = False
                            Me.lblUsuarioBloqueo.Text = str_BloqueoForm + strMensaje.ToUpper
                        Else
                            'Activamos el panel de controles
                            PanelControles.Enabled = True
                            Me.lblUsuarioBloqueo.Text = str_msgVacio
                        End If
                    End If

                    'Cargamos datos desde el dataset

                    txtNombre.Text = IIf(drFiltro(0).Item(str_nomColumnaNombre) Is DBNull.Value, str_cadenaVacia, drFiltro(0).Item(str_nomColumnaNombre))
                    ' These assignments, like the one above, raise TextChanged, so CambiosForm
                    ' sets _modificado to True each time a record is loaded.
                    txtCIF.Text = IIf(drFiltro(0).Item(str_nomColumnaCIF) Is DBNull.Value, str_cadenaVacia, drFiltro(0).Item(str_nomColumnaCIF))
                    txtDireccion.Text = IIf(drFiltro(0).Item(str_nomCampoVeh_Direcc) Is DBNull.Value, str_cadenaVacia, drFiltro(0).Item(str_nomCampoVeh_Direcc))
                    txtTelefono.Text = IIf(drFiltro(0).Item(str_nomColuTelefonoVeh) Is DBNull.Value, str_cadenaVacia, drFiltro(0).Item(str_nomColuTelefonoVeh))
                    txtFax.Text = IIf(drFiltro(0).Item(str_nomCampoVeh_Fax) Is DBNull.Value, str_cadenaVacia, drFiltro(0).Item(str_nomCampoVeh_Fax))
                    txtEmail.Text = IIf(drFiltro(0).Item(str_nomCampoVeh_Email) Is DBNull.Value, str_cadenaVacia, drFiltro(0).Item(str_nomCampoVeh_Email))
                    txtWeb.Text = IIf(drFiltro(0).Item(str_nomCampoVeh_Web) Is DBNull.Value, str_cadenaVacia, drFiltro(0).Item(str_nomCampoVeh_Web))

                    'Reiniciamos la provincia sin lanzar el evento
                    RemoveHandler cmbPro.SelectedIndexChanged, AddressOf ef_cargarComboLocalidad
                    ' The combo is forced to the placeholder so that the SelectedValue assignment
                    ' below changes the index and fires the handler, even when the new record has
                    ' the same province as the previous one.
                    cmbPro.SelectedIndex = 0
                    AddHandler cmbPro.SelectedIndexChanged, AddressOf ef_cargarComboLocalidad

                    'Si la provincia no cambia, cargamos las localidades a mano
                    If Convert.ToString(cmbPro.SelectedValue) = drFiltro(0).Item(str_nomColumnaPro).ToString Then
                        ' If the record's province equals the placeholder's value, the assignment
                        ' below changes nothing and raises no event, so the localities are loaded
                        ' here instead.
                        ef_cargarComboLocalidad(cmbPro, New EventArgs)
                    End If

                    ' The index changes from 0, so the handler rebuilds cmbLoc. This must happen
                    ' before the next line selects the locality in it.
                    cmbPro.SelectedValue = drFiltro(0).Item(str_nomColumnaPro).ToString

                    cmbLoc.SelectedValue = drFiltro(0).Item(str_nomColumnaLoc).ToString
                    txtCP.Text = IIf(drFiltro(0).Item(str_nomColumnaCP) Is DBNull.Value, str_cadenaVacia, drFiltro(0).Item(str_nomColumnaCP))

                    'Cargamos imagen insertada en la BBDD
                    Dim bytesLogo As Byte() = IIf(drFiltro(0).Item(str_portadaLogotipo) Is DBNull.Value, Nothing, drFiltro(0).Item(str_portadaLogotipo))

                    ' The Bitmap is built over a MemoryStream that is left open, because a Bitmap
                    ' created from a stream needs that stream for as long as the image lives.
                    If bytesLogo IsNot Nothing Then
                        Dim mstream As New System.IO.MemoryStream(bytesLogo)
                        Dim imagen As New Bitmap(mstream)
                        picFabricante.Image = imagen

                        'Se muestra el botón de borrar
                        imgQuitarImagen.Visible = True

                    Else
                        ' The default resource plus the hidden remove button means a later save
                        ' writes DBNull for the logo.
                        picFabricante.Image = My.Resources.mtto_predeterminado

                        'Se oculta el botón de borrar
                        imgQuitarImagen.Visible = False

                    End If

                End If
            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads _ds_fabricantes from str_SelectFabricante and rebuilds lstFabricantes from it, with
    ''' one item for each row.
    ''' </summary>
    Private Sub ef_cargarLookFabricantes()
        Dim dr As DataRow
        Dim v_lvi As ListViewItem

        Try


            ' A new DataSet is created before Fill, so if Fill fails,
            ' ef_deshabilitarPanelControles sees an empty DataSet and disables GroupBox1.
            _ds_fabricantes = New DataSet

            gg_ad = New OleDb.OleDbDataAdapter(str_SelectFabricante, gg_cnLanneRix)
            gg_ad.Fill(_ds_fabricantes, str_tabla_Fabricantes)

            Me.lstFabricantes.Items.Clear()

            ' Rellenamos la lista de fabricantes
            For Each dr In _ds_fabricantes.Tables(str_tabla_Fabricantes).Rows

                'Iniciamos objetos
                v_lvi = New ListViewItem

                'Cargamos la columna del fabricante
                If Not IsNothing(dr("Nombre")) Then

                    'Traemos el campo Proveedor o Nombre dependiendo de si hay Nombre comercial o no
                    If Not IsDBNull(dr(str_campoEmpresNombreComercial)) Then

                        ' When the str_campoEmpresNombreComercial column is not null, the label
                        ' comes from str_nomCampoVeh_CatgVeh if the telephone column is non-empty,
                        ' and from str_nomColumnaFab otherwise. When that column is null, the
                        ' label is the CIF column.
                        If dr(str_nomColuTelefonoVeh).ToString.Length > 0 Then
                            v_lvi.Text = dr(str_nomCampoVeh_CatgVeh).ToString.ToUpper
                        Else
                            v_lvi.Text = dr(str_nomColumnaFab).ToString.ToUpper
                        End If


                    Else
                        v_lvi.Text = dr(str_nomColumnaCIF).ToString.ToUpper
                    End If

                Else
                    v_lvi.Text = dr(str_nomColumnaNombre).ToString.ToUpper
                End If

                ' The list selection handler reads this ID back to load the record.
                v_lvi.Tag = dr(str_nomColumnaID)

                'Cargamos las columnas secundarias
                If dr(str_nomColuTelefonoVeh) Is DBNull.Value Then
                    ' There are two subitems, telephone then CIF. Nulls become empty text so that
                    ' every item has the same columns.
                    v_lvi.SubItems.Add(str_cadenaVacia)
                Else
                    v_lvi.SubItems.Add(CStr(dr(str_nomColuTelefonoVeh)))
                End If

                If dr(str_nomColumnaCIF) Is DBNull.Value Then
                    v_lvi.SubItems.Add(str_cadenaVacia)
                Else
                    v_lvi.SubItems.Add(CStr(dr(str_nomColumnaCIF)))
                End If

                lstFabricantes.Items.Add(v_lvi)

            Next

            If lstFabricantes.Items.Count > 0 Then
                ' Selecting the first item fires SelectedIndexChanged and loads that record, which
                ' Load depends on for _id_fabricantes.
                lstFabricantes.Items(0).Selected = True
            End If


        Catch ex As Exception
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets existeDT to True when _ds_fabricantes has no tables, has no manufacturer table, or that
    ''' table has no rows. In that case GroupBox1 is disabled and an alert is shown.
    ''' </summary>
    Private Sub ef_deshabilitarPanelControles()

        Dim existeDT As Boolean = False

        Try
            'Compruebo que existen las tablas
            If _ds_fabricantes.Tables.Count = 0 Then
                existeDT = True
            Else

                If _ds_fabricantes.Tables(str_tabla_Fabricantes) Is Nothing Then
                    existeDT = True
                Else

                    If _ds_fabricantes.Tables(str_tabla_Fabricantes).Rows.Count = 0 Then
                        existeDT = True
                    End If

                End If

            End If
            'Si no existen las tablas, hay que deshabiitar el panel 
            If existeDT = True Then
                Me.GroupBox1.Enabled = False

                DL_General.Msg(str_msgSinProvincias, str_tituloInformacion, DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, str_cadenaVacia, 0, True)
            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user choose an image file, shows it as the logo and saves it at once.
    ''' </summary>
    Private Sub picFabricante_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picFabricante.Click
        Dim Ruta As String = str_cadenaVacia
        Dim respuesta As System.Windows.Forms.DialogResult


        Try

            OpenFileDialog.Filter = str_filesImagenes


            respuesta = OpenFileDialog.ShowDialog()

            If respuesta = Windows.Forms.DialogResult.OK Then

                Ruta = OpenFileDialog.FileName

                ' Image.FromFile keeps the file open for as long as the image is alive.
                Dim imgLoad As Image = Image.FromFile(Ruta)
                Dim imgTam As Size = imgLoad.Size

                picFabricante.Image = imgLoad

                'Se muestra el botón de borrar
                imgQuitarImagen.Visible = True

                ' False means no confirmation. This save also writes the current values of all the
                ' other fields, not only the logo.
                ss_btnGuardarFabricante(False)

            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes answer, runs str_SQLDeleteLogoCliente for the current id and puts the form back
    ''' into its state with no logo.
    ''' </summary>
    Private Sub imgQuitarImagen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgQuitarImagen.Click

        Try
            If DL_General.Msg(str_msgMensajeQuitarImagen, str_tituloBorrarRegistros, DL_General.botones.YesNo, DL_General.iconos.Eliminar, DL_General.tipoMsg.msgGeneral, str_cadenaVacia, 0, True) = Mensaje.respuesta.si Then

                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                CurrentCommand = gg_cnLanneRix.CreateCommand

                CurrentCommand.CommandText = str_SQLDeleteLogoCliente & Me._id_fabricantes

                CurrentCommand.ExecuteNonQuery()

                ' This matches what a later save writes when the remove button is hidden, which is
                ' DBNull.
                picFabricante.Image = My.Resources.mtto_predeterminado
                Me.imgQuitarImagen.Visible = False

            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(str_errorMsg & ex.TargetSite.Name & str_at & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the form has closed. It saves silently only when there are edits and the panel is
    ''' enabled, so a locked or read-only record is never written. It then releases the record lock.
    ''' Any exception is discarded without logging, so closing always completes.
    ''' </summary>
    Private Sub frmProveedores_Cerrar(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If _modificado AndAlso PanelControles.Enabled Then

                'Guardamos los cambios
                ss_btnGuardarFabricante(False)

            End If

            'Eliminar bloqueo de registro
            DL_General.desbloquearRegistro(str_tabla_Fabricantes)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Any of these text boxes changing marks the record as having pending edits.
    ''' </summary>
    Private Sub CambiosForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCP.TextChanged, txtWeb.TextChanged, txtTelefono.TextChanged, txtFax.TextChanged, txtEmail.TextChanged, txtNombre.TextChanged, txtDireccion.TextChanged, txtCIF.TextChanged

        'Control de bloqueo
        _modificado = True

    End Sub

End Class
End Namespace
