Namespace nspaceLannerix
Partial Class frmOpcionesImpresion
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpcionesImpresion))
        Me.PaperGroupBox = New System.Windows.Forms.GroupBox()
        Me.ObservationsTextBox = New System.Windows.Forms.TextBox()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.MarginsGroupBox = New System.Windows.Forms.GroupBox()
        Me.EleventhLabel = New System.Windows.Forms.Label()
        Me.ScheduleTextBox = New System.Windows.Forms.TextBox()
        Me.NinthLabel = New System.Windows.Forms.Label()
        Me.PhoneTextBox = New System.Windows.Forms.TextBox()
        Me.EighthLabel = New System.Windows.Forms.Label()
        Me.FifthCheckBox = New System.Windows.Forms.CheckBox()
        Me.PreviewPanel = New System.Windows.Forms.Panel()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.OrientationGroupBox = New System.Windows.Forms.GroupBox()
        Me.BoldTextCheck = New System.Windows.Forms.CheckBox()
        Me.FinishesPositionCheck = New System.Windows.Forms.CheckBox()
        Me.ShowNotesCheck = New System.Windows.Forms.CheckBox()
        Me.GroupedFinishesCheck = New System.Windows.Forms.CheckBox()
        Me.ShowCutsCheck = New System.Windows.Forms.CheckBox()
        Me.TwelfthCheckBox = New System.Windows.Forms.CheckBox()
        Me.ThirteenthCheckBox = New System.Windows.Forms.CheckBox()
        Me.ShowOriginalSummaryCheck = New System.Windows.Forms.CheckBox()
        Me.ShowFinishesCheck = New System.Windows.Forms.CheckBox()
        Me.ThirdCheckBox = New System.Windows.Forms.CheckBox()
        Me.SixthCheckBox = New System.Windows.Forms.CheckBox()
        Me.CopiesGroupBox = New System.Windows.Forms.GroupBox()
        Me.NinthCheckBox = New System.Windows.Forms.CheckBox()
        Me.PlansCheck = New System.Windows.Forms.CheckBox()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.RangeGroupBox = New System.Windows.Forms.GroupBox()
        Me.ShowImageElementsCheck = New System.Windows.Forms.CheckBox()
        Me.ShowPriceCheck = New System.Windows.Forms.CheckBox()
        Me.ShowSpecialCheck = New System.Windows.Forms.CheckBox()
        Me.ShowReferenceCheck = New System.Windows.Forms.CheckBox()
        Me.ShowMeasurementCheck = New System.Windows.Forms.CheckBox()
        Me.ShowCatalogCheck = New System.Windows.Forms.CheckBox()
        Me.TenthCheckBox = New System.Windows.Forms.CheckBox()
        Me.EleventhCheckBox = New System.Windows.Forms.CheckBox()
        Me.FourthCheckBox = New System.Windows.Forms.CheckBox()
        Me.SecondaryCheckBox = New System.Windows.Forms.CheckBox()
        Me.ShowTotalCheck = New System.Windows.Forms.CheckBox()
        Me.ShowTotalWithTaxCheck = New System.Windows.Forms.CheckBox()
        Me.SummaryOnlyCheck = New System.Windows.Forms.CheckBox()
        Me.SeventhCheckBox = New System.Windows.Forms.CheckBox()
        Me.EighthCheckBox = New System.Windows.Forms.CheckBox()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.PrintProgressBar = New System.Windows.Forms.ProgressBar()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me._components)
        Me.ShowDeliveriesCheck = New System.Windows.Forms.CheckBox()
        Me.FinishesSummaryCheck = New System.Windows.Forms.CheckBox()
        Me.SizeTrackBar = New System.Windows.Forms.TrackBar()
        Me.PrintWorker = New System.ComponentModel.BackgroundWorker()
        Me.OptionsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.ButtonPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.SettingsTabs = New System.Windows.Forms.TabControl()
        Me.GeneralTabPage = New System.Windows.Forms.TabPage()
        Me.DeliveriesPanel = New System.Windows.Forms.Panel()
        Me.OptionsContainerPanel = New System.Windows.Forms.Panel()
        Me.IncludePromotionsCheck = New System.Windows.Forms.CheckBox()
        Me.ProposalNumberTextBox = New System.Windows.Forms.TextBox()
        Me.TenthLabel = New System.Windows.Forms.Label()
        Me.DeliveriesList = New System.Windows.Forms.ListView()
        Me.SecondColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ThirdColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.FourthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ShowDeliveryNotesSummaryCheck = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GeneralSettingsPanel = New System.Windows.Forms.Panel()
        Me.TotalsSymbolComboBox = New System.Windows.Forms.ComboBox()
        Me.TwelfthLabel = New System.Windows.Forms.Label()
        Me.ShowHeaderOnAllPagesCheck = New System.Windows.Forms.CheckBox()
        Me.ThirdPanel = New System.Windows.Forms.Panel()
        Me.VatTextBox = New System.Windows.Forms.TextBox()
        Me.SeventhLabel = New System.Windows.Forms.Label()
        Me.SecondPanel = New System.Windows.Forms.Panel()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.SampleTextLabel = New System.Windows.Forms.Label()
        Me.PaperGroupBox.SuspendLayout()
        Me.MarginsGroupBox.SuspendLayout()
        Me.PreviewPanel.SuspendLayout()
        Me.OrientationGroupBox.SuspendLayout()
        Me.CopiesGroupBox.SuspendLayout()
        Me.RangeGroupBox.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SizeTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonPanel.SuspendLayout()
        Me.SettingsTabs.SuspendLayout()
        Me.GeneralTabPage.SuspendLayout()
        Me.DeliveriesPanel.SuspendLayout()
        Me.OptionsContainerPanel.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GeneralSettingsPanel.SuspendLayout()
        Me.ThirdPanel.SuspendLayout()
        Me.SecondPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PaperGroupBox
        '
        Me.PaperGroupBox.Controls.Add(Me.ObservationsTextBox)
        Me.PaperGroupBox.Controls.Add(Me.SixthLabel)
        Me.PaperGroupBox.Controls.Add(Me.DatePicker)
        Me.PaperGroupBox.Controls.Add(Me.TitleLabel)
        Me.PaperGroupBox.Controls.Add(Me.CommentTextBox)
        Me.PaperGroupBox.Controls.Add(Me.DateLabel)
        Me.PaperGroupBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PaperGroupBox.Location = New System.Drawing.Point(7, 472)
        Me.PaperGroupBox.Name = "GroupBox5"
        Me.PaperGroupBox.Size = New System.Drawing.Size(490, 102)
        Me.PaperGroupBox.TabIndex = 38
        Me.PaperGroupBox.TabStop = False
        Me.PaperGroupBox.Text = "Contenido del Comentario"
        '
        'ObservationsTextBox
        '
        Me.ObservationsTextBox.Location = New System.Drawing.Point(107, 39)
        Me.ObservationsTextBox.MaxLength = 400
        Me.ObservationsTextBox.Multiline = True
        Me.ObservationsTextBox.Name = "txtComent"
        Me.ObservationsTextBox.Size = New System.Drawing.Size(374, 35)
        Me.ObservationsTextBox.TabIndex = 2
        '
        'SixthLabel
        '
        Me.SixthLabel.AutoSize = True
        Me.SixthLabel.Location = New System.Drawing.Point(9, 38)
        Me.SixthLabel.Name = "Label3"
        Me.SixthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SixthLabel.Size = New System.Drawing.Size(96, 13)
        Me.SixthLabel.TabIndex = 36
        Me.SixthLabel.Text = "Cuerpo del Mail"
        Me.ToolTipMain.SetToolTip(Me.SixthLabel, "Importante: No utilizar ningún tag en el cuerpo. De lo contrario, afecta el fuent" & _
        "e del resto de los mails.")
        '
        'DatePicker
        '
        Me.DatePicker.Location = New System.Drawing.Point(107, 76)
        Me.DatePicker.Name = "dtpFecha"
        Me.DatePicker.Size = New System.Drawing.Size(374, 21)
        Me.DatePicker.TabIndex = 3
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(11, 81)
        Me.TitleLabel.Name = "Label32"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(45, 13)
        Me.TitleLabel.TabIndex = 34
        Me.TitleLabel.Text = "Fecha"
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Location = New System.Drawing.Point(107, 16)
        Me.CommentTextBox.MaxLength = 200
        Me.CommentTextBox.Name = "txtAsunto"
        Me.CommentTextBox.Size = New System.Drawing.Size(374, 21)
        Me.CommentTextBox.TabIndex = 1
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Location = New System.Drawing.Point(9, 21)
        Me.DateLabel.Name = "Label31"
        Me.DateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateLabel.Size = New System.Drawing.Size(65, 13)
        Me.DateLabel.TabIndex = 32
        Me.DateLabel.Text = "Asunto Fijo"
        '
        'MarginsGroupBox
        '
        Me.MarginsGroupBox.Controls.Add(Me.EleventhLabel)
        Me.MarginsGroupBox.Controls.Add(Me.ScheduleTextBox)
        Me.MarginsGroupBox.Controls.Add(Me.NinthLabel)
        Me.MarginsGroupBox.Controls.Add(Me.PhoneTextBox)
        Me.MarginsGroupBox.Controls.Add(Me.EighthLabel)
        Me.MarginsGroupBox.Controls.Add(Me.FifthCheckBox)
        Me.MarginsGroupBox.Controls.Add(Me.PreviewPanel)
        Me.MarginsGroupBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarginsGroupBox.Location = New System.Drawing.Point(7, 368)
        Me.MarginsGroupBox.Name = "GroupBox25"
        Me.MarginsGroupBox.Size = New System.Drawing.Size(490, 102)
        Me.MarginsGroupBox.TabIndex = 37
        Me.MarginsGroupBox.TabStop = False
        Me.MarginsGroupBox.Text = "Datos del Destinatario"
        '
        'EleventhLabel
        '
        Me.EleventhLabel.AutoSize = True
        Me.EleventhLabel.Location = New System.Drawing.Point(12, 81)
        Me.EleventhLabel.Name = "Label37"
        Me.EleventhLabel.Size = New System.Drawing.Size(110, 13)
        Me.EleventhLabel.TabIndex = 42
        Me.EleventhLabel.Text = "Dirección de Copia"
        '
        'ScheduleTextBox
        '
        Me.ScheduleTextBox.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScheduleTextBox.Location = New System.Drawing.Point(124, 77)
        Me.ScheduleTextBox.Name = "txtBCCAddress"
        Me.ScheduleTextBox.Size = New System.Drawing.Size(357, 18)
        Me.ScheduleTextBox.TabIndex = 41
        '
        'NinthLabel
        '
        Me.NinthLabel.AutoSize = True
        Me.NinthLabel.Location = New System.Drawing.Point(12, 61)
        Me.NinthLabel.Name = "Label17"
        Me.NinthLabel.Size = New System.Drawing.Size(110, 13)
        Me.NinthLabel.TabIndex = 40
        Me.NinthLabel.Text = "Dirección de Copia "
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhoneTextBox.Location = New System.Drawing.Point(124, 57)
        Me.PhoneTextBox.Name = "txtCCAddress"
        Me.PhoneTextBox.Size = New System.Drawing.Size(357, 18)
        Me.PhoneTextBox.TabIndex = 39
        '
        'EighthLabel
        '
        Me.EighthLabel.AutoSize = True
        Me.EighthLabel.Location = New System.Drawing.Point(9, 61)
        Me.EighthLabel.Name = "Label16"
        Me.EighthLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EighthLabel.Size = New System.Drawing.Size(0, 13)
        Me.EighthLabel.TabIndex = 38
        Me.ToolTipMain.SetToolTip(Me.EighthLabel, "Utilizar ; para más de una dirección")
        '
        'FifthCheckBox
        '
        Me.FifthCheckBox.AutoSize = True
        Me.FifthCheckBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FifthCheckBox.Location = New System.Drawing.Point(14, 15)
        Me.FifthCheckBox.Name = "chkCopiarDe"
        Me.FifthCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FifthCheckBox.Size = New System.Drawing.Size(130, 17)
        Me.FifthCheckBox.TabIndex = 21
        Me.FifthCheckBox.Text = "Utilizar Cuenta SMTP"
        Me.ToolTipMain.SetToolTip(Me.FifthCheckBox, "Recibirá una copia del mail")
        '
        'PreviewPanel
        '
        Me.PreviewPanel.Controls.Add(Me.FileNameTextBox)
        Me.PreviewPanel.Controls.Add(Me.StatusLabel)
        Me.PreviewPanel.Enabled = False
        Me.PreviewPanel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewPanel.Location = New System.Drawing.Point(12, 24)
        Me.PreviewPanel.Name = "pnlUsuarioSMTP"
        Me.PreviewPanel.Size = New System.Drawing.Size(472, 30)
        Me.PreviewPanel.TabIndex = 34
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.Location = New System.Drawing.Point(159, 5)
        Me.FileNameTextBox.MaxLength = 50
        Me.FileNameTextBox.Name = "txtFrom"
        Me.FileNameTextBox.Size = New System.Drawing.Size(310, 21)
        Me.FileNameTextBox.TabIndex = 33
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(11, 11)
        Me.StatusLabel.Name = "Label18"
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(142, 13)
        Me.StatusLabel.TabIndex = 32
        Me.StatusLabel.Text = "Dirección de Origen "
        '
        'OrientationGroupBox
        '
        Me.OrientationGroupBox.Controls.Add(Me.BoldTextCheck)
        Me.OrientationGroupBox.Controls.Add(Me.FinishesPositionCheck)
        Me.OrientationGroupBox.Controls.Add(Me.ShowNotesCheck)
        Me.OrientationGroupBox.Controls.Add(Me.GroupedFinishesCheck)
        Me.OrientationGroupBox.Controls.Add(Me.ShowCutsCheck)
        Me.OrientationGroupBox.Controls.Add(Me.TwelfthCheckBox)
        Me.OrientationGroupBox.Controls.Add(Me.ThirteenthCheckBox)
        Me.OrientationGroupBox.Controls.Add(Me.ShowOriginalSummaryCheck)
        Me.OrientationGroupBox.Controls.Add(Me.ShowFinishesCheck)
        Me.OrientationGroupBox.Controls.Add(Me.ThirdCheckBox)
        Me.OrientationGroupBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrientationGroupBox.Location = New System.Drawing.Point(7, 75)
        Me.OrientationGroupBox.Name = "GroupBox29"
        Me.OrientationGroupBox.Size = New System.Drawing.Size(490, 98)
        Me.OrientationGroupBox.TabIndex = 36
        Me.OrientationGroupBox.TabStop = False
        Me.OrientationGroupBox.Text = "Opciones del Mail"
        '
        'BoldTextCheck
        '
        Me.BoldTextCheck.AutoSize = True
        Me.BoldTextCheck.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoldTextCheck.Location = New System.Drawing.Point(228, 77)
        Me.BoldTextCheck.Name = "chkReturnReceipt"
        Me.BoldTextCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BoldTextCheck.Size = New System.Drawing.Size(164, 17)
        Me.BoldTextCheck.TabIndex = 41
        Me.BoldTextCheck.Text = "Guardar Adjuntos en .pdf"
        Me.ToolTipMain.SetToolTip(Me.BoldTextCheck, "Recupere los adjuntos en formato .pdf")
        '
        'FinishesPositionCheck
        '
        Me.FinishesPositionCheck.AutoSize = True
        Me.FinishesPositionCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FinishesPositionCheck.Location = New System.Drawing.Point(14, 77)
        Me.FinishesPositionCheck.Name = "chkHighPriority"
        Me.FinishesPositionCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FinishesPositionCheck.Size = New System.Drawing.Size(198, 17)
        Me.FinishesPositionCheck.TabIndex = 13
        Me.FinishesPositionCheck.Text = "Prioridad Alta (User Interface)"
        Me.ToolTipMain.SetToolTip(Me.FinishesPositionCheck, "Esta opción se refiere a la presentación de la alerta en el visor de su correo.")
        '
        'ShowNotesCheck
        '
        Me.ShowNotesCheck.AutoSize = True
        Me.ShowNotesCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowNotesCheck.Location = New System.Drawing.Point(14, 62)
        Me.ShowNotesCheck.Name = "Chk132"
        Me.ShowNotesCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowNotesCheck.Size = New System.Drawing.Size(110, 17)
        Me.ShowNotesCheck.TabIndex = 10
        Me.ShowNotesCheck.Text = "Guardar Copia"
        '
        'GroupedFinishesCheck
        '
        Me.GroupedFinishesCheck.AutoSize = True
        Me.GroupedFinishesCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupedFinishesCheck.Location = New System.Drawing.Point(14, 47)
        Me.GroupedFinishesCheck.Name = "chkAdjuntar"
        Me.GroupedFinishesCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupedFinishesCheck.Size = New System.Drawing.Size(191, 17)
        Me.GroupedFinishesCheck.TabIndex = 34
        Me.GroupedFinishesCheck.Text = "Confirmación de Lectura"
        '
        'ShowCutsCheck
        '
        Me.ShowCutsCheck.AutoSize = True
        Me.ShowCutsCheck.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowCutsCheck.Location = New System.Drawing.Point(228, 62)
        Me.ShowCutsCheck.Name = "chkBodyHTML"
        Me.ShowCutsCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowCutsCheck.Size = New System.Drawing.Size(193, 17)
        Me.ShowCutsCheck.TabIndex = 33
        Me.ShowCutsCheck.Text = "Comprimir PDF"
        '
        'TwelfthCheckBox
        '
        Me.TwelfthCheckBox.AutoSize = True
        Me.TwelfthCheckBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TwelfthCheckBox.Location = New System.Drawing.Point(228, 47)
        Me.TwelfthCheckBox.Name = "chkRequestReadReceipt"
        Me.TwelfthCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TwelfthCheckBox.Size = New System.Drawing.Size(217, 17)
        Me.TwelfthCheckBox.TabIndex = 31
        Me.TwelfthCheckBox.Text = "Recibo de Conformidad de Lectura"
        Me.ToolTipMain.SetToolTip(Me.TwelfthCheckBox, "Utilizar con programas de mailing que permiten hacer el seguimiento del mail.")
        '
        'ThirteenthCheckBox
        '
        Me.ThirteenthCheckBox.AutoSize = True
        Me.ThirteenthCheckBox.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThirteenthCheckBox.Location = New System.Drawing.Point(228, 32)
        Me.ThirteenthCheckBox.Name = "chkGuardarCopiaDIstintosClientes"
        Me.ThirteenthCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThirteenthCheckBox.Size = New System.Drawing.Size(229, 17)
        Me.ThirteenthCheckBox.TabIndex = 30
        Me.ThirteenthCheckBox.Text = "Enviar Copia de c/mail a otros Clientes"
        Me.ToolTipMain.SetToolTip(Me.ThirteenthCheckBox, "A partir de esta opcíón podrá definir cuentas de mail que recibirán automáticament" & _
        "e" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " copias de los mail que se envíen.")
        '
        'ShowOriginalSummaryCheck
        '
        Me.ShowOriginalSummaryCheck.AutoSize = True
        Me.ShowOriginalSummaryCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowOriginalSummaryCheck.Location = New System.Drawing.Point(228, 17)
        Me.ShowOriginalSummaryCheck.Name = "chkGuardarCopia"
        Me.ShowOriginalSummaryCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowOriginalSummaryCheck.Size = New System.Drawing.Size(183, 17)
        Me.ShowOriginalSummaryCheck.TabIndex = 32
        Me.ShowOriginalSummaryCheck.Text = "Enviar Copia de Mailing a SGA"
        Me.ToolTipMain.SetToolTip(Me.ShowOriginalSummaryCheck, "El mail que se cree, será enviado automáticamente al Seg. de Apoderamiento para q" & _
        "ue lo ejecute por su lado.")
        '
        'ShowFinishesCheck
        '
        Me.ShowFinishesCheck.AutoSize = True
        Me.ShowFinishesCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowFinishesCheck.Location = New System.Drawing.Point(14, 32)
        Me.ShowFinishesCheck.Name = "chkIndividual"
        Me.ShowFinishesCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowFinishesCheck.Size = New System.Drawing.Size(81, 17)
        Me.ShowFinishesCheck.TabIndex = 7
        Me.ShowFinishesCheck.Text = "Individual"
        '
        'ThirdCheckBox
        '
        Me.ThirdCheckBox.AutoSize = True
        Me.ThirdCheckBox.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThirdCheckBox.Location = New System.Drawing.Point(14, 17)
        Me.ThirdCheckBox.Name = "chkSoloHTML"
        Me.ThirdCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThirdCheckBox.Size = New System.Drawing.Size(92, 17)
        Me.ThirdCheckBox.TabIndex = 19
        Me.ThirdCheckBox.Text = "Sólo Lunes"
        '
        'SixthCheckBox
        '
        Me.SixthCheckBox.AutoSize = True
        Me.SixthCheckBox.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SixthCheckBox.Location = New System.Drawing.Point(235, 215)
        Me.SixthCheckBox.Name = "chkSaveCopy"
        Me.SixthCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SixthCheckBox.Size = New System.Drawing.Size(164, 17)
        Me.SixthCheckBox.TabIndex = 22
        Me.SixthCheckBox.Text = "Guardar Copia en Carpeta"
        Me.ToolTipMain.SetToolTip(Me.SixthCheckBox, "Cuando los adjuntos vayan en formato .Pdf, se guardarán automáticamente en una ca" & _
        "rpeta de mails guardados")
        Me.SixthCheckBox.Visible = False
        '
        'CopiesGroupBox
        '
        Me.CopiesGroupBox.Controls.Add(Me.NinthCheckBox)
        Me.CopiesGroupBox.Controls.Add(Me.PlansCheck)
        Me.CopiesGroupBox.Controls.Add(Me.PrintButton)
        Me.CopiesGroupBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopiesGroupBox.Location = New System.Drawing.Point(7, 314)
        Me.CopiesGroupBox.Name = "GroupBox30"
        Me.CopiesGroupBox.Size = New System.Drawing.Size(490, 53)
        Me.CopiesGroupBox.TabIndex = 36
        Me.CopiesGroupBox.TabStop = False
        Me.CopiesGroupBox.Text = "Opciones del Asunto"
        '
        'NinthCheckBox
        '
        Me.NinthCheckBox.AutoSize = True
        Me.NinthCheckBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NinthCheckBox.Location = New System.Drawing.Point(12, 33)
        Me.NinthCheckBox.Name = "chkPDFContenido"
        Me.NinthCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NinthCheckBox.Size = New System.Drawing.Size(99, 17)
        Me.NinthCheckBox.TabIndex = 26
        Me.NinthCheckBox.Text = "Imagenes .Pdf"
        '
        'PlansCheck
        '
        Me.PlansCheck.AutoSize = True
        Me.PlansCheck.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlansCheck.Location = New System.Drawing.Point(12, 17)
        Me.PlansCheck.Name = "chkAsuntoHTML"
        Me.PlansCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PlansCheck.Size = New System.Drawing.Size(103, 17)
        Me.PlansCheck.TabIndex = 18
        Me.PlansCheck.Text = "Mostrar Tabla"
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.AutoSize = True
        Me.PrintButton.BackColor = System.Drawing.Color.LightGray
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrintButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.Image = My.Resources.Resources.PreviewImage
        Me.PrintButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrintButton.Location = New System.Drawing.Point(297, 14)
        Me.PrintButton.Name = "btnVistaPrevia"
        Me.PrintButton.Size = New System.Drawing.Size(181, 34)
        Me.PrintButton.TabIndex = 21
        Me.PrintButton.Text = "Vista Previa"
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrintButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'RangeGroupBox
        '
        Me.RangeGroupBox.Controls.Add(Me.ShowImageElementsCheck)
        Me.RangeGroupBox.Controls.Add(Me.ShowPriceCheck)
        Me.RangeGroupBox.Controls.Add(Me.ShowSpecialCheck)
        Me.RangeGroupBox.Controls.Add(Me.ShowReferenceCheck)
        Me.RangeGroupBox.Controls.Add(Me.ShowMeasurementCheck)
        Me.RangeGroupBox.Controls.Add(Me.ShowCatalogCheck)
        Me.RangeGroupBox.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RangeGroupBox.Location = New System.Drawing.Point(6, 2)
        Me.RangeGroupBox.Name = "GroupBox26"
        Me.RangeGroupBox.Size = New System.Drawing.Size(491, 71)
        Me.RangeGroupBox.TabIndex = 35
        Me.RangeGroupBox.TabStop = False
        Me.RangeGroupBox.Text = "Habilitado / Deshabilitado"
        '
        'ShowImageElementsCheck
        '
        Me.ShowImageElementsCheck.AutoSize = True
        Me.ShowImageElementsCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowImageElementsCheck.Location = New System.Drawing.Point(14, 49)
        Me.ShowImageElementsCheck.Name = "chkCuentaFija"
        Me.ShowImageElementsCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowImageElementsCheck.Size = New System.Drawing.Size(129, 17)
        Me.ShowImageElementsCheck.TabIndex = 3
        Me.ShowImageElementsCheck.Text = "Chequear Saludo"
        '
        'ShowPriceCheck
        '
        Me.ShowPriceCheck.AutoSize = True
        Me.ShowPriceCheck.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowPriceCheck.Location = New System.Drawing.Point(228, 49)
        Me.ShowPriceCheck.Name = "chkFirmaHTML"
        Me.ShowPriceCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowPriceCheck.Size = New System.Drawing.Size(167, 17)
        Me.ShowPriceCheck.TabIndex = 11
        Me.ShowPriceCheck.Text = "Pagina Web (link Quiggly)"
        '
        'ShowSpecialCheck
        '
        Me.ShowSpecialCheck.AutoSize = True
        Me.ShowSpecialCheck.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowSpecialCheck.Location = New System.Drawing.Point(228, 34)
        Me.ShowSpecialCheck.Name = "chkTextoHTML"
        Me.ShowSpecialCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowSpecialCheck.Size = New System.Drawing.Size(72, 17)
        Me.ShowSpecialCheck.TabIndex = 4
        Me.ShowSpecialCheck.Text = "Firma Col"
        '
        'ShowReferenceCheck
        '
        Me.ShowReferenceCheck.AutoSize = True
        Me.ShowReferenceCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowReferenceCheck.Location = New System.Drawing.Point(14, 34)
        Me.ShowReferenceCheck.Name = "chkGuardarNoConf"
        Me.ShowReferenceCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowReferenceCheck.Size = New System.Drawing.Size(87, 17)
        Me.ShowReferenceCheck.TabIndex = 8
        Me.ShowReferenceCheck.Text = "Auto Dairy"
        '
        'ShowMeasurementCheck
        '
        Me.ShowMeasurementCheck.AutoSize = True
        Me.ShowMeasurementCheck.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowMeasurementCheck.Location = New System.Drawing.Point(228, 19)
        Me.ShowMeasurementCheck.Name = "chbxArchivosExcelPDF"
        Me.ShowMeasurementCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowMeasurementCheck.Size = New System.Drawing.Size(75, 17)
        Me.ShowMeasurementCheck.TabIndex = 6
        Me.ShowMeasurementCheck.Text = "Enviar.Pdf"
        '
        'ShowCatalogCheck
        '
        Me.ShowCatalogCheck.AutoSize = True
        Me.ShowCatalogCheck.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowCatalogCheck.Location = New System.Drawing.Point(14, 19)
        Me.ShowCatalogCheck.Name = "chkDespuesDeImportar"
        Me.ShowCatalogCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowCatalogCheck.Size = New System.Drawing.Size(77, 17)
        Me.ShowCatalogCheck.TabIndex = 9
        Me.ShowCatalogCheck.Text = "System"
        '
        'TenthCheckBox
        '
        Me.TenthCheckBox.AutoSize = True
        Me.TenthCheckBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TenthCheckBox.Location = New System.Drawing.Point(20, 198)
        Me.TenthCheckBox.Name = "chkMostrarPrevio"
        Me.TenthCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TenthCheckBox.Size = New System.Drawing.Size(160, 17)
        Me.TenthCheckBox.TabIndex = 29
        Me.TenthCheckBox.Text = "Mostrar Previo Individual"
        Me.ToolTipMain.SetToolTip(Me.TenthCheckBox, "Muestra el cuadro de Vista Previa del mail a enviar")
        '
        'EleventhCheckBox
        '
        Me.EleventhCheckBox.AutoSize = True
        Me.EleventhCheckBox.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EleventhCheckBox.Location = New System.Drawing.Point(20, 183)
        Me.EleventhCheckBox.Name = "chkConMinutaHTML"
        Me.EleventhCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EleventhCheckBox.Size = New System.Drawing.Size(157, 17)
        Me.EleventhCheckBox.TabIndex = 28
        Me.EleventhCheckBox.Text = "Detalles Con Minuta"
        Me.ToolTipMain.SetToolTip(Me.EleventhCheckBox, "Lista todos los expedientes controlados")
        '
        'FourthCheckBox
        '
        Me.FourthCheckBox.AutoSize = True
        Me.FourthCheckBox.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FourthCheckBox.Location = New System.Drawing.Point(20, 221)
        Me.FourthCheckBox.Name = "chkSoloconAsunto"
        Me.FourthCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FourthCheckBox.Size = New System.Drawing.Size(126, 17)
        Me.FourthCheckBox.TabIndex = 20
        Me.FourthCheckBox.Text = "Detalles sin Minuta"
        Me.FourthCheckBox.Visible = False
        '
        'SecondaryCheckBox
        '
        Me.SecondaryCheckBox.AutoSize = True
        Me.SecondaryCheckBox.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondaryCheckBox.Location = New System.Drawing.Point(20, 236)
        Me.SecondaryCheckBox.Name = "chkNoConcluidos"
        Me.SecondaryCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondaryCheckBox.Size = New System.Drawing.Size(86, 17)
        Me.SecondaryCheckBox.TabIndex = 16
        Me.SecondaryCheckBox.Text = "Concluidos"
        '
        'ShowTotalCheck
        '
        Me.ShowTotalCheck.AutoSize = True
        Me.ShowTotalCheck.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowTotalCheck.Location = New System.Drawing.Point(20, 251)
        Me.ShowTotalCheck.Name = "chkCrystal"
        Me.ShowTotalCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowTotalCheck.Size = New System.Drawing.Size(53, 17)
        Me.ShowTotalCheck.TabIndex = 15
        Me.ShowTotalCheck.Text = "Crystal"
        '
        'ShowTotalWithTaxCheck
        '
        Me.ShowTotalWithTaxCheck.AutoSize = True
        Me.ShowTotalWithTaxCheck.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowTotalWithTaxCheck.Location = New System.Drawing.Point(20, 266)
        Me.ShowTotalWithTaxCheck.Name = "chkMostrar"
        Me.ShowTotalWithTaxCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowTotalWithTaxCheck.Size = New System.Drawing.Size(156, 17)
        Me.ShowTotalWithTaxCheck.TabIndex = 14
        Me.ShowTotalWithTaxCheck.Text = "Más Información Pdf"
        '
        'SummaryOnlyCheck
        '
        Me.SummaryOnlyCheck.AutoSize = True
        Me.SummaryOnlyCheck.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryOnlyCheck.Location = New System.Drawing.Point(20, 287)
        Me.SummaryOnlyCheck.Name = "chkSoloEstados"
        Me.SummaryOnlyCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SummaryOnlyCheck.Size = New System.Drawing.Size(164, 17)
        Me.SummaryOnlyCheck.TabIndex = 12
        Me.SummaryOnlyCheck.Text = "Controla Trasp. Pesquera"
        '
        'SeventhCheckBox
        '
        Me.SeventhCheckBox.AutoSize = True
        Me.SeventhCheckBox.Checked = True
        Me.SeventhCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SeventhCheckBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeventhCheckBox.Location = New System.Drawing.Point(8, 34)
        Me.SeventhCheckBox.Name = "chkSoloRecomendado"
        Me.SeventhCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeventhCheckBox.Size = New System.Drawing.Size(198, 17)
        Me.SeventhCheckBox.TabIndex = 23
        Me.SeventhCheckBox.Text = "Sólo Mails Recomendados"
        '
        'EighthCheckBox
        '
        Me.EighthCheckBox.AutoSize = True
        Me.EighthCheckBox.Checked = True
        Me.EighthCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EighthCheckBox.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EighthCheckBox.Location = New System.Drawing.Point(8, 51)
        Me.EighthCheckBox.Name = "chkMailCliCapt"
        Me.EighthCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EighthCheckBox.Size = New System.Drawing.Size(257, 17)
        Me.EighthCheckBox.TabIndex = 24
        Me.EighthCheckBox.Text = "Sólo Mails de Clientes Capturados"
        '
        'MainPanel
        '
        Me.MainPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.PrintProgressBar)
        Me.MainPanel.Controls.Add(Me.LogoPictureBox)
        Me.MainPanel.Location = New System.Drawing.Point(-70, -6)
        Me.MainPanel.Name = "Panel10"
        Me.MainPanel.Size = New System.Drawing.Size(628, 40)
        Me.MainPanel.TabIndex = 22
        '
        'PrintProgressBar
        '
        Me.PrintProgressBar.Location = New System.Drawing.Point(78, 11)
        Me.PrintProgressBar.Name = "ProgressBar1"
        Me.PrintProgressBar.Size = New System.Drawing.Size(214, 24)
        Me.PrintProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PrintProgressBar.TabIndex = 1
        Me.PrintProgressBar.Visible = False
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.Image = My.Resources.Resources.LogoImage
        Me.LogoPictureBox.Location = New System.Drawing.Point(470, 12)
        Me.LogoPictureBox.Name = "PictureBox1"
        Me.LogoPictureBox.Size = New System.Drawing.Size(110, 24)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'ToolTipMain
        '
        Me.ToolTipMain.AutoPopDelay = 7000
        Me.ToolTipMain.InitialDelay = 500
        Me.ToolTipMain.ReshowDelay = 100
        Me.ToolTipMain.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'ShowDeliveriesCheck
        '
        Me.ShowDeliveriesCheck.AutoSize = True
        Me.ShowDeliveriesCheck.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowDeliveriesCheck.Location = New System.Drawing.Point(235, 183)
        Me.ShowDeliveriesCheck.Name = "chkPuertosArg"
        Me.ShowDeliveriesCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowDeliveriesCheck.Size = New System.Drawing.Size(176, 17)
        Me.ShowDeliveriesCheck.TabIndex = 39
        Me.ShowDeliveriesCheck.Text = "Sólo Recomendaciones"
        Me.ToolTipMain.SetToolTip(Me.ShowDeliveriesCheck, "Sólo los clientes con mails recomendados")
        '
        'FinishesSummaryCheck
        '
        Me.FinishesSummaryCheck.AutoSize = True
        Me.FinishesSummaryCheck.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FinishesSummaryCheck.Location = New System.Drawing.Point(235, 198)
        Me.FinishesSummaryCheck.Name = "chkSinUltDemora"
        Me.FinishesSummaryCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FinishesSummaryCheck.Size = New System.Drawing.Size(233, 17)
        Me.FinishesSummaryCheck.TabIndex = 40
        Me.FinishesSummaryCheck.Text = "Detalles sin Ultima Demora"
        Me.ToolTipMain.SetToolTip(Me.FinishesSummaryCheck, "Los seguimientos de mailing no registrarán demoras")
        '
        'SizeTrackBar
        '
        Me.SizeTrackBar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SizeTrackBar.Location = New System.Drawing.Point(125, 28)
        Me.SizeTrackBar.Minimum = 8
        Me.SizeTrackBar.Name = "TrackBar1"
        Me.SizeTrackBar.Size = New System.Drawing.Size(113, 45)
        Me.SizeTrackBar.TabIndex = 34
        Me.SizeTrackBar.Value = 8
        '
        'PrintWorker
        '
        Me.PrintWorker.WorkerReportsProgress = True
        Me.PrintWorker.WorkerSupportsCancellation = True
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsPanel.AutoSize = True
        Me.OptionsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OptionsPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.OptionsPanel.Location = New System.Drawing.Point(511, 677)
        Me.OptionsPanel.Name = "FlowLayoutPanel2"
        Me.OptionsPanel.Size = New System.Drawing.Size(0, 0)
        Me.OptionsPanel.TabIndex = 23
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConfirmButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ConfirmButton.BackColor = System.Drawing.Color.LightGray
        Me.ConfirmButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ConfirmButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmButton.Image = My.Resources.Resources.ButtonImage
        Me.ConfirmButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ConfirmButton.Location = New System.Drawing.Point(6, 3)
        Me.ConfirmButton.Name = "btnOK"
        Me.ConfirmButton.Size = New System.Drawing.Size(197, 34)
        Me.ConfirmButton.TabIndex = 18
        Me.ConfirmButton.Text = "Detalles Individuales"
        Me.ConfirmButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ConfirmButton.UseVisualStyleBackColor = False
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.Controls.Add(Me.CancelButton)
        Me.ButtonPanel.Controls.Add(Me.ResetButton)
        Me.ButtonPanel.Controls.Add(Me.ConfirmButton)
        Me.ButtonPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ButtonPanel.Location = New System.Drawing.Point(5, 650)
        Me.ButtonPanel.Name = "FlowLayoutPanel3"
        Me.ButtonPanel.Size = New System.Drawing.Size(508, 40)
        Me.ButtonPanel.TabIndex = 24
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.AutoSize = True
        Me.CancelButton.BackColor = System.Drawing.Color.LightGray
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CancelButton.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.Image = My.Resources.Resources.ButtonImage
        Me.CancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelButton.Location = New System.Drawing.Point(371, 3)
        Me.CancelButton.Name = "btnCerrar"
        Me.CancelButton.Size = New System.Drawing.Size(134, 34)
        Me.CancelButton.TabIndex = 18
        Me.CancelButton.Text = "Cerrar Archivo"
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CancelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ResetButton
        '
        Me.ResetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ResetButton.BackColor = System.Drawing.Color.LightGray
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ResetButton.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetButton.Image = My.Resources.Resources.ButtonImage
        Me.ResetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ResetButton.Location = New System.Drawing.Point(209, 3)
        Me.ResetButton.Name = "btnPrevOK"
        Me.ResetButton.Size = New System.Drawing.Size(156, 34)
        Me.ResetButton.TabIndex = 21
        Me.ResetButton.Text = "Previo Individual"
        Me.ResetButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'SettingsTabs
        '
        Me.SettingsTabs.Controls.Add(Me.GeneralTabPage)
        Me.SettingsTabs.Controls.Add(Me.TabPage2)
        Me.SettingsTabs.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SettingsTabs.Location = New System.Drawing.Point(4, 40)
        Me.SettingsTabs.Margin = New System.Windows.Forms.Padding(0)
        Me.SettingsTabs.Name = "TabControl1"
        Me.SettingsTabs.SelectedIndex = 0
        Me.SettingsTabs.Size = New System.Drawing.Size(510, 610)
        Me.SettingsTabs.TabIndex = 36
        '
        'GeneralTabPage
        '
        Me.GeneralTabPage.BackColor = System.Drawing.Color.LightGray
        Me.GeneralTabPage.Controls.Add(Me.DeliveriesPanel)
        Me.GeneralTabPage.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTabPage.Margin = New System.Windows.Forms.Padding(0)
        Me.GeneralTabPage.Name = "TabPage1"
        Me.GeneralTabPage.Size = New System.Drawing.Size(502, 584)
        Me.GeneralTabPage.TabIndex = 0
        Me.GeneralTabPage.Text = "Opciones Generales"
        '
        'DeliveriesPanel
        '
        Me.DeliveriesPanel.Controls.Add(Me.OptionsContainerPanel)
        Me.DeliveriesPanel.Controls.Add(Me.IncludePromotionsCheck)
        Me.DeliveriesPanel.Controls.Add(Me.ProposalNumberTextBox)
        Me.DeliveriesPanel.Controls.Add(Me.TenthLabel)
        Me.DeliveriesPanel.Controls.Add(Me.DeliveriesList)
        Me.DeliveriesPanel.Controls.Add(Me.SeventhCheckBox)
        Me.DeliveriesPanel.Controls.Add(Me.ShowDeliveryNotesSummaryCheck)
        Me.DeliveriesPanel.Controls.Add(Me.EighthCheckBox)
        Me.DeliveriesPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeliveriesPanel.Location = New System.Drawing.Point(0, 0)
        Me.DeliveriesPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.DeliveriesPanel.Name = "Panel28"
        Me.DeliveriesPanel.Size = New System.Drawing.Size(502, 584)
        Me.DeliveriesPanel.TabIndex = 37
        '
        'OptionsContainerPanel
        '
        Me.OptionsContainerPanel.Controls.Add(Me.FinishesSummaryCheck)
        Me.OptionsContainerPanel.Controls.Add(Me.ShowTotalWithTaxCheck)
        Me.OptionsContainerPanel.Controls.Add(Me.ShowTotalCheck)
        Me.OptionsContainerPanel.Controls.Add(Me.SecondaryCheckBox)
        Me.OptionsContainerPanel.Controls.Add(Me.FourthCheckBox)
        Me.OptionsContainerPanel.Controls.Add(Me.SixthCheckBox)
        Me.OptionsContainerPanel.Controls.Add(Me.TenthCheckBox)
        Me.OptionsContainerPanel.Controls.Add(Me.ShowDeliveriesCheck)
        Me.OptionsContainerPanel.Controls.Add(Me.EleventhCheckBox)
        Me.OptionsContainerPanel.Controls.Add(Me.PaperGroupBox)
        Me.OptionsContainerPanel.Controls.Add(Me.RangeGroupBox)
        Me.OptionsContainerPanel.Controls.Add(Me.MarginsGroupBox)
        Me.OptionsContainerPanel.Controls.Add(Me.OrientationGroupBox)
        Me.OptionsContainerPanel.Controls.Add(Me.CopiesGroupBox)
        Me.OptionsContainerPanel.Controls.Add(Me.SummaryOnlyCheck)
        Me.OptionsContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsContainerPanel.Location = New System.Drawing.Point(0, 0)
        Me.OptionsContainerPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionsContainerPanel.Name = "Panel5"
        Me.OptionsContainerPanel.Size = New System.Drawing.Size(502, 584)
        Me.OptionsContainerPanel.TabIndex = 36
        '
        'IncludePromotionsCheck
        '
        Me.IncludePromotionsCheck.AutoSize = True
        Me.IncludePromotionsCheck.Checked = True
        Me.IncludePromotionsCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.IncludePromotionsCheck.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IncludePromotionsCheck.Location = New System.Drawing.Point(8, 84)
        Me.IncludePromotionsCheck.Name = "chkAdjHtmlAux"
        Me.IncludePromotionsCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IncludePromotionsCheck.Size = New System.Drawing.Size(139, 17)
        Me.IncludePromotionsCheck.TabIndex = 36
        Me.IncludePromotionsCheck.Text = "Adjuntos Auxiliares en Html Puro"
        '
        'ProposalNumberTextBox
        '
        Me.ProposalNumberTextBox.Location = New System.Drawing.Point(156, 5)
        Me.ProposalNumberTextBox.Name = "txtRotulo"
        Me.ProposalNumberTextBox.Size = New System.Drawing.Size(340, 21)
        Me.ProposalNumberTextBox.TabIndex = 35
        '
        'TenthLabel
        '
        Me.TenthLabel.AutoSize = True
        Me.TenthLabel.Location = New System.Drawing.Point(8, 11)
        Me.TenthLabel.Name = "Label22"
        Me.TenthLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TenthLabel.Size = New System.Drawing.Size(142, 13)
        Me.TenthLabel.TabIndex = 34
        Me.TenthLabel.Text = ""
        '
        'DeliveriesList
        '
        Me.DeliveriesList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.SecondColumnHeader, Me.ThirdColumnHeader, Me.FourthColumnHeader})
        Me.DeliveriesList.FullRowSelect = True
        Me.DeliveriesList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.DeliveriesList.HideSelection = False
        Me.DeliveriesList.Location = New System.Drawing.Point(6, 103)
        Me.DeliveriesList.MultiSelect = False
        Me.DeliveriesList.Name = "lstAdjunto"
        Me.DeliveriesList.Size = New System.Drawing.Size(489, 445)
        Me.DeliveriesList.TabIndex = 25
        Me.DeliveriesList.UseCompatibleStateImageBehavior = False
        Me.DeliveriesList.View = System.Windows.Forms.View.Details
        '
        'SecondColumnHeader
        '
        Me.SecondColumnHeader.Text = ""
        Me.SecondColumnHeader.Width = 77
        '
        'ThirdColumnHeader
        '
        Me.ThirdColumnHeader.Text = ""
        Me.ThirdColumnHeader.Width = 276
        '
        'FourthColumnHeader
        '
        Me.FourthColumnHeader.Text = ""
        Me.FourthColumnHeader.Width = 74
        '
        'ShowDeliveryNotesSummaryCheck
        '
        Me.ShowDeliveryNotesSummaryCheck.AutoSize = True
        Me.ShowDeliveryNotesSummaryCheck.Checked = True
        Me.ShowDeliveryNotesSummaryCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowDeliveryNotesSummaryCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowDeliveryNotesSummaryCheck.Location = New System.Drawing.Point(8, 68)
        Me.ShowDeliveryNotesSummaryCheck.Name = "chkMostrarCantAdj"
        Me.ShowDeliveryNotesSummaryCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowDeliveryNotesSummaryCheck.Size = New System.Drawing.Size(276, 17)
        Me.ShowDeliveryNotesSummaryCheck.TabIndex = 24
        Me.ShowDeliveryNotesSummaryCheck.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.LightGray
        Me.TabPage2.Controls.Add(Me.GeneralSettingsPanel)
        Me.TabPage2.Controls.Add(Me.ThirdPanel)
        Me.TabPage2.Controls.Add(Me.SecondPanel)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(502, 584)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Adjuntos"
        '
        'GeneralSettingsPanel
        '
        Me.GeneralSettingsPanel.Controls.Add(Me.TotalsSymbolComboBox)
        Me.GeneralSettingsPanel.Controls.Add(Me.TwelfthLabel)
        Me.GeneralSettingsPanel.Controls.Add(Me.ShowHeaderOnAllPagesCheck)
        Me.GeneralSettingsPanel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GeneralSettingsPanel.Location = New System.Drawing.Point(3, 125)
        Me.GeneralSettingsPanel.Name = "Panel3"
        Me.GeneralSettingsPanel.Size = New System.Drawing.Size(480, 151)
        Me.GeneralSettingsPanel.TabIndex = 38
        '
        'TotalsSymbolComboBox
        '
        Me.TotalsSymbolComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TotalsSymbolComboBox.FormattingEnabled = True
        Me.TotalsSymbolComboBox.Location = New System.Drawing.Point(116, 36)
        Me.TotalsSymbolComboBox.Name = "cmbAdjunto"
        Me.TotalsSymbolComboBox.Size = New System.Drawing.Size(109, 21)
        Me.TotalsSymbolComboBox.TabIndex = 41
        '
        'TwelfthLabel
        '
        Me.TwelfthLabel.Location = New System.Drawing.Point(8, 41)
        Me.TwelfthLabel.Name = "Label42"
        Me.TwelfthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TwelfthLabel.Size = New System.Drawing.Size(111, 19)
        Me.TwelfthLabel.TabIndex = 42
        Me.TwelfthLabel.Text = "Saludo"
        '
        'ShowHeaderOnAllPagesCheck
        '
        Me.ShowHeaderOnAllPagesCheck.AutoSize = True
        Me.ShowHeaderOnAllPagesCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowHeaderOnAllPagesCheck.Location = New System.Drawing.Point(11, 6)
        Me.ShowHeaderOnAllPagesCheck.Name = "chkCrystal"
        Me.ShowHeaderOnAllPagesCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowHeaderOnAllPagesCheck.Size = New System.Drawing.Size(254, 17)
        Me.ShowHeaderOnAllPagesCheck.TabIndex = 40
        Me.ShowHeaderOnAllPagesCheck.Text = "Mostrar Cantidad de Adjuntos .Pdf en Lista"
        '
        'ThirdPanel
        '
        Me.ThirdPanel.Controls.Add(Me.VatTextBox)
        Me.ThirdPanel.Controls.Add(Me.SeventhLabel)
        Me.ThirdPanel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThirdPanel.Location = New System.Drawing.Point(3, 67)
        Me.ThirdPanel.Name = "Panel1"
        Me.ThirdPanel.Size = New System.Drawing.Size(480, 55)
        Me.ThirdPanel.TabIndex = 37
        '
        'VatTextBox
        '
        Me.VatTextBox.Location = New System.Drawing.Point(45, 25)
        Me.VatTextBox.MaxLength = 20
        Me.VatTextBox.Name = "txtAdjunto"
        Me.VatTextBox.Size = New System.Drawing.Size(182, 21)
        Me.VatTextBox.TabIndex = 37
        Me.VatTextBox.Text = "Adjunto_"
        '
        'SeventhLabel
        '
        Me.SeventhLabel.Location = New System.Drawing.Point(8, 6)
        Me.SeventhLabel.Name = "Label1"
        Me.SeventhLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeventhLabel.Size = New System.Drawing.Size(418, 19)
        Me.SeventhLabel.TabIndex = 36
        Me.SeventhLabel.Text = "Etiqueta Auxiliar en los Nombres de Archivo"
        '
        'SecondPanel
        '
        Me.SecondPanel.Controls.Add(Me.SecondLabel)
        Me.SecondPanel.Controls.Add(Me.FifthLabel)
        Me.SecondPanel.Controls.Add(Me.SizeLabel)
        Me.SecondPanel.Controls.Add(Me.SizeTrackBar)
        Me.SecondPanel.Controls.Add(Me.SampleTextLabel)
        Me.SecondPanel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondPanel.Location = New System.Drawing.Point(3, 2)
        Me.SecondPanel.Name = "Panel2"
        Me.SecondPanel.Size = New System.Drawing.Size(480, 63)
        Me.SecondPanel.TabIndex = 36
        '
        'SecondLabel
        '
        Me.SecondLabel.AutoSize = True
        Me.SecondLabel.Location = New System.Drawing.Point(45, 31)
        Me.SecondLabel.Name = "Label36"
        Me.SecondLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SecondLabel.Size = New System.Drawing.Size(85, 13)
        Me.SecondLabel.TabIndex = 32
        Me.SecondLabel.Text = "Asunto  antes de :"
        '
        'FifthLabel
        '
        Me.FifthLabel.AutoSize = True
        Me.FifthLabel.Location = New System.Drawing.Point(8, 8)
        Me.FifthLabel.Name = "Label14"
        Me.FifthLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FifthLabel.Size = New System.Drawing.Size(310, 13)
        Me.FifthLabel.TabIndex = 36
        Me.FifthLabel.Text = "Asunto Auxiliar adelante del Nombre del Cliente en el Asunto"
        '
        'SizeLabel
        '
        Me.SizeLabel.AutoSize = True
        Me.SizeLabel.Location = New System.Drawing.Point(236, 31)
        Me.SizeLabel.Name = "txtConSaludo"
        Me.SizeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeLabel.Size = New System.Drawing.Size(14, 13)
        Me.SizeLabel.TabIndex = 35
        Me.SizeLabel.Text = ";-)"
        Me.SizeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SampleTextLabel
        '
        Me.SampleTextLabel.Font = New System.Drawing.Font("Copper Black", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SampleTextLabel.Location = New System.Drawing.Point(268, 24)
        Me.SampleTextLabel.Name = "Label28"
        Me.SampleTextLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SampleTextLabel.Size = New System.Drawing.Size(185, 26)
        Me.SampleTextLabel.TabIndex = 33
        Me.SampleTextLabel.Text = "Usar Asuntos con Saludos"
        Me.SampleTextLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmOpcionesImpresion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(517, 694)
        Me.Controls.Add(Me.SettingsTabs)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Font = New System.Drawing.Font("Comic Sans MS", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpcionesImpresion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Control del Contenido de Alerta de Mail"
        Me.PaperGroupBox.ResumeLayout(False)
        Me.PaperGroupBox.PerformLayout()
        Me.MarginsGroupBox.ResumeLayout(False)
        Me.MarginsGroupBox.PerformLayout()
        Me.PreviewPanel.ResumeLayout(False)
        Me.PreviewPanel.PerformLayout()
        Me.OrientationGroupBox.ResumeLayout(False)
        Me.OrientationGroupBox.PerformLayout()
        Me.CopiesGroupBox.ResumeLayout(False)
        Me.CopiesGroupBox.PerformLayout()
        Me.RangeGroupBox.ResumeLayout(False)
        Me.RangeGroupBox.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SizeTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        Me.SettingsTabs.ResumeLayout(False)
        Me.GeneralTabPage.ResumeLayout(False)
        Me.DeliveriesPanel.ResumeLayout(False)
        Me.DeliveriesPanel.PerformLayout()
        Me.OptionsContainerPanel.ResumeLayout(False)
        Me.OptionsContainerPanel.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GeneralSettingsPanel.ResumeLayout(False)
        Me.GeneralSettingsPanel.PerformLayout()
        Me.ThirdPanel.ResumeLayout(False)
        Me.ThirdPanel.PerformLayout()
        Me.SecondPanel.ResumeLayout(False)
        Me.SecondPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
