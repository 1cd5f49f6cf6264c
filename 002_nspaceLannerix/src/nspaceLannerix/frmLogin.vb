Imports System.Data.OleDb
Imports DataLayer.DL_General

Namespace nspaceLannerix
''' <summary>
''' The user's login, shown by Main and by the quote window before a quote opens. A user and
''' password found in USUARIOS (not given leave) sets gg_login_ok, the user's name, id and type;
''' anything else leaves gg_login_ok False and the dialog open for another try.
''' </summary>
Partial Public Class frmLogin
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        traducir(Me)
    End Sub

    ''' <summary>Checks the user and password against USUARIOS and sets the login globals.</summary>
    Friend Shared Function validarUsuario(ByVal p_usuario As String, ByVal p_clave As String) As Boolean
        gg_login_ok = False
        Try
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            Dim cmd As OleDbCommand = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "SELECT ID, DESCRIPCION, ID_TIPO_USUARIO FROM USUARIOS WHERE DESCRIPCION = ? AND CLAVE = ? AND FECHA_BAJA IS NULL"
            cmd.Parameters.AddWithValue("@usuario", p_usuario.Trim)
            cmd.Parameters.AddWithValue("@clave", p_clave)
            Dim ds As New DataSet
            Dim da As New OleDbDataAdapter(cmd)
            da.Fill(ds, "USUARIOS")
            If ds.Tables("USUARIOS").Rows.Count = 1 Then
                Dim fila As DataRow = ds.Tables("USUARIOS").Rows(0)
                gg_id_usuario = CInt(fila("ID"))
                gg_usuario_lannerix = CStr(fila("DESCRIPCION")).Trim
                gg_id_tipo_usuario = CInt(fila("ID_TIPO_USUARIO"))
                gg_login_ok = True
            End If
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
        Return gg_login_ok
    End Function

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If validarUsuario(txtUsuario.Text, txtClave.Text) Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            txtClave.Clear()
            txtClave.Focus()
        End If
    End Sub

End Class
End Namespace
