Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPanelInfoElemento
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPanelInfoElemento))
        Me.pboxImagen = New System.Windows.Forms.PictureBox()
        Me.flPanelAcabadosSel = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.imgQuitarImagen = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.panelPrecioEditable = New System.Windows.Forms.Panel()
        Me.txtPuntos = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnAñadirAlPresupuesto = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblPuntos = New System.Windows.Forms.Label()
        Me.lblAlto = New System.Windows.Forms.Label()
        Me.lblFondo = New System.Windows.Forms.Label()
        Me.lblAncho = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panelCodigoElemento = New System.Windows.Forms.Panel()
        Me.txtResumen = New System.Windows.Forms.TextBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.lblPanelInfo = New System.Windows.Forms.Label()
        CType(Me.pboxImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.imgQuitarImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelPrecioEditable.SuspendLayout()
        Me.panelCodigoElemento.SuspendLayout()
        Me.SuspendLayout()
        '
        'pboxImagen
        '
        Me.pboxImagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pboxImagen.Location = New System.Drawing.Point(5, 12)
        Me.pboxImagen.Name = "pboxImagen"
        Me.pboxImagen.Size = New System.Drawing.Size(85, 85)
        Me.pboxImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pboxImagen.TabIndex = 5
        Me.pboxImagen.TabStop = False
        '
        'flPanelAcabadosSel
        '
        Me.flPanelAcabadosSel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flPanelAcabadosSel.AutoScroll = True
        Me.flPanelAcabadosSel.BackColor = System.Drawing.Color.Gainsboro
        Me.flPanelAcabadosSel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flPanelAcabadosSel.Location = New System.Drawing.Point(193, 6)
        Me.flPanelAcabadosSel.Margin = New System.Windows.Forms.Padding(0)
        Me.flPanelAcabadosSel.Name = "flPanelAcabadosSel"
        Me.flPanelAcabadosSel.Size = New System.Drawing.Size(486, 75)
        Me.flPanelAcabadosSel.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.imgQuitarImagen)
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.Panel1.Controls.Add(Me.panelPrecioEditable)
        Me.Panel1.Controls.Add(Me.btnAñadirAlPresupuesto)
        Me.Panel1.Controls.Add(Me.lblPuntos)
        Me.Panel1.Controls.Add(Me.lblAlto)
        Me.Panel1.Controls.Add(Me.lblFondo)
        Me.Panel1.Controls.Add(Me.lblAncho)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.flPanelAcabadosSel)
        Me.Panel1.Controls.Add(Me.pboxImagen)
        Me.Panel1.Location = New System.Drawing.Point(1, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(684, 120)
        Me.Panel1.TabIndex = 1
        '
        'imgQuitarImagen
        '
        Me.imgQuitarImagen.BackColor = System.Drawing.Color.White
        Me.imgQuitarImagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgQuitarImagen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgQuitarImagen.Image = Global.My.Resources.Resources.RecyclingIcon
        Me.imgQuitarImagen.Location = New System.Drawing.Point(79, 14)
        Me.imgQuitarImagen.Name = "imgQuitarImagen"
        Me.imgQuitarImagen.Size = New System.Drawing.Size(9, 9)
        Me.imgQuitarImagen.TabIndex = 5059
        Me.imgQuitarImagen.TabStop = False
        Me.imgQuitarImagen.Visible = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.Gainsboro
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(581, 87)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(35, 26)
        Me.FlowLayoutPanel1.TabIndex = 525
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(581, 116)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(35, 26)
        Me.FlowLayoutPanel2.TabIndex = 526
        '
        'panelPrecioEditable
        '
        Me.panelPrecioEditable.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.panelPrecioEditable.Controls.Add(Me.txtPuntos)
        Me.panelPrecioEditable.Controls.Add(Me.Label3)
        Me.panelPrecioEditable.Location = New System.Drawing.Point(474, 83)
        Me.panelPrecioEditable.Name = "panelPrecioEditable"
        Me.panelPrecioEditable.Size = New System.Drawing.Size(145, 33)
        Me.panelPrecioEditable.TabIndex = 0
        Me.panelPrecioEditable.Visible = False
        '
        'txtPuntos
        '
        Me.txtPuntos.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuntos.ForeColor = System.Drawing.Color.DimGray
        Me.txtPuntos.Location = New System.Drawing.Point(55, 3)
        Me.txtPuntos.Name = "txtPuntos"
        Me.txtPuntos.Size = New System.Drawing.Size(86, 27)
        Me.txtPuntos.TabIndex = 1
        Me.txtPuntos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(5, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 19)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Precio"
        '
        'btnAñadirAlPresupuesto
        '
        Me.btnAñadirAlPresupuesto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAñadirAlPresupuesto.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAñadirAlPresupuesto.BackColor = System.Drawing.Color.LightGray
        Me.btnAñadirAlPresupuesto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAñadirAlPresupuesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAñadirAlPresupuesto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAñadirAlPresupuesto.ImageIndex = 0
        Me.btnAñadirAlPresupuesto.ImageList = Me.ImageList1
        Me.btnAñadirAlPresupuesto.Location = New System.Drawing.Point(621, 83)
        Me.btnAñadirAlPresupuesto.Name = "btnAñadirAlPresupuesto"
        Me.btnAñadirAlPresupuesto.Size = New System.Drawing.Size(60, 34)
        Me.btnAñadirAlPresupuesto.TabIndex = 520
        Me.btnAñadirAlPresupuesto.Tag = "btnAñadirElemento"
        Me.btnAñadirAlPresupuesto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAñadirAlPresupuesto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnAñadirAlPresupuesto, "Añadir al presupuesto")
        Me.btnAñadirAlPresupuesto.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "icons8-Add Filled-24.png")
        Me.ImageList1.Images.SetKeyName(1, "icons8-Delete Filled-24.png")
        '
        'lblPuntos
        '
        Me.lblPuntos.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblPuntos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPuntos.ForeColor = System.Drawing.Color.DimGray
        Me.lblPuntos.Location = New System.Drawing.Point(360, 144)
        Me.lblPuntos.Name = "lblPuntos"
        Me.lblPuntos.Size = New System.Drawing.Size(302, 23)
        Me.lblPuntos.TabIndex = 8
        Me.lblPuntos.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblAlto
        '
        Me.lblAlto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlto.Location = New System.Drawing.Point(139, 40)
        Me.lblAlto.Name = "lblAlto"
        Me.lblAlto.Size = New System.Drawing.Size(47, 13)
        Me.lblAlto.TabIndex = 511
        Me.lblAlto.Text = "Fondo"
        '
        'lblFondo
        '
        Me.lblFondo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFondo.Location = New System.Drawing.Point(139, 60)
        Me.lblFondo.Name = "lblFondo"
        Me.lblFondo.Size = New System.Drawing.Size(47, 13)
        Me.lblFondo.TabIndex = 510
        Me.lblFondo.Text = "Ancho"
        '
        'lblAncho
        '
        Me.lblAncho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAncho.Location = New System.Drawing.Point(139, 16)
        Me.lblAncho.Name = "lblAncho"
        Me.lblAncho.Size = New System.Drawing.Size(47, 17)
        Me.lblAncho.TabIndex = 509
        Me.lblAncho.Text = "Color:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(93, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 508
        Me.Label2.Text = "20mm"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(93, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 507
        Me.Label1.Text = "1520mm"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(93, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(42, 13)
        Me.Label14.TabIndex = 506
        Me.Label14.Text = "Ancho:"
        '
        'panelCodigoElemento
        '
        Me.panelCodigoElemento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelCodigoElemento.BackColor = System.Drawing.Color.DarkGray
        Me.panelCodigoElemento.Controls.Add(Me.txtResumen)
        Me.panelCodigoElemento.Controls.Add(Me.txtCodigo)
        Me.panelCodigoElemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelCodigoElemento.Location = New System.Drawing.Point(163, 1)
        Me.panelCodigoElemento.Name = "panelCodigoElemento"
        Me.panelCodigoElemento.Size = New System.Drawing.Size(107, 27)
        Me.panelCodigoElemento.TabIndex = 0
        Me.panelCodigoElemento.Visible = False
        '
        'txtResumen
        '
        Me.txtResumen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResumen.BackColor = System.Drawing.Color.Gainsboro
        Me.txtResumen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResumen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResumen.ForeColor = System.Drawing.Color.DimGray
        Me.txtResumen.Location = New System.Drawing.Point(447, 3)
        Me.txtResumen.Name = "txtResumen"
        Me.txtResumen.Size = New System.Drawing.Size(0, 21)
        Me.txtResumen.TabIndex = 1
        '
        'txtCodigo
        '
        Me.txtCodigo.BackColor = System.Drawing.Color.Gainsboro
        Me.txtCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.ForeColor = System.Drawing.Color.DimGray
        Me.txtCodigo.Location = New System.Drawing.Point(5, 3)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(109, 21)
        Me.txtCodigo.TabIndex = 0
        '
        'lblPanelInfo
        '
        Me.lblPanelInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPanelInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanelInfo.ForeColor = System.Drawing.Color.White
        Me.lblPanelInfo.Location = New System.Drawing.Point(5, 8)
        Me.lblPanelInfo.Name = "lblPanelInfo"
        Me.lblPanelInfo.Size = New System.Drawing.Size(677, 13)
        Me.lblPanelInfo.TabIndex = 8
        '
        'ucPanelInfoElemento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.Controls.Add(Me.panelCodigoElemento)
        Me.Controls.Add(Me.lblPanelInfo)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucPanelInfoElemento"
        Me.Size = New System.Drawing.Size(686, 149)
        CType(Me.pboxImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.imgQuitarImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelPrecioEditable.ResumeLayout(False)
        Me.panelPrecioEditable.PerformLayout()
        Me.panelCodigoElemento.ResumeLayout(False)
        Me.panelCodigoElemento.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pboxImagen As System.Windows.Forms.PictureBox
    Friend WithEvents flPanelAcabadosSel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblAlto As System.Windows.Forms.Label
    Friend WithEvents lblFondo As System.Windows.Forms.Label
    Friend WithEvents lblAncho As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblPuntos As System.Windows.Forms.Label
    Friend WithEvents btnAñadirAlPresupuesto As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panelCodigoElemento As System.Windows.Forms.Panel
    Friend WithEvents txtResumen As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents panelPrecioEditable As System.Windows.Forms.Panel
    Friend WithEvents txtPuntos As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents imgQuitarImagen As System.Windows.Forms.PictureBox
    Friend WithEvents lblPanelInfo As System.Windows.Forms.Label
    ' The accessors the catalogue windows reach this panel's controls through.
    Friend Function GetBtnAnadirAlPresupuesto() As Button
        Return btnAñadirAlPresupuesto
    End Function
    Friend Function GetButton3() As Button
        Return btnAñadirAlPresupuesto
    End Function
    Friend Function GetFlPanelAcabadosSel() As FlowLayoutPanel
        Return flPanelAcabadosSel
    End Function
    Friend Function GetFlowLayoutPanel1() As FlowLayoutPanel
        Return FlowLayoutPanel1
    End Function
    Friend Function GetFlowLayoutPanel2() As FlowLayoutPanel
        Return FlowLayoutPanel2
    End Function
    Friend Function GetImageList1() As ImageList
        Return ImageList1
    End Function
    Friend Function GetImgQuitarImagen() As PictureBox
        Return imgQuitarImagen
    End Function
    Friend Function GetLabel3() As Label
        Return Label3
    End Function
    Friend Function GetLblAlto() As Label
        Return lblAlto
    End Function
    Friend Function GetLblAncho() As Label
        Return lblAncho
    End Function
    Friend Function GetLblFondo() As Label
        Return lblFondo
    End Function
    Friend Function GetLblPanelInfo() As Label
        Return lblPanelInfo
    End Function
    Friend Function GetLblPuntos() As Label
        Return lblPuntos
    End Function
    Friend Function GetPanelCodigoElemento() As Panel
        Return panelCodigoElemento
    End Function
    Friend Function GetPanelPrecioEditable() As Panel
        Return panelPrecioEditable
    End Function
    Friend Function GetPboxImagen() As PictureBox
        Return pboxImagen
    End Function
    Friend Function GetToolTip1() As ToolTip
        Return ToolTip1
    End Function
    Friend Function GetTxtCodigo() As TextBox
        Return txtCodigo
    End Function
    Friend Function GetTxtPuntos() As TextBox
        Return txtPuntos
    End Function
    Friend Function GetTxtResumen() As TextBox
        Return txtResumen
    End Function
    Friend ReadOnly Property g_tlpBotones() As Panel
        Get
            Return Panel1
        End Get
    End Property
End Class
End Namespace
