' Module-level variables shared by the whole program: settings for catalogs and errors, folder
' paths, one OLE DB connection with its adapter, command, transaction and command builder, and
' default file names.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic

Namespace Config
Module Globals
    Public g_rutaPrograma As String
    Public Const usuario = "admin_user"
    Public Const password = "<password>"
    
    Public g_catalogo As String = String.Empty
    Public g_mostrarError As Boolean = False
    'rutas de catalogos y conexion
    Public g_rutaCatalogosDls As String
    Public g_rutaDatosLanneRix As String
    Public g_rutaCatalogosDeco As String
    Public g_rutaArcUserDeco As String

    ''' <summary>
    ''' A module field has a single instance, so every caller that uses these objects works with the
    ''' same connection and the same transaction.
    ''' </summary>
    Public g_cnCatalogo As OleDbConnection
    Public _dataAdapter As OleDbDataAdapter
    Public _command As OleDbCommand
    Public _transaction As OleDbTransaction
    Public cmBuild As OleDbCommandBuilder

    Friend _catalogPrefix As String = String.Empty

    Public g_fichero_ftp_catalogos_enc As String = "cat_cod.enc"
    Public g_fichero_ftp_catalogos_des As String = "cat_cod.txt"
    Public g_carpetaDlsCd As String = "dls_cd"
    Public g_cont As Long = 0
End Module
End Namespace
