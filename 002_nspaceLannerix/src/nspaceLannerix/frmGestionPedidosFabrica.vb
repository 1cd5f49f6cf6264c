' Declares the order-management form's controls and state, and releases its designer components on
' disposal. Controls are declared WithEvents so that Handles clauses can bind to their events.
' Public detail-line fields let another form hand shared objects to this one. Private fields track
' the saved texts, a dirty flag and the current selection. Friend accessors return three live
' controls to other code in the assembly.
Imports nspaceLannerix

Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so the managed container is
        ' left alone; the Nothing check covers a form that never had components added to the
        ' container.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call runs on every path, so the form's own window resources are released even
        ' when the container is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend gives other code in the assembly direct access to these controls, and WithEvents lets
    ''' event handlers be attached declaratively.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtObs As System.Windows.Forms.TextBox
    Friend WithEvents txtComercial As System.Windows.Forms.TextBox
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtResumen As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblComercial As System.Windows.Forms.Label
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents lblObs As System.Windows.Forms.Label
    Friend WithEvents lblResumen As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtNumPed As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaPed As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEmails As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkCerrarPedido As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents panelPedidoCerrado As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtRefPed As System.Windows.Forms.TextBox
    Friend WithEvents txtCompromiso As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip

    ' ATRIBUTOS
    ' 1 -> Generales (Heredados de formularios Padres) 

    Public g_ldGruposPedidos As LineaDetalleGruposPedidos = Nothing
    ''' <summary>
    ''' These public fields start as Nothing and stay Nothing until a caller assigns them, so code
    ''' that reads them must handle that case.
    ''' </summary>
    Public g_ldElementosPedidos As LineaDetalleElementosPedidos = Nothing
    Public g_ldElementosGruposPedidos As LineaDetalleElementosGruposPedidos = Nothing
    ''' <summary>
    ''' With no initializer, this reference-type field also defaults to Nothing.
    ''' </summary>
    Public g_ldCompoPedidos As LineaDetalleComposicionPedidos


    ' 2 -> Propios (Formulario Actual)
    Private _budgetId As Integer
    Private _orderId As Integer


    ''' <summary>
    ''' Starting False means a newly created form reports no unsaved changes.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' These initial values are read from Lannerix members once, when the instance is constructed
    ''' and before InitializeComponent runs; reassigning those members later does not change these
    ''' fields.
    ''' </summary>
    Private _savedReferenceText As String = Lannerix.IDCABECERAPRESPUESTOS
    Private _savedSummaryText As String
    Private _savedObservationsText As String
    Private _savedCommitmentText As String
    Private _orderCode As String = Lannerix.IDClienteCabeceraPresupuestos
    Private _headerLine As LineaDetalleCabeceraPedidos
    Private _needsEarlySave As Boolean = False
    Private _lastValue As String = Lannerix.numeroPresupuesto
    Private _selectedLineKey As String = Lannerix.CODIGOCOMERCIAL
    ''' <summary>
    ''' The selection state starts at zero or False, which is its value before anything has been
    ''' selected.
    ''' </summary>
    Private _selectedGroupElementId As Integer = 0
    Private _childIndex As Integer = 0
    Private _selectedGroupKey As String = Lannerix.ENTIDAD
    Private _groupOrder As Integer = 0
    Private _groupUnits As Double = 0
    Private _groupPosition As Integer = 0
    Private _groupElementSelected As Boolean = False
    ''' <summary>
    ''' The data set has no initializer, so it is Nothing until code assigns it.
    ''' </summary>
    Private _dataSet As DataSet

    ' FUNCIONES
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' The accessors return the control instances themselves rather than copies, so callers can
    ''' change layout, enabled state or event wiring on the live form.
    ''' </summary>
    Friend Function GetTableCabeceraLineasDetalle() As TableLayoutPanel
        Return TableCabeceraLineasDetalle
    End Function

    Friend Function GetBtnSubirLineaDetalle() As Button
        Return btnSubirLineaDetalle
    End Function

    Friend Function GetBtnBajarLineaDetalle() As Button
        Return btnBajarLineaDetalle
    End Function

End Class
End Namespace
