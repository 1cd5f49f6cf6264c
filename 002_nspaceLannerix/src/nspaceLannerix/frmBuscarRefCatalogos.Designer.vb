Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscarRefCatalogos
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RadioButtonOne As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTwo As System.Windows.Forms.RadioButton
    Friend WithEvents ResultList As System.Windows.Forms.ListView
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents FilterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscarRefCatalogos))
        Me.RadioButtonTwo = New System.Windows.Forms.RadioButton()
        Me.RadioButtonOne = New System.Windows.Forms.RadioButton()
        Me.ResultList = New System.Windows.Forms.ListView()
        Me.NameColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.IconList = New System.Windows.Forms.ImageList(Me.components)
        Me.FilterTextBox = New System.Windows.Forms.TextBox()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioButtonTwo
        '
        Me.RadioButtonTwo.Location = New System.Drawing.Point(75, 30)
        Me.RadioButtonTwo.Name = "RadioButtonTwo"
        Me.RadioButtonTwo.Size = New System.Drawing.Size(89, 24)
        Me.RadioButtonTwo.TabIndex = 501
        Me.RadioButtonTwo.Text = "Contiene"
        '
        'RadioButtonOne
        '
        Me.RadioButtonOne.Checked = True
        Me.RadioButtonOne.Location = New System.Drawing.Point(5, 30)
        Me.RadioButtonOne.Name = "RadioButtonOne"
        Me.RadioButtonOne.Size = New System.Drawing.Size(80, 24)
        Me.RadioButtonOne.TabIndex = 500
        Me.RadioButtonOne.TabStop = True
        Me.RadioButtonOne.Text = "Empieza"
        '
        'ResultList
        '
        Me.ResultList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn})
        Me.ResultList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ResultList.Location = New System.Drawing.Point(2, 76)
        Me.ResultList.MultiSelect = False
        Me.ResultList.Name = "ResultList"
        Me.ResultList.Size = New System.Drawing.Size(530, 194)
        Me.ResultList.SmallImageList = Me.IconList
        Me.ResultList.TabIndex = 3
        Me.ResultList.UseCompatibleStateImageBehavior = False
        Me.ResultList.View = System.Windows.Forms.View.List
        '
        'NameColumn
        '
        Me.NameColumn.Text = "Referencia"
        Me.NameColumn.Width = 395
        '
        'IconList
        '
        Me.IconList.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconList.Images.SetKeyName(0, "personas.gif")
        Me.IconList.Images.SetKeyName(1, "camiones.gif")
        Me.IconList.Images.SetKeyName(2, "calculadora.gif")
        Me.IconList.Images.SetKeyName(3, "julio.gif")
        '
        'FilterTextBox
        '
        Me.FilterTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterTextBox.Location = New System.Drawing.Point(2, 52)
        Me.FilterTextBox.Name = "FilterTextBox"
        Me.FilterTextBox.Size = New System.Drawing.Size(530, 21)
        Me.FilterTextBox.TabIndex = 1
        Me.HintToolTip.SetToolTip(Me.FilterTextBox, "Filtro")
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.LogoPictureBox)
        Me.HeaderPanel.Location = New System.Drawing.Point(-8, -11)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(559, 40)
        Me.HeaderPanel.TabIndex = 503
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.Image = My.Resources.Resources.Busca_20
        Me.LogoPictureBox.Location = New System.Drawing.Point(428, 12)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'frmBuscarRefCatalogos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(535, 272)
        Me.Controls.Add(Me.FilterTextBox)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.RadioButtonTwo)
        Me.Controls.Add(Me.RadioButtonOne)
        Me.Controls.Add(Me.ResultList)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(21, 558)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(450, 300)
        Me.Name = "frmBuscarRefCatalogos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Buscar entidades"
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
