' Declares a class in this namespace that defines no members of its own.
Namespace nspaceLannerix
Public Class LineaCabeceraEntregaCuenta

End Class
End Namespace
