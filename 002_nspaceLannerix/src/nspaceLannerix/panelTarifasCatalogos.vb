Namespace nspaceLannerix
''' <summary>
''' Has no code of its own; its members come from the designer file.
''' </summary>
Public Class panelTarifasCatalogos

    ' The names frmGestionCatalogos gives this panel's grid and title.
    Friend ReadOnly Property CatalogGrid() As DataGridView
        Get
            Return dgCatalogos
        End Get
    End Property
    Friend ReadOnly Property CaptionLabel() As Label
        Get
            Return Label1
        End Get
    End Property
End Class
End Namespace
