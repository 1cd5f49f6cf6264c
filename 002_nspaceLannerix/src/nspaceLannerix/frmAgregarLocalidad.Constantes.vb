Namespace nspaceLannerix
''' <summary>
''' The names frmAgregarLocalidad uses and no file declares. Towns live in tblPoblaciones
''' (PoblacionID, poblacionNombre, ProvinciaID) under the provinces of tblProvincias; a client's
''' town and shipping town are Clientes.dirloc and dirlocenv.
''' </summary>
Partial Public Class frmAgregarLocalidad
    Private Const strCNI As String = "Ninguna"
    Private Const kgMensajeSeleccioneRegistro As String = "No hay ninguna población seleccionada."
    Private Const kgLiteralMantenimiento As String = "Lannerix - Poblaciones"
    Private Const iVacio As String = ""
    Private Const iUsuarioBloqueo As String = "Bloq. "
    Private Const kgLiteralNada As String = ""

    Private Class _kgLiteralesGlobales
        Public Const iLiteralVacio As String = "", iNuevoDato As String = "", iParentesis As String = ""
        Public Const iSeleccioneUno As String = "-- Seleccione una provincia --"
        ' The province combo: a placeholder row, then the provinces.
        Public Const iTableProvincia As String = "Provincias", iCodigoProvincia As String = "co_prov", iNombreProvincia As String = "cni"
        Public Const iSelectFromProvincias As String = "SELECT ProvinciaID AS co_prov, provinciaNombre AS cni FROM tblProvincias ORDER BY provinciaNombre"
        ' The towns of the chosen province: one table under these names.
        Public Const iTableLocalidadesSafeName As String = "tblPoblaciones", iTableLocalidades As String = iTableLocalidadesSafeName
        Public Const iCadenaCodigosSubfamilias As String = iTableLocalidadesSafeName, iLiteralTable As String = iTableLocalidadesSafeName
        Public Const iLiteralTable2 As String = iTableLocalidadesSafeName, iLiteralTable4 As String = iTableLocalidadesSafeName
        Public Const iCadenaId As String = "PoblacionID", iCadenaNombre As String = "poblacionNombre", iCadenaProvinciaId As String = "ProvinciaID"
        Public Const iSelectFromLocMunDeProv As String = "SELECT PoblacionID, poblacionNombre, ProvinciaID FROM tblPoblaciones WHERE (ProvinciaID = "
        ' The clients in the town: their table, then the query around the town's id (town or shipping town).
        Public Const iTablaClientes As String = "Clientes", iTableClientes As String = iTablaClientes, iLiteralTable3 As String = iTablaClientes
        Public Const iSentenciaSql1 As String = "SELECT id FROM Clientes WHERE dirloc = ", iSentenciaSql2 As String = " OR dirlocenv = "
        Public Const iMensajeRegistroExistente As String = "La población está asignada a algún cliente y no se puede borrar."
        Public Const iMensajeEliminarRegistro As String = "¿Desea borrar la población seleccionada?"
        Public Const kgLiteralEliminarLocalidad As String = "Lannerix - Borrar población"
    End Class
End Class
End Namespace
