Imports DataLayer
Imports App.Text
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports nspaceLannerix.BO
Imports nspaceLannerix.CL
Imports nspaceLannerix.UI
Imports nspaceLannerix.UI.PL

Namespace DataLayer
Partial Public Class DL_ComprobarBBDD_pre

    ''' <summary>
    ''' Brings the schema up to date one column at a time. Each step has its own Try, so a failing
    ''' statement is logged and the next step still runs. Nothing is rethrown, so the caller cannot
    ''' tell from this method whether any step failed.
    ''' </summary>
    Private Shared Sub UpgradeDatabaseSchema(ByVal cnLanneRix As OleDb.OleDbConnection)
        ' Holds the SQL for the current step. It is reassigned before every command built from it,
        ' so the starting value is never executed.
        Dim psSQL As String = "Test"

        ' The Try covers the column check as well as the ALTERs. An exception raised by
        ' comprobarColumnasBBDD itself is therefore caught here and logged under the same step
        ' text as a failed ALTER, and the method moves on to the next step.
        Try


            ' Only Activo is checked. NumObjetos is added in the same step, so it is added only
            ' when Activo is missing. A table that already has Activo is left alone whatever the
            ' state of NumObjetos.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "Visitas", "Activo") Then
                ' The log line is written before the ALTER runs, so the log records the attempt
                ' even when the statement then throws and the Catch writes a second entry.
                crearFicheroBBDDActualizada("Create [Visitas].[Activo]:INTEGER,[Visitas].[NumObjetos]:INTEGER")
                ' The statement is a fixed literal with unquoted table and column names and the
                ' type name int. Nothing from outside the method is put into it, so the SQL text
                ' is the same on every call.
                psSQL = "ALTER TABLE Visitas ADD Activo int"
                ' A new command is created for every statement and stored in the shared
                ' CurrentCommand. After the method returns, that field still holds whichever
                ' command ran last.
                CurrentCommand = cnLanneRix.CreateCommand
                ' CreateCommand ties the new command to cnLanneRix. Setting CommandText is the
                ' only preparation needed before it runs. No transaction or parameters are
                ' attached, so each ALTER runs on its own.
                CurrentCommand.CommandText = psSQL
                ' Each statement opens the connection first if it is closed. The method never
                ' closes it, so the connection is left open on return and closing it is up to the
                ' caller.
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                ' ExecuteNonQuery returns a count that is discarded here. For a schema change only
                ' the absence of an exception counts as success, and the method records nothing on
                ' success beyond the intent line already logged.
                CurrentCommand.ExecuteNonQuery()

                ' If the first ALTER throws, control jumps to the Catch and NumObjetos is not
                ' attempted in this step. The table can then be left with neither column, and a
                ' later run will try Activo again.
                psSQL = "ALTER TABLE Visitas ADD NumObjetos int"
                ' Reaching this line means the Activo ALTER above completed, because any exception
                ' from it skips straight to the Catch. NumObjetos is therefore only ever attempted
                ' on a table that has just received Activo in this same pass.
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                ' The closed-state check is repeated for every statement so that each block can
                ' stand alone. The same three-line pattern of create, open if needed and execute
                ' is used throughout the method.
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                ' When this completes, Visitas has both new integer columns. From then on the
                ' Activo check in this step, and in the re-check block further down, finds the
                ' column and skips, both later in this call and on later calls.
                CurrentCommand.ExecuteNonQuery()
            End If

        Catch ex As Exception

            ' The exception text is appended straight after the step text with no separator, so
            ' one log entry holds both the intended change and the full exception.
            crearFicheroBBDDActualizada("Create [Visitas].[Activo]:INTEGER,[Visitas].[NumObjetos]:INTEGER" & ex.ToString)
        End Try

        ' Same pattern as the step above: check one column, log the intent, then run the ALTER.
        ' Repeated runs leave an existing column as it is.
        Try
            ' VentasLineFact gets the same pair of integer columns as Visitas, gated the same way
            ' on Activo alone. It sits in its own Try, so a failure in the Visitas step above has
            ' no effect on whether this step runs.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact", "Activo") Then

                ' The intent text follows the pattern used throughout, with bracketed table and
                ' column names, a colon, then the type. Searching the log for a table name finds
                ' both the attempt and any failure line for it.
                crearFicheroBBDDActualizada("Create [VentasLineFact].[Activo]:INTEGER,[VentasLineFact].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE VentasLineFact ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()

                ' If Activo is added here but this ALTER fails, the re-check block further down
                ' only looks at Activo. It finds the column, skips, and NumObjetos stays missing
                ' for the rest of this call and on later calls.
                psSQL = "ALTER TABLE VentasLineFact ADD NumObjetos int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                ' Worked case: a VentasLineFact with neither column gives one intent line and two
                ' ALTERs. A table that already has Activo gives no log line and no statement at
                ' all.
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            ' The failure line starts with exactly the same text as the intent line written at the
            ' top of the step. A failed step therefore appears in the log as that prefix twice,
            ' the second time followed by the exception detail.
            crearFicheroBBDDActualizada("Create [VentasLineFact].[Activo]:INTEGER,[VentasLineFact].[NumObjetos]:INTEGER" & ex.ToString)
        End Try

        Try
            ' ComprasOrder is the third table in the same two-column pattern. Its result is
            ' independent of the Visitas and VentasLineFact steps, since each has its own check
            ' and its own Try.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "ComprasOrder", "Activo") Then

                crearFicheroBBDDActualizada("Create [ComprasOrder].[Activo]:INTEGER,[ComprasOrder].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE ComprasOrder ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()

                ' As in the other two-column steps, this line only runs after Activo has been
                ' added to ComprasOrder in the same pass.
                psSQL = "ALTER TABLE ComprasOrder ADD NumObjetos int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            ' Logging the whole exception with ToString keeps its type, message and stack trace in
            ' the single entry, so the provider's reason for the failure can be read from the log
            ' alone.
            crearFicheroBBDDActualizada("Create [ComprasOrder].[Activo]:INTEGER,[ComprasOrder].[NumObjetos]:INTEGER" & ex.ToString)
        End Try

        ' For the archive tables this step issues an ALTER for Activo alone. The check is still on
        ' Activo, so once it exists the step is skipped.
        Try
            ' The archive copy of Visitas is checked on its own, separately from Visitas. The live
            ' table and its archive can end up with different columns when only one of the two
            ' steps succeeds.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "Visitas_archivo", "Activo") Then
                crearFicheroBBDDActualizada("Create [Visitas_archivo].[Activo]:INTEGER,[Visitas_archivo].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE Visitas_archivo ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                ' On success Visitas_archivo has Activo, and the re-check block further down skips
                ' it from then on.
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [Visitas_archivo].[Activo]:INTEGER,[Visitas_archivo].[NumObjetos]:INTEGER" & ex.ToString)
        End Try

        Try
            ' The same single-statement pattern applies to the VentasLineFact archive. Only the
            ' archive table's own Activo column decides whether this step runs.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact_archivo", "Activo") Then
                crearFicheroBBDDActualizada("Create [VentasLineFact_archivo].[Activo]:INTEGER,[VentasLineFact_archivo].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE VentasLineFact_archivo ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasLineFact_archivo].[Activo]:INTEGER,[VentasLineFact_archivo].[NumObjetos]:INTEGER" & ex.ToString)
        End Try

        Try
            ' ComprasOrder_archivo follows the same pattern. Together with the two steps above,
            ' the three archive tables each receive Activo through their own independent check.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "ComprasOrder_archivo", "Activo") Then
                crearFicheroBBDDActualizada("Create [ComprasOrder_archivo].[Activo]:INTEGER,[ComprasOrder_archivo].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE ComprasOrder_archivo ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [ComprasOrder_archivo].[Activo]:INTEGER,[ComprasOrder_archivo].[NumObjetos]:INTEGER" & ex.ToString)
        End Try

        ' NUMERIC, YESNO and CURRENCY are Access (Jet/ACE) type names. They reach the OLE DB
        ' provider exactly as written here.
        Try
            ' DtoEsp is added to the invoice header table. The name checked and the name added are
            ' the same, so once this ALTER succeeds the step becomes a no-op on every later pass.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasFactura", "DtoEsp") Then
                crearFicheroBBDDActualizada("Create [VentasFactura].[DtoEsp]:NUMERIC")
                ' The parentheses around the string only group the expression. The SQL text sent
                ' is exactly the literal inside them.
                psSQL = ("ALTER TABLE VentasFactura ADD DtoEsp NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                ' A failure here leaves VentasFactura without DtoEsp. The second pass further down
                ' checks the same column again and retries the same statement before the method
                ' returns.
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            ' The failure line names only the one column this step handles, so a single-column
            ' failure is easy to match to its step.
            crearFicheroBBDDActualizada("Create [VentasFactura].[DtoEsp]:NUMERIC" & ex.ToString)
        End Try

        Try
            ' PrecioMin and DtoEsp on Tarifa_Metacrilatos are checked and added in separate steps.
            ' One can succeed while the other fails, and each failure is logged on its own.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "Tarifa_Metacrilatos", "PrecioMin") Then
                crearFicheroBBDDActualizada("Create [Tarifa_Metacrilatos].[PrecioMin]:NUMERIC")
                ' PrecioMin is gated on its own name, so it is added whether or not DtoEsp already
                ' exists on Tarifa_Metacrilatos.
                psSQL = ("ALTER TABLE Tarifa_Metacrilatos ADD PrecioMin NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [Tarifa_Metacrilatos].[PrecioMin]:NUMERIC" & ex.ToString)
        End Try

        Try
            ' Because this step checks DtoEsp rather than PrecioMin, a run where PrecioMin already
            ' existed still adds DtoEsp here when it is missing.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "Tarifa_Metacrilatos", "DtoEsp") Then
                crearFicheroBBDDActualizada("Create [Tarifa_Metacrilatos].[DtoEsp]:NUMERIC")
                psSQL = ("ALTER TABLE Tarifa_Metacrilatos ADD DtoEsp NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [Tarifa_Metacrilatos].[DtoEsp]:NUMERIC" & ex.ToString)
        End Try

        Try
            ' VentasFact_archivo receives DtoEsp as NUMERIC, the same type used on VentasFactura.
            ' When both steps succeed, the header table and its archive copy agree on this column.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasFact_archivo", "DtoEsp") Then
                crearFicheroBBDDActualizada("Create [VentasFact_archivo].[DtoEsp]:NUMERIC")
                psSQL = ("ALTER TABLE VentasFact_archivo ADD DtoEsp NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasFact_archivo].[DtoEsp]:NUMERIC" & ex.ToString)
        End Try

        Try
            ' Total is added to LineDtoEspMetacril_Factura here and to its archive table in the
            ' next step. The two checks are independent, so either table can gain the column
            ' without the other.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "LineDtoEspMetacril_Factura", "Total") Then
                crearFicheroBBDDActualizada("Create [LineDtoEspMetacril_Factura].[Total]:NUMERIC")
                psSQL = ("ALTER TABLE LineDtoEspMetacril_Factura ADD Total NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [LineDtoEspMetacril_Factura].[Total]:NUMERIC" & ex.ToString)
        End Try

        Try
            ' This step is the archive counterpart of the step above and uses the same NUMERIC
            ' type, so data moved between the two tables keeps a matching column.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "LineDtoEspMetacril_Factura_archivo", "Total") Then
                crearFicheroBBDDActualizada("Create [LineDtoEspMetacril_Factura_archivo].[Total]:NUMERIC")
                psSQL = ("ALTER TABLE LineDtoEspMetacril_Factura_archivo ADD Total NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [LineDtoEspMetacril_Factura_archivo].[Total]:NUMERIC" & ex.ToString)
        End Try

        Try
            ' LineasDtoEsp_Factura is a different table from LineDtoEspMetacril_Factura. Each gets
            ' its own NUMERIC Total through its own check.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "LineasDtoEsp_Factura", "Total") Then

                crearFicheroBBDDActualizada("Create [LineasDtoEsp_Factura].[Total]:NUMERIC")
                psSQL = ("ALTER TABLE LineasDtoEsp_Factura ADD Total NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [LineasDtoEsp_Factura].[Total]:NUMERIC" & ex.ToString)
        End Try

        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact", "DtoEsp") Then

                ' The column name matches VentasFactura.DtoEsp, but on the line tables it is
                ' created as a yes/no flag rather than a number. Code reading DtoEsp must expect a
                ' different type depending on the table.
                crearFicheroBBDDActualizada("Create [VentasLineFact].[DtoEsp]:YESNO")
                ' YESNO is the Access Boolean type. Values in this column read back through OLE DB
                ' as True or False, not as an amount.
                psSQL = ("ALTER TABLE VentasLineFact ADD DtoEsp YESNO")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasLineFact].[DtoEsp]:YESNO" & ex.ToString)
        End Try

        Try
            ' The archive line table gets DtoEsp as YESNO too, so the live and archive line tables
            ' agree on this column's type while differing from the header tables.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact_archivo", "DtoEsp") Then
                crearFicheroBBDDActualizada("Create [VentasLineFact_archivo].[DtoEsp]:YESNO")
                psSQL = ("ALTER TABLE VentasLineFact_archivo ADD DtoEsp YESNO")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasLineFact_archivo].[DtoEsp]:YESNO" & ex.ToString)
        End Try

        Try
            ' The check is on DtoEspecial, not DtoEsp. Running the DtoEsp step above has no
            ' bearing on whether this one runs.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasFactura", "DtoEspecial") Then
                ' DtoEspecial is a CURRENCY column, separate from the NUMERIC DtoEsp added to the
                ' same table above. Both can exist side by side.
                crearFicheroBBDDActualizada("Create [VentasFactura].[DtoEspecial]:CURRENCY")
                ' CURRENCY is the Access fixed-point money type, which is distinct from the
                ' NUMERIC type used for DtoEsp on the same table.
                psSQL = ("ALTER TABLE VentasFactura ADD DtoEspecial CURRENCY")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasFactura].[DtoEspecial]:CURRENCY" & ex.ToString)
        End Try

        Try
            ' The archive header table gets DtoEspecial as CURRENCY as well, matching
            ' VentasFactura when both steps succeed.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasFact_archivo", "DtoEspecial") Then
                crearFicheroBBDDActualizada("Create [VentasFact_archivo].[DtoEspecial]:CURRENCY")
                psSQL = ("ALTER TABLE VentasFact_archivo ADD DtoEspecial CURRENCY")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasFact_archivo].[DtoEspecial]:CURRENCY" & ex.ToString)
        End Try

        ' The steps from here repeat checks made above. When an earlier step added the column, the
        ' check finds it and the step does nothing. Only a step whose earlier attempt left the
        ' column missing runs its ALTER again.
        Try
            ' Worked case: the first Visitas step added Activo, so the check finds the column, Not
            ' turns the result to False, and this block writes no log line and runs no SQL.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "Visitas", "Activo") Then

                crearFicheroBBDDActualizada("Create [Visitas].[Activo]:INTEGER,[Visitas].[NumObjetos]:INTEGER")
                ' Only Activo is attempted in this block. A Visitas table that reaches this point
                ' without Activo gets Activo here but not NumObjetos.
                psSQL = "ALTER TABLE Visitas ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                ' Success here means a second failure is avoided on this call. The table still
                ' lacks NumObjetos, and no later block in this method adds it.
                CurrentCommand.ExecuteNonQuery()
            End If

        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [Visitas].[Activo]:INTEGER,[Visitas].[NumObjetos]:INTEGER" & ex.ToString)
        End Try

        Try
            ' VentasLineFact repeats the same retry: the block runs its single ALTER only when the
            ' first two-column step left Activo missing.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact", "Activo") Then

                crearFicheroBBDDActualizada("Create [VentasLineFact].[Activo]:INTEGER,[VentasLineFact].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE VentasLineFact ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasLineFact].[Activo]:INTEGER,[VentasLineFact].[NumObjetos]:INTEGER" & ex.ToString)
        End Try


        Try
            ' This is the same retry for ComprasOrder. As above, it adds Activo alone.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "ComprasOrder", "Activo") Then

                crearFicheroBBDDActualizada("Create [ComprasOrder].[Activo]:INTEGER,[ComprasOrder].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE ComprasOrder ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [ComprasOrder].[Activo]:INTEGER,[ComprasOrder].[NumObjetos]:INTEGER" & ex.ToString)
        End Try


        Try
            ' The archive retries match the first archive steps exactly, because those also added
            ' Activo only.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "Visitas_archivo", "Activo") Then

                crearFicheroBBDDActualizada("Create [Visitas_archivo].[Activo]:INTEGER,[Visitas_archivo].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE Visitas_archivo ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [Visitas_archivo].[Activo]:INTEGER,[Visitas_archivo].[NumObjetos]:INTEGER" & ex.ToString)
        End Try


        Try
            ' The check and statement are identical to the first VentasLineFact_archivo step. They
            ' act only if that step's ALTER failed.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact_archivo", "Activo") Then

                crearFicheroBBDDActualizada("Create [VentasLineFact_archivo].[Activo]:INTEGER,[VentasLineFact_archivo].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE VentasLineFact_archivo ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasLineFact_archivo].[Activo]:INTEGER,[VentasLineFact_archivo].[NumObjetos]:INTEGER" & ex.ToString)
        End Try

        Try
            ' This is the last Activo retry. After it, every table handled in this method has had
            ' up to two attempts at Activo in one call.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "ComprasOrder_archivo", "Activo") Then

                crearFicheroBBDDActualizada("Create [ComprasOrder_archivo].[Activo]:INTEGER,[ComprasOrder_archivo].[NumObjetos]:INTEGER")
                psSQL = "ALTER TABLE ComprasOrder_archivo ADD Activo int"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If

        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [ComprasOrder_archivo].[Activo]:INTEGER,[ComprasOrder_archivo].[NumObjetos]:INTEGER" & ex.ToString)
        End Try


        ' No column check guards this step, so it is logged on every call and its statement runs
        ' every time. Whatever it does, success or a logged exception, happens again on each run.
        Try
            ' The same text is used for the intent line, the command and the failure line, so all
            ' three match exactly in the log.
            crearFicheroBBDDActualizada("Alter Table VentasFactura Change DtoEspecial DtoEspecial Currency;")
            CurrentCommand = cnLanneRix.CreateCommand
            CurrentCommand.CommandText = "Alter Table VentasFactura Change DtoEspecial DtoEspecial Currency;"
            If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
            ' The statement is sent even on a database where every earlier step was skipped. It
            ' runs after both DtoEspecial add steps, so on a database where those succeeded the
            ' column is already present when it runs.
            CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception

            ' Because this step has no guard, its failure line, if it fails, appears in the log on
            ' every call to the method.
            crearFicheroBBDDActualizada("Alter Table VentasFactura Change DtoEspecial DtoEspecial Currency;" & ex.ToString)
        End Try


        ' This is a second pass over the NUMERIC, YESNO and CURRENCY columns added above. As with
        ' the repeated steps before it, a step acts only where the column is still missing.
        Try

            ' This second pass gives each NUMERIC, YESNO and CURRENCY column a second attempt
            ' within one call. A column that failed to be added in the first pass is tried once
            ' more here.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasFactura", "DtoEsp") Then

                crearFicheroBBDDActualizada("Create [VentasFactura].[DtoEsp]:NUMERIC")
                psSQL = ("ALTER TABLE VentasFactura ADD DtoEsp NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()

            End If

        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasFactura].[DtoEsp]:NUMERIC" & ex.ToString)
        End Try

        Try
            ' The retry for PrecioMin is gated exactly as before, so it is a no-op when the first
            ' attempt succeeded.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "Tarifa_Metacrilatos", "PrecioMin") Then
                crearFicheroBBDDActualizada("Create [Tarifa_Metacrilatos].[PrecioMin]:NUMERIC")
                psSQL = ("ALTER TABLE Tarifa_Metacrilatos ADD PrecioMin NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [Tarifa_Metacrilatos].[PrecioMin]:NUMERIC" & ex.ToString)
        End Try

        Try
            ' Tarifa_Metacrilatos DtoEsp gets its second attempt independently of PrecioMin's.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "Tarifa_Metacrilatos", "DtoEsp") Then
                crearFicheroBBDDActualizada("Create [Tarifa_Metacrilatos].[DtoEsp]:NUMERIC")
                psSQL = ("ALTER TABLE Tarifa_Metacrilatos ADD DtoEsp NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [Tarifa_Metacrilatos].[DtoEsp]:NUMERIC" & ex.ToString)
        End Try

        Try

            ' The archive header DtoEsp is retried on the same terms as the live header table.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasFact_archivo", "DtoEsp") Then
                crearFicheroBBDDActualizada("Create [VentasFact_archivo].[DtoEsp]:NUMERIC")
                psSQL = ("ALTER TABLE VentasFact_archivo ADD DtoEsp NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If

        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasFact_archivo].[DtoEsp]:NUMERIC" & ex.ToString)
        End Try


        Try
            ' The first of the three Total retries, each still guarded by its own table's check.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "LineDtoEspMetacril_Factura", "Total") Then
                crearFicheroBBDDActualizada("Create [LineDtoEspMetacril_Factura].[Total]:NUMERIC")
                psSQL = ("ALTER TABLE LineDtoEspMetacril_Factura ADD Total NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [LineDtoEspMetacril_Factura].[Total]:NUMERIC" & ex.ToString)
        End Try

        Try
            ' The archive Total retry runs its ALTER only if the archive table still lacks the
            ' column.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "LineDtoEspMetacril_Factura_archivo", "Total") Then
                crearFicheroBBDDActualizada("Create [LineDtoEspMetacril_Factura_archivo].[Total]:NUMERIC")
                psSQL = ("ALTER TABLE LineDtoEspMetacril_Factura_archivo ADD Total NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [LineDtoEspMetacril_Factura_archivo].[Total]:NUMERIC" & ex.ToString)
        End Try


        Try

            ' Total on LineasDtoEsp_Factura gets its second attempt here.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "LineasDtoEsp_Factura", "Total") Then

                crearFicheroBBDDActualizada("Create [LineasDtoEsp_Factura].[Total]:NUMERIC")
                psSQL = ("ALTER TABLE LineasDtoEsp_Factura ADD Total NUMERIC")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()

            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [LineasDtoEsp_Factura].[Total]:NUMERIC" & ex.ToString)
        End Try

        Try

            ' The YESNO DtoEsp retry on the line table uses the same type as the first attempt, so
            ' both passes agree on the column's type.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact", "DtoEsp") Then

                crearFicheroBBDDActualizada("Create [VentasLineFact].[DtoEsp]:YESNO")
                psSQL = ("ALTER TABLE VentasLineFact ADD DtoEsp YESNO")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()

            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasLineFact].[DtoEsp]:YESNO" & ex.ToString)
        End Try

        Try
            ' The archive line table's YESNO retry mirrors the step above.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact_archivo", "DtoEsp") Then
                crearFicheroBBDDActualizada("Create [VentasLineFact_archivo].[DtoEsp]:YESNO")
                psSQL = ("ALTER TABLE VentasLineFact_archivo ADD DtoEsp YESNO")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasLineFact_archivo].[DtoEsp]:YESNO" & ex.ToString)
        End Try

        Try

            ' The DtoEspecial retry on VentasFactura comes after the unguarded Change statement.
            ' If the column was still missing then, that statement ran against a table without it,
            ' and the column is added only at this point.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasFactura", "DtoEspecial") Then

                crearFicheroBBDDActualizada("Create [VentasFactura].[DtoEspecial]:CURRENCY")
                psSQL = ("ALTER TABLE VentasFactura ADD DtoEspecial CURRENCY")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()

            End If

        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasFactura].[DtoEspecial]:CURRENCY" & ex.ToString)
        End Try

        Try
            ' The last add retry is the CURRENCY column on the archive header table.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasFact_archivo", "DtoEspecial") Then
                crearFicheroBBDDActualizada("Create [VentasFact_archivo].[DtoEspecial]:CURRENCY")
                psSQL = ("ALTER TABLE VentasFact_archivo ADD DtoEspecial CURRENCY")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Create [VentasFact_archivo].[DtoEspecial]:CURRENCY" & ex.ToString)
        End Try

        ' Drop steps follow the add steps' order of work: log the intended change, then execute,
        ' then log again with the exception text if the statement throws.
        Try
            ' Unlike the add steps, this check is not negated. The DROP runs only while
            ' PrecioNETOCD is still present on the archive line table, so once the column is gone
            ' the step writes nothing and runs nothing.
            If DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact_archivo", "PrecioNETOCD") Then
                crearFicheroBBDDActualizada("Alter Table VentasLineFact_archivo Drop Column PrecioNETOCD;")
                ' DROP COLUMN removes the column together with any data stored in it. On success,
                ' later calls skip this step because the check no longer finds the column.
                psSQL = ("ALTER TABLE VentasLineFact_archivo DROP COLUMN PrecioNETOCD")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                ' As with the adds, only the absence of an exception marks the drop as done. No
                ' count or confirmation is read back.
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            ' A failed drop leaves the column in place, so the same check passes on the next call
            ' and the drop is attempted and logged again.
            crearFicheroBBDDActualizada("Alter Table VentasLineFact_archivo Drop Column PrecioNETOCD;" & ex.ToString)
        End Try

        ' Each of the following drops sits in its own Try, so an exception while dropping one
        ' column still lets the next drop be attempted.
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact", "PorcCD") Then
                crearFicheroBBDDActualizada("Alter Table VentasLineFact_archivo Drop Column PorcCD;")
                psSQL = ("ALTER TABLE VentasLineFact_archivo DROP COLUMN PorcCD")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Alter Table VentasLineFact_archivo Drop Column PorcCD;" & ex.ToString)
        End Try

        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact", "TotalNETOCD") Then
                crearFicheroBBDDActualizada("Alter Table VentasLineFact_archivo Drop Column TotalNETOCD;")
                psSQL = ("ALTER TABLE VentasLineFact_archivo DROP COLUMN TotalNETOCD")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Alter Table VentasLineFact_archivo Drop Column TotalNETOCD;" & ex.ToString)
        End Try

        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "VentasLineFact", "ImporteCD") Then
                crearFicheroBBDDActualizada("Alter Table VentasLineFact_archivo Drop Column ImporteCD;")
                psSQL = ("ALTER TABLE VentasLineFact_archivo DROP COLUMN ImporteCD")
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

            crearFicheroBBDDActualizada("Alter Table VentasLineFact_archivo Drop Column ImporteCD;" & ex.ToString)
        End Try


        ' This is the last step. A failure here is logged like the others, and the method then
        ' returns normally.
        Try
            ' ColGraf_Visita is checked under the same name it is added with, so after one
            ' successful run this step is skipped on every later call.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, "Visitas", "ColGraf_Visita") Then
                crearFicheroBBDDActualizada("Alter Table Visitas With name='ColGraf_Visita' As numeric;")
                ' The trailing semicolon is part of the text passed to the provider, which sends
                ' the statement as written.
                psSQL = "Alter Table Visitas Add ColGraf_Visita Numeric;"
                CurrentCommand = cnLanneRix.CreateCommand
                CurrentCommand.CommandText = psSQL

                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                ' This is the final statement in the method. Whether it succeeds or not, control
                ' falls through to End Sub, and cnLanneRix stays in whatever state the last open
                ' left it.
                CurrentCommand.ExecuteNonQuery()
            End If

        Catch ex As Exception
            crearFicheroBBDDActualizada("Alter Table Visitas With name='ColGraf_Visita' As numeric;" & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
