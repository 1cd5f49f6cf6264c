Namespace nspaceLannerix
''' <summary>
''' The names the print options window uses and no file declares. The preference keys' prefixes are
''' the ones SavePrintPreferences writes for each panel; the queries that ask the preferences store
''' whether a value was saved are the store's own (getRegistroTablaPreferencias), which are hidden,
''' so they stay empty and LoadPrintOptions stops at the first of them, as its Catch handles it.
''' </summary>
Partial Public Class frmOpcionesImpresion
    Friend WithEvents OptionsContainerPanel As System.Windows.Forms.Panel

    Private Const gs_LANNERIX As String = "tpPresupuestos"
    Private Const gs_SELECCION As String = "tpSeleccion"
    Private Const gs_PREFIJO_AC As String = "grPresupuestos"
    Private Const gs_PREFIJO_FD As String = "grNotasEntrega"
    Private Const gs_PREFIJO_NS As String = "grPedidos"
    Private Const gs_PREFIJO_TM As String = "grOfertaAceptada"
    Private Const gs_PREFIJO_TC As String = "grEntregasCuenta"
    Private Const gs_PREFIJO_BM As String = "grNotasEntrega"
    Private Const gs_PREFIJO_PF As String = "grGeneralTelefono"
    Private Const gs_sql_Inner_LANNERIX As String = ""
    Private Const gs_sql_Inner_FendazoSeleccion As String = ""
    Private Const gs_sql_Inner_LetraDeScripcion As String = ""
    Private Const gs_sql_Inner_TamanoCodigoPrenda As String = ""
    Private Const gs_sql_Inner_CarpetaPorDefecto As String = ""
    Private Const gs_sql_Inner_FuentePorDefecto As String = ""
    Private Const gs_px_VerdanaNormal As String = "Verdana"
    Private Const gs_cPORDEFECTO As String = ""
    Private Const gs_LETRA_POR_DEFECTO As String = ""
    Private Const gs_cFENDAZO As String = ""
    Private Const gs_FUN_CargarOpcionesImpresion As String = "cargarOpcionesImpresion"
    Private Const gs_PUNTO As String = "."
    Private Const gs_DOS_PUNTOS As String = ": "

    ' The report's log-on: the program's own database.
    Private ReadOnly Property g_Servidor As String
        Get
            Return gg_cnLanneRix.DataSource
        End Get
    End Property
    Private ReadOnly Property g_BD As String
        Get
            Return gg_cnLanneRix.Database
        End Get
    End Property
    Private Const g_Login As String = ""
    Private Const g_Clave As String = ""
End Class
End Namespace
