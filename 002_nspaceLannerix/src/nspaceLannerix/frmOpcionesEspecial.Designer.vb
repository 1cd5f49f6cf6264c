Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpcionesEspecial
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpcionesEspecial))
        Me.BtnActualizar = New System.Windows.Forms.Button
        Me.ChkEspecialAncho = New System.Windows.Forms.CheckBox
        Me.ChkEspecialAlto = New System.Windows.Forms.CheckBox
        Me.ChkEspecialFondo = New System.Windows.Forms.CheckBox
        Me.TxtIncEspAncho = New System.Windows.Forms.TextBox
        Me.TxtIncEspAlto = New System.Windows.Forms.TextBox
        Me.TxtIncEspFondo = New System.Windows.Forms.TextBox
        Me.PanelEspecialAlto = New System.Windows.Forms.Panel
        Me.LblMonedaIncAlto = New System.Windows.Forms.Label
        Me.LblPrecioIncAlto = New System.Windows.Forms.Label
        Me.CboOperacionAlto = New System.Windows.Forms.ComboBox
        Me.LblTextoAlto = New System.Windows.Forms.Label
        Me.LblCabeceraAlto = New System.Windows.Forms.Label
        Me.PanelCabecera = New System.Windows.Forms.Panel
        Me.PanelDetalleAlto = New System.Windows.Forms.Panel
        Me.PanelEspecialAncho = New System.Windows.Forms.Panel
        Me.LblMonedaIncAncho = New System.Windows.Forms.Label
        Me.LblPrecioIncAncho = New System.Windows.Forms.Label
        Me.CboOperacionAncho = New System.Windows.Forms.ComboBox
        Me.LblTextoAncho = New System.Windows.Forms.Label
        Me.LblDetalleAncho = New System.Windows.Forms.Label
        Me.PanelDetalleFondo = New System.Windows.Forms.Panel
        Me.PanelEspecialFondo = New System.Windows.Forms.Panel
        Me.LblMonedaIncFondo = New System.Windows.Forms.Label
        Me.LblPrecioIncFondo = New System.Windows.Forms.Label
        Me.CboOperacionFondo = New System.Windows.Forms.ComboBox
        Me.LblTextoFondo = New System.Windows.Forms.Label
        Me.LblDetalleFondo = New System.Windows.Forms.Label
        Me.LblIncTotal = New System.Windows.Forms.Label
        Me.ChkEspecialPersonal = New System.Windows.Forms.CheckBox
        Me.PanelDetallePersonal = New System.Windows.Forms.Panel
        Me.PanelEspecialPersonal = New System.Windows.Forms.Panel
        Me.LblPrecioIncPersonal = New System.Windows.Forms.Label
        Me.LblMonedaIncPersonal = New System.Windows.Forms.Label
        Me.TxtResEspecialPersonal = New System.Windows.Forms.TextBox
        Me.TxtIncEspPersonal = New System.Windows.Forms.TextBox
        Me.LblTextoPersonal = New System.Windows.Forms.Label
        Me.CboOperacionPersonal = New System.Windows.Forms.ComboBox
        Me.LblOperacionPersonal = New System.Windows.Forms.Label
        Me.LblTotalSinInc = New System.Windows.Forms.Label
        Me.LblDetallePersonal = New System.Windows.Forms.Label
        Me.LblUnidadPersonal = New System.Windows.Forms.Label
        Me.ToolTipAyuda = New System.Windows.Forms.ToolTip(Me.components)
        Me.LblSeparadorAncho = New System.Windows.Forms.Label
        Me.LblSeparadorFondo = New System.Windows.Forms.Label
        Me.PanelEspecialAlto.SuspendLayout()
        Me.PanelCabecera.SuspendLayout()
        Me.PanelDetalleAlto.SuspendLayout()
        Me.PanelEspecialAncho.SuspendLayout()
        Me.PanelDetalleFondo.SuspendLayout()
        Me.PanelEspecialFondo.SuspendLayout()
        Me.PanelDetallePersonal.SuspendLayout()
        Me.PanelEspecialPersonal.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnActualizar
        '
        Me.BtnActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnActualizar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnActualizar.BackColor = System.Drawing.Color.LightGray
        Me.BtnActualizar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnActualizar.Image = My.Resources.Resources.actualizar_16x16
        Me.BtnActualizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnActualizar.Location = New System.Drawing.Point(495, 231)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Size = New System.Drawing.Size(48, 34)
        Me.BtnActualizar.TabIndex = 7
        Me.BtnActualizar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnActualizar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipAyuda.SetToolTip(Me.BtnActualizar, "Actualizar")
        Me.BtnActualizar.UseVisualStyleBackColor = False
        '
        'ChkEspecialAncho
        '
        Me.ChkEspecialAncho.AutoSize = True
        Me.ChkEspecialAncho.Location = New System.Drawing.Point(3, 13)
        Me.ChkEspecialAncho.Name = "ChkEspecialAncho"
        Me.ChkEspecialAncho.Size = New System.Drawing.Size(15, 14)
        Me.ChkEspecialAncho.TabIndex = 1
        Me.ChkEspecialAncho.UseVisualStyleBackColor = True
        '
        'ChkEspecialAlto
        '
        Me.ChkEspecialAlto.AutoSize = True
        Me.ChkEspecialAlto.Location = New System.Drawing.Point(3, 14)
        Me.ChkEspecialAlto.Name = "ChkEspecialAlto"
        Me.ChkEspecialAlto.Size = New System.Drawing.Size(15, 14)
        Me.ChkEspecialAlto.TabIndex = 0
        Me.ChkEspecialAlto.UseVisualStyleBackColor = True
        '
        'ChkEspecialFondo
        '
        Me.ChkEspecialFondo.AutoSize = True
        Me.ChkEspecialFondo.Location = New System.Drawing.Point(3, 14)
        Me.ChkEspecialFondo.Name = "ChkEspecialFondo"
        Me.ChkEspecialFondo.Size = New System.Drawing.Size(15, 14)
        Me.ChkEspecialFondo.TabIndex = 0
        Me.ChkEspecialFondo.UseVisualStyleBackColor = True
        '
        'TxtIncEspAncho
        '
        Me.TxtIncEspAncho.Location = New System.Drawing.Point(206, 4)
        Me.TxtIncEspAncho.Name = "TxtIncEspAncho"
        Me.TxtIncEspAncho.Size = New System.Drawing.Size(67, 22)
        Me.TxtIncEspAncho.TabIndex = 12
        '
        'TxtIncEspAlto
        '
        Me.TxtIncEspAlto.Location = New System.Drawing.Point(206, 4)
        Me.TxtIncEspAlto.Name = "TxtIncEspAlto"
        Me.TxtIncEspAlto.Size = New System.Drawing.Size(67, 22)
        Me.TxtIncEspAlto.TabIndex = 13
        '
        'TxtIncEspFondo
        '
        Me.TxtIncEspFondo.Location = New System.Drawing.Point(206, 4)
        Me.TxtIncEspFondo.Name = "TxtIncEspFondo"
        Me.TxtIncEspFondo.Size = New System.Drawing.Size(67, 22)
        Me.TxtIncEspFondo.TabIndex = 14
        '
        'PanelEspecialAlto
        '
        Me.PanelEspecialAlto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEspecialAlto.Controls.Add(Me.LblMonedaIncAlto)
        Me.PanelEspecialAlto.Controls.Add(Me.LblPrecioIncAlto)
        Me.PanelEspecialAlto.Controls.Add(Me.TxtIncEspAlto)
        Me.PanelEspecialAlto.Controls.Add(Me.CboOperacionAlto)
        Me.PanelEspecialAlto.Controls.Add(Me.LblTextoAlto)
        Me.PanelEspecialAlto.Controls.Add(Me.LblCabeceraAlto)
        Me.PanelEspecialAlto.Enabled = False
        Me.PanelEspecialAlto.Location = New System.Drawing.Point(19, 3)
        Me.PanelEspecialAlto.Name = "PanelEspecialAlto"
        Me.PanelEspecialAlto.Size = New System.Drawing.Size(518, 30)
        Me.PanelEspecialAlto.TabIndex = 1
        '
        'LblMonedaIncAlto
        '
        Me.LblMonedaIncAlto.AutoSize = True
        Me.LblMonedaIncAlto.Location = New System.Drawing.Point(503, 9)
        Me.LblMonedaIncAlto.Name = "LblMonedaIncAlto"
        Me.LblMonedaIncAlto.Size = New System.Drawing.Size(15, 14)
        Me.LblMonedaIncAlto.TabIndex = 27
        Me.LblMonedaIncAlto.Text = "€"
        Me.LblMonedaIncAlto.Visible = False
        '
        'LblPrecioIncAlto
        '
        Me.LblPrecioIncAlto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPrecioIncAlto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPrecioIncAlto.Location = New System.Drawing.Point(400, 10)
        Me.LblPrecioIncAlto.Name = "LblPrecioIncAlto"
        Me.LblPrecioIncAlto.Size = New System.Drawing.Size(104, 14)
        Me.LblPrecioIncAlto.TabIndex = 20
        Me.LblPrecioIncAlto.Text = "Incremento total"
        Me.LblPrecioIncAlto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboOperacionAlto
        '
        Me.CboOperacionAlto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOperacionAlto.FormattingEnabled = True
        Me.CboOperacionAlto.Items.AddRange(New Object() {"+", "*"})
        Me.CboOperacionAlto.Location = New System.Drawing.Point(353, 4)
        Me.CboOperacionAlto.Name = "CboOperacionAlto"
        Me.CboOperacionAlto.Size = New System.Drawing.Size(41, 22)
        Me.CboOperacionAlto.TabIndex = 18
        '
        'LblTextoAlto
        '
        Me.LblTextoAlto.AutoSize = True
        Me.LblTextoAlto.Location = New System.Drawing.Point(277, 11)
        Me.LblTextoAlto.Name = "LblTextoAlto"
        Me.LblTextoAlto.Size = New System.Drawing.Size(69, 14)
        Me.LblTextoAlto.TabIndex = 17
        Me.LblTextoAlto.Text = "Incremento "
        '
        'LblCabeceraAlto
        '
        Me.LblCabeceraAlto.AutoSize = True
        Me.LblCabeceraAlto.Location = New System.Drawing.Point(2, 11)
        Me.LblCabeceraAlto.Name = "LblCabeceraAlto"
        Me.LblCabeceraAlto.Size = New System.Drawing.Size(184, 14)
        Me.LblCabeceraAlto.TabIndex = 16
        Me.LblCabeceraAlto.Text = "Hay procesos especiales"
        '
        'PanelCabecera
        '
        Me.PanelCabecera.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelCabecera.Controls.Add(Me.ChkEspecialAlto)
        Me.PanelCabecera.Controls.Add(Me.PanelEspecialAlto)
        Me.PanelCabecera.Location = New System.Drawing.Point(6, 39)
        Me.PanelCabecera.Name = "PanelCabecera"
        Me.PanelCabecera.Size = New System.Drawing.Size(541, 36)
        Me.PanelCabecera.TabIndex = 1
        '
        'PanelDetalleAlto
        '
        Me.PanelDetalleAlto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelDetalleAlto.Controls.Add(Me.PanelEspecialAncho)
        Me.PanelDetalleAlto.Controls.Add(Me.ChkEspecialAncho)
        Me.PanelDetalleAlto.Location = New System.Drawing.Point(6, 4)
        Me.PanelDetalleAlto.Name = "PanelDetalleAlto"
        Me.PanelDetalleAlto.Size = New System.Drawing.Size(541, 36)
        Me.PanelDetalleAlto.TabIndex = 0
        '
        'PanelEspecialAncho
        '
        Me.PanelEspecialAncho.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEspecialAncho.Controls.Add(Me.LblMonedaIncAncho)
        Me.PanelEspecialAncho.Controls.Add(Me.LblPrecioIncAncho)
        Me.PanelEspecialAncho.Controls.Add(Me.TxtIncEspAncho)
        Me.PanelEspecialAncho.Controls.Add(Me.CboOperacionAncho)
        Me.PanelEspecialAncho.Controls.Add(Me.LblTextoAncho)
        Me.PanelEspecialAncho.Controls.Add(Me.LblDetalleAncho)
        Me.PanelEspecialAncho.Enabled = False
        Me.PanelEspecialAncho.Location = New System.Drawing.Point(19, 3)
        Me.PanelEspecialAncho.Name = "PanelEspecialAncho"
        Me.PanelEspecialAncho.Size = New System.Drawing.Size(518, 30)
        Me.PanelEspecialAncho.TabIndex = 1
        '
        'LblMonedaIncAncho
        '
        Me.LblMonedaIncAncho.AutoSize = True
        Me.LblMonedaIncAncho.Location = New System.Drawing.Point(503, 8)
        Me.LblMonedaIncAncho.Name = "LblMonedaIncAncho"
        Me.LblMonedaIncAncho.Size = New System.Drawing.Size(15, 14)
        Me.LblMonedaIncAncho.TabIndex = 28
        Me.LblMonedaIncAncho.Text = "€"
        Me.LblMonedaIncAncho.Visible = False
        '
        'LblPrecioIncAncho
        '
        Me.LblPrecioIncAncho.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPrecioIncAncho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPrecioIncAncho.Location = New System.Drawing.Point(400, 9)
        Me.LblPrecioIncAncho.Name = "LblPrecioIncAncho"
        Me.LblPrecioIncAncho.Size = New System.Drawing.Size(104, 14)
        Me.LblPrecioIncAncho.TabIndex = 20
        Me.LblPrecioIncAncho.Text = "Incremento total"
        Me.LblPrecioIncAncho.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboOperacionAncho
        '
        Me.CboOperacionAncho.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOperacionAncho.FormattingEnabled = True
        Me.CboOperacionAncho.Items.AddRange(New Object() {"+", "*"})
        Me.CboOperacionAncho.Location = New System.Drawing.Point(353, 4)
        Me.CboOperacionAncho.Name = "CboOperacionAncho"
        Me.CboOperacionAncho.Size = New System.Drawing.Size(41, 22)
        Me.CboOperacionAncho.TabIndex = 18
        '
        'LblTextoAncho
        '
        Me.LblTextoAncho.AutoSize = True
        Me.LblTextoAncho.Location = New System.Drawing.Point(277, 11)
        Me.LblTextoAncho.Name = "LblTextoAncho"
        Me.LblTextoAncho.Size = New System.Drawing.Size(69, 14)
        Me.LblTextoAncho.TabIndex = 17
        Me.LblTextoAncho.Text = "Incremento "
        '
        'LblDetalleAncho
        '
        Me.LblDetalleAncho.AutoSize = True
        Me.LblDetalleAncho.Location = New System.Drawing.Point(2, 11)
        Me.LblDetalleAncho.Name = "LblDetalleAncho"
        Me.LblDetalleAncho.Size = New System.Drawing.Size(198, 14)
        Me.LblDetalleAncho.TabIndex = 16
        Me.LblDetalleAncho.Text = "Hay procesos especiales"
        '
        'PanelDetalleFondo
        '
        Me.PanelDetalleFondo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelDetalleFondo.Controls.Add(Me.PanelEspecialFondo)
        Me.PanelDetalleFondo.Controls.Add(Me.ChkEspecialFondo)
        Me.PanelDetalleFondo.Location = New System.Drawing.Point(6, 74)
        Me.PanelDetalleFondo.Name = "PanelDetalleFondo"
        Me.PanelDetalleFondo.Size = New System.Drawing.Size(541, 36)
        Me.PanelDetalleFondo.TabIndex = 2
        '
        'PanelEspecialFondo
        '
        Me.PanelEspecialFondo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEspecialFondo.Controls.Add(Me.LblMonedaIncFondo)
        Me.PanelEspecialFondo.Controls.Add(Me.LblPrecioIncFondo)
        Me.PanelEspecialFondo.Controls.Add(Me.TxtIncEspFondo)
        Me.PanelEspecialFondo.Controls.Add(Me.CboOperacionFondo)
        Me.PanelEspecialFondo.Controls.Add(Me.LblTextoFondo)
        Me.PanelEspecialFondo.Controls.Add(Me.LblDetalleFondo)
        Me.PanelEspecialFondo.Enabled = False
        Me.PanelEspecialFondo.Location = New System.Drawing.Point(19, 3)
        Me.PanelEspecialFondo.Name = "PanelEspecialFondo"
        Me.PanelEspecialFondo.Size = New System.Drawing.Size(518, 30)
        Me.PanelEspecialFondo.TabIndex = 1
        '
        'LblMonedaIncFondo
        '
        Me.LblMonedaIncFondo.AutoSize = True
        Me.LblMonedaIncFondo.Location = New System.Drawing.Point(503, 9)
        Me.LblMonedaIncFondo.Name = "LblMonedaIncFondo"
        Me.LblMonedaIncFondo.Size = New System.Drawing.Size(15, 14)
        Me.LblMonedaIncFondo.TabIndex = 26
        Me.LblMonedaIncFondo.Text = "€"
        Me.LblMonedaIncFondo.Visible = False
        '
        'LblPrecioIncFondo
        '
        Me.LblPrecioIncFondo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPrecioIncFondo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPrecioIncFondo.Location = New System.Drawing.Point(400, 10)
        Me.LblPrecioIncFondo.Name = "LblPrecioIncFondo"
        Me.LblPrecioIncFondo.Size = New System.Drawing.Size(104, 14)
        Me.LblPrecioIncFondo.TabIndex = 20
        Me.LblPrecioIncFondo.Text = "Incremento total"
        Me.LblPrecioIncFondo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboOperacionFondo
        '
        Me.CboOperacionFondo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOperacionFondo.FormattingEnabled = True
        Me.CboOperacionFondo.Items.AddRange(New Object() {"+", "*"})
        Me.CboOperacionFondo.Location = New System.Drawing.Point(353, 4)
        Me.CboOperacionFondo.Name = "CboOperacionFondo"
        Me.CboOperacionFondo.Size = New System.Drawing.Size(41, 22)
        Me.CboOperacionFondo.TabIndex = 18
        '
        'LblTextoFondo
        '
        Me.LblTextoFondo.AutoSize = True
        Me.LblTextoFondo.Location = New System.Drawing.Point(277, 11)
        Me.LblTextoFondo.Name = "LblTextoFondo"
        Me.LblTextoFondo.Size = New System.Drawing.Size(69, 14)
        Me.LblTextoFondo.TabIndex = 17
        Me.LblTextoFondo.Text = "Incremento "
        '
        'LblDetalleFondo
        '
        Me.LblDetalleFondo.AutoSize = True
        Me.LblDetalleFondo.Location = New System.Drawing.Point(2, 11)
        Me.LblDetalleFondo.Name = "LblDetalleFondo"
        Me.LblDetalleFondo.Size = New System.Drawing.Size(196, 14)
        Me.LblDetalleFondo.TabIndex = 16
        Me.LblDetalleFondo.Text = "Hay procesos especiales"
        '
        'LblIncTotal
        '
        Me.LblIncTotal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LblIncTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIncTotal.Location = New System.Drawing.Point(426, 203)
        Me.LblIncTotal.Name = "LblIncTotal"
        Me.LblIncTotal.Size = New System.Drawing.Size(104, 14)
        Me.LblIncTotal.TabIndex = 19
        Me.LblIncTotal.Text = "Inc. Especial"
        Me.LblIncTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkEspecialPersonal
        '
        Me.ChkEspecialPersonal.AutoSize = True
        Me.ChkEspecialPersonal.Location = New System.Drawing.Point(3, 14)
        Me.ChkEspecialPersonal.Name = "ChkEspecialPersonal"
        Me.ChkEspecialPersonal.Size = New System.Drawing.Size(15, 14)
        Me.ChkEspecialPersonal.TabIndex = 0
        Me.ChkEspecialPersonal.UseVisualStyleBackColor = True
        '
        'PanelDetallePersonal
        '
        Me.PanelDetallePersonal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelDetallePersonal.Controls.Add(Me.PanelEspecialPersonal)
        Me.PanelDetallePersonal.Controls.Add(Me.ChkEspecialPersonal)
        Me.PanelDetallePersonal.Location = New System.Drawing.Point(6, 109)
        Me.PanelDetallePersonal.Name = "PanelDetallePersonal"
        Me.PanelDetallePersonal.Size = New System.Drawing.Size(541, 66)
        Me.PanelDetallePersonal.TabIndex = 3
        '
        'PanelEspecialPersonal
        '
        Me.PanelEspecialPersonal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEspecialPersonal.Controls.Add(Me.LblPrecioIncPersonal)
        Me.PanelEspecialPersonal.Controls.Add(Me.LblMonedaIncPersonal)
        Me.PanelEspecialPersonal.Controls.Add(Me.TxtResEspecialPersonal)
        Me.PanelEspecialPersonal.Controls.Add(Me.TxtIncEspPersonal)
        Me.PanelEspecialPersonal.Controls.Add(Me.LblTextoPersonal)
        Me.PanelEspecialPersonal.Controls.Add(Me.CboOperacionPersonal)
        Me.PanelEspecialPersonal.Controls.Add(Me.LblOperacionPersonal)
        Me.PanelEspecialPersonal.Enabled = False
        Me.PanelEspecialPersonal.Location = New System.Drawing.Point(19, 3)
        Me.PanelEspecialPersonal.Name = "PanelEspecialPersonal"
        Me.PanelEspecialPersonal.Size = New System.Drawing.Size(519, 57)
        Me.PanelEspecialPersonal.TabIndex = 1
        '
        'LblPrecioIncPersonal
        '
        Me.LblPrecioIncPersonal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPrecioIncPersonal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPrecioIncPersonal.Location = New System.Drawing.Point(400, 7)
        Me.LblPrecioIncPersonal.Name = "LblPrecioIncPersonal"
        Me.LblPrecioIncPersonal.Size = New System.Drawing.Size(104, 14)
        Me.LblPrecioIncPersonal.TabIndex = 4
        Me.LblPrecioIncPersonal.Text = "Exp. numérica"
        Me.LblPrecioIncPersonal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblMonedaIncPersonal
        '
        Me.LblMonedaIncPersonal.AutoSize = True
        Me.LblMonedaIncPersonal.Location = New System.Drawing.Point(503, 6)
        Me.LblMonedaIncPersonal.Name = "LblMonedaIncPersonal"
        Me.LblMonedaIncPersonal.Size = New System.Drawing.Size(15, 14)
        Me.LblMonedaIncPersonal.TabIndex = 25
        Me.LblMonedaIncPersonal.Text = "€"
        Me.LblMonedaIncPersonal.Visible = False
        '
        'TxtResEspecialPersonal
        '
        Me.TxtResEspecialPersonal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtResEspecialPersonal.Location = New System.Drawing.Point(4, 29)
        Me.TxtResEspecialPersonal.Name = "TxtResEspecialPersonal"
        Me.TxtResEspecialPersonal.Size = New System.Drawing.Size(511, 22)
        Me.TxtResEspecialPersonal.TabIndex = 5
        '
        'TxtIncEspPersonal
        '
        Me.TxtIncEspPersonal.Location = New System.Drawing.Point(205, 4)
        Me.TxtIncEspPersonal.Name = "TxtIncEspPersonal"
        Me.TxtIncEspPersonal.Size = New System.Drawing.Size(67, 22)
        Me.TxtIncEspPersonal.TabIndex = 1
        '
        'LblTextoPersonal
        '
        Me.LblTextoPersonal.AutoSize = True
        Me.LblTextoPersonal.Location = New System.Drawing.Point(2, 10)
        Me.LblTextoPersonal.Name = "LblTextoPersonal"
        Me.LblTextoPersonal.Size = New System.Drawing.Size(151, 14)
        Me.LblTextoPersonal.TabIndex = 0
        Me.LblTextoPersonal.Text = "Especial personal"
        '
        'CboOperacionPersonal
        '
        Me.CboOperacionPersonal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOperacionPersonal.FormattingEnabled = True
        Me.CboOperacionPersonal.Items.AddRange(New Object() {"+", "*"})
        Me.CboOperacionPersonal.Location = New System.Drawing.Point(353, 4)
        Me.CboOperacionPersonal.Name = "CboOperacionPersonal"
        Me.CboOperacionPersonal.Size = New System.Drawing.Size(41, 22)
        Me.CboOperacionPersonal.TabIndex = 3
        '
        'LblOperacionPersonal
        '
        Me.LblOperacionPersonal.AutoSize = True
        Me.LblOperacionPersonal.Location = New System.Drawing.Point(278, 10)
        Me.LblOperacionPersonal.Name = "LblOperacionPersonal"
        Me.LblOperacionPersonal.Size = New System.Drawing.Size(69, 14)
        Me.LblOperacionPersonal.TabIndex = 2
        Me.LblOperacionPersonal.Text = "Incremento "
        '
        'LblTotalSinInc
        '
        Me.LblTotalSinInc.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LblTotalSinInc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTotalSinInc.Location = New System.Drawing.Point(426, 181)
        Me.LblTotalSinInc.Name = "LblTotalSinInc"
        Me.LblTotalSinInc.Size = New System.Drawing.Size(104, 14)
        Me.LblTotalSinInc.TabIndex = 22
        Me.LblTotalSinInc.Text = "Total"
        Me.LblTotalSinInc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblDetallePersonal
        '
        Me.LblDetallePersonal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LblDetallePersonal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDetallePersonal.Location = New System.Drawing.Point(263, 203)
        Me.LblDetallePersonal.Name = "LblDetallePersonal"
        Me.LblDetallePersonal.Size = New System.Drawing.Size(195, 14)
        Me.LblDetallePersonal.TabIndex = 23
        Me.LblDetallePersonal.Text = "Precio + incremento especial"
        Me.LblDetallePersonal.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblUnidadPersonal
        '
        Me.LblUnidadPersonal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LblUnidadPersonal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUnidadPersonal.Location = New System.Drawing.Point(263, 181)
        Me.LblUnidadPersonal.Name = "LblUnidadPersonal"
        Me.LblUnidadPersonal.Size = New System.Drawing.Size(195, 14)
        Me.LblUnidadPersonal.TabIndex = 24
        Me.LblUnidadPersonal.Text = "Precio + incremento especial"
        Me.LblUnidadPersonal.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblSeparadorAncho
        '
        Me.LblSeparadorAncho.AutoSize = True
        Me.LblSeparadorAncho.Location = New System.Drawing.Point(530, 180)
        Me.LblSeparadorAncho.Name = "LblSeparadorAncho"
        Me.LblSeparadorAncho.Size = New System.Drawing.Size(15, 14)
        Me.LblSeparadorAncho.TabIndex = 25
        Me.LblSeparadorAncho.Text = "€"
        '
        'LblSeparadorFondo
        '
        Me.LblSeparadorFondo.AutoSize = True
        Me.LblSeparadorFondo.Location = New System.Drawing.Point(530, 202)
        Me.LblSeparadorFondo.Name = "LblSeparadorFondo"
        Me.LblSeparadorFondo.Size = New System.Drawing.Size(15, 14)
        Me.LblSeparadorFondo.TabIndex = 26
        Me.LblSeparadorFondo.Text = "€"
        '
        'frmOpcionesEspecial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(555, 271)
        Me.Controls.Add(Me.LblIncTotal)
        Me.Controls.Add(Me.LblTotalSinInc)
        Me.Controls.Add(Me.LblSeparadorFondo)
        Me.Controls.Add(Me.LblSeparadorAncho)
        Me.Controls.Add(Me.LblUnidadPersonal)
        Me.Controls.Add(Me.LblDetallePersonal)
        Me.Controls.Add(Me.PanelDetallePersonal)
        Me.Controls.Add(Me.PanelDetalleFondo)
        Me.Controls.Add(Me.PanelDetalleAlto)
        Me.Controls.Add(Me.PanelCabecera)
        Me.Controls.Add(Me.BtnActualizar)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpcionesEspecial"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Opciones Especial"
        Me.PanelEspecialAlto.ResumeLayout(False)
        Me.PanelEspecialAlto.PerformLayout()
        Me.PanelCabecera.ResumeLayout(False)
        Me.PanelCabecera.PerformLayout()
        Me.PanelDetalleAlto.ResumeLayout(False)
        Me.PanelDetalleAlto.PerformLayout()
        Me.PanelEspecialAncho.ResumeLayout(False)
        Me.PanelEspecialAncho.PerformLayout()
        Me.PanelDetalleFondo.ResumeLayout(False)
        Me.PanelDetalleFondo.PerformLayout()
        Me.PanelEspecialFondo.ResumeLayout(False)
        Me.PanelEspecialFondo.PerformLayout()
        Me.PanelDetallePersonal.ResumeLayout(False)
        Me.PanelDetallePersonal.PerformLayout()
        Me.PanelEspecialPersonal.ResumeLayout(False)
        Me.PanelEspecialPersonal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnActualizar As System.Windows.Forms.Button
    Friend WithEvents ChkEspecialAncho As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEspecialAlto As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEspecialFondo As System.Windows.Forms.CheckBox
    Friend WithEvents TxtIncEspAncho As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncEspAlto As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncEspFondo As System.Windows.Forms.TextBox
    Friend WithEvents PanelEspecialAlto As System.Windows.Forms.Panel
    Friend WithEvents LblCabeceraAlto As System.Windows.Forms.Label
    Friend WithEvents PanelCabecera As System.Windows.Forms.Panel
    Friend WithEvents CboOperacionAlto As System.Windows.Forms.ComboBox
    Friend WithEvents LblTextoAlto As System.Windows.Forms.Label
    Friend WithEvents PanelDetalleAlto As System.Windows.Forms.Panel
    Friend WithEvents PanelEspecialAncho As System.Windows.Forms.Panel
    Friend WithEvents CboOperacionAncho As System.Windows.Forms.ComboBox
    Friend WithEvents LblTextoAncho As System.Windows.Forms.Label
    Friend WithEvents LblDetalleAncho As System.Windows.Forms.Label
    Friend WithEvents PanelDetalleFondo As System.Windows.Forms.Panel
    Friend WithEvents PanelEspecialFondo As System.Windows.Forms.Panel
    Friend WithEvents CboOperacionFondo As System.Windows.Forms.ComboBox
    Friend WithEvents LblTextoFondo As System.Windows.Forms.Label
    Friend WithEvents LblDetalleFondo As System.Windows.Forms.Label
    Friend WithEvents LblPrecioIncAlto As System.Windows.Forms.Label
    Friend WithEvents LblPrecioIncAncho As System.Windows.Forms.Label
    Friend WithEvents LblPrecioIncFondo As System.Windows.Forms.Label
    Friend WithEvents LblIncTotal As System.Windows.Forms.Label
    Friend WithEvents ChkEspecialPersonal As System.Windows.Forms.CheckBox
    Friend WithEvents PanelDetallePersonal As System.Windows.Forms.Panel
    Friend WithEvents PanelEspecialPersonal As System.Windows.Forms.Panel
    Friend WithEvents LblTextoPersonal As System.Windows.Forms.Label
    Friend WithEvents LblPrecioIncPersonal As System.Windows.Forms.Label
    Friend WithEvents TxtResEspecialPersonal As System.Windows.Forms.TextBox
    Friend WithEvents CboOperacionPersonal As System.Windows.Forms.ComboBox
    Friend WithEvents LblOperacionPersonal As System.Windows.Forms.Label
    Friend WithEvents TxtIncEspPersonal As System.Windows.Forms.TextBox
    Friend WithEvents LblTotalSinInc As System.Windows.Forms.Label
    Friend WithEvents LblDetallePersonal As System.Windows.Forms.Label
    Friend WithEvents LblUnidadPersonal As System.Windows.Forms.Label
    Friend WithEvents ToolTipAyuda As System.Windows.Forms.ToolTip
    Friend WithEvents LblMonedaIncPersonal As System.Windows.Forms.Label
    Friend WithEvents LblSeparadorAncho As System.Windows.Forms.Label
    Friend WithEvents LblSeparadorFondo As System.Windows.Forms.Label
    Friend WithEvents LblMonedaIncAlto As System.Windows.Forms.Label
    Friend WithEvents LblMonedaIncAncho As System.Windows.Forms.Label
    Friend WithEvents LblMonedaIncFondo As System.Windows.Forms.Label
End Class
End Namespace
