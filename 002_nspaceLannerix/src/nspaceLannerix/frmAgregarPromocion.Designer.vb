Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgregarPromocion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgregarPromocion))
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.DetailsGroupBox = New System.Windows.Forms.GroupBox()
        Me.AmountTextBox = New System.Windows.Forms.TextBox()
        Me.AmountLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.DiscountTextBox = New System.Windows.Forms.TextBox()
        Me.PromotionListView = New System.Windows.Forms.ListView()
        Me.DescriptionColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DiscountColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AmountColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DiscountLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.FieldHints = New System.Windows.Forms.ToolTip(Me.components)
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailsGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.TitleLabel)
        Me.HeaderPanel.Controls.Add(Me.LogoPictureBox)
        Me.HeaderPanel.Location = New System.Drawing.Point(-8, -9)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(694, 43)
        Me.HeaderPanel.TabIndex = 12
        '
        'TitleLabel
        '
        Me.TitleLabel.ForeColor = System.Drawing.Color.Firebrick
        Me.TitleLabel.Location = New System.Drawing.Point(11, 20)
        Me.TitleLabel.Name = "lblUsuarioBloqueo"
        Me.TitleLabel.Size = New System.Drawing.Size(453, 15)
        Me.TitleLabel.TabIndex = 35
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.Image = My.Resources.Resources.Lannerix_web_logo_peque
        Me.LogoPictureBox.Location = New System.Drawing.Point(566, 14)
        Me.LogoPictureBox.Name = "PictureBox2"
        Me.LogoPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 4
        Me.LogoPictureBox.TabStop = False
        '
        'DetailsGroupBox
        '
        Me.DetailsGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsGroupBox.BackColor = System.Drawing.Color.LightGray
        Me.DetailsGroupBox.Controls.Add(Me.AmountTextBox)
        Me.DetailsGroupBox.Controls.Add(Me.AmountLabel)
        Me.DetailsGroupBox.Controls.Add(Me.DescriptionTextBox)
        Me.DetailsGroupBox.Controls.Add(Me.DiscountTextBox)
        Me.DetailsGroupBox.Controls.Add(Me.PromotionListView)
        Me.DetailsGroupBox.Controls.Add(Me.DiscountLabel)
        Me.DetailsGroupBox.Controls.Add(Me.DescriptionLabel)
        Me.DetailsGroupBox.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DetailsGroupBox.Location = New System.Drawing.Point(6, 38)
        Me.DetailsGroupBox.Name = "GroupBox1"
        Me.DetailsGroupBox.Size = New System.Drawing.Size(663, 509)
        Me.DetailsGroupBox.TabIndex = 11
        Me.DetailsGroupBox.TabStop = False
        Me.DetailsGroupBox.Text = "Premio"
        '
        'AmountTextBox
        '
        Me.AmountTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountTextBox.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.AmountTextBox.Location = New System.Drawing.Point(572, 39)
        Me.AmountTextBox.MaxLength = 500
        Me.AmountTextBox.Name = "Label2"
        Me.AmountTextBox.Size = New System.Drawing.Size(80, 22)
        Me.AmountTextBox.TabIndex = 3
        Me.AmountTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AmountLabel
        '
        Me.AmountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountLabel.AutoSize = True
        Me.AmountLabel.Location = New System.Drawing.Point(593, 22)
        Me.AmountLabel.Name = "Label1"
        Me.AmountLabel.Size = New System.Drawing.Size(57, 14)
        Me.AmountLabel.TabIndex = 30
        Me.AmountLabel.Text = "Descuento"
        Me.AmountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DescriptionTextBox.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DescriptionTextBox.Location = New System.Drawing.Point(11, 39)
        Me.DescriptionTextBox.MaxLength = 100
        Me.DescriptionTextBox.Name = "txtDto"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(450, 22)
        Me.DescriptionTextBox.TabIndex = 1
        '
        'DiscountTextBox
        '
        Me.DiscountTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DiscountTextBox.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DiscountTextBox.Location = New System.Drawing.Point(464, 39)
        Me.DiscountTextBox.MaxLength = 500
        Me.DiscountTextBox.Name = "txtDescripcion"
        Me.DiscountTextBox.Size = New System.Drawing.Size(105, 22)
        Me.DiscountTextBox.TabIndex = 2
        Me.DiscountTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PromotionListView
        '
        Me.PromotionListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PromotionListView.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PromotionListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DescriptionColumnHeader, Me.DiscountColumnHeader, Me.AmountColumnHeader})
        Me.PromotionListView.FullRowSelect = True
        Me.PromotionListView.GridLines = True
        Me.PromotionListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.PromotionListView.HideSelection = False
        Me.PromotionListView.Location = New System.Drawing.Point(11, 75)
        Me.PromotionListView.MultiSelect = False
        Me.PromotionListView.Name = "lstPromocion"
        Me.PromotionListView.Size = New System.Drawing.Size(642, 424)
        Me.PromotionListView.TabIndex = 28
        Me.PromotionListView.UseCompatibleStateImageBehavior = False
        Me.PromotionListView.View = System.Windows.Forms.View.Details
        '
        'DescriptionColumnHeader
        '
        Me.DescriptionColumnHeader.Text = "Premio"
        Me.DescriptionColumnHeader.Width = 420
        '
        'DiscountColumnHeader
        '
        Me.DiscountColumnHeader.Text = "Dto"
        Me.DiscountColumnHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DiscountColumnHeader.Width = 118
        '
        'AmountColumnHeader
        '
        Me.AmountColumnHeader.Text = "Importe"
        Me.AmountColumnHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AmountColumnHeader.Width = 80
        '
        'DiscountLabel
        '
        Me.DiscountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DiscountLabel.Location = New System.Drawing.Point(463, 22)
        Me.DiscountLabel.Name = "Label3"
        Me.DiscountLabel.Size = New System.Drawing.Size(110, 14)
        Me.DiscountLabel.TabIndex = 4
        Me.DiscountLabel.Text = "Descripción"
        Me.DiscountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(8, 22)
        Me.DescriptionLabel.Name = "Label9"
        Me.DescriptionLabel.Size = New System.Drawing.Size(78, 14)
        Me.DescriptionLabel.TabIndex = 3
        Me.DescriptionLabel.Text = "Descripción"
        '
        'NoteLabel
        '
        Me.NoteLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.ForeColor = System.Drawing.Color.DimGray
        Me.NoteLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NoteLabel.Location = New System.Drawing.Point(3, 551)
        Me.NoteLabel.Name = "txtImporte"
        Me.NoteLabel.Size = New System.Drawing.Size(457, 13)
        Me.NoteLabel.TabIndex = 98
        Me.NoteLabel.Text = "F1 - Aceptar             Escape - cerrar                                 F3 - ne" & _
            "w               F5 - refresh                    F6 - delete"
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAgregarPromocion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(674, 570)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.DetailsGroupBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(645, 407)
        Me.Name = "frmAgregarPromocion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Promoción"
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailsGroupBox.ResumeLayout(False)
        Me.DetailsGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DetailsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DiscountLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents DiscountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PromotionListView As System.Windows.Forms.ListView
    Friend WithEvents DescriptionColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents DiscountColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents FieldHints As System.Windows.Forms.ToolTip
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents AmountColumnHeader As System.Windows.Forms.ColumnHeader
End Class
End Namespace
