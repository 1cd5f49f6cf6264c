' Works out where a new line goes in a quote's ordering and recalculates and saves a quote's
' totals, then shows them on the form. recuperarOrdenacionSiguiente chooses a position, shifts
' later lines' orden up to make room and returns that position. LoadBudgetTotals reads the stored
' cantidad, bruto, descontado and importe for g_id_presupuesto and applies the percentages typed
' in ValueBox and CodeBox. It then writes the results back to complin, fills the display boxes and
' calls SaveLineDelivery. Every database step uses the shared gg_cnLanneRix connection, opened on
' demand, and handlers are detached around programmatic text changes so that no recalculation
' fires.
Imports Microsoft.Office.Interop
Imports App.Text

Namespace nspaceLannerix.Lannerix

Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region " *** CONSTANTES ******************************************************* "

#End Region

#Region " *** VARIABLES ******************************************************** "


#End Region

#Region " *** EVENTOS ********************************************************** "


#End Region

#Region " *** FUNCIONES ******************************************************** "

    ''' <summary>
    ''' Returns the chosen position after shifting orden. If an exception occurs before the result
    ''' is assigned, the error is logged and the function returns the Integer default of 0.
    ''' </summary>
    Public Overloads Function recuperarOrdenacionSiguiente(ByVal p_idPresupuesto As Integer, ByVal p_id As String, Optional ByVal p_incremento As Integer = 1) As Integer

        ' Stays 1 when no child row of p_id matches either case below.
        Dim m_ordenacion As Integer = 1
        Dim m_codigoMujer As Integer
        Dim m_rowsUltima() As DataRow

        Try
            Dim m_dsAux As New DataSet
            ' Without gg_ldCompo, the position comes from the child rows of p_id. With it, the
            ' position comes from the highest orden of lines that have entries in the table named
            ' by compo_dbf.
            If gg_ldCompo Is Nothing Then
                ' p_id is concatenated into the Select filter, so it must hold numeric text.
                Dim m_adAux As New OleDb.OleDbDataAdapter("SELECT * FROM lineas WHERE id_presupuesto = " & p_idPresupuesto, gg_cnLanneRix)
                m_adAux.Fill(m_dsAux, "lineas")

                Dim m_rows() As DataRow = m_dsAux.Tables("lineas").Select("codigo_padre = " & p_id)

                ' Each matching row overwrites m_ordenacion, so the last matching row in Select
                ' order decides the result.
                For Each m_row As DataRow In m_rows
                    If CBool(m_row("tipo") = 0 And m_row("es_fase") = 0) Then
                        m_rowsUltima = m_dsAux.Tables("Compos").Select("id_lineas_presupuesto = " & m_row("id"))
                        ' Starting at 0 means an item with no entries gets position 1. Entries
                        ' with orden 3, 7 and 5 give m_max 7 and a result of 8.
                        Dim m_max As Integer = 0
                        For Each m_rowUltima As DataRow In m_rowsUltima
                            If m_max < m_rowUltima("orden") Then
                                m_max = CInt(m_rowUltima("orden"))
                                m_codigoMujer = CInt(m_rowUltima("id"))
                            End If
                        Next
                        m_ordenacion = m_max + 1
                    ElseIf CBool(m_row("tipo") = 0 And (m_row("es_fase") = 1 Or m_row("es_fase") = 2)) Then
                        m_ordenacion = CInt(m_row("ordenacion")) + 1
                        m_codigoMujer = CInt(p_id)
                    End If
                Next
                ' Fill opens and closes a closed connection by itself, but ExecuteNonQuery needs
                ' it open first.
                If gg_cnLanneRix.State = ConnectionState.Closed Then
                    gg_cnLanneRix.Open()
                End If
                Dim m_cmUpdate As OleDb.OleDbCommand = gg_cnLanneRix.CreateCommand
                ' Every line of the quote whose orden is at least m_ordenacion moves up by
                ' p_incremento, which opens a gap at the returned position. For example, with
                ' m_ordenacion 5 and increment 1, orden 7 becomes 8.
                m_cmUpdate.CommandText = "UPDATE 2_lineas SET orden = orden + " & p_incremento & " WHERE id_presupuesto = " & p_idPresupuesto & " AND orden >= " & m_ordenacion
                m_cmUpdate.ExecuteNonQuery()
            Else
                If gg_cnLanneRix.State = ConnectionState.Closed Then
                    gg_cnLanneRix.Open()
                End If
                Dim m_cmUpdate As OleDb.OleDbCommand = gg_cnLanneRix.CreateCommand
                ' The result here is the maximum itself, not maximum plus one. With a maximum of
                ' 9, the method returns 9, and the update below also moves that line from 9 to 10.
                m_cmUpdate.CommandText = "SELECT MAX(orden) FROM 2_lineas WHERE id_presupuesto = " & p_idPresupuesto & " AND id IN (SELECT id_lineas_presupuesto FROM [2_" & gg_ldCompo.compo_dbf & "])"
                m_ordenacion = CInt(m_cmUpdate.ExecuteScalar)

                m_cmUpdate = gg_cnLanneRix.CreateCommand

                m_cmUpdate.CommandText = "UPDATE 2_lineas SET orden = orden + " & p_incremento & " WHERE id_presupuesto = " & p_idPresupuesto & " AND orden >= " & m_ordenacion
                m_cmUpdate.ExecuteNonQuery()

            End If
            recuperarOrdenacionSiguiente = m_ordenacion
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en la función " & ex.TargetSite.Name & ". Error: " & ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' With p_filtro True, the discount fields are reset and the discount amount is derived. With
    ''' False, the discount percentage is recomputed from the stored amounts.
    ''' </summary>
    Friend Sub LoadBudgetTotals(Optional ByVal p_filtro As Boolean = False)

        Try
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

            Dim m_ds As New DataSet
            ' Only the first row is read. An empty result makes Rows(0) throw, which is logged,
            ' and nothing is saved.
            gg_ad = New OleDb.OleDbDataAdapter("SELECT cantidad, bruto, descontado, importe FROM complin WHERE id_linea_presupuesto = " & g_id_presupuesto & " AND es_fase = false AND tipo = 0 AND caridad = 0 AND caridad_mat = 0 AND almacen = 0", gg_cnLanneRix)
            gg_ad.Fill(m_ds, "PARTIDAS")


            ' DBNull becomes the string "0". Because these are Object values, the arithmetic below
            ' is late bound and converts them.
            Dim m_mto_cant As Object = IIf(m_ds.Tables("PARTIDAS").Rows(0).Item("cantidad") Is System.DBNull.Value, "0", m_ds.Tables("PARTIDAS").Rows(0).Item("cantidad"))
            Dim m_mto_bruto As Object = IIf(m_ds.Tables("PARTIDAS").Rows(0).Item("bruto") Is System.DBNull.Value, "0", m_ds.Tables("PARTIDAS").Rows(0).Item("bruto"))
            Dim m_mto_dto As Object = IIf(m_ds.Tables("PARTIDAS").Rows(0).Item("descontado") Is System.DBNull.Value, "0", m_ds.Tables("PARTIDAS").Rows(0).Item("descontado"))
            Dim m_mto_imp As Object = IIf(m_ds.Tables("PARTIDAS").Rows(0).Item("importe") Is System.DBNull.Value, "0", m_ds.Tables("PARTIDAS").Rows(0).Item("importe"))

            Dim m_importe As Object = 0
            Dim m_dto As Object = 0

            If p_filtro = True Then
                gg_dto = "0"
                m_mto_imp = 0
                ' Detaching the handler keeps the text change from starting the percentage
                ' recalculation. It is reattached right after.
                RemoveHandler ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged
                ValueBox.Text = ""
                AddHandler ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged
                RemoveHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                DiscountAmountTextBox.Text = "0,00"
                AddHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
            Else
                ' Percentage = 100 - descontado*100/bruto. For example, bruto 200 and descontado
                ' 150 give 25. When CInt(bruto) is 0 or less, gg_dto keeps its previous value.
                If CInt(m_mto_bruto) > 0 Then
                    gg_dto = CStr(Math.Round(100 - (m_mto_dto * 100 / m_mto_bruto), 2))
                End If
                RemoveHandler ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged
                ValueBox.Text = gg_dto
                AddHandler ValueBox.TextChanged, AddressOf txt_pem_importe_global_TextChanged
            End If

            If m_mto_bruto Is System.DBNull.Value Then
                m_mto_cant = 0 : m_mto_bruto = 0 : m_mto_dto = 0
            ElseIf ValueBox.Text.Trim.Length > 0 AndAlso IsNumeric(ValueBox.Text.Trim()) AndAlso CDbl(ValueBox.Text) > 0 Then
                m_mto_dto = m_mto_bruto - CDec(m_mto_bruto * DataLayer.DL_General.cambioSeparadorDec(ValueBox.Text) / 100)
                m_mto_dto = DataLayer.DL_General.redondeo(CDec(m_mto_dto), gg_decimales_importes)
            End If

            If m_mto_dto Is System.DBNull.Value Then
                m_mto_dto = 0
            ElseIf CodeBox.Text.Trim.Length > 0 Then
                m_importe = m_mto_dto + CDec(m_mto_dto * DataLayer.DL_General.cambioSeparadorDec(CodeBox.Text) / 100)
                m_importe = DataLayer.DL_General.redondeo(CDec(m_importe), gg_decimales_importes)
            Else
                ' With CodeBox empty, m_importe is still its initial 0, so importe is saved as 0.
                m_importe = DataLayer.DL_General.redondeo(CDec(m_importe), gg_decimales_importes)
            End If

            If p_filtro = True Then
                ' m_dto is computed only in filter mode. Otherwise it stays 0, and descompuesto is
                ' saved as 0.
                m_dto = DataLayer.DL_General.soloEnteros(m_mto_bruto) - DataLayer.DL_General.soloEnteros(m_mto_dto)
                m_dto = DataLayer.DL_General.redondeo(CDec(m_dto), 2)
            End If

            If p_filtro Then
                RemoveHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged
                DiscountAmountTextBox.Text = CStr(m_dto)
                AddHandler DiscountAmountTextBox.TextChanged, AddressOf txt_dto_importe_global_TextChanged

            End If
            ' Non-numeric text in ValueBox makes CDbl throw. The Catch then logs it and the update
            ' is skipped.
            DiscountPercent = If(ValueBox.Text.Trim.Length > 0, CDbl(ValueBox.Text), 0)
            ' There are three update shapes. Index 0 stores compo_dbf as an empty string. Another
            ' selection passes SelectedValue as the single positional parameter. With no items,
            ' compo_dbf is left untouched.
            If FilterCombo.Items.Count > 0 Then
                If FilterCombo.SelectedIndex = 0 Then
                    ' DiscountPercent is refreshed just above, before this save.
                    CurrentCommand = New OleDb.OleDbCommand("UPDATE complin SET complin.cantidad = " & ValorSql(m_mto_cant) & ", complin.bruto = " & ValorSql(m_mto_bruto) & ", complin.descontado = " & ValorSql(m_mto_dto) & ", complin.importe = " & ValorSql(m_importe) _
                                                   & ", complin.descuento = " & ValorSql(DiscountPercent) & ", complin.compo_dbf = '" & "', complin.descompuesto = " & ValorSql(m_dto) _
                                                   & " WHERE complin.id_linea_presupuesto = " & g_id_presupuesto, gg_cnLanneRix)
                Else
                    CurrentCommand = New OleDb.OleDbCommand("UPDATE complin SET complin.cantidad = " & ValorSql(m_mto_cant) & ", complin.bruto = " & ValorSql(m_mto_bruto) & ", complin.descontado = " & ValorSql(m_mto_dto) & ", complin.importe = " & ValorSql(m_importe) _
                                                   & ", complin.descuento = " & ValorSql(DiscountPercent) & ", complin.compo_dbf = ?, complin.descompuesto = " & ValorSql(m_dto) _
                                                   & " WHERE complin.id_linea_presupuesto = " & g_id_presupuesto, gg_cnLanneRix)
                    CurrentCommand.Parameters.AddWithValue("?", Convert.ToString(FilterCombo.SelectedValue))
                End If
            Else
                CurrentCommand = New OleDb.OleDbCommand("UPDATE complin SET complin.cantidad = " & ValorSql(m_mto_cant) & ", complin.bruto = " & ValorSql(m_mto_bruto) & ", complin.descontado = " & ValorSql(m_mto_dto) & ", complin.importe = " & ValorSql(m_importe) _
                                               & ", complin.descuento = " & ValorSql(DiscountPercent) & ", complin.descompuesto = " & ValorSql(m_dto) _
                                               & " WHERE complin.id_linea_presupuesto = " & g_id_presupuesto, gg_cnLanneRix)
            End If
            ' The connection is already open from the start of the method.
            CurrentCommand.ExecuteNonQuery()

            ' PathBox and EmailBox both show the discounted amount. The Base/Discounted fields
            ' keep the same values for other code.
            NotesBox.Text = DataLayer.DL_General.soloEnteros(m_mto_bruto)
            PathBox.Text = DataLayer.DL_General.soloEnteros(m_mto_dto)
            EmailBox.Text = DataLayer.DL_General.soloEnteros(m_mto_dto)
            AmountBox.Text = DataLayer.DL_General.soloEnteros(m_importe)
            BaseAmount = DataLayer.DL_General.soloEnteros(m_mto_bruto)
            DiscountedAmount = DataLayer.DL_General.soloEnteros(m_mto_dto)
            BaseAmount2 = DataLayer.DL_General.soloEnteros(m_importe)

            ' Runs only after the complin update succeeds, since any earlier exception jumps to
            ' the Catch.
            SaveLineDelivery(g_id_presupuesto)

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en la función " & ex.TargetSite.Name & ". Error: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The invariant culture makes decimals use a dot, so 12.5 becomes "12.5" in the SQL even on a
    ''' comma-decimal system.
    ''' </summary>
    Private Function ValorSql(ByVal p_valor As Object) As String
        Return Convert.ToString(p_valor, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Each of the three handlers sets _isLoading before handing the event to OnFieldChanged.
    ''' </summary>
    Private Sub HandleTotalChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _isLoading = True
        OnFieldChanged(sender, e)
    End Sub

    Private Sub HandleDiscountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _isLoading = True
        OnFieldChanged(sender, e)
    End Sub

    Private Sub HandlePercentageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _isLoading = True
        OnFieldChanged(sender, e)
    End Sub

    ''' <summary>
    ''' DetailsPanel.Tag holds the current state. Expanding moves the splitter up by
    ''' SidePanel.Height and collapsing moves it down by the same amount. The preference
    ''' DesglosePartida is deleted and reinserted as "1" for expanded and "0" for collapsed.
    ''' Exceptions are ignored, so a failure can leave the UI and the preference out of step.
    ''' </summary>
    Private Sub ToggleDetailPanel(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If DetailsPanel.Tag = "Contraido" Then

                MainSplitter.IsSplitterFixed = False
                MainSplitter.SplitterDistance = MainSplitter.Panel1.Height - SidePanel.Height
                MainSplitter.IsSplitterFixed = True

                DetailsPanel.Tag = "Expandido"

                HintLabel2.Visible = True
                PathBox.Visible = True

                DataLayer.DL_General.borrarRegistroTablaPreferencias("DesglosePartida")
                DataLayer.DL_General.insertarRegistroTablaPreferencias("DesglosePartida", "1")

            Else

                MainSplitter.IsSplitterFixed = False
                MainSplitter.SplitterDistance = MainSplitter.Panel1.Height + SidePanel.Height
                MainSplitter.IsSplitterFixed = True

                DetailsPanel.Tag = "Contraido"

                HintLabel2.Visible = False
                PathBox.Visible = False

                DataLayer.DL_General.borrarRegistroTablaPreferencias("DesglosePartida")
                DataLayer.DL_General.insertarRegistroTablaPreferencias("DesglosePartida", "0")

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Collapses or shows Panel2 of MainSplitContainer. Its preference DesglosePartidaRuta uses the
    ''' opposite encoding to DesglosePartida: "0" when expanded and "1" when collapsed.
    ''' </summary>
    Private Sub ToggleSidePanel(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If StepPanel.Tag = "Contraido" Then
                MainSplitContainer.Panel2Collapsed = False

                StepPanel.Tag = "Expandido"

                DataLayer.DL_General.borrarRegistroTablaPreferencias("DesglosePartidaRuta")
                DataLayer.DL_General.insertarRegistroTablaPreferencias("DesglosePartidaRuta", "0")
            Else
                MainSplitContainer.Panel2Collapsed = True

                StepPanel.Tag = "Contraido"

                DataLayer.DL_General.borrarRegistroTablaPreferencias("DesglosePartidaRuta")
                DataLayer.DL_General.insertarRegistroTablaPreferencias("DesglosePartidaRuta", "1")
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Checking the box when ValidateDeliveryData fails unchecks it again, with the handler
    ''' detached so this sub does not run a second time. Any other change, unchecking included,
    ''' writes the state to es_parcia of all lines whose codigo_padre is g_id_presupuesto.
    ''' </summary>
    Private Sub SaveCheckedOption(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If AgreeCheck.Checked = True AndAlso Not ValidateDeliveryData() Then

                RemoveHandler AgreeCheck.CheckedChanged, AddressOf SaveCheckedOption
                AgreeCheck.Checked = False
                AddHandler AgreeCheck.CheckedChanged, AddressOf SaveCheckedOption
            Else
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

                CurrentCommand = gg_cnLanneRix.CreateCommand()
                ' OleDb binds parameters by position, so @1 and @2 must be added in the order they
                ' appear in the SQL text.
                CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("@1", OleDb.OleDbType.Double)).Value = CType(sender, System.Windows.Forms.CheckBox).Checked
                CurrentCommand.Parameters.Add(New OleDb.OleDbParameter("@2", OleDb.OleDbType.Integer)).Value = g_id_presupuesto
                CurrentCommand.CommandText = "UPDATE lineas SET lineas.es_parcia = @1 WHERE lineas.codigo_padre = @2"
                CurrentCommand.ExecuteNonQuery()

            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en la función " & ex.TargetSite.Name & ". Error: " & ex.ToString)
        End Try
    End Sub
#End Region
End Class

End Namespace
