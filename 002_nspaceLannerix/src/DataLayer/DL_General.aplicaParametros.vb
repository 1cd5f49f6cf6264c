' Computes prices and amounts from point values using tariff strings, and builds a text summary of
' dimension increments. aplicaParametros first resolves the tariff strings. It uses shared
' defaults, or the row that getValorTarifaFabricanteCatalogo returns for a two-part catalogue key
' joined by "_". It then picks one tariff by AppGlobals.AppData.gg_tarifa and turns p_punto into
' p_precio. After that it scales by measurement, clamps to the minimum and maximum, adds the
' width, height and depth special increments, applies the discount and multiplies by quantity, all
' through ByRef arguments. aplicaPuntosTarifa resolves the tariff the same way for a single value,
' then rounds it through soloEnteros, which relies on redondeo and the global rounding settings.
' sacarParametricos only reads its string argument, and soloNumeros is a key-press filter for
' numeric-only input.
Namespace DataLayer
Partial Public Class DL_General

    ''' <summary>
    ''' Prices one line in place: p_punto, p_precio, p_importe, p_importeNeto, p_importeEspecial and
    ''' p_incremento_especial_moneda are ByRef and both read and overwritten. opcion "VENTA" prices
    ''' from the selected sale tariff and "PROVEEDOR" from the purchase tariff; any other value
    ''' skips tariff pricing, so p_precio keeps the caller's value. Errors are logged and swallowed,
    ''' so outputs can be left partly updated.
    ''' </summary>
    Public Shared Sub aplicaParametros(ByVal p_catalogo As String, ByVal p_ref As String, ByRef p_punto As Double, ByVal p_plus As String, ByVal p_punto_minimo As Double, ByVal p_punto_maximo As Double,
                                       ByRef p_precio As Double, ByRef p_importe As Double, ByRef p_importeNeto As Double, ByVal p_especial As Boolean, ByVal p_especialAncho As Boolean,
                                       ByVal p_especialAlto As Boolean, ByVal p_especialFondo As Boolean, ByVal p_ignoraIncrementoEspecial As Boolean, ByVal p_medicion As String, ByVal p_iva As String,
                                       ByVal p_dto As String, ByVal p_cantidad As String, ByVal p_unidad As String, ByVal opcion As String, ByRef p_importeEspecial As Decimal,
                                       ByRef p_incremento_especial_moneda As Decimal, Optional ByVal aplicaTarifas As Boolean = True, Optional ByVal aplica_puntos_inc_especial As Boolean = True)
        Try
            ' Defaults come from shared fields and are replaced only when the catalogue lookup
            ' below returns a row.
            Dim tarifaCatalogo As String = cg_tarifa1
            Dim tarifaCliente1 As String = tarifaCliente1_campoCondicion
            Dim tarifaCliente2 As String = tarifaCliente2_campoCondicion
            Dim tarifaProveedor As String = tarifaProveedor_campoCondicion

            Dim tarifaCatalogo_incrementos As String = cg_tarifa1

            Dim especial_datos As String = ""
            Dim especial_datos_alto As String = ""
            Dim especial_datos_fondo As String = ""

            ' Special increment per dimension, either a plain number or "n%"; kept as String so
            ' the percent form can be detected later.
            Dim especial_ancho_ As String = tarifaCliente1_puntosEspecial

            Dim especial_alto_ As String = tarifaCliente1_puntosEspecialAlto
            Dim especial_fondo_ As String = tarifaCliente1_puntosEspecialFondo
            Dim cambia_especial As Boolean = False

            Dim importe_especial As Double = 0
            Dim cantidadNueva As Double = 0

            Dim tarifas() As String

            ' The catalogue key must split on "_" into exactly two parts, otherwise the defaults
            ' stay. Example: "A_B" looks up with "A", "B" and p_ref.
            If p_catalogo.Trim.Length > 0 Then
                'busco tarifa fabricante del catalogo
                Dim catalogo As String = p_catalogo.Trim
                tarifas = catalogo.Split("_")
                If tarifas.Length = 2 Then
                    Dim tarifasCatalogo As New Hashtable
                    tarifasCatalogo = getValorTarifaFabricanteCatalogo(tarifas(0), tarifas(1), p_ref)
                    If tarifasCatalogo IsNot Nothing Then
                        ' Hashtable values go into String variables, so each column is expected to
                        ' hold text in one of the tariff forms.
                        tarifaCatalogo = tarifasCatalogo("PrecioVenta1")
                        tarifaCliente1 = tarifasCatalogo("PrecioVenta2")
                        tarifaCliente2 = tarifasCatalogo("PrecioVenta3")
                        tarifaProveedor = tarifasCatalogo("PrecioCompra1")
                        especial_ancho_ = tarifasCatalogo("PorcentajeIncEspecial")

                        especial_alto_ = tarifasCatalogo("PorcentajeIncEspecialAlto")
                        especial_fondo_ = tarifasCatalogo("PorcentajeIncEspecialFondo")
                        especial_datos = tarifasCatalogo("TextoIncEspecial")
                        especial_datos_alto = tarifasCatalogo("TextoIncEspecialAlto")
                        especial_datos_fondo = tarifasCatalogo("TextoIncEspecialFondo")
                    End If
                End If
            End If

            ' An empty or non-numeric quantity leaves cantidadNueva at 0, which zeroes both
            ' amounts at the final quantity step.
            If p_cantidad.Trim.Length > 0 Then
                If IsNumeric(p_cantidad) Then
                    cantidadNueva = p_cantidad
                End If
            End If

            ' gg_tarifa 1, 2 or 3 picks the catalogue, client 1 or client 2 tariff; any other
            ' value keeps cg_tarifa1, not the catalogue row's value.
            Select Case AppGlobals.AppData.gg_tarifa
                Case 1
                    tarifaCatalogo_incrementos = tarifaCatalogo
                Case 2
                    tarifaCatalogo_incrementos = tarifaCliente1
                Case 3
                    tarifaCatalogo_incrementos = tarifaCliente2
            End Select

            ' Compared trimmed and case-insensitive here, unlike the "INCREMENTO" check further
            ' down.
            Select Case opcion.Trim.ToUpper
                Case "VENTA"
                    If aplicaTarifas Then
                        ' Three tariff forms: no "/" and no "%" is a multiplier, "n%" is a markup,
                        ' and "a/b" applies the supplier tariff first and then the part before
                        ' "/". The String tariff is converted implicitly in the arithmetic, so a
                        ' non-numeric value raises and lands in the Catch.
                        If tarifaCatalogo_incrementos.IndexOf("/") = -1 Then
                            If tarifaCatalogo_incrementos.IndexOf("%") = -1 Then
                                ' Example: p_punto 10 with tariff "2" gives p_precio 20.
                                p_precio = p_punto * tarifaCatalogo_incrementos
                                If IsNumeric(p_importeEspecial) Then
                                    If aplica_puntos_inc_especial Then
                                        ' With aplica_puntos_inc_especial the incoming special
                                        ' amount is treated as points and converted by the same
                                        ' multiplier; otherwise it is taken as money unchanged.
                                        ' importe_especial keeps the result for the
                                        ' ignored-increment branch below.
                                        importe_especial = CType(p_importeEspecial, Double) * tarifaCatalogo_incrementos
                                        p_incremento_especial_moneda = importe_especial
                                    Else
                                        importe_especial = CType(p_importeEspecial, Double)
                                        p_incremento_especial_moneda = p_importeEspecial
                                    End If
                                End If
                            Else
                                ' Keeps only the text before "%". Example: "20%" with p_punto 10
                                ' gives 10 + 10*20/100 = 12.
                                tarifaCatalogo_incrementos = tarifaCatalogo_incrementos.Substring(0, tarifaCatalogo_incrementos.IndexOf("%"))
                                p_precio = p_punto + p_punto * tarifaCatalogo_incrementos / 100
                                ' Only a positive special amount is touched, and it gets the
                                ' markup of p_punto added, not a markup of itself: special 5,
                                ' p_punto 10, "20%" gives 5 + 2 = 7.
                                If p_importeEspecial > 0 Then
                                    If aplica_puntos_inc_especial Then
                                        importe_especial = CType(p_importeEspecial, Double) + p_punto * tarifaCatalogo_incrementos / 100
                                        p_incremento_especial_moneda = importe_especial
                                    Else
                                        importe_especial = CType(p_importeEspecial, Double)
                                        p_incremento_especial_moneda = p_importeEspecial
                                    End If
                                End If
                            End If
                        Else
                            ' Only the text before "/" is used. No special amount is computed in
                            ' this form, so importe_especial stays 0.
                            tarifaCatalogo_incrementos = tarifaCatalogo_incrementos.Substring(0, tarifaCatalogo_incrementos.IndexOf("/"))

                            ' Supplier tariff first: p_punto 10 with supplier "50%" gives 15, then
                            ' a catalogue part "3" gives 45, or "20%" gives 18.
                            If tarifaProveedor.IndexOf("%") = -1 Then
                                p_precio = p_punto * tarifaProveedor
                            Else
                                tarifaProveedor = tarifaProveedor.Substring(0, tarifaProveedor.IndexOf("%"))
                                p_precio = p_punto + p_punto * tarifaProveedor / 100
                            End If

                            If tarifaCatalogo_incrementos.IndexOf("%") = -1 Then
                                p_precio = p_precio * tarifaCatalogo_incrementos
                            Else
                                tarifaCatalogo_incrementos = tarifaCatalogo_incrementos.Substring(0, tarifaCatalogo_incrementos.IndexOf("%"))
                                p_precio = p_precio + p_precio * tarifaCatalogo_incrementos / 100
                            End If

                        End If
                    Else
                        ' p_precio is not priced here. The special amount is still converted to
                        ' money by the selected tariff when that tariff is a plain number, and
                        ' copied unchanged otherwise.
                        importe_especial = CType(p_importeEspecial, Double)
                        If IsNumeric(tarifaCatalogo_incrementos) Then
                            p_incremento_especial_moneda = CType(p_importeEspecial, Double) * tarifaCatalogo_incrementos
                        Else
                            p_incremento_especial_moneda = p_importeEspecial
                        End If
                    End If
                Case "PROVEEDOR"
                    ' The percent flag is captured before "%" is stripped, because the special
                    ' amount below must know the form after tarifaProveedor has been shortened.
                    Dim proveedorPorcentaje As Boolean = tarifaProveedor.IndexOf("%") > -1
                    If tarifaProveedor.IndexOf("%") = -1 Then
                        p_precio = p_punto * tarifaProveedor
                    Else
                        tarifaProveedor = tarifaProveedor.Substring(0, tarifaProveedor.IndexOf("%"))
                        p_precio = p_punto + p_punto * tarifaProveedor / 100
                    End If

                    If IsNumeric(p_importeEspecial) Then
                        If proveedorPorcentaje Then
                            ' Example: special 10 with supplier "50%" gives 15, with supplier "2"
                            ' gives 20. The result replaces p_importeEspecial itself, unlike
                            ' VENTA, which only sets p_incremento_especial_moneda.
                            importe_especial = CType(p_importeEspecial, Double) + CType(p_importeEspecial, Double) * tarifaProveedor / 100
                        Else
                            importe_especial = CType(p_importeEspecial, Double) * tarifaProveedor
                        End If
                        p_importeEspecial = importe_especial
                    End If
            End Select
            'medición
            If IsNumeric(p_medicion) Then
                ' A positive measurement returns p_punto and p_precio already multiplied by it.
                ' Example: p_precio 12, medición 2.5 gives importe 30. The minimum and maximum are
                ' then checked against p_importe after the aplicarPlus calls.
                If p_medicion > 0 Then
                    p_importeNeto = p_precio * p_medicion
                    p_importe = p_precio * p_medicion

                    p_punto = p_punto * p_medicion
                    p_precio = p_precio * p_medicion

                    aplicarPlus(p_importe, p_plus)
                    aplicarPlus(p_importeNeto, p_plus)
                    ' The minimum wins when it is above the amount. The maximum only applies when
                    ' positive, so 0 means no upper limit.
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
                    'DTO
                    If p_dto.Trim.Length > 0 Then
                        If IsNumeric(p_dto) Then
                            p_importeNeto = p_importeNeto - p_importeNeto * p_dto / 100
                        End If
                    End If
                Else
                    ' With zero or negative measurement the amount is the unit price, and the
                    ' limits here compare against p_precio rather than the amount after
                    ' aplicarPlus.
                    p_importe = p_precio
                    p_importeNeto = p_importe
                    aplicarPlus(p_importe, p_plus)
                    aplicarPlus(p_importeNeto, p_plus)
                    ' The price is turned into text and checked for a minus sign, so a negative
                    ' price is never raised to the minimum.
                    If Not CType(p_precio, String).Contains("-") Then
                        If p_punto_minimo > p_precio Then
                            p_importe = p_punto_minimo
                            p_importeNeto = p_punto_minimo
                        End If
                    End If
                    If p_punto_maximo > 0 Then
                        If p_punto_maximo < p_precio Then
                            p_importe = p_punto_maximo
                            p_importeNeto = p_punto_maximo
                        End If
                    End If
                End If
            Else
                ' A non-numeric measurement is handled exactly like a zero or negative one.
                p_importe = p_precio
                p_importeNeto = p_importe
                aplicarPlus(p_importe, p_plus)
                aplicarPlus(p_importeNeto, p_plus)
                If Not CType(p_precio, String).Contains("-") Then
                    If p_punto_minimo > p_precio Then
                        p_importe = p_punto_minimo
                        p_importeNeto = p_punto_minimo
                    End If
                End If
                If p_punto_maximo > 0 Then
                    If p_punto_maximo < p_precio Then
                        p_importe = p_punto_maximo
                        p_importeNeto = p_punto_maximo
                    End If
                End If
            End If

            'Incremento  especial
            Dim totalEspecial As Decimal = 0
            Dim especialLArgo As Decimal = 0
            Dim especialFondo As Decimal = 0

            ' Dimension increments apply only when p_especial is set and increments are not
            ' ignored. Plain values other than 1 are added or multiplied at once; "n%" values are
            ' summed into totalEspecial and applied once at the end.
            If Not p_ignoraIncrementoEspecial Then
                If p_especial Then
                    If p_especialAncho Then
                        ' Width: a plain value is added when especial_datos is empty and
                        ' multiplied otherwise, and 1 is skipped as neutral. Example: price 100
                        ' with width "20" and empty text gives 120; with any text it gives 2000.
                        If especial_ancho_.IndexOf("%") = -1 Then
                            If especial_ancho_ <> 1 Then
                                If especial_datos = "" Then
                                    p_precio = p_precio + especial_ancho_
                                    p_importe = p_importe + especial_ancho_
                                    p_importeNeto = p_importeNeto + especial_ancho_
                                Else
                                    p_precio = p_precio * especial_ancho_
                                    p_importe = p_importe * especial_ancho_
                                    p_importeNeto = p_importeNeto * especial_ancho_
                                End If
                            End If
                        Else
                            ' Width is handled first, so this assignment starts the percent total
                            ' instead of adding to it.
                            totalEspecial = especial_ancho_.Substring(0, especial_ancho_.IndexOf("%"))
                        End If
                    End If
                    If p_especialAlto Then
                        If cambia_especial Or (Not cambia_especial And especialLArgo = 0) Then
                            If especial_alto_.IndexOf("%") = -1 Then
                                If especial_alto_ <> 1 Then
                                    ' Height adds only when its text is exactly "+" and multiplies
                                    ' otherwise.
                                    If especial_datos_alto = "+" Then
                                        p_precio = p_precio + especial_alto_
                                        p_importe = p_importe + especial_alto_
                                        p_importeNeto = p_importeNeto + especial_alto_
                                    Else
                                        p_precio = p_precio * especial_alto_
                                        p_importe = p_importe * especial_alto_
                                        p_importeNeto = p_importeNeto * especial_alto_
                                    End If
                                End If
                            Else
                                totalEspecial = CType(totalEspecial, Double) + CType(especial_alto_.Substring(0, especial_alto_.IndexOf("%")), Double)
                            End If
                        End If
                    End If

                    If p_especialFondo Then
                        If cambia_especial Or (Not cambia_especial And especialLArgo = 0 And especialFondo = 0) Then
                            If especial_fondo_.IndexOf("%") = -1 Then
                                If especial_fondo_ <> 1 Then
                                    ' Depth multiplies only when its text is exactly "*" and adds
                                    ' otherwise.
                                    If especial_datos_fondo <> "*" Then
                                        p_precio = p_precio + especial_fondo_
                                        p_importe = p_importe + especial_fondo_
                                        p_importeNeto = p_importeNeto + especial_fondo_
                                    Else
                                        p_precio = p_precio * especial_fondo_
                                        p_importe = p_importe * especial_fondo_
                                        p_importeNeto = p_importeNeto * especial_fondo_
                                    End If
                                End If
                            Else
                                totalEspecial = CType(totalEspecial, Double) + CType(especial_fondo_.Substring(0, especial_fondo_.IndexOf("%")), Double)
                            End If
                        End If
                    End If

                    ' The summed percentage is applied to price, amount and net, each from its own
                    ' current value. Example: width "10%" and height "5%" give 15, so price 100
                    ' becomes 115 and p_importeEspecial becomes 15.
                    If (p_especialAncho Or p_especialAlto Or p_especialFondo) AndAlso totalEspecial <> 0 Then
                        importe_especial = p_precio * totalEspecial / 100
                        p_precio = p_precio + importe_especial
                        p_importeEspecial = importe_especial
                        p_importeNeto = p_importeNeto + p_importeNeto * totalEspecial / 100
                        p_importe = p_importe + p_importe * totalEspecial / 100
                    End If
                End If
            Else
                ' When increments are ignored, a precomputed special amount is added instead.
                ' opcion "INCREMENTO" (exact case, untrimmed) uses the caller's
                ' p_incremento_especial_moneda; any other opcion uses importe_especial from the
                ' pricing step, which is 0 if none was computed.
                If opcion = "INCREMENTO" Then
                    p_importe = p_importe + p_incremento_especial_moneda
                    p_importeNeto = p_importeNeto + p_incremento_especial_moneda
                Else
                    p_importe = p_importe + importe_especial
                    p_importeNeto = p_importeNeto + importe_especial
                End If
            End If

            'DTO
            If p_dto.Trim.Length > 0 Then
                If IsNumeric(p_dto) Then
                    p_importeNeto = p_importe - p_importe * p_dto / 100
                End If
            End If

            ' Quantity multiplies both totals last, after discount and increments, while p_precio
            ' stays a unit price.
            If cantidadNueva >= 0 Then
                p_importe = p_importe * cantidadNueva
                p_importeNeto = p_importeNeto * cantidadNueva
            End If
        Catch ex As Exception
            ' Failures are only logged. No exception reaches the caller, and ByRef values keep
            ' whatever was assigned before the error.
            escribirFicheroLog("aplicaParametros: " + ex.TargetSite.Name + " - " + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Converts one value, such as a special increment in points, to money with the selected tariff
    ''' and rounds it with soloEnteros. It returns 0 for a missing, blank, non-numeric or zero
    ''' value, for a catalogue key without exactly two "_" parts, and on any error. With
    ''' p_aplica_puntos_inc_especial False the value is returned unconverted and unrounded, before
    ''' any lookup.
    ''' </summary>
    Public Shared Function aplicaPuntosTarifa(ByVal p_catalogo As String, ByVal p_ref As String, ByVal p_valor As Object, Optional ByVal p_aplica_puntos_inc_especial As Boolean = True) As Double
        Try
            Dim tarifa_punto As String = cg_tarifa1
            Dim tarifaProveedor As String = tarifaProveedor_campoCondicion
            Dim tarifaCatalogo As String = cg_tarifa1
            Dim tarifaCliente1 As String = tarifaCliente1_campoCondicion
            Dim tarifaCliente2 As String = tarifaCliente2_campoCondicion

            If p_valor Is Nothing Then
                Return 0
            Else
                If p_valor.ToString.Trim.Length = 0 Then
                    Return 0
                End If
                If Not IsNumeric(p_valor) Then
                    Return 0
                End If
                If CDbl(p_valor) = 0 Then
                    Return 0
                End If
                If p_aplica_puntos_inc_especial = False Then
                    Return p_valor
                End If
            End If

            Dim tarifas() As String
            If p_catalogo.Trim.Length > 0 Then
                Dim catalogo As String = p_catalogo.Trim
                tarifas = catalogo.Split("_")
                If tarifas.Length <> 2 Then Return 0
                Dim sTarifas As New Hashtable
                sTarifas = getValorTarifaFabricanteCatalogo(tarifas(0), tarifas(1), p_ref)
                ' Only the four tariff columns are read; the special increment columns play no
                ' part here.
                If sTarifas IsNot Nothing Then
                    tarifaCatalogo = sTarifas("PrecioVenta1")
                    tarifaCliente1 = sTarifas("PrecioVenta2")
                    tarifaCliente2 = sTarifas("PrecioVenta3")
                    tarifaProveedor = sTarifas("PrecioCompra1")
                End If
            End If

            Select Case AppGlobals.AppData.gg_tarifa
                Case 1
                    tarifa_punto = tarifaCatalogo
                Case 2
                    tarifa_punto = tarifaCliente1
                Case 3
                    tarifa_punto = tarifaCliente2
            End Select

            ' The tariff follows the same three forms as in aplicaParametros: "a/b", "n%" or a
            ' plain multiplier.
            If tarifa_punto.IndexOf("/") > -1 Then
                ' After the supplier tariff is applied, the trimmed catalogue part falls through
                ' to the same percent-or-multiplier check as a tariff without "/". Example: 10
                ' with supplier "2" and tariff "20%/x" gives 20, then 24.
                tarifa_punto = tarifa_punto.Substring(0, tarifa_punto.IndexOf("/"))
                If tarifaProveedor.IndexOf("%") = -1 Then
                    p_valor = CDbl(p_valor) * tarifaProveedor
                Else
                    p_valor = CDbl(p_valor) + CDbl(p_valor) * tarifaProveedor.Substring(0, tarifaProveedor.IndexOf("%")) / 100
                End If
            End If
            ' Example: value 10 with tariff "20%" gives 12; with "3" it gives 30.
            If tarifa_punto.IndexOf("%") = -1 Then
                p_valor = CDbl(p_valor) * tarifa_punto
            Else
                tarifa_punto = tarifa_punto.Substring(0, tarifa_punto.IndexOf("%"))
                p_valor = CDbl(p_valor) + CDbl(p_valor) * tarifa_punto / 100
            End If
            Return soloEnteros(p_valor)

        Catch ex As Exception
            escribirFicheroLog("aplicaPuntosTarifa: " + ex.TargetSite.Name + " - " + ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds a readable summary of dimension increments from a string such as
    ''' "x$ANCHO=0.1$ALTO=0.05". Text before the first "$" is ignored, each later group is a
    ''' name=value pair, and only ANCHO, ALTO and FONDO are used. A dimension is listed only when
    ''' its especial flag is False, and empty input returns literalNuevo.
    ''' </summary>
    Public Shared Function sacarParametricos(ByVal p_parametros As String, ByVal especial_ancho As Boolean, ByVal especial_alto As Boolean, ByVal especial_fondo As Boolean) As String
        Dim parts() As String
        Dim inicio As Integer

        Dim retorno As String = literalNuevo
        Dim retorno_aux As String
        Dim parametros_aux As String
        Dim pos_inicio, pos_fin As Integer
        Dim antes_aux, despues_aux As String
        Dim partes_aux() As String
        Dim partes_aux1() As String

        Try
            Dim nombre_campo As String
            Dim importe As Double
            If p_parametros.Length > 0 Then

                'elimino en la cadena de codigos los que van entre comillas
                parametros_aux = p_parametros
                retorno_aux = parametros_aux
                ' The loop stops only when no double quote is left. Each quoted value is removed
                ' with its quotes, and an unmatched quote drops the rest of the string.
                While retorno_aux.IndexOf("""") > -1
                    pos_inicio = retorno_aux.IndexOf("""")
                    If pos_inicio > -1 Then
                        pos_fin = retorno_aux.IndexOf("""", pos_inicio + 1)
                        If pos_fin > -1 Then
                            antes_aux = retorno_aux.Substring(0, pos_inicio)
                            despues_aux = retorno_aux.Substring(pos_fin + 1)
                            retorno_aux = antes_aux + despues_aux
                        Else
                            retorno_aux = retorno_aux.Substring(0, pos_inicio)
                        End If
                    End If
                End While
                parametros_aux = retorno_aux

                ' Output starts with this prefix, so input with no usable group still returns
                ' "INCREMENTOS_".
                retorno_aux = "INCREMENTOS_"
                'troceo la cadena en grupos separados por $
                partes_aux1 = parametros_aux.Split("$")
                inicio = 0

                ' A group is skipped silently if it is empty, does not split into exactly one name
                ' and one value, or has another name. Names compare trimmed and case-insensitive.
                For inicio = 1 To partes_aux1.Length - 1
                    If partes_aux1(inicio).Length > 0 Then
                        partes_aux = partes_aux1(inicio).Split("=")
                        nombre_campo = c_incidenciaNulo
                        importe = 0
                        If partes_aux.Length = 2 Then
                            Select Case partes_aux(0).Trim.ToUpper
                                Case "ANCHO"
                                    If especial_ancho = False Then
                                        ' The value is rounded and then listed multiplied by 100,
                                        ' so with enough decimals 0.1 appears as 10. Width is
                                        ' written with " + ", height and depth with " * ".
                                        importe = redondeo(cambioSeparadorDec(partes_aux(1).Trim))
                                        parts = {retorno_aux, traducir(partes_aux(0)), " + ", cambioSeparadorDec(importe * 100), " - "}
                                        retorno_aux = String.Concat(parts)
                                    End If
                                Case "ALTO"
                                    If especial_alto = False Then
                                        importe = redondeo(cambioSeparadorDec(partes_aux(1).Trim))
                                        parts = {retorno_aux, traducir(partes_aux(0)), " * ", cambioSeparadorDec(importe * 100), " - "}
                                        retorno_aux = String.Concat(parts)
                                    End If
                                Case "FONDO"
                                    If especial_fondo = False Then
                                        importe = redondeo(cambioSeparadorDec(partes_aux(1).Trim))
                                        parts = {retorno_aux, traducir(partes_aux(0)), " * ", cambioSeparadorDec(importe * 100), " - "}
                                        retorno_aux = String.Concat(parts)
                                    End If
                            End Select
                        End If
                    End If
                Next
                ' Each entry ends in " - ", and Trim removes only the trailing space, so the
                ' result ends in "-" whenever an entry was added.
                retorno = retorno_aux.Trim
            End If
            Return retorno
        Catch ex As Exception
            ' retorno is set only after the loop, so an error returns the initial literalNuevo.
            escribirFicheroLog("sacarParametricos: " + ex.TargetSite.Name + " - " + ex.ToString)
            Return retorno
        End Try
    End Function
    ''' <summary>
    ''' Rounds to p_digitos places, or to gg_decimales when p_digitos is -1, and returns a Double.
    ''' Decimal Math.Round sends halves to the even digit: 2.345 to two places gives 2.34, 2.355
    ''' gives 2.36. A digit count outside 0 to 28 makes Math.Round throw, and then 0 is returned.
    ''' </summary>
    Public Shared Function redondeo(ByVal p_cantidad As Decimal, Optional ByVal p_digitos As Integer = -1) As Double
        Dim importe As Decimal = 0
        Try
            Select Case p_digitos
                Case -1
                    importe = Math.Round(p_cantidad, AppGlobals.AppData.gg_decimales)
                Case Else
                    importe = Math.Round(p_cantidad, p_digitos)
            End Select
            Return importe
        Catch ex As Exception
            escribirFicheroLog("aplicaPuntosTarifa: " + ex.TargetSite.Name + " - " + ex.ToString)
            Return importe
        End Try
    End Function
    ''' <summary>
    ''' Final rounding for amounts: a numeric value becomes Integer when gg_soloEnteros is set,
    ''' otherwise it is rounded to gg_decimales_importes places. Non-numeric input comes back as
    ''' given. The Integer conversion rounds halves to even, so 2.5 gives 2 and 3.5 gives 4.
    ''' </summary>
    Public Shared Function soloEnteros(ByVal p_importe As Object) As Object
        Try
            If IsNumeric(p_importe) Then
                If AppGlobals.AppData.gg_soloEnteros = True Then
                    Return CType(p_importe, Integer)
                Else
                    p_importe = redondeo(p_importe, AppGlobals.AppData.gg_decimales_importes)
                End If
            End If
            Return p_importe
        Catch ex As Exception
            escribirFicheroLog("sacarParametricos: " + ex.TargetSite.Name + " - " + ex.ToString)
            Return p_importe
        End Try
    End Function

    ''' <summary>
    ''' Lets digits and control keys such as Backspace through and discards every other character,
    ''' including decimal separators and minus signs, by setting Handled. Unlike the other members
    ''' it is an instance method, so it is attached to a control's KeyPress event through an
    ''' instance.
    ''' </summary>
    Public Sub soloNumeros(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        'si es numero
        If Char.IsDigit(e.KeyChar) Then
            e.Handled = False
            ' Si es tecla de control
        ElseIf Char.IsControl(e.KeyChar) Then
            e.Handled = False
            ' Si no, no permito escribir
        Else
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
