' Exports customer records to a new Excel workbook, with only the columns the user ticked.
' ExportToExcel reuses the form's ExcelApp or creates it, and falls back to BuildReport when Excel
' can't be started. It then turns the checked boxes in OptionsGroup into a select list and picks a
' WHERE clause from FilterMode and the form's filter fields. The rows are loaded through the
' shared OleDb connection and written in one block to a sheet named Criterios. Any exception is
' caught and written to the log through DL_General rather than shown to the user.
Imports DataLayer
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
#End Region

    ''' <summary>
    ''' Runs the whole export in one pass: it checks Excel, builds the column list, queries, then
    ''' fills the sheet. It returns quietly when no box is ticked, when a date bound converts to
    ''' Nothing, or when any step throws.
    ''' </summary>
    Private Sub ExportToExcel()

        Dim Adp As System.Data.OleDb.OleDbDataAdapter
        Dim lsCriterioSeleccion As New ArrayList
        Dim lsCriterioBusqueda As New ArrayList
        Dim lsCriterioBusquedaNombres As New ArrayList
        Dim lsCriterioBusquedaTraducido As New ArrayList
        Dim Dt As DataSet
        Dim Col As Integer
        Dim Fil As Integer
        Dim CantidadLineas As Integer
        Dim cont As Integer
        Dim workBook As Microsoft.Office.Interop.Excel._Workbook
        Dim workBooks As Microsoft.Office.Interop.Excel.Workbooks
        Dim workSheets As Microsoft.Office.Interop.Excel.Sheets
        Dim currentworksheet As Microsoft.Office.Interop.Excel._Worksheet
        Dim currentrange As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim FechaDesdeAlta As String
        Dim FechaHastaAlta As String
        Dim FechaDesdeBaja As String
        Dim FechaHastaBaja As String


        cont = 0

        Dim criterioWhere As String
        criterioWhere = ""
        Dim scontrol As System.Windows.Forms.Control
        Try


            ' ExcelApp lives on the form, so one Excel instance is kept and reused across exports
            ' once created.
            If IsNothing(ExcelApp) Then
                Try
                    ExcelApp = New Microsoft.Office.Interop.Excel.ApplicationClass
                Catch ex As Exception
                    BuildReport()
                End Try

                ' If creation threw or produced nothing, BuildReport is the fallback output and
                ' nothing further is exported.
                If IsNothing(ExcelApp) Then
                    BuildReport()
                    Exit Sub
                End If
            End If

            ' The nine select expressions here and the nine translated headers below are matched
            ' by index. Adding or reordering a column means changing both lists in the same
            ' position.
            lsCriterioSeleccion.Add("CliPresClientes.Cli_cod as colCodigo")


            lsCriterioSeleccion.Add("CliPresClientes.Cli_dna as colNombre")

            lsCriterioSeleccion.Add("CliPresClientes.Cli_dir as colDireccion")

            lsCriterioSeleccion.Add("FORMAT(CliPresClientes.Cli_telf,'### ####-####') as colTelefono")


            lsCriterioSeleccion.Add("CliPresClientes.Cli_cpo as colCpo")

            lsCriterioSeleccion.Add("CliPresClientes.Cli_nif as colCif")


            lsCriterioSeleccion.Add("CliPresClientes.Cli_poblacion as colPoblacion")

            lsCriterioSeleccion.Add("CliPresClientes.Cli_provincia as colProvincia")


            lsCriterioSeleccion.Add("CliPresClientes.Cli_pais as colPais")


            lsCriterioBusquedaTraducido.Add(DL_General.traducir("Codigo"))
            lsCriterioBusquedaTraducido.Add(DL_General.traducir("Denominacion"))
            lsCriterioBusquedaTraducido.Add(DL_General.traducir("Direccion"))
            lsCriterioBusquedaTraducido.Add(DL_General.traducir("Telefono"))
            lsCriterioBusquedaTraducido.Add(DL_General.traducir("Codigo postal"))
            lsCriterioBusquedaTraducido.Add(DL_General.traducir("NIF"))
            lsCriterioBusquedaTraducido.Add(DL_General.traducir("Poblacion"))
            lsCriterioBusquedaTraducido.Add(DL_General.traducir("Provincia"))
            lsCriterioBusquedaTraducido.Add(DL_General.traducir("Pais"))

            ' A ticked box's Tag is what selects a column. It has to be exactly one of the select
            ' expressions above, because only those strings are later matched.
            For Each scontrol In OptionsGroup.Controls
                If TypeOf (scontrol) Is CheckBox Then
                    If DirectCast(scontrol, CheckBox).Checked Then
                        lsCriterioBusqueda.Add(scontrol.Tag)
                        If criterioWhere.Trim.Length = 0 Then
                            criterioWhere = criterioWhere & scontrol.Tag
                        Else
                            criterioWhere = criterioWhere & ("," & scontrol.Tag)
                        End If
                    End If
                End If

            Next


            ' With no box ticked there is nothing to export, so the method leaves without a
            ' message.
            If lsCriterioBusqueda.Count = 0 Then Exit Sub

            ' The select list always begins with the customer code. The writing loop relies on
            ' that and skips result column 0. Because the string is never empty from here on, each
            ' chosen expression is appended after a comma.
            criterioWhere = "CliPresClientes.Cli_cod"
            For cont = 0 To lsCriterioSeleccion.Count - 1
                ' Columns are added in the order of lsCriterioSeleccion, not the order of the
                ' boxes, and the header list grows in step. For example, ticking Telefono and
                ' Codigo gives "CliPresClientes.Cli_cod,CliPresClientes.Cli_cod as
                ' colCodigo,FORMAT(...) as colTelefono" with headers Codigo, Telefono.
                If lsCriterioBusqueda.Contains(lsCriterioSeleccion(cont)) Then
                    lsCriterioBusquedaNombres.Add(lsCriterioBusquedaTraducido(cont))
                    If criterioWhere.Trim.Length = 0 Then
                        If lsCriterioSeleccion.Item(cont) = "CliPresClientes.Cli_provincia as colProvincia" Then
                            criterioWhere = criterioWhere & " CliPresProvincias.nombre AS Provincia"
                        ElseIf lsCriterioSeleccion.Item(cont) = "CliPresClientes.Cli_pais as colPais" Then
                            criterioWhere = criterioWhere & " CliPresPaises.nombre AS Pais"
                        Else
                            criterioWhere = criterioWhere & lsCriterioSeleccion(cont)
                        End If
                    Else
                        ' Province and country are stored as ids, so the exported value is the
                        ' name from the joined lookup table. The left outer join gives an empty
                        ' name when no lookup row matches.
                        If lsCriterioSeleccion(cont) = "CliPresClientes.Cli_provincia as colProvincia" Then
                            criterioWhere = criterioWhere & ", CliPresProvincias.nombre AS Provincia"
                        ElseIf lsCriterioSeleccion.Item(cont) = "CliPresClientes.Cli_pais as colPais" Then
                            criterioWhere = criterioWhere & ", CliPresPaises.nombre AS Pais"
                        Else
                            criterioWhere = criterioWhere & ("," & lsCriterioSeleccion(cont))
                        End If
                    End If
                End If

            Next

            Dt = New DataSet
            Select Case FilterMode
                Case "Clientes"
                    ' Lists every customer with a non-empty code; unlike the other cases it has no
                    ' ORDER BY.
                    Adp = New System.Data.OleDb.OleDbDataAdapter("SELECT " & criterioWhere & " FROM ((CliPresClientes LEFT OUTER JOIN CliPresPaises ON CliPresClientes.Cli_pais = CliPresPaises.id) LEFT OUTER JOIN CliPresProvincias ON CliPresClientes.cli_provincia = CliPresProvincias.id) Where CliPresClientes.cli_cod <>''", AppGlobals.AppData.gg_cnLanneRix)
                Case "Codigo"
                    Adp = New System.Data.OleDb.OleDbDataAdapter("SELECT " & criterioWhere & " FROM ((CliPresClientes LEFT OUTER JOIN CliPresPaises ON CliPresClientes.Cli_pais = CliPresPaises.id) LEFT OUTER JOIN CliPresProvincias ON " & _
                                                                 "CliPresClientes.cli_provincia = CliPresProvincias.id) Where CliPresClientes.cli_cod = ?" & _
                                                                 " ORDER BY CliPresClientes.cli_cod", AppGlobals.AppData.gg_cnLanneRix)
                    ' OleDb binds "?" placeholders by position, so the parameter order must follow
                    ' the order of the placeholders in the text. Here it is a single exact match
                    ' on the code.
                    Adp.SelectCommand.Parameters.AddWithValue("?", _firstFilter)
                Case "Nombre"
                    Adp = New System.Data.OleDb.OleDbDataAdapter("SELECT " & criterioWhere & " FROM ((CliPresClientes LEFT OUTER JOIN CliPresPaises ON CliPresClientes.Cli_pais = CliPresPaises.id) LEFT OUTER JOIN CliPresProvincias ON " & _
                                                                 "CliPresClientes.cli_provincia = CliPresProvincias.id) Where CliPresClientes.cli_dna LIKE ?" & _
                                                                 " OR CliPresClientes.cli_dir LIKE ?" & _
                                                                 " ORDER BY CliPresClientes.cli_cod", AppGlobals.AppData.gg_cnLanneRix)
                    ' The same contains-pattern is added twice because the query has two
                    ' positional placeholders, one for the name and one for the address. For
                    ' example, "ana" becomes "%ana%" for both.
                    Adp.SelectCommand.Parameters.AddWithValue("?", "%" & _secondFilter & "%")
                    Adp.SelectCommand.Parameters.AddWithValue("?", "%" & _secondFilter & "%")
                Case "NIF"
                    Adp = New System.Data.OleDb.OleDbDataAdapter("SELECT " & criterioWhere & " FROM ((CliPresClientes LEFT OUTER JOIN CliPresPaises ON CliPresClientes.Cli_pais = CliPresPaises.id) LEFT OUTER JOIN CliPresProvincias ON " & _
                                                                 "CliPresClientes.cli_provincia = CliPresProvincias.id) Where CliPresClientes.cli_nif LIKE ?" & _
                                                                 " OR CliPresClientes.cli_telf LIKE ?" & _
                                                                 " ORDER BY CliPresClientes.cli_cod", AppGlobals.AppData.gg_cnLanneRix)
                    ' As in the name case, one value fills both placeholders, matching either NIF
                    ' or telephone.
                    Adp.SelectCommand.Parameters.AddWithValue("?", "%" & _thirdFilter & "%")
                    Adp.SelectCommand.Parameters.AddWithValue("?", "%" & _thirdFilter & "%")
                Case "Codigo postal"
                    Adp = New System.Data.OleDb.OleDbDataAdapter("SELECT " & criterioWhere & " FROM ((CliPresClientes LEFT OUTER JOIN CliPresPaises ON CliPresClientes.Cli_pais = CliPresPaises.id) LEFT OUTER JOIN CliPresProvincias ON " & _
                                                                 "CliPresClientes.cli_provincia = CliPresProvincias.id) Where CliPresClientes.cli_cpo = ?" & _
                                                                 " ORDER BY CliPresClientes.cli_cod", AppGlobals.AppData.gg_cnLanneRix)
                    ' The postal code is read straight from the search box, trimmed, and must
                    ' match exactly.
                    Adp.SelectCommand.Parameters.AddWithValue("?", SearchPostalCodeTextBox.Text.Trim)
                Case "Fecha alta"
                    ' Convert.ToDateTime throws on text it cannot parse, which ends in the outer
                    ' Catch. The FechaGenerica results are pasted into the SQL text instead of
                    ' bound as parameters, so their text must already be a literal the provider
                    ' accepts.
                    FechaDesdeAlta = DL_General.FechaGenerica(Convert.ToDateTime(StartDatePicker.Text))
                    FechaHastaAlta = DL_General.FechaGenerica(Convert.ToDateTime(ExpiryDatePicker.Text))
                    If FechaDesdeAlta Is Nothing Or FechaHastaAlta Is Nothing Then Exit Sub
                    Adp = New System.Data.OleDb.OleDbDataAdapter("SELECT " & criterioWhere & " FROM ((CliPresClientes LEFT OUTER JOIN CliPresPaises ON CliPresClientes.Cli_pais = CliPresPaises.id) LEFT OUTER JOIN CliPresProvincias ON " & _
                                                                 "CliPresClientes.cli_provincia = CliPresProvincias.id) Where CliPresClientes.cli_falta >= " & FechaDesdeAlta & _
                                                                 " AND CliPresClientes.cli_falta <= " & FechaHastaAlta & _
                                                                 " ORDER BY CliPresClientes.cli_cod", AppGlobals.AppData.gg_cnLanneRix)
                Case "Fecha baja"
                    ' The removal-date range takes its lower bound from EndDatePicker and its
                    ' upper bound from BirthDatePicker.
                    FechaDesdeBaja = DL_General.FechaGenerica(Convert.ToDateTime(EndDatePicker.Text))
                    FechaHastaBaja = DL_General.FechaGenerica(Convert.ToDateTime(BirthDatePicker.Text))
                    If FechaDesdeBaja Is Nothing Or FechaHastaBaja Is Nothing Then Exit Sub
                    Adp = New System.Data.OleDb.OleDbDataAdapter("SELECT " & criterioWhere & " FROM ((CliPresClientes LEFT OUTER JOIN CliPresPaises ON CliPresClientes.Cli_pais = CliPresPaises.id) LEFT OUTER JOIN CliPresProvincias ON " & _
                                                                 "CliPresClientes.cli_provincia = CliPresProvincias.id) Where CliPresClientes.cli_fbaja >= " & FechaDesdeBaja & _
                                                                 " AND CliPresClientes.cli_fbaja <= " & FechaHastaBaja & _
                                                                 " ORDER BY CliPresClientes.cli_cod", AppGlobals.AppData.gg_cnLanneRix)
                Case Else
                    ' This case adds the estate name and code after the selected columns. The left
                    ' outer join yields one row per matching estate, so a customer can appear
                    ' several times. The writing loop reads only as many columns as there are
                    ' headers, so these two trailing columns do not reach the sheet.
                    Adp = New System.Data.OleDb.OleDbDataAdapter("SELECT " & criterioWhere & ",CliPresFincas.cli_dna as Finca,CliPresFincas.cli_cod as Código_Finca FROM (((CliPresClientes LEFT OUTER JOIN CliPresFincas " & _
                                       "ON CliPresClientes.cli_cod = CliPresFincas.cli_cod) LEFT OUTER JOIN CliPresPaises ON CliPresClientes.Cli_pais = CliPresPaises.id) LEFT OUTER JOIN CliPresProvincias ON " & _
                                        "CliPresClientes.cli_provincia = CliPresProvincias.id) " & _
                                          "Where CliPresClientes.cli_cod <>'' " & _
                                     "ORDER BY CliPresClientes.cli_cod", AppGlobals.AppData.gg_cnLanneRix)
            End Select

            ' Every branch of the Select Case assigns Adp, so the fill always has an adapter here.
            Adp.Fill(Dt, "Clientes")

            If Dt.Tables("Clientes").Rows.Count > 0 Then
                Dim ColMaxima As Integer
                Dim FilMaxima As Integer

                ColMaxima = Dt.Tables("Clientes").Columns.Count
                FilMaxima = Dt.Tables("Clientes").Rows.Count
                workBooks = ExcelApp.Workbooks
                workBook = workBooks.Add
                workSheets = workBook.Worksheets
                ' VB array bounds are upper indices, so this is FilMaxima+5 rows by ColMaxima+1
                ' columns. Row 2 holds headers and data starts at row 4. With 3 rows and 4 result
                ' columns, the range is A1:D8, headers land in row 3 and values in rows 5 to 7.
                Dim ai(FilMaxima + 4, ColMaxima) As String
                currentworksheet = workBook.Worksheets.Add
                currentworksheet.Name = "Criterios"
                currentrange = currentworksheet.Range("A1")
                ' ColMaxima counts the leading customer-code column. The written values therefore
                ' fill one column fewer than the range, leaving its last column blank.
                currentrange = currentrange.Resize(FilMaxima + 5, ColMaxima)
                ai(0, 0) = ""
                For Col = 0 To lsCriterioBusquedaNombres.Count - 1
                    ai(2, Col) = lsCriterioBusquedaNombres(Col)
                Next Col

                CantidadLineas = 4
                For Fil = 0 To FilMaxima - 1
                    ' Values are read by column position, so their order follows the select list;
                    ' its first column is the customer code it always begins with, so they start at 1.
                    For Col = 0 To lsCriterioBusquedaNombres.Count - 1
                        ' Values are converted to text with ToString, so Excel receives strings; a
                        ' database null becomes an empty string.
                        ai(CantidadLineas, Col) = _
                        Dt.Tables("Clientes").Rows(Fil).Item(Col + 1).ToString
                    Next Col
                    CantidadLineas = CantidadLineas + 1
                Next Fil
                ' Assigning the whole array writes every cell in one interop call instead of one
                ' call per cell.
                currentrange.Value = ai
                currentrange.Columns.AutoFit()
                currentrange.Rows.AutoFit()
                ' Deletes the last sheet until one remains. The new sheet was added before the
                ' active first sheet of the fresh workbook, so "Criterios" is the one kept.
                Do While workBook.Worksheets.Count - 1 > 0
                    currentworksheet = workSheets.Item(workBook.Worksheets.Count)
                    currentworksheet.Delete()
                Loop
                ' Making Excel visible and giving the user control leaves the workbook open for
                ' them after the method ends.
                ExcelApp.Visible = True
                ExcelApp.UserControl = True


            Else
                MessageBox.Show("No hay resultados para su consulta", "Criterios", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If


        Catch ex As Exception
            ' The exception is only logged, with the failing method's name and the full exception
            ' text, so the user gets no error message.
            DL_General.escribirFicheroLog("Error: " & ex.TargetSite.Name & " - Descripción: " & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
