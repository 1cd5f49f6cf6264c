' Lets the user pick three folders and stores them as backslash-terminated paths in shared Globals
' fields. One FolderDialog serves all three browse buttons, and each button fills its own textbox.
' The accept handler reads the three textboxes in a fixed order: Dls, then export, then Dsg. It
' stops at the first empty or nonexistent folder, and the form closes only when all three pass.
Imports Config

Namespace InstCatZip
Public Class frmRutas

    ''' <summary>
    ''' The dialog is shared, so each browse handler sets its own description before showing it. If
    ''' the dialog is dismissed without OK, the textbox keeps its previous text.
    ''' </summary>
    Private Sub btnRutaDls_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles DlsPathButton.Click

        Try
            Me.FolderDialog.Description = Contenedor.RES_CAT_RUTA_CAT_DLS
            If Me.FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.DlsPathTextBox.Text = Me.FolderDialog.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The folder chosen here goes into ExportPathTextBox, which the accept handler stores in
    ''' g_rutaCatalogosDeco.
    ''' </summary>
    Private Sub btnRutaExportacion_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles ExportPathButton.Click
        Try
            Me.FolderDialog.Description = Contenedor.RES_CAT_RUTA_CAT_DECO
            If Me.FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.ExportPathTextBox.Text = Me.FolderDialog.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The folder chosen here goes into DsgFileTextBox, which the accept handler stores in
    ''' g_rutaDatosLanneRix.
    ''' </summary>
    Private Sub btnRutasDsg_click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles DsgPathButton.Click
        Try
            Me.FolderDialog.Description = Contenedor.RES_CAT_RUTA_CAT_DATA_DECO
            If Me.FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.DsgFileTextBox.Text = Me.FolderDialog.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Each field goes through the same steps: trim, reject if empty, append a backslash if
    ''' missing, assign the global, then check that the directory exists. Any failure shows a
    ''' warning, focuses that textbox and exits, so later fields are not processed.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles AcceptPathButton.Click
        Try
            If Me.DlsPathTextBox.Text.Trim.Length > 0 Then
                ' The last character of the trimmed text decides the backslash. For example, "
                ' C:\Cat " becomes "C:\Cat\", and "C:\Cat\" is stored unchanged.
                If Me.DlsPathTextBox.Text.Trim.Substring(Me.DlsPathTextBox.Text.Trim.Length - 1, 1) <> "\" Then
                    Globals.g_rutaCatalogosDls = Me.DlsPathTextBox.Text.Trim & "\"
                Else
                    Globals.g_rutaCatalogosDls = Me.DlsPathTextBox.Text.Trim
                End If
                ' The global is assigned before this check, so a rejected path stays in
                ' g_rutaCatalogosDls after the exit.
                If Not IO.Directory.Exists(Globals.g_rutaCatalogosDls) Then
                    MessageBox.Show(Contenedor.RES_CAT_RUTA_CAT_DLS_ERROR_EXISTE, Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.DlsPathTextBox.Focus()
                    Exit Sub
                End If
            Else
                MessageBox.Show(Contenedor.RES_CAT_RUTA_CAT_DLS_ERROR_VACIO, Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DlsPathTextBox.Focus()
                Exit Sub
            End If
            If Me.ExportPathTextBox.Text.Trim.Length > 0 Then
                If Me.ExportPathTextBox.Text.Trim.Substring(Me.ExportPathTextBox.Text.Trim.Length - 1, 1) <> "\" Then
                    Globals.g_rutaCatalogosDeco = Me.ExportPathTextBox.Text.Trim & "\"
                Else
                    Globals.g_rutaCatalogosDeco = Me.ExportPathTextBox.Text.Trim
                End If
                ' As with the Dls field, g_rutaCatalogosDeco already holds the rejected path when
                ' this check fails.
                If Not IO.Directory.Exists(Globals.g_rutaCatalogosDeco) Then
                    MessageBox.Show(Contenedor.RES_CAT_RUTA_CAT_EXP_ERROR_EXISTE, Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.ExportPathTextBox.Focus()
                    Exit Sub
                End If
            Else
                MessageBox.Show(Contenedor.RES_CAT_RUTA_CAT_EXP_ERROR_VACIO, Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ExportPathTextBox.Focus()
                Exit Sub
            End If
            If Me.DsgFileTextBox.Text.Trim.Length > 0 Then
                If Me.DsgFileTextBox.Text.Trim.Substring(Me.DsgFileTextBox.Text.Trim.Length - 1, 1) <> "\" Then
                    Globals.g_rutaDatosLanneRix = Me.DsgFileTextBox.Text.Trim & "\"
                Else
                    Globals.g_rutaDatosLanneRix = Me.DsgFileTextBox.Text.Trim
                End If
                ' As with the Dls field, g_rutaDatosLanneRix already holds the rejected path when
                ' this check fails.
                If Not IO.Directory.Exists(Globals.g_rutaDatosLanneRix) Then
                    MessageBox.Show(Contenedor.RES_CAT_RUTA_CAT_DATAEXP_ERROR_EXISTE, Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.DsgFileTextBox.Focus()
                    Exit Sub
                End If
            Else
                MessageBox.Show(Contenedor.RES_CAT_RUTA_CAT_DATAEXP_ERROR_VACIO, Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DsgFileTextBox.Focus()
                Exit Sub
            End If
            ' This line is reached only after all three folders exist.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Contenedor.RES_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without reading the textboxes. Any globals assigned by an earlier failed accept keep
    ''' those values.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelActionButton.Click
        Me.Close()
    End Sub
End Class
End Namespace
