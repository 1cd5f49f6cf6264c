Namespace AppGlobals

' The store's fields typed by the quote window's line controls; they come into the build with those
' controls (LineaDetalleElementos, LineaDetalleGrupos, LineaDetalleComposicion).
Partial Public Class AppData
    Public Shared gg_ldElementos As Global.nspaceLannerix.LineaDetalleElementos
    Public Shared gg_ldGrupos As Global.nspaceLannerix.LineaDetalleGrupos
    Public Shared gg_ldCompo As Global.nspaceLannerix.LineaDetalleComposicion
End Class

End Namespace
