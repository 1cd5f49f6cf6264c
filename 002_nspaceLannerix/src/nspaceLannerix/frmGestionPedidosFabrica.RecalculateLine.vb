' Recalculates the amounts of an order detail line after one of its text boxes is left, and writes
' the results to the line control, to an in-memory DataSet row and to the database through OleDb.
' OnTextBoxLeave passes through only changed text boxes whose parent matches a looked-up type
' name, flags an early save for some fields, and calls RecalculateLine. RecalculateLine may first
' store res and quantity, then reads the line's properties and box texts, normalises quantity,
' discount and price, and computes amounts either through aplicaParametros or directly. Both
' methods share _needsEarlySave, g_ldElementosPedidos and the gg_cm command on gg_cnLanneRix,
' which is opened when closed and closed after every command.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports RichTextBoxLinks
Imports ICSharpCode.SharpZipLib.Zip
Imports DataLayer.DL_General
Imports nspaceLannerix.AppGlobals.AppData

Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form

    ''' ------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Control de entrada o salida a las celdas de los elementos
    ''' </summary>
    ''' <param name="sender">Texto que llama a la rutina</param>
    ''' <param name="e"></param>
    ''' -------------------------------------------------------------------------------------------------------
    Friend Sub OnTextBoxLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' If sender is not a TextBox, the cast throws and the outer Catch only logs it, so the
            ' event does nothing.
            Dim g_control As String = CType(sender, TextBox).Parent.GetType().Name

            If g_control = AppStrings.MiscTexts.GetText(741581471) Then

                ' Sets the form-level g_ldElementosPedidos, which RecalculateLine assigns again
                ' from the control it receives.
                g_ldElementosPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleElementosPedidos)
                Dim g_columna As String = sender.GetType().Name
                ' The sender's own type name must also match a looked-up text, so text boxes of
                ' other classes inside the line are ignored.
                If g_columna = AppStrings.SqlTexts.GetText(741581557) Then

                    ' _lastValue is compared with the current text. When they are equal nothing is
                    ' recalculated, so leaving an unchanged box causes no database write.
                    If _lastValue <> CType(sender, TextBox).Text Then
                        ' A match on any of these five box names sets _needsEarlySave, which makes
                        ' RecalculateLine store res and quantity before the full recalculation.
                        If CType(sender, TextBox).Name = AppGlobals.QueryTexts.GetText(741582162) Or CType(sender, TextBox).Name = AppGlobals.CaptionTexts.GetText(741581566) Or CType(sender, TextBox).Name = AppStrings.MiscTexts.GetText(741580869) Or CType(sender, TextBox).Name = AppGlobals.MessageTexts.GetText(741581311) Or CType(sender, TextBox).Name = AppStrings.SqlTexts.GetText(741581554) Then
                            _needsEarlySave = True
                        End If
                        RecalculateLine(g_ldElementosPedidos)
                    End If
                End If

            End If
        Catch ex As Exception
            ' Exceptions are logged with the failing method's name and are not rethrown, so the
            ' user gets no message.
            escribirFicheroLog(AppGlobals.ErrorTexts.GetText(741581138) & ex.TargetSite.Name & AppGlobals.LabelTexts.GetText(741581142) & ex.ToString)
        End Try

    End Sub

    ''' ------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Recalcula los importes de la línea de detalle y los salva en el DataSet y en la BBDD
    ''' </summary>
    ''' <param name="p_control">Detalle de elementos con los importes modificados</param>
    ''' -------------------------------------------------------------------------------------------------------
    Private Sub RecalculateLine(ByVal p_control As System.Windows.Forms.Control)
        ' Each string local starts from a looked-up text and is replaced from the line control
        ' before use. The exception is g_id_elemento, which keeps its initial text and is passed
        ' to aplicaParametros.
        Dim g_catalogo_nombre As String = AppGlobals.PromptTexts.GetText(741581147)
        Dim g_codigo_catalogo As String = AppStrings.ConfigTexts.GetText(741581135)
        Dim g_codigo_fabricante As String = AppGlobals.TitleTexts.GetText(741581151)
        Dim g_ref As String = AppGlobals.PromptTexts.GetText(741581147)

        Dim g_refDBF As String = AppStrings.SqlTexts.GetText(741581131)
        Dim g_res As String = AppGlobals.QueryTexts.GetText(741581135)
        Dim g_res_especial As String = AppGlobals.MessageTexts.GetText(741581149)

        Dim g_alto As String = AppStrings.MiscTexts.GetText(741581125)
        Dim g_largo As String = AppGlobals.MessageTexts.GetText(741581149)
        Dim g_fondo As String = AppGlobals.LabelTexts.GetText(741581126)

        Dim g_origalto As String = AppStrings.MiscTexts.GetText(741581125)
        Dim g_origlargo As String = AppGlobals.ErrorTexts.GetText(741581146)
        Dim g_origfondo As String = AppGlobals.CaptionTexts.GetText(741581123)

        Dim g_cantidad As String = AppStrings.ConfigTexts.GetText(741581167)
        Dim g_id_linea As String = AppGlobals.ErrorTexts.GetText(741581146)
        Dim g_tipo As String = AppGlobals.CaptionTexts.GetText(741581123)

        Dim g_soloLectura As Boolean
        Dim g_alto_especial As Boolean
        Dim g_ancho_especial As Boolean
        Dim g_fondo_especial As Boolean
        Dim g_ignora_incremento_especial As Boolean = False
        Dim g_funcion_aux As String = AppGlobals.CaptionTexts.GetText(741581123)
        Dim g_funcion_calcula As String = AppStrings.ConfigTexts.GetText(741581135)
        Dim g_plus As String = AppGlobals.TitleTexts.GetText(741581151)
        Dim g_precio As Double = 0
        Dim g_precio_minimo As Double = 0
        Dim g_precio_maximo As Double = 0
        Dim g_punto As Double = 0
        Dim g_importe_bruto As Double = 0
        Dim g_dto As Double = 0
        Dim g_importe_neto As Double = 0
        Dim g_importe_especial As Double = 0
        Dim g_medicion As Double = 0

        ' These two are read back from the stored row before it is written, so the row and the
        ' database keep the values they already hold.
        Dim g_tipo_localizacion As String = AppGlobals.CaptionTexts.GetText(741581123)
        Dim g_observaciones As String = AppStrings.ConfigTexts.GetText(741581135)
        Dim g_id_elemento As String = AppGlobals.PromptTexts.GetText(741581147)

        ' Both Select calls below use dr(0) without checking the count. If no row has the line id,
        ' indexing throws and the outer Catch ends the method.
        Dim dr As DataRow()

        Try
            Dim g_control As String = p_control.GetType().Name

            ' The method acts only when the control's type name matches a looked-up text. Any
            ' other control passes through untouched.
            If g_control = AppGlobals.ErrorTexts.GetText(741582144) Then

                g_ldElementosPedidos = CType(p_control, LineaDetalleElementosPedidos)
                ' decoentity is the line id. It is appended to both Select filters and bound as
                ' the last parameter of every update command.
                g_id_linea = g_ldElementosPedidos.decoentity
                ' The quantity is captured before the early save below overwrites the cantidad
                ' property. This lets the measurement scaling compare the new quantity with the
                ' one the line held before this edit.
                Dim g_cantidad_anterior As String = g_ldElementosPedidos.cantidad
                If _needsEarlySave = True Then

                    ' Salvo con BBDD

                    g_res = g_ldElementosPedidos.ResTextBox.Text
                    g_cantidad = g_ldElementosPedidos.CantidadTextBox.Text
                    g_punto = CType(g_ldElementosPedidos.PrecioTextBox.Text, Double)

                    '-- Actualiza los datos introducidos en el Datagrid
                    dr = _dataSet.Tables(AppGlobals.QueryTexts.GetText(741580802)).Select(AppGlobals.QueryTexts.GetText(741582191) & g_id_linea)
                    ' Only res and quantity are written here. AcceptChanges then marks the row and
                    ' its table unchanged, because the database is updated by the explicit command
                    ' and not through the DataSet.
                    dr(0).Item(AppStrings.SqlTexts.GetText(741581077)) = g_res
                    dr(0).Item(AppGlobals.TitleTexts.GetText(741581183)) = g_cantidad
                    dr(0).AcceptChanges()
                    _dataSet.Tables(AppGlobals.QueryTexts.GetText(741580802)).AcceptChanges()

                    ' OleDb binds parameters by position, so the order of these Add calls must
                    ' match the placeholders in the looked-up command text.
                    gg_cm = gg_cnLanneRix.CreateCommand
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.QueryTexts.GetText(741582188), OleDbType.VarChar)).Value = g_res
                    ' The quantity text goes into an Integer parameter and is converted when the
                    ' command runs. Text that is not an integer fails there and lands in the outer
                    ' Catch.
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.MessageTexts.GetText(741581555), OleDbType.Integer)).Value = g_cantidad
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.TitleTexts.GetText(741581525), OleDbType.Integer)).Value = g_id_linea
                    gg_cm.CommandText = AppGlobals.MessageTexts.GetText(741581552)

                    ' The connection is opened only if it is closed. The Finally block closes it
                    ' even when execution fails, so it is always closed after the write.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If

                    Try
                        gg_cm.ExecuteNonQuery()
                    Finally
                        gg_cnLanneRix.Close()
                    End Try

                    ' The flag is cleared only after ExecuteNonQuery returns. If the write throws,
                    ' it stays True and the next recalculation tries the early save again.
                    _needsEarlySave = False
                    g_ldElementosPedidos.res = g_res
                    g_ldElementosPedidos.cantidad = g_cantidad

                End If

                g_catalogo_nombre = g_ldElementosPedidos.nombre_catalogo
                g_codigo_fabricante = g_ldElementosPedidos.codigo_fabricante
                g_codigo_catalogo = g_ldElementosPedidos.codigo_catalogo
                g_ref = g_ldElementosPedidos.ref
                g_refDBF = g_ldElementosPedidos.refDBF
                g_tipo = g_ldElementosPedidos.tipo

                ' g_soloLectura takes the line's especial value and is passed to aplicaParametros
                ' in that position.
                g_soloLectura = g_ldElementosPedidos.especial
                g_alto_especial = g_ldElementosPedidos.especialAlto
                g_ancho_especial = g_ldElementosPedidos.especialAncho
                g_fondo_especial = g_ldElementosPedidos.especialFondo

                g_ignora_incremento_especial = g_ldElementosPedidos.ignora_incremento_especial
                g_funcion_aux = g_ldElementosPedidos.funcion_aux
                g_funcion_calcula = g_ldElementosPedidos.funcion_calcula


                g_res = g_ldElementosPedidos.ResTextBox.Text
                g_res_especial = g_ldElementosPedidos.ResEspecialTextBox.Text
                g_cantidad = g_ldElementosPedidos.CantidadTextBox.Text
                ' CType throws on non-numeric discount text, and likewise on non-numeric price
                ' text below. The method then logs and stops before any recalculated value is
                ' shown or saved.
                g_dto = CType(g_ldElementosPedidos.DtoTextBox.Text, Double)
                g_plus = g_ldElementosPedidos.plus
                g_precio = CType(g_ldElementosPedidos.punto, Double)
                g_precio_minimo = CType(g_ldElementosPedidos.precio_minimo, Double)
                g_precio_maximo = CType(g_ldElementosPedidos.precio_maximo, Double)
                g_punto = CType(g_ldElementosPedidos.PrecioTextBox.Text, Double)
                g_medicion = CType(g_ldElementosPedidos.medicion, Double)

                g_alto = g_ldElementosPedidos.alto
                g_largo = g_ldElementosPedidos.largo
                g_fondo = g_ldElementosPedidos.fondo
                g_origalto = g_ldElementosPedidos.origalto
                g_origlargo = g_ldElementosPedidos.origlargo
                g_origfondo = g_ldElementosPedidos.origfondo

                g_importe_especial = CType(g_ldElementosPedidos.importe_especial, Double)


                ' Control de elementos

                '-- Cantidad
                If Not IsNumeric(g_cantidad) Then
                    ' Non-numeric quantity becomes 0. With a positive previous quantity, the
                    ' scaling below then sets the measurement to 0 too.
                    g_cantidad = 0
                End If

                '-- Descuento de cada Elemento
                If Not IsNumeric(g_dto) Then
                    g_dto = 0
                ElseIf g_dto > 100 Or g_dto < 0 Then
                    g_dto = 0
                    g_ldElementosPedidos.DtoTextBox.Text = 0
                End If

                '-- Punto
                If Not IsNumeric(g_punto) Then
                    g_punto = 0
                End If

                ' Incremento de la medición
                If IsNumeric(g_cantidad_anterior) AndAlso CType(g_cantidad_anterior, Double) > 0 Then
                    ' Scales the measurement in proportion to the change in quantity. For example,
                    ' a measurement of 6 for a previous quantity of 3, with a new quantity of 5,
                    ' gives 6 * 5 / 3 = 10. It is skipped when the previous quantity is not a number
                    ' or is not above zero, which avoids dividing by zero.
                    g_medicion = g_medicion * CType(g_cantidad, Double) / CType(g_cantidad_anterior, Double)
                End If

                ' When the line type matches this looked-up text, pricing is passed to
                ' aplicaParametros. g_ignora_incremento_especial is forced to True for that call,
                ' whatever the line's own setting is.
                If g_tipo = AppGlobals.LabelTexts.GetText(741581299) Then
                    g_ignora_incremento_especial = True

                    ' The arguments are positional. The two literal zeros, the looked-up text and
                    ' the two True values are fixed for every call from here.
                    aplicaParametros(g_catalogo_nombre, _
                                     g_ref, _
                                     g_precio, _
                                     g_plus, _
                                     g_precio_minimo, _
                                     g_precio_maximo, _
                                     g_punto, _
                                     g_importe_bruto, _
                                     g_importe_neto, _
                                     g_soloLectura, _
                                     g_ancho_especial, _
                                     g_alto_especial, _
                                     g_fondo_especial, _
                                     g_ignora_incremento_especial, _
                                     g_medicion, _
                                     0, _
                                     g_dto, _
                                     g_cantidad, _
                                     g_id_elemento, _
                                     AppStrings.MiscTexts.GetText(741581162), _
                                     g_importe_especial, _
                                     0, _
                                     True, _
                                     True)

                Else

                    If IsNumeric(g_dto) Then
                        ' Direct pricing, worked through: with punto 12.5, quantity 4, discount 10
                        ' and gg_decimales_importes 2, the price is 12.5, the gross amount is
                        ' redondeo(50) = 50 and the net amount is 50 - 5 = 45. The net amount is
                        ' not rounded here; it is rounded when shown and stored.
                        g_precio = redondeo(g_punto, gg_decimales_importes)
                        g_importe_bruto = redondeo(g_punto * g_cantidad, gg_decimales_importes)
                        g_importe_neto = g_importe_bruto - (g_importe_bruto * (g_dto / 100))
                    End If

                    ' A blank reference box leaves only gg_refLineaTexto. Otherwise the box text
                    ' is appended to it after a looked-up separator text.
                    If g_ldElementosPedidos.RefTextBox.Text.Trim.Length = 0 Then
                        g_ref = gg_refLineaTexto
                    Else
                        g_ref = gg_refLineaTexto & AppStrings.MiscTexts.GetText(741581138) & g_ldElementosPedidos.RefTextBox.Text
                    End If

                End If

                ' Salvo tablas visuales

                '-- Cantidad de Elementos
                g_ldElementosPedidos.CantidadTextBox.Text = g_cantidad

                '-- Importe del Elemento
                g_ldElementosPedidos.ImporteTextBox.Text = soloEnteros(redondeo(g_importe_bruto, gg_decimales_importes))

                ' The boxes show amounts passed through redondeo and then soloEnteros. The DataSet
                ' row and the database get the redondeo value without soloEnteros.
                g_ldElementosPedidos.ImporteNetoTextBox.Text = soloEnteros(redondeo(g_importe_neto, gg_decimales_importes))

                '-- Precio del Elemento
                g_ldElementosPedidos.PuntoTextBox.Text = soloEnteros(redondeo(g_precio, gg_decimales_importes))
                g_ldElementosPedidos.PrecioTextBox.Text = soloEnteros(redondeo(g_punto, gg_decimales_importes))

                '-- Salvo Dataset de Detalle Pedidos

                g_ldElementosPedidos.cantidad = g_cantidad
                ' punto is stored rounded. precio is stored as computed; it is already rounded on
                ' the direct branch, and on the other branch it is whatever remains in g_precio
                ' after aplicaParametros.
                g_ldElementosPedidos.punto = redondeo(g_punto, gg_decimales_importes)
                g_ldElementosPedidos.precio = g_precio
                g_ldElementosPedidos.importe = soloEnteros(redondeo(g_importe_bruto, gg_decimales_importes))
                g_ldElementosPedidos.importe_neto = soloEnteros(redondeo(g_importe_neto, gg_decimales_importes))

                ' The quantity and the measurement are saved together, so the next quantity change
                ' scales from a matching pair. For example, a measurement of 10 with quantity 5
                ' becomes 4 when the quantity changes to 2.
                g_ldElementosPedidos.medicion = g_medicion
                g_ldElementosPedidos.res = g_res

                g_ldElementosPedidos.dto = g_dto
                ' The row is looked up again by line id, in the table named by this lookup. Its
                ' res column is written before the two preserved columns are read.
                dr = _dataSet.Tables(AppGlobals.ErrorTexts.GetText(741580859)).Select(AppGlobals.ErrorTexts.GetText(741582161) & g_id_linea)

                dr(0).Item(AppStrings.MiscTexts.GetText(741581071)) = g_res
                g_tipo_localizacion = dr(0).Item(AppGlobals.LabelTexts.GetText(741581192)).ToString
                g_observaciones = dr(0).Item(AppGlobals.QueryTexts.GetText(741580990)).ToString

                ' For this looked-up type, the new reference goes to the shared gg_ldElementos,
                ' not to the current line.
                If g_tipo = AppGlobals.CaptionTexts.GetText(741581198) Then
                    gg_ldElementos.ref = g_ref
                End If

                dr(0).Item(AppGlobals.CaptionTexts.GetText(741581064)) = g_cantidad
                ' The discount is rounded with Math.Round, which defaults to midpoint-to-even, and
                ' not with redondeo. The measurement on the next line is stored without any
                ' rounding.
                dr(0).Item(AppGlobals.QueryTexts.GetText(741581063)) = System.Math.Round(g_dto, 2)
                dr(0).Item(AppGlobals.MessageTexts.GetText(741581087)) = g_medicion
                dr(0).Item(AppGlobals.ErrorTexts.GetText(741581304)) = redondeo(g_precio, gg_decimales_importes)

                dr(0).Item(AppGlobals.LabelTexts.GetText(741580891)) = redondeo(g_punto, gg_decimales_importes)
                dr(0).Item(AppGlobals.QueryTexts.GetText(741581156)) = redondeo(g_importe_bruto, gg_decimales_importes)
                dr(0).Item(AppGlobals.PromptTexts.GetText(741581157)) = redondeo(g_importe_neto, gg_decimales_importes)
                dr(0).Item(AppStrings.ConfigTexts.GetText(741581175)) = g_ref
                dr(0).Item(AppGlobals.ErrorTexts.GetText(741581200)) = g_refDBF
                dr(0).Item(AppGlobals.LabelTexts.GetText(741581192)) = g_tipo_localizacion
                dr(0).Item(AppGlobals.QueryTexts.GetText(741580990)) = g_observaciones

                ' The row is marked unchanged, and then so is the table named by this lookup. The
                ' DataSet therefore holds no pending changes for the database.
                dr(0).AcceptChanges()

                _dataSet.Tables(AppStrings.ConfigTexts.GetText(741580817)).AcceptChanges()

                ' Salva en BBDD
                gg_cm = gg_cnLanneRix.CreateCommand

                ' There are two update commands. For this type, the reference is bound first and
                ' the rest follows in nearly the same order. In both, the line id is bound last.
                If g_tipo = AppGlobals.LabelTexts.GetText(741581303) Then

                    gg_cm.Parameters.Add(New OleDbParameter(AppStrings.MiscTexts.GetText(741581460), OleDbType.VarChar)).Value = g_ref
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.ErrorTexts.GetText(741580875), OleDbType.VarChar)).Value = g_res
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.CaptionTexts.GetText(741581185), OleDbType.VarChar)).Value = g_tipo_localizacion
                    gg_cm.Parameters.Add(New OleDbParameter(AppStrings.ConfigTexts.GetText(741581189), OleDbType.LongVarChar)).Value = g_observaciones
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.TitleTexts.GetText(741581523), OleDbType.Integer)).Value = g_cantidad
                    ' The measurement is sent as a VarChar parameter, so the Double is turned into
                    ' text by the provider.
                    gg_cm.Parameters.Add(New OleDbParameter(AppStrings.MiscTexts.GetText(741581461), OleDbType.VarChar)).Value = g_medicion

                    gg_cm.Parameters.Add(New OleDbParameter(AppStrings.SqlTexts.GetText(741581451), OleDbType.Double)).Value = redondeo(g_precio, gg_decimales_importes)
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.PromptTexts.GetText(741581499), OleDbType.Double)).Value = redondeo(g_punto, gg_decimales_importes)

                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.TitleTexts.GetText(741581222), OleDbType.Double)).Value = System.Math.Round(g_dto, 2)
                    gg_cm.Parameters.Add(New OleDbParameter(AppStrings.SqlTexts.GetText(741581048), OleDbType.Double)).Value = redondeo(g_importe_bruto, gg_decimales_importes)
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.PromptTexts.GetText(741581050), OleDbType.Double)).Value = redondeo(g_importe_neto, gg_decimales_importes)
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.TitleTexts.GetText(741581525), OleDbType.Integer)).Value = g_id_linea

                    gg_cm.CommandText = AppGlobals.MessageTexts.GetText(741581455)

                Else
                    gg_cm.Parameters.Add(New OleDbParameter(AppStrings.ConfigTexts.GetText(741581208), OleDbType.VarChar)).Value = g_res
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.TitleTexts.GetText(741581197), OleDbType.VarChar)).Value = g_tipo_localizacion
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.PromptTexts.GetText(741581191), OleDbType.LongVarChar)).Value = g_observaciones

                    gg_cm.Parameters.Add(New OleDbParameter(AppStrings.SqlTexts.GetText(741581448), OleDbType.Integer)).Value = g_cantidad
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.CaptionTexts.GetText(741581561), OleDbType.VarChar)).Value = g_medicion
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.MessageTexts.GetText(741581452), OleDbType.Double)).Value = redondeo(g_precio, gg_decimales_importes)
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.QueryTexts.GetText(741581050), OleDbType.Double)).Value = redondeo(g_punto, gg_decimales_importes)
                    gg_cm.Parameters.Add(New OleDbParameter(AppStrings.SqlTexts.GetText(741581618), OleDbType.Double)).Value = System.Math.Round(g_dto, 2)
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.MessageTexts.GetText(741581211), OleDbType.Double)).Value = redondeo(g_importe_bruto, gg_decimales_importes)
                    gg_cm.Parameters.Add(New OleDbParameter(AppGlobals.QueryTexts.GetText(741581196), OleDbType.Double)).Value = redondeo(g_importe_neto, gg_decimales_importes)

                    gg_cm.Parameters.Add(New OleDbParameter(AppStrings.SqlTexts.GetText(741581446), OleDbType.Integer)).Value = g_id_linea
                    gg_cm.CommandText = AppStrings.MiscTexts.GetText(741581459)

                End If
                ' The same open, execute and close pattern is used here. If execution fails, the
                ' control and the DataSet keep the new values already written, and the exception
                ' goes to the outer Catch.
                If gg_cnLanneRix.State = ConnectionState.Closed Then
                    gg_cnLanneRix.Open()
                End If

                Try
                    gg_cm.ExecuteNonQuery()
                Finally
                    gg_cnLanneRix.Close()
                End Try

            End If
        Catch ex As Exception
            ' Failures are logged with the method name and the full exception text, and are not
            ' rethrown to the caller.
            escribirFicheroLog(AppGlobals.CaptionTexts.GetText(741581135) & ex.TargetSite.Name & AppStrings.ConfigTexts.GetText(741581145) & ex.ToString)
        End Try

    End Sub
End Class
End Namespace
