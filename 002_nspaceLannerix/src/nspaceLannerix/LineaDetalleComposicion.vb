' Holds one composition line's fields (ids, reference, amount, image, catalogue, maker) and lets a
' click on its icon toggle the row between a collapsed 27-pixel height and an expanded height that
' grows with the number of child controls.
Namespace nspaceLannerix
Public Class LineaDetalleComposicion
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

    ''' <summary>
    ''' The icon's Tag is the state flag, so each click takes the opposite branch; any exception is
    ''' caught and ignored.
    ''' </summary>
    Private Sub Despliegue(sender As Object, e As EventArgs) Handles PictureBox12.Click
        Try
            Dim expandido As Boolean = False
            ' Growth adds one current height per child control: a 27-pixel row with 3 children
            ' becomes 27 + 27*3 = 108.
            If PictureBox12.Tag = "EXPANDIR" Then
                'EXPAND
                Me.Height = Me.Height + (Me.Height * (Me.TableLayoutPanel22.Controls.Count))

                PictureBox12.Image = ImageList12.Images(1)
                PictureBox12.Tag = "CONTRAER"
                expandido = True

            Else
                'Resize
                Me.Height = 27

                ''1º-Primero cerramos las columnas de relación de productos
                For Each item As Control In TableLayoutPanel22.Controls
                    ' Collapsing also resets each nested LineaDetalleGrupos row to 27 pixels with
                    ' the collapsed icon and a "none" Tag; other control types are left unchanged.
                    Select Case item.GetType.Name
                        Case "LineaDetalleGrupos"

                            CType(item, LineaDetalleGrupos).Height = 27
                            CType(item, LineaDetalleGrupos).GetPictureBox1.Tag = "none"
                            CType(item, LineaDetalleGrupos).GetPictureBox1.Image = ImageList12.Images(0)


                    End Select

                Next

                ' Images(0) shows the collapsed state and Images(1) the expanded one.
                PictureBox12.Image = ImageList12.Images(0)
                PictureBox12.Tag = "EXPANDIR"
                expandido = False

            End If
        Catch ex As Exception

        End Try



    End Sub
End Class
End Namespace
