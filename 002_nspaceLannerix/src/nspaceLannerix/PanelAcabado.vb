' Plain data record of three public integers for an option and its position.
Namespace nspaceLannerix
Public Class PanelAcabado

    Public m_ide_opcion As Integer
    Public m_posicion_opcion As Integer
    Public m_posicion As Integer

End Class
End Namespace
