Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaDetalleElementosGrupos
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineaDetalleElementosGrupos))
        Me.txtLineaPrecio = New System.Windows.Forms.TextBox()
        Me.txtLineaDto = New System.Windows.Forms.TextBox()
        Me.txtLineaImporte = New System.Windows.Forms.TextBox()
        Me.txtLineaImporteNeto = New System.Windows.Forms.TextBox()
        Me.txtLineaCantidad = New System.Windows.Forms.TextBox()
        Me.txtLineaRes = New System.Windows.Forms.TextBox()
        Me.chkEspecial = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtLineaRef = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtLineaPunto = New System.Windows.Forms.TextBox()
        Me.txtLineaIncrementoEspecial = New System.Windows.Forms.TextBox()
        Me.txtLineaIncrementoEspecialMoneda = New System.Windows.Forms.TextBox()
        Me.txtLineaImportePunto = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLineaPrecio
        '
        Me.txtLineaPrecio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaPrecio.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLineaPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaPrecio.ForeColor = System.Drawing.Color.Gray
        Me.txtLineaPrecio.Location = New System.Drawing.Point(663, 0)
        Me.txtLineaPrecio.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaPrecio.Name = "txtLineaPrecio"
        Me.txtLineaPrecio.ReadOnly = True
        Me.txtLineaPrecio.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaPrecio.TabIndex = 4
        Me.txtLineaPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaDto
        '
        Me.txtLineaDto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaDto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLineaDto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaDto.ForeColor = System.Drawing.Color.Gray
        Me.txtLineaDto.Location = New System.Drawing.Point(924, 1)
        Me.txtLineaDto.Name = "txtLineaDto"
        Me.txtLineaDto.ReadOnly = True
        Me.txtLineaDto.Size = New System.Drawing.Size(30, 21)
        Me.txtLineaDto.TabIndex = 5
        Me.txtLineaDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaImporte
        '
        Me.txtLineaImporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaImporte.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLineaImporte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaImporte.ForeColor = System.Drawing.Color.Gray
        Me.txtLineaImporte.Location = New System.Drawing.Point(854, 1)
        Me.txtLineaImporte.Name = "txtLineaImporte"
        Me.txtLineaImporte.ReadOnly = True
        Me.txtLineaImporte.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaImporte.TabIndex = 6
        Me.txtLineaImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaImporteNeto
        '
        Me.txtLineaImporteNeto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaImporteNeto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLineaImporteNeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaImporteNeto.ForeColor = System.Drawing.Color.Gray
        Me.txtLineaImporteNeto.Location = New System.Drawing.Point(954, 1)
        Me.txtLineaImporteNeto.Name = "txtLineaImporteNeto"
        Me.txtLineaImporteNeto.ReadOnly = True
        Me.txtLineaImporteNeto.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaImporteNeto.TabIndex = 7
        Me.txtLineaImporteNeto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaCantidad
        '
        Me.txtLineaCantidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaCantidad.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLineaCantidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaCantidad.ForeColor = System.Drawing.Color.Gray
        Me.txtLineaCantidad.Location = New System.Drawing.Point(382, 0)
        Me.txtLineaCantidad.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaCantidad.Name = "txtLineaCantidad"
        Me.txtLineaCantidad.ReadOnly = True
        Me.txtLineaCantidad.Size = New System.Drawing.Size(30, 21)
        Me.txtLineaCantidad.TabIndex = 2
        Me.txtLineaCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaRes
        '
        Me.txtLineaRes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaRes.BackColor = System.Drawing.Color.White
        Me.txtLineaRes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaRes.ForeColor = System.Drawing.Color.Gray
        Me.txtLineaRes.Location = New System.Drawing.Point(0, 0)
        Me.txtLineaRes.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaRes.Name = "txtLineaRes"
        Me.txtLineaRes.Size = New System.Drawing.Size(382, 21)
        Me.txtLineaRes.TabIndex = 1
        '
        'chkEspecial
        '
        Me.chkEspecial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkEspecial.AutoSize = True
        Me.chkEspecial.Enabled = False
        Me.chkEspecial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.chkEspecial.Location = New System.Drawing.Point(485, 3)
        Me.chkEspecial.Name = "chkEspecial"
        Me.chkEspecial.Size = New System.Drawing.Size(15, 14)
        Me.chkEspecial.TabIndex = 3
        Me.chkEspecial.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(37, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 11)
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Blank.bmp")
        '
        'txtLineaRef
        '
        Me.txtLineaRef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLineaRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaRef.ForeColor = System.Drawing.Color.Gray
        Me.txtLineaRef.Location = New System.Drawing.Point(50, 1)
        Me.txtLineaRef.Name = "txtLineaRef"
        Me.txtLineaRef.ReadOnly = True
        Me.txtLineaRef.Size = New System.Drawing.Size(99, 21)
        Me.txtLineaRef.TabIndex = 0
        Me.txtLineaRef.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 9
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaRes, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaCantidad, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkEspecial, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaPunto, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaIncrementoEspecial, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaImportePunto, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaIncrementoEspecialMoneda, 8, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLineaPrecio, 7, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(51, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(803, 21)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'txtLineaPunto
        '
        Me.txtLineaPunto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaPunto.BackColor = System.Drawing.Color.Gainsboro
        Me.txtLineaPunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaPunto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.txtLineaPunto.Location = New System.Drawing.Point(412, 0)
        Me.txtLineaPunto.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaPunto.Name = "txtLineaPunto"
        Me.txtLineaPunto.ReadOnly = True
        Me.txtLineaPunto.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaPunto.TabIndex = 4
        Me.txtLineaPunto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaIncrementoEspecial
        '
        Me.txtLineaIncrementoEspecial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaIncrementoEspecial.BackColor = System.Drawing.Color.White
        Me.txtLineaIncrementoEspecial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaIncrementoEspecial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.txtLineaIncrementoEspecial.Location = New System.Drawing.Point(503, 0)
        Me.txtLineaIncrementoEspecial.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaIncrementoEspecial.Name = "txtLineaIncrementoEspecial"
        Me.txtLineaIncrementoEspecial.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaIncrementoEspecial.TabIndex = 4
        Me.txtLineaIncrementoEspecial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaImportePunto
        '
        Me.txtLineaImportePunto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaImportePunto.BackColor = System.Drawing.Color.White
        Me.txtLineaImportePunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaImportePunto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.txtLineaImportePunto.Location = New System.Drawing.Point(573, 0)
        Me.txtLineaImportePunto.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaImportePunto.Name = "txtLineaImportePunto"
        Me.txtLineaImportePunto.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaImportePunto.TabIndex = 4
        Me.txtLineaImportePunto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaIncrementoEspecialMoneda
        '
        Me.txtLineaIncrementoEspecialMoneda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaIncrementoEspecialMoneda.BackColor = System.Drawing.Color.White
        Me.txtLineaIncrementoEspecialMoneda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaIncrementoEspecialMoneda.ForeColor = System.Drawing.Color.Gray
        Me.txtLineaIncrementoEspecialMoneda.Location = New System.Drawing.Point(733, 0)
        Me.txtLineaIncrementoEspecialMoneda.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLineaIncrementoEspecialMoneda.Name = "txtLineaIncrementoEspecialMoneda"
        Me.txtLineaIncrementoEspecialMoneda.Size = New System.Drawing.Size(70, 21)
        Me.txtLineaIncrementoEspecialMoneda.TabIndex = 4
        Me.txtLineaIncrementoEspecialMoneda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineaDetalleElementosGrupos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.txtLineaRef)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txtLineaDto)
        Me.Controls.Add(Me.txtLineaImporte)
        Me.Controls.Add(Me.txtLineaImporteNeto)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LineaDetalleElementosGrupos"
        Me.Size = New System.Drawing.Size(1087, 22)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLineaPrecio As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaDto As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaImporte As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaImporteNeto As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaCantidad As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaRes As System.Windows.Forms.TextBox
    Friend WithEvents chkEspecial As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtLineaRef As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtLineaPunto As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaIncrementoEspecial As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaIncrementoEspecialMoneda As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaImportePunto As System.Windows.Forms.TextBox

End Class
End Namespace
