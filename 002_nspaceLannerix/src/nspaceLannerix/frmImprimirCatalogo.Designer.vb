Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImprimirCatalogo
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImprimirCatalogo))
        Me.lblPanelMultiple2 = New System.Windows.Forms.Label()
        Me.progressBarPanelMultiple = New System.Windows.Forms.ProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblPorcentaje = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.chkMostrarImagenes = New System.Windows.Forms.CheckBox()
        Me.chkMostrarOcultos = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPanelMultiple2
        '
        Me.lblPanelMultiple2.AutoSize = True
        Me.lblPanelMultiple2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanelMultiple2.Location = New System.Drawing.Point(26, 3)
        Me.lblPanelMultiple2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPanelMultiple2.Name = "lblPanelMultiple2"
        Me.lblPanelMultiple2.Size = New System.Drawing.Size(0, 13)
        Me.lblPanelMultiple2.TabIndex = 0
        '
        'progressBarPanelMultiple
        '
        Me.progressBarPanelMultiple.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.progressBarPanelMultiple.Location = New System.Drawing.Point(27, 18)
        Me.progressBarPanelMultiple.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.progressBarPanelMultiple.Name = "progressBarPanelMultiple"
        Me.progressBarPanelMultiple.Size = New System.Drawing.Size(225, 22)
        Me.progressBarPanelMultiple.TabIndex = 1
        Me.progressBarPanelMultiple.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.lblPorcentaje)
        Me.Panel1.Controls.Add(Me.progressBarPanelMultiple)
        Me.Panel1.Controls.Add(Me.lblPanelMultiple2)
        Me.Panel1.Location = New System.Drawing.Point(-23, -2)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(430, 46)
        Me.Panel1.TabIndex = 57
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = Global.My.Resources.Resources.Logo_Lannerix_Pequeño
        Me.PictureBox2.Location = New System.Drawing.Point(295, 15)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(110, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'lblPorcentaje
        '
        Me.lblPorcentaje.AutoSize = True
        Me.lblPorcentaje.BackColor = System.Drawing.Color.Transparent
        Me.lblPorcentaje.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPorcentaje.Location = New System.Drawing.Point(261, 26)
        Me.lblPorcentaje.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPorcentaje.Name = "lblPorcentaje"
        Me.lblPorcentaje.Size = New System.Drawing.Size(0, 13)
        Me.lblPorcentaje.TabIndex = 0
        Me.lblPorcentaje.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.BackColor = System.Drawing.Color.LightGray
        Me.btnImprimir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.btnImprimir.Image = Global.My.Resources.Resources.Boton_Aceptar
        Me.btnImprimir.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnImprimir.Location = New System.Drawing.Point(320, 131)
        Me.btnImprimir.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(61, 37)
        Me.btnImprimir.TabIndex = 58
        Me.btnImprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnImprimir.UseVisualStyleBackColor = False
        '
        'chkMostrarImagenes
        '
        Me.chkMostrarImagenes.AutoSize = True
        Me.chkMostrarImagenes.Checked = True
        Me.chkMostrarImagenes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMostrarImagenes.Location = New System.Drawing.Point(15, 70)
        Me.chkMostrarImagenes.Name = "chkMostrarImagenes"
        Me.chkMostrarImagenes.Size = New System.Drawing.Size(248, 18)
        Me.chkMostrarImagenes.TabIndex = 59
        Me.chkMostrarImagenes.Text = "Mostrar imágenes de Fabricante/Catalogo"
        Me.chkMostrarImagenes.UseVisualStyleBackColor = True
        '
        'chkMostrarOcultos
        '
        Me.chkMostrarOcultos.AutoSize = True
        Me.chkMostrarOcultos.Location = New System.Drawing.Point(15, 98)
        Me.chkMostrarOcultos.Name = "chkMostrarOcultos"
        Me.chkMostrarOcultos.Size = New System.Drawing.Size(123, 18)
        Me.chkMostrarOcultos.TabIndex = 60
        Me.chkMostrarOcultos.Text = "Mostrar ocultos/alias"
        Me.chkMostrarOcultos.UseVisualStyleBackColor = True
        '
        'frmImprimirCatalogo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(388, 175)
        Me.Controls.Add(Me.chkMostrarOcultos)
        Me.Controls.Add(Me.chkMostrarImagenes)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImprimirCatalogo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Imprimir"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPanelMultiple2 As System.Windows.Forms.Label
    Friend WithEvents progressBarPanelMultiple As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents chkMostrarImagenes As System.Windows.Forms.CheckBox
    Friend WithEvents chkMostrarOcultos As System.Windows.Forms.CheckBox
    Friend WithEvents lblPorcentaje As System.Windows.Forms.Label
End Class
End Namespace
