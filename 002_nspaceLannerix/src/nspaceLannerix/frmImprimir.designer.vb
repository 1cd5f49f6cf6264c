Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImprimir
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SendEmailButton As System.Windows.Forms.Button
    Friend WithEvents ToolTipControl As System.Windows.Forms.ToolTip
    Friend WithEvents ExportPdfButton As System.Windows.Forms.Button
    Friend WithEvents FileSaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ExportDocButton As System.Windows.Forms.Button
    Friend WithEvents ReportViewer As CrystalDecisions.Windows.Forms.CrystalReportViewer
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImprimir))
        Me.ReportViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.SendEmailButton = New System.Windows.Forms.Button
        Me.ToolTipControl = New System.Windows.Forms.ToolTip(Me.components)
        Me.ExportPdfButton = New System.Windows.Forms.Button
        Me.ExportDocButton = New System.Windows.Forms.Button
        Me.FileSaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'ReportViewer
        '
        Me.ReportViewer.ActiveViewIndex = -1
        Me.ReportViewer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReportViewer.Cursor = System.Windows.Forms.Cursors.Default
        Me.ReportViewer.DisplayGroupTree = False
        Me.ReportViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer.EnableToolTips = False
        Me.ReportViewer.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer.Name = "crvImprimir"
        Me.ReportViewer.SelectionFormula = ""
        Me.ReportViewer.ShowCloseButton = False
        Me.ReportViewer.ShowGotoPageButton = False
        Me.ReportViewer.ShowGroupTreeButton = False
        Me.ReportViewer.ShowRefreshButton = False
        Me.ReportViewer.ShowTextSearchButton = False
        Me.ReportViewer.Size = New System.Drawing.Size(940, 761)
        Me.ReportViewer.TabIndex = 0
        Me.ReportViewer.ViewTimeSelectionFormula = ""
        '
        'SendEmailButton
        '
        Me.SendEmailButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.SendEmailButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SendEmailButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SendEmailButton.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.SendEmailButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.SendEmailButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.SendEmailButton.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SendEmailButton.Image = My.Resources.Resources.mail
        Me.SendEmailButton.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.SendEmailButton.Location = New System.Drawing.Point(385, 1)
        Me.SendEmailButton.Name = "btnEnviarEmail"
        Me.SendEmailButton.Size = New System.Drawing.Size(74, 26)
        Me.SendEmailButton.TabIndex = 1
        Me.SendEmailButton.Text = "Email"
        Me.SendEmailButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipControl.SetToolTip(Me.SendEmailButton, "Enviar por email")
        Me.SendEmailButton.UseVisualStyleBackColor = False
        '
        'ExportPdfButton
        '
        Me.ExportPdfButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ExportPdfButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ExportPdfButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExportPdfButton.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ExportPdfButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ExportPdfButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ExportPdfButton.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportPdfButton.Image = My.Resources.Resources.pdf
        Me.ExportPdfButton.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ExportPdfButton.Location = New System.Drawing.Point(257, 1)
        Me.ExportPdfButton.Name = "btnExportarPdf"
        Me.ExportPdfButton.Size = New System.Drawing.Size(60, 26)
        Me.ExportPdfButton.TabIndex = 2
        Me.ExportPdfButton.Text = "Pdf"
        Me.ExportPdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipControl.SetToolTip(Me.ExportPdfButton, "Exportar a pdf")
        Me.ExportPdfButton.UseVisualStyleBackColor = False
        '
        'ExportDocButton
        '
        Me.ExportDocButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ExportDocButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ExportDocButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExportDocButton.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ExportDocButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ExportDocButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ExportDocButton.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportDocButton.Image = My.Resources.Resources.excel
        Me.ExportDocButton.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ExportDocButton.Location = New System.Drawing.Point(317, 1)
        Me.ExportDocButton.Name = "btnExportarDoc"
        Me.ExportDocButton.Size = New System.Drawing.Size(62, 26)
        Me.ExportDocButton.TabIndex = 3
        Me.ExportDocButton.Text = "Excel"
        Me.ExportDocButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipControl.SetToolTip(Me.ExportDocButton, "Exportar a Excel sin detalle de precios")
        Me.ExportDocButton.UseVisualStyleBackColor = False
        '
        'FileSaveDialog
        '
        Me.FileSaveDialog.DefaultExt = "pdf"
        Me.FileSaveDialog.Filter = "Pdf files (*.pdf) | *.pdf"
        '
        'frmImprimir
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(940, 761)
        Me.Controls.Add(Me.ExportDocButton)
        Me.Controls.Add(Me.ExportPdfButton)
        Me.Controls.Add(Me.SendEmailButton)
        Me.Controls.Add(Me.ReportViewer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImprimir"
        Me.ShowInTaskbar = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
