Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineaCabeceraEntregaCuenta
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.DeliveryDateLabel = New System.Windows.Forms.Label
        Me.AmountLabel = New System.Windows.Forms.Label
        Me.NotesLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'DeliveryDateLabel
        '
        Me.DeliveryDateLabel.AutoSize = True
        Me.DeliveryDateLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DeliveryDateLabel.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeliveryDateLabel.Location = New System.Drawing.Point(36, 3)
        Me.DeliveryDateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DeliveryDateLabel.Name = "lblFechaEntrega"
        Me.DeliveryDateLabel.Size = New System.Drawing.Size(76, 12)
        Me.DeliveryDateLabel.TabIndex = 0
        Me.DeliveryDateLabel.Text = "FECHA ENTREGA"
        '
        'AmountLabel
        '
        Me.AmountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AmountLabel.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AmountLabel.Location = New System.Drawing.Point(1079, 3)
        Me.AmountLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AmountLabel.Name = "lblImporte"
        Me.AmountLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AmountLabel.Size = New System.Drawing.Size(88, 12)
        Me.AmountLabel.TabIndex = 1
        Me.AmountLabel.Text = "Imp"
        Me.AmountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NotesLabel
        '
        Me.NotesLabel.AutoSize = True
        Me.NotesLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NotesLabel.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesLabel.Location = New System.Drawing.Point(136, 3)
        Me.NotesLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NotesLabel.Name = "lblObservaciones"
        Me.NotesLabel.Size = New System.Drawing.Size(81, 12)
        Me.NotesLabel.TabIndex = 7
        Me.NotesLabel.Text = "OBSERVACIONES"
        '
        'LineaCabeceraEntregaCuenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.NotesLabel)
        Me.Controls.Add(Me.AmountLabel)
        Me.Controls.Add(Me.DeliveryDateLabel)
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "LineaCabeceraEntregaCuenta"
        Me.Size = New System.Drawing.Size(1171, 15)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DeliveryDateLabel As System.Windows.Forms.Label
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
End Class
End Namespace
