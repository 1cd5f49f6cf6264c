' Builds a one-line text summary of the finishes for one budget from the V_ACABADOS view. Rows are
' read in ORDEN_ACABADOS order and walked as a small state machine. It tracks the current chapter,
' the key its text will be stored under, the pending chapter text and a flag for whether a chapter
' is open. Texts are collected in a Hashtable keyed by chapter id or phase name, copied into a
' SortedList for key order, and each entry is formatted as a segment ending in ") ". The segments
' are concatenated and returned.
Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion

    Inherits System.Windows.Forms.Form

    Public Function recuperarAcabadosResumen(ByVal p_id_presupuesto As Integer) As String 'Recupero los acabados en formato para mostrar en el resumen
        ' Any exception, such as a failed query or a null ultima_sub converted to Integer, ends in
        ' the Catch, which returns an empty string instead of a partial summary.
        Try
            Dim l_row As DataRow
            Dim l_tabla As New DataSet

            ' Because id_capitulo is also in the GROUP BY, max(id_capitulo) is computed per group,
            ' so ultima_sub equals the row's own id_capitulo. The ORDER BY fixes the sequence the
            ' loop below depends on.
            Dim l_ad As New OleDb.OleDbDataAdapter("SELECT max(id_capitulo) as ultima_sub,id_fase,fase,id_capitulo,capitulo,id_subcap,nombre_subcap,id_acabado,acabado_resumen,orden_acabados,id_tipo_presupuesto from V_ACABADOS WHERE ID_PRESUPUESTO=" & p_id_presupuesto & " group by id_fase,fase,id_capitulo,capitulo,id_subcap,nombre_subcap,id_acabado,acabado_resumen,orden_acabados,id_tipo_presupuesto ORDER BY ORDEN_ACABADOS", AppGlobals.AppData.gg_cnLanneRix)
            l_ad.Fill(l_tabla, "ACABADOS")
            ' l_last_cap is the key for the pending chapter text, l_ultima_sub the chapter being
            ' collected, l_string_fases the pending text, and l_first_sub whether a chapter opened
            ' by a type "1" row is active.
            Dim l_last_cap As String = "" 'Vacío
            Dim l_ultima_sub As Integer = -1
            Dim l_string_fases As String = "" 'Vacío
            Dim l_first_sub As Boolean = False
            ' Keys are either a chapter id (as text) or a phase name, and values are the
            ' accumulated descriptions; both kinds share one table.
            Dim l_hash_acabados As New Hashtable
            Dim l_hash_resultado As New Hashtable
            For Each l_row In l_tabla.Tables("ACABADOS").Rows 'Recorro
                ' A type "1" row opens a new chapter. The late-bound comparison also matches a
                ' numeric column holding 1.
                If l_row("id_tipo_presupuesto") = "1" Then
                    l_first_sub = True
                    l_ultima_sub = l_row("ultima_sub")
                    ' Flush the previous chapter's text. If the key already exists, the new text
                    ' is appended with " * " unless some "|"-separated part of the stored value
                    ' equals the whole new text, ignoring case and surrounding spaces.
                    If l_string_fases.Trim.Length > 0 Then
                        If Not l_hash_acabados.ContainsKey(l_last_cap) Then
                            l_hash_acabados.Add(l_last_cap, l_string_fases)
                        Else
                            Dim l_array() As String = l_hash_acabados(l_last_cap).ToString.Split("|")
                            Dim l_encontrado As Boolean = False
                            For Each l_item As String In l_array
                                If l_item.Trim.ToUpper = l_string_fases.ToString.Trim.ToUpper Then
                                    l_encontrado = True
                                    Exit For
                                End If
                            Next
                            If Not l_encontrado Then
                                l_hash_acabados(l_last_cap) &= " * " & l_string_fases
                            End If
                        End If
                        l_string_fases = "" 'Vacío
                    End If
                    l_last_cap = l_row("id_capitulo")
                End If
                If Not l_first_sub Then 'Si NO está la primera sub de la fase en el string, la meto fuera del CAPITULO
                    If Not l_hash_acabados.ContainsKey(l_row("fase")) Then
                        l_hash_acabados.Add(l_row("fase"), l_row("acabado_resumen"))
                    Else
                        Dim l_array() As String = Split(l_hash_acabados(l_row("fase")).ToString, " - ")
                        Dim l_encontrado As Boolean = False
                        For Each l_item As String In l_array
                            If l_item.Trim.ToUpper = l_row("acabado_resumen").ToString.Trim.ToUpper Then
                                l_encontrado = True
                                Exit For
                            End If
                        Next
                        If Not l_encontrado Then
                            l_hash_acabados(l_row("fase")) &= " - " & l_row("acabado_resumen")
                        End If
                    End If
                Else 'Si SÍ está, la meto dentro
                    ' Since l_ultima_sub comes from the type "1" row itself, that row lands here
                    ' and starts the text with its nombre_subcap. Later rows of the same chapter
                    ' add " | " plus their acabado_resumen, e.g. "SALON | Suelo#Roble |
                    ' Pared#Blanco".
                    If l_row("id_capitulo") = l_ultima_sub Then
                        If l_string_fases.Trim.Length = 0 Then
                            l_string_fases &= l_row("nombre_subcap")
                        Else
                            l_string_fases &= " | " & l_row("acabado_resumen")
                        End If
                    Else
                        If l_row("id_tipo_presupuesto") = "1" Then
                            l_ultima_sub = l_row("ultima_sub")
                            l_first_sub = True
                            If l_string_fases.Trim.Length > 0 Then
                                If Not l_hash_acabados.ContainsKey(l_last_cap) Then
                                    l_hash_acabados.Add(l_last_cap, l_string_fases)
                                Else
                                    Dim l_array() As String = l_hash_acabados(l_last_cap).ToString.Split("|")
                                    Dim l_encontrado As Boolean = False
                                    For Each l_item As String In l_array
                                        If l_item.Trim.ToUpper = l_string_fases.ToString.Trim.ToUpper Then
                                            l_encontrado = True
                                            Exit For
                                        End If
                                    Next
                                    If Not l_encontrado Then
                                        l_hash_acabados(l_last_cap) &= " * " & l_string_fases
                                    End If
                                End If
                                l_string_fases = "" 'Vacío
                            End If
                            l_last_cap = l_row("id_capitulo")
                        Else
                            ' A row of another chapter that is not type "1" closes chapter mode.
                            ' It is filed under its phase, starting with nombre_subcap and then
                            ' adding " , " acabado_resumen; repeats are checked against the " , "
                            ' parts.
                            l_first_sub = False
                            If Not l_hash_acabados.ContainsKey(l_row("fase")) Then
                                l_hash_acabados.Add(l_row("fase"), l_row("nombre_subcap"))
                            Else
                                Dim l_array() As String = Split(l_hash_acabados(l_row("fase")).ToString, " , ")
                                Dim l_encontrado As Boolean = False
                                For Each l_item As String In l_array
                                    If l_item.Trim.ToUpper = l_row("acabado_resumen").ToString.Trim.ToUpper Then
                                        l_encontrado = True
                                        Exit For
                                    End If
                                Next
                                If Not l_encontrado Then
                                    l_hash_acabados(l_row("fase")) &= " , " & l_row("acabado_resumen")
                                End If
                            End If
                        End If
                    End If

                End If
            Next

            ' Pending chapter text is otherwise only written when the next chapter opens, so the
            ' last chapter is flushed here.
            If l_string_fases.Trim.Length > 0 Then
                If Not l_hash_acabados.ContainsKey(l_last_cap) Then
                    l_hash_acabados.Add(l_last_cap, l_string_fases)
                Else
                    Dim l_array() As String = l_hash_acabados(l_last_cap).ToString.Split("|")
                    Dim l_encontrado As Boolean = False
                    For Each l_item As String In l_array
                        If l_item.Trim.ToUpper = l_string_fases.ToString.Trim.ToUpper Then
                            l_encontrado = True
                            Exit For
                        End If
                    Next
                    If Not l_encontrado Then
                        l_hash_acabados(l_last_cap) &= " * " & l_string_fases
                    End If
                End If
            End If

            ' Copying into a SortedList makes the output follow ascending key order; Hashtable
            ' enumeration order is unspecified.
            Dim l_sl As New SortedList
            Dim l_de As IDictionaryEnumerator = l_hash_acabados.GetEnumerator()
            While l_de.MoveNext()
                Dim l_dea As DictionaryEntry = l_de.Current
                l_sl.Add(l_dea.Key, l_dea.Value)
            End While
            Dim l_final As String = ""
            Dim l_de_final As IDictionaryEnumerator = l_sl.GetEnumerator()
            While l_de_final.MoveNext()
                Dim l_dea As DictionaryEntry = l_de_final.Current
                ' Values holding "|" are chapter texts from the collection loop. Their key,
                ' proper-cased, becomes the heading.
                If l_dea.Value.ToString.Contains("|") Then
                    Dim l_string_final As String = StrConv(l_dea.Key.ToString, vbProperCase)
                    Dim l_string_final_final As String = "" 'Vacío
                    Dim l_hash_capitulos = New Hashtable
                    ' Each "|" piece is split on "#", where part 0 is a group name and the
                    ' remaining parts are joined with " - ". Pieces without "#", such as the
                    ' leading nombre_subcap, are dropped. Ignoring spaces, "Suelo#Roble" and
                    ' "Suelo#Parquet#Mate" give group Suelo = "Roble , Parquet - Mate".
                    For Each l_clave As String In l_dea.Value.ToString.Split("|")
                        Dim l_array() As String = l_clave.Split("#")
                        Dim l_cadena As String
                        Dim l_i As Integer = 0
                        If l_array.Length <> 1 Then
                            l_cadena = "" 'Vacío
                            For l_i = 1 To l_array.Length - 1
                                If l_cadena.Trim.Length = 0 Then
                                    l_cadena &= l_array(l_i)
                                Else
                                    l_cadena &= " - " & l_array(l_i)
                                End If
                            Next
                            If Not l_hash_capitulos.ContainsKey(l_array(0)) Then
                                l_hash_capitulos.Add(l_array(0), l_cadena)
                            Else
                                l_hash_capitulos(l_array(0)) &= " , " & l_cadena
                            End If
                        End If
                    Next
                    Dim l_descrip_capitulo As String
                    Dim l_first_capitulo As Boolean = True
                    ' Groups come out in Hashtable order, so their sequence within a chapter is
                    ' not fixed.
                    Dim l_de_capitulo As IDictionaryEnumerator = l_hash_capitulos.GetEnumerator()
                    While l_de_capitulo.MoveNext()
                        Dim l_dea_sub As DictionaryEntry = l_de_capitulo.Current

                        Dim l_string_final_sub As String = StrConv(CStr(l_dea_sub.Key), vbProperCase) & " "
                        ' A value with no "#" is proper-cased whole; otherwise its parts are
                        ' proper-cased and joined with " / ". Every group ends with "; ".
                        Dim l_array() As String = l_dea_sub.Value.ToString.Split("#")
                        If l_array.Length = 1 Then
                            l_descrip_capitulo = StrConv(l_array(0), vbProperCase)
                            l_string_final_sub &= l_descrip_capitulo
                        Else
                            Dim l_cadena As String = "" 'Vacío
                            For Each l_a In l_array
                                Dim l_descrip As String = StrConv(l_a, vbProperCase)
                                If l_cadena.Trim.Length = 0 Then
                                    l_cadena &= l_descrip
                                Else
                                    l_cadena &= " / " & l_descrip
                                End If
                            Next
                            l_string_final_sub &= l_cadena
                        End If
                        l_string_final_sub &= "; "
                        l_string_final_final &= l_string_final_sub
                    End While

                    ' Trim and drop one trailing period before emitting "heading DE groups) ".
                    l_string_final_final = l_string_final_final.Trim
                    If l_string_final_final.EndsWith(".") Then
                        l_string_final_final = l_string_final_final.Substring(0, l_string_final_final.Length - 1)
                    End If
                    l_final = l_final & l_string_final & " DE " & l_string_final_final & ") "

                Else
                    ' Phase entries have no "|", so the loop runs once and the value is simply
                    ' proper-cased. The "&" join applies only when a value splits into several
                    ' pieces. The segment is "heading - value) ".
                    Dim l_string_final As String = StrConv(l_dea.Key.ToString, vbProperCase)
                    Dim l_string_final_final As String = "" 'Vacío
                    For Each l_clave As String In l_dea.Value.ToString.Split("|")
                        If l_string_final_final.Trim.Length > 0 Then
                            l_string_final_final &= "&" & StrConv(l_clave, vbProperCase)
                        Else
                            l_string_final_final = StrConv(l_clave, vbProperCase)
                        End If
                    Next
                    l_final = l_final & l_string_final & " - " & l_string_final_final & ") "
                End If
            End While

            ' With no rows the tables stay empty and the result is an empty string; otherwise
            ' every segment ends with ") ".
            Return l_final

        Catch ex As Exception
            'Devuelvo Literal Vacío
            Return "" 'Vacío
        End Try
    End Function

End Class
End Namespace
