' Builds and shows the simple budget listing for the current document. It reads the document's
' Obra header and its Obra_Elementos rows, then rewrites codes, comments, notes and item text
' according to the form's checkboxes and copies the results into a Partidas table. The work runs
' in two passes over the same element rows: first over every row, then over rows with tipo_linea
' above 1, which also gather text from their child rows through cod_padre. The second pass reads
' values the first pass already wrote back into those rows. The sorted table, several lookup
' tables and any chosen images go into one DataSet that feeds the report, and checkbox states
' become report parameters; after the viewer closes, the document's rows are deleted from four
' listado tables.
Namespace nspaceLannerix
    Partial Public Class frmOpcionesImpresion
        Inherits Form

        ''' <summary>
        ''' Takes its inputs from this form's checkboxes and from _documentId, reports progress
        ''' steps to PrintWorker, and has no return value; errors are written to the log file
        ''' instead of reaching the caller.
        ''' </summary>
        Sub mostrarListadoSimple()

            Dim textoComentario As String
            Dim textoNotas As String
            Dim comentarioFila As String
            Dim notasFila As String
            ' Holds the last title or order number seen in the second pass; it starts at 0, so the
            ' first row's numeroTitulo is compared against 0.
            Dim num_titulo As Double

            comentarioFila = ""
            notasFila = ""
            textoComentario = ""
            textoNotas = ""
            num_titulo = 0.0

            Dim listadoOpciones As listadoPresupuestoSimple
            Dim rptEncabezado As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim rowsElem() As DataRow
            Dim filasIguales() As DataRow
            Dim codigoItem As String
            Dim separador As String
            Dim descripcion As String

            Try
                listadoOpciones = New listadoPresupuestoSimple

                rptEncabezado = listadoOpciones.OpenSubreport("rptCabeceraListados.rpt")

                Dim dsEncabezado As New DataSet
                ' The header DataSet also becomes the report's data source, so every later table
                ' is added to this same DataSet.
                gg_ad = New OleDb.OleDbDataAdapter("select * from Obra where numObra = " & _documentId, gg_cnLanneRix)
                gg_ad.Fill(dsEncabezado, "Obra")
                ' With no Obra row nothing is shown, and the listado deletes at the end are
                ' skipped as well because the exit comes before them.
                If dsEncabezado.Tables.Item("Obra").Rows.Count = 0 Then
                    Exit Sub
                End If

                Dim dsElementos As New DataSet
                ' Elements are read in orden_vis order; both passes below work on these same
                ' DataRow objects.
                gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM Obra_Elementos WHERE numObra = " & _documentId & " ORDER BY orden_vis", gg_cnLanneRix)
                gg_ad.Fill(dsElementos, "Partidas")
                ' cod_item is not part of the query result; adding it lets each element row hold
                ' its built item text before being copied into tablaPartidas.
                dsElementos.Tables("Partidas").Columns.Add(New DataColumn("cod_item", Type.GetType("System.String")))

                ' Schema of the table the report reads; it is named Partidas, and ImportRow later
                ' fills the columns that share names with the element rows or with cod_item.
                Dim tablaPartidas As New DataTable("Partidas")
                tablaPartidas.Columns.Add(New DataColumn("equipo", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("capitulo", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("codigo_obra", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("cod_corto", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("codigo", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("cantidad", Type.GetType("System.Double")))
                tablaPartidas.Columns.Add(New DataColumn("comentario", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("notas", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("Uni_Constructivas", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("cod_equivalente", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("precio", Type.GetType("System.Double")))
                tablaPartidas.Columns.Add(New DataColumn("descripcion", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("des_equipo", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("cod_item", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("precio_neto", Type.GetType("System.Double")))
                tablaPartidas.Columns.Add(New DataColumn("tipo_texto", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("numeroOrden", Type.GetType("System.Int32")))
                tablaPartidas.Columns.Add(New DataColumn("id_elemento", Type.GetType("System.Int64")))
                tablaPartidas.Columns.Add(New DataColumn("es_capitulo", Type.GetType("System.Boolean")))
                tablaPartidas.Columns.Add(New DataColumn("importe_partida", Type.GetType("System.Double")))
                tablaPartidas.Columns.Add(New DataColumn("importe_item", Type.GetType("System.Double")))
                tablaPartidas.Columns.Add(New DataColumn("indice", Type.GetType("System.Int32")))
                tablaPartidas.Columns.Add(New DataColumn("fecha", Type.GetType("System.DateTime")))
                tablaPartidas.Columns.Add(New DataColumn("cod_elemento", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("ud_resumen", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("cant_aux", Type.GetType("System.Double")))
                tablaPartidas.Columns.Add(New DataColumn("texto_resumen", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("unidad_obra", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("texto_listado", Type.GetType("System.String")))
                ' Unlike the other columns, desglose_texto holds raw bytes rather than text or
                ' numbers.
                tablaPartidas.Columns.Add(New DataColumn("desglose_texto", GetType(Byte())))
                tablaPartidas.Columns.Add(New DataColumn("numeroTitulo", Type.GetType("System.Double")))
                tablaPartidas.Columns.Add(New DataColumn("titulo", Type.GetType("System.String")))
                tablaPartidas.Columns.Add(New DataColumn("id_carac", Type.GetType("System.Int64")))

                ' An empty filter selects every element row, so the first pass touches all of
                ' them, including the rows the second pass revisits.
                rowsElem = dsElementos.Tables("Partidas").Select("")
                codigoItem = ""
                separador = " / "
                For Each filaElem As DataRow In rowsElem
                    textoComentario = ""
                    textoNotas = ""

                    'TEXTO LISTADO RESUMIDO
                    If filaElem.Item("equipo") IsNot DBNull.Value AndAlso filaElem.Item("equipo").Trim.Length > 1 AndAlso filaElem.Item("tipo_texto") = "T" Then
                        If CStr(filaElem.Item("texto_listado")).StartsWith(gg_refLineaTexto + "DECODE") Then
                            ' Replace removes every occurrence of the marker, not only the one at
                            ' the start of the text.
                            filaElem.Item("texto_listado") = CStr(filaElem.Item("texto_listado")).Replace(gg_refLineaTexto + "DECODE", "")
                        ElseIf CStr(filaElem.Item("equipo")).ToUpper.Trim = gg_refLineaTexto Then
                            ' A text row whose equipo, upper-cased and trimmed, equals
                            ' gg_refLineaTexto gets an empty listing text.
                            filaElem.Item("texto_listado") = ""
                        End If
                    End If

                    'CODIGO OPCIONAL O CODIGO BC_UC
                    descripcion = ""
                    ' The code is rebuilt only for rows that have a codigo_obra and a non-blank
                    ' descripcion; other rows keep codigo unchanged.
                    If filaElem.Item("codigo_obra") IsNot DBNull.Value AndAlso filaElem.Item("descripcion").ToString.Trim.Length > 0 Then
                        ' With ShowOriginalSummaryCheck on, the base is cod_corto, falling back to
                        ' codigo_obra; otherwise the base is the row's current codigo.
                        If ShowOriginalSummaryCheck.Checked Then
                            If filaElem.Item("cod_corto") IsNot DBNull.Value Then
                                descripcion = filaElem.Item("cod_corto")
                            Else
                                descripcion = filaElem.Item("codigo_obra")
                            End If
                        Else
                            descripcion = filaElem.Item("codigo")
                        End If
                        If TwelfthCheckBox.Checked Then
                            If filaElem.Item("Uni_Constructivas") IsNot DBNull.Value AndAlso filaElem.Item("Uni_Constructivas").Trim.Length > 0 Then
                                ' Example: base "AB12" with Uni_Constructivas " U3 " becomes "AB12
                                ' [01]U3".
                                descripcion = descripcion & (" [01]" & filaElem.Item("Uni_Constructivas").Trim)
                            End If
                        End If
                        If ThirteenthCheckBox.Checked AndAlso filaElem.Item("cod_equivalente") IsNot DBNull.Value AndAlso filaElem.Item("cod_equivalente").Trim.Length > 0 Then
                            ' cod_equivalente is appended untrimmed, after the Uni_Constructivas
                            ' part when both apply.
                            descripcion = descripcion & (" " & filaElem.Item("cod_equivalente"))
                        End If

                        ' With ShowCutsCheck unchecked, the listed characters are stripped:
                        ' "AB-12.3_x" becomes "AB123x"; brackets and spaces are kept.
                        If ShowCutsCheck.CheckState = CheckState.Unchecked Then
                            descripcion = descripcion.Replace("&", "")
                            descripcion = descripcion.Replace("$", "")
                            descripcion = descripcion.Replace("+", "")
                            descripcion = descripcion.Replace("#", "")
                            descripcion = descripcion.Replace("%", "")
                            descripcion = descripcion.Replace("ñ", "")
                            descripcion = descripcion.Replace("'", "")
                            descripcion = descripcion.Replace("-", "")
                            descripcion = descripcion.Replace(".", "")
                            descripcion = descripcion.Replace("_", "")
                        End If

                        ' Written back into the element row itself, so the second pass starts from
                        ' this rewritten codigo.
                        filaElem.Item("codigo") = descripcion.Trim
                    End If

                    ' Only comments longer than one character after trimming are processed, which
                    ' also keeps Substring(1) in range.
                    If filaElem.Item("comentario") IsNot DBNull.Value AndAlso filaElem.Item("comentario").Trim.Length > 1 Then
                        textoComentario = filaElem.Item("comentario").ToString.Trim
                        If ThirdCheckBox.Checked Then
                            ' Example: "  MURO exterior " becomes "Muro exterior." with the first
                            ' letter upper-cased, the rest lower-cased and a final period.
                            textoComentario = CStr(textoComentario(0)).ToUpper + textoComentario.Substring(1).ToLower.Trim + "."
                        Else
                            textoComentario = ""
                        End If
                        ' The stored value always gets a trailing space; with ThirdCheckBox off
                        ' the comment is stored as a single space, which the second pass trims
                        ' back to empty.
                        filaElem.Item("comentario") = textoComentario + " "
                    End If

                    ' Notes follow the same rule as comments, controlled by ShowNotesCheck.
                    If filaElem.Item("notas") IsNot DBNull.Value AndAlso filaElem.Item("notas").Trim.Length > 1 Then
                        textoNotas = filaElem.Item("notas").ToString.Trim
                        If ShowNotesCheck.Checked Then
                            textoNotas = CStr(textoNotas(0)).ToUpper + textoNotas.Substring(1).ToLower.Trim + "."
                        Else
                            textoNotas = ""
                        End If
                        filaElem.Item("notas") = textoNotas + " "
                    End If

                    ' Comment and notes are joined without a separator: "Muro exterior." and
                    ' "Revisar." give "Muro exterior.Revisar.".
                    codigoItem = codigoItem + textoComentario + textoNotas
                    ' SixthCheckBox checked clears the item text for every row.
                    If SixthCheckBox.Checked Then
                        filaElem.Item("cod_item") = ""
                    Else
                        filaElem.Item("cod_item") = codigoItem.Trim
                    End If
                    ' Copies the row with its current values; codigoItem is reset so the next row
                    ' starts from empty.
                    tablaPartidas.ImportRow(filaElem)
                    codigoItem = ""
                Next

                ' Second pass: rows with tipo_linea above 1 receive their child elements' text in
                ' cod_item.
                filasIguales = dsElementos.Tables("Partidas").Select("tipo_linea>1")

                ' Changes here are made on the element rows after they were copied in the first
                ' pass; this row is copied again at the end of the loop with the new values.
                For Each filaElem2 As DataRow In filasIguales

                    ' These rows show no listing text of their own.
                    filaElem2.Item("texto_listado") = ""

                    If filaElem2.Item("numeroOrden") IsNot DBNull.Value AndAlso filaElem2.Item("numeroOrden") IsNot Nothing AndAlso CStr(filaElem2.Item("numeroOrden")).Trim.Length >= 1 Then
                        If IsNumeric(filaElem2.Item("numeroOrden")) Then
                            ' Example: numeroOrden 0 with numeroTitulo 3 sets num_titulo to 3 and
                            ' clears numeroOrden; a later row with numeroOrden 5 sets num_titulo
                            ' to 5.
                            If filaElem2.Item("numeroOrden") = 0 Then
                                If filaElem2.Item("numeroTitulo") <> num_titulo Then
                                    num_titulo = CDbl(filaElem2.Item("numeroTitulo"))
                                End If
                                filaElem2.Item("numeroOrden") = DBNull.Value
                            ElseIf filaElem2.Item("numeroOrden") <> num_titulo Then
                                num_titulo = CDbl(filaElem2.Item("numeroOrden"))
                            End If
                        Else
                            ' A non-numeric, non-blank numeroOrden is cleared to DBNull.
                            filaElem2.Item("numeroOrden") = DBNull.Value
                        End If
                    End If

                    Dim codigoFila As String = ""
                    ' Starts again from cod_corto or codigo_obra, or else from codigo as the first
                    ' pass left it.
                    If ShowOriginalSummaryCheck.CheckState = CheckState.Checked Then
                        If filaElem2.Item("cod_corto") IsNot DBNull.Value Then
                            codigoFila = filaElem2.Item("cod_corto")
                        Else
                            codigoFila = filaElem2.Item("codigo_obra")
                        End If
                    Else
                        codigoFila = filaElem2.Item("codigo")
                    End If
                    ' In this pass cod_equivalente comes before Uni_Constructivas, neither is
                    ' trimmed, there is no " [01]" marker, and no characters are stripped.
                    If ThirteenthCheckBox.CheckState = CheckState.Checked AndAlso filaElem2.Item("cod_equivalente") IsNot DBNull.Value Then
                        codigoFila = codigoFila & (" " & filaElem2.Item("cod_equivalente"))
                    End If
                    If TwelfthCheckBox.CheckState = CheckState.Checked AndAlso filaElem2.Item("Uni_Constructivas") IsNot DBNull.Value Then
                        codigoFila = codigoFila & (" " & filaElem2.Item("Uni_Constructivas"))
                    End If
                    filaElem2.Item("codigo") = codigoFila.Trim

                    'TEXTO QUE SE INSERTA EN FILAS DE ELEMENTO
                    comentarioFila = ""
                    ' Example: a stored comment "Muro exterior. " becomes "bajomuro exterior."
                    ' after lower-casing and then "BAJOmuro exterior.", with no space after the
                    ' prefix.
                    If filaElem2.Item("comentario") IsNot DBNull.Value Then
                        comentarioFila = filaElem2.Item("comentario").ToString.ToLower.Trim
                        If comentarioFila.Length > 0 Then
                            If ThirdCheckBox.Checked Then
                                comentarioFila = "BAJO" + comentarioFila
                            Else
                                comentarioFila = ""
                            End If
                        End If
                    End If
                    ' The comment text is appended to des_equipo, not to comentario.
                    filaElem2.Item("des_equipo") &= comentarioFila

                    notasFila = ""
                    ' Notes are lower-cased and appended to descripcion with one leading space
                    ' when ShowNotesCheck is on.
                    If filaElem2.Item("notas") IsNot DBNull.Value Then
                        notasFila = filaElem2.Item("notas").ToString.ToLower.Trim
                        If notasFila.Length > 0 Then
                            If ShowNotesCheck.Checked Then
                                notasFila = " " + notasFila
                            Else
                                notasFila = ""
                            End If
                        End If
                    End If
                    filaElem2.Item("descripcion") &= notasFila

                    codigoItem = ""
                    ' Child elements are the rows whose cod_padre equals this row's id_elemento;
                    ' with no children, codigoItem stays empty.
                    Dim filasElementos() As DataRow = dsElementos.Tables("Partidas").Select("cod_padre = " & filaElem2.Item("id_elemento"))
                    For Each filaSub As DataRow In filasElementos
                        Dim refElem As String = ""
                        Dim codElem As String = ""
                        Dim comentElem As String = ""
                        Dim cantElem As String = ""
                        Dim notasElem As String = ""

                        ' The reference "equipo: " is built only when ShowReferenceCheck is on;
                        ' mostrar_cod_elem later decides whether it is used.
                        If filaSub.Item("equipo") IsNot DBNull.Value AndAlso ShowReferenceCheck.Checked AndAlso filaSub.Item("equipo").ToString.Trim.Length > 0 Then
                            refElem = filaSub.Item("equipo").ToString.Trim + ": "
                        End If
                        ' Codes longer than one character are capitalized the same way as
                        ' comments, with a trailing space; a one-character code is left out.
                        If ShowOriginalSummaryCheck.CheckState = CheckState.Checked Then
                            If filaSub.Item("cod_corto") IsNot DBNull.Value Then
                                If filaSub.Item("cod_corto").ToString.Trim.Length > 1 Then
                                    codElem = filaSub.Item("cod_corto").ToString.Trim
                                    codElem = CStr(codElem(0)).ToUpper + codElem.Substring(1).ToLower.Trim + " "
                                End If
                            End If
                        ElseIf filaSub.Item("codigo") IsNot DBNull.Value AndAlso filaSub.Item("codigo").ToString.Trim.Length > 1 Then
                            codElem = filaSub.Item("codigo").ToString.Trim
                            codElem = CStr(codElem(0)).ToUpper + codElem.Substring(1).ToLower.Trim + " "
                        End If
                        If filaSub.Item("comentario") IsNot DBNull.Value AndAlso ThirdCheckBox.Checked AndAlso filaSub.Item("comentario").ToString.Trim.Length > 0 Then
                            comentElem = filaSub.Item("comentario").ToString.Trim
                        End If
                        If filaSub.Item("notas") IsNot DBNull.Value AndAlso ShowNotesCheck.Checked Then
                            notasElem = filaSub.Item("notas").ToString.Trim
                        End If
                        If filaSub.Item("cantidad") IsNot DBNull.Value Then
                            ' Example: cantidad 2 gives "2 x ".
                            cantElem = filaSub.Item("cantidad").ToString.Trim + " x "
                        End If

                        ' Example with a reference: cantidad 2, equipo "A1" and code "PUERTA
                        ' ROBLE" give "2 x A1: Puerta roble  / "; each child adds the " / "
                        ' separator, including the last one.
                        If DataLayer.DL_General.mostrar_cod_elem(CStr(filaSub.Item("cod_elemento"))) Then
                            codigoItem = codigoItem & cantElem & refElem & codElem & comentElem & notasElem & separador
                        Else
                            codigoItem = codigoItem & cantElem & codElem & comentElem & notasElem & separador
                        End If
                    Next

                    If SixthCheckBox.Checked Then
                        filaElem2.Item("cod_item") = ""
                    ElseIf FinishesPositionCheck.Checked Then
                        ' With FinishesPositionCheck on, the text is trimmed and its last two
                        ' characters, " /", are dropped, giving "2 x A1: Puerta roble "; text
                        ' shorter than three characters leaves cod_item as the first pass set it.
                        If codigoItem.Length >= 3 Then
                            If codigoItem.Trim.LastIndexOf("/") <> -1 Then
                                filaElem2.Item("cod_item") = codigoItem.Trim.Substring(0, codigoItem.Trim.Length - 2)
                            Else
                                filaElem2.Item("cod_item") = codigoItem
                            End If
                        End If
                    Else
                        ' Without either option, the final " / " separator stays in the item text.
                        filaElem2.Item("cod_item") = codigoItem
                    End If
                    tablaPartidas.ImportRow(filaElem2)
                    codigoItem = ""
                Next

                Dim listadoOE As DataTable
                ' Clone copies only the schema and the name Partidas, which is the name the table
                ' is added under; rows are then imported in ascending cantidad order.
                listadoOE = tablaPartidas.Clone
                rowsElem = tablaPartidas.Select("", "cantidad asc")
                For Each fila_oe As DataRow In rowsElem
                    listadoOE.ImportRow(fila_oe)
                Next

                ' The remaining lookup tables are read in full, with no filter, into the same
                ' DataSet under the names the report uses.
                dsEncabezado.Tables.Add(listadoOE)
                gg_ad = New OleDb.OleDbDataAdapter("select * from versiones", gg_cnLanneRix)
                gg_ad.Fill(dsEncabezado, "versiones")

                gg_ad = New OleDb.OleDbDataAdapter("select * from titulos_orden", gg_cnLanneRix)
                gg_ad.Fill(dsEncabezado, "Titulos")

                gg_ad = New OleDb.OleDbDataAdapter("select * from capitulos", gg_cnLanneRix)
                gg_ad.Fill(dsEncabezado, "Capitulos")

                gg_ad = New OleDb.OleDbDataAdapter("select * from lanneRix", gg_cnLanneRix)
                gg_ad.Fill(dsEncabezado, "lanneRix")

                gg_ad = New OleDb.OleDbDataAdapter("select * from lanneRix_info", gg_cnLanneRix)
                gg_ad.Fill(dsEncabezado, "lanneRix_info")

                gg_ad = New OleDb.OleDbDataAdapter("select * from lanneRix_impuestos", gg_cnLanneRix)
                gg_ad.Fill(dsEncabezado, "lanneRix_impuestos")

                ' PlansCheck selects images of tipo 1, NinthCheckBox selects tipo 2, and both
                ' together select either; with neither, no IMAGENES table is created.
                If NinthCheckBox.Checked And PlansCheck.Checked Then
                    gg_ad = New OleDb.OleDbDataAdapter("select * from Obra_Imagenes where numObra = " & _documentId & " and tipo in (1, 2)", gg_cnLanneRix)
                    gg_ad.Fill(dsEncabezado, "IMAGENES")
                ElseIf PlansCheck.Checked Then
                    gg_ad = New OleDb.OleDbDataAdapter("select * from Obra_Imagenes where numObra = " & _documentId & " and tipo = 1", gg_cnLanneRix)
                    gg_ad.Fill(dsEncabezado, "IMAGENES")
                ElseIf NinthCheckBox.Checked Then
                    gg_ad = New OleDb.OleDbDataAdapter("select * from Obra_Imagenes where numObra = " & _documentId & " and tipo = 2", gg_cnLanneRix)
                    gg_ad.Fill(dsEncabezado, "IMAGENES")
                End If

                If dsEncabezado.Tables.Contains("IMAGENES") Then
                    For Each fila As DataRow In dsEncabezado.Tables("IMAGENES").Rows
                        Dim myBytes As Byte()
                        ' Each image is decompressed into imagen_bruta; when descomprimir returns
                        ' Nothing, imagen_bruta is left as read.
                        myBytes = DataLayer.DL_General.descomprimir(fila.Item("imagen"))
                        If myBytes IsNot Nothing Then
                            fila.Item("imagen_bruta") = myBytes
                        End If
                    Next
                End If

                ' The viewer form receives the document number as text; its title is set before
                ' the report is attached.
                Dim reporteListado As New frmImprimir(CStr(_documentId))
                reporteListado.Text = "Listado Resumido"
                PrintWorker.ReportProgress(50)

                ' Each parameter gets exactly one discrete value, and its ParameterFieldName has
                ' to match a parameter defined in the report.
                Dim listadoPPFields As New CrystalDecisions.Shared.ParameterFields

                Dim agrupar_cap_valor_pf As New CrystalDecisions.Shared.ParameterField
                Dim agrupar_cap_valor_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim agrupar_articulos_valor_pf As New CrystalDecisions.Shared.ParameterField
                Dim agrupar_articulos_valor_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim titulo_partidas_valor_pf As New CrystalDecisions.Shared.ParameterField
                Dim titulo_partidas_valor_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim tituloConImporteValor_pf As New CrystalDecisions.Shared.ParameterField
                Dim tituloConImporteValor_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim mostrar_resumen_global_valor_pf As New CrystalDecisions.Shared.ParameterField
                Dim mostrar_resumen_global_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim bc_uc_fields As New CrystalDecisions.Shared.ParameterField
                Dim bc_uc_PDV As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim mostrar_descuento_valor_pf As New CrystalDecisions.Shared.ParameterField
                Dim mostrar_descuento_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim mostrarMSGsubcapitulos_valor_pf As New CrystalDecisions.Shared.ParameterField
                Dim mostrarMSGsubcapitulos_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim separadorMiles_valor_pf As New CrystalDecisions.Shared.ParameterField
                Dim separadorMiles_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim separadorDecimal_valor_pf As New CrystalDecisions.Shared.ParameterField
                Dim separadorDecimal_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue
                Dim codigo_titulo_valor_pf As New CrystalDecisions.Shared.ParameterField
                Dim codigo_titulo_pdv As New CrystalDecisions.Shared.ParameterDiscreteValue

                PrintWorker.ReportProgress(60)

                agrupar_cap_valor_pf.ParameterFieldName = "agrupar_capitulos"
                agrupar_cap_valor_pdv.Value = ShowCatalogCheck.Checked
                agrupar_cap_valor_pf.CurrentValues.Add(agrupar_cap_valor_pdv)
                listadoPPFields.Add(agrupar_cap_valor_pf)

                agrupar_articulos_valor_pf.ParameterFieldName = "agrupar_subcapitulos"
                agrupar_articulos_valor_pdv.Value = ShowReferenceCheck.Checked
                agrupar_articulos_valor_pf.CurrentValues.Add(agrupar_articulos_valor_pdv)
                listadoPPFields.Add(agrupar_articulos_valor_pf)

                titulo_partidas_valor_pf.ParameterFieldName = "titulo_partidas"
                titulo_partidas_valor_pdv.Value = ThirdCheckBox.Checked
                titulo_partidas_valor_pf.CurrentValues.Add(titulo_partidas_valor_pdv)
                listadoPPFields.Add(titulo_partidas_valor_pf)

                tituloConImporteValor_pf.ParameterFieldName = "tituloConImporte"
                tituloConImporteValor_pdv.Value = ShowNotesCheck.Checked
                tituloConImporteValor_pf.CurrentValues.Add(tituloConImporteValor_pdv)
                listadoPPFields.Add(tituloConImporteValor_pf)

                Dim mostrar_desglose_presu As Boolean = False
                ' The IMAGENES table exists whenever this Else branch runs, because one of the two
                ' checks created it; an empty result turns the flag back off.
                If Not PlansCheck.Checked And Not NinthCheckBox.Checked Then
                    mostrar_desglose_presu = False
                Else
                    mostrar_desglose_presu = True
                    If dsEncabezado.Tables("IMAGENES").Rows.Count = 0 Then
                        mostrar_desglose_presu = False
                    End If
                End If

                mostrar_resumen_global_valor_pf.ParameterFieldName = "mostrar_resumen_global"
                mostrar_resumen_global_pdv.Value = mostrar_desglose_presu
                mostrar_resumen_global_valor_pf.CurrentValues.Add(mostrar_resumen_global_pdv)
                listadoPPFields.Add(mostrar_resumen_global_valor_pf)

                ' Only the first Titulos row is checked: the flag turns off when there are no rows
                ' or that row's imagen is null.
                Dim mostrar_fotos_titulos As Boolean = True

                If dsEncabezado.Tables("Titulos").Rows.Count = 0 Then
                    mostrar_fotos_titulos = False
                ElseIf dsEncabezado.Tables("Titulos").Rows(0)("imagen") Is DBNull.Value Then
                    mostrar_fotos_titulos = False
                ElseIf dsEncabezado.Tables("Titulos").Rows(0)("imagen") Is Nothing Then
                    mostrar_fotos_titulos = False
                End If

                bc_uc_fields.ParameterFieldName = "bc_uc"
                ' The Boolean is passed as the string "True" or "False", not as a Boolean value.
                bc_uc_PDV.Value = CStr(mostrar_fotos_titulos)
                bc_uc_fields.CurrentValues.Add(bc_uc_PDV)
                listadoPPFields.Add(bc_uc_fields)

                mostrar_descuento_valor_pf.ParameterFieldName = "mostrar_descuento"
                mostrar_descuento_pdv.Value = gg_soloEnteros
                mostrar_descuento_valor_pf.CurrentValues.Add(mostrar_descuento_pdv)
                listadoPPFields.Add(mostrar_descuento_valor_pf)

                mostrarMSGsubcapitulos_valor_pf.ParameterFieldName = "mostrarMSGsubcapitulos"
                mostrarMSGsubcapitulos_pdv.Value = ShowHeaderOnAllPagesCheck.Checked
                mostrarMSGsubcapitulos_valor_pf.CurrentValues.Add(mostrarMSGsubcapitulos_pdv)
                listadoPPFields.Add(mostrarMSGsubcapitulos_valor_pf)

                separadorMiles_valor_pf.ParameterFieldName = "separadorMiles"
                ' The thousands separator value is a space followed by the item selected in
                ' TotalsSymbolComboBox.
                separadorMiles_pdv.Value = " " & TotalsSymbolComboBox.SelectedItem
                separadorMiles_valor_pf.CurrentValues.Add(separadorMiles_pdv)
                listadoPPFields.Add(separadorMiles_valor_pf)

                Dim separadorDecimalVALOR As String
                separadorDecimal_valor_pf.ParameterFieldName = "separadorDecimal"
                separadorDecimalVALOR = gg_separador_decimal
                separadorDecimal_pdv.Value = separadorDecimalVALOR
                separadorDecimal_valor_pf.CurrentValues.Add(separadorDecimal_pdv)
                listadoPPFields.Add(separadorDecimal_valor_pf)

                Dim codigo_tituloVALOR As String
                codigo_titulo_valor_pf.ParameterFieldName = "codigo_titulo"
                codigo_tituloVALOR = gg_separador_miles
                codigo_titulo_pdv.Value = codigo_tituloVALOR
                codigo_titulo_valor_pf.CurrentValues.Add(codigo_titulo_pdv)
                listadoPPFields.Add(codigo_titulo_valor_pf)

                PrintWorker.ReportProgress(70)
                ' Fonts are applied before SetDataSource, and the logon step runs after the data
                ' source is set.
                ApplyReportFonts(listadoOpciones)
                listadoOpciones.SetDataSource(dsEncabezado)

                ApplyLogonToReport(listadoOpciones)

                PrintWorker.ReportProgress(80)

                ' Parameters are handed to the viewer, not set on the report document.
                reporteListado.ReportViewer.ParameterFieldInfo = listadoPPFields
                reporteListado.ReportViewer.ReportSource = listadoOpciones
                reporteListado.ReportViewer.EnableToolTips = False
                PrintWorker.ReportProgress(100)

                DataLayer.DL_General.liberaMemoria()

                PrintProgressBar.Visible = False
                ' The window texts are translated only after the progress bar has been hidden.
                TranslateReportTexts(reporteListado, "D")
                reporteListado.g_tipo_Listado = "Listado simple"
                ' numListado is read from the first Obra row, which exists because of the earlier
                ' check.
                reporteListado.g_num_Listado = dsEncabezado.Tables("Obra").Rows(0).Item("numListado").ToString
                reporteListado.g_listadoPresupuestoSimple = listadoOpciones

                ' ShowDialog blocks until the viewer closes; only then are the viewer and the
                ' report disposed, in that order.
                reporteListado.ShowDialog()
                reporteListado.Dispose()
                listadoOpciones.Dispose()

                DataLayer.DL_General.liberaMemoria()

                ' These deletes run only after the viewer closes and only if no earlier step
                ' threw, since an exception jumps straight to the Catch block.
                CurrentCommand = New OleDb.OleDbCommand("DELETE FROM listado_comentarios WHERE numListado = " & _documentId, gg_cnLanneRix)
                CurrentCommand.ExecuteNonQuery()

                CurrentCommand = New OleDb.OleDbCommand("DELETE FROM listado_elem_OC WHERE numListado = " & _documentId, gg_cnLanneRix)
                CurrentCommand.ExecuteNonQuery()

                CurrentCommand = New OleDb.OleDbCommand("DELETE FROM listado_imagenes WHERE numListado = " & _documentId, gg_cnLanneRix)
                CurrentCommand.ExecuteNonQuery()

                CurrentCommand = New OleDb.OleDbCommand("DELETE FROM listado_elementos WHERE numListado = " & _documentId, gg_cnLanneRix)
                CurrentCommand.ExecuteNonQuery()

            Catch ex As Exception
                ' The log line joins a fixed tag, the failing method's name and the full exception
                ' text with tabs; the exception is not rethrown.
                DataLayer.DL_General.escribirFicheroLog("mostrarListado" & vbTab & ex.TargetSite.Name & vbTab & ex.ToString)
            End Try

        End Sub

    End Class
End Namespace
