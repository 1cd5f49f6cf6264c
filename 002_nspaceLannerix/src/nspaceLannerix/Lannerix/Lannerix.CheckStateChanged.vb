' Handles check-state changes for the check boxes on budget detail lines and sets form buttons
' from the delete check boxes. For the special check box ("chkControl"), it finds the element or
' group line that owns the box, unlocks or locks the special-increment fields, resets the special
' amounts, and saves the line through SaveLineChanges or DL_General.actualizarLineasDetalle. If
' that line sits inside a composition, it writes the summed total to the shared gg_ldCompo. For
' the delete check boxes ("chkControls"), and for delivery lines in RefreshDeliveryButtonState, it
' scans the layout and enables a button while any delete box is checked. The handlers share
' form-level fields such as gg_ldElementos, gg_ldGrupos and gg_ldCompo, so whichever ran last
' decides what those fields hold.
Imports System.IO
Imports DataLayer

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared handler for several check boxes, dispatched on the sender's Name. It assumes the
    ''' sender is a CheckBox whose grandparent is the detail line control. A failed cast or a
    ''' missing control is caught and logged by the Catch at the end and is not rethrown.
    ''' </summary>
    Public Sub chkControl_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' While gg_saltar_cambio_check_especial is set, the handler returns at once. Code that
            ' sets the flag can then change check states without triggering recalculation or
            ' saves.
            If gg_saltar_cambio_check_especial Then Exit Sub
            ' The row is highlighted first, before anything else runs. The lookup below for lines
            ' outside a composition indexes LayoutGrid with g_idFilaMarcada.
            Me.HighlightSelectedRow(sender, New System.EventArgs())
            Select Case CType(sender, CheckBox).Name
                Case "chkControl"
                    Select Case CType(sender, CheckBox).Parent.Parent.GetType.Name
                        Case "LineaDetalleElementos"
                            ' Lines with an empty compo are read from LayoutGrid at the marked row
                            ' index. Lines that belong to a composition are taken directly from
                            ' the check box's grandparent. In both cases the chosen line is stored
                            ' in the shared gg_ldElementos.
                            If CType(CType(sender, CheckBox).Parent.Parent, LineaDetalleElementos).compo.Trim.Length = 0 Then
                                gg_ldElementos = CType(Me.LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleElementos)
                            Else
                                gg_ldElementos = CType(CType(sender, CheckBox).Parent.Parent, LineaDetalleElementos)
                            End If
                            gg_ldElementos.TxtLineaIncrementoEspecial.ForeColor = Color.FromArgb(36, 125, 206)
                            If gg_ldElementos.ChkEspecial.CheckState = CheckState.Checked Then
                                ' Catalog-type lines unlock only the currency increment box. Other
                                ' element types unlock both the increment box and the currency
                                ' increment box.
                                If gg_ldElementos.tipo = Constantes.ELEMENTOS_TIPO_CATALOGO Then
                                    gg_ldElementos.TxtLineaIncrementoEspecialMoneda.ReadOnly = False
                                    gg_ldElementos.TxtLineaIncrementoEspecialMoneda.BackColor = Color.White
                                Else
                                    gg_ldElementos.TxtLineaIncrementoEspecial.ReadOnly = False
                                    gg_ldElementos.TxtLineaIncrementoEspecial.BackColor = Color.White
                                    gg_ldElementos.TxtLineaIncrementoEspecialMoneda.ReadOnly = False
                                    gg_ldElementos.TxtLineaIncrementoEspecialMoneda.BackColor = Color.White
                                End If
                                ' especial is a string field, so the flag is stored as the text of
                                ' a Boolean. SaveLineChanges is then called with all of its option
                                ' flags off.
                                gg_ldElementos.especial = CStr(True)
                                SaveLineChanges(gg_ldElementos, False, False, False, False, False)
                            Else
                                ' Unchecking locks both increment boxes and greys them out before
                                ' the amounts are reset.
                                gg_ldElementos.TxtLineaIncrementoEspecial.ReadOnly = True
                                gg_ldElementos.TxtLineaIncrementoEspecial.BackColor = Color.LightGray
                                gg_ldElementos.TxtLineaIncrementoEspecialMoneda.ReadOnly = True
                                gg_ldElementos.TxtLineaIncrementoEspecialMoneda.BackColor = Color.LightGray
                                ' Lines whose catalog name is COLUMNAS_COMPENSACION go to the full
                                ' recalculation branch below. All other lines only strip the
                                ' special amount from importe_punto.
                                If gg_ldElementos.nombre_catalogo.Trim <> Constantes.COLUMNAS_COMPENSACION Then
                                    Dim gg_dInfoCatalogo As New DirectoryInfo(gg_rutaCatalogosLanneRix)
                                    Dim gg_fInfoCatalogo As FileInfo() = gg_dInfoCatalogo.GetFiles(gg_ldElementos.codigo_fabricante.Trim & Constantes.CHAR_UNDERSCORE & gg_ldElementos.codigo_catalogo.Trim & Constantes.CAT_EXTENSION_EXCEL)
                                    Dim gg_arrNombreCatalogo() As String = Nothing
                                    Dim gg_strCatalogoTitulo As String = String.Empty
                                    Dim gg_strCatalogoCodigoTarifa As String = String.Empty
                                    Dim gg_strCatalogoNombre As String = Constantes.STRING_MISMO_CATALOGO
                                    ' Each file name from the catalog folder is split on
                                    ' underscores. Only names with exactly three parts change
                                    ' gg_strCatalogoNombre, and for several matches the last file
                                    ' wins.
                                    For Each gg_fiCatalogo As FileInfo In gg_fInfoCatalogo
                                        gg_arrNombreCatalogo = gg_fiCatalogo.Name.Split("_"c)
                                        If gg_arrNombreCatalogo.Length = 3 Then gg_strCatalogoNombre = gg_arrNombreCatalogo(0).Trim & Constantes.STRING_BRACKET_OPEN & gg_arrNombreCatalogo(1).Trim & Constantes.STRING_BRACKET_CLOSE_ARROW_RIGHT & gg_arrNombreCatalogo(2).Trim
                                    Next

                                    ' The check tests whether importe_punto minus importe_especial
                                    ' still equals punto. Example: punto 100, importe_punto 150
                                    ' and importe_especial 30 give 120, which differs from 100.
                                    ' That takes the first branch, where importe_punto becomes
                                    ' 120. With importe_punto 130 the result is 100, which
                                    ' matches, so importe_punto is simply reset to punto.
                                    If gg_ldElementos.punto <> CDbl(gg_ldElementos.importe_punto - gg_ldElementos.importe_especial) Then
                                        gg_ldElementos.TxtLineaIncrementoEspecial.Text = 0
                                        gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = 0
                                        ' The displayed point amount is computed from the old
                                        ' importe_especial. That is why this line and the field
                                        ' assignment below run before importe_especial is zeroed.
                                        gg_ldElementos.TxtLineaImportePunto.Text = CDbl(gg_ldElementos.importe_punto - gg_ldElementos.importe_especial)
                                        gg_ldElementos.especial = Constantes.STRING_FALSO
                                        gg_ldElementos.TxtLineaResEspecial.Text = Constantes.STRING_VACIO
                                        gg_ldElementos.res_especial = Constantes.STRING_SIN_CATEGORIA
                                        gg_ldElementos.importe_punto = CDbl(gg_ldElementos.importe_punto - gg_ldElementos.importe_especial)
                                        gg_ldElementos.importe_especial = 0
                                        gg_ldElementos.incremento_especial_moneda = 0
                                        ' This save passes different option flags from the one in
                                        ' the matching branch. The last two flags are True here
                                        ' and False there.
                                        SaveLineChanges(gg_ldElementos, False, True, False, True, True)
                                    Else
                                        ' importe_punto is put back to the plain punto value, and
                                        ' the special fields are zeroed.
                                        gg_ldElementos.importe_especial = 0
                                        gg_ldElementos.incremento_especial_moneda = 0
                                        gg_ldElementos.importe_punto = gg_ldElementos.punto
                                        gg_ldElementos.TxtLineaIncrementoEspecial.Text = 0
                                        gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = 0
                                        gg_ldElementos.TxtLineaImportePunto.Text = gg_ldElementos.punto
                                        gg_ldElementos.especial = Constantes.STRING_FALSO
                                        gg_ldElementos.TxtLineaResEspecial.Text = Constantes.STRING_SIN_CATEGORIA
                                        gg_ldElementos.res_especial = Constantes.STRING_SIN_CATEGORIA
                                        SaveLineChanges(gg_ldElementos, False, True, False, False, False)
                                    End If
                                Else
                                    ' For compensation lines every special flag and amount is
                                    ' cleared, and the line amounts are rebuilt from scratch. Here
                                    ' importe_punto becomes 0 rather than punto.
                                    gg_ldElementos.especial = CStr(False)
                                    gg_ldElementos.especialAlto = False
                                    gg_ldElementos.especialAncho = False
                                    gg_ldElementos.especialFondo = False
                                    gg_ldElementos.res_especial = Constantes.STRING_SIN_CATEGORIA
                                    gg_ldElementos.importe_especial = 0
                                    gg_ldElementos.incremento_especial_moneda = 0
                                    gg_ldElementos.importe_punto = 0
                                    ' importe is precio times cantidad, and importe_neto subtracts
                                    ' dto as a percentage. Example: precio 20 and cantidad 3 give
                                    ' 60. With dto 10, importe_neto is 60 minus 6, which is 54.
                                    gg_ldElementos.importe = gg_ldElementos.precio * gg_ldElementos.cantidad
                                    gg_ldElementos.importe_neto = gg_ldElementos.importe - ((gg_ldElementos.importe * gg_ldElementos.dto) / 100)

                                    ' Each amount is rounded to gg_decimales_importes decimals
                                    ' before it is written. The stored values and the text boxes
                                    ' then agree.
                                    gg_ldElementos.punto = DL_General.redondeo(gg_ldElementos.punto, gg_decimales_importes)
                                    gg_ldElementos.precio = DL_General.redondeo(gg_ldElementos.precio, gg_decimales_importes)
                                    gg_ldElementos.importe = DL_General.redondeo(gg_ldElementos.importe, gg_decimales_importes)
                                    gg_ldElementos.importe_neto = DL_General.redondeo(gg_ldElementos.importe_neto, gg_decimales_importes)

                                    ' The recalculated line is written straight through
                                    ' DL_General.actualizarLineasDetalle instead of
                                    ' SaveLineChanges. Every dimension, flag and amount is passed
                                    ' explicitly, including the group amounts.
                                    DL_General.actualizarLineasDetalle(gg_ldElementos.id, gg_ldElementos.alto, gg_ldElementos.largo, gg_ldElementos.fondo,
                                                    gg_ldElementos.especial, gg_ldElementos.especialAncho, gg_ldElementos.especialAlto, gg_ldElementos.especialFondo,
                                                    gg_ldElementos.funcion_aux, gg_ldElementos.funcion_calcula, gg_ldElementos.precio, gg_ldElementos.importe,
                                                    gg_ldElementos.importe_especial, gg_ldElementos.incremento_especial_moneda, gg_ldElementos.importe_punto,
                                                    gg_ldElementos.importe_neto, gg_ldElementos.punto, gg_ldElementos.precio_grupo, gg_ldElementos.importe_grupo,
                                                    gg_ldElementos.importe_neto_grupo, True, False)

                                    ' The result text joins res and res_parametrico with
                                    ' STRING_CONJUNCION_PARAMETRICO, and the outer ends are
                                    ' trimmed.
                                    gg_ldElementos.TxtLineaRes.Text = CStr(gg_ldElementos.res & Constantes.STRING_CONJUNCION_PARAMETRICO & gg_ldElementos.res_parametrico).Trim
                                    gg_ldElementos.TxtLineaResEspecial.Text = gg_ldElementos.res_especial.Trim
                                    gg_ldElementos.TxtLineaPunto.Text = gg_ldElementos.punto
                                    gg_ldElementos.TxtLineaPrecio.Text = gg_ldElementos.precio
                                    gg_ldElementos.TxtLineaIncrementoEspecial.Text = gg_ldElementos.importe_especial
                                    gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = gg_ldElementos.incremento_especial_moneda
                                    gg_ldElementos.TxtLineaImportePunto.Text = gg_ldElementos.importe_punto
                                    gg_ldElementos.TxtLineaImporte.Text = gg_ldElementos.importe
                                    gg_ldElementos.TxtLineaImporteNeto.Text = gg_ldElementos.importe_neto

                                    ' This replaces the point amount shown just above. The new
                                    ' value is soloEnteros of punto plus soloEnteros of
                                    ' importe_especial, and importe_especial is 0 at this point.
                                    gg_ldElementos.TxtLineaImportePunto.Text = DL_General.soloEnteros(gg_ldElementos.punto) + DL_General.soloEnteros(gg_ldElementos.importe_especial)
                                    ' Budget totals are reloaded only in this compensation branch.
                                    ' The other branches rely on SaveLineChanges.
                                    LoadBudgetTotals(False)
                                End If

                                ' For a line inside a composition, the net amounts of all dataset
                                ' rows matched by FILTRO_HIJOS_COMPO and the compo code are
                                ' summed. Example: children of 54 and 46 give 100, which is
                                ' written to the shared gg_ldCompo. The rows come from
                                ' gg_dsLineasDetalle, not from the controls on screen.
                                If gg_ldElementos.compo.Trim.Length > 0 Then
                                    Dim gg_maxImporteCompo As Double = 0
                                    ' The filter is built by joining the constant prefix, the
                                    ' trimmed compo code and a closing single quote.
                                    Dim gg_drCompos() As DataRow = gg_dsLineasDetalle.Tables(0).Select(Constantes.FILTRO_HIJOS_COMPO & gg_ldElementos.compo.Trim & Constantes.STRING_COMILLA_SIMPLE)
                                    Dim gg_drCompo As DataRow
                                    For Each gg_drCompo In gg_drCompos
                                        gg_maxImporteCompo = gg_maxImporteCompo + gg_drCompo(Constantes.IMPORTE_NETO)
                                    Next
                                    ' gg_ldCompo is a form-level field that this handler does not
                                    ' set in this branch. It must already refer to the owning
                                    ' composition line, for example from the delete-box scan
                                    ' below.
                                    gg_ldCompo.importe = DL_General.soloEnteros(gg_maxImporteCompo)
                                    gg_ldCompo.TxtLineaImporteNeto.Text = DL_General.soloEnteros(gg_maxImporteCompo)
                                End If
                            End If
                        Case "LineaDetalleGrupos"
                            ' The group case chooses its line the same way as the element case.
                            ' Groups with an empty compo come from LayoutGrid at g_idFilaMarcada,
                            ' and the rest come from the check box's grandparent.
                            If CType(CType(sender, CheckBox).Parent.Parent, LineaDetalleGrupos).compo.Trim.Length = 0 Then
                                gg_ldGrupos = CType(Me.LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos)
                            Else
                                gg_ldGrupos = CType(CType(sender, CheckBox).Parent.Parent, LineaDetalleGrupos)
                            End If
                            gg_ldGrupos.GetLineaIncrementoEspecialTextBox().ForeColor = Color.FromArgb(36, 125, 206)
                            ' Unlike element lines, group lines always unlock both increment boxes
                            ' when checked.
                            If gg_ldGrupos.GetEspecialCheckBox().CheckState = CheckState.Checked Then
                                gg_ldGrupos.GetLineaIncrementoEspecialTextBox().ReadOnly = False
                                gg_ldGrupos.GetLineaIncrementoEspecialTextBox().BackColor = Color.White
                                gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox().ReadOnly = False
                                gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox().BackColor = Color.White
                                gg_ldGrupos.especial = CStr(True)
                                SaveLineChanges(gg_ldGrupos, False, False, False, False, False)
                            Else
                                gg_ldGrupos.especial = CStr(False)
                                gg_ldGrupos.especialAlto = False
                                gg_ldGrupos.especialAncho = False
                                gg_ldGrupos.especialFondo = False
                                ' dto is reloaded from the discount text box, converted implicitly
                                ' from its text, before the line is saved.
                                gg_ldGrupos.dto = gg_ldGrupos.GetLineaDtoTextBox().Text
                                gg_ldGrupos.GetLineaResEspecialTextBox().Text = Constantes.STRING_SIN_CATEGORIA
                                gg_ldGrupos.res_especial = Constantes.STRING_FALSO
                                gg_ldGrupos.GetLineaIncrementoEspecialTextBox().ReadOnly = True
                                gg_ldGrupos.GetLineaIncrementoEspecialTextBox().BackColor = Color.LightGray
                                gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox().ReadOnly = True
                                gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox().BackColor = Color.LightGray
                                ' Unchecking a group's special box also unchecks the special box
                                ' of every LineaDetalleElementosGrupos nested in its second layout
                                ' panel. Controls of any other type in that panel are skipped.
                                For Each gg_ctrlGenericoElementoGruposPeq As Control In gg_ldGrupos.GetTableLayoutPanel2().Controls
                                    Select Case gg_ctrlGenericoElementoGruposPeq.GetType.Name
                                        Case "LineaDetalleElementosGrupos"
                                            CType(gg_ctrlGenericoElementoGruposPeq, LineaDetalleElementosGrupos).GetSpecialCheckBox().Checked = False
                                    End Select
                                Next

                                ' This uses the same punto versus importe_punto minus
                                ' importe_especial check as element lines. Here, though, the first
                                ' branch keeps importe_punto and only displays it.
                                If gg_ldGrupos.punto <> CDbl(gg_ldGrupos.importe_punto - gg_ldGrupos.importe_especial) Then
                                    gg_ldGrupos.importe_especial = 0
                                    gg_ldGrupos.incremento_especial_moneda = 0
                                    gg_ldGrupos.GetLineaIncrementoEspecialTextBox().Text = 0
                                    gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox().Text = 0
                                    gg_ldGrupos.GetLineaImportePuntoTextBox().Text = gg_ldGrupos.importe_punto
                                    gg_ldGrupos.especial = Constantes.CATEGORIA_ESPECIAL
                                    gg_ldGrupos.GetLineaResEspecialTextBox().Text = Constantes.CATEGORIA_DTO
                                    gg_ldGrupos.res_especial = Constantes.STRING_P_VACIO
                                    SaveLineChanges(gg_ldGrupos, False, True, False, True, True)
                                Else
                                    gg_ldGrupos.importe_especial = 0
                                    gg_ldGrupos.incremento_especial_moneda = 0
                                    gg_ldGrupos.importe_punto = gg_ldGrupos.punto
                                    gg_ldGrupos.GetLineaIncrementoEspecialTextBox().Text = 0
                                    gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox().Text = 0
                                    gg_ldGrupos.GetLineaImportePuntoTextBox().Text = gg_ldGrupos.punto
                                    gg_ldGrupos.especial = Constantes.STRING_P_DOBLE_DOBLE
                                    gg_ldGrupos.GetLineaResEspecialTextBox().Text = Constantes.STRING_P_DOBLE_PUNTO
                                    gg_ldGrupos.res_especial = Constantes.STRING_SIN_CATEGORIA
                                    SaveLineChanges(gg_ldGrupos, False, True, False, True, False)
                                End If

                                ' For a grouped line inside a composition, the TOTAL_GRUPOS column
                                ' is summed instead of IMPORTE_NETO. The filter ends with
                                ' FILTRO_HIJOS_GRUPOS_CLOSE.
                                If gg_ldGrupos.compo.Trim.Length > 0 Then
                                    Dim gg_maxImporteCompo As Double = 0
                                    Dim gg_drCompos() As DataRow = gg_dsLineasDetalle.Tables(0).Select(Constantes.FILTRO_HIJOS_GRUPOS_COMPO & gg_ldGrupos.compo.Trim & Constantes.FILTRO_HIJOS_GRUPOS_CLOSE)
                                    Dim gg_drCompo As DataRow
                                    For Each gg_drCompo In gg_drCompos
                                        gg_maxImporteCompo = gg_maxImporteCompo + gg_drCompo(Constantes.TOTAL_GRUPOS)
                                    Next
                                    gg_ldCompo.importe = DL_General.soloEnteros(gg_maxImporteCompo)
                                    gg_ldCompo.TxtLineaImporteNeto.Text = DL_General.soloEnteros(gg_maxImporteCompo)
                                End If
                            End If
                    End Select
                ' A delete check box changed, so every line in LayoutGrid is scanned, and so are
                ' the groups and elements inside each composition's TableLayoutPanel22. The scan
                ' stops at the first checked delete box it finds.
                Case "chkControls"
                    For i As Integer = 0 To Me.LayoutGrid.Controls.Count - 1
                        Select Case Me.LayoutGrid.Controls(i).GetType.Name
                            Case "LineaDetalleGrupos"
                                ' The scan reuses the shared gg_ldGrupos, gg_ldElementos and
                                ' gg_ldCompo fields. After it runs, they point at the last line
                                ' examined of each type.
                                gg_ldGrupos = CType(Me.LayoutGrid.Controls(i), LineaDetalleGrupos)
                                If gg_ldGrupos.GetBorrarCheckBox().CheckState = CheckState.Checked Then
                                    ' When gg_restriccion_borrar_presupuestos is set and a delete
                                    ' box is checked, the handler exits without touching
                                    ' NextButton. The button keeps whatever state it had.
                                    If Not gg_restriccion_borrar_presupuestos Then
                                        Me.NextButton.Enabled = True
                                    End If
                                    Exit Sub
                                End If
                            Case "LineaDetalleElementos"
                                gg_ldElementos = CType(Me.LayoutGrid.Controls(i), LineaDetalleElementos)
                                If gg_ldElementos.ChkBorrar.CheckState = CheckState.Checked Then
                                    If Not gg_restriccion_borrar_presupuestos Then
                                        Me.NextButton.Enabled = True
                                    End If
                                    Exit Sub
                                End If
                            Case "LineaDetalleComposicion"
                                gg_ldCompo = CType(Me.LayoutGrid.Controls(i), LineaDetalleComposicion)
                                If gg_ldCompo.ChkBorrar.CheckState = CheckState.Checked Then
                                    If Not gg_restriccion_borrar_presupuestos Then
                                        Me.NextButton.Enabled = True
                                    End If
                                    Exit Sub
                                Else
                                    ' A composition that is not itself marked is searched one
                                    ' level down, through its own groups and elements. Deeper
                                    ' nesting is not searched.
                                    For Each ctrlGenerico As Control In gg_ldCompo.TableLayoutPanel22.Controls
                                        Select Case ctrlGenerico.GetType.Name
                                            Case "LineaDetalleGrupos"
                                                gg_ldGrupos = CType(ctrlGenerico, LineaDetalleGrupos)
                                                If gg_ldGrupos.GetBorrarCheckBox().CheckState = CheckState.Checked Then
                                                    If Not gg_restriccion_borrar_presupuestos Then
                                                        Me.NextButton.Enabled = True
                                                    End If
                                                    Exit Sub
                                                End If
                                            Case "LineaDetalleElementos"
                                                gg_ldElementos = CType(ctrlGenerico, LineaDetalleElementos)
                                                If gg_ldElementos.ChkBorrar.CheckState = CheckState.Checked Then
                                                    If Not gg_restriccion_borrar_presupuestos Then
                                                        Me.NextButton.Enabled = True
                                                    End If
                                                    Exit Sub
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                    ' This is reached only when no delete box was found checked, so NextButton is
                    ' disabled.
                    Me.NextButton.Enabled = False
            End Select
        Catch ex As Exception
            ' Any exception is written to the log with the failing method's name and full text. It
            ' is then swallowed, so the UI may be left partly updated.
            DL_General.escribirFicheroLog(MSG1_CheckBox_en_ & ex.TargetSite.Name & MSG2_mensaje_ & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs OnLineControlEnter for the sender first. It then scans MainLayout for
    ''' LineaEntregaCuenta lines and enables ResetButton on the first one whose delete-delivery box
    ''' is checked. It skips this when gg_restriccion_borrar_entregas_cuenta is set.
    ''' </summary>
    Friend Sub RefreshDeliveryButtonState(ByVal sender As Object, ByVal e As EventArgs)

        Try
            OnLineControlEnter(sender, New EventArgs)
            For n As Integer = 0 To Me.MainLayout.Controls.Count - 1
                ' Lines are matched by type name, so controls of any other type in MainLayout are
                ' skipped.
                If Me.MainLayout.Controls(n).GetType.Name = "LineaEntregaCuenta" Then
                    Dim ldEntregaCuenta As LineaEntregaCuenta = CType(Me.MainLayout.Controls(n), LineaEntregaCuenta)
                    If ldEntregaCuenta.GetDeleteDeliveryCheck().CheckState = CheckState.Checked Then
                        If Not gg_restriccion_borrar_entregas_cuenta Then
                            Me.ResetButton.Enabled = True
                        End If
                        ' It exits on the first checked box whether or not the restriction flag
                        ' allowed enabling the button. With the flag set, ResetButton keeps its
                        ' previous state.
                        Exit Sub
                    End If
                End If
            Next n
            ' No delivery line has its delete box checked, so ResetButton is disabled.
            Me.ResetButton.Enabled = False

        Catch ex As Exception
            ' Errors are logged with the same message format as the handler above and are not
            ' rethrown.
            DL_General.escribirFicheroLog(MSG1_CheckBox_en_ & ex.TargetSite.Name & MSG2_mensaje_ & ex.ToString)
        End Try

    End Sub
End Class
End Namespace
