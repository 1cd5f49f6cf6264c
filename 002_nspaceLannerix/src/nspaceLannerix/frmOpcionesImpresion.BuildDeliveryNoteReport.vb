Imports System.Data.OleDb
Imports System.IO
Imports App.Text
Imports DataLayer.DL_General

Namespace nspaceLannerix
    Partial Public Class frmOpcionesImpresion
        Inherits Form

#Region "Procedimientos"
        ''' <summary>
        ''' This builds the delivery-note report for _documentId and shows it modally. It loads the
        ''' header and stops with a message if there is none. It then merges the lines, job headers,
        ''' photos and finish texts into FotosEnObras sorted by orden, loads totals, logo, previous
        ''' deliveries, observations and sub-headers, and sets every report parameter. Any exception
        ''' is only written to the log.
        ''' </summary>
        Private Sub BuildDeliveryNoteReport()
            'Listado de N/Entrega
            Dim valoracion As String = ""
            ' dtoLocal receives gg_dto before the totals are worked out. Blank text means no offer
            ' discount, which selects the header-based valuation and a zero dtoLocalNum. Any other
            ' text is converted with CDbl and used as a percentage, so it must be numeric, or the
            ' conversion throws and the outer Catch logs it and ends the report.
            Dim dtoLocal As String = ""
            ' textoAcabados, textoDescripcion and textoPresupuesto are the pieces of one line's
            ' label in the first loop and are cleared at the top of each of its iterations.
            ' textoDescuento and textoObservacion play the same role in the second loop, where
            ' each is cleared just before it is built.
            Dim textoAcabados As String = ""
            Dim textoDescripcion As String = ""
            Dim textoPresupuesto As String = ""
            Dim textoDescuento As String = ""
            Dim textoObservacion As String = ""
            ' textoObservaciones collects the note-level observations read after both loops. It
            ' starts empty, so with no observation rows the Observaciones parameter receives empty
            ' text.
            Dim textoObservaciones As String = ""
            ' acabadosEmpresa holds the finish summary for the whole note returned by
            ' recuperarAcabadosResumen. It is sent unchanged as the Acabados_Empresa parameter.
            Dim acabadosEmpresa As String = ""
            ' precioUnico stays True until two different non-zero prices are seen. addLinea stays
            ' True unless the net-valuation branch clears it.
            Dim precioUnico As Boolean = True
            ' ultimoPrecio is the last price compared in the price sections of both loops. Because
            ' it starts at 0, the first numeric price never clears precioUnico. With prices 10,
            ' 10, 12 the first sets ultimoPrecio to 10 while precioUnico stays True, the second
            ' matches, and the third differs while ultimoPrecio is above zero, so precioUnico
            ' becomes False.
            Dim ultimoPrecio As Double = 0
            Dim mostrarColor As Boolean = False
            Dim existeAntesNF As Boolean = False
            Dim addLinea As Boolean = True
            ' Everything from the connection check to the disposal of the viewer runs inside this
            ' Try. A failure at any step, such as a missing table, a failed conversion or a
            ' database error, stops the whole report at that point and reaches the single Catch at
            ' the end.
            Try
                '
                If gg_cnLanneRix.State = ConnectionState.Closed Then
                    ' The shared connection is opened only when closed, and this method never
                    ' closes it.
                    gg_cnLanneRix.Open()
                End If
                '
                Dim informe As New listadoNotasEntrega
                ' The subreport is opened by its file name inside listadoNotasEntrega, so the name
                ' has to match a subreport embedded in that report.
                Dim schSubReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument = informe.OpenSubreport("listadoNotasEntregaSubReport.rpt")

                ' elDataSet is the data set finally handed to the report through SetDataSource.
                ' Every table is added to it under the name the report reads, so renaming a Fill
                ' target or a built table changes what the report can bind to.
                Dim elDataSet As New DataSet
                '
                gg_ad = New OleDbDataAdapter("select * from Cabecera_Nota_Entrega where Num_Nota_Entrega= " &
                                             CStr(_documentId), gg_cnLanneRix)
                ' _documentId is concatenated into the SQL without quotes, so Num_Nota_Entrega is
                ' compared as a number. The resulting table stays in elDataSet, and its first row
                ' later supplies Importe_Valorado, Dto_Valorado and Importe_NETO for the totals.
                gg_ad.Fill(elDataSet, "Cabecera_Nota_Entrega")
                ' The header row read later for totals exists only because of this check. With no
                ' header row, the method returns after the message and no report is built.
                If elDataSet.Tables("Cabecera_Nota_Entrega").Rows.Count = 0 Then
                    Msg("Para esta N/Entrega no hay comprobantes de tipo 1", "Atención", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, "", 0, True)
                    Exit Sub
                End If
                '
                PrintWorker.ReportProgress(10)
                '
                'Rellenamos las tablas para el Informe
                '
                Dim miDataSet As New DataSet
                ' Only active lines are loaded, in Orden order. The regrouping below depends on
                ' that order to decide which line is seen first.
                gg_ad = New OleDbDataAdapter("select * from vistaNotaEntrega where estado_Tpa='A' and Num_Nota_Entrega= " &
                                             CStr(_documentId) & " order by Orden", gg_cnLanneRix)
                ' miDataSet is the working set for the two line loops. They also look up
                ' SubVistaNotaEntrega, NfRecibir and Acabados in it by name, and the Compute calls
                ' that place job headers read Orden from VistaNotaEntrega.
                gg_ad.Fill(miDataSet, "VistaNotaEntrega")
                '
                'Reunificar Albaranes
                '
                Dim ArrayDatosAgrupados As New ArrayList
                ' Lines are regrouped by supplier delivery-note number. Only the first line seen
                ' for each distinct trimmed number, in Orden order from the query, renumbers its
                ' matching SubVistaNotaEntrega rows. Those rows get consecutive Pos values
                ' starting at that line's Orden + 1. For example, Orden 5 with two matching
                ' sub-rows gives Pos 6 and 7. Later lines with the same number are skipped, and
                ' lines with a blank number are never grouped.
                Dim Pos As Integer = 0
                For Each row As DataRow In miDataSet.Tables("VistaNotaEntrega").Rows
                    If row("Num_Albaran_Proveedor").ToString.Trim.Length > 0 Then
                        ' ArrayList.Contains compares strings by ordinal equality, so the grouping
                        ' is case-sensitive on the trimmed number. "A1" and "a1" start separate
                        ' groups, while "A1 " and "A1" share one.
                        If Not ArrayDatosAgrupados.Contains(row("Num_Albaran_Proveedor").ToString.Trim) Then
                            '
                            Pos = CInt(row("Orden"))
                            ' The filter puts Orden in unquoted, so it is compared as a number,
                            ' and the matches are sorted by Orden before they are numbered. A
                            ' group with no matching sub-rows still records its number and
                            ' renumbers nothing.
                            Dim ArrayDataRow() As DataRow = miDataSet.Tables("SubVistaNotaEntrega").Select("orden=" & row("Orden"), "Orden")
                            For Each row2 As DataRow In ArrayDataRow
                                Pos = Pos + 1
                                row2.BeginEdit()
                                row2("Pos") = Pos
                                ' AcceptChanges ends the edit opened by BeginEdit and marks the
                                ' row unchanged. Without it, the row would stay in edit mode with
                                ' the new Pos only proposed.
                                row2.AcceptChanges()
                            Next
                            ' The number is recorded only after its sub-rows are renumbered. From
                            ' then on, any line with the same trimmed number is passed over, even
                            ' if its Orden is different.
                            ArrayDatosAgrupados.Add(row("Num_Albaran_Proveedor").ToString.Trim)
                        End If
                    End If
                Next
                '
                miDataSet.Tables("NfRecibir").Columns.Add(New DataColumn("Foto", Type.GetType("System.Byte[]")))
                '
                Dim tabla_Fotos As New DataTable("FotosEnObras")
                PrintWorker.ReportProgress(20)
                tabla_Fotos.Columns.Add(New DataColumn("Codigo", Type.GetType("System.Int32")))
                tabla_Fotos.Columns.Add(New DataColumn("Cod_Art", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("CodCatalogo", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Linea texto", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Des_Art", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Descripcion", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Des_Presupuesto", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Ref", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("RefCol", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Des_Art_Estandar", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Des_Art_Detalle", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Texto_Producto_Lannerix", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("RefCol2", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Ref2", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Cantidad", Type.GetType("System.Decimal")))
                tabla_Fotos.Columns.Add(New DataColumn("Seccion", Type.GetType("System.Int32")))
                tabla_Fotos.Columns.Add(New DataColumn("Precio_Pvp", Type.GetType("System.Decimal")))
                tabla_Fotos.Columns.Add(New DataColumn("Importe_Precio_Pvp", Type.GetType("System.Decimal")))
                tabla_Fotos.Columns.Add(New DataColumn("Dto", Type.GetType("System.Decimal")))
                tabla_Fotos.Columns.Add(New DataColumn("Flag_Caja", Type.GetType("System.Decimal")))
                tabla_Fotos.Columns.Add(New DataColumn("Des_Art2", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Unid_Caja", Type.GetType("System.Decimal")))
                tabla_Fotos.Columns.Add(New DataColumn("Descuento", Type.GetType("System.Decimal")))
                tabla_Fotos.Columns.Add(New DataColumn("RefCol3", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Ref3", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Des_Art3", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Proveedor", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Pvp", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Acabados", Type.GetType("System.String")))
                ' GetType(Byte()) and Type.GetType("System.Byte[]"), as used for NfRecibir, name
                ' the same type, so the photo bytes from both loops fit this column.
                tabla_Fotos.Columns.Add(New DataColumn("Foto", GetType(Byte())))
                tabla_Fotos.Columns.Add(New DataColumn("TextoEtiqueta", Type.GetType("System.String")))
                tabla_Fotos.Columns.Add(New DataColumn("Num_Albaran_Proveedor", Type.GetType("System.String")))
                ' orden is the only sort key for the final copy. Imported lines keep their own
                ' value, while built header rows get the highest Orden for their Codigo minus one.
                tabla_Fotos.Columns.Add(New DataColumn("orden", Type.GetType("System.Decimal")))
                tabla_Fotos.Columns.Add(New DataColumn("Id_obra", Type.GetType("System.String")))
                '
                PrintWorker.ReportProgress(30)
                ' Only lines without a supplier delivery-note number are taken here. Lines with
                ' one come from NfRecibir in the second loop.
                Dim ArrayDataRowFotos() As DataRow = miDataSet.Tables("SubVistaNotaEntrega").Select("Num_Albaran_Proveedor is null")
                ' textoLinea accumulates one line's label text. It is reset after every import,
                ' and in the second loop again just before the finishes are built, so text never
                ' carries from one line to the next.
                Dim textoLinea As String = ""
                Dim Tipo_Documento As String
                ' This text is the separator placed between finish entries of a received line.
                If FinishesPositionCheck.Checked Then
                    Tipo_Documento = "Documento del proveedor"
                Else
                    Tipo_Documento = "Hoja de pedido"
                End If
                PrintWorker.ReportProgress(35)
                '
                'Repasar los productos de la Nota de Entrega
                '
                Dim ArrayDatosNF As New ArrayList
                ' Each line is edited in place on its miDataSet row and then copied into
                ' tabla_Fotos. A job header row may be added just before it.
                For Each rowFotos As DataRow In ArrayDataRowFotos
                    ' These three texts are reset for each line so that a value from the previous
                    ' line cannot leak into this line's label text.
                    textoAcabados = ""
                    textoDescripcion = ""
                    textoPresupuesto = ""
                    '
                    'Obra comun
                    '
                    If rowFotos("Codigo").ToString.Trim.Length > 0 AndAlso Not ArrayDatosNF.Contains(rowFotos("Proveedor").ToString.Trim) Then
                        Dim rutaLanneRixCatalogo As String = ""
                        ' NewRow creates a detached row with the tabla_Fotos schema. It joins the
                        ' table only at Rows.Add below, after the catalogue lookup has filled its
                        ' label and photo.
                        Dim row As DataRow = tabla_Fotos.NewRow
                        row("Codigo") = rowFotos("Codigo").ToString.Trim
                        row("Cod_Art") = rowFotos("Cod_Art").ToString.Trim
                        row("CodCatalogo") = rowFotos("Proveedor").ToString.Trim
                        row("Cantidad") = 0
                        row("Seccion") = 0
                        ' The DataRow converts the numbers 1 and 0 to the text "1" and "0" for
                        ' these string columns. A header row therefore carries those literal
                        ' values in Linea texto, Ref, RefCol and the description fields, with zero
                        ' quantity and section.
                        row("Linea texto") = 1
                        row("RefCol") = 0
                        row("Ref") = 0
                        row("Des_Art") = 0
                        row("Des_Art_Estandar") = 0
                        row("Des_Art_Detalle") = 0
                        row("Texto_Producto_Lannerix") = ""
                        '
                        Dim maxOrden As Integer = Convert.ToInt16(miDataSet.Tables("VistaNotaEntrega").Compute("Max(Orden)", "Codigo='" &
                                                                  rowFotos("Codigo").ToString & "'"))
                        row("orden") = maxOrden - 1
                        '
                        Dim Id_Obra_Cadena As String = rowFotos("Proveedor").ToString.Substring(0, rowFotos("Proveedor").ToString.IndexOf(gg_separador_compo))
                        row("Id_obra") = Id_Obra_Cadena
                        Dim dir As New DirectoryInfo(gg_rutaCatalogosLanneRix)
                        Dim NomGrupoCatalogoProveedor As String = rowFotos("Codigo_Catalogo").ToString.Trim
                        ' The search pattern is the lower-cased Codigo_Catalogo followed by any
                        ' text and .mdb, so every catalogue file whose name starts with that group
                        ' name is a candidate for the loop below.
                        Dim FicCatalogoArray() As FileInfo = dir.GetFiles(NomGrupoCatalogoProveedor.ToLower & "*.mdb")
                        Dim PartesNombreFichero() As String = Nothing
                        ' Each catalogue file name is split on underscores, and only names with
                        ' exactly three parts are used. The path is rebuilt as
                        ' part1\Lannerix\part2\part3, so a file named "a_b_c.mdb" gives
                        ' "a\Lannerix\b\c.mdb". When several files match, the last one enumerated
                        ' wins. If none qualifies, rutaLanneRixCatalogo stays empty and the
                        ' catalogue lookup below is skipped.
                        For Each Fich As FileInfo In FicCatalogoArray
                            ' Fich.Name includes the extension, so the last part keeps .mdb and
                            ' the rebuilt path ends with the file name itself.
                            PartesNombreFichero = Fich.Name.Split("_"c)
                            If PartesNombreFichero.Length = 3 Then
                                rutaLanneRixCatalogo = PartesNombreFichero(0).Trim &
                                    "\Lannerix\" & PartesNombreFichero(1).Trim &
                                    "\" & PartesNombreFichero(2).Trim
                            End If
                        Next
                        If rutaLanneRixCatalogo <> "" Then
                            ' This replaces the global catalogue connection with one for the file
                            ' found, and this method does not close it.
                            gg_cnCatalogo = Conexion(rutaLanneRixCatalogo, False)
                            ' Id_Obra_Cadena is put into the SQL unquoted, so it must be numeric
                            ' text.
                            Dim CommandObra As New OleDbCommand("select nombre from obras where Numero=" &
                                                                Id_Obra_Cadena & " and Tipo=0", gg_cnCatalogo)
                            ' ExecuteScalar returns the nombre from the first obras row whose
                            ' Numero matches the job id and whose Tipo is 0.
                            Dim nombre_Obra As String = CStr(CommandObra.ExecuteScalar)
                            ' The header row's label is the job name from the catalogue. The label
                            ' options that later clear or lower-case TextoEtiqueta apply only to
                            ' the line rows, not to this built row.
                            row("TextoEtiqueta") = nombre_Obra
                            ' The header row gets an empty supplier note number rather than a null
                            ' one.
                            row("Num_Albaran_Proveedor") = ""
                            '
                            Dim bytFotoObra() As Byte = CType(getImagenElementoGrupo(rutaLanneRixCatalogo, Id_Obra_Cadena, 0), Byte())
                            bytFotoObra = descomprimir(bytFotoObra)
                            If bytFotoObra IsNot Nothing Then
                                row("Foto") = bytFotoObra
                            End If
                        Else
                            ' With no qualifying catalogue file, the header row keeps its Codigo,
                            ' orden and Id_obra but gets no job name, no supplier note value and
                            ' no photo.
                            row("Foto") = Nothing
                        End If
                        ' The header row is added before this line's own row is imported.
                        ' Insertion order does not decide the printed order, because the report
                        ' reads the copy sorted by orden.
                        tabla_Fotos.Rows.Add(row)
                        ArrayDatosNF.Add(rowFotos("Proveedor").ToString.Trim)
                    End If
                    '
                    'Referencias de las lineas de texto
                    '
                    If rowFotos("Cod_Art") IsNot DBNull.Value AndAlso rowFotos("Ref").Trim.Length > 1 Then
                        ' The marker is handled only on text lines, whose Linea texto is "1". If
                        ' Ref starts with gg_refLineaTexto followed by "@", every occurrence of
                        ' that prefix is removed from Des_Art. If Ref equals the marker alone,
                        ' Des_Art is emptied.
                        If rowFotos("Linea texto") = "1" Then
                            If CStr(rowFotos("Ref")).StartsWith(gg_refLineaTexto & "@") Then
                                rowFotos("Des_Art") = CStr(rowFotos("Des_Art")).Replace(gg_refLineaTexto & "@", "")
                            ElseIf CStr(rowFotos("Ref")).ToUpper.Trim = gg_refLineaTexto Then
                                rowFotos("Des_Art") = ""
                            End If
                        End If
                        If rowFotos("Proveedor").ToString.Trim.Length > 0 Then
                            ' The printed reference is the existing Ref with "Ref. " in front, so
                            ' "A12" becomes "Ref. A12", and RefCol is emptied. Lines with an empty
                            ' Proveedor keep both unchanged, and the second loop builds its
                            ' reference from Cod_Art instead.
                            rowFotos("Ref") = "Ref. " & CStr(rowFotos("Ref"))
                            rowFotos("RefCol") = ""
                        End If
                    End If
                    '
                    'Descripcion del producto
                    '
                    Dim texto As String = ""
                    If rowFotos("TextoEtiqueta") IsNot DBNull.Value AndAlso rowFotos("TextoEtiqueta").Trim.Length > 0 Then
                        ' With the original summary option on, Descripcion_Original is used when
                        ' present and Des_Art_Estandar otherwise. With it off, the current
                        ' Descripcion is the base. CStr of a null source throws, which ends the
                        ' report.
                        If ShowOriginalSummaryCheck.Checked Then
                            If rowFotos("Descripcion_Original") IsNot DBNull.Value Then
                                texto = CStr(rowFotos("Descripcion_Original"))
                            Else
                                texto = CStr(rowFotos("Des_Art_Estandar"))
                            End If
                        Else
                            texto = CStr(rowFotos("Descripcion"))
                        End If
                        ' mostrarColor turns True as soon as one line is processed with the colour
                        ' option on, even if no line has a colour. It is sent as the Mostrar_Color
                        ' parameter. Received lines never change it.
                        If TwelfthCheckBox.Checked Then
                            mostrarColor = True
                            If rowFotos("Color") IsNot DBNull.Value AndAlso rowFotos("Color").Trim.Length > 0 Then
                                texto &= " (" & rowFotos("Color").Trim & ")"
                            End If
                        End If
                        ' The measurement is appended after the colour here, the opposite order to
                        ' the second loop. "Silla" with Color "Rojo" and Medida "45x50" becomes
                        ' "Silla (Rojo) - 45x50". A null or blank measurement adds nothing.
                        If ThirteenthCheckBox.Checked AndAlso rowFotos("Medida") IsNot DBNull.Value AndAlso rowFotos("Medida").Trim.Length > 0 Then
                            texto &= " - " & rowFotos("Medida")
                        End If
                        ' In each group only the first matching cut label is handled, because the
                        ' tests form an ElseIf chain. For example, "Corte ancho: 120 Corte alto:
                        ' 80" with cuts hidden becomes "120 Corte alto: 80". The "Corte: " test
                        ' does not match "Corte ancho: ", so the longer labels are checked first.
                        ' Removing a label can leave double spaces, and only the ends are trimmed
                        ' at the assignment below.
                        If ShowCutsCheck.CheckState = CheckState.Unchecked Then
                            If texto.Contains("Corte ancho: ") Then
                                texto = texto.Replace("Corte ancho: ", "")
                            ElseIf texto.Contains("Corte alto: ") Then
                                texto = texto.Replace("Corte alto: ", "")
                            ElseIf texto.Contains("Corte fondo: ") Then
                                texto = texto.Replace("Corte fondo: ", "")
                            ElseIf texto.Contains("Corte largo: ") Then
                                texto = texto.Replace("Corte largo: ", "")
                            ElseIf texto.Contains("Corte: ") Then
                                texto = texto.Replace("Corte: ", "")
                            End If
                            If texto.Contains("(corte ancho)") Then
                                texto = texto.Replace("(corte ancho)", "")
                            ElseIf texto.Contains("(corte alto)") Then
                                texto = texto.Replace("(corte alto)", "")
                            ElseIf texto.Contains("(corte fondo)") Then
                                texto = texto.Replace("(corte fondo)", "")
                            ElseIf texto.Contains("(corte largo)") Then
                                texto = texto.Replace("(corte largo)", "")
                            ElseIf texto.Contains("(corte)") Then
                                texto = texto.Replace("(corte)", "")
                            End If
                        ElseIf BoldTextCheck.Checked Then
                            ' This runs only when cuts are not unchecked and bold text is on. For
                            ' example, "Corte alto: 80" becomes "<b>Corte alto:</b> 80". As with
                            ' removal, only the first matching label of each group is wrapped.
                            ' ShowCutsCheck is compared with CheckState.Unchecked, so an
                            ' indeterminate state counts as shown.
                            If texto.Contains("Corte ancho: ") Then
                                texto = texto.Replace("Corte ancho: ", "<b>Corte ancho:</b> ")
                            ElseIf texto.Contains("Corte alto: ") Then
                                texto = texto.Replace("Corte alto: ", "<b>Corte alto:</b> ")
                            ElseIf texto.Contains("Corte fondo: ") Then
                                texto = texto.Replace("Corte fondo: ", "<b>Corte fondo:</b> ")
                            ElseIf texto.Contains("Corte largo: ") Then
                                texto = texto.Replace("Corte largo: ", "<b>Corte largo:</b> ")
                            ElseIf texto.Contains("Corte: ") Then
                                texto = texto.Replace("Corte: ", "<b>Corte:</b> ")
                            End If
                            If texto.Contains("(corte ancho)") Then
                                texto = texto.Replace("(corte ancho)", "<b>(corte ancho)</b>")
                            ElseIf texto.Contains("(corte alto)") Then
                                texto = texto.Replace("(corte alto)", "<b>(corte alto)</b>")
                            ElseIf texto.Contains("(corte fondo)") Then
                                texto = texto.Replace("(corte fondo)", "<b>(corte fondo)</b>")
                            ElseIf texto.Contains("(corte largo)") Then
                                texto = texto.Replace("(corte largo)", "<b>(corte largo)</b>")
                            ElseIf texto.Contains("(corte)") Then
                                texto = texto.Replace("(corte)", "<b>(corte)</b>")
                            End If
                        End If
                        ' The rebuilt description replaces Descripcion on the source row, and the
                        ' import below copies that value. Lines without a label keep their
                        ' Descripcion untouched.
                        rowFotos("Descripcion") = texto.Trim
                    End If
                    '
                    'Precios
                    '
                    If rowFotos("Precio_Pvp") IsNot DBNull.Value AndAlso rowFotos("Precio_Pvp") IsNot Nothing AndAlso CStr(rowFotos("Importe_Precio_Pvp")).Trim.Length >= 1 Then
                        ' A non-numeric price is cleared so that it is not printed.
                        If IsNumeric(rowFotos("Precio_Pvp")) Then
                            ' A zero amount still takes part in the single-price tracking, and
                            ' then its price is cleared, so it is counted but not printed. For
                            ' example, a line with price 8 and amount 0 after a line with price 10
                            ' sets precioUnico to False, moves ultimoPrecio to 8 and leaves
                            ' Precio_Pvp null.
                            If rowFotos("Importe_Precio_Pvp") = 0 Then
                                If rowFotos("Precio_Pvp") <> ultimoPrecio Then
                                    If ultimoPrecio > 0 Then
                                        precioUnico = False
                                    End If
                                    ultimoPrecio = CDbl(rowFotos("Precio_Pvp"))
                                End If
                                rowFotos("Precio_Pvp") = DBNull.Value
                            ElseIf rowFotos("Precio_Pvp") <> ultimoPrecio Then
                                If ultimoPrecio > 0 Then
                                    precioUnico = False
                                End If
                                ultimoPrecio = CDbl(rowFotos("Precio_Pvp"))
                            End If
                        Else
                            rowFotos("Precio_Pvp") = DBNull.Value
                        End If
                    End If
                    '
                    'Acabados
                    '
                    If rowFotos("Acabados") IsNot DBNull.Value AndAlso rowFotos("Acabados").Trim.Length > 0 Then
                        ' In grouped mode this single line is passed to recuperarAcabados as a
                        ' one-element array with 1, and the result replaces Acabados. Otherwise
                        ' Acabados stays unchanged and the bracketed text goes to cod_Sec_Col
                        ' instead.
                        If GroupedFinishesCheck.Checked Then
                            Dim ArrayRowFila(0) As DataRow
                            ArrayRowFila(0) = rowFotos
                            textoAcabados = recuperarAcabados(ArrayRowFila, 1)
                            rowFotos("Acabados") = textoAcabados
                        Else
                            '
                            'Puntitos a los Acabados
                            '
                            textoAcabados = CStr(rowFotos("Acabados"))
                            If ShowFinishesCheck.Checked Then
                                ' For example, "Roble " becomes "(Roble)". With finishes hidden,
                                ' both the label piece and cod_Sec_Col become empty.
                                textoAcabados = "(" & textoAcabados.Trim & ")"
                            Else
                                textoAcabados = ""
                            End If
                            rowFotos("cod_Sec_Col") = textoAcabados
                        End If
                    End If
                    '
                    If rowFotos("Des_Art") IsNot DBNull.Value AndAlso rowFotos("Des_Art").Trim.Length > 1 Then
                        ' The length > 1 guard keeps the capitalisation safe. With ThirdCheckBox
                        ' on, "MESA ALTA" becomes "Mesa alta " and Des_Art is stored as "Mesa alta
                        ' ,". With it off, the label piece is empty and Des_Art becomes just ",".
                        textoDescripcion = rowFotos("Des_Art").ToString.Trim
                        If ThirdCheckBox.Checked Then
                            textoDescripcion = CStr(textoDescripcion(0)).ToUpper & textoDescripcion.Substring(1).ToLower.Trim & " "
                        Else
                            textoDescripcion = ""
                        End If
                        rowFotos("Des_Art") = textoDescripcion & ","
                    End If
                    '
                    If rowFotos("Des_Presupuesto") IsNot DBNull.Value AndAlso rowFotos("Des_Presupuesto").Trim.Length > 1 Then
                        ' The budget text follows the same rule under ShowNotesCheck. "LACADO"
                        ' becomes "Lacado " in the label and Des_Presupuesto becomes "Lacado ,",
                        ' or just "," when notes are hidden.
                        textoPresupuesto = rowFotos("Des_Presupuesto").ToString.Trim
                        If ShowNotesCheck.Checked Then
                            textoPresupuesto = CStr(textoPresupuesto(0)).ToUpper & textoPresupuesto.Substring(1).ToLower.Trim & " "
                        Else
                            textoPresupuesto = ""
                        End If
                        rowFotos("Des_Presupuesto") = textoPresupuesto & ","
                    End If
                    ' The label is the description, the notes and the finishes, in that order,
                    ' with the spaces each piece already carries. "Mesa alta ", "Lacado " and
                    ' "(Roble)" give "Mesa alta Lacado (Roble)". A piece whose source field is
                    ' null or too short stays empty, because it was reset at the top of the loop.
                    textoLinea = textoLinea & textoDescripcion & textoPresupuesto & textoAcabados
                    ' TextoEtiqueta is overwritten only after it has been used to decide whether
                    ' this row's description is rebuilt. With labels hidden it becomes empty. In
                    ' grouped-finish mode it is lower-cased.
                    If SixthCheckBox.Checked Then
                        rowFotos("TextoEtiqueta") = ""
                    ElseIf GroupedFinishesCheck.Checked Then
                        rowFotos("TextoEtiqueta") = textoLinea.Trim.ToLower
                    Else
                        rowFotos("TextoEtiqueta") = textoLinea.Trim
                    End If
                    '
                    'Foto
                    '
                    If rowFotos("Foto") IsNot DBNull.Value Then
                        ' Stored photos are compressed. The result of descomprimir replaces them
                        ' only when it is not Nothing; otherwise the original bytes are imported
                        ' unchanged.
                        Dim bytFoto() As Byte = descomprimir(CType(rowFotos("Foto"), Byte()))
                        If bytFoto IsNot Nothing Then
                            rowFotos("Foto") = bytFoto
                        End If
                    End If
                    ' ImportRow copies only the columns tabla_Fotos defines, matched by name. The
                    ' edits above were made on the miDataSet rows themselves, so they remain there
                    ' as well.
                    tabla_Fotos.ImportRow(rowFotos)
                    textoLinea = ""
                Next
                PrintWorker.ReportProgress(40)
                '
                Dim ArrayDataRowNF() As DataRow = miDataSet.Tables("NfRecibir").Select("Num_Albaran_Proveedor is not null")
                ' Received lines go through the same header, reference, price and description
                ' steps as the first loop. They also get a discount, observations and a label
                ' built from their finishes.
                For Each rowNF As DataRow In ArrayDataRowNF
                    '
                    'Obra comun
                    '
                    If rowNF("Codigo").ToString.Trim.Length > 0 AndAlso Not ArrayDatosNF.Contains(rowNF("Proveedor").ToString.Trim) Then
                        Dim rutaLanneRixCatalogo As String = ""
                        Dim row As DataRow = tabla_Fotos.NewRow
                        row("Codigo") = rowNF("Codigo").ToString.Trim
                        row("Cod_Art") = rowNF("Cod_Art").ToString.Trim
                        row("CodCatalogo") = rowNF("Proveedor").ToString.Trim
                        row("Cantidad") = 0
                        row("Seccion") = 0
                        row("Linea texto") = 1
                        row("RefCol") = 0
                        row("Ref") = 0
                        row("Des_Art") = 0
                        row("Des_Art_Estandar") = 0
                        row("Des_Art_Detalle") = 0
                        row("Texto_Producto_Lannerix") = ""
                        '
                        Dim maxOrden As Integer = Convert.ToInt16(miDataSet.Tables("VistaNotaEntrega").Compute("Max(Orden)", "Codigo='" &
                                                                  rowNF("Codigo").ToString & "'"))
                        row("orden") = maxOrden - 1
                        '
                        Dim Id_Obra_Cadena As String = rowNF("Proveedor").ToString.Substring(0, rowNF("Proveedor").ToString.IndexOf(gg_separador_compo))
                        row("Id_obra") = Id_Obra_Cadena
                        Dim dir As New DirectoryInfo(gg_rutaCatalogosLanneRix)
                        Dim NomGrupoCatalogoProveedor As String = rowNF("Codigo_Catalogo").ToString.Trim
                        Dim FicCatalogoArray() As FileInfo = dir.GetFiles(NomGrupoCatalogoProveedor.ToLower & "*.mdb")
                        Dim PartesNombreFichero() As String = Nothing
                        For Each Fich As FileInfo In FicCatalogoArray
                            PartesNombreFichero = Fich.Name.Split("_"c)
                            If PartesNombreFichero.Length = 3 Then
                                rutaLanneRixCatalogo = PartesNombreFichero(0).Trim &
                                    "\Lannerix\" & PartesNombreFichero(1).Trim &
                                    "\" & PartesNombreFichero(2).Trim
                            End If
                        Next
                        If rutaLanneRixCatalogo <> "" Then
                            gg_cnCatalogo = Conexion(rutaLanneRixCatalogo, False)
                            Dim CommandObra As New OleDbCommand("select nombre from obras where Numero=" &
                                                                Id_Obra_Cadena & " and Tipo=0", gg_cnCatalogo)
                            Dim nombre_Obra As String = CStr(CommandObra.ExecuteScalar)
                            row("TextoEtiqueta") = nombre_Obra
                            row("Num_Albaran_Proveedor") = ""
                            '
                            Dim bytFotoObra() As Byte = CType(getImagenElementoGrupo(rutaLanneRixCatalogo, Id_Obra_Cadena, 0), Byte())
                            bytFotoObra = descomprimir(bytFotoObra)
                            If bytFotoObra IsNot Nothing Then
                                row("Foto") = bytFotoObra
                            End If
                        Else
                            row("Foto") = Nothing
                        End If
                        tabla_Fotos.Rows.Add(row)
                        ArrayDatosNF.Add(rowNF("Proveedor").ToString.Trim)
                    End If
                    '
                    If rowNF("Cod_Art") IsNot DBNull.Value AndAlso rowNF("Ref").Trim.Length > 1 AndAlso rowNF("Proveedor").ToString.Trim.Length > 0 Then
                        ' Here the reference is built from Cod_Art, not Ref, and only when Ref is
                        ' longer than one character and Proveedor is non-empty. For example,
                        ' Cod_Art "X9" prints as "Ref. X9". Ref is trimmed through late binding,
                        ' so a null Ref fails as it does in the first loop.
                        rowNF("Ref") = "Ref. " & CStr(rowNF("Cod_Art"))
                        rowNF("RefCol") = ""
                    End If
                    ' Received lines never print the product text.
                    rowNF("Texto_Producto_Lannerix") = ""
                    '
                    'Precios
                    '
                    If rowNF("Precio_Pvp") IsNot DBNull.Value AndAlso rowNF("Precio_Pvp") IsNot Nothing AndAlso CStr(rowNF("Importe_Precio_Pvp")).Trim.Length >= 1 Then
                        ' As in the first loop, a non-numeric price is cleared and a numeric one
                        ' feeds the precioUnico check. ultimoPrecio carries over from the last
                        ' line of the first loop.
                        If IsNumeric(rowNF("Precio_Pvp")) Then
                            ' This repeats the single-price tracking of the first loop. Here a
                            ' zero amount is cleared from the row.
                            If rowNF("Importe_Precio_Pvp") = 0 Then
                                If rowNF("Precio_Pvp") <> ultimoPrecio Then
                                    If ultimoPrecio > 0 Then
                                        precioUnico = False
                                    End If
                                    ultimoPrecio = CDbl(rowNF("Precio_Pvp"))
                                End If
                                rowNF("Importe_Precio_Pvp") = DBNull.Value
                            ElseIf rowNF("Precio_Pvp") <> ultimoPrecio Then
                                If ultimoPrecio > 0 Then
                                    precioUnico = False
                                End If
                                ultimoPrecio = CDbl(rowNF("Importe_Precio_Pvp"))
                            End If
                        Else
                            rowNF("Precio_Pvp") = DBNull.Value
                        End If
                    End If
                    '
                    'Descripcion del producto
                    '
                    Dim texto As String = ""
                    ' Received lines rebuild their description unconditionally, unlike the first
                    ' loop, which requires a non-empty TextoEtiqueta. Here the measurement is
                    ' appended before the colour, and neither is checked for empty text. For
                    ' example, "Silla" with Medida "45x50" and Color "Rojo" becomes "Silla - 45x50
                    ' (Rojo)". The description source chosen must not be null, because CStr of
                    ' DBNull throws.
                    If ShowOriginalSummaryCheck.CheckState = CheckState.Checked Then
                        If rowNF("Descripcion_Original") IsNot DBNull.Value Then
                            texto = CStr(rowNF("Descripcion_Original"))
                        Else
                            texto = CStr(rowNF("Des_Art_Estandar"))
                        End If
                    Else
                        texto = CStr(rowNF("Descripcion"))
                    End If
                    If ThirteenthCheckBox.CheckState = CheckState.Checked AndAlso rowNF("Medida") IsNot DBNull.Value Then
                        texto &= " - " & rowNF("Medida")
                    End If
                    If TwelfthCheckBox.CheckState = CheckState.Checked AndAlso rowNF("Color") IsNot DBNull.Value Then
                        texto &= " (" & rowNF("Color") & ")"
                    End If
                    ' These chains repeat the first loop's cut rules. A change to one copy needs
                    ' the same change in the other, or the two kinds of line will print cut labels
                    ' differently.
                    If ShowCutsCheck.CheckState = CheckState.Unchecked Then
                        If texto.Contains("Corte ancho: ") Then
                            texto = texto.Replace("Corte ancho: ", "")
                        ElseIf texto.Contains("Corte alto: ") Then
                            texto = texto.Replace("Corte alto: ", "")
                        ElseIf texto.Contains("Corte fondo: ") Then
                            texto = texto.Replace("Corte fondo: ", "")
                        ElseIf texto.Contains("Corte largo: ") Then
                            texto = texto.Replace("Corte largo: ", "")
                        ElseIf texto.Contains("Corte: ") Then
                            texto = texto.Replace("Corte: ", "")
                        End If
                        If texto.Contains("(corte ancho)") Then
                            texto = texto.Replace("(corte ancho)", "")
                        ElseIf texto.Contains("(corte alto)") Then
                            texto = texto.Replace("(corte alto)", "")
                        ElseIf texto.Contains("(corte fondo)") Then
                            texto = texto.Replace("(corte fondo)", "")
                        ElseIf texto.Contains("(corte largo)") Then
                            texto = texto.Replace("(corte largo)", "")
                        ElseIf texto.Contains("(corte)") Then
                            texto = texto.Replace("(corte)", "")
                        End If
                    ElseIf BoldTextCheck.Checked Then
                        If texto.Contains("Corte ancho: ") Then
                            texto = texto.Replace("Corte ancho: ", "<b>Corte ancho:</b> ")
                        ElseIf texto.Contains("Corte alto: ") Then
                            texto = texto.Replace("Corte alto: ", "<b>Corte alto:</b> ")
                        ElseIf texto.Contains("Corte fondo: ") Then
                            texto = texto.Replace("Corte fondo: ", "<b>Corte fondo:</b> ")
                        ElseIf texto.Contains("Corte largo: ") Then
                            texto = texto.Replace("Corte largo: ", "<b>Corte largo:</b> ")
                        ElseIf texto.Contains("Corte: ") Then
                            texto = texto.Replace("Corte: ", "<b>Corte:</b> ")
                        End If
                        If texto.Contains("(corte ancho)") Then
                            texto = texto.Replace("(corte ancho)", "<b>(corte ancho)</b>")
                        ElseIf texto.Contains("(corte alto)") Then
                            texto = texto.Replace("(corte alto)", "<b>(corte alto)</b>")
                        ElseIf texto.Contains("(corte fondo)") Then
                            texto = texto.Replace("(corte fondo)", "<b>(corte fondo)</b>")
                        ElseIf texto.Contains("(corte largo)") Then
                            texto = texto.Replace("(corte largo)", "<b>(corte largo)</b>")
                        ElseIf texto.Contains("(corte)") Then
                            texto = texto.Replace("(corte)", "<b>(corte)</b>")
                        End If
                    End If
                    ' Unlike in the first loop, every received line gets its Descripcion replaced,
                    ' even when the rebuilt text equals the original.
                    rowNF("Descripcion") = texto.Trim
                    '
                    'Descuento
                    '
                    textoDescuento = ""
                    If rowNF("Descuento") IsNot DBNull.Value Then
                        ' The discount is lower-cased and, with ThirdCheckBox on, appended to
                        ' Des_Art_Estandar after ", ". For example, "Dto 10%" becomes ", dto 10%".
                        ' With the option off, or with an empty discount, nothing is appended.
                        textoDescuento = rowNF("Descuento").ToString.ToLower.Trim
                        If textoDescuento.Length > 0 Then
                            If ThirdCheckBox.Checked Then
                                textoDescuento = ", " & textoDescuento
                            Else
                                textoDescuento = ""
                            End If
                        End If
                    End If
                    rowNF("Des_Art_Estandar") &= textoDescuento
                    '
                    'Observaciones de la linea
                    '
                    textoObservacion = ""
                    ' The line's observations are lower-cased and appended to Des_Presupuesto with
                    ' a leading ", " only when notes are shown.
                    If rowNF("Des_Presupuesto") IsNot DBNull.Value Then
                        ' The null test is on Des_Presupuesto, while the text comes from
                        ' Observaciones. A line with a null Des_Presupuesto therefore gets no
                        ' observations appended, even when it has some. A null Observaciones gives
                        ' empty text through ToString.
                        textoObservacion = rowNF("Observaciones").ToString.ToLower.Trim
                        If textoObservacion.Length > 0 Then
                            If ShowNotesCheck.Checked Then
                                textoObservacion = ", " & textoObservacion
                            Else
                                textoObservacion = ""
                            End If
                        End If
                    End If
                    rowNF("Des_Presupuesto") &= textoObservacion
                    '
                    'Acabados
                    '
                    textoLinea = ""
                    ' Ver_Acabados must hold a Boolean here, because Or evaluates both sides. The
                    ' Select filter puts Codigo in unquoted, so Codigo must be numeric text for
                    ' the filter to parse.
                    If rowNF("Ver_Acabados") Or ShowFinishesCheck.Checked Then
                        ' The finishes are all rows of miDataSet's Acabados table with the same
                        ' Codigo as this received line. textoLinea was cleared just above, so only
                        ' the finish text built here can become this line's label.
                        Dim ArrayAcabados() As DataRow = miDataSet.Tables("Acabados").Select("Codigo=" & rowNF("Codigo"))
                        If Not GroupedFinishesCheck.Checked Then
                            ' Each finish becomes one entry. The options decide which pieces each
                            ' entry contains, and any piece left empty simply drops out of the
                            ' concatenation.
                            For Each rowAcabado As DataRow In ArrayAcabados
                                Dim strReferencia As String = ""
                                Dim strDescripcion As String = ""
                                Dim strDesArt As String = ""
                                Dim strAcabado As String = ""
                                Dim strCantidad As String = ""
                                Dim strDesPresupuesto As String = ""
                                ' The reference is added only when shown and non-empty, followed
                                ' by a space.
                                If rowAcabado("Ref") IsNot DBNull.Value AndAlso ShowReferenceCheck.Checked AndAlso rowAcabado("Ref").ToString.Trim.Length > 0 Then
                                    strReferencia = rowAcabado("Ref").ToString.Trim & " "
                                End If
                                If ShowOriginalSummaryCheck.CheckState = CheckState.Checked Then
                                    If rowAcabado("Descripcion_Original") IsNot DBNull.Value Then
                                        ' The length > 1 guard keeps the capitalisation from
                                        ' failing on a single-character value.
                                        If rowAcabado("Descripcion_Original").ToString.Trim.Length > 1 Then
                                            strDescripcion = rowAcabado("Descripcion_Original").ToString.Trim
                                            strDescripcion = CStr(strDescripcion(0)).ToUpper & strDescripcion.Substring(1).ToLower.Trim & " "
                                        End If
                                    End If
                                ElseIf rowAcabado("Descripcion") IsNot DBNull.Value AndAlso rowAcabado("Des_Art_Estandar").ToString.Trim.Length > 1 Then
                                    ' When the original summary is off, the text comes from
                                    ' Des_Art_Estandar, although the null check is made on
                                    ' Descripcion. For example, "SILLA" becomes "Silla ". Values
                                    ' of a single character are skipped.
                                    strDescripcion = rowAcabado("Des_Art_Estandar").ToString.Trim
                                    strDescripcion = CStr(strDescripcion(0)).ToUpper & strDescripcion.Substring(1).ToLower.Trim & " "
                                End If
                                If rowAcabado("Acabados") IsNot DBNull.Value AndAlso ShowFinishesCheck.Checked AndAlso rowAcabado("Acabados").ToString.Trim.Length > 1 Then
                                    ' A finish needs finishes shown and more than one character.
                                    ' "Roble" gives "(Roble)", while a one-letter finish adds
                                    ' nothing.
                                    strAcabado = "(" & rowAcabado("Acabados").ToString.Trim & ")"
                                End If
                                If rowAcabado("Des_Art") IsNot DBNull.Value AndAlso ThirdCheckBox.Checked AndAlso rowAcabado("Des_Art").ToString.Trim.Length > 0 Then
                                    ' Des_Art and Des_Presupuesto are appended trimmed and without
                                    ' a separator, so they follow the finish text directly.
                                    strDesArt = rowAcabado("Des_Art").ToString.Trim
                                End If
                                If rowAcabado("Des_Presupuesto") IsNot DBNull.Value AndAlso ShowNotesCheck.Checked Then
                                    strDesPresupuesto = rowAcabado("Des_Presupuesto").ToString.Trim
                                End If
                                If rowAcabado("Cantidad") IsNot DBNull.Value Then
                                    ' Cantidad is turned into text with ToString under the current
                                    ' culture and followed by " x ".
                                    strCantidad = rowAcabado("Cantidad").ToString.Trim & " x "
                                End If
                                ' Tipo_Documento is inserted between consecutive finish entries,
                                ' but only once the line already has text, so the first entry gets
                                ' no leading separator. Finishes A and B produce "A" &
                                ' Tipo_Documento & "B". Each entry reads quantity, optional
                                ' reference, description, finish, article text and notes. For
                                ' example, Cantidad 2 with reference R1 starts "2 x R1 ".
                                If textoLinea.Trim.Length > 0 Then
                                    textoLinea += Tipo_Documento
                                End If
                                ' The reference text is included only when mostrar_cod_elem
                                ' returns True for this finish's Codigo. Otherwise the same entry
                                ' is built without it.
                                If mostrar_cod_elem(CStr(rowAcabado("Codigo"))) Then
                                    textoLinea = textoLinea & strCantidad & strReferencia & strDescripcion & strAcabado & strDesArt & strDesPresupuesto
                                Else
                                    textoLinea = textoLinea & strCantidad & strDescripcion & strAcabado & strDesArt & strDesPresupuesto
                                End If
                            Next
                        Else
                            ' Grouped mode hands all finishes of this Codigo to recuperarAcabados
                            ' with 0, while the first loop passes 1.
                            textoLinea = recuperarAcabados(ArrayAcabados, 0)
                        End If
                    End If
                    '
                    'Foto
                    '
                    If rowNF("Foto") IsNot DBNull.Value Then
                        ' As in the first loop, the decompressed photo replaces the stored bytes
                        ' only when descomprimir returns a value.
                        Dim bytFoto() As Byte = descomprimir(CType(rowNF("Foto"), Byte()))
                        If bytFoto IsNot Nothing Then
                            rowNF("Foto") = bytFoto
                        End If
                    End If
                    ' The finish text becomes the label only when finishes apply to this line and
                    ' labels are not hidden.
                    If rowNF("Ver_Acabados") Or ShowFinishesCheck.Checked Then
                        ' FinishesPositionCheck does not change the label here, because both
                        ' branches store textoLinea. It affects the label only through
                        ' Tipo_Documento, the separator between finishes. Lines where neither
                        ' Ver_Acabados nor the option applies get an empty label.
                        If SixthCheckBox.Checked Then
                            rowNF("TextoEtiqueta") = ""
                        ElseIf FinishesPositionCheck.Checked Then
                            rowNF("TextoEtiqueta") = textoLinea
                        Else
                            rowNF("TextoEtiqueta") = textoLinea
                        End If
                    Else
                        rowNF("TextoEtiqueta") = ""
                    End If
                    ' The received line is imported after all of its edits: the decompressed photo
                    ' and the rebuilt reference, description, discount, observations and label.
                    tabla_Fotos.ImportRow(rowNF)
                    textoLinea = ""
                Next
                '
                'Hacemos otra copia ordenada para el informe
                '
                Dim tabla_Fotos_detalles As DataTable = tabla_Fotos.Clone
                ' An empty filter selects every row, and the sort is ascending on orden, so
                ' importing rows in this order gives the report a sorted table. For example, lines
                ' at 5 and 7 with a header at 6 come out as 5, 6, 7.
                Dim ArrayDataRowDetallesFoto() As DataRow = tabla_Fotos.Select("", "orden")
                For Each rowDetalleFoto As DataRow In ArrayDataRowDetallesFoto
                    tabla_Fotos_detalles.ImportRow(rowDetalleFoto)
                Next
                ' Only the sorted copy joins elDataSet, and tabla_Fotos itself is never handed to
                ' the report.
                elDataSet.Tables.Add(tabla_Fotos_detalles)
                ' These tables are loaded unfiltered. Their first row is read when the totals are
                ' computed, so each must return at least one row. Otherwise the index fails and
                ' the outer Catch ends the report.
                gg_ad = New OleDbDataAdapter("select * from NfRecibidas_Tmp", gg_cnLanneRix)
                gg_ad.Fill(elDataSet, "NfRecibidas_Tmp")
                gg_ad = New OleDbDataAdapter("select * from Acabados_Tmp", gg_cnLanneRix)
                gg_ad.Fill(elDataSet, "Acabados_Tmp")
                gg_ad = New OleDbDataAdapter("select * from PedidosSinDtoXBajoNeto", gg_cnLanneRix)
                gg_ad.Fill(elDataSet, "PedidosSinDtoXBajoNeto")
                gg_ad = New OleDbDataAdapter("select * from Empresa", gg_cnLanneRix)
                gg_ad.Fill(elDataSet, "Empresa")
                gg_ad = New OleDbDataAdapter("select * from Info_Adicional", gg_cnLanneRix)
                gg_ad.Fill(elDataSet, "Info_Adicional")
                gg_ad = New OleDbDataAdapter("select * from Totales_Pedido_Bruto", gg_cnLanneRix)
                gg_ad.Fill(elDataSet, "Totales_Pedido_Bruto")
                '
                'Imagen Empresa
                '
                If elDataSet.Tables("Empresa").Rows.Count > 0 AndAlso Not IsDBNull(elDataSet.Tables("Empresa").Rows(0)("Logo_empresa")) Then
                    ' The logo is resized only when Empresa has a row with a non-null
                    ' Logo_empresa. Otherwise the stored value reaches the report unchanged.
                    Dim bytes() As Byte = CType(elDataSet.Tables("Empresa").Rows(0)("Logo_empresa"), Byte())
                    If bytes IsNot Nothing Then
                        Dim imagen As Image
                        Dim logo As Bitmap
                        ' Image.FromStream needs its stream to stay open for the life of the
                        ' image. The Bitmap copy is therefore made inside this Using, before the
                        ' stream is disposed.
                        Using MStream As New MemoryStream(bytes)
                            imagen = Image.FromStream(MStream)
                            Using graphicLogo As Graphics = Me.CreateGraphics
                                ' redimensionarImagenContenedor receives the box size and the
                                ' horizontal DPI of a Graphics created from this form. That
                                ' Graphics is disposed right after the call.
                                imagen = redimensionarImagenContenedor(imagen, 250, 135, CInt(graphicLogo.DpiX))
                            End Using
                            logo = New Bitmap(imagen, imagen.Size)
                        End Using
                        Dim logoStream As New MemoryStream
                        ' The resized logo is saved as BMP bytes and written back into the Empresa
                        ' row, replacing the original logo for the report.
                        logo.Save(logoStream, Imaging.ImageFormat.Bmp)
                        bytes = logoStream.ToArray
                        elDataSet.Tables("Empresa").Rows(0)("Logo_empresa") = bytes
                    End If
                End If
                '
                'Si hay antesNF Combinar
                '
                If ShowDeliveriesCheck.Checked Then
                    ' With previous deliveries shown, Antes_NF is loaded for this note. The two
                    ' lookup tables are loaded unfiltered into a separate data set that is used
                    ' only for the matching below.
                    gg_ad = New OleDbDataAdapter("select * from Antes_NF where Num_Nota_Entrega= " & CStr(_documentId), gg_cnLanneRix)
                    gg_ad.Fill(elDataSet, "Antes_NF")
                    Dim dataSetAntesNF As New DataSet
                    gg_ad = New OleDbDataAdapter("select * from Antes_Nf_Todos", gg_cnLanneRix)
                    gg_ad.Fill(dataSetAntesNF, "AntesNf")
                    gg_ad = New OleDbDataAdapter("select * from Antes_Nf_Ds_Todos", gg_cnLanneRix)
                    gg_ad.Fill(dataSetAntesNF, "AntesNf_Ds")
                    ' The added column starts null on every row, and the loop only ever sets it to
                    ' empty text.
                    elDataSet.Tables("Antes_NF").Columns.Add("AmpliacionModeloCodFoto", Type.GetType("System.String"))

                    For Each fila As DataRow In elDataSet.Tables("Antes_NF").Rows
                        ' A Tipología of 0 looks up AntesNf, and any other value looks up
                        ' AntesNf_Ds, both by Pos equal to Posición_principal. Exactly one match
                        ' copies its Pvp_Ds into Texto1. No match, or several, leaves Texto1 as
                        ' loaded and sets AmpliacionModeloCodFoto to empty text.
                        If fila("Tipología") = 0 Then
                            Dim Ds_Filas() As DataRow = dataSetAntesNF.Tables("AntesNf").Select("Pos=" & fila("Posición_principal"))
                            If Ds_Filas.Length = 1 Then
                                fila("Texto1") = Ds_Filas(0)("Pvp_Ds")
                            Else
                                fila("AmpliacionModeloCodFoto") = ""
                            End If
                        Else
                            Dim Ds_Filas() As DataRow = dataSetAntesNF.Tables("AntesNf_Ds").Select("Pos=" & fila("Posición_principal"))
                            If Ds_Filas.Length = 1 Then
                                fila("Texto1") = Ds_Filas(0)("Pvp_Ds")
                            Else
                                fila("AmpliacionModeloCodFoto") = ""
                            End If
                        End If
                    Next
                    ' existeAntesNF counts database rows of Antes_NF with a non-null Texto1 for
                    ' this note, independently of the in-memory table.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If
                    Dim existe_dato_antes_NF As OleDbCommand = gg_cnLanneRix.CreateCommand
                    existe_dato_antes_NF.CommandText = "select count(*) from Antes_NF where Num_Nota_Entrega=" & CStr(_documentId) & " and Texto1 is not null"
                    If existe_dato_antes_NF.ExecuteScalar > 0 Then
                        existeAntesNF = True
                    Else
                        existeAntesNF = False
                    End If
                Else
                    ' Without that option, Antes_NF is built by hand with the columns the report
                    ' reads. Rows are inserted at position 0, so ascending Pos from the query ends
                    ' up descending; for example, 1, 2, 3 becomes 3, 2, 1.
                    Dim tablacabeceras As New DataTable("Antes_NF")
                    tablacabeceras.Columns.Add(New DataColumn("Codigo_Compuesto", Type.GetType("System.String")))
                    tablacabeceras.Columns.Add(New DataColumn("Tipología", Type.GetType("System.Decimal")))
                    tablacabeceras.Columns.Add(New DataColumn("Texto1", Type.GetType("System.String")))
                    tablacabeceras.Columns.Add(New DataColumn("Posición_principal", Type.GetType("System.Decimal")))
                    tablacabeceras.Columns.Add(New DataColumn("Cod_Art", Type.GetType("System.String")))
                    tablacabeceras.Columns.Add(New DataColumn("Num_Nota_Entrega", Type.GetType("System.String")))
                    tablacabeceras.Columns.Add(New DataColumn("AmpliacionModeloCodFoto", Type.GetType("System.String")))
                    elDataSet.Tables.Add(tablacabeceras)
                    Dim dataSetAntesNF As New DataSet
                    ' Unlike the query in the other branch, this one is filtered by the note and
                    ' ordered by Pos.
                    gg_ad = New OleDbDataAdapter("select * from Antes_Nf_Ds_Todos where Num_Nota_Entrega= " & CStr(_documentId) & " order by Pos", gg_cnLanneRix)
                    gg_ad.Fill(dataSetAntesNF, "AntesNf_Ds")
                    For Each rowAntesNF As DataRow In dataSetAntesNF.Tables("AntesNf_Ds").Rows
                        Dim row As DataRow = elDataSet.Tables("Antes_NF").NewRow
                        ' Fields are renamed as they are copied: Cod_Art_Compuesto goes to
                        ' Codigo_Compuesto, Pos to Posición_principal, Pvp_Ds to Texto1, and the
                        ' source Texto1 to AmpliacionModeloCodFoto.
                        row("Codigo_Compuesto") = rowAntesNF("Cod_Art_Compuesto")
                        row("Tipología") = rowAntesNF("Tipología")
                        row("Texto1") = rowAntesNF("Pvp_Ds")
                        row("Num_Nota_Entrega") = rowAntesNF("Num_Nota_Entrega")
                        row("Cod_Art") = rowAntesNF("Cod_Art")
                        row("Posición_principal") = rowAntesNF("Pos")
                        row("AmpliacionModeloCodFoto") = rowAntesNF("Texto1")
                        elDataSet.Tables("Antes_NF").Rows.InsertAt(row, 0)
                        ' AcceptChanges runs on all of elDataSet after each insert. It marks every
                        ' row of every table as unchanged, including the edits made earlier in
                        ' this method.
                        elDataSet.AcceptChanges()
                    Next
                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                        gg_cnLanneRix.Open()
                    End If
                    Dim existe_dato_antes_NF As OleDbCommand = gg_cnLanneRix.CreateCommand
                    existe_dato_antes_NF.CommandText = "select count(*) from Antes_NF where Num_Nota_Entrega=" & CStr(_documentId) & " and Texto1 is not null"
                    If existe_dato_antes_NF.ExecuteScalar > 0 Then
                        existeAntesNF = True
                    Else
                        existeAntesNF = False
                    End If
                End If
                '
                'Observaciones de la N/Entrega
                '
                gg_ad = New OleDbDataAdapter("select * from Observaciones_Nota_Entrega where Num_Nota_Entrega= " & CStr(_documentId), gg_cnLanneRix)
                ' The observations are filtered by this note, and the query has no ORDER BY, so
                ' the order of the joined text is the order the database returns.
                gg_ad.Fill(elDataSet, "Observaciones_Nota_Entrega")
                ' A single observation is used as it is. Several are joined with " / " and null
                ' ones are skipped, so "A", null, "B" becomes "A / B".
                If elDataSet.Tables("Observaciones_Nota_Entrega").Rows.Count = 1 Then
                    If elDataSet.Tables("Observaciones_Nota_Entrega").Rows(0)("Observaciones") IsNot DBNull.Value Then
                        textoObservaciones = CStr(elDataSet.Tables("Observaciones_Nota_Entrega").Rows(0)("Observaciones"))
                    End If
                ElseIf elDataSet.Tables("Observaciones_Nota_Entrega").Rows.Count > 1 Then
                    ' primera stays True until the first non-null observation, so leading null
                    ' rows never produce a leading " / ".
                    Dim primera As Boolean = True
                    For Each filaObservacion As DataRow In elDataSet.Tables("Observaciones_Nota_Entrega").Rows
                        If filaObservacion("Observaciones") IsNot DBNull.Value Then
                            If primera Then
                                textoObservaciones = CStr(filaObservacion("Observaciones"))
                                primera = False
                            Else
                                textoObservaciones &= " / " & filaObservacion("Observaciones")
                            End If
                        End If
                    Next
                End If
                'Rellenamos los acabados de la N/Entrega
                acabadosEmpresa = recuperarAcabadosResumen(_documentId)

                PrintWorker.ReportProgress(40)

                ' The sub-header source depends on two options. Plans and prices together use
                ' Subcabecera2ConPrecios, plans alone use Subcabecera2sinPrecios, and prices alone
                ' use Subcabecera2SoloPrecios. With neither option, no Subcabecera2 table is
                ' added.
                If NinthCheckBox.Checked And PlansCheck.Checked Then
                    gg_ad = New OleDbDataAdapter("select * from Subcabecera2ConPrecios where Num_Nota_Entrega= " & CStr(_documentId) & " order by Orden", gg_cnLanneRix)
                    gg_ad.Fill(elDataSet, "Subcabecera2")
                ElseIf PlansCheck.Checked Then
                    gg_ad = New OleDbDataAdapter("select * from Subcabecera2sinPrecios where Num_Nota_Entrega= " & CStr(_documentId) & " order by Orden", gg_cnLanneRix)
                    gg_ad.Fill(elDataSet, "Subcabecera2")
                ElseIf NinthCheckBox.Checked Then
                    gg_ad = New OleDbDataAdapter("select * from Subcabecera2SoloPrecios where Num_Nota_Entrega= " & CStr(_documentId) & " order by Orden", gg_cnLanneRix)
                    gg_ad.Fill(elDataSet, "Subcabecera2")
                End If
                ' Contains is checked because with neither option the table was never added. When
                ' it exists, each row's images are replaced for the report.
                If elDataSet.Tables.Contains("Subcabecera2") Then
                    '
                    For Each fila As DataRow In elDataSet.Tables("Subcabecera2").Rows
                        ' Imagen_Todo must hold compressed bytes. A row whose image does not
                        ' decompress is left unchanged.
                        Dim byt_image() As Byte = descomprimir(CType(fila("Imagen_Todo"), Byte()))
                        If byt_image IsNot Nothing Then
                            ' The Graphics from this form supplies the screen DPI for the page
                            ' size and is passed to redimensionarImagen. It is disposed at the end
                            ' of this branch.
                            Dim graphic As Graphics = Me.CreateGraphics
                            Dim imagen As Image
                            Using MStream As New MemoryStream(byt_image)
                                ' The decoded image is copied into a new Bitmap inside the Using,
                                ' because an image from FromStream depends on its stream.
                                imagen = New Bitmap(Image.FromStream(MStream))
                            End Using
                            Dim int_ancho As Integer
                            Dim int_alto As Integer
                            If ShowHeaderOnAllPagesCheck.Checked Then
                                ' The target size is page inches × screen DPI, scaled by 0.72 when
                                ' the header repeats on every page and 0.84 otherwise. At 96 DPI,
                                ' 794 × 0.72 gives 572 and 1123 × 0.72 gives 809. At the same DPI,
                                ' 794 × 0.84 gives 667 and 1123 × 0.84 gives 943.
                                int_ancho = CInt(CInt(8.26771653543307 * graphic.DpiX) * 0.72)
                                int_alto = CInt(CInt(11.69291338582677 * graphic.DpiY) * 0.72)
                            Else
                                int_ancho = CInt(CInt(8.26771653543307 * graphic.DpiX) * 0.84)
                                int_alto = CInt(CInt(11.69291338582677 * graphic.DpiY) * 0.84)
                            End If

                            ' Foto_Logo takes the image returned by redimensionarImagen, built
                            ' from the Url and Nombre_firma_remitente fields and the decoded image
                            ' at the computed size.
                            fila("Foto_Logo") = redimensionarImagen(CStr(fila("Url")), fila("Nombre_firma_remitente").ToString, imagen, int_ancho, int_alto, graphic)
                            ' With the header on every page, Imagen_Todo is replaced by AddTop of
                            ' Imagen_Gris_clara_posterior. Otherwise, AddTop of Imagen_Blanco goes
                            ' into Foto_Logo and replaces the resized image just stored there.
                            ' Both calls use the computed height.
                            If ShowHeaderOnAllPagesCheck.Checked Then
                                fila("Imagen_Todo") = AddTop(CType(fila("Imagen_Gris_clara_posterior"), Byte()), int_alto)
                            Else
                                fila("Foto_Logo") = AddTop(CType(fila("Imagen_Blanco"), Byte()), int_alto)
                            End If
                            graphic.Dispose()
                            '
                        End If
                    Next
                End If
                ' The viewer form receives the document id as text. The report, its parameters and
                ' the listing details are attached to it below, before it is shown.
                Dim frm_imprimir As New frmImprimir(CStr(_documentId))
                frm_imprimir.Text = "Albaranes Valorados"
                PrintWorker.ReportProgress(50)

                ' Every parameter follows the same steps: set the name, set the value, add the
                ' value to CurrentValues, add the field to paramFields. Each name must match a parameter
                ' defined in the report.
                Dim paramFields As New CrystalDecisions.Shared.ParameterFields
                ' Each ParameterField is paired with one ParameterDiscreteValue, so every
                ' parameter carries a single current value.
                Dim Mostrar_Catalogo As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Catalogo_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Referencia As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Referencia_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim IVA As New CrystalDecisions.Shared.ParameterField
                Dim IVA_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Todo_Mayusculas As New CrystalDecisions.Shared.ParameterField
                Dim Todo_Mayusculas_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Des_Presupuesto As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Des_Presupuesto_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Especial As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Especial_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Solo_Resumen As New CrystalDecisions.Shared.ParameterField
                Dim Solo_Resumen_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Medicion As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Medicion_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Imagen_Elementos As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Imagen_Elementos_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Precio As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Precio_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Acabados As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Acabados_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Subcabezeras As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Subcabezeras_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Valoracion_Text As New CrystalDecisions.Shared.ParameterField
                Dim Valoracion_Text_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim X_DtoOferta As New CrystalDecisions.Shared.ParameterField
                Dim X_DtoOferta_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_total_Documento_No_Ofertas As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_total_Documento_No_Ofertas_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Importe_Valoracion As New CrystalDecisions.Shared.ParameterField
                Dim Importe_Valoracion_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Valoracion_Importe_bruto As New CrystalDecisions.Shared.ParameterField
                Dim Valoracion_Importe_bruto_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Dto_Aplicado As New CrystalDecisions.Shared.ParameterField
                Dim Dto_Aplicado_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Letra_Grande As New CrystalDecisions.Shared.ParameterField
                Dim Letra_Grande_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim ParamsContarDtos As New CrystalDecisions.Shared.ParameterField
                Dim ParamsContarDtosValores As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Ocultar_Texto_Etiqueta As New CrystalDecisions.Shared.ParameterField
                Dim Ocultar_Texto_Etiqueta_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Setter_Proveedor_Principal As New CrystalDecisions.Shared.ParameterField
                Dim Setter_Proveedor_Principal_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Setter_Proveedor_Secundario As New CrystalDecisions.Shared.ParameterField
                Dim Setter_Proveedor_Secundario_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Importe_Bruto_NF As New CrystalDecisions.Shared.ParameterField
                Dim Importe_Bruto_NF_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Importe_Valorado_NF As New CrystalDecisions.Shared.ParameterField
                Dim Importe_Valorado_NF_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Param_SoloEnteros As New CrystalDecisions.Shared.ParameterField
                Dim Param_SoloEnteros_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Color As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Color_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Param_Observaciones As New CrystalDecisions.Shared.ParameterField
                Dim Param_Observaciones_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Num_Nf As New CrystalDecisions.Shared.ParameterField
                Dim Num_Nf_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Existe_Antes_NF As New CrystalDecisions.Shared.ParameterField
                Dim Existe_Antes_NF_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Fecha As New CrystalDecisions.Shared.ParameterField
                Dim Fecha_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim REFERENCIA_OBRA_SINGULAR As New CrystalDecisions.Shared.ParameterField
                Dim REFERENCIA_OBRA_SINGULAR_VALOR As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Precios_Todos As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Precios_Todos_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Precio_Unico As New CrystalDecisions.Shared.ParameterField
                Dim Precio_Unico_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Observaciones_Texto As New CrystalDecisions.Shared.ParameterField
                Dim Observaciones_Texto_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Mostrar_Logo As New CrystalDecisions.Shared.ParameterField
                Dim Mostrar_Logo_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim FormaPago As New CrystalDecisions.Shared.ParameterField
                Dim FormaPago_valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Pto_Decimal As New CrystalDecisions.Shared.ParameterField
                Dim Pto_Decimal_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Pto_Miles As New CrystalDecisions.Shared.ParameterField
                Dim Pto_Miles_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Chk_Por_Verdadero As New CrystalDecisions.Shared.ParameterField
                Dim Chk_Por_Verdadero_valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Literal_IVA As New CrystalDecisions.Shared.ParameterField
                Dim Literal_IVA_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Suma_Total_Importe_NF As New CrystalDecisions.Shared.ParameterField
                Dim Suma_Total_Importe_NF_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Parametro_Acabados_Empresa As New CrystalDecisions.Shared.ParameterField
                Dim Parametros_Acabados_Empresa_valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Texto_Negrita As New CrystalDecisions.Shared.ParameterField
                Dim Texto_Negrita_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim Acabados_Resumen As New CrystalDecisions.Shared.ParameterField
                Dim Acabados_Resumen_Valor As New CrystalDecisions.Shared.ParameterDiscreteValue
                PrintWorker.ReportProgress(60)

                Mostrar_Catalogo.ParameterFieldName = "Mostrar_Catalogo"
                ' Checkbox parameters are passed as Boolean values, except Letra_Grande and
                ' Contar_Scaleprice, which are turned into text.
                Mostrar_Catalogo_Valor.Value = ShowCatalogCheck.Checked
                Mostrar_Catalogo.CurrentValues.Add(Mostrar_Catalogo_Valor)
                paramFields.Add(Mostrar_Catalogo)

                Mostrar_Referencia.ParameterFieldName = "Mostrar_Referencia"
                Mostrar_Referencia_Valor.Value = ShowReferenceCheck.Checked
                Mostrar_Referencia.CurrentValues.Add(Mostrar_Referencia_Valor)
                paramFields.Add(Mostrar_Referencia)

                IVA.ParameterFieldName = "IVA"
                Dim strIva As String
                ' An empty VAT box prints "--". The same text also starts Literal_IVA, followed by
                ' the text returned by traducir.
                If VatTextBox.Text.Trim.Length > 0 Then
                    strIva = VatTextBox.Text.Trim
                Else
                    strIva = "--"
                End If
                IVA_Valor.Value = strIva
                IVA.CurrentValues.Add(IVA_Valor)
                paramFields.Add(IVA)

                Todo_Mayusculas.ParameterFieldName = "Todo_Mayusculas"
                Todo_Mayusculas_Valor.Value = ThirdCheckBox.Checked
                Todo_Mayusculas.CurrentValues.Add(Todo_Mayusculas_Valor)
                paramFields.Add(Todo_Mayusculas)

                Mostrar_Des_Presupuesto.ParameterFieldName = "Mostrar_Des_Presupuesto"
                Mostrar_Des_Presupuesto_Valor.Value = ShowNotesCheck.Checked
                Mostrar_Des_Presupuesto.CurrentValues.Add(Mostrar_Des_Presupuesto_Valor)
                paramFields.Add(Mostrar_Des_Presupuesto)

                Mostrar_Especial.ParameterFieldName = "Mostrar_Especial"
                Mostrar_Especial_Valor.Value = ShowSpecialCheck.Checked
                Mostrar_Especial.CurrentValues.Add(Mostrar_Especial_Valor)
                paramFields.Add(Mostrar_Especial)

                Solo_Resumen.ParameterFieldName = "Solo_Resumen"
                Solo_Resumen_Valor.Value = SummaryOnlyCheck.Checked
                Solo_Resumen.CurrentValues.Add(Solo_Resumen_Valor)
                paramFields.Add(Solo_Resumen)

                Mostrar_Medicion.ParameterFieldName = "Mostrar_Medicion"
                Mostrar_Medicion_Valor.Value = ShowMeasurementCheck.Checked
                Mostrar_Medicion.CurrentValues.Add(Mostrar_Medicion_Valor)
                paramFields.Add(Mostrar_Medicion)

                Mostrar_Imagen_Elementos.ParameterFieldName = "Mostrar_Imagen_Elementos"
                Mostrar_Imagen_Elementos_Valor.Value = ShowImageElementsCheck.Checked
                Mostrar_Imagen_Elementos.CurrentValues.Add(Mostrar_Imagen_Elementos_Valor)
                paramFields.Add(Mostrar_Imagen_Elementos)

                Mostrar_Precio.ParameterFieldName = "Mostrar_Precio"
                Mostrar_Precio_Valor.Value = ShowPriceCheck.Checked
                Mostrar_Precio.CurrentValues.Add(Mostrar_Precio_Valor)
                paramFields.Add(Mostrar_Precio)

                Mostrar_Acabados.ParameterFieldName = "Mostrar_Acabados"
                Mostrar_Acabados_Valor.Value = ShowFinishesCheck.Checked
                Mostrar_Acabados.CurrentValues.Add(Mostrar_Acabados_Valor)
                paramFields.Add(Mostrar_Acabados)

                ' Sub-headers are shown only when one of the two options is on and Subcabecera2
                ' has rows. Reading Rows.Count is valid because either option guarantees the table
                ' was filled above.
                Dim mostrarSubcabeceras As Boolean = False
                If Not PlansCheck.Checked And Not NinthCheckBox.Checked Then
                    mostrarSubcabeceras = False
                Else
                    mostrarSubcabeceras = True
                    If elDataSet.Tables("Subcabecera2").Rows.Count = 0 Then
                        mostrarSubcabeceras = False
                    End If
                End If
                Mostrar_Subcabezeras.ParameterFieldName = "Mostrar_Subcabezeras"
                Mostrar_Subcabezeras_Valor.Value = mostrarSubcabeceras
                Mostrar_Subcabezeras.CurrentValues.Add(Mostrar_Subcabezeras_Valor)
                paramFields.Add(Mostrar_Subcabezeras)
                '
                'Sumas de la N/Entrega y valoracion
                '
                Dim sumaImporteBruto As String = soloEnteros(redondeo(CDec(elDataSet.Tables("Totales_Pedido_Bruto").Rows(0)("Importe_Bruto")), -1))
                Dim dtoAplicado As String = soloEnteros(redondeo(CDec(elDataSet.Tables("NfRecibidas_Tmp").Rows(0)("Dto_Valorado")), -1))
                Dim sumaImporteValorado As String = soloEnteros(redondeo(CDec(elDataSet.Tables("Cabecera_Nota_Entrega").Rows(0)("Importe_Valorado")), -1))
                ' When no offer discount is set, the valuation amount is filled in only if the
                ' header's Dto_Valorado is numeric and BajoNeto is above zero. In that case it
                ' becomes the header's net amount and addLinea turns False. With a discount, it is
                ' gross × discount / 100; for example, 1000 × 15 / 100 = 150.
                dtoLocal = gg_dto
                If dtoLocal = " " Or dtoLocal.Trim.Length = 0 Then
                    If IsNumeric(elDataSet.Tables("Cabecera_Nota_Entrega").Rows(0)("Dto_Valorado")) Then
                        ' CDbl of a null BajoNeto throws. The first row of PedidosSinDtoXBajoNeto
                        ' therefore needs a value whenever no offer discount is set and the
                        ' header's Dto_Valorado is numeric.
                        If CDbl(elDataSet.Tables("PedidosSinDtoXBajoNeto").Rows(0)("BajoNeto")) > 0 Then
                            valoracion = soloEnteros(redondeo(CDec(elDataSet.Tables("Cabecera_Nota_Entrega").Rows(0)("Importe_NETO")), gg_decimales_importes))
                            addLinea = False
                        End If
                    End If
                Else
                    ' CDbl(dtoLocal) requires numeric text. Otherwise the conversion throws and
                    ' the report ends in the outer Catch. addLinea stays True on this path.
                    valoracion = soloEnteros(redondeo(CDbl(sumaImporteBruto) * (CDbl(dtoLocal) / 100), gg_decimales_importes))
                End If
                Dim importe_bruto As String = soloEnteros(redondeo(CDec(elDataSet.Tables("NfRecibidas_Tmp").Rows(0)("Importe_Bruto")), -1))
                ' This is the amount of applied discounts, computed as gross × applied rate / 100.
                ' For example, 2000 × 10 / 100 = 200.
                Dim Valoracion_Descuentos_Aplicados As String = soloEnteros(redondeo(CDbl(importe_bruto) * (CDbl(dtoAplicado) / 100), gg_decimales_importes))
                '
                Dim Texto_Valoración As String = String.Empty
                ' dtoLocalNum is 0 for blank text. Otherwise the same CDbl conversion applies as
                ' for the valuation.
                Dim dtoLocalNum As Double = If(dtoLocal.Trim.Length = 0, 0.0, CDbl(dtoLocal))
                ' The valuation label is decided by a series of independent Ifs, so the last
                ' matching test wins. With an applied discount of 5 and the total shown, the
                ' secondary option on gives "SDA", and off gives "Sin oferta" from the final test.
                ' With an offer of 10, no applied discount and both total options on, "Oferta con
                ' descuento" is later replaced by "Oferta". With neither total option, the label
                ' stays empty.
                If dtoLocalNum = 0 And ShowTotalWithTaxCheck.CheckState = CheckState.Checked Then
                    Texto_Valoración = "Sin oferta"
                End If
                If dtoLocalNum > 0 And ShowTotalWithTaxCheck.CheckState = CheckState.Checked Then
                    If SecondaryCheckBox.CheckState = CheckState.Checked Then
                        Texto_Valoración = "Oferta con descuento"
                    Else
                        Texto_Valoración = "Oferta"
                    End If
                End If
                If CDbl(dtoAplicado) > 0 And ShowTotalCheck.CheckState = CheckState.Checked And SecondaryCheckBox.CheckState = CheckState.Checked Then
                    Texto_Valoración = "SDA"
                End If
                If CDbl(dtoAplicado) = 0 And dtoLocalNum = 0 And ShowTotalCheck.CheckState = CheckState.Checked Then
                    If SecondaryCheckBox.CheckState = CheckState.Checked Then
                        Texto_Valoración = ""
                    Else
                        Texto_Valoración = "Sin oferta"
                    End If
                End If
                If CDbl(dtoAplicado) = 0 And dtoLocalNum > 0 And ShowTotalCheck.CheckState = CheckState.Checked Then
                    Texto_Valoración = "Oferta"
                End If
                If CDbl(dtoAplicado) > 0 And ShowTotalCheck.CheckState = CheckState.Checked And SecondaryCheckBox.CheckState = CheckState.Unchecked Then
                    Texto_Valoración = "Sin oferta"
                End If
                Valoracion_Text.ParameterFieldName = "Valoracion_Text"
                Valoracion_Text_Valor.Value = Texto_Valoración
                Valoracion_Text.CurrentValues.Add(Valoracion_Text_Valor)
                paramFields.Add(Valoracion_Text)

                X_DtoOferta.ParameterFieldName = "X_DtoOferta"
                ' The offer discount goes to the report as the raw text of gg_dto, blank included.
                X_DtoOferta_Valor.Value = dtoLocal.ToString
                X_DtoOferta.CurrentValues.Add(X_DtoOferta_Valor)
                paramFields.Add(X_DtoOferta)

                Mostrar_total_Documento_No_Ofertas.ParameterFieldName = "Mostrar_total_Documento_No_Ofertas"
                Mostrar_total_Documento_No_Ofertas_Valor.Value = SecondaryCheckBox.Checked
                Mostrar_total_Documento_No_Ofertas.CurrentValues.Add(Mostrar_total_Documento_No_Ofertas_Valor)
                paramFields.Add(Mostrar_total_Documento_No_Ofertas)

                Importe_Valoracion.ParameterFieldName = "Importe_Valoracion"
                ' valoracion stays empty when there is no offer discount and the header conditions
                ' for a net valuation are not met.
                Importe_Valoracion_Valor.Value = valoracion.ToString
                Importe_Valoracion.CurrentValues.Add(Importe_Valoracion_Valor)
                paramFields.Add(Importe_Valoracion)

                ' The parameter named Suma_Total_Importe_Bruto takes the gross amount from
                ' NfRecibidas_Tmp. Importe_Bruto_NF takes the one from Totales_Pedido_Bruto.
                Valoracion_Importe_bruto.ParameterFieldName = "Suma_Total_Importe_Bruto"
                Valoracion_Importe_bruto_Valor.Value = importe_bruto.ToString
                Valoracion_Importe_bruto.CurrentValues.Add(Valoracion_Importe_bruto_Valor)
                paramFields.Add(Valoracion_Importe_bruto)

                Dto_Aplicado.ParameterFieldName = "Dto_Aplicado"
                ' Dto_Aplicado carries the computed amount of the applied discounts, not the rate
                ' read from Dto_Valorado.
                Dto_Aplicado_Valor.Value = Valoracion_Descuentos_Aplicados.ToString
                Dto_Aplicado.CurrentValues.Add(Dto_Aplicado_Valor)
                paramFields.Add(Dto_Aplicado)

                Letra_Grande.ParameterFieldName = "Letra_Grande"
                ' CStr turns the Boolean into "True" or "False", so this parameter reaches the
                ' report as text, as Contar_Scaleprice does.
                Letra_Grande_Valor.Value = CStr(FifthCheckBox.Checked)
                Letra_Grande.CurrentValues.Add(Letra_Grande_Valor)
                paramFields.Add(Letra_Grande)
                '
                'Comprobar si debemos contabilizar los borrados
                '
                Dim VerBorrados As Boolean = True
                If elDataSet.Tables("Info_Adicional").Rows.Count = 0 Then
                    VerBorrados = False
                Else
                    If elDataSet.Tables("Info_Adicional").Rows(0)("Oculta_Borrados") Is DBNull.Value Then
                        VerBorrados = False
                    Else
                        If elDataSet.Tables("Info_Adicional").Rows(0)("Oculta_Borrados") Is Nothing Then
                            VerBorrados = False
                        End If
                    End If
                End If
                ParamsContarDtos.ParameterFieldName = "Contar_Scaleprice"
                ParamsContarDtosValores.Value = CStr(VerBorrados)
                ParamsContarDtos.CurrentValues.Add(ParamsContarDtosValores)
                paramFields.Add(ParamsContarDtos)

                Ocultar_Texto_Etiqueta.ParameterFieldName = "Ocultar_Texto_Etiqueta"
                Ocultar_Texto_Etiqueta_Valor.Value = SixthCheckBox.Checked
                Ocultar_Texto_Etiqueta.CurrentValues.Add(Ocultar_Texto_Etiqueta_Valor)
                paramFields.Add(Ocultar_Texto_Etiqueta)

                Setter_Proveedor_Principal.ParameterFieldName = "Nom_Proveedor_Principal"
                Dim strProveedorPrincipal_Valor As String = ""
                ' Any failure while reading the owner form's supplier combo, such as another owner
                ' type or no selection, leaves the name empty. A first column of 0 also leaves it
                ' empty.
                Try
                    If EleventhCheckBox.Checked Then
                        ' The selected item is read as a DataRowView. A first column equal to 0
                        ' gives an empty name; any other value sends the second column as text.
                        ' The comparison with 0 is resolved at run time.
                        If CType(CType(Me.Owner, Lannerix.Lannerix).cb_proveedores_Principal.SelectedItem, DataRowView)(0) = 0 Then
                            strProveedorPrincipal_Valor = ""
                        Else
                            strProveedorPrincipal_Valor = CType(CType(Me.Owner, Lannerix.Lannerix).cb_proveedores_Principal.SelectedItem, DataRowView)(1).ToString
                        End If
                    Else
                        strProveedorPrincipal_Valor = ""
                    End If
                Catch ex As Exception
                    strProveedorPrincipal_Valor = ""
                End Try
                Setter_Proveedor_Principal_Valor.Value = strProveedorPrincipal_Valor
                Setter_Proveedor_Principal.CurrentValues.Add(Setter_Proveedor_Principal_Valor)
                paramFields.Add(Setter_Proveedor_Principal)

                Setter_Proveedor_Secundario.ParameterFieldName = "Nom_Proveedor_Secundario"
                Dim Proveedor_Secundario_Valor As String = ""
                Try
                    ' The secondary supplier follows the same steps, switched by TenthCheckBox and
                    ' read from cb_proveedores_Secundario. Any failure again leaves the name
                    ' empty.
                    If TenthCheckBox.Checked Then
                        If CType(CType(Me.Owner, Lannerix.Lannerix).cb_proveedores_Secundario.SelectedItem, DataRowView)(0) = 0 Then
                            Proveedor_Secundario_Valor = ""
                        Else
                            Proveedor_Secundario_Valor = CType(CType(Me.Owner, Lannerix.Lannerix).cb_proveedores_Secundario.SelectedItem, DataRowView)(1).ToString
                        End If
                    Else
                        Proveedor_Secundario_Valor = ""
                    End If
                Catch ex As Exception
                    Proveedor_Secundario_Valor = ""
                End Try
                Setter_Proveedor_Secundario_Valor.Value = Proveedor_Secundario_Valor
                Setter_Proveedor_Secundario.CurrentValues.Add(Setter_Proveedor_Secundario_Valor)
                paramFields.Add(Setter_Proveedor_Secundario)

                Importe_Bruto_NF.ParameterFieldName = "Importe_Bruto_NF"
                Importe_Bruto_NF_Valor.Value = sumaImporteBruto.ToString
                Importe_Bruto_NF.CurrentValues.Add(Importe_Bruto_NF_Valor)
                paramFields.Add(Importe_Bruto_NF)

                Importe_Valorado_NF.ParameterFieldName = "Importe_Valorado_NF"
                Importe_Valorado_NF_Valor.Value = sumaImporteValorado.ToString
                Importe_Valorado_NF.CurrentValues.Add(Importe_Valorado_NF_Valor)
                paramFields.Add(Importe_Valorado_NF)

                Param_SoloEnteros.ParameterFieldName = "gg_soloEnteros"
                Param_SoloEnteros_Valor.Value = gg_soloEnteros
                Param_SoloEnteros.CurrentValues.Add(Param_SoloEnteros_Valor)
                paramFields.Add(Param_SoloEnteros)

                Mostrar_Color.ParameterFieldName = "Mostrar_Color"
                Mostrar_Color_Valor.Value = mostrarColor
                Mostrar_Color.CurrentValues.Add(Mostrar_Color_Valor)
                paramFields.Add(Mostrar_Color)

                Param_Observaciones.ParameterFieldName = "Observaciones"
                Dim strObservaciones As String
                ' Only trimmed, non-empty observation text is sent, so whitespace alone becomes
                ' empty text.
                If textoObservaciones.Trim.Length > 0 Then
                    strObservaciones = textoObservaciones.Trim
                Else
                    strObservaciones = ""
                End If
                Param_Observaciones_Valor.Value = strObservaciones
                Param_Observaciones.CurrentValues.Add(Param_Observaciones_Valor)
                paramFields.Add(Param_Observaciones)
                '
                'Num de la N/E
                '
                Num_Nf.ParameterFieldName = "Num_Nf"
                ' The note number is sent as typed, without trimming, while the listing number
                ' given to the viewer below is trimmed.
                Num_Nf_Valor.Value = FileNameTextBox.Text
                Num_Nf.CurrentValues.Add(Num_Nf_Valor)
                paramFields.Add(Num_Nf)

                Existe_Antes_NF.ParameterFieldName = "Existe_Antes_NF"
                Dim mostrarAntesNF As Boolean = False
                ' Existe_Antes_NF is True only when the option is on and Antes_NF has rows. Rows
                ' built by hand with the option off do not switch it on.
                If elDataSet.Tables("Antes_NF").Rows.Count > 0 Then
                    If ShowDeliveriesCheck.Checked Then
                        mostrarAntesNF = True
                    Else
                        mostrarAntesNF = False
                    End If
                End If
                Existe_Antes_NF_Valor.Value = mostrarAntesNF
                Existe_Antes_NF.CurrentValues.Add(Existe_Antes_NF_Valor)
                paramFields.Add(Existe_Antes_NF)
                '
                'Formateo de Fechas
                '
                Fecha.ParameterFieldName = "WHITE"
                Fecha_Valor.Value = DatePicker.Value.ToShortDateString
                Fecha.CurrentValues.Add(Fecha_Valor)
                paramFields.Add(Fecha)
                '
                'Referencia de la obra singular
                '
                REFERENCIA_OBRA_SINGULAR.ParameterFieldName = "REFERENCIA_OBRA"
                ' The free reference text is trimmed before it is sent as REFERENCIA_OBRA.
                REFERENCIA_OBRA_SINGULAR_VALOR.Value = CommentTextBox.Text.Trim
                REFERENCIA_OBRA_SINGULAR.CurrentValues.Add(REFERENCIA_OBRA_SINGULAR_VALOR)
                paramFields.Add(REFERENCIA_OBRA_SINGULAR)

                Mostrar_Precios_Todos.ParameterFieldName = "Mostrar_Precios_Todos"
                Dim Mostrar_Precios_Todos_Valor_Aux As Boolean = False
                ' All prices are shown only when measurement, special and price are all unchecked.
                If Not ShowMeasurementCheck.Checked And Not ShowSpecialCheck.Checked And Not ShowPriceCheck.Checked Then
                    Mostrar_Precios_Todos_Valor_Aux = True
                End If
                Mostrar_Precios_Todos_Valor.Value = Mostrar_Precios_Todos_Valor_Aux
                Mostrar_Precios_Todos.CurrentValues.Add(Mostrar_Precios_Todos_Valor)
                paramFields.Add(Mostrar_Precios_Todos)

                Precio_Unico.ParameterFieldName = "Precio_Unico"
                ' precioUnico reflects the prices of both loops together, because ultimoPrecio
                ' carries from the first loop into the second.
                Precio_Unico_Valor.Value = precioUnico
                Precio_Unico.CurrentValues.Add(Precio_Unico_Valor)
                paramFields.Add(Precio_Unico)

                Observaciones_Texto.ParameterFieldName = "Observaciones_Texto"
                ' The text of ObservationsTextBox is sent untrimmed as Observaciones_Texto,
                ' separately from the note observations sent as Observaciones.
                Observaciones_Texto_Valor.Value = ObservationsTextBox.Text
                Observaciones_Texto.CurrentValues.Add(Observaciones_Texto_Valor)
                paramFields.Add(Observaciones_Texto)

                Mostrar_Logo.ParameterFieldName = "Mostrar_Logo"
                ' Mostrar_Logo takes the same option that chose the image scale, the AddTop source
                ' and Max_Alto.
                Mostrar_Logo_Valor.Value = ShowHeaderOnAllPagesCheck.Checked
                Mostrar_Logo.CurrentValues.Add(Mostrar_Logo_Valor)
                paramFields.Add(Mostrar_Logo)
                '
                'Condiciones y forma pago
                FormaPago.ParameterFieldName = "FormaPago"
                ' A missing selection concatenates as empty text, giving just "Tipo de ".
                FormaPago_valor.Value = "Tipo de " & TotalsSymbolComboBox.SelectedItem
                FormaPago.CurrentValues.Add(FormaPago_valor)
                paramFields.Add(FormaPago)
                '
                'Separadores de decimales y miles en los totales
                '
                Pto_Decimal.ParameterFieldName = "gg_separador_decimal"
                Pto_Decimal_Valor.Value = gg_separador_decimal
                Pto_Decimal.CurrentValues.Add(Pto_Decimal_Valor)
                paramFields.Add(Pto_Decimal)

                Pto_Miles.ParameterFieldName = "gg_separador_miles"
                Pto_Miles_Valor.Value = gg_separador_miles
                Pto_Miles.CurrentValues.Add(Pto_Miles_Valor)
                paramFields.Add(Pto_Miles)

                Chk_Por_Verdadero.ParameterFieldName = "Chk_Por_Verdadero"
                ' Chk_Por_Verdadero is False only when the no-discount path used the header's net
                ' amount for the valuation. Every other path keeps it True.
                Chk_Por_Verdadero_valor.Value = addLinea
                Chk_Por_Verdadero.CurrentValues.Add(Chk_Por_Verdadero_valor)
                paramFields.Add(Chk_Por_Verdadero)

                Literal_IVA.ParameterFieldName = "Literal_IVA"
                Literal_IVA_Valor.Value = strIva & " " & traducir("% IVA")
                Literal_IVA.CurrentValues.Add(Literal_IVA_Valor)
                paramFields.Add(Literal_IVA)

                Suma_Total_Importe_NF.ParameterFieldName = "Suma_Total_Importe_NF"
                ' The net total is taken from NfRecibidas_Tmp, not from the delivery-note header.
                Suma_Total_Importe_NF_Valor.Value = soloEnteros(redondeo(CDec(elDataSet.Tables("NfRecibidas_Tmp").Rows(0)("Importe_Neto")), -1))
                Suma_Total_Importe_NF.CurrentValues.Add(Suma_Total_Importe_NF_Valor)
                paramFields.Add(Suma_Total_Importe_NF)

                Parametro_Acabados_Empresa.ParameterFieldName = "Acabados_Empresa"
                Parametros_Acabados_Empresa_valor.Value = acabadosEmpresa
                Parametro_Acabados_Empresa.CurrentValues.Add(Parametros_Acabados_Empresa_valor)
                paramFields.Add(Parametro_Acabados_Empresa)

                Texto_Negrita.ParameterFieldName = "Texto_Negrita"
                Texto_Negrita_Valor.Value = BoldTextCheck.Checked
                Texto_Negrita.CurrentValues.Add(Texto_Negrita_Valor)
                paramFields.Add(Texto_Negrita)

                Acabados_Resumen.ParameterFieldName = "Acabados_Resumen"
                Acabados_Resumen_Valor.Value = FinishesSummaryCheck.Checked
                Acabados_Resumen.CurrentValues.Add(Acabados_Resumen_Valor)
                paramFields.Add(Acabados_Resumen)
                '
                'Fin parametros para el informe
                '
                ApplyReportFonts(informe)
                PrintWorker.ReportProgress(70)
                ' SetDataSource receives elDataSet only after every table has been loaded and
                ' edited, so all of the changes above are in the data the report reads.
                informe.SetDataSource(elDataSet)
                PrintWorker.ReportProgress(80)
                ' Parameters go to the viewer, not the report document. They are set before
                ' ReportSource is assigned.
                frm_imprimir.ReportViewer.ParameterFieldInfo = paramFields
                frm_imprimir.ReportViewer.ReportSource = informe
                frm_imprimir.ReportViewer.EnableToolTips = False

                ' Both subreport fields ALTO and ALTOTOTAL get this height, chosen by the same
                ' option as the 0.72/0.84 image scale. The object names Subreport1, ALTO and
                ' ALTOTOTAL must exist in the report, or the lookup fails and is logged.
                Dim Max_Alto As Integer = 0
                If ShowHeaderOnAllPagesCheck.Checked Then
                    Max_Alto = 12797
                Else
                    Max_Alto = 14817
                End If

                Dim Objeto_Sub_Report As CrystalDecisions.CrystalReports.Engine.SubreportObject = CType(informe.ReportDefinition.ReportObjects("Subreport1"), CrystalDecisions.CrystalReports.Engine.SubreportObject)
                ' The subreport document is opened from the object's SubreportName, and its field
                ' objects ALTO and ALTOTOTAL are then looked up by name.
                Dim Objeto_reportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument = Objeto_Sub_Report.OpenSubreport(Objeto_Sub_Report.SubreportName)

                Dim Campo_Alto As CrystalDecisions.CrystalReports.Engine.FieldObject = CType(Objeto_reportDocument.ReportDefinition.ReportObjects("ALTO"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                ' The heights are set after ReportSource is assigned and before the dialog is
                ' shown. When ShowHeaderOnAllPagesCheck is checked, the smaller of the two heights
                ' is used.
                Campo_Alto.Height = Max_Alto

                Dim Campo_Alto_Total As CrystalDecisions.CrystalReports.Engine.FieldObject = CType(Objeto_reportDocument.ReportDefinition.ReportObjects("ALTOTOTAL"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                Campo_Alto_Total.Height = Max_Alto

                PrintWorker.ReportProgress(100)
                ' liberaMemoria is called here, before the dialog opens, and again after the
                ' viewer and the report are disposed.
                liberaMemoria()

                ' The progress bar is hidden before the viewer opens, after every step has
                ' reported its progress.
                Me.PrintProgressBar.Visible = False

                ' TranslateReportTexts receives the viewer with "Imprimir" before the viewer is
                ' shown.
                TranslateReportTexts(frm_imprimir, "Imprimir")

                ' These are set before ShowDialog so the viewer has the listing type and number
                ' while it is open.
                frm_imprimir.g_tipo_Listado = "N/E"
                frm_imprimir.g_num_Listado = FileNameTextBox.Text.Trim

                ' The viewer holds a reference to the report in g_listadoNotasEntrega while the
                ' dialog is open.
                frm_imprimir.g_listadoNotasEntrega = informe
                ' ShowDialog blocks until the viewer closes. Only then are the viewer and the
                ' report disposed, so neither is released while it is on screen.
                frm_imprimir.ShowDialog()
                frm_imprimir.Dispose()
                informe.Dispose()
                liberaMemoria()
            Catch ex As Exception
                ' Errors are only logged. The user sees no message and no preview.
                escribirFicheroLog("Error en " & ex.TargetSite.Name & ": " & ex.ToString)
            End Try

        End Sub

#End Region
    End Class
End Namespace
