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
    ' Controls that InitializeComponent creates.
    Friend WithEvents BtnDatos As System.Windows.Forms.Button
    Friend WithEvents BtnExportar As System.Windows.Forms.Button
    Friend WithEvents btngrabar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents dtpFEchaDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbAlbaranes As System.Windows.Forms.RadioButton
    Friend WithEvents rbCodigoCliente As System.Windows.Forms.RadioButton
    Friend WithEvents rbFecha As System.Windows.Forms.RadioButton
    Friend WithEvents rbTodos As System.Windows.Forms.RadioButton
    Friend WithEvents rbcliente As System.Windows.Forms.RadioButton
    Friend WithEvents txtAlbaranes As System.Windows.Forms.TextBox
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoCliente As System.Windows.Forms.TextBox
    ' Controls the code uses and no layout places.
    Friend WithEvents btnBorrarPresupuestos As New System.Windows.Forms.Button
    Friend WithEvents btnPedidoFabrica As New System.Windows.Forms.Button
    Friend WithEvents btnPresupuestar As New System.Windows.Forms.Button
    Friend WithEvents chkMostrarPresupuestados As New System.Windows.Forms.CheckBox
    Friend WithEvents lblFiltrado As New System.Windows.Forms.Label
    Friend WithEvents lblTitComentario As New System.Windows.Forms.Label
    Friend WithEvents pbImportarBBD As New System.Windows.Forms.ProgressBar
    Friend WithEvents tlTips As New System.Windows.Forms.ToolTip
    Friend WithEvents txtTextoBusqueda As New System.Windows.Forms.TextBox
    Friend WithEvents btnEliminar As New System.Windows.Forms.Button
    Friend WithEvents btnMostrarPresupuesto As New System.Windows.Forms.Button
    Friend WithEvents cbxNombreComercial As New System.Windows.Forms.ComboBox
    Friend WithEvents chkMasFiltros As New System.Windows.Forms.CheckBox
    Friend WithEvents dtpFechaV1 As New System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaV2 As New System.Windows.Forms.DateTimePicker
    Friend WithEvents grupoBusqueda As New System.Windows.Forms.GroupBox
    Friend WithEvents panelSuperior As New System.Windows.Forms.Panel
    Friend WithEvents rbX_cliente As New System.Windows.Forms.RadioButton
    Friend WithEvents rbX_fecha As New System.Windows.Forms.RadioButton
    Friend WithEvents rbX_nombre_comercial As New System.Windows.Forms.RadioButton
    Friend WithEvents rbX_telefono As New System.Windows.Forms.RadioButton
    Friend WithEvents rbX_todos As New System.Windows.Forms.RadioButton
    Friend WithEvents txtTelefono As New System.Windows.Forms.TextBox
    Friend WithEvents btnSeleccion2 As New System.Windows.Forms.Button
    Friend WithEvents cboEstados2 As New System.Windows.Forms.ComboBox
    Friend WithEvents cboTipos2 As New System.Windows.Forms.ComboBox
    Friend WithEvents cboUsuarioFiltro2 As New System.Windows.Forms.ComboBox
    Friend WithEvents dtpDesde2 As New System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpHasta2 As New System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdAbrir As New System.Windows.Forms.Button
    Friend WithEvents cmdAbrirCarpeta As New System.Windows.Forms.Button
    Friend WithEvents cmdBorrar As New System.Windows.Forms.Button
    Friend WithEvents cmdEnviarEmail As New System.Windows.Forms.Button
    Friend WithEvents txtBuscar As New System.Windows.Forms.TextBox
End Class
End Namespace
