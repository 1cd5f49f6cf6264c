' Handles a click on a row's "no update" button in the layout grid. It flips the Boolean kept in
' the button's Tag, restyles the button to match, and writes the new flag through a command on the
' shared connection gg_cnLanneRix. After that, it marks the clicked row as the current row and
' loads its detail line. The order is fixed: highlight the row, open the connection if it is
' closed, toggle and persist the flag, then update the marked-row fields g_idFilaMarcada,
' g_indice_fila_marcada, IsNestedRowMarked and SelectedGroupId.
Imports System.Data.OleDb
Imports DataLayer

Namespace nspaceLannerix.Lannerix
    Partial Public Class Lannerix

        Inherits System.Windows.Forms.Form

        Private Sub OnNoActualizarClick(sender As Object, e As EventArgs)
            Dim l_comando As OleDbCommand = Nothing
            Dim l_fila_elemento As LineaDetalleElementos = Nothing
            Dim l_linea As LineaDetalleElementosGrupos = Nothing
            Dim l_fila_grupo As LineaDetalleGrupos = Nothing
            Try
                HighlightSelectedRow(sender, e)
                ' The connection is opened only when closed and is never closed here, so later
                ' handlers reuse it open.
                If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then AppGlobals.AppData.gg_cnLanneRix.Open()
                l_comando = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()

                ' Dispatch is by runtime type name, compared against stored strings. In the
                ' matched branch the sender is cast to Button and its Parent decides which kind of
                ' row was clicked.
                Select Case sender.GetType.Name
                    Case AppGlobals.QueryTexts.GetString(741581266)
                        Select Case CType(sender, Button).Parent.GetType.Name
                            Case AppStrings.ConfigTexts.GetString(741581291)
                                l_fila_elemento = CType(CType(sender, Button).Parent, LineaDetalleElementos)
                                ' A Tag of Nothing converts to False, so the first click on an
                                ' untagged button sets the flag to True with the Salmon look. A
                                ' True Tag goes back to False with the Gainsboro look.
                                If CType(l_fila_elemento.BtnNoActualizar.Tag, Boolean) Then
                                    l_fila_elemento.BtnNoActualizar.Image = My.Resources.IconUpdate
                                    l_fila_elemento.BtnNoActualizar.BackColor = Color.Gainsboro
                                    l_fila_elemento.BtnNoActualizar.Tag = False
                                    l_fila_elemento.ToolTip1.SetToolTip(l_fila_elemento.BtnNoActualizar, DL_General.traducir(AppGlobals.CaptionTexts.GetString(741581297)))
                                Else
                                    l_fila_elemento.BtnNoActualizar.Image = My.Resources.IconNoUpdate
                                    l_fila_elemento.BtnNoActualizar.BackColor = Color.Salmon
                                    l_fila_elemento.BtnNoActualizar.Tag = True
                                    l_fila_elemento.ToolTip1.SetToolTip(l_fila_elemento.BtnNoActualizar, DL_General.traducir(AppGlobals.MessageTexts.GetString(741581283)))
                                End If
                                ' The Boolean Tag is concatenated into the command text as "True"
                                ' or "False", followed by the element row's id. For example, Tag
                                ' False and id 42 yield fragment & "False" & fragment & "42".
                                l_comando.CommandText = AppGlobals.MessageTexts.GetString(741581280) & l_fila_elemento.BtnNoActualizar.Tag & AppGlobals.ErrorTexts.GetString(741581255) & l_fila_elemento.id
                                l_comando.ExecuteNonQuery()
                            Case AppStrings.SqlTexts.GetString(741581100)
                                l_fila_grupo = CType(CType(sender, Button).Parent, LineaDetalleGrupos)
                                If CType(l_fila_grupo.GetNoActualizarButton.Tag, Boolean) Then
                                    l_fila_grupo.GetNoActualizarButton.Image = My.Resources.IconUpdate
                                    l_fila_grupo.GetNoActualizarButton.BackColor = Color.Gainsboro
                                    l_fila_grupo.GetNoActualizarButton.Tag = False
                                    l_fila_grupo.GetToolTip1.SetToolTip(l_fila_grupo.GetNoActualizarButton, DL_General.traducir(AppGlobals.PromptTexts.GetString(741581306)))
                                Else
                                    l_fila_grupo.GetNoActualizarButton.Image = My.Resources.IconNoUpdate
                                    l_fila_grupo.GetNoActualizarButton.BackColor = Color.Salmon
                                    l_fila_grupo.GetNoActualizarButton.Tag = True
                                    l_fila_grupo.GetToolTip1.SetToolTip(l_fila_grupo.GetNoActualizarButton, DL_General.traducir(AppGlobals.ErrorTexts.GetString(741581196)))
                                End If
                                ' A group row writes the same flag twice. This statement keys it
                                ' by id_presupuesto and decoentity, and the next one keys it by
                                ' the group row's own id.
                                l_comando.CommandText = AppGlobals.ErrorTexts.GetString(741581197) & l_fila_grupo.GetNoActualizarButton.Tag & AppGlobals.TitleTexts.GetString(741581309) & l_fila_grupo.id_presupuesto & AppGlobals.QueryTexts.GetString(741581267) & l_fila_grupo.decoentity
                                l_comando.ExecuteNonQuery()
                                l_comando.CommandText = AppGlobals.TitleTexts.GetString(741581306) & l_fila_grupo.GetNoActualizarButton.Tag & AppGlobals.QueryTexts.GetString(741581264) & l_fila_grupo.id
                                l_comando.ExecuteNonQuery()
                        End Select
                End Select

                ' Which row variable is set decides the branch, so only the row kind handled above
                ' gets marked.
                If l_fila_elemento IsNot Nothing Then
                    IsNestedRowMarked = False
                    SelectedGroupId = 0
                    ' The marked colour is applied only when the row still has the default element
                    ' colour. A row showing any other colour keeps it.
                    Select Case l_fila_elemento.BackColor
                        Case AppGlobals.AppData.gg_color_fila_elementos
                            l_fila_elemento.BackColor = AppGlobals.AppData.gg_color_fila_marcada
                            l_fila_elemento.Refresh()
                    End Select

                    ' Clicking the already-marked element row again stops here, which skips
                    ' reloading its detail line.
                    If g_idFilaMarcada = l_fila_elemento.id Then
                        Exit Sub
                    End If

                    g_idFilaMarcada = l_fila_elemento.id
                    ' The row's position among LayoutGrid's controls is stored next to its id.
                    g_indice_fila_marcada = LayoutGrid.Controls.GetChildIndex(l_fila_elemento)
                    LoadDetailLine(CInt(l_fila_elemento.id))
                ElseIf l_fila_grupo IsNot Nothing Then
                    IsNestedRowMarked = False
                    SelectedGroupId = 0
                    ' Unlike element rows, a group row reloads its detail line on every click,
                    ' even when it is already marked.
                    Select Case l_fila_grupo.BackColor
                        Case AppGlobals.AppData.gg_color_fila_grupos
                            l_fila_grupo.BackColor = AppGlobals.AppData.gg_color_fila_marcada
                            l_fila_grupo.Refresh()
                    End Select
                    g_idFilaMarcada = l_fila_grupo.id
                    g_indice_fila_marcada = LayoutGrid.Controls.GetChildIndex(l_fila_grupo)
                    LoadDetailLine(CInt(l_fila_grupo.id))
                ElseIf l_linea IsNot Nothing Then
                    IsNestedRowMarked = True
                    CType(CType(l_linea.Parent, TableLayoutPanel).Parent, Panel).Parent.BackColor = AppGlobals.AppData.gg_color_fila_marcada
                    CType(CType(l_linea.Parent, TableLayoutPanel).Parent, Panel).Refresh()
                    l_linea.GetIconPictureBox.Visible = True
                    l_linea.GetIconPictureBox.Image = StateIcons.Images(0)
                    If SelectedGroupId = CDbl(l_linea.id) Then
                        Exit Sub
                    End If

                    g_idFilaMarcada = CType(CType(l_linea.Parent, TableLayoutPanel).Parent, Panel).Parent.Name
                    SelectedGroupId = CInt(l_linea.id)
                    LoadDetailLine(CInt(l_linea.id))
                End If
            Catch ex As Exception
                ' Exceptions are logged and not rethrown. Because the button is restyled before
                ' the command runs, a failing command still leaves the button showing the new
                ' state.
                DL_General.escribirFicheroLog(AppStrings.MiscTexts.GetText(741581130) & ex.TargetSite.Name & AppGlobals.ErrorTexts.GetString(741581124) & ex.ToString())
            Finally
                ' Only the command is disposed, and the shared connection stays open.
                If l_comando IsNot Nothing Then l_comando.Dispose()
            End Try

        End Sub

    End Class
End Namespace
