Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.IO

Imports RichTextBoxLinks
Imports DataLayer.DL_General
Imports App.Text
Imports System.Windows.Forms

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

    ''' <summary>
    ''' These handlers save edits to the current catalog entry (_currentEntity) through the shared
    ''' gg_cnCatalogo OleDb connection and then mirror each change in the screen: the CategoryTree
    ''' node, the matching PanelInfo controls in ButtonFlowPanel and, for kind 3, the Acabados
    ''' objects kept in SecondaryTree node tags. SaveRecord picks its action from a field name: it
    ''' renames the entry, changes its code, or stores a value. ChooseAndSaveImage loads a picture,
    ''' shrinks it if needed, compresses it and links it to the element, and DeleteImage removes
    ''' that link. NumericKeyPress and ValidateNumericInput restrict SearchTextBox to digits, adding
    ''' one decimal separator when gg_soloEnteros is off. NewItem and EditItem set _currentMode and
    ''' prepare NewFolderPanel, and EditItem also loads the stored logo.
    ''' </summary>
    Private Sub SaveRecord(ByVal fieldName As String)
        Try
            Dim command As OleDbCommand
            Dim foundNodes As TreeNode()
            Dim kind As Integer
            Dim count As Integer
            Dim nameControl As Control
            Dim codeControl As Control
            Dim existingCount As Integer
            Dim template As String
            Dim measureValue As String
            Dim recordId As Integer
            Dim childNode As TreeNode

            ' The kind is read once here and used in every branch, both as an integer parameter
            ' and in node keys; kind 3 additionally updates the Acabados lists.
            kind = _currentEntity.Kind()

            ' The connection is shared and is only opened when closed; nothing in this method
            ' closes it again.
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()
            command = gg_cnCatalogo.CreateCommand
            ' fieldName is compared against strings from the lookup tables; if it matches no case,
            ' the method does nothing.
            Select Case fieldName
                Case Lookup.LookupTables.GetString(741581651)

                    'Primero comprobamos que el nombre del grupo escrito es el adecuado
                    If ValueTextBox.Text.Trim.Length = 0 Then
                        ' An empty trimmed name stops the save before any command runs, leaving
                        ' the database and UI unchanged.
                        MessageBox.Show(Lookup.Delimiters.GetString(741581312), SymbolTable.GetString(741581755), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ValueTextBox.Focus()
                        Exit Sub
                    End If

                    ' OleDb binds parameters by position, so the order of these Add calls must
                    ' match the placeholder order in the command text set below.
                    command.Parameters.Add(New OleDbParameter(Lexicon.GetString(741581324), OleDbType.VarChar)).Value = ValueTextBox.Text.Trim
                    command.Parameters.Add(New OleDbParameter(Lookup.LookupTables.GetString(741581751), OleDbType.Integer)).Value = kind

                    command.CommandText = LookupTables2.GetString(741581377)

                    'Buscamos si hay algún grupo con el mismo nombre
                    count = CInt(command.ExecuteScalar)
                    ' A zero count means no other row of this kind has the new name. Any other
                    ' count is treated as a duplicate and handled in the Else branch.
                    If count = 0 Then
                        ' The row is addressed by LastNameInput, the name before editing, together
                        ' with the kind; the new trimmed name is concatenated into the same text.
                        command.CommandText = LookupTables3.GetString(741581367) & ValueTextBox.Text.Trim & LookupTables2.GetString(741581406) & LastNameInput & Tables.GetString(741581363) & CStr(kind)
                        command.ExecuteNonQuery()

                        'Si es un acabado, lo incluimos en el array tambien
                        If kind = 3 Then
                            ' The new name is also added to the Acabados object in the tag of the
                            ' selected SecondaryTree node; if no node is selected, the resulting
                            ' exception reaches the Catch below.
                            CType(SecondaryTree.SelectedNode.Tag, Acabados).addItem(ValueTextBox.Text.Trim)
                        End If

                        'Actualiza el treenode con el mismo nombre del catalogo
                        foundNodes = CategoryTree.Nodes.Find(LastNameInput & LookupTables.GetString(741581711) & CStr(kind), True)
                        ' The node key is the name plus a separator plus the kind. For example,
                        ' old name A with kind 2 gives key A, separator, 2, and only the first
                        ' node found in the whole tree is updated.
                        If foundNodes.Length > 0 Then
                            ' The key is rebuilt with the new name so later Find calls that use
                            ' the new name still reach this node.
                            foundNodes(0).Name = ValueTextBox.Text.Trim & SymbolTable.GetString(741581782) & CStr(kind)
                            foundNodes(0).Text = ValueTextBox.Text.Trim & SymbolTable.GetString(741581782) & DescriptionTextBox.Text.Trim
                            ' The Tag keeps the bare name; EditItem later reads it back into
                            ' QuantityTextBox as the key to edit.
                            foundNodes(0).Tag = ValueTextBox.Text.Trim
                            CategoryTree.SelectedNode = foundNodes(0)
                        End If
                        'RECORRER TODOS LOS PANELES PARA CAMBIAR EL NOMBRE
                        For Each nameControl In ButtonFlowPanel.Controls
                            ' Every control in ButtonFlowPanel is cast to PanelInfo, so the panel
                            ' must hold only PanelInfo controls or the cast throws.
                            If CType(nameControl, PanelInfo).id = _currentEntity.Id() Then
                                CType(nameControl, PanelInfo).GetReferenciaLabel().Text = ValueTextBox.Text.Trim
                            End If
                        Next
                        ' The in-memory entity is renamed only after the database and UI updates
                        ' above have succeeded.
                        _currentEntity.SetName(ValueTextBox.Text.Trim)
                    Else
                        ' Duplicate name: the text box is restored to LastNameInput and the method
                        ' exits without writing anything.
                        MessageBox.Show(Lookup.DelimiterTable.GetString(741581422), Tables.GetString(741581429), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ValueTextBox.Text = LastNameInput
                        ValueTextBox.Focus()
                        Exit Sub
                    End If
                Case Tables.GetString(741581029)
                    'Comrpobamos que el codigo escrito es el adecuado
                    If DescriptionTextBox.Text.Trim.Length = 0 Then
                        MessageBox.Show(LookupTables2.GetString(741581405), Lexicon.GetString(741581323), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        DescriptionTextBox.Focus()
                        Exit Sub
                    End If
                    ' The kind is read again here; it gives the same value as at the top unless
                    ' the entity changed in between.
                    kind = _currentEntity.Kind()
                    command.Parameters.Add(New OleDbParameter(Lookup.DelimiterTable.GetString(741581737), OleDbType.VarChar)).Value = DescriptionTextBox.Text.Trim
                    ' The row is identified by the current name and kind, and the code text is
                    ' concatenated into the statement.
                    command.CommandText = LookupTables.GetString(741581354) & DescriptionTextBox.Text.Trim & TextTables.GetString(741580943) & ValueTextBox.Text.Trim & Lexicon.GetString(741581320) & CStr(kind)
                    command.ExecuteNonQuery()

                    ' The name does not change in this branch, so the lookup uses the current
                    ' name's key and only the node's Text actually changes.
                    foundNodes = CategoryTree.Nodes.Find(ValueTextBox.Text.Trim & LookupTables.GetString(741581711) & CStr(kind), True)

                    'Si es un acabado, lo incluimos en el array tambien
                    If kind = 3 Then
                        ' For kind 3 the code is appended to the selected node's Acabados through
                        ' its code list method.
                        CType(SecondaryTree.SelectedNode.Tag, Acabados).addItemCodigo(DescriptionTextBox.Text.Trim)
                    End If

                    If foundNodes.Length > 0 Then
                        foundNodes(0).Name = ValueTextBox.Text.Trim & Lookup.DelimiterTable.GetString(741581787) & CStr(kind)
                        foundNodes(0).Text = ValueTextBox.Text.Trim & Lookup.DelimiterTable.GetString(741581787) & DescriptionTextBox.Text.Trim
                        foundNodes(0).Tag = ValueTextBox.Text.Trim
                        CategoryTree.SelectedNode = foundNodes(0)
                    End If
                    ' Panels with the entity's id show the code in their summary label, and the
                    ' entity is updated last.
                    For Each codeControl In ButtonFlowPanel.Controls
                        If CType(codeControl, PanelInfo).id = _currentEntity.Id() Then
                            CType(codeControl, PanelInfo).GetResumenLabel().Text = DescriptionTextBox.Text.Trim
                        End If
                    Next
                    _currentEntity.SetCode(DescriptionTextBox.Text.Trim)
                Case Lookup.LookupTables.GetString(741581428)
                    ' This branch checks FilterTextBox, which holds the value being saved.
                    If FilterTextBox.Text.Trim.Length = 0 Then
                        MessageBox.Show(Lookup.Delimiters.GetString(741581379), SymbolTable.GetString(741581755), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ValueTextBox.Focus()
                        Exit Sub
                    End If
                    ' A fresh command drops the parameters added before the Select, so the two
                    ' added below are the only ones bound.
                    command = gg_cnCatalogo.CreateCommand
                    command.Parameters.Add(New OleDbParameter(TextTables.GetString(741581437), OleDbType.VarChar)).Value = ValueTextBox.Text.Trim
                    command.Parameters.Add(New OleDbParameter(Lookup.Delimiters.GetString(741581341), OleDbType.Integer)).Value = kind
                    command.CommandText = LookupTables3.GetString(741581361)
                    ' The record id is looked up by name and kind. If no row matches,
                    ' ExecuteScalar returns Nothing and CInt turns it into 0.
                    recordId = CInt(command.ExecuteScalar)

                    template = Lookup.DelimiterTable.GetString(741581421)
                    measureValue = FilterTextBox.Text.Trim
                    ' The trimmed text goes through cambioSeparadorDec and back to a string. That
                    ' converted text is what the entity, the template and the Acabados lists
                    ' receive.
                    measureValue = CStr(cambioSeparadorDec(measureValue))
                    _currentEntity.SetValue(measureValue)
                    ' The template's placeholder is replaced by the converted value wrapped in the
                    ' two lookup strings.
                    template = template.Replace(SymbolTable.GetString(741581433), Lookup.Delimiters.GetString(741581338) & measureValue & LookupTables2.GetString(741581014))

                    ' The row count for this record id decides the path: zero inserts a new row,
                    ' anything else updates the existing one.
                    command = gg_cnCatalogo.CreateCommand
                    command.CommandText = Tables.GetString(741581518) & CStr(recordId)
                    existingCount = CInt(command.ExecuteScalar)
                    If existingCount = 0 Then
                        ' For the insert the id is bound first and the template second.
                        command.Parameters.Add(New OleDbParameter(Lexicon.GetString(741581316), OleDbType.Integer)).Value = recordId
                        command.Parameters.Add(New OleDbParameter(Tables.GetString(741581519), OleDbType.VarChar)).Value = template
                        command.CommandText = LookupTables.GetString(741581353)
                        command.ExecuteNonQuery()
                    Else
                        ' For the update the order is reversed: template first, id last, to match
                        ' that statement's placeholder order.
                        command.Parameters.Add(New OleDbParameter(Lookup.LookupTables.GetString(741581425), OleDbType.VarChar)).Value = template
                        command.Parameters.Add(New OleDbParameter(Lexicon.GetString(741581316), OleDbType.Integer)).Value = recordId
                        command.CommandText = Lookup.DelimiterTable.GetString(741581418)
                        command.ExecuteNonQuery()
                    End If

                    'Si es un acabado, lo incluimos en el array tambien
                    If kind = 3 Then
                        ' The value goes to the root node's Acabados and 0 goes to each direct
                        ' child. For example, a root with two children gives root [value] and each
                        ' child [0]; grandchildren are not touched.
                        CType(SecondaryTree.Nodes(0).Tag, Acabados).addItemValor(measureValue)

                        For Each childNode In SecondaryTree.Nodes(0).Nodes
                            CType(childNode.Tag, Acabados).addItemValor(CStr(0))
                        Next
                    End If
            End Select
        Catch ex As Exception
            ' Any failure in any branch ends here and the full exception text is shown in an error
            ' box.
            MessageBox.Show(ex.ToString, LookupTables2.GetString(741581110), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stores a chosen picture as the current element's logo. The picture is shown, saved as JPEG,
    ''' compressed, then either inserted as a new resource or matched to an existing resource by
    ''' file name, and finally linked to the element and shown on its panels.
    ''' </summary>
    Private Sub ChooseAndSaveImage(ByVal sender As Object, ByVal e As System.EventArgs)

            Dim fileName As String = Lookup.LookupTables.GetString(741581125)
            ' 128 by 128 is the largest size shown and stored without resizing.
            Dim maxHeight As Integer = 128
            Dim maxWidth As Integer = 128
            Dim imageBytes As Byte()


            ' This stream receives the JPEG encoding of whatever image ends up in LogoPictureBox.
            Dim imageStream As New MemoryStream

            Dim command As OleDbCommand
            Dim selectedFile As FileInfo
            Dim elementName As String = LookupTables2.GetString(741581151)
            Dim kind As Integer
            Dim result As DialogResult
            Dim loadedImage As Image
            Dim resizedImage As Image
            Dim savedImage As Image
            Dim elementId As Integer
            Dim resourceCount As Integer
            Dim imageSize As Size
            Dim resizedStream As MemoryStream
            Dim newResourceId As Integer
            Dim existingResourceId As Integer
            Dim panelControl As Control
            Try

                ' With no element name there is nothing to link the picture to, so the handler
                ' exits silently.
                If ValueTextBox.Text.Trim.Length = 0 Then Exit Sub
                OpenDialog.Filter = LookupTables3.GetString(741581364)
                result = OpenDialog.ShowDialog
                ' Cancelling the dialog skips all work, and the current picture stays as it is.
                If result = DialogResult.OK Then
                    fileName = OpenDialog.FileName

                    selectedFile = New FileInfo(fileName)

                    loadedImage = Image.FromFile(fileName)

                    imageSize = loadedImage.Size
                    ' Either dimension being too large triggers resizing. A 200x100 image goes
                    ' through AddImage with 128 and 128, while a 100x100 image is shown unchanged.
                    If maxHeight < imageSize.Height Or maxWidth < imageSize.Width Then
                        resizedStream = AddImage(loadedImage, 128, 128, True)
                        resizedImage = Image.FromStream(resizedStream)
                        LogoPictureBox.Image = resizedImage
                    Else
                        LogoPictureBox.Image = loadedImage
                    End If

                    ExitPictureBox.Visible = True
                    ' The Tag holds only the file name, without its folder.
                    LogoPictureBox.Tag = selectedFile.Name

                    'CONSULTAMOS SI EXISTE UN ELEMENTO CON EL NOMBRE DADO
                    If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()
                    elementName = ValueTextBox.Text.Trim
                    kind = _currentEntity.Kind()
                    command = gg_cnCatalogo.CreateCommand
                    command.Parameters.Add(New OleDbParameter(Lookup.LookupTables.GetString(741581383), OleDbType.VarChar)).Value = elementName
                    command.Parameters.Add(New OleDbParameter(Lookup.DelimiterTable.GetString(741581393), OleDbType.Integer)).Value = kind
                    command.CommandText = Lookup.Delimiters.GetString(741581313)
                    ' The element id comes from the name and kind, bound in the same order as the
                    ' two parameters above.
                    elementId = CInt(command.ExecuteScalar)
                    savedImage = LogoPictureBox.Image
                    ' savedImage is the displayed image, so a resized picture is stored at its
                    ' reduced size rather than the original file's size.
                    savedImage.Save(imageStream, ImageFormat.Jpeg)
                    imageBytes = imageStream.ToArray
                    ' The bytes are compressed with comprimir before storage; EditItem reverses
                    ' this with descomprimir.
                    imageBytes = comprimir(imageBytes)

                    'Buscamos si hay un recurso con el mismo nombre
                    command.CommandText = LookupTables3.GetString(741581365) & selectedFile.Name & Lookup.LookupTables.GetString(741581176)
                    ' Resources are matched only by file name, with the name concatenated into the
                    ' query.
                    resourceCount = CInt(command.ExecuteScalar)
                    If resourceCount = 0 Then
                        'Añadimos el recurso a la tabla de recursos
                        command = gg_cnCatalogo.CreateCommand
                        command.Parameters.Add(New OleDbParameter(Lexicon.GetString(741581324), OleDbType.VarChar)).Value = elementName
                        ' The binary parameter is sized to the compressed array's length.
                        command.Parameters.Add(New OleDbParameter(LookupTables.GetString(741581356), OleDbType.LongVarBinary, imageBytes.Length)).Value = imageBytes
                        command.Parameters.Add(New OleDbParameter(Lookup.DelimiterTable.GetString(741581759), OleDbType.VarChar)).Value = selectedFile.Name
                        command.CommandText = TextTables.GetString(741581755)
                        command.ExecuteNonQuery()

                        ' Statements built from elementId run first, then the id of the
                        ' just-inserted resource is read and paired with elementId.
                        command.CommandText = Lookup.DelimiterTable.GetString(741581739) & CStr(elementId) & Lexicon.GetString(741581405)
                        command.ExecuteNonQuery()

                        command.CommandText = SymbolTable.GetString(741581749)
                        newResourceId = CInt(command.ExecuteScalar)

                        command.CommandText = Lookup.Delimiters.GetString(741581400) & CStr(elementId) & Lookup.LookupTables.GetString(741581237) & CStr(newResourceId) & Lookup.LookupTables.GetString(741581074)
                        command.ExecuteNonQuery()
                    Else
                        ' An existing resource with this file name is reused by id; the new bytes
                        ' are not written, so a different picture with the same file name keeps
                        ' the stored image.
                        command = gg_cnCatalogo.CreateCommand

                        command.Parameters.Add(New OleDbParameter(Tables.GetString(741581318), OleDbType.VarChar)).Value = selectedFile.Name
                        command.CommandText = LookupTables3.GetString(741581362)

                        existingResourceId = CInt(command.ExecuteScalar)

                        command.CommandText = Lexicon.GetString(741581321) & CStr(elementId) & TextTables.GetString(741581756)
                        command.ExecuteNonQuery()

                        command.CommandText = LookupTables2.GetString(741581400) & CStr(elementId) & Tables.GetString(741580883) & CStr(existingResourceId) & Tables.GetString(741581402)
                        command.ExecuteNonQuery()
                    End If

                    ' Each panel for this element shows the displayed image directly, without
                    ' reading it back from the database.
                    For Each panelControl In ButtonFlowPanel.Controls
                        If CType(panelControl, PanelInfo).id = elementId Then
                            CType(panelControl, PanelInfo).GetImageBox().Image = savedImage
                        End If
                    Next
                End If

            Catch ex As Exception
                ' The error is both logged, with the failing method's name, and shown to the user.
                escribirFicheroLog(Lexicon.GetString(741581143) & ex.TargetSite.Name & Lookup.LookupTables.GetString(741581287) & ex.ToString)
                MessageBox.Show(ex.ToString, LookupTables2.GetString(741581110), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
    End Sub
    ''' <summary>
    ''' Runs only when the entity has a file name. It deletes the association identified by file
    ''' name, code and kind, clears the entity's image and file name, and puts the default image on
    ''' its panels.
    ''' </summary>
    Private Sub DeleteImage(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim command As OleDbCommand
            If _currentEntity.FileName().Trim().Length > 0 Then
                If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()

                command = gg_cnCatalogo.CreateCommand
                'Borrar el Archivo asociado al catalogo
                command.CommandText = Lookup.DelimiterTable.GetString(741581423) & _currentEntity.FileName() & TextTables.GetString(741581436) & _currentEntity.Code() & SymbolTable.GetString(741581437) & CStr(_currentEntity.Kind()) & Lexicon.GetString(741580894)

                command.ExecuteNonQuery()
                _currentEntity.SetImage(Nothing)
                _currentEntity.SetFileName(LookupTables.GetString(741581147))

                For Each panelControl As Control In ButtonFlowPanel.Controls
                    If CType(panelControl, PanelInfo).id = _currentEntity.Id() Then
                        CType(panelControl, PanelInfo).GetImageBox().Image = LargeImages.Images(0)
                    End If
                Next
            End If
            ' The preview is reset to the default image even when the entity had no file to
            ' remove.
            LogoPictureBox.Image = LargeImages.Images(0)
            ExitPictureBox.Visible = False

        Catch ex As Exception
            escribirFicheroLog(Tables.GetString(741581138) & ex.TargetSite.Name & Lexicon.GetString(741581142) & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Setting Handled to True drops the key. ChrW(8) is backspace, which is always allowed so the
    ''' user can delete.
    ''' </summary>
    Private Sub NumericKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            If gg_soloEnteros Then
                If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = Microsoft.VisualBasic.ChrW(8) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                ' Only one separator is allowed. With text 12, typing the separator is accepted;
                ' once it is present, typing it again is rejected.
                If e.KeyChar = gg_separadorDecimal And SearchTextBox.Text.IndexOf(gg_separadorDecimal) >= 0 Then
                    e.Handled = True
                Else
                    If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = Microsoft.VisualBasic.ChrW(8) Or e.KeyChar = gg_separadorDecimal Then
                        e.Handled = False
                    Else
                        e.Handled = True
                    End If
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(LookupTables3.GetString(741581151) & ex.TargetSite.Name & LookupTables.GetString(741581151) & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the whole SearchTextBox text, so text that bypassed key filtering is also caught; it
    ''' stops at the first offending character after one warning.
    ''' </summary>
    Private Sub ValidateNumericInput(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim inputText As String = Lexicon.GetString(741581126)
        Dim index As Integer
        Try
            inputText = SearchTextBox.Text.Trim
            'RECORREMOS EL TEXTO EN BUSCA DE CARACTERES NO NÚMERICOS
            For index = 0 To inputText.Length - 1
                If gg_soloEnteros Then
                    'NUMEROS
                    If (inputText(index) >= "0"c And inputText(index) <= "9"c) Or inputText(index) = Microsoft.VisualBasic.ChrW(8) Then
                        'SOLO SE ACEPTAN VALORES NÚMERICOS
                    Else
                        MessageBox.Show(SymbolTable.GetString(741581432), Lookup.Delimiters.GetString(741581325), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        SearchTextBox.Focus()
                        Exit For
                    End If
                Else
                    ' A separator that is not the first one in the text ends the check silently.
                    ' For example, with a period separator, 1.2.3 exits at the second period
                    ' without a message.
                    If inputText(index) = gg_separadorDecimal And inputText.IndexOf(gg_separadorDecimal) <> index Then
                        Exit Sub
                    Else
                        If (inputText(index) >= "0"c And inputText(index) <= "9"c) Or inputText(index) = Microsoft.VisualBasic.ChrW(8) Or inputText(index) = gg_separadorDecimal Then
                            'SOLO SE ACEPTAN VALORES NÚMERICOS, VALORES CON DECIMALES SIN SEPARADOR DECIMALES, VALORES CON SEPARADORES DE DECIMALES
                        Else
                            MessageBox.Show(Tables.GetString(741581516), Lookup.DelimiterTable.GetString(741581726), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            SearchTextBox.Focus()
                            Exit For
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            escribirFicheroLog(SymbolTable.GetString(741581121) & ex.TargetSite.Name & Lookup.DelimiterTable.GetString(741581130) & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the panel for a new entry: the key box is cleared and editable, the logo is the
    ''' default image, and the remove button is hidden.
    ''' </summary>
    Private Sub NewItem(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim selectedNode As TreeNode

            'ESTADO DE LA VENTANA
            selectedNode = CategoryTree.SelectedNode
            _currentMode = Tables.GetString(741581415)

            HintLabel.Text = Lexicon.GetString(741581380)

            BottomPanel.Visible = False

            'Situamos el Panel
            NewFolderPanel.Location = New Point(CInt((Me.Width / 2) - (NewFolderPanel.Width / 2)), CInt((Me.Height / 2) - (NewFolderPanel.Height / 2)))
            FolderImageBox.Image = LargeImages.Images(0)

            RemoveFolderImageBox.Visible = False
            NewFolderPanel.Visible = True

            QuantityTextBox.Text = TextTables.GetString(741581123)
            QuantityTextBox.ReadOnly = False
            QuantityTextBox.BackColor = Drawing.Color.White
            PriceTextBox.Text = LookupTables2.GetString(741581151)
            QuantityTextBox.Focus()

        Catch ex As Exception
            escribirFicheroLog(LookupTables3.GetString(741581151) & ex.TargetSite.Name & LookupTables.GetString(741581151) & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the panel for editing the selected node: its Tag becomes the key and its Text the
    ''' description. _editingKey and _editingDescription keep these original values, and the stored
    ''' logo is loaded by key.
    ''' </summary>
    Private Sub EditItem(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim adapter As OleDbDataAdapter
            Dim emptyText As String = LookupTables.GetString(741581147)
            Dim resultSet As DataSet
            Dim logo As Bitmap
            Dim imageStream As MemoryStream
            Dim selectedNode As TreeNode
            Dim imageBytes As Byte()
            Dim defaultTag As String = Lookup.Delimiters.GetString(741581135)

            selectedNode = CategoryTree.SelectedNode
            _currentMode = Lookup.DelimiterTable.GetString(741581419)

            HintLabel.Text = LookupTables2.GetString(741581394)

            EditManufacturerSummaryPanel.Visible = False
            BottomPanel.Visible = False
            'Situamos el Panel
            NewFolderPanel.Location = New Point(CInt((Me.Width / 2) - (NewFolderPanel.Width / 2)), CInt((Me.Height / 2) - (NewFolderPanel.Height / 2)))
            NewFolderPanel.Visible = True
            'Nombre del elemento
            QuantityTextBox.Text = CStr(selectedNode.Tag)
            PriceTextBox.Text = selectedNode.Text
            _editingKey = QuantityTextBox.Text
            _editingDescription = PriceTextBox.Text


            'Rescatamos el logotipo del elemento
            resultSet = New DataSet
            ' The query is built from _editingKey and fills the named table; the tables below are
            ' read by name from the lookup strings.
            adapter = New OleDbDataAdapter(Tables.GetString(741581514) & _editingKey & LookupTables2.GetString(741581395), gg_cnCatalogo)
            adapter.Fill(resultSet, Lookup.Delimiters.GetString(741581335))

            ' No matching row means no stored logo, so the default image and default Tag are used
            ' and the remove button stays hidden.
            If resultSet.Tables(LookupTables2.GetString(741581392)).Rows.Count = 0 Then
                logo = CType(LargeImages.Images(0), Bitmap)
                RemoveFolderImageBox.Visible = False
                'Boton
                FolderImageBox.Tag = Lookup.DelimiterTable.GetString(741581131)
            Else
                ' The stored bytes are decompressed. If descomprimir returns Nothing, the raw
                ' column value is used instead.
                imageBytes = descomprimir(CType(resultSet.Tables(TextTables.GetString(741581730)).Rows(0)(LookupTables.GetString(741581381)), Byte()))
                If imageBytes Is Nothing Then imageBytes = CType(resultSet.Tables(Tables.GetString(741581426)).Rows(0)(LookupTables2.GetString(741581802)), Byte())

                imageStream = New MemoryStream(imageBytes)
                logo = New Bitmap(imageStream)
                RemoveFolderImageBox.Visible = True
                'Boton
                FolderImageBox.Tag = resultSet.Tables(SymbolTable.GetString(741581664)).Rows(0)(Tables.GetString(741581583))
            End If

            FolderImageBox.Image = logo
            ' The key is locked and greyed while editing, so only the description can change.
            QuantityTextBox.ReadOnly = True
            QuantityTextBox.BackColor = Drawing.Color.Gainsboro

            PriceTextBox.Focus()

        Catch ex As Exception
            escribirFicheroLog(LookupTables3.GetString(741581151) & ex.TargetSite.Name & SymbolTable.GetString(741581157) & ex.ToString)
        End Try
    End Sub
    Private Sub HidePanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
            NewFolderPanel.Visible = False
    End Sub
    ''' <summary>
    ''' Restores the default logo and default Tag and hides the remove button; any exception is
    ''' ignored.
    ''' </summary>
    Private Sub ResetImagePreview(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            FolderImageBox.Image = LargeImages.Images(0)
            FolderImageBox.Tag = Lookup.Delimiters.GetString(741581135)
            RemoveFolderImageBox.Visible = False

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only arms the drag flag here; nothing else happens on mouse down.
    ''' </summary>
    Private Sub PanelMouseDown2(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        _dragArmed = True
    End Sub


End Class
End Namespace
