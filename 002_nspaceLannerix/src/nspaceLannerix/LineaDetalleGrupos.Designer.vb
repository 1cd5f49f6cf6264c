Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaDetalleGrupos
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineaDetalleGrupos))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtLineaRes = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtLineaCantidad = New System.Windows.Forms.TextBox()
        Me.txtLineaImporteNeto = New System.Windows.Forms.TextBox()
        Me.txtLineaImporte = New System.Windows.Forms.TextBox()
        Me.txtLineaDto = New System.Windows.Forms.TextBox()
        Me.txtLineaPrecio = New System.Windows.Forms.TextBox()
        Me.chkBorrar = New System.Windows.Forms.CheckBox()
        Me.chkEspecial = New System.Windows.Forms.CheckBox()
        Me.txtLineaRef = New System.Windows.Forms.TextBox()
        Me.btnNoActualizar = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtLineaIncrementoEspecialMoneda = New System.Windows.Forms.TextBox()
        Me.txtLineaResEspecial = New System.Windows.Forms.TextBox()
        Me.txtLineaIncrementoEspecial = New System.Windows.Forms.TextBox()
        Me.txtLineaPunto = New System.Windows.Forms.TextBox()
        Me.txtLineaResParam = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtLineaImportePunto = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Location = New System.Drawing.Point(119, 26)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(39, 21)
        Me.Panel1.TabIndex = 6
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(0, 0)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'txtLineaRes
        '
        Me.txtLineaRes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaRes.BackColor = System.Drawing.Color.White
        Me.txtLineaRes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaRes.Location = New System.Drawing.Point(0, 0)
        Me.txtLineaRes.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaRes.Name = "txtLineaRes"
        Me.txtLineaRes.Size = New System.Drawing.Size(162, 21)
        Me.txtLineaRes.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "arrowbotfocus.png")
        Me.ImageList1.Images.SetKeyName(1, "arrowtopfocus.png")
        '
        'txtLineaCantidad
        '
        Me.txtLineaCantidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaCantidad.BackColor = System.Drawing.Color.White
        Me.txtLineaCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaCantidad.Location = New System.Drawing.Point(382, 0)
        Me.txtLineaCantidad.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaCantidad.MaxLength = 2
        Me.txtLineaCantidad.Name = "txtLineaCantidad"
        Me.txtLineaCantidad.Size = New System.Drawing.Size(30, 21)
        Me.txtLineaCantidad.TabIndex = 5
        Me.txtLineaCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaImporteNeto
        '
        Me.txtLineaImporteNeto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaImporteNeto.BackColor = System.Drawing.Color.Gainsboro
        Me.txtLineaImporteNeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaImporteNeto.Location = New System.Drawing.Point(1073, 3)
        Me.txtLineaImporteNeto.Name = "txtLineaImporteNeto"
        Me.txtLineaImporteNeto.ReadOnly = True
        Me.txtLineaImporteNeto.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaImporteNeto.TabIndex = 14
        Me.txtLineaImporteNeto.TabStop = False
        Me.txtLineaImporteNeto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaImporte
        '
        Me.txtLineaImporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaImporte.BackColor = System.Drawing.Color.Gainsboro
        Me.txtLineaImporte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaImporte.Location = New System.Drawing.Point(973, 3)
        Me.txtLineaImporte.Name = "txtLineaImporte"
        Me.txtLineaImporte.ReadOnly = True
        Me.txtLineaImporte.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaImporte.TabIndex = 12
        Me.txtLineaImporte.TabStop = False
        Me.txtLineaImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaDto
        '
        Me.txtLineaDto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaDto.BackColor = System.Drawing.Color.White
        Me.txtLineaDto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaDto.Location = New System.Drawing.Point(1043, 3)
        Me.txtLineaDto.Name = "txtLineaDto"
        Me.txtLineaDto.Size = New System.Drawing.Size(30, 21)
        Me.txtLineaDto.TabIndex = 13
        Me.txtLineaDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaPrecio
        '
        Me.txtLineaPrecio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaPrecio.BackColor = System.Drawing.Color.White
        Me.txtLineaPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaPrecio.Location = New System.Drawing.Point(663, 0)
        Me.txtLineaPrecio.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaPrecio.MaxLength = 9
        Me.txtLineaPrecio.Name = "txtLineaPrecio"
        Me.txtLineaPrecio.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaPrecio.TabIndex = 10
        Me.txtLineaPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkBorrar
        '
        Me.chkBorrar.AutoSize = True
        Me.chkBorrar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkBorrar.Location = New System.Drawing.Point(14, 7)
        Me.chkBorrar.Name = "chkBorrar"
        Me.chkBorrar.Size = New System.Drawing.Size(15, 14)
        Me.chkBorrar.TabIndex = 0
        Me.chkBorrar.UseVisualStyleBackColor = True
        '
        'chkEspecial
        '
        Me.chkEspecial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkEspecial.AutoSize = True
        Me.chkEspecial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.chkEspecial.Location = New System.Drawing.Point(485, 3)
        Me.chkEspecial.Name = "chkEspecial"
        Me.chkEspecial.Size = New System.Drawing.Size(15, 14)
        Me.chkEspecial.TabIndex = 7
        Me.chkEspecial.UseVisualStyleBackColor = True
        '
        'txtLineaRef
        '
        Me.txtLineaRef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLineaRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaRef.Location = New System.Drawing.Point(30, 3)
        Me.txtLineaRef.MaxLength = 9
        Me.txtLineaRef.Name = "txtLineaRef"
        Me.txtLineaRef.ReadOnly = True
        Me.txtLineaRef.Size = New System.Drawing.Size(140, 21)
        Me.txtLineaRef.TabIndex = 1
        Me.txtLineaRef.TabStop = False
        '
        'btnNoActualizar
        '
        Me.btnNoActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNoActualizar.BackColor = System.Drawing.Color.Gainsboro
        Me.btnNoActualizar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNoActualizar.Image = My.Resources.Resources.arrowleft
        Me.btnNoActualizar.Location = New System.Drawing.Point(1142, 2)
        Me.btnNoActualizar.Name = "btnNoActualizar"
        Me.btnNoActualizar.Size = New System.Drawing.Size(26, 23)
        Me.btnNoActualizar.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnNoActualizar, "Volver a calcular precio ejecutando la fómula de la ref.")
        Me.btnNoActualizar.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = My.Resources.Resources.NoneB
        Me.PictureBox1.Location = New System.Drawing.Point(2, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = "none"
        '
        'txtLineaIncrementoEspecialMoneda
        '
        Me.txtLineaIncrementoEspecialMoneda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaIncrementoEspecialMoneda.BackColor = System.Drawing.Color.Gainsboro
        Me.txtLineaIncrementoEspecialMoneda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaIncrementoEspecialMoneda.Location = New System.Drawing.Point(733, 0)
        Me.txtLineaIncrementoEspecialMoneda.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaIncrementoEspecialMoneda.MaxLength = 9
        Me.txtLineaIncrementoEspecialMoneda.Name = "txtLineaIncrementoEspecialMoneda"
        Me.txtLineaIncrementoEspecialMoneda.ReadOnly = True
        Me.txtLineaIncrementoEspecialMoneda.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaIncrementoEspecialMoneda.TabIndex = 11
        Me.txtLineaIncrementoEspecialMoneda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtLineaIncrementoEspecialMoneda, "Volver a calcular precio del mueble con la ref. original del catálogo.")
        '
        'txtLineaResEspecial
        '
        Me.txtLineaResEspecial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaResEspecial.BackColor = System.Drawing.Color.White
        Me.txtLineaResEspecial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaResEspecial.Location = New System.Drawing.Point(272, 0)
        Me.txtLineaResEspecial.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaResEspecial.Name = "txtLineaResEspecial"
        Me.txtLineaResEspecial.Size = New System.Drawing.Size(110, 21)
        Me.txtLineaResEspecial.TabIndex = 4
        '
        'txtLineaIncrementoEspecial
        '
        Me.txtLineaIncrementoEspecial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaIncrementoEspecial.BackColor = System.Drawing.Color.LightGray
        Me.txtLineaIncrementoEspecial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaIncrementoEspecial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.txtLineaIncrementoEspecial.Location = New System.Drawing.Point(503, 0)
        Me.txtLineaIncrementoEspecial.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaIncrementoEspecial.MaxLength = 9
        Me.txtLineaIncrementoEspecial.Name = "txtLineaIncrementoEspecial"
        Me.txtLineaIncrementoEspecial.ReadOnly = True
        Me.txtLineaIncrementoEspecial.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaIncrementoEspecial.TabIndex = 8
        Me.txtLineaIncrementoEspecial.TabStop = False
        Me.txtLineaIncrementoEspecial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaPunto
        '
        Me.txtLineaPunto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaPunto.BackColor = System.Drawing.Color.Gainsboro
        Me.txtLineaPunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaPunto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.txtLineaPunto.Location = New System.Drawing.Point(412, 0)
        Me.txtLineaPunto.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaPunto.MaxLength = 9
        Me.txtLineaPunto.Name = "txtLineaPunto"
        Me.txtLineaPunto.ReadOnly = True
        Me.txtLineaPunto.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaPunto.TabIndex = 6
        Me.txtLineaPunto.TabStop = False
        Me.txtLineaPunto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaResParam
        '
        Me.txtLineaResParam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaResParam.BackColor = System.Drawing.Color.White
        Me.txtLineaResParam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaResParam.Location = New System.Drawing.Point(162, 0)
        Me.txtLineaResParam.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaResParam.Name = "txtLineaResParam"
        Me.txtLineaResParam.Size = New System.Drawing.Size(110, 21)
        Me.txtLineaResParam.TabIndex = 3
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 11
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaResParam, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaRes, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaResEspecial, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaImportePunto, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaIncrementoEspecial, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkEspecial, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaCantidad, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaPunto, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaIncrementoEspecialMoneda, 10, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaPrecio, 9, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(170, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 221.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(803, 22)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'txtLineaImportePunto
        '
        Me.txtLineaImportePunto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaImportePunto.BackColor = System.Drawing.Color.White
        Me.txtLineaImportePunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaImportePunto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.txtLineaImportePunto.Location = New System.Drawing.Point(573, 0)
        Me.txtLineaImportePunto.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaImportePunto.MaxLength = 9
        Me.txtLineaImportePunto.Name = "txtLineaImportePunto"
        Me.txtLineaImportePunto.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaImportePunto.TabIndex = 9
        Me.txtLineaImportePunto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineaDetalleGrupos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.btnNoActualizar)
        Me.Controls.Add(Me.txtLineaRef)
        Me.Controls.Add(Me.chkBorrar)
        Me.Controls.Add(Me.txtLineaDto)
        Me.Controls.Add(Me.txtLineaImporte)
        Me.Controls.Add(Me.txtLineaImporteNeto)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LineaDetalleGrupos"
        Me.Size = New System.Drawing.Size(1171, 27)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtLineaRes As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtLineaCantidad As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaImporteNeto As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaImporte As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaDto As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaPrecio As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkBorrar As System.Windows.Forms.CheckBox
    Friend WithEvents chkEspecial As System.Windows.Forms.CheckBox
    Friend WithEvents txtLineaRef As System.Windows.Forms.TextBox
    Friend WithEvents btnNoActualizar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtLineaResEspecial As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaIncrementoEspecial As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaPunto As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaResParam As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtLineaIncrementoEspecialMoneda As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaImportePunto As System.Windows.Forms.TextBox

End Class
End Namespace
