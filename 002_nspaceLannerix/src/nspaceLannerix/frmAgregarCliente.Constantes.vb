Namespace nspaceLannerix
''' <summary>
''' Names frmAgregarCliente's files use and no file declares: the preference table's queries and
''' the log texts of frmAgregarCliente.OnFormLoad, and the column names and look-ups of the client loader in
''' frmAgregarCliente.LoadClientDetails (another version's; its numbered texts are hidden and stay empty).
''' </summary>
Partial Public Class frmAgregarCliente
    Private Const strNombreTabla As String = "Clientes"
    Private Const strNombreCampoID As String = "cod_cli"
    ' The preference table's own queries are hidden (DL_General's preference members): these stay empty too.
    Private Const strSelectCountGridPreferencias As String = ""
    Private Const strDeleteTablaPreferencias As String = ""
    Private Const gs_funcion As String = "frmAgregarCliente."
    Private Const gs_error As String = ": "
    Private Const nombreTabla As String = "Clientes"
    Private Const n As String = ""
    Private Const _104 As String = ""

    ''' <summary>Prefixes of the preference names, one a control type.</summary>
    Private Class PrefijoControl
        Public Const CheckBox As String = "chk"
    End Class

    Private Class CamposCliente
        Public Const entidadClientes As String = "Clientes", vcliente As String = "vcliente", gg_codigo_cliente As String = "cod_cli"
        Public Const id_cliente As String = "id_cliente", CodigoCliente As String = "CodigoCliente", Cliente As String = "Cliente"
        Public Const aliascliente As String = "aliascliente", Fecha As String = "Fecha", Empresa As String = "Empresa", Opcion As String = "Opcion"
        Public Const Contacto As String = "Contacto", PeriodoFactura As String = "PeriodoFactura", TipoPeriodoFactura As String = "TipoPeriodoFactura"
        Public Const PeriodoPeriodico As String = "PeriodoPeriodico", TipoPeriodoPeriodico As String = "TipoPeriodoPeriodico"
        Public Const vpDia As String = "Dia", vpMes As String = "Mes", vpAño As String = "Año"
    End Class
    Private Class t
        Public Const _107 As String = "", _108 As String = "", _109 As String = "", _113 As String = ""
    End Class
    Private Class m
        Public Const _025 As String = ""
    End Class
    Private Class u
        Public Const _001 As String = "", _004 As String = "", _005 As String = ""
    End Class
    Private Class a
        Public Const _002 As String = ""
    End Class
End Class
End Namespace
