Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnvioMail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnvioMail))
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.ParaLabel = New System.Windows.Forms.Label()
        Me.ParaTextBox = New System.Windows.Forms.TextBox()
        Me.SubjectLabel = New System.Windows.Forms.Label()
        Me.SubjectTextBox = New System.Windows.Forms.TextBox()
        Me.MessageTextBox = New System.Windows.Forms.TextBox()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.SendMailButton = New System.Windows.Forms.Button()
        Me.InputErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShipmentsComboBox = New System.Windows.Forms.ComboBox()
        Me.ShipmentHistoryPanel = New System.Windows.Forms.Panel()
        Me.HistoryLabel = New System.Windows.Forms.Label()
        Me.AttachButton = New System.Windows.Forms.Button()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InputErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ShipmentHistoryPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.LogoPictureBox)
        Me.HeaderPanel.Location = New System.Drawing.Point(-11, -3)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(727, 43)
        Me.HeaderPanel.TabIndex = 23
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.Image = Global.My.Resources.Resources.correo
        Me.LogoPictureBox.Location = New System.Drawing.Point(595, 13)
        Me.LogoPictureBox.Name = "PictureBox2"
        Me.LogoPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'ParaLabel
        '
        Me.ParaLabel.AutoSize = True
        Me.ParaLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ParaLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ParaLabel.Location = New System.Drawing.Point(8, 53)
        Me.ParaLabel.Name = "lblPara"
        Me.ParaLabel.Size = New System.Drawing.Size(36, 14)
        Me.ParaLabel.TabIndex = 27
        Me.ParaLabel.Text = "Para:"
        Me.ParaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ParaTextBox
        '
        Me.ParaTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParaTextBox.Location = New System.Drawing.Point(66, 48)
        Me.ParaTextBox.Name = "txtPara"
        Me.ParaTextBox.Size = New System.Drawing.Size(611, 22)
        Me.ParaTextBox.TabIndex = 1
        '
        'SubjectLabel
        '
        Me.SubjectLabel.AutoSize = True
        Me.SubjectLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SubjectLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SubjectLabel.Location = New System.Drawing.Point(8, 80)
        Me.SubjectLabel.Name = "Label2"
        Me.SubjectLabel.Size = New System.Drawing.Size(51, 14)
        Me.SubjectLabel.TabIndex = 31
        Me.SubjectLabel.Text = "Asunto:"
        Me.SubjectLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SubjectTextBox
        '
        Me.SubjectTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SubjectTextBox.Location = New System.Drawing.Point(66, 74)
        Me.SubjectTextBox.Name = "txtAsunto"
        Me.SubjectTextBox.Size = New System.Drawing.Size(611, 22)
        Me.SubjectTextBox.TabIndex = 2
        '
        'MessageTextBox
        '
        Me.MessageTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageTextBox.Location = New System.Drawing.Point(11, 164)
        Me.MessageTextBox.Multiline = True
        Me.MessageTextBox.Name = "txtMensaje"
        Me.MessageTextBox.Size = New System.Drawing.Size(666, 115)
        Me.MessageTextBox.TabIndex = 3
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MessageLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MessageLabel.Location = New System.Drawing.Point(9, 147)
        Me.MessageLabel.Name = "Label3"
        Me.MessageLabel.Size = New System.Drawing.Size(60, 14)
        Me.MessageLabel.TabIndex = 33
        Me.MessageLabel.Text = "Mensaje:"
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SendMailButton
        '
        Me.SendMailButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SendMailButton.AutoSize = True
        Me.SendMailButton.BackColor = System.Drawing.Color.LightGray
        Me.SendMailButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SendMailButton.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.SendMailButton.Image = Global.My.Resources.Resources.correo2
        Me.SendMailButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SendMailButton.Location = New System.Drawing.Point(604, 297)
        Me.SendMailButton.Name = "btnEnviarMail"
        Me.SendMailButton.Size = New System.Drawing.Size(73, 39)
        Me.SendMailButton.TabIndex = 4
        Me.SendMailButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SendMailButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.SendMailButton, "Crear nuevo registro")
        Me.SendMailButton.UseVisualStyleBackColor = False
        '
        'InputErrorProvider
        '
        Me.InputErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.InputErrorProvider.ContainerControl = Me
        '
        'ShipmentsComboBox
        '
        Me.ShipmentsComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShipmentsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ShipmentsComboBox.FormattingEnabled = True
        Me.ShipmentsComboBox.Location = New System.Drawing.Point(3, 21)
        Me.ShipmentsComboBox.Name = "cboEnvios"
        Me.ShipmentsComboBox.Size = New System.Drawing.Size(573, 22)
        Me.ShipmentsComboBox.TabIndex = 35
        '
        'ShipmentHistoryPanel
        '
        Me.ShipmentHistoryPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShipmentHistoryPanel.Controls.Add(Me.ShipmentsComboBox)
        Me.ShipmentHistoryPanel.Controls.Add(Me.HistoryLabel)
        Me.ShipmentHistoryPanel.Location = New System.Drawing.Point(11, 285)
        Me.ShipmentHistoryPanel.Name = "panelHistorialEnvios"
        Me.ShipmentHistoryPanel.Size = New System.Drawing.Size(581, 48)
        Me.ShipmentHistoryPanel.TabIndex = 36
        Me.ShipmentHistoryPanel.Visible = False
        '
        'HistoryLabel
        '
        Me.HistoryLabel.AutoSize = True
        Me.HistoryLabel.Location = New System.Drawing.Point(3, 3)
        Me.HistoryLabel.Name = "Label1"
        Me.HistoryLabel.Size = New System.Drawing.Size(103, 14)
        Me.HistoryLabel.TabIndex = 36
        Me.HistoryLabel.Text = "Historial de envios:"
        '
        'AttachButton
        '
        Me.AttachButton.AutoSize = True
        Me.AttachButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AttachButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AttachButton.Image = Global.My.Resources.Resources.download1
        Me.AttachButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AttachButton.Location = New System.Drawing.Point(66, 101)
        Me.AttachButton.Name = "btnAdjunto"
        Me.AttachButton.Size = New System.Drawing.Size(30, 34)
        Me.AttachButton.TabIndex = 37
        Me.AttachButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AttachButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.AttachButton.UseVisualStyleBackColor = True
        '
        'frmEnvioMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(702, 346)
        Me.Controls.Add(Me.MessageTextBox)
        Me.Controls.Add(Me.AttachButton)
        Me.Controls.Add(Me.ShipmentHistoryPanel)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.SubjectLabel)
        Me.Controls.Add(Me.SubjectTextBox)
        Me.Controls.Add(Me.ParaLabel)
        Me.Controls.Add(Me.ParaTextBox)
        Me.Controls.Add(Me.SendMailButton)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(718, 364)
        Me.Name = "frmEnvioMail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Correo electrónico"
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InputErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ShipmentHistoryPanel.ResumeLayout(False)
        Me.ShipmentHistoryPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ParaLabel As System.Windows.Forms.Label
    Friend WithEvents ParaTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubjectLabel As System.Windows.Forms.Label
    Friend WithEvents SubjectTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MessageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents SendMailButton As System.Windows.Forms.Button
    Friend WithEvents InputErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ShipmentsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ShipmentHistoryPanel As System.Windows.Forms.Panel
    Friend WithEvents HistoryLabel As System.Windows.Forms.Label
    Friend WithEvents AttachButton As System.Windows.Forms.Button
End Class
End Namespace
