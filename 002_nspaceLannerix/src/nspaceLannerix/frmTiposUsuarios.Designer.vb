Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTiposUsuarios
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTiposUsuarios))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblUsuarioBloqueo = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.txtTipoUsuario = New System.Windows.Forms.TextBox()
        Me.ltbTiposUsuarios = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ltbRestricciones = New System.Windows.Forms.ListBox()
        Me.ltbRestriccionesAsignadas = New System.Windows.Forms.ListBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnAñadir = New System.Windows.Forms.Button()
        Me.btnAñadirTodos = New System.Windows.Forms.Button()
        Me.btnQuitarTodos = New System.Windows.Forms.Button()
        Me.btnQuitar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblUsuarioBloqueo)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Location = New System.Drawing.Point(-8, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(738, 41)
        Me.Panel1.TabIndex = 215
        '
        'lblUsuarioBloqueo
        '
        Me.lblUsuarioBloqueo.ForeColor = System.Drawing.Color.Firebrick
        Me.lblUsuarioBloqueo.Location = New System.Drawing.Point(16, 18)
        Me.lblUsuarioBloqueo.Name = "lblUsuarioBloqueo"
        Me.lblUsuarioBloqueo.Size = New System.Drawing.Size(432, 14)
        Me.lblUsuarioBloqueo.TabIndex = 3
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.logo_pq
        Me.PictureBox2.Location = New System.Drawing.Point(619, 13)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(110, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'txtTipoUsuario
        '
        Me.txtTipoUsuario.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTipoUsuario.Location = New System.Drawing.Point(9, 64)
        Me.txtTipoUsuario.MaxLength = 80
        Me.txtTipoUsuario.Name = "txtTipoUsuario"
        Me.txtTipoUsuario.Size = New System.Drawing.Size(708, 22)
        Me.txtTipoUsuario.TabIndex = 1
        '
        'ltbTiposUsuarios
        '
        Me.ltbTiposUsuarios.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ltbTiposUsuarios.ItemHeight = 14
        Me.ltbTiposUsuarios.Location = New System.Drawing.Point(9, 90)
        Me.ltbTiposUsuarios.Name = "ltbTiposUsuarios"
        Me.ltbTiposUsuarios.Size = New System.Drawing.Size(708, 116)
        Me.ltbTiposUsuarios.Sorted = True
        Me.ltbTiposUsuarios.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 23)
        Me.Label2.TabIndex = 216
        Me.Label2.Text = "Tipo de usuario"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 209)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 23)
        Me.Label1.TabIndex = 217
        Me.Label1.Text = "Restricciones"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ltbRestricciones
        '
        Me.ltbRestricciones.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ltbRestricciones.ItemHeight = 14
        Me.ltbRestricciones.Location = New System.Drawing.Point(9, 229)
        Me.ltbRestricciones.Name = "ltbRestricciones"
        Me.ltbRestricciones.Size = New System.Drawing.Size(328, 270)
        Me.ltbRestricciones.Sorted = True
        Me.ltbRestricciones.TabIndex = 218
        '
        'ltbRestriccionesAsignadas
        '
        Me.ltbRestriccionesAsignadas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ltbRestriccionesAsignadas.ItemHeight = 14
        Me.ltbRestriccionesAsignadas.Location = New System.Drawing.Point(379, 229)
        Me.ltbRestriccionesAsignadas.Name = "ltbRestriccionesAsignadas"
        Me.ltbRestriccionesAsignadas.Size = New System.Drawing.Size(338, 270)
        Me.ltbRestriccionesAsignadas.Sorted = True
        Me.ltbRestriccionesAsignadas.TabIndex = 219
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DimGray
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(7, 511)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(475, 13)
        Me.Label9.TabIndex = 220
        Me.Label9.Text = "RestriC&ciones asignadas"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAñadir
        '
        Me.btnAñadir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAñadir.Image = My.Resources.Resources.playback_play3
        Me.btnAñadir.Location = New System.Drawing.Point(340, 288)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(36, 33)
        Me.btnAñadir.TabIndex = 221
        Me.ToolTip1.SetToolTip(Me.btnAñadir, "Añadir item")
        Me.btnAñadir.UseVisualStyleBackColor = True
        '
        'btnAñadirTodos
        '
        Me.btnAñadirTodos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAñadirTodos.Image = My.Resources.Resources.playback_play2
        Me.btnAñadirTodos.Location = New System.Drawing.Point(340, 322)
        Me.btnAñadirTodos.Name = "btnAñadirTodos"
        Me.btnAñadirTodos.Size = New System.Drawing.Size(36, 33)
        Me.btnAñadirTodos.TabIndex = 222
        Me.ToolTip1.SetToolTip(Me.btnAñadirTodos, "Añadir todos")
        Me.btnAñadirTodos.UseVisualStyleBackColor = True
        '
        'btnQuitarTodos
        '
        Me.btnQuitarTodos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnQuitarTodos.Image = My.Resources.Resources.rewind2
        Me.btnQuitarTodos.Location = New System.Drawing.Point(340, 405)
        Me.btnQuitarTodos.Name = "btnQuitarTodos"
        Me.btnQuitarTodos.Size = New System.Drawing.Size(36, 33)
        Me.btnQuitarTodos.TabIndex = 223
        Me.ToolTip1.SetToolTip(Me.btnQuitarTodos, "Quitar todos")
        Me.btnQuitarTodos.UseVisualStyleBackColor = True
        '
        'btnQuitar
        '
        Me.btnQuitar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnQuitar.Image = My.Resources.Resources.rewind1
        Me.btnQuitar.Location = New System.Drawing.Point(340, 371)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(36, 33)
        Me.btnQuitar.TabIndex = 224
        Me.ToolTip1.SetToolTip(Me.btnQuitar, "Quitar item")
        Me.btnQuitar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(376, 209)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(289, 23)
        Me.Label3.TabIndex = 225
        Me.Label3.Text = "Restricciones VELVIDEX asignadas"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmTiposUsuarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(728, 533)
        Me.Controls.Add(Me.ltbRestriccionesAsignadas)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnQuitar)
        Me.Controls.Add(Me.btnQuitarTodos)
        Me.Controls.Add(Me.btnAñadirTodos)
        Me.Controls.Add(Me.ltbTiposUsuarios)
        Me.Controls.Add(Me.ltbRestricciones)
        Me.Controls.Add(Me.btnAñadir)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTipoUsuario)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(734, 562)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(734, 562)
        Me.Name = "frmTiposUsuarios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tipos de usuarios"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblUsuarioBloqueo As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents txtTipoUsuario As System.Windows.Forms.TextBox
    Friend WithEvents ltbTiposUsuarios As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ltbRestricciones As System.Windows.Forms.ListBox
    Friend WithEvents ltbRestriccionesAsignadas As System.Windows.Forms.ListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnAñadir As System.Windows.Forms.Button
    Friend WithEvents btnAñadirTodos As System.Windows.Forms.Button
    Friend WithEvents btnQuitarTodos As System.Windows.Forms.Button
    Friend WithEvents btnQuitar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
End Namespace
