Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaDetalleComposicionPedidos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineaDetalleComposicionPedidos))
        Me.txtLineaImporteNeto = New System.Windows.Forms.TextBox()
        Me.txtLineasRes = New System.Windows.Forms.TextBox()
        Me.txtLineasRef = New System.Windows.Forms.TextBox()
        Me.chkBorrar = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLineaImporteNeto
        '
        Me.txtLineaImporteNeto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaImporteNeto.BackColor = System.Drawing.Color.Gainsboro
        Me.txtLineaImporteNeto.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaImporteNeto.Location = New System.Drawing.Point(906, 3)
        Me.txtLineaImporteNeto.Name = "txtLineaImporteNeto"
        Me.txtLineaImporteNeto.ReadOnly = True
        Me.txtLineaImporteNeto.Size = New System.Drawing.Size(60, 21)
        Me.txtLineaImporteNeto.TabIndex = 25
        Me.txtLineaImporteNeto.TabStop = False
        Me.txtLineaImporteNeto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineasRes
        '
        Me.txtLineasRes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineasRes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLineasRes.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineasRes.Location = New System.Drawing.Point(170, 3)
        Me.txtLineasRes.Name = "txtLineasRes"
        Me.txtLineasRes.ReadOnly = True
        Me.txtLineasRes.Size = New System.Drawing.Size(254, 21)
        Me.txtLineasRes.TabIndex = 24
        '
        'txtLineasRef
        '
        Me.txtLineasRef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLineasRef.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineasRef.Location = New System.Drawing.Point(29, 3)
        Me.txtLineasRef.MaxLength = 9
        Me.txtLineasRef.Name = "txtLineasRef"
        Me.txtLineasRef.ReadOnly = True
        Me.txtLineasRef.Size = New System.Drawing.Size(140, 21)
        Me.txtLineasRef.TabIndex = 22
        Me.txtLineasRef.TabStop = False
        '
        'chkBorrar
        '
        Me.chkBorrar.AutoSize = True
        Me.chkBorrar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkBorrar.Location = New System.Drawing.Point(14, 7)
        Me.chkBorrar.Name = "chkBorrar"
        Me.chkBorrar.Size = New System.Drawing.Size(15, 14)
        Me.chkBorrar.TabIndex = 21
        Me.chkBorrar.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = My.Resources.Resources.add_gold
        Me.PictureBox1.Location = New System.Drawing.Point(2, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox1.TabIndex = 23
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = "min"
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(58, 16)
        Me.Panel1.TabIndex = 20
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(0, 0)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "wrapped")
        Me.ImageList1.Images.SetKeyName(1, "unwrapped")
        '
        'LineaDetalleComposicionPedidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.txtLineaImporteNeto)
        Me.Controls.Add(Me.txtLineasRes)
        Me.Controls.Add(Me.txtLineasRef)
        Me.Controls.Add(Me.chkBorrar)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LineaDetalleComposicionPedidos"
        Me.Size = New System.Drawing.Size(970, 27)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLineaImporteNeto As System.Windows.Forms.TextBox
    Friend WithEvents txtLineasRes As System.Windows.Forms.TextBox
    Friend WithEvents txtLineasRef As System.Windows.Forms.TextBox
    Friend WithEvents chkBorrar As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
End Namespace
