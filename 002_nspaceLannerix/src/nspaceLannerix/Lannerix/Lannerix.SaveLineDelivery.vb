Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DataLayer
Imports App.Text
Imports System.Drawing.Printing
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip


Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form


#Region "Atributos"
    '-----ATRIBUTOS------------------------------------------------------------------
    'atributo de LanneRix que contendra el id del presupuesto que se esta modificando, sera distinto de 0 si estamos modificando una entrada en la tabla de presupuestos de LanneRix. 
    '-------------------------------------------------------------------------------

#End Region

#Region "Métodos"

    Private Sub SaveLineDelivery(ByVal idLinea As Integer)
        '---------------------------------------------------------------------------
        'Descripcion: actualiza en el datatable gg_dsLineasEntregaCuenta los pagos a cuenta de la linea con el id que se le pasa. Actualiza la deuda y las entregas a cuenta 
        'Recibe: idLinea, id de la linea de pedido
        ' ---------------------------------------------------------------------------
        Dim entregado As Double
        Dim sumaEntregas As Double = 0
        Dim importe As Double = 0
        Dim deuda As Double = 0
        entregado = 0
        'actualizar pagos a cuenta
        Try
            If gg_dsLineasEntregaCuenta Is Nothing Then
                Exit Sub
            End If
            ' A non-numeric amount leaves importe at 0, so the debt becomes minus the total paid,
            ' for example 0 - 150 = -150.
            If IsNumeric(AmountBox.Text) Then
                importe = CDbl(AmountBox.Text)
            End If
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand = gg_cnLanneRix.CreateCommand
            CurrentCommand.CommandText = Lookup.Delimiters.GetString(741580884) & idLinea
            Dim resultado As Object = CurrentCommand.ExecuteScalar
            ' An empty or null sum leaves sumaEntregas at 0.
            If IsNumeric(resultado) Then sumaEntregas = CDbl(resultado)

            'actualizamos las entregas a cuenta de la línea
            entregado = sumaEntregas

            'actualizamos la deuda
            deuda = importe - entregado

            ' The warning appears only when the shown payment is positive and the payments exceed
            ' the amount; the negative debt is still shown and saved below.
            If IsNumeric(InputBox.Text) AndAlso CDbl(InputBox.Text) > 0 AndAlso deuda < 0 Then
                DL_General.Msg(App.Text.TextTables.GetString(741580893), App.Text.LookupTables3.GetString(741580875), DL_General.botones.OKOnly, DL_General.iconos.Exclamacion, DL_General.tipoMsg.msgGeneral, App.Text.Tables.GetString(741581146), 0, True)

                _rawAmount = deuda
                MainTabs.SelectedIndex = 1
            End If

            'mostramos la entrega a cuenta
            InputBox.Text = DL_General.soloEnteros(DL_General.redondeo(entregado, gg_decimales_importes))
            OutputBox.Text = DL_General.soloEnteros(DL_General.redondeo(deuda, gg_decimales_importes))

            'actualizamos los datos de la bbdd
            CurrentCommand = gg_cnLanneRix.CreateCommand
            ' OLE DB binds parameters by position, so the order of these three Add calls must
            ' match the placeholders in the command text.
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter(App.Text.LookupTables2.GetString(741580894), OleDb.OleDbType.Double)).Value = DL_General.soloEnteros(DL_General.redondeo(entregado, gg_decimales_importes))
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter(Lookup.LookupTables.GetText(741580872), OleDb.OleDbType.Double)).Value = DL_General.soloEnteros(DL_General.redondeo(deuda, gg_decimales_importes))
            CurrentCommand.Parameters.Add(New OleDb.OleDbParameter(Lookup.DelimiterTable.GetString(741581235), OleDb.OleDbType.Integer)).Value = idLinea
            CurrentCommand.CommandText = App.Text.TextTables.GetString(741580890)
            CurrentCommand.ExecuteNonQuery()

            gg_dsLineasEntregaCuenta.Tables(App.Text.LookupTables.GetString(741580890)).Clear()

            gg_ad = New OleDb.OleDbDataAdapter(Lookup.LookupTables.GetText(741580873) & idLinea, gg_cnLanneRix)
            gg_ad.Fill(gg_dsLineasEntregaCuenta, Lookup.Delimiters.GetString(741580894))

        Catch excepcion As Exception
            ' Errors are only logged; the caller gets no sign that the update failed.
            DL_General.escribirFicheroLog(Lookup.DelimiterTable.GetString(741581150) + excepcion.TargetSite.Name + App.Text.LookupTables3.GetString(741581149) + excepcion.ToString())
        End Try
    End Sub

    Private Sub EditDeliveryAccountClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim filaSeleccionada As DataRowView

        ' The selected row is captured before the dialog opens because rellenarcomboECuentaTodos
        ' rebinds every combo afterwards and replaces its selection.
        filaSeleccionada = CType(CType(CType(sender, Button).Parent, LineaEntregaCuenta).GetAccountCombo().SelectedItem, DataRowView)

        Dim frm As New frmEntregasCuenta

        frm.Owner = Me
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ShowDialog()

        rellenarcomboECuentaTodos()

        ' A value of -1 restores the earlier choice by matching the text in column 1 of the row
        ' captured before the dialog.
        If g_ecuentaSelecc = -1 Then
            CType(CType(sender, Button).Parent, LineaEntregaCuenta).GetAccountCombo().SelectedIndex = CType(CType(sender, Button).Parent, LineaEntregaCuenta).GetAccountCombo().FindString(CStr(filaSeleccionada.Row(1)))
            Exit Sub
        End If
        ' Valid indexes run from 0 to Count - 1, so an index equal to Count would be out of range
        ' and the current selection is kept instead.
        If CType(CType(sender, Button).Parent, LineaEntregaCuenta).GetAccountCombo().Items.Count = g_ecuentaSelecc Then Exit Sub
        CType(CType(sender, Button).Parent, LineaEntregaCuenta).GetAccountCombo().SelectedIndex = g_ecuentaSelecc

    End Sub

    Public Sub rellenarcomboECuentaTodos()

        '---------------------------------------------------------------------------
        'Descripcion: rellena el combo eCuenta con todas la entregas a cuenta disponibles
        'Recibe: Nada
        'Devuelvo: Nada
        '----------------------------------------------------------------------------
        Dim valorSeleccionado As String = App.Text.Lexicon.GetString(741581126)
        Dim i As Int32
        Dim objcm As LineaEntregaCuenta
        Dim dsEntregas As DataSet
        Try
            'en la fila 0 ponemos la descripción, en la 1 el valor del camp descripcion
            dsEntregas = New DataSet
            Dim tabla As New DataTable(App.Text.LookupTables.GetString(741580889))
            tabla.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581154)))
            tabla.Columns.Add(New DataColumn(App.Text.Lexicon.GetString(741581086)))
            dsEntregas.Tables.Add(tabla)
            ' The fixed first row is added before Fill, so it is always at index 0 of every combo.
            Dim fila As DataRow = dsEntregas.Tables(App.Text.SymbolTable.GetString(741580873)).NewRow
            fila.Item(App.Text.LookupTables.GetString(741581141)) = Lookup.LookupTables.GetText(741581142)
            fila.Item(Lookup.DelimiterTable.GetString(741581077)) = App.Text.Tables.GetString(741580899) & traducir(Lookup.DelimiterTable.GetString(741580864)) & App.Text.SymbolTable.GetString(741580870)
            dsEntregas.Tables(App.Text.Tables.GetString(741580896)).Rows.Add(fila)

            gg_ad = New OleDbDataAdapter(App.Text.LookupTables3.GetString(741580870), gg_cnLanneRix)
            gg_ad.Fill(dsEntregas, App.Text.LookupTables.GetString(741580889))

            ' The display column is rebuilt through traducir for every row, including the fixed
            ' first row.
            For Each filaEntrega As DataRow In dsEntregas.Tables(Lookup.DelimiterTable.GetString(741580893)).Rows
                filaEntrega.Item(Lookup.DelimiterTable.GetString(741581077)) = traducir(filaEntrega.Item(App.Text.LookupTables3.GetString(741581153)).ToString)
            Next

            'recorremos todos los combos de líneas y actualizamos su origen de datos
            For i = 1 To MainLayout.Controls.Count - 1
                objcm = MainLayout.GetControlFromPosition(0, i)
                ' The value is saved first because assigning a new DataSource resets the
                ' selection.
                valorSeleccionado = CStr(objcm.GetAccountCombo().SelectedValue)
                ' The handler is detached while the data source is replaced and the saved value is
                ' restored, so that neither writes to the database; it is attached again after.
                RemoveHandler objcm.GetAccountCombo().SelectedIndexChanged, AddressOf cmbECuenta_SelectedIndexChanged
                objcm.GetAccountCombo().DataSource = dsEntregas.Tables(Lookup.DelimiterTable.GetString(741580893))
                objcm.GetAccountCombo().DisplayMember = App.Text.Lexicon.GetString(741581086)
                objcm.GetAccountCombo().ValueMember = App.Text.LookupTables3.GetString(741581085)
                objcm.GetAccountCombo().SelectedValue = valorSeleccionado
                AddHandler objcm.GetAccountCombo().SelectedIndexChanged, AddressOf cmbECuenta_SelectedIndexChanged
            Next

        Catch excepcion As Exception

            DL_General.escribirFicheroLog(Lookup.LookupTables.GetText(741581130) + excepcion.TargetSite.Name + App.Text.Tables.GetString(741581124) + excepcion.ToString)

        End Try


    End Sub

    Public Sub cmbECuenta_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        'chequea si el valor del campo combobox de eCuenta corresponde con otra entrega a cuenta, en cuyo caso actualiza los datos de la entrega a cuenta del presupuesto

        Dim valorCampo As String = String.Empty
        Dim actualizar As Boolean = False
        Dim objcmb As ComboBox

        Try
            objcmb = CType(sender, ComboBox)
            Select Case objcmb.Name
                Case App.Text.LookupTables3.GetString(741580871)
                    ' A non-numeric value, such as the fixed first row, leaves actualizar False
                    ' and nothing is written.
                    If IsNumeric(objcmb.SelectedValue.ToString) Then
                        valorCampo = Lookup.Delimiters.GetString(741580882) & objcmb.SelectedValue.ToString
                        actualizar = True
                    End If
            End Select

            If actualizar Then
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                ' The row updated is the one for g_id_presupuesto and MarkedLineId, the line last
                ' entered through OnLineControlEnter, not read from the combo itself.
                CurrentCommand = New OleDbCommand(Lookup.DelimiterTable.GetString(741580890) & valorCampo & App.Text.SymbolTable.GetString(741581088) & g_id_presupuesto & App.Text.LookupTables3.GetString(741581058) & MarkedLineId, gg_cnLanneRix)
                CurrentCommand.ExecuteNonQuery()
            End If

        Catch excepcion As Exception
            DL_General.escribirFicheroLog(Lookup.DelimiterTable.GetString(741581150) + excepcion.TargetSite.Name + App.Text.LookupTables2.GetString(741581124) + excepcion.ToString())
        End Try
    End Sub

    Friend Sub OnLineControlEnter(ByVal sender As Object, ByVal e As EventArgs)
        '---------------------------------------------------------------------------
        'Control de cambio de seleccion de lineas. Cambia el backcolor de la linea antigua y de la nueva
        ' ---------------------------------------------------------------------------

        Dim linea As LineaEntregaCuenta = Nothing

        Try

            'cambiamos la seleccion
            If MainLayout.Controls(CStr(MarkedLineId)) IsNot Nothing Then
                If MarkedLineId > 0 Then CType(MainLayout.Controls(CStr(MarkedLineId)), LineaEntregaCuenta).BackColor = Color.Gainsboro
            End If

            ' Child controls report their parent line; the line itself is matched as sender.
            Select Case sender.GetType.Name
                Case Lookup.LookupTables.GetText(741581108)
                    linea = CType(CType(sender, TextBox).Parent, LineaEntregaCuenta)
                    OriginalAmountText = CType(sender, TextBox).Text
                Case Lookup.Delimiters.GetString(741581280)
                    linea = CType(CType(sender, CheckBox).Parent, LineaEntregaCuenta)
                Case App.Text.LookupTables.GetString(741581109)
                    linea = CType(CType(sender, Button).Parent, LineaEntregaCuenta)
                Case App.Text.LookupTables3.GetString(741580868)
                    linea = CType(CType(sender, ComboBox).Parent, LineaEntregaCuenta)
                Case App.Text.Lexicon.GetString(741580888)
                    linea = CType(sender, LineaEntregaCuenta)
            End Select

            'si tenemos una linea de pedido actualizamos el background
            If linea IsNot Nothing Then
                Dim colorFondo As Color = linea.BackColor

                ' Only a line still in Gainsboro is highlighted; any other colour is left as it
                ' is.
                If colorFondo = Color.Gainsboro Then
                    linea.BackColor = Color.LightSteelBlue
                    linea.Refresh()
                End If

                'guardamos el id del ultimo RowIndex seleccionado sólo si es diferente al ID seleccionado en ese momento
                If MarkedLineId = linea.g_id Then Exit Sub

                'guardamos el id de la última línea seleccionada sólo si es diferente de la última seleccionada
                MarkedLineId = linea.g_id

            End If

        Catch excepcion As Exception
            DL_General.escribirFicheroLog(App.Text.Lexicon.GetString(741581143) & excepcion.TargetSite.Name & App.Text.LookupTables3.GetString(741581149) & excepcion.ToString)
        End Try

    End Sub

    Private Sub OnMoveLineUpClick(ByVal sender As Object, ByVal e As EventArgs) Handles moveLineUpButton.Click

        Try
            ' Zero or below means no detail row is marked.
            If g_indice_fila_marcada > 0 Then
                MoveMarkedRowUp()
            End If
        Catch excepcion As Exception
            MsgBox(excepcion.ToString())
        End Try
    End Sub

    Private Sub OnMoveLineDownClick(ByVal sender As Object, ByVal e As EventArgs) Handles moveLineDownButton.Click

        Try

            If g_idFilaMarcada <> App.Text.Lexicon.GetString(741581137) Then
                MoveSelectedDetailRow()
            End If
        Catch excepcion As Exception
            MsgBox(excepcion.ToString())
        End Try
    End Sub

#End Region
End Class
End Namespace
