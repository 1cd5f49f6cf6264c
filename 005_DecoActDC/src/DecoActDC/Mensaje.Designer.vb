Namespace DecoActDC
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mensaje
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BodyPanel As System.Windows.Forms.Panel
    Friend WithEvents TitlePanel As System.Windows.Forms.Panel
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents FirstButton As System.Windows.Forms.Button
    Friend WithEvents SecondButton As System.Windows.Forms.Button
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents IconImages As System.Windows.Forms.ImageList
    Friend WithEvents ButtonsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents InfoTextBox As System.Windows.Forms.RichTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mensaje))
        Me.BodyPanel = New System.Windows.Forms.Panel()
        Me.ButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.InfoTextBox = New System.Windows.Forms.RichTextBox()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.TitlePanel = New System.Windows.Forms.Panel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.IconImages = New System.Windows.Forms.ImageList(Me.components)
        Me.BodyPanel.SuspendLayout()
        Me.ButtonsPanel.SuspendLayout()
        Me.TitlePanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BodyPanel
        '
        Me.BodyPanel.BackColor = System.Drawing.Color.Silver
        Me.BodyPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BodyPanel.Controls.Add(Me.ButtonsPanel)
        Me.BodyPanel.Controls.Add(Me.InfoTextBox)
        Me.BodyPanel.Controls.Add(Me.MessageLabel)
        Me.BodyPanel.Controls.Add(Me.TitlePanel)
        Me.BodyPanel.Controls.Add(Me.IconPictureBox)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyPanel.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.BodyPanel.Location = New System.Drawing.Point(0, 0)
        Me.BodyPanel.Name = "Panel1"
        Me.BodyPanel.Size = New System.Drawing.Size(581, 183)
        Me.BodyPanel.TabIndex = 1
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonsPanel.AutoSize = True
        Me.ButtonsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonsPanel.Controls.Add(Me.FirstButton)
        Me.ButtonsPanel.Controls.Add(Me.SecondButton)
        Me.ButtonsPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ButtonsPanel.Location = New System.Drawing.Point(406, 141)
        Me.ButtonsPanel.Name = "FlowLayoutPanel1"
        Me.ButtonsPanel.Size = New System.Drawing.Size(172, 36)
        Me.ButtonsPanel.TabIndex = 16
        '
        'FirstButton
        '
        Me.FirstButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstButton.AutoSize = True
        Me.FirstButton.BackColor = System.Drawing.Color.Silver
        Me.FirstButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FirstButton.DialogResult = System.Windows.Forms.DialogResult.No
        Me.FirstButton.Location = New System.Drawing.Point(89, 3)
        Me.FirstButton.Name = "btn1"
        Me.FirstButton.Size = New System.Drawing.Size(80, 30)
        Me.FirstButton.TabIndex = 2
        Me.FirstButton.UseVisualStyleBackColor = False
        '
        'SecondButton
        '
        Me.SecondButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondButton.AutoSize = True
        Me.SecondButton.BackColor = System.Drawing.Color.Silver
        Me.SecondButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SecondButton.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.SecondButton.Location = New System.Drawing.Point(3, 3)
        Me.SecondButton.Name = "btn2"
        Me.SecondButton.Size = New System.Drawing.Size(80, 30)
        Me.SecondButton.TabIndex = 1
        Me.SecondButton.UseVisualStyleBackColor = False
        '
        'InfoTextBox
        '
        Me.InfoTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InfoTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.InfoTextBox.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.InfoTextBox.Location = New System.Drawing.Point(82, 77)
        Me.InfoTextBox.Name = "txtInfo"
        Me.InfoTextBox.ReadOnly = True
        Me.InfoTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.InfoTextBox.Size = New System.Drawing.Size(492, 51)
        Me.InfoTextBox.TabIndex = 15
        Me.InfoTextBox.Text = ""
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MessageLabel.BackColor = System.Drawing.Color.Silver
        Me.MessageLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MessageLabel.Location = New System.Drawing.Point(82, 46)
        Me.MessageLabel.Name = "lblTextoMsg"
        Me.MessageLabel.Size = New System.Drawing.Size(492, 126)
        Me.MessageLabel.TabIndex = 13
        '
        'TitlePanel
        '
        Me.TitlePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitlePanel.BackColor = System.Drawing.Color.White
        Me.TitlePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TitlePanel.Controls.Add(Me.LogoPictureBox)
        Me.TitlePanel.Controls.Add(Me.TitleLabel)
        Me.TitlePanel.Location = New System.Drawing.Point(-6, -6)
        Me.TitlePanel.Name = "Panel2"
        Me.TitlePanel.Size = New System.Drawing.Size(604, 40)
        Me.TitlePanel.TabIndex = 9
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.BackColor = System.Drawing.Color.White
        Me.LogoPictureBox.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(472, 12)
        Me.LogoPictureBox.Name = "PictureBox2"
        Me.LogoPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 3
        Me.LogoPictureBox.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(9, 12)
        Me.TitleLabel.Name = "lblTituloMsg"
        Me.TitleLabel.Size = New System.Drawing.Size(460, 24)
        Me.TitleLabel.TabIndex = 1
        '
        'IconPictureBox
        '
        Me.IconPictureBox.BackColor = System.Drawing.Color.Silver
        Me.IconPictureBox.Location = New System.Drawing.Point(7, 47)
        Me.IconPictureBox.Name = "imgIcono"
        Me.IconPictureBox.Size = New System.Drawing.Size(67, 64)
        Me.IconPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IconPictureBox.TabIndex = 1
        Me.IconPictureBox.TabStop = False
        '
        'IconImages
        '
        Me.IconImages.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconImages.TransparentColor = System.Drawing.Color.Transparent
        Me.IconImages.Images.SetKeyName(0, "Question.ico")
        Me.IconImages.Images.SetKeyName(1, "normal.ico")
        Me.IconImages.Images.SetKeyName(2, "Aviso.ico")
        Me.IconImages.Images.SetKeyName(3, "Error.ico")
        Me.IconImages.Images.SetKeyName(4, "serious.ico")
        Me.IconImages.Images.SetKeyName(5, "Reload.ico")
        Me.IconImages.Images.SetKeyName(6, "information.ico")
        Me.IconImages.Images.SetKeyName(7, "download.ico")
        '
        'Mensaje
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.GrayText
        Me.ClientSize = New System.Drawing.Size(581, 183)
        Me.Controls.Add(Me.BodyPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Mensaje"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mensaje"
        Me.BodyPanel.ResumeLayout(False)
        Me.BodyPanel.PerformLayout()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ButtonsPanel.PerformLayout()
        Me.TitlePanel.ResumeLayout(False)
        Me.TitlePanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
