' Maintains the localities of a province: a province combo drives a locality list, a text box
' edits or adds a locality, and the Delete key removes one that no client references, each change
' written back through an OleDb adapter. Loading the form fills the province combo and preselects
' g_indice_provincia, whose selection change reloads the shared _localityData and rebinds the
' list. Picking a list item copies its name into the text box and into _lastText, which later
' tells GuardarRecord whether Enter updates that row or inserts a new one. Double-clicking a
' locality hands its ids and indexes to the caller through the public g_ fields, and mstrOrigen,
' set by each closing path, becomes the DialogResult when the form closes.
Imports System.Data.OleDb
Imports DataLayer

Namespace nspaceLannerix
Public Class frmAgregarLocalidad
    ''' <summary>
    ''' Shared data set holding the current province's locality table, and briefly the client rows
    ''' checked before a delete; it is replaced by a new DataSet on every province change.
    ''' </summary>
    Friend Shared _localityData As New DataSet
    ''' <summary>
    ''' Name of the locality currently loaded in the text box; GuardarRecord compares it with
    ''' iLiteralVacio to choose between updating the selected row and inserting a new one.
    ''' </summary>
    Friend Shared _lastText As String = New [String]("".ToCharArray())
    ''' <summary>
    ''' Set by a confirmed delete in this class; cleared each time the form loads.
    ''' </summary>
    Friend Shared _hasDeletions As Boolean = False
    Friend Shared _defaultValue As String = ""
    ''' <summary>
    ''' Records why the form is closing; FormClosed maps "DELETEDATAROW", "SAVE" and "NOKCLOSEFORM"
    ''' to a DialogResult.
    ''' </summary>
    Private mstrOrigen As String = ""
    ''' <summary>
    ''' Form passed to the second constructor.
    ''' </summary>
    Friend _ownerForm As System.Windows.Forms.Form
    ''' <summary>
    ''' Shared reference to the most recently constructed instance, set by both constructors.
    ''' </summary>
    Friend Shared _instance As frmAgregarLocalidad
#Region "Variables a pasar al formulario que lo llama"
    ''' <summary>
    ''' Also read on load to preselect the province, so a caller can set it before showing the form;
    ''' -1 leaves no province selected.
    ''' </summary>
    Public g_indice_provincia As Integer = -1
    Public g_indice_localidad As Integer = -1
    Public g_id_provincia As Integer = -1
    Public g_id_localidad As Integer = -1
#End Region


    Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _instance = Me
    End Sub

    Public Sub New(ByVal frmCliente As System.Windows.Forms.Form)

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _instance = Me
        _ownerForm = frmCliente
    End Sub

    ''' <summary>
    ''' Generates the insert, update and delete commands that gg_adLocalidades.Update needs; rebuilt
    ''' with each new adapter in cmbPro_SelectedIndexChanged.
    ''' </summary>
    Private cb_Localidad As OleDbCommandBuilder

    ''' <summary>
    ''' Funcion para procesar las teclas que se pulsen 
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Returning False below means these keys still reach normal processing after the action
        ' runs.
        Select Case keyData
            Case Keys.Escape
                ' After at least one confirmed delete, Escape reports DialogResult.Yes so the
                ' caller can tell the locality list changed; otherwise it reports Cancel.
                If _hasDeletions Then
                    mstrOrigen = "DELETEDATAROW"
                Else
                    mstrOrigen = "NOKCLOSEFORM"
                End If
                Call BotonCerrar()
            Case Keys.F5
                Call NuevoFrmLocalidad()
            Case Keys.Delete
                ' Delete and Return act only when the list or the text box has focus, so the keys
                ' keep their normal meaning elsewhere.
                If ltbLocalidades.Focused Then
                    Call EliminarRecordLocalidades()
                End If
            Case Keys.Return
                If txtLocalidad.Focused Then
                    Call GuardarRecord()
                End If
        End Select
        Return False
    End Function

    Private Sub FrmLocalidades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            traducir(Me)
            ' Resetting the shared flag here keeps a delete made in an earlier showing of the form
            ' from changing this one's result.
            _hasDeletions = False
            cmbProvincias()
            Me.txtLocalidad.Focus()
            mstrOrigen = "NOKCLOSEFORM"
        Catch exc As Exception
            escribirFicheroLog("Localidades.vb - " & exc.TargetSite.Name & "() : " & exc.ToString)
        End Try
    End Sub

    Private Sub cmbProvincias()
        'Cargar los datos del combo de Provincias.
        Dim gdsDatos As New DataSet
        Dim fila As DataRow
        Dim provincia As DataTable
        Try
            ' Builds the province table by hand so a placeholder row can sit at index 0, ahead of
            ' the rows the adapter appends.
            provincia = New DataTable(_kgLiteralesGlobales.iTableProvincia)
            provincia.Columns.Add(New DataColumn("co_prov"))
            provincia.Columns.Add(New DataColumn("cni"))
            gdsDatos.Tables.Add(provincia)
            fila = gdsDatos.Tables(_kgLiteralesGlobales.iTableProvincia).NewRow

            fila(_kgLiteralesGlobales.iNombreProvincia) = _kgLiteralesGlobales.iSeleccioneUno
            ' The placeholder's code is a translated text wrapped in iParentesis rather than a
            ' real province id.
            fila(_kgLiteralesGlobales.iCodigoProvincia) = _kgLiteralesGlobales.iParentesis & traducir(strCNI) & _kgLiteralesGlobales.iParentesis
            gdsDatos.Tables(_kgLiteralesGlobales.iTableProvincia).Rows.Add(fila)

            gg_ad = New OleDbDataAdapter(_kgLiteralesGlobales.iSelectFromProvincias, gg_cnLanneRix)
            gg_ad.Fill(gdsDatos, _kgLiteralesGlobales.iTableProvincia)
            ' The placeholder row makes this count at least one whenever the code gets here.
            If gdsDatos.Tables(_kgLiteralesGlobales.iTableProvincia).Rows.Count > 0 Then
                ' The handler is detached while binding so that assigning DataSource and Text does
                ' not load localities for an intermediate selection.
                RemoveHandler cmbPro.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged
                cmbPro.DataSource = gdsDatos.Tables(_kgLiteralesGlobales.iTableProvincia).DefaultView
                cmbPro.ValueMember = gdsDatos.Tables(_kgLiteralesGlobales.iTableProvincia).Columns(0).ToString
                cmbPro.DisplayMember = gdsDatos.Tables(_kgLiteralesGlobales.iTableProvincia).Columns(1).ToString
                cmbPro.Text = gdsDatos.Tables(_kgLiteralesGlobales.iTableProvincia).Rows(0).Item(1)
                AddHandler cmbPro.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged
            End If


            ' Setting the index with the handler attached triggers the locality load for the
            ' preselected province; the default -1 selects nothing and loads none.
            cmbPro.SelectedIndex = Me.g_indice_provincia
        Catch exc As Exception
            escribirFicheroLog("Localidades.vb - " & exc.TargetSite.Name & "() : " & exc.ToString)
        End Try
    End Sub

    Private Sub NuevoFrmLocalidad()
        Try
            ' Resetting _lastText to iLiteralVacio puts the next Enter on GuardarRecord's insert
            ' branch.
            txtLocalidad.Text = _kgLiteralesGlobales.iLiteralVacio
            _lastText = _kgLiteralesGlobales.iLiteralVacio
            txtLocalidad.Focus()
        Catch exc As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the text box on Enter: with a province selected and non-blank text, it renames the
    ''' selected locality when _lastText marks one as loaded, otherwise it inserts a new locality in
    ''' the selected province.
    ''' </summary>
    Private Sub GuardarRecord()
        '   Codigo para grabar el registro 
        Dim intCodigo As Integer = -1
        Dim intPosicion As Integer = -1
        Dim registro As DataRowView = Nothing
        Try
            registro = CType(cmbPro.SelectedItem, DataRowView)
            ' Without a selected province there is no province id for a new row, so nothing is
            ' saved.
            If registro Is Nothing Then
                Return
            End If

            If (Me.txtLocalidad.Text.Trim.Length > 0) Then
                ' Detached so the programmatic reselection below does not overwrite the text box
                ' with the list item's name.
                RemoveHandler ltbLocalidades.SelectedIndexChanged, AddressOf ltbLocalidades_SelectedIndexChanged
                If _lastText <> _kgLiteralesGlobales.iLiteralVacio Then
                    ' Column 0 of the selected list row is the locality id.
                    intCodigo = CInt(CType(ltbLocalidades.SelectedItem, System.Data.DataRowView).Row.Item(0))
                    Dim pkLocalidades(0) As DataColumn
                    pkLocalidades(0) = _localityData.Tables(_kgLiteralesGlobales.iTableLocalidades).Columns(_kgLiteralesGlobales.iCadenaId)
                    ' A primary key on the id column is needed before Rows.Find can look the row
                    ' up by id.
                    _localityData.Tables(_kgLiteralesGlobales.iTableLocalidades).PrimaryKey = pkLocalidades
                    _localityData.Tables(_kgLiteralesGlobales.iTableLocalidades).Rows.Find(intCodigo)(_kgLiteralesGlobales.iCadenaNombre) = Me.txtLocalidad.Text
                    ' Sends the edited row to the database using the commands from cb_Localidad.
                    gg_adLocalidades.Update(_localityData, _kgLiteralesGlobales.iTableLocalidadesSafeName)
                    ' FindStringExact returns -1 when no item matches, which clears the selection.
                    intPosicion = ltbLocalidades.FindStringExact(txtLocalidad.Text)
                    If intPosicion <> ltbLocalidades.SelectedIndex Then
                        ltbLocalidades.SelectedIndex = intPosicion
                    End If
                    _lastText = txtLocalidad.Text
                Else
                    Dim fila As DataRow = _localityData.Tables(_kgLiteralesGlobales.iTableLocalidades).NewRow
                    ' The new id comes from getMaxID over the locality table's id column.
                    fila(_kgLiteralesGlobales.iCadenaId) = getMaxID(_kgLiteralesGlobales.iTableLocalidadesSafeName, _kgLiteralesGlobales.iCadenaId, gg_cnLanneRix)
                    fila(_kgLiteralesGlobales.iCadenaNombre) = Me.txtLocalidad.Text
                    ' Column 0 of the selected province row is its id, which ties the new locality
                    ' to that province.
                    fila(_kgLiteralesGlobales.iCadenaProvinciaId) = registro(0)
                    _localityData.Tables(_kgLiteralesGlobales.iTableLocalidades).Rows.Add(fila)
                    gg_adLocalidades.Update(_localityData, _kgLiteralesGlobales.iTableLocalidadesSafeName)

                    RemoveHandler ltbLocalidades.SelectedIndexChanged, AddressOf ltbLocalidades_SelectedIndexChanged
                    ' Clearing DataSource before reassigning it forces the list to rebind and show
                    ' the added row.
                    ltbLocalidades.DataSource = Nothing
                    ltbLocalidades.DataSource = _localityData.Tables(_kgLiteralesGlobales.iTableLocalidades)
                    ltbLocalidades.ValueMember = _localityData.Tables(_kgLiteralesGlobales.iTableLocalidades).Columns(0).ToString
                    ltbLocalidades.DisplayMember = _localityData.Tables(_kgLiteralesGlobales.iTableLocalidadesSafeName).Columns(1).ToString

                    ' Indexamos por Código, campo clave del Datatable:
                    Dim key(0) As DataColumn
                    key(0) = _localityData.Tables(_kgLiteralesGlobales.iTableLocalidadesSafeName).Columns(_kgLiteralesGlobales.iCadenaId)
                    _localityData.Tables(_kgLiteralesGlobales.iTableLocalidades).PrimaryKey = key
                    intPosicion = ltbLocalidades.FindStringExact(txtLocalidad.Text)
                    If intPosicion <> ltbLocalidades.SelectedIndex Then
                        ltbLocalidades.SelectedIndex = intPosicion
                    End If
                    ' Leaving iNuevoDato in both the box and _lastText means a further Enter takes
                    ' the update path against the current selection.
                    Me.txtLocalidad.Text = _kgLiteralesGlobales.iNuevoDato
                    _lastText = _kgLiteralesGlobales.iNuevoDato
                End If
                AddHandler ltbLocalidades.SelectedIndexChanged, AddressOf ltbLocalidades_SelectedIndexChanged
            End If

        Catch exc As Exception
            escribirFicheroLog("Localidades.vb - " & exc.TargetSite.Name & "() : " & exc.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Deletes the selected locality only when no client rows are found for it and the user
    ''' confirms.
    ''' </summary>
    Private Sub EliminarRecordLocalidades()
        Try
            If (ltbLocalidades.SelectedIndex = -1) Then
                Msg(kgMensajeSeleccioneRegistro, kgLiteralMantenimiento, botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, mstrOrigen, 0, True)
            Else
                ' Necesitamos su id:
                Dim daClientes As New OleDbDataAdapter()

                ' The locality id from SelectedValue is spliced twice into the query that looks
                ' for clients using this locality.
                daClientes = New OleDbDataAdapter(_kgLiteralesGlobales.iSentenciaSql1 & Me.ltbLocalidades.SelectedValue & _kgLiteralesGlobales.iSentenciaSql2 & _
                    Me.ltbLocalidades.SelectedValue, gg_cnLanneRix)
                daClientes.Fill(_localityData, _kgLiteralesGlobales.iTablaClientes)
                If _localityData.Tables(_kgLiteralesGlobales.iLiteralTable3).Rows.Count > 0 Then
                    Msg(_kgLiteralesGlobales.iMensajeRegistroExistente, kgLiteralMantenimiento, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, mstrOrigen, 0, True)
                    ' The client rows are cleared so the next check starts from an empty table.
                    _localityData.Tables(_kgLiteralesGlobales.iTableClientes).Clear()
                Else
                    If Msg(_kgLiteralesGlobales.iMensajeEliminarRegistro, _kgLiteralesGlobales.kgLiteralEliminarLocalidad, botones.YesNo, iconos.Eliminar, tipoMsg.msgGeneral, _kgLiteralesGlobales.iLiteralVacio, 0, True) = Mensaje.respuesta.si Then
                        Dim intIndice As Integer = ltbLocalidades.SelectedIndex
                        ' Deletes by list position, which relies on the list showing the table's
                        ' rows in table order.
                        _localityData.Tables(_kgLiteralesGlobales.iTableLocalidades).Rows(ltbLocalidades.SelectedIndex).Delete()
                        gg_adLocalidades.Update(_localityData, _kgLiteralesGlobales.iTableLocalidadesSafeName)
                        If (ltbLocalidades.Items.Count > 0) Then
                            ' Selects the item before the deleted one, e.g. deleting index 3
                            ' selects 2, while deleting index 0 sets -1 and clears the selection.
                            ltbLocalidades.SelectedIndex = intIndice - 1
                            txtLocalidad.Text = _kgLiteralesGlobales.iLiteralVacio
                            ltbLocalidades.Text = _kgLiteralesGlobales.iLiteralVacio
                            _lastText = _kgLiteralesGlobales.iLiteralVacio
                            ltbLocalidades.Focus()
                        Else
                            txtLocalidad.Text = _kgLiteralesGlobales.iLiteralVacio
                            ltbLocalidades.Text = _kgLiteralesGlobales.iNuevoDato
                            _lastText = _kgLiteralesGlobales.iNuevoDato
                            ltbLocalidades.Focus()
                        End If
                        ' Makes a later Escape close with DialogResult.Yes.
                        _hasDeletions = True
                    End If
                End If
            End If
        Catch exc As Exception
            escribirFicheroLog("Localidades.vb - " & exc.TargetSite.Name & "() : " & exc.ToString)
        End Try

    End Sub

    Private Sub cmbPro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPro.SelectedIndexChanged
        ' Cargar los datos del listbox de Localidades
        Try
            Me.txtLocalidad.Text = _kgLiteralesGlobales.iLiteralVacio
            ' A fresh DataSet discards the previous province's localities and any leftover client
            ' rows.
            _localityData = New DataSet
            ' The province id from the combo closes the query with ")", so only localities of that
            ' province are loaded.
            gg_adLocalidades = New OleDbDataAdapter(_kgLiteralesGlobales.iSelectFromLocMunDeProv & Me.cmbPro.SelectedValue & ")", gg_cnLanneRix)
            cb_Localidad = New OleDbCommandBuilder(gg_adLocalidades)
            gg_adLocalidades.Fill(_localityData, _kgLiteralesGlobales.iTableLocalidadesSafeName)
            RemoveHandler ltbLocalidades.SelectedIndexChanged, AddressOf ltbLocalidades_SelectedIndexChanged

            ltbLocalidades.DataSource = Nothing
            ' Attached while DataSource is assigned so the binding's own selection can fill the
            ' text box, then detached while members and the initial text are set.
            AddHandler ltbLocalidades.SelectedIndexChanged, AddressOf ltbLocalidades_SelectedIndexChanged
            ' With no localities the list stays unbound and empty.
            If _localityData.Tables(_kgLiteralesGlobales.iCadenaCodigosSubfamilias).Rows.Count > 0 Then
                ltbLocalidades.DataSource = _localityData.Tables(_kgLiteralesGlobales.iLiteralTable).DefaultView
                RemoveHandler ltbLocalidades.SelectedIndexChanged, AddressOf ltbLocalidades_SelectedIndexChanged
                ltbLocalidades.ValueMember = _localityData.Tables(_kgLiteralesGlobales.iLiteralTable).Columns(0).ToString.Trim
                ltbLocalidades.DisplayMember = _localityData.Tables(_kgLiteralesGlobales.iLiteralTable2).Columns(1).ToString.Trim
                ' Shows the first locality's name, column 1, without firing the selection handler.
                ltbLocalidades.Text = _localityData.Tables(_kgLiteralesGlobales.iLiteralTable4).Rows.Item(0).Item(1).ToString.Trim
                AddHandler ltbLocalidades.SelectedIndexChanged, AddressOf ltbLocalidades_SelectedIndexChanged
            End If
        Catch exc As Exception
            escribirFicheroLog("Localidades.vb - " & exc.TargetSite.Name & "() : " & exc.ToString)
        End Try
    End Sub

    Private Sub BotonCerrar()
        Try
            Me.Close()
        Catch exc As Exception
        End Try
    End Sub

    Private Sub frmAgregarLocalidad_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Releases any record lock held through desbloquearRegistro before the result is set.
            desbloquearRegistro("")

            Select Case mstrOrigen
                Case "DELETEDATAROW"

                    Me.DialogResult = System.Windows.Forms.DialogResult.Yes

                Case "SAVE"

                    Me.DialogResult = System.Windows.Forms.DialogResult.OK

                Case "NOKCLOSEFORM"

                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

            End Select


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Loads the chosen locality into the text box and blocks editing when another user holds its
    ''' record lock.
    ''' </summary>
    Private Sub ltbLocalidades_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbLocalidades.SelectedIndexChanged
        Dim strBloq As String = ""
        Try
            If ltbLocalidades.SelectedItems.Count = 1 Then

                Dim filaLocalidad As DataRowView = CType(ltbLocalidades.SelectedItem, DataRowView)
                If Not filaLocalidad Is Nothing Then
                    ' Setting _lastText to the loaded name sends the next Enter down
                    ' GuardarRecord's update path.
                    Me.txtLocalidad.Text = CType(filaLocalidad.Item(1), String).Trim
                    _lastText = CType(filaLocalidad.Item(1), String).Trim
                    gg_locSelecc = ltbLocalidades.SelectedIndex
                    Me.txtLocalidad.Enabled = True
                    Me.lblUsuarioBloqueo.Text = iVacio
                    ' A non-blank result from registroBloqueado names the user holding the lock on
                    ' this id.
                    strBloq = registroBloqueado(filaLocalidad.Item(0), _kgLiteralesGlobales.iTableLocalidadesSafeName)
                    If strBloq.Trim.Length > 0 Then
                        ' Disabling the box keeps a locked locality from being edited here; the
                        ' label shows who holds it in upper case.
                        Me.txtLocalidad.Enabled = False
                        Me.lblUsuarioBloqueo.Text = iUsuarioBloqueo & strBloq.ToUpper
                    End If
                End If
            End If
        Catch exc As Exception
            escribirFicheroLog("Localidades.vb - " & exc.TargetSite.Name & "() : " & exc.ToString)
        End Try
    End Sub

    Private Sub txtLocalidad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLocalidad.TextChanged
        Try
            ' Blanking the box resets _lastText to kgLiteralNada, the value GuardarRecord tests
            ' against iLiteralVacio.
            If txtLocalidad.Text.Trim.Length = 0 Then _lastText = kgLiteralNada
        Catch exc As Exception
        End Try
    End Sub

    Private Sub frmAgregarLocalidad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown, txtLocalidad.KeyDown, ltbLocalidades.KeyDown
        Try
            ' Handles Escape from the form, text box and list with the same result rules as
            ' ProcessCmdKey.
            If e.KeyCode = Keys.Escape Then
                If _hasDeletions = True Then
                    mstrOrigen = "DELETEDATAROW"
                Else
                    mstrOrigen = "NOKCLOSEFORM"
                End If
                Me.Close()
            End If
        Catch exc As Exception
        End Try
    End Sub

    Private Sub ltbLocalidades_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbLocalidades.DoubleClick
        Dim filaProvincia As DataRowView = Nothing
        Dim filaLocalidad As DataRowView = Nothing
        Try
            ' Set first so any exit below that closes the form reports Cancel.
            mstrOrigen = "NOKCLOSEFORM"
            If IsNothing(cmbPro.SelectedItem) Then
                Close()
            End If

            If ltbLocalidades.SelectedItems.Count <> 1 Then

                Close()
            End If

            filaProvincia = CType(cmbPro.SelectedItem, DataRowView)
            If IsNothing(filaProvincia) Then
                Close()
                Return
            End If

            ' Province id and index are stored for the caller before the locality is read.
            g_id_provincia = CInt(filaProvincia(0))
            g_indice_provincia = cmbPro.SelectedIndex

            filaLocalidad = CType(ltbLocalidades.SelectedItem, DataRowView)
            If IsNothing(filaLocalidad) Then
                Close()
            Else
                ' The caller reads g_id_localidad and g_indice_localidad after the form closes to
                ' learn the chosen locality.
                g_id_localidad = CInt(filaLocalidad(0))
                gg_locSelecc = ltbLocalidades.SelectedIndex


                g_indice_localidad = ltbLocalidades.SelectedIndex
                mstrOrigen = "CLOSEFORM"

                Close()
            End If

        Catch exc As Exception
        End Try
    End Sub
End Class
End Namespace
