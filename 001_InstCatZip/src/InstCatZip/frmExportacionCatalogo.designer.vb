Namespace InstCatZip
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportacionCatalogo
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportacionCatalogo))
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.StatusPictureBox = New System.Windows.Forms.PictureBox()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.ExportProgressBar = New System.Windows.Forms.ProgressBar()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.RetryButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ProgressTimer = New System.Windows.Forms.Timer(Me.components)
        Me.HeaderPanel.SuspendLayout()
        CType(Me.StatusPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.StatusPictureBox)
        Me.HeaderPanel.Location = New System.Drawing.Point(-3, -4)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(582, 36)
        Me.HeaderPanel.TabIndex = 0
        '
        'StatusPictureBox
        '
        Me.StatusPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusPictureBox.BackColor = System.Drawing.Color.White
        Me.StatusPictureBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusPictureBox.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.StatusPictureBox.Location = New System.Drawing.Point(457, 8)
        Me.StatusPictureBox.Name = "PictureBox3"
        Me.StatusPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.StatusPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.StatusPictureBox.TabIndex = 1
        Me.StatusPictureBox.TabStop = False
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(94, 47)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.InfoLabel.Name = "lblInfo"
        Me.InfoLabel.Size = New System.Drawing.Size(471, 28)
        Me.InfoLabel.TabIndex = 1
        Me.InfoLabel.Text = "Exportando..."
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabel.Location = New System.Drawing.Point(95, 74)
        Me.DetailLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DetailLabel.Name = "lblInfo1"
        Me.DetailLabel.Size = New System.Drawing.Size(67, 13)
        Me.DetailLabel.TabIndex = 2
        Me.DetailLabel.Text = "Exportando..."
        '
        'ExportProgressBar
        '
        Me.ExportProgressBar.Location = New System.Drawing.Point(93, 95)
        Me.ExportProgressBar.Name = "ProgressBar"
        Me.ExportProgressBar.Size = New System.Drawing.Size(468, 25)
        Me.ExportProgressBar.TabIndex = 3
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.LogoPictureBox.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(4, 38)
        Me.LogoPictureBox.Name = "PictureBox1"
        Me.LogoPictureBox.Size = New System.Drawing.Size(83, 82)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPictureBox.TabIndex = 4
        Me.LogoPictureBox.TabStop = False
        '
        'VersionLabel
        '
        Me.VersionLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VersionLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.Location = New System.Drawing.Point(506, 30)
        Me.VersionLabel.Name = "lblversion"
        Me.VersionLabel.Size = New System.Drawing.Size(59, 16)
        Me.VersionLabel.TabIndex = 58
        Me.VersionLabel.Text = "Version"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RetryButton
        '
        Me.RetryButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RetryButton.Location = New System.Drawing.Point(389, 96)
        Me.RetryButton.Name = "btnReintentar"
        Me.RetryButton.Size = New System.Drawing.Size(92, 24)
        Me.RetryButton.TabIndex = 59
        Me.RetryButton.Text = "Reintentar"
        Me.RetryButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton.Location = New System.Drawing.Point(483, 96)
        Me.CancelButton.Name = "btnCancelar"
        Me.CancelButton.Size = New System.Drawing.Size(78, 24)
        Me.CancelButton.TabIndex = 60
        Me.CancelButton.Text = "Cancelar"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'ProgressTimer
        '
        Me.ProgressTimer.Interval = 1000
        '
        'frmExportacionCatalogo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(567, 125)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.ExportProgressBar)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.RetryButton)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "frmExportacionCatalogo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exportación de Catálogos DLS procesados"
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.StatusPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents ExportProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents StatusPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents RetryButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ProgressTimer As System.Windows.Forms.Timer
End Class
End Namespace
