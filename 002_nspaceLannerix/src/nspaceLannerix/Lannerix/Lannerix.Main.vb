' Application entry point and partial main form. Main reads the current culture's number
' separators into AppGlobals.AppData, places the log file beside the executable and deletes the
' old one, then runs the start-up steps: two key-data loads, database connection, compaction and
' check, and language texts. Any False result or exception stops start-up before a form is shown.
' After that, the arguments and product name choose which forms run through Application.Run, with
' the login step coming first where required. The constructor keeps the quote id and translates
' the built form.
Imports DataLayer
Imports System.IO

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
	Inherits System.Windows.Forms.Form

#Region "Inicialización"
    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class attach to these controls'
    ''' events.
    ''' </summary>
    Friend WithEvents _openDbfDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _codeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _codeLabel As System.Windows.Forms.Label
    Friend WithEvents _summaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _notesLabel As System.Windows.Forms.Label
    Friend WithEvents _clientTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _salesRepLabel As System.Windows.Forms.Label
    Friend WithEvents _salesRepTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _addClientButton As System.Windows.Forms.Button
    Friend WithEvents _addSalesRepButton As System.Windows.Forms.Button
    Friend WithEvents _paymentTermsLabel As System.Windows.Forms.Label
    Friend WithEvents _shippingLabel As System.Windows.Forms.Label
    Friend WithEvents _addShippingButton As System.Windows.Forms.Button
    Friend WithEvents _addPaymentButton As System.Windows.Forms.Button
    Friend WithEvents _shippingComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _paymentComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _exitButton As System.Windows.Forms.Button
    Friend WithEvents _quotesListButton As System.Windows.Forms.Button
    Friend WithEvents _detailMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents _detailContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents _addCompositionMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents _addElementMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents _secondLabel As System.Windows.Forms.Label
    Friend WithEvents _thirdLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' InitializeComponents must run before traducir(Me), so the controls exist when the form is
    ''' passed for translation.
    ''' </summary>
    Sub New(ByVal p_id_presupuesto As Integer)
        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponents()

        ' The quote id is kept here for the form's other members to use.
        g_id_presupuesto = p_id_presupuesto

        'agrega cualquier inicialización después de la llamada a InitializeComponent()
        traducir(Me)
    End Sub

    <STAThread()>
    Public Shared Sub Main(ByVal args() As String)
        Try
            ' These are read once, at start-up, from the current culture; for example, a culture
            ' that writes 1.234,5 gives "," as the decimal separator and "." as the group
            ' separator.
            Dim separadorDecimal As String = Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Dim separadorMiles As String = Application.CurrentCulture.NumberFormat.NumberGroupSeparator
            AppGlobals.AppData.gg_separador_decimal = separadorDecimal
            AppGlobals.AppData.gg_separador_miles = separadorMiles
            Control.CheckForIllegalCrossThreadCalls = False
            Application.EnableVisualStyles()
            AppGlobals.AppData.gg_rutaPrograma = Application.StartupPath
            ' Path.Combine makes the stored name absolute under the startup folder; a value that
            ' is already rooted is returned unchanged.
            AppGlobals.AppData.gg_ficheroLog = Path.Combine(AppGlobals.AppData.gg_rutaPrograma, AppGlobals.AppData.gg_ficheroLog)
            ' A log left by an earlier run is removed, so this run starts with no old entries in
            ' that file.
            If File.Exists(AppGlobals.AppData.gg_ficheroLog) Then
                File.Delete(AppGlobals.AppData.gg_ficheroLog)
            End If
            ' Each loader returns a Boolean; False ends Main quietly, with no form shown and
            ' nothing logged at this point.
            If Not DL_General.getDatosClavesRegLanneRix() Then
                Return
            End If
            If Not DL_General.conexionLanneRix() Then
                Return
            End If
            ' Compacting and checking need the connection opened by conexionLanneRix, which is why
            ' they come after it.
            DL_General.compactarBBDD_Lannerix_Inicio(True, False)
            DL_ComprobarBBDD_pre.comprobarBBDDlannerix(AppGlobals.AppData.gg_cnLanneRix)
            ' Texts are loaded before any form is constructed.
            DL_General.cargarTextosIdioma()
            If Not DL_General.getDatosClavesRegDeco() Then
                Return
            End If
        Catch ex As Exception
            ' Any exception during start-up is logged and Main returns without running a form.
            DL_General.escribirFicheroLog(ex.ToString())
            Return
        End Try

        ' With an argument, the quote window opens on it: Sub New(String) keeps it as the design
        ' (.dbf) file to read.
        If args.Length > 0 Then
            Try
                ' When the first argument matches, the company data form runs on its own, with no
                ' login step.
                If args(0).ToUpper() = "" Then
                    Application.Run(New frmDatosEmpresa())
                    Return
                End If
                ' Application.Run blocks until the login form closes, so gg_login_ok is read only
                ' afterwards. When no login form is shown, the flag keeps whatever value it
                ' already had.
                If mostrarFrmLogin() Then
                    Application.Run(New frmLogin())
                End If
                If AppGlobals.AppData.gg_login_ok Then
                    Application.Run(New Lannerix(args(0)))
                End If
            Catch ex As Exception
                ' Errors raised while the forms run are written to the log and not rethrown, so
                ' the application ends.
                DL_General.escribirFicheroLog("" & ex.TargetSite.Name & "" & ex.ToString())
            End Try
        Else
            Try
                ' The product name decides which listing form opens after login.
                If Application.ProductName.Trim().ToUpper() = "" Then
                    If mostrarFrmLogin() Then
                        Application.Run(New frmLogin())
                    End If
                    If AppGlobals.AppData.gg_login_ok Then
                        Application.Run(New frmListadoFabricantes())
                        Return
                    End If
                Else
                    If mostrarFrmLogin() Then
                        Application.Run(New frmLogin())
                    End If
                    If AppGlobals.AppData.gg_login_ok Then
                        Application.Run(New frmListadoPresupuestos())
                    End If
                End If
            Catch ex As Exception
                DL_General.escribirFicheroLog("" & ex.TargetSite.Name & "" & ex.ToString())
            End Try
        End If
    End Sub
#End Region

#Region "Clipboard"

#End Region

    ''' <summary>
    ''' Components are released only when disposing is True, but the base Dispose is called in both
    ''' cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub



End Class
End Namespace
