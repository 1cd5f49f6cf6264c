Namespace nspaceLannerix
''' <summary>The table and message names frmAgregarFenvio uses and no file declares.</summary>
Partial Public Class frmAgregarFenvio
    ''' <summary>
    ''' Private Const, so this value is fixed at compile time and is visible to every part of
    ''' frmAgregarFenvio in any file, but to no other class.
    ''' </summary>
    Private Const vk_tablaFEnvio As String = "Fenvio"
    Private Const vv_msgRegDelete As String = "La forma de envío ya no existe: otro usuario la ha borrado."
    Private Const vv_msgRegDuplic As String = "Ya existe una forma de envío con ese nombre."
    Private Const vv_msgRegSelect As String = "No hay ninguna forma de envío seleccionada."
    Private Const vv_msgRegDependencia As String = "La forma de envío está asignada a algún cliente y no se puede borrar."
    ''' <summary>
    ''' Unlike the other messages, this one asks a yes-or-no question instead of stating a fact.
    ''' </summary>
    Private Const vv_msgEliminReg As String = "¿Desea borrar la forma de envío seleccionada?"
    Private Const vv_msgRegistroNoGuardado As String = "Guarde antes el cliente."
End Class
End Namespace
