' Saves an edited detail-line control. SaveLineChanges picks a branch by the control's runtime
' type name. It reads the line's boxes plus the form-wide InputBox and AddressTextBox, normalises
' quantity, discount and price, and derives amounts either inline or through aplicaParametros.
' Each branch then writes the values in order to the control's boxes and fields, to the matching
' row of gg_dsLineasDetalle (followed by AcceptChanges), and to the database through an OleDb
' command on gg_cnLanneRix. Shared state includes gg_ldElementos, gg_ldGrupos, gg_cm, gg_ad,
' _isLoading and the _lastGroup fields that decide when a group edit cascades to its element
' lines.
Imports nspaceLannerix.AppGlobals
Imports nspaceLannerix.AppGlobals.AppData
Imports nspaceLannerix.AppStrings
Imports DataLayer

Namespace nspaceLannerix.Lannerix

    Partial Public Class Lannerix
        Inherits Form

        ''' <summary>
        ''' Any exception inside is caught and written to the log rather than thrown, so callers see
        ''' a normal return whether or not the save reached the database. num_decimales is only
        ''' forwarded to LoadBudgetTotals. esCertificacion and
        ''' soloResultadosVinculadosControlConcepto are only forwarded to aplicaParametros, and
        ''' soloResultados chooses which aplicaParametros call is made. A control whose type name
        ''' matches none of the three Case strings falls through the Select and nothing is saved.
        ''' </summary>
        Friend Sub SaveLineChanges(ByVal ctrlLinea As Control, ByVal num_decimales As Boolean, ByVal esCertificacion As Boolean, ByVal soloResultadosVinculadosControlConcepto As Boolean, ByVal soloResultadosDesvinculadosControlConcepto As Boolean, ByVal soloResultados As Boolean)
            ' The string locals start from looked-up texts, and most are overwritten by the branch
            ' that runs. codigoGeneral always keeps its starting text when passed to
            ' aplicaParametros, and so does plus in the group branch, which never reassigns it.
            Dim id As String = MiscTexts.GetString(741581125)
            Dim idGrupo As String = ErrorTexts.GetString(741581146)
            Dim lineaDeco As String = CaptionTexts.GetString(741581123)
            Dim codigo As String = ConfigTexts.GetString(741581135)
            Dim ref As String = ConfigTexts.GetString(741581135)
            Dim refDBF As String = TitleTexts.GetString(741581151)
            Dim res As String = PromptTexts.GetString(741581147)
            ' resTexto is reassigned only in the inline-calculation part of the element branch.
            ' For the tipo that calls aplicaParametros, it keeps this starting text when written
            ' to the row and bound as a parameter.
            Dim resTexto As String = SqlTexts.GetString(741581131)
            Dim res_esp As String = QueryTexts.GetString(741581135)
            Dim res_param As String = MessageTexts.GetString(741581149)
            Dim cant As String = CaptionTexts.GetString(741581166)
            Dim decoentity As String = MiscTexts.GetString(741581125)
            Dim tipo As String = ErrorTexts.GetString(741581146)
            Dim ignora_incremento_especial As Boolean = False
            Dim plus As String = ConfigTexts.GetString(741581135)
            ' Numeric locals start at 0. In the group branch p_min, p_max and med are never
            ' reassigned, so they reach aplicaParametros as 0 there. In the element branch,
            ' importe and importe_neto are assigned only by the inline calculation, which is
            ' skipped for the tipo that calls aplicaParametros.
            Dim punto As Double = 0
            Dim p_min As Double = 0
            Dim p_max As Double = 0
            Dim precio As Double = 0
            Dim importe As Double = 0
            Dim dto As Double = 0
            Dim importe_neto As Double = 0
            Dim importe_especial As Double = 0
            Dim importe_punto As Double = 0
            Dim incremento_especial_moneda As Double = 0
            Dim med As Double = 0
            Dim des As String = QueryTexts.GetString(741581135)
            Dim obs As String = MessageTexts.GetString(741581149)
            Dim codigoGeneral As String = MiscTexts.GetString(741581125)
            ' Filled from the control in the element and group branches and forwarded to
            ' aplicaParametros. In the element branch the data set row takes the control's own
            ' especial fields rather than these locals.
            Dim especial, especialAlto, especialAncho, especialFondo As Boolean
            Dim filas As DataRow()
            ' Reused for every child line cast during the group cascades, and for ctrlLinea itself
            ' in the third branch.
            Dim lineaelementos As LineaDetalleElementosGrupos = Nothing
            ' Set True before the quantity cascade loop, so the shared command's two Double
            ' parameters are added on the first row only; later rows just assign their values.
            Dim firstPass As Boolean
            ' Holds the raw text of an element's quantity box; it is tested with IsNumeric and
            ' then multiplied directly during the quantity cascade.
            Dim cantidadElemento As Object
            ' The rescaled element quantity as an Integer, used to price the element after a group
            ' quantity change.
            Dim cantElem As Integer
            Dim lineat As Double
            ' Holds the value ExecuteScalar returns for each element row in the quantity cascade;
            ' it is stored in the data set row and used as the multiplier for that row's amount.
            Dim importecuan As Object
            Dim lineadto As Double

            Try
                ' The Case values are looked-up strings compared exactly with the control's class
                ' name, and each branch casts ctrlLinea to the type it expects. A subclass reports
                ' its own name, so it would match no branch.
                Select Case ctrlLinea.GetType.Name

                    Case SqlTexts.GetString(741581258)
                        ' gg_ldElementos is a shared field, so it keeps referring to this line
                        ' after the call returns.
                        gg_ldElementos = CType(ctrlLinea, LineaDetalleElementos)
                        id = gg_ldElementos.id
                        ' While _isLoading is set, only the result, special result, parameter
                        ' result, description and notes are saved. No price or amount is
                        ' recalculated, the flag is cleared at the end, and the method returns
                        ' early, so later calls take the full path unless _isLoading is set again.
                        If _isLoading Then
                            res = gg_ldElementos.TxtLineaRes.Text.Trim
                            res_param = gg_ldElementos.TxtLineaResParam.Text.Trim
                            res_esp = gg_ldElementos.TxtLineaResEspecial.Text.Trim
                            des = InputBox.Text
                            obs = AddressTextBox.Text
                            ' Select returns every row matching a filter built from a looked-up
                            ' prefix and id, but only filas(0) is written. An empty result makes
                            ' filas(0) throw IndexOutOfRangeException, which the outer Catch logs
                            ' before any database command has run.
                            filas = gg_dsLineasDetalle.Tables(PromptTexts.GetString(741581092)).Select(PromptTexts.GetString(741581190) & id)
                            filas(0)(TitleTexts.GetString(741581182)) = res
                            filas(0)(CaptionTexts.GetString(741581264)) = res_param
                            filas(0)(MiscTexts.GetString(741581173)) = res_esp
                            ' For one tipo value, the result text is also copied into an extra
                            ' column, so that column follows res for those lines.
                            If gg_ldElementos.tipo = SqlTexts.GetString(741581199) Then
                                filas(0)(MiscTexts.GetString(741581082)) = res
                            End If
                            filas(0)(MessageTexts.GetString(741581161)) = des
                            filas(0)(SqlTexts.GetString(741581171)) = obs
                            ' AcceptChanges marks the edited row as unchanged, so the data set
                            ' does not keep it as a pending change; the database is updated by the
                            ' explicit command built next.
                            filas(0).AcceptChanges()
                            gg_dsLineasDetalle.Tables(LabelTexts.GetString(741581180)).AcceptChanges()
                            ' OleDb parameters are bound by position, not by name, so the order of
                            ' the Add calls must match the placeholders in the looked-up
                            ' CommandText. Each of the two branches pairs its own parameter order
                            ' with its own command text, and the first branch binds res twice.
                            gg_cm = gg_cnLanneRix.CreateCommand
                            If gg_ldElementos.tipo = LabelTexts.GetString(741581303) Then
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(MiscTexts.GetString(741581297), OleDb.OleDbType.VarChar)).Value = res
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741581204), OleDb.OleDbType.VarChar)).Value = res_esp
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetString(741581187), OleDb.OleDbType.VarChar)).Value = res_param
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581188), OleDb.OleDbType.VarChar)).Value = res
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581197), OleDb.OleDbType.VarChar)).Value = des
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581191), OleDb.OleDbType.LongVarChar)).Value = obs
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetString(741581194), OleDb.OleDbType.Boolean)).Value = True
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(MiscTexts.GetString(741581198), OleDb.OleDbType.Integer)).Value = id
                                gg_cm.CommandText = TitleTexts.GetString(741581194)
                            Else
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(LabelTexts.GetString(741581197), OleDb.OleDbType.VarChar)).Value = res
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(MiscTexts.GetString(741581199), OleDb.OleDbType.VarChar)).Value = res_esp
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741581202), OleDb.OleDbType.VarChar)).Value = res_param
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetString(741581185), OleDb.OleDbType.VarChar)).Value = des
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581189), OleDb.OleDbType.LongVarChar)).Value = obs
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581195), OleDb.OleDbType.Boolean)).Value = True
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetString(741581296), OleDb.OleDbType.Integer)).Value = id
                                gg_cm.CommandText = CaptionTexts.GetString(741581214)
                            End If
                            ' The connection is opened only if it is closed, and it is closed
                            ' straight after the single update, before _isLoading is cleared.
                            If gg_cnLanneRix.State = ConnectionState.Closed Then
                                gg_cnLanneRix.Open()
                            End If
                            gg_cm.ExecuteNonQuery()
                            gg_cnLanneRix.Close()
                            _isLoading = False
                            gg_ldElementos.res = res
                            gg_ldElementos.des = des
                            gg_ldElementos.obs = obs
                            ' After the update the line's BtnNoActualizar gets the dolar image, a
                            ' salmon background, Tag True and a translated tooltip. Every branch
                            ' repeats this marking once its update has executed.
                            gg_ldElementos.BtnNoActualizar.Image = My.Resources.dolar
                            gg_ldElementos.BtnNoActualizar.BackColor = Color.Salmon
                            gg_ldElementos.BtnNoActualizar.Tag = True
                            gg_ldElementos.ToolTip1.SetToolTip(gg_ldElementos.BtnNoActualizar, DL_General.traducir(SqlTexts.GetString(741581195)))
                            Exit Sub
                        End If

                        ' Full path: identity, special flags and stored amounts come from the
                        ' control's fields, while result, description, notes and quantity come
                        ' from the editable boxes as text.
                        punto = gg_ldElementos.punto
                        ' codigo joins the manufacturer code and the catalogue code with a
                        ' looked-up separator; in this branch it is used only as the first
                        ' aplicaParametros argument.
                        codigo = gg_ldElementos.codigo_fabricante & TitleTexts.GetString(741581302) & gg_ldElementos.codigo_catalogo
                        ref = gg_ldElementos.ref
                        refDBF = gg_ldElementos.refDBF
                        tipo = gg_ldElementos.tipo
                        especial = gg_ldElementos.ChkEspecial.Checked
                        especialAlto = gg_ldElementos.especialAlto
                        especialAncho = gg_ldElementos.especialAncho
                        especialFondo = gg_ldElementos.especialFondo
                        ignora_incremento_especial = gg_ldElementos.ignora_incremento_especial
                        ' Unlike the loading path, the three result texts are taken here without
                        ' trimming.
                        res = gg_ldElementos.TxtLineaRes.Text
                        res_esp = gg_ldElementos.TxtLineaResEspecial.Text
                        res_param = gg_ldElementos.TxtLineaResParam.Text
                        des = InputBox.Text
                        obs = AddressTextBox.Text
                        cant = gg_ldElementos.TxtLineaCantidad.Text
                        importe_especial = gg_ldElementos.importe_especial
                        incremento_especial_moneda = gg_ldElementos.incremento_especial_moneda
                        ' CDbl throws on non-numeric text, so a bad stored point amount ends the
                        ' save in the Catch before anything is written.
                        importe_punto = CDbl(gg_ldElementos.importe_punto)
                        ' An empty discount box is set to 0 first, because CDbl on an empty string
                        ' throws and would send the save to the Catch. The test trims the text, so
                        ' whitespace-only text also becomes 0.
                        If gg_ldElementos.TxtLineaDto.Text.Trim.Length = 0 Then
                            gg_ldElementos.TxtLineaDto.Text = 0
                        End If
                        dto = CDbl(gg_ldElementos.TxtLineaDto.Text)
                        plus = gg_ldElementos.plus
                        ' A price box holding exactly the looked-up marker text ends the call,
                        ' with nothing recalculated or saved.
                        If gg_ldElementos.TxtLineaPrecio.Text = MiscTexts.GetString(741581196) Then
                            Exit Sub
                        End If
                        ' There are three price cases. Text containing a looked-up substring is
                        ' converted directly. If both the price and the special increment are
                        ' numeric, the price is compared with the stored one at two decimals, and
                        ' a real change replaces gg_ldElementos.precio and turns aplicar_tarifas
                        ' off: with a stored price of 12.5, a box of 12.50 counts as unchanged and
                        ' 13 becomes the new price. Any other text leaves precio at 0.
                        If gg_ldElementos.TxtLineaPrecio.Text.Contains(CaptionTexts.GetString(741581215)) Then
                            precio = CDbl(gg_ldElementos.TxtLineaPrecio.Text)
                        ElseIf IsNumeric(gg_ldElementos.TxtLineaPrecio.Text) And IsNumeric(gg_ldElementos.TxtLineaIncrementoEspecial.Text) Then
                            If CDbl(redondeo(gg_ldElementos.TxtLineaPrecio.Text, 2)) <> CDbl(redondeo(gg_ldElementos.precio, 2)) Then
                                gg_ldElementos.precio = CDbl(gg_ldElementos.TxtLineaPrecio.Text)
                                gg_ldElementos.aplicar_tarifas = False
                            Else
                                punto = gg_ldElementos.punto
                            End If
                            precio = CDbl(gg_ldElementos.TxtLineaPrecio.Text)
                        End If
                        ' The minimum and maximum prices are read from the control each time and
                        ' are zeroed together with the amounts when the price box is blank.
                        p_min = CDbl(gg_ldElementos.precio_minimo)
                        p_max = CDbl(gg_ldElementos.precio_maximo)
                        ' A blank or whitespace-only price zeroes price, both limits and both
                        ' amounts, and the rest of the save still runs from these zeros.
                        If gg_ldElementos.TxtLineaPrecio.Text.Trim.Length = 0 Then
                            precio = 0
                            p_min = 0
                            p_max = 0
                            importe = 0
                            importe_neto = 0
                        End If
                        med = CDbl(gg_ldElementos.medicion)
                        ' cant is a String, so a non-numeric quantity is replaced by the text 0.
                        ' That value then goes to the box, the control, the data set row and an
                        ' Integer parameter.
                        If Not IsNumeric(cant) Then
                            cant = 0
                        End If
                        If Not IsNumeric(dto) Then
                            dto = 0
                        ElseIf dto > 100 Or dto < 0 Then
                            dto = 0
                            gg_ldElementos.TxtLineaDto.Text = 0
                        End If
                        If Not IsNumeric(precio) Then
                            precio = 0
                        End If
                        ' For this tipo the special increment is always ignored and the amounts
                        ' are left to aplicaParametros. The two calls differ only in the twentieth
                        ' argument, a looked-up string chosen by soloResultados. Both pass 0 in
                        ' the measurement position and list especialAncho before especialAlto.
                        If tipo = PromptTexts.GetString(741581307) Then
                            ignora_incremento_especial = True
                            If Not soloResultados Then
                                aplicaParametros(codigo, ref, punto, plus, p_min, p_max, precio, importe, importe_neto, especial, especialAncho, especialAlto, especialFondo, ignora_incremento_especial, 0, CodeBox.Text, dto, cant, codigoGeneral, LabelTexts.GetString(741581064), importe_especial, incremento_especial_moneda, esCertificacion, soloResultadosVinculadosControlConcepto)
                            Else
                                aplicaParametros(codigo, ref, punto, plus, p_min, p_max, precio, importe, importe_neto, especial, especialAncho, especialAlto, especialFondo, ignora_incremento_especial, 0, CodeBox.Text, dto, cant, codigoGeneral, PromptTexts.GetString(741581170), importe_especial, incremento_especial_moneda, esCertificacion, soloResultadosVinculadosControlConcepto)
                            End If
                        Else
                            ' Every other tipo computes its amounts here. importe is price times
                            ' quantity rounded to gg_decimales_importes, plus
                            ' incremento_especial_moneda once when positive, and the net amount
                            ' removes dto percent. Example: precio 12.5, cant 4 and increment 3
                            ' give 50 + 3 = 53; with dto 10 the net is 53 - 5.3 = 47.7.
                            If IsNumeric(dto) Then
                                If incremento_especial_moneda > 0 Then
                                    importe = redondeo(precio * CDbl(cant), gg_decimales_importes) + incremento_especial_moneda
                                Else
                                    importe = redondeo(precio * CDbl(cant), gg_decimales_importes)
                                End If
                                importe_neto = importe - importe * (dto / 100)
                            End If
                            ' resTexto keeps the untrimmed result text. ref is rebuilt from
                            ' gg_refLineaTexto, adding a looked-up separator and the line's own
                            ' reference only when its box is not blank.
                            resTexto = gg_ldElementos.TxtLineaRes.Text
                            If gg_ldElementos.TxtLineaRef.Text.Trim.Length = 0 Then
                                ref = gg_refLineaTexto
                            Else
                                ref = gg_refLineaTexto & TitleTexts.GetString(741581141) & gg_ldElementos.TxtLineaRef.Text
                            End If
                        End If

                        ' Results go back to the boxes through redondeo and soloEnteros. Of the
                        ' control fields, precio and dto are stored unrounded, punto rounded, and
                        ' importe and importe_neto rounded and passed through soloEnteros. The
                        ' measurement is shown in the form's CityTextBox rather than on the line.
                        gg_ldElementos.TxtLineaCantidad.Text = cant
                        gg_ldElementos.TxtLineaImporte.Text = soloEnteros(redondeo(importe, gg_decimales_importes))
                        gg_ldElementos.TxtLineaImporteNeto.Text = soloEnteros(redondeo(importe_neto, gg_decimales_importes))
                        gg_ldElementos.TxtLineaPunto.Text = soloEnteros(redondeo(punto, gg_decimales_importes))
                        gg_ldElementos.TxtLineaPrecio.Text = soloEnteros(redondeo(precio, gg_decimales_importes))
                        CityTextBox.Text = med
                        gg_ldElementos.TxtLineaIncrementoEspecial.Text = soloEnteros(redondeo(importe_especial, gg_decimales_importes))
                        gg_ldElementos.TxtLineaImportePunto.Text = soloEnteros(redondeo(importe_punto, gg_decimales_importes))
                        gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = soloEnteros(redondeo(incremento_especial_moneda, gg_decimales_importes))
                        gg_ldElementos.cantidad = cant
                        gg_ldElementos.punto = redondeo(punto, gg_decimales_importes)
                        gg_ldElementos.precio = precio
                        gg_ldElementos.importe = soloEnteros(redondeo(importe, gg_decimales_importes))
                        gg_ldElementos.importe_neto = soloEnteros(redondeo(importe_neto, gg_decimales_importes))
                        gg_ldElementos.medicion = med
                        gg_ldElementos.res = res
                        gg_ldElementos.dto = dto
                        ' These two fields are reloaded from the box text just written, so the row
                        ' and the database receive the displayed value rather than the one read at
                        ' the start.
                        gg_ldElementos.incremento_especial_moneda = gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text
                        gg_ldElementos.importe_punto = gg_ldElementos.TxtLineaImportePunto.Text

                        ' The data set row is found by id again with another looked-up filter, and
                        ' an empty match throws and is logged as before. dto is stored rounded to
                        ' two places whatever gg_decimales_importes is, and res_especial and the
                        ' special flags come from the control's fields.
                        filas = gg_dsLineasDetalle.Tables(CaptionTexts.GetString(741581177)).Select(CaptionTexts.GetString(741581212) & id)
                        filas(0)(ErrorTexts.GetString(741581102)) = res
                        ' Only when tipo matches this looked-up value is resTexto written and the
                        ' rebuilt ref stored back on the control. The ref column further down is
                        ' written for every tipo.
                        If tipo = ConfigTexts.GetString(741581187) Then
                            filas(0)(QueryTexts.GetString(741581302)) = resTexto
                            gg_ldElementos.ref = ref
                        End If
                        filas(0)(ErrorTexts.GetString(741581198)) = cant
                        filas(0)(SqlTexts.GetString(741581102)) = Math.Round(dto, 2)
                        filas(0)(QueryTexts.GetString(741581303)) = med
                        filas(0)(MiscTexts.GetString(741581087)) = redondeo(punto, gg_decimales_importes)
                        filas(0)(MessageTexts.GetString(741581171)) = redondeo(precio, gg_decimales_importes)
                        filas(0)(SqlTexts.GetString(741581073)) = redondeo(importe, gg_decimales_importes)
                        filas(0)(TitleTexts.GetString(741581082)) = redondeo(importe_neto, gg_decimales_importes)
                        filas(0)(CaptionTexts.GetString(741581065)) = redondeo(gg_ldElementos.importe_especial, gg_decimales_importes)
                        filas(0)(TitleTexts.GetString(741581175)) = redondeo(gg_ldElementos.incremento_especial_moneda, gg_decimales_importes)
                        filas(0)(SqlTexts.GetString(741581086)) = redondeo(gg_ldElementos.importe_punto, gg_decimales_importes)
                        filas(0)(MessageTexts.GetString(741581248)) = ref
                        filas(0)(SqlTexts.GetString(741581181)) = refDBF
                        filas(0)(TitleTexts.GetString(741581256)) = des
                        filas(0)(CaptionTexts.GetString(741581168)) = obs
                        filas(0)(MiscTexts.GetString(741581062)) = gg_ldElementos.especial
                        filas(0)(CaptionTexts.GetString(741581085)) = gg_ldElementos.especialAlto
                        filas(0)(LabelTexts.GetString(741581135)) = gg_ldElementos.especialAncho
                        filas(0)(SqlTexts.GetString(741581192)) = gg_ldElementos.especialFondo
                        filas(0)(ConfigTexts.GetString(741581180)) = tipo
                        filas(0)(ErrorTexts.GetString(741581058)) = gg_ldElementos.res_especial
                        filas(0).AcceptChanges()
                        gg_dsLineasDetalle.Tables(MessageTexts.GetString(741581195)).AcceptChanges()

                        ' Two update shapes, both bound by position. One tipo binds ref and
                        ' resTexto and leaves out the three dimension flags; the other binds the
                        ' dimension flags instead. In both shapes id is the last parameter, so it
                        ' must match the final placeholder of the paired command text.
                        gg_cm = gg_cnLanneRix.CreateCommand
                        If tipo = TitleTexts.GetString(741581137) Then
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581184), OleDb.OleDbType.VarChar)).Value = ref
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetString(741581193), OleDb.OleDbType.VarChar)).Value = res
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetString(741581297), OleDb.OleDbType.VarChar)).Value = gg_ldElementos.res_especial
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetString(741581209), OleDb.OleDbType.VarChar)).Value = resTexto
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581215), OleDb.OleDbType.VarChar)).Value = des
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581187), OleDb.OleDbType.LongVarChar)).Value = obs
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581185), OleDb.OleDbType.Integer)).Value = cant
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741581229), OleDb.OleDbType.VarChar)).Value = med
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetString(741581199), OleDb.OleDbType.Double)).Value = redondeo(punto, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetString(741581190), OleDb.OleDbType.Double)).Value = redondeo(precio, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581215), OleDb.OleDbType.Double)).Value = Math.Round(dto, 2)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetString(741581197), OleDb.OleDbType.Double)).Value = redondeo(importe, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetString(741581188), OleDb.OleDbType.Double)).Value = redondeo(importe_neto, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581212), OleDb.OleDbType.Double)).Value = redondeo(gg_ldElementos.importe_especial, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetString(741581191), OleDb.OleDbType.Double)).Value = redondeo(gg_ldElementos.incremento_especial_moneda, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741581227), OleDb.OleDbType.Double)).Value = redondeo(gg_ldElementos.importe_punto, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581184), OleDb.OleDbType.Integer)).Value = tipo
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581211), OleDb.OleDbType.Boolean)).Value = especial
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(MiscTexts.GetString(741581188), OleDb.OleDbType.Boolean)).Value = True
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581214), OleDb.OleDbType.Integer)).Value = id
                            gg_cm.CommandText = MessageTexts.GetString(741581188)
                        Else
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581208), OleDb.OleDbType.VarChar)).Value = res
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581215), OleDb.OleDbType.VarChar)).Value = gg_ldElementos.res_especial
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(LabelTexts.GetString(741581187), OleDb.OleDbType.VarChar)).Value = des
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(MiscTexts.GetString(741581186), OleDb.OleDbType.LongVarChar)).Value = obs
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741581222), OleDb.OleDbType.Integer)).Value = cant
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetString(741581195), OleDb.OleDbType.VarChar)).Value = med
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581209), OleDb.OleDbType.Double)).Value = redondeo(punto, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetString(741581204), OleDb.OleDbType.Double)).Value = redondeo(precio, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741581220), OleDb.OleDbType.Double)).Value = Math.Round(dto, 2)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581212), OleDb.OleDbType.Double)).Value = redondeo(importe, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetString(741581202), OleDb.OleDbType.Double)).Value = redondeo(importe_neto, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741581221), OleDb.OleDbType.Double)).Value = redondeo(gg_ldElementos.importe_especial, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581213), OleDb.OleDbType.Double)).Value = redondeo(gg_ldElementos.incremento_especial_moneda, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetString(741581192), OleDb.OleDbType.Double)).Value = redondeo(gg_ldElementos.importe_punto, gg_decimales_importes)
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(MiscTexts.GetString(741581188), OleDb.OleDbType.Boolean)).Value = True
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581211), OleDb.OleDbType.Boolean)).Value = especial
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741581218), OleDb.OleDbType.Boolean)).Value = gg_ldElementos.especialAlto
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetString(741581200), OleDb.OleDbType.Boolean)).Value = gg_ldElementos.especialAncho
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581207), OleDb.OleDbType.Boolean)).Value = gg_ldElementos.especialFondo
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581184), OleDb.OleDbType.Integer)).Value = tipo
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581205), OleDb.OleDbType.Integer)).Value = id
                            gg_cm.CommandText = QueryTexts.GetString(741581188)
                        End If
                        ' The connection is opened only if it is closed. LoadBudgetTotals runs
                        ' after the update has executed, and the connection is closed only after
                        ' it returns.
                        If gg_cnLanneRix.State = ConnectionState.Closed Then
                            gg_cnLanneRix.Open()
                        End If
                        gg_cm.ExecuteNonQuery()
                        gg_ldElementos.BtnNoActualizar.Image = My.Resources.dolar
                        gg_ldElementos.BtnNoActualizar.BackColor = Color.Salmon
                        gg_ldElementos.BtnNoActualizar.Tag = True
                        gg_ldElementos.ToolTip1.SetToolTip(gg_ldElementos.BtnNoActualizar, DL_General.traducir(CaptionTexts.GetString(741581201)))
                        LoadBudgetTotals(num_decimales)
                        gg_cnLanneRix.Close()

                    Case ErrorTexts.GetString(741581273)
                        ' Group branch. The group's id, decoentity and codes come from the
                        ' control's fields, and the editable values from its getter-exposed text
                        ' boxes. plus, p_min, p_max and med are not read here and keep their
                        ' starting values.
                        gg_ldGrupos = CType(ctrlLinea, LineaDetalleGrupos)
                        punto = gg_ldGrupos.punto
                        idGrupo = gg_ldGrupos.id
                        decoentity = gg_ldGrupos.decoentity
                        codigo = gg_ldGrupos.codigo_fabricante & ConfigTexts.GetString(741581292) & gg_ldGrupos.codigo_catalogo
                        ref = gg_ldGrupos.GetLineaRefTextBox.Text
                        res = gg_ldGrupos.GetLineaResTextBox.Text
                        res_param = gg_ldGrupos.GetLineaResParamTextBox.Text
                        res_esp = gg_ldGrupos.GetLineaResEspecialTextBox.Text
                        des = InputBox.Text
                        obs = AddressTextBox.Text
                        importe_especial = gg_ldGrupos.importe_especial
                        incremento_especial_moneda = gg_ldGrupos.incremento_especial_moneda
                        importe_punto = CDbl(gg_ldGrupos.importe_punto)
                        especial = CBool(gg_ldGrupos.especial)
                        especialAlto = gg_ldGrupos.especialAlto
                        especialAncho = gg_ldGrupos.especialAncho
                        especialFondo = gg_ldGrupos.especialFondo
                        ignora_incremento_especial = gg_ldGrupos.ignora_incremento_especial
                        ' A non-numeric group quantity puts the previous quantity
                        ' (_lastGroupQuantity) back in the box and leaves without saving.
                        If IsNumeric(gg_ldGrupos.GetLineaCantidadTextBox.Text) Then
                            ' The quantity is stored on the control as soon as it is numeric,
                            ' before discount and price are checked. An early exit on a bad price
                            ' further down therefore still leaves the new quantity in
                            ' gg_ldGrupos.cantidad.
                            cant = gg_ldGrupos.GetLineaCantidadTextBox.Text
                            gg_ldGrupos.cantidad = cant
                            If Not IsNumeric(cant) Then
                                gg_ldGrupos.GetLineaCantidadTextBox.Text = _lastGroupQuantity
                                Exit Sub
                            End If
                        Else
                            gg_ldGrupos.GetLineaCantidadTextBox.Text = _lastGroupQuantity
                            Exit Sub
                        End If
                        ' A non-numeric discount, or one outside 0 to 100, becomes 0 in both the
                        ' box and dto, so 150 saves as 0. The discount cascade further down
                        ' compares against this corrected value.
                        If IsNumeric(gg_ldGrupos.GetLineaDtoTextBox.Text) Then
                            dto = CDbl(gg_ldGrupos.GetLineaDtoTextBox.Text)
                            If dto > 100 Or dto < 0 Then
                                dto = 0
                                gg_ldGrupos.GetLineaDtoTextBox.Text = 0
                            End If
                        Else
                            gg_ldGrupos.GetLineaDtoTextBox.Text = 0
                            dto = 0
                        End If
                        ' Same price test as in the element branch: a change beyond two decimals
                        ' replaces the stored group price and switches aplicar_tarifas off, while
                        ' an unchanged price keeps the control's punto.
                        If IsNumeric(gg_ldGrupos.GetLineaPrecioTextBox.Text) Then
                            If CDbl(redondeo(gg_ldGrupos.GetLineaPrecioTextBox.Text, 2)) <> CDbl(redondeo(gg_ldGrupos.precio, 2)) Then
                                gg_ldGrupos.precio = CDbl(gg_ldGrupos.GetLineaPrecioTextBox.Text)
                                gg_ldGrupos.aplicar_tarifas = False
                            Else
                                punto = gg_ldGrupos.punto
                            End If
                            precio = CDbl(gg_ldGrupos.GetLineaPrecioTextBox.Text)
                        Else
                            ' A non-numeric price ends the save. Unless the box holds the
                            ' looked-up marker text, the price box and all five amount boxes are
                            ' first reset to 0. Nothing reaches the data set or the database in
                            ' either case.
                            If gg_ldGrupos.GetLineaPrecioTextBox.Text <> LabelTexts.GetString(741581149) Then
                                gg_ldGrupos.GetLineaPrecioTextBox.Text = 0
                                gg_ldGrupos.GetLineaImporteTextBox.Text = 0
                                gg_ldGrupos.GetLineaImporteNetoTextBox.Text = 0
                                gg_ldGrupos.GetLineaIncrementoEspecialTextBox.Text = 0
                                gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.Text = 0
                                gg_ldGrupos.GetLineaImportePuntoTextBox.Text = 0
                            End If
                            Exit Sub
                        End If
                        ' soloResultados decides only the third argument: punto for a full
                        ' recalculation, or importe_punto when only results are wanted. Every
                        ' other argument is the same in both calls, including med, which is still
                        ' 0 here.
                        If Not soloResultados Then
                            aplicaParametros(codigo, ref, punto, plus, p_min, p_max, precio, importe, importe_neto, especial, especialAncho, especialAlto, especialFondo, ignora_incremento_especial, med, CodeBox.Text, dto, cant, codigoGeneral, ErrorTexts.GetString(741581084), importe_especial, incremento_especial_moneda, esCertificacion, soloResultadosVinculadosControlConcepto)
                        Else
                            aplicaParametros(codigo, ref, importe_punto, plus, p_min, p_max, precio, importe, importe_neto, especial, especialAncho, especialAlto, especialFondo, ignora_incremento_especial, med, CodeBox.Text, dto, cant, codigoGeneral, ErrorTexts.GetString(741581084), importe_especial, incremento_especial_moneda, esCertificacion, soloResultadosVinculadosControlConcepto)
                        End If
                        ' The special increment, point amount and currency increment are shown
                        ' rounded. The two control fields are then reloaded from that text, so
                        ' they hold the displayed value.
                        gg_ldGrupos.GetLineaIncrementoEspecialTextBox.Text = soloEnteros(redondeo(importe_especial, gg_decimales_importes))
                        gg_ldGrupos.GetLineaImportePuntoTextBox.Text = soloEnteros(redondeo(importe_punto, gg_decimales_importes))
                        gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.Text = soloEnteros(redondeo(incremento_especial_moneda, gg_decimales_importes))
                        gg_ldGrupos.incremento_especial_moneda = gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.Text
                        gg_ldGrupos.importe_punto = gg_ldGrupos.GetLineaImportePuntoTextBox.Text

                        ' _lastGroupQuantity holds the group quantity from the last cascade.
                        ' Elements are rescaled only when it is positive and differs from the new
                        ' quantity, so a value of 0 never triggers a cascade.
                        If _lastGroupQuantity > 0 And _lastGroupQuantity <> CDbl(cant) Then
                            'Cuando cambia la cantidad del grupo ajusta las cantidades de los elementos
                            For Each ctrlHijo As Control In gg_ldGrupos.GetTableLayoutPanel2.Controls
                                ' Each child whose class name matches the looked-up type is
                                ' rescaled in proportion to the group quantity: new = old × cant ÷
                                ' _lastGroupQuantity, so a group going from 2 to 5 turns an
                                ' element of 6 into 15. The amount uses CInt of the new text,
                                ' which rounds halves to even, so 7 × 3 ÷ 2 shows 10.5 but prices
                                ' 10 units. The net amount applies the group discount dto.
                                If ctrlHijo.GetType.Name = SqlTexts.GetString(741581248) Then
                                    lineaelementos = CType(ctrlHijo, LineaDetalleElementosGrupos)
                                    cantidadElemento = lineaelementos.GetLineQuantityBox.Text
                                    If IsNumeric(cantidadElemento) Then
                                        lineaelementos.GetLineQuantityBox.Text = cantidadElemento * cant / _lastGroupQuantity
                                        cantElem = CInt(lineaelementos.GetLineQuantityBox.Text)
                                        lineaelementos.GetLineAmountBox.Text = redondeo(CDbl(lineaelementos.GetLinePriceBox.Text) * cantElem, gg_decimales_importes)
                                        lineat = redondeo(CDbl(lineaelementos.GetLineAmountBox.Text), gg_decimales_importes)
                                        lineaelementos.GetLineNetAmountBox.Text = redondeo(lineat - lineat * dto / 100, gg_decimales_importes)
                                    End If
                                End If
                            Next
                            ' The group's element rows are loaded with SQL text built from
                            ' looked-up fragments, g_id_presupuesto and decoentity. Fill opens and
                            ' closes a closed connection by itself, so the explicit Open after it
                            ' is what keeps the connection available to the update loop.
                            Dim dsCantidad As New DataSet
                            gg_ad = New OleDb.OleDbDataAdapter(ConfigTexts.GetString(741581203) & g_id_presupuesto & CaptionTexts.GetString(741581095) & decoentity & QueryTexts.GetString(741581186), gg_cnLanneRix)
                            gg_ad.Fill(dsCantidad, CaptionTexts.GetString(741581136))
                            If gg_cnLanneRix.State = ConnectionState.Closed Then
                                gg_cnLanneRix.Open()
                            End If
                            firstPass = True
                            gg_cm = gg_cnLanneRix.CreateCommand
                            ' For each element row, a concatenated command rescales the stored
                            ' quantity using cant and _lastGroupQuantity, and a scalar query reads
                            ' the quantity back. The data set row takes that quantity and
                            ' recomputes two amount columns with it and dto. Those values are
                            ' copied into the loaded row dr and written through a parameterised
                            ' update.
                            For Each dr As DataRow In dsCantidad.Tables(LabelTexts.GetString(741581164)).Rows
                                lineaDeco = dr(MessageTexts.GetString(741581146))
                                gg_cm.CommandText = SqlTexts.GetString(741581185) & cant & MessageTexts.GetString(741581184) & _lastGroupQuantity & MiscTexts.GetString(741581185) & g_id_presupuesto & LabelTexts.GetString(741581212) & lineaDeco
                                gg_cm.ExecuteNonQuery()
                                gg_cm.CommandText = LabelTexts.GetString(741581213) & lineaDeco
                                importecuan = gg_cm.ExecuteScalar
                                ' An element with no matching data set row throws on filas(0) and
                                ' stops the cascade partway. Earlier rows stay updated in the
                                ' database, and _lastGroupQuantity keeps its old value, so the
                                ' next save with this quantity cascades again.
                                filas = gg_dsLineasDetalle.Tables(ErrorTexts.GetString(741581152)).Select(ErrorTexts.GetString(741581246) & lineaDeco & CaptionTexts.GetString(741581089))
                                filas(0)(PromptTexts.GetString(741581113)) = importecuan
                                filas(0)(MessageTexts.GetString(741581064)) = redondeo(CDbl(filas(0)(PromptTexts.GetString(741581257)) * importecuan), gg_decimales_importes)
                                filas(0)(MessageTexts.GetString(741581063)) = redondeo(CDbl(filas(0)(PromptTexts.GetString(741581263)) - filas(0)(QueryTexts.GetString(741581156)) * dto / 100), gg_decimales_importes)
                                filas(0).AcceptChanges()
                                gg_dsLineasDetalle.Tables(ErrorTexts.GetString(741581152)).AcceptChanges()
                                dr(CaptionTexts.GetString(741581163)) = redondeo(CDbl(filas(0)(LabelTexts.GetString(741581112))), gg_decimales_importes)
                                dr(PromptTexts.GetString(741581157)) = redondeo(CDbl(filas(0)(CaptionTexts.GetString(741581272))), gg_decimales_importes)
                                ' gg_cm is one command object for the whole loop, so its two
                                ' Double parameters are added once, on the first row, and only
                                ' their values change afterwards. Parameters.Clear after the loop
                                ' removes them from gg_cm.
                                If firstPass Then
                                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetString(741581215), OleDb.OleDbType.Double))
                                    gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetString(741581214), OleDb.OleDbType.Double))
                                    firstPass = False
                                End If
                                gg_cm.Parameters(MessageTexts.GetString(741581215)).Value = cambioSeparadorDec(dr(TitleTexts.GetString(741581107)))
                                gg_cm.Parameters(TitleTexts.GetString(741581204)).Value = cambioSeparadorDec(dr(MiscTexts.GetString(741581163)))
                                gg_cm.CommandText = PromptTexts.GetString(741581205) & g_id_presupuesto & MiscTexts.GetString(741581213) & lineaDeco
                                gg_cm.ExecuteNonQuery()
                            Next
                            gg_cm.Parameters.Clear()
                            ' The new quantity is recorded only after every element row has been
                            ' processed; it becomes the divisor for the next quantity change.
                            _lastGroupQuantity = CDbl(cant)
                        End If

                        ' _lastGroupDiscount holds the last cascaded group discount, so a later
                        ' save with the same discount does not cascade it again.
                        If _lastGroupDiscount <> dto Then
                            'Cuando cambia el dto del grupo ajusta el dto de los elementos
                            For Each ctrlHijo As Control In gg_ldGrupos.GetTableLayoutPanel2.Controls
                                ' Every matching child gets the group discount, rounded to two
                                ' places, and a net amount rebuilt from its amount box: an amount
                                ' of 200 with dto 15 gives 200 - 30 = 170. There is no positive
                                ' guard on this cascade, so moving the discount from 10 to 0 also
                                ' cascades.
                                If ctrlHijo.GetType.Name = TitleTexts.GetString(741581271) Then
                                    lineaelementos = CType(ctrlHijo, LineaDetalleElementosGrupos)
                                    If IsNumeric(dto) Then
                                        lineaelementos.GetLineDiscountBox.Text = soloEnteros(Math.Round(dto, 2))
                                        lineadto = Math.Round(CDbl(lineaelementos.GetLineAmountBox.Text), 2)
                                        lineaelementos.GetLineNetAmountBox.Text = redondeo(lineadto - lineadto * dto / 100, gg_decimales_importes)
                                    End If
                                End If
                            Next
                            ' The element rows are loaded again. For each one, the new discount is
                            ' written by a command whose SQL text concatenates dto,
                            ' g_id_presupuesto and the row's key, and the matching data set row's
                            ' net amount is recomputed from its amount and dto.
                            Dim dsDto As New DataSet
                            gg_ad = New OleDb.OleDbDataAdapter(SqlTexts.GetString(741581257) & g_id_presupuesto & PromptTexts.GetString(741581203) & decoentity & MiscTexts.GetString(741581210), gg_cnLanneRix)
                            gg_ad.Fill(dsDto, PromptTexts.GetString(741581139))
                            If gg_cnLanneRix.State = ConnectionState.Closed Then
                                gg_cnLanneRix.Open()
                            End If
                            For Each dr As DataRow In dsDto.Tables(QueryTexts.GetString(741581080)).Rows
                                lineaDeco = dr(SqlTexts.GetString(741581154))
                                gg_cm = New OleDb.OleDbCommand(LabelTexts.GetString(741581204) & dto & LabelTexts.GetString(741581107) & g_id_presupuesto & MessageTexts.GetString(741581109) & lineaDeco, gg_cnLanneRix)
                                gg_cm.ExecuteNonQuery()
                                filas = gg_dsLineasDetalle.Tables(ConfigTexts.GetString(741581182)).Select(ConfigTexts.GetString(741581225) & lineaDeco & TitleTexts.GetString(741581257))
                                filas(0)(QueryTexts.GetString(741581091)) = redondeo(filas(0)(TitleTexts.GetString(741581107)) - filas(0)(SqlTexts.GetString(741581073)) * dto / 100, gg_decimales_importes)
                                filas(0).AcceptChanges()
                                gg_dsLineasDetalle.Tables(PromptTexts.GetString(741581092)).AcceptChanges()
                                ' The local importe_neto is reused here as the element's net
                                ' amount for the parameterised update. The group's own net amount
                                ' is recomputed from importe after the cascades.
                                importe_neto = redondeo(dr(SqlTexts.GetString(741581073)) - dr(CaptionTexts.GetString(741581163)) * (dto / 100), gg_decimales_importes)
                                gg_cm = gg_cnLanneRix.CreateCommand
                                gg_cm.Parameters.Add(New OleDb.OleDbParameter(LabelTexts.GetString(741581200), OleDb.OleDbType.Double)).Value = cambioSeparadorDec(importe_neto)
                                gg_cm.Parameters(ConfigTexts.GetString(741581220)).Value = cambioSeparadorDec(importe_neto)
                                gg_cm.CommandText = TitleTexts.GetString(741581229) & g_id_presupuesto & LabelTexts.GetString(741581212) & lineaDeco
                                gg_cm.ExecuteNonQuery()
                            Next
                            gg_cm.Parameters.Clear()
                            _lastGroupDiscount = dto
                        End If

                        ' _lastGroupPrice holds the last cascaded group price. A new positive price
                        ' that differs zeroes price, amount and net amount for every element on
                        ' screen, in the data set and in the database.
                        If _lastGroupPrice > 0 And _lastGroupPrice <> precio Then
                            For Each ctrlHijo As Control In gg_ldGrupos.GetTableLayoutPanel2.Controls
                                If ctrlHijo.GetType.Name = SqlTexts.GetString(741581248) Then
                                    lineaelementos = CType(ctrlHijo, LineaDetalleElementosGrupos)
                                    lineaelementos.GetLinePriceBox.Text = 0
                                    lineaelementos.GetLineAmountBox.Text = 0
                                    lineaelementos.GetLineNetAmountBox.Text = 0
                                End If
                            Next
                            ' The element rows are loaded, and seven columns of each matching data
                            ' set row are zeroed before that element's own concatenated update
                            ' runs. A missing data set row throws before its update and before
                            ' _lastGroupPrice is recorded, so the next save with the same price
                            ' cascades again.
                            Dim dsPrecio As New DataSet
                            gg_ad = New OleDb.OleDbDataAdapter(MiscTexts.GetString(741581208) & g_id_presupuesto & LabelTexts.GetString(741581076) & decoentity & TitleTexts.GetString(741581226), gg_cnLanneRix)
                            gg_ad.Fill(dsPrecio, LabelTexts.GetString(741581164))
                            If gg_cnLanneRix.State = ConnectionState.Closed Then
                                gg_cnLanneRix.Open()
                            End If
                            For Each dr As DataRow In dsPrecio.Tables(CaptionTexts.GetString(741581136)).Rows
                                lineaDeco = dr(ErrorTexts.GetString(741581110))
                                filas = gg_dsLineasDetalle.Tables(CaptionTexts.GetString(741581177)).Select(CaptionTexts.GetString(741581212) & lineaDeco)
                                filas(0)(ErrorTexts.GetString(741581083)) = 0
                                filas(0)(ErrorTexts.GetString(741581057)) = 0
                                filas(0)(ErrorTexts.GetString(741581272)) = 0
                                filas(0)(ErrorTexts.GetString(741581304)) = 0
                                filas(0)(ErrorTexts.GetString(741581300)) = 0
                                filas(0)(ErrorTexts.GetString(741581274)) = 0
                                filas(0)(ErrorTexts.GetString(741581076)) = 0
                                filas(0).AcceptChanges()
                                gg_dsLineasDetalle.Tables(SqlTexts.GetString(741581170)).AcceptChanges()
                                gg_cm = New OleDb.OleDbCommand(LabelTexts.GetString(741581228) & g_id_presupuesto & TitleTexts.GetString(741581221) & lineaDeco, gg_cnLanneRix)
                                gg_cm.ExecuteNonQuery()
                            Next
                            _lastGroupPrice = precio
                        End If

                        ' The group amount adds the currency increment to the unit price before
                        ' multiplying, so the increment scales with quantity: price 100, increment
                        ' 5 and quantity 3 give 105 × 3 = 315, and dto 10 leaves a net of 283.5.
                        ' The increment is read from its box, which was rewritten after
                        ' aplicaParametros, and any earlier value of importe is replaced here.
                        importe = redondeo(precio + CDbl(gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.Text), gg_decimales_importes) * CDbl(cant)
                        If IsNumeric(dto) Then
                            importe_neto = importe - importe * (dto / 100)
                        End If
                        ' The group's boxes and fields are refreshed from the final values.
                        ' importe_grupo, importe_neto_grupo and precio_grupo mirror importe,
                        ' importe_neto and precio with the same rounding.
                        gg_ldGrupos.GetLineaCantidadTextBox.Text = cant
                        gg_ldGrupos.GetLineaImporteTextBox.Text = soloEnteros(redondeo(importe, gg_decimales_importes))
                        gg_ldGrupos.GetLineaImporteNetoTextBox.Text = soloEnteros(redondeo(importe_neto, gg_decimales_importes))
                        gg_ldGrupos.GetLineaPrecioTextBox.Text = soloEnteros(redondeo(precio, gg_decimales_importes))
                        gg_ldGrupos.GetLineaPuntoTextBox.Text = soloEnteros(redondeo(punto, gg_decimales_importes))
                        gg_ldGrupos.cantidad = cant
                        gg_ldGrupos.importe = soloEnteros(redondeo(importe, gg_decimales_importes))
                        gg_ldGrupos.importe_grupo = soloEnteros(redondeo(importe, gg_decimales_importes))
                        gg_ldGrupos.importe_neto = soloEnteros(redondeo(importe_neto, gg_decimales_importes))
                        gg_ldGrupos.importe_neto_grupo = soloEnteros(redondeo(importe_neto, gg_decimales_importes))
                        gg_ldGrupos.precio = soloEnteros(redondeo(precio, gg_decimales_importes))
                        gg_ldGrupos.precio_grupo = soloEnteros(redondeo(precio, gg_decimales_importes))
                        gg_ldGrupos.punto = soloEnteros(redondeo(punto, gg_decimales_importes))

                        ' The group's data set row is matched with the same filter pattern as the
                        ' element rows in the discount cascade. Price, amount and net amount are
                        ' each written to two columns.
                        filas = gg_dsLineasDetalle.Tables(ConfigTexts.GetString(741581182)).Select(ConfigTexts.GetString(741581225) & idGrupo & TitleTexts.GetString(741581257))
                        filas(0)(QueryTexts.GetString(741581153)) = res
                        filas(0)(PromptTexts.GetString(741581276)) = res_esp
                        filas(0)(ConfigTexts.GetString(741581213)) = especial
                        filas(0)(SqlTexts.GetString(741581070)) = especialAlto
                        filas(0)(LabelTexts.GetString(741581135)) = especialAncho
                        filas(0)(CaptionTexts.GetString(741581267)) = especialFondo
                        filas(0)(PromptTexts.GetString(741581072)) = res_param
                        filas(0)(ConfigTexts.GetString(741581254)) = cant
                        filas(0)(MessageTexts.GetString(741581171)) = redondeo(precio, gg_decimales_importes)
                        filas(0)(SqlTexts.GetString(741581073)) = redondeo(importe, gg_decimales_importes)
                        filas(0)(TitleTexts.GetString(741581082)) = redondeo(importe_neto, gg_decimales_importes)
                        filas(0)(CaptionTexts.GetString(741581101)) = redondeo(punto, gg_decimales_importes)
                        filas(0)(MiscTexts.GetString(741581204)) = redondeo(precio, gg_decimales_importes)
                        filas(0)(MessageTexts.GetString(741581288)) = redondeo(importe, gg_decimales_importes)
                        filas(0)(SqlTexts.GetString(741581269)) = redondeo(importe_neto, gg_decimales_importes)
                        filas(0)(TitleTexts.GetString(741581066)) = redondeo(importe_especial, gg_decimales_importes)
                        filas(0)(CaptionTexts.GetString(741581074)) = redondeo(incremento_especial_moneda, gg_decimales_importes)
                        filas(0)(MiscTexts.GetString(741581113)) = redondeo(importe_punto, gg_decimales_importes)
                        filas(0)(MessageTexts.GetString(741581248)) = ref
                        filas(0)(SqlTexts.GetString(741581181)) = refDBF
                        filas(0)(TitleTexts.GetString(741581256)) = des
                        filas(0)(CaptionTexts.GetString(741581168)) = obs
                        filas(0).AcceptChanges()
                        gg_dsLineasDetalle.Tables(PromptTexts.GetString(741581092)).AcceptChanges()

                        ' The group update binds every value by position to the looked-up command
                        ' text, with idGrupo last. dto is rounded here to gg_decimales_importes,
                        ' where the element branch rounds it to two places. Price, amount and net
                        ' amount are each bound twice, in the same order as the row columns above.
                        gg_cm = gg_cnLanneRix.CreateCommand
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581201), OleDb.OleDbType.VarChar)).Value = res
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetString(741581213), OleDb.OleDbType.VarChar)).Value = res_esp
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetString(741581208), OleDb.OleDbType.VarChar)).Value = res_param
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetString(741581210), OleDb.OleDbType.VarChar)).Value = des
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(LabelTexts.GetString(741581191), OleDb.OleDbType.LongVarChar)).Value = obs
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MiscTexts.GetString(741581200), OleDb.OleDbType.Integer)).Value = cant
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetString(741581190), OleDb.OleDbType.Double)).Value = redondeo(precio, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581215), OleDb.OleDbType.Double)).Value = Math.Round(dto, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(LabelTexts.GetString(741581220), OleDb.OleDbType.Double)).Value = redondeo(importe, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetString(741581201), OleDb.OleDbType.Double)).Value = redondeo(importe_neto, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetString(741581199), OleDb.OleDbType.Double)).Value = redondeo(punto, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetString(741581224), OleDb.OleDbType.Double)).Value = redondeo(precio, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581217), OleDb.OleDbType.Double)).Value = redondeo(importe, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581242), OleDb.OleDbType.Double)).Value = redondeo(importe_neto, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(ConfigTexts.GetString(741581239), OleDb.OleDbType.Boolean)).Value = True
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(QueryTexts.GetString(741581228), OleDb.OleDbType.Double)).Value = redondeo(importe_especial, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(SqlTexts.GetString(741581225), OleDb.OleDbType.Double)).Value = redondeo(incremento_especial_moneda, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581243), OleDb.OleDbType.Double)).Value = redondeo(importe_punto, gg_decimales_importes)
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(TitleTexts.GetString(741581211), OleDb.OleDbType.Boolean)).Value = especial
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741581218), OleDb.OleDbType.Boolean)).Value = especialAlto
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(MessageTexts.GetString(741581229), OleDb.OleDbType.Boolean)).Value = especialAncho
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(PromptTexts.GetString(741581240), OleDb.OleDbType.Boolean)).Value = especialFondo
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetString(741581216), OleDb.OleDbType.Integer)).Value = idGrupo
                        gg_cm.CommandText = SqlTexts.GetString(741581223)
                        If gg_cnLanneRix.State = ConnectionState.Closed Then
                            gg_cnLanneRix.Open()
                        End If
                        gg_cm.ExecuteNonQuery()
                        gg_ldGrupos.GetNoActualizarButton.Image = My.Resources.dolar
                        gg_ldGrupos.GetNoActualizarButton.BackColor = Color.Salmon
                        gg_ldGrupos.GetNoActualizarButton.Tag = True
                        gg_ldGrupos.GetToolTip1.SetToolTip(gg_ldGrupos.GetNoActualizarButton, DL_General.traducir(ErrorTexts.GetString(741581196)))
                        ' Totals are reloaded after the group update. A further concatenated
                        ' command keyed by the group's decoentity runs last, before the connection
                        ' is closed.
                        LoadBudgetTotals(num_decimales)
                        gg_cm = New OleDb.OleDbCommand(LabelTexts.GetString(741581218) & g_id_presupuesto & TitleTexts.GetString(741581241) & gg_ldGrupos.decoentity, gg_cnLanneRix)
                        gg_cm.ExecuteNonQuery()
                        gg_cnLanneRix.Close()

                    Case ConfigTexts.GetString(741581279)
                        ' Element-within-group branch: only the result text is saved. The
                        ' follow-up commands take the budget id and the group id from gg_ldGrupos,
                        ' not from this control, so gg_ldGrupos must already hold this element's
                        ' parent group. If it is Nothing, the member access throws after the first
                        ' update has run, and the Catch logs it.
                        lineaelementos = CType(ctrlLinea, LineaDetalleElementosGrupos)
                        id = lineaelementos.id
                        res = lineaelementos.GetLineResBox.Text
                        ' The row is found by id plus a looked-up suffix. Its result column is
                        ' updated and accepted before a two-parameter update binds res and then
                        ' id.
                        filas = gg_dsLineasDetalle.Tables(TitleTexts.GetString(741581191)).Select(TitleTexts.GetString(741581238) & id & PromptTexts.GetString(741581101))
                        filas(0)(MessageTexts.GetString(741581154)) = res
                        filas(0).AcceptChanges()
                        gg_dsLineasDetalle.Tables(ErrorTexts.GetString(741581152)).AcceptChanges()
                        gg_cm = gg_cnLanneRix.CreateCommand
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(ErrorTexts.GetString(741580875), OleDb.OleDbType.VarChar)).Value = res
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter(CaptionTexts.GetString(741581216), OleDb.OleDbType.Integer)).Value = id
                        gg_cm.CommandText = SqlTexts.GetString(741581221)
                        If gg_cnLanneRix.State = ConnectionState.Closed Then
                            gg_cnLanneRix.Open()
                        End If
                        gg_cm.ExecuteNonQuery()
                        ' Two more commands run on the same gg_cm, one keyed by the element's
                        ' id_padre and one keyed by the group id, both with SQL text built by
                        ' concatenation.
                        gg_cm.CommandText = ConfigTexts.GetString(741581237) & gg_ldGrupos.id_presupuesto & MessageTexts.GetString(741581200) & lineaelementos.id_padre
                        gg_cm.ExecuteNonQuery()
                        gg_cm.CommandText = CaptionTexts.GetString(741581242) & gg_ldGrupos.id_presupuesto & QueryTexts.GetString(741581058) & gg_ldGrupos.id
                        gg_cm.ExecuteNonQuery()
                        ' The saved marking goes on the parent group's button, not on the element
                        ' line.
                        gg_ldGrupos.GetNoActualizarButton.Image = My.Resources.dolar
                        gg_ldGrupos.GetNoActualizarButton.BackColor = Color.Salmon
                        gg_ldGrupos.GetNoActualizarButton.Tag = True
                        gg_ldGrupos.GetToolTip1.SetToolTip(gg_ldGrupos.GetNoActualizarButton, DL_General.traducir(MessageTexts.GetString(741581283)))
                        gg_cnLanneRix.Close()

                End Select
            Catch ex As Exception
                ' The log entry joins a looked-up prefix, the name of the method that threw and
                ' the full exception text. The exception is not rethrown, and data set rows
                ' already accepted or database commands already executed are not undone.
                escribirFicheroLog(PromptTexts.GetString(741581127) & ex.TargetSite.Name & SqlTexts.GetString(741581130) & ex.ToString)
            End Try
        End Sub

    End Class

End Namespace
