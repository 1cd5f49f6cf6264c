Namespace InstCatZip
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRutas
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRutas))
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        Me.DlsPathTextBox = New System.Windows.Forms.TextBox
        Me.ExportPathTextBox = New System.Windows.Forms.TextBox
        Me.DlsPathLabel = New System.Windows.Forms.Label
        Me.ExportPathLabel = New System.Windows.Forms.Label
        Me.DlsPathButton = New System.Windows.Forms.Button
        Me.ExportPathButton = New System.Windows.Forms.Button
        Me.AcceptPathButton = New System.Windows.Forms.Button
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.DsgPathButton = New System.Windows.Forms.Button
        Me.DsgFileLabel = New System.Windows.Forms.Label
        Me.DsgFileTextBox = New System.Windows.Forms.TextBox
        Me.CancelActionButton = New System.Windows.Forms.Button
        Me.HeaderPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.LogoPictureBox)
        Me.HeaderPanel.Location = New System.Drawing.Point(-5, -2)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(566, 36)
        Me.HeaderPanel.TabIndex = 1
        '
        'PictureBox3
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.BackColor = System.Drawing.Color.White
        Me.LogoPictureBox.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(442, 7)
        Me.LogoPictureBox.Name = "PictureBox3"
        Me.LogoPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 1
        Me.LogoPictureBox.TabStop = False
        '
        'txtRutaDls
        '
        Me.DlsPathTextBox.Location = New System.Drawing.Point(11, 58)
        Me.DlsPathTextBox.Name = "txtRutaDls"
        Me.DlsPathTextBox.Size = New System.Drawing.Size(491, 21)
        Me.DlsPathTextBox.TabIndex = 2
        '
        'txtRutaExportacion
        '
        Me.ExportPathTextBox.Location = New System.Drawing.Point(11, 98)
        Me.ExportPathTextBox.Name = "txtRutaExportacion"
        Me.ExportPathTextBox.Size = New System.Drawing.Size(491, 21)
        Me.ExportPathTextBox.TabIndex = 3
        '
        'Label1
        '
        Me.DlsPathLabel.AutoSize = True
        Me.DlsPathLabel.Location = New System.Drawing.Point(8, 42)
        Me.DlsPathLabel.Name = "Label1"
        Me.DlsPathLabel.Size = New System.Drawing.Size(105, 13)
        Me.DlsPathLabel.TabIndex = 4
        Me.DlsPathLabel.Text = "Ruta Catalogos DLS"
        '
        'Label2
        '
        Me.ExportPathLabel.AutoSize = True
        Me.ExportPathLabel.Location = New System.Drawing.Point(8, 82)
        Me.ExportPathLabel.Name = "Label2"
        Me.ExportPathLabel.Size = New System.Drawing.Size(195, 13)
        Me.ExportPathLabel.TabIndex = 5
        Me.ExportPathLabel.Text = "Ruta Exportacion Paquetes DLS Viejos"
        '
        'btnRutaDls
        '
        Me.DlsPathButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DlsPathButton.Location = New System.Drawing.Point(508, 54)
        Me.DlsPathButton.Name = "btnRutaDls"
        Me.DlsPathButton.Size = New System.Drawing.Size(35, 26)
        Me.DlsPathButton.TabIndex = 6
        Me.DlsPathButton.Text = "..."
        Me.DlsPathButton.UseVisualStyleBackColor = True
        '
        'btnRutaExportacion
        '
        Me.ExportPathButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExportPathButton.Location = New System.Drawing.Point(508, 96)
        Me.ExportPathButton.Name = "btnRutaExportacion"
        Me.ExportPathButton.Size = New System.Drawing.Size(35, 26)
        Me.ExportPathButton.TabIndex = 7
        Me.ExportPathButton.Text = "..."
        Me.ExportPathButton.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.AcceptPathButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AcceptPathButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.AcceptPathButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AcceptPathButton.Location = New System.Drawing.Point(440, 179)
        Me.AcceptPathButton.Name = "btnAceptar"
        Me.AcceptPathButton.Size = New System.Drawing.Size(103, 31)
        Me.AcceptPathButton.TabIndex = 8
        Me.AcceptPathButton.Text = "Aceptar"
        Me.AcceptPathButton.UseVisualStyleBackColor = True
        '
        'btnRutaDsg
        '
        Me.DsgPathButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DsgPathButton.Location = New System.Drawing.Point(508, 138)
        Me.DsgPathButton.Name = "btnRutaDsg"
        Me.DsgPathButton.Size = New System.Drawing.Size(35, 26)
        Me.DsgPathButton.TabIndex = 11
        Me.DsgPathButton.Text = "..."
        Me.DsgPathButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.DsgFileLabel.AutoSize = True
        Me.DsgFileLabel.Location = New System.Drawing.Point(8, 124)
        Me.DsgFileLabel.Name = "Label3"
        Me.DsgFileLabel.Size = New System.Drawing.Size(100, 13)
        Me.DsgFileLabel.TabIndex = 10
        Me.DsgFileLabel.Text = "Ruta Paquetes DSG"
        '
        'txtFicheroDsg
        '
        Me.DsgFileTextBox.Location = New System.Drawing.Point(11, 140)
        Me.DsgFileTextBox.Name = "txtFicheroDsg"
        Me.DsgFileTextBox.Size = New System.Drawing.Size(491, 21)
        Me.DsgFileTextBox.TabIndex = 9
        '
        'btnCancelar
        '
        Me.CancelActionButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelActionButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelActionButton.Location = New System.Drawing.Point(331, 179)
        Me.CancelActionButton.Name = "btnCancelar"
        Me.CancelActionButton.Size = New System.Drawing.Size(103, 31)
        Me.CancelActionButton.TabIndex = 12
        Me.CancelActionButton.Text = "Cerrar"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'frmRutas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(551, 222)
        Me.Controls.Add(Me.CancelActionButton)
        Me.Controls.Add(Me.DsgPathButton)
        Me.Controls.Add(Me.DsgFileLabel)
        Me.Controls.Add(Me.DsgFileTextBox)
        Me.Controls.Add(Me.AcceptPathButton)
        Me.Controls.Add(Me.ExportPathButton)
        Me.Controls.Add(Me.DlsPathButton)
        Me.Controls.Add(Me.ExportPathLabel)
        Me.Controls.Add(Me.DlsPathLabel)
        Me.Controls.Add(Me.ExportPathTextBox)
        Me.Controls.Add(Me.DlsPathTextBox)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRutas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preferencias de ruta"
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DlsPathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExportPathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DlsPathLabel As System.Windows.Forms.Label
    Friend WithEvents ExportPathLabel As System.Windows.Forms.Label
    Friend WithEvents DlsPathButton As System.Windows.Forms.Button
    Friend WithEvents ExportPathButton As System.Windows.Forms.Button
    Friend WithEvents AcceptPathButton As System.Windows.Forms.Button
    Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents DsgPathButton As System.Windows.Forms.Button
    Friend WithEvents DsgFileLabel As System.Windows.Forms.Label
    Friend WithEvents DsgFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CancelActionButton As System.Windows.Forms.Button
End Class
End Namespace
