Imports System.Data.OleDb
Imports DataLayer
Imports App.Text

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

#Region "DECLARACIONES"

#End Region

#Region "VER_ARBOL"

    ''' <summary>
    ''' Builds part of CategoryTree from the rows returned for codigo and tipo. Children are always
    ''' added under CategoryTree.SelectedNode, so the caller must select the parent first unless
    ''' codigo is the root value handled below. Nested levels are loaded by calling this method
    ''' again. Any error is logged here and not passed on, so a failing nested call leaves its
    ''' parent with whatever nodes were already added.
    ''' </summary>
    Public Sub crearArbol(ByVal codigo As String, ByVal tipo As Integer)
        Try

            'Se obtiene el maestro del codigo que se pasó como parámetro si no es maestro
            Dim dr As New OleDbDataAdapter(Lookup.DelimiterTable.Ⴍ(741581777) & codigo & SymbolTable.Ⴍ(741581805) & tipo & LookupTables.Ⴍ(741581701), SharedState.gg_cnCatalogo)

            Dim ds As New DataSet
            ' The query text is built by joining codigo and tipo into the lookup strings, and all
            ' rows are loaded at once before any node is created.
            dr.Fill(ds, Tables.Ⴍ(741581755))

            'Valor predeterminado del nodo principal del arbol.
            If codigo = LookupTables3.Ⴍ(741581015) Then
                Dim node As New TreeNode
                ' The root text joins the first selected item of ItemList and of DetailList. If
                ' either list has no selection, Item(0) throws, the error is logged, and no root
                ' is added.
                node.Text = Me.ItemList.SelectedItems.Item(0).Text & TextTables.Ⴍ(741581152) & Me.DetailList.SelectedItems.Item(0).Text
                node.Tag = codigo
                ' ImageIndex 1 is the value borrarEntidad reads back as kind 1.
                node.ImageIndex = 1
                Me.CategoryTree.Nodes.Add(node)
                Me._folderNode = node
                ' Selecting the root makes it the parent for every node the loop below adds in
                ' this call.
                Me.CategoryTree.SelectedNode = node

            End If

            ' In a nested call this holds the node the caller selected, so it ends up pointing at
            ' the last level visited.
            Me._currentNode = Me.CategoryTree.SelectedNode
            ' maestro marks the current row as one that gets no node. It is cleared after each row
            ' that is handled, but not when a row is skipped as a duplicate.
            Dim maestro As Boolean = False
            Dim relCi As String = Tables.Ⴍ(741581146)
            Dim apd As Integer
            Dim apdD As Integer = 0
            Dim i As Integer = 0
            Dim rfd As Integer = 0

            'Bucle para la creación de nodos que recorre las filas de la tabla.
            While i < ds.Tables(LookupTables3.Ⴍ(741581734)).Rows.Count
                ' Every row except the last one is compared with the row after it, and the last
                ' row goes to the Else branch. For example, with 3 rows, i = 0 and 1 take this
                ' branch and i = 2 takes the other. Rows.Count is read again on every pass.
                If i + 1 <> ds.Tables(LookupTables.Ⴍ(741581698)).Rows.Count Then

                    'Condición para controlar cuando el maestro está a la izquierda
                    If ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i)(Tables.Ⴍ(741581752)) IsNot DBNull.Value Then

                        ' A match here sets maestro, so this row adds no node unless the next row
                        ' repeats its value.
                        If ds.Tables(Lookup.LookupTables.cbq(741581817)).Rows(i)(Lookup.Delimiters.Ⴍ(741581701)) = Lookup.Delimiters.Ⴍ(741581111) Then

                            maestro = True
                        End If
                    End If

                    ' When a column of row i equals a column of row i+1, row i is skipped without
                    ' a node and maestro is kept. In a run of equal rows only the last one can
                    ' become a node, and a maestro set by any earlier row in the run also
                    ' suppresses it.
                    If ds.Tables(Lexicon.Ⴍ(741581706)).Rows(i)(TextTables.Ⴍ(741581793)) = ds.Tables(Lookup.LookupTables.cbq(741581817)).Rows(i + 1)(Lexicon.Ⴍ(741581707)) Then
                        i += 1
                    Else
                        If maestro = False Then
                            'Creando el TreeNode a mostrar        
                            Dim nodeTmp As New TreeNode

                            Dim txtMostrar As String

                            ' The display text comes from DL_General.traducir, using the catalogue
                            ' connection and the language preference.
                            txtMostrar = DL_General.traducir(TextTables.Ⴍ(741581646), ds.Tables(LookupTables.Ⴍ(741581698)).Rows(i).Item(SymbolTable.Ⴍ(741581796)), ds.Tables(Tables.Ⴍ(741581755)).Rows(i).Item(LookupTables2.Ⴍ(741581779)), SharedState.gg_cnCatalogo, SharedState.gg_idiomaBBDDPreferencias)

                            ' A value of 1 shows the text on its own. Any other value puts another
                            ' column and a separator in front of it.
                            If (ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i).Item(Tables.Ⴍ(741581171)) = 1) Then
                                nodeTmp.Text = txtMostrar
                            Else
                                nodeTmp.Text = ds.Tables(Lookup.LookupTables.cbq(741581817)).Rows(i).Item(Lookup.Delimiters.Ⴍ(741580834)) & Lookup.Delimiters.Ⴍ(741581726) & txtMostrar
                            End If

                            ' borrarEntidad finds copies of an entry with Nodes.Find, which
                            ' matches on Name. This key therefore decides which nodes it removes
                            ' together.
                            nodeTmp.Name = ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i).Item(Tables.Ⴍ(741580854)) & Tables.Ⴍ(741581748) & ds.Tables(Lexicon.Ⴍ(741581706)).Rows(i).Item(TextTables.Ⴍ(741581156))

                            ' borrarEntidad reads Tag as a string and puts it into its queries.
                            nodeTmp.Tag = ds.Tables(Tables.Ⴍ(741581755)).Rows(i).Item(LookupTables2.Ⴍ(741581686))
                            ' Column 4 sets the image here, and borrarEntidad later reads that
                            ' image as the kind. The same column decides recursion further down,
                            ' where a value of 1 loads a nested level under this node.
                            nodeTmp.ImageIndex = ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i).Item(4)

                            'Añadiendo el nodo y actualizando la lista de nodos existentes
                            Me.CategoryTree.SelectedNode.Nodes.Add(nodeTmp)
                            ' g_hash_entidades is used as a set of keys with Nothing as the value.
                            ' Add throws on a duplicate, so a key is added only when ContainsKey
                            ' reports it missing, and an empty table skips the check. The tested
                            ' key and the added key come from separate expressions, so they must
                            ' build the same string.
                            If g_hash_entidades.Count > 0 Then
                                If Not g_hash_entidades.ContainsKey(ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i).Item(1) & Lexicon.Ⴍ(741581815) & ds.Tables(LookupTables3.Ⴍ(741581734)).Rows(i).Item(2) & Lookup.Delimiters.Ⴍ(741581726) & ds.Tables(Tables.Ⴍ(741581755)).Rows(i).Item(LookupTables2.Ⴍ(741581806))) Then
                                    g_hash_entidades.Add(ds.Tables(LookupTables.Ⴍ(741581698)).Rows(i).Item(1) & Lookup.DelimiterTable.Ⴍ(741581787) & ds.Tables(LookupTables2.Ⴍ(741581807)).Rows(i).Item(2) & Lookup.LookupTables.cbq(741581812) & ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i).Item(Tables.Ⴍ(741581171)), Nothing)
                                End If
                            Else
                                g_hash_entidades.Add(ds.Tables(LookupTables.Ⴍ(741581698)).Rows(i).Item(1) & Lookup.DelimiterTable.Ⴍ(741581787) & ds.Tables(LookupTables2.Ⴍ(741581807)).Rows(i).Item(2) & Lookup.LookupTables.cbq(741581812) & ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i).Item(Tables.Ⴍ(741581171)), Nothing)
                            End If


                            'Condición para control de cargas recursivas
                            If ds.Tables(TextTables.Ⴍ(741581818)).Rows(i).Item(4) = 1 Then
                                Dim nodo As New TreeNode
                                nodo = Me.CategoryTree.SelectedNode
                                ' The new node is selected so that the nested call adds its
                                ' children under it. The nested call catches its own errors, so
                                ' the selection is always put back afterwards.
                                Me.CategoryTree.SelectedNode = nodeTmp

                                ' Nested levels are always loaded with tipo 1, whatever tipo this
                                ' call received.
                                crearArbol(ds.Tables(LookupTables.Ⴍ(741581698)).Rows(i).Item(SymbolTable.Ⴍ(741581822)), 1)
                                'Devolver el valor del nodo seleccionado
                                Me.CategoryTree.SelectedNode = nodo
                            End If
                            'fin control recursivo
                        End If

                        maestro = False
                        ' A row that produced a node, or was suppressed by maestro, is finished
                        ' here. The flag is cleared so it does not affect the next row.
                        i += 1
                    End If

                Else 'Condición para controlar cuando el maestro está a la derecha
                    ' The last row has no following row to compare with. It can either be
                    ' suppressed or, for the other matching value, be expanded into extra rows
                    ' taken from a list column.
                    If ds.Tables(LookupTables2.Ⴍ(741581807)).Rows(i).Item(LookupTables3.Ⴍ(741581733)) IsNot DBNull.Value Then

                        If ds.Tables(LookupTables.Ⴍ(741581698)).Rows(i).Item(SymbolTable.Ⴍ(741581820)) = SymbolTable.Ⴍ(741581802) Then
                            maestro = True

                        ElseIf ds.Tables(Lexicon.Ⴍ(741581706)).Rows(i).Item(TextTables.Ⴍ(741581814)) = TextTables.Ⴍ(741581812) Then
                            relCi = ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i).Item(Tables.Ⴍ(741581387))

                            ' The list is split on "|" and the first piece is skipped. For
                            ' example, "a|b|c" with a base value of 10 adds rows for b with 12 and
                            ' c with 13.
                            If relCi.ToUpper.Trim.Length > 0 And relCi.Contains(SymbolTable.Ⴍ(741581282)) Then
                                apd = 1
                                For Each valor As String In relCi.Trim.Split("|"c)
                                    If apd = 1 Then
                                        apd += 1
                                    Else
                                        Dim newRow As DataRow = ds.Tables(Lookup.DelimiterTable.Ⴍ(741581805)).NewRow
                                        Try
                                            newRow(Lookup.Delimiters.Ⴍ(741581050)) = ds.Tables(Lookup.DelimiterTable.Ⴍ(741581805)).Rows(i)(Lexicon.Ⴍ(741581707)) + apd
                                            newRow(Lookup.DelimiterTable.Ⴍ(741580843)) = ds.Tables(Lexicon.Ⴍ(741581706)).Rows(i).Item(TextTables.Ⴍ(741581810))
                                            ' The stored value is the piece up to a marker. If a
                                            ' piece lacks the marker, IndexOf returns -1 and
                                            ' Substring throws. The inner Try then logs the error,
                                            ' that piece adds no row, and apd does not advance.
                                            newRow(SymbolTable.Ⴍ(741581803)) = valor.Substring(0, valor.IndexOf(SymbolTable.Ⴍ(741581814)))
                                            newRow(LookupTables2.Ⴍ(741580930)) = ds.Tables(LookupTables3.Ⴍ(741581734)).Rows(i).Item(Lookup.LookupTables.cbq(741581708))
                                            newRow(Lookup.DelimiterTable.Ⴍ(741581087)) = ds.Tables(Lexicon.Ⴍ(741581706)).Rows(i).Item(TextTables.Ⴍ(741581170))
                                            newRow(SymbolTable.Ⴍ(741581812)) = ds.Tables(Tables.Ⴍ(741581755)).Rows(i).Item(LookupTables2.Ⴍ(741581800))
                                            newRow(Lookup.LookupTables.cbq(741581706)) = ds.Tables(Lookup.Delimiters.Ⴍ(741581698)).Rows(i).Item(Lookup.DelimiterTable.Ⴍ(741581793))
                                            newRow(TextTables.Ⴍ(741581808)) = ds.Tables(LookupTables.Ⴍ(741581698)).Rows(i).Item(SymbolTable.Ⴍ(741581813))
                                            newRow(LookupTables2.Ⴍ(741581801)) = ds.Tables(LookupTables3.Ⴍ(741581734)).Rows(i).Item(Lookup.LookupTables.cbq(741581704))
                                            newRow(Lookup.DelimiterTable.Ⴍ(741581823)) = ds.Tables(Lexicon.Ⴍ(741581706)).Rows(i).Item(TextTables.Ⴍ(741581708))
                                            ' Each added row also gets two fixed values in
                                            ' addition to the fields copied from row i.
                                            newRow(SymbolTable.Ⴍ(741581811)) = Lookup.Delimiters.Ⴍ(741581135)
                                            newRow(Lexicon.Ⴍ(741581716)) = LookupTables2.Ⴍ(741581151)
                                            ' If this is the table the loop walks, the added rows
                                            ' come after row i and are reached by later passes,
                                            ' because Count is reread.
                                            ds.Tables(TextTables.Ⴍ(741581818)).Rows.Add(newRow)
                                            apd += 1
                                        Catch ex As Exception
                                            Dim sError As String = Lookup.DelimiterTable.Ⴍ(741581131)
                                            DL_General.escribirFicheroLog(sError & ex.ToString)
                                        End Try
                                    End If

                                Next
                            End If
                        End If
                    End If

                    If maestro = False Then
                        'Creando el TreeNode a mostrar        
                        Dim nodeTmp2 As New TreeNode
                        nodeTmp2.Name = ds.Tables(LookupTables.Ⴍ(741581698)).Rows(i).Item(SymbolTable.Ⴍ(741580844)) & SymbolTable.Ⴍ(741581782) & ds.Tables(Lookup.DelimiterTable.Ⴍ(741581805)).Rows(i).Item(Lexicon.Ⴍ(741581110))


                        Dim txtMostrar2 As String = DL_General.traducir(LookupTables2.Ⴍ(741581782), ds.Tables(LookupTables3.Ⴍ(741581734)).Rows(i).Item(Lookup.LookupTables.cbq(741581700)), ds.Tables(Lookup.Delimiters.Ⴍ(741581698)).Rows(i).Item(Lookup.DelimiterTable.Ⴍ(741580937)), SharedState.gg_cnCatalogo, SharedState.gg_idiomaBBDDPreferencias)
                        nodeTmp2.Text = ds.Tables(Lookup.DelimiterTable.Ⴍ(741581805)).Rows(i)(1) & LookupTables3.Ⴍ(741581720) & txtMostrar2

                        ' The same rule as for earlier rows applies: a value of 1 shows the
                        ' translated text alone, otherwise a prefix and separator come first. The
                        ' text set just above is always replaced here.
                        If ds.Tables(Lookup.DelimiterTable.Ⴍ(741581805)).Rows(i)(Lexicon.Ⴍ(741581712)) = 1 Then
                            nodeTmp2.Text = txtMostrar2
                        Else
                            nodeTmp2.Text = ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i)(1) & Lexicon.Ⴍ(741581815) & txtMostrar2
                        End If

                        nodeTmp2.Tag = ds.Tables(LookupTables2.Ⴍ(741581807)).Rows(i).Item(LookupTables3.Ⴍ(741581754))
                        nodeTmp2.ImageIndex = ds.Tables(Tables.Ⴍ(741581755)).Rows(i).Item(4)

                        'Añadiendo el nodo y actualizando la lista de nodos existentes
                        Me.CategoryTree.SelectedNode.Nodes.Add(nodeTmp2)
                        ' Same set-style guard as for earlier rows: the key is added only when
                        ' missing, or straight away when the table is empty.
                        If g_hash_entidades.Count > 0 Then
                            If Not g_hash_entidades.ContainsKey(ds.Tables(Tables.Ⴍ(741581755)).Rows(i).Item(LookupTables2.Ⴍ(741581686)) & LookupTables2.Ⴍ(741581763) & ds.Tables(TextTables.Ⴍ(741581818)).Rows(i).Item(LookupTables.Ⴍ(741580858)) & Lookup.LookupTables.cbq(741581812) & ds.Tables(SymbolTable.Ⴍ(741581800)).Rows(i).Item(Tables.Ⴍ(741581171))) _
                                            Then
                                g_hash_entidades.Add(ds.Tables(TextTables.Ⴍ(741581818)).Rows(i).Item(LookupTables.Ⴍ(741581740)) & LookupTables.Ⴍ(741581711) & ds.Tables(Lookup.Delimiters.Ⴍ(741581698)).Rows(i).Item(Lookup.DelimiterTable.Ⴍ(741581814)) & Tables.Ⴍ(741581748) & ds.Tables(Lexicon.Ⴍ(741581706)).Rows(i).Item(TextTables.Ⴍ(741581170)), Nothing)
                            End If
                        Else
                            g_hash_entidades.Add(ds.Tables(Lookup.DelimiterTable.Ⴍ(741581805)).Rows(i).Item(Lexicon.Ⴍ(741581738)) & Lexicon.Ⴍ(741581815) & ds.Tables(LookupTables3.Ⴍ(741581734)).Rows(i).Item(Lookup.LookupTables.cbq(741581724)) & LookupTables.Ⴍ(741581711) & ds.Tables(Lookup.Delimiters.Ⴍ(741581698)).Rows(i).Item(Lookup.DelimiterTable.Ⴍ(741581665)), Nothing)
                        End If

                        'Condición para control de cargas recursivas
                        If ds.Tables(LookupTables3.Ⴍ(741581734)).Rows(i).Item(4) = 1 Then
                            Dim nodoF As New TreeNode
                            nodoF = Me.CategoryTree.SelectedNode
                            ' Same pattern as above: the new node becomes the insertion point for
                            ' the nested call, and the previous selection is restored afterwards.
                            Me.CategoryTree.SelectedNode = nodeTmp2

                            crearArbol(ds.Tables(Lookup.LookupTables.cbq(741581817)).Rows(i).Item(Lookup.Delimiters.Ⴍ(741581736)), 1)
                            'Devolver el valor del nodo seleccionado
                            Me.CategoryTree.SelectedNode = nodoF
                        End If
                        'fin control recursivo                   
                    End If

                    maestro = False
                    ' This row is handled and maestro is cleared. The loop continues only if rows
                    ' were added after it.
                    i += 1
                End If
            End While

        Catch ex As Exception
            'Error al ejecutar la función
            DL_General.escribirFicheroLog(TextTables.Ⴍ(741581135) & ex.TargetSite.Name & Lookup.Delimiters.Ⴍ(741581145) & ex.ToString)
        End Try
    End Sub

#End Region


End Class


End Namespace
