Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponents()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Lannerix))
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.ToolbarPanel2 = New System.Windows.Forms.Panel()
        Me.StepPanel = New System.Windows.Forms.Panel()
        Me.ContentPanel3 = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.ItemMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HoverLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.LayoutGrid = New System.Windows.Forms.TableLayoutPanel()
        Me.FooterPanel2 = New System.Windows.Forms.Panel()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.PreviewPanel = New System.Windows.Forms.Panel()
        Me.ZipTextBox = New System.Windows.Forms.TextBox()
        Me.StateTextBox = New System.Windows.Forms.TextBox()
        Me.CountryTextBox = New System.Windows.Forms.TextBox()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.CityTextBox = New System.Windows.Forms.TextBox()
        Me.WidthLabel = New System.Windows.Forms.Label()
        Me.DepthLabel = New System.Windows.Forms.Label()
        Me.AddressTextBox = New System.Windows.Forms.TextBox()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.EntityFinishesPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.FinishesLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.InputBox = New System.Windows.Forms.TextBox()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.SearchBox = New System.Windows.Forms.TextBox()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.CountLabel2 = New System.Windows.Forms.Label()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.DetailLabel2 = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.MainSplitter = New System.Windows.Forms.SplitContainer()
        Me.ContentPanel2 = New System.Windows.Forms.Panel()
        Me.HeaderInfoTextBox = New System.Windows.Forms.TextBox()
        Me.SearchTextBox2 = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox = New System.Windows.Forms.TextBox()
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.PathBox = New System.Windows.Forms.TextBox()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.DetailsPanel = New System.Windows.Forms.Panel()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.HeaderCaptionLabel = New System.Windows.Forms.Label()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.ValueBox = New System.Windows.Forms.TextBox()
        Me.CustomerCodeTextBox = New System.Windows.Forms.TextBox()
        Me.DiscountAmountTextBox = New System.Windows.Forms.TextBox()
        Me.OptionsLabel = New System.Windows.Forms.Label()
        Me.ManufacturerDataLabel = New System.Windows.Forms.Label()
        Me.ManufacturerPictureBox = New System.Windows.Forms.PictureBox()
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.VatInfoPictureBox = New System.Windows.Forms.PictureBox()
        Me.ExtraLabel = New System.Windows.Forms.Label()
        Me.SectionLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.GroupComboBox = New System.Windows.Forms.ComboBox()
        Me.TitleLabel2 = New System.Windows.Forms.Label()
        Me.TypeComboBox = New System.Windows.Forms.ComboBox()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.RemarksTextBox = New System.Windows.Forms.TextBox()
        Me.CountLabel3 = New System.Windows.Forms.Label()
        Me.ReferenceTextBox = New System.Windows.Forms.TextBox()
        Me.EmailBox = New System.Windows.Forms.TextBox()
        Me.ErrorLabel2 = New System.Windows.Forms.Label()
        Me.BannerImage = New System.Windows.Forms.PictureBox()
        Me.ClientLookupButton = New System.Windows.Forms.Button()
        Me.ReferenceLabel = New System.Windows.Forms.Label()
        Me.ClientLabel = New System.Windows.Forms.Label()
        Me.ContactLabel = New System.Windows.Forms.Label()
        Me.ContactLookupButton = New System.Windows.Forms.Button()
        Me.TypeLookupButton = New System.Windows.Forms.Button()
        Me.GroupLookupButton = New System.Windows.Forms.Button()
        Me.ClientNameTextBox = New System.Windows.Forms.TextBox()
        Me.ContactNameTextBox = New System.Windows.Forms.TextBox()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.NotesBox = New System.Windows.Forms.TextBox()
        Me.AmountBox = New System.Windows.Forms.TextBox()
        Me.RemarksLabel = New System.Windows.Forms.Label()
        Me.CodeBox = New System.Windows.Forms.TextBox()
        Me.WarningLabel = New System.Windows.Forms.Label()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.ResultLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.HintLabel2 = New System.Windows.Forms.Label()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.FirstTabPage = New System.Windows.Forms.TabPage()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.DetailsTab = New System.Windows.Forms.TabPage()
        Me.OptionsPanel2 = New System.Windows.Forms.Panel()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.FilterCombo = New System.Windows.Forms.ComboBox()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.EnableCheck = New System.Windows.Forms.CheckBox()
        Me.HeaderPanel2 = New System.Windows.Forms.Panel()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.FilterPanel = New System.Windows.Forms.Panel()
        Me.InputBox2 = New System.Windows.Forms.TextBox()
        Me.TitleLabel3 = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.OutputBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton2 = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.PrimaryButton = New System.Windows.Forms.Button()
        Me.SecondTabPage = New System.Windows.Forms.TabPage()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.ResetButton2 = New System.Windows.Forms.Button()
        Me.ItemList = New System.Windows.Forms.ListView()
        Me.NameColumn = New System.Windows.Forms.ColumnHeader()
        Me.SizeColumn = New System.Windows.Forms.ColumnHeader()
        Me.DateColumn = New System.Windows.Forms.ColumnHeader()
        Me.TypeColumn = New System.Windows.Forms.ColumnHeader()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.OptionRadio = New System.Windows.Forms.RadioButton()
        Me.SecondOptionRadio = New System.Windows.Forms.RadioButton()
        Me.ThirdOptionRadio = New System.Windows.Forms.RadioButton()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.MainProgress = New System.Windows.Forms.ProgressBar()
        Me.SubProgress = New System.Windows.Forms.ProgressBar()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.ProgressLabel = New System.Windows.Forms.Label()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.IconPicture = New System.Windows.Forms.PictureBox()
        Me.StatusLabel2 = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.Preview = New System.Windows.Forms.PictureBox()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.ProgressIndicator = New System.Windows.Forms.ProgressBar()
        Me.IconLabel = New System.Windows.Forms.Label()
        Me.ThumbnailPictureBox = New System.Windows.Forms.PictureBox()
        Me.ImageOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SidePanel2 = New System.Windows.Forms.Panel()
        Me.UserPanel = New System.Windows.Forms.Panel()
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.UserPictureBox = New System.Windows.Forms.PictureBox()
        Me.HintLabel3 = New System.Windows.Forms.Label()
        Me.Thumbnail = New System.Windows.Forms.PictureBox()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.RefreshListButton = New System.Windows.Forms.Button()
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.ListContextMenu = New System.Windows.Forms.ContextMenu()
        Me.LockMenuItem = New System.Windows.Forms.MenuItem()
        Me.FileMenuItem = New System.Windows.Forms.MenuItem()
        Me.DeleteMenuItem = New System.Windows.Forms.MenuItem()
        Me.SeparatorMenuItem = New System.Windows.Forms.MenuItem()
        Me.SortMenuItem = New System.Windows.Forms.MenuItem()
        Me.EditMenuItem = New System.Windows.Forms.MenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.MenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.MenuItem()
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.ChoicePanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.DetailPanel2 = New System.Windows.Forms.Panel()
        Me.AgreeCheck = New System.Windows.Forms.CheckBox()
        Me.OptionsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ExportListButton = New System.Windows.Forms.Button()
        Me.StateIcons = New System.Windows.Forms.ImageList(Me._components)
        Me.Tips = New System.Windows.Forms.ToolTip(Me._components)
        Me.UpdateBudgetButton = New System.Windows.Forms.Button()
        Me.SaveButton2 = New System.Windows.Forms.Button()
        Me.ChipPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ItemMenu2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ShowItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PointsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpecialAmountMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmountInPointsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me._components)
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel4 = New System.Windows.Forms.Label()
        Me.CloseFinishesPanelButton = New System.Windows.Forms.Button()
        Me.SecondaryPanel = New System.Windows.Forms.Panel()
        Me.FinishesPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.AllFinishesPanel = New System.Windows.Forms.Panel()
        Me.FirstFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.SecondFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.MainSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplitContainer.Panel1.SuspendLayout()
        Me.MainSplitContainer.Panel2.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()
        Me.ToolbarPanel2.SuspendLayout()
        Me.ContentPanel3.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.ItemMenu.SuspendLayout()
        Me.FooterPanel2.SuspendLayout()
        Me.PreviewPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainSplitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplitter.Panel1.SuspendLayout()
        Me.MainSplitter.Panel2.SuspendLayout()
        Me.MainSplitter.SuspendLayout()
        Me.ContentPanel2.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        CType(Me.ManufacturerPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VatInfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BannerImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabs.SuspendLayout()
        Me.FirstTabPage.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.DetailsTab.SuspendLayout()
        Me.OptionsPanel2.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.HeaderPanel2.SuspendLayout()
        Me.FilterPanel.SuspendLayout()
        Me.SecondTabPage.SuspendLayout()
        Me.OptionsGroupBox.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        CType(Me.Preview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThumbnailPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel2.SuspendLayout()
        Me.UserPanel.SuspendLayout()
        CType(Me.UserPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Thumbnail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ChoicePanel.SuspendLayout()
        Me.DetailPanel2.SuspendLayout()
        Me.ChipPanel.SuspendLayout()
        Me.ItemMenu2.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.SecondaryPanel.SuspendLayout()
        Me.AllFinishesPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainSplitContainer
        '
        Me.MainSplitContainer.BackColor = System.Drawing.Color.LightGray
        Me.MainSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.MainSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.MainSplitContainer.Margin = New System.Windows.Forms.Padding(0)
        Me.MainSplitContainer.Name = AppStrings.MiscTexts.GetString(741581131)
        Me.MainSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplitContainer.Panel1
        '
        Me.MainSplitContainer.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.MainSplitContainer.Panel1.Controls.Add(Me.ToolbarPanel2)
        Me.MainSplitContainer.Panel1.Controls.Add(Me.ContentPanel3)
        '
        'MainSplitContainer.Panel2
        '
        Me.MainSplitContainer.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.MainSplitContainer.Panel2.Controls.Add(Me.PreviewPanel)
        Me.MainSplitContainer.Panel2MinSize = 0
        Me.MainSplitContainer.Size = New System.Drawing.Size(997, 296)
        Me.MainSplitContainer.SplitterDistance = 151
        Me.MainSplitContainer.SplitterWidth = 1
        Me.MainSplitContainer.TabIndex = 0
        '
        'ToolbarPanel2
        '
        Me.ToolbarPanel2.BackColor = System.Drawing.Color.LightGray
        Me.ToolbarPanel2.Controls.Add(Me.StepPanel)
        Me.ToolbarPanel2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ToolbarPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolbarPanel2.Location = New System.Drawing.Point(0, 141)
        Me.ToolbarPanel2.Name = AppGlobals.CaptionTexts.GetString(741581131)
        Me.ToolbarPanel2.Size = New System.Drawing.Size(997, 10)
        Me.ToolbarPanel2.TabIndex = 68
        '
        'StepPanel
        '
        Me.StepPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StepPanel.BackgroundImage = My.Resources.Bottom
        Me.StepPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.StepPanel.Location = New System.Drawing.Point(416, 0)
        Me.StepPanel.Name = AppStrings.MiscTexts.GetString(741581126)
        Me.StepPanel.Size = New System.Drawing.Size(152, 10)
        Me.StepPanel.TabIndex = 0
        Me.StepPanel.Tag = AppGlobals.PromptTexts.GetString(741581123)
        Me.Tips.SetToolTip(Me.StepPanel, AppGlobals.ErrorTexts.GetString(741581164))
        '
        'ContentPanel3
        '
        Me.ContentPanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContentPanel3.Controls.Add(Me.FooterPanel)
        Me.ContentPanel3.Controls.Add(Me.FooterPanel2)
        Me.ContentPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel3.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel3.Name = AppStrings.SqlTexts.GetString(741581127)
        Me.ContentPanel3.Size = New System.Drawing.Size(997, 151)
        Me.ContentPanel3.TabIndex = 72
        '
        'FooterPanel
        '
        Me.FooterPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FooterPanel.AutoScroll = True
        Me.FooterPanel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FooterPanel.ContextMenuStrip = Me.ItemMenu
        Me.FooterPanel.Controls.Add(Me.HoverLayout)
        Me.FooterPanel.Controls.Add(Me.LayoutGrid)
        Me.FooterPanel.Location = New System.Drawing.Point(45, -1)
        Me.FooterPanel.Name = AppGlobals.PromptTexts.GetString(741581121)
        Me.FooterPanel.Size = New System.Drawing.Size(950, 146)
        Me.FooterPanel.TabIndex = 60
        '
        'ItemMenu
        '
        Me.ItemMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportMenuItem})
        Me.ItemMenu.Name = AppStrings.MiscTexts.GetString(741581150)
        Me.ItemMenu.Size = New System.Drawing.Size(199, 26)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = AppGlobals.LabelTexts.GetString(741581140)
        Me.ExportMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ExportMenuItem.Text = AppGlobals.MessageTexts.GetString(741581151)
        '
        'HoverLayout
        '
        Me.HoverLayout.AutoSize = True
        Me.HoverLayout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HoverLayout.ColumnCount = 1
        Me.HoverLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.HoverLayout.Location = New System.Drawing.Point(8, 10)
        Me.HoverLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.HoverLayout.Name = AppGlobals.LabelTexts.GetString(741581139)
        Me.HoverLayout.RowCount = 1
        Me.HoverLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.HoverLayout.Size = New System.Drawing.Size(0, 0)
        Me.HoverLayout.TabIndex = 60
        '
        'LayoutGrid
        '
        Me.LayoutGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayoutGrid.AutoSize = True
        Me.LayoutGrid.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutGrid.ColumnCount = 1
        Me.LayoutGrid.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.LayoutGrid.Location = New System.Drawing.Point(8, 30)
        Me.LayoutGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.LayoutGrid.Name = AppGlobals.TitleTexts.GetString(741581149)
        Me.LayoutGrid.RowCount = 1
        Me.LayoutGrid.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutGrid.Size = New System.Drawing.Size(0, 0)
        Me.LayoutGrid.TabIndex = 59
        '
        'FooterPanel2
        '
        Me.FooterPanel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FooterPanel2.Controls.Add(Me.BrowseButton)
        Me.FooterPanel2.Controls.Add(Me.CancelButton2)
        Me.FooterPanel2.Controls.Add(Me.NextButton)
        Me.FooterPanel2.Controls.Add(Me.RefreshButton)
        Me.FooterPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.FooterPanel2.Location = New System.Drawing.Point(0, 0)
        Me.FooterPanel2.Name = AppGlobals.MessageTexts.GetString(741581142)
        Me.FooterPanel2.Size = New System.Drawing.Size(57, 150)
        Me.FooterPanel2.TabIndex = 71
        '
        'BrowseButton
        '
        Me.BrowseButton.BackColor = System.Drawing.Color.White
        Me.BrowseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BrowseButton.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 9.0!)
        Me.BrowseButton.Image = My.Resources.Panah_kanan_lagi
        Me.BrowseButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BrowseButton.Location = New System.Drawing.Point(3, 57)
        Me.BrowseButton.Name = AppStrings.MiscTexts.GetString(741581143)
        Me.BrowseButton.Size = New System.Drawing.Size(37, 37)
        Me.BrowseButton.TabIndex = 0
        Me.Tips.SetToolTip(Me.BrowseButton, AppGlobals.TitleTexts.GetString(741581143))
        Me.BrowseButton.UseVisualStyleBackColor = False
        '
        'CancelButton2
        '
        Me.CancelButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton2.Enabled = False
        Me.CancelButton2.Image = My.Resources.panah_atas
        Me.CancelButton2.Location = New System.Drawing.Point(2, 24)
        Me.CancelButton2.Name = AppStrings.SqlTexts.GetString(741581138)
        Me.CancelButton2.Size = New System.Drawing.Size(37, 20)
        Me.CancelButton2.TabIndex = 70
        Me.Tips.SetToolTip(Me.CancelButton2, AppStrings.ConfigTexts.GetString(741581153))
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.Color.White
        Me.NextButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NextButton.Enabled = False
        Me.NextButton.Font = New System.Drawing.Font(AppGlobals.LabelTexts.GetString(741581157), 9.0!)
        Me.NextButton.Image = My.Resources.Tambah_1
        Me.NextButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.NextButton.Location = New System.Drawing.Point(3, 95)
        Me.NextButton.Name = AppGlobals.QueryTexts.GetString(741581167)
        Me.NextButton.Size = New System.Drawing.Size(37, 37)
        Me.NextButton.TabIndex = 1
        Me.NextButton.Tag = AppStrings.ConfigTexts.GetString(741581181)
        Me.Tips.SetToolTip(Me.NextButton, AppGlobals.LabelTexts.GetString(741581152))
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'RefreshButton
        '
        Me.RefreshButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RefreshButton.Enabled = False
        Me.RefreshButton.Image = My.Resources.CEXPAND
        Me.RefreshButton.Location = New System.Drawing.Point(2, 3)
        Me.RefreshButton.Name = AppGlobals.MessageTexts.GetString(741581164)
        Me.RefreshButton.Size = New System.Drawing.Size(37, 20)
        Me.RefreshButton.TabIndex = 69
        Me.Tips.SetToolTip(Me.RefreshButton, AppGlobals.PromptTexts.GetString(741581163))
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'PreviewPanel
        '
        Me.PreviewPanel.Controls.Add(Me.ZipTextBox)
        Me.PreviewPanel.Controls.Add(Me.StateTextBox)
        Me.PreviewPanel.Controls.Add(Me.CountryTextBox)
        Me.PreviewPanel.Controls.Add(Me.SearchTextBox)
        Me.PreviewPanel.Controls.Add(Me.CityTextBox)
        Me.PreviewPanel.Controls.Add(Me.WidthLabel)
        Me.PreviewPanel.Controls.Add(Me.DepthLabel)
        Me.PreviewPanel.Controls.Add(Me.AddressTextBox)
        Me.PreviewPanel.Controls.Add(Me.NameBox)
        Me.PreviewPanel.Controls.Add(Me.EntityFinishesPanel)
        Me.PreviewPanel.Controls.Add(Me.FinishesLabel)
        Me.PreviewPanel.Controls.Add(Me.DetailLabel)
        Me.PreviewPanel.Controls.Add(Me.InputBox)
        Me.PreviewPanel.Controls.Add(Me.LogoPictureBox)
        Me.PreviewPanel.Controls.Add(Me.SearchBox)
        Me.PreviewPanel.Controls.Add(Me.ErrorLabel)
        Me.PreviewPanel.Controls.Add(Me.CountLabel2)
        Me.PreviewPanel.Controls.Add(Me.FooterLabel)
        Me.PreviewPanel.Controls.Add(Me.DetailLabel2)
        Me.PreviewPanel.Controls.Add(Me.TitleLabel)
        Me.PreviewPanel.Controls.Add(Me.HintLabel)
        Me.PreviewPanel.Controls.Add(Me.CaptionLabel)
        Me.PreviewPanel.Controls.Add(Me.CommentTextBox)
        Me.PreviewPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewPanel.Location = New System.Drawing.Point(0, 0)
        Me.PreviewPanel.Name = AppStrings.SqlTexts.GetString(741581163)
        Me.PreviewPanel.Size = New System.Drawing.Size(997, 142)
        Me.PreviewPanel.TabIndex = 57
        '
        'ZipTextBox
        '
        Me.ZipTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ZipTextBox.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZipTextBox.Location = New System.Drawing.Point(701, 90)
        Me.ZipTextBox.Name = AppStrings.SqlTexts.GetString(741581161)
        Me.ZipTextBox.ReadOnly = True
        Me.ZipTextBox.Size = New System.Drawing.Size(53, 21)
        Me.ZipTextBox.TabIndex = 32
        Me.ZipTextBox.TabStop = False
        Me.ZipTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StateTextBox
        '
        Me.StateTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StateTextBox.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StateTextBox.Location = New System.Drawing.Point(701, 46)
        Me.StateTextBox.Name = AppStrings.SqlTexts.GetString(741581156)
        Me.StateTextBox.ReadOnly = True
        Me.StateTextBox.Size = New System.Drawing.Size(53, 21)
        Me.StateTextBox.TabIndex = 31
        Me.StateTextBox.TabStop = False
        Me.StateTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CountryTextBox
        '
        Me.CountryTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CountryTextBox.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountryTextBox.Location = New System.Drawing.Point(701, 68)
        Me.CountryTextBox.Name = AppStrings.SqlTexts.GetString(741581157)
        Me.CountryTextBox.ReadOnly = True
        Me.CountryTextBox.Size = New System.Drawing.Size(53, 21)
        Me.CountryTextBox.TabIndex = 30
        Me.CountryTextBox.TabStop = False
        Me.CountryTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SearchTextBox
        '
        Me.SearchTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SearchTextBox.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchTextBox.Location = New System.Drawing.Point(701, 24)
        Me.SearchTextBox.Name = AppStrings.SqlTexts.GetString(741581155)
        Me.SearchTextBox.ReadOnly = True
        Me.SearchTextBox.Size = New System.Drawing.Size(53, 21)
        Me.SearchTextBox.TabIndex = 37
        Me.SearchTextBox.TabStop = False
        Me.SearchTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CityTextBox
        '
        Me.CityTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CityTextBox.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CityTextBox.Location = New System.Drawing.Point(653, 112)
        Me.CityTextBox.Name = AppStrings.SqlTexts.GetString(741581183)
        Me.CityTextBox.ReadOnly = True
        Me.CityTextBox.Size = New System.Drawing.Size(101, 21)
        Me.CityTextBox.TabIndex = 33
        Me.CityTextBox.TabStop = False
        Me.CityTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'WidthLabel
        '
        Me.WidthLabel.AutoSize = True
        Me.WidthLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WidthLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WidthLabel.Location = New System.Drawing.Point(599, 50)
        Me.WidthLabel.Name = AppGlobals.CaptionTexts.GetString(741581153)
        Me.WidthLabel.Size = New System.Drawing.Size(45, 14)
        Me.WidthLabel.TabIndex = 59
        Me.WidthLabel.Text = AppGlobals.ErrorTexts.GetString(741581069)
        Me.WidthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DepthLabel
        '
        Me.DepthLabel.AutoSize = True
        Me.DepthLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DepthLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DepthLabel.Location = New System.Drawing.Point(599, 93)
        Me.DepthLabel.Name = AppGlobals.QueryTexts.GetString(741581180)
        Me.DepthLabel.Size = New System.Drawing.Size(46, 14)
        Me.DepthLabel.TabIndex = 58
        Me.DepthLabel.Text = AppStrings.SqlTexts.GetString(741581174)
        Me.DepthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AddressTextBox
        '
        Me.AddressTextBox.Font = New System.Drawing.Font(AppStrings.ConfigTexts.GetString(741581071), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressTextBox.Location = New System.Drawing.Point(193, 103)
        Me.AddressTextBox.MaxLength = 100
        Me.AddressTextBox.Multiline = True
        Me.AddressTextBox.Name = AppStrings.ConfigTexts.GetString(741581069)
        Me.AddressTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AddressTextBox.Size = New System.Drawing.Size(400, 34)
        Me.AddressTextBox.TabIndex = 2
        '
        'NameBox
        '
        Me.NameBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.NameBox.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameBox.Location = New System.Drawing.Point(193, 24)
        Me.NameBox.Name = AppGlobals.QueryTexts.GetString(741581174)
        Me.NameBox.ReadOnly = True
        Me.NameBox.Size = New System.Drawing.Size(400, 21)
        Me.NameBox.TabIndex = 40
        Me.NameBox.TabStop = False
        '
        'EntityFinishesPanel
        '
        Me.EntityFinishesPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EntityFinishesPanel.AutoScroll = True
        Me.EntityFinishesPanel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EntityFinishesPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EntityFinishesPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.EntityFinishesPanel.Location = New System.Drawing.Point(764, 19)
        Me.EntityFinishesPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.EntityFinishesPanel.Name = AppStrings.ConfigTexts.GetString(741581064)
        Me.EntityFinishesPanel.Size = New System.Drawing.Size(229, 119)
        Me.EntityFinishesPanel.TabIndex = 43
        '
        'FinishesLabel
        '
        Me.FinishesLabel.AutoSize = True
        Me.FinishesLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FinishesLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FinishesLabel.Location = New System.Drawing.Point(763, 3)
        Me.FinishesLabel.Name = AppGlobals.QueryTexts.GetString(741581173)
        Me.FinishesLabel.Size = New System.Drawing.Size(68, 14)
        Me.FinishesLabel.TabIndex = 57
        Me.FinishesLabel.Text = AppStrings.SqlTexts.GetString(741581071)
        Me.FinishesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DetailLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DetailLabel.Location = New System.Drawing.Point(599, 72)
        Me.DetailLabel.Name = AppGlobals.CaptionTexts.GetString(741581069)
        Me.DetailLabel.Size = New System.Drawing.Size(31, 14)
        Me.DetailLabel.TabIndex = 19
        Me.DetailLabel.Text = AppGlobals.ErrorTexts.GetString(741581059)
        Me.DetailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InputBox
        '
        Me.InputBox.Font = New System.Drawing.Font(AppGlobals.MessageTexts.GetString(741581177), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputBox.Location = New System.Drawing.Point(193, 68)
        Me.InputBox.MaxLength = 100
        Me.InputBox.Multiline = True
        Me.InputBox.Name = AppGlobals.MessageTexts.GetString(741581175)
        Me.InputBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.InputBox.Size = New System.Drawing.Size(400, 34)
        Me.InputBox.TabIndex = 1
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackColor = System.Drawing.SystemColors.GrayText
        Me.LogoPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LogoPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LogoPictureBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LogoPictureBox.Location = New System.Drawing.Point(4, 6)
        Me.LogoPictureBox.Name = AppStrings.MiscTexts.GetString(741581069)
        Me.LogoPictureBox.Size = New System.Drawing.Size(85, 82)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SearchBox.Font = New System.Drawing.Font(AppStrings.SqlTexts.GetString(741581062), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchBox.Location = New System.Drawing.Point(193, 46)
        Me.SearchBox.Name = AppGlobals.ErrorTexts.GetString(741581082)
        Me.SearchBox.ReadOnly = True
        Me.SearchBox.Size = New System.Drawing.Size(400, 21)
        Me.SearchBox.TabIndex = 42
        Me.SearchBox.TabStop = False
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = True
        Me.ErrorLabel.Font = New System.Drawing.Font(AppGlobals.QueryTexts.GetString(741581071), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ErrorLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ErrorLabel.Location = New System.Drawing.Point(94, 7)
        Me.ErrorLabel.Name = AppGlobals.PromptTexts.GetString(741581071)
        Me.ErrorLabel.Size = New System.Drawing.Size(30, 14)
        Me.ErrorLabel.TabIndex = 9
        Me.ErrorLabel.Text = AppGlobals.TitleTexts.GetString(741581067)
        Me.ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CountLabel2
        '
        Me.CountLabel2.AutoSize = True
        Me.CountLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CountLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CountLabel2.Location = New System.Drawing.Point(94, 47)
        Me.CountLabel2.Name = AppGlobals.ErrorTexts.GetString(741581081)
        Me.CountLabel2.Size = New System.Drawing.Size(64, 14)
        Me.CountLabel2.TabIndex = 41
        Me.CountLabel2.Text = AppStrings.MiscTexts.GetString(741581061)
        Me.CountLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.Font = New System.Drawing.Font(AppStrings.ConfigTexts.GetString(741581071), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FooterLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FooterLabel.Location = New System.Drawing.Point(94, 101)
        Me.FooterLabel.Name = AppGlobals.TitleTexts.GetString(741581060)
        Me.FooterLabel.Size = New System.Drawing.Size(100, 14)
        Me.FooterLabel.TabIndex = 12
        Me.FooterLabel.Text = AppStrings.ConfigTexts.GetString(741581081)
        Me.FooterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DetailLabel2
        '
        Me.DetailLabel2.AutoSize = True
        Me.DetailLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DetailLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DetailLabel2.Location = New System.Drawing.Point(94, 28)
        Me.DetailLabel2.Name = AppStrings.MiscTexts.GetString(741581084)
        Me.DetailLabel2.Size = New System.Drawing.Size(72, 14)
        Me.DetailLabel2.TabIndex = 39
        Me.DetailLabel2.Text = AppGlobals.LabelTexts.GetString(741581084)
        Me.DetailLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TitleLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TitleLabel.Location = New System.Drawing.Point(94, 67)
        Me.TitleLabel.Name = AppStrings.ConfigTexts.GetString(741581075)
        Me.TitleLabel.Size = New System.Drawing.Size(78, 14)
        Me.TitleLabel.TabIndex = 38
        Me.TitleLabel.Text = AppGlobals.CaptionTexts.GetString(741581075)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.HintLabel.Location = New System.Drawing.Point(599, 28)
        Me.HintLabel.Name = AppGlobals.MessageTexts.GetString(741581081)
        Me.HintLabel.Size = New System.Drawing.Size(51, 14)
        Me.HintLabel.TabIndex = 36
        Me.HintLabel.Text = AppGlobals.QueryTexts.GetString(741581061)
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CaptionLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CaptionLabel.Location = New System.Drawing.Point(599, 116)
        Me.CaptionLabel.Name = AppStrings.ConfigTexts.GetString(741581101)
        Me.CaptionLabel.Size = New System.Drawing.Size(37, 14)
        Me.CaptionLabel.TabIndex = 23
        Me.CaptionLabel.Text = AppGlobals.CaptionTexts.GetString(741581103)
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Tips.SetToolTip(Me.CaptionLabel, AppGlobals.QueryTexts.GetString(741581056))
        '
        'CommentTextBox
        '
        Me.CommentTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CommentTextBox.Font = New System.Drawing.Font(AppStrings.ConfigTexts.GetString(741581071), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommentTextBox.Location = New System.Drawing.Point(193, 2)
        Me.CommentTextBox.Name = AppGlobals.PromptTexts.GetString(741581083)
        Me.CommentTextBox.ReadOnly = True
        Me.CommentTextBox.Size = New System.Drawing.Size(158, 21)
        Me.CommentTextBox.TabIndex = 27
        Me.CommentTextBox.TabStop = False
        '
        'MainSplitter
        '
        Me.MainSplitter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainSplitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.MainSplitter.Location = New System.Drawing.Point(1, 37)
        Me.MainSplitter.Margin = New System.Windows.Forms.Padding(0)
        Me.MainSplitter.Name = AppGlobals.LabelTexts.GetString(741581073)
        Me.MainSplitter.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplitter.Panel1
        '
        Me.MainSplitter.Panel1.Controls.Add(Me.ContentPanel2)
        Me.MainSplitter.Panel1MinSize = 38
        '
        'MainSplitter.Panel2
        '
        Me.MainSplitter.Panel2.Controls.Add(Me.MainTabs)
        Me.MainSplitter.Size = New System.Drawing.Size(1005, 579)
        Me.MainSplitter.SplitterDistance = 256
        Me.MainSplitter.SplitterWidth = 1
        Me.MainSplitter.TabIndex = 72
        '
        'ContentPanel2
        '
        Me.ContentPanel2.BackColor = System.Drawing.Color.LightGray
        Me.ContentPanel2.Controls.Add(Me.HeaderInfoTextBox)
        Me.ContentPanel2.Controls.Add(Me.SearchTextBox2)
        Me.ContentPanel2.Controls.Add(Me.PhoneTextBox)
        Me.ContentPanel2.Controls.Add(Me.EmailTextBox)
        Me.ContentPanel2.Controls.Add(Me.PathBox)
        Me.ContentPanel2.Controls.Add(Me.ToolbarPanel)
        Me.ContentPanel2.Controls.Add(Me.SubtitleLabel)
        Me.ContentPanel2.Controls.Add(Me.HeaderCaptionLabel)
        Me.ContentPanel2.Controls.Add(Me.SidePanel)
        Me.ContentPanel2.Controls.Add(Me.InfoLabel)
        Me.ContentPanel2.Controls.Add(Me.HintLabel2)
        Me.ContentPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel2.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel2.Name = AppStrings.MiscTexts.GetString(741581102)
        Me.ContentPanel2.Size = New System.Drawing.Size(1005, 256)
        Me.ContentPanel2.TabIndex = 71
        '
        'HeaderInfoTextBox
        '
        Me.HeaderInfoTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.HeaderInfoTextBox.Font = New System.Drawing.Font(AppGlobals.PromptTexts.GetString(741581076), 9.0!)
        Me.HeaderInfoTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HeaderInfoTextBox.Location = New System.Drawing.Point(438, 3)
        Me.HeaderInfoTextBox.Name = AppStrings.SqlTexts.GetString(741581093)
        Me.HeaderInfoTextBox.ReadOnly = True
        Me.HeaderInfoTextBox.Size = New System.Drawing.Size(285, 22)
        Me.HeaderInfoTextBox.TabIndex = 9
        Me.HeaderInfoTextBox.TabStop = False
        '
        'SearchTextBox2
        '
        Me.SearchTextBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SearchTextBox2.Font = New System.Drawing.Font(AppGlobals.TitleTexts.GetString(741581073), 9.0!)
        Me.SearchTextBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SearchTextBox2.Location = New System.Drawing.Point(596, 3)
        Me.SearchTextBox2.Name = AppGlobals.PromptTexts.GetString(741581075)
        Me.SearchTextBox2.Size = New System.Drawing.Size(35, 22)
        Me.SearchTextBox2.TabIndex = 70
        Me.SearchTextBox2.Visible = False
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PhoneTextBox.Font = New System.Drawing.Font(AppGlobals.MessageTexts.GetString(741581177), 9.0!)
        Me.PhoneTextBox.Location = New System.Drawing.Point(77, 3)
        Me.PhoneTextBox.Name = AppGlobals.CaptionTexts.GetString(741581091)
        Me.PhoneTextBox.ReadOnly = True
        Me.PhoneTextBox.Size = New System.Drawing.Size(119, 22)
        Me.PhoneTextBox.TabIndex = 1
        Me.PhoneTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'EmailTextBox
        '
        Me.EmailTextBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EmailTextBox.Font = New System.Drawing.Font(AppGlobals.MessageTexts.GetString(741581177), 9.0!)
        Me.EmailTextBox.Location = New System.Drawing.Point(275, 3)
        Me.EmailTextBox.Name = AppGlobals.ErrorTexts.GetString(741581112)
        Me.EmailTextBox.ReadOnly = True
        Me.EmailTextBox.Size = New System.Drawing.Size(92, 22)
        Me.EmailTextBox.TabIndex = 26
        Me.EmailTextBox.TabStop = False
        Me.EmailTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PathBox
        '
        Me.PathBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathBox.BackColor = System.Drawing.Color.LightGray
        Me.PathBox.Font = New System.Drawing.Font(AppGlobals.PromptTexts.GetString(741581076), 8.25!, System.Drawing.FontStyle.Bold)
        Me.PathBox.Location = New System.Drawing.Point(895, 5)
        Me.PathBox.MaxLength = 5
        Me.PathBox.Name = AppGlobals.QueryTexts.GetString(741581075)
        Me.PathBox.ReadOnly = True
        Me.PathBox.Size = New System.Drawing.Size(91, 21)
        Me.PathBox.TabIndex = 65
        Me.PathBox.TabStop = False
        Me.PathBox.Text = AppGlobals.MessageTexts.GetString(741581141)
        Me.PathBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.BackColor = System.Drawing.Color.LightGray
        Me.ToolbarPanel.Controls.Add(Me.DetailsPanel)
        Me.ToolbarPanel.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolbarPanel.Location = New System.Drawing.Point(0, 249)
        Me.ToolbarPanel.Name = AppGlobals.PromptTexts.GetString(741581096)
        Me.ToolbarPanel.Size = New System.Drawing.Size(1005, 7)
        Me.ToolbarPanel.TabIndex = 67
        '
        'DetailsPanel
        '
        Me.DetailsPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsPanel.BackColor = System.Drawing.Color.LightGray
        Me.DetailsPanel.BackgroundImage = My.Resources.Bottom
        Me.DetailsPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DetailsPanel.Location = New System.Drawing.Point(416, -2)
        Me.DetailsPanel.Name = AppGlobals.ErrorTexts.GetString(741581107)
        Me.DetailsPanel.Size = New System.Drawing.Size(154, 8)
        Me.DetailsPanel.TabIndex = 0
        Me.DetailsPanel.Tag = AppStrings.ConfigTexts.GetString(741581181)
        Me.Tips.SetToolTip(Me.DetailsPanel, AppGlobals.LabelTexts.GetString(741581093))
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.Font = New System.Drawing.Font(AppStrings.ConfigTexts.GetString(741581071), 9.0!)
        Me.SubtitleLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SubtitleLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SubtitleLabel.Location = New System.Drawing.Point(25, 8)
        Me.SubtitleLabel.Name = AppGlobals.CaptionTexts.GetString(741581106)
        Me.SubtitleLabel.Size = New System.Drawing.Size(52, 14)
        Me.SubtitleLabel.TabIndex = 30
        Me.SubtitleLabel.Text = AppGlobals.ErrorTexts.GetString(741581261)
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HeaderCaptionLabel
        '
        Me.HeaderCaptionLabel.AutoSize = True
        Me.HeaderCaptionLabel.Font = New System.Drawing.Font(AppGlobals.TitleTexts.GetString(741581073), 9.0!)
        Me.HeaderCaptionLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HeaderCaptionLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.HeaderCaptionLabel.Location = New System.Drawing.Point(199, 8)
        Me.HeaderCaptionLabel.Name = AppGlobals.CaptionTexts.GetString(741581105)
        Me.HeaderCaptionLabel.Size = New System.Drawing.Size(73, 14)
        Me.HeaderCaptionLabel.TabIndex = 25
        Me.HeaderCaptionLabel.Text = AppGlobals.ErrorTexts.GetString(741581254)
        Me.HeaderCaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SidePanel
        '
        Me.SidePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SidePanel.BackColor = System.Drawing.Color.LightGray
        Me.SidePanel.Controls.Add(Me.ValueBox)
        Me.SidePanel.Controls.Add(Me.CustomerCodeTextBox)
        Me.SidePanel.Controls.Add(Me.DiscountAmountTextBox)
        Me.SidePanel.Controls.Add(Me.OptionsLabel)
        Me.SidePanel.Controls.Add(Me.ManufacturerDataLabel)
        Me.SidePanel.Controls.Add(Me.ManufacturerPictureBox)
        Me.SidePanel.Controls.Add(Me.DatePicker)
        Me.SidePanel.Controls.Add(Me.VatInfoPictureBox)
        Me.SidePanel.Controls.Add(Me.ExtraLabel)
        Me.SidePanel.Controls.Add(Me.SectionLabel)
        Me.SidePanel.Controls.Add(Me.NameTextBox)
        Me.SidePanel.Controls.Add(Me.GroupComboBox)
        Me.SidePanel.Controls.Add(Me.TitleLabel2)
        Me.SidePanel.Controls.Add(Me.TypeComboBox)
        Me.SidePanel.Controls.Add(Me.TypeLabel)
        Me.SidePanel.Controls.Add(Me.GroupLabel)
        Me.SidePanel.Controls.Add(Me.RemarksTextBox)
        Me.SidePanel.Controls.Add(Me.CountLabel3)
        Me.SidePanel.Controls.Add(Me.ReferenceTextBox)
        Me.SidePanel.Controls.Add(Me.EmailBox)
        Me.SidePanel.Controls.Add(Me.ErrorLabel2)
        Me.SidePanel.Controls.Add(Me.BannerImage)
        Me.SidePanel.Controls.Add(Me.ClientLookupButton)
        Me.SidePanel.Controls.Add(Me.ReferenceLabel)
        Me.SidePanel.Controls.Add(Me.ClientLabel)
        Me.SidePanel.Controls.Add(Me.ContactLabel)
        Me.SidePanel.Controls.Add(Me.ContactLookupButton)
        Me.SidePanel.Controls.Add(Me.TypeLookupButton)
        Me.SidePanel.Controls.Add(Me.GroupLookupButton)
        Me.SidePanel.Controls.Add(Me.ClientNameTextBox)
        Me.SidePanel.Controls.Add(Me.ContactNameTextBox)
        Me.SidePanel.Controls.Add(Me.NotesTextBox)
        Me.SidePanel.Controls.Add(Me.NotesBox)
        Me.SidePanel.Controls.Add(Me.AmountBox)
        Me.SidePanel.Controls.Add(Me.RemarksLabel)
        Me.SidePanel.Controls.Add(Me.CodeBox)
        Me.SidePanel.Controls.Add(Me.WarningLabel)
        Me.SidePanel.Controls.Add(Me.SummaryLabel)
        Me.SidePanel.Controls.Add(Me.ResultLabel)
        Me.SidePanel.Location = New System.Drawing.Point(7, 30)
        Me.SidePanel.Name = AppGlobals.PromptTexts.GetString(741581119)
        Me.SidePanel.Size = New System.Drawing.Size(994, 222)
        Me.SidePanel.TabIndex = 69
        '
        'ValueBox
        '
        Me.ValueBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ValueBox.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ValueBox.Location = New System.Drawing.Point(927, 30)
        Me.ValueBox.MaxLength = 5
        Me.ValueBox.Name = AppStrings.SqlTexts.GetString(741581254)
        Me.ValueBox.Size = New System.Drawing.Size(51, 21)
        Me.ValueBox.TabIndex = 3
        Me.ValueBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CustomerCodeTextBox
        '
        Me.CustomerCodeTextBox.Location = New System.Drawing.Point(268, 29)
        Me.CustomerCodeTextBox.Name = AppStrings.SqlTexts.GetString(741581255)
        Me.CustomerCodeTextBox.Size = New System.Drawing.Size(70, 22)
        Me.CustomerCodeTextBox.TabIndex = 78
        '
        'DiscountAmountTextBox
        '
        Me.DiscountAmountTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DiscountAmountTextBox.BackColor = System.Drawing.Color.White
        Me.DiscountAmountTextBox.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 8.25!, System.Drawing.FontStyle.Bold)
        Me.DiscountAmountTextBox.Location = New System.Drawing.Point(852, 30)
        Me.DiscountAmountTextBox.MaxLength = 7
        Me.DiscountAmountTextBox.Name = AppGlobals.QueryTexts.GetString(741581093)
        Me.DiscountAmountTextBox.Size = New System.Drawing.Size(73, 21)
        Me.DiscountAmountTextBox.TabIndex = 77
        Me.DiscountAmountTextBox.Text = AppStrings.SqlTexts.GetString(741581164)
        Me.DiscountAmountTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OptionsLabel
        '
        Me.OptionsLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsLabel.AutoSize = True
        Me.OptionsLabel.Font = New System.Drawing.Font(AppGlobals.PromptTexts.GetString(741581076), 9.0!)
        Me.OptionsLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OptionsLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OptionsLabel.Location = New System.Drawing.Point(750, 34)
        Me.OptionsLabel.Name = AppStrings.SqlTexts.GetString(741581253)
        Me.OptionsLabel.Size = New System.Drawing.Size(82, 14)
        Me.OptionsLabel.TabIndex = 76
        Me.OptionsLabel.Text = AppGlobals.PromptTexts.GetString(741581110)
        Me.OptionsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ManufacturerDataLabel
        '
        Me.ManufacturerDataLabel.AutoSize = True
        Me.ManufacturerDataLabel.BackColor = System.Drawing.Color.Silver
        Me.ManufacturerDataLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ManufacturerDataLabel.Font = New System.Drawing.Font(AppGlobals.TitleTexts.GetString(741581073), 8.25!)
        Me.ManufacturerDataLabel.ForeColor = System.Drawing.Color.White
        Me.ManufacturerDataLabel.Location = New System.Drawing.Point(3, 115)
        Me.ManufacturerDataLabel.Name = AppStrings.SqlTexts.GetString(741581250)
        Me.ManufacturerDataLabel.Size = New System.Drawing.Size(122, 13)
        Me.ManufacturerDataLabel.TabIndex = 77
        Me.ManufacturerDataLabel.Text = AppGlobals.PromptTexts.GetString(741581107)
        '
        'ManufacturerPictureBox
        '
        Me.ManufacturerPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ManufacturerPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ManufacturerPictureBox.Image = My.Resources.Manufacturer
        Me.ManufacturerPictureBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ManufacturerPictureBox.Location = New System.Drawing.Point(1, 110)
        Me.ManufacturerPictureBox.Name = AppGlobals.QueryTexts.GetString(741581115)
        Me.ManufacturerPictureBox.Size = New System.Drawing.Size(160, 100)
        Me.ManufacturerPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ManufacturerPictureBox.TabIndex = 76
        Me.ManufacturerPictureBox.TabStop = False
        '
        'DatePicker
        '
        Me.DatePicker.CalendarTitleBackColor = System.Drawing.SystemColors.GrayText
        Me.DatePicker.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DatePicker.CustomFormat = AppStrings.ConfigTexts.GetString(741581135)
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DatePicker.Location = New System.Drawing.Point(301, 3)
        Me.DatePicker.Name = AppGlobals.CaptionTexts.GetString(741581253)
        Me.DatePicker.Size = New System.Drawing.Size(114, 22)
        Me.DatePicker.TabIndex = 2
        Me.DatePicker.Value = New Date(2008, 5, 30, 0, 0, 0, 0)
        '
        'VatInfoPictureBox
        '
        Me.VatInfoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VatInfoPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.VatInfoPictureBox.Image = My.Resources.Info
        Me.VatInfoPictureBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.VatInfoPictureBox.Location = New System.Drawing.Point(907, 78)
        Me.VatInfoPictureBox.Name = AppStrings.ConfigTexts.GetString(741581250)
        Me.VatInfoPictureBox.Size = New System.Drawing.Size(18, 18)
        Me.VatInfoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.VatInfoPictureBox.TabIndex = 75
        Me.VatInfoPictureBox.TabStop = False
        Me.Tips.SetToolTip(Me.VatInfoPictureBox, AppGlobals.CaptionTexts.GetString(741581248))
        Me.VatInfoPictureBox.Visible = False
        '
        'ExtraLabel
        '
        Me.ExtraLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExtraLabel.AutoSize = True
        Me.ExtraLabel.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 9.0!)
        Me.ExtraLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExtraLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ExtraLabel.Location = New System.Drawing.Point(976, 33)
        Me.ExtraLabel.Name = AppGlobals.CaptionTexts.GetString(741581249)
        Me.ExtraLabel.Size = New System.Drawing.Size(20, 14)
        Me.ExtraLabel.TabIndex = 74
        Me.ExtraLabel.Text = AppGlobals.ErrorTexts.GetString(741581111)
        Me.ExtraLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SectionLabel
        '
        Me.SectionLabel.AutoSize = True
        Me.SectionLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SectionLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SectionLabel.Location = New System.Drawing.Point(165, 8)
        Me.SectionLabel.Name = AppGlobals.TitleTexts.GetString(741581255)
        Me.SectionLabel.Size = New System.Drawing.Size(135, 14)
        Me.SectionLabel.TabIndex = 27
        Me.SectionLabel.Text = AppGlobals.CaptionTexts.GetString(741581277)
        Me.SectionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NameTextBox
        '
        Me.NameTextBox.BackColor = System.Drawing.Color.White
        Me.NameTextBox.Location = New System.Drawing.Point(530, 3)
        Me.NameTextBox.MaxLength = 4
        Me.NameTextBox.Name = AppGlobals.MessageTexts.GetString(741581255)
        Me.NameTextBox.Size = New System.Drawing.Size(44, 22)
        Me.NameTextBox.TabIndex = 3
        Me.NameTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupComboBox
        '
        Me.GroupComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupComboBox.Font = New System.Drawing.Font(AppGlobals.PromptTexts.GetString(741581076), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupComboBox.Location = New System.Drawing.Point(268, 100)
        Me.GroupComboBox.Name = AppStrings.MiscTexts.GetString(741581258)
        Me.GroupComboBox.Size = New System.Drawing.Size(450, 21)
        Me.GroupComboBox.TabIndex = 8
        '
        'TitleLabel2
        '
        Me.TitleLabel2.AutoSize = True
        Me.TitleLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TitleLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TitleLabel2.Location = New System.Drawing.Point(424, 9)
        Me.TitleLabel2.Name = AppGlobals.TitleTexts.GetString(741581251)
        Me.TitleLabel2.Size = New System.Drawing.Size(102, 14)
        Me.TitleLabel2.TabIndex = 29
        Me.TitleLabel2.Text = AppStrings.ConfigTexts.GetString(741581276)
        Me.TitleLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TypeComboBox
        '
        Me.TypeComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TypeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.DropDownWidth = 155
        Me.TypeComboBox.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TypeComboBox.ForeColor = System.Drawing.Color.Black
        Me.TypeComboBox.Location = New System.Drawing.Point(268, 77)
        Me.TypeComboBox.Name = AppGlobals.TitleTexts.GetString(741581278)
        Me.TypeComboBox.Size = New System.Drawing.Size(450, 21)
        Me.TypeComboBox.TabIndex = 6
        '
        'TypeLabel
        '
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TypeLabel.Location = New System.Drawing.Point(165, 82)
        Me.TypeLabel.Name = AppGlobals.LabelTexts.GetString(741581255)
        Me.TypeLabel.Size = New System.Drawing.Size(102, 14)
        Me.TypeLabel.TabIndex = 20
        Me.TypeLabel.Text = AppGlobals.MessageTexts.GetString(741581250)
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Tips.SetToolTip(Me.TypeLabel, AppStrings.ConfigTexts.GetString(741581274))
        '
        'GroupLabel
        '
        Me.GroupLabel.AutoSize = True
        Me.GroupLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GroupLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.GroupLabel.Location = New System.Drawing.Point(165, 104)
        Me.GroupLabel.Name = AppStrings.MiscTexts.GetString(741581257)
        Me.GroupLabel.Size = New System.Drawing.Size(104, 14)
        Me.GroupLabel.TabIndex = 22
        Me.GroupLabel.Text = AppGlobals.LabelTexts.GetString(741581250)
        Me.GroupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Tips.SetToolTip(Me.GroupLabel, AppGlobals.TitleTexts.GetString(741581274))
        '
        'RemarksTextBox
        '
        Me.RemarksTextBox.AcceptsReturn = True
        Me.RemarksTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemarksTextBox.Location = New System.Drawing.Point(166, 165)
        Me.RemarksTextBox.MaxLength = 400
        Me.RemarksTextBox.Multiline = True
        Me.RemarksTextBox.Name = AppGlobals.MessageTexts.GetString(741581251)
        Me.RemarksTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.RemarksTextBox.Size = New System.Drawing.Size(552, 46)
        Me.RemarksTextBox.TabIndex = 14
        '
        'CountLabel3
        '
        Me.CountLabel3.AutoSize = True
        Me.CountLabel3.BackColor = System.Drawing.Color.Silver
        Me.CountLabel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CountLabel3.Font = New System.Drawing.Font(AppGlobals.TitleTexts.GetString(741581073), 8.25!)
        Me.CountLabel3.ForeColor = System.Drawing.Color.White
        Me.CountLabel3.Location = New System.Drawing.Point(6, 7)
        Me.CountLabel3.Name = AppStrings.ConfigTexts.GetString(741581271)
        Me.CountLabel3.Size = New System.Drawing.Size(126, 13)
        Me.CountLabel3.TabIndex = 72
        Me.CountLabel3.Text = AppGlobals.CaptionTexts.GetString(741581269)
        '
        'ReferenceTextBox
        '
        Me.ReferenceTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReferenceTextBox.Location = New System.Drawing.Point(268, 124)
        Me.ReferenceTextBox.MaxLength = 300
        Me.ReferenceTextBox.Name = AppGlobals.PromptTexts.GetString(741581099)
        Me.ReferenceTextBox.Size = New System.Drawing.Size(450, 22)
        Me.ReferenceTextBox.TabIndex = 13
        '
        'EmailBox
        '
        Me.EmailBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmailBox.BackColor = System.Drawing.Color.LightGray
        Me.EmailBox.Font = New System.Drawing.Font(AppStrings.MiscTexts.GetString(741581251), 8.25!, System.Drawing.FontStyle.Bold)
        Me.EmailBox.Location = New System.Drawing.Point(852, 53)
        Me.EmailBox.MaxLength = 5
        Me.EmailBox.Name = AppGlobals.PromptTexts.GetString(741581278)
        Me.EmailBox.ReadOnly = True
        Me.EmailBox.Size = New System.Drawing.Size(126, 21)
        Me.EmailBox.TabIndex = 69
        Me.EmailBox.TabStop = False
        Me.EmailBox.Text = AppStrings.SqlTexts.GetString(741581164)
        Me.EmailBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ErrorLabel2
        '
        Me.ErrorLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorLabel2.AutoSize = True
        Me.ErrorLabel2.Font = New System.Drawing.Font(AppGlobals.PromptTexts.GetString(741581076), 9.0!)
        Me.ErrorLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ErrorLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ErrorLabel2.Location = New System.Drawing.Point(750, 57)
        Me.ErrorLabel2.Name = AppStrings.SqlTexts.GetString(741581295)
        Me.ErrorLabel2.Size = New System.Drawing.Size(90, 14)
        Me.ErrorLabel2.TabIndex = 70
        Me.ErrorLabel2.Text = AppGlobals.PromptTexts.GetString(741581274)
        Me.ErrorLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BannerImage
        '
        Me.BannerImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BannerImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BannerImage.Image = My.Resources.buyer
        Me.BannerImage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BannerImage.Location = New System.Drawing.Point(1, 4)
        Me.BannerImage.Name = AppStrings.ConfigTexts.GetString(741581295)
        Me.BannerImage.Size = New System.Drawing.Size(160, 100)
        Me.BannerImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.BannerImage.TabIndex = 52
        Me.BannerImage.TabStop = False
        '
        'ClientLookupButton
        '
        Me.ClientLookupButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClientLookupButton.BackColor = System.Drawing.Color.LightGray
        Me.ClientLookupButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ClientLookupButton.Font = New System.Drawing.Font(AppGlobals.MessageTexts.GetString(741581177), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ClientLookupButton.Image = My.Resources.lnTanah
        Me.ClientLookupButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ClientLookupButton.Location = New System.Drawing.Point(719, 28)
        Me.ClientLookupButton.Name = AppGlobals.ErrorTexts.GetString(741581287)
        Me.ClientLookupButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClientLookupButton.Size = New System.Drawing.Size(28, 23)
        Me.ClientLookupButton.TabIndex = 5
        Me.ClientLookupButton.UseVisualStyleBackColor = False
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.AutoSize = True
        Me.ReferenceLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ReferenceLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ReferenceLabel.Location = New System.Drawing.Point(165, 126)
        Me.ReferenceLabel.Name = AppGlobals.MessageTexts.GetString(741581272)
        Me.ReferenceLabel.Size = New System.Drawing.Size(65, 14)
        Me.ReferenceLabel.TabIndex = 8
        Me.ReferenceLabel.Text = AppGlobals.TitleTexts.GetString(741581269)
        Me.ReferenceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ClientLabel
        '
        Me.ClientLabel.AutoSize = True
        Me.ClientLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ClientLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ClientLabel.Location = New System.Drawing.Point(165, 37)
        Me.ClientLabel.Name = AppStrings.MiscTexts.GetString(741581276)
        Me.ClientLabel.Size = New System.Drawing.Size(51, 14)
        Me.ClientLabel.TabIndex = 14
        Me.ClientLabel.Text = AppGlobals.LabelTexts.GetString(741581100)
        Me.ClientLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContactLabel
        '
        Me.ContactLabel.AutoSize = True
        Me.ContactLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ContactLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ContactLabel.Location = New System.Drawing.Point(165, 59)
        Me.ContactLabel.Name = AppGlobals.PromptTexts.GetString(741581268)
        Me.ContactLabel.Size = New System.Drawing.Size(68, 14)
        Me.ContactLabel.TabIndex = 16
        Me.ContactLabel.Text = AppGlobals.TitleTexts.GetString(741581097)
        Me.ContactLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContactLookupButton
        '
        Me.ContactLookupButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactLookupButton.BackColor = System.Drawing.Color.LightGray
        Me.ContactLookupButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ContactLookupButton.Font = New System.Drawing.Font(AppStrings.SqlTexts.GetString(741581062), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ContactLookupButton.Image = My.Resources.lnTanah
        Me.ContactLookupButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ContactLookupButton.Location = New System.Drawing.Point(719, 52)
        Me.ContactLookupButton.Name = AppGlobals.LabelTexts.GetString(741581271)
        Me.ContactLookupButton.Size = New System.Drawing.Size(28, 23)
        Me.ContactLookupButton.TabIndex = 12
        Me.ContactLookupButton.UseVisualStyleBackColor = False
        '
        'TypeLookupButton
        '
        Me.TypeLookupButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TypeLookupButton.BackColor = System.Drawing.Color.LightGray
        Me.TypeLookupButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TypeLookupButton.Font = New System.Drawing.Font(AppGlobals.LabelTexts.GetString(741581157), 8.25!, System.Drawing.FontStyle.Bold)
        Me.TypeLookupButton.Image = My.Resources.lnTanah
        Me.TypeLookupButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TypeLookupButton.Location = New System.Drawing.Point(719, 76)
        Me.TypeLookupButton.Name = AppGlobals.CaptionTexts.GetString(741581288)
        Me.TypeLookupButton.Size = New System.Drawing.Size(28, 23)
        Me.TypeLookupButton.TabIndex = 7
        Me.TypeLookupButton.UseVisualStyleBackColor = False
        '
        'GroupLookupButton
        '
        Me.GroupLookupButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupLookupButton.BackColor = System.Drawing.Color.LightGray
        Me.GroupLookupButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GroupLookupButton.Font = New System.Drawing.Font(AppGlobals.LabelTexts.GetString(741581157), 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupLookupButton.Image = My.Resources.lnTanah
        Me.GroupLookupButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.GroupLookupButton.Location = New System.Drawing.Point(719, 99)
        Me.GroupLookupButton.Name = AppGlobals.CaptionTexts.GetString(741581287)
        Me.GroupLookupButton.Size = New System.Drawing.Size(28, 23)
        Me.GroupLookupButton.TabIndex = 9
        Me.GroupLookupButton.UseVisualStyleBackColor = False
        '
        'ClientNameTextBox
        '
        Me.ClientNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClientNameTextBox.Location = New System.Drawing.Point(340, 29)
        Me.ClientNameTextBox.Name = AppGlobals.TitleTexts.GetString(741581264)
        Me.ClientNameTextBox.Size = New System.Drawing.Size(378, 22)
        Me.ClientNameTextBox.TabIndex = 4
        '
        'ContactNameTextBox
        '
        Me.ContactNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactNameTextBox.Location = New System.Drawing.Point(340, 53)
        Me.ContactNameTextBox.Name = AppStrings.SqlTexts.GetString(741581288)
        Me.ContactNameTextBox.Size = New System.Drawing.Size(378, 22)
        Me.ContactNameTextBox.TabIndex = 11
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Location = New System.Drawing.Point(268, 53)
        Me.NotesTextBox.Name = AppGlobals.CaptionTexts.GetString(741581282)
        Me.NotesTextBox.Size = New System.Drawing.Size(70, 22)
        Me.NotesTextBox.TabIndex = 10
        '
        'NotesBox
        '
        Me.NotesBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesBox.BackColor = System.Drawing.Color.LightGray
        Me.NotesBox.Font = New System.Drawing.Font(AppGlobals.MessageTexts.GetString(741581177), 8.25!, System.Drawing.FontStyle.Bold)
        Me.NotesBox.Location = New System.Drawing.Point(852, 7)
        Me.NotesBox.MaxLength = 5
        Me.NotesBox.Name = AppStrings.MiscTexts.GetString(741581273)
        Me.NotesBox.ReadOnly = True
        Me.NotesBox.Size = New System.Drawing.Size(126, 21)
        Me.NotesBox.TabIndex = 36
        Me.NotesBox.TabStop = False
        Me.NotesBox.Text = AppGlobals.ErrorTexts.GetString(741581156)
        Me.NotesBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AmountBox
        '
        Me.AmountBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountBox.BackColor = System.Drawing.Color.LightGray
        Me.AmountBox.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AmountBox.Location = New System.Drawing.Point(852, 103)
        Me.AmountBox.MaxLength = 5
        Me.AmountBox.Name = AppStrings.ConfigTexts.GetString(741581284)
        Me.AmountBox.ReadOnly = True
        Me.AmountBox.Size = New System.Drawing.Size(126, 22)
        Me.AmountBox.TabIndex = 38
        Me.AmountBox.TabStop = False
        Me.AmountBox.Text = AppGlobals.TitleTexts.GetString(741581166)
        Me.AmountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RemarksLabel
        '
        Me.RemarksLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RemarksLabel.Location = New System.Drawing.Point(165, 149)
        Me.RemarksLabel.Name = AppGlobals.ErrorTexts.GetString(741581311)
        Me.RemarksLabel.Size = New System.Drawing.Size(259, 14)
        Me.RemarksLabel.TabIndex = 12
        Me.RemarksLabel.Text = AppGlobals.LabelTexts.GetString(741581267)
        Me.RemarksLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CodeBox
        '
        Me.CodeBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CodeBox.Font = New System.Drawing.Font(AppGlobals.PromptTexts.GetString(741581076), 8.25!, System.Drawing.FontStyle.Bold)
        Me.CodeBox.Location = New System.Drawing.Point(927, 76)
        Me.CodeBox.MaxLength = 5
        Me.CodeBox.Name = AppStrings.MiscTexts.GetString(741581267)
        Me.CodeBox.Size = New System.Drawing.Size(51, 21)
        Me.CodeBox.TabIndex = 13
        Me.CodeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'WarningLabel
        '
        Me.WarningLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WarningLabel.AutoSize = True
        Me.WarningLabel.Font = New System.Drawing.Font(AppStrings.MiscTexts.GetString(741581251), 9.0!)
        Me.WarningLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WarningLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WarningLabel.Location = New System.Drawing.Point(750, 81)
        Me.WarningLabel.Name = AppGlobals.ErrorTexts.GetString(741581308)
        Me.WarningLabel.Size = New System.Drawing.Size(94, 14)
        Me.WarningLabel.TabIndex = 34
        Me.WarningLabel.Text = AppStrings.MiscTexts.GetString(741581264)
        Me.WarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SummaryLabel
        '
        Me.SummaryLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SummaryLabel.AutoSize = True
        Me.SummaryLabel.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 9.0!)
        Me.SummaryLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SummaryLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SummaryLabel.Location = New System.Drawing.Point(750, 12)
        Me.SummaryLabel.Name = AppStrings.ConfigTexts.GetString(741581281)
        Me.SummaryLabel.Size = New System.Drawing.Size(57, 14)
        Me.SummaryLabel.TabIndex = 37
        Me.SummaryLabel.Text = AppGlobals.CaptionTexts.GetString(741581308)
        Me.SummaryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ResultLabel
        '
        Me.ResultLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultLabel.AutoSize = True
        Me.ResultLabel.Font = New System.Drawing.Font(AppGlobals.TitleTexts.GetString(741581073), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ResultLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ResultLabel.Location = New System.Drawing.Point(750, 110)
        Me.ResultLabel.Name = AppGlobals.TitleTexts.GetString(741581284)
        Me.ResultLabel.Size = New System.Drawing.Size(94, 13)
        Me.ResultLabel.TabIndex = 39
        Me.ResultLabel.Text = AppStrings.ConfigTexts.GetString(741581311)
        Me.ResultLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Font = New System.Drawing.Font(AppStrings.SqlTexts.GetString(741581062), 9.0!)
        Me.InfoLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.InfoLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.InfoLabel.Location = New System.Drawing.Point(378, 8)
        Me.InfoLabel.Name = AppGlobals.TitleTexts.GetString(741581281)
        Me.InfoLabel.Size = New System.Drawing.Size(51, 14)
        Me.InfoLabel.TabIndex = 6
        Me.InfoLabel.Text = AppStrings.MiscTexts.GetString(741581293)
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HintLabel2
        '
        Me.HintLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HintLabel2.AutoSize = True
        Me.HintLabel2.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 8.25!, System.Drawing.FontStyle.Bold)
        Me.HintLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.HintLabel2.Location = New System.Drawing.Point(793, 11)
        Me.HintLabel2.Name = AppStrings.SqlTexts.GetString(741581283)
        Me.HintLabel2.Size = New System.Drawing.Size(93, 13)
        Me.HintLabel2.TabIndex = 66
        Me.HintLabel2.Text = AppGlobals.PromptTexts.GetString(741581274)
        Me.HintLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.FirstTabPage)
        Me.MainTabs.Controls.Add(Me.DetailsTab)
        Me.MainTabs.Controls.Add(Me.SecondTabPage)
        Me.MainTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabs.Location = New System.Drawing.Point(0, 0)
        Me.MainTabs.Name = AppGlobals.LabelTexts.GetString(741581291)
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(1005, 322)
        Me.MainTabs.TabIndex = 15
        '
        'FirstTabPage
        '
        Me.FirstTabPage.BackColor = System.Drawing.Color.LightGray
        Me.FirstTabPage.Controls.Add(Me.HeaderPanel)
        Me.FirstTabPage.Location = New System.Drawing.Point(4, 23)
        Me.FirstTabPage.Name = AppGlobals.CaptionTexts.GetString(741581304)
        Me.FirstTabPage.Size = New System.Drawing.Size(997, 295)
        Me.FirstTabPage.TabIndex = 1
        Me.FirstTabPage.Tag = AppStrings.SqlTexts.GetString(741581310)
        Me.FirstTabPage.Text = AppGlobals.TitleTexts.GetString(741581311)
        Me.FirstTabPage.UseVisualStyleBackColor = True
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.MainSplitContainer)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = AppStrings.ConfigTexts.GetString(741581305)
        Me.HeaderPanel.Size = New System.Drawing.Size(997, 295)
        Me.HeaderPanel.TabIndex = 61
        '
        'DetailsTab
        '
        Me.DetailsTab.BackColor = System.Drawing.Color.LightGray
        Me.DetailsTab.Controls.Add(Me.OptionsPanel2)
        Me.DetailsTab.Controls.Add(Me.BrowseButton2)
        Me.DetailsTab.Controls.Add(Me.ResetButton)
        Me.DetailsTab.Controls.Add(Me.PrimaryButton)
        Me.DetailsTab.Location = New System.Drawing.Point(4, 23)
        Me.DetailsTab.Name = AppGlobals.MessageTexts.GetString(741581287)
        Me.DetailsTab.Size = New System.Drawing.Size(997, 295)
        Me.DetailsTab.TabIndex = 3
        Me.DetailsTab.Text = AppGlobals.CaptionTexts.GetString(741581300)
        '
        'OptionsPanel2
        '
        Me.OptionsPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsPanel2.Controls.Add(Me.StatusPanel)
        Me.OptionsPanel2.Controls.Add(Me.EnableCheck)
        Me.OptionsPanel2.Controls.Add(Me.HeaderPanel2)
        Me.OptionsPanel2.Controls.Add(Me.FilterPanel)
        Me.OptionsPanel2.Location = New System.Drawing.Point(43, 3)
        Me.OptionsPanel2.Name = AppGlobals.LabelTexts.GetString(741581286)
        Me.OptionsPanel2.Size = New System.Drawing.Size(958, 290)
        Me.OptionsPanel2.TabIndex = 79
        '
        'StatusPanel
        '
        Me.StatusPanel.Controls.Add(Me.FilterCombo)
        Me.StatusPanel.Controls.Add(Me.ExportButton)
        Me.StatusPanel.Enabled = False
        Me.StatusPanel.Location = New System.Drawing.Point(1, 21)
        Me.StatusPanel.Name = AppStrings.MiscTexts.GetString(741581289)
        Me.StatusPanel.Size = New System.Drawing.Size(679, 31)
        Me.StatusPanel.TabIndex = 78
        '
        'FilterCombo
        '
        Me.FilterCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterCombo.FormattingEnabled = True
        Me.FilterCombo.Location = New System.Drawing.Point(3, 5)
        Me.FilterCombo.Name = AppGlobals.CaptionTexts.GetString(741581299)
        Me.FilterCombo.Size = New System.Drawing.Size(637, 22)
        Me.FilterCombo.TabIndex = 76
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportButton.BackColor = System.Drawing.Color.LightGray
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExportButton.Font = New System.Drawing.Font(AppGlobals.PromptTexts.GetString(741581076), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ExportButton.Image = My.Resources.lnTanah
        Me.ExportButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ExportButton.Location = New System.Drawing.Point(641, 4)
        Me.ExportButton.Name = AppGlobals.PromptTexts.GetString(741581305)
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(28, 24)
        Me.ExportButton.TabIndex = 75
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'EnableCheck
        '
        Me.EnableCheck.AutoSize = True
        Me.EnableCheck.Location = New System.Drawing.Point(3, 3)
        Me.EnableCheck.Name = AppGlobals.PromptTexts.GetString(741581302)
        Me.EnableCheck.Size = New System.Drawing.Size(106, 18)
        Me.EnableCheck.TabIndex = 77
        Me.EnableCheck.Text = AppGlobals.TitleTexts.GetString(741581307)
        Me.EnableCheck.UseVisualStyleBackColor = True
        '
        'HeaderPanel2
        '
        Me.HeaderPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel2.AutoScroll = True
        Me.HeaderPanel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.HeaderPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderPanel2.Controls.Add(Me.MainLayout)
        Me.HeaderPanel2.Location = New System.Drawing.Point(3, 56)
        Me.HeaderPanel2.Name = AppGlobals.LabelTexts.GetString(741581283)
        Me.HeaderPanel2.Size = New System.Drawing.Size(949, 231)
        Me.HeaderPanel2.TabIndex = 71
        '
        'MainLayout
        '
        Me.MainLayout.AutoSize = True
        Me.MainLayout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MainLayout.ColumnCount = 1
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.MainLayout.Location = New System.Drawing.Point(14, 9)
        Me.MainLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.MainLayout.Name = AppGlobals.CaptionTexts.GetString(741581196)
        Me.MainLayout.RowCount = 1
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Size = New System.Drawing.Size(0, 0)
        Me.MainLayout.TabIndex = 59
        '
        'FilterPanel
        '
        Me.FilterPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterPanel.Controls.Add(Me.InputBox2)
        Me.FilterPanel.Controls.Add(Me.TitleLabel3)
        Me.FilterPanel.Controls.Add(Me.StatusLabel)
        Me.FilterPanel.Controls.Add(Me.OutputBox)
        Me.FilterPanel.Location = New System.Drawing.Point(736, 2)
        Me.FilterPanel.Name = AppStrings.ConfigTexts.GetString(741581303)
        Me.FilterPanel.Size = New System.Drawing.Size(219, 53)
        Me.FilterPanel.TabIndex = 73
        '
        'InputBox2
        '
        Me.InputBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InputBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.InputBox2.Font = New System.Drawing.Font(AppGlobals.MessageTexts.GetString(741581177), 8.25!, System.Drawing.FontStyle.Bold)
        Me.InputBox2.Location = New System.Drawing.Point(124, 27)
        Me.InputBox2.MaxLength = 5
        Me.InputBox2.Name = AppGlobals.TitleTexts.GetString(741581304)
        Me.InputBox2.ReadOnly = True
        Me.InputBox2.Size = New System.Drawing.Size(92, 21)
        Me.InputBox2.TabIndex = 69
        Me.InputBox2.TabStop = False
        Me.InputBox2.Text = AppGlobals.PromptTexts.GetString(741581133)
        Me.InputBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TitleLabel3
        '
        Me.TitleLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel3.AutoSize = True
        Me.TitleLabel3.Font = New System.Drawing.Font(AppGlobals.TitleTexts.GetString(741581073), 9.0!)
        Me.TitleLabel3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TitleLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TitleLabel3.Location = New System.Drawing.Point(7, 12)
        Me.TitleLabel3.Name = AppStrings.ConfigTexts.GetString(741581297)
        Me.TitleLabel3.Size = New System.Drawing.Size(71, 14)
        Me.TitleLabel3.TabIndex = 68
        Me.TitleLabel3.Text = AppGlobals.CaptionTexts.GetString(741581194)
        Me.TitleLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font(AppGlobals.TitleTexts.GetString(741581073), 9.0!)
        Me.StatusLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StatusLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.StatusLabel.Location = New System.Drawing.Point(7, 33)
        Me.StatusLabel.Name = AppStrings.ConfigTexts.GetString(741581196)
        Me.StatusLabel.Size = New System.Drawing.Size(111, 14)
        Me.StatusLabel.TabIndex = 70
        Me.StatusLabel.Text = AppGlobals.CaptionTexts.GetString(741581195)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OutputBox
        '
        Me.OutputBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutputBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OutputBox.Font = New System.Drawing.Font(AppStrings.SqlTexts.GetString(741581062), 8.25!, System.Drawing.FontStyle.Bold)
        Me.OutputBox.Location = New System.Drawing.Point(124, 3)
        Me.OutputBox.MaxLength = 5
        Me.OutputBox.Name = AppGlobals.LabelTexts.GetString(741581304)
        Me.OutputBox.ReadOnly = True
        Me.OutputBox.Size = New System.Drawing.Size(92, 21)
        Me.OutputBox.TabIndex = 67
        Me.OutputBox.TabStop = False
        Me.OutputBox.Text = AppStrings.MiscTexts.GetString(741581142)
        Me.OutputBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BrowseButton2
        '
        Me.BrowseButton2.BackColor = System.Drawing.Color.LightGray
        Me.BrowseButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BrowseButton2.Enabled = False
        Me.BrowseButton2.Font = New System.Drawing.Font(AppStrings.SqlTexts.GetString(741581062), 9.0!)
        Me.BrowseButton2.Image = My.Resources.Browse
        Me.BrowseButton2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BrowseButton2.Location = New System.Drawing.Point(3, 42)
        Me.BrowseButton2.Name = AppGlobals.TitleTexts.GetString(741581301)
        Me.BrowseButton2.Size = New System.Drawing.Size(37, 37)
        Me.BrowseButton2.TabIndex = 77
        Me.Tips.SetToolTip(Me.BrowseButton2, AppGlobals.ErrorTexts.GetString(741581214))
        Me.BrowseButton2.UseVisualStyleBackColor = False
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.Color.LightGray
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ResetButton.Enabled = False
        Me.ResetButton.Font = New System.Drawing.Font(AppGlobals.QueryTexts.GetString(741581071), 9.0!)
        Me.ResetButton.Image = My.Resources.Tambah_1
        Me.ResetButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ResetButton.Location = New System.Drawing.Point(3, 87)
        Me.ResetButton.Name = AppGlobals.PromptTexts.GetString(741581194)
        Me.ResetButton.Size = New System.Drawing.Size(37, 37)
        Me.ResetButton.TabIndex = 72
        Me.ResetButton.Tag = AppGlobals.TitleTexts.GetString(741581298)
        Me.Tips.SetToolTip(Me.ResetButton, AppStrings.MiscTexts.GetString(741581307))
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'PrimaryButton
        '
        Me.PrimaryButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrimaryButton.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 9.0!)
        Me.PrimaryButton.Image = My.Resources.Primary
        Me.PrimaryButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PrimaryButton.Location = New System.Drawing.Point(3, 4)
        Me.PrimaryButton.Name = AppGlobals.QueryTexts.GetString(741581285)
        Me.PrimaryButton.Size = New System.Drawing.Size(37, 37)
        Me.PrimaryButton.TabIndex = 23
        Me.Tips.SetToolTip(Me.PrimaryButton, AppGlobals.TitleTexts.GetString(741581297))
        '
        'SecondTabPage
        '
        Me.SecondTabPage.BackColor = System.Drawing.Color.LightGray
        Me.SecondTabPage.Controls.Add(Me.SearchButton)
        Me.SecondTabPage.Controls.Add(Me.ResetButton2)
        Me.SecondTabPage.Controls.Add(Me.ItemList)
        Me.SecondTabPage.Controls.Add(Me.OptionsGroupBox)
        Me.SecondTabPage.ImageIndex = 0
        Me.SecondTabPage.Location = New System.Drawing.Point(4, 23)
        Me.SecondTabPage.Name = AppStrings.SqlTexts.GetString(741581198)
        Me.SecondTabPage.Size = New System.Drawing.Size(997, 295)
        Me.SecondTabPage.TabIndex = 2
        Me.SecondTabPage.Text = AppStrings.MiscTexts.GetString(741581304)
        Me.SecondTabPage.Visible = False
        '
        'SearchButton
        '
        Me.SearchButton.BackColor = System.Drawing.Color.LightGray
        Me.SearchButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SearchButton.Image = My.Resources.Search
        Me.SearchButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SearchButton.Location = New System.Drawing.Point(3, 4)
        Me.SearchButton.Name = AppGlobals.QueryTexts.GetString(741581280)
        Me.SearchButton.Size = New System.Drawing.Size(37, 37)
        Me.SearchButton.TabIndex = 20
        Me.SearchButton.Tag = AppStrings.SqlTexts.GetString(741581129)
        Me.Tips.SetToolTip(Me.SearchButton, AppGlobals.CaptionTexts.GetString(741581130))
        Me.SearchButton.UseVisualStyleBackColor = False
        '
        'ResetButton2
        '
        Me.ResetButton2.BackColor = System.Drawing.Color.LightGray
        Me.ResetButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ResetButton2.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 9.0!)
        Me.ResetButton2.Image = My.Resources.Tambah_1
        Me.ResetButton2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ResetButton2.Location = New System.Drawing.Point(3, 42)
        Me.ResetButton2.Name = AppStrings.MiscTexts.GetString(741581303)
        Me.ResetButton2.Size = New System.Drawing.Size(37, 37)
        Me.ResetButton2.TabIndex = 19
        Me.Tips.SetToolTip(Me.ResetButton2, AppGlobals.QueryTexts.GetString(741581281))
        Me.ResetButton2.UseVisualStyleBackColor = False
        '
        'ItemList
        '
        Me.ItemList.AllowColumnReorder = True
        Me.ItemList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemList.BackColor = System.Drawing.Color.White
        Me.ItemList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ItemList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.SizeColumn, Me.DateColumn, Me.TypeColumn})
        Me.ItemList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ItemList.Font = New System.Drawing.Font(AppStrings.SqlTexts.GetString(741581062), 9.0!)
        Me.ItemList.FullRowSelect = True
        Me.ItemList.GridLines = True
        Me.ItemList.HideSelection = False
        Me.ItemList.Location = New System.Drawing.Point(46, 3)
        Me.ItemList.MultiSelect = False
        Me.ItemList.Name = AppGlobals.TitleTexts.GetString(741581198)
        Me.ItemList.Size = New System.Drawing.Size(949, 287)
        Me.ItemList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ItemList.TabIndex = 2
        Me.ItemList.UseCompatibleStateImageBehavior = False
        Me.ItemList.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.NameColumn.Text = AppStrings.SqlTexts.GetString(741581154)
        Me.NameColumn.Width = 0
        '
        'SizeColumn
        '
        Me.SizeColumn.Text = AppStrings.MiscTexts.GetString(741581301)
        Me.SizeColumn.Width = 83
        '
        'DateColumn
        '
        Me.DateColumn.Text = AppGlobals.QueryTexts.GetString(741581311)
        Me.DateColumn.Width = 761
        '
        'TypeColumn
        '
        Me.TypeColumn.Text = AppStrings.ConfigTexts.GetString(741581191)
        Me.TypeColumn.Width = 102
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroupBox.Controls.Add(Me.OptionRadio)
        Me.OptionsGroupBox.Controls.Add(Me.SecondOptionRadio)
        Me.OptionsGroupBox.Controls.Add(Me.ThirdOptionRadio)
        Me.OptionsGroupBox.Location = New System.Drawing.Point(241, 46)
        Me.OptionsGroupBox.Name = AppGlobals.PromptTexts.GetString(741581193)
        Me.OptionsGroupBox.Size = New System.Drawing.Size(519, 110)
        Me.OptionsGroupBox.TabIndex = 21
        Me.OptionsGroupBox.TabStop = False
        Me.OptionsGroupBox.Text = AppGlobals.LabelTexts.GetString(741581196)
        Me.OptionsGroupBox.Visible = False
        '
        'OptionRadio
        '
        Me.OptionRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OptionRadio.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OptionRadio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OptionRadio.Location = New System.Drawing.Point(35, 22)
        Me.OptionRadio.Name = AppGlobals.CaptionTexts.GetString(741581186)
        Me.OptionRadio.Size = New System.Drawing.Size(238, 24)
        Me.OptionRadio.TabIndex = 6
        Me.OptionRadio.Text = AppGlobals.QueryTexts.GetString(741581309)
        '
        'SecondOptionRadio
        '
        Me.SecondOptionRadio.Checked = True
        Me.SecondOptionRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SecondOptionRadio.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.SecondOptionRadio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SecondOptionRadio.Location = New System.Drawing.Point(35, 78)
        Me.SecondOptionRadio.Name = AppStrings.MiscTexts.GetString(741581296)
        Me.SecondOptionRadio.Size = New System.Drawing.Size(199, 24)
        Me.SecondOptionRadio.TabIndex = 5
        Me.SecondOptionRadio.TabStop = True
        Me.SecondOptionRadio.Text = AppGlobals.ErrorTexts.GetString(741581207)
        '
        'ThirdOptionRadio
        '
        Me.ThirdOptionRadio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThirdOptionRadio.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ThirdOptionRadio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ThirdOptionRadio.Location = New System.Drawing.Point(35, 49)
        Me.ThirdOptionRadio.Name = AppGlobals.MessageTexts.GetString(741581299)
        Me.ThirdOptionRadio.Size = New System.Drawing.Size(238, 24)
        Me.ThirdOptionRadio.TabIndex = 4
        Me.ThirdOptionRadio.Text = AppStrings.ConfigTexts.GetString(741581186)
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.BackColor = System.Drawing.Color.LightGray
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrintButton.Font = New System.Drawing.Font(AppStrings.SqlTexts.GetString(741581062), 9.0!)
        Me.PrintButton.Image = My.Resources.Browse
        Me.PrintButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PrintButton.Location = New System.Drawing.Point(3, 3)
        Me.PrintButton.Name = AppGlobals.ErrorTexts.GetString(741581201)
        Me.PrintButton.Size = New System.Drawing.Size(46, 34)
        Me.PrintButton.TabIndex = 2
        Me.PrintButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Tips.SetToolTip(Me.PrintButton, AppGlobals.ErrorTexts.GetString(741581230))
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.BackColor = System.Drawing.Color.DarkGray
        Me.GroupPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GroupPanel.Controls.Add(Me.MainProgress)
        Me.GroupPanel.Controls.Add(Me.SubProgress)
        Me.GroupPanel.Controls.Add(Me.PathLabel)
        Me.GroupPanel.Controls.Add(Me.ProgressLabel)
        Me.GroupPanel.Controls.Add(Me.BottomPanel)
        Me.GroupPanel.Controls.Add(Me.IconPicture)
        Me.GroupPanel.Controls.Add(Me.StatusLabel2)
        Me.GroupPanel.Location = New System.Drawing.Point(364, 619)
        Me.GroupPanel.Name = AppGlobals.QueryTexts.GetString(741581301)
        Me.GroupPanel.Size = New System.Drawing.Size(462, 140)
        Me.GroupPanel.TabIndex = 59
        Me.GroupPanel.Visible = False
        '
        'MainProgress
        '
        Me.MainProgress.Location = New System.Drawing.Point(133, 65)
        Me.MainProgress.Name = AppGlobals.MessageTexts.GetString(741581196)
        Me.MainProgress.Size = New System.Drawing.Size(303, 24)
        Me.MainProgress.TabIndex = 58
        '
        'SubProgress
        '
        Me.SubProgress.Location = New System.Drawing.Point(133, 107)
        Me.SubProgress.Name = AppGlobals.TitleTexts.GetString(741581188)
        Me.SubProgress.Size = New System.Drawing.Size(303, 24)
        Me.SubProgress.TabIndex = 60
        '
        'PathLabel
        '
        Me.PathLabel.AutoSize = True
        Me.PathLabel.Font = New System.Drawing.Font(AppGlobals.MessageTexts.GetString(741581177), 8.25!)
        Me.PathLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PathLabel.Location = New System.Drawing.Point(131, 94)
        Me.PathLabel.Name = AppStrings.MiscTexts.GetString(741581193)
        Me.PathLabel.Size = New System.Drawing.Size(49, 13)
        Me.PathLabel.TabIndex = 63
        Me.PathLabel.Text = AppGlobals.LabelTexts.GetString(741581190)
        '
        'ProgressLabel
        '
        Me.ProgressLabel.AutoSize = True
        Me.ProgressLabel.Font = New System.Drawing.Font(AppStrings.ConfigTexts.GetString(741581071), 8.25!)
        Me.ProgressLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ProgressLabel.Location = New System.Drawing.Point(131, 51)
        Me.ProgressLabel.Name = AppGlobals.PromptTexts.GetString(741581213)
        Me.ProgressLabel.Size = New System.Drawing.Size(65, 13)
        Me.ProgressLabel.TabIndex = 61
        Me.ProgressLabel.Text = AppGlobals.TitleTexts.GetString(741581185)
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.White
        Me.BottomPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BottomPanel.Controls.Add(Me.LogoPicture)
        Me.BottomPanel.Location = New System.Drawing.Point(-6, -7)
        Me.BottomPanel.Name = AppGlobals.ErrorTexts.GetString(741581224)
        Me.BottomPanel.Size = New System.Drawing.Size(474, 36)
        Me.BottomPanel.TabIndex = 57
        '
        'LogoPicture
        '
        Me.LogoPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPicture.Image = My.Resources.ihojo
        Me.LogoPicture.Location = New System.Drawing.Point(353, 8)
        Me.LogoPicture.Name = AppGlobals.ErrorTexts.GetString(741581225)
        Me.LogoPicture.Size = New System.Drawing.Size(110, 24)
        Me.LogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPicture.TabIndex = 1
        Me.LogoPicture.TabStop = False
        '
        'IconPicture
        '
        Me.IconPicture.Image = My.Resources.Progress
        Me.IconPicture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.IconPicture.Location = New System.Drawing.Point(20, 35)
        Me.IconPicture.Name = AppGlobals.CaptionTexts.GetString(741581205)
        Me.IconPicture.Size = New System.Drawing.Size(100, 100)
        Me.IconPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IconPicture.TabIndex = 55
        Me.IconPicture.TabStop = False
        '
        'StatusLabel2
        '
        Me.StatusLabel2.AutoSize = True
        Me.StatusLabel2.Font = New System.Drawing.Font(AppGlobals.LabelTexts.GetString(741581184), 9.0!, System.Drawing.FontStyle.Bold)
        Me.StatusLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.StatusLabel2.Location = New System.Drawing.Point(130, 31)
        Me.StatusLabel2.Name = AppGlobals.TitleTexts.GetString(741581208)
        Me.StatusLabel2.Size = New System.Drawing.Size(145, 14)
        Me.StatusLabel2.TabIndex = 1
        Me.StatusLabel2.Text = AppGlobals.LabelTexts.GetString(741581185)
        '
        'ContentPanel
        '
        Me.ContentPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentPanel.BackColor = System.Drawing.Color.DarkGray
        Me.ContentPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContentPanel.Controls.Add(Me.MainPanel)
        Me.ContentPanel.Controls.Add(Me.CountLabel)
        Me.ContentPanel.Controls.Add(Me.ProgressIndicator)
        Me.ContentPanel.Controls.Add(Me.IconLabel)
        Me.ContentPanel.Controls.Add(Me.ThumbnailPictureBox)
        Me.ContentPanel.Location = New System.Drawing.Point(318, 701)
        Me.ContentPanel.Name = AppGlobals.QueryTexts.GetString(741581189)
        Me.ContentPanel.Size = New System.Drawing.Size(462, 140)
        Me.ContentPanel.TabIndex = 58
        Me.ContentPanel.Visible = False
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.Preview)
        Me.MainPanel.Location = New System.Drawing.Point(-6, -7)
        Me.MainPanel.Name = AppGlobals.LabelTexts.GetString(741581214)
        Me.MainPanel.Size = New System.Drawing.Size(474, 36)
        Me.MainPanel.TabIndex = 57
        '
        'Preview
        '
        Me.Preview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Preview.Image = My.Resources.ihojo
        Me.Preview.Location = New System.Drawing.Point(353, 8)
        Me.Preview.Name = AppGlobals.LabelTexts.GetString(741581215)
        Me.Preview.Size = New System.Drawing.Size(110, 24)
        Me.Preview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Preview.TabIndex = 1
        Me.Preview.TabStop = False
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = True
        Me.CountLabel.Font = New System.Drawing.Font(AppStrings.ConfigTexts.GetString(741581201), 9.0!, System.Drawing.FontStyle.Bold)
        Me.CountLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CountLabel.Location = New System.Drawing.Point(134, 46)
        Me.CountLabel.Name = AppGlobals.MessageTexts.GetString(741581187)
        Me.CountLabel.Size = New System.Drawing.Size(172, 14)
        Me.CountLabel.TabIndex = 1
        Me.CountLabel.Text = AppStrings.ConfigTexts.GetString(741581230)
        '
        'ProgressIndicator
        '
        Me.ProgressIndicator.Location = New System.Drawing.Point(135, 100)
        Me.ProgressIndicator.Name = AppGlobals.LabelTexts.GetString(741581210)
        Me.ProgressIndicator.Size = New System.Drawing.Size(303, 24)
        Me.ProgressIndicator.TabIndex = 58
        '
        'IconLabel
        '
        Me.IconLabel.AutoSize = True
        Me.IconLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.IconLabel.Location = New System.Drawing.Point(133, 66)
        Me.IconLabel.Name = AppGlobals.QueryTexts.GetString(741581184)
        Me.IconLabel.Size = New System.Drawing.Size(162, 14)
        Me.IconLabel.TabIndex = 56
        Me.IconLabel.Text = AppGlobals.PromptTexts.GetString(741581207)
        '
        'ThumbnailPictureBox
        '
        Me.ThumbnailPictureBox.Image = My.Resources.Loading
        Me.ThumbnailPictureBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ThumbnailPictureBox.Location = New System.Drawing.Point(3, 33)
        Me.ThumbnailPictureBox.Name = AppStrings.ConfigTexts.GetString(741581229)
        Me.ThumbnailPictureBox.Size = New System.Drawing.Size(100, 100)
        Me.ThumbnailPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ThumbnailPictureBox.TabIndex = 55
        Me.ThumbnailPictureBox.TabStop = False
        '
        'ImageOpenFileDialog
        '
        Me.ImageOpenFileDialog.Filter = AppGlobals.TitleTexts.GetString(741581207)
        Me.ImageOpenFileDialog.InitialDirectory = AppGlobals.CaptionTexts.GetString(741581227)
        '
        'SidePanel2
        '
        Me.SidePanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SidePanel2.BackColor = System.Drawing.Color.White
        Me.SidePanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SidePanel2.Controls.Add(Me.UserPanel)
        Me.SidePanel2.Controls.Add(Me.HintLabel3)
        Me.SidePanel2.Controls.Add(Me.Thumbnail)
        Me.SidePanel2.Controls.Add(Me.ActionButton)
        Me.SidePanel2.Location = New System.Drawing.Point(-9, -17)
        Me.SidePanel2.Name = AppStrings.SqlTexts.GetString(741581212)
        Me.SidePanel2.Size = New System.Drawing.Size(1025, 54)
        Me.SidePanel2.TabIndex = 53
        '
        'UserPanel
        '
        Me.UserPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel.Controls.Add(Me.UserLabel)
        Me.UserPanel.Controls.Add(Me.UserPictureBox)
        Me.UserPanel.Location = New System.Drawing.Point(13, 19)
        Me.UserPanel.Name = AppGlobals.TitleTexts.GetString(741581205)
        Me.UserPanel.Size = New System.Drawing.Size(467, 31)
        Me.UserPanel.TabIndex = 59
        '
        'UserLabel
        '
        Me.UserLabel.AutoSize = True
        Me.UserLabel.Font = New System.Drawing.Font(AppGlobals.MessageTexts.GetString(741581212), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserLabel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UserLabel.Location = New System.Drawing.Point(42, 8)
        Me.UserLabel.Name = AppGlobals.LabelTexts.GetString(741581206)
        Me.UserLabel.Size = New System.Drawing.Size(69, 19)
        Me.UserLabel.TabIndex = 1
        Me.UserLabel.Text = AppGlobals.PromptTexts.GetString(741581200)
        '
        'UserPictureBox
        '
        Me.UserPictureBox.Image = My.Resources.LgControl
        Me.UserPictureBox.Location = New System.Drawing.Point(4, 2)
        Me.UserPictureBox.Name = AppGlobals.TitleTexts.GetString(741581201)
        Me.UserPictureBox.Size = New System.Drawing.Size(39, 30)
        Me.UserPictureBox.TabIndex = 0
        Me.UserPictureBox.TabStop = False
        '
        'HintLabel3
        '
        Me.HintLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HintLabel3.ForeColor = System.Drawing.Color.Firebrick
        Me.HintLabel3.Location = New System.Drawing.Point(486, 37)
        Me.HintLabel3.Name = AppGlobals.ErrorTexts.GetString(741581240)
        Me.HintLabel3.Size = New System.Drawing.Size(366, 14)
        Me.HintLabel3.TabIndex = 58
        '
        'Thumbnail
        '
        Me.Thumbnail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Thumbnail.Image = My.Resources.ihojo
        Me.Thumbnail.Location = New System.Drawing.Point(899, 25)
        Me.Thumbnail.Name = AppGlobals.TitleTexts.GetString(741581231)
        Me.Thumbnail.Size = New System.Drawing.Size(110, 24)
        Me.Thumbnail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Thumbnail.TabIndex = 2
        Me.Thumbnail.TabStop = False
        '
        'ActionButton
        '
        Me.ActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ActionButton.Image = My.Resources.Close
        Me.ActionButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ActionButton.Location = New System.Drawing.Point(858, 17)
        Me.ActionButton.Name = AppGlobals.ErrorTexts.GetString(741581239)
        Me.ActionButton.Size = New System.Drawing.Size(34, 34)
        Me.ActionButton.TabIndex = 1
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'RefreshListButton
        '
        Me.RefreshListButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RefreshListButton.AutoSize = True
        Me.RefreshListButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RefreshListButton.BackColor = System.Drawing.Color.LightGray
        Me.RefreshListButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RefreshListButton.Font = New System.Drawing.Font(AppStrings.MiscTexts.GetString(741581251), 9.0!)
        Me.RefreshListButton.Image = My.Resources.Refresh
        Me.RefreshListButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RefreshListButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RefreshListButton.Location = New System.Drawing.Point(55, 3)
        Me.RefreshListButton.Name = AppGlobals.QueryTexts.GetString(741581204)
        Me.RefreshListButton.Size = New System.Drawing.Size(53, 34)
        Me.RefreshListButton.TabIndex = 1
        Me.RefreshListButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RefreshListButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Tips.SetToolTip(Me.RefreshListButton, AppStrings.SqlTexts.GetString(741581208))
        Me.RefreshListButton.UseVisualStyleBackColor = False
        '
        'IconList
        '
        Me.IconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.IconList.ImageSize = New System.Drawing.Size(16, 16)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ListContextMenu
        '
        Me.ListContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.LockMenuItem, Me.FileMenuItem, Me.DeleteMenuItem, Me.SeparatorMenuItem, Me.SortMenuItem, Me.EditMenuItem, Me.ViewMenuItem, Me.HelpMenuItem})
        '
        'LockMenuItem
        '
        Me.LockMenuItem.Enabled = False
        Me.LockMenuItem.Index = 0
        Me.LockMenuItem.Text = AppStrings.SqlTexts.GetString(741581206)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Enabled = False
        Me.FileMenuItem.Index = 1
        Me.FileMenuItem.Text = AppStrings.SqlTexts.GetString(741581204)
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Enabled = False
        Me.DeleteMenuItem.Index = 2
        Me.DeleteMenuItem.Text = AppStrings.SqlTexts.GetString(741581203)
        Me.DeleteMenuItem.Visible = False
        '
        'SeparatorMenuItem
        '
        Me.SeparatorMenuItem.Index = 3
        Me.SeparatorMenuItem.Text = AppStrings.SqlTexts.GetString(741581196)
        '
        'SortMenuItem
        '
        Me.SortMenuItem.Enabled = False
        Me.SortMenuItem.Index = 4
        Me.SortMenuItem.Text = AppStrings.SqlTexts.GetString(741581201)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Index = 5
        Me.EditMenuItem.Text = AppStrings.MiscTexts.GetString(741581196)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Index = 6
        Me.ViewMenuItem.Text = AppGlobals.TitleTexts.GetString(741581217)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Index = 7
        Me.HelpMenuItem.Text = AppGlobals.MessageTexts.GetString(741581204)
        Me.HelpMenuItem.Visible = False
        '
        'Worker
        '
        Me.Worker.WorkerReportsProgress = True
        Me.Worker.WorkerSupportsCancellation = True
        '
        'ChoicePanel
        '
        Me.ChoicePanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChoicePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ChoicePanel.Controls.Add(Me.SaveButton)
        Me.ChoicePanel.Controls.Add(Me.CancelButton)
        Me.ChoicePanel.Controls.Add(Me.DetailPanel2)
        Me.ChoicePanel.Location = New System.Drawing.Point(7, 616)
        Me.ChoicePanel.Name = AppGlobals.LabelTexts.GetString(741581224)
        Me.ChoicePanel.Size = New System.Drawing.Size(284, 40)
        Me.ChoicePanel.TabIndex = 59
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SaveButton.AutoSize = True
        Me.SaveButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SaveButton.BackColor = System.Drawing.Color.LightGray
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SaveButton.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 9.0!)
        Me.SaveButton.Image = My.Resources.skrin_ats
        Me.SaveButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SaveButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SaveButton.Location = New System.Drawing.Point(3, 3)
        Me.SaveButton.Name = AppGlobals.PromptTexts.GetString(741581223)
        Me.SaveButton.Size = New System.Drawing.Size(53, 34)
        Me.SaveButton.TabIndex = 17
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Tips.SetToolTip(Me.SaveButton, AppGlobals.ErrorTexts.GetString(741581234))
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CancelButton.AutoSize = True
        Me.CancelButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton.BackColor = System.Drawing.Color.LightGray
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton.Font = New System.Drawing.Font(AppGlobals.LabelTexts.GetString(741581157), 9.0!)
        Me.CancelButton.Image = My.Resources.skrin_bawah
        Me.CancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CancelButton.Location = New System.Drawing.Point(62, 3)
        Me.CancelButton.Name = AppStrings.SqlTexts.GetString(741581226)
        Me.CancelButton.Size = New System.Drawing.Size(53, 34)
        Me.CancelButton.TabIndex = 18
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Tips.SetToolTip(Me.CancelButton, AppGlobals.CaptionTexts.GetString(741581221))
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'DetailPanel2
        '
        Me.DetailPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DetailPanel2.Controls.Add(Me.AgreeCheck)
        Me.DetailPanel2.Location = New System.Drawing.Point(121, 6)
        Me.DetailPanel2.Name = AppGlobals.TitleTexts.GetString(741581247)
        Me.DetailPanel2.Size = New System.Drawing.Size(154, 31)
        Me.DetailPanel2.TabIndex = 73
        '
        'AgreeCheck
        '
        Me.AgreeCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AgreeCheck.AutoSize = True
        Me.AgreeCheck.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AgreeCheck.Location = New System.Drawing.Point(5, 6)
        Me.AgreeCheck.Name = AppGlobals.PromptTexts.GetString(741581219)
        Me.AgreeCheck.Size = New System.Drawing.Size(139, 18)
        Me.AgreeCheck.TabIndex = 71
        Me.AgreeCheck.Text = AppStrings.ConfigTexts.GetString(741581241)
        Me.AgreeCheck.UseVisualStyleBackColor = True
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsPanel.AutoSize = True
        Me.OptionsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OptionsPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.OptionsPanel.Location = New System.Drawing.Point(995, 653)
        Me.OptionsPanel.Name = AppGlobals.ErrorTexts.GetString(741580878)
        Me.OptionsPanel.Size = New System.Drawing.Size(0, 0)
        Me.OptionsPanel.TabIndex = 64
        '
        'ExportListButton
        '
        Me.ExportListButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportListButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExportListButton.Font = New System.Drawing.Font(AppGlobals.ErrorTexts.GetString(741581173), 9.0!)
        Me.ExportListButton.Image = My.Resources.Printer
        Me.ExportListButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ExportListButton.Location = New System.Drawing.Point(173, 3)
        Me.ExportListButton.Name = AppGlobals.MessageTexts.GetString(741581231)
        Me.ExportListButton.Size = New System.Drawing.Size(46, 34)
        Me.ExportListButton.TabIndex = 22
        Me.Tips.SetToolTip(Me.ExportListButton, AppGlobals.PromptTexts.GetString(741581245))
        '
        'StateIcons
        '
        Me.StateIcons.ImageStream = CType(resources.GetObject(AppStrings.SqlTexts.GetString(741581222)), System.Windows.Forms.ImageListStreamer)
        Me.StateIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.StateIcons.Images.SetKeyName(0, AppStrings.MiscTexts.GetString(741581201))
        '
        'UpdateBudgetButton
        '
        Me.UpdateBudgetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpdateBudgetButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UpdateBudgetButton.BackColor = System.Drawing.Color.Silver
        Me.UpdateBudgetButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UpdateBudgetButton.Font = New System.Drawing.Font(AppGlobals.LabelTexts.GetString(741581157), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpdateBudgetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UpdateBudgetButton.Location = New System.Drawing.Point(526, 325)
        Me.UpdateBudgetButton.Name = AppGlobals.CaptionTexts.GetString(741581217)
        Me.UpdateBudgetButton.Size = New System.Drawing.Size(60, 34)
        Me.UpdateBudgetButton.TabIndex = 521
        Me.UpdateBudgetButton.Tag = AppStrings.MiscTexts.GetString(741581285)
        Me.UpdateBudgetButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.UpdateBudgetButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Tips.SetToolTip(Me.UpdateBudgetButton, AppGlobals.ErrorTexts.GetString(741580877))
        Me.UpdateBudgetButton.UseVisualStyleBackColor = False
        Me.UpdateBudgetButton.Visible = False
        '
        'SaveButton2
        '
        Me.SaveButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton2.AutoSize = True
        Me.SaveButton2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SaveButton2.BackColor = System.Drawing.Color.LightGray
        Me.SaveButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SaveButton2.Font = New System.Drawing.Font(AppGlobals.MessageTexts.GetString(741581177), 9.0!)
        Me.SaveButton2.Image = My.Resources.Alt_Hand
        Me.SaveButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SaveButton2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SaveButton2.Location = New System.Drawing.Point(114, 3)
        Me.SaveButton2.Name = AppGlobals.PromptTexts.GetString(741581241)
        Me.SaveButton2.Size = New System.Drawing.Size(53, 34)
        Me.SaveButton2.TabIndex = 73
        Me.SaveButton2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SaveButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Tips.SetToolTip(Me.SaveButton2, AppGlobals.QueryTexts.GetString(741581227))
        Me.SaveButton2.UseVisualStyleBackColor = False
        '
        'ChipPanel
        '
        Me.ChipPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChipPanel.AutoSize = True
        Me.ChipPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ChipPanel.Controls.Add(Me.ExportListButton)
        Me.ChipPanel.Controls.Add(Me.SaveButton2)
        Me.ChipPanel.Controls.Add(Me.RefreshListButton)
        Me.ChipPanel.Controls.Add(Me.PrintButton)
        Me.ChipPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ChipPanel.Location = New System.Drawing.Point(780, 616)
        Me.ChipPanel.Name = AppGlobals.LabelTexts.GetString(741581244)
        Me.ChipPanel.Size = New System.Drawing.Size(222, 40)
        Me.ChipPanel.TabIndex = 74
        '
        'ItemMenu2
        '
        Me.ItemMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowItem, Me.SortItem, Me.PointsMenuItem, Me.SpecialAmountMenuItem, Me.AmountInPointsMenuItem})
        Me.ItemMenu2.Name = AppGlobals.PromptTexts.GetString(741581236)
        Me.ItemMenu2.Size = New System.Drawing.Size(239, 114)
        Me.ItemMenu2.Text = AppGlobals.TitleTexts.GetString(741581235)
        '
        'ShowItem
        '
        Me.ShowItem.Checked = True
        Me.ShowItem.CheckOnClick = True
        Me.ShowItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowItem.Name = AppStrings.MiscTexts.GetString(741581227)
        Me.ShowItem.Size = New System.Drawing.Size(238, 22)
        Me.ShowItem.Text = AppGlobals.LabelTexts.GetString(741581241)
        '
        'SortItem
        '
        Me.SortItem.Checked = True
        Me.SortItem.CheckOnClick = True
        Me.SortItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SortItem.Name = AppGlobals.PromptTexts.GetString(741580879)
        Me.SortItem.Size = New System.Drawing.Size(238, 22)
        Me.SortItem.Text = AppGlobals.TitleTexts.GetString(741580878)
        '
        'PointsMenuItem
        '
        Me.PointsMenuItem.Checked = True
        Me.PointsMenuItem.CheckOnClick = True
        Me.PointsMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PointsMenuItem.Name = AppStrings.MiscTexts.GetString(741581220)
        Me.PointsMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.PointsMenuItem.Text = AppGlobals.LabelTexts.GetString(741581235)
        '
        'SpecialAmountMenuItem
        '
        Me.SpecialAmountMenuItem.Checked = True
        Me.SpecialAmountMenuItem.CheckOnClick = True
        Me.SpecialAmountMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SpecialAmountMenuItem.Name = AppGlobals.PromptTexts.GetString(741580877)
        Me.SpecialAmountMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.SpecialAmountMenuItem.Text = AppGlobals.TitleTexts.GetString(741580874)
        '
        'AmountInPointsMenuItem
        '
        Me.AmountInPointsMenuItem.Checked = True
        Me.AmountInPointsMenuItem.CheckOnClick = True
        Me.AmountInPointsMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AmountInPointsMenuItem.Name = AppStrings.MiscTexts.GetString(741581216)
        Me.AmountInPointsMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.AmountInPointsMenuItem.Text = AppGlobals.LabelTexts.GetString(741580874)
        '
        'TrayIcon
        '
        Me.TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.TrayIcon.BalloonTipText = AppStrings.ConfigTexts.GetString(741580873)
        Me.TrayIcon.BalloonTipTitle = AppGlobals.ErrorTexts.GetString(741580884)
        Me.TrayIcon.Text = AppGlobals.LabelTexts.GetString(741580871)
        '
        'DetailPanel
        '
        Me.DetailPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailPanel.BackColor = System.Drawing.Color.White
        Me.DetailPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailPanel.Controls.Add(Me.TitleLabel4)
        Me.DetailPanel.Controls.Add(Me.CloseFinishesPanelButton)
        Me.DetailPanel.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.DetailPanel.Location = New System.Drawing.Point(-12, -12)
        Me.DetailPanel.Name = AppGlobals.LabelTexts.GetString(741580866)
        Me.DetailPanel.Size = New System.Drawing.Size(617, 40)
        Me.DetailPanel.TabIndex = 504
        '
        'TitleLabel4
        '
        Me.TitleLabel4.AutoSize = True
        Me.TitleLabel4.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel4.Location = New System.Drawing.Point(13, 21)
        Me.TitleLabel4.Name = AppGlobals.MessageTexts.GetString(741581239)
        Me.TitleLabel4.Size = New System.Drawing.Size(70, 13)
        Me.TitleLabel4.TabIndex = 5055
        Me.TitleLabel4.Text = AppStrings.SqlTexts.GetString(741581071)
        '
        'CloseFinishesPanelButton
        '
        Me.CloseFinishesPanelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseFinishesPanelButton.BackColor = System.Drawing.Color.Transparent
        Me.CloseFinishesPanelButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseFinishesPanelButton.Image = My.Resources.Back_24x24
        Me.CloseFinishesPanelButton.Location = New System.Drawing.Point(581, 13)
        Me.CloseFinishesPanelButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CloseFinishesPanelButton.Name = AppGlobals.MessageTexts.GetString(741580879)
        Me.CloseFinishesPanelButton.Size = New System.Drawing.Size(17, 17)
        Me.CloseFinishesPanelButton.TabIndex = 5054
        Me.CloseFinishesPanelButton.UseVisualStyleBackColor = False
        '
        'SecondaryPanel
        '
        Me.SecondaryPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondaryPanel.AutoScroll = True
        Me.SecondaryPanel.BackColor = System.Drawing.Color.LightGray
        Me.SecondaryPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SecondaryPanel.Controls.Add(Me.FinishesPanel)
        Me.SecondaryPanel.Font = New System.Drawing.Font(AppGlobals.QueryTexts.GetString(741581071), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondaryPanel.Location = New System.Drawing.Point(5, 32)
        Me.SecondaryPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondaryPanel.Name = AppStrings.ConfigTexts.GetString(741580888)
        Me.SecondaryPanel.Padding = New System.Windows.Forms.Padding(80, 20, 50, 50)
        Me.SecondaryPanel.Size = New System.Drawing.Size(580, 327)
        Me.SecondaryPanel.TabIndex = 505
        '
        'FinishesPanel
        '
        Me.FinishesPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FinishesPanel.AutoScroll = True
        Me.FinishesPanel.Location = New System.Drawing.Point(4, 3)
        Me.FinishesPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.FinishesPanel.Name = AppGlobals.TitleTexts.GetString(741580864)
        Me.FinishesPanel.Size = New System.Drawing.Size(570, 318)
        Me.FinishesPanel.TabIndex = 4
        '
        'AllFinishesPanel
        '
        Me.AllFinishesPanel.BackColor = System.Drawing.Color.Silver
        Me.AllFinishesPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AllFinishesPanel.Controls.Add(Me.SecondaryPanel)
        Me.AllFinishesPanel.Controls.Add(Me.FirstFlowPanel)
        Me.AllFinishesPanel.Controls.Add(Me.SecondFlowPanel)
        Me.AllFinishesPanel.Controls.Add(Me.UpdateBudgetButton)
        Me.AllFinishesPanel.Controls.Add(Me.DetailPanel)
        Me.AllFinishesPanel.Font = New System.Drawing.Font(AppGlobals.CaptionTexts.GetString(741581145), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AllFinishesPanel.Location = New System.Drawing.Point(381, 625)
        Me.AllFinishesPanel.Name = AppStrings.SqlTexts.GetString(741580895)
        Me.AllFinishesPanel.Size = New System.Drawing.Size(591, 366)
        Me.AllFinishesPanel.TabIndex = 5063
        Me.AllFinishesPanel.Visible = False
        '
        'FirstFlowPanel
        '
        Me.FirstFlowPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstFlowPanel.AutoSize = True
        Me.FirstFlowPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FirstFlowPanel.Location = New System.Drawing.Point(486, 358)
        Me.FirstFlowPanel.Name = AppStrings.SqlTexts.GetString(741580891)
        Me.FirstFlowPanel.Size = New System.Drawing.Size(35, 26)
        Me.FirstFlowPanel.TabIndex = 528
        '
        'SecondFlowPanel
        '
        Me.SecondFlowPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondFlowPanel.AutoSize = True
        Me.SecondFlowPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.SecondFlowPanel.Location = New System.Drawing.Point(486, 330)
        Me.SecondFlowPanel.Name = AppGlobals.CaptionTexts.GetString(741580888)
        Me.SecondFlowPanel.Size = New System.Drawing.Size(35, 26)
        Me.SecondFlowPanel.TabIndex = 527
        '
        'Lannerix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1008, 662)
        Me.Controls.Add(Me.ChipPanel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.AllFinishesPanel)
        Me.Controls.Add(Me.GroupPanel)
        Me.Controls.Add(Me.SidePanel2)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.MainSplitter)
        Me.Controls.Add(Me.ChoicePanel)
        Me.Font = New System.Drawing.Font(AppGlobals.QueryTexts.GetString(741581071), 9.0!)
        Me.Icon = CType(resources.GetObject(AppStrings.ConfigTexts.GetString(741580911)), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1024, 700)
        Me.Name = AppGlobals.ErrorTexts.GetString(741580927)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = AppGlobals.PromptTexts.GetString(741580882)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainSplitContainer.Panel1.ResumeLayout(False)
        Me.MainSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.MainSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplitContainer.ResumeLayout(False)
        Me.ToolbarPanel2.ResumeLayout(False)
        Me.ContentPanel3.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.ItemMenu.ResumeLayout(False)
        Me.FooterPanel2.ResumeLayout(False)
        Me.PreviewPanel.ResumeLayout(False)
        Me.PreviewPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplitter.Panel1.ResumeLayout(False)
        Me.MainSplitter.Panel2.ResumeLayout(False)
        CType(Me.MainSplitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplitter.ResumeLayout(False)
        Me.ContentPanel2.ResumeLayout(False)
        Me.ContentPanel2.PerformLayout()
        Me.ToolbarPanel.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        Me.SidePanel.PerformLayout()
        CType(Me.ManufacturerPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VatInfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BannerImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabs.ResumeLayout(False)
        Me.FirstTabPage.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.DetailsTab.ResumeLayout(False)
        Me.OptionsPanel2.ResumeLayout(False)
        Me.OptionsPanel2.PerformLayout()
        Me.StatusPanel.ResumeLayout(False)
        Me.HeaderPanel2.ResumeLayout(False)
        Me.HeaderPanel2.PerformLayout()
        Me.FilterPanel.ResumeLayout(False)
        Me.FilterPanel.PerformLayout()
        Me.SecondTabPage.ResumeLayout(False)
        Me.OptionsGroupBox.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        CType(Me.Preview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThumbnailPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel2.ResumeLayout(False)
        Me.SidePanel2.PerformLayout()
        Me.UserPanel.ResumeLayout(False)
        Me.UserPanel.PerformLayout()
        CType(Me.UserPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Thumbnail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ChoicePanel.ResumeLayout(False)
        Me.ChoicePanel.PerformLayout()
        Me.DetailPanel2.ResumeLayout(False)
        Me.DetailPanel2.PerformLayout()
        Me.ChipPanel.ResumeLayout(False)
        Me.ChipPanel.PerformLayout()
        Me.ItemMenu2.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.SecondaryPanel.ResumeLayout(False)
        Me.AllFinishesPanel.ResumeLayout(False)
        Me.AllFinishesPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents BrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents ChipPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ClientLabel As System.Windows.Forms.Label
    Friend WithEvents ClientLookupButton As System.Windows.Forms.Button
    Friend WithEvents ClientNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactLabel As System.Windows.Forms.Label
    Friend WithEvents ContactLookupButton As System.Windows.Forms.Button
    Friend WithEvents ContactNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContentPanel3 As System.Windows.Forms.Panel
    Friend WithEvents CountLabel3 As System.Windows.Forms.Label
    Friend WithEvents DateColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents DetailPanel2 As System.Windows.Forms.Panel
    Friend WithEvents EnableCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents ExportListButton As System.Windows.Forms.Button
    Friend WithEvents FilterCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupLabel As System.Windows.Forms.Label
    Friend WithEvents GroupLookupButton As System.Windows.Forms.Button
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderInfoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderPanel2 As System.Windows.Forms.Panel
    Friend WithEvents HintLabel3 As System.Windows.Forms.Label
    Friend WithEvents HoverLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents IconPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ImageOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents InputBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ItemList As System.Windows.Forms.ListView
    Friend WithEvents ItemMenu2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ListContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents LockMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MainProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents OptionsPanel2 As System.Windows.Forms.Panel
    Friend WithEvents OutputBox As System.Windows.Forms.TextBox
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents PreviewPanel As System.Windows.Forms.Panel
    Friend WithEvents PrimaryButton As System.Windows.Forms.Button
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend WithEvents ReferenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents RefreshListButton As System.Windows.Forms.Button
    Friend WithEvents RemarksLabel As System.Windows.Forms.Label
    Friend WithEvents RemarksTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SaveButton2 As System.Windows.Forms.Button
    Friend WithEvents SearchTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents SectionLabel As System.Windows.Forms.Label
    Friend WithEvents SeparatorMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ShowItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SidePanel2 As System.Windows.Forms.Panel
    Friend WithEvents SizeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SortItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents SubProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents TitleLabel3 As System.Windows.Forms.Label
    Friend WithEvents TitleLabel4 As System.Windows.Forms.Label
    Friend WithEvents ToolbarPanel2 As System.Windows.Forms.Panel
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents TypeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents TypeLookupButton As System.Windows.Forms.Button
End Class
End Namespace
