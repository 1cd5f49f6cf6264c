Namespace nspaceLannerix
''' <summary>
''' Has no code of its own; its members come from the designer file.
''' </summary>
Public Class panelTarifasCatalogos

End Class
End Namespace
