Namespace nspaceLannerix
''' <summary>
''' Grid layout and styles come only from InitializeComponent.
''' </summary>
Public Class panelTarifasEntidades

End Class
End Namespace
