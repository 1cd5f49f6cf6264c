' Code-behind for a print-options dialog. LoadListItems fills DeliveriesList from the Articles and
' Promotions tables through the shared OleDb connection. ResetCheckStates sets the option
' checkboxes to defaults without firing MarkModifiedFromOption. The Print, Confirm and Reset
' buttons check their inputs and then pass control to report-building routines chosen by
' _listingName. Closing the form, including by Escape, runs SaveSettingsOnClose, which saves
' preferences and the VAT, phone and schedule text boxes.
Imports System.Data.OleDb
Imports App.Text
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits Form

    ''' <summary>
    ''' Capturando evento ESCAPE
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Escape calls Close, which raises FormClosed and so runs SaveSettingsOnClose before the
        ' dialog goes away. Both paths return False, so the key is reported as not handled, and
        ' other keys are not passed to the base class.
        Select Case keyData
            Case Keys.Escape
                Me.Close()
                Return False
        End Select

        Return False

    End Function


    ''' <summary>
    ''' Loads articles first and then promotions into DeliveriesList, each newest first by Cdate.
    ''' Both queries keep only rows whose Id is below _documentId: with _documentId = 10, rows with
    ''' Id 1 to 9 are listed.
    ''' </summary>
    Private Sub LoadListItems()
        Dim daDatosArticulo As OleDbDataAdapter

        Try
            Dim dsCargaDatos As New DataSet

            ' _documentId is joined straight into the SQL text, so it must hold a numeric value
            ' for the WHERE clause to parse.
            daDatosArticulo = New OleDbDataAdapter("SELECT Id, Name, Cdate, Description FROM Articles WHERE Id< " & _documentId & " order by cdate desc", SharedState.gg_cnLanneRix)
            daDatosArticulo.Fill(dsCargaDatos, "datos")

            ' The list is cleared only here, once, so the promotion rows added later are appended
            ' after the article rows.
            DeliveriesList.Items.Clear()

            Dim fila As DataRow
            For Each fila In dsCargaDatos.Tables("datos").Rows
                Dim itm As System.Windows.Forms.ListViewItem
                Dim dato As ItemTag

                itm = New ListViewItem
                itm.Text = fila("Name")
                ' The ItemTag holds the row Id and whether it came from Promotions. Both tables
                ' can share Id values, so code reading a selected item needs both fields to know
                ' which table the row belongs to.
                dato = New ItemTag
                dato.Id = fila("Id")
                dato.promocion = False

                itm.Tag = dato
                ' Description and Cdate go into the second and third columns. The order of these
                ' two Add calls sets the column each value appears in.
                itm.SubItems.Add(fila("Description"))
                itm.SubItems.Add(fila("Cdate"))

                DeliveriesList.Items.Add(itm)
            Next


            daDatosArticulo = New OleDbDataAdapter("SELECT Id, Name, Cdate, Description FROM Promotions WHERE Id< " & _documentId & " order by cdate desc", SharedState.gg_cnLanneRix)

            ' The result is filled into the same DataSet under a different table name, so the
            ' article rows in "datos" are not mixed with these.
            daDatosArticulo.Fill(dsCargaDatos, "datosPromociones")

            For Each fila In dsCargaDatos.Tables("datosPromociones").Rows
                Dim itm As System.Windows.Forms.ListViewItem
                Dim dato As ItemTag


                itm = New ListViewItem
                itm.Text = fila("Name")
                dato = New ItemTag
                ' Uses CInt on Id here, while the article loop assigns fila("Id") directly.
                dato.Id = CInt(fila("Id"))
                dato.promocion = True
                itm.Tag = dato

                itm.SubItems.Add(fila("Description"))
                itm.SubItems.Add(fila("Cdate"))
                DeliveriesList.Items.Add(itm)


            Next

        Catch ex As Exception
            ' Any failure in either query or loop shows the full exception text and leaves the
            ' list in whatever state it had reached.
            MessageBox.Show(ex.ToString, "Configuración PC Steps", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Sets the option checkboxes to their default values. ShowPriceCheck becomes unchecked; every
    ''' other box set here becomes checked.
    ''' </summary>
    Private Sub ResetCheckStates()

        Try

            ' MarkModifiedFromOption is detached from these fourteen boxes first, so setting the
            ' defaults is not counted as a user change.
            RemoveHandler ShowNotesCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler ShowSpecialCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler ShowMeasurementCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler ShowPriceCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler FinishesPositionCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler ShowFinishesCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler ShowImageElementsCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler ShowTotalWithTaxCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler PlansCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler NinthCheckBox.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler TwelfthCheckBox.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler ThirteenthCheckBox.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler BoldTextCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            RemoveHandler FinishesSummaryCheck.CheckedChanged, AddressOf MarkModifiedFromOption

            ShowNotesCheck.CheckState = CheckState.Checked
            ShowSpecialCheck.CheckState = CheckState.Checked
            ShowMeasurementCheck.CheckState = CheckState.Checked
            ShowPriceCheck.CheckState = CheckState.Unchecked
            FinishesPositionCheck.CheckState = CheckState.Checked
            ShowFinishesCheck.CheckState = CheckState.Checked
            ShowImageElementsCheck.CheckState = CheckState.Checked
            ShowTotalWithTaxCheck.CheckState = CheckState.Checked
            PlansCheck.CheckState = CheckState.Checked
            NinthCheckBox.CheckState = CheckState.Checked
            FourthCheckBox.CheckState = CheckState.Checked

            ' Checked = True is used here instead of CheckState. On a two-state box both have the
            ' same effect.
            TwelfthCheckBox.Checked = True
            ThirteenthCheckBox.Checked = True
            TwelfthCheckBox.Checked = True
            ThirteenthCheckBox.Checked = True
            ShowDeliveriesCheck.Checked = True
            BoldTextCheck.Checked = True
            FinishesSummaryCheck.Checked = True

        Catch ex As Exception
        Finally
            ' Re-attaching in Finally restores the handlers even if a default assignment throws;
            ' the Catch above ignores that exception.
            AddHandler ShowNotesCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler ShowSpecialCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler ShowMeasurementCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler ShowPriceCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler FinishesPositionCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler ShowFinishesCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler ShowImageElementsCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler ShowTotalWithTaxCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler PlansCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler NinthCheckBox.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler TwelfthCheckBox.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler ThirteenthCheckBox.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler BoldTextCheck.CheckedChanged, AddressOf MarkModifiedFromOption
            AddHandler FinishesSummaryCheck.CheckedChanged, AddressOf MarkModifiedFromOption
        End Try


    End Sub

    ''' <summary>
    ''' Runs on every close. Print preferences are saved only when _hasPendingAction is set and
    ''' _listingName is one of the four listed names; any other name skips that save.
    ''' </summary>
    Private Sub SaveSettingsOnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If _hasPendingAction Then
                Select Case _listingName
                    Case "PresupuestoDescontinuado"
                        SavePrintPreferences("")
                    Case "PresupuestoPTI"
                        SavePrintPreferences("")
                    Case "PresupuestoPreciosPromocion"
                        SavePrintPreferences("")
                    Case "Gestion"
                        SavePrintPreferences("")
                End Select

            End If

            ' The VAT entry is deleted and re-inserted in both cases. An empty box is written as
            ' an empty value, so clearing the box overwrites what was stored.
            If VatTextBox.Text.Trim.Length = 0 Then
                DL_General.borrarRegistroTablaPreferencias("")
                DL_General.insertarRegistroTablaPreferencias("", "")
            Else
                DL_General.borrarRegistroTablaPreferencias("")
                DL_General.insertarRegistroTablaPreferencias("", VatTextBox.Text.Trim)
            End If

            ' The phone and schedule entries are written only when their boxes hold non-blank text
            ' after trimming, so blanking those boxes issues no call for them.
            If PhoneTextBox.Text.Trim.Length > 0 Then
                DL_General.borrarRegistroTablaPreferencias("")
                DL_General.insertarRegistroTablaPreferencias("", PhoneTextBox.Text.Trim)
            End If

            If ScheduleTextBox.Text.Trim.Length > 0 Then
                DL_General.borrarRegistroTablaPreferencias("")
                DL_General.insertarRegistroTablaPreferencias("", ScheduleTextBox.Text.Trim)
            End If


        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Resets and shows the progress bar, then runs the report for _listingName. "Gestion" and any
    ''' unlisted name show the bar but start no report.
    ''' </summary>
    Private Sub OnPrintClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        Try
            PrintProgressBar.Value = 0
            PrintProgressBar.Visible = True
            Select Case _listingName

                Case "PresupuestoDescontinuado"
                    mostrarListadoPresupuesto()


                Case "PresupuestoPTI"
                    PrintOrderReport()

                Case "PresupuestoPreciosPromocion"
                    ShowAccountDeliveryReport()

            End Select

        Catch ex As Exception
            ' The log line holds a handler label, the name of the method that threw, a line feed
            ' (Chr(10)) and the full exception text.
            DL_General.escribirFicheroLog("btnGeneraPDF_Click: " & ex.TargetSite.Name & Chr(10) & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Reopens the shared connection only when its State is Closed, then checks the inputs in order
    ''' before building the report.
    ''' </summary>
    Private Sub OnAcceptClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConfirmButton.Click
        Try

            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                SharedState.gg_cnLanneRix.Open()
            End If

            ' If FifthCheckBox is unchecked, the user gets a message and focus moves to
            ' FileNameTextBox, and the method stops before the progress bar is touched.
            If FifthCheckBox.Checked = False Then
                DL_General.Msg("", "", DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, "", 0, True)
                FileNameTextBox.Focus()
                Exit Sub
            End If

            ' A file name made only of spaces counts as empty because of Trim.
            If FileNameTextBox.Text.Trim.Length = 0 Then
                DL_General.Msg("", "", DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, "", 0, True)
                FileNameTextBox.Focus()
                Exit Sub
            End If

            PrintProgressBar.Value = 0
            PrintProgressBar.Visible = True
            BuildPrintReport()

        Catch ex As Exception
            DL_General.escribirFicheroLog("bntImpresionReporte_Click: " & ex.TargetSite.Name & Chr(10) & ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Handles ResetButton.Click. It needs a non-blank FileNameTextBox, then builds the
    ''' delivery-note report. Unlike OnAcceptClick, it does not open the shared connection first.
    ''' </summary>
    Private Sub OnPreviewClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        Try

            If FileNameTextBox.Text.Trim.Length = 0 Then
                DL_General.Msg("Debe de seleccionar antes un área", "Advertencia", DL_General.botones.OKOnly, DL_General.iconos.Informacion, DL_General.tipoMsg.msgGeneral, "", 0, True)
                FileNameTextBox.Focus()
                Exit Sub
            End If

            PrintProgressBar.Value = 0
            PrintProgressBar.Visible = True
            BuildDeliveryNoteReport()

        Catch ex As Exception
            ' Failures are only logged, with no message shown, so the progress bar may stay
            ' visible at whatever value it had reached.
            DL_General.escribirFicheroLog("bntPDF_Click: " & ex.TargetSite.Name & Chr(10) & ex.ToString)

        End Try

    End Sub

End Class
End Namespace
