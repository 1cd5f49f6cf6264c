' A Windows Forms window, split across partial class files, that declares its controls and the
' state fields behind a tree of catalogue groups, a detail panel and panels for creating new
' entries and folders. Many public string fields start from lookup-table text, and the longest
' constructor replaces those defaults with caller values. The constructors build the controls
' first. Only then do they read stored preferences or adjust the detail layout for the given type.
' The full constructor ends by calling SelectCatalogNode once every field holds the caller's data.
Imports System.Runtime.InteropServices
Imports DataLayer
Imports App.Text

Namespace nspaceLannerix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCatalogosSimple
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Shadows hides the form's own AcceptButton property, so every AcceptButton reference inside
    ''' this class reaches this Button field rather than the form's default-button setting.
    ''' </summary>
    Friend Shadows WithEvents AcceptButton As System.Windows.Forms.Button
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents subProceso As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnSubir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnBuscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar2 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents panelElementoSel As System.Windows.Forms.Panel
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents flPanelAcabadosSel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblElementoSel As System.Windows.Forms.Label
    Friend WithEvents pBoxElementoSel As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents arbolElementosGrupo As System.Windows.Forms.TreeView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TabPageAcabados As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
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
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents imgQuitarImagen As System.Windows.Forms.PictureBox
    Friend WithEvents panelDatosEditables As System.Windows.Forms.Panel
    Friend WithEvents txtPuntos As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtResumen As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents imgQuitarImagen1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblAyuda As System.Windows.Forms.Label
    Friend WithEvents menuArbol As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NuevaCarpetaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificarCarpetaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents EditarResumenFabricantecatalogoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTituloPanelCarpeta As System.Windows.Forms.Label
    Friend WithEvents btnCerrarPanelCarpeta As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoNuevaCarpeta As System.Windows.Forms.TextBox
    Friend WithEvents txtResumenNuevaCarpeta As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' Win32 call that sets a process's minimum and maximum working-set sizes. It returns False on
    ''' failure, and because SetLastError is True, the error code can then be read with
    ''' Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="SetProcessWorkingSetSize", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function SetProcessWorkingSetSize(process As IntPtr, minimumWorkingSetSize As Integer, maximumWorkingSetSize As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Only the two constructors that take p_id_Presupuesto set this, so it stays 0 with the
    ''' parameterless constructor.
    ''' </summary>
    Dim _budgetId As Integer
    ''' <summary>
    ''' Filled from the preference table only by the two-argument constructor; otherwise it stays
    ''' Nothing.
    ''' </summary>
    Dim _selectedTag As Object
    Dim _lastSelectedCatalog As Object
    ''' <summary>
    ''' Field initializers run before each constructor body, so these lookup texts are only
    ''' defaults. The full constructor overwrites g_fabricante_catalogo, g_nombre_fabricante and
    ''' g_nombre_catalogo, but not g_catalogoDLS.
    ''' </summary>
    Public g_catalogoDLS As String = LookupTables3.GetString(741581135)
    Public g_fabricante_catalogo As String = Lookup.LookupTables.GetText(741581125)
    Public g_nombre_fabricante As String = Lookup.Delimiters.GetString(741581135)
    Public g_nombre_catalogo As String = Lookup.DelimiterTable.GetString(741581131)
    Dim _catalogDataSet As System.Data.DataSet
    Dim _catalogAdapter As System.Data.OleDb.OleDbDataAdapter
    Dim _currentEntity As Entidad = Nothing
    ''' <summary>
    ''' Each name in this Dim gets its own New TreeNode, so every form instance starts with three
    ''' distinct, empty nodes.
    ''' </summary>
    Dim _startNode As New TreeNode, _createdNode As New TreeNode, nodoCarpeta As New TreeNode
    ''' <summary>
    ''' No constructor here assigns this, so it is Nothing until some code creates the Hashtable.
    ''' </summary>
    Public g_hash_entidades As System.Collections.Hashtable
    ''' <summary>
    ''' The full constructor replaces every one of these lookup defaults, from g_ref through
    ''' g_opcion, with its matching p_ parameter. The other constructors keep the defaults.
    ''' </summary>
    Public g_ref As String = Lexicon.GetString(741581126)
    Public g_tipo As String = TextTables.GetString(741581123)
    Public g_res As String = LookupTables.GetString(741581147)
    Public g_alto As String = SymbolTable.GetString(741581149)
    Public g_largo As String = Tables.GetString(741581146)
    Public g_fondo As String = LookupTables2.GetString(741581151)
    Public g_origalto As String = LookupTables3.GetString(741581135)
    Public g_origlargo As String = Lookup.LookupTables.GetText(741581125)
    Public g_origfondo As String = Lookup.Delimiters.GetString(741581135)
    Public g_sim_x As String = Lookup.DelimiterTable.GetString(741581131)
    Public g_sim_z As String = Lexicon.GetString(741581126)
    Public g_style As Object = Nothing
    Public g_cortes As String = Lookup.Delimiters.GetString(741581135)
    Public g_posiciones As String = Lookup.DelimiterTable.GetString(741581131)
    Public g_opcion As String = Lexicon.GetString(741581126)
    Public g_control As Object = Nothing
    ''' <summary>
    ''' Starts at 0.0 because no initializer is given.
    ''' </summary>
    Dim _accumulatedTotal As Double
    Dim _isReadOnly As Boolean = False
    Dim g_laminafondo As String = LookupTables2.GetString(741581151)
    Dim _canDelete As Boolean = False
    Dim _selectedMode As String = SymbolTable.GetString(741581149)
    Dim _currentMode As String = Tables.GetString(741581146)
    ''' <summary>
    ''' These ArrayLists are declared without New and stay Nothing until assigned, so calling Add on
    ''' one before it is created throws NullReferenceException.
    ''' </summary>
    Dim _elementCodes As ArrayList
    Dim _elementKeys As ArrayList
    Dim _elementLabels As ArrayList
    Dim _nodeLabels As ArrayList
    Dim _keyList As ArrayList
    Dim _groupRows As ArrayList
    Dim _nodeExtras2 As ArrayList
    Dim _nodeValues As ArrayList
    ''' <summary>
    ''' The first of three separate flag-and-coordinate sets for mouse dragging. The second uses
    ''' _dragArmed and _dragging, and the third uses the _preview fields. Keeping them separate
    ''' stops one gesture's start point from being overwritten by another.
    ''' </summary>
    Dim _isDragging As Boolean = False
    Dim _dragStarted As Boolean = False

    Dim _dragStartX As Integer = 0
    Dim _dragStartY As Integer = 0
    ''' <summary>
    ''' These hold the last entered name, code and detail, and they start from lookup texts rather
    ''' than being empty.
    ''' </summary>
    Dim LastNameInput As String = SymbolTable.GetString(741581149)
    Dim LastCodeInput As String = Tables.GetString(741581146)
    Dim LastDetailInput As String = LookupTables2.GetString(741581151)
    Dim _dragArmed As Boolean = False
    Dim _dragging As Boolean = False

    Dim _dragStartX2 As Integer = 0
    Dim _dragStartY2 As Integer = 0

    ''' <summary>
    ''' Both stay Nothing until an edit begins.
    ''' </summary>
    Dim _editingKey As String
    Dim _editingDescription As String

    Dim _previewArmed As Boolean = False
    Dim _previewDragging As Boolean = False
    Dim _previewStartX As Integer = 0
    Dim _previewStartY As Integer = 0


    ''' <summary>
    ''' Builds the controls only, so all state keeps its field defaults: budget 0, not read-only,
    ''' and no selected tag or catalogue.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' p_bloquear_añadir defaults to False, so callers that pass only the budget id get an editable
    ''' window.
    ''' </summary>
    Public Sub New(ByVal p_id_Presupuesto As Integer, Optional p_bloquear_añadir As Boolean = False)
        InitializeComponent()
        _budgetId = p_id_Presupuesto
        _isReadOnly = p_bloquear_añadir
        ' Both preference records are looked up by keys held in SharedState and stored as untyped
        ' Objects.
        _selectedTag = DL_General.getRegistroTablaPreferencias(SharedState.gg_fabricante_seleccionado)
        _lastSelectedCatalog = DL_General.getRegistroTablaPreferencias(SharedState.gg_catalogo_seleccionado)
    End Sub


    ''' <summary>
    ''' InitializeComponent must run first, because the layout changes and DL_General.traducir below
    ''' touch controls that do not exist until it has run.
    ''' </summary>
    Public Sub New(ByVal p_id_Presupuesto As Integer, ByVal p_fabricante_catalogo As String, ByVal p_fabricante As String, ByVal p_catalogo As String, ByVal p_ref As String, ByVal p_tipo As String, ByVal p_res As String, ByVal p_alto As String, ByVal p_largo As String, ByVal p_fondo As String, ByVal p_origalto As String, ByVal p_origlargo As String, ByVal p_origfondo As String, ByVal p_sim_x As String, ByVal p_sim_z As String, ByVal p_style As Object, ByVal p_opcion As String, ByVal p_control As Object, ByVal p_cortes As String, ByVal p_posiciones As String, Optional ByVal p_bloquear_añadir As Boolean = False)
        InitializeComponent()
        DL_General.traducir(Me)

        ' Select Case runs only the first branch whose lookup text equals p_tipo. Any other type
        ' leaves the detail layout as the designer built it.
        Select Case p_tipo
            Case Lookup.DelimiterTable.GetString(741581302)
                ' Panel1MinSize is lowered to 0 first so that the 1-pixel SplitterDistance set
                ' next is not below the panel minimum. The splitter is then fixed so the user
                ' cannot widen the collapsed first panel again.
                DetailSplitContainer.Panel1MinSize = 0
                DetailSplitContainer.SplitterDistance = 1
                DetailSplitContainer.SplitterIncrement = 1
                DetailSplitContainer.SplitterWidth = 1
                DetailSplitContainer.IsSplitterFixed = True
                ' Removes whichever tab is at index 0. If the control has no tab pages, this
                ' throws ArgumentOutOfRangeException.
                DetailTabs.TabPages.Remove(DetailTabs.TabPages(0))
                AcceptButton.Text = DL_General.traducir(LookupTables.GetString(741581423))

            ' Makes the same layout change as the first branch, and only the accept button's text
            ' differs.
            Case LookupTables3.GetString(741581146)
                DetailSplitContainer.Panel1MinSize = 0
                DetailSplitContainer.SplitterDistance = 1
                DetailSplitContainer.SplitterIncrement = 1
                DetailSplitContainer.SplitterWidth = 1
                DetailSplitContainer.IsSplitterFixed = True
                DetailTabs.TabPages.Remove(DetailTabs.TabPages(0))
                AcceptButton.Text = DL_General.traducir(Lookup.DelimiterTable.GetString(741581408))
        End Select

        _budgetId = p_id_Presupuesto
        g_nombre_fabricante = p_fabricante
        g_nombre_catalogo = p_catalogo
        ' Joins manufacturer and catalogue with a lookup separator. For example, p_fabricante "X"
        ' and p_catalogo "Y" give "X", then the separator text, then "Y".
        g_fabricante_catalogo = p_fabricante & TextTables.GetString(741581257) & p_catalogo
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

        ' g_style and g_control keep the objects the caller passed, untyped.
        g_style = p_style
        g_opcion = p_opcion
        g_control = p_control
        g_cortes = p_cortes
        g_posiciones = p_posiciones
        ' Set only after the layout step, so the Select Case above never depends on the read-only
        ' flag.
        _isReadOnly = p_bloquear_añadir

        ' Runs last, after every field has been assigned, so any code it reaches that reads these
        ' fields sees the caller's values and not the lookup defaults.
        SelectCatalogNode(p_fabricante, p_catalogo, p_ref, p_tipo)
    End Sub


    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose still runs even if disposing the component
        ' container throws. When disposing is False, the managed components are left alone.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
