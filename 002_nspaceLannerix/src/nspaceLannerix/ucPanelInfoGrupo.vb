' Holds public fields: strings start empty, numbers zero, flags False; with no methods, any
' agreement between fields rests on the code assigning them.
Namespace nspaceLannerix
Public Class ucPanelInfoGrupo
    Public indicePanel As Integer = 0
    Public id_entidad As Integer = 0
    Public codigo As String = ""
    Public codigo_orig As String = ""
    Public tipo As String = ""
    Public resumen As String = ""
    Public resumen_orig As String = ""
    Public descripcion As String = ""
    ''' <summary>
    ''' Both tables start as Nothing, so callers must check before use.
    ''' </summary>
    Public tabla_partes As DataTable
    Public tabla_partes_final As DataTable
    Public ancho As String = ""
    Public alto As String = ""
    Public fondo As String = ""
    Public precio As Double = 0
    Public editado As Boolean = False
    Public imagen_entidad As Image = Nothing
    Public panel_vacio As Boolean = False
    Public despiece_cargado As Boolean = False
    Public tabla_despiece As DataTable = Nothing
    Public compo As Boolean = False
    ''' <summary>
    ''' Unlike the other strings, ref_compo starts as Nothing, not empty.
    ''' </summary>
    Public ref_compo As String
    ''' <summary>
    ''' These lists are Nothing until assigned and hold untyped Object elements.
    ''' </summary>
    Public grup_compo As ArrayList
    Public precios_grup_compo As ArrayList
    Public elem_compo As ArrayList
    Public precios_elem_compo As ArrayList
    Public medidas_elem_compo As ArrayList
    Public medidas_grup_compo As ArrayList
    Public parametrico As Boolean = False
End Class
End Namespace
