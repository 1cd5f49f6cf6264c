Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPresupuestoDuplicado
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPresupuestoDuplicado))
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.UpdateOrderCheckBox = New System.Windows.Forms.CheckBox()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.SeparatorLine = New System.Windows.Forms.PictureBox()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.NewCodeTextBox = New System.Windows.Forms.TextBox()
        Me.NewCodeLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonPanel.SuspendLayout()
        CType(Me.SeparatorLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageLabel.Location = New System.Drawing.Point(15, 43)
        Me.MessageLabel.Name = "lblTexto"
        Me.MessageLabel.Size = New System.Drawing.Size(345, 73)
        Me.MessageLabel.TabIndex = 1
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.PictureBox2)
        Me.HeaderPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.HeaderPanel.Location = New System.Drawing.Point(-15, 0)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(401, 35)
        Me.HeaderPanel.TabIndex = 6
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = Global.My.Resources.Resources.cabecera_LanneRix
        Me.PictureBox2.Location = New System.Drawing.Point(274, 7)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(110, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'UpdateOrderCheckBox
        '
        Me.UpdateOrderCheckBox.Checked = True
        Me.UpdateOrderCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateOrderCheckBox.Location = New System.Drawing.Point(15, 110)
        Me.UpdateOrderCheckBox.Name = "chkActualizarPedido"
        Me.UpdateOrderCheckBox.Size = New System.Drawing.Size(345, 35)
        Me.UpdateOrderCheckBox.TabIndex = 7
        Me.UpdateOrderCheckBox.Text = "Actualizar pedido asociado con el mismo código de presupuesto."
        Me.UpdateOrderCheckBox.Visible = False
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.NewButton)
        Me.ButtonPanel.Controls.Add(Me.SeparatorLine)
        Me.ButtonPanel.Controls.Add(Me.UpdateButton)
        Me.ButtonPanel.Controls.Add(Me.NewCodeTextBox)
        Me.ButtonPanel.Controls.Add(Me.NewCodeLabel)
        Me.ButtonPanel.Location = New System.Drawing.Point(5, 120)
        Me.ButtonPanel.Name = "Panel2"
        Me.ButtonPanel.Size = New System.Drawing.Size(365, 140)
        Me.ButtonPanel.TabIndex = 0
        '
        'NewButton
        '
        Me.NewButton.BackColor = System.Drawing.Color.LightGray
        Me.NewButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NewButton.Location = New System.Drawing.Point(10, 101)
        Me.NewButton.Name = "btnNuevo"
        Me.NewButton.Size = New System.Drawing.Size(345, 34)
        Me.NewButton.TabIndex = 10
        Me.NewButton.Text = "Abandonar y Salir"
        Me.NewButton.UseVisualStyleBackColor = False
        '
        'SeparatorLine
        '
        Me.SeparatorLine.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.SeparatorLine.Location = New System.Drawing.Point(10, 57)
        Me.SeparatorLine.Name = "PictureBox1"
        Me.SeparatorLine.Size = New System.Drawing.Size(345, 1)
        Me.SeparatorLine.TabIndex = 9
        Me.SeparatorLine.TabStop = False
        '
        'UpdateButton
        '
        Me.UpdateButton.BackColor = System.Drawing.Color.LightGray
        Me.UpdateButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UpdateButton.Location = New System.Drawing.Point(10, 12)
        Me.UpdateButton.Name = "btnActualizar"
        Me.UpdateButton.Size = New System.Drawing.Size(345, 34)
        Me.UpdateButton.TabIndex = 8
        Me.UpdateButton.Text = "Actualizar código del presupuesto actual"
        Me.UpdateButton.UseVisualStyleBackColor = False
        '
        'NewCodeTextBox
        '
        Me.NewCodeTextBox.Location = New System.Drawing.Point(105, 72)
        Me.NewCodeTextBox.Name = "txtNuevoCodigo"
        Me.NewCodeTextBox.Size = New System.Drawing.Size(250, 22)
        Me.NewCodeTextBox.TabIndex = 6
        '
        'NewCodeLabel
        '
        Me.NewCodeLabel.Location = New System.Drawing.Point(10, 77)
        Me.NewCodeLabel.Name = "Label1"
        Me.NewCodeLabel.Size = New System.Drawing.Size(125, 23)
        Me.NewCodeLabel.TabIndex = 7
        Me.NewCodeLabel.Text = "Código nuevo:"
        '
        'frmPresupuestoDuplicado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(376, 276)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.UpdateOrderCheckBox)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(382, 304)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(382, 304)
        Me.Name = "frmPresupuestoDuplicado"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Presupuestos duplicados"
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        CType(Me.SeparatorLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents UpdateOrderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents SeparatorLine As System.Windows.Forms.PictureBox
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents NewCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NewCodeLabel As System.Windows.Forms.Label
End Class
End Namespace
