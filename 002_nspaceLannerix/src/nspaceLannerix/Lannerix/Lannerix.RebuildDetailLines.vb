' Rebuilds a document's detail lines from a DataSet of temporary lines. The existing lines are
' removed first, then each row of the first table is read, its prices and flags are given defaults
' and normalised, and a new line is inserted for it. For each row,
' getValorTarifaFabricanteCatalogo supplies three tariff values, which are wrapped in marked-up
' text for LeerCodigoJavaScript; when that read succeeds, the importe and quantity formula come
' from GetPuntos and GetPlus. The values then pass through aplicaParametros, lines of original
' type 1 also go through guardarAcabados, and insertarLineasDetalle writes the line under a fresh
' id from getMaxID. A progress bar tracks the rows written, and any exception is logged and
' rethrown.
Imports DataLayer.DL_General

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form

    ''' <summary>
    ''' pIdDocumento only selects which lines borrarLineasDetalle deletes, while new lines are
    ''' inserted under g_id_presupuesto, so if the two differ, lines are deleted from one document
    ''' and inserted into another. When dsTemp is omitted, the shared gg_dsLineasDetalle is used,
    ''' and only its first table is read.
    ''' </summary>
    Friend Sub RebuildDetailLines(ByVal pIdDocumento As Integer, Optional ByVal dsTemp As DataSet = Nothing)
        Dim pValorAux1, pValorAux2, pValorAux3 As Integer
        Dim pPrecio_estandar, pPorcentaje_dto_1, pId As String
        Dim pcommand_temp As OleDb.OleDbCommand
        Dim pUnidades, pCantidad As String
        Dim pCriterio_coste As String
        Dim dsLineasTemp As DataSet
        Dim pCalculo_ahorro_estandar As String
        ' These flags and most other values are declared once, outside the loop, so any that are
        ' not reset or reread for a row keep the previous row's value.
        Dim diferencia_modificada As Boolean = False
        Dim importe_modificado_tot As Boolean = False
        Dim importe_modificado_base As Boolean = False
        Dim importe_modificado_imp As Boolean = False
        Dim arrayCodFabricMarca() As String
        Dim pPrecio_coste, id_documento_linea As String
        Dim max_id_presupuesto_temp, pIdLinea, pOrden As Integer
        Dim pId_Articulo_Bk As Integer
        Dim pModif_linea_nivel_sup As Boolean = False
        Dim ficha_act_ruta_ficha As String = "0"
        Dim pComent_interno As String = "0"
        Dim pComent_material As String = "1"
        Dim pDescuento_cliente, cantidad_parametrizada, pDescuento_cliente_bk, pDescuento_pronto_pago, pGps_bk, total_parametrizado, pPortes, pPortes_pvl As Double
        Dim precio_estandar_tarifa, precio_alto_tarifa, descuento_coste_tarifa As String
        Dim pPrecio_mas_Alto As Double
        Dim pPrecio_unitario, pPeso As String
        Dim pEntra_como_pvl As Boolean
        Dim pTipoPrecio As String
        Dim modificada_oferta, codigo_leido As Boolean
        Dim pFicha_articulo_ruta_ficha_al, pMargen_unitario_bruto As String
        Dim pLote_producto As Integer
        Dim pDiferencia, pPrecio_Tarifa, pPrecio_Iva, pFichaArticuloRuta_ficha As String
        Dim pImagen As Byte()
        Dim pFormulaCantidad, pPortes_pedido_oferta, pTipo_Precio_General As String
        Dim pPorcentaje_acuerdo As Double = 0
        Dim pId_fabricante_bk, pPorcentaje_descuento_acuerdo As Double
        Dim pPrecio_oferta As Double = 0
        pPorcentaje_descuento_acuerdo = 0
        cantidad_parametrizada = 0
        pPrecio_mas_Alto = 0
        total_parametrizado = 0
        pDescuento_cliente = 0
        pDescuento_pronto_pago = 0
        Dim pVolumen As Double
        Dim pImporte As Double = 0
        pFormulaCantidad = "0"
        Dim pPermitir_Modif_Padres As String = "0"
        pFichaArticuloRuta_ficha = ""
        Dim pIva_cat As String = "0"
        pVolumen = 0
        pPortes = 0
        pPortes_pvl = 0
        pMargen_unitario_bruto = "0"
        pFicha_articulo_ruta_ficha_al = ""
        pPortes_pedido_oferta = "0"
        Dim pTipo_evol_precio As String = "0"
        Dim pFicha_Evol_Precio As String = ""
        pTipo_Precio_General = ""
        codigo_leido = False
        precio_estandar_tarifa = "0"
        descuento_coste_tarifa = "0"
        precio_alto_tarifa = "0"
        Dim pOfer_art_marca As String = ""
        Dim pClave_art_marca As String = ""
        Dim pOfertable As Boolean = False
        modificada_oferta = False
        Dim pICB_Btw As String = ""
        Dim pOrden_bk As String = ""
        Dim pCriterio_bk As String = "0"
        pId_fabricante_bk = 0
        pDescuento_cliente_bk = 0
        pGps_bk = 0
        Dim pDiferencia_Presupuesto_bk As Double = 0
        Dim tot_lineas As Integer = 0
        Dim conta_act As Integer = 0
        pEntra_como_pvl = False
        Dim pTipo_Precio_PVL As String = "0"
        Dim pComentario_no_estructura As String = "0"
        Dim pIdArt, pCodigo_Raiz_Desglose, pDescVar, pDescripcion, pDesvio, pUnidadesAux, pPrecio_Bruto, pPorcentaje_ahorro_estandar, pCapitulo_BK As String
        Dim pTipoLineaOriginal As Integer
        Dim pOrden_capitulo_bk As String
        Dim fichaPrecio As String
        ' Receives the table returned by getValorTarifaFabricanteCatalogo, which is read by the
        ' string keys "0", "7" and "9".
        Dim prices As Hashtable

        Try
            dsLineasTemp = New DataSet

            'borro todos los hijos y pongo los que vienen.
            borrarLineasDetalle(pIdDocumento)

            ' This is reached only after borrarLineasDetalle has run, so the deletion happens
            ' before any row is read, whichever DataSet ends up being used.
            If dsTemp Is Nothing Then
                dsTemp = gg_dsLineasDetalle
            End If

            ' The bar runs from 0 to the row count and is set to n after the n-th row is written,
            ' so it is full once the last row is inserted. With no rows the maximum is 0 and the
            ' loop never runs.
            tot_lineas = dsTemp.Tables(0).Rows.Count

            ProgressIndicator.Minimum = 0
            ProgressIndicator.Maximum = tot_lineas

            For Each row_tmp As DataRow In dsTemp.Tables(0).Rows

                ' Flags and tariff fields start fresh for each row so one row's state cannot carry
                ' into the next. pComent_material starts at "0" here rather than the "1" from its
                ' declaration, though both are overwritten from the row below.
                diferencia_modificada = False
                importe_modificado_tot = False
                importe_modificado_base = False
                importe_modificado_imp = False
                pModif_linea_nivel_sup = False
                pComent_interno = "0"
                pComent_material = "0"
                precio_estandar_tarifa = "0"
                descuento_coste_tarifa = ""
                precio_alto_tarifa = ""
                pOfertable = False

                ' CInt of the text throws on empty or non-numeric values, which ends the whole
                ' rebuild through the Catch, so id_detalle_temp and orden must hold integers.
                pIdLinea = CInt(row_tmp.Item("id_detalle_temp").ToString)
                id_documento_linea = row_tmp.Item("id_documento").ToString
                pId = row_tmp.Item("id").ToString
                pOrden = CInt(row_tmp.Item("orden").ToString)
                pIdArt = row_tmp.Item("id_articulo").ToString
                pCodigo_Raiz_Desglose = row_tmp.Item("Codigo_Raiz_Desglose").ToString
                pDescripcion = row_tmp.Item("Descripcion").ToString
                pDescVar = row_tmp.Item("Desc_var").ToString
                pTipoPrecio = row_tmp.Item("Tipo_precio").ToString
                pDesvio = row_tmp.Item("Desvio").ToString
                pUnidades = row_tmp.Item("Unidades").ToString
                pCantidad = row_tmp.Item("Cantidad").ToString

                ' Null prices default to "0", except Precio_Iva, which defaults to "0.21".
                ' Non-null values pass through cambioSeparadorDec and are kept as text.
                If row_tmp.Item("Precio_Estandar") Is DBNull.Value Then pPrecio_estandar = "0" Else pPrecio_estandar = cambioSeparadorDec(row_tmp.Item("Precio_Estandar"))
                If row_tmp.Item("Precio") Is DBNull.Value Then pPrecio_unitario = "0" Else pPrecio_unitario = cambioSeparadorDec(row_tmp.Item("Precio"))
                If row_tmp.Item("Precio_Coste") Is DBNull.Value Then pPrecio_coste = "0" Else pPrecio_coste = cambioSeparadorDec(row_tmp.Item("Precio_Coste"))
                If row_tmp.Item("Diferencia") Is DBNull.Value Then pDiferencia = "0" Else pDiferencia = cambioSeparadorDec(row_tmp.Item("Diferencia"))
                If row_tmp.Item("Precio_Iva") Is DBNull.Value Then pPrecio_Iva = "0.21" Else pPrecio_Iva = cambioSeparadorDec(row_tmp.Item("Precio_Iva"))
                If row_tmp.Item("Precio_Tarifa") Is DBNull.Value Then pPrecio_Tarifa = "0" Else pPrecio_Tarifa = cambioSeparadorDec(row_tmp.Item("Precio_Tarifa"))

                ' These comparisons are on strings, so "1.5" and "1.50" count as different. For
                ' example, a null Precio with a null Precio_Iva gives "0" against "0.21" and sets
                ' importe_modificado_tot.
                If pPrecio_unitario <> pPrecio_Iva Then
                    diferencia_modificada = True
                    importe_modificado_tot = True
                End If
                If pPrecio_estandar <> pDiferencia Then
                    diferencia_modificada = True
                    importe_modificado_base = True
                End If
                If pPrecio_coste <> pPrecio_Tarifa Then
                    diferencia_modificada = True
                    importe_modificado_imp = True
                End If

                ' CBool, CStr and CInt throw on DBNull, so Modif_linea_nivel_sup, Coment_interno,
                ' Coment_material, Id_articulo_bk, Criterio_coste, Tipo_linea_original and
                ' diferencia_modificada must be non-null in every row.
                pModif_linea_nivel_sup = CBool(row_tmp.Item("Modif_linea_nivel_sup"))
                pComent_interno = CStr(row_tmp.Item("Coment_interno"))
                pComent_material = CStr(row_tmp.Item("Coment_material"))

                If row_tmp.Item("Porcentaje_dto_1") Is DBNull.Value Then
                    pPorcentaje_dto_1 = "0"
                Else
                    pPorcentaje_dto_1 = CStr(row_tmp.Item("Porcentaje_dto_1"))
                End If

                pId_Articulo_Bk = CInt(row_tmp.Item("Id_articulo_bk"))
                pValorAux1 = 0
                pValorAux2 = 0
                pValorAux3 = 0
                pCriterio_coste = CStr(row_tmp.Item("Criterio_coste"))
                pTipoLineaOriginal = CInt(row_tmp.Item("Tipo_linea_original"))
                ' The row's stored flag replaces whatever the three comparisons above put in
                ' diferencia_modificada. Those comparisons still decide the three importe flags.
                diferencia_modificada = CBool(row_tmp.Item("diferencia_modificada"))

                If row_tmp.Item("Capitulo_bk") Is DBNull.Value Then
                    pCapitulo_BK = ""
                Else
                    pCapitulo_BK = CStr(row_tmp.Item("Capitulo_bk"))
                End If

                ' Each of these Double fields becomes 0 when null, except Cantidad_PVL, which
                ' becomes 1.
                If row_tmp.Item("Porcentaje_Acuerdo_1") Is DBNull.Value Then
                    pPorcentaje_acuerdo = CDbl("0")
                Else
                    pPorcentaje_acuerdo = cambioSeparadorDec(CStr(row_tmp.Item("Porcentaje_Acuerdo_1")))
                End If

                If row_tmp.Item("Precio_oferta") Is DBNull.Value Then
                    pPrecio_oferta = CDbl("0")
                Else
                    pPrecio_oferta = cambioSeparadorDec(CStr(row_tmp.Item("Precio_oferta")))
                End If

                If row_tmp.Item("Descuento_coste") Is DBNull.Value Then
                    pPorcentaje_descuento_acuerdo = CDbl("0")
                Else
                    pPorcentaje_descuento_acuerdo = cambioSeparadorDec(CStr(row_tmp.Item("Descuento_coste")))
                End If

                If row_tmp.Item("Cantidad_PVL") Is DBNull.Value Then
                    cantidad_parametrizada = CDbl("1")
                Else
                    cantidad_parametrizada = cambioSeparadorDec(CStr(row_tmp.Item("Cantidad_PVL")))
                End If

                If row_tmp.Item("Precio_alto") Is DBNull.Value Then
                    pPrecio_mas_Alto = CDbl("0")
                Else
                    pPrecio_mas_Alto = cambioSeparadorDec(CStr(row_tmp.Item("Precio_alto")))
                End If

                If row_tmp.Item("diferencia_presupuesto_con_PVL") Is DBNull.Value Then
                    total_parametrizado = CDbl("0")
                Else
                    total_parametrizado = cambioSeparadorDec(CStr(row_tmp.Item("diferencia_presupuesto_con_PVL")))
                End If

                If row_tmp.Item("Descuento_cliente") Is DBNull.Value Then
                    pDescuento_cliente = CDbl("0")
                Else
                    pDescuento_cliente = cambioSeparadorDec(CStr(row_tmp.Item("Descuento_cliente")))
                End If

                If row_tmp.Item("Descuento_pronto_pago") Is DBNull.Value Then
                    pDescuento_pronto_pago = CDbl("0")
                Else
                    pDescuento_pronto_pago = cambioSeparadorDec(CStr(row_tmp.Item("Descuento_pronto_pago")))
                End If

                If row_tmp.Item("Importe") Is DBNull.Value Then
                    pImporte = CDbl("0")
                Else
                    pImporte = cambioSeparadorDec(CStr(row_tmp.Item("Importe")))
                End If

                ' Cantidad_bruta has three outcomes: null gives "0", an empty or blank text gives
                ' "1", and anything else goes through cambioSeparadorDec. So "  " becomes "1"
                ' while a null stays "0".
                If row_tmp.Item("Cantidad_bruta") Is DBNull.Value Then
                    pFormulaCantidad = "0"
                ElseIf CStr(row_tmp.Item("Cantidad_bruta")).Trim.Length = 0 Then
                    pFormulaCantidad = "1"
                Else
                    pFormulaCantidad = cambioSeparadorDec(row_tmp.Item("Cantidad_bruta"))
                End If

                ' Peso is converted only when IsNumeric accepts it. Any other text is kept
                ' unchanged as a string and passed on to aplicaParametros and the insert.
                If row_tmp.Item("Peso") Is DBNull.Value Then
                    pPeso = "0"
                ElseIf IsNumeric(row_tmp.Item("Peso")) Then
                    pPeso = cambioSeparadorDec(row_tmp.Item("Peso"))
                Else
                    pPeso = CStr(row_tmp.Item("Peso"))
                End If

                If row_tmp.Item("Precio_unitario_bruto") Is DBNull.Value Then
                    pPrecio_Bruto = "0"
                Else
                    pPrecio_Bruto = CStr(row_tmp.Item("Precio_unitario_bruto"))
                End If

                If row_tmp.Item("Porcentaje_ahorro_estandar") Is DBNull.Value Then
                    pPorcentaje_ahorro_estandar = "0"
                Else
                    pPorcentaje_ahorro_estandar = CStr(row_tmp.Item("Porcentaje_ahorro_estandar"))
                End If

                If row_tmp.Item("Calculo_ahorro_estandar") Is DBNull.Value Then
                    pCalculo_ahorro_estandar = "0"
                Else
                    pCalculo_ahorro_estandar = CStr(row_tmp.Item("Calculo_ahorro_estandar"))
                End If

                If row_tmp.Item("Orden_capitulo_bk") Is DBNull.Value Then
                    pOrden_capitulo_bk = "0"
                Else
                    pOrden_capitulo_bk = CStr(row_tmp.Item("Orden_capitulo_bk"))
                End If

                ' A null permitir_modif_padres becomes "N", not the "0" set at the declaration.
                ' For lines of original type 1, this value is later replaced by what
                ' guardarAcabados returns.
                If row_tmp.Item("permitir_modif_padres") Is DBNull.Value Then
                    pPermitir_Modif_Padres = "N"
                Else
                    pPermitir_Modif_Padres = CStr(row_tmp.Item("permitir_modif_padres"))
                End If

                If row_tmp.Item("Imagen") Is DBNull.Value Then
                    pImagen = Nothing
                Else
                    pImagen = row_tmp.Item("Imagen")
                End If

                ' When Precio_unitario_bruto is null, the insert gets Precio_Estandar here, or
                ' "0" when that is null too.
                If row_tmp.Item("Precio_unitario_bruto") IsNot DBNull.Value Then
                    pPrecio_Bruto = CStr(row_tmp.Item("Precio_unitario_bruto"))
                ElseIf row_tmp.Item("Precio_Estandar") Is DBNull.Value Then
                    pPrecio_Bruto = "0"
                Else
                    pPrecio_Bruto = CStr(row_tmp.Item("Precio_Estandar"))
                End If

                If row_tmp.Item("ficha_articulo_ruta_ficha") Is DBNull.Value Then
                    pFichaArticuloRuta_ficha = ""
                Else
                    pFichaArticuloRuta_ficha = CStr(row_tmp.Item("ficha_articulo_ruta_ficha"))
                End If

                If row_tmp.Item("Iva_catalogo") Is DBNull.Value Then
                    pIva_cat = "0"
                Else
                    pIva_cat = CStr(row_tmp.Item("Iva_catalogo"))
                End If

                ' Volumen, Portes and Portes_pvl use CDbl directly instead of cambioSeparadorDec,
                ' so a text value here must already parse under the current culture.
                If row_tmp.Item("Volumen") Is DBNull.Value Then
                    pVolumen = 0
                Else
                    pVolumen = CDbl(row_tmp.Item("Volumen"))
                End If

                If row_tmp.Item("Portes") Is DBNull.Value Then
                    pPortes = 0
                Else
                    pPortes = CDbl(row_tmp.Item("Portes"))
                End If

                If row_tmp.Item("Portes_pvl") Is DBNull.Value Then
                    pPortes_pvl = 0
                Else
                    pPortes_pvl = CDbl(row_tmp.Item("Portes_pvl"))
                End If

                If row_tmp.Item("Margen_unitario") Is DBNull.Value Then
                    pMargen_unitario_bruto = "0"
                Else
                    pMargen_unitario_bruto = CStr(row_tmp.Item("Margen_unitario"))
                End If

                If row_tmp.Item("ficha_articulo_ruta_ficha_al") Is DBNull.Value Then
                    pFicha_articulo_ruta_ficha_al = ""
                Else
                    pFicha_articulo_ruta_ficha_al = CStr(row_tmp.Item("ficha_articulo_ruta_ficha_al"))
                End If

                If row_tmp.Item("Portes_pedido_oferta") Is DBNull.Value Then
                    pPortes_pedido_oferta = "0"
                Else
                    pPortes_pedido_oferta = CStr(row_tmp.Item("Portes_pedido_oferta"))
                End If

                If row_tmp.Item("Tipo_evolutivo") Is DBNull.Value Then
                    pTipo_evol_precio = "0"
                Else
                    pTipo_evol_precio = CStr(row_tmp.Item("Tipo_evolutivo"))
                End If

                If row_tmp.Item("ficha_evol_precio_ruta_ficha") Is DBNull.Value Then
                    pFicha_Evol_Precio = ""
                Else
                    pFicha_Evol_Precio = CStr(row_tmp.Item("ficha_evol_precio_ruta_ficha"))
                End If

                If row_tmp.Item("Tipo_precio_general") Is DBNull.Value Then
                    pTipo_Precio_General = ""
                Else
                    pTipo_Precio_General = CStr(row_tmp.Item("Tipo_precio_general"))
                End If

                ' CInt rounds a fractional Lote_producto to the nearest integer, with halves going
                ' to the even neighbour, so 2.5 gives 2 and 3.5 gives 4.
                If row_tmp.Item("Lote_producto") Is DBNull.Value Then
                    pLote_producto = CInt("0")
                Else
                    pLote_producto = CInt(row_tmp.Item("Lote_producto"))
                End If

                If row_tmp.Item("Tipo_precio_pvl") Is DBNull.Value Then
                    pTipo_Precio_PVL = ""
                Else
                    pTipo_Precio_PVL = CStr(row_tmp.Item("Tipo_precio_pvl"))
                End If

                If row_tmp.Item("Comentario_no_estructura") Is DBNull.Value Then
                    pComentario_no_estructura = ""
                Else
                    pComentario_no_estructura = CStr(row_tmp.Item("Comentario_no_estructura"))
                End If

                'Descuentos por fabricante
                arrayCodFabricMarca = pId.Trim.Split("_"c)
                ' When pId does not split into exactly two parts, both keys are empty.
                If arrayCodFabricMarca.Length = 2 Then
                    ' An id such as "12_AB" gives "12" and "AB". Split keeps empty parts, so "12_"
                    ' gives "12" and an empty second key.
                    pOfer_art_marca = arrayCodFabricMarca(0)
                    pClave_art_marca = arrayCodFabricMarca(1)
                Else
                    pOfer_art_marca = ""
                    pClave_art_marca = ""
                End If

                ' The empty Hashtable created here is replaced by the one
                ' getValorTarifaFabricanteCatalogo returns.
                prices = New Hashtable
                prices = getValorTarifaFabricanteCatalogo(pOfer_art_marca, pClave_art_marca, pIdArt)

                'PRECIO Estandar
                precio_estandar_tarifa = CStr(prices("0"))
                ' A value containing a percent sign becomes a multiplier. "15%" is cut to "15",
                ' then 15 / 100 + 1 gives 1.15, which is passed through cambioSeparadorDec. A
                ' value without "%" is used unchanged.
                If precio_estandar_tarifa.IndexOf("%") <> -1 Then
                    precio_estandar_tarifa = precio_estandar_tarifa.Substring(0, precio_estandar_tarifa.IndexOf("%"))
                    precio_estandar_tarifa = CStr(CDbl(precio_estandar_tarifa) / 100 + 1)
                    precio_estandar_tarifa = CStr(cambioSeparadorDec(precio_estandar_tarifa))
                End If

                'DESCUENTO COSTE
                descuento_coste_tarifa = CStr(prices("7"))
                ' Same percent-to-multiplier step as for the standard price: "-10%" gives -10 /
                ' 100 + 1 = 0.9.
                If descuento_coste_tarifa.IndexOf("%") <> -1 Then
                    descuento_coste_tarifa = descuento_coste_tarifa.Substring(0, descuento_coste_tarifa.IndexOf("%"))
                    descuento_coste_tarifa = CStr(CDbl(descuento_coste_tarifa) / 100 + 1)
                    descuento_coste_tarifa = CStr(cambioSeparadorDec(descuento_coste_tarifa))
                End If

                'PRECIO ALTO
                precio_alto_tarifa = CStr(prices("9"))
                ' Same step again: "20%" gives 1.2, while a plain "20" stays "20".
                If precio_alto_tarifa.IndexOf("%") <> -1 Then
                    precio_alto_tarifa = precio_alto_tarifa.Substring(0, precio_alto_tarifa.IndexOf("%"))
                    precio_alto_tarifa = CStr(CDbl(precio_alto_tarifa) / 100 + 1)
                    precio_alto_tarifa = CStr(cambioSeparadorDec(precio_alto_tarifa))
                End If

                ' The three tariff texts are placed between the fixed markers online1 to online4.
                ' With values 1.15, 0.9 and 20, fichaPrecio reads
                ' online11.15online20.9online320online4. That text is then set in a blue span
                ' between the internal comment and the material comment, joined by a backslash.
                fichaPrecio = "online1" & precio_estandar_tarifa & "online2" & descuento_coste_tarifa & "online3" & precio_alto_tarifa & "online4"
                ficha_act_ruta_ficha = pComent_interno & "<SPAN style=""COLOR:blue"">" & fichaPrecio & "</SPAN>\" & pComent_material

                pOfertable = CBool(row_tmp.Item("ofertable"))

                If row_tmp.Item("Entra_como_pvl") Is DBNull.Value Then
                    pEntra_como_pvl = False
                Else
                    pEntra_como_pvl = CBool(row_tmp.Item("Entra_como_pvl"))
                End If

                ' The same markup is passed either way; only the second argument differs, 1 for
                ' ofertable rows and 0 otherwise.
                If pOfertable Then
                    codigo_leido = LeerCodigoJavaScript(ficha_act_ruta_ficha, 1)
                Else
                    codigo_leido = LeerCodigoJavaScript(ficha_act_ruta_ficha, 0)
                End If

                ' GetPuntos and GetPlus are called only after a successful read. Their results
                ' replace the row's Importe, rounded to gg_decimales_importes decimals, and
                ' Cantidad_bruta. On a failed read, the values taken from the row are kept.
                If codigo_leido Then
                    pImporte = GetPuntos()
                    pImporte = redondeo(CDec(pImporte), gg_decimales_importes)
                    pFormulaCantidad = CStr(GetPlus())
                End If

                'Aplicamos parametros
                aplicaParametros(pId, pIdArt, pImporte, pFormulaCantidad, pPrecio_oferta, pPorcentaje_descuento_acuerdo, _
                                 pPorcentaje_acuerdo, pDescuento_cliente, pDescuento_pronto_pago, _
                                 diferencia_modificada, importe_modificado_tot, importe_modificado_base, importe_modificado_imp, pModif_linea_nivel_sup, _
                                 pPeso, CodeBox.Text, pCalculo_ahorro_estandar, pPorcentaje_dto_1, pOrden_capitulo_bk, "", _
                                 cantidad_parametrizada, -1, True, True)

                ' This is read after aplicaParametros has run. Like the other CBool reads, it
                ' throws if the column is null.
                modificada_oferta = CBool(row_tmp.Item("modificada_oferta"))

                ' This scales the importe by the quantity: an importe of 150 with a null
                ' Cantidad_PVL, which defaults to 1, gives 150.
                total_parametrizado = pImporte * cantidad_parametrizada

                ' A new id is fetched for every row, after the previous row's insert. It serves as
                ' the line id for guardarAcabados, insertarLineasDetalle and the follow-up
                ' command's where clause. The id_detalle_temp read from the row is not reused for
                ' it.
                max_id_presupuesto_temp = getMaxID("id_detalle_temp", "id", gg_cnLanneRix)

                ' For lines of original type 0 with an Id_articulo_bk of 0, the row's temporary
                ' id, new id, cost criterion, importe, agreement percentage and discounts are
                ' copied into the _bk variables. These live outside the loop, so they hold the
                ' last matching row's values.
                If pTipoLineaOriginal = 0 And pId_Articulo_Bk = "0" Then
                    pOrden_bk = pIdLinea
                    pICB_Btw = max_id_presupuesto_temp
                    pCriterio_bk = pCriterio_coste
                    pDiferencia_Presupuesto_bk = pImporte
                    pId_fabricante_bk = pPorcentaje_acuerdo
                    pDescuento_cliente_bk = pDescuento_cliente
                    pGps_bk = pDescuento_pronto_pago
                End If

                ' Only lines of original type 1 go through guardarAcabados. Its return value
                ' replaces permitir_modif_padres for the insert that follows, so this call has to
                ' stay before insertarLineasDetalle.
                If pTipoLineaOriginal = 1 Then
                    pPermitir_Modif_Padres = guardarAcabados(max_id_presupuesto_temp, g_id_presupuesto, pId.Trim, pCodigo_Raiz_Desglose, _
                        pCapitulo_BK, pPrecio_Bruto, pPorcentaje_ahorro_estandar, pPrecio_estandar, pPrecio_unitario, pPrecio_coste, _
                        pDiferencia, pPrecio_Iva, pPrecio_Tarifa, pFicha_Evol_Precio, False)
                End If

                ' The line is inserted under g_id_presupuesto with the new id. Double values are
                ' turned into text with CStr, which follows the current culture, while text fields
                ' keep the form they were read or converted in.
                insertarLineasDetalle(g_id_presupuesto, max_id_presupuesto_temp, pId, pOrden, _
                                      pIdArt, pCodigo_Raiz_Desglose, pDescripcion, pDescVar, pTipoPrecio, pUnidades, pCantidad, _
                                      pPrecio_estandar, pPrecio_unitario, pPrecio_coste, pDiferencia, pPrecio_Iva, pPrecio_Tarifa, _
                                      pPorcentaje_dto_1, pId_Articulo_Bk, pValorAux1, pValorAux2, pValorAux3, pCriterio_coste, pTipoLineaOriginal, _
                                      diferencia_modificada, importe_modificado_tot, importe_modificado_base, importe_modificado_imp, pModif_linea_nivel_sup, _
                                      pOfertable, modificada_oferta, pComent_interno, pComent_material, pCapitulo_BK, _
                                      CStr(pPorcentaje_acuerdo), CStr(pDescuento_cliente), CStr(cantidad_parametrizada), CStr(pPrecio_mas_Alto), _
                                      CStr(pDescuento_pronto_pago), CStr(pImporte), pFormulaCantidad, pPeso, pPrecio_Bruto, pPorcentaje_ahorro_estandar, _
                                      pCalculo_ahorro_estandar, pOrden_capitulo_bk, pPermitir_Modif_Padres, pImagen, pFichaArticuloRuta_ficha, pIva_cat, _
                                      CStr(pVolumen), CStr(pPortes), CStr(pPortes_pvl), CStr(pPrecio_oferta), CStr(pPorcentaje_descuento_acuerdo), _
                                      pMargen_unitario_bruto, pTipo_evol_precio, pFicha_articulo_ruta_ficha_al, pPortes_pedido_oferta, pFicha_Evol_Precio, _
                                      pTipo_Precio_General, CStr(pLote_producto), False, pDesvio, False, pTipo_Precio_PVL, _
                                      CStr(total_parametrizado), pEntra_como_pvl, pComentario_no_estructura)

                ' One further command on gg_cnLanneRix runs for each inserted line. Its text is
                ' built from the lot number, the document id and the new line id.
                pcommand_temp = gg_cnLanneRix.CreateCommand
                pcommand_temp.CommandText = "'" & CStr(pLote_producto) & "' where id_documento= " & CStr(g_id_presupuesto) & " and id_detalle_temp=" & CStr(max_id_presupuesto_temp)
                pcommand_temp.ExecuteNonQuery()

                ' The counter moves only after both the insert and the follow-up command have
                ' returned, so the bar counts rows fully written.
                conta_act += 1

                ProgressIndicator.Value = conta_act

                ' Refresh repaints the panel at once, because the loop runs on the form's thread
                ' and would otherwise hold back painting until it ends.
                ContentPanel.Refresh()

            Next

        Catch ex As Exception
            ' The exception is written to the log and rethrown, so the caller learns that the
            ' rebuild stopped early.
            escribirFicheroLog("" & ex.TargetSite.Name & "" & ex.ToString)
            ' A bare Throw rethrows the same exception and keeps its original stack trace. Lines
            ' inserted before the failure stay in place, and the deleted lines are not restored
            ' here.
            Throw
        End Try
    End Sub

End Class
End Namespace
