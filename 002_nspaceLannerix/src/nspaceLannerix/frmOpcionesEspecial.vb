' Lets the user add special price increments for width, height, depth and a personal amount to the
' line currently open in the main form. It works on gg_ldGrupos when g_esGrupo is True and on
' gg_ldElementos otherwise. The Load handler copies that line's price into g_precio_origen and
' fills the expression text boxes and operation combos from the line's row in cl_generico, with
' the combo handlers detached so the fill does not recalculate. Afterwards every checkbox, text or
' combo change calls aplicaEspecial, which rebuilds the price from g_precio_origen and shows it in
' LblIncTotal. The Actualizar button writes the difference back to the line through g_frmPPal, and
' closing with no box checked unchecks the line's special checkbox.
Imports System.Data.OleDb

Namespace nspaceLannerix
''' <summary>
''' Callers must set g_esGrupo before the form loads and g_frmPPal before Actualizar is pressed,
''' because Load and actualizarTraza read them. Otherwise the form works only through the global
''' line objects and gg_cnLanneRix.
''' </summary>
Public Class frmOpcionesEspecial
    ''' <summary>
    ''' Chooses which global line every handler reads and writes. It must be set before the form
    ''' loads, because Load copies that line's price and catalogue id.
    ''' </summary>
    Public g_esGrupo As Boolean = False
    ''' <summary>
    ''' Base price captured in Load. Every increment in aplicaEspecial is computed from it, so
    ''' changes to the line's price while the form is open are not seen.
    ''' </summary>
    Dim g_precio_origen As Decimal = 0
    ''' <summary>
    ''' Main form whose SaveLineChanges commits the edited line. Only actualizarTraza uses it, and a
    ''' Nothing value there ends in the logged exception instead of a save.
    ''' </summary>
    Public g_frmPPal As Lannerix.Lannerix
    Private g_nueva_especial_personal As Boolean = True


    ''' <summary>
    ''' Escape closes the form, which runs FormClosing. Returning False marks every key, Escape
    ''' included, as unprocessed, so it continues to normal dispatch.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Escape
                Me.Close()
        End Select
        Return False
    End Function

    Private Sub frmOpcionesEspecial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As OleDbCommand
        Dim codigo_catalogo As String
        ' Set only when this method opens the shared connection, so Finally closes it only in that
        ' case and leaves a connection opened elsewhere open.
        Dim cerrar_conexion As Boolean = False
        Try
            Dim valor As Object
            Dim valor_numerico As Double
            Dim valor_txt As String
            ' These captions are placeholders. aplicaEspecial replaces them with the computed
            ' amounts, and unchecking a box replaces them with "No hay".
            Me.LblPrecioIncAncho.Text = "Incr.Especial"
            Me.LblPrecioIncAlto.Text = "Incr.Especial"
            Me.LblPrecioIncFondo.Text = "Incr.Especial"
            Me.LblPrecioIncPersonal.Text = "Precio"
            Me.LblMonedaIncAncho.Text = gg_simbolo_moneda
            Me.LblMonedaIncAlto.Text = gg_simbolo_moneda
            Me.LblMonedaIncFondo.Text = gg_simbolo_moneda
            Me.LblMonedaIncPersonal.Text = gg_simbolo_moneda
            DataLayer.DL_General.traducir(Me)
            Me.ToolTipAyuda.SetToolTip(Me.BtnActualizar, DataLayer.DL_General.traducir("Actualizar especial"))

            'Quitar eventos para que no se ejecuten al cargar.
            RemoveHandler Me.CboOperacionAlto.SelectedIndexChanged, AddressOf cboOperacion_SelectedIndexChanged
            RemoveHandler Me.CboOperacionAncho.SelectedIndexChanged, AddressOf cboOperacion_SelectedIndexChanged
            RemoveHandler Me.CboOperacionFondo.SelectedIndexChanged, AddressOf cboOperacion_SelectedIndexChanged
            RemoveHandler Me.CboOperacionPersonal.SelectedIndexChanged, AddressOf cboOperacion_SelectedIndexChanged
            ' Runs while the combo handlers are detached, so choosing the first item of the
            ' personal operation combo causes no recalculation.
            Me.CboOperacionPersonal.SelectedIndex = 0

            ' Both total labels start with the same rounded price, so the increment
            ' actualizarTraza derives from their difference is zero unless a recalculation changes
            ' LblIncTotal. g_precio_origen keeps the unrounded value.
            If Me.g_esGrupo Then
                codigo_catalogo = gg_ldGrupos.id_catalogo
                Me.LblTotalSinInc.Text = DataLayer.DL_General.redondeo(gg_ldGrupos.precio, gg_decimales_importes)
                Me.LblIncTotal.Text = DataLayer.DL_General.redondeo(gg_ldGrupos.precio, gg_decimales_importes)
                Me.g_precio_origen = gg_ldGrupos.precio
            Else
                codigo_catalogo = gg_ldElementos.id_catalogo
                Me.LblTotalSinInc.Text = DataLayer.DL_General.redondeo(gg_ldElementos.precio, gg_decimales_importes)
                Me.LblIncTotal.Text = DataLayer.DL_General.redondeo(gg_ldElementos.precio, gg_decimales_importes)
                Me.g_precio_origen = gg_ldElementos.precio
            End If

            ' The TextChanged handlers stay attached, so each Text assignment in this method runs
            ' txtIncEspPersonal_TextChanged and a full aplicaEspecial pass. g_precio_origen is
            ' already set above, so those passes use the right base.
            Me.TxtIncEspPersonal.Text = "Exp. numérica"
            'Asignar los valores a los combos correspondientes y preparar el resultado final.
            If codigo_catalogo.Trim().Length = 0 Then
                ' With no catalogue id, the boxes get fixed texts, the three combos get "+", and
                ' the method returns without touching the database. Finally still reattaches the
                ' handlers and leaves the connection alone. An id of Nothing makes Trim throw,
                ' which the Catch logs.
                Me.TxtIncEspAncho.Text = "Exp. numérica"
                Me.TxtIncEspAlto.Text = "HAY PROCESOS ESPECIALES"
                Me.TxtIncEspFondo.Text = "Hay procesos especiales"

                Me.CboOperacionAncho.SelectedItem = "+"
                Me.CboOperacionAlto.SelectedItem = "+"

                Me.CboOperacionFondo.SelectedItem = "+"
                Exit Sub
            Else
                If gg_cnLanneRix.State = ConnectionState.Closed Then
                    gg_cnLanneRix.Open()
                    cerrar_conexion = True
                End If
            End If
            'Hay codigo catalago
            cmd = gg_cnLanneRix.CreateCommand
            ' OleDb binds "?" markers by position, so the "@codigo" name plays no part. Each query
            ' returns one column of the catalogue row.
            cmd.CommandText = "select ex_ancho from cl_generico where codigo=?"
            cmd.Parameters.AddWithValue("@codigo", codigo_catalogo)

            'Rellenar el campo del incremento.
            valor = cmd.ExecuteScalar
            ' ExecuteScalar gives Nothing when no row has this code and DBNull when the row exists
            ' but the column is null, so the two cases get different texts: here no row gives
            ' "Exp. numérica" and a null column gives "HAY PROCESOS ESPECIALES". The handlers and
            ' aplicaEspecial later search for these phrases to choose between literal and
            ' percentage handling and to enable the combos.
            If valor IsNot DBNull.Value Then
                If valor IsNot Nothing Then
                    Me.TxtIncEspAncho.Text = CStr(valor).Replace("[", "x")
                Else
                    Me.TxtIncEspAncho.Text = "Exp. numérica"
                End If
            Else
                Me.TxtIncEspAncho.Text = "HAY PROCESOS ESPECIALES"
            End If

            cmd = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "select ex_alto from cl_generico where codigo=?"
            cmd.Parameters.AddWithValue("@codigo", codigo_catalogo)

            ' For height the texts are the other way round: no row gives "HAY PROCESOS ESPECIALES"
            ' and a null column gives "Exp. numérica". aplicaEspecial's height branch tests for
            ' the first phrase.
            valor = cmd.ExecuteScalar
            If valor IsNot DBNull.Value Then
                If valor IsNot Nothing Then
                    Me.TxtIncEspAlto.Text = CStr(valor).Replace("*", "x")
                Else
                    Me.TxtIncEspAlto.Text = "HAY PROCESOS ESPECIALES"
                End If
            Else
                Me.TxtIncEspAlto.Text = "Exp. numérica"
            End If

            cmd = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "select ex_fondo from cl_generico where codigo=?"
            cmd.Parameters.AddWithValue("@codigo", codigo_catalogo)

            ' Depth follows the width pattern, with lower-case "Hay procesos especiales" for a
            ' null column. aplicaEspecial treats any depth text without "Exp. numérica" as a
            ' literal number.
            valor = cmd.ExecuteScalar
            If valor IsNot DBNull.Value Then
                If valor IsNot Nothing Then
                    Me.TxtIncEspFondo.Text = CStr(valor).Replace("(", "x")
                Else
                    Me.TxtIncEspFondo.Text = "Exp. numérica"
                End If
            Else
                Me.TxtIncEspFondo.Text = "Hay procesos especiales"
            End If

            'Rellenar los combos para ver si se ha elegido la operación.
            cmd = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "select op_ocu_alto from cl_generico where codigo=?"
            cmd.Parameters.AddWithValue("@codigo", codigo_catalogo)

            ' The operation read from op_ocu_alto selects the width combo's item, taken from a
            ' second ExecuteScalar. A null or missing value leaves the combo as it is, and the
            ' detached handler means no recalculation follows.
            valor = cmd.ExecuteScalar
            If valor IsNot DBNull.Value Then
                If valor IsNot Nothing Then
                    Me.CboOperacionAncho.SelectedItem = CStr(cmd.ExecuteScalar).Replace("*", "x")
                End If
            End If

            cmd = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "select op_ocu_ancho from cl_generico where codigo=?"
            cmd.Parameters.AddWithValue("@codigo", codigo_catalogo)

            ' op_ocu_ancho feeds the height combo in the same way, with "(" in the stored text
            ' replaced by ")".
            valor = cmd.ExecuteScalar
            If valor IsNot DBNull.Value Then
                If valor IsNot Nothing Then
                    Me.CboOperacionAlto.SelectedItem = CStr(cmd.ExecuteScalar).Replace("(", ")")
                End If
            End If

            cmd = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "select op_ocu_fondo from cl_generico where codigo=?"
            cmd.Parameters.AddWithValue("@codigo", codigo_catalogo)

            ' op_ocu_fondo feeds the depth combo, again only when the column holds a value.
            valor = cmd.ExecuteScalar
            If valor IsNot DBNull.Value Then
                If valor IsNot Nothing Then
                    Me.CboOperacionFondo.SelectedItem = CStr(cmd.ExecuteScalar).Replace("*", "x")
                End If
            End If

            '-----------------Tarifas
            'Obtener la tarifa de la línea.
            valor_txt = "cat_precio_venta"
            valor_numerico = 0
            ' gg_tarifa 1, 2 or 3 picks the tariff column, and any other value keeps
            ' cat_precio_venta. The name is concatenated into the SQL because OleDb parameters
            ' carry only values, and it can only be one of these three literals.
            Select Case gg_tarifa
                Case 1
                    valor_txt = "cat_base_imp"
                Case 2
                    valor_txt = "cat_con_dto"
                Case 3
                    valor_txt = "cat_precio_venta"
            End Select
            cmd = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "select " & valor_txt & " from cl_generico where codigo=?"
            cmd.Parameters.AddWithValue("@codigo", codigo_catalogo)

            ' A found value has its "." turned into "," before CDbl parses it by the current
            ' culture. No row gives "no hay tarifa" and a null column gives the column name, and
            ' CDbl of either throws into the Catch.
            valor = cmd.ExecuteScalar
            If valor IsNot DBNull.Value Then
                If valor IsNot Nothing Then
                    valor_txt = CStr(valor).Replace(".", ",")
                Else
                    valor_txt = "no hay tarifa"
                End If
            Else
                valor_txt = "cat_precio_venta"
            End If

            ' Text with no "." is multiplied by the line's punto: punto 4 and "3,5" give 14 under
            ' a comma-decimal culture. Text with a "." keeps the part before it as a percentage
            ' added to punto: punto 4 and "25." give 4 + 4·25/100 = 5. Text containing ", " is
            ' skipped and leaves valor_numerico at 0.
            If g_esGrupo Then
                If valor_txt.IndexOf(", ") = -1 Then
                    If valor_txt.IndexOf(".") = -1 Then
                        valor_numerico = gg_ldGrupos.punto * CDbl(valor_txt)
                    Else
                        valor_txt = valor_txt.Substring(0, valor_txt.IndexOf("."))
                        valor_numerico = gg_ldGrupos.punto + (gg_ldGrupos.punto * CDbl(valor_txt)) / 100
                    End If
                End If
            Else
                If valor_txt.IndexOf(", ") = -1 Then
                    If valor_txt.IndexOf(".") = -1 Then
                        valor_numerico = gg_ldElementos.punto * CDbl(valor_txt)
                    Else
                        valor_txt = valor_txt.Substring(0, valor_txt.IndexOf("."))
                        valor_numerico = gg_ldElementos.punto + (gg_ldElementos.punto * CDbl(valor_txt)) / 100
                    End If
                End If
            End If
        Catch ex As Exception
            ' Failures are only logged, and the form stays open with whatever was filled before
            ' the exception.
            DataLayer.DL_General.escribirFicheroLog("frmOpciones.cargarEspecial. " & ex.TargetSite.Name & ". " & ex.ToString)
        Finally
            'Asignar eventos.
            AddHandler Me.CboOperacionAlto.SelectedIndexChanged, AddressOf cboOperacion_SelectedIndexChanged
            ' Finally runs on every exit, including the early Exit Sub and exceptions, so each
            ' combo ends with the one subscription its Handles clause gave it. Without these lines
            ' the combos would stop recalculating after load.
            AddHandler Me.CboOperacionAncho.SelectedIndexChanged, AddressOf cboOperacion_SelectedIndexChanged
            AddHandler Me.CboOperacionFondo.SelectedIndexChanged, AddressOf cboOperacion_SelectedIndexChanged
            AddHandler Me.CboOperacionPersonal.SelectedIndexChanged, AddressOf cboOperacion_SelectedIndexChanged
            ' Closes only a connection this method opened.
            If cerrar_conexion Then
                gg_cnLanneRix.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' After updating the panels for the box that changed, the handler recalculates the whole
    ''' price, so any box change refreshes LblIncTotal.
    ''' </summary>
    Private Sub chkEspecial_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkEspecialAncho.CheckedChanged, ChkEspecialAlto.CheckedChanged, ChkEspecialFondo.CheckedChanged, ChkEspecialPersonal.CheckedChanged
        Try
            Dim importe As Double
            Dim importe_neto As Double
            Dim precio As Double = 0
            ' Dispatches on the sender's Name. The width box's branch reads ChkEspecialAlto and
            ' sets the height panel, and the height box's branch does the reverse, while depth and
            ' personal read their own boxes. In each branch the operation combo and its label are
            ' enabled only when the expression text does not contain "Exp. numérica". Unchecking
            ' shows "No hay" and hides the currency label.
            Select Case CType(sender, CheckBox).Name
                Case Me.ChkEspecialAncho.Name
                    If Me.ChkEspecialAlto.Checked Then
                        Me.PanelEspecialAlto.Enabled = True
                        If Me.TxtIncEspAlto.Text.IndexOf("Exp. numérica") = -1 Then
                            Me.CboOperacionAlto.Enabled = True
                            Me.LblTextoAncho.Enabled = True
                        Else
                            Me.CboOperacionAlto.Enabled = False
                            Me.LblTextoAncho.Enabled = False
                        End If
                        Me.TxtIncEspAlto.Focus()
                        Me.LblMonedaIncAlto.Visible = True
                    Else
                        Me.PanelEspecialAlto.Enabled = False
                        Me.LblPrecioIncAlto.Text = "No hay"
                        Me.LblMonedaIncAlto.Visible = False
                    End If
                Case Me.ChkEspecialAlto.Name
                    If Me.ChkEspecialAncho.Checked Then
                        Me.PanelEspecialAncho.Enabled = True
                        If Me.TxtIncEspAncho.Text.IndexOf("Exp. numérica") = -1 Then
                            Me.CboOperacionAncho.Enabled = True
                            Me.LblTextoAlto.Enabled = True
                        Else
                            Me.CboOperacionAncho.Enabled = False
                            Me.LblTextoAlto.Enabled = False
                        End If
                        Me.TxtIncEspAncho.Focus()
                        Me.LblMonedaIncAncho.Visible = True
                    Else
                        Me.LblPrecioIncAncho.Text = "No hay"
                        Me.PanelEspecialAncho.Enabled = False
                        Me.LblMonedaIncAncho.Visible = False
                    End If
                Case Me.ChkEspecialFondo.Name
                    If Me.ChkEspecialFondo.Checked Then
                        Me.PanelEspecialFondo.Enabled = True
                        If Me.TxtIncEspFondo.Text.IndexOf("Exp. numérica") = -1 Then
                            Me.CboOperacionFondo.Enabled = True
                            Me.LblTextoFondo.Enabled = True
                        Else
                            Me.CboOperacionFondo.Enabled = False
                            Me.LblTextoFondo.Enabled = False
                        End If
                        Me.TxtIncEspFondo.Focus()
                        Me.LblMonedaIncFondo.Visible = True
                    Else
                        Me.LblPrecioIncFondo.Text = "No hay"
                        Me.PanelEspecialFondo.Enabled = False
                        Me.LblMonedaIncFondo.Visible = False
                    End If
                Case Me.ChkEspecialPersonal.Name
                    If Me.ChkEspecialPersonal.Checked Then
                        Me.PanelEspecialPersonal.Enabled = True
                    Else
                        Me.PanelEspecialPersonal.Enabled = False
                        Me.LblPrecioIncPersonal.Text = "No hay"
                    End If
                    ' The second test repeats the panel setting and then handles the combo, focus
                    ' and currency label. The label it toggles is LblTextoFondo, the same one the
                    ' depth branch uses.
                    If Me.ChkEspecialPersonal.Checked Then
                        Me.PanelEspecialPersonal.Enabled = True
                        If Me.TxtIncEspPersonal.Text.IndexOf("Exp. numérica") = -1 Then
                            Me.CboOperacionPersonal.Enabled = True
                            Me.LblTextoFondo.Enabled = True
                        Else
                            Me.CboOperacionPersonal.Enabled = False
                            Me.LblTextoFondo.Enabled = False
                        End If
                        Me.TxtIncEspPersonal.Focus()
                        Me.LblMonedaIncPersonal.Visible = True
                    Else
                        Me.LblPrecioIncPersonal.Text = "No hay"
                        Me.PanelEspecialPersonal.Enabled = False
                        Me.LblMonedaIncPersonal.Visible = False
                    End If
            End Select

            ' The outputs start at 0, so if aplicaEspecial fails before assigning p_precio the
            ' total shown is 0. aplicaEspecial already sets LblIncTotal with redondeo, and the
            ' label is then overwritten with the soloEnteros form of the returned price.
            precio = 0
            importe = 0
            importe_neto = 0
            If g_esGrupo Then
                ' The combos' SelectedItem objects are converted implicitly to the String
                ' parameters, and a combo with no selection arrives as Nothing.
                aplicaEspecial(gg_ldGrupos.punto, gg_ldGrupos.precio_minimo, gg_ldGrupos.precio_maximo, precio, _
                               importe, importe_neto, Me.ChkEspecialAncho.Checked, Me.ChkEspecialAlto.Checked, _
                               Me.ChkEspecialFondo.Checked, Me.ChkEspecialPersonal.Checked, Me.TxtIncEspAncho.Text, _
                               Me.TxtIncEspAlto.Text, Me.TxtIncEspFondo.Text, Me.TxtIncEspPersonal.Text, _
                               Me.CboOperacionAncho.SelectedItem, Me.CboOperacionAlto.SelectedItem, _
                               Me.CboOperacionFondo.SelectedItem, Me.CboOperacionPersonal.SelectedItem, _
                               gg_ldGrupos.medicion, gg_ldGrupos.dto, gg_ldGrupos.cantidad)
                Me.LblIncTotal.Text = DataLayer.DL_General.soloEnteros(precio)
            Else
                aplicaEspecial(gg_ldElementos.punto, gg_ldElementos.precio_minimo, gg_ldElementos.precio_maximo, precio, _
                               importe, importe_neto, Me.ChkEspecialAncho.Checked, Me.ChkEspecialAlto.Checked, _
                               Me.ChkEspecialFondo.Checked, Me.ChkEspecialPersonal.Checked, Me.TxtIncEspAncho.Text, _
                               Me.TxtIncEspAlto.Text, Me.TxtIncEspFondo.Text, Me.TxtIncEspPersonal.Text, _
                               Me.CboOperacionAncho.SelectedItem, Me.CboOperacionAlto.SelectedItem, _
                               Me.CboOperacionFondo.SelectedItem, Me.CboOperacionPersonal.SelectedItem, _
                               gg_ldElementos.medicion, gg_ldElementos.dto, gg_ldElementos.cantidad)
                Me.LblIncTotal.Text = DataLayer.DL_General.soloEnteros(precio)
            End If


        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmOpciones.chkEspecial_CheckedChanged. " & ex.TargetSite.Name & ". " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Calcula el incremento del especial.
    ''' </summary>
    Public Sub aplicaEspecial(ByVal p_punto As Double, ByVal p_punto_minimo As Double, ByVal p_punto_maximo As Double, _
                              ByRef p_precio As Double, ByRef p_importe As Double, ByRef p_importeNeto As Double, _
                              ByVal p_esEspecialAncho As Boolean, ByVal p_esEspecialAlto As Boolean, ByVal p_esEspecialFondo As Boolean, _
                              ByVal p_esEspecialPersonal As Boolean, ByVal p_especialAncho As String, ByVal p_especialAlto As String, _
                              ByVal p_especialFondo As String, ByVal p_especialPersonal As String, ByVal p_operacionEspecialAncho As String, _
                              ByVal p_operacionEspecialAlto As String, ByVal p_operacionEspecialFondo As String, _
                              ByVal p_operacionEspecialPersonal As String, ByVal p_medicion As String, ByVal p_dto As String, _
                              ByVal p_cantidad As String)

        ' The checks and the percentage texts are read from the form's own controls, not from the
        ' p_esEspecial parameters; the p_especial texts only decide between literal and
        ' percentage. Every Decimal local starts at 0 on each call, so an unchecked component adds
        ' nothing. p_precio, p_importe and p_importeNeto are written back through ByRef.
        Try
            Dim anchoValor As Decimal
            Dim altoValor As Decimal
            Dim fondoValor As Decimal
            Dim incAncho As Decimal
            Dim incAlto As Decimal
            Dim incFondo As Decimal
            Dim incPersonal As Decimal
            Dim incTotal As Decimal
            Dim porcentaje As Decimal
            Dim precio As Decimal
            'CALCULAR SI EXISTE INCREMENTO A APLICAR.
            If Me.ChkEspecialAncho.Checked Then
                'Aquí, se cambia el tema, o bien porque el incremento sea numérico tal cual, o bien porque sea un %.
                If p_especialAncho.IndexOf("Exp. numérica") = -1 Then
                    ' Text without the phrase is converted whole as a literal. A non-numeric text
                    ' throws here into the outer Catch, which abandons the rest of the
                    ' calculation.
                    anchoValor = CType(p_especialAncho, Decimal)
                    Me.LblPrecioIncAncho.Text = anchoValor
                Else
                    ' Text holding the phrase is read as a percentage of g_precio_origen from the
                    ' part before the first ".": "20.Exp. numérica" with an origin of 150 gives 20
                    ' and an increment of 30. A text without "." makes Substring get -1 and throw,
                    ' and a non-numeric prefix fails the conversion. Both make the inner Catch use
                    ' 0, and Finally still rounds and shows it.
                    If Me.TxtIncEspAncho.Text.Trim.Length > 1 Then
                        Try
                            porcentaje = CType(Me.TxtIncEspAncho.Text.Substring(0, Me.TxtIncEspAncho.Text.IndexOf(".")), Decimal)
                            incAncho = (g_precio_origen * porcentaje) / 100
                        Catch ex As Exception
                            incAncho = 0
                        Finally
                            incAncho = DataLayer.DL_General.redondeo(incAncho, gg_decimales_importes)
                            Me.LblPrecioIncAncho.Text = incAncho
                        End Try
                    End If
                End If
            End If

            If Me.ChkEspecialAlto.Checked Then
                ' Height uses "HAY PROCESOS ESPECIALES" as its phrase and splits the percentage at
                ' "*" instead of ".".
                If p_especialAlto.IndexOf("HAY PROCESOS ESPECIALES") = -1 Then
                    altoValor = CType(p_especialAlto, Decimal)
                    Me.LblPrecioIncAlto.Text = altoValor
                Else
                    If Me.TxtIncEspAlto.Text.Trim.Length > 1 Then
                        Try
                            porcentaje = CType(Me.TxtIncEspAlto.Text.Substring(0, Me.TxtIncEspAlto.Text.IndexOf("*")), Decimal)
                            incAlto = (g_precio_origen * porcentaje) / 100
                        Catch ex As Exception
                            incAlto = 0
                        Finally
                            incAlto = DataLayer.DL_General.redondeo(incAlto, gg_decimales_importes)
                            Me.LblPrecioIncAlto.Text = incAlto
                        End Try
                    End If
                End If
            End If

            If Me.ChkEspecialFondo.Checked Then
                ' Depth uses "Exp. numérica" as its phrase and splits the percentage at ")".
                If p_especialFondo.IndexOf("Exp. numérica") = -1 Then
                    fondoValor = CType(p_especialFondo, Decimal)
                    Me.LblPrecioIncFondo.Text = fondoValor
                Else
                    If Me.TxtIncEspFondo.Text.Trim.Length > 1 Then
                        Try
                            porcentaje = CType(Me.TxtIncEspFondo.Text.Substring(0, Me.TxtIncEspFondo.Text.IndexOf(")")), Decimal)
                            incFondo = (g_precio_origen * porcentaje) / 100
                        Catch ex As Exception
                            incFondo = 0
                        Finally
                            incFondo = DataLayer.DL_General.redondeo(incFondo, gg_decimales_importes)
                            Me.LblPrecioIncFondo.Text = incFondo
                        End Try
                    End If
                End If
            End If

            'Personal.
            If Me.ChkEspecialPersonal.Checked Then
                ' Personal uses the longer phrase "HAY PROCESOS ESPECIALES (PERSONAL)" and splits
                ' at ".". Its literal goes into incTotal, which the result step tests like the
                ' other literals.
                If p_especialPersonal.IndexOf("HAY PROCESOS ESPECIALES (PERSONAL)") = -1 Then
                    incTotal = CType(p_especialPersonal, Decimal)
                    Me.LblPrecioIncPersonal.Text = incTotal
                Else
                    If Me.TxtIncEspPersonal.Text.Trim.Length > 1 Then
                        Try
                            porcentaje = CType(Me.TxtIncEspPersonal.Text.Substring(0, Me.TxtIncEspPersonal.Text.IndexOf(".")), Decimal)
                            incPersonal = (g_precio_origen * porcentaje) / 100
                        Catch ex As Exception
                            incPersonal = 0
                        Finally
                            incPersonal = DataLayer.DL_General.redondeo(incPersonal, gg_decimales_importes)
                            Me.LblPrecioIncPersonal.Text = incPersonal
                        End Try
                    End If
                End If
            End If


            'Preparar el resultado.
            If anchoValor > 0 Then
                ' The four components are applied in a fixed order, ancho, alto, fondo, then
                ' personal, each onto the running precio. A literal value above zero is added or
                ' multiplied. Otherwise the percentage increment is added, and that increment was
                ' always taken from g_precio_origen, not from the running total. Example: origin
                ' 100, ancho literal 2 multiplied gives 200; alto at 10 % then adds 10 (of 100),
                ' giving 210.
                If p_operacionEspecialAncho = "+" Then
                    ' Any operation text other than "+", including no selection, takes the
                    ' multiply branch. With origin 80, literal 5 and "+" the price is 85; with
                    ' nothing selected it is 400.
                    precio = g_precio_origen + anchoValor
                Else
                    precio = g_precio_origen * anchoValor
                End If
            Else
                ' A literal of zero or below fails the "> 0" test and falls through here. The
                ' percentage increment is still 0 because the literal path never set it, so such a
                ' value leaves the price unchanged.
                precio = g_precio_origen + incAncho
            End If
            If altoValor > 0 Then
                If p_operacionEspecialAlto = "+" Then
                    precio = precio + altoValor
                Else
                    precio = precio * altoValor
                End If
            Else
                precio = precio + incAlto
            End If
            If fondoValor > 0 Then
                If p_operacionEspecialFondo = "+" Then
                    precio = precio + fondoValor
                Else
                    precio = precio * fondoValor
                End If
            Else
                precio = precio + incFondo
            End If
            If incTotal > 0 Then
                If p_operacionEspecialPersonal = "+" Then
                    precio = precio + incTotal
                Else
                    precio = precio * incTotal
                End If
            Else
                precio = precio + incPersonal
            End If

            ' Callers overwrite this label with soloEnteros of p_precio right after the call.
            Me.LblIncTotal.Text = DataLayer.DL_General.redondeo(precio, gg_decimales_importes)
            p_precio = DataLayer.DL_General.redondeo(precio, gg_decimales_importes)

            'Para el caso de que haya habido cambios calcular el importe.
            If IsNumeric(p_medicion) Then
                ' The amount depends on p_medicion. A positive measurement multiplies the price
                ' and ignores p_cantidad; a zero, negative or non-numeric one uses the unit price
                ' and multiplies by p_cantidad at the end. In every path the gross amount is
                ' raised to p_punto_minimo and, when positive, capped at p_punto_maximo, and only
                ' the net amount loses the discount percentage.
                If CType(p_medicion, Double) > 0 Then
                    ' Price 12.5 and measurement 2 give 25. A minimum of 30 lifts both amounts to
                    ' 30, and a discount of "10" then leaves a net of 27.
                    p_importeNeto = p_precio * CDbl(p_medicion)
                    p_importe = p_precio * CDbl(p_medicion)
                    If p_punto_minimo > p_importe Then
                        p_importe = p_punto_minimo
                        p_importeNeto = p_punto_minimo
                    End If
                    If p_punto_maximo > 0 Then
                        If p_punto_maximo < p_importe Then
                            p_importe = p_punto_maximo
                            p_importeNeto = p_punto_maximo
                        End If
                    End If

                    If p_dto.Trim.Length > 0 Then
                        If IsNumeric(p_dto) Then
                            p_importeNeto = p_importeNeto - ((p_importeNeto * CDbl(p_dto)) / 100)
                        End If
                    End If
                Else
                    ' The limits here are compared with p_precio, which equals p_importe at this
                    ' point. Price 20, no limits, discount "5" and quantity "3" give 60 gross and
                    ' 19 × 3 = 57 net.
                    p_importe = p_precio
                    p_importeNeto = p_importe
                    If p_punto_minimo > p_precio Then
                        p_importe = p_punto_minimo
                        p_importeNeto = p_punto_minimo
                    End If
                    If p_punto_maximo > 0 Then
                        If p_punto_maximo < p_precio Then
                            p_importe = p_punto_maximo
                            p_importeNeto = p_punto_maximo
                        End If
                    End If

                    ' An empty or non-numeric discount is skipped instead of raising an error.
                    If p_dto.Trim.Length > 0 Then
                        If IsNumeric(p_dto) Then
                            p_importeNeto = p_importeNeto - ((p_importeNeto * CDbl(p_dto)) / 100)
                        End If
                    End If

                    'Multiplicar por cantidad 
                    If CDbl(p_cantidad) > 0 Then
                        ' A non-numeric quantity makes CDbl throw into the outer Catch before the
                        ' final rounding. A zero or negative quantity leaves the amounts per unit.
                        p_importe = p_importe * CDbl(p_cantidad)
                        p_importeNeto = p_importeNeto * CDbl(p_cantidad)
                    End If
                End If
            Else
                ' A non-numeric measurement, such as an empty string, follows the same per-unit
                ' path as a non-positive one.
                p_importe = p_precio

                p_importeNeto = p_importe

                If p_punto_minimo > p_precio Then
                    p_importe = p_punto_minimo
                    p_importeNeto = p_punto_minimo
                End If
                If p_punto_maximo > 0 Then
                    If p_punto_maximo < p_precio Then
                        p_importe = p_punto_maximo
                        p_importeNeto = p_punto_maximo
                    End If
                End If

                If p_dto.Trim.Length > 0 Then
                    If IsNumeric(p_dto) Then
                        p_importeNeto = p_importeNeto - ((p_importeNeto * CDbl(p_dto)) / 100)
                    End If
                End If

                'Multiplicar por cantidad 
                If CDbl(p_cantidad) > 0 Then
                    p_importe = p_importe * CDbl(p_cantidad)
                    p_importeNeto = p_importeNeto * CDbl(p_cantidad)
                End If
            End If
            ' All three outputs are rounded to gg_decimales_importes at the end, since the
            ' multiplications and discount can add decimals.
            p_precio = DataLayer.DL_General.redondeo(p_precio, gg_decimales_importes)
            p_importe = DataLayer.DL_General.redondeo(p_importe, gg_decimales_importes)
            p_importeNeto = DataLayer.DL_General.redondeo(p_importeNeto, gg_decimales_importes)
        Catch ex As Exception
            ' On any failure the ByRef outputs keep whatever was assigned before it, so callers
            ' show either their starting value or a partly computed price.
            DataLayer.DL_General.escribirFicheroLog("frmOpciones.aplicaEspecial. " & ex.TargetSite.Name & ", detalle. " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current result back to the line, through actualizarTraza.
    ''' </summary>
    Private Sub btnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnActualizar.Click
        Try
            Me.g_nueva_especial_personal = False
            actualizarTraza()
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmOpciones.btnActualizar_Click. " & ex.TargetSite.Name & ", detalle. " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs in addition to the shared checkbox handler when the height box changes, and sets the
    ''' height panel from the height box itself.
    ''' </summary>
    Private Sub chkEspecialAlto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkEspecialAlto.CheckedChanged
        If Me.ChkEspecialAlto.Checked Then
            Me.PanelEspecialAlto.Enabled = True
        Else
            Me.PanelEspecialAlto.Enabled = False
        End If
    End Sub
    Private Sub txtIncEspPersonal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtIncEspFondo.KeyPress, TxtIncEspAncho.KeyPress, TxtIncEspAlto.KeyPress, TxtIncEspPersonal.KeyPress
        ' And binds tighter than Or, so a key passes when it lies between "+" and ":" other than
        ' "/" (+ , - . digits and :), or is Backspace or "%". Everything else, letters included,
        ' is swallowed. Text assigned in code skips this check, which is how Load puts the
        ' placeholder phrases in.
        If e.KeyChar >= CType("+", Char) And e.KeyChar <= CType(":", Char) And e.KeyChar <> CType("/", Char) Or AscW(e.KeyChar) = 8 Or e.KeyChar = CType("+", Char) Or e.KeyChar = CType("%", Char) Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Fires for assignments made in code too, including those in Load. The combos are enabled when
    ''' the text lacks "Exp. numérica", except personal, which tests for "HAY PROCESOS ESPECIALES".
    ''' </summary>
    Private Sub txtIncEspPersonal_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtIncEspFondo.TextChanged, TxtIncEspAncho.TextChanged, TxtIncEspAlto.TextChanged, TxtIncEspPersonal.TextChanged
        Dim precio As Double
        Dim importe As Double
        Dim importe_neto As Double
        Try
            precio = 0
            importe = 0
            importe_neto = 0
            Select Case CType(sender, TextBox).Name
                Case Me.TxtIncEspAncho.Name
                    If Me.TxtIncEspAncho.Text.IndexOf("Exp. numérica") = -1 Then
                        Me.CboOperacionAncho.Enabled = True
                        Me.LblTextoAncho.Enabled = True
                    Else
                        Me.CboOperacionAncho.Enabled = False
                        Me.LblTextoAncho.Enabled = False
                    End If
                Case Me.TxtIncEspAlto.Name
                    If Me.TxtIncEspAlto.Text.IndexOf("Exp. numérica") = -1 Then
                        Me.CboOperacionAlto.Enabled = True
                        Me.LblTextoAlto.Enabled = True
                    Else
                        Me.CboOperacionAlto.Enabled = False
                        Me.LblTextoAlto.Enabled = False
                    End If
                Case Me.TxtIncEspFondo.Name
                    If Me.TxtIncEspFondo.Text.IndexOf("Exp. numérica") = -1 Then
                        Me.CboOperacionFondo.Enabled = True
                        Me.LblTextoFondo.Enabled = True
                    Else
                        Me.CboOperacionFondo.Enabled = False
                        Me.LblTextoFondo.Enabled = False
                    End If
                Case Me.TxtIncEspPersonal.Name
                    If Me.TxtIncEspPersonal.Text.IndexOf("HAY PROCESOS ESPECIALES") = -1 Then
                        Me.CboOperacionPersonal.Enabled = True
                        Me.LblOperacionPersonal.Enabled = True
                    Else
                        Me.CboOperacionPersonal.Enabled = False
                        Me.LblOperacionPersonal.Enabled = False
                    End If
            End Select


            ' The outputs are seeded with the line's current price and amounts, so if
            ' aplicaEspecial fails early the label falls back to the line's price instead of 0.
            ' The line itself is not changed here, because the outputs are local copies.
            If Me.g_esGrupo Then
                precio = gg_ldGrupos.precio
                importe = gg_ldGrupos.importe
                importe_neto = gg_ldGrupos.importe_neto
                aplicaEspecial(gg_ldGrupos.punto, gg_ldGrupos.precio_minimo, gg_ldGrupos.precio_maximo, _
                               precio, importe, importe_neto, Me.ChkEspecialAncho.Checked, Me.ChkEspecialAlto.Checked, _
                               Me.ChkEspecialFondo.Checked, Me.ChkEspecialPersonal.Checked, Me.TxtIncEspAncho.Text, _
                               Me.TxtIncEspAlto.Text, Me.TxtIncEspFondo.Text, Me.TxtIncEspPersonal.Text, _
                               Me.CboOperacionAncho.SelectedItem, Me.CboOperacionAlto.SelectedItem, _
                               Me.CboOperacionFondo.SelectedItem, Me.CboOperacionPersonal.SelectedItem, _
                               gg_ldGrupos.medicion, gg_ldGrupos.dto, gg_ldGrupos.cantidad)

                Me.LblIncTotal.Text = DataLayer.DL_General.soloEnteros(precio)
            Else
                precio = gg_ldElementos.precio
                importe = gg_ldElementos.importe
                importe_neto = gg_ldElementos.importe_neto
                aplicaEspecial(gg_ldElementos.punto, gg_ldElementos.precio_minimo, gg_ldElementos.precio_maximo, _
                               precio, importe, importe_neto, Me.ChkEspecialAncho.Checked, Me.ChkEspecialAlto.Checked, _
                               Me.ChkEspecialFondo.Checked, Me.ChkEspecialPersonal.Checked, Me.TxtIncEspAncho.Text, _
                               Me.TxtIncEspAlto.Text, Me.TxtIncEspFondo.Text, Me.TxtIncEspPersonal.Text, _
                               Me.CboOperacionAncho.SelectedItem, Me.CboOperacionAlto.SelectedItem, _
                               Me.CboOperacionFondo.SelectedItem, Me.CboOperacionPersonal.SelectedItem, _
                               gg_ldElementos.medicion, gg_ldElementos.dto, gg_ldElementos.cantidad)
                Me.LblIncTotal.Text = DataLayer.DL_General.soloEnteros(precio)
            End If


        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmOpciones.txtIncEspPersonal_TextChanged. " & ex.TargetSite.Name & ", detalle. " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Detached while Load fills the combos, so only changes after loading recalculate.
    ''' </summary>
    Private Sub cboOperacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOperacionAlto.SelectedIndexChanged, CboOperacionAncho.SelectedIndexChanged, CboOperacionFondo.SelectedIndexChanged, CboOperacionPersonal.SelectedIndexChanged
        'Calcular el resultado especial.
        Try

            ' Starts from 0, like the checkbox handler, so an early failure shows 0.
            Dim precio As Double = 0
            Dim importe As Double = 0
            Dim importeNeto As Double = 0
            If Me.g_esGrupo Then
                aplicaEspecial(gg_ldGrupos.punto, gg_ldGrupos.precio_minimo, gg_ldGrupos.precio_maximo, _
                               precio, importe, importeNeto, Me.ChkEspecialAncho.Checked, Me.ChkEspecialAlto.Checked, _
                               Me.ChkEspecialFondo.Checked, Me.ChkEspecialPersonal.Checked, Me.TxtIncEspAncho.Text, _
                               Me.TxtIncEspAlto.Text, Me.TxtIncEspFondo.Text, Me.TxtIncEspPersonal.Text, _
                               Me.CboOperacionAncho.SelectedItem, Me.CboOperacionAlto.SelectedItem, _
                               Me.CboOperacionFondo.SelectedItem, Me.CboOperacionPersonal.SelectedItem, _
                               gg_ldGrupos.medicion, gg_ldGrupos.dto, gg_ldGrupos.cantidad)
                Me.LblIncTotal.Text = DataLayer.DL_General.soloEnteros(precio)
            Else
                aplicaEspecial(gg_ldElementos.punto, gg_ldElementos.precio_minimo, gg_ldElementos.precio_maximo, _
                               precio, importe, importeNeto, Me.ChkEspecialAncho.Checked, Me.ChkEspecialAlto.Checked, _
                               Me.ChkEspecialFondo.Checked, Me.ChkEspecialPersonal.Checked, Me.TxtIncEspAncho.Text, _
                               Me.TxtIncEspAlto.Text, Me.TxtIncEspFondo.Text, Me.TxtIncEspPersonal.Text, _
                               Me.CboOperacionAncho.SelectedItem, Me.CboOperacionAlto.SelectedItem, _
                               Me.CboOperacionFondo.SelectedItem, Me.CboOperacionPersonal.SelectedItem, _
                               gg_ldElementos.medicion, gg_ldElementos.dto, gg_ldElementos.cantidad)
                Me.LblIncTotal.Text = DataLayer.DL_General.soloEnteros(precio)
            End If


        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmOpciones.cboOperacion_SelectedIndexChanged. " & ex.TargetSite.Name & ", detalle. " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Actualiza los datos de la traza
    ''' </summary>
    Private Sub actualizarTraza()
        Dim esEspecial As Boolean = False
        Dim esEspecialAncho As Boolean = False
        Dim esEspecialAlto As Boolean = False
        Dim esEspecialFondo As Boolean = False
        Dim res_especial As String = ""
        Dim total_especial_personal As Double = 0
        Dim incremento_especial As Double = 0
        Dim dtaux As DataRow
        Dim dtauxArray() As DataRow
        Try
            'Cabecera.
            If Me.ChkEspecialAncho.Checked Then
                esEspecial = True
                esEspecialAncho = True
                ' The header lists the checked components: with width and depth checked it becomes
                ' the translated "Ancho: " followed by "Fondo---> ". The personal box appends the
                ' user's text from TxtResEspecialPersonal.
                res_especial = DataLayer.DL_General.traducir("Ancho") + ": "
            End If
            If Me.ChkEspecialAlto.Checked Then
                esEspecial = True
                esEspecialAlto = True
                res_especial += DataLayer.DL_General.traducir("Alto") + " - "
            End If
            If Me.ChkEspecialFondo.Checked Then
                esEspecial = True
                esEspecialFondo = True
                res_especial += DataLayer.DL_General.traducir("Fondo") + "---> "
            End If
            If Me.ChkEspecialPersonal.Checked Then
                ' Checking personal also marks all three dimension flags.
                esEspecial = True
                esEspecialAncho = True
                esEspecialAlto = True
                esEspecialFondo = True
                res_especial += Me.TxtResEspecialPersonal.Text
            End If
            ' With nothing checked, the line is left untouched.
            If Not esEspecial Then
                Exit Sub
            End If
            If Me.g_esGrupo Then
                If CDbl(Me.LblIncTotal.Text) = gg_ldGrupos.precio Then
                End If
                'Obtener la tarifa de la línea.
                Dim dict As New Hashtable
                Dim valor_numerico As Double
                Dim valor_txt_baseImp As String = "cat_base_imp"
                Dim valor_txt_con_dto As String = "cat_con_dto"
                Dim valor_txt_pdv As String = "cat_precio_venta"

                ' The tariff values come as a Hashtable keyed by upper-case column names. When it
                ' is Nothing, the three strings keep the column names, and converting the selected
                ' one to Double throws into the Catch, so nothing is written. A gg_tarifa outside
                ' 1–3 keeps the divisor at 1.
                dict = DataLayer.DL_General.getValorTarifaFabricanteCatalogo(gg_ldGrupos.codigo_fabricante, gg_ldGrupos.codigo_catalogo, gg_ldGrupos.ref)
                If dict IsNot Nothing Then
                    valor_txt_baseImp = CStr(dict.Item("CAT_BASE_IMP"))
                    valor_txt_con_dto = CStr(dict.Item("CAT_CON_DTO"))
                    valor_txt_pdv = CStr(dict.Item("CAT_PRECIO_VENTA"))
                End If

                valor_numerico = 1
                Select Case gg_tarifa
                    Case 1
                        valor_numerico = CType(valor_txt_baseImp, Double)
                    Case 2
                        valor_numerico = CType(valor_txt_con_dto, Double)
                    Case 3
                        valor_numerico = CType(valor_txt_pdv, Double)
                End Select
                ' A total label of "132" and a base label of "120" give an increment of 12, and a
                ' tariff value of 4 records 3 as importe_especial. The labels are parsed back as
                ' Double, and a tariff of 0 gives an infinite or NaN ratio, not an exception.
                incremento_especial = CType(Me.LblIncTotal.Text, Double) - CType(Me.LblTotalSinInc.Text, Double)
                total_especial_personal = incremento_especial / valor_numerico


                ' CStr(True) stores "True", since esEspecial is always True past the early exit.
                gg_ldGrupos.especial = CStr(esEspecial)
                gg_ldGrupos.res_especial = res_especial
                gg_ldGrupos.importe_especial = total_especial_personal
                gg_ldGrupos.incremento_especial_moneda = incremento_especial
                gg_ldGrupos.GetEspecialCheckBox.Checked = True
                gg_ldGrupos.GetLineaIncrementoEspecialTextBox.Text = DataLayer.DL_General.soloEnteros(total_especial_personal)
                gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.Text = DataLayer.DL_General.soloEnteros(incremento_especial)
                gg_ldGrupos.GetLineaResEspecialTextBox.Text = res_especial.Trim

                ' The icon, a Tag of True and the tooltip mark the line's button as holding a
                ' special process.
                gg_ldGrupos.GetNoActualizarButton.Image = My.Resources.Ico_Especial_Verde
                gg_ldGrupos.GetNoActualizarButton.Tag = True
                gg_ldGrupos.GetToolTip1.SetToolTip(gg_ldGrupos.GetNoActualizarButton, DataLayer.DL_General.traducir("Modificar proceso especial"))
                ' The Boolean arguments differ between tariff and non-tariff lines, and between
                ' group and element lines further down.
                If gg_ldGrupos.aplicar_tarifas Then
                    Me.g_frmPPal.SaveLineChanges(gg_ldGrupos, False, True, False, True, False)
                Else
                    Me.g_frmPPal.SaveLineChanges(gg_ldGrupos, False, False, False, True, False)
                End If

                'Insertar el especial personal en tabla de conjuntos
                If gg_ldGrupos.compo.Trim.Length > 0 Then
                    ' Rows whose Conjunto equals the group's compo value are summed into
                    ' gg_ldCompo. The value is concatenated unquoted into the filter, so it is
                    ' compared as a number. Matching Importe values of 10 and 15.5 give 25.5
                    ' before soloEnteros. The sum runs after SaveLineChanges, so it reads the
                    ' table as that call leaves it.
                    Dim subconjunto_importe As Double
                    subconjunto_importe = 0
                    dtauxArray = gg_dsLineasDetalle.Tables(0).Select("Conjunto = " & gg_ldGrupos.compo.Trim & "")
                    For Each dtaux In dtauxArray
                        subconjunto_importe += dtaux("Importe")
                    Next
                    gg_ldCompo.importe = DataLayer.DL_General.soloEnteros(subconjunto_importe)
                    gg_ldCompo.TxtLineaImporteNeto.Text = DataLayer.DL_General.soloEnteros(subconjunto_importe)
                End If
            Else
                ' For elements the new total is compared with the line's importe, and the method
                ' stops when they are equal: LblIncTotal "50" with importe 50 writes nothing.
                If CDbl(Me.LblIncTotal.Text) = gg_ldElementos.importe Then
                    Exit Sub
                End If

                Dim dict As New Hashtable
                Dim valor_numerico As Double
                Dim valor_txt_baseImp As String = "cat_base_imp"
                Dim valor_txt_con_dto As String = "cat_con_dto"
                Dim valor_txt_pdv As String = "cat_precio_venta"

                dict = DataLayer.DL_General.getValorTarifaFabricanteCatalogo(gg_ldElementos.codigo_fabricante, gg_ldElementos.codigo_catalogo, gg_ldElementos.ref)
                If dict IsNot Nothing Then
                    valor_txt_baseImp = CStr(dict.Item("CAT_BASE_IMP"))
                    valor_txt_con_dto = CStr(dict.Item("CAT_CON_DTO"))
                    valor_txt_pdv = CStr(dict.Item("CAT_PRECIO_VENTA"))
                End If
                'Obtener la tarifa de la línea.
                valor_numerico = 1
                Select Case gg_tarifa
                    Case 1
                        valor_numerico = CType(valor_txt_baseImp, Double)
                    Case 2
                        valor_numerico = CType(valor_txt_con_dto, Double)
                    Case 3
                        valor_numerico = CType(valor_txt_pdv, Double)
                End Select
                incremento_especial = CType(Me.LblIncTotal.Text, Double) - CType(Me.LblTotalSinInc.Text, Double)
                total_especial_personal = incremento_especial / valor_numerico

                gg_ldElementos.especial = CStr(esEspecial)
                gg_ldElementos.res_especial = res_especial
                gg_ldElementos.importe_especial = total_especial_personal
                gg_ldElementos.incremento_especial_moneda = incremento_especial
                gg_ldElementos.ChkEspecial.Checked = True
                ' Element text boxes get the plain Double text, while the group path formats them
                ' with soloEnteros.
                gg_ldElementos.TxtLineaIncrementoEspecial.Text = CType(total_especial_personal, String)
                gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = CType(incremento_especial, String)
                gg_ldElementos.TxtLineaResEspecial.Text = res_especial.Trim

                gg_ldElementos.BtnNoActualizar.Image = My.Resources.Ico_Especial_Verde
                gg_ldElementos.BtnNoActualizar.Tag = True
                gg_ldElementos.ToolTip1.SetToolTip(gg_ldElementos.BtnNoActualizar, DataLayer.DL_General.traducir("Modificar proceso especial"))
                If gg_ldElementos.aplicar_tarifas Then
                    Me.g_frmPPal.SaveLineChanges(gg_ldElementos, False, True, True, True, False)
                Else
                    Me.g_frmPPal.SaveLineChanges(gg_ldElementos, True, False, True, False, False)
                End If

                'Insertar el especial personal en tabla de conjuntos
                If gg_ldElementos.compo.Trim.Length > 0 Then
                    Dim subconjunto_importe As Double
                    subconjunto_importe = 0
                    ' Element lines filter on the Compo column instead of Conjunto, and the same
                    ' sum goes into gg_ldCompo.
                    dtauxArray = gg_dsLineasDetalle.Tables(0).Select("Compo = " & gg_ldElementos.compo.Trim & "")
                    For Each dtaux In dtauxArray
                        subconjunto_importe += dtaux("Importe")
                    Next
                    gg_ldCompo.importe = DataLayer.DL_General.soloEnteros(subconjunto_importe)
                    gg_ldCompo.TxtLineaImporteNeto.Text = DataLayer.DL_General.soloEnteros(subconjunto_importe)
                End If
            End If

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmOpciones.actualizarTraza. " & ex.TargetSite.Name & ", detalle. " & ex.ToString)
        End Try
    End Sub

    Private Sub frmOpcionesEspecial_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The global is raised while this handler may uncheck the line's special box and
            ' lowered in Finally even on failure, so anything reading it sees True only during
            ' this change.
            gg_saltar_cambio_check_especial = True
            'Si no se ha seleccionado ningún especial, desmarcar el checkbox.
            If Me.ChkEspecialAncho.Checked Or Me.ChkEspecialAlto.Checked Or Me.ChkEspecialFondo.Checked Or Me.ChkEspecialPersonal.Checked Then

            Else
                ' With no box checked, the line's special checkbox is cleared. With any box
                ' checked, the line keeps its current state, whether or not Actualizar was
                ' pressed.
                If Me.g_esGrupo Then
                    gg_ldGrupos.GetEspecialCheckBox.Checked = False
                Else
                    gg_ldElementos.ChkEspecial.Checked = False
                End If
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmOpciones.frmOpcionesEspecial_FormClosing. " & ex.TargetSite.Name & ", detalle. " & ex.ToString)
        Finally
            gg_saltar_cambio_check_especial = False
        End Try
    End Sub
End Class
End Namespace
