Imports System.IO
Imports Microsoft.Office.Interop
Imports DataLayer.DL_General

Namespace nspaceLannerix
    Partial Public Class frmCatalogosSimple
        Inherits System.Windows.Forms.Form

        '***********************************************************************************************************************
        '   Variables usadas para mover la entrada del nuevo-editar nodo padre
        '***********************************************************************************************************************

        Private Sub ResetDragState(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            ' Clearing both flags stops DragPanel from moving anything until _dragArmed is set
            ' again, and clearing _dragging makes the next drag record a fresh start point instead
            ' of reusing the old one.
            _dragArmed = False
            _dragging = False
        End Sub

        ''' <summary>
        ''' Moves NewFolderPanel while _dragArmed is set. The first move after arming only records
        ''' the cursor position in _dragStartX2/_dragStartY2, and every move then shifts the panel
        ''' by the cursor's offset from that recorded point.
        ''' </summary>
        Private Sub DragPanel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            If (Me._dragArmed) Then
                If _dragging = False Then
                    _dragging = True
                    Me._dragStartX2 = e.X
                    Me._dragStartY2 = e.Y
                End If
                ' New position is the current location plus the cursor delta. Example: start
                ' (10,5), panel at (100,50), cursor now at (14,7) gives (14+100-10, 7+50-5) =
                ' (104,52).
                NewFolderPanel.Location = New System.Drawing.Point(e.X + NewFolderPanel.Location.X - Me._dragStartX2, e.Y + NewFolderPanel.Location.Y - Me._dragStartY2)
            End If
        End Sub

        ''' <summary>
        ''' Reads the code from QuantityTextBox and the name from PriceTextBox, both trimmed, and
        ''' validates them. It then takes one of two paths chosen by _currentMode: the first checks
        ''' the name with a count query and calls the one-argument SaveCatalogEntry overload, and
        ''' the other checks the name and hands off to SaveEntryWithImage. Every rejection shows a
        ''' warning, puts focus on the offending box and returns False. Any exception is shown in
        ''' full and also returns False.
        ''' </summary>
        Private Function SaveCatalogEntry() As Boolean

            Dim v_codigoPartes(), v_nombrePartes() As String
            Dim v_comando As OleDb.OleDbCommand
            Dim v_codigo As String = AppStrings.ConfigTexts.GetString(741581135)
            Dim v_nombre As String = AppGlobals.ErrorTexts.GetString(741581146)
            Dim v_registros As Integer
            Dim v_nodos_encontrados() As TreeNode
            Dim v_validado_nodo_padre_ppal As Boolean
            Dim v_registros_nombre As Integer

            Try

                ' The shared catalog connection is opened only when it is not already open, and it
                ' is left open afterwards for the other methods that use it.
                If AppGlobals.AppData.gg_cnCatalogo.State <> ConnectionState.Open Then AppGlobals.AppData.gg_cnCatalogo.Open()
                v_comando = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()

                v_codigo = QuantityTextBox.Text.Trim
                v_nombre = PriceTextBox.Text.Trim
                ' Splitting on the middle dot yields more than one part exactly when the text
                ' contains that character, so the checks below use the part count to reject it.
                ' Example: "A·B" splits into 2 parts and is refused, while "AB" stays as 1 part.
                v_codigoPartes = v_codigo.Split("·"c)
                v_nombrePartes = v_nombre.Split("·"c)

                ' The empty checks come before the separator checks, so a blank box gets the
                ' empty-field warning. A blank string would also split into a single part and pass
                ' the separator check.
                If v_codigo.Length = 0 Then
                    MessageBox.Show(AppGlobals.PromptTexts.GetString(741581386), AppStrings.MiscTexts.GetString(741581324), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    QuantityTextBox.Focus()
                    Return False
                End If
                If v_nombre.Length = 0 Then
                    MessageBox.Show(AppGlobals.CaptionTexts.GetString(741581432), AppGlobals.QueryTexts.GetString(741581517), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    PriceTextBox.Focus()
                    Return False
                End If
                If v_codigoPartes.Length > 1 Then
                    MessageBox.Show(AppGlobals.QueryTexts.GetString(741581514), AppGlobals.CaptionTexts.GetString(741581430), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    QuantityTextBox.SelectAll()
                    QuantityTextBox.Focus()
                    Return False
                End If
                If v_nombrePartes.Length > 1 Then
                    MessageBox.Show(AppGlobals.PromptTexts.GetString(741581351), AppStrings.MiscTexts.GetString(741581324), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    PriceTextBox.SelectAll()
                    PriceTextBox.Focus()
                    Return False
                End If

                ' Only the mode equal to this looked-up string takes this branch. Any other value
                ' of _currentMode falls through to the name check after it.
                If _currentMode = AppStrings.ConfigTexts.GetString(741581332) Then

                    ' The quoted name is spliced between two looked-up fragments. The scalar
                    ' result is stored as an Integer and compared with zero, so any nonzero result
                    ' refuses the entry.
                    v_comando.CommandText = AppGlobals.QueryTexts.GetString(741581515) & frmCatalogos.QuoteLiteral(v_nombre) & AppGlobals.MessageTexts.GetString(741581430)
                    v_registros = v_comando.ExecuteScalar()

                    If v_registros = 0 Then
                        ' The tree is searched at every depth for a key made of the code plus a
                        ' looked-up suffix. The first match is selected, and selection is tried
                        ' only when the overload reports success.
                        If SaveCatalogEntry(1) Then
                            v_nodos_encontrados = CategoryTree.Nodes.Find(v_codigo & AppGlobals.LabelTexts.GetString(741581313), True)
                            If v_nodos_encontrados.Length > 0 Then CategoryTree.SelectedNode = v_nodos_encontrados(0)
                        End If
                        Return True
                    End If

                    ' Reached when the name check returned nonzero. Selecting the name text lets
                    ' the user retype it straight away.
                    MessageBox.Show(AppGlobals.TitleTexts.GetString(741581699), AppGlobals.LabelTexts.GetString(741581342), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    PriceTextBox.SelectAll()
                    PriceTextBox.Focus()
                    Return False

                End If

                ' A name left unchanged from _editingDescription needs no lookup. A changed name
                ' is accepted only when its count query, built with a different closing fragment,
                ' returns zero.
                v_validado_nodo_padre_ppal = False
                ' _editingDescription is trimmed here because v_nombre is already trimmed, so
                ' surrounding spaces alone do not force a lookup.
                If Trim(_editingDescription) = v_nombre Then
                    v_validado_nodo_padre_ppal = True
                Else
                    v_comando.CommandText = AppGlobals.QueryTexts.GetString(741581515) & frmCatalogos.QuoteLiteral(v_nombre) & AppGlobals.MessageTexts.GetString(741581435)
                    v_registros_nombre = v_comando.ExecuteScalar()
                    If v_registros_nombre = 0 Then
                        v_validado_nodo_padre_ppal = True
                    Else
                        v_validado_nodo_padre_ppal = False
                    End If
                End If

                If v_validado_nodo_padre_ppal Then

                    ' SaveEntryWithImage reads the text boxes again itself rather than taking
                    ' these validated values, and its Boolean becomes this method's result.
                    If Not SaveEntryWithImage() Then Return False
                    Return True

                End If

                ' Reached only when the name changed and the count query returned a nonzero value.
                MessageBox.Show(AppStrings.ConfigTexts.GetString(741581333), AppGlobals.MessageTexts.GetString(741581429), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                PriceTextBox.SelectAll()
                PriceTextBox.Focus()

                Return False

            Catch ex As System.Exception
                ' The full exception text, stack included, is shown to the user. Returning False
                ' makes callers treat the entry as unsaved.
                MessageBox.Show(ex.ToString, AppGlobals.TitleTexts.GetString(741581110), MessageBoxButtons.OK)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Saves an edited entry and its image. When the code differs from _editingKey, it checks
        ''' that the new code is free, updates the tree node and the record, fetches an integer id
        ''' and stores the image, then returns early. When the code is unchanged, it updates the
        ''' name only if the name differs, sets _currentMode and falls through to the shared image
        ''' block at the end. Both image blocks branch on FolderImageBox.Tag: a blank tag runs one
        ''' statement with the id, and a file name either inserts a new image row or reuses an
        ''' existing one.
        ''' </summary>
        Private Function SaveEntryWithImage() As Boolean

            '*****************************************************************************************************************************************************
            '   Modificar un nodo existente
            '*****************************************************************************************************************************************************

            Dim v_comando As OleDb.OleDbCommand
            Dim v_codigo As String
            Dim imagen As System.Drawing.Image
            Dim v_tag As String
            Dim ImageData As Byte()
            Dim v_nombre As String
            ' One MemoryStream serves both image blocks. Only one of them runs per call because
            ' the changed-code branch returns before the shared block.
            Dim bits As New System.IO.MemoryStream()
            v_tag = AppGlobals.QueryTexts.GetString(741581135)
            Dim v_existeCodigo, v_codigo_imagen_simple_padre, v_existe_nombre_imagen_simple, valor_orden_insertado_simple, v_codigo_nuevo_cambiado As Integer
            Dim v_codigo_imagen, v_existe_nombre_imagen, valor_orden_insertado, v_codigo_cambiado As Integer

            Try

                If AppGlobals.AppData.gg_cnCatalogo.State <> ConnectionState.Open Then AppGlobals.AppData.gg_cnCatalogo.Open()
                v_comando = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()

                v_codigo = QuantityTextBox.Text.Trim
                v_nombre = PriceTextBox.Text.Trim

                ' This comparison is case-sensitive, while the one inside is not. Example: "ab1"
                ' edited to "AB1" enters this branch but skips the existence query, so
                ' v_existeCodigo stays 0 and the update proceeds.
                If _editingKey <> v_codigo Then

                    v_existeCodigo = 0
                    If _editingKey.ToUpper <> v_codigo.ToUpper() Then
                        v_comando.CommandText = AppGlobals.CaptionTexts.GetString(741581428) & frmCatalogos.QuoteLiteral(v_codigo) & AppStrings.MiscTexts.GetString(741581323)
                        v_existeCodigo = v_comando.ExecuteScalar()
                    End If

                    ' Zero means the new code was not found, or the change was only in letter
                    ' case. Any other value leads to the warning below.
                    If v_existeCodigo = 0 Then

                        ' Actualizamos el registro en la tabla
                        CategoryTree.SelectedNode.Text = v_nombre
                        ' The tree node is updated before the database. If a later statement
                        ' throws, the node keeps the new Text (the name) and Tag (the code) while
                        ' the catch reports the error.
                        CategoryTree.SelectedNode.Tag = v_codigo

                        ' The new code, the new name and the previous key _editingKey are each
                        ' quoted and spliced between looked-up fragments. _editingKey is the only
                        ' pre-edit value used in the statement.
                        v_comando.CommandText = AppGlobals.LabelTexts.GetString(741581340) & frmCatalogos.QuoteLiteral(v_codigo) &
                            AppGlobals.ErrorTexts.GetString(741581512) & frmCatalogos.QuoteLiteral(v_nombre) &
                            AppStrings.SqlTexts.GetString(741581417) & frmCatalogos.QuoteLiteral(_editingKey) &
                            AppStrings.ConfigTexts.GetString(741581331)
                        v_comando.ExecuteNonQuery()

                        v_comando.CommandText = AppGlobals.TitleTexts.GetString(741581423) & frmCatalogos.QuoteLiteral(v_codigo) &
                            AppStrings.SqlTexts.GetString(741581414) & frmCatalogos.QuoteLiteral(v_nombre) & AppGlobals.ErrorTexts.GetString(741581064)

                        ' The scalar, found through the new code and name, is kept as an Integer.
                        ' It is later concatenated unquoted into every image statement of this
                        ' branch.
                        v_codigo_imagen_simple_padre = v_comando.ExecuteScalar()

                        ' Guardar el logo introducido en la base de datos
                        imagen = FolderImageBox.Image
                        ' The picture is re-encoded as JPEG into the stream, copied out with
                        ' ToArray and passed through comprimir. The resulting array and its Length
                        ' are what get bound below. A missing image makes Save throw, which ends
                        ' in the catch.
                        imagen.Save(bits, Imaging.ImageFormat.Jpeg)
                        ImageData = bits.ToArray()
                        ImageData = comprimir(ImageData)

                        ' BrowseImage stores the chosen file's name, without its folder, in this
                        ' Tag. A blank value selects the single-statement branch.
                        v_tag = FolderImageBox.Tag

                        If v_tag.Trim.Length = 0 Then
                            v_comando.CommandText = AppGlobals.PromptTexts.GetString(741581395) & v_codigo_imagen_simple_padre & AppGlobals.ErrorTexts.GetString(741581317)
                            v_comando.ExecuteNonQuery()
                        Else

                            v_comando.CommandText = AppGlobals.PromptTexts.GetString(741581349) & frmCatalogos.QuoteLiteral(v_tag) & AppStrings.SqlTexts.GetString(741581145)
                            ' The count of rows matching the quoted tag decides between inserting
                            ' a new image and reusing an existing one.
                            v_existe_nombre_imagen_simple = v_comando.ExecuteScalar()

                            If v_existe_nombre_imagen_simple = 0 Then
                                ' A fresh command is created because parameters are being added.
                                ' OleDb binds parameters by position, not by name, so the order
                                ' here (code, bytes, tag) must match the placeholders in the
                                ' looked-up statement.
                                v_comando = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                                v_comando.Parameters.Add(New OleDb.OleDbParameter(AppGlobals.PromptTexts.GetString(741581346), OleDb.OleDbType.VarChar)).Value = v_codigo
                                ' The binary parameter is sized to the compressed array, not to
                                ' the raw JPEG bytes.
                                v_comando.Parameters.Add(New OleDb.OleDbParameter(AppGlobals.ErrorTexts.GetString(741581510), OleDb.OleDbType.LongVarBinary, ImageData.Length)).Value = ImageData
                                v_comando.Parameters.Add(New OleDb.OleDbParameter(AppGlobals.CaptionTexts.GetString(741581619), OleDb.OleDbType.VarChar)).Value = v_tag
                                v_comando.CommandText = AppStrings.SqlTexts.GetString(741581416)
                                v_comando.ExecuteNonQuery()

                                ' These statements run on the same command, which still carries
                                ' the three parameters. The id is spliced in first, then a scalar
                                ' is fetched and spliced together with the id into the last
                                ' statement.
                                v_comando.CommandText = AppStrings.MiscTexts.GetString(741581384) & v_codigo_imagen_simple_padre & AppStrings.SqlTexts.GetString(741581729)
                                v_comando.ExecuteNonQuery()

                                v_comando.CommandText = AppGlobals.PromptTexts.GetString(741581347)
                                valor_orden_insertado_simple = v_comando.ExecuteScalar()

                                v_comando.CommandText = AppStrings.MiscTexts.GetString(741581379) & v_codigo_imagen_simple_padre & AppStrings.MiscTexts.GetString(741581237) & valor_orden_insertado_simple & AppStrings.MiscTexts.GetString(741581074)
                                v_comando.ExecuteNonQuery()
                            Else
                                ' When the name already exists, the only bound value is the tag.
                                ' Its scalar result replaces a newly inserted value in the two
                                ' statements that follow.
                                v_comando = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                                v_comando.Parameters.Add(New OleDb.OleDbParameter(AppGlobals.ErrorTexts.GetString(741581318), OleDb.OleDbType.VarChar)).Value = v_tag
                                v_comando.CommandText = AppGlobals.PromptTexts.GetString(741581396)
                                v_codigo_nuevo_cambiado = v_comando.ExecuteScalar()

                                v_comando.CommandText = AppGlobals.QueryTexts.GetString(741581436) & v_codigo_imagen_simple_padre & AppStrings.ConfigTexts.GetString(741581329)
                                v_comando.ExecuteNonQuery()

                                v_comando.CommandText = AppGlobals.PromptTexts.GetString(741581392) & v_codigo_imagen_simple_padre & AppGlobals.PromptTexts.GetString(741580894) & v_codigo_nuevo_cambiado & AppGlobals.PromptTexts.GetString(741581034)
                                v_comando.ExecuteNonQuery()

                            End If

                        End If

                        ' Returning here keeps the shared image block below from running a second
                        ' time for a changed code.
                        Return True
                    Else
                        ' The new code is already in use. The record, the tree node and the image
                        ' are left untouched.
                        MessageBox.Show(AppGlobals.ErrorTexts.GetString(741581508), AppStrings.SqlTexts.GetString(741581410), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        QuantityTextBox.Focus()
                        Return False
                    End If

                Else

                    ' This comparison is exact, with no Trim on _editingDescription. Both outcomes
                    ' set _currentMode to different looked-up strings and move focus to
                    ' ValueTextBox.
                    If _editingDescription = v_nombre Then
                        _currentMode = AppGlobals.LabelTexts.GetString(741581339)
                        ValueTextBox.Focus()
                    Else
                        ' PriceTextBox.Text.Trim equals v_nombre here. The statement splices in
                        ' the quoted name first and the quoted code after it.
                        CategoryTree.SelectedNode.Text = PriceTextBox.Text.Trim
                        CategoryTree.SelectedNode.Tag = v_codigo
                        v_comando.CommandText = AppStrings.ConfigTexts.GetString(741581358) & frmCatalogos.QuoteLiteral(v_nombre) &
                            AppGlobals.MessageTexts.GetString(741581426) & frmCatalogos.QuoteLiteral(v_codigo) &
                            AppStrings.MiscTexts.GetString(741581321)
                        v_comando.ExecuteNonQuery()

                        _currentMode = AppGlobals.MessageTexts.GetString(741581427)
                        ValueTextBox.Focus()
                    End If

                End If

                ' Shared image block, reached only when the code did not change. The id comes from
                ' the quoted code, and the steps mirror the changed-code branch but use different
                ' looked-up fragments and v_codigo_imagen.
                v_comando.CommandText = AppGlobals.QueryTexts.GetString(741581428) & frmCatalogos.QuoteLiteral(v_codigo) & AppGlobals.PromptTexts.GetString(741581397)

                v_codigo_imagen = v_comando.ExecuteScalar()

                ' Guardar el logo introducido en la base de datos
                imagen = FolderImageBox.Image
                ' Same JPEG, ToArray and comprimir sequence as above, on the same stream.
                imagen.Save(bits, Imaging.ImageFormat.Jpeg)
                ImageData = bits.ToArray()
                ImageData = comprimir(ImageData)

                v_tag = FolderImageBox.Tag

                ' A blank tag runs a single statement with the id and stores no image bytes.
                If v_tag.Trim.Length = 0 Then
                    v_comando.CommandText = AppStrings.MiscTexts.GetString(741581384) & v_codigo_imagen & AppStrings.SqlTexts.GetString(741581729)
                    v_comando.ExecuteNonQuery()
                Else

                    v_comando.CommandText = AppStrings.MiscTexts.GetString(741581382) & frmCatalogos.QuoteLiteral(v_tag) & AppGlobals.ErrorTexts.GetString(741581064)

                    v_existe_nombre_imagen = v_comando.ExecuteScalar()

                    If v_existe_nombre_imagen = 0 Then
                        ' Parameters bind by position, so code, bytes and tag must stay in this
                        ' order.
                        v_comando = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
                        v_comando.Parameters.Add(New OleDb.OleDbParameter(AppStrings.MiscTexts.GetString(741581383), OleDb.OleDbType.VarChar)).Value = v_codigo
                        v_comando.Parameters.Add(New OleDb.OleDbParameter(AppStrings.SqlTexts.GetString(741581741), OleDb.OleDbType.LongVarBinary, ImageData.Length)).Value = ImageData
                        v_comando.Parameters.Add(New OleDb.OleDbParameter(AppGlobals.QueryTexts.GetString(741581419), OleDb.OleDbType.VarChar)).Value = v_tag
                        v_comando.CommandText = AppGlobals.ErrorTexts.GetString(741581316)
                        v_comando.ExecuteNonQuery()

                        ' After the insert, the id-based statement runs, a scalar value is read
                        ' back, and both are spliced into the final statement.
                        v_comando.CommandText = AppGlobals.PromptTexts.GetString(741581395) & v_codigo_imagen & AppGlobals.ErrorTexts.GetString(741581317)
                        v_comando.ExecuteNonQuery()

                        v_comando.CommandText = AppStrings.MiscTexts.GetString(741581381)
                        valor_orden_insertado = v_comando.ExecuteScalar()

                        v_comando.CommandText = AppGlobals.PromptTexts.GetString(741581392) & v_codigo_imagen & AppGlobals.PromptTexts.GetString(741580894) & valor_orden_insertado & AppGlobals.PromptTexts.GetString(741581034)
                        v_comando.ExecuteNonQuery()
                    Else
                        ' Reuses the existing image entry. The tag is the only bound value, and
                        ' the scalar it returns goes into the final statement together with the
                        ' id.
                        v_comando = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                        v_comando.Parameters.Add(New OleDb.OleDbParameter(AppStrings.SqlTexts.GetString(741581759), OleDb.OleDbType.VarChar)).Value = v_tag
                        v_comando.CommandText = AppStrings.MiscTexts.GetString(741581378)

                        v_codigo_cambiado = v_comando.ExecuteScalar
                        v_comando.CommandText = AppGlobals.CaptionTexts.GetString(741581748) & v_codigo_imagen & AppGlobals.MessageTexts.GetString(741581745)

                        v_comando.ExecuteNonQuery()

                        v_comando.CommandText = AppStrings.MiscTexts.GetString(741581379) & v_codigo_imagen & AppStrings.MiscTexts.GetString(741581237) & v_codigo_cambiado & AppStrings.MiscTexts.GetString(741581074)
                        v_comando.ExecuteNonQuery()

                    End If

                End If

                ' Reached in both the name-only and the unchanged cases of an unchanged code.
                Return True

            Catch ex As System.Exception
                ' Errors here use the error icon. Statements that already ran are not undone.
                MessageBox.Show(ex.ToString, AppGlobals.CaptionTexts.GetString(741581749), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Lets the user pick a picture for FolderImageBox. A picture taller or wider than 128
        ''' pixels is passed through AddImage with 100, 170 and True and reloaded from the returned
        ''' stream; otherwise it is shown as loaded. Example: 200 wide by 100 high goes through
        ''' AddImage because the width check fires, while 64 by 64 is shown directly. Cancelling the
        ''' dialog changes nothing.
        ''' </summary>
        Private Sub BrowseImage(ByVal sender As System.Object, ByVal e As System.EventArgs)

            Dim v_ruta As String = AppGlobals.LabelTexts.GetString(741581126)
            Dim v_informacion_foto As IO.FileInfo
            Dim ww, hh As Integer

            ww = 128
            hh = 128

            Try

                OpenDialog.Filter = AppGlobals.TitleTexts.GetString(741581393)
                Dim result As DialogResult
                result = OpenDialog.ShowDialog()

                If (result = Windows.Forms.DialogResult.OK) Then
                    v_ruta = OpenDialog.FileName
                    v_informacion_foto = New IO.FileInfo(v_ruta)
                    Dim imagen As System.Drawing.Image = Drawing.Image.FromFile(v_ruta)

                    ' ww and hh are both 128, so pairing ww with the height and hh with the width
                    ' does not change the outcome.
                    If (ww < imagen.Size.Height Or hh < imagen.Size.Width) Then
                        Dim bm As MemoryStream = DataLayer.DL_General.AddImage(imagen, 100, 170, True)
                        Dim nueva_imagen As System.Drawing.Image = System.Drawing.Image.FromStream(bm)
                        FolderImageBox.Image = nueva_imagen
                    Else
                        FolderImageBox.Image = imagen
                    End If

                    RemoveFolderImageBox.Visible = True

                    ' Only the file name, without its folder, is stored. SaveEntryWithImage reads
                    ' it back to choose its image branch.
                    FolderImageBox.Tag = v_informacion_foto.Name

                End If

            Catch ex As System.Exception

                ' Failures are only written to the log with the failing method's name, and the
                ' user sees no message.
                escribirFicheroLog(AppStrings.SqlTexts.GetString(741581150) & ex.TargetSite.Name & AppGlobals.QueryTexts.GetString(741581278) & ex.ToString())

            End Try

        End Sub

        ''' <summary>
        ''' Filters keys typed into FilterTextBox by setting Handled, which drops the character. In
        ''' integer mode only digits and Backspace pass. Otherwise the decimal separator is also
        ''' allowed, but only once. Example with a comma separator: "12" plus ',' is accepted,
        ''' "12,5" plus ',' is dropped, and a letter is always dropped.
        ''' </summary>
        Private Sub FilterKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

            Try

                If AppGlobals.AppData.gg_soloEnteros = True Then
                    If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Then
                        e.Handled = False
                    Else
                        e.Handled = True
                    End If
                Else
                    ' The repeated-separator test must come first, because the next condition
                    ' would accept any separator.
                    If e.KeyChar = AppGlobals.AppData.gg_separadorDecimal And FilterTextBox.Text.IndexOf(AppGlobals.AppData.gg_separadorDecimal) >= 0 Then
                        e.Handled = True
                    ElseIf (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Or e.KeyChar = AppGlobals.AppData.gg_separadorDecimal Then
                        e.Handled = False
                    Else
                        e.Handled = True
                    End If
                End If

            Catch ex As System.Exception

                escribirFicheroLog(AppStrings.ConfigTexts.GetString(741581151) & ex.TargetSite.Name & AppGlobals.ErrorTexts.GetString(741581124) & ex.ToString())

            End Try

        End Sub

        ''' <summary>
        ''' Sets _currentMode and the hint text, then fills the two summary text boxes from two
        ''' scalar queries. It then shows EditManufacturerSummaryPanel centred on the form, hides
        ''' the other two panels and focuses QuantityTextBox. Unlike the save methods, it opens the
        ''' connection only when its state is Closed.
        ''' </summary>
        Private Sub InitializeCatalog(ByVal sender As System.Object, ByVal e As System.EventArgs)

            Dim v_comando As OleDb.OleDbCommand
            Dim v_nodo As TreeNode
            Dim v_ruta_logo, v_ruta_foto As String

            Try

                v_nodo = CategoryTree.SelectedNode
                _currentMode = AppGlobals.TitleTexts.GetString(741581422)
                HintLabel.Text = AppGlobals.CaptionTexts.GetString(741581426)

                If AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Closed Then AppGlobals.AppData.gg_cnCatalogo.Open()

                v_comando = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                v_comando.CommandText = AppGlobals.QueryTexts.GetString(741581279)
                v_ruta_logo = v_comando.ExecuteScalar()

                v_comando.CommandText = AppStrings.SqlTexts.GetString(741581415)
                v_ruta_foto = v_comando.ExecuteScalar()

                Me.CatalogSummaryTextBox.Text = v_ruta_logo
                Me.ManufacturerSummaryTextBox.Text = v_ruta_foto

                Me.EditManufacturerSummaryPanel.Visible = True

                ' Centring example: an 800x600 form with a 400x200 panel gives (400-200, 300-100)
                ' = (200,200). The Double results are converted to Integer for Point.
                Me.EditManufacturerSummaryPanel.Location = New Point((Me.Width / 2) - (Me.EditManufacturerSummaryPanel.Width / 2), (Me.Height / 2) - (Me.EditManufacturerSummaryPanel.Height / 2))

                BottomPanel.Visible = False
                Me.NewFolderPanel.Visible = False

                QuantityTextBox.Focus()

            Catch ex As System.Exception
                escribirFicheroLog(AppGlobals.TitleTexts.GetString(741581121) & ex.TargetSite.Name & AppGlobals.PromptTexts.GetString(741581151) & ex.ToString())
            End Try

        End Sub

        ''' <summary>
        ''' Arms DragPreviewPanel. The preview panel uses its own flags and start point, so dragging
        ''' it never shares state with NewFolderPanel.
        ''' </summary>
        Private Sub PanelMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            _previewArmed = True
        End Sub

        ''' <summary>
        ''' Disarming and clearing _previewDragging make the next press capture a new start point.
        ''' </summary>
        Private Sub PanelMouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            _previewArmed = False
            _previewDragging = False
        End Sub

        Private Sub DragPreviewPanel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

            If Me._previewArmed Then
                If Me._previewDragging = False Then
                    Me._previewDragging = True
                    Me._previewStartX = e.X
                    Me._previewStartY = e.Y
                End If
                ' Same delta formula as DragPanel, applied to EditManufacturerSummaryPanel.
                Me.EditManufacturerSummaryPanel.Location = New Point(e.X + Me.EditManufacturerSummaryPanel.Location.X - Me._previewStartX, e.Y + Me.EditManufacturerSummaryPanel.Location.Y - Me._previewStartY)
            End If

        End Sub

        ''' <summary>
        ''' Only hides the panel. Text edited in it is not saved.
        ''' </summary>
        Private Sub HidePreviewPanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
            EditManufacturerSummaryPanel.Visible = False
        End Sub

        ''' <summary>
        ''' Writes the two summary text boxes back using ids taken from g_fabricante_catalogo split
        ''' on "_". Example: "12_34" gives "34" for the first statement and "12" for the second. A
        ''' value with no underscore makes index 1 fail, and the error is only logged.
        ''' </summary>
        Private Sub SaveManufacturerInfo()

            Dim v_comando As OleDb.OleDbCommand
            Dim v_ruta_logo As String = AppStrings.MiscTexts.GetString(741581125)
            Dim v_ruta_foto As String = AppGlobals.MessageTexts.GetString(741581149)

            Try

                If AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Closed Then AppGlobals.AppData.gg_cnCatalogo.Open()

                v_comando = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()

                v_ruta_logo = g_fabricante_catalogo.Split("_"c)(1)
                v_ruta_foto = g_fabricante_catalogo.Split("_"c)(0)

                ' The single parameter is added once and carries the first text box's text. Each
                ' id is spliced into its statement unquoted.
                v_comando.Parameters.Add(AppStrings.SqlTexts.GetString(741581737), OleDb.OleDbType.VarChar).Value = CatalogSummaryTextBox.Text
                v_comando.CommandText = AppGlobals.CaptionTexts.GetString(741581427) & v_ruta_logo & AppStrings.MiscTexts.GetString(741581320)
                v_comando.ExecuteNonQuery()

                ' The parameter added above is fetched by name and given the second box's text, so
                ' the second statement reuses the same command.
                v_comando.Parameters(AppGlobals.TitleTexts.GetString(741581420)).Value = ManufacturerSummaryTextBox.Text
                v_comando.CommandText = AppGlobals.PromptTexts.GetString(741581344) & v_ruta_foto & AppStrings.ConfigTexts.GetString(741581328)
                v_comando.ExecuteNonQuery()

                ' The confirmation appears only after both statements have run without an
                ' exception.
                MessageBox.Show(AppGlobals.LabelTexts.GetString(741581338), AppGlobals.TitleTexts.GetString(741581421), MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As System.Exception
                escribirFicheroLog(AppStrings.ConfigTexts.GetString(741581151) & ex.TargetSite.Name & AppGlobals.ErrorTexts.GetString(741581124) & ex.ToString())
            End Try

        End Sub

        ''' <summary>
        ''' Deletes a preference row by its looked-up key, then inserts exactly one of two key/value
        ''' pairs chosen by ShowInactiveCheckBox, and finally reloads the list through
        ''' PopulateCatalogList. If any step throws, the later steps are skipped and only a log line
        ''' is written.
        ''' </summary>
        Private Sub SavePreferences(ByVal sender As System.Object, ByVal e As System.EventArgs)

            Try

                Call DataLayer.DL_General.borrarRegistroTablaPreferencias(AppStrings.ConfigTexts.GetString(741581395))
                If Me.ShowInactiveCheckBox.Checked Then
                    Call DataLayer.DL_General.insertarRegistroTablaPreferencias(AppGlobals.CaptionTexts.GetString(741581424), AppGlobals.QueryTexts.GetString(741580865))
                Else
                    Call DataLayer.DL_General.insertarRegistroTablaPreferencias(AppStrings.ConfigTexts.GetString(741581395), AppGlobals.MessageTexts.GetString(741581120))
                End If

                Call PopulateCatalogList()

            Catch ex As System.Exception
                escribirFicheroLog(AppStrings.ConfigTexts.GetString(741581151) & ex.TargetSite.Name & AppGlobals.ErrorTexts.GetString(741581124) & ex.ToString())
            End Try

        End Sub

    End Class
End Namespace
