' Runs the import on submit, but only after checking that the reference box holds text.
Imports DataLayer
Imports System.Math
Imports Microsoft.Office.Interop
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits System.Windows.Forms.Form

    Private Sub OnSubmitClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Trim makes a reference of only spaces count as empty, so it is rejected with a
            ' message and focus goes back to the box for correction.
            If TxtRefPed.Text.Trim.Length = 0 Then
                DL_General.Msg(StringsGestionPedidosFabrica.ObligatorioCodigoCliente, StringsGestionPedidosFabrica.Error, DL_General.botones.OKOnly, DL_General.iconos.Exclamacion, DL_General.tipoMsg.msgGeneral, StringsGestionPedidosFabrica.Info, 0, True)
                TxtRefPed.Focus()
                Exit Sub
            End If
            ImportLanneRix()
        Catch ex As Exception
            ' Import errors are shown to the user and written to the log.
            DL_General.Msg(ex.Message, StringsGestionPedidosFabrica.Error, DL_General.botones.OKOnly, DL_General.iconos.Exclamacion, DL_General.tipoMsg.msgGeneral, StringsGestionPedidosFabrica.Info, 0, True)
            ' The log entry joins a fixed resource prefix, the name of the failing method and the
            ' full exception text.
            DL_General.escribirFicheroLog(StringsGestionPedidosFabrica.txtCodigoClienteKeyDown + ex.TargetSite.Name + "-" + ex.ToString)
        End Try
    End Sub
End Class
End Namespace
