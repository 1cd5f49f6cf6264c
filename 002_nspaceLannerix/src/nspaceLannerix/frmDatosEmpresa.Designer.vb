Namespace nspaceLannerix
    Partial Class frmDatosEmpresa
        Inherits System.Windows.Forms.Form

        '******************************************************************************************************
        '   Función Dispose.
        '******************************************************************************************************
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer
        Friend WithEvents PictureDialog As System.Windows.Forms.OpenFileDialog
        Friend WithEvents CompanyGroup As System.Windows.Forms.GroupBox
        Friend WithEvents FaxTextBox As System.Windows.Forms.TextBox
        Friend WithEvents PhoneLabel As System.Windows.Forms.Label
        Friend WithEvents OrderPhoneTextBox As System.Windows.Forms.TextBox
        Friend WithEvents WebTextBox As System.Windows.Forms.TextBox
        Friend WithEvents WebLabel As System.Windows.Forms.Label
        Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
        Friend WithEvents EmailLabel As System.Windows.Forms.Label
        Friend WithEvents AddressLabel As System.Windows.Forms.Label
        Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
        Friend WithEvents TaxIdLabel As System.Windows.Forms.Label
        Friend WithEvents TaxIdTextBox As System.Windows.Forms.TextBox
        Friend WithEvents NameLabel As System.Windows.Forms.Label
        Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
        Friend WithEvents TitleLabel As System.Windows.Forms.Label
        Friend WithEvents ToolTips As System.Windows.Forms.ToolTip
        Friend WithEvents AddProvinceButton As System.Windows.Forms.Button
        Friend WithEvents ProvinceComboBox As System.Windows.Forms.ComboBox
        Friend WithEvents ProvinceLabel As System.Windows.Forms.Label
        Friend WithEvents LocalityComboBox As System.Windows.Forms.ComboBox
        Friend WithEvents AddLocalityButton As System.Windows.Forms.Button
        Friend WithEvents LocalityLabel As System.Windows.Forms.Label
        Friend WithEvents DetailsPanel As System.Windows.Forms.Panel
        Friend WithEvents CodeLabel As System.Windows.Forms.Label
        Friend WithEvents LogoBox As System.Windows.Forms.PictureBox
        Friend WithEvents ControlPanel As System.Windows.Forms.Panel
        Friend WithEvents LockUserLabel As System.Windows.Forms.Label
        Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
        Friend WithEvents RemoveImageBox As System.Windows.Forms.PictureBox
        Friend WithEvents CompanyPictureBox As System.Windows.Forms.PictureBox
        Friend WithEvents PhoneCaptionLabel As System.Windows.Forms.Label
        Friend WithEvents FootnoteLabel As System.Windows.Forms.Label
        Friend WithEvents PostalCodeTextBox As System.Windows.Forms.TextBox

        '******************************************************************************************************
        '   Inicializa el formulario.
        '******************************************************************************************************
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosEmpresa))
            Me.PictureDialog = New System.Windows.Forms.OpenFileDialog()
            Me.CompanyGroup = New System.Windows.Forms.GroupBox()
            Me.ControlPanel = New System.Windows.Forms.Panel()
            Me.RemoveImageBox = New System.Windows.Forms.PictureBox()
            Me.CompanyPictureBox = New System.Windows.Forms.PictureBox()
            Me.PhoneCaptionLabel = New System.Windows.Forms.Label()
            Me.PhoneTextBox = New System.Windows.Forms.TextBox()
            Me.PostalCodeTextBox = New System.Windows.Forms.TextBox()
            Me.WebTextBox = New System.Windows.Forms.TextBox()
            Me.TitleLabel = New System.Windows.Forms.Label()
            Me.CodeLabel = New System.Windows.Forms.Label()
            Me.NameTextBox = New System.Windows.Forms.TextBox()
            Me.AddProvinceButton = New System.Windows.Forms.Button()
            Me.NameLabel = New System.Windows.Forms.Label()
            Me.ProvinceComboBox = New System.Windows.Forms.ComboBox()
            Me.TaxIdTextBox = New System.Windows.Forms.TextBox()
            Me.LocalityComboBox = New System.Windows.Forms.ComboBox()
            Me.TaxIdLabel = New System.Windows.Forms.Label()
            Me.AddLocalityButton = New System.Windows.Forms.Button()
            Me.AddressTextBox = New System.Windows.Forms.TextBox()
            Me.LocalityLabel = New System.Windows.Forms.Label()
            Me.AddressLabel = New System.Windows.Forms.Label()
            Me.ProvinceLabel = New System.Windows.Forms.Label()
            Me.EmailLabel = New System.Windows.Forms.Label()
            Me.FaxTextBox = New System.Windows.Forms.TextBox()
            Me.EmailTextBox = New System.Windows.Forms.TextBox()
            Me.PhoneLabel = New System.Windows.Forms.Label()
            Me.WebLabel = New System.Windows.Forms.Label()
            Me.OrderPhoneTextBox = New System.Windows.Forms.TextBox()
            Me.LockUserLabel = New System.Windows.Forms.Label()
            Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
            Me.DetailsPanel = New System.Windows.Forms.Panel()
            Me.LogoBox = New System.Windows.Forms.PictureBox()
            Me.FootnoteLabel = New System.Windows.Forms.Label()
            Me.CompanyGroup.SuspendLayout()
            Me.ControlPanel.SuspendLayout()
            CType(Me.RemoveImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.CompanyPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.DetailsPanel.SuspendLayout()
            CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            'CompanyGroup
            Me.CompanyGroup.Controls.Add(Me.ControlPanel)
            Me.CompanyGroup.Location = New System.Drawing.Point(6, 38)
            Me.CompanyGroup.Name = "GroupBox1"
            Me.CompanyGroup.Size = New System.Drawing.Size(743, 297)
            Me.CompanyGroup.TabIndex = 1
            Me.CompanyGroup.TabStop = False
            Me.CompanyGroup.Text = "Datos generales"
            'ControlPanel
            Me.ControlPanel.Controls.Add(Me.RemoveImageBox)
            Me.ControlPanel.Controls.Add(Me.CompanyPictureBox)
            Me.ControlPanel.Controls.Add(Me.PhoneCaptionLabel)
            Me.ControlPanel.Controls.Add(Me.PhoneTextBox)
            Me.ControlPanel.Controls.Add(Me.PostalCodeTextBox)
            Me.ControlPanel.Controls.Add(Me.WebTextBox)
            Me.ControlPanel.Controls.Add(Me.TitleLabel)
            Me.ControlPanel.Controls.Add(Me.CodeLabel)
            Me.ControlPanel.Controls.Add(Me.NameTextBox)
            Me.ControlPanel.Controls.Add(Me.AddProvinceButton)
            Me.ControlPanel.Controls.Add(Me.NameLabel)
            Me.ControlPanel.Controls.Add(Me.ProvinceComboBox)
            Me.ControlPanel.Controls.Add(Me.TaxIdTextBox)
            Me.ControlPanel.Controls.Add(Me.LocalityComboBox)
            Me.ControlPanel.Controls.Add(Me.TaxIdLabel)
            Me.ControlPanel.Controls.Add(Me.AddLocalityButton)
            Me.ControlPanel.Controls.Add(Me.AddressTextBox)
            Me.ControlPanel.Controls.Add(Me.LocalityLabel)
            Me.ControlPanel.Controls.Add(Me.AddressLabel)
            Me.ControlPanel.Controls.Add(Me.ProvinceLabel)
            Me.ControlPanel.Controls.Add(Me.EmailLabel)
            Me.ControlPanel.Controls.Add(Me.FaxTextBox)
            Me.ControlPanel.Controls.Add(Me.EmailTextBox)
            Me.ControlPanel.Controls.Add(Me.PhoneLabel)
            Me.ControlPanel.Controls.Add(Me.WebLabel)
            Me.ControlPanel.Controls.Add(Me.OrderPhoneTextBox)
            Me.ControlPanel.Location = New System.Drawing.Point(10, 17)
            Me.ControlPanel.Name = "PanelControles"
            Me.ControlPanel.Size = New System.Drawing.Size(726, 271)
            Me.ControlPanel.TabIndex = 0
            'RemoveImageBox
            Me.RemoveImageBox.BackColor = System.Drawing.Color.White
            Me.RemoveImageBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.RemoveImageBox.Cursor = System.Windows.Forms.Cursors.Hand
            Me.RemoveImageBox.Image = Global.My.Resources.ImageDelete
            Me.RemoveImageBox.Location = New System.Drawing.Point(155, 7)
            Me.RemoveImageBox.Name = "imgQuitarImagen"
            Me.RemoveImageBox.Size = New System.Drawing.Size(9, 9)
            Me.RemoveImageBox.TabIndex = 5059
            Me.RemoveImageBox.TabStop = False
            Me.ToolTips.SetToolTip(Me.RemoveImageBox, "Eliminar imagen de la empresa")
            Me.RemoveImageBox.Visible = False
            'CompanyPictureBox
            Me.CompanyPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.CompanyPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
            Me.CompanyPictureBox.Image = Global.My.Resources.ImageEmpresa
            Me.CompanyPictureBox.Location = New System.Drawing.Point(6, 5)
            Me.CompanyPictureBox.Name = "picEmpresa"
            Me.CompanyPictureBox.Size = New System.Drawing.Size(160, 100)
            Me.CompanyPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
            Me.CompanyPictureBox.TabIndex = 92
            Me.CompanyPictureBox.TabStop = False
            Me.CompanyPictureBox.Tag = "Obligatorio"
            Me.ToolTips.SetToolTip(Me.CompanyPictureBox, "Cargar imagen de la empresa")
            'PhoneCaptionLabel
            Me.PhoneCaptionLabel.AutoSize = True
            Me.PhoneCaptionLabel.Location = New System.Drawing.Point(171, 146)
            Me.PhoneCaptionLabel.Name = "Label5"
            Me.PhoneCaptionLabel.Size = New System.Drawing.Size(96, 14)
            Me.PhoneCaptionLabel.TabIndex = 206
            Me.PhoneCaptionLabel.Text = "Dir. emails pedidos:"
            Me.PhoneCaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'PhoneTextBox
            Me.PhoneTextBox.Location = New System.Drawing.Point(300, 139)
            Me.PhoneTextBox.MaxLength = 50
            Me.PhoneTextBox.Name = "txtTelefonoComercial"
            Me.PhoneTextBox.Size = New System.Drawing.Size(164, 22)
            Me.PhoneTextBox.TabIndex = 9
            Me.PhoneTextBox.Tag = "Obligatorio"
            Me.PhoneTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            'PostalCodeTextBox
            Me.PostalCodeTextBox.Location = New System.Drawing.Point(642, 111)
            Me.PostalCodeTextBox.MaxLength = 6
            Me.PostalCodeTextBox.Name = "txtCP"
            Me.PostalCodeTextBox.Size = New System.Drawing.Size(76, 22)
            Me.PostalCodeTextBox.TabIndex = 8
            Me.PostalCodeTextBox.Tag = "Obligatorio"
            Me.PostalCodeTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            'WebTextBox
            Me.WebTextBox.Location = New System.Drawing.Point(300, 243)
            Me.WebTextBox.MaxLength = 200
            Me.WebTextBox.Name = "txtWeb"
            Me.WebTextBox.Size = New System.Drawing.Size(418, 22)
            Me.WebTextBox.TabIndex = 13
            Me.WebTextBox.Tag = "Obligatorio"
            'TitleLabel
            Me.TitleLabel.AutoSize = True
            Me.TitleLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.TitleLabel.Location = New System.Drawing.Point(171, 13)
            Me.TitleLabel.Name = "Label1"
            Me.TitleLabel.Size = New System.Drawing.Size(62, 14)
            Me.TitleLabel.TabIndex = 96
            Me.TitleLabel.Text = "Teléfono 1:"
            Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'CodeLabel
            Me.CodeLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.CodeLabel.Location = New System.Drawing.Point(639, 93)
            Me.CodeLabel.Name = "Label4"
            Me.CodeLabel.Size = New System.Drawing.Size(79, 21)
            Me.CodeLabel.TabIndex = 202
            Me.CodeLabel.Text = "Teléfono 2:"
            Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'NameTextBox
            Me.NameTextBox.Location = New System.Drawing.Point(300, 6)
            Me.NameTextBox.MaxLength = 100
            Me.NameTextBox.Name = "txtNombre"
            Me.NameTextBox.Size = New System.Drawing.Size(418, 22)
            Me.NameTextBox.TabIndex = 1
            Me.NameTextBox.Tag = "Obligatorio"
            'AddProvinceButton
            Me.AddProvinceButton.BackColor = System.Drawing.Color.LightGray
            Me.AddProvinceButton.Cursor = System.Windows.Forms.Cursors.Hand
            Me.AddProvinceButton.Image = Global.My.Resources.add20Icon
            Me.AddProvinceButton.Location = New System.Drawing.Point(607, 87)
            Me.AddProvinceButton.Name = "btnAnadirProvincia"
            Me.AddProvinceButton.Size = New System.Drawing.Size(28, 23)
            Me.AddProvinceButton.TabIndex = 5
            Me.ToolTips.SetToolTip(Me.AddProvinceButton, "Clic para añadir una provincia")
            Me.AddProvinceButton.UseVisualStyleBackColor = False
            'NameLabel
            Me.NameLabel.AutoSize = True
            Me.NameLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.NameLabel.Location = New System.Drawing.Point(171, 38)
            Me.NameLabel.Name = "Label2"
            Me.NameLabel.Size = New System.Drawing.Size(56, 14)
            Me.NameLabel.TabIndex = 98
            Me.NameLabel.Text = "Localidad:"
            Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'ProvinceComboBox
            Me.ProvinceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ProvinceComboBox.Font = New System.Drawing.Font("Arial", 9.0!)
            Me.ProvinceComboBox.Location = New System.Drawing.Point(300, 87)
            Me.ProvinceComboBox.MaxDropDownItems = 10
            Me.ProvinceComboBox.Name = "cmbPro"
            Me.ProvinceComboBox.Size = New System.Drawing.Size(301, 22)
            Me.ProvinceComboBox.TabIndex = 4
            Me.ProvinceComboBox.Tag = "Obligatorio"
            'TaxIdTextBox
            Me.TaxIdTextBox.Location = New System.Drawing.Point(300, 32)
            Me.TaxIdTextBox.MaxLength = 50
            Me.TaxIdTextBox.Name = "txtCIF"
            Me.TaxIdTextBox.Size = New System.Drawing.Size(122, 22)
            Me.TaxIdTextBox.TabIndex = 2
            Me.TaxIdTextBox.Tag = "Obligatorio"
            'LocalityComboBox
            Me.LocalityComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.LocalityComboBox.Font = New System.Drawing.Font("Arial", 9.0!)
            Me.LocalityComboBox.Location = New System.Drawing.Point(300, 112)
            Me.LocalityComboBox.MaxDropDownItems = 10
            Me.LocalityComboBox.Name = "cmbLoc"
            Me.LocalityComboBox.Size = New System.Drawing.Size(301, 22)
            Me.LocalityComboBox.TabIndex = 6
            Me.LocalityComboBox.Tag = "Obligatorio"
            'TaxIdLabel
            Me.TaxIdLabel.AutoSize = True
            Me.TaxIdLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.TaxIdLabel.Location = New System.Drawing.Point(171, 63)
            Me.TaxIdLabel.Name = "Label3"
            Me.TaxIdLabel.Size = New System.Drawing.Size(63, 14)
            Me.TaxIdLabel.TabIndex = 100
            Me.TaxIdLabel.Text = "Provincia:"
            Me.TaxIdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'AddLocalityButton
            Me.AddLocalityButton.BackColor = System.Drawing.Color.LightGray
            Me.AddLocalityButton.Cursor = System.Windows.Forms.Cursors.Hand
            Me.AddLocalityButton.Image = Global.My.Resources.add20Icon
            Me.AddLocalityButton.Location = New System.Drawing.Point(607, 112)
            Me.AddLocalityButton.Name = "btnAnadirLocalidad"
            Me.AddLocalityButton.Size = New System.Drawing.Size(28, 23)
            Me.AddLocalityButton.TabIndex = 7
            Me.ToolTips.SetToolTip(Me.AddLocalityButton, "Clic para añadir una localidad")
            Me.AddLocalityButton.UseVisualStyleBackColor = False
            'AddressTextBox
            Me.AddressTextBox.Location = New System.Drawing.Point(300, 58)
            Me.AddressTextBox.MaxLength = 200
            Me.AddressTextBox.Name = "txtDireccion"
            Me.AddressTextBox.Size = New System.Drawing.Size(418, 22)
            Me.AddressTextBox.TabIndex = 3
            'LocalityLabel
            Me.LocalityLabel.AutoSize = True
            Me.LocalityLabel.Location = New System.Drawing.Point(171, 119)
            Me.LocalityLabel.Name = "lblLocaidad"
            Me.LocalityLabel.Size = New System.Drawing.Size(66, 14)
            Me.LocalityLabel.TabIndex = 113
            Me.LocalityLabel.Text = "Población:"
            Me.LocalityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'AddressLabel
            Me.AddressLabel.AutoSize = True
            Me.AddressLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.AddressLabel.Location = New System.Drawing.Point(171, 198)
            Me.AddressLabel.Name = "Label6"
            Me.AddressLabel.Size = New System.Drawing.Size(28, 14)
            Me.AddressLabel.TabIndex = 101
            Me.AddressLabel.Text = "Localidad:"
            Me.AddressLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'ProvinceLabel
            Me.ProvinceLabel.AutoSize = True
            Me.ProvinceLabel.Location = New System.Drawing.Point(171, 93)
            Me.ProvinceLabel.Name = "lblProvincia"
            Me.ProvinceLabel.Size = New System.Drawing.Size(63, 14)
            Me.ProvinceLabel.TabIndex = 112
            Me.ProvinceLabel.Text = "Teléfono 2:"
            Me.ProvinceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'EmailLabel
            Me.EmailLabel.AutoSize = True
            Me.EmailLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.EmailLabel.Location = New System.Drawing.Point(171, 223)
            Me.EmailLabel.Name = "Label7"
            Me.EmailLabel.Size = New System.Drawing.Size(40, 14)
            Me.EmailLabel.TabIndex = 103
            Me.EmailLabel.Text = "C.P.:"
            Me.EmailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'FaxTextBox
            Me.FaxTextBox.Location = New System.Drawing.Point(300, 191)
            Me.FaxTextBox.MaxLength = 50
            Me.FaxTextBox.Name = "txtFax"
            Me.FaxTextBox.Size = New System.Drawing.Size(164, 22)
            Me.FaxTextBox.TabIndex = 11
            Me.FaxTextBox.Tag = "Obligatorio"
            Me.FaxTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            'EmailTextBox
            Me.EmailTextBox.Location = New System.Drawing.Point(300, 217)
            Me.EmailTextBox.MaxLength = 200
            Me.EmailTextBox.Name = "txtEmail"
            Me.EmailTextBox.Size = New System.Drawing.Size(418, 22)
            Me.EmailTextBox.TabIndex = 12
            Me.EmailTextBox.Tag = "Obligatorio"
            'PhoneLabel
            Me.PhoneLabel.AutoSize = True
            Me.PhoneLabel.Location = New System.Drawing.Point(171, 173)
            Me.PhoneLabel.Name = "lblTelefono"
            Me.PhoneLabel.Size = New System.Drawing.Size(85, 14)
            Me.PhoneLabel.TabIndex = 107
            Me.PhoneLabel.Text = "Email general:"
            Me.PhoneLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'WebLabel
            Me.WebLabel.AutoSize = True
            Me.WebLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.WebLabel.Location = New System.Drawing.Point(171, 250)
            Me.WebLabel.Name = "Label8"
            Me.WebLabel.Size = New System.Drawing.Size(35, 14)
            Me.WebLabel.TabIndex = 105
            Me.WebLabel.Text = "Web:"
            Me.WebLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'OrderPhoneTextBox
            Me.OrderPhoneTextBox.Location = New System.Drawing.Point(300, 165)
            Me.OrderPhoneTextBox.MaxLength = 50
            Me.OrderPhoneTextBox.Name = "txtTelefonoPedidos"
            Me.OrderPhoneTextBox.Size = New System.Drawing.Size(164, 22)
            Me.OrderPhoneTextBox.TabIndex = 10
            Me.OrderPhoneTextBox.Tag = "Obligatorio"
            Me.OrderPhoneTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            'LockUserLabel
            Me.LockUserLabel.ForeColor = System.Drawing.Color.Firebrick
            Me.LockUserLabel.Location = New System.Drawing.Point(248, 17)
            Me.LockUserLabel.Name = "lblUsuarioBloqueo"
            Me.LockUserLabel.Size = New System.Drawing.Size(517, 19)
            Me.LockUserLabel.TabIndex = 81
            'DetailsPanel
            Me.DetailsPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.DetailsPanel.BackColor = System.Drawing.Color.White
            Me.DetailsPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.DetailsPanel.Controls.Add(Me.LockUserLabel)
            Me.DetailsPanel.Controls.Add(Me.LogoBox)
            Me.DetailsPanel.Location = New System.Drawing.Point(-246, -9)
            Me.DetailsPanel.Name = "Panel2"
            Me.DetailsPanel.Size = New System.Drawing.Size(1005, 42)
            Me.DetailsPanel.TabIndex = 78
            'LogoBox
            Me.LogoBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.LogoBox.Image = Global.My.Resources.Logo
            Me.LogoBox.Location = New System.Drawing.Point(884, 14)
            Me.LogoBox.Name = "PictureBox2"
            Me.LogoBox.Size = New System.Drawing.Size(110, 24)
            Me.LogoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.LogoBox.TabIndex = 4
            Me.LogoBox.TabStop = False
            'FootnoteLabel
            Me.FootnoteLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.FootnoteLabel.AutoSize = True
            Me.FootnoteLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FootnoteLabel.ForeColor = System.Drawing.Color.DimGray
            Me.FootnoteLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.FootnoteLabel.Location = New System.Drawing.Point(3, 339)
            Me.FootnoteLabel.Name = "Label9"
            Me.FootnoteLabel.Size = New System.Drawing.Size(216, 13)
            Me.FootnoteLabel.TabIndex = 97
            Me.FootnoteLabel.Text = "Label5"
            Me.FootnoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            'frmDatosEmpresa
            Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            Me.BackColor = System.Drawing.Color.LightGray
            Me.ClientSize = New System.Drawing.Size(754, 359)
            Me.Controls.Add(Me.FootnoteLabel)
            Me.Controls.Add(Me.DetailsPanel)
            Me.Controls.Add(Me.CompanyGroup)
            Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmDatosEmpresa"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Datos de la empresa"
            Me.CompanyGroup.ResumeLayout(False)
            Me.ControlPanel.ResumeLayout(False)
            Me.ControlPanel.PerformLayout()
            CType(Me.RemoveImageBox, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.CompanyPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
            Me.DetailsPanel.ResumeLayout(False)
            Me.DetailsPanel.PerformLayout()
            CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

    End Class
End Namespace
