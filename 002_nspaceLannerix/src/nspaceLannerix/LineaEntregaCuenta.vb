' Holds the data for one line of an on-account delivery and runs the controls that edit it. The
' public fields carry the line's ids, delivery date, amount text and promotion id. A key filter
' limits what can be typed into the amount box, based on the app-wide integer-only flag and
' decimal separator. rellenarcomboECuenta loads the account combo with an "all" entry first,
' followed by the rows from the database. Friend getters let other code in the assembly reach the
' line's controls.
Namespace nspaceLannerix
Public Class LineaEntregaCuenta
    Public g_id, g_id_presupuesto, g_id_entrega As Integer
    Public g_fecha_entrega As DateTime
    ''' <summary>
    ''' The amount is kept as text, and a new line starts at "0,00" until the user types a value.
    ''' </summary>
    Public g_importe As String = "0,00"
    Public g_id_promocion As Integer = 0

    ''' <summary>
    ''' Backspace is always let through. In integer mode only digits are accepted.
    ''' Otherwise digits and a single decimal separator are accepted.
    ''' </summary>
    Private Sub campoNumerico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLineaImporte.KeyPress
        If AppGlobals.AppData.gg_soloEnteros Then
            ' And binds tighter than Or, so Backspace is accepted no matter what else is true.
            If e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            ' The whole text box is checked, so a second separator is refused wherever the caret
            ' is.
            If e.KeyChar = AppGlobals.AppData.gg_separadorDecimal And txtLineaImporte.Text.IndexOf(AppGlobals.AppData.gg_separadorDecimal) >= 0 Then
                e.Handled = True
            ElseIf e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back Or e.KeyChar = AppGlobals.AppData.gg_separadorDecimal Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Sub rellenarcomboECuenta()
        Dim oRow As DataRow
        Try
            Dim ds As New DataSet
            Dim dt As New DataTable("cmb")

            dt.Columns.Add(New DataColumn("id"))
            dt.Columns.Add(New DataColumn("texto"))
            ds.Tables.Add(dt)
            oRow = ds.Tables("cmb").NewRow()
            oRow("id") = ""
            oRow("texto") = "<" & DataLayer.DL_General.traducir("Todas las entregas a cuenta") & ">"
            ds.Tables("cmb").Rows.Add(oRow)

            AppGlobals.AppData.gg_ad = New System.Data.OleDb.OleDbDataAdapter("SELECT `es_entregas_a_cuenta`.`id` AS 'id', `es_entregas_a_cuenta`.`nombre` AS 'texto', 1,GROUPING_ID(`es_entregas_a_cuenta`.`id`) AS Grouped FROM `dl_mmto_empresa`.es_entregas_a_cuenta GROUP BY CONCAT(`es_entregas_a_cuenta`.`id`);", AppGlobals.AppData.gg_cnLanneRix)
            ' Fill appends the query rows to the existing "cmb" table, and the extra query columns
            ' become new columns.
            AppGlobals.AppData.gg_ad.Fill(ds, "cmb")
            For Each oRow In ds.Tables("cmb").Rows
                ' ToString turns a null name into empty text, so no row shows DBNull.
                oRow("texto") = oRow("texto").ToString
            Next

            cmbECuenta.DataSource = ds.Tables("cmb")
            cmbECuenta.DisplayMember = "texto"
            cmbECuenta.ValueMember = "id"
            ' Set after the members are bound, so the empty value selects the placeholder row.
            cmbECuenta.SelectedValue = ""
        Catch ex As Exception
            ' Errors are only logged, so on failure the combo is left without a data source.
            DataLayer.DL_General.escribirFicheroLog("sub: " & ex.TargetSite.Name & " error: " & ex.ToString)
        End Try

    End Sub

    Friend Function GetAccountCombo() As ComboBox
        Return cmbECuenta
    End Function

    Friend Function GetAddAccountButton() As Button
        Return btnAgregarECuenta
    End Function

    Friend Function GetAmountBox() As TextBox
        Return txtLineaImporte
    End Function

    Friend Function GetDeleteDeliveryCheck() As CheckBox
        Return chkBorrarEntrega
    End Function

    Friend Function GetDeliveryDateBox() As TextBox
        Return txtLineaFechaEntrega
    End Function

    Friend Function GetPromotionBox() As TextBox
        Return txtPromocion
    End Function

End Class
End Namespace
