' Builds new catalogo detail rows copied from an existing row, and keeps the form's info panels
' working. The floating finishes panel can be hidden or dragged with the mouse, and the group and
' element info panels are widened whenever the form resizes. The drag handlers share _isMouseDown,
' _hasDragOrigin and the stored origin coordinates, so a MouseDown must come before moves take
' effect and a MouseUp resets them. The last four public methods let code on any thread add, clear
' or show controls by re-invoking themselves on the form's UI thread.
Imports DataLayer
Namespace nspaceLannerix
Partial Public Class frmElementoGrupoCatalogo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies one source row into a new, detached row of the catalogo table in
    ''' AppData.gg_dsLineasDetalle, and the caller must add it to the table itself. Most columns are
    ''' copied unchanged, a few are forced to fixed or global values, and the money and quantity
    ''' fields start at zero. Returns Nothing after logging if anything fails.
    ''' </summary>
    Private Function CreateDetailRow(ByVal lin As DataRow) As DataRow
        Try
            Dim proxPosic As Integer
            Dim newRow As DataRow = AppData.gg_dsLineasDetalle.Tables("catalogo").NewRow
            proxPosic = getMaxID("id", "catalogo", gg_cnLanneRix) 'poner id si es insert
            Dim tipo_linea As String = "4"
            ' Each read converts the column to the local's type. A DBNull or a non-convertible
            ' value throws, lands in the Catch and makes the whole method return Nothing. Only
            ' tree_img is checked for DBNull first.
            Dim _detalle As String = lin.Item("detalle")
            Dim nombre_tabla_price As String = lin.Item("nombre_tabla_price")
            Dim id_catalogo_padre As Integer = lin.Item("id_catalogo_padre")
            Dim id_catalogo_precio_orig As String = lin.Item("id_catalogo_precio_orig")
            Dim ref_member_price As String = lin.Item("ref_member_price")
            Dim base1 As String = lin.Item("base1")
            Dim deleted2 As String = lin.Item("deleted2")
            Dim ref_member_banca As String = lin.Item("ref_member_banca")
            Dim bdm_updated_at As String = lin.Item("bdm_updated_at")
            Dim _sPath As String = lin.Item("sPath")
            Dim ref_member As String = lin.Item("ref_member")
            Dim referencia As String = lin.Item("referencia")
            Dim resumen As String = lin.Item("resumen")
            Dim texto As String = lin.Item("texto")
            Dim codigo As String = lin.Item("codigo")
            Dim id_Presupuesto As Integer = lin.Item("id_Presupuesto")
            Dim _linea_padre As Integer = lin.Item("linea_padre")
            Dim orden As Integer = lin.Item("orden")
            Dim id_catalogo_banca As Integer = lin.Item("id_catalogo_banca")
            Dim puntos As Integer = lin.Item("puntos")
            Dim displayNumber As String = getMaxID("displayNumber", "catalogo", gg_cnLanneRix)
            Dim orden_partida As Integer = lin.Item("orden_partida")
            Dim visible As Boolean = lin.Item("visible")
            ' unidad is not read from the source, so the new row always gets an empty unit.
            Dim unidad As String = ""
            Dim sCode As String = lin.Item("sCode")
            Dim sType As String = lin.Item("sType")
            Dim objtype As String = lin.Item("objType")
            Dim rutaFichero As String = lin.Item("rutaFichero")
            Dim medicion As String = lin.Item("medicion")
            Dim ancho As String = lin.Item("ancho")
            Dim alto As String = lin.Item("alto")
            Dim fondo As String = lin.Item("fondo")
            Dim tree_img As Byte() = If(IsDBNull(lin.Item("tree_img")), Nothing, CType(lin.Item("tree_img"), Byte()))
            Dim tipo_linea_capitulo As String = lin.Item("tipo_linea_capitulo")
            Dim tipo_tabla As String = "0"
            Dim tipoUnidadMedida As String = lin.Item("tipoUnidadMedida")
            Dim calcula_medicion As String = lin.Item("calcula_medicion")
            Dim puntos_minimo As String = lin.Item("puntos_minimo")
            Dim puntos_maximo As String = lin.Item("puntos_maximo")
            Dim plus As String = lin.Item("plus")
            Dim incremento_especial As String = lin.Item("incremento_especial")
            Dim ignora_incremento_especial As String = lin.Item("ignora_incremento_especial")
            Dim ud_medida As String = lin.Item("ud_medida")
            Dim especial_alto As String = lin.Item("especial_alto")
            Dim especial_fondo As String = lin.Item("especial_fondo")

            newRow.Item("id") = proxPosic
            newRow.Item("tipo_linea") = tipo_linea
            newRow.Item("detalle") = _detalle
            newRow.Item("nombre_tabla_price") = g_nombre_catalogo
            newRow.Item("id_catalogo_padre") = id_catalogo_padre
            newRow.Item("id_catalogo_precio_orig") = id_catalogo_precio_orig
            newRow.Item("ref_member_price") = ref_member_price
            newRow.Item("base1") = base1
            newRow.Item("deleted2") = deleted2
            newRow.Item("ref_member_banca") = ref_member_banca
            newRow.Item("bdm_updated_at") = bdm_updated_at
            newRow.Item("sPath") = _sPath
            newRow.Item("ref_member") = ref_member
            newRow.Item("referencia") = referencia
            newRow.Item("resumen") = resumen
            newRow.Item("texto") = texto
            newRow.Item("codigo") = codigo
            newRow.Item("id_Presupuesto") = g_id_Presupuesto
            newRow.Item("linea_padre") = _linea_padre
            newRow.Item("orden") = orden
            newRow.Item("id_catalogo_banca") = id_catalogo_banca
            newRow.Item("puntos") = puntos
            newRow.Item("displayNumber") = displayNumber
            newRow.Item("orden_partida") = orden_partida
            newRow.Item("visible") = visible
            newRow.Item("unidad") = unidad.Trim()
            newRow.Item("sCode") = sCode
            newRow.Item("sType") = sType
            newRow.Item("objType") = objtype
            newRow.Item("rutaFichero") = rutaFichero
            newRow.Item("medicion") = medicion
            newRow.Item("ancho") = ancho
            newRow.Item("alto") = alto
            newRow.Item("fondo") = fondo
            newRow.Item("tree_img") = IIf(tree_img Is Nothing, DBNull.Value, tree_img) ' en el caso de tener una imagen.
            newRow.Item("tipo_linea_capitulo") = tipo_linea_capitulo
            newRow.Item("tipo_tabla") = tipo_tabla
            newRow.Item("tipoUnidadMedida") = tipoUnidadMedida
            ' Observations start empty, and quantity, purchase price, margin, discounts, VAT and
            ' contract unit price all start at zero.
            newRow.Item("observaciones") = ""
            newRow.Item("cantidad") = 0
            newRow.Item("precioCompra") = 0
            newRow.Item("margenComercial") = 0
            newRow.Item("descEspecial") = 0
            newRow.Item("descuento") = 0
            newRow.Item("ud_medida") = ud_medida
            newRow.Item("iva") = 0
            newRow.Item("precio_unitario_contrato") = 0
            Return newRow
        Catch ex As Exception
            ' Logs the failing method's name and the full exception text; callers must check for
            ' Nothing.
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbNewLine & ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Keeps the info panels' widths tied to the form whenever it resizes.
    ''' </summary>
    Private Sub OnFormResize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ajustarAncho()
    End Sub

    ''' <summary>
    ''' Hides the floating finishes panel and drops the child controls it held.
    ''' </summary>
    Private Sub HideInfoPanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PanelTodosAcabados.Visible = False
        PanelAcabados.Controls.Clear()
    End Sub

    Private Sub OnPanelMouseDown(ByVal sender As System.Object, ByVal e As MouseEventArgs)
        _isMouseDown = True
    End Sub

    ''' <summary>
    ''' Ending the press clears the drag origin so the next drag records a fresh grab point; _isBusy
    ''' is also cleared here.
    ''' </summary>
    Private Sub OnPanelMouseUp(ByVal sender As System.Object, ByVal e As MouseEventArgs)
        _isMouseDown = False
        _hasDragOrigin = False
        _isBusy = False
    End Sub

    ''' <summary>
    ''' e.X and e.Y are relative to the control raising the event. The first move after a press
    ''' stores the grab point, and each later move shifts the panel by the pointer's offset from it.
    ''' Example: grab at (10,5), pointer now at (14,8), so the panel moves 4 right and 3 down, which
    ''' leaves the grab point under the pointer again.
    ''' </summary>
    Private Sub OnPanelMouseMove(ByVal sender As System.Object, ByVal e As MouseEventArgs)
        If _isMouseDown Then
            If Not _hasDragOrigin Then
                _hasDragOrigin = True
                _dragOriginX = e.X
                _dragOriginY = e.Y
            End If
            PanelTodosAcabados.Location = New Point((e.X + PanelTodosAcabados.Location.X) - _dragOriginX, (e.Y + PanelTodosAcabados.Location.Y) - _dragOriginY)
        End If
    End Sub

    ''' <summary>
    ''' Panels are matched by runtime type name, so any other control type is left as is. Each
    ''' matching panel is set 30 pixels narrower than FlowLayoutPanel1 and then redrawn; for
    ''' example, a width of 600 gives 570.
    ''' </summary>
    Public Sub ajustarAncho()
        Try
            For i As Integer = 0 To FlowLayoutPanel1.Controls.Count - 1
                Select Case FlowLayoutPanel1.Controls(i).GetType().Name
                    Case "ucPanelInfoGrupo"

                        CType(FlowLayoutPanel1.Controls(i), ucPanelInfoGrupo).Width = FlowLayoutPanel1.Width - 30
                        CType(FlowLayoutPanel1.Controls(i), ucPanelInfoGrupo).Refresh()

                    Case "ucPanelInfoElemento"

                        CType(FlowLayoutPanel1.Controls(i), ucPanelInfoElemento).Width = FlowLayoutPanel1.Width - 30
                        CType(FlowLayoutPanel1.Controls(i), ucPanelInfoElemento).Refresh()

                End Select
            Next
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbNewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' These delegate signatures match the helpers below so each helper can wrap itself for Invoke.
    ''' </summary>
    Private Delegate Sub ControlVisibleDelegate(ByVal control As System.Windows.Forms.Control, ByVal valor As Boolean)
    Private Delegate Sub FlowLayoutPanelAddRangeDelegate(ByVal flowLayoutPanel As System.Windows.Forms.FlowLayoutPanel, ByVal controles() As Object)
    Private Delegate Sub ToolStripProgressBarVisibleDelegate(ByVal control As ToolStripProgressBar, ByVal valor As Boolean)
    Private Delegate Sub FlowLayoutPanelControlsClearDelegate(ByVal control As FlowLayoutPanel)

    ''' <summary>
    ''' When called off the UI thread, Invoke runs this same method synchronously on the form's
    ''' thread. There InvokeRequired is False and the Else branch does the work. Exceptions from
    ''' either path are caught and discarded, so the caller gets no indication of failure.
    ''' </summary>
    Public Sub flowLayoutPanel_addRange(ByVal flowLayoutPanel As FlowLayoutPanel, ByVal controles() As Object)
        Try

            If Me.InvokeRequired Then
                Dim Temporal As New FlowLayoutPanelAddRangeDelegate(AddressOf flowLayoutPanel_addRange)
                Me.Invoke(Temporal, New Object() {flowLayoutPanel, controles})
            Else
                flowLayoutPanel.Controls.AddRange(controles)
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same re-invoke pattern as flowLayoutPanel_addRange to show or hide any control from
    ''' a worker thread; valor is boxed into the argument array.
    ''' </summary>
    Public Sub controlVisible(ByVal control As Control, ByVal valor As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim Temporal As New ControlVisibleDelegate(AddressOf controlVisible)
                Me.Invoke(Temporal, New Object() {control, valor})
            Else
                control.Visible = valor
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' ToolStripProgressBar is not a Control, so it needs its own helper, and marshaling still goes
    ''' through the form's Invoke.
    ''' </summary>
    Public Sub ToolStripProgressBarVisible(ByVal control As ToolStripProgressBar, ByVal valor As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim Temporal As New ToolStripProgressBarVisibleDelegate(AddressOf ToolStripProgressBarVisible)
                Me.Invoke(Temporal, New Object() {control, valor})
            Else
                control.Visible = valor
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears a flow panel on the UI thread with the same pattern; Controls.Clear removes the
    ''' children without disposing them.
    ''' </summary>
    Public Sub FlowLayoutPanelControlsClear(ByVal control As FlowLayoutPanel)
        Try
            If Me.InvokeRequired Then
                Dim Temporal As New FlowLayoutPanelControlsClearDelegate(AddressOf FlowLayoutPanelControlsClear)
                Me.Invoke(Temporal, New Object() {control})
            Else
                control.Controls.Clear()
            End If

        Catch ex As Exception
        End Try
    End Sub

End Class

End Namespace
