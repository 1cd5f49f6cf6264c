Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class panelPrevImagenes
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
        Me.chkImprimir = New System.Windows.Forms.CheckBox()
        Me.pboxImagen = New System.Windows.Forms.PictureBox()
        Me.lblNombreArchivo = New System.Windows.Forms.Label()
        Me.txtNombrePlano = New System.Windows.Forms.TextBox()
        Me.imgQuitarImagen = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.pboxImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgQuitarImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkImprimir
        '
        Me.chkImprimir.AutoSize = True
        Me.chkImprimir.Location = New System.Drawing.Point(7, 6)
        Me.chkImprimir.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkImprimir.Name = "chkImprimir"
        Me.chkImprimir.Size = New System.Drawing.Size(15, 14)
        Me.chkImprimir.TabIndex = 1
        Me.chkImprimir.UseVisualStyleBackColor = True
        '
        'pboxImagen
        '
        Me.pboxImagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pboxImagen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboxImagen.Location = New System.Drawing.Point(6, 25)
        Me.pboxImagen.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pboxImagen.Name = "pboxImagen"
        Me.pboxImagen.Size = New System.Drawing.Size(190, 190)
        Me.pboxImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pboxImagen.TabIndex = 0
        Me.pboxImagen.TabStop = False
        '
        'lblNombreArchivo
        '
        Me.lblNombreArchivo.AutoSize = True
        Me.lblNombreArchivo.Location = New System.Drawing.Point(3, 219)
        Me.lblNombreArchivo.Name = "lblNombreArchivo"
        Me.lblNombreArchivo.Size = New System.Drawing.Size(0, 13)
        Me.lblNombreArchivo.TabIndex = 2
        '
        'txtNombrePlano
        '
        Me.txtNombrePlano.Location = New System.Drawing.Point(22, 2)
        Me.txtNombrePlano.MaxLength = 100
        Me.txtNombrePlano.Name = "txtNombrePlano"
        Me.txtNombrePlano.Size = New System.Drawing.Size(174, 21)
        Me.txtNombrePlano.TabIndex = 4
        '
        'imgQuitarImagen
        '
        Me.imgQuitarImagen.BackColor = System.Drawing.Color.White
        Me.imgQuitarImagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgQuitarImagen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgQuitarImagen.Image = My.Resources.Resources.iconCerrar
        Me.imgQuitarImagen.Location = New System.Drawing.Point(184, 28)
        Me.imgQuitarImagen.Name = "imgQuitarImagen"
        Me.imgQuitarImagen.Size = New System.Drawing.Size(9, 9)
        Me.imgQuitarImagen.TabIndex = 5060
        Me.imgQuitarImagen.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imgQuitarImagen, "Quitar imagen")
        '
        'panelPrevImagenes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.imgQuitarImagen)
        Me.Controls.Add(Me.txtNombrePlano)
        Me.Controls.Add(Me.lblNombreArchivo)
        Me.Controls.Add(Me.pboxImagen)
        Me.Controls.Add(Me.chkImprimir)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "panelPrevImagenes"
        Me.Size = New System.Drawing.Size(203, 238)
        CType(Me.pboxImagen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgQuitarImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pboxImagen As System.Windows.Forms.PictureBox
    Public WithEvents chkImprimir As System.Windows.Forms.CheckBox
    Friend WithEvents lblNombreArchivo As System.Windows.Forms.Label
    Friend WithEvents txtNombrePlano As System.Windows.Forms.TextBox
    Friend WithEvents imgQuitarImagen As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
End Namespace
