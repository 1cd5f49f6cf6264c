' Creates a new budget row in PRESUPUESTOS or refreshes an existing one, using the form's fields
' and detail lines that are either rebuilt or imported from a file. A single method drives both
' paths. When p_accion is "Modificacion", it reloads the row by id for the current user and
' rewrites the header, detail lines and totals. Any other value assigns a new id, derives the next
' budget counter from the previous row, sums the costs, writes default payment-on-account
' instalments and inserts the row. Both paths share g_id_presupuesto, g_ficheroDBF (which chooses
' rebuild versus import), RoundedTotal, BudgetCode and SharedState's connection, adapter, command
' and detail-line dataset; errors are logged, not raised.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports RichTextBoxLinks
Imports DataLayer
Imports App.Text
Imports MySql.Data.Types

Namespace nspaceLannerix.Lannerix

Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region "FUNCIONES ALTA PRESUPUESTO BBDD"

    ''' <summary>
    ''' p_codigo is the budget id to reload when modifying, and it is stored as CODIGO when
    ''' creating. Passing p_listado_simple as True skips reloading the budget into the form, loading
    ''' its instalments and showing the hidden-concept message.
    ''' </summary>
    Public Sub crearNuevoPresupuestoBBDD(p_codigo As String, _
                                         p_accion As String, _
                                         Optional p_listado_simple As Boolean = False)

        Dim v_contador_presupuesto As String = String.Empty
        Dim v_titulo As String = String.Empty
        Dim v_poblacion As String = String.Empty
        Dim v_fecha_creacion As String = String.Empty
        Dim v_fecha_modificacion As String = String.Empty
        ' Payment on account stored in ENTREGA_CUENTA on insert; blank or non-numeric text in
        ' ValueBox gives 0.
        Dim v_entrega_cuenta As Double = 0.0
        ' Stays -1 throughout and is written as the ORDEN column on both the update and the
        ' insert.
        Dim v_indice As Integer = -1
        Dim i, j As Integer
        ' The three totals are Strings, so each addition goes through CDbl or implicit conversion
        ' and the result is stored back as text.
        Dim v_total_materiales As String = 0
        Dim v_total_mano_obra As String = 0
        Dim v_total_datos_generales As String = 0
        ' Set once any detail line has CONCEPTO_OCULTO true; checked after the Select to warn the
        ' user.
        Dim v_hay_conceptos_ocultos As Boolean = False

        ' Each Fill adds another named table to this one DataSet, so PRESUPUESTOS, LINEAS_DETALLE
        ' and PLAZOS_ENTREGA_CUENTA coexist in it.
        Dim ds As New DataSet()

        Try

            ' Only the exact string "Modificacion" takes the update path; any other value,
            ' including an empty one, creates a new budget.
            Select Case p_accion

                Case "Modificacion"

                    ''''''''''''''
                    'RESCATAMOS EL ID_PROYECTO
                    ''''''''''''''
                    Dim v_id_presupuesto As String = g_id_presupuesto

                    ' The user filter means an id owned by another user returns no rows, so the
                    ' method leaves silently.
                    SharedState.gg_ad = New OleDbDataAdapter("Select * From PRESUPUESTOS Where ID = ? AND Id_USUARIO = " & SharedState.gg_id_usuario, SharedState.gg_cnLanneRix)
                    ' p_codigo is a String bound to an Integer parameter, so it must hold digits
                    ' for the fill to succeed.
                    SharedState.gg_ad.SelectCommand.Parameters.Add("?", OleDbType.Integer).Value = p_codigo
                    SharedState.gg_ad.Fill(ds, "PRESUPUESTOS")

                    ' No row means nothing is changed and no message is shown.
                    If ds.Tables("PRESUPUESTOS").Rows.Count = 0 Then

                        Exit Sub

                    End If

                    ' g_id_presupuesto is replaced here, but v_id_presupuesto still holds the
                    ' value it had on entry, and that earlier value is what the MAX(ORDEN) query
                    ' below filters on.
                    g_id_presupuesto = ds.Tables("PRESUPUESTOS").Rows(0)("ID")
                    BudgetCode = ds.Tables("PRESUPUESTOS").Rows(0)("CONTADOR_PRESUPUESTO")

                    ' With no file loaded, the lines are rebuilt from the database; otherwise they
                    ' are reimported from the file.
                    If g_ficheroDBF Is Nothing Then

                        ' This runs before titulo and poblacion are read, so the header is written
                        ' from what the form holds after this load.
                        LoadBudget(g_id_presupuesto, "Borrar")

                        v_titulo = titulo.Text
                        v_poblacion = poblacion.Text

                        ' The highest ORDEN is saved as MAXIMO_ORDEN, e.g. lines ordered 1..12
                        ' give 12.
                        SharedState.gg_ad = New OleDbDataAdapter("Select Max([ORDEN]) As MAX_ORDEN From LINEAS_DETALLE Where ID_PRESUPUESTO = " & v_id_presupuesto, SharedState.gg_cnLanneRix)
                        SharedState.gg_ad.Fill(ds, "LINEAS_DETALLE")

                        ' A budget with no detail lines gives DBNull here, and i then stays at 0.
                        If Not IsDBNull(ds.Tables("LINEAS_DETALLE").Rows(0)("MAX_ORDEN")) Then i = ds.Tables("LINEAS_DETALLE").Rows(0)("MAX_ORDEN")
                        ' ULTIMA_CLAVE receives this budget's own ID.
                        j = ds.Tables("PRESUPUESTOS").Rows(0)("ID")

                        ' Every write first reopens the shared connection if it was closed; it is
                        ' left open afterwards.
                        If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                        ' Title and population go in as parameters in that order; the numeric
                        ' values are concatenated into the SQL text.
                        SharedState.CurrentCommand = New OleDbCommand("UPDATE PRESUPUESTOS " & _
                                                 "SET TITULO = ?, " & _
                                                 "POBLACION = ?, " & _
                                                 "MAXIMO_ORDEN = " & i & ", " & _
                                                 "ULTIMA_CLAVE = " & j & ", " & _
                                                 "ID_PRESUPUESTO_CLAVE = " & g_id_presupuesto & " " & _
                                                 "WHERE ID = " & g_id_presupuesto & ";", SharedState.gg_cnLanneRix)
                        SharedState.CurrentCommand.Parameters.Add("?", OleDbType.VarChar).Value = v_titulo
                        SharedState.CurrentCommand.Parameters.Add("?", OleDbType.VarChar).Value = v_poblacion
                        SharedState.CurrentCommand.ExecuteNonQuery()

                        ' BC3 rows for the budget are cleared before the detail lines are rebuilt.
                        SharedState.CurrentCommand = New OleDbCommand("DELETE FROM PRESUPUESTOS_BC3 WHERE ID_PRESUPUESTO =" & g_id_presupuesto, SharedState.gg_cnLanneRix)
                        SharedState.CurrentCommand.ExecuteNonQuery()

                        RebuildDetailLines(g_id_presupuesto, Nothing)

                        ' On this path, the scan reads the detail-line dataset as it stands after
                        ' RebuildDetailLines. It only sets the hidden-concept flag and leaves the
                        ' stored totals untouched.
                        For Each r As DataRow In SharedState.gg_dsLineasDetalle.Tables("LINEAS_DETALLE").Rows
                            If Not v_hay_conceptos_ocultos And r("CONCEPTO_OCULTO") Then v_hay_conceptos_ocultos = True
                        Next

                    Else

                        ' The current PRESUPUESTOS row is handed to ImportBudgetFile as its
                        ' source.
                        Dim ds_aux As New DataSet()
                        Dim daux As New OleDbDataAdapter("SELECT * FROM PRESUPUESTOS WHERE ID =" & g_id_presupuesto & ";", SharedState.gg_cnLanneRix)
                        daux.Fill(ds_aux, "PRESUPUESTOS")

                        If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                        ' Existing lines are deleted first so the import starts from an empty set
                        ' for this budget.
                        SharedState.CurrentCommand = New OleDbCommand("DELETE FROM LINEAS_DETALLE WHERE ID_PRESUPUESTO=" & g_id_presupuesto & ";", SharedState.gg_cnLanneRix)
                        SharedState.CurrentCommand.ExecuteNonQuery()

                        ' A failed import deletes the budget header itself, tells the user and
                        ' exits before any totals are written.
                        If Not ImportBudgetFile(ds_aux.Tables("PRESUPUESTOS")) Then

                            SharedState.CurrentCommand = New OleDbCommand("DELETE FROM PRESUPUESTOS WHERE ID=" & g_id_presupuesto, SharedState.gg_cnLanneRix)
                            SharedState.CurrentCommand.ExecuteNonQuery()

                            DL_General.Msg("No se ha encontrado ninguna correspondencia para el código introducido en base de datos ODBC. ¡NO SE HA CREADO EL PRESUPUESTO!", _
                                           "No se ha podido crear el Presupuesto", _
                                           DL_General.botones.OKOnly, _
                                           DL_General.iconos.Alerta, _
                                           DL_General.tipoMsg.msgGeneral, "", 0, True)

                            Exit Sub

                        End If

                        'Buscamos si hay lineas con "CONCEPTO_OCULTO" = True
                        For Each r As DataRow In SharedState.gg_dsLineasDetalle.Tables("LINEAS_DETALLE").Rows

                            ' And binds tighter than Or. CAPITULO rows are added at any level,
                            ' but PARTIDA rows only when NIVEL is "1".
                            If r("TIPO_CONCEPTO") = "CAPITULO" Or r("TIPO_CONCEPTO") = "PARTIDA" And r("NIVEL") = "1" Then

                                ' Costs from CAPITULO rows and level-1 PARTIDA rows are summed.
                                ' For example, a chapter with 500 material and 300 labour plus a
                                ' level-1 item with 200 and 100 gives 700 and 400.
                                v_total_materiales = CDbl(v_total_materiales) + r("COSTES_MATERIALES")
                                v_total_mano_obra = CDbl(v_total_mano_obra) + r("COSTES_MANO_OBRA")

                            End If

                            If Not v_hay_conceptos_ocultos And r("CONCEPTO_OCULTO") Then v_hay_conceptos_ocultos = True

                        Next

                        ' RoundedTotal is replaced only by a numeric CodeBox; otherwise it keeps
                        ' whatever value it had before this call.
                        If Me.CodeBox.Text.Trim.Length > 0 Then

                            If IsNumeric(Me.CodeBox.Text) Then

                                RoundedTotal = Me.CodeBox.Text

                            End If

                        End If

                        ' Only labour is raised by the percentage: labour 1000 with RoundedTotal
                        ' 21 gives 1000 + 210 = 1210, stored as TOTAL_CON_IVA.
                        v_total_datos_generales = v_total_mano_obra + v_total_mano_obra * (RoundedTotal / 100)

                        If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                        SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand()

                        ' gg_id_cliente = -1 leaves ID_CLIENTE as it was; any other value also
                        ' rewrites the client.
                        If SharedState.gg_id_cliente = -1 Then

                            SharedState.CurrentCommand = New OleDbCommand("Update PRESUPUESTOS " & _
                                                     "Set COSTES_MATERIALES = ?," & _
                                                     "COSTES_MANO_OBRA = ?," & _
                                                     "TOTAL_CON_IVA = ?," & _
                                                     "PORCENTAJE_IVA = ?," & _
                                                     "ORDEN = " & v_indice & " " & _
                                                     "Where Id=" & g_id_presupuesto, SharedState.gg_cnLanneRix)

                        Else

                            SharedState.CurrentCommand = New OleDbCommand("Update PRESUPUESTOS " & _
                                                     "Set COSTES_MATERIALES = ?," & _
                                                     "COSTES_MANO_OBRA = ?," & _
                                                     "TOTAL_CON_IVA = ?," & _
                                                     "PORCENTAJE_IVA = ?," & _
                                                     "ORDEN = " & v_indice & "," & _
                                                     "ID_CLIENTE = " & SharedState.gg_id_cliente & " " & _
                                                     "Where Id=" & g_id_presupuesto, SharedState.gg_cnLanneRix)

                        End If

                        ' OleDb binds ? markers by position, so these four Adds must follow the
                        ' SET order: materials, labour, total, percentage.
                        SharedState.CurrentCommand.Parameters.Add("?", OleDbType.Double).Value = CDbl(v_total_materiales)
                        SharedState.CurrentCommand.Parameters.Add("?", OleDbType.Double).Value = CDbl(v_total_mano_obra)
                        SharedState.CurrentCommand.Parameters.Add("?", OleDbType.Double).Value = CDbl(v_total_datos_generales)
                        SharedState.CurrentCommand.Parameters.Add("?", OleDbType.Double).Value = CDbl(RoundedTotal)
                        SharedState.CurrentCommand.ExecuteNonQuery()

                        ' Reloads the budget into the form so it shows the new totals.
                        LoadBudget(g_id_presupuesto, "Borrar")

                    End If

                Case Else

                    ' The new budget's id comes from the shared helper over PRESUPUESTOS.ID.
                    g_id_presupuesto = DL_General.getMaxID("PRESUPUESTOS", "ID", SharedState.gg_cnLanneRix)

                    ''''''''''''''
                    'PASAMOS A MIRAR EL CODIGO DEL ULTIMO PROYECTO CREADO
                    ''''''''''''''
                    SharedState.gg_ad = New OleDbDataAdapter("Select * From PRESUPUESTOS WHERE [Id] = " & g_id_presupuesto - 1, SharedState.gg_cnLanneRix)
                    ' The row whose Id is one less than the new id is read as the previous budget,
                    ' and its counter seeds the next one.
                    SharedState.gg_ad.Fill(ds, "PRESUPUESTOS")

                    ' If that row is missing, the counter starts at "000".
                    If ds.Tables("PRESUPUESTOS").Rows.Count = 0 Then
                        v_contador_presupuesto = "000"
                    Else

                        Dim v_contador_presupuesto_aux As String = ds.Tables("PRESUPUESTOS").Rows(0)("CONTADOR_PRESUPUESTO")
                        Dim v_contador_presupuesto_final As String = String.Empty
                        Dim v_numero As Integer

                        ' For a purely numeric counter, the mask has one zero per digit: "007"
                        ' gives mask "000", then 8, then "008". With "999", the result is 1000,
                        ' and since Format does not truncate it becomes "1000".
                        If IsNumeric(v_contador_presupuesto_aux) Then

                            For k As Integer = 0 To v_contador_presupuesto_aux.Length - 1

                                v_contador_presupuesto_final += "0"

                            Next

                            v_numero = CInt(v_contador_presupuesto_aux) + 1
                            v_contador_presupuesto = Format(v_numero, v_contador_presupuesto_final)

                        Else

                            Dim v_numero_starts_with As String = String.Empty
                            Dim v_starts_with As String = String.Empty

                            ' The loop walks from the end until the suffix stops being numeric,
                            ' then splits prefix and number. "PR0042" stops at "R0042", giving
                            ' number "0042", prefix "PR", mask "0000" and result "PR0043". The
                            ' whole string is non-numeric, so the loop always exits by position 0.
                            For kju As Integer = v_contador_presupuesto_aux.Length - 1 To 0 Step -1

                                v_numero_starts_with = v_contador_presupuesto_aux.Substring(kju, v_contador_presupuesto_aux.Length - kju)

                                If Not IsNumeric(v_numero_starts_with) Then

                                    v_numero_starts_with = v_contador_presupuesto_aux.Substring(kju + 1, v_contador_presupuesto_aux.Length - (kju + 1))
                                    v_starts_with = v_contador_presupuesto_aux.Substring(0, v_contador_presupuesto_aux.Length - v_numero_starts_with.Length)

                                    Exit For

                                End If

                            Next

                            For k As Integer = 0 To v_numero_starts_with.Length - 1

                                v_contador_presupuesto_final += "0"

                            Next

                            ' A counter ending in a non-digit such as "ABC" has an empty numeric
                            ' part; it is treated as 0, so the result is "ABC1".
                            If v_numero_starts_with.Length = 0 Then v_numero_starts_with = "0"

                            v_numero = CInt(v_numero_starts_with) + 1
                            v_contador_presupuesto = v_starts_with & Format(v_numero, v_contador_presupuesto_final)

                        End If

                    End If

                    ' The new counter is shown on the form and kept in BudgetCode.
                    PhoneTextBox.Text = v_contador_presupuesto
                    BudgetCode = v_contador_presupuesto

                    v_titulo = titulo.Text
                    v_poblacion = poblacion.Text
                    ' Today's date is held as text and sent later as a DBDate parameter for both
                    ' the creation and modification dates.
                    v_fecha_creacion = Date.Today
                    v_fecha_modificacion = v_fecha_creacion

                    Dim v_iva_por_defecto As Integer = 0

                    ' RoundedTotal is the percentage taken from CodeBox; blank or non-numeric text
                    ' resets it to 0 on this path.
                    If CodeBox.Text.Trim.Length > 0 Then

                        If IsNumeric(CodeBox.Text) Then

                            RoundedTotal = CodeBox.Text

                        Else

                            RoundedTotal = 0

                        End If

                    Else

                        RoundedTotal = 0

                    End If

                    ''''''''''''''
                    'PONEMOS LOS TOTALES EN "0"
                    ''''''''''''''
                    ValueBox.Text = 0
                    ' Both total boxes are reset before ValueBox is read back into
                    ' v_entrega_cuenta.
                    DiscountAmountTextBox.Text = 0

                    If ValueBox.Text.Trim.Length > 0 Then

                        If IsNumeric(ValueBox.Text) Then

                            v_entrega_cuenta = ValueBox.Text

                        Else

                            v_entrega_cuenta = 0

                        End If

                    Else

                        v_entrega_cuenta = 0

                    End If

                    ''''''''''''''
                    'Comprobamos si se ha cargado desde fichero
                    ''''''''''''''
                    If g_ficheroDBF <> Nothing Then

                        ' A failed file import deletes any PRESUPUESTOS row with the new id, warns
                        ' the user and stops before the insert.
                        If Not ImportBudgetFile(Nothing) Then

                            If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                            SharedState.CurrentCommand = New OleDbCommand("DELETE FROM PRESUPUESTOS WHERE ID=" & g_id_presupuesto, SharedState.gg_cnLanneRix)
                            SharedState.CurrentCommand.ExecuteNonQuery()

                            DL_General.Msg("No se ha encontrado ninguna linea principal, el presupuesto no se puede crear", _
                                           "No se ha podido crear el Presupuesto", _
                                           DL_General.botones.OKOnly, _
                                           DL_General.iconos.Alerta, _
                                           DL_General.tipoMsg.msgGeneral, "", 0, True)

                            Exit Sub

                        End If

                    Else

                        ' With no file, the detail lines for the new id are rebuilt from the
                        ' database.
                        RebuildDetailLines(g_id_presupuesto, Nothing)

                    End If

                    ' The summing rule is the same as on the modification path: CAPITULO at any
                    ' level, PARTIDA only at level "1".
                    For Each r As DataRow In SharedState.gg_dsLineasDetalle.Tables("LINEAS_DETALLE").Rows

                        If r("TIPO_CONCEPTO") = "CAPITULO" Or r("TIPO_CONCEPTO") = "PARTIDA" And r("NIVEL") = "1" Then

                            v_total_materiales = CDbl(v_total_materiales) + r("COSTES_MATERIALES")
                            v_total_mano_obra = CDbl(v_total_mano_obra) + r("COSTES_MANO_OBRA")

                        End If

                        If Not v_hay_conceptos_ocultos And r("CONCEPTO_OCULTO") Then v_hay_conceptos_ocultos = True

                    Next

                    v_total_datos_generales = v_total_mano_obra + v_total_mano_obra * (RoundedTotal / 100)
                    ' Only the creation path rounds the total, to
                    ' SharedState.gg_decimales_importes decimals, before it feeds the instalments
                    ' and the insert.
                    v_total_datos_generales = DL_General.redondeo(CDec(v_total_datos_generales), SharedState.gg_decimales_importes)

                    ' Every configured instalment plan is loaded; each row produces one
                    ' payment-on-account record for the new budget.
                    SharedState.gg_ad = New OleDbDataAdapter("SELECT * FROM PLAZOS_ENTREGA_CUENTA", SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(ds, "PLAZOS_ENTREGA_CUENTA")

                    SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand()

                    'Metemos las entregas a cuenta por defecto
                    For Each r As DataRow In ds.Tables("PLAZOS_ENTREGA_CUENTA").Rows

                        Dim v_porcentaje As Decimal = 0

                        ' The percentage is read again by ID; a NULL or missing value leaves it at
                        ' 0, giving a zero amount.
                        SharedState.CurrentCommand.CommandText = "SELECT PORCENTAJE FROM PLAZOS_ENTREGA_CUENTA WHERE ID = " & r("ID")
                        Dim v_valor As Object = SharedState.CurrentCommand.ExecuteScalar()

                        If v_valor IsNot DBNull.Value AndAlso v_valor IsNot Nothing Then
                            v_porcentaje = CDec(v_valor)
                        End If

                        ' Each amount is the rounded total times its percentage: 1210 at 30% gives
                        ' 363.
                        Dim v_importe As Decimal = v_total_datos_generales * (v_porcentaje / 100)

                        ' Instalments are written before the PRESUPUESTOS row itself is inserted,
                        ' using g_id_presupuesto and the plan's ID.
                        DL_General.insertarEntregaCuenta(g_id_presupuesto, 0, Date.Today, v_importe, True, CInt(r("ID")))

                    Next

                    If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                    SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand()

                    ' OleDb ignores these parameter names and binds by position, so the Add order
                    ' must match the INSERT column list exactly.
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ID", OleDbType.Integer)).Value = g_id_presupuesto
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@CODIGO", OleDbType.VarChar)).Value = p_codigo
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@CONTADOR_PRESUPUESTO", OleDbType.VarChar)).Value = v_contador_presupuesto
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@TITULO", OleDbType.VarChar)).Value = v_titulo
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@POBLACION", OleDbType.VarChar)).Value = v_poblacion
                    ' Both dates are today's date, so a new budget starts with creation and
                    ' modification dates equal.
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@FECHA_CREACION", OleDbType.DBDate)).Value = v_fecha_creacion
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@FECHA_MODIFICACION", OleDbType.DBDate)).Value = v_fecha_modificacion
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@IVA_POR_DEFECTO", OleDbType.Integer)).Value = v_iva_por_defecto
                    ' gg_id_cliente is stored as is, including -1 when no client is set.
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ID_CLIENTE", OleDbType.Integer)).Value = SharedState.gg_id_cliente
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ID_COMERCIAL", OleDbType.Integer)).Value = SharedState.gg_id_comercial
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@PORCENTAJE_IVA", OleDbType.Double)).Value = RoundedTotal
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ENTREGA_CUENTA", OleDbType.Double)).Value = v_entrega_cuenta
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@COSTES_MATERIALES", OleDbType.Double)).Value = v_total_materiales
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@COSTES_MANO_OBRA", OleDbType.Double)).Value = v_total_mano_obra
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@TOTAL_CON_IVA", OleDbType.Double)).Value = v_total_datos_generales
                    ' A new budget has no discount, so TOTAL equals TOTAL_CON_IVA.
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@DESCUENTO", OleDbType.Double)).Value = 0
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@TOTAL", OleDbType.Double)).Value = v_total_datos_generales
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ORDEN", OleDbType.Integer)).Value = v_indice
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@BLOQUEADO", OleDbType.Integer)).Value = 0
                    SharedState.CurrentCommand.Parameters.Add(New OleDbParameter("@ID_USUARIO", OleDbType.Integer)).Value = SharedState.gg_id_usuario

                    SharedState.CurrentCommand.CommandText = "INSERT INTO PRESUPUESTOS (ID, CODIGO, CONTADOR_PRESUPUESTO, TITULO, POBLACION, " & _
                                                             "FECHA_CREACION, FECHA_MODIFICACION, IVA_POR_DEFECTO, ID_CLIENTE, ID_COMERCIAL, " & _
                                                             "PORCENTAJE_IVA, ENTREGA_CUENTA, COSTES_MATERIALES, COSTES_MANO_OBRA, TOTAL_CON_IVA, " & _
                                                             "DESCUENTO, TOTAL, ORDEN, BLOQUEADO, ID_USUARIO) " & _
                                                             "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                    ' The parameters were added before CommandText was set; only the final text
                    ' and parameter order matter at execution.
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    ' In simple-list mode the new budget is saved but not loaded into the form.
                    If Not p_listado_simple Then

                        ' LoadBudget is called with an empty action here, unlike the "Borrar"
                        ' action used on the modification path.
                        cargarEntregaCuenta(g_id_presupuesto)

                        'EL PRESUPUESTO LO MARCAMOS POR DEFECTO PARA QUE SE CARGUE DESPUES
                        LoadBudget(g_id_presupuesto, "")

                    End If

            End Select

            ' The Exit Sub paths above return before this point, so the hidden-concept warning
            ' appears only when a budget was actually saved.
            If Not p_listado_simple Then

                If v_hay_conceptos_ocultos Then

                    DL_General.Msg("Se han encontrado conceptos ocultos. Entre todas las partidas más chicas que el lote mínimo que hay que incluir completar y hacer limpio y base con conceptos ocultos." & vbNewLine & _
                           "El resto de conceptos los podemos pasar como conceptos. El concepto oculto desaparece del documento PDF, de la medición y de las mediciones.", _
                           "Revisión de conceptos ocultos.", DL_General.botones.OKOnly, DL_General.iconos.Informacion, _
                           DL_General.tipoMsg.msgGeneral, "", 0, True)

                End If

            End If

        Catch ex As Exception

            ' The exception is logged with the failing member's name and is not rethrown, so
            ' callers get no signal and any writes done before the error remain.
            DL_General.escribirFicheroLog("Error_" & ex.TargetSite.Name & "_" & ex.ToString)

        End Try

    End Sub

#End Region

End Class

End Namespace
