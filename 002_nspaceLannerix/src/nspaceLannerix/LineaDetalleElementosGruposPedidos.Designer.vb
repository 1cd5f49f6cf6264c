Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaDetalleElementosGruposPedidos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineaDetalleElementosGruposPedidos))
        Me.TxtLineaRes = New System.Windows.Forms.TextBox()
        Me.TxtLineaRef = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ChkEspecial = New System.Windows.Forms.CheckBox()
        Me.TxtLineaPrecio = New System.Windows.Forms.TextBox()
        Me.TxtLineaDto = New System.Windows.Forms.TextBox()
        Me.TxtLineaImporte = New System.Windows.Forms.TextBox()
        Me.TxtLineaImporteNeto = New System.Windows.Forms.TextBox()
        Me.TxtLineaCantidad = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtLineaRes
        '
        Me.TxtLineaRes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaRes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineaRes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaRes.ForeColor = System.Drawing.Color.Gray
        Me.TxtLineaRes.Location = New System.Drawing.Point(29, 1)
        Me.TxtLineaRes.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaRes.Name = "txtLineaRes"
        Me.TxtLineaRes.Size = New System.Drawing.Size(417, 21)
        Me.TxtLineaRes.TabIndex = 17
        '
        'TxtLineaRef
        '
        Me.TxtLineaRef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineaRef.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaRef.Location = New System.Drawing.Point(29, 1)
        Me.TxtLineaRef.Name = "txtLineaRef"
        Me.TxtLineaRef.ReadOnly = True
        Me.TxtLineaRef.Size = New System.Drawing.Size(103, 21)
        Me.TxtLineaRef.TabIndex = 16
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(11, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 10)
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'ChkEspecial
        '
        Me.ChkEspecial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkEspecial.AutoSize = True
        Me.ChkEspecial.Enabled = False
        Me.ChkEspecial.Location = New System.Drawing.Point(539, 5)
        Me.ChkEspecial.Name = "chkEspecial"
        Me.ChkEspecial.Size = New System.Drawing.Size(15, 14)
        Me.ChkEspecial.TabIndex = 19
        Me.ChkEspecial.UseVisualStyleBackColor = True
        '
        'TxtLineaPrecio
        '
        Me.TxtLineaPrecio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaPrecio.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineaPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaPrecio.ForeColor = System.Drawing.Color.Gray
        Me.TxtLineaPrecio.Location = New System.Drawing.Point(614, 1)
        Me.TxtLineaPrecio.Name = "txtLineaPrecio"
        Me.TxtLineaPrecio.ReadOnly = True
        Me.TxtLineaPrecio.Size = New System.Drawing.Size(60, 21)
        Me.TxtLineaPrecio.TabIndex = 20
        Me.TxtLineaPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLineaDto
        '
        Me.TxtLineaDto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaDto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineaDto.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaDto.ForeColor = System.Drawing.Color.Gray
        Me.TxtLineaDto.Location = New System.Drawing.Point(674, 1)
        Me.TxtLineaDto.Name = "txtLineaDto"
        Me.TxtLineaDto.ReadOnly = True
        Me.TxtLineaDto.Size = New System.Drawing.Size(30, 21)
        Me.TxtLineaDto.TabIndex = 21
        Me.TxtLineaDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLineaImporte
        '
        Me.TxtLineaImporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaImporte.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineaImporte.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaImporte.ForeColor = System.Drawing.Color.Gray
        Me.TxtLineaImporte.Location = New System.Drawing.Point(704, 1)
        Me.TxtLineaImporte.Name = "txtLineaImporte"
        Me.TxtLineaImporte.ReadOnly = True
        Me.TxtLineaImporte.Size = New System.Drawing.Size(60, 21)
        Me.TxtLineaImporte.TabIndex = 22
        Me.TxtLineaImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLineaImporteNeto
        '
        Me.TxtLineaImporteNeto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaImporteNeto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineaImporteNeto.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaImporteNeto.ForeColor = System.Drawing.Color.Gray
        Me.TxtLineaImporteNeto.Location = New System.Drawing.Point(764, 1)
        Me.TxtLineaImporteNeto.Name = "txtLineaImporteNeto"
        Me.TxtLineaImporteNeto.ReadOnly = True
        Me.TxtLineaImporteNeto.Size = New System.Drawing.Size(60, 21)
        Me.TxtLineaImporteNeto.TabIndex = 23
        Me.TxtLineaImporteNeto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLineaCantidad
        '
        Me.TxtLineaCantidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaCantidad.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineaCantidad.Font = New System.Drawing.Font("Franklin Gothic Book", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaCantidad.ForeColor = System.Drawing.Color.Gray
        Me.TxtLineaCantidad.Location = New System.Drawing.Point(447, 1)
        Me.TxtLineaCantidad.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaCantidad.Name = "txtLineaCantidad"
        Me.TxtLineaCantidad.ReadOnly = True
        Me.TxtLineaCantidad.Size = New System.Drawing.Size(29, 21)
        Me.TxtLineaCantidad.TabIndex = 18
        Me.TxtLineaCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "hole_02.gif")
        '
        'LineaDetalleElementosGruposPedidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TxtLineaRes)
        Me.Controls.Add(Me.TxtLineaRef)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ChkEspecial)
        Me.Controls.Add(Me.TxtLineaPrecio)
        Me.Controls.Add(Me.TxtLineaDto)
        Me.Controls.Add(Me.TxtLineaImporte)
        Me.Controls.Add(Me.TxtLineaImporteNeto)
        Me.Controls.Add(Me.TxtLineaCantidad)
        Me.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LineaDetalleElementosGruposPedidos"
        Me.Size = New System.Drawing.Size(828, 23)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxtLineaRes As TextBox
    Friend WithEvents TxtLineaRef As TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ChkEspecial As System.Windows.Forms.CheckBox
    Friend WithEvents TxtLineaPrecio As TextBox
    Friend WithEvents TxtLineaDto As TextBox
    Friend WithEvents TxtLineaImporte As TextBox
    Friend WithEvents TxtLineaImporteNeto As TextBox
    Friend WithEvents TxtLineaCantidad As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
End Namespace
