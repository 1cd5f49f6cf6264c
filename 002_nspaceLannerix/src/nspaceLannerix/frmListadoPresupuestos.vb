' Declares the state, controls and constructors of a Windows Forms form. Shared fields hold search
' values at type level, so every instance sees and overwrites the same values. Each constructor
' calls InitializeComponent before doing its own setup, and each one sets up different state:
' window placement, a Lannerix.Lannerix reference, or a shared g_fabricante value.
Imports System.Data.SqlClient
Imports nspaceClases
Imports nspaceApoio
Imports nspaceLannerix
Imports nspaceGlobal

Namespace nspaceLannerix
Partial Public Class frmListadoPresupuestos
    Inherits System.Windows.Forms.Form

#Region " Declaraciones "
    ''' <summary>
    ''' Shared initializers run once for the type, not once per form, so both dates hold the current
    ''' date in the current culture's short format as of the first use of the class, not as of each
    ''' form's creation.
    ''' </summary>
    Protected Friend Shared g_fecha_pre1 As String = Now.ToShortDateString
    Protected Friend Shared g_fecha_pre2 As String = Now.ToShortDateString
    ''' <summary>
    ''' These shared strings have no initializer, so they start as Nothing and g_id_usuario starts
    ''' at 0 until some code assigns them.
    ''' </summary>
    Protected Friend Shared g_telefono As String
    Protected Friend Shared g_nombreComercial As String
    Protected Friend Shared g_nombreCliente As String
    Protected Friend Shared g_nombreUsuario As String
    Protected Friend Shared g_Codigo As String
    Protected Friend Shared g_Numero As String
    Protected Friend Shared g_Numero_propuesta As String
    Protected Friend Shared g_id_usuario As Integer

    ''' <summary>
    ''' Only the constructor taking a Lannerix.Lannerix sets this field; forms built with the other
    ''' constructors leave it Nothing.
    ''' </summary>
    Private _budgetGrid As Lannerix.Lannerix
    Private _budgetDataSet As DataSet

    Private _budgetFilter As String = "frmListadoPresupuestos"
    Public g_cerrar_lannerix As Boolean = True
#End Region

#Region " Controles "
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events; each field is
    ''' Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblUsuarioBloqueo2 As System.Windows.Forms.Label
    Friend WithEvents btnNuevoPre2 As System.Windows.Forms.Button
    Friend WithEvents dgListadoPresupuestos2 As System.Windows.Forms.DataGridView
    Friend WithEvents txtNumero2 As System.Windows.Forms.TextBox
    Friend WithEvents rbtBuscarNumero2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtCodigo2 As System.Windows.Forms.TextBox
    Friend WithEvents rbtBuscarCodigo2 As System.Windows.Forms.RadioButton
    Friend WithEvents chkPresupuestosConfirmados2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtNumeroPropuesta2 As System.Windows.Forms.TextBox
    Friend WithEvents rbtBuscarNumeroPropuesta2 As System.Windows.Forms.RadioButton
    Friend WithEvents btnXML As System.Windows.Forms.Button
    Friend WithEvents panelGenerarXML As System.Windows.Forms.Panel
    Friend WithEvents btnGenerarXML As System.Windows.Forms.Button
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents BtnExaminar As System.Windows.Forms.Button
    Friend WithEvents txtRuta2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FBD1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnCerrarPanelGenerarXML As System.Windows.Forms.Button
    Friend WithEvents cboUsuarios2 As System.Windows.Forms.ComboBox
#End Region

#Region " Constructores "
    Public Sub New()

        MyBase.New()

        'Llamada necesaria para el diseñador de Windows Forms.
        InitializeComponent()
        ' Setting this after InitializeComponent overrides any designer value; the other
        ' constructors keep the designer's start position.
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    Public Sub New(ByVal frm As Lannerix.Lannerix)

        MyBase.New()

        'Llamada necesaria para el diseñador de Windows Forms.
        InitializeComponent()
        _budgetGrid = frm

    End Sub

    ''' <summary>
    ''' Because this field is Shared, the string constructor overwrites it for every instance, and
    ''' the other constructors never reset it, so it keeps the last value passed.
    ''' </summary>
    Protected Friend Shared g_fabricante As String = String.Empty
    Public Sub New(ByVal p_fabricante As String)

        MyBase.New()

        'Llamada necesaria para el diseñador de Windows Forms.
        InitializeComponent()

        g_fabricante = p_fabricante


    End Sub
#End Region

#Region " Propiedades del control "

    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents txtTelCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreComercial As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaPresupuesto1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtFechaPresupuesto2 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Without WithEvents, Handles clauses cannot bind to this box's events; it is created with
    ''' each form instance.
    ''' </summary>
    Private _reportBox As New RichTextBox

    ''' <summary>
    ''' These per-instance flags start False and the coordinates start at 0, before any constructor
    ''' body runs.
    ''' </summary>
    Private _isLoaded As Boolean = False
    Private _isBusy As Boolean = False
    Private _dragStartX As Integer = 0
    Private _dragStartY As Integer = 0
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

#End Region

End Class
End Namespace
