' Moves the visual selection in the order detail list from the line chosen on the previous call to
' the line that owns the clicked control. A first block undoes the previous marking. How it does
' so depends on the clicked control's type, the previous line's type and whether a group element
' was selected. A second pass maps the clicked control to one of four form-level line references
' and records the edited text or the order, units and position values. The first reference that is
' set is then marked, its name and child index are kept for the next call, and the move buttons
' follow that index.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop

Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form
#Region "EVENTOS"

    ''' <summary>
    ''' Handles a click on any part of an order line. The steps run in this order. First the four
    ''' line globals are cleared. Then the previously selected line, found by name as
    ''' TableLayoutPanel1.Controls(_selectedLineKey), gets its base colour back and its element icon
    ''' hidden. Next the clicked line and the value about to be edited are captured. The new line is
    ''' then marked and its key and child index stored. Last, the move-up and move-down buttons are
    ''' set. State carried between calls: _selectedLineKey keys the selected top-level line.
    ''' _selectedGroupKey keys the selected group inside a composition. _selectedGroupElementId is the number of the
    ''' selected element inside a group. _childIndex is the line's position in TableLayoutPanel1.
    ''' This method sets _groupElementSelected to True only when an element of group is selected.
    ''' </summary>
    Friend Sub HighlightSelectedRow(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Everything below runs inside one handler. An invalid cast, a stored key that names no
        ' control, a failed conversion or an empty image list all end up in the Catch at the
        ' bottom. Changes made before the failure stay in place: the globals may already be
        ' cleared, a previous line may be only partly restored, and the closing update of the move
        ' buttons is skipped for that click.
        Try
            ' The four globals are cleared first because the selection step near the end tests
            ' them in a fixed order: composition, item, group, group element. It acts on the first
            ' one that is set. A reference kept from an earlier click would beat the line just
            ' clicked. For example, a composition left in g_ldCompoPedidos would be marked again
            ' after a click on a plain item line, and the item would never be selected.
            g_ldElementosPedidos = Nothing
            g_ldGruposPedidos = Nothing
            g_ldElementosGruposPedidos = Nothing
            g_ldCompoPedidos = Nothing

            ' Looking up TableLayoutPanel1.Controls with a string matches a child by its Name and
            ' yields Nothing when no child carries that name. In that case the whole restore is
            ' skipped, for example before any line has been selected, or after the selected line
            ' was removed from the panel. The second pass and the selection step below still run
            ' for the clicked control, so a first click still marks its line.
            If Not Me.TableLayoutPanel1.Controls(_selectedLineKey) Is Nothing Then ' línea seleccionada - no nula
                ' A key equal to the composition type constant joined with comun selects a
                ' separate mode, handled by the ElseIf further down instead of the normal restore.
                ' The enclosing test needs a child of TableLayoutPanel1 whose Name equals the
                ' stored key. That mode is therefore entered only while the panel really holds a
                ' control named that way.
                If _selectedLineKey <> CStr(cTablas.clDetCompoPedidos) + "comun" Then
                    ' Within this method _groupElementSelected becomes True only after an element inside a
                    ' group was selected. This path therefore runs when the previous selection was
                    ' such an element: it restores by the clicked control's type and hides the
                    ' element's compo_id icon. Otherwise the Else branch restores the previous
                    ' line by its own type, whatever was clicked.
                    If _groupElementSelected = True Then ' se ha hecho click en la fila - no es un mousedown desde el programa
                        ' The clicked control is recognised by comparing its runtime type name
                        ' with cTablas constants, and is then cast to TextBox, Button, CheckBox or
                        ' PictureBox. Each constant must therefore name a class that derives from
                        ' the class cast in its case, or the cast throws. The last three cases
                        ' receive the line controls themselves. A sender whose type matches none
                        ' of the cases restores nothing in this branch.
                        Select Case sender.GetType.Name
                            Case cTablas.tbDetNumPedidos
                                ' The direct parent shows which kind of line holds the text box. A
                                ' text box placed on an inner panel of a line has that panel as
                                ' its parent. It therefore lands in the pnGruposPedidos case
                                ' further down, which first restores the previous line and then
                                ' climbs one more level to find the owning line.
                                Select Case CType(sender, TextBox).Parent.GetType.Name
                                    Case cTablas.clDetElementosPedidos
                                        ' The item line is captured from the text box's parent.
                                        ' The second pass later assigns the same reference from
                                        ' the same parent, so the selection step sees the item
                                        ' whichever block ran.
                                        g_ldElementosPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleElementosPedidos)
                                        ' When the previous line is a group line, it gets the
                                        ' group colour back, its element marker is hidden and its
                                        ' panels are walked. Exit Select then leaves the Select on
                                        ' the clicked control's parent type, so the composition
                                        ' test just after it is not reached for this click.
                                        If Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name = cTablas.clDetGrupos Then
                                            ' The previous group line is reached through a fresh
                                            ' lookup by key each time. Every line here repeats the
                                            ' Name search in TableLayoutPanel1 rather than holding
                                            ' the control in a variable, so the key must stay
                                            ' unchanged until the restore is over.
                                            CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                            ' si estaba marcado el icono de compo_id, lo hace desaparecer porque
                                            ' el restaurar color fila solo funciona en el texbox forecolor
                                            ' y no en el picturebox
                                            If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                ' The footer child is looked up by a Name built from
                                                ' the stored element number with CStr, so element 3
                                                ' is expected under the name 3. The type-name test
                                                ' comes before the cast. A footer child of some
                                                ' other type that happens to carry the same name is
                                                ' therefore left alone instead of raising an invalid
                                                ' cast.
                                                If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                    ' si hay un elemento de grupo seleccionado
                                                    ' compo_id = 1 (en el mousedown anterior)
                                                    CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                    ' Both properties are undone because marking an
                                                    ' element sets both: Visible becomes True and Image
                                                    ' becomes the first picture of ImageList2. Resetting
                                                    ' the two together returns the icon to the state it
                                                    ' had before the element was selected.
                                                    CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                End If
                                            End If

                                            ' This walk resets each level that the selection step
                                            ' painted on a group line: its pnElementosPedidos
                                            ' panels, the pnGruposPedidos panels inside them and
                                            ' their child controls. Each level needs its own
                                            ' assignment because those controls were given an
                                            ' explicit BackColor when marked. Setting the line's
                                            ' colour does not replace a value that was set
                                            ' explicitly on a child.
                                            For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).Controls ' para cada objeto de la colección
                                                ' Panels are chosen by type name. A control of any
                                                ' other type added to the line is passed over by
                                                ' this walk and keeps its current colour, marked or
                                                ' not.
                                                If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                    For Each tlp As Control In pnl.Controls
                                                        If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                            For Each ctr As Control In tlp.Controls
                                                                ctr.BackColor = gg_color_fila_grupos
                                                            Next
                                                            tlp.BackColor = gg_color_fila_grupos
                                                        End If
                                                    Next
                                                    pnl.BackColor = gg_color_fila_grupos
                                                End If
                                            Next ' siguiente elemento de la colección

                                            Exit Select
                                        End If
                                        ' A previous composition is reset in two parts: the group
                                        ' named _selectedGroupKey inside its TableLayoutPanel2, then
                                        ' the nested walk below.
                                        If Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name = cTablas.clDetCompoPedidos Then
                                            CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                            ' _selectedGroupKey must name a group in this composition's
                                            ' TableLayoutPanel2, because the result is cast to
                                            ' LineaDetalleGruposPedidos before FooterLayout is
                                            ' read.
                                            If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                    ' si hay un elemento de grupo seleccionado
                                                    ' compo_id = 1 (en el mousedown anterior)
                                                    CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                    CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                End If
                                                ' The selected group inside the composition is reset
                                                ' to the composition colour, which matches the rest
                                                ' of that line rather than a standalone group. This
                                                ' assignment and the nested walk sit inside the
                                                ' footer test. Both run only when the group's
                                                ' FooterLayout holds a child under the stored
                                                ' element name.
                                                CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_compo
                                                ' The composition walk goes two levels deeper than
                                                ' the group walk. Its pnGruposPedidos panels hold
                                                ' row controls, and each row has its own
                                                ' pnElementosPedidos and pnGruposPedidos panels
                                                ' whose children are reset as well. The order is:
                                                ' the row itself, then the children of each inner
                                                ' panel, then that inner panel, and last the row's
                                                ' outer panel.
                                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls ' para cada objeto de la colección
                                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                        For Each tlp As Control In pnl.Controls
                                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                ' Every row found in the composition's
                                                                ' pnGruposPedidos panels gets the composition
                                                                ' colour, whatever its type. Only rows that contain
                                                                ' panels of the two expected types have anything
                                                                ' nested to walk.
                                                                For Each fila As Control In tlp.Controls
                                                                    fila.BackColor = gg_color_fila_compo
                                                                    For Each pnlFila As Control In fila.Controls
                                                                        If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                            For Each tlpFila As Control In pnlFila.Controls
                                                                                If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                    For Each ctr As Control In tlpFila.Controls
                                                                                        ctr.BackColor = gg_color_fila_compo
                                                                                    Next
                                                                                    tlpFila.BackColor = gg_color_fila_compo
                                                                                End If
                                                                            Next
                                                                            pnlFila.BackColor = gg_color_fila_compo
                                                                        End If
                                                                    Next
                                                                Next
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            End If
                                        End If

                                    Case cTablas.clDetGrupos
                                        g_ldGruposPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleGruposPedidos)
                                        ' This branch runs only after a group element was
                                        ' selected. For an element, the selection step stores
                                        ' either its group line's Name or its composition's id as
                                        ' the key. Those two line types are therefore the ones
                                        ' handled here, each with its own colour and walk depth.
                                        Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                                            Case cTablas.clDetGrupos
                                                If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        ' The same marker reset is repeated in most cases
                                                        ' that can meet a previous group line. Each copy
                                                        ' first confirms that the footer child exists and
                                                        ' then that it is a group element, and only then
                                                        ' hides its icon.
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                End If
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).Controls
                                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                        For Each tlp As Control In pnl.Controls
                                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                For Each ctr As Control In tlp.Controls
                                                                    ctr.BackColor = gg_color_fila_grupos
                                                                Next
                                                                tlp.BackColor = gg_color_fila_grupos
                                                            End If
                                                        Next
                                                        pnl.BackColor = gg_color_fila_grupos
                                                    End If
                                                Next
                                            Case cTablas.clDetCompoPedidos
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                                ' The composition and its selected group are found
                                                ' through two keys: _selectedLineKey in
                                                ' TableLayoutPanel1, and _selectedGroupKey in that
                                                ' composition's TableLayoutPanel2. Both lookups
                                                ' match by Name.
                                                If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        ' si hay un elemento de grupo seleccionado
                                                        ' compo_id = 1 (en el mousedown anterior)
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                    CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                                    For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                        If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                            For Each tlp As Control In pnl.Controls
                                                                If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                    For Each fila As Control In tlp.Controls ' para cada objeto de la colección
                                                                        fila.BackColor = gg_color_fila_compo
                                                                        For Each pnlFila As Control In fila.Controls
                                                                            If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                                For Each tlpFila As Control In pnlFila.Controls
                                                                                    If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                        For Each ctr As Control In tlpFila.Controls ' para cada objeto de la colección
                                                                                            ctr.BackColor = gg_color_fila_compo
                                                                                        Next
                                                                                        tlpFila.BackColor = gg_color_fila_compo
                                                                                    End If
                                                                                Next
                                                                                pnlFila.BackColor = gg_color_fila_compo
                                                                            End If
                                                                        Next
                                                                    Next
                                                                End If
                                                            Next
                                                        End If
                                                    Next
                                                End If
                                        End Select

                                    ' A text box placed directly on a group element records that
                                    ' element and leaves its marker alone, because the selection
                                    ' step will show the marker on it. The previous group line or
                                    ' composition is then restored as in the other text box cases.
                                    Case cTablas.clDetElementosGrupos
                                        g_ldElementosGruposPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleElementosGruposPedidos)
                                        Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                                            Case cTablas.clDetGrupos
                                                If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                End If
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).Controls
                                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                        For Each tlp As Control In pnl.Controls
                                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                For Each ctr As Control In tlp.Controls
                                                                    ctr.BackColor = gg_color_fila_grupos
                                                                Next
                                                                tlp.BackColor = gg_color_fila_grupos
                                                            End If
                                                        Next
                                                        pnl.BackColor = gg_color_fila_grupos
                                                    End If
                                                Next
                                            Case cTablas.clDetCompoPedidos
                                                ' Here the child named _selectedGroupElementId is cast without a
                                                ' type test, so it must be a
                                                ' LineaDetalleElementosGruposPedidos.
                                                If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                    CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                End If
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                        For Each tlp As Control In pnl.Controls
                                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                For Each fila As Control In tlp.Controls
                                                                    fila.BackColor = gg_color_fila_compo
                                                                    For Each pnlFila As Control In fila.Controls
                                                                        If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                            For Each tlpFila As Control In pnlFila.Controls
                                                                                If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                    For Each ctr As Control In tlpFila.Controls
                                                                                        ctr.BackColor = gg_color_fila_compo
                                                                                    Next
                                                                                    tlpFila.BackColor = gg_color_fila_compo
                                                                                End If
                                                                            Next
                                                                            pnlFila.BackColor = gg_color_fila_compo
                                                                        End If
                                                                    Next
                                                                Next
                                                                ' This variant also resets each pnGruposPedidos
                                                                ' panel and each pnElementosPedidos panel of the
                                                                ' composition after their rows. The outer panels of
                                                                ' the previous composition therefore lose the marked
                                                                ' colour too.
                                                                tlp.BackColor = gg_color_fila_compo
                                                            End If
                                                        Next
                                                        pnl.BackColor = gg_color_fila_compo
                                                    End If
                                                Next
                                        End Select

                                    ' A text box placed directly on a composition line selects the
                                    ' whole composition. Once the previous line is restored, the
                                    ' selection step finds g_ldCompoPedidos set and repaints the
                                    ' composition with its full nested walk.
                                    Case cTablas.clDetCompoPedidos
                                        g_ldCompoPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleComposicionPedidos)
                                        Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                                            ' The restore here matches the other text box cases. A
                                            ' previous group line gets its colour, marker and
                                            ' one-level walk. A previous composition gets its
                                            ' marker hidden and the nested walk.
                                            Case cTablas.clDetGrupos
                                                If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                End If
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).Controls
                                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                        For Each tlp As Control In pnl.Controls
                                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                For Each ctr As Control In tlp.Controls
                                                                    ctr.BackColor = gg_color_fila_grupos
                                                                Next
                                                                tlp.BackColor = gg_color_fila_grupos
                                                            End If
                                                        Next
                                                        pnl.BackColor = gg_color_fila_grupos
                                                    End If
                                                Next
                                            Case cTablas.clDetCompoPedidos
                                                If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                    CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                End If
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                        For Each tlp As Control In pnl.Controls
                                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                For Each fila As Control In tlp.Controls
                                                                    fila.BackColor = gg_color_fila_compo
                                                                    For Each pnlFila As Control In fila.Controls
                                                                        If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                            For Each tlpFila As Control In pnlFila.Controls
                                                                                If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                    For Each ctr As Control In tlpFila.Controls
                                                                                        ctr.BackColor = gg_color_fila_compo
                                                                                    Next
                                                                                    tlpFila.BackColor = gg_color_fila_compo
                                                                                End If
                                                                            Next
                                                                            pnlFila.BackColor = gg_color_fila_compo
                                                                        End If
                                                                    Next
                                                                Next
                                                                tlp.BackColor = gg_color_fila_compo
                                                            End If
                                                        Next
                                                        pnl.BackColor = gg_color_fila_compo
                                                    End If
                                                Next
                                        End Select

                                    ' The text box sits on an inner panel, so its owning line is
                                    ' resolved only after this restore, from Parent.Parent. A
                                    ' previous group line gets its BackColor back and loses its
                                    ' marker, without a walk over its inner panels. A previous
                                    ' composition gets the full nested walk.
                                    Case cTablas.pnGruposPedidos
                                        Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                                            Case cTablas.clDetGrupos
                                                If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                End If
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                            Case cTablas.clDetCompoPedidos
                                                If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                    CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                                    For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                        If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                            For Each tlp As Control In pnl.Controls
                                                                If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                    For Each fila As Control In tlp.Controls
                                                                        fila.BackColor = gg_color_fila_compo
                                                                        For Each pnlFila As Control In fila.Controls
                                                                            If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                                For Each tlpFila As Control In pnlFila.Controls
                                                                                    If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                        For Each ctr As Control In tlpFila.Controls
                                                                                            ctr.BackColor = gg_color_fila_compo
                                                                                        Next
                                                                                        tlpFila.BackColor = gg_color_fila_compo
                                                                                    End If
                                                                                Next
                                                                                pnlFila.BackColor = gg_color_fila_compo
                                                                            End If
                                                                        Next
                                                                    Next
                                                                    tlp.BackColor = gg_color_fila_compo
                                                                End If
                                                            Next
                                                            pnl.BackColor = gg_color_fila_compo
                                                        End If
                                                    Next
                                                End If
                                        End Select

                                        ' Parent is the inner panel and Parent.Parent is the line
                                        ' that owns it. The owner's type picks which of three
                                        ' references is filled. The second pass repeats the same
                                        ' climb, so the selection step sees the owner either way.
                                        If CType(sender, TextBox).Parent.Parent.GetType.Name = cTablas.clDetElementosPedidos Then
                                            g_ldElementosPedidos = CType(CType(sender, TextBox).Parent.Parent, LineaDetalleElementosPedidos)
                                        ElseIf CType(sender, TextBox).Parent.Parent.GetType.Name = cTablas.clDetGrupos Then
                                            g_ldGruposPedidos = CType(CType(sender, TextBox).Parent.Parent, LineaDetalleGruposPedidos)
                                        ElseIf CType(sender, TextBox).Parent.Parent.GetType.Name = cTablas.clDetElementosGrupos Then
                                            g_ldElementosGruposPedidos = CType(CType(sender, TextBox).Parent.Parent, LineaDetalleElementosGruposPedidos)
                                            ' The clicked element's own marker is hidden here. The
                                            ' selection step below then finds only the element
                                            ' reference set. It shows the marker again with the
                                            ' ImageList2 picture and marks the group, so the icon
                                            ' ends up on the element just clicked.
                                            g_ldElementosGruposPedidos.compo_id.Visible = False
                                            g_ldElementosGruposPedidos.compo_id.Image = Nothing
                                            ' si ha hecho click el primer elemento de grupos de un pedido que no es composición, quitar el color por defecto
                                            If g_ldElementosGruposPedidos.Parent.Parent.Parent.GetType.Name = cTablas.clDetGrupos Then
                                                ' A blank compo marks a group that is not part of a
                                                ' composition. Trim is called on the value directly,
                                                ' so compo must not be Nothing, or the call ends in
                                                ' the Catch. A group inside a composition keeps its
                                                ' current colour at this point.
                                                If CType(g_ldElementosGruposPedidos.Parent.Parent.Parent, LineaDetalleGruposPedidos).compo.Trim.Length = 0 Then
                                                    CType(g_ldElementosGruposPedidos.Parent.Parent.Parent, LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                                End If
                                            End If
                                        End If
                                End Select

                            ' A clicked button is handled by its direct parent, which can be an
                            ' item line or a group line. A button with any other parent leaves the
                            ' previous line untouched in this branch.
                            Case cTablas.bt_DetNumPedidos
                                Select Case CType(sender, Button).Parent.GetType.Name
                                    Case cTablas.clDetElementosPedidos
                                        g_ldElementosPedidos = CType(CType(sender, Button).Parent, LineaDetalleElementosPedidos)
                                        ' The previous line is cast to LineaDetalleGruposPedidos
                                        ' without a type test, so this case expects the previous
                                        ' key to name a standalone group line. Only that line's
                                        ' BackColor is reset, without its panels or its element
                                        ' marker.
                                        CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                    Case cTablas.clDetGrupos
                                        g_ldGruposPedidos = CType(CType(sender, Button).Parent, LineaDetalleGruposPedidos)
                                        Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                                            Case cTablas.clDetGrupos
                                                If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                End If
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                            Case cTablas.clDetCompoPedidos
                                                ' For a previous composition, the line colour is
                                                ' reset before the group lookup. It is therefore
                                                ' restored even when the group has no footer child
                                                ' under the stored element name.
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                                If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                    CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_compo
                                                End If
                                                ' Here the nested walk lies outside the footer test.
                                                ' The rows of the previous composition are reset
                                                ' whether or not the stored element was found.
                                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                        For Each tlp As Control In pnl.Controls
                                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                For Each fila As Control In tlp.Controls ' para cada objeto de la colección
                                                                    fila.BackColor = gg_color_fila_compo
                                                                    For Each pnlFila As Control In fila.Controls
                                                                        If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                            For Each tlpFila As Control In pnlFila.Controls
                                                                                If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                    For Each ctr As Control In tlpFila.Controls ' para cada objeto de la colección
                                                                                        ctr.BackColor = gg_color_fila_compo
                                                                                    Next
                                                                                    tlpFila.BackColor = gg_color_fila_compo
                                                                                End If
                                                                            Next
                                                                            pnlFila.BackColor = gg_color_fila_compo
                                                                        End If
                                                                    Next
                                                                Next
                                                                tlp.BackColor = gg_color_fila_compo
                                                            End If
                                                        Next
                                                        pnl.BackColor = gg_color_fila_compo
                                                    End If
                                                Next
                                        End Select
                                End Select

                            ' Check boxes appear in two placements. A check box directly on a line
                            ' is handled by the first two cases. One on an inner panel is handled
                            ' by Case Else through Parent.Parent.
                            Case cTablas.ch_DetPedidoOfertado
                                Select Case CType(sender, CheckBox).Parent.GetType.Name
                                    Case cTablas.clDetElementosPedidos
                                        g_ldElementosPedidos = CType(CType(sender, CheckBox).Parent, LineaDetalleElementosPedidos)
                                        CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                    Case cTablas.clDetGrupos
                                        g_ldGruposPedidos = CType(CType(sender, CheckBox).Parent, LineaDetalleGruposPedidos)
                                        ' A check box directly on a group line restores a previous
                                        ' group line without the walk over its panels. It restores
                                        ' a previous composition with the full nested walk, placed
                                        ' outside the footer test.
                                        Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                                            Case cTablas.clDetGrupos
                                                If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                End If
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                            Case cTablas.clDetCompoPedidos
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                                If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                    CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_compo
                                                End If
                                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                        For Each tlp As Control In pnl.Controls
                                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                For Each fila As Control In tlp.Controls
                                                                    fila.BackColor = gg_color_fila_compo
                                                                    For Each pnlFila As Control In fila.Controls
                                                                        If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                            For Each tlpFila As Control In pnlFila.Controls
                                                                                If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                    For Each ctr As Control In tlpFila.Controls
                                                                                        ctr.BackColor = gg_color_fila_compo
                                                                                    Next
                                                                                    tlpFila.BackColor = gg_color_fila_compo
                                                                                End If
                                                                            Next
                                                                            pnlFila.BackColor = gg_color_fila_compo
                                                                        End If
                                                                    Next
                                                                Next
                                                                tlp.BackColor = gg_color_fila_compo
                                                            End If
                                                        Next
                                                        pnl.BackColor = gg_color_fila_compo
                                                    End If
                                                Next
                                        End Select
                                    Case Else
                                        ' Parent.Parent is the line that holds the check box's
                                        ' inner panel. For a group line this reference is captured
                                        ' before the restore, because its compo value decides
                                        ' which casts are used below.
                                        Select Case CType(sender, CheckBox).Parent.Parent.GetType.Name
                                            Case cTablas.clDetGrupos
                                                g_ldGruposPedidos = CType(CType(sender, CheckBox).Parent.Parent, LineaDetalleGruposPedidos)
                                                ' The clicked group's compo decides how the previous
                                                ' line is cast: as a group line when the clicked
                                                ' group is standalone, and as a composition
                                                ' otherwise. The test looks at the clicked group,
                                                ' not at the previous line. The casts therefore
                                                ' succeed only when the previously selected
                                                ' element's line is of the same kind as the clicked
                                                ' group.
                                                If g_ldGruposPedidos.compo.Trim.Length = 0 Then
                                                    ' si ha sido el mousedown sobre compo_id y estaba seleccionada el elemento de grupo
                                                    ' que se estaba haciendo click previamente
                                                    If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                        If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                            ' si hay un elemento de grupo seleccionado
                                                            ' compo_id = 1 (en el mousedown anterior)
                                                            CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                            CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                        End If
                                                    End If
                                                    CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                                Else
                                                    CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                                    If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                        If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                            CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                            CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                        End If
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_compo
                                                    End If
                                                    For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                        If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                            For Each tlp As Control In pnl.Controls
                                                                If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                    For Each fila As Control In tlp.Controls
                                                                        fila.BackColor = gg_color_fila_compo
                                                                        For Each pnlFila As Control In fila.Controls
                                                                            If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                                For Each tlpFila As Control In pnlFila.Controls
                                                                                    If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                        For Each ctr As Control In tlpFila.Controls
                                                                                            ctr.BackColor = gg_color_fila_compo
                                                                                        Next
                                                                                        tlpFila.BackColor = gg_color_fila_compo
                                                                                    End If
                                                                                Next
                                                                                pnlFila.BackColor = gg_color_fila_compo
                                                                            End If
                                                                        Next
                                                                    Next
                                                                    tlp.BackColor = gg_color_fila_compo
                                                                End If
                                                            Next
                                                            pnl.BackColor = gg_color_fila_compo
                                                        End If
                                                    Next
                                                End If
                                            ' A check box on an inner panel of a composition line
                                            ' restores a previous composition with the same steps
                                            ' as the group case above. As there, the nested walk
                                            ' lies outside the footer test.
                                            Case cTablas.clDetCompoPedidos
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                                If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                    CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_compo
                                                End If
                                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                        For Each tlp As Control In pnl.Controls
                                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                                For Each fila As Control In tlp.Controls
                                                                    fila.BackColor = gg_color_fila_compo
                                                                    For Each pnlFila As Control In fila.Controls
                                                                        If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                            For Each tlpFila As Control In pnlFila.Controls
                                                                                If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                    For Each ctr As Control In tlpFila.Controls
                                                                                        ctr.BackColor = gg_color_fila_compo
                                                                                    Next
                                                                                    tlpFila.BackColor = gg_color_fila_compo
                                                                                End If
                                                                            Next
                                                                            pnlFila.BackColor = gg_color_fila_compo
                                                                        End If
                                                                    Next
                                                                Next
                                                                tlp.BackColor = gg_color_fila_compo
                                                            End If
                                                        Next
                                                        pnl.BackColor = gg_color_fila_compo
                                                    End If
                                                Next
                                        End Select
                                End Select

                            ' A picture box is dispatched by its direct parent, which is either a
                            ' group line or a composition line.
                            Case cTablas.pb_DetPedidoOfertado
                                Select Case CType(sender, PictureBox).Parent.GetType.Name ' grupos al que pertenece el pictureBox
                                    Case cTablas.clDetGrupos
                                        g_ldGruposPedidos = CType(CType(sender, PictureBox).Parent, LineaDetalleGruposPedidos)
                                        Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                                            Case cTablas.clDetGrupos
                                                If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                End If
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                            Case cTablas.clDetCompoPedidos
                                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_grupos
                                                If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                                    If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                        CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                                    End If
                                                    CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                                End If
                                        End Select
                                    Case cTablas.clDetCompoPedidos ' código de composición
                                        g_ldCompoPedidos = CType(CType(sender, PictureBox).Parent, LineaDetalleComposicionPedidos)
                                        CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                End Select

                            ' The sender is the item line itself. The previous line is cast to
                            ' LineaDetalleGruposPedidos without a type test, so this case expects
                            ' it to be a standalone group line.
                            Case cTablas.clDetElementosPedidos
                                g_ldElementosPedidos = CType(sender, LineaDetalleElementosPedidos)
                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos

                            ' When the group line itself is clicked, the marker of the stored
                            ' element is hidden first inside the clicked line, looked up in its
                            ' own FooterLayout by the same name. Only then is the previous line
                            ' restored. If the previous line is this same group, both lookups
                            ' reach the same element, and hiding it twice gives the same result.
                            Case cTablas.clDetGrupos
                                g_ldGruposPedidos = CType(sender, LineaDetalleGruposPedidos)
                                ' The clicked group's own FooterLayout is searched with the stored
                                ' element number, so an element marked inside this group loses its
                                ' icon before any other work is done.
                                If Not IsNothing(g_ldGruposPedidos.FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                    If CType(sender, LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                        ' si hay un elemento de grupo seleccionado
                                        ' compo_id = 1 (en el mousedown anterior)
                                        CType(CType(sender, LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                        CType(CType(sender, LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                    End If
                                End If
                                ' A previous group line gets its BackColor and marker reset here,
                                ' without the walk over its inner panels.
                                Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                                    Case cTablas.clDetGrupos
                                        CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                        If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                            If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                            End If
                                        End If

                                    Case cTablas.clDetCompoPedidos
                                        ' A previous composition has its colour reset before the
                                        ' footer lookup and again inside it. The nested walk also
                                        ' sits inside that test and runs only when the stored
                                        ' element is found.
                                        CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                        If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                            If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                ' si hay un elemento de grupo seleccionado
                                                ' compo_id = 1 (en el mousedown anterior)
                                                CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                            End If
                                            CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                            For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                    For Each tlp As Control In pnl.Controls
                                                        If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                            For Each fila As Control In tlp.Controls
                                                                fila.BackColor = gg_color_fila_compo
                                                                For Each pnlFila As Control In fila.Controls
                                                                    If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                        For Each tlpFila As Control In pnlFila.Controls
                                                                            If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                For Each ctr As Control In tlpFila.Controls
                                                                                    ctr.BackColor = gg_color_fila_compo
                                                                                Next
                                                                                tlpFila.BackColor = gg_color_fila_compo
                                                                            End If
                                                                        Next
                                                                        pnlFila.BackColor = gg_color_fila_compo
                                                                    End If
                                                                Next
                                                            Next
                                                            tlp.BackColor = gg_color_fila_compo
                                                        End If
                                                    Next
                                                    pnl.BackColor = gg_color_fila_compo
                                                End If
                                            Next
                                        End If
                                End Select

                            ' Clicking the composition line itself sets no reference in this
                            ' block. The second pass assigns g_ldCompoPedidos straight from
                            ' sender.
                            Case cTablas.clDetCompoPedidos
                                ' A previous group line gets only its colour and element marker
                                ' reset. A previous composition has its marker hidden, and its
                                ' rows walked, only if the stored element exists.
                                Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                                    Case cTablas.clDetGrupos
                                        If Not IsNothing(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                            If CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                            End If
                                        End If
                                        CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                    Case cTablas.clDetCompoPedidos
                                        If Not IsNothing(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId))) Then
                                            If CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)).GetType.Name = cTablas.clDetElementosGrupos Then
                                                CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Visible = False
                                                CType(CType(CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).TableLayoutPanel2.Controls(_selectedGroupKey), LineaDetalleGruposPedidos).FooterLayout.Controls(CStr(_selectedGroupElementId)), LineaDetalleElementosGruposPedidos).compo_id.Image = Nothing
                                            End If
                                            CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                            For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                                                If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                                    For Each tlp As Control In pnl.Controls
                                                        If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                            For Each fila As Control In tlp.Controls
                                                                fila.BackColor = gg_color_fila_compo
                                                                For Each pnlFila As Control In fila.Controls
                                                                    If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                                        For Each tlpFila As Control In pnlFila.Controls
                                                                            If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                                For Each ctr As Control In tlpFila.Controls
                                                                                    ctr.BackColor = gg_color_fila_compo
                                                                                Next
                                                                                tlpFila.BackColor = gg_color_fila_compo
                                                                            End If
                                                                        Next
                                                                        pnlFila.BackColor = gg_color_fila_compo
                                                                    End If
                                                                Next
                                                            Next
                                                            tlp.BackColor = gg_color_fila_compo
                                                        End If
                                                    Next
                                                    pnl.BackColor = gg_color_fila_compo
                                                End If
                                            Next
                                        End If
                                End Select
                        End Select
                    Else
                        ' Here each previous line type has its own restore. A group line gets the
                        ' group colour and a one-level walk. An item line gets only its own
                        ' BackColor back. A composition gets its colour and the two-level walk.
                        Select Case Me.TableLayoutPanel1.Controls(_selectedLineKey).GetType.Name
                            Case cTablas.clDetGrupos
                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).BackColor = gg_color_fila_grupos
                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleGruposPedidos).Controls ' para cada objeto de la colección
                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                        For Each tlp As Control In pnl.Controls
                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                For Each ctr As Control In tlp.Controls
                                                    ctr.BackColor = gg_color_fila_grupos
                                                Next
                                                tlp.BackColor = gg_color_fila_grupos
                                            End If
                                        Next
                                        pnl.BackColor = gg_color_fila_grupos
                                    End If
                                Next
                            ' An item line has no inner panels to walk. This matches the selection
                            ' step, where a standalone item has only its own BackColor marked.
                            Case cTablas.clDetElementosPedidos
                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleElementosPedidos).BackColor = gg_color_fila_elementos
                            Case cTablas.clDetElementosGrupos
                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleElementosPedidos).BackColor = gg_color_fila_grupos
                            Case cTablas.clDetCompoPedidos
                                CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_compo
                                For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls ' para cada objeto de la colección
                                    If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                        For Each tlp As Control In pnl.Controls
                                            If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                                For Each fila As Control In tlp.Controls
                                                    fila.BackColor = gg_color_fila_compo
                                                    For Each pnlFila As Control In fila.Controls
                                                        If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                            For Each tlpFila As Control In pnlFila.Controls
                                                                If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                                    For Each ctr As Control In tlpFila.Controls
                                                                        ctr.BackColor = gg_color_fila_compo
                                                                    Next
                                                                    tlpFila.BackColor = gg_color_fila_compo
                                                                End If
                                                            Next
                                                            pnlFila.BackColor = gg_color_fila_compo
                                                        End If
                                                    Next
                                                Next
                                                ' As in the other walks of this kind, each
                                                ' pnGruposPedidos panel and its outer
                                                ' pnElementosPedidos panel are reset after their
                                                ' rows.
                                                tlp.BackColor = gg_color_fila_compo
                                            End If
                                        Next
                                        pnl.BackColor = gg_color_fila_compo
                                    End If
                                Next
                        End Select
                    End If
                ElseIf _selectedLineKey = CStr(cTablas.clDetCompoPedidos) + "comun" Then ' comprueba si el mousedown ha sido sobre el código de compo
                    ' Only a composition's picture box is handled in this mode. The composition
                    ' and every control in its TableLayoutPanel2 get the marked colour directly.
                    ' The selection step then still runs for that composition. Because its
                    ' BackColor is already the marked colour, the nested walk there is skipped.
                    ' _selectedLineKey is replaced by the composition's id, so the mode lasts for one
                    ' click.
                    Select Case sender.GetType.Name
                        Case cTablas.pb_DetPedidoOfertado
                            Select Case CType(sender, PictureBox).Parent.GetType.Name
                                Case cTablas.clDetCompoPedidos
                                    g_ldCompoPedidos = CType(CType(sender, PictureBox).Parent, LineaDetalleComposicionPedidos)
                                    g_ldCompoPedidos.BackColor = gg_color_fila_marcada
                                    ' Only the direct children of TableLayoutPanel2 get the marked
                                    ' colour. Controls nested deeper inside them keep their
                                    ' current colour.
                                    For Each ctr As Control In g_ldCompoPedidos.TableLayoutPanel2.Controls
                                        ctr.BackColor = gg_color_fila_marcada
                                    Next
                            End Select
                    End Select
                End If
            End If

            ' This is a second pass over sender. The block above captures the clicked line only
            ' when a previous line exists, the comun mode is off and _groupElementSelected is True. This
            ' pass runs on every call, so the selection step always sees the clicked line. It is
            ' also where the value being edited is recorded.
            Dim senderType As String
            ' The type name is read once and tested in an If chain. Each branch mirrors a case of
            ' the first block but only fills references and edit values, without changing any
            ' colour.
            senderType = sender.GetType.Name

            If senderType = cTablas.tbDetNumPedidos Then
                Select Case CType(sender, TextBox).Parent.GetType.Name
                    Case cTablas.clDetCompoPedidos
                        g_ldCompoPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleComposicionPedidos)
                        ' _lastValue keeps the text the box shows at the moment of the click,
                        ' before any typing. This applies to a text box placed directly on a
                        ' composition or item line. Group lines fill the order, units and position
                        ' fields instead, and group elements record no value.
                        _lastValue = CType(sender, TextBox).Text
                    Case cTablas.clDetElementosPedidos
                        g_ldElementosPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleElementosPedidos)
                        _lastValue = CType(sender, TextBox).Text
                    Case cTablas.clDetGrupos
                        g_ldGruposPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleGruposPedidos)
                        ' These three tests compare the text box's Name, not its type, with
                        ' cTablas constants. One group line can therefore carry separate boxes for
                        ' order, units and position, and each box fills its own field. A box whose
                        ' Name matches none of them only sets g_ldGruposPedidos.
                        If CType(sender, TextBox).Name = cTablas.tbDetOrden Then
                            ' Blank or whitespace-only text gives 0 without calling IsNumeric, and
                            ' text that IsNumeric rejects also gives 0. For example, ' 7 ' trims
                            ' to a nonblank value and converts to 7, while 'abc' yields 0.
                            If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                ' comprueba que es un número
                                If IsNumeric(CType(sender, TextBox).Text) Then
                                    ' IsNumeric and CInt both read the text using the current
                                    ' culture. Which character counts as the decimal or group
                                    ' separator therefore follows the machine's settings.
                                    _groupOrder = CInt(CType(sender, TextBox).Text)
                                Else
                                    _groupOrder = 0
                                End If
                            Else
                                _groupOrder = 0
                            End If
                        End If
                        If CType(sender, TextBox).Name = cTablas.tbDetUds Then
                            If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                ' comprueba que es un número
                                If IsNumeric(CType(sender, TextBox).Text) Then
                                    ' Units are stored as a Double, so fractions are kept. Under a
                                    ' culture whose decimal separator is a point, '1.5' gives 1.5.
                                    ' The same text in the order or position box would be rounded
                                    ' to a whole number.
                                    _groupUnits = CDbl(CType(sender, TextBox).Text)
                                Else
                                    _groupUnits = 0
                                End If
                            Else
                                _groupUnits = 0
                            End If
                        End If
                        If CType(sender, TextBox).Name = cTablas.tbDetPosicion Then
                            If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                ' comprueba que es un número
                                If IsNumeric(CType(sender, TextBox).Text) Then
                                    ' This uses the same conversion as _groupOrder: halves round to
                                    ' even, and out-of-range input ends the call in the Catch.
                                    _groupPosition = CInt(CType(sender, TextBox).Text)
                                Else
                                    _groupPosition = 0
                                End If
                            Else
                                _groupPosition = 0
                            End If
                        End If
                    Case cTablas.clDetElementosGrupos
                        g_ldElementosGruposPedidos = CType(CType(sender, TextBox).Parent, LineaDetalleElementosGruposPedidos)
                    ' A text box on an inner panel is assigned through Parent.Parent, the line
                    ' that holds that panel. For a group line the same order, units and position
                    ' parsing as above runs again, so boxes in either placement feed the same
                    ' fields.
                    Case cTablas.pnGruposPedidos
                        If CType(sender, TextBox).Parent.Parent.GetType.Name = cTablas.clDetElementosPedidos Then ' parent.parent = elementos
                            g_ldElementosPedidos = CType(CType(sender, TextBox).Parent.Parent, LineaDetalleElementosPedidos)
                            ' For an item line the text is stored exactly as shown, with no
                            ' trimming or conversion.
                            _lastValue = CType(sender, TextBox).Text
                        ElseIf CType(sender, TextBox).Parent.Parent.GetType.Name = cTablas.clDetGrupos Then
                            g_ldGruposPedidos = CType(CType(sender, TextBox).Parent.Parent, LineaDetalleGruposPedidos)
                            If CType(sender, TextBox).Name = cTablas.tbDetOrden Then
                                If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                    ' comprueba que es un número
                                    If IsNumeric(CType(sender, TextBox).Text) Then
                                        _groupOrder = CInt(CType(sender, TextBox).Text)
                                    Else
                                        _groupOrder = 0
                                    End If
                                Else
                                    _groupOrder = 0
                                End If
                            End If
                            If CType(sender, TextBox).Name = cTablas.tbDetUds Then
                                If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                    ' comprueba que es un número
                                    If IsNumeric(CType(sender, TextBox).Text) Then
                                        _groupUnits = CDbl(CType(sender, TextBox).Text)
                                    Else
                                        _groupUnits = 0
                                    End If
                                Else
                                    _groupUnits = 0
                                End If
                            End If
                            If CType(sender, TextBox).Name = cTablas.tbDetPosicion Then
                                If CType(sender, TextBox).Text.Trim.Length > 0 Then
                                    ' comprueba que es un número
                                    If IsNumeric(CType(sender, TextBox).Text) Then
                                        _groupPosition = CInt(CType(sender, TextBox).Text)
                                    Else
                                        _groupPosition = 0
                                    End If
                                Else
                                    _groupPosition = 0
                                End If
                            End If
                        ElseIf CType(sender, TextBox).Parent.Parent.GetType.Name = cTablas.clDetElementosGrupos Then
                            ' A group element reached through an inner panel is only recorded
                            ' here. Its marker and colours are set by the selection step.
                            g_ldElementosGruposPedidos = CType(CType(sender, TextBox).Parent.Parent, LineaDetalleElementosGruposPedidos)
                        End If
                End Select
            ElseIf senderType = cTablas.bt_DetNumPedidos Then
                ' Only item and group parents are recognised for a button. With any other parent,
                ' all four references stay empty and the selection step marks nothing. The move
                ' buttons still follow the _childIndex kept from the last selection.
                Select Case CType(sender, Button).Parent.GetType.Name
                    Case cTablas.clDetElementosPedidos
                        g_ldElementosPedidos = CType(CType(sender, Button).Parent, LineaDetalleElementosPedidos)
                    Case cTablas.clDetGrupos
                        g_ldGruposPedidos = CType(CType(sender, Button).Parent, LineaDetalleGruposPedidos)
                End Select
            ElseIf senderType = cTablas.ch_DetPedidoOfertado Then
                ' An inner panel as parent sends the lookup one level up, to an item or group
                ' line. A direct parent can be an item, group or composition line.
                Select Case CType(sender, CheckBox).Parent.GetType.Name
                    Case cTablas.pnGruposPedidos
                        Select Case CType(sender, CheckBox).Parent.Parent.GetType.Name
                            Case cTablas.clDetElementosPedidos
                                g_ldElementosPedidos = CType(CType(sender, CheckBox).Parent.Parent, LineaDetalleElementosPedidos)
                            Case cTablas.clDetGrupos
                                g_ldGruposPedidos = CType(CType(sender, CheckBox).Parent.Parent, LineaDetalleGruposPedidos)
                        End Select
                    Case cTablas.clDetElementosPedidos
                        g_ldElementosPedidos = CType(CType(sender, CheckBox).Parent, LineaDetalleElementosPedidos)
                    Case cTablas.clDetGrupos
                        g_ldGruposPedidos = CType(CType(sender, CheckBox).Parent, LineaDetalleGruposPedidos)
                    Case cTablas.clDetCompoPedidos
                        g_ldCompoPedidos = CType(CType(sender, CheckBox).Parent, LineaDetalleComposicionPedidos)
                End Select

            ElseIf senderType = cTablas.pb_DetPedidoOfertado Then

                Select Case CType(sender, PictureBox).Parent.GetType.Name ' grupos al que pertenece el pictureBox
                    Case cTablas.clDetGrupos
                        g_ldGruposPedidos = CType(CType(sender, PictureBox).Parent, LineaDetalleGruposPedidos)
                    Case cTablas.clDetCompoPedidos ' código de composición
                        g_ldCompoPedidos = CType(CType(sender, PictureBox).Parent, LineaDetalleComposicionPedidos)
                End Select
            ElseIf senderType = cTablas.clDetElementosPedidos Then
                ' When a line itself was clicked, sender is cast to the class that matches its
                ' type constant. Each constant must therefore equal the name of the class cast in
                ' its branch.
                g_ldElementosPedidos = CType(sender, LineaDetalleElementosPedidos)
            ElseIf senderType = cTablas.clDetGrupos Then
                g_ldGruposPedidos = CType(sender, LineaDetalleGruposPedidos)
            ElseIf senderType = cTablas.clDetCompoPedidos Then
                g_ldCompoPedidos = CType(sender, LineaDetalleComposicionPedidos)
            End If

            ' The selection is decided by precedence: a composition reference wins, then an item,
            ' then a group, then a group element. Items and groups that sit inside a composition
            ' reach composition handling through their own branches, which set g_ldCompoPedidos
            ' from their parent chain.
            If Not g_ldCompoPedidos Is Nothing Then

                ' Selecting a whole line sets _groupElementSelected to False, so the next call restores by
                ' this line's own type.
                _groupElementSelected = False
                _selectedGroupElementId = 0 ' se asigna cero para eliminar la linea_interna de grupo seleccionada como marcada
                ' grabamos el color de dicha linea
                Dim colorFila As Color
                colorFila = g_ldCompoPedidos.BackColor

                ' pintamos la línea del color de estar seleccionada
                If colorFila = gg_color_fila_compo Then
                    g_ldCompoPedidos.BackColor = gg_color_fila_marcada
                    ' The marking walk covers the same levels as the composition restore: the
                    ' outer panels, the rows inside them, and each row's own panels with their
                    ' children.
                    For Each pnl As Control In g_ldCompoPedidos.Controls
                        If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                            For Each tlp As Control In pnl.Controls
                                If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                    For Each fila As Control In tlp.Controls ' para cada objeto de la colección
                                        fila.BackColor = gg_color_fila_marcada
                                        For Each pnlFila As Control In fila.Controls
                                            If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                For Each tlpFila As Control In pnlFila.Controls
                                                    If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                        For Each ctr As Control In tlpFila.Controls
                                                            ctr.BackColor = gg_color_fila_marcada
                                                        Next
                                                        tlpFila.BackColor = gg_color_fila_marcada
                                                    End If
                                                Next
                                                pnlFila.BackColor = gg_color_fila_marcada
                                            End If
                                        Next
                                    Next
                                    tlp.BackColor = gg_color_fila_marcada
                                End If
                            Next
                            pnl.BackColor = gg_color_fila_marcada
                        End If
                    Next
                End If

                ' The next call finds this line with TableLayoutPanel1.Controls(_selectedLineKey),
                ' which matches on Name. A line's Name must therefore equal its id, or its colour
                ' is never restored.
                _selectedLineKey = g_ldCompoPedidos.id
                ' guardo la posición en el array de controles de la primera línea del objeto seleccionado (posición arbitraria)
                ' la posición varía, aunque sea el mismo control, por eso se debe actualizar
                If TableLayoutPanel1.Controls.Count > 0 Then _childIndex = Me.TableLayoutPanel1.Controls.GetChildIndex(CType(g_ldCompoPedidos, Control))
            ElseIf Not g_ldElementosPedidos Is Nothing Then
                ' Selecting an item resets the group element flag and number. The next call
                ' therefore restores this line by its type, through the Else branch of the
                ' restore.
                _groupElementSelected = False
                _selectedGroupElementId = 0
                ' A blank compo marks an item that stands on its own in TableLayoutPanel1. compo
                ' must not be Nothing, since Trim is called on it directly.
                If g_ldElementosPedidos.compo.Trim.Length = 0 Then ' si no es composicion

                    ' GetChildIndex raises an ArgumentException when the control is not a child of
                    ' TableLayoutPanel1, so a standalone item line is expected to be a direct
                    ' child. The index is taken before the same-line test, so it is refreshed even
                    ' when the call ends there.
                    _childIndex = Me.TableLayoutPanel1.Controls.GetChildIndex(CType(g_ldElementosPedidos, Control))
                    ' grabamos el color de dicha linea
                    Dim colorFila As Color
                    ' The current colour is read before painting, so a line that already shows a
                    ' different colour keeps it.
                    colorFila = g_ldElementosPedidos.BackColor

                    ' pintamos la línea del color de estar seleccionada
                    If colorFila = gg_color_fila_elementos Then
                        g_ldElementosPedidos.BackColor = gg_color_fila_marcada
                    End If

                    ' On a repeated click of the same item, the call ends here after marking.
                    ' _selectedLineKey stays as it was, and the move buttons keep the state they
                    ' received on the first click.
                    If _selectedLineKey = CType(g_ldElementosPedidos, LineaDetalleElementosPedidos).id Then Exit Sub ' si es la misma línea

                    ' For a newly chosen item its id becomes the key. The next call finds this
                    ' line by Name under that id to restore it.
                    _selectedLineKey = CType(g_ldElementosPedidos, LineaDetalleElementosPedidos).id
                Else
                    ' The item sits three containers deep in its composition. The composition
                    ' becomes the selected top-level line, and the item's id goes to _selectedGroupKey.
                    g_ldCompoPedidos = CType(g_ldElementosPedidos.Parent.Parent.Parent, LineaDetalleComposicionPedidos)
                    _selectedLineKey = CType(g_ldCompoPedidos, LineaDetalleComposicionPedidos).id
                    ' The composition is fetched again from TableLayoutPanel1 by its id, which
                    ' works only when its Name equals that id. It is marked without looking at its
                    ' current colour, unlike the standalone case above, which checks the item
                    ' colour first.
                    CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_marcada
                    ' The child index is the composition's. The move buttons are therefore enabled
                    ' by the composition's place in TableLayoutPanel1, not by the item's place
                    ' inside it.
                    _childIndex = Me.TableLayoutPanel1.Controls.GetChildIndex(CType(g_ldCompoPedidos, Control))
                    _selectedGroupKey = g_ldElementosPedidos.id ' ponemos la linea de grupo seleccionada (esto solo pasa desde un grupo compo)
                    ' This walk marks the composition's rows and their inner panels, so the whole
                    ' composition appears selected, not only the clicked item. The outer panels
                    ' themselves are not repainted in this walk.
                    For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                        If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                            For Each tlp As Control In pnl.Controls
                                If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                    For Each fila As Control In tlp.Controls
                                        fila.BackColor = gg_color_fila_marcada
                                        For Each pnlFila As Control In fila.Controls
                                            If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                For Each tlpFila As Control In pnlFila.Controls
                                                    If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                        For Each ctr As Control In tlpFila.Controls
                                                            ctr.BackColor = gg_color_fila_marcada
                                                        Next
                                                        tlpFila.BackColor = gg_color_fila_marcada
                                                    End If
                                                Next
                                                pnlFila.BackColor = gg_color_fila_marcada
                                            End If
                                        Next
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            ElseIf Not g_ldGruposPedidos Is Nothing Then 'Es un Grupo
                ' A group selection also resets the element flag and number. The next restore
                ' therefore runs by line type in the Else branch instead of looking for a footer
                ' element.
                _groupElementSelected = False
                _selectedGroupElementId = 0 ' se asigna cero para eliminar la linea_interna de grupo seleccionada como marcada
                ' This is the same split as for items. A group inside a composition selects the
                ' composition and keeps the group's id in _selectedGroupKey. The next restore uses that
                ' id to find the group in TableLayoutPanel2.
                If g_ldGruposPedidos.compo.Trim.Length = 0 Then ' si no es composicion
                    ' grabamos el color de dicha linea
                    Dim colorFila As Color
                    colorFila = g_ldGruposPedidos.BackColor

                    ' pintamos la línea del color de estar seleccionada
                    If colorFila = gg_color_fila_grupos Then
                        g_ldGruposPedidos.BackColor = gg_color_fila_marcada
                        For Each pnl As Control In g_ldGruposPedidos.Controls
                            If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                                For Each tlp As Control In pnl.Controls
                                    If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                        For Each ctr As Control In tlp.Controls
                                            ctr.BackColor = gg_color_fila_marcada
                                        Next
                                        tlp.BackColor = gg_color_fila_marcada
                                    End If
                                Next
                                pnl.BackColor = gg_color_fila_marcada
                            End If
                        Next
                    End If

                    _selectedLineKey = g_ldGruposPedidos.id
                    ' guardo la posición en el array de controles de la primera línea del objeto seleccionado (posición arbitraria)
                    ' la posición varía, aunque sea el mismo control, por eso se debe actualizar
                    If TableLayoutPanel1.Controls.Count > 0 Then _childIndex = Me.TableLayoutPanel1.Controls.GetChildIndex(CType(g_ldGruposPedidos, Control))
                Else
                    ' Three Parent steps climb from the group to its composition. The composition
                    ' is marked without checking its current colour, and its rows are walked.
                    g_ldCompoPedidos = CType(g_ldGruposPedidos.Parent.Parent.Parent, LineaDetalleComposicionPedidos)
                    _selectedLineKey = g_ldCompoPedidos.id
                    CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_marcada
                    ' As for items, the composition's child index drives the move buttons when the
                    ' group sits inside a composition.
                    _childIndex = Me.TableLayoutPanel1.Controls.GetChildIndex(CType(g_ldCompoPedidos, Control))
                    _selectedGroupKey = g_ldGruposPedidos.id ' ponemos la linea de grupo seleccionada (esto solo pasa desde un grupo compo)
                    For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                        If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                            For Each tlp As Control In pnl.Controls
                                If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                    For Each fila As Control In tlp.Controls
                                        fila.BackColor = gg_color_fila_marcada
                                        For Each pnlFila As Control In fila.Controls
                                            If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                For Each tlpFila As Control In pnlFila.Controls
                                                    If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                        For Each ctr As Control In tlpFila.Controls
                                                            ctr.BackColor = gg_color_fila_marcada
                                                        Next
                                                        tlpFila.BackColor = gg_color_fila_marcada
                                                    End If
                                                Next
                                                pnlFila.BackColor = gg_color_fila_marcada
                                            End If
                                        Next
                                    Next
                                    tlp.BackColor = gg_color_fila_marcada
                                End If
                            Next
                            pnl.BackColor = gg_color_fila_marcada
                        End If
                    Next
                End If
            ElseIf Not g_ldElementosGruposPedidos Is Nothing Then
                ' The three casts spell out how a group element is nested. Its parent must be a
                ' TableLayoutPanel, that panel's parent a Panel, and that Panel's parent a group
                ' line. Any other arrangement makes a cast fail, and the call ends in the Catch.
                g_ldGruposPedidos = CType(CType(CType(g_ldElementosGruposPedidos.Parent, TableLayoutPanel).Parent, Panel).Parent, LineaDetalleGruposPedidos)
                g_ldElementosGruposPedidos.compo_id.Visible = True
                ' The marker is the first image of ImageList2, so the list must hold at least one
                ' image. The restore steps undo both settings by hiding the icon and clearing its
                ' image.
                g_ldElementosGruposPedidos.compo_id.Image = ImageList2.Images(0)
                _groupElementSelected = True ' se ha seleccionado una posición en el grupo y no hay que ejecutarlo de nuevo
                ' grabamos si es un elemento de composición o de grupo
                If g_ldGruposPedidos.compo.Trim.Length = 0 Then
                    ' For a standalone group, the group line and its one-level panels receive the
                    ' marked colour, so the element appears inside a selected group. No check of
                    ' the current colour is made here.
                    CType(CType(g_ldElementosGruposPedidos.Parent, TableLayoutPanel).Parent, Panel).Parent.BackColor = gg_color_fila_marcada
                    For Each pnl As Control In g_ldGruposPedidos.Controls
                        If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                            For Each tlp As Control In pnl.Controls
                                If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                    For Each ctr As Control In tlp.Controls
                                        ctr.BackColor = gg_color_fila_marcada
                                    Next
                                    tlp.BackColor = gg_color_fila_marcada
                                End If
                            Next
                            pnl.BackColor = gg_color_fila_marcada
                        End If
                    Next
                    ' _selectedGroupElementId is an Integer and the id is compared as a Double. For example, id
                    ' "3" after a previous element 3 gives 3 = 3.0 and the call ends.
                    ' _selectedLineKey and the buttons are then left as they were. The id must be
                    ' numeric text, or CDbl throws.
                    If _selectedGroupElementId = CDbl(g_ldElementosGruposPedidos.id) Then Exit Sub ' es la misma línea
                    ' The number goes through CInt, so the element id must be numeric text.
                    ' Together with the group line's Name stored next, it lets the next restore
                    ' find the group line in TableLayoutPanel1 and the element in its
                    ' FooterLayout.
                    _selectedGroupElementId = CInt(g_ldElementosGruposPedidos.id)
                    _selectedLineKey = CType(CType(g_ldElementosGruposPedidos.Parent, TableLayoutPanel).Parent, Panel).Parent.Name ' recogemos el id de la linea grupos padre del elemento de grupo (contador posición + nombre grupo)
                Else
                    ' Inside a composition there is no same-element exit. A repeated click on the
                    ' same element stores the same three keys again and marks the composition
                    ' anew. The group is reached from the element, and the composition from the
                    ' group by three more Parent steps.
                    g_ldCompoPedidos = CType(g_ldGruposPedidos.Parent.Parent.Parent, LineaDetalleComposicionPedidos)
                    _selectedGroupElementId = CInt(g_ldElementosGruposPedidos.id)
                    ' Here the composition's id becomes the key, not the group's Name. The next
                    ' restore after this element selection therefore takes the composition path.
                    _selectedLineKey = g_ldCompoPedidos.id
                    ' _selectedGroupKey keys the group inside the composition's TableLayoutPanel2 for
                    ' the next restore. _selectedGroupElementId keys the element inside that group's
                    ' FooterLayout.
                    _selectedGroupKey = g_ldGruposPedidos.id

                    ' The composition is marked through the rows walk, without repainting its
                    ' outer panels. _childIndex is not changed anywhere in the element path, so
                    ' the move buttons below follow whatever index the last line selection stored.
                    CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).BackColor = gg_color_fila_marcada
                    For Each pnl As Control In CType(Me.TableLayoutPanel1.Controls(_selectedLineKey), LineaDetalleComposicionPedidos).Controls
                        If pnl.GetType.Name = cTablas.pnElementosPedidos Then
                            For Each tlp As Control In pnl.Controls
                                If tlp.GetType.Name = cTablas.pnGruposPedidos Then
                                    For Each fila As Control In tlp.Controls
                                        fila.BackColor = gg_color_fila_marcada
                                        For Each pnlFila As Control In fila.Controls
                                            If pnlFila.GetType.Name = cTablas.pnElementosPedidos Then
                                                For Each tlpFila As Control In pnlFila.Controls
                                                    If tlpFila.GetType.Name = cTablas.pnGruposPedidos Then
                                                        For Each ctr As Control In tlpFila.Controls
                                                            ctr.BackColor = gg_color_fila_marcada
                                                        Next
                                                        tlpFila.BackColor = gg_color_fila_marcada
                                                    End If
                                                Next
                                                pnlFila.BackColor = gg_color_fila_marcada
                                            End If
                                        Next
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            End If
            ' The move buttons follow the selected line's position among TableLayoutPanel1's
            ' children. With 5 children, index 4 is the last one, so up is enabled and down
            ' disabled. Index 2 enables both, and index 0 enables only down.
            If _childIndex > 0 Then
                If Me.TableLayoutPanel1.Controls.Count - 1 = _childIndex Then
                    BtnSubirLineaDetalle.Enabled = True
                    BtnBajarLineaDetalle.Enabled = False
                Else
                    BtnSubirLineaDetalle.Enabled = True
                    BtnBajarLineaDetalle.Enabled = True
                End If
            ElseIf _childIndex = 0 Then
                ' Count minus one equals zero only when TableLayoutPanel1 holds a single child.
                ' The selected line can then move neither up nor down.
                If Me.TableLayoutPanel1.Controls.Count - 1 = _childIndex Then
                    BtnSubirLineaDetalle.Enabled = False
                    BtnBajarLineaDetalle.Enabled = False
                Else
                    BtnSubirLineaDetalle.Enabled = False
                    BtnBajarLineaDetalle.Enabled = True
                End If
            Else ' Si el control 0 ha sido borrado, porque se inserta la linea_interna de TI
                BtnSubirLineaDetalle.Enabled = False
                BtnBajarLineaDetalle.Enabled = False
            End If
        Catch ex As Exception
            ' The exception is only written to the log, with the failing method's name taken from
            ' TargetSite and the full ToString text. The user sees no message and the handler
            ' returns normally, keeping whatever references, keys and colours were already
            ' changed.
            DataLayer.DL_General.escribirFicheroLog("frmGestionPedidos ( " & ex.TargetSite.Name & " ) - " & ex.ToString)
        End Try
    End Sub


#End Region

End Class
End Namespace
