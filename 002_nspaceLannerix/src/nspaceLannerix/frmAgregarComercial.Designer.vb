Namespace nspaceLannerix
Partial Class frmAgregarComercial
    Inherits System.Windows.Forms.Form

    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ControlsPanel As System.Windows.Forms.Panel
    Friend WithEvents LockedByLabel As System.Windows.Forms.Label
    Friend WithEvents MerchantsListView As System.Windows.Forms.ListView
    Friend WithEvents IdColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents CodeColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents NameColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneColumnHeader As System.Windows.Forms.ColumnHeader

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    Friend WithEvents Validator As System.Windows.Forms.ErrorProvider
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MobileLabel As System.Windows.Forms.Label
    Friend WithEvents MobilePhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SurnameLabel As System.Windows.Forms.Label
    Friend WithEvents SurnameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FormPanel As System.Windows.Forms.Panel

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgregarComercial))
        Me.LockedByLabel = New System.Windows.Forms.Label()
        Me.ControlsPanel = New System.Windows.Forms.Panel()
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.SurnameTextBox = New System.Windows.Forms.TextBox()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.MobilePhoneTextBox = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox = New System.Windows.Forms.TextBox()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.SurnameLabel = New System.Windows.Forms.Label()
        Me.EmailLabel = New System.Windows.Forms.Label()
        Me.MobileLabel = New System.Windows.Forms.Label()
        Me.PhoneLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.Validator = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.FormPanel = New System.Windows.Forms.Panel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.MerchantsListView = New System.Windows.Forms.ListView()
        Me.NameColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.IdColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.CodeColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.PhoneColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ControlsPanel.SuspendLayout()
        CType(Me.Validator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LockedByLabel
        '
        Me.LockedByLabel.ForeColor = System.Drawing.Color.Firebrick
        Me.LockedByLabel.Location = New System.Drawing.Point(16, 18)
        Me.LockedByLabel.Name = "Label1"
        Me.LockedByLabel.Size = New System.Drawing.Size(676, 14)
        Me.LockedByLabel.TabIndex = 3
        '
        'ControlsPanel
        '
        Me.ControlsPanel.Controls.Add(Me.EmailTextBox)
        Me.ControlsPanel.Controls.Add(Me.SurnameTextBox)
        Me.ControlsPanel.Controls.Add(Me.NameTextBox)
        Me.ControlsPanel.Controls.Add(Me.MobilePhoneTextBox)
        Me.ControlsPanel.Controls.Add(Me.PhoneTextBox)
        Me.ControlsPanel.Controls.Add(Me.CodeTextBox)
        Me.ControlsPanel.Controls.Add(Me.SurnameLabel)
        Me.ControlsPanel.Controls.Add(Me.EmailLabel)
        Me.ControlsPanel.Controls.Add(Me.MobileLabel)
        Me.ControlsPanel.Controls.Add(Me.PhoneLabel)
        Me.ControlsPanel.Controls.Add(Me.NameLabel)
        Me.ControlsPanel.Controls.Add(Me.CodeLabel)
        Me.ControlsPanel.Location = New System.Drawing.Point(7, 46)
        Me.ControlsPanel.Name = "PanelControles"
        Me.ControlsPanel.Size = New System.Drawing.Size(488, 165)
        Me.ControlsPanel.TabIndex = 1
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Location = New System.Drawing.Point(104, 135)
        Me.EmailTextBox.MaxLength = 200
        Me.EmailTextBox.Name = "txtEMail"
        Me.EmailTextBox.Size = New System.Drawing.Size(363, 22)
        Me.EmailTextBox.TabIndex = 6
        '
        'SurnameTextBox
        '
        Me.Validator.SetIconPadding(Me.SurnameTextBox, 2)
        Me.SurnameTextBox.Location = New System.Drawing.Point(104, 57)
        Me.SurnameTextBox.MaxLength = 100
        Me.SurnameTextBox.Name = "txtTelefonoMovil"
        Me.SurnameTextBox.Size = New System.Drawing.Size(363, 22)
        Me.SurnameTextBox.TabIndex = 3
        '
        'NameTextBox
        '
        Me.Validator.SetIconPadding(Me.NameTextBox, 2)
        Me.NameTextBox.Location = New System.Drawing.Point(104, 31)
        Me.NameTextBox.MaxLength = 100
        Me.NameTextBox.Name = "txtTelefono"
        Me.NameTextBox.Size = New System.Drawing.Size(363, 22)
        Me.NameTextBox.TabIndex = 2
        '
        'MobilePhoneTextBox
        '
        Me.Validator.SetIconPadding(Me.MobilePhoneTextBox, 2)
        Me.MobilePhoneTextBox.Location = New System.Drawing.Point(104, 109)
        Me.MobilePhoneTextBox.MaxLength = 9
        Me.MobilePhoneTextBox.Name = "txtNombre"
        Me.MobilePhoneTextBox.Size = New System.Drawing.Size(126, 22)
        Me.MobilePhoneTextBox.TabIndex = 5
        Me.MobilePhoneTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PhoneTextBox
        '
        Me.Validator.SetIconPadding(Me.PhoneTextBox, 2)
        Me.PhoneTextBox.Location = New System.Drawing.Point(104, 83)
        Me.PhoneTextBox.MaxLength = 9
        Me.PhoneTextBox.Name = "txtCodigo"
        Me.PhoneTextBox.Size = New System.Drawing.Size(126, 22)
        Me.PhoneTextBox.TabIndex = 4
        Me.PhoneTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CodeTextBox
        '
        Me.Validator.SetIconPadding(Me.CodeTextBox, 2)
        Me.CodeTextBox.Location = New System.Drawing.Point(104, 5)
        Me.CodeTextBox.MaxLength = 50
        Me.CodeTextBox.Name = "txtApellidos"
        Me.CodeTextBox.Size = New System.Drawing.Size(187, 22)
        Me.CodeTextBox.TabIndex = 1
        '
        'SurnameLabel
        '
        Me.SurnameLabel.Location = New System.Drawing.Point(6, 62)
        Me.SurnameLabel.Name = "Label2"
        Me.SurnameLabel.Size = New System.Drawing.Size(120, 23)
        Me.SurnameLabel.TabIndex = 53
        Me.SurnameLabel.Text = "Teléfono Móvil"
        Me.SurnameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EmailLabel
        '
        Me.EmailLabel.Location = New System.Drawing.Point(6, 140)
        Me.EmailLabel.Name = "Label3"
        Me.EmailLabel.Size = New System.Drawing.Size(120, 23)
        Me.EmailLabel.TabIndex = 49
        Me.EmailLabel.Text = "Email"
        Me.EmailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MobileLabel
        '
        Me.MobileLabel.Location = New System.Drawing.Point(6, 114)
        Me.MobileLabel.Name = "lblCodigo"
        Me.MobileLabel.Size = New System.Drawing.Size(120, 23)
        Me.MobileLabel.TabIndex = 51
        Me.MobileLabel.Text = "Nombre"
        Me.MobileLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PhoneLabel
        '
        Me.PhoneLabel.Location = New System.Drawing.Point(6, 88)
        Me.PhoneLabel.Name = "lblNombre"
        Me.PhoneLabel.Size = New System.Drawing.Size(120, 23)
        Me.PhoneLabel.TabIndex = 48
        Me.PhoneLabel.Text = "Nif"
        Me.PhoneLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(6, 36)
        Me.NameLabel.Name = "lblTelefono"
        Me.NameLabel.Size = New System.Drawing.Size(120, 23)
        Me.NameLabel.TabIndex = 38
        Me.NameLabel.Text = "Teléfono"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(6, 10)
        Me.CodeLabel.Name = "lblMail"
        Me.CodeLabel.Size = New System.Drawing.Size(120, 23)
        Me.CodeLabel.TabIndex = 6
        Me.CodeLabel.Text = "Apellidos"
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(497, 43)
        Me.TitleLabel.Name = "lblUsuarioBloqueo"
        Me.TitleLabel.Size = New System.Drawing.Size(160, 23)
        Me.TitleLabel.TabIndex = 2
        Me.TitleLabel.Text = "Registro Bloqueado por:"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Validator
        '
        Me.Validator.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.Validator.ContainerControl = Me
        '
        'FormPanel
        '
        Me.FormPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FormPanel.BackColor = System.Drawing.Color.White
        Me.FormPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FormPanel.Controls.Add(Me.LockedByLabel)
        Me.FormPanel.Controls.Add(Me.LogoPictureBox)
        Me.FormPanel.Location = New System.Drawing.Point(-10, -1)
        Me.FormPanel.Name = "Panel1"
        Me.FormPanel.Size = New System.Drawing.Size(1006, 41)
        Me.FormPanel.TabIndex = 8
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.Image = My.Resources.Resources.Logotipo
        Me.LogoPictureBox.Location = New System.Drawing.Point(875, 13)
        Me.LogoPictureBox.Name = "PictureBox2"
        Me.LogoPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 4
        Me.LogoPictureBox.TabStop = False
        '
        'HintToolTip
        '
        '
        'NoteLabel
        '
        Me.NoteLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.ForeColor = System.Drawing.Color.DimGray
        Me.NoteLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NoteLabel.Location = New System.Drawing.Point(7, 220)
        Me.NoteLabel.Name = "Label9"
        Me.NoteLabel.Size = New System.Drawing.Size(445, 13)
        Me.NoteLabel.TabIndex = 100
        Me.NoteLabel.Text = "Para anularlos, elija el comercial y pulse la tecla Supr."
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MerchantsListView
        '
        Me.MerchantsListView.AllowColumnReorder = True
        Me.MerchantsListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MerchantsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumnHeader, Me.IdColumnHeader, Me.CodeColumnHeader, Me.PhoneColumnHeader})
        Me.MerchantsListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MerchantsListView.FullRowSelect = True
        Me.MerchantsListView.HideSelection = False
        Me.MerchantsListView.Location = New System.Drawing.Point(500, 65)
        Me.MerchantsListView.MultiSelect = False
        Me.MerchantsListView.Name = "ltwComerciales"
        Me.MerchantsListView.Size = New System.Drawing.Size(476, 168)
        Me.MerchantsListView.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.MerchantsListView.TabIndex = 211
        Me.MerchantsListView.UseCompatibleStateImageBehavior = False
        Me.MerchantsListView.View = System.Windows.Forms.View.Details
        '
        'NameColumnHeader
        '
        Me.NameColumnHeader.Text = "IdComercial"
        Me.NameColumnHeader.Width = 0
        '
        'IdColumnHeader
        '
        Me.IdColumnHeader.Text = "Teléfono"
        Me.IdColumnHeader.Width = 84
        '
        'CodeColumnHeader
        '
        Me.CodeColumnHeader.Text = "Nombre"
        Me.CodeColumnHeader.Width = 150
        '
        'PhoneColumnHeader
        '
        Me.PhoneColumnHeader.Text = "Email"
        Me.PhoneColumnHeader.Width = 210
        '
        'frmAgregarComercial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(984, 241)
        Me.Controls.Add(Me.MerchantsListView)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.ControlsPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.FormPanel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(965, 279)
        Me.Name = "frmAgregarComercial"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Entrada de Pedidos - Comerciales"
        Me.ControlsPanel.ResumeLayout(False)
        Me.ControlsPanel.PerformLayout()
        CType(Me.Validator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FormPanel.ResumeLayout(False)
        Me.FormPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
