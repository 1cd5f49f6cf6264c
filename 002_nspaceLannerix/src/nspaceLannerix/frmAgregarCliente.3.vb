Namespace nspaceLannerix
Partial Public Class frmAgregarCliente
    Inherits System.Windows.Forms.Form

End Class
End Namespace
