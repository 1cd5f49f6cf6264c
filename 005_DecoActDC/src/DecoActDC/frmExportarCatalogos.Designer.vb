Namespace DecoActDC
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportarCatalogos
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportarCatalogos))
        Panel2 = New System.Windows.Forms.Panel()
        BtnConfig = New System.Windows.Forms.Button()
        PictureBox2 = New System.Windows.Forms.PictureBox()
        DgCatalogos = New System.Windows.Forms.DataGridView()
        ColExportar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CatalogoColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VersionDlsColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VersionDecoColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CodFabCatColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CatalogoBindingSource = New System.Windows.Forms.BindingSource(components)
        LblVersion = New System.Windows.Forms.Label()
        PanelInfo = New System.Windows.Forms.Panel()
        LblInfo1 = New System.Windows.Forms.Label()
        LblInfo2 = New System.Windows.Forms.Label()
        PictureBox1 = New System.Windows.Forms.PictureBox()
        ProgressBar1 = New System.Windows.Forms.ProgressBar()
        SubProcess = New System.ComponentModel.BackgroundWorker()
        ImageList1 = New System.Windows.Forms.ImageList(components)
        FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        BtnSalir = New System.Windows.Forms.Button()
        BtnExportar = New System.Windows.Forms.Button()
        BtnSelectAll = New System.Windows.Forms.Button()
        ImageList2 = New System.Windows.Forms.ImageList(components)
        Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgCatalogos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CatalogoBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        PanelInfo.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Panel2.BackColor = System.Drawing.Color.White
        Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel2.Controls.Add(BtnConfig)
        Panel2.Controls.Add(PictureBox2)
        Panel2.Location = New System.Drawing.Point(-14, -8)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(789, 48)
        Panel2.TabIndex = 61
        '
        'BtnConfig
        '
        BtnConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        BtnConfig.Cursor = System.Windows.Forms.Cursors.Hand
        BtnConfig.Image = My.Resources.Resources.Check
        BtnConfig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        BtnConfig.Location = New System.Drawing.Point(601, 10)
        BtnConfig.Name = "btnConfiguracion"
        BtnConfig.Size = New System.Drawing.Size(34, 34)
        BtnConfig.TabIndex = 3
        BtnConfig.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        PictureBox2.BackColor = System.Drawing.Color.White
        PictureBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        PictureBox2.Location = New System.Drawing.Point(640, 18)
        PictureBox2.Name = "PictureBox2"
        PictureBox2.Size = New System.Drawing.Size(110, 24)
        PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        PictureBox2.TabIndex = 0
        PictureBox2.TabStop = False
        '
        'DgCatalogos
        '
        Me.DgCatalogos.AllowUserToAddRows = False
        Me.DgCatalogos.AllowUserToDeleteRows = False
        Me.DgCatalogos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.DgCatalogos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DgCatalogos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DgCatalogos.AutoGenerateColumns = False
        Me.DgCatalogos.BackgroundColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgCatalogos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DgCatalogos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColExportar, Me.CatalogoColumn, Me.VersionDlsColumn, Me.VersionDecoColumn, Me.CodFabCatColumn})
        Me.DgCatalogos.DataSource = Me.CatalogoBindingSource
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgCatalogos.DefaultCellStyle = DataGridViewCellStyle4
        Me.DgCatalogos.Location = New System.Drawing.Point(12, 61)
        Me.DgCatalogos.Name = "dgCatalogos"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgCatalogos.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DgCatalogos.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Silver
        Me.DgCatalogos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgCatalogos.Size = New System.Drawing.Size(719, 246)
        Me.DgCatalogos.TabIndex = 62
        '
        'ColExportar
        '
        Me.ColExportar.HeaderText = "Sel."
        Me.ColExportar.Name = "colExportar"
        Me.ColExportar.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColExportar.Width = 70
        '
        'CatalogoColumn
        '
        Me.CatalogoColumn.DataPropertyName = "nombre_catalogo"
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.CatalogoColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.CatalogoColumn.HeaderText = "Catalogo"
        Me.CatalogoColumn.Name = "CatalogoDataGridViewTextBoxColumn"
        Me.CatalogoColumn.ReadOnly = True
        Me.CatalogoColumn.Width = 370
        '
        'VersionDlsColumn
        '
        Me.VersionDlsColumn.DataPropertyName = "versionDLS"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.VersionDlsColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.VersionDlsColumn.HeaderText = "Último Download"
        Me.VersionDlsColumn.Name = "VersionDLSDataGridViewTextBoxColumn"
        Me.VersionDlsColumn.ReadOnly = True
        Me.VersionDlsColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'VersionDecoColumn
        '
        Me.VersionDecoColumn.DataPropertyName = "versionDeco"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        Me.VersionDecoColumn.DefaultCellStyle = DataGridViewCellStyle7
        Me.VersionDecoColumn.HeaderText = "Versión Deco"
        Me.VersionDecoColumn.Name = "VersionDecoDataGridViewTextBoxColumn"
        Me.VersionDecoColumn.ReadOnly = True
        Me.VersionDecoColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'CodFabCatColumn
        '
        Me.CodFabCatColumn.DataPropertyName = "fabricante"
        Me.CodFabCatColumn.HeaderText = "fabricante"
        Me.CodFabCatColumn.Name = "fabricante"
        Me.CodFabCatColumn.Visible = False
        '
        'CatalogoBindingSource
        '
        Me.CatalogoBindingSource.DataSource = GetType(Catalogo)
        '
        'LblVersion
        '
        Me.LblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblVersion.Location = New System.Drawing.Point(687, 38)
        Me.LblVersion.Name = "lblversion"
        Me.LblVersion.Size = New System.Drawing.Size(52, 16)
        Me.LblVersion.TabIndex = 68
        Me.LblVersion.Text = "....."
        Me.LblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblVersion.Visible = False
        '
        'PanelInfo
        '
        Me.PanelInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PanelInfo.BackColor = System.Drawing.Color.Silver
        Me.PanelInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelInfo.Controls.Add(Me.LblInfo1)
        Me.PanelInfo.Controls.Add(Me.LblInfo2)
        Me.PanelInfo.Controls.Add(Me.PictureBox1)
        Me.PanelInfo.Controls.Add(Me.ProgressBar1)
        Me.PanelInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelInfo.Location = New System.Drawing.Point(75, 124)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(593, 97)
        Me.PanelInfo.TabIndex = 69
        '
        'LblInfo1
        '
        Me.LblInfo1.AutoSize = True
        Me.LblInfo1.Location = New System.Drawing.Point(106, 13)
        Me.LblInfo1.Name = "lblInfo1"
        Me.LblInfo1.Size = New System.Drawing.Size(0, 14)
        Me.LblInfo1.TabIndex = 67
        '
        'LblInfo2
        '
        Me.LblInfo2.AutoSize = True
        Me.LblInfo2.Location = New System.Drawing.Point(106, 38)
        Me.LblInfo2.Name = "lblInfo2"
        Me.LblInfo2.Size = New System.Drawing.Size(0, 14)
        Me.LblInfo2.TabIndex = 66
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(7, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(83, 84)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 65
        Me.PictureBox1.TabStop = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(99, 60)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(479, 27)
        Me.ProgressBar1.TabIndex = 0
        '
        'SubProcess
        '
        Me.SubProcess.WorkerReportsProgress = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "disquette-icone-7568-128.png")
        Me.ImageList1.Images.SetKeyName(1, "apply-icon.png")
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.BtnSalir)
        Me.FlowLayoutPanel1.Controls.Add(Me.BtnExportar)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(410, 315)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(326, 40)
        Me.FlowLayoutPanel1.TabIndex = 71
        '
        'BtnSalir
        '
        Me.BtnSalir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSalir.AutoSize = True
        Me.BtnSalir.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnSalir.BackColor = System.Drawing.Color.Silver
        Me.BtnSalir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSalir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSalir.Image = CType(resources.GetObject("btnSeleccionarTodos.Image"), System.Drawing.Image)
        Me.BtnSalir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSalir.Location = New System.Drawing.Point(277, 3)
        Me.BtnSalir.Name = "btnSalir"
        Me.BtnSalir.Size = New System.Drawing.Size(46, 34)
        Me.BtnSalir.TabIndex = 67
        Me.BtnSalir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnSalir.UseVisualStyleBackColor = False
        '
        'BtnExportar
        '
        Me.BtnExportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExportar.AutoSize = True
        Me.BtnExportar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnExportar.BackColor = System.Drawing.Color.Silver
        Me.BtnExportar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnExportar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnExportar.Image = CType(resources.GetObject("bntExportar.Image"), System.Drawing.Image)
        Me.BtnExportar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnExportar.Location = New System.Drawing.Point(3, 3)
        Me.BtnExportar.Name = "bntExportar"
        Me.BtnExportar.Size = New System.Drawing.Size(268, 34)
        Me.BtnExportar.TabIndex = 67
        Me.BtnExportar.Text = "Obtener Catálogos"
        Me.BtnExportar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnExportar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnExportar.UseVisualStyleBackColor = False
        '
        'BtnSelectAll
        '
        Me.BtnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnSelectAll.AutoSize = True
        Me.BtnSelectAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnSelectAll.BackColor = System.Drawing.Color.Silver
        Me.BtnSelectAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSelectAll.ImageKey = "disquette-icone-7568-128.png"
        Me.BtnSelectAll.ImageList = Me.ImageList1
        Me.BtnSelectAll.Location = New System.Drawing.Point(12, 317)
        Me.BtnSelectAll.Name = "btnSeleccionarTodos"
        Me.BtnSelectAll.Size = New System.Drawing.Size(168, 34)
        Me.BtnSelectAll.TabIndex = 70
        Me.BtnSelectAll.Text = "Salir"
        Me.BtnSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSelectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnSelectAll.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "Status-software-update-available-icon.png")
        Me.ImageList2.Images.SetKeyName(1, "application-add-icon.png")
        '
        'frmExportarCatalogos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(743, 363)
        Me.Controls.Add(Me.PanelInfo)
        Me.Controls.Add(Panel2)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.BtnSelectAll)
        Me.Controls.Add(Me.LblVersion)
        Me.Controls.Add(Me.DgCatalogos)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(743, 363)
        Me.Name = "frmExportarCatalogos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Deco Act DC"
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgCatalogos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CatalogoBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        PanelInfo.ResumeLayout(False)
        PanelInfo.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        FlowLayoutPanel1.ResumeLayout(False)
        FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents DgCatalogos As System.Windows.Forms.DataGridView
    Friend WithEvents BtnSalir As System.Windows.Forms.Button
    Friend WithEvents LblVersion As System.Windows.Forms.Label
    Friend WithEvents BtnExportar As System.Windows.Forms.Button
    Friend WithEvents CatalogoBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SubProcess As System.ComponentModel.BackgroundWorker
    Friend WithEvents LblInfo2 As System.Windows.Forms.Label
    Friend WithEvents LblInfo1 As System.Windows.Forms.Label
    Friend WithEvents BtnSelectAll As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BtnConfig As System.Windows.Forms.Button
    Friend WithEvents ColExportar As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CatalogoColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VersionDlsColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VersionDecoColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodFabCatColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList

End Class
End Namespace
