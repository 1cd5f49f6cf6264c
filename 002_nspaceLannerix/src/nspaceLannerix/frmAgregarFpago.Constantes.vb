Namespace nspaceLannerix
''' <summary>
''' The table, column, filter and parameter names frmAgregarFpago uses and no file declares. The
''' payment methods live in FPago (idFPago, nombreFP: the translated name shown, FPago: the name).
''' </summary>
Partial Public Class frmAgregarFpago
    Private Const g_texto_sin_seleccion As String = ""
    Private Const mensajeTitle As String = "Lannerix - Formas de pago"
    Private Const tFPago As String = "FPago"
    Private Const tClientesFPago As String = "ClientesFPago"
    Private Const qSelectFpago As String = "SELECT idFPago, nombreFP, FPago FROM FPago ORDER BY idFPago"
    Private Const qFPagoByID As String = "SELECT id FROM Clientes WHERE fpa = "
    Private Const c0 As String = "idFPago", c0Val As String = c0, h0Val As String = c0
    Private Const c2 As String = "FPago", c2Traduccion As String = "nombreFP", h1Val As String = c2Traduccion
    ' DataTable.Select filters and the UPDATE's assignments.
    Private Const c1Val As String = "idFPago = ", c2Val As String = "FPago = '"
    Private Const c2Param As String = "FPago = ?", c0Param As String = "idFPago = ?"
End Class
End Namespace
