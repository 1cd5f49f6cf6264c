Namespace nspaceLannerix
''' <summary>
''' Table, column, query and message constants of the payments-on-account concepts window. The
''' concepts live in entrgsacuenta (id, ECuentas), the table its update statement names; the lines
''' of a quote that use a concept live in entregas_cuenta (db/quotes.sql).
''' </summary>
Partial Class frmEntregasCuenta
    Friend Const TAB_ENTREGASACUENTA As String = "entrgsacuenta"
    Friend Const TAB_CONCEPTOSSUMA As String = "conceptossuma"
    Friend Const CONST_ENTREGASCUENTA As String = TAB_ENTREGASACUENTA
    Friend Const FLD_ID As String = "id"
    Friend Const FLD_DESCRIPCION As String = "ECuentas"
    Friend Const COL_DESCRIPCION As String = FLD_DESCRIPCION
    Friend Const CONST_ENTREGASCUENTASELCT As String = "SELECT id, ECuentas FROM entrgsacuenta ORDER BY id"
    Friend Const CONST_ENTREGASCUENTASELECT_ID As String = CONST_ENTREGASCUENTASELCT
    Friend Const CONST_BORRARENTREGAACUENTA As String = "SELECT id FROM entregas_cuenta WHERE id_entrega = ?"
    Friend Const CONST_BORRARCUENTAS As String = "DELETE FROM entrgsacuenta WHERE id = ?"
    ' DataTable.Select filters.
    Friend Const CONST_SELECTECUENTA_ID As String = "id = "
    Friend Const CONST_SELECTECUENTA As String = "ECuentas = '"
    Friend Const CONST_COMILLAS As String = "'"
    Friend Const TYPE_LANNERIX As String = "LANNERIX"
    ' Edit modes: an empty box is a new entry.
    Friend Const CONST_INSERTANDO As String = ""
    Friend Const ENMODO_CONSULTANDO As String = ""
    Friend Const CONST_ID As String = ""
    Friend Const CONST_AVISO As String = ""
    Friend Const STR_ERROR As String = "Error"
    Friend Const STR_ATENCION As String = "Atención"
    Friend Const CONST_BLOQUEO As String = "Bloqueado por: "
    Friend Const CONST_MSGREGNOSELEC As String = "No hay ninguna entrega a cuenta seleccionada."
    Friend Const CONST_FILABORRADA As String = "La entrega a cuenta ya no existe: otro usuario la ha borrado."
    Friend Const CONST_FILAEXISTENTE As String = "Ya existe una entrega a cuenta con ese nombre."
    Friend Const CONST_FILAENUSO As String = "La entrega a cuenta está en uso en algún presupuesto y no se puede borrar."
    Friend Const CONST_ELIMREGISTRO As String = "¿Desea borrar la entrega a cuenta seleccionada?"
End Class
End Namespace
