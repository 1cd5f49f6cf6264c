Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaDetalleComposicion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineaDetalleComposicion))
        Me.TxtLineasRef = New System.Windows.Forms.TextBox()
        Me.ChkBorrar = New System.Windows.Forms.CheckBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.TxtLineasRes = New System.Windows.Forms.TextBox()
        Me.TxtLineaImporteNeto = New System.Windows.Forms.TextBox()
        Me.ImageList12 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel22 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtLineasRef
        '
        Me.TxtLineasRef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineasRef.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineasRef.Location = New System.Drawing.Point(30, 3)
        Me.TxtLineasRef.MaxLength = 9
        Me.TxtLineasRef.Name = "txtLineasRef"
        Me.TxtLineasRef.ReadOnly = True
        Me.TxtLineasRef.Size = New System.Drawing.Size(140, 21)
        Me.TxtLineasRef.TabIndex = 16
        Me.TxtLineasRef.TabStop = False
        '
        'ChkBorrar
        '
        Me.ChkBorrar.AutoSize = True
        Me.ChkBorrar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkBorrar.Location = New System.Drawing.Point(14, 7)
        Me.ChkBorrar.Name = "chkBorrar"
        Me.ChkBorrar.Size = New System.Drawing.Size(15, 14)
        Me.ChkBorrar.TabIndex = 15
        Me.ChkBorrar.UseVisualStyleBackColor = True
        '
        'PictureBox12
        '
        Me.PictureBox12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox12.Image = My.Resources.Resources.ContraerGrupoProrro
        Me.PictureBox12.Location = New System.Drawing.Point(2, 9)
        Me.PictureBox12.Name = "PictureBox1"
        Me.PictureBox12.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox12.TabIndex = 17
        Me.PictureBox12.TabStop = False
        Me.PictureBox12.Tag = "EXPANDIR"
        '
        'TxtLineasRes
        '
        Me.TxtLineasRes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineasRes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineasRes.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineasRes.Location = New System.Drawing.Point(170, 3)
        Me.TxtLineasRes.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineasRes.Name = "txtLineasRes"
        Me.TxtLineasRes.ReadOnly = True
        Me.TxtLineasRes.Size = New System.Drawing.Size(310, 21)
        Me.TxtLineasRes.TabIndex = 18
        '
        'TxtLineaImporteNeto
        '
        Me.TxtLineaImporteNeto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaImporteNeto.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtLineaImporteNeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaImporteNeto.Location = New System.Drawing.Point(1080, 3)
        Me.TxtLineaImporteNeto.Name = "txtLineaImporteNeto"
        Me.TxtLineaImporteNeto.ReadOnly = True
        Me.TxtLineaImporteNeto.Size = New System.Drawing.Size(60, 21)
        Me.TxtLineaImporteNeto.TabIndex = 19
        Me.TxtLineaImporteNeto.TabStop = False
        Me.TxtLineaImporteNeto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ImageList12
        '
        Me.ImageList12.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList12.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList12.Images.SetKeyName(0, "")
        Me.ImageList12.Images.SetKeyName(1, "")
        '
        'Panel12
        '
        Me.Panel12.AutoSize = True
        Me.Panel12.BackColor = System.Drawing.Color.Silver
        Me.Panel12.Controls.Add(Me.TableLayoutPanel22)
        Me.Panel12.Location = New System.Drawing.Point(0, 25)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel12.Name = "Panel1"
        Me.Panel12.Size = New System.Drawing.Size(58, 16)
        Me.Panel12.TabIndex = 14
        '
        'TableLayoutPanel22
        '
        Me.TableLayoutPanel22.AutoSize = True
        Me.TableLayoutPanel22.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel22.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel22.ColumnCount = 1
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel22.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel22.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel22.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel22.RowCount = 1
        Me.TableLayoutPanel22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel22.Size = New System.Drawing.Size(0, 0)
        Me.TableLayoutPanel22.TabIndex = 0
        '
        'LineaDetalleComposicion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.TxtLineaImporteNeto)
        Me.Controls.Add(Me.TxtLineasRes)
        Me.Controls.Add(Me.TxtLineasRef)
        Me.Controls.Add(Me.ChkBorrar)
        Me.Controls.Add(Me.PictureBox12)
        Me.Controls.Add(Me.Panel12)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LineaDetalleComposicion"
        Me.Size = New System.Drawing.Size(1171, 27)
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtLineasRef As System.Windows.Forms.TextBox
    Friend WithEvents ChkBorrar As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtLineasRes As System.Windows.Forms.TextBox
    Friend WithEvents TxtLineaImporteNeto As System.Windows.Forms.TextBox
    Friend WithEvents ImageList12 As System.Windows.Forms.ImageList
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel22 As System.Windows.Forms.TableLayoutPanel

End Class
End Namespace
