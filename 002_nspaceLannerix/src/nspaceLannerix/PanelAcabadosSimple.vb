Namespace nspaceLannerix
''' <summary>
''' Swatch with one finish label; whole control shows a hand cursor.
''' </summary>
Public Class PanelAcabadosSimple
    Public ide, posicion As Integer

End Class
End Namespace
