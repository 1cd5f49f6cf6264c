' A control that holds one order-detail line and edits it. The line's values sit in public fields,
' mostly strings that default to empty text. The Load handler can lock the editing boxes.
' Keystroke handlers filter what can be typed in the quantity, price and discount boxes. Leaving
' the price box empty puts a zero back into it.
Imports DataLayer
Namespace nspaceLannerix
Public Class LineaDetalleElementosPedidos
    ''' <summary>
    ''' Only the Load handler reads this flag, so it must be set before Load runs for the boxes to
    ''' be locked.
    ''' </summary>
    Dim solo_lectura As Boolean = False

    ''' <summary>
    ''' Numeric values such as sizes, quantity, price and amounts are also kept as text here, so any
    ''' arithmetic has to convert them first.
    ''' </summary>
    Public id As String = ""
    Public codigo_fabricante As String = ""
    Public codigo_catalogo As String = ""
    Public id_catalogo As String = ""
    Public nombre_catalogo As String = ""
    Public ref As String = ""
    Public refDBF As String = ""
    Public res As String = ""
    Public res_especial As String = ""
    Public res_parametrico As String = ""
    Public des As String = ""
    Public obs As String = ""
    Public alto As String = ""
    Public largo As String = ""
    Public fondo As String = ""
    Public origalto As String = ""
    Public origlargo As String = ""
    Public origfondo As String = ""
    Public cantidad As String = ""
    Public id_presupuesto As String = ""
    Public id_pedido As Integer = 0
    Public id_padre As String = ""
    Public aca_pri As String = ""
    Public aca_asp As String = ""
    Public aca_comb As String = ""
    Public decoentity As String = ""
    Public tipo As String = ""
    Public especial As String = ""
    Public especialAncho As Boolean = False
    Public especialAlto As Boolean = False
    Public especialFondo As Boolean = False
    Public ignora_incremento_especial As Boolean = False
    Public funcion_aux As String = ""
    Public funcion_calcula As String = ""
    Public style As String = ""
    Public punto As String = ""
    Public plus As String = ""
    Public precio As String = ""
    Public dto As String = ""
    Public importe_especial As String = ""
    Public importe As String = ""
    Public importe_neto As String = ""
    Public medicion As String = ""
    Public sim_x As String = ""
    Public sim_z As String = ""
    Public unidad As String = ""
    Public acabados As String = ""
    Public parametros As String = ""
    Public formula_medicion As String = ""
    Public precio_grupo As String = ""
    Public importe_grupo As String = ""
    Public importe_neto_grupo As String = ""
    Public precio_minimo As String = ""
    Public precio_maximo As String = ""
    Public cortes As String = ""
    Public posiciones As String = ""
    ''' <summary>
    ''' Unlike the other flags, this one starts as True.
    ''' </summary>
    Public tabla_nombre_catalogo As Boolean = True
    Public compo As String = ""

    Public Sub New()
        ' llamada necesaria para el diseñador.
        InitializeComponent()
        ' agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
    Public orden_linea As Integer = 0
    Private Sub LineaDetalleElementosPedidos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When the line is read-only, both check boxes are disabled and every text box listed
        ' below is made read-only.
        If solo_lectura Then
            Me.BorrarCheckBox.Enabled = False
            Me.EspecialCheckBox.Enabled = False
            Me.RefTextBox.ReadOnly = True
            Me.ResTextBox.ReadOnly = True
            Me.ResEspecialTextBox.ReadOnly = True
            Me.CantidadTextBox.ReadOnly = True
            Me.PuntoTextBox.ReadOnly = True
            Me.DtoTextBox.ReadOnly = True
            Me.PrecioTextBox.ReadOnly = True
            Me.ImporteEspecialTextBox.ReadOnly = True
            Me.ImporteTextBox.ReadOnly = True
            Me.ImporteNetoTextBox.ReadOnly = True
            ' For a line whose tipo is 2, the description, quantity and price boxes are unlocked
            ' again. This must come after the general lock above, or the lock would override it.
            If Me.tipo = 2 Then
                Me.ResTextBox.ReadOnly = False
                Me.CantidadTextBox.ReadOnly = False
                Me.PrecioTextBox.ReadOnly = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Control de numeros enteros
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub validar(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CantidadTextBox.KeyPress
        ' The range "0" to "9" admits the ten digits; Backspace is let through so
        ' the user can still delete.
        If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Then
            ' Leaving Handled at False lets the key reach the box; setting it to True swallows the
            ' key, so quantity accepts only digits and deletion.
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub controlNumeros(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PrecioTextBox.KeyPress
        Try
            ' A global setting chooses the rule for price: digits only, or digits plus one decimal
            ' separator taken from the global settings.
            If AppGlobals.AppData.gg_soloEnteros = True Then
                If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                ' Checked before the general filter so a repeated separator is refused even though
                ' the next test would accept it; an existing separator at any index is counted
                ' here.
                If (e.KeyChar = AppGlobals.AppData.gg_separadorDecimal) And Me.PrecioTextBox.Text.IndexOf(AppGlobals.AppData.gg_separadorDecimal) >= 0 Then
                    e.Handled = True
                    Exit Sub
                End If
                ' A separator that reaches this test is accepted, because the check above already
                ' refused a second one. For example, with a comma separator, "12,5" can be typed
                ' but "12,5," stops at the second comma.
                If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Or e.KeyChar = AppGlobals.AppData.gg_separadorDecimal Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            ' Any exception is written to the log file and not raised, so the keystroke keeps
            ' whatever Handled value it had.
            DL_General.escribirFicheroLog("LineaDetallePresupuesto.controlNumeros " + ex.TargetSite.Name + " -> " + ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Control de caracteres validos en el campo dto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DtoTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DtoTextBox.KeyPress
        ' The character range from "+" to ":" covers plus, comma, minus, period, slash, the digits
        ' and colon. So "10+5" or "10/5" can be typed, while letters and "%" are swallowed.
        ' Backspace is still let through so the user can delete.
        If (e.KeyChar >= "+"c And e.KeyChar <= ":"c) Or e.KeyChar = ControlChars.Back Or e.KeyChar = "+"c Or e.KeyChar = "/"c Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validacion del precio, si este esta vacio lo ponemos a CERO
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub valTxtPrecio(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrecioTextBox.Leave
        ' Trim makes a box that holds only spaces count as empty too.
        If Me.PrecioTextBox.Text.Trim.Length = 0 Then
            ' The number 0 is turned into the text "0" on assignment, so the price box is never
            ' left blank after focus leaves it.
            Me.PrecioTextBox.Text = 0
        End If
    End Sub

End Class
End Namespace
