' Validates keystrokes for a detail line of an order element group and can lock that line's
' editable fields when the form loads. The Load handler reads a private read-only flag and
' disables the special checkbox and text boxes if it is set. Three KeyPress handlers each filter
' one box: quantity takes whole numbers, price takes whole or decimal numbers depending on global
' settings, and discount takes a small set of numeric and sign characters. The public string
' fields and the picture box accessor are there for other code in the program.
Namespace nspaceLannerix
Public Class LineaDetalleElementosGruposPedidos

    ''' <summary>
    ''' Read only by the Load handler, so the lock takes effect only if the flag is already True
    ''' when the form loads; changing it later does not relock or unlock the controls.
    ''' </summary>
    Private solo_lectura As Boolean = False

    ''' <summary>
    ''' Each of these public fields starts out holding a string equal to its own name.
    ''' </summary>
    Public id As String = "id"
    Public fabricante As String = "fabricante"
    Public catalogo As String = "catalogo"
    Public nombre_catalogo As String = "nombre_catalogo"
    Public ref As String = "ref"
    Public refDBF As String = "refDBF"
    Public res As String = "res"
    Public des As String = "des"
    Public obs As String = "obs"
    Public alto As String = "alto"
    Public largo As String = "largo"
    Public fondo As String = "fondo"
    Public origalto As String = "origalto"
    Public origlargo As String = "origlargo"
    Public origfondo As String = "origfondo"
    Public cantidad As String = "cantidad"
    Public id_presupuesto As String = "id_presupuesto"
    Public id_pedido As String = "id_pedido"
    Public id_padre As String = "id_padre"
    Public aca_pri As String = "aca_pri"
    Public aca_asp As String = "aca_asp"
    Public aca_comb As String = "aca_comb"
    Public decoentity As String = "decoentity"
    Public tipo As String = "tipo"
    Public especial As String = "especial"
    Public style As String = "style"
    Public precio As String = "precio"
    Public dto As String = "dto"
    Public importe_especial As String = "importe_especial"
    Public importe As String = "importe"
    Public importe_neto As String = "importe_neto"
    Public punto As String = "punto"
    Public medicion As String = "medicion"
    Public sim_x As String = "sim_x"
    Public sim_z As String = "sim_z"
    Public unidad As String = "unidad"
    Public acabados As String = "acabados"
    Public parametros As String = "parametros"
    Public formula_medicion As String = "formula_medicion"
    Public precio_grupo As String = "precio_grupo"
    Public importe_grupo As String = "importe_grupo"
    Public importe_neto_grupo As String = "importe_neto_grupo"
    Public precio_minimo As String = "precio_minimo"
    Public precio_maximo As String = "precio_maximo"
    Public cortes As String = "cortes"
    Public posiciones As String = "posiciones"

    Private Sub LineaDetalleElementosGruposPedidos_Load(sender As Object, e As EventArgs) Handles Me.Load
        If solo_lectura = True Then
            Me.ChkEspecial.Enabled = False
            Me.TxtLineaRes.ReadOnly = True
            Me.TxtLineaCantidad.ReadOnly = True
            Me.TxtLineaDto.ReadOnly = True
            Me.TxtLineaPrecio.ReadOnly = True
            Me.TxtLineaImporte.ReadOnly = True
            Me.TxtLineaImporteNeto.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Only digits from "0" to "9" and Backspace get through. Text pasted in does not pass
    ''' through KeyPress.
    ''' </summary>
    Private Sub onlyENTERO(sender As Object, e As KeyPressEventArgs) Handles TxtLineaCantidad.KeyPress
        If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filters price keystrokes using the global settings: digits and Backspace only when whole
    ''' numbers are enforced, otherwise also one decimal separator.
    ''' </summary>
    Private Sub soloDECIMAL(ByVal sender As System.Object, ByVal e As KeyPressEventArgs) Handles TxtLineaPrecio.KeyPress
        Try
            If AppGlobals.AppData.gg_soloEnteros = True Then
                If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                ' The separator is rejected if it already appears anywhere in the text. For
                ' example, with "," as separator, typing "," into "12,5" is blocked, even if the
                ' selected text contains the existing comma.
                If e.KeyChar = AppGlobals.AppData.gg_separadorDecimal And TxtLineaPrecio.Text.IndexOf(AppGlobals.AppData.gg_separadorDecimal) >= 0 Then
                    e.Handled = True
                Else
                    If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = ControlChars.Back Or e.KeyChar = AppGlobals.AppData.gg_separadorDecimal Then
                        e.Handled = False
                    Else
                        e.Handled = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' A failure is written to the log with this method and file name, and the key is not
            ' blocked explicitly.
            DataLayer.DL_General.escribirFicheroLog("soloDECIMAL - LineaDetalleElementosGruposPedidos.vb - " & ex.TargetSite.Name & " -> " & ex.ToString)
        End Try
    End Sub

    Private Sub garantia_soloNumeros(ByVal sender As System.Object, ByVal e As KeyPressEventArgs) Handles TxtLineaDto.KeyPress
        ' Accepts characters from "+" through ":" in code order ("+", ",", "-", ".", "/", the
        ' digits and ":") plus Backspace. For example, "5" (code 53) passes and "%" (code 37) is
        ' blocked.
        If ((e.KeyChar < "+"c Or e.KeyChar > ":"c) And e.KeyChar <> ControlChars.Back) And e.KeyChar <> "+"c And e.KeyChar <> "/"c Then
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the form's PictureBox1 so other code in the same assembly can reach it.
    ''' </summary>
    Friend Function compo_id() As PictureBox
        Return PictureBox1
    End Function

End Class
End Namespace
