Namespace nspaceLannerix
Public Class ucPanelInfoCarpetas
    Public indicePanel As Integer = 0 'Nos sirve para saber que control está siendo seleccionado

    'Valores que obtenemos mediante la consulta en el sistema
    Public id As Integer = 0
    ''' <summary>
    ''' These placeholder texts remain until the query assigns real values.
    ''' </summary>
    Public codigo As String = "Code"
    Public tipo As String = "Type"
    Public resumen As String = "Summary"
    Public descripcion As String = "Description"


End Class
End Namespace
