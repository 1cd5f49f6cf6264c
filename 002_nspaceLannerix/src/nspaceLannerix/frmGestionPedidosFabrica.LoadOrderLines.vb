' Rebuilds the detail view of this form from the rows in _dataSet. It disposes every control in
' the two detail panels, adds a translated column header, then walks a distinct list of
' composition codes and turns each element row into a line control chosen by its tipo and parent
' id. For each non-empty code a composition panel is built: its description and image come from a
' catalog database found by file name, and its amount is summed from its rows. That panel's
' element and group lines are nested inside it, while rows with an empty code become top-level
' lines. Group elements are nested into the most recent group header through the shared
' g_ldGruposPedidos field, so the rows, sorted by orden_linea, must put each header before its
' elements. Top-level controls are collected in an array that grows one slot per add and go into
' TableLayoutPanel1 in a single call, after which the first one is highlighted.
Imports DataLayer
Imports System.Data.OleDb
Imports System.IO
Imports nspaceLannerix.frmGestionProveedores
Imports nspaceLannerix.O_E.maestroArticulos

Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads only the form's _dataSet and fields and replaces every control in the two detail
    ''' panels. It leaves g_ldCompoPedidos, g_ldGruposPedidos and g_ldElementosPedidos pointing at
    ''' the last controls it built, and may set _selectedLineKey. Any exception is shown in a
    ''' message box and ends the rebuild with both panels still hidden.
    ''' </summary>
    Private Sub LoadOrderLines(Optional resetGrupos As Boolean = False, Optional par As Object = Nothing)

        ' Per-row values. Each one is reassigned from the current element row before a line is
        ' built, with a DBNull column replaced by a default (mostly "-", "" or "0"), so nothing
        ' carries over from one row to the next.
        Dim id As String = String.Empty
        Dim codigo_catalogo As String = String.Empty
        Dim id_pedido As Integer
        Dim nombre_catalogo As String = String.Empty

        Dim ref As String = String.Empty
        Dim refDBF As String = String.Empty
        Dim res As String = String.Empty
        Dim res_especial As String = String.Empty
        Dim res_parametrico As String = String.Empty
        Dim des As String = String.Empty
        Dim obs As String = String.Empty
        Dim alto As String = String.Empty
        Dim largo As String = String.Empty
        Dim fondo As String = String.Empty

        ' The orig values are copied next to alto, largo and fondo. Unlike those three, a null
        ' column gives "-" rather than an empty string.
        Dim origalto As String = String.Empty
        Dim origlargo As String = String.Empty
        Dim origfondo As String = String.Empty

        Dim cantidad As String = String.Empty
        Dim id_padre As String = String.Empty
        Dim compo As String = String.Empty
        Dim id_fotografia As String = String.Empty
        Dim fabricante As String = String.Empty

        Dim decoentity As String = String.Empty
        Dim tipo As String = String.Empty
        Dim especial As String = String.Empty
        Dim style As String = String.Empty
        Dim precio As String = String.Empty
        Dim dto As String = String.Empty
        Dim importe_especial As String = String.Empty
        Dim importe As String = String.Empty
        Dim importe_neto As String = String.Empty
        Dim punto As String = String.Empty
        Dim medicion As String = String.Empty
        Dim sim_x As String = String.Empty
        Dim sim_z As String = String.Empty
        Dim unidad As String = String.Empty
        Dim acabados As String = String.Empty
        Dim parametros As String = String.Empty
        Dim formula_medicion As String = String.Empty

        ' Group amounts fall back to "0" when null, while precio, importe and importe_neto fall
        ' back to "-".
        Dim precio_grupo As String = String.Empty
        Dim importe_grupo As String = String.Empty
        Dim importe_neto_grupo As String = String.Empty

        Dim precio_minimo As String = String.Empty
        Dim precio_maximo As String = String.Empty
        ' marcada sets the Borrar check box and the greyed styling of top-level element and group
        ' lines. A null column falls back to GC_INACTIVE.
        Dim marcada As Boolean = False

        ' Catalog key rebuilt from a matching file name, or "0" when no file matched during the
        ' search for the current composition.
        Dim previousCatalogo As String = String.Empty

        ' Top-level controls for TableLayoutPanel1. The array starts with one empty slot. Each add
        ' writes into the last slot and then grows the array by one, so after two adds its length
        ' is 3, with slots 0 and 1 filled and slot 2 empty until the next add or the final
        ' composition fills it.
        Dim controles(0) As Control
        Dim index As Integer = 1
        ' cont numbers the children of the current group header and gives each one its row in that
        ' group's FooterLayout. It goes back to 0 at every new header.
        Dim cont As Integer = 0
        ' cont2 numbers the lines nested in the open composition and gives each one its row in
        ' TableLayoutPanel2. It is reset when a composition panel is created and incremented
        ' before each add, so the first nested line lands in row 1.
        Dim cont2 As Integer = 0
        ' idGrupo holds the decoentity of the most recent group header and becomes the id_padre
        ' stored on that group's element lines. It is "0" until a header is read.
        Dim idGrupo As String = "0"
        Dim orden_linea As Integer = 0

        Try
            ' Both panels stay hidden while their contents are rebuilt. They are shown again only
            ' after the new rows are in place.
            Me.GetTableCabeceraLineasDetalle().Visible = False
            Me.TableLayoutPanel1.Visible = False

            ' The previous rows are disposed before the panels are cleared.
            For i As Integer = Me.GetTableCabeceraLineasDetalle().Controls.Count - 1 To 0 Step -1
                ' Counting down keeps the index valid as the collection shrinks. Disposing a
                ' WinForms control also removes it from its parent's Controls collection, so a
                ' forward loop would skip controls or run past the end.
                Me.GetTableCabeceraLineasDetalle().Controls(i).Dispose()
            Next
            For i As Integer = Me.TableLayoutPanel1.Controls.Count - 1 To 0 Step -1
                Me.TableLayoutPanel1.Controls(i).Dispose()
            Next
            ' Clear runs after the dispose loops and empties whatever is still listed, so both
            ' collections are empty before any new row is added.
            Me.GetTableCabeceraLineasDetalle().Controls.Clear()
            Me.TableLayoutPanel1.Controls.Clear()


            ' The column header is built only when the first table has rows. With no rows the
            ' header panel stays empty, but it is still made visible at the end.
            If Me._dataSet.Tables(0).Rows.Count > 0 Then

                Me._headerLine = New LineaDetalleCabeceraPedidos()
                ' Each label's current text is the input to DL_General.traducir, and the result
                ' replaces it. Running this again on an already translated label would pass the
                ' translated text back in.
                Me._headerLine.lblPrecio.Text = DL_General.traducir(Me._headerLine.lblPrecio.Text)
                Me._headerLine.lblObs.Text = DL_General.traducir(Me._headerLine.lblObs.Text)
                Me._headerLine.lblUd.Text = DL_General.traducir(Me._headerLine.lblUd.Text)
                Me._headerLine.lblFila.Text = DL_General.traducir(Me._headerLine.lblFila.Text)
                Me._headerLine.lblRef.Text = DL_General.traducir(Me._headerLine.lblRef.Text)
                ' The amount, quantity and discount headers get gg_simbolo_moneda appended in
                ' parentheses after translation, so the currency symbol itself never goes through
                ' the translator.
                Me._headerLine.lblImporte.Text = DL_General.traducir(Me._headerLine.lblImporte.Text) & " (" & gg_simbolo_moneda & ")"
                Me._headerLine.lblRes.Text = DL_General.traducir(Me._headerLine.lblRes.Text)
                Me._headerLine.lblcant.Text = DL_General.traducir(Me._headerLine.lblcant.Text) & " (" & gg_simbolo_moneda & ")"

                Me._headerLine.lblCantidad.Visible = False
                Me._headerLine.lblDto.Text = DL_General.traducir(Me._headerLine.lblDto.Text) & " (" & gg_simbolo_moneda & ")"

                Me._headerLine.lblFabr.Text = DL_General.traducir(Me._headerLine.lblFabr.Text)

                ' Tooltips for four header labels. Their Spanish source strings are translated the
                ' same way as the label texts.
                Me._headerLine.DetailToolTip.SetToolTip(Me._headerLine.lblRef, DL_General.traducir("Referencia del catálogo. Al marcar esta casilla, el sistema buscará una referencia propia del sistema."))
                Me._headerLine.DetailToolTip.SetToolTip(Me._headerLine.lblImporte, DL_General.traducir("Importe correspondiente al elemento cuyo código está seleccionado mas arriba."))
                Me._headerLine.DetailToolTip.SetToolTip(Me._headerLine.lblRes, DL_General.traducir("Descripción del elemento cuyo código está seleccionado mas arriba."))
                Me._headerLine.DetailToolTip.SetToolTip(Me._headerLine.lblFabr, DL_General.traducir("Nombre del fabricante."))

                Me.GetTableCabeceraLineasDetalle().Controls.Add(Me._headerLine)

            End If
            ' The Bajar and Subir buttons are shown whether or not any rows were loaded.
            Me.GetBtnBajarLineaDetalle().Visible = True
            Me.GetBtnSubirLineaDetalle().Visible = True

            ' Clearing g_ldCompoPedidos first means the flush step inside the loop only finishes
            ' panels created in this call, never one left over from an earlier load.
            g_ldCompoPedidos = Nothing
            'Descativar los grupos pendientes por insertar
            For Each myFilaCompos As DataRow In Me._dataSet.Tables(TBL_COMPOSICIONES).Rows
                ' A composition row with an empty database code gets its code overwritten with
                ' GC_ELEMENT_COMPO_DESCATIVAR. AcceptChanges then marks the row Unchanged, so
                ' GetChanges or a data adapter update will not report the new value as a pending
                ' edit.
                If myFilaCompos.Item(CAMPO_COMPOS__BBDD_COMPOS).ToString.Trim.Length = 0 Then
                    myFilaCompos.BeginEdit()
                    myFilaCompos.Item(CAMPO_COMPOS_CODIGO_COMPO) = GC_ELEMENT_COMPO_DESCATIVAR
                    myFilaCompos.AcceptChanges()
                End If
            Next

            ' Builds the distinct set of composition codes used by the element rows. ToTable with
            ' distinct set to True keeps one row per different value of the single listed column.
            ' An empty code appears as one more entry, and that entry is what loads the lines that
            ' belong to no composition. Because DefaultView is used, any sort or filter already
            ' set on that view also applies here.
            Dim myDataviewComposiciones As DataView = Me._dataSet.Tables(TBL_ELEMENTOS).DefaultView
            Dim uniq_COD_COMPOS As Boolean = True
            Dim ListADDRows(0) As String
            ListADDRows(0) = CAMPO_COMPOS_CODIGO_COMPO
            Dim myDivCompos As DataTable = myDataviewComposiciones.ToTable(uniq_COD_COMPOS, ListADDRows)
            ' Holds the trimmed, upper-cased codes whose panel fields have already been filled.
            ' The header data therefore comes from the first matching element row only, while the
            ' amount keeps adding up over all of them.
            Dim ArrayComposiciones As New ArrayList

            For Each myFilaCompo As DataRow In myDivCompos.Rows

                ' Only a non-empty code gets a composition panel. The empty-code entry skips
                ' straight to building its rows as top-level lines.
                If myFilaCompo(CAMPO_COMPOS_CODIGO_COMPO).ToString.Trim.Length > 0 Then

                    ' Starting a new composition finishes the previous one. Its nested-line count
                    ' goes into numElem, it gets its highlight handlers and a 3-pixel bottom
                    ' margin, and it is stored in controles before the field is cleared. The last
                    ' composition is finished in the same way after the loop.
                    If Not IsNothing(Me.g_ldCompoPedidos) Then
                        Me.g_ldCompoPedidos.numElem = cont2

                        AddHandler Me.g_ldCompoPedidos.PictureBox1.Click, AddressOf Me.HighlightSelectedRow
                        AddHandler Me.g_ldCompoPedidos.txtLineasRes.Enter, AddressOf Me.HighlightSelectedRow
                        AddHandler Me.g_ldCompoPedidos.txtLineasRef.Enter, AddressOf Me.HighlightSelectedRow
                        AddHandler Me.g_ldCompoPedidos.txtLineaImporteNeto.Enter, AddressOf Me.HighlightSelectedRow
                        AddHandler Me.g_ldCompoPedidos.MouseUp, AddressOf Me.HighlightSelectedRow

                        Me.g_ldCompoPedidos.Margin = New Padding(0, 0, 0, 3)

                        controles(controles.Length - 1) = g_ldCompoPedidos
                        ReDim Preserve controles(controles.Length)

                        Me.g_ldCompoPedidos = Nothing
                    End If

                    ' A new panel is created for each non-empty code. Its chkBorrar handler is
                    ' attached once the code's rows have been read, and its highlight handlers are
                    ' attached when it is finished.
                    Me.g_ldCompoPedidos = New LineaDetalleComposicionPedidos()

                    ' importe_compo adds up the amount column of every element row carrying this
                    ' exact code. For rows holding 10, 20 and 5.5, the panel stores and shows
                    ' DL_General.soloEnteros(35.5).
                    Dim importe_compo As Double = 0.0

                    For Each myChildRow2 As DataRow In Me._dataSet.Tables(0).Select(CAMPO_ELEMENTOS_CODIGO_COMPO & "= '" & myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO) & "'")
                        importe_compo += myChildRow2.Item(CAMPO_ELEMENTOS_IMPORTE)
                        If Not ArrayComposiciones.Contains(myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.Trim.ToUpper) Then
                            ' codigoCompo is the part of the code before the first
                            ' gg_separador_compo. If the separator were "#", "M10#3" would give
                            ' "M10". The result becomes the panel's ref and compo and the key for
                            ' the catalog lookup.
                            Dim codigoCompo As String = myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.Substring(0, myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.IndexOf(gg_separador_compo))
                            Dim rutaCatalogo As DirectoryInfo = New DirectoryInfo(gg_rutaCatalogosLanneRix)

                            ' The catalog name comes from the element row's column named by
                            ' CAMPO_COMPOS_FABRICANTE. Files in gg_rutaCatalogosLanneRix whose
                            ' names start with its lower-cased form are the candidates.
                            Dim nCompuestoCatalogo As String = myChildRow2.Item(CAMPO_COMPOS_FABRICANTE).ToString.Trim()

                            Dim getCatalogo As FileInfo() = rutaCatalogo.GetFiles(nCompuestoCatalogo.ToLower & "*")

                            Dim textfich As String() = Nothing
                            Dim Fabri As String = String.Empty
                            Dim Cata As String = String.Empty

                            previousCatalogo = "0"
                            ' Each candidate name is split on "_", and only names with exactly
                            ' three parts are used, rebuilt as part1 + MARCA_CONCATENACION + part2
                            ' + SEPARADOR_ID + part3. FileInfo.Name includes the extension, so
                            ' "abc_x_y.dat" gives the parts "abc", "x" and "y.dat". When several
                            ' files qualify, the last one enumerated wins.
                            For Each nombrefich As FileInfo In getCatalogo
                                textfich = nombrefich.Name.Split(New [Char]() {"_"c})
                                If (textfich.Length = 3) Then _
                                    previousCatalogo = textfich(0).Trim & MARCA_CONCATENACION & textfich(1).Trim & SEPARADOR_ID & textfich(2).Trim
                            Next


                            ' previousCatalogo is reset to "0" before the file search, so it stays
                            ' "0" when no file matches.
                            If previousCatalogo <> "0" Then
                                ' With a key found, DL_General.Conexion supplies the catalog
                                ' connection kept in the shared gg_cnCatalogo field, and the
                                ' composition's description is read from the catalog's element
                                ' table by its ref.
                                gg_cnCatalogo = DL_General.Conexion(previousCatalogo, False)

                                Dim cmd As New OleDbCommand("SELECT " & CAMPO_ELEMENTOS_DESCRICAT & " FROM " & TBL_ELEMENTOS & " WHERE " & CAMPO_ELEMENTOS_REF & " = ?", gg_cnCatalogo)
                                ' OleDb binds ? placeholders by position, so the parameter name is
                                ' not matched against the SQL text. codigoCompo is passed as a
                                ' value rather than joined into the query.
                                cmd.Parameters.AddWithValue("@ref", codigoCompo)
                                ' ExecuteScalar returns the first column of the first row, or
                                ' Nothing when no element has this ref. That value becomes both
                                ' res and the visible description.
                                Me.g_ldCompoPedidos.res = cmd.ExecuteScalar

                                Me.g_ldCompoPedidos.txtLineasRes.Text = Me.g_ldCompoPedidos.res

                                ' The image bytes for the composition are fetched, passed through
                                ' DL_General.descomprimir and loaded with Image.FromStream. The
                                ' MemoryStream is not closed here, which matters because an image
                                ' created from a stream needs that stream for as long as the image
                                ' is in use.
                                Dim b_img As Byte() = DL_General.getImagenElementoGrupo(previousCatalogo, codigoCompo, 0)
                                b_img = DL_General.descomprimir(b_img)
                                Dim ms As New MemoryStream(b_img)
                                Dim imagenCompo As Image = Image.FromStream(ms)

                                Me.g_ldCompoPedidos.imagen = imagenCompo
                            Else
                                ' Without a matching catalog file, the code itself is shown as the
                                ' description and no image is set.
                                Me.g_ldCompoPedidos.res = codigoCompo
                                Me.g_ldCompoPedidos.txtLineasRes.Text = codigoCompo
                                Me.g_ldCompoPedidos.imagen = Nothing
                            End If
                            ' The distinct table holds only the code, so the id and database code
                            ' are read from the composition's own row.
                            Dim filaComposicion As DataRow = Me._dataSet.Tables(TBL_COMPOSICIONES).Select(CAMPO_COMPOS_CODIGO_COMPO & "= '" & myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO) & "'")(0)
                            Me.g_ldCompoPedidos.id = filaComposicion.Item("id")
                            Me.g_ldCompoPedidos.id_pedido = myChildRow2.Item(CAMPO_ELEMENTOS_ID_PEDIDO)
                            Me.g_ldCompoPedidos.compo = codigoCompo
                            Me.g_ldCompoPedidos.compo_dbf = filaComposicion.Item(CAMPO_COMPOS__BBDD_COMPOS)
                            ' IIf evaluates both branches before choosing. That does no harm here,
                            ' because reading the column does not fail on DBNull, and a null order
                            ' gives "0".
                            Me.g_ldCompoPedidos.orden_linea = IIf(myChildRow2.Item(CAMPO_ELEMENTOS_ORDEN_LINEA) Is DBNull.Value, "0", myChildRow2.Item(CAMPO_ELEMENTOS_ORDEN_LINEA))
                            Me.g_ldCompoPedidos.Name = filaComposicion.Item(CAMPO_COMPOS__BBDD_COMPOS)
                            Me.g_ldCompoPedidos.ref = codigoCompo
                            Me.g_ldCompoPedidos.txtLineasRef.Text = codigoCompo

                            ' Codes are stored trimmed and upper-cased, so the Contains check
                            ' ignores case and surrounding spaces.
                            ArrayComposiciones.Add(myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.Trim.ToUpper)
                        End If
                    Next

                    ' The summed amount is stored and displayed after DL_General.soloEnteros.
                    ' cont2 is then reset so this panel's nested lines are numbered from 1.
                    Me.g_ldCompoPedidos.importe = DL_General.soloEnteros(importe_compo)
                    Me.g_ldCompoPedidos.txtLineaImporteNeto.Text = DL_General.soloEnteros(importe_compo)
                    AddHandler Me.g_ldCompoPedidos.chkBorrar.CheckStateChanged, AddressOf Me.chkControl_CheckStateChanged
                    cont2 = 0

                End If


                ' Element rows of this composition code, sorted by orden_linea. Their order
                ' decides where each line appears and which group header a group element joins.
                For Each myRowElem As DataRow In Me._dataSet.Tables(0).Select(CAMPO_ELEMENTOS_CODIGO_COMPO & "= '" & myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO) & "'", CAMPO_ELEMENTOS_ORDEN_LINEA)

                    ' Inside a composition, a row whose code equals only the part before the
                    ' separator is passed over without building a line.
                    If myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.Length > 0 Then

                        Dim idCompo As String = myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.Substring(0, myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.IndexOf(gg_separador_compo))

                        If myRowElem.Item(CAMPO_ELEMENTOS_CODIGO_COMPO) = idCompo Then
                            Continue For
                        End If
                    End If

                    ' A null id becomes "-", and that text is also used as the control Name of
                    ' whichever line is built from the row.
                    id = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ID) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_ID))

                    ' While _selectedLineKey is still -1, it takes the id of the first line read.
                    If _selectedLineKey = -1 Then _selectedLineKey = id

                    id_pedido = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ID_PEDIDO) Is DBNull.Value, 0, myRowElem.Item(CAMPO_ELEMENTOS_ID_PEDIDO))
                    ' codigo_catalogo stays empty when null. The builders below test its length to
                    ' decide whether to split it into codigo_fabricante and codigo_catalogo.
                    codigo_catalogo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_CODIGO_CATALOGO) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_CODIGO_CATALOGO))
                    nombre_catalogo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_NOMBRE_CATALOGO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_NOMBRE_CATALOGO))

                    ref = IIf(myRowElem.Item(CAMPO_ELEMENTOS_REF) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_REF))
                    refDBF = IIf(myRowElem.Item(CAMPO_ELEMENTOS_REFERENCIADBF) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_REFERENCIADBF))

                    res = IIf(myRowElem.Item(CAMPO_ELEMENTOS_RESUMEN) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_RESUMEN))
                    res_especial = IIf(myRowElem.Item(CAMPO_ELEMENTOS_RESUMEN_ESPECIAL) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_RESUMEN_ESPECIAL))
                    res_parametrico = IIf(myRowElem.Item(CAMPO_ELEMENTOS_RESUMEN_PARAMETRICO) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_RESUMEN_PARAMETRICO))

                    des = IIf(myRowElem.Item(CAMPO_ELEMENTOS_DESCRICAT) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_DESCRICAT))
                    obs = IIf(myRowElem.Item(CAMPO_ELEMENTOS_OBSERVACIONES) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_OBSERVACIONES))

                    alto = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ALTO_NEW) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_ALTO_NEW))
                    largo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_LARGO_NEW) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_LARGO_NEW))
                    fondo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_FONDO_NEW) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_FONDO_NEW))

                    origalto = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ORIGALTO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_ORIGALTO))
                    origlargo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ORIGLARGO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_ORIGLARGO))
                    origfondo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ORIGFONDO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_ORIGFONDO))

                    cantidad = IIf(myRowElem.Item(CAMPO_ELEMENTOS_CANTIDAD) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_CANTIDAD))
                    ' id_padre and tipo fall back to "0", so a row with both null is handled as a
                    ' top-level group header by the tests further down.
                    id_padre = IIf(myRowElem.Item(CAMPO_ELEMENTOS__ID_PADRE) Is DBNull.Value, "0", myRowElem.Item(CAMPO_ELEMENTOS__ID_PADRE))

                    compo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_CODIGO_COMPO) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_CODIGO_COMPO))
                    id_fotografia = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ID_FOTOGRAFIA) Is DBNull.Value, "0", myRowElem.Item(CAMPO_ELEMENTOS_ID_FOTOGRAFIA))
                    fabricante = IIf(myRowElem.Item(CAMPO_ELEMENTOS_FABRICANTE) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_FABRICANTE))

                    ' decoentity also defaults to "0". It is compared with id_padre in the
                    ' group-element test and recorded in idGrupo when a header is read.
                    decoentity = IIf(myRowElem.Item(CAMPO_ELEMENTOS_DECO_ENTITY) Is DBNull.Value, "0", myRowElem.Item(CAMPO_ELEMENTOS_DECO_ENTITY))
                    tipo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_TIPO) Is DBNull.Value, "0", myRowElem.Item(CAMPO_ELEMENTOS_TIPO))
                    especial = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ESPECIAL) Is DBNull.Value, "0", myRowElem.Item(CAMPO_ELEMENTOS_ESPECIAL))
                    style = IIf(myRowElem.Item(CAMPO_ELEMENTOS_STYLE) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_STYLE))
                    precio = IIf(myRowElem.Item(CAMPO_ELEMENTOS_PRECIO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_PRECIO))
                    dto = IIf(myRowElem.Item(CAMPO_ELEMENTOS_DTO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_DTO))
                    importe_especial = IIf(myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE_ESPECIAL) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE_ESPECIAL))
                    importe = IIf(myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE))
                    importe_neto = IIf(myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE_NETO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE_NETO))
                    punto = IIf(myRowElem.Item(CAMPO_ELEMENTOS_PUNTO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_PUNTO))
                    medicion = IIf(myRowElem.Item(CAMPO_ELEMENTOS_MEDICION) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_MEDICION))
                    sim_x = IIf(myRowElem.Item(CAMPO_ELEMENTOS_SIMX) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_SIMX))
                    sim_z = IIf(myRowElem.Item(CAMPO_ELEMENTOS_SIMZ) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_SIMZ))
                    unidad = IIf(myRowElem.Item(CAMPO_ELEMENTOS_UNIDAD) Is DBNull.Value, "ud", myRowElem.Item(CAMPO_ELEMENTOS_UNIDAD))
                    acabados = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ACABADOS) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_ACABADOS))

                    parametros = IIf(myRowElem.Item(CAMPO_ELEMENTOS_PARAMETROS) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_PARAMETROS))
                    formula_medicion = IIf(myRowElem.Item(CAMPO_ELEMENTOS_FORMULA_MEDICION) Is DBNull.Value, "", myRowElem.Item(CAMPO_ELEMENTOS_FORMULA_MEDICION))

                    precio_grupo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_PRECIO_GRUPO) Is DBNull.Value, "0", myRowElem.Item(CAMPO_ELEMENTOS_PRECIO_GRUPO))
                    importe_grupo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE_GRUPO) Is DBNull.Value, "0", myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE_GRUPO))
                    importe_neto_grupo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE_NETO_GRUPO) Is DBNull.Value, "0", myRowElem.Item(CAMPO_ELEMENTOS_IMPORTE_NETO_GRUPO))


                    precio_minimo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_PRECIO_MINIMO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_PRECIO_MINIMO))
                    precio_maximo = IIf(myRowElem.Item(CAMPO_ELEMENTOS_PRECIO_MAXIMO) Is DBNull.Value, "-", myRowElem.Item(CAMPO_ELEMENTOS_PRECIO_MAXIMO))

                    marcada = IIf(myRowElem.Item(CAMPO_ELEMENTOS_MARCADA) Is DBNull.Value, GC_INACTIVE, myRowElem.Item(CAMPO_ELEMENTOS_MARCADA))
                    orden_linea = IIf(myRowElem.Item(CAMPO_ELEMENTOS_ORDEN_LINEA) Is DBNull.Value, "0", myRowElem.Item(CAMPO_ELEMENTOS_ORDEN_LINEA))


                    ' The four tests below are separate Ifs, not an ElseIf chain. tipo 1 with no
                    ' parent builds a top-level element. tipo 0 with no parent builds a group
                    ' header. tipo 1 with a parent different from its own decoentity builds an
                    ' element inside the current group. tipo 2 builds a free text line whatever
                    ' its parent. A tipo 1 row whose id_padre equals its decoentity matches none
                    ' of them and produces no line. The text fields are compared with numbers
                    ' through VB's implicit conversion.
                    If id_padre = 0 And tipo = 1 Then

                        g_ldElementosPedidos = New LineaDetalleElementosPedidos()

                        g_ldElementosPedidos.Name = id
                        g_ldElementosPedidos.id = id

                        ' Top-level element lines are display-only. Text, quantity and price boxes
                        ' are read-only, the special box is disabled and the discount box is
                        ' hidden, all with white backgrounds.
                        g_ldElementosPedidos.ResTextBox.ReadOnly = True
                        g_ldElementosPedidos.CantidadTextBox.ReadOnly = True

                        g_ldElementosPedidos.ResParamTextBox.ReadOnly = True
                        g_ldElementosPedidos.ResEspecialTextBox.ReadOnly = True

                        g_ldElementosPedidos.DtoTextBox.Visible = False

                        g_ldElementosPedidos.PrecioTextBox.ReadOnly = True
                        g_ldElementosPedidos.EspecialCheckBox.Enabled = False

                        g_ldElementosPedidos.ResTextBox.BackColor = Color.White
                        g_ldElementosPedidos.CantidadTextBox.BackColor = Color.White
                        g_ldElementosPedidos.DtoTextBox.BackColor = Color.White
                        g_ldElementosPedidos.PrecioTextBox.BackColor = Color.White
                        g_ldElementosPedidos.EspecialCheckBox.BackColor = Color.White

                        ' An empty catalog code marks both codigo_fabricante and codigo_catalogo
                        ' as "-".
                        If codigo_catalogo.Length = 0 Then
                            g_ldElementosPedidos.codigo_fabricante = "-"
                            g_ldElementosPedidos.codigo_catalogo = "-"
                        End If


                        g_ldElementosPedidos.nombre_catalogo = nombre_catalogo

                        g_ldElementosPedidos.ref = ref
                        g_ldElementosPedidos.refDBF = refDBF
                        g_ldElementosPedidos.res = res
                        g_ldElementosPedidos.res_parametrico = res_parametrico
                        g_ldElementosPedidos.res_especial = res_especial

                        g_ldElementosPedidos.des = des
                        g_ldElementosPedidos.obs = obs
                        g_ldElementosPedidos.alto = alto
                        g_ldElementosPedidos.largo = largo
                        g_ldElementosPedidos.fondo = fondo

                        g_ldElementosPedidos.origalto = origalto
                        g_ldElementosPedidos.origlargo = origlargo
                        g_ldElementosPedidos.origfondo = origfondo

                        g_ldElementosPedidos.cantidad = cantidad
                        g_ldElementosPedidos.id_pedido = id_pedido
                        g_ldElementosPedidos.id_padre = id_padre

                        g_ldElementosPedidos.decoentity = decoentity
                        g_ldElementosPedidos.tipo = tipo
                        g_ldElementosPedidos.especial = especial
                        g_ldElementosPedidos.style = style
                        g_ldElementosPedidos.precio = precio


                        g_ldElementosPedidos.dto = dto
                        g_ldElementosPedidos.importe_especial = importe_especial
                        g_ldElementosPedidos.importe = importe
                        g_ldElementosPedidos.importe_neto = importe_neto

                        g_ldElementosPedidos.punto = punto
                        g_ldElementosPedidos.medicion = medicion
                        g_ldElementosPedidos.sim_x = sim_x
                        g_ldElementosPedidos.sim_z = sim_z
                        g_ldElementosPedidos.unidad = unidad

                        g_ldElementosPedidos.acabados = acabados
                        g_ldElementosPedidos.parametros = parametros

                        g_ldElementosPedidos.formula_medicion = formula_medicion


                        g_ldElementosPedidos.precio_grupo = precio_grupo

                        g_ldElementosPedidos.importe_grupo = importe_grupo
                        g_ldElementosPedidos.importe_neto_grupo = importe_neto_grupo

                        g_ldElementosPedidos.precio_minimo = precio_minimo
                        g_ldElementosPedidos.precio_maximo = precio_maximo

                        ' especial is text that VB converts to Boolean, so the "0" null default
                        ' leaves the box unchecked.
                        g_ldElementosPedidos.EspecialCheckBox.Checked = especial
                        g_ldElementosPedidos.ResTextBox.Text = res
                        g_ldElementosPedidos.ResParamTextBox.Text = res_parametrico
                        g_ldElementosPedidos.ResEspecialTextBox.Text = res_especial
                        g_ldElementosPedidos.RefTextBox.Text = ref
                        g_ldElementosPedidos.CantidadTextBox.Text = cantidad
                        g_ldElementosPedidos.DtoTextBox.Text = dto
                        ' Numeric fields go through DL_General.soloEnteros before display, while
                        ' the raw strings stay on the properties set above. Quantity and discount
                        ' are shown exactly as read.
                        g_ldElementosPedidos.PuntoTextBox.Text = DL_General.soloEnteros(punto)
                        g_ldElementosPedidos.PrecioTextBox.Text = DL_General.soloEnteros(precio)
                        g_ldElementosPedidos.ImporteEspecialTextBox.Text = DL_General.soloEnteros(importe_especial)
                        g_ldElementosPedidos.ImporteTextBox.Text = DL_General.soloEnteros(importe)
                        g_ldElementosPedidos.ImporteNetoTextBox.Text = DL_General.soloEnteros(importe_neto)

                        ' Insertaremos el código del elemento asociado
                        g_ldElementosPedidos.compo = myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString()
                        g_ldElementosPedidos.orden_linea = orden_linea

                        ' A marked row gets a checked Borrar box, GG_COLORFILAMARCADA as its
                        ' background and dark-grey text. An unmarked row gets an unchecked box,
                        ' black text and a Gainsboro background.
                        If marcada Then
                            g_ldElementosPedidos.BorrarCheckBox.CheckState = CheckState.Checked
                            g_ldElementosPedidos.BackColor = GG_COLORFILAMARCADA
                            g_ldElementosPedidos.RefTextBox.ForeColor = Color.DarkGray
                            g_ldElementosPedidos.ResTextBox.ForeColor = Color.DarkGray

                            g_ldElementosPedidos.ResParamTextBox.ForeColor = Color.DarkGray
                            g_ldElementosPedidos.ResEspecialTextBox.ForeColor = Color.DarkGray

                            g_ldElementosPedidos.CantidadTextBox.ForeColor = Color.DarkGray
                            g_ldElementosPedidos.PrecioTextBox.ForeColor = Color.DarkGray
                            g_ldElementosPedidos.DtoTextBox.ForeColor = Color.DarkGray

                            g_ldElementosPedidos.ImporteTextBox.ForeColor = Color.DarkGray
                            g_ldElementosPedidos.ImporteNetoTextBox.ForeColor = Color.DarkGray

                        Else
                            g_ldElementosPedidos.BorrarCheckBox.CheckState = CheckState.Unchecked
                            g_ldElementosPedidos.BackColor = Color.LightGray
                            g_ldElementosPedidos.BackColor = Color.Gainsboro
                            g_ldElementosPedidos.RefTextBox.ForeColor = Color.Black
                            g_ldElementosPedidos.ResTextBox.ForeColor = Color.Black

                            g_ldElementosPedidos.ResParamTextBox.ForeColor = Color.Black
                            g_ldElementosPedidos.ResEspecialTextBox.ForeColor = Color.Black

                            g_ldElementosPedidos.CantidadTextBox.ForeColor = Color.Black
                            g_ldElementosPedidos.PrecioTextBox.ForeColor = Color.Black
                            g_ldElementosPedidos.DtoTextBox.ForeColor = Color.Black

                            g_ldElementosPedidos.ImporteTextBox.ForeColor = Color.Black
                            g_ldElementosPedidos.ImporteNetoTextBox.ForeColor = Color.Black
                        End If


                        ' This test reads the composition code from the composition row.
                        ' A non-empty code puts the element inside the composition panel;
                        ' otherwise it goes straight into the main list.
                        If myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.Length > 0 Then
                            AddHandler g_ldElementosPedidos.ResTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.ResParamTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.ResEspecialTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.RefTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.CantidadTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.DtoTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.PrecioTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.ImporteTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.ImporteNetoTextBox.Enter, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldElementosPedidos.BorrarCheckBox.Click, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldElementosPedidos.MouseUp, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldElementosPedidos.BorrarCheckBox.CheckStateChanged, AddressOf Me.chkControl_CheckStateChanged

                            ' Inside a composition, the line goes into the open panel's
                            ' TableLayoutPanel2 at row cont2. The Silver background replaces the
                            ' colour chosen above, including the marked colour.
                            cont2 += 1

                            g_ldElementosPedidos.BackColor = Color.Silver

                            Me.g_ldCompoPedidos.TableLayoutPanel2.Controls.Add(g_ldElementosPedidos, 0, cont2)
                        Else
                            ' Outside a composition, the line gets the same highlight and check
                            ' handlers and a 3-pixel bottom margin, and it is appended to
                            ' controles as a top-level row.
                            AddHandler g_ldElementosPedidos.ResTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.ResParamTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.ResEspecialTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.RefTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.CantidadTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.DtoTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.PrecioTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.ImporteTextBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.ImporteNetoTextBox.Enter, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldElementosPedidos.BorrarCheckBox.Click, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldElementosPedidos.MouseUp, AddressOf Me.HighlightSelectedRow


                            AddHandler g_ldElementosPedidos.BorrarCheckBox.CheckStateChanged, AddressOf Me.chkControl_CheckStateChanged

                            g_ldElementosPedidos.Margin = New Padding(0, 0, 0, 3)

                            controles(controles.Length - 1) = g_ldElementosPedidos
                            ReDim Preserve controles(controles.Length)

                        End If

                        index += 1

                    End If

                    ' Group header. Its control stays in g_ldGruposPedidos until the next header,
                    ' and the element rows that follow are added into its FooterLayout through
                    ' that field.
                    If id_padre = 0 And tipo = 0 Then

                        g_ldGruposPedidos = New LineaDetalleGruposPedidos()

                        g_ldGruposPedidos.Name = id
                        g_ldGruposPedidos.id = id

                        g_ldGruposPedidos.LineasRes.ReadOnly = True
                        g_ldGruposPedidos.LineasResParamBox.ReadOnly = True

                        g_ldGruposPedidos.LineasResEspecial.ReadOnly = True
                        g_ldGruposPedidos.LineaCantidad.ReadOnly = True

                        g_ldGruposPedidos.LineaDto.ReadOnly = True
                        g_ldGruposPedidos.LineaPrecio.ReadOnly = True
                        g_ldGruposPedidos.EspecialCheckBox.Enabled = False

                        ' A non-empty catalog code is split at the first MARCA_CONCATENACION. The
                        ' text before it becomes codigo_fabricante, and the text after a
                        ' one-character step becomes codigo_catalogo. With "|" as the marker,
                        ' "F1|C7" gives "F1" and "C7". An empty code gives "-" for both.
                        If codigo_catalogo.Length > 0 Then
                            g_ldGruposPedidos.codigo_fabricante = codigo_catalogo.Substring(0, codigo_catalogo.IndexOf(MARCA_CONCATENACION))
                            g_ldGruposPedidos.codigo_catalogo = codigo_catalogo.Substring(codigo_catalogo.IndexOf(MARCA_CONCATENACION) + 1)
                        Else
                            g_ldGruposPedidos.codigo_fabricante = "-"
                            g_ldGruposPedidos.codigo_catalogo = "-"
                        End If

                        g_ldGruposPedidos.nombre_catalogo = nombre_catalogo

                        g_ldGruposPedidos.ref = ref
                        g_ldGruposPedidos.refDBF = refDBF
                        g_ldGruposPedidos.res = res
                        g_ldGruposPedidos.res_parametrico = res_parametrico
                        g_ldGruposPedidos.res_especial = res_especial

                        g_ldGruposPedidos.des = des
                        g_ldGruposPedidos.obs = obs
                        g_ldGruposPedidos.alto = alto
                        g_ldGruposPedidos.largo = largo
                        g_ldGruposPedidos.fondo = fondo

                        g_ldGruposPedidos.origalto = origalto
                        g_ldGruposPedidos.origlargo = origlargo
                        g_ldGruposPedidos.origfondo = origfondo

                        g_ldGruposPedidos.cantidad = cantidad
                        g_ldGruposPedidos.id_pedido = id_pedido
                        g_ldGruposPedidos.id_padre = id_padre

                        g_ldGruposPedidos.decoentity = decoentity
                        g_ldGruposPedidos.tipo = tipo
                        g_ldGruposPedidos.especial = especial
                        g_ldGruposPedidos.style = style
                        g_ldGruposPedidos.precio = precio

                        g_ldGruposPedidos.dto = dto
                        g_ldGruposPedidos.importe = importe
                        g_ldGruposPedidos.importe_neto = importe_neto

                        g_ldGruposPedidos.punto = punto
                        g_ldGruposPedidos.medicion = medicion
                        g_ldGruposPedidos.sim_x = sim_x
                        g_ldGruposPedidos.sim_z = sim_z
                        g_ldGruposPedidos.unidad = unidad

                        g_ldGruposPedidos.acabados = acabados
                        g_ldGruposPedidos.parametros = parametros

                        g_ldGruposPedidos.formula_medicion = formula_medicion

                        g_ldGruposPedidos.precio_grupo = precio_grupo
                        g_ldGruposPedidos.importe_grupo = importe_grupo
                        g_ldGruposPedidos.importe_neto_grupo = importe_neto_grupo


                        g_ldGruposPedidos.precio_minimo = precio_minimo
                        g_ldGruposPedidos.precio_maximo = precio_maximo


                        ' Insertaremos el código del elemento asociado
                        g_ldGruposPedidos.compo = myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString
                        g_ldGruposPedidos.orden_linea = orden_linea

                        g_ldGruposPedidos.EspecialCheckBox.Checked = especial
                        g_ldGruposPedidos.LineasRef.Text = ref
                        g_ldGruposPedidos.LineasRes.Text = res

                        g_ldGruposPedidos.LineasResParamBox.Text = res_parametrico
                        g_ldGruposPedidos.LineasResEspecial.Text = res_especial
                        g_ldGruposPedidos.LineaCantidad.Text = cantidad

                        g_ldGruposPedidos.LineaPunto.Text = DL_General.soloEnteros(punto)
                        g_ldGruposPedidos.LineaDto.Text = dto
                        g_ldGruposPedidos.LineaPrecio.Text = DL_General.soloEnteros(precio)


                        g_ldGruposPedidos.LineaImporteEspecial.Text = DL_General.soloEnteros(importe_especial)
                        g_ldGruposPedidos.LineaImporte.Text = DL_General.soloEnteros(importe)
                        g_ldGruposPedidos.LineaImporteNeto.Text = DL_General.soloEnteros(importe_neto)

                        ' The Borrar state set here is read again by each element line of this
                        ' group when choosing its own colours.
                        If marcada Then

                            g_ldGruposPedidos.BorrarCheckBox.CheckState = CheckState.Checked
                            g_ldGruposPedidos.BackColor = GG_COLORFILAMARCADA
                            g_ldGruposPedidos.LineasRef.ForeColor = Color.DarkGray
                            g_ldGruposPedidos.LineasRes.ForeColor = Color.DarkGray

                            g_ldGruposPedidos.LineasResParamBox.ForeColor = Color.DarkGray
                            g_ldGruposPedidos.LineasResEspecial.ForeColor = Color.DarkGray
                            g_ldGruposPedidos.LineaCantidad.ForeColor = Color.DarkGray

                            g_ldGruposPedidos.LineaPrecio.ForeColor = Color.DarkGray
                            g_ldGruposPedidos.LineaDto.ForeColor = Color.DarkGray
                            g_ldGruposPedidos.LineaImporte.ForeColor = Color.DarkGray
                            g_ldGruposPedidos.LineaImporteNeto.ForeColor = Color.DarkGray
                        Else
                            g_ldGruposPedidos.BorrarCheckBox.CheckState = CheckState.Unchecked
                            g_ldGruposPedidos.BackColor = Color.Gainsboro
                            g_ldGruposPedidos.LineasRef.ForeColor = Color.Black
                            g_ldGruposPedidos.LineasRes.ForeColor = Color.Black

                            g_ldGruposPedidos.LineasResParamBox.ForeColor = Color.Black
                            g_ldGruposPedidos.LineasResEspecial.ForeColor = Color.Black
                            g_ldGruposPedidos.LineaCantidad.ForeColor = Color.Black

                            g_ldGruposPedidos.LineaPrecio.ForeColor = Color.Black
                            g_ldGruposPedidos.LineaDto.ForeColor = Color.Black
                            g_ldGruposPedidos.LineaImporte.ForeColor = Color.Black
                            g_ldGruposPedidos.LineaImporteNeto.ForeColor = Color.Black
                        End If

                        ' A group inside a composition is added to TableLayoutPanel2 at row cont2
                        ' with a Silver background, and gets highlight handlers but no
                        ' chkControl_CheckStateChanged handler. A group outside a composition gets
                        ' both and goes into controles.
                        If myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.Length > 0 Then
                            AddHandler g_ldGruposPedidos.ToggleImage.Click, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineasRef.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineasRes.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineasResEspecial.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineasResParamBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineaCantidad.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineaDto.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineaPrecio.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineaImporte.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineaImporteNeto.Enter, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldGruposPedidos.BorrarCheckBox.Click, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldGruposPedidos.MouseUp, AddressOf Me.HighlightSelectedRow

                            cont2 += 1

                            g_ldGruposPedidos.BackColor = Color.Silver
                            Me.g_ldCompoPedidos.TableLayoutPanel2.Controls.Add(g_ldGruposPedidos, 0, cont2)
                        Else
                            AddHandler g_ldGruposPedidos.ToggleImage.Click, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineasRef.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineasRes.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineasResEspecial.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineasResParamBox.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineaCantidad.Enter, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldGruposPedidos.LineaDto.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.LineaPrecio.Enter, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldGruposPedidos.LineaImporte.Enter, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldGruposPedidos.LineaImporteNeto.Enter, AddressOf Me.HighlightSelectedRow
                            AddHandler g_ldGruposPedidos.BorrarCheckBox.Click, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldGruposPedidos.MouseUp, AddressOf Me.HighlightSelectedRow

                            AddHandler g_ldGruposPedidos.BorrarCheckBox.CheckStateChanged, AddressOf Me.chkControl_CheckStateChanged

                            g_ldGruposPedidos.Margin = New Padding(0, 0, 0, 3)

                            controles(controles.Length - 1) = g_ldGruposPedidos
                            ReDim Preserve controles(controles.Length)

                        End If

                        ' A new header resets cont so its elements fill FooterLayout from row 1,
                        ' and it records its decoentity in idGrupo as the parent id for them.
                        index += 1

                        cont = 0
                        idGrupo = decoentity

                    End If

                    ' Element of a group. It is nested under whichever header g_ldGruposPedidos
                    ' last held, so the sorted rows must put that header before it.
                    If (Not (id_padre = 0) And tipo = 1) AndAlso id_padre <> decoentity Then

                        ' Estamos cargando un elemento de un grupo.

                        cont += 1

                        g_ldElementosGruposPedidos = New LineaDetalleElementosGruposPedidos()

                        ' When g_ldGruposPedidos is Nothing, a new group that is not placed in any
                        ' panel is created, so the lines below have a group to read and add into.
                        If g_ldGruposPedidos Is Nothing Then g_ldGruposPedidos = New LineaDetalleGruposPedidos

                        ' DL_General.mostrar_cod_elem decides the layout. When it returns true,
                        ' the ref box sits at x=29 and the description moves to x=133 with width
                        ' 317, ending at 450. When it returns false, the description takes x=29
                        ' with width 418, ending at 447, over the ref box's place.
                        If DL_General.mostrar_cod_elem(codigo_catalogo) Then
                            g_ldElementosGruposPedidos.TxtLineaRes.Location = New Point(133, 1)
                            g_ldElementosGruposPedidos.TxtLineaRef.Location = New Point(29, 1)
                            g_ldElementosGruposPedidos.TxtLineaRes.Size = New Size(317, 21)
                            g_ldElementosGruposPedidos.TxtLineaRes.Visible = True

                        Else
                            g_ldElementosGruposPedidos.TxtLineaRes.Location = New Point(29, 1)
                            g_ldElementosGruposPedidos.TxtLineaRes.Size = New Size(418, 21)

                        End If

                        g_ldElementosGruposPedidos.Name = id
                        g_ldElementosGruposPedidos.id = id

                        ' Group elements are display-only as well: every text box is read-only and
                        ' the special box is disabled.
                        g_ldElementosGruposPedidos.TxtLineaRef.ReadOnly = True
                        g_ldElementosGruposPedidos.TxtLineaRes.ReadOnly = True
                        g_ldElementosGruposPedidos.TxtLineaCantidad.ReadOnly = True
                        g_ldElementosGruposPedidos.TxtLineaDto.ReadOnly = True
                        g_ldElementosGruposPedidos.TxtLineaPrecio.ReadOnly = True
                        g_ldElementosGruposPedidos.ChkEspecial.Enabled = False


                        If codigo_catalogo.Length > 0 Then
                            ' For group elements the catalog code is split at
                            ' ELEM_MARCA_CONCATENACION into fabricante and catalogo, with the same
                            ' one-character step as above. An empty code gives "-" for both.
                            g_ldElementosGruposPedidos.fabricante = codigo_catalogo.Substring(0, codigo_catalogo.IndexOf(ELEM_MARCA_CONCATENACION))
                            g_ldElementosGruposPedidos.catalogo = codigo_catalogo.Substring(codigo_catalogo.IndexOf(ELEM_MARCA_CONCATENACION) + 1)
                        Else
                            g_ldElementosGruposPedidos.fabricante = "-"
                            g_ldElementosGruposPedidos.catalogo = "-"
                        End If

                        g_ldElementosGruposPedidos.nombre_catalogo = nombre_catalogo


                        g_ldElementosGruposPedidos.ref = ref
                        g_ldElementosGruposPedidos.refDBF = refDBF
                        g_ldElementosGruposPedidos.res = res
                        g_ldElementosGruposPedidos.des = des
                        g_ldElementosGruposPedidos.obs = obs
                        g_ldElementosGruposPedidos.alto = alto
                        g_ldElementosGruposPedidos.largo = largo
                        g_ldElementosGruposPedidos.fondo = fondo

                        g_ldElementosGruposPedidos.origalto = origalto
                        g_ldElementosGruposPedidos.origlargo = origlargo
                        g_ldElementosGruposPedidos.origfondo = origfondo

                        g_ldElementosGruposPedidos.cantidad = cantidad
                        g_ldElementosGruposPedidos.id_pedido = id_pedido
                        ' id_padre is taken from idGrupo, the decoentity of the current header,
                        ' not from the row's own id_padre column.
                        g_ldElementosGruposPedidos.id_padre = idGrupo

                        g_ldElementosGruposPedidos.decoentity = decoentity
                        g_ldElementosGruposPedidos.tipo = tipo
                        g_ldElementosGruposPedidos.especial = especial
                        g_ldElementosGruposPedidos.style = style
                        g_ldElementosGruposPedidos.precio = precio

                        g_ldElementosGruposPedidos.dto = dto
                        g_ldElementosGruposPedidos.importe = importe
                        g_ldElementosGruposPedidos.importe_neto = importe_neto

                        g_ldElementosGruposPedidos.punto = punto
                        g_ldElementosGruposPedidos.medicion = medicion
                        g_ldElementosGruposPedidos.sim_x = sim_x
                        g_ldElementosGruposPedidos.sim_z = sim_z
                        g_ldElementosGruposPedidos.unidad = unidad

                        g_ldElementosGruposPedidos.acabados = acabados
                        g_ldElementosGruposPedidos.parametros = parametros

                        g_ldElementosGruposPedidos.formula_medicion = formula_medicion

                        g_ldElementosGruposPedidos.precio_grupo = precio_grupo

                        g_ldElementosGruposPedidos.importe_grupo = importe_grupo
                        g_ldElementosGruposPedidos.importe_neto_grupo = importe_neto_grupo

                        g_ldElementosGruposPedidos.precio_minimo = precio_minimo
                        g_ldElementosGruposPedidos.precio_maximo = precio_maximo

                        g_ldElementosGruposPedidos.ChkEspecial.Checked = especial

                        g_ldElementosGruposPedidos.TxtLineaRef.Text = ref
                        g_ldElementosGruposPedidos.TxtLineaRes.Text = res
                        g_ldElementosGruposPedidos.TxtLineaCantidad.Text = cantidad

                        g_ldElementosGruposPedidos.TxtLineaDto.Text = dto
                        g_ldElementosGruposPedidos.TxtLineaPrecio.Text = DL_General.soloEnteros(precio)
                        g_ldElementosGruposPedidos.TxtLineaImporte.Text = DL_General.soloEnteros(importe)
                        g_ldElementosGruposPedidos.TxtLineaImporteNeto.Text = DL_General.soloEnteros(importe_neto)

                        ' The element's colours follow its header's Borrar box, not its own
                        ' marcada value, so the elements of a marked header are greyed.
                        If g_ldGruposPedidos.BorrarCheckBox.CheckState = CheckState.Checked Then
                            g_ldElementosGruposPedidos.BackColor = GG_COLORFILAMARCADA
                            g_ldElementosGruposPedidos.TxtLineaRes.ForeColor = Color.DarkGray
                            g_ldElementosGruposPedidos.TxtLineaCantidad.ForeColor = Color.DarkGray
                            g_ldElementosGruposPedidos.TxtLineaPrecio.ForeColor = Color.DarkGray
                            g_ldElementosGruposPedidos.TxtLineaDto.ForeColor = Color.DarkGray
                            g_ldElementosGruposPedidos.TxtLineaImporte.ForeColor = Color.DarkGray
                            g_ldElementosGruposPedidos.TxtLineaImporteNeto.ForeColor = Color.DarkGray

                        Else
                            g_ldElementosGruposPedidos.BackColor = Color.Gainsboro
                            g_ldElementosGruposPedidos.TxtLineaRes.ForeColor = Color.Black
                            g_ldElementosGruposPedidos.TxtLineaCantidad.ForeColor = Color.Black
                            g_ldElementosGruposPedidos.TxtLineaPrecio.ForeColor = Color.Black
                            g_ldElementosGruposPedidos.TxtLineaDto.ForeColor = Color.Black
                            g_ldElementosGruposPedidos.TxtLineaImporte.ForeColor = Color.Black
                            g_ldElementosGruposPedidos.TxtLineaImporteNeto.ForeColor = Color.Black

                        End If

                        ' numElem is rewritten after every element, so once the group's last
                        ' element has been read it equals the element count. Three elements leave
                        ' it at 3.
                        g_ldGruposPedidos.numElem = cont

                        ' Elements go in at column 0, row cont, so a group's first element lands
                        ' in row 1.
                        g_ldGruposPedidos.FooterLayout.Controls.Add(g_ldElementosGruposPedidos, 0, cont)


                        ' Group elements get focus and MouseUp highlight handlers in both cases
                        ' and no check-state handler. They are not added to controles because they
                        ' live inside their header's FooterLayout.
                        If myFilaCompo.Item(CAMPO_COMPOS_CODIGO_COMPO).ToString.Length > 0 Then

                            AddHandler g_ldElementosGruposPedidos.TxtLineaRef.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.TxtLineaRes.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.TxtLineaCantidad.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.TxtLineaPrecio.Enter, AddressOf HighlightSelectedRow

                            AddHandler g_ldElementosGruposPedidos.TxtLineaDto.Enter, AddressOf HighlightSelectedRow

                            AddHandler g_ldElementosGruposPedidos.TxtLineaImporte.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.TxtLineaImporteNeto.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.MouseUp, AddressOf Me.HighlightSelectedRow
                        Else
                            AddHandler g_ldElementosGruposPedidos.TxtLineaRef.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.TxtLineaRes.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.TxtLineaCantidad.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.TxtLineaPrecio.Enter, AddressOf HighlightSelectedRow

                            AddHandler g_ldElementosGruposPedidos.TxtLineaDto.Enter, AddressOf HighlightSelectedRow

                            AddHandler g_ldElementosGruposPedidos.TxtLineaImporte.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.TxtLineaImporteNeto.Enter, AddressOf HighlightSelectedRow
                            AddHandler g_ldElementosGruposPedidos.MouseUp, AddressOf Me.HighlightSelectedRow
                        End If

                    End If

                    ' tipo 2 is a free text line. It is built as an element line with an editable
                    ' ref box and text boxes that forward KeyUp to OnLineKeyUp. It is appended to
                    ' controles at the top level even when its row belongs to a composition.
                    If tipo = 2 Then

                        g_ldElementosPedidos = New LineaDetalleElementosPedidos()

                        g_ldElementosPedidos.DtoTextBox.ReadOnly = True
                        g_ldElementosPedidos.ResEspecialTextBox.ReadOnly = True

                        g_ldElementosPedidos.EspecialCheckBox.Enabled = False

                        g_ldElementosPedidos.Name = id
                        g_ldElementosPedidos.id = id
                        g_ldElementosPedidos.RefTextBox.ReadOnly = False

                        If codigo_catalogo.Length > 0 Then
                            ' Here the catalog code is split at GRUPO_MARCA_CONCATENACION. An
                            ' empty code gives codigo_fabricante "0" rather than "-".
                            g_ldElementosPedidos.codigo_fabricante = codigo_catalogo.Substring(0, codigo_catalogo.IndexOf(GRUPO_MARCA_CONCATENACION))
                            g_ldElementosPedidos.codigo_catalogo = codigo_catalogo.Substring(codigo_catalogo.IndexOf(GRUPO_MARCA_CONCATENACION) + 1)
                        Else
                            g_ldElementosPedidos.codigo_fabricante = "0"
                            g_ldElementosPedidos.codigo_catalogo = "-"
                        End If

                        ' nombre_catalogo is fixed to "Texto" for these lines, whatever the row
                        ' holds.
                        g_ldElementosPedidos.nombre_catalogo = "Texto"

                        g_ldElementosPedidos.ref = ref
                        g_ldElementosPedidos.refDBF = refDBF
                        g_ldElementosPedidos.res = res

                        g_ldElementosPedidos.des = des
                        g_ldElementosPedidos.obs = obs
                        g_ldElementosPedidos.alto = alto
                        g_ldElementosPedidos.largo = largo
                        g_ldElementosPedidos.fondo = fondo

                        g_ldElementosPedidos.origalto = origalto
                        g_ldElementosPedidos.origlargo = origlargo
                        g_ldElementosPedidos.origfondo = origfondo

                        g_ldElementosPedidos.cantidad = cantidad
                        g_ldElementosPedidos.id_pedido = id_pedido
                        g_ldElementosPedidos.id_padre = id_padre

                        g_ldElementosPedidos.decoentity = decoentity
                        g_ldElementosPedidos.tipo = tipo
                        g_ldElementosPedidos.especial = especial
                        g_ldElementosPedidos.style = style
                        g_ldElementosPedidos.precio = precio

                        g_ldElementosPedidos.dto = dto
                        g_ldElementosPedidos.importe = importe
                        g_ldElementosPedidos.importe_neto = importe_neto

                        g_ldElementosPedidos.punto = punto
                        g_ldElementosPedidos.medicion = medicion
                        g_ldElementosPedidos.sim_x = sim_x
                        g_ldElementosPedidos.sim_z = sim_z
                        g_ldElementosPedidos.unidad = unidad

                        g_ldElementosPedidos.acabados = acabados
                        g_ldElementosPedidos.parametros = parametros

                        g_ldElementosPedidos.formula_medicion = formula_medicion

                        g_ldElementosPedidos.precio_grupo = precio_grupo

                        g_ldElementosPedidos.importe_grupo = importe_grupo
                        g_ldElementosPedidos.importe_neto_grupo = importe_neto_grupo

                        g_ldElementosPedidos.precio_minimo = precio_minimo
                        g_ldElementosPedidos.precio_maximo = precio_maximo

                        ' Unlike the other line kinds, importe_especial is stored on the property
                        ' already passed through DL_General.soloEnteros.
                        g_ldElementosPedidos.importe_especial = DL_General.soloEnteros(importe_especial)
                        g_ldElementosPedidos.orden_linea = orden_linea

                        ' The ref box shows the stored ref only when it starts with
                        ' gg_refLineaTexto plus LINEATEXTO_CONCATENA. The shown text has
                        ' gg_refLineaTexto plus LINEATEXTO_CONCATENA_SEARCH removed and is then
                        ' trimmed. Any other ref leaves the box with the text the new control
                        ' starts with.
                        If ref.Trim.StartsWith(gg_refLineaTexto & LINEATEXTO_CONCATENA) Then
                            g_ldElementosPedidos.RefTextBox.Text = ref.Replace(gg_refLineaTexto & LINEATEXTO_CONCATENA_SEARCH, "").Trim
                        End If

                        g_ldElementosPedidos.ResTextBox.Text = res
                        g_ldElementosPedidos.ResEspecialTextBox.Text = res_especial
                        g_ldElementosPedidos.CantidadTextBox.Text = cantidad
                        g_ldElementosPedidos.DtoTextBox.Text = dto

                        g_ldElementosPedidos.PuntoTextBox.Text = DL_General.soloEnteros(punto)
                        g_ldElementosPedidos.PrecioTextBox.Text = DL_General.soloEnteros(precio)
                        g_ldElementosPedidos.ImporteEspecialTextBox.Text = DL_General.soloEnteros(importe_especial)
                        g_ldElementosPedidos.ImporteTextBox.Text = DL_General.soloEnteros(importe)
                        g_ldElementosPedidos.ImporteNetoTextBox.Text = DL_General.soloEnteros(importe_neto)

                        ' KeyUp is routed to OnLineKeyUp on the ref, description, quantity,
                        ' discount and price boxes, including the boxes set read-only above.
                        AddHandler g_ldElementosPedidos.RefTextBox.KeyUp, AddressOf Me.OnLineKeyUp

                        AddHandler g_ldElementosPedidos.ResTextBox.KeyUp, AddressOf Me.OnLineKeyUp
                        AddHandler g_ldElementosPedidos.ResParamTextBox.KeyUp, AddressOf Me.OnLineKeyUp
                        AddHandler g_ldElementosPedidos.ResEspecialTextBox.KeyUp, AddressOf Me.OnLineKeyUp
                        AddHandler g_ldElementosPedidos.CantidadTextBox.KeyUp, AddressOf Me.OnLineKeyUp
                        AddHandler g_ldElementosPedidos.DtoTextBox.KeyUp, AddressOf Me.OnLineKeyUp
                        AddHandler g_ldElementosPedidos.PrecioTextBox.KeyUp, AddressOf Me.OnLineKeyUp

                        AddHandler g_ldElementosPedidos.ResTextBox.Enter, AddressOf HighlightSelectedRow
                        AddHandler g_ldElementosPedidos.ResParamTextBox.Enter, AddressOf HighlightSelectedRow
                        AddHandler g_ldElementosPedidos.ResEspecialTextBox.Enter, AddressOf HighlightSelectedRow
                        AddHandler g_ldElementosPedidos.RefTextBox.Enter, AddressOf HighlightSelectedRow

                        AddHandler g_ldElementosPedidos.CantidadTextBox.Enter, AddressOf HighlightSelectedRow
                        AddHandler g_ldElementosPedidos.DtoTextBox.Enter, AddressOf HighlightSelectedRow
                        AddHandler g_ldElementosPedidos.PrecioTextBox.Enter, AddressOf HighlightSelectedRow
                        AddHandler g_ldElementosPedidos.ImporteTextBox.Enter, AddressOf HighlightSelectedRow
                        AddHandler g_ldElementosPedidos.ImporteNetoTextBox.Enter, AddressOf HighlightSelectedRow
                        AddHandler g_ldElementosPedidos.BorrarCheckBox.Click, AddressOf HighlightSelectedRow

                        AddHandler g_ldElementosPedidos.MouseUp, AddressOf Me.HighlightSelectedRow

                        AddHandler g_ldElementosPedidos.BorrarCheckBox.CheckStateChanged, AddressOf Me.chkControl_CheckStateChanged

                        controles(controles.Length - 1) = g_ldElementosPedidos
                        ReDim Preserve controles(controles.Length)

                        index += 1

                    End If
                Next
            Next

            ' The loop finishes a composition only when the next one starts, so the last open
            ' panel is finished here. It fills the trailing empty slot of controles without
            ' growing the array, since nothing else is added after it.
            If Not IsNothing(Me.g_ldCompoPedidos) Then
                Me.g_ldCompoPedidos.numElem = cont2

                AddHandler Me.g_ldCompoPedidos.PictureBox1.Click, AddressOf Me.HighlightSelectedRow
                AddHandler Me.g_ldCompoPedidos.txtLineasRes.Enter, AddressOf Me.HighlightSelectedRow
                AddHandler Me.g_ldCompoPedidos.txtLineasRef.Enter, AddressOf Me.HighlightSelectedRow
                AddHandler Me.g_ldCompoPedidos.txtLineaImporteNeto.Enter, AddressOf Me.HighlightSelectedRow

                AddHandler Me.g_ldCompoPedidos.MouseUp, AddressOf Me.HighlightSelectedRow

                Me.g_ldCompoPedidos.Margin = New Padding(0, 0, 0, 3)

                controles(controles.Length - 1) = g_ldCompoPedidos

            End If

            ' All top-level lines go in with one AddRange, in the order they were built.
            Me.TableLayoutPanel1.Controls.AddRange(controles)
            ' The first control is highlighted only when the panel holds more than one control.
            If Me.TableLayoutPanel1.Controls.Count > 1 Then Me.HighlightSelectedRow(Me.TableLayoutPanel1.Controls.Item(0), New EventArgs)


            ' The panels are shown again only when the rebuild succeeds. After an exception both
            ' stay hidden.
            Me.TableLayoutPanel1.Visible = True
            Me.GetTableCabeceraLineasDetalle().Visible = True


        Catch ex As Exception
            ' ex.ToString includes the exception type, message and stack trace. The method then
            ' returns without rethrowing.
            MsgBox(ex.ToString)
        End Try

    End Sub
End Class
End Namespace
