' Recalculates a budget's totals when the user edits either a flat discount amount or a global
' discount percentage, shows the results in the form's text boxes and writes them over the shared
' OleDb connection. Both paths run the same pipeline: take the undiscounted total from NotesBox,
' apply the discount, add the CodeBox percentage, subtract the rounded InputBox amount, validate
' the result, then store rounded values in form fields and refresh the boxes. The percentage path
' also re-prices the rows of partidas_aux, looking some of them up in a catalog database. Each
' handler clears the other's box with that box's handler detached, so one edit never triggers the
' other recalculation and the two discounts are mutually exclusive. Errors are written to the log
' file and not rethrown.
Imports System.Data.OleDb
Imports System.IO

Imports CrystalDecisions.CrystalReports.Engine
Imports ICSharpCode.SharpZipLib
Imports System.Math
Imports System.Resources

Imports System.Data.SqlClient

Imports App.Text


Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form


    ''' <summary>
    ''' Handles edits of DiscountAmountTextBox, whose value is an absolute amount subtracted from
    ''' the total; dto_temp is left at its default of 0, so DiscountPercent, gg_dto and
    ''' PreviousDiscount all become 0 on this path.
    ''' </summary>
    Private Sub txt_dto_importe_global_TextChanged(ByVal sender As Object, ByVal e As EventArgs)

        Dim importe_sin_dto_total As Double = 0
        Dim importe_con_dto_sin_pem_total As Double = 0
        Dim importe_con_dto_con_pem_total As Double = 0
        Dim pem_temp As Double = 0
        Dim dto_temp As Double

        Dim importe_sin_dto As Double = 0
        Dim importe_con_dto_sin_pem As Double = 0
        Dim pem_importe_global As Double
        Dim pem_importe_global_decimales_reales As Double = 0

        Try


            ' Without a number in NotesBox there is no total to work from, so the discount is
            ' emptied and the handler leaves; detaching around the assignment keeps the Text
            ' change from re-entering this handler.
            If Not IsNumeric(NotesBox.Text.Trim) Then
                RemoveHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                DiscountAmountTextBox.Text = ""
                AddHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                Exit Sub
            End If

            ' A non-numeric discount is emptied but the calculation continues, and the empty text
            ' then falls into the no-discount branch below.
            If Not IsNumeric(DiscountAmountTextBox.Text.Trim) Then
                RemoveHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                DiscountAmountTextBox.Text = ""
                AddHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
            End If

            ' The implicit String-to-Double conversion relies on the IsNumeric check on NotesBox
            ' above.
            importe_sin_dto_total = NotesBox.Text


            If DiscountAmountTextBox.Text.Trim.Length = 0 Then

                importe_con_dto_sin_pem_total = importe_sin_dto_total

                pem_temp = 0

            ElseIf IsNumeric(DiscountAmountTextBox.Text) Then


                ' Example: total 1000 and amount 150 give 850 before the CodeBox percentage.
                pem_temp = DataLayer.DL_General.cambioSeparadorDec(DiscountAmountTextBox.Text)
                importe_con_dto_sin_pem_total = importe_sin_dto_total - pem_temp

            Else
                importe_con_dto_sin_pem_total = importe_sin_dto_total
                pem_temp = 0
            End If

            DiscountPercent = dto_temp

            SharedState.gg_dto = dto_temp


            ' CodeBox holds a percentage added on top of the discounted total; empty or
            ' non-numeric text adds nothing.
            If CodeBox.Text.Trim.Length = 0 Then
                pem_importe_global = 0
                importe_con_dto_con_pem_total = importe_con_dto_sin_pem_total
            ElseIf IsNumeric(CodeBox.Text) Then
                pem_importe_global = DataLayer.DL_General.cambioSeparadorDec(CodeBox.Text)
                ' Example: 850 with CodeBox 10 gives 850 + 85 = 935.
                importe_con_dto_con_pem_total = importe_con_dto_sin_pem_total + importe_con_dto_sin_pem_total * (pem_importe_global / 100)
            Else
                pem_importe_global = 0
                importe_con_dto_con_pem_total = importe_con_dto_sin_pem_total
            End If


            ' The InputBox amount, rounded to gg_decimales_importes decimals, is subtracted from
            ' the final total; with 935 and 200 diferencia is 735.
            pem_importe_global_decimales_reales = CDbl(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(InputBox.Text, SharedState.gg_decimales_importes)))

            Dim diferencia As Double = importe_con_dto_con_pem_total - pem_importe_global_decimales_reales


            ' An InputBox amount larger than the total is refused with message mi001; the discount
            ' is cleared and neither the database nor the other boxes are touched.
            If diferencia < 0 AndAlso pem_importe_global_decimales_reales > 0 Then
                DataLayer.DL_General.Msg("", "", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Alerta, DataLayer.DL_General.tipoMsg.msgGeneral, "mi001", 0, True)
                RemoveHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                DiscountAmountTextBox.Text = ""
                AddHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                Exit Sub
            End If
            ' Also refuses the input when adding the amount back does not reproduce the total
            ' exactly, which Double arithmetic can cause.
            If diferencia + pem_importe_global_decimales_reales <> importe_con_dto_con_pem_total Then
                DataLayer.DL_General.Msg("", "", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Alerta, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)

                RemoveHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                DiscountAmountTextBox.Text = ""
                AddHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                Exit Sub
            End If

            ' PreviousDiscount is the value the percentage path compares against and reverts to.
            PreviousDiscount = dto_temp

            OutputBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(diferencia), SharedState.gg_decimales_importes))


            ' These fields keep the rounded values that both the UPDATE and the refreshed boxes
            ' use; BaseAmount2 is the total after the CodeBox percentage.
            BaseAmount = DataLayer.DL_General.redondeo(CDec(importe_sin_dto_total), SharedState.gg_decimales_importes)
            DiscountedAmount = DataLayer.DL_General.redondeo(CDec(importe_con_dto_sin_pem_total), SharedState.gg_decimales_importes)
            BaseAmount2 = DataLayer.DL_General.redondeo(CDec(importe_con_dto_con_pem_total), SharedState.gg_decimales_importes)

            DiscountPercent = dto_temp
            ' RoundedTotal receives the CodeBox percentage itself, not an amount.
            RoundedTotal = pem_importe_global

            ' The shared connection is opened on demand and left open for later calls.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                SharedState.gg_cnLanneRix.Open()
            End If

            ' Values are concatenated into the command text; the target row is chosen by
            ' g_id_presupuesto.
            SharedState.CurrentCommand = New OleDbCommand("UPDATE " & pem_temp &
                                     "" & RoundedTotal &
                                     "" & BaseAmount &
                                     "" & DiscountedAmount &
                                     "', [importe_con_pem] ='" &
                                     BaseAmount2 & "" & g_id_presupuesto, SharedState.gg_cnLanneRix)
            SharedState.CurrentCommand.ExecuteNonQuery()


            ' ValueBox is reset to 0 with its handler detached, so the percentage recalculation
            ' does not run on top of the flat discount.
            RemoveHandler ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged
            ValueBox.Text = 0
            AddHandler ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged

            ' NotesBox gets the rounded total back, and it is the input of the next recalculation.
            NotesBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(BaseAmount), SharedState.gg_decimales_importes))
            ' PathBox and EmailBox both show the discounted amount before the CodeBox percentage.
            PathBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(DiscountedAmount), SharedState.gg_decimales_importes))
            EmailBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(DiscountedAmount), SharedState.gg_decimales_importes))
            AmountBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(BaseAmount2), SharedState.gg_decimales_importes))
            AjustarColumnas(DiscountPercent)


        Catch ex As Exception
            ' Failures are only logged, so boxes or the database may be left partly updated.
            DataLayer.DL_General.escribirFicheroLog("" & ex.TargetSite.Name & "" & ex.ToString)
        End Try


    End Sub


    ''' <summary>
    ''' Handles ValueBox edits: the flat amount is cleared first with its handler detached, then the
    ''' totals are recalculated; -1 is passed as id_grupo, and False keeps the discount box from
    ''' being rewritten at the end.
    ''' </summary>
    Friend Sub txt_pem_importe_global_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try

            RemoveHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
            DiscountAmountTextBox.Text = ""
            AddHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
            Recalcular_Totales_y_Precios_Partidas(-1, False)
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("" & ex.TargetSite.Name & "" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the ValueBox percentage to the total, writes the budget totals and then re-prices
    ''' the partidas_aux rows with the same percentage; id_grupo is only concatenated into the first
    ''' UPDATE.
    ''' </summary>
    Private Sub Recalcular_Totales_y_Precios_Partidas(ByVal id_grupo As Integer, Optional ByVal Mostrar_Excepciones As Boolean = True)

        Dim importe_sin_dto_total As Double = 0
        Dim importe_con_dto_sin_pem_total As Double = 0
        Dim importe_con_dto_con_pem_total As Double = 0
        Dim pem_temp As Double = 0
        Dim dto_temp As Double

        Dim importe_sin_dto As Double = 0
        Dim importe_con_dto_sin_pem As Double = 0
        Dim pem_importe_global As Double
        Dim pem_importe_global_decimales_reales As Double = 0

        Dim id_partida As Integer
        Dim codigo_aipc As Object
        Dim codigo_aipc_coinciden As String

        Try
            ' With g_id_presupuesto at -1 nothing is computed or written.
            If g_id_presupuesto = -1 Then Exit Sub

            ' Clearing a non-numeric entry turns it into no discount below.
            If Not IsNumeric(ValueBox.Text.Trim) Then
                ValueBox.Text = ""
            End If

            ' An unchanged percentage skips everything, including all database writes; VB converts
            ' the text to Double to compare with PreviousDiscount.
            If ValueBox.Text.Trim.Length > 0 AndAlso PreviousDiscount = ValueBox.Text Then
                Exit Sub
            End If

            ' Percentages outside 0 to 100 are refused by restoring the last accepted value.
            If ValueBox.Text.Trim.Length > 0 AndAlso ((CDbl(ValueBox.Text.Trim) > 100) Or (CDbl(ValueBox.Text.Trim) < 0)) Then
                ValueBox.Text = DataLayer.DL_General.soloEnteros(PreviousDiscount)
                Exit Sub
            End If

            ' A negative final total in AmountBox also restores the last accepted percentage.
            If DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(AmountBox.Text), SharedState.gg_decimales_importes)) < 0 Then
                ValueBox.Text = DataLayer.DL_General.soloEnteros(PreviousDiscount)
                Exit Sub
            End If

            importe_sin_dto_total = NotesBox.Text

            If ValueBox.Text.Trim.Length = 0 Then
                dto_temp = 0
                importe_con_dto_sin_pem_total = importe_sin_dto_total
                ' pem_temp stays 0 in every branch here, so the flat amount takes no part in this
                ' path.
                pem_temp = 0
            ElseIf IsNumeric(ValueBox.Text) Then
                dto_temp = DataLayer.DL_General.cambioSeparadorDec(ValueBox.Text)
                ' Example: 1000 with 10 gives 1000 - 100 = 900.
                importe_con_dto_sin_pem_total = importe_sin_dto_total - importe_sin_dto_total * (dto_temp / 100)
                pem_temp = 0
            Else
                dto_temp = 0
                importe_con_dto_sin_pem_total = importe_sin_dto_total
                pem_temp = 0
            End If

            DiscountPercent = dto_temp

            SharedState.gg_dto = dto_temp


            If CodeBox.Text.Trim.Length = 0 Then
                importe_con_dto_con_pem_total = importe_con_dto_sin_pem_total
                pem_importe_global = 0
            ElseIf IsNumeric(CodeBox.Text) Then
                pem_importe_global = DataLayer.DL_General.cambioSeparadorDec(CodeBox.Text)
                ' Example: 900 with CodeBox 5 gives 900 + 45 = 945.
                importe_con_dto_con_pem_total = importe_con_dto_sin_pem_total + importe_con_dto_sin_pem_total * (pem_importe_global / 100)
            Else
                importe_con_dto_con_pem_total = importe_con_dto_sin_pem_total
                pem_importe_global = 0
            End If


            pem_importe_global_decimales_reales = CDbl(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(InputBox.Text, SharedState.gg_decimales_importes)))

            Dim diferencia As Double = importe_con_dto_con_pem_total - pem_importe_global_decimales_reales

            ' Same two checks as the flat-amount handler, but a refusal restores ValueBox to
            ' PreviousDiscount instead of clearing a box.
            If diferencia < 0 AndAlso pem_importe_global_decimales_reales > 0 Then
                DataLayer.DL_General.Msg("", "", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Alerta, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                ValueBox.Text = DataLayer.DL_General.soloEnteros(PreviousDiscount)
                Exit Sub
            End If

            If diferencia + pem_importe_global_decimales_reales <> importe_con_dto_con_pem_total Then
                DataLayer.DL_General.Msg("", "", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Alerta, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                ValueBox.Text = DataLayer.DL_General.soloEnteros(PreviousDiscount)
                Exit Sub
            End If

            ' The percentage counts as accepted only after both checks pass.
            PreviousDiscount = dto_temp

            OutputBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(diferencia), SharedState.gg_decimales_importes))


            BaseAmount = DataLayer.DL_General.redondeo(CDec(importe_sin_dto_total), SharedState.gg_decimales_importes)
            DiscountedAmount = DataLayer.DL_General.redondeo(CDec(importe_con_dto_sin_pem_total), SharedState.gg_decimales_importes)
            BaseAmount2 = DataLayer.DL_General.redondeo(CDec(importe_con_dto_con_pem_total), SharedState.gg_decimales_importes)

            DiscountPercent = dto_temp

            RoundedTotal = pem_importe_global

            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                SharedState.gg_cnLanneRix.Open()
            End If
            SharedState.CurrentCommand = New OleDbCommand("UPDATE " & id_grupo &
                                     "" & DiscountPercent &
                                     "" & RoundedTotal &
                                     "" & BaseAmount &
                                     "" & DiscountedAmount &
                                     "', [importe_con_pem] ='" & BaseAmount2 &
                                     "" & pem_temp &
                                     "" & g_id_presupuesto, SharedState.gg_cnLanneRix)
            SharedState.CurrentCommand.ExecuteNonQuery()


            'h'Sólo actualizamos las partidas que se ven afectadas por el administrador actual
            'h'Lo hacemos desde 'partidas_aux' sin ‘considerar los capítulos en donde 'partidas_aux'.id_capitulo=0
            Dim ds As New DataSet

            SharedState.gg_ad = New OleDbDataAdapter("SELECT * FROM partidas_aux WHERE id_presupuesto=" & g_id_presupuesto & " AND id_capitulo<>0", SharedState.gg_cnLanneRix)
            SharedState.gg_ad.Fill(ds, "partidas")

            ' Rows of capitulos, presupuestos and preciosOriginales are read at the same index i
            ' as partidas, so each table must line up row for row with it.
            For i = 0 To ds.Tables("partidas").Rows.Count - 1
                ' Rows whose decoracion is DBNull are skipped entirely.
                If Not ds.Tables("capitulos").Rows(i)("decoracion") Is DBNull.Value Then
                    ' Repriced directly when tipo_partida is 0, when suma_adm_cap_aux is 1 and
                    ' id_admin is 0, or when id_grupo is 2; example: importe_sinDto 200 at 10
                    ' percent writes 180 to the row with that id_aux.
                    If (ds.Tables("partidas").Rows(i)("tipo_partida") = 0 Or (ds.Tables("capitulos").Rows(i)("suma_adm_cap_aux") = 1 And ds.Tables("partidas").Rows(i)("id_admin") = 0)) Or ds.Tables("partidas").Rows(i)("id_grupo") = 2 Then
                        importe_sin_dto = CDbl(ds.Tables("presupuestos").Rows(i)("importe_sinDto"))
                        importe_sin_dto = importe_sin_dto
                        importe_con_dto_sin_pem = importe_sin_dto - importe_sin_dto * (DiscountPercent / 100)
                        importe_con_dto_sin_pem = importe_con_dto_sin_pem
                        id_partida = CInt(ds.Tables("partidas").Rows(i)("id_aux"))
                        SharedState.CurrentCommand = New OleDbCommand("UPDATE partidas_aux SET dto ='" & DiscountPercent & "', importe_sin_dto ='" & importe_con_dto_sin_pem & "" & g_id_presupuesto & "' WHERE id_aux =" & id_partida, SharedState.gg_cnLanneRix)
                        SharedState.CurrentCommand.ExecuteNonQuery()
                    ElseIf ds.Tables("capitulos").Rows(i)("suma_adm_cap_aux") = 1 And ds.Tables("partidas").Rows(i)("id_admin") <> 0 Then
                        codigo_aipc = DataLayer.DL_General.codComposicion(ds.Tables("partidas").Rows(i)("codigo_aux"), g_id_presupuesto)
                        ' When codComposicion returns Nothing the row is left unchanged.
                        If Not codigo_aipc Is Nothing Then

                            codigo_aipc_coinciden = ds.Tables("capitulos").Rows(i)("codigo_aux")
                            Dim ruta_gscp As String = ""
                            Dim dir As New DirectoryInfo(SharedState.gg_rutaCatalogosLanneRix)
                            ' Catalog files are searched in gg_rutaCatalogosLanneRix by the
                            ' lowercased chapter code followed by "_" and ending in .gscp.
                            Dim archivosGscp() As FileInfo = dir.GetFiles(codigo_aipc_coinciden.Trim.ToLower & "_*.gscp")

                            Dim NomArchivo As String() = Nothing
                            Dim nom_banco As String = String.Empty
                            Dim nom_banco_1 As String = String.Empty

                            For Each archivoGscp As FileInfo In archivosGscp
                                NomArchivo = archivoGscp.Name.Split(CChar("_"))
                                ' Only names that split into exactly three parts on "_" count;
                                ' when several match, the last one enumerated wins.
                                If NomArchivo.Length = 3 Then
                                    ruta_gscp = NomArchivo(0).Trim & "_" & NomArchivo(1).Trim & "_" & NomArchivo(2).Trim
                                End If
                            Next

                            ' With no matching file, gg_cnCatalogo keeps the connection it already
                            ' held.
                            If ruta_gscp <> "" Then SharedState.gg_cnCatalogo = DataLayer.DL_General.Conexion(ruta_gscp, False)

                            If SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then SharedState.gg_cnCatalogo.Open()
                            SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()

                            SharedState.CurrentCommand.CommandText = "" & codigo_aipc & ""

                            ' ExecuteScalar returns Nothing when the query yields no row.
                            Dim vdf_vtp As Object = SharedState.CurrentCommand.ExecuteScalar()

                            ' The catalog connection is closed right after its single query.
                            SharedState.gg_cnCatalogo.Close()
                            ' Only when the catalog has no value is the row repriced from
                            ' preciosOriginales precio with the same percentage formula; otherwise
                            ' it stays as it is.
                            If vdf_vtp Is Nothing Then

                                importe_sin_dto = CDbl(ds.Tables("preciosOriginales").Rows(i)("precio"))
                                importe_sin_dto = importe_sin_dto
                                importe_con_dto_sin_pem = importe_sin_dto - importe_sin_dto * (DiscountPercent / 100)
                                importe_con_dto_sin_pem = importe_con_dto_sin_pem
                                id_partida = CInt(ds.Tables("presupuestos").Rows(i)("id_aux"))
                                SharedState.CurrentCommand = New OleDbCommand("UPDATE " & DiscountPercent &
                                                         "" & importe_con_dto_sin_pem &
                                                         "', [precio] ='" & g_id_presupuesto & "' WHERE " & id_partida, SharedState.gg_cnLanneRix)
                                SharedState.CurrentCommand.ExecuteNonQuery()
                            End If
                        End If
                    End If
                End If
            Next

            ' Boxes are refreshed from the rounded fields, as in the flat-amount handler.
            NotesBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(BaseAmount), SharedState.gg_decimales_importes))
            PathBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(DiscountedAmount), SharedState.gg_decimales_importes))
            EmailBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(DiscountedAmount), SharedState.gg_decimales_importes))
            AmountBox.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(BaseAmount2), SharedState.gg_decimales_importes))

            ' When True, the discount box shows pem_temp, which is always 0 here; the ValueBox
            ' handler passes False, leaving the box as it cleared it.
            If Mostrar_Excepciones Then
                RemoveHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                DiscountAmountTextBox.Text = pem_temp
                AddHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
            End If

            ' AjustarColumnas receives the percentage just accepted.
            AjustarColumnas(DiscountPercent)


        Catch ex As Exception
            ' An error inside the row loop leaves the UPDATEs already run in place; it is only
            ' logged.
            DataLayer.DL_General.escribirFicheroLog("" & ex.TargetSite.Name & "" & ex.ToString)
        End Try

    End Sub


End Class
End Namespace
