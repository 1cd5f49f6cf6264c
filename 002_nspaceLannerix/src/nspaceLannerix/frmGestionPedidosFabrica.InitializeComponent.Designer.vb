Namespace nspaceLannerix
Partial Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGestionPedidosFabrica))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TxtImportePed = New System.Windows.Forms.TextBox()
        Me.TxtNumPed = New System.Windows.Forms.TextBox()
        Me.TxtFechaPed = New System.Windows.Forms.TextBox()
        Me.TxtObs = New System.Windows.Forms.TextBox()
        Me.TxtComercial = New System.Windows.Forms.TextBox()
        Me.TxtCliente = New System.Windows.Forms.TextBox()
        Me.TxtResumen = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblComercial = New System.Windows.Forms.Label()
        Me.LblCliente = New System.Windows.Forms.Label()
        Me.LblObs = New System.Windows.Forms.Label()
        Me.LblResumen = New System.Windows.Forms.Label()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.BtnCerrar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnEmails = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnBorrarSubPedidos = New System.Windows.Forms.Button()
        Me.BtnDuplicarPedido = New System.Windows.Forms.Button()
        Me.TxtNumeroCopias = New System.Windows.Forms.NumericUpDown()
        Me.LstSubPedidosFabrica = New System.Windows.Forms.ListBox()
        Me.TxtCompromiso = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtRefPed = New System.Windows.Forms.TextBox()
        Me.PanelPedidoCerrado = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ChkCerrarPedido = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.AnadirNuevoElementoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableCabeceraLineasDetalle = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.BtnBorrarSeleccionadas = New System.Windows.Forms.Button()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.BtnBajarLineaDetalle = New System.Windows.Forms.Button()
        Me.BtnSubirLineaDetalle = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me._components)
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TxtNumeroCopias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPedidoCerrado.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Location = New System.Drawing.Point(-6, -6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1020, 40)
        Me.Panel1.TabIndex = 55
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = Global.My.Resources.Resources.hoja_cerrar
        Me.PictureBox2.Location = New System.Drawing.Point(898, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(110, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'TxtImportePed
        '
        Me.TxtImportePed.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtImportePed.BackColor = System.Drawing.Color.LightGray
        Me.TxtImportePed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtImportePed.Location = New System.Drawing.Point(897, 233)
        Me.TxtImportePed.MaxLength = 5
        Me.TxtImportePed.Name = "TxtImportePed"
        Me.TxtImportePed.ReadOnly = True
        Me.TxtImportePed.Size = New System.Drawing.Size(96, 21)
        Me.TxtImportePed.TabIndex = 86
        Me.TxtImportePed.Text = "0,00"
        Me.TxtImportePed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNumPed
        '
        Me.TxtNumPed.BackColor = System.Drawing.Color.LightGray
        Me.TxtNumPed.Location = New System.Drawing.Point(116, 5)
        Me.TxtNumPed.Name = "TxtNumPed"
        Me.TxtNumPed.ReadOnly = True
        Me.TxtNumPed.Size = New System.Drawing.Size(135, 22)
        Me.TxtNumPed.TabIndex = 57
        Me.TxtNumPed.TabStop = False
        '
        'TxtFechaPed
        '
        Me.TxtFechaPed.BackColor = System.Drawing.Color.LightGray
        Me.TxtFechaPed.Location = New System.Drawing.Point(362, 5)
        Me.TxtFechaPed.Name = "TxtFechaPed"
        Me.TxtFechaPed.ReadOnly = True
        Me.TxtFechaPed.Size = New System.Drawing.Size(108, 22)
        Me.TxtFechaPed.TabIndex = 81
        Me.TxtFechaPed.TabStop = False
        '
        'TxtObs
        '
        Me.TxtObs.AcceptsReturn = True
        Me.TxtObs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtObs.Location = New System.Drawing.Point(5, 279)
        Me.TxtObs.MaxLength = 400
        Me.TxtObs.Multiline = True
        Me.TxtObs.Name = "TxtObs"
        Me.TxtObs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtObs.Size = New System.Drawing.Size(991, 39)
        Me.TxtObs.TabIndex = 3
        '
        'TxtComercial
        '
        Me.TxtComercial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtComercial.BackColor = System.Drawing.Color.LightGray
        Me.TxtComercial.Location = New System.Drawing.Point(116, 158)
        Me.TxtComercial.Name = "TxtComercial"
        Me.TxtComercial.ReadOnly = True
        Me.TxtComercial.Size = New System.Drawing.Size(660, 22)
        Me.TxtComercial.TabIndex = 70
        '
        'TxtCliente
        '
        Me.TxtCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCliente.BackColor = System.Drawing.Color.LightGray
        Me.TxtCliente.Location = New System.Drawing.Point(116, 133)
        Me.TxtCliente.Name = "TxtCliente"
        Me.TxtCliente.ReadOnly = True
        Me.TxtCliente.Size = New System.Drawing.Size(660, 22)
        Me.TxtCliente.TabIndex = 60
        '
        'TxtResumen
        '
        Me.TxtResumen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtResumen.Location = New System.Drawing.Point(116, 208)
        Me.TxtResumen.MaxLength = 300
        Me.TxtResumen.Multiline = True
        Me.TxtResumen.Name = "TxtResumen"
        Me.TxtResumen.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtResumen.Size = New System.Drawing.Size(660, 45)
        Me.TxtResumen.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label10.Location = New System.Drawing.Point(786, 234)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(130, 24)
        Me.Label10.TabIndex = 89
        Me.Label10.Text = "Total Pedido (€)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Location = New System.Drawing.Point(4, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 14)
        Me.Label5.TabIndex = 84
        Me.Label5.Text = "Razón Social"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(237, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 24)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = "Fecha Envío"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblComercial
        '
        Me.LblComercial.AutoSize = True
        Me.LblComercial.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblComercial.Location = New System.Drawing.Point(4, 164)
        Me.LblComercial.Name = "LblComercial"
        Me.LblComercial.Size = New System.Drawing.Size(68, 14)
        Me.LblComercial.TabIndex = 77
        Me.LblComercial.Text = "Forma Entera"
        Me.LblComercial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCliente
        '
        Me.LblCliente.AutoSize = True
        Me.LblCliente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblCliente.Location = New System.Drawing.Point(4, 140)
        Me.LblCliente.Name = "LblCliente"
        Me.LblCliente.Size = New System.Drawing.Size(51, 14)
        Me.LblCliente.TabIndex = 74
        Me.LblCliente.Text = "Telefono"
        Me.LblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblObs
        '
        Me.LblObs.AutoSize = True
        Me.LblObs.Location = New System.Drawing.Point(3, 262)
        Me.LblObs.Name = "LblObs"
        Me.LblObs.Size = New System.Drawing.Size(228, 14)
        Me.LblObs.TabIndex = 72
        Me.LblObs.Text = "Observaciones del Pedido (estado del pedido)"
        Me.LblObs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblResumen
        '
        Me.LblResumen.AutoSize = True
        Me.LblResumen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblResumen.Location = New System.Drawing.Point(4, 209)
        Me.LblResumen.Name = "LblResumen"
        Me.LblResumen.Size = New System.Drawing.Size(65, 14)
        Me.LblResumen.TabIndex = 65
        Me.LblResumen.Text = "Dir. Entrega"
        Me.LblResumen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnImprimir
        '
        Me.BtnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnImprimir.AutoSize = True
        Me.BtnImprimir.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnImprimir.BackColor = System.Drawing.Color.LightGray
        Me.BtnImprimir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImprimir.Image = Global.My.Resources.Resources.email_normal1
        Me.BtnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnImprimir.Location = New System.Drawing.Point(155, 3)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(53, 34)
        Me.BtnImprimir.TabIndex = 97
        Me.BtnImprimir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnImprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtnImprimir, "Añade la descripción en una nueva entrada de Historico")
        Me.BtnImprimir.UseVisualStyleBackColor = False
        '
        'BtnCerrar
        '
        Me.BtnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCerrar.AutoSize = True
        Me.BtnCerrar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnCerrar.BackColor = System.Drawing.Color.LightGray
        Me.BtnCerrar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCerrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCerrar.Image = Global.My.Resources.Resources.cancel
        Me.BtnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCerrar.Location = New System.Drawing.Point(950, 621)
        Me.BtnCerrar.Name = "BtnCerrar"
        Me.BtnCerrar.Size = New System.Drawing.Size(53, 34)
        Me.BtnCerrar.TabIndex = 98
        Me.BtnCerrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnCerrar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtnCerrar, "Borrar Línea")
        Me.BtnCerrar.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1, 320)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 14)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Artículos del Pedido"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnEmails
        '
        Me.BtnEmails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnEmails.AutoSize = True
        Me.BtnEmails.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnEmails.BackColor = System.Drawing.Color.LightGray
        Me.BtnEmails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnEmails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnEmails.Image = Global.My.Resources.Resources.bullet_go
        Me.BtnEmails.Location = New System.Drawing.Point(3, 3)
        Me.BtnEmails.Name = "BtnEmails"
        Me.BtnEmails.Size = New System.Drawing.Size(146, 34)
        Me.BtnEmails.TabIndex = 97
        Me.BtnEmails.Text = "Pasar A Tramitación Y Fabricar"
        Me.BtnEmails.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEmails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnEmails.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(979, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 24)
        Me.Label3.TabIndex = 101
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.LightGray
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.LstSubPedidosFabrica)
        Me.Panel3.Controls.Add(Me.TxtResumen)
        Me.Panel3.Controls.Add(Me.TxtCompromiso)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.TxtRefPed)
        Me.Panel3.Controls.Add(Me.TxtFechaPed)
        Me.Panel3.Controls.Add(Me.TxtCliente)
        Me.Panel3.Controls.Add(Me.TxtNumPed)
        Me.Panel3.Controls.Add(Me.TxtComercial)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.TxtObs)
        Me.Panel3.Controls.Add(Me.PanelPedidoCerrado)
        Me.Panel3.Controls.Add(Me.TxtImportePed)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.LblResumen)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.LblObs)
        Me.Panel3.Controls.Add(Me.LblCliente)
        Me.Panel3.Controls.Add(Me.LblComercial)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Location = New System.Drawing.Point(4, 36)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1003, 338)
        Me.Panel3.TabIndex = 104
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnBorrarSubPedidos)
        Me.GroupBox1.Controls.Add(Me.BtnDuplicarPedido)
        Me.GroupBox1.Controls.Add(Me.TxtNumeroCopias)
        Me.GroupBox1.Location = New System.Drawing.Point(476, 68)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(167, 62)
        Me.GroupBox1.TabIndex = 113
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gestión Historico"
        '
        'BtnBorrarSubPedidos
        '
        Me.BtnBorrarSubPedidos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnBorrarSubPedidos.BackColor = System.Drawing.Color.LightGray
        Me.BtnBorrarSubPedidos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBorrarSubPedidos.Enabled = False
        Me.BtnBorrarSubPedidos.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.BtnBorrarSubPedidos.Image = Global.My.Resources.Resources.Edit
        Me.BtnBorrarSubPedidos.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BtnBorrarSubPedidos.Location = New System.Drawing.Point(108, 23)
        Me.BtnBorrarSubPedidos.Name = "BtnBorrarSubPedidos"
        Me.BtnBorrarSubPedidos.Size = New System.Drawing.Size(53, 34)
        Me.BtnBorrarSubPedidos.TabIndex = 113
        Me.ToolTip1.SetToolTip(Me.BtnBorrarSubPedidos, "Llevard esta entrada al Cuadro de Detalle del Historico")
        Me.BtnBorrarSubPedidos.UseVisualStyleBackColor = False
        '
        'BtnDuplicarPedido
        '
        Me.BtnDuplicarPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDuplicarPedido.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnDuplicarPedido.BackColor = System.Drawing.Color.LightGray
        Me.BtnDuplicarPedido.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDuplicarPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDuplicarPedido.Image = Global.My.Resources.Resources.Ok
        Me.BtnDuplicarPedido.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDuplicarPedido.Location = New System.Drawing.Point(54, 23)
        Me.BtnDuplicarPedido.Name = "BtnDuplicarPedido"
        Me.BtnDuplicarPedido.Size = New System.Drawing.Size(53, 34)
        Me.BtnDuplicarPedido.TabIndex = 112
        Me.BtnDuplicarPedido.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnDuplicarPedido.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtnDuplicarPedido, "Actualizar la Entrada de Historico seleccionada en nueva entrada de Historico, a " & _
                "partir de fecha")
        Me.BtnDuplicarPedido.UseVisualStyleBackColor = False
        '
        'TxtNumeroCopias
        '
        Me.TxtNumeroCopias.Location = New System.Drawing.Point(10, 29)
        Me.TxtNumeroCopias.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.TxtNumeroCopias.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TxtNumeroCopias.Name = "TxtNumeroCopias"
        Me.TxtNumeroCopias.ReadOnly = True
        Me.TxtNumeroCopias.Size = New System.Drawing.Size(40, 22)
        Me.TxtNumeroCopias.TabIndex = 111
        Me.ToolTip1.SetToolTip(Me.TxtNumeroCopias, "Número de linea seleccionada en Historico")
        Me.TxtNumeroCopias.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LstSubPedidosFabrica
        '
        Me.LstSubPedidosFabrica.FormattingEnabled = True
        Me.LstSubPedidosFabrica.ItemHeight = 14
        Me.LstSubPedidosFabrica.Location = New System.Drawing.Point(116, 56)
        Me.LstSubPedidosFabrica.Name = "LstSubPedidosFabrica"
        Me.LstSubPedidosFabrica.Size = New System.Drawing.Size(354, 74)
        Me.LstSubPedidosFabrica.TabIndex = 110
        '
        'TxtCompromiso
        '
        Me.TxtCompromiso.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCompromiso.BackColor = System.Drawing.Color.White
        Me.TxtCompromiso.Location = New System.Drawing.Point(116, 183)
        Me.TxtCompromiso.MaxLength = 100
        Me.TxtCompromiso.Name = "TxtCompromiso"
        Me.TxtCompromiso.Size = New System.Drawing.Size(660, 22)
        Me.TxtCompromiso.TabIndex = 109
        Me.TxtCompromiso.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Location = New System.Drawing.Point(4, 187)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 14)
        Me.Label11.TabIndex = 108
        Me.Label11.Text = "Entrada Historico"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Location = New System.Drawing.Point(4, 37)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 14)
        Me.Label12.TabIndex = 107
        Me.Label12.Text = "Aqui / Obra / Fab:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtRefPed
        '
        Me.TxtRefPed.BackColor = System.Drawing.Color.White
        Me.TxtRefPed.Location = New System.Drawing.Point(116, 30)
        Me.TxtRefPed.MaxLength = 50
        Me.TxtRefPed.Name = "TxtRefPed"
        Me.TxtRefPed.Size = New System.Drawing.Size(354, 22)
        Me.TxtRefPed.TabIndex = 0
        Me.TxtRefPed.TabStop = False
        '
        'PanelPedidoCerrado
        '
        Me.PanelPedidoCerrado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelPedidoCerrado.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelPedidoCerrado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPedidoCerrado.Controls.Add(Me.Label6)
        Me.PanelPedidoCerrado.Controls.Add(Me.PictureBox1)
        Me.PanelPedidoCerrado.Cursor = System.Windows.Forms.Cursors.Help
        Me.PanelPedidoCerrado.Location = New System.Drawing.Point(862, 3)
        Me.PanelPedidoCerrado.Name = "PanelPedidoCerrado"
        Me.PanelPedidoCerrado.Size = New System.Drawing.Size(134, 59)
        Me.PanelPedidoCerrado.TabIndex = 103
        Me.PanelPedidoCerrado.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(60, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 26)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Aviso"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.My.Resources.Resources.cartera
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 53)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ChkCerrarPedido
        '
        Me.ChkCerrarPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkCerrarPedido.AutoSize = True
        Me.ChkCerrarPedido.Location = New System.Drawing.Point(559, 638)
        Me.ChkCerrarPedido.Name = "ChkCerrarPedido"
        Me.ChkCerrarPedido.Size = New System.Drawing.Size(171, 18)
        Me.ChkCerrarPedido.TabIndex = 0
        Me.ChkCerrarPedido.Text = "Fabrica Factura Total Pagada"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.AutoSize = True
        Me.Panel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel4.Controls.Add(Me.BtnImprimir)
        Me.Panel4.Controls.Add(Me.BtnEmails)
        Me.Panel4.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.Panel4.Location = New System.Drawing.Point(738, 619)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(211, 40)
        Me.Panel4.TabIndex = 106
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.AutoScroll = True
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Panel5.Controls.Add(Me.TableCabeceraLineasDetalle)
        Me.Panel5.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel5.Location = New System.Drawing.Point(44, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(956, 233)
        Me.Panel5.TabIndex = 107
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnadirNuevoElementoToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(199, 26)
        '
        'AnadirNuevoElementoToolStripMenuItem
        '
        Me.AnadirNuevoElementoToolStripMenuItem.Name = "AnadirNuevoElementoToolStripMenuItem"
        Me.AnadirNuevoElementoToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AnadirNuevoElementoToolStripMenuItem.Text = "Pegar fila portapapeles"
        '
        'TableCabeceraLineasDetalle
        '
        Me.TableCabeceraLineasDetalle.AutoSize = True
        Me.TableCabeceraLineasDetalle.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableCabeceraLineasDetalle.ColumnCount = 1
        Me.TableCabeceraLineasDetalle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableCabeceraLineasDetalle.Location = New System.Drawing.Point(10, 12)
        Me.TableCabeceraLineasDetalle.Margin = New System.Windows.Forms.Padding(0)
        Me.TableCabeceraLineasDetalle.Name = "TableCabeceraLineasDetalle"
        Me.TableCabeceraLineasDetalle.RowCount = 1
        Me.TableCabeceraLineasDetalle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableCabeceraLineasDetalle.Size = New System.Drawing.Size(0, 0)
        Me.TableCabeceraLineasDetalle.TabIndex = 61
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(10, 34)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(0, 0)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'BtnBorrarSeleccionadas
        '
        Me.BtnBorrarSeleccionadas.BackColor = System.Drawing.Color.White
        Me.BtnBorrarSeleccionadas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBorrarSeleccionadas.Enabled = False
        Me.BtnBorrarSeleccionadas.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.BtnBorrarSeleccionadas.Image = Global.My.Resources.Resources.Add
        Me.BtnBorrarSeleccionadas.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BtnBorrarSeleccionadas.Location = New System.Drawing.Point(4, 46)
        Me.BtnBorrarSeleccionadas.Name = "BtnBorrarSeleccionadas"
        Me.BtnBorrarSeleccionadas.Size = New System.Drawing.Size(37, 34)
        Me.BtnBorrarSeleccionadas.TabIndex = 108
        Me.ToolTip1.SetToolTip(Me.BtnBorrarSeleccionadas, "Añade una nueva línea de artículos")
        Me.BtnBorrarSeleccionadas.UseVisualStyleBackColor = False
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.Controls.Add(Me.BtnBajarLineaDetalle)
        Me.Panel10.Controls.Add(Me.BtnSubirLineaDetalle)
        Me.Panel10.Controls.Add(Me.BtnBorrarSeleccionadas)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(49, 235)
        Me.Panel10.TabIndex = 109
        '
        'BtnBajarLineaDetalle
        '
        Me.BtnBajarLineaDetalle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBajarLineaDetalle.Enabled = False
        Me.BtnBajarLineaDetalle.Image = Global.My.Resources.Resources.globe
        Me.BtnBajarLineaDetalle.Location = New System.Drawing.Point(4, 24)
        Me.BtnBajarLineaDetalle.Name = "BtnBajarLineaDetalle"
        Me.BtnBajarLineaDetalle.Size = New System.Drawing.Size(37, 20)
        Me.BtnBajarLineaDetalle.TabIndex = 70
        Me.BtnBajarLineaDetalle.UseVisualStyleBackColor = True
        Me.BtnBajarLineaDetalle.Visible = False
        '
        'BtnSubirLineaDetalle
        '
        Me.BtnSubirLineaDetalle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSubirLineaDetalle.Enabled = False
        Me.BtnSubirLineaDetalle.Image = Global.My.Resources.Resources._1327164567_check_1
        Me.BtnSubirLineaDetalle.Location = New System.Drawing.Point(4, 3)
        Me.BtnSubirLineaDetalle.Name = "BtnSubirLineaDetalle"
        Me.BtnSubirLineaDetalle.Size = New System.Drawing.Size(37, 20)
        Me.BtnSubirLineaDetalle.TabIndex = 69
        Me.BtnSubirLineaDetalle.UseVisualStyleBackColor = True
        Me.BtnSubirLineaDetalle.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Location = New System.Drawing.Point(5, 373)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1003, 237)
        Me.Panel2.TabIndex = 110
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "bullet_red.ico")
        '
        'frmGestionPedidosFabrica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1008, 662)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ChkCerrarPedido)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.BtnCerrar)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1024, 700)
        Me.Name = "frmGestionPedidosFabrica"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pedidos"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.TxtNumeroCopias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPedidoCerrado.ResumeLayout(False)
        Me.PanelPedidoCerrado.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
