' Groups the detail lines held in a DataTable and saves the result as the stored detail of the
' budget identified by _budgetId. Agrupar works in passes. It merges matching top-level lines into
' tablaAgrupada and copies other rows there unchanged. It numbers parent rows and builds tablaC
' from each parent and its component rows. It then compares each tablaC parent with the groups
' already in tablaAgrupada, and either adds it to an existing group or imports it with its
' children. Finally it deletes the stored rows for _budgetId and inserts each row of tablaAgrupada
' through DataLayer.DL_General. Several passes write into the rows of tablaOrig itself, so the
' caller's table is changed too.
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

        Dim aca_asp, aca_comb, aca_pri As Integer
        Dim acabados, alto As String
        Dim cantidad As Integer
        Dim catalogo, compo, cortes, decoentity, des, dto As String
        Dim es_decodata As Boolean
        Dim especial As Boolean = False
        Dim especial_alto As Boolean
        Dim especial_ancho As Boolean = False
        especial_alto = False
        Dim especial_fondo As Boolean = False
        Dim fondo, formula_medicion, funcion_aux, funcion_calcula As String
        Dim idDetalle, id_catalogo As Integer
        Dim id_entidades_deco As String
        Dim id_padre As Integer
        Dim ignora_incremento_especial As Boolean = False
        es_decodata = False
        Dim importe, importe_especial, importe_neto, importe_punto, importeGrupo, importeNetoGrupo, incremento_especial_moneda, largo, medicion As String
        Dim no_actualizar As Boolean
        Dim nombre_catalogo As String
        Dim nuevo_elem_grupo As Boolean
        Dim obs As String
        Dim oculto As Boolean = False
        ' Starting values come from text lookups by number. The first loop reassigns each of these
        ' locals from its row before using it, so these starting values only last when tablaOrig
        ' yields no rows for that loop.
        funcion_aux = AppStrings.ConfigTexts.GetText(741581135)
        funcion_calcula = AppGlobals.TitleTexts.GetText(741581151)
        Dim orden_dls, orden_global, ordenacion_lineas, origalto, origfondo, origlargo, parametros As String
        Dim imagen As Byte()
        Dim plus, posicion, textoPosiciones, precio, precio_maximo, precio_minimo As String
        Dim precioGrupo, punto, ref, refDBF, res, res_especial, res_original, res_parametrico, sim_x, sim_z As String
        Dim style As String = AppGlobals.PromptTexts.GetText(741581147)
        precio = AppGlobals.LabelTexts.GetText(741581137)
        precio_minimo = AppStrings.MiscTexts.GetText(741581142)
        precio_maximo = AppGlobals.ErrorTexts.GetText(741581156)
        importe_neto = AppGlobals.CaptionTexts.GetText(741581166)
        punto = AppStrings.ConfigTexts.GetText(741581167)
        plus = AppGlobals.TitleTexts.GetText(741581166)
        medicion = AppGlobals.PromptTexts.GetText(741581133)
        importe = AppGlobals.QueryTexts.GetText(741581146)
        importe_especial = AppGlobals.MessageTexts.GetText(741581141)
        incremento_especial_moneda = AppGlobals.LabelTexts.GetText(741581137)
        importe_punto = AppStrings.MiscTexts.GetText(741581142)
        acabados = AppGlobals.ErrorTexts.GetText(741581146)
        cortes = AppGlobals.LabelTexts.GetText(741581126)
        parametros = AppStrings.MiscTexts.GetText(741581125)
        formula_medicion = AppGlobals.ErrorTexts.GetText(741581146)
        precioGrupo = AppGlobals.CaptionTexts.GetText(741581166)
        importeGrupo = AppStrings.ConfigTexts.GetText(741581167)
        importeNetoGrupo = AppGlobals.TitleTexts.GetText(741581166)
        orden_global = AppGlobals.PromptTexts.GetText(741581147)
        nombre_catalogo = AppStrings.SqlTexts.GetText(741581131)
        orden_dls = AppGlobals.QueryTexts.GetText(741581146)
        posicion = AppGlobals.MessageTexts.GetText(741581141)
        no_actualizar = False
        textoPosiciones = AppGlobals.MessageTexts.GetText(741581149)
        ordenacion_lineas = AppGlobals.LabelTexts.GetText(741581126)
        nuevo_elem_grupo = True
        Dim tieneRPL As Boolean = False
        compo = AppGlobals.MessageTexts.GetText(741581149)
        id_entidades_deco = AppGlobals.LabelTexts.GetText(741581126)

        Dim tipoLinea As Integer
        Dim unidad As String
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
        Dim importeAnterior, importeNetoAnterior, medicionAnterior As Double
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

        ' Any exception is logged at 814 and handed on, so the caller does not go on as if the
        ' grouping were saved. A failure after the deletes at 726 and 728 leaves the
        ' catalogue with only the rows inserted so far.
        Try
            ' This first selection picks the rows the merge pass works on, using a filter text
            ' from a lookup. Rows it leaves out reach tablaAgrupada only through the later
            ' selections.
            lineasOrigen = tablaOrig.Select(AppStrings.ConfigTexts.GetText(741581752))

            ' Clone copies the columns and constraints of tablaOrig but no rows, so tablaAgrupada
            ' starts empty with a schema that ImportRow can copy into. tablaB and tablaC are
            ' cloned from it later, so all the working tables share that schema.
            tablaAgrupada = tablaOrig.Clone

            For Each lineaPadre As DataRow In lineasOrigen

                ' Values read with a plain CStr, CInt or CBool must not be DBNull, because those
                ' conversions throw and the exception ends the method through the Catch. Columns
                ' that may be empty are read through IIf with a default instead, and .ToString()
                ' accepts DBNull without throwing.
                catalogo = lineaPadre(AppStrings.MiscTexts.GetText(741581180)).ToString()
                id_catalogo = CInt(lineaPadre(AppGlobals.QueryTexts.GetText(741581304)))
                ref = lineaPadre(AppGlobals.TitleTexts.GetText(741581192)).ToString()
                refDBF = lineaPadre(AppGlobals.ErrorTexts.GetText(741581200)).ToString()
                res = lineaPadre(AppGlobals.MessageTexts.GetText(741581154)).ToString()
                res_especial = lineaPadre(AppGlobals.PromptTexts.GetText(741581276)).ToString()
                res_parametrico = lineaPadre(AppGlobals.CaptionTexts.GetText(741581264)).ToString()
                res_original = lineaPadre(AppGlobals.LabelTexts.GetText(741581753)).ToString()
                des = lineaPadre(AppStrings.SqlTexts.GetText(741581168)).ToString()
                obs = lineaPadre(AppStrings.ConfigTexts.GetText(741581750)).ToString()
                alto = CStr(lineaPadre(AppStrings.MiscTexts.GetText(741581169)))
                largo = CStr(lineaPadre(AppGlobals.QueryTexts.GetText(741581177)))
                fondo = CStr(lineaPadre(AppGlobals.TitleTexts.GetText(741581177)))
                origalto = CStr(lineaPadre(AppGlobals.ErrorTexts.GetText(741581410)))
                origlargo = CStr(lineaPadre(AppGlobals.MessageTexts.GetText(741581179)))
                origfondo = CStr(lineaPadre(AppGlobals.PromptTexts.GetText(741581168)))
                cantidad = CInt(lineaPadre(AppGlobals.CaptionTexts.GetText(741581064)))
                id_padre = CInt(lineaPadre(AppGlobals.LabelTexts.GetText(741581287)))
                decoentity = CStr(lineaPadre(AppStrings.SqlTexts.GetText(741581141)))
                tipoLinea = CInt(lineaPadre(AppStrings.ConfigTexts.GetText(741581180)))
                especial = CBool(lineaPadre(AppStrings.MiscTexts.GetText(741581062)))
                especial_alto = CBool(lineaPadre(AppGlobals.QueryTexts.GetText(741581194)))
                especial_ancho = CBool(lineaPadre(AppGlobals.TitleTexts.GetText(741581245)))
                especial_fondo = CBool(lineaPadre(AppGlobals.ErrorTexts.GetText(741580873)))
                ignora_incremento_especial = CBool(lineaPadre(AppGlobals.MessageTexts.GetText(741581739)))
                es_decodata = CBool(lineaPadre(AppGlobals.PromptTexts.GetText(741581744)))
                oculto = CBool(lineaPadre(AppGlobals.CaptionTexts.GetText(741581113)))
                ' IIf evaluates both of its arguments, so the returned column is read even when
                ' the tested one is DBNull. The tested column and the returned column come from
                ' separate lookups, and both must exist in the table.
                funcion_aux = CStr(IIf(lineaPadre(AppGlobals.LabelTexts.GetText(741581390)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581125), lineaPadre(AppGlobals.ErrorTexts.GetText(741581061))))
                funcion_calcula = CStr(IIf(lineaPadre(AppGlobals.MessageTexts.GetText(741581181)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581126), lineaPadre(AppStrings.MiscTexts.GetText(741581119))))
                style = CStr(lineaPadre(AppGlobals.QueryTexts.GetText(741581118)))
                sim_x = CStr(lineaPadre(AppGlobals.TitleTexts.GetText(741581076)))
                sim_z = CStr(lineaPadre(AppGlobals.ErrorTexts.GetText(741581671)))
                ' medicion is rounded by DL_General.redondeo and kept as text. This text is what
                ' the merge adds at 359.
                medicion = CStr(DataLayer.DL_General.redondeo(CDec(CDbl(lineaPadre(AppGlobals.MessageTexts.GetText(741581087)))), -1))
                importe = CStr(lineaPadre(AppStrings.ConfigTexts.GetText(741581258)))
                importe_especial = CStr(IIf(lineaPadre(AppStrings.MiscTexts.GetText(741581081)) Is DBNull.Value, AppGlobals.ErrorTexts.GetText(741581156), lineaPadre(AppGlobals.CaptionTexts.GetText(741581065))))
                incremento_especial_moneda = CStr(IIf(lineaPadre(AppGlobals.LabelTexts.GetText(741581252)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581142), lineaPadre(AppGlobals.ErrorTexts.GetText(741581270))))
                importe_punto = CStr(IIf(lineaPadre(AppGlobals.MessageTexts.GetText(741581256)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581137), lineaPadre(AppStrings.MiscTexts.GetText(741581113))))
                importe_neto = CStr(lineaPadre(AppGlobals.QueryTexts.GetText(741581091)))
                precio = CStr(lineaPadre(AppGlobals.TitleTexts.GetText(741581086)))
                precio_minimo = CStr(lineaPadre(AppGlobals.ErrorTexts.GetText(741581219)))
                precio_maximo = CStr(lineaPadre(AppGlobals.MessageTexts.GetText(741581731)))
                dto = CStr(lineaPadre(AppGlobals.PromptTexts.GetText(741580874)))
                imagen = CType(IIf(lineaPadre(AppGlobals.CaptionTexts.GetText(741581230)) Is DBNull.Value, Nothing, lineaPadre(AppGlobals.CaptionTexts.GetText(741581230))), Byte())
                punto = CStr(IIf(lineaPadre(AppGlobals.LabelTexts.GetText(741581057)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581125), lineaPadre(AppGlobals.ErrorTexts.GetText(741581304))))
                plus = CStr(IIf(lineaPadre(AppGlobals.MessageTexts.GetText(741581075)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581126), lineaPadre(AppStrings.MiscTexts.GetText(741581060))))
                unidad = CStr(IIf(lineaPadre(AppGlobals.QueryTexts.GetText(741581236)) Is DBNull.Value, AppGlobals.MessageTexts.GetText(741581149), lineaPadre(AppGlobals.LabelTexts.GetText(741581211))))
                acabados = CStr(lineaPadre(AppStrings.SqlTexts.GetText(741581308)))
                parametros = CStr(lineaPadre(AppStrings.MiscTexts.GetText(741581111)))
                formula_medicion = CStr(lineaPadre(AppGlobals.QueryTexts.GetText(741581223)))
                precioGrupo = CStr(lineaPadre(AppGlobals.TitleTexts.GetText(741581260)))
                importeGrupo = CStr(lineaPadre(AppGlobals.ErrorTexts.GetText(741581274)))
                importeNetoGrupo = CStr(lineaPadre(AppGlobals.MessageTexts.GetText(741581102)))
                orden_global = CStr(lineaPadre(AppGlobals.PromptTexts.GetText(741581078)))
                nombre_catalogo = CStr(lineaPadre(AppGlobals.CaptionTexts.GetText(741581092)))
                orden_dls = CStr(lineaPadre(AppGlobals.LabelTexts.GetText(741581229)))
                posicion = CStr(IIf(lineaPadre(AppStrings.SqlTexts.GetText(741581108)) Is DBNull.Value, AppGlobals.QueryTexts.GetText(741581146), lineaPadre(AppGlobals.MessageTexts.GetText(741581203))))
                cortes = CStr(IIf(lineaPadre(AppGlobals.PromptTexts.GetText(741581291)) Is DBNull.Value, AppStrings.SqlTexts.GetText(741581131), lineaPadre(AppGlobals.QueryTexts.GetText(741581260))))
                textoPosiciones = CStr(IIf(lineaPadre(AppGlobals.TitleTexts.GetText(741581101)) Is DBNull.Value, AppGlobals.PromptTexts.GetText(741581147), lineaPadre(AppStrings.SqlTexts.GetText(741581119))))
                ordenacion_lineas = CStr(IIf(lineaPadre(AppStrings.ConfigTexts.GetText(741581252)) Is DBNull.Value, AppGlobals.TitleTexts.GetText(741581151), lineaPadre(AppGlobals.PromptTexts.GetText(741581309))))
                nuevo_elem_grupo = CBool(lineaPadre(AppGlobals.CaptionTexts.GetText(741581298)))
                oculto = CBool(lineaPadre(AppGlobals.LabelTexts.GetText(741581209)))
                tieneRPL = CBool(IIf(lineaPadre(AppStrings.SqlTexts.GetText(741581110)) Is DBNull.Value, False, lineaPadre(AppGlobals.ErrorTexts.GetText(741581425))))
                no_actualizar = CBool(IIf(lineaPadre(AppGlobals.MessageTexts.GetText(741581754)) Is DBNull.Value, False, lineaPadre(AppStrings.ConfigTexts.GetText(741581302))))
                compo = CStr(IIf(lineaPadre(AppStrings.MiscTexts.GetText(741581212)) Is DBNull.Value, AppGlobals.ErrorTexts.GetText(741581146), lineaPadre(AppGlobals.CaptionTexts.GetText(741580869))))
                id_entidades_deco = CStr(IIf(lineaPadre(AppGlobals.LabelTexts.GetText(741581285)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581125), lineaPadre(AppGlobals.ErrorTexts.GetText(741581327))))

                ' A type 0 line always takes a fixed precio, whatever was read at 157.
                If tipoLinea = 0 Then
                    precio = AppGlobals.QueryTexts.GetText(741581413)
                End If

                ' The three flags are reset for each row so that a tag from the previous line
                ' cannot carry into this one.
                aplicar_convenio = False
                aplicar_ajuste2 = False
                AplicaAjuste1 = False

                ' Empty or blank cortes text, or text equal to the default, leaves all three flags
                ' False, so no tag is added.
                If cortes.Trim.Length > 0 And Not (cortes.Trim = AppGlobals.ErrorTexts.GetText(741581156)) Then
                    ' The convenio and ajuste2 searches exclude each other, and the first wins
                    ' when cortes contains both texts. The ajuste1 search runs on its own. IndexOf
                    ' is case-sensitive against the upper-cased cortes. For example, cortes
                    ' containing both the convenio and ajuste1 texts sets aplicar_convenio and
                    ' AplicaAjuste1 and leaves aplicar_ajuste2 False.
                    If cortes.ToUpper.IndexOf(AppGlobals.CaptionTexts.GetText(741581306)) >= 0 Then
                        aplicar_convenio = True
                    ElseIf cortes.ToUpper.IndexOf(AppGlobals.QueryTexts.GetText(741581408)) >= 0 Then
                        aplicar_ajuste2 = True
                    End If

                    If cortes.ToUpper.IndexOf(AppStrings.SqlTexts.GetText(741581311)) >= 0 Then
                        AplicaAjuste1 = True
                    End If
                End If

                'Evita que se agrupen finalizaciones con dimensiones diferentes
                textoParametrico = AppGlobals.TitleTexts.GetText(741581151)
                ' Each of the five flag combinations that can arise picks its own tag text:
                ' convenio alone, convenio with ajuste1, ajuste2 alone, ajuste2 with ajuste1, and
                ' ajuste1 alone. With no flag set, the tag keeps the starting text assigned just
                ' above.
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

                If Not no_actualizar AndAlso textoParametrico.Trim.Length > 0 Then
                    ' The tag is appended in the tablaOrig row itself. AcceptChanges commits the
                    ' edit so the row is not left pending, and res is re-read from the
                    ' changed row.
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581104)) = lineaPadre(AppStrings.SqlTexts.GetText(741581265)) & textoParametrico
                    lineaPadre.AcceptChanges()
                    ' res is re-read from the edited row, so the write-back in the tagged branch
                    ' below stores the value with the tag included.
                    res = CStr(lineaPadre(AppGlobals.LabelTexts.GetText(741581086)))
                End If

                ' Whether a line may merge depends only on the trimmed tag. A blank tag sends the
                ' line through the key search, and any other tag skips it, so each tagged line is
                ' imported as its own row.
                If textoParametrico.Trim.Length = 0 Then

                    ' Only res and res_especial have single quotes doubled before they go into the
                    ' filter. The other values, parametros included, are concatenated as they are,
                    ' so their text becomes part of the Select expression. The search runs against
                    ' tablaAgrupada, so a line is compared only with rows already imported or
                    ' merged in this pass.
                    If parametros.Length > 0 Then
                        ' The merge key includes parametros only when it is non-empty. Booleans
                        ' go into the expression as True or False text. ignora_incremento_especial, es_decodata,
                        ' cantidad and the amounts are not in the key, so lines that differ only there
                        ' are merged, and the first row's values for those columns are kept.
                        lineasAgrupadas = tablaAgrupada.Select(AppGlobals.PromptTexts.GetText(741581400) & catalogo _
                                 & AppStrings.MiscTexts.GetText(741581736) & ref _
                                 & AppGlobals.PromptTexts.GetText(741581401) & Replace(res, "'", "''") _
                                 & AppStrings.MiscTexts.GetText(741581388) & alto _
                                 & AppGlobals.PromptTexts.GetText(741581211) & largo _
                                 & AppStrings.SqlTexts.GetText(741581731) & fondo _
                                 & AppGlobals.QueryTexts.GetText(741581435) & style _
                                 & AppGlobals.MessageTexts.GetText(741581746) & sim_x _
                                 & AppGlobals.LabelTexts.GetText(741581114) & sim_z _
                                 & AppStrings.MiscTexts.GetText(741581386) & Replace(res_especial, "'", "''") _
                                 & AppGlobals.ErrorTexts.GetText(741581319) & especial _
                                 & AppGlobals.QueryTexts.GetText(741581430) & especial_alto _
                                 & AppStrings.ConfigTexts.GetText(741581401) & especial_ancho _
                                 & AppGlobals.LabelTexts.GetText(741581403) & especial_fondo _
                                 & AppGlobals.PromptTexts.GetText(741581394) & parametros _
                                 & AppStrings.SqlTexts.GetText(741581145))
                    Else
                        ' The short key does not test parametros. An existing group whose
                        ' parametros is not empty can therefore absorb a line whose parametros is
                        ' empty, if all the other key fields agree.
                        lineasAgrupadas = tablaAgrupada.Select(AppStrings.ConfigTexts.GetText(741581731) & catalogo _
                                 & AppGlobals.MessageTexts.GetText(741581747) & ref _
                                 & AppStrings.ConfigTexts.GetText(741581399) & Replace(res, "'", "''") _
                                 & AppGlobals.MessageTexts.GetText(741581744) & alto _
                                 & AppStrings.ConfigTexts.GetText(741581259) & largo _
                                 & AppGlobals.TitleTexts.GetText(741581718) & fondo _
                                 & AppGlobals.PromptTexts.GetText(741581393) & style _
                                 & AppStrings.SqlTexts.GetText(741581260) & sim_x _
                                 & AppGlobals.QueryTexts.GetText(741581427) & sim_z _
                                 & AppGlobals.MessageTexts.GetText(741581390) & Replace(res_especial, "'", "''") _
                                 & AppGlobals.LabelTexts.GetText(741581401) & especial _
                                 & AppGlobals.PromptTexts.GetText(741581422) & especial_alto _
                                 & AppGlobals.ErrorTexts.GetText(741581314) & especial_ancho _
                                 & AppGlobals.QueryTexts.GetText(741581424) & especial_fondo)
                    End If


                    ' No match means this is the first line of its group. The locals, including
                    ' the values replaced by defaults or by the type 0 precio, are written back
                    ' into lineaPadre through the write lookups. A copy is then imported, and
                    ' later lines merge into that copy.
                    If lineasAgrupadas.Length = 0 Then

                        lineaPadre(AppGlobals.LabelTexts.GetText(741581249)) = id_catalogo
                        lineaPadre(AppStrings.SqlTexts.GetText(741581239)) = catalogo
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581248)) = ref
                        lineaPadre(AppStrings.MiscTexts.GetText(741581182)) = refDBF
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581183)) = res
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581156)) = res_especial
                        lineaPadre(AppStrings.SqlTexts.GetText(741581169)) = res_parametrico
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581093)) = res_original
                        lineaPadre(AppStrings.MiscTexts.GetText(741581179)) = des
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581168)) = obs
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581178)) = alto
                        lineaPadre(AppStrings.SqlTexts.GetText(741581229)) = largo
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581182)) = fondo
                        lineaPadre(AppStrings.MiscTexts.GetText(741581187)) = origalto
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581068)) = origlargo
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581266)) = origfondo
                        lineaPadre(AppStrings.SqlTexts.GetText(741581272)) = cantidad
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581290)) = id_padre
                        lineaPadre(AppStrings.MiscTexts.GetText(741581066)) = aca_pri
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581717)) = aca_asp
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581168)) = aca_comb
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581305)) = decoentity
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581136)) = tipoLinea
                        lineaPadre(AppGlobals.ErrorTexts.GetText(741581260)) = especial
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581065)) = especial_ancho
                        lineaPadre(AppGlobals.PromptTexts.GetText(741581249)) = especial_alto
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581267)) = especial_fondo
                        lineaPadre(AppGlobals.LabelTexts.GetText(741581276)) = ignora_incremento_especial
                        lineaPadre(AppStrings.SqlTexts.GetText(741581755)) = es_decodata
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581111)) = oculto
                        lineaPadre(AppStrings.MiscTexts.GetText(741581068)) = funcion_aux
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581280)) = funcion_calcula
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581057)) = style
                        lineaPadre(AppStrings.SqlTexts.GetText(741581103)) = precio
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581064)) = importe
                        lineaPadre(AppStrings.MiscTexts.GetText(741581081)) = importe_especial
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581074)) = incremento_especial_moneda
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581168)) = importe_punto
                        lineaPadre(AppStrings.SqlTexts.GetText(741581060)) = importe_neto
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581169)) = punto
                        lineaPadre(AppStrings.MiscTexts.GetText(741581060)) = plus
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581102)) = medicion
                        lineaPadre(AppGlobals.TitleTexts.GetText(741581076)) = sim_x
                        lineaPadre(AppStrings.SqlTexts.GetText(741581072)) = sim_z
                        lineaPadre(AppGlobals.MessageTexts.GetText(741581083)) = dto
                        lineaPadre(AppStrings.MiscTexts.GetText(741581259)) = unidad
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581099)) = acabados
                        lineaPadre(AppGlobals.ErrorTexts.GetText(741581303)) = parametros
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581397)) = formula_medicion
                        lineaPadre(AppGlobals.PromptTexts.GetText(741581210)) = precioGrupo
                        lineaPadre(AppGlobals.QueryTexts.GetText(741581325)) = importeGrupo
                        lineaPadre(AppGlobals.LabelTexts.GetText(741581288)) = importeNetoGrupo
                        lineaPadre(AppGlobals.ErrorTexts.GetText(741581219)) = precio_minimo
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581084)) = precio_maximo
                        lineaPadre(AppGlobals.PromptTexts.GetText(741581078)) = orden_global
                        lineaPadre(AppGlobals.QueryTexts.GetText(741581205)) = nombre_catalogo
                        lineaPadre(AppGlobals.LabelTexts.GetText(741581229)) = orden_dls
                        lineaPadre(AppGlobals.ErrorTexts.GetText(741581088)) = posicion
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581119)) = cortes
                        lineaPadre(AppGlobals.PromptTexts.GetText(741581222)) = textoPosiciones
                        lineaPadre(AppGlobals.QueryTexts.GetText(741581200)) = ordenacion_lineas
                        lineaPadre(AppGlobals.LabelTexts.GetText(741581397)) = nuevo_elem_grupo
                        lineaPadre(AppStrings.SqlTexts.GetText(741581645)) = oculto
                        lineaPadre(AppStrings.ConfigTexts.GetText(741581682)) = tieneRPL
                        lineaPadre(AppStrings.MiscTexts.GetText(741581212)) = compo
                        lineaPadre(AppGlobals.CaptionTexts.GetText(741581088)) = id_entidades_deco

                        ' ImportRow adds a copy carrying the row's values and state. Later merges
                        ' change only the copy in tablaAgrupada, and lineaPadre in tablaOrig keeps
                        ' the values written just above.
                        tablaAgrupada.ImportRow(lineaPadre)

                    Else

                        ' Only lineasAgrupadas(0) is updated, even if the key matches several
                        ' rows. BeginEdit holds the changes as a proposed version until
                        ' AcceptChanges below ends the edit and commits them.
                        lineasAgrupadas(0).BeginEdit()

                        ' cantidad, importe, importe_neto and medicion are summed. For example, 3 + 2
                        ' units give 5 and amounts 10.5 + 7 give 17.5. CDbl parses importe,
                        ' importe_neto and medicion with the current culture.
                        sumaUnidades = cantidad + CInt(lineasAgrupadas(0)(AppGlobals.PromptTexts.GetText(741581113)))

                        ' The previous totals are read back as Double from the group row, so a
                        ' DBNull there makes CDbl throw.
                        importeAnterior = CDbl(lineasAgrupadas(0)(AppGlobals.ErrorTexts.GetText(741581057)))

                        importeNetoAnterior = CDbl(lineasAgrupadas(0)(AppGlobals.TitleTexts.GetText(741581082)))

                        medicionAnterior = CDbl(lineasAgrupadas(0)(AppGlobals.QueryTexts.GetText(741581303)))

                        lineasAgrupadas(0)(AppStrings.MiscTexts.GetText(741581288)) = sumaUnidades

                        ' For example, a group row holding importe 10.5 and a line with importe 7
                        ' store 17.5. The Double sum is assigned into the column, which converts
                        ' it to the column's own type.
                        lineasAgrupadas(0)(AppStrings.ConfigTexts.GetText(741581258)) = importeAnterior + CDbl(importe)

                        ' importe_especial, incremento_especial_moneda and importe_punto are
                        ' overwritten, so the last merged line's values win.
                        lineasAgrupadas(0)(AppStrings.MiscTexts.GetText(741581081)) = importe_especial

                        lineasAgrupadas(0)(AppGlobals.MessageTexts.GetText(741581076)) = incremento_especial_moneda

                        lineasAgrupadas(0)(AppStrings.SqlTexts.GetText(741581086)) = importe_punto

                        lineasAgrupadas(0)(AppGlobals.TitleTexts.GetText(741581082)) = importeNetoAnterior + CDbl(importe_neto)

                        ' medicion was rounded when each line was read, so rounded per-line values
                        ' are summed and the total itself is not rounded again.
                        lineasAgrupadas(0)(AppGlobals.ErrorTexts.GetText(741581302)) = medicionAnterior + CDbl(medicion)

                        ' The decoentity of every merged line is appended to the first row's
                        ' decoentity, each with a separator.
                        lineasAgrupadas(0)(AppGlobals.CaptionTexts.GetText(741581088)) &= AppGlobals.PromptTexts.GetText(741580909) & decoentity

                        ' AcceptChanges ends the edit begun above and marks the group row
                        ' Unchanged.
                        lineasAgrupadas(0).AcceptChanges()

                    End If

                Else
                    ' A tagged line is written back and imported without a key search, so two
                    ' tagged lines with identical fields stay separate rows. This write-back has
                    ' its own list of column assignments, so a column added to the write-back
                    ' above must be added here as well.
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581249)) = id_catalogo
                    lineaPadre(AppStrings.SqlTexts.GetText(741581239)) = catalogo
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581248)) = ref
                    lineaPadre(AppStrings.MiscTexts.GetText(741581182)) = refDBF
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581183)) = res
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581156)) = res_especial
                    lineaPadre(AppStrings.SqlTexts.GetText(741581169)) = res_parametrico
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581093)) = res_original
                    lineaPadre(AppStrings.MiscTexts.GetText(741581179)) = des
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581168)) = obs
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581178)) = alto
                    lineaPadre(AppStrings.SqlTexts.GetText(741581229)) = largo
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581182)) = fondo
                    lineaPadre(AppStrings.MiscTexts.GetText(741581187)) = origalto
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581068)) = origlargo
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581266)) = origfondo
                    lineaPadre(AppStrings.SqlTexts.GetText(741581272)) = cantidad
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581290)) = id_padre
                    lineaPadre(AppStrings.MiscTexts.GetText(741581066)) = aca_pri
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581717)) = aca_asp
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581168)) = aca_comb
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581305)) = decoentity
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581136)) = tipoLinea
                    lineaPadre(AppGlobals.ErrorTexts.GetText(741581260)) = especial
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581065)) = especial_ancho
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581249)) = especial_alto
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581267)) = especial_fondo
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581276)) = ignora_incremento_especial
                    lineaPadre(AppStrings.SqlTexts.GetText(741581755)) = es_decodata
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581111)) = oculto
                    lineaPadre(AppStrings.MiscTexts.GetText(741581068)) = funcion_aux
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581280)) = funcion_calcula
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581057)) = style
                    lineaPadre(AppStrings.SqlTexts.GetText(741581103)) = precio
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581064)) = importe
                    lineaPadre(AppStrings.MiscTexts.GetText(741581081)) = importe_especial
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581074)) = incremento_especial_moneda
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581168)) = importe_punto
                    lineaPadre(AppStrings.SqlTexts.GetText(741581060)) = importe_neto
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581169)) = punto
                    lineaPadre(AppStrings.MiscTexts.GetText(741581060)) = plus
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581102)) = medicion
                    lineaPadre(AppGlobals.TitleTexts.GetText(741581076)) = sim_x
                    lineaPadre(AppStrings.SqlTexts.GetText(741581072)) = sim_z
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581083)) = dto
                    lineaPadre(AppStrings.MiscTexts.GetText(741581259)) = unidad
                    lineaPadre(AppGlobals.CaptionTexts.GetText(741581099)) = acabados
                    lineaPadre(AppGlobals.ErrorTexts.GetText(741581303)) = parametros
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581397)) = formula_medicion
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581210)) = precioGrupo
                    lineaPadre(AppGlobals.QueryTexts.GetText(741581325)) = importeGrupo
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581288)) = importeNetoGrupo
                    lineaPadre(AppGlobals.ErrorTexts.GetText(741581219)) = precio_minimo
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581084)) = precio_maximo
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581078)) = orden_global
                    lineaPadre(AppGlobals.QueryTexts.GetText(741581205)) = nombre_catalogo
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581229)) = orden_dls
                    lineaPadre(AppGlobals.ErrorTexts.GetText(741581088)) = posicion
                    lineaPadre(AppStrings.ConfigTexts.GetText(741581119)) = cortes
                    lineaPadre(AppGlobals.PromptTexts.GetText(741581222)) = textoPosiciones
                    lineaPadre(AppGlobals.QueryTexts.GetText(741581200)) = ordenacion_lineas
                    lineaPadre(AppGlobals.LabelTexts.GetText(741581397)) = nuevo_elem_grupo
                    lineaPadre(AppStrings.SqlTexts.GetText(741581259)) = compo
                    lineaPadre(AppGlobals.MessageTexts.GetText(741581101)) = decoentity

                    ' The copy imported here skips the key search itself, but a later untagged
                    ' line can still match it when its key columns agree.
                    tablaAgrupada.ImportRow(lineaPadre)

                End If

            Next
            ' Rows picked by this second filter are copied as they stand, after every first-pass
            ' row, and skip both the merge and the write-back. A row that satisfies both filters
            ' is imported twice.
            lineasOrigen = tablaOrig.Select(AppGlobals.PromptTexts.GetText(741581439))

            For Each lineaHija As DataRow In lineasOrigen

                tablaAgrupada.ImportRow(lineaHija)

            Next

            ' hayDiferencias starts False and is reset after each tablaC parent. filtroCodigo and
            ' codigoNota get starting texts here and are reassigned for each tablaC parent.
            hayDiferencias = False
            filtroCodigo = AppGlobals.QueryTexts.GetText(741581135)
            codigoNota = AppGlobals.MessageTexts.GetText(741581149)

            ' tablaC and tablaB take tablaAgrupada's schema, which is that of tablaOrig, and start
            ' empty.
            tablaC = tablaAgrupada.Clone

            tablaB = tablaAgrupada.Clone

            'Agrupar PADRE B.
            padreB = tablaOrig.Select(AppStrings.SqlTexts.GetText(741581747))

            ' contador numbers the B parents and then carries on into the component parents below
            ' without a reset. For example, with two B rows those get 001 and 002, and the first
            ' component parent gets 003.
            contador = 1

            For Each lineaB As DataRow In padreB
                ' The numbered value is written into the tablaOrig row before ImportRow copies it,
                ' so tablaOrig keeps it too. PadLeft pads to three digits, turning 7 into 007, and
                ' from 1000 on the number keeps all its digits.
                lineaB(AppGlobals.PromptTexts.GetText(741581078)) = lineaB(AppStrings.SqlTexts.GetText(741581177)) & AppStrings.SqlTexts.GetText(741581196) & CStr(contador).PadLeft(3, "0"c)
                contador += 1

                tablaB.ImportRow(lineaB)

            Next

            padresC = tablaOrig.Select(AppGlobals.ErrorTexts.GetText(741581337))
            filtro2 = AppGlobals.QueryTexts.GetText(741581135)

            For Each lineaComp As DataRow In padresC

                ' filtroOrigen1 keeps a value of this parent so that its row in tablaC can be
                ' found again once its components are done. filtro2 is reset here to collect the
                ' component values for this parent only.
                filtroOrigen1 = CStr(lineaComp(AppGlobals.ErrorTexts.GetText(741581118)))
                filtro2 = AppGlobals.CaptionTexts.GetText(741581123)
                ' unidadesPadre is read before the row is copied and serves as the divisor for
                ' each component's repeat count below.
                unidadesPadre = CInt(lineaComp(AppGlobals.LabelTexts.GetText(741581282)))
                lineaComp(AppStrings.SqlTexts.GetText(741581091)) = lineaComp(AppGlobals.QueryTexts.GetText(741581088)) & AppGlobals.QueryTexts.GetText(741581010) & CStr(contador).PadLeft(3, "0"c)
                ' The parent goes into tablaC before its components. It takes the current
                ' contador, and the summary lookup after the component loop can find it there.
                tablaC.ImportRow(lineaComp)
                cont = 1

                ' The components are the tablaOrig rows matching a filter built from one column of
                ' this parent, ordered by the sort text in the second argument. That order decides
                ' which component is numbered first and which child a later duplicate is merged
                ' into.
                fila = tablaOrig.Select(CStr(AppGlobals.ErrorTexts.GetText(741581299) & lineaComp(AppGlobals.CaptionTexts.GetText(741581305)) & AppGlobals.QueryTexts.GetText(741581214)), AppGlobals.CaptionTexts.GetText(741581382))

                For Each lineaAgrupacion As DataRow In fila

                    catalogo = lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581060)).ToString()
                    id_catalogo = CInt(lineaAgrupacion(AppGlobals.MessageTexts.GetText(741581180)))
                    ref = lineaAgrupacion(AppGlobals.PromptTexts.GetText(741581251)).ToString()
                    refDBF = lineaAgrupacion(AppGlobals.CaptionTexts.GetText(741581179)).ToString()
                    res = lineaAgrupacion(AppGlobals.LabelTexts.GetText(741581086)).ToString()
                    res_especial = lineaAgrupacion(AppStrings.SqlTexts.GetText(741581228)).ToString()
                    res_parametrico = lineaAgrupacion(AppStrings.ConfigTexts.GetText(741581245)).ToString()
                    res_original = lineaAgrupacion(AppStrings.MiscTexts.GetText(741581082)).ToString()
                    des = lineaAgrupacion(AppGlobals.QueryTexts.GetText(741580892)).ToString()
                    obs = lineaAgrupacion(AppGlobals.TitleTexts.GetText(741581230)).ToString()
                    alto = CStr(lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581290)))
                    largo = CStr(lineaAgrupacion(AppGlobals.MessageTexts.GetText(741581275)))
                    fondo = CStr(lineaAgrupacion(AppGlobals.PromptTexts.GetText(741581269)))
                    origalto = CStr(lineaAgrupacion(AppGlobals.CaptionTexts.GetText(741581291)))
                    origlargo = CStr(lineaAgrupacion(AppGlobals.LabelTexts.GetText(741581268)))
                    origfondo = CStr(lineaAgrupacion(AppStrings.SqlTexts.GetText(741581290)))
                    cantidad = CInt(lineaAgrupacion(AppStrings.ConfigTexts.GetText(741581254)))
                    id_padre = CInt(lineaAgrupacion(AppStrings.MiscTexts.GetText(741581067)))
                    decoentity = CStr(lineaAgrupacion(AppGlobals.QueryTexts.GetText(741581113)))
                    tipoLinea = CInt(lineaAgrupacion(AppGlobals.TitleTexts.GetText(741581136)))
                    especial = CBool(lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581260)))
                    style = CStr(lineaAgrupacion(AppGlobals.MessageTexts.GetText(741581058)))
                    ' textoPosiciones is part of the tablaC match key below, so components that
                    ' differ only there are kept apart.
                    textoPosiciones = CStr(IIf(lineaAgrupacion(AppGlobals.PromptTexts.GetText(741581222)) Is DBNull.Value, AppStrings.SqlTexts.GetText(741581131), lineaAgrupacion(AppGlobals.QueryTexts.GetText(741581670))))

                    vecesRepetir = 1
                    ' vecesRepetir is cantidad divided by unidadesPadre, rounded by CInt to the
                    ' nearest integer with halves going to the even number: 6 and 2 give 3, 5 and
                    ' 2 give 2, and 7 and 2 give 4. A cantidad of 0 gives 0 and no repeat. An
                    ' unidadesPadre of 0 makes the quotient infinite or not a number, so CInt
                    ' throws and the Catch is reached.
                    vecesRepetir = CInt(1 * cantidad / unidadesPadre)

                    ' Each repeat appends a value of the component and a separator to filtro2, so
                    ' a component counted three times appears three times in the text this parent
                    ' later receives.
                    For i As Integer = 0 To vecesRepetir - 1
                        filtro2 &= lineaAgrupacion(AppStrings.ConfigTexts.GetText(741581078)) & AppStrings.ConfigTexts.GetText(741581088)
                    Next

                    ' When the tested column is DBNull, it is filled with a default in the
                    ' tablaOrig row and cortes keeps whatever it held from the previous component.
                    ' Otherwise cortes is read from another column.
                    If lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581113)) IsNot DBNull.Value Then
                        cortes = CStr(lineaAgrupacion(AppGlobals.MessageTexts.GetText(741581270)))
                    Else
                        lineaAgrupacion(AppGlobals.ErrorTexts.GetText(741581113)) = AppStrings.SqlTexts.GetText(741581131)
                    End If

                    ' Looks in tablaC for a child with the same id_padre, catalogo, ref,
                    ' res and textoPosiciones.
                    coincidencias = tablaC.Select(AppGlobals.MessageTexts.GetText(741581294) & id_padre _
                             & AppGlobals.MessageTexts.GetText(741581395) & catalogo _
                             & AppStrings.ConfigTexts.GetText(741581206) & ref _
                             & AppGlobals.MessageTexts.GetText(741581116) & Replace(res, "'", "''") _
                             & AppStrings.ConfigTexts.GetText(741581434) & textoPosiciones _
                             & AppGlobals.TitleTexts.GetText(741581257))

                    ' A component with no match becomes a new child in tablaC. Its code is built
                    ' from a parent column, contador and cont, each number padded to three digits,
                    ' so contador 3 and cont 2 give the parts 003 and 002 joined by separators.
                    ' cont rises only when a child is added, so merged components do not use up a
                    ' number.
                    If coincidencias.Length = 0 Then
                        sufijo = CStr(cont).PadLeft(3, "0"c)
                        lineaAgrupacion(AppStrings.MiscTexts.GetText(741581110)) = lineaComp(AppGlobals.ErrorTexts.GetText(741581036)) & AppGlobals.ErrorTexts.GetText(741581141) & CStr(contador).PadLeft(3, "0"c) & AppGlobals.ErrorTexts.GetText(741581141) & sufijo
                        cont += 1
                        tablaC.ImportRow(lineaAgrupacion)
                    Else
                        ' A matching child gets a value read from one of its columns plus
                        ' unidadesPadre, not the component's cantidad, stored in another column.
                        ' For example, 2 plus an unidadesPadre of 3 gives 5, and two amount
                        ' columns then become other columns times 5. tablaC.AcceptChanges commits
                        ' every pending change in tablaC, not only this row.
                        nuevasUnidades = CInt(coincidencias(0)(AppGlobals.LabelTexts.GetText(741581282)) + unidadesPadre)
                        coincidencias(0)(AppGlobals.MessageTexts.GetText(741581173)) = nuevasUnidades
                        coincidencias(0)(AppGlobals.ErrorTexts.GetText(741581057)) = coincidencias(0)(AppGlobals.MessageTexts.GetText(741581064)) * nuevasUnidades
                        coincidencias(0)(AppGlobals.ErrorTexts.GetText(741581272)) = coincidencias(0)(AppGlobals.MessageTexts.GetText(741581063)) * nuevasUnidades
                        tablaC.AcceptChanges()
                    End If

                Next

                ' unidadesPadre is cleared and contador advanced so that the next parent gets the
                ' next number.
                unidadesPadre = 0
                contador += 1
                ' The collected filtro2 text is stored only when the lookup in tablaC finds
                ' exactly one row. With no match or several matches, nothing is written and the
                ' text is dropped when the next parent resets filtro2.
                lineasResumen = tablaC.Select(AppGlobals.TitleTexts.GetText(741581746) & filtroOrigen1)
                If lineasResumen.Length = 1 Then
                    lineasResumen(0)(AppGlobals.TitleTexts.GetText(741581101)) = filtro2.Trim()
                End If

            Next

            ' The third pass walks the tablaC rows picked by this filter. For each one, with the
            ' children selected by its decoentity, it decides whether the row joins a group
            ' already in tablaAgrupada or becomes a new one.
            lineasC = tablaC.Select(AppGlobals.CaptionTexts.GetText(741581399))

            For Each lineaC As DataRow In lineasC

                ' filtroCodigo and filtro2 come from this row, and together with five more of its
                ' columns they form the search for an equal group in tablaAgrupada.
                decoentity = CStr(lineaC(AppGlobals.ErrorTexts.GetText(741581118)))
                filtroCodigo = CStr(lineaC(AppGlobals.MessageTexts.GetText(741581156)))
                ' A DBNull in the tested column is replaced with a default in the tablaC row, and
                ' codigoNota then keeps the value from the previous row.
                If lineaC(AppGlobals.PromptTexts.GetText(741581291)) IsNot DBNull.Value Then
                    codigoNota = CStr(lineaC(AppGlobals.CaptionTexts.GetText(741581110)))
                Else
                    lineaC(AppGlobals.PromptTexts.GetText(741581291)) = AppStrings.MiscTexts.GetText(741581125)
                End If
                filtro2 = CStr(lineaC(AppStrings.SqlTexts.GetText(741581119)))
                ignora_incremento_especial = CBool(lineaC(AppStrings.ConfigTexts.GetText(741581061)))
                ' These are the children of this parent in tablaC, selected by its decoentity.
                lineasHijas = tablaC.Select(AppStrings.MiscTexts.GetText(741581274) & decoentity)
                ' The lineaC values are concatenated into the filter as they are, without quote
                ' doubling. Any row of tablaAgrupada can match, including rows added by the
                ' earlier passes and by earlier iterations of this loop.
                lineasExistentes = tablaAgrupada.Select(CStr(AppStrings.ConfigTexts.GetText(741581426) & filtroCodigo _
                         & AppGlobals.LabelTexts.GetText(741581431) & filtro2 _
                         & AppStrings.MiscTexts.GetText(741581176) _
                         & AppStrings.MiscTexts.GetText(741581386) & lineaC(AppStrings.SqlTexts.GetText(741581228)) _
                         & AppGlobals.ErrorTexts.GetText(741581319) & lineaC(AppGlobals.QueryTexts.GetText(741581157)) _
                         & AppGlobals.CaptionTexts.GetText(741581394) & lineaC(AppGlobals.MessageTexts.GetText(741581068)) _
                         & AppStrings.ConfigTexts.GetText(741581401) & lineaC(AppGlobals.LabelTexts.GetText(741581135)) _
                         & AppGlobals.TitleTexts.GetText(741581390) & lineaC(AppStrings.MiscTexts.GetText(741581085))))

                ' With no equal group, this parent is imported as a new one. Several columns are
                ' first copied or derived from others, for example one set to the product of two
                ' others, where 4 times 2.5 gives 10.
                If lineasExistentes.Length = 0 Then
                    lineaC(AppGlobals.QueryTexts.GetText(741581119)) = lineaC(AppGlobals.MessageTexts.GetText(741581173))
                    lineaC(AppGlobals.TitleTexts.GetText(741581107)) = lineaC(AppGlobals.PromptTexts.GetText(741581257)) * lineaC(AppGlobals.ErrorTexts.GetText(741581198))
                    lineaC(AppGlobals.QueryTexts.GetText(741581106)) = lineaC(AppGlobals.MessageTexts.GetText(741581258))
                    lineaC(AppGlobals.TitleTexts.GetText(741581082)) = lineaC(AppGlobals.PromptTexts.GetText(741581263))
                    lineaC(AppGlobals.ErrorTexts.GetText(741581300)) = lineaC(AppGlobals.CaptionTexts.GetText(741581060))
                    lineaC(AppGlobals.MessageTexts.GetText(741581288)) = lineaC(AppGlobals.LabelTexts.GetText(741581112))
                    lineaC(AppGlobals.PromptTexts.GetText(741580843)) = lineaC(AppStrings.SqlTexts.GetText(741581073))
                    ' The flags and textoParametricos are reset for each parent. Once a child sets
                    ' a flag True, it stays True for the rest of that parent's children.
                    conParametricos = False
                    porCara = False
                    porAlto = False
                    porTodo = False
                    textoParametricos = AppGlobals.CaptionTexts.GetText(741581123)

                    For Each lineaHijaC As DataRow In lineasHijas
                        ' Each child is imported before the checks below run, and ImportRow copies
                        ' the row as it is at that moment. Changes made to lineaHijaC later in
                        ' this iteration therefore stay in tablaC only, and in this branch the
                        ' children come before their parent in tablaAgrupada.
                        tablaAgrupada.ImportRow(lineaHijaC)
                        ' Only the first child that passes this test supplies textoParametricos.
                        ' After that, conParametricos is True and AndAlso skips the later checks.
                        ' The test uses CallByName to read, at run time, a property of a property
                        ' of a column value, and compares it with 0.
                        If Not conParametricos AndAlso lineaHijaC(AppGlobals.TitleTexts.GetText(741581074)) IsNot DBNull.Value AndAlso CallByName(CallByName(lineaHijaC(AppStrings.MiscTexts.GetText(741581111)), AppStrings.ConfigTexts.GetText(741581194), CallType.Get), AppStrings.ConfigTexts.GetText(741581014), CallType.Get) > 0 Then
                            ' sacarParametricos gets one text column and three Boolean columns of
                            ' the child, so a DBNull in any of them makes the conversion throw.
                            textoParametricos = DataLayer.DL_General.sacarParametricos(CStr(lineaHijaC(AppGlobals.MessageTexts.GetText(741581056))), CBool(lineaHijaC(AppGlobals.LabelTexts.GetText(741581135))), CBool(lineaHijaC(AppStrings.MiscTexts.GetText(741581436))), CBool(lineaHijaC(AppGlobals.ErrorTexts.GetText(741580873))))
                            conParametricos = True
                        End If
                        If lineaHijaC(AppGlobals.CaptionTexts.GetText(741581110)) IsNot DBNull.Value Then
                            ' The two comparisons are joined with And rather than AndAlso, so both
                            ' late-bound calls run even when the first comparison is False.
                            If CallByName(CallByName(lineaHijaC(AppGlobals.MessageTexts.GetText(741581270)), AppGlobals.ErrorTexts.GetText(741581289), CallType.Get), AppGlobals.ErrorTexts.GetText(741581286), CallType.Get) > 0 And CallByName(lineaHijaC(AppStrings.MiscTexts.GetText(741581095)), AppStrings.ConfigTexts.GetText(741581194), CallType.Get) <> AppStrings.MiscTexts.GetText(741581142) Then
                                ' Within one child the first text wins over the second, as the
                                ' ElseIf shows, and the porTodo test runs on its own. Across
                                ' children the flags add up, so one child can set porCara and
                                ' another porAlto.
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
                            ' A DBNull child gets a default in one column of its tablaC row, while
                            ' its copy already imported above keeps the old value.
                            lineaHijaC(AppStrings.ConfigTexts.GetText(741581119)) = AppGlobals.MessageTexts.GetText(741581149)
                        End If
                    Next

                    ' The parametric text and a separator are appended to the parent before it is
                    ' imported below, so the imported copy carries them.
                    If conParametricos Then
                        lineaC(AppGlobals.LabelTexts.GetText(741581269)) &= AppStrings.ConfigTexts.GetText(741580866) & textoParametricos
                    End If

                    ' textoTipo follows the same priority as the tag in the first pass. porCara
                    ' wins over porAlto, each has a variant when porTodo is also set, and porTodo
                    ' alone gives its own text.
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

                    ' porAlto on its own picks a text, but that text does not reach the row,
                    ' because the write needs porCara or porTodo. The text is appended to one
                    ' column and replaces the value of another.
                    If porCara Or porTodo Then
                        lineaC(AppStrings.SqlTexts.GetText(741581077)) &= textoTipo
                        lineaC(AppGlobals.CaptionTexts.GetText(741581110)) = textoTipo
                    End If

                    ' The parent's copy is made after all the changes above, so it carries the
                    ' derived columns, the parametric text and the type text.
                    tablaAgrupada.ImportRow(lineaC)
                Else
                    ' posiciones has one slot per child and is refilled for each candidate group.
                    ' With no children the array is empty, no slot can show a difference, and the
                    ' first candidate absorbs this parent.
                    posiciones = New String(lineasHijas.Length - 1) {}

                    For j As Integer = 0 To lineasExistentes.Length - 1
                        ' Each candidate is checked against the tablaOrig rows that share its
                        ' code, read from one of its columns. This parent's children must match
                        ' those rows.
                        codigoExistente = CInt(lineasExistentes(j)(AppGlobals.MessageTexts.GetText(741581155)))
                        lineasCodigo = tablaOrig.Select(AppGlobals.CaptionTexts.GetText(741581175) & codigoExistente)

                        ' Every slot is reset to a marker text before each candidate is checked,
                        ' so no result from a previous candidate can remain.
                        For k As Integer = 0 To posiciones.Length - 1
                            posiciones(k) = AppGlobals.PromptTexts.GetText(741581359)
                        Next

                        ' Each child takes the first tablaOrig row, by index, whose two compared
                        ' values equal its own and that no earlier child has taken. The first
                        ' value is compared trimmed and upper-cased, the second exactly. For
                        ' example, two identical children matching rows 0 and 1 get the slots 0
                        ' and 1.
                        For h As Integer = 0 To lineasHijas.Length - 1
                            valorHija1 = lineasHijas(h)(AppGlobals.CaptionTexts.GetText(741581178)).ToString().Trim().ToUpper()
                            valorHija2 = lineasHijas(h)(AppGlobals.MessageTexts.GetText(741581091)).ToString()

                            For n As Integer = 0 To lineasCodigo.Length - 1
                                valorCodigo1 = lineasCodigo(n)(AppGlobals.CaptionTexts.GetText(741581178)).ToString().Trim().ToUpper()
                                valorCodigo2 = lineasCodigo(n)(AppGlobals.MessageTexts.GetText(741581091)).ToString()
                                If valorHija1 = valorCodigo1 And valorHija2 = valorCodigo2 Then
                                    usado = False
                                    For q As Integer = 0 To posiciones.Length - 1
                                        If posiciones(q) = CStr(n) Then
                                            usado = True
                                        End If
                                    Next
                                    If Not usado Then
                                        posiciones(h) = CStr(n)
                                        Exit For
                                    End If
                                End If
                                ' The last-index test runs after the match test. A free match at
                                ' the last index exits first and keeps its index, while a taken or
                                ' absent match there stores this marker. With no tablaOrig rows
                                ' for the code, the inner loop does not run and the slot keeps the
                                ' reset text.
                                If n = lineasCodigo.Length - 1 Then
                                    posiciones(h) = AppGlobals.MessageTexts.GetText(741581439)
                                End If
                            Next
                        Next

                        ' hayDiferencias ends True when a slot equals the looked-up text, and the
                        ' loop stops at the first such slot. Otherwise each pass through the loop
                        ' sets it False.
                        For r As Integer = 0 To posiciones.Length - 1
                            If posiciones(r) = AppStrings.MiscTexts.GetText(741581426) Then
                                hayDiferencias = True
                                Exit For
                            End If
                            hayDiferencias = False
                        Next

                        ' The first candidate without differences absorbs this parent. Its count
                        ' rises by one, its amount is recomputed and copied, and this decoentity is
                        ' appended. Neither lineaC nor its children are imported in this case.
                        If Not hayDiferencias Then
                            lineasExistentes(j)(AppGlobals.MessageTexts.GetText(741581173)) = lineasExistentes(j)(AppGlobals.MessageTexts.GetText(741581173)) + 1
                            lineasExistentes(j)(AppGlobals.ErrorTexts.GetText(741581057)) = lineasExistentes(j)(AppGlobals.ErrorTexts.GetText(741581083)) * lineasExistentes(j)(AppStrings.SqlTexts.GetText(741581272))
                            lineasExistentes(j)(AppGlobals.ErrorTexts.GetText(741581272)) = lineasExistentes(j)(AppGlobals.ErrorTexts.GetText(741581057))
                            ' The candidate's dependents are selected with one of its values as
                            ' the filter, before this parent's decoentity is appended to the
                            ' candidate.
                            lineasDependientes = tablaAgrupada.Select(CStr(AppGlobals.QueryTexts.GetText(741581518) & lineasExistentes(j)(AppGlobals.QueryTexts.GetText(741581113))))
                            lineasExistentes(j)(AppGlobals.QueryTexts.GetText(741581433)) &= AppStrings.MiscTexts.GetText(741581138) & decoentity
                            indiceHija = 0
                            For Each lineaDependiente As DataRow In lineasDependientes
                                ' A dependent's units become the candidate's new count times the
                                ' dependent's own value, divided by the same column of the
                                ' candidate less one. For example, 3 times 4 divided by (3 − 1)
                                ' gives 6. A candidate value of 1 there makes the divisor zero.
                                lineaDependiente(AppGlobals.MessageTexts.GetText(741581173)) = lineasExistentes(j)(AppGlobals.MessageTexts.GetText(741581173)) * lineaDependiente(AppGlobals.TitleTexts.GetText(741581183)) / (lineasExistentes(j)(AppGlobals.TitleTexts.GetText(741581183)) - 1)
                                ' Each dependent's amount is then recomputed from its new units
                                ' and copied to a second column.
                                lineaDependiente(AppStrings.ConfigTexts.GetText(741581258)) = lineaDependiente(AppGlobals.TitleTexts.GetText(741581086)) * lineaDependiente(AppStrings.MiscTexts.GetText(741581288))
                                lineaDependiente(AppStrings.SqlTexts.GetText(741581060)) = lineaDependiente(AppGlobals.QueryTexts.GetText(741581156))
                                ' Dependents are paired with this parent's children by position,
                                ' so the nth dependent gets a column of the nth child. Dependents
                                ' beyond the last child get none.
                                If indiceHija < lineasHijas.Length Then
                                    lineaDependiente(AppGlobals.PromptTexts.GetText(741581262)) &= AppGlobals.LabelTexts.GetText(741580932) & lineasHijas(indiceHija)(AppGlobals.LabelTexts.GetText(741581251))
                                End If
                                indiceHija += 1
                            Next
                            ' Only the first candidate without differences absorbs the parent, and
                            ' the candidates after it are not checked.
                            Exit For
                        End If
                    Next

                    ' hayDiferencias here reflects the last candidate checked, because the loop
                    ' stops early only on an absorb. True means no candidate matched, so this
                    ' parent becomes a new group after all.
                    If hayDiferencias Then
                        ' One count column is set to 1 and another to 0. Amounts are then derived
                        ' from the row's own columns before the copy is made.
                        lineaC(AppGlobals.ErrorTexts.GetText(741581198)) = 1
                        lineaC(AppGlobals.PromptTexts.GetText(741581068)) = 0
                        lineaC(AppGlobals.LabelTexts.GetText(741581112)) = lineaC(AppStrings.MiscTexts.GetText(741581080)) * lineaC(AppStrings.SqlTexts.GetText(741581272))
                        lineaC(AppGlobals.CaptionTexts.GetText(741581272)) = lineaC(AppStrings.ConfigTexts.GetText(741581258))
                        lineaC(AppGlobals.LabelTexts.GetText(741581290)) = lineaC(AppStrings.MiscTexts.GetText(741581080))
                        lineaC(AppStrings.SqlTexts.GetText(741581411)) = lineaC(AppGlobals.QueryTexts.GetText(741581156))
                        lineaC(AppStrings.ConfigTexts.GetText(741581202)) = lineaC(AppGlobals.TitleTexts.GetText(741581107))
                        ' Children are reselected from tablaC by decoentity. Unlike the branch
                        ' where no equal group exists, the parent is imported before them here.
                        ' Each child takes a value from lineaC and has one column set to 0 before
                        ' its copy is made.
                        lineasHijas = tablaC.Select(AppStrings.MiscTexts.GetText(741581274) & decoentity)
                        tablaAgrupada.ImportRow(lineaC)
                        For Each lineaHijaCero As DataRow In lineasHijas
                            lineaHijaCero(AppGlobals.QueryTexts.GetText(741581119)) = lineaHijaCero(AppGlobals.MessageTexts.GetText(741581173))
                            lineaHijaCero(AppGlobals.TitleTexts.GetText(741581066)) = 0
                            lineaHijaCero(AppGlobals.MessageTexts.GetText(741581064)) = lineaHijaCero(AppGlobals.LabelTexts.GetText(741580891)) * lineaHijaCero(AppGlobals.PromptTexts.GetText(741581113))
                            lineaHijaCero(AppGlobals.ErrorTexts.GetText(741581272)) = lineaHijaCero(AppGlobals.CaptionTexts.GetText(741581163))
                            lineaHijaCero(AppGlobals.MessageTexts.GetText(741580871)) = lineaC(AppGlobals.LabelTexts.GetText(741581248))
                            tablaAgrupada.ImportRow(lineaHijaCero)
                        Next
                    End If
                End If
                ' hayDiferencias is reset so that the next parent starts from False.
                hayDiferencias = False
            Next

            ' The shared connection is opened only when its state is Closed. It is left open
            ' afterwards for other users of AppData.
            If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                AppGlobals.AppData.gg_cnLanneRix.Open()
            End If

            ' CurrentCommand is replaced on the shared AppData object and reused for both deletes,
            ' so any other code that reads CurrentCommand sees this command.
            AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
            ' Both deletes for _budgetId run before any insert, so a new run of Agrupar replaces
            ' the stored header and lines instead of adding to them.
            AppGlobals.AppData.CurrentCommand.CommandText = AppStrings.SqlTexts.GetText(741581438) & CStr(_budgetId)
            AppGlobals.AppData.CurrentCommand.ExecuteNonQuery()
            AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.CaptionTexts.GetText(741580817) & CStr(_budgetId)
            AppGlobals.AppData.CurrentCommand.ExecuteNonQuery()

            ' Rows are inserted in tablaAgrupada order. The first-pass groups come first, then the
            ' copied rows of the second selection, then the third-pass parents and children in the
            ' order each branch imported them.
            For Each linea As DataRow In tablaAgrupada.Rows

                catalogo = linea(AppGlobals.MessageTexts.GetText(741581162)).ToString()
                id_catalogo = CInt(linea(AppGlobals.PromptTexts.GetText(741581202)))
                ref = linea(AppGlobals.CaptionTexts.GetText(741581178)).ToString()
                refDBF = linea(AppGlobals.LabelTexts.GetText(741581279)).ToString()
                res = linea(AppStrings.SqlTexts.GetText(741581077)).ToString()
                res_especial = linea(AppStrings.ConfigTexts.GetText(741581267)).ToString()
                res_parametrico = linea(AppStrings.MiscTexts.GetText(741581170)).ToString()
                res_original = linea(AppGlobals.QueryTexts.GetText(741581302)).ToString()
                des = linea(AppGlobals.TitleTexts.GetText(741581256)).ToString()
                obs = linea(AppGlobals.ErrorTexts.GetText(741581087)).ToString()
                ' Numeric texts go through cambioSeparadorDec before the insert. CStr(cantidad) in
                ' the insert call does not.
                alto = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.MessageTexts.GetText(741581152)))))
                largo = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.PromptTexts.GetText(741581172)))))
                fondo = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.CaptionTexts.GetText(741581070)))))
                origalto = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.LabelTexts.GetText(741581067)))))
                origlargo = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppStrings.SqlTexts.GetText(741581291)))))
                origfondo = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppStrings.ConfigTexts.GetText(741581063)))))
                cantidad = CInt(linea(AppStrings.MiscTexts.GetText(741581288)))
                id_padre = CInt(linea(AppGlobals.QueryTexts.GetText(741581229)))
                decoentity = CStr(linea(AppGlobals.TitleTexts.GetText(741581068)))
                tipoLinea = CInt(linea(AppGlobals.ErrorTexts.GetText(741581217)))
                especial = CBool(linea(AppGlobals.MessageTexts.GetText(741581268)))
                ' These flags fall back to False when DBNull, so those columns may be empty. The
                ' plain CStr, CInt and CBool reads in this loop still need values.
                especial_alto = CBool(IIf(linea(AppGlobals.PromptTexts.GetText(741581249)) Is DBNull.Value, False, linea(AppStrings.MiscTexts.GetText(741581436))))
                especial_ancho = CBool(IIf(linea(AppGlobals.QueryTexts.GetText(741581259)) Is DBNull.Value, False, linea(AppGlobals.CaptionTexts.GetText(741581082))))
                especial_fondo = CBool(IIf(linea(AppGlobals.LabelTexts.GetText(741581272)) Is DBNull.Value, False, linea(AppGlobals.TitleTexts.GetText(741581062))))
                ignora_incremento_especial = CBool(IIf(linea(AppGlobals.ErrorTexts.GetText(741581223)) Is DBNull.Value, False, linea(AppStrings.SqlTexts.GetText(741581079))))
                es_decodata = CBool(IIf(linea(AppStrings.ConfigTexts.GetText(741581377)) Is DBNull.Value, False, linea(AppGlobals.MessageTexts.GetText(741581227))))
                oculto = CBool(IIf(linea(AppGlobals.PromptTexts.GetText(741581289)) Is DBNull.Value, False, linea(AppStrings.MiscTexts.GetText(741581402))))
                funcion_aux = CStr(IIf(linea(AppGlobals.QueryTexts.GetText(741581398)) Is DBNull.Value, AppGlobals.MessageTexts.GetText(741581149), linea(AppGlobals.LabelTexts.GetText(741581390))))
                funcion_calcula = CStr(IIf(linea(AppStrings.SqlTexts.GetText(741581184)) Is DBNull.Value, AppGlobals.QueryTexts.GetText(741581135), linea(AppGlobals.MessageTexts.GetText(741581181))))
                style = CStr(linea(AppGlobals.PromptTexts.GetText(741581175)))
                sim_x = CStr(linea(AppGlobals.CaptionTexts.GetText(741581066)))
                sim_z = CStr(linea(AppGlobals.LabelTexts.GetText(741581066)))
                importe = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppStrings.SqlTexts.GetText(741581073)))))
                importe_especial = CStr(IIf(linea(AppStrings.ConfigTexts.GetText(741581060)) Is DBNull.Value, AppGlobals.TitleTexts.GetText(741581166), linea(AppGlobals.PromptTexts.GetText(741581068))))
                incremento_especial_moneda = CStr(IIf(linea(AppGlobals.CaptionTexts.GetText(741581074)) Is DBNull.Value, AppStrings.ConfigTexts.GetText(741581167), linea(AppGlobals.TitleTexts.GetText(741581175))))
                importe_punto = CStr(IIf(linea(AppGlobals.ErrorTexts.GetText(741580892)) Is DBNull.Value, AppGlobals.CaptionTexts.GetText(741581166), linea(AppStrings.ConfigTexts.GetText(741580865))))
                importe_neto = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppStrings.MiscTexts.GetText(741581163)))))
                precio = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.QueryTexts.GetText(741581282)))))
                medicion = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.TitleTexts.GetText(741581075)))))
                dto = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.ErrorTexts.GetText(741581100)))))
                ' imagen is taken from the row here. ImportRow copied it with the rest of each
                ' row, since none of the write-backs set it.
                imagen = CType(IIf(linea(AppGlobals.MessageTexts.GetText(741581073)) Is DBNull.Value, Nothing, linea(AppGlobals.MessageTexts.GetText(741581073))), Byte())
                punto = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.PromptTexts.GetText(741581208)))))
                ' A blank plus is replaced with a default text instead of going through
                ' cambioSeparadorDec.
                If linea(AppGlobals.CaptionTexts.GetText(741581076)).ToString().Trim().Length = 0 Then
                    plus = AppStrings.SqlTexts.GetText(741581131)
                Else
                    plus = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(linea(AppGlobals.LabelTexts.GetText(741581692)))))
                End If
                unidad = CStr(IIf(linea(AppStrings.SqlTexts.GetText(741581096)) Is DBNull.Value, AppGlobals.QueryTexts.GetText(741581135), linea(AppGlobals.MessageTexts.GetText(741581079))))
                acabados = CStr(linea(AppGlobals.PromptTexts.GetText(741581281)))
                parametros = CStr(linea(AppGlobals.LabelTexts.GetText(741581435)))
                formula_medicion = CStr(linea(AppStrings.SqlTexts.GetText(741581377)))
                precioGrupo = CStr(linea(AppStrings.ConfigTexts.GetText(741580876)))
                importeGrupo = CStr(linea(AppStrings.MiscTexts.GetText(741581290)))
                importeNetoGrupo = CStr(linea(AppGlobals.QueryTexts.GetText(741581268)))
                precio_minimo = CStr(linea(AppGlobals.TitleTexts.GetText(741581103)))
                precio_maximo = CStr(linea(AppGlobals.ErrorTexts.GetText(741581439)))
                orden_global = CStr(linea(AppGlobals.MessageTexts.GetText(741581066)))
                nombre_catalogo = CStr(linea(AppGlobals.PromptTexts.GetText(741581064)))
                orden_dls = CStr(linea(AppGlobals.CaptionTexts.GetText(741581083)))
                posicion = CStr(IIf(linea(AppGlobals.LabelTexts.GetText(741581058)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581142), linea(AppGlobals.ErrorTexts.GetText(741581088))))
                cortes = CStr(IIf(linea(AppGlobals.MessageTexts.GetText(741581270)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581126), linea(AppStrings.MiscTexts.GetText(741581095))))
                textoPosiciones = CStr(IIf(linea(AppGlobals.QueryTexts.GetText(741581670)) Is DBNull.Value, AppGlobals.MessageTexts.GetText(741581149), linea(AppGlobals.LabelTexts.GetText(741581428))))
                tieneRPL = CBool(IIf(linea(AppStrings.SqlTexts.GetText(741581110)) Is DBNull.Value, False, linea(AppGlobals.ErrorTexts.GetText(741581425))))
                ordenacion_lineas = CStr(linea(AppGlobals.MessageTexts.GetText(741580871)))
                ' Unlike the other flags, nuevo_elem_grupo defaults to True when its column is
                ' DBNull.
                nuevo_elem_grupo = CBool(IIf(linea(AppGlobals.PromptTexts.GetText(741581402)) Is DBNull.Value, True, linea(AppStrings.MiscTexts.GetText(741581385))))
                no_actualizar = CBool(IIf(linea(AppGlobals.QueryTexts.GetText(741581371)) Is DBNull.Value, False, linea(AppGlobals.CaptionTexts.GetText(741581395))))
                compo = CStr(IIf(linea(AppGlobals.LabelTexts.GetText(741581656)) Is DBNull.Value, AppStrings.MiscTexts.GetText(741581125), linea(AppGlobals.ErrorTexts.GetText(741581117))))
                id_entidades_deco = CStr(IIf(linea(AppGlobals.MessageTexts.GetText(741581101)) Is DBNull.Value, AppGlobals.LabelTexts.GetText(741581126), linea(AppStrings.MiscTexts.GetText(741581118))))

                ' getMaxID is called again for every row, after the previous row's insert. The
                ' same idDetalle goes to guardarAcabados and to the insert, so the finishes and
                ' the detail row share one id.
                idDetalle = DataLayer.DL_General.getMaxID(AppGlobals.ErrorTexts.GetText(741581152), AppStrings.SqlTexts.GetText(741581154), AppGlobals.AppData.gg_cnLanneRix)

                ' Only type 1 lines save finishes. The returned acabados text replaces the one read from
                ' the row and is passed to the insert.
                If tipoLinea = 1 Then
                    ' guardarAcabados runs before the insert. It gets the dimensions already
                    ' passed through cambioSeparadorDec, plus cortes and the budget id.
                    acabados = DataLayer.DL_General.guardarAcabados(idDetalle, _budgetId, catalogo.Trim(), refDBF, style, sim_x, sim_z, alto, largo, fondo, origalto, origlargo, origfondo, cortes, True)
                End If

                ' The arguments must follow the insertarLineasDetalle signature in order. Most of
                ' them are Strings or Booleans, so two swapped arguments of the same type would
                ' still compile and store values in the wrong columns.
                DataLayer.DL_General.insertarLineasDetalle(_budgetId, idDetalle, catalogo, id_catalogo, ref, refDBF, res, res_especial, res_parametrico, des, obs, alto, largo, fondo, origalto, origlargo, origfondo, CStr(cantidad), id_padre, aca_pri, aca_asp, aca_comb, decoentity, tipoLinea, especial, especial_ancho, especial_alto, especial_fondo, ignora_incremento_especial, es_decodata, oculto, funcion_aux, funcion_calcula, style, precio, importe, importe_especial, incremento_especial_moneda, importe_neto, punto, plus, medicion, sim_x, sim_z, dto, unidad, acabados, imagen, parametros, formula_medicion, precioGrupo, importeGrupo, importeNetoGrupo, precio_minimo, precio_maximo, orden_global, nombre_catalogo, orden_dls, posicion, cortes, textoPosiciones, ordenacion_lineas, tieneRPL, res_original, no_actualizar, compo, importe_punto, nuevo_elem_grupo, id_entidades_deco)

                ' acabados is reset after the insert, and the next row reads it again from its
                ' column before using it.
                acabados = AppGlobals.MessageTexts.GetText(741581149)

            Next

        Catch ex As Exception
            ' The log text joins two looked-up texts, the name of the method where the exception
            ' arose and the full exception text. Throw without an argument rethrows the same
            ' exception and keeps its original stack trace.
            DataLayer.DL_General.escribirFicheroLog(AppGlobals.TitleTexts.GetText(741581121) + ex.TargetSite.Name + AppGlobals.PromptTexts.GetText(741581151) + ex.ToString)
            Throw
        End Try


    End Sub


#End Region

End Class
End Namespace
