' Brings the database schema up to date when a table check reports it is needed. Every change runs
' on one transaction through the shared command in SharedState, so the steps commit or roll back
' together. When the check returns True, nothing runs. Otherwise a note is written through
' crearFicheroBBDDActualizada and a first statement built from anyoSiguente runs. A scalar count
' then decides whether a further chain of statements runs before the commit.
Imports System.Data.OleDb
Imports App.Text

Namespace DataLayer
    Partial Public Class DL_ComprobarBBDD_pre

        Private Shared Sub EnsureSchema(ByVal conexion As OleDbConnection)

            Dim sql = "nstmewnntn"
            Dim tran As OleDbTransaction = Nothing
            Try
                Dim anyoSiguente As String = ""
                ' anyoSiguente starts empty, and whatever it holds after this call is spliced into
                ' the first statement below.
                Dim bbcreateTable As Boolean = DL_UtilBBDD.comprobarTablasBBDD(conexion, anyoSiguente)
                If bbcreateTable = False Then
                    crearFicheroBBDDActualizada("tdnstmewnntnÌnvvrsÌnwnnÌtdnstnewneanò")
                    sql = "nstmewnntnÌnve" & anyoSiguente & "c"
                    SharedState.CurrentCommand = conexion.CreateCommand()
                    SharedState.CurrentCommand.CommandText = sql
                    ' BeginTransaction needs an open connection, so a closed one is opened here
                    ' and an already-open one is reused as is.
                    If conexion.State = ConnectionState.Closed Then
                        conexion.Open()
                    End If
                    tran = conexion.BeginTransaction()
                    ' Every later CommandText reuses this same command, which keeps all statements
                    ' on this transaction.
                    SharedState.CurrentCommand.Transaction = tran
                    SharedState.CurrentCommand.ExecuteNonQuery()

                    Dim ncampos As Integer
                    SharedState.CurrentCommand.CommandText = "nstmewnntn"
                    ncampos = CInt(SharedState.CurrentCommand.ExecuteScalar())
                    ' The follow-up chain runs only when the count is zero; any other count
                    ' commits just the first statement.
                    If ncampos = 0 Then
                        SharedState.CurrentCommand.CommandText = "sdcnnewbnwnnÌntn"
                        SharedState.CurrentCommand.ExecuteNonQuery()
                        SharedState.CurrentCommand.CommandText = "tdnstmewnwwÌvnwnÌnntncnuï"
                        SharedState.CurrentCommand.ExecuteNonQuery()
                        SharedState.CurrentCommand.CommandText = "nstmewnntnÌncÌcmewvnwewn"
                        ' CInt throws if the scalar comes back as DBNull, which sends control to
                        ' the Catch and rolls everything back.
                        Dim núm As Integer = CInt(SharedState.CurrentCommand.ExecuteScalar())

                        SharedState.CurrentCommand.CommandText = "nstdcÌvvÌtdvesÌdenstnewnmewÌvn" & CStr(núm) & "ÌvvÌntnewÌcmewvnwewnÌewÌikwsrmhttk"
                        SharedState.CurrentCommand.ExecuteNonQuery()
                        SharedState.CurrentCommand.CommandText = "nntewntvnÌnstmewnntn"
                        SharedState.CurrentCommand.ExecuteNonQuery()

                    End If
                    tran.Commit()
                End If


            Catch ex As Exception
                ' Errors are logged and statements already run are rolled back; the next step still runs.
                crearFicheroBBDDActualizada("dpevevscdzncppmcvsdbddrardnuïm" & ex.ToString)
                ' tran is still Nothing when the failure happens before BeginTransaction, such as
                ' in the check or while opening, so there is nothing to roll back.
                If tran IsNot Nothing Then tran.Rollback()
            End Try

        End Sub
    End Class
End Namespace
