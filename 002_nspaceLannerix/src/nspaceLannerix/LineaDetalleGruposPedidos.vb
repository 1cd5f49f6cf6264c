' A Windows Forms user control that shows one group line of an order, whose public string fields
' hold the line's catalogue, dimension, finish and price data as text. On load it locks its check
' boxes and text boxes when the private btachado flag is set. Clicking the toggle image expands or
' collapses the control by 26 pixels per contained element. When compo has text, the click also
' resizes an enclosing composition control. Key-press handlers limit what can be typed into the
' quantity, price and discount boxes, and the price filter follows the global integer-only flag
' and decimal separator.
Namespace nspaceLannerix
Public Class LineaDetalleGruposPedidos

    ''' <summary>
    ''' When True, the Load handler makes the line read-only; it starts False and only Load reads it
    ''' here.
    ''' </summary>
    Private btachado As Boolean = False

    Public numElem As Integer = 0 'Indica el numero de elementos que fueron contenidos en el grupo y de esta manera nos indica en cuatno aumentar o reducir el tamaño del grupo

    Public id As String = ""
    Public nombre_catalogo As String = ""
    Public codigo_fabricante As String = ""
    Public codigo_catalogo As String = ""
    Public id_catalogo As String = ""
    Public ref As String = ""
    Public refDBF As String = ""
    Public res As String = ""
    Public res_especial As String = ""
    Public res_parametrico As String = ""
    Public des As String = ""
    Public obs As String = ""
    Public alto As String = ""
    Public largo As String = ""
    Public fondo As String = ""
    Public origalto As String = ""
    Public origlargo As String = ""
    Public origfondo As String = ""
    Public cantidad As String = ""
    Public id_presupuesto As String = ""
    Public id_pedido As String = ""
    Public id_padre As String = ""
    Public aca_pri As String = ""
    Public aca_asp As String = ""
    Public aca_comb As String = ""
    Public decoentity As String = ""
    Public tipo As String = ""
    Public especial As String = ""
    Public especialAncho As Boolean = False
    Public especialAlto As Boolean = False
    Public especialFondo As Boolean = False
    Public funcion_aux As String = ""
    Public funcion_calcula As String = ""
    Public style As String = ""
    Public precio As String = ""
    Public importe_especial As String = ""
    Public dto As String = ""
    Public importe As String = ""
    Public importe_neto As String = ""
    Public punto As String = ""
    Public plus As String = ""
    Public medicion As String = ""
    Public sim_x As String = ""
    Public sim_z As String = ""
    Public unidad As String = ""
    Public acabados As String = ""
    Public parametros As String = ""
    Public formula_medicion As String = ""
    Public precio_grupo As String = ""
    Public importe_grupo As String = ""
    Public importe_neto_grupo As String = ""
    Public precio_minimo As String = ""
    Public precio_maximo As String = ""
    Public cortes As String = ""
    Public posiciones As String = ""
    Public tabla_nombre_catalogo As Boolean = True

    Public ignora_incremento_especial As Boolean = False
    Public orden_linea As Integer = 0
    ''' <summary>
    ''' A value that is non-empty after trimming makes the toggle resize the composition control
    ''' three parents up as well.
    ''' </summary>
    Public compo As String = ""

	''' <summary>
	''' Locking happens only once, at load, so setting btachado later leaves the controls as they
	''' are.
	''' </summary>
	Private Sub LineaDetalleGruposPedidos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		If btachado Then
            BorrarCheckBox.Enabled = False
            EspecialCheckBox.Enabled = False
			LineasRef.ReadOnly = True
			LineasRes.ReadOnly = True
			LineasResEspecial.ReadOnly = True
			LineaCantidad.ReadOnly = True
			LineaDto.ReadOnly = True
			LineaPrecio.ReadOnly = True
			LineaImporte.ReadOnly = True
			LineaImporteNeto.ReadOnly = True
		End If
	End Sub
	Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToggleImage.Click
        If compo.Trim.Length > 0 Then
            ' Tag "up" marks the collapsed state, shown with image 0; "down" marks the expanded
            ' state, shown with image 1.
            If ToggleImage.Tag = "up" Then
                ' For example, numElem 3 adds 78 pixels, so a 27-pixel line grows to 105, and the
                ' composition grows by the same 78.
                Me.Height += (26 * Me.numElem)
                ' The control must sit exactly three parents inside a
                ' LineaDetalleComposicionPedidos, or CType throws.
                CType(Me.Parent.Parent.Parent, LineaDetalleComposicionPedidos).Height += (26 * Me.numElem)
                ToggleImage.Image = IconImages.Images.Item(1)
                ToggleImage.Tag = "down"
            Else
                ' Collapsing sets the fixed 27-pixel height instead of subtracting, while the
                ' composition loses the same 26 per element that it gained.
                Me.Height = 27
                CType(Me.Parent.Parent.Parent, LineaDetalleComposicionPedidos).Height -= (26 * Me.numElem)
                ToggleImage.Image = IconImages.Images.Item(0)
                ToggleImage.Tag = "up"
            End If
        Else
            ' With no composition, only this control's own height changes.
            If ToggleImage.Tag = "up" Then
                Me.Height += (26 * Me.numElem)
                ToggleImage.Image = IconImages.Images.Item(1)
                ToggleImage.Tag = "down"
            Else
                Me.Height = 27
                ToggleImage.Image = IconImages.Images.Item(0)
                ToggleImage.Tag = "up"
            End If
        End If

	End Sub
	''' <summary>
	''' Accepts characters from "/" to ":" in code order, which are the ten digits plus the slash
	''' and the colon.
	''' </summary>
	Private Sub txtLineaCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LineaCantidad.KeyPress
		' Backspace is accepted too, so deleting still works.
		If (e.KeyChar >= "/" And e.KeyChar <= ":") Or e.KeyChar = ControlChars.Back Then
			e.Handled = False
		Else
			e.Handled = True
		End If
	End Sub
	Private Sub txtLineaPrecio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LineaPrecio.KeyPress
		Try
			' gg_soloEnteros is a global switch; when it is set, only digits and backspace pass,
			' with no separator at all.
			If gg_soloEnteros Then
				If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = ControlChars.Back Then
					e.Handled = False
				Else
					e.Handled = True
				End If
			Else
				' Blocks another separator once the text holds one anywhere.
				If e.KeyChar = gg_separadorDecimal And LineaPrecio.Text.IndexOf(gg_separadorDecimal) >= 0 Then
					e.Handled = True
				Else
					' gg_separadorDecimal is the global separator character, so the accepted
					' separator follows that setting.
					If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = ControlChars.Back Or e.KeyChar = gg_separadorDecimal Then
						e.Handled = False
					Else
						e.Handled = True
					End If
				End If
			End If
		Catch ex As Exception
			' Any exception is logged with the failing method's name and full text instead of
			' being raised, and e.Handled keeps whatever value it already had.
			DataLayer.DL_General.escribirFicheroLog("LineaDetalleGruposPedidos.vb." & ex.TargetSite.Name & ControlChars.Cr & ex.ToString)
		End Try
	End Sub
	Private Sub txtLineaDto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LineaDto.KeyPress
		' The range "+" to ":" covers the digits plus the plus, comma, minus, period, slash and
		' colon; Chr(43) and Chr(47) are plus and slash, which already fall inside it.
		If (e.KeyChar >= "+" And e.KeyChar <= ":") Or e.KeyChar = ControlChars.Back Or e.KeyChar = Chr(43) Or e.KeyChar = Chr(47) Then
			e.Handled = False
		Else
			e.Handled = True
		End If
	End Sub


End Class
End Namespace
