Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaDetalleElementosPedidos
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PuntoTextBox = New System.Windows.Forms.TextBox()
        Me.ImporteEspecialTextBox = New System.Windows.Forms.TextBox()
        Me.ResEspecialTextBox = New System.Windows.Forms.TextBox()
        Me.DtoTextBox = New System.Windows.Forms.TextBox()
        Me.RefTextBox = New System.Windows.Forms.TextBox()
        Me.BorrarCheckBox = New System.Windows.Forms.CheckBox()
        Me.EspecialCheckBox = New System.Windows.Forms.CheckBox()
        Me.PrecioTextBox = New System.Windows.Forms.TextBox()
        Me.ImporteTextBox = New System.Windows.Forms.TextBox()
        Me.ImporteNetoTextBox = New System.Windows.Forms.TextBox()
        Me.CantidadTextBox = New System.Windows.Forms.TextBox()
        Me.ResTextBox = New System.Windows.Forms.TextBox()
        Me.ResParamTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'PuntoTextBox
        '
        Me.PuntoTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PuntoTextBox.BackColor = System.Drawing.Color.Gainsboro
        Me.PuntoTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PuntoTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.PuntoTextBox.Location = New System.Drawing.Point(618, 3)
        Me.PuntoTextBox.MaxLength = 9
        Me.PuntoTextBox.Name = "txtLineaPunto"
        Me.PuntoTextBox.ReadOnly = True
        Me.PuntoTextBox.Size = New System.Drawing.Size(60, 21)
        Me.PuntoTextBox.TabIndex = 25
        Me.PuntoTextBox.TabStop = False
        Me.PuntoTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ImporteEspecialTextBox
        '
        Me.ImporteEspecialTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImporteEspecialTextBox.BackColor = System.Drawing.Color.Gainsboro
        Me.ImporteEspecialTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImporteEspecialTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.ImporteEspecialTextBox.Location = New System.Drawing.Point(696, 3)
        Me.ImporteEspecialTextBox.MaxLength = 9
        Me.ImporteEspecialTextBox.Name = "txtLineaImporteEspecial"
        Me.ImporteEspecialTextBox.ReadOnly = True
        Me.ImporteEspecialTextBox.Size = New System.Drawing.Size(60, 21)
        Me.ImporteEspecialTextBox.TabIndex = 22
        Me.ImporteEspecialTextBox.TabStop = False
        Me.ImporteEspecialTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ResEspecialTextBox
        '
        Me.ResEspecialTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResEspecialTextBox.BackColor = System.Drawing.Color.White
        Me.ResEspecialTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResEspecialTextBox.Location = New System.Drawing.Point(508, 3)
        Me.ResEspecialTextBox.Name = "txtLineaResEspecial"
        Me.ResEspecialTextBox.Size = New System.Drawing.Size(80, 21)
        Me.ResEspecialTextBox.TabIndex = 17
        '
        'DtoTextBox
        '
        Me.DtoTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtoTextBox.BackColor = System.Drawing.Color.White
        Me.DtoTextBox.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtoTextBox.Location = New System.Drawing.Point(816, 3)
        Me.DtoTextBox.Name = "txtLineaDto"
        Me.DtoTextBox.Size = New System.Drawing.Size(30, 21)
        Me.DtoTextBox.TabIndex = 21
        Me.DtoTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RefTextBox
        '
        Me.RefTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.RefTextBox.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefTextBox.Location = New System.Drawing.Point(29, 3)
        Me.RefTextBox.MaxLength = 9
        Me.RefTextBox.Name = "txtLineaRef"
        Me.RefTextBox.ReadOnly = True
        Me.RefTextBox.Size = New System.Drawing.Size(140, 21)
        Me.RefTextBox.TabIndex = 15
        Me.RefTextBox.TabStop = False
        '
        'BorrarCheckBox
        '
        Me.BorrarCheckBox.AutoSize = True
        Me.BorrarCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BorrarCheckBox.Location = New System.Drawing.Point(14, 7)
        Me.BorrarCheckBox.Name = "chkBorrar"
        Me.BorrarCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.BorrarCheckBox.TabIndex = 14
        Me.BorrarCheckBox.UseVisualStyleBackColor = True
        '
        'EspecialCheckBox
        '
        Me.EspecialCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EspecialCheckBox.AutoSize = True
        Me.EspecialCheckBox.Location = New System.Drawing.Point(680, 7)
        Me.EspecialCheckBox.Name = "chkEspecial"
        Me.EspecialCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.EspecialCheckBox.TabIndex = 19
        Me.EspecialCheckBox.TabStop = False
        Me.EspecialCheckBox.UseVisualStyleBackColor = True
        '
        'PrecioTextBox
        '
        Me.PrecioTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrecioTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrecioTextBox.Location = New System.Drawing.Point(756, 3)
        Me.PrecioTextBox.MaxLength = 9
        Me.PrecioTextBox.Name = "txtLineaPrecio"
        Me.PrecioTextBox.Size = New System.Drawing.Size(60, 21)
        Me.PrecioTextBox.TabIndex = 20
        Me.PrecioTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ImporteTextBox
        '
        Me.ImporteTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImporteTextBox.BackColor = System.Drawing.Color.Gainsboro
        Me.ImporteTextBox.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImporteTextBox.Location = New System.Drawing.Point(846, 3)
        Me.ImporteTextBox.Name = "txtLineaImporte"
        Me.ImporteTextBox.ReadOnly = True
        Me.ImporteTextBox.Size = New System.Drawing.Size(60, 21)
        Me.ImporteTextBox.TabIndex = 23
        Me.ImporteTextBox.TabStop = False
        Me.ImporteTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ImporteNetoTextBox
        '
        Me.ImporteNetoTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImporteNetoTextBox.BackColor = System.Drawing.Color.Gainsboro
        Me.ImporteNetoTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImporteNetoTextBox.Location = New System.Drawing.Point(906, 3)
        Me.ImporteNetoTextBox.Name = "txtLineaImporteNeto"
        Me.ImporteNetoTextBox.ReadOnly = True
        Me.ImporteNetoTextBox.Size = New System.Drawing.Size(60, 21)
        Me.ImporteNetoTextBox.TabIndex = 24
        Me.ImporteNetoTextBox.TabStop = False
        Me.ImporteNetoTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CantidadTextBox
        '
        Me.CantidadTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CantidadTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CantidadTextBox.Location = New System.Drawing.Point(589, 3)
        Me.CantidadTextBox.MaxLength = 2
        Me.CantidadTextBox.Name = "txtLineaCantidad"
        Me.CantidadTextBox.Size = New System.Drawing.Size(29, 21)
        Me.CantidadTextBox.TabIndex = 18
        Me.CantidadTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ResTextBox
        '
        Me.ResTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResTextBox.Location = New System.Drawing.Point(170, 3)
        Me.ResTextBox.Name = "txtLineaRes"
        Me.ResTextBox.Size = New System.Drawing.Size(254, 21)
        Me.ResTextBox.TabIndex = 16
        '
        'ResParamTextBox
        '
        Me.ResParamTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResParamTextBox.BackColor = System.Drawing.Color.White
        Me.ResParamTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResParamTextBox.Location = New System.Drawing.Point(425, 3)
        Me.ResParamTextBox.Name = "txtLineaResParam"
        Me.ResParamTextBox.Size = New System.Drawing.Size(82, 21)
        Me.ResParamTextBox.TabIndex = 26
        '
        'LineaDetalleElementosPedidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.ResParamTextBox)
        Me.Controls.Add(Me.PuntoTextBox)
        Me.Controls.Add(Me.ImporteEspecialTextBox)
        Me.Controls.Add(Me.ResEspecialTextBox)
        Me.Controls.Add(Me.DtoTextBox)
        Me.Controls.Add(Me.RefTextBox)
        Me.Controls.Add(Me.BorrarCheckBox)
        Me.Controls.Add(Me.EspecialCheckBox)
        Me.Controls.Add(Me.PrecioTextBox)
        Me.Controls.Add(Me.ImporteTextBox)
        Me.Controls.Add(Me.ImporteNetoTextBox)
        Me.Controls.Add(Me.CantidadTextBox)
        Me.Controls.Add(Me.ResTextBox)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LineaDetalleElementosPedidos"
        Me.Size = New System.Drawing.Size(970, 27)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PuntoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ImporteEspecialTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResEspecialTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DtoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RefTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BorrarCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EspecialCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrecioTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ImporteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ImporteNetoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CantidadTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResParamTextBox As System.Windows.Forms.TextBox

End Class
End Namespace
