' Creates a new catalog entry of kind 1 or 2 from the "new" input boxes and handles image removal
' and text edits on the catalog panels. SaveEntry rejects a code that already exists for that
' kind, then writes ELEMENTO and, per kind, DIMENSIONES and NOMBRES rows. It links the entry under
' a parent in ARBOL, optionally stores a compressed JPEG, then adds a matching node to
' CategoryTree and a panel to GalleryPanel. The TextChanged handlers cache trimmed text in
' _filterText, _panelSubtitle and _panelFooter. The Validating handlers compare those cached
' values with the box text to decide whether to call SaveChanges.
Imports System.IO
Imports System.Data.OleDb
Imports DataLayer.DL_General
Imports DataLayer

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form


#Region "  EVENTOS  "

#Region "  Funciones auxiliares  "


    ''' <summary>
    ''' Crea un nuevo elemento (librería o familia) con los datos introducidos en las cajas del tabcontrol Nuevo.
    ''' </summary>
    ''' <param name="Ip_elementoTipo">1(librería) o 2(familia)</param>
    ''' <returns>si se produce error o no la acción</returns>
    ''' <remarks></remarks>
    Private Function SaveEntry(ByVal Ip_elementoTipo As Integer) As Boolean
        ' Returns True only after every write and the UI updates succeed. Duplicates, an unusable
        ' tree selection and exceptions all end as False, the last through the Function's default
        ' return value.
        Dim Lv_consulta As String
        Dim Lv_cmd As System.Data.OleDb.OleDbCommand
        Dim Lr_registro As DataRow
        Dim Lv_valor As String = ""
        Dim Lv_nombre As String = ""
        Dim Lv_descripcion As String
        Dim Lv_familia As String = ""
        Dim Ln_codelemento As Integer = 0
        Dim Ln_codpadre As Integer = 0
        Dim Ln_codelementoPadre As Integer
        Dim Lv_ImageBytes() As Byte
        Dim Lv_ImagenTemporal As System.Drawing.Image

        Try
            ' The shared catalog connection is opened only when closed, so an already open
            ' connection is reused and never closed here.
            If AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Closed Then
                AppGlobals.AppData.gg_cnCatalogo.Open()
            End If
            Lv_cmd = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()

            ' Kind 1 reads the library boxes; any other value reads the family boxes, also takes
            ' the weight text and sets LE_compuesto to 1 instead of 0.
            If Ip_elementoTipo = 1 Then
                Lv_nombre = SearchTextBox.Text.Trim()
                Lv_descripcion = NameTextBox.Text.Trim()
            Else
                Lv_nombre = CodeBox.Text.Trim()
                Lv_descripcion = NameBox.Text.Trim()
                Lv_valor = SearchBox.Text.Trim()
                Ln_codpadre = 1
            End If
            Lv_cmd.CommandText = "SELECT COUNT(*) FROM ELEMENTO WHERE LE_codigo=@LE_codigo AND LE_tipo=" + CStr(Ip_elementoTipo)
            Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codigo", OleDbType.VarChar)).Value = Lv_nombre
            Dim oValor As Object = Lv_cmd.ExecuteScalar()
            ' One command object is reused for every statement, so parameters are cleared after
            ' each use to keep the next statement's placeholders from binding to stale values.
            Lv_cmd.Parameters.Clear()
            ' A count of zero means no ELEMENTO row has this code with this LE_tipo, so the same
            ' code may still exist under the other kind.
            If oValor = 0 Then
                ' OleDb binds parameters by position, so the two Add calls must stay in the same
                ' order as @LE_codigo and @LE_descripcion in the VALUES list.
                Lv_cmd.CommandText = "INSERT INTO ELEMENTO(LE_codigo,LE_descripcion,LE_tipo,LE_compuesto) VALUES (@LE_codigo,@LE_descripcion," + CStr(Ip_elementoTipo) + "," + CStr(Ln_codpadre) + ");"
                Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codigo", OleDbType.VarChar)).Value = Lv_nombre
                Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_descripcion", OleDbType.VarChar)).Value = Lv_descripcion

                Lv_cmd.ExecuteNonQuery()
                Lv_cmd.Parameters.Clear()

                ' The generated key is read back by code and kind, which the count check above
                ' makes unique for the new row.
                Lv_cmd.CommandText = "SELECT LE_codelemento FROM ELEMENTO WHERE LE_codigo=@LE_codigo AND LE_tipo=" + CStr(Ip_elementoTipo)
                Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codigo", OleDbType.VarChar)).Value = Lv_nombre
                Ln_codelemento = CInt(Lv_cmd.ExecuteScalar())
                Lv_cmd.Parameters.Clear()

                If Ip_elementoTipo = 1 Then
                    ' A library row gets its own key as LE_elpadre. Later lookups of LE_elpadre
                    ' for such an entry therefore resolve to the entry itself.
                    Lv_cmd.CommandText = "UPDATE ELEMENTO SET LE_elpadre=" + CStr(Ln_codelemento) + " WHERE LE_codelemento=" + CStr(Ln_codelemento) + ";"
                    Lv_cmd.ExecuteNonQuery()

                ElseIf Ip_elementoTipo = 2 Then
                    Dim Li_tipoDim As Integer = 0
                    Dim Li_divisa As Integer = 0
                    ' A family gets one DIMENSIONES row with DI_tipo 0 and DI_divisa 0.
                    Lv_cmd.CommandText = "INSERT INTO DIMENSIONES(DI_codelemento, DI_tipo, DI_divisa) VALUES (" + CStr(Ln_codelemento) + "," + CStr(Li_tipoDim) + "," + CStr(Li_divisa) + ");"
                    Lv_cmd.ExecuteNonQuery()

                    ' The weight is stored as a "peso=<value>;" text in NOMBRES after
                    ' DL_General.cambioSeparadorDec adjusts its decimal separator. For example, a
                    ' value that comes back as 12 yields peso=12;.
                    Lv_consulta = "[peso]"
                    Lv_valor = DL_General.cambioSeparadorDec(Lv_valor)
                    Lv_consulta = Lv_consulta.Replace("[peso]", "peso=" + Lv_valor + ";")

                    ' Parameters are added before CommandText is set, but their order still
                    ' matches @LE_codelemento and @NO_descripcion in the INSERT.
                    Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codelemento", OleDbType.Integer)).Value = Ln_codelemento
                    Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@NO_descripcion", OleDbType.VarChar)).Value = Lv_consulta
                    Lv_cmd.CommandText = "INSERT INTO NOMBRES(NO_codelemento,NO_descripcion) VALUES(@LE_codelemento,@NO_descripcion)"
                    Lv_cmd.ExecuteNonQuery()

                End If

                'se obtiene el código del elemento padre
                Dim Lv_origen As String = My.Resources.txtNombreNuevo
                Dim Lv_tipoNodo As String
                Dim Lv_partesNombre() As String
                ' Selecting the first root node switches the parent lookup to the todas branch;
                ' any other selection keeps the default and is resolved from the node's name.
                If CategoryTree.SelectedNode Is CategoryTree.Nodes(0) Then
                    Lv_origen = My.Resources.todas
                End If
                If Lv_origen = My.Resources.txtNombreNuevo Then
                    If CategoryTree.SelectedNode IsNot Nothing Then
                        ' Node names are expected as "code·type". Any other shape, or no selected
                        ' node, returns False after the rows written above are removed from the
                        ' database.
                        Lv_partesNombre = CategoryTree.SelectedNode.Name.Split("·"c)
                        If Lv_partesNombre.Length = 2 Then
                            Lv_tipoNodo = Lv_partesNombre(1)
                            ' For types 2 and 3 the parent is the LE_elpadre of the row whose code
                            ' is the node's Tag. For type 1 it is that library row's own key. Any
                            ' other type leaves the parent at 0.
                            If Lv_tipoNodo = 2 Or Lv_tipoNodo = 3 Then
                                Lv_cmd.Parameters.Clear()
                                Lv_cmd.CommandText = "SELECT LE_elpadre FROM ELEMENTO WHERE LE_codigo=@LE_codigo"
                                Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codigo", OleDbType.VarChar)).Value = Convert.ToString(CategoryTree.SelectedNode.Tag)
                                Ln_codelementoPadre = CInt(Lv_cmd.ExecuteScalar())
                                Lv_cmd.Parameters.Clear()
                            ElseIf Lv_tipoNodo = 1 Then
                                Lv_cmd.Parameters.Clear()
                                Lv_cmd.CommandText = "SELECT LE_codelemento FROM ELEMENTO WHERE LE_codigo=@LE_codigo AND LE_tipo=1"
                                Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codigo", OleDbType.VarChar)).Value = Convert.ToString(CategoryTree.SelectedNode.Tag)
                                Ln_codelementoPadre = CInt(Lv_cmd.ExecuteScalar())
                                Lv_cmd.Parameters.Clear()
                            End If
                        Else
                            ' No ARBOL row has been written yet at this point, so removing the
                            ' rows built so far undoes every insert made by this call.
                            borrarElementoNuevo(Lv_cmd, Ln_codelemento)
                            Return False
                        End If
                    Else
                        borrarElementoNuevo(Lv_cmd, Ln_codelemento)
                        Return False
                    End If
                ElseIf Lv_origen = My.Resources.todas Then
                    Lv_cmd.Parameters.Clear()
                    ' The parent is the ELEMENTO row whose code equals the todas resource text;
                    ' the LE_tipo of that row is not checked.
                    Lv_cmd.CommandText = "SELECT LE_codelemento FROM ELEMENTO WHERE LE_codigo=@LE_codigo"
                    Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codigo", OleDbType.VarChar)).Value = Lv_origen
                    Ln_codelementoPadre = CInt(Lv_cmd.ExecuteScalar())
                    Lv_cmd.Parameters.Clear()
                End If

                ' MAX returns DBNull when the parent has no children yet, giving order 0.
                ' Otherwise the new child goes one past the largest, so existing orders 0, 1 and 2
                ' give 3.
                Lv_cmd.CommandText = "SELECT MAX(AR_orden) FROM ARBOL WHERE AR_codpadre=" + CStr(Ln_codelementoPadre)
                Dim Lv_maximoOrden As Object = Lv_cmd.ExecuteScalar
                If Lv_maximoOrden Is System.DBNull.Value Then
                    Lv_maximoOrden = 0
                Else
                    Lv_maximoOrden += 1
                End If

                Lv_cmd.CommandText = "INSERT INTO ARBOL(AR_codpadre, AR_codelemento, AR_orden) VALUES(" + CStr(Ln_codelementoPadre) + "," + CStr(Ln_codelemento) + "," & Lv_maximoOrden & ");"

                Lv_cmd.ExecuteNonQuery()

                ' The image is saved only when LogoBox is visible. OnElementImageReset hides the
                ' matching PreviewBox for families, so a cleared image skips these writes.
                If Ip_elementoTipo = 1 Then
                    Dim msTemporal As New System.IO.MemoryStream
                    ' A fresh command starts with no parameters. The Add order @LE_nombre,
                    ' @LE_objeto, @LE_codfuentes matches the placeholder order in the UPDATE that
                    ' follows.
                    Lv_cmd = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                    Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_nombre", OleDbType.VarChar)).Value = Lv_nombre

                    If LogoBox.Visible Then
                        Lv_ImagenTemporal = ImageBox.Image
                        ' The picture is re-encoded as JPEG into memory and passed through
                        ' comprimir. The binary parameter is sized to the resulting byte count.
                        Lv_ImagenTemporal.Save(msTemporal, System.Drawing.Imaging.ImageFormat.Jpeg)

                        Lv_ImageBytes = msTemporal.ToArray()
                        Lv_ImageBytes = comprimir(Lv_ImageBytes)
                        Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_objeto", OleDbType.LongVarBinary, Lv_ImageBytes.Length)).Value = Lv_ImageBytes

                        Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codfuentes", OleDbType.VarChar)).Value = ImageBox.Tag
                        Lv_cmd.CommandText = "UPDATE ELEMENTO SET LE_codigo=@LE_nombre, LE_objeto=@LE_objeto, LE_codfuentes=@LE_codfuentes WHERE LE_codelemento=" + CStr(Ln_codelemento)

                        Lv_cmd.ExecuteNonQuery()
                        ' The value from @@IDENTITY becomes FE_codfuentes for the FUENTES_ELEMENTO
                        ' link row.
                        Lv_cmd.CommandText = "SELECT @@IDENTITY "
                        Dim Ln_codFuentes As Integer = CInt(Lv_cmd.ExecuteScalar)
                        Lv_cmd.CommandText = "INSERT INTO FUENTES_ELEMENTO(FE_codelemento,FE_codfuentes) VALUES(" + CStr(Ln_codelemento) + "," + CStr(Ln_codFuentes) + ");"

                        Lv_cmd.ExecuteNonQuery()

                    End If

                    ' After the writes the library boxes return to their default texts and
                    ' placeholder image, ready for another entry.
                    MessageBox.Show(My.Resources.msgLibreriaCreada, My.Resources.msgTituloLibreriaCreada, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    'se limpian las cajas de texto y se deja el panel de nuevo
                    SearchTextBox.Text = My.Resources.txtNombreNuevo
                    NameTextBox.Text = My.Resources.txtDescripcionNuevo
                    ImageBox.Image = LargeImages.Images.Item(0)
                    LogoBox.Visible = False

                    'se posiciona el foco en la caja de texto nombre
                    SearchTextBox.Focus()
                Else
                    ' Same image path as for libraries, using ThumbnailPicture and PreviewBox and
                    ' naming the first parameter @LE_codigo.
                    Dim msTemporal As New System.IO.MemoryStream
                    Lv_cmd = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                    Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codigo", OleDbType.VarChar)).Value = Lv_nombre

                    If PreviewBox.Visible Then
                        Lv_ImagenTemporal = ThumbnailPicture.Image
                        Lv_ImagenTemporal.Save(msTemporal, System.Drawing.Imaging.ImageFormat.Jpeg)

                        Lv_ImageBytes = msTemporal.ToArray()
                        Lv_ImageBytes = comprimir(Lv_ImageBytes)
                        Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_objeto", OleDbType.LongVarBinary, Lv_ImageBytes.Length)).Value = Lv_ImageBytes

                        Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@LE_codfuentes", OleDbType.VarChar)).Value = ThumbnailPicture.Tag
                        Lv_cmd.CommandText = "UPDATE ELEMENTO SET LE_codigo=@LE_codigo, LE_objeto=@LE_objeto, LE_codfuentes=@LE_codfuentes WHERE LE_codelemento=" + CStr(Ln_codelemento)

                        Lv_cmd.ExecuteNonQuery()
                        Lv_cmd.CommandText = "SELECT @@IDENTITY "
                        Dim Ln_codFuentes As Integer = CInt(Lv_cmd.ExecuteScalar)
                        Lv_cmd.CommandText = "INSERT INTO FUENTES_ELEMENTO(FE_codelemento,FE_codfuentes) VALUES(" + CStr(Ln_codelemento) + "," + CStr(Ln_codFuentes) + ");"

                        Lv_cmd.ExecuteNonQuery()

                    End If

                    ' The family boxes are reset: code to the default text, description empty,
                    ' value 0 and the placeholder image.
                    MessageBox.Show(My.Resources.msgFamiliaCreada, My.Resources.msgTituloFamiliaCreada, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    'se limpian las cajas de texto y se deja el panel de nuevo
                    CodeBox.Text = My.Resources.txtNombreNuevo
                    NameBox.Text = ""
                    SearchBox.Text = 0
                    ThumbnailPicture.Image = LargeImages.Images.Item(0)
                    PreviewBox.Visible = False

                    'se posiciona el foco en la caja de texto nombre
                    CodeBox.Focus()
                End If

                'se actualiza el árbol
                Dim nuevoNodo As New System.Windows.Forms.TreeNode
                ' A library node is named code·1, the shape split at the parent lookup above. A
                ' family node uses the sepDlg resource as separator and shows code and description
                ' in its text.
                If Ip_elementoTipo = 1 Then
                    nuevoNodo.Text = Lv_descripcion
                    nuevoNodo.Name = Lv_nombre + "·" + CStr(Ip_elementoTipo)
                    nuevoNodo.Tag = Lv_nombre
                Else
                    nuevoNodo.Text = Lv_nombre + My.Resources.sepDlg + Lv_descripcion
                    nuevoNodo.Name = Lv_nombre + My.Resources.sepDlg + CStr(Ip_elementoTipo)
                    nuevoNodo.Tag = Lv_nombre
                End If
                nuevoNodo.ImageIndex = Ip_elementoTipo

                'se posiciona el nuevo nodo en el sitio
                Dim nodoActual As New System.Windows.Forms.TreeNode
                ' The current selection is kept so it can be restored after the new node is
                ' placed.
                nodoActual = CategoryTree.SelectedNode
                Dim textoNodo As String
                Dim busqueda() As TreeNode
                ' With the root selected, the search is for the root's own name. Otherwise the
                ' searched name is built from the new entry's code and description, with "·1" for
                ' libraries or sepDlg plus the selected node's image index for families.
                If CategoryTree.SelectedNode Is CategoryTree.Nodes(0) Then
                    textoNodo = CategoryTree.SelectedNode.Name
                    busqueda = CategoryTree.Nodes.Find(textoNodo, True)
                Else
                    If Ip_elementoTipo = 1 Then
                        textoNodo = Trim(Lv_nombre) + My.Resources.sepDlg + Trim(Lv_descripcion)
                        busqueda = CategoryTree.Nodes.Find(textoNodo + "·" + CStr(Ip_elementoTipo), True)
                    Else
                        textoNodo = Trim(Lv_nombre) + My.Resources.sepDlg + Trim(Lv_descripcion)
                        busqueda = CategoryTree.Nodes.Find(textoNodo + My.Resources.sepDlg + CStr(nodoActual.ImageIndex), True)
                    End If
                End If


                ' After removing the libreria resource text, a value equal to todas selects the
                ' root. Otherwise the first match is selected, and no match leaves the selection
                ' unchanged.
                Dim Lv_textoComparado As String = Trim(textoNodo.Replace(My.Resources.libreria, ""))
                If Lv_textoComparado = My.Resources.todas Then
                    CategoryTree.SelectedNode = CategoryTree.Nodes(0)
                Else
                    If busqueda.Length > 0 Then
                        CategoryTree.SelectedNode = busqueda(0)
                    End If
                End If

                ' A selected node with image index 1 receives the new node as a child. Any other
                ' selection gets it as a sibling under its parent.
                If CategoryTree.SelectedNode.ImageIndex = 1 Then
                    CategoryTree.SelectedNode.Nodes.Add(nuevoNodo)
                Else
                    Dim nodoPadre As TreeNode = CategoryTree.SelectedNode.Parent
                    nodoPadre.Nodes.Add(nuevoNodo)
                End If

                'se posiciona el foco en el árbol
                CategoryTree.SelectedNode = nodoActual

                'AÑADIR ELEMENTO EN EL PANEL 
                'se crea la fila del panel
                Dim LDT_Temporal As New DataTable("Temporal")
                ' A one-row DataTable carries the new entry to nuevoPanelElemento. Name,
                ' description, Lv_familia (always empty here) and kind are placed in the columns
                ' shown, which the panel builder reads by name.
                LDT_Temporal.Columns.Add(New DataColumn("LE_codelemento"))
                LDT_Temporal.Columns.Add(New DataColumn("LE_tipo"))
                LDT_Temporal.Columns.Add(New DataColumn("LE_codigo"))
                LDT_Temporal.Columns.Add(New DataColumn("LR_descripcion"))
                LDT_Temporal.Columns.Add(New DataColumn("LE_tienehijos"))
                Lr_registro = LDT_Temporal.NewRow
                Lr_registro("LE_codelemento") = Ln_codelemento
                Lr_registro("LE_tipo") = Lv_nombre
                Lr_registro("LE_codigo") = Lv_descripcion
                Lr_registro("LR_descripcion") = Lv_familia
                Lr_registro("LE_tienehijos") = Ip_elementoTipo

                ' The panel is built with an empty DataSet and the command last used above, then
                ' appended to GalleryPanel before ajustarAncho runs.
                Dim panelAInsertar As ucPanelInfoElemento = nuevoPanelElemento(New DataSet, Lr_registro, 0, Lv_cmd, False)
                GalleryPanel.Controls.Add(panelAInsertar)

                ajustarAncho()

                Return True
            Else
                ' A duplicate code for this kind writes nothing and returns False after the
                ' warning.
                MessageBox.Show(My.Resources.msgNoInsertar, My.Resources.msgTituloNoInsertar, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CodeBox.Focus()
                Return False
            End If
        Catch ex As Exception
            ' The log entry holds the failing method's name and the full exception text. Rows
            ' already written before the failure stay in the database.
            escribirFicheroLog(My.Resources.funcion + ex.TargetSite.Name + vbCrLf + ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Deletes child rows in NOMBRES and DIMENSIONES before the ELEMENTO row. Each statement has
    ''' one placeholder, so the single integer parameter serves all three. For a library the first
    ''' two deletes match no rows.
    ''' </summary>
    Private Sub borrarElementoNuevo(ByVal Lv_cmd As System.Data.OleDb.OleDbCommand, ByVal Ln_codelemento As Integer)
        Lv_cmd.Parameters.Clear()
        Lv_cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@codelemento", OleDbType.Integer)).Value = Ln_codelemento
        Lv_cmd.CommandText = "DELETE FROM NOMBRES WHERE NO_codelemento=@codelemento"
        Lv_cmd.ExecuteNonQuery()
        Lv_cmd.CommandText = "DELETE FROM DIMENSIONES WHERE DI_codelemento=@codelemento"
        Lv_cmd.ExecuteNonQuery()
        Lv_cmd.CommandText = "DELETE FROM ELEMENTO WHERE LE_codelemento=@codelemento"
        Lv_cmd.ExecuteNonQuery()
    End Sub


    ''' <summary>
    ''' Desaparece la imagen no válida si existe al cargar una imágen en el Picture
    ''' </summary>
    ''' <param name="sender">picture</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnElementImageReset(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Restores the placeholder image and hides PreviewBox. Any exception is swallowed, so the
        ' handler never surfaces an error.
        Try
            ThumbnailPicture.Image = LargeImages.Images.Item(0)
            PreviewBox.Visible = False
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Desaparece la imagen no válida si existe al cargar una imágen en el Picture
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnElementImageRemoveClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The clicked picture's grandparent must be a ucPanelInfoElemento. The image is reset,
            ' its Tag set to the txtDescripcionNuevo text and the remove icon hidden before
            ' SaveChanges stores the change under LE_nombre.
            Dim pnImagen As ucPanelInfoElemento = CType(sender, PictureBox).Parent.Parent
            pnImagen.GetPboxImagen().Image = LargeImages.Images.Item(0)
            pnImagen.GetPboxImagen().Tag = My.Resources.txtDescripcionNuevo
            pnImagen.GetImgQuitarImagen().Visible = False
            SaveChanges("LE_nombre", pnImagen.GetPboxImagen())
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OnGroupImageRemoveClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Same reset for a ucPanelInfoGrupo panel, with the Tag set to the elemento resource
            ' text and the change saved under LU_codfuentes.
            Dim pnImagen As ucPanelInfoGrupo = CType(sender, PictureBox).Parent.Parent
            pnImagen.PboxImagen.Image = LargeImages.Images(0)
            pnImagen.PboxImagen.Tag = My.Resources.elemento
            pnImagen.ImgQuitarImagen.Visible = False
            SaveChanges("LU_codfuentes", pnImagen.PboxImagen)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OnNameTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Caches the trimmed text of the sending box for the name check in OnNameValidating.
        _filterText = CType(sender, TextBox).Text.Trim
    End Sub

    Private Sub OnCodeTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Caches the trimmed text for the code check in OnCodeValidating.
        _panelSubtitle = CType(sender, TextBox).Text.Trim
    End Sub

    Private Sub OnValueTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Caches the trimmed text for the value check in OnValueValidating.
        _panelFooter = CType(sender, TextBox).Text.Trim
    End Sub


#End Region

#Region "Bucles eventos"

    Private Sub OnNameValidating(ByVal sender As Object, ByVal e As EventArgs)

        ' The loop exits after one pass, so it acts as an If. SaveChanges("texto") runs only when
        ' the cached text is non-blank and differs from the box's trimmed text.
        Do While ((_filterText.Trim.Length > 0) And Not (_filterText = CType(sender, TextBox).Text.Trim)) = True
            SaveChanges("texto", sender)
            Exit Do
        Loop
    End Sub

    Private Sub OnCodeValidating(ByVal sender As Object, ByVal e As EventArgs)

        ' As in the name check, the box text is trimmed, so trailing spaces alone are no change.
        Do While ((_panelSubtitle.Trim.Length > 0) And Not (_panelSubtitle = CType(sender, TextBox).Text.Trim)) = True

            ' Saves the edited box under "codigo".
            SaveChanges("codigo", sender)

            Exit Do
        Loop
    End Sub


    Private Sub OnValueValidating(ByVal sender As Object, ByVal e As EventArgs)

        ' As with the code, the stored value is compared against the trimmed box text.
        Do While ((_panelFooter.Trim.Length > 0) And Not (_panelFooter = CType(sender, TextBox).Text.Trim)) = True
            ' Saves under "descripcion" only when the cached footer is non-blank and no longer
            ' matches the box text.
            SaveChanges("descripcion", sender)
            Exit Do
        Loop
    End Sub

#End Region

#End Region

End Class
End Namespace
