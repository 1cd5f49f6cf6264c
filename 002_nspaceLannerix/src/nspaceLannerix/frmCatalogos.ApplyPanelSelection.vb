' Partial frmCatalogos logic that writes the finish and position choices made in a
' ucPanelInfoElemento back onto the matching selected line in gg_dsLineasDetalle, reprices it and
' refreshes the budget view. ApplyPanelSelection reads the panel's PanelAcabadoSel controls,
' rebuilds the style, finish and position strings, works out which dimension changes still count,
' and passes the prices through DL_General.aplicaParametros before regrouping and reloading.
' RebuildPositionRows takes the opposite path: it rebuilds style strings from the item lists (via
' ShiftPositions), rewrites or splits catalog rows, runs two database commands and reloads the
' budget. Both methods read and update the shared globals g_posiciones, g_ref, g_res and
' g_fabricante_catalogo, so each call sees what the previous one left.
#Region "Imports"

Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

#End Region
Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

#Region "Declaraciones"

    ''' <summary>
    ''' Control reference handed to gg_frm_lannerix.LoadBudget whenever either method reloads the
    ''' budget after changing lines.
    ''' </summary>
    Public g_control As Object

#End Region


#Region "Métodos privados"

    ''' <summary>
    ''' Only acts when exactly one original line (ORIGLINEA = True) matches the current
    ''' manufacturer, ref, res and positions, and only when the panel's positions differ from
    ''' g_posiciones. Any exception is written to the log file and the method returns without
    ''' rethrowing.
    ''' </summary>
    Private Sub ApplyPanelSelection(ByVal p_ucPanel As ucPanelInfoElemento)
        Dim fil() As DataRow
        Dim acabados As String = "+ "
        Dim style As String = "99NN"
        Dim changeImagenes As String = "S"
        Dim l_posiciones As String = ""

        Dim cambiadoLargo As Boolean
        Dim cambiadoAlto As Boolean
        Dim cambiadoFondo As Boolean

        Dim anyadido As Boolean

        Dim precio As Double
        Dim PrecFab As Double
        Dim precio_orig As Double
        Dim p_fab As String
        Dim cod_art As String

        Dim res As String
        Dim ref As String

        Dim codprov As String
        Dim codgen As String
        Dim costes As String

        Dim prc_ori As Double
        Dim prc As Double
        Dim prc_c As Double
        Dim prc_desc As Double

        Dim ptj_desc As Double


        Try
            Dim tabla As DataTable

            tabla = gg_dsLineasDetalle.Tables(TABLA_LINEAS_SELECCIONADAS)
            ' The filter is built from the current global selection values, so g_posiciones must
            ' still hold the positions stored on the line for the row to be found.
            fil = tabla.Select("fabricante = '" & g_fabricante_catalogo & "' AND ref = '" & g_ref & "' AND res = '" & g_res & "' AND posiciones = '" & g_posiciones & "' AND ORIGLINEA = True")
            If fil.Length = 1 Then ' solo actualizo si hay una unica línea.
                ' recupero el estilo y posiciones para tratamientos
                Dim idLin As Integer = 0
                ' Each PanelAcabadoSel adds one tab-separated entry to style and acabados and one
                ' "index + zero-based position," pair to l_posiciones. Subtraction binds tighter
                ' than &, so two panels with m_posicion 3 and 1 give "02,10,".
                For Each ctl As Control In p_ucPanel.flPanelAcabadosSel.Controls
                    style &= CType(ctl, PanelAcabadoSel).lblAcabado.Text & vbTab
                    acabados &= CType(ctl, PanelAcabadoSel).m_posicion_opcion & vbTab
                    l_posiciones &= idLin & "" & CType(ctl, PanelAcabadoSel).m_posicion - 1 & ","
                    idLin += 1
                Next
                ' Trim removes only whitespace, so the trailing comma after the last pair is kept.
                l_posiciones = l_posiciones.Trim
                If g_posiciones <> l_posiciones Then
                    ' Drops the final separator left by the loop when style ends with TABULADOR,
                    ' before the string is stored as the style id.
                    If style.Length > 0 AndAlso (style.LastIndexOf(TABULADOR) + 1) = style.Length Then
                        style = style.Substring(0, style.Length - 1).Trim
                    End If

                    ref = fil(0)(4)

                    fil(0)(IDX_STYLE) = acabados.Trim
                    fil(0)(IDX_IDESTILO) = style
                    fil(0)(IDX_POSICIONES1) = l_posiciones

                    ' Each dimension that differs from its original value marks the line as
                    ' changed, and anyadido records that at least one changed.
                    If g_largo <> g_origlargo Then
                        cambiadoLargo = True
                        anyadido = True
                    End If

                    If g_alto <> g_origalto Then
                        cambiadoAlto = True
                        anyadido = True
                    End If

                    If g_fondo <> g_origfondo Then
                        cambiadoFondo = True
                        anyadido = True
                    End If

                    ' Rows with treatments keep a dimension change only when the treatment type
                    ' does not contain that dimension's translated text (T1 for length, T5 for
                    ' height, T9 for depth). If every flag is cleared, or the type is empty, or
                    ' the treatment is SOBRE, anyadido is reset and the change is not treated as
                    ' added.
                    If fil(0)(IDX_TRATAMIENTOS).length > 0 Then
                        If fil(0).Item(IDX_TIPOTRATAMIENTO).length > 0 AndAlso _
                           fil(0).Item(IDX_TRATAMIENTOS) <> SOBRE Then

                            If cambiadoLargo Then
                                If fil(0)(IDX_TIPOTRATAMIENTO).indexOf(LBox.Traduccion.ObtenerTexto("DATOS_ELEMENTO", "T1")) > -1 Then
                                    cambiadoLargo = False
                                End If
                            End If

                            If cambiadoAlto Then
                                If fil(0)(IDX_TIPOTRATAMIENTO).indexOf(LBox.Traduccion.ObtenerTexto("DATOS_ELEMENTO", "T5")) > -1 Then
                                    cambiadoAlto = False
                                End If
                            End If

                            If cambiadoFondo Then
                                If fil(0)(IDX_TIPOTRATAMIENTO).indexOf(LBox.Traduccion.ObtenerTexto("DATOS_ELEMENTO", "T9")) > -1 Then
                                    cambiadoFondo = False
                                End If
                            End If

                            If cambiadoLargo = False And cambiadoAlto = False And cambiadoFondo = False Then
                                anyadido = False
                            End If
                        Else
                            anyadido = False
                        End If
                    End If


                    p_fab = g_fabricante_catalogo

                    ' All four price variables start from the panel price, and precio_orig and
                    ' ptj_desc start at 1. They are passed into aplicaParametros together with the
                    ' change flags, and their values after the call are what get written back to
                    ' the row.
                    prc_c = p_ucPanel.precio
                    prc = p_ucPanel.precio
                    prc_ori = p_ucPanel.precio
                    prc_desc = p_ucPanel.precio

                    precio_orig = 1
                    ptj_desc = 1

                    codgen = CStr(fil(0)(""))
                    codprov = gg_frm_lannerix.txtFabricanteLinea.Text
                    costes = CStr(fil(0)(""))
                    cod_art = CStr(fil(0)(""))
                    res = CStr(fil(0)(""))

                    DataLayer.DL_General.aplicaParametros(p_fab _
                        , g_ref _
                        , prc_c _
                        , changeImagenes _
                        , prc _
                        , prc_ori _
                        , prc_desc _
                        , precio_orig _
                        , ptj_desc _
                        , anyadido _
                        , cambiadoLargo _
                        , cambiadoAlto _
                        , cambiadoFondo _
                        , False _
                        , codgen _
                        , codprov _
                        , costes _
                        , cod_art _
                        , res _
                        , "" _
                        , precio _
                        , PrecFab _
                        , True _
                        , True _
                        )

                    ' The values left by aplicaParametros are stored on the line. The last two
                    ' variables go into the total discontinued and total amount columns.
                    fil(0)(IDX_PRECIO_CATALOGO) = prc_c
                    fil(0)(IDX_PRECIO) = prc
                    fil(0)(IDX_PRECIO_ORIGINAL) = prc_ori
                    fil(0)(IDX_DESCATALOGO) = prc_desc
                    fil(0)(IDX_TOTAL_DESCATALOGO) = precio_orig
                    fil(0)(IDX_TOTAL_IMPORTE) = ptj_desc

                    ' The line is regrouped, the budget reloaded and its totals refreshed, in that
                    ' order, before the finishes are re-read from the updated row.
                    Agrupar(gg_dsLineasDetalle.Tables(TABLA_LINEAS_CATALOGO))

                    gg_frm_lannerix.LoadBudget(_budgetId, True, g_control, False, True)

                    gg_frm_lannerix.LoadBudgetTotals(False)

                    gg_frm_lannerix.recuperarAcabados(fil(0))

                    ' Updating g_posiciones to the positions written on the row keeps the next
                    ' selection filter matching this line. g_style receives acabados without the
                    ' trim applied to the stored copy.
                    gg_ldElementos.style = acabados
                    g_style = acabados
                    g_posiciones = l_posiciones
                End If
            End If ' fil.length = 1
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("aplicarOpcionTipoInsercion_Ala->" & ex.TargetSite.Name & "->" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when g_posiciones is Nothing or when not exactly one selected line matches.
    ''' Unlike ApplyPanelSelection, the filter does not require ORIGLINEA.
    ''' </summary>
    Private Sub RebuildPositionRows()
        Dim fil() As DataRow
        Dim rowCat() As DataRow
        Dim posiciones As String = "1,1;"
        Dim style As String = "00NN"
        Dim acabados As String = "+ "
        Dim idx As Integer = 0
        Dim linea As Integer = 0
        Dim cantidad As Integer
        Dim repeticiones As Integer
        Dim row As DataRow
        Dim j As Integer
        Dim nuevaFila As Object

        Dim dd As DataTable

        Try
            If g_posiciones IsNot Nothing Then
                posiciones = g_posiciones

                dd = gg_dsLineasDetalle.Tables(TABLA_LINEAS_SELECCIONADAS)

                fil = dd.Select("FABRICANTE = '" & g_fabricante_catalogo & "' AND REF='" & g_ref & "' AND RES='" & g_res & "' AND posiciones = '" & posiciones & "'")

                If fil.Length = 1 Then

                    _catalogItems = New ArrayList
                    _finishItems = New ArrayList

                    ' The line number is used below as the divisor that splits each catalog row's
                    ' quantity among repeated lines.
                    linea = fil(0).Item(IDX_NUMERO_LINEA)

                    _finishItems = ShiftPositions(_finishItems)

                    ' ShiftPositions returns Nothing when an entry cannot be parsed. The method
                    ' then stops before any row is changed.
                    If _finishItems Is Nothing Then
                        Exit Sub 'The collection of subelements refs wasn´t successfully recovered
                    End If

                    ' Style is rebuilt as "00NN" followed by each shifted entry, with TABULADOR
                    ' before each one.
                    For Each s As String In _finishItems
                        style &= TABULADOR & s
                    Next

                    style = style.Trim

                    If _catalogItems Is Nothing Then
                        Exit Sub 'The collection of cover refs wasn´t successfully recovered
                    End If

                    For Each s As String In _catalogItems
                        acabados &= TABULADOR & s
                    Next
                    acabados = acabados.Trim

                    ' si el estilo recuperado es distinto del registrado en el área de detalle
                    If style <> posiciones Then

                        fil(0)(IDX_STYLE) = acabados
                        fil(0)(IDX_IDESTILO) = style

                        rowCat = gg_dsLineasDetalle.Tables(TABLA_CATALOGO).Select("" & fil(0).Item(IDX_CODIGO_ARTICULO))

                        ' idx keeps counting across all catalog rows, so the nth unit overall is
                        ' paired with the nth entry of both item lists.
                        For Each row In rowCat
                            cantidad = CInt(row(""))
                            repeticiones = 1
                            ' For a line number above 1 the quantity is divided by it and rounded
                            ' by CInt, for example 6 over 2 gives 3, and 5 over 2 gives 2 under
                            ' banker's rounding.
                            If linea > 1 Then
                                cantidad = CInt(1 * cantidad / linea)
                                repeticiones = cantidad
                            End If
                            ' The For bound is read once, so decrementing cantidad inside the loop
                            ' does not shorten the current iteration count.
                            For j = 0 To cantidad - 1
                                If _finishItems(idx) <> row("") Then
                                    ' When the unit's finish differs and the row holds more than
                                    ' one unit, a copy from BuildDetailRow is inserted just after
                                    ' position idx and the original row is adjusted. A single-unit
                                    ' row is instead updated in place.
                                    If cantidad > 1 Then
                                        nuevaFila = BuildDetailRow(row, g_nombre_catalogo, _budgetId)
                                        If nuevaFila IsNot Nothing Then
                                            nuevaFila("") = _catalogItems(idx)
                                            nuevaFila("") = _finishItems(idx)
                                            ' The sequence suffix is idx + 1 padded to three
                                            ' digits, so idx 4 gives "005".
                                            nuevaFila("") = fil(0)("") & "" & CStr(idx + 1).PadLeft(3, "0"c)
                                            nuevaFila("") = row("")
                                            nuevaFila("") = 1 * linea
                                            gg_dsLineasDetalle.Tables(TABLA_CATALOGO).Rows.InsertAt(CType(nuevaFila, DataRow), idx + 1)
                                        End If
                                        row("") = 1 * linea
                                        row("") = row("") + 1
                                        cantidad -= 1
                                    Else
                                        row("") = _catalogItems(idx)
                                        row("") = _finishItems(idx)
                                        row("") = fil(0)("") & "" & CStr(idx + 1).PadLeft(3, "0"c)
                                        row("") = row("")
                                    End If
                                Else
                                    row("") = fil(0)("") & "" & CStr(idx + 1).PadLeft(3, "0"c)
                                    row("") = row("")
                                End If
                                idx += 1
                            Next
                        Next

                        ' The shared connection is opened only if it is closed, and both commands
                        ' run on it with the budget id appended to their text.
                        If gg_cnLanneRix.State = ConnectionState.Closed Then
                            gg_cnLanneRix.Open()
                        End If
                        CurrentCommand = gg_cnLanneRix.CreateCommand()
                        CurrentCommand.CommandText = "" & CStr(_budgetId)
                        CurrentCommand.ExecuteNonQuery()
                        CurrentCommand.CommandText = "" & CStr(_budgetId)
                        CurrentCommand.ExecuteNonQuery()

                        ' Refresh order matches ApplyPanelSelection: regroup, reload the budget,
                        ' then recompute the totals.
                        Agrupar(gg_dsLineasDetalle.Tables(TABLA_LINEAS_CATALOGO))
                        gg_frm_lannerix.LoadBudget(_budgetId, True, g_control, False, True)
                        gg_frm_lannerix.LoadBudgetTotals(False)

                        g_posiciones = style
                    End If
                End If
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("aplicarOpcionTipoInsercion_Ala->" & ex.TargetSite.Name & "->" & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Converts each space-separated "a|b" token in an entry into ",a-1|b-1" after a leading "1",
    ''' so "3|5 2|1" becomes "1,2|4,1|0". Tokens without exactly two parts are skipped, and an entry
    ''' with none gives "1". A non-numeric part makes the whole call return Nothing.
    ''' </summary>
    Private Function ShiftPositions(ByVal aex As ArrayList) As ArrayList
        Dim aa As ArrayList
        Dim sRef As String
        Dim aWithRefs() As String
        Dim strItem As String
        Dim strRef As String
        Dim arrRefs As String()

        Try
            aa = New ArrayList
            For Each sRef In aex
                strItem = sRef.Trim
                aWithRefs = strItem.Split(New Char() {" "c})
                Dim p_refOut As String = "1"
                For Each strRef In aWithRefs
                    arrRefs = strRef.Split(New Char() {"|"c})
                    If arrRefs.Length = 2 Then
                        p_refOut &= ","
                        p_refOut &= CStr(CDbl(arrRefs(0)) - 1)
                        p_refOut &= "|"
                        p_refOut &= CStr(CDbl(arrRefs(1)) - 1)
                    End If
                Next
                aa.Add(p_refOut.Trim)
            Next
            ShiftPositions = aa
        Catch ex As Exception
            ShiftPositions = Nothing
        End Try
    End Function

#End Region

End Class
End Namespace
