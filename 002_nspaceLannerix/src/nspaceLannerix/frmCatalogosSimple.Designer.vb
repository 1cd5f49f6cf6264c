Namespace nspaceLannerix
Partial Class frmCatalogosSimple
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCatalogosSimple))
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.MainPictureBox = New System.Windows.Forms.PictureBox()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.FirstTabPage = New System.Windows.Forms.TabPage()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.ItemsListView = New System.Windows.Forms.ListView()
        Me.NameColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ShowInactiveCheckBox = New System.Windows.Forms.CheckBox()
        Me.DetailListView = New System.Windows.Forms.ListView()
        Me.DetailColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.SecondTabPage = New System.Windows.Forms.TabPage()
        Me.CategoryTree = New System.Windows.Forms.TreeView()
        Me.SmallImages = New System.Windows.Forms.ImageList(Me.components)
        Me.AcceptButton = New System.Windows.Forms.Button()
        Me.LargeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.NewFolderPanel = New System.Windows.Forms.Panel()
        Me.RemoveFolderImageBox = New System.Windows.Forms.PictureBox()
        Me.FolderImageBox = New System.Windows.Forms.PictureBox()
        Me.PriceLabel = New System.Windows.Forms.Label()
        Me.PriceTextBox = New System.Windows.Forms.TextBox()
        Me.QuantityTextBox = New System.Windows.Forms.TextBox()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.ShortcutLabel = New System.Windows.Forms.Label()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.EditManufacturerSummaryPanel = New System.Windows.Forms.Panel()
        Me.CatalogSummaryLabel = New System.Windows.Forms.Label()
        Me.CatalogSummaryTextBox = New System.Windows.Forms.TextBox()
        Me.ManufacturerSummaryTextBox = New System.Windows.Forms.TextBox()
        Me.ManufacturerSummaryLabel = New System.Windows.Forms.Label()
        Me.ManufacturerNameLabel = New System.Windows.Forms.Label()
        Me.ManufacturerEditPanel = New System.Windows.Forms.Panel()
        Me.ManufacturerLogoBox = New System.Windows.Forms.PictureBox()
        Me.ManufacturerTitleLabel = New System.Windows.Forms.Label()
        Me.CloseManufacturerPanelButton = New System.Windows.Forms.Button()
        Me.ThumbnailPictureBox = New System.Windows.Forms.PictureBox()
        Me.CanvasCloseButton = New System.Windows.Forms.Button()
        Me.ClosePictureBox = New System.Windows.Forms.PictureBox()
        Me.ExitPictureBox = New System.Windows.Forms.PictureBox()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.LoadWorker = New System.ComponentModel.BackgroundWorker()
        Me.DetailSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.DetailTabs = New System.Windows.Forms.TabControl()
        Me.DetailTabPage = New System.Windows.Forms.TabPage()
        Me.ButtonFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripLabel()
        Me.PrintButton = New System.Windows.Forms.ToolStripButton()
        Me.ExportButton = New System.Windows.Forms.ToolStripButton()
        Me.CloseButton = New System.Windows.Forms.ToolStripButton()
        Me.BottomStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.MessageLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.ThirdTabPage = New System.Windows.Forms.TabPage()
        Me.OuterSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.SecondaryTree = New System.Windows.Forms.TreeView()
        Me.SecondaryStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.SecondaryProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.ValueTextBox = New System.Windows.Forms.TextBox()
        Me.FilterTextBox = New System.Windows.Forms.TextBox()
        Me.FilterLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.TopFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.GridLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.DefaultValueLabel = New System.Windows.Forms.Label()
        Me.NameCaptionLabel = New System.Windows.Forms.Label()
        Me.ParentCaptionLabel = New System.Windows.Forms.Label()
        Me.CanvasPanel = New System.Windows.Forms.Panel()
        Me.ImagePictureBox = New System.Windows.Forms.PictureBox()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.LeftPanel.SuspendLayout()
        CType(Me.MainPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabs.SuspendLayout()
        Me.FirstTabPage.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.MainSplitContainer.Panel1.SuspendLayout()
        Me.MainSplitContainer.Panel2.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()
        Me.SecondTabPage.SuspendLayout()
        Me.NewFolderPanel.SuspendLayout()
        CType(Me.RemoveFolderImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FolderImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolbarPanel.SuspendLayout()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EditManufacturerSummaryPanel.SuspendLayout()
        Me.ManufacturerEditPanel.SuspendLayout()
        CType(Me.ManufacturerLogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThumbnailPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClosePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExitPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailSplitContainer.Panel1.SuspendLayout()
        Me.DetailSplitContainer.Panel2.SuspendLayout()
        Me.DetailSplitContainer.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.DetailTabs.SuspendLayout()
        Me.DetailTabPage.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.BottomStatusStrip.SuspendLayout()
        Me.ThirdTabPage.SuspendLayout()
        Me.OuterSplitContainer.Panel1.SuspendLayout()
        Me.OuterSplitContainer.Panel2.SuspendLayout()
        Me.OuterSplitContainer.SuspendLayout()
        Me.SecondaryStatusStrip.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.CanvasPanel.SuspendLayout()
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'LeftPanel
        '
        Me.LeftPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LeftPanel.BackColor = System.Drawing.Color.White
        Me.LeftPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LeftPanel.Controls.Add(Me.MainPictureBox)
        Me.LeftPanel.Location = New System.Drawing.Point(-6, -6)
        Me.LeftPanel.Name = "pnEncabezado"
        Me.LeftPanel.Size = New System.Drawing.Size(1006, 43)
        Me.LeftPanel.TabIndex = 56
        '
        'MainPictureBox
        '
        Me.MainPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainPictureBox.Image = My.Resources.Resources._EVRAVAN_LOGO
        Me.MainPictureBox.Location = New System.Drawing.Point(875, 14)
        Me.MainPictureBox.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MainPictureBox.Name = "PictureBox3"
        Me.MainPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.MainPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.MainPictureBox.TabIndex = 1
        Me.MainPictureBox.TabStop = False
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.FirstTabPage)
        Me.MainTabs.Controls.Add(Me.SecondTabPage)
        Me.MainTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainTabs.Location = New System.Drawing.Point(0, 0)
        Me.MainTabs.Name = "TabPrincipal"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(384, 369)
        Me.MainTabs.TabIndex = 4
        '
        'FirstTabPage
        '
        Me.FirstTabPage.Controls.Add(Me.RightPanel)
        Me.FirstTabPage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstTabPage.Location = New System.Drawing.Point(4, 22)
        Me.FirstTabPage.Name = "TabPage1"
        Me.FirstTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.FirstTabPage.Size = New System.Drawing.Size(376, 343)
        Me.FirstTabPage.TabIndex = 0
        Me.FirstTabPage.Text = "Por caracteristica"
        Me.FirstTabPage.UseVisualStyleBackColor = True
        '
        'RightPanel
        '
        Me.RightPanel.BackColor = System.Drawing.Color.LightGray
        Me.RightPanel.Controls.Add(Me.MainSplitContainer)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightPanel.Location = New System.Drawing.Point(3, 3)
        Me.RightPanel.Name = "Panel5"
        Me.RightPanel.Size = New System.Drawing.Size(370, 337)
        Me.RightPanel.TabIndex = 0
        '
        'MainSplitContainer
        '
        Me.MainSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.MainSplitContainer.Name = "SplitContainer1"
        Me.MainSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplitContainer.Panel1
        '
        Me.MainSplitContainer.Panel1.BackColor = System.Drawing.Color.DimGray
        Me.MainSplitContainer.Panel1.Controls.Add(Me.ItemsListView)
        '
        'MainSplitContainer.Panel2
        '
        Me.MainSplitContainer.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.MainSplitContainer.Panel2.Controls.Add(Me.ShowInactiveCheckBox)
        Me.MainSplitContainer.Panel2.Controls.Add(Me.DetailListView)
        Me.MainSplitContainer.Size = New System.Drawing.Size(370, 337)
        Me.MainSplitContainer.SplitterDistance = 193
        Me.MainSplitContainer.TabIndex = 0
        Me.MainSplitContainer.TabStop = False
        '
        'ItemsListView
        '
        Me.ItemsListView.AllowColumnReorder = True
        Me.ItemsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumnHeader})
        Me.ItemsListView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ItemsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemsListView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ItemsListView.FullRowSelect = True
        Me.ItemsListView.GridLines = True
        Me.ItemsListView.HideSelection = False
        Me.ItemsListView.Location = New System.Drawing.Point(0, 0)
        Me.ItemsListView.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.ItemsListView.MultiSelect = False
        Me.ItemsListView.Name = "lisEstxCrt"
        Me.ItemsListView.Size = New System.Drawing.Size(370, 193)
        Me.ItemsListView.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ItemsListView.TabIndex = 12
        Me.ItemsListView.UseCompatibleStateImageBehavior = False
        Me.ItemsListView.View = System.Windows.Forms.View.Details
        '
        'NameColumnHeader
        '
        Me.NameColumnHeader.Text = "Características"
        Me.NameColumnHeader.Width = 361
        '
        'ShowInactiveCheckBox
        '
        Me.ShowInactiveCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ShowInactiveCheckBox.AutoSize = True
        Me.ShowInactiveCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowInactiveCheckBox.Location = New System.Drawing.Point(1, 122)
        Me.ShowInactiveCheckBox.Name = "ckTodos2"
        Me.ShowInactiveCheckBox.Size = New System.Drawing.Size(139, 17)
        Me.ShowInactiveCheckBox.TabIndex = 5
        Me.ShowInactiveCheckBox.Text = "Seleccionar todas"
        Me.ShowInactiveCheckBox.UseVisualStyleBackColor = True
        '
        'DetailListView
        '
        Me.DetailListView.AllowColumnReorder = True
        Me.DetailListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DetailColumnHeader})
        Me.DetailListView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DetailListView.FullRowSelect = True
        Me.DetailListView.GridLines = True
        Me.DetailListView.HideSelection = False
        Me.DetailListView.Location = New System.Drawing.Point(0, 0)
        Me.DetailListView.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.DetailListView.Name = "lisCaracteristicas"
        Me.DetailListView.Size = New System.Drawing.Size(370, 118)
        Me.DetailListView.TabIndex = 13
        Me.DetailListView.UseCompatibleStateImageBehavior = False
        Me.DetailListView.View = System.Windows.Forms.View.Details
        '
        'DetailColumnHeader
        '
        Me.DetailColumnHeader.Text = "Caracteristicas"
        Me.DetailColumnHeader.Width = 360
        '
        'SecondTabPage
        '
        Me.SecondTabPage.Controls.Add(Me.CategoryTree)
        Me.SecondTabPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SecondTabPage.Name = "TabPage3"
        Me.SecondTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SecondTabPage.Size = New System.Drawing.Size(376, 343)
        Me.SecondTabPage.TabIndex = 1
        Me.SecondTabPage.Text = "Por categorias"
        Me.SecondTabPage.UseVisualStyleBackColor = True
        '
        'CategoryTree
        '
        Me.CategoryTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CategoryTree.HideSelection = False
        Me.CategoryTree.ImageIndex = 0
        Me.CategoryTree.ImageList = Me.SmallImages
        Me.CategoryTree.Location = New System.Drawing.Point(3, 3)
        Me.CategoryTree.Name = "trvSelCategorias"
        Me.CategoryTree.SelectedImageIndex = 0
        Me.CategoryTree.Size = New System.Drawing.Size(370, 337)
        Me.CategoryTree.TabIndex = 0
        '
        'SmallImages
        '
        Me.SmallImages.ImageStream = CType(resources.GetObject("imgsTreeView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SmallImages.TransparentColor = System.Drawing.Color.Transparent
        Me.SmallImages.Images.SetKeyName(0, "DATA1.ICO")
        Me.SmallImages.Images.SetKeyName(1, "DATA2.ICO")
        Me.SmallImages.Images.SetKeyName(2, "plus.ico")
        Me.SmallImages.Images.SetKeyName(3, "_EVRAVAN.ico")
        '
        'AcceptButton
        '
        Me.AcceptButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AcceptButton.AutoSize = True
        Me.AcceptButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AcceptButton.BackColor = System.Drawing.Color.LightGray
        Me.AcceptButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AcceptButton.Enabled = False
        Me.AcceptButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AcceptButton.Image = CType(resources.GetObject("btnAceptarEstxCrt.Image"), System.Drawing.Image)
        Me.AcceptButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AcceptButton.Location = New System.Drawing.Point(776, 418)
        Me.AcceptButton.Name = "btnAceptarEstxCrt"
        Me.AcceptButton.Size = New System.Drawing.Size(203, 34)
        Me.AcceptButton.TabIndex = 3
        Me.AcceptButton.Text = "Estructuras"
        Me.AcceptButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AcceptButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.AcceptButton.UseVisualStyleBackColor = False
        '
        'LargeImages
        '
        Me.LargeImages.ImageStream = CType(resources.GetObject("listGen.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LargeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.LargeImages.Images.SetKeyName(0, "step.ico")
        Me.LargeImages.Images.SetKeyName(1, "step3.ico")
        '
        'HelpToolTip
        '
        Me.HelpToolTip.AutomaticDelay = 100
        Me.HelpToolTip.AutoPopDelay = 10000
        Me.HelpToolTip.BackColor = System.Drawing.Color.Gainsboro
        Me.HelpToolTip.InitialDelay = 100
        Me.HelpToolTip.ReshowDelay = 20
        Me.HelpToolTip.ShowAlways = True
        Me.HelpToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'NewFolderPanel
        '
        Me.NewFolderPanel.BackColor = System.Drawing.Color.Silver
        Me.NewFolderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NewFolderPanel.Controls.Add(Me.RemoveFolderImageBox)
        Me.NewFolderPanel.Controls.Add(Me.FolderImageBox)
        Me.NewFolderPanel.Controls.Add(Me.PriceLabel)
        Me.NewFolderPanel.Controls.Add(Me.PriceTextBox)
        Me.NewFolderPanel.Controls.Add(Me.QuantityTextBox)
        Me.NewFolderPanel.Controls.Add(Me.TotalLabel)
        Me.NewFolderPanel.Controls.Add(Me.ShortcutLabel)
        Me.NewFolderPanel.Controls.Add(Me.ToolbarPanel)
        Me.NewFolderPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NewFolderPanel.Location = New System.Drawing.Point(6, 443)
        Me.NewFolderPanel.Name = "pnEstxCrt"
        Me.NewFolderPanel.Size = New System.Drawing.Size(536, 127)
        Me.NewFolderPanel.TabIndex = 5060
        Me.NewFolderPanel.Visible = False
        '
        'RemoveFolderImageBox
        '
        Me.RemoveFolderImageBox.BackColor = System.Drawing.Color.White
        Me.RemoveFolderImageBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RemoveFolderImageBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RemoveFolderImageBox.Image = My.Resources.Resources.CerrarX
        Me.RemoveFolderImageBox.Location = New System.Drawing.Point(516, 36)
        Me.RemoveFolderImageBox.Name = "PictureBox7"
        Me.RemoveFolderImageBox.Size = New System.Drawing.Size(9, 9)
        Me.RemoveFolderImageBox.TabIndex = 5061
        Me.RemoveFolderImageBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.RemoveFolderImageBox, "Haga click aqui para dejar de resaltar a esta opciones estructuras")
        Me.RemoveFolderImageBox.Visible = False
        '
        'FolderImageBox
        '
        Me.FolderImageBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FolderImageBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FolderImageBox.Image = My.Resources.Resources._3dx3d
        Me.FolderImageBox.Location = New System.Drawing.Point(442, 34)
        Me.FolderImageBox.Name = "PictureBox8"
        Me.FolderImageBox.Size = New System.Drawing.Size(85, 85)
        Me.FolderImageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.FolderImageBox.TabIndex = 5060
        Me.FolderImageBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.FolderImageBox, "Ampliar imagen")
        '
        'PriceLabel
        '
        Me.PriceLabel.AutoSize = True
        Me.PriceLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PriceLabel.ForeColor = System.Drawing.Color.DimGray
        Me.PriceLabel.Location = New System.Drawing.Point(4, 106)
        Me.PriceLabel.Name = "Label4"
        Me.PriceLabel.Size = New System.Drawing.Size(321, 13)
        Me.PriceLabel.TabIndex = 5059
        Me.PriceLabel.Text = "*La búsqueda por el momento no funciona con caracteres especiales"
        '
        'PriceTextBox
        '
        Me.PriceTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PriceTextBox.Location = New System.Drawing.Point(77, 59)
        Me.PriceTextBox.MaxLength = 200
        Me.PriceTextBox.Name = "txtBusqueda"
        Me.PriceTextBox.Size = New System.Drawing.Size(359, 21)
        Me.PriceTextBox.TabIndex = 509
        '
        'QuantityTextBox
        '
        Me.QuantityTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.QuantityTextBox.BackColor = System.Drawing.Color.Gainsboro
        Me.QuantityTextBox.Location = New System.Drawing.Point(77, 35)
        Me.QuantityTextBox.MaxLength = 100
        Me.QuantityTextBox.Name = "txtCaracteristica"
        Me.QuantityTextBox.ReadOnly = True
        Me.QuantityTextBox.Size = New System.Drawing.Size(359, 21)
        Me.QuantityTextBox.TabIndex = 508
        '
        'TotalLabel
        '
        Me.TotalLabel.AutoSize = True
        Me.TotalLabel.Location = New System.Drawing.Point(5, 65)
        Me.TotalLabel.Name = "Label2"
        Me.TotalLabel.Size = New System.Drawing.Size(60, 13)
        Me.TotalLabel.TabIndex = 506
        Me.TotalLabel.Text = "Buscar por:"
        '
        'ShortcutLabel
        '
        Me.ShortcutLabel.AutoSize = True
        Me.ShortcutLabel.Location = New System.Drawing.Point(5, 43)
        Me.ShortcutLabel.Name = "Label1"
        Me.ShortcutLabel.Size = New System.Drawing.Size(47, 13)
        Me.ShortcutLabel.TabIndex = 505
        Me.ShortcutLabel.Text = "Padre:"
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolbarPanel.BackColor = System.Drawing.Color.White
        Me.ToolbarPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolbarPanel.Controls.Add(Me.PreviewPictureBox)
        Me.ToolbarPanel.Controls.Add(Me.HintLabel)
        Me.ToolbarPanel.Controls.Add(Me.CancelButton)
        Me.ToolbarPanel.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.ToolbarPanel.Location = New System.Drawing.Point(-12, -12)
        Me.ToolbarPanel.Name = "pnDerecha"
        Me.ToolbarPanel.Size = New System.Drawing.Size(562, 40)
        Me.ToolbarPanel.TabIndex = 504
        '
        'PreviewPictureBox
        '
        Me.PreviewPictureBox.Image = CType(resources.GetObject("pcCerrarDerecha.Image"), System.Drawing.Image)
        Me.PreviewPictureBox.Location = New System.Drawing.Point(13, 12)
        Me.PreviewPictureBox.Name = "pcCerrarDerecha"
        Me.PreviewPictureBox.Size = New System.Drawing.Size(25, 25)
        Me.PreviewPictureBox.TabIndex = 5056
        Me.PreviewPictureBox.TabStop = False
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.Location = New System.Drawing.Point(39, 22)
        Me.HintLabel.Name = "Label18"
        Me.HintLabel.Size = New System.Drawing.Size(97, 13)
        Me.HintLabel.TabIndex = 5055
        Me.HintLabel.Text = "Buscar y agregar"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.Color.Transparent
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton.Image = My.Resources.Resources.CerrarX
        Me.CancelButton.Location = New System.Drawing.Point(526, 13)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CancelButton.Name = "Button1"
        Me.CancelButton.Size = New System.Drawing.Size(17, 17)
        Me.CancelButton.TabIndex = 5054
        Me.HintToolTip.SetToolTip(Me.CancelButton, "Haga click aqui para dejar de resaltar a esta opciones estructuras")
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'EditManufacturerSummaryPanel
        '
        Me.EditManufacturerSummaryPanel.BackColor = System.Drawing.Color.Silver
        Me.EditManufacturerSummaryPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EditManufacturerSummaryPanel.Controls.Add(Me.CatalogSummaryLabel)
        Me.EditManufacturerSummaryPanel.Controls.Add(Me.CatalogSummaryTextBox)
        Me.EditManufacturerSummaryPanel.Controls.Add(Me.ManufacturerSummaryTextBox)
        Me.EditManufacturerSummaryPanel.Controls.Add(Me.ManufacturerSummaryLabel)
        Me.EditManufacturerSummaryPanel.Controls.Add(Me.ManufacturerNameLabel)
        Me.EditManufacturerSummaryPanel.Controls.Add(Me.ManufacturerEditPanel)
        Me.EditManufacturerSummaryPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditManufacturerSummaryPanel.Location = New System.Drawing.Point(220, 415)
        Me.EditManufacturerSummaryPanel.Name = "pnEstxMtr"
        Me.EditManufacturerSummaryPanel.Size = New System.Drawing.Size(526, 117)
        Me.EditManufacturerSummaryPanel.TabIndex = 5061
        Me.EditManufacturerSummaryPanel.Visible = False
        '
        'CatalogSummaryLabel
        '
        Me.CatalogSummaryLabel.AutoSize = True
        Me.CatalogSummaryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CatalogSummaryLabel.ForeColor = System.Drawing.Color.DimGray
        Me.CatalogSummaryLabel.Location = New System.Drawing.Point(4, 97)
        Me.CatalogSummaryLabel.Name = "lblAyEYT"
        Me.CatalogSummaryLabel.Size = New System.Drawing.Size(321, 13)
        Me.CatalogSummaryLabel.TabIndex = 5059
        Me.CatalogSummaryLabel.Text = "* Al momento de escribir en los campos inferiores, no se utilizan acentos"
        '
        'CatalogSummaryTextBox
        '
        Me.CatalogSummaryTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CatalogSummaryTextBox.Location = New System.Drawing.Point(129, 63)
        Me.CatalogSummaryTextBox.MaxLength = 200
        Me.CatalogSummaryTextBox.Name = "txtNombre"
        Me.CatalogSummaryTextBox.Size = New System.Drawing.Size(383, 21)
        Me.CatalogSummaryTextBox.TabIndex = 509
        '
        'ManufacturerSummaryTextBox
        '
        Me.ManufacturerSummaryTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ManufacturerSummaryTextBox.Location = New System.Drawing.Point(129, 39)
        Me.ManufacturerSummaryTextBox.MaxLength = 200
        Me.ManufacturerSummaryTextBox.Name = "txtAbrev"
        Me.ManufacturerSummaryTextBox.Size = New System.Drawing.Size(383, 21)
        Me.ManufacturerSummaryTextBox.TabIndex = 508
        '
        'ManufacturerSummaryLabel
        '
        Me.ManufacturerSummaryLabel.AutoSize = True
        Me.ManufacturerSummaryLabel.Location = New System.Drawing.Point(5, 69)
        Me.ManufacturerSummaryLabel.Name = "Label10"
        Me.ManufacturerSummaryLabel.Size = New System.Drawing.Size(112, 13)
        Me.ManufacturerSummaryLabel.TabIndex = 506
        Me.ManufacturerSummaryLabel.Text = "Buscar y agregar por:"
        '
        'ManufacturerNameLabel
        '
        Me.ManufacturerNameLabel.AutoSize = True
        Me.ManufacturerNameLabel.Location = New System.Drawing.Point(5, 45)
        Me.ManufacturerNameLabel.Name = "Label6"
        Me.ManufacturerNameLabel.Size = New System.Drawing.Size(121, 13)
        Me.ManufacturerNameLabel.TabIndex = 505
        Me.ManufacturerNameLabel.Text = "Nombre de estructura:"
        '
        'ManufacturerEditPanel
        '
        Me.ManufacturerEditPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ManufacturerEditPanel.BackColor = System.Drawing.Color.White
        Me.ManufacturerEditPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ManufacturerEditPanel.Controls.Add(Me.ManufacturerLogoBox)
        Me.ManufacturerEditPanel.Controls.Add(Me.ManufacturerTitleLabel)
        Me.ManufacturerEditPanel.Controls.Add(Me.CloseManufacturerPanelButton)
        Me.ManufacturerEditPanel.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.ManufacturerEditPanel.Location = New System.Drawing.Point(-12, -12)
        Me.ManufacturerEditPanel.Name = "pnIzq"
        Me.ManufacturerEditPanel.Size = New System.Drawing.Size(552, 40)
        Me.ManufacturerEditPanel.TabIndex = 504
        '
        'ManufacturerLogoBox
        '
        Me.ManufacturerLogoBox.Image = CType(resources.GetObject("pcCerrarIzquierda.Image"), System.Drawing.Image)
        Me.ManufacturerLogoBox.Location = New System.Drawing.Point(13, 12)
        Me.ManufacturerLogoBox.Name = "pcCerrarIzquierda"
        Me.ManufacturerLogoBox.Size = New System.Drawing.Size(25, 25)
        Me.ManufacturerLogoBox.TabIndex = 5056
        Me.ManufacturerLogoBox.TabStop = False
        '
        'ManufacturerTitleLabel
        '
        Me.ManufacturerTitleLabel.AutoSize = True
        Me.ManufacturerTitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ManufacturerTitleLabel.Location = New System.Drawing.Point(39, 22)
        Me.ManufacturerTitleLabel.Name = "Label3"
        Me.ManufacturerTitleLabel.Size = New System.Drawing.Size(242, 13)
        Me.ManufacturerTitleLabel.TabIndex = 5055
        Me.ManufacturerTitleLabel.Text = "Crear estructura nueva y agregar por nombre:"
        '
        'CloseManufacturerPanelButton
        '
        Me.CloseManufacturerPanelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseManufacturerPanelButton.BackColor = System.Drawing.Color.Transparent
        Me.CloseManufacturerPanelButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseManufacturerPanelButton.Image = My.Resources.Resources.CerrarX
        Me.CloseManufacturerPanelButton.Location = New System.Drawing.Point(516, 13)
        Me.CloseManufacturerPanelButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseManufacturerPanelButton.Name = "Button2"
        Me.CloseManufacturerPanelButton.Size = New System.Drawing.Size(17, 17)
        Me.CloseManufacturerPanelButton.TabIndex = 5054
        Me.HintToolTip.SetToolTip(Me.CloseManufacturerPanelButton, "Haga click aqui para dejar de resaltar a esta opciones estructuras")
        Me.CloseManufacturerPanelButton.UseVisualStyleBackColor = False
        '
        'ThumbnailPictureBox
        '
        Me.ThumbnailPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ThumbnailPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThumbnailPictureBox.Image = My.Resources.Resources._3dx3d
        Me.ThumbnailPictureBox.Location = New System.Drawing.Point(442, 36)
        Me.ThumbnailPictureBox.Name = "PictureBox8ImgIzq"
        Me.ThumbnailPictureBox.Size = New System.Drawing.Size(85, 85)
        Me.ThumbnailPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ThumbnailPictureBox.TabIndex = 511
        Me.ThumbnailPictureBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.ThumbnailPictureBox, "Ampliar imagen")
        '
        'CanvasCloseButton
        '
        Me.CanvasCloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CanvasCloseButton.BackColor = System.Drawing.Color.Transparent
        Me.CanvasCloseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CanvasCloseButton.Image = My.Resources.Resources.CerrarX
        Me.CanvasCloseButton.Location = New System.Drawing.Point(526, 13)
        Me.CanvasCloseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CanvasCloseButton.Name = "CanvasCloseButton"
        Me.CanvasCloseButton.Size = New System.Drawing.Size(17, 17)
        Me.CanvasCloseButton.TabIndex = 5054
        Me.HintToolTip.SetToolTip(Me.CanvasCloseButton, "Haga click aqui para dejar de resaltar a esta opciones estructuras")
        Me.CanvasCloseButton.UseVisualStyleBackColor = False
        '
        'ClosePictureBox
        '
        Me.ClosePictureBox.BackColor = System.Drawing.Color.White
        Me.ClosePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ClosePictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ClosePictureBox.Image = My.Resources.Resources.CerrarX
        Me.ClosePictureBox.Location = New System.Drawing.Point(516, 38)
        Me.ClosePictureBox.Name = "PictureBox7ImgDer"
        Me.ClosePictureBox.Size = New System.Drawing.Size(9, 9)
        Me.ClosePictureBox.TabIndex = 5058
        Me.ClosePictureBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.ClosePictureBox, "Haga click aqui para dejar de resaltar a esta opciones estructuras")
        Me.ClosePictureBox.Visible = False
        '
        'ExitPictureBox
        '
        Me.ExitPictureBox.BackColor = System.Drawing.Color.White
        Me.ExitPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExitPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExitPictureBox.Image = My.Resources.Resources.CerrarX
        Me.ExitPictureBox.Location = New System.Drawing.Point(69, 34)
        Me.ExitPictureBox.Name = "PictureBox3Img"
        Me.ExitPictureBox.Size = New System.Drawing.Size(9, 9)
        Me.ExitPictureBox.TabIndex = 5059
        Me.ExitPictureBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.ExitPictureBox, "Haga click aqui para ampliar la imagen de la decoracion")
        Me.ExitPictureBox.Visible = False
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackColor = System.Drawing.Color.White
        Me.LogoPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LogoPictureBox.Enabled = False
        Me.LogoPictureBox.Location = New System.Drawing.Point(3, 30)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(77, 75)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPictureBox.TabIndex = 1
        Me.LogoPictureBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.LogoPictureBox, "")
        '
        'DetailSplitContainer
        '
        Me.DetailSplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailSplitContainer.Location = New System.Drawing.Point(6, 43)
        Me.DetailSplitContainer.Name = "scContenedor"
        '
        'DetailSplitContainer.Panel1
        '
        Me.DetailSplitContainer.Panel1.Controls.Add(Me.MainTabs)
        Me.DetailSplitContainer.Panel1MinSize = 381
        '
        'DetailSplitContainer.Panel2
        '
        Me.DetailSplitContainer.Panel2.Controls.Add(Me.ContentPanel)
        Me.DetailSplitContainer.Size = New System.Drawing.Size(972, 368)
        Me.DetailSplitContainer.SplitterDistance = 381
        Me.DetailSplitContainer.SplitterWidth = 5
        Me.DetailSplitContainer.TabIndex = 0
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.Controls.Add(Me.DetailTabs)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = "pnCatalogos"
        Me.ContentPanel.Size = New System.Drawing.Size(584, 366)
        Me.ContentPanel.TabIndex = 6
        '
        'DetailTabs
        '
        Me.DetailTabs.Controls.Add(Me.DetailTabPage)
        Me.DetailTabs.Controls.Add(Me.ThirdTabPage)
        Me.DetailTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailTabs.HotTrack = True
        Me.DetailTabs.Location = New System.Drawing.Point(0, 0)
        Me.DetailTabs.Name = "TabOpciones"
        Me.DetailTabs.SelectedIndex = 0
        Me.DetailTabs.Size = New System.Drawing.Size(584, 366)
        Me.DetailTabs.TabIndex = 1
        '
        'DetailTabPage
        '
        Me.DetailTabPage.Controls.Add(Me.ButtonFlowPanel)
        Me.DetailTabPage.Controls.Add(Me.MainToolStrip)
        Me.DetailTabPage.Controls.Add(Me.BottomStatusStrip)
        Me.DetailTabPage.Controls.Add(Me.SidePanel)
        Me.DetailTabPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailTabPage.Location = New System.Drawing.Point(4, 22)
        Me.DetailTabPage.Margin = New System.Windows.Forms.Padding(0)
        Me.DetailTabPage.Name = "TabPage4"
        Me.DetailTabPage.Size = New System.Drawing.Size(576, 340)
        Me.DetailTabPage.TabIndex = 0
        Me.DetailTabPage.Text = "Cargadores"
        Me.DetailTabPage.UseVisualStyleBackColor = True
        '
        'ButtonFlowPanel
        '
        Me.ButtonFlowPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonFlowPanel.AutoScroll = True
        Me.ButtonFlowPanel.AutoScrollMinSize = New System.Drawing.Size(100, 100)
        Me.ButtonFlowPanel.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ButtonFlowPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonFlowPanel.Location = New System.Drawing.Point(3, 25)
        Me.ButtonFlowPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonFlowPanel.Name = "flPanelControles"
        Me.ButtonFlowPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonFlowPanel.Size = New System.Drawing.Size(572, 293)
        Me.ButtonFlowPanel.TabIndex = 4
        '
        'MainToolStrip
        '
        Me.MainToolStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel, Me.PrintButton, Me.ExportButton, Me.CloseButton})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "ToolStrip1"
        Me.MainToolStrip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainToolStrip.Size = New System.Drawing.Size(576, 25)
        Me.MainToolStrip.TabIndex = 5
        Me.MainToolStrip.Text = "ToolStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "TlsLbltitulo"
        Me.StatusLabel.Size = New System.Drawing.Size(0, 22)
        '
        'PrintButton
        '
        Me.PrintButton.Enabled = False
        Me.PrintButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.Image = My.Resources.Resources.document_new
        Me.PrintButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PrintButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintButton.Name = "Nuevo"
        Me.PrintButton.Size = New System.Drawing.Size(52, 22)
        Me.PrintButton.Text = "Nueva"
        Me.PrintButton.ToolTipText = "Nuevo decorador"
        Me.PrintButton.Visible = False
        '
        'ExportButton
        '
        Me.ExportButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.Image = My.Resources.Resources.up_arrow
        Me.ExportButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExportButton.Name = "MigrarCaracteristicas"
        Me.ExportButton.Size = New System.Drawing.Size(66, 22)
        Me.ExportButton.Text = "Migrar"
        Me.ExportButton.Visible = False
        '
        'CloseButton
        '
        Me.CloseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.Image = CType(resources.GetObject("ListaDeDecoracion.Image"), System.Drawing.Image)
        Me.CloseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseButton.Name = "ListaDeDecoracion"
        Me.CloseButton.Size = New System.Drawing.Size(63, 22)
        Me.CloseButton.Text = "Lista de"
        Me.CloseButton.ToolTipText = "Códigos de nombre de decoración"
        Me.CloseButton.Visible = False
        '
        'BottomStatusStrip
        '
        Me.BottomStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MessageLabel, Me.ProgressBar})
        Me.BottomStatusStrip.Location = New System.Drawing.Point(0, 318)
        Me.BottomStatusStrip.Name = "StatusStrip1"
        Me.BottomStatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.BottomStatusStrip.Size = New System.Drawing.Size(576, 22)
        Me.BottomStatusStrip.TabIndex = 1
        Me.BottomStatusStrip.Text = "StatusStrip1"
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = System.Drawing.SystemColors.Control
        Me.MessageLabel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.ForeColor = System.Drawing.Color.Black
        Me.MessageLabel.Name = "tlsStatusTextoOperacion"
        Me.MessageLabel.Size = New System.Drawing.Size(0, 17)
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "tlsStatusLblProgreso"
        Me.ProgressBar.Size = New System.Drawing.Size(100, 16)
        Me.ProgressBar.Visible = False
        '
        'SidePanel
        '
        Me.SidePanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SidePanel.Location = New System.Drawing.Point(3, 23)
        Me.SidePanel.Name = "SidePanel"
        Me.SidePanel.Size = New System.Drawing.Size(572, 295)
        Me.SidePanel.TabIndex = 0
        '
        'ThirdTabPage
        '
        Me.ThirdTabPage.Controls.Add(Me.OuterSplitContainer)
        Me.ThirdTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ThirdTabPage.Name = "TabPage5"
        Me.ThirdTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ThirdTabPage.Size = New System.Drawing.Size(576, 340)
        Me.ThirdTabPage.TabIndex = 1
        Me.ThirdTabPage.Text = "Estructuras"
        Me.ThirdTabPage.UseVisualStyleBackColor = True
        '
        'OuterSplitContainer
        '
        Me.OuterSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OuterSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OuterSplitContainer.Location = New System.Drawing.Point(3, 3)
        Me.OuterSplitContainer.Name = "SplitContainer2"
        '
        'OuterSplitContainer.Panel1
        '
        Me.OuterSplitContainer.Panel1.Controls.Add(Me.SecondaryTree)
        Me.OuterSplitContainer.Panel1MinSize = 0
        '
        'OuterSplitContainer.Panel2
        '
        Me.OuterSplitContainer.Panel2.Controls.Add(Me.SecondaryStatusStrip)
        Me.OuterSplitContainer.Panel2.Controls.Add(Me.FooterPanel)
        Me.OuterSplitContainer.Panel2.Controls.Add(Me.HeaderPanel)
        Me.OuterSplitContainer.Panel2MinSize = 0
        Me.OuterSplitContainer.Size = New System.Drawing.Size(570, 334)
        Me.OuterSplitContainer.SplitterDistance = 209
        Me.OuterSplitContainer.TabIndex = 0
        Me.OuterSplitContainer.Visible = False
        '
        'SecondaryTree
        '
        Me.SecondaryTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SecondaryTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SecondaryTree.ImageIndex = 3
        Me.SecondaryTree.ImageList = Me.SmallImages
        Me.SecondaryTree.Location = New System.Drawing.Point(0, 0)
        Me.SecondaryTree.Name = "trvEstructuraVistas"
        Me.SecondaryTree.SelectedImageIndex = 0
        Me.SecondaryTree.Size = New System.Drawing.Size(207, 332)
        Me.SecondaryTree.TabIndex = 1
        '
        'SecondaryStatusStrip
        '
        Me.SecondaryStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SecondaryProgressBar})
        Me.SecondaryStatusStrip.Location = New System.Drawing.Point(0, 310)
        Me.SecondaryStatusStrip.Name = "StatusStrip2"
        Me.SecondaryStatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.SecondaryStatusStrip.Size = New System.Drawing.Size(355, 22)
        Me.SecondaryStatusStrip.TabIndex = 3
        Me.SecondaryStatusStrip.Text = "StatusStrip2"
        '
        'SecondaryProgressBar
        '
        Me.SecondaryProgressBar.Name = "tlsStatusProgreBar"
        Me.SecondaryProgressBar.Size = New System.Drawing.Size(100, 16)
        Me.SecondaryProgressBar.Visible = False
        '
        'FooterPanel
        '
        Me.FooterPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FooterPanel.BackColor = System.Drawing.Color.DarkGray
        Me.FooterPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FooterPanel.Controls.Add(Me.ExitPictureBox)
        Me.FooterPanel.Controls.Add(Me.LogoPictureBox)
        Me.FooterPanel.Controls.Add(Me.MainPanel)
        Me.FooterPanel.Controls.Add(Me.TitleLabel)
        Me.FooterPanel.Controls.Add(Me.TopFlowPanel)
        Me.FooterPanel.Controls.Add(Me.SubtitleLabel)
        Me.FooterPanel.Location = New System.Drawing.Point(-1, -1)
        Me.FooterPanel.Name = "pnContenedorEstados"
        Me.FooterPanel.Size = New System.Drawing.Size(362, 110)
        Me.FooterPanel.TabIndex = 3
        Me.FooterPanel.Visible = False
        '
        'MainPanel
        '
        Me.MainPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainPanel.Controls.Add(Me.CountLabel)
        Me.MainPanel.Controls.Add(Me.DescriptionTextBox)
        Me.MainPanel.Controls.Add(Me.ValueTextBox)
        Me.MainPanel.Controls.Add(Me.FilterTextBox)
        Me.MainPanel.Controls.Add(Me.FilterLabel)
        Me.MainPanel.Location = New System.Drawing.Point(-1, 0)
        Me.MainPanel.Name = "pnEstxMtr2"
        Me.MainPanel.Size = New System.Drawing.Size(355, 28)
        Me.MainPanel.TabIndex = 5
        Me.MainPanel.Visible = False
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = True
        Me.CountLabel.Location = New System.Drawing.Point(1, 6)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(0, 13)
        Me.CountLabel.TabIndex = 7
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DescriptionTextBox.BackColor = System.Drawing.Color.DarkGray
        Me.DescriptionTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionTextBox.Location = New System.Drawing.Point(153, 1)
        Me.DescriptionTextBox.Name = "txtAbrev2"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(66, 21)
        Me.DescriptionTextBox.TabIndex = 1
        '
        'ValueTextBox
        '
        Me.ValueTextBox.BackColor = System.Drawing.Color.DarkGray
        Me.ValueTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueTextBox.Location = New System.Drawing.Point(3, 1)
        Me.ValueTextBox.Name = "ValueTextBox"
        Me.ValueTextBox.Size = New System.Drawing.Size(144, 21)
        Me.ValueTextBox.TabIndex = 0
        '
        'FilterTextBox
        '
        Me.FilterTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterTextBox.BackColor = System.Drawing.Color.DarkGray
        Me.FilterTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterTextBox.Location = New System.Drawing.Point(283, 1)
        Me.FilterTextBox.Name = "txtNombre2"
        Me.FilterTextBox.Size = New System.Drawing.Size(69, 21)
        Me.FilterTextBox.TabIndex = 2
        Me.FilterTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FilterLabel
        '
        Me.FilterLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterLabel.Location = New System.Drawing.Point(240, 3)
        Me.FilterLabel.Name = "Label8"
        Me.FilterLabel.Size = New System.Drawing.Size(45, 14)
        Me.FilterLabel.TabIndex = 5
        Me.FilterLabel.Text = "Nombre:"
        Me.FilterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(243, 4)
        Me.TitleLabel.Name = "Label9"
        Me.TitleLabel.Size = New System.Drawing.Size(108, 14)
        Me.TitleLabel.TabIndex = 4
        Me.TitleLabel.Text = "Nombre de decoración :"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TopFlowPanel
        '
        Me.TopFlowPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopFlowPanel.AutoScroll = True
        Me.TopFlowPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.TopFlowPanel.Location = New System.Drawing.Point(83, 30)
        Me.TopFlowPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.TopFlowPanel.Name = "pnContenedorCtxPar"
        Me.TopFlowPanel.Size = New System.Drawing.Size(271, 72)
        Me.TopFlowPanel.TabIndex = 3
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SubtitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold)
        Me.SubtitleLabel.Location = New System.Drawing.Point(3, 2)
        Me.SubtitleLabel.Name = "Label7"
        Me.SubtitleLabel.Size = New System.Drawing.Size(238, 29)
        Me.SubtitleLabel.TabIndex = 2
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.AutoScroll = True
        Me.HeaderPanel.BackColor = System.Drawing.Color.LightGray
        Me.HeaderPanel.Controls.Add(Me.GridLayoutPanel)
        Me.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 109)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeaderPanel.Name = "pnContxParam"
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(80, 20, 50, 50)
        Me.HeaderPanel.Size = New System.Drawing.Size(355, 201)
        Me.HeaderPanel.TabIndex = 1
        '
        'GridLayoutPanel
        '
        Me.GridLayoutPanel.AutoScroll = True
        Me.GridLayoutPanel.AutoSize = True
        Me.GridLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GridLayoutPanel.ColumnCount = 1
        Me.GridLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.GridLayoutPanel.Location = New System.Drawing.Point(83, 23)
        Me.GridLayoutPanel.Margin = New System.Windows.Forms.Padding(2)
        Me.GridLayoutPanel.Name = "tblContextoParam"
        Me.GridLayoutPanel.RowCount = 1
        Me.GridLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GridLayoutPanel.Size = New System.Drawing.Size(0, 0)
        Me.GridLayoutPanel.TabIndex = 0
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Silver
        Me.BottomPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BottomPanel.Controls.Add(Me.FooterLabel)
        Me.BottomPanel.Controls.Add(Me.ClosePictureBox)
        Me.BottomPanel.Controls.Add(Me.ThumbnailPictureBox)
        Me.BottomPanel.Controls.Add(Me.SearchTextBox)
        Me.BottomPanel.Controls.Add(Me.NameTextBox)
        Me.BottomPanel.Controls.Add(Me.CodeTextBox)
        Me.BottomPanel.Controls.Add(Me.DefaultValueLabel)
        Me.BottomPanel.Controls.Add(Me.NameCaptionLabel)
        Me.BottomPanel.Controls.Add(Me.ParentCaptionLabel)
        Me.BottomPanel.Controls.Add(Me.CanvasPanel)
        Me.BottomPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BottomPanel.Location = New System.Drawing.Point(78, 419)
        Me.BottomPanel.Name = "pnCtxPrms"
        Me.BottomPanel.Size = New System.Drawing.Size(536, 131)
        Me.BottomPanel.TabIndex = 59
        Me.BottomPanel.Visible = False
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.ForeColor = System.Drawing.Color.DimGray
        Me.FooterLabel.Location = New System.Drawing.Point(5, 112)
        Me.FooterLabel.Name = "txtUnidadMedida"
        Me.FooterLabel.Size = New System.Drawing.Size(346, 13)
        Me.FooterLabel.TabIndex = 5059
        Me.FooterLabel.Text = "Al momento de escribir en los campos inferiores, no se utilizan acentos"
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchTextBox.Location = New System.Drawing.Point(78, 83)
        Me.SearchTextBox.MaxLength = 6
        Me.SearchTextBox.Name = "txtDefaultValor"
        Me.SearchTextBox.Size = New System.Drawing.Size(71, 21)
        Me.SearchTextBox.TabIndex = 510
        Me.SearchTextBox.Text = "0.00"
        Me.SearchTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NameTextBox
        '
        Me.NameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameTextBox.Location = New System.Drawing.Point(78, 59)
        Me.NameTextBox.MaxLength = 200
        Me.NameTextBox.Name = "txtNombreContxPrms"
        Me.NameTextBox.Size = New System.Drawing.Size(358, 21)
        Me.NameTextBox.TabIndex = 509
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CodeTextBox.Location = New System.Drawing.Point(78, 35)
        Me.CodeTextBox.MaxLength = 100
        Me.CodeTextBox.Name = "txtDescripCtxPrms"
        Me.CodeTextBox.Size = New System.Drawing.Size(358, 21)
        Me.CodeTextBox.TabIndex = 508
        '
        'DefaultValueLabel
        '
        Me.DefaultValueLabel.AutoSize = True
        Me.DefaultValueLabel.Location = New System.Drawing.Point(5, 87)
        Me.DefaultValueLabel.Name = "Label13"
        Me.DefaultValueLabel.Size = New System.Drawing.Size(72, 13)
        Me.DefaultValueLabel.TabIndex = 507
        Me.DefaultValueLabel.Text = "Valor default:"
        '
        'NameCaptionLabel
        '
        Me.NameCaptionLabel.AutoSize = True
        Me.NameCaptionLabel.Location = New System.Drawing.Point(5, 65)
        Me.NameCaptionLabel.Name = "Label12"
        Me.NameCaptionLabel.Size = New System.Drawing.Size(60, 13)
        Me.NameCaptionLabel.TabIndex = 506
        Me.NameCaptionLabel.Text = "Nombre:"
        '
        'ParentCaptionLabel
        '
        Me.ParentCaptionLabel.AutoSize = True
        Me.ParentCaptionLabel.Location = New System.Drawing.Point(5, 43)
        Me.ParentCaptionLabel.Name = "Label11"
        Me.ParentCaptionLabel.Size = New System.Drawing.Size(47, 13)
        Me.ParentCaptionLabel.TabIndex = 505
        Me.ParentCaptionLabel.Text = "Padre:"
        '
        'CanvasPanel
        '
        Me.CanvasPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CanvasPanel.BackColor = System.Drawing.Color.White
        Me.CanvasPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CanvasPanel.Controls.Add(Me.ImagePictureBox)
        Me.CanvasPanel.Controls.Add(Me.InfoLabel)
        Me.CanvasPanel.Controls.Add(Me.CanvasCloseButton)
        Me.CanvasPanel.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.CanvasPanel.Location = New System.Drawing.Point(-12, -12)
        Me.CanvasPanel.Name = "pnUnidadesMedida"
        Me.CanvasPanel.Size = New System.Drawing.Size(562, 40)
        Me.CanvasPanel.TabIndex = 504
        '
        'ImagePictureBox
        '
        Me.ImagePictureBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.ImagePictureBox.Location = New System.Drawing.Point(13, 12)
        Me.ImagePictureBox.Name = "PictureBox1"
        Me.ImagePictureBox.Size = New System.Drawing.Size(25, 25)
        Me.ImagePictureBox.TabIndex = 5056
        Me.ImagePictureBox.TabStop = False
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.Location = New System.Drawing.Point(38, 22)
        Me.InfoLabel.Name = "Label20"
        Me.InfoLabel.Size = New System.Drawing.Size(108, 13)
        Me.InfoLabel.TabIndex = 5055
        Me.InfoLabel.Text = "Crear decoracion"
        '
        'GridContextMenu
        '
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMenuItem, Me.DeleteMenuItem, Me.EditMenuItem})
        Me.GridContextMenu.Name = "ContextMenuStrip1"
        Me.GridContextMenu.Size = New System.Drawing.Size(261, 70)
        '
        'NewMenuItem
        '
        Me.NewMenuItem.Name = "MigrarCaracteristicasToolStripMenuItem"
        Me.NewMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.NewMenuItem.Text = "Caracteristicas"
        Me.NewMenuItem.Visible = False
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = "ListaDeDecoracionToolStripMenuItem"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.DeleteMenuItem.Text = "Migrar"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "EnviarYToolStripMenuItem"
        Me.EditMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.EditMenuItem.Text = "Lista de decoración"
        '
        'frmCatalogosSimple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(984, 462)
        Me.Controls.Add(Me.AcceptButton)
        Me.Controls.Add(Me.EditManufacturerSummaryPanel)
        Me.Controls.Add(Me.NewFolderPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.DetailSplitContainer)
        Me.Controls.Add(Me.LeftPanel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimumSize = New System.Drawing.Size(1000, 500)
        Me.Name = "frmCatalogosSimple"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Catalogos"
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        CType(Me.MainPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabs.ResumeLayout(False)
        Me.FirstTabPage.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.MainSplitContainer.Panel1.ResumeLayout(False)
        Me.MainSplitContainer.Panel2.ResumeLayout(False)
        Me.MainSplitContainer.Panel2.PerformLayout()
        Me.MainSplitContainer.ResumeLayout(False)
        Me.SecondTabPage.ResumeLayout(False)
        Me.NewFolderPanel.ResumeLayout(False)
        Me.NewFolderPanel.PerformLayout()
        CType(Me.RemoveFolderImageBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FolderImageBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EditManufacturerSummaryPanel.ResumeLayout(False)
        Me.EditManufacturerSummaryPanel.PerformLayout()
        Me.ManufacturerEditPanel.ResumeLayout(False)
        Me.ManufacturerEditPanel.PerformLayout()
        CType(Me.ManufacturerLogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThumbnailPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClosePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExitPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailSplitContainer.Panel1.ResumeLayout(False)
        Me.DetailSplitContainer.Panel2.ResumeLayout(False)
        Me.DetailSplitContainer.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.DetailTabs.ResumeLayout(False)
        Me.DetailTabPage.ResumeLayout(False)
        Me.DetailTabPage.PerformLayout()
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.BottomStatusStrip.ResumeLayout(False)
        Me.BottomStatusStrip.PerformLayout()
        Me.ThirdTabPage.ResumeLayout(False)
        Me.OuterSplitContainer.Panel1.ResumeLayout(False)
        Me.OuterSplitContainer.Panel2.ResumeLayout(False)
        Me.OuterSplitContainer.Panel2.PerformLayout()
        Me.OuterSplitContainer.ResumeLayout(False)
        Me.SecondaryStatusStrip.ResumeLayout(False)
        Me.SecondaryStatusStrip.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.CanvasPanel.ResumeLayout(False)
        Me.CanvasPanel.PerformLayout()
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
