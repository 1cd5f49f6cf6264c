' A collapsible row that holds one order composition's data in public fields; clicking its picture
' toggles between a 27-pixel collapsed height and a height scaled by the number of nested
' controls.
Namespace nspaceLannerix
Public Class LineaDetalleComposicionPedidos
    Public id As String = ""
    Public id_pedido As String = ""
    Public id_presupuesto As String = ""
    Public compo As String = ""
    Public compo_dbf As String = ""
    Public numElem As Integer = 0
    Public ref As String = ""
    Public res As String = ""
    Public importe As Double = 0
    Public imagen As Image
    Public orden_linea As Integer = 0
    Public catalogo As String = ""
    Public fabricante As String = ""

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim ld As LineaDetalleGruposPedidos
        Dim expanded As Boolean = False

        Try
            ' Only a Tag of "min" counts as collapsed; any other value, including an unset Tag,
            ' takes the collapse branch.
            If PictureBox1.Tag = "min" Then
                ' Height grows to (count + 1) times itself, e.g. 27 with 3 nested rows becomes 27
                ' + 27 * 3 = 108.
                Me.Height += Me.Height * TableLayoutPanel2.Controls.Count
                PictureBox1.Image = ImageList1.Images.Item(1)
                PictureBox1.Tag = "max"
                expanded = True
            Else
                Me.Height = 27

                ' Nested rows are folded too, resetting their toggles to "up" so they reopen
                ' collapsed.
                For Each ctrl As Control In TableLayoutPanel2.Controls
                    Select Case ctrl.[GetType]().Name
                        Case "LineaDetalleGruposPedidos"
                            ld = DirectCast(ctrl, LineaDetalleGruposPedidos)
                            ld.Height = 27

                            ld.ToggleImage.Tag = "up"
                            ld.ToggleImage.Image = ImageList1.Images.Item(0)
                    End Select
                Next

                PictureBox1.Image = ImageList1.Images.Item(0)
                PictureBox1.Tag = "min"

                expanded = False
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
End Namespace
