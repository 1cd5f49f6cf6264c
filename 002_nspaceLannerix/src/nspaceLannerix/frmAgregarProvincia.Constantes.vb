Namespace nspaceLannerix
''' <summary>The log, lock-table and message names frmAgregarProvincia uses and no file declares.</summary>
Partial Public Class frmAgregarProvincia
    ''' <summary>
    ''' The class name ends in a period and the next constant is a colon and a space, so joining
    ''' them around a method name and a detail gives text such as "frmAgregarProvincia.Borrar:
    ''' detalle".
    ''' </summary>
    Private Const gs_SegtoDIPS As String = "frmAgregarProvincia."
    Private Const gs_SegtoDETALLES As String = ": "
    Private Const gs_TITULO_AVISO As String = "Lannerix - Provincias"
    Private Const gs_TITULO_ELIMINAR As String = "Lannerix - Borrar provincia"
    Private Const gs_ELEMENTOYAEXISTE As String = "Ya existe una provincia con ese nombre."
    Private Const gs_SELECCIONEUNELEMENTO As String = "No hay ninguna provincia seleccionada."
    ''' <summary>
    ''' This text and the next have no closing period.
    ''' </summary>
    Private Const gs_SELECCIONAITEM As String = "Selecciona una provincia"
    Private Const gs_SELECCIONEUNREGISTRO As String = "Selecciona un registro"
    Private Const gs_OPERACIONNOVALIDA As String = "La provincia tiene poblaciones y no se puede borrar."
    Private Const gs_ELIMINARELEMENTO As String = "¿Desea borrar la provincia seleccionada?"

    ''' <summary>The tables whose records are locked (DL_General.registroBloqueado).</summary>
    Private Class enumTablas
        ''' <summary>
        ''' The table name sits in a nested class of constants and is read as
        ''' enumTablas.enumProvincias, so it is a String and not an Enum member.
        ''' </summary>
        Public Const enumProvincias As String = "tblProvincias"
    End Class
End Class
End Namespace
