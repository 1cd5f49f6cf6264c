Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoPedidos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoPedidos))
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.OrdersList = New System.Windows.Forms.ListView()
        Me.IdColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PreIdColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.NameColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.BudgetNumberColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RefColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DescriptionColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DateColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SearchGroup = New System.Windows.Forms.GroupBox()
        Me.ClosedRadio = New System.Windows.Forms.RadioButton()
        Me.AllRadio = New System.Windows.Forms.RadioButton()
        Me.SentRadio = New System.Windows.Forms.RadioButton()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolbarPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SearchGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolbarPanel.BackColor = System.Drawing.Color.White
        Me.ToolbarPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolbarPanel.Controls.Add(Me.LogoPictureBox)
        Me.ToolbarPanel.Location = New System.Drawing.Point(-9, -27)
        Me.ToolbarPanel.Name = "Panel1"
        Me.ToolbarPanel.Size = New System.Drawing.Size(976, 60)
        Me.ToolbarPanel.TabIndex = 54
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.Image = Global.My.Resources.Resources.titLstPedidos
        Me.LogoPictureBox.Location = New System.Drawing.Point(856, 32)
        Me.LogoPictureBox.Name = "PictureBox2"
        Me.LogoPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 4
        Me.LogoPictureBox.TabStop = False
        '
        'OrdersList
        '
        Me.OrdersList.AllowColumnReorder = True
        Me.OrdersList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrdersList.BackColor = System.Drawing.SystemColors.Window
        Me.OrdersList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OrdersList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.IdColumn, Me.PreIdColumn, Me.NameColumn, Me.BudgetNumberColumn, Me.RefColumn, Me.DescriptionColumn, Me.DateColumn})
        Me.OrdersList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OrdersList.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.OrdersList.FullRowSelect = True
        Me.OrdersList.GridLines = True
        Me.OrdersList.HideSelection = False
        Me.OrdersList.Location = New System.Drawing.Point(6, 37)
        Me.OrdersList.MultiSelect = False
        Me.OrdersList.Name = "lstPedidosFabrica"
        Me.OrdersList.Size = New System.Drawing.Size(954, 269)
        Me.OrdersList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.OrdersList.TabIndex = 55
        Me.OrdersList.UseCompatibleStateImageBehavior = False
        Me.OrdersList.View = System.Windows.Forms.View.Details
        '
        'IdColumn
        '
        Me.IdColumn.Text = "ID"
        Me.IdColumn.Width = 0
        '
        'PreIdColumn
        '
        Me.PreIdColumn.Text = "NumPed"
        Me.PreIdColumn.Width = 0
        '
        'NameColumn
        '
        Me.NameColumn.Text = "Num/Pre"
        Me.NameColumn.Width = 88
        '
        'BudgetNumberColumn
        '
        Me.BudgetNumberColumn.Text = "Ref.Ped."
        Me.BudgetNumberColumn.Width = 86
        '
        'RefColumn
        '
        Me.RefColumn.Text = "Respons."
        Me.RefColumn.Width = 100
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.Text = "Descripcion"
        Me.DescriptionColumn.Width = 552
        '
        'DateColumn
        '
        Me.DateColumn.Text = ""
        Me.DateColumn.Width = 102
        '
        'SearchGroup
        '
        Me.SearchGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchGroup.Controls.Add(Me.ClosedRadio)
        Me.SearchGroup.Controls.Add(Me.AllRadio)
        Me.SearchGroup.Controls.Add(Me.SentRadio)
        Me.SearchGroup.Location = New System.Drawing.Point(6, 312)
        Me.SearchGroup.Name = "rbtBuscar"
        Me.SearchGroup.Size = New System.Drawing.Size(954, 105)
        Me.SearchGroup.TabIndex = 57
        Me.SearchGroup.TabStop = False
        Me.SearchGroup.Text = "Buscar"
        '
        'ClosedRadio
        '
        Me.ClosedRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ClosedRadio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ClosedRadio.Location = New System.Drawing.Point(25, 22)
        Me.ClosedRadio.Name = "rbtCerrados"
        Me.ClosedRadio.Size = New System.Drawing.Size(238, 24)
        Me.ClosedRadio.TabIndex = 6
        Me.ClosedRadio.Text = "Cerrados"
        '
        'AllRadio
        '
        Me.AllRadio.Checked = True
        Me.AllRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AllRadio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.AllRadio.Location = New System.Drawing.Point(25, 78)
        Me.AllRadio.Name = "rbtBuscarTodos"
        Me.AllRadio.Size = New System.Drawing.Size(199, 24)
        Me.AllRadio.TabIndex = 5
        Me.AllRadio.TabStop = True
        Me.AllRadio.Text = "Todos"
        '
        'SentRadio
        '
        Me.SentRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SentRadio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SentRadio.Location = New System.Drawing.Point(25, 50)
        Me.SentRadio.Name = "rbtEnviados"
        Me.SentRadio.Size = New System.Drawing.Size(238, 24)
        Me.SentRadio.TabIndex = 4
        Me.SentRadio.Text = "Enviados"
        '
        'frmListadoPedidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(965, 432)
        Me.Controls.Add(Me.SearchGroup)
        Me.Controls.Add(Me.OrdersList)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximumSize = New System.Drawing.Size(981, 500)
        Me.Name = "frmListadoPedidos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lista de Pedidos en Fábrica"
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SearchGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents OrdersList As System.Windows.Forms.ListView
    Friend WithEvents IdColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents BudgetNumberColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescriptionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SearchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ClosedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SentRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents PreIdColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents RefColumn As System.Windows.Forms.ColumnHeader
End Class
End Namespace
