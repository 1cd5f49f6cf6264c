' Brings an existing OLE DB database schema up to date through a series of independent guarded
' steps. Each step asks DL_UtilBBDD whether a table or column check passes, writes an entry
' through crearFicheroBBDDActualizada, and then runs one or two non-query statements. Every step
' replaces the shared AppData.CurrentCommand and opens the connection only if it is closed; none
' of these methods closes it. Each step has its own Try, so a failure is logged with ex.ToString
' and the following steps still run.
Imports System.Data.OleDb
Imports AppGlobals
Imports AppStrings

Namespace DataLayer
Partial Public Class DL_ComprobarBBDD_pre

    ''' <summary>
    ''' Runs eight column steps in a fixed order. Each step runs its statement only when
    ''' comprobarColumnasBBDD returns False for its pair of arguments. Once a column exists, a
    ''' repeat call finds the check True and skips that step.
    ''' </summary>
    Private Shared Sub AddMissingColumns2(ByVal objConexion As OleDbConnection)
        ' This starting value is replaced inside any step whose check fails. If every check
        ' passes, no statement is run.
        Dim strConsulta As String = TitleTexts.GetString(741581151)
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, PromptTexts.GetString(741580902), MiscTexts.GetString(741580913)) Then
                crearFicheroBBDDActualizada(SqlTexts.GetString(741580815))
                strConsulta = SqlTexts.GetString(741580812)

                ' The command is created fresh on objConexion for each step and stored in the
                ' shared AppData.CurrentCommand. Any other code reading that field sees the most
                ' recent statement.
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                ' The connection is opened lazily, just before execution, so the check above is
                ' called while the connection may still be closed. Once opened, it stays open for
                ' all later steps.
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            ' The exception is swallowed after logging, so one bad step never aborts the remaining
            ' column steps.
            crearFicheroBBDDActualizada(PromptTexts.GetString(741580830) + ex.ToString)
        End Try
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, CaptionTexts.GetString(741580883), QueryTexts.GetString(741581178)) Then
                crearFicheroBBDDActualizada(ConfigTexts.GetString(741580826))
                strConsulta = ConfigTexts.GetString(741580827)

                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(CaptionTexts.GetString(741580917) + ex.ToString)
        End Try
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, LabelTexts.GetString(741580885), TitleTexts.GetString(741580808)) Then
                crearFicheroBBDDActualizada(MiscTexts.GetString(741580809))
                strConsulta = MiscTexts.GetString(741580806)
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(LabelTexts.GetString(741580815) + ex.ToString)
        End Try
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, SqlTexts.GetString(741580809), ErrorTexts.GetString(741580817)) Then
                crearFicheroBBDDActualizada(QueryTexts.GetString(741580811))
                strConsulta = QueryTexts.GetString(741580808)
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(LabelTexts.GetString(741580812) + ex.ToString)
        End Try
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, LabelTexts.GetString(741580885), TitleTexts.GetString(741580806)) Then
                crearFicheroBBDDActualizada(MiscTexts.GetString(741580807))
                strConsulta = MiscTexts.GetString(741580804)
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(CaptionTexts.GetString(741580814) + ex.ToString)
        End Try
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, CaptionTexts.GetString(741580883), QueryTexts.GetString(741580809)) Then
                crearFicheroBBDDActualizada(ConfigTexts.GetString(741580825))
                strConsulta = ConfigTexts.GetString(741580822)
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(PromptTexts.GetString(741580827) + ex.ToString)
        End Try
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, PromptTexts.GetString(741580902), MiscTexts.GetString(741580805)) Then
                crearFicheroBBDDActualizada(SqlTexts.GetString(741580806))
                strConsulta = SqlTexts.GetString(741580807)
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(MessageTexts.GetString(741580915) + ex.ToString)
        End Try
        Try
            ' This is the last of the eight steps. Its catch also only logs, so the method returns
            ' normally even if every step failed.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, MessageTexts.GetString(741580912), ConfigTexts.GetString(741580820)) Then
                crearFicheroBBDDActualizada(LabelTexts.GetString(741580808))
                strConsulta = LabelTexts.GetString(741580809)
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(ErrorTexts.GetString(741580847) + ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Creates one table if it is missing, then runs three further statements on every call.
    ''' </summary>
    Private Shared Sub CreateMissingTables(ByVal objConexion As OleDbConnection)
        Dim strConsulta As String = QueryTexts.GetString(741581135)
        Try
            Dim strTabla As String = PromptTexts.GetString(741580831)
            If Not DL_UtilBBDD.comprobarTablasBBDD(objConexion, strTabla) Then
                crearFicheroBBDDActualizada(MiscTexts.GetString(741580814))
                ' The statement is built by concatenation as prefix & strTabla & suffix. The same
                ' strTabla value is used for both the check and the statement, so the two stay
                ' consistent.
                strConsulta = MiscTexts.GetString(741580815) & strTabla & MessageTexts.GetString(741580919)

                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()

                AppData.CurrentCommand = New OleDbCommand(PromptTexts.GetString(741580828), objConexion)
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(ConfigTexts.GetString(741580824) + ex.ToString)
        End Try
        Try
            If objConexion.State = ConnectionState.Closed Then objConexion.Open()
            AppData.CurrentCommand = objConexion.CreateCommand

            AppData.CurrentCommand.CommandText = MiscTexts.GetString(741580812)
            ' The command text is logged before execution, so the log shows which statement was
            ' attempted even when ExecuteNonQuery then fails.
            crearFicheroBBDDActualizada(MiscTexts.GetString(741580813) & AppData.CurrentCommand.CommandText)

            AppData.CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            crearFicheroBBDDActualizada(PromptTexts.GetString(741580810) + ex.ToString)
        End Try
        ' This step and the next follow the same unconditional pattern: open if closed, new
        ' command, log the text, execute. Each failure goes to its own catch.
        Try
            If objConexion.State = ConnectionState.Closed Then objConexion.Open()
            AppData.CurrentCommand = objConexion.CreateCommand

            AppData.CurrentCommand.CommandText = CaptionTexts.GetString(741580914)
            crearFicheroBBDDActualizada(CaptionTexts.GetString(741580915) & AppData.CurrentCommand.CommandText)

            AppData.CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            crearFicheroBBDDActualizada(MiscTexts.GetString(741580810) + ex.ToString)
        End Try
        Try
            If objConexion.State = ConnectionState.Closed Then objConexion.Open()
            AppData.CurrentCommand = objConexion.CreateCommand

            AppData.CurrentCommand.CommandText = MiscTexts.GetString(741580811)
            crearFicheroBBDDActualizada(MiscTexts.GetString(741580808) & AppData.CurrentCommand.CommandText)

            AppData.CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            crearFicheroBBDDActualizada(MessageTexts.GetString(741580917) + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs four column steps. Its first two steps use the opposite condition to the rest of the
    ''' file.
    ''' </summary>
    Friend Shared Sub ApplyColumnUpgrades(ByVal objConexion As OleDbConnection)
        Dim strConsulta As String = MiscTexts.GetString(741581125)
        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(objConexion, ErrorTexts.GetString(741580819), SqlTexts.GetString(741580811)) Then
                crearFicheroBBDDActualizada(CaptionTexts.GetString(741580912))
                strConsulta = CaptionTexts.GetString(741580913)

                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(ErrorTexts.GetString(741580816) + ex.ToString)
        End Try
        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(objConexion, MessageTexts.GetString(741580914), ConfigTexts.GetString(741580823)) Then
                crearFicheroBBDDActualizada(LabelTexts.GetString(741580810))
                strConsulta = LabelTexts.GetString(741580811)

                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(MessageTexts.GetString(741580913) + ex.ToString)
        End Try
        Try
            ' From here the usual rule applies again: the statement runs only when the check
            ' returns False.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, PromptTexts.GetString(741580825), MiscTexts.GetString(741580803)) Then
                crearFicheroBBDDActualizada(SqlTexts.GetString(741580804))
                strConsulta = SqlTexts.GetString(741580805)

                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(PromptTexts.GetString(741580822) + ex.ToString)
        End Try
        Try
            ' This is the last step. Its catch logs and returns, so callers receive no error from
            ' this method.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, CaptionTexts.GetString(741580812), QueryTexts.GetString(741580807)) Then
                crearFicheroBBDDActualizada(ConfigTexts.GetString(741580821))
                strConsulta = ConfigTexts.GetString(741580818)
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(PromptTexts.GetString(741580823) + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs two column steps. The second step executes two statements in sequence when its check
    ''' fails.
    ''' </summary>
    Friend Shared Sub ApplyColumnUpgradesWithCopy(ByVal objConexion As OleDbConnection)
        Dim strConsulta As String = ConfigTexts.GetString(741581135)
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, TitleTexts.GetString(741580807), LabelTexts.GetString(741580806)) Then
                crearFicheroBBDDActualizada(PromptTexts.GetString(741580820))
                strConsulta = PromptTexts.GetString(741580821)

                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(TitleTexts.GetString(741580804) + ex.ToString)
        End Try
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, ErrorTexts.GetString(741580844), SqlTexts.GetString(741580802)) Then
                crearFicheroBBDDActualizada(CaptionTexts.GetString(741580813))
                strConsulta = CaptionTexts.GetString(741580810)
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
                strConsulta = TitleTexts.GetString(741580802)
                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada(MessageTexts.GetString(741580812) + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Ensures one table exists and then applies three column steps. The column steps are nested
    ''' inside the table step's Try.
    ''' </summary>
    Private Shared Sub CreateTableAndColumns(ByVal objConexion As OleDbConnection)
        Dim strConsulta As String = SqlTexts.GetString(741581131)
        Try
            Dim strTabla As String = TitleTexts.GetString(741580805)
            If Not DL_UtilBBDD.comprobarTablasBBDD(objConexion, strTabla) Then
                crearFicheroBBDDActualizada(LabelTexts.GetString(741580807))
                strConsulta = LabelTexts.GetString(741580804) & strTabla & QueryTexts.GetString(741580804)

                AppData.CurrentCommand = objConexion.CreateCommand
                AppData.CurrentCommand.CommandText = strConsulta
                If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                AppData.CurrentCommand.ExecuteNonQuery()
            End If
            Try
                If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, QueryTexts.GetString(741580805), CaptionTexts.GetString(741580811)) Then
                    crearFicheroBBDDActualizada(MessageTexts.GetString(741580813))
                    strConsulta = MessageTexts.GetString(741580810)

                    AppData.CurrentCommand = objConexion.CreateCommand
                    AppData.CurrentCommand.CommandText = strConsulta
                    If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                    AppData.CurrentCommand.ExecuteNonQuery()

                    ' A second statement follows the column addition within the same step. Its
                    ' text is logged just before execution, and it runs only if the first
                    ' statement succeeded.
                    AppData.CurrentCommand = objConexion.CreateCommand
                    AppData.CurrentCommand.CommandText = MessageTexts.GetString(741580811)
                    crearFicheroBBDDActualizada(MessageTexts.GetString(741580808) & AppData.CurrentCommand.CommandText)
                    AppData.CurrentCommand.ExecuteNonQuery()
                End If
            Catch ex As Exception
                crearFicheroBBDDActualizada(ConfigTexts.GetString(741580819) + ex.ToString)
            End Try
            Try
                ' This is a single-statement step. The connection is already open if the table was
                ' created above; otherwise it is opened here.
                If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, MiscTexts.GetString(741580830), PromptTexts.GetString(741580816)) Then
                    crearFicheroBBDDActualizada(ErrorTexts.GetString(741580841))
                    strConsulta = ErrorTexts.GetString(741580838)
                    AppData.CurrentCommand = objConexion.CreateCommand
                    AppData.CurrentCommand.CommandText = strConsulta
                    If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                    AppData.CurrentCommand.ExecuteNonQuery()
                End If
            Catch ex As Exception
                crearFicheroBBDDActualizada(MiscTexts.GetString(741580831) + ex.ToString)
            End Try
            Try
                If Not DL_UtilBBDD.comprobarColumnasBBDD(objConexion, QueryTexts.GetString(741580805), CaptionTexts.GetString(741580808)) Then
                    crearFicheroBBDDActualizada(MessageTexts.GetString(741580807))
                    strConsulta = MessageTexts.GetString(741580804)
                    AppData.CurrentCommand = objConexion.CreateCommand
                    AppData.CurrentCommand.CommandText = strConsulta
                    If objConexion.State = ConnectionState.Closed Then objConexion.Open()
                    AppData.CurrentCommand.ExecuteNonQuery()
                End If
            Catch ex As Exception
                crearFicheroBBDDActualizada(MiscTexts.GetString(741580829) + ex.ToString)
            End Try
        Catch ex As Exception
            ' This catch only sees failures from the table check or creation, because each column
            ' step catches its own exceptions.
            crearFicheroBBDDActualizada(ErrorTexts.GetString(741580836) + ex.ToString)
        End Try
    End Sub

End Class
End Namespace
