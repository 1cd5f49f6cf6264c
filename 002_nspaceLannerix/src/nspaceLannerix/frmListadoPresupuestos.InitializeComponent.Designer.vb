Namespace nspaceLannerix
Partial Class frmListadoPresupuestos
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoPresupuestos))
        Me.BtnDatos = New System.Windows.Forms.Button()
        Me.btngrabar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtAlbaranes = New System.Windows.Forms.TextBox()
        Me.txtNumeroPropuesta2 = New System.Windows.Forms.TextBox()
        Me.rbtBuscarNumeroPropuesta2 = New System.Windows.Forms.RadioButton()
        Me.txtNumero2 = New System.Windows.Forms.TextBox()
        Me.rbtBuscarNumero2 = New System.Windows.Forms.RadioButton()
        Me.txtCodigo2 = New System.Windows.Forms.TextBox()
        Me.rbtBuscarCodigo2 = New System.Windows.Forms.RadioButton()
        Me.dtpFechaHasta = New System.Windows.Forms.DateTimePicker()
        Me.dtpFEchaDesde = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rbAlbaranes = New System.Windows.Forms.RadioButton()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.txtCodigoCliente = New System.Windows.Forms.TextBox()
        Me.rbCodigoCliente = New System.Windows.Forms.RadioButton()
        Me.rbcliente = New System.Windows.Forms.RadioButton()
        Me.rbFecha = New System.Windows.Forms.RadioButton()
        Me.rbTodos = New System.Windows.Forms.RadioButton()
        Me.cboUsuarios2 = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.BtnExportar = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.btnNuevoPre2 = New System.Windows.Forms.Button()
        Me.btnXML = New System.Windows.Forms.Button()
        Me.btnCerrarPanelGenerarXML = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.panelGenerarXML = New System.Windows.Forms.Panel()
        Me.BtnExaminar = New System.Windows.Forms.Button()
        Me.txtRuta2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnGenerarXML = New System.Windows.Forms.Button()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.dgListadoPresupuestos2 = New System.Windows.Forms.DataGridView()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblUsuarioBloqueo2 = New System.Windows.Forms.Label()
        Me.chkPresupuestosConfirmados2 = New System.Windows.Forms.CheckBox()
        Me.FBD1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.panelGenerarXML.SuspendLayout()
        Me.Panel16.SuspendLayout()
        CType(Me.dgListadoPresupuestos2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnDatos
        '
        Me.BtnDatos.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnDatos.AutoSize = True
        Me.BtnDatos.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnDatos.BackColor = System.Drawing.Color.LightGray
        Me.BtnDatos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDatos.Image = My.Resources.Resources.ver
        Me.BtnDatos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDatos.Location = New System.Drawing.Point(3, 3)
        Me.BtnDatos.Name = "BtnDatos"
        Me.BtnDatos.Size = New System.Drawing.Size(177, 34)
        Me.BtnDatos.TabIndex = 3
        Me.BtnDatos.Text = "&Ver presupuesto"
        Me.BtnDatos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnDatos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnDatos.UseVisualStyleBackColor = False
        Me.BtnDatos.Visible = False
        '
        'btngrabar
        '
        Me.btngrabar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btngrabar.AutoSize = True
        Me.btngrabar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btngrabar.BackColor = System.Drawing.Color.LightGray
        Me.btngrabar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btngrabar.Image = My.Resources.Resources.nuevopedido
        Me.btngrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btngrabar.Location = New System.Drawing.Point(247, 3)
        Me.btngrabar.Name = "btngrabar"
        Me.btngrabar.Size = New System.Drawing.Size(53, 34)
        Me.btngrabar.TabIndex = 2
        Me.btngrabar.Tag = "&Facturar"
        Me.btngrabar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btngrabar, "Facturar Presupuestos")
        Me.btngrabar.UseVisualStyleBackColor = False
        '
        'btnSalir
        '
        Me.btnSalir.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSalir.AutoSize = True
        Me.btnSalir.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSalir.BackColor = System.Drawing.Color.LightGray
        Me.btnSalir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSalir.Image = My.Resources.Resources.Salir
        Me.btnSalir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalir.Location = New System.Drawing.Point(365, 3)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(53, 34)
        Me.btnSalir.TabIndex = 0
        Me.btnSalir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSalir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnSalir, "Cerrar Presupuesto")
        Me.btnSalir.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.LightGray
        Me.GroupBox1.Controls.Add(Me.txtAlbaranes)
        Me.GroupBox1.Controls.Add(Me.txtNumeroPropuesta2)
        Me.GroupBox1.Controls.Add(Me.rbtBuscarNumeroPropuesta2)
        Me.GroupBox1.Controls.Add(Me.txtNumero2)
        Me.GroupBox1.Controls.Add(Me.rbtBuscarNumero2)
        Me.GroupBox1.Controls.Add(Me.txtCodigo2)
        Me.GroupBox1.Controls.Add(Me.rbtBuscarCodigo2)
        Me.GroupBox1.Controls.Add(Me.dtpFechaHasta)
        Me.GroupBox1.Controls.Add(Me.dtpFEchaDesde)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.rbAlbaranes)
        Me.GroupBox1.Controls.Add(Me.txtCliente)
        Me.GroupBox1.Controls.Add(Me.txtCodigoCliente)
        Me.GroupBox1.Controls.Add(Me.rbCodigoCliente)
        Me.GroupBox1.Controls.Add(Me.rbcliente)
        Me.GroupBox1.Controls.Add(Me.rbFecha)
        Me.GroupBox1.Controls.Add(Me.rbTodos)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 350)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1127, 139)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Búsqueda personalizada"
        '
        'txtAlbaranes
        '
        Me.txtAlbaranes.BackColor = System.Drawing.Color.White
        Me.txtAlbaranes.Enabled = False
        Me.txtAlbaranes.Location = New System.Drawing.Point(215, 103)
        Me.txtAlbaranes.Name = "txtAlbaranes"
        Me.txtAlbaranes.Size = New System.Drawing.Size(304, 22)
        Me.txtAlbaranes.TabIndex = 3
        '
        'txtNumeroPropuesta2
        '
        Me.txtNumeroPropuesta2.BackColor = System.Drawing.Color.White
        Me.txtNumeroPropuesta2.Enabled = False
        Me.txtNumeroPropuesta2.Location = New System.Drawing.Point(215, 76)
        Me.txtNumeroPropuesta2.Name = "TxtSerie"
        Me.txtNumeroPropuesta2.Size = New System.Drawing.Size(178, 22)
        Me.txtNumeroPropuesta2.TabIndex = 2
        '
        'rbtBuscarNumeroPropuesta2
        '
        Me.rbtBuscarNumeroPropuesta2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtBuscarNumeroPropuesta2.Location = New System.Drawing.Point(29, 77)
        Me.rbtBuscarNumeroPropuesta2.Name = "RadioButton1"
        Me.rbtBuscarNumeroPropuesta2.Size = New System.Drawing.Size(199, 24)
        Me.rbtBuscarNumeroPropuesta2.TabIndex = 14
        Me.rbtBuscarNumeroPropuesta2.Text = "&Serie"
        '
        'txtNumero2
        '
        Me.txtNumero2.BackColor = System.Drawing.Color.White
        Me.txtNumero2.Enabled = False
        Me.txtNumero2.Location = New System.Drawing.Point(215, 49)
        Me.txtNumero2.Name = "txtNºPedido"
        Me.txtNumero2.Size = New System.Drawing.Size(178, 22)
        Me.txtNumero2.TabIndex = 1
        '
        'rbtBuscarNumero2
        '
        Me.rbtBuscarNumero2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtBuscarNumero2.Location = New System.Drawing.Point(29, 51)
        Me.rbtBuscarNumero2.Name = "rbPedidoAlbaranSerie"
        Me.rbtBuscarNumero2.Size = New System.Drawing.Size(199, 24)
        Me.rbtBuscarNumero2.TabIndex = 12
        Me.rbtBuscarNumero2.Text = "&Nº Presupuesto"
        '
        'txtCodigo2
        '
        Me.txtCodigo2.BackColor = System.Drawing.Color.White
        Me.txtCodigo2.Enabled = False
        Me.txtCodigo2.Location = New System.Drawing.Point(215, 22)
        Me.txtCodigo2.Name = "txtFacturas"
        Me.txtCodigo2.Size = New System.Drawing.Size(178, 22)
        Me.txtCodigo2.TabIndex = 0
        '
        'rbtBuscarCodigo2
        '
        Me.rbtBuscarCodigo2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbtBuscarCodigo2.Location = New System.Drawing.Point(29, 25)
        Me.rbtBuscarCodigo2.Name = "rbFacturas"
        Me.rbtBuscarCodigo2.Size = New System.Drawing.Size(199, 24)
        Me.rbtBuscarCodigo2.TabIndex = 10
        Me.rbtBuscarCodigo2.Text = "&Facturas"
        '
        'dtpFechaHasta
        '
        Me.dtpFechaHasta.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpFechaHasta.CalendarTitleBackColor = System.Drawing.SystemColors.GrayText
        Me.dtpFechaHasta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpFechaHasta.CustomFormat = "dd-MM-yyyy"
        Me.dtpFechaHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaHasta.Location = New System.Drawing.Point(742, 22)
        Me.dtpFechaHasta.Name = "dtpFechaHasta"
        Me.dtpFechaHasta.Size = New System.Drawing.Size(125, 22)
        Me.dtpFechaHasta.TabIndex = 4
        '
        'dtpFEchaDesde
        '
        Me.dtpFEchaDesde.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpFEchaDesde.CalendarTitleBackColor = System.Drawing.SystemColors.GrayText
        Me.dtpFEchaDesde.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpFEchaDesde.CustomFormat = "dd-MM-yyyy"
        Me.dtpFEchaDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFEchaDesde.Location = New System.Drawing.Point(899, 22)
        Me.dtpFEchaDesde.Name = "dtpFEchaDesde"
        Me.dtpFEchaDesde.Size = New System.Drawing.Size(125, 22)
        Me.dtpFEchaDesde.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(704, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Desde:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(875, 28)
        Me.Label7.Name = "Label3"
        Me.Label7.Size = New System.Drawing.Size(20, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Hasta"
        '
        'rbAlbaranes
        '
        Me.rbAlbaranes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbAlbaranes.Location = New System.Drawing.Point(563, 103)
        Me.rbAlbaranes.Name = "rbAlbaranes"
        Me.rbAlbaranes.Size = New System.Drawing.Size(199, 24)
        Me.rbAlbaranes.TabIndex = 5
        Me.rbAlbaranes.Text = "&Códigos Físicos"
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.Color.White
        Me.txtCliente.Enabled = False
        Me.txtCliente.Location = New System.Drawing.Point(742, 74)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(130, 22)
        Me.txtCliente.TabIndex = 7
        '
        'txtCodigoCliente
        '
        Me.txtCodigoCliente.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodigoCliente.Enabled = False
        Me.txtCodigoCliente.Location = New System.Drawing.Point(742, 48)
        Me.txtCodigoCliente.Name = "txtCodigoCliente"
        Me.txtCodigoCliente.Size = New System.Drawing.Size(282, 22)
        Me.txtCodigoCliente.TabIndex = 6
        '
        'rbCodigoCliente
        '
        Me.rbCodigoCliente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbCodigoCliente.Location = New System.Drawing.Point(29, 103)
        Me.rbCodigoCliente.Name = "rbCodigoCliente"
        Me.rbCodigoCliente.Size = New System.Drawing.Size(199, 24)
        Me.rbCodigoCliente.TabIndex = 2
        Me.rbCodigoCliente.Text = "&Código Cliente"
        '
        'rbcliente
        '
        Me.rbcliente.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbcliente.Location = New System.Drawing.Point(563, 49)
        Me.rbcliente.Name = "rbcliente"
        Me.rbcliente.Size = New System.Drawing.Size(140, 24)
        Me.rbcliente.TabIndex = 1
        Me.rbcliente.Text = "C&liente"
        '
        'rbFecha
        '
        Me.rbFecha.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbFecha.Location = New System.Drawing.Point(563, 75)
        Me.rbFecha.Name = "rbFecha"
        Me.rbFecha.Size = New System.Drawing.Size(159, 24)
        Me.rbFecha.TabIndex = 4
        Me.rbFecha.Text = "F&echa"
        '
        'rbTodos
        '
        Me.rbTodos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbTodos.Location = New System.Drawing.Point(563, 23)
        Me.rbTodos.Name = "rbTodos"
        Me.rbTodos.Size = New System.Drawing.Size(150, 24)
        Me.rbTodos.TabIndex = 3
        Me.rbTodos.Text = "&Todos"
        '
        'cboUsuarios2
        '
        Me.cboUsuarios2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUsuarios2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUsuarios2.FormattingEnabled = True
        Me.cboUsuarios2.Location = New System.Drawing.Point(73, 4)
        Me.cboUsuarios2.Name = "cmbfiltroPedidos"
        Me.cboUsuarios2.Size = New System.Drawing.Size(232, 22)
        Me.cboUsuarios2.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Location = New System.Drawing.Point(-5, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1161, 35)
        Me.Panel1.TabIndex = 23
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.LOGOPRIREREX_1_1
        Me.PictureBox2.Location = New System.Drawing.Point(1034, 6)
        Me.PictureBox2.Name = "PictureBox1"
        Me.PictureBox2.Size = New System.Drawing.Size(110, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label5.Location = New System.Drawing.Point(294, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(448, 15)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Exportando datos a Excel"
        Me.Label5.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 6)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(280, 22)
        Me.ProgressBar1.Step = 50
        Me.ProgressBar1.TabIndex = 1
        Me.ProgressBar1.Visible = False
        '
        'BtnExportar
        '
        Me.BtnExportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnExportar.AutoSize = True
        Me.BtnExportar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnExportar.BackColor = System.Drawing.Color.LightGray
        Me.BtnExportar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnExportar.ForeColor = System.Drawing.Color.Black
        Me.BtnExportar.Image = My.Resources.Resources.excel1
        Me.BtnExportar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnExportar.Location = New System.Drawing.Point(3, 502)
        Me.BtnExportar.Name = "BtnExportar"
        Me.BtnExportar.Size = New System.Drawing.Size(53, 34)
        Me.BtnExportar.TabIndex = 3
        Me.BtnExportar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnExportar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtnExportar, "Exportar datos a Excel")
        Me.BtnExportar.UseVisualStyleBackColor = False
        '
        'btnNuevoPre2
        '
        Me.btnNuevoPre2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNuevoPre2.AutoSize = True
        Me.btnNuevoPre2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnNuevoPre2.BackColor = System.Drawing.Color.LightGray
        Me.btnNuevoPre2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNuevoPre2.Image = My.Resources.Resources.Cambiarclave
        Me.btnNuevoPre2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNuevoPre2.Location = New System.Drawing.Point(306, 3)
        Me.btnNuevoPre2.Name = "BtnBtnDatos"
        Me.btnNuevoPre2.Size = New System.Drawing.Size(53, 34)
        Me.btnNuevoPre2.TabIndex = 1
        Me.btnNuevoPre2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNuevoPre2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnNuevoPre2, "Contabilizar Presupuesto")
        Me.btnNuevoPre2.UseVisualStyleBackColor = False
        '
        'btnXML
        '
        Me.btnXML.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnXML.AutoSize = True
        Me.btnXML.BackColor = System.Drawing.Color.LightGray
        Me.btnXML.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnXML.Image = My.Resources.Resources.PDF
        Me.btnXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnXML.Location = New System.Drawing.Point(186, 3)
        Me.btnXML.Name = "btnPdf"
        Me.btnXML.Size = New System.Drawing.Size(55, 34)
        Me.btnXML.TabIndex = 2
        Me.btnXML.Tag = "Imprimir Tickets"
        Me.btnXML.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnXML, "Imprimir Tickets")
        Me.btnXML.UseVisualStyleBackColor = False
        Me.btnXML.Visible = False
        '
        'btnCerrarPanelGenerarXML
        '
        Me.btnCerrarPanelGenerarXML.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrarPanelGenerarXML.BackColor = System.Drawing.Color.Transparent
        Me.btnCerrarPanelGenerarXML.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCerrarPanelGenerarXML.Image = My.Resources.Resources.borrar
        Me.btnCerrarPanelGenerarXML.Location = New System.Drawing.Point(658, 7)
        Me.btnCerrarPanelGenerarXML.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCerrarPanelGenerarXML.Name = "BtnModificar"
        Me.btnCerrarPanelGenerarXML.Size = New System.Drawing.Size(17, 17)
        Me.btnCerrarPanelGenerarXML.TabIndex = 5053
        Me.ToolTip1.SetToolTip(Me.btnCerrarPanelGenerarXML, "Eliminar Presupuesto")
        Me.btnCerrarPanelGenerarXML.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.panelGenerarXML)
        Me.Panel2.Controls.Add(Me.dgListadoPresupuestos2)
        Me.Panel2.Location = New System.Drawing.Point(5, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1135, 421)
        Me.Panel2.TabIndex = 25
        '
        'panelGenerarXML
        '
        Me.panelGenerarXML.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelGenerarXML.BackColor = System.Drawing.Color.Silver
        Me.panelGenerarXML.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelGenerarXML.Controls.Add(Me.BtnExaminar)
        Me.panelGenerarXML.Controls.Add(Me.txtRuta2)
        Me.panelGenerarXML.Controls.Add(Me.Label3)
        Me.panelGenerarXML.Controls.Add(Me.btnGenerarXML)
        Me.panelGenerarXML.Controls.Add(Me.Panel16)
        Me.panelGenerarXML.Location = New System.Drawing.Point(238, 103)
        Me.panelGenerarXML.Name = "Panel3"
        Me.panelGenerarXML.Size = New System.Drawing.Size(671, 110)
        Me.panelGenerarXML.TabIndex = 60
        Me.panelGenerarXML.Visible = False
        '
        'BtnExaminar
        '
        Me.BtnExaminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExaminar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnExaminar.Location = New System.Drawing.Point(620, 38)
        Me.BtnExaminar.Name = "btnbuscar"
        Me.BtnExaminar.Size = New System.Drawing.Size(43, 25)
        Me.BtnExaminar.TabIndex = 61
        Me.BtnExaminar.Text = "&Buscar"
        Me.BtnExaminar.UseVisualStyleBackColor = True
        '
        'txtRuta2
        '
        Me.txtRuta2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRuta2.Location = New System.Drawing.Point(81, 40)
        Me.txtRuta2.Name = "TextBox1"
        Me.txtRuta2.Size = New System.Drawing.Size(537, 22)
        Me.txtRuta2.TabIndex = 60
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 45)
        Me.Label3.Name = "Label8"
        Me.Label3.Size = New System.Drawing.Size(65, 14)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Búsqueda:"
        '
        'btnGenerarXML
        '
        Me.btnGenerarXML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerarXML.AutoSize = True
        Me.btnGenerarXML.BackColor = System.Drawing.Color.Silver
        Me.btnGenerarXML.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGenerarXML.Enabled = False
        Me.btnGenerarXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerarXML.Location = New System.Drawing.Point(553, 69)
        Me.btnGenerarXML.Name = "Button1"
        Me.btnGenerarXML.Size = New System.Drawing.Size(110, 34)
        Me.btnGenerarXML.TabIndex = 58
        Me.btnGenerarXML.Text = "Cerrar"
        Me.btnGenerarXML.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnGenerarXML.UseVisualStyleBackColor = False
        '
        'Panel16
        '
        Me.Panel16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel16.BackColor = System.Drawing.Color.White
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel16.Controls.Add(Me.btnCerrarPanelGenerarXML)
        Me.Panel16.Controls.Add(Me.Label18)
        Me.Panel16.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.Panel16.Location = New System.Drawing.Point(-8, -7)
        Me.Panel16.Name = "Panel4"
        Me.Panel16.Size = New System.Drawing.Size(681, 36)
        Me.Panel16.TabIndex = 57
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(9, 11)
        Me.Label18.Name = "Label1"
        Me.Label18.Size = New System.Drawing.Size(84, 14)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Presupuesto"
        '
        'dgListadoPresupuestos2
        '
        Me.dgListadoPresupuestos2.AllowUserToAddRows = False
        Me.dgListadoPresupuestos2.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.SteelBlue
        Me.dgListadoPresupuestos2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgListadoPresupuestos2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgListadoPresupuestos2.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgListadoPresupuestos2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgListadoPresupuestos2.Location = New System.Drawing.Point(0, 0)
        Me.dgListadoPresupuestos2.Name = "dgvLista"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgListadoPresupuestos2.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgListadoPresupuestos2.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgListadoPresupuestos2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgListadoPresupuestos2.ShowCellErrors = False
        Me.dgListadoPresupuestos2.ShowEditingIcon = False
        Me.dgListadoPresupuestos2.ShowRowErrors = False
        Me.dgListadoPresupuestos2.Size = New System.Drawing.Size(1135, 421)
        Me.dgListadoPresupuestos2.TabIndex = 57
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.btnSalir)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnNuevoPre2)
        Me.FlowLayoutPanel1.Controls.Add(Me.btngrabar)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnXML)
        Me.FlowLayoutPanel1.Controls.Add(Me.BtnDatos)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(721, 500)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(421, 40)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'lblUsuarioBloqueo2
        '
        Me.lblUsuarioBloqueo2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUsuarioBloqueo2.ForeColor = System.Drawing.Color.Firebrick
        Me.lblUsuarioBloqueo2.Location = New System.Drawing.Point(68, 510)
        Me.lblUsuarioBloqueo2.Name = "Label2"
        Me.lblUsuarioBloqueo2.Size = New System.Drawing.Size(508, 19)
        Me.lblUsuarioBloqueo2.TabIndex = 56
        '
        'chkPresupuestosConfirmados2
        '
        Me.chkPresupuestosConfirmados2.AutoSize = True
        Me.chkPresupuestosConfirmados2.Location = New System.Drawing.Point(5, 48)
        Me.chkPresupuestosConfirmados2.Name = "chkBotonera"
        Me.chkPresupuestosConfirmados2.Size = New System.Drawing.Size(193, 18)
        Me.chkPresupuestosConfirmados2.TabIndex = 0
        Me.chkPresupuestosConfirmados2.Text = "Mostrar botones de manipulación"
        Me.chkPresupuestosConfirmados2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 14)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "Ir a página:"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.Controls.Add(Me.cboUsuarios2)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Location = New System.Drawing.Point(835, 36)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(309, 29)
        Me.Panel5.TabIndex = 58
        Me.Panel5.Visible = False
        '
        'frmListadoPresupuestos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1145, 546)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.chkPresupuestosConfirmados2)
        Me.Controls.Add(Me.lblUsuarioBloqueo2)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.BtnExportar)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(2000, 1200)
        Me.MinimumSize = New System.Drawing.Size(1000, 584)
        Me.Name = "frmListadoPresupuestos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Listados de Presupuestos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.panelGenerarXML.ResumeLayout(False)
        Me.panelGenerarXML.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        CType(Me.dgListadoPresupuestos2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
