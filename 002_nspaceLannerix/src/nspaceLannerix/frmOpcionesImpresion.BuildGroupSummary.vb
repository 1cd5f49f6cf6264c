' Builds the text summaries and labels for the print options from category data, reading the
' catalog database through the shared AppGlobals.AppData.gg_cnCatalogo connection.
' BuildGroupSummary looks up each row's group description, joins the results into one summary and
' records "CodCat|Cls" entries per description in the form's _groupedEntries table.
' FormatRangeLabel turns strings of that "CodCat|Cls" shape into per-class labels and fills the
' caller's code list. BuildSelectionFilter marks which labels have matching rows in the
' Equivalente table. Each function returns an empty string if any exception occurs.
Imports System.Data.OleDb

Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For example, two rows whose Cls values map to descriptions D1 and D2, with DesCate X and Y,
    ''' give "D1, ( X + D2, ( Y". A row with no Grupo match adds "CodCat - Cls" when it comes first,
    ''' and " + CodCat, ( DesCate" otherwise.
    ''' </summary>
    Private Function BuildGroupSummary(ByVal table As DataTable, ByVal groupName As String) As String
        Try
            Dim prt As String = ""
            Dim descGrupo As String = ""
            Dim gruposVistos As New ArrayList
            ' The connection is opened only when it is closed, and it is closed again after every
            ' row has been read.
            If AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Closed Then AppGlobals.AppData.gg_cnCatalogo.Open()
            Dim cmd As OleDbCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
            For Each sd As DataRow In table.Rows
                cmd.CommandText = "SELECT DescGrupo FROM Grupo WHERE CodGrupo=?"
                ' The one command is reused for each row, so its parameters are cleared to keep
                ' exactly one positional value per query.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("?", sd("Cls"))
                ' A NULL description reads as a blank one; no Grupo row leaves Nothing.
                Dim valorGrupo As Object = cmd.ExecuteScalar
                descGrupo = If(IsDBNull(valorGrupo), "", valorGrupo)
                If descGrupo IsNot Nothing Then
                    ' gruposVistos holds the descriptions already opened in this call. Each group therefore
                    ' starts once in the summary, and later rows only add "CodCat|Cls" entries.
                    If descGrupo.ToString.Trim.Length > 0 And gruposVistos.Contains(descGrupo) = False Then
                        gruposVistos.Add(descGrupo)
                        Dim entradasGrupo As New ArrayList
                        ' The existing list is copied into a new ArrayList, and the copy replaces
                        ' the old list, so the new entry follows the earlier ones.
                        If _groupedEntries.ContainsKey(descGrupo) Then
                            For Each entradaPrevia As String In _groupedEntries.Item(descGrupo)
                                entradasGrupo.Add(entradaPrevia)
                            Next
                            entradasGrupo.Add(sd("CodCat") & "|" & sd("Cls"))
                            _groupedEntries.Item(descGrupo) = entradasGrupo
                        Else
                            entradasGrupo.Add(sd("CodCat") & "|" & sd("Cls"))
                            _groupedEntries.Add(descGrupo, entradasGrupo)
                        End If
                        If prt.Trim.Length = 0 Then
                            prt &= descGrupo & ", ( " & sd("DesCate")
                        Else
                            prt &= " + " & descGrupo & ", ( " & sd("DesCate")
                        End If
                    Else
                        ' A blank description opened no group above, so it may have no list yet.
                        Dim entradasGrupo As New ArrayList
                        If _groupedEntries.ContainsKey(descGrupo) Then
                            For Each entradaPrevia As String In _groupedEntries.Item(descGrupo)
                                entradasGrupo.Add(entradaPrevia)
                            Next
                        End If
                        entradasGrupo.Add(sd("CodCat") & "|" & sd("Cls"))
                        _groupedEntries.Item(descGrupo) = entradasGrupo
                    End If
                Else
                    If prt.Trim.Length = 0 Then
                        prt &= sd("CodCat") & " - " & sd("Cls")
                    Else
                        prt &= " + " & sd("CodCat") & ", ( " & sd("DesCate")
                    End If
                End If
            Next
            AppGlobals.AppData.gg_cnCatalogo.Close()
            ' When the summary equals groupName and entries exist, the entries of every other key
            ' are gathered first and groupName's own entries follow. The combined list is stored
            ' under groupName. Only the last other key the enumeration reaches is removed.
            If groupName = prt And _groupedEntries.Count > 0 Then
                Dim entradasUnidas As New ArrayList
                Dim grpsAeliminar As String = ""
                For Each grupo As DictionaryEntry In _groupedEntries
                    If grupo.Key <> groupName Then
                        For Each item As String In _groupedEntries.Item(grupo.Key)
                            entradasUnidas.Add(item)
                        Next
                        grpsAeliminar = grupo.Key
                    End If
                Next
                If grpsAeliminar.Trim.Length > 0 Then _groupedEntries.Remove(grpsAeliminar)
                If _groupedEntries.ContainsKey(groupName) Then
                    For Each entrada As String In _groupedEntries.Item(groupName)
                        entradasUnidas.Add(entrada)
                    Next
                    _groupedEntries.Item(groupName) = entradasUnidas
                Else
                    _groupedEntries.Add(groupName, entradasUnidas)
                End If
            Else
                ' Nothing is merged here. Only the last key other than groupName that the
                ' enumeration reaches is removed, and groupName's list stays as it was.
                Dim grpsAeliminar As String = ""
                For Each grupo As DictionaryEntry In _groupedEntries
                    If grupo.Key <> groupName Then
                        grpsAeliminar = grupo.Key
                    End If
                Next
                If grpsAeliminar.Trim.Length > 0 Then _groupedEntries.Remove(grpsAeliminar)
            End If
            Return prt
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns one label per Cls built from its codes, and appends every unique entry's code to
    ''' codes.
    ''' </summary>
    Private Function FormatRangeLabel(ByVal entries As ArrayList, ByRef codes As ArrayList) As String
        Try
            Dim prt As String = ""
            Dim entradasUnicas As New ArrayList
            Dim etiquetasPorClase As New Hashtable
            Dim etiquetas As New ArrayList
            ' Duplicates are dropped first, in first-seen order, so a repeated entry neither
            ' extends a label nor adds its code twice.
            For Each s As String In entries
                If entradasUnicas.Contains(s) = False Then entradasUnicas.Add(s)
            Next
            For Each s As String In entradasUnicas
                ' An entry without "|" makes partes(1) throw, and the whole label comes back as "".
                Dim partes() As String = s.Split("|")
                If etiquetasPorClase.Contains(partes(1)) Then
                    Dim codigo As String = partes(0)
                    Dim sino As String = ""
                    Dim numeroALforzar As String = ""
                    ' Walks back from the last character while the tail passes IsNumeric, which
                    ' keeps the longest numeric tail: "AB15" gives "15".
                    For e As Integer = codigo.Length - 1 To 0 Step -1
                        sino = codigo.Substring(e, codigo.Length - e)
                        If IsNumeric(sino) = False Then
                            Exit For
                        End If
                        numeroALforzar = sino
                    Next
                    If numeroALforzar.Trim.Length > 0 Then
                        etiquetasPorClase(partes(1)) &= ", " & numeroALforzar
                    Else
                        ' If the code has no numeric tail, this loop also stops at the last
                        ' character. numero and elPrefijo then stay empty, and "|  " is appended.
                        Dim entro As String = partes(0)
                        Dim sufijo As String = "a"
                        Dim numero As String = ""
                        Dim elPrefijo As String = ""
                        For n As Integer = entro.Length - 1 To 0 Step -1
                            sufijo = entro.Substring(n, entro.Length - n)
                            If IsNumeric(sufijo) = False Then
                                Exit For
                            End If
                            numero = sufijo
                            elPrefijo = entro.Substring(0, n)
                        Next
                        etiquetasPorClase(partes(1)) &= "| " & elPrefijo & " " & numero
                    End If
                Else
                    Dim entro As String = partes(0)
                    Dim postFijo As String = "a"
                    Dim aSumar As String = ""
                    Dim pref As String = ""
                    ' Only the last character is tested, because both branches exit. "AB12" gives
                    ' prefix "AB1" and "2", so the label is "AB1 Grp 2". "C" gives "C Grp 1". An
                    ' empty code skips the loop, and the label trims to "Grp".
                    For n As Integer = entro.Length - 1 To 0 Step -1
                        postFijo = entro.Substring(n, entro.Length - n)
                        If IsNumeric(postFijo) = True Then
                            aSumar = postFijo
                            pref = entro.Substring(0, n)
                            Exit For
                        Else
                            aSumar = 1
                            pref = entro
                            Exit For
                        End If
                    Next
                    etiquetasPorClase.Add(partes(1), (pref & " Grp " & aSumar).Trim)
                    ' etiquetas keeps each class's first label in arrival order, because the
                    ' Hashtable's own order is not defined.
                    etiquetas.Add((pref & " Grp " & aSumar).Trim)
                End If
                codes.Add(partes(0))
            Next
            ' With a single class, the result is "AB1 Grp 2, 15 -SW A," for entries "AB12|A" and
            ' "AB15|A".
            If etiquetasPorClase.Count = 1 Then
                For Each dd As DictionaryEntry In etiquetasPorClase
                    prt = dd.Value & " -SW " & dd.Key & ","
                Next
            Else
                ' For each first label, the first table entry whose full label contains it is
                ' written as "label GS class", and these are joined with " + ".
                For Each s_ As String In etiquetas
                    For Each dd As DictionaryEntry In etiquetasPorClase
                        If dd.Value.ToString.Contains(s_) Then
                            If prt.Trim.Length = 0 Then
                                prt = dd.Value & " GS " & dd.Key
                                Exit For
                            Else
                                prt &= " + " & dd.Value & " GS " & dd.Key
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If
            Return prt
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' categories(i) pairs with labels(i), so labels needs at least as many items as categories, or
    ''' the result is "".
    ''' </summary>
    Private Function BuildSelectionFilter(ByVal items As ArrayList, ByVal labels As ArrayList, ByVal categories As ArrayList) As String
        Try
            Dim prt As String = ""
            Dim index As String = "SS "
            Dim lll As New ArrayList
            Dim da As OleDbDataAdapter
            Dim ds As New DataSet
            ' Fill opens the connection itself when it is closed and leaves it closed again
            ' afterwards.
            da = New OleDbDataAdapter("SELECT * FROM Equivalente", AppGlobals.AppData.gg_cnCatalogo)
            da.Fill(ds, "Equivalente")
            For i As Integer = 0 To categories.Count - 1
                Dim foundRows() As DataRow
                ' The category is concatenated unquoted into the filter, so it is parsed as part
                ' of a DataTable expression.
                foundRows = ds.Tables("Equivalente").Select("CategorizadoSemi = " & categories.Item(i))
                If foundRows.Length > 0 Then
                    If prt.Trim.Length = 0 Then
                        prt = "<" & labels.Item(i)
                    Else
                        prt &= " < " & labels.Item(i)
                    End If
                Else
                    ' index starts as "SS " and is never blank, so every unmatched label is
                    ' appended with " y ", as in "SS  y L2".
                    If index.Trim.Length = 0 Then
                        index = labels.Item(i)
                    Else
                        index &= " y " & labels.Item(i)
                    End If
                End If
            Next
            If prt.Trim.Length > 0 Then
                prt &= ">"
            Else
                ' If no category matched, the result is "" whatever the unmatched labels were.
                Return ""
            End If
            ' With L1 matched and L2 unmatched, the result is "SS  y L2><L1>". With both matched,
            ' it is "SS ><L1 < L2>".
            If index.Trim.Length > 0 Then prt = index & ">" & prt
            Return prt
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
End Namespace
