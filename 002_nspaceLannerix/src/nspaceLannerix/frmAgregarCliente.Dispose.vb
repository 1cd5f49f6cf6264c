' Frees the form's component container only on explicit disposal, then runs the base Form cleanup.
Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Skipped during finalization, when managed objects may already be collected.
        If disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
