' Fills the CategoryTree control with a hierarchy read from a catalogue table, and recurses for
' each row flagged as having children. crearArbol queries the table named by codigo for rows of
' the given tipo. It adds one node per row under whatever node is currently selected, and records
' a key for each added row in g_hash_entidades. Recursion works through the shared SelectedNode:
' the caller selects the new child, calls crearArbol with a value from that row as the next table
' name and tipo 1, then restores its own selection. The last row of each result set takes a
' separate path, which can append extra rows to the table before it becomes a node.
Imports DataLayer.DL_General
Imports nspaceLannerix.AppGlobals.AppData

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

    ''' <summary>
    ''' Crea el arbol de ordenacion jerarquica
    ''' </summary>
    Public Sub crearArbol(ByVal codigo As String, ByVal tipo As Integer)
        Try
            Dim nodo_raiz_sequip As TreeNode
            ' The command builder is used only to bracket-quote the table name, so a codigo with
            ' spaces or reserved words still forms a valid identifier; tipo is concatenated as a
            ' number.
            Dim cbTabla As New OleDb.OleDbCommandBuilder()
            cbTabla.QuotePrefix = "["
            cbTabla.QuoteSuffix = "]"
            Dim da As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter("select * from " & cbTabla.QuoteIdentifier(codigo) & " where tipo = " & tipo, gg_cnCatalogo)
            Dim ds = New DataSet
            da.Fill(ds, "datos")
            Dim i As Integer
            Dim ultimoNivel As String
            Dim ultimoNodo As Integer
            Dim nodo_hijo As TreeNode
            Dim saltarse As Boolean
            Dim saltarse_aux As Integer
            ' Only a call for NOMBRESEQUIPOS creates a root node, labelled from the current
            ' selections of the two list views (e.g. "Pump\P-01"). If either list has no
            ' selection, SelectedItems(0) throws, the outer handler logs it and nothing is built.
            If codigo = "NOMBRESEQUIPOS" Then
                nodo_raiz_sequip = New TreeNode
                nodo_raiz_sequip.Text = ItemsListView.SelectedItems(0).Text & "\" & DetailListView.SelectedItems(0).Text
                nodo_raiz_sequip.Tag = codigo
                nodo_raiz_sequip.ImageIndex = 1
                CategoryTree.Nodes.Add(nodo_raiz_sequip)
                _createdNode = nodo_raiz_sequip
                CategoryTree.SelectedNode = nodo_raiz_sequip
            End If


            ' Marks where this call starts attaching nodes; each nested call overwrites it with
            ' the child it was given.
            _startNode = CategoryTree.SelectedNode
            saltarse = False
            ultimoNivel = "0"
            saltarse_aux = 0
            i = 0
            ultimoNodo = 0
            ' Table lookup by name ignores case when only one table matches, so "DATOS" and
            ' "datos" reach the same table. Count is re-read on every pass, so rows appended in
            ' the last-row branch are processed by later passes.
            While i < ds.Tables("DATOS").Rows.Count
                ' Every row except the last goes through this branch, which compares it with the
                ' row that follows.
                If i + 1 <> ds.Tables("datos").Rows.Count Then
                    If ds.Tables("datos").Rows(i).Item(2) IsNot System.DBNull.Value Then
                        ' A row at this level is marked to be skipped. The flag affects only the
                        ' current row, because it is reset once the row is handled or passed over.
                        If ds.Tables("datos").Rows(i).Item("Nivel") = "Nivel_System_1_(&A)" Then
                            saltarse = True
                        End If
                    End If

                    ' When the next row is this row's child, the current row gets no node at all:
                    ' the index moves on by one and the child is handled on the next pass.
                    If ds.Tables("datos").Rows(i).Item("IDPadre") = ds.Tables("datos").Rows(i + 1).Item("ID") Then
                        saltarse = False
                        i = i + 1
                    Else
                        If Not saltarse Then
                            nodo_hijo = New TreeNode
                            Dim cadTRAD As String
                            ' The label text comes from traducir, using the "sistemas" group, the
                            ' row's first column and its Nombre, in the preferred database
                            ' language.
                            cadTRAD = traducir("sistemas", ds.Tables("datos").Rows(i).Item(0), ds.Tables("datos").Rows(i).Item("Nombre"), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                            ' Level 1 nodes show only the translated name; deeper levels are
                            ' prefixed with their level abbreviation, e.g. "SB - Bomba".
                            If ds.Tables("datos").Rows(i).Item("Nivel") = 1 Then
                                nodo_hijo.Text = cadTRAD
                            Else
                                nodo_hijo.Text = ds.Tables("datos").Rows(i).Item("SiglaNivel") & " - " & cadTRAD
                            End If

                            nodo_hijo.Name = ds.Tables("datos").Rows(i).Item("Nivel") & " - " & ds.Tables("datos").Rows(i).Item("Nombre")
                            nodo_hijo.Tag = ds.Tables("datos").Rows(i).Item("ID")
                            ' Column 4 serves both as the image index and, below, as the
                            ' has-children flag: a value of 1 selects image 1 and also triggers
                            ' recursion.
                            nodo_hijo.ImageIndex = CInt(ds.Tables("datos").Rows(i).Item(4))
                            CategoryTree.SelectedNode.Nodes.Add(nodo_hijo)

                            ' The key joins columns 1 and 2 with " [HISTO]" and the level. The
                            ' ContainsKey check stops a row seen again, for example in a repeated
                            ' subtree, from being added twice.
                            If g_hash_entidades.Count > 0 Then
                                If Not g_hash_entidades.ContainsKey(ds.Tables("datos").Rows(i).Item(1) & "_" & ds.Tables("datos").Rows(i).Item(2) & " [HISTO]" & ds.Tables("datos").Rows(i).Item("Nivel")) Then
                                    g_hash_entidades.Add(ds.Tables("datos").Rows(i).Item(1) & "_" & ds.Tables("datos").Rows(i).Item(2) & " [HISTO]" & ds.Tables("datos").Rows(i).Item("Nivel"), Nothing)
                                End If
                            Else
                                g_hash_entidades.Add(ds.Tables("datos").Rows(i).Item(1) & "_" & ds.Tables("datos").Rows(i).Item(2) & " [HISTO]" & ds.Tables("datos").Rows(i).Item("Nivel"), Nothing)
                            End If
                            If ds.Tables("datos").Rows(i).Item(4) = 1 Then
                                Dim hno = New TreeNode
                                ' The current selection is saved before the child is selected,
                                ' because the nested call attaches its rows under SelectedNode.
                                ' Errors inside the nested call are caught and logged there, so
                                ' the restore below still runs.
                                hno = CategoryTree.SelectedNode
                                CategoryTree.SelectedNode = nodo_hijo
                                ' The row's ID is passed as the table name for the next level,
                                ' always with tipo 1.
                                crearArbol(ds.Tables("datos").Rows(i).Item("ID"), 1)
                                CategoryTree.SelectedNode = hno
                            End If
                        End If
                        saltarse = False
                        i = i + 1
                    End If
                Else

                    'EXCUTAR PERTENENCIAS

                    If ds.Tables("DATOS").Rows(i).Item("IDPertenencia") IsNot System.DBNull.Value Then

                        ' For the last row, an "Activo" partial row is skipped, and an
                        ' installation row whose level text contains "System" is expanded into
                        ' extra rows.
                        If ds.Tables("datos").Rows(i).Item("Parcial") = "Activo" Then
                            saltarse = True
                        ElseIf ds.Tables("datos").Rows(i).Item("Tipo_Servicio") = "Instalación" Then
                            ultimoNivel = ds.Tables("datos").Rows(i).Item("Nivel")
                            If ultimoNivel.ToUpper.Trim.Length > 0 And ultimoNivel.Contains("System") Then
                                Dim nifectado = 1
                                ' The level text is split on "|"; the first piece is passed over
                                ' and each later piece becomes a new row. For "System A|X1 pump|X2
                                ' valve", two rows are appended, with Codigo "X1" and "X2" and
                                ' IDEquipo Equipo+2 and Equipo+3.
                                For Each nombre In ultimoNivel.Trim.Split("|")
                                    If nifectado = 1 Then
                                        nifectado = nifectado + 1
                                    Else
                                        Dim drow As DataRow = ds.Tables("datos").NewRow
                                        Try
                                            drow("IDEquipo") = ds.Tables("datos").Rows(i).Item("Equipo") + nifectado
                                            drow("IDActivoPadre") = ds.Tables("datos").Rows(i).Item("ID")
                                            ' Codigo is the text before the first space. A piece
                                            ' without a space makes Substring throw, so that piece
                                            ' adds no row and nifectado is not advanced.
                                            drow("Codigo") = nombre.Substring(0, nombre.IndexOf(" "))
                                            drow("Id_Sistema") = ds.Tables("datos").Rows(i).Item("Nombre")
                                            drow("ID_EquiposDescripcion") = ds.Tables("datos").Rows(i).Item("Tipo_Servicio")
                                            drow("NombreSubsistema") = ds.Tables("DATOS").Rows(i).Item("IDPertenencia")
                                            drow("Subsistema") = ds.Tables("datos").Rows(i).Item("Nombre")
                                            drow("Nivel") = ds.Tables("datos").Rows(i).Item("Nivel")

                                            drow("ID_ClasesEquipo") = ds.Tables("datos").Rows(i).Item("Clase_de_Equipo")
                                            drow("ID_SubSistema") = ds.Tables("datos").Rows(i).Item("NivelID")

                                            drow("ClaseEquipo") = "historico"
                                            drow("Tabla") = "historico"
                                            ' Adding to the same table raises Rows.Count, so the
                                            ' loop keeps going and later builds the appended rows
                                            ' into nodes like any other row.
                                            ds.Tables("datos").Rows.Add(drow)
                                            nifectado = nifectado + 1
                                        Catch ex As Exception
                                            Dim err_msg As String = "Error insertando un nuevo Equipo de tipo: "
                                        End Try

                                    End If
                                Next

                            End If


                        End If
                    End If


                    If Not saltarse Then
                        Dim nodo_hijo_otro = New TreeNode
                        ' On this path, Name and Tag come from columns 1 and 0 and from
                        ' IDPertenencia, not from Nivel and ID.
                        nodo_hijo_otro.Name = ds.Tables("datos").Rows(i).Item(1) & " [HISTO] " & ds.Tables("datos").Rows(i).Item(0)
                        Dim cadTrad As String = traducir("sistemas", ds.Tables("datos").Rows(i).Item(2), ds.Tables("datos").Rows(i).Item(1), gg_cnCatalogo, gg_idiomaBBDDPreferencias)

                        nodo_hijo_otro.Text = ds.Tables("datos").Rows(i).Item(1) & " - " & cadTrad
                        ' When column 2 equals 1, the node shows only the translation; otherwise
                        ' column 1 and the translation are joined by a space. Either way, this
                        ' replaces the text set just above.
                        If ds.Tables("datos").Rows(i).Item(2) = 1 Then
                            nodo_hijo_otro.Text = cadTrad
                        Else
                            nodo_hijo_otro.Text = ds.Tables("datos").Rows(i).Item(1) & " " & cadTrad
                        End If
                        nodo_hijo_otro.Tag = ds.Tables("datos").Rows(i).Item("IDPertenencia")
                        nodo_hijo_otro.ImageIndex = CInt(ds.Tables("datos").Rows(i).Item(4))
                        CategoryTree.SelectedNode.Nodes.Add(nodo_hijo_otro)
                        ' When the collection already has entries, the key uses " - " and
                        ' Tipo_Servicio. When it is empty, the key joins column 1, column 2 and
                        ' column 1 again with underscores, so the same row can produce two
                        ' different keys.
                        If g_hash_entidades.Count > 0 Then
                            If Not g_hash_entidades.ContainsKey(ds.Tables("datos").Rows(i).Item(1) & "_" & ds.Tables("datos").Rows(i).Item(2) & " - " & ds.Tables("Datos").Rows(i).Item("Tipo_Servicio")) Then
                                g_hash_entidades.Add(ds.Tables("datos").Rows(i).Item(1) & "_" & ds.Tables("datos").Rows(i).Item(2) & " - " & ds.Tables("Datos").Rows(i).Item("Tipo_Servicio"), Nothing)
                            End If

                        Else
                            g_hash_entidades.Add(ds.Tables("datos").Rows(i).Item(1) & "_" & ds.Tables("datos").Rows(i).Item(2) & "_" & ds.Tables("DATOS").Rows(i).Item(1), Nothing)

                        End If
                        If ds.Tables("DATOS").Rows(i).Item(4) = 1 Then
                            Dim hno = New TreeNode
                            hno = CategoryTree.SelectedNode
                            CategoryTree.SelectedNode = nodo_hijo_otro
                            ' Here the next table name comes from IDPadre, not from ID.
                            crearArbol(ds.Tables("datos").Rows(i).Item("IDPadre"), 1)
                            CategoryTree.SelectedNode = hno
                        End If

                    End If
                    saltarse = False
                    i = i + 1
                End If

            End While

        Catch ex As Exception
            ' Any failure ends this call's build but keeps the nodes already added. It is written
            ' to the log with the failing method's name and the full exception text.
            escribirFicheroLog("frmCatalogosSimple.crearArbol - " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
