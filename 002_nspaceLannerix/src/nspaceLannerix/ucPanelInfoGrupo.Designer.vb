Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPanelInfoGrupo
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPanelInfoGrupo))
        Me.LblPanelInfo = New System.Windows.Forms.Label()
        Me.TabControlMuebleDespiece = New System.Windows.Forms.TabControl()
        Me.TpMueble = New System.Windows.Forms.TabPage()
        Me.flPanelMueble = New System.Windows.Forms.FlowLayoutPanel()
        Me.TpDespiece = New System.Windows.Forms.TabPage()
        Me.LstPiezas = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.flPanelDespiece = New System.Windows.Forms.FlowLayoutPanel()
        Me.PboxImagen = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblAncho = New System.Windows.Forms.Label()
        Me.LblFondo = New System.Windows.Forms.Label()
        Me.LblAlto = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ImgQuitarImagen = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LblRef = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanelPrecioEditable = New System.Windows.Forms.Panel()
        Me.TxtPuntos = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnAnadirAlPresupuesto = New System.Windows.Forms.Button()
        Me.LblPuntos = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelCodioElemento = New System.Windows.Forms.Panel()
        Me.TxtResumen = New System.Windows.Forms.TextBox()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControlMuebleDespiece.SuspendLayout()
        Me.TpMueble.SuspendLayout()
        Me.TpDespiece.SuspendLayout()
        CType(Me.PboxImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.ImgQuitarImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPrecioEditable.SuspendLayout()
        Me.PanelCodioElemento.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblPanelInfo
        '
        Me.LblPanelInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPanelInfo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPanelInfo.ForeColor = System.Drawing.Color.White
        Me.LblPanelInfo.Location = New System.Drawing.Point(6, 8)
        Me.LblPanelInfo.Name = "lblPanelInfo"
        Me.LblPanelInfo.Size = New System.Drawing.Size(677, 13)
        Me.LblPanelInfo.TabIndex = 7
        '
        'TabControlMuebleDespiece
        '
        Me.TabControlMuebleDespiece.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlMuebleDespiece.Controls.Add(Me.TpMueble)
        Me.TabControlMuebleDespiece.Controls.Add(Me.TpDespiece)
        Me.TabControlMuebleDespiece.Location = New System.Drawing.Point(183, 3)
        Me.TabControlMuebleDespiece.Name = "TabControlMuebleDespiece"
        Me.TabControlMuebleDespiece.SelectedIndex = 0
        Me.TabControlMuebleDespiece.Size = New System.Drawing.Size(499, 116)
        Me.TabControlMuebleDespiece.TabIndex = 10
        '
        'TpMueble
        '
        Me.TpMueble.Controls.Add(Me.flPanelMueble)
        Me.TpMueble.Location = New System.Drawing.Point(4, 22)
        Me.TpMueble.Name = "tpMueble"
        Me.TpMueble.Padding = New System.Windows.Forms.Padding(3)
        Me.TpMueble.Size = New System.Drawing.Size(491, 90)
        Me.TpMueble.TabIndex = 0
        Me.TpMueble.Text = "Mueble"
        Me.TpMueble.UseVisualStyleBackColor = True
        '
        'flPanelMueble
        '
        Me.flPanelMueble.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flPanelMueble.AutoScroll = True
        Me.flPanelMueble.BackColor = System.Drawing.Color.White
        Me.flPanelMueble.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flPanelMueble.Location = New System.Drawing.Point(3, 3)
        Me.flPanelMueble.Margin = New System.Windows.Forms.Padding(0)
        Me.flPanelMueble.Name = "flPanelMueble"
        Me.flPanelMueble.Size = New System.Drawing.Size(485, 85)
        Me.flPanelMueble.TabIndex = 9
        '
        'TpDespiece
        '
        Me.TpDespiece.Controls.Add(Me.LstPiezas)
        Me.TpDespiece.Controls.Add(Me.flPanelDespiece)
        Me.TpDespiece.Location = New System.Drawing.Point(4, 22)
        Me.TpDespiece.Name = "tpDespiece"
        Me.TpDespiece.Padding = New System.Windows.Forms.Padding(3)
        Me.TpDespiece.Size = New System.Drawing.Size(491, 90)
        Me.TpDespiece.TabIndex = 1
        Me.TpDespiece.Text = "Despiece"
        Me.TpDespiece.UseVisualStyleBackColor = True
        '
        'LstPiezas
        '
        Me.LstPiezas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstPiezas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.LstPiezas.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPiezas.FullRowSelect = True
        Me.LstPiezas.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstPiezas.HideSelection = False
        Me.LstPiezas.Location = New System.Drawing.Point(3, 4)
        Me.LstPiezas.MultiSelect = False
        Me.LstPiezas.Name = "lstPiezas"
        Me.LstPiezas.ShowItemToolTips = True
        Me.LstPiezas.Size = New System.Drawing.Size(228, 82)
        Me.LstPiezas.TabIndex = 11
        Me.LstPiezas.UseCompatibleStateImageBehavior = False
        Me.LstPiezas.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 200
        '
        'flPanelDespiece
        '
        Me.flPanelDespiece.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flPanelDespiece.AutoScroll = True
        Me.flPanelDespiece.BackColor = System.Drawing.Color.White
        Me.flPanelDespiece.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flPanelDespiece.Location = New System.Drawing.Point(233, 2)
        Me.flPanelDespiece.Margin = New System.Windows.Forms.Padding(0)
        Me.flPanelDespiece.Name = "flPanelDespiece"
        Me.flPanelDespiece.Size = New System.Drawing.Size(255, 85)
        Me.flPanelDespiece.TabIndex = 10
        '
        'PboxImagen
        '
        Me.PboxImagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PboxImagen.Location = New System.Drawing.Point(5, 5)
        Me.PboxImagen.Name = "pboxImagen"
        Me.PboxImagen.Size = New System.Drawing.Size(85, 85)
        Me.PboxImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PboxImagen.TabIndex = 8
        Me.PboxImagen.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(93, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(42, 13)
        Me.Label14.TabIndex = 512
        Me.Label14.Text = "Código"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(93, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 513
        Me.Label1.Text = "Fondo:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(93, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 514
        Me.Label2.Text = "Alto:"
        '
        'LblAncho
        '
        Me.LblAncho.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAncho.Location = New System.Drawing.Point(135, 28)
        Me.LblAncho.Name = "lblAncho"
        Me.LblAncho.Size = New System.Drawing.Size(47, 13)
        Me.LblAncho.TabIndex = 515
        Me.LblAncho.Text = "100"
        '
        'LblFondo
        '
        Me.LblFondo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFondo.Location = New System.Drawing.Point(135, 73)
        Me.LblFondo.Name = "lblFondo"
        Me.LblFondo.Size = New System.Drawing.Size(47, 13)
        Me.LblFondo.TabIndex = 516
        Me.LblFondo.Text = "Fondo"
        '
        'LblAlto
        '
        Me.LblAlto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAlto.Location = New System.Drawing.Point(135, 51)
        Me.LblAlto.Name = "lblAlto"
        Me.LblAlto.Size = New System.Drawing.Size(47, 13)
        Me.LblAlto.TabIndex = 517
        Me.LblAlto.Text = "Alto"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.ImgQuitarImagen)
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel1.Controls.Add(Me.LblRef)
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.Panel1.Controls.Add(Me.PanelPrecioEditable)
        Me.Panel1.Controls.Add(Me.TabControlMuebleDespiece)
        Me.Panel1.Controls.Add(Me.BtnAnadirAlPresupuesto)
        Me.Panel1.Controls.Add(Me.LblPuntos)
        Me.Panel1.Controls.Add(Me.LblAlto)
        Me.Panel1.Controls.Add(Me.LblFondo)
        Me.Panel1.Controls.Add(Me.LblAncho)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.PboxImagen)
        Me.Panel1.Location = New System.Drawing.Point(1, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(684, 159)
        Me.Panel1.TabIndex = 11
        '
        'ImgQuitarImagen
        '
        Me.ImgQuitarImagen.BackColor = System.Drawing.Color.White
        Me.ImgQuitarImagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImgQuitarImagen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImgQuitarImagen.Image = Global.My.Resources.Resources.cerrar_vent_prov
        Me.ImgQuitarImagen.Location = New System.Drawing.Point(79, 7)
        Me.ImgQuitarImagen.Name = "imgQuitarImagen"
        Me.ImgQuitarImagen.Size = New System.Drawing.Size(9, 9)
        Me.ImgQuitarImagen.TabIndex = 5059
        Me.ImgQuitarImagen.TabStop = False
        Me.ImgQuitarImagen.Visible = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(580, 125)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(35, 26)
        Me.FlowLayoutPanel1.TabIndex = 526
        '
        'LblRef
        '
        Me.LblRef.AutoSize = True
        Me.LblRef.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRef.Location = New System.Drawing.Point(93, 11)
        Me.LblRef.Name = "lblRef"
        Me.LblRef.Size = New System.Drawing.Size(0, 12)
        Me.LblRef.TabIndex = 528
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(580, 155)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(35, 24)
        Me.FlowLayoutPanel2.TabIndex = 527
        '
        'PanelPrecioEditable
        '
        Me.PanelPrecioEditable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelPrecioEditable.Controls.Add(Me.TxtPuntos)
        Me.PanelPrecioEditable.Controls.Add(Me.Label3)
        Me.PanelPrecioEditable.Location = New System.Drawing.Point(475, 121)
        Me.PanelPrecioEditable.Name = "panelPrecioEditable"
        Me.PanelPrecioEditable.Size = New System.Drawing.Size(145, 33)
        Me.PanelPrecioEditable.TabIndex = 522
        Me.PanelPrecioEditable.Visible = False
        '
        'TxtPuntos
        '
        Me.TxtPuntos.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPuntos.ForeColor = System.Drawing.Color.DimGray
        Me.TxtPuntos.Location = New System.Drawing.Point(55, 3)
        Me.TxtPuntos.Name = "txtPuntos"
        Me.TxtPuntos.Size = New System.Drawing.Size(86, 27)
        Me.TxtPuntos.TabIndex = 0
        Me.TxtPuntos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(5, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 19)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Precio"
        '
        'BtnAnadirAlPresupuesto
        '
        Me.BtnAnadirAlPresupuesto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAnadirAlPresupuesto.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnAnadirAlPresupuesto.BackColor = System.Drawing.Color.Gainsboro
        Me.BtnAnadirAlPresupuesto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAnadirAlPresupuesto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAnadirAlPresupuesto.Image = Global.My.Resources.Resources.AnadirPresupuesto
        Me.BtnAnadirAlPresupuesto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAnadirAlPresupuesto.Location = New System.Drawing.Point(621, 121)
        Me.BtnAnadirAlPresupuesto.Name = "btnAñadirAlPresupuesto"
        Me.BtnAnadirAlPresupuesto.Size = New System.Drawing.Size(60, 34)
        Me.BtnAnadirAlPresupuesto.TabIndex = 519
        Me.BtnAnadirAlPresupuesto.Tag = "Presupuesto"
        Me.BtnAnadirAlPresupuesto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAnadirAlPresupuesto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtnAnadirAlPresupuesto, "Añadir al presupuesto")
        Me.BtnAnadirAlPresupuesto.UseVisualStyleBackColor = False
        '
        'LblPuntos
        '
        Me.LblPuntos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPuntos.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPuntos.ForeColor = System.Drawing.Color.DimGray
        Me.LblPuntos.Location = New System.Drawing.Point(343, 31)
        Me.LblPuntos.Name = "lblPuntos"
        Me.LblPuntos.Size = New System.Drawing.Size(259, 19)
        Me.LblPuntos.TabIndex = 518
        Me.LblPuntos.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.LblPuntos.Visible = False
        '
        'PanelCodioElemento
        '
        Me.PanelCodioElemento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelCodioElemento.BackColor = System.Drawing.Color.Transparent
        Me.PanelCodioElemento.Controls.Add(Me.TxtResumen)
        Me.PanelCodioElemento.Controls.Add(Me.TxtCodigo)
        Me.PanelCodioElemento.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelCodioElemento.Location = New System.Drawing.Point(1, 1)
        Me.PanelCodioElemento.Name = "panelCodioElemento"
        Me.PanelCodioElemento.Size = New System.Drawing.Size(684, 27)
        Me.PanelCodioElemento.TabIndex = 523
        Me.PanelCodioElemento.Visible = False
        '
        'TxtResumen
        '
        Me.TxtResumen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtResumen.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtResumen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtResumen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtResumen.ForeColor = System.Drawing.Color.DimGray
        Me.TxtResumen.Location = New System.Drawing.Point(116, 3)
        Me.TxtResumen.Name = "txtResumen"
        Me.TxtResumen.Size = New System.Drawing.Size(565, 21)
        Me.TxtResumen.TabIndex = 1
        '
        'TxtCodigo
        '
        Me.TxtCodigo.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCodigo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigo.ForeColor = System.Drawing.Color.DimGray
        Me.TxtCodigo.Location = New System.Drawing.Point(2, 3)
        Me.TxtCodigo.Name = "txtCodigo"
        Me.TxtCodigo.Size = New System.Drawing.Size(112, 21)
        Me.TxtCodigo.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Screenshot.png")
        Me.ImageList1.Images.SetKeyName(1, "Archivo.ico")
        '
        'ucPanelInfoGrupo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.Controls.Add(Me.PanelCodioElemento)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblPanelInfo)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucPanelInfoGrupo"
        Me.Size = New System.Drawing.Size(686, 187)
        Me.TabControlMuebleDespiece.ResumeLayout(False)
        Me.TpMueble.ResumeLayout(False)
        Me.TpDespiece.ResumeLayout(False)
        CType(Me.PboxImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.ImgQuitarImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPrecioEditable.ResumeLayout(False)
        Me.PanelPrecioEditable.PerformLayout()
        Me.PanelCodioElemento.ResumeLayout(False)
        Me.PanelCodioElemento.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblPanelInfo As System.Windows.Forms.Label
    Friend WithEvents TabControlMuebleDespiece As System.Windows.Forms.TabControl
    Friend WithEvents TpMueble As System.Windows.Forms.TabPage
    Public WithEvents flPanelMueble As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TpDespiece As System.Windows.Forms.TabPage
    Friend WithEvents PboxImagen As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblAncho As System.Windows.Forms.Label
    Friend WithEvents LblFondo As System.Windows.Forms.Label
    Friend WithEvents LblAlto As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblPuntos As System.Windows.Forms.Label
    Public WithEvents flPanelDespiece As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LstPiezas As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnAnadirAlPresupuesto As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelPrecioEditable As System.Windows.Forms.Panel
    Friend WithEvents TxtPuntos As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanelCodioElemento As System.Windows.Forms.Panel
    Friend WithEvents TxtResumen As System.Windows.Forms.TextBox
    Friend WithEvents TxtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents LblRef As System.Windows.Forms.Label
    Friend WithEvents ImgQuitarImagen As System.Windows.Forms.PictureBox

End Class
End Namespace
