Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosFabricantes
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosFabricantes))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblUsuarioBloqueo = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PanelControles = New System.Windows.Forms.Panel
        Me.imgQuitarImagen = New System.Windows.Forms.PictureBox
        Me.txtCP = New System.Windows.Forms.TextBox
        Me.picFabricante = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCIF = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnAnadirProvincia = New System.Windows.Forms.Button
        Me.txtDireccion = New System.Windows.Forms.TextBox
        Me.cmbPro = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbLoc = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnAnadirLocalidad = New System.Windows.Forms.Button
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.lblLocaidad = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblProvincia = New System.Windows.Forms.Label
        Me.txtWeb = New System.Windows.Forms.TextBox
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.txtTelefono = New System.Windows.Forms.TextBox
        Me.lblTelefono = New System.Windows.Forms.Label
        Me.lstFabricantes = New System.Windows.Forms.ListView
        Me.columFabricante = New System.Windows.Forms.ColumnHeader
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.PanelControles.SuspendLayout()
        CType(Me.imgQuitarImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFabricante, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Panel1.Location = New System.Drawing.Point(-5, -9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(686, 40)
        Me.Panel1.TabIndex = 55
        '
        'lblUsuarioBloqueo
        '
        Me.lblUsuarioBloqueo.ForeColor = System.Drawing.Color.Firebrick
        Me.lblUsuarioBloqueo.Location = New System.Drawing.Point(10, 19)
        Me.lblUsuarioBloqueo.Name = "lblUsuarioBloqueo"
        Me.lblUsuarioBloqueo.Size = New System.Drawing.Size(535, 14)
        Me.lblUsuarioBloqueo.TabIndex = 58
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.logo_cabecera
        Me.PictureBox2.Location = New System.Drawing.Point(563, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(110, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.LightGray
        Me.GroupBox1.Controls.Add(Me.PanelControles)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 246)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(664, 264)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = ""
        '
        'PanelControles
        '
        Me.PanelControles.Controls.Add(Me.imgQuitarImagen)
        Me.PanelControles.Controls.Add(Me.txtCP)
        Me.PanelControles.Controls.Add(Me.picFabricante)
        Me.PanelControles.Controls.Add(Me.Label1)
        Me.PanelControles.Controls.Add(Me.txtNombre)
        Me.PanelControles.Controls.Add(Me.Label2)
        Me.PanelControles.Controls.Add(Me.Label4)
        Me.PanelControles.Controls.Add(Me.txtCIF)
        Me.PanelControles.Controls.Add(Me.Label3)
        Me.PanelControles.Controls.Add(Me.btnAnadirProvincia)
        Me.PanelControles.Controls.Add(Me.txtDireccion)
        Me.PanelControles.Controls.Add(Me.cmbPro)
        Me.PanelControles.Controls.Add(Me.Label6)
        Me.PanelControles.Controls.Add(Me.cmbLoc)
        Me.PanelControles.Controls.Add(Me.Label7)
        Me.PanelControles.Controls.Add(Me.btnAnadirLocalidad)
        Me.PanelControles.Controls.Add(Me.txtEmail)
        Me.PanelControles.Controls.Add(Me.lblLocaidad)
        Me.PanelControles.Controls.Add(Me.Label8)
        Me.PanelControles.Controls.Add(Me.lblProvincia)
        Me.PanelControles.Controls.Add(Me.txtWeb)
        Me.PanelControles.Controls.Add(Me.txtFax)
        Me.PanelControles.Controls.Add(Me.txtTelefono)
        Me.PanelControles.Controls.Add(Me.lblTelefono)
        Me.PanelControles.Location = New System.Drawing.Point(6, 16)
        Me.PanelControles.Name = "PanelControles"
        Me.PanelControles.Size = New System.Drawing.Size(652, 245)
        Me.PanelControles.TabIndex = 0
        '
        'imgQuitarImagen
        '
        Me.imgQuitarImagen.BackColor = System.Drawing.Color.White
        Me.imgQuitarImagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgQuitarImagen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgQuitarImagen.Image = My.Resources.quitar_imagen
        Me.imgQuitarImagen.Location = New System.Drawing.Point(158, 7)
        Me.imgQuitarImagen.Name = "imgQuitarImagen"
        Me.imgQuitarImagen.Size = New System.Drawing.Size(9, 9)
        Me.imgQuitarImagen.TabIndex = 5060
        Me.imgQuitarImagen.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imgQuitarImagen, "")
        Me.imgQuitarImagen.Visible = False
        '
        'txtCP
        '
        Me.txtCP.Location = New System.Drawing.Point(580, 109)
        Me.txtCP.MaxLength = 9
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Size = New System.Drawing.Size(69, 22)
        Me.txtCP.TabIndex = 8
        Me.txtCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'picFabricante
        '
        Me.picFabricante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFabricante.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFabricante.Image = My.Resources.mtto_predeterminado
        Me.picFabricante.Location = New System.Drawing.Point(5, 4)
        Me.picFabricante.Name = "picFabricante"
        Me.picFabricante.Size = New System.Drawing.Size(165, 95)
        Me.picFabricante.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picFabricante.TabIndex = 185
        Me.picFabricante.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picFabricante, "")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(182, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 14)
        Me.Label1.TabIndex = 186
        Me.Label1.Text = ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(258, 3)
        Me.txtNombre.MaxLength = 100
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(391, 22)
        Me.txtNombre.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(182, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 14)
        Me.Label2.TabIndex = 187
        Me.Label2.Text = ""
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(577, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 21)
        Me.Label4.TabIndex = 200
        Me.Label4.Text = ""
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCIF
        '
        Me.txtCIF.Location = New System.Drawing.Point(257, 29)
        Me.txtCIF.MaxLength = 50
        Me.txtCIF.Name = "txtCIF"
        Me.txtCIF.Size = New System.Drawing.Size(120, 22)
        Me.txtCIF.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(182, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 14)
        Me.Label3.TabIndex = 188
        Me.Label3.Text = ""
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAnadirProvincia
        '
        Me.btnAnadirProvincia.BackColor = System.Drawing.Color.LightGray
        Me.btnAnadirProvincia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnadirProvincia.Image = My.Resources.btn_anadir
        Me.btnAnadirProvincia.Location = New System.Drawing.Point(549, 82)
        Me.btnAnadirProvincia.Name = "btnAnadirProvincia"
        Me.btnAnadirProvincia.Size = New System.Drawing.Size(28, 23)
        Me.btnAnadirProvincia.TabIndex = 5
        Me.btnAnadirProvincia.UseVisualStyleBackColor = False
        '
        'txtDireccion
        '
        Me.txtDireccion.Location = New System.Drawing.Point(257, 55)
        Me.txtDireccion.MaxLength = 200
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(392, 22)
        Me.txtDireccion.TabIndex = 3
        '
        'cmbPro
        '
        Me.cmbPro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPro.Font = New System.Drawing.Font("", 9.0!)
        Me.cmbPro.Location = New System.Drawing.Point(257, 82)
        Me.cmbPro.MaxDropDownItems = 10
        Me.cmbPro.Name = "cmbPro"
        Me.cmbPro.Size = New System.Drawing.Size(288, 22)
        Me.cmbPro.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label6.Location = New System.Drawing.Point(182, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 14)
        Me.Label6.TabIndex = 189
        Me.Label6.Text = ""
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLoc
        '
        Me.cmbLoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoc.Font = New System.Drawing.Font("", 9.0!)
        Me.cmbLoc.Location = New System.Drawing.Point(257, 109)
        Me.cmbLoc.MaxDropDownItems = 10
        Me.cmbLoc.Name = "cmbLoc"
        Me.cmbLoc.Size = New System.Drawing.Size(288, 22)
        Me.cmbLoc.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Location = New System.Drawing.Point(182, 195)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 14)
        Me.Label7.TabIndex = 190
        Me.Label7.Text = ""
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAnadirLocalidad
        '
        Me.btnAnadirLocalidad.BackColor = System.Drawing.Color.LightGray
        Me.btnAnadirLocalidad.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnadirLocalidad.Image = My.Resources.btn_anadir
        Me.btnAnadirLocalidad.Location = New System.Drawing.Point(549, 109)
        Me.btnAnadirLocalidad.Name = "btnAnadirLocalidad"
        Me.btnAnadirLocalidad.Size = New System.Drawing.Size(28, 23)
        Me.btnAnadirLocalidad.TabIndex = 7
        Me.btnAnadirLocalidad.UseVisualStyleBackColor = False
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(257, 188)
        Me.txtEmail.MaxLength = 200
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(392, 22)
        Me.txtEmail.TabIndex = 11
        '
        'lblLocaidad
        '
        Me.lblLocaidad.AutoSize = True
        Me.lblLocaidad.Location = New System.Drawing.Point(182, 115)
        Me.lblLocaidad.Name = "lblLocaidad"
        Me.lblLocaidad.Size = New System.Drawing.Size(66, 14)
        Me.lblLocaidad.TabIndex = 198
        Me.lblLocaidad.Text = ""
        Me.lblLocaidad.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Location = New System.Drawing.Point(182, 222)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 14)
        Me.Label8.TabIndex = 191
        Me.Label8.Text = ""
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProvincia
        '
        Me.lblProvincia.AutoSize = True
        Me.lblProvincia.Location = New System.Drawing.Point(182, 89)
        Me.lblProvincia.Name = "lblProvincia"
        Me.lblProvincia.Size = New System.Drawing.Size(63, 14)
        Me.lblProvincia.TabIndex = 197
        Me.lblProvincia.Text = ""
        Me.lblProvincia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWeb
        '
        Me.txtWeb.Location = New System.Drawing.Point(257, 214)
        Me.txtWeb.MaxLength = 200
        Me.txtWeb.Name = "txtWeb"
        Me.txtWeb.Size = New System.Drawing.Size(392, 22)
        Me.txtWeb.TabIndex = 12
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(257, 161)
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(126, 22)
        Me.txtFax.TabIndex = 10
        Me.txtFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(257, 135)
        Me.txtTelefono.MaxLength = 50
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(126, 22)
        Me.txtTelefono.TabIndex = 9
        Me.txtTelefono.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTelefono
        '
        Me.lblTelefono.AutoSize = True
        Me.lblTelefono.Location = New System.Drawing.Point(182, 143)
        Me.lblTelefono.Name = "lblTelefono"
        Me.lblTelefono.Size = New System.Drawing.Size(60, 14)
        Me.lblTelefono.TabIndex = 192
        Me.lblTelefono.Text = ""
        Me.lblTelefono.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstFabricantes
        '
        Me.lstFabricantes.AllowColumnReorder = True
        Me.lstFabricantes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstFabricantes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columFabricante})
        Me.lstFabricantes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstFabricantes.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFabricantes.FullRowSelect = True
        Me.lstFabricantes.GridLines = True
        Me.lstFabricantes.HideSelection = False
        Me.lstFabricantes.Location = New System.Drawing.Point(6, 38)
        Me.lstFabricantes.MultiSelect = False
        Me.lstFabricantes.Name = "lstFabricantes"
        Me.lstFabricantes.Size = New System.Drawing.Size(665, 203)
        Me.lstFabricantes.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstFabricantes.TabIndex = 1
        Me.lstFabricantes.UseCompatibleStateImageBehavior = False
        Me.lstFabricantes.View = System.Windows.Forms.View.Details
        '
        'columFabricante
        '
        Me.columFabricante.Text = ""
        Me.columFabricante.Width = 622
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DimGray
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(7, 514)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(216, 13)
        Me.Label9.TabIndex = 98
        Me.Label9.Text = ""
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmDatosFabricantes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(677, 534)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lstFabricantes)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatosFabricantes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.PanelControles.ResumeLayout(False)
        Me.PanelControles.PerformLayout()
        CType(Me.imgQuitarImagen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFabricante, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAnadirProvincia As System.Windows.Forms.Button
    Friend WithEvents cmbPro As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLoc As System.Windows.Forms.ComboBox
    Friend WithEvents btnAnadirLocalidad As System.Windows.Forms.Button
    Friend WithEvents lblLocaidad As System.Windows.Forms.Label
    Friend WithEvents lblProvincia As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents lblTelefono As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents txtWeb As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDireccion As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCIF As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstFabricantes As System.Windows.Forms.ListView
    Friend WithEvents columFabricante As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents picFabricante As System.Windows.Forms.PictureBox
    Friend WithEvents txtCP As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelControles As System.Windows.Forms.Panel
    Friend WithEvents lblUsuarioBloqueo As System.Windows.Forms.Label
    Friend WithEvents imgQuitarImagen As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
#End Region

End Class
End Namespace
