' Brings an older database up to the current layout by adding one missing column to each of four
' tables when a check reports it absent. Each step runs in its own Try, so a failure is written to
' the update log with the exception text and the next step still runs. Every statement goes
' through SharedState.CurrentCommand, replacing whatever command it held. The connection is opened
' when closed and is not closed here.
Imports DataLayer
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DataLayer.DL_Lannerix
Imports DataLayer.DL_Lannerix.Gestora_SQL
Imports App.Text

Namespace DataLayer
Partial Public Class DL_ComprobarBBDD_pre

    ''' <summary>
    ''' A step is skipped when comprobarColumnasBBDD returns True, so repeating the call issues no
    ''' ALTER for columns the check already finds.
    ''' </summary>
    Private Shared Sub UpgradeDatabaseSchema2(ByVal cnLanneRix As OleDbConnection)
        Dim strSQL As String = ""

        'comprobar tabla tblConf
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, TABLE_CONF, COLUMN_GESTIONAR_PRECIOS_COMPUESTOS) Then
                ' The missing column is logged before the ALTER runs, so the log records the
                ' attempt even if the statement then throws.
                crearFicheroBBDDActualizada(TABLE_CONF & SPG & COLUMN_GESTIONAR_PRECIOS_COMPUESTOS & SPG & "No existe")
                strSQL = SQL_CREAR_COLUMNA & TABLE_CONF & " ADD COLUMN " & COLUMN_GESTIONAR_PRECIOS_COMPUESTOS & " bit"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand()
                SharedState.CurrentCommand.CommandText = strSQL
                ' The state is tested before each statement rather than once, so each step works
                ' whatever state the previous one left the connection in.
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(TABLE_CONF & SPG & COLUMN_GESTIONAR_PRECIOS_COMPUESTOS & SPG & ex.ToString)
        End Try

        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, TABLE_PARTIDAS, COLUMN_TANTOINCREMENTO) Then
                crearFicheroBBDDActualizada(TABLE_PARTIDAS & SPG & COLUMN_TANTOINCREMENTO & SPG & "No existe")
                strSQL = SQL_CREAR_COLUMNA & TABLE_PARTIDAS & " ADD COLUMN " & COLUMN_TANTOINCREMENTO & " bit"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand()
                SharedState.CurrentCommand.CommandText = strSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(TABLE_PARTIDAS & SPG & COLUMN_TANTOINCREMENTO & SPG & ex.ToString)
        End Try

        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, TABLE_COMPANIAS, COLUMN_CONDICIONESFORMULARIO) Then
                crearFicheroBBDDActualizada(TABLE_COMPANIAS & SPG & COLUMN_CONDICIONESFORMULARIO & SPG & "No existe")
                ' Unlike the two bit columns above, this one is a 255-character text field.
                strSQL = SQL_CREAR_COLUMNA & TABLE_COMPANIAS & " ADD COLUMN " & COLUMN_CONDICIONESFORMULARIO & " text(255)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand()
                SharedState.CurrentCommand.CommandText = strSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                SharedState.CurrentCommand.ExecuteNonQuery()

                ' The index is built only right after the column is added, in its own Try, so an
                ' index failure is logged under its own label and does not reach the outer
                ' handler.
                Try

                    crearFicheroBBDDActualizada("Indices de la tabla " & TABLE_COMPANIAS)
                    SharedState.CurrentCommand = cnLanneRix.CreateCommand()
                    ' The statement is completed by appending only the table name to
                    ' SQL_CREARINDICE_APUNTEID.
                    SharedState.CurrentCommand.CommandText = SQL_CREARINDICE_APUNTEID & TABLE_COMPANIAS
                    If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                    SharedState.CurrentCommand.ExecuteNonQuery()

                Catch ex As Exception
                    crearFicheroBBDDActualizada("Indices de la tabla " & TABLE_COMPANIAS & SPG & ex.ToString)
                End Try
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(TABLE_COMPANIAS & SPG & COLUMN_CONDICIONESFORMULARIO & SPG & ex.ToString)
        End Try

        Try
            ' COLUMN_TAREAS serves as the table name here, in the check, the log text and the
            ' ALTER statement alike.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cnLanneRix, COLUMN_TAREAS, COLUMN_MODIFICARDECO) Then
                crearFicheroBBDDActualizada(COLUMN_TAREAS & SPG & COLUMN_MODIFICARDECO & SPG & "No existe")
                ' This column is a 50-character text field.
                strSQL = SQL_CREAR_COLUMNA & COLUMN_TAREAS & " ADD COLUMN " & COLUMN_MODIFICARDECO & " text(50)"
                SharedState.CurrentCommand = cnLanneRix.CreateCommand()
                SharedState.CurrentCommand.CommandText = strSQL
                If cnLanneRix.State = ConnectionState.Closed Then cnLanneRix.Open()
                SharedState.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(COLUMN_TAREAS & SPG & COLUMN_MODIFICARDECO & SPG & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
