Namespace InstCatZip
''' <summary>
''' Textos de la pantalla de rutas (frmRutas): títulos del selector de carpetas y mensajes de error.
''' </summary>
Public Class Contenedor
    Public Const RES_ERROR As String = "Error"
    ''' <summary>
    ''' The three folder titles below match the error messages that follow: the DLS catalogue
    ''' folder, the Deco export folder and the Deco data folder.
    ''' </summary>
    Public Const RES_CAT_RUTA_CAT_DLS As String = "Carpeta de catálogos DLS"
    Public Const RES_CAT_RUTA_CAT_DECO As String = "Carpeta de exportación de catálogos Deco"
    Public Const RES_CAT_RUTA_CAT_DATA_DECO As String = "Carpeta de datos Deco"
    ''' <summary>
    ''' Each folder has two messages, one for a path that does not exist and one for a field left
    ''' blank.
    ''' </summary>
    Public Const RES_CAT_RUTA_CAT_DLS_ERROR_EXISTE As String = "La carpeta de catálogos DLS no existe."
    Public Const RES_CAT_RUTA_CAT_DLS_ERROR_VACIO As String = "Indique la carpeta de catálogos DLS."
    Public Const RES_CAT_RUTA_CAT_EXP_ERROR_EXISTE As String = "La carpeta de exportación no existe."
    Public Const RES_CAT_RUTA_CAT_EXP_ERROR_VACIO As String = "Indique la carpeta de exportación."
    Public Const RES_CAT_RUTA_CAT_DATAEXP_ERROR_EXISTE As String = "La carpeta de datos Deco no existe."
    Public Const RES_CAT_RUTA_CAT_DATAEXP_ERROR_VACIO As String = "Indique la carpeta de datos Deco."
End Class
End Namespace
