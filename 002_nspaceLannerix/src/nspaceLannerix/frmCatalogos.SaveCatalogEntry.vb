' Shows one manufacturer's catalog record, validates and saves changes to its key and short name,
' lets the user pick or clear a logo image, and moves panels by mouse drag. All database work goes
' through the shared connection gg_cnCatalogo, which each routine opens if needed and leaves open.
' LoadSelectedImage must run before a save, because it stores the original key and short name in
' _originalKey and _originalLabel. ValidateAndSave and SaveCatalogEntry compare the text boxes
' against those values to decide what to write. _currentMode ("sinCambios", "nuevo", "modificar")
' picks the save path, and ImageBox.Tag carries the image identifier that the save code reads back
' as a string.
Imports Microsoft.Office.Interop
Imports System.IO
Imports DataLayer
Imports nspaceLannerix.AppGlobals.AppData


Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Event handler that reads the selected tree node, whose Tag is the manufacturer key and whose
    ''' Text is the short name. It fills both text boxes, records the originals and loads the logo
    ''' for that key from c_catalogo_fabricantes into ImageBox. Any exception, including one from
    ''' having no node selected, is written to the log and not shown to the user.
    ''' </summary>
    Private Sub LoadSelectedImage(sender As Object, e As EventArgs)

        Dim l_sSql As String = "select fabricante_catalogo FROM c_catalogo_fabricantes" 'String para el select
        Dim dt As DataSet 'DataSet de caracter general
        Dim da As OleDb.OleDbDataAdapter
        Dim l_elImagenLogo As Bitmap
        Dim ms As MemoryStream
        Dim l_nodoArbolSeleccionado As TreeNode
        Dim l_byte_imagen As Byte()

        Dim l_strError_funcion As String = "" 'Variable que contendrá el error en esta funcion

        Try

            l_nodoArbolSeleccionado = Me.CategoryTree.SelectedNode
            ' Resets the mode so a later save takes the edit path in ValidateAndSave rather than
            ' the "nuevo" path.
            _currentMode = "sinCambios"
            Me.CaptionLabel.Text = "Ver Información del Fabricante"
            Me.BodyPanel.Visible = False
            Me.HeaderPanel.Visible = False

            ' Centers the panel on the form; for a form 800 wide and a panel 300 wide, X is
            ' (800-300)/2 = 250. The Double result is converted to Integer, so a half value such
            ' as 249.5 rounds to the even 250.
            Me.FooterPanel.Location = New System.Drawing.Point(((Me.Width - Me.FooterPanel.Width) / 2), ((Me.Height - Me.FooterPanel.Height) / 2))
            Me.FooterPanel.Visible = True

            'Se ponen los datos generales del fabricante
            Me.SearchTextBox.Text = CStr(l_nodoArbolSeleccionado.Tag)
            Me.NameTextBox.Text = l_nodoArbolSeleccionado.Text.Trim
            ' These originals let SaveCatalogEntry find the row by its old key and tell which of
            ' the two fields was edited.
            _originalKey = Me.SearchTextBox.Text
            _originalLabel = Me.NameTextBox.Text


            dt = New DataSet 'Se inicializa el dataset

            ' Single quotes are doubled so that a key such as A'B is sent as A''B inside the SQL
            ' literal.
            da = New OleDb.OleDbDataAdapter("select * FROM c_catalogo_fabricantes where fabricante_catalogo = '" & _originalKey.Replace("'", "''") & "';", gg_cnCatalogo) 'Carga la información del Fabricante de la BD
            da.Fill(dt, "c_catalogo_fabricantes")

            'Si no hay imagen, carga una por defecto
            If dt.Tables("c_catalogo_fabricantes").Rows.Count = 0 Then
                ' With no row for the key, the first image of LargeImages is shown, the logo box
                ' is hidden and ImageBox.Tag keeps whatever value it had.
                l_elImagenLogo = Me.LargeImages.Images.Item(0)
                Me.LogoBox.Visible = False
            Else
                ' The first row's imagen_fabricante value is passed to descomprimir; if that
                ' returns Nothing, the raw imagen_fab column is used as the image bytes instead.
                l_byte_imagen = descomprimir(dt.Tables("c_catalogo_fabricantes").Rows(0).Item("imagen_fabricante")) 'Se captura la imagen y se decomprimen los datos
                If l_byte_imagen Is Nothing Then
                    l_byte_imagen = dt.Tables("c_catalogo_fabricantes").Rows(0).Item("imagen_fab")
                End If

                ' The stream is not closed, because a Bitmap built from a stream needs that stream
                ' to stay open for the bitmap's lifetime.
                ms = New IO.MemoryStream(l_byte_imagen)
                l_elImagenLogo = New System.Drawing.Bitmap(ms)
                Me.LogoBox.Visible = True

                ' The stored id goes into the Tag, which SaveCatalogEntry later converts to a
                ' string to choose between its default-image and chosen-image branches.
                Me.ImageBox.Tag = dt.Tables("c_catalogo_fabricantes").Rows(0).Item("id_imagen_fabricante")
            End If
            Me.ImageBox.Image = l_elImagenLogo
            ' The key is read-only in this view, and the grey background marks it as not editable.
            Me.SearchTextBox.ReadOnly = True
            Me.SearchTextBox.BackColor = Color.Gainsboro
            Me.NameTextBox.Focus()

        Catch ex As Exception
            escribirFicheroLog("Lannerix.Lannerix[frmCatalogos].Mostrar_informacion_fabricante ---> " & _
                               ex.TargetSite.Name & " - " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Hides the panel that LoadSelectedImage centers and shows.
    ''' </summary>
    Private Sub HideLoadingPanel(sender As Object, e As EventArgs)
        Me.FooterPanel.Visible = False
    End Sub

    ''' <summary>
    ''' Returns False on the first failed check, in this order: empty key, empty short name, a
    ''' middle dot in the key, a middle dot in the short name. Each failure shows a warning and
    ''' moves focus to the offending box. Valid input is then saved through SaveEntry(1) in "nuevo"
    ''' mode and through SaveCatalogEntry otherwise. Exceptions are shown in full and return False.
    ''' </summary>
    Private Function ValidateAndSave() As Boolean
        Dim strFabricanteNuevo As String = ""
        Dim strNombreCortoNuevo As String = ""
        Dim cm As OleDb.OleDbCommand
        Dim l_arraySeparadoFabricante() As String
        Dim l_arraySeparadoNombreCorto() As String
        Dim l_valor As Integer
        Dim l_nodo() As TreeNode
        Dim l_comprobador As Boolean

        Try
            If gg_cnCatalogo.State <> ConnectionState.Open Then
                gg_cnCatalogo.Open()
            End If

            Dim l_valor1 As Integer

            cm = gg_cnCatalogo.CreateCommand

            strFabricanteNuevo = Me.SearchTextBox.Text.Trim
            strNombreCortoNuevo = Me.NameTextBox.Text.Trim

            ' Splitting on the middle dot gives one part when the character is absent and two or
            ' more when present; for example, "AB·C" gives 2, which is rejected below. An empty
            ' string also gives one part, but the empty checks run first.
            l_arraySeparadoFabricante = strFabricanteNuevo.Split("·"c)
            l_arraySeparadoNombreCorto = strNombreCortoNuevo.Split("·"c)

            If strFabricanteNuevo.Length = 0 Then 'Si el String del Fabricante esta vacio
                MessageBox.Show("Escriba un Fabricante Válido", "Faltan Datos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.SearchTextBox.Focus()
                Return False
            ElseIf strNombreCortoNuevo.Length = 0 Then 'Si el String del Nombre corto esta vacio
                MessageBox.Show("Escriba un Nombre Corto Válido", "Faltan Datos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.NameTextBox.Focus()
                Return False
            ElseIf l_arraySeparadoFabricante.Length > 1 Then 'Si el String del Fabricante contiene el punto medio
                MessageBox.Show("El Fabricante no debe contener la carácter" & "·" & "punto medio)", "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.SearchTextBox.SelectAll()
                Me.SearchTextBox.Focus()
                Return False
            ElseIf l_arraySeparadoNombreCorto.Length > 1 Then 'Si el String del Nombre corto contiene el punto medio
                MessageBox.Show("El Nombre Corto no debe contener la carácter" & "·" & "punto medio)", "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.NameTextBox.SelectAll()
                Me.NameTextBox.Focus()
                Return False
            Else

                ' In "nuevo" mode the duplicate count compares the short name typed in NameTextBox
                ' against the fabricante_catalogo column. The save runs only when that count is
                ' zero.
                If Me._currentMode = "nuevo" Then 'Si estoy creando un nuevo Fabricante
                    cm.CommandText = "select count(*) from c_catalogo_fabricantes where fabricante_catalogo = '" & strNombreCortoNuevo.Replace("'", "''") & "';"
                    ' ExecuteScalar returns an Object holding the count, which is implicitly
                    ' converted to Integer.
                    l_valor = cm.ExecuteScalar
                    If l_valor = 0 Then 'Si el nombre del Stock no esta repertido, lo puede guardar
                        ' Only SaveEntry's Boolean result is used here. On success, the whole
                        ' tree, all levels included, is searched for a node keyed by the new key
                        ' followed by Chr(27), and the first match is selected. With no match, the
                        ' selection is left unchanged.
                        If Me.SaveEntry(1) = True Then

                            l_nodo = Me.CategoryTree.Nodes.Find(strFabricanteNuevo & Chr(27), True)
                            If l_nodo.Length > 0 Then
                                Me.CategoryTree.SelectedNode = l_nodo(0)
                            End If
                        Else
                            Return False
                        End If
                    Else
                        MessageBox.Show("El Acrónimo del Fabricante ya existe en la BD. Cambielo para continuar", "Nombre Duplicado", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.NameTextBox.SelectAll()
                        Me.NameTextBox.Focus()
                        Return False
                    End If
                Else
                    ' In edit mode the duplicate lookup is skipped when the trimmed short name
                    ' equals the trimmed original. Otherwise the save goes ahead only if no row's
                    ' fabricante_catalogo equals the new short name.
                    l_comprobador = False

                    'si el nombre corto del fabricante no se ha cambiado, no busca duplicados, si no, por si acaso buscará
                    If Trim(_originalLabel) = strNombreCortoNuevo Then
                        l_comprobador = True
                    Else
                        cm.CommandText = "select count(*) from c_catalogo_fabricantes where fabricante_catalogo = '" & strNombreCortoNuevo.Replace("'", "''") & "';"
                        l_valor1 = cm.ExecuteScalar
                        If l_valor1 = 0 Then
                            l_comprobador = True
                        Else
                            l_comprobador = False
                        End If
                    End If


                    If l_comprobador = True Then

                        ' The Boolean result of SaveCatalogEntry becomes this function's result.
                        If Me.SaveCatalogEntry() = False Then
                            Return False

                        End If
                        Return True
                    Else
                        MessageBox.Show("El Acrónimo del Fabricante ya existe en la BD. Cambielo para continuar", "Nombre Duplicado", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.NameTextBox.SelectAll()
                        Me.NameTextBox.Focus()
                        Return False
                    End If

                End If
            End If

            ' Reached only from the "nuevo" path after SaveEntry returned True, because the edit
            ' path returns inside its own branch.
            Return True

        Catch ex As Exception
            ' Shows the full exception text to the user and reports failure.
            MessageBox.Show(ex.ToString, "", MessageBoxButtons.OK)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Compares the trimmed boxes with _originalKey and _originalLabel and takes one of three
    ''' paths: key changed, only short name changed, or nothing changed. The key-changed path writes
    ''' its own image updates and returns early. The other two paths fall through to the image block
    ''' at the end. It returns False on a duplicate key or any exception.
    ''' </summary>
    Private Function SaveCatalogEntry() As Boolean

        Dim cm As OleDb.OleDbCommand
        Dim strFabricante As String
        Dim strNombreCorto As String
        Dim l_Imagen As Image
        Dim ms As IO.MemoryStream
        Dim l_strImagen As String
        Dim l_arrayImagen As Byte()
        Dim l_valor As Integer

        ' One stream serves both image blocks; because the key-changed path returns before the
        ' final block, a single call writes to it at most once.
        ms = New IO.MemoryStream

        l_strImagen = "" 'asignamos por defecto un valor a la ruta imagen

        Try


            If gg_cnCatalogo.State <> ConnectionState.Open Then
                gg_cnCatalogo.Open()
            End If

            cm = gg_cnCatalogo.CreateCommand

            strFabricante = Me.SearchTextBox.Text.Trim 'Obtiene el valor del Fabricante
            strNombreCorto = Me.NameTextBox.Text.Trim 'Obtiene el valor del Nombre Corto

            ' The comparison is case-sensitive, so changing "abc" to "ABC" enters this branch.
            If Me._originalKey <> strFabricante Then 'Si lo cambiado, ha sido el Fabricante


                Dim l_nodoRepetido As Integer
                l_nodoRepetido = 0

                ' A change of case only, such as "abc" to "ABC", skips the duplicate count, so
                ' l_nodoRepetido stays 0 and the rename proceeds.
                If Me._originalKey.ToUpper <> strFabricante.ToUpper Then 'Si el Fabricante no es sensitivo a mayusculas

                    cm.CommandText = "select count(*) from c_catalogo_fabricantes where fabricante_catalogo = '" & strFabricante.Replace("'", "''") & "';"
                    l_nodoRepetido = cm.ExecuteScalar
                End If

                ' The tree node is changed before any statement runs, so if a later statement
                ' throws, the tree shows the new values while the method returns False.
                If l_nodoRepetido = 0 Then
                    Me.CategoryTree.SelectedNode.Text = strNombreCorto 'Modifica el nodo del TreeView
                    Me.CategoryTree.SelectedNode.Tag = strFabricante 'Modifica el nodo del TreeView

                    ' Renames the row found by its old key, writing the new key and the new short
                    ' name in one statement.
                    cm.CommandText = "update c_catalogo_fabricantes set fabricante_catalogo = '" & strFabricante.Replace("'", "''") & "', fabricante = '" & strNombreCorto.Replace("'", "''") & "' where fabricante_catalogo = '" & _originalKey.Replace("'", "''") & "';"
                    cm.ExecuteNonQuery()

                    ' cat_material rows whose fabricante equals the new short name receive the new
                    ' key in fabricante_cat.
                    cm.CommandText = "update cat_material set fabricante_cat= '" & strFabricante.Replace("'", "''") & "' where fabricante= '" & strNombreCorto.Replace("'", "''") & "';"
                    cm.ExecuteNonQuery()
                    ' OleDb binds parameters by the order in which they are added, so this one
                    ' value fills the one placeholder. The parameters are cleared afterwards so
                    ' the string-built statements that follow carry none.
                    cm.CommandText = "select fab_cat_catalogo from c_catalogo_fabricantes where fabricante_catalogo = @fabricante_catalogo"
                    cm.Parameters.Add("@fabricante_catalogo", OleDb.OleDbType.VarChar).Value = strFabricante
                    ' The renamed row's fab_cat_catalogo value is the number written into the
                    ' logotipo and id_imagen_fabricante columns below.
                    l_valor = cm.ExecuteScalar()
                    cm.Parameters.Clear()

                    l_Imagen = Me.ImageBox.Image
                    ' The shown image is saved as JPEG into memory and passed through comprimir.
                    ' These bytes are used only by the insert in the not-found branch.
                    l_Imagen.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                    l_arrayImagen = ms.ToArray()
                    l_arrayImagen = comprimir(l_arrayImagen)

                    ' Convert.ToString turns a Tag of Nothing into an empty string, which selects
                    ' the first branch. The "SinImagen" value set by ClearImage is non-empty and
                    ' goes to the else branch.
                    l_strImagen = Convert.ToString(Me.ImageBox.Tag)

                    If l_strImagen.Trim.Length = 0 Then
                        cm.CommandText = "update cat_material set logotipo = " & l_valor & " where fabricante_cat = '" & strFabricante.Replace("'", "''") & "';"
                        cm.ExecuteNonQuery()
                    Else
                        'se comprueba si la imagen que se va a introducir y que esta en la tabla de imagenes, ya estaba anteriormente en la BD, si lo esta, hay que modificar el valor de la tabla artitulos por el indice de la imagen que la representaba
                        cm.CommandText = "select indice from cat_imagenes where nombre_imagen = '" & l_strImagen.Replace("'", "''") & "'"
                        Dim l_indice_imagen_anterior As Integer
                        l_indice_imagen_anterior = cm.ExecuteScalar

                        If l_indice_imagen_anterior = 0 Then
                            'si el Tag de la imagen esta vacio, esta no estaba en la tabla articulos
                            cm = gg_cnCatalogo.CreateCommand
                            cm.Parameters.Add("nombre_imagen", OleDb.OleDbType.VarChar).Value = strFabricante
                            cm.Parameters.Add("imagen", OleDb.OleDbType.LongVarBinary, l_arrayImagen.Length).Value = l_arrayImagen
                            cm.Parameters.Add("url", OleDb.OleDbType.VarChar).Value = l_strImagen
                            cm.CommandText = "insert into cat_imagenes (nombre_imagen, imagen, url) values (@nombre_imagen, @imagen, @url);"
                            cm.ExecuteNonQuery()


                            cm.CommandText = "update cat_material set logotipo= " & l_valor & " where fabricante_cat = '" & strFabricante.Replace("'", "''") & "';"
                            cm.ExecuteNonQuery()

                            'se busca el indice de la imagen que se ha metido en la tabla de imagenes (el campo de autoincremento)
                            cm.CommandText = "select @@identity;"
                            Dim l_indice As Integer
                            l_indice = cm.ExecuteScalar

                            ' cat_material rows whose logotipo equals the new identity value get
                            ' id_imagen_fabricante set to l_valor.
                            cm.CommandText = "update cat_material set id_imagen_fabricante= " & l_valor & " where logotipo = " & l_indice & ";"
                            cm.ExecuteNonQuery()
                        Else
                            'la imagen ya estaba anteriormente en la BD
                            cm = gg_cnCatalogo.CreateCommand
                            cm.Parameters.Add("url", OleDb.OleDbType.VarChar).Value = l_strImagen

                            cm.CommandText = "select indice from cat_imagenes where url = @url"
                            Dim l_indice_imagen As Integer
                            l_indice_imagen = cm.ExecuteScalar()

                            cm.CommandText = "update cat_material set logotipo= " & l_valor & " where fabricante_cat = '" & strFabricante.Replace("'", "''") & "';"
                            cm.ExecuteNonQuery()

                            cm.CommandText = "update cat_material set id_imagen_fabricante= " & l_valor & " where logotipo = " & l_indice_imagen & ";"
                            cm.ExecuteNonQuery()
                        End If


                    End If

                    Return True
                Else
                    ' The new key already exists with a different spelling, so nothing is written,
                    ' focus returns to the key box and the method reports failure.
                    MessageBox.Show("El Acrónimo del Fabricante ya existe. Cambielo para continuar",
                                    "Nombre Duplicado", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.SearchTextBox.Focus()
                    Return False

                End If


            ElseIf Me._originalLabel <> strNombreCorto Then 'Si lo cambiado, ha sido el Nombre corto
                ' Only the short name changed: the node text is updated, the key stays the same,
                ' the row is updated by key and the mode goes back to "sinCambios".
                Me.CategoryTree.SelectedNode.Text = Me.NameTextBox.Text.Trim
                Me.CategoryTree.SelectedNode.Tag = strFabricante
                cm.CommandText = "update c_catalogo_fabricantes set fabricante = '" & strNombreCorto.Replace("'", "''") & "' where fabricante_catalogo= '" & strFabricante.Replace("'", "''") & "';"
                cm.ExecuteNonQuery()
                Me._currentMode = "sinCambios"
            Else 'Ninguno de los dos campos ha cambiado.
                ' Nothing changed, so only the mode is reset; the image block below still runs.
                Me._currentMode = "sinCambios"

            End If

            'Actualiza la imagen en la BD
            cm.CommandText = "select fab_cat_catalogo from c_catalogo_fabricantes where fabricante_catalogo = '" & strFabricante.Replace("'", "''") & "';"
            l_valor = cm.ExecuteScalar

            l_Imagen = Me.ImageBox.Image
            l_Imagen.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
            l_arrayImagen = ms.ToArray()
            l_arrayImagen = comprimir(l_arrayImagen)

            l_strImagen = Convert.ToString(Me.ImageBox.Tag)

            ' An empty Tag sets the manufacturer row's logotipo to l_valor.
            If l_strImagen.Trim.Length = 0 Then 'Hay imagen por defecto.
                cm.CommandText = "update c_catalogo_fabricantes set logotipo = " & l_valor & " where fabricante_catalogo = '" & strFabricante.Replace("'", "''") & "';"
                cm.ExecuteNonQuery()
            Else 'El usuario ha escogido una imagen
                ' Counts manufacturer rows whose imagen column equals the Tag string to decide
                ' between inserting and relinking.
                cm.CommandText = "select count(*) from c_catalogo_fabricantes where imagen = '" & l_strImagen.Replace("'", "''") & "';" 'Se comprueba si la imagen que se va a introducir y que esta en la tabla de imagenes, ya estaba anteriormente en la BD, 1º Vez y 2º Nombre
                Dim l_validador_imagen As Integer
                l_validador_imagen = cm.ExecuteScalar

                ' On a zero count it inserts a row with the key, the compressed bytes and the Tag
                ' as url, then sets imagen_fab by key. It then reads the new identity value and
                ' adds a link row to imagen_fabricantes.
                If l_validador_imagen = 0 Then 'si el Tag de la imagen esta vacio, esta no estaba en la tabla de Stock(Comprueba el nombre)

                    cm = gg_cnCatalogo.CreateCommand
                    cm.Parameters.Add("fabricante_catalogo", OleDb.OleDbType.VarChar).Value = strFabricante
                    cm.Parameters.Add("imagen_fab", OleDb.OleDbType.LongVarBinary, l_arrayImagen.Length).Value = l_arrayImagen
                    cm.Parameters.Add("url", OleDb.OleDbType.VarChar).Value = l_strImagen
                    cm.CommandText = "insert into c_catalogo_fabricantes (fabricante_catalogo, imagen_fab, url) values (@fabricante_catalogo, @imagen_fab, @url);"
                    cm.ExecuteNonQuery()

                    cm.CommandText = "update c_catalogo_fabricantes set imagen_fab= " & l_valor & " where fabricante_catalogo = '" & strFabricante.Replace("'", "''") & "';"
                    cm.ExecuteNonQuery()

                    cm.CommandText = "select @@identity;" 'Se busca el indice de la imagen que se ha metido en la tabla de imagenes (el campo de autoincremento)
                    Dim l_indice_fabricante As Integer
                    l_indice_fabricante = cm.ExecuteScalar

                    ' Both numbers are written as quoted text; with l_valor 12 and identity 40,
                    ' the values are ('12','40').
                    cm.CommandText = "insert into imagen_fabricantes(fab_cat_catalogo,imagen_fabricante_catalogo) values ('" & l_valor & "','" & l_indice_fabricante & "');"
                    cm.ExecuteNonQuery()

                Else 'la imagen ya estaba anteriormente en la BD

                    ' For an existing image, the Tag string is the parameter used to look up
                    ' fabricante_catalogo in imagen_fabricantes. The result is converted to
                    ' Integer, so no match gives 0.
                    cm = gg_cnCatalogo.CreateCommand
                    cm.Parameters.Add("imagen_fabricante", OleDb.OleDbType.VarChar).Value = l_strImagen

                    cm.CommandText = "select fabricante_catalogo from imagen_fabricantes where imagen_fabricante_catalogo = @imagen_fabricante"
                    Dim l_indice_fabricante_anterior As Integer
                    l_indice_fabricante_anterior = cm.ExecuteScalar()

                    cm.CommandText = "update c_catalogo_fabricantes set imagen_fab= " & l_valor & " where fabricante_catalogo = '" & strFabricante.Replace("'", "''") & "';"
                    cm.ExecuteNonQuery()

                    ' Link rows that pointed at the value just looked up are repointed to l_valor.
                    cm.CommandText = "update imagen_fabricantes set imagen_fabricante_catalogo = " & l_valor & " where imagen_fabricante_catalogo= " & l_indice_fabricante_anterior & ";"
                    cm.ExecuteNonQuery()

                End If
            End If

            Return True

        Catch ex As Exception
            ' The statements run directly on the connection without a transaction object, so those
            ' executed before the exception stay applied. The user sees the exception text.
            MessageBox.Show(ex.ToString, "Error y Rollback de Inserción Fabricante", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Opens the file dialog with four image filters. If the chosen picture is taller or wider than
    ''' 128 pixels, it is replaced by the stream AddImage returns for (image, 100, 170, True), and
    ''' the loaded original is disposed. A smaller image is shown as loaded, and Image.FromFile
    ''' keeps its file locked while that image is alive.
    ''' </summary>
    Private Sub BrowseImage(sender As Object, e As EventArgs)
        '''' <summary>Seleccione el logotipo del fabricante que debe ser la foto o imagen de la marca, en caso de haber estado bien se le presenta en el PictureBox</summary>
        Dim file_imagen As FileInfo 'Fichero FileInfo
        Dim l_rutaFichero As String 'Ruta del fichero
        Dim l_miNewImagen As Image 'Imagen
        Dim l_curHeight, l_curWidth As Integer
        ' This default is replaced when the dialog returns OK and is otherwise unused.
        l_rutaFichero = "C:\" 'asignamos por defecto un valor a la ruta imagen
        l_curHeight = 128
        l_curWidth = 128
        Try

            Me.FileDialog.Filter = "Archivos JPG(*.jpg)|*.jpg|Archivos JPEG(*.Jpeg)|*.Jpeg|Archivos PNG(*.png)|*.png|Archivos BMP(*.bmp)|*.bmp"
            Dim l_resultado_imagen As DialogResult = Me.FileDialog.ShowDialog()

            If l_resultado_imagen = DialogResult.OK Then
                l_rutaFichero = Me.FileDialog.FileName
                file_imagen = New IO.FileInfo(l_rutaFichero)
                Dim myimage As Image = System.Drawing.Image.FromFile(l_rutaFichero)
                Dim l_infoImagen As System.Drawing.Size
                l_infoImagen = myimage.Size

                ' Either side triggers resizing: a 200x100 image passes on width, while a 128x128
                ' image does not pass.
                If l_curHeight < l_infoImagen.Height Or l_curWidth < l_infoImagen.Width Then

                    Dim l_memImagenJPEGRedimensionada As MemoryStream
                    l_memImagenJPEGRedimensionada = AddImage(myimage, 100, 170, True)

                    ' The stream stays open because the image decoded from it depends on it.
                    l_miNewImagen = Bitmap.FromStream(l_memImagenJPEGRedimensionada)
                    myimage.Dispose()

                    Me.ImageBox.Image = l_miNewImagen

                Else
                    Me.ImageBox.Image = myimage
                End If


                Me.LogoBox.Visible = True
                ' Only the file name, such as "logo.png", is stored without its folder, and
                ' SaveCatalogEntry later uses it as the url or name value.
                Me.ImageBox.Tag = file_imagen.Name
            End If

        Catch ex As Exception
            escribirFicheroLog("Lannerix.Lannerix[frmFabricantes].a_Buscar_Imagen------->" & _
                               ex.TargetSite.Name & " - " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Resets to the first LargeImages image and hides the logo box. The Tag becomes "SinImagen",
    ''' which is non-empty, so SaveCatalogEntry treats it as a chosen image. Any exception is
    ''' ignored.
    ''' </summary>
    Private Sub ClearImage(sender As Object, e As EventArgs)
        Try
            Me.ImageBox.Image = Me.LargeImages.Images(0)
            Me.ImageBox.Tag = "SinImagen"
            Me.LogoBox.Visible = False
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Switches to "modificar" mode and fills CodeTextBox and TitleTextBox from
    ''' c_catalogo_fabricantes. It then shows BodyPanel centered the same way LoadSelectedImage
    ''' centers the footer. Errors are written to the log.
    ''' </summary>
    Private Sub NewCatalogItem(sender As Object, e As EventArgs)
        Dim cm As OleDb.OleDbCommand
        Try
            Dim l_nodo As TreeNode
            Dim l_iFabricante, l_iNombreCorto As String

            l_nodo = Me.CategoryTree.SelectedNode
            Me._currentMode = "modificar"
            Me.CaptionLabel.Text = "Modificar Fabricante"

            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If

            cm = gg_cnCatalogo.CreateCommand

            ' With no WHERE clause, ExecuteScalar returns the first column of whichever row the
            ' query returns first.
            cm.CommandText = "select fabricante_catalogo from c_catalogo_fabricantes"
            l_iFabricante = cm.ExecuteScalar
            cm.CommandText = "select nombre_corto from c_catalogo_fabricantes"
            l_iNombreCorto = cm.ExecuteScalar

            Me.CodeTextBox.Text = l_iFabricante
            Me.TitleTextBox.Text = l_iNombreCorto
            Me.BodyPanel.Visible = True

            Me.BodyPanel.Location = New System.Drawing.Point(((Me.Width - Me.BodyPanel.Width) / 2), ((Me.Height - Me.BodyPanel.Height) / 2))

            Me.HeaderPanel.Visible = False
            Me.FooterPanel.Visible = False
            Me.SearchTextBox.Focus()

        Catch ex As Exception
            escribirFicheroLog("Lannerix.Lannerix[frmFabricantes].Modif_Fabricante------>" & _
                               ex.TargetSite.Name & " - " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Hides the panel shown by NewCatalogItem.
    ''' </summary>
    Private Sub HideEntryPanel(sender As Object, e As EventArgs)
        Me.BodyPanel.Visible = False
    End Sub

    ''' <summary>
    ''' Splits g_fabricante_catalogo on the underscore: part 1 names the table for the first update
    ''' and part 0 the table for the second, so "A_B" updates B, then A. Without an underscore,
    ''' index 1 throws, the error is logged and no update runs. Neither update has a WHERE clause,
    ''' so every row's fabricante column is set. The success message appears only after both
    ''' statements run.
    ''' </summary>
    Private Sub SaveManufacturerPair()
        Dim cm As OleDb.OleDbCommand
        ' This initial query text is replaced by a table name before it is ever used.
        Dim l_complemento As String = "Select * from catalogo_stocks"
        Dim l_venlace_fabricante As String = ""

        Try
            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If

            cm = gg_cnCatalogo.CreateCommand()
            l_complemento = Me.g_fabricante_catalogo.Split("_"c)(1)
            l_venlace_fabricante = Me.g_fabricante_catalogo.Split("_"c)(0)

            cm.Parameters.Add("@fabricante_catalogo", OleDb.OleDbType.VarChar).Value = Me.CodeTextBox.Text


            cm.CommandText = "Update " & l_complemento & " set fabricante = @fabricante_catalogo"

            cm.ExecuteNonQuery()

            ' Clearing leaves the second statement with only its own value, since OleDb matches
            ' parameters by order.
            cm.Parameters.Clear()
            cm.Parameters.Add("@nombre_corto", OleDb.OleDbType.VarChar).Value = Me.TitleTextBox.Text

            cm.CommandText = "Update " & l_venlace_fabricante & " set fabricante = @nombre_corto"

            cm.ExecuteNonQuery()

            MessageBox.Show("Información Modificada Correctamente", "Información Catálogos", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            escribirFicheroLog("Lannerix.Lannerix[frmFabricantes].Boton_Aceptar_Mod_Fabricante------->" & _
                               ex.TargetSite.Name & " - " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Hides the list panel and removes every control from the flow panel. Controls.Clear detaches
    ''' the controls without disposing them.
    ''' </summary>
    Private Sub CloseDetailPanel(sender As Object, e As EventArgs)
        Me.ListPanel.Visible = False
        Me.GetCatalogFlowPanel.Controls.Clear()
    End Sub

    ''' <summary>
    ''' Marks the button as pressed; dragging starts on the next mouse move.
    ''' </summary>
    Private Sub HandlePanelMouseDown(sender As Object, e As MouseEventArgs)
        Me._isMouseDown = True
    End Sub

    ''' <summary>
    ''' Clearing both flags makes the next drag record a fresh start point.
    ''' </summary>
    Private Sub HandlePanelMouseUp(sender As Object, e As MouseEventArgs)
        Me._isMouseDown = False
        Me._isDragging = False
    End Sub

    ''' <summary>
    ''' The first move after a press records the pointer position. Each move then shifts HeaderPanel
    ''' by the offset from that point; a start of (10,5) and a move at (14,7) moves the panel by
    ''' (4,2).
    ''' </summary>
    Private Sub HandlePanelMouseMove(sender As Object, e As MouseEventArgs)
        If Me._isMouseDown = True Then
            If Me._isDragging = False Then
                Me._isDragging = True
                Me._dragStartX = e.X
                Me._dragStartY = e.Y
            End If
            Me.HeaderPanel.Location = New Point(Me.HeaderPanel.Location.X + e.X - Me._dragStartX, Me.HeaderPanel.Location.Y + e.Y - Me._dragStartY)
        End If
    End Sub

    ''' <summary>
    ''' Sets a second flag that the move handler above does not read.
    ''' </summary>
    Private Sub HandleHeaderMouseDown(sender As Object, e As MouseEventArgs)
        Me._isDragging2 = True
    End Sub

    ''' <summary>
    ''' Clears the second pair of drag flags when the button is released.
    ''' </summary>
    Private Sub HandleHeaderMouseUp(sender As Object, e As MouseEventArgs)
        Me._isDragging2 = False
        Me._isPanelDragging = False
    End Sub

End Class
End Namespace
