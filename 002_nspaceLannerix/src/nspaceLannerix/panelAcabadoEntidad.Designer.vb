Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class panelAcabadoEntidad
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
        Me.picAcabado = New System.Windows.Forms.PictureBox()
        Me.lblParte = New System.Windows.Forms.Label()
        Me.lblAcabado = New System.Windows.Forms.Label()
        CType(Me.picAcabado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picAcabado
        '
        Me.picAcabado.BackColor = System.Drawing.Color.White
        Me.picAcabado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picAcabado.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAcabado.Location = New System.Drawing.Point(3, 0)
        Me.picAcabado.Name = "picAcabado"
        Me.picAcabado.Size = New System.Drawing.Size(50, 50)
        Me.picAcabado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAcabado.TabIndex = 0
        Me.picAcabado.TabStop = False
        '
        'lblParte
        '
        Me.lblParte.AutoSize = True
        Me.lblParte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParte.Location = New System.Drawing.Point(2, 50)
        Me.lblParte.Name = "lblParte"
        Me.lblParte.Size = New System.Drawing.Size(38, 13)
        Me.lblParte.TabIndex = 1
        Me.lblParte.Text = "Label1"
        '
        'lblAcabado
        '
        Me.lblAcabado.AutoSize = True
        Me.lblAcabado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcabado.Location = New System.Drawing.Point(2, 63)
        Me.lblAcabado.Name = "lblAcabado"
        Me.lblAcabado.Size = New System.Drawing.Size(38, 13)
        Me.lblAcabado.TabIndex = 2
        Me.lblAcabado.Text = "Label2"
        '
        'panelAcabadoEntidad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.lblAcabado)
        Me.Controls.Add(Me.lblParte)
        Me.Controls.Add(Me.picAcabado)
        Me.Name = "panelAcabadoEntidad"
        Me.Size = New System.Drawing.Size(68, 77)
        CType(Me.picAcabado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picAcabado As System.Windows.Forms.PictureBox
    Friend WithEvents lblParte As System.Windows.Forms.Label
    Friend WithEvents lblAcabado As System.Windows.Forms.Label

End Class
End Namespace
