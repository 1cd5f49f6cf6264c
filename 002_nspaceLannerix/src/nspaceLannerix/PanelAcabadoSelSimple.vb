' Hands the panel's lblAcabado, lblParte and PictureBox1 controls to callers in the same assembly,
' and holds two public integers, ide and posicion, that this class never reads.
Namespace nspaceLannerix
Public Class PanelAcabadoSelSimple

    Public ide, posicion As Integer
    ' The accessors frmCatalogosSimple reaches this panel's controls through.
    Friend Function GetAcabadoLabel() As Label
        Return lblAcabado
    End Function
    Friend Function GetParteLabel() As Label
        Return lblParte
    End Function
    Friend Function GetPictureBox1() As PictureBox
        Return PictureBox1
    End Function
End Class
End Namespace
