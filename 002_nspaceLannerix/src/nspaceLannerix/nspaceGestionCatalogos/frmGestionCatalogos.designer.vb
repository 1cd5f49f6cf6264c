Namespace nspaceLannerix.nspaceGestionCatalogos
Partial Public Class frmGestionCatalogos
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGestionCatalogos))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblUsuarioBloqueo = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PanelInfo = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.btnCerrarPanel = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnInfo = New System.Windows.Forms.Button()
        Me.btnMostrarColumnas = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.PanelInfo.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.lblUsuarioBloqueo)
        Me.Panel1.Location = New System.Drawing.Point(-4, -15)
        Me.Panel1.Name = "pnlCabecera"
        Me.Panel1.Size = New System.Drawing.Size(988, 46)
        Me.Panel1.TabIndex = 54
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.lannerixpequeno30
        Me.PictureBox2.Location = New System.Drawing.Point(869, 17)
        Me.PictureBox2.Name = "picLogo"
        Me.PictureBox2.Size = New System.Drawing.Size(110, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'lblUsuarioBloqueo
        '
        Me.lblUsuarioBloqueo.ForeColor = System.Drawing.Color.Firebrick
        Me.lblUsuarioBloqueo.Location = New System.Drawing.Point(13, 24)
        Me.lblUsuarioBloqueo.Name = "lblSubtitulo"
        Me.lblUsuarioBloqueo.Size = New System.Drawing.Size(790, 14)
        Me.lblUsuarioBloqueo.TabIndex = 102
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(7, 7)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(0, 0)
        Me.TableLayoutPanel1.TabIndex = 104
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.AutoScroll = True
        Me.Panel5.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel5.Location = New System.Drawing.Point(6, 35)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "pnlFondo"
        Me.Panel5.Size = New System.Drawing.Size(967, 557)
        Me.Panel5.TabIndex = 105
        '
        'PanelInfo
        '
        Me.PanelInfo.BackColor = System.Drawing.Color.LightGray
        Me.PanelInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelInfo.Controls.Add(Me.Label8)
        Me.PanelInfo.Controls.Add(Me.Label9)
        Me.PanelInfo.Controls.Add(Me.Label3)
        Me.PanelInfo.Controls.Add(Me.Label4)
        Me.PanelInfo.Controls.Add(Me.Label1)
        Me.PanelInfo.Controls.Add(Me.Label2)
        Me.PanelInfo.Controls.Add(Me.Label31)
        Me.PanelInfo.Controls.Add(Me.Label32)
        Me.PanelInfo.Controls.Add(Me.Label30)
        Me.PanelInfo.Controls.Add(Me.Label18)
        Me.PanelInfo.Controls.Add(Me.Label22)
        Me.PanelInfo.Controls.Add(Me.Label25)
        Me.PanelInfo.Controls.Add(Me.Label26)
        Me.PanelInfo.Controls.Add(Me.Label27)
        Me.PanelInfo.Controls.Add(Me.Label28)
        Me.PanelInfo.Controls.Add(Me.Label21)
        Me.PanelInfo.Controls.Add(Me.Label16)
        Me.PanelInfo.Controls.Add(Me.Label17)
        Me.PanelInfo.Controls.Add(Me.Label15)
        Me.PanelInfo.Controls.Add(Me.Label10)
        Me.PanelInfo.Controls.Add(Me.Label11)
        Me.PanelInfo.Controls.Add(Me.Label6)
        Me.PanelInfo.Controls.Add(Me.Label7)
        Me.PanelInfo.Controls.Add(Me.Label5)
        Me.PanelInfo.Controls.Add(Me.Panel7)
        Me.PanelInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelInfo.Location = New System.Drawing.Point(341, 115)
        Me.PanelInfo.Name = "pnlConfigurarDatos"
        Me.PanelInfo.Size = New System.Drawing.Size(318, 300)
        Me.PanelInfo.TabIndex = 106
        Me.PanelInfo.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(92, 127)
        Me.Label8.Name = "lblAnotacionEmisor1"
        Me.Label8.Size = New System.Drawing.Size(141, 13)
        Me.Label8.TabIndex = 133
        Me.Label8.Text = "Editar las letras desde 'Emit'"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(25, 127)
        Me.Label9.Name = "lblSerieEmisor"
        Me.Label9.Size = New System.Drawing.Size(30, 13)
        Me.Label9.TabIndex = 132
        Me.Label9.Text = "serE"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(92, 87)
        Me.Label3.Name = "lblNumeroEmisor1"
        Me.Label3.Size = New System.Drawing.Size(181, 13)
        Me.Label3.TabIndex = 131
        Me.Label3.Text = "Editar los numeros desde 'Emit'"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(25, 87)
        Me.Label4.Name = "lblNumero"
        Me.Label4.Size = New System.Drawing.Size(23, 13)
        Me.Label4.TabIndex = 130
        Me.Label4.Text = "Num"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(92, 67)
        Me.Label1.Name = "lblSerie"
        Me.Label1.Size = New System.Drawing.Size(181, 13)
        Me.Label1.TabIndex = 129
        Me.Label1.Text = "Se usará el numeroSerie de 'Emit'"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 67)
        Me.Label2.Name = "Label33"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 128
        Me.Label2.Text = "Ser"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(92, 269)
        Me.Label31.Name = "lblNumero1"
        Me.Label31.Size = New System.Drawing.Size(106, 13)
        Me.Label31.TabIndex = 127
        Me.Label31.Text = "Fecha de inicio Uso"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(92, 248)
        Me.Label32.Name = "Label3"
        Me.Label32.Size = New System.Drawing.Size(151, 13)
        Me.Label32.TabIndex = 126
        Me.Label32.Text = "Fecha de fin de Validez"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(92, 107)
        Me.Label30.Name = "Label15"
        Me.Label30.Size = New System.Drawing.Size(124, 13)
        Me.Label30.TabIndex = 125
        Me.Label30.Text = "Número del Timbrado"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(92, 227)
        Me.Label18.Name = "lblNumeroSerieEmisor0"
        Me.Label18.Size = New System.Drawing.Size(140, 13)
        Me.Label18.TabIndex = 124
        Me.Label18.Text = "Válido hasta el comprobante"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(92, 206)
        Me.Label22.Name = "Label19"
        Me.Label22.Size = New System.Drawing.Size(153, 13)
        Me.Label22.TabIndex = 123
        Me.Label22.Text = "Válido desde el comprobante"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(25, 269)
        Me.Label25.Name = "Label32"
        Me.Label25.Size = New System.Drawing.Size(24, 13)
        Me.Label25.TabIndex = 120
        Me.Label25.Text = "Fin:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(25, 248)
        Me.Label26.Name = "lblNumeroSerieUsuario0"
        Me.Label26.Size = New System.Drawing.Size(32, 13)
        Me.Label26.TabIndex = 119
        Me.Label26.Text = "Valid"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(25, 227)
        Me.Label27.Name = "Label36"
        Me.Label27.Size = New System.Drawing.Size(37, 13)
        Me.Label27.TabIndex = 118
        Me.Label27.Text = "Valid:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(25, 206)
        Me.Label28.Name = "Label37"
        Me.Label28.Size = New System.Drawing.Size(41, 13)
        Me.Label28.TabIndex = 117
        Me.Label28.Text = "Inicio:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(92, 185)
        Me.Label21.Name = "lblNumeroSerieUsuario1"
        Me.Label21.Size = New System.Drawing.Size(200, 13)
        Me.Label21.TabIndex = 113
        Me.Label21.Text = "El comprobante anterior al uso del timbra"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(92, 165)
        Me.Label16.Name = "lblNumeroSerieUsuario2"
        Me.Label16.Size = New System.Drawing.Size(189, 13)
        Me.Label16.TabIndex = 112
        Me.Label16.Text = "Se usará el número de timbrado "
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(92, 146)
        Me.Label17.Name = "Label41"
        Me.Label17.Size = New System.Drawing.Size(202, 13)
        Me.Label17.TabIndex = 111
        Me.Label17.Text = "El siguiente comprobante del timbrado"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(92, 48)
        Me.Label15.Name = "Label34"
        Me.Label15.Size = New System.Drawing.Size(181, 13)
        Me.Label15.TabIndex = 110
        Me.Label15.Text = "Editar el registro desde el 'Admin'"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(25, 185)
        Me.Label10.Name = "Label20"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 104
        Me.Label10.Text = "Valid"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(25, 165)
        Me.Label11.Name = "Label7"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 103
        Me.Label11.Text = "Unique"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(25, 146)
        Me.Label6.Name = "Label4"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 102
        Me.Label6.Text = "Cant:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(25, 107)
        Me.Label7.Name = "Label14"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 101
        Me.Label7.Text = "Tmbr:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(25, 48)
        Me.Label5.Name = "Label2"
        Me.Label5.Size = New System.Drawing.Size(23, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Title"
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.btnCerrarPanel)
        Me.Panel7.Controls.Add(Me.Label12)
        Me.Panel7.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.Panel7.Location = New System.Drawing.Point(-4, -2)
        Me.Panel7.Name = "pnlTituloNuevoRegistro"
        Me.Panel7.Size = New System.Drawing.Size(329, 36)
        Me.Panel7.TabIndex = 55
        '
        'btnCerrarPanel
        '
        Me.btnCerrarPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrarPanel.BackColor = System.Drawing.Color.Transparent
        Me.btnCerrarPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCerrarPanel.Image = My.Resources.Resources.ButtonX_tool_30
        Me.btnCerrarPanel.Location = New System.Drawing.Point(300, 3)
        Me.btnCerrarPanel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCerrarPanel.Name = "btnCerrarPanelAnadir"
        Me.btnCerrarPanel.Size = New System.Drawing.Size(17, 17)
        Me.btnCerrarPanel.TabIndex = 5053
        Me.btnCerrarPanel.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(10, 16)
        Me.Label12.Name = "lblTituloAnadirAdaptador"
        Me.Label12.Size = New System.Drawing.Size(197, 13)
        Me.Label12.TabIndex = 107
        Me.Label12.Text = "Panel Nuevo Registro"
        '
        'btnInfo
        '
        Me.btnInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInfo.AutoSize = True
        Me.btnInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnInfo.BackColor = System.Drawing.Color.LightGray
        Me.btnInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInfo.Image = My.Resources.Resources.disk_32
        Me.btnInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInfo.Location = New System.Drawing.Point(869, 595)
        Me.btnInfo.Name = "btnAceptar"
        Me.btnInfo.Size = New System.Drawing.Size(53, 34)
        Me.btnInfo.TabIndex = 99
        Me.btnInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnInfo, "Guardar cambios de un Registro")
        Me.btnInfo.UseVisualStyleBackColor = False
        Me.btnInfo.Visible = False
        '
        'btnMostrarColumnas
        '
        Me.btnMostrarColumnas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMostrarColumnas.AutoSize = True
        Me.btnMostrarColumnas.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnMostrarColumnas.BackColor = System.Drawing.Color.LightGray
        Me.btnMostrarColumnas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMostrarColumnas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMostrarColumnas.Image = My.Resources.Resources.ballpoint_pen_black_32
        Me.btnMostrarColumnas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMostrarColumnas.Location = New System.Drawing.Point(923, 595)
        Me.btnMostrarColumnas.Name = "btnAdministrarGuias"
        Me.btnMostrarColumnas.Size = New System.Drawing.Size(53, 34)
        Me.btnMostrarColumnas.TabIndex = 107
        Me.btnMostrarColumnas.Tag = "Meto"
        Me.btnMostrarColumnas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMostrarColumnas.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnMostrarColumnas, "Administrar Estados de Unidades")
        Me.btnMostrarColumnas.UseVisualStyleBackColor = False
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(977, 637)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(0, 0)
        Me.FlowLayoutPanel2.TabIndex = 108
        '
        'frmGestionCatalogos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(980, 639)
        Me.Controls.Add(Me.PanelInfo)
        Me.Controls.Add(Me.btnMostrarColumnas)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnInfo)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.Panel5)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGestionCatalogos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Panel de gestion de Catalogos"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.PanelInfo.ResumeLayout(False)
        Me.PanelInfo.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
