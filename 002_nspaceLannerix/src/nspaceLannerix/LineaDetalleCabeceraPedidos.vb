Namespace nspaceLannerix
''' <summary>
''' Header line of a factory order's detail: the quote header (LineaDetalleCabecera) with the
''' order's own columns (row, unit, summary, manufacturer, observations).
''' </summary>
Public Class LineaDetalleCabeceraPedidos
    Inherits LineaDetalleCabecera

    Friend lblFila As New Label With {.Text = "Fila", .AutoSize = True}
    Friend lblCantidad As New Label With {.Text = "Cant.", .AutoSize = True}
    Friend lblUd As New Label With {.Text = "Ud.", .AutoSize = True}
    Friend lblRes As New Label With {.Text = "Resumen", .AutoSize = True}
    Friend lblFabr As New Label With {.Text = "Fabricante", .AutoSize = True}
    Friend lblObs As New Label With {.Text = "Obs.", .AutoSize = True}

    Public Sub New()
        FlowLayoutPanel1.Controls.AddRange(New Control() {lblFila, lblCantidad, lblUd, lblRes, lblFabr, lblObs})
    End Sub

    Friend ReadOnly Property DetailToolTip As ToolTip
        Get
            Return GetHints()
        End Get
    End Property

End Class
End Namespace
