Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaDetalleElementos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineaDetalleElementos))
        Me.TxtLineaRes = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TxtLineaCantidad = New System.Windows.Forms.TextBox()
        Me.TxtLineaImporteNeto = New System.Windows.Forms.TextBox()
        Me.TxtLineaImporte = New System.Windows.Forms.TextBox()
        Me.TxtLineaPrecio = New System.Windows.Forms.TextBox()
        Me.ChkEspecial = New System.Windows.Forms.CheckBox()
        Me.ChkBorrar = New System.Windows.Forms.CheckBox()
        Me.TxtLineaRef = New System.Windows.Forms.TextBox()
        Me.TxtLineaDto = New System.Windows.Forms.TextBox()
        Me.BtnNoActualizar = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TxtLineaResEspecial = New System.Windows.Forms.TextBox()
        Me.TxtLineaIncrementoEspecial = New System.Windows.Forms.TextBox()
        Me.TxtLineaPunto = New System.Windows.Forms.TextBox()
        Me.TxtLineaResParam = New System.Windows.Forms.TextBox()
        Me.TableLayoutElementos1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TxtLineaImportePunto = New System.Windows.Forms.TextBox()
        Me.TxtLineaIncrementoEspecialMoneda = New System.Windows.Forms.TextBox()
        Me.TableLayoutElementos1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLineaRes
        '
        Me.TxtLineaRes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaRes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaRes.Location = New System.Drawing.Point(0, 0)
        Me.TxtLineaRes.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaRes.MaxLength = 250
        Me.TxtLineaRes.Name = "txtLineaRes"
        Me.TxtLineaRes.Size = New System.Drawing.Size(162, 21)
        Me.TxtLineaRes.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "LannerixLogo1.ico")
        Me.ImageList1.Images.SetKeyName(1, "LannerixLogoEnfadado.ico")
        '
        'txtLineaCantidad
        '
        Me.TxtLineaCantidad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaCantidad.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaCantidad.Location = New System.Drawing.Point(382, 0)
        Me.TxtLineaCantidad.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaCantidad.MaxLength = 2
        Me.TxtLineaCantidad.Name = "txtLineaCantidad"
        Me.TxtLineaCantidad.Size = New System.Drawing.Size(30, 21)
        Me.TxtLineaCantidad.TabIndex = 5
        Me.TxtLineaCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaImporteNeto
        '
        Me.TxtLineaImporteNeto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaImporteNeto.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtLineaImporteNeto.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaImporteNeto.Location = New System.Drawing.Point(1073, 3)
        Me.TxtLineaImporteNeto.Name = "txtLineaImporteNeto"
        Me.TxtLineaImporteNeto.ReadOnly = True
        Me.TxtLineaImporteNeto.Size = New System.Drawing.Size(70, 21)
        Me.TxtLineaImporteNeto.TabIndex = 14
        Me.TxtLineaImporteNeto.TabStop = False
        Me.TxtLineaImporteNeto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaImporte
        '
        Me.TxtLineaImporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaImporte.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtLineaImporte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaImporte.Location = New System.Drawing.Point(973, 3)
        Me.TxtLineaImporte.Name = "txtLineaImporte"
        Me.TxtLineaImporte.ReadOnly = True
        Me.TxtLineaImporte.Size = New System.Drawing.Size(70, 21)
        Me.TxtLineaImporte.TabIndex = 12
        Me.TxtLineaImporte.TabStop = False
        Me.TxtLineaImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaPrecio
        '
        Me.TxtLineaPrecio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaPrecio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaPrecio.Location = New System.Drawing.Point(663, 0)
        Me.TxtLineaPrecio.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaPrecio.MaxLength = 9
        Me.TxtLineaPrecio.Name = "txtLineaPrecio"
        Me.TxtLineaPrecio.Size = New System.Drawing.Size(70, 21)
        Me.TxtLineaPrecio.TabIndex = 10
        Me.TxtLineaPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkEspecial
        '
        Me.ChkEspecial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkEspecial.AutoSize = True
        Me.ChkEspecial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.ChkEspecial.Location = New System.Drawing.Point(485, 3)
        Me.ChkEspecial.Name = "chkEspecial"
        Me.ChkEspecial.Size = New System.Drawing.Size(15, 14)
        Me.ChkEspecial.TabIndex = 7
        Me.ChkEspecial.UseVisualStyleBackColor = True
        '
        'chkBorrar
        '
        Me.ChkBorrar.AutoSize = True
        Me.ChkBorrar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChkBorrar.Location = New System.Drawing.Point(14, 7)
        Me.ChkBorrar.Name = "chkBorrar"
        Me.ChkBorrar.Size = New System.Drawing.Size(15, 14)
        Me.ChkBorrar.TabIndex = 0
        Me.ChkBorrar.TabStop = False
        Me.ChkBorrar.UseVisualStyleBackColor = True
        '
        'txtLineaRef
        '
        Me.TxtLineaRef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLineaRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaRef.Location = New System.Drawing.Point(30, 3)
        Me.TxtLineaRef.MaxLength = 9
        Me.TxtLineaRef.Name = "txtLineaRef"
        Me.TxtLineaRef.ReadOnly = True
        Me.TxtLineaRef.Size = New System.Drawing.Size(140, 21)
        Me.TxtLineaRef.TabIndex = 1
        Me.TxtLineaRef.TabStop = False
        '
        'txtLineaDto
        '
        Me.TxtLineaDto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaDto.BackColor = System.Drawing.Color.White
        Me.TxtLineaDto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaDto.Location = New System.Drawing.Point(1043, 3)
        Me.TxtLineaDto.Name = "txtLineaDto"
        Me.TxtLineaDto.Size = New System.Drawing.Size(30, 21)
        Me.TxtLineaDto.TabIndex = 13
        Me.TxtLineaDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnNoActualizar
        '
        Me.BtnNoActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNoActualizar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnNoActualizar.Image = My.Resources.Resources.Icono_No_Actua_neg
        Me.BtnNoActualizar.Location = New System.Drawing.Point(1142, 2)
        Me.BtnNoActualizar.Name = "btnNoActualizar"
        Me.BtnNoActualizar.Size = New System.Drawing.Size(26, 23)
        Me.BtnNoActualizar.TabIndex = 15
        Me.BtnNoActualizar.Tag = "false"
        Me.ToolTip1.SetToolTip(Me.BtnNoActualizar, "Desactivar actualización automática del precio según las tarifas establecidas, haciend" & _
            "o que en los cambios de medida o cantidad el precio no sea recalculado de forma " & _
            "automática")
        Me.BtnNoActualizar.UseVisualStyleBackColor = True
        '
        'txtLineaResEspecial
        '
        Me.TxtLineaResEspecial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaResEspecial.BackColor = System.Drawing.Color.White
        Me.TxtLineaResEspecial.Font = New System.Drawing.Font("Georgia", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaResEspecial.Location = New System.Drawing.Point(272, 0)
        Me.TxtLineaResEspecial.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaResEspecial.MaxLength = 100
        Me.TxtLineaResEspecial.Name = "txtLineaResEspecial"
        Me.TxtLineaResEspecial.Size = New System.Drawing.Size(110, 21)
        Me.TxtLineaResEspecial.TabIndex = 4
        '
        'txtLineaIncrementoEspecial
        '
        Me.TxtLineaIncrementoEspecial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaIncrementoEspecial.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtLineaIncrementoEspecial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaIncrementoEspecial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TxtLineaIncrementoEspecial.Location = New System.Drawing.Point(503, 0)
        Me.TxtLineaIncrementoEspecial.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaIncrementoEspecial.MaxLength = 9
        Me.TxtLineaIncrementoEspecial.Name = "txtLineaIncrementoEspecial"
        Me.TxtLineaIncrementoEspecial.ReadOnly = True
        Me.TxtLineaIncrementoEspecial.Size = New System.Drawing.Size(70, 21)
        Me.TxtLineaIncrementoEspecial.TabIndex = 8
        Me.TxtLineaIncrementoEspecial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaPunto
        '
        Me.TxtLineaPunto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaPunto.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtLineaPunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaPunto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TxtLineaPunto.Location = New System.Drawing.Point(412, 0)
        Me.TxtLineaPunto.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaPunto.MaxLength = 9
        Me.TxtLineaPunto.Name = "txtLineaPunto"
        Me.TxtLineaPunto.ReadOnly = True
        Me.TxtLineaPunto.Size = New System.Drawing.Size(70, 21)
        Me.TxtLineaPunto.TabIndex = 6
        Me.TxtLineaPunto.TabStop = False
        Me.TxtLineaPunto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaResParam
        '
        Me.TxtLineaResParam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaResParam.BackColor = System.Drawing.Color.White
        Me.TxtLineaResParam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaResParam.Location = New System.Drawing.Point(162, 0)
        Me.TxtLineaResParam.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaResParam.MaxLength = 100
        Me.TxtLineaResParam.Name = "txtLineaResParam"
        Me.TxtLineaResParam.Size = New System.Drawing.Size(110, 21)
        Me.TxtLineaResParam.TabIndex = 3
        '
        'TableLayoutElementos1
        '
        Me.TableLayoutElementos1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutElementos1.ColumnCount = 11
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutElementos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutElementos1.Controls.Add(Me.TxtLineaRes, 0, 0)
        Me.TableLayoutElementos1.Controls.Add(Me.TxtLineaResEspecial, 2, 0)
        Me.TableLayoutElementos1.Controls.Add(Me.TxtLineaResParam, 1, 0)
        Me.TableLayoutElementos1.Controls.Add(Me.TxtLineaCantidad, 3, 0)
        Me.TableLayoutElementos1.Controls.Add(Me.TxtLineaPunto, 4, 0)
        Me.TableLayoutElementos1.Controls.Add(Me.ChkEspecial, 5, 0)
        Me.TableLayoutElementos1.Controls.Add(Me.TxtLineaIncrementoEspecial, 6, 0)
        Me.TableLayoutElementos1.Controls.Add(Me.TxtLineaImportePunto, 7, 0)
        Me.TableLayoutElementos1.Controls.Add(Me.TxtLineaIncrementoEspecialMoneda, 10, 0)
        Me.TableLayoutElementos1.Controls.Add(Me.TxtLineaPrecio, 9, 0)
        Me.TableLayoutElementos1.Location = New System.Drawing.Point(170, 3)
        Me.TableLayoutElementos1.Name = "TableLayoutElementos1"
        Me.TableLayoutElementos1.RowCount = 1
        Me.TableLayoutElementos1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 134.0!))
        Me.TableLayoutElementos1.Size = New System.Drawing.Size(803, 22)
        Me.TableLayoutElementos1.TabIndex = 2
        '
        'txtLineaImportePunto
        '
        Me.TxtLineaImportePunto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaImportePunto.BackColor = System.Drawing.Color.White
        Me.TxtLineaImportePunto.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaImportePunto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.TxtLineaImportePunto.Location = New System.Drawing.Point(573, 0)
        Me.TxtLineaImportePunto.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaImportePunto.MaxLength = 9
        Me.TxtLineaImportePunto.Name = "txtLineaImportePunto"
        Me.TxtLineaImportePunto.Size = New System.Drawing.Size(70, 21)
        Me.TxtLineaImportePunto.TabIndex = 9
        Me.TxtLineaImportePunto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaIncrementoEspecialMoneda
        '
        Me.TxtLineaIncrementoEspecialMoneda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLineaIncrementoEspecialMoneda.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtLineaIncrementoEspecialMoneda.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLineaIncrementoEspecialMoneda.Location = New System.Drawing.Point(733, 0)
        Me.TxtLineaIncrementoEspecialMoneda.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtLineaIncrementoEspecialMoneda.MaxLength = 9
        Me.TxtLineaIncrementoEspecialMoneda.Name = "txtLineaIncrementoEspecialMoneda"
        Me.TxtLineaIncrementoEspecialMoneda.ReadOnly = True
        Me.TxtLineaIncrementoEspecialMoneda.Size = New System.Drawing.Size(70, 21)
        Me.TxtLineaIncrementoEspecialMoneda.TabIndex = 11
        Me.TxtLineaIncrementoEspecialMoneda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineaDetalleElementos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.TableLayoutElementos1)
        Me.Controls.Add(Me.TxtLineaRef)
        Me.Controls.Add(Me.BtnNoActualizar)
        Me.Controls.Add(Me.TxtLineaDto)
        Me.Controls.Add(Me.ChkBorrar)
        Me.Controls.Add(Me.TxtLineaImporte)
        Me.Controls.Add(Me.TxtLineaImporteNeto)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LineaDetalleElementos"
        Me.Size = New System.Drawing.Size(1171, 27)
        Me.TableLayoutElementos1.ResumeLayout(False)
        Me.TableLayoutElementos1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtLineaRes As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TxtLineaCantidad As System.Windows.Forms.TextBox
    Friend WithEvents TxtLineaImporteNeto As System.Windows.Forms.TextBox
    Friend WithEvents TxtLineaImporte As System.Windows.Forms.TextBox
    Friend WithEvents ChkEspecial As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBorrar As System.Windows.Forms.CheckBox
    Friend WithEvents TxtLineaRef As System.Windows.Forms.TextBox
    Friend WithEvents TxtLineaDto As System.Windows.Forms.TextBox
    Friend WithEvents BtnNoActualizar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TxtLineaResEspecial As System.Windows.Forms.TextBox
    Friend WithEvents TxtLineaIncrementoEspecial As System.Windows.Forms.TextBox
    Friend WithEvents TxtLineaPrecio As System.Windows.Forms.TextBox
    Friend WithEvents TxtLineaPunto As System.Windows.Forms.TextBox
    Friend WithEvents TxtLineaResParam As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutElementos1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TxtLineaIncrementoEspecialMoneda As System.Windows.Forms.TextBox
    Friend WithEvents TxtLineaImportePunto As System.Windows.Forms.TextBox
End Class
End Namespace
