' Adds rows to two tables and then swaps each for a source table of the same name in different
' case, and also runs a code-14 purge and a per-row statement pass. Each migration stage does two
' things in order. First, when the target table exists and both of its helper tables hold rows, it
' inserts rows keyed by the largest helper ids. Then, when the source table exists, it drops the
' target and renames the source and one of its columns into its place. The migration stages share
' the class-level CurrentCommand and gg_ad. The purge and comprobarFabricantesTarifas run on
' gg_cnLanneRix instead of the connection passed in, and every method logs its own exceptions
' through crearFicheroBBDDActualizada instead of rethrowing them.
Imports System.Data.OleDb
Imports App.Text


Namespace DataLayer
Partial Public Class DL_ComprobarBBDD_pre

    ''' <summary>
    ''' Runs two independent Try blocks in order: the first adds rows to TARIFA, the second replaces
    ''' TARIFA with Tarifa. A failure in the first is logged and does not stop the second, so the
    ''' rename can still happen after a partial insert.
    ''' </summary>
    Private Shared Sub MigrateTablesFirstStage(ByVal ACN As OleDbConnection)
        Dim sSql As String = ""
        Dim sTablaDestino As String = ""
        Dim sTablaOrigen As String = ""
        Dim sDescripcionOrigen As String = ""
        Dim sDescripcionDestino As String = ""
        Dim idBBDD As Integer = 0
        Dim dsConsulta As DataSet = Nothing
        ' These first hold whole-table counts and are then reused inside the loop as per-row match
        ' counts, so their values before the loop are overwritten.
        Dim ultimo_buffer As Integer = 0
        Dim ultimo_idcablecuartil As Integer = 0
        Dim buffer As Integer
        Dim idcablecuartil As Integer


        sTablaOrigen = "Tarifa"
        sTablaDestino = "TARIFA"
        sDescripcionOrigen = "id_Serie"
        sDescripcionDestino = "SERIE"

        Try
            If DL_UtilBBDD.comprobarTablasBBDD(ACN, sTablaDestino) Then

                'hay que actualizar la bbdd
                crearFicheroBBDDActualizada("Existe Tabla TARIFA")
                ' This block creates no command and opens no connection. It runs on whatever
                ' CurrentCommand already holds, unlike the second block, which builds a command
                ' from ACN.
                sSql = "SELECT Count(*) FROM BUFFER " 'se comprueba si está el buffer de cable de cuartil 50M O/V
                CurrentCommand.CommandText = sSql
                ultimo_buffer = CInt(CurrentCommand.ExecuteScalar())
                sSql = "SELECT Count(*) FROM CABLECUARTIL WHERE TIPOCABLECUARTIL LIKE '50M_' "
                CurrentCommand.CommandText = sSql
                ultimo_idcablecuartil = CInt(CurrentCommand.ExecuteScalar())
                ' Both counts must be positive because max() over an empty set returns DBNull, and
                ' CInt of DBNull throws. The filtered count just above guards the equally filtered
                ' max below.
                If ultimo_buffer > 0 And ultimo_idcablecuartil > 0 Then 'buffer ya existente
                    'hay que sacar el código del último buffer
                    sSql = "SELECT max(id_Buffer) FROM BUFFER"
                    CurrentCommand.CommandText = sSql
                    buffer = CInt(CurrentCommand.ExecuteScalar())
                    sSql = "SELECT max(id_CableCuartil) FROM CABLECUARTIL WHERE TIPOCABLECUARTIL LIKE '50M_' "
                    CurrentCommand.CommandText = sSql
                    ' Like the count above, this max is filtered by TIPOCABLECUARTIL, so it only
                    ' covers 50M CABLECUARTIL rows.
                    idcablecuartil = CInt(CurrentCommand.ExecuteScalar())

                    dsConsulta = New DataSet
                    gg_ad = New OleDbDataAdapter("SELECT * FROM TARIFA", ACN)
                    gg_ad.Fill(dsConsulta, "Tarifa")
                    gg_ad = New OleDbDataAdapter("SELECT * FROM BUFFER", ACN)
                    gg_ad.Fill(dsConsulta, "BUFFER")
                    ' Each insert is guarded by a Count(*) on the same values, so rerunning the
                    ' migration adds no duplicate rows. Example: a BUFFER row with id_Serie 7 and
                    ' buffer 12 inserts (SERIE 7, precio_5M_O_V 12) only when no TARIFA row
                    ' already holds that pair.
                    For Each dr As DataRow In dsConsulta.Tables("BUFFER").Rows
                        sSql = "SELECT Count(*) FROM TARIFA WHERE SERIE = " & dr("id_Serie") & " AND precio_5M_O_V = " & buffer
                        CurrentCommand.CommandText = sSql
                        ultimo_buffer = CInt(CurrentCommand.ExecuteScalar())
                        If ultimo_buffer = 0 Then
                            sSql = "INSERT INTO TARIFA(SERIE,precio_5M_O_V) VALUES(" & dr("id_Serie") & "," & buffer & ")"
                            CurrentCommand.CommandText = sSql
                            CurrentCommand.ExecuteNonQuery()
                        End If
                        'Actualizamos el UD del buffer
                        sSql = "SELECT Count(*) FROM TARIFA WHERE TARIFA_CABLECUARTIL = " & dr("id_BUFFER") & " AND SERIE = " & idcablecuartil
                        CurrentCommand.CommandText = sSql
                        ultimo_idcablecuartil = CInt(CurrentCommand.ExecuteScalar())
                        'si es cero no se hace nada
                        If ultimo_idcablecuartil = 0 Then
                            sSql = "INSERT INTO TARIFA(TARIFA_CABLECUARTIL, SERIE) VALUES(" & dr("id_BUFFER") & "," & idcablecuartil & ")"
                            CurrentCommand.CommandText = sSql
                            CurrentCommand.ExecuteNonQuery()

                        End If
                    Next


                End If


            End If

        Catch ex As Exception
            crearFicheroBBDDActualizada("Error" & ex.ToString)
        End Try

        Try
            ' Runs even when the block above failed. When Tarifa exists, TARIFA is dropped,
            ' including any rows the block above just inserted, and Tarifa takes over its name.
            If DL_UtilBBDD.comprobarTablasBBDD(ACN, sTablaOrigen) Then
                crearFicheroBBDDActualizada("existen las tablas")
                If DL_UtilBBDD.comprobarTablasBBDD(ACN, sTablaDestino) Then
                    sSql = "DROP TABLE " & sTablaDestino
                    ' CurrentCommand is reassigned here and stays bound to ACN after this method
                    ' returns.
                    CurrentCommand = ACN.CreateCommand()
                    CurrentCommand.CommandText = sSql
                    If ACN.State = ConnectionState.Closed Then
                        ACN.Open()
                    End If
                    ' The drop comes before the rename so that the target name is free when Tarifa
                    ' is renamed to it. If Tarifa exists but TARIFA does not, only the rename
                    ' runs.
                    CurrentCommand.ExecuteNonQuery()
                End If

                ' These helpers receive no connection, so they do not work through ACN directly.
                ' The column rename must follow the table rename because it addresses the table by
                ' its new name.
                DL_UtilBBDD.RenombrarTabla(sTablaOrigen, sTablaDestino) 'se renombra para que tenga los campos de la tabla precargada
                DL_UtilBBDD.RenombrarColumnaTabla(sTablaDestino, sDescripcionOrigen, sDescripcionDestino)
            End If

        Catch ex As Exception
            crearFicheroBBDDActualizada("Error" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same two-block shape as the first stage, applied to FABRICANTE with BUFFER_IVA and CIVAS as
    ''' helper tables. The second block renames Fabricante and its NombreFabricante column.
    ''' </summary>
    Private Shared Sub MigrateTablesSecondStage(ByVal ACN As OleDbConnection)
        Dim sSql As String = ""
        Dim sTablaDestino As String = ""
        Dim sTablaOrigen As String = ""
        Dim sDescripcionOrigen As String = ""
        Dim sDescripcionDestino As String = ""
        Dim idBBDD As Integer = 0
        Dim dsConsulta As DataSet = Nothing
        Dim ultimo_buffer As Integer = 0
        Dim ultimo_IVA As Integer = 0
        Dim buffer As Integer
        Dim iva As Integer


        sTablaOrigen = "Fabricante"
        sTablaDestino = "FABRICANTE"
        sDescripcionOrigen = "NombreFabricante"
        sDescripcionDestino = "FABRICANTE"

        Try
            If DL_UtilBBDD.comprobarTablasBBDD(ACN, sTablaDestino) Then

                'hay que actualizar la bbdd
                crearFicheroBBDDActualizada("Existe Tabla FABRICANTE")
                sSql = "SELECT Count(*) FROM BUFFER_IVA " 'se comprueba si hay tipos de IVAS
                CurrentCommand.CommandText = sSql
                ' ultimo_buffer holds the BUFFER_IVA row count here.
                ultimo_buffer = CInt(CurrentCommand.ExecuteScalar())
                sSql = "SELECT Count(*) FROM CIVAS "
                CurrentCommand.CommandText = sSql
                ultimo_IVA = CInt(CurrentCommand.ExecuteScalar())
                ' As in the first stage, the positive counts keep the unfiltered max() queries
                ' below from returning DBNull.
                If ultimo_buffer > 0 And ultimo_IVA > 0 Then 'buffer ya existente
                    'hay que sacar el código del último buffer
                    sSql = "SELECT max(id_buffer_IVA) FROM BUFFER_IVA"
                    CurrentCommand.CommandText = sSql
                    buffer = CInt(CurrentCommand.ExecuteScalar())
                    sSql = "SELECT max(id_Civas) FROM CIVAS"
                    CurrentCommand.CommandText = sSql
                    iva = CInt(CurrentCommand.ExecuteScalar())

                    dsConsulta = New DataSet
                    gg_ad = New OleDbDataAdapter("SELECT * FROM FABRICANTE", ACN)
                    gg_ad.Fill(dsConsulta, "Fabricante")
                    gg_ad = New OleDbDataAdapter("SELECT * FROM BUFFER_IVA", ACN)
                    gg_ad.Fill(dsConsulta, "BUFFER_IVA")
                    For Each dr As DataRow In dsConsulta.Tables("BUFFER_IVA").Rows
                        ' Example: a BUFFER_IVA row with id_Fabricante 4 and a largest
                        ' id_buffer_IVA of 9 inserts (FABRICANTE 4, IVA 9) only when no such pair
                        ' exists yet.
                        sSql = "SELECT Count(*) FROM FABRICANTE WHERE FABRICANTE = " & dr("id_Fabricante") & " AND IVA = " & buffer
                        CurrentCommand.CommandText = sSql
                        ultimo_buffer = CInt(CurrentCommand.ExecuteScalar())
                        If ultimo_buffer = 0 Then
                            sSql = "INSERT INTO FABRICANTE(FABRICANTE,IVA) VALUES(" & dr("id_Fabricante") & "," & buffer & ")"
                            CurrentCommand.CommandText = sSql
                            CurrentCommand.ExecuteNonQuery()
                        End If
                        'Actualizamos el UD del buffer
                        sSql = "SELECT Count(*) FROM FABRICANTE WHERE IVA = " & dr("id_BUFFER_IVA") & " AND FABRICANTE = " & iva
                        CurrentCommand.CommandText = sSql
                        ultimo_IVA = CInt(CurrentCommand.ExecuteScalar())
                        'si es cero no se hace nada
                        If ultimo_IVA = 0 Then
                            sSql = "INSERT INTO FABRICANTE(IVA, FABRICANTE) VALUES(" & dr("id_BUFFER_IVA") & "," & iva & ")"
                            CurrentCommand.CommandText = sSql
                            CurrentCommand.ExecuteNonQuery()

                        End If
                    Next


                End If


            End If

        Catch ex As Exception
            crearFicheroBBDDActualizada("Error" & ex.ToString)
        End Try

        Try
            ' Executes even after a failure above. Any FABRICANTE rows inserted there are dropped
            ' along with the table when Fabricante exists.
            If DL_UtilBBDD.comprobarTablasBBDD(ACN, sTablaOrigen) Then
                crearFicheroBBDDActualizada("existen las tablas")
                If DL_UtilBBDD.comprobarTablasBBDD(ACN, sTablaDestino) Then
                    sSql = "DROP TABLE " & sTablaDestino
                    CurrentCommand = ACN.CreateCommand()
                    CurrentCommand.CommandText = sSql
                    If ACN.State = ConnectionState.Closed Then
                        ACN.Open()
                    End If
                    CurrentCommand.ExecuteNonQuery()
                End If

                DL_UtilBBDD.RenombrarTabla(sTablaOrigen, sTablaDestino)
                DL_UtilBBDD.RenombrarColumnaTabla(sTablaDestino, sDescripcionOrigen, sDescripcionDestino)
            End If

        Catch ex As Exception
            crearFicheroBBDDActualizada("Error" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' When the table named by sTabla is absent, runs a statement built from that name on ACN,
    ''' opening ACN first if it is closed. Any error is logged and swallowed.
    ''' </summary>
    Private Shared Sub CreateMissingTable(ByVal ACN As OleDbConnection)
        Dim sSql As String = ""
        Try
            Dim sTabla As String = ""
            If Not DL_UtilBBDD.comprobarTablasBBDD(ACN, sTabla) Then
                crearFicheroBBDDActualizada("")
                sSql = "" & sTabla & ""
                CurrentCommand = ACN.CreateCommand()
                CurrentCommand.CommandText = sSql
                If ACN.State = ConnectionState.Closed Then
                    ACN.Open()
                End If
                CurrentCommand.ExecuteNonQuery()
            End If

        Catch ex As Exception
            crearFicheroBBDDActualizada("" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Three passes, each on gg_cnLanneRix rather than ACN. Each pass loads a list of ids, reads a
    ''' code for each id, and when the code is 14 runs seven statements keyed by that id. No
    ''' transaction is used. If a statement fails, the ones already run stay applied, and the Catch
    ''' skips every remaining row and pass.
    ''' </summary>
    Private Shared Sub PurgeCodeFourteenRecords(ByVal ACN As OleDbConnection)
        Dim ACmd As OleDbCommand
        Dim dsConsulta As DataSet
        Dim idRegistro As Integer
        Dim idPrincipal As Integer

        Try
            ' The connection is opened before the loops because ACmd's ExecuteScalar and
            ' ExecuteNonQuery need it open. A data adapter would only open and close it around
            ' Fill.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            dsConsulta = New DataSet
            ' One command object serves every lookup and statement in all three passes; only
            ' CommandText changes.
            ACmd = gg_cnLanneRix.CreateCommand()
            gg_ad = New OleDbDataAdapter("", gg_cnLanneRix)
            gg_ad.Fill(dsConsulta, "")
            For Each dr As DataRow In dsConsulta.Tables("").Rows
                ' The first pass keeps its id in idPrincipal, while the later passes use
                ' idRegistro.
                idPrincipal = CInt(dr(""))
                ACmd.CommandText = "" & CStr(idPrincipal)
                Dim codigo As Object = ACmd.ExecuteScalar()
                ' The Nothing and DBNull checks come before CInt because ExecuteScalar yields
                ' Nothing when no row comes back and DBNull for a null column, and CInt of DBNull
                ' throws. Example: a code of 14 runs the seven statements below, while 13, a null
                ' or no row skips the id.
                If codigo IsNot DBNull.Value AndAlso codigo IsNot Nothing AndAlso CInt(codigo) = 14 Then
                    ACmd.CommandText = "" & CStr(idPrincipal)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idPrincipal)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idPrincipal)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idPrincipal)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idPrincipal)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idPrincipal)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idPrincipal)
                    ACmd.ExecuteNonQuery()
                End If
            Next

            ' The second pass refills the same DataSet and reuses ACmd with the same
            ' lookup-then-seven-statements pattern.
            gg_ad = New OleDbDataAdapter("", gg_cnLanneRix)
            gg_ad.Fill(dsConsulta, "")
            For Each dr As DataRow In dsConsulta.Tables("").Rows
                idRegistro = CInt(dr(""))
                ACmd.CommandText = "" & CStr(idRegistro)
                Dim codigo As Object = ACmd.ExecuteScalar()
                If codigo IsNot DBNull.Value AndAlso codigo IsNot Nothing AndAlso CInt(codigo) = 14 Then
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                End If
            Next

            ' The third pass repeats that pattern once more on the same DataSet and command.
            gg_ad = New OleDbDataAdapter("", gg_cnLanneRix)
            gg_ad.Fill(dsConsulta, "")
            For Each dr As DataRow In dsConsulta.Tables("").Rows
                idRegistro = CInt(dr(""))
                ACmd.CommandText = "" & CStr(idRegistro)
                Dim codigo As Object = ACmd.ExecuteScalar()
                If codigo IsNot DBNull.Value AndAlso codigo IsNot Nothing AndAlso CInt(codigo) = 14 Then
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                    ACmd.CommandText = "" & CStr(idRegistro)
                    ACmd.ExecuteNonQuery()
                End If
            Next

        Catch ex As Exception
            crearFicheroBBDDActualizada("" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Public entry point with no connection argument; it works on gg_cnLanneRix. For each
    ''' manufacturer it loads that manufacturer's tariffs and runs one statement per tariff except
    ''' the first.
    ''' </summary>
    Public Shared Sub comprobarFabricantesTarifas()
        Dim adaptador As OleDbDataAdapter
        Dim ACmd As OleDbCommand
        Dim dsFabricantes As DataSet
        Dim dsTarifas As DataSet
        Dim i As Integer

        Try
            dsFabricantes = New DataSet
            ' Fill runs before the explicit open because OleDbDataAdapter opens a closed
            ' connection for the fill and closes it again. The open below is for ACmd.
            adaptador = New OleDbDataAdapter("", gg_cnLanneRix)
            adaptador.Fill(dsFabricantes, "")
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            ACmd = gg_cnLanneRix.CreateCommand()
            For Each dr As DataRow In dsFabricantes.Tables("").Rows
                dsTarifas = New DataSet
                ' A new DataSet for each outer row keeps one row's results apart from the next.
                ' The query text is built from two fields of the current outer row.
                adaptador = New OleDbDataAdapter("" & dr("") & "" & dr(""), gg_cnLanneRix)
                adaptador.Fill(dsTarifas, "")
                ' The loop starts at index 1, so row 0 gets no statement. Example: 3 rows run
                ' statements for rows 1 and 2, while 0 or 1 rows run none because the upper bound
                ' falls below 1.
                For i = 1 To dsTarifas.Tables("").Rows.Count - 1
                    ACmd.CommandText = "" & dsTarifas.Tables("").Rows(i)("").ToString()
                    ACmd.ExecuteNonQuery()
                Next
            Next

        Catch ex As Exception
            ' A single failing statement ends the whole run and skips all remaining rows.
            ' Statements already executed stay applied, since no transaction wraps them.
            crearFicheroBBDDActualizada("" & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
