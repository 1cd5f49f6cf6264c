Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblPanelInfoRes = New System.Windows.Forms.Label()
        Me.pBoxMas = New System.Windows.Forms.PictureBox()
        Me.pboxImagen = New System.Windows.Forms.PictureBox()
        Me.lblPanelInfoRef = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.pBoxMas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPanelInfoRes
        '
        Me.lblPanelInfoRes.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblPanelInfoRes.Location = New System.Drawing.Point(5, 4)
        Me.lblPanelInfoRes.Name = "lblPanelInfoRes"
        Me.lblPanelInfoRes.Size = New System.Drawing.Size(85, 13)
        Me.lblPanelInfoRes.TabIndex = 0
        '
        'pBoxMas
        '
        Me.pBoxMas.Image = Global.My.Resources.Resources._25_frame__Pause_
        Me.pBoxMas.Location = New System.Drawing.Point(81, 111)
        Me.pBoxMas.Name = "pBoxMas"
        Me.pBoxMas.Size = New System.Drawing.Size(16, 14)
        Me.pBoxMas.TabIndex = 2
        Me.pBoxMas.TabStop = False
        Me.pBoxMas.Visible = False
        '
        'pboxImagen
        '
        Me.pboxImagen.Location = New System.Drawing.Point(5, 22)
        Me.pboxImagen.Name = "pboxImagen"
        Me.pboxImagen.Size = New System.Drawing.Size(85, 85)
        Me.pboxImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pboxImagen.TabIndex = 1
        Me.pboxImagen.TabStop = False
        '
        'lblPanelInfoRef
        '
        Me.lblPanelInfoRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanelInfoRef.Location = New System.Drawing.Point(5, 110)
        Me.lblPanelInfoRef.Name = "lblPanelInfoRef"
        Me.lblPanelInfoRef.Size = New System.Drawing.Size(70, 13)
        Me.lblPanelInfoRef.TabIndex = 3
        '
        'PanelInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.lblPanelInfoRef)
        Me.Controls.Add(Me.pBoxMas)
        Me.Controls.Add(Me.lblPanelInfoRes)
        Me.Controls.Add(Me.pboxImagen)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "PanelInfo"
        Me.Size = New System.Drawing.Size(99, 129)
        CType(Me.pBoxMas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pboxImagen As System.Windows.Forms.PictureBox
    Friend WithEvents lblPanelInfoRes As System.Windows.Forms.Label
    Friend WithEvents pBoxMas As System.Windows.Forms.PictureBox
    Friend WithEvents lblPanelInfoRef As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    ' The accessors the catalogue windows reach this tile's controls through.
    Friend Function GetResumenLabel() As Label
        Return lblPanelInfoRes
    End Function
    Friend Function GetReferenciaLabel() As Label
        Return lblPanelInfoRef
    End Function
    Friend Function GetImageBox() As PictureBox
        Return pboxImagen
    End Function
    Friend Function GetMasBox() As PictureBox
        Return pBoxMas
    End Function
End Class
End Namespace
