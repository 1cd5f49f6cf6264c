Namespace nspaceLannerix
''' <summary>
''' Swatch with one finish label; whole control shows a hand cursor.
''' </summary>
Public Class PanelAcabadosSimple
    Public ide, posicion As Integer

    ' The accessors frmCatalogosSimple reaches this panel's controls through.
    Friend Function GetTextoAcabadoLabel() As Label
        Return lblTextoAcabado
    End Function
    Friend Function GetPictureBox1() As PictureBox
        Return PictureBox1
    End Function
End Class
End Namespace
