' Rebuilds one budget detail line after its selected finishes change, and builds the information
' panel for the current catalogue group. UpdateElementLine reads the finish panels into signature
' strings and stores them in the matching row of the shared line-detail dataset. It then reprices
' the row through DL_General.aplicaParametros, asks the owner form to reload the budget, totals
' and finishes, and copies the new price into gg_ldElementos. nuevoPanelGrupo needs exactly one
' catalogue zip and at least one child detail row for gg_ldGrupos, then fills image, price and
' parameter sub-panels and wires event handlers. Both methods log exceptions rather than
' rethrowing.
Imports RichTextBoxLinks
Imports System.IO
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports DataLayer
Namespace nspaceLannerix
Partial Public Class frmElementoGrupoCatalogo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Changes data only when exactly one detail row matches g_id_Elemento and the new finish
    ''' signature differs from g_style. Otherwise it returns without touching the dataset or the
    ''' owner form.
    ''' </summary>
    Private Sub UpdateElementLine(panelElemento As ucPanelInfoElemento)

        ' The signature starts as "@[" and gains each finish panel's m_posicion_opcion followed by
        ' "¡". Comparing it with g_style is how a real change is detected.
        Dim codigosPosicion As String = "@["
        Dim resumenwhere As String = ""
        Dim resumen As String = "["
        Dim res As String = ""
        Dim total_bruto As Double = 0
        Dim factor As Double = 0
        Dim txtAcabados As String = ""
        Dim dr As DataRow()
        Dim esancho, esalto, esfondo As Boolean
        Dim c_ancho, c_alto As Double
        Dim fabricante, fijo, descripcion As String
        Dim id_padre As String
        Dim id_subgrupo As String
        Dim id_elemento As String
        Dim id_elemento_orig As String
        Dim esderecho As Boolean
        Dim PVPArancelInc As Double
        Dim PVParancel As Double
        Dim PVP, PVP_O As Double
        Dim elementoActual As LineaDetalleElementos

        Try

            ' The filter is built by concatenating g_id_Elemento, so the id must format as a valid
            ' Select expression value.
            dr = gg_dsLineasDetalle.Tables(TABLA_LINEA_DETALLE).Select("id_Elemento = " & g_id_Elemento)

            If dr.Length = 1 Then


                Dim contPosicion As Integer = 0
                ' Every control in the selected-finishes panel is cast to PanelAcabadoSel; a
                ' control of any other type throws and ends in the log below. For example, two
                ' finishes with m_posicion 3 and 5 give txtAcabados
                ' "0>3</posicion>1>5</posicion>".
                For Each ctr As Control In panelElemento.GetFlPanelAcabadosSel().Controls
                    resumenwhere = resumenwhere & CType(ctr, PanelAcabadoSel).lblAcabado.Text & "¡"

                    codigosPosicion = codigosPosicion & CType(ctr, PanelAcabadoSel).m_posicion_opcion & "¡"
                    txtAcabados = txtAcabados & contPosicion & ">" & CType(ctr, PanelAcabadoSel).m_posicion & "</posicion>"
                    contPosicion = contPosicion + 1
                Next
                txtAcabados = txtAcabados.Trim

                codigosPosicion = codigosPosicion.Trim

                ' An unchanged signature skips repricing and the full budget reload.
                If g_style <> codigosPosicion Then
                    If resumenwhere.Trim.Length > 0 Then
                        ' LastIndexOf + 1 equal to the length means CARACTER_SEPARADOR is the
                        ' final character. Only that single trailing character is removed.
                        If resumenwhere.Trim.LastIndexOf(CARACTER_SEPARADOR) + 1 = resumenwhere.Trim.Length Then
                            resumenwhere = resumenwhere.Trim.Substring(0, resumenwhere.Trim.Length - 1).Trim
                        End If
                    End If

                    id_elemento = CType(dr(0)(KEY_id_elemento), String)


                    dr(0)(KEY_style) = codigosPosicion.Trim
                    dr(0)(KEY_res) = resumenwhere
                    dr(0)(KEY_acabados) = txtAcabados
                    ' Any dimension that differs from its original sets esderecho and records
                    ' which axis changed.
                    If g_largo <> g_origlargo Then
                        esderecho = True
                        esancho = True
                    End If
                    If g_alto <> g_origalto Then
                        esderecho = True
                        esalto = True
                    End If
                    If g_fondo <> g_origfondo Then
                        esderecho = True
                        esfondo = True
                    End If

                    ' For rows with a related table, positive entity id and an entity name other
                    ' than ID_PRESUPUESTO, an axis flag is dropped when the stored dimension text
                    ' contains "[". esderecho is cleared when all three axis flags end up false.
                    ' For other entities esderecho is cleared outright, but the axis flags keep
                    ' their values.
                    If CType(dr(0)(KEY_tabla_relacionada), String).Length > 0 Then
                        If dr(0)(KEY_id_entidad) > 0 And dr(0)(KEY_nombre_entidad) <> ID_PRESUPUESTO Then
                            If esancho Then
                                If CType(dr(0)(KEY_ancho), String).IndexOf("[") > -1 Then
                                    esancho = False
                                End If
                            End If
                            If esalto Then
                                If CType(dr(0)(KEY_alto), String).IndexOf("[") > -1 Then
                                    esalto = False
                                End If
                            End If

                            If esfondo Then
                                If CType(dr(0)(KEY_fondo), String).IndexOf("[") > -1 Then
                                    esfondo = False
                                End If
                            End If

                            If esancho = False And esalto = False And esfondo = False Then
                                esderecho = False
                            End If
                        Else
                            esderecho = False
                        End If

                    End If



                    resumen = panelElemento.resumen
                    fabricante = g_fabricante_catalogo
                    PVP = panelElemento.precio
                    PVP_O = panelElemento.precio
                    PVPArancelInc = panelElemento.precio
                    PVParancel = panelElemento.precio
                    c_ancho = 0
                    c_alto = 0
                    ' ORing with the stored flag keeps a row that was already marked, even if no
                    ' dimension differs now.
                    esderecho = esderecho Or CType(dr(0)(KEY_esderecho), Boolean)
                    descripcion = CType(dr(0)(KEY_descripcion), String)
                    ' Owner must be a Lannerix.Lannerix form; otherwise the cast throws and the
                    ' update stops in the catch.
                    fijo = CType(Owner, Lannerix.Lannerix).CodeBox.Text
                    id_padre = CType(dr(0)(KEY_id_padre), String)
                    id_subgrupo = CType(dr(0)(KEY_id_subgrupo), String)
                    id_elemento_orig = CType(dr(0)(KEY_id_elemento_orig), String)

                    ' All price variables start from panelElemento.precio and both dimensions from
                    ' 0. The row below receives whatever these variables hold after this call.
                    DL_General.aplicaParametros(fabricante, g_ref, PVP, res, PVP_O, PVPArancelInc, PVParancel, c_ancho, c_alto, esderecho, esancho, esalto, esfondo, False, descripcion, fijo, id_padre, id_subgrupo, id_elemento_orig, "", total_bruto, factor, True, True)


                    ' The summary stored here comes from the panel, not from res. c_ancho and
                    ' c_alto are written into the ancho and alto columns.
                    dr(0)(KEY_res_facelem) = resumen
                    dr(0)(KEY_precio) = PVP
                    dr(0)(KEY_punto) = PVP_O
                    dr(0)(KEY_precio_confart) = PVPArancelInc
                    dr(0)(KEY_precio_coniva) = PVParancel
                    dr(0)(KEY_ancho) = c_ancho
                    dr(0)(KEY_alto) = c_alto

                    ' The reference is taken before regrouping and reloading. Its id is used
                    ' afterwards to find the edited line among the grid controls.
                    elementoActual = gg_ldElementos
                    ' Order matters: the table is regrouped first, then the owner reloads budget
                    ' lines and totals, and finally restores finishes for this row.
                    Agrupar(gg_dsLineasDetalle.Tables(TABLA_LINEA_DETALLE))
                    CType(Owner, Lannerix.Lannerix).LoadBudget(g_id_Presupuesto, True, g_control, False, True)
                    CType(Owner, Lannerix.Lannerix).LoadBudgetTotals(False)
                    CType(Owner, Lannerix.Lannerix).recuperarAcabados(dr(0))

                    ' Controls are recognised by their type name. Every line control gets the
                    ' group colour, then the one whose id matches the edited element gets the
                    ' marked colour.
                    For Each ctr As Control In CType(Owner, Lannerix.Lannerix).LayoutGrid.Controls
                        Select Case ctr.GetType().Name
                            Case CONTROL_LINEADETALLEGRUPO
                                ctr.BackColor = gg_color_fila_grupos
                            Case CONTROL_LINEADETALLEELEMENTO
                                CType(ctr, LineaDetalleElementos).BackColor = gg_color_fila_grupos
                                If CType(ctr, LineaDetalleElementos).id = elementoActual.id Then
                                    CType(ctr, LineaDetalleElementos).BackColor = gg_color_fila_marcada
                                End If
                            Case CONTROL_LINEADETALLETEXTO
                                ctr.BackColor = gg_color_fila_grupos
                        End Select
                    Next

                    ' The in-memory line gets PVParancel for punto, precio and both importes, and
                    ' its special increments are reset to zero.
                    gg_ldElementos.style = codigosPosicion
                    gg_ldElementos.punto = PVParancel
                    gg_ldElementos.precio = PVParancel
                    gg_ldElementos.importe = PVParancel
                    gg_ldElementos.importe_neto = PVParancel
                    gg_ldElementos.importe_especial = 0
                    gg_ldElementos.incremento_especial_moneda = 0
                    gg_ldElementos.res = resumen
                    gg_ldElementos.TxtLineaPunto.Text = PVParancel
                    gg_ldElementos.TxtLineaPrecio.Text = PVParancel
                    gg_ldElementos.TxtLineaImporte.Text = c_ancho
                    gg_ldElementos.TxtLineaImporteNeto.Text = c_alto
                    gg_ldElementos.TxtLineaIncrementoEspecial.Text = 0
                    gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = 0
                    gg_ldElementos.TxtLineaRes.Text = resumen
                    gg_ldElementos.TxtLineaImportePunto.Text = PVParancel
                    ' Storing the new signature makes a later call with the same finishes a no-op.
                    g_style = codigosPosicion
                    g_posiciones = txtAcabados
                End If
            End If

        Catch ex As Exception
            ' Only logged: row fields written before the failure keep their new values.
            DL_General.escribirFicheroLog(CLASS_NAME & ex.TargetSite.Name & " " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns Nothing when gg_ldGrupos is Nothing, when the catalogue zip is missing or ambiguous,
    ''' when the group has no child detail rows, or when an exception is raised. p_fila supplies the
    ''' description, name and position shown on the panel.
    ''' </summary>
    Public Function nuevoPanelGrupo(p_ds As DataSet, p_fila As DataRow, p_contIndices As Integer, ByVal p_cmd As OleDbCommand) As ucPanelInfoGrupo

        Dim MyCmdLoc As OleDbCommand
        Dim drLineasDetalleDeGrupo As DataRow()
        Dim imagenPresupuesto As Bitmap
        Dim mstreamPresupuesto As MemoryStream
        Dim panelAuxGrupo As ucPanelInfoGrupo
        Dim byteImagen() As Byte
        Dim temp_info_ficherosCatalogos As DirectoryInfo
        Dim temp_array_ficherosCatalogos() As FileInfo
        Dim oImagen As Object
        Dim id_entidad As Integer
        Dim listaPrecios As ArrayList
        Dim l_grupo As ArrayList
        Dim precio As Double
        Dim altoPanelElmentoSubGrupo As Integer

        Try


            If gg_ldGrupos Is Nothing = False Then

                temp_info_ficherosCatalogos = New DirectoryInfo(gg_rutaCatalogosLanneRix)
                ' The search pattern is manufacturer code, underscore, catalogue code and the zip
                ' extension. The following checks require exactly one match.
                temp_array_ficherosCatalogos = temp_info_ficherosCatalogos.GetFiles(gg_ldGrupos.codigo_fabricante & CARACTER_GUION_BAJO & gg_ldGrupos.codigo_catalogo & EXTENSION_ZIP)

                If temp_array_ficherosCatalogos.Length = 0 Then
                    Return Nothing
                End If

                If temp_array_ficherosCatalogos.Length > 1 Then
                    Return Nothing
                End If

                MyCmdLoc = gg_cnCatalogo.CreateCommand
                ' Single quotes in the reference are doubled so it stays inside the SQL string
                ' literal that COMILLA_SIMPLE closes.
                MyCmdLoc.CommandText = SQL_ID_ENTIDAD_GRUPO & Replace(gg_ldGrupos.ref, "'", "''") & COMILLA_SIMPLE

                id_entidad = MyCmdLoc.ExecuteScalar

                ' Child rows are those whose id_padre equals the group id; only the first is used
                ' to restore the group's finishes.
                drLineasDetalleDeGrupo = gg_dsLineasDetalle.Tables(TABLA_LINEA_DETALLE).Select(KEY_id_padre & IGUAL & gg_ldGrupos.id)
                If drLineasDetalleDeGrupo.Length = 0 Then
                    Return Nothing
                End If

                panelAuxGrupo = New ucPanelInfoGrupo
                With panelAuxGrupo
                    .indicePanel = 0
                    .id_entidad = id_entidad
                    .codigo = gg_ldGrupos.ref
                    .tipo = gg_ldGrupos.tipo
                    ' The summary is translated for the group's catalogue entity into the
                    ' preferred database language.
                    .resumen = DL_General.traducir(ID_PRESUPUESTO, id_entidad, gg_ldGrupos.res, gg_cnCatalogo, gg_idiomaBBDDPreferencias)


                    ' A null description falls back to DESCRIPCION_PRESUPUESTO.
                    If p_fila(CAMPO_descripcion) Is DBNull.Value Then
                        .descripcion = DESCRIPCION_PRESUPUESTO
                    Else
                        .descripcion = p_fila(CAMPO_descripcion)
                    End If

                    .Name = p_fila.Item(KEY_nombre)

                    MyCmdLoc = gg_cnLanneRix.CreateCommand
                    MyCmdLoc.CommandText = SQL_IMAGEN_GRUPO & gg_ldGrupos.id
                    oImagen = MyCmdLoc.ExecuteScalar

                    ' Stored image bytes are first passed to DL_General.descomprimir; when that
                    ' returns Nothing, the raw bytes are used as they are. The MemoryStream stays
                    ' open, as a GDI+ Bitmap requires its source stream for the image's lifetime.
                    If oImagen Is Nothing = False AndAlso Not oImagen Is DBNull.Value Then
                        byteImagen = DL_General.descomprimir(oImagen)
                        If byteImagen Is Nothing Then
                            byteImagen = CType(oImagen, Byte())
                        End If
                        mstreamPresupuesto = New MemoryStream(byteImagen)
                        imagenPresupuesto = New Bitmap(mstreamPresupuesto)
                        .PboxImagen.Image = imagenPresupuesto
                        .imagen_entidad = imagenPresupuesto
                    Else
                        .PboxImagen.Image = Nothing
                        .imagen_entidad = Nothing
                    End If

                    ' The label shows posx and posy joined by CARACTER_SEPARADOR.
                    .LblPanelInfo.Text = p_fila(CAMPO_posx) & CARACTER_SEPARADOR & p_fila(CAMPO_posy)
                    .TxtCodigo.Text = gg_ldGrupos.ref
                    .TxtResumen.Text = .resumen
                    .LblRef.Text = gg_ldGrupos.ref

                    .LblAncho.Text = gg_ldGrupos.largo
                    .LblAlto.Text = gg_ldGrupos.alto
                    .LblFondo.Text = gg_ldGrupos.fondo

                    .ancho = gg_ldGrupos.largo
                    .alto = gg_ldGrupos.alto
                    .fondo = gg_ldGrupos.fondo

                    recuperarAcabadosGrupo(drLineasDetalleDeGrupo(0), panelAuxGrupo)

                    .BtnAnadirAlPresupuesto.Image = .ImageList1.Images(1)

                    .ToolTip1.SetToolTip(.BtnAnadirAlPresupuesto, DL_General.traducir(TOOLTIP_CATALOGO))

                    precio = 0

                    listaPrecios = New ArrayList

                    l_grupo = New ArrayList


                    ' precio starts at 0 and both lists start empty. Everything after this call
                    ' reads them as CalculateGroupPrice leaves them.
                    CalculateGroupPrice(panelAuxGrupo, precio, listaPrecios, l_grupo)


                    ' The panel's price passes through DL_General.soloEnteros, while the
                    ' gg_ldGrupos fields below receive precio unchanged.
                    .precio = DL_General.soloEnteros(precio)

                    gg_ldGrupos.punto = precio
                    gg_ldGrupos.precio = precio
                    gg_ldGrupos.importe = precio
                    gg_ldGrupos.importe_neto = precio
                    gg_ldGrupos.importe_especial = 0
                    gg_ldGrupos.incremento_especial_moneda = 0


                    .FlowLayoutPanel1.Controls.Clear()
                    .FlowLayoutPanel1.Controls.Add(BuildPriceHeaderPanel(precio, listaPrecios))

                    ' The parameter panel is built only when the price calculation returned
                    ' parameters. The panel grows by the height BuildParameterPanel reports; if
                    ' that stays 0, its height is unchanged.
                    If l_grupo.Count > 0 Then


                        altoPanelElmentoSubGrupo = 0


                        .FlowLayoutPanel2.Controls.Clear()
                        .FlowLayoutPanel2.Controls.Add(BuildParameterPanel(l_grupo, altoPanelElmentoSubGrupo))


                        .Height = .Height + altoPanelElmentoSubGrupo
                    End If

                    ' Handlers are attached to each newly built panel, so every panel responds on
                    ' its own.
                    AddHandler .BtnAnadirAlPresupuesto.Click, AddressOf ProcessAddOrRemoveClick
                    AddHandler .LstPiezas.SelectedIndexChanged, AddressOf ShowPieceDetails
                    AddHandler .TabControlMuebleDespiece.SelectedIndexChanged, AddressOf TabSelectedChanged

                    Return panelAuxGrupo

                End With

            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(CLASS_NAME & ex.TargetSite.Name & " " & ex.ToString)
            Return Nothing
        End Try

        ' Reached only when gg_ldGrupos is Nothing.
        Return Nothing

    End Function

End Class
End Namespace
