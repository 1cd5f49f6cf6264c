' Saves the checkbox states of this print-options form as preference rows and translates the fixed
' text of a Crystal report before it is shown. SavePrintPreferences picks a branch from the
' calling tab's identifier and runs a prepared statement on the shared connection. It then writes
' one preference row per checkbox, keyed by a prefix plus the control name. TranslateReportTexts
' takes a print form whose viewer already holds a report and rewrites every text object through
' the translation routine. The two PrintWorker handlers keep the progress bar in step with the
' background print job and hide it when the job ends.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports App.Text
Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Padre selects which set of statement and prefixes is used; a value matching no Case writes
    ''' nothing, and the connection is still opened. Only the first Case compares against a literal,
    ''' while the others compare against SharedState constants. Each branch runs its SharedState
    ''' statement first and then inserts rows, so whatever that statement does to the preference
    ''' table happens before the new rows land. Any exception stops the save part-way; rows already
    ''' written stay, because nothing is undone here.
    ''' </summary>
    Private Sub SavePrintPreferences(ByVal Padre As String)
        Try
            ' The shared connection is opened only when it is Closed and is not closed again in
            ' this method, so it stays open for later callers.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
            Select Case Padre
                Case "tpPresupuestos"
                    ' The new command is stored in SharedState.CurrentCommand, so this replaces
                    ' whatever command other code last put there.
                    SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
                    SharedState.CurrentCommand.CommandText = SharedState.gg_constPreferencePres
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    ' Controls holds only direct children, so a checkbox nested inside another
                    ' container within MainPanel is not saved. For example, a checkbox named
                    ' chkLogo here is stored under the key "grPresupuestoschkLogo" with its
                    ' Checked value.
                    For Each ctl As Control In Me.MainPanel.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grPresupuestos" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    ' The key is always the prefix string joined to the control name with no
                    ' separator, so checkbox names must stay stable for saved preferences to be
                    ' found again.
                    For Each ctl As Control In Me.RangeGroupBox.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grNotasEntrega" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.OrientationGroupBox.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grPedidos" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.CopiesGroupBox.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grOfertaAceptada" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.DeliveriesPanel.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grEntregasCuenta" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    ' Under this branch the general-settings checkboxes are inserted with no
                    ' delete before them, unlike the two branches below.
                    For Each ctl As Control In Me.GeneralSettingsPanel.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grNotasEntrega" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                ' Reached when Padre equals SharedState.gg_constPedid. The same six containers are
                ' walked in the same order, each with its own prefix.
                Case SharedState.gg_constPedid
                    SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
                    SharedState.CurrentCommand.CommandText = SharedState.gg_constPreferencePedid
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    For Each ctl As Control In Me.MainPanel.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grNotasEntrega" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.RangeGroupBox.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grOfertaAceptada" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.OrientationGroupBox.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grNotasEntrega" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.CopiesGroupBox.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grOfertaAceptada" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.DeliveriesPanel.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grNotasEntrega" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.GeneralSettingsPanel.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            ' For each general-settings checkbox, the row keyed with the
                            ' "grGeneral" prefix is deleted first. The new value is then inserted
                            ' under the "grNotasEntrega" prefix, so the deleted key and the
                            ' inserted key differ.
                            DataLayer.DL_General.borrarRegistroTablaPreferencias("grGeneral" & ctl.Name)
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grNotasEntrega" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                ' Reached when Padre equals SharedState.gg_constNotasEntrega. It follows the same
                ' pattern of running the statement, walking the containers and inserting rows.
                Case SharedState.gg_constNotasEntrega
                    SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
                    SharedState.CurrentCommand.CommandText = SharedState.gg_constPreferenceNotas
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    For Each ctl As Control In Me.MainPanel.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grPedidos" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.RangeGroupBox.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grOfertaAceptada" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.OrientationGroupBox.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grPedidos" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.CopiesGroupBox.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grOfertaAceptada" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.DeliveriesPanel.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grPedidos" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next
                    For Each ctl As Control In Me.GeneralSettingsPanel.Controls
                        If TypeOf (ctl) Is CheckBox Then
                            ' Same delete-then-insert pairing as the previous branch, with the
                            ' same two different prefixes.
                            DataLayer.DL_General.borrarRegistroTablaPreferencias("grGeneral" & ctl.Name)
                            DataLayer.DL_General.insertarRegistroTablaPreferencias("grNotasEntrega" & ctl.Name, CType(ctl, CheckBox).Checked)
                        End If
                    Next

            End Select
        Catch ex As Exception
            ' The error is only logged, tagged with the routine name and the failing method's
            ' name. Nothing is rethrown, so callers cannot tell that the save failed.
            DataLayer.DL_General.escribirFicheroLog("grab_prefPTAGrid" & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    'Traducir etiquetas impresión
    Private Sub TranslateReportTexts(ByVal cr As frmImprimir, ByVal TipoArch As String)
        ' TipoArch must match the report class actually loaded into cr.ReportViewer. If another
        ' class is loaded, the implicit conversion fails, the exception is logged below and no
        ' text is translated. A TipoArch that matches no Case does nothing.
        Try
            ' One loop counter is shared by every branch, since only one branch runs per call.
            Dim i As Integer
            Select Case TipoArch
                Case SharedState.gg_constPresupuestos
                    With cr
                        ' A viewer with no report loaded is skipped silently, so this must be
                        ' called after the report has been assigned to the viewer.
                        If Not .ReportViewer.ReportSource Is Nothing Then
                            Dim CrystalReportAux As listadoPresupuesto = .ReportViewer.ReportSource
                            Dim objetoTexto As CrystalDecisions.CrystalReports.Engine.TextObject
                            With CrystalReportAux
                                ' Objects are walked by index through the whole report definition.
                                ' Each TextObject has its Text replaced with the value
                                ' DataLayer.DL_General.traducir returns for that text; fields and
                                ' other kinds are left alone.
                                For i = 0 To .ReportDefinition.ReportObjects().Count - 1
                                    If .ReportDefinition.ReportObjects(i).Kind = CrystalDecisions.[Shared].ReportObjectKind.TextObject Then

                                        objetoTexto = CType(.ReportDefinition.ReportObjects(i), CrystalDecisions.CrystalReports.Engine.TextObject)
                                        ' Translation happens in place on the loaded report.
                                        ' Calling this twice on the same report passes
                                        ' already-translated text to traducir again.
                                        objetoTexto.Text = DataLayer.DL_General.traducir(objetoTexto.Text)

                                    End If
                                Next
                            End With
                        End If
                    End With

                Case SharedState.gg_constNotasEntrega
                    With cr
                        If Not .ReportViewer.ReportSource Is Nothing Then

                            Dim CrystalReportAux As listadoNotasEntrega = .ReportViewer.ReportSource

                            Dim objetoTexto As CrystalDecisions.CrystalReports.Engine.TextObject
                            With CrystalReportAux
                                For i = 0 To .ReportDefinition.ReportObjects().Count - 1
                                    If .ReportDefinition.ReportObjects(i).Kind = CrystalDecisions.[Shared].ReportObjectKind.TextObject Then

                                        objetoTexto = CType(.ReportDefinition.ReportObjects(i), CrystalDecisions.CrystalReports.Engine.TextObject)
                                        objetoTexto.Text = DataLayer.DL_General.traducir(objetoTexto.Text)

                                    End If
                                Next
                            End With
                        End If

                    End With

                ' gg_constPedid is paired with listadoOfertaAceptada here, and gg_constAlbaran
                ' with listadoPedido below. The class cast depends on that pairing, not on the
                ' names.
                Case SharedState.gg_constPedid
                    With cr
                        If Not .ReportViewer.ReportSource Is Nothing Then

                            Dim CrystalReportAux As listadoOfertaAceptada = .ReportViewer.ReportSource

                            Dim objetoTexto As CrystalDecisions.CrystalReports.Engine.TextObject
                            With CrystalReportAux
                                For i = 0 To .ReportDefinition.ReportObjects().Count - 1
                                    If .ReportDefinition.ReportObjects(i).Kind = CrystalDecisions.[Shared].ReportObjectKind.TextObject Then

                                        objetoTexto = CType(.ReportDefinition.ReportObjects(i), CrystalDecisions.CrystalReports.Engine.TextObject)
                                        objetoTexto.Text = DataLayer.DL_General.traducir(objetoTexto.Text)

                                    End If
                                Next
                            End With
                        End If

                    End With

                Case SharedState.gg_constAlbaran
                    With cr
                        If Not .ReportViewer.ReportSource Is Nothing Then

                            Dim CrystalReportAux As listadoPedido = .ReportViewer.ReportSource

                            Dim objetoTexto As CrystalDecisions.CrystalReports.Engine.TextObject
                            With CrystalReportAux
                                For i = 0 To .ReportDefinition.ReportObjects().Count - 1
                                    If .ReportDefinition.ReportObjects(i).Kind = CrystalDecisions.[Shared].ReportObjectKind.TextObject Then

                                        objetoTexto = CType(.ReportDefinition.ReportObjects(i), CrystalDecisions.CrystalReports.Engine.TextObject)
                                        objetoTexto.Text = DataLayer.DL_General.traducir(objetoTexto.Text)

                                    End If
                                Next
                            End With
                        End If

                    End With
                ' The last branch follows the same null check, cast and translation loop as the
                ' ones above, for listadoEntregaCuenta.
                Case SharedState.gg_constEntregaCuenta
                    With cr
                        If Not .ReportViewer.ReportSource Is Nothing Then

                            Dim CrystalReportAux As listadoEntregaCuenta = .ReportViewer.ReportSource

                            Dim objetoTexto As CrystalDecisions.CrystalReports.Engine.TextObject
                            With CrystalReportAux
                                For i = 0 To .ReportDefinition.ReportObjects().Count - 1
                                    If .ReportDefinition.ReportObjects(i).Kind = CrystalDecisions.[Shared].ReportObjectKind.TextObject Then

                                        objetoTexto = CType(.ReportDefinition.ReportObjects(i), CrystalDecisions.CrystalReports.Engine.TextObject)
                                        objetoTexto.Text = DataLayer.DL_General.traducir(objetoTexto.Text)

                                    End If
                                Next
                            End With
                        End If

                    End With
            End Select

        Catch ex As Exception
            ' As in the save routine, failures are logged and swallowed, so the report is still
            ' shown with whatever text was translated before the error.
            DataLayer.DL_General.escribirFicheroLog("traducirListados" & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub


    'Para la Barra de Progreso
    Private Sub UpdateProgressValue(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles PrintWorker.ProgressChanged
        Try
            ' BackgroundWorker raises ProgressChanged on the thread that started it, which lets
            ' the bar be set directly. A percentage outside the bar's Minimum and Maximum throws,
            ' and that exception is ignored, so the bar keeps its last value.
            Me.PrintProgressBar.Value = e.ProgressPercentage
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs once the PrintWorker finishes, whether it ended normally, with an error or by
    ''' cancellation. Nothing here inspects e, so the bar is hidden in every case.
    ''' </summary>
    Private Sub HideProgressBar(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles PrintWorker.RunWorkerCompleted
        Me.PrintProgressBar.Visible = False
    End Sub
End Class
End Namespace
