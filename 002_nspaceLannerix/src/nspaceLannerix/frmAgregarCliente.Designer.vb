Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgregarCliente))
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.StatusLabel2 = New System.Windows.Forms.Label
        Me.SearchInput = New System.Windows.Forms.TextBox
        Me.IdLabel = New System.Windows.Forms.Label
        Me.EmailTextBox = New System.Windows.Forms.TextBox
        Me.PhoneLabel = New System.Windows.Forms.Label
        Me.PhoneTextBox = New System.Windows.Forms.TextBox
        Me.NameLabel2 = New System.Windows.Forms.Label
        Me.AddressTextBox = New System.Windows.Forms.TextBox
        Me.RemarksLabel = New System.Windows.Forms.Label
        Me.RemarksTextBox = New System.Windows.Forms.TextBox
        Me.NameLabel = New System.Windows.Forms.Label
        Me.AddressInput = New System.Windows.Forms.TextBox
        Me.ContactGroup = New System.Windows.Forms.GroupBox
        Me.ClientList = New System.Windows.Forms.ListView
        Me.ThirdColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.FirstColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.SecondColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.FourthColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.FifthColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.SearchGroupBox = New System.Windows.Forms.GroupBox
        Me.SearchPostalCodeTextBox = New System.Windows.Forms.TextBox
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker
        Me.BirthDatePicker = New System.Windows.Forms.DateTimePicker
        Me.ExpiryDatePicker = New System.Windows.Forms.DateTimePicker
        Me.ClientNameLabel = New System.Windows.Forms.Label
        Me.AddressLabel = New System.Windows.Forms.Label
        Me.SearchNameTextBox = New System.Windows.Forms.TextBox
        Me.SearchPhoneTextBox = New System.Windows.Forms.TextBox
        Me.SearchCodeTextBox = New System.Windows.Forms.TextBox
        Me.SaveButton2 = New System.Windows.Forms.Button
        Me.SearchByCodeRadio = New System.Windows.Forms.RadioButton
        Me.SearchByNameRadio = New System.Windows.Forms.RadioButton
        Me.ClientTypeRadio = New System.Windows.Forms.RadioButton
        Me.SearchByPhoneRadio = New System.Windows.Forms.RadioButton
        Me.SearchAllRadio = New System.Windows.Forms.RadioButton
        Me.ClientKindRadio = New System.Windows.Forms.RadioButton
        Me.MaleRadio = New System.Windows.Forms.RadioButton
        Me.ControlsPanel = New System.Windows.Forms.Panel
        Me.PhoneInput = New System.Windows.Forms.TextBox
        Me.CodeInput = New System.Windows.Forms.TextBox
        Me.TypeCombo = New System.Windows.Forms.ComboBox
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ReferenceLabel = New System.Windows.Forms.Label
        Me.CategoryCombo = New System.Windows.Forms.ComboBox
        Me.ZipLabel = New System.Windows.Forms.Label
        Me.SalesRepCombo = New System.Windows.Forms.ComboBox
        Me.RegionLabel = New System.Windows.Forms.Label
        Me.TaxLabel = New System.Windows.Forms.Label
        Me.FaxInput = New System.Windows.Forms.TextBox
        Me.FaxLabel = New System.Windows.Forms.Label
        Me.CountryCombo = New System.Windows.Forms.ComboBox
        Me.NotesInput = New System.Windows.Forms.TextBox
        Me.PhoneLabel2 = New System.Windows.Forms.Label
        Me.NotesLabel = New System.Windows.Forms.Label
        Me.EmailLabel = New System.Windows.Forms.Label
        Me.PrintButton = New System.Windows.Forms.Button
        Me.CityLabel = New System.Windows.Forms.Label
        Me.HelpButton = New System.Windows.Forms.Button
        Me.StateCombo = New System.Windows.Forms.ComboBox
        Me.CloseButton = New System.Windows.Forms.Button
        Me.PostalLabel = New System.Windows.Forms.Label
        Me.ClearButton = New System.Windows.Forms.Button
        Me.CityCombo = New System.Windows.Forms.ComboBox
        Me.SaveButton = New System.Windows.Forms.Button
        Me.HintLabel = New System.Windows.Forms.Label
        Me.CommentInput = New System.Windows.Forms.TextBox
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.LockUserLabel = New System.Windows.Forms.Label
        Me.Validator = New System.Windows.Forms.ErrorProvider(Me._components)
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.SearchClientButton = New System.Windows.Forms.Button
        Me.ImageBox = New System.Windows.Forms.PictureBox
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.CancelButton2 = New System.Windows.Forms.Button
        Me.ClearButton2 = New System.Windows.Forms.Button
        Me.NinthLabel = New System.Windows.Forms.Label
        Me.DetailsPanel = New System.Windows.Forms.Panel
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.MailCheckBox = New System.Windows.Forms.CheckBox
        Me.SmsCheckBox = New System.Windows.Forms.CheckBox
        Me.PhoneCheckBox = New System.Windows.Forms.CheckBox
        Me.FaxCheckBox = New System.Windows.Forms.CheckBox
        Me.EmailCheckBox = New System.Windows.Forms.CheckBox
        Me.ReferralCheckBox = New System.Windows.Forms.CheckBox
        Me.NewsletterCheckBox = New System.Windows.Forms.CheckBox
        Me.TaxExemptCheckBox = New System.Windows.Forms.CheckBox
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox
        Me.VipCheckBox = New System.Windows.Forms.CheckBox
        Me.ContactPanel = New System.Windows.Forms.Panel
        Me.NotesLabel2 = New System.Windows.Forms.Label
        Me.ContactGroup.SuspendLayout()
        Me.SearchGroupBox.SuspendLayout()
        Me.ControlsPanel.SuspendLayout()
        CType(Me.Validator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonPanel.SuspendLayout()
        CType(Me.ImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailsPanel.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.ContactPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Validator.SetIconPadding(Me.CodeTextBox, 2)
        Me.CodeTextBox.Location = New System.Drawing.Point(85, 7)
        Me.CodeTextBox.MaxLength = 50
        Me.CodeTextBox.Name = "txtRUC"
        Me.CodeTextBox.Size = New System.Drawing.Size(126, 22)
        Me.CodeTextBox.TabIndex = 1
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(7, 15)
        Me.TitleLabel.Name = "lblClienteNo"
        Me.TitleLabel.Size = New System.Drawing.Size(51, 14)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "Cliente No:"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabel2
        '
        Me.StatusLabel2.AutoSize = True
        Me.StatusLabel2.Location = New System.Drawing.Point(7, 41)
        Me.StatusLabel2.Name = "Label5"
        Me.StatusLabel2.Size = New System.Drawing.Size(56, 14)
        Me.StatusLabel2.TabIndex = 3
        Me.StatusLabel2.Text = "Empresa:"
        Me.StatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SearchInput
        '
        Me.SearchInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Validator.SetIconPadding(Me.SearchInput, 2)
        Me.SearchInput.Location = New System.Drawing.Point(85, 33)
        Me.SearchInput.MaxLength = 100
        Me.SearchInput.Name = "txtCliente"
        Me.SearchInput.Size = New System.Drawing.Size(394, 22)
        Me.SearchInput.TabIndex = 2
        '
        'IdLabel
        '
        Me.IdLabel.AutoSize = True
        Me.IdLabel.Location = New System.Drawing.Point(7, 92)
        Me.IdLabel.Name = "lblDireccion"
        Me.IdLabel.Size = New System.Drawing.Size(30, 14)
        Me.IdLabel.TabIndex = 7
        Me.IdLabel.Text = "RUC:"
        Me.IdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EmailTextBox
        '
        Me.Validator.SetIconPadding(Me.EmailTextBox, 2)
        Me.EmailTextBox.Location = New System.Drawing.Point(85, 85)
        Me.EmailTextBox.MaxLength = 50
        Me.EmailTextBox.Name = "txtDireccion"
        Me.EmailTextBox.Size = New System.Drawing.Size(126, 22)
        Me.EmailTextBox.TabIndex = 4
        Me.EmailTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PhoneLabel
        '
        Me.PhoneLabel.AutoSize = True
        Me.PhoneLabel.Location = New System.Drawing.Point(7, 117)
        Me.PhoneLabel.Name = "Label3"
        Me.PhoneLabel.Size = New System.Drawing.Size(63, 14)
        Me.PhoneLabel.TabIndex = 9
        Me.PhoneLabel.Text = "Dirección 2:"
        Me.PhoneLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PhoneTextBox.Location = New System.Drawing.Point(85, 111)
        Me.PhoneTextBox.MaxLength = 200
        Me.PhoneTextBox.Name = "txtContacto"
        Me.PhoneTextBox.Size = New System.Drawing.Size(311, 22)
        Me.PhoneTextBox.TabIndex = 5
        '
        'NameLabel2
        '
        Me.NameLabel2.AutoSize = True
        Me.NameLabel2.Location = New System.Drawing.Point(7, 376)
        Me.NameLabel2.Name = "Label4"
        Me.NameLabel2.Size = New System.Drawing.Size(100, 14)
        Me.NameLabel2.TabIndex = 11
        Me.NameLabel2.Text = "Condiciones ente:"
        Me.NameLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AddressTextBox
        '
        Me.AddressTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressTextBox.Location = New System.Drawing.Point(10, 393)
        Me.AddressTextBox.MaxLength = 1000
        Me.AddressTextBox.Multiline = True
        Me.AddressTextBox.Name = "txtTelefono"
        Me.AddressTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AddressTextBox.Size = New System.Drawing.Size(469, 117)
        Me.AddressTextBox.TabIndex = 24
        '
        'RemarksLabel
        '
        Me.RemarksLabel.AutoSize = True
        Me.RemarksLabel.Location = New System.Drawing.Point(7, 196)
        Me.RemarksLabel.Name = "Label8"
        Me.RemarksLabel.Size = New System.Drawing.Size(60, 14)
        Me.RemarksLabel.TabIndex = 13
        Me.RemarksLabel.Text = "X Atención:"
        Me.RemarksLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RemarksTextBox
        '
        Me.Validator.SetIconPadding(Me.RemarksTextBox, 2)
        Me.RemarksTextBox.Location = New System.Drawing.Point(85, 189)
        Me.RemarksTextBox.MaxLength = 9
        Me.RemarksTextBox.Name = "txtAtencion"
        Me.RemarksTextBox.Size = New System.Drawing.Size(126, 22)
        Me.RemarksTextBox.TabIndex = 11
        Me.RemarksTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(7, 222)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(45, 14)
        Me.NameLabel.TabIndex = 15
        Me.NameLabel.Text = ""
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AddressInput
        '
        Me.AddressInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressInput.Location = New System.Drawing.Point(85, 215)
        Me.AddressInput.MaxLength = 200
        Me.AddressInput.Name = "AddressInput"
        Me.AddressInput.Size = New System.Drawing.Size(394, 22)
        Me.AddressInput.TabIndex = 13
        '
        'ContactGroup
        '
        Me.ContactGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactGroup.BackColor = System.Drawing.Color.LightGray
        Me.ContactGroup.Controls.Add(Me.ClientList)
        Me.ContactGroup.Controls.Add(Me.SearchGroupBox)
        Me.ContactGroup.Controls.Add(Me.ControlsPanel)
        Me.ContactGroup.Controls.Add(Me.StatusLabel)
        Me.ContactGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactGroup.Location = New System.Drawing.Point(4, 42)
        Me.ContactGroup.Name = "grpContacto"
        Me.ContactGroup.Size = New System.Drawing.Size(1051, 540)
        Me.ContactGroup.TabIndex = 0
        Me.ContactGroup.TabStop = False
        Me.ContactGroup.Text = "Contacto"
        '
        'ClientList
        '
        Me.ClientList.AllowColumnReorder = True
        Me.ClientList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClientList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ThirdColumnHeader, Me.FirstColumnHeader, Me.SecondColumnHeader, Me.FourthColumnHeader, Me.FifthColumnHeader})
        Me.ClientList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClientList.FullRowSelect = True
        Me.ClientList.HideSelection = False
        Me.ClientList.Location = New System.Drawing.Point(514, 31)
        Me.ClientList.MultiSelect = False
        Me.ClientList.Name = "lvwContacto"
        Me.ClientList.Size = New System.Drawing.Size(529, 500)
        Me.ClientList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ClientList.TabIndex = 210
        Me.ClientList.UseCompatibleStateImageBehavior = False
        Me.ClientList.View = System.Windows.Forms.View.Details
        '
        'ThirdColumnHeader
        '
        Me.ThirdColumnHeader.Text = "ID"
        Me.ThirdColumnHeader.Width = 0
        '
        'FirstColumnHeader
        '
        Me.FirstColumnHeader.Text = "Factura"
        Me.FirstColumnHeader.Width = 84
        '
        'SecondColumnHeader
        '
        Me.SecondColumnHeader.Text = "Cliente"
        Me.SecondColumnHeader.Width = 145
        '
        'FourthColumnHeader
        '
        Me.FourthColumnHeader.Text = "Contacto"
        Me.FourthColumnHeader.Width = 213
        '
        'FifthColumnHeader
        '
        Me.FifthColumnHeader.Text = "Perfil"
        '
        'SearchGroupBox
        '
        Me.SearchGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchGroupBox.BackColor = System.Drawing.Color.LightGray
        Me.SearchGroupBox.Controls.Add(Me.SearchPostalCodeTextBox)
        Me.SearchGroupBox.Controls.Add(Me.StartDatePicker)
        Me.SearchGroupBox.Controls.Add(Me.EndDatePicker)
        Me.SearchGroupBox.Controls.Add(Me.BirthDatePicker)
        Me.SearchGroupBox.Controls.Add(Me.ExpiryDatePicker)
        Me.SearchGroupBox.Controls.Add(Me.ClientNameLabel)
        Me.SearchGroupBox.Controls.Add(Me.AddressLabel)
        Me.SearchGroupBox.Controls.Add(Me.SearchNameTextBox)
        Me.SearchGroupBox.Controls.Add(Me.SearchPhoneTextBox)
        Me.SearchGroupBox.Controls.Add(Me.SearchCodeTextBox)
        Me.SearchGroupBox.Controls.Add(Me.SearchByCodeRadio)
        Me.SearchGroupBox.Controls.Add(Me.SearchByNameRadio)
        Me.SearchGroupBox.Controls.Add(Me.ClientTypeRadio)
        Me.SearchGroupBox.Controls.Add(Me.SearchByPhoneRadio)
        Me.SearchGroupBox.Controls.Add(Me.SearchAllRadio)
        Me.SearchGroupBox.Controls.Add(Me.ClientKindRadio)
        Me.SearchGroupBox.Controls.Add(Me.MaleRadio)
        Me.SearchGroupBox.Location = New System.Drawing.Point(525, 316)
        Me.SearchGroupBox.Name = "grpParametros"
        Me.SearchGroupBox.Size = New System.Drawing.Size(518, 214)
        Me.SearchGroupBox.TabIndex = 211
        Me.SearchGroupBox.TabStop = False
        Me.SearchGroupBox.Text = "Parametros"
        '
        'SearchPostalCodeTextBox
        '
        Me.SearchPostalCodeTextBox.BackColor = System.Drawing.Color.White
        Me.SearchPostalCodeTextBox.Enabled = False
        Me.SearchPostalCodeTextBox.Location = New System.Drawing.Point(199, 93)
        Me.SearchPostalCodeTextBox.Name = "txtUltimaFecha"
        Me.SearchPostalCodeTextBox.Size = New System.Drawing.Size(111, 22)
        Me.SearchPostalCodeTextBox.TabIndex = 10
        Me.SearchPostalCodeTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StartDatePicker
        '
        Me.StartDatePicker.CustomFormat = "dd-MMM-yyyy"
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.StartDatePicker.Location = New System.Drawing.Point(199, 117)
        Me.StartDatePicker.Name = "dtpComparaOrden1"
        Me.StartDatePicker.Size = New System.Drawing.Size(111, 22)
        Me.StartDatePicker.TabIndex = 11
        '
        'EndDatePicker
        '
        Me.EndDatePicker.CustomFormat = "dd-MMM-yyyy"
        Me.EndDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EndDatePicker.Location = New System.Drawing.Point(199, 141)
        Me.EndDatePicker.Name = "dtpComparaOrden3"
        Me.EndDatePicker.Size = New System.Drawing.Size(111, 22)
        Me.EndDatePicker.TabIndex = 13
        '
        'BirthDatePicker
        '
        Me.BirthDatePicker.CustomFormat = "dd-MMM-yyyy"
        Me.BirthDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.BirthDatePicker.Location = New System.Drawing.Point(341, 141)
        Me.BirthDatePicker.Name = "dtpComparaOrden2"
        Me.BirthDatePicker.Size = New System.Drawing.Size(111, 22)
        Me.BirthDatePicker.TabIndex = 14
        '
        'ExpiryDatePicker
        '
        Me.ExpiryDatePicker.CustomFormat = "dd-MMM-yyyy"
        Me.ExpiryDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.ExpiryDatePicker.Location = New System.Drawing.Point(341, 117)
        Me.ExpiryDatePicker.Name = "dtpComparaOrden4"
        Me.ExpiryDatePicker.Size = New System.Drawing.Size(111, 22)
        Me.ExpiryDatePicker.TabIndex = 12
        '
        'ClientNameLabel
        '
        Me.ClientNameLabel.AutoSize = True
        Me.ClientNameLabel.Location = New System.Drawing.Point(315, 121)
        Me.ClientNameLabel.Name = "lblHasta2"
        Me.ClientNameLabel.Size = New System.Drawing.Size(18, 14)
        Me.ClientNameLabel.TabIndex = 218
        Me.ClientNameLabel.Text = "Al:"
        Me.ClientNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AddressLabel
        '
        Me.AddressLabel.AutoSize = True
        Me.AddressLabel.Location = New System.Drawing.Point(316, 145)
        Me.AddressLabel.Name = "lblDesde2"
        Me.AddressLabel.Size = New System.Drawing.Size(18, 14)
        Me.AddressLabel.TabIndex = 222
        Me.AddressLabel.Text = "Al:"
        Me.AddressLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SearchNameTextBox
        '
        Me.SearchNameTextBox.BackColor = System.Drawing.Color.White
        Me.SearchNameTextBox.Enabled = False
        Me.SearchNameTextBox.Location = New System.Drawing.Point(96, 45)
        Me.SearchNameTextBox.Name = "txtCantidadPedido1"
        Me.SearchNameTextBox.Size = New System.Drawing.Size(406, 22)
        Me.SearchNameTextBox.TabIndex = 8
        '
        'SearchPhoneTextBox
        '
        Me.SearchPhoneTextBox.BackColor = System.Drawing.Color.White
        Me.SearchPhoneTextBox.Enabled = False
        Me.SearchPhoneTextBox.Location = New System.Drawing.Point(96, 69)
        Me.SearchPhoneTextBox.Name = "txtPrecio1"
        Me.SearchPhoneTextBox.Size = New System.Drawing.Size(159, 22)
        Me.SearchPhoneTextBox.TabIndex = 9
        '
        'SearchCodeTextBox
        '
        Me.SearchCodeTextBox.BackColor = System.Drawing.Color.White
        Me.SearchCodeTextBox.Enabled = False
        Me.SearchCodeTextBox.Location = New System.Drawing.Point(96, 21)
        Me.SearchCodeTextBox.Name = "txtNumOrden"
        Me.SearchCodeTextBox.Size = New System.Drawing.Size(250, 22)
        Me.SearchCodeTextBox.TabIndex = 7
        '
        'SaveButton2
        '
        Me.SaveButton2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SaveButton2.BackColor = System.Drawing.Color.LightGray
        Me.SaveButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SaveButton2.Image = My.Resources.Resources.IR
        Me.SaveButton2.Location = New System.Drawing.Point(1002, 583)
        Me.SaveButton2.Name = "btnCancelar2"
        Me.SaveButton2.Size = New System.Drawing.Size(46, 35)
        Me.SaveButton2.TabIndex = 223
        Me.SaveButton2.Tag = "ORDEN DE VENTA"
        Me.SaveButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HelpToolTip.SetToolTip(Me.SaveButton2, "Ir a orden de venta.")
        Me.SaveButton2.UseVisualStyleBackColor = False
        '
        'SearchByCodeRadio
        '
        Me.SearchByCodeRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SearchByCodeRadio.Location = New System.Drawing.Point(11, 24)
        Me.SearchByCodeRadio.Name = "rbtFactura"
        Me.SearchByCodeRadio.Size = New System.Drawing.Size(87, 24)
        Me.SearchByCodeRadio.TabIndex = 0
        Me.SearchByCodeRadio.Text = "Factura"
        '
        'SearchByNameRadio
        '
        Me.SearchByNameRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SearchByNameRadio.Location = New System.Drawing.Point(11, 46)
        Me.SearchByNameRadio.Name = "rbtOrdenP1"
        Me.SearchByNameRadio.Size = New System.Drawing.Size(87, 24)
        Me.SearchByNameRadio.TabIndex = 1
        Me.SearchByNameRadio.Text = "No Orden 1:"
        '
        'ClientTypeRadio
        '
        Me.ClientTypeRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ClientTypeRadio.Location = New System.Drawing.Point(11, 95)
        Me.ClientTypeRadio.Name = "rbtCantidadPed"
        Me.ClientTypeRadio.Size = New System.Drawing.Size(123, 24)
        Me.ClientTypeRadio.TabIndex = 3
        Me.ClientTypeRadio.Text = "Cantidad Pedido:"
        '
        'SearchByPhoneRadio
        '
        Me.SearchByPhoneRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SearchByPhoneRadio.Location = New System.Drawing.Point(11, 71)
        Me.SearchByPhoneRadio.Name = "rbtOrdenP2"
        Me.SearchByPhoneRadio.Size = New System.Drawing.Size(87, 24)
        Me.SearchByPhoneRadio.TabIndex = 2
        Me.SearchByPhoneRadio.Text = "No Orden 2:"
        '
        'SearchAllRadio
        '
        Me.SearchAllRadio.Checked = True
        Me.SearchAllRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SearchAllRadio.Location = New System.Drawing.Point(11, 166)
        Me.SearchAllRadio.Name = "rbtOrdenC2"
        Me.SearchAllRadio.Size = New System.Drawing.Size(112, 24)
        Me.SearchAllRadio.TabIndex = 6
        Me.SearchAllRadio.TabStop = True
        Me.SearchAllRadio.Text = "Orden C2:"
        '
        'ClientKindRadio
        '
        Me.ClientKindRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ClientKindRadio.Location = New System.Drawing.Point(11, 119)
        Me.ClientKindRadio.Name = "rbtCliente"
        Me.ClientKindRadio.Size = New System.Drawing.Size(192, 24)
        Me.ClientKindRadio.TabIndex = 4
        Me.ClientKindRadio.Text = "Orden 1 (Cliente):"
        '
        'MaleRadio
        '
        Me.MaleRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MaleRadio.Location = New System.Drawing.Point(11, 142)
        Me.MaleRadio.Name = "rbtUltimaFecha"
        Me.MaleRadio.Size = New System.Drawing.Size(192, 24)
        Me.MaleRadio.TabIndex = 5
        Me.MaleRadio.Text = "Ultima Fecha (Últ. Prof./Vta.):"
        '
        'ControlsPanel
        '
        Me.ControlsPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ControlsPanel.Controls.Add(Me.PhoneTextBox)
        Me.ControlsPanel.Controls.Add(Me.RemarksTextBox)
        Me.ControlsPanel.Controls.Add(Me.AddressTextBox)
        Me.ControlsPanel.Controls.Add(Me.PhoneInput)
        Me.ControlsPanel.Controls.Add(Me.CodeInput)
        Me.ControlsPanel.Controls.Add(Me.TitleLabel)
        Me.ControlsPanel.Controls.Add(Me.TypeCombo)
        Me.ControlsPanel.Controls.Add(Me.CancelButton)
        Me.ControlsPanel.Controls.Add(Me.ReferenceLabel)
        Me.ControlsPanel.Controls.Add(Me.NameLabel)
        Me.ControlsPanel.Controls.Add(Me.CategoryCombo)
        Me.ControlsPanel.Controls.Add(Me.SearchInput)
        Me.ControlsPanel.Controls.Add(Me.ZipLabel)
        Me.ControlsPanel.Controls.Add(Me.SalesRepCombo)
        Me.ControlsPanel.Controls.Add(Me.RemarksLabel)
        Me.ControlsPanel.Controls.Add(Me.RegionLabel)
        Me.ControlsPanel.Controls.Add(Me.EmailTextBox)
        Me.ControlsPanel.Controls.Add(Me.TaxLabel)
        Me.ControlsPanel.Controls.Add(Me.IdLabel)
        Me.ControlsPanel.Controls.Add(Me.FaxInput)
        Me.ControlsPanel.Controls.Add(Me.NameLabel2)
        Me.ControlsPanel.Controls.Add(Me.FaxLabel)
        Me.ControlsPanel.Controls.Add(Me.StatusLabel2)
        Me.ControlsPanel.Controls.Add(Me.CountryCombo)
        Me.ControlsPanel.Controls.Add(Me.PhoneLabel)
        Me.ControlsPanel.Controls.Add(Me.AddressInput)
        Me.ControlsPanel.Controls.Add(Me.CodeTextBox)
        Me.ControlsPanel.Controls.Add(Me.NotesInput)
        Me.ControlsPanel.Controls.Add(Me.PhoneLabel2)
        Me.ControlsPanel.Controls.Add(Me.NotesLabel)
        Me.ControlsPanel.Controls.Add(Me.EmailLabel)
        Me.ControlsPanel.Controls.Add(Me.PrintButton)
        Me.ControlsPanel.Controls.Add(Me.CityLabel)
        Me.ControlsPanel.Controls.Add(Me.HelpButton)
        Me.ControlsPanel.Controls.Add(Me.StateCombo)
        Me.ControlsPanel.Controls.Add(Me.CloseButton)
        Me.ControlsPanel.Controls.Add(Me.PostalLabel)
        Me.ControlsPanel.Controls.Add(Me.ClearButton)
        Me.ControlsPanel.Controls.Add(Me.CityCombo)
        Me.ControlsPanel.Controls.Add(Me.SaveButton)
        Me.ControlsPanel.Controls.Add(Me.HintLabel)
        Me.ControlsPanel.Controls.Add(Me.CommentInput)
        Me.ControlsPanel.Location = New System.Drawing.Point(9, 21)
        Me.ControlsPanel.Name = "pnlCliente"
        Me.ControlsPanel.Size = New System.Drawing.Size(499, 514)
        Me.ControlsPanel.TabIndex = 0
        '
        'PhoneInput
        '
        Me.PhoneInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Validator.SetIconPadding(Me.PhoneInput, 2)
        Me.PhoneInput.Location = New System.Drawing.Point(127, 241)
        Me.PhoneInput.MaxLength = 200
        Me.PhoneInput.Name = "PhoneInput"
        Me.PhoneInput.Size = New System.Drawing.Size(269, 22)
        Me.PhoneInput.TabIndex = 14
        '
        'CodeInput
        '
        Me.CodeInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Validator.SetIconPadding(Me.CodeInput, 2)
        Me.CodeInput.Location = New System.Drawing.Point(353, 189)
        Me.CodeInput.MaxLength = 9
        Me.CodeInput.Name = "CodeInput"
        Me.CodeInput.Size = New System.Drawing.Size(126, 22)
        Me.CodeInput.TabIndex = 12
        Me.CodeInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TypeCombo
        '
        Me.TypeCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeCombo.Location = New System.Drawing.Point(125, 320)
        Me.TypeCombo.Name = "cboDirectorio"
        Me.TypeCombo.Size = New System.Drawing.Size(325, 22)
        Me.TypeCombo.TabIndex = 20
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.Color.LightGray
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton.Image = My.Resources.Resources.lupa
        Me.CancelButton.Location = New System.Drawing.Point(452, 163)
        Me.CancelButton.Name = "Button2"
        Me.CancelButton.Size = New System.Drawing.Size(28, 23)
        Me.CancelButton.TabIndex = 10
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReferenceLabel.Location = New System.Drawing.Point(217, 197)
        Me.ReferenceLabel.Name = "Label7"
        Me.ReferenceLabel.Size = New System.Drawing.Size(131, 14)
        Me.ReferenceLabel.TabIndex = 35
        Me.ReferenceLabel.Text = "Teléfono 2:"
        Me.ReferenceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CategoryCombo
        '
        Me.CategoryCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CategoryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryCombo.Location = New System.Drawing.Point(125, 346)
        Me.CategoryCombo.Name = "cboVendedor"
        Me.CategoryCombo.Size = New System.Drawing.Size(325, 22)
        Me.CategoryCombo.TabIndex = 22
        '
        'ZipLabel
        '
        Me.ZipLabel.AutoSize = True
        Me.ZipLabel.Location = New System.Drawing.Point(7, 326)
        Me.ZipLabel.Name = "Label13"
        Me.ZipLabel.Size = New System.Drawing.Size(104, 14)
        Me.ZipLabel.TabIndex = 29
        Me.ZipLabel.Text = "Vendedor interno:"
        Me.ZipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SalesRepCombo
        '
        Me.SalesRepCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SalesRepCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SalesRepCombo.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.SalesRepCombo.Location = New System.Drawing.Point(85, 294)
        Me.SalesRepCombo.MaxDropDownItems = 10
        Me.SalesRepCombo.Name = "cboCliente"
        Me.SalesRepCombo.Size = New System.Drawing.Size(365, 22)
        Me.SalesRepCombo.TabIndex = 18
        '
        'RegionLabel
        '
        Me.RegionLabel.AutoSize = True
        Me.RegionLabel.Location = New System.Drawing.Point(7, 351)
        Me.RegionLabel.Name = "Label6"
        Me.RegionLabel.Size = New System.Drawing.Size(102, 14)
        Me.RegionLabel.TabIndex = 27
        Me.RegionLabel.Text = "Vendedor (nacional):"
        Me.RegionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TaxLabel
        '
        Me.TaxLabel.AutoSize = True
        Me.TaxLabel.Location = New System.Drawing.Point(7, 300)
        Me.TaxLabel.Name = "Label16"
        Me.TaxLabel.Size = New System.Drawing.Size(66, 14)
        Me.TaxLabel.TabIndex = 22
        Me.TaxLabel.Text = "Vendedor 1:"
        Me.TaxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FaxInput
        '
        Me.FaxInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FaxInput.Location = New System.Drawing.Point(420, 241)
        Me.FaxInput.MaxLength = 6
        Me.FaxInput.Name = "txtContacto2"
        Me.FaxInput.Size = New System.Drawing.Size(59, 22)
        Me.FaxInput.TabIndex = 15
        Me.FaxInput.Tag = "descuento"
        Me.FaxInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FaxLabel
        '
        Me.FaxLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FaxLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FaxLabel.Location = New System.Drawing.Point(330, 248)
        Me.FaxLabel.Name = "Label18"
        Me.FaxLabel.Size = New System.Drawing.Size(91, 14)
        Me.FaxLabel.TabIndex = 206
        Me.FaxLabel.Text = "Perfil"
        Me.FaxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CountryCombo
        '
        Me.CountryCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CountryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CountryCombo.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.CountryCombo.Location = New System.Drawing.Point(85, 163)
        Me.CountryCombo.MaxDropDownItems = 10
        Me.CountryCombo.Name = "cboCiudadCliente"
        Me.CountryCombo.Size = New System.Drawing.Size(365, 22)
        Me.CountryCombo.TabIndex = 9
        '
        'NotesInput
        '
        Me.NotesInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesInput.Location = New System.Drawing.Point(420, 111)
        Me.NotesInput.MaxLength = 6
        Me.NotesInput.Name = "txtContacto3"
        Me.NotesInput.Size = New System.Drawing.Size(59, 22)
        Me.NotesInput.TabIndex = 6
        Me.NotesInput.Tag = "precio"
        Me.NotesInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PhoneLabel2
        '
        Me.PhoneLabel2.AutoSize = True
        Me.PhoneLabel2.Location = New System.Drawing.Point(7, 247)
        Me.PhoneLabel2.Name = "Label20"
        Me.PhoneLabel2.Size = New System.Drawing.Size(121, 14)
        Me.PhoneLabel2.TabIndex = 17
        Me.PhoneLabel2.Text = "Forma de contactar"
        Me.PhoneLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NotesLabel
        '
        Me.NotesLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NotesLabel.Location = New System.Drawing.Point(330, 118)
        Me.NotesLabel.Name = "Button8"
        Me.NotesLabel.Size = New System.Drawing.Size(91, 14)
        Me.NotesLabel.TabIndex = 204
        Me.NotesLabel.Text = "Precio:"
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EmailLabel
        '
        Me.EmailLabel.AutoSize = True
        Me.EmailLabel.Location = New System.Drawing.Point(7, 168)
        Me.EmailLabel.Name = "EmailLabel"
        Me.EmailLabel.Size = New System.Drawing.Size(66, 14)
        Me.EmailLabel.TabIndex = 18
        Me.EmailLabel.Text = "Vendedor :"
        Me.EmailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.BackColor = System.Drawing.Color.LightGray
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrintButton.Image = My.Resources.Resources.lupa
        Me.PrintButton.Location = New System.Drawing.Point(452, 294)
        Me.PrintButton.Name = "Button9"
        Me.PrintButton.Size = New System.Drawing.Size(28, 23)
        Me.PrintButton.TabIndex = 19
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'CityLabel
        '
        Me.CityLabel.AutoSize = True
        Me.CityLabel.Location = New System.Drawing.Point(7, 143)
        Me.CityLabel.Name = "CityLabel"
        Me.CityLabel.Size = New System.Drawing.Size(63, 14)
        Me.CityLabel.TabIndex = 20
        Me.CityLabel.Text = ""
        Me.CityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.BackColor = System.Drawing.Color.LightGray
        Me.HelpButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpButton.Image = My.Resources.Resources.lupa
        Me.HelpButton.Location = New System.Drawing.Point(452, 267)
        Me.HelpButton.Name = "Button7"
        Me.HelpButton.Size = New System.Drawing.Size(28, 23)
        Me.HelpButton.TabIndex = 17
        Me.HelpButton.UseVisualStyleBackColor = False
        '
        'StateCombo
        '
        Me.StateCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StateCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StateCombo.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.StateCombo.Location = New System.Drawing.Point(85, 137)
        Me.StateCombo.MaxDropDownItems = 10
        Me.StateCombo.Name = "cboCliente2"
        Me.StateCombo.Size = New System.Drawing.Size(365, 22)
        Me.StateCombo.TabIndex = 7
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.BackColor = System.Drawing.Color.LightGray
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseButton.Image = My.Resources.Resources.lupa
        Me.CloseButton.Location = New System.Drawing.Point(452, 346)
        Me.CloseButton.Name = "Button12"
        Me.CloseButton.Size = New System.Drawing.Size(28, 23)
        Me.CloseButton.TabIndex = 23
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'PostalLabel
        '
        Me.PostalLabel.AutoSize = True
        Me.PostalLabel.Location = New System.Drawing.Point(7, 274)
        Me.PostalLabel.Name = "PostalLabel"
        Me.PostalLabel.Size = New System.Drawing.Size(63, 14)
        Me.PostalLabel.TabIndex = 24
        Me.PostalLabel.Text = ""
        Me.PostalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearButton.BackColor = System.Drawing.Color.LightGray
        Me.ClearButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ClearButton.Image = My.Resources.Resources.lupa
        Me.ClearButton.Location = New System.Drawing.Point(452, 320)
        Me.ClearButton.Name = "cboVendedor2"
        Me.ClearButton.Size = New System.Drawing.Size(28, 23)
        Me.ClearButton.TabIndex = 21
        Me.ClearButton.UseVisualStyleBackColor = False
        '
        'CityCombo
        '
        Me.CityCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CityCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CityCombo.Location = New System.Drawing.Point(85, 268)
        Me.CityCombo.MaxDropDownItems = 10
        Me.CityCombo.Name = "cboCondicion"
        Me.CityCombo.Size = New System.Drawing.Size(366, 22)
        Me.CityCombo.TabIndex = 16
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.BackColor = System.Drawing.Color.LightGray
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SaveButton.Image = My.Resources.Resources.lupa
        Me.SaveButton.Location = New System.Drawing.Point(452, 136)
        Me.SaveButton.Name = "Button1"
        Me.SaveButton.Size = New System.Drawing.Size(28, 23)
        Me.SaveButton.TabIndex = 8
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(7, 66)
        Me.HintLabel.Name = "Label9"
        Me.HintLabel.Size = New System.Drawing.Size(63, 14)
        Me.HintLabel.TabIndex = 32
        Me.HintLabel.Text = "Contacto 1"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CommentInput
        '
        Me.CommentInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Validator.SetIconPadding(Me.CommentInput, 2)
        Me.CommentInput.Location = New System.Drawing.Point(85, 59)
        Me.CommentInput.MaxLength = 100
        Me.CommentInput.Name = "txtCorreoVendedor"
        Me.CommentInput.Size = New System.Drawing.Size(394, 22)
        Me.CommentInput.TabIndex = 3
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(511, 13)
        Me.StatusLabel.Name = "Label14"
        Me.StatusLabel.Size = New System.Drawing.Size(109, 14)
        Me.StatusLabel.TabIndex = 31
        Me.StatusLabel.Text = "Contacto Empresa x Cliente"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LockUserLabel
        '
        Me.LockUserLabel.ForeColor = System.Drawing.Color.Firebrick
        Me.LockUserLabel.Location = New System.Drawing.Point(14, 21)
        Me.LockUserLabel.Name = "LockUserLabel"
        Me.LockUserLabel.Size = New System.Drawing.Size(664, 14)
        Me.LockUserLabel.TabIndex = 209
        '
        'Validator
        '
        Me.Validator.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.Validator.ContainerControl = Me
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPanel.BackColor = System.Drawing.Color.White
        Me.ButtonPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonPanel.Controls.Add(Me.SearchClientButton)
        Me.ButtonPanel.Controls.Add(Me.LockUserLabel)
        Me.ButtonPanel.Controls.Add(Me.ImageBox)
        Me.ButtonPanel.Location = New System.Drawing.Point(-10, -5)
        Me.ButtonPanel.Name = "Panel1"
        Me.ButtonPanel.Size = New System.Drawing.Size(1075, 42)
        Me.ButtonPanel.TabIndex = 9
        '
        'SearchClientButton
        '
        Me.SearchClientButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SearchClientButton.BackColor = System.Drawing.Color.White
        Me.SearchClientButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SearchClientButton.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.SearchClientButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SearchClientButton.Location = New System.Drawing.Point(906, 5)
        Me.SearchClientButton.Name = "btnHelp"
        Me.SearchClientButton.Size = New System.Drawing.Size(42, 34)
        Me.SearchClientButton.TabIndex = 210
        Me.SearchClientButton.Tag = "Ayuda"
        Me.SearchClientButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SearchClientButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.SearchClientButton, "Ayuda")
        Me.SearchClientButton.UseVisualStyleBackColor = False
        '
        'ImageBox
        '
        Me.ImageBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageBox.Image = My.Resources.Resources.logoRGB
        Me.ImageBox.Location = New System.Drawing.Point(953, 14)
        Me.ImageBox.Name = "PictureBox1"
        Me.ImageBox.Size = New System.Drawing.Size(110, 24)
        Me.ImageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ImageBox.TabIndex = 4
        Me.ImageBox.TabStop = False
        '
        'CancelButton2
        '
        Me.CancelButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton2.BackColor = System.Drawing.Color.DarkGray
        Me.CancelButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton2.Image = My.Resources.Resources.next
        Me.CancelButton2.Location = New System.Drawing.Point(314, 242)
        Me.CancelButton2.Name = "btnLocalizarCliente"
        Me.CancelButton2.Size = New System.Drawing.Size(46, 35)
        Me.CancelButton2.TabIndex = 10
        Me.CancelButton2.Tag = "Resumen"
        Me.CancelButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HelpToolTip.SetToolTip(Me.CancelButton2, "Buscar cliente.")
        Me.CancelButton2.UseVisualStyleBackColor = False
        '
        'ClearButton2
        '
        Me.ClearButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearButton2.BackColor = System.Drawing.Color.Transparent
        Me.ClearButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ClearButton2.Image = My.Resources.Resources.limpiar
        Me.ClearButton2.Location = New System.Drawing.Point(352, 7)
        Me.ClearButton2.Margin = New System.Windows.Forms.Padding(2)
        Me.ClearButton2.Name = "btnBuscar"
        Me.ClearButton2.Size = New System.Drawing.Size(17, 17)
        Me.ClearButton2.TabIndex = 0
        Me.HelpToolTip.SetToolTip(Me.ClearButton2, "Limpiar")
        Me.ClearButton2.UseVisualStyleBackColor = False
        '
        'NinthLabel
        '
        Me.NinthLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NinthLabel.AutoSize = True
        Me.NinthLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NinthLabel.ForeColor = System.Drawing.Color.DimGray
        Me.NinthLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NinthLabel.Location = New System.Drawing.Point(7, 601)
        Me.NinthLabel.Name = "lblMensaje"
        Me.NinthLabel.Size = New System.Drawing.Size(427, 13)
        Me.NinthLabel.TabIndex = 99
        Me.NinthLabel.Text = "NOTA: Cuando cambie los valores de la parte izquierda, de clic en el botón 'Busca" & _
            "r' (Lupa)."
        Me.NinthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DetailsPanel
        '
        Me.DetailsPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsPanel.BackColor = System.Drawing.Color.DarkGray
        Me.DetailsPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailsPanel.Controls.Add(Me.OptionsGroup)
        Me.DetailsPanel.Controls.Add(Me.CancelButton2)
        Me.DetailsPanel.Controls.Add(Me.ContactPanel)
        Me.DetailsPanel.Location = New System.Drawing.Point(345, 166)
        Me.DetailsPanel.Name = "pnlLocalizacion"
        Me.DetailsPanel.Size = New System.Drawing.Size(367, 285)
        Me.DetailsPanel.TabIndex = 100
        Me.DetailsPanel.Visible = False
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.MailCheckBox)
        Me.OptionsGroup.Controls.Add(Me.SmsCheckBox)
        Me.OptionsGroup.Controls.Add(Me.PhoneCheckBox)
        Me.OptionsGroup.Controls.Add(Me.FaxCheckBox)
        Me.OptionsGroup.Controls.Add(Me.EmailCheckBox)
        Me.OptionsGroup.Controls.Add(Me.ReferralCheckBox)
        Me.OptionsGroup.Controls.Add(Me.NewsletterCheckBox)
        Me.OptionsGroup.Controls.Add(Me.TaxExemptCheckBox)
        Me.OptionsGroup.Controls.Add(Me.ActiveCheckBox)
        Me.OptionsGroup.Controls.Add(Me.VipCheckBox)
        Me.OptionsGroup.Location = New System.Drawing.Point(6, 37)
        Me.OptionsGroup.Name = "gbTipo"
        Me.OptionsGroup.Size = New System.Drawing.Size(352, 199)
        Me.OptionsGroup.TabIndex = 58
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Empresa"
        '
        'MailCheckBox
        '
        Me.MailCheckBox.AutoSize = True
        Me.MailCheckBox.Location = New System.Drawing.Point(189, 27)
        Me.MailCheckBox.Name = "chkEmpresaTodos"
        Me.MailCheckBox.Size = New System.Drawing.Size(79, 18)
        Me.MailCheckBox.TabIndex = 7
        Me.MailCheckBox.Tag = "Colecta"
        Me.MailCheckBox.Text = "HHM, AF"
        Me.MailCheckBox.UseVisualStyleBackColor = True
        '
        'SmsCheckBox
        '
        Me.SmsCheckBox.AutoSize = True
        Me.SmsCheckBox.Location = New System.Drawing.Point(189, 49)
        Me.SmsCheckBox.Name = "chkEmpresa3"
        Me.SmsCheckBox.Size = New System.Drawing.Size(115, 18)
        Me.SmsCheckBox.TabIndex = 8
        Me.SmsCheckBox.Tag = "ALH Reciclado"
        Me.SmsCheckBox.Text = "Colector de latas"
        Me.SmsCheckBox.UseVisualStyleBackColor = True
        '
        'PhoneCheckBox
        '
        Me.PhoneCheckBox.AutoSize = True
        Me.PhoneCheckBox.Location = New System.Drawing.Point(33, 27)
        Me.PhoneCheckBox.Name = "chkEmpresaFierro"
        Me.PhoneCheckBox.Size = New System.Drawing.Size(70, 18)
        Me.PhoneCheckBox.TabIndex = 0
        Me.PhoneCheckBox.Tag = "Empresa fierro"
        Me.PhoneCheckBox.Text = "AF, AS, AR"
        Me.PhoneCheckBox.UseVisualStyleBackColor = True
        '
        'FaxCheckBox
        '
        Me.FaxCheckBox.AutoSize = True
        Me.FaxCheckBox.Location = New System.Drawing.Point(189, 71)
        Me.FaxCheckBox.Name = "chkEmpresa4"
        Me.FaxCheckBox.Size = New System.Drawing.Size(59, 18)
        Me.FaxCheckBox.TabIndex = 9
        Me.FaxCheckBox.Tag = "Todos"
        Me.FaxCheckBox.Text = "Todos"
        Me.FaxCheckBox.UseVisualStyleBackColor = True
        '
        'EmailCheckBox
        '
        Me.EmailCheckBox.AutoSize = True
        Me.EmailCheckBox.Location = New System.Drawing.Point(33, 49)
        Me.EmailCheckBox.Name = "chkEmpresa5"
        Me.EmailCheckBox.Size = New System.Drawing.Size(75, 18)
        Me.EmailCheckBox.TabIndex = 1
        Me.EmailCheckBox.Tag = "Empresa latas"
        Me.EmailCheckBox.Text = "AG, AZ,AL"
        Me.EmailCheckBox.UseVisualStyleBackColor = True
        '
        'ReferralCheckBox
        '
        Me.ReferralCheckBox.AutoSize = True
        Me.ReferralCheckBox.Location = New System.Drawing.Point(33, 71)
        Me.ReferralCheckBox.Name = "chkEmpresa6"
        Me.ReferralCheckBox.Size = New System.Drawing.Size(82, 18)
        Me.ReferralCheckBox.TabIndex = 2
        Me.ReferralCheckBox.Tag = "Empresa cartón"
        Me.ReferralCheckBox.Text = "Alto Bobinas"
        Me.ReferralCheckBox.UseVisualStyleBackColor = True
        '
        'NewsletterCheckBox
        '
        Me.NewsletterCheckBox.AutoSize = True
        Me.NewsletterCheckBox.Location = New System.Drawing.Point(33, 167)
        Me.NewsletterCheckBox.Name = "chkEmpresa2"
        Me.NewsletterCheckBox.Size = New System.Drawing.Size(85, 18)
        Me.NewsletterCheckBox.TabIndex = 6
        Me.NewsletterCheckBox.Tag = "Metales"
        Me.NewsletterCheckBox.Text = "Todas Prod."
        Me.NewsletterCheckBox.UseVisualStyleBackColor = True
        '
        'TaxExemptCheckBox
        '
        Me.TaxExemptCheckBox.AutoSize = True
        Me.TaxExemptCheckBox.Location = New System.Drawing.Point(33, 95)
        Me.TaxExemptCheckBox.Name = "chkEmpresa7"
        Me.TaxExemptCheckBox.Size = New System.Drawing.Size(49, 18)
        Me.TaxExemptCheckBox.TabIndex = 3
        Me.TaxExemptCheckBox.Tag = "AS,AR,AG"
        Me.TaxExemptCheckBox.Text = "AS, AR,"
        Me.TaxExemptCheckBox.UseVisualStyleBackColor = True
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.AutoSize = True
        Me.ActiveCheckBox.Location = New System.Drawing.Point(33, 143)
        Me.ActiveCheckBox.Name = "chkEmpresa8"
        Me.ActiveCheckBox.Size = New System.Drawing.Size(82, 18)
        Me.ActiveCheckBox.TabIndex = 5
        Me.ActiveCheckBox.Tag = "Revestido"
        Me.ActiveCheckBox.Text = "Generación"
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'VipCheckBox
        '
        Me.VipCheckBox.AutoSize = True
        Me.VipCheckBox.Location = New System.Drawing.Point(33, 119)
        Me.VipCheckBox.Name = "VipCheckBox"
        Me.VipCheckBox.Size = New System.Drawing.Size(82, 18)
        Me.VipCheckBox.TabIndex = 4
        Me.VipCheckBox.Tag = ""
        Me.VipCheckBox.Text = ""
        Me.VipCheckBox.UseVisualStyleBackColor = True
        '
        'ContactPanel
        '
        Me.ContactPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactPanel.BackColor = System.Drawing.Color.White
        Me.ContactPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContactPanel.Controls.Add(Me.NotesLabel2)
        Me.ContactPanel.Controls.Add(Me.ClearButton2)
        Me.ContactPanel.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.ContactPanel.Location = New System.Drawing.Point(-7, -6)
        Me.ContactPanel.Name = "chkEmpresa1"
        Me.ContactPanel.Size = New System.Drawing.Size(383, 36)
        Me.ContactPanel.TabIndex = 57
        '
        'NotesLabel2
        '
        Me.NotesLabel2.AutoSize = True
        Me.NotesLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesLabel2.Location = New System.Drawing.Point(14, 13)
        Me.NotesLabel2.Name = "Label42"
        Me.NotesLabel2.Size = New System.Drawing.Size(130, 14)
        Me.NotesLabel2.TabIndex = 2
        Me.NotesLabel2.Text = "Grupos de empresa"
        Me.NotesLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAgregarCliente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1059, 622)
        Me.Controls.Add(Me.DetailsPanel)
        Me.Controls.Add(Me.NinthLabel)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.ContactGroup)
        Me.Controls.Add(Me.SaveButton2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1280, 1024)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(930, 642)
        Me.Name = "frmAgregarCliente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Catálogo de clientes"
        Me.ContactGroup.ResumeLayout(False)
        Me.ContactGroup.PerformLayout()
        Me.SearchGroupBox.ResumeLayout(False)
        Me.SearchGroupBox.PerformLayout()
        Me.ControlsPanel.ResumeLayout(False)
        Me.ControlsPanel.PerformLayout()
        CType(Me.Validator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        CType(Me.ImageBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailsPanel.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ContactPanel.ResumeLayout(False)
        Me.ContactPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ' Controls this designer creates that frmAgregarCliente.vb (the other version) does not declare.
    Friend WithEvents CityLabel, ClientNameLabel, FaxLabel, HintLabel, IdLabel, NameLabel2, NotesLabel2, PhoneLabel2, PostalLabel, ReferenceLabel, RegionLabel, RemarksLabel, StatusLabel, StatusLabel2, TaxLabel, TitleLabel, ZipLabel As System.Windows.Forms.Label
    Friend WithEvents CancelButton2, ClearButton, ClearButton2, CloseButton, PrintButton, SaveButton, SaveButton2 As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton, HelpButton As System.Windows.Forms.Button
    Friend WithEvents AddressInput, CodeInput, CommentInput, FaxInput, NotesInput, PhoneInput, RemarksTextBox, SearchInput As System.Windows.Forms.TextBox
    Friend WithEvents BirthDatePicker, EndDatePicker, ExpiryDatePicker, StartDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents ContactGroup, OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CategoryCombo, CityCombo, CountryCombo, SalesRepCombo, StateCombo, TypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ActiveCheckBox, EmailCheckBox, FaxCheckBox, MailCheckBox, NewsletterCheckBox, PhoneCheckBox, ReferralCheckBox, SmsCheckBox, TaxExemptCheckBox, VipCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonPanel, ContactPanel, DetailsPanel As System.Windows.Forms.Panel
    Friend WithEvents Validator As System.Windows.Forms.ErrorProvider
    Friend WithEvents ClientKindRadio, ClientTypeRadio, MaleRadio As System.Windows.Forms.RadioButton

End Class
End Namespace
