Imports Launcher.Support

Namespace DecoActDC
''' <summary>
''' Configuration dialog of the config button in frmExportarCatalogos. Its one setting is the FTP
''' connection, kept as the estado_ftp preference that Main reads at start.
''' </summary>
Public Class frmConfiguracion
    Inherits Form

    Friend WithEvents CheckFtp As New CheckBox With {.Text = "Conexión FTP", .AutoSize = True, .Location = New Point(12, 12)}
    Friend WithEvents BtnAceptar As New Button With {.Text = "Aceptar", .Location = New Point(12, 44), .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Configuración"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(220, 80)
        AcceptButton = BtnAceptar
        Controls.AddRange(New Control() {CheckFtp, BtnAceptar})
        CheckFtp.Checked = gg_conexion_activa_ftp
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAceptar.Click
        gg_conexion_activa_ftp = CheckFtp.Checked
        borrarRegistroTablaPreferencias("estado_ftp")
        insertraRegistroTablaPreferencias("estado_ftp", If(CheckFtp.Checked, "true", "false"))
    End Sub
End Class
End Namespace
