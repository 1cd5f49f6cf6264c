Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrevImagenes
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrevImagenes))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pBoxImagenGrande = New System.Windows.Forms.PictureBox()
        Me.panelImagenGrande = New System.Windows.Forms.Panel()
        Me.btnSeleccionarImagen = New System.Windows.Forms.Button()
        Me.chkSeleccionarTodos = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pBoxImagenGrande, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelImagenGrande.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Location = New System.Drawing.Point(-8, -4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(898, 42)
        Me.Panel2.TabIndex = 79
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = Global.My.Resources.Resources.LannerixLogo
        Me.PictureBox2.Location = New System.Drawing.Point(777, 14)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(110, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.AutoScrollMinSize = New System.Drawing.Size(100, 100)
        Me.FlowLayoutPanel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(4, 72)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(876, 532)
        Me.FlowLayoutPanel1.TabIndex = 85
        '
        'pBoxImagenGrande
        '
        Me.pBoxImagenGrande.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pBoxImagenGrande.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pBoxImagenGrande.Location = New System.Drawing.Point(21, 66)
        Me.pBoxImagenGrande.Name = "pBoxImagenGrande"
        Me.pBoxImagenGrande.Size = New System.Drawing.Size(845, 460)
        Me.pBoxImagenGrande.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pBoxImagenGrande.TabIndex = 86
        Me.pBoxImagenGrande.TabStop = False
        '
        'panelImagenGrande
        '
        Me.panelImagenGrande.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelImagenGrande.BackColor = System.Drawing.Color.LightGray
        Me.panelImagenGrande.Controls.Add(Me.pBoxImagenGrande)
        Me.panelImagenGrande.Location = New System.Drawing.Point(-1, 32)
        Me.panelImagenGrande.Name = "panelImagenGrande"
        Me.panelImagenGrande.Size = New System.Drawing.Size(888, 578)
        Me.panelImagenGrande.TabIndex = 87
        Me.panelImagenGrande.Visible = False
        '
        'btnSeleccionarImagen
        '
        Me.btnSeleccionarImagen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSeleccionarImagen.BackColor = System.Drawing.Color.LightGray
        Me.btnSeleccionarImagen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSeleccionarImagen.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSeleccionarImagen.Image = Global.My.Resources.Resources.diskette
        Me.btnSeleccionarImagen.Location = New System.Drawing.Point(842, 41)
        Me.btnSeleccionarImagen.Name = "btnSeleccionarImagen"
        Me.btnSeleccionarImagen.Size = New System.Drawing.Size(38, 28)
        Me.btnSeleccionarImagen.TabIndex = 88
        Me.btnSeleccionarImagen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnSeleccionarImagen, "Permite añadir una imagen al listado")
        Me.btnSeleccionarImagen.UseVisualStyleBackColor = False
        '
        'chkSeleccionarTodos
        '
        Me.chkSeleccionarTodos.AutoSize = True
        Me.chkSeleccionarTodos.BackColor = System.Drawing.Color.LightGray
        Me.chkSeleccionarTodos.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSeleccionarTodos.Location = New System.Drawing.Point(5, 48)
        Me.chkSeleccionarTodos.Name = "chkSeleccionarTodos"
        Me.chkSeleccionarTodos.Size = New System.Drawing.Size(127, 17)
        Me.chkSeleccionarTodos.TabIndex = 87
        Me.chkSeleccionarTodos.Text = "Seleccionar todos"
        Me.chkSeleccionarTodos.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmPrevImagenes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(885, 609)
        Me.Controls.Add(Me.btnSeleccionarImagen)
        Me.Controls.Add(Me.chkSeleccionarTodos)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.panelImagenGrande)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrevImagenes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Añadir imágenes"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pBoxImagenGrande, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelImagenGrande.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents pBoxImagenGrande As System.Windows.Forms.PictureBox
    Friend WithEvents panelImagenGrande As System.Windows.Forms.Panel
    Friend WithEvents chkSeleccionarTodos As System.Windows.Forms.CheckBox
    Public WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSeleccionarImagen As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
End Namespace
