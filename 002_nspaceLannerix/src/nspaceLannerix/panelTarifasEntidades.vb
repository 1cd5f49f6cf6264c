Namespace nspaceLannerix
''' <summary>
''' Grid layout and styles come only from InitializeComponent.
''' </summary>
Public Class panelTarifasEntidades

    ' The names frmGestionCatalogos gives this panel's grid and title.
    Friend Function EntityGrid() As DataGridView
        Return dgEntidades
    End Function
    Friend ReadOnly Property CaptionLabel() As Label
        Get
            Return Label1
        End Get
    End Property
End Class
End Namespace
