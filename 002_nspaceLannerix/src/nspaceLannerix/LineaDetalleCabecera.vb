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

    ''' <summary>
    ''' Returns the label object itself rather than a copy, so a caller that sets its Text or other
    ''' properties changes the control shown by this instance directly.
    ''' </summary>
    Friend Function GetReferenceLabel() As Label
        Return lblRef
    End Function

    Friend Function GetQuantityLabel() As Label
        Return lblCant
    End Function

    Friend Function GetSpecialLabel() As Label
        Return lblEsp
    End Function

    Friend Function GetPriceLabel() As Label
        Return lblPrecio
    End Function

    Friend Function GetDiscountLabel() As Label
        Return lbldto
    End Function

    Friend Function GetAmountLabel() As Label
        Return lblImporte
    End Function

    ''' <summary>
    ''' Every getter here simply returns its field with no checks, so whatever that field holds at
    ''' call time is what the caller receives.
    ''' </summary>
    Friend Function GetNetAmountLabel() As Label
        Return lblImporteNeto
    End Function

    Friend Function GetPointLabel() As Label
        Return lblPunto
    End Function

    Friend Function GetSpecialAmountLabel() As Label
        Return lblImporteEsp
    End Function

    ''' <summary>
    ''' These getters are Friend, so only code in the same assembly can reach the controls through
    ''' them.
    ''' </summary>
    Friend Function GetSpecialPriceAmountLabel() As Label
        Return lblImporteEspPrecio
    End Function

    Friend Function GetSummaryLabel() As Label
        Return lblResumen
    End Function

    Friend Function GetSummaryParamLabel() As Label
        Return lblResumenParam
    End Function

    Friend Function GetSummarySpecialLabel() As Label
        Return lblResumenEsp
    End Function

    ''' <summary>
    ''' Returns the ToolTip1 field itself, so hints set through it by one caller are seen by any
    ''' other caller of this getter.
    ''' </summary>
    Friend Function GetHints() As ToolTip
        Return ToolTip1
    End Function

End Class
#End Region
End Namespace
