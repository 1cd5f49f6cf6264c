' Mutable data record with public fields and no methods: integer ids, indexes and positions, text
' reference and result fields, a count, several display flags, an image and a Hashtable. Only
' fields with initialisers start set: m_mostrar is True, the other flags False, the style and
' background "Ninguno", and m_cantidad 0. m_imagen_parte and m_partes_agrupadas start as Nothing,
' so callers must create or check them before use.
Namespace nspaceLannerix
Public Class PanelAcabadoSel

    Public m_id_linea_detalle_acabado As Integer
    Public m_indice As Integer
    Public m_posicion As Integer
    Public m_ide_acabado As Integer
    Public m_ide_opcion As Integer
    Public m_tipo_acabado As String
    Public m_posicion_opcion As Integer
    Public m_ide_enidad As Integer
    Public m_ref As String
    Public m_ref_aux As String
    Public m_res As String
    Public m_res_orig As String
    Public m_cantidad As Integer = 0
    Public m_mostrar As Boolean = True
    Public m_acabado_style As String = "Ninguno"
    Public m_imagen_parte As Image = Nothing
    ''' <summary>
    ''' Width, height and price are kept as strings, each starting at "0".
    ''' </summary>
    Public m_ancho As String = "0"
    Public m_alto As String = "0"
    Public m_fondo As String = "Ninguno"
    Public m_indice_mueble As Integer
    Public m_partes_agrupadas As Hashtable
    Public m_oculto_un_solo_acabado As Boolean = False
    Public m_atributo_oculto As Boolean = False
    Public m_parte_no_muestra As Boolean = False
    Public m_no_pasa_presupuesto As Boolean = False
    Public m_oculto_condicionado As Boolean = False
    Public m_precio As String = "0"

End Class
End Namespace
