' Holds the state of a Windows Forms window that combines a client data-entry group, a client
' ListView, a search group of radio buttons with matching text boxes and date-range pickers, and a
' panel of column check boxes, next to an Excel interop application reference. Every control field
' is declared WithEvents, so handlers that use Handles clauses attach as soon as a control is
' assigned to the field. Alongside the controls are plain state fields: loading and pending-change
' flags, filter strings, saved and cached text copies, and mouse drag coordinates. Two
' constructors build the form, and the second also fills in a search text from its argument.
Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A class-level Dim is private in VB; the field stays Nothing until some code assigns an Excel
    ''' Application to it.
    ''' </summary>
    Dim ExcelApp As Microsoft.Office.Interop.Excel.Application
    ''' <summary>
    ''' Starts False; it is one of several private Boolean flags that record the form's current
    ''' phase.
    ''' </summary>
    Dim _fieldsCleared As Boolean = False
    ''' <summary>
    ''' Public with a default of 0, so code outside the form can set or read it before or after the
    ''' form is shown.
    ''' </summary>
    Public g_fenvSelecc As Integer = 0 'la usamos cuando recuperamos el cliente, para saber el cod de la fenv asignado a este cliente
    Friend WithEvents ImageBox As System.Windows.Forms.PictureBox
    Friend WithEvents ControlsPanel As System.Windows.Forms.Panel
    Friend WithEvents LockUserLabel As System.Windows.Forms.Label
    Friend WithEvents ClientList As System.Windows.Forms.ListView
    Friend WithEvents FirstColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SecondColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ThirdColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NinthLabel As System.Windows.Forms.Label
    Friend WithEvents FourthColumnHeader As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Public like g_fenvSelecc and also defaults to 0, so the two can be preset together by the
    ''' caller.
    ''' </summary>
    Public g_fpagoSelecc As Integer = 0
    ''' <summary>
    ''' Starts False, so a freshly built form reports no unsaved edits.
    ''' </summary>
    Private _hasPendingChanges As Boolean = False
    Friend WithEvents SearchClientButton As System.Windows.Forms.Button
    Friend WithEvents SearchGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SearchNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchByNameRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SearchCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchByCodeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SearchAllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SearchPhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchByPhoneRadio As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Starts False; the form is not treated as loading until something sets this flag.
    ''' </summary>
    Private _isLoading As Boolean = False
    ''' <summary>
    ''' These three filter strings start as Nothing, not "". VB's = operator treats Nothing and ""
    ''' as equal, but calling a member such as Length on Nothing throws.
    ''' </summary>
    Private _firstFilter As String
    Private _secondFilter As String
    Private _thirdFilter As String
    ''' <summary>
    ''' Text copies of the postal code and four date fields. Each starts as Nothing until it is
    ''' saved.
    ''' </summary>
    Private _savedPostalCodeText As String
    Private _savedStartDateText As String
    Private _savedExpiryDateText As String
    Private _savedEndDateText As String
    Private _savedBirthDateText As String
    ''' <summary>
    ''' Unlike the filter strings above, this starts as an empty string, so string members can be
    ''' called on it right away.
    ''' </summary>
    Private FilterMode As String = ""
    Friend WithEvents FifthColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SearchPostalCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchByPostalCodeRadio As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The quote and order date searches each use a start and end picker pair, selected by
    ''' SearchByQuoteDateRadio and SearchByOrderDateRadio.
    ''' </summary>
    Friend WithEvents SearchQuoteStartPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents SearchOrderStartPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents SearchOrderEndPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents SearchByQuoteDateRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SearchQuoteEndPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents SixthLabel As System.Windows.Forms.Label
    Friend WithEvents SearchByOrderDateRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ShowExcelDataButton As System.Windows.Forms.Button
    Friend WithEvents ShowExcelPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' These check boxes sit inside the column panel next to the Excel buttons, one for each client
    ''' field that can be shown.
    ''' </summary>
    Friend WithEvents LocalityCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ProvinceCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AddressCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DniCheck As System.Windows.Forms.CheckBox
    Friend WithEvents LastNamesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NameCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CodeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowExcelButton As System.Windows.Forms.Button
    Friend WithEvents ColumnsPanel As System.Windows.Forms.Panel
    Friend WithEvents MobilePhoneCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EmailCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PhoneCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CloseExcelPanelButton As System.Windows.Forms.Button
    Friend WithEvents SeventhLabel As System.Windows.Forms.Label
    Friend WithEvents ColumnsGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Public flag, False by default, that a caller can set before showing the form.
    ''' </summary>
    Public g_desde_frm_ppal As Boolean = False
    ''' <summary>
    ''' Holds an IContainer for components owned by the form. It is Nothing unless something assigns
    ''' it.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents DniLabel As System.Windows.Forms.Label
    Friend WithEvents DniTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DataGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ShippingLabel As System.Windows.Forms.Label
    Friend WithEvents ShippingAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocalityLabel As System.Windows.Forms.Label
    Friend WithEvents LocalityComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ProvinceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ProvinceLabel As System.Windows.Forms.Label
    Friend WithEvents ShippingProvinceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ShippingProvinceLabel As System.Windows.Forms.Label
    Friend WithEvents ShippingLocalityLabel As System.Windows.Forms.Label
    Friend WithEvents PaymentMethodLabel As System.Windows.Forms.Label
    Friend WithEvents ShippingMethodLabel As System.Windows.Forms.Label
    Friend WithEvents PaymentMethodComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ShippingMethodComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ClientListLabel As System.Windows.Forms.Label
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents LastNamesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents MobilePhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddProvinceButton As System.Windows.Forms.Button
    Friend WithEvents AddLocalityButton As System.Windows.Forms.Button
    Friend WithEvents AddShippingMethodButton As System.Windows.Forms.Button
    Friend WithEvents AddPaymentMethodButton As System.Windows.Forms.Button
    Friend WithEvents FirstPanel As System.Windows.Forms.Panel
    Friend WithEvents AddShippingProvinceButton As System.Windows.Forms.Button
    Friend WithEvents PostalCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FourthLabel As System.Windows.Forms.Label
    Friend WithEvents ShippingPostalCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend WithEvents AddShippingLocalityButton As System.Windows.Forms.Button
    Friend WithEvents ShippingLocalityComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Twelve string fields, from code through notes. Each starts as Nothing and holds a cached
    ''' copy of a field's text.
    ''' </summary>
    Private _cachedCodeText As String
    Private _cachedNameText As String
    Private _cachedSecondCodeText As String
    Private _cachedAddressText As String
    Private _cachedCityText As String
    Private _cachedRegionText As String
    Private _cachedPhoneText As String
    Private _cachedEmailText As String
    Private _cachedFaxText As String
    Private _cachedZipText As String
    Private _cachedTaxIdText As String
    Private _cachedNotesText As String
    ''' <summary>
    ''' The only Boolean flag in the class that starts True, so a new form begins in its initial
    ''' state.
    ''' </summary>
    Private _isInitialState As Boolean = True
    ''' <summary>
    ''' The mouse-down and drag-started flags both start False, so no drag is in progress when the
    ''' form is created.
    ''' </summary>
    Private _isMouseDown As Boolean = False
    Private _dragStarted As Boolean = False
    ''' <summary>
    ''' Declared with Dim, so the drag start coordinates are private. They start at 0,0 until a drag
    ''' records a position.
    ''' </summary>
    Dim _dragStartX As Integer = 0
    Dim _dragStartY As Integer = 0

    ''' <summary>
    ''' With no access modifier, this Sub New is Public. It builds the form with empty fields.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' InitializeComponent runs first, so the controls it sets up exist before SearchInput's Text
    ''' is assigned the caller's string.
    ''' </summary>
    Public Sub New(ByVal txtCliente As String)
        InitializeComponent()
        SearchInput.Text = txtCliente
    End Sub
End Class
End Namespace
