Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaEntregaCuenta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineaEntregaCuenta))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtLineaImporte = New System.Windows.Forms.TextBox()
        Me.txtLineaFechaEntrega = New System.Windows.Forms.TextBox()
        Me.chkBorrarEntrega = New System.Windows.Forms.CheckBox()
        Me.cmbECuenta = New System.Windows.Forms.ComboBox()
        Me.btnAgregarECuenta = New System.Windows.Forms.Button()
        Me.txtPromocion = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "control-1.gif")
        Me.ImageList1.Images.SetKeyName(1, "control-0.gif")
        '
        'txtLineaImporte
        '
        Me.txtLineaImporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineaImporte.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaImporte.Location = New System.Drawing.Point(1061, 4)
        Me.txtLineaImporte.MaxLength = 9
        Me.txtLineaImporte.Name = "txtLineaImporte"
        Me.txtLineaImporte.Size = New System.Drawing.Size(90, 21)
        Me.txtLineaImporte.TabIndex = 4
        Me.txtLineaImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLineaFechaEntrega
        '
        Me.txtLineaFechaEntrega.BackColor = System.Drawing.Color.White
        Me.txtLineaFechaEntrega.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLineaFechaEntrega.Location = New System.Drawing.Point(36, 4)
        Me.txtLineaFechaEntrega.MaxLength = 10
        Me.txtLineaFechaEntrega.Name = "txtLineaFechaEntrega"
        Me.txtLineaFechaEntrega.Size = New System.Drawing.Size(97, 21)
        Me.txtLineaFechaEntrega.TabIndex = 0
        '
        'chkBorrarEntrega
        '
        Me.chkBorrarEntrega.AutoSize = True
        Me.chkBorrarEntrega.Location = New System.Drawing.Point(12, 9)
        Me.chkBorrarEntrega.Name = "chkBorrarEntrega"
        Me.chkBorrarEntrega.Size = New System.Drawing.Size(15, 14)
        Me.chkBorrarEntrega.TabIndex = 0
        Me.chkBorrarEntrega.UseVisualStyleBackColor = True
        '
        'cmbECuenta
        '
        Me.cmbECuenta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbECuenta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbECuenta.FormattingEnabled = True
        Me.cmbECuenta.Location = New System.Drawing.Point(136, 4)
        Me.cmbECuenta.Name = "cmbECuenta"
        Me.cmbECuenta.Size = New System.Drawing.Size(893, 22)
        Me.cmbECuenta.Sorted = True
        Me.cmbECuenta.TabIndex = 1
        '
        'btnAgregarECuenta
        '
        Me.btnAgregarECuenta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAgregarECuenta.BackColor = System.Drawing.Color.LightGray
        Me.btnAgregarECuenta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAgregarECuenta.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnAgregarECuenta.Image = My.Resources.Resources.add_16
        Me.btnAgregarECuenta.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAgregarECuenta.Location = New System.Drawing.Point(1031, 3)
        Me.btnAgregarECuenta.Name = "btnAgregarECuenta"
        Me.btnAgregarECuenta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAgregarECuenta.Size = New System.Drawing.Size(28, 23)
        Me.btnAgregarECuenta.TabIndex = 3
        Me.btnAgregarECuenta.UseVisualStyleBackColor = False
        '
        'txtPromocion
        '
        Me.txtPromocion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPromocion.BackColor = System.Drawing.Color.White
        Me.txtPromocion.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPromocion.Location = New System.Drawing.Point(136, 4)
        Me.txtPromocion.MaxLength = 100
        Me.txtPromocion.Name = "txtPromocion"
        Me.txtPromocion.ReadOnly = True
        Me.txtPromocion.Size = New System.Drawing.Size(893, 21)
        Me.txtPromocion.TabIndex = 2
        Me.txtPromocion.Visible = False
        '
        'LineaEntregaCuenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.btnAgregarECuenta)
        Me.Controls.Add(Me.cmbECuenta)
        Me.Controls.Add(Me.chkBorrarEntrega)
        Me.Controls.Add(Me.txtLineaFechaEntrega)
        Me.Controls.Add(Me.txtLineaImporte)
        Me.Controls.Add(Me.txtPromocion)
        Me.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "LineaEntregaCuenta"
        Me.Size = New System.Drawing.Size(1154, 29)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtLineaImporte As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaFechaEntrega As System.Windows.Forms.TextBox
    Friend WithEvents chkBorrarEntrega As System.Windows.Forms.CheckBox
    Friend WithEvents cmbECuenta As System.Windows.Forms.ComboBox
    Friend WithEvents btnAgregarECuenta As System.Windows.Forms.Button
    Friend WithEvents txtPromocion As System.Windows.Forms.TextBox

End Class
End Namespace
