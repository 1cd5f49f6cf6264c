' Keeps the form's amount lines in step across three places: LineaEntregaCuenta controls in
' MainLayout, rows in a shared dataset table, and records in Puntos_Entrega_Cuenta. AddEntry
' inserts a record, adds a dataset row and creates the control. It also wires the control's boxes
' so that leaving one runs OnAmountFieldLeave, which calls SaveEntryLine to validate and update
' the line. OnDeleteButtonClick removes checked lines through DeleteEntryLine. Each database
' method shares SharedState.gg_cnLanneRix, opening it when closed and closing it at the end, and
' calls SaveLineDelivery with the budget id after writing.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form


#Region "ENTREGA A CUENTA"


    ''' <summary>
    ''' AddEntry attaches this Leave handler to both the date box and the amount box of each line,
    ''' and the line is the sender's parent. It saves only when the text differs from
    ''' OriginalAmountText, so leaving an unchanged field writes nothing. Any exception, including a
    ''' failed CDbl on OriginalAmountText, is logged and swallowed.
    ''' </summary>
    Friend Sub OnAmountFieldLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txtb As System.Windows.Forms.TextBox
        Dim lineaEntrega As LineaEntregaCuenta
        Dim strName As String
        Dim txt As Windows.Forms.TextBox

        lineaEntrega = Nothing
        Try

            txtb = sender
            lineaEntrega = txtb.Parent
            strName = sender.GetType().Name
            ' Because of this type-name check, only TextBox senders are handled; for anything else
            ' nothing happens.
            If strName = Cons.tTextBox Then
                txt = sender
                ' An emptied box is refilled with 0 and then saved, unless the previous text was
                ' already 0, in which case there is nothing to change.
                If txt.Text.Trim.Length = 0 Then
                    txt.Text = 0
                    If CDbl(OriginalAmountText) = 0 Then
                        Exit Sub
                    End If
                    SaveEntryLine(lineaEntrega)
                    Exit Sub
                End If
                ' Numeric text is normalised with redondeo(..., -1) and soloEnteros before the
                ' comparison, so a value that normalises to the earlier text does not trigger a
                ' save.
                If IsNumeric(txt.Text) Then
                    txt.Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(txt.Text, -1))
                Else
                    txt.Text = txt.Text
                End If

                If OriginalAmountText <> txt.Text Then SaveEntryLine(lineaEntrega)
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en txtEntrega_LostFocus, Error: " & ex.TargetSite.Name & ", " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Validates one line and writes its account, promotion id, date and amount to the shared
    ''' dataset and to Puntos_Entrega_Cuenta. obj must be a LineaEntregaCuenta; a failed cast or a
    ''' missing dataset row raises an exception that is logged, and nothing is saved.
    ''' </summary>
    Private Sub SaveEntryLine(ByVal obj As Control)
        Dim fila As LineaEntregaCuenta
        Dim row() As DataRow
        Dim idLin As String
        Dim idLinPre As String
        Dim fechaEntrega As Date
        Dim importePresupuesto As Double
        Dim importeCabecera As Double
        Dim txtImporte As LineaEntregaCuenta
        Dim sumaImporteLineas As Double
        Dim objDespl As String
        Dim idEntregaCuenta As Integer
        Dim i As Integer

        fila = Nothing
        objDespl = Nothing
        idLin = "0"
        idLinPre = "0"
        fechaEntrega = Nothing
        importePresupuesto = 0
        sumaImporteLineas = 0
        importeCabecera = 0
        txtImporte = Nothing
        Try

            fila = obj
            ' Datos para actualizar en la tabla de los puntos de entrega 
            idLin = fila.g_id
            idLinPre = fila.g_id_presupuesto
            ' With no account selected, the delivery point is stored as 0.
            If IsNothing(fila.GetAccountCombo().SelectedValue) Then
                objDespl = 0
            Else
                objDespl = fila.GetAccountCombo().SelectedValue
            End If

            idEntregaCuenta = fila.g_id_promocion
            ' An invalid date stops the save before anything is written and returns focus to the
            ' date box.
            If IsDate(fila.GetDeliveryDateBox().Text) Then
                fechaEntrega = fila.GetDeliveryDateBox().Text
            Else
                DataLayer.DL_General.Msg("No se ha introducido una fecha válida.", "Aviso", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                fila.GetDeliveryDateBox().Focus()
                Exit Sub
            End If

            ' If the amount text is not numeric, the total check is skipped and the amount is
            ' saved as 0.
            If IsNumeric(fila.GetAmountBox().Text) Then
                importePresupuesto = fila.GetAmountBox().Text
                ' The sum covers every line in MainLayout, this one included, so the edited value
                ' is already counted. Non-numeric amount boxes add nothing.
                For i = 0 To MainLayout.Controls.Count - 1
                    If MainLayout.Controls.Item(i).GetType().Name = Cons.tLineaEntregaCuenta Then
                        txtImporte = MainLayout.Controls.Item(i)
                        If IsNumeric(txtImporte.GetAmountBox().Text) Then
                            sumaImporteLineas = sumaImporteLineas + txtImporte.GetAmountBox().Text
                        End If
                    End If
                Next

                If IsNumeric(AmountBox.Text) Then
                    importeCabecera = AmountBox.Text
                End If

                ' Example: a header of 1000 with lines of 600 and 500 gives 1100 > 1000, so the
                ' edit is rejected. The box goes back to g_importe, the last amount saved, and
                ' OriginalAmountText is reset to match, so the next Leave does not save again. A
                ' non-numeric header counts as 0, so any positive total is rejected.
                If sumaImporteLineas > importeCabecera Then
                    DataLayer.DL_General.Msg("La suma del importe del las líneas no puede ser mayor que el importe de la cabecera.", Cons.tAviso, DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    fila.GetAmountBox().Focus()
                    fila.GetAmountBox().Text = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDbl(fila.g_importe), -1))
                    OriginalAmountText = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDbl(fila.g_importe), -1))
                    Exit Sub
                End If
            End If

            ' Se actualiza la colección
            row = SharedState.gg_dsLineasEntregaCuenta.Tables(Cons.tTLineasEntregaCuenta).Select(Cons.ID & " = " & idLinPre & " AND " & Cons.idLIN & " = " & idLin)
            ' row(0) assumes the filter matched. With no match, the index throws and the exception
            ' is logged before the database is touched.
            row(0)(Cons.idPuntoEntrega) = objDespl
            row(0).Item(Cons.idEntregaCuenta) = idEntregaCuenta
            row(0).Item(Cons.fechaEntrega) = fechaEntrega
            row(0).Item(Cons.ImporteEC) = importePresupuesto
            ' Accepting changes leaves the row marked unchanged; the database is written by the
            ' explicit UPDATE below, not from the dataset.
            row(0).AcceptChanges()
            SharedState.gg_dsLineasEntregaCuenta.Tables(Cons.tTLineasEntregaCuenta).AcceptChanges()

            ' Se actualiza la Base de Datos
            SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand
            ' OleDb binds parameters by position, so they are added in the same order as their
            ' placeholders appear in the UPDATE text. Reordering either side puts values into the
            ' wrong columns.
            SharedState.CurrentCommand.Parameters.Add(New OleDb.OleDbParameter(Cons.idPuntoEntrega, OleDbType.Integer)).Value = objDespl
            SharedState.CurrentCommand.Parameters.Add(New OleDb.OleDbParameter(Cons.idEntregaCuenta, OleDbType.Integer)).Value = idEntregaCuenta
            SharedState.CurrentCommand.Parameters.Add(New OleDb.OleDbParameter(Cons.fechaEntregaEC, OleDbType.Date)).Value = fechaEntrega
            SharedState.CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("pImporte", OleDbType.Double)).Value = importePresupuesto
            SharedState.CurrentCommand.Parameters.Add(New OleDb.OleDbParameter(Cons.idPresupuesto, OleDbType.LongVarChar)).Value = g_id_presupuesto
            SharedState.CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("plin", OleDbType.[Double])).Value = idLin
            SharedState.CurrentCommand.CommandText = "UPDATE Puntos_Entrega_Cuenta SET " & Cons.idPuntoEntrega & "=@" & Cons.idPuntoEntrega & ", " & Cons.idEntregaCuenta & "=@" & Cons.idEntregaCuenta & ", " & Cons.fechaEntregaEC & "=@" & Cons.fechaEntregaEC & ", " & "pImporte" & "=@pImporte WHERE " & Cons.idPresupuesto & "=@" & Cons.idPresupuesto & " and " & Cons.idLIN & "=@plin"

            If (SharedState.gg_cnLanneRix.State = ConnectionState.Closed) Then SharedState.gg_cnLanneRix.Open()

            SharedState.CurrentCommand.ExecuteNonQuery()
            ' g_importe is updated only after the UPDATE succeeds, so a later rejected edit falls
            ' back to this saved amount.
            fila.g_importe = importePresupuesto
            SaveLineDelivery(g_id_presupuesto)
            SharedState.gg_cnLanneRix.Close()
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en calculaImportes, Error: " & ex.TargetSite.Name & ", " & ex.ToString)
        Finally
            ' The connection is closed here when the UPDATE or SaveLineDelivery throws after it
            ' was opened.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Open Then SharedState.gg_cnLanneRix.Close()
        End Try
    End Sub

    Private Sub OnAddButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles newDepositButton.Click
        AddEntry(False)
    End Sub

    ''' <summary>
    ''' Adds one line to the database, the dataset and the panel. With isDto False the amount comes
    ''' from OutputBox; with True it comes from the DtoItem selected in FilterCombo, and the line
    ''' becomes a read-only promotion line.
    ''' </summary>
    Private Sub AddEntry(Optional ByVal isDto As Boolean = False)
        Dim cmd As OleDbCommand
        Dim dto As Decimal
        Dim predeterminada As Boolean
        Dim fecha As String
        Dim idLinea As Integer
        Dim idEntrega As Integer = 0
        Dim idPresupuesto As Integer
        Dim idPromocion As Integer
        Dim importeDto As Decimal
        Dim importe As String
        Dim cabecera As LineaCabeceraEntregaCuenta
        Dim linea As LineaEntregaCuenta
        Dim nuevaFila As DataRow

        dto = 0
        importeDto = 0
        idPromocion = 0
        predeterminada = False
        Try
            ' Zero or negative numeric OutputBox values stop the add. Non-numeric text is let
            ' through and becomes an amount of 0 further down.
            If IsNumeric(OutputBox.Text) Then
                If CDbl(OutputBox.Text) = 0 Then
                    DataLayer.DL_General.Msg("", "", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    Exit Sub
                End If
                If CDbl(OutputBox.Text) < 0 Then
                    DataLayer.DL_General.Msg("", "", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    Exit Sub
                End If
            End If

            ' A plain line is refused when gg_id_cliente is -1, while promotion lines skip this
            ' check.
            If Not isDto AndAlso SharedState.gg_id_cliente = -1 Then
                DataLayer.DL_General.Msg("", "", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                Exit Sub
            End If

            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()

            ' Cabecera de las líneas, si el panel está vacío
            If MainLayout.Controls.Count = 0 Then
                cabecera = New LineaCabeceraEntregaCuenta
                cabecera.DeliveryDateLabel.Text = DataLayer.DL_General.traducir(cabecera.DeliveryDateLabel.Text)
                cabecera.NotesLabel.Text = DataLayer.DL_General.traducir(cabecera.NotesLabel.Text)
                cabecera.AmountLabel.Text = DataLayer.DL_General.traducir(cabecera.AmountLabel.Text) & "" & SharedState.gg_simbolo_moneda & ""
                MainLayout.Controls.Add(cabecera)
                AgreeCheck.Checked = True
            End If

            nuevaFila = SharedState.gg_dsLineasEntregaCuenta.Tables(Cons.tTLineasEntregaCuenta).NewRow()
            idPresupuesto = g_id_presupuesto
            fecha = DateTime.Now.ToShortDateString()

            If isDto Then
                dto = CDec(CType(FilterCombo.SelectedItem, DtoItem).Dto)
                ' Example: a Dto of 5 with BaseAmount2 of 1200 gives an amount of 60. A Dto of 0
                ' or less uses the item's fixed Importe instead.
                If dto > 0 Then
                    importe = CStr(BaseAmount2 * CDbl(dto / 100))
                Else
                    importeDto = CDec(CType(FilterCombo.SelectedItem, DtoItem).Importe)
                    importe = CStr(importeDto)
                End If
                idPromocion = CType(FilterCombo.SelectedItem, DtoItem).ID

                cmd = SharedState.gg_cnLanneRix.CreateCommand()
                cmd.CommandText = "" & CStr(g_id_presupuesto) & "" & CStr(idPromocion)
                ' This lookup is keyed by the budget id and promotion id. A result above zero
                ' stops the add, with the promotion's description in the message.
                If cmd.ExecuteScalar() > 0 Then
                    DataLayer.DL_General.Msg("" & CType(FilterCombo.SelectedItem, DtoItem).Descripcion & "", "", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    Exit Sub
                End If
            ElseIf IsNumeric(OutputBox.Text) Then
                importe = OutputBox.Text
            Else
                importe = CStr(0)
            End If

            ' Punto de entrega predeterminado
            cmd = SharedState.gg_cnLanneRix.CreateCommand()
            cmd.CommandText = ""
            ' Only when both lookups return 1 is a default delivery point read into idEntrega and
            ' predeterminada set; otherwise idEntrega stays 0.
            If cmd.ExecuteScalar() = 1 Then
                cmd = SharedState.gg_cnLanneRix.CreateCommand()
                cmd.CommandText = "" & DataLayer.DL_General.traducir("") & ""
                If cmd.ExecuteScalar() = 1 Then
                    cmd = SharedState.gg_cnLanneRix.CreateCommand()
                    cmd.CommandText = "" & DataLayer.DL_General.traducir("") & ""
                    idEntrega = CInt(cmd.ExecuteScalar())
                    predeterminada = True
                End If
            End If

            ' The record is inserted with today's date, the amount text converted to Decimal, and
            ' the promotion id, which is 0 for plain lines.
            DataLayer.DL_General.insertarEntregaCuenta(idPresupuesto, idEntrega, CDate(fecha), CDec(importe), isDto, idPromocion)
            If isDto Then
                ' Deleting the record before inserting it keeps a single preferences record for
                ' this key even when one already exists.
                DataLayer.DL_General.borrarRegistroTablaPreferencias("" & CStr(idPromocion))
                DataLayer.DL_General.insertarRegistroTablaPreferencias("" & CStr(idPromocion), idPromocion)
            End If

            cmd = SharedState.gg_cnLanneRix.CreateCommand()
            cmd.CommandText = ""
            ' The new line's id is read back by a separate scalar query and becomes both the
            ' control's g_id and its Name.
            idLinea = CInt(cmd.ExecuteScalar())

            ' Se actualiza la colección
            nuevaFila("") = idLinea
            nuevaFila("") = idPresupuesto
            nuevaFila("") = idEntrega
            nuevaFila("") = fecha
            nuevaFila("") = importe
            SharedState.gg_dsLineasEntregaCuenta.Tables(Cons.tTLineasEntregaCuenta).Rows.Add(nuevaFila)
            ' AcceptChanges marks the new row as unchanged, matching the record just inserted.
            SharedState.gg_dsLineasEntregaCuenta.AcceptChanges()
            SaveLineDelivery(idPresupuesto)

            ' Nueva línea en el panel
            linea = New LineaEntregaCuenta
            ' Promotion lines hide the account combo and its button and make the amount read-only.
            ' Plain lines get a filled combo, with the default point selected by its translated
            ' text when one was found.
            If isDto Then
                linea.GetPromotionBox().Visible = True
                linea.GetPromotionBox().Text = CType(FilterCombo.SelectedItem, DtoItem).Descripcion
                linea.GetAccountCombo().Visible = False
                linea.GetAddAccountButton().Visible = False
                linea.GetAmountBox().ReadOnly = True
            Else
                linea.rellenarcomboECuenta()
                If predeterminada Then
                    linea.GetAccountCombo().SelectedIndex = linea.GetAccountCombo().FindString(DataLayer.DL_General.traducir(""))
                End If
            End If

            ' Name holds the line id. DeleteEntryLine converts it back to an integer for the
            ' DELETE, and OnDeleteButtonClick removes the control by this key, so the two must
            ' stay equal.
            linea.Name = CStr(idLinea)
            linea.g_id = idLinea
            linea.g_id_presupuesto = idPresupuesto
            linea.g_id_entrega = idEntrega
            linea.g_fecha_entrega = CDate(fecha)
            linea.g_importe = importe
            linea.g_id_promocion = idPromocion
            linea.GetDeliveryDateBox().Text = fecha
            linea.GetAmountBox().Text = CStr(DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(CDec(importe), SharedState.gg_decimales_importes)))

            ' Leave on both boxes goes to OnAmountFieldLeave, which saves the line when its text
            ' has changed.
            AddHandler linea.GetDeliveryDateBox().KeyPress, AddressOf OnLineKeyPress
            AddHandler linea.GetAmountBox().KeyPress, AddressOf OnLineKeyPress
            AddHandler linea.GetDeliveryDateBox().Leave, AddressOf OnAmountFieldLeave
            AddHandler linea.GetAmountBox().Leave, AddressOf OnAmountFieldLeave
            AddHandler linea.GetDeliveryDateBox().Enter, AddressOf OnLineControlEnter
            AddHandler linea.GetAmountBox().Enter, AddressOf OnLineControlEnter
            AddHandler linea.GetAccountCombo().Click, AddressOf OnLineControlEnter
            AddHandler linea.GetAddAccountButton().MouseDown, AddressOf OnLineControlEnter
            AddHandler linea.MouseUp, AddressOf OnLineControlEnter
            AddHandler linea.GetPromotionBox().Enter, AddressOf OnLineControlEnter
            AddHandler linea.GetDeleteDeliveryCheck().CheckStateChanged, AddressOf RefreshDeliveryButtonState
            AddHandler linea.GetAccountCombo().SelectedIndexChanged, AddressOf cmbECuenta_SelectedIndexChanged
            AddHandler linea.GetAddAccountButton().Click, AddressOf EditDeliveryAccountClick

            MainLayout.Controls.Add(linea)
            linea.GetDeliveryDateBox().Focus()
            BrowseButton.Enabled = True
            ResizeDetailControls("")
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("" & ex.TargetSite.Name & "" & ex.ToString)
        Finally
            ' The shared connection is closed whichever way the method ends, including the Exit
            ' Sub paths taken after it was opened.
            If SharedState.gg_cnLanneRix.State = ConnectionState.Open Then
                SharedState.gg_cnLanneRix.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, deletes every line whose delete box is checked from the
    ''' database and the panel. It then removes the header when it is the only control left, and
    ''' disables ResetButton.
    ''' </summary>
    Private Sub OnDeleteButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles deleteDepositButton.Click
        Dim i As Integer
        Dim lin As LineaEntregaCuenta
        Dim fila As LineaCabeceraEntregaCuenta
        Dim minCtrl As Integer
        Dim list As ArrayList


        Try
            If DataLayer.DL_General.Msg("", "", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Eliminar, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.no Then
                Exit Sub
            End If

            list = New ArrayList

            'Elimina todas las filas marcadas
            minCtrl = 0
            i = MainLayout.Controls.Count - 1
            Do While i >= minCtrl
                If MainLayout.Controls.Item(minCtrl).GetType().Name = "LineaEntregaCuenta" Then
                    lin = MainLayout.Controls.Item(minCtrl)
                    If lin.GetDeleteDeliveryCheck().CheckState = CheckState.Checked Then
                        list.Add(lin.Name)
                        ' Deleting the marked line resets g_idFilaMarcada to "0".
                        If MarkedLineId = lin.Name Then
                            g_idFilaMarcada = "0"
                        End If

                        DeleteEntryLine(lin)

                        ' Promotion lines also drop their preferences record, keyed by "NUM EC"
                        ' and the promotion id.
                        If lin.g_id_promocion <> 0 Then
                            DataLayer.DL_General.borrarRegistroTablaPreferencias("NUM EC" & lin.g_id_promocion)
                        End If

                        MainLayout.Controls.RemoveByKey(lin.Name)
                        minCtrl = minCtrl - 1
                    End If
                    i = MainLayout.Controls.Count - 1
                    minCtrl = minCtrl + 1
                Else
                    i = MainLayout.Controls.Count - 1
                    minCtrl = minCtrl + 1
                End If
            Loop

            'Elimina la fila cabecera si no hay ninguna fila en el panel
            If i = 0 Then
                fila = MainLayout.Controls.Item(0)
                MainLayout.Controls.RemoveByKey(fila.Name)
                BrowseButton.Enabled = False
            End If

            ResetButton.Enabled = False
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en eliminarLinea; " & ex.TargetSite.Name & ": " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one line's record from Puntos_Entrega_Cuenta by budget id and line id, then calls
    ''' SaveLineDelivery. A Nothing argument returns at once. Errors are only logged, so the caller
    ''' still removes the control.
    ''' </summary>
    Private Sub DeleteEntryLine(ByVal obj As Control)
        Dim idLin As Integer
        Dim idPre As Integer
        Dim fila As LineaEntregaCuenta


        Try
            If obj Is Nothing Then Exit Sub

            fila = obj

            ' Se seleccionan las variables necesarias para construir la consulta con el identificador de la fila actual 
            idLin = fila.Name
            idPre = fila.g_id_presupuesto

            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
            ' The ? placeholders are bound in the order the parameters are added, budget id first
            ' and line id second.
            SharedState.CurrentCommand = New OleDbCommand("DELETE FROM Puntos_Entrega_Cuenta WHERE " & Cons.idPresupuesto & " = ? AND " & Cons.idLIN & " = ?", SharedState.gg_cnLanneRix)
            SharedState.CurrentCommand.Parameters.Add(New OleDb.OleDbParameter(Cons.idPresupuesto, OleDbType.Integer)).Value = idPre
            SharedState.CurrentCommand.Parameters.Add(New OleDb.OleDbParameter(Cons.idLIN, OleDbType.Integer)).Value = idLin
            SharedState.CurrentCommand.ExecuteNonQuery()

            SaveLineDelivery(idPre)
        Catch ex As Data.OleDb.OleDbException
            DataLayer.DL_General.escribirFicheroLog("Error en eliminarLineaEC, " & ex.TargetSite.Name & ": " & ex.ToString)
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en eliminarLineaEC, " & ex.TargetSite.Name & ": " & ex.ToString)
        Finally
            If SharedState.gg_cnLanneRix.State = ConnectionState.Open Then SharedState.gg_cnLanneRix.Close()
        End Try
    End Sub

#End Region

End Class
End Namespace
