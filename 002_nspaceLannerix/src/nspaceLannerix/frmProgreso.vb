' When the form loads, it passes itself to traducir from DL_General.
Imports DataLayer.DL_General

Namespace nspaceLannerix
Public Class frmProgreso
    Private Sub frmProgreso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        traducir(Me)
    End Sub
End Class
End Namespace
