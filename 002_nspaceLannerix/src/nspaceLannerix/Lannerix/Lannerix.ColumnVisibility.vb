' Keeps five optional detail columns of the form in step with their menu items. Each click handler
' first checks a global switch. It then rewrites one preference record through DL_General, calls
' SetColumnVisibility with a column key and stores the choice in a matching AppGlobals.AppData
' flag, so the database, the on-screen cells and the in-memory flag change together.
' SetColumnVisibility turns the key into an index into two parallel name arrays. It walks the
' header rows of HoverLayout and the row controls of LayoutGrid, showing or hiding every cell
' whose Name matches. Closing the form calls DL_General.desbloquearRegistro, and resizing hands
' off to ResizeDetailControls.
Imports DataLayer

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region "Metodos privados"

    ''' <summary>
    ''' Runs on FormClosed, after the form has closed by any route, and passes a key read from
    ''' AppStrings.ConfigTexts to DL_General.desbloquearRegistro. Unlike the menu handlers below, it
    ''' has no Try block, so an exception from that call is not caught here.
    ''' </summary>
    Private Sub HandleFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DL_General.desbloquearRegistro(AppStrings.ConfigTexts.GetString(741581164))
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when attached with AddHandler. It gives ItemMenu to
    ''' HoverLayout and takes any menu away from FooterPanel, whereas AttachContextMenu gives
    ''' ItemMenu to FooterPanel without touching HoverLayout.
    ''' </summary>
    Private Sub AttachContextMenus(ByVal sender As Object, ByVal e As System.EventArgs)
        HoverLayout.ContextMenuStrip = ItemMenu
        ' Once cleared, FooterPanel itself opens no context menu until AttachContextMenu assigns
        ' ItemMenu to it again.
        FooterPanel.ContextMenuStrip = Nothing
    End Sub

    ''' <summary>
    ''' Also has no Handles clause. HoverLayout's menu is left as it is, so after AttachContextMenus
    ''' and then this method, both panels open the same ItemMenu.
    ''' </summary>
    Private Sub AttachContextMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        FooterPanel.ContextMenuStrip = ItemMenu
    End Sub
#End Region

#Region "Sub gestion menus check"
    ''' <summary>
    ''' Shows or hides one column across every detail row. The key picks an index from 0 to 4. That
    ''' index selects a cell name from headerNames for header rows and from lineNames for data rows,
    ''' so both arrays must keep the same order as the key comparisons. Only cells whose Name equals
    ''' the chosen name are changed, and only at the nesting depths walked below. A name that
    ''' matches no cell changes nothing.
    ''' </summary>
    Private Sub SetColumnVisibility(ByVal columnKey As String, ByVal visible As Boolean)
        ' Cell names used inside LineaDetalleCabecera header rows, one per column, in the same
        ' order as the key comparisons.
        Dim headerNames() As String = New String() {AppGlobals.PromptTexts.GetString(741580885), AppGlobals.CaptionTexts.GetString(741580887), AppGlobals.LabelTexts.GetString(741580887), AppStrings.SqlTexts.GetString(741580882), AppStrings.ConfigTexts.GetString(741580909)}
        ' Cell names used inside the grid's row controls, parallel to headerNames: position n in
        ' both arrays refers to the same column.
        Dim lineNames() As String = New String() {AppStrings.ConfigTexts.GetString(741581299), AppStrings.MiscTexts.GetText(741580869), AppGlobals.QueryTexts.GetString(741580864), AppGlobals.TitleTexts.GetString(741580891), AppGlobals.ErrorTexts.GetString(741580924)}
        ' Stays 0 when the key matches none of the five comparisons, so an unknown key acts on the
        ' first column rather than doing nothing.
        Dim index As Integer = 0
        Try
            ' The comparisons run in order and the first equal one wins. For example, a key equal
            ' to the fourth comparison string gives index 3, so header cells named headerNames(3)
            ' and row cells named lineNames(3) get the new visibility.
            If columnKey = AppGlobals.QueryTexts.GetString(741581283) Then
                index = 0
            ElseIf columnKey = AppGlobals.TitleTexts.GetString(741581171) Then
                index = 1
            ElseIf columnKey = AppGlobals.ErrorTexts.GetString(741581304) Then
                index = 2
            ElseIf columnKey = AppGlobals.MessageTexts.GetString(741581258) Then
                index = 3
            ElseIf columnKey = AppGlobals.PromptTexts.GetString(741580883) Then
                index = 4
            End If
            ' First pass covers the header rows. Only LineaDetalleCabecera children of HoverLayout
            ' are examined, and within them only cells sitting directly inside a FlowLayoutPanel
            ' child.
            For Each lineControl As Control In HoverLayout.Controls
                If TypeOf (lineControl) Is LineaDetalleCabecera Then
                    For Each container As Control In lineControl.Controls
                        If TypeOf (container) Is FlowLayoutPanel Then
                            For Each cell As Control In container.Controls
                                Dim controlName As String = cell.Name
                                If controlName = headerNames(index) Then
                                    cell.Visible = visible
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            ' Second pass covers plain element rows in LayoutGrid, whose cells sit directly inside
            ' a TableLayoutPanel child of the row.
            For Each lineControl As Control In LayoutGrid.Controls
                If TypeOf (lineControl) Is LineaDetalleElementos Then
                    For Each container As Control In lineControl.Controls
                        If TypeOf (container) Is TableLayoutPanel Then
                            For Each cell As Control In container.Controls
                                Dim controlName As String = cell.Name
                                If controlName = lineNames(index) Then
                                    cell.Visible = visible
                                End If
                            Next
                        End If
                    Next
                ElseIf TypeOf (lineControl) Is LineaDetalleElementos Then
                    For Each container As Control In lineControl.Controls
                        If TypeOf (container) Is TableLayoutPanel Then
                            For Each cell As Control In container.Controls
                                Dim controlName As String = cell.Name
                                If controlName = lineNames(index) Then
                                    cell.Visible = visible
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' Third pass covers group rows. A group row can hold cells in its own
            ' TableLayoutPanel. It can also hold a Panel containing a TableLayoutPanel of
            ' LineaDetalleElementosGrupos sub-rows, whose cells are reached three levels further
            ' down.
            For Each lineControl As Control In LayoutGrid.Controls
                If TypeOf (lineControl) Is LineaDetalleGrupos Then
                    For Each container As Control In lineControl.Controls
                        If TypeOf (container) Is TableLayoutPanel Then
                            For Each cell As Control In container.Controls
                                Dim controlName As String = cell.Name
                                If controlName = lineNames(index) Then
                                    cell.Visible = visible
                                End If
                            Next
                        ElseIf TypeOf (container) Is Panel Then
                            ' Only TableLayoutPanel children of the Panel are searched; each one
                            ' holds the group's element sub-rows.
                            For Each panelChild As Control In container.Controls
                                If TypeOf (panelChild) Is TableLayoutPanel Then
                                    For Each groupLine As Control In panelChild.Controls
                                        If TypeOf (groupLine) Is LineaDetalleElementosGrupos Then
                                            For Each groupContainer As Control In groupLine.Controls
                                                If TypeOf (groupContainer) Is TableLayoutPanel Then
                                                    For Each cell As Control In groupContainer.Controls
                                                        Dim controlName As String = cell.Name
                                                        If controlName = lineNames(index) Then
                                                            cell.Visible = visible
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' Fourth pass covers composition rows. These nest whole LineaDetalleGrupos or
            ' LineaDetalleElementos rows inside a Panel and a TableLayoutPanel, so the group walk
            ' and the element walk above are repeated two levels deeper.
            For Each lineControl As Control In LayoutGrid.Controls
                If TypeOf (lineControl) Is LineaDetalleComposicion Then
                    For Each container As Control In lineControl.Controls
                        If TypeOf (container) Is Panel Then
                            For Each panelChild As Control In container.Controls
                                If TypeOf (panelChild) Is TableLayoutPanel Then
                                    For Each innerLine As Control In panelChild.Controls
                                        ' A nested group row is handled exactly like the third
                                        ' pass: its direct TableLayoutPanel cells, plus the
                                        ' element sub-rows inside its Panel.
                                        If TypeOf (innerLine) Is LineaDetalleGrupos Then
                                            For Each innerContainer As Control In innerLine.Controls
                                                If TypeOf (innerContainer) Is TableLayoutPanel Then
                                                    For Each cell As Control In innerContainer.Controls
                                                        Dim controlName As String = cell.Name
                                                        If controlName = lineNames(index) Then
                                                            cell.Visible = visible
                                                        End If
                                                    Next
                                                ElseIf TypeOf (innerContainer) Is Panel Then
                                                    For Each innerPanelChild As Control In innerContainer.Controls
                                                        If TypeOf (innerPanelChild) Is TableLayoutPanel Then
                                                            For Each elementLine As Control In innerPanelChild.Controls
                                                                If TypeOf (elementLine) Is LineaDetalleElementosGrupos Then
                                                                    For Each elementContainer As Control In elementLine.Controls
                                                                        If TypeOf (elementContainer) Is TableLayoutPanel Then
                                                                            For Each cell As Control In elementContainer.Controls
                                                                                Dim controlName As String = cell.Name
                                                                                If controlName = lineNames(index) Then
                                                                                    cell.Visible = visible
                                                                                End If
                                                                            Next
                                                                        End If
                                                                    Next
                                                                End If
                                                            Next
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        ElseIf TypeOf (innerLine) Is LineaDetalleElementos Then
                                            ' Element rows nested in a composition get the same
                                            ' direct TableLayoutPanel treatment as the second
                                            ' pass.
                                            For Each innerContainer As Control In innerLine.Controls
                                                If TypeOf (innerContainer) Is TableLayoutPanel Then
                                                    For Each cell As Control In innerContainer.Controls
                                                        Dim controlName As String = cell.Name
                                                        If controlName = lineNames(index) Then
                                                            cell.Visible = visible
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        Catch Ex As Exception
            ' An exception stops the walk where it happened, so cells already visited keep their
            ' new state and later ones keep the old one. The error is logged with the failing
            ' method's name and the full exception text. Nothing is rethrown, so callers carry on
            ' as if the call succeeded.
            DL_General.escribirFicheroLog(AppGlobals.PromptTexts.GetString(741581127) + Ex.TargetSite.Name + AppStrings.SqlTexts.GetString(741581130) + Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Each of the five toggle handlers follows the same order: check the guard, rewrite the
    ''' preference, apply the visibility, then set the AppData flag. Because the flag is set last,
    ''' an exception from the preference calls leaves it at its old value, and the catch logs the
    ''' error instead.
    ''' </summary>
    Private Sub OnParametricColumnToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles parametricMenuItem.Click
        Try
            ' While gg_cambio_mostrar_columnas is False, a click changes nothing at all: no
            ' preference record, no cells and no flag.
            If Not AppGlobals.AppData.gg_cambio_mostrar_columnas Then
                Return
            End If
            If ShowItem.Checked Then
                ' The old preference record is deleted before the new one is inserted. Reversing
                ' the order would have the delete run after the insert.
                DL_General.borrarRegistroTablaPreferencias(AppStrings.MiscTexts.GetText(741580866))
                DL_General.insertarRegistroTablaPreferencias(AppStrings.MiscTexts.GetText(741580866), AppGlobals.PromptTexts.GetString(741580881))
                SetColumnVisibility(AppGlobals.MessageTexts.GetString(741580866), True)
                ' SetColumnVisibility logs its own errors and does not throw, so this flag is set
                ' even if the cell walk stopped early; only an exception from the preference calls
                ' skips it.
                AppGlobals.AppData.gg_mostrar_columna_parametrico = True
            Else
                ' Unchecking follows the same steps, passing False so matching cells are hidden in
                ' every row the walk reaches.
                DL_General.borrarRegistroTablaPreferencias(AppGlobals.PromptTexts.GetString(741581122))
                DL_General.insertarRegistroTablaPreferencias(AppGlobals.PromptTexts.GetString(741581122), AppStrings.MiscTexts.GetText(741581151))
                SetColumnVisibility(AppStrings.ConfigTexts.GetString(741580904), False)
                AppGlobals.AppData.gg_mostrar_columna_parametrico = False
            End If
        Catch Ex As Exception
            ' Errors are logged in the same format as in SetColumnVisibility, and the click
            ' handler returns normally.
            DL_General.escribirFicheroLog(AppGlobals.ErrorTexts.GetString(741581138) + Ex.TargetSite.Name + AppGlobals.LabelTexts.GetString(741581142) + Ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same guard, preference rewrite, visibility call and flag update as the handler above. Here
    ''' the branch depends on SortItem.Checked and the result is stored in
    ''' gg_mostrar_columna_especial.
    ''' </summary>
    Private Sub OnSpecialColumnToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles specialMenuItem.Click
        Try
            If Not AppGlobals.AppData.gg_cambio_mostrar_columnas Then
                Return
            End If
            If SortItem.Checked Then
                DL_General.borrarRegistroTablaPreferencias(AppStrings.ConfigTexts.GetString(741580905))
                DL_General.insertarRegistroTablaPreferencias(AppStrings.ConfigTexts.GetString(741580905), AppGlobals.MessageTexts.GetString(741580864))
                SetColumnVisibility(AppGlobals.ErrorTexts.GetString(741581260), True)
                AppGlobals.AppData.gg_mostrar_columna_especial = True
            Else
                DL_General.borrarRegistroTablaPreferencias(AppGlobals.MessageTexts.GetString(741580865))
                DL_General.insertarRegistroTablaPreferencias(AppGlobals.MessageTexts.GetString(741580865), AppStrings.ConfigTexts.GetString(741581147))
                SetColumnVisibility(AppStrings.SqlTexts.GetString(741581057), False)
                AppGlobals.AppData.gg_mostrar_columna_especial = False
            End If
        Catch Ex As Exception
            ' An exception skips the remaining steps, including the flag update, and is only
            ' written to the log.
            DL_General.escribirFicheroLog(AppGlobals.TitleTexts.GetString(741581121) + Ex.TargetSite.Name + AppGlobals.CaptionTexts.GetString(741581128) + Ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence, but the branch depends on the clicked PointsMenuItem's own Checked state, and
    ''' the result is stored in gg_mostrar_columna_punto.
    ''' </summary>
    Private Sub OnPointColumnToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles PointsMenuItem.Click
        Try
            If Not AppGlobals.AppData.gg_cambio_mostrar_columnas Then
                Return
            End If
            If PointsMenuItem.Checked Then
                DL_General.borrarRegistroTablaPreferencias(AppStrings.SqlTexts.GetString(741581126))
                DL_General.insertarRegistroTablaPreferencias(AppStrings.SqlTexts.GetString(741581126), AppGlobals.ErrorTexts.GetString(741580889))
                SetColumnVisibility(AppGlobals.TitleTexts.GetString(741581249), True)
                AppGlobals.AppData.gg_mostrar_columna_punto = True
            Else
                DL_General.borrarRegistroTablaPreferencias(AppGlobals.ErrorTexts.GetString(741580925))
                DL_General.insertarRegistroTablaPreferencias(AppGlobals.ErrorTexts.GetString(741580925), AppStrings.SqlTexts.GetString(741581124))
                SetColumnVisibility(AppGlobals.LabelTexts.GetString(741581057), False)
                AppGlobals.AppData.gg_mostrar_columna_punto = False
            End If
        Catch Ex As Exception
            ' An exception skips the remaining steps, including the flag update, and is only
            ' written to the log.
            DL_General.escribirFicheroLog(AppGlobals.QueryTexts.GetString(741581151) + Ex.TargetSite.Name + AppGlobals.PromptTexts.GetString(741581151) + Ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence, branching on SpecialAmountMenuItem.Checked and storing the result in
    ''' gg_mostrar_columna_importe_especial.
    ''' </summary>
    Private Sub OnSpecialAmountColumnToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpecialAmountMenuItem.Click
        Try
            If Not AppGlobals.AppData.gg_cambio_mostrar_columnas Then
                Return
            End If
            If SpecialAmountMenuItem.Checked Then
                DL_General.borrarRegistroTablaPreferencias(AppGlobals.LabelTexts.GetString(741580884))
                DL_General.insertarRegistroTablaPreferencias(AppGlobals.LabelTexts.GetString(741580884), AppGlobals.TitleTexts.GetString(741581129))
                SetColumnVisibility(AppGlobals.QueryTexts.GetString(741581106), True)
                AppGlobals.AppData.gg_mostrar_columna_importe_especial = True
            Else
                DL_General.borrarRegistroTablaPreferencias(AppGlobals.TitleTexts.GetString(741580889))
                DL_General.insertarRegistroTablaPreferencias(AppGlobals.TitleTexts.GetString(741580889), AppGlobals.LabelTexts.GetString(741581150))
                SetColumnVisibility(AppGlobals.CaptionTexts.GetString(741581065), False)
                AppGlobals.AppData.gg_mostrar_columna_importe_especial = False
            End If
        Catch Ex As Exception
            ' An exception skips the remaining steps, including the flag update, and is only
            ' written to the log.
            DL_General.escribirFicheroLog(AppStrings.MiscTexts.GetText(741581130) + Ex.TargetSite.Name + AppGlobals.MessageTexts.GetString(741581157) + Ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence, branching on AmountInPointsMenuItem.Checked and storing the result in
    ''' gg_mostrar_columna_importe_puntos.
    ''' </summary>
    Private Sub OnPointsAmountColumnToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles AmountInPointsMenuItem.Click
        Try
            If Not AppGlobals.AppData.gg_cambio_mostrar_columnas Then
                Return
            End If
            If AmountInPointsMenuItem.Checked Then
                DL_General.borrarRegistroTablaPreferencias(AppGlobals.CaptionTexts.GetString(741580884))
                DL_General.insertarRegistroTablaPreferencias(AppGlobals.CaptionTexts.GetString(741580884), AppGlobals.QueryTexts.GetString(741580865))
                SetColumnVisibility(AppStrings.MiscTexts.GetText(741580864), True)
                AppGlobals.AppData.gg_mostrar_columna_importe_puntos = True
            Else
                DL_General.borrarRegistroTablaPreferencias(AppGlobals.QueryTexts.GetString(741580894))
                DL_General.insertarRegistroTablaPreferencias(AppGlobals.QueryTexts.GetString(741580894), AppGlobals.CaptionTexts.GetString(741581120))
                SetColumnVisibility(AppGlobals.PromptTexts.GetString(741580883), False)
                AppGlobals.AppData.gg_mostrar_columna_importe_puntos = False
            End If
        Catch Ex As Exception
            ' An exception skips the remaining steps, including the flag update, and is only
            ' written to the log.
            DL_General.escribirFicheroLog(AppStrings.ConfigTexts.GetString(741581151) + Ex.TargetSite.Name + AppGlobals.ErrorTexts.GetString(741581124) + Ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Handles Me.Resize, so it runs on every form resize, including minimize and restore.
    ''' </summary>
    Private Sub OnFormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' All layout work is delegated to ResizeDetailControls with a key read from
        ' AppStrings.ConfigTexts, so each resize reruns that work in full.
        ResizeDetailControls(AppStrings.ConfigTexts.GetString(741580902))
    End Sub
#End Region

End Class
End Namespace
