' Saves a new catalogue entry typed into one of two creation panels and then shows it in the
' form's tree and button panel. SaveCatalogEntry checks that the code is not already used for the
' panel type. Inside one transaction it writes the entry row, its type-specific rows, the parent
' lookup and the parent link row. After the commit it stores an optional image, resets the panel
' inputs, adds a TreeNode and adds a new panel control. The handlers at the end record a trimmed
' field value in a field and later call SaveRecord only when that value has changed.
Imports DataLayer.DL_General
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Text
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Imaging
Imports DataLayer

Namespace nspaceLannerix
	Partial Public Class frmCatalogosSimple
		Inherits Form

		''' <summary>
		''' panelType 1 takes its code and name from QuantityTextBox and PriceTextBox; any other
		''' value takes them from CodeTextBox, NameTextBox and SearchTextBox. Returns True only when
		''' the entry was committed and shown; a duplicate code, an unresolvable tree selection or
		''' an exception returns False.
		''' </summary>
		Private Function SaveCatalogEntry(ByVal panelType As Integer) As Boolean
			Dim parentId As Integer
			Dim newId As Integer
			Dim transaction As OleDbTransaction
			Try
				Dim catalogCode As String = AppStrings.ConfigTexts.GetString(741581135)
				Dim catalogName As String = AppGlobals.ErrorTexts.GetString(741581146)
				Dim description As String = AppGlobals.CaptionTexts.GetString(741581123)
				' Stays 0 for panelType 1 and becomes 1 otherwise; it is written into the entry
				' row, so the stored row records which panel created it.
				Dim simpleFlag As Integer = 0
				Dim numericValue As String = AppGlobals.LabelTexts.GetString(741581303)
				Dim extraText As String = AppStrings.MiscTexts.GetText(741581125)
				Dim newRow As DataRow		'FilaSelecionadas como DATAROW
				Dim nodeKey As String
				Dim parentKind As String
				Dim newNode As TreeNode
				Dim previousNode As TreeNode
				Dim foundNodes() As TreeNode
				Dim newPanel As PanelInfo
				Dim panelTable As DataTable
				Dim nodeType As String
				Dim valueTemplate As String
				Dim firstValue, secondValue As Integer
				Dim nodeParts() As String
				Dim parentNode As TreeNode
				'buscando id para insertar uno superior

				If AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Closed Then
					' Every command below runs on this shared connection, which is opened on
					' demand and left open afterwards.
					AppGlobals.AppData.gg_cnCatalogo.Open()
				End If

				Dim command As OleDbCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand

				If panelType = 1 Then
					catalogCode = QuantityTextBox.Text.Trim
					catalogName = PriceTextBox.Text.Trim
				Else
					catalogCode = CodeTextBox.Text.Trim
					catalogName = NameTextBox.Text.Trim
					numericValue = SearchTextBox.Text.Trim
					simpleFlag = 1
				End If

				' Apostrophes are doubled before the code is concatenated into the query text, so
				' a code such as O'Neil is sent as O''Neil and stays one literal.
				command.CommandText = AppGlobals.TitleTexts.GetString(741581376) & catalogCode.Replace("'", "''") & AppGlobals.CaptionTexts.GetString(741581741) & panelType
				Dim existing As Object = command.ExecuteScalar
				' A count of zero means the code is free for this panel type; any other result
				' skips to the warning at the end of the method.
				If existing = 0 Then
					transaction = AppGlobals.AppData.gg_cnCatalogo.BeginTransaction()
					command.Transaction = transaction
					'comprobando integridad campos requeridos
					'Insertando registro en datasource padre.
					command.CommandText = AppStrings.MiscTexts.GetText(741581431) & catalogCode.Replace("'", "''") & AppGlobals.CaptionTexts.GetString(741581438) & catalogName.Replace("'", "''") & AppGlobals.QueryTexts.GetString(741581368) & panelType & AppGlobals.TitleTexts.GetString(741580867) & simpleFlag & AppGlobals.TitleTexts.GetString(741581079)
					command.ExecuteNonQuery()

					'cargamos ID
					command.CommandText = AppGlobals.CaptionTexts.GetString(741581420) & catalogCode.Replace("'", "''") & AppStrings.MiscTexts.GetText(741581757) & panelType
					' The new id is read back by code and panel type on the same command, so it
					' sees the uncommitted insert inside the transaction.
					newId = command.ExecuteScalar

					'Insertamos registro en tabla del 2do dataproducer en caso de panel a se una simple
					'porque en caso de ser panel contenedor solo se necesita insertar en tabla primera
					If panelType = 1 Then
						'es panel contenedor cargamos los datasources padres
						command.CommandText = AppGlobals.QueryTexts.GetString(741581366) & newId & AppStrings.ConfigTexts.GetString(741581184)
						command.ExecuteNonQuery()
					ElseIf panelType = 2 Then
						'es panel de alta inserta el primer registro de los datasources hijos
						firstValue = 0
						' panelType 2 seeds a child row with both values at 0; a panelType other
						' than 1 or 2 writes no extra row.
						secondValue = 0
						command.CommandText = AppGlobals.LabelTexts.GetString(741581325) & newId & AppGlobals.LabelTexts.GetString(741581400) & firstValue & AppGlobals.LabelTexts.GetString(741581400) & secondValue & AppGlobals.LabelTexts.GetString(741581322)
						command.ExecuteNonQuery()

						valueTemplate = AppGlobals.TitleTexts.GetString(741581407)
						' The typed number goes through cambioSeparadorDec before it is
						' substituted into the template text.
						numericValue = cambioSeparadorDec(numericValue)
						valueTemplate = valueTemplate.Replace(AppStrings.ConfigTexts.GetString(741581342), AppGlobals.MessageTexts.GetString(741581436) & numericValue & AppGlobals.LabelTexts.GetString(741581162))
						' OleDb binds parameters by position, so these two Add calls must stay in
						' the order of the placeholders in the query set below.
						command.Parameters.Add(New OleDbParameter(AppGlobals.MessageTexts.GetString(741581434), OleDbType.Integer)).Value = newId
						command.Parameters.Add(New OleDbParameter(AppStrings.MiscTexts.GetText(741581427), OleDbType.VarChar)).Value = valueTemplate
						command.CommandText = AppGlobals.TitleTexts.GetString(741581402)
						command.ExecuteNonQuery()
					End If

					'Fin inserta datos en tabla inferior
					'Comprobamos si el nodo se clico ha insertar por cliking enla raiz  ""
					parentKind = AppGlobals.PromptTexts.GetString(741581147)
					nodeType = AppStrings.SqlTexts.GetString(741581131)
					' The first root node counts as the root; choosing it changes parentKind,
					' which selects the branch below that resolves parentId.
					If CategoryTree.SelectedNode Is CategoryTree.Nodes.Item(0) Then
						parentKind = AppGlobals.QueryTexts.GetString(741581015)
					End If

					If parentKind = AppGlobals.TitleTexts.GetString(741581151) Then
						'Buscando padre en el nombre del nodo
						If Not CategoryTree.SelectedNode Is Nothing Then
							' Node names carry their type after a '·', e.g. "A01·2" gives nodeType
							' "2", which runs the first lookup by the node's Tag. A name without
							' exactly one separator aborts the save. A type other than 1, 2 or 3
							' leaves parentId at 0.
							nodeParts = CategoryTree.SelectedNode.Name.Split("·"c)
							If nodeParts.Length = 2 Then
								nodeType = nodeParts(1)
								Select Case nodeType
									Case 2, 3
										command.CommandText = AppGlobals.QueryTexts.GetString(741581363) & CStr(CategoryTree.SelectedNode.Tag).Replace("'", "''") & AppGlobals.PromptTexts.GetString(741581101)
										parentId = command.ExecuteScalar
									Case 1
										command.CommandText = AppGlobals.PromptTexts.GetString(741581355) & CStr(CategoryTree.SelectedNode.Tag).Replace("'", "''") & AppStrings.ConfigTexts.GetString(741581340)
										parentId = command.ExecuteScalar
								End Select
							Else
								' The catalogue, child and template rows written above are rolled
								' back, so the entry can be saved again.
								transaction.Rollback()
								Return False
							End If
						Else
							' Without a selected node there is no parent to link to, so the
							' inserts are undone as well.
							transaction.Rollback()
							Return False
						End If
					ElseIf parentKind = AppGlobals.CaptionTexts.GetString(741580891) Then
						command.CommandText = AppGlobals.QueryTexts.GetString(741581360) & parentKind & AppGlobals.MessageTexts.GetString(741581435)
						parentId = command.ExecuteScalar
					End If
					'Obtenemos linea para a backuar en la tabla cataloglogger
					command.CommandText = AppGlobals.PromptTexts.GetString(741581352) & parentId
					' The next line number under the parent is derived from the scalar: DBNull (no
					' rows yet) gives 0, and 4 gives 5.
					Dim lineNumber As Object = command.ExecuteScalar
					If lineNumber Is DBNull.Value Then
						lineNumber = 0
					Else
						lineNumber += 1
					End If
					command.CommandText = AppGlobals.CaptionTexts.GetString(741581434) & parentId & AppStrings.ConfigTexts.GetString(741581266) & newId & AppGlobals.LabelTexts.GetString(741581400) & lineNumber & AppStrings.MiscTexts.GetText(741581074)
					command.ExecuteNonQuery()
					transaction.Commit()
					' Clearing the variable stops the Catch block from rolling back an already
					' committed transaction if a later step fails.
					transaction = Nothing

					'Actualizamos imagen del producto
					'Creamos el stream de datos y le pasamos la imagen
					If panelType = 1 Then
						'Panel contenedor
						Dim containerStream As IO.MemoryStream = New IO.MemoryStream()
						' A fresh command drops the template parameters and carries no
						' transaction. The image rows are therefore written outside the commit,
						' and a failure here is logged and returns False even though the entry is
						' saved.
						command = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
						command.Parameters.Add(New OleDbParameter(AppGlobals.TitleTexts.GetString(741581701), OleDbType.VarChar)).Value = catalogCode
						' The visible remove button is what marks that an image was chosen; the
						' reset below hides it again.
						If RemoveFolderImageBox.Visible = True Then
							Dim containerImage As Image = FolderImageBox.Image
							' The image is re-encoded as JPEG, passed through comprimir, and its
							' final length sizes the binary parameter.
							containerImage.Save(containerStream, System.Drawing.Imaging.ImageFormat.Jpeg)
							Dim containerBytes() As Byte = containerStream.ToArray
							containerBytes = comprimir(containerBytes)
							command.Parameters.Add(New OleDbParameter(AppStrings.ConfigTexts.GetString(741581336), OleDbType.LongVarBinary, containerBytes.Length)).Value = containerBytes
							command.Parameters.Add(New OleDbParameter(AppGlobals.TitleTexts.GetString(741581399), OleDbType.VarChar)).Value = FolderImageBox.Tag
							command.CommandText = AppStrings.MiscTexts.GetText(741581326)
							command.ExecuteNonQuery()

							'cargamos ID
							command.CommandText = AppGlobals.TitleTexts.GetString(741581396)
							' The image id is read back with a fixed query and then linked to
							' newId in the association row.
							Dim containerImageId As Int32 = command.ExecuteScalar

							'Insertamos una imagen asociacion
							command.CommandText = AppGlobals.LabelTexts.GetString(741581317) & newId & AppGlobals.LabelTexts.GetString(741581400) & containerImageId & AppGlobals.LabelTexts.GetString(741580894)
							command.ExecuteNonQuery()
						End If
						MessageBox.Show(AppGlobals.TitleTexts.GetString(741581397), AppGlobals.LabelTexts.GetString(741581314), MessageBoxButtons.OK, MessageBoxIcon.Information)
						'Dejamos en estado inicial el panel de creacion
						QuantityTextBox.Text = AppGlobals.LabelTexts.GetString(741581126)
						PriceTextBox.Text = AppGlobals.QueryTexts.GetString(741581135)
						' Restoring the default image and hiding the remove button leaves the
						' panel ready for the next entry without a leftover image.
						FolderImageBox.Image = LargeImages.Images(0)
						RemoveFolderImageBox.Visible = False
						QuantityTextBox.Focus()
					Else
						'Panel Simple numerico sintetico
						Dim simpleStream As IO.MemoryStream = New IO.MemoryStream()
						command = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
						command.Parameters.Add(New OleDbParameter(AppStrings.MiscTexts.GetText(741581383), OleDbType.VarChar)).Value = catalogCode
						If ClosePictureBox.Visible = True Then
							Dim simpleImage As Image = LogoPictureBox.Image
							simpleImage.Save(simpleStream, System.Drawing.Imaging.ImageFormat.Jpeg)
							Dim simpleBytes() As Byte = simpleStream.ToArray
							simpleBytes = comprimir(simpleBytes)
							command.Parameters.Add(New OleDbParameter(AppGlobals.LabelTexts.GetString(741581312), OleDbType.LongVarBinary, simpleBytes.Length)).Value = simpleBytes
							command.Parameters.Add(New OleDbParameter(AppStrings.MiscTexts.GetText(741581764), OleDbType.VarChar)).Value = LogoPictureBox.Tag
							command.CommandText = AppStrings.SqlTexts.GetString(741581416)
							command.ExecuteNonQuery()

							command.CommandText = AppStrings.MiscTexts.GetText(741581381)
							Dim simpleImageId As Int32 = command.ExecuteScalar

							'Insertamos una imagen asociacion
							command.CommandText = AppGlobals.PromptTexts.GetString(741581392) & newId & AppGlobals.PromptTexts.GetString(741580894) & simpleImageId & AppGlobals.PromptTexts.GetString(741581034)
							command.ExecuteNonQuery()
						End If
						MessageBox.Show(AppStrings.MiscTexts.GetText(741581325), AppGlobals.PromptTexts.GetString(741581752), MessageBoxButtons.OK, MessageBoxIcon.Information)
						'Dejamos en estado inicial el panel de creacion
						CodeTextBox.Text = AppGlobals.PromptTexts.GetString(741581147)
						NameTextBox.Text = AppStrings.ConfigTexts.GetString(741581135)
						' The integer 0 is converted implicitly, so the box shows "0".
						SearchTextBox.Text = 0
						LogoPictureBox.Image = LargeImages.Images(0)
						ClosePictureBox.Visible = False
						CodeTextBox.Focus()
					End If

					'Añadimos panel a la coleccion
					newNode = New TreeNode()
					If panelType = 1 Then
						newNode.Text = catalogName
						' The name joins the code and the panel type, which matches the
						' "code·type" shape that is split when a saved node is later selected as a
						' parent.
						newNode.Name = catalogCode & AppGlobals.LabelTexts.GetString(741581815) & panelType
						newNode.Tag = catalogCode
					Else
						newNode.Text = catalogCode & AppGlobals.ErrorTexts.GetString(741581748) & catalogName
						newNode.Name = catalogCode & AppGlobals.ErrorTexts.GetString(741581748) & panelType
						newNode.Tag = catalogCode
					End If
					newNode.ImageIndex = panelType

					previousNode = New TreeNode()
					' The current selection is kept so it can be restored after the tree is
					' searched and the node is inserted.
					previousNode = CategoryTree.SelectedNode
					If CategoryTree.SelectedNode Is CategoryTree.Nodes.Item(0) Then
						nodeKey = CategoryTree.SelectedNode.Name
						foundNodes = CategoryTree.Nodes.Find(nodeKey, True)
					ElseIf panelType = 1 Then
						nodeKey = Trim(catalogCode) & AppGlobals.TitleTexts.GetString(741581763) & Trim(catalogName)
						foundNodes = CategoryTree.Nodes.Find(nodeKey & AppStrings.MiscTexts.GetText(741581812) & panelType, True)
					Else
						nodeKey = Trim(catalogCode) & AppStrings.SqlTexts.GetString(741581787) & Trim(catalogName)
						' For simple entries, the search key ends with the selected node's image
						' index rather than the new panel type.
						foundNodes = CategoryTree.Nodes.Find(nodeKey & AppGlobals.CaptionTexts.GetString(741581731) & previousNode.ImageIndex, True)
					End If

					' A key that reduces to this fixed text sends the insert to the root;
					' otherwise the first match found, if any, becomes the selection.
					If Trim(nodeKey.Replace(AppGlobals.MessageTexts.GetString(741580903), AppStrings.ConfigTexts.GetString(741581135))) = AppGlobals.MessageTexts.GetString(741580868) Then
						CategoryTree.SelectedNode = CategoryTree.Nodes.Item(0)
					ElseIf foundNodes.Length > 0 Then
						CategoryTree.SelectedNode = foundNodes(0)
					End If

					' A selected container receives the new node as a child; any other node gets
					' it as a sibling under its parent.
					If CategoryTree.SelectedNode.ImageIndex = 1 Then
						CategoryTree.SelectedNode.Nodes.Add(newNode)
					Else
						parentNode = CategoryTree.SelectedNode.Parent
						parentNode.Nodes.Add(newNode)
					End If
					CategoryTree.SelectedNode = previousNode

					' A one-row table mirrors the saved values, so nuevoPanel can build the button
					' without another query.
					panelTable = New DataTable(AppGlobals.LabelTexts.GetString(741581705))
					panelTable.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetString(741581029)))
					panelTable.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetString(741580846)))
					panelTable.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetString(741581803)))
					panelTable.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetString(741580930)))
					panelTable.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581063)))
					newRow = panelTable.NewRow()
					newRow(AppGlobals.MessageTexts.GetString(741580986)) = newId
					newRow(AppGlobals.PromptTexts.GetString(741580833)) = catalogCode
					newRow(AppGlobals.TitleTexts.GetString(741581779)) = catalogName
					newRow(AppStrings.SqlTexts.GetString(741581049)) = description
					newRow(AppGlobals.PromptTexts.GetString(741581176)) = panelType
					' The position is one past the current control count, e.g. 3 existing panels
					' give 4.
					newPanel = nuevoPanel(newRow, ButtonFlowPanel.Controls.Count + 1)
					ButtonFlowPanel.Controls.Add(newPanel)
					Return True
				End If

				MessageBox.Show(AppStrings.SqlTexts.GetString(741581412), AppGlobals.ErrorTexts.GetString(741581511), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				CodeTextBox.Focus()
				Return False
			Catch ex As Exception
				' Any failure rolls back rows not yet committed, is only logged and the method
				' returns False, so the caller shows nothing to the user.
				If transaction IsNot Nothing Then transaction.Rollback()
				escribirFicheroLog(AppGlobals.MessageTexts.GetString(741581121) & ex.TargetSite.Name & AppGlobals.LabelTexts.GetString(741581142) & ex.ToString())
			End Try
			Return False
		End Function

		''' <summary>
		''' Restores the default image and hides the close box; any exception is ignored.
		''' </summary>
		Private Sub ResetImagePanel(ByVal sender As Object, ByVal e As EventArgs)
			Try
				LogoPictureBox.Image = LargeImages.Images(0)
				ClosePictureBox.Visible = False
			Catch ex As Exception
			End Try
		End Sub

		''' <summary>
		''' Keeps the trimmed ValueTextBox text so ValidateNameChanged can later tell whether it was
		''' edited.
		''' </summary>
		Private Sub CaptureNameInput(ByVal sender As Object, ByVal e As EventArgs)
			LastNameInput = ValueTextBox.Text.Trim
		End Sub

		Private Sub CaptureCodeInput(ByVal sender As Object, ByVal e As EventArgs)
			LastCodeInput = DescriptionTextBox.Text.Trim
		End Sub

		Private Sub CaptureDetailInput(ByVal sender As Object, ByVal e As EventArgs)
			LastDetailInput = FilterTextBox.Text.Trim
		End Sub

		''' <summary>
		''' A field that held only blanks when captured never triggers a save. If "Red" was
		''' captured, typing "Blue" calls SaveRecord with this field's key, while "Red " does not.
		''' </summary>
		Private Sub ValidateNameChanged(ByVal sender As Object, ByVal e As EventArgs)
			If LastNameInput.Trim.Length > 0 And Not LastNameInput = ValueTextBox.Text.Trim Then
				SaveRecord(AppGlobals.LabelTexts.GetString(741581738))
			End If
		End Sub

		Private Sub ValidateCodeChanged(ByVal sender As Object, ByVal e As EventArgs)
			' This compares against the trimmed text, so trailing spaces do not count as a
			' change.
			If LastCodeInput.Trim.Length > 0 And Not LastCodeInput = DescriptionTextBox.Text.Trim Then
				SaveRecord(AppGlobals.QueryTexts.GetString(741581332))
			End If
		End Sub

		Private Sub ValidateDetailChanged(ByVal sender As Object, ByVal e As EventArgs)
			' This compares against the trimmed text, so trailing spaces do not count as a
			' change.
			If LastDetailInput.Trim.Length > 0 And Not LastDetailInput = FilterTextBox.Text.Trim Then
				SaveRecord(AppStrings.MiscTexts.GetText(741581428))
			End If
		End Sub
	End Class
End Namespace
