' Brings an existing OLE DB database schema up to date through a fixed sequence of independent
' blocks. Each block asks DL_UtilBBDD.comprobarColumnasBBDD about two looked-up names and, when it
' returns False, logs a message through crearFicheroBBDDActualizada and runs a schema statement.
' Some blocks then run a data pass that reads rows into a DataSet and issues per-row updates. All
' blocks share the connection and the SharedState.CurrentCommand and SharedState.gg_ad slots,
' opening the connection only when it is closed and never closing it. Each block has its own Try,
' so a failure is logged and the next block still runs.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports FuncionesGlobalesNativas.Paso_Datos_FGN
Imports FuncionesGlobales
Imports System.Drawing.Printing
Imports System.Text
Imports nspaceLannerix.FsuTpvData
Imports nspaceLannerix.fEntornoDeLaEmpresa
Imports reexp = System.Text.RegularExpressions.Regex
Imports rematch = System.Text.RegularExpressions.Match
Imports nspaceLannerix.BL
Imports App.Text
Imports Lookup

Namespace DataLayer
Partial Public Class DL_ComprobarBBDD_pre
    ''' <summary>
    ''' Runs every schema step in source order against the caller's connection. Any exception that
    ''' escapes the per-block handlers is dropped by the empty outer Catch, so this method never
    ''' throws to its caller.
    ''' </summary>
    Private Shared Sub EnsureDatabaseSchema(ByVal conn As OleDbConnection)
        ' The starting value of sql is replaced in each block before it is executed.
        Dim sql As String = App.Text.LookupTables.GetString(741581147)
        ' The outer Try only guards code outside the per-block handlers, such as the message
        ' lookups inside the Catch clauses. Its empty Catch discards anything raised there.
        Try
            ' Nested Try: the outer handler logs a failure of the schema statement itself. The
            ' inner handler, further down, logs a failure of the follow-up data pass, so each one
            ' is reported with its own message prefix.
            Try
                ' A False result triggers the change. A True result skips the whole block, which
                ' keeps a repeated run from applying the same statement twice.
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, DelimiterTable.GetString(741580903), Tables.GetString(741580810)) = False Then
                    ' Logs a message before executing, so the log shows the step was attempted
                    ' even if the statement fails.
                    crearFicheroBBDDActualizada(DelimiterTable.GetString(741580900))
                    sql = DelimiterTable.GetString(741580901)
                    ' The command is stored in the shared slot rather than a local, so later
                    ' blocks overwrite it. Each block must assign its own CommandText before
                    ' executing.
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    ' The connection may arrive closed or be closed by other code. Every execute
                    ' in this method is preceded by this same check so that it does not run on a
                    ' closed connection.
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    Try
                        ' Second check after the change: the data pass runs only when
                        ' comprobarColumnasBBDD now returns True for this pair of names. If it
                        ' still returns False, the block ends without touching any rows.
                        If DL_UtilBBDD.comprobarColumnasBBDD(conn, Tables.GetString(741580811), DelimiterTable.GetString(741580898)) Then
                            crearFicheroBBDDActualizada(Tables.GetString(741580808))
                            ' The adapter goes into the shared slot, and Fill opens and restores
                            ' the connection state on its own while loading the rows.
                            SharedState.gg_ad = New OleDbDataAdapter(Tables.GetString(741580809), conn)
                            Dim ds As New DataSet
                            SharedState.gg_ad.Fill(ds, App.Text.LookupTables.GetString(741581158))
                            ' The name used here must match the table name the rows were filled
                            ' under. An unknown name gives Nothing, the loop then throws, and the
                            ' inner Catch logs it.
                            For Each row As DataRow In ds.Tables(DelimiterTable.GetString(741580903)).Rows
                                ' The New command is discarded when CreateCommand replaces it two
                                ' lines below, and each row gets a fresh command from the
                                ' connection.
                                Dim cmd As New OleDbCommand
                                If conn.State = ConnectionState.Closed Then
                                    conn.Open()
                                End If
                                cmd = conn.CreateCommand
                                ' The value comes straight from the current row and is bound as an
                                ' integer parameter. OleDb binds parameters by position, so the
                                ' placeholder in the command text is matched by order, not by the
                                ' parameter name.
                                cmd.Parameters.Add(New OleDbParameter(Lexicon.GetString(741580899), OleDbType.Integer)).Value = row.Item(Lookup.LookupTables.GetString(741581159))
                                cmd.CommandText = Delimiters.GetString(741580921)
                                cmd.ExecuteNonQuery()
                            Next

                        End If
                    Catch Ex As Exception
                        ' The exception text is appended to a fixed prefix, so the log holds the
                        ' full stack and message for the failed data pass.
                        crearFicheroBBDDActualizada(Delimiters.GetString(741580918) & Ex.ToString)
                    End Try
                End If

            Catch ex As Exception
                ' Reached if the check or the schema statement fails. The data pass in this block
                ' is then skipped, but later blocks still run.
                crearFicheroBBDDActualizada(Lookup.LookupTables.GetString(741580908) & ex.ToString)
            End Try


            ' Same check, change and data-pass pattern as the block above, but here each row gets
            ' a computed percentage written back.
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, Lookup.LookupTables.GetString(741580909), App.Text.LookupTables.GetString(741580897)) = False Then
                    crearFicheroBBDDActualizada(Lookup.LookupTables.GetString(741580906))
                    sql = Lookup.LookupTables.GetString(741580907)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    Try
                        ' As before, the row pass runs only once the re-check reports True.
                        If DL_UtilBBDD.comprobarColumnasBBDD(conn, App.Text.LookupTables.GetString(741581158), Lookup.LookupTables.GetString(741580902)) Then
                            crearFicheroBBDDActualizada(App.Text.LookupTables.GetString(741580926))
                            SharedState.gg_ad = New OleDbDataAdapter(App.Text.LookupTables.GetString(741580927), conn)
                            Dim ds As New DataSet
                            SharedState.gg_ad.Fill(ds, App.Text.LookupTables.GetString(741581158))
                            For Each row As DataRow In ds.Tables(Lexicon.GetString(741580897)).Rows
                                ' Zero is the fallback written for any row that fails the checks
                                ' below or whose calculation throws.
                                Dim percentage As Object = 0
                                ' Both conditions must hold before any arithmetic is tried. A
                                ' DBNull in the first looked-up column leaves the percentage at 0.
                                If (row.Item(TextTables.GetString(741581163)) Is System.DBNull.Value = False) AndAlso (row.Item(SymbolTable.GetString(741581064)) Is Nothing = False) Then
                                    ' The positive test on the divisor column keeps the division
                                    ' below from dividing by zero or by a negative base.
                                    If IsNumeric(row.Item(Lexicon.GetString(741581112))) AndAlso
                                        row.Item(Lookup.LookupTables.GetString(741581072)) > 0 Then
                                        Try
                                            ' The query is formed by appending the row's value to
                                            ' the fixed text, so one scalar query runs per
                                            ' qualifying row.
                                            SharedState.CurrentCommand = New OleDbCommand(Tables.GetString(741580807) & row.Item(TextTables.GetString(741581155)), conn)
                                            If conn.State = ConnectionState.Closed Then
                                                conn.Open()
                                            End If
                                            ' ExecuteScalar returns the first column of the first
                                            ' row, or Nothing when there are no rows. In that case
                                            ' result.ToString throws and the Catch below sets the
                                            ' percentage to 0.
                                            Dim result = SharedState.CurrentCommand.ExecuteScalar
                                            ' Difference relative to the divisor, in percent. For
                                            ' example, with 120 and 90 and a divisor of 60: (120 -
                                            ' 90) * 100 / 60 = 50.
                                            percentage = (CDbl(row.Item(LookupTables3.GetString(741581156))) - CDbl(result.ToString)) * 100 / CDbl(row.Item(Lookup.LookupTables.GetString(741581072)))
                                            ' Guards against a result that is not numeric; any
                                            ' such value is replaced by 0 before it is written.
                                            If Not IsNumeric(percentage) Then
                                                percentage = 0
                                            End If
                                        Catch Ex As Exception
                                            ' Any conversion or query failure for this row is
                                            ' absorbed here, so one bad row does not stop the
                                            ' loop.
                                            percentage = 0
                                        End Try
                                    End If
                                End If
                                ' Every row is updated, including rows that skipped the
                                ' calculation, which receive 0.
                                SharedState.CurrentCommand = conn.CreateCommand
                                ' Math.Round with no mode rounds halves to the even neighbour, so
                                ' 2.5 is stored as 2 and 3.5 as 4. Parameters are added in the
                                ' order the update's placeholders expect: the value first, then
                                ' the row key.
                                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter(Delimiters.GetString(741580915), OleDbType.Double)).Value = Math.Round(CDbl(percentage))
                                SharedState.CurrentCommand.Parameters.Add(New OleDbParameter(LookupTables3.GetString(741580902), OleDbType.Integer)).Value = row.Item(Tables.GetString(741581110))
                                SharedState.CurrentCommand.CommandText = DelimiterTable.GetString(741580926)
                                SharedState.CurrentCommand.ExecuteNonQuery()
                            Next
                        End If
                    Catch Ex As Exception
                        crearFicheroBBDDActualizada(LookupTables3.GetString(741580900) & Ex.ToString)
                    End Try

                End If
            Catch Ex As Exception
                ' Logs a failure of the check or the schema statement for this block under its own
                ' prefix.
                crearFicheroBBDDActualizada(LookupTables2.GetString(741580926) & Ex.ToString)
            End Try
            Try
                ' Next step. After the change, each row's key is passed as an integer parameter to
                ' a per-row update.
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, LookupTables2.GetString(741581111), Lexicon.GetString(741580924)) = False Then
                    crearFicheroBBDDActualizada(LookupTables2.GetString(741580927))
                    sql = LookupTables2.GetString(741580925)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    Try
                        ' The per-row pass depends on this re-check returning True.
                        If DL_UtilBBDD.comprobarColumnasBBDD(conn, Lexicon.GetString(741580897), LookupTables2.GetString(741580923)) Then
                            crearFicheroBBDDActualizada(Lexicon.GetString(741580925))
                            SharedState.gg_ad = New OleDbDataAdapter(Lexicon.GetString(741580922), conn)
                            Dim ds As New DataSet
                            SharedState.gg_ad.Fill(ds, Lexicon.GetString(741580897))
                            For Each row As DataRow In ds.Tables(Delimiters.GetString(741581164)).Rows

                                Dim cmd As New OleDbCommand
                                If conn.State = ConnectionState.Closed Then
                                    conn.Open()
                                End If
                                cmd = conn.CreateCommand
                                ' The same column supplies the row key here and in the scalar
                                ' query of the previous block. It is bound as the only positional
                                ' parameter.
                                cmd.Parameters.Add(New OleDbParameter(SymbolTable.GetString(741581296), OleDbType.Integer)).Value = row.Item(TextTables.GetString(741581155))

                                cmd.CommandText = SymbolTable.GetString(741580906)
                                cmd.ExecuteNonQuery()
                            Next
                        End If
                    Catch Ex As Exception
                        crearFicheroBBDDActualizada(Tables.GetString(741580802) & Ex.ToString)
                    End Try
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(SymbolTable.GetString(741580907) & Ex.ToString)
            End Try

            ' In this block the data pass runs right after the schema statement, with no second
            ' comprobarColumnasBBDD check.
            Try

                If DL_UtilBBDD.comprobarColumnasBBDD(conn, SymbolTable.GetString(741581176), Delimiters.GetString(741581056)) = False Then
                    crearFicheroBBDDActualizada(SymbolTable.GetString(741580904))
                    sql = SymbolTable.GetString(741580905)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    ' If the schema statement above failed, control jumps to the outer handler at
                    ' the end of this block, so this pass is never reached.
                    Try
                        crearFicheroBBDDActualizada(Lookup.LookupTables.GetString(741580897))
                        SharedState.gg_ad = New OleDbDataAdapter(Lookup.LookupTables.GetString(741580926), conn)
                        Dim ds As New DataSet
                        SharedState.gg_ad.Fill(ds, Lookup.LookupTables.GetString(741580909))

                        For Each dr As DataRow In ds.Tables(LookupTables2.GetString(741581111)).Rows
                            ' A scalar query is built from the row's value to look up a related
                            ' number for each row.
                            SharedState.CurrentCommand = New OleDbCommand(LookupTables3.GetString(741580899) & dr.Item(SymbolTable.GetString(741581146)), conn)
                            If conn.State = ConnectionState.Closed Then
                                conn.Open()
                            End If
                            ' The result is kept as Object because it may be Nothing (no rows) or
                            ' DBNull (a null value). Both cases are ruled out before it is
                            ' compared.
                            Dim id_lin = SharedState.CurrentCommand.ExecuteScalar
                            ' Only a real value continues; rows whose lookup returns no row or a
                            ' null value are left unchanged.
                            If id_lin Is DBNull.Value = False AndAlso id_lin Is Nothing = False Then

                                ' Late-bound comparison on the Object result: only positive values
                                ' cause the update. Zero and negative values are skipped.
                                If id_lin > 0 Then
                                    Dim ocomm = New OleDbCommand

                                    If conn.State = ConnectionState.Closed Then
                                        conn.Open()
                                    End If
                                    ocomm = conn.CreateCommand

                                    ' The row's value is bound as a single integer parameter of
                                    ' the update below.
                                    ocomm.Parameters.Add(New OleDbParameter(App.Text.LookupTables.GetString(741580915), OleDbType.Integer)).Value = dr.Item(Lexicon.GetString(741581087))

                                    ocomm.CommandText = App.Text.LookupTables.GetString(741580912)
                                    ocomm.ExecuteNonQuery()
                                End If
                            End If

                        Next
                    Catch Ex As Exception
                        crearFicheroBBDDActualizada(LookupTables3.GetString(741580896) & Ex.ToString)
                    End Try
                End If

            Catch Ex As Exception
                crearFicheroBBDDActualizada(LookupTables2.GetString(741580914) & Ex.ToString)
            End Try

            ' Schema change only, with no data pass. It runs when the check returns False.
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, LookupTables2.GetString(741581111), Lexicon.GetString(741580919)) = False Then
                    crearFicheroBBDDActualizada(App.Text.LookupTables.GetString(741580913))
                    sql = App.Text.LookupTables.GetString(741580814)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(LookupTables3.GetString(741580897) & Ex.ToString)
            End Try

            ' Two statements run in sequence: the schema statement, then a follow-up on a fresh
            ' command. The follow-up is never reached if the first one throws.
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, LookupTables3.GetString(741580926), TextTables.GetString(741580899)) = False Then
                    crearFicheroBBDDActualizada(SymbolTable.GetString(741580900))
                    sql = SymbolTable.GetString(741580901)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    ' A new command is taken from the connection instead of reusing the previous
                    ' one, and the connection is already open from the step above.
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = SymbolTable.GetString(741580898)
                    ' The exact follow-up text is written to the log before it runs, so a failing
                    ' statement can be identified from the log.
                    crearFicheroBBDDActualizada(SymbolTable.GetString(741580899) & SharedState.CurrentCommand.CommandText)
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(DelimiterTable.GetString(741580921) & Ex.ToString)
            End Try
            ' Same two-statement pattern as the previous block: the schema statement, then a
            ' logged follow-up.
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, DelimiterTable.GetString(741580903), Tables.GetString(741580800)) = False Then
                    crearFicheroBBDDActualizada(LookupTables3.GetString(741580924))
                    sql = LookupTables3.GetString(741580925)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = LookupTables3.GetString(741580922)
                    crearFicheroBBDDActualizada(LookupTables3.GetString(741580923) & SharedState.CurrentCommand.CommandText)
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(App.Text.LookupTables.GetString(741580810) & Ex.ToString)
            End Try

            ' Single-statement step, like the ones that follow down to the duplicate-handling
            ' block.
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, App.Text.LookupTables.GetString(741581158), Lookup.LookupTables.GetString(741580923)) = False Then
                    crearFicheroBBDDActualizada(DelimiterTable.GetString(741580918))
                    sql = DelimiterTable.GetString(741580916)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(SymbolTable.GetString(741580927) & Ex.ToString)
            End Try
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, SymbolTable.GetString(741581176), Delimiters.GetString(741580807)) = False Then
                    crearFicheroBBDDActualizada(Lexicon.GetString(741580917))
                    sql = Lexicon.GetString(741580914)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(Tables.GetString(741580828) & Ex.ToString)
            End Try
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, Tables.GetString(741580811), DelimiterTable.GetString(741580914)) = False Then
                    crearFicheroBBDDActualizada(TextTables.GetString(741580927))
                    sql = TextTables.GetString(741580924)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(LookupTables2.GetString(741580815) & Ex.ToString)
            End Try
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, LookupTables2.GetString(741581111), Lexicon.GetString(741580915)) = False Then
                    crearFicheroBBDDActualizada(App.Text.LookupTables.GetString(741580809))
                    sql = App.Text.LookupTables.GetString(741580806)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(LookupTables3.GetString(741580917) & Ex.ToString)
            End Try
            ' After the schema statement, this block checks a count and, when it is positive, runs
            ' one extra statement built from an id returned by a query.
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, LookupTables3.GetString(741580926), TextTables.GetString(741580925)) = False Then
                    crearFicheroBBDDActualizada(LookupTables3.GetString(741580915))
                    sql = LookupTables3.GetString(741580912)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    ' The same command object is reused with new text for the count, the id lookup
                    ' and the final statement.
                    Dim num_dup As Integer
                    SharedState.CurrentCommand.CommandText = LookupTables2.GetString(741580812)
                    ' The scalar is converted implicitly to Integer. No rows gives Nothing, which
                    ' becomes 0 and skips the next step. A DBNull result throws and goes to this
                    ' block's Catch.
                    num_dup = SharedState.CurrentCommand.ExecuteScalar
                    ' Only a positive count leads to the follow-up. With a count of 0 the block
                    ' ends after the schema statement.
                    If num_dup > 0 Then
                        SharedState.CurrentCommand.CommandText = App.Text.LookupTables.GetString(741580804)
                        ' Only one id is read, the first column of the first returned row, so at
                        ' most one follow-up statement runs per call.
                        Dim id_dupli As Integer = SharedState.CurrentCommand.ExecuteScalar
                        ' The id is turned into text with CStr and appended to the statement. For
                        ' example, an id of 15 adds "15" to the end of the fixed text.
                        SharedState.CurrentCommand.CommandText = Tables.GetString(741580827) & CStr(id_dupli)
                        SharedState.CurrentCommand.ExecuteNonQuery()
                    End If
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(Lookup.LookupTables.GetString(741580917) & Ex.ToString)
            End Try
            ' The schema statement is followed by a second statement that reuses the same command
            ' object with new text.
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, Lookup.LookupTables.GetString(741580909), App.Text.LookupTables.GetString(741580805)) = False Then
                    crearFicheroBBDDActualizada(Tables.GetString(741580824))
                    sql = Tables.GetString(741580825)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                    ' This runs only if the first statement succeeded. A failure in either one
                    ' goes to this block's Catch with the same prefix.
                    sql = Delimiters.GetString(741580830)
                    SharedState.CurrentCommand.CommandText = sql
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(LookupTables3.GetString(741580814) & Ex.ToString)
            End Try
            ' Single-statement step: checked, logged, then executed once.
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, LookupTables3.GetString(741580926), TextTables.GetString(741580916)) = False Then
                    crearFicheroBBDDActualizada(SymbolTable.GetString(741580920))
                    sql = SymbolTable.GetString(741580921)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                crearFicheroBBDDActualizada(Lookup.LookupTables.GetString(741580912) & Ex.ToString)
            End Try
            ' Last step in the sequence. Its failure is logged here like the others, and the
            ' method then returns normally.
            Try
                If DL_UtilBBDD.comprobarColumnasBBDD(conn, Lookup.LookupTables.GetString(741580909), App.Text.LookupTables.GetString(741580801)) = False Then
                    crearFicheroBBDDActualizada(Tables.GetString(741580820))
                    sql = Tables.GetString(741580821)
                    SharedState.CurrentCommand = conn.CreateCommand
                    SharedState.CurrentCommand.CommandText = sql
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    SharedState.CurrentCommand.ExecuteNonQuery()
                End If
            Catch Ex As Exception
                ' Logs the failure of the final block. Nothing reaches the silent outer Catch from
                ' here, because this handler catches every exception from the block.
                crearFicheroBBDDActualizada(Delimiters.GetString(741580829) & Ex.ToString)
            End Try
        Catch Ex As Exception

        End Try
    End Sub
End Class
End Namespace
