Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntregasCuenta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntregasCuenta))
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.LockedByLabel = New System.Windows.Forms.Label()
        Me.HeaderImageBox = New System.Windows.Forms.PictureBox()
        Me.ListGroupBox = New System.Windows.Forms.GroupBox()
        Me.AccountTextBox = New System.Windows.Forms.TextBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.AccountListBox = New nspaceLannerix.miListadoECuentas()
        Me.TopPanel.SuspendLayout()
        CType(Me.HeaderImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ListGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopPanel
        '
        Me.TopPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopPanel.BackColor = System.Drawing.Color.White
        Me.TopPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopPanel.Controls.Add(Me.LockedByLabel)
        Me.TopPanel.Controls.Add(Me.HeaderImageBox)
        Me.TopPanel.Location = New System.Drawing.Point(-5, -9)
        Me.TopPanel.Name = "Panel1"
        Me.TopPanel.Size = New System.Drawing.Size(662, 43)
        Me.TopPanel.TabIndex = 14
        '
        'LockedByLabel
        '
        Me.LockedByLabel.ForeColor = System.Drawing.Color.Firebrick
        Me.LockedByLabel.Location = New System.Drawing.Point(11, 20)
        Me.LockedByLabel.Name = "Label9"
        Me.LockedByLabel.Size = New System.Drawing.Size(453, 15)
        Me.LockedByLabel.TabIndex = 35
        '
        'HeaderImageBox
        '
        Me.HeaderImageBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderImageBox.Image = My.Resources.Resources.Log_DeVelraFen4
        Me.HeaderImageBox.Location = New System.Drawing.Point(536, 14)
        Me.HeaderImageBox.Name = "PictureBox2"
        Me.HeaderImageBox.Size = New System.Drawing.Size(110, 24)
        Me.HeaderImageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.HeaderImageBox.TabIndex = 4
        Me.HeaderImageBox.TabStop = False
        '
        'ListGroupBox
        '
        Me.ListGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListGroupBox.Controls.Add(Me.AccountListBox)
        Me.ListGroupBox.Controls.Add(Me.AccountTextBox)
        Me.ListGroupBox.Location = New System.Drawing.Point(5, 38)
        Me.ListGroupBox.Name = "GroupBox2"
        Me.ListGroupBox.Size = New System.Drawing.Size(637, 298)
        Me.ListGroupBox.TabIndex = 15
        Me.ListGroupBox.TabStop = False
        Me.ListGroupBox.Text = "Listado"
        '
        'AccountTextBox
        '
        Me.AccountTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AccountTextBox.Location = New System.Drawing.Point(8, 19)
        Me.AccountTextBox.Name = "txtECuenta"
        Me.AccountTextBox.Size = New System.Drawing.Size(622, 22)
        Me.AccountTextBox.TabIndex = 0
        '
        'HintLabel
        '
        Me.HintLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.ForeColor = System.Drawing.Color.DimGray
        Me.HintLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintLabel.Location = New System.Drawing.Point(5, 345)
        Me.HintLabel.Name = "Label8"
        Me.HintLabel.Size = New System.Drawing.Size(494, 13)
        Me.HintLabel.TabIndex = 100
        Me.HintLabel.Text = "Doble click - seleccionar"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AccountListBox
        '
        Me.AccountListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AccountListBox.ItemHeight = 14
        Me.AccountListBox.Location = New System.Drawing.Point(8, 47)
        Me.AccountListBox.Name = "ltbECuenta"
        Me.AccountListBox.Size = New System.Drawing.Size(622, 242)
        Me.AccountListBox.TabIndex = 1
        '
        'frmEntregasCuenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(646, 367)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.ListGroupBox)
        Me.Controls.Add(Me.TopPanel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(662, 406)
        Me.Name = "frmEntregasCuenta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Entregas a cuenta"
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        CType(Me.HeaderImageBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ListGroupBox.ResumeLayout(False)
        Me.ListGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents LockedByLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderImageBox As System.Windows.Forms.PictureBox
    Friend WithEvents Tips As System.Windows.Forms.ToolTip
    Friend WithEvents ListGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AccountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AccountListBox As miListadoECuentas
    Friend WithEvents HintLabel As System.Windows.Forms.Label
End Class
End Namespace
