' A Windows Forms window built around manufacturer and catalog lists, a catalog tree, an
' information tab and several floating editing panels, opened for a given budget id. Three
' constructors set it up in different ways. The parameterless one only builds the controls. The
' two-argument one also reads the last used manufacturer and catalog records from the preferences
' table. The long one takes a complete item description (reference, type, dimensions, mirroring,
' cuts, positions), stores it in the public g_ fields, calls SelectCatalogItem, hides the toolbar
' buttons and centres the window on its parent.
Imports System.Xml 'para poder cargar en treeview
Imports Microsoft.Office.Interop
Imports System.Drawing.Text

Imports System.Threading
Imports System.Drawing.Printing
Imports System.Threading.Thread
Imports DataLayer

Imports DataLayer.DL_General

Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCatalogos

    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls created and laid out by InitializeComponent; with WithEvents, handlers declared
    ''' with Handles clauses stay attached even when a field is reassigned.
    ''' </summary>
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabFabricantes As System.Windows.Forms.TabPage
    Friend WithEvents lstFabricantes As System.Windows.Forms.ListView
    Friend WithEvents columFabricante As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstCatalogos As System.Windows.Forms.ListView
    Friend WithEvents columCatalogo As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabCatalogos As System.Windows.Forms.TabPage
    Friend WithEvents arbolCatalogo As System.Windows.Forms.TreeView
    Friend WithEvents btnAñadirAlPresupuesto As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A background worker; work run through it must not touch these controls directly, because
    ''' they belong to the UI thread.
    ''' </summary>
    Friend WithEvents subProceso As System.ComponentModel.BackgroundWorker
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnSubir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnBuscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPagePanelesInfo As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents btnNuevaEntidad As System.Windows.Forms.ToolStripButton
    Friend WithEvents panelNuevaEntidad As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents txtPrecioNuevaEntidad As System.Windows.Forms.TextBox
    Friend WithEvents txtResumenNuevaEntidad As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoNuevaEntidad As System.Windows.Forms.TextBox
    Friend WithEvents lblPunto As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCerrarPanelElem As System.Windows.Forms.Button
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents pboxImagen As System.Windows.Forms.PictureBox
    Friend WithEvents imgQuitarImagen As System.Windows.Forms.PictureBox
    Friend WithEvents lblAyuda As System.Windows.Forms.Label
    Friend WithEvents menuArbol As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NuevaCarpetaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificarCarpetaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditarResumenFabricantecatalogoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTituloPanelCarpeta As System.Windows.Forms.Label
    Friend WithEvents btnCerrarPanelCarpeta As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoNuevaCarpeta As System.Windows.Forms.TextBox
    Friend WithEvents txtResumenNuevaCarpeta As System.Windows.Forms.TextBox
    Friend WithEvents pboxImagenCarpeta As System.Windows.Forms.PictureBox
    Friend WithEvents imgQuitarImagenCarpeta As System.Windows.Forms.PictureBox
    Friend WithEvents panelNuevaCarpeta As System.Windows.Forms.Panel
    Friend WithEvents panelEditarResumenFabricante As System.Windows.Forms.Panel
    Friend WithEvents txtResumenCatalogo As System.Windows.Forms.TextBox
    Friend WithEvents txtResumenFabricante As System.Windows.Forms.TextBox
    Friend WithEvents lblTituloFab As System.Windows.Forms.Label
    Friend WithEvents btnCerrarPanelFab As System.Windows.Forms.Button
    Friend WithEvents PanelTodosAcabados As System.Windows.Forms.Panel
    Friend WithEvents btnCerrarPanelAcabados As System.Windows.Forms.Button
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents panelAcabados As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents panelCargarCatalogo As System.Windows.Forms.Panel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkMostrarNoVigentes As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Set by the two parameterized constructors; the parameterless constructor leaves it at 0.
    ''' </summary>
    Private _budgetId As Integer
    ''' <summary>
    ''' Both records are typed as Object and are filled only by the two-argument constructor from
    ''' the preferences table; otherwise they stay Nothing.
    ''' </summary>
    Private _preferredManufacturerRecord As Object
    Private _preferredCatalogRecord As Object

    ''' <summary>
    ''' These public fields start out holding text equal to their own names; only the long
    ''' constructor replaces them with real manufacturer and catalog values.
    ''' </summary>
    Public g_catalogoDLS As String = "catalogoDLS"
    Public g_fabricante_catalogo As String = "fabricante_catalogo"
    Public g_nombre_fabricante As String = "nombre_fabricante"
    Public g_nombre_catalogo As String = "nombre_catalogo"

    ''' <summary>
    ''' A data set and OleDb adapter pair for catalog data; neither is created here, so each is
    ''' Nothing until code assigns it.
    ''' </summary>
    Private _catalogDataSet As System.Data.DataSet
    Private _listDataSet As System.Data.DataSet
    Private _catalogAdapter As System.Data.OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Created eagerly, so these node references are never Nothing before first use, although the
    ''' nodes do not belong to any tree.
    ''' </summary>
    Private _currentNode As New TreeNode
    Private _folderNode As New TreeNode
    Private _itemNode As New TreeNode

    ''' <summary>
    ''' Declared without New, so it is Nothing until some code assigns a Hashtable.
    ''' </summary>
    Public g_hash_entidades As Hashtable

    ''' <summary>
    ''' Item description fields; like the ones above, each holds its own name until the long
    ''' constructor copies the caller's values in.
    ''' </summary>
    Public g_ref As String = "ref"
    Public g_tipo As String = "tipo"
    Public g_res As String = "res"
    Public g_alto As String = "alto"
    Public g_largo As String = "largo"
    Public g_fondo As String = "fondo"
    Public g_origalto As String = "origalto"
    Public g_origlargo As String = "origlargo"
    Public g_origfondo As String = "origfondo"
    Public g_sim_x As String = "sim_x"
    Public g_sim_z As String = "sim_z"
    Public g_cortes As String = "cortes"
    Public g_posiciones As String = "posiciones"
    Public g_opcion As String = "opcion"

    ''' <summary>
    ''' When True, the form is meant to be used without adding items; only the two parameterized
    ''' constructors set it from their optional argument.
    ''' </summary>
    Private _blockAdding As Boolean = False
    ''' <summary>
    ''' String fields initialised to fixed text rather than Nothing, so string comparisons against
    ''' them behave as expected before any assignment.
    ''' </summary>
    Private _loadedItemName As String = "nombre_REF"
    Private _catalogFileValid As Boolean = False
    Private _entityType As String = "catalogo_busqueda"
    Private _currentMode As String = "fabricante_busqueda"
    Private ShowAllParts As Boolean = False
    Private _accumulateGroupPrices As Boolean = False
    Private UseGrouping As Boolean = False
    Private _isSearching As Boolean = False
    Private _isSolrilio As Boolean = False
    Private _externalLibrary As String
    Private _currentFilter As String
    Private _queryDataSet As System.Data.DataSet
    Private _command As System.Data.OleDb.OleDbCommand
    Private _queryAdapter As System.Data.OleDb.OleDbDataAdapter
    Private _workerThread As System.Threading.Thread
    Private _catalogFilter As String = "ref_busqueda"
    Private _currentIndex As Integer
    Private PendingPanels As ArrayList
    Private _catalogItems As ArrayList
    Private _finishItems As ArrayList
    Private _filterText As String = "tipo_busqueda"
    Private _panelSubtitle As String = ""
    Private _panelFooter As String = ""
    Private _originalKey As String
    Private _originalLabel As String
    ''' <summary>
    ''' Mouse and drag state, kept as two independent sets of start coordinates, so two different
    ''' surfaces can be dragged without overwriting each other's origin.
    ''' </summary>
    Private _isMouseDown As Boolean = False
    Private _isDragging As Boolean = False
    Private _dragStartX As Integer = 0
    Private _dragStartY As Integer = 0
    Private _isDragging2 As Boolean = False
    Private _isPanelDragging As Boolean = False
    Private _dragStartX2 As Integer = 0
    Private _dragStartY2 As Integer = 0
    Private _isHovering As Boolean = False
    Private _isSelecting As Boolean = False
    Private _panelTwoGrabX As Integer = 0
    Private _panelTwoGrabY As Integer = 0
    Private _isScrolling As Boolean = False
    Private _isAnimating As Boolean = False
    Private _animationStep As Integer = 0
    Private _animationTarget As Integer = 0
    Private _isValid As Boolean = False
    Private _isModified As Boolean = False
    Private _pageIndex As Integer = 0
    Private _pageCount As Integer = 0
    ''' <summary>
    ''' Starts at 250; the page counters start at zero and the step at 1.
    ''' </summary>
    Private _infoPanelWidth As Integer = 250
    Private _pageStep As Integer = 1
    Private _isInitialized As Boolean = False

    ''' <summary>
    ''' Parameterless constructor needed by the designer. It leaves _budgetId at 0, both preference
    ''' records at Nothing and _blockAdding False.
    ''' </summary>
    Public Sub New()
        ' Esta llamada es exigida por el diseñador de Windows Forms.
        InitializeComponent()

        ' Add cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
    ''' <summary>
    ''' Used when the form opens for a budget without a preselected item; it reads the stored
    ''' preferences but does not change the layout.
    ''' </summary>
    Sub New(p_id_Presupuesto As Integer, Optional ByVal p_bloquear_añadir As Boolean = False)
        ' Esta llamada es exigida por el diseñador de Windows Forms.
        InitializeComponent()
        ' Add cualquier inicialización después de la llamada a InitializeComponent().

        _budgetId = p_id_Presupuesto

        ' Stored before the preference lookups, so the flag is set even if a lookup fails.
        _blockAdding = p_bloquear_añadir

        'Rescatamos el ultimo fabricante y catalogo con el que se trabajo
        _preferredManufacturerRecord = getRegistroTablaPreferencias(AppGlobals.AppData.gg_fabricante_seleccionado)

        ' Each lookup receives the key held in the global application data, so the form restores
        ' whatever manufacturer and catalog were saved there last.
        _preferredCatalogRecord = getRegistroTablaPreferencias(AppGlobals.AppData.gg_catalogo_seleccionado)

    End Sub

    ''' <summary>
    ''' Used to reopen the form on one existing item. The order matters: controls are built first,
    ''' then the layout is adjusted by type, the fields are filled, the item is selected, and
    ''' finally the toolbar is trimmed.
    ''' </summary>
    Sub New(ByVal p_id_Presupuesto As Integer, ByVal p_fabricante_catalogo As String, ByVal p_fabricante As String, ByVal p_catalogo As String,
        ByVal p_ref As String, ByVal p_tipo As String, ByVal p_res As String,
        ByVal p_alto As String, ByVal p_largo As String, ByVal p_fondo As String,
        ByVal p_origalto As String, ByVal p_origlargo As String, ByVal p_origfondo As String, ByVal p_sim_x As String, ByVal p_sim_z As String,
        ByVal p_style As Object, ByVal p_opcion As String, ByVal p_control As Object, ByVal p_cortes As String, ByVal p_posiciones As String, Optional ByVal p_bloquear_añadir As Boolean = False)

        ' Esta llamada es exigida por el diseñador de Windows Forms.
        InitializeComponent()
        ' Called right after InitializeComponent, so the controls it receives already exist.
        traducir(Me)
        ' Add cualquier inicialización después de la llamada a InitializeComponent().
        Select Case p_tipo
            ' For this type the left splitter panel is shrunk to one pixel and locked, leaving
            ' nearly all the width to the second panel, and the add button is given a translated
            ' caption.
            Case ""
                SplitContainer4.Panel1MinSize = 0
                SplitContainer4.SplitterDistance = 1
                SplitContainer4.SplitterIncrement = 1
                SplitContainer4.SplitterWidth = 1
                SplitContainer4.IsSplitterFixed = True
                btnAñadirAlPresupuesto.Text = traducir("")
            Case ""
                SplitContainer4.Panel1MinSize = 0
                SplitContainer4.SplitterDistance = 1
                SplitContainer4.SplitterIncrement = 1
                SplitContainer4.SplitterWidth = 1
                SplitContainer4.IsSplitterFixed = True
                btnAñadirAlPresupuesto.Text = traducir("")
        End Select

        _budgetId = p_id_Presupuesto
        ' The combined key is built from the manufacturer name and then the catalog name, and it
        ' overwrites the default text of the field.
        g_fabricante_catalogo = p_fabricante & "" & p_catalogo
        g_nombre_fabricante = p_fabricante
        g_nombre_catalogo = p_catalogo

        g_ref = p_ref
        g_tipo = p_tipo
        g_res = p_res
        g_alto = p_alto
        g_largo = p_largo
        g_fondo = p_fondo
        g_origalto = p_origalto
        g_origlargo = p_origlargo
        g_origfondo = p_origfondo
        g_sim_x = p_sim_x
        g_sim_z = p_sim_z
        ' Style and control are kept as Object exactly as passed in, with no type check or
        ' conversion.
        g_style = p_style
        g_opcion = p_opcion
        g_control = p_control

        g_cortes = p_cortes
        g_posiciones = p_posiciones

        _blockAdding = p_bloquear_añadir

        ' Runs only after every g_ field has been assigned, and receives manufacturer, catalog,
        ' reference and type straight from the parameters.
        SelectCatalogItem(p_fabricante, p_catalogo, p_ref, p_tipo)

        ' In this mode the window only shows the chosen item, so the new-entity, up, search and
        ' print toolbar buttons are hidden.
        btnNuevaEntidad.Visible = False
        btnSubir.Visible = False
        btnBuscar.Visible = False
        btnImprimir.Visible = False
        ' Set before the form is shown, so the setting applies when ShowDialog or Show is called
        ' with an owner.
        Me.StartPosition = FormStartPosition.CenterParent

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True) and only if the
            ' designer created a container.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    ''' <summary>
    ''' Gives other code in the same assembly access to the catalog flow panel without making the
    ''' field itself public.
    ''' </summary>
    Friend Function GetCatalogFlowPanel() As FlowLayoutPanel
        Return CatalogFlowPanel
    End Function
    ''' <summary>
    ''' Returns the checkbox control held in ActiveCheckBox, for use by other code in the assembly.
    ''' </summary>
    Friend Function GetActiveCheckBox() As CheckBox
        Return ActiveCheckBox
    End Function
End Class
End Namespace
