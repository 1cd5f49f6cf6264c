' Holds one panel element's values as public fields with defaults, and the class has no logic of
' its own.
Namespace nspaceLannerix
Public Class ucPanelInfoElemento

    Public indicePanel As Integer = 0
    Public id_entidad As Integer = 0
    Public codigo As String = ""
    Public tipo As String = ""
    Public resumen As String = ""
    Public resumen_orig As String = ""
    Public descripcion As String = ""
    ''' <summary>
    ''' This is the only field left as Nothing by default, so it must be assigned before it is read.
    ''' </summary>
    Public tabla_acabados As DataTable
    Public ancho As String = ""
    Public alto As String = ""
    Public fondo As String = ""
    Public precio As Double = 0
    Public editado As Boolean = False
    Public panel_vacio As Boolean = False
End Class
End Namespace
