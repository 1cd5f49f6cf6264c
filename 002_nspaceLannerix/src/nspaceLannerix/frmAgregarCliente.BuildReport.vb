' Builds a printable client listing and lets the details panel be dragged and closed. BuildReport
' turns the checked option boxes into a column list and translated headers, queries the clientes
' table with the filter chosen by FilterMode, renders the rows as an HTML table and opens it in a
' viewer form that starts a print preview once the page has loaded. The three panel mouse handlers
' share _isMouseDown, _dragStarted, _dragStartX and _dragStartY, so a move only drags after a
' MouseDown, and the start offset is reset by MouseUp.
Imports Microsoft.Office.Interop
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form

    'VARIABLES

#Region "SUBS"
    Private Sub BuildReport()
        Dim cadCampos As String = ""
        Try
            Dim lstTagsMarcados As New ArrayList
            Dim lstCampos As New ArrayList
            Dim lstCabeceras As New ArrayList
            Dim lstMostrarCabeceras As New ArrayList

            ' lstCampos and lstCabeceras are index-aligned: entry i of one is the header for entry
            ' i of the other, so a new field must be added to both at the same position.
            lstCampos.Add("empresa")
            lstCampos.Add("nomApellido")
            lstCampos.Add("direccion")
            lstCampos.Add("poblacion")
            lstCampos.Add("cp")
            lstCampos.Add("tfno")
            lstCampos.Add("fax")
            lstCampos.Add("nombrec")
            lstCampos.Add("Fecha_Alta")

            lstCabeceras.Add(DL_General.traducir("Empresa"))
            lstCabeceras.Add(DL_General.traducir("Nombre"))
            lstCabeceras.Add(DL_General.traducir("Dirección"))
            lstCabeceras.Add(DL_General.traducir("Población"))
            lstCabeceras.Add(DL_General.traducir("C.P."))
            lstCabeceras.Add(DL_General.traducir("Teléfono"))
            lstCabeceras.Add(DL_General.traducir("Fax"))
            lstCabeceras.Add(DL_General.traducir("Contacto"))
            lstCabeceras.Add(DL_General.traducir("Fecha Alta"))

            For Each ctrl As Control In Me.OptionsGroup.Controls
                If TypeOf ctrl Is CheckBox AndAlso CType(ctrl, CheckBox).Checked Then
                    lstTagsMarcados.Add(ctrl.Tag)
                    If cadCampos.Trim.Length = 0 Then
                        cadCampos &= ctrl.Tag
                    Else
                        cadCampos &= ", " & ctrl.Tag
                    End If
                End If
            Next

            ' With no box checked there is nothing to select, so the method returns without
            ' querying or showing any message.
            If lstTagsMarcados.Count = 0 Then
                Exit Sub
            End If

            cadCampos = ""
            ' Walking the fixed field list, not the tags, puts the columns in lstCampos order
            ' whatever order the boxes are in. A tag matching none of the nine names adds nothing.
            ' For example, checking tfno and cp gives "cp, concat(tfno,' ',tfnosec)" with headers
            ' C.P. then Teléfono.
            For i As Integer = 0 To lstCampos.Count - 1
                If lstTagsMarcados.Contains(lstCampos(i)) Then
                    lstMostrarCabeceras.Add(lstCabeceras(i))
                    If cadCampos.Trim.Length = 0 Then
                        ' nombrec and tfno are widened into concat expressions, so one report
                        ' column carries the contact's full name or both phone numbers.
                        If lstCampos(i) = "nombrec" Then
                            cadCampos += "concat(nombrec,' ',apellidosc)"
                        ElseIf lstCampos(i) = "tfno" Then
                            cadCampos += "concat(tfno,' ',tfnosec)"
                        Else
                            cadCampos &= lstCampos(i)
                        End If
                    ElseIf lstCampos(i) = "nombrec" Then
                        cadCampos += ", concat(nombrec,' ',apellidosc)"
                    ElseIf lstCampos(i) = "tfno" Then
                        cadCampos += ", concat(tfno,' ',tfnosec)"
                    Else
                        cadCampos &= ", " & lstCampos(i)
                    End If
                End If
            Next

            Dim da_Fuente As OleDb.OleDbDataAdapter
            Dim ds_Fuente As New DataSet

            'SEGUN LA ELECCIÓN LISTAR CLIENTES, ESCOGE EL RESPECTIVO
            Select Case FilterMode
                Case "LITODOS"
                    ' OleDb placeholders are positional "?" marks, so parameters must be added in
                    ' the same order as they appear in the text. Every LIKE value is wrapped in %
                    ' for a substring match: a filter of "ana" becomes "%ana%".
                    da_Fuente = New OleDb.OleDbDataAdapter("SELECT " & cadCampos & " FROM clientes ORDER BY empresa", AppGlobals.AppData.gg_cnLanneRix)
                Case "LIUNEMP"
                    da_Fuente = New OleDb.OleDbDataAdapter("SELECT " & cadCampos & " FROM clientes WHERE empresa LIKE ? ORDER BY empresa", AppGlobals.AppData.gg_cnLanneRix)
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", "%" & _firstFilter & "%")
                Case "LIEMPPER"
                    da_Fuente = New OleDb.OleDbDataAdapter("SELECT " & cadCampos & " FROM clientes WHERE (empresa LIKE ? OR nomApellido LIKE ?) ORDER BY empresa", AppGlobals.AppData.gg_cnLanneRix)
                    ' The same value is added twice because the WHERE clause has two placeholders,
                    ' one for each column searched.
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", "%" & _secondFilter & "%")
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", "%" & _secondFilter & "%")
                Case "FILTFAX"
                    da_Fuente = New OleDb.OleDbDataAdapter("SELECT " & cadCampos & " FROM clientes WHERE (fax LIKE ? OR faxc LIKE ?) ORDER BY empresa", AppGlobals.AppData.gg_cnLanneRix)
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", "%" & _thirdFilter & "%")
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", "%" & _thirdFilter & "%")
                Case "FILTCP"
                    da_Fuente = New OleDb.OleDbDataAdapter("SELECT " & cadCampos & " FROM clientes WHERE cp LIKE ? ORDER BY empresa", AppGlobals.AppData.gg_cnLanneRix)
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", "%" & Me.SearchPostalCodeTextBox.Text.Trim & "%")
                Case "FILTFECH"
                    ' Convert.ToDateTime throws on unparseable picker text, which lands in the
                    ' outer Catch. If FechaGenerica returns Nothing for either bound, the method
                    ' ends without a query.
                    Dim fechaDesde As String = DL_General.FechaGenerica(Convert.ToDateTime(Me.StartDatePicker.Text))
                    Dim fechaHasta As String = DL_General.FechaGenerica(Convert.ToDateTime(Me.ExpiryDatePicker.Text))
                    If fechaDesde Is Nothing Or fechaHasta Is Nothing Then
                        Exit Sub
                    End If
                    da_Fuente = New OleDb.OleDbDataAdapter("SELECT " & cadCampos & " FROM clientes WHERE Fecha_Alta between ? and ? ORDER BY empresa", AppGlobals.AppData.gg_cnLanneRix)
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", fechaDesde)
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", fechaHasta)
                Case "FILTFEC_BAJA"
                    ' The lower bound of the fec_baja range comes from EndDatePicker and the upper
                    ' bound from BirthDatePicker.
                    Dim fechaDesde2 As String = DL_General.FechaGenerica(Convert.ToDateTime(Me.EndDatePicker.Text))
                    Dim fechaHasta2 As String = DL_General.FechaGenerica(Convert.ToDateTime(Me.BirthDatePicker.Text))
                    If fechaDesde2 Is Nothing Or fechaHasta2 Is Nothing Then
                        Exit Sub
                    End If
                    da_Fuente = New OleDb.OleDbDataAdapter("SELECT " & cadCampos & " FROM clientes WHERE fec_baja between ? and ? ORDER BY empresa", AppGlobals.AppData.gg_cnLanneRix)
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", fechaDesde2)
                    da_Fuente.SelectCommand.Parameters.AddWithValue("?", fechaHasta2)
                ' An unrecognised FilterMode lists every client, just as LITODOS does.
                Case Else
                    da_Fuente = New OleDb.OleDbDataAdapter("SELECT " & cadCampos & " FROM clientes ORDER BY empresa", AppGlobals.AppData.gg_cnLanneRix)
            End Select

            da_Fuente.Fill(ds_Fuente, "clientes")

            ' An empty result only shows an information box, and no viewer is opened.
            If ds_Fuente.Tables("clientes").Rows.Count = 0 Then
                MessageBox.Show("No existen datos con estos criterios", "Clientes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim cadena As String = "<html><table>"
            cadena += "<tr>"

            ' Headers were collected in the same order as the selected columns, so header cell i
            ' sits above data column i.
            For i As Integer = 0 To lstMostrarCabeceras.Count - 1
                cadena &= "<td align=center><b>" & lstMostrarCabeceras(i) & "</b></td>"
            Next
            cadena += "</tr>"

            For Each elRegistro As DataRow In ds_Fuente.Tables("clientes").Rows
                cadena += "<tr>"
                For i As Integer = 0 To ds_Fuente.Tables("clientes").Columns.Count - 1
                    ' Concatenating with "" turns a DBNull field into an empty string before HTML
                    ' encoding, so null cells show blank.
                    cadena &= "<td>" & System.Net.WebUtility.HtmlEncode("" & elRegistro(i)) & "</td>"
                Next
                cadena += "</tr>"
            Next

            cadena += "</table></html>"

            Using v_Listado As New frmVisorListadoClientes
                Dim vistaPreviaMostrada As Boolean = False
                ' DocumentCompleted can fire more than once for one page, so the flag opens the
                ' print preview only on the first completion. The handler is attached before
                ' DocumentText is set so the first completion is not missed.
                AddHandler v_Listado.ListingBrowser.DocumentCompleted,
                    Sub(s As Object, ev As WebBrowserDocumentCompletedEventArgs)
                        If vistaPreviaMostrada Then Exit Sub
                        vistaPreviaMostrada = True
                        v_Listado.ListingBrowser.ShowPrintPreviewDialog()
                    End Sub
                v_Listado.ListingBrowser.DocumentText = cadena
                ' ShowDialog blocks until the viewer closes, and then Using disposes it along with
                ' the handler's closure.
                v_Listado.ShowDialog()
            End Using

        Catch ex As Exception
            ' Every failure in the report is written to the log file only, and the user sees no
            ' message.
            DL_General.escribirFicheroLog("ERROR EN " & ex.TargetSite.Name & "- " & ex.ToString)
        End Try
    End Sub

    Private Sub PanelMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        ' Marks the button as held so PanelMouseMove starts dragging.
        _isMouseDown = True
    End Sub

    Private Sub PanelMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        _isMouseDown = False
        ' Clearing _dragStarted makes the next drag record a fresh start offset.
        _dragStarted = False
    End Sub

    Private Sub PanelMouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If _isMouseDown = False Then Exit Sub
        ' The first move after MouseDown stores the cursor position as the grab point.
        If _dragStarted = False Then
            _dragStarted = True
            _dragStartX = e.X
            _dragStartY = e.Y
        End If
        ' The panel moves by the cursor's distance from the grab point. When the coordinates are
        ' relative to the panel, a grab at X 10 followed by a move to X 15 shifts the panel 5
        ' pixels right, after which the cursor is at X 10 inside it again.
        Me.DetailsPanel.Location = New Point(e.X + Me.DetailsPanel.Location.X - _dragStartX, e.Y + Me.DetailsPanel.Location.Y - _dragStartY)
    End Sub

#End Region

#Region "EVENTOS"
    Private Sub ReleaseExcelPanel(sender As Object, e As System.EventArgs)
        DetailsPanel.Visible = False
        ' Preferences are saved each time the panel is dismissed.
        SavePreferences()
        ' Only the form's reference to the Excel application is cleared here.
        If ExcelApp Is Nothing = False Then ExcelApp = Nothing
    End Sub
#End Region

End Class
End Namespace
