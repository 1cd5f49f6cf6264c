Namespace nspaceLannerix
''' <summary>
''' The texts frmTiposUsuarios reads from named holders (queries, table and column names,
''' messages) that no file holds: the program hides them, so each holder reads an empty text and
''' the form runs up to where it needs one. cadena_* name the user types' table.
''' </summary>
Partial Public Class frmTiposUsuarios
    ''' <summary>
    ''' Text is ReadOnly and set where it is declared, so each Texto keeps the value it is created
    ''' with for its whole life, and no later code can assign it.
    ''' </summary>
    Private Class Texto
        Public ReadOnly Text As String = ""
    End Class
    ''' <summary>
    ''' With As New, each name on a line gets its own Texto instance. Being Shared ReadOnly, each
    ''' field is created once for the class, and no code can later point it at another object.
    ''' </summary>
    Private Shared ReadOnly literal_NuevoTipoUsuario, literal_tipos, txtAccionCambios, txtAccionSinCambios, txtActualizarLC, txtAlertaDeleteRestr, txtAlertaEliminarRegistro As New Texto
    Private Shared ReadOnly txtAlertaNoEliminarRegistroAsigando, txtAsignarRestriccLC, txtBuscarIndexLC, txtCargarDatosLC, txtCargarLC, txtCargarListadoLC, txtColIDRestricc As New Texto
    Private Shared ReadOnly txtColIDRestriccAsignada, txtColNombreRestricc, txtColNombreRestriccAsignada, txtComboIDRestricTablaCopy, txtComboUsuariosCopy, txtCondicionWHERE As New Texto
    Private Shared ReadOnly txtCondicionWHERE2, txtConsultarLC, txtCopiaListado, txtDeleteFromRestr, txtDeleteFromRestr2, txtDeleteOtrasRestricciones, txtDeleteRestr As New Texto
    Private Shared ReadOnly txtDeleteRestr2, txtDeleteRestriccAsig, txtDeleteRestriccAsig2, txtDeleteRestriccionesVELVIDEX, txtDesbloquearRegistros, txtEliminarLC As New Texto
    Private Shared ReadOnly txtEliminarRegistro, txtEliminarTipoUsuarioCaption, txtEsRegistroInicial, txtFiltroFin, txtFiltroNombreTipo, txtIDRestricc, txtIDTipo, txtIDUsuario As New Texto
    Private Shared ReadOnly txtInsertRestricc, txtInsertRestriccFin, txtInsertRestriccMedio, txtInsertRestrict, txtInsertRestrict1, txtInsertRestrictFin, txtModoEditarTiTuTU As New Texto
    Private Shared ReadOnly txtModoEditarTiTuTUForm, txtNoCambiarEsteTipoUsuario, txtNoEliminarTipoAstamiento, txtOrdenacionASC, txtRegistroBloqueado, txtRes1Tabla, txtRestText As New Texto
    Private Shared ReadOnly txtRestUsuariosCopia, txtRestricCopia2, txtRestricNombre, txtRestricTabla, txtRestricc, txtRestriccAsignadasTabla, txtRestriccCopia As New Texto
    Private Shared ReadOnly txtRestriccCopia3, txtRestriccDestino, txtRestriccOrigen, txtRestriccVELVIDEXTabla, txtRestriccVentana, txtRestriccionesAsignadas As New Texto
    Private Shared ReadOnly txtSeleccionarRegistroEliminar, txtTiEl, txtTipoUsuarioDuplicado, txtTipoUsuarioExistente, txtTipoUsuarioNoEliminar, txtTiposUsuariosTabla As New Texto
    Private Shared ReadOnly txtTiposusTabla, txtTodasTablaTiposUsuarios, txtValNuevoValorSi, txtValRestricciones, txtValorDefectoAccion As New Texto
    ''' <summary>
    ''' The Copy constants are all defined from cadena_tablaTiposUsuarios, so each resolves to
    ''' "TIPOS_USUARIOS" at compile time, and changing the first one changes all five.
    ''' </summary>
    Private Const cadena_tablaTiposUsuarios As String = "TIPOS_USUARIOS", cadena_tablaTiposUsuariosCopy As String = cadena_tablaTiposUsuarios
    Private Const cadena_tablaTiposUsuariosCopy2 As String = cadena_tablaTiposUsuarios, cadena_tablaTiposUsuariosCopy3 As String = cadena_tablaTiposUsuarios
    ''' <summary>
    ''' Being Const, v_resetString is fixed at compile time and put in wherever it is used, so it
    ''' can't be assigned or hold state between calls.
    ''' </summary>
    Private Const cadena_tablaTiposUsuariosCopy4 As String = cadena_tablaTiposUsuarios, v_resetString As String = ""
End Class
End Namespace
