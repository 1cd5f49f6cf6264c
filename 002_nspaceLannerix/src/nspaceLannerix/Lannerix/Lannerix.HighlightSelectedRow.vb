' Moves the highlight in the LayoutGrid list to the row that owns the clicked control, whether the
' click came from the row itself or from a TextBox, Button, CheckBox or PictureBox inside it.
' HighlightSelectedRow first repaints the previously marked row with the colour of its type,
' finding it by the key in g_idFilaMarcada, and hides the icon of any marked nested element. It
' then works out which row was clicked, marks it, and records its key, index and nested ids in
' shared fields. Those fields (g_idFilaMarcada, g_indice_fila_marcada, SelectedGroupId,
' g_idElementoGrupo_Compo, IsNestedRowMarked) are what the next call reads to undo the mark, so
' each call depends on the one before it. RestoreNestedMarkedRow is the shared undo step for
' several click paths, and the method ends by filling the detail viewer and enabling RefreshButton
' and CancelButton from the marked row's position.
#Region "Imports"

Imports nspaceLannerix.AppGlobals.AppData
Imports DataLayer.DL_General

#End Region

Namespace nspaceLannerix
Namespace Lannerix
Partial Public Class Lannerix
    Inherits Form

    ''' <summary>
    ''' Handles a click from any control of a detail row in four stages that must keep this order:
    ''' undo the old mark, identify the clicked row into the gg_ld fields, mark that row and store
    ''' its keys, then set the two buttons. The undo stage reads g_idFilaMarcada, SelectedGroupId
    ''' and g_idElementoGrupo_Compo before the marking stage overwrites them; swapping the stages
    ''' would repaint the new row instead of the old one. Every type test compares GetType().Name
    ''' with an exact string, so a control of a derived class with a different class name matches no
    ''' case.
    ''' </summary>
    Friend Sub HighlightSelectedRow(sender As Object, e As System.EventArgs)
        ' Any exception, including one thrown inside RestoreNestedMarkedRow or LoadDetailLine,
        ' ends the method in the Catch below. Fields already assigned by then keep their new
        ' values, and the two buttons keep the state they had before the click.
        Try

            'Desmarcar todos las filas de los tres tipos (elementos, grupos, compo)
            gg_ldElementos = Nothing
            ' All four fields must start as Nothing because the marking stage tests them in a
            ' fixed order and takes the first one that is set. A row left over from the previous
            ' click would otherwise win over the row clicked now.
            gg_ldGrupos = Nothing
            gg_ldElemGrupos = Nothing
            gg_ldCompo = Nothing

            ' The string indexer of the LayoutGrid control collection finds a child by its Name,
            ' so the key held in g_idFilaMarcada must equal the Name of the marked row. When no
            ' child has that name the lookup yields Nothing, no old row is repainted, and control
            ' goes to the ElseIf branch further down instead.
            If LayoutGrid.Controls(g_idFilaMarcada) IsNot Nothing Then
                ' Only a non-empty key leads to repainting of the old row.
                If g_idFilaMarcada <> "" Then

                    ' In this method IsNestedRowMarked is set True only when the last click marked
                    ' a nested element row inside a group. In that state the old mark spans two
                    ' places, the group or composition row and the icon on the element row, so
                    ' each branch below undoes both. Without a nested mark the simpler restore in
                    ' the Else branch is enough.
                    If IsNestedRowMarked Then

                        'Sin diferenciar el tipo de elemento del que provenga el click
                        Select Case sender.GetType().Name

                            ' A TextBox is matched by the type of its direct parent: a row control
                            ' when it sits on the row, or a Panel when it sits inside a panel of
                            ' the row, which is handled in the Panel case further down.
                            Case "TextBox"

                                Select Case CType(sender, TextBox).Parent.GetType().Name

                                    Case "LineaDetalleElementos" 'TextBox de la fila de elementos
                                        ' The element row is recorded already here; the
                                        ' identification stage records it again from the same
                                        ' parent, so both assignments agree.
                                        gg_ldElementos = CType(sender, TextBox).Parent

                                        ' The restore path is chosen by the type of the old marked
                                        ' row, not by the type of the row clicked now. For a group
                                        ' row, the nested element to unmark is looked up in its
                                        ' TableLayoutPanel2 by CStr(SelectedGroupId), so element
                                        ' rows there must be named by their id; for example,
                                        ' SelectedGroupId 17 finds the child named 17.
                                        If LayoutGrid.Controls(g_idFilaMarcada).GetType().Name = "LineaDetalleGrupos" Then
                                            Dim ldg As LineaDetalleGrupos = LayoutGrid.Controls(g_idFilaMarcada)
                                            ldg.BackColor = gg_color_fila_grupos

                                            ' The IsNothing test and the type name test guard the
                                            ' lookup: if no child has that name, or the child is
                                            ' some other control, the icon is left as it is and
                                            ' only the row colour is reset.
                                            If Not IsNothing(ldg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                If ldg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                    Dim ldeg As LineaDetalleElementosGrupos = ldg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                    ' Hiding the PictureBox and clearing its Image
                                                    ' together undo the icon that the marking stage
                                                    ' shows with StateIcons image 0 on a nested element
                                                    ' row.
                                                    ldeg.GetIconPictureBox().Visible = False
                                                    ldeg.GetIconPictureBox().Image = Nothing
                                                End If
                                            End If

                                        ElseIf LayoutGrid.Controls(g_idFilaMarcada).GetType().Name = "LineaDetalleComposicion" Then
                                            ' For a composition row, the marked nested element
                                            ' lives one level deeper, in the group row found in
                                            ' TableLayoutPanel22 under the key
                                            ' g_idElementoGrupo_Compo. That key must name a group
                                            ' row there: a missing child gives Nothing, the member
                                            ' call on it throws, and the Catch logs it.
                                            Dim ldc As LineaDetalleComposicion = LayoutGrid.Controls(g_idFilaMarcada)
                                            ldc.BackColor = gg_color_fila_compo

                                            If Not IsNothing(CType(ldc.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                If CType(ldc.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                    Dim ldeg As LineaDetalleElementosGrupos = CType(ldc.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                    ldeg.GetIconPictureBox().Visible = False
                                                    ldeg.GetIconPictureBox().Image = Nothing
                                                End If

                                                ' Inside the guard, the inner group row and then
                                                ' every direct child of TableLayoutPanel22 take the
                                                ' composition colour. When the nested element is not
                                                ' found, only the composition row's own BackColor,
                                                ' set above, is reset.
                                                CType(ldc.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).BackColor = gg_color_fila_compo

                                                For Each itemControl As Control In ldc.TableLayoutPanel22.Controls
                                                    itemControl.BackColor = gg_color_fila_compo
                                                Next
                                            End If
                                        End If

                                    ' A TextBox directly on a group row: the old mark is undone in
                                    ' the same two ways, but for a composition row the walk below
                                    ' goes through the panels of the row rather than the children
                                    ' of TableLayoutPanel22.
                                    Case "LineaDetalleGrupos" 'TextBox de la fila de grupos

                                        gg_ldGrupos = CType(sender, TextBox).Parent

                                        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                                            Case "LineaDetalleGrupos" 'la que está desmarcada es Grupos

                                                ' The old group row is cast from the lookup result
                                                ' without a further check; the Select above has
                                                ' already confirmed its type name.
                                                Dim ldeg_desmarcado As LineaDetalleGrupos = LayoutGrid.Controls(g_idFilaMarcada)

                                                'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                If Not IsNothing(ldeg_desmarcado.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If ldeg_desmarcado.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg As LineaDetalleElementosGrupos = ldeg_desmarcado.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg.GetIconPictureBox().Visible = False
                                                        ldeg.GetIconPictureBox().Image = Nothing
                                                    End If
                                                End If

                                                ' The group colour is set after the icon is hidden;
                                                ' the two steps touch different controls, so their
                                                ' order does not change the result.
                                                ldeg_desmarcado.BackColor = gg_color_fila_grupos

                                            Case "LineaDetalleComposicion" 'la que está desmarcada es Composición

                                                ' The composition row's own colour is reset before
                                                ' anything else, so it is restored even when the
                                                ' nested element below cannot be found.
                                                Dim ldc_desmarcado As LineaDetalleComposicion = LayoutGrid.Controls(g_idFilaMarcada)
                                                ldc_desmarcado.BackColor = gg_color_fila_compo

                                                If Not IsNothing(CType(ldc_desmarcado.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If CType(ldc_desmarcado.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg As LineaDetalleElementosGrupos = CType(ldc_desmarcado.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg.GetIconPictureBox().Visible = False
                                                        ldeg.GetIconPictureBox().Image = Nothing
                                                    End If

                                                    ' The row colour is set here a second time inside
                                                    ' the guard; the first assignment above already
                                                    ' covers the case where the nested element is
                                                    ' missing.
                                                    ldc_desmarcado.BackColor = gg_color_fila_compo

                                                    ' This walk paints only the controls found inside
                                                    ' each Panel of each TableLayoutPanel of the row.
                                                    ' The Panels and TableLayoutPanels themselves keep
                                                    ' whatever colour they had, and children of any
                                                    ' other type at either level are passed over.
                                                    For Each itemControl As Control In ldc_desmarcado.Controls

                                                        Select Case itemControl.GetType().Name

                                                            Case "TableLayoutPanel"
                                                                For Each itemControl_TLP As Control In itemControl.Controls

                                                                    Select Case itemControl_TLP.GetType().Name

                                                                        Case "Panel"

                                                                            For Each itemControl_P As Control In itemControl_TLP.Controls
                                                                                itemControl_P.BackColor = gg_color_fila_compo
                                                                            Next

                                                                    End Select

                                                                Next

                                                        End Select

                                                    Next
                                                End If

                                        End Select


                                    ' A TextBox directly on a nested element row records that row.
                                    ' The identification stage sets the same field again, and the
                                    ' marking stage reaches it only when no composition, element
                                    ' or group row has been recorded.
                                    Case "LineaDetalleElementosGrupos" 'TextBox de la fila de elementos de grupo
                                        gg_ldElemGrupos = CType(sender, TextBox).Parent

                                        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                                            ' The old mark is undone exactly as in the group-row
                                            ' TextBox case; the clicked element row is not
                                            ' repainted here.
                                            Case "LineaDetalleGrupos" 'la que está desmarcada es Grupos

                                                Dim ldeg As LineaDetalleGrupos = LayoutGrid.Controls(g_idFilaMarcada)

                                                'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                If Not IsNothing(ldeg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If ldeg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg_desmarcado As LineaDetalleElementosGrupos = ldeg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                        ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                    End If
                                                End If

                                                ldeg.BackColor = gg_color_fila_grupos

                                            Case "LineaDetalleComposicion" 'la que está desmarcada es Composición


                                                ' Unlike the other branches, this one casts the
                                                ' found control straight to
                                                ' LineaDetalleElementosGrupos without testing its
                                                ' type name, so the child under
                                                ' CStr(SelectedGroupId) must be an element row, or
                                                ' the cast throws and the Catch logs it.
                                                If Not IsNothing(CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then

                                                    Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                    'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                    ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                    ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                End If

                                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                                ' This walk paints three levels with the composition
                                                ' colour: each control inside a Panel, then the
                                                ' Panel itself after its children, then each
                                                ' TableLayoutPanel after all of its Panels. Only
                                                ' direct children named TableLayoutPanel and, under
                                                ' them, children named Panel are visited.
                                                For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls

                                                    Select Case itemControl.GetType().Name
                                                        Case "TableLayoutPanel" 'el TLP contiene paneles de elemento-> la primera ldc-> Una segunda ldc

                                                            For Each itemControlldc As Control In itemControl.Controls

                                                                Select Case itemControlldc.GetType().Name

                                                                    Case "Panel"

                                                                        For Each itemControlPanel As Control In itemControlldc.Controls
                                                                            itemControlPanel.BackColor = gg_color_fila_compo
                                                                        Next
                                                                        itemControlldc.BackColor = gg_color_fila_compo

                                                                End Select

                                                            Next
                                                            itemControl.BackColor = gg_color_fila_compo

                                                    End Select

                                                Next

                                        End Select

                                    ' A TextBox on the composition row itself: the old mark is
                                    ' undone with the same steps as for a nested element TextBox,
                                    ' and gg_ldCompo is set so the marking stage, which tests
                                    ' compositions first, marks this row.
                                    Case "LineaDetalleComposicion" 'TextBox de la fila de composición
                                        gg_ldCompo = CType(sender, TextBox).Parent

                                        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                                            ' The marked row is a plain group: its nested icon is
                                            ' hidden and its group colour restored, the same three
                                            ' steps used wherever the old row is a group.
                                            Case "LineaDetalleGrupos" 'la que está desmarcada es Grupos

                                                Dim ldeg As LineaDetalleGrupos = LayoutGrid.Controls(g_idFilaMarcada)

                                                'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                If Not IsNothing(ldeg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If ldeg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg_desmarcado As LineaDetalleElementosGrupos = ldeg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                        ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                    End If
                                                End If

                                                ldeg.BackColor = gg_color_fila_grupos

                                            ' The marked row is a composition: the nested icon is
                                            ' looked up through the inner group, then the row and
                                            ' its panels are walked back to the composition colour
                                            ' whether or not the icon was found.
                                            Case "LineaDetalleComposicion" 'la que está desmarcada es Composición

                                                If Not IsNothing(CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                    'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                    ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                    ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                End If

                                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                                For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls

                                                    Select Case itemControl.GetType().Name
                                                        Case "TableLayoutPanel" 'el TLP contiene paneles de elemento-> la primera ldc-> Una segunda ldc

                                                            For Each itemControlldc As Control In itemControl.Controls

                                                                Select Case itemControlldc.GetType().Name

                                                                    Case "Panel"

                                                                        For Each itemControlPanel As Control In itemControlldc.Controls
                                                                            itemControlPanel.BackColor = gg_color_fila_compo
                                                                        Next
                                                                        itemControlldc.BackColor = gg_color_fila_compo

                                                                End Select

                                                            Next
                                                            itemControl.BackColor = gg_color_fila_compo

                                                    End Select

                                                Next
                                        End Select

                                    ' A TextBox whose parent is a Panel: the old mark is undone
                                    ' first, then the row is taken from the grandparent, since in
                                    ' these rows the Panel sits directly on the row control.
                                    Case "Panel"

                                        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                                            ' The old group row is reached by casting the lookup
                                            ' result each time rather than through a local
                                            ' variable; the effect is the same as in the other
                                            ' group cases.
                                            Case "LineaDetalleGrupos" 'la que está desmarcada es Grupos

                                                'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                If Not IsNothing(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                        ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                    End If
                                                End If

                                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).BackColor = gg_color_fila_grupos

                                            ' For a composition, both the row colour and the panel
                                            ' walk sit inside the guard, so when the nested
                                            ' element is missing the old composition row keeps the
                                            ' marked colour.
                                            Case "LineaDetalleComposicion" 'la que está desmarcada es Composición

                                                If Not IsNothing(CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                        ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                    End If

                                                    CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                                    For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls

                                                        Select Case itemControl.GetType().Name
                                                            Case "TableLayoutPanel"

                                                                For Each itemControlldc As Control In itemControl.Controls

                                                                    Select Case itemControlldc.GetType().Name

                                                                        Case "Panel"

                                                                            For Each itemControlPanel As Control In itemControlldc.Controls
                                                                                itemControlPanel.BackColor = gg_color_fila_compo
                                                                            Next
                                                                            itemControlldc.BackColor = gg_color_fila_compo

                                                                    End Select

                                                                Next
                                                                itemControl.BackColor = gg_color_fila_compo

                                                        End Select

                                                    Next
                                                End If

                                        End Select

                                        ' The grandparent decides which shared field receives the
                                        ' row. When it is none of the three listed types, nothing
                                        ' is recorded here and the identification stage below gets
                                        ' another chance.
                                        If CType(sender, TextBox).Parent.Parent.GetType().Name = "LineaDetalleElementos" Then

                                            gg_ldElementos = CType(sender, TextBox).Parent.Parent

                                        ElseIf CType(sender, TextBox).Parent.Parent.GetType().Name = "LineaDetalleGrupos" Then

                                            gg_ldGrupos = CType(sender, TextBox).Parent.Parent

                                        ElseIf CType(sender, TextBox).Parent.Parent.GetType().Name = "LineaDetalleElementosGrupos" Then


                                            gg_ldElemGrupos = CType(sender, TextBox).Parent.Parent
                                            ' Clicking a TextBox inside a nested element row
                                            ' removes that element's own icon at once; if this row
                                            ' ends up being the one marked, the marking stage
                                            ' shows the icon again.
                                            gg_ldElemGrupos.GetIconPictureBox().Visible = False
                                            gg_ldElemGrupos.GetIconPictureBox().Image = Nothing

                                            ' Three parents up from the element row is its group
                                            ' row (element row, TableLayoutPanel, Panel, group
                                            ' row). An empty compo on that group means it is not
                                            ' inside a composition, so only then is its group
                                            ' colour restored; otherwise its colour is left
                                            ' unchanged here.
                                            If gg_ldElemGrupos.Parent.Parent.Parent.GetType().Name = "LineaDetalleGrupos" Then
                                                If CType(gg_ldElemGrupos.Parent.Parent.Parent, LineaDetalleGrupos).compo.Trim.Length = 0 Then
                                                    CType(gg_ldElemGrupos.Parent.Parent.Parent, LineaDetalleGrupos).BackColor = gg_color_fila_grupos
                                                End If
                                            End If

                                        End If
                                End Select


                            ' A Button on an element row hands the whole undo to
                            ' RestoreNestedMarkedRow; a Button on a group row does the same work
                            ' inline. A Button on any other parent undoes nothing in this stage.
                            Case "Button"

                                Select Case CType(sender, Button).Parent.GetType().Name

                                    Case "LineaDetalleElementos"
                                        gg_ldElementos = CType(sender, Button).Parent
                                        RestoreNestedMarkedRow()

                                    Case "LineaDetalleGrupos"
                                        gg_ldGrupos = CType(sender, Button).Parent

                                        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                                            ' The marked group row gets its icon hidden and its
                                            ' colour reset, with the same guard on the nested
                                            ' element as the TextBox paths.
                                            Case "LineaDetalleGrupos" 'la que está desmarcada es Grupos

                                                Dim ldeg As LineaDetalleGrupos = LayoutGrid.Controls(g_idFilaMarcada)

                                                'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                If Not IsNothing(ldeg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If ldeg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg_desmarcado As LineaDetalleElementosGrupos = ldeg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                        ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                    End If
                                                End If

                                                ldeg.BackColor = gg_color_fila_grupos

                                            Case "LineaDetalleComposicion" 'la que está desmarcada es Composición

                                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                                If Not IsNothing(CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                        ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                        ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                    End If

                                                    ' Here the inner group row is repainted inside the
                                                    ' guard, but the walk below runs whether or not the
                                                    ' nested element was found, painting the Panel
                                                    ' children, the Panels and the TableLayoutPanels.
                                                    CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).BackColor = gg_color_fila_compo
                                                End If

                                                For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls

                                                    Select Case itemControl.GetType().Name
                                                        Case "TableLayoutPanel"

                                                            For Each itemControlldc As Control In itemControl.Controls

                                                                Select Case itemControlldc.GetType().Name

                                                                    Case "Panel"

                                                                        For Each itemControlPanel As Control In itemControlldc.Controls
                                                                            itemControlPanel.BackColor = gg_color_fila_compo
                                                                        Next
                                                                        itemControlldc.BackColor = gg_color_fila_compo

                                                                End Select

                                                            Next
                                                            itemControl.BackColor = gg_color_fila_compo

                                                    End Select

                                                Next

                                        End Select
                                End Select


                            ' CheckBoxes follow the Button pattern for element and group rows.
                            ' Case Else covers a CheckBox placed inside a container, whose
                            ' grandparent row is then tested.
                            Case "CheckBox" 'CheckBox

                                Select Case CType(sender, CheckBox).Parent.GetType().Name

                                    Case "LineaDetalleElementos" 'CheckBox de la fila de elementos
                                        gg_ldElementos = CType(sender, CheckBox).Parent
                                        RestoreNestedMarkedRow()

                                    Case "LineaDetalleGrupos" 'CheckBox de la fila de grupos
                                        gg_ldGrupos = CType(sender, CheckBox).Parent

                                        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                                            ' The marked group row is restored with the same three
                                            ' steps as for a Button on a group row.
                                            Case "LineaDetalleGrupos" 'la que está desmarcada es Grupos

                                                Dim ldeg_desmarcado As LineaDetalleGrupos = LayoutGrid.Controls(g_idFilaMarcada)

                                                'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                If Not IsNothing(ldeg_desmarcado.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If ldeg_desmarcado.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg As LineaDetalleElementosGrupos = ldeg_desmarcado.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg.GetIconPictureBox().Visible = False
                                                        ldeg.GetIconPictureBox().Image = Nothing
                                                    End If
                                                End If

                                                ldeg_desmarcado.BackColor = gg_color_fila_grupos

                                            ' The row colour is reset first; then, if the nested
                                            ' element is found, its icon is hidden and the inner
                                            ' group row takes the composition colour, and finally
                                            ' the panel walk runs in every case.
                                            Case "LineaDetalleComposicion" 'la que está desmarcada es Composición

                                                Dim ldc_desmarcado As LineaDetalleComposicion = LayoutGrid.Controls(g_idFilaMarcada)

                                                ldc_desmarcado.BackColor = gg_color_fila_compo

                                                'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                If Not IsNothing(CType(ldc_desmarcado.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If CType(ldc_desmarcado.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg As LineaDetalleElementosGrupos = CType(ldc_desmarcado.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg.GetIconPictureBox().Visible = False
                                                        ldeg.GetIconPictureBox().Image = Nothing
                                                    End If

                                                    CType(ldc_desmarcado.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).BackColor = gg_color_fila_compo
                                                End If

                                                For Each itemControl As Control In ldc_desmarcado.Controls

                                                    Select Case itemControl.GetType().Name
                                                        Case "TableLayoutPanel" 'el TLP contiene paneles de elemento-> la primera ldc-> Una segunda ldc

                                                            For Each itemControlldc As Control In itemControl.Controls

                                                                Select Case itemControlldc.GetType().Name

                                                                    Case "Panel"

                                                                        For Each itemControlPanel As Control In itemControlldc.Controls
                                                                            itemControlPanel.BackColor = gg_color_fila_compo
                                                                        Next
                                                                        itemControlldc.BackColor = gg_color_fila_compo

                                                                End Select

                                                            Next
                                                            itemControl.BackColor = gg_color_fila_compo

                                                    End Select

                                                Next

                                        End Select

                                    Case Else

                                        ' When the grandparent is neither a group row nor a
                                        ' composition row, nothing is undone here.
                                        Select Case CType(sender, CheckBox).Parent.Parent.GetType().Name

                                            Case "LineaDetalleGrupos"
                                                gg_ldGrupos = CType(sender, CheckBox).Parent.Parent

                                                ' The path is picked from the compo value of the
                                                ' clicked group, not from the type of the old marked
                                                ' row: an empty compo casts the marked row to
                                                ' LineaDetalleGrupos, and any other value casts it
                                                ' to LineaDetalleComposicion. The marked row must be
                                                ' of that type, or the cast throws and the Catch
                                                ' logs it. compo must not be Nothing, because Trim
                                                ' is called on it.
                                                If gg_ldGrupos.compo.Trim.Length = 0 Then

                                                    'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                    If Not IsNothing(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                        If CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                            Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                            ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                            ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                        End If
                                                    End If

                                                    CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).BackColor = gg_color_fila_grupos

                                                Else

                                                    CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                                    If Not IsNothing(CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                        If CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                            Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                            ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                            ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                        End If

                                                        CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).BackColor = gg_color_fila_compo
                                                    End If

                                                    For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls

                                                        Select Case itemControl.GetType().Name
                                                            Case "TableLayoutPanel"

                                                                For Each itemControlldc As Control In itemControl.Controls

                                                                    Select Case itemControlldc.GetType().Name

                                                                        Case "Panel"

                                                                            For Each itemControlPanel As Control In itemControlldc.Controls
                                                                                itemControlPanel.BackColor = gg_color_fila_compo
                                                                            Next
                                                                            itemControlldc.BackColor = gg_color_fila_compo

                                                                    End Select

                                                                Next
                                                                itemControl.BackColor = gg_color_fila_compo

                                                        End Select

                                                    Next

                                                End If

                                            ' A CheckBox in a container of a composition row
                                            ' always treats the marked row as a composition row
                                            ' and runs the full composition undo.
                                            Case "LineaDetalleComposicion"

                                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                                If Not IsNothing(CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                        ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                    End If

                                                    CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).BackColor = gg_color_fila_compo
                                                End If

                                                For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls

                                                    Select Case itemControl.GetType().Name
                                                        Case "TableLayoutPanel"

                                                            For Each itemControlldc As Control In itemControl.Controls

                                                                Select Case itemControlldc.GetType().Name

                                                                    Case "Panel"

                                                                        For Each itemControlPanel As Control In itemControlldc.Controls
                                                                            itemControlPanel.BackColor = gg_color_fila_compo
                                                                        Next
                                                                        itemControlldc.BackColor = gg_color_fila_compo

                                                                End Select

                                                            Next
                                                            itemControl.BackColor = gg_color_fila_compo

                                                    End Select

                                                Next

                                        End Select

                                End Select

                            ' A PictureBox on a group row restores the old group or composition
                            ' row inline; a PictureBox on a composition row uses
                            ' RestoreNestedMarkedRow. PictureBoxes on other parents undo nothing
                            ' here.
                            Case "PictureBox"

                                Select Case CType(sender, PictureBox).Parent.GetType().Name

                                    Case "LineaDetalleGrupos" 'PictureBox de la fila de grupos

                                        gg_ldGrupos = CType(sender, PictureBox).Parent

                                        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                                            ' The marked group row has its nested icon hidden and
                                            ' its group colour put back.
                                            Case "LineaDetalleGrupos" 'la que está marcada es Grupos

                                                'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                If Not IsNothing(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                        ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                    End If
                                                End If

                                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).BackColor = gg_color_fila_grupos

                                            ' For a composition only the row and its inner group
                                            ' row are repainted; the deeper panel walk that the
                                            ' other paths use is not run here.
                                            Case "LineaDetalleComposicion" 'la que está marcada es Composición

                                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                                'Consultar el tipo de Botón Despliegue que tiene la fila desmarcada
                                                If Not IsNothing(CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                                    If CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                        Dim ldeg_desmarcado As LineaDetalleElementosGrupos = CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                        ldeg_desmarcado.GetIconPictureBox().Visible = False
                                                        ldeg_desmarcado.GetIconPictureBox().Image = Nothing
                                                    End If

                                                    CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).BackColor = gg_color_fila_compo
                                                End If

                                        End Select

                                    Case "LineaDetalleComposicion" 'PictureBox de la fila de composición

                                        gg_ldCompo = CType(sender, PictureBox).Parent
                                        RestoreNestedMarkedRow()

                                End Select

                            ' When the sender is a row control itself, the row is taken straight
                            ' from sender and the old mark is undone through
                            ' RestoreNestedMarkedRow.
                            Case "LineaDetalleElementos"
                                gg_ldElementos = sender
                                RestoreNestedMarkedRow()

                            Case "LineaDetalleGrupos"
                                gg_ldGrupos = sender

                                'Comprobaciones del GRUPO
                                If Not IsNothing(gg_ldGrupos.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                    If CType(sender, LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                        Dim ldeg As LineaDetalleElementosGrupos = CType(sender, LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                        ldeg.GetIconPictureBox().Visible = False
                                        ldeg.GetIconPictureBox().Image = Nothing
                                    End If
                                End If

                                Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                                    Case "LineaDetalleGrupos" 'la que está desmarcada es Grupos

                                        ' Here the colour is reset before the icon is hidden; the
                                        ' two steps touch different controls, so the order has no
                                        ' effect.
                                        CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).BackColor = gg_color_fila_grupos

                                        If Not IsNothing(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                            If CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                Dim ldeg As LineaDetalleElementosGrupos = CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                ldeg.GetIconPictureBox().Visible = False
                                                ldeg.GetIconPictureBox().Image = Nothing
                                            End If
                                        End If

                                    ' The composition row colour is set before the guard and again
                                    ' inside it, so the row is restored even when the nested
                                    ' element is missing; the panel walk runs only inside the
                                    ' guard.
                                    Case "LineaDetalleComposicion" 'la que está desmarcada es Composición

                                        CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                        If Not IsNothing(CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                            If CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                Dim ldeg As LineaDetalleElementosGrupos = CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                ldeg.GetIconPictureBox().Visible = False
                                                ldeg.GetIconPictureBox().Image = Nothing
                                            End If

                                            CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                            For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls

                                                Select Case itemControl.GetType().Name
                                                    Case "TableLayoutPanel"

                                                        For Each itemControlldc As Control In itemControl.Controls

                                                            Select Case itemControlldc.GetType().Name

                                                                Case "Panel"

                                                                    For Each itemControlPanel As Control In itemControlldc.Controls
                                                                        itemControlPanel.BackColor = gg_color_fila_compo
                                                                    Next
                                                                    itemControlldc.BackColor = gg_color_fila_compo

                                                            End Select

                                                        Next
                                                        itemControl.BackColor = gg_color_fila_compo

                                                End Select

                                            Next
                                        End If
                                End Select

                            ' A click on the composition row background undoes the old mark only;
                            ' gg_ldCompo for this row is set later, in the identification stage.
                            Case "LineaDetalleComposicion"

                                Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                                    ' The old group row is restored as in the other group cases:
                                    ' nested icon hidden, then group colour.
                                    Case "LineaDetalleGrupos" 'la que está desmarcada es Grupos

                                        If Not IsNothing(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                            If CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                Dim ldeg As LineaDetalleElementosGrupos = CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                ldeg.GetIconPictureBox().Visible = False
                                                ldeg.GetIconPictureBox().Image = Nothing
                                            End If
                                        End If

                                        CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).BackColor = gg_color_fila_grupos

                                    ' The composition row's colour and its panel walk both depend
                                    ' on finding the nested element; when it is missing the old
                                    ' composition row is left as it is.
                                    Case "LineaDetalleComposicion" 'la que está desmarcada es Composición

                                        If Not IsNothing(CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
                                            If CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                                                Dim ldeg As LineaDetalleElementosGrupos = CType(CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos).GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                                                ldeg.GetIconPictureBox().Visible = False
                                                ldeg.GetIconPictureBox().Image = Nothing
                                            End If

                                            CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                            For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls

                                                Select Case itemControl.GetType().Name
                                                    Case "TableLayoutPanel"

                                                        For Each itemControlldc As Control In itemControl.Controls

                                                            Select Case itemControlldc.GetType().Name

                                                                Case "Panel"

                                                                    For Each itemControlPanel As Control In itemControlldc.Controls
                                                                        itemControlPanel.BackColor = gg_color_fila_compo
                                                                    Next
                                                                    itemControlldc.BackColor = gg_color_fila_compo

                                                            End Select

                                                        Next
                                                        itemControl.BackColor = gg_color_fila_compo

                                                End Select

                                            Next
                                        End If

                                End Select

                        End Select

                    Else

                        'Devolver a la fila marcada anteriormente el color de su tipo
                        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name

                            ' Each row type is returned to its own colour field; a marked row
                            ' whose type name matches none of these cases keeps its colour.
                            Case "LineaDetalleGrupos"
                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleGrupos).BackColor = gg_color_fila_grupos

                            Case "LineaDetalleElementos"
                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleElementos).BackColor = gg_color_fila_elementos

                            Case "LineaDetalleElementosGrupos"
                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleElementos).BackColor = gg_color_fila_grupos

                            Case "LineaDetalleComposicion"
                                CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_compo

                                ' For a composition row the three-level walk runs, so its Panels,
                                ' the controls inside them and its TableLayoutPanels all return to
                                ' the composition colour.
                                For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls

                                    Select Case itemControl.GetType().Name
                                        Case "TableLayoutPanel"

                                            For Each itemControlldc As Control In itemControl.Controls

                                                Select Case itemControlldc.GetType().Name

                                                    Case "Panel"

                                                        For Each itemControlPanel As Control In itemControlldc.Controls
                                                            itemControlPanel.BackColor = gg_color_fila_compo
                                                        Next
                                                        itemControlldc.BackColor = gg_color_fila_compo

                                                End Select

                                            Next
                                            itemControl.BackColor = gg_color_fila_compo

                                    End Select

                                Next

                        End Select

                    End If

                End If

            ElseIf g_idFilaMarcada = "" Then

                ' This branch runs only when the lookup found no row and the key is empty, as
                ' before the first mark. Only a PictureBox on a composition row is handled here:
                ' that row and each direct child of its TableLayoutPanel22 are painted with the
                ' marked colour at once.
                Select Case sender.GetType().Name

                    Case "PictureBox"

                        Select Case CType(sender, PictureBox).Parent.GetType().Name

                            Case "LineaDetalleComposicion"
                                gg_ldCompo = CType(sender, PictureBox).Parent
                                gg_ldCompo.BackColor = gg_color_fila_marcada

                                ' Since the row already has the marked colour after this loop, the
                                ' composition test in the marking stage, which repaints only a row
                                ' still in the composition colour, skips its repaint but still
                                ' records the key, index and viewer data.
                                For Each itemControl As Control In gg_ldCompo.TableLayoutPanel22.Controls
                                    itemControl.BackColor = gg_color_fila_marcada
                                Next

                        End Select

                End Select

            End If

            'Obtener la fila que contiene el control pulsado
            Select Case sender.GetType().Name

                ' Identification stage: from the sender and its parent, one of the gg_ld fields is
                ' set to the row that was clicked. The cases mirror those of the undo stage but
                ' repaint nothing; group TextBoxes also feed the last edit values.
                Case "TextBox"

                    Select Case CType(sender, TextBox).Parent.GetType().Name

                        Case "LineaDetalleComposicion"
                            gg_ldCompo = CType(sender, TextBox).Parent
                            ' _clickedBoxText holds the text the clicked TextBox had at the
                            ' moment of the click.
                            _clickedBoxText = CType(sender, TextBox).Text

                        Case "LineaDetalleElementos"
                            gg_ldElementos = CType(sender, TextBox).Parent
                            _clickedBoxText = CType(sender, TextBox).Text

                        Case "LineaDetalleGrupos"
                            gg_ldGrupos = CType(sender, TextBox).Parent

                            ' Only a TextBox with an empty Name feeds these values, and blank or
                            ' non-numeric text yields 0. IsNumeric and CDbl read the text with the
                            ' current culture and keep its fraction, so 2.5 stays 2.5.
                            If CType(sender, TextBox).Name = "" Then
                                If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                    If IsNumeric(CType(sender, TextBox).Text) Then
                                        _lastGroupQuantity = CDbl(CType(sender, TextBox).Text)
                                    Else
                                        _lastGroupQuantity = 0
                                    End If
                                Else
                                    _lastGroupQuantity = 0
                                End If
                            End If

                            ' The price is read by the same rules.
                            If CType(sender, TextBox).Name = "" Then
                                If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                    If IsNumeric(CType(sender, TextBox).Text) Then
                                        _lastGroupPrice = CDbl(CType(sender, TextBox).Text)
                                    Else
                                        _lastGroupPrice = 0
                                    End If
                                Else
                                    _lastGroupPrice = 0
                                End If
                            End If

                            If CType(sender, TextBox).Name = "" Then
                                If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                    If IsNumeric(CType(sender, TextBox).Text) Then
                                        _lastGroupDiscount = CDbl(CType(sender, TextBox).Text)
                                    Else
                                        _lastGroupDiscount = 0
                                    End If
                                Else
                                    _lastGroupDiscount = 0
                                End If
                            End If

                        ' A nested element TextBox only records its row; no edit values and no
                        ' clicked text are read for it.
                        Case "LineaDetalleElementosGrupos"
                            gg_ldElemGrupos = CType(sender, TextBox).Parent

                        Case "Panel"

                            ' As in the undo stage, a Panel parent means the row is the
                            ' grandparent.
                            If CType(sender, TextBox).Parent.Parent.GetType().Name = "LineaDetalleElementos" Then

                                gg_ldElementos = CType(sender, TextBox).Parent.Parent
                                ' The clicked text is kept for element rows reached through a
                                ' Panel as well, the same as for a TextBox placed on the row
                                ' itself.
                                _clickedBoxText = CType(sender, TextBox).Text

                            ElseIf CType(sender, TextBox).Parent.Parent.GetType().Name = "LineaDetalleGrupos" Then

                                gg_ldGrupos = CType(sender, TextBox).Parent.Parent

                                ' Mirrors the group TextBox parsing for a TextBox placed in a
                                ' Panel of a group row. The rules for empty Name, blank text and
                                ' fractions are the same.
                                If CType(sender, TextBox).Name = "" Then
                                    If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                        If IsNumeric(CType(sender, TextBox).Text) Then
                                            _lastGroupQuantity = CDbl(CType(sender, TextBox).Text)
                                        Else
                                            _lastGroupQuantity = 0
                                        End If
                                    Else
                                        _lastGroupQuantity = 0
                                    End If
                                End If

                                If CType(sender, TextBox).Name = "" Then
                                    If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                        If IsNumeric(CType(sender, TextBox).Text) Then
                                            _lastGroupPrice = CDbl(CType(sender, TextBox).Text)
                                        Else
                                            _lastGroupPrice = 0
                                        End If
                                    Else
                                        _lastGroupPrice = 0
                                    End If
                                End If

                                If CType(sender, TextBox).Name = "" Then
                                    If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                        If IsNumeric(CType(sender, TextBox).Text) Then
                                            _lastGroupDiscount = CDbl(CType(sender, TextBox).Text)
                                        Else
                                            _lastGroupDiscount = 0
                                        End If
                                    Else
                                        _lastGroupDiscount = 0
                                    End If
                                End If

                            ElseIf CType(sender, TextBox).Parent.Parent.GetType().Name = "LineaDetalleElementosGrupos" Then

                                ' A TextBox in a Panel of a nested element row records that
                                ' element row, so the marking stage can reach it as its last
                                ' option.
                                gg_ldElemGrupos = CType(sender, TextBox).Parent.Parent

                            End If

                    End Select

                ' A Button records only element or group rows. A Button on any other parent leaves
                ' all four fields Nothing, so the marking stage marks nothing new and only the
                ' button state is recomputed from the stored index.
                Case "Button"

                    Select Case CType(sender, Button).Parent.GetType().Name
                        Case "LineaDetalleElementos"
                            gg_ldElementos = CType(sender, Button).Parent
                        Case "LineaDetalleGrupos"
                            gg_ldGrupos = CType(sender, Button).Parent
                    End Select

                ' A CheckBox may sit directly on the row or in a Panel on the row, and both places
                ' are covered. A CheckBox on a composition row is recorded only when it sits
                ' directly on that row.
                Case "CheckBox"

                    Select Case CType(sender, CheckBox).Parent.GetType().Name

                        Case "Panel"
                            Select Case CType(sender, CheckBox).Parent.Parent.GetType().Name
                                Case "LineaDetalleElementos"
                                    gg_ldElementos = CType(sender, CheckBox).Parent.Parent
                                Case "LineaDetalleGrupos"
                                    gg_ldGrupos = CType(sender, CheckBox).Parent.Parent
                            End Select

                        Case "LineaDetalleElementos"
                            gg_ldElementos = CType(sender, CheckBox).Parent

                        Case "LineaDetalleGrupos"
                            gg_ldGrupos = CType(sender, CheckBox).Parent

                        Case "LineaDetalleComposicion"
                            gg_ldCompo = CType(sender, CheckBox).Parent

                    End Select

                ' A PictureBox is recorded for group and composition rows only.
                Case "PictureBox"

                    Select Case CType(sender, PictureBox).Parent.GetType().Name
                        Case "LineaDetalleGrupos"
                            gg_ldGrupos = CType(sender, PictureBox).Parent
                        Case "LineaDetalleComposicion"
                            gg_ldCompo = CType(sender, PictureBox).Parent
                    End Select

                Case "LineaDetalleElementos"
                    gg_ldElementos = sender

                Case "LineaDetalleGrupos"
                    gg_ldGrupos = sender

                ' Clicks on the row controls themselves record that row from sender. A nested
                ' element row has no case here, so it reaches the marking stage only through one
                ' of its TextBoxes.
                Case "LineaDetalleComposicion"
                    gg_ldCompo = sender

            End Select

            ' Marking stage: the fields are tested in the order composition, element, group,
            ' nested element, and only the first one set is marked. When two are set, the
            ' composition row wins over an element row, for example.
            If gg_ldCompo IsNot Nothing Then


                ' A composition mark is not nested, so the nested flag and the element id are
                ' cleared; the next call then takes the plain restore branch.
                IsNestedRowMarked = Nothing
                SelectedGroupId = Nothing

                'Marcar la fila de composicion
                Select Case CType(gg_ldCompo, LineaDetalleComposicion).BackColor
                    ' The row is repainted only when it still has the composition colour; a row
                    ' already in the marked colour, as painted by the PictureBox branch above, is
                    ' left as it is.
                    Case gg_color_fila_compo 'quien indique su preferencia

                        gg_ldCompo.BackColor = gg_color_fila_marcada

                        For Each itemControl As Control In CType(gg_ldCompo, LineaDetalleComposicion).TableLayoutPanel22.Controls
                            itemControl.BackColor = gg_color_fila_marcada
                        Next
                End Select

                ' The row's id becomes the lookup key for the next call, so it must equal the
                ' row's Name in LayoutGrid.
                g_idFilaMarcada = CType(gg_ldCompo, LineaDetalleComposicion).id 'Id de la fila de composicion

                'El indice de la ultima fila marcada será el indice de la fila de composicion
                If LayoutGrid.Controls.Count > 0 Then
                    ' GetChildIndex gives the row's position among the LayoutGrid children, which
                    ' the button logic at the end compares with the child count. With an empty
                    ' grid the index is not touched.
                    g_indice_fila_marcada = LayoutGrid.Controls.GetChildIndex(CType(gg_ldCompo, LineaDetalleComposicion))
                End If

                'Cargar la imagen y las labels del visor
                LogoPictureBox.Image = CType(gg_ldCompo, LineaDetalleComposicion).imagen
                ' The viewer fields are filled straight from the composition row. The four numeric
                ' boxes are then reset to the text 0,00, ZipTextBox is emptied, and any controls
                ' in EntityFinishesPanel are removed.
                CommentTextBox.Text = CType(gg_ldCompo, LineaDetalleComposicion).ref
                NameBox.Text = CType(gg_ldCompo, LineaDetalleComposicion).fabricante
                SearchBox.Text = CType(gg_ldCompo, LineaDetalleComposicion).catalogo
                'Limpiar las labels restantes
                InputBox.Text = "0,00"
                AddressTextBox.Text = "0,00"
                StateTextBox.Text = "0,00"
                CountryTextBox.Text = "0,00"
                ZipTextBox.Text = ""
                'Limpiamos los controles necesarios
                EntityFinishesPanel.Controls.Clear()

            ElseIf gg_ldElementos IsNot Nothing Then

                ' An element mark is not nested either, so the same two fields are cleared as for
                ' a composition.
                IsNestedRowMarked = Nothing

                SelectedGroupId = Nothing

                ' An empty compo marks a top-level element row; any other value means the element
                ' lives inside a composition row, found three parents up. compo must not be
                ' Nothing, because Trim is called on it.
                If gg_ldElementos.compo.Trim.Length = 0 Then

                    ' The index is taken before the repaint and is kept even when the click hits
                    ' the row that is already marked.
                    g_indice_fila_marcada = LayoutGrid.Controls.GetChildIndex(CType(gg_ldElementos, LineaDetalleElementos))

                    ' The element row is painted only while it still shows the element colour; the
                    ' undo stage has just restored that colour when this row was the one marked
                    ' before.
                    Select Case gg_ldElementos.BackColor
                        Case gg_color_fila_elementos 'quien indique su preferencia

                            gg_ldElementos.BackColor = gg_color_fila_marcada

                    End Select

                    ' Clicking the already marked element row leaves the method here, so
                    ' LoadDetailLine and the button update do not run again. With g_idFilaMarcada
                    ' equal to 12 and a click on row 12, only the restore and repaint above
                    ' happen.
                    If g_idFilaMarcada = gg_ldElementos.id Then
                        'Si clicka en la misma fila, no hacer nada más
                        Exit Sub
                    Else
                        'Si clicka en una fila nueva, cambiar el idFila
                        g_idFilaMarcada = gg_ldElementos.id
                    End If


                Else
                    'Si es un elemento del compo

                    'Entrar en el itemControl compo donde está el elemento
                    gg_ldCompo = gg_ldElementos.Parent.Parent.Parent 'En modo compo, Buscar el idFilaMarcada...en el elemento en el compo

                    g_idFilaMarcada = CType(gg_ldCompo, LineaDetalleComposicion).id 'Id de la fila de composicion
                    ' The composition row is looked up again through the new key instead of
                    ' through gg_ldCompo, so its Name must match its id, or the lookup gives
                    ' Nothing and the member access throws.
                    CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_marcada

                    'El indice de la ultima fila marcada será el indice de la fila de composicion
                    g_indice_fila_marcada = LayoutGrid.Controls.GetChildIndex(CType(gg_ldCompo, LineaDetalleComposicion))

                    'Guardar el id del elemento cuya fila se pulsó
                    g_idElementoGrupo_Compo = gg_ldElementos.id

                    'Marcar elementos

                    For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls
                        ' Only the controls inside each Panel of each TableLayoutPanel take the
                        ' marked colour; the Panels and TableLayoutPanels keep their colour. The
                        ' undo walks repaint these same inner controls, and some of them the
                        ' Panels and TableLayoutPanels as well.
                        Select Case itemControl.GetType().Name
                            Case "TableLayoutPanel" 'el TLP contiene paneles de elemento-> la primera ldc-> Una segunda ldc

                                'obtener los paneles que son compo
                                For Each itemControlldc As Control In itemControl.Controls

                                    Select Case itemControlldc.GetType().Name

                                        Case "Panel"

                                            For Each itemControlPanel As Control In itemControlldc.Controls
                                                itemControlPanel.BackColor = gg_color_fila_marcada
                                            Next

                                    End Select

                                Next

                        End Select

                    Next

                End If

                'Cargar la imagen, referencia y fabricante del visor a partir de la lista de visores
                LoadDetailLine(CInt(gg_ldElementos.id))

            ElseIf gg_ldGrupos IsNot Nothing Then

                ' A group mark clears the nested state too; only the last marking branch sets a
                ' nested mark.
                IsNestedRowMarked = Nothing

                SelectedGroupId = Nothing

                ' Same split as for elements: a top-level group row is marked itself and becomes
                ' the key, while a group inside a composition passes the mark to the composition
                ' row three parents up and keeps its own id in g_idElementoGrupo_Compo for the
                ' next undo.
                If gg_ldGrupos.compo.Trim.Length = 0 Then

                    ' The group row is painted only while it still shows the group colour.
                    Select Case gg_ldGrupos.BackColor
                        Case gg_color_fila_grupos 'quien indique su preferencia

                            gg_ldGrupos.BackColor = gg_color_fila_marcada

                    End Select

                    ' Unlike the element branch, there is no early exit for a repeated click on
                    ' the same group, so LoadDetailLine and the button update run every time.
                    g_idFilaMarcada = gg_ldGrupos.id

                    'El indice de la ultima fila marcada será el indice de la fila de grupos
                    If LayoutGrid.Controls.Count > 0 Then
                        ' The index is taken only when the grid has children; otherwise
                        ' g_indice_fila_marcada keeps its previous value.
                        g_indice_fila_marcada = LayoutGrid.Controls.GetChildIndex(CType(gg_ldGrupos, LineaDetalleGrupos))
                    End If
                Else
                    'Si es un elemento del compo

                    'Entrar en el itemControl compo donde está el elemento
                    gg_ldCompo = gg_ldGrupos.Parent.Parent.Parent 'En modo compo, Buscar el idFilaMarcada...en el elemento en el compo

                    g_idFilaMarcada = CType(gg_ldCompo, LineaDetalleComposicion).id 'Id de la fila de composicion
                    CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_marcada

                    'El indice de la ultima fila marcada será el indice de la fila de composicion
                    g_indice_fila_marcada = LayoutGrid.Controls.GetChildIndex(CType(gg_ldCompo, LineaDetalleComposicion))

                    'Guardar el id del elemento cuya fila se pulsó
                    g_idElementoGrupo_Compo = gg_ldGrupos.id

                    'Marcar elementos

                    For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls
                        ' As for elements in a composition, only the controls inside the Panels
                        ' take the marked colour.
                        Select Case itemControl.GetType().Name
                            Case "TableLayoutPanel" 'el TLP contiene paneles de elemento-> la primera ldc-> Una segunda ldc

                                'obtener los paneles que son compo
                                For Each itemControlldc As Control In itemControl.Controls

                                    Select Case itemControlldc.GetType().Name

                                        Case "Panel"

                                            For Each itemControlPanel As Control In itemControlldc.Controls
                                                itemControlPanel.BackColor = gg_color_fila_marcada
                                            Next

                                    End Select

                                Next

                        End Select

                    Next

                End If

                'Cargar la imagen, referencia y fabricante del visor a partir de la lista de visores
                LoadDetailLine(gg_ldGrupos.id)

            ElseIf gg_ldElemGrupos IsNot Nothing Then

                'Suponiendo que el click lo hace un botón despliegue de elementos de un grupo
                '(conocemos la fila de grupo por estar en el control padre)
                gg_ldGrupos = CType(CType(gg_ldElemGrupos.Parent, TableLayoutPanel).Parent, Panel).Parent

                ' Showing StateIcons image 0 on the nested element row is the visible part of a
                ' nested mark; the undo stage hides it by SelectedGroupId on the next click.
                gg_ldElemGrupos.GetIconPictureBox().Visible = True
                gg_ldElemGrupos.GetIconPictureBox().Image = StateIcons.Images.Item(0)

                ' IsNestedRowMarked stays True until one of the other marking branches clears it,
                ' and while it is True the next call goes through the nested undo paths.
                IsNestedRowMarked = True

                ' The compo value of the parent group decides whether the mark goes on the group
                ' row itself or on the composition row that contains it.
                If gg_ldGrupos.compo.Trim.Length = 0 Then
                    'Si el elemento del grupo no está en compo

                    CType(CType(gg_ldElemGrupos.Parent, TableLayoutPanel).Parent, Panel).Parent.BackColor = gg_color_fila_marcada

                    'Marcar la ultima fila marcada o controlar que la tupla ya ha sido pulsado
                    If SelectedGroupId = gg_ldElemGrupos.id Then
                        'La tupla pulsada ha ejecutado antes el pulso enter
                        Exit Sub
                    End If

                    ' Storing the id here is what lets the test above stop a repeated click, since
                    ' this branch never clears SelectedGroupId: clicking element 5 twice in a row
                    ' exits on the second click after showing its icon again, without reloading
                    ' the viewer or the buttons.
                    SelectedGroupId = CInt(gg_ldElemGrupos.id)

                    ' The key stored here is the group row's Name, not its id, so the two must
                    ' match for the lookup at the start of the next call. g_indice_fila_marcada
                    ' takes the index of the group row, which drives the button state below.
                    g_idFilaMarcada = CType(CType(gg_ldElemGrupos.Parent, TableLayoutPanel).Parent, Panel).Parent.Name
                    g_indice_fila_marcada = LayoutGrid.Controls.GetChildIndex(gg_ldGrupos)

                Else
                    'Si el elemento del grupo está en compo

                    gg_ldCompo = CType(gg_ldGrupos.Parent.Parent.Parent, LineaDetalleComposicion)

                    'Marcamos la fila de compo que contiene el grupo cuyo elemento disparó click
                    SelectedGroupId = CInt(gg_ldElemGrupos.id)
                    ' In a composition the mark and the key go to the composition row,
                    ' SelectedGroupId names the element, and g_idElementoGrupo_Compo names the
                    ' group inside TableLayoutPanel22; that is the path the undo stage follows
                    ' next time. g_indice_fila_marcada is not updated on this path.
                    g_idFilaMarcada = gg_ldCompo.id

                    'Guardar el id del grupo que contiene el elemento pulsado
                    g_idElementoGrupo_Compo = gg_ldGrupos.id

                    'marcar la fila de composicion que contiene el grupo
                    CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).BackColor = gg_color_fila_marcada


                    'Marcar elementos

                    For Each itemControl As Control In CType(LayoutGrid.Controls(g_idFilaMarcada), LineaDetalleComposicion).Controls
                        ' Only the controls inside each Panel of the composition take the marked
                        ' colour, as in the other composition marks.
                        Select Case itemControl.GetType().Name
                            Case "TableLayoutPanel" 'el TLP contiene paneles de elemento-> la primera ldc-> Una segunda ldc

                                'obtener los paneles que son compo
                                For Each itemControlldc As Control In itemControl.Controls

                                    Select Case itemControlldc.GetType().Name

                                        Case "Panel"

                                            For Each itemControlPanel As Control In itemControlldc.Controls
                                                itemControlPanel.BackColor = gg_color_fila_marcada
                                            Next

                                    End Select

                                Next

                        End Select

                    Next

                End If

                'Cargar la imagen, referencia y fabricante del visor a partir de la lista de visores
                LoadDetailLine(gg_ldElemGrupos.id)

            End If


            'Comprobar posición de la fila marcada para habilitar/deshabilitar los botones de subir y bajar la última fila marcada
            If g_indice_fila_marcada > 0 Then

                ' RefreshButton is enabled only when the marked row has a row before it, and
                ' CancelButton only when it has one after it. With 5 rows, index 4 gives Refresh
                ' on and Cancel off, while index 2 turns both on.
                If LayoutGrid.Controls.Count - 1 = g_indice_fila_marcada Then

                    RefreshButton.Enabled = True
                    CancelButton.Enabled = False

                Else
                    RefreshButton.Enabled = True
                    CancelButton.Enabled = True
                End If

            ElseIf g_indice_fila_marcada = 0 Then

                ' At index 0 RefreshButton is off; CancelButton is on only if more rows follow, so
                ' a single row (Count 1, index 0) disables both.
                If LayoutGrid.Controls.Count - 1 = g_indice_fila_marcada Then

                    RefreshButton.Enabled = False
                    CancelButton.Enabled = False

                Else
                    RefreshButton.Enabled = False
                    CancelButton.Enabled = True

                End If

            Else
                ' A negative index disables both buttons.
                RefreshButton.Enabled = False
                CancelButton.Enabled = False
            End If

        Catch ex As Exception
            ' The exception is written to the log file together with the name of the method that
            ' threw it, and it is not rethrown, so a failed click leaves the form as far as the
            ' method got.
            escribirFicheroLog(ex.TargetSite.Name + " -> " + ex.ToString)
        End Try

    End Sub

    ' Restores the colour of the marked group or composition row and hides the icon of its
    ' marked nested element.
    Private Sub RestoreNestedMarkedRow()
        ' ldg ends up as the group row that holds the marked nested element: the marked row itself
        ' for a group, or the group inside TableLayoutPanel22 keyed by g_idElementoGrupo_Compo for
        ' a composition. The marked row must be one of those two types, because ldg is used after
        ' the Select.
        Dim ldg As LineaDetalleGrupos = Nothing
        ' The lookup uses the same g_idFilaMarcada key as HighlightSelectedRow, so it must run
        ' before that method stores the new key; in this file it is called only from the undo
        ' stage.
        Select Case LayoutGrid.Controls(g_idFilaMarcada).GetType().Name
            Case "LineaDetalleGrupos"
                ldg = LayoutGrid.Controls(g_idFilaMarcada)
                ldg.BackColor = gg_color_fila_grupos
            Case "LineaDetalleComposicion"
                Dim ldc As LineaDetalleComposicion = LayoutGrid.Controls(g_idFilaMarcada)
                ldc.BackColor = gg_color_fila_compo
                ' The composition walk paints all three levels: the controls inside each Panel,
                ' then each Panel, then each TableLayoutPanel.
                For Each itemControl As Control In ldc.Controls
                    If itemControl.GetType().Name = "TableLayoutPanel" Then
                        For Each itemControlldc As Control In itemControl.Controls
                            If itemControlldc.GetType().Name = "Panel" Then
                                For Each itemControlPanel As Control In itemControlldc.Controls
                                    itemControlPanel.BackColor = gg_color_fila_compo
                                Next
                                itemControlldc.BackColor = gg_color_fila_compo
                            End If
                        Next
                        itemControl.BackColor = gg_color_fila_compo
                    End If
                Next
                ' The inner group row takes the composition colour rather than
                ' gg_color_fila_grupos. Its key must name a group row in TableLayoutPanel22, or
                ' ldg is Nothing and the calls below throw.
                ldg = CType(ldc.TableLayoutPanel22.Controls(g_idElementoGrupo_Compo), LineaDetalleGrupos)
                ldg.BackColor = gg_color_fila_compo
        End Select
        ' The nested element is found by CStr(SelectedGroupId) among the group's TableLayoutPanel2
        ' children; if no child has that name, or it is of another type, no icon changes.
        If Not IsNothing(ldg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))) Then
            If ldg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId)).GetType().Name = "LineaDetalleElementosGrupos" Then
                Dim ldeg As LineaDetalleElementosGrupos = ldg.GetTableLayoutPanel2().Controls(CStr(SelectedGroupId))
                ldeg.GetIconPictureBox().Visible = False
                ldeg.GetIconPictureBox().Image = Nothing
            End If
        End If
    End Sub

End Class
End Namespace
End Namespace
