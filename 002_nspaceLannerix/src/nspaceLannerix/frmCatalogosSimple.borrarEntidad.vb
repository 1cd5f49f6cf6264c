Imports System.Data.OleDb
Imports DataLayer.DL_General
Imports App.Text
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits System.Windows.Forms.Form

#Region "Boton Nuevo"
    ''' <summary>
    ''' Puts the form in create mode and centres BottomPanel on the form. For example, an 800x600
    ''' form and a 400x200 panel give a location of (200, 200). The code box gets focus so typing
    ''' can start at once.
    ''' </summary>
    Private Sub ShowCenteredPanel(sender As System.Object, e As System.EventArgs)

        _selectedMode = gc_CrearReg
        Me.EditManufacturerSummaryPanel.Visible = False
        Me.NewFolderPanel.Visible = False

        With Me.BottomPanel
            ' The halves are Double values that are converted to Integer for the Point, so an odd
            ' size such as 801 gives 400.5 - 200 = 200.5 before rounding.
            .Location = New Point((Me.Width / 2 - Me.BottomPanel.Width / 2), Height / 2 - Me.BottomPanel.Height / 2)
            .Visible = True
        End With
        Me.CodeTextBox.Focus()
    End Sub
#End Region

#Region "Boton Cancelar"
    ''' <summary>
    ''' Cancel only clears and hides the entry panel. _selectedMode keeps whatever value
    ''' ShowCenteredPanel or ValidateAndSave last set.
    ''' </summary>
    Private Sub OnCloseClick(sender As System.Object, e As System.EventArgs)
        ResetLabels()
    End Sub
#End Region

#Region "limpiarControlesPanelRegMetodo"
    ''' <summary>
    ''' Puts the entry panel back in its initial state. Image 0 of LargeImages is the default logo,
    ''' and the close icon is hidden because no chosen image remains.
    ''' </summary>
    Private Sub ResetLabels()
        Me.BottomPanel.Visible = False
        Me.CodeTextBox.Text = gc_desc
        Me.NameTextBox.Text = gc_desc
        Me.SearchTextBox.Text = gc_desc
        Me.LogoPictureBox.Image = LargeImages.Images(0)
        Me.ClosePictureBox.Visible = False
    End Sub
#End Region

#Region "arrastrar panel -MouseDown"
    ''' <summary>
    ''' Only raises the flag. The grab offset is taken on the first move event, not here, so a press
    ''' without movement changes nothing.
    ''' </summary>
    Private Sub OnPanelMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        _isDragging = True
    End Sub
#End Region

#Region "arrastrar panel -MouseUp"
    ''' <summary>
    ''' Clearing _dragStarted makes the next drag record a fresh grab offset instead of reusing the
    ''' old one.
    ''' </summary>
    Private Sub OnPanelMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        _isDragging = False
        _dragStarted = False
    End Sub
#End Region

#Region "arrastrar panel -MouseMove"
    ''' <summary>
    ''' The first move after a press stores the grab point. Each move then shifts BottomPanel by how
    ''' far the cursor is from that point. With a start of (10, 5), the panel at (100, 100) and the
    ''' mouse at (14, 7), the panel moves to (104, 102).
    ''' </summary>
    Private Sub OnPanelMouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        If _isDragging Then
            If Not _dragStarted Then
                _dragStarted = True
                _dragStartX = e.X
                _dragStartY = e.Y
            End If
            BottomPanel.Location = New Point(e.X + Me.BottomPanel.Location.X - _dragStartX, e.Y + Me.BottomPanel.Location.Y - _dragStartY)
        End If
    End Sub
#End Region

#Region "Boton Imagen Espec"
    ''' <summary>
    ''' Loads a user-chosen image into LogoPictureBox. An image taller or wider than 128 pixels goes
    ''' through AddImage(…, 100, 170, True) and is shown from the returned stream. A 200x100 image
    ''' takes that path, and a 128x128 image is shown as loaded. The Tag holds only the file name
    ''' without its folder. Failures are written to the log file, and no message is shown.
    ''' </summary>
    Private Sub OnBrowseImageClick(sender As System.Object, e As System.EventArgs)
        Dim archivoen As String = gc_desc
        Dim ginfo As System.IO.FileInfo
        Dim miHeight As Integer = 128
        Dim miWidth As Integer = 128
        Try
            Me.OpenDialog.Filter = gc_Filtros
            Dim res As DialogResult = Me.OpenDialog.ShowDialog()
            If res = Windows.Forms.DialogResult.OK Then
                archivoen = Me.OpenDialog.FileName
                ginfo = New System.IO.FileInfo(archivoen)
                Dim a_gc_bitmap1 As Image = Image.FromFile(archivoen)
                Dim imgSize As Size
                imgSize = a_gc_bitmap1.Size
                If miHeight < imgSize.Height Or miWidth < imgSize.Width Then
                    Dim imagen2 As MemoryStream
                    imagen2 = AddImage(a_gc_bitmap1, 100, 170, True)
                    Dim oImage As Image = Image.FromStream(imagen2)
                    Me.LogoPictureBox.Image = oImage
                Else
                    Me.LogoPictureBox.Image = a_gc_bitmap1
                End If
                Me.ClosePictureBox.Visible = True
                Me.LogoPictureBox.Tag = ginfo.Name
            End If
        Catch ex As Exception
            escribirFicheroLog(gc_eventoImagenEntrada & ex.TargetSite.Name & gc_descripEvento & ex.ToString)
        End Try

    End Sub
#End Region

#Region "Boton Grabar de Alta"
    ''' <summary>
    ''' Checks the entry fields in a fixed order: empty code, empty name, "·" in the code, "·" in
    ''' the name, and empty search text. The first failure warns, focuses the field and returns
    ''' before any database work. Only create mode saves, through SaveCatalogEntry with tipo 2. A
    ''' False result leaves _selectedMode unchanged, and any other completion sets it to
    ''' gc_Presentacion.
    ''' </summary>
    Private Sub ValidateAndSave()
        Dim aceptado As Boolean = True
        Dim tabla, descripcion, catalogo(), observ() As String
        Dim tipo As Integer = 2

        tabla = gc_desc
        descripcion = gc_desc
        Dim alias2 As String = gc_desc
        Dim hayimagen As Boolean = False
        Dim gc_CmdCatalogo As OleDbCommand

        Try
            ' The trimmed text is written back, so the checks and the saved values see the same
            ' text the user now sees.
            Me.CodeTextBox.Text = Me.CodeTextBox.Text.Trim
            Me.NameTextBox.Text = Me.NameTextBox.Text.Trim

            ' Splitting on "·" gives more than one part whenever the character appears. "AB·C"
            ' gives two parts and is rejected below.
            catalogo = Me.CodeTextBox.Text.Split("·"c)
            observ = Me.NameTextBox.Text.Split("·"c)

            If Me.CodeTextBox.Text.Trim.Length = 0 Then
                MessageBox.Show(gc_SinDenominacion, gc_Alarma, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                aceptado = False
                Me.CodeTextBox.Focus()
                Exit Sub

            ElseIf Me.NameTextBox.Text.Trim.Length = 0 Then
                MessageBox.Show(gc_SinDescripcion, gc_Error, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                aceptado = False
                Me.NameTextBox.Focus()
                Exit Sub

            ElseIf catalogo.Length > 1 Then
                MessageBox.Show(gc_CaracterSeparador, gc_Aviso, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                aceptado = False
                Me.CodeTextBox.SelectAll()
                Me.CodeTextBox.Focus()
                Exit Sub

            ElseIf observ.Length > 1 Then
                MessageBox.Show(gc_CaracterSeparadorDesc, gc_Error, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                aceptado = False
                Me.NameTextBox.SelectAll()
                Me.NameTextBox.Focus()
                Exit Sub

            ElseIf Me.SearchTextBox.Text.Trim.Length = 0 Then
                MessageBox.Show(gc_sinAbreviatura, gc_Aviso, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                aceptado = False
                Me.SearchTextBox.Focus()
                Exit Sub
            End If

            descripcion = Me.CodeTextBox.Text.Trim
            alias2 = Me.NameTextBox.Text.Trim

            ' The shared connection is opened only when closed, and this method leaves it open.
            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If
            gc_CmdCatalogo = gg_cnCatalogo.CreateCommand

            '################################ GRABAR DB CATALOGO #########################################
            If aceptado Then
                If _selectedMode = gc_CrearReg Then
                    If Not SaveCatalogEntry(tipo) Then
                        Exit Sub
                    End If
                ElseIf _selectedMode = gc_BuscarReg Then

                End If
            End If

            ' Reached after a successful create or in search mode, which performs no write.
            _selectedMode = gc_Presentacion


        Catch ex As Exception
            escribirFicheroLog(gc_eventoGrabarReg & ex.TargetSite.Name & gc_descripEvento & ex.ToString)
        End Try
    End Sub
#End Region

#Region "Borrar entidad"
    ''' <summary>
    ''' Deletes the entity behind the focused tree's selected node. The node's Tag is the lookup key
    ''' and its ImageIndex the entity type (1, 2 or 3). After a Yes, type 2 is refused while linked
    ''' services exist, and type 3 while records exist. Otherwise borrado removes the rows.
    ''' Condition rows and every tree node with the same key are removed afterwards. Any failure is
    ''' logged, and the tree is left as it was at that point.
    ''' </summary>
    Public Sub borrarEntidad()
        Dim codigo As Integer
        Dim gc_CmdCatalogo As OleDbCommand
        Dim campoBuscar As String
        Dim tipo As Integer
        Dim ds As New DataSet
        Dim descripcion As String = Nothing
        Dim hijos As TreeNode
        Dim nodes As TreeNode()
        Dim nod As TreeNode
        Dim clxneg As String
        Dim hayServs As Integer
        Dim dams As OleDbDataAdapter
        Dim dsms As DataSet
        Dim drms As DataRow
        Dim hayregs As Integer
        Dim padre As TreeNode
        Dim unicoHijo As Boolean

        Dim i As Integer
        Try
            If Not Me.CategoryTree.Focused Then
                Exit Sub
            End If

            If CategoryTree.SelectedNode Is Nothing Then
                Exit Sub
            End If
            nod = CategoryTree.SelectedNode

            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If

            descripcion = nod.Text
            campoBuscar = nod.Tag
            tipo = nod.ImageIndex

            gc_CmdCatalogo = gg_cnCatalogo.CreateCommand
            gc_CmdCatalogo.CommandText = gc_Select_Count & campoBuscar & gc_Mymysql & tipo
            ' The scalar from the tag-and-type query becomes codigo, the id that borrado and the
            ' later checks use.
            codigo = gc_CmdCatalogo.ExecuteScalar

            unicoHijo = True

            If CategoryTree.GetNodeCount(False) > 1 Then
                If CategoryTree.SelectedNode.Parent Is CategoryTree.Nodes.Item(1) Then
                    unicoHijo = False
                End If
            End If

            '#########################      Presentaciones       ############################################
            If tipo = 1 Then
                ' Choosing No returns before any row or node is touched.
                If MessageBox.Show(gc_FichaAsociada & descripcion & gc_BorrarPresent, gc_Atencion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    borrado(tipo, codigo)
                Else
                    Exit Sub
                End If

                '#########################      Especialidades       ############################################
            ElseIf tipo = 2 Then
                If MessageBox.Show(gc_FichaAsociada & campoBuscar & gc_Borrarespec, gc_boorrarEntidad, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    gc_CmdCatalogo.CommandText = gc_Ex & codigo
                    hayServs = gc_CmdCatalogo.ExecuteScalar

                    ' Linked services block the deletion. With more than one row, every "link"
                    ' value is listed. With one row, that row's "aka" value is shown instead.
                    If hayServs > 0 Then

                        dsms = New DataSet
                        clxneg = gc_desc
                        dams = New OleDbDataAdapter(gc_SelectSobreServs & codigo, gg_cnCatalogo)
                        dams.Fill(dsms, gc_MS)

                        If dsms.Tables(gc_MS).Rows.Count > 1 Then

                            ' Each link is prefixed with gc_separador, so links A and B give
                            ' separator, A, separator, B.
                            For Each drms In dsms.Tables(gc_MS).Rows
                                clxneg &= gc_separador & drms.Item("link")
                            Next

                            MessageBox.Show(gc_ExisServEspec & clxneg & gc_ExisServEspec2, gc_Aviso, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        Else

                            MessageBox.Show(gc_Especialidad & dsms.Tables(gc_servicio).Rows(0).Item("aka") & gc_existServ, gc_listadoServEntidad, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    Else
                        borrado(tipo, codigo)
                    End If
                Else
                    Exit Sub
                End If

                '#########################      servicios       ############################################                    
            ElseIf tipo = 3 Then
                If MessageBox.Show(gc_BorrarServicio & campoBuscar & gc_Borrarserv, gc_Borrarservicio, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    gc_CmdCatalogo.CommandText = gc_comprobarExistServ & codigo
                    hayregs = gc_CmdCatalogo.ExecuteScalar
                    ' Any count above zero blocks the deletion of the service.
                    If hayregs > 0 Then
                        MessageBox.Show(gc_existenRegs, gc_Aviso, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub

                    Else
                        ' For services, the gc_borrState rows go first, and borrado then clears
                        ' the remaining tables.
                        gc_CmdCatalogo.CommandText = gc_borrState & codigo
                        gc_CmdCatalogo.ExecuteNonQuery()
                        borrado(tipo, codigo)

                    End If

                Else
                    Exit Sub

                End If
            End If

            ' Also runs for an ImageIndex other than 1, 2 or 3. Such a node gets no confirmation
            ' and no call to borrado, but its conditions and tree nodes are still removed.
            gc_CmdCatalogo.CommandText = gc_Select_Count_Condiciones & campoBuscar & gc_igualCampo & tipo & gc_cierreCount
            Dim hayhijos As Integer = gc_CmdCatalogo.ExecuteScalar
            If hayhijos > 0 Then
                Dim dak As New OleDbDataAdapter(gc_selectCondiciones & campoBuscar & gc_igualCampo & tipo & gc_cierreSelect, gg_cnCatalogo)
                Dim ds3 As New DataSet
                dak.Fill(ds3, gc_Condiciones)
                Dim i3 = 1
                ' For each condition row, column 1 is checked. Only a count of exactly 1 deletes
                ' by that value, so counts of 0 or 2 leave it.
                For Each dr3 As DataRow In ds3.Tables(gc_tabla).Rows
                    gc_CmdCatalogo.CommandText = gc_informe & dr3.Item(1)
                    Dim hayFic As Integer = gc_CmdCatalogo.ExecuteScalar
                    If hayFic = 1 Then
                        gc_CmdCatalogo.CommandText = gc_borrarF & dr3.Item(1)
                        gc_CmdCatalogo.ExecuteNonQuery()
                    End If
                    i3 = i3 + 1
                Next
            End If

            'Borramos los nodos asociados a la entidad eliminada
            hijos = CategoryTree.SelectedNode
            ' Find searches all levels for nodes whose Name equals the selected node's text,
            ' gc_separador and its ImageIndex. Copies of the entity elsewhere in the tree are
            ' removed first, each through SelectedNode.
            nodes = CategoryTree.Nodes.Find(CategoryTree.SelectedNode.Text & gc_separador & CategoryTree.SelectedNode.ImageIndex, True)
            For i = 0 To nodes.Length - 1
                If Not nodes(i) Is hijos Then
                    CategoryTree.SelectedNode = nodes(i)
                    CategoryTree.SelectedNode.Remove()
                End If
            Next

            ' The original node is selected again so it can be removed last, after its copies.
            CategoryTree.SelectedNode = hijos
            CategoryTree.SelectedNode.Remove()

            ' When there is more than one root, a second root left without children is removed.
            If CategoryTree.GetNodeCount(False) > 1 Then
                If CategoryTree.Nodes.Item(1).GetNodeCount(False) = 0 Then
                    CategoryTree.Nodes.Item(1).Remove()
                End If
            End If

            ' For type 1, the second root and all its children are removed. The selection held
            ' before that is then restored.
            If tipo = 1 Then

                padre = CategoryTree.SelectedNode
                If CategoryTree.GetNodeCount(False) > 1 Then
                    CategoryTree.Nodes.Item(1).Nodes.Clear()
                    CategoryTree.Nodes.Item(1).Remove()
                End If
                CategoryTree.SelectedNode = padre
            End If

        Catch ex As Exception
            escribirFicheroLog(gc_eventoBorrarEntidad & ex.TargetSite.Name & gc_descripEvento & ex.ToString)
        End Try

    End Sub
#End Region

#Region "Borrado de tablas"
    ''' <summary>
    ''' Removes the database rows of entity ide. Each row returned by gc_Idsvs first runs
    ''' gc_regSobererv with its columns 0 and 2. Three deletes common to all types follow, then the
    ''' type-specific deletes. Errors are logged and rethrown, so borrarEntidad stops before it
    ''' changes the tree.
    ''' </summary>
    Public Sub borrado(ByVal tipo As Integer,
                        ByVal ide As Integer)
        Dim dak As OleDbDataAdapter
        Dim dkc4 As DataSet
        Dim idrs, idrs45 As Integer
        Dim gc_CmdCatalogo As OleDbCommand

        Try
            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If
            gc_CmdCatalogo = gg_cnCatalogo.CreateCommand
            dkc4 = New DataSet


            dak = New OleDbDataAdapter(gc_Idsvs & ide, gg_cnCatalogo)
            dak.Fill(dkc4, gc_Id)
            Dim dr3r3 As DataRow
            For Each dr3r3 In dkc4.Tables(gc_Tablasvs).Rows
                gc_CmdCatalogo.CommandText = gc_regSobererv & dr3r3.Item(0) & gc_swSvs & dr3r3.Item(2)
                ' The statement is run through ExecuteScalar, and its return value is ignored.
                gc_CmdCatalogo.ExecuteScalar()
            Next

            gc_CmdCatalogo.CommandText = gc_borrRServs & ide
            gc_CmdCatalogo.ExecuteNonQuery()

            gc_CmdCatalogo.CommandText = gc_borrSectorServl & ide
            gc_CmdCatalogo.ExecuteNonQuery()

            gc_CmdCatalogo.CommandText = gc_borrExS & ide
            gc_CmdCatalogo.ExecuteNonQuery()

            ' Type 1 deletes gc_borrSvsESPS rows and then repeats the three common deletes.
            If tipo = 1 Then

                gc_CmdCatalogo.CommandText = gc_borrSvsESPS & ide
                gc_CmdCatalogo.ExecuteNonQuery()

                gc_CmdCatalogo.CommandText = gc_borrRServs & ide
                gc_CmdCatalogo.ExecuteNonQuery()

                gc_CmdCatalogo.CommandText = gc_borrSectorServl & ide
                gc_CmdCatalogo.ExecuteNonQuery()

                gc_CmdCatalogo.CommandText = gc_borrExS & ide
                gc_CmdCatalogo.ExecuteNonQuery()

                ''''''''Especialidades
            ElseIf tipo = 2 Then

                ' Type 2 removes its gc_borrMS and gc_borrSvsESPS rows before gc_borrExS.
                gc_CmdCatalogo.CommandText = gc_borrMS & ide
                gc_CmdCatalogo.ExecuteNonQuery()

                gc_CmdCatalogo.CommandText = gc_borrSvsESPS & ide
                gc_CmdCatalogo.ExecuteNonQuery()

                gc_CmdCatalogo.CommandText = gc_borrExS & ide
                gc_CmdCatalogo.ExecuteNonQuery()

            ElseIf tipo = 3 Then

                gc_CmdCatalogo.CommandText = gc_borrSvsPresentS & ide
                gc_CmdCatalogo.ExecuteNonQuery()

                gc_CmdCatalogo.CommandText = gc_borrRServs & ide
                gc_CmdCatalogo.ExecuteNonQuery()

                gc_CmdCatalogo.CommandText = gc_borrSectorServl & ide
                gc_CmdCatalogo.ExecuteNonQuery()

                gc_CmdCatalogo.CommandText = gc_comprobarServs & ide
                idrs = gc_CmdCatalogo.ExecuteScalar()

                ' For a service that still has related rows, the linked especialidad id is read.
                ' That especialidad and its gc_borrMS rows are deleted only when the follow-up
                ' count is exactly 1. For example, an id of 7 with a count of 1 deletes both, and
                ' a count of 2 keeps both.
                If idrs > 0 Then
                    gc_CmdCatalogo.CommandText = gc_selectEspec & ide
                    idrs45 = gc_CmdCatalogo.ExecuteScalar
                    If idrs45 <> 0 Then
                        gc_CmdCatalogo.CommandText = gc_ExistofEsp & idrs45
                        Dim cont2 As Integer = gc_CmdCatalogo.ExecuteScalar
                        If cont2 = 1 Then
                            gc_CmdCatalogo.CommandText = gc_borrEsp & idrs45
                            gc_CmdCatalogo.ExecuteNonQuery()
                            gc_CmdCatalogo.CommandText = gc_borrMS & idrs45
                            gc_CmdCatalogo.ExecuteNonQuery()
                        End If

                    End If
                End If
            End If

            ' Same empty-second-root cleanup as in borrarEntidad, applied only when the tree has
            ' exactly two roots.
            If CategoryTree.Nodes.Count = 2 Then
                If CategoryTree.Nodes.Item(1).Nodes.Count = 0 Then
                    CategoryTree.Nodes.Item(1).Remove()
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(gc_eventoBorrarEntidad & ex.TargetSite.Name & gc_descripEvento & ex.ToString)
            ' Rethrowing hands the failure to the caller after it has been logged here, so it is
            ' logged twice.
            Throw
        End Try
    End Sub
#End Region

End Class
End Namespace
