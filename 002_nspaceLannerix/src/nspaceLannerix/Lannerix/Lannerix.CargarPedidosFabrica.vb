' Part of the main Lannerix form: loads a budget's factory orders into ItemList, opens the
' order-management and company-data dialogs, handles the file name another program sends by
' WM_COPYDATA, and recalculates and stores budget totals. Most methods share the form-wide
' connection gg_cnLanneRix and the adapter gg_ad, opening the connection when it is closed and
' leaving it open. They also pass state through globals such as g_id_presupuesto, g_id_pedido and
' g_presupuestoConPedido rather than through parameters. Errors are caught in each method and
' written with escribirFicheroLog, so callers never see an exception. deshabilitarControles
' switches the whole editor between locked and editable, and the order-creation flow calls it once
' orders exist.
Option Strict Off
Option Explicit On

Imports App.Text.SharedState
Imports DataLayer.DL_General

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a scalar query built from p_id and returns its value as an Integer. It returns 1 when
    ''' the result is DBNull, when it is Nothing, or when any step throws, including CInt on a
    ''' non-numeric value.
    ''' </summary>
    Private Function GetOrderNumber(ByVal p_id As Integer) As Integer
        Try
            'Variables
            Dim cmd As OleDb.OleDbCommand
            Dim resultado As Object
            ' Opens the shared connection only when it is closed and does not close it afterwards,
            ' so later callers find it open.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            cmd = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "" & p_id
            resultado = cmd.ExecuteScalar
            If resultado Is System.DBNull.Value Then
                Return 1
            End If
            If resultado Is Nothing Then
                Return 1
            End If
            Return CInt(resultado)
        Catch ex As Exception
            escribirFicheroLog("" & ex.TargetSite.Name & "" & ex.ToString)
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Opens the factory-order dialog modally for the first selected row of ItemList. The order id
    ''' reaches the dialog only through the global g_id_pedido.
    ''' </summary>
    Private Sub OpenSelectedOrder()
        Try
            'Variables
            Dim frmGPF As frmGestionPedidosFabrica
            Dim id_pedido As Integer

            'Inicializar variables
            If Me.ItemList.Items.Count > 0 Then
                id_pedido = CInt(Me.ItemList.SelectedItems.Item(0).Text)
            End If

            'Asignar a global
            g_id_pedido = id_pedido

            frmGPF = New frmGestionPedidosFabrica
            frmGPF.Owner = Me
            frmGPF.ShowDialog()
        Catch ex As Exception
            escribirFicheroLog("Lannerix.Designer.vb=>abrirFormularioGestionPedidosFabrica: " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    Public Sub cargarPedidosFabrica(ByVal p_id_presupuesto As String, Optional ByVal opcion As String = "TODOS")
        Try
            'Variables
            Dim ds As DataSet
            Dim campoIdentificador As String
            Dim li As ListViewItem
            'Inicializar variables
            ds = New DataSet
            campoIdentificador = String.Empty
            Select Case opcion
                Case "TODOS"
                    ' CInt on p_id_presupuesto throws for non-numeric text. The catch then logs it
                    ' before the list is cleared, so the old rows stay visible.
                    gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM PEDIDOS WHERE id_presupuesto=" & CInt(p_id_presupuesto), gg_cnLanneRix)
                    campoIdentificador = "id_pedido"
                Case "ENTREGA"
                    gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM PEDIDOS WHERE id_presupuesto=" & CInt(p_id_presupuesto) & " AND id_linea_estado_pedido<>2 AND id_linea_estado_pedido<>"" """, gg_cnLanneRix)
                    campoIdentificador = "Cod."
                Case "FABRICA"
                    gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM PEDIDOS WHERE id_presupuesto=" & CInt(p_id_presupuesto) & " AND fecha_encargo_proveedor is null", gg_cnLanneRix)
                    campoIdentificador = "id_pedido"
            End Select
            gg_ad.Fill(ds, "PEDIDOS")
            'Cargar los pedidos con sus fechas asociados al presupuesto.
            ItemList.Items.Clear()
            ' Each row becomes one item with three sub-items, always in this order: delivery date,
            ' factory entry date, supplier order date. A DBNull date becomes a blank cell, so
            ' every item keeps the same column count.
            For Each fila As DataRow In ds.Tables("PEDIDOS").Rows
                li = New ListViewItem(CStr(fila(campoIdentificador)))
                If fila("fecha_entrega") Is System.DBNull.Value Then
                    li.SubItems.Add("")
                Else
                    li.SubItems.Add(CStr(fila("fecha_entrega")))
                End If
                If fila("fecha_entrada_fabrica") Is System.DBNull.Value Then
                    li.SubItems.Add("")
                Else
                    li.SubItems.Add(CStr(fila("fecha_entrada_fabrica")))
                End If
                If fila("fecha_encargo_proveedor") Is System.DBNull.Value Then
                    li.SubItems.Add("")
                Else
                    li.SubItems.Add(CStr(fila("fecha_encargo_proveedor")))
                End If
                ItemList.Items.Add(li)
            Next
        Catch ex As Exception
            escribirFicheroLog("Inicio.vb=>cargarPedidoFabrica: " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles WM_COPYDATA (&amp;H4A), which the external prefigurator program uses to send the
    ''' path of its DBF file. Every other message goes to the base form handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Dim cpd As CopyDataStruct
        Dim NombreFichero As String
        Dim frmGLF As frmLogin
        Try
            'SI SE CARGA CON EL PROGRAMA PREFIGURADOR
            If m.Msg = &H4A Then
                ' The struct's lpData points to cbData bytes, which are read as an ANSI string.
                ' The sender is therefore expected to send ANSI text of exactly that length.
                cpd = CType(m.GetLParam(GetType(CopyDataStruct)), CopyDataStruct)
                NombreFichero = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(cpd.lpData, cpd.cbData)
                g_ficheroDBF = NombreFichero
                ' The login dialog appears only when mostrarFrmLogin says so. After that,
                ' gg_login_ok alone decides between loading restrictions and importing, or closing
                ' the form.
                If mostrarFrmLogin() = True Then
                    frmGLF = New frmLogin
                    frmGLF.ShowDialog()
                End If
                If gg_login_ok = True Then
                    UserLabel.Text = traducir("Usuario") & "  " & gg_usuario_lannerix
                    Call cargarRestricciones()
                    Call ImportDbfFile()
                    'El mensaje ha sido procesado.
                    m.Result = New IntPtr(&H1)
                Else
                    Me.Close()
                End If
                'El mensaje ha sido procesado.
                m.Result = New IntPtr(&H1)
            Else
                MyBase.WndProc(m)
            End If
        Catch ex As Exception
            escribirFicheroLog("Inicio.Designer=>WndProc: " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the DBF path received by WndProc exists, runs the duplicate-budget check, and
    ''' then starts a background thread to save plans.
    ''' </summary>
    Private Sub ImportDbfFile()
        Try
            ' Only the upper-case ".DBF" extension is lowered. The extension is then always four
            ' characters, which the Remove below relies on.
            g_ficheroDBF = g_ficheroDBF.Replace(".DBF", ".dbf")

            Dim fi As New System.IO.FileInfo(g_ficheroDBF)
            Dim nombreFichero As String
            If fi.Exists = True Then
                ' Dir returns only the file name, and Remove drops its last four characters, so
                ' "ABC.dbf" gives "ABC".
                nombreFichero = Dir(g_ficheroDBF).Remove(Len(Dir(g_ficheroDBF)) - 4, 4)
                Call CheckDuplicateBudget(nombreFichero)
                'Si ID_PRESUPUESTO DEVUELVE UN ERROR, es que el presupuesto no esta en mas de un estado permitido.
                If g_id_presupuesto <> -1 Then
                    ' _decoFileName is set and the search button disabled before the thread
                    ' starts. The background work and the UI thread run at the same time after
                    ' Start.
                    _decoFileName = nombreFichero
                    btBuscar.Enabled = False
                    Dim t As New System.Threading.Thread(AddressOf SavePlansInBackground)

                    t.Start()
                End If
            Else
                Msg("El fichero del prefigurador no se encuentra en " & g_ficheroDBF & ". Compruebe la ruta del fichero.", "Error", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral)
            End If
        Catch ex As Exception
            escribirFicheroLog("Lannerix.Designer=>actuarSegunCargaPrefigurador: " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the company-data dialog, which is read-only when another user holds the budget lock or
    ''' the budget already has orders.
    ''' </summary>
    Private Sub OnCompanyDataClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles companyDataLabel.Click
        Dim bloquearPresupuesto As Boolean = False
        Try
            'Si se esta viendo el pedido y el presupuesto asociado 
            If gg_usuario_bloqueo.Trim.Length > 0 Or g_presupuestoConPedido = True Then
                bloquearPresupuesto = True
            End If
            Dim frmDE As New frmDatosEmpresa(bloquearPresupuesto)

            frmDE.Owner = Me
            frmDE.ShowDialog()
        Catch ex As Exception
            escribirFicheroLog("Lannerix.Designer=>btCargos_Click: " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick catalogs for the current budget. The choices are kept in CATALOGOS_TEMP
    ''' under g_id_presupuesto and may then be applied to the budget lines.
    ''' </summary>
    Private Sub OnManageCatalogsClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim FCAT As New nspaceLannerix.nspaceGestionCatalogos.frmGestionCatalogos
        Dim respuesta As Object = Nothing

        Try
            'Abrir conexion BBDDLannerix
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            'Borrar registros del temporal
            CurrentCommand = gg_cnLanneRix.CreateCommand
            ' The budget's temporary catalog rows are cleared before the dialog opens. Any row
            ' found afterwards therefore comes from this dialog session.
            CurrentCommand.CommandText = "DELETE FROM CATALOGOS_TEMP WHERE ID_PRESUPUESTO_TEMP=" & g_id_presupuesto
            CurrentCommand.ExecuteNonQuery()
            'Mostrar formulario
            FCAT.Owner = Me
            FCAT.ShowDialog()
            'Si hay catalogos guardados en el temporal, aplicar a todos los elementos del presupuesto a los que se puedan aplicar.
            CurrentCommand = gg_cnLanneRix.CreateCommand
            CurrentCommand.CommandText = "SELECT TOP 1 ID_CATALOGO_TEMP FROM CATALOGOS_TEMP WHERE id_presupuesto_temp=" & g_id_presupuesto
            respuesta = CurrentCommand.ExecuteScalar
            If Not respuesta Is System.DBNull.Value AndAlso Not respuesta Is Nothing Then
                ' CBool turns the catalog id into True for any non-zero value. A found id of 0 is
                ' treated as no catalog chosen.
                If CBool(respuesta) Then
                    ' When the budget already has orders, the catalog is not applied and the user
                    ' is not asked.
                    If existenPedidos(g_id_presupuesto) = True Then
                        Exit Sub
                    Else
                        If Msg("¿Desea que los elementos se actualizen automáticamente con el catálogo predeterminado seleccionado?", "Confirmar Catálogos", botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral) = Mensaje.respuesta.si Then
                            Call RecalculateBudgetTotals()
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            escribirFicheroLog("Lannerix.Designer=>btGestionCatalogos_Click: " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Creates factory orders only when AgreeCheck is ticked. If orders exist afterwards, the
    ''' budget is flagged as ordered and the editor is locked, with only the search button left
    ''' active.
    ''' </summary>
    Private Sub OnCreateOrderClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If AgreeCheck.Checked = True Then
            Call GenerateFactoryOrders(True)
            If existenPedidos(g_id_presupuesto) = True Then
                g_presupuestoConPedido = True
                deshabilitarControles(True)
                SearchButton.Enabled = True
            End If
        Else
            Msg("No hay ningún pedido creado de este presupuesto.", "Informacion", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the budget's cost totals from its detail lines and writes them to PRESUPUESTOS,
    ''' then reloads the budget as "PENDIENTE". A progress panel is shown first, and Refresh paints
    ''' it before the slow database work blocks the UI thread.
    ''' </summary>
    Friend Sub RecalculateBudgetTotals()
        'Variables
        Dim cmdTemp As OleDb.OleDbCommand
        Dim dsLineasDetalle As DataSet
        Dim descuento_general As Double = 0
        Dim presu_fich As String = CStr(0)
        Dim presu_proveedor As String = CStr(0)
        Dim total_presupuesto As String = CStr(0)
        Try
            Me.WindowState = FormWindowState.Maximized
            Me.BringToFront()

            ' Centers the panel horizontally and puts its bottom edge at the form's middle. For a
            ' 1000x800 form and a 400x100 panel, the location is (300, 300).
            Me.ContentPanel.Location = New System.Drawing.Point((Me.Size.Width / 2) - (Me.ContentPanel.Size.Width / 2), (Me.Size.Height / 2) - Me.ContentPanel.Size.Height)

            Me.ProgressIndicator.Value = 0
            Me.ContentPanel.Visible = True
            Me.ProgressIndicator.Style = ProgressBarStyle.Blocks
            Me.CountLabel.Text = "Actualizando precio..."

            Me.ContentPanel.BringToFront()
            Me.Refresh()
            dsLineasDetalle = New DataSet

            ' Fill opens and closes a closed connection by itself, so this read works before the
            ' explicit Open below.
            gg_ad = New OleDb.OleDbDataAdapter("SELECT importe_fich, importe_proveedor, importe_tarifa, portes, recargo, descuento,importe_rec, importe_dto,importe_total,id_linea FROM LINEAS_DETALLE_PRESUPUESTOS WHERE id_presupuesto=" & g_id_presupuesto & " order by totalizar desc , descripcion asc", gg_cnLanneRix)
            gg_ad.Fill(dsLineasDetalle, "LINEAS_DETALLE_PRESUPUESTO")

            'ABRIR CONEXIÓN
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

            cmdTemp = gg_cnLanneRix.CreateCommand
            ' The budget's temporary detail lines are deleted before ImportCatalogRows runs, so
            ' rows left over from an earlier run are not mixed in.
            cmdTemp.CommandText = "DELETE FROM LINEAS_DETALLE_PRESUPUESTOS_TEMP WHERE id_presupuesto=" & g_id_presupuesto & ""
            cmdTemp.ExecuteNonQuery()

            ImportCatalogRows(dsLineasDetalle)

            ' The totals are kept as strings and converted with CDbl on every addition, which
            ' Option Strict Off allows. Only lines that pass the totalizar test add their
            ' importe_fich and importe_proveedor.
            For Each dtrwLineaDetalle As DataRow In gg_dsLineasDetalle.Tables("LINEAS_DETALLE").Rows
                If dtrwLineaDetalle("totalizar") = "SI" Or dtrwLineaDetalle("totalizar") = "" And dtrwLineaDetalle("") = "" Then
                    presu_fich = CDbl(presu_fich) + dtrwLineaDetalle("importe_fich")
                    presu_proveedor = CDbl(presu_proveedor) + dtrwLineaDetalle("importe_proveedor")
                End If
            Next
            'calcular el descuento general sobre el costo de elementos y descuentos
            If Me.CodeBox.Text.Trim.Length > 0 AndAlso IsNumeric(Me.CodeBox.Text) Then
                descuento_general = CDbl(Me.CodeBox.Text)
            End If

            'PRESUPUESTO TOTAL
            total_presupuesto = CDbl(presu_proveedor) + CDbl(presu_proveedor) * (descuento_general / 100)
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            'También actualizamos el total del presupuesto
            CurrentCommand = gg_cnLanneRix.CreateCommand
            ' Values go through ValorSql before being joined into the SQL text. The WHERE clause
            ' limits the update to the current budget.
            CurrentCommand = New OleDb.OleDbCommand("UPDATE PRESUPUESTOS SET importe_fich = " & ValorSql(CDbl(presu_fich)) & ",importe_proveedor =" _
                    & ValorSql(CDbl(presu_proveedor)) & ", importe_total=" & ValorSql(CDbl(total_presupuesto)) & ",descuento_general =" & ValorSql(descuento_general) & " WHERE id_presupuesto=" & g_id_presupuesto, gg_cnLanneRix)
            CurrentCommand.ExecuteNonQuery()
            ' Reloading the budget refreshes the form with the stored totals.
            LoadBudget(g_id_presupuesto, "PENDIENTE")
        Catch ex As Exception
            escribirFicheroLog("Lannerix.Designer=>calcularPrecioPresupuesto: " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Elementos que no se pueden editar. Los campos solo lectura tienen otro color diferente a los
    ''' que son editables.
    ''' </summary>
    ''' <param name="opcion">Si es True, el elemento o grupo no se puede modificar. Si es false, se puede modificar los campos no solo lectura.</param>
    ''' <remarks></remarks>
    Public Sub deshabilitarControles(ByVal opcion As Boolean)

        ' opcion = True makes header fields, buttons, payment lines and detail lines read-only or
        ' disabled. False makes them editable again.
        Try
            'Variables
            Dim lineaEntrega As LineaEntregaCuenta
            Dim deshRestriccionImportes As Boolean

            PhoneTextBox.ReadOnly = opcion
            DatePicker.Enabled = Not opcion
            NameTextBox.ReadOnly = opcion
            txtPresupuesto.ReadOnly = opcion

            btDatosEmpresa.Enabled = Not opcion
            btGestionCatalogos.Enabled = Not opcion
            FilterCombo.Enabled = Not opcion
            btDescuentos.Enabled = Not opcion
            ExportButton.Enabled = Not opcion
            btFacturas.Enabled = Not opcion
            btIdioma.Enabled = Not opcion

            ValueBox.ReadOnly = opcion
            CodeBox.ReadOnly = opcion
            NotesTextBox.ReadOnly = opcion
            nmTotalRec.ReadOnly = opcion
            btBuscarRef.Enabled = Not opcion
            nmTotalDto.ReadOnly = opcion
            nmTotalPresupuesto.ReadOnly = opcion

            DetailPanel2.Enabled = Not opcion

            ' Locking a budget that has no order also unticks AgreeCheck, so an order cannot be
            ' created from a locked, unordered budget.
            If DetailPanel2.Enabled = False And g_presupuestoConPedido = False Then AgreeCheck.Checked = False

            ' NextButton follows opcion in opposite ways. With an order it is enabled only when
            ' unlocked; without one it is enabled only when locked.
            If g_presupuestoConPedido = True Then
                NextButton.Enabled = Not opcion
            Else
                NextButton.Enabled = opcion
            End If

            CommentTextBox.ReadOnly = opcion
            Me.InputBox.ReadOnly = opcion

            AddressTextBox.ReadOnly = opcion
            FooterPanel.Enabled = Not opcion
            ChoicePanel.Enabled = Not opcion

            ExportMenuItem.Enabled = Not opcion

            If g_presupuestoConPedido = True Then
                ResetButton.Enabled = Not opcion
            Else
                ResetButton.Enabled = Not opcion
            End If

            'LINEAS DE PAGO AL REACTIVAR-DESACTIVAR PEDIDO
            For x As Integer = 0 To Me.MainLayout.Controls.Count - 1
                If Me.MainLayout.Controls(x).GetType.Name = "LineaEntregaCuenta" Then
                    lineaEntrega = CType(Me.MainLayout.Controls(x), LineaEntregaCuenta)
                    lineaEntrega.GetDeliveryDateBox.ReadOnly = opcion
                    lineaEntrega.GetAccountCombo.Enabled = Not opcion
                    lineaEntrega.GetAmountBox.ReadOnly = opcion
                    lineaEntrega.GetDeleteDeliveryCheck.Enabled = Not opcion
                End If
            Next

            'BOTON AÑADIR CONCEPTO
            SearchButton.Enabled = True
            deshRestriccionImportes = opcion
            ' The amount-editing restriction locks the discount, value and code boxes and the
            ' lines' quantity, price and discount whatever opcion is. Without it they follow
            ' opcion, so a locked quote keeps them locked.
            If gg_restriccion_modificar_importes = True Then
                Me.DiscountAmountTextBox.ReadOnly = True
                Me.ValueBox.ReadOnly = True
                Me.CodeBox.ReadOnly = True
                deshRestriccionImportes = True
            Else
                Me.DiscountAmountTextBox.ReadOnly = opcion
                Me.ValueBox.ReadOnly = opcion
                Me.CodeBox.ReadOnly = opcion
                deshRestriccionImportes = opcion
            End If

            ' The detail lines are found by type name. gg_ldGrupos and gg_ldElementos are globals,
            ' so after the loop they point at the last group and element line handled.
            For y As Integer = 0 To LayoutGrid.Controls.Count - 1

                Select Case Me.LayoutGrid.Controls.Item(y).GetType.Name
                    Case "LineaDetalleGrupos"
                        gg_ldGrupos = CType(Me.LayoutGrid.Controls.Item(y), LineaDetalleGrupos)
                        gg_ldGrupos.GetLineaResTextBox.ReadOnly = opcion
                        ' White back colors keep read-only boxes looking the same as editable
                        ' ones, since read-only text boxes otherwise turn grey.
                        gg_ldGrupos.GetLineaResTextBox.BackColor = Color.White
                        gg_ldGrupos.GetLineaResEspecialTextBox.ReadOnly = opcion
                        gg_ldGrupos.GetLineaResEspecialTextBox.BackColor = Color.White
                        gg_ldGrupos.GetLineaCantidadTextBox.ReadOnly = deshRestriccionImportes
                        gg_ldGrupos.GetLineaCantidadTextBox.BackColor = Color.White
                        gg_ldGrupos.GetLineaPrecioTextBox.ReadOnly = deshRestriccionImportes
                        gg_ldGrupos.GetLineaPrecioTextBox.BackColor = Color.White
                        gg_ldGrupos.GetLineaDtoTextBox.ReadOnly = deshRestriccionImportes
                        gg_ldGrupos.GetLineaDtoTextBox.BackColor = Color.White

                        gg_ldGrupos.GetEspecialCheckBox.Enabled = Not deshRestriccionImportes
                        gg_ldGrupos.GetBorrarCheckBox.Enabled = Not opcion

                        ' Every child of a group's inner panel is cast to
                        ' LineaDetalleElementosGrupos. Any other control there throws, and the
                        ' remaining lines are skipped through the catch.
                        For z As Integer = 0 To gg_ldGrupos.GetTableLayoutPanel2.Controls.Count - 1
                            Dim l As LineaDetalleElementosGrupos
                            l = CType(gg_ldGrupos.GetTableLayoutPanel2.Controls.Item(z), LineaDetalleElementosGrupos)
                            l.GetLineResBox.ReadOnly = opcion
                            l.GetLineResBox.BackColor = Color.White
                        Next
                    Case "LineaDetalleElementos"
                        'Al deshabilitar los controles de lineas, solo  uno permanece bloqueado.
                        gg_ldElementos = CType(Me.LayoutGrid.Controls.Item(y), LineaDetalleElementos)
                        gg_ldElementos.TxtLineaRes.ReadOnly = opcion
                        gg_ldElementos.TxtLineaRes.BackColor = Color.White
                        gg_ldElementos.TxtLineaResEspecial.ReadOnly = opcion
                        gg_ldElementos.TxtLineaResEspecial.BackColor = Color.White

                        ' The reference box follows opcion only for lines of this type. On other
                        ' lines its read-only state is left as it was.
                        If gg_ldElementos.tipo = "Simple con entrada Proveedor" Then
                            gg_ldElementos.TxtLineaRef.ReadOnly = opcion
                        End If
                        gg_ldElementos.TxtLineaCantidad.ReadOnly = deshRestriccionImportes
                        gg_ldElementos.TxtLineaCantidad.BackColor = Color.White
                        gg_ldElementos.ChkEspecial.Enabled = Not deshRestriccionImportes
                        gg_ldElementos.TxtLineaPrecio.ReadOnly = deshRestriccionImportes
                        gg_ldElementos.TxtLineaPrecio.BackColor = Color.White
                        gg_ldElementos.TxtLineaDto.ReadOnly = deshRestriccionImportes
                        gg_ldElementos.TxtLineaDto.BackColor = Color.White
                        gg_ldElementos.ChkBorrar.Enabled = Not opcion


                End Select


            Next

        Catch ex As Exception
            escribirFicheroLog("Lannerix.Designer=>deshabilitarControles: " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Button handler that only forwards to OpenSelectedOrder.
    ''' </summary>
    Private Sub OnOpenOrderClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call OpenSelectedOrder()
    End Sub

End Class
End Namespace
