Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

#Region "Group"


    ''' <summary>
    ''' Realiza las agrupaciones de las líneas de la tabla y las guarda como detalle
    ''' </summary>
    ''' <param name="tablaOrig">tabla contenedora de las líneas, que 
    ''' será agrupada</param>
    Public Sub Agrupar(ByVal tablaOrig As DataTable)

        Dim valorE, valorM, valorP As Integer
        Dim codAcabado, anchocms As String
        Dim unidades As Integer
        Dim codProv, idReferencia, FiltroTipoTobre, referencia, codDp, descuento As String
        Dim aplica_convenio As Boolean
        Dim incluirL As Boolean = False
        Dim IncluirA As Boolean
        Dim IncluirP As Boolean = False
        IncluirA = False
        Dim ajuste1 As Boolean = False
        Dim altoML, colorAcabado, udconvenio, udCoste As String
        Dim idDetalle, idLinea As Integer
        Dim codigoGrupo As String
        Dim unidadesNodo As Integer
        Dim ajuste2 As Boolean = False
        aplica_convenio = False
        Dim importeLinea, codParametrico, costeLinea, coddpCompAdaptador, textura, acabado, desparametrico, anchoML, precioRedondeado As String
        Dim mantenerDescripcion As Boolean
        Dim serie As String
        Dim esVisible As Boolean
        Dim codprov2 As String
        Dim introCantManual As Boolean = False
        ' These are starting values only. The per-line loops reassign each one from the row before
        ' it is used.
        udconvenio = AppStrings.ConfigTexts.GetText(741581135)
        udCoste = AppGlobals.TitleTexts.GetText(741581151)
        Dim familia, modelo, codigoPadre, alcms, dimensionesMM, poreunidades, textoFiltro As String
        Dim imagen As Byte()
        Dim PrecioNeto, codigoProveedor2, tipoGrupo, udMedida, notas2, notas1 As String
        Dim material, codsParametrico, descripcion, udComp, udComp_1, precioUnitario, coddpComp, importe, observaciones1, observaciones2 As String
        Dim decodpMod As String = AppGlobals.PromptTexts.GetText(741581147)
        udMedida = AppGlobals.LabelTexts.GetText(741581137)
        notas1 = AppStrings.MiscTexts.GetText(741581142)
        notas2 = AppGlobals.ErrorTexts.GetText(741581156)
        costeLinea = AppGlobals.CaptionTexts.GetText(741581166)
        codsParametrico = AppStrings.ConfigTexts.GetText(741581167)
        PrecioNeto = AppGlobals.TitleTexts.GetText(741581166)
        precioRedondeado = AppGlobals.PromptTexts.GetText(741581133)
        importeLinea = AppGlobals.QueryTexts.GetText(741581146)
        codParametrico = AppGlobals.MessageTexts.GetText(741581141)
        desparametrico = AppGlobals.LabelTexts.GetText(741581137)
        coddpCompAdaptador = AppStrings.MiscTexts.GetText(741581142)
        codAcabado = AppGlobals.ErrorTexts.GetText(741581146)
        FiltroTipoTobre = AppGlobals.LabelTexts.GetText(741581126)
        textoFiltro = AppStrings.MiscTexts.GetText(741581125)
        colorAcabado = AppGlobals.ErrorTexts.GetText(741581146)
        material = AppGlobals.CaptionTexts.GetText(741581166)
        textura = AppStrings.ConfigTexts.GetText(741581167)
        acabado = AppGlobals.TitleTexts.GetText(741581166)
        modelo = AppGlobals.PromptTexts.GetText(741581147)
        serie = AppStrings.SqlTexts.GetText(741581131)
        familia = AppGlobals.QueryTexts.GetText(741581146)
        codigoProveedor2 = AppGlobals.MessageTexts.GetText(741581141)
        mantenerDescripcion = False
        tipoGrupo = AppGlobals.MessageTexts.GetText(741581149)
        codigoPadre = AppGlobals.LabelTexts.GetText(741581126)
        esVisible = True
        Dim AplicarPrecioNeto As Boolean = False
        idReferencia = AppGlobals.MessageTexts.GetText(741581149)
        codigoGrupo = AppGlobals.LabelTexts.GetText(741581126)

        Dim tipoLinea As Integer
        Dim codigoFamilia As String
        Dim unidadesPadre As Integer
        Dim padresC, lineasC As DataRow()
        Dim contador As Integer
        Dim codigoNota As String
        Dim padreB, lineasHijas, lineasOrigen, lineasAgrupadas As DataRow()
        Dim hayDiferencias As Boolean
        Dim posiciones As String()
        Dim filtro2, filtroCodigo As String
        Dim tablaAgrupada, tablaB, tablaC As DataTable
        Dim aplicar_ajuste2, aplicar_convenio, AplicaAjuste1 As Boolean
        Dim textoParametrico As String
        Dim sumaUnidades As Integer
        Dim importeAnterior, costeAnterior, precioAnterior As Double
        Dim lineasResumen As DataRow()
        Dim cont As Integer
        Dim filtroOrigen1 As String
        Dim fila As DataRow()
        Dim vecesRepetir As Integer
        Dim coincidencias As DataRow()
        Dim sufijo As String
        Dim nuevasUnidades As Integer
        Dim lineasExistentes As DataRow()
        Dim porAlto, porCara, porTodo, conParametricos As Boolean
        Dim textoTipo, textoParametricos As String
        Dim codigoExistente As Integer
        Dim lineasCodigo As DataRow()
        Dim valorHija2, valorHija1 As String
        Dim valorCodigo2, valorCodigo1 As String
        Dim usado As Boolean
        Dim lineasDependientes As DataRow()
        Dim indiceHija As Integer

        ' Any exception is logged at 814 and not rethrown, so the caller cannot tell a failed
        ' grouping from a good one. A failure after the deletes at 726 and 728 leaves the
        ' catalogue with only the rows inserted so far.
        Try
            lineasOrigen = tablaOrig.Select(AppStrings.ConfigTexts.GetText(741581752))

            ' Clone copies only the schema, so tablaAgrupada starts empty and every row reaches it
            ' through ImportRow.
            tablaAgrupada = tablaOrig.Clone

            ' Columns read with CStr, CInt or CBool and no DBNull test must hold a value. A null
            ' raises InvalidCastException, and the Catch ends the whole grouping.
            For Each lineaPadre As DataRow In lineasOrigen

                codProv = lineaPadre(AppStrings.MiscTexts.GetText(741581180)).ToString()
                idLinea = CInt(lineaPadre(AppGlobals.QueryTexts.GetText(741581304)))
                descripcion = lineaPadre(AppGlobals.TitleTexts.GetText(741581192)).ToString()
                udComp = lineaPadre(AppGlobals.ErrorTexts.GetText(741581200)).ToString()
                udComp_1 = lineaPadre(AppGlobals.MessageTexts.GetText(741581154)).ToString()
                precioUnitario = lineaPadre(AppGlobals.PromptTexts.GetText(741581276)).ToString()
                importe = lineaPadre(AppGlobals.CaptionTexts.GetText(741581264)).ToString()
                coddpComp = lineaPadre(AppGlobals.LabelTexts.GetText(741581753)).ToString()
                codDp = lineaPadre(AppStrings.SqlTexts.GetText(741581168)).ToString()
                codprov2 = lineaPadre(AppStrings.ConfigTexts.GetText(741581750)).ToString()
                anchocms = CStr(lineaPadre(AppStrings.MiscTexts.GetText(741581169)))
                anchoML = CStr(lineaPadre(AppGlobals.QueryTexts.GetText(741581177)))
                altoML = CStr(lineaPadre(AppGlobals.TitleTexts.GetText(741581177)))
                alcms = CStr(lineaPadre(AppGlobals.ErrorTexts.GetText(741581410)))
                poreunidades = CStr(lineaPadre(AppGlobals.MessageTexts.GetText(741581179)))
                dimensionesMM = CStr(lineaPadre(AppGlobals.PromptTexts.GetText(741581168)))
                unidades = CInt(lineaPadre(AppGlobals.CaptionTexts.GetText(741581064)))
                unidadesNodo = CInt(lineaPadre(AppGlobals.LabelTexts.GetText(741581287)))
                referencia = CStr(lineaPadre(AppStrings.SqlTexts.GetText(741581141)))
                tipoLinea = CInt(lineaPadre(AppStrings.ConfigTexts.GetText(741581180)))
                incluirL = CBool(lineaPadre(AppStrings.MiscTexts.GetText(741581062)))
                IncluirA = CBool(lineaPadre(AppGlobals.QueryTexts.GetText(741581194)))
                IncluirP = CBool(lineaPadre(AppGlobals.TitleTexts.GetText(741581245)))
                ajuste1 = CBool(lineaPadre(AppGlobals.ErrorTexts.GetText(741580873)))
                ajuste2 = CBool(lineaPadre(AppGlobals.MessageTexts.GetText(741581739)))
                aplica_convenio = CBool(lineaPadre(AppGlobals.PromptTexts.GetText(741581744)))
                introCantManual = CBool(lineaPadre(AppGlobals.CaptionTexts.GetText(741581113)))
                ' IIf evaluates both branches, so both columns are read even when the tested value
                ' is null. A missing column throws regardless of the test.
                udconvenio = CStr(IIf(lineaPadre(AppGlobals.LabelTexts.GetText(741581390)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581125), lineaPadre(AppGlobals.ErrorTexts.GetText(741581061))))
                udCoste = CStr(IIf(lineaPadre(AppGlobals.MessageTexts.GetText(741581181)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581126), lineaPadre(AppStrings.MiscTexts.GetText(741581119))))
                decodpMod = CStr(lineaPadre(AppGlobals.QueryTexts.GetText(741581118)))
                observaciones1 = CStr(lineaPadre(AppGlobals.TitleTexts.GetText(741581076)))
                observaciones2 = CStr(lineaPadre(AppGlobals.ErrorTexts.GetText(741581671)))
                ' The price is rounded by DL_General.redondeo and kept as text. This text is what
                ' the merge adds at 359.
                precioRedondeado = CStr(DataLayer.DL_General.redondeo(CDec(CDbl(lineaPadre(AppGlobals.MessageTexts.GetText(741581087)))), -1))
                importeLinea = CStr(lineaPadre(AppStrings.ConfigTexts.GetText(741581258)))
                codParametrico = CStr(IIf(lineaPadre(AppStrings.MiscTexts.GetText(741581081)) Is DBNull.Value, AppGlobals.ErrorTexts.GetText(741581156), lineaPadre(AppGlobals.CaptionTexts.GetText(741581065))))
                desparametrico = CStr(IIf(lineaPadre(AppGlobals.LabelTexts.GetText(741581252)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581142), lineaPadre(AppGlobals.ErrorTexts.GetText(741581270))))
                coddpCompAdaptador = CStr(IIf(lineaPadre(AppGlobals.MessageTexts.GetText(741581256)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581137), lineaPadre(AppStrings.MiscTexts.GetText(741581113))))
                costeLinea = CStr(lineaPadre(AppGlobals.QueryTexts.GetText(741581091)))
                udMedida = CStr(lineaPadre(AppGlobals.TitleTexts.GetText(741581086)))
                notas1 = CStr(lineaPadre(AppGlobals.ErrorTexts.GetText(741581219)))
                notas2 = CStr(lineaPadre(AppGlobals.MessageTexts.GetText(741581731)))
                descuento = CStr(lineaPadre(AppGlobals.PromptTexts.GetText(741580874)))
                imagen = CType(IIf(lineaPadre(AppGlobals.CaptionTexts.GetText(741581230)) Is DBNull.Value, Nothing, lineaPadre(AppGlobals.CaptionTexts.GetText(741581230))), Byte())
                codsParametrico = CStr(IIf(lineaPadre(AppGlobals.LabelTexts.GetText(741581057)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581125), lineaPadre(AppGlobals.ErrorTexts.GetText(741581304))))
                PrecioNeto = CStr(IIf(lineaPadre(AppGlobals.MessageTexts.GetText(741581075)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581126), lineaPadre(AppStrings.MiscTexts.GetText(741581060))))
                codigoFamilia = CStr(IIf(lineaPadre(AppGlobals.QueryTexts.GetText(741581236)) Is DBNull.Value, AppGlobals.MessageTexts.GetText(741581149), lineaPadre(AppGlobals.LabelTexts.GetText(741581211))))
                codAcabado = CStr(lineaPadre(AppStrings.SqlTexts.GetText(741581308)))
                textoFiltro = CStr(lineaPadre(AppStrings.MiscTexts.GetText(741581111)))
                colorAcabado = CStr(lineaPadre(AppGlobals.QueryTexts.GetText(741581223)))
                material = CStr(lineaPadre(AppGlobals.TitleTexts.GetText(741581260)))
                textura = CStr(lineaPadre(AppGlobals.ErrorTexts.GetText(741581274)))
                acabado = CStr(lineaPadre(AppGlobals.MessageTexts.GetText(741581102)))
                modelo = CStr(lineaPadre(AppGlobals.PromptTexts.GetText(741581078)))
                serie = CStr(lineaPadre(AppGlobals.CaptionTexts.GetText(741581092)))
                familia = CStr(lineaPadre(AppGlobals.LabelTexts.GetText(741581229)))
                codigoProveedor2 = CStr(IIf(lineaPadre(AppStrings.SqlTexts.GetText(741581108)) Is DBNull.Value, AppGlobals.QueryTexts.GetText(741581146), lineaPadre(AppGlobals.MessageTexts.GetText(741581203))))
                FiltroTipoTobre = CStr(IIf(lineaPadre(AppGlobals.PromptTexts.GetText(741581291)) Is DBNull.Value, AppStrings.SqlTexts.GetText(741581131), lineaPadre(AppGlobals.QueryTexts.GetText(741581260))))
                tipoGrupo = CStr(IIf(lineaPadre(AppGlobals.TitleTexts.GetText(741581101)) Is DBNull.Value, AppGlobals.PromptTexts.GetText(741581147), lineaPadre(AppStrings.SqlTexts.GetText(741581119))))
                codigoPadre = CStr(IIf(lineaPadre(AppStrings.ConfigTexts.GetText(741581252)) Is DBNull.Value, AppGlobals.TitleTexts.GetText(741581151), lineaPadre(AppGlobals.PromptTexts.GetText(741581309))))
                esVisible = CBool(lineaPadre(AppGlobals.CaptionTexts.GetText(741581298)))
                introCantManual = CBool(lineaPadre(AppGlobals.LabelTexts.GetText(741581209)))
                AplicarPrecioNeto = CBool(IIf(lineaPadre(AppStrings.SqlTexts.GetText(741581110)) Is DBNull.Value, False, lineaPadre(AppGlobals.ErrorTexts.GetText(741581425))))
                mantenerDescripcion = CBool(IIf(lineaPadre(AppGlobals.MessageTexts.GetText(741581754)) Is DBNull.Value, False, lineaPadre(AppStrings.ConfigTexts.GetText(741581302))))
                idReferencia = CStr(IIf(lineaPadre(AppStrings.MiscTexts.GetText(741581212)) Is DBNull.Value, AppGlobals.ErrorTexts.GetText(741581146), lineaPadre(AppGlobals.CaptionTexts.GetText(741580869))))
                codigoGrupo = CStr(IIf(lineaPadre(AppGlobals.LabelTexts.GetText(741581285)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581125), lineaPadre(AppGlobals.ErrorTexts.GetText(741581327))))

                ' A type 0 line always takes a fixed measure unit, whatever was read at 157.
                If tipoLinea = 0 Then
                    udMedida = AppGlobals.QueryTexts.GetText(741581413)
                End If

                ' The flags are reset per line so the previous line's tags do not carry over.
                aplicar_convenio = False
                aplicar_ajuste2 = False
                AplicaAjuste1 = False

                ' Empty or blank filter text, or text equal to the default, leaves all three flags
                ' False, so no tag is added.
                If FiltroTipoTobre.Trim.Length > 0 And Not (FiltroTipoTobre.Trim = AppGlobals.ErrorTexts.GetText(741581156)) Then
                    ' convenio and ajuste2 exclude each other, with convenio tested first. ajuste1
                    ' is tested separately and can combine with either. All tests use the
                    ' upper-cased text.
                    If FiltroTipoTobre.ToUpper.IndexOf(AppGlobals.CaptionTexts.GetText(741581306)) >= 0 Then
                        aplicar_convenio = True
                    ElseIf FiltroTipoTobre.ToUpper.IndexOf(AppGlobals.QueryTexts.GetText(741581408)) >= 0 Then
                        aplicar_ajuste2 = True
                    End If

                    If FiltroTipoTobre.ToUpper.IndexOf(AppStrings.SqlTexts.GetText(741581311)) >= 0 Then
                        AplicaAjuste1 = True
                    End If
                End If

                'Evita que se agrupen finalizaciones con dimensiones diferentes
                textoParametrico = AppGlobals.TitleTexts.GetText(741581151)
                ' Each flag combination picks its own tag: convenio, convenio with ajuste1,
                ' ajuste2, ajuste2 with ajuste1, or ajuste1 alone.
                If aplicar_convenio Then
                    textoParametrico = AppGlobals.QueryTexts.GetText(741581438)
                    If AplicaAjuste1 Then
                        textoParametrico = AppStrings.MiscTexts.GetText(741581390)
                    End If
                ElseIf aplicar_ajuste2 Then
                    textoParametrico = AppGlobals.LabelTexts.GetText(741581406)
                    If AplicaAjuste1 Then
                        textoParametrico = AppGlobals.CaptionTexts.GetText(741581754)
                    End If
                ElseIf AplicaAjuste1 Then
                    textoParametrico = AppGlobals.ErrorTexts.GetText(741581322)
                End If

                If Not mantenerDescripcion AndAlso textoParametrico.Trim.Length > 0 Then
                    ' The tag is appended in the tablaOrig row itself. AcceptChanges commits the
                    ' edit so the row is not left pending, and udComp_1 is re-read from the
                    ' changed row.
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581104)) = lineaPadre(AppStrings.SqlTexts.GetText(741581265)) & textoParametrico
                    lineaPadre.AcceptChanges()
                    udComp_1 = CStr(lineaPadre(AppGlobals.LabelTexts.GetText(741581086)))
                End If

                ' Only lines without a parametric tag are merged. A tagged line always gets a row
                ' of its own in the Else branch, which keeps tagged finishes apart as the comment
                ' above requires.
                If textoParametrico.Trim.Length = 0 Then

                    If textoFiltro.Length > 0 Then
                        ' The merge key includes textoFiltro only when it is non-empty. Booleans
                        ' go into the expression as True or False text. ajuste2, aplica_convenio,
                        ' units and amounts are not in the key, so lines that differ only there
                        ' are merged, and the first row's values for those columns are kept.
                        lineasAgrupadas = tablaAgrupada.Select(AppGlobals.PromptTexts.GetText(741581400) & codProv _
                                 & AppStrings.MiscTexts.GetText(741581736) & descripcion _
                                 & AppGlobals.PromptTexts.GetText(741581401) & udComp_1 _
                                 & AppStrings.MiscTexts.GetText(741581388) & anchocms _
                                 & AppGlobals.PromptTexts.GetText(741581211) & anchoML _
                                 & AppStrings.SqlTexts.GetText(741581731) & altoML _
                                 & AppGlobals.QueryTexts.GetText(741581435) & decodpMod _
                                 & AppGlobals.MessageTexts.GetText(741581746) & observaciones1 _
                                 & AppGlobals.LabelTexts.GetText(741581114) & observaciones2 _
                                 & AppStrings.MiscTexts.GetText(741581386) & precioUnitario _
                                 & AppGlobals.ErrorTexts.GetText(741581319) & incluirL _
                                 & AppGlobals.QueryTexts.GetText(741581430) & IncluirA _
                                 & AppStrings.ConfigTexts.GetText(741581401) & IncluirP _
                                 & AppGlobals.LabelTexts.GetText(741581403) & ajuste1 _
                                 & AppGlobals.PromptTexts.GetText(741581394) & textoFiltro _
                                 & AppStrings.SqlTexts.GetText(741581145))
                    Else
                        lineasAgrupadas = tablaAgrupada.Select(AppStrings.ConfigTexts.GetText(741581731) & codProv _
                                 & AppGlobals.MessageTexts.GetText(741581747) & descripcion _
                                 & AppStrings.ConfigTexts.GetText(741581399) & udComp_1 _
                                 & AppGlobals.MessageTexts.GetText(741581744) & anchocms _
                                 & AppStrings.ConfigTexts.GetText(741581259) & anchoML _
                                 & AppGlobals.TitleTexts.GetText(741581718) & altoML _
                                 & AppGlobals.PromptTexts.GetText(741581393) & decodpMod _
                                 & AppStrings.SqlTexts.GetText(741581260) & observaciones1 _
                                 & AppGlobals.QueryTexts.GetText(741581427) & observaciones2 _
                                 & AppGlobals.MessageTexts.GetText(741581390) & precioUnitario _
                                 & AppGlobals.LabelTexts.GetText(741581401) & incluirL _
                                 & AppGlobals.PromptTexts.GetText(741581422) & IncluirA _
                                 & AppGlobals.ErrorTexts.GetText(741581314) & IncluirP _
                                 & AppGlobals.QueryTexts.GetText(741581424) & ajuste1)
                    End If


                    ' With no match, the values read above are written back into lineaPadre. That
                    ' row belongs to tablaOrig, so the caller's table changes too, and ImportRow
                    ' then adds a separate copy.
                    If lineasAgrupadas.Length = 0 Then

                        lineaPadre(AppGlobals.LabelTexts.GetText(741581249)) = idLinea
                        lineaPadre(AppStrings.SqlTexts.GetText(741581239)) = codProv
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581248)) = descripcion
                        lineaPadre(AppStrings.MiscTexts.GetText(741581182)) = udComp
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581183)) = udComp_1
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581156)) = precioUnitario
                        lineaPadre(AppStrings.SqlTexts.GetText(741581169)) = importe
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581093)) = coddpComp
                        lineaPadre(AppStrings.MiscTexts.GetText(741581179)) = codDp
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581168)) = codprov2
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581178)) = anchocms
                        lineaPadre(AppStrings.SqlTexts.GetText(741581229)) = anchoML
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581182)) = altoML
                        lineaPadre(AppStrings.MiscTexts.GetText(741581187)) = alcms
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581068)) = poreunidades
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581266)) = dimensionesMM
                        lineaPadre(AppStrings.SqlTexts.GetText(741581272)) = unidades
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581290)) = unidadesNodo
                        lineaPadre(AppStrings.MiscTexts.GetText(741581066)) = valorP
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581717)) = valorE
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581168)) = valorM
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581305)) = referencia
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581136)) = tipoLinea
                        lineaPadre(AppGlobals.ErrorTexts.GetText(741581260)) = incluirL
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581065)) = IncluirP
                        lineaPadre(AppGlobals.PromptTexts.GetText(741581249)) = IncluirA
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581267)) = ajuste1
                        lineaPadre(AppGlobals.LabelTexts.GetText(741581276)) = ajuste2
                        lineaPadre(AppStrings.SqlTexts.GetText(741581755)) = aplica_convenio
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581111)) = introCantManual
                        lineaPadre(AppStrings.MiscTexts.GetText(741581068)) = udconvenio
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581280)) = udCoste
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581057)) = decodpMod
                        lineaPadre(AppStrings.SqlTexts.GetText(741581103)) = udMedida
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581064)) = importeLinea
                        lineaPadre(AppStrings.MiscTexts.GetText(741581081)) = codParametrico
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581074)) = desparametrico
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581168)) = coddpCompAdaptador
                        lineaPadre(AppStrings.SqlTexts.GetText(741581060)) = costeLinea
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581169)) = codsParametrico
                        lineaPadre(AppStrings.MiscTexts.GetText(741581060)) = PrecioNeto
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581102)) = precioRedondeado
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581076)) = observaciones1
                        lineaPadre(AppStrings.SqlTexts.GetText(741581072)) = observaciones2
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581083)) = descuento
                        lineaPadre(AppStrings.MiscTexts.GetText(741581259)) = codigoFamilia
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581099)) = codAcabado
                        lineaPadre(AppGlobals.ErrorTexts.GetText(741581303)) = textoFiltro
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581397)) = colorAcabado
                        lineaPadre(AppGlobals.PromptTexts.GetText(741581210)) = material
                        lineaPadre(AppGlobals.QueryTexts.GetText(741581325)) = textura
                        lineaPadre(AppGlobals.LabelTexts.GetText(741581288)) = acabado
                        lineaPadre(AppGlobals.ErrorTexts.GetText(741581219)) = notas1
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581084)) = notas2
                        lineaPadre(AppGlobals.PromptTexts.GetText(741581078)) = modelo
                        lineaPadre(AppGlobals.QueryTexts.GetText(741581205)) = serie
                        lineaPadre(AppGlobals.LabelTexts.GetText(741581229)) = familia
                        lineaPadre(AppGlobals.ErrorTexts.GetText(741581088)) = codigoProveedor2
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581119)) = FiltroTipoTobre
                        lineaPadre(AppGlobals.PromptTexts.GetText(741581222)) = tipoGrupo
                        lineaPadre(AppGlobals.QueryTexts.GetText(741581200)) = codigoPadre
                        lineaPadre(AppGlobals.LabelTexts.GetText(741581397)) = esVisible
                        lineaPadre(AppStrings.SqlTexts.GetText(741581645)) = introCantManual
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581682)) = AplicarPrecioNeto
                        lineaPadre(AppStrings.MiscTexts.GetText(741581212)) = idReferencia
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581088)) = codigoGrupo

                        ' ImportRow adds an independent copy, so later edits to lineaPadre do not
                        ' reach tablaAgrupada.
                        tablaAgrupada.ImportRow(lineaPadre)

                    Else

                        ' Only the first match is updated. The first loop imports a row only when
                        ' no match exists, so a key normally has a single row.
                        lineasAgrupadas(0).BeginEdit()

                        ' Units, amount, cost and rounded price are summed. For example, 3 + 2
                        ' units give 5 and amounts 10.5 + 7 give 17.5. CDbl parses importeLinea,
                        ' costeLinea and precioRedondeado with the current culture.
                        sumaUnidades = unidades + CInt(lineasAgrupadas(0)(AppGlobals.PromptTexts.GetText(741581113)))

                        importeAnterior = CDbl(lineasAgrupadas(0)(AppGlobals.ErrorTexts.GetText(741581057)))

                        costeAnterior = CDbl(lineasAgrupadas(0)(AppGlobals.TitleTexts.GetText(741581082)))

                        precioAnterior = CDbl(lineasAgrupadas(0)(AppGlobals.QueryTexts.GetText(741581303)))

                        lineasAgrupadas(0)(AppStrings.MiscTexts.GetText(741581288)) = sumaUnidades

                        lineasAgrupadas(0)(AppStrings.ConfigTexts.GetText(741581258)) = importeAnterior + CDbl(importeLinea)

                        ' The parametric code, its description and the adaptor code are
                        ' overwritten, so the last merged line's values win.
                        lineasAgrupadas(0)(AppStrings.MiscTexts.GetText(741581081)) = codParametrico

                        lineasAgrupadas(0)(AppGlobals.MessageTexts.GetText(741581076)) = desparametrico

                        lineasAgrupadas(0)(AppStrings.SqlTexts.GetText(741581086)) = coddpCompAdaptador

                        lineasAgrupadas(0)(AppGlobals.TitleTexts.GetText(741581082)) = costeAnterior + CDbl(costeLinea)

                        lineasAgrupadas(0)(AppGlobals.ErrorTexts.GetText(741581302)) = precioAnterior + CDbl(precioRedondeado)

                        ' The reference of every merged line is appended to the first row's
                        ' reference, each with a separator.
                        lineasAgrupadas(0)(AppGlobals.CaptionTexts.GetText(741581088)) &= AppGlobals.PromptTexts.GetText(741580909) & referencia

                        lineasAgrupadas(0).AcceptChanges()

                    End If

                Else
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581249)) = idLinea
                    lineaPadre(AppStrings.SqlTexts.GetText(741581239)) = codProv
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581248)) = descripcion
                    lineaPadre(AppStrings.MiscTexts.GetText(741581182)) = udComp
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581183)) = udComp_1
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581156)) = precioUnitario
                    lineaPadre(AppStrings.SqlTexts.GetText(741581169)) = importe
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581093)) = coddpComp
                    lineaPadre(AppStrings.MiscTexts.GetText(741581179)) = codDp
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581168)) = codprov2
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581178)) = anchocms
                    lineaPadre(AppStrings.SqlTexts.GetText(741581229)) = anchoML
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581182)) = altoML
                    lineaPadre(AppStrings.MiscTexts.GetText(741581187)) = alcms
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581068)) = poreunidades
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581266)) = dimensionesMM
                    lineaPadre(AppStrings.SqlTexts.GetText(741581272)) = unidades
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581290)) = unidadesNodo
                    lineaPadre(AppStrings.MiscTexts.GetText(741581066)) = valorP
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581717)) = valorE
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581168)) = valorM
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581305)) = referencia
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581136)) = tipoLinea
                    lineaPadre(AppGlobals.ErrorTexts.GetText(741581260)) = incluirL
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581065)) = IncluirP
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581249)) = IncluirA
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581267)) = ajuste1
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581276)) = ajuste2
                    lineaPadre(AppStrings.SqlTexts.GetText(741581755)) = aplica_convenio
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581111)) = introCantManual
                    lineaPadre(AppStrings.MiscTexts.GetText(741581068)) = udconvenio
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581280)) = udCoste
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581057)) = decodpMod
                    lineaPadre(AppStrings.SqlTexts.GetText(741581103)) = udMedida
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581064)) = importeLinea
                    lineaPadre(AppStrings.MiscTexts.GetText(741581081)) = codParametrico
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581074)) = desparametrico
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581168)) = coddpCompAdaptador
                    lineaPadre(AppStrings.SqlTexts.GetText(741581060)) = costeLinea
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581169)) = codsParametrico
                    lineaPadre(AppStrings.MiscTexts.GetText(741581060)) = PrecioNeto
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581102)) = precioRedondeado
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581076)) = observaciones1
                    lineaPadre(AppStrings.SqlTexts.GetText(741581072)) = observaciones2
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581083)) = descuento
                    lineaPadre(AppStrings.MiscTexts.GetText(741581259)) = codigoFamilia
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581099)) = codAcabado
                    lineaPadre(AppGlobals.ErrorTexts.GetText(741581303)) = textoFiltro
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581397)) = colorAcabado
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581210)) = material
                    lineaPadre(AppGlobals.QueryTexts.GetText(741581325)) = textura
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581288)) = acabado
                    lineaPadre(AppGlobals.ErrorTexts.GetText(741581219)) = notas1
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581084)) = notas2
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581078)) = modelo
                    lineaPadre(AppGlobals.QueryTexts.GetText(741581205)) = serie
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581229)) = familia
                    lineaPadre(AppGlobals.ErrorTexts.GetText(741581088)) = codigoProveedor2
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581119)) = FiltroTipoTobre
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581222)) = tipoGrupo
                    lineaPadre(AppGlobals.QueryTexts.GetText(741581200)) = codigoPadre
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581397)) = esVisible
                    lineaPadre(AppStrings.SqlTexts.GetText(741581259)) = idReferencia
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581101)) = referencia

                    tablaAgrupada.ImportRow(lineaPadre)

                End If

            Next
            ' Child lines are copied unchanged after all parents and are never merged in this
            ' loop.
            lineasOrigen = tablaOrig.Select(AppGlobals.PromptTexts.GetText(741581439))

            For Each lineaHija As DataRow In lineasOrigen

                tablaAgrupada.ImportRow(lineaHija)

            Next

            ' hayDiferencias is cleared again for every C parent at 717.
            hayDiferencias = False
            filtroCodigo = AppGlobals.QueryTexts.GetText(741581135)
            codigoNota = AppGlobals.MessageTexts.GetText(741581149)

            ' tablaC holds the C parents and their distinct children while they are numbered and
            ' counted. Only rows imported at 589, 634, 706 and 713 reach tablaAgrupada.
            tablaC = tablaAgrupada.Clone

            tablaB = tablaAgrupada.Clone

            'Agrupar PADRE B.
            padreB = tablaOrig.Select(AppStrings.SqlTexts.GetText(741581747))

            ' contador is not reset before the C loop, so C parents are numbered after the B
            ' parents. With two B parents, B gets 001 and 002 and the first C parent gets 003.
            contador = 1

            For Each lineaB As DataRow In padreB
                ' The suffix is written into the tablaOrig row before ImportRow, so both tables
                ' carry it. PadLeft gives 001 to 999, and from 1000 the suffix grows to four
                ' digits.
                lineaB(AppGlobals.PromptTexts.GetText(741581078)) = lineaB(AppStrings.SqlTexts.GetText(741581177)) & AppStrings.SqlTexts.GetText(741581196) & CStr(contador).PadLeft(3, "0"c)
                contador += 1

                tablaB.ImportRow(lineaB)

            Next

            padresC = tablaOrig.Select(AppGlobals.ErrorTexts.GetText(741581337))
            filtro2 = AppGlobals.QueryTexts.GetText(741581135)

            For Each lineaComp As DataRow In padresC

                filtroOrigen1 = CStr(lineaComp(AppGlobals.ErrorTexts.GetText(741581118)))
                ' filtro2 restarts for every C parent, so the make-up text covers only this
                ' parent's children.
                filtro2 = AppGlobals.CaptionTexts.GetText(741581123)
                ' unidadesPadre is the divisor at 508 and the increment at 533.
                unidadesPadre = CInt(lineaComp(AppGlobals.LabelTexts.GetText(741581282)))
                ' Same numbering as B, continuing from the last B number. The value is set in
                ' tablaOrig before the copy into tablaC.
                lineaComp(AppStrings.SqlTexts.GetText(741581091)) = lineaComp(AppGlobals.QueryTexts.GetText(741581088)) & AppGlobals.QueryTexts.GetText(741581010) & CStr(contador).PadLeft(3, "0"c)
                tablaC.ImportRow(lineaComp)
                cont = 1

                ' These are the children of this C parent, sorted by the second argument. That
                ' order decides the cont numbering and the make-up text.
                fila = tablaOrig.Select(CStr(AppGlobals.ErrorTexts.GetText(741581299) & lineaComp(AppGlobals.CaptionTexts.GetText(741581305)) & AppGlobals.QueryTexts.GetText(741581214)), AppGlobals.CaptionTexts.GetText(741581382))

                For Each lineaAgrupacion As DataRow In fila

                    codProv = lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581060)).ToString()
                    idLinea = CInt(lineaAgrupacion(AppGlobals.MessageTexts.GetText(741581180)))
                    descripcion = lineaAgrupacion(AppGlobals.PromptTexts.GetText(741581251)).ToString()
                    udComp = lineaAgrupacion(AppGlobals.CaptionTexts.GetText(741581179)).ToString()
                    udComp_1 = lineaAgrupacion(AppGlobals.LabelTexts.GetText(741581086)).ToString()
                    precioUnitario = lineaAgrupacion(AppStrings.SqlTexts.GetText(741581228)).ToString()
                    importe = lineaAgrupacion(AppStrings.ConfigTexts.GetText(741581245)).ToString()
                    coddpComp = lineaAgrupacion(AppStrings.MiscTexts.GetText(741581082)).ToString()
                    codDp = lineaAgrupacion(AppGlobals.QueryTexts.GetText(741580892)).ToString()
                    codprov2 = lineaAgrupacion(AppGlobals.TitleTexts.GetText(741581230)).ToString()
                    anchocms = CStr(lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581290)))
                    anchoML = CStr(lineaAgrupacion(AppGlobals.MessageTexts.GetText(741581275)))
                    altoML = CStr(lineaAgrupacion(AppGlobals.PromptTexts.GetText(741581269)))
                    alcms = CStr(lineaAgrupacion(AppGlobals.CaptionTexts.GetText(741581291)))
                    poreunidades = CStr(lineaAgrupacion(AppGlobals.LabelTexts.GetText(741581268)))
                    dimensionesMM = CStr(lineaAgrupacion(AppStrings.SqlTexts.GetText(741581290)))
                    unidades = CInt(lineaAgrupacion(AppStrings.ConfigTexts.GetText(741581254)))
                    unidadesNodo = CInt(lineaAgrupacion(AppStrings.MiscTexts.GetText(741581067)))
                    referencia = CStr(lineaAgrupacion(AppGlobals.QueryTexts.GetText(741581113)))
                    tipoLinea = CInt(lineaAgrupacion(AppGlobals.TitleTexts.GetText(741581136)))
                    incluirL = CBool(lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581260)))
                    decodpMod = CStr(lineaAgrupacion(AppGlobals.MessageTexts.GetText(741581058)))
                    tipoGrupo = CStr(IIf(lineaAgrupacion(AppGlobals.PromptTexts.GetText(741581222)) Is DBNull.Value, AppStrings.SqlTexts.GetText(741581131), lineaAgrupacion(AppGlobals.QueryTexts.GetText(741581670))))

                    vecesRepetir = 1
                    ' In VB, / on two integers is Double division, and CInt then rounds half to
                    ' even. So 6 / 2 gives 3, 5 / 2 = 2.5 gives 2, and 7 / 2 = 3.5 gives 4. A
                    ' parent with 0 units gives Infinity or NaN, CInt throws OverflowException,
                    ' and the Catch ends the whole method.
                    vecesRepetir = CInt(1 * unidades / unidadesPadre)

                    ' Appends the child's value and a separator once per repetition, so filtro2
                    ' spells out the parent's make-up. For example, a child of 6 units under a
                    ' parent of 2 adds its value three times, and zero repetitions add nothing.
                    ' Two parents with the same children in the same order get the same text, and
                    ' 565 relies on that text.
                    For i As Integer = 0 To vecesRepetir - 1
                        filtro2 &= lineaAgrupacion(AppStrings.ConfigTexts.GetText(741581078)) & AppStrings.ConfigTexts.GetText(741581088)
                    Next

                    If lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581113)) IsNot DBNull.Value Then
                        FiltroTipoTobre = CStr(lineaAgrupacion(AppGlobals.MessageTexts.GetText(741581270)))
                    Else
                        ' A null in this column of the source row is replaced before the row is
                        ' copied into tablaC.
                        lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581113)) = AppStrings.SqlTexts.GetText(741581131)
                    End If

                    ' Looks in tablaC for a child with the same node units, supplier code,
                    ' description, unit and group type.
                    coincidencias = tablaC.Select(AppGlobals.MessageTexts.GetText(741581294) & unidadesNodo _
                             & AppGlobals.MessageTexts.GetText(741581395) & codProv _
                             & AppStrings.ConfigTexts.GetText(741581206) & descripcion _
                             & AppGlobals.MessageTexts.GetText(741581116) & udComp_1 _
                             & AppStrings.ConfigTexts.GetText(741581434) & tipoGrupo _
                             & AppGlobals.TitleTexts.GetText(741581257))

                    If coincidencias.Length = 0 Then
                        sufijo = CStr(cont).PadLeft(3, "0"c)
                        ' The child code is the parent value, a separator, the parent number from
                        ' contador, a separator, then the child number from cont, each padded to
                        ' three digits. For example, parent number 3 and the second new child give
                        ' 003 and 002. cont advances only when a child gets a new row, so merged
                        ' repeats use no number.
                        lineaAgrupacion(AppStrings.MiscTexts.GetText(741581110)) = lineaComp(AppGlobals.ErrorTexts.GetText(741581036)) & AppGlobals.ErrorTexts.GetText(741581141) & CStr(contador).PadLeft(3, "0"c) & AppGlobals.ErrorTexts.GetText(741581141) & sufijo
                        cont += 1
                        tablaC.ImportRow(lineaAgrupacion)
                    Else
                        ' A repeated child adds the parent's units, not its own. For example, 4
                        ' plus a parent of 2 gives 6. Each of the two product columns then becomes
                        ' its factor column times the new total, for example 1.5 × 6 = 9.
                        nuevasUnidades = CInt(coincidencias(0)(AppGlobals.LabelTexts.GetText(741581282)) + unidadesPadre)
                        coincidencias(0)(AppGlobals.MessageTexts.GetText(741581173)) = nuevasUnidades
                        coincidencias(0)(AppGlobals.ErrorTexts.GetText(741581057)) = coincidencias(0)(AppGlobals.MessageTexts.GetText(741581064)) * nuevasUnidades
                        coincidencias(0)(AppGlobals.ErrorTexts.GetText(741581272)) = coincidencias(0)(AppGlobals.MessageTexts.GetText(741581063)) * nuevasUnidades
                        ' AcceptChanges on the table commits every pending edit in tablaC, not
                        ' only this row.
                        tablaC.AcceptChanges()
                    End If

                Next

                ' contador advances once per C parent, after all its children are numbered with
                ' the current value.
                unidadesPadre = 0
                contador += 1
                ' The make-up text is written only when exactly one tablaC row matches. With none
                ' or several, the text is dropped, and filtro2 restarts at 473 for the next
                ' parent.
                lineasResumen = tablaC.Select(AppGlobals.TitleTexts.GetText(741581746) & filtroOrigen1)
                If lineasResumen.Length = 1 Then
                    lineasResumen(0)(AppGlobals.TitleTexts.GetText(741581101)) = filtro2.Trim()
                End If

            Next

            lineasC = tablaC.Select(AppGlobals.CaptionTexts.GetText(741581399))

            For Each lineaC As DataRow In lineasC

                referencia = CStr(lineaC(AppGlobals.ErrorTexts.GetText(741581118)))
                filtroCodigo = CStr(lineaC(AppGlobals.MessageTexts.GetText(741581156)))
                If lineaC(AppGlobals.PromptTexts.GetText(741581291)) IsNot DBNull.Value Then
                    codigoNota = CStr(lineaC(AppGlobals.CaptionTexts.GetText(741581110)))
                Else
                    lineaC(AppGlobals.PromptTexts.GetText(741581291)) = AppStrings.MiscTexts.GetText(741581125)
                End If
                filtro2 = CStr(lineaC(AppStrings.SqlTexts.GetText(741581119)))
                ajuste2 = CBool(lineaC(AppStrings.ConfigTexts.GetText(741581061)))
                ' These are the children of this parent in tablaC, selected by its reference.
                lineasHijas = tablaC.Select(AppStrings.MiscTexts.GetText(741581274) & referencia)
                ' Looks in tablaAgrupada for an identical assembly already placed. It must have
                ' the same code, the same make-up text written at 546, and the same values in the
                ' five further columns of lineaC. Only such candidates go through the
                ' child-by-child comparison in the Else branch.
                lineasExistentes = tablaAgrupada.Select(CStr(AppStrings.ConfigTexts.GetText(741581426) & filtroCodigo _
                         & AppGlobals.LabelTexts.GetText(741581431) & filtro2 _
                         & AppStrings.MiscTexts.GetText(741581176) _
                         & AppStrings.MiscTexts.GetText(741581386) & lineaC(AppStrings.SqlTexts.GetText(741581228)) _
                         & AppGlobals.ErrorTexts.GetText(741581319) & lineaC(AppGlobals.QueryTexts.GetText(741581157)) _
                         & AppGlobals.CaptionTexts.GetText(741581394) & lineaC(AppGlobals.MessageTexts.GetText(741581068)) _
                         & AppStrings.ConfigTexts.GetText(741581401) & lineaC(AppGlobals.LabelTexts.GetText(741581135)) _
                         & AppGlobals.TitleTexts.GetText(741581390) & lineaC(AppStrings.MiscTexts.GetText(741581085))))

                ' No identical assembly exists, so the quantity, amount and cost columns are set
                ' from the counted values before the parent and its children are imported.
                If lineasExistentes.Length = 0 Then
                    lineaC(AppGlobals.QueryTexts.GetText(741581119)) = lineaC(AppGlobals.MessageTexts.GetText(741581173))
                    lineaC(AppGlobals.TitleTexts.GetText(741581107)) = lineaC(AppGlobals.PromptTexts.GetText(741581257)) * lineaC(AppGlobals.ErrorTexts.GetText(741581198))
                    lineaC(AppGlobals.QueryTexts.GetText(741581106)) = lineaC(AppGlobals.MessageTexts.GetText(741581258))
                    lineaC(AppGlobals.TitleTexts.GetText(741581082)) = lineaC(AppGlobals.PromptTexts.GetText(741581263))
                    lineaC(AppGlobals.ErrorTexts.GetText(741581300)) = lineaC(AppGlobals.CaptionTexts.GetText(741581060))
                    lineaC(AppGlobals.MessageTexts.GetText(741581288)) = lineaC(AppGlobals.LabelTexts.GetText(741581112))
                    lineaC(AppGlobals.PromptTexts.GetText(741580843)) = lineaC(AppStrings.SqlTexts.GetText(741581073))
                    conParametricos = False
                    porCara = False
                    porAlto = False
                    porTodo = False
                    textoParametricos = AppGlobals.CaptionTexts.GetText(741581123)

                    For Each lineaHijaC As DataRow In lineasHijas
                        ' Each child is copied into tablaAgrupada before 606 writes the default.
                        ' The copy keeps the null, and only the tablaC row gets the default.
                        tablaAgrupada.ImportRow(lineaHijaC)
                        ' Only the first child with a non-empty parametric value supplies the
                        ' text. Later children are skipped once conParametricos is set. CallByName
                        ' reads the two nested properties late-bound.
                        If Not conParametricos AndAlso lineaHijaC(AppGlobals.TitleTexts.GetText(741581074)) IsNot DBNull.Value AndAlso CallByName(CallByName(lineaHijaC(AppStrings.MiscTexts.GetText(741581111)), AppStrings.ConfigTexts.GetText(741581194), CallType.Get), AppStrings.ConfigTexts.GetText(741581014), CallType.Get) > 0 Then
                            textoParametricos = DataLayer.DL_General.sacarParametricos(CStr(lineaHijaC(AppGlobals.MessageTexts.GetText(741581056))), CBool(lineaHijaC(AppGlobals.LabelTexts.GetText(741581135))), CBool(lineaHijaC(AppStrings.MiscTexts.GetText(741581436))), CBool(lineaHijaC(AppGlobals.ErrorTexts.GetText(741580873))))
                            conParametricos = True
                        End If
                        If lineaHijaC(AppGlobals.CaptionTexts.GetText(741581110)) IsNot DBNull.Value Then
                            If CallByName(CallByName(lineaHijaC(AppGlobals.MessageTexts.GetText(741581270)), AppGlobals.ErrorTexts.GetText(741581289), CallType.Get), AppGlobals.ErrorTexts.GetText(741581286), CallType.Get) > 0 And CallByName(lineaHijaC(AppStrings.MiscTexts.GetText(741581095)), AppStrings.ConfigTexts.GetText(741581194), CallType.Get) <> AppStrings.MiscTexts.GetText(741581142) Then
                                ' porCara and porAlto exclude each other for a single child, with
                                ' porCara tested first. porTodo is tested on its own. All three
                                ' flags accumulate over every child of the parent.
                                If CStr(lineaHijaC(AppGlobals.TitleTexts.GetText(741581310))).Trim().ToUpper().IndexOf(AppGlobals.LabelTexts.GetText(741581305)) >= 0 Then
                                    porCara = True
                                ElseIf CStr(lineaHijaC(AppGlobals.LabelTexts.GetText(741581103))).Trim().ToUpper().IndexOf(AppGlobals.TitleTexts.GetText(741581289)) >= 0 Then
                                    porAlto = True
                                End If
                                If CStr(lineaHijaC(AppGlobals.MessageTexts.GetText(741581270))).Trim().ToUpper().IndexOf(AppStrings.ConfigTexts.GetText(741581309)) >= 0 Then
                                    porTodo = True
                                End If
                            End If
                        Else
                            lineaHijaC(AppStrings.ConfigTexts.GetText(741581119)) = AppGlobals.MessageTexts.GetText(741581149)
                        End If
                    Next

                    If conParametricos Then
                        ' The parametric text is appended once to the parent's column, after a
                        ' separator.
                        lineaC(AppGlobals.LabelTexts.GetText(741581269)) &= AppStrings.ConfigTexts.GetText(741580866) & textoParametricos
                    End If

                    textoTipo = AppGlobals.LabelTexts.GetText(741581126)
                    If porCara Then
                        textoTipo = AppGlobals.CaptionTexts.GetText(741581413)
                        If porTodo Then
                            textoTipo = AppGlobals.PromptTexts.GetText(741581329)
                        End If
                    ElseIf porAlto Then
                        textoTipo = AppGlobals.TitleTexts.GetText(741581383)
                        If porTodo Then
                            textoTipo = AppGlobals.QueryTexts.GetText(741581373)
                        End If
                    ElseIf porTodo Then
                        textoTipo = AppStrings.SqlTexts.GetText(741581395)
                    End If

                    ' The tag is written only when porCara or porTodo is set.
                    If porCara Or porTodo Then
                        lineaC(AppStrings.SqlTexts.GetText(741581077)) &= textoTipo
                        lineaC(AppGlobals.CaptionTexts.GetText(741581110)) = textoTipo
                    End If

                    ' In this branch the parent is imported after its children.
                    tablaAgrupada.ImportRow(lineaC)
                Else
                    ' Holds one slot per child. With no children the array is empty, so no
                    ' difference can be found and the first existing candidate absorbs the parent.
                    posiciones = New String(lineasHijas.Length - 1) {}

                    For j As Integer = 0 To lineasExistentes.Length - 1
                        codigoExistente = CInt(lineasExistentes(j)(AppGlobals.MessageTexts.GetText(741581155)))
                        ' These are the source children of the candidate assembly, selected from
                        ' tablaOrig by its code.
                        lineasCodigo = tablaOrig.Select(AppGlobals.CaptionTexts.GetText(741581175) & codigoExistente)

                        ' Every slot is reset for each candidate before pairing starts.
                        For k As Integer = 0 To posiciones.Length - 1
                            posiciones(k) = AppGlobals.PromptTexts.GetText(741581359)
                        Next

                        For h As Integer = 0 To lineasHijas.Length - 1
                            ' A child pairs with a source child when the first value matches after
                            ' trimming and upper-casing, and the second value matches exactly.
                            valorHija1 = lineasHijas(h)(AppGlobals.CaptionTexts.GetText(741581178)).ToString().Trim().ToUpper()
                            valorHija2 = lineasHijas(h)(AppGlobals.MessageTexts.GetText(741581091)).ToString()

                            For n As Integer = 0 To lineasCodigo.Length - 1
                                valorCodigo1 = lineasCodigo(n)(AppGlobals.CaptionTexts.GetText(741581178)).ToString().Trim().ToUpper()
                                valorCodigo2 = lineasCodigo(n)(AppGlobals.MessageTexts.GetText(741581091)).ToString()
                                If valorHija1 = valorCodigo1 And valorHija2 = valorCodigo2 Then
                                    usado = False
                                    ' usado keeps one source child from being paired with two
                                    ' children.
                                    For q As Integer = 0 To posiciones.Length - 1
                                        If posiciones(q) = CStr(n) Then
                                            usado = True
                                        End If
                                    Next
                                    If Not usado Then
                                        ' Exit For leaves only the n loop. The next child searches
                                        ' again from index 0.
                                        posiciones(h) = CStr(n)
                                        Exit For
                                    End If
                                End If
                                If n = lineasHijas.Length - 1 Then
                                    posiciones(h) = AppGlobals.MessageTexts.GetText(741581439)
                                End If
                            Next
                        Next

                        ' hayDiferencias becomes True at the first slot equal to the text tested
                        ' here, and that ends the loop. Otherwise it ends False.
                        For r As Integer = 0 To posiciones.Length - 1
                            If posiciones(r) = AppStrings.MiscTexts.GetText(741581426) Then
                                hayDiferencias = True
                                Exit For
                            End If
                            hayDiferencias = False
                        Next

                        ' The first candidate without differences absorbs this parent. Its count
                        ' rises by one, its amount is recomputed and copied, and this reference is
                        ' appended. Neither lineaC nor its children are imported in this case.
                        If Not hayDiferencias Then
                            lineasExistentes(j)(AppGlobals.MessageTexts.GetText(741581173)) = lineasExistentes(j)(AppGlobals.MessageTexts.GetText(741581173)) + 1
                            lineasExistentes(j)(AppGlobals.ErrorTexts.GetText(741581057)) = lineasExistentes(j)(AppGlobals.ErrorTexts.GetText(741581083)) * lineasExistentes(j)(AppStrings.SqlTexts.GetText(741581272))
                            lineasExistentes(j)(AppGlobals.ErrorTexts.GetText(741581272)) = lineasExistentes(j)(AppGlobals.ErrorTexts.GetText(741581057))
                            lineasDependientes = tablaAgrupada.Select(CStr(AppGlobals.QueryTexts.GetText(741581518) & lineasExistentes(j)(AppGlobals.QueryTexts.GetText(741581113))))
                            lineasExistentes(j)(AppGlobals.QueryTexts.GetText(741581433)) &= AppStrings.MiscTexts.GetText(741581138) & referencia
                            indiceHija = 0
                            For Each lineaDependiente As DataRow In lineasDependientes
                                ' Rescales each dependent by the candidate's new count: new count
                                ' × the dependent's value ÷ (the candidate's value in that column
                                ' − 1). For example, 3, 4 and 3 give 3 × 4 ÷ 2 = 6. The / here is
                                ' floating-point division.
                                lineaDependiente(AppGlobals.MessageTexts.GetText(741581173)) = lineasExistentes(j)(AppGlobals.MessageTexts.GetText(741581173)) * lineaDependiente(AppGlobals.TitleTexts.GetText(741581183)) / (lineasExistentes(j)(AppGlobals.TitleTexts.GetText(741581183)) - 1)
                                lineaDependiente(AppStrings.ConfigTexts.GetText(741581258)) = lineaDependiente(AppGlobals.TitleTexts.GetText(741581086)) * lineaDependiente(AppStrings.MiscTexts.GetText(741581288))
                                lineaDependiente(AppStrings.SqlTexts.GetText(741581060)) = lineaDependiente(AppGlobals.QueryTexts.GetText(741581156))
                                ' Dependents are paired with this parent's children by position,
                                ' so the nth dependent gets a column of the nth child. More
                                ' dependents than children raises IndexOutOfRangeException, which
                                ' the Catch handles by ending the method.
                                lineaDependiente(AppGlobals.PromptTexts.GetText(741581262)) &= AppGlobals.LabelTexts.GetText(741580932) & lineasHijas(indiceHija)(AppGlobals.LabelTexts.GetText(741581251))
                                indiceHija += 1
                            Next
                            ' Only the first matching candidate is updated.
                            Exit For
                        End If
                    Next

                    ' No candidate matched, so the parent is saved as its own assembly with a
                    ' count of 1 and amounts derived from it. Its children are imported after it.
                    If hayDiferencias Then
                        lineaC(AppGlobals.ErrorTexts.GetText(741581198)) = 1
                        lineaC(AppGlobals.PromptTexts.GetText(741581068)) = 0
                        lineaC(AppGlobals.LabelTexts.GetText(741581112)) = lineaC(AppStrings.MiscTexts.GetText(741581080)) * lineaC(AppStrings.SqlTexts.GetText(741581272))
                        lineaC(AppGlobals.CaptionTexts.GetText(741581272)) = lineaC(AppStrings.ConfigTexts.GetText(741581258))
                        lineaC(AppGlobals.LabelTexts.GetText(741581290)) = lineaC(AppStrings.MiscTexts.GetText(741581080))
                        lineaC(AppStrings.SqlTexts.GetText(741581411)) = lineaC(AppGlobals.QueryTexts.GetText(741581156))
                        lineaC(AppStrings.ConfigTexts.GetText(741581202)) = lineaC(AppGlobals.TitleTexts.GetText(741581107))
                        ' This is the same selection as 564, taken again after the parent's edits.
                        lineasHijas = tablaC.Select(AppStrings.MiscTexts.GetText(741581274) & referencia)
                        tablaAgrupada.ImportRow(lineaC)
                        For Each lineaHijaCero As DataRow In lineasHijas
                            lineaHijaCero(AppGlobals.QueryTexts.GetText(741581119)) = lineaHijaCero(AppGlobals.MessageTexts.GetText(741581173))
                            lineaHijaCero(AppGlobals.TitleTexts.GetText(741581066)) = 0
                            lineaHijaCero(AppGlobals.MessageTexts.GetText(741581064)) = lineaHijaCero(AppGlobals.LabelTexts.GetText(741580891)) * lineaHijaCero(AppGlobals.PromptTexts.GetText(741581113))
                            lineaHijaCero(AppGlobals.ErrorTexts.GetText(741581272)) = lineaHijaCero(AppGlobals.CaptionTexts.GetText(741581163))
                            ' Each child takes a column value from its parent before import, which
                            ' ties the saved child to that parent.
                            lineaHijaCero(AppGlobals.MessageTexts.GetText(741580871)) = lineaC(AppGlobals.LabelTexts.GetText(741581248))
                            ' In this branch children are imported after the parent, the reverse
                            ' of 589.
                            tablaAgrupada.ImportRow(lineaHijaCero)
                        Next
                    End If
                End If
                ' Reset so the next parent starts without differences.
                hayDiferencias = False
            Next

            ' The shared connection is opened only if it is closed, and this method leaves it
            ' open.
            If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                AppGlobals.AppData.gg_cnLanneRix.Open()
            End If

            AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
            ' Both deletes for _budgetId run before any insert, so a new run of Agrupar replaces
            ' the stored header and lines instead of adding to them.
            AppGlobals.AppData.CurrentCommand.CommandText = AppStrings.SqlTexts.GetText(741581438) & CStr(_budgetId)
            AppGlobals.AppData.CurrentCommand.ExecuteNonQuery()
            AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.CaptionTexts.GetText(741580817) & CStr(_budgetId)
            AppGlobals.AppData.CurrentCommand.ExecuteNonQuery()

            ' Rows are saved in tablaAgrupada order: merged parents, then children, then C
            ' assemblies. Within an assembly, children come before the parent in one branch and
            ' after it in the other.
            For Each linea As DataRow In tablaAgrupada.Rows

                codProv = linea(AppGlobals.MessageTexts.GetText(741581162)).ToString()
                idLinea = CInt(linea(AppGlobals.PromptTexts.GetText(741581202)))
                descripcion = linea(AppGlobals.CaptionTexts.GetText(741581178)).ToString()
                udComp = linea(AppGlobals.LabelTexts.GetText(741581279)).ToString()
                udComp_1 = linea(AppStrings.SqlTexts.GetText(741581077)).ToString()
                precioUnitario = linea(AppStrings.ConfigTexts.GetText(741581267)).ToString()
                importe = linea(AppStrings.MiscTexts.GetText(741581170)).ToString()
                coddpComp = linea(AppGlobals.QueryTexts.GetText(741581302)).ToString()
                codDp = linea(AppGlobals.TitleTexts.GetText(741581256)).ToString()
                codprov2 = linea(AppGlobals.ErrorTexts.GetText(741581087)).ToString()
                ' Numeric texts go through cambioSeparadorDec before the insert. CStr(unidades) in
                ' the insert call does not.
                anchocms = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.MessageTexts.GetText(741581152)))))
                anchoML = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.PromptTexts.GetText(741581172)))))
                altoML = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.CaptionTexts.GetText(741581070)))))
                alcms = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.LabelTexts.GetText(741581067)))))
                poreunidades = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppStrings.SqlTexts.GetText(741581291)))))
                dimensionesMM = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppStrings.ConfigTexts.GetText(741581063)))))
                unidades = CInt(linea(AppStrings.MiscTexts.GetText(741581288)))
                unidadesNodo = CInt(linea(AppGlobals.QueryTexts.GetText(741581229)))
                referencia = CStr(linea(AppGlobals.TitleTexts.GetText(741581068)))
                tipoLinea = CInt(linea(AppGlobals.ErrorTexts.GetText(741581217)))
                incluirL = CBool(linea(AppGlobals.MessageTexts.GetText(741581268)))
                IncluirA = CBool(IIf(linea(AppGlobals.PromptTexts.GetText(741581249)) Is DBNull.Value, False, linea(AppStrings.MiscTexts.GetText(741581436))))
                IncluirP = CBool(IIf(linea(AppGlobals.QueryTexts.GetText(741581259)) Is DBNull.Value, False, linea(AppGlobals.CaptionTexts.GetText(741581082))))
                ajuste1 = CBool(IIf(linea(AppGlobals.LabelTexts.GetText(741581272)) Is DBNull.Value, False, linea(AppGlobals.TitleTexts.GetText(741581062))))
                ajuste2 = CBool(IIf(linea(AppGlobals.ErrorTexts.GetText(741581223)) Is DBNull.Value, False, linea(AppStrings.SqlTexts.GetText(741581079))))
                aplica_convenio = CBool(IIf(linea(AppStrings.ConfigTexts.GetText(741581377)) Is DBNull.Value, False, linea(AppGlobals.MessageTexts.GetText(741581227))))
                introCantManual = CBool(IIf(linea(AppGlobals.PromptTexts.GetText(741581289)) Is DBNull.Value, False, linea(AppStrings.MiscTexts.GetText(741581402))))
                udconvenio = CStr(IIf(linea(AppGlobals.QueryTexts.GetText(741581398)) Is DBNull.Value, AppGlobals.MessageTexts.GetText(741581149), linea(AppGlobals.LabelTexts.GetText(741581390))))
                udCoste = CStr(IIf(linea(AppStrings.SqlTexts.GetText(741581184)) Is DBNull.Value, AppGlobals.QueryTexts.GetText(741581135), linea(AppGlobals.MessageTexts.GetText(741581181))))
                decodpMod = CStr(linea(AppGlobals.PromptTexts.GetText(741581175)))
                observaciones1 = CStr(linea(AppGlobals.CaptionTexts.GetText(741581066)))
                observaciones2 = CStr(linea(AppGlobals.LabelTexts.GetText(741581066)))
                importeLinea = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppStrings.SqlTexts.GetText(741581073)))))
                codParametrico = CStr(IIf(linea(AppStrings.ConfigTexts.GetText(741581060)) Is DBNull.Value, AppGlobals.TitleTexts.GetText(741581166), linea(AppGlobals.PromptTexts.GetText(741581068))))
                desparametrico = CStr(IIf(linea(AppGlobals.CaptionTexts.GetText(741581074)) Is DBNull.Value, AppStrings.ConfigTexts.GetText(741581167), linea(AppGlobals.TitleTexts.GetText(741581175))))
                coddpCompAdaptador = CStr(IIf(linea(AppGlobals.ErrorTexts.GetText(741580892)) Is DBNull.Value, AppGlobals.CaptionTexts.GetText(741581166), linea(AppStrings.ConfigTexts.GetText(741580865))))
                costeLinea = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppStrings.MiscTexts.GetText(741581163)))))
                udMedida = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.QueryTexts.GetText(741581282)))))
                precioRedondeado = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.TitleTexts.GetText(741581075)))))
                descuento = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.ErrorTexts.GetText(741581100)))))
                ' A null image becomes Nothing and is passed to the insert as Nothing.
                imagen = CType(IIf(linea(AppGlobals.MessageTexts.GetText(741581073)) Is DBNull.Value, Nothing, linea(AppGlobals.MessageTexts.GetText(741581073))), Byte())
                codsParametrico = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.PromptTexts.GetText(741581208)))))
                ' A blank net price is replaced with a default text instead of going through
                ' cambioSeparadorDec.
                If linea(AppGlobals.CaptionTexts.GetText(741581076)).ToString().Trim().Length = 0 Then
                    PrecioNeto = AppStrings.SqlTexts.GetText(741581131)
                Else
                    PrecioNeto = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.LabelTexts.GetText(741581692)))))
                End If
                codigoFamilia = CStr(IIf(linea(AppStrings.SqlTexts.GetText(741581096)) Is DBNull.Value, AppGlobals.QueryTexts.GetText(741581135), linea(AppGlobals.MessageTexts.GetText(741581079))))
                codAcabado = CStr(linea(AppGlobals.PromptTexts.GetText(741581281)))
                textoFiltro = CStr(linea(AppGlobals.LabelTexts.GetText(741581435)))
                colorAcabado = CStr(linea(AppStrings.SqlTexts.GetText(741581377)))
                material = CStr(linea(AppStrings.ConfigTexts.GetText(741580876)))
                textura = CStr(linea(AppStrings.MiscTexts.GetText(741581290)))
                acabado = CStr(linea(AppGlobals.QueryTexts.GetText(741581268)))
                notas1 = CStr(linea(AppGlobals.TitleTexts.GetText(741581103)))
                notas2 = CStr(linea(AppGlobals.ErrorTexts.GetText(741581439)))
                modelo = CStr(linea(AppGlobals.MessageTexts.GetText(741581066)))
                serie = CStr(linea(AppGlobals.PromptTexts.GetText(741581064)))
                familia = CStr(linea(AppGlobals.CaptionTexts.GetText(741581083)))
                codigoProveedor2 = CStr(IIf(linea(AppGlobals.LabelTexts.GetText(741581058)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581142), linea(AppGlobals.ErrorTexts.GetText(741581088))))
                FiltroTipoTobre = CStr(IIf(linea(AppGlobals.MessageTexts.GetText(741581270)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581126), linea(AppStrings.MiscTexts.GetText(741581095))))
                tipoGrupo = CStr(IIf(linea(AppGlobals.QueryTexts.GetText(741581670)) Is DBNull.Value, AppGlobals.MessageTexts.GetText(741581149), linea(AppGlobals.LabelTexts.GetText(741581428))))
                AplicarPrecioNeto = CBool(IIf(linea(AppStrings.SqlTexts.GetText(741581110)) Is DBNull.Value, False, linea(AppGlobals.ErrorTexts.GetText(741581425))))
                codigoPadre = CStr(linea(AppGlobals.MessageTexts.GetText(741580871)))
                ' A null visibility defaults to True, unlike the flags above, which default to
                ' False.
                esVisible = CBool(IIf(linea(AppGlobals.PromptTexts.GetText(741581402)) Is DBNull.Value, True, linea(AppStrings.MiscTexts.GetText(741581385))))
                mantenerDescripcion = CBool(IIf(linea(AppGlobals.QueryTexts.GetText(741581371)) Is DBNull.Value, False, linea(AppGlobals.CaptionTexts.GetText(741581395))))
                idReferencia = CStr(IIf(linea(AppGlobals.LabelTexts.GetText(741581656)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581125), linea(AppGlobals.ErrorTexts.GetText(741581117))))
                codigoGrupo = CStr(IIf(linea(AppGlobals.MessageTexts.GetText(741581101)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581126), linea(AppStrings.MiscTexts.GetText(741581118))))

                ' A new detail id is fetched for every row before its finishes are saved, so
                ' guardarAcabados and insertarLineasDetalle receive the same id.
                idDetalle = DataLayer.DL_General.getMaxID(AppGlobals.ErrorTexts.GetText(741581152), AppStrings.SqlTexts.GetText(741581154), AppGlobals.AppData.gg_cnLanneRix)

                ' Only type 1 lines save finishes. The returned code replaces the one read from
                ' the row and is passed to the insert.
                If tipoLinea = 1 Then
                    codAcabado = DataLayer.DL_General.guardarAcabados(idDetalle, _budgetId, codProv.Trim(), udComp, decodpMod, observaciones1, observaciones2, anchocms, anchoML, altoML, alcms, poreunidades, dimensionesMM, FiltroTipoTobre, True)
                End If

                DataLayer.DL_General.insertarLineasDetalle(_budgetId, idDetalle, codProv, idLinea, descripcion, udComp, udComp_1, precioUnitario, importe, codDp, codprov2, anchocms, anchoML, altoML, alcms, poreunidades, dimensionesMM, CStr(unidades), unidadesNodo, valorP, valorE, valorM, referencia, tipoLinea, incluirL, IncluirP, IncluirA, ajuste1, ajuste2, aplica_convenio, introCantManual, udconvenio, udCoste, decodpMod, udMedida, importeLinea, codParametrico, desparametrico, costeLinea, codsParametrico, PrecioNeto, precioRedondeado, observaciones1, observaciones2, descuento, codigoFamilia, codAcabado, imagen, textoFiltro, colorAcabado, material, textura, acabado, notas1, notas2, modelo, serie, familia, codigoProveedor2, FiltroTipoTobre, tipoGrupo, codigoPadre, AplicarPrecioNeto, coddpComp, mantenerDescripcion, idReferencia, coddpCompAdaptador, esVisible, codigoGrupo)

                codAcabado = AppGlobals.MessageTexts.GetText(741581149)

            Next

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(AppGlobals.TitleTexts.GetText(741581121) + ex.TargetSite.Name + AppGlobals.PromptTexts.GetText(741581151) + ex.ToString)
        End Try


    End Sub


#End Region

End Class
End Namespace
