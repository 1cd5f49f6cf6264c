Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfiguracion))
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.TabPageLanguage = New System.Windows.Forms.TabPage()
        Me.PanelFields = New System.Windows.Forms.Panel()
        Me.CheckedListLanguages = New System.Windows.Forms.CheckedListBox()
        Me.LabelLanguageHint = New System.Windows.Forms.Label()
        Me.TabPageFields = New System.Windows.Forms.TabPage()
        Me.ProgressBarTask = New System.Windows.Forms.ProgressBar()
        Me.ButtonCompactData = New System.Windows.Forms.Button()
        Me.GroupBoxFields = New System.Windows.Forms.GroupBox()
        Me.CheckNotes = New System.Windows.Forms.CheckBox()
        Me.CheckPaymentMethod = New System.Windows.Forms.CheckBox()
        Me.CheckShippingMethod = New System.Windows.Forms.CheckBox()
        Me.CheckShippingCity = New System.Windows.Forms.CheckBox()
        Me.CheckShippingProvince = New System.Windows.Forms.CheckBox()
        Me.CheckShippingPostalCode = New System.Windows.Forms.CheckBox()
        Me.CheckShippingAddress = New System.Windows.Forms.CheckBox()
        Me.CheckEmail = New System.Windows.Forms.CheckBox()
        Me.CheckMobilePhone = New System.Windows.Forms.CheckBox()
        Me.CheckPhone = New System.Windows.Forms.CheckBox()
        Me.CheckCity = New System.Windows.Forms.CheckBox()
        Me.CheckProvince = New System.Windows.Forms.CheckBox()
        Me.CheckPostalCode = New System.Windows.Forms.CheckBox()
        Me.CheckAddress = New System.Windows.Forms.CheckBox()
        Me.CheckDni = New System.Windows.Forms.CheckBox()
        Me.CheckSurnames = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSecond = New System.Windows.Forms.CheckBox()
        Me.CheckBoxFirst = New System.Windows.Forms.CheckBox()
        Me.CheckIntegersOnly = New System.Windows.Forms.CheckBox()
        Me.CheckConnectionType = New System.Windows.Forms.CheckBox()
        Me.ButtonUsers = New System.Windows.Forms.Button()
        Me.TabPageAbout = New System.Windows.Forms.TabPage()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.LinkLabelWebsite = New System.Windows.Forms.LinkLabel()
        Me.LabelAboutHeading = New System.Windows.Forms.Label()
        Me.LabelCompany = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.LabelCopyright = New System.Windows.Forms.Label()
        Me.LabelAboutTitle = New System.Windows.Forms.Label()
        Me.PanelLanguage = New System.Windows.Forms.Panel()
        Me.PictureBoxBanner = New System.Windows.Forms.PictureBox()
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileChooser = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControlMain.SuspendLayout()
        Me.TabPageLanguage.SuspendLayout()
        Me.PanelFields.SuspendLayout()
        Me.TabPageFields.SuspendLayout()
        Me.GroupBoxFields.SuspendLayout()
        Me.TabPageAbout.SuspendLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLanguage.SuspendLayout()
        CType(Me.PictureBoxBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControlMain
        '
        Me.TabControlMain.Controls.Add(Me.TabPageLanguage)
        Me.TabControlMain.Controls.Add(Me.TabPageFields)
        Me.TabControlMain.Controls.Add(Me.TabPageAbout)
        Me.TabControlMain.Location = New System.Drawing.Point(2, 35)
        Me.TabControlMain.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TabControlMain.Name = "TabControl1"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(454, 446)
        Me.TabControlMain.TabIndex = 0
        '
        'TabPageLanguage
        '
        Me.TabPageLanguage.BackColor = System.Drawing.Color.LightGray
        Me.TabPageLanguage.Controls.Add(Me.PanelFields)
        Me.TabPageLanguage.Controls.Add(Me.LabelLanguageHint)
        Me.TabPageLanguage.Location = New System.Drawing.Point(4, 23)
        Me.TabPageLanguage.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TabPageLanguage.Name = "TabPage1"
        Me.TabPageLanguage.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TabPageLanguage.Size = New System.Drawing.Size(446, 419)
        Me.TabPageLanguage.TabIndex = 0
        Me.TabPageLanguage.Text = "Idioma"
        '
        'PanelFields
        '
        Me.PanelFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelFields.Controls.Add(Me.CheckedListLanguages)
        Me.PanelFields.Location = New System.Drawing.Point(9, 27)
        Me.PanelFields.Name = "Panel1"
        Me.PanelFields.Size = New System.Drawing.Size(430, 386)
        Me.PanelFields.TabIndex = 2
        '
        'CheckedListLanguages
        '
        Me.CheckedListLanguages.BackColor = System.Drawing.Color.White
        Me.CheckedListLanguages.CheckOnClick = True
        Me.CheckedListLanguages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListLanguages.FormattingEnabled = True
        Me.CheckedListLanguages.Location = New System.Drawing.Point(0, 0)
        Me.CheckedListLanguages.Name = "clbIdiomas"
        Me.CheckedListLanguages.Size = New System.Drawing.Size(430, 378)
        Me.CheckedListLanguages.TabIndex = 0
        '
        'LabelLanguageHint
        '
        Me.LabelLanguageHint.AutoSize = True
        Me.LabelLanguageHint.Location = New System.Drawing.Point(6, 10)
        Me.LabelLanguageHint.Name = "Label1"
        Me.LabelLanguageHint.Size = New System.Drawing.Size(133, 14)
        Me.LabelLanguageHint.TabIndex = 1
        Me.LabelLanguageHint.Text = "Seleccionar un idioma"
        '
        'TabPageFields
        '
        Me.TabPageFields.BackColor = System.Drawing.Color.LightGray
        Me.TabPageFields.Controls.Add(Me.ProgressBarTask)
        Me.TabPageFields.Controls.Add(Me.ButtonCompactData)
        Me.TabPageFields.Controls.Add(Me.GroupBoxFields)
        Me.TabPageFields.Controls.Add(Me.CheckIntegersOnly)
        Me.TabPageFields.Controls.Add(Me.CheckConnectionType)
        Me.TabPageFields.Controls.Add(Me.ButtonUsers)
        Me.TabPageFields.Location = New System.Drawing.Point(4, 23)
        Me.TabPageFields.Name = "TabPage4"
        Me.TabPageFields.Size = New System.Drawing.Size(446, 419)
        Me.TabPageFields.TabIndex = 3
        Me.TabPageFields.Text = "Opciones"
        '
        'ProgressBarTask
        '
        Me.ProgressBarTask.Location = New System.Drawing.Point(356, 387)
        Me.ProgressBarTask.Name = "ProgressBar1"
        Me.ProgressBarTask.Size = New System.Drawing.Size(71, 16)
        Me.ProgressBarTask.TabIndex = 16
        Me.ProgressBarTask.Visible = False
        '
        'ButtonCompactData
        '
        Me.ButtonCompactData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonCompactData.Location = New System.Drawing.Point(6, 379)
        Me.ButtonCompactData.Name = "btnCompactarDatos"
        Me.ButtonCompactData.Size = New System.Drawing.Size(430, 31)
        Me.ButtonCompactData.TabIndex = 15
        Me.ButtonCompactData.Text = "Compactar datos"
        Me.ButtonCompactData.UseVisualStyleBackColor = True
        Me.ButtonCompactData.Visible = False
        '
        'GroupBoxFields
        '
        Me.GroupBoxFields.Controls.Add(Me.CheckNotes)
        Me.GroupBoxFields.Controls.Add(Me.CheckPaymentMethod)
        Me.GroupBoxFields.Controls.Add(Me.CheckShippingMethod)
        Me.GroupBoxFields.Controls.Add(Me.CheckShippingCity)
        Me.GroupBoxFields.Controls.Add(Me.CheckShippingProvince)
        Me.GroupBoxFields.Controls.Add(Me.CheckShippingPostalCode)
        Me.GroupBoxFields.Controls.Add(Me.CheckShippingAddress)
        Me.GroupBoxFields.Controls.Add(Me.CheckEmail)
        Me.GroupBoxFields.Controls.Add(Me.CheckMobilePhone)
        Me.GroupBoxFields.Controls.Add(Me.CheckPhone)
        Me.GroupBoxFields.Controls.Add(Me.CheckCity)
        Me.GroupBoxFields.Controls.Add(Me.CheckProvince)
        Me.GroupBoxFields.Controls.Add(Me.CheckPostalCode)
        Me.GroupBoxFields.Controls.Add(Me.CheckAddress)
        Me.GroupBoxFields.Controls.Add(Me.CheckDni)
        Me.GroupBoxFields.Controls.Add(Me.CheckSurnames)
        Me.GroupBoxFields.Controls.Add(Me.CheckBoxSecond)
        Me.GroupBoxFields.Controls.Add(Me.CheckBoxFirst)
        Me.GroupBoxFields.Location = New System.Drawing.Point(15, 106)
        Me.GroupBoxFields.Name = "GroupBox1"
        Me.GroupBoxFields.Size = New System.Drawing.Size(416, 223)
        Me.GroupBoxFields.TabIndex = 4
        Me.GroupBoxFields.TabStop = False
        Me.GroupBoxFields.Text = "Opciones generales"
        '
        'CheckNotes
        '
        Me.CheckNotes.AutoSize = True
        Me.CheckNotes.Location = New System.Drawing.Point(179, 188)
        Me.CheckNotes.Name = "chkObservaciones"
        Me.CheckNotes.Size = New System.Drawing.Size(119, 18)
        Me.CheckNotes.TabIndex = 18
        Me.CheckNotes.Tag = "Observaciones"
        Me.CheckNotes.Text = "Observaciones"
        Me.CheckNotes.UseVisualStyleBackColor = True
        '
        'CheckPaymentMethod
        '
        Me.CheckPaymentMethod.AutoSize = True
        Me.CheckPaymentMethod.Location = New System.Drawing.Point(179, 170)
        Me.CheckPaymentMethod.Name = "chkFormaPago"
        Me.CheckPaymentMethod.Size = New System.Drawing.Size(121, 18)
        Me.CheckPaymentMethod.TabIndex = 17
        Me.CheckPaymentMethod.Tag = "FormaPago"
        Me.CheckPaymentMethod.Text = "Forma de Pago"
        Me.CheckPaymentMethod.UseVisualStyleBackColor = True
        '
        'CheckShippingMethod
        '
        Me.CheckShippingMethod.AutoSize = True
        Me.CheckShippingMethod.Location = New System.Drawing.Point(179, 152)
        Me.CheckShippingMethod.Name = "chkFormaEnvio"
        Me.CheckShippingMethod.Size = New System.Drawing.Size(123, 18)
        Me.CheckShippingMethod.TabIndex = 16
        Me.CheckShippingMethod.Tag = "FormaEnvio"
        Me.CheckShippingMethod.Text = "Forma de Envío"
        Me.CheckShippingMethod.UseVisualStyleBackColor = True
        '
        'CheckShippingCity
        '
        Me.CheckShippingCity.AutoSize = True
        Me.CheckShippingCity.Location = New System.Drawing.Point(179, 134)
        Me.CheckShippingCity.Name = "chkLocalidadEnvio"
        Me.CheckShippingCity.Size = New System.Drawing.Size(123, 18)
        Me.CheckShippingCity.TabIndex = 15
        Me.CheckShippingCity.Tag = "LocalidadEnvio"
        Me.CheckShippingCity.Text = "Localidad de Envío"
        Me.CheckShippingCity.UseVisualStyleBackColor = True
        '
        'CheckShippingProvince
        '
        Me.CheckShippingProvince.AutoSize = True
        Me.CheckShippingProvince.Location = New System.Drawing.Point(179, 116)
        Me.CheckShippingProvince.Name = "chkProvinciaEnvio"
        Me.CheckShippingProvince.Size = New System.Drawing.Size(120, 18)
        Me.CheckShippingProvince.TabIndex = 14
        Me.CheckShippingProvince.Tag = "ProvinciaEnvio"
        Me.CheckShippingProvince.Text = "Provincia de Envío"
        Me.CheckShippingProvince.UseVisualStyleBackColor = True
        '
        'CheckShippingPostalCode
        '
        Me.CheckShippingPostalCode.AutoSize = True
        Me.CheckShippingPostalCode.Location = New System.Drawing.Point(179, 98)
        Me.CheckShippingPostalCode.Name = "chkCPEnvio"
        Me.CheckShippingPostalCode.Size = New System.Drawing.Size(81, 18)
        Me.CheckShippingPostalCode.TabIndex = 12
        Me.CheckShippingPostalCode.Tag = "CPEnvio"
        Me.CheckShippingPostalCode.Text = "CP de Envío"
        Me.CheckShippingPostalCode.UseVisualStyleBackColor = True
        '
        'CheckShippingAddress
        '
        Me.CheckShippingAddress.AutoSize = True
        Me.CheckShippingAddress.Location = New System.Drawing.Point(179, 80)
        Me.CheckShippingAddress.Name = "chkDirEnvio"
        Me.CheckShippingAddress.Size = New System.Drawing.Size(140, 18)
        Me.CheckShippingAddress.TabIndex = 11
        Me.CheckShippingAddress.Tag = "DireccionEnvio"
        Me.CheckShippingAddress.Text = "Dirección de Envío"
        Me.CheckShippingAddress.UseVisualStyleBackColor = True
        '
        'CheckEmail
        '
        Me.CheckEmail.AutoSize = True
        Me.CheckEmail.Location = New System.Drawing.Point(179, 62)
        Me.CheckEmail.Name = "chkEmail"
        Me.CheckEmail.Size = New System.Drawing.Size(59, 18)
        Me.CheckEmail.TabIndex = 10
        Me.CheckEmail.Tag = "Email"
        Me.CheckEmail.Text = "e-mail"
        Me.CheckEmail.UseVisualStyleBackColor = True
        '
        'CheckMobilePhone
        '
        Me.CheckMobilePhone.AutoSize = True
        Me.CheckMobilePhone.Location = New System.Drawing.Point(24, 188)
        Me.CheckMobilePhone.Name = "chkTelefonoMovil"
        Me.CheckMobilePhone.Size = New System.Drawing.Size(115, 18)
        Me.CheckMobilePhone.TabIndex = 9
        Me.CheckMobilePhone.Tag = "TelefonoMovil"
        Me.CheckMobilePhone.Text = "Teléfono Móvil"
        Me.CheckMobilePhone.UseVisualStyleBackColor = True
        '
        'CheckPhone
        '
        Me.CheckPhone.AutoSize = True
        Me.CheckPhone.Location = New System.Drawing.Point(24, 170)
        Me.CheckPhone.Name = "chkTelefono"
        Me.CheckPhone.Size = New System.Drawing.Size(79, 18)
        Me.CheckPhone.TabIndex = 8
        Me.CheckPhone.Tag = "Telefono"
        Me.CheckPhone.Text = "Teléfono"
        Me.CheckPhone.UseVisualStyleBackColor = True
        '
        'CheckCity
        '
        Me.CheckCity.AutoSize = True
        Me.CheckCity.Location = New System.Drawing.Point(24, 152)
        Me.CheckCity.Name = "chkLocalidad"
        Me.CheckCity.Size = New System.Drawing.Size(85, 18)
        Me.CheckCity.TabIndex = 7
        Me.CheckCity.Tag = "Localidad"
        Me.CheckCity.Text = "Localidad"
        Me.CheckCity.UseVisualStyleBackColor = True
        '
        'CheckProvince
        '
        Me.CheckProvince.AutoSize = True
        Me.CheckProvince.Location = New System.Drawing.Point(24, 134)
        Me.CheckProvince.Name = "chkProvincia"
        Me.CheckProvince.Size = New System.Drawing.Size(82, 18)
        Me.CheckProvince.TabIndex = 6
        Me.CheckProvince.Tag = "Provincia"
        Me.CheckProvince.Text = "Provincia"
        Me.CheckProvince.UseVisualStyleBackColor = True
        '
        'CheckPostalCode
        '
        Me.CheckPostalCode.AutoSize = True
        Me.CheckPostalCode.Location = New System.Drawing.Point(24, 116)
        Me.CheckPostalCode.Name = "chkCP"
        Me.CheckPostalCode.Size = New System.Drawing.Size(43, 18)
        Me.CheckPostalCode.TabIndex = 5
        Me.CheckPostalCode.Tag = "CP"
        Me.CheckPostalCode.Text = "C.P."
        Me.CheckPostalCode.UseVisualStyleBackColor = True
        '
        'CheckAddress
        '
        Me.CheckAddress.AutoSize = True
        Me.CheckAddress.Location = New System.Drawing.Point(24, 98)
        Me.CheckAddress.Name = "chkDireccion"
        Me.CheckAddress.Size = New System.Drawing.Size(82, 18)
        Me.CheckAddress.TabIndex = 4
        Me.CheckAddress.Tag = "Direccion"
        Me.CheckAddress.Text = "Dirección"
        Me.CheckAddress.UseVisualStyleBackColor = True
        '
        'CheckDni
        '
        Me.CheckDni.AutoSize = True
        Me.CheckDni.Location = New System.Drawing.Point(24, 80)
        Me.CheckDni.Name = "chkDNI"
        Me.CheckDni.Size = New System.Drawing.Size(49, 18)
        Me.CheckDni.TabIndex = 3
        Me.CheckDni.Tag = "DNI"
        Me.CheckDni.Text = "DNI"
        Me.CheckDni.UseVisualStyleBackColor = True
        '
        'CheckSurnames
        '
        Me.CheckSurnames.AutoSize = True
        Me.CheckSurnames.Location = New System.Drawing.Point(24, 62)
        Me.CheckSurnames.Name = "chkApellidos"
        Me.CheckSurnames.Size = New System.Drawing.Size(82, 18)
        Me.CheckSurnames.TabIndex = 2
        Me.CheckSurnames.Tag = "Apellidos"
        Me.CheckSurnames.Text = "Apellidos"
        Me.CheckSurnames.UseVisualStyleBackColor = True
        '
        'CheckBoxSecond
        '
        Me.CheckBoxSecond.AutoSize = True
        Me.CheckBoxSecond.Checked = True
        Me.CheckBoxSecond.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSecond.Enabled = False
        Me.CheckBoxSecond.Location = New System.Drawing.Point(24, 44)
        Me.CheckBoxSecond.Name = "CheckBox2"
        Me.CheckBoxSecond.Size = New System.Drawing.Size(75, 18)
        Me.CheckBoxSecond.TabIndex = 1
        Me.CheckBoxSecond.Text = "Empresa"
        Me.CheckBoxSecond.UseVisualStyleBackColor = True
        '
        'CheckBoxFirst
        '
        Me.CheckBoxFirst.AutoSize = True
        Me.CheckBoxFirst.Checked = True
        Me.CheckBoxFirst.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxFirst.Enabled = False
        Me.CheckBoxFirst.Location = New System.Drawing.Point(24, 26)
        Me.CheckBoxFirst.Name = "CheckBox1"
        Me.CheckBoxFirst.Size = New System.Drawing.Size(70, 18)
        Me.CheckBoxFirst.TabIndex = 0
        Me.CheckBoxFirst.Tag = "Empresa"
        Me.CheckBoxFirst.Text = "Nombre"
        Me.CheckBoxFirst.UseVisualStyleBackColor = True
        '
        'CheckIntegersOnly
        '
        Me.CheckIntegersOnly.AutoSize = True
        Me.CheckIntegersOnly.Location = New System.Drawing.Point(12, 54)
        Me.CheckIntegersOnly.Name = "chkSoloEnteros"
        Me.CheckIntegersOnly.Size = New System.Drawing.Size(243, 18)
        Me.CheckIntegersOnly.TabIndex = 1
        Me.CheckIntegersOnly.Text = "Importes sin decimales"
        Me.CheckIntegersOnly.UseVisualStyleBackColor = True
        '
        'CheckConnectionType
        '
        Me.CheckConnectionType.AutoSize = True
        Me.CheckConnectionType.Location = New System.Drawing.Point(12, 30)
        Me.CheckConnectionType.Name = "chkTipoConexion"
        Me.CheckConnectionType.Size = New System.Drawing.Size(333, 18)
        Me.CheckConnectionType.TabIndex = 0
        Me.CheckConnectionType.Text = "Enviar por FTP a través del servidor web"
        Me.CheckConnectionType.UseVisualStyleBackColor = True
        '
        'ButtonUsers
        '
        Me.ButtonUsers.BackColor = System.Drawing.Color.LightGray
        Me.ButtonUsers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonUsers.Image = Global.My.Resources.Resources.Usuarios32
        Me.ButtonUsers.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonUsers.Location = New System.Drawing.Point(12, 335)
        Me.ButtonUsers.Name = "btnUsuarios"
        Me.ButtonUsers.Size = New System.Drawing.Size(107, 39)
        Me.ButtonUsers.TabIndex = 4
        Me.ButtonUsers.Text = "Usuarios"
        Me.ButtonUsers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonUsers.UseVisualStyleBackColor = False
        '
        'TabPageAbout
        '
        Me.TabPageAbout.BackColor = System.Drawing.Color.LightGray
        Me.TabPageAbout.Controls.Add(Me.PictureBoxLogo)
        Me.TabPageAbout.Controls.Add(Me.LinkLabelWebsite)
        Me.TabPageAbout.Controls.Add(Me.LabelAboutHeading)
        Me.TabPageAbout.Controls.Add(Me.LabelCompany)
        Me.TabPageAbout.Controls.Add(Me.LabelVersion)
        Me.TabPageAbout.Controls.Add(Me.LabelCopyright)
        Me.TabPageAbout.Controls.Add(Me.LabelAboutTitle)
        Me.TabPageAbout.Location = New System.Drawing.Point(4, 23)
        Me.TabPageAbout.Name = "TabPage5"
        Me.TabPageAbout.Size = New System.Drawing.Size(446, 419)
        Me.TabPageAbout.TabIndex = 4
        Me.TabPageAbout.Text = "Información"
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxLogo.Image = Global.My.Resources.Resources.lannerix2_logo
        Me.PictureBoxLogo.Location = New System.Drawing.Point(11, 34)
        Me.PictureBoxLogo.Name = "PictureBox1"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(173, 40)
        Me.PictureBoxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxLogo.TabIndex = 4
        Me.PictureBoxLogo.TabStop = False
        '
        'LinkLabelWebsite
        '
        Me.LinkLabelWebsite.ActiveLinkColor = System.Drawing.Color.SteelBlue
        Me.LinkLabelWebsite.AutoSize = True
        Me.LinkLabelWebsite.LinkColor = System.Drawing.Color.SteelBlue
        Me.LinkLabelWebsite.Location = New System.Drawing.Point(10, 174)
        Me.LinkLabelWebsite.Name = "LinkLabel1"
        Me.LinkLabelWebsite.Size = New System.Drawing.Size(110, 14)
        Me.LinkLabelWebsite.TabIndex = 3
        Me.LinkLabelWebsite.TabStop = True
        Me.LinkLabelWebsite.Text = "www.welsavan.com"
        Me.LinkLabelWebsite.VisitedLinkColor = System.Drawing.Color.SteelBlue
        '
        'LabelAboutHeading
        '
        Me.LabelAboutHeading.AutoSize = True
        Me.LabelAboutHeading.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAboutHeading.Location = New System.Drawing.Point(10, 204)
        Me.LabelAboutHeading.Name = "Label8"
        Me.LabelAboutHeading.Size = New System.Drawing.Size(209, 14)
        Me.LabelAboutHeading.TabIndex = 2
        Me.LabelAboutHeading.Text = "Copyright © 2003  - 2017 by Welsavan"
        '
        'LabelCompany
        '
        Me.LabelCompany.AutoSize = True
        Me.LabelCompany.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCompany.Location = New System.Drawing.Point(10, 150)
        Me.LabelCompany.Name = "lblEmpresa"
        Me.LabelCompany.Size = New System.Drawing.Size(96, 14)
        Me.LabelCompany.TabIndex = 2
        Me.LabelCompany.Text = "www.product-site.example"
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVersion.Location = New System.Drawing.Point(10, 129)
        Me.LabelVersion.Name = "lblVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(53, 14)
        Me.LabelVersion.TabIndex = 2
        Me.LabelVersion.Text = "Versión: "
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCopyright.Location = New System.Drawing.Point(10, 107)
        Me.LabelCopyright.Name = "Label9"
        Me.LabelCopyright.Size = New System.Drawing.Size(66, 16)
        Me.LabelCopyright.TabIndex = 2
        Me.LabelCopyright.Text = "Lannerix"
        '
        'LabelAboutTitle
        '
        Me.LabelAboutTitle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelAboutTitle.Location = New System.Drawing.Point(10, 263)
        Me.LabelAboutTitle.Name = "Label12"
        Me.LabelAboutTitle.Size = New System.Drawing.Size(433, 112)
        Me.LabelAboutTitle.TabIndex = 1
        Me.LabelAboutTitle.Text = resources.GetString("Label12.Text")
        '
        'PanelLanguage
        '
        Me.PanelLanguage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelLanguage.BackColor = System.Drawing.Color.White
        Me.PanelLanguage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLanguage.Controls.Add(Me.PictureBoxBanner)
        Me.PanelLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.PanelLanguage.Location = New System.Drawing.Point(-29, -8)
        Me.PanelLanguage.Name = "Panel2"
        Me.PanelLanguage.Size = New System.Drawing.Size(491, 39)
        Me.PanelLanguage.TabIndex = 7
        '
        'PictureBoxBanner
        '
        Me.PictureBoxBanner.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxBanner.Image = Global.My.Resources.Resources.Cerrar
        Me.PictureBoxBanner.Location = New System.Drawing.Point(374, 10)
        Me.PictureBoxBanner.Name = "PictureBox2"
        Me.PictureBoxBanner.Size = New System.Drawing.Size(110, 24)
        Me.PictureBoxBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxBanner.TabIndex = 4
        Me.PictureBoxBanner.TabStop = False
        '
        'FolderBrowser
        '
        Me.FolderBrowser.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'OpenFileChooser
        '
        Me.OpenFileChooser.FileName = "OpenFileDialog1"
        '
        'frmConfiguracion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(459, 484)
        Me.Controls.Add(Me.PanelLanguage)
        Me.Controls.Add(Me.TabControlMain)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfiguracion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuración"
        Me.TabControlMain.ResumeLayout(False)
        Me.TabPageLanguage.ResumeLayout(False)
        Me.TabPageLanguage.PerformLayout()
        Me.PanelFields.ResumeLayout(False)
        Me.TabPageFields.ResumeLayout(False)
        Me.TabPageFields.PerformLayout()
        Me.GroupBoxFields.ResumeLayout(False)
        Me.GroupBoxFields.PerformLayout()
        Me.TabPageAbout.ResumeLayout(False)
        Me.TabPageAbout.PerformLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLanguage.ResumeLayout(False)
        Me.PanelLanguage.PerformLayout()
        CType(Me.PictureBoxBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPageLanguage As System.Windows.Forms.TabPage
    Friend WithEvents PanelLanguage As System.Windows.Forms.Panel
    Friend WithEvents LabelLanguageHint As System.Windows.Forms.Label
    Friend WithEvents CheckedListLanguages As System.Windows.Forms.CheckedListBox
    Friend WithEvents PictureBoxBanner As System.Windows.Forms.PictureBox
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileChooser As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabPageFields As System.Windows.Forms.TabPage
    Friend WithEvents CheckConnectionType As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageAbout As System.Windows.Forms.TabPage
    Friend WithEvents LabelAboutTitle As System.Windows.Forms.Label
    Friend WithEvents LabelCompany As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents LabelAboutHeading As System.Windows.Forms.Label
    Friend WithEvents LinkLabelWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBoxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents PanelFields As System.Windows.Forms.Panel
    Friend WithEvents CheckIntegersOnly As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTipHelp As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBoxFields As System.Windows.Forms.GroupBox
    Friend WithEvents CheckNotes As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPaymentMethod As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShippingMethod As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShippingCity As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShippingProvince As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShippingPostalCode As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShippingAddress As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEmail As System.Windows.Forms.CheckBox
    Friend WithEvents CheckMobilePhone As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPhone As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCity As System.Windows.Forms.CheckBox
    Friend WithEvents CheckProvince As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPostalCode As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAddress As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDni As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSurnames As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSecond As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxFirst As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBarTask As System.Windows.Forms.ProgressBar
    Friend WithEvents ButtonCompactData As System.Windows.Forms.Button
    Friend WithEvents ButtonUsers As System.Windows.Forms.Button
End Class
End Namespace
