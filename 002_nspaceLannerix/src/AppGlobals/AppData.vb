Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports nspaceLannerix

Namespace AppGlobals

''' <summary>
''' The program-wide values. AppData is the one store: SharedState, App.Text.SharedState,
''' nspaceLannerix.AppGlobals.AppData/SharedState and DataLayer.DL_General reach these same
''' shared fields by inheriting this class, so a value set under one name is read under the others.
''' </summary>
Partial Public Class AppData

#Region "Conexiones y datos"
    ''' <summary>
    ''' Shared fields exist once for the whole process, so each connection is one object seen by
    ''' every caller; all three start as Nothing and must be assigned before use.
    ''' </summary>
    Public Shared gg_cnLanneRix As OleDbConnection
    Public Shared gg_cnCatalogo As OleDbConnection
    Public Shared gg_cnIdiomas As OleDbConnection
    ''' <summary>
    ''' EnsureDatabaseSchema replaces this command before each statement through CurrentCommand, so
    ''' after it returns the field holds the last command it built, bound to that routine's
    ''' connection.
    ''' </summary>
    Public Shared gg_cm As OleDbCommand
    ''' <summary>
    ''' Starts as Nothing; any code that fills it shares the one reader with every other user of the
    ''' store.
    ''' </summary>
    Public Shared gg_dr As OleDbDataReader
    ''' <summary>
    ''' EnsureDatabaseSchema assigns a new adapter here at each backfill step, so the value left
    ''' behind is whichever adapter the last backfill built.
    ''' </summary>
    Public Shared gg_ad As OleDbDataAdapter
    ''' <summary>
    ''' The table-specific adapters below start as Nothing; each one matches by name a builder
    ''' further down, where such a builder exists.
    ''' </summary>
    Public Shared gg_adDto As OleDbDataAdapter
    Public Shared gg_adECuenta As OleDbDataAdapter
    Public Shared gg_adFEnvio As OleDbDataAdapter
    Public Shared gg_adFPago As OleDbDataAdapter
    Public Shared gg_adLineasDetalle As OleDbDataAdapter
    Public Shared gg_adLocalidades As OleDbDataAdapter
    Public Shared gg_adProvincias As OleDbDataAdapter
    Public Shared gg_adTiposUsuario As OleDbDataAdapter
    ''' <summary>
    ''' An OleDbCommandBuilder writes Insert, Update and Delete commands only for the adapter it is
    ''' attached to, and only when that adapter's select returns a primary key or unique column.
    ''' </summary>
    Public Shared gg_builderDto As OleDbCommandBuilder
    Public Shared gg_builderECuenta As OleDbCommandBuilder
    Public Shared gg_builderFEnvio As OleDbCommandBuilder
    Public Shared gg_builderFPago As OleDbCommandBuilder
    Public Shared gg_builderLineasDetalle As OleDbCommandBuilder
    ''' <summary>
    ''' Only gg_dsIdiomas is created here; the other three DataSets are Nothing until assigned.
    ''' </summary>
    Public Shared gg_dsIdiomas As New DataSet
    Public Shared gg_dsLineasDetalle As DataSet
    Public Shared gg_dsLineasEntregaCuenta As DataSet
    Public Shared gg_dsPresupuesto As DataSet

    ''' <summary>The command in use; the files name it both CurrentCommand and gg_cm.</summary>
    Public Shared Property CurrentCommand As OleDbCommand
        Get
            ' Both accessors go straight to gg_cm, so reading or setting either name always sees
            ' the same object, Nothing included.
            Return gg_cm
        End Get
        Set(value As OleDbCommand)
            gg_cm = value
        End Set
    End Property

    ''' <summary>
    ''' This is an OLE DB provider name; the Jet 4.0 provider is available only to 32-bit processes.
    ''' </summary>
    Public Shared gg_versionOffice As String = "Microsoft.Jet.OLEDB.4.0"
    ''' <summary>
    ''' The four database names are bare file names with no folder.
    ''' </summary>
    Public Shared gg_nombreMDBLannerix As String = "LanneRix.mdb"
    Public Shared gg_nombreMDBIdiomas As String = "Idiomas.mdb"
    Public Shared gg_nombreMDBBase As String = "Base.mdb"
    Public Shared gg_nombreMDBVacio As String = "Vacio.mdb"
    ''' <summary>
    ''' The password fields start as Nothing, and nothing in this class fills them.
    ''' </summary>
    Public Shared gg_passwordMDBDatosLannerix As String
    Public Shared gg_passwordMDBIdiomas As String
    Public Shared gg_passwordMDBBase As String
    Public Shared gg_passwordMDBVacia As String
    Public Shared gg_TB_COMBINACIONES_ACABADOS_MUEBLE2 As String
    Public Shared gg_tabla_opciones_partes_posibles As String
#End Region

#Region "Rutas y ficheros"
    Public Shared gg_rutaPrograma As String
    ''' <summary>
    ''' gg_ficheroLog is the only field in this region with a starting value, and that value is a
    ''' bare file name; the other path fields start as Nothing.
    ''' </summary>
    Public Shared gg_ficheroLog As String = "LanneRix.log"
    Public Shared gg_path_error_log As String
    Public Shared gg_rutaLannerix As String
    Public Shared gg_rutaDatosLannerix As String
    Public Shared gg_rutaTmpLanneRix As String
    Public Shared gg_rutaCatalogosLanneRix As String
    Public Shared gg_rutaCatalogosDeco As String
    Public Shared gg_rutaArcUserDeco As String
    Public Shared gg_rutaArcWorkDeco As String
    Public Shared gg_ruta_descarga As String
    Public Shared gg_carpetaCatalogosCD As String
    Public Shared gg_carpetaIndicesCD As String
    Public Shared gg_carpetaPermisosCD As String
    Public Shared gg_archivoDBF As String
    Public Shared gg_archivo_parametrico As String
    Public Shared gg_bbbdd_actualizada As String
    Public Shared gg_fichero_actualizacion As String
    Public Shared gg_fichero_exe_actualizacion As String
    Public Shared gg_fichero_info_actualizacion_tmp As String
    Public Shared gg_fichero_adjunto As String
    Public Shared gg_fichero_descripcion As String
    ''' <summary>
    ''' Boolean fields in this region start False until some code sets them.
    ''' </summary>
    Public Shared gg_fichero_descargado As Boolean
    Public Shared gg_fichero_ftp_catalogos As String
    Public Shared gg_fichero_ftp_catalogos_des As String
    Public Shared gg_fichero_ftp_lannerix_enc As String
    Public Shared gg_fichero_ftp_lannerix_des As String
    Public Shared gg_clave_desencripta As String
    Public Shared gg_clave_desencripta_reg As String
    Public Shared gg_catalogosAutorizados As String
    Public Shared gg_conexion_activa_ftp As Boolean
#End Region

#Region "Correo"
    ''' <summary>
    ''' Every mail field starts as Nothing.
    ''' </summary>
    Public Shared gg_servidorSMTP As String
    Public Shared gg_cuenta_correo As String
    Public Shared gg_usuario_servidorCorreo As String
    Public Shared gg_clave_servidorCorreo As String
    Public Shared gg_cuenta_correo_informes As String
    Public Shared gg_usuario_correo_informes As String
    Public Shared gg_clave_correo_informes As String
#End Region

#Region "Usuario y restricciones"
    ''' <summary>
    ''' Starts False, so code that checks it sees no login until some caller sets it.
    ''' </summary>
    Public Shared gg_login_ok As Boolean
    Public Shared gg_usuario_lannerix As String
    ''' <summary>
    ''' These Integer ids default to 0, unlike gg_id_cliente and gg_id_comercial, which start at -1.
    ''' </summary>
    Public Shared gg_id_usuario As Integer
    Public Shared gg_id_tipo_usuario As Integer
    Public Shared gg_id_tipo_usuario_administrador As Integer
    ''' <summary>
    ''' Starts as an empty string instead of Nothing; in VB the = operator treats Nothing and "" as
    ''' equal, but calling a member such as Length on a Nothing field throws.
    ''' </summary>
    Public Shared gg_usuario_bloqueo As String = ""
    ''' <summary>
    ''' Starts as Nothing, unlike gg_listaElemOcultos and gg_funciones_error, which are created with
    ''' New.
    ''' </summary>
    Public Shared gg_array_id_restricciones_usuario As ArrayList
    ''' <summary>
    ''' Each restriction has an Integer id field and a Boolean field with the same suffix; the ids
    ''' default to 0 and the flags to False.
    ''' </summary>
    Public Shared gg_id_restriccion_modificar_importes As Integer
    Public Shared gg_id_restriccion_borrar_presupuestos As Integer
    Public Shared gg_id_restriccion_borrar_entregas_cuenta As Integer
    Public Shared gg_id_restriccion_borrar_pedidos_fabrica As Integer
    Public Shared gg_restriccion_modificar_importes As Boolean
    Public Shared gg_restriccion_borrar_presupuestos As Boolean
    Public Shared gg_restriccion_borrar_entregas_cuenta As Boolean
    Public Shared gg_restriccion_borrar_pedidos_fabrica As Boolean
#End Region

#Region "Formato e idioma"
    ''' <summary>
    ''' The decimal separator is kept twice, as a String and as a Char; the Char defaults to
    ''' ChrW(0), and this class does not keep the two in step.
    ''' </summary>
    Public Shared gg_separador_decimal As String
    Public Shared gg_separador_miles As String
    Public Shared gg_separadorDecimal As Char
    Public Shared gg_separador_compo As String
    ''' <summary>
    ''' In this region, only these three separators and gg_LanguageDeco have starting values.
    ''' </summary>
    Public Shared gg_separador_igual As String = "="
    Public Shared gg_separador_puntos As String = ":"
    Public Shared gg_separador_punto As String = "."
    ''' <summary>
    ''' Both counts default to 0 until set.
    ''' </summary>
    Public Shared gg_decimales As Integer
    Public Shared gg_decimales_importes As Integer
    Public Shared gg_soloEnteros As Boolean
    Public Shared gg_simbolo_moneda As String
    Public Shared gg_LanguageDeco As String = ""
    Public Shared gg_idiomaBBDDPreferencias As String
    Public Shared gg_idiomaPorDefecto As String
    Public Shared gg_texto_estandar_error As String
    Public Shared gg_refLineaTexto As String
    Public Shared gg_no_cambiado As String
    Public Shared gg_txt_editar As String
    Public Shared gg_txt_recalcula As String
    ''' <summary>
    ''' Color is a structure, so these fields default to Color.Empty, whose IsEmpty is True, rather
    ''' than to any named color.
    ''' </summary>
    Public Shared gg_color_fila_elementos As Color
    Public Shared gg_color_fila_grupos As Color
    Public Shared gg_color_fila_compo As Color
    Public Shared gg_color_fila_marcada As Color
#End Region

#Region "Preferencias"
    Public Shared gg_catalogo_seleccionado As String
    Public Shared gg_fabricante_seleccionado As String
    Public Shared gg_codigo_catalogo As String
    ''' <summary>
    ''' gg_codigo_fabricante and gg_listado start as empty strings; the other String fields in this
    ''' region start as Nothing.
    ''' </summary>
    Public Shared gg_codigo_fabricante As String = ""
    Public Shared gg_mostrar_presupuestos_por As String
    Public Shared gg_listado As String = ""
    ''' <summary>
    ''' The Boolean display and change flags default to False.
    ''' </summary>
    Public Shared gg_mostrar_boton_xml As Boolean
    Public Shared gg_mostrar_columna_especial As Boolean
    Public Shared gg_mostrar_columna_importe_especial As Boolean
    Public Shared gg_mostrar_columna_importe_puntos As Boolean
    Public Shared gg_mostrar_columna_parametrico As Boolean
    Public Shared gg_mostrar_columna_punto As Boolean
    Public Shared gg_cambio_mostrar_columnas As Boolean
    Public Shared gg_cambio_acabados_catalogo As Boolean
    Public Shared gg_cambio_acabados_entidad As Boolean
    Public Shared gg_constPresupuestos As String
    Public Shared gg_constPedid As String
    Public Shared gg_constAlbaran As String
    Public Shared gg_constNotasEntrega As String
    Public Shared gg_constEntregaCuenta As String
    Public Shared gg_constPreferencePres As String
    Public Shared gg_constPreferencePedid As String
    Public Shared gg_constPreferenceNotas As String
    ' Campos del cliente que se muestran
    Public Shared gg_Apellidos As Boolean
    ''' <summary>
    ''' As with gg_Apellidos, each of these flags starts False.
    ''' </summary>
    Public Shared gg_DNI As Boolean
    Public Shared gg_Direccion As Boolean
    Public Shared gg_CP As Boolean
    Public Shared gg_Localidad As Boolean
    Public Shared gg_Provincia As Boolean
    Public Shared gg_Telefono As Boolean
    Public Shared gg_TelefonoMovil As Boolean
    Public Shared gg_Email As Boolean
    Public Shared gg_DirEnvio As Boolean
    Public Shared gg_CPEnvio As Boolean
    Public Shared gg_LocalidadEnvio As Boolean
    Public Shared gg_ProvinciaEnvio As Boolean
    Public Shared gg_FormaPago As Boolean
    Public Shared gg_FormaEnvio As Boolean
    Public Shared gg_Observaciones As Boolean
#End Region

#Region "Presupuesto en curso"
    ''' <summary>
    ''' Holds a form instance and stays Nothing until assigned.
    ''' </summary>
    Public Shared gg_frm_lannerix As Global.nspaceLannerix.Lannerix.Lannerix
    ''' <summary>
    ''' Both ids start at -1 rather than 0.
    ''' </summary>
    Public Shared gg_id_cliente As Integer = -1
    Public Shared gg_id_comercial As Integer = -1
    Public Shared gg_datos_cliente As Boolean
    Public Shared gg_busca_nombre As String
    Public Shared gg_busca_por As String
    Public Shared gg_dto As String
    Public Shared gg_tarifa As Integer
    ''' <summary>
    ''' An array field that is Nothing until assigned, so reading its Length before then throws.
    ''' </summary>
    Public Shared gg_nombre_tarifas As String()
    Public Shared gg_provSelecc As Integer
    Public Shared gg_locSelecc As Integer
    Public Shared gg_cargandoPlanos As Boolean
    Public Shared gg_saltar_cambio_check_especial As Boolean
    ''' <summary>
    ''' VB names are case-insensitive, so the capitals here change nothing about how the field is
    ''' referenced.
    ''' </summary>
    Public Shared GG_PRIORIDAD_ORDEN_POSICION As Boolean
    Public Shared gg_ldCabecera As LineaDetalleCabecera
    Public Shared gg_ldElemGrupos As LineaDetalleElementosGrupos
    Public Shared gg_ldElementosPedidos As LineaDetalleElementosPedidos
    Public Shared gg_ldGruposPedidos As LineaDetalleGruposPedidos
    ''' <summary>
    ''' These two lists are created with New, so items can be added at once; gg_indiceFunciones
    ''' defaults to 0.
    ''' </summary>
    Public Shared gg_listaElemOcultos As New ArrayList
    Public Shared gg_funciones_error As New ArrayList
    Public Shared gg_indiceFunciones As Integer
#End Region

#Region "Catálogos"
    ''' <summary>
    ''' These Hashtables start as Nothing and must be created before use.
    ''' </summary>
    Public Shared gg_fabricantes As Hashtable
    Public Shared gg_fabricantes_catalogos As Hashtable
    Public Shared gg_catalogos As Hashtable
    Public Shared gg_opciones_partes_posibles As Hashtable
    Public Shared gg_filas_A As Hashtable
    Public Shared gg_filas_B As Hashtable
    Public Shared gg_filas_C As Hashtable
    Public Shared gg_filas_L As Hashtable
    Public Shared gg_filas_P As Hashtable
    Public Shared gg_filas_T As Hashtable
    Public Shared gg_filas_VT As Hashtable
    ' Cachés por catálogo: nada las crea en otro sitio
    Public Shared gg_catalogo_elem As New Hashtable
    Public Shared gg_catalogo_grupo As New Hashtable
    Public Shared gg_es_solrilio As New Hashtable
    Public Shared gg_funcion As New Hashtable
    Public Shared gg_libreria_externa As New Hashtable
    Public Shared gg_libreria_general As New Hashtable
#End Region

#Region "Librerías"
    ''' <summary>
    ''' A Declare with no Ansi, Unicode or Auto modifier marshals String arguments as ANSI, and the
    ''' DLL is loaded only at the first call, so a missing file surfaces then as
    ''' DllNotFoundException.
    ''' </summary>
    Public Declare Function Desencripta Lib "EncriptaLorrolio.dll" Alias "Desencripta" (ByVal texto As String, ByVal clave As String) As IntPtr
    ''' <summary>
    ''' Boolean results and arguments are marshalled as a 4-byte Win32 BOOL by default.
    ''' </summary>
    Public Declare Function ConectarFtp Lib "FTP_LORROLIO.dll" Alias "ConectarFtp" (ByVal servidor As String, ByVal usuario As String, ByVal clave As String, ByVal pasivo As Boolean, ByVal opcion1 As Integer, ByVal opcion2 As Integer, ByVal opcion3 As Integer, ByVal opcion4 As Integer) As Boolean
    Public Declare Function DesconectarFtp Lib "FTP_LORROLIO.dll" Alias "DesconectarFtp" () As Boolean
    ''' <summary>
    ''' The Alias gives the exported name exactly, including its lowercase first letter, because
    ''' export lookup is case-sensitive.
    ''' </summary>
    Public Declare Function GetCurrentDirectory Lib "FTP_LORROLIO.dll" Alias "getCurrentDirectory" () As IntPtr
    Public Declare Function SetCurrentDirectory Lib "FTP_LORROLIO.dll" Alias "setCurrentDirectory" (ByVal ruta As String) As Boolean
    Public Declare Function GetFile Lib "FTP_LORROLIO.dll" Alias "getFile" (ByVal ruta As String, ByVal fichero As String, ByVal destino As String) As Boolean
    ''' <summary>
    ''' An IntPtr result is a native pointer, not a .NET string; the caller has to turn it into
    ''' text, for example with Marshal.PtrToStringAnsi.
    ''' </summary>
    Public Declare Function GetGroupsAndElements Lib "C_M_LORROLIO.dll" Alias "GetGroupsAndElements" (ByVal ruta As String) As IntPtr
    Public Declare Function GetSize Lib "C_M_LORROLIO.dll" Alias "GetSize" (ByVal ruta As String, ByVal posicion As Integer, ByVal opcion As Integer) As IntPtr
    Public Declare Function GetCalculaMedicion Lib "C_M_LORROLIO.dll" Alias "GetCalculaMedicion" (ByVal codigo As String) As Double
    Public Declare Function LeerCodigoJavaScript Lib "C_M_LORROLIO.dll" Alias "LeerCodigoJavaScript" (ByVal codigo As String, ByVal opcion As Integer) As Boolean
    ''' <summary>
    ''' These parameterless getters take no input, so what they return depends only on state held
    ''' inside the native library.
    ''' </summary>
    Public Declare Function GetPuntos Lib "C_M_LORROLIO.dll" Alias "GetPuntos" () As Double
    Public Declare Function GetPlus Lib "C_M_LORROLIO.dll" Alias "GetPlus" () As IntPtr
    Public Declare Function GetPuntosMinimo Lib "C_M_LORROLIO.dll" Alias "GetPuntosMinimo" () As Double
    Public Declare Function GetPuntosMaximo Lib "C_M_LORROLIO.dll" Alias "GetPuntosMaximo" () As Double
    Public Declare Function GetIncrementoEspecial Lib "C_M_LORROLIO.dll" Alias "GetIncrementoEspecial" () As Double
    Public Declare Function GetIgnoraIncrementoEspecial Lib "C_M_LORROLIO.dll" Alias "GetIgnoraIncrementoEspecial" () As Boolean
    Public Declare Function GetEspecialAlto Lib "C_M_LORROLIO.dll" Alias "GetEspecialAlto" () As Boolean
    Public Declare Function GetEspecialAncho Lib "C_M_LORROLIO.dll" Alias "GetEspecialAncho" () As Boolean
    Public Declare Function GetEspecialFondo Lib "C_M_LORROLIO.dll" Alias "GetEspecialFondo" () As Boolean
    Public Declare Function GetResumen Lib "C_M_LORROLIO.dll" Alias "GetResumen" () As IntPtr
    Public Declare Function GetTexto Lib "C_M_LORROLIO.dll" Alias "GetTexto" () As IntPtr
    Public Declare Function GetReferencia Lib "C_M_LORROLIO.dll" Alias "GetReferencia" () As IntPtr
    Public Declare Function GetMedicion Lib "C_M_LORROLIO.dll" Alias "GetMedicion" () As IntPtr
    Public Declare Function GetUnidad Lib "C_M_LORROLIO.dll" Alias "GetUnidad" (ByVal codigo As String) As IntPtr
    ''' <summary>
    ''' ByRef passes the address of longitud, so the library can write into it; a VB Long is 64 bits
    ''' wide.
    ''' </summary>
    Public Declare Function EmfToBmp Lib "C_M_LORROLIO.dll" Alias "EmfToBmp" (ByVal fichero As String, ByVal opcion As Integer, ByRef longitud As Long, ByVal ancho As Integer, ByVal alto As Integer) As IntPtr

    ''' <summary>Decrypts a file through the one declaration, frmProgresoDescarga's.</summary>
    Public Shared Function DesencriptaFichero(ByVal clave As String, ByVal archivo_in As String, ByVal archivo_out As String) As Boolean
        ' Returns frmProgresoDescarga's result unchanged, so success and failure are decided
        ' there.
        Return frmProgresoDescarga.DesencriptaFichero(clave, archivo_in, archivo_out)
    End Function
#End Region

End Class

''' <summary>The store under its other name.</summary>
Public Class SharedState
    Inherits AppData
End Class

End Namespace

Namespace nspaceLannerix.AppGlobals
    ''' <summary>The store as seen from inside Namespace nspaceLannerix.</summary>
    Public Class AppData
        Inherits Global.AppGlobals.AppData
    End Class
    ''' <summary>
    ''' The Global. prefix matters here: inside nspaceLannerix.AppGlobals, a bare AppData would bind
    ''' to the AppData class declared just above rather than directly to the store.
    ''' </summary>
    Public Class SharedState
        Inherits Global.AppGlobals.AppData
    End Class
End Namespace

Namespace App.Text
    ''' <summary>The store under its App.Text name.</summary>
    Public Class SharedState
        Inherits Global.AppGlobals.AppData
    End Class
End Namespace
