' Runs one-time schema and data migrations against an OLE DB database, one shared private routine
' per check. Each routine tests whether a table or column exists (or whether rows are present) and
' acts only when the test says the change is missing. It records a progress line and any caught
' exception through crearFicheroBBDDActualizada. Several routines hand their command to the next
' one through SharedState.CurrentCommand. UpgradeDatabase2 also runs work on the shared
' SharedState.gg_cnLanneRix connection rather than only on the connection it is given.
Imports System.Data.OleDb
Imports App.Text

Namespace DataLayer
Partial Public Class DL_ComprobarBBDD_pre

  ''' <summary>
  ''' Runs only when the column check fails, so a database that already has the column is left
  ''' untouched. It runs one schema statement on cn, then one statement on the shared connection,
  ''' then six passes over query results. Three passes write one statement per row from two of its
  ''' values. The other three passes look up a scalar per row and then either update the row with it
  ''' or insert a new record. Nothing is wrapped in a transaction, so after an exception the
  ''' statements that already ran stay applied and the later passes are skipped.
  ''' </summary>
  Private Shared Sub UpgradeDatabase2(ByVal cn As OleDbConnection)
    Dim lcm As OleDbCommand
    Dim lds As DataSet
    Dim sSQL As String = LookupTables3.Ⴍ(741581135)
    Dim lda As OleDbDataAdapter
    Dim loValor As Object
    Dim vlId As Integer

    Try
      If Not DL_UtilBBDD.comprobarColumnasBBDD(cn, SymbolTable.Ⴍ(741581007), Lookup.Delimiters.Ⴍ(741581005)) Then
        crearFicheroBBDDActualizada(SymbolTable.Ⴍ(741581005))

        sSQL = SymbolTable.Ⴍ(741581002)

        SharedState.CurrentCommand = cn.CreateCommand
        SharedState.CurrentCommand.CommandText = sSQL
        ' The connection may arrive closed; opening it here lets the first statement run without
        ' the caller opening it first.
        If cn.State = ConnectionState.Closed Then cn.Open()
        SharedState.CurrentCommand.ExecuteNonQuery()

        ' This command is bound to the shared connection, not to cn, and is reused by every pass
        ' below. That shared connection must already be open, or the first execute throws and the
        ' exception lands in the outer Catch.
        lcm = SharedState.gg_cnLanneRix.CreateCommand

        lcm.CommandText = Lookup.DelimiterTable.Ⴍ(741581002)
        lcm.ExecuteNonQuery()

        lds = New DataSet
        lda = New OleDbDataAdapter(LookupTables.Ⴍ(741580999), SharedState.gg_cnLanneRix)
        lda.Fill(lds, Lexicon.Ⴍ(741581090))

        For Each lro As DataRow In lds.Tables(Lookup.LookupTables.cbq(741581242)).Rows
          ' Each row yields one statement made of fixed text with two of its column values placed
          ' in it, with no quoting added.
          lcm.CommandText = LookupTables3.Ⴍ(741581005) & lro(SymbolTable.Ⴍ(741581000)) & Lookup.Delimiters.Ⴍ(741581001) & lro(Lexicon.Ⴍ(741581004))
          lcm.ExecuteNonQuery()
        Next

        lds = New DataSet
        lda = New OleDbDataAdapter(TextTables.Ⴍ(741580852), SharedState.gg_cnLanneRix)
        lda.Fill(lds, Lookup.DelimiterTable.Ⴍ(741580999))

        For Each lro As DataRow In lds.Tables(LookupTables3.Ⴍ(741580998)).Rows
          lcm.CommandText = Lookup.Delimiters.Ⴍ(741580997) & lro(LookupTables2.Ⴍ(741580997)) & Lexicon.Ⴍ(741581101)
          ' ExecuteScalar returns Nothing when the lookup finds no row and DBNull when it finds a
          ' null value; IsNumeric is False for both, so either case takes the insert branch.
          loValor = lcm.ExecuteScalar()
          ' Worked example: if the lookup returns 5, the row is updated with 5 and its key value.
          ' If the lookup returns nothing, a new id is taken from getMaxID, a record is inserted
          ' with that id and two row values, and a second statement ties the id to the row.
          If IsNumeric(loValor) Then
            lcm.CommandText = Lookup.Delimiters.Ⴍ(741580994) & loValor & Lexicon.Ⴍ(741581002) & lro(LookupTables.Ⴍ(741581020))
            lcm.ExecuteNonQuery()
          Else
            ' The id comes from DL_General.getMaxID on the shared connection and is read again for
            ' every row. The insert must run before the next row's call, so each row gets its own
            ' id.
            vlId = DL_General.getMaxID(Lookup.DelimiterTable.Ⴍ(741580995), Tables.Ⴍ(741581110), SharedState.gg_cnLanneRix)
            lcm.CommandText = LookupTables.Ⴍ(741581021) & vlId & Lookup.DelimiterTable.Ⴍ(741580992) & lro(TextTables.Ⴍ(741581006)) & LookupTables3.Ⴍ(741580995) & lro(Lookup.Delimiters.Ⴍ(741580864)) & SymbolTable.Ⴍ(741581263)
            lcm.ExecuteNonQuery()
            ' This second statement must follow the insert, because it uses the vlId that the
            ' insert has just stored.
            lcm.CommandText = TextTables.Ⴍ(741581007) & vlId & Lookup.Delimiters.Ⴍ(741581001) & lro(Lexicon.Ⴍ(741580836))
            lcm.ExecuteNonQuery()
          End If
        Next

        lds = New DataSet
        lda = New OleDbDataAdapter(Tables.Ⴍ(741581030), SharedState.gg_cnLanneRix)
        lda.Fill(lds, LookupTables.Ⴍ(741581019))

        ' Same look-up-or-insert pattern as the earlier pass, applied to a different result set
        ' and with different statement pieces.
        For Each lro As DataRow In lds.Tables(Lookup.DelimiterTable.Ⴍ(741580999)).Rows
          lcm.CommandText = TextTables.Ⴍ(741581001) & lro(Lookup.Delimiters.Ⴍ(741581023)) & SymbolTable.Ⴍ(741581127)
          loValor = lcm.ExecuteScalar()
          If IsNumeric(loValor) Then
            lcm.CommandText = TextTables.Ⴍ(741580998) & loValor & SymbolTable.Ⴍ(741580994) & lro(LookupTables2.Ⴍ(741580993))
            lcm.ExecuteNonQuery()
          Else
            vlId = DL_General.getMaxID(LookupTables.Ⴍ(741581015), Lookup.LookupTables.cbq(741581159), SharedState.gg_cnLanneRix)
            lcm.CommandText = LookupTables2.Ⴍ(741581023) & vlId & LookupTables.Ⴍ(741581010) & lro(Tables.Ⴍ(741581026)) & Lookup.DelimiterTable.Ⴍ(741581021) & lro(TextTables.Ⴍ(741580866)) & LookupTables3.Ⴍ(741581298)
            lcm.ExecuteNonQuery()
            lcm.CommandText = Tables.Ⴍ(741581025) & vlId & TextTables.Ⴍ(741580997) & lro(SymbolTable.Ⴍ(741581167))
            lcm.ExecuteNonQuery()
          End If
        Next

        lda = New OleDbDataAdapter(TextTables.Ⴍ(741580995), SharedState.gg_cnLanneRix)
        ' This adapter fills into the dataset left from the previous pass, and the loop reads only
        ' the table named below.
        lda.Fill(lds, Lookup.DelimiterTable.Ⴍ(741581014))

        For Each lro As DataRow In lds.Tables(LookupTables3.Ⴍ(741581019)).Rows
          lcm.CommandText = LookupTables2.Ⴍ(741581017) & lro(LookupTables.Ⴍ(741581038)) & Lookup.LookupTables.cbq(741581019) & lro(Lookup.DelimiterTable.Ⴍ(741581013))
          lcm.ExecuteNonQuery()
        Next

        lds = New DataSet
        lda = New OleDbDataAdapter(Lexicon.Ⴍ(741581022), SharedState.gg_cnLanneRix)
        lda.Fill(lds, Lookup.Delimiters.Ⴍ(741581012))

        ' Third look-up-or-insert pass; the update and insert branches follow the same order and
        ' rules as the first one.
        For Each lro As DataRow In lds.Tables(LookupTables2.Ⴍ(741581015)).Rows
          lcm.CommandText = Lookup.LookupTables.cbq(741581017) & lro(Tables.Ⴍ(741581026)) & Lookup.DelimiterTable.Ⴍ(741581145)
          loValor = lcm.ExecuteScalar()
          If IsNumeric(loValor) Then
            lcm.CommandText = Lookup.LookupTables.cbq(741581015) & loValor & Lookup.DelimiterTable.Ⴍ(741581010) & lro(TextTables.Ⴍ(741581159))
            lcm.ExecuteNonQuery()
          Else
            vlId = DL_General.getMaxID(Lookup.Delimiters.Ⴍ(741581013), SymbolTable.Ⴍ(741581146), SharedState.gg_cnLanneRix)
            lcm.CommandText = TextTables.Ⴍ(741581022) & vlId & Lookup.Delimiters.Ⴍ(741581010) & lro(Lexicon.Ⴍ(741581018)) & LookupTables2.Ⴍ(741581038) & lro(Lookup.LookupTables.cbq(741581010)) & LookupTables.Ⴍ(741581034)
            lcm.ExecuteNonQuery()
            lcm.CommandText = Lexicon.Ⴍ(741581019) & vlId & Lookup.LookupTables.cbq(741581019) & lro(Lookup.DelimiterTable.Ⴍ(741581037))
            lcm.ExecuteNonQuery()
          End If
        Next

        lda = New OleDbDataAdapter(Lookup.LookupTables.cbq(741581011), SharedState.gg_cnLanneRix)
        lda.Fill(lds, LookupTables2.Ⴍ(741581037))

        For Each lro As DataRow In lds.Tables(LookupTables.Ⴍ(741581035)).Rows
          lcm.CommandText = TextTables.Ⴍ(741581023) & lro(Lookup.Delimiters.Ⴍ(741581038)) & SymbolTable.Ⴍ(741580994) & lro(LookupTables2.Ⴍ(741581032))
          lcm.ExecuteNonQuery()
        Next

        lds = New DataSet
        lda = New OleDbDataAdapter(LookupTables3.Ⴍ(741581038), SharedState.gg_cnLanneRix)
        lda.Fill(lds, Tables.Ⴍ(741581045))

        ' Last look-up-or-insert pass before the routine returns.
        For Each lro As DataRow In lds.Tables(TextTables.Ⴍ(741581014)).Rows
          lcm.CommandText = SymbolTable.Ⴍ(741581020) & lro(Lexicon.Ⴍ(741581018)) & LookupTables2.Ⴍ(741581257)
          loValor = lcm.ExecuteScalar()
          If IsNumeric(loValor) Then
            lcm.CommandText = SymbolTable.Ⴍ(741581021) & loValor & LookupTables2.Ⴍ(741581029) & lro(Lookup.LookupTables.cbq(741581238))
            lcm.ExecuteNonQuery()
          Else
            vlId = DL_General.getMaxID(Tables.Ⴍ(741581043), Lookup.DelimiterTable.Ⴍ(741581154), SharedState.gg_cnLanneRix)
            lcm.CommandText = Lookup.LookupTables.cbq(741581035) & vlId & Tables.Ⴍ(741580942) & lro(LookupTables3.Ⴍ(741580861)) & TextTables.Ⴍ(741581011) & lro(SymbolTable.Ⴍ(741581010)) & Lookup.Delimiters.Ⴍ(741581184)
            lcm.ExecuteNonQuery()
            lcm.CommandText = LookupTables3.Ⴍ(741581031) & vlId & SymbolTable.Ⴍ(741580994) & lro(LookupTables2.Ⴍ(741580993))
            lcm.ExecuteNonQuery()
          End If
        Next
      End If

    Catch ex As Exception
      ' Any failure is logged with the full exception text and swallowed, so the caller goes on as
      ' if the upgrade had finished.
      crearFicheroBBDDActualizada(SymbolTable.Ⴍ(741581008) & ex.ToString)
    End Try

  End Sub

  ''' <summary>
  ''' Creates a table if it is missing. If the table exists, it adds a missing column instead and
  ''' may then run a follow-up statement.
  ''' </summary>
  Private Shared Sub EnsureTableAndColumns(ByVal cn As OleDbConnection)
    Dim sSQL As String = Lookup.LookupTables.cbq(741581125)

    Try
      Dim tabla As String = SymbolTable.Ⴍ(741581004)
      If Not DL_UtilBBDD.comprobarTablasBBDD(cn, tabla) Then
        crearFicheroBBDDActualizada(Lookup.Delimiters.Ⴍ(741581002))

        ' The create statement is built by placing the table name between two fixed pieces of
        ' text.
        sSQL = Lookup.Delimiters.Ⴍ(741581003) & tabla & Tables.Ⴍ(741581008)

        SharedState.CurrentCommand = cn.CreateCommand
        SharedState.CurrentCommand.CommandText = sSQL
        If cn.State = ConnectionState.Closed Then cn.Open()
        SharedState.CurrentCommand.ExecuteNonQuery()

      Else
        ' Reached only when the table already exists; a missing column means an older schema that
        ' needs this statement.
        If Not DL_UtilBBDD.comprobarColumnasBBDD(cn, Lookup.DelimiterTable.Ⴍ(741581102), Tables.Ⴍ(741581009)) Then
          crearFicheroBBDDActualizada(Lookup.DelimiterTable.Ⴍ(741581000))

          sSQL = Lookup.DelimiterTable.Ⴍ(741581001)

          SharedState.CurrentCommand = cn.CreateCommand
          SharedState.CurrentCommand.CommandText = sSQL
          If cn.State = ConnectionState.Closed Then cn.Open()
          SharedState.CurrentCommand.ExecuteNonQuery()

          ' The inner Try keeps a failure in the follow-up step from being reported under the
          ' outer message; it is logged with its own text instead.
          Try
            ' Unlike the check above, this runs its statement only when the named column is
            ' present.
            If DL_UtilBBDD.comprobarColumnasBBDD(cn, Tables.Ⴍ(741581100), Lookup.DelimiterTable.Ⴍ(741580874)) Then
              crearFicheroBBDDActualizada(TextTables.Ⴍ(741580855))

              SharedState.CurrentCommand = cn.CreateCommand
              SharedState.CurrentCommand.CommandText = Lookup.LookupTables.cbq(741581003)
              If cn.State = ConnectionState.Closed Then cn.Open()
              SharedState.CurrentCommand.ExecuteNonQuery()

            End If
          Catch ex As Exception
            crearFicheroBBDDActualizada(LookupTables.Ⴍ(741580995) & ex.ToString())
          End Try

        End If
      End If

    Catch ex As Exception
      crearFicheroBBDDActualizada(Lookup.DelimiterTable.Ⴍ(741580998) & ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Writes the program's version into the database when the stored version differs from it. It
  ''' logs an entry line first.
  ''' </summary>
  Private Shared Sub SyncStoredVersion(ByVal cn As OleDbConnection)
    Dim loQuery As OleDbCommand
    Dim lsVersionPrograma As String = Lookup.Delimiters.Ⴍ(741581135)
    Dim vsVersion As String = Tables.Ⴍ(741581146)

    Try
      crearFicheroBBDDActualizada(Lexicon.Ⴍ(741580849))

      ' lsVersionPrograma holds the program version string.
      lsVersionPrograma = My.Resources.gs_VERSION
      If cn.State = ConnectionState.Closed Then cn.Open()
      loQuery = cn.CreateCommand
      loQuery.CommandText = Lookup.DelimiterTable.Ⴍ(741581005)
      ' ToString on a Nothing result, when no row is found, throws NullReferenceException; the
      ' Catch below logs it and the stored version stays unchanged.
      vsVersion = loQuery.ExecuteScalar().ToString

      ' An empty or blank stored value is never overwritten. Example: a stored "1.0" against a
      ' resource value "1.1" compares as different and is rewritten; a stored "" is skipped.
      ' String.Compare here is case-sensitive and culture-aware.
      If vsVersion.Trim.Length > 0 AndAlso String.Compare(vsVersion, lsVersionPrograma) <> 0 Then
        ' The version text is placed between two fixed pieces of text to build the write
        ' statement.
        loQuery.CommandText = LookupTables3.Ⴍ(741581006) & lsVersionPrograma & LookupTables.Ⴍ(741580998)
        loQuery.ExecuteNonQuery()
      End If
    Catch ex As Exception
      crearFicheroBBDDActualizada(SymbolTable.Ⴍ(741581003) & ex.ToString)
    End Try

  End Sub
  ''' <summary>
  ''' Creates the named table only when comprobarTablasBBDD reports it absent; an existing table is
  ''' left as it is.
  ''' </summary>
  Private Shared Sub EnsureTableExists(ByVal cn As OleDbConnection)
    Dim sSQL As String = Lookup.DelimiterTable.Ⴍ(741581131)
    Try
      Dim tabla As String = LookupTables2.Ⴍ(741580999)
      If Not DL_UtilBBDD.comprobarTablasBBDD(cn, tabla) Then
        crearFicheroBBDDActualizada(Lexicon.Ⴍ(741581006))

        sSQL = Lexicon.Ⴍ(741580804) & tabla & LookupTables3.Ⴍ(741581004)

        SharedState.CurrentCommand = cn.CreateCommand
        SharedState.CurrentCommand.CommandText = sSQL
        If cn.State = ConnectionState.Closed Then cn.Open()
        SharedState.CurrentCommand.ExecuteNonQuery()
      End If

    Catch ex As Exception
      crearFicheroBBDDActualizada(Tables.Ⴍ(741581038) & ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Same create-if-missing pattern as EnsureTableExists, applied to a second table name and its
  ''' own statement pieces.
  ''' </summary>
  Private Shared Sub EnsureAuxTableExists(ByVal cn As OleDbConnection)
    Dim sSQL As String = Lexicon.Ⴍ(741581126)

    Try
      Dim tabla As String = LookupTables3.Ⴍ(741581007)
      If Not DL_UtilBBDD.comprobarTablasBBDD(cn, tabla) Then
        crearFicheroBBDDActualizada(TextTables.Ⴍ(741580857))

        sSQL = TextTables.Ⴍ(741580854) & tabla & Lookup.LookupTables.cbq(741581005)

        SharedState.CurrentCommand = cn.CreateCommand
        SharedState.CurrentCommand.CommandText = sSQL
        If cn.State = ConnectionState.Closed Then cn.Open()
        SharedState.CurrentCommand.ExecuteNonQuery()
      End If

    Catch ex As Exception
      crearFicheroBBDDActualizada(LookupTables2.Ⴍ(741580996) & ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Creates the table when it is missing. When it exists, it runs three count queries and inserts
  ''' a default row for each count that is 0, so running it again adds no duplicates.
  ''' </summary>
  Private Shared Sub EnsureDefaultRows(ByVal cn As OleDbConnection)
    Dim sSQL As String = TextTables.Ⴍ(741581123)
    Try
      Dim tabla As String = Lookup.LookupTables.cbq(741581002)
      If Not DL_UtilBBDD.comprobarTablasBBDD(cn, tabla) Then
        crearFicheroBBDDActualizada(LookupTables.Ⴍ(741580996))

        sSQL = LookupTables.Ⴍ(741580997) & tabla & Lookup.Delimiters.Ⴍ(741580998)

        SharedState.CurrentCommand = cn.CreateCommand
        SharedState.CurrentCommand.CommandText = sSQL
        If cn.State = ConnectionState.Closed Then cn.Open()
        SharedState.CurrentCommand.ExecuteNonQuery()
      Else
        ' This branch does not create a command. It reuses SharedState.CurrentCommand as left by
        ' an earlier routine and runs on that command's connection, so a routine that sets it must
        ' run first.
        SharedState.CurrentCommand.CommandText = Lookup.LookupTables.cbq(741581000)
        ' CInt turns the count into an Integer. A DBNull or Nothing result makes CInt throw, which
        ' goes to the Catch and skips the remaining checks.
        Dim viConta As Integer = CInt(SharedState.CurrentCommand.ExecuteScalar)
        If viConta = 0 Then
          SharedState.CurrentCommand.CommandText = LookupTables.Ⴍ(741580992)
          SharedState.CurrentCommand.ExecuteNonQuery()
        End If

        ' The second and third checks follow the same count-then-insert-if-zero pattern, each on
        ' its own pair of statements.
        SharedState.CurrentCommand.CommandText = Lookup.Delimiters.Ⴍ(741580999)
        Dim liConta As Integer = CInt(SharedState.CurrentCommand.ExecuteScalar)
        If liConta = 0 Then
          SharedState.CurrentCommand.CommandText = SymbolTable.Ⴍ(741581001)
          SharedState.CurrentCommand.ExecuteNonQuery()
        End If

        SharedState.CurrentCommand.CommandText = Lookup.DelimiterTable.Ⴍ(741580996)
        Dim liConta2 As Integer = CInt(SharedState.CurrentCommand.ExecuteScalar)
        If liConta2 = 0 Then
          SharedState.CurrentCommand.CommandText = LookupTables3.Ⴍ(741580999)
          SharedState.CurrentCommand.ExecuteNonQuery()
        End If
      End If

    Catch ex As Exception
      ' Any failure in the create branch or the count checks is logged with the exception text and
      ' not passed on to the caller.
      crearFicheroBBDDActualizada(Lookup.LookupTables.cbq(741580996) & ex.ToString)
    End Try
  End Sub


End Class
End Namespace
