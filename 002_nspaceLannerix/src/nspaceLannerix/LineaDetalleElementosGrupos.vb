' A user-control row that shows one detail line of a grouped element. It keeps the line's data in
' public string fields and shows reference, quantity, price, discount and amounts in text boxes. A
' read-only flag given to the constructor is applied when the control loads, locking the editable
' boxes and the special check box. KeyPress handlers filter what can be typed into quantity, price
' and discount. Friend getters hand the inner controls to other code.
Namespace nspaceLannerix
Public Class LineaDetalleElementosGrupos

    ''' <summary>
    ''' Only the second constructor sets this, and only the Load handler reads it, so changing it
    ''' after loading locks nothing.
    ''' </summary>
    Private solo_lectura As Boolean = False

    ''' <summary>
    ''' Every value is held as a string, and nothing here converts or checks these fields.
    ''' </summary>
    Public id, fabricante, catalogo, nombre_catalogo, ref, refDBF, res, res_original, _
        des, obs, alto, largo, fondo, origalto, origlargo, origfondo, cantidad, id_presupuesto, _
        id_pedido, id_padre, aca_pri, aca_asp, aca_comb, decoentity, tipo, especial, style, _
        precio, dto, importe_especial, importe, importe_neto, punto, medicion, sim_x, sim_z, unidad, _
        acabados, parametros, formula_medicion, precio_grupo, importe_grupo, importe_neto_grupo, _
        precio_minimo, precio_maximo, cortes, posiciones As String

    ''' <summary>
    ''' Leaves the row editable, because solo_lectura keeps its False initializer.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' The flag is stored after InitializeComponent and only takes effect when Load fires.
    ''' </summary>
    Public Sub New(ByVal p_solo_lectura As Boolean)
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        solo_lectura = p_solo_lectura

    End Sub

    Private Sub LineaDetalleElementosGrupos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The reference, point, point-amount and the two special-increment boxes are not locked
        ' here.
        If solo_lectura = True Then
            Me.chkEspecial.Enabled = False
            Me.txtLineaRes.ReadOnly = True
            Me.txtLineaCantidad.ReadOnly = True
            Me.txtLineaDto.ReadOnly = True
            Me.txtLineaPrecio.ReadOnly = True
            Me.txtLineaImporte.ReadOnly = True
            Me.txtLineaImporteNeto.ReadOnly = True
        End If
    End Sub

    Private Sub txtLineaCantidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLineaCantidad.KeyPress

        ' Accepts the digits and backspace; every other key is
        ' swallowed.
        If (e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back) Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The global gg_soloEnteros switches between integer-only entry and decimal entry using
    ''' gg_separadorDecimal.
    ''' </summary>
    Private Sub txtLineaPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLineaPrecio.KeyPress

        Try

            If (gg_soloEnteros) Then
                If (e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = ControlChars.Back) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                ' Rejects another decimal separator once the text holds one anywhere.
                If (e.KeyChar = gg_separadorDecimal And txtLineaPrecio.Text.IndexOf(gg_separadorDecimal) >= 0) Then
                    e.Handled = True
                    Exit Sub
                End If
                If (e.KeyChar >= "0"c And e.KeyChar <= "9"c Or _
                    e.KeyChar = ControlChars.Back Or _
                    e.KeyChar = gg_separadorDecimal) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            End If

        Catch ex As Exception
            ' Logs the failing method's name and the full exception, then leaves e.Handled as it
            ' was when the error occurred.
            DataLayer.DL_General.escribirFicheroLog("LineaDetalleElementosGrupos::" + ex.TargetSite.Name + "::" + ex.ToString)
        End Try

    End Sub

    Private Sub txtLineaDto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLineaDto.KeyPress

        ' The character range "+" to ":" spans + , - . / the digits and ":", so "5+2" or "10/2"
        ' can be typed but "%" cannot.
        If (e.KeyChar >= "+"c And e.KeyChar <= ":"c Or e.KeyChar = ControlChars.Back Or e.KeyChar = "+"c Or e.KeyChar = "/"c) Then
            e.Handled = False
        Else
            e.Handled = True

        End If


    End Sub

    ''' <summary>
    ''' These getters return the form's own control instances, so whatever a caller sets on them
    ''' shows in this row.
    ''' </summary>
    Friend Function GetIconPictureBox() As PictureBox
        Return PictureBox1
    End Function

    Friend Function GetSpecialCheckBox() As CheckBox
        Return chkEspecial
    End Function

    Friend Function GetLineRefBox() As TextBox
        Return txtLineaRef
    End Function

    Friend Function GetLineResBox() As TextBox
        Return txtLineaRes
    End Function

    Friend Function GetLineQuantityBox() As TextBox
        Return txtLineaCantidad
    End Function

    Friend Function GetLinePriceBox() As TextBox
        Return txtLineaPrecio
    End Function

    Friend Function GetLineDiscountBox() As TextBox
        Return txtLineaDto
    End Function

    Friend Function GetLineAmountBox() As TextBox
        Return txtLineaImporte
    End Function

    Friend Function GetLineNetAmountBox() As TextBox
        Return txtLineaImporteNeto
    End Function

    Friend Function GetLinePointBox() As TextBox
        Return txtLineaPunto
    End Function

    Friend Function GetLineAmountPointBox() As TextBox
        Return txtLineaImportePunto
    End Function

    Friend Function GetSpecialIncrementBox() As TextBox
        Return txtLineaIncrementoEspecial
    End Function

    Friend Function GetSpecialIncrementCurrencyBox() As TextBox
        Return txtLineaIncrementoEspecialMoneda
    End Function

    ' Labels the quote window's price trace writes to; no layout places them.
    Friend lbimporte As New Label
    ''' <summary>
    ''' Like lbimporte, these are created with each instance, so they start out non-Nothing.
    ''' </summary>
    Friend lbcantidad As New Label
    Friend lbPrecio As New Label
    Friend lbDescuento As New Label

End Class
End Namespace
