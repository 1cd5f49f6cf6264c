Namespace nspaceLannerix
Public Class panelPrevImagenes
    Public g_padre 'Formulario padre
    Public id As Integer = 0 'Id de tabla de imagenes
    Public id_presupuesto As Integer 'id del presupuesto en el que está la imagen suprimida
    Public indicePanel As Integer = 0 'Autonumerico para esta tabla. Además se aconseja que no habra repetidos con el parametro nombre.
    Public nombre As String = "im" 'Nombre de la imagen. Se inc.
    Public nombre_completo As String = "Imagen" 'Es el titulo de la imagen que se va a imprimir
    Public fichero() As Byte ' es la imagen convertida a datos binarios
    Public img As Bitmap    'La imagen en bitmap (picturebox.image)

    ''' <summary>
    ''' Recolors the panel, keeps the parent's select-all box in step with every panel, then saves
    ''' the print flag for this image. Any error is only logged.
    ''' </summary>
    Public Sub chkImprimir_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkImprimir.CheckedChanged
        'Debo cambiar el color del panel
        Try
            Dim ctrl As System.Windows.Forms.Control
            Dim padre As frmPrevImagenes
            If chkImprimir.Checked = True Then
                Me.BackColor = Color.LightSteelBlue
            Else
                Me.BackColor = Color.Silver
            End If

            'Vamos a comprobar si todos están seleccionados.
            Dim fl As FlowLayoutPanel 'Solo comprobaremos si todos los tienen seleccionados
            ' The checkbox sits inside this panel, which sits inside the FlowLayoutPanel; any
            ' other parent type throws and ends in the log.
            fl = CType(CType(sender, CheckBox).Parent.Parent, FlowLayoutPanel)
            If Not fl Is Nothing Then
                padre = CType(fl.Parent, frmPrevImagenes)
                ' Select-all is set True for each checked panel and False at the first unchecked
                ' one, so it ends True only when all are checked.
                For Each ctrl In fl.Controls
                    If ctrl.GetType.Name = "panelPrevImagenes" Then
                        Dim panel_act As panelPrevImagenes
                        panel_act = CType(ctrl, panelPrevImagenes)
                        If Not panel_act.chkImprimir.Checked Then
                            'Quitamos la control del check seleccionartodos
                            RemoveHandler padre.chkSeleccionarTodos.CheckedChanged, AddressOf padre.chkSeleccionarTodos_CheckedChanged
                            padre.chkSeleccionarTodos.Checked = False
                            'Volvemos a poner el control
                            AddHandler padre.chkSeleccionarTodos.CheckedChanged, AddressOf padre.chkSeleccionarTodos_CheckedChanged
                            Exit For
                        Else
                            'Quitamos la control del check seleccionartodos
                            RemoveHandler padre.chkSeleccionarTodos.CheckedChanged, AddressOf padre.chkSeleccionarTodos_CheckedChanged
                            padre.chkSeleccionarTodos.Checked = True
                            'Volvemos a poner el control
                            AddHandler padre.chkSeleccionarTodos.CheckedChanged, AddressOf padre.chkSeleccionarTodos_CheckedChanged
                        End If
                    End If
                Next
            End If

            'Guardamos el estado
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If

            Dim cmd As OleDb.OleDbCommand
            Dim entrada As Integer
            cmd = gg_cnLanneRix.CreateCommand
            ' A Nothing name is sent as an empty string.
            cmd.Parameters.Add(New OleDb.OleDbParameter("@nombre", OleDb.OleDbType.VarChar)).Value = If(nombre, "")
            cmd.CommandText = "select count(*) from archivos where id_presupuesto=" & id_presupuesto & " and nombre=@nombre"
            entrada = cmd.ExecuteScalar
            ' An image with no row for this budget and name is not saved yet, so there is nothing
            ' to update.
            If entrada = 0 Then
                'No hago nada porque no existe en la bbdd y no he de actualizar nada
                Exit Sub
            End If

            cmd.CommandText = "update archivos set imprimir=" & chkImprimir.Checked & " where id_presupuesto=" & id_presupuesto & " and nombre=@nombre"
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en " & ex.TargetSite.Name & vbTab & ex.ToString)
        End Try

    End Sub
    ' The names frmPrevImagenes gives this panel's controls: the thumbnail, the remove icon, the
    ' listing name and the file name.
    Friend ReadOnly Property panelImagen() As PictureBox
        Get
            Return pboxImagen
        End Get
    End Property
    Friend ReadOnly Property panelImagenGrande() As PictureBox
        Get
            Return imgQuitarImagen
        End Get
    End Property
    Friend ReadOnly Property lblNombre() As TextBox
        Get
            Return txtNombrePlano
        End Get
    End Property
    Friend ReadOnly Property btnEliminarImagen() As Label
        Get
            Return lblNombreArchivo
        End Get
    End Property
    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs on every change of the text, one update per keystroke. The connection must already be
    ''' open; otherwise the error is only logged.
    ''' </summary>
    Private Sub txtNombrePlano_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombrePlano.TextChanged
        Try
            Dim cmd As OleDb.OleDbCommand
            cmd = gg_cnLanneRix.CreateCommand
            cmd.Parameters.Add(New OleDb.OleDbParameter("@nombre_completo", OleDb.OleDbType.VarChar)).Value = Me.txtNombrePlano.Text.Trim
            cmd.Parameters.Add(New OleDb.OleDbParameter("@nombre", OleDb.OleDbType.VarChar)).Value = If(nombre, "")
            cmd.CommandText = "update archivos set nombre_completo=@nombre_completo where id_presupuesto=" & id_presupuesto & " and nombre=@nombre"
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en " & ex.TargetSite.Name() & " : " & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
