' Writes a catalog group's finish selections back into the in-memory budget lines. It reads the
' chosen finishes from the panel's piece list and builds parallel per-line lists. It then rewrites
' or duplicates the group's control rows in SharedState.gg_dsLineasDetalle, and runs two commands
' for the current budget. Finally it regroups the rows and has the owning window reload the budget
' and its totals. Any exception is caught and written to the log file.
Imports System.Windows.Forms
Imports nspaceLannerix
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports App.Text
Namespace nspaceLannerix
Partial Public Class frmElementoGrupoCatalogo

    Inherits Form
    ''' <summary>
    ''' Nothing happens unless g_style has entries and exactly one Lineas_Presupuestos row matches
    ''' g_id_grupo. The update step runs only when the rebuilt option string differs from the joined
    ''' styles.
    ''' </summary>
    Private Sub RefreshGroupDetails(ByVal panel As ucPanelInfoGrupo)
        Try
            Dim indice As String = ""
            Dim indice_subgrupo As String = ""
            Dim posicion_opcion As String = ""
            Dim styles As String = ""
            Dim nivel As Integer = 0
            Dim modificacion_grupo As Integer = 0

            ' Each style is followed by "#", so {"A","B"} gives "A#B#". An empty g_style leaves
            ' styles empty and skips all the work below.
            For Each sty As String In g_style
                styles = styles & sty & "#"
            Next
            styles = styles.Trim
            If styles.Length > 0 Then
                indice = g_posiciones
                Dim rFilas() As DataRow = SharedState.gg_dsLineasDetalle.Tables("Lineas_Presupuestos").Select("ide_partidas_detalle = " & g_id_grupo)

                ' Zero or several matching group rows leave everything untouched.
                If rFilas.Length = 1 Then
                    ' These fields are rebuilt on every call, so they describe only the panel's
                    ' current selections.
                    _optionPositions = New ArrayList
                    _pendingOptions = New ArrayList
                    Dim indexPositions As New ArrayList
                    Dim linePositions As New ArrayList
                    Dim lineStyles As New ArrayList
                    Dim lineOptions As New ArrayList
                    Dim linePrices As New ArrayList
                    Dim lineMaterials As New ArrayList
                    _optionPositions = New ArrayList
                    Dim optionTexts As New ArrayList
                    indexPositions = New ArrayList
                    optionTexts = New ArrayList
                    Dim i_grupo As Integer = 0
                    Dim ide_enidad_sel As Integer
                    Dim referencia As String = ""
                    Dim ancho As String = ""
                    Dim precio As String = ""

                    ' Each list item is one output line, and its Tag holds that line's selected
                    ' finishes. The line* lists are filled in item order and stay parallel, so
                    ' later code reads them all with the same index, nivel.
                    For Each ListaEleCatalogoGrupo As ListViewItem In panel.LstPiezas.Items
                        Dim i_posiciones As String = ""
                        Dim i_styles As String = ""
                        Dim opciones As String = ""
                        Dim i_material As String = ""

                        'Precios
                        For Each SubEleCaUnid As PanelAcabadoSel In ListaEleCatalogoGrupo.Tag
                            ide_enidad_sel = CType(SubEleCaUnid, PanelAcabadoSel).m_ide_enidad
                            referencia = CType(SubEleCaUnid, PanelAcabadoSel).m_ref
                            ancho = CType(SubEleCaUnid, PanelAcabadoSel).m_res
                            ' These values are overwritten on each pass, so only the last finish's
                            ' price is stored for the line.
                            precio = CType(SubEleCaUnid, PanelAcabadoSel).m_precio
                            indexPositions.Add(CType(SubEleCaUnid, PanelAcabadoSel).m_indice & "#-#" & CType(SubEleCaUnid, PanelAcabadoSel).m_posicion)
                            _optionPositions.Add(CType(SubEleCaUnid, PanelAcabadoSel).m_posicion_opcion & "#")
                            optionTexts.Add(CType(SubEleCaUnid, PanelAcabadoSel).lblParte.Text & "-" & CType(SubEleCaUnid, PanelAcabadoSel).lblAcabado.Text)
                            'Datos para acabados

                            i_posiciones = i_posiciones & CType(SubEleCaUnid, PanelAcabadoSel).m_indice & "#-#" & CType(SubEleCaUnid, PanelAcabadoSel).m_posicion & "#-#"
                            i_styles = i_styles & CType(SubEleCaUnid, PanelAcabadoSel).m_posicion_opcion & "#"

                            'Datos para agrupar las lineas
                            opciones = opciones & CType(SubEleCaUnid, PanelAcabadoSel).lblParte.Text & "-" & CType(SubEleCaUnid, PanelAcabadoSel).lblAcabado.Text & "#"
                            ' As with the price, the line's material is the last finish's m_res.
                            i_material = CType(SubEleCaUnid, PanelAcabadoSel).m_res

                        Next
                        'Fin Precios
                        linePositions.Add(i_posiciones.Trim)
                        lineStyles.Add(i_styles.Trim)
                        lineOptions.Add(opciones)

                        lineMaterials.Add(i_material)
                        linePrices.Add(precio)


                    Next
                    ' The group row's ide_enidad is used below as a divisor and as the value
                    ' written to num_lineas and ancho.
                    i_grupo = rFilas(0).Item("ide_enidad")

                    If indexPositions Is Nothing Then Exit Sub

                    ' Every element is prefixed with "#-#". So {"1#-#2","3#-#4"} becomes
                    ' "#-#1#-#2#-#3#-#4", which is later stored in cbq and g_posiciones.
                    For Each elem As String In indexPositions
                        indice_subgrupo = indice_subgrupo & "#-#" & elem
                    Next
                    indice_subgrupo = indice_subgrupo.Trim

                    If _optionPositions Is Nothing Then Exit Sub

                    For Each elem As String In _optionPositions
                        posicion_opcion = posicion_opcion & "#-#" & elem.Trim
                    Next

                    posicion_opcion = posicion_opcion.Trim

                    If posicion_opcion <> styles Then
                        rFilas(0).Item("position_options") = posicion_opcion

                        rFilas(0).Item("cbq") = indice_subgrupo
                        Dim rFilasControles As DataRow()
                        ' Fetches the control rows that belong to the group row's
                        ' pk_ide_partidas_presupuestos. DataTable.Select returns an array, so rows
                        ' inserted during the loop are not visited.
                        rFilasControles = SharedState.gg_dsLineasDetalle.Tables("Controles_Presupuestos").Select("pk_ide_partidas_presupuestos in (" & rFilas(0).Item("pk_ide_partidas_presupuestos") & ")")
                        Dim nuevo_indice As Integer = 0
                        Dim veces_repetido As Integer
                        Dim i_contador As Integer
                        For Each row_contoller As DataRow In rFilasControles
                            nuevo_indice = row_contoller.Item("num_lineas")
                            veces_repetido = 1
                            If i_grupo > 1 Then
                                ' The "/" operator yields a Double that is rounded into the
                                ' Integer, using round-half-to-even. So 6/2 gives 3, 5/2 gives 2
                                ' and 7/2 gives 4.
                                nuevo_indice = (1 * nuevo_indice) / (i_grupo)
                                veces_repetido = nuevo_indice
                            End If
                            ' The loop bound is fixed when the loop starts, so decrementing
                            ' nuevo_indice inside it does not shorten the loop. It only changes
                            ' the check below.
                            For i_contador = 0 To nuevo_indice - 1
                                If linePositions.Item(nivel) <> row_contoller.Item("idel_emento") Then
                                    ' With nuevo_indice 3 and every line differing: the first pass
                                    ' copies and drops it to 2, and the second copies and drops it
                                    ' to 1. The third pass finds 1 and updates the original row in
                                    ' place.
                                    If nuevo_indice > 1 Then

                                        Dim fila_copia As Object = CreateDetailRow(row_contoller)
                                        If fila_copia IsNot Nothing Then
                                            fila_copia("num_lineas") = lineStyles(nivel)
                                            fila_copia("idel_emento") = linePositions(nivel)

                                            fila_copia("alto") = lineOptions.Item(nivel).ToString.Replace("-", "").Trim
                                            ' The suffix is the one-based line number padded to
                                            ' three digits, so nivel 0 gives "-001".
                                            fila_copia("ref_mate") = rFilas(0).Item("ref_mate") & "-" & CType(nivel + 1, String).PadLeft(3, "0")
                                            fila_copia("pk_ide_control_presupuesto") = row_contoller.Item("pk_ide_control_presupuesto")
                                            fila_copia("ancho") = 1 * i_grupo
                                            fila_copia("ide_catalogo_materiales_4") = lineMaterials(nivel)
                                            fila_copia("cantidad") = row_contoller.Item("")
                                            fila_copia("cantidad_presupuestada") = linePrices(nivel)
                                            fila_copia("cantidad_facturada") = linePrices(nivel)
                                            fila_copia("ide_filas_orden") = linePrices(nivel)
                                            fila_copia("") = linePrices(nivel)
                                            ' The index is a position in the whole table, not an
                                            ' offset from the control row being split.
                                            SharedState.gg_dsLineasDetalle.Tables("Controles_Presupuestos").Rows.InsertAt(fila_copia, nivel + 1)
                                        End If
                                        ' The original row is reset to the group count once a copy
                                        ' has been split off.
                                        row_contoller.Item("num_lineas") = 1 * i_grupo
                                        nuevo_indice = nuevo_indice - 1
                                    Else
                                        ' This is the last or only line of a control row, and it
                                        ' writes the line's data into the existing row instead of
                                        ' adding one.
                                        row_contoller.Item("idae_tallas_orden") = lineStyles.Item(nivel).ToString.Trim
                                        row_contoller.Item("pk_ide_tallas_orden") = linePositions.Item(nivel)
                                        row_contoller.Item("cps_ႣႼႳ") = lineOptions.Item(nivel).ToString.Replace("-", "").Trim
                                        row_contoller.Item("cps_Ⴈ") = lineMaterials.Item(nivel)
                                        row_contoller.Item("ancho_tallas") = linePrices.Item(nivel)
                                        row_contoller.Item("cps_ἉႣႼ") = linePrices.Item(nivel)
                                        row_contoller.Item("ancho_piezas") = linePrices.Item(nivel)
                                        row_contoller.Item("ancho_fila_producto") = linePrices.Item(nivel)
                                    End If
                                End If

                                ' nivel advances on every pass across all control rows, including
                                ' lines that already match. The passes must not outnumber the
                                ' panel items, or the list indexing throws and the catch below
                                ' logs it.
                                nivel = nivel + 1
                            Next i_contador
                        Next
                        ' The panel's total price is written to the group row.
                        rFilas(0).Item("almacen") = panel.precio
                        rFilas(0).Item("ancho_re") = panel.precio
                        ' The shared connection is opened only if it is closed, and it is left
                        ' open afterwards.
                        If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                        SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
                        SharedState.CurrentCommand.CommandText = "" & g_id_Presupuesto
                        SharedState.CurrentCommand.ExecuteNonQuery()
                        SharedState.CurrentCommand.CommandText = "" & g_id_Presupuesto
                        SharedState.CurrentCommand.ExecuteNonQuery()
                        ' Regrouping runs before the owner reloads lines and totals, so the main
                        ' window shows the regrouped rows. Owner must be a Lannerix.Lannerix, or
                        ' the cast fails and is logged.
                        Me.Agrupar(SharedState.gg_dsLineasDetalle.Tables(""))
                        CType(Me.Owner, Lannerix.Lannerix).LoadBudget(g_id_Presupuesto, True, g_control, False, True)
                        CType(Me.Owner, Lannerix.Lannerix).LoadBudgetTotals(False)
                        ' Stores the new index string so the next call starts from it.
                        g_posiciones = indice_subgrupo
                    End If
                End If
            End If
        Catch ex As Exception
            ' The log entry carries the failing method's name and the full exception text, and the
            ' form stays open.
            DataLayer.DL_General.escribirFicheroLog(" cps_Ⴄ " & ex.TargetSite.Name & " cps_ -> " & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
