Namespace nspaceLannerix
Partial Class frmCatalogos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCatalogos))
        Me.ListPanel2 = New System.Windows.Forms.Panel
        Me.CatalogPicture = New System.Windows.Forms.PictureBox
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.FirstTab = New System.Windows.Forms.TabPage
        Me.DetailPanel = New System.Windows.Forms.Panel
        Me.MainSplit = New System.Windows.Forms.SplitContainer
        Me.ItemList = New System.Windows.Forms.ListView
        Me.ItemColumn = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.DetailList = New System.Windows.Forms.ListView
        Me.DetailColumn = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox
        Me.SecondTab = New System.Windows.Forms.TabPage
        Me.CategoryTree = New System.Windows.Forms.TreeView
        Me.SmallImages = New System.Windows.Forms.ImageList(Me._components)
        Me.ConfirmButton = New System.Windows.Forms.Button
        Me.LargeImages = New System.Windows.Forms.ImageList(Me._components)
        Me.HelpTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.FooterPanel2 = New System.Windows.Forms.Panel
        Me.LogoBox = New System.Windows.Forms.PictureBox
        Me.ImageBox = New System.Windows.Forms.PictureBox
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.SearchTextBox = New System.Windows.Forms.TextBox
        Me.CountLabel2 = New System.Windows.Forms.Label
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ThumbnailBox = New System.Windows.Forms.PictureBox
        Me.CaptionLabel = New System.Windows.Forms.Label
        Me.OkButton = New System.Windows.Forms.Button
        Me.BodyPanel = New System.Windows.Forms.Panel
        Me.SubtitleLabel = New System.Windows.Forms.Label
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.TitleTextBox = New System.Windows.Forms.TextBox
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.HintLabel2 = New System.Windows.Forms.Label
        Me.ToolbarPanel2 = New System.Windows.Forms.Panel
        Me.IconBox = New System.Windows.Forms.PictureBox
        Me.ErrorLabel = New System.Windows.Forms.Label
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.ToolbarPanel = New System.Windows.Forms.Panel
        Me.CatalogFlowPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.DetailPanel2 = New System.Windows.Forms.Panel
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.SaveButton2 = New System.Windows.Forms.Button
        Me.ThumbnailPicture = New System.Windows.Forms.PictureBox
        Me.SaveButton = New System.Windows.Forms.Button
        Me.PreviewBox = New System.Windows.Forms.PictureBox
        Me.LoadWorker = New System.ComponentModel.BackgroundWorker
        Me.ContentSplit = New System.Windows.Forms.SplitContainer
        Me.SidePanel = New System.Windows.Forms.Panel
        Me.SubTabs = New System.Windows.Forms.TabControl
        Me.DetailTab = New System.Windows.Forms.TabPage
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.GalleryPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.ToolBar = New System.Windows.Forms.ToolStrip
        Me.ToolLabel = New System.Windows.Forms.ToolStripLabel
        Me.AddToolButton = New System.Windows.Forms.ToolStripButton
        Me.RemoveToolButton = New System.Windows.Forms.ToolStripButton
        Me.PrintToolButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.StatusText = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.TitleLabel2 = New System.Windows.Forms.Label
        Me.SearchBox = New System.Windows.Forms.TextBox
        Me.NameBox = New System.Windows.Forms.TextBox
        Me.CodeBox = New System.Windows.Forms.TextBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.CountLabel = New System.Windows.Forms.Label
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.DragPanel = New System.Windows.Forms.Panel
        Me.IconPicture = New System.Windows.Forms.PictureBox
        Me.HintLabel = New System.Windows.Forms.Label
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.AddMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.InfoPictureBox = New System.Windows.Forms.PictureBox
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.FilterPanel = New System.Windows.Forms.Panel
        Me.InfoLabel2 = New System.Windows.Forms.Label
        Me.TitleLabel3 = New System.Windows.Forms.Label
        Me.GroupPanel = New System.Windows.Forms.Panel
        Me.HintLabel3 = New System.Windows.Forms.Label
        Me.ListPanel2.SuspendLayout()
        CType(Me.CatalogPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabs.SuspendLayout()
        Me.FirstTab.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.Panel2.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        Me.SecondTab.SuspendLayout()
        Me.FooterPanel2.SuspendLayout()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainPanel.SuspendLayout()
        CType(Me.ThumbnailBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BodyPanel.SuspendLayout()
        Me.ToolbarPanel2.SuspendLayout()
        CType(Me.IconBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ListPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.DetailPanel2.SuspendLayout()
        CType(Me.ThumbnailPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContentSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentSplit.Panel1.SuspendLayout()
        Me.ContentSplit.Panel2.SuspendLayout()
        Me.ContentSplit.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.SubTabs.SuspendLayout()
        Me.DetailTab.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.DragPanel.SuspendLayout()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu.SuspendLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterPanel.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListPanel2
        '
        Me.ListPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListPanel2.BackColor = System.Drawing.Color.White
        Me.ListPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListPanel2.Controls.Add(Me.CatalogPicture)
        Me.ListPanel2.Location = New System.Drawing.Point(-6, -6)
        Me.ListPanel2.Name = "Panel10"
        Me.ListPanel2.Size = New System.Drawing.Size(1322, 43)
        Me.ListPanel2.TabIndex = 56
        '
        'CatalogPicture
        '
        Me.CatalogPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CatalogPicture.Image = Global.My.Resources.Resources._2
        Me.CatalogPicture.Location = New System.Drawing.Point(1191, 14)
        Me.CatalogPicture.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CatalogPicture.Name = "PictureBox1"
        Me.CatalogPicture.Size = New System.Drawing.Size(110, 24)
        Me.CatalogPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.CatalogPicture.TabIndex = 1
        Me.CatalogPicture.TabStop = False
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.FirstTab)
        Me.MainTabs.Controls.Add(Me.SecondTab)
        Me.MainTabs.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainTabs.Location = New System.Drawing.Point(0, 0)
        Me.MainTabs.Name = "TabControl3"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(426, 556)
        Me.MainTabs.TabIndex = 4
        '
        'FirstTab
        '
        Me.FirstTab.Controls.Add(Me.DetailPanel)
        Me.FirstTab.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstTab.Location = New System.Drawing.Point(4, 22)
        Me.FirstTab.Name = "TabPage1"
        Me.FirstTab.Padding = New System.Windows.Forms.Padding(3)
        Me.FirstTab.Size = New System.Drawing.Size(418, 530)
        Me.FirstTab.TabIndex = 0
        Me.FirstTab.Text = "Explorar Materiales"
        Me.FirstTab.UseVisualStyleBackColor = True
        '
        'DetailPanel
        '
        Me.DetailPanel.BackColor = System.Drawing.Color.LightGray
        Me.DetailPanel.Controls.Add(Me.MainSplit)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailPanel.Location = New System.Drawing.Point(3, 3)
        Me.DetailPanel.Name = "Panel13"
        Me.DetailPanel.Size = New System.Drawing.Size(412, 524)
        Me.DetailPanel.TabIndex = 0
        '
        'MainSplit
        '
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.Location = New System.Drawing.Point(0, 0)
        Me.MainSplit.Name = "SplitContainer3"
        Me.MainSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.BackColor = System.Drawing.Color.DimGray
        Me.MainSplit.Panel1.Controls.Add(Me.ItemList)
        '
        'MainSplit.Panel2
        '
        Me.MainSplit.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.MainSplit.Panel2.Controls.Add(Me.DetailList)
        Me.MainSplit.Panel2.Controls.Add(Me.ActiveCheckBox)
        Me.MainSplit.Size = New System.Drawing.Size(412, 524)
        Me.MainSplit.SplitterDistance = 298
        Me.MainSplit.TabIndex = 0
        Me.MainSplit.TabStop = False
        '
        'ItemList
        '
        Me.ItemList.AllowColumnReorder = True
        Me.ItemList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemColumn})
        Me.ItemList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ItemList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ItemList.FullRowSelect = True
        Me.ItemList.GridLines = True
        Me.ItemList.HideSelection = False
        Me.ItemList.Location = New System.Drawing.Point(0, 0)
        Me.ItemList.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.ItemList.MultiSelect = False
        Me.ItemList.Name = "lvItems"
        Me.ItemList.Size = New System.Drawing.Size(412, 298)
        Me.ItemList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ItemList.TabIndex = 12
        Me.ItemList.UseCompatibleStateImageBehavior = False
        Me.ItemList.View = System.Windows.Forms.View.Details
        '
        'ItemColumn
        '
        Me.ItemColumn.Text = "Descripcion"
        Me.ItemColumn.Width = 361
        '
        'DetailList
        '
        Me.DetailList.AllowColumnReorder = True
        Me.DetailList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DetailColumn})
        Me.DetailList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DetailList.FullRowSelect = True
        Me.DetailList.GridLines = True
        Me.DetailList.HideSelection = False
        Me.DetailList.Location = New System.Drawing.Point(0, 0)
        Me.DetailList.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.DetailList.Name = "lvSubcat"
        Me.DetailList.Size = New System.Drawing.Size(412, 200)
        Me.DetailList.TabIndex = 13
        Me.DetailList.UseCompatibleStateImageBehavior = False
        Me.DetailList.View = System.Windows.Forms.View.Details
        '
        'DetailColumn
        '
        Me.DetailColumn.Text = "Descripcion"
        Me.DetailColumn.Width = 360
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ActiveCheckBox.AutoSize = True
        Me.ActiveCheckBox.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActiveCheckBox.Location = New System.Drawing.Point(0, 203)
        Me.ActiveCheckBox.Name = "ChkItem"
        Me.ActiveCheckBox.Size = New System.Drawing.Size(139, 17)
        Me.ActiveCheckBox.TabIndex = 14
        Me.ActiveCheckBox.Text = "Especificación Libre"
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'SecondTab
        '
        Me.SecondTab.Controls.Add(Me.CategoryTree)
        Me.SecondTab.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondTab.Location = New System.Drawing.Point(4, 22)
        Me.SecondTab.Name = "TabPage2"
        Me.SecondTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SecondTab.Size = New System.Drawing.Size(418, 530)
        Me.SecondTab.TabIndex = 1
        Me.SecondTab.Text = "Explorar Características"
        Me.SecondTab.UseVisualStyleBackColor = True
        '
        'CategoryTree
        '
        Me.CategoryTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CategoryTree.HideSelection = False
        Me.CategoryTree.ImageIndex = 0
        Me.CategoryTree.ImageList = Me.SmallImages
        Me.CategoryTree.Location = New System.Drawing.Point(3, 3)
        Me.CategoryTree.Name = "tvCatalogoItems"
        Me.CategoryTree.SelectedImageIndex = 0
        Me.CategoryTree.Size = New System.Drawing.Size(412, 524)
        Me.CategoryTree.TabIndex = 0
        '
        'SmallImages
        '
        Me.SmallImages.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SmallImages.TransparentColor = System.Drawing.Color.Transparent
        Me.SmallImages.Images.SetKeyName(0, "folder-documents.ico")
        Me.SmallImages.Images.SetKeyName(1, "badge04a.ico")
        Me.SmallImages.Images.SetKeyName(2, "folder.ico")
        Me.SmallImages.Images.SetKeyName(3, "FOLDER12.ICO")
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConfirmButton.AutoSize = True
        Me.ConfirmButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConfirmButton.BackColor = System.Drawing.Color.LightGray
        Me.ConfirmButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ConfirmButton.Enabled = False
        Me.ConfirmButton.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmButton.Image = CType(resources.GetObject("btnNuevo_Caracteristica.Image"), System.Drawing.Image)
        Me.ConfirmButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ConfirmButton.Location = New System.Drawing.Point(1084, 559)
        Me.ConfirmButton.Name = "btnNuevo_Caracteristica"
        Me.ConfirmButton.Size = New System.Drawing.Size(203, 34)
        Me.ConfirmButton.TabIndex = 3
        Me.ConfirmButton.Text = "Item caracteristica"
        Me.ConfirmButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ConfirmButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ConfirmButton.UseVisualStyleBackColor = False
        Me.ConfirmButton.Visible = False
        '
        'LargeImages
        '
        Me.LargeImages.ImageStream = CType(resources.GetObject("imlCaracteristicas.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LargeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.LargeImages.Images.SetKeyName(0, "treeView.ico")
        Me.LargeImages.Images.SetKeyName(1, "treeView2.ico")
        '
        'HelpTip
        '
        Me.HelpTip.AutomaticDelay = 100
        Me.HelpTip.AutoPopDelay = 10000
        Me.HelpTip.BackColor = System.Drawing.Color.Gainsboro
        Me.HelpTip.InitialDelay = 100
        Me.HelpTip.ReshowDelay = 20
        Me.HelpTip.ShowAlways = True
        Me.HelpTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'FooterPanel2
        '
        Me.FooterPanel2.BackColor = System.Drawing.Color.Silver
        Me.FooterPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FooterPanel2.Controls.Add(Me.LogoBox)
        Me.FooterPanel2.Controls.Add(Me.ImageBox)
        Me.FooterPanel2.Controls.Add(Me.DescriptionLabel)
        Me.FooterPanel2.Controls.Add(Me.NameTextBox)
        Me.FooterPanel2.Controls.Add(Me.SearchTextBox)
        Me.FooterPanel2.Controls.Add(Me.CountLabel2)
        Me.FooterPanel2.Controls.Add(Me.StatusLabel)
        Me.FooterPanel2.Controls.Add(Me.MainPanel)
        Me.FooterPanel2.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterPanel2.Location = New System.Drawing.Point(212, 215)
        Me.FooterPanel2.Name = "panAddcaracteristica"
        Me.FooterPanel2.Size = New System.Drawing.Size(536, 127)
        Me.FooterPanel2.TabIndex = 5060
        Me.FooterPanel2.Visible = False
        '
        'LogoBox
        '
        Me.LogoBox.BackColor = System.Drawing.Color.White
        Me.LogoBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LogoBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LogoBox.Image = Global.My.Resources.Resources.EliminarSolicitudToolStripMenuItem
        Me.LogoBox.Location = New System.Drawing.Point(516, 36)
        Me.LogoBox.Name = "btnCancelCaracteristica"
        Me.LogoBox.Size = New System.Drawing.Size(9, 9)
        Me.LogoBox.TabIndex = 5061
        Me.LogoBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.LogoBox, "Cancelar")
        Me.LogoBox.Visible = False
        '
        'ImageBox
        '
        Me.ImageBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImageBox.Image = Global.My.Resources.Resources.GuardaryCompartir
        Me.ImageBox.Location = New System.Drawing.Point(442, 34)
        Me.ImageBox.Name = "btnAddCaracteristica"
        Me.ImageBox.Size = New System.Drawing.Size(85, 85)
        Me.ImageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImageBox.TabIndex = 5060
        Me.ImageBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.ImageBox, "Guardar formato de archivo")
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.ForeColor = System.Drawing.Color.DimGray
        Me.DescriptionLabel.Location = New System.Drawing.Point(4, 106)
        Me.DescriptionLabel.Name = "Label9"
        Me.DescriptionLabel.Size = New System.Drawing.Size(321, 13)
        Me.DescriptionLabel.TabIndex = 5059
        Me.DescriptionLabel.Text = "Especifique la información de la especificación técnica"
        '
        'NameTextBox
        '
        Me.NameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameTextBox.Location = New System.Drawing.Point(77, 59)
        Me.NameTextBox.MaxLength = 200
        Me.NameTextBox.Name = "txtCarace_def"
        Me.NameTextBox.Size = New System.Drawing.Size(359, 21)
        Me.NameTextBox.TabIndex = 509
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTextBox.BackColor = System.Drawing.Color.Gainsboro
        Me.SearchTextBox.Location = New System.Drawing.Point(77, 35)
        Me.SearchTextBox.MaxLength = 100
        Me.SearchTextBox.Name = "txtCarac_nombre"
        Me.SearchTextBox.ReadOnly = True
        Me.SearchTextBox.Size = New System.Drawing.Size(359, 21)
        Me.SearchTextBox.TabIndex = 508
        '
        'CountLabel2
        '
        Me.CountLabel2.AutoSize = True
        Me.CountLabel2.Location = New System.Drawing.Point(5, 65)
        Me.CountLabel2.Name = "label8"
        Me.CountLabel2.Size = New System.Drawing.Size(60, 13)
        Me.CountLabel2.TabIndex = 506
        Me.CountLabel2.Text = "Definición:"
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(5, 43)
        Me.StatusLabel.Name = "Label7"
        Me.StatusLabel.Size = New System.Drawing.Size(47, 13)
        Me.StatusLabel.TabIndex = 505
        Me.StatusLabel.Text = "Nombre:"
        '
        'MainPanel
        '
        Me.MainPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.ThumbnailBox)
        Me.MainPanel.Controls.Add(Me.CaptionLabel)
        Me.MainPanel.Controls.Add(Me.OkButton)
        Me.MainPanel.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.MainPanel.Location = New System.Drawing.Point(-12, -12)
        Me.MainPanel.Name = "panel11"
        Me.MainPanel.Size = New System.Drawing.Size(562, 40)
        Me.MainPanel.TabIndex = 504
        '
        'ThumbnailBox
        '
        Me.ThumbnailBox.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.ThumbnailBox.Location = New System.Drawing.Point(13, 12)
        Me.ThumbnailBox.Name = "PictureBox2"
        Me.ThumbnailBox.Size = New System.Drawing.Size(25, 25)
        Me.ThumbnailBox.TabIndex = 5056
        Me.ThumbnailBox.TabStop = False
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.Location = New System.Drawing.Point(39, 22)
        Me.CaptionLabel.Name = "Label2"
        Me.CaptionLabel.Size = New System.Drawing.Size(97, 13)
        Me.CaptionLabel.TabIndex = 5055
        Me.CaptionLabel.Text = "Nueva Categoría"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.BackColor = System.Drawing.Color.Transparent
        Me.OkButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OkButton.Image = Global.My.Resources.Resources.EliminarSolicitudToolStripMenuItem
        Me.OkButton.Location = New System.Drawing.Point(526, 13)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(2)
        Me.OkButton.Name = "btnCancel2"
        Me.OkButton.Size = New System.Drawing.Size(17, 17)
        Me.OkButton.TabIndex = 5054
        Me.HelpToolTip.SetToolTip(Me.OkButton, "Ocultar formulario")
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'BodyPanel
        '
        Me.BodyPanel.BackColor = System.Drawing.Color.Silver
        Me.BodyPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BodyPanel.Controls.Add(Me.SubtitleLabel)
        Me.BodyPanel.Controls.Add(Me.CodeTextBox)
        Me.BodyPanel.Controls.Add(Me.TitleTextBox)
        Me.BodyPanel.Controls.Add(Me.NoteLabel)
        Me.BodyPanel.Controls.Add(Me.HintLabel2)
        Me.BodyPanel.Controls.Add(Me.ToolbarPanel2)
        Me.BodyPanel.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BodyPanel.Location = New System.Drawing.Point(217, 208)
        Me.BodyPanel.Name = "panAddCategoria"
        Me.BodyPanel.Size = New System.Drawing.Size(526, 117)
        Me.BodyPanel.TabIndex = 5061
        Me.BodyPanel.Visible = False
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtitleLabel.ForeColor = System.Drawing.Color.DimGray
        Me.SubtitleLabel.Location = New System.Drawing.Point(4, 97)
        Me.SubtitleLabel.Name = "Label3"
        Me.SubtitleLabel.Size = New System.Drawing.Size(321, 13)
        Me.SubtitleLabel.TabIndex = 5059
        Me.SubtitleLabel.Text = "Especifique la información de la especificación técnica"
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CodeTextBox.Location = New System.Drawing.Point(129, 63)
        Me.CodeTextBox.MaxLength = 200
        Me.CodeTextBox.Name = "Label6"
        Me.CodeTextBox.Size = New System.Drawing.Size(383, 21)
        Me.CodeTextBox.TabIndex = 509
        '
        'TitleTextBox
        '
        Me.TitleTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleTextBox.Location = New System.Drawing.Point(129, 39)
        Me.TitleTextBox.MaxLength = 200
        Me.TitleTextBox.Name = "txtCateg_def"
        Me.TitleTextBox.Size = New System.Drawing.Size(383, 21)
        Me.TitleTextBox.TabIndex = 508
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(5, 69)
        Me.NoteLabel.Name = "Label5"
        Me.NoteLabel.Size = New System.Drawing.Size(112, 13)
        Me.NoteLabel.TabIndex = 506
        Me.NoteLabel.Text = "Objetivo general :"
        '
        'HintLabel2
        '
        Me.HintLabel2.AutoSize = True
        Me.HintLabel2.Location = New System.Drawing.Point(5, 45)
        Me.HintLabel2.Name = "Label4"
        Me.HintLabel2.Size = New System.Drawing.Size(121, 13)
        Me.HintLabel2.TabIndex = 505
        Me.HintLabel2.Text = "Nombre de categoría:"
        '
        'ToolbarPanel2
        '
        Me.ToolbarPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolbarPanel2.BackColor = System.Drawing.Color.White
        Me.ToolbarPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolbarPanel2.Controls.Add(Me.IconBox)
        Me.ToolbarPanel2.Controls.Add(Me.ErrorLabel)
        Me.ToolbarPanel2.Controls.Add(Me.CancelButton)
        Me.ToolbarPanel2.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.ToolbarPanel2.Location = New System.Drawing.Point(-12, -12)
        Me.ToolbarPanel2.Name = "Panel14"
        Me.ToolbarPanel2.Size = New System.Drawing.Size(552, 40)
        Me.ToolbarPanel2.TabIndex = 504
        '
        'IconBox
        '
        Me.IconBox.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.IconBox.Location = New System.Drawing.Point(13, 12)
        Me.IconBox.Name = "PictureBox8"
        Me.IconBox.Size = New System.Drawing.Size(25, 25)
        Me.IconBox.TabIndex = 5056
        Me.IconBox.TabStop = False
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = True
        Me.ErrorLabel.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLabel.Location = New System.Drawing.Point(39, 22)
        Me.ErrorLabel.Name = "Label12"
        Me.ErrorLabel.Size = New System.Drawing.Size(242, 13)
        Me.ErrorLabel.TabIndex = 5055
        Me.ErrorLabel.Text = "Nueva Categoría de subcategoría"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.Color.Transparent
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton.Image = Global.My.Resources.Resources.EliminarSolicitudToolStripMenuItem
        Me.CancelButton.Location = New System.Drawing.Point(516, 13)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CancelButton.Name = "btnCancelTerminoNJ"
        Me.CancelButton.Size = New System.Drawing.Size(17, 17)
        Me.CancelButton.TabIndex = 5054
        Me.HelpToolTip.SetToolTip(Me.CancelButton, "Ocultar formulario")
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ListPanel
        '
        Me.ListPanel.BackColor = System.Drawing.Color.Silver
        Me.ListPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListPanel.Controls.Add(Me.ToolbarPanel)
        Me.ListPanel.Controls.Add(Me.DetailPanel2)
        Me.ListPanel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListPanel.Location = New System.Drawing.Point(464, 129)
        Me.ListPanel.Name = "panAddtermino"
        Me.ListPanel.Size = New System.Drawing.Size(772, 354)
        Me.ListPanel.TabIndex = 5062
        Me.ListPanel.Visible = False
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolbarPanel.AutoScroll = True
        Me.ToolbarPanel.BackColor = System.Drawing.Color.LightGray
        Me.ToolbarPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolbarPanel.Controls.Add(Me.CatalogFlowPanel)
        Me.ToolbarPanel.Font = New System.Drawing.Font("MS Reference Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolbarPanel.Location = New System.Drawing.Point(5, 32)
        Me.ToolbarPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolbarPanel.Name = "FlowLayoutPanel1"
        Me.ToolbarPanel.Padding = New System.Windows.Forms.Padding(80, 20, 50, 50)
        Me.ToolbarPanel.Size = New System.Drawing.Size(761, 315)
        Me.ToolbarPanel.TabIndex = 505
        '
        'CatalogFlowPanel
        '
        Me.CatalogFlowPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CatalogFlowPanel.AutoScroll = True
        Me.CatalogFlowPanel.Location = New System.Drawing.Point(4, 3)
        Me.CatalogFlowPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.CatalogFlowPanel.Name = "CatalogFlowPanel"
        Me.CatalogFlowPanel.Size = New System.Drawing.Size(751, 306)
        Me.CatalogFlowPanel.TabIndex = 4
        '
        'DetailPanel2
        '
        Me.DetailPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailPanel2.BackColor = System.Drawing.Color.White
        Me.DetailPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailPanel2.Controls.Add(Me.FooterLabel)
        Me.DetailPanel2.Controls.Add(Me.SaveButton2)
        Me.DetailPanel2.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.DetailPanel2.Location = New System.Drawing.Point(-12, -12)
        Me.DetailPanel2.Name = "Panel9"
        Me.DetailPanel2.Size = New System.Drawing.Size(798, 40)
        Me.DetailPanel2.TabIndex = 504
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.Location = New System.Drawing.Point(13, 21)
        Me.FooterLabel.Name = "Label13"
        Me.FooterLabel.Size = New System.Drawing.Size(70, 13)
        Me.FooterLabel.TabIndex = 5055
        Me.FooterLabel.Text = "Materiales"
        '
        'SaveButton2
        '
        Me.SaveButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton2.BackColor = System.Drawing.Color.Transparent
        Me.SaveButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SaveButton2.Image = Global.My.Resources.Resources.EliminarSolicitudToolStripMenuItem
        Me.SaveButton2.Location = New System.Drawing.Point(762, 13)
        Me.SaveButton2.Margin = New System.Windows.Forms.Padding(2)
        Me.SaveButton2.Name = "btnNuevaCategoria"
        Me.SaveButton2.Size = New System.Drawing.Size(17, 17)
        Me.SaveButton2.TabIndex = 5054
        Me.HelpToolTip.SetToolTip(Me.SaveButton2, "Cancelar")
        Me.SaveButton2.UseVisualStyleBackColor = False
        '
        'ThumbnailPicture
        '
        Me.ThumbnailPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ThumbnailPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThumbnailPicture.Image = Global.My.Resources.Resources.GuardaryCompartir
        Me.ThumbnailPicture.Location = New System.Drawing.Point(442, 36)
        Me.ThumbnailPicture.Name = "btnSeleccionar"
        Me.ThumbnailPicture.Size = New System.Drawing.Size(85, 85)
        Me.ThumbnailPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ThumbnailPicture.TabIndex = 511
        Me.ThumbnailPicture.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.ThumbnailPicture, "Seleccionar")
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.BackColor = System.Drawing.Color.Transparent
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SaveButton.Image = Global.My.Resources.Resources.EliminarSolicitudToolStripMenuItem
        Me.SaveButton.Location = New System.Drawing.Point(526, 13)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(2)
        Me.SaveButton.Name = "Button7"
        Me.SaveButton.Size = New System.Drawing.Size(17, 17)
        Me.SaveButton.TabIndex = 5054
        Me.HelpToolTip.SetToolTip(Me.SaveButton, "Cancelar")
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'PreviewBox
        '
        Me.PreviewBox.BackColor = System.Drawing.Color.White
        Me.PreviewBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PreviewBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PreviewBox.Image = Global.My.Resources.Resources.EliminarSolicitudToolStripMenuItem
        Me.PreviewBox.Location = New System.Drawing.Point(516, 38)
        Me.PreviewBox.Name = "PictureBox9"
        Me.PreviewBox.Size = New System.Drawing.Size(9, 9)
        Me.PreviewBox.TabIndex = 5058
        Me.PreviewBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.PreviewBox, "Cerrar formulario")
        Me.PreviewBox.Visible = False
        '
        'ContentSplit
        '
        Me.ContentSplit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentSplit.Location = New System.Drawing.Point(6, 43)
        Me.ContentSplit.Name = "SplitContainer2"
        '
        'ContentSplit.Panel1
        '
        Me.ContentSplit.Panel1.Controls.Add(Me.MainTabs)
        '
        'ContentSplit.Panel2
        '
        Me.ContentSplit.Panel2.Controls.Add(Me.SidePanel)
        Me.ContentSplit.Size = New System.Drawing.Size(1288, 555)
        Me.ContentSplit.SplitterDistance = 421
        Me.ContentSplit.SplitterWidth = 5
        Me.ContentSplit.TabIndex = 0
        '
        'SidePanel
        '
        Me.SidePanel.AutoScroll = True
        Me.SidePanel.Controls.Add(Me.SubTabs)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidePanel.Location = New System.Drawing.Point(0, 0)
        Me.SidePanel.Name = "Panel6"
        Me.SidePanel.Size = New System.Drawing.Size(862, 555)
        Me.SidePanel.TabIndex = 6
        '
        'SubTabs
        '
        Me.SubTabs.Controls.Add(Me.DetailTab)
        Me.SubTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubTabs.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubTabs.HotTrack = True
        Me.SubTabs.Location = New System.Drawing.Point(0, 0)
        Me.SubTabs.Name = "TabControl1"
        Me.SubTabs.SelectedIndex = 0
        Me.SubTabs.Size = New System.Drawing.Size(862, 555)
        Me.SubTabs.TabIndex = 1
        '
        'DetailTab
        '
        Me.DetailTab.Controls.Add(Me.FooterPanel)
        Me.DetailTab.Controls.Add(Me.ToolBar)
        Me.DetailTab.Controls.Add(Me.StatusBar)
        Me.DetailTab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailTab.Location = New System.Drawing.Point(4, 22)
        Me.DetailTab.Margin = New System.Windows.Forms.Padding(0)
        Me.DetailTab.Name = "TabPage3"
        Me.DetailTab.Size = New System.Drawing.Size(854, 529)
        Me.DetailTab.TabIndex = 0
        Me.DetailTab.Text = "Descripcion"
        Me.DetailTab.UseVisualStyleBackColor = True
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.Color.Transparent
        Me.FooterPanel.Controls.Add(Me.GalleryPanel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterPanel.Location = New System.Drawing.Point(0, 25)
        Me.FooterPanel.Name = "panRaiz"
        Me.FooterPanel.Size = New System.Drawing.Size(854, 482)
        Me.FooterPanel.TabIndex = 0
        '
        'GalleryPanel
        '
        Me.GalleryPanel.AutoScroll = True
        Me.GalleryPanel.AutoScrollMinSize = New System.Drawing.Size(100, 100)
        Me.GalleryPanel.BackColor = System.Drawing.Color.Transparent
        Me.GalleryPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GalleryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GalleryPanel.Location = New System.Drawing.Point(0, 0)
        Me.GalleryPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.GalleryPanel.Name = "FlowLayoutPanel2"
        Me.GalleryPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GalleryPanel.Size = New System.Drawing.Size(854, 482)
        Me.GalleryPanel.TabIndex = 4
        '
        'ToolBar
        '
        Me.ToolBar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolLabel, Me.AddToolButton, Me.RemoveToolButton, Me.PrintToolButton, Me.DeleteButton})
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolStrip2"
        Me.ToolBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolBar.Size = New System.Drawing.Size(854, 25)
        Me.ToolBar.TabIndex = 5
        Me.ToolBar.Text = "ToolStrip1"
        '
        'ToolLabel
        '
        Me.ToolLabel.Name = "ToolStripLabel1"
        Me.ToolLabel.Size = New System.Drawing.Size(0, 22)
        '
        'AddToolButton
        '
        Me.AddToolButton.Enabled = False
        Me.AddToolButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddToolButton.Image = Global.My.Resources.Resources._49
        Me.AddToolButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AddToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddToolButton.Name = "ToolStripButton1"
        Me.AddToolButton.Size = New System.Drawing.Size(52, 22)
        Me.AddToolButton.Text = "Subir"
        Me.AddToolButton.ToolTipText = "Ir hacia arriba"
        Me.AddToolButton.Visible = False
        '
        'RemoveToolButton
        '
        Me.RemoveToolButton.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoveToolButton.Image = Global.My.Resources.Resources._28
        Me.RemoveToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveToolButton.Name = "ToolStripBackBtn"
        Me.RemoveToolButton.Size = New System.Drawing.Size(66, 22)
        Me.RemoveToolButton.Text = "Atrás"
        Me.RemoveToolButton.ToolTipText = "Atrás"
        Me.RemoveToolButton.Visible = False
        '
        'PrintToolButton
        '
        Me.PrintToolButton.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintToolButton.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.PrintToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolButton.Name = "ToolStripButton3"
        Me.PrintToolButton.Size = New System.Drawing.Size(63, 22)
        Me.PrintToolButton.Text = "Nuevo"
        Me.PrintToolButton.ToolTipText = "Claves"
        Me.PrintToolButton.Visible = False
        '
        'DeleteButton
        '
        Me.DeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButton.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.DeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteButton.Name = "ToolStripButton2"
        Me.DeleteButton.Size = New System.Drawing.Size(23, 22)
        Me.DeleteButton.Text = "Configuraciones"
        Me.DeleteButton.Visible = False
        '
        'StatusBar
        '
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusText, Me.ToolProgress})
        Me.StatusBar.Location = New System.Drawing.Point(0, 507)
        Me.StatusBar.Name = "StatusStrip1"
        Me.StatusBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusBar.Size = New System.Drawing.Size(854, 22)
        Me.StatusBar.TabIndex = 1
        Me.StatusBar.Text = "StatusStrip1"
        '
        'StatusText
        '
        Me.StatusText.BackColor = System.Drawing.SystemColors.Control
        Me.StatusText.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusText.ForeColor = System.Drawing.Color.Black
        Me.StatusText.Name = "lblStatus"
        Me.StatusText.Size = New System.Drawing.Size(0, 17)
        '
        'ToolProgress
        '
        Me.ToolProgress.Name = "pBar2"
        Me.ToolProgress.Size = New System.Drawing.Size(100, 16)
        Me.ToolProgress.Visible = False
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.Silver
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel.Controls.Add(Me.TitleLabel2)
        Me.HeaderPanel.Controls.Add(Me.PreviewBox)
        Me.HeaderPanel.Controls.Add(Me.ThumbnailPicture)
        Me.HeaderPanel.Controls.Add(Me.SearchBox)
        Me.HeaderPanel.Controls.Add(Me.NameBox)
        Me.HeaderPanel.Controls.Add(Me.CodeBox)
        Me.HeaderPanel.Controls.Add(Me.TitleLabel)
        Me.HeaderPanel.Controls.Add(Me.CountLabel)
        Me.HeaderPanel.Controls.Add(Me.InfoLabel)
        Me.HeaderPanel.Controls.Add(Me.DragPanel)
        Me.HeaderPanel.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderPanel.Location = New System.Drawing.Point(212, 270)
        Me.HeaderPanel.Name = "Panel13a"
        Me.HeaderPanel.Size = New System.Drawing.Size(536, 131)
        Me.HeaderPanel.TabIndex = 59
        Me.HeaderPanel.Visible = False
        '
        'TitleLabel2
        '
        Me.TitleLabel2.AutoSize = True
        Me.TitleLabel2.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel2.ForeColor = System.Drawing.Color.DimGray
        Me.TitleLabel2.Location = New System.Drawing.Point(5, 112)
        Me.TitleLabel2.Name = "Label11"
        Me.TitleLabel2.Size = New System.Drawing.Size(346, 13)
        Me.TitleLabel2.TabIndex = 5059
        Me.TitleLabel2.Text = "Especifique la nomenclatura y unidad de medida del nuevo material"
        '
        'SearchBox
        '
        Me.SearchBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchBox.Location = New System.Drawing.Point(78, 83)
        Me.SearchBox.MaxLength = 6
        Me.SearchBox.Name = "txttermino_txtid"
        Me.SearchBox.Size = New System.Drawing.Size(71, 21)
        Me.SearchBox.TabIndex = 510
        Me.SearchBox.Text = "00.00.0000"
        Me.SearchBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NameBox
        '
        Me.NameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameBox.Location = New System.Drawing.Point(78, 59)
        Me.NameBox.MaxLength = 200
        Me.NameBox.Name = "txttermino_txtUnid"
        Me.NameBox.Size = New System.Drawing.Size(358, 21)
        Me.NameBox.TabIndex = 509
        '
        'CodeBox
        '
        Me.CodeBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CodeBox.Location = New System.Drawing.Point(78, 35)
        Me.CodeBox.MaxLength = 100
        Me.CodeBox.Name = "txttermino_txtcod"
        Me.CodeBox.Size = New System.Drawing.Size(358, 21)
        Me.CodeBox.TabIndex = 508
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(5, 87)
        Me.TitleLabel.Name = "Label16"
        Me.TitleLabel.Size = New System.Drawing.Size(72, 13)
        Me.TitleLabel.TabIndex = 507
        Me.TitleLabel.Text = "Nomenclatura"
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = True
        Me.CountLabel.Location = New System.Drawing.Point(5, 65)
        Me.CountLabel.Name = "Label15"
        Me.CountLabel.Size = New System.Drawing.Size(60, 13)
        Me.CountLabel.TabIndex = 506
        Me.CountLabel.Text = "Definición:"
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Location = New System.Drawing.Point(5, 43)
        Me.InfoLabel.Name = "Label14"
        Me.InfoLabel.Size = New System.Drawing.Size(47, 13)
        Me.InfoLabel.TabIndex = 505
        Me.InfoLabel.Text = "Nombre:"
        '
        'DragPanel
        '
        Me.DragPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DragPanel.BackColor = System.Drawing.Color.White
        Me.DragPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DragPanel.Controls.Add(Me.IconPicture)
        Me.DragPanel.Controls.Add(Me.HintLabel)
        Me.DragPanel.Controls.Add(Me.SaveButton)
        Me.DragPanel.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.DragPanel.Location = New System.Drawing.Point(-12, -12)
        Me.DragPanel.Name = "Panel15"
        Me.DragPanel.Size = New System.Drawing.Size(562, 40)
        Me.DragPanel.TabIndex = 504
        '
        'IconPicture
        '
        Me.IconPicture.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.IconPicture.Location = New System.Drawing.Point(13, 12)
        Me.IconPicture.Name = "PictureBox10"
        Me.IconPicture.Size = New System.Drawing.Size(25, 25)
        Me.IconPicture.TabIndex = 5056
        Me.IconPicture.TabStop = False
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.Location = New System.Drawing.Point(38, 22)
        Me.HintLabel.Name = "Label18"
        Me.HintLabel.Size = New System.Drawing.Size(108, 13)
        Me.HintLabel.TabIndex = 5055
        Me.HintLabel.Text = "Nueva categoría"
        '
        'ContextMenu
        '
        Me.ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddMenuItem, Me.EditMenuItem, Me.DeleteMenuItem})
        Me.ContextMenu.Name = "ContextMenuStrip1"
        Me.ContextMenu.Size = New System.Drawing.Size(261, 70)
        '
        'AddMenuItem
        '
        Me.AddMenuItem.Name = "EliminarArchivoToolStripMenuItem"
        Me.AddMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.AddMenuItem.Text = "Eliminar archivo"
        Me.AddMenuItem.Visible = False
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "VisualizarArchivoToolStripMenuItem"
        Me.EditMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.EditMenuItem.Text = "Visualizar archivo"
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = "ToolStripMenuItem1"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.DeleteMenuItem.Text = "Eliminar subcategoria"
        '
        'InfoPictureBox
        '
        Me.InfoPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfoPictureBox.Image = Global.My.Resources.Resources.descarga
        Me.InfoPictureBox.Location = New System.Drawing.Point(5, 30)
        Me.InfoPictureBox.Name = "PictureBox5"
        Me.InfoPictureBox.Size = New System.Drawing.Size(61, 58)
        Me.InfoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.InfoPictureBox.TabIndex = 511
        Me.InfoPictureBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.InfoPictureBox, "Imagen de referencia")
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Enabled = True
        Me.RefreshTimer.Interval = 300
        '
        'FilterPanel
        '
        Me.FilterPanel.BackColor = System.Drawing.Color.Silver
        Me.FilterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilterPanel.Controls.Add(Me.InfoPictureBox)
        Me.FilterPanel.Controls.Add(Me.InfoLabel2)
        Me.FilterPanel.Controls.Add(Me.TitleLabel3)
        Me.FilterPanel.Controls.Add(Me.GroupPanel)
        Me.FilterPanel.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterPanel.Location = New System.Drawing.Point(77, 113)
        Me.FilterPanel.Name = "Panel16"
        Me.FilterPanel.Size = New System.Drawing.Size(276, 104)
        Me.FilterPanel.TabIndex = 5063
        Me.FilterPanel.Visible = False
        '
        'InfoLabel2
        '
        Me.InfoLabel2.AutoSize = True
        Me.InfoLabel2.Location = New System.Drawing.Point(70, 61)
        Me.InfoLabel2.Name = "Label19"
        Me.InfoLabel2.Size = New System.Drawing.Size(141, 13)
        Me.InfoLabel2.TabIndex = 506
        Me.InfoLabel2.Text = "Ruta de catálogos general"
        '
        'TitleLabel3
        '
        Me.TitleLabel3.AutoSize = True
        Me.TitleLabel3.Location = New System.Drawing.Point(70, 41)
        Me.TitleLabel3.Name = "Label20"
        Me.TitleLabel3.Size = New System.Drawing.Size(127, 13)
        Me.TitleLabel3.TabIndex = 505
        Me.TitleLabel3.Text = "Fecha de elaboración."
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.BackColor = System.Drawing.Color.White
        Me.GroupPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GroupPanel.Controls.Add(Me.HintLabel3)
        Me.GroupPanel.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.GroupPanel.Location = New System.Drawing.Point(-12, -12)
        Me.GroupPanel.Name = "Panel1"
        Me.GroupPanel.Size = New System.Drawing.Size(302, 40)
        Me.GroupPanel.TabIndex = 504
        '
        'HintLabel3
        '
        Me.HintLabel3.AutoSize = True
        Me.HintLabel3.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel3.Location = New System.Drawing.Point(14, 21)
        Me.HintLabel3.Name = "Label21"
        Me.HintLabel3.Size = New System.Drawing.Size(100, 13)
        Me.HintLabel3.TabIndex = 5055
        Me.HintLabel3.Text = "Favor de instalar"
        '
        'frmCatalogos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1300, 603)
        Me.Controls.Add(Me.FilterPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.FooterPanel2)
        Me.Controls.Add(Me.BodyPanel)
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.ContentSplit)
        Me.Controls.Add(Me.ListPanel2)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimumSize = New System.Drawing.Size(1000, 500)
        Me.Name = "frmCatalogos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Catálogos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ListPanel2.ResumeLayout(False)
        Me.ListPanel2.PerformLayout()
        CType(Me.CatalogPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabs.ResumeLayout(False)
        Me.FirstTab.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.MainSplit.Panel1.ResumeLayout(False)
        Me.MainSplit.Panel2.ResumeLayout(False)
        Me.MainSplit.Panel2.PerformLayout()
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplit.ResumeLayout(False)
        Me.SecondTab.ResumeLayout(False)
        Me.FooterPanel2.ResumeLayout(False)
        Me.FooterPanel2.PerformLayout()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        CType(Me.ThumbnailBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BodyPanel.ResumeLayout(False)
        Me.BodyPanel.PerformLayout()
        Me.ToolbarPanel2.ResumeLayout(False)
        Me.ToolbarPanel2.PerformLayout()
        CType(Me.IconBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ListPanel.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.DetailPanel2.ResumeLayout(False)
        Me.DetailPanel2.PerformLayout()
        CType(Me.ThumbnailPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentSplit.Panel1.ResumeLayout(False)
        Me.ContentSplit.Panel2.ResumeLayout(False)
        CType(Me.ContentSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentSplit.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        Me.SubTabs.ResumeLayout(False)
        Me.DetailTab.ResumeLayout(False)
        Me.DetailTab.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.DragPanel.ResumeLayout(False)
        Me.DragPanel.PerformLayout()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu.ResumeLayout(False)
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterPanel.PerformLayout()
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListPanel2 As System.Windows.Forms.Panel
    Friend WithEvents CatalogPicture As System.Windows.Forms.PictureBox
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents FirstTab As System.Windows.Forms.TabPage
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents ItemList As System.Windows.Forms.ListView
    Friend WithEvents ItemColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DetailList As System.Windows.Forms.ListView
    Friend WithEvents DetailColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SecondTab As System.Windows.Forms.TabPage
    Friend WithEvents CategoryTree As System.Windows.Forms.TreeView
    Friend WithEvents SmallImages As System.Windows.Forms.ImageList
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents LargeImages As System.Windows.Forms.ImageList
    Friend WithEvents HelpTip As System.Windows.Forms.ToolTip
    Friend WithEvents FooterPanel2 As System.Windows.Forms.Panel
    Friend WithEvents LogoBox As System.Windows.Forms.PictureBox
    Friend WithEvents ImageBox As System.Windows.Forms.PictureBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CountLabel2 As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ThumbnailBox As System.Windows.Forms.PictureBox
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BodyPanel As System.Windows.Forms.Panel
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents HintLabel2 As System.Windows.Forms.Label
    Friend WithEvents ToolbarPanel2 As System.Windows.Forms.Panel
    Friend WithEvents IconBox As System.Windows.Forms.PictureBox
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents CatalogFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DetailPanel2 As System.Windows.Forms.Panel
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents SaveButton2 As System.Windows.Forms.Button
    Friend WithEvents ThumbnailPicture As System.Windows.Forms.PictureBox
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents PreviewBox As System.Windows.Forms.PictureBox
    Friend WithEvents LoadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContentSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents SubTabs As System.Windows.Forms.TabControl
    Friend WithEvents DetailTab As System.Windows.Forms.TabPage
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents GalleryPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents AddToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RemoveToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents SearchBox As System.Windows.Forms.TextBox
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents DragPanel As System.Windows.Forms.Panel
    Friend WithEvents IconPicture As System.Windows.Forms.PictureBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend Shadows WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents InfoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents InfoLabel2 As System.Windows.Forms.Label
    Friend WithEvents TitleLabel3 As System.Windows.Forms.Label
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents HintLabel3 As System.Windows.Forms.Label
End Class
End Namespace
