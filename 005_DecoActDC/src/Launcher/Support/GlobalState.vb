Imports System.Data.OleDb
Imports System.IO
Imports System.Management
Imports MySql.Data.MySqlClient
Imports ICSharpCode.SharpZipLib

Namespace Launcher.Support
''' <summary>
''' All fields are process-wide and have no locking, so any change made from any thread is seen
''' everywhere.
''' </summary>
Friend Module GlobalState

#Region "Variables Globales"
    'Ruta principal del programa
    Public gg_rutaPrograma As String

    'Usuario y Clave para trabajo con la aplicación
    Public Const gg_usuario As String = "app_admin"
    ''' <summary>
    ''' Const values are copied into each place that uses them when the code is compiled.
    ''' </summary>
    Public Const gg_password As String = "<PASSWORD>"

    ' Conexiones con la BBDD
    Public gg_cnDecoActDC As OleDb.OleDbConnection
    ''' <summary>
    ''' Each is Nothing until assigned, and one instance is shared by all code in the assembly.
    ''' </summary>
    Public gg_cnCatalogo As OleDb.OleDbConnection
    Public gg_cnIdiomas As OleDb.OleDbConnection
    Public gg_cnMySQL As MySqlConnection
    Public gg_asMySQL As MySqlDataAdapter
    Public gg_cmMySQL As MySqlCommand

    ' Objetos de ADO
    Public gg_cm As OleDb.OleDbCommand
    Public gg_ad As OleDb.OleDbDataAdapter

    ' Colección de los fabricantes existentes en la BBDD
    Public gg_fabricantes As Hashtable

    ' Colección de los catálogos existentes en la BBDD por fabricante
    Public gg_fabricantes_catalogos As Hashtable
    ''' <summary>
    ''' This is declared without New, so it stays Nothing until assigned, unlike gg_dsIdiomas and
    ''' gg_catalogos_error_actualizacion, which exist from startup.
    ''' </summary>
    Public gg_catalogos As Hashtable
    Public gg_catalogos_error_actualizacion As New ArrayList

    'Librerias usadas
    Public Declare Function GenMod Lib "LORROLIO_Inc.dll" Alias "GenMod" (ByVal ficheroOrigen As String, ByVal ficheroActualizacion As String, ByVal ficheroDestino As String) As Boolean
    Public Declare Function DesencriptaFichero Lib "EncriptaLorrolio.dll" Alias "DesencriptaFichero" (ByVal ficheroOrigen As String, ByVal ficheroDestino As String, ByVal clave As String) As Boolean
    ''' <summary>
    ''' Declare passes strings as ANSI. The returned pointer must be converted by the caller, for
    ''' example with Marshal.PtrToStringAnsi.
    ''' </summary>
    Public Declare Function Desencripta Lib "EncriptaLorrolio.dll" Alias "Desencripta" (ByVal texto As String, ByVal clave As String) As IntPtr
    Public Declare Function GetComputerKey Lib "C_M_LORROLIO.dll" Alias "getComputerKey" (ByVal valor As String) As IntPtr
    Public Declare Function ActivarCatalogo Lib "C_M_LORROLIO.dll" Alias "ActivarCatalogo" (ByVal valor1 As String, ByVal valor2 As String, ByVal valor3 As String) As Boolean
    Public Declare Function ActivarCatalogoNuevo Lib "C_M_LORROLIO.dll" Alias "ActivarCatalogoNuevo" (ByVal valor1 As String, ByVal valor2 As String, ByVal valor3 As String, ByVal valor4 As String) As Boolean
    ''' <summary>
    ''' No connection handle is returned, so the session state lives inside the native library and
    ''' the other FTP calls act on it.
    ''' </summary>
    Public Declare Function ConectarFtp Lib "FTP_LORROLIO.dll" Alias "ConectarFtp" (ByVal servidor As String, ByVal usuario As String, ByVal clave As String, ByVal puerto As Integer, ByVal ruta As String, ByVal opcion1 As Integer, ByVal opcion2 As Integer, ByVal opcion3 As Integer) As Boolean
    Public Declare Function DesconectarFtp Lib "FTP_LORROLIO.dll" Alias "DesconectarFtp" () As Boolean
    Public Declare Function GetFolders Lib "FTP_LORROLIO.dll" Alias "getFolders" (ByVal ruta As String) As IntPtr
    Public Declare Function GetCurrentDirectory Lib "FTP_LORROLIO.dll" Alias "getCurrentDirectory" () As IntPtr
    Public Declare Function GetFiles Lib "FTP_LORROLIO.dll" Alias "getFiles" (ByVal ruta As String) As IntPtr
    Public Declare Function SetCurrentDirectory Lib "FTP_LORROLIO.dll" Alias "setCurrentDirectory" (ByVal ruta As String) As Boolean
    Public Declare Function GetFile Lib "FTP_LORROLIO.dll" Alias "getFile" (ByVal ruta As String, ByVal fichero As String, ByVal destino As String) As Boolean
    ''' <summary>
    ''' UInteger limits the reported size to 4,294,967,295 bytes, just under 4 GiB.
    ''' </summary>
    Public Declare Function GetLength Lib "FTP_LORROLIO.dll" Alias "getLength" (ByVal ruta As String, ByVal fichero As String) As UInteger
    Public Declare Function IsConnectionOpen Lib "FTP_LORROLIO.dll" Alias "isConnectionOpen" () As Boolean

#Region "Variables Descargas Catalogos"
    Public gg_ftp_lorrolio As Boolean = True
    Public gg_fichero_ftp_decoact_enc As String = StringDecryptor.DecryptString(39049426)
    Public gg_fichero_ftp_catalogos_enc As String = StringDecryptor.DecryptString(39049427)
    Public gg_fichero_ftp_catalogos_grupo_enc As String = StringDecryptor.DecryptString(39049424) '16/07/2014--  18776- Actualizar catalogos LORROLIO FTP  
    Public gg_mostrarError As Boolean = False

    Public gg_catalogo As String = StringDecryptor.DecryptString(39049309)

    Public gg_fichero_ftp_decoact_des As String = StringDecryptor.DecryptString(39049425)
    Public gg_fichero_ftp_catalogos_des As String = StringDecryptor.DecryptString(39049422)

    '09/05/12-Actualizar catalogo
    Public gg_fichero_ejecutable As String = StringDecryptor.DecryptString(39049423)

    '30/06/13-Añadir en actu.txt la ruta para escribir el código de error.
    Public gg_ficheroLog As String = StringDecryptor.DecryptString(39049420)

    '06/11/13-Traducir el nombre de la actualizacion en las descargas
    Public gg_nombreDecoAct As String = StringDecryptor.DecryptString(39049333)
    Public gg_nombreDeco As String = StringDecryptor.DecryptString(39049421)

    'Controlar que el fichero se ha descargado correctamente
    Public gg_fichero_descargado As Boolean = False

    'Ruta y nombre del fichero de actualización
    Public gg_fichero_actualizacion As String = StringDecryptor.DecryptString(39049418)
    Public gg_fichero_exe_actualizacion As String = StringDecryptor.DecryptString(39049419)
    ''' <summary>
    ''' The value is copied once during module initialisation. Later assignments to
    ''' gg_rutaTmpDecoAct do not change this field.
    ''' </summary>
    Public gg_ruta_descarga As String = gg_rutaTmpDecoAct

    '07/07/11-Actualización Carpetas FTP
    Public gg_fichero_info_actualizacion As String = StringDecryptor.DecryptString(39049416)

    'Claves de los ficheros de actualizacion
    Public gg_clave_desencripta As String = StringDecryptor.DecryptString(39049417)
    Public gg_clave_desencripta_indices As String = StringDecryptor.DecryptString(39049414)

    ' Fabricantes y catalogos autorizados.
    Public gg_catalogosAutorizados As String = String.Empty

    '29/04/2014
    'Carpeta para distinguir los catalogos del cd medicos y coches
    Public gg_carpetaCatalogosCD As String = StringDecryptor.DecryptString(39049415)

    'Ruta donde estan los Catalogos
    Public gg_rutaCatalogos As String = StringDecryptor.DecryptString(39049309)
#End Region

#Region "Variables de rutas para usar sin el path de Decoact"
    ''' <summary>
    ''' These six fields, gg_catalogo, gg_rutaCatalogos and gg_rutaCatalogosCD all start from the
    ''' same decoded value. Each is a separate variable.
    ''' </summary>
    Public gg_rutaTmpDecoAct As String = StringDecryptor.DecryptString(39049309)
    Public gg_rutaPathDecoActDC As String = StringDecryptor.DecryptString(39049309)
    Public gg_rutaCatalogosDeco As String = StringDecryptor.DecryptString(39049309)
    Public gg_rutaArcUserDeco As String = StringDecryptor.DecryptString(39049309)
    Public gg_LanguageDeco As String = StringDecryptor.DecryptString(39049309)
    Public gg_rutaDecoActDeco As String = StringDecryptor.DecryptString(39049309)
#End Region

#Region "Idiomas"
    Public gg_dsIdiomas As New DataSet
    ''' <summary>
    ''' Both language fields start out equal, and each can be changed without affecting the other.
    ''' </summary>
    Public gg_idiomaPorDefecto As String = StringDecryptor.DecryptString(39049411)
    Public gg_idiomaBBDDPreferencias As String = StringDecryptor.DecryptString(39049411)
    Public gg_conexion_activa_ftp As Boolean = True
    Public g_sinEspacioEnDisco As Boolean = False
#End Region

    'Renovación catálogos incluidos en Decoact. 2012.
    Public gg_fichero_descripcion As String = StringDecryptor.DecryptString(39049408)
    Public gg_rutaCatalogosCD As String = StringDecryptor.DecryptString(39049309)

    'Control de error.
    Public gg_error As Boolean = False

#End Region

End Module
End Namespace
