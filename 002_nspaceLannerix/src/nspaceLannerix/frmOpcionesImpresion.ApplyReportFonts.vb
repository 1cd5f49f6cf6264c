' Event handlers and helpers for a print-options form. They resize report fields to the trackbar's
' font size, keep a set of option checkboxes consistent with one another, flag unsaved changes,
' and store text fields and preferences. The handlers share state: _savedShowFinishes and
' _savedFinishesPosition remember the finishes boxes, _hasPendingAction flags edits, and
' _listingName and _documentId choose behaviour and the target row. Several handlers detach
' another handler's CheckedChanged subscription before changing a box in code and reattach it
' afterwards, so one programmatic change does not set off the other handler. Text saves use the
' shared OleDb connection, which is opened only when it is found closed.
Imports Excel = Microsoft.Office.Interop.Excel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports DataLayer.DL_General
Imports nspaceLannerix.Funciones
Imports System.Data.Odbc
Imports System.Data.OleDb

Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits System.Windows.Forms.Form

    'Esta función prepara los informes, eso es, le pone la cara nueva. 
    'dejamos los distintos objetos del informe con el mismo tipo de letra y el tamaño modificado en función 
    'del trackbar.
    Private Sub ApplyReportFonts(ByVal Sender As Object)
        ' Any exception, including a failed cast of Sender, is logged and not rethrown. Fonts
        ' already applied before the failure stay applied.
        Try
            ' Dispatches on the runtime type name of Sender. A report whose type name matches none
            ' of the five cases is left unchanged.
            Select Case Sender.GetType().Name
                Case AppGlobals.LabelTexts.GetString(741582282)
                    ' Only sections whose name contains the lookup text are restyled, and inside
                    ' them only FieldObject items. Text objects, lines and other kinds keep their
                    ' fonts.
                    For Each repSec As CrystalDecisions.CrystalReports.Engine.Section In CType(CType(Sender, listadoPresupuesto).ReportDefinition.Sections, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                        If repSec.Name.Contains(AppGlobals.ErrorTexts.GetString(741582307)) Then
                            For Each repObj As CrystalDecisions.CrystalReports.Engine.ReportObject In CType(repSec.ReportObjects, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                                If repObj.Kind = CrystalDecisions.Shared.ReportObjectKind.FieldObject Then
                                    Dim fo As CrystalDecisions.CrystalReports.Engine.FieldObject = DirectCast(repObj, CrystalDecisions.CrystalReports.Engine.FieldObject)
                                    Dim ff As CrystalDecisions.CrystalReports.Engine.FieldFormat = fo.FieldFormat
                                    ' A new Font is built for every field, using the configured
                                    ' family and the trackbar value as the point size. For
                                    ' example, a trackbar at 9 gives 9.0 points on each field.
                                    fo.ApplyFont(New Font(AppStrings.ConfigTexts.GetString(741582127), CType(SizeTrackBar.Value, Single)))
                                End If
                            Next
                        End If
                    Next
                Case AppGlobals.ErrorTexts.GetString(741582304)
                    ' Same pass as above, for the order listing. Its section filter uses the same
                    ' lookup key as the account-delivery case.
                    For Each repSec As CrystalDecisions.CrystalReports.Engine.Section In CType(CType(Sender, listadoPedido).ReportDefinition.Sections, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                        If repSec.Name.Contains(AppGlobals.LabelTexts.GetString(741582283)) Then
                            For Each repObj As CrystalDecisions.CrystalReports.Engine.ReportObject In CType(repSec.ReportObjects, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                                If repObj.Kind = CrystalDecisions.Shared.ReportObjectKind.FieldObject Then
                                    Dim fo As CrystalDecisions.CrystalReports.Engine.FieldObject = DirectCast(repObj, CrystalDecisions.CrystalReports.Engine.FieldObject)
                                    Dim ff As CrystalDecisions.CrystalReports.Engine.FieldFormat = fo.FieldFormat
                                    fo.ApplyFont(New Font(AppStrings.ConfigTexts.GetString(741582127), CType(SizeTrackBar.Value, Single)))
                                End If
                            Next
                        End If
                    Next
                Case AppGlobals.ErrorTexts.GetString(741582305)
                    ' Same pass, for accepted offers. Its section filter uses the same key as the
                    ' delivery-notes case below.
                    For Each repSec As CrystalDecisions.CrystalReports.Engine.Section In CType(CType(Sender, listadoOfertaAceptada).ReportDefinition.Sections, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                        If repSec.Name.Contains(AppGlobals.LabelTexts.GetString(741582280)) Then
                            For Each repObj As CrystalDecisions.CrystalReports.Engine.ReportObject In CType(repSec.ReportObjects, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                                If repObj.Kind = CrystalDecisions.Shared.ReportObjectKind.FieldObject Then
                                    Dim fo As CrystalDecisions.CrystalReports.Engine.FieldObject = DirectCast(repObj, CrystalDecisions.CrystalReports.Engine.FieldObject)
                                    Dim ff As CrystalDecisions.CrystalReports.Engine.FieldFormat = fo.FieldFormat
                                    fo.ApplyFont(New Font(AppStrings.ConfigTexts.GetString(741582127), CType(SizeTrackBar.Value, Single)))
                                End If
                            Next
                        End If
                    Next
                Case AppGlobals.ErrorTexts.GetString(741582334)
                    ' Same pass, for delivery notes.
                    For Each repSec As CrystalDecisions.CrystalReports.Engine.Section In CType(CType(Sender, listadoNotasEntrega).ReportDefinition.Sections, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                        If repSec.Name.Contains(AppGlobals.LabelTexts.GetString(741582280)) Then
                            For Each repObj As CrystalDecisions.CrystalReports.Engine.ReportObject In CType(repSec.ReportObjects, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                                If repObj.Kind = CrystalDecisions.Shared.ReportObjectKind.FieldObject Then
                                    Dim fo As CrystalDecisions.CrystalReports.Engine.FieldObject = DirectCast(repObj, CrystalDecisions.CrystalReports.Engine.FieldObject)
                                    Dim ff As CrystalDecisions.CrystalReports.Engine.FieldFormat = fo.FieldFormat
                                    fo.ApplyFont(New Font(AppStrings.ConfigTexts.GetString(741582127), CType(SizeTrackBar.Value, Single)))
                                End If
                            Next
                        End If
                    Next
                Case AppGlobals.ErrorTexts.GetString(741582332)
                    ' Same pass, for account deliveries.
                    For Each repSec As CrystalDecisions.CrystalReports.Engine.Section In CType(CType(Sender, listadoEntregaCuenta).ReportDefinition.Sections, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                        If repSec.Name.Contains(AppGlobals.LabelTexts.GetString(741582283)) Then
                            For Each repObj As CrystalDecisions.CrystalReports.Engine.ReportObject In CType(repSec.ReportObjects, CrystalDecisions.CrystalReports.Engine.SCRCollection)
                                If repObj.Kind = CrystalDecisions.Shared.ReportObjectKind.FieldObject Then
                                    Dim fo As CrystalDecisions.CrystalReports.Engine.FieldObject = DirectCast(repObj, CrystalDecisions.CrystalReports.Engine.FieldObject)
                                    Dim ff As CrystalDecisions.CrystalReports.Engine.FieldFormat = fo.FieldFormat
                                    fo.ApplyFont(New Font(AppStrings.ConfigTexts.GetString(741582127), CType(SizeTrackBar.Value, Single)))
                                End If
                            Next
                        End If
                    Next
            End Select

        Catch ex As Exception
            ' The log line joins a prefix, the name of the failing method, a separator and the
            ' full exception text.
            escribirFicheroLog(AppGlobals.ErrorTexts.GetString(741581138) + ex.TargetSite.Name + AppGlobals.CaptionTexts.GetString(741581152) + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sets the detail checkboxes according to the summary-only box. When summary-only is checked,
    ''' every detail box is cleared. When it is unchecked, a default set is restored: notes,
    ''' special, measurement, price and both finishes boxes on, catalog and images off, and the
    ''' reference box on for one listing only.
    ''' </summary>
    Private Sub HandleToggleAllCheck(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try
            If SummaryOnlyCheck.CheckState = Windows.Forms.CheckState.Checked Then
                ' The informational message appears only when the filter text is blank or
                ' whitespace, and only for the four listing names handled here. The boxes are
                ' cleared in both cases.
                If _filterText.Trim.Length = 0 Then
                    Select Case _listingName
                        Case AppGlobals.MessageTexts.GetString(741582170)
                            Msg(AppStrings.MiscTexts.GetString(741582109), AppGlobals.PromptTexts.GetString(741582280), botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, AppGlobals.LabelTexts.GetString(741581126), 0, True)
                        Case AppGlobals.QueryTexts.GetString(741582275)
                            Msg(AppGlobals.LabelTexts.GetString(741582281), AppGlobals.TitleTexts.GetString(741582170), botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, AppGlobals.MessageTexts.GetString(741581149), 0, True)
                        Case AppStrings.SqlTexts.GetString(741581120)
                            Msg(AppGlobals.MessageTexts.GetString(741582195), AppStrings.ConfigTexts.GetString(741582281), botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, AppGlobals.QueryTexts.GetString(741581135), 0, True)
                        Case AppGlobals.PromptTexts.GetString(741582098)
                            Msg(AppGlobals.QueryTexts.GetString(741582328), AppGlobals.CaptionTexts.GetString(741582094), botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, AppStrings.SqlTexts.GetString(741581131), 0, True)
                    End Select
                End If
                ' If SyncCheckStates is attached to the finishes or price boxes, clearing them
                ' runs it. Summary-only is checked at this point, so it clears the same boxes
                ' again and raises no further change.
                ShowReferenceCheck.Checked = False
                ShowCatalogCheck.Checked = False
                ShowReferenceCheck.Checked = False
                ShowNotesCheck.Checked = False
                ShowSpecialCheck.Checked = False
                ShowMeasurementCheck.Checked = False
                ShowImageElementsCheck.Checked = False
                ShowPriceCheck.Checked = False
                ShowFinishesCheck.Checked = False
                FinishesPositionCheck.Checked = False
                ' Writing SixthCheckBox may run HandleMasterCheckChanged. That handler sees
                ' summary-only checked and keeps the box cleared. SixthCheckBox is not touched in
                ' the restore branch.
                SixthCheckBox.Checked = False
            Else
                ' The reference column is on by default only for this one listing name.
                If _listingName = AppGlobals.TitleTexts.GetString(741582169) Then
                    ShowReferenceCheck.Checked = True
                Else
                    ShowReferenceCheck.Checked = False
                End If
                ShowCatalogCheck.Checked = False
                ShowNotesCheck.Checked = True
                ShowSpecialCheck.Checked = True
                ShowMeasurementCheck.Checked = True
                ShowImageElementsCheck.Checked = False
                ShowPriceCheck.Checked = True
                ShowFinishesCheck.Checked = True
                FinishesPositionCheck.Checked = True
            End If
            ' Records the resulting finishes states so HandleMasterCheckChanged can restore them
            ' when SixthCheckBox is later unchecked.
            _savedShowFinishes = ShowFinishesCheck.Checked
            _savedFinishesPosition = FinishesPositionCheck.Checked
        Catch Ex As Exception
            escribirFicheroLog(AppGlobals.ErrorTexts.GetString(741581138) + Ex.TargetSite.Name + AppGlobals.LabelTexts.GetString(741581163) + Ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' With summary-only off, checking SixthCheckBox forces both finishes boxes off, and unchecking
    ''' it restores their saved states. With summary-only on, SixthCheckBox is kept cleared.
    ''' </summary>
    Private Sub HandleMasterCheckChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            'Control para evitar liup infinito por controlar el checkChanged 
            'y marcarle el checkstate desde código, eso hace que se vuelva a producir el evento.
            If Not SummaryOnlyCheck.Checked Then
                RemoveHandler FinishesPositionCheck.CheckedChanged, AddressOf SyncCheckStates
                RemoveHandler ShowFinishesCheck.CheckedChanged, AddressOf SyncCheckStates
                ' For example, if the saved states are True/False and SixthCheckBox is checked,
                ' both boxes go to False, but the saved pair stays True/False for when
                ' SixthCheckBox is cleared again.
                If Not SixthCheckBox.Checked Then
                    ShowFinishesCheck.Checked = _savedShowFinishes
                    FinishesPositionCheck.Checked = _savedFinishesPosition
                Else
                    ShowFinishesCheck.Checked = False
                    FinishesPositionCheck.Checked = False
                End If
                AddHandler FinishesPositionCheck.CheckedChanged, AddressOf SyncCheckStates
                AddHandler ShowFinishesCheck.CheckedChanged, AddressOf SyncCheckStates
            Else
                ' If SixthCheckBox was checked, clearing it raises this handler again.
                ' Summary-only is still on and the box is already clear, so the repeat makes no
                ' change and the chain ends.
                SixthCheckBox.Checked = False
            End If
        Catch ex As Exception
            escribirFicheroLog(AppGlobals.TitleTexts.GetString(741581121) + ex.TargetSite.Name + AppGlobals.CaptionTexts.GetString(741581152) + ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Enforces the exclusions among the option boxes. Summary-only clears everything. Otherwise, a
    ''' checked finishes box clears SixthCheckBox, and a checked price box clears FourthCheckBox;
    ''' SyncSecondCheck enforces the reverse of the price rule. In every case the method ends by
    ''' saving the current finishes states.
    ''' </summary>
    Private Sub SyncCheckStates(ByVal Sender As Object, ByVal e As System.EventArgs)
        If SummaryOnlyCheck.Checked Then
            ShowCatalogCheck.Checked = False
            ShowReferenceCheck.Checked = False
            ShowNotesCheck.Checked = False
            ShowSpecialCheck.Checked = False
            ShowMeasurementCheck.Checked = False
            ShowImageElementsCheck.Checked = False
            ShowPriceCheck.Checked = False
            ShowFinishesCheck.Checked = False
            FinishesPositionCheck.Checked = False
            ' HandleMasterCheckChanged stays attached here. It sees summary-only on and only keeps
            ' SixthCheckBox cleared.
            SixthCheckBox.Checked = False
        Else
            If ShowFinishesCheck.Checked Or FinishesPositionCheck.Checked Then
                ' Without detaching, HandleMasterCheckChanged would run on this uncheck, take its
                ' restore branch, and overwrite the finishes boxes the user just set with older
                ' saved values.
                RemoveHandler SixthCheckBox.CheckedChanged, AddressOf HandleMasterCheckChanged
                SixthCheckBox.Checked = False
                AddHandler SixthCheckBox.CheckedChanged, AddressOf HandleMasterCheckChanged
            End If
            If ShowPriceCheck.Checked Then
                ' Detaching SyncSecondCheck keeps this programmatic uncheck from running it.
                RemoveHandler FourthCheckBox.CheckedChanged, AddressOf SyncSecondCheck
                FourthCheckBox.Checked = False
                AddHandler FourthCheckBox.CheckedChanged, AddressOf SyncSecondCheck
            End If
        End If
        ' For example, if the user ticks ShowFinishesCheck while FinishesPositionCheck is off,
        ' SixthCheckBox is cleared and the saved pair becomes True/False.
        _savedShowFinishes = ShowFinishesCheck.Checked
        _savedFinishesPosition = FinishesPositionCheck.Checked
    End Sub
    ''' <summary>
    ''' Keeps ShowTotalCheck and ShowTotalWithTaxCheck opposite, so exactly one of them is checked.
    ''' If the companion handler is attached to the other box, it writes back the state
    ''' ShowTotalCheck already has, so the exchange stops after one round.
    ''' </summary>
    Private Sub ToggleSelectAll(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            If ShowTotalCheck.CheckState = Windows.Forms.CheckState.Checked Then
                ShowTotalWithTaxCheck.CheckState = Windows.Forms.CheckState.Unchecked
            Else
                ShowTotalWithTaxCheck.CheckState = Windows.Forms.CheckState.Checked
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Mirror of ToggleSelectAll with the two boxes swapped. Exceptions in either handler are
    ''' swallowed without logging.
    ''' </summary>
    Private Sub ToggleOtherSelectAll(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            If ShowTotalWithTaxCheck.CheckState = Windows.Forms.CheckState.Checked Then
                ShowTotalCheck.CheckState = Windows.Forms.CheckState.Unchecked
            Else
                ShowTotalCheck.CheckState = Windows.Forms.CheckState.Checked
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sets the pending-change flag. The text, check and select handlers below do the same, so any
    ''' edit of that kind marks the form as changed.
    ''' </summary>
    Private Sub MarkModifiedFromOption(ByVal Sender As Object, ByVal e As System.EventArgs)
        _hasPendingAction = True
    End Sub

    ''' <summary>
    ''' Applies only to one listing. CancelButton is disabled while both SeventhCheckBox and
    ''' EighthCheckBox are unchecked, so at least one of them must be chosen. For other listings the
    ''' button is left as it is.
    ''' </summary>
    Private Sub UpdateEnabledState(ByVal Sender As Object, ByVal e As System.EventArgs)
        If _listingName = AppStrings.ConfigTexts.GetString(741582278) Then
            If SeventhCheckBox.CheckState = Windows.Forms.CheckState.Unchecked And EighthCheckBox.CheckState = Windows.Forms.CheckState.Unchecked Then
                CancelButton.Enabled = False
            Else
                CancelButton.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as UpdateEnabledState, but for a different listing name.
    ''' </summary>
    Private Sub RefreshDetailEnabled(ByVal Sender As Object, ByVal e As System.EventArgs)
        If _listingName = AppStrings.SqlTexts.GetString(741582193) Then
            If SeventhCheckBox.CheckState = Windows.Forms.CheckState.Unchecked And EighthCheckBox.CheckState = Windows.Forms.CheckState.Unchecked Then
                CancelButton.Enabled = False
            Else
                CancelButton.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Price and FourthCheckBox may not both be checked. Here FourthCheckBox wins, while
    ''' SyncCheckStates lets price win when price is the one just checked.
    ''' </summary>
    Private Sub SyncSecondCheck(ByVal Sender As Object, ByVal e As System.EventArgs)
        If ShowPriceCheck.Checked And FourthCheckBox.Checked Then
            ' Detaching SyncCheckStates keeps this uncheck from running its finishes and
            ' SixthCheckBox logic or rewriting the saved finishes states.
            RemoveHandler ShowPriceCheck.CheckedChanged, AddressOf SyncCheckStates
            ShowPriceCheck.Checked = False
            AddHandler ShowPriceCheck.CheckedChanged, AddressOf SyncCheckStates
        End If
    End Sub

    ''' <summary>
    ''' Opens the image preview as a modal dialog for the current listing. This call blocks until
    ''' the dialog closes.
    ''' </summary>
    Private Sub OpenImagePreview(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            Dim frm As New frmPrevImagenes()
            frm.g_listado = _listingName
            frm.ShowDialog()
        Catch ex As Exception
            escribirFicheroLog(AppStrings.SqlTexts.GetString(741581150) + ex.TargetSite.Name + AppGlobals.TitleTexts.GetString(741581155) + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sender must be a TrackBar. The sample label is redrawn at the chosen size, and the size is
    ''' stored as a preference on every trackbar step.
    ''' </summary>
    Private Sub FontSizeChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' The size is the trackbar's integer value in points, with regular style and character
            ' set 0. For example, a value of 11 gives an 11 pt sample.
            SampleTextLabel.Font = New Font(AppGlobals.PromptTexts.GetString(741581524), CType(CType(Sender, TrackBar).Value, Single), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            ' The value is an integer, so the label shows no decimals; 12 is shown as "12".
            SizeLabel.Text = CStr(CSng(CType(Sender, TrackBar).Value))
            ' Clears the stored entry under this key before storing the new size under the same
            ' key.
            borrarRegistroTablaPreferencias(AppGlobals.LabelTexts.GetString(741582278))
            insertarRegistroTablaPreferencias(AppGlobals.LabelTexts.GetString(741582278), CSng(CType(Sender, TrackBar).Value))
        Catch ex As Exception
            escribirFicheroLog(AppGlobals.QueryTexts.GetString(741581151) + ex.TargetSite.Name + AppGlobals.PromptTexts.GetString(741581131) + ex.ToString())
        End Try
    End Sub

    Private Sub OnFontOptionChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Any change to a font option reloads the account-delivery report.
        ShowAccountDeliveryReport()
    End Sub

    Private Sub SyncOwnerCheck(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' Owner must be a Lannerix.Lannerix, or the cast fails and the error is logged. The
            ' preview panel is enabled only while the box is checked.
            CType(Owner, Lannerix.Lannerix).AgreeCheck.Checked = FifthCheckBox.Checked
            PreviewPanel.Enabled = FifthCheckBox.Checked
        Catch ex As Exception
            escribirFicheroLog(AppGlobals.CaptionTexts.GetString(741581135) + ex.TargetSite.Name + AppStrings.MiscTexts.GetString(741581287) + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Stores the trimmed file-name text for the current document. The shared connection is opened
    ''' only if its state is Closed, and it is left open afterwards for later use.
    ''' </summary>
    Private Sub SaveTextPreference(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                AppGlobals.AppData.gg_cnLanneRix.Open()
            End If
            Dim cmd As OleDbCommand = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
            ' OleDb matches parameters by position, so this single value fills the one placeholder
            ' in the command text. It does not matter that the parameter is added before
            ' CommandText is set.
            cmd.Parameters.Add(AppStrings.SqlTexts.GetString(741582092), OleDbType.VarChar).Value = FileNameTextBox.Text.Trim()
            ' The target row is chosen by appending _documentId to the fixed command text.
            cmd.CommandText = AppGlobals.QueryTexts.GetString(741582327) + CStr(_documentId)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog(AppStrings.ConfigTexts.GetString(741581151) + ex.TargetSite.Name + AppGlobals.ErrorTexts.GetString(741581186) + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as SaveTextPreference, storing the trimmed comment text for the current
    ''' document.
    ''' </summary>
    Private Sub SaveSecondaryText(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                AppGlobals.AppData.gg_cnLanneRix.Open()
            End If
            Dim cmd As OleDbCommand = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
            cmd.Parameters.Add(AppGlobals.LabelTexts.GetString(741582276), OleDbType.VarChar).Value = CommentTextBox.Text.Trim()
            cmd.CommandText = AppStrings.MiscTexts.GetString(741582105) + CStr(_documentId)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog(AppStrings.SqlTexts.GetString(741581150) + ex.TargetSite.Name + AppGlobals.TitleTexts.GetString(741581155) + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern again, storing the trimmed observations text for the current document.
    ''' </summary>
    Private Sub SaveTertiaryText(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                AppGlobals.AppData.gg_cnLanneRix.Open()
            End If
            Dim cmd As OleDbCommand = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
            cmd.Parameters.Add(AppGlobals.CaptionTexts.GetString(741582090), OleDbType.VarChar).Value = ObservationsTextBox.Text.Trim()
            cmd.CommandText = AppStrings.ConfigTexts.GetString(741582277) + CStr(_documentId)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog(AppGlobals.LabelTexts.GetString(741581143) + ex.TargetSite.Name + AppGlobals.QueryTexts.GetString(741581278) + ex.ToString())
        End Try
    End Sub

    Private Sub MarkModifiedFromText(ByVal Sender As Object, ByVal e As System.EventArgs)
        _hasPendingAction = True
    End Sub

    Private Sub MarkModifiedFromCheck(ByVal Sender As Object, ByVal e As System.EventArgs)
        _hasPendingAction = True
    End Sub

    Private Sub MarkModifiedFromSelect(ByVal Sender As Object, ByVal e As System.EventArgs)
        _hasPendingAction = True
    End Sub

    ''' <summary>
    ''' Stores the selected totals symbol under its preference key, clearing the old entry first.
    ''' With no selection, SelectedItem is Nothing, and that is the value passed on.
    ''' </summary>
    Private Sub SaveSelectedItem(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            borrarRegistroTablaPreferencias(AppGlobals.TitleTexts.GetString(741582165))
            insertarRegistroTablaPreferencias(AppGlobals.TitleTexts.GetString(741582165), TotalsSymbolComboBox.SelectedItem)
        Catch ex As Exception
            escribirFicheroLog(AppGlobals.LabelTexts.GetString(741581143) + ex.TargetSite.Name + AppGlobals.QueryTexts.GetString(741581278) + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A value type that pairs an integer Id with a promocion flag. Because it is a Structure, each
    ''' assignment copies both fields.
    ''' </summary>
    Private Structure ItemTag
        Public Id As Integer
        Public promocion As Boolean
    End Structure
End Class
End Namespace
