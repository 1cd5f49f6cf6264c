Namespace nspaceLannerix
''' <summary>
''' Shown while the LanneRix database is compacted at the start (DL_General.compactarBBDD_Lannerix_Inicio),
''' which blocks the program meanwhile. Its text is not given: a blank placeholder window.
''' </summary>
Public Class frmCompactarDls
    Inherits System.Windows.Forms.Form
End Class
End Namespace
