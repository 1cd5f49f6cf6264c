Imports System.Data.OleDb
Namespace nspaceLannerix
''' <summary>
''' Dialog for listing, adding, renaming and deleting provinces. The caller reads the outcome from
''' DialogResult, which FormClosed sets from Accion, and can also read the Shared members below.
''' </summary>
Public Class frmAgregarProvincia

    ''' <summary>
    ''' Points to the most recently constructed instance, because the constructor overwrites it
    ''' every time.
    ''' </summary>
    Friend Shared Instance As frmAgregarProvincia
    ''' <summary>
    ''' Shared across instances, and cargarDatosProvincias replaces it with a fresh DataSet on every
    ''' load.
    ''' </summary>
    Friend Shared Dataset As New System.Data.DataSet
    Dim builder As OleDbCommandBuilder

    ''' <summary>
    ''' FormClosed maps "delete" to Yes, "save" to OK and "cancel" to Cancel. Any other value leaves
    ''' DialogResult as it is.
    ''' </summary>
    Dim Accion As String = "cancel"
    ''' <summary>
    ''' "Nueva provincia" here means botonOK inserts a new row. Any other value means botonOK
    ''' renames the selected row.
    ''' </summary>
    Friend Shared CurrentName As String = New String(" ")

    ''' <summary>
    ''' Shared, so the value outlives this form instance. This class only ever sets it to True,
    ''' after a save or a delete.
    ''' </summary>
    Friend Shared DataChanged As Boolean = False


    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Instance = Me
    End Sub

#Region " Interceptar teclas especiales (CTRL + tecla...) "

    ''' <summary>
    ''' Returns False in every case, so the base class still processes each key after the action
    ''' here runs.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData

            Case Keys.Escape
                ' Escape reports OK if anything was saved or deleted, so the caller still knows
                ' the data changed.
                If DataChanged Then
                    Accion = "save"
                Else
                    Accion = "cancel"
                End If
                Call botonCancelar()

            Case Keys.F5
                'Preparar para un nuevo registro
                Call ClearProvinceInput()

            Case Keys.Delete
                ' Delete only acts from the list, so pressing Delete while typing in the text box
                ' never removes a province.
                If ltbProvincias.Focused = True Then
                    Call botonBorrar()
                End If

            Case Keys.Enter
                ' Enter only saves from the text box.
                If txtProvincia.Focused = True Then
                    Call botonOK()
                End If

        End Select
        Return False    'True if you process the command key, False to let the base class
        'handle it
    End Function

#End Region

    Private Sub frmAgregarProvincia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Traducir el formulario
            DataLayer.DL_General.traducir(Me)

            'Rellenar el listBox con el nombre de las provincias.
            cargarDatosProvincias()

            txtProvincia.Focus()
            ' Setting the text to a blank raises TextChanged, which sets CurrentName to "Nueva
            ' provincia". The next line sets it again, so a name typed first is added.
            txtProvincia.Text = " "

            CurrentName = "Nueva provincia"
            ' -1 means nothing was picked. Only a double-click on the list sets a real position.
            AppGlobals.AppData.gg_provSelecc = -1
            Accion = "cancel"

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(gs_SegtoDIPS & ex.TargetSite.Name & gs_SegtoDETALLES & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the list from tblProvincias. The handler is detached during binding so the selection
    ''' moves made by DataSource do not run the lock check or overwrite the text box.
    ''' </summary>
    Private Sub cargarDatosProvincias()
        Try

            'Quitar delegado
            RemoveHandler ltbProvincias.SelectedIndexChanged, AddressOf ltbProvincias_SelectedIndexChanged

            'Limpiar DataSet
            Dataset = New System.Data.DataSet

            'Crear DataAdapter con un comando
            AppGlobals.AppData.gg_adProvincias = New OleDbDataAdapter(New OleDbCommand("SELECT * FROM tblProvincias ORDER BY provinciaNombre", AppGlobals.AppData.gg_cnLanneRix))

            'Necesitamos un objeto CommandBuilder para poder actualizar los datos de la base datos.
            builder = New OleDbCommandBuilder(AppGlobals.AppData.gg_adProvincias)

            'Rellenar dataSet con el dataAdapter
            AppGlobals.AppData.gg_adProvincias.Fill(Dataset, "Provincias")

            'Definir una columna como principal
            'Crear array de columnas.
            Dim dataColumn(0) As DataColumn
            ' Rows.Find in botonOK and botonBorrar needs this key. Without it, Find throws.
            dataColumn(0) = Dataset.Tables("Provincias").Columns("ProvinciaID")  'Definimos la columna ProvinciaID como principal
            'PrimaryKey -->  Matriz de columnas que representan una clave 	principal
            Dataset.Tables("Provincias").PrimaryKey = dataColumn

            'Comprobar si hay registros
            If Dataset.Tables("Provincias").Rows.Count > 0 Then
                'Si hay registros, rellenar el listBox con el nombre de las provincias.
                ltbProvincias.DataSource = Dataset.Tables("Provincias")
                ' Column 0 is taken as the ID and column 1 as the name. rowView(0) and rowView(1)
                ' elsewhere rely on the same column order.
                ltbProvincias.ValueMember = Dataset.Tables("Provincias").Columns(0).ToString
                ltbProvincias.DisplayMember = Dataset.Tables("Provincias").Columns(1).ToString
            Else
                ' With no rows the list is unbound, so SelectedIndex is -1 and a delete only shows
                ' the "select an item" message.
                ltbProvincias.DataSource = Nothing
            End If

            'Añadir delegado
            AddHandler ltbProvincias.SelectedIndexChanged, AddressOf ltbProvincias_SelectedIndexChanged
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(gs_SegtoDIPS & ex.TargetSite.Name & gs_SegtoDETALLES & ex.ToString)
        End Try
    End Sub

    Private Sub botonCancelar()
        Try

            'Cerrar el formulario
            Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The record lock is released on every close, whatever Accion holds.
    ''' </summary>
    Private Sub frmAgregarProvincia_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            'Desbloquear registro
            DataLayer.DL_General.desbloquearRegistro(enumTablas.enumProvincias)

            Select Case Accion
                Case "delete"
                    'seleccionar botón correspondiente
                    Me.DialogResult = System.Windows.Forms.DialogResult.Yes

                Case "save"
                    'seleccionar botón correspondiente
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK

                Case "cancel"
                    'seleccionar botón correspondiente
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End Select

        Catch ex As Exception
        End Try
    End Sub

#Region " Eventos "

#Region " SelectIndexChanged "

    ''' <summary>
    ''' Loads the selected name into the text box and switches to rename mode. The text box is
    ''' disabled if another user holds the lock.
    ''' </summary>
    Private Sub ltbProvincias_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ltbProvincias.SelectedIndexChanged
        Dim rowView As DataRowView
        Dim control As String = ""

        Try
            'Obtener el fila seleccionada del ListBox.
            rowView = CType(Me.ltbProvincias.SelectedItem, DataRowView)
            If (Not rowView Is Nothing) Then
                'Actualizar TextBox con el nombre de la provincia
                txtProvincia.Text = rowView(1)
                ' A real name here makes botonOK rename this row instead of inserting a new one.
                CurrentName = rowView(1)

                'Habilitar TextBox
                txtProvincia.Enabled = True

                'Mostrar usuario que esta usando el formulario
                lblUsuarioBloqueo.Text = "Selecciona un registro"

                'Comprobar si el registro esta bloqueado
                control = DataLayer.DL_General.registroBloqueado(rowView(0), enumTablas.enumProvincias)
                ' registroBloqueado returns the name of the user holding the lock. A blank result
                ' means the row is free.
                If control.Trim.Length > 0 Then
                    'Registro bloqueado
                    txtProvincia.Enabled = False
                    'Mostrar usuario que esta usando el formulario
                    lblUsuarioBloqueo.Text = "Bloqueado por " & control.ToUpper
                End If
            End If

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(gs_SegtoDIPS & ex.TargetSite.Name & gs_SegtoDETALLES & ex.ToString)
        End Try
    End Sub

#End Region

#Region " TextChanged "

    Private Sub txtProvincia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProvincia.TextChanged

        Try
            ' An empty box switches back to insert mode.
            If txtProvincia.Text.Trim.Length = 0 Then
                'Poner el valor por defecto a la columna provinciaSeleccionada
                CurrentName = "Nueva provincia"
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#End Region

#Region " Rutinas "

    ''' <summary>
    ''' Resets the form to insert mode. F5 calls it.
    ''' </summary>
    Friend Sub ClearProvinceInput()
        Try

            'Asignar los valores por defecto a los controles 
            txtProvincia.Text = "Nueva provincia"
            CurrentName = "Nueva provincia"

            'Posicionar el foco el el TextBox
            txtProvincia.Focus()


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Ignores blank input and rejects a name already in the loaded table. Renaming a row to its
    ''' current name also hits the duplicate warning, because that row is still in the table.
    ''' </summary>
    Private Sub botonOK()
        Dim index As Integer = -1
        Dim newIndex As Integer = -1

        Try
            If txtProvincia.Text.Trim.Length > 0 Then
                'Comprobar la duplicidad del nombre de la provincia.
                If Dataset.Tables("Provincias").Select("provinciaNombre='" & txtProvincia.Text.Trim.Replace("'", "''") & "'").Length > 0 Then
                    DataLayer.DL_General.Msg(gs_ELEMENTOYAEXISTE, gs_TITULO_AVISO, DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    'Entramos el focus en el TextBox importe
                    txtProvincia.Focus()
                Else
                    'Deshabilitar delegado
                    RemoveHandler ltbProvincias.SelectedIndexChanged, AddressOf ltbProvincias_SelectedIndexChanged
                    'Modificar o Insertar
                    If CurrentName <> "Nueva provincia" Then

                        'Obtener el identificador del elemento seleccionado.  
                        index = CType(Me.ltbProvincias.SelectedItem, DataRowView).Row(0)

                        'Buscamos la fila que corresponde al ID obtenido.
                        Dataset.Tables("Provincias").Rows.Find(index)("provinciaNombre") = txtProvincia.Text

                        'Volcamos los datos de la tabla a la base de datos.
                        AppGlobals.AppData.gg_adProvincias.Update(Dataset, "Provincias")

                        'Indicar que se tiene que seleccionar el elemento ListBox seleccionado.
                        ' After a rename the row's new position is
                        ' found by name and selected again. The handler is detached at this point,
                        ' so the text box is not reloaded.
                        newIndex = ltbProvincias.FindStringExact(txtProvincia.Text)
                        If newIndex <> ltbProvincias.SelectedIndex Then
                            ltbProvincias.SelectedIndex = newIndex
                        End If
                        'Poner el valor por defecto a la columna provinciaSeleccionada
                        CurrentName = txtProvincia.Text
                    Else

                        'Nueva provincia
                        Dim NewRow As DataRow = Dataset.Tables("Provincias").NewRow

                        'Coger el maximo ID
                        NewRow("ProvinciaID") = DataLayer.DL_General.getMaxID("tblProvincias", "ProvinciaID", AppGlobals.AppData.gg_cnLanneRix)

                        'Informarnos campos.
                        NewRow("provinciaNombre") = txtProvincia.Text

                        'Añadimos el row al grupo de filas.
                        Dataset.Tables("Provincias").Rows.Add(NewRow)

                        'Guardar los datos en el DataAdapter.
                        AppGlobals.AppData.gg_adProvincias.Update(Dataset, "Provincias")

                        'Quitar delegado
                        RemoveHandler ltbProvincias.SelectedIndexChanged, AddressOf ltbProvincias_SelectedIndexChanged
                        'Rellenar listBox Provincias.
                        ltbProvincias.DataSource = Nothing
                        ' Rebinding shows the new row in its sorted place. DataSource is set to
                        ' Nothing first so the list rebinds instead of keeping the old binding.
                        ltbProvincias.DataSource = Dataset.Tables("Provincias")
                        ltbProvincias.ValueMember = Dataset.Tables("Provincias").Columns(0).ToString
                        ltbProvincias.DisplayMember = Dataset.Tables("Provincias").Columns(1).ToString

                        'Definir una columna como principal
                        'Crear array de columnas.
                        Dim dataColumn(0) As DataColumn
                        ' The key is set again so Rows.Find keeps working on this table.
                        dataColumn(0) = Dataset.Tables("Provincias").Columns("ProvinciaID")  'Definimos la columna ProvinciaID como principal
                        'PrimaryKey -->  Matriz de columnas que representan una clave 	principal
                        Dataset.Tables("Provincias").PrimaryKey = dataColumn

                        'Indicar que se tiene que seleccionar el elemento ListBox seleccionado.
                        newIndex = ltbProvincias.FindStringExact(txtProvincia.Text)
                        If newIndex <> ltbProvincias.SelectedIndex Then
                            ltbProvincias.SelectedIndex = newIndex
                        End If

                        'Añadir delegado
                        AddHandler ltbProvincias.SelectedIndexChanged, AddressOf ltbProvincias_SelectedIndexChanged

                        'Preparar para un nuevo registro
                        txtProvincia.Text = "Nueva provincia"
                        ' Stays in insert mode so the next name typed becomes another new
                        ' province.
                        CurrentName = "Nueva provincia"
                    End If

                    'Activar Sw que ha habido modficaciones en el formulario
                    DataChanged = True

                    'Habilitar delegado
                    AddHandler ltbProvincias.SelectedIndexChanged, AddressOf ltbProvincias_SelectedIndexChanged

                End If
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(gs_SegtoDIPS & ex.TargetSite.Name & gs_SegtoDETALLES & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected province only if no row in tblPoblaciones references its ProvinciaID.
    ''' </summary>
    Private Sub botonBorrar()

        Dim UpdateDatosProvincias As OleDbDataAdapter
        Dim DatosProvincias As System.Data.DataSet
        Dim index As Integer
        Dim command As OleDbCommand
        Dim SelIndex As Integer

        Try
            'Comprobar que se ha seleccionado algún elemento del listBox
            If ltbProvincias.SelectedIndex = -1 Then

                'Crear instancia a mensaje
                DataLayer.DL_General.Msg(gs_SELECCIONEUNELEMENTO, gs_TITULO_AVISO, DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, gs_SELECCIONAITEM, 0, True)

            Else

                DatosProvincias = New System.Data.DataSet
                UpdateDatosProvincias = New OleDbDataAdapter
                index = CType(Me.ltbProvincias.SelectedItem, DataRowView).Row(0)

                'Comprobar si el elemento que se va a borrar está siendo utilizado en algun otro lugar del programa. 
                UpdateDatosProvincias = New OleDbDataAdapter("Select tblPoblaciones.* from tblPoblaciones where (tblPoblaciones.ProvinciaID = ?)", AppGlobals.AppData.gg_cnLanneRix)
                ' OleDb binds "?" placeholders by position, so the parameter name has no effect
                ' and only the order counts.
                UpdateDatosProvincias.SelectCommand.Parameters.AddWithValue("@ProvinciaID", index)
                UpdateDatosProvincias.Fill(DatosProvincias, "Provincias")
                ' A single town using the province blocks the delete.
                If DatosProvincias.Tables("Provincias").Rows.Count > 0 Then

                    'Crear instancia a mensaje
                    DataLayer.DL_General.Msg(gs_OPERACIONNOVALIDA, gs_TITULO_AVISO, DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "cancel", 0, True)
                    DatosProvincias.Tables("Provincias").Clear()
                Else

                    'Pedir confirmación
                    If DataLayer.DL_General.Msg(gs_ELIMINARELEMENTO, gs_TITULO_ELIMINAR, DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Eliminar, DataLayer.DL_General.tipoMsg.msgGeneral, "Nueva provincia", 0, True) = Mensaje.respuesta.si Then

                        'Borrar de la tabla
                        SelIndex = ltbProvincias.SelectedIndex
                        ' SelIndex is captured before the delete because the item leaves the list
                        ' afterwards. For example, deleting index 3 then selects index 2, and
                        ' deleting index 0 selects -1, which clears the selection.
                        Dataset.Tables("Provincias").Rows.Find(index).Delete()
                        AppGlobals.AppData.gg_adProvincias.Update(Dataset, "Provincias")

                        'Borrar registro Provincias
                        command = New OleDbCommand("DELETE FROM tblProvincias WHERE ProvinciaID = ?", AppGlobals.AppData.gg_cnLanneRix)
                        ' Positional parameter, as in the lookup above.
                        command.Parameters.AddWithValue("@ProvinciaID", index)
                        command.ExecuteNonQuery()

                        'Rellenar el listBox con el nombre de las provincias.
                        If ltbProvincias.Items.Count > 0 Then

                            'Seleccionar un elemento del listBox
                            ltbProvincias.SelectedIndex = SelIndex - 1
                            txtProvincia.Text = "Nueva provincia"
                            ltbProvincias.Text = gs_SELECCIONAITEM
                            CurrentName = "Nueva provincia"
                            'Poner el foco en txtProvincia
                            txtProvincia.Focus()

                        Else
                            'Mostrar control
                            txtProvincia.Text = gs_SELECCIONAITEM
                            ltbProvincias.Text = gs_SELECCIONEUNREGISTRO
                            CurrentName = "Nueva provincia"
                            'Poner el foco en txtProvincia
                            txtProvincia.Focus()
                        End If

                        'Activar Sw que ha habido modficaciones en el formulario
                        DataChanged = True

                    End If
                End If
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(gs_SegtoDIPS & ex.TargetSite.Name & gs_SegtoDETALLES & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click accepts the choice. gg_provSelecc receives the position in the sorted list,
    ''' not the ProvinciaID.
    ''' </summary>
    Private Sub botonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ltbProvincias.DoubleClick
        Try
            'Obtener la posición de la provincia seleccionada
            AppGlobals.AppData.gg_provSelecc = Me.ltbProvincias.SelectedIndex

            'Working data (Definimos las propiedades que va a tener el formulario que se cerrará).
            Accion = "save"

            ' Closing raises FormClosed, which releases the lock and turns "save" into
            ' DialogResult.OK.
            Close()

        Catch ex As Exception
        End Try
    End Sub

#End Region
End Class
End Namespace
