' Defines part of the Lannerix window: its two constructors, the controls it holds as WithEvents
' fields, and the working state it keeps in private and public fields. Both constructors build the
' controls with InitializeComponents and only then pass the form to DL_General.traducir, so
' translation runs on controls that already exist. The constructor that takes a file name also
' stores that name in g_ficheroDBF and in AppGlobals.AppData.gg_archivoDBF before translation
' runs. VB runs the field initializers below right after MyBase.New in either constructor, so
' every field already holds its starting value when InitializeComponents runs.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports System.Threading
Imports System.Globalization 'Para cambiar de idioma
Imports RichTextBoxLinks
Imports MySql.Data.MySqlClient
Imports DataLayer

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Builds the window without assigning any file name, so g_ficheroDBF and
    ''' AppGlobals.AppData.gg_archivoDBF keep whatever values they already held.
    ''' </summary>
    Public Sub New()
        ' The base Form constructor has to run first, and VB runs this class's field initializers
        ' straight after it, before InitializeComponents.
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponents()

        'Agregue cualquier instrucción de inicialización después de la llamada a InitializeComponents()
        'TRADUCCION AUTOMATICA DE CONTROLES
        '*******************************************************************************************
        DL_General.traducir(Me)
        '*******************************************************************************************
    End Sub

    ''' <summary>
    ''' Opens the window for a given file name. The name is written to two places so that this class
    ''' and AppGlobals.AppData hold the same value. Neither assignment checks the string, so a
    ''' Nothing or empty name is stored as it is.
    ''' </summary>
    Public Sub New(ByVal fichero As String)
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponents()

        'Agregue cualquier instrucción de inicialización después de la llamada a InitializeComponents()

        g_ficheroDBF = fichero
        ' Because g_ficheroDBF is Shared, the assignment just above changes the value that every
        ' Lannerix instance sees. This line copies the same string into AppGlobals.AppData, and
        ' both writes finish before DL_General.traducir is called.
        AppGlobals.AppData.gg_archivoDBF = fichero
        '*******************************************************************************************
        DL_General.traducir(Me)
        '*******************************************************************************************
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets this class attach handlers with Handles clauses. If a different
    ''' control is assigned to one of these fields, those handlers move to the new object and stop
    ''' firing for the old one.
    ''' </summary>
    Friend WithEvents OpenDBF As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents lblResumen As System.Windows.Forms.Label
    Friend WithEvents txtResumen As System.Windows.Forms.TextBox
    Friend WithEvents lblObs As System.Windows.Forms.Label
    Friend WithEvents txtObs As System.Windows.Forms.TextBox
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents lblComercial As System.Windows.Forms.Label
    Friend WithEvents txtComercial As System.Windows.Forms.TextBox
    Friend WithEvents btnAgregarCli As System.Windows.Forms.Button
    Friend WithEvents btnAgregarCom As System.Windows.Forms.Button
    Friend WithEvents lblFPA As System.Windows.Forms.Label
    Friend WithEvents lblFenv As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnAgregarfenvio As System.Windows.Forms.Button
    Friend WithEvents btnAgregarfpago As System.Windows.Forms.Button
    Friend WithEvents cmbFEnvio As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFPago As System.Windows.Forms.ComboBox
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnListadoPresupuestos As System.Windows.Forms.Button

    ''' <summary>
    ''' mnuDetalle and the MenuItem fields use the older ContextMenu/MenuItem classes, while
    ''' ContextMenuStrip1 and ContextMenuStripOcultarColumnas further down use ToolStrip-based
    ''' menus. The two families have different item types, so items cannot be moved from one kind of
    ''' menu to the other.
    ''' </summary>
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDetalle As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuAadirComp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAadirElem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEliminar As System.Windows.Forms.MenuItem

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDiasVal As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFechaPre As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Despite its txt prefix, txtFechaVal is a DateTimePicker, so it holds a date value rather
    ''' than free text, unlike txtFechaPre just above it.
    ''' </summary>
    Friend WithEvents txtFechaVal As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtNumPre As System.Windows.Forms.TextBox
    Friend WithEvents txtCodComercial As System.Windows.Forms.TextBox
    Friend WithEvents mnuAadirLineaTexto As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOcultarComposiciones As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMostrarComposiciones As System.Windows.Forms.MenuItem
    Friend WithEvents btnTarifas As System.Windows.Forms.Button
    Friend WithEvents btnPedido As System.Windows.Forms.Button
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tpPpal As System.Windows.Forms.TabPage
    Friend WithEvents btnBorrarPedidos As System.Windows.Forms.Button
    Friend WithEvents txtObsLinea As System.Windows.Forms.TextBox
    Friend WithEvents txtMedicionLinea As System.Windows.Forms.TextBox
    Friend WithEvents txtFondoLinea As System.Windows.Forms.TextBox
    Friend WithEvents txtAnchoLinea As System.Windows.Forms.TextBox
    Friend WithEvents txtAltoLinea As System.Windows.Forms.TextBox
    Friend WithEvents txtRefLinea As System.Windows.Forms.TextBox
    Friend WithEvents lblMedicion As System.Windows.Forms.Label
    Friend WithEvents lblAlto As System.Windows.Forms.Label
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents lblRef As System.Windows.Forms.Label
    Friend WithEvents picElemento As System.Windows.Forms.PictureBox
    Friend WithEvents lblUnidad As System.Windows.Forms.Label
    Friend WithEvents txtUnidadLinea As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarPed As System.Windows.Forms.Button
    ''' <summary>
    ''' rbtBuscar is a GroupBox, not a RadioButton, even though it shares the rbt prefix with the
    ''' three RadioButton fields that follow.
    ''' </summary>
    Friend WithEvents rbtBuscar As System.Windows.Forms.GroupBox
    Friend WithEvents rbtCerrados As System.Windows.Forms.RadioButton
    Friend WithEvents rbtBuscarTodos As System.Windows.Forms.RadioButton
    Friend WithEvents rbtEnviados As System.Windows.Forms.RadioButton
    Friend WithEvents panelcargarPre As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnConfiguracion As System.Windows.Forms.Button
    ''' <summary>
    ''' subProceso is a BackgroundWorker, so its DoWork handler runs off the UI thread and must not
    ''' touch the form's controls directly. Control updates belong in its ProgressChanged or
    ''' RunWorkerCompleted handlers, which are raised back on the UI thread when the worker is
    ''' started from it.
    ''' </summary>
    Friend WithEvents subProceso As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtDesLinea As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtImporteNetoPre As System.Windows.Forms.TextBox
    Friend WithEvents lblImporteNeto1 As System.Windows.Forms.Label
    Friend WithEvents btnCatalogos As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnBorrarSeleccionadas As System.Windows.Forms.Button
    Friend WithEvents AnadirNuevoElementoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents txtCatalogoLinea As System.Windows.Forms.TextBox
    Friend WithEvents lblCat As System.Windows.Forms.Label
    Friend WithEvents txtFabricanteLinea As System.Windows.Forms.TextBox
    Friend WithEvents lblFab As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents picEmpresa As System.Windows.Forms.PictureBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panelMostrarDatosPre As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtImporteNetoPre2 As System.Windows.Forms.TextBox
    Friend WithEvents lblImporteNeto2 As System.Windows.Forms.Label
    Friend WithEvents txtDto As System.Windows.Forms.TextBox
    Friend WithEvents txtImporteBrutoPre As System.Windows.Forms.TextBox
    Friend WithEvents txtImporteTotalPre As System.Windows.Forms.TextBox
    Friend WithEvents txtIva As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents panelMostrarAcabados As System.Windows.Forms.Panel
    Friend WithEvents chkOfertaConfirmada As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnNuevaEntregaCuenta As System.Windows.Forms.Button
    Friend WithEvents txtTotalEntregaCuenta As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalPendiente As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents tableEntregaCuenta As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' columId through columFechaPed are ColumnHeader objects. In a ListView, a column's position
    ''' in the Columns collection, not the order of the fields here, decides which SubItems index it
    ''' shows.
    ''' </summary>
    Friend WithEvents lstPedidosFabrica As System.Windows.Forms.ListView
    Friend WithEvents columId As System.Windows.Forms.ColumnHeader
    Friend WithEvents columNum_Pre As System.Windows.Forms.ColumnHeader
    Friend WithEvents columRes As System.Windows.Forms.ColumnHeader
    Friend WithEvents columFechaPed As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableCabeceraLineasDetalle As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBajarLineaDetalle As System.Windows.Forms.Button
    Friend WithEvents btnSubirLineaDetalle As System.Windows.Forms.Button
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents lblDatosEmpresa As System.Windows.Forms.Label
    Friend WithEvents lblUsuarioBloqueo As System.Windows.Forms.Label
    Friend WithEvents panelChkOfertaConfirmada As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents btnImprimirEntregas As System.Windows.Forms.Button
    Friend WithEvents btnNuevoPresupuesto As System.Windows.Forms.Button
    Friend WithEvents btnBorrarEntrega As System.Windows.Forms.Button
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents panelcargarTarifas As System.Windows.Forms.Panel
    Friend WithEvents lblEntidad As System.Windows.Forms.Label
    Friend WithEvents ProgressBarTarifas1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblFabricante As System.Windows.Forms.Label
    Friend WithEvents ProgressBarTarifas3 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents txtCodigoPre As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A NotifyIcon stays in the notification area while Visible is True, so it has to be hidden or
    ''' disposed when the window closes, or the icon can linger there.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents btnAgregarPromociones As System.Windows.Forms.Button
    Friend WithEvents cmbPromociones As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuStripOcultarColumnas As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemParametricos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemEspeciales As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panelPromociones As System.Windows.Forms.Panel
    Friend WithEvents chkPromociones As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents picInfoIVA As System.Windows.Forms.PictureBox
    Friend WithEvents picFabricante As System.Windows.Forms.PictureBox
    Friend WithEvents lblDatosFabricante As System.Windows.Forms.Label
    Friend WithEvents panelAcabadosEntidad As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblAcabados As System.Windows.Forms.Label
    Friend WithEvents lblAncho As System.Windows.Forms.Label
    Friend WithEvents lblFondo As System.Windows.Forms.Label
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCerrarPanelAcabados As System.Windows.Forms.Button
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents panelAcabados As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelTodosAcabados As System.Windows.Forms.Panel
    Friend WithEvents btnActualizarPresupuesto As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtImporteDto As System.Windows.Forms.TextBox
    Friend WithEvents txtCodCliente As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItemPunto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemImporteEspecial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panelUsuario As System.Windows.Forms.Panel
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItemImporteEnPuntos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label18 As System.Windows.Forms.Label

#End Region

#Region "Propiedades Lannerix"

    ''' <summary>
    ''' Dim at class level declares a Private field. This one holds a System.Threading.Thread
    ''' object, which is separate from the subProceso BackgroundWorker.
    ''' </summary>
    Dim _workerThread As Thread

    'Para ver acción bloqueada por otro usuario
    Public g_id_pedido As Integer

    ''' <summary>
    ''' Shared like g_ficheroDBF, so one value is common to every Lannerix instance. It starts at
    ''' -1.
    ''' </summary>
    Public Shared g_id_presupuesto As Integer = -1

    ''' <summary>
    ''' These four selection fields are instance fields that start at -1 for each new window, unlike
    ''' g_id_presupuesto above, which all windows share.
    ''' </summary>
    Public g_fenvioSelecc As Integer = -1
    Public g_fpagoSelecc As Integer = -1
    Public g_PromocionSelecc As Integer = -1
    Public g_ecuentaSelecc As Integer = -1
    ''' <summary>
    ''' Private Double working amounts, each starting at 0 in every new window.
    ''' </summary>
    Dim BaseAmount As Double = 0
    Dim DiscountedAmount As Double = 0
    Dim BaseAmount2 As Double = 0
    Dim RoundedTotal As Double = 0
    Dim DiscountPercent As Double = 0
    ''' <summary>
    ''' Both flags start False in each new window.
    ''' </summary>
    Dim _isLoading As Boolean = False
    Dim UserIdMissing As Boolean = False
    ''' <summary>
    ''' g_expandir_grid is the only flag in this group that starts True. g_indice_fila_marcada
    ''' starts at -1, which matches the other selection fields.
    ''' </summary>
    Public g_presupuestoConPedido As Boolean = False
    Public g_expandir_grid As Boolean = True
    Public g_indice_fila_marcada As Integer = -1
    ''' <summary>
    ''' Both error strings must be declared before the initializers that read them further down,
    ''' because VB runs instance initializers in declaration order.
    ''' </summary>
    Public g_texto_error As String = ""
    Public g_texto_error_aux As String = ""
    Dim _isDirty As Boolean = False

    ''' <summary>
    ''' String fields declared without an initializer start as Nothing, not as an empty string. In
    ''' VB, a comparison such as = "" is True for Nothing, but a member call such as .Length on them
    ''' throws until they are assigned.
    ''' </summary>
    Dim _cachedClientName As String
    Dim _cachedClientDetail As String
    Dim _cachedNotesText As String
    Dim _cachedClient As String
    Dim _cachedFechaPresupText As String
    Dim _cachedSearchText As String
    Dim BudgetCode As String
    Dim _cachedPieInformacion2Text As String

    Dim _cachedDescription As String
    Dim _cachedNameText As String
    Dim _cachedDatePickerText As String
    ''' <summary>
    ''' Integer fields declared without an initializer start at 0.
    ''' </summary>
    Dim _lineCounter As Integer
    Dim _selectedGroupId As Integer
    Dim _cachedCatalog As String
    Dim PreviousDiscount As String
    Dim _rawAmount As Double = 0
    Dim MarkedLineId As Integer = 0
    ''' <summary>
    ''' Because initializers run top to bottom, this copies the value g_texto_error holds at
    ''' construction. Strings are immutable, so later assignments to g_texto_error do not change
    ''' OriginalAmountText.
    ''' </summary>
    Dim OriginalAmountText As String = g_texto_error
    ''' <summary>
    ''' Takes the value g_texto_error_aux holds at construction and, like OriginalAmountText, is not
    ''' updated when g_texto_error_aux is later reassigned.
    ''' </summary>
    Public g_idElementoGrupo_Compo As String = g_texto_error_aux
    ''' <summary>
    ''' Starts as String.Empty, unlike the _cached fields above, so member calls on it do not throw
    ''' before its first assignment.
    ''' </summary>
    Public g_idFilaMarcada As String = String.Empty
    ''' <summary>
    ''' SelectedGroupId and _selectedGroupId, declared earlier without an initializer and so also 0,
    ''' are two separate fields. VB ignores case in names but not the leading underscore, so writing
    ''' to one never changes the other.
    ''' </summary>
    Dim SelectedGroupId As Integer = 0
    Dim IsNestedRowMarked As Boolean = False
    ''' <summary>
    ''' The last group quantity, price and discount all start at 0 in each new window.
    ''' </summary>
    Dim _lastGroupQuantity As Double = 0
    Dim _lastGroupPrice As Double = 0
    Dim _lastGroupDiscount As Double = 0
    Dim _isChecked As Boolean = False
    ''' <summary>
    ''' _clickedBoxText and _decoFileName read ClUtilidades.g_n and ClUtilidades.g_s once, when the
    ''' window is created. Assigning a new value to those members later does not reach these two
    ''' fields.
    ''' </summary>
    Dim _clickedBoxText As String = ClUtilidades.g_n
    Dim _decoFileName As String = ClUtilidades.g_s
    'Fichero configuración
    Dim _cachedSurchargeText As String
    ''' <summary>
    ''' The input, address, country, state and zip strings have no initializer, so each starts as
    ''' Nothing until it is assigned.
    ''' </summary>
    Dim _cachedInputText As String
    Dim _cachedAddressText As String
    Dim _cachedCountryText As String
    Dim _cachedStateText As String
    Dim _cachedZipText As String
    Dim _keyDownMessage As Integer = 256
    ''' <summary>
    ''' No frmProgreso instance is created here, so _progressForm stays Nothing until one is
    ''' assigned, and it must be created before any member of it is used.
    ''' </summary>
    Dim _progressForm As frmProgreso
    ''' <summary>
    ''' Both drag flags start False in each new window.
    ''' </summary>
    Dim _dragging As Boolean = False
    Dim _dragStarted As Boolean = False

    ''' <summary>
    ''' The drag start coordinates are plain Integer fields, both 0 until assigned.
    ''' </summary>
    Dim _dragStartX As Integer = 0
    Dim _dragStartY As Integer = 0

#End Region

End Class
End Namespace
