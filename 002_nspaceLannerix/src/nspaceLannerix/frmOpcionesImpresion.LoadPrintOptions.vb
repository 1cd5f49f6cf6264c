' Fills the print options form from stored preferences when it opens. The Load handler calls
' LoadPrintOptions with gs_LANNERIX. That method opens the shared connection gg_cnLanneRix if it
' is closed and runs a scalar query chosen by the mode. When the result says saved settings exist,
' it copies stored values into the CheckBoxes of several containers, each looked up by a prefix
' followed by the control's name. It then reads or resets a font size and a text value, fills two
' text boxes through DL_General by late binding, and selects an item in TotalsSymbolComboBox,
' replacing the shared CurrentCommand before every query.
Imports Microsoft.VisualBasic.CompilerServices
Imports nspaceLannerix.CL_Aplicacion.ClasesImpresion
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits Form

#Region "Variables del formulario (variables globales)"

#End Region

#Region "Métodos"
    ''' <summary>
    ''' From this handler the mode is always gs_LANNERIX, so on form load the first Case branch is
    ''' the one taken.
    ''' </summary>
    Private Sub frmOpcionesImpresion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadPrintOptions(gs_LANNERIX)
    End Sub
    ''' <summary>
    ''' ConQue picks the existence query and the key prefixes by Select Case string equality. A
    ''' value matching no Case skips all CheckBox restoring, but the font, text, formatted and combo
    ''' sections after the Select still run.
    ''' </summary>
    Private Sub LoadPrintOptions(ByVal ConQue As String)

        Try

            ' HandleToggleAllCheck is detached so that setting Checked values during the load does
            ' not run its toggle logic; the Finally block attaches it again even when an exception
            ' cuts the load short.
            RemoveHandler SummaryOnlyCheck.CheckedChanged, AddressOf HandleToggleAllCheck

            ' All are Object so that ExecuteScalar results and preference lookups can hold any
            ' type, Nothing or DBNull; comparisons such as vAC > 0 then rely on late-bound
            ' conversion.
            Dim vAC, vPF, vBM, vTC, vTM, vFD, vOD, vLOT, vNS, ValorRegistro As Object
            Dim CtrlVariable As Control

            ' The connection is opened only when it is Closed, so an already open shared
            ' connection is reused as it is.
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

            Select Case ConQue

                Case gs_LANNERIX

                    ' CurrentCommand is a shared field, and each query in this method overwrites
                    ' it with a new command.
                    CurrentCommand = gg_cnLanneRix.CreateCommand

                    CurrentCommand.CommandText = gs_sql_Inner_LANNERIX
                    vAC = CurrentCommand.ExecuteScalar
                    ' Only a positive result restores saved values; otherwise every CheckBox keeps
                    ' the state it already had.
                    If vAC > 0 Then

                        ' Only direct children of MainPanel are visited, and controls nested
                        ' inside a child container are not reached. For a CheckBox named
                        ' ShowTotalCheck the lookup key is gs_PREFIJO_AC followed by
                        ' "ShowTotalCheck".
                        For Each CtrlVariable In MainPanel.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_AC + CtrlVariable.Name)
                                ' Nothing means the key was not found and DBNull means it was
                                ' stored empty; in both cases the box keeps its current state.
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        ' MarkModifiedFromOption is detached around the assignment
                                        ' so that loading does not count as a user change. After
                                        ' re-adding, a box that had the handler once still has it
                                        ' once, and a box that lacked it gains it.
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        ' The stored value is converted to Boolean by late
                                        ' binding; a value that cannot convert throws, and control
                                        ' jumps to Catch, skipping every later section.
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        ' This uses the same restore pattern for the direct CheckBoxes of
                        ' RangeGroupBox, with keys built from gs_PREFIJO_FD.
                        For Each CtrlVariable In RangeGroupBox.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_FD & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next
                        ' This uses the same restore pattern for OrientationGroupBox, with keys
                        ' built from gs_PREFIJO_NS.
                        For Each CtrlVariable In OrientationGroupBox.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_NS & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        ' This uses the same restore pattern for CopiesGroupBox, with keys built
                        ' from gs_PREFIJO_TM.
                        For Each CtrlVariable In CopiesGroupBox.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_TM & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        ' This uses the same restore pattern for DeliveriesPanel, with keys built
                        ' from gs_PREFIJO_TC. This container is restored only in this branch.
                        For Each CtrlVariable In DeliveriesPanel.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_TC & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        ' This uses the same restore pattern for GeneralSettingsPanel, with keys
                        ' built from gs_PREFIJO_BM.
                        For Each CtrlVariable In GeneralSettingsPanel.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_BM & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                    End If

                ' This branch tests for zero instead of for a positive value. Zero sets four fixed
                ' defaults, and any other result, negative ones included, restores from
                ' preferences.
                Case gs_SELECCION

                    CurrentCommand = gg_cnLanneRix.CreateCommand

                    CurrentCommand.CommandText = gs_sql_Inner_FendazoSeleccion
                    vAC = CurrentCommand.ExecuteScalar
                    If vAC = 0 Then
                        ' Unlike the restore loops, these assignments keep MarkModifiedFromOption
                        ' attached, so any such handler on these boxes runs when the value
                        ' actually changes.
                        ShowCatalogCheck.Checked = True
                        ShowReferenceCheck.Checked = True
                        ShowTotalCheck.Checked = True
                        ShowImageElementsCheck.Checked = False
                    Else

                        ' The restore loops in this branch cover five containers (no
                        ' DeliveriesPanel) and pair containers with prefixes as written in each
                        ' loop.
                        For Each CtrlVariable In MainPanel.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_AC & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        For Each CtrlVariable In RangeGroupBox.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_BM & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        For Each CtrlVariable In OrientationGroupBox.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_FD & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        For Each CtrlVariable In CopiesGroupBox.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_NS & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        For Each CtrlVariable In GeneralSettingsPanel.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_AC & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                    End If

                ' The Case value comes from a text table at run time. If that text equals
                ' gs_LANNERIX or gs_SELECCION, the earlier Case wins and this branch never runs.
                Case AppGlobals.CaptionTexts.GetText(741582167)

                    CurrentCommand = gg_cnLanneRix.CreateCommand

                    ' The existence query text also comes from the text table, and as in the first
                    ' branch only a positive result restores values.
                    CurrentCommand.CommandText = AppStrings.ConfigTexts.GetText(741582097)
                    vAC = CurrentCommand.ExecuteScalar
                    If vAC > 0 Then

                        For Each CtrlVariable In MainPanel.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ' The prefix for each container in this branch is fetched from a
                                ' text table on every iteration and then followed by the control
                                ' name.
                                ValorRegistro = getRegistroTablaPreferencias(AppGlobals.LabelTexts.GetText(741582121) & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        For Each CtrlVariable In RangeGroupBox.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(AppGlobals.MessageTexts.GetText(741582161) & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        For Each CtrlVariable In OrientationGroupBox.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(AppGlobals.QueryTexts.GetText(741582298) & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        For Each CtrlVariable In CopiesGroupBox.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ValorRegistro = getRegistroTablaPreferencias(AppStrings.SqlTexts.GetText(741582186) & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                        For Each CtrlVariable In GeneralSettingsPanel.Controls
                            If TypeOf CtrlVariable Is CheckBox Then
                                ' GeneralSettingsPanel here uses the gs_PREFIJO_BM constant
                                ' instead of a looked-up text.
                                ValorRegistro = getRegistroTablaPreferencias(gs_PREFIJO_BM & CtrlVariable.Name)
                                If Not IsNothing(ValorRegistro) Then
                                    If Not ValorRegistro Is DBNull.Value Then
                                        RemoveHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                        CType(CtrlVariable, CheckBox).Checked = ValorRegistro
                                        AddHandler CType(CtrlVariable, CheckBox).CheckedChanged, AddressOf MarkModifiedFromOption
                                    End If
                                End If
                            End If
                        Next

                    End If

            End Select

            ' From here on the code runs for every mode. The connection is checked again because
            ' it may have been closed during the branch.
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand = gg_cnLanneRix.CreateCommand
            CurrentCommand.CommandText = gs_sql_Inner_LetraDeScripcion
            vLOT = CurrentCommand.ExecuteScalar
            ' Only a result of exactly 1 reads the stored size; 0, 2 or Nothing take the reset
            ' path.
            If vLOT = 1 Then
                vTC = getRegistroTablaPreferencias(gs_PREFIJO_NS + "TC")
                If Not IsNothing(vTC) Then
                    If Not vTC Is DBNull.Value Then
                        ' For a stored 10 the trackbar shows 10, the label shows "10", and the
                        ' sample uses gs_px_VerdanaNormal at 10 points. CInt rounds half to even,
                        ' so 8.5 becomes 8, and a value outside the trackbar's Minimum to Maximum
                        ' range throws into Catch.
                        SizeTrackBar.Value = CInt(vTC)
                        SizeLabel.Text = CStr(vTC)
                        SampleTextLabel.Font = New Font(gs_px_VerdanaNormal, CSng(vTC), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    Else
                        ' Deleting and then inserting replaces whatever the key held with 8.0F.
                        ' The trackbar, label and sample font are not updated, so they keep their
                        ' current values until the next load.
                        borrarRegistroTablaPreferencias(gs_PREFIJO_NS + "TC")
                        insertarRegistroTablaPreferencias(gs_PREFIJO_NS + "TC", 8.0F)
                    End If
                Else
                    borrarRegistroTablaPreferencias(gs_PREFIJO_NS + "TC")
                    insertarRegistroTablaPreferencias(gs_PREFIJO_NS + "TC", 8.0F)
                End If
            Else
                ' When the size setting is not enabled, the default 8.0F is written under the
                ' gs_PREFIJO_FD key instead, again without touching the controls.
                borrarRegistroTablaPreferencias(gs_PREFIJO_FD + "TC")
                insertarRegistroTablaPreferencias(gs_PREFIJO_FD + "TC", 8.0F)
            End If

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand = gg_cnLanneRix.CreateCommand
            CurrentCommand.CommandText = gs_sql_Inner_TamanoCodigoPrenda
            vTM = CurrentCommand.ExecuteScalar
            ' This follows the same enable-then-read pattern for VatTextBox; each fallback both
            ' stores gs_cPORDEFECTO and shows it, so the box is never left without a value.
            If vTM = 1 Then
                vNS = getRegistroTablaPreferencias(gs_PREFIJO_NS + "NS")
                If Not IsNothing(vNS) Then
                    If Not vNS Is DBNull.Value Then
                        ' The stored value is converted to String by late binding when it is
                        ' assigned to Text.
                        VatTextBox.Text = vNS
                    Else
                        borrarRegistroTablaPreferencias(gs_PREFIJO_NS + "NS")
                        insertarRegistroTablaPreferencias(gs_PREFIJO_NS + "NS", gs_cPORDEFECTO)
                        VatTextBox.Text = gs_cPORDEFECTO
                    End If
                Else
                    ' A missing key resets the gs_PREFIJO_FD entry, while a stored DBNull resets
                    ' the gs_PREFIJO_NS entry.
                    borrarRegistroTablaPreferencias(gs_PREFIJO_FD + "NS")
                    insertarRegistroTablaPreferencias(gs_PREFIJO_FD + "NS", gs_cPORDEFECTO)
                    VatTextBox.Text = gs_cPORDEFECTO
                End If
            Else
                borrarRegistroTablaPreferencias(gs_PREFIJO_FD + "NS")
                insertarRegistroTablaPreferencias(gs_PREFIJO_FD + "NS", gs_cPORDEFECTO)
                VatTextBox.Text = gs_cPORDEFECTO
            End If

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand = gg_cnLanneRix.CreateCommand

            CurrentCommand.CommandText = gs_sql_Inner_CarpetaPorDefecto
            vPF = CurrentCommand.ExecuteScalar
            ' vPF first holds the query's flag and is then reused for the stored value. When the
            ' flag is not 1 or nothing is stored, PhoneTextBox keeps its text and no default is
            ' written.
            If vPF = 1 Then
                vPF = getRegistroTablaPreferencias(gs_PREFIJO_PF)
                If Not IsNothing(vPF) Then
                    If Not vPF Is DBNull.Value Then
                        ' LateGet with a Nothing instance and GetType(DL_General) calls a shared
                        ' member of DL_General named by the text table, passing vPF as its only
                        ' argument. If the member does not exist, MissingMemberException goes to
                        ' Catch.
                        PhoneTextBox.Text = NewLateBinding.LateGet(Nothing, GetType(DL_General), AppStrings.MiscTexts.GetText(741582194), New Object() {vPF}, Nothing, Nothing, Nothing)
                    End If
                End If
            End If

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand = gg_cnLanneRix.CreateCommand

            CurrentCommand.CommandText = AppStrings.SqlTexts.GetText(741582176)
            vOD = CurrentCommand.ExecuteScalar
            ' This is the same pattern for ScheduleTextBox. The query, the preference key and the
            ' DL_General member name all come from text tables, and a flag other than 1 leaves the
            ' box unchanged.
            If vOD = 1 Then
                vOD = getRegistroTablaPreferencias(AppGlobals.MessageTexts.GetText(741582180))
                If Not IsNothing(vOD) Then
                    If Not vOD Is DBNull.Value Then
                        ScheduleTextBox.Text = NewLateBinding.LateGet(Nothing, GetType(DL_General), AppGlobals.LabelTexts.GetText(741582140), New Object() {vOD}, Nothing, Nothing, Nothing)
                    End If
                End If
            End If

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand = gg_cnLanneRix.CreateCommand
            CurrentCommand.CommandText = gs_sql_Inner_FuentePorDefecto
            vFD = CurrentCommand.ExecuteScalar
            ' ExecuteScalar gives Nothing when the query returns no rows, and DBNull when the
            ' first value is null. DBNull is not Nothing, so it goes on to the Contains test and,
            ' unless the list holds it, falls back to the default item.
            If Not vFD Is Nothing Then
                ' Contains and IndexOf compare with Equals, so the scalar must match an item in
                ' both type and value; a numeric result never matches string items.
                If TotalsSymbolComboBox.Items.Contains(vFD) Then
                    Me.TotalsSymbolComboBox.SelectedIndex = TotalsSymbolComboBox.Items.IndexOf(vFD)
                Else
                    ' IndexOf returns -1 when gs_LETRA_POR_DEFECTO is not in the list, and
                    ' SelectedIndex -1 clears the selection instead of throwing.
                    Me.TotalsSymbolComboBox.SelectedIndex = TotalsSymbolComboBox.Items.IndexOf(gs_LETRA_POR_DEFECTO)
                End If
            Else
                ' With no row at all, the item equal to gs_cFENDAZO is selected, or the selection
                ' is cleared when that item is absent.
                Me.TotalsSymbolComboBox.SelectedIndex = TotalsSymbolComboBox.Items.IndexOf(gs_cFENDAZO)
            End If

        Catch ex As Exception
            ' Any exception stops the rest of the load, but values already applied stay. The log
            ' line joins the function label, the failing method's name and the full exception
            ' text.
            escribirFicheroLog(gs_FUN_CargarOpcionesImpresion + gs_PUNTO + ex.TargetSite.Name + gs_DOS_PUNTOS + ex.ToString)
        Finally
            ' Re-adding here pairs with the removal at the start, so after every load
            ' SummaryOnlyCheck has the handler attached once more.
            AddHandler SummaryOnlyCheck.CheckedChanged, AddressOf HandleToggleAllCheck
        End Try

    End Sub

#End Region

End Class
End Namespace
