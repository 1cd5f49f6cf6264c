' A partial Windows Forms form class that declares the form's controls and its state fields, plus
' the constructors and Dispose override. Each constructor first calls InitializeComponent, then
' stores its arguments in private fields: either a document id with a listing name and filter
' text, or a client id with a listing name. Those fields are not read here. Dispose releases the
' component container before handing off to the base form.
Imports System.ComponentModel

Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses in any part of this partial class can bind to
    ''' these controls' events.
    ''' </summary>
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ShowImageElementsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowMeasurementCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowSpecialCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowFinishesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowReferenceCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowCatalogCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowNotesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowPriceCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SummaryOnlyCheck As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This form has two ToolTip components, this one and ToolTipSecondary, so tooltips can be set
    ''' on either.
    ''' </summary>
    Friend WithEvents ToolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents FinishesPositionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowTotalCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowDiscountCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents QuoteButtonsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ShowDescriptionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NoTotalsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CustomerConfirmationCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowGroupSummaryCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowReceiptCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowDepositsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowViewsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowShippingMethodCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowPaymentMethodCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowSpecialsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowParametricCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PrintAcceptedOfferButton As System.Windows.Forms.Button
    Friend WithEvents QuoteNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents PrintFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents AcceptedOfferTextPanel As System.Windows.Forms.Panel
    Friend WithEvents SelectPlansButton As System.Windows.Forms.Button
    Friend WithEvents ColumnsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PlansGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTipSecondary As System.Windows.Forms.ToolTip
    Friend WithEvents LineDetailGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AcceptedOfferGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PrintDeliveryNotesButton As System.Windows.Forms.Button
    Friend WithEvents DeliveryNotesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FitterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FitterLabel As System.Windows.Forms.Label
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents MainTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SecondTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LowerPanel As System.Windows.Forms.Panel
    Friend WithEvents DeliveriesLabel As System.Windows.Forms.Label
    Friend WithEvents IvaTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeliveryHeaderTwo As System.Windows.Forms.ColumnHeader
    Friend WithEvents DeliveryHeaderThree As System.Windows.Forms.ColumnHeader
    Friend WithEvents DeliveryHeaderFour As System.Windows.Forms.ColumnHeader
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents GeneralConfigPanel As System.Windows.Forms.Panel
    Friend WithEvents ContactLabel As System.Windows.Forms.Label
    Friend WithEvents ProposalNumberLabel As System.Windows.Forms.Label
    Friend WithEvents TotalsSymbolLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' Only one of _documentId and _clientId is set by any constructor; the other keeps the Integer
    ''' default of 0. For example, New(5, "x") leaves _clientId = 5, _documentId = 0 and _filterText
    ''' = Nothing.
    ''' </summary>
    Private _documentId As Integer
    Private _clientId As Integer
    Private _listingName As String
    Private _filterText As String

    ''' <summary>
    ''' These three flags start False explicitly, and this file never changes them.
    ''' </summary>
    Private _hasPendingAction As Boolean = False
    Private _savedShowFinishes As Boolean = False
    Private _savedFinishesPosition As Boolean = False
    ''' <summary>
    ''' No constructor assigns this Hashtable, so it is Nothing until some other member creates it.
    ''' </summary>
    Private _groupedEntries As Hashtable

    ''' <summary>
    ''' Leaves all four state fields at their defaults: both ids 0, both strings Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This overload is picked when three arguments are passed, so the integer is stored as a
    ''' document id rather than a client id.
    ''' </summary>
    Public Sub New(ByVal p_id As Integer, ByVal listado As String, ByVal resumen As String)
        InitializeComponent()
        _documentId = p_id
        _listingName = listado
        _filterText = resumen
    End Sub

    ''' <summary>
    ''' With two arguments the integer is stored as a client id instead, and _filterText stays
    ''' Nothing. Only the argument count separates this overload from the three-argument one.
    ''' </summary>
    Public Sub New(ByVal p_id_cliente As Integer, ByVal listado As String)
        InitializeComponent()
        _clientId = p_id_cliente
        _listingName = listado
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call. When the finalizer calls with
        ' False, managed components are left alone and only the base class cleanup runs.
        If disposing Then
            ' Guards against a container that was never created, so Dispose does not throw.
            If Not (Me._components Is Nothing) Then
                Me._components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
