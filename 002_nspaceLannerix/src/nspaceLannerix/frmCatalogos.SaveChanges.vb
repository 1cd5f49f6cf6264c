Imports System.Data.OleDb
Imports System.Text
Imports System.Drawing.Printing
Imports DataLayer
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.ControlChars

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the edited values from the info panel that contains `source`. Then, depending on
    ''' `action`, it writes one field (code, summary, price or image) to the catalog database over
    ''' the shared connection. It mirrors that change into CategoryTree and into the panel's own
    ''' fields. The local values start from resource text and are replaced only when a recognised
    ''' panel is found above `source`.
    ''' </summary>
    Private Sub SaveChanges(ByVal action As String, ByVal source As Object)
        Dim cmd As OleDbCommand
        ' code, summary, price and imageName start as resource strings. If `source` is neither a
        ' TextBox nor a PictureBox inside a recognised panel, these defaults reach the queries
        ' unchanged, and entityId and itemType stay 0.
        Dim code As String = AppGlobals.TitleTexts.GetString(741581151)
        Dim entityId As Integer
        Dim summary As String = AppGlobals.CaptionTexts.GetString(741581123)
        Dim currentImage As Image = Nothing
        Dim nodes() As TreeNode
        Dim imageBytes() As Byte
        Dim price As String = AppStrings.ConfigTexts.GetString(741581167)
        ' The stream is used only by the image branch, which writes the JPEG encoding of
        ' currentImage into it.
        Dim stream As MemoryStream = New MemoryStream()
        Dim imageName As String = AppGlobals.ErrorTexts.GetString(741581146)
        Dim itemType As Integer
        Dim elementPanel As ucPanelInfoElemento = Nothing
        Dim groupPanel As ucPanelInfoGrupo = Nothing
        Try
            ' A TextBox sits either two or three levels below its panel, so the parent chain is
            ' tested at both depths, checking the group panel before the element panel at each
            ' depth. This path reads only the three text fields and the type; entityId is not set
            ' here.
            If TypeOf source Is TextBox Then
                If TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoGrupo Then
                    groupPanel = CType(CType(source, TextBox).Parent.Parent, ucPanelInfoGrupo)
                    code = groupPanel.TxtCodigo.Text.Trim
                    summary = groupPanel.TxtResumen.Text.Trim
                    price = groupPanel.TxtPuntos.Text.Trim
                    itemType = groupPanel.tipo
                ElseIf TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoElemento Then
                    ' Element panels expose their boxes through getter methods, while group panels
                    ' expose them as members. Otherwise the values read are the same as in the
                    ' group case.
                    elementPanel = CType(CType(source, TextBox).Parent.Parent, ucPanelInfoElemento)
                    code = elementPanel.GetTxtCodigo().Text.Trim
                    summary = elementPanel.GetTxtResumen().Text.Trim
                    price = elementPanel.GetTxtPuntos().Text.Trim
                    itemType = elementPanel.tipo
                ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoGrupo Then
                    groupPanel = CType(CType(source, TextBox).Parent.Parent.Parent, ucPanelInfoGrupo)
                    code = groupPanel.TxtCodigo.Text.Trim
                    summary = groupPanel.TxtResumen.Text.Trim
                    price = groupPanel.TxtPuntos.Text.Trim
                    itemType = groupPanel.tipo
                ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoElemento Then
                    elementPanel = CType(CType(source, TextBox).Parent.Parent.Parent, ucPanelInfoElemento)
                    code = elementPanel.GetTxtCodigo().Text.Trim
                    summary = elementPanel.GetTxtResumen().Text.Trim
                    price = elementPanel.GetTxtPuntos().Text.Trim
                    itemType = elementPanel.tipo
                End If
            ElseIf TypeOf source Is PictureBox Then
                If TypeOf CType(source, PictureBox).Parent.Parent Is ucPanelInfoElemento Then
                    elementPanel = CType(CType(source, PictureBox).Parent.Parent, ucPanelInfoElemento)
                    entityId = elementPanel.id_entidad
                    code = elementPanel.GetTxtCodigo().Text.Trim
                    summary = elementPanel.GetTxtResumen().Text.Trim
                    price = elementPanel.GetTxtPuntos().Text.Trim
                    itemType = elementPanel.tipo
                    currentImage = elementPanel.GetPboxImagen().Image
                    ' Tag is an Object, so assigning it to a String relies on VB's implicit
                    ' conversion.
                    imageName = elementPanel.GetPboxImagen().Tag
                ElseIf TypeOf CType(source, PictureBox).Parent.Parent Is ucPanelInfoGrupo Then

                    groupPanel = CType(CType(source, PictureBox).Parent.Parent, ucPanelInfoGrupo)
                    entityId = groupPanel.id_entidad
                    code = groupPanel.TxtCodigo.Text.Trim
                    summary = groupPanel.TxtResumen.Text.Trim
                    price = groupPanel.TxtPuntos.Text.Trim
                    itemType = groupPanel.tipo
                    currentImage = groupPanel.PboxImagen.Image
                    imageName = groupPanel.PboxImagen.Tag
                End If
            End If
            ' The catalog connection is global and can stay open between calls. It is opened only
            ' when closed and is not closed here, so later calls reuse it.
            If AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Closed Then AppGlobals.AppData.gg_cnCatalogo.Open()
            cmd = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
            ' Each Case compares `action` with a resource string, and the first match wins. Only
            ' one field is saved per call.
            Select Case action
                Case AppGlobals.PromptTexts.GetString(741581740)
                    ' If the trimmed code is empty, a warning is shown, focus goes back to the
                    ' code box of whichever panel was found, and the method exits without touching
                    ' the database.
                    If code.Trim.Length = 0 Then
                        MessageBox.Show(AppGlobals.QueryTexts.GetString(741581392), AppGlobals.CaptionTexts.GetString(741581734), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        If TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.TxtCodigo.Focus()
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.GetTxtCodigo().Focus()
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.TxtCodigo.Focus()
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.GetTxtCodigo().Focus()
                        End If
                        Exit Sub
                    Else
                        ' OleDb parameters are positional, so adding code first and then itemType
                        ' must match the placeholder order in the count query that follows.
                        cmd.Parameters.Add(New OleDbParameter(AppGlobals.TitleTexts.GetString(741581701), OleDbType.VarChar)).Value = code
                        cmd.Parameters.Add(New OleDbParameter(AppStrings.MiscTexts.GetString(741581751), OleDbType.Integer)).Value = itemType

                        cmd.CommandText = AppGlobals.QueryTexts.GetString(741581422)
                        ' ExecuteScalar returns an Object, and assigning it to an Integer converts
                        ' it, so the count query must return a number.
                        Dim count As Integer = cmd.ExecuteScalar
                        ' A count of 0 means no row already uses this code for this type, so the
                        ' rename can go ahead. The update text is built by concatenating code,
                        ' _filterText (the code the row had before editing) and itemType.
                        If count = 0 Then
                            cmd.CommandText = AppStrings.SqlTexts.GetString(741581712) & code & AppGlobals.MessageTexts.GetString(741581728) & _filterText & AppGlobals.PromptTexts.GetString(741581383) & itemType
                            cmd.ExecuteNonQuery()
                            ' Node names have the form code + separator + type. The node is
                            ' therefore found under its old key built from _filterText and
                            ' re-keyed with the new code; for example, old code "A1" with type 2
                            ' becomes "B7" + separator + "2". Find searches all levels, and only
                            ' the first match is updated.
                            nodes = CategoryTree.Nodes.Find(_filterText & AppGlobals.TitleTexts.GetString(741581763) & itemType, True)
                            If nodes.Length > 0 Then
                                nodes(0).Name = code & AppGlobals.PromptTexts.GetString(741581711) & itemType
                                nodes(0).Text = code & AppStrings.SqlTexts.GetString(741581787) & summary
                                nodes(0).Tag = code
                            End If

                            ' The panel's stored codigo is updated so that later saves of summary
                            ' or price find the row under its new code.
                            If TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoGrupo Then
                                groupPanel.codigo = code
                            ElseIf TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoElemento Then
                                elementPanel.codigo = code
                            ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoGrupo Then
                                groupPanel.codigo = code
                            ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoElemento Then
                                elementPanel.codigo = code
                            End If
                        Else
                            ' When the code is a duplicate, the user is warned and the box is
                            ' reset to _filterText, the previous code. This keeps the box and the
                            ' database in agreement.
                            MessageBox.Show(AppGlobals.MessageTexts.GetString(741581729), AppStrings.ConfigTexts.GetString(741581384), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            If TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoGrupo Then
                                groupPanel.TxtCodigo.Text = _filterText
                                groupPanel.TxtCodigo.Focus()
                            ElseIf TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoElemento Then
                                elementPanel.GetTxtCodigo().Text = _filterText
                                elementPanel.GetTxtCodigo().Focus()
                            ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoGrupo Then
                                groupPanel.TxtCodigo.Text = _filterText
                                groupPanel.TxtCodigo.Focus()
                            ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoElemento Then
                                elementPanel.GetTxtCodigo().Text = _filterText
                                elementPanel.GetTxtCodigo().Focus()
                            End If
                        End If
                    End If
                Case AppGlobals.ErrorTexts.GetString(741581029)
                    ' An empty summary is rejected with focus returned, the same as an empty code.
                    ' Otherwise the row identified by code and itemType gets the new summary.
                    If summary.Trim.Length = 0 Then
                        MessageBox.Show(AppStrings.SqlTexts.GetString(741581743), AppGlobals.ErrorTexts.GetString(741581429), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        If TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.TxtResumen.Focus()
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.GetTxtResumen().Focus()
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.TxtResumen.Focus()
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.GetTxtResumen().Focus()
                        End If
                        Exit Sub
                    Else
                        ' The summary is added as a parameter and is also concatenated into the
                        ' command text along with code and itemType.
                        cmd.Parameters.Add(New OleDbParameter(AppStrings.ConfigTexts.GetString(741581383), OleDbType.VarChar)).Value = summary
                        cmd.CommandText = AppStrings.MiscTexts.GetString(741581746) & summary & AppGlobals.PromptTexts.GetString(741581380) & code & AppGlobals.QueryTexts.GetString(741581421) & itemType
                        cmd.ExecuteNonQuery()
                        ' The node is looked up by the current code, because the code is not
                        ' changing. Only its displayed text is rebuilt as code + separator +
                        ' summary.
                        nodes = CategoryTree.Nodes.Find(code & AppGlobals.ErrorTexts.GetString(741581748) & itemType, True)
                        If nodes.Length > 0 Then
                            nodes(0).Name = code & AppGlobals.CaptionTexts.GetString(741581731) & itemType
                            nodes(0).Text = code & AppStrings.ConfigTexts.GetString(741581726) & summary
                            nodes(0).Tag = code
                        End If

                        If TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.resumen = summary
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.resumen = summary
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.resumen = summary
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.resumen = summary
                        End If
                    End If
                Case AppStrings.ConfigTexts.GetString(741581381)
                    ' The price is not trimmed again here, but it was trimmed when read from the
                    ' panel, so input of only spaces still counts as empty.
                    If price.Length = 0 Then
                        MessageBox.Show(AppStrings.ConfigTexts.GetString(741581379), AppGlobals.MessageTexts.GetString(741581755), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        If TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.TxtPuntos.Focus()
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.GetTxtPuntos().Focus()
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.TxtPuntos.Focus()
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.GetTxtPuntos().Focus()
                        End If
                        Exit Sub
                    Else
                        ' A fresh command is created so that the parameters added by other
                        ' branches do not carry over. The scalar query maps code and itemType to
                        ' the entity key used below.
                        cmd = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                        cmd.Parameters.Add(New OleDbParameter(AppStrings.ConfigTexts.GetString(741581406), OleDbType.VarChar)).Value = code
                        cmd.Parameters.Add(New OleDbParameter(AppGlobals.LabelTexts.GetString(741581381), OleDbType.Integer)).Value = itemType
                        cmd.CommandText = AppStrings.SqlTexts.GetString(741581738)

                        Dim entityKey As Integer = cmd.ExecuteScalar
                        Dim sql As String
                        Dim priceText As String

                        ' sql starts as resource template text. The price, after its decimal
                        ' separator is converted by DL_General.cambioSeparadorDec, is wrapped
                        ' between two resource fragments and replaces a placeholder in the
                        ' template. The resulting text is stored as a column value, not executed
                        ' here.
                        sql = AppGlobals.PromptTexts.GetString(741581404)
                        priceText = price

                        priceText = DL_General.cambioSeparadorDec(priceText)
                        sql = sql.Replace(AppStrings.SqlTexts.GetString(741581715), AppGlobals.ErrorTexts.GetString(741581433) & priceText & AppGlobals.CaptionTexts.GetString(741581735))

                        ' Another new command without parameters checks whether a row already
                        ' exists for entityKey. A result of 0 leads to an insert; anything else
                        ' leads to an update.
                        cmd = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                        cmd.CommandText = AppGlobals.LabelTexts.GetString(741581379) & entityKey
                        Dim existing As Integer = cmd.ExecuteScalar
                        If existing = 0 Then
                            ' The insert adds entityKey and then sql, while the update adds sql
                            ' and then entityKey. Each order matches the positional placeholders
                            ' of its own statement.
                            cmd.Parameters.Add(New OleDbParameter(AppGlobals.QueryTexts.GetString(741581410), OleDbType.Integer)).Value = entityKey
                            cmd.Parameters.Add(New OleDbParameter(AppGlobals.LabelTexts.GetString(741581376), OleDbType.VarChar)).Value = sql
                            cmd.CommandText = AppStrings.ConfigTexts.GetString(741581402)
                            cmd.ExecuteNonQuery()
                        Else
                            cmd.Parameters.Add(New OleDbParameter(AppGlobals.MessageTexts.GetString(741581750), OleDbType.VarChar)).Value = sql
                            cmd.Parameters.Add(New OleDbParameter(AppGlobals.QueryTexts.GetString(741581410), OleDbType.Integer)).Value = entityKey
                            cmd.CommandText = AppGlobals.TitleTexts.GetString(741581726)
                            cmd.ExecuteNonQuery()
                        End If
                        ' The panel keeps the converted price text, shows it back in the box so
                        ' the user sees the normalised separator, and is flagged as editado.
                        If TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.precio = priceText
                            groupPanel.TxtPuntos.Text = priceText
                            groupPanel.editado = True
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.precio = priceText
                            elementPanel.GetTxtPuntos().Text = priceText
                            elementPanel.editado = True
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoGrupo Then
                            groupPanel.precio = priceText
                            groupPanel.TxtPuntos.Text = priceText
                            groupPanel.editado = True
                        ElseIf TypeOf CType(source, TextBox).Parent.Parent.Parent Is ucPanelInfoElemento Then
                            elementPanel.precio = priceText
                            elementPanel.GetTxtPuntos().Text = priceText
                            elementPanel.editado = True
                        End If
                    End If
                Case AppGlobals.MessageTexts.GetString(741581751)
                    ' A blank image name clears the entity's image link with one statement built
                    ' from entityId. No image data is written in this case.
                    If imageName.Trim.Length = 0 Then
                        cmd.CommandText = AppGlobals.QueryTexts.GetString(741581436) & entityId & AppStrings.MiscTexts.GetString(741581391)
                        cmd.ExecuteNonQuery()
                    Else
                        ' A name with no image does nothing and leaves the stored link as it was.
                        If currentImage Is Nothing Then Exit Sub
                        ' The image is re-encoded as JPEG whatever its original format, then
                        ' compressed with DL_General.comprimir. The database receives the
                        ' compressed bytes.
                        currentImage.Save(stream, System.Drawing.Imaging.ImageFormat.Jpeg)
                        imageBytes = stream.ToArray()
                        imageBytes = DL_General.comprimir(imageBytes)
                        cmd.CommandText = AppGlobals.ErrorTexts.GetString(741581320) & imageName & AppGlobals.CaptionTexts.GetString(741581089)
                        ' The number of stored images with this name decides between storing a new
                        ' image and linking to the one already stored.
                        Dim imageCount As Integer = cmd.ExecuteScalar
                        If imageCount = 0 Then
                            ' A new command keeps the parameter order code, bytes, name. The byte
                            ' parameter is LongVarBinary, sized to the compressed array length.
                            cmd = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                            cmd.Parameters.Add(New OleDbParameter(AppGlobals.ErrorTexts.GetString(741581321), OleDbType.VarChar)).Value = code
                            cmd.Parameters.Add(New OleDbParameter(AppGlobals.QueryTexts.GetString(741581437), OleDbType.LongVarBinary, imageBytes.Length)).Value = imageBytes
                            cmd.Parameters.Add(New OleDbParameter(AppGlobals.MessageTexts.GetString(741581595), OleDbType.VarChar)).Value = imageName
                            cmd.CommandText = AppGlobals.CaptionTexts.GetString(741581755)
                            cmd.ExecuteNonQuery()

                            ' After the insert, the entity's current link is removed, the id of
                            ' the newly inserted image is read with a scalar query, and a link
                            ' between entityId and that id is written. The id is read immediately
                            ' after the insert on the same connection, so this order of steps
                            ' matters.
                            cmd.CommandText = AppStrings.SqlTexts.GetString(741581739) & entityId & AppGlobals.LabelTexts.GetString(741581405)
                            cmd.ExecuteNonQuery()

                            cmd.CommandText = AppGlobals.MessageTexts.GetString(741581749)
                            Dim imageId As Integer = cmd.ExecuteScalar
                            cmd.CommandText = AppStrings.ConfigTexts.GetString(741581400) & entityId & AppStrings.MiscTexts.GetString(741581237) & imageId & AppStrings.MiscTexts.GetString(741581074)
                            cmd.ExecuteNonQuery()
                        Else
                            ' For an image that already exists, its id is looked up by name, the
                            ' entity's current link is dropped, and entityId is linked to that id.
                            ' The image bytes are not written again.
                            cmd = AppGlobals.AppData.gg_cnCatalogo.CreateCommand()
                            cmd.Parameters.Add(New OleDbParameter(AppGlobals.ErrorTexts.GetString(741581318), OleDbType.VarChar)).Value = imageName
                            cmd.CommandText = AppGlobals.PromptTexts.GetString(741581396)
                            Dim existingImageId As Integer = cmd.ExecuteScalar
                            cmd.CommandText = AppGlobals.QueryTexts.GetString(741581436) & entityId & AppStrings.MiscTexts.GetString(741581391)
                            cmd.ExecuteNonQuery()

                            cmd.CommandText = AppGlobals.CaptionTexts.GetString(741581728) & entityId & _
                                                AppGlobals.LabelTexts.GetString(741581400) & existingImageId & AppGlobals.LabelTexts.GetString(741580894)
                            cmd.ExecuteNonQuery()
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' A failure in any branch is shown to the user with the full exception text.
            ' Statements that already ran are not undone, since no transaction is used.
            MessageBox.Show(ex.ToString, AppGlobals.PromptTexts.GetString(741581377), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Filters keystrokes by checking them against SearchBox's current text. In integer-only mode,
    ''' only digits and Backspace pass. Otherwise the decimal separator is also allowed, but a
    ''' second one is blocked. Setting Handled to True discards the key.
    ''' </summary>
    Private Sub FilterKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Try
            If AppGlobals.AppData.gg_soloEnteros Then
                If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                ' For example, with separator "," and text "3,5", typing "," is rejected and
                ' typing "7" is accepted.
                If e.KeyChar = AppGlobals.AppData.gg_separadorDecimal And SearchBox.Text.IndexOf(AppGlobals.AppData.gg_separadorDecimal) >= 0 Then
                    e.Handled = True
                Else
                    If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Or e.KeyChar = AppGlobals.AppData.gg_separadorDecimal Then
                        e.Handled = False
                    Else
                        e.Handled = True
                    End If
                End If

            End If
        Catch ex As Exception
            ' Errors here are written to the log file with the failing method's name instead of
            ' being shown.
            DL_General.escribirFicheroLog(AppStrings.MiscTexts.GetString(741581130) & ex.TargetSite.Name & AppGlobals.MessageTexts.GetString(741581157) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the whole trimmed SearchBox text one character at a time. It stops at the first
    ''' invalid character, shows a warning and returns focus to the box.
    ''' </summary>
    Private Sub ValidateNumericText(ByVal sender As Object, ByVal e As EventArgs)
        Dim text As String = AppGlobals.CaptionTexts.GetString(741581123)
        Try
            text = SearchBox.Text.Trim
            ' In integer-only mode, any character other than a digit or Backspace fails.
            For Each ch As Char In text
                If AppGlobals.AppData.gg_soloEnteros Then
                    If (ch >= "0"c And ch <= "9"c) Or ch = ControlChars.Back Then
                    Else
                        ' In decimal mode, a separator passes only while IndexOf equals
                        ' LastIndexOf, that is, while the text holds exactly one separator. With
                        ' "1,2,3", the first separator already fails and the warning appears.
                        MessageBox.Show(AppGlobals.ErrorTexts.GetString(741581430), AppStrings.SqlTexts.GetString(741581726),
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        SearchBox.Focus()
                        Exit Sub
                    End If
                ElseIf ch = AppGlobals.AppData.gg_separadorDecimal And SearchBox.Text.IndexOf(AppGlobals.AppData.gg_separadorDecimal) = SearchBox.Text.LastIndexOf(AppGlobals.AppData.gg_separadorDecimal) Then
                ElseIf (ch >= "0"c And ch <= "9"c) Or ch = ControlChars.Back Then
                Else
                    MessageBox.Show(AppGlobals.TitleTexts.GetString(741581698), AppGlobals.LabelTexts.GetString(741581387),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    SearchBox.Focus()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ' Validation errors are logged with the method name rather than shown to the user.
            DL_General.escribirFicheroLog(AppGlobals.ErrorTexts.GetString(741581138) & ex.TargetSite.Name & AppGlobals.LabelTexts.GetString(741581142) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form into the mode stored in _currentMode. It hides the header and the logo,
    ''' shows FooterPanel centred in the form with the first large image, and makes SearchTextBox
    ''' editable with focus.
    ''' </summary>
    Private Sub StartNewEntry(ByVal sender As Object, ByVal e As EventArgs)
        Dim node As TreeNode
        Try
            node = CategoryTree.SelectedNode
            _currentMode = AppGlobals.TitleTexts.GetString(741581700)
            CaptionLabel.Text = AppGlobals.CaptionTexts.GetString(741581732)
            HeaderPanel.Visible = False
            ' Centring example: for an 800-wide form and a 300-wide panel, x = 400 - 150 = 250.
            ' The divisions produce Double values, which are converted to Integer for the Point.
            FooterPanel.Location = New Point(Me.Width / 2 - FooterPanel.Width / 2, _
                                                    Me.Height / 2 - FooterPanel.Height / 2)
            ImageBox.Image = LargeImages.Images(0)
            LogoBox.Visible = False
            FooterPanel.Visible = True
            SearchTextBox.Text = AppGlobals.PromptTexts.GetString(741581147)
            ' ReadOnly is turned off and the background set to white so the box looks editable for
            ' the new entry.
            SearchTextBox.ReadOnly = False
            SearchTextBox.BackColor = Color.White
            NameTextBox.Text = AppGlobals.QueryTexts.GetString(741581135)
            SearchTextBox.Focus()
        Catch ex As Exception
            ' As in the other handlers, exceptions are logged with the method name and not shown.
            DL_General.escribirFicheroLog(AppStrings.MiscTexts.GetString(741581130) & ex.TargetSite.Name & AppGlobals.MessageTexts.GetString(741581157) & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
