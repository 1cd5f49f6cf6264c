Namespace nspaceLannerix
#Region "Clases auxiliares"
Partial Public Class LineaDetalleCabecera

    ''' <summary>
    ''' Labels stay Nothing until InitializeComponent runs, so change captions after it.
    ''' </summary>
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

End Class
#End Region
End Namespace
