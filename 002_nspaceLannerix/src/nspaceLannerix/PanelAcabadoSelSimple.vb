Namespace nspaceLannerix
''' <summary>
''' Swatch picture with bold part label and finish label beside it.
''' </summary>
Public Class PanelAcabadoSelSimple

    ''' <summary>
    ''' Public fields, not properties, so the designer grid never lists them.
    ''' </summary>
    Public ide, posicion As Integer
End Class
End Namespace
