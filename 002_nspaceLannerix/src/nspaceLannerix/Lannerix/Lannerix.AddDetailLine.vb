' Adds one new detail line to the open budget. It first checks that a budget is selected, and
' builds the column header strip when the detail table has no rows. It then fills a DataRow from
' resource values, a fresh id, the shared line reference and ordering values, and adds that row to
' the in-memory dataset. Next it writes the line to the database through
' DL_General.insertarLineasDetalle and reloads the dataset with the shared adapter. Finally it
' builds a LineaDetalleElementos control with the same values, wires its events and places it
' right after the marked row. The steps share g_id_presupuesto, gg_dsLineasDetalle, gg_cnLanneRix
' and gg_ldElementos, and any exception is only logged.
Imports System.Data.OleDb
Imports RichTextBoxLinks
Imports Microsoft.Office.Interop

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has the standard event-handler signature so it can be attached to a click or menu event.
    ''' sender is not read, and e is passed on to HighlightSelectedRow at the end.
    ''' </summary>
    Private Sub AddDetailLine(ByVal sender As Object, ByVal e As System.EventArgs)
        ' All steps run inside one Try. If a later step throws, the steps already done (dataset
        ' row, database insert, control creation) stay in place, and the error goes only to the
        ' log.
        Try
            Dim decoentity As String
            Dim cadena As String
            Dim especial As Boolean
            Dim ln_bandera As Integer
            Dim id_presupuesto As Integer
            Dim id_padre As Integer
            Dim punto As String
            Dim plus As String
            Dim importe_puntos As String
            Dim importe_neto As String
            Dim precio As String
            Dim importe As String
            Dim importe_especial As String
            Dim incremento_especial_moneda As String
            Dim simx As String
            Dim simz As String
            Dim dto As String
            Dim acabados As String
            Dim des As String
            Dim obs As String
            Dim alto As String
            Dim largo As String
            Dim fondo As String
            Dim origalto As String
            Dim origlargo As String
            Dim origfondo As String
            Dim cantidad As String
            Dim res_inicio As String
            Dim res As String
            Dim res_fin As String
            Dim medicion As String
            Dim metadecoentity As String
            Dim unidad As String
            Dim Ref As String '//Referencia para paramétricos y especiales
            Dim refDBF As String
            Dim codigo_catalogo As String
            Dim nombre_catalogo As String
            Dim imagen As Byte()
            Dim formato_condicional As Integer
            Dim formula_medicion As String
            Dim parametros As String
            Dim precio_grupo As String
            Dim importe_grupo As String
            Dim importe_neto_grupo As String
            Dim precio_maximo As String
            Dim precio_minimo As String
            Dim objectGuid As String
            Dim ld_cabecera As LineaDetalleCabecera

            Dim in_linea As Integer
            Dim ln_contador_decoentity As Integer

            Dim dr As DataRow
            Dim style As String
            Dim id_global_padre As String
            Dim numeroElementos As Integer
            Dim anterior As Integer
            Dim orden_global As String
            Dim tipoIVA As String
            Dim descripcionTipoIVA As String
            Dim tipo As Integer


            Dim id As Integer
            Dim fechaModificacion As String
            Dim orden As String
            Dim add As String

            ' -1 means no budget is loaded. The user gets a message and the method returns before
            ' any id is taken, any row is built or anything is written.
            If g_id_presupuesto = -1 Then
                DataLayer.DL_General.Msg(Resource1.AddLineaPresupuesto1, Resource1.AddLineaPresupuesto2, DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.AñadirAlPre, DataLayer.DL_General.tipoMsg.msgGeneral, Resource1.AddLineaPresupuesto3, 0, True)
                Exit Sub
            End If

            ' The header strip is built only while the detail table has no rows, so it is created
            ' at most once per empty state. Each caption goes through traducir. The price, amount
            ' and net amount captions also get the current currency symbol, placed between two
            ' resource fragments.
            If gg_dsLineasDetalle.Tables(Resource1.LineasDetalle).Rows.Count = 0 Then
                ld_cabecera = New LineaDetalleCabecera
                ld_cabecera.Name = Resource1.Línea1
                ld_cabecera.GetReferenceLabel.Text = DataLayer.DL_General.traducir(ld_cabecera.GetReferenceLabel.Text)
                ld_cabecera.GetSummaryLabel.Text = DataLayer.DL_General.traducir(ld_cabecera.GetSummaryLabel.Text)
                ld_cabecera.GetQuantityLabel.Text = DataLayer.DL_General.traducir(ld_cabecera.GetQuantityLabel.Text)
                ld_cabecera.GetSpecialLabel.Text = DataLayer.DL_General.traducir(ld_cabecera.GetSpecialLabel.Text)
                ld_cabecera.GetPriceLabel.Text = DataLayer.DL_General.traducir(ld_cabecera.GetPriceLabel.Text) & Resource1.valorDbf & gg_simbolo_moneda & Resource1.tresPar
                ld_cabecera.GetDiscountLabel.Text = DataLayer.DL_General.traducir(ld_cabecera.GetDiscountLabel.Text)
                ld_cabecera.GetAmountLabel.Text = DataLayer.DL_General.traducir(ld_cabecera.GetAmountLabel.Text) & Resource2.logtxt & gg_simbolo_moneda & Resource2.logtxt1
                ld_cabecera.GetNetAmountLabel.Text = DataLayer.DL_General.traducir(ld_cabecera.GetNetAmountLabel.Text) & Resource2.logtxt2 & gg_simbolo_moneda & Resource2.logtxt3
                ld_cabecera.GetHints.SetToolTip(ld_cabecera.GetQuantityLabel, DataLayer.DL_General.traducir(Resource1.ayudaLinea1))
                ld_cabecera.GetHints.SetToolTip(ld_cabecera.GetSpecialLabel, DataLayer.DL_General.traducir(Resource1.ayudaLinea2))
                ld_cabecera.GetHints.SetToolTip(ld_cabecera.GetSpecialAmountLabel, DataLayer.DL_General.traducir(Resource1.ayudaLinea3))
                ld_cabecera.GetHints.SetToolTip(ld_cabecera.GetSpecialPriceAmountLabel, DataLayer.DL_General.traducir(Resource1.ayudaLinea4))

                ' The header goes into HoverLayout, not LayoutGrid. Because of this, the header
                ' never affects the child indexes used later to place element lines.
                Me.HoverLayout.Controls.Add(ld_cabecera)

                ' Cancel and Refresh become usable once there is something in the detail area.
                Me.CancelButton.Enabled = True
                Me.RefreshButton.Enabled = True
            End If


            anterior = 0
            numeroElementos = 0
            ' The new row takes its column schema from the table named by Resource1.Elemento, and
            ' it is added later to Tables(0). Both tables must therefore share the column names
            ' written below.
            dr = gg_dsLineasDetalle.Tables(Resource1.Elemento).NewRow

            ' The id comes from getMaxID over the id column of the LineasDetalle table. The same
            ' value is used for the dataset row, the database insert and the new control's Name.
            id = DataLayer.DL_General.getMaxID(Resource1.LineasDetalle, Resource1.id, gg_cnLanneRix)
            id_presupuesto = g_id_presupuesto
            id = id
            id_global_padre = Resource1.idGlobalPadre


            ' Almost every field of a new line is set from a fixed resource string. The line
            ' reference and its DBF reference both take the shared gg_refLineaTexto value.
            codigo_catalogo = Resource1.codigoCatalogo
            formato_condicional = 0
            Ref = gg_refLineaTexto
            refDBF = gg_refLineaTexto
            res_inicio = Resource1.base
            res = Resource1.dbfN
            cadena = Resource1.Unid
            res_fin = Resource1.dbfOrden
            cadena = Resource1.AddLineaPresupuesto3
            des = Resource1.dbfDescripcion
            obs = Resource1.observaciones
            alto = Resource1.dbfAlto
            largo = Resource1.dbfLargo
            fondo = Resource1.dbfFondo
            origalto = Resource1.simX
            origlargo = Resource1.dbfPrecio
            origfondo = Resource1.dbfDto
            cantidad = Resource1.dbfCantidad

            id_padre = 0
            in_linea = 0
            ln_bandera = 0
            ln_contador_decoentity = 0
            ' decoentity comes from a second getMaxID call on another table and column, and is
            ' turned into text because the row, the insert and the control all hold it as a
            ' string.
            decoentity = CType(DataLayer.DL_General.getMaxID(Resource1.RelDE, Resource1.BcDecoE, gg_cnLanneRix), String)
            ' tipo 2 and especial False mark the kind of line. The same values go to the row, the
            ' database and the control.
            tipo = 2
            especial = False
            style = Resource1.base
            precio = Resource1.dbfPrecio
            importe = Resource1.dbfDto
            importe_especial = Resource1.importeEspecial
            incremento_especial_moneda = Resource1.incrementoEspecialMoneda
            importe_puntos = Resource1.importePuntos
            importe_neto = Resource1.importeNeto
            punto = Resource1.dbfAlto
            plus = Resource1.plus
            medicion = Resource1.dbfFondo
            simx = Resource1.simX
            simz = Resource1.dbfPrecio
            dto = Resource1.dbfDto
            unidad = Resource1.unidad
            acabados = Resource1.AddLineaPresupuesto3
            imagen = Nothing
            parametros = Resource1.dbfN
            formula_medicion = Resource1.Unid
            precio_grupo = Resource1.importeEspecial
            importe_grupo = Resource1.incrementoEspecialMoneda
            importe_neto_grupo = Resource1.importePuntos
            precio_minimo = Resource1.importeNeto
            precio_maximo = Resource1.dbfAlto
            ' orden comes from the budget and the line reference. orden_global below is computed
            ' from the marked row's id with a step of 1, which ties the new line's ordering to the
            ' marked row.
            orden = DataLayer.DL_General.getOrdenGlobal(g_id_presupuesto, Ref)
            nombre_catalogo = Resource1.nombreCatalogo
            metadecoentity = Resource1.dbfPrecio
            tipoIVA = Resource1.dbfDto
            descripcionTipoIVA = Resource1.dbfOrden
            fechaModificacion = Resource1.AddLineaPresupuesto3
            orden_global = recuperarOrdenacionSiguiente(id_presupuesto, g_idFilaMarcada, 1)
            objectGuid = Resource1.dbfN
            add = Resource1.Unid

            ' Every local is copied into a column named by a Resource1.col entry. If a name does
            ' not match a column of the row's table, the DataRow indexer throws ArgumentException,
            ' and the Catch only logs it.
            dr(Resource1.colId) = id
            dr(Resource1.colIdGlobalPadre) = id_global_padre
            dr(Resource1.colCodigoCatalogo) = codigo_catalogo
            dr(Resource1.colNombreCatalogo) = nombre_catalogo
            dr(Resource1.colFormatoCondicional) = formato_condicional
            dr(Resource1.colRef) = Ref
            dr(Resource1.colRefDBF) = refDBF
            dr(Resource1.colResInicio) = res_inicio
            dr(Resource1.colRes) = res
            dr(Resource1.colResFin) = res_fin
            dr(Resource1.colCadena) = cadena
            dr(Resource1.colDes) = des
            dr(Resource1.colObs) = obs
            dr(Resource1.colAlto) = alto
            dr(Resource1.colLargo) = largo
            dr(Resource1.colFondo) = fondo
            dr(Resource1.colOrigAlto) = origalto
            dr(Resource1.colOrigLargo) = origlargo
            dr(Resource1.colOrigFondo) = origfondo
            dr(Resource1.colCantidad) = cantidad
            dr(Resource1.colIdPresupuesto) = id_presupuesto
            dr(Resource1.colIdPadre) = id_padre
            dr(Resource1.colInLinea) = in_linea
            dr(Resource1.colBandera) = ln_bandera
            dr(Resource1.colContadorDecoentity) = ln_contador_decoentity
            dr(Resource1.colDecoentity) = decoentity
            dr(Resource1.colTipo) = tipo
            dr(Resource1.colEspecial) = especial
            dr(Resource1.colStyle) = style
            dr(Resource1.colPrecio) = precio
            dr(Resource1.colDto) = dto
            dr(Resource1.colImporte) = importe
            dr(Resource1.colImporteEspecial) = importe_especial
            dr(Resource1.colIncrementoEspecialMoneda) = incremento_especial_moneda
            dr(Resource1.colImportePuntos) = importe_puntos
            dr(Resource1.colImporteNeto) = importe_neto
            dr(Resource1.colPunto) = punto
            dr(Resource1.colPlus) = plus
            dr(Resource1.colMedicion) = medicion
            dr(Resource1.colSimX) = simx
            dr(Resource1.colSimZ) = simz
            ' A DataRow cannot hold Nothing for a byte array column, so a missing image is stored
            ' as DBNull.Value. IIf evaluates both branches, which is harmless here because both
            ' are plain values.
            dr(Resource1.colImagen) = IIf(imagen Is Nothing, DBNull.Value, imagen)
            dr(Resource1.colUnidad) = unidad
            dr(Resource1.colAcabados) = acabados
            dr(Resource1.colParametros) = parametros
            dr(Resource1.colFormulaMedicion) = formula_medicion
            dr(Resource1.colPrecioGrupo) = precio_grupo
            dr(Resource1.colImporteGrupo) = importe_grupo
            dr(Resource1.colImporteNetoGrupo) = importe_neto_grupo
            dr(Resource1.colPrecioMinimo) = precio_minimo
            dr(Resource1.colPrecioMaximo) = precio_maximo
            dr(Resource1.colOrden) = orden
            dr(Resource1.colMetadecoentity) = metadecoentity
            dr(Resource1.colTipoIVA) = tipoIVA
            dr(Resource1.colDescripcionTipoIVA) = descripcionTipoIVA
            dr(Resource1.colFechaModificacion) = fechaModificacion
            dr(Resource1.colOrdenGlobal) = orden_global
            dr(Resource1.colObjectGuid) = objectGuid
            dr(Resource1.colAdd) = add

            ' The connection is opened only if it is closed. The insert call and the adapter Fill
            ' below both use it, and Fill leaves an already-open connection open.
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

            gg_dsLineasDetalle.Tables(0).Rows.Add(dr)
            ' AcceptChanges marks the new row as Unchanged, so the dataset does not hold it as a
            ' pending insert. The database write is done explicitly by insertarLineasDetalle, not
            ' by an adapter Update.
            gg_dsLineasDetalle.AcceptChanges()


            ' The arguments are positional. Their order must match the parameter list of
            ' insertarLineasDetalle exactly, including the literal False flags and the two
            ' resource strings that have no local variable. Swapping two String arguments would
            ' compile but store values in the wrong fields.
            DataLayer.DL_General.insertarLineasDetalle(id_presupuesto, _
            id, _
            codigo_catalogo, _
            formato_condicional, _
            Ref, _
            refDBF, _
            res_inicio, _
            res, _
            res_fin, _
            des, _
            obs, _
            alto, _
            largo, _
            fondo, _
            origalto, _
            origlargo, _
            origfondo, _
            cantidad, _
            id_padre, _
            in_linea, _
            ln_bandera, _
            ln_contador_decoentity, _
            decoentity, _
            tipo, _
            especial, _
            False, _
            False, _
            False, _
            False, _
            False, _
            False, _
            Resource1.observaciones, _
            Resource1.dbfN, _
            style, _
            precio, _
            importe, _
            importe_especial, _
            incremento_especial_moneda, _
            importe_neto, _
            punto, _
            plus, _
            medicion, _
            simx, _
            simz, _
            dto, _
            unidad, _
            acabados, _
            imagen, _
            parametros, _
            formula_medicion, _
            precio_grupo, _
            importe_grupo, _
            importe_neto_grupo, _
            precio_minimo, _
            precio_maximo, _
            orden, _
            nombre_catalogo, _
            metadecoentity, _
            tipoIVA, _
            descripcionTipoIVA, _
            fechaModificacion, _
            orden_global, _
            False, _
            cadena, _
            False, _
            objectGuid, _
            importe_puntos, _
            False, _
            add)

            ' Clear removes the rows of every table in the dataset, not only the one being
            ' reloaded. Fill then loads the table named by Resource1.Elementos through a new
            ' adapter, built from a query that contains the budget id, and that adapter replaces
            ' the shared gg_ad.
            gg_dsLineasDetalle.Clear()
            gg_ad = New OleDbDataAdapter(Resource1.UnaLinea & id_presupuesto & Resource1.tres1, gg_cnLanneRix)
            gg_ad.Fill(gg_dsLineasDetalle, Resource1.Elementos)

            ' The new control replaces whatever gg_ldElementos held before, so after this call the
            ' shared field refers to the line just added. Its Name is the numeric id turned into
            ' text.
            gg_ldElementos = New LineaDetalleElementos
            gg_ldElementos.Name = id

            gg_ldElementos.TxtLineaRef.ReadOnly = False

            gg_ldElementos.id = (id)
            gg_ldElementos.codigo_fabricante = Resource1.AddLineaPresupuesto3
            gg_ldElementos.codigo_catalogo = codigo_catalogo
            gg_ldElementos.codigo_fabricante = Resource1.dbfDescripcion
            gg_ldElementos.codigo_catalogo = codigo_catalogo
            gg_ldElementos.nombre_catalogo = nombre_catalogo
            gg_ldElementos.ref = Ref
            gg_ldElementos.refDBF = refDBF
            ' The displayed res value joins res_inicio, res and res_fin with two separator
            ' resources. Trim removes whitespace only at the two outer ends, never between the
            ' parts.
            gg_ldElementos.res = (res_inicio & Resource1.separadorRes1 & res & Resource1.separadorRes2 & res_fin).Trim()
            gg_ldElementos.des = (des)
            gg_ldElementos.obs = (obs)
            gg_ldElementos.alto = (alto)
            gg_ldElementos.largo = (largo)
            gg_ldElementos.fondo = (fondo)
            gg_ldElementos.origalto = (origalto)
            gg_ldElementos.origlargo = (origlargo)
            gg_ldElementos.origfondo = (origfondo)
            gg_ldElementos.cantidad = cantidad
            gg_ldElementos.id_presupuesto = g_id_presupuesto
            gg_ldElementos.id_padre = id_padre
            gg_ldElementos.decoentity = (decoentity)
            gg_ldElementos.tipo = (tipo)
            gg_ldElementos.especial = especial
            gg_ldElementos.style = style
            gg_ldElementos.precio = precio
            gg_ldElementos.dto = dto
            gg_ldElementos.importe = importe
            gg_ldElementos.importe_especial = importe_especial
            gg_ldElementos.incremento_especial_moneda = incremento_especial_moneda
            gg_ldElementos.importe_punto = importe_puntos
            gg_ldElementos.importe_neto = importe_neto
            gg_ldElementos.punto = punto
            gg_ldElementos.plus = plus
            gg_ldElementos.medicion = medicion
            gg_ldElementos.sim_x = simx
            gg_ldElementos.sim_z = simz
            gg_ldElementos.unidad = unidad
            gg_ldElementos.acabados = acabados
            gg_ldElementos.parametros = parametros
            gg_ldElementos.formula_medicion = formula_medicion
            gg_ldElementos.precio_grupo = precio_grupo
            gg_ldElementos.importe_grupo = importe_grupo
            gg_ldElementos.importe_neto_grupo = importe_neto_grupo
            gg_ldElementos.precio_minimo = precio_minimo
            gg_ldElementos.precio_maximo = precio_maximo
            ' TxtLineaRes shows the joined res value. TxtLineaResEspecial shows res_especial,
            ' which is not set in this method, so it keeps whatever value the control starts with.
            gg_ldElementos.TxtLineaRes.Text = gg_ldElementos.res
            gg_ldElementos.TxtLineaResEspecial.Text = gg_ldElementos.res_especial

            gg_ldElementos.TxtLineaCantidad.Text = cantidad
            ' The discount, point, price, amount, increment, net and points values go through
            ' soloEnteros before being shown. Quantity and the currency increment are shown
            ' unchanged.
            gg_ldElementos.TxtLineaDto.Text = (DataLayer.DL_General.soloEnteros(dto))
            gg_ldElementos.TxtLineaPunto.Text = (DataLayer.DL_General.soloEnteros(punto))
            gg_ldElementos.TxtLineaPrecio.Text = (DataLayer.DL_General.soloEnteros(precio))
            gg_ldElementos.TxtLineaImporte.Text = (DataLayer.DL_General.soloEnteros(importe))
            gg_ldElementos.TxtLineaIncrementoEspecial.Text = (DataLayer.DL_General.soloEnteros(importe_especial))
            gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = incremento_especial_moneda

            gg_ldElementos.TxtLineaImporteNeto.Text = (DataLayer.DL_General.soloEnteros(importe_neto))
            gg_ldElementos.TxtLineaImportePunto.Text = (DataLayer.DL_General.soloEnteros(importe_puntos))
            ' The points amount, special increment and currency increment boxes are locked, and
            ' the Gainsboro background marks them as not editable. The currency increment box
            ' still gets a KeyUp handler below.
            gg_ldElementos.TxtLineaImportePunto.ReadOnly = True
            gg_ldElementos.TxtLineaImportePunto.BackColor = Color.Gainsboro

            gg_ldElementos.TxtLineaIncrementoEspecial.ReadOnly = True
            gg_ldElementos.TxtLineaIncrementoEspecial.BackColor = Color.Gainsboro

            gg_ldElementos.TxtLineaIncrementoEspecialMoneda.ReadOnly = True
            gg_ldElementos.TxtLineaIncrementoEspecialMoneda.BackColor = Color.Gainsboro

            ' A 3-pixel bottom margin keeps a gap between lines stacked in LayoutGrid.
            gg_ldElementos.Margin = New Padding(0, 0, 0, 3)

            ' OnTextBoxKeyUp is attached to KeyUp and only on these six boxes. The amount, net
            ' amount and points-amount boxes get no key handler.
            AddHandler gg_ldElementos.TxtLineaRef.KeyUp, AddressOf OnTextBoxKeyUp
            AddHandler gg_ldElementos.TxtLineaRes.KeyUp, AddressOf OnTextBoxKeyUp
            AddHandler gg_ldElementos.TxtLineaCantidad.KeyUp, AddressOf OnTextBoxKeyUp
            AddHandler gg_ldElementos.TxtLineaDto.KeyUp, AddressOf OnTextBoxKeyUp
            AddHandler gg_ldElementos.TxtLineaIncrementoEspecialMoneda.KeyUp, AddressOf OnTextBoxKeyUp
            AddHandler gg_ldElementos.TxtLineaPrecio.KeyUp, AddressOf OnTextBoxKeyUp

            ' Entering any of these eight boxes, or releasing the mouse over the line itself,
            ' calls HighlightSelectedRow. Whichever part of the line the user touches, the whole
            ' line becomes the selected one.
            AddHandler gg_ldElementos.TxtLineaRes.Enter, AddressOf HighlightSelectedRow
            AddHandler gg_ldElementos.TxtLineaRef.Enter, AddressOf HighlightSelectedRow
            AddHandler gg_ldElementos.TxtLineaCantidad.Enter, AddressOf HighlightSelectedRow
            AddHandler gg_ldElementos.TxtLineaDto.Enter, AddressOf HighlightSelectedRow
            AddHandler gg_ldElementos.TxtLineaPrecio.Enter, AddressOf HighlightSelectedRow
            AddHandler gg_ldElementos.TxtLineaImporte.Enter, AddressOf HighlightSelectedRow
            AddHandler gg_ldElementos.TxtLineaImporteNeto.Enter, AddressOf HighlightSelectedRow
            AddHandler gg_ldElementos.TxtLineaImportePunto.Enter, AddressOf HighlightSelectedRow

            AddHandler gg_ldElementos.MouseUp, AddressOf HighlightSelectedRow

            ' The BtnNoActualizar button is wired to AcabadosClick.
            AddHandler gg_ldElementos.BtnNoActualizar.Click, AddressOf AcabadosClick


            ' Both check boxes share one handler, but through different events: CheckedChanged for
            ' ChkEspecial and CheckStateChanged for ChkBorrar. The handler must therefore accept
            ' the EventArgs of either event.
            AddHandler gg_ldElementos.ChkEspecial.CheckedChanged, AddressOf chkControl_CheckStateChanged
            AddHandler gg_ldElementos.ChkBorrar.CheckStateChanged, AddressOf chkControl_CheckStateChanged
            ' KeyPress is attached to the line control itself, not to one of its text boxes.
            AddHandler gg_ldElementos.KeyPress, AddressOf OnElementLineKeyPress


            ' Controls.Add appends the line at the end of the grid, and SetChildIndex then moves
            ' it just after the marked row. For example, with the marked row at index 3 the new
            ' line goes to index 4, and the lines that were at 4 and above each move down one
            ' place.
            LayoutGrid.Controls.Add(gg_ldElementos)
            LayoutGrid.Refresh()

            LayoutGrid.Controls.SetChildIndex(gg_ldElementos, g_indice_fila_marcada + 1)

            ' Column visibility is applied again after the insert, so the new line hides or shows
            ' the same optional columns as the rest of the grid.
            SetColumnVisibility("res", gg_mostrar_columna_parametrico)
            SetColumnVisibility("res_especial", gg_mostrar_columna_especial)
            SetColumnVisibility("punto", gg_mostrar_columna_punto)
            SetColumnVisibility("importe_especial", gg_mostrar_columna_importe_especial)
            SetColumnVisibility("importe_ptos", gg_mostrar_columna_importe_puntos)

            ' The new line becomes the highlighted row. The original event args are passed through
            ' because HighlightSelectedRow is written as an event handler.
            HighlightSelectedRow(gg_ldElementos, e)

            ' Widths are recalculated once the line is in the grid, so its columns line up with
            ' the header and with the other lines.
            ResizeDetailControls("")

        Catch ex As Exception
            ' The log entry contains the failing method's name and the full exception text. The
            ' user sees no message, and the method simply returns.
            DataLayer.DL_General.escribirFicheroLog(Resource2.abtxt & ex.TargetSite.Name & Resource2.abtxt1 & ex.ToString)
        End Try

    End Sub


End Class
End Namespace
