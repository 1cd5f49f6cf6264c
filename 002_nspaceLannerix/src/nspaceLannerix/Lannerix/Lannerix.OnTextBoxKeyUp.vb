' Recalculates and saves one quote detail line when a key is released in one of its text boxes.
' The handler first works out which line control is being edited. It looks at the type of the
' box's parent and at the row marked in LayoutGrid at g_idFilaMarcada, and for an open composition
' also at the inner child at g_idElementoGrupo_Compo. It stores that control in the shared
' gg_ldElementos or gg_ldGrupos field, sometimes derives importe_especial and importe_punto from
' the typed text, and sets _isLoading for some box names. It then hands the control to
' SaveLineChanges with a set of five flags chosen per case. When the edited line sits inside a
' composition, the parent's importe is rebuilt afterwards by summing matching rows of
' gg_dsLineasDetalle, so SaveLineChanges must run first.
Imports System.Runtime.InteropServices
Imports ICSharpCode.SharpZipLib.Zip
Imports DataLayer
Imports DataLayer.DL_General
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports nspaceLannerix.DataLayer.DL_Usuario

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form


#Region " KeyUp( lineas_detalle ) "

    ''' <summary>
    ''' Wired to the KeyUp of detail-line text boxes, so sender must be a TextBox or the first
    ''' DirectCast throws. g_idFilaMarcada must already point at the row being edited, because
    ''' several branches take the line from LayoutGrid rather than from the sender. For
    ''' compositions, g_idElementoGrupo_Compo must index the inner TableLayoutPanel. Any cast, index
    ''' or conversion failure is caught and only logged, so the line is simply not saved.
    ''' </summary>
    Friend Sub OnTextBoxKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' Tab and the comma, period and decimal-keypad keys return before any work. Typing the
            ' separator of a value such as 12,5 therefore does not trigger a save; the
            ' recalculation happens on the next digit's key-up.
            If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Oemcomma Or e.KeyCode = Keys.Decimal Or e.KeyCode = Keys.OemPeriod Then
                Exit Sub
            End If

            ' Dispatch is by the type name as a string, with no Case Else. A parent whose type
            ' name matches none of these cases does nothing, and so does a renamed class.
            Select Case DirectCast(sender, TextBox).Parent.GetType.Name
                Case "LineaDetalleElementos"
                    ' The sender's parent is a LineaDetalleElementos, but the action depends on
                    ' what the marked row in LayoutGrid is. A stale g_idFilaMarcada therefore
                    ' updates a different line than the one being typed in.
                    Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType.Name
                        ' Marked row is a plain row. The boxes split into a price/amount group,
                        ' which is guarded by the edit restrictions, and the remaining boxes,
                        ' which are not guarded.
                        Case "LineaDetalleElementosGrupos"
                            'Filas
                            gg_ldElementos = DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleElementos)
                            ' Price and point-amount edits are only saved when amounts may be
                            ' modified and the quote has no linked order. Otherwise this branch
                            ' skips both calls and reaches the Exit Sub at the end of the case
                            ' without saving.
                            If DirectCast(sender, TextBox).Name = "precio" Or DirectCast(sender, TextBox).Name = "importe_punto" Then
                                If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                                    If DirectCast(sender, TextBox).Name = "precio" Then
                                        ' The last flag is True when punto no longer equals
                                        ' importe_punto minus importe_especial. Example: punto
                                        ' 100, importe_punto 120, importe_especial 20 gives 100 =
                                        ' 100, so False. With importe_punto 130 the difference is
                                        ' 110 and the flag is True.
                                        If gg_ldElementos.punto <> gg_ldElementos.importe_punto - gg_ldElementos.importe_especial Then
                                            ' First flag True only for the precio box; the
                                            ' importe_punto box gets False in the same position
                                            ' below.
                                            SaveLineChanges(CType(gg_ldElementos, Control), True, True, True, False, True)
                                        Else
                                            SaveLineChanges(CType(gg_ldElementos, Control), True, True, True, False, False)
                                        End If
                                    Else
                                        If gg_ldElementos.punto <> gg_ldElementos.importe_punto - gg_ldElementos.importe_especial Then
                                            SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, False, True)
                                        Else
                                            SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, False, False)
                                        End If
                                    End If
                                    ' Returns here so the other-box logic below never runs for a
                                    ' price edit.
                                    Exit Sub
                                End If
                            Else
                                ' _isLoading is raised for units, special amount and line amount
                                ' before saving and is not lowered in this method. Whatever reads
                                ' it must reset it.
                                If DirectCast(sender, TextBox).Name = "txb_ldElemento_uds" _
                                    Or DirectCast(sender, TextBox).Name = "importe_especial" _
                                    Or DirectCast(sender, TextBox).Name = "importe_linea" Then
                                    _isLoading = True
                                End If
                                ' The special increment is typed in the tariff's currency and
                                ' converted back by dividing by the catalog's increment for that
                                ' currency.
                                If DirectCast(sender, TextBox).Name = "incremento_especial_moneda" Then
                                    If IsNumeric(gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text) Then
                                        ' The new Hashtable is discarded; the variable holds
                                        ' whatever getValorTarifaFabricanteCatalogo returns, which
                                        ' may be Nothing.
                                        Dim dt_incrementos As New Hashtable
                                        dt_incrementos = getValorTarifaFabricanteCatalogo(gg_ldElementos.codigo_fabricante, gg_ldElementos.codigo_catalogo, gg_ldElementos.ref)
                                        ' Defaults of "1" make the division below a no-op when no
                                        ' catalog values are found.
                                        Dim incremento_eur As String = "1"
                                        Dim incremento_gbp As String = "1"
                                        Dim incremento_usd As String = "1"
                                        If Not dt_incrementos Is Nothing Then
                                            ' The hashtable values are stored as strings and
                                            ' implicitly converted to Double when assigned to
                                            ' dl_especial.
                                            incremento_eur = dt_incrementos("moneda_incremento")
                                            incremento_gbp = dt_incrementos("moneda_incremento_gbp")
                                            incremento_usd = dt_incrementos("moneda_incremento_usd")
                                        End If
                                        Dim dl_especial As Double = 1
                                        ' Only gg_tarifa values 1, 2 and 3 pick a catalog divisor;
                                        ' any other value keeps dl_especial at 1, so the typed
                                        ' amount is used unchanged.
                                        Select Case gg_tarifa
                                            Case 1
                                                dl_especial = incremento_eur
                                            Case 2
                                                dl_especial = incremento_gbp
                                            Case 3
                                                dl_especial = incremento_usd
                                        End Select
                                        ' Example: typed 50 with divisor 1.25 gives
                                        ' importe_especial 40. With punto 100, importe_punto
                                        ' becomes 140, while incremento_especial_moneda keeps the
                                        ' typed 50.
                                        gg_ldElementos.importe_especial = CDbl(gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text) / dl_especial
                                        gg_ldElementos.importe_punto = gg_ldElementos.punto + gg_ldElementos.importe_especial
                                        gg_ldElementos.incremento_especial_moneda = CDbl(gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text)
                                    Else
                                        ' Non-numeric text, including an empty box, leaves every
                                        ' field as it was and saves nothing.
                                        Exit Sub
                                    End If
                                    ' When the line applies tariffs, the first and fourth flags
                                    ' are swapped relative to a line that does not.
                                    If gg_ldElementos.aplicar_tarifas Then
                                        SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, True, False)
                                    Else
                                        SaveLineChanges(CType(gg_ldElementos, Control), True, False, True, False, False)
                                    End If
                                ElseIf DirectCast(sender, TextBox).Name = "txb_ldElemento_uds" Then
                                    ' Although triggered from the units box, this branch re-reads
                                    ' the special increment text. It rebuilds importe_punto from
                                    ' it, e.g. punto 100 and text 15 give 115.
                                    If IsNumeric(gg_ldElementos.TxtLineaIncrementoEspecial.Text) Then
                                        gg_ldElementos.importe_especial = CDbl(gg_ldElementos.TxtLineaIncrementoEspecial.Text)
                                        gg_ldElementos.importe_punto = gg_ldElementos.punto + gg_ldElementos.importe_especial
                                    Else
                                        Exit Sub
                                    End If
                                    ' Same tariff-dependent choice as the currency branch, but
                                    ' here the fourth flag stays False when tariffs apply.
                                    If gg_ldElementos.aplicar_tarifas Then
                                        SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, False, False)
                                    Else
                                        SaveLineChanges(CType(gg_ldElementos, Control), True, False, True, False, False)
                                    End If
                                ElseIf DirectCast(sender, TextBox).Name = "importe_linea" Then
                                    ' A hand-typed line amount becomes importe_punto directly. The
                                    ' text is implicitly converted to the numeric property after
                                    ' the IsNumeric check.
                                    If IsNumeric(gg_ldElementos.TxtLineaImportePunto.Text) Then
                                        gg_ldElementos.importe_punto = gg_ldElementos.TxtLineaImportePunto.Text
                                    Else
                                        Exit Sub
                                    End If
                                    ' Every component that would rebuild the amount is zeroed, in
                                    ' the fields and in their text boxes via g_SQL_BD_cero, so the
                                    ' typed total stands on its own.
                                    gg_ldElementos.importe_especial = 0
                                    gg_ldElementos.incremento_especial_moneda = 0
                                    gg_ldElementos.precio = 0
                                    gg_ldElementos.TxtLineaIncrementoEspecial.Text = g_SQL_BD_cero
                                    gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = g_SQL_BD_cero
                                    gg_ldElementos.TxtLineaPrecio.Text = g_SQL_BD_cero
                                    ' Last flag True here, matching the case where importe_punto
                                    ' is not punto plus the special amount.
                                    SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, True, True)
                                ElseIf DirectCast(sender, TextBox).Name = "txb_ldElemento_ref" Then
                                    ' A reference edit is only saved while the price box holds a
                                    ' number.
                                    If Not IsNumeric(gg_ldElementos.TxtLineaPrecio.Text) Then
                                        Exit Sub
                                    End If
                                    SaveLineChanges(CType(gg_ldElementos, Control), True, False, True, False, False)
                                ElseIf DirectCast(sender, TextBox).Name = "precio_neto" _
                                Or DirectCast(sender, TextBox).Name = "txb_ldElemento_pdm" _
                                Or DirectCast(sender, TextBox).Name = "importe_calculadora" Then
                                    ' Net price, pdm and calculator boxes save with all flags
                                    ' False.
                                    SaveLineChanges(CType(gg_ldElementos, Control), False, False, False, False, False)
                                End If
                            End If
                            ' Ends the plain-row case so no later case can also act on the same
                            ' key.
                            Exit Sub
                        ' Marked row is a block. The logic mirrors the plain-row case, but reads
                        ' its text boxes through the LineaDetalleGrupos getter methods.
                        Case "LineaDetalleGrupos"
                            'Bloques
                            gg_ldGrupos = DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos)
                            ' Block price and block amount are guarded by the same edit
                            ' restrictions as row prices.
                            If DirectCast(sender, TextBox).Name = "importe_bloque" Or DirectCast(sender, TextBox).Name = "precio_bloque" Then
                                If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                                    If DirectCast(sender, TextBox).Name = "precio_bloque" Then
                                        ' Same consistency test as for rows: the last flag is True
                                        ' when punto differs from importe_punto minus
                                        ' importe_especial.
                                        If gg_ldGrupos.punto <> gg_ldGrupos.importe_punto - gg_ldGrupos.importe_especial Then
                                            SaveLineChanges(CType(gg_ldGrupos, Control), True, True, True, False, True)
                                        Else
                                            SaveLineChanges(CType(gg_ldGrupos, Control), True, True, True, False, False)
                                        End If
                                    Else
                                        If gg_ldGrupos.punto <> gg_ldGrupos.importe_punto - gg_ldGrupos.importe_especial Then
                                            SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, False, True)
                                        Else
                                            SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, False, False)
                                        End If
                                    End If
                                    Exit Sub
                                End If
                            Else
                                ' Units, special amount and block amount raise _isLoading before
                                ' the save.
                                If DirectCast(sender, TextBox).Name = "txb_grupo_uds" _
                                    Or DirectCast(sender, TextBox).Name = "importe_especial" _
                                    Or DirectCast(sender, TextBox).Name = "grupos_importe" Then
                                    _isLoading = True
                                End If
                                ' Converts the block's currency increment with the same catalog
                                ' lookup and gg_tarifa choice as rows. This branch only updates
                                ' importe_especial and importe_punto.
                                If DirectCast(sender, TextBox).Name = "incremento_especial_moneda_grupo" Then
                                    If IsNumeric(gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox().Text) Then
                                        Dim dt_incrementos As New Hashtable
                                        dt_incrementos = getValorTarifaFabricanteCatalogo(gg_ldGrupos.codigo_fabricante, gg_ldGrupos.codigo_catalogo, gg_ldGrupos.ref)
                                        Dim incremento_eur As String = "1"
                                        Dim incremento_gbp As String = "1"
                                        Dim incremento_usd As String = "1"
                                        If Not dt_incrementos Is Nothing Then
                                            incremento_eur = dt_incrementos("moneda_incremento")
                                            incremento_gbp = dt_incrementos("moneda_incremento_gbp")
                                            incremento_usd = dt_incrementos("moneda_incremento_usd")
                                        End If
                                        Dim dl_especial As Double = 1
                                        Select Case gg_tarifa
                                            Case 1
                                                dl_especial = incremento_eur
                                            Case 2
                                                dl_especial = incremento_gbp
                                            Case 3
                                                dl_especial = incremento_usd
                                        End Select
                                        ' Example: typed 30 with divisor 1.5 gives
                                        ' importe_especial 20; with punto 200, importe_punto
                                        ' becomes 220.
                                        gg_ldGrupos.importe_especial = CDbl(gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox().Text) / dl_especial
                                        gg_ldGrupos.importe_punto = gg_ldGrupos.punto + gg_ldGrupos.importe_especial
                                    Else
                                        Exit Sub
                                    End If
                                    If gg_ldGrupos.aplicar_tarifas Then
                                        SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, True, False)
                                    Else
                                        SaveLineChanges(CType(gg_ldGrupos, Control), True, False, True, False, False)
                                    End If
                                ElseIf DirectCast(sender, TextBox).Name = "txb_grupo_uds" Then
                                    ' Units edit re-reads the block's special increment box and
                                    ' rebuilds importe_punto as punto plus that value.
                                    If IsNumeric(gg_ldGrupos.GetLineaIncrementoEspecialTextBox().Text) Then
                                        gg_ldGrupos.importe_especial = CDbl(gg_ldGrupos.GetLineaIncrementoEspecialTextBox().Text)
                                        gg_ldGrupos.importe_punto = gg_ldGrupos.punto + gg_ldGrupos.importe_especial
                                    Else
                                        Exit Sub
                                    End If
                                    ' Unlike the row units branch, a block that applies tariffs is
                                    ' saved with the fourth flag True.
                                    If gg_ldGrupos.aplicar_tarifas Then
                                        SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, True, False)
                                    Else
                                        SaveLineChanges(CType(gg_ldGrupos, Control), True, False, True, False, False)
                                    End If
                                ElseIf DirectCast(sender, TextBox).Name = "grupos_importe" Then
                                    ' Block amount edits only save while the price box holds a
                                    ' number.
                                    If Not IsNumeric(gg_ldGrupos.GetLineaPrecioTextBox().Text) Then
                                        Exit Sub
                                    End If
                                    SaveLineChanges(CType(gg_ldGrupos, Control), True, False, True, False, False)
                                ElseIf DirectCast(sender, TextBox).Name = "txb_grupo_pdt" Then
                                    ' A hand-typed point amount replaces importe_punto and clears
                                    ' special increment, currency increment and price, both fields
                                    ' and boxes.
                                    If IsNumeric(gg_ldGrupos.GetLineaImportePuntoTextBox().Text) Then
                                        gg_ldGrupos.importe_punto = gg_ldGrupos.GetLineaImportePuntoTextBox().Text
                                    Else
                                        Exit Sub
                                    End If
                                    gg_ldGrupos.importe_especial = 0
                                    gg_ldGrupos.incremento_especial_moneda = 0
                                    gg_ldGrupos.precio = 0
                                    gg_ldGrupos.GetLineaIncrementoEspecialTextBox().Text = g_SQL_BD_cero
                                    gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox().Text = g_SQL_BD_cero
                                    gg_ldGrupos.GetLineaPrecioTextBox().Text = g_SQL_BD_cero
                                    ' Last flag True, as in the row version of a hand-typed total.
                                    SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, True, True)
                                ElseIf DirectCast(sender, TextBox).Name = "txb_grupo_uds" _
                                    Or DirectCast(sender, TextBox).Name = "importe_especial" _
                                    Or DirectCast(sender, TextBox).Name = "grupos_importe" Then
                                    SaveLineChanges(CType(gg_ldGrupos, Control), False, False, False, False, False)
                                End If
                            End If
                            Exit Sub
                        ' Marked row is an open composition. Its Panel12 holds a TableLayoutPanel
                        ' as first child, and g_idElementoGrupo_Compo selects the element or block
                        ' inside it.
                        Case "LineaDetalleComposicion"
                            Select Case DirectCast(DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Panel12.Controls(0), TableLayoutPanel).Controls(g_idElementoGrupo_Compo).GetType.Name
                                Case "LineaDetalleElementos"
                                    'Elementos de un bloque abierto
                                    gg_ldElementos = DirectCast(DirectCast(DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Panel12.Controls(0), TableLayoutPanel).Controls(g_idElementoGrupo_Compo), LineaDetalleElementos)
                                    ' Units is included here with price and amount, so a units
                                    ' change inside an open composition is also guarded and
                                    ' followed by the parent total refresh.
                                    If DirectCast(sender, TextBox).Name = "precio" Or DirectCast(sender, TextBox).Name = "importe_punto" Or DirectCast(sender, TextBox).Name = "txb_ldElemento_uds" Then
                                        If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                                            If DirectCast(sender, TextBox).Name = "precio" Then
                                                SaveLineChanges(CType(gg_ldElementos, Control), True, True, True, False, False)
                                            Else
                                                SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, False, False) 'No se aplica Tarifas Catálogo
                                            End If
                                            ' After saving the child, the composition's total is
                                            ' rebuilt from the data set rather than from the
                                            ' controls. It is the sum of facturarsobre over rows
                                            ' whose TAG equals the composition control's Name, and
                                            ' is 0 when no rows match.
                                            Dim totalCompo As Double = 0
                                            Dim dt_rows_grupo() As DataRow
                                            ' DataTable.Select with the Name embedded in a quoted
                                            ' literal; it returns an empty array when nothing
                                            ' matches.
                                            dt_rows_grupo = gg_dsLineasDetalle.Tables(0).Select("TAG='" & (DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion)).Name & "'")
                                            For Each dr As DataRow In dt_rows_grupo
                                                totalCompo += dr("facturarsobre")
                                            Next
                                            ' The sum passes through soloEnteros before it is
                                            ' written to both the importe property and the
                                            ' net-amount box. Example: rows of 30 and 20 give 50
                                            ' before that call.
                                            DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).importe = soloEnteros(totalCompo)
                                            DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TxtLineaImporteNeto.Text = soloEnteros(totalCompo)
                                        End If
                                    Else
                                        ' Other boxes inside an open composition are not guarded
                                        ' by the edit restrictions. They always save with the
                                        ' second and fourth flags True.
                                        If DirectCast(sender, TextBox).Name = "txb_ldElemento_ref" _
                                        Or DirectCast(sender, TextBox).Name = "importe_calculadora" _
                                        Or DirectCast(sender, TextBox).Name = "importe_especial" Then
                                            _isLoading = True
                                        End If
                                        SaveLineChanges(CType(gg_ldElementos, Control), False, True, False, True, False)
                                    End If
                                ' Block inside an open composition. Its rows are matched on
                                ' COD_BLOQUE instead of TAG when the parent total is rebuilt.
                                Case "LineaDetalleGrupos"
                                    'Elementos Bloque
                                    gg_ldGrupos = DirectCast(DirectCast(DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Panel12.Controls(0), TableLayoutPanel).Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos)
                                    ' The currency increment, point amount and units boxes are the
                                    ' guarded group here. Only importe_punto takes the first flag
                                    ' True.
                                    If DirectCast(sender, TextBox).Name = "incremento_especial_moneda" Or DirectCast(sender, TextBox).Name = "importe_punto" Or DirectCast(sender, TextBox).Name = "txb_grupo_uds" Then
                                        If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                                            If DirectCast(sender, TextBox).Name = "importe_punto" Then
                                                SaveLineChanges(CType(gg_ldGrupos, Control), True, True, True, False, False)
                                            Else
                                                SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, False, False)
                                            End If
                                            Dim totalBloque As Double = 0
                                            Dim dt_rows_grupo() As DataRow
                                            ' Total is the sum of facturarsobre over rows whose
                                            ' COD_BLOQUE equals the composition's Name.
                                            dt_rows_grupo = gg_dsLineasDetalle.Tables(0).Select("COD_BLOQUE = '" & (DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion)).Name & "'")
                                            For Each dr As DataRow In dt_rows_grupo
                                                totalBloque += dr("facturarsobre")
                                            Next
                                            ' As in the element branch, the block total passes
                                            ' through soloEnteros before it reaches importe and
                                            ' the net box.
                                            DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).importe = soloEnteros(totalBloque)
                                            DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TxtLineaImporteNeto.Text = soloEnteros(totalBloque)
                                        End If
                                    Else
                                        ' Block amount, block calculator and special amount raise
                                        ' _isLoading before the unguarded save.
                                        If DirectCast(sender, TextBox).Name = "grupos_importe" _
                                        Or DirectCast(sender, TextBox).Name = "grupos_importe_calculadora" _
                                        Or DirectCast(sender, TextBox).Name = "importe_especial" Then
                                            _isLoading = True
                                        End If
                                        SaveLineChanges(CType(gg_ldGrupos, Control), False, True, False, True, False)
                                    End If
                            End Select
                            Exit Sub
                    End Select

                ' Sender belongs to a block control. Again the action depends on the type of the
                ' marked row.
                Case "LineaDetalleGrupos"
                    Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType.Name
                        ' Rows inside a block never run the special-increment calculations. The
                        ' price-type boxes only choose the first flag.
                        Case "LineaDetalleElementosGrupos"
                            'Filas dentro de bloque
                            gg_ldElementos = DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleElementos)
                            ' Units is guarded together with price and amount in this case.
                            If DirectCast(sender, TextBox).Name = "precio" Or DirectCast(sender, TextBox).Name = "importe_punto" Or DirectCast(sender, TextBox).Name = "txb_ldElemento_uds" Then
                                If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                                    If DirectCast(sender, TextBox).Name = "precio" Then
                                        'NO APLICAR TARIFAS
                                        SaveLineChanges(CType(gg_ldElementos, Control), True, True, True, False, False)
                                    Else
                                        'NO APLICAR TARIFAS
                                        SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, False, False)
                                    End If
                                    ' The exit sits inside the guard; when edits are restricted,
                                    ' execution reaches the Exit Sub at the end of the case
                                    ' without saving.
                                    Exit Sub
                                End If
                            Else
                                ' Block-style box names raise _isLoading before the unguarded
                                ' save.
                                If DirectCast(sender, TextBox).Name = "txb_grupo_uds" _
                                    Or DirectCast(sender, TextBox).Name = "importe_especial" _
                                    Or DirectCast(sender, TextBox).Name = "grupos_importe" Then
                                    _isLoading = True
                                End If
                                ' Every unguarded box saves with the same flags, second and fourth
                                ' True.
                                SaveLineChanges(CType(gg_ldElementos, Control), False, True, False, True, False)
                            End If
                            Exit Sub
                        ' Marked row is a block nested in a block.
                        Case "LineaDetalleGrupos"
                            'BLOQUES dentro de bloque
                            gg_ldGrupos = DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos)
                            ' The outer test admits precio, importe_punto and units. Within it,
                            ' only a box named precio_bloque would take the first flag True.
                            If DirectCast(sender, TextBox).Name = "precio" Or DirectCast(sender, TextBox).Name = "importe_punto" Or DirectCast(sender, TextBox).Name = "txb_ldElemento_uds" Then
                                If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                                    If DirectCast(sender, TextBox).Name = "precio_bloque" Then
                                        'NO APLICAR TARIFAS
                                        SaveLineChanges(CType(gg_ldGrupos, Control), True, True, True, False, False)
                                    Else
                                        'NO APLICAR TARIFAS
                                        SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, False, False)
                                    End If
                                    Exit Sub
                                End If
                            Else
                                ' Net price, pdm and calculator boxes raise _isLoading before the
                                ' unguarded save.
                                If DirectCast(sender, TextBox).Name = "precio_neto" _
                                    Or DirectCast(sender, TextBox).Name = "txb_ldElemento_pdm" _
                                    Or DirectCast(sender, TextBox).Name = "importe_calculadora" Then
                                    _isLoading = True
                                End If
                                ' Same unguarded flag set as nested rows: second and fourth True.
                                SaveLineChanges(CType(gg_ldGrupos, Control), False, True, False, True, False)
                            End If
                            Exit Sub
                        ' Sender is in a block and the marked row is an open composition; the
                        ' inner child is resolved the same way as in the first composition case.
                        Case "LineaDetalleComposicion"
                            'BLOQUES dentro de bloque abierto
                            Select Case DirectCast(DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Panel12.Controls(0), TableLayoutPanel).Controls(g_idElementoGrupo_Compo).GetType.Name
                                ' Element inside an open composition that is itself inside a
                                ' block.
                                Case "LineaDetalleElementos"
                                    'Elementos dentro de bloque abierto que está dentro de bloque
                                    gg_ldElementos = DirectCast(DirectCast(DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Panel12.Controls(0), TableLayoutPanel).Controls(g_idElementoGrupo_Compo), LineaDetalleElementos)
                                    ' Only the block net-price and block-price boxes reach the
                                    ' guarded path here.
                                    If DirectCast(sender, TextBox).Name = "precio_neto_grupo" Or DirectCast(sender, TextBox).Name = "precio_bloque" Or DirectCast(sender, TextBox).Name = "precio_bloque" Then
                                        If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                                            If DirectCast(sender, TextBox).Name = "precio_bloque" Then
                                                'NO APLICAR TARIFAS
                                                SaveLineChanges(CType(gg_ldElementos, Control), True, True, True, False, False)
                                            Else
                                                'NO APLICAR TARIFAS
                                                SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, False, False)
                                            End If
                                            'Cambiar Precio del padre
                                            Dim precio_bloque As Double = 0
                                            Dim dt_rows_grupo() As DataRow
                                            ' The parent total here sums importe_punto, not
                                            ' facturarsobre, over rows whose COD_BLOQUE is the
                                            ' composition's Name. It is written without
                                            ' soloEnteros.
                                            dt_rows_grupo = gg_dsLineasDetalle.Tables(0).Select("COD_BLOQUE='" & DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Name & "'")
                                            For Each dr As DataRow In dt_rows_grupo
                                                precio_bloque += dr("importe_punto")
                                            Next
                                            ' The sum is written to importe and to the net box as
                                            ' is; a total of 12.75 stays 12.75.
                                            DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).importe = precio_bloque
                                            DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TxtLineaImporteNeto.Text = precio_bloque
                                        End If
                                    Else
                                        ' Row-style names raise _isLoading even though the
                                        ' sender's parent is a block; other names save without it.
                                        If DirectCast(sender, TextBox).Name = "txb_ldElemento_uds" _
                                            Or DirectCast(sender, TextBox).Name = "importe_especial" _
                                            Or DirectCast(sender, TextBox).Name = "importe_linea" Then
                                            _isLoading = True
                                        End If
                                        ' Unguarded save with second and fourth flags True.
                                        SaveLineChanges(CType(gg_ldElementos, Control), False, True, False, True, False)
                                    End If
                                ' Block inside an open composition that is itself inside a block.
                                Case "LineaDetalleGrupos"
                                    'BLOQUES dentro de bloque abierto que está dentro de bloque
                                    gg_ldGrupos = DirectCast(DirectCast(DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Panel12.Controls(0), TableLayoutPanel).Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos)
                                    If DirectCast(sender, TextBox).Name = "precio" Or DirectCast(sender, TextBox).Name = "importe_punto" Or DirectCast(sender, TextBox).Name = "txb_ldElemento_uds" Then
                                        If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                                            If DirectCast(sender, TextBox).Name = "precio" Then
                                                'NO APLICAR TARIFAS
                                                SaveLineChanges(CType(gg_ldGrupos, Control), True, True, True, False, False)
                                            Else
                                                'NO APLICAR TARIFAS
                                                SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, False, False)
                                            End If
                                            'Cambiar Precio del padre
                                            Dim precio_bloque As Double = 0
                                            Dim dt_rows_grupo() As DataRow
                                            ' This total goes back to matching on TAG and summing
                                            ' facturarsobre, again without soloEnteros.
                                            dt_rows_grupo = gg_dsLineasDetalle.Tables(0).Select("TAG='" & DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Name & "'")
                                            For Each dr As DataRow In dt_rows_grupo
                                                precio_bloque += dr("facturarsobre")
                                            Next
                                            DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).importe = precio_bloque
                                            DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TxtLineaImporteNeto.Text = precio_bloque
                                        End If
                                    Else
                                        If DirectCast(sender, TextBox).Name = "precio_neto" _
                                            Or DirectCast(sender, TextBox).Name = "txb_ldElemento_pdm" _
                                            Or DirectCast(sender, TextBox).Name = "importe_calculadora" Then
                                            _isLoading = True
                                        End If
                                        ' Unlike the sibling branches, this unguarded save leaves
                                        ' the fourth flag False.
                                        SaveLineChanges(CType(gg_ldGrupos, Control), False, True, False, False, False)
                                    End If
                            End Select
                            Exit Sub
                    End Select

                ' Sender sits directly on an element line, so the line is taken from the sender's
                ' parent rather than from the marked row.
                Case "LineaDetalleElementos"
                    gg_ldElementos = DirectCast(DirectCast(sender, TextBox).Parent, LineaDetalleElementos)
                    ' Point amount, price and units form the guarded group.
                    If DirectCast(sender, TextBox).Name = "importe_punto" Or DirectCast(sender, TextBox).Name = "precio" Or DirectCast(sender, TextBox).Name = "txb_ldElemento_uds" Then
                        If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                            If DirectCast(sender, TextBox).Name = "precio" Then
                                ' Same consistency test as before: the last flag is True when
                                ' importe_punto minus importe_especial no longer equals punto.
                                If gg_ldElementos.punto <> gg_ldElementos.importe_punto - gg_ldElementos.importe_especial Then
                                    SaveLineChanges(CType(gg_ldElementos, Control), True, True, True, False, True)
                                Else
                                    SaveLineChanges(CType(gg_ldElementos, Control), True, True, True, False, False)
                                End If
                            Else
                                If gg_ldElementos.punto <> gg_ldElementos.importe_punto - gg_ldElementos.importe_especial Then
                                    SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, False, True)
                                Else
                                    SaveLineChanges(CType(gg_ldElementos, Control), False, True, True, False, False)
                                End If
                            End If
                            ' A non-blank compo marks the element as part of a composition, so the
                            ' composition total is refreshed after the save.
                            If gg_ldElementos.compo.Trim.Length > 0 Then
                                'Cambiar Precio del padre
                                Dim precio_bloque As Double = 0
                                Dim dt_rows_grupo() As DataRow
                                ' Rows are selected using the Name of the marked row, which must
                                ' be a LineaDetalleComposicion or the cast throws and the error is
                                ' only logged.
                                dt_rows_grupo = gg_dsLineasDetalle.Tables(0).Select("COD_BLOQUE='" & DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Name & "'")
                                For Each dr As DataRow In dt_rows_grupo
                                    precio_bloque += dr("importe_punto")
                                Next
                                ' The total is written to the control three parents up: element,
                                ' then TableLayoutPanel, then Panel12, then the composition. This
                                ' matches the nesting used when resolving the inner child from the
                                ' marked row.
                                DirectCast(gg_ldElementos.Parent.Parent.Parent, LineaDetalleComposicion).importe = precio_bloque
                                DirectCast(gg_ldElementos.Parent.Parent.Parent, LineaDetalleComposicion).TxtLineaImporteNeto.Text = precio_bloque
                            End If
                            ' The exit is inside the guard; a restricted edit falls through to the
                            ' Exit Sub after the Else without saving.
                            Exit Sub
                        End If
                    Else
                        ' Other boxes save unguarded, raising _isLoading for net price, pdm and
                        ' calculator.
                        If DirectCast(sender, TextBox).Name = "precio_neto" _
                            Or DirectCast(sender, TextBox).Name = "txb_ldElemento_pdm" _
                            Or DirectCast(sender, TextBox).Name = "importe_calculadora" Then
                            _isLoading = True
                        End If
                        SaveLineChanges(CType(gg_ldElementos, Control), False, True, False, True, False)
                    End If
                    Exit Sub

                ' Block version of the direct-parent case. The logic is identical, with
                ' gg_ldGrupos in place of gg_ldElementos.
                Case "LineaDetalleGrupos"
                    gg_ldGrupos = DirectCast(DirectCast(sender, TextBox).Parent, LineaDetalleGrupos)
                    If DirectCast(sender, TextBox).Name = "importe_punto" Or DirectCast(sender, TextBox).Name = "precio" Or DirectCast(sender, TextBox).Name = "txb_ldElemento_uds" Then
                        If Not gg_restriccion_modificar_importes And Not g_presupuestoConPedido Then
                            If DirectCast(sender, TextBox).Name = "precio" Then
                                ' The last flag follows the same punto-versus-importe_punto test
                                ' as the element line above.
                                If gg_ldGrupos.punto <> gg_ldGrupos.importe_punto - gg_ldGrupos.importe_especial Then
                                    SaveLineChanges(CType(gg_ldGrupos, Control), True, True, True, False, True)
                                Else
                                    SaveLineChanges(CType(gg_ldGrupos, Control), True, True, True, False, False)
                                End If
                            Else
                                If gg_ldGrupos.punto <> gg_ldGrupos.importe_punto - gg_ldGrupos.importe_especial Then
                                    SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, False, True)
                                Else
                                    SaveLineChanges(CType(gg_ldGrupos, Control), False, True, True, False, False)
                                End If
                            End If
                            ' A non-blank compo on the block triggers the same COD_BLOQUE sum of
                            ' importe_punto into the composition three parents up.
                            If gg_ldGrupos.compo.Trim.Length > 0 Then
                                'Cambiar Precio del padre
                                Dim precio_bloque As Double = 0
                                Dim dt_rows_grupo() As DataRow
                                dt_rows_grupo = gg_dsLineasDetalle.Tables(0).Select("COD_BLOQUE='" & DirectCast(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Name & "'")
                                For Each dr As DataRow In dt_rows_grupo
                                    precio_bloque += dr("importe_punto")
                                Next
                                DirectCast(gg_ldGrupos.Parent.Parent.Parent, LineaDetalleComposicion).importe = precio_bloque
                                DirectCast(gg_ldGrupos.Parent.Parent.Parent, LineaDetalleComposicion).TxtLineaImporteNeto.Text = precio_bloque
                            End If
                            Exit Sub
                        End If
                    Else
                        ' Net price, pdm and calculator raise _isLoading before the unguarded
                        ' save.
                        If DirectCast(sender, TextBox).Name = "precio_neto" _
                            Or DirectCast(sender, TextBox).Name = "txb_ldElemento_pdm" _
                            Or DirectCast(sender, TextBox).Name = "importe_calculadora" Then
                            _isLoading = True
                        End If
                        SaveLineChanges(CType(gg_ldGrupos, Control), False, True, False, True, False)
                    End If
                    Exit Sub

                ' The local variable shadows the shared gg_ldElementos field, so this case leaves
                ' the shared field untouched. No edit restriction applies here.
                Case "LineaDetalleElementosGrupos"
                    Dim gg_ldElementos As LineaDetalleElementosGrupos = DirectCast(DirectCast(sender, TextBox).Parent, LineaDetalleElementosGrupos)
                    ' Only precio_neto raises _isLoading; every box in this control is then saved
                    ' with the same flags.
                    Select Case DirectCast(sender, TextBox).Name()
                        Case "precio_neto"
                            _isLoading = True
                    End Select
                    SaveLineChanges(CType(gg_ldElementos, Control), False, True, False, True, False)
            End Select
        Catch ex As Exception
            ' Failures are written to the log file only. The entry is g_txt_filtros_busc_deco, the
            ' failing method's name, an underscore and the full exception text, so the user sees
            ' nothing and the line is left unsaved.
            DL_General.escribirFicheroLog(g_txt_filtros_busc_deco & " " & ex.TargetSite.Name & "_" & ex.ToString)
        End Try

    End Sub

#End Region


End Class
End Namespace
