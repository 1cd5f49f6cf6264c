Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsuarios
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUsuarios))
        Me.ControlsPanel = New System.Windows.Forms.Panel()
        Me.ShowPasswordCheckBox = New System.Windows.Forms.CheckBox()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.AddUserTypeButton = New System.Windows.Forms.Button()
        Me.UserTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.UsersListView = New System.Windows.Forms.ListView()
        Me.SecondColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FirstColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.LockedUserLabel = New System.Windows.Forms.Label()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.ControlsPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlsPanel
        '
        Me.ControlsPanel.Controls.Add(Me.ShowPasswordCheckBox)
        Me.ControlsPanel.Controls.Add(Me.PasswordTextBox)
        Me.ControlsPanel.Controls.Add(Me.PasswordLabel)
        Me.ControlsPanel.Controls.Add(Me.AddUserTypeButton)
        Me.ControlsPanel.Controls.Add(Me.UserTypeComboBox)
        Me.ControlsPanel.Controls.Add(Me.TypeLabel)
        Me.ControlsPanel.Controls.Add(Me.NameTextBox)
        Me.ControlsPanel.Controls.Add(Me.NameLabel)
        Me.ControlsPanel.Location = New System.Drawing.Point(6, 46)
        Me.ControlsPanel.Name = "PanelControles"
        Me.ControlsPanel.Size = New System.Drawing.Size(754, 59)
        Me.ControlsPanel.TabIndex = 2
        '
        'ShowPasswordCheckBox
        '
        Me.ShowPasswordCheckBox.AutoSize = True
        Me.ShowPasswordCheckBox.Location = New System.Drawing.Point(427, 36)
        Me.ShowPasswordCheckBox.Name = "chkMostrarClave"
        Me.ShowPasswordCheckBox.Size = New System.Drawing.Size(110, 18)
        Me.ShowPasswordCheckBox.TabIndex = 62
        Me.ShowPasswordCheckBox.Text = "_Mostrar clave"
        Me.ShowPasswordCheckBox.UseVisualStyleBackColor = True
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(64, 33)
        Me.PasswordTextBox.MaxLength = 20
        Me.PasswordTextBox.Name = "txtClave"
        Me.PasswordTextBox.Size = New System.Drawing.Size(359, 22)
        Me.PasswordTextBox.TabIndex = 1
        Me.PasswordTextBox.UseSystemPasswordChar = True
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(2, 35)
        Me.PasswordLabel.Name = "Label3"
        Me.PasswordLabel.Size = New System.Drawing.Size(120, 23)
        Me.PasswordLabel.TabIndex = 61
        Me.PasswordLabel.Text = "CONTRASEÑA:"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AddUserTypeButton
        '
        Me.AddUserTypeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddUserTypeButton.BackColor = System.Drawing.Color.LightGray
        Me.AddUserTypeButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AddUserTypeButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.AddUserTypeButton.Image = My.Resources.Resources.info
        Me.AddUserTypeButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.AddUserTypeButton.Location = New System.Drawing.Point(719, 6)
        Me.AddUserTypeButton.Name = "btnAgregarTipoUsuario"
        Me.AddUserTypeButton.Size = New System.Drawing.Size(28, 24)
        Me.AddUserTypeButton.TabIndex = 3
        Me.AddUserTypeButton.UseVisualStyleBackColor = False
        '
        'UserTypeComboBox
        '
        Me.UserTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UserTypeComboBox.FormattingEnabled = True
        Me.UserTypeComboBox.Location = New System.Drawing.Point(546, 7)
        Me.UserTypeComboBox.Name = "cboTiposUsuarios"
        Me.UserTypeComboBox.Size = New System.Drawing.Size(172, 22)
        Me.UserTypeComboBox.TabIndex = 2
        '
        'TypeLabel
        '
        Me.TypeLabel.Location = New System.Drawing.Point(434, 7)
        Me.TypeLabel.Name = "Label2"
        Me.TypeLabel.Size = New System.Drawing.Size(120, 23)
        Me.TypeLabel.TabIndex = 57
        Me.TypeLabel.Text = "TIPO_USUARIO:"
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(64, 7)
        Me.NameTextBox.MaxLength = 50
        Me.NameTextBox.Name = "txtNombre"
        Me.NameTextBox.Size = New System.Drawing.Size(359, 22)
        Me.NameTextBox.TabIndex = 0
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(2, 10)
        Me.NameLabel.Name = "lblNombre"
        Me.NameLabel.Size = New System.Drawing.Size(120, 23)
        Me.NameLabel.TabIndex = 38
        Me.NameLabel.Text = "NOMBRE:"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UsersListView
        '
        Me.UsersListView.AllowColumnReorder = True
        Me.UsersListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsersListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.SecondColumnHeader, Me.FirstColumnHeader})
        Me.UsersListView.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsersListView.FullRowSelect = True
        Me.UsersListView.HideSelection = False
        Me.UsersListView.Location = New System.Drawing.Point(10, 127)
        Me.UsersListView.MultiSelect = False
        Me.UsersListView.Name = "ltwUsuarios"
        Me.UsersListView.Size = New System.Drawing.Size(742, 317)
        Me.UsersListView.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.UsersListView.TabIndex = 213
        Me.UsersListView.UseCompatibleStateImageBehavior = False
        Me.UsersListView.View = System.Windows.Forms.View.Details
        '
        'SecondColumnHeader
        '
        Me.SecondColumnHeader.Text = "USUARIO"
        Me.SecondColumnHeader.Width = 412
        '
        'FirstColumnHeader
        '
        Me.FirstColumnHeader.Text = "TIPO DE USUARIO"
        Me.FirstColumnHeader.Width = 304
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(8, 107)
        Me.CaptionLabel.Name = "Label1"
        Me.CaptionLabel.Size = New System.Drawing.Size(161, 23)
        Me.CaptionLabel.TabIndex = 212
        Me.CaptionLabel.Text = "USUARIOS:"
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.LockedUserLabel)
        Me.HeaderPanel.Controls.Add(Me.LogoPictureBox)
        Me.HeaderPanel.Location = New System.Drawing.Point(-8, -1)
        Me.HeaderPanel.Name = "Panel2"
        Me.HeaderPanel.Size = New System.Drawing.Size(781, 41)
        Me.HeaderPanel.TabIndex = 214
        '
        'LockedUserLabel
        '
        Me.LockedUserLabel.ForeColor = System.Drawing.Color.Firebrick
        Me.LockedUserLabel.Location = New System.Drawing.Point(16, 18)
        Me.LockedUserLabel.Name = "lblUsuarioBloqueo"
        Me.LockedUserLabel.Size = New System.Drawing.Size(432, 14)
        Me.LockedUserLabel.TabIndex = 3
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.Image = My.Resources.Resources.warning
        Me.LogoPictureBox.Location = New System.Drawing.Point(653, 13)
        Me.LogoPictureBox.Name = "PictureBox2"
        Me.LogoPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 4
        Me.LogoPictureBox.TabStop = False
        '
        'FooterLabel
        '
        Me.FooterLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.ForeColor = System.Drawing.Color.DimGray
        Me.FooterLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FooterLabel.Location = New System.Drawing.Point(10, 452)
        Me.FooterLabel.Name = "Label9"
        Me.FooterLabel.Size = New System.Drawing.Size(432, 13)
        Me.FooterLabel.TabIndex = 217
        Me.FooterLabel.Text = "(*) Campos obligatorios"
        Me.FooterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmUsuarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(761, 473)
        Me.Controls.Add(Me.UsersListView)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.ControlsPanel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimumSize = New System.Drawing.Size(777, 461)
        Me.Name = "frmUsuarios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "USUARIOS"
        Me.ControlsPanel.ResumeLayout(False)
        Me.ControlsPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ControlsPanel As System.Windows.Forms.Panel
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents UsersListView As System.Windows.Forms.ListView
    Friend WithEvents FirstColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SecondColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents LockedUserLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents UserTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AddUserTypeButton As System.Windows.Forms.Button
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents ShowPasswordCheckBox As System.Windows.Forms.CheckBox
End Class
End Namespace
