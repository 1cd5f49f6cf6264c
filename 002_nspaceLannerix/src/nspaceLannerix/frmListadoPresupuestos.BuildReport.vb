' Builds the body rows of an HTML table, with Excel-style cell classes and mso-ignore hints, by
' appending to _reportBox.Text one row per Subfases_aux record of the current user, plus one
' Partidas_aux lookup per record. It also lets the user drag panelGenerarXML with the mouse and
' enables btnGenerarXML only while txtRuta2 names an existing folder. The three mouse handlers
' share _isLoaded, _isBusy and _dragStartX/_dragStartY, and they rely on the order press, move,
' release. Every report cell is concatenated straight onto the text box, so callers must write any
' table opening and closing markup around BuildReport.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Namespace nspaceLannerix
Partial Public Class frmListadoPresupuestos
    Inherits System.Windows.Forms.Form

#Region "Declaraciones" 

    ''' <summary>
    ''' Appends one &lt;TR&gt; per matching row and never clears _reportBox first, so repeated calls
    ''' accumulate rows. Titulo_Capitulo is repeated in the second cell of every row.
    ''' </summary>
    Private Sub BuildReport(ByVal datosCabecera As String, ByVal Titulo_Capitulo As String)
        Try
            ' The connection is shared application-wide, so it is opened only on demand and is not
            ' closed here.
            If AppGlobals.AppData.gg_cnLanneRix.State <> ConnectionState.Open Then
                AppGlobals.AppData.gg_cnLanneRix.Open()
            End If

            ' datosCabecera is spliced in verbatim ahead of the user filter, so it must be a
            ' complete boolean condition; for example "Cod_Presupuesto=5" yields "WHERE
            ' Cod_Presupuesto=5 AND Id_Usuario_aux=" plus the user id.
            Dim AdaptadorSubfases As New OleDbDataAdapter("SELECT * FROM Subfases_aux WHERE " & datosCabecera & " AND Id_Usuario_aux=" & AppGlobals.AppData.gg_id_usuario, AppGlobals.AppData.gg_cnLanneRix)
            Dim ConjuntoDatosSubfases As New DataSet
            AdaptadorSubfases.Fill(ConjuntoDatosSubfases, "Subfases_aux")
            ' contador is the zero-based row index, and the displayed number is contador + 1.
            Dim contador As Integer = 0
            ' Holds the 1-based number of the most recent header row (Nivel 0, Orden 0), which
            ' later child rows print as their parent reference; it stays 0 until a header is seen.
            Dim contador_Acumulativo As Integer = 0

            While contador < ConjuntoDatosSubfases.Tables("Subfases_aux").Rows.Count
                Dim fila_Subfases As DataRow = ConjuntoDatosSubfases.Tables("Subfases_aux").Rows(contador)
                _reportBox.Text = _reportBox.Text & "<TR>"
                _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl63"">" & (contador + 1) & "</TD>"

                ' In VB, comparing a String with Nothing is also true for "", so both null and
                ' empty titles take the empty-cell branch.
                If Titulo_Capitulo = Nothing Then
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""3"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""3"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'>" & Titulo_Capitulo & "</TD>"
                End If

                _reportBox.Text = _reportBox.Text & "<TD colspan=""8"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'> </TD>"

                ' Nombre_Capitulo is shown only when capitulo is present; otherwise both cells
                ' stay blank.
                If Not fila_Subfases("capitulo") Is DBNull.Value Then
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""3"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'>" & fila_Subfases("capitulo") & " </TD>"
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""3"" rowspan=""1"" class=""xl64"" style='mso-ignore:colspan'>" & fila_Subfases("Nombre_Capitulo") & " </TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""3"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""3"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                End If

                If Not fila_Subfases("Subcapitulo") Is DBNull.Value Then
                    ' The late-bound comparison with Nothing treats an empty string as Nothing, so
                    ' null and empty Subcapitulo both produce the same empty cell.
                    If fila_Subfases("Subcapitulo") <> Nothing Then
                        _reportBox.Text = _reportBox.Text & "<TD colspan=""4"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'>" & fila_Subfases("Subcapitulo") & "</TD>"
                    Else
                        _reportBox.Text = _reportBox.Text & "<TD colspan=""4"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                    End If
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""4"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                End If

                If Not fila_Subfases("Apartado") Is DBNull.Value Then
                    If fila_Subfases("Apartado") = Nothing Then
                        _reportBox.Text = _reportBox.Text & "<TD colspan=""4"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                    Else
                        _reportBox.Text = _reportBox.Text & "<TD colspan=""4"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'>" & fila_Subfases("Apartado") & "</TD>"
                    End If
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""4"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                End If

                _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'> </TD>"

                If Not fila_Subfases("Cantidad") Is DBNull.Value Then
                    ' Math.Round uses banker's rounding by default, so 2.125 becomes 2.12, not
                    ' 2.13; the number is then written with the current culture's decimal
                    ' separator.
                    Dim Cantidad As Double = CDbl(fila_Subfases("Cantidad"))
                    Cantidad = Math.Round(Cantidad, 2)
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'>" & Cantidad & "</TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                End If

                If Not fila_Subfases("Concepto") Is DBNull.Value Then
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""3"" rowspan=""1"" class=""xl68"" style='mso-ignore:colspan'>" & fila_Subfases("Concepto") & "</TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""3"" rowspan=""1"" class=""xl68"" style='mso-ignore:colspan'></TD>"
                End If

                ' Declared outside the If so the net-amount step below can reuse the rounded
                ' discount.
                Dim Importe_Descuento As Double = 0
                If Not fila_Subfases("Precio") Is DBNull.Value And Not fila_Subfases("Descuento") Is DBNull.Value Then
                    ' Discount is a percentage of the price: Precio 80 and Descuento 15 give 80 *
                    ' 15 / 100 = 12.
                    Importe_Descuento = fila_Subfases("Precio") * fila_Subfases("Descuento") / 100
                    Importe_Descuento = Math.Round(Importe_Descuento, 2)
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl68"" style='mso-ignore:colspan'>" & Importe_Descuento & "</TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl68"" style='mso-ignore:colspan'></TD>"
                End If

                ' Same condition as the discount cell, so the discount and net cells are either
                ' both filled or both blank.
                If Not fila_Subfases("Precio") Is DBNull.Value And Not fila_Subfases("Descuento") Is DBNull.Value Then
                    ' Net is computed from the already rounded discount: 80 - 12 = 68.
                    Dim Importe_Neto As Double = fila_Subfases("Precio") - Importe_Descuento
                    Importe_Neto = Math.Round(Importe_Neto, 2)
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl68"" style='mso-ignore:colspan'>" & Importe_Neto & "</TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl68"" style='mso-ignore:colspan'></TD>"
                End If

                ' Only the cell style differs: xl101 marks finished rows and xl107 the rest, and
                ' neither cell carries text.
                If fila_Subfases("terminado") = True Then
                    _reportBox.Text = _reportBox.Text & "<TD class=""xl101"" style='mso-ignore:colspan;border-left:none' colspan=""8""></TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD class=""xl107"" style='mso-ignore:colspan;border-left:none' colspan=""8""></TD>"
                End If

                ' Three outcomes: null gives an empty cell, empty text gives a cell with one
                ' space, and any other text gives a "*" marker in xl64; the observation text
                ' itself is never printed.
                If fila_Subfases("Observaciones") Is DBNull.Value Then
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl63""></TD>"
                ElseIf fila_Subfases("Observaciones") = Nothing Then
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl63""> </TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl64"">*</TD>"
                End If

                ' AndAlso stops at a null Nivel before the numeric comparisons. A header row at
                ' index 3 gets the highlighted xl64 cell and sets contador_Acumulativo to 4.
                If Not fila_Subfases("Nivel") Is DBNull.Value AndAlso fila_Subfases("Nivel") = 0 AndAlso fila_Subfases("Orden") = 0 Then
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl64""> </TD>"
                    contador_Acumulativo = contador + 1
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl63""> </TD>"
                End If

                If Not fila_Subfases("Nivel") Is DBNull.Value Then
                    ' Rows with a non-empty Padre and a non-zero Orden print the last header's
                    ' number; in the example above, such rows print 4. Because this uses And,
                    ' Padre and Orden are both evaluated.
                    If fila_Subfases("Padre") <> Nothing And fila_Subfases("Orden") <> 0 Then
                        _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl63"">" & contador_Acumulativo & "</TD>"
                    Else
                        _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl63""></TD>"
                    End If
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl63""></TD>"
                End If

                If Not fila_Subfases("Subconceptos") Is DBNull.Value Then
                    _reportBox.Text = _reportBox.Text & "<TD class=""xl101"" style='mso-ignore:colspan;border-left:none' colspan=""8"">" & fila_Subfases("Subconceptos") & "</TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD class=""xl101"" style='mso-ignore:colspan;border-left:none' colspan=""8""></TD>"
                End If

                ' Implicit conversion of Cod_Partida to Integer; each subfase row triggers its own
                ' Partidas_aux query, so N rows cost N extra queries.
                Dim Partidas_Acumulativo_param As Integer = fila_Subfases("Cod_Partida")

                Dim Conjunto_Partidas_Acumulativo As New OleDbDataAdapter("SELECT * FROM Partidas_aux WHERE Cod_Partida_aux= " & Partidas_Acumulativo_param, AppGlobals.AppData.gg_cnLanneRix)
                Dim Conjunto_Datos_Partidas_Acumulativo As New DataSet
                Conjunto_Partidas_Acumulativo.Fill(Conjunto_Datos_Partidas_Acumulativo, "Partidas_aux")

                ' The leading xl96 cell appears only when partidas match. One cell per match
                ' follows, so the number of cells in a row grows with the match count.
                If Conjunto_Datos_Partidas_Acumulativo.Tables("Partidas_aux").Rows.Count > 0 Then
                    _reportBox.Text = _reportBox.Text & "<TD class=""xl96"" style='mso-ignore:colspan;border-left:none'></TD>"
                End If

                For Each fila_Partidas_Acumulativo As DataRow In Conjunto_Datos_Partidas_Acumulativo.Tables("Partidas_aux").Rows
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""1"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'>" & fila_Partidas_Acumulativo("Codigo") & " " & fila_Partidas_Acumulativo("Descripcion") & "</TD>"
                Next

                ' The two branches differ only by a space inside the cell.
                If Conjunto_Datos_Partidas_Acumulativo.Tables("Partidas_aux").Rows.Count > 0 Then
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'> </TD>"
                End If

                ' The dimensions are shown only when all three are present, formatted as "Largo x
                ' Ancho x Alto", for example "2 x 3 x 1".
                If Not fila_Subfases("Largo") Is DBNull.Value And Not fila_Subfases("Ancho") Is DBNull.Value And Not fila_Subfases("Alto") Is DBNull.Value Then
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'>" & fila_Subfases("Largo") & " x " & fila_Subfases("Ancho") & " x " & fila_Subfases("Alto") & "</TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                End If

                If Not fila_Subfases("unidad") Is DBNull.Value Then
                    Dim Unidad As String = CStr(fila_Subfases("unidad"))
                    ' The unit is cut at its first underscore and upper-cased, so "m2_superficie"
                    ' shows "M2". Medicion appears only as the tooltip (title) of the following
                    ' empty cell, and Chr(34) closes that attribute's quote.
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'>" & Unidad.Split("_")(0).ToUpper() & "</TD><TD colspan=""2"" rowspan=""1"" class=""xl63"" title=""" & fila_Subfases("Medicion") & Chr(34) & " style='mso-ignore:colspan'></TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD><TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                End If

                If Not fila_Subfases("Formula") Is DBNull.Value Then
                    ' Like Medicion, the formula appears only as a tooltip on an empty cell.
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" title=""" & fila_Subfases("Formula") & Chr(34) & " style='mso-ignore:colspan'></TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl63"" style='mso-ignore:colspan'></TD>"
                End If

                If Not fila_Subfases("Total") Is DBNull.Value Then
                    ' Total is printed as stored, without the rounding applied to Cantidad and the
                    ' amounts.
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl68"" style='mso-ignore:colspan'>" & fila_Subfases("Total") & "</TD>"
                Else
                    _reportBox.Text = _reportBox.Text & "<TD colspan=""2"" rowspan=""1"" class=""xl68"" style='mso-ignore:colspan'></TD>"
                End If

                _reportBox.Text = _reportBox.Text & "</TR>"

                contador += 1
            End While

        Catch ex As Exception
            ' Any failure ends the loop. Rows already appended stay in _reportBox.Text, and the
            ' last one may lack its closing </TR>.
            DataLayer.DL_General.escribirFicheroLog(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Desplazar Panel"

    ' Metodos para mover el panel

    Private Sub HandlePanelMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Marks the mouse button as held; the drag start is captured on the first move, not here.
        _isLoaded = True
    End Sub

    Private Sub HandlePanelMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Clearing both flags makes the next press capture a fresh grab point.
        _isLoaded = False
        _isBusy = False
    End Sub

    Private Sub HandlePanelMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Moves happen only while the button is held after a press on the panel.
        If _isLoaded Then
            If _isBusy Then
                ' e.X/e.Y are relative to the panel, so adding the offset from the grab point
                ' keeps that point under the cursor. A grab at (10,5) with the panel at (100,50)
                ' and the cursor moved to (14,5) puts the panel at (104,50).
                panelGenerarXML.Location = New Point(e.X + panelGenerarXML.Location.X - _dragStartX, e.Y + panelGenerarXML.Location.Y - _dragStartY)
            Else
                ' The first move after a press records the grab point and does not move the panel.
                _isBusy = True
                _dragStartX = e.X
                _dragStartY = e.Y
            End If
        End If
    End Sub

#End Region

#Region " Controles DropDown"

    Private Sub UpdateEnabledByPath(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The text is trimmed before the check. Directory.Exists returns False for empty or
        ' malformed paths instead of throwing, so those leave the button disabled.
        If Not System.IO.Directory.Exists(txtRuta2.Text.Trim) Then
            btnGenerarXML.Enabled = False
        Else
            btnGenerarXML.Enabled = True
        End If
    End Sub

#End Region

End Class
End Namespace
