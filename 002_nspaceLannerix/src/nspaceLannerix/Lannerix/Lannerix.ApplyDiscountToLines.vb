' Handles the form's detail lines and the controls around them. It spreads a percentage discount
' over every group and element line in LayoutGrid, saves two combo box choices straight to the
' current client's database record, reacts to the filter combo, keeps text snapshots of several
' boxes, and loads a budget by id. LoadBudget is the entry point: it fills the shared line DataSet
' and adapter in App.Text.SharedState, sets CodeBox according to the VAT branch, and builds the
' lines that ApplyDiscountToLines later walks. Database work uses the shared OleDb connection,
' which is opened on demand and left open. Option Strict Off allows the implicit control casts and
' the number-to-Text assignments used throughout.
Option Strict Off
Imports DataLayer

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region "Declaración Variables"
#End Region

    ''' <summary>
    ''' Walks every control directly inside LayoutGrid, picks a branch by its runtime type name, and
    ''' writes the percentage into each line's discount box along with a recomputed net amount. Net
    ''' = gross − gross × discount/100, so a discount of 10 on a gross of 250 gives 250 − 25 = 225,
    ''' which is passed through soloEnteros before display. Any exception stops the pass and is only
    ''' logged, so lines already visited keep their new values.
    ''' </summary>
    Private Sub ApplyDiscountToLines(ByVal discount As Double)
#Region "Declaración Variables"
        Dim amount As Double = 0
        Dim discountedAmount As Double = 0
        Dim elementLine As LineaDetalleElementos
        Dim groupLine As LineaDetalleGrupos
        Dim controlIndex As Integer
        Dim groupElement As LineaDetalleElementosGrupos
        Dim elementIndex As Integer
#End Region

        Try
            For controlIndex = 0 To LayoutGrid.Controls.Count - 1
                Select Case LayoutGrid.Controls(controlIndex).GetType().Name
                    Case App.Text.SymbolTable.GetString(741581112) 'LineaDetalleGrupos
                        groupLine = LayoutGrid.Controls(controlIndex)

                        groupLine.GetLineaDtoTextBox.Text = soloEnteros(discount)

                        ' The net is refreshed only when the gross text is numeric and CInt of it
                        ' is above zero. CInt rounds, so a gross of 0.4 becomes 0 and leaves the
                        ' net box untouched, while a value beyond Integer range throws and ends
                        ' the whole pass.
                        If (IsNumeric(groupLine.GetLineaImporteTextBox.Text) AndAlso CInt(groupLine.GetLineaImporteTextBox.Text) > 0) Then
                            'Aplicar descuento al total del grupo
                            discountedAmount = CDbl(groupLine.GetLineaImporteTextBox.Text) - (CDbl(groupLine.GetLineaImporteTextBox.Text) * (discount / 100))
                            groupLine.GetLineaImporteNetoTextBox.Text = soloEnteros(discountedAmount)
                        End If

                        ' Every control in the group's inner panel is cast to the group element
                        ' type; a control of any other type throws and ends the pass. Each element
                        ' gets the same discount and its own net by the same formula.
                        For elementIndex = 0 To groupLine.GetTableLayoutPanel2.Controls.Count - 1

                            groupElement = groupLine.GetTableLayoutPanel2.Controls(elementIndex)
                            ' Unlike the other discount boxes, this one receives the Double
                            ' without soloEnteros and is converted to text implicitly.
                            groupElement.GetLineDiscountBox.Text = discount

                            If (IsNumeric(groupElement.GetLineAmountBox.Text) AndAlso CInt(groupElement.GetLineAmountBox.Text) > 0) Then
                                'Aplicar descuento al total del elemento
                                discountedAmount = CDbl(groupElement.GetLineAmountBox.Text) - (CDbl(groupElement.GetLineAmountBox.Text) * (discount / 100))
                                groupElement.GetLineNetAmountBox.Text = soloEnteros(discountedAmount)
                            End If
                        Next
                    ' This second matched type has no inner panel, so only its own discount, gross
                    ' and net boxes are involved.
                    Case Lookup.DelimiterTable.GetString(741581258) 'LineaDetalleElementos
                        elementLine = LayoutGrid.Controls(controlIndex)
                        elementLine.TxtLineaDto.Text = soloEnteros(discount)

                        If (IsNumeric(elementLine.TxtLineaImporte.Text) AndAlso CInt(elementLine.TxtLineaImporte.Text) > 0) Then
                            'Aplicar descuento al total de la linea
                            discountedAmount = CDbl(elementLine.TxtLineaImporte.Text) - (CDbl(elementLine.TxtLineaImporte.Text) * (discount / 100))
                            elementLine.TxtLineaImporteNeto.Text = soloEnteros(discountedAmount)
                        End If
                End Select
            Next

        Catch ex As Exception
            ' Logs the failing method's name and the full exception text between two fixed
            ' strings; the error is not rethrown.
            escribirFicheroLog(App.Text.LookupTables.GetString(741581127) & ex.TargetSite.Name & Lookup.DelimiterTable.GetString(741581130) & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Combo box event handler that writes the selected value to the current client's record as
    ''' soon as the selection changes. Nothing happens while gg_id_cliente is -1, and only the two
    ''' combo names matched below lead to a write.
    ''' </summary>
    Private Sub SaveComboSelection(ByVal sender As System.Object, ByVal e As System.EventArgs)
#Region "Declaración Variables"
        Dim mustUpdate As Boolean
        Dim combo As ComboBox
        Dim updateField As String
#End Region

        Try

            If Not (App.Text.SharedState.gg_id_cliente = -1) Then

                combo = New ComboBox
                combo = sender

                updateField = String.Empty
                mustUpdate = False

                Select Case combo.Name

                    Case App.Text.LookupTables3.GetString(741581097) 'cboEntregaCuenta

                        ' The value must be numeric because it is appended to the SQL text without
                        ' quotes. A combo with no selection has a Nothing SelectedValue, whose
                        ' ToString throws and is logged by the Catch.
                        If IsNumeric(combo.SelectedValue.ToString) = True Then
                            updateField = Lookup.Delimiters.GetString(741581263) & combo.SelectedValue.ToString
                            mustUpdate = True
                        End If

                    Case App.Text.LookupTables3.GetString(741581095) 'cboPedidoFabrica

                        If IsNumeric(combo.SelectedValue.ToString) = True Then
                            updateField = Lookup.Delimiters.GetString(741581260) & combo.SelectedValue.ToString
                            mustUpdate = True
                        End If

                End Select

                If mustUpdate = True Then

                    'Abrir conexiones si estan cerradas
                    If App.Text.SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                        App.Text.SharedState.gg_cnLanneRix.Open()
                    End If

                    ' The statement is built from a fixed prefix, the column assignment, a fixed
                    ' middle part and the client id. It runs through the shared CurrentCommand and
                    ' replaces whatever command that held before.
                    App.Text.SharedState.CurrentCommand = New OleDb.OleDbCommand(Lookup.Delimiters.GetString(741581261) & updateField & App.Text.Tables.GetString(741581255) & App.Text.SharedState.gg_id_cliente, App.Text.SharedState.gg_cnLanneRix)
                    App.Text.SharedState.CurrentCommand.ExecuteNonQuery()
                End If

            End If

        Catch ex As Exception
            escribirFicheroLog(Lookup.DelimiterTable.GetString(741581150) & ex.TargetSite.Name & App.Text.LookupTables2.GetString(741581124) & ex.ToString)
        End Try

    End Sub

    Private Sub OnFilterComboChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' And evaluates both sides. SelectedIndex > 0 skips both no selection (-1) and the
            ' first item (0), and nothing happens while g_id_presupuesto is -1.
            If Not (g_id_presupuesto = -1) And FilterCombo.SelectedIndex > 0 Then
                AddEntry(True)
            End If

        Catch ex As Exception
            escribirFicheroLog(Lookup.DelimiterTable.GetString(741581150) & ex.TargetSite.Name & App.Text.LookupTables2.GetString(741581124) & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Each of these handlers copies one box's current text into its own field, overwriting the
    ''' previous snapshot every time the event it is wired to fires.
    ''' </summary>
    Private Sub CacheSurchargeText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedSurchargeText = SurchargeTextBox.Text
    End Sub

    Private Sub CacheInputText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedInputText = InputBox.Text
    End Sub

    Private Sub CacheAddressText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedAddressText = AddressTextBox.Text
    End Sub

    Private Sub CacheCountryText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedCountryText = CountryTextBox.Text
    End Sub

    Private Sub CacheStateText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedStateText = StateTextBox.Text
    End Sub

    Private Sub CacheZipText(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _cachedZipText = ZipTextBox.Text
    End Sub

    ''' <summary>
    ''' Cargar todos los datos de un presupueto.
    ''' </summary>
    Friend Sub LoadBudget(ByVal budgetId As Integer, Optional ByVal vatIncluded As Boolean = False, Optional ByVal owner As Object = Nothing, Optional ByVal reserved As Boolean = False, Optional ByVal showLines As Boolean = True)
#Region "Declaración Variables"
        Dim budgetData As DataSet = New DataSet
        Dim row As DataRow
        Dim counter As Integer
#End Region

        counter = 1

        'Crear el DataSet si no existe
        App.Text.SharedState.gg_dsLineasDetalle = New DataSet

        ' The shared line DataSet is replaced on every call, so rows from a previous load are
        ' dropped even if this load then fails. LayoutGrid stays hidden while the lines are
        ' rebuilt and is shown again on both the success path and the error path.
        Try
            'Ocultar contenedor
            LayoutGrid.Visible = False
            LayoutGrid.Refresh()

            'Obtener constraseña bloqueo
            App.Text.SharedState.gg_usuario_bloqueo = registroBloqueado(budgetId, App.Text.LookupTables2.GetString(741581111))

            'Mostrar mensaje si esta bloqueado
            If (App.Text.SharedState.gg_usuario_bloqueo.Trim.Length > 0) Then
                ' A non-blank result from registroBloqueado is shown in the hint label in upper
                ' case. Loading continues either way, and the same value is passed on to
                ' LoadDetailLines.
                HintLabel.Text = App.Text.Tables.GetString(741581253) & App.Text.SharedState.gg_usuario_bloqueo.ToUpper
            End If

            'Abrir conexiones si estan cerradas
            If App.Text.SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                App.Text.SharedState.gg_cnLanneRix.Open()
            End If

            Dim DS1 As DataSet = New DataSet
            Dim DA1 As OleDb.OleDbDataAdapter
            DA1 = New OleDb.OleDbDataAdapter(Lookup.DelimiterTable.GetString(741581257) & budgetId, App.Text.SharedState.gg_cnLanneRix)
            DA1.Fill(DS1, Lookup.DelimiterTable.GetString(741581170))

            ' For each fetched row whose checked column is blank, one command is run, built from
            ' the budget id and another column of that row. This happens before the detail lines
            ' are read below.
            For Each row In DS1.Tables(Lookup.LookupTables.GetText(741581136)).Rows

                If row(Lookup.LookupTables.GetText(741581112)).ToString.Trim.Length = 0 Then
                    Dim CM1 As OleDb.OleDbCommand
                    CM1 = New OleDb.OleDbCommand(App.Text.LookupTables2.GetString(741581108) & budgetId & App.Text.TextTables.GetString(741581258) & row(App.Text.SymbolTable.GetString(741581146)), App.Text.SharedState.gg_cnLanneRix)
                    CM1.ExecuteNonQuery()
                End If

            Next

            'Cargar los datos de las lineas -> Asignar grupos, detalles y lineas en el detalle
            App.Text.SharedState.gg_adLineasDetalle = New OleDb.OleDbDataAdapter(App.Text.Tables.GetString(741581250) & budgetId & App.Text.LookupTables2.GetString(741581109), App.Text.SharedState.gg_cnLanneRix)
            ' The command builder lets the shared adapter generate insert, update and delete
            ' commands from its select, so changes made to gg_dsLineasDetalle can later be written
            ' back through that adapter.
            App.Text.SharedState.gg_builderLineasDetalle = New OleDb.OleDbCommandBuilder(App.Text.SharedState.gg_adLineasDetalle)
            App.Text.SharedState.gg_adLineasDetalle.Fill(App.Text.SharedState.gg_dsLineasDetalle, App.Text.LookupTables2.GetString(741581140))

            'Poner valor del descuento del estudio -> Si es con Iva incluido el descuento sera 0 y no permitira escribir ninguno

            'Con descuento de estudio a 0 porque son tarifa con Iva incluido
            If (fabricante_con_tarifa_iva_incluido()) Then
                ' With the manufacturer check true and vatIncluded set, CodeBox is forced to 0 and
                ' locked, the picture is shown and validarIva(True) runs.
                If vatIncluded Then
                    CodeBox.Text = 0
                    CodeBox.Enabled = False
                    VatInfoPictureBox.Visible = True

                    validarIva(True)
                Else

                    ' CDbl throws on non-numeric text, and the Catch logs it. A zero value leaves
                    ' the box locked with the picture shown whatever UserIdMissing is. A non-zero
                    ' value is replaced by a fixed lookup text and locked only when UserIdMissing
                    ' is true; otherwise the box stays editable and the picture is hidden.
                    ' RoundedTotal then takes the final CodeBox value.
                    If CDbl(CodeBox.Text) = 0 Then

                        If UserIdMissing Then 'Si es con IVA 21%
                            CodeBox.Enabled = False
                            VatInfoPictureBox.Visible = True
                        Else
                            CodeBox.Enabled = False
                            VatInfoPictureBox.Visible = True
                        End If


                    Else 'Si viene algun valor

                        If UserIdMissing Then 'Si es con IVA 21%
                            CodeBox.Text = App.Text.SymbolTable.GetString(741581141)
                            CodeBox.Enabled = False
                            VatInfoPictureBox.Visible = True
                        Else
                            CodeBox.Enabled = True
                            VatInfoPictureBox.Visible = False
                        End If

                    End If

                End If
            Else
                'Habilitar si es sin iva
                CodeBox.Enabled = True
                VatInfoPictureBox.Visible = False
            End If

            'Guardar descuento del estudio
            RoundedTotal = CDbl(CodeBox.Text)

            'Cargar entrega a cuenta
            cargarEntregaCuenta(budgetId)

            'Cargar pedidos fábrica
            cargarPedidosFabrica(budgetId, App.Text.Lexicon.GetString(741581111))

            'Crear líneas
            Me.LoadDetailLines(App.Text.SharedState.gg_usuario_bloqueo, vatIncluded, owner, showLines)
            ' The lines are laid out again only after they exist, so the layout applies to the rows
            ' just created.
            OnFormResize(New Object(), New System.EventArgs())

            'Mostrar contenedor
            LayoutGrid.Visible = True
            LayoutGrid.Refresh()

        Catch ex As Exception
            'Mostrar contenedor
            LayoutGrid.Visible = True
            ' The failure is only logged, so the caller gets no signal, and whatever state was
            ' built before the error stays in place.
            escribirFicheroLog(App.Text.Tables.GetString(741581138) & ex.TargetSite.Name & App.Text.TextTables.GetString(741581128) & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
