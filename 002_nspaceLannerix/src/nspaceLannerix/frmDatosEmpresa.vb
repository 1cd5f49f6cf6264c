' Edits and saves the single company record held in the Empresa table, including its province,
' locality and logo. Load fills the province list, then cargar_registro copies the stored row into
' the controls, and the province combo's SelectedIndexChanged handler rebuilds the locality list
' for whichever province is current. That handler is detached and reattached around every
' programmatic change that must not reload localities, so the order of those calls matters.
' grabar_registro writes the controls back with an INSERT or UPDATE, and it runs on Enter, after a
' new logo is picked, or on close when mf_cambios shows unsaved text edits. The shared connection
' gg_cnLanneRix and adapter gg_ad are reused by every query here.
Imports DataLayer

Namespace nspaceLannerix
    Public Class frmDatosEmpresa

        ''' <summary>
        ''' cargar_registro overwrites this with the Id column of the loaded row, or 0 when that
        ''' column is null, before registroBloqueado is asked about it.
        ''' </summary>
        Dim g_Id As Integer = 1     'Identificador de la empresa utilizado en los registros bloqueados.
        Dim g_bloquearRegistro As Boolean = True
        ''' <summary>
        ''' Cache of the Empresa rows: cargar_registro fills it, and grabar_registro clears and
        ''' refills it after each successful save.
        ''' </summary>
        Dim g_tablaEmpresa As Data.DataSet
        ''' <summary>
        ''' Read-only switch set only by the second constructor; when True, Load disables
        ''' ControlPanel and skips the lock check entirely.
        ''' </summary>
        Dim mo_bloqueo_controles As Boolean = False
        ''' <summary>
        ''' Dirty flag for the nine text boxes: Campo_TextChanged sets it, and Load and a successful
        ''' grabar_registro clear it. FormClosed saves only when it is still True; combo and logo
        ''' changes do not set it.
        ''' </summary>
        Dim mf_cambios As Boolean = False

        '******************************************************************************************************
        '   Función Sub New.
        '******************************************************************************************************
        Public Sub New()
            'Llamada necesaria para el Diseñador Windows Forms.
            InitializeComponent()
        End Sub

        '******************************************************************************************************
        '   Función Sub New.
        '******************************************************************************************************
        Public Sub New(ByVal p_bloqueo_controles As Boolean)
            'Llamada necesaria para el Diseñador Windows Forms.
            InitializeComponent()
            ' The plain constructor leaves this False, so the form opens editable unless another
            ' user holds the record.
            mo_bloqueo_controles = p_bloqueo_controles
        End Sub

        '******************************************************************************************************
        '   Gestiona las teclas Escape e Intro del formulario.
        '******************************************************************************************************
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
            ' The method always returns False, so every key still goes on to normal processing
            ' after the actions below. F5 and Delete match a case that does nothing.
            Select Case keyData
                Case Keys.Escape
                    Close()
                Case Keys.F5, Keys.Delete
                Case Keys.Enter
                    ' When either add button has focus, Enter is left to press that button instead
                    ' of saving the record.
                    If AddProvinceButton.Focused = False And AddLocalityButton.Focused = False Then
                        ' Passing True makes grabar_registro show the confirmation message; the
                        ' silent saves from the logo picker and from FormClosed pass False.
                        grabar_registro(True)
                    End If
            End Select
            Return False
        End Function

        '******************************************************************************************************
        '   Carga del formulario.
        '******************************************************************************************************
        Private Sub frmDatosEmpresa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' The value is replaced by the result of registroBloqueado before it is read, unless
            ' mo_bloqueo_controles skips that call.
            Dim g_Usuario As String = "a"
            Try
                DL_General.traducir(Me)
                ToolTips.SetToolTip(RemoveImageBox, DL_General.traducir("Eliminar imagen de la empresa"))
                ToolTips.SetToolTip(CompanyPictureBox, DL_General.traducir("Cargar imagen de la empresa"))
                ToolTips.SetToolTip(AddProvinceButton, DL_General.traducir("Clic para añadir una provincia"))
                ToolTips.SetToolTip(AddLocalityButton, DL_General.traducir("Clic para añadir una localidad"))

                ' A form shown with an owner is centred on that owner, and one without an owner is
                ' centred on the screen.
                If Not MyBase.Owner Is Nothing Then
                    StartPosition = FormStartPosition.CenterParent
                Else
                    StartPosition = FormStartPosition.CenterScreen
                End If

                ' The province list must exist before cargar_registro runs, because
                ' cargar_registro selects the stored province by value from this list.
                consultar_provincia()
                cargar_registro()
                ' Filling the text boxes raised TextChanged, so the flag is cleared here to leave
                ' only the user's own edits pending.
                mf_cambios = False

                gg_locSelecc = 0
                gg_provSelecc = 0

                If mo_bloqueo_controles Then
                    ControlPanel.Enabled = False
                Else
                    ' A non-blank result is taken as the name of the user holding the record. The
                    ' panel is then disabled and the label names that user, while an empty or
                    ' blank result keeps the form editable.
                    g_Usuario = DL_General.registroBloqueado(g_Id, "Empresa")

                    If g_Usuario.Trim.Length > 0 Then
                        ControlPanel.Enabled = False
                        LockUserLabel.Text = "El registro está siendo utilizado por el usuario : " & g_Usuario.ToUpper
                    End If
                End If

            Catch ex As Exception
                DL_General.escribirFicheroLog("frmDatosEmpresa.Load: " & ex.TargetSite.Name & " -> " & ex.ToString)
            End Try
        End Sub

        '******************************************************************************************************
        '   Carga la lista de provincias.
        '******************************************************************************************************
        Private Sub consultar_provincia()
            Dim g_tabla As New DataSet
            Dim g_fila As DataRow
            Try
                ' The handler is detached while the list is rebuilt, so binding the DataSource
                ' does not trigger locality reloads part-way through.
                RemoveHandler ProvinceComboBox.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged

                Dim g_dtProvincia As New DataTable("Prov")

                g_dtProvincia.Columns.Add(New DataColumn("Id"))
                g_dtProvincia.Columns.Add(New DataColumn("Descripcion"))

                g_tabla.Tables.Add(g_dtProvincia)

                ' A placeholder row with Id "-1" is added first, so it stays at index 0 ahead of
                ' the provinces that Fill appends in Descripcion order.
                g_fila = g_tabla.Tables("Prov").NewRow
                g_fila("Id") = "-1"
                g_fila("Descripcion") = "<" + DL_General.traducir("Provincia") + ">"
                g_tabla.Tables("Prov").Rows.Add(g_fila)

                gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM Provincias ORDER BY Descripcion asc", gg_cnLanneRix)
                ' Fill adds the query's rows to the existing "Prov" table, matching the Id and
                ' Descripcion columns by name.
                gg_ad.Fill(g_tabla, "Prov")

                If g_tabla.Tables("Prov").Rows.Count > 0 Then
                    ProvinceComboBox.DataSource = g_tabla.Tables("Prov").DefaultView
                    ProvinceComboBox.ValueMember = g_tabla.Tables("Prov").Columns.Item(0).ToString
                    ProvinceComboBox.DisplayMember = g_tabla.Tables("Prov").Columns.Item(1).ToString
                    ProvinceComboBox.Text = g_tabla.Tables("Prov").Rows(0).Item(1)
                End If

                ' The handler is called once by hand so the locality list matches the placeholder
                ' selection before the handler is reattached.
                cmbPro_SelectedIndexChanged(ProvinceComboBox, New System.EventArgs)

                AddHandler ProvinceComboBox.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged
            Catch ex As Exception
                DL_General.escribirFicheroLog("frmDatosEmpresa.consultar_provincia: " & ex.TargetSite.Name & " -> " & ex.ToString)
            End Try
        End Sub

        '******************************************************************************************************
        '   Cargar todos los datos
        '******************************************************************************************************
        Private Sub cargar_registro()
            Dim g_valor As String = "Lannerix"
            Dim g_logo As Bitmap
            Dim g_ms As IO.MemoryStream
            Dim g_imagenArray As Byte()
            Dim g_fila As DataRow
            Dim l_posProvincia As Int32 = 0
            Dim l_posLocalidad As Int32 = 0
            Try
                g_tablaEmpresa = New DataSet
                gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM Empresa", gg_cnLanneRix)
                gg_ad.Fill(g_tablaEmpresa, "Empresa")

                ' Each row of Empresa is copied into the same controls, so when several rows exist
                ' the last one read is what the form shows.
                For Each g_fila In g_tablaEmpresa.Tables("Empresa").Rows
                    ' IIf evaluates both branches, so g_fila("Id") is read even when it is null;
                    ' only the result is chosen by the test.
                    g_Id = IIf(g_fila("Id") Is DBNull.Value, 0, g_fila("Id"))

                    ' Assigning these boxes raises TextChanged; Load clears mf_cambios after
                    ' this, so only the user's own edits are saved by FormClosed.
                    NameTextBox.Text = IIf(g_fila("Nombre") Is DBNull.Value, "Sin datos", g_fila("Nombre"))
                    TaxIdTextBox.Text = IIf(g_fila("CIF") Is DBNull.Value, "Sin datos", g_fila("CIF"))
                    AddressTextBox.Text = IIf(g_fila("Localidad") Is DBNull.Value, "Sin datos", g_fila("Localidad"))
                    PhoneTextBox.Text = IIf(g_fila("TelefonoEmpresa") Is DBNull.Value, "Sin Datos", g_fila("TelefonoEmpresa"))
                    OrderPhoneTextBox.Text = IIf(g_fila("TelefonoPedidos") Is DBNull.Value, "pedidos@empresa.example", g_fila("TelefonoPedidos"))
                    FaxTextBox.Text = IIf(g_fila("EmailEmpresa") Is DBNull.Value, "Sin datos", g_fila("EmailEmpresa"))
                    EmailTextBox.Text = IIf(g_fila("EmailPedidos") Is DBNull.Value, "pedidos@empresa.example", g_fila("EmailPedidos"))
                    WebTextBox.Text = IIf(g_fila("Web") Is DBNull.Value, "Sin datos", g_fila("Web"))
                    PostalCodeTextBox.Text = IIf(g_fila("Cp") Is DBNull.Value, "Sin datos", g_fila("Cp"))

                    ' Index 0, the placeholder, is set silently so the comparison below starts
                    ' from a known value.
                    RemoveHandler ProvinceComboBox.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged
                    ProvinceComboBox.SelectedIndex = 0
                    AddHandler ProvinceComboBox.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged

                    ' Setting SelectedValue to the value already selected raises no
                    ' SelectedIndexChanged, so in that case the handler is called by hand to load
                    ' the localities. For example, with stored Provincia 28 the current value is
                    ' "-1", which differs, so the assignment below changes the index and the
                    ' attached handler loads province 28's localities.
                    If ProvinceComboBox.SelectedValue = g_fila("Provincia").ToString Then
                        Call cmbPro_SelectedIndexChanged(ProvinceComboBox, New System.EventArgs)
                    End If

                    ProvinceComboBox.SelectedValue = g_fila("Provincia").ToString
                    ' This works only because the province assignment above has already refilled
                    ' LocalityComboBox with that province's localities.
                    LocalityComboBox.SelectedValue = g_fila("Poblacion").ToString

                    ' The logo bytes are decoded through a MemoryStream into a Bitmap.
                    ' RemoveImageBox's visibility then marks whether a logo exists, which
                    ' grabar_registro and the delete handler rely on.
                    If g_fila("Logo") IsNot DBNull.Value Then
                        g_imagenArray = g_fila("Logo")
                        g_ms = New IO.MemoryStream(g_imagenArray)
                        g_logo = New Bitmap(g_ms)
                        CompanyPictureBox.Image = g_logo
                        RemoveImageBox.Visible = True
                    Else
                        RemoveImageBox.Visible = False
                    End If

                Next
            Catch ex As Exception
                DL_General.escribirFicheroLog("frmDatosEmpresa.cargar_registro: " & ex.TargetSite.Name & " -> " & ex.ToString)
            End Try
        End Sub

        '******************************************************************************************************
        '   Asigna una imagen a la empresa.
        '******************************************************************************************************
        Private Sub picEmpresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyPictureBox.Click
            Dim ls_path As String = ""
            Dim limagen As Image
            Dim g_OpenFile As DialogResult
            Try
                ' The filter offers BMP and JPEG files, and the chosen image is shown at once.
                PictureDialog.Filter = "Mapa de bits(*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg"
                g_OpenFile = PictureDialog.ShowDialog()
                If g_OpenFile = DialogResult.OK Then
                    ls_path = PictureDialog.FileName
                    limagen = Image.FromFile(ls_path)
                    CompanyPictureBox.Image = limagen
                    RemoveImageBox.Visible = True
                    ' The new logo is saved to the database immediately and without a message,
                    ' instead of waiting for Enter or close.
                    grabar_registro(False)
                End If
            Catch ex As Exception
                DL_General.escribirFicheroLog("frmDatosEmpresa.imgQuitarImagen_Click: " & ex.TargetSite.Name & " -> " & ex.ToString)
            End Try
        End Sub

        '******************************************************************************************************
        '   Grabar el registro en el maestro.
        '******************************************************************************************************
        Private Sub grabar_registro(Optional ByRef p_mostrar_mensaje As Boolean = False)
            Dim l_cmd As OleDb.OleDbCommand
            Dim l_tablaVacia As Boolean
            Dim larrImagen As Byte()
            Dim l_Sql As String
            Dim l_ms As New IO.MemoryStream()
            Try
                l_cmd = New OleDb.OleDbCommand
                l_cmd.Connection = gg_cnLanneRix
                ' Every field is sent as a parameter and never concatenated into the SQL text, so
                ' quotes typed into the boxes need no escaping.
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("Nombre", OleDb.OleDbType.LongVarChar)).Value = NameTextBox.Text
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("CIF", OleDb.OleDbType.LongVarChar)).Value = TaxIdTextBox.Text
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("Localidad", OleDb.OleDbType.LongVarChar)).Value = AddressTextBox.Text
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("Cp", OleDb.OleDbType.LongVarChar)).Value = PostalCodeTextBox.Text
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("TelefonoEmpresa", OleDb.OleDbType.LongVarChar)).Value = PhoneTextBox.Text
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("TelefonoPedidos", OleDb.OleDbType.LongVarChar)).Value = OrderPhoneTextBox.Text
                ' Jet binds by position: these two follow the statements' column order.
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("Provincia", OleDb.OleDbType.Integer)).Value = ProvinceComboBox.SelectedValue
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("Poblacion", OleDb.OleDbType.Integer)).Value = LocalityComboBox.SelectedValue
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("EmailEmpresa", OleDb.OleDbType.LongVarChar)).Value = FaxTextBox.Text
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("EmailPedidos", OleDb.OleDbType.LongVarChar)).Value = EmailTextBox.Text
                l_cmd.Parameters.Add(New OleDb.OleDbParameter("Web", OleDb.OleDbType.LongVarChar)).Value = WebTextBox.Text

                ' RemoveImageBox's visibility decides whether a logo is stored. The picture is
                ' re-encoded as BMP here whatever format it was loaded from, so a chosen JPEG is
                ' saved as BMP bytes.
                If RemoveImageBox.Visible Then
                    CompanyPictureBox.Image.Save(l_ms, System.Drawing.Imaging.ImageFormat.Bmp)
                    larrImagen = l_ms.ToArray
                    If IsNothing(larrImagen) Then
                        l_cmd.Parameters.Add(New OleDb.OleDbParameter("Logo", OleDb.OleDbType.LongVarBinary, larrImagen.Length)).Value = DBNull.Value
                    Else
                        l_cmd.Parameters.Add(New OleDb.OleDbParameter("Logo", OleDb.OleDbType.LongVarBinary, larrImagen.Length)).Value = larrImagen
                    End If
                Else
                    ' Without a visible remove button the Logo column is written as null, which
                    ' clears any stored logo on UPDATE.
                    l_cmd.Parameters.Add(New OleDb.OleDbParameter("Logo", OleDb.OleDbType.LongVarBinary)).Value = DBNull.Value
                End If

                ' The shared connection is opened only if it is closed, and it is left open
                ' afterwards for later commands.
                If (gg_cnLanneRix.State = ConnectionState.Closed) Then gg_cnLanneRix.Open()
                CurrentCommand = gg_cnLanneRix.CreateCommand
                CurrentCommand.CommandText = "SELECT Count(*) FROM Empresa"
                ' l_tablaVacia is True when the count is 0, which is the case that takes the
                ' INSERT.
                If CurrentCommand.ExecuteScalar = 0 Then
                    l_tablaVacia = True
                Else
                    l_tablaVacia = False
                End If
                ' The UPDATE has no WHERE clause, so it rewrites every row of Empresa. The INSERT
                ' supplies no Id, so that column is left to the database.
                If l_tablaVacia Then l_Sql = "INSERT INTO Empresa (Nombre, CIF, Localidad, Cp, TelefonoEmpresa, TelefonoPedidos, Provincia, Poblacion, EmailEmpresa, EmailPedidos, Web, Logo) VALUES (@Nombre, @CIF, @Localidad, @Cp, @TelefonoEmpresa, @TelefonoPedidos, @Provincia, @Poblacion, @EmailEmpresa, @EmailPedidos, @Web, @Logo)" Else l_Sql = "UPDATE Empresa SET Nombre=@Nombre, cif=@CIF, Localidad=@Localidad, Cp=@Cp, TelefonoEmpresa=@TelefonoEmpresa, TelefonoPedidos=@TelefonoPedidos, Provincia=@Provincia, Poblacion=@Poblacion, EmailEmpresa=@EmailEmpresa, EmailPedidos=@EmailPedidos, Web=@Web, Logo=@Logo"
                l_cmd.CommandText = l_Sql

                If (gg_cnLanneRix.State = ConnectionState.Closed) Then gg_cnLanneRix.Open()
                l_cmd.ExecuteNonQuery()

                ' When Usuarios has any rows, the Id returned for an Admin = TRUE row is written
                ' into the Empresa column of every user. ExecuteScalar returns the first matching
                ' row's value.
                CurrentCommand.CommandText = "SELECT Count(*) FROM Usuarios"
                Dim registros As Integer = CurrentCommand.ExecuteScalar
                If registros > 0 Then
                    CurrentCommand.CommandText = "SELECT  Id From Usuarios WHERE Admin = TRUE"
                    Dim IdEmpresa As Int32 = CurrentCommand.ExecuteScalar
                    CurrentCommand.CommandText = "UPDATE Usuarios SET Empresa = " & IdEmpresa
                    CurrentCommand.ExecuteNonQuery()
                End If

                ' The owner must be the main Lannerix.Lannerix window. Any other owner makes the
                ' cast throw after the record has already been written.
                If Me.Owner IsNot Nothing Then
                    ' The banner mirrors the logo state: with a logo it shows the picture and
                    ' hides CountLabel, and without one it shows the default image and shows
                    ' CountLabel again.
                    If RemoveImageBox.Visible Then
                        CType(Me.Owner, Lannerix.Lannerix).BannerImage.Image = CompanyPictureBox.Image
                        CType(Me.Owner, Lannerix.Lannerix).CountLabel.Visible = False
                    Else
                        CType(Me.Owner, Lannerix.Lannerix).BannerImage.Image = My.Resources.imgSinImagen
                        CType(Me.Owner, Lannerix.Lannerix).CountLabel.Visible = True
                    End If
                End If

                ' Refreshes the cached Empresa rows in g_tablaEmpresa, the set cargar_registro
                ' fills.
                g_tablaEmpresa.Tables.Clear()
                ' A new adapter is assigned to the shared gg_adapter each time; the refill reads
                ' the row just written.
                gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM Empresa", gg_cnLanneRix)
                gg_ad.Fill(g_tablaEmpresa, "Empresa")

                If p_mostrar_mensaje Then
                    DL_General.Msg(("Los datos se han guardado correctamente"), "Guardar", DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, "cerrar", 0, True)
                End If
                ' The flag is cleared only after the whole save succeeds. When any step throws,
                ' the catch skips this line, so mf_cambios stays True and FormClosed tries the
                ' save again.
                mf_cambios = False
            Catch ex As Exception
                DL_General.escribirFicheroLog("frmDatosEmpresa.Load: " & ex.TargetSite.Name & " -> " & ex.ToString)
            End Try
        End Sub

        '******************************************************************************************************
        '   Gestiona la creación de una nueva provincia.
        '******************************************************************************************************
        Private Sub btnAnadirProvincia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddProvinceButton.Click
            Dim ls_idButton As String
            Dim li_retorno As DialogResult
            Try
                ' The sender's Name, and not the handler, decides the post-dialog selection below,
                ' so this code depends on the button's designer name.
                ls_idButton = CType(sender, Button).Name
                ' This local holds the province Id selected before the dialog, as a string, so the
                ' selection can be restored after the list is rebuilt. Inside this method it hides
                ' the form-level g_Id.
                Dim g_Id As String = ProvinceComboBox.SelectedValue
                Dim frmAgregarProvincia As New frmAgregarProvincia
                ' The list is rebuilt after the dialog whatever it returned, Cancel included, so
                ' the rebuilt list also covers provinces added before a cancel.
                li_retorno = frmAgregarProvincia.ShowDialog()

                RemoveHandler ProvinceComboBox.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged
                Dim g_tablaProvincia As New DataSet
                Dim g_dtProvincia As New DataTable("Prov")
                g_dtProvincia.Columns.Add(New DataColumn("Id"))
                g_dtProvincia.Columns.Add(New DataColumn("Descripcion"))
                g_tablaProvincia.Tables.Add(g_dtProvincia)

                Dim g_fila As DataRow = g_tablaProvincia.Tables("Prov").NewRow
                g_fila("Id") = "-1"
                g_fila("Descripcion") = "<" + DL_General.traducir("Provincia") + ">"
                g_tablaProvincia.Tables("Prov").Rows.Add(g_fila)
                ' The same placeholder-plus-provinces shape as consultar_provincia is built, so
                ' index 0 stays the placeholder.
                gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM Provincias ORDER BY Descripcion asc", gg_cnLanneRix)
                gg_ad.Fill(g_tablaProvincia, "Prov")
                If g_tablaProvincia.Tables("Prov").Rows.Count > 0 Then
                    ProvinceComboBox.DataSource = g_tablaProvincia.Tables("Prov").DefaultView
                    ProvinceComboBox.ValueMember = g_tablaProvincia.Tables("Prov").Columns.Item(0).ToString
                    ProvinceComboBox.DisplayMember = g_tablaProvincia.Tables("Prov").Columns.Item(1).ToString
                    ProvinceComboBox.Text = g_tablaProvincia.Tables("Prov").Rows(0).Item(1)
                End If

                ' When the earlier province no longer appears in the new list, SelectedValue stays
                ' Nothing and the placeholder at index 0 is selected instead. The handler is still
                ' detached here, so restoring the same province keeps the current localities.
                ProvinceComboBox.SelectedValue = g_Id
                If ProvinceComboBox.SelectedValue Is Nothing Then
                    ProvinceComboBox.SelectedIndex = 0
                End If

                AddHandler ProvinceComboBox.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged

                ' On Cancel the method stops here, after the refresh and before any new selection.
                If li_retorno = DialogResult.Cancel Then Exit Sub

                Select Case ls_idButton
                    Case "btnAnadirProvincia"
                        ' gg_provSelecc is a shared global that Load resets to 0. The +1 skips the
                        ' placeholder row: for example, with gg_provSelecc = 2 and 10 items, index
                        ' 3 is selected. The handler is attached again at this point, so that
                        ' selection reloads the localities.
                        If ProvinceComboBox.Items.Count > gg_provSelecc Then
                            If ProvinceComboBox.Items.Count = 1 Then
                                ProvinceComboBox.SelectedIndex = 0
                            Else
                                ProvinceComboBox.SelectedIndex = gg_provSelecc + 1
                            End If
                        End If

                End Select

            Catch ex As Exception
                DL_General.escribirFicheroLog("frmDatosEmpresa.Load: " & ex.TargetSite.Name & " -> " & ex.ToString)
            End Try
        End Sub

        '******************************************************************************************************
        '   Gestiona la creación de una nueva localidad.
        '******************************************************************************************************
        Private Sub btnAnadirLocalidad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddLocalityButton.Click
            Dim ls_idButton As String
            Dim ls_id_localidad As String
            Dim li_retorno As DialogResult
            Try
                ls_idButton = CType(sender, Button).Name
                ' This value is read here but is not used later in this method.
                ls_id_localidad = LocalityComboBox.SelectedValue
                Dim frmAgregarLocalidad As New frmAgregarLocalidad
                ' The dialog receives the current province position and may change it. Its
                ' g_indice_provincia, g_id_provincia and g_indice_localidad are read back after it
                ' closes.
                frmAgregarLocalidad.g_indice_provincia = ProvinceComboBox.SelectedIndex
                li_retorno = frmAgregarLocalidad.ShowDialog()
                ' Only OK changes anything. On any other result both combos keep their current
                ' lists and selections.
                If li_retorno = DialogResult.OK Then
                    RemoveHandler ProvinceComboBox.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged
                    ' The province is moved silently to the one the dialog used, because the
                    ' locality list is rebuilt directly below from g_id_provincia.
                    ProvinceComboBox.SelectedIndex = frmAgregarLocalidad.g_indice_provincia
                    AddHandler ProvinceComboBox.SelectedIndexChanged, AddressOf cmbPro_SelectedIndexChanged

                    Dim g_tablaLocalidad As New DataSet
                    Dim g_dtLocalidad As New DataTable("Pobl")
                    g_dtLocalidad.Columns.Add(New DataColumn("Id"))
                    g_dtLocalidad.Columns.Add(New DataColumn("Descripcion"))
                    g_tablaLocalidad.Tables.Add(g_dtLocalidad)

                    Dim g_fila As DataRow = g_tablaLocalidad.Tables("Pobl").NewRow
                    g_fila("Id") = "-1"
                    g_fila("Descripcion") = "<" + DL_General.traducir("Localidad") + ">"
                    g_tablaLocalidad.Tables("Pobl").Rows.Add(g_fila)
                    ' The ? placeholder is bound by position to the single parameter added on the
                    ' next line.
                    gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM Poblaciones WHERE Provincia = ? ORDER BY Descripcion asc", gg_cnLanneRix)
                    gg_ad.SelectCommand.Parameters.Add("Provincia", OleDb.OleDbType.Integer).Value = frmAgregarLocalidad.g_id_provincia
                    gg_ad.Fill(g_tablaLocalidad, "Pobl")
                    If g_tablaLocalidad.Tables("Pobl").Rows.Count > 0 Then
                        LocalityComboBox.DataSource = g_tablaLocalidad.Tables("Pobl").DefaultView
                        LocalityComboBox.ValueMember = g_tablaLocalidad.Tables("Pobl").Columns.Item(0).ToString
                        LocalityComboBox.DisplayMember = g_tablaLocalidad.Tables("Pobl").Columns.Item(1).ToString
                        LocalityComboBox.Text = g_tablaLocalidad.Tables("Pobl").Rows(0).Item(1)
                    End If
                    ' The +1 offsets past the placeholder row at index 0, so a dialog index of 0
                    ' selects the first real locality.
                    LocalityComboBox.SelectedIndex = frmAgregarLocalidad.g_indice_localidad + 1
                End If

            Catch ex As Exception
                DL_General.escribirFicheroLog("frmDatosEmpresa.btnAnadirLocalidad_Click: " & ex.TargetSite.Name & " -> " & ex.ToString)
            End Try
        End Sub

        '******************************************************************************************************
        '   Carga de las localidades correspondientes a una provincia.
        '******************************************************************************************************
        Private Sub cmbPro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProvinceComboBox.SelectedIndexChanged
            Dim lo_combo As New Windows.Forms.ComboBox
            Dim g_tabla As DataSet
            Dim g_fila As DataRow
            Try
                ' This handler is also called directly from consultar_provincia and
                ' cargar_registro with ProvinceComboBox as sender, so the Name check below applies
                ' to those calls too.
                lo_combo = CType(sender, Windows.Forms.ComboBox)
                Dim nombre As String = String.Empty

                Select Case lo_combo.Name
                    Case "cmbPro"
                        ' The old locality list is dropped first, so a failed query below leaves
                        ' the combo empty rather than showing another province's localities.
                        LocalityComboBox.DataSource = Nothing

                        Dim g_dtPoblacion As New DataTable("Pobl")
                        g_dtPoblacion.Columns.Add(New DataColumn("Id"))
                        g_dtPoblacion.Columns.Add(New DataColumn("Descripcion"))
                        g_tabla = New DataSet
                        g_tabla.Tables.Add(g_dtPoblacion)

                        g_fila = g_tabla.Tables("Pobl").NewRow
                        g_fila("Id") = "-1"
                        g_fila("Descripcion") = "<" + DL_General.traducir("Localidad") + ">"
                        g_tabla.Tables("Pobl").Rows.Add(g_fila)
                        gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM Poblaciones WHERE Provincia = ? ORDER BY Descripcion asc", gg_cnLanneRix)
                        ' When the placeholder is selected its Id is "-1", so the query returns
                        ' only localities whose Provincia is -1 along with the placeholder row.
                        gg_ad.SelectCommand.Parameters.Add("Provincia", OleDb.OleDbType.Integer).Value = ProvinceComboBox.SelectedValue
                        gg_ad.Fill(g_tabla, "Pobl")

                        If g_tabla.Tables("Pobl").Rows.Count > 0 Then
                            LocalityComboBox.DataSource = g_tabla.Tables("Pobl").DefaultView
                            LocalityComboBox.ValueMember = g_tabla.Tables("Pobl").Columns.Item(0).ToString
                            LocalityComboBox.DisplayMember = g_tabla.Tables("Pobl").Columns.Item(1).ToString
                            ' Setting Text to row 0 shows the placeholder, so no locality is
                            ' selected until one is chosen or set by value.
                            LocalityComboBox.Text = g_tabla.Tables("Pobl").Rows(0).Item(1)
                        End If
                End Select

            Catch ex As Exception
                DL_General.escribirFicheroLog("frmDatosEmpresa.cmbPro_SelectedIndexChanged: " & ex.TargetSite.Name & " -> " & ex.ToString)
            End Try
        End Sub

        '******************************************************************************************************
        '   Eliminar imagen de la empresa.
        '******************************************************************************************************
        Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveImageBox.Click
            Try
                ' The database row is changed only after the user answers yes; any other answer
                ' leaves everything as it was.
                If DL_General.Msg(("Seguro que deseas eliminar el logo de la empresa?"), "Salir", DL_General.botones.YesNo, DL_General.iconos.Eliminar, DL_General.tipoMsg.msgGeneral, "cerrar", 0, True) = Mensaje.respuesta.si Then
                    If (gg_cnLanneRix.State = ConnectionState.Closed) Then gg_cnLanneRix.Open()
                    CurrentCommand = gg_cnLanneRix.CreateCommand
                    ' Like the save's UPDATE, this has no WHERE clause, so it clears the logo on
                    ' every row of Empresa.
                    CurrentCommand.CommandText = "UPDATE Empresa SET Logo = NULL"
                    CurrentCommand.ExecuteNonQuery()

                    CompanyPictureBox.Image = My.Resources.ImageEmpresa

                    ' Hiding the remove button also makes later calls to grabar_registro write a
                    ' null logo instead of saving the default picture now shown.
                    RemoveImageBox.Visible = False
                    ' The owner's banner is reset the same way grabar_registro does when no logo
                    ' exists, and with the same cast to Lannerix.Lannerix.
                    If Me.Owner IsNot Nothing Then
                        CType(Me.Owner, Lannerix.Lannerix).BannerImage.Image = My.Resources.imgSinImagen
                        CType(Me.Owner, Lannerix.Lannerix).CountLabel.Visible = True
                    End If
                End If

            Catch ex As Exception
                DL_General.escribirFicheroLog("frmDatosEmpresa.PictureBox2_Click: " & ex.TargetSite.Name & " -> " & ex.ToString)
            End Try
        End Sub

        '******************************************************************************************************
        '   Despues de cerrar.
        '******************************************************************************************************
        Private Sub frmDatosEmpresa_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
            Try
                ' Only text edits that were not saved by Enter are written here, silently and
                ' after the form has already closed.
                If mf_cambios Then
                    grabar_registro(False)
                End If

                ' The Empresa lock is released on every close, whether or not anything was saved.
                DL_General.desbloquearRegistro("Empresa")

            Catch ex As Exception
            End Try
        End Sub

        '******************************************************************************************************
        '   Marcar el registro como modificado.
        '******************************************************************************************************
        Private Sub Campo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PostalCodeTextBox.TextChanged, AddressTextBox.TextChanged, TaxIdTextBox.TextChanged, EmailTextBox.TextChanged, FaxTextBox.TextChanged, PhoneTextBox.TextChanged, NameTextBox.TextChanged, OrderPhoneTextBox.TextChanged, WebTextBox.TextChanged
            ' Every one of the nine text boxes shares this handler, so a change to any of them
            ' marks the record as modified.
            mf_cambios = True
        End Sub
    End Class

End Namespace
