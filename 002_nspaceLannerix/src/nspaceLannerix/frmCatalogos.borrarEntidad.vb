' Backs a catalog form with a category tree. It shows a centred header panel for entering a new
' entity and resets it afterwards. It lets the user pick an image, scaling down any picture larger
' than 128 pixels in either dimension, and validates the entry fields before handing them to
' SaveEntry. borrarEntidad reads the selected CategoryTree node's Tag (table name) and ImageIndex
' (kind), looks up its id, asks for confirmation, checks for dependent rows, calls borrado to run
' the deletes, then removes the node and its copies from the tree. Every database step opens the
' shared gg_cnCatalogo connection if it is closed and leaves it open; errors go to
' escribirFicheroLog.
Imports System.Data.OleDb
Imports DataLayer.DL_General

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets insert mode, hides the body and footer, and centres the header panel on the form.
    ''' Because "/" yields a Double that is converted to Integer for Point, half sizes round to
    ''' even: for a width of 801 and a panel of 300, 400.5 - 150 = 250.5 gives X = 250. Focus goes
    ''' to CodeBox so typing starts there.
    ''' </summary>
    Private Sub ShowCenteredPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        _entityType = modoAdn.INSERTAR
#Region "Configuracion Panel Ficha info"
        BodyPanel.Visible = False
        FooterPanel.Visible = False

        Me.HeaderPanel.Location = New System.Drawing.Point((Me.Width / 2) - (Me.HeaderPanel.Width / 2), (Me.Height / 2) - (Me.HeaderPanel.Height / 2))
        Me.HeaderPanel.Visible = True
        Me.CodeBox.Focus()


#End Region
    End Sub
    ''' <summary>
    ''' Event-handler wrapper so ResetView can be wired to controls and also called directly.
    ''' </summary>
    Private Sub HandleReset(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ResetView()
    End Sub
    ''' <summary>
    ''' Hides the header, clears the three text boxes, puts the first LargeImages image back in the
    ''' thumbnail and hides the preview. LargeImages must hold at least one image or Images(0)
    ''' throws.
    ''' </summary>
    Private Sub ResetView()
#Region "Configuracion Panel"
        Me.HeaderPanel.Visible = False

        Me.CodeBox.Text = ""
        Me.NameBox.Text = ""
        Me.SearchBox.Text = ""

        Me.ThumbnailPicture.Image = Me.LargeImages.Images(0)
        Me.PreviewBox.Visible = False

#End Region
    End Sub
    ''' <summary>
    ''' The sender must be a PictureBox nested two levels inside a ucPanelInfoElemento. Any other
    ''' layout fails the cast, and the error is logged and swallowed.
    ''' </summary>
    Private Sub ChooseInfoImage(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim f As IO.FileInfo
        Dim ms As IO.MemoryStream
        Dim img, newImg As Image
        Dim fileName As String = Lang.Catalogos.frmCatalogos.btnInsAdnImagenAdn_imageLoc
        Dim intMaxAlto As Integer = 128
        Dim intMaxAncho As Integer = 128
        Try
            Me.FileDialog.Filter = Lang.Catalogos.strings.UC_Info_File_Open_Filter
            If Me.FileDialog.ShowDialog = DialogResult.OK Then
                fileName = Me.FileDialog.FileName
                f = New IO.FileInfo(fileName)
                ' Image.FromFile keeps the source file locked until the Image is disposed.
                img = Image.FromFile(fileName)
                ' Either dimension over 128 sends the image through AddImage: 200x100 is resized
                ' because 200 > 128, while 128x128 is kept as loaded. Or evaluates both
                ' comparisons, which has no side effects here.
                If intMaxAlto < img.Size.Height Or intMaxAncho < img.Size.Width Then
                    ms = DataLayer.DL_General.AddImage(img, 100, 170, True)
                    ' The stream stays behind the new bitmap, and GDI+ needs it open for the
                    ' bitmap's lifetime, so ms is not closed here.
                    newImg = Bitmap.FromStream(ms)
                    CType(sender, PictureBox).Image = newImg
                Else
                    CType(sender, PictureBox).Image = img
                End If
                ' The late-bound assignment from Parent.Parent only works with Option Strict Off,
                ' and it throws InvalidCastException if the grandparent is another control type.
                Dim uc As ucPanelInfoElemento = CType(sender, PictureBox).Parent.Parent
                uc.GetImgQuitarImagen.Visible = True
                ' Only the file name, without its folder, is stored in Tag. The Tag is set before
                ' SaveChanges so the sender it receives already carries the new name.
                CType(sender, PictureBox).Tag = f.Name
                SaveChanges(Lang.Catalogos.frmCatalogos.btnAdnInfoElemento_tag, sender)

            End If
        Catch ex As Exception
            escribirFicheroLog(Lang.Catalogos.frmCatalogos.btnInsAdnImagenAdn_imageLoc & ex.TargetSite.Name & Lang.Catalogos.Catalogos.btnInsertarFamiliaInfo_Error & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as ChooseInfoImage, but the grandparent must be a ucPanelInfoGrupo, its
    ''' ImgQuitarImagen is shown, and a different resource key goes to SaveChanges.
    ''' </summary>
    Private Sub ChooseGroupImage(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim f As IO.FileInfo
        Dim ms As IO.MemoryStream
        Dim img, newImg As Image
        Dim fileName As String = Lang.Catalogos.frmCatalogos.btnAdnInfoGrupo_Filename
        Dim intMaxAlto As Integer = 128
        Dim intMaxAncho As Integer = 128
        Try
            Me.FileDialog.Filter = Lang.Catalogos.strings.UC_Info_File_Open_Filter
            If Me.FileDialog.ShowDialog = DialogResult.OK Then
                fileName = Me.FileDialog.FileName
                f = New IO.FileInfo(fileName)
                img = Image.FromFile(fileName)
                If intMaxAlto < img.Size.Height Or intMaxAncho < img.Size.Width Then
                    ms = DataLayer.DL_General.AddImage(img, 100, 170, True)
                    newImg = Bitmap.FromStream(ms)
                    CType(sender, PictureBox).Image = newImg
                Else
                    CType(sender, PictureBox).Image = img
                End If
                Dim uc As ucPanelInfoGrupo = CType(sender, PictureBox).Parent.Parent
                uc.ImgQuitarImagen.Visible = True
                CType(sender, PictureBox).Tag = f.Name
                SaveChanges(Lang.Catalogos.frmCatalogos.btnAdnInfoGrupo_tag, sender)

            End If
        Catch ex As Exception
            escribirFicheroLog(Lang.Catalogos.frmCatalogos.btnAdnInfoGrupo_Error & ex.TargetSite.Name & Lang.Catalogos.Catalogos.btnInsertarFamiliaInfo_Error & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same loading and scaling, but it always targets the form's ThumbnailPicture whatever the
    ''' sender is. It shows PreviewBox and calls no SaveChanges, so the chosen name stays only in
    ''' ThumbnailPicture.Tag.
    ''' </summary>
    Private Sub ChooseImage(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim f As IO.FileInfo
        Dim ms As IO.MemoryStream
        Dim img, newImg As Image
        Dim fileName As String = Lang.Catalogos.frmCatalogos.btnInsAdnImagenAdn_imageLoc
        Dim intMaxAlto As Integer = 128
        Dim intMaxAncho As Integer = 128
        Try
            Me.FileDialog.Filter = Lang.Catalogos.strings.UC_Info_File_Open_Filter

            If Me.FileDialog.ShowDialog = DialogResult.OK Then
                fileName = Me.FileDialog.FileName
                f = New IO.FileInfo(fileName)
                img = Image.FromFile(fileName)
                If intMaxAlto < img.Size.Height Or intMaxAncho < img.Size.Width Then
                    ms = DataLayer.DL_General.AddImage(img, 100, 170, True)
                    newImg = Bitmap.FromStream(ms)
                    Me.ThumbnailPicture.Image = newImg
                Else
                    Me.ThumbnailPicture.Image = img
                End If
                Me.PreviewBox.Visible = True
                Me.ThumbnailPicture.Tag = f.Name

            End If
        Catch ex As Exception
            escribirFicheroLog(Lang.Catalogos.frmCatalogos.btnAdnInfoGrupo_Error & ex.TargetSite.Name & Lang.Catalogos.Catalogos.btnInsertarFamiliaInfo_Error & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Trims CodeBox and NameBox in place, then checks in order: code non-empty, name non-empty, no
    ''' "·" in either, SearchBox non-empty. The first failure shows a message, focuses the offending
    ''' box and returns without touching the database.
    ''' </summary>
    Private Sub SaveEntity()
        Dim arrNombres_ADN() As String
        Dim arrUnidadMedida() As String
        Dim continuar As Boolean = True
        Dim nombreAdn As String = Lang.Catalogos.frmCatalogos.txtAdnDatoAdn_text
        Dim unidadMedidadAdn As String = Lang.Catalogos.frmCatalogos.txtAdnUnidadMedidaAdn_text
        Dim tabla As Integer = 2
        Dim tablaStr As String = Lang.Catalogos.frmCatalogos.txtAdnDatoAdn_text
        Dim inserto As Boolean = False

        Try
            'Comprobar que no haya campos vacios
            Me._entityType = egen_modoadn.INSERTAR
            Me.CodeBox.Text = Me.CodeBox.Text.Trim
            Me.NameBox.Text = Me.NameBox.Text.Trim
            ' Splitting happens before the empty checks. An empty box splits into one element, so
            ' it is caught by the length check rather than by the split check. "A·B" splits into
            ' two and is rejected below with its text selected.
            arrNombres_ADN = Me.CodeBox.Text.Split("·")
            arrUnidadMedida = Me.NameBox.Text.Split("·")

            If Me.CodeBox.Text.Trim.Length = 0 Then ' Comprobar que no esta vacío
                MessageBox.Show(Lang.Catalogos.frmCatalogos.txtAdn_Click0_MessageBox, Lang.Catalogos.frmCatalogos.txtAdnDatoAdn_Click_MessageBox, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                continuar = False
                Me.CodeBox.Focus()
                Exit Sub
            End If
            If Me.NameBox.Text.Trim.Length = 0 Then 'Comprobar que no esta vacio
                MessageBox.Show(Lang.Catalogos.frmCatalogos.txtAdnUnidadMedidaAdn_click_MessageBox, Lang.Catalogos.frmCatalogos.txtAdnDatoAdn_Click_MessageBox, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                continuar = False
                Me.NameBox.Focus()

                Exit Sub
            End If
            If arrNombres_ADN.Length > 1 Then 'comprobar solo  Nombre
                MessageBox.Show(Lang.Catalogos.frmCatalogos.txtAdn_error_solo_un_dato, Lang.Catalogos.frmCatalogos.txtAdnDatoAdn_Click_MessageBox, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                continuar = False
                Me.CodeBox.SelectAll()
                Me.CodeBox.Focus()
                Exit Sub
            End If
            If arrUnidadMedida.Length > 1 Then 'comprobar solo  unidad de medida
                MessageBox.Show(Lang.Catalogos.frmCatalogos.txtAdnUnidadMedidaAdn_error_solo_un_dato, Lang.Catalogos.frmCatalogos.txtAdnDatoAdn_Click_MessageBox, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                continuar = False
                Me.NameBox.SelectAll()
                Me.NameBox.Focus()
                Exit Sub
            End If
            If Me.SearchBox.Text.Trim.Length = 0 Then 'Comprobar que carga una imagen
                MessageBox.Show(Lang.Catalogos.frmCatalogos.btnInsAdnImagenAdn_Error_No_Load_Image, Lang.Catalogos.frmCatalogos.txtAdnDatoAdn_Click_MessageBox, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                continuar = False
                Me.SearchBox.Focus()
                Exit Sub
            End If
            'Guardar datos en variables
            nombreAdn = Me.CodeBox.Text.Trim
            unidadMedidadAdn = Me.NameBox.Text.Trim
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()
            Dim cmd As OleDbCommand = gg_cnCatalogo.CreateCommand
            ' Every failing check has already exited, so this is reached with continuar True.
            ' Because _entityType was set to INSERTAR at the top, SaveEntry(tabla) runs with tabla
            ' = 2, and a False result simply ends the method.
            If continuar = True Then
                If Me._entityType = egen_modoadn.INSERTAR Then ' INSERTAR
                    If Not SaveEntry(tabla) Then
                        Exit Sub
                    End If

                ElseIf Me._entityType = egen_modoFicha.MODIFICAR Then
                End If
            End If
        Catch ex As Exception
            ' Logged and swallowed, so the caller receives no sign that saving failed.
            escribirFicheroLog(Lang.Catalogos.frmCatalogos.btnInsertarFamiliaInfo_Error_grupo2 & ex.TargetSite.Name & Lang.Catalogos.frmCatalogos.txtFamiliaNombre_leave_Error & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when CategoryTree itself has focus and a node is selected; otherwise it returns
    ''' silently. Every "No" answer or refused deletion exits before any tree change, so nodes are
    ''' removed only after the database work finishes without an exception.
    ''' </summary>
    Public Sub borrarEntidad()


        Dim cmd As OleDb.OleDbCommand
        Dim tabla As String
        Dim tipo As Integer
        Dim id As Integer
        Dim Botoneliminar As Boolean
        Dim eliNode As TreeNode
        Dim nodo As TreeNode
        Dim contador As Integer
        Dim contadornodo As Integer
        Dim l_Texto_MessageBox As String = Lang.Catalogos.strings.EliminarNodo


        Dim tabla_error As String
        contador = 0
        Dim l_dtEnTablas_error As New DataSet

        Try
            If Not CategoryTree.Focused Then Exit Sub
            If CategoryTree.SelectedNode Is Nothing Then Exit Sub
            eliNode = CategoryTree.SelectedNode
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()
            l_Texto_MessageBox = eliNode.Text
            ' Node conventions this method relies on: Tag holds the table name as text, and
            ' ImageIndex holds the kind 1, 2 or 3 that selects the branch below.
            tabla = eliNode.Tag
            tipo = eliNode.ImageIndex
            cmd = gg_cnCatalogo.CreateCommand
            ' QuoteLiteral doubles apostrophes so a name such as Cat's becomes Cat''s and stays
            ' inside the quoted literal closed by the "'" appended here.
            cmd.CommandText = Lang.Catalogos.strings.SELECT_DISTINCT & QuoteLiteral(tabla) & "' AND tipo=" & tipo
            ' The scalar is converted implicitly to Integer. A query returning no row yields
            ' Nothing, which becomes 0.
            id = cmd.ExecuteScalar
            Botoneliminar = True
            If CategoryTree.GetNodeCount(False) > 1 Then
                If CategoryTree.SelectedNode.Parent Is CategoryTree.Nodes.Item(1) Then Botoneliminar = False
            End If
            ' Elements are deleted after confirmation alone, with no dependency check.
            If tipo = 1 Then 'elementos
                If MessageBox.Show(Lang.Catalogos.frmCatalogos.Msg_esta_seguro_quiere_eliminar_el_elemento & l_Texto_MessageBox & Lang.Catalogos.frmCatalogos.txtFamiliaNombre_leave_Error1, Lang.Catalogos.Catalogos.treeCatalogos_AfterSelect_eliminar, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    borrado(tipo, id)
                Else
                    Exit Sub
                End If
            ElseIf tipo = 2 Then ' grupos
                If MessageBox.Show(Lang.Catalogos.frmCatalogos.Msg_esta_seguro_quiere_eliminar_el_Grupo & tabla & Lang.Catalogos.frmCatalogos.txtFamiliaNombre_leave_Error_Borrar_grupo, Lang.Catalogos.frmCatalogos.txtFamiliaNombre_leave_Error_grupo_Borrar, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' For a group, a non-zero scalar blocks the delete. The NOMBRE values of the
                    ' blocking rows are shown instead: with more than one row they are joined
                    ' using the vbtabcoma separator, and with one row that single name is shown.
                    ' Either branch exits without deleting.
                    cmd.CommandText = Lang.Catalogos.strings.SELECT_COUNT & id
                    contador = cmd.ExecuteScalar
                    If contador > 0 Then 'tiene elementos
                        Dim strNom As New DataSet
                        Dim inCad As String = Lang.Catalogos.strings.Los_elementos
                        Dim daElem As New OleDb.OleDbDataAdapter(Lang.Catalogos.strings.SELECT_BASE & id, gg_cnCatalogo)
                        daElem.Fill(strNom, Lang.Catalogos.strings.ELEMENTOS2)
                        If strNom.Tables(Lang.Catalogos.strings.ELEMENTOS).Rows.Count > 1 Then
                            For Each dr As DataRow In strNom.Tables(Lang.Catalogos.strings.ELEMENTOS).Rows
                                inCad = inCad & Lang.Catalogos.frmCatalogos.vbtabcoma & dr.Item(Lang.Catalogos.strings.NOMBRE)
                            Next
                            MessageBox.Show(Lang.Catalogos.frmCatalogos.Msg_Grupo_solo_se_pueden_eliminar_elementos_sin_datos_en_tablas & inCad & Lang.Catalogos.frmCatalogos.MsgTabla_tienen_informacion, Lang.Catalogos.frmCatalogos.MsgTabla_tienen_informacion_caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        Else
                            MessageBox.Show(Lang.Catalogos.frmCatalogos.MsgTablas & strNom.Tables(0).Rows(0).Item(Lang.Catalogos.strings.NOMBRE) & Lang.Catalogos.frmCatalogos.Error_tablas_0, Lang.Catalogos.frmCatalogos.Error_tablas_no_0_Caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    Else
                        borrado(tipo, id)
                    End If

                Else
                    Exit Sub
                End If
            ElseIf tipo = 3 Then 'familias
                If MessageBox.Show(Lang.Catalogos.frmCatalogos.Msg_esta_seguro_quiere_eliminar_de_la_familia & tabla & Lang.Catalogos.frmCatalogos.txtFamiliaNombre_leave_Error2, Lang.Catalogos.Catalogos.txtFamiliaNombre_theme0, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' For a family, a non-zero scalar means groups remain and the user is told to
                    ' remove them first. Otherwise one extra delete keyed by id runs before
                    ' borrado.
                    cmd.CommandText = Lang.Catalogos.strings.SELECT_GRUPOS_IDMAX & id
                    contador = cmd.ExecuteScalar
                    If contador > 0 Then
                        MessageBox.Show(Lang.Catalogos.frmCatalogos.Msg_Debe_eliminar_todos_los_grupos_contenidos_en_esta_familia, Lang.Catalogos.frmCatalogos.Error_tablas_no_0_Cation_tablas_pengientes, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        cmd.CommandText = Lang.Catalogos.strings.DELETE_CATALOGO_IDMAX & id
                        cmd.ExecuteNonQuery()
                        borrado(tipo, id)
                    End If
                Else
                    Exit Sub
                End If

            End If
            ' After a confirmed delete, looks up catalog table rows matching the quoted table name
            ' with this node's kind or Catalogos.INT_THREE. The same filter is repeated in the
            ' adapter query when the count is positive.
            cmd.CommandText = Lang.Catalogos.strings.SELECT_COUNT_TABLACATALOGO_TABLA & QuoteLiteral(tabla) & Lang.Catalogos.frmCatalogos.txtFamiliaNombre_leave_Error3 & Lang.Catalogos.strings.TIPO_IGUAL & tipo & Lang.Catalogos.frmCatalogos.vbt_or & Lang.Catalogos.strings.TIPO_IGUAL & Lang.Catalogos.Catalogos.INT_THREE
            contador = cmd.ExecuteScalar
            If contador > 0 Then
                Dim dra As New OleDbDataAdapter(Lang.Catalogos.strings.SELECT_TABLA_CATALOGO_TABLA_EQUAL & QuoteLiteral(tabla) & Lang.Catalogos.frmCatalogos.txtFamiliaNombre_leave_Error3 & Lang.Catalogos.strings.TIPO_IGUAL & tipo & Lang.Catalogos.frmCatalogos.vbt_or & Lang.Catalogos.strings.TIPO_IGUAL & Lang.Catalogos.Catalogos.INT_THREE, gg_cnCatalogo)
                Dim ds As New DataSet
                dra.Fill(ds, Lang.Catalogos.strings.TABLAS)
                contadornodo = 1
                For Each dr As DataRow In ds.Tables(Lang.Catalogos.strings.TABLAS).Rows
                    ' Column 1 of each row feeds a scalar query; only when it returns exactly 1
                    ' does the DELETE_ADN statement run for that value. contadornodo starts at 1
                    ' and counts the rows visited.
                    cmd.CommandText = Lang.Catalogos.strings.SELECT_IDMAX_TABLA & dr.Item(1)
                    contador = cmd.ExecuteScalar
                    If contador = 1 Then
                        cmd.CommandText = Lang.Catalogos.strings.DELETE_ADN & dr.Item(1)
                        cmd.ExecuteNonQuery()
                    End If
                    contadornodo = contadornodo + 1
                Next
            End If
            nodo = CategoryTree.SelectedNode

            ' TreeNodeCollection.Find matches node Name keys across all levels. The key is built
            ' as text + TWOPOINTS + image index, so copies of this entity elsewhere in the tree
            ' are found too.
            Dim Nodos As TreeNode() = CategoryTree.Nodes.Find(CategoryTree.SelectedNode.Text & Lang.Catalogos.strings.TWOPOINTS & CategoryTree.SelectedNode.ImageIndex, True)
            For x As Integer = 0 To Nodos.Length - 1
                ' Each copy other than the selected node is selected and removed. The original is
                ' skipped here so it is not removed twice, and it is restored and removed last.
                If Nodos(x) IsNot nodo Then
                    CategoryTree.SelectedNode = Nodos(x)

                    CategoryTree.SelectedNode.Remove()

                End If
            Next
            CategoryTree.SelectedNode = nodo

            CategoryTree.SelectedNode.Remove()

            ' A second root node left with no children is dropped so the tree shows no empty
            ' top-level branch.
            If CategoryTree.GetNodeCount(False) > 1 Then
                If CategoryTree.Nodes.Item(1).GetNodeCount(False) = 0 Then
                    CategoryTree.Nodes(1).Remove()
                End If
            End If


            ' After an element delete, the whole second root node is cleared and removed whenever
            ' it exists. Selection then goes back to whatever node the TreeView selected after the
            ' earlier removals.
            If tipo = 1 Then 'Si borra el ultimo elemento

                Dim nodoAuxiliar As TreeNode
                nodoAuxiliar = CategoryTree.SelectedNode
                If CategoryTree.GetNodeCount(False) > 1 Then
                    CategoryTree.Nodes(1).Nodes.Clear()
                    CategoryTree.Nodes(1).Remove()
                End If
                CategoryTree.SelectedNode = nodoAuxiliar


            End If
        Catch ex As Exception
            escribirFicheroLog(Lang.Catalogos.frmCatalogos.borrar_Error & ex.TargetSite.Name & Lang.Catalogos.Catalogos.cmbUnidadesMostradas_SelectedIndexChanged_Error & ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Returns Nothing unchanged and otherwise doubles each apostrophe, e.g. "a'b" → "a''b". It
    ''' adds no surrounding quotes; callers must supply them.
    ''' </summary>
    Friend Shared Function QuoteLiteral(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' No transaction wraps these statements. If one throws, the deletes before it stay applied and
    ''' the error is logged and handed to the caller. The link rows go first, then the rows
    ''' specific to the kind.
    ''' </summary>
    Public Sub borrado(ByVal tipo As Integer, ByVal ide As Integer)
        Dim da As OleDb.OleDbDataAdapter
        Dim cmd As OleDb.OleDbCommand
        Dim ds As DataSet
        Dim dr As DataRow
        Dim Contador As Integer
        Dim grupo As Integer
        Dim familia As Integer
        Try
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()
            cmd = gg_cnCatalogo.CreateCommand

            ds = New DataSet
            ' Loads rows for the id through SELECT_INT. The loop below reads them back under the
            ' TABLAS_SELECT table name.
            da = New OleDbDataAdapter(Lang.Catalogos.frmCatalogos.SELECT_INT & ide, gg_cnCatalogo)
            da.Fill(ds, Lang.Catalogos.strings.ELEMENTOS)

            For Each dr In ds.Tables(Lang.Catalogos.strings.TABLAS_SELECT).Rows
                ' For each row, runs a scalar query built from column 0 and column 2. The value it
                ' returns is discarded.
                cmd.CommandText = Lang.Catalogos.strings.SELECT_INFO_ELEMENTO & dr.Item(0) & Lang.Catalogos.strings.WHERE_IDELEMENTO & dr.Item(2)
                cmd.ExecuteScalar()
            Next

            ' These three deletes keyed by ide run for every kind, before the kind-specific
            ' statements.
            cmd.CommandText = Lang.Catalogos.strings.DELETE_INFO_ADN & ide
            cmd.ExecuteNonQuery()
            cmd.CommandText = Lang.Catalogos.strings.DELETE_CATALOGOS_ADN & ide
            cmd.ExecuteNonQuery()
            cmd.CommandText = Lang.Catalogos.strings.DELETE_ELEMENTO_CATALOGO & ide
            cmd.ExecuteNonQuery()
            ' Elements: four more deletes keyed by the element id.
            If tipo = 1 Then
                cmd.CommandText = Lang.Catalogos.strings.DELETE_INFO_ELEMENTO & ide
                cmd.ExecuteNonQuery()
                cmd.CommandText = Lang.Catalogos.strings.DELETE_MEDIDA_ELEMENTO & ide
                cmd.ExecuteNonQuery()
                cmd.CommandText = Lang.Catalogos.strings.DELETE_ELEMENTO_ID & ide
                cmd.ExecuteNonQuery()
                cmd.CommandText = Lang.Catalogos.strings.DELETE_ELEMENTO & ide
                cmd.ExecuteNonQuery()
            ElseIf tipo = 2 Then
                cmd.CommandText = Lang.Catalogos.strings.DELETE & ide
                cmd.ExecuteNonQuery()
                cmd.CommandText = Lang.Catalogos.strings.DELETE_GRUPO & ide
                cmd.ExecuteNonQuery()
                cmd.CommandText = Lang.Catalogos.strings.DELETE_FAMILIA_IDGRUPO & ide
                cmd.ExecuteNonQuery()
            ElseIf tipo = 3 Then
                cmd.CommandText = Lang.Catalogos.strings.DELETE_GRUPO_IDFAMILIA & ide
                cmd.ExecuteNonQuery()
                cmd.CommandText = Lang.Catalogos.strings.DELETE_FAMILIA_ID & ide
                cmd.ExecuteNonQuery()
                cmd.CommandText = Lang.Catalogos.strings.DELETE_TABLA & ide
                cmd.ExecuteNonQuery()
                ' Families: after the deletes, a count keyed by ide decides whether to look
                ' further. A grupo of 0, including a query that finds no row, skips the rest. The
                ' two group-keyed deletes run only when the family scalar equals exactly 1.
                cmd.CommandText = Lang.Catalogos.strings.SELECT_COUNT_ELEMENTO & ide
                Contador = cmd.ExecuteScalar
                If Contador > 0 Then
                    cmd.CommandText = Lang.Catalogos.strings.SELECT_GRUPO_IDELEMENTO & ide
                    grupo = cmd.ExecuteScalar
                    If Not grupo = 0 Then
                        cmd.CommandText = Lang.Catalogos.strings.SELECT_FAMILIA_GRUPO & grupo
                        familia = cmd.ExecuteScalar
                        If familia = 1 Then
                            cmd.CommandText = Lang.Catalogos.strings.DELETE_INFO_ELEMENTO1 & grupo
                            cmd.ExecuteNonQuery()
                            cmd.CommandText = Lang.Catalogos.strings.DELETE_RELACION_INFO_GRUPO & grupo
                            cmd.ExecuteNonQuery()
                        End If
                    End If

                End If


            End If
            ' Fires only when there are exactly two root nodes and the second is already empty. It
            ' runs before borrarEntidad removes the selected node, so it does not react to that
            ' removal.
            If CategoryTree.Nodes.Count = 2 Then
                If CategoryTree.Nodes.Item(1).Nodes.Count = 0 Then
                    CategoryTree.Nodes(1).Remove()
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(Lang.Catalogos.frmCatalogos.borrar_Error & ex.TargetSite.Name & Lang.Catalogos.Catalogos.treeCatalogos_MouseDown_error & ex.ToString)
            ' The error is rethrown to borrarEntidad, which logs it a second time and skips all
            ' tree removals, so the node stays visible even though earlier deletes were applied.
            Throw
        End Try
    End Sub

End Class
End Namespace
