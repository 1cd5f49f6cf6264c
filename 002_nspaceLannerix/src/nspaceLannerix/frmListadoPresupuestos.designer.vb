Namespace nspaceLannerix
Partial Class frmListadoPresupuestos
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboUsuarios As System.Windows.Forms.ComboBox
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents panelUsuarios As System.Windows.Forms.Panel
    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents acceptButton As System.Windows.Forms.Button
    Friend WithEvents btnBuscarPre As System.Windows.Forms.Button
    Friend WithEvents btnEliminarPre As System.Windows.Forms.Button
    Friend WithEvents rbtBuscar As System.Windows.Forms.GroupBox
    Friend WithEvents clientPhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents rbtBuscarTelefonoCli As System.Windows.Forms.RadioButton
    Friend WithEvents rbtBuscarNombreCli As System.Windows.Forms.RadioButton
    Friend WithEvents tradeNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents rbtBuscarFecha As System.Windows.Forms.RadioButton
    Friend WithEvents rbtBuscarTodos As System.Windows.Forms.RadioButton
    Friend WithEvents rbtBuscarNombreCom As System.Windows.Forms.RadioButton
    Friend WithEvents clientNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents budgetDateFromPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents budgetDateToPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents firstPanel As System.Windows.Forms.Panel
    Friend WithEvents helpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btnActualizarPresupuestos As System.Windows.Forms.Button
    Friend WithEvents progressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblActualizando As System.Windows.Forms.Label
    Friend WithEvents panel2 As System.Windows.Forms.Panel
    Friend WithEvents flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
End Namespace
