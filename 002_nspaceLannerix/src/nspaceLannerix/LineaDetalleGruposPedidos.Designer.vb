Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaDetalleGruposPedidos
    Inherits System.Windows.Forms.UserControl

    'UserControl1 reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineaDetalleGruposPedidos))
        Me.LineaPunto = New System.Windows.Forms.TextBox()
        Me.LineaImporteEspecial = New System.Windows.Forms.TextBox()
        Me.LineasResEspecial = New System.Windows.Forms.TextBox()
        Me.LineasRef = New System.Windows.Forms.TextBox()
        Me.EspecialCheckBox = New System.Windows.Forms.CheckBox()
        Me.BorrarCheckBox = New System.Windows.Forms.CheckBox()
        Me.LineaPrecio = New System.Windows.Forms.TextBox()
        Me.LineaDto = New System.Windows.Forms.TextBox()
        Me.LineaImporte = New System.Windows.Forms.TextBox()
        Me.LineaImporteNeto = New System.Windows.Forms.TextBox()
        Me.LineaCantidad = New System.Windows.Forms.TextBox()
        Me.LineasRes = New System.Windows.Forms.TextBox()
        Me.ToggleImage = New System.Windows.Forms.PictureBox()
        Me.IconImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.LineasResParamBox = New System.Windows.Forms.TextBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.FooterLayout = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.ToggleImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LineaPunto
        '
        Me.LineaPunto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineaPunto.BackColor = System.Drawing.Color.Gainsboro
        Me.LineaPunto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineaPunto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.LineaPunto.Location = New System.Drawing.Point(618, 3)
        Me.LineaPunto.MaxLength = 9
        Me.LineaPunto.Name = "txtLineaPunto"
        Me.LineaPunto.ReadOnly = True
        Me.LineaPunto.Size = New System.Drawing.Size(60, 21)
        Me.LineaPunto.TabIndex = 30
        Me.LineaPunto.TabStop = False
        Me.LineaPunto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineaImporteEspecial
        '
        Me.LineaImporteEspecial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineaImporteEspecial.BackColor = System.Drawing.Color.Gainsboro
        Me.LineaImporteEspecial.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineaImporteEspecial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.LineaImporteEspecial.Location = New System.Drawing.Point(696, 3)
        Me.LineaImporteEspecial.MaxLength = 9
        Me.LineaImporteEspecial.Name = "txtLineaImporteEspecial"
        Me.LineaImporteEspecial.ReadOnly = True
        Me.LineaImporteEspecial.Size = New System.Drawing.Size(60, 21)
        Me.LineaImporteEspecial.TabIndex = 25
        Me.LineaImporteEspecial.TabStop = False
        Me.LineaImporteEspecial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineasResEspecial
        '
        Me.LineasResEspecial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineasResEspecial.BackColor = System.Drawing.Color.White
        Me.LineasResEspecial.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineasResEspecial.Location = New System.Drawing.Point(508, 3)
        Me.LineasResEspecial.Name = "txtLineasResEspecial"
        Me.LineasResEspecial.Size = New System.Drawing.Size(80, 21)
        Me.LineasResEspecial.TabIndex = 19
        '
        'LineasRef
        '
        Me.LineasRef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LineasRef.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineasRef.Location = New System.Drawing.Point(29, 3)
        Me.LineasRef.MaxLength = 9
        Me.LineasRef.Name = "txtLineasRef"
        Me.LineasRef.ReadOnly = True
        Me.LineasRef.Size = New System.Drawing.Size(140, 21)
        Me.LineasRef.TabIndex = 15
        Me.LineasRef.TabStop = False
        '
        'EspecialCheckBox
        '
        Me.EspecialCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EspecialCheckBox.AutoSize = True
        Me.EspecialCheckBox.Location = New System.Drawing.Point(680, 7)
        Me.EspecialCheckBox.Name = "chkEspecial"
        Me.EspecialCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.EspecialCheckBox.TabIndex = 22
        Me.EspecialCheckBox.UseVisualStyleBackColor = True
        '
        'BorrarCheckBox
        '
        Me.BorrarCheckBox.AutoSize = True
        Me.BorrarCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BorrarCheckBox.Location = New System.Drawing.Point(14, 7)
        Me.BorrarCheckBox.Name = "chkBorrar"
        Me.BorrarCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.BorrarCheckBox.TabIndex = 16
        Me.BorrarCheckBox.UseVisualStyleBackColor = True
        '
        'LineaPrecio
        '
        Me.LineaPrecio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineaPrecio.BackColor = System.Drawing.Color.White
        Me.LineaPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineaPrecio.Location = New System.Drawing.Point(756, 3)
        Me.LineaPrecio.MaxLength = 9
        Me.LineaPrecio.Name = "txtLineaPrecio"
        Me.LineaPrecio.Size = New System.Drawing.Size(60, 21)
        Me.LineaPrecio.TabIndex = 23
        Me.LineaPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineaDto
        '
        Me.LineaDto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineaDto.BackColor = System.Drawing.Color.White
        Me.LineaDto.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineaDto.Location = New System.Drawing.Point(816, 3)
        Me.LineaDto.Name = "txtLineaDto"
        Me.LineaDto.Size = New System.Drawing.Size(30, 21)
        Me.LineaDto.TabIndex = 24
        Me.LineaDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LineaDto.Visible = False
        '
        'LineaImporte
        '
        Me.LineaImporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineaImporte.BackColor = System.Drawing.Color.Gainsboro
        Me.LineaImporte.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineaImporte.Location = New System.Drawing.Point(846, 3)
        Me.LineaImporte.Name = "txtLineaImporte"
        Me.LineaImporte.ReadOnly = True
        Me.LineaImporte.Size = New System.Drawing.Size(60, 21)
        Me.LineaImporte.TabIndex = 26
        Me.LineaImporte.TabStop = False
        Me.LineaImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineaImporteNeto
        '
        Me.LineaImporteNeto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineaImporteNeto.BackColor = System.Drawing.Color.Gainsboro
        Me.LineaImporteNeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineaImporteNeto.Location = New System.Drawing.Point(906, 3)
        Me.LineaImporteNeto.Name = "txtLineaImporteNeto"
        Me.LineaImporteNeto.ReadOnly = True
        Me.LineaImporteNeto.Size = New System.Drawing.Size(60, 21)
        Me.LineaImporteNeto.TabIndex = 27
        Me.LineaImporteNeto.TabStop = False
        Me.LineaImporteNeto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineaCantidad
        '
        Me.LineaCantidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineaCantidad.BackColor = System.Drawing.Color.White
        Me.LineaCantidad.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineaCantidad.Location = New System.Drawing.Point(589, 3)
        Me.LineaCantidad.MaxLength = 2
        Me.LineaCantidad.Name = "txtLineaCantidad"
        Me.LineaCantidad.Size = New System.Drawing.Size(29, 21)
        Me.LineaCantidad.TabIndex = 21
        Me.LineaCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineasRes
        '
        Me.LineasRes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineasRes.BackColor = System.Drawing.Color.White
        Me.LineasRes.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineasRes.Location = New System.Drawing.Point(170, 3)
        Me.LineasRes.Name = "txtLineasRes"
        Me.LineasRes.Size = New System.Drawing.Size(254, 21)
        Me.LineasRes.TabIndex = 18
        '
        'ToggleImage
        '
        Me.ToggleImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ToggleImage.Image = Global.My.Resources.Resources.down
        Me.ToggleImage.Location = New System.Drawing.Point(2, 9)
        Me.ToggleImage.Name = "PictureBox1"
        Me.ToggleImage.Size = New System.Drawing.Size(10, 10)
        Me.ToggleImage.TabIndex = 20
        Me.ToggleImage.TabStop = False
        Me.ToggleImage.Tag = "up"
        '
        'IconImages
        '
        Me.IconImages.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconImages.TransparentColor = System.Drawing.Color.Transparent
        Me.IconImages.Images.SetKeyName(0, "up.bmp")
        Me.IconImages.Images.SetKeyName(1, "down.bmp")
        '
        'LineasResParamBox
        '
        Me.LineasResParamBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineasResParamBox.BackColor = System.Drawing.Color.White
        Me.LineasResParamBox.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineasResParamBox.Location = New System.Drawing.Point(425, 3)
        Me.LineasResParamBox.Name = "txtLineasResParam"
        Me.LineasResParamBox.Size = New System.Drawing.Size(82, 21)
        Me.LineasResParamBox.TabIndex = 31
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoSize = True
        Me.HeaderPanel.BackColor = System.Drawing.Color.Gainsboro
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "Panel2"
        Me.HeaderPanel.Size = New System.Drawing.Size(200, 100)
        Me.HeaderPanel.TabIndex = 0
        '
        'MainLayout
        '
        Me.MainLayout.AutoSize = True
        Me.MainLayout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MainLayout.ColumnCount = 1
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Name = "TableLayoutPanel1"
        Me.MainLayout.RowCount = 1
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayout.Size = New System.Drawing.Size(200, 100)
        Me.MainLayout.TabIndex = 0
        '
        'FooterPanel
        '
        Me.FooterPanel.AutoSize = True
        Me.FooterPanel.Controls.Add(Me.FooterLayout)
        Me.FooterPanel.Location = New System.Drawing.Point(130, 18)
        Me.FooterPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.FooterPanel.Name = "Panel3"
        Me.FooterPanel.Size = New System.Drawing.Size(74, 33)
        Me.FooterPanel.TabIndex = 33
        '
        'FooterLayout
        '
        Me.FooterLayout.AutoSize = True
        Me.FooterLayout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FooterLayout.BackColor = System.Drawing.Color.Transparent
        Me.FooterLayout.ColumnCount = 1
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FooterLayout.Location = New System.Drawing.Point(11, 9)
        Me.FooterLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.FooterLayout.Name = "TableLayoutPanel3"
        Me.FooterLayout.RowCount = 1
        Me.FooterLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FooterLayout.Size = New System.Drawing.Size(0, 0)
        Me.FooterLayout.TabIndex = 0
        '
        'LineaDetalleGruposPedidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.LineasRes)
        Me.Controls.Add(Me.LineasResParamBox)
        Me.Controls.Add(Me.LineaPunto)
        Me.Controls.Add(Me.LineaImporteEspecial)
        Me.Controls.Add(Me.LineasResEspecial)
        Me.Controls.Add(Me.EspecialCheckBox)
        Me.Controls.Add(Me.LineaPrecio)
        Me.Controls.Add(Me.LineaDto)
        Me.Controls.Add(Me.LineaImporte)
        Me.Controls.Add(Me.LineaImporteNeto)
        Me.Controls.Add(Me.LineaCantidad)
        Me.Controls.Add(Me.LineasRef)
        Me.Controls.Add(Me.BorrarCheckBox)
        Me.Controls.Add(Me.ToggleImage)
        Me.Controls.Add(Me.FooterPanel)
        Me.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LineaDetalleGruposPedidos"
        Me.Size = New System.Drawing.Size(970, 27)
        CType(Me.ToggleImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents LineaPunto As System.Windows.Forms.TextBox
	Friend WithEvents LineaImporteEspecial As System.Windows.Forms.TextBox
	Friend WithEvents LineasResEspecial As System.Windows.Forms.TextBox
	Friend WithEvents LineasRef As System.Windows.Forms.TextBox
	Friend WithEvents EspecialCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents BorrarCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents LineaPrecio As System.Windows.Forms.TextBox
	Friend WithEvents LineaDto As System.Windows.Forms.TextBox
	Friend WithEvents LineaImporte As System.Windows.Forms.TextBox
	Friend WithEvents LineaImporteNeto As System.Windows.Forms.TextBox
	Friend WithEvents LineaCantidad As System.Windows.Forms.TextBox
	Friend WithEvents LineasRes As System.Windows.Forms.TextBox
	Friend WithEvents ToggleImage As System.Windows.Forms.PictureBox
	Friend WithEvents IconImages As System.Windows.Forms.ImageList
    Friend WithEvents Tips As System.Windows.Forms.ToolTip
    Friend WithEvents LineasResParamBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterLayout As System.Windows.Forms.TableLayoutPanel
End Class
End Namespace
