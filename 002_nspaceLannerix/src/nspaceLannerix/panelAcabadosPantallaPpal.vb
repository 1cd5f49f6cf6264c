' Declares the class with no fields, methods or state of its own here.
Namespace nspaceLannerix
Public Class panelAcabadosPantallaPpal

End Class
End Namespace
