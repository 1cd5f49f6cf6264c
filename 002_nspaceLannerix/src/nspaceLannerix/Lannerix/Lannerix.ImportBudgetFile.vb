' Imports line items from a DBF file into the budget identified by g_id_presupuesto, then rewrites
' their stored order numbers. ImportBudgetFile copies the file named by g_ficheroDBF into a folder
' under the startup path and reads it through its own OleDb connection. It keeps only the rows and
' groups not already present in the budget, which it reads over the shared connection
' gg_cnLanneRix. A blank gg_listado sends the new rows to crearDesgloses, then RebuildDecoOrder,
' then LoadBudget; any other value sends them to BuildLanneRixTable. Both methods log exceptions
' instead of raising them.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Windows.Forms
Imports App.Text


Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form

    ''' <summary>
    ''' Rewrites stored order numbers for the rows of budget g_id_presupuesto. Without tablaLineas
    ''' it numbers the rows 1, 2, 3 in query order. With tablaLineas it first gives each row the
    ''' lowest order suggested for an entity code it carries, then numbers every row densely,
    ''' placing the rows of each second query right after their row.
    ''' </summary>
    Private Sub RebuildDecoOrder(ByVal dsPresupuesto As DataSet, ByVal tablaLineas As DataTable)
        Dim ds As DataSet
        ' Exceptions are only logged, so commands already executed stay applied and the caller is
        ' not told of the failure.
        Try
            'insercion normal de partidas
            If IsNothing(tablaLineas) Then
                Dim ad As OleDb.OleDbDataAdapter
                ds = New DataSet
                ad = New OleDbDataAdapter(TextTables.GetString(741581147) & Lannerix.g_id_presupuesto & LookupTables3.GetString(741581144), SharedState.gg_cnLanneRix)
                ad.Fill(ds, Lexicon.GetString(741581164))

                ' The shared connection is opened only when closed and is left open afterwards.
                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                Dim comando As OleDb.OleDbCommand
                comando = SharedState.gg_cnLanneRix.CreateCommand
                ' Each row gets the next counter value: three rows returned in that order are
                ' written as 1, 2 and 3.
                Dim contador = 0
                For Each fila As DataRow In ds.Tables(LookupTables.GetString(741581139)).Rows
                    contador = contador + 1
                    comando.CommandText = LookupTables2.GetString(741581146) & contador & TextTables.GetString(741581142) & Lannerix.g_id_presupuesto & LookupTables3.GetString(741581142) & fila(Lookup.Delimiters.GetString(741581162))
                    Dim resultado As Integer = comando.ExecuteNonQuery
                Next
            Else
                ' lineas is the ordered list of code/order pairs to apply; enumerar remembers
                ' codes already taken, so the first occurrence of a code wins.
                Dim lineas As New ArrayList
                Dim enumerar As New ArrayList
                For Each fila As DataRow In tablaLineas.Rows
                    ' Rows that fail this equality test take the empty branch and are skipped;
                    ' rows that pass also need a non-null field.
                    If fila(Lookup.Delimiters.GetString(741581163)) <> Lookup.Delimiters.GetString(741581167) Then

                    ElseIf Not IsDBNull(fila(Lookup.Delimiters.GetString(741581160))) Then
                        ' Collects this row's codes and maps each one to the row's order value. A
                        ' multi-code field is split on '|', and the empty pieces left by leading,
                        ' trailing or doubled bars are dropped: "3|7|" yields "3" and "7", both
                        ' with the same value. Hashtable enumeration order is unspecified, so
                        ' codes from one row reach lineas in no fixed order.
                        Dim entidades As New Hashtable
                        If fila(LookupTables.GetString(741581166)).ToString.Contains(Lookup.LookupTables.GetString(741581138)) Then
                            For Each entidad As String In fila(TextTables.GetString(741581138)).ToString.Split("|"c)
                                If entidad.ToString.Length > 0 Then
                                    ' A field that repeats a code such as "5|5" keeps a single
                                    ' entry for it.
                                    entidades(entidad) = fila(LookupTables3.GetString(741581141))
                                End If
                            Next
                        Else
                            If fila(Tables.GetString(741581180)).ToString.Length > 0 Then
                                ' Add cannot collide here because the table was created empty for
                                ' this row.
                                entidades.Add(fila(TextTables.GetString(741581138)).ToString, fila(Lookup.Delimiters.GetString(741581154)))
                            End If
                        End If

                        For Each entrada As DictionaryEntry In entidades
                            ' A code already taken from an earlier row is ignored. If code 5
                            ' appears first with order 2 and later with order 9, only 2 is kept.
                            If enumerar.Contains(entrada.Key) Then
                                'ya lo ha tratado, no puede el mismo entityfield aparecer múltiples veces
                            Else
                                enumerar.Add(entrada.Key)
                                Dim e As New Lannerix.LineOrder
                                e.decoentity = entrada.Key
                                e.ordenacion_lineas = entrada.Value
                                lineas.Add(e)
                            End If
                        Next
                    End If
                Next

                Dim ad As OleDb.OleDbDataAdapter
                ds = New DataSet
                ' Second pass over the budget's stored rows. Codes not already found in
                ' tablaLineas are added with a fixed looked-up value instead of a row value, after
                ' all the tablaLineas entries.
                ad = New OleDbDataAdapter(LookupTables3.GetString(741581139) & Lannerix.g_id_presupuesto & TextTables.GetString(741581139), SharedState.gg_cnLanneRix)
                ad.Fill(ds, LookupTables2.GetString(741581140))
                For Each fila As DataRow In ds.Tables(SymbolTable.GetString(741581137)).Rows
                    If Not IsDBNull(fila(LookupTables3.GetString(741581137))) Then
                        Dim entidades As New Hashtable

                        If fila(Lexicon.GetString(741581159)).ToString.Contains(LookupTables2.GetString(741581141)) Then
                            For Each entidad As String In fila(Lookup.DelimiterTable.GetString(741581137)).ToString.Split("|"c)
                                If entidad.ToString.Length > 0 Then
                                    entidades(entidad) = LookupTables.GetString(741581164)
                                End If
                            Next
                        Else
                            If fila(Lexicon.GetString(741581159)).ToString.Length > 0 Then
                                entidades.Add(fila(Lookup.LookupTables.GetString(741581164)).ToString, LookupTables.GetString(741581164))
                            End If
                        End If

                        For Each entrada As DictionaryEntry In entidades
                            If enumerar.Contains(entrada.Key) Then
                                'se ignoran las partidas que ya las ha tratado antes
                            Else
                                enumerar.Add(entrada.Key)
                                Dim l_add_partidas As New Lannerix.LineOrder
                                l_add_partidas.decoentity = entrada.Key
                                l_add_partidas.ordenacion_lineas = entrada.Value
                                lineas.Add(l_add_partidas)
                            End If
                        Next
                    End If

                Next

                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                Dim comando As OleDb.OleDbCommand
                comando = SharedState.gg_cnLanneRix.CreateCommand
                ' Each pair, taken in list order, searches the stored rows in table order for the
                ' first row carrying its code.
                For Each linea As Lannerix.LineOrder In lineas
                    For Each partida As DataRow In ds.Tables(LookupTables2.GetString(741581140)).Rows
                        ' Rows whose tested field is null cannot be matched and are skipped.
                        If IsDBNull(partida(Lookup.Delimiters.GetString(741581160))) Then
                            Continue For
                        End If
                        Dim actualizada = False

                        If partida(Lexicon.GetString(741581159)).ToString.Contains(LookupTables2.GetString(741581141)) Then
                            For Each codigo As String In partida(LookupTables.GetString(741581166)).ToString.Split("|"c)
                                ' Each non-empty piece goes through CDbl before it is compared. A
                                ' non-numeric piece throws, and the outer handler then stops all
                                ' remaining updates.
                                If codigo.ToString.Length > 0 AndAlso CDbl(codigo) = linea.decoentity Then
                                    ' A stored 0 means no order has been set yet, so the pair's
                                    ' order is written. Otherwise the order can only be lowered: a
                                    ' stored 4 becomes 2 for a pair with order 2, and stays 4 for
                                    ' a pair with order 6. The in-memory row is updated too, so
                                    ' later pairs compare against the new value.
                                    If partida(Lookup.DelimiterTable.GetString(741581166)) = 0 Then
                                        comando.CommandText = Tables.GetString(741581177) & linea.ordenacion_lineas & LookupTables3.GetString(741581163) & Lannerix.g_id_presupuesto & TextTables.GetString(741581162) & partida(SymbolTable.GetString(741581167))
                                        Dim resultado As Integer = comando.ExecuteNonQuery
                                        partida(Lookup.LookupTables.GetString(741581160)) = linea.ordenacion_lineas
                                    ElseIf partida(LookupTables3.GetString(741581141)) > linea.ordenacion_lineas Then
                                        comando.CommandText = Lookup.LookupTables.GetString(741581161) & linea.ordenacion_lineas & Lookup.DelimiterTable.GetString(741581165) & Lannerix.g_id_presupuesto & Tables.GetString(741581174) & partida(LookupTables3.GetString(741581160))
                                        Dim resultado As Integer = comando.ExecuteNonQuery
                                        partida(Lexicon.GetString(741581182)) = linea.ordenacion_lineas
                                    End If
                                    ' A matching row ends the search even when nothing was
                                    ' written.
                                    actualizada = True
                                    Exit For
                                End If
                            Next
                        Else
                            ' In this single-code branch, the Exit For below leaves the loop over
                            ' rows directly.
                            If partida(Tables.GetString(741581180)).ToString.Length > 0 Then
                                If partida(LookupTables.GetString(741581166)) = linea.decoentity Then
                                    If partida(Lookup.LookupTables.GetString(741581160)) = 0 Then
                                        comando.CommandText = LookupTables.GetString(741581160) & linea.ordenacion_lineas & Tables.GetString(741581175) & Lannerix.g_id_presupuesto & Lookup.DelimiterTable.GetString(741581160) & partida(TextTables.GetString(741581159))
                                        Dim resultado As Integer = comando.ExecuteNonQuery
                                        partida(LookupTables2.GetString(741581162)) = linea.ordenacion_lineas
                                    ElseIf partida(Tables.GetString(741581172)) > linea.ordenacion_lineas Then
                                        comando.CommandText = LookupTables2.GetString(741581146) & linea.ordenacion_lineas & Lookup.LookupTables.GetString(741581157) & Lannerix.g_id_presupuesto & LookupTables.GetString(741581159) & partida(Tables.GetString(741581170))
                                        Dim resultado As Integer = comando.ExecuteNonQuery
                                        partida(Lookup.Delimiters.GetString(741581154)) = linea.ordenacion_lineas
                                    End If
                                    actualizada = True
                                    Exit For
                                End If
                            End If
                        End If
                        ' Leaves the loop over rows after a match in the split branch, so each
                        ' pair affects at most one row.
                        If actualizada Then
                            'ha actualizado una partida, ya ha hecho la feina necesaria, pasamos a la siguiente partida
                            Exit For
                        End If
                    Next
                Next

                ' Third pass: reloads the rows and overwrites their order with a dense sequence in
                ' the order this query returns them, replacing the values written above.
                ds = New DataSet
                ad = New OleDbDataAdapter(Lexicon.GetString(741581179) & Lannerix.g_id_presupuesto & LookupTables2.GetString(741581163), SharedState.gg_cnLanneRix)
                ad.Fill(ds, Lookup.DelimiterTable.GetString(741581159))
                Dim orden = 0

                For Each fila As DataRow In ds.Tables(Lookup.LookupTables.GetString(741581155)).Rows
                    orden = orden + 1
                    comando.CommandText = SymbolTable.GetString(741581165) & orden & Lookup.DelimiterTable.GetString(741581165) & Lannerix.g_id_presupuesto & Tables.GetString(741581174) & fila(LookupTables3.GetString(741581160))
                    Dim resultado As Integer = comando.ExecuteNonQuery

                    ' And evaluates both tests. When both fields are 0, the rows of a second query
                    ' keyed on this row are numbered right after it. For example, a row numbered 5
                    ' with two such rows gives them 6 and 7, and the next outer row gets 8.
                    If fila(Lexicon.GetString(741581176)) = 0 And fila(Tables.GetString(741581171)) = 0 Then
                        Dim dsHijas As DataSet = New DataSet()
                        ad = New OleDbDataAdapter(Lookup.Delimiters.GetString(741581176) & fila(LookupTables2.GetString(741581160)) & Lexicon.GetString(741581177), SharedState.gg_cnLanneRix)
                        ad.Fill(dsHijas, Lookup.DelimiterTable.GetString(741581159))

                        For Each filaHija As DataRow In dsHijas.Tables(Lookup.LookupTables.GetString(741581155)).Rows
                            orden = orden + 1
                            comando.CommandText = Lexicon.GetString(741581174) & orden & LookupTables3.GetString(741581163) & Lannerix.g_id_presupuesto & TextTables.GetString(741581162) & filaHija(SymbolTable.GetString(741581167))
                            resultado = comando.ExecuteNonQuery
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' The log entry carries the failing method's name and the full exception text.
            DataLayer.DL_General.escribirFicheroLog(Tables.GetString(741581138) + ex.TargetSite.Name & TextTables.GetString(741581128) & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only after the whole import has finished. Every logged failure returns False.
    ''' tablaLineas is only passed on to crearDesgloses and RebuildDecoOrder.
    ''' </summary>
    Private Function ImportBudgetFile(Optional ByVal tablaLineas As DataTable = Nothing) As Boolean
        Dim nombreficherotablaganancias As String = LookupTables.GetString(741581138)
        Try
            ' CreateDirectory returns the existing directory when it is already there.
            Dim directorio As DirectoryInfo = Directory.CreateDirectory(Windows.Forms.Application.StartupPath & SymbolTable.GetString(741581143))
            'CREAMOS EL DBF DE LAS PARTIDAS
            'BORRAMOS CUALQUIER TABLA DBF EXISTENTE
            If File.Exists(directorio.FullName & nombreficherotablaganancias) Then
                ' File.Copy without the overwrite flag throws when the target exists, so a
                ' leftover copy is deleted first.
                File.Delete(directorio.FullName & nombreficherotablaganancias)
            End If
            File.Copy(g_ficheroDBF, directorio.FullName & nombreficherotablaganancias)

            ' The connection's data source is the directory's full name without its last
            ' character. The copied file's path is that same full name with the file name
            ' appended.
            Dim xcnstr As OleDbConnection = New OleDbConnection(TextTables.GetString(741581143) & directorio.FullName.Substring(0, directorio.FullName.Length - 1))

            ' The shared adapter gg_ad holds the query on the copied file and fills ds1 below.
            SharedState.gg_ad = New System.Data.OleDb.OleDbDataAdapter(Tables.GetString(741581155) & nombreficherotablaganancias & Lexicon.GetString(741581162), xcnstr)
            '---- carga datos DBF
            Dim ds As New DataSet
            Dim ds1 As New DataSet
            Dim ds_PRESUP As New DataSet


            Dim ad As OleDb.OleDbDataAdapter
            ' The budget's current rows are loaded so the DBF rows already present in it can be
            ' left out.
            ad = New OleDbDataAdapter(LookupTables.GetString(741581137) & Lannerix.g_id_presupuesto, SharedState.gg_cnLanneRix)
            ad.Fill(ds_PRESUP, LookupTables3.GetString(741581143))

            ' The shared connection is opened here only when the budget already has rows.
            If ds_PRESUP.Tables(Tables.GetString(741581152)).Rows.Count > 0 Then
                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
            End If

            ' comentarClaveIxtelor(True) is called before the fill and comentarClaveIxtelor(False)
            ' after it, on both the success and the failure path. If the first call returns False,
            ' ds1 has no tables, so the lookup below yields Nothing and the outer handler logs and
            ' returns False.
            If DataLayer.DL_General.comentarClaveIxtelor(True) Then
                Try
                    SharedState.gg_ad.Fill(ds1, LookupTables2.GetString(741581142))

                Catch ex As Exception
                    DataLayer.DL_General.comentarClaveIxtelor(False)
                    DataLayer.DL_General.escribirFicheroLog(SymbolTable.GetString(741581121) & ex.TargetSite.Name & Lexicon.GetString(741581163) & ex.ToString)
                    Return False
                End Try
                DataLayer.DL_General.comentarClaveIxtelor(False)
            End If

            Dim filasSeleccionadas() As DataRow = ds1.Tables(Lookup.Delimiters.GetString(741581161)).Select(Lookup.Delimiters.GetString(741581158))
            ' Clone copies only the schema, so tablaNuevas starts empty and ImportRow can copy DBF
            ' rows into it.
            Dim tablaNuevas As DataTable = ds1.Tables(Lookup.LookupTables.GetString(741581139)).Clone
            For Each filaDbf As DataRow In filasSeleccionadas
                ' A selected DBF row is kept only when no budget row matches the filter built from
                ' its field.
                Dim existentes() As DataRow = ds_PRESUP.Tables(Lookup.LookupTables.GetString(741581136)).Select(Lookup.LookupTables.GetString(741581137) & filaDbf(Tables.GetString(741581182)) & Lookup.DelimiterTable.GetString(741581145))
                If existentes.Length = 0 Then
                    tablaNuevas.ImportRow(filaDbf)
                End If

            Next

            ' Group rows follow the same presence test. For a group missing from the budget, its
            ' DBF rows whose field equals the group's id are imported first and the group row
            ' last.
            Dim filasGrupo() As DataRow = ds1.Tables(Lookup.Delimiters.GetString(741581161)).Select(Lookup.Delimiters.GetString(741581156))
            For Each fila As DataRow In filasGrupo
                Dim existentes() As DataRow = ds_PRESUP.Tables(LookupTables3.GetString(741581143)).Select(LookupTables3.GetString(741581138) & fila(SymbolTable.GetString(741581138)) & Lookup.Delimiters.GetString(741581155))

                If existentes.Length <= 0 Then
                    Dim idGrupo = fila(Lookup.DelimiterTable.GetString(741581141))
                    Dim hijas() As DataRow = ds1.Tables(SymbolTable.GetString(741581136)).Select(SymbolTable.GetString(741581166) & idGrupo)
                    For Each filaHija As DataRow In hijas
                        tablaNuevas.ImportRow(filaHija)
                    Next
                    tablaNuevas.ImportRow(fila)
                End If
            Next

            ds.Tables.Add(tablaNuevas)
            ' The copy is deleted once ds1 holds its data. Any failure that returns earlier leaves
            ' the copy in place until the next import deletes it.
            If File.Exists(directorio.FullName & nombreficherotablaganancias) Then
                File.Delete(directorio.FullName & nombreficherotablaganancias)
            End If

            ' RebuildDecoOrder runs only after crearDesgloses has succeeded, and LoadBudget
            ' reloads the budget afterwards.
            If SharedState.gg_listado.Trim.Length = 0 Then
                If Not crearDesgloses(ds, tablaLineas) Then
                    Return False
                End If
                RebuildDecoOrder(ds, tablaLineas)
                Call LoadBudget(Lannerix.g_id_presupuesto, False, Nothing, Me.UserIdMissing, True)

            Else
                If Not BuildLanneRixTable(ds) Then
                    Return False
                End If
            End If

            ' g_ficheroDBF is cleared only on success. Every failure path returns before this line
            ' and leaves it set.
            nspaceLannerix.Lannerix.Lannerix.g_ficheroDBF = Nothing
            Return True

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(Lexicon.GetString(741581143) & ex.TargetSite.Name & Lookup.LookupTables.GetString(741581133) & ex.ToString)
            Return False
        End Try
    End Function

End Class
End Namespace
