Namespace nspaceLannerix
Public Class frmMostrarFuncionError

    Private Sub frmMostrarFuncionError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Replaces the designer's hard-coded "Salir" tooltip every time the form loads.
        Me.TipProvider.SetToolTip(Me.btnSalir, DataLayer.DL_General.traducir("Salir"))
    End Sub

End Class
End Namespace
