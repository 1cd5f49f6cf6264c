' Holds one panel's index, id and text fields; each text field starts as its own name and each
' number as zero.
Namespace nspaceLannerix
Public Class PanelInfo
    Public indicePanel As Integer = 0
    Public id As Integer = 0
    Public codigo As String = "codigo"
    Public tipo As String = "tipo"
    Public resumen As String = "resumen"
    Public descripcion As String = "descripcion"

End Class
End Namespace
