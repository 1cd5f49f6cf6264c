' Brings an OleDb database up to date by creating missing tables, adding a missing column, filling
' an empty table with default rows and importing rows from a temporary table. Each method checks
' for a table or column through DL_UtilBBDD and builds SQL from resource strings joined with table
' names. It opens the connection only if it is closed and never closes it, so the connection is
' left open for the caller. Commands run through the shared AppGlobals.SharedState.CurrentCommand
' or a local command. Each method catches its own exceptions and writes them with
' crearFicheroBBDDActualizada, so a failure stops only the rest of that method.
Imports System.Data.OleDb

Namespace DataLayer
    Partial Public Class DL_ComprobarBBDD_pre

        '#################################################################################################################################################
        Private Shared Sub SeedDefaultRows(ByVal cn As OleDbConnection)

            Dim sSQL As String = ""

            Try

                ' The same name is used for the create step and the row count below, so the count
                ' runs even when the table already existed.
                Dim nomTabla = "FormaPagoGastos"
                If Not (DL_UtilBBDD.comprobarTablasBBDD(cn, nomTabla)) Then

                    crearFicheroBBDDActualizada(My.Resources.act_BBDD_f_tabla)
                    sSQL = My.Resources.act_BBDD_s_tabla & " " & nomTabla & My.Resources.act_BBDD_f_camposTabla
                    AppGlobals.SharedState.CurrentCommand = cn.CreateCommand()
                    AppGlobals.SharedState.CurrentCommand.CommandText = sSQL
                    ' The connection can arrive closed, so each command opens it only on demand.
                    If cn.State = ConnectionState.Closed Then
                        cn.Open()
                    End If
                    AppGlobals.SharedState.CurrentCommand.ExecuteNonQuery()

                End If

                'Comprobar si existe alguna Forma de Pago en la tabla
                AppGlobals.SharedState.CurrentCommand = cn.CreateCommand()
                ' The resource prefix and the table name are joined with no separator, so any
                ' spacing must come from the resource text.
                AppGlobals.SharedState.CurrentCommand.CommandText = My.Resources.sp_COMPROBAR_TABLA & nomTabla
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                ' ExecuteScalar returns Object and relies on implicit conversion to Integer; a
                ' null or DBNull result would throw and end in the Catch.
                Dim existen As Integer = AppGlobals.SharedState.CurrentCommand.ExecuteScalar()

                '--- Si NO existe ninguna Forma de Pago, las creamos
                If existen = 0 Then

                    ' Reuses the command created above and replaces only its text, because the
                    ' connection is already open at this point.
                    AppGlobals.SharedState.CurrentCommand.CommandText = My.Resources.act_BBDD_s_crearFormaPago & nomTabla & My.Resources.sp_GROUP_BY & DL_General.traducir(My.Resources.act_BBDD_campo_descripcion) & My.Resources.act_BBDD_s_camposFormaPago
                    AppGlobals.SharedState.CurrentCommand.ExecuteNonQuery()

                End If

            Catch ex As Exception
                ' The error is written to the update file and not rethrown, so the caller
                ' continues.
                crearFicheroBBDDActualizada(My.Resources.act_BBDD_f_error & ex.ToString)
            End Try


        End Sub


        ''' <summary>
        ''' Creates ApuntesOrdenPago, or adds acumulado to an existing copy, and then imports
        ''' pending rows from tmpApuntesOrdenPago.
        ''' </summary>
        Private Shared Sub MigrateDatabase(ByVal cn As OleDbConnection)


            Dim sSQL As String = ""

            Try

                Dim nomTabla = "ApuntesOrdenPago"
                If Not (DL_UtilBBDD.comprobarTablasBBDD(cn, nomTabla)) Then

                    crearFicheroBBDDActualizada(My.Resources.act_BBDD_a_tabla)
                    ' acumulado is the last column, and it is the column checked below to detect
                    ' tables created without it.
                    sSQL = My.Resources.act_BBDD_s_tabla & " " & nomTabla &
                        " (ejercicio number" &
                        ", orden number" &
                        ", FECHAPAGO DATETIME" &
                        ", IMPORTEPAGO number" &
                        ", idProveedor number" &
                        ", iban number" &
                        ", idformapago number" &
                        ", idorigen number" &
                        ", descrOrigen number" &
                        ", idtipoOrigen number" &
                        ", estado number" &
                        ", ifechaPago number" &
                        ", conceptoTransferencia text(60)" &
                        ", observaciones text(200)" &
                        ", resellado number" &
                        ", comisiones number" &
                        ", acumulado number" & ") "

                    AppGlobals.SharedState.CurrentCommand = cn.CreateCommand()
                    AppGlobals.SharedState.CurrentCommand.CommandText = sSQL
                    If cn.State = ConnectionState.Closed Then
                        cn.Open()
                    End If
                    AppGlobals.SharedState.CurrentCommand.ExecuteNonQuery()


                Else
                    ' Runs only for a table that already existed; when acumulado is absent, an
                    ' ALTER and then an UPDATE from resources bring the old rows in line.
                    If Not (DL_UtilBBDD.comprobarColumnasBBDD(cn, "acumulado", "ApuntesOrdenPago")) Then

                        sSQL = My.Resources.act_BBDD_a_alterTable
                        AppGlobals.SharedState.CurrentCommand = cn.CreateCommand()
                        AppGlobals.SharedState.CurrentCommand.CommandText = sSQL
                        If cn.State = ConnectionState.Closed Then
                            cn.Open()
                        End If
                        AppGlobals.SharedState.CurrentCommand.ExecuteNonQuery()
                        AppGlobals.SharedState.CurrentCommand = cn.CreateCommand()
                        AppGlobals.SharedState.CurrentCommand.CommandText = My.Resources.act_BBDD_s_updateTable
                        AppGlobals.SharedState.CurrentCommand.ExecuteNonQuery()

                    End If
                End If


                nomTabla = "tmpApuntesOrdenPago"
                ' The temporary table is imported only if it exists; without it the whole import
                ' block is skipped.
                If (DL_UtilBBDD.comprobarTablasBBDD(cn, nomTabla)) Then

                    Dim dsTemp As DataSet = New DataSet()

                    ' Fill opens a closed connection itself and restores its state afterwards, so
                    ' the explicit Open below is still needed before cmdEx runs.
                    Dim da As OleDbDataAdapter = New OleDbDataAdapter(My.Resources.sp_SELECT & nomTabla, cn)
                    da.Fill(dsTemp, "tmpApuntesOrdenPago")

                    If cn.State = ConnectionState.Closed Then
                        cn.Open()
                    End If

                    Dim cmdEx As OleDbCommand = cn.CreateCommand

                    ' primera makes sure @comisiones is added to cmdEx only once, so later rows
                    ' only set its value.
                    Dim primera As Boolean = True
                    Dim identExiste As Integer
                    Dim idNuevo As Integer

                    For Each dr As DataRow In dsTemp.Tables("tmpApuntesOrdenPago").Rows
                        ' A DBNull orden gives an empty string here, so rows with no orden are
                        ' skipped.
                        If dr("orden").ToString.Length > 0 Then
                            cmdEx.CommandText = My.Resources.sp_SELECT & dr("idOrdenPago") & My.Resources.sp_existeRegistroOrdenPago 'regla de validación
                            ' A result of 0 means the order is not present yet; any other value
                            ' skips the row, so a rerun does not copy it twice.
                            identExiste = cmdEx.ExecuteScalar

                            If identExiste = 0 Then
                                cmdEx.CommandText = My.Resources.act_BBDD_a_insert & dr("orden") & My.Resources.act_BBDD_a_valores
                                cmdEx.ExecuteNonQuery()

                                cmdEx.CommandText = My.Resources.act_BBDD_a_consultaId & dr("orden") & My.Resources.act_BBDD_a_ultimoId
                                ' The new id is read back after the insert and used to target the
                                ' UPDATE below.
                                idNuevo = cmdEx.ExecuteScalar

                                If primera Then
                                    cmdEx.Parameters.Add(New OleDbParameter("@comisiones", OleDbType.Double))
                                    primera = False
                                End If
                                ' A DBNull comisiones stays DBNull; otherwise the text goes
                                ' through cambioSeparadorDec before it is sent as a Double.
                                cmdEx.Parameters("@comisiones").Value = If(IsDBNull(dr("comisiones")), DBNull.Value, CObj(DL_General.cambioSeparadorDec(CStr(dr("comisiones")))))

                                cmdEx.CommandText = My.Resources.act_BBDD_a_inicio & dr("orden") & My.Resources.act_BBDD_a_valores & idNuevo & " AND idOrdenPago = " & dr("idOrdenPago") & My.Resources.act_BBDD_a_otroUpdate
                                cmdEx.ExecuteNonQuery()
                            End If

                        End If

                    Next

                    ' The drop runs only after every row succeeds; an exception skips it, so the
                    ' temporary table stays in place and a later run retries the import.
                    cmdEx.CommandText = My.Resources.act_BBDD_a_drop
                    cmdEx.ExecuteNonQuery()


                End If


            Catch ex As Exception
                crearFicheroBBDDActualizada(My.Resources.act_BBDD_a_error & ex.ToString)
            End Try

        End Sub


        ''' <summary>
        ''' Creates AcumuladoOrdenPago with four numeric columns when it is missing and does nothing
        ''' when it already exists.
        ''' </summary>
        Private Shared Sub EnsureAcumuladoOrdenPago(ByVal cn As OleDbConnection)

            Dim sSQL As String = ""

            Try

                Dim nomTabla = "AcumuladoOrdenPago"
                If Not (DL_UtilBBDD.comprobarTablasBBDD(cn, nomTabla)) Then

                    crearFicheroBBDDActualizada(My.Resources.act_BBDD_s_tabla)
                    sSQL = My.Resources.act_BBDD_s_tabla & " " & nomTabla & " (ejercicio number, " &
                    "idOrdenPago number," &
                    "mes number," &
                    "acumulado number" & ") "
                    AppGlobals.SharedState.CurrentCommand = cn.CreateCommand()
                    AppGlobals.SharedState.CurrentCommand.CommandText = sSQL
                    If cn.State = ConnectionState.Closed Then
                        cn.Open()
                    End If
                    AppGlobals.SharedState.CurrentCommand.ExecuteNonQuery()

                End If

            Catch ex As Exception
                ' Like the other methods, the failure is only logged, so it does not reach the
                ' caller.
                crearFicheroBBDDActualizada(My.Resources.act_BBDD_s_error & ex.ToString)
            End Try


        End Sub

    End Class
End Namespace
