' Removes empty legacy tables from two Access databases reached through one OleDb connection.
' Then, if the table named by TablaModeloSegmentoAntigua still exists, it runs a fixed series of
' commands and loads data into one DataSet. Two pairs of loops then carry values across: one loop
' rewrites matched rows, the other inserts one parameterized row per qualifying pair. The drop
' phase runs first, so the second phase only sees tables that still held rows. Every step reuses
' SharedState.CurrentCommand or SharedState.gg_ad, and any exception goes with its text to
' crearFicheroBBDDActualizada.
Imports DataLayer.DL_Combos
Imports DataLayer.DL_Variables
Imports App.Text

Namespace DataLayer
Partial Public Class DL_ComprobarBBDD_pre

    ''' <summary>
    ''' Works on both databases through cn alone, because the SQL names each table with the [MS
    ''' Access;DATABASE=path].[table] form. The first phase never opens cn, so cn must already be
    ''' open on entry; a closed connection throws into the Catch.
    ''' </summary>
    Private Shared Sub MigrateSegmentTables(ByVal cn As OleDb.OleDbConnection)

        Dim ds As DataSet = Nothing

        Dim SQL As String = ""

        ' Each pair names tables as the queries below use them: ModeloSegmento and modelo_planta9
        ' in MyBBDD01, MotivoSegmento and motivo_incidencia in MyBBDD02.
        Const bTablaModeloSegmentoAntigua As String = "ModeloSegmento"
        Const bTablaMotivoSegmentoAntigua As String = "MotivoSegmento"


        Dim TablaModeloSegmentoAntigua As String = "modelo_planta9"
        Dim TablaMotivoSegmentoAntigua As String = "motivo_incidencia"


        ' Holds every Count(*) result; the Object from ExecuteScalar is converted implicitly, so
        ' each test is a plain zero check.
        Dim nExiste As Integer

        Dim filaAntigua As DataRow
        Dim sCodigo As String
        Dim filasDestino() As DataRow
        Dim cmdInsertar As OleDb.OleDbCommand
        Dim filaNueva As DataRow
        Dim filaRelacion As DataRow

        Dim filaAntigua2 As DataRow
        Dim sCodigo2 As String
        Dim filasDestino2() As DataRow
        Dim cmdInsertar2 As OleDb.OleDbCommand
        Dim filaNueva2 As DataRow
        Dim filaRelacion2 As DataRow


' Any exception, including a Count(*) on a table that is not there, leaves the Try at once and
' skips every later drop, update and insert.
Try

        ' The whole drop phase runs only when comprobarTablasBBDD finds motivo_incidencia;
        ' otherwise control goes straight to the second phase.
        If DL_UtilBBDD.comprobarTablasBBDD(cn, TablaMotivoSegmentoAntigua) Then

            SQL = "SELECT Count(*) FROM [MS Access;DATABASE=" & MyBBDD01 & "].[" & bTablaModeloSegmentoAntigua & "]"

            SharedState.CurrentCommand = cn.CreateCommand
            SharedState.CurrentCommand.CommandText = SQL

            nExiste = SharedState.CurrentCommand.ExecuteScalar

            ' Only a count of zero drops ModeloSegmento. One row or more falls
            ' through to the modelo_planta9 check.
            If nExiste = 0 Then

                SQL = "DROP TABLE [MS Access;DATABASE=" & MyBBDD01 & "].[" & bTablaModeloSegmentoAntigua & "]"

                SharedState.CurrentCommand.CommandText = SQL
                SharedState.CurrentCommand.ExecuteNonQuery()

            Else
                ' Reached only when ModeloSegmento has rows; modelo_planta9 is then counted
                ' without an existence check. Example: ModeloSegmento with 5 rows and
                ' modelo_planta9 with 0 ends with modelo_planta9 dropped and ModeloSegmento kept.
                SQL = "SELECT Count(*) FROM [MS Access;DATABASE=" & MyBBDD01 & "].[" & TablaModeloSegmentoAntigua & "]"

                SharedState.CurrentCommand = cn.CreateCommand
                SharedState.CurrentCommand.CommandText = SQL

                nExiste = SharedState.CurrentCommand.ExecuteScalar

                If nExiste = 0 Then

                    SQL = "DROP TABLE [MS Access;DATABASE=" & MyBBDD01 & "].[" & TablaModeloSegmentoAntigua & "]"

                    SharedState.CurrentCommand.CommandText = SQL
                    SharedState.CurrentCommand.ExecuteNonQuery()

                End If
            
            End If

            ' Vamos a BBDD2'
            SQL = "SELECT Count(*) FROM [MS Access;DATABASE=" & MyBBDD02 & "].[" & bTablaMotivoSegmentoAntigua & "]"

            ' Independent of the MyBBDD01 branch above: MotivoSegmento is counted and dropped when
            ' empty, whatever happened to the first pair.
            SharedState.CurrentCommand = cn.CreateCommand
            SharedState.CurrentCommand.CommandText = SQL

            nExiste = SharedState.CurrentCommand.ExecuteScalar

            If nExiste = 0 Then

                SQL = "DROP TABLE [MS Access;DATABASE=" & MyBBDD02 & "].[" & bTablaMotivoSegmentoAntigua & "]"

                SharedState.CurrentCommand.CommandText = SQL
                SharedState.CurrentCommand.ExecuteNonQuery()

            End If


            ' modelo_planta9 is checked again because the branch above may already have dropped
            ' it; if so, the count is skipped. When ModeloSegmento was dropped instead, this is
            ' the only place modelo_planta9 is tested.
            If DL_UtilBBDD.comprobarTablasBBDD(cn, TablaModeloSegmentoAntigua) Then
            SQL = "SELECT Count(*) FROM [MS Access;DATABASE=" & MyBBDD01 & "].[" & TablaModeloSegmentoAntigua & "]"

            SharedState.CurrentCommand = cn.CreateCommand
            SharedState.CurrentCommand.CommandText = SQL

            nExiste = SharedState.CurrentCommand.ExecuteScalar

            If nExiste = 0 Then

                SQL = "DROP TABLE [MS Access;DATABASE=" & MyBBDD01 & "].[" & TablaModeloSegmentoAntigua & "]"

                SharedState.CurrentCommand.CommandText = SQL
                SharedState.CurrentCommand.ExecuteNonQuery()

            End If
            End If

            ' motivo_incidencia gets no fresh check, since it was found at the top of this block.
            ' Dropping it here also makes the test at the start of the second phase false.
            SQL = "SELECT Count(*) FROM [MS Access;DATABASE=" & MyBBDD02 & "].[" & TablaMotivoSegmentoAntigua & "]"

            SharedState.CurrentCommand = cn.CreateCommand
            SharedState.CurrentCommand.CommandText = SQL

            nExiste = SharedState.CurrentCommand.ExecuteScalar

            If nExiste = 0 Then

                SQL = "DROP TABLE [MS Access;DATABASE=" & MyBBDD02 & "].[" & TablaMotivoSegmentoAntigua & "]"

                SharedState.CurrentCommand.CommandText = SQL
                SharedState.CurrentCommand.ExecuteNonQuery()

            End If
        End If


        ' Second phase: runs only when modelo_planta9 survived, meaning it held at least one row
        ' or the drop phase was skipped.
        If DL_UtilBBDD.comprobarTablasBBDD(cn, TablaModeloSegmentoAntigua) Then

            crearFicheroBBDDActualizada("")

            ' Runs only while motivo_incidencia exists. Unlike the drop phase, this phase reopens
            ' cn whenever it finds it closed.
            If DL_UtilBBDD.comprobarTablasBBDD(cn, TablaMotivoSegmentoAntigua) Then

                SQL = "" & TablaMotivoSegmentoAntigua

                SharedState.CurrentCommand = cn.CreateCommand
                SharedState.CurrentCommand.CommandText = SQL

                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If

                SharedState.CurrentCommand.ExecuteNonQuery()

            End If

            SQL = ""

            SharedState.CurrentCommand = cn.CreateCommand
            SharedState.CurrentCommand.CommandText = SQL

            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If

            SharedState.CurrentCommand.ExecuteNonQuery()

            ' These eleven commands run in sequence, each in a new OleDbCommand. None of them
            ' checks cn, so they rely on the open just above, and a failure in any one skips the
            ' rest.
            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            SharedState.CurrentCommand = New OleDb.OleDbCommand("", cn)
            SharedState.CurrentCommand.ExecuteNonQuery()

            ' All Fills go into this one DataSet, so tables loaded here stay available to the
            ' Select lookups and loops below.
            ds = New DataSet

            SharedState.gg_ad = New OleDb.OleDbDataAdapter("", cn)
            SharedState.gg_ad.Fill(ds, "")

            SharedState.gg_ad = New OleDb.OleDbDataAdapter("", cn)
            SharedState.gg_ad.Fill(ds, "")

            SharedState.gg_ad = New OleDb.OleDbDataAdapter("", cn)
            SharedState.gg_ad.Fill(ds, "")

            ' Rewrite pass: for each qualifying source row, derive a code, find the first matching
            ' row in another table, and execute one command that joins a value from that match
            ' with a value from the source row.
            For Each filaAntigua In ds.Tables("").Rows

                ' Or, unlike OrElse, evaluates all five comparisons, so every column read must
                ' succeed even when an earlier one already matched.
                If filaAntigua("") = "" Or filaAntigua("") = "" Or filaAntigua("") = "" Or filaAntigua("") = "" Or filaAntigua("") = "" Then

                    sCodigo = ""

                    ' Select Case takes the first Case that matches. Listed values map to fixed
                    ' codes, and anything else keeps the column value itself as the code.
                    Select Case filaAntigua("").ToString
                        Case ""
                            sCodigo = ""
                        Case ""
                            sCodigo = ""
                        Case Else
                            sCodigo = filaAntigua("")
                    End Select

                    ' The code is concatenated into a DataTable.Select filter, so it is matched
                    ' against in-memory rows, not run against the database.
                    filasDestino = ds.Tables("").Select("" & sCodigo & "")

                    ' Zero matches skips the source row without a command; with several matches
                    ' only filasDestino(0) is used.
                    If filasDestino.Length > 0 Then

                        SharedState.CurrentCommand = cn.CreateCommand
                        ' Both values are concatenated into the command text, so they reach the
                        ' database as literal SQL text.
                        SharedState.CurrentCommand.CommandText = "" & filasDestino(0)("") & "" & filaAntigua("")

                        If cn.State = ConnectionState.Closed Then
                            cn.Open()
                        End If

                        SharedState.CurrentCommand.ExecuteNonQuery()

                    End If

                End If

            Next

            SharedState.gg_ad = New OleDb.OleDbDataAdapter("", cn)
            SharedState.gg_ad.Fill(ds, "")

            ' Insert pass: one insert per pair of outer row and qualifying inner row. Example: 3
            ' outer rows and 2 qualifying inner rows give 6 inserts, each carrying the outer row's
            ' value with the inner row's two values.
            For Each filaNueva In ds.Tables("").Rows

                cmdInsertar = New OleDb.OleDbCommand

                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If

                ' The inner table is rescanned in full for every outer row; the open check above
                ' covers all inserts of this iteration.
                For Each filaRelacion In ds.Tables("").Rows

                    If filaRelacion("") = "" Or filaRelacion("") = "" Or filaRelacion("") = "" Or filaRelacion("") = "" Then

                        cmdInsertar = cn.CreateCommand
                        ' The OleDb provider binds parameters by position, not by name, so these
                        ' three Adds must stay in the order of the placeholders. CInt throws on
                        ' DBNull or non-numeric values, which ends the migration through the
                        ' Catch.
                        cmdInsertar.Parameters.Add(New OleDb.OleDbParameter("", OleDb.OleDbType.Integer)).Value = CInt(filaNueva(""))
                        cmdInsertar.Parameters.Add(New OleDb.OleDbParameter("", OleDb.OleDbType.Integer)).Value = CInt(filaRelacion(""))
                        cmdInsertar.Parameters.Add(New OleDb.OleDbParameter("", OleDb.OleDbType.VarChar)).Value = CStr(filaRelacion(""))
                        cmdInsertar.CommandText = ""
                        cmdInsertar.ExecuteNonQuery()

                    End If

                Next

            Next

            SharedState.gg_ad = New OleDb.OleDbDataAdapter("", cn)
            SharedState.gg_ad.Fill(ds, "")

            ' Second rewrite pass, same steps as the first; the DataSet now also holds the table
            ' filled just above.
            For Each filaAntigua2 In ds.Tables("").Rows

                If filaAntigua2("") = "" Or filaAntigua2("") = "" Or filaAntigua2("") = "" Or filaAntigua2("") = "" Or filaAntigua2("") = "" Then

                    sCodigo2 = ""

                    Select Case filaAntigua2("").ToString
                        Case ""
                            sCodigo2 = ""
                        Case ""
                            sCodigo2 = ""
                        Case Else
                            sCodigo2 = filaAntigua2("")
                    End Select

                    filasDestino2 = ds.Tables("").Select("" & sCodigo2 & "")

                    If filasDestino2.Length > 0 Then

                        SharedState.CurrentCommand = cn.CreateCommand
                        SharedState.CurrentCommand.CommandText = "" & filasDestino2(0)("") & "" & filaAntigua2("")

                        If cn.State = ConnectionState.Closed Then
                            cn.Open()
                        End If

                        SharedState.CurrentCommand.ExecuteNonQuery()

                    End If

                End If

            Next

            SharedState.gg_ad = New OleDb.OleDbDataAdapter("", cn)
            SharedState.gg_ad.Fill(ds, "")

            ' Second insert pass, same pairing rule as the first: one insert per outer row and
            ' qualifying inner row.
            For Each filaNueva2 In ds.Tables("").Rows

                cmdInsertar2 = New OleDb.OleDbCommand

                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If

                For Each filaRelacion2 In ds.Tables("").Rows

                    If filaRelacion2("") = "" Or filaRelacion2("") = "" Or filaRelacion2("") = "" Or filaRelacion2("") = "" Then

                        cmdInsertar2 = cn.CreateCommand
                        cmdInsertar2.Parameters.Add(New OleDb.OleDbParameter("", OleDb.OleDbType.Integer)).Value = CInt(filaNueva2(""))
                        cmdInsertar2.Parameters.Add(New OleDb.OleDbParameter("", OleDb.OleDbType.Integer)).Value = CInt(filaRelacion2(""))
                        cmdInsertar2.Parameters.Add(New OleDb.OleDbParameter("", OleDb.OleDbType.VarChar)).Value = CStr(filaRelacion2(""))
                        cmdInsertar2.CommandText = ""
                        cmdInsertar2.ExecuteNonQuery()

                    End If

                Next

            Next

            ' Last step, reached only when every earlier command succeeded. It runs a command
            ' built on the modelo_planta9 name without checking cn, relying on the opens above.
            SQL = "" & TablaModeloSegmentoAntigua

            SharedState.CurrentCommand = cn.CreateCommand
            SharedState.CurrentCommand.CommandText = SQL
            SharedState.CurrentCommand.ExecuteNonQuery()

        End If


Catch ex As Exception
    ' Any failure is reported with ex.ToString, which includes the stack trace, and the method
    ' then returns normally, so callers never see the exception.
    crearFicheroBBDDActualizada("" & ex.ToString)
End try

    End sub


End Class
End Namespace
