' Runs a one-time series of schema upgrade steps on an OLE DB database, guarded by a marker file
' in the temp folder. comprobarBBDDlannerix skips all work when the marker exists. Otherwise it
' runs each step in order, then calls crearFicheroBBDDActualizada, whose appended line creates the
' marker so later calls skip the steps.
Imports AppGlobals.AppData

Namespace DataLayer
    Partial Public Class DL_ComprobarBBDD_pre

        Public Shared Function comprobarBBDDlannerix(ByVal p_cn As OleDb.OleDbConnection) As Boolean
            Dim msg_error As String = "DL_ComprobarBBDD_pre.comprobarBBDDlannerix: "
            Try
                If Not System.IO.File.Exists(System.IO.Path.Combine(gg_rutaTmpLanneRix, gg_bbbdd_actualizada)) Then

                    ' Only a Closed connection is opened here, and it is left open on return, so
                    ' closing it stays with the caller.
                    If p_cn.State = ConnectionState.Closed Then
                        p_cn.Open()
                    End If

                    ' The completion line is written only after every step has run. Each step logs
                    ' its own errors into this same file and goes on, so a failed step is not retried.

                    UpgradeDatabase2(p_cn)
                    AddOptionalColumn(p_cn)
                    EnsureTableAndColumns(p_cn)
                    EnsureDatabaseSchema(p_cn)
                    UpgradeDatabaseSchema2(p_cn)
                    UpgradeDatabaseSchema(p_cn)
                    AddMissingColumns2(p_cn)
                    CreateMissingTables(p_cn)
                    ApplyColumnUpgrades(p_cn)
                    ApplyColumnUpgradesWithCopy(p_cn)
                    CreateTableAndColumns(p_cn)
                    UpgradeDatabase(p_cn)
                    SeedDefaultRows(p_cn)
                    MigrateDatabase(p_cn)
                    EnsureAcumuladoOrdenPago(p_cn)
                    MigrateSegmentTables(p_cn)
                    MigrateTablesFirstStage(p_cn)
                    MigrateTablesSecondStage(p_cn)
                    CreateMissingTable(p_cn)
                    UpdateDecoImages(p_cn)
                    CreateOrRebuildTables(p_cn)
                    AddMissingColumns(p_cn)
                    EnsureTableExists(p_cn)
                    EnsureAuxTableExists(p_cn)
                    EnsureDefaultRows(p_cn)
                    EnsureSchema(p_cn)
                    PurgeCodeFourteenRecords(p_cn)
                    ' These two steps take no connection argument.
                    comprobarFabricantesTarifas()
                    comprobarCatalogosTarifas()
                    SyncStoredVersion(p_cn)

                    crearFicheroBBDDActualizada("Bases de datos actualizadas.")

                End If
                ' True is also returned when the marker already existed and no step ran.
                Return True
            Catch ex As Exception
                ' An escaping exception leaves the marker unwritten, so every step runs again on
                ' the next call.
                DL_General.escribirFicheroLog(msg_error & ex.ToString)
                Return False
            End Try

        End Function
        ''' <summary>
        ''' If writing fails the error is swallowed and no marker exists, so the upgrade is repeated
        ''' next time.
        ''' </summary>
        Public Shared Sub crearFicheroBBDDActualizada(ByVal p_texto As String)
            Try
                ' Append mode creates the file when missing and keeps earlier lines otherwise.
                Using f As New System.IO.StreamWriter(System.IO.Path.Combine(gg_rutaTmpLanneRix, gg_bbbdd_actualizada), True)
                    f.WriteLine(Date.Now & "-" & p_texto)
                    f.Flush()
                    f.Close()
                End Using
            Catch ex As Exception
                'No se hace nada
            End Try
        End Sub

    End Class
End Namespace
