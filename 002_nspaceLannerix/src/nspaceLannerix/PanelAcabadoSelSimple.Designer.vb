Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelAcabadoSelSimple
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
        Me.lblParte = New System.Windows.Forms.Label()
        Me.lblAcabado = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblParte
        '
        Me.lblParte.AutoSize = True
        Me.lblParte.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParte.Location = New System.Drawing.Point(35, 6)
        Me.lblParte.Name = "lblParte"
        Me.lblParte.Size = New System.Drawing.Size(41, 11)
        Me.lblParte.TabIndex = 2
        Me.lblParte.Text = "Parte"
        Me.lblParte.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAcabado
        '
        Me.lblAcabado.AutoSize = True
        Me.lblAcabado.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcabado.Location = New System.Drawing.Point(36, 19)
        Me.lblAcabado.Name = "lblAcabado"
        Me.lblAcabado.Size = New System.Drawing.Size(35, 11)
        Me.lblAcabado.TabIndex = 3
        Me.lblAcabado.Text = "Label3"
        Me.lblAcabado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(3, 4)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(30, 33)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'PanelAcabadoSelSimple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblAcabado)
        Me.Controls.Add(Me.lblParte)
        Me.Name = "PanelAcabadoSelSimple"
        Me.Size = New System.Drawing.Size(83, 42)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblParte As System.Windows.Forms.Label
    Friend WithEvents lblAcabado As System.Windows.Forms.Label

End Class
End Namespace
