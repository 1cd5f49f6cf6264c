' Plain data record of ids, indexes, positions, reference and result strings, and display flags,
' with no methods; m_mostrar starts True, m_primero_oculto False and m_acabado_style "Ninguno".
Namespace nspaceLannerix
Public Class panelAcabadoEntidad

    Public m_id_linea_detalle_acabado As Integer
    Public m_indice As Integer
    Public m_posicion As Integer
    Public m_ide_acabado As Integer
    Public m_ide_opcion As Integer
    Public m_tipo_acabado As String
    Public m_posicion_opcion As Integer
    Public m_ide_enidad As Integer
    Public m_ref As String
    Public m_res As String
    Public m_mostrar As Boolean = True
    Public m_primero_oculto As Boolean = False
    Public m_acabado_style As String = "Ninguno"

End Class
End Namespace
