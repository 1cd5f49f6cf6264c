' Maintains the Comerciales table from one form: a list view shows every row, picking a row loads
' it into the text boxes for editing, and the same boxes serve to insert a new row, with a
' generated code filled in. Control flows through two modes kept in
' ActivadoDesdeFormularioAnterior: True while entering a new record and False once a row has been
' picked. Save uses that mode and a lookup by Apellidos to choose between insert, update or
' refusal. The cargándoseRegistros and cambiosRealizados flags keep programmatic text changes from
' counting as edits, so that closing the form asks to save only after real typing. The shared
' connection, adapter, command and current id in SharedState are reused by every database step.
Imports System.Data.OleDb
Imports App.Text

Namespace nspaceLannerix
Public Class frmAgregarComercial
    ''' <summary>
    ''' True in new-record mode (set on load, by Clear and after the list empties) and False after a
    ''' row is picked from the list; Save reads it to tell a duplicate insert from an edit of a
    ''' loaded row.
    ''' </summary>
    Private ActivadoDesdeFormularioAnterior As Boolean = False
    Public g_fenvSelecc As Integer = 0
    Public g_fpagoSelecc As Integer = 0
    ''' <summary>
    ''' Set by any user edit and reset after a save or Clear; FormClosing calls Save(True) only
    ''' while it is True.
    ''' </summary>
    Private cambiosRealizados As Boolean = False
    ''' <summary>
    ''' Raised while a picked row is copied into the text boxes so both TextChanged handlers ignore
    ''' those changes.
    ''' </summary>
    Private cargándoseRegistros As Boolean = False
    ''' <summary>
    ''' The five fields below keep the last non-blank value each text box held when it got focus.
    ''' </summary>
    Dim ApellidosAnterior As String
    Dim TelefonoAnterior As String
    Dim NifAnterior As String
    Dim CodigoAnterior As String
    Dim NombreAnterior As String
    Dim EmailAnterior As String
    ''' <summary>
    ''' Sort direction for the next column sort; the column-click handler flips it after every use.
    ''' </summary>
    Dim ascendente As Boolean = True

    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' The text is assigned after InitializeComponent has wired the Handles clauses, so the change
    ''' reaches TextChanged and marks cambiosRealizados; closing without further edits will then
    ''' still go through Save(True).
    ''' </summary>
    Public Sub New(ByVal txtComercial As String)
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        NameTextBox.Text = txtComercial

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    ''' <summary>
    ''' Every branch still returns False, so the key also reaches the focused control. Escape closes
    ''' the form, F5 resets it for a new entry, Delete removes the selected row only when the list
    ''' has focus, and Return saves only when it does not, leaving Enter on the list to
    ''' ltwComerciales_KeyPress.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Escape
                Nuevo()
            Case Keys.F5
                Clear()
            Case Keys.Delete
                If MerchantsListView.Focused Then
                    Eliminar()
                End If
            Case Keys.Return
                If Not MerchantsListView.Focused Then
                    Save(False)
                End If
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Runs the load steps in order: translate the form, enter new-record mode, reserve the next
    ''' id, then fill the list before proposing a code.
    ''' </summary>
    Private Sub frmAgregarComercial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            DataLayer.DL_General.traducir(Me)
            ActivadoDesdeFormularioAnterior = True
            'Aquí buscaremos el siguiente ID del registro a crear
            SharedState.gg_id_comercial = DataLayer.DL_General.getMaxID("Comerciales", "idComercial", SharedState.gg_cnLanneRix)
            '
            cargarListView(False)
            '
            RemoveHandler CodeTextBox.TextChanged, AddressOf TextChanged
            If CodeTextBox.Text.Trim.Length = 0 Then CodeTextBox.Text = getNextCodigo()
            NameTextBox.Focus()
            AddHandler CodeTextBox.TextChanged, AddressOf TextChanged
            '
        Catch excepc As Exception
            DataLayer.DL_General.escribirFicheroLog("frmAgregarComercial.load " & excepc.TargetSite.Name & ":" & excepc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every Comerciales row into a fresh DataSet and rebuilds the list: the first column
    ''' holds idComercial, then Telefono, Apellidos and Email. Any failure is only logged, which
    ''' leaves the list as it was.
    ''' </summary>
    Private Sub cargarListView(Optional ByVal setFocusOnCodigo As Boolean = False)
        Dim ds As New DataSet
        Dim dr As DataRow
        Dim lvi As ListViewItem

        Try
            SharedState.gg_ad = New OleDbDataAdapter("SELECT * FROM Comerciales ORDER BY Comerciales.Apellidos", SharedState.gg_cnLanneRix)
            SharedState.gg_ad.Fill(ds, "Comerciales")
            MerchantsListView.Items.Clear()

            For Each dr In ds.Tables("Comerciales").Rows
                lvi = New ListViewItem()
                lvi.Text = dr("idComercial")
                lvi.SubItems.Add(dr("Telefono"))
                lvi.SubItems.Add(dr("Apellidos"))
                lvi.SubItems.Add(dr("Email"))
                MerchantsListView.Items.Add(lvi)
            Next

            ' Sorting goes through the column-click handler on column 1. Because that handler
            ' flips ascendente on each call, two reloads in a row show opposite orders.
            ltwComerciales_ColumnClick(MerchantsListView, New ColumnClickEventArgs(1))

        Catch excepc As Exception
            DataLayer.DL_General.escribirFicheroLog("cargarListView " & excepc.TargetSite.Name & ":" & excepc.ToString)
        End Try
    End Sub

    Private Sub Nuevo()
        Close()
    End Sub

    ''' <summary>
    ''' Returns True when the form may close and False to keep it open. FormClosing passes True so
    ''' each outcome is asked as a yes/no question, while the Return key passes False so problems
    ''' are only reported.
    ''' </summary>
    Private Function Save(Optional ByVal EsEstoyCerrandoElformulario As Boolean = False) As Boolean
        Dim dsComer As DataSet = New DataSet
        Dim Errores As Boolean = False

        Try
            ' Both required boxes are checked before returning, so the ErrorProvider marks every
            ' empty one at once rather than only the first.
            If CodeTextBox.Text.Trim.Length = 0 Then
                Me.Validator.SetError(CodeTextBox, DataLayer.DL_General.noApellidos)
                Errores = True
            Else
                Me.Validator.SetError(CodeTextBox, "")
            End If
            'Nif no obligatorio
            If NameTextBox.Text.Trim.Length = 0 Then
                Me.Validator.SetError(NameTextBox, DataLayer.DL_General.noTelefono)
                Errores = True
            Else
                Me.Validator.SetError(NameTextBox, "")
            End If

            ' While closing, Yes returns True and lets the form close without saving; No returns
            ' False and FormClosing cancels the close.
            If Errores = True Then
                If EsEstoyCerrandoElformulario Then
                    Select Case DataLayer.DL_General.Msg(DataLayer.DL_General.informarCamposCliente, DataLayer.DL_General.información, DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                        Case Mensaje.respuesta.si
                            Return True
                        Case Else
                            Return False
                    End Select
                Else
                    DataLayer.DL_General.Msg(DataLayer.DL_General.noDatos, DataLayer.DL_General.atención, DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Alerta, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    Return False
                End If

            End If

            ' The duplicate check matches Apellidos against the text in CodeTextBox, which is the
            ' value this method stores as Apellidos.
            SharedState.gg_ad = New OleDbDataAdapter("SELECT * FROM Comerciales WHERE Apellidos = ?", SharedState.gg_cnLanneRix)
            SharedState.gg_ad.SelectCommand.Parameters.AddWithValue("Apellidos", CodeTextBox.Text)
            SharedState.gg_ad.Fill(dsComer, "Comerciales")
            If dsComer.Tables("Comerciales").Rows.Count > 0 Then 'Registro ya existente
                ' In new-record mode a match is a duplicate. When closing, the user's answer
                ' decides whether the form closes; otherwise the insert is refused and the box is
                ' selected for retyping.
                If ActivadoDesdeFormularioAnterior = True Then
                    If EsEstoyCerrandoElformulario Then
                        Select Case DataLayer.DL_General.Msg("Han habido cambios en el comercial de apellidos: " & CodeTextBox.Text.Trim & ". ¿Desea grabar estos cambios?", "Registro modificado", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                            Case Mensaje.respuesta.si
                                Return True
                            Case Else
                                Return False
                        End Select
                    Else
                        DataLayer.DL_General.Msg("Ya existe un Comercial con apellidos : " & CodeTextBox.Text.Trim & vbCrLf & "Se cancela la inserción.", "Inserción cancelada", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                        CodeTextBox.SelectAll()
                        CodeTextBox.Focus()
                        Return False
                    End If
                Else
                    ' A match while a row is loaded counts as an edit of that row. The UPDATE
                    ' targets SharedState.gg_id_comercial, which the list selection set. If the
                    ' edited Apellidos no longer matches any row, the method goes to the insert
                    ' branch and a new row is created.
                    If DataLayer.DL_General.Msg("¿Desea actualizar el Comercial: " & NameTextBox.Text & "?", DataLayer.DL_General.información, DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.si Then
                        'Grabaremos los datos siguientes
                        Dim Apellidos As String = CodeTextBox.Text
                        Dim Telefono As String = NameTextBox.Text
                        Dim Nif As String = SurnameTextBox.Text
                        Dim Codigo As String = PhoneTextBox.Text
                        Dim Nombre As String = MobilePhoneTextBox.Text
                        Dim Email As String = EmailTextBox.Text

                        If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                        SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
                        'Parámetros
                        SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("Direccion", OleDbType.VarChar)).Value = Apellidos
                        SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("FormaPago", OleDbType.VarChar)).Value = Telefono
                        SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("Telefono1", OleDbType.VarChar)).Value = Nif
                        SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("Telefono2", OleDbType.VarChar)).Value = Codigo
                        SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("Telefono3", OleDbType.VarChar)).Value = Nombre
                        SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("EMail", OleDbType.VarChar)).Value = Email
                        SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("idComercial", OleDbType.Integer)).Value = SharedState.gg_id_comercial

                        SharedState.CurrentCommand.CommandText = "UPDATE Comerciales SET Apellidos = ?, Telefono = ?, Nif = ?, Codigo = ?, Nombre = ?, Email = ? WHERE idComercial = ?"
                        SharedState.CurrentCommand.ExecuteNonQuery()

                        ' The command object is shared through SharedState, so its parameters are
                        ' cleared before another caller reuses it.
                        SharedState.CurrentCommand.Parameters.Clear()
                        cargarListView(True)
                    Else
                        ' Declining the update still returns True, so a close in progress goes
                        ' ahead without saving.
                        Return True
                    End If
                End If
            Else ' Se inserta
                ' The prompt text is built from NameTextBox, with SurnameTextBox appended after "
                ' - " only when it is non-blank.
                Dim msg As String = ""
                msg = NameTextBox.Text.Trim
                If SurnameTextBox.Text.Trim.Length > 0 Then
                    msg = msg & " - " & SurnameTextBox.Text.Trim
                End If
                If DataLayer.DL_General.Msg("¿Desea insertar el Comerial: " & msg & "?", DataLayer.DL_General.información, DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.si Then
                    Dim Apellidos As String = CodeTextBox.Text
                    Dim Telefono As String = NameTextBox.Text
                    Dim Nif As String = SurnameTextBox.Text
                    Dim Codigo As String = PhoneTextBox.Text
                    Dim Nombre As String = MobilePhoneTextBox.Text
                    Dim Email As String = EmailTextBox.Text
                    ' The new id is taken from Comerciales, the same table the row is inserted into.
                    SharedState.gg_id_comercial = DataLayer.DL_General.getMaxID("Comerciales", "idComercial", SharedState.gg_cnLanneRix)
                    '
                    ' Insertamos el elemento
                    '
                    If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                    SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
                    'Parámetros
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("idComercial", OleDbType.Integer)).Value = SharedState.gg_id_comercial
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("Direccion", OleDbType.VarChar)).Value = Apellidos
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("FormaPago", OleDbType.VarChar)).Value = Telefono
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("Telefono1", OleDbType.VarChar)).Value = Nif
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("Telefono2", OleDbType.VarChar)).Value = Codigo
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("Telefono3", OleDbType.VarChar)).Value = Nombre
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("EMail", OleDbType.VarChar)).Value = Email

                    SharedState.CurrentCommand.CommandText = "INSERT INTO Comerciales (idComercial, Apellidos, Telefono, Nif, Codigo, Nombre, Email) VALUES (?, ?, ?, ?, ?, ?, ?)"
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    SharedState.CurrentCommand.Parameters.Clear()
                    cargarListView(True)      'Cargamos el listview de búsqueda

                    ' After a successful insert the form resets for the next entry, which also
                    ' requests a fresh code and clears cambiosRealizados.
                    Clear()
                End If
            End If
            '
            cambiosRealizados = False
            Return True
        Catch excepc As Exception
            ' Any database or conversion error is logged and returns False, which keeps the form
            ' open when closing.
            DataLayer.DL_General.escribirFicheroLog("frmAgregarComercial.Save " & excepc.TargetSite.Name & ":" & excepc.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row selected in the list after a confirmation whose info box lists the Pedidos
    ''' rows linked to that idComercial. Those orders are only shown; the two DELETE statements
    ''' touch ComercialesAltas and Comerciales.
    ''' </summary>
    Private Sub Eliminar()
        Dim dsPedidos As DataSet
        Dim indice As Integer
        If MerchantsListView.SelectedItems.Count = 0 Then Exit Sub
        Dim idComercial As String = MerchantsListView.SelectedItems(0).SubItems(0).Text
        indice = MerchantsListView.SelectedItems(0).Index
        Dim infoBorrado As String
        Dim listaPedidos As String
        Dim trans As OleDbTransaction = Nothing
        Dim dr As DataRow
        dsPedidos = New DataSet
        SharedState.gg_ad = New OleDbDataAdapter("SELECT * FROM Pedidos WHERE idComercial = ?", SharedState.gg_cnLanneRix)
        SharedState.gg_ad.SelectCommand.Parameters.AddWithValue("idComercial", idComercial)
        SharedState.gg_ad.Fill(dsPedidos, "Pedidos")
        infoBorrado = String.Empty
        listaPedidos = String.Empty
        ' Zero, one or several linked orders produce different wording. With several, each
        ' idPedido goes on its own "  - " line.
        If dsPedidos.Tables("Pedidos").Rows.Count = 0 Then
            infoBorrado = "El comercial " & NameTextBox.Text & " no tiene pedidos asociados."
        ElseIf dsPedidos.Tables("Pedidos").Rows.Count = 1 Then
            infoBorrado = "Existe el pedido " & dsPedidos.Tables("Pedidos").Rows(0)("idPedido") & " asociado" & vbCrLf & "al comercial " & NameTextBox.Text & "."
        ElseIf dsPedidos.Tables("Pedidos").Rows.Count > 1 Then
            For Each dr In dsPedidos.Tables("Pedidos").Rows
                listaPedidos = listaPedidos & "  - " & dr("idPedido") & vbCrLf
            Next
            infoBorrado = "Existen los pedidos:" & vbCrLf & listaPedidos & "asociados al comercial " & NameTextBox.Text & "."
        End If
        If DataLayer.DL_General.Msg("¿Desea eliminar el comercial seleccionado?", "Eliminar comercial", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Eliminar, DataLayer.DL_General.tipoMsg.msgConCajaInfo, infoBorrado, 0, True) = Mensaje.respuesta.si Then
            Try
                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                ' Both deletes share one transaction, so a failure in either one rolls back the
                ' other.
                trans = SharedState.gg_cnLanneRix.BeginTransaction()
                SharedState.CurrentCommand = New OleDbCommand("DELETE FROM ComercialesAltas WHERE idComercial = ?", SharedState.gg_cnLanneRix)
                SharedState.CurrentCommand.Parameters.AddWithValue("idComercial", idComercial)
                SharedState.CurrentCommand.Transaction = trans
                SharedState.CurrentCommand.ExecuteNonQuery()
                SharedState.CurrentCommand = New OleDbCommand("DELETE FROM Comerciales WHERE idComercial = ?", SharedState.gg_cnLanneRix)
                SharedState.CurrentCommand.Parameters.AddWithValue("idComercial", idComercial)
                SharedState.CurrentCommand.Transaction = trans
                SharedState.CurrentCommand.ExecuteNonQuery()
                trans.Commit()
                cargarListView(False)
                ' An emptied list leaves nothing to select, so the boxes are blanked and the form
                ' goes back to new-record mode.
                If MerchantsListView.Items.Count = 0 Then
                    CodeTextBox.Text = ""
                    NameTextBox.Text = ""
                    SurnameTextBox.Text = ""
                    PhoneTextBox.Text = ""
                    MobilePhoneTextBox.Text = ""
                    EmailTextBox.Text = ""
                    ActivadoDesdeFormularioAnterior = True
                    Exit Sub
                End If
                ' The selection moves to the row before the deleted one, or stays at index 0. For
                ' example, deleting index 3 selects index 2. Selecting the item raises
                ' SelectedIndexChanged, which loads that row.
                If indice = 0 Then
                    MerchantsListView.Items(indice).Selected = True
                Else
                    MerchantsListView.Items(indice - 1).Selected = True
                End If
            Catch excepc As Exception
                If trans IsNot Nothing Then trans.Rollback()
                DataLayer.DL_General.escribirFicheroLog("frmAgregarComercial.Eliminar " & excepc.TargetSite.Name & ":" & excepc.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Resets the form for a new record. The selection handler is detached while the list selection
    ''' is cleared, so clearing does not try to load a row.
    ''' </summary>
    Private Sub Clear()
        Try
            RemoveHandler MerchantsListView.SelectedIndexChanged, AddressOf ltwComerciales_SelectedIndexChanged
            Validator.SetError(CodeTextBox, "")
            Validator.SetError(NameTextBox, "")
            SharedState.gg_id_comercial = DataLayer.DL_General.getMaxID("Comerciales", "idComercial", SharedState.gg_cnLanneRix)
            CodeTextBox.Text = ""
            NameTextBox.Text = ""
            SurnameTextBox.Text = ""
            PhoneTextBox.Text = ""
            MobilePhoneTextBox.Text = ""
            EmailTextBox.Text = ""
            MerchantsListView.SelectedItems.Clear()
            ActivadoDesdeFormularioAnterior = True
            ' Clears the record lock kept for Comerciales, matching the lock check done when a row
            ' is picked.
            DataLayer.DL_General.desbloquearRegistro("Comerciales")
            AddHandler MerchantsListView.SelectedIndexChanged, AddressOf ltwComerciales_SelectedIndexChanged
            ' Writing the code and blanking the boxes fire the TextChanged handlers, so
            ' cambiosRealizados is cleared only after them.
            CodeTextBox.Text = getNextCodigo()
            cambiosRealizados = False
            NameTextBox.Focus()

        Catch excepc As Exception
            DataLayer.DL_General.escribirFicheroLog("frmAgregarComercial.Clear " & excepc.TargetSite.Name & ":" & excepc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the next code from the highest idComercial in ComercialesAltas by keeping its leading
    ''' text and adding one to its trailing digits at the same width. An empty table, a null value
    ''' or any error yields "C000000".
    ''' </summary>
    Private Function getNextCodigo() As String
        Dim cmdReadCodigo As OleDbCommand
        Dim NextCodigo As String
        Dim ParteAlfa As String = ""
        Dim strDatoNumerico As String = ""
        NextCodigo = "C000000"

        'Leer el último codigo y crear el siguiente
        Dim UltimoCodigo As Object
        Try
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()

            cmdReadCodigo = SharedState.gg_cnLanneRix.CreateCommand
            cmdReadCodigo.CommandText = "SELECT idComercial " &
                                        "FROM ComercialesAltas " &
                                        "ORDER BY idComercial DESC"

            ' ExecuteScalar returns the first column of the first row, which is the largest value
            ' under the descending ORDER BY.
            UltimoCodigo = cmdReadCodigo.ExecuteScalar
            '
            If Not UltimoCodigo Is Nothing AndAlso UltimoCodigo IsNot DBNull.Value AndAlso CStr(UltimoCodigo).Length > 0 Then
                ' The loop scans right to left, collecting digits until the first non-digit. That
                ' character and everything before it become ParteAlfa. For "C000041", ParteAlfa is
                ' "C" and strDatoNumerico is "000041"; for an all-digit "123", ParteAlfa stays
                ' empty.
                For i As Integer = CStr(UltimoCodigo).Length - 1 To 0 Step -1
                    If IsNumeric(UltimoCodigo(i)) Then
                        strDatoNumerico = strDatoNumerico.Insert(0, UltimoCodigo(i))
                    Else
                        ParteAlfa = CStr(UltimoCodigo).Substring(0, i + 1)
                        Exit For
                    End If
                Next

                ' One "0" per collected digit keeps the width: "000041" gives "000000", and 41 + 1
                ' = 42 formats as "000042", giving "C000042". The width only grows on overflow, so
                ' "AB9" becomes "AB10".
                Dim cerosDeFormato As String
                cerosDeFormato = ""
                For i As Integer = 0 To strDatoNumerico.Length - 1
                    cerosDeFormato &= "0"
                Next
                ' With no trailing digits the number falls back to 999, so the new value is 1000.
                ' The format string was built before this line and is empty, so no padding is
                ' applied.
                If strDatoNumerico.Length = 0 Then strDatoNumerico = "999"
                '
                Dim valorNuevo As Object = CInt(strDatoNumerico) + 1
                NextCodigo = ParteAlfa & Format(valorNuevo, cerosDeFormato)
            End If

            Return NextCodigo
        Catch excepc As Exception
            DataLayer.DL_General.escribirFicheroLog("getNextCodigo " & excepc.TargetSite.Name & ":" & excepc.ToString)
            Return "C000000"
        End Try
    End Function

    ''' <summary>
    ''' The While loop with an immediate Exit While acts as an If, so a blank box keeps the previous
    ''' stored value; the five handlers below follow the same pattern.
    ''' </summary>
    Private Sub txtApellidos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodeTextBox.GotFocus
        While CodeTextBox.Text.Trim.Length > 0
            ApellidosAnterior = CodeTextBox.Text
            Exit While
        End While
    End Sub
    Private Sub txtTelefono_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameTextBox.GotFocus
        While NameTextBox.Text.Trim.Length > 0
            TelefonoAnterior = NameTextBox.Text
            Exit While
        End While
    End Sub
    Private Sub txtTelefonoMovil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SurnameTextBox.GotFocus
        While SurnameTextBox.Text.Trim.Length > 0
            NifAnterior = SurnameTextBox.Text
            Exit While
        End While
    End Sub
    Private Sub txtNombre_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MobilePhoneTextBox.GotFocus
        While MobilePhoneTextBox.Text.Trim.Length > 0
            NombreAnterior = MobilePhoneTextBox.Text
            Exit While
        End While
    End Sub

    Private Sub txtCodigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PhoneTextBox.GotFocus
        While PhoneTextBox.Text.Trim.Length > 0
            CodigoAnterior = PhoneTextBox.Text
            Exit While
        End While
    End Sub
    Private Sub txtEMail_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmailTextBox.GotFocus
        While EmailTextBox.Text.Trim.Length > 0
            EmailAnterior = EmailTextBox.Text
            Exit While
        End While
    End Sub


    ''' <summary>
    ''' Wired to CodeTextBox and NameTextBox, the two required boxes. Each real edit marks the form
    ''' changed and, once the box is non-blank, clears the error Save put on it.
    ''' </summary>
    Private Sub TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodeTextBox.TextChanged, NameTextBox.TextChanged
        'Validar si se cambia quqier objeto, para hacer update, sino insert, al cerrar o nuevo
        Try
            If cargándoseRegistros Then Exit Sub
            cambiosRealizados = True
            Dim ctrl As Control = CType(sender, TextBox)
            ' The cases compare the sender's Name property, so they only fire when the control's
            ' designer name is one of these two strings.
            Select Case ctrl.Name
                Case "txtApellidos"
                    If CodeTextBox.Text.Trim <> "" Then
                        Validator.SetError(CodeTextBox, "")
                    End If
                Case "txtTelefono"
                    If NameTextBox.Text.Trim <> "" Then
                        Validator.SetError(NameTextBox, "")
                    End If
            End Select
        Catch excepc As Exception
            DataLayer.DL_General.escribirFicheroLog("TextChanged " & excepc.TargetSite.Name & ":" & excepc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A False result from Save(True) cancels the close. The record lock is released even when the
    ''' close is cancelled, and any exception here is swallowed so the close is not blocked by an
    ''' error.
    ''' </summary>
    Private Sub frmAgregarComercial_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If cambiosRealizados Then
                If Not Save(True) Then
                    e.Cancel = True     'Si no quiere grabarlos, cancelamos el cierre del formulario
                End If
            End If
            DataLayer.DL_General.desbloquearRegistro("Comerciales")
        Catch excep As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the picked row into the text boxes and switches to edit mode. The id is read from the
    ''' first list column, and the whole Comerciales table is fetched and filtered with
    ''' DataTable.Select.
    ''' </summary>
    Private Sub ltwComerciales_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MerchantsListView.SelectedIndexChanged
        Dim dsComer As New DataSet
        Dim indice As Integer = -1
        Dim filasReg() As DataRow
        Dim dr As DataRow
        Dim lvi As ListViewItem
        Dim bloqueadoPor As String = ""

        Try
            If MerchantsListView.SelectedItems.Count = 0 Then Exit Sub

            ' Set before any box is filled; the Finally block resets it on every exit path,
            ' including the Exit Sub statements inside the Try.
            cargándoseRegistros = True

            Validator.SetError(CodeTextBox, "")
            Validator.SetError(NameTextBox, "")
            ActivadoDesdeFormularioAnterior = False

            SharedState.gg_id_comercial = CInt(MerchantsListView.SelectedItems(0).SubItems(0).Text)
            '
            ControlsPanel.Enabled = True
            LockedByLabel.Text = ""
            ' A non-blank result names who holds the row. The controls panel is then disabled so
            ' that row cannot be edited here, while the boxes are still filled below.
            bloqueadoPor = DataLayer.DL_General.registroBloqueado(SharedState.gg_id_comercial, "Comerciales")
            If bloqueadoPor.Trim.Length > 0 Then
                ControlsPanel.Enabled = False
                LockedByLabel.Text = "Registro bloqueado por :" & bloqueadoPor.ToUpper
            End If
            '
            indice = MerchantsListView.SelectedItems(0).Index 'indice con respecto al listview
            SharedState.gg_ad = New OleDbDataAdapter("SELECT * FROM Comerciales", SharedState.gg_cnLanneRix)
            SharedState.gg_ad.Fill(dsComer, "Comerciales")
            If dsComer.Tables("Comerciales").Rows.Count > 0 Then
                'primeramente lo buscamos
                filasReg = dsComer.Tables("Comerciales").Select("idComercial = " & SharedState.gg_id_comercial)
                'Despúes actualizamos los campos con sus valores
                If filasReg.Length = 0 Then    'No existe
                    'Si no existe, no debería ser posible, a menos que el usuario lo esté modificando desde fuera
                    DataLayer.DL_General.Msg("El Comercial seleccionado no existe", "Ha ocurrido un error", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    ' When the picked id is missing, the list is rebuilt from the fetched rows in
                    ' table order, without the sort that cargarListView applies.
                    MerchantsListView.Items.Clear()
                    For Each dr In dsComer.Tables("Comerciales").Rows
                        lvi = New ListViewItem()
                        lvi.Text = dr("idComercial")
                        lvi.SubItems.Add(dr("Telefono"))
                        lvi.SubItems.Add(dr("Apellidos"))
                        lvi.SubItems.Add(dr("Email"))
                        MerchantsListView.Items.Add(lvi)
                    Next
                    Exit Sub
                ElseIf filasReg.Length = 1 Then    'Existe
                    ' Rellenaremos el formulario con los valores del registro.
                    '
                    CodeTextBox.Text = filasReg(0)("Apellidos").ToString()
                    NameTextBox.Text = filasReg(0)("Telefono").ToString()
                    SurnameTextBox.Text = filasReg(0)("Nif").ToString()
                    PhoneTextBox.Text = filasReg(0)("Codigo").ToString()
                    MobilePhoneTextBox.Text = filasReg(0)("nombre").ToString()
                    EmailTextBox.Text = filasReg(0)("Email").ToString()
                End If
            Else
                MerchantsListView.Items.Clear()
            End If
        Catch excep As Exception
            DataLayer.DL_General.escribirFicheroLog("frmAgregarComerciales.ltwCliente_SelectedIndexChanged" & excep.TargetSite.Name & ":" & excep.ToString)
        Finally
            cargándoseRegistros = False
        End Try
    End Sub

    ''' <summary>
    ''' Enter on the list picks the selected row for the caller: the id is stored in
    ''' SharedState.gg_id_comercial and the form closes with DialogResult.OK. With nothing selected
    ''' the indexer throws, and the exception is only logged.
    ''' </summary>
    Private Sub ltwComerciales_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MerchantsListView.KeyPress
        Try
            If e.KeyChar = Chr(13) Then
                SharedState.gg_id_comercial = MerchantsListView.SelectedItems(0).SubItems(0).Text
                DialogResult = DialogResult.OK
                Close()
            End If

        Catch excepc As Exception
            DataLayer.DL_General.escribirFicheroLog("ltwClientes_KeyPress " & excepc.TargetSite.Name & ":" & excepc.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same pick-and-close as Enter, with a guard so a double-click on empty space does nothing.
    ''' </summary>
    Private Sub ltwComerciales_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MerchantsListView.DoubleClick
        Try
            If MerchantsListView.SelectedItems.Count = 0 Then Exit Sub
            SharedState.gg_id_comercial = CInt(MerchantsListView.SelectedItems(0).SubItems(0).Text)

            DialogResult = DialogResult.OK
            Close()
        Catch excepc As Exception
            DataLayer.DL_General.escribirFicheroLog("ltwClientes_DoubleClick " & excepc.TargetSite.Name & ":" & excepc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The While True with Exit While in both branches runs once. It installs a comparer for the
    ''' clicked column using the current direction, which makes the list re-sort, then flips
    ''' ascendente so the next sort on any column goes the other way.
    ''' </summary>
    Private Sub ltwComerciales_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles MerchantsListView.ColumnClick
        While True
            MerchantsListView.ListViewItemSorter = New ListViewItemComparer(e.Column, ascendente)
            If ascendente Then
                ascendente = False
                Exit While
            Else
                ascendente = True
                Exit While
            End If
        End While
    End Sub

    ''' <summary>
    ''' The four optional boxes only mark the form changed; unlike the required boxes they carry no
    ''' error to clear.
    ''' </summary>
    Private Sub TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhoneTextBox.TextChanged, MobilePhoneTextBox.TextChanged, EmailTextBox.TextChanged, SurnameTextBox.TextChanged
        If cargándoseRegistros Then Exit Sub
        cambiosRealizados = True
    End Sub
End Class
End Namespace
