' Turns the finish group picked in a ucPanelInfoGrupo panel into detail lines of the current
' budget (_budgetId) in tbl_pedido_cli_det. The group and each piece, from the panel's list and
' from PendingPanels, become an Acabados entry in a SortedList keyed 1, 2, 3 and so on. That list
' is then walked in key order to build one DataRow per entry, with its numbering, prices, an image
' from the catalogue database and its decoration position strings. The first entry becomes the
' parent line and every later entry a child line numbered after it. The rows go to Agrupar, the
' marked line's served state is copied to every line of the budget, and the budget is reloaded on
' gg_frm_lannerix.
Imports System.Data.OleDb
Imports DataLayer.DL_General
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

    ''' <summary>
    ''' Reads the group and its pieces from c_acabados. Pieces that are not in LstPiezas must
    ''' already be in PendingPanels. The Try block covers all the work, so any failure stops partway
    ''' and is only written to the log file, with no message to the user.
    ''' </summary>
    Private Sub SaveInfoGroup(ByVal c_acabados As ucPanelInfoGrupo)
        Dim plazo, tipoEntrada, marcaLinea As Integer
        Dim descuento1 As String
        Dim acabadoPrincipal As Acabados
        Dim adAux As OleDbDataAdapter
        Dim altoLinea, grupoAlto, grupoAncho As String
        Dim nElem As SortedList
        Dim primera As Boolean
        Dim coloresPintados, fabricanteCatalogo As String
        Dim cm As OleDbCommand
        Dim codigo, codigoOrig As String
        Dim objetoAux As Object
        Dim contadorAux, contadorNL As Integer
        Dim numLineaPedido, sNextConf, descripcion, grupoDescripcion As String
        Dim dsLineasAux As DataSet
        Dim codigoIva As String
        Dim esMueble, linDirecta, linPres, linDeco, esOferta As Boolean
        Dim fondoLinea, grupoFondo, dado, escalado, codAuxiliar, pedidoCliente As String
        Dim nextId, idProveedor, idEntidad, ordenConf As Integer
        Dim idPedido As Integer
        Dim tarifaActivada As Boolean
        Dim coste, precioAuxiliar, costeCompra As Double
        Dim textoAux1, textoAux2 As String
        Dim costeAuxiliar As Double
        Dim indice, posicion As Integer
        Dim anchoLinea, dtoEstandarProveedor, lineaAux, catBase, proveedor As String
        Dim fila As DataRow
        Dim respetarPrecio As Boolean
        Dim observacion As String
        Dim noPasaPresupuesto As Boolean
        Dim textoAux3, codLinea, codLineaBase As String
        Dim posicionLinea As Integer
        Dim alto, fondo, ancho, refCatalogo As String
        Dim imagen() As Byte
        Dim referenciaTemp As String
        Dim indiceAux As Integer
        Dim decoAcabadoInsertar, decoAcabadosTotal As String
        Dim precio As Double = 0
        coste = 0
        costeCompra = 0
        Dim precioGrupo As Double
        Dim anchoParam, altoParam, textoAux4 As String
        Dim pvp As Double = 0
        precioAuxiliar = 0
        costeAuxiliar = 0
        referenciaTemp = ""
        descuento1 = ""
        imagen = Nothing
        noPasaPresupuesto = False
        objetoAux = Nothing
        Dim referencia, lote, resumen, resumenOriginal As String
        Dim fotoAux As Object = Nothing
        contadorAux = 0
        indiceAux = 0
        nElem = Nothing
        indice = 1
        primera = True
        sNextConf = ""
        codLineaBase = ""
        contadorNL = 1
        Dim grupoResumen, grupoResumenOrig, dtoUnidadesProveedor, portesCompra, decoLinea As String
        Dim textoColoresPintados As String = ""
        acabadoPrincipal = Nothing
        decoAcabadoInsertar = ""
        decoAcabadosTotal = ""
        posicionLinea = -1
        respetarPrecio = True
        idEntidad = 0
        codigo = ""
        Dim esDescuento As Integer
        Dim grupoTipo As String = ""
        grupoResumen = ""
        grupoResumenOrig = ""
        grupoDescripcion = ""
        grupoAncho = ""
        grupoAlto = ""
        grupoFondo = ""
        precioGrupo = 0
        posicion = 1
        codigoOrig = ""
        Dim posicionesDecoEstandar As String
        Dim acabadoGrupo As Acabados
        Dim servido As String

        Try
            idEntidad = c_acabados.id_entidad
            codigo = c_acabados.codigo
            codigoOrig = c_acabados.codigo_orig
            grupoTipo = c_acabados.tipo
            grupoResumen = c_acabados.resumen
            grupoResumenOrig = c_acabados.resumen_orig
            grupoDescripcion = c_acabados.descripcion
            grupoAncho = c_acabados.ancho
            grupoAlto = c_acabados.alto
            grupoFondo = c_acabados.fondo
            precioGrupo = c_acabados.precio
            dsLineasAux = New DataSet
            ' Loads the budget's existing lines ordered by orden, so the new rows are appended to
            ' this table. Its schema supplies the columns used by NewRow below.
            adAux = New OleDbDataAdapter("select * from tbl_pedido_cli_det where " & _
                                         "id_pedido_li_det=" & _budgetId & " order by orden;", gg_cnLanneRix)
            adAux.Fill(dsLineasAux, "tbl_pedido_cli_det")
            ' The integer keys keep insertion order when the list is enumerated later. The loop
            ' there depends on key 1, the group, coming first.
            nElem = New SortedList
            acabadoGrupo = New Acabados(idEntidad)
            acabadoGrupo.Code = codigo
            acabadoGrupo.Name = codigoOrig
            acabadoGrupo.Color = grupoResumen
            acabadoGrupo.Material = grupoResumenOrig
            ' Dimensions are carried in Price (alto), Unit (ancho) and Notes (fondo), and the
            ' price in Texture. The row loop reads them back with exactly this mapping, so both
            ' sides must change together.
            acabadoGrupo.Price = grupoAlto
            acabadoGrupo.Unit = grupoAncho
            acabadoGrupo.Notes = grupoFondo
            ' Label is a placeholder. It is replaced after both piece loops by the positions of
            ' all the pieces.
            acabadoGrupo.Label = "N"
            acabadoGrupo.Texture = precioGrupo
            nElem.Add(indice, acabadoGrupo)

            ' Each list item becomes one piece entry. Its Tag, when set, is a list of
            ' PanelAcabadoSel selections; without a Tag the item's own Text is used for colour and
            ' material.
            For Each lvItem As ListViewItem In c_acabados.LstPiezas.Items
                indice += 1
                Dim pocAcabadosFoto As New Acabados(idEntidad)
                Dim posiciones As String = ""
                Dim sComponentesAcabado As New SortedList
                Dim precio_acabado As String = ""
                If lvItem.Tag IsNot Nothing Then
                    ' Each selection overwrites the code, quantity and dimensions, so the last
                    ' selection in the Tag wins. Positions and components accumulate across all
                    ' selections.
                    For Each pocAcabado As PanelAcabadoSel In lvItem.Tag
                        pocAcabadosFoto.Code = pocAcabado.m_ref
                        pocAcabadosFoto.Name = pocAcabado.m_ref
                        pocAcabadosFoto.Order = pocAcabado.m_cantidad

                        pocAcabadosFoto.Price = pocAcabado.m_alto
                        pocAcabadosFoto.Unit = pocAcabado.m_ancho
                        pocAcabadosFoto.Notes = pocAcabado.m_fondo
                        ' One selection flagged as not passing to the budget is enough to mark the
                        ' whole piece inactive. Nothing sets it back to active.
                        If pocAcabado.m_no_pasa_presupuesto Then
                            pocAcabadosFoto.Active = False
                        End If
                        posiciones += pocAcabado.m_posicion_opcion & ","
                        ' SortedList.Add throws on a repeated key. Two selections with the same
                        ' index and position would therefore abort the save through the Catch
                        ' below. The "index#position" value is split on "#" in the row loop.
                        sComponentesAcabado.Add(pocAcabado.m_indice & "." & pocAcabado.m_posicion, _
                                                pocAcabado.m_indice & "#" & pocAcabado.m_posicion)
                        decoAcabadoInsertar += pocAcabado.m_indice & "#" & pocAcabado.m_posicion & "_"
                        precio_acabado = pocAcabado.m_precio
                    Next
                End If
                pocAcabadosFoto.Lookup = sComponentesAcabado
                ' Only the first selection decides colour and material. An empty Tag list falls
                ' back to the item text, the same as a missing Tag.
                If lvItem.Tag IsNot Nothing Then
                    If CType(lvItem.Tag, ArrayList).Count > 0 Then
                        pocAcabadosFoto.Color = CType(CType(lvItem.Tag, ArrayList).Item(0), PanelAcabadoSel).m_res
                        pocAcabadosFoto.Material = CType(CType(lvItem.Tag, ArrayList).Item(0), PanelAcabadoSel).m_res_orig
                    Else
                        pocAcabadosFoto.Color = lvItem.Text
                        pocAcabadosFoto.Material = lvItem.Text
                    End If
                Else
                    pocAcabadosFoto.Color = lvItem.Text
                    pocAcabadosFoto.Material = lvItem.Text
                End If
                ' Texture holds the last selection's price as text. An empty string here becomes a
                ' zero price in the row loop.
                pocAcabadosFoto.Texture = precio_acabado
                pocAcabadosFoto.Label = posiciones.Trim

                ' The Alias keeps this piece's own "index#position_" chain. decoAcabadoInsertar is
                ' cleared after the piece, so the chain does not leak into the next one.
                pocAcabadosFoto.[Alias] = decoAcabadoInsertar.Trim
                nElem.Add(indice, pocAcabadosFoto)

                ' Each piece's positions are also added to running totals for the whole group.
                ' These totals feed the group entry's Label and its deco_linea2.
                textoColoresPintados += posiciones
                decoAcabadosTotal += decoAcabadoInsertar
                decoAcabadoInsertar = ""
            Next

            ' Same as the loop above, with three differences: the name comes from m_ref_aux, the
            ' separators are ":" and "|" instead of "," and "#", and each entry is forced inactive
            ' and visible.
            For Each lvItem As ListViewItem In PendingPanels
                indice += 1
                Dim pocAcabadosFoto As New Acabados(idEntidad)
                Dim posiciones As String = ""
                Dim sComponentesAcabado As New SortedList
                Dim precio_acabado As String = ""
                If lvItem.Tag IsNot Nothing Then
                    For Each pocAcabado As PanelAcabadoSel In lvItem.Tag
                        pocAcabadosFoto.Code = pocAcabado.m_ref
                        pocAcabadosFoto.Name = pocAcabado.m_ref_aux
                        pocAcabadosFoto.Order = pocAcabado.m_cantidad

                        pocAcabadosFoto.Price = pocAcabado.m_alto
                        pocAcabadosFoto.Unit = pocAcabado.m_ancho
                        pocAcabadosFoto.Notes = pocAcabado.m_fondo
                        If pocAcabado.m_no_pasa_presupuesto Then
                            pocAcabadosFoto.Active = False
                        End If
                        posiciones += pocAcabado.m_posicion_opcion & ":"
                        sComponentesAcabado.Add(pocAcabado.m_indice & "|" & pocAcabado.m_posicion, _
                                                pocAcabado.m_indice & ":" & pocAcabado.m_posicion)
                        decoAcabadoInsertar += pocAcabado.m_indice & ":" & pocAcabado.m_posicion & "_"
                        precio_acabado = pocAcabado.m_precio
                    Next
                End If
                pocAcabadosFoto.Lookup = sComponentesAcabado
                If lvItem.Tag IsNot Nothing Then
                    If CType(lvItem.Tag, ArrayList).Count > 0 Then
                        pocAcabadosFoto.Color = CType(CType(lvItem.Tag, ArrayList).Item(0), PanelAcabadoSel).m_res
                        pocAcabadosFoto.Material = CType(CType(lvItem.Tag, ArrayList).Item(0), PanelAcabadoSel).m_res_orig
                    Else
                        pocAcabadosFoto.Color = lvItem.Text
                        pocAcabadosFoto.Material = lvItem.Text
                    End If
                Else
                    pocAcabadosFoto.Color = lvItem.Text
                    pocAcabadosFoto.Material = lvItem.Text
                End If
                pocAcabadosFoto.Texture = precio_acabado
                pocAcabadosFoto.Label = posiciones.Trim

                pocAcabadosFoto.[Alias] = decoAcabadoInsertar.Trim
                ' Setting Active to False and Visible to True makes the row loop mark these lines
                ' as not passing to the budget, whatever the selections said.
                pocAcabadosFoto.Active = False
                pocAcabadosFoto.Visible = True

                nElem.Add(indice, pocAcabadosFoto)

                textoColoresPintados += posiciones
                decoAcabadosTotal += decoAcabadoInsertar
                decoAcabadoInsertar = ""
            Next

            decoAcabadoInsertar = ""

            ' Gives the group entry every piece's positions. For example, pieces with "1,2," and
            ' "3," give the group Label "1,2,3,".
            acabadoPrincipal = CType(nElem(1), Acabados)
            acabadoPrincipal.Label = textoColoresPintados.Trim
            nElem(1) = acabadoPrincipal

            ' The keys are enumerated in ascending order, so the group (key 1) produces the parent
            ' line first and the pieces follow in the order they were added.
            For Each de As DictionaryEntry In nElem
                fila = dsLineasAux.Tables("tbl_pedido_cli_det").NewRow()

                ' The id is read from the database once per row.
                nextId = getMaxID1("tbl_pedido_cli_det", "id_pedido_cli_det", gg_cnLanneRix)

                pedidoCliente = ""
                fabricanteCatalogo = g_fabricante_catalogo
                lineaAux = ""

                ' g_fabricante_catalogo is expected to contain a "." and a "-". For example,
                ' "P.X-CAT" gives proveedor "P" and catBase "CAT". A non-empty value without "."
                ' throws in Substring and ends the save in the Catch.
                If fabricanteCatalogo.Length > 0 Then
                    proveedor = fabricanteCatalogo.Substring(0, fabricanteCatalogo.IndexOf("."))
                    catBase = fabricanteCatalogo.Substring(fabricanteCatalogo.IndexOf("-") + 1)
                Else
                    proveedor = ""
                    catBase = ""
                End If

                idProveedor = getIdCatalogo(catBase)

                ' The reference used for the image lookup and for cod_linea comes from Title,
                ' which the loops above do not set.
                referencia = CType(de.Value, Acabados).Title
                lote = CType(de.Value, Acabados).Name
                resumen = CType(de.Value, Acabados).Color
                descripcion = ""
                observacion = ""
                altoLinea = CType(de.Value, Acabados).Price
                anchoLinea = CType(de.Value, Acabados).Unit
                fondoLinea = CType(de.Value, Acabados).Notes
                alto = CType(de.Value, Acabados).Price
                ancho = CType(de.Value, Acabados).Unit
                fondo = CType(de.Value, Acabados).Notes
                coloresPintados = ""
                idPedido = _budgetId
                plazo = 0
                tipoEntrada = 0
                marcaLinea = 0
                decoAcabadoInsertar = ""

                ' A line is flagged as not passing to the budget when its entry is inactive or
                ' visible. In practice this means every pending-panel entry, plus any piece with a
                ' flagged selection.
                If Not CBool(CType(de.Value, Acabados).Active) Or CBool(CType(de.Value, Acabados).Visible) Then
                    noPasaPresupuesto = True
                Else
                    noPasaPresupuesto = False
                End If

                ' The parent line takes a fresh line number and the next free position. Its number
                ' is kept in sNextConf, and every child line points back to it through orden_conf.
                If primera Then
                    resumenOriginal = c_acabados.resumen_orig
                    ordenConf = 0

                    ' Lines use the current maximum of num_linea_pedido as returned by getMaxID1.
                    ' Child lines count on from it in memory, not through further database reads.
                    numLineaPedido = CStr(getMaxID1("tbl_pedido_cli_det", "num_linea_pedido", gg_cnLanneRix))

                    esDescuento = 0
                    codLinea = CType(de.Value, Acabados).Title & "."
                    codLineaBase = codLinea

                    ' posicion starts at the budget's next ordering slot. Each line, parent or
                    ' child, takes the current value and then increments it, so the new lines stay
                    ' consecutive.
                    posicion = getMaxOrdenacionLineas(_budgetId)

                    posicionLinea = posicion
                    posicion += 1
                    sNextConf = numLineaPedido

                    decoLinea = CType(de.Value, Acabados).Label
                    decoAcabadoInsertar = decoAcabadosTotal

                    primera = False
                Else
                    resumenOriginal = CType(de.Value, Acabados).Material
                    ordenConf = CInt(sNextConf)
                    ' Child numbers follow the parent's. For example, a parent numbered 57 gives
                    ' children 58, 59 and so on, each with orden_conf 57.
                    numLineaPedido = CStr(CDbl(sNextConf) + contadorNL)
                    decoLinea = ""

                    esDescuento = 1

                    ' Builds the child code from the parent code. For example, Title "R" gives the
                    ' parent "R." and the children "R." & "." & "001", then "002", and so on.
                    codLinea = codLineaBase & "." & CStr(contadorNL).PadLeft(3, "0"c)

                    posicionLinea = posicion

                    posicion += 1

                    contadorNL += 1
                End If

                linDirecta = False
                linDeco = False
                linPres = False
                esOferta = False
                tarifaActivada = False
                esMueble = False

                escalado = ""
                codAuxiliar = ""

                ' A blank Texture (for example, a piece with no selections) gives zero for all
                ' four amounts. Otherwise the same number is used as price, cost, purchase cost
                ' and retail price.
                If Trim(CStr(CType(de.Value, Acabados).Texture)) = "" Then
                    precio = 0
                    coste = 0
                    costeCompra = 0
                    pvp = 0
                Else
                    precio = CDbl(CType(de.Value, Acabados).Texture)
                    coste = CDbl(CType(de.Value, Acabados).Texture)
                    costeCompra = CDbl(CType(de.Value, Acabados).Texture)
                    pvp = CDbl(CType(de.Value, Acabados).Texture)
                End If

                dtoEstandarProveedor = ""
                dtoUnidadesProveedor = ""
                portesCompra = ""

                ' A new command for each row keeps each lookup with a single parameter. Parent
                ' lines (esDescuento 0) read imagenes_complementos, child lines read
                ' tbl_catalogos.
                gg_cm = gg_cnCatalogo.CreateCommand()

                If esDescuento = 1 Then
                    gg_cm.CommandText = "select tbl_catalogos.imagen from tbl_catalogos where tbl_catalogos.cat = ?;"
                    gg_cm.Parameters.AddWithValue("@cat", referencia)
                ElseIf esDescuento = 0 Then
                    gg_cm.CommandText = "select imagenes_complementos.imagen from imagenes_complementos where imagenes_complementos.cat = ?;"
                    gg_cm.Parameters.AddWithValue("@cat", referencia)
                End If

                Dim imagenObj As Object
                imagenObj = Nothing
                imagenObj = gg_cm.ExecuteScalar()
                imagen = Nothing
                ' A NULL or missing image leaves imagen as Nothing, which is stored as DBNull. If
                ' decompression returns Nothing, the code falls back to fotoAux.
                If imagenObj IsNot Nothing AndAlso Not IsDBNull(imagenObj) Then
                    imagen = descomprimir(CType(imagenObj, Byte()))
                    If imagen Is Nothing Then
                        imagen = CType(fotoAux, Byte())
                    End If
                End If

                posicionesDecoEstandar = ""

                ' Rebuilds the components as "index|position" pairs joined by commas, then strips
                ' the trailing comma. For example, values "1#2" and "3#4" give "1|2,3|4". The
                ' group entry instead keeps the "_"-joined total assigned in the parent branch.
                If CType(de.Value, Acabados).Lookup IsNot Nothing Then
                    For Each pos As DictionaryEntry In CType(de.Value, Acabados).Lookup
                        Dim pos_array() As String
                        ' Only values with exactly one "#" are used. Any other shape is skipped
                        ' without error.
                        pos_array = pos.Value.Split("#")
                        If pos_array.Length = 2 Then
                            decoAcabadoInsertar += pos_array(0) & "|" & pos_array(1) & ","
                        End If
                    Next
                    If decoAcabadoInsertar.Trim.Length > 0 Then
                        If decoAcabadoInsertar.Trim.LastIndexOf(",") + 1 = decoAcabadoInsertar.Trim.Length Then
                            decoAcabadoInsertar = decoAcabadoInsertar.Trim.Substring(0, decoAcabadoInsertar.Trim.Length - 1).Trim
                        End If
                    End If
                End If

                ' This overwrites the deco line set in either branch above. Every row stores its
                ' entry's Label: all positions for the group, its own positions for a piece.
                decoLinea = CType(de.Value, Acabados).Label

                refCatalogo = ""
                dado = "N"
                textoAux4 = ""
                textoAux1 = ""
                textoAux2 = ""
                altoParam = "0"
                anchoParam = "0"
                codigoIva = ""
                textoAux3 = ""

                ' Called with the price, cost, IVA code and flag variables just before they are
                ' written. The row receives whatever values they hold after this call.
                aplicaParametros(fabricanteCatalogo, lote, pvp, referenciaTemp, altoParam, anchoParam, precio, coste, costeCompra _
                                 , linDirecta, linDeco, linPres, esOferta, tarifaActivada, dtoEstandarProveedor, 0, codigoIva _
                                 , coloresPintados, posicionesDecoEstandar, "", precioAuxiliar, costeAuxiliar, True, True)

                ' Maps each variable to its column. The dimensions go to both the entered and the
                ' calculated columns, and pvp also fills pvp_original.
                fila("id_pedido_cli_det") = nextId
                fila("pedido_cli") = pedidoCliente
                fila("proveedor") = fabricanteCatalogo
                fila("cat_base") = g_nombre_catalogo
                fila("cat_proveedor") = idProveedor
                fila("referencia") = referencia
                fila("lote") = lote
                fila("resumen") = resumen
                fila("resumen_original") = resumenOriginal
                fila("descripcion") = descripcion
                fila("observacion") = observacion
                fila("alto") = altoLinea
                fila("ancho") = anchoLinea
                fila("fondo") = fondoLinea
                fila("alto_calc") = alto
                fila("ancho_calc") = ancho
                fila("fondo_calc") = fondo
                fila("colores_pintados") = coloresPintados
                fila("id_pedido_li_det") = _budgetId
                fila("orden_conf") = ordenConf
                fila("plazo") = plazo
                fila("tipoentrada") = tipoEntrada
                fila("marca") = marcaLinea
                fila("num_linea_pedido") = numLineaPedido
                fila("es_descuento") = esDescuento
                fila("lineadirecta") = linDirecta
                fila("lin_pres") = linPres
                fila("hay_deco") = linDeco
                fila("es_oferta") = esOferta
                fila("tarifa_activada") = tarifaActivada
                fila("es_mueble") = esMueble
                fila("escalado") = escalado
                fila("cod_auxiliar") = codAuxiliar
                fila("deco_linea") = decoLinea.Trim()
                fila("precio") = precio
                fila("cod_iva") = codigoIva
                fila("coste") = coste
                fila("coste_compra") = costeCompra
                fila("pvp") = pvp
                fila("pvp_original") = pvp
                fila("dto_estandar_proveedor") = dtoEstandarProveedor
                fila("dto_unidades_proveedor") = dtoUnidadesProveedor
                fila("portes_compra") = portesCompra
                ' IIf evaluates both branches, which is harmless here. A missing image is stored
                ' as DBNull rather than as an empty array.
                fila("imagen") = IIf(imagen Is Nothing, DBNull.Value, imagen)
                fila("posiciones_dto_estandar") = posicionesDecoEstandar
                fila("descuento1") = descuento1
                fila("ref_catalogo") = refCatalogo
                fila("det_lin") = ""
                fila("no_comprable") = 0
                fila("no_facturar_dto") = 0
                fila("repercutir_proveedor") = 0
                fila("no_pasa_factura") = 0
                fila("respetar_calc_lannerix") = 0
                fila("cod_linea") = codLinea
                fila("no_servido_stock") = 0
                fila("por_definir") = 0
                fila("deco_linea2") = decoAcabadoInsertar.Trim()
                fila("posicion") = posicionLinea
                fila("respetar_precio") = respetarPrecio
                fila("no_pasa_presupuesto") = noPasaPresupuesto

                ' AcceptChanges leaves every row in the Unchanged state. This table therefore
                ' reaches Agrupar holding the old and the new lines, with none marked as added.
                dsLineasAux.Tables("tbl_pedido_cli_det").Rows.Add(fila)
                dsLineasAux.AcceptChanges()
            Next

            servido = ""
            ' The served state is read only when a line is marked. When no row matches, or its
            ' column is NULL, servido stays empty, which the check after Agrupar treats as nothing
            ' to copy.
            If CDbl(gg_frm_lannerix.g_idFilaMarcada) <> 0 Then
                cm = gg_cnLanneRix.CreateCommand()
                cm.CommandText = "select tbl_pedido_cli_det.servido from tbl_pedido_cli_det where " & _
                                "tbl_pedido_cli_det.id_pedido_li_det=" & _budgetId & _
                                " and tbl_pedido_cli_det.id_pedido_cli_det=?"
                cm.Parameters.AddWithValue("@id_pedido_cli_det", gg_frm_lannerix.g_idFilaMarcada)
                Dim servidoObj As Object = cm.ExecuteScalar()
                If Not IsDBNull(servidoObj) Then
                    servido = CStr(servidoObj)
                End If
            End If

            ' Agrupar gets the whole table, with the budget's existing lines followed by the rows
            ' just built.
            Agrupar(dsLineasAux.Tables("tbl_pedido_cli_det"))

            ' Runs only when the served state was actually read. It then copies that state to
            ' every line of the budget and renumbers their positions.
            If servido IsNot Nothing Then
                If servido.Trim.Length > 0 Then
                    cm = gg_cnLanneRix.CreateCommand()
                    cm.CommandText = "update tbl_pedido_cli_det set servido=? where id_pedido_li_det=" & _budgetId
                    cm.Parameters.AddWithValue("@servido", servido)
                    ' The UPDATE returns no result set, so ExecuteScalar returns Nothing and
                    ' resultado ends up empty. Only the side effect on the table matters.
                    Dim resultado As String = CStr(cm.ExecuteScalar())
                    cm.Parameters.Clear()

                    dsLineasAux = New DataSet()
                    ' Reloads after the update so the renumbering walks the budget's lines in
                    ' their current orden order.
                    adAux = New OleDbDataAdapter("select * from tbl_pedido_cli_det where id_pedido_li_det=" & _budgetId & " order by orden;", gg_cnLanneRix)
                    adAux.Fill(dsLineasAux, "tbl_pedido_cli_det")

                    ' Continues numbering from the last new line's position. For example, with
                    ' posicionLinea 12 the lines ordered by orden get 12, 13, 14 and so on.
                    ' Existing positions are overwritten.
                    For Each dr As DataRow In dsLineasAux.Tables("tbl_pedido_cli_det").Rows
                        cm.CommandText = "update tbl_pedido_cli_det set posicion=" & posicionLinea & " where id_pedido_li_det=" & _budgetId & " and id_pedido_cli_det=" & dr("id_pedido_cli_det")
                        cm.ExecuteNonQuery()
                        posicionLinea += 1
                    Next
                End If
            End If

            ' idPedido is set inside the loop, which always runs at least once for the group
            ' entry, so it equals _budgetId here.
            gg_dsLineasDetalle = New DataSet()
            gg_ad = New OleDbDataAdapter("select * from tbl_pedido_cli_det where id_pedido_li_det=" & _
                                         idPedido & _
                                         " order by orden;", gg_cnLanneRix)
            ' Refreshes the shared detail dataset from the database before the main form reloads
            ' the budget and its totals.
            gg_ad.Fill(gg_dsLineasDetalle, "tbl_pedido_cli_det")

            gg_frm_lannerix.LoadBudget(_budgetId, True, g_control, False, True)
            gg_frm_lannerix.LoadBudgetTotals(False)

            ' Confirms to the user only after the reload. Any exception above skips the message.
            Msg("Las líneas de deco para el producto " & c_acabados.codigo & " se han añadido al presupuesto.", "Añadir acabado", botones.OKOnly, iconos.AñadirAlPre, tipoMsg.msgGeneral, "", 0, True)
        Catch ex As Exception
            ' The log entry joins the source file name, the failing method's name and the full
            ' exception text.
            escribirFicheroLog("frmCatalogos.vb." & ex.TargetSite.Name & "." & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
