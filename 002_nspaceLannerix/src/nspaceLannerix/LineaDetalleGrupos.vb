' Displays and edits one detail line of a group, keeping its catalogue, measure, finish and price
' values in public fields that outside code fills and reads. On load it locks the editing controls
' when the line is read-only or when the global amount restriction is on. Clicking the picture
' switches the line between a single collapsed row and an expanded height sized by numElem,
' resizes the enclosing composition when compo is set, and stores the new visible state in
' decocomponentes. Keystroke filters limit the numeric fields, and leave handlers replace empty or
' non-numeric entries, zero the matching members and pass the line to the Lannerix window's
' SaveLineChanges.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports nspaceLannerix.AppGlobals.AppData
Imports DataLayer.DL_General

Namespace nspaceLannerix
Public Class LineaDetalleGrupos
    ''' <summary>
    ''' Set only through the Boolean constructor and read in the Load handler, so it takes effect
    ''' only if given before the control is first shown.
    ''' </summary>
    Dim solo_lectura As Boolean = False

    'Atributos
    Public numElem As Integer = 0
    ''' <summary>
    ''' Must hold a whole number, because the expand and collapse handler converts it with CLng for
    ''' the UPDATE.
    ''' </summary>
    Public id As String = ""
    Public nombre_catalogo As String = ""
    Public codigo_fabricante As String = ""
    Public codigo_catalogo As String = ""
    Public id_catalogo As String = ""
    Public ref As String = ""
    Public refDBF As String = ""
    Public res As String = ""
    Public res_original As String = ""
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
    ''' <summary>
    ''' Price and the two amounts are Doubles, while most other values, including the measures and
    ''' the discount, are kept as text.
    ''' </summary>
    Public precio As Double
    Public importe_punto As String = ""
    Public importe_especial As Double
    Public incremento_especial_moneda As Double
    Public dto As String = ""
    Public importe As Double
    Public importe_neto As Double
    Public punto As Double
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
    Public aplicar_tarifas As Boolean = True
    ''' <summary>
    ''' A non-blank value means the line sits inside a composition, and the expand and collapse
    ''' handler then resizes that composition too.
    ''' </summary>
    Public compo As String = ""
    Public orden_linea As Integer = 0

    'Controles
    Public frm_lannerix

    'Constructores
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Passing True makes Load lock the delete and special checkboxes and the reference,
    ''' description, quantity, discount, price and amount fields.
    ''' </summary>
    Public Sub New(ByVal p_solo_lectura As Boolean)
        InitializeComponent()
        Me.solo_lectura = p_solo_lectura
    End Sub

    Private Sub LineaDetalleGrupos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ToolTip1.SetToolTip(btnNoActualizar, traducir("Volver a calcular precio ejecutando la fórmula de la ref."))

        ' The two blocks are independent and both can apply; the amount restriction leaves the
        ' reference, descriptions and delete checkbox editable.
        If Me.solo_lectura Then
            chkBorrar.Enabled = False
            chkEspecial.Enabled = False
            txtLineaRef.ReadOnly = True
            txtLineaRes.ReadOnly = True
            txtLineaResEspecial.ReadOnly = True
            txtLineaCantidad.ReadOnly = True
            txtLineaDto.ReadOnly = True
            txtLineaPrecio.ReadOnly = True
            txtLineaImporte.ReadOnly = True
            txtLineaImporteNeto.ReadOnly = True
        End If

        If gg_restriccion_modificar_importes Then
            chkEspecial.Enabled = False
            txtLineaCantidad.ReadOnly = True
            txtLineaDto.ReadOnly = True
            txtLineaPrecio.ReadOnly = True
            txtLineaImporte.ReadOnly = True
            txtLineaImporteNeto.ReadOnly = True
        End If

    End Sub

    ''' <summary>
    ''' Uses the picture's Tag, "none" or "block", as the collapsed or expanded state, and swaps the
    ''' image to match.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox1.Click

        Dim cmd As OleDbCommand
        Dim bVisible As Boolean = False

        Try
            ' Inside a composition, the ancestor three Parent levels up is treated as a
            ' LineaDetalleComposicion and grown or shrunk by the same amount so the rows around it
            ' keep their places.
            If compo.Trim.Length > 0 Then

                Dim grupo As LineaDetalleComposicion

                If PictureBox1.Tag = "none" Then

                    ' With numElem 3 the line and the composition each grow by 72; collapsing
                    ' later takes 72 back from the composition.
                    Me.Height += 24 * numElem
                    grupo = Me.Parent.Parent.Parent
                    grupo.Height += 24 * numElem
                    PictureBox1.Image = ImageList1.Images(1)
                    PictureBox1.Tag = "block"
                    bVisible = True
                Else
                    ' Collapsing resets the line to the fixed 27-pixel row instead of subtracting,
                    ' so it returns to one row however far it grew.
                    Me.Height = 27
                    grupo = Me.Parent.Parent.Parent
                    grupo.Height -= 24 * numElem
                    PictureBox1.Image = ImageList1.Images(0)
                    PictureBox1.Tag = "none"
                    bVisible = False
                End If
            Else
                If PictureBox1.Tag = "none" Then
                    ' Outside a composition, with numElem 3 the line grows by 23 * 3 + 2 = 71,
                    ' from 27 to 98.
                    Me.Height += 23 * numElem + 2
                    PictureBox1.Image = ImageList1.Images(1)
                    PictureBox1.Tag = "block"
                    bVisible = True
                Else
                    Me.Height = 27
                    PictureBox1.Image = ImageList1.Images(0)
                    PictureBox1.Tag = "none"
                    bVisible = False
                End If
            End If

            ' Runs after the layout change, so if id is blank or not a number, CLng throws into
            ' the empty Catch and the new visible state is not stored while the display has
            ' already changed.
            cmd = gg_cnLanneRix.CreateCommand
            cmd.CommandText = "UPDATE decocomponentes SET visible=? WHERE id=?"
            cmd.Parameters.AddWithValue("@visible", bVisible)
            cmd.Parameters.AddWithValue("@id", CLng(Me.id))
            cmd.ExecuteNonQuery()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtLineaCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLineaCantidad.KeyPress
        ' Codes 48 to 57 are the digits and 8 is backspace, so quantity takes only whole numbers
        ' with no separator or sign.
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 8
                e.Handled = False
                Exit Select
            Case Else
                e.Handled = True
                Exit Select
        End Select
    End Sub
    Private Sub txtLineaDto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLineaDto.KeyPress
        Select Case e.KeyChar
            ' Discount allows digits, backspace, comma and period, so either decimal separator can
            ' be typed.
            Case Microsoft.VisualBasic.ChrW(48) To Microsoft.VisualBasic.ChrW(57), ControlChars.Back, ","c, "."c
                e.Handled = False
                Exit Select
            Case Else
                e.Handled = True
                Exit Select
        End Select
    End Sub
    Private Sub txtLineaIncrementoEspecial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLineaIncrementoEspecial.KeyPress
        Select Case e.KeyChar
            ' Unlike discount and price, the percentage increment also accepts a minus sign, so a
            ' negative increment can be typed.
            Case Microsoft.VisualBasic.ChrW(48) To Microsoft.VisualBasic.ChrW(57), ControlChars.Back, ","c, "."c, "-"c
                e.Handled = False
                Exit Select
            Case Else
                e.Handled = True
                Exit Select
        End Select
    End Sub
    Private Sub txtLineaIncrementoEspecialMoneda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLineaIncrementoEspecialMoneda.KeyPress
        Select Case e.KeyChar
            ' Same character set as the percentage increment, minus included.
            Case Microsoft.VisualBasic.ChrW(48) To Microsoft.VisualBasic.ChrW(57), ControlChars.Back, ","c, "."c, "-"c
                e.Handled = False
                Exit Select
            Case Else
                e.Handled = True
                Exit Select
        End Select
    End Sub
    Private Sub txtLineaImportePunto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLineaImportePunto.KeyPress
        Select Case e.KeyChar
            Case Microsoft.VisualBasic.ChrW(48) To Microsoft.VisualBasic.ChrW(57), ControlChars.Back, ","c, "."c
                e.Handled = False
                Exit Select
            Case Else
                e.Handled = True
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' The filter acts on typed characters only; the leave handlers deal with whatever value ends
    ''' up in the field.
    ''' </summary>
    Private Sub txtLineaPrecio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLineaPrecio.KeyPress
        Select Case e.KeyChar
            Case Microsoft.VisualBasic.ChrW(48) To Microsoft.VisualBasic.ChrW(57), ControlChars.Back, ","c, "."c
                e.Handled = False
                Exit Select
            Case Else
                e.Handled = True
                Exit Select
        End Select
    End Sub

    Private Sub txtLineaDto_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLineaDto.Leave
        ' An emptied discount gets the global unchanged marker instead of a number, and no save is
        ' made here.
        If txtLineaDto.Text.Trim.Length = 0 Then
            txtLineaDto.Text = gg_no_cambiado
        End If
    End Sub
    Private Sub txtLineaPrecio_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLineaPrecio.Leave
        If txtLineaPrecio.Text.Trim.Length = 0 Then
            txtLineaPrecio.Text = 0
            txtLineaImporte.Text = 0
            txtLineaImporteNeto.Text = 0

            precio = 0
            importe = 0
            importe_neto = 0

            ' frm_lannerix must be a Lannerix.Lannerix by now, or this cast throws. An emptied
            ' price zeroes the price and both amounts in the fields and members before saving, so
            ' the totals match.
            CType(frm_lannerix, Lannerix.Lannerix).SaveLineChanges(gg_ldGrupos, True, False, False, False, False)
        ElseIf txtLineaIncrementoEspecial.Text.Trim.Length = 1 And txtLineaIncrementoEspecial.Text.Trim = gg_txt_editar Then
            txtLineaIncrementoEspecial.Text = "0"
        End If
    End Sub
    Private Sub txtLineaIncrementoEspecial_Leave(sender As Object, e As System.EventArgs) Handles txtLineaIncrementoEspecial.Leave
        ' A numeric value is kept unless it is the one-character recalculate marker, which becomes
        ' 0; only a non-numeric entry clears both increment fields and saves.
        If IsNumeric(txtLineaIncrementoEspecial.Text) Then
            If txtLineaIncrementoEspecial.Text.Trim.Length = 1 And txtLineaIncrementoEspecial.Text.Trim = gg_txt_recalcula Then
                txtLineaIncrementoEspecial.Text = "0"
            End If
        Else
            ' The currency field is reset to the unchanged marker and the percentage to 0, and
            ' both members are zeroed so the saved line carries no special increment.
            txtLineaIncrementoEspecialMoneda.Text = gg_no_cambiado
            txtLineaIncrementoEspecial.Text = "0"
            importe_especial = 0
            incremento_especial_moneda = 0

            ' Called with the same flags as the other increment and point handlers, which differ
            ' from the price save only in the third argument.
            CType(frm_lannerix, Lannerix.Lannerix).SaveLineChanges(gg_ldGrupos, True, False, True, False, False)
        End If
    End Sub
    Private Sub txtLineaIncrementoEspecialMoneda_Leave(sender As System.Object, e As System.EventArgs) Handles txtLineaIncrementoEspecialMoneda.Leave
        ' A non-numeric currency increment puts the recalculate marker in the percentage field
        ' instead of 0, and zeroes both stored increments before saving.
        If IsNumeric(txtLineaIncrementoEspecialMoneda.Text) = False Then

            txtLineaIncrementoEspecialMoneda.Text = "<no cambiado>"
            txtLineaIncrementoEspecial.Text = gg_txt_recalcula
            importe_especial = 0
            incremento_especial_moneda = 0
            CType(frm_lannerix, Lannerix.Lannerix).SaveLineChanges(gg_ldGrupos, True, False, True, False, False)
        End If
    End Sub
    Private Sub txtLineaImportePunto_Leave(sender As System.Object, e As System.EventArgs) Handles txtLineaImportePunto.Leave
        ' importe_punto is stored as text, so it is reset to the string "0" alongside the field
        ' before saving.
        If IsNumeric(txtLineaImportePunto.Text) = False Then
            txtLineaImportePunto.Text = "0"
            importe_punto = "0"
            CType(frm_lannerix, Lannerix.Lannerix).SaveLineChanges(gg_ldGrupos, True, False, True, False, False)
        End If
    End Sub

    ''' <summary>
    ''' These Friend getters hand the designer's private controls to other code in the assembly,
    ''' which can read and change them directly.
    ''' </summary>
    Friend Function GetTableLayoutPanel2() As TableLayoutPanel
        Return TableLayoutPanel2
    End Function

    Friend Function GetPictureBox1() As PictureBox
        Return PictureBox1
    End Function

    Friend Function GetBorrarCheckBox() As CheckBox
        Return chkBorrar
    End Function

    Friend Function GetEspecialCheckBox() As CheckBox
        Return chkEspecial
    End Function

    Friend Function GetLineaDtoTextBox() As TextBox
        Return txtLineaDto
    End Function

    Friend Function GetLineaPrecioTextBox() As TextBox
        Return txtLineaPrecio
    End Function

    Friend Function GetLineaImportePuntoTextBox() As TextBox
        Return txtLineaImportePunto
    End Function

    Friend Function GetLineaResEspecialTextBox() As TextBox
        Return txtLineaResEspecial
    End Function

    Friend Function GetLineaIncrementoEspecialTextBox() As TextBox
        Return txtLineaIncrementoEspecial
    End Function

    Friend Function GetLineaIncrementoEspecialMonedaTextBox() As TextBox
        Return txtLineaIncrementoEspecialMoneda
    End Function

    Friend Function GetLineaImporteTextBox() As TextBox
        Return txtLineaImporte
    End Function

    Friend Function GetLineaImporteNetoTextBox() As TextBox
        Return txtLineaImporteNeto
    End Function

    Friend Function GetNoActualizarButton() As Button
        Return btnNoActualizar
    End Function

    Friend Function GetToolTip1() As ToolTip
        Return ToolTip1
    End Function

    Friend Function GetLineaRefTextBox() As TextBox
        Return txtLineaRef
    End Function

    Friend Function GetLineaResTextBox() As TextBox
        Return txtLineaRes
    End Function

    Friend Function GetLineaResParamTextBox() As TextBox
        Return txtLineaResParam
    End Function

    Friend Function GetLineaCantidadTextBox() As TextBox
        Return txtLineaCantidad
    End Function

    Friend Function GetLineaPuntoTextBox() As TextBox
        Return txtLineaPunto
    End Function

    ''' <summary>
    ''' Returns the same checkbox as GetBorrarCheckBox, as a property.
    ''' </summary>
    Friend ReadOnly Property BorrarCheckBox As CheckBox
        Get
            Return chkBorrar
        End Get
    End Property

    ' Labels the quote window's price trace writes to; no layout places them.
    Friend lbcantidad As New Label
    Friend lbPunto As New Label
    Friend lbPrecio As New Label
    Friend lbDescuento As New Label

End Class
End Namespace
