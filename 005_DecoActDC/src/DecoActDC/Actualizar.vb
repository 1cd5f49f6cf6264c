Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports ICSharpCode.SharpZipLib.Zip
Imports Launcher.Support

Namespace DecoActDC
Public Class Actualizar

    Public Enum tipoMsg
        msgGeneral = 0
        msgConCajaInfo = 1
    End Enum

    Public Enum botones
        OKCancel = 0
        OKOnly = 1
        YesNo = 2
        RetryCancel = 3
        ActualizarCancelar = 4
        Ninguno = 5
    End Enum

    Public Enum iconos
        Exclamacion = 0
        Informacion = 1
        Alerta = 2
        Descarga = 3
        Pregunta = 4
    End Enum

#Region "Declaraciones API de Windows"

    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal Proceso As IntPtr, _
    ByVal ValorMinimo As Int32, ByVal ValorMaximo As Int32) As Boolean

#End Region

    Private Shared controlesTraducidos As ArrayList = New ArrayList

    ''' <summary>
    ''' Obtiene de registro los datos necesarios para discriminar los catálogos a actualizar y el path de LotusEXE
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function obtenerDatosClavesReg() As Boolean

        Dim CARPETA As String = Resources.SIN_TRADUCCION_cadenaVacia

        Try
            escribirFicheroLog(Resources.SIN_TRADUCCION_obteniendoDatosReg)
            'abrimos la ruta del registro
            escribirFicheroLog(Resources.SIN_TRADUCCION_abriendolaRutaReg)
            Dim rkCatalogosSky As Microsoft.Win32.RegistryKey
            Dim rkCatalogosDeco As Microsoft.Win32.RegistryKey
            Dim rkCarpetas As Microsoft.Win32.RegistryKey

            '**********************************
            ' COMPROBAMOS LAS CARPETAS DE COMUNICACIÓN CON EL DECO
            '**********************************

            Try
                CARPETA = Resources.LABEL_ERROR_TITULO
                'obtenemos las claves necesarias de registro
                rkCarpetas = Registry.LocalMachine.OpenSubKey(Resources.SIN_TRADUCCION_rutaLotus, Microsoft.Win32.RegistryKeyPermissionCheck.ReadSubTree, System.Security.AccessControl.RegistryRights.ExecuteKey)
                If rkCarpetas Is Nothing Then
                    Msg(Resources.SIN_TRADUCCION_errorAbrirClavesReg, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                    escribirFicheroLog(Resources.SIN_TRADUCCION_errorAbrirClavesReg1)
                    Return False
                End If
            Catch ex As Exception
                escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioExportacion & ex.ToString)
                Return False
            End Try

            Try
                gg_rutaTmpDecoAct = rkCarpetas.GetValue(Resources.SIN_TRADUCCION_rutaTmpDecoAct, Resources.SIN_TRADUCCION_cadenaVacia)
                If gg_rutaTmpDecoAct.Trim.Length > 0 Then

                    If Not Directory.Exists(gg_rutaTmpDecoAct.Trim) Then
                        Msg(Resources.SIN_TRADUCCION_rutaTmpDecoAct1, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                        escribirFicheroLog(Resources.SIN_TRADUCCION_erroRutaTmpDecoAct)
                        Return False
                    End If
                Else
                    escribirFicheroLog(Resources.SIN_TRADUCCION_unidadRootLotus2)
                    Return False
                End If

                If Not gg_rutaTmpDecoAct.Substring(gg_rutaTmpDecoAct.Length - 1, 1) = Resources.SIN_TRADUCCION_barra Then
                    gg_rutaTmpDecoAct = gg_rutaTmpDecoAct & Resources.SIN_TRADUCCION_barra
                End If

            Catch ex As Exception
                escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioImportacion & ex.ToString)
                Return False
            End Try


            Try
                gg_rutaPathDecoActDC = rkCarpetas.GetValue(Resources.SIN_TRADUCCION_rutaPathDecoAct, Resources.SIN_TRADUCCION_cadenaVacia)
                If gg_rutaPathDecoActDC.Trim.Length > 0 Then

                    If Not Directory.Exists(gg_rutaPathDecoActDC.Trim) Then
                        Msg(Resources.SIN_TRADUCCION_rutaPathDecoAct1, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                        escribirFicheroLog(Resources.SIN_TRADUCCION_erroRutaPathDecoAct)
                        Return False
                    End If
                Else
                    Msg(Resources.SIN_TRADUCCION_rutaPathDecoAct2, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                    escribirFicheroLog(Resources.SIN_TRADUCCION_unidadRootLotus)
                    Return False
                End If

                If Not gg_rutaPathDecoActDC.Substring(gg_rutaPathDecoActDC.Length - 1, 1) = Resources.SIN_TRADUCCION_barra Then
                    gg_rutaPathDecoActDC = gg_rutaPathDecoActDC & Resources.SIN_TRADUCCION_barra
                End If

            Catch ex As Exception
                escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion & ex.ToString)
                Return False
            End Try


            '**********************************
            ' COMPROBAMOS LAS CARPETAS DE CATÁLOGOS DEL DECO
            '**********************************

            Try
                CARPETA = Resources.SIN_TRADUCCION_carpetaCatalogosDeco
                'obtenemos las claves necesarias de registro
                rkCatalogosDeco = Registry.LocalMachine.OpenSubKey(Resources.SIN_TRADUCCION_catalogosDecoPath, Microsoft.Win32.RegistryKeyPermissionCheck.ReadSubTree, System.Security.AccessControl.RegistryRights.ExecuteKey)
                If rkCatalogosDeco Is Nothing Then
                    Msg(Resources.SIN_TRADUCCION_errorAbrirClavesReg2, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                    escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion1)
                    Return False
                End If
            Catch ex As Exception
                escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion2 & ex.ToString)
                Return False
            End Try


            Try
                gg_rutaCatalogosDeco = rkCatalogosDeco.GetValue(Resources.SIN_TRADUCCION_rutaCatalogosDeco, Resources.SIN_TRADUCCION_cadenaVacia)

                If gg_rutaCatalogosDeco.Trim.Length > 0 Then
                    If Not Directory.Exists(gg_rutaCatalogosDeco.Trim) Then
                        Msg(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion3, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                        escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion4)
                        Return False
                    End If
                Else
                    Msg(Resources.SIN_TRADUCCION_rutaActualizacionCatalogosDECO, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                    escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion5)
                    Return False
                End If

                If Not gg_rutaCatalogosDeco.Substring(gg_rutaCatalogosDeco.Length - 1, 1) = Resources.SIN_TRADUCCION_barra Then
                    gg_rutaCatalogosDeco = gg_rutaCatalogosDeco & Resources.SIN_TRADUCCION_barra
                End If
            Catch ex As Exception
                escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion6 & ex.ToString)
                Return False
            End Try

            '**********************************
            ' VALOR DE LA CLAVE DE CATÁLOGOS AUTORIZADOS
            '**********************************
            Try
                gg_catalogosAutorizados = rkCatalogosDeco.GetValue(Resources.SIN_TRADUCCION_catalogosAutorizados)
            Catch ex As Exception
                escribirFicheroLog(Resources.SIN_TRADUCCION_errorCatalogosAutorizados)
                Return False
            End Try

            '*****************************************
            ' COMPROBAMOS LAS CARPETAS DE CATALOGOS SKY
            '*****************************************
            Try
                rkCatalogosSky = Registry.LocalMachine.OpenSubKey(Resources.SIN_TRADUCCION_catalogosSkyPath, Microsoft.Win32.RegistryKeyPermissionCheck.ReadSubTree, System.Security.AccessControl.RegistryRights.ExecuteKey)
                If rkCatalogosSky Is Nothing Then
                    Msg(Resources.SIN_TRADUCCION_errorAbrirClavesReg3, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                    Return False
                Else
                    gg_rutaCatalogos = rkCatalogosSky.GetValue(Resources.SIN_TRADUCCION_rutaCatalogosSky, Resources.SIN_TRADUCCION_cadenaVacia)
                    If gg_rutaCatalogos.Trim.Length > 0 Then
                        If Not Directory.Exists(gg_rutaCatalogos.Trim) Then
                            Msg(Resources.SIN_TRADUCCION_errorCarpetaCatalogosSky & gg_rutaCatalogos & Resources.SIN_TRADUCCION_puntoCarpetaSky, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                            escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion8 & gg_rutaCatalogos & Resources.SIN_TRADUCCION_puntoCarpetaSky1)
                            Return False
                        End If
                    Else
                        Msg(Resources.SIN_TRADUCCION_rutaActualizacionCatalogosSKY, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Exclamacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                        escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion9)
                        Return False
                    End If
                End If

                If Not gg_rutaCatalogos.Trim.Substring(gg_rutaCatalogos.Trim.Length - 1, 1) = Resources.SIN_TRADUCCION_barra Then
                    gg_rutaCatalogos = gg_rutaCatalogos.Trim & Resources.SIN_TRADUCCION_barra
                End If
            Catch ex As Exception
                escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion10 & ex.ToString)
                Return False
            End Try

            Return True
        Catch ex As Exception
            Msg(Resources.SIN_TRADUCCION_errorClavesRegitroDecoAct & CARPETA & Resources.SIN_TRADUCCION_nostenido, Resources.LABEL_ERROR_TITULO, botones.OKOnly, iconos.Alerta, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorObteniendoCarpetasIntercambioActualizacion11 & ex.ToString)
            Return False
        Finally
            escribirFicheroLog(Resources.SIN_TRADUCCION_finObtenerDatosReg)
            escribirFicheroLog(Resources.SIN_TRADUCCION_obteniendoDatosReg)
        End Try

    End Function

    ''' <summary>
    ''' Comprueba la conexión con la bbdd de DECOACTDC
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function conexionDecoActDC() As Boolean
        Try
            gg_cnDecoActDC = New OleDb.OleDbConnection(Resources.SIN_TRADUCCION_con & Path.Combine(Application.StartupPath, Resources.SIN_TRADUCCION_decoactdc_mdb) & Resources.SIN_TRADUCCION_pwd2 & Path.Combine(Application.StartupPath, Resources.SIN_TRADUCCION_decoactdc_bd) & Resources.SIN_TRADUCCION_pwd)
            Return True
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorConexionDecoActDC & ex.ToString)
            Return False
        End Try
    End Function

    ''' <sumary>
    ''' Conecta con la bbdd del catálogo pasada por parámetro
    ''' </sumary>
    Public Shared Function Conexion(catalogo As String) As OleDb.OleDbConnection
        Try
            gg_cnCatalogo = New OleDb.OleDbConnection(Resources.SIN_TRADUCCION_con & Path.Combine(Application.StartupPath, Resources.SIN_TRADUCCION_decoactdc_mdb) & Resources.SIN_TRADUCCION_pwd2 & gg_rutaCatalogos & catalogo & Resources.SIN_TRADUCCION_pwd3)
            If (gg_cnCatalogo.State = ConnectionState.Closed) Then gg_cnCatalogo.Open()
            Return gg_cnCatalogo
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_with_ & ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Comprueba la conexión con la bbdd de idiomas
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function conexionIdiomas() As Boolean
        Try
            gg_cnIdiomas = New OleDb.OleDbConnection(Resources.SIN_TRADUCCION_con & Path.Combine(Application.StartupPath, Resources.SIN_TRADUCCION_decoactdc_mdb) & Resources.SIN_TRADUCCION_pwd2 & Path.Combine(Application.StartupPath, Resources.SIN_TRADUCCION_decoact_lng_mdb) & Resources.SIN_TRADUCCION_pwd)
            Return True
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_with_ & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Realiza la conexión ftp
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function conexionFTP(p_cad_des As String,
                                       Optional ByRef servidor_bbdd As String = Nothing,
                                       Optional ByRef usuario_bbdd As String = Nothing,
                                       Optional ByRef clave_bbdd As String = Nothing,
                                       Optional ByRef bbdd As String = Nothing,
                                       Optional ByRef ruta As String = Nothing) As Boolean
        Dim datos_configuracion() As String
        Dim servidor_ftp As String
        Dim usuario_ftp As String
        Dim clave_ftp As String
        Dim ruta_fichero_interes As String
        Dim conexion_realizada As Boolean
        Dim contador_conexiones As Integer
        Try
            servidor_ftp = String.Empty
            ruta_fichero_interes = String.Empty
            usuario_ftp = String.Empty
            clave_ftp = String.Empty
            conexion_realizada = False
            contador_conexiones = 0

            'OBTENEMOS LOS DATOS PARA CONECTAR POR FTP
            datos_configuracion = p_cad_des.Split(ControlChars.Lf)
            For i As Integer = 0 To datos_configuracion.Length - 1
                If datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_servidor_ftp_1) Then
                    servidor_ftp = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_usuario_ftp_3) Then
                    usuario_ftp = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_clave_ftp_1) Then
                    clave_ftp = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_servidor_ora_1) Then
                    servidor_bbdd = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_bbdd_ora_2) Then
                    bbdd = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_usuario_ora_2) Then
                    usuario_bbdd = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_clave_ora_1) Then
                    clave_bbdd = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_ruta_fichero_interes) Then
                    ruta_fichero_interes = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                    ruta = ruta_fichero_interes
                End If
            Next

            contador_conexiones = 0
            Do
                conexion_realizada = GlobalState.ConectarFtp(servidor_ftp, usuario_ftp, clave_ftp, gg_conexion_activa_ftp, 0, 0, 0, 0)
                contador_conexiones = contador_conexiones + 1
            Loop Until (contador_conexiones = 3) Or conexion_realizada = True

            'procesamos la descarga
            If Not conexion_realizada Then
                escribirFicheroLog(Resources.SIN_TRADUCCION_error_conectar_ftp_7)
                Return False
            Else
                If ruta_fichero_interes.Trim.Length > 0 Then
                    GlobalState.SetCurrentDirectory(ruta_fichero_interes)
                End If
            End If

            'todo ha ido bien
            Return True
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_error_conectar_ftp_8 & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Función que nos comprueba si la aplicación está abierta varias veces
    ''' </summary>
    ''' <param name="p_processName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function CuantasVecesAbierto(ByVal p_processName As String) As Integer
        Try
            '-----------------------------------------------
            'decalramos variables y objetos necesarios
            '----------------------------------------------
            Dim instancia As Process
            Dim contador As Integer = 0
            '-----------------------------------------------
            'recorremos los procesos para comprobar si ya hay unxa abierta
            '----------------------------------------------
            For Each instancia In Process.GetProcesses
                '-----------------------------------------------
                'comparamos el nombre del proceso con el pasado
                'por parámetro
                '----------------------------------------------
                If instancia.ProcessName.ToString.Trim.ToUpper = p_processName Then
                    contador = contador + 1
                End If
            Next
            Return contador
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorComprobarProcesos & ex.ToString)
            Return 1
        End Try

    End Function

    Public Shared Function comprobarProcesos() As Boolean
        Try
            Dim continua As Boolean
            Dim resultadoComprobarAbierto As Integer = 0
            Dim resultadoActualizar As Integer = 0

            'comprobamos si el decoact.exe está abierto
            resultadoComprobarAbierto = CuantasVecesAbierto(Resources.SIN_TRADUCCION_decoact)

            If resultadoComprobarAbierto = -1 Or resultadoComprobarAbierto > 1 Then
                Return False
            Else
                continua = True
                While (continua)
                    continua = False
                    'comprobamos si Internet Explorer está cerrado
                    resultadoActualizar = CuantasVecesAbierto(Resources.SIN_TRADUCCION_iexplore)
                    'si sigue abierto informamos al usuario de que debe cerrarlo para seguir actualizando
                    If resultadoActualizar > 0 Then
                        'mostramos el mensaje pidiendo que cierre Internet Explorer
                        If Msg(Resources.LABEL_CERRARECD_INFO, Resources.SIN_TRADUCCION_titAviso, botones.RetryCancel, iconos.Informacion, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia, 185) = Mensaje.respuesta.reintentar Then

                            'volvemos a intentar
                            espera(2)
                            continua = True
                        Else
                            'el usuario ha cancelado
                            Return False
                        End If
                    End If
                End While
            End If

            'si llegamos hasta aquí todo ha ido correcto, podemos continuar
            Return True
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_with_2 & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Obtine el tamaño de la exportacion
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function tamañoExportacion() As Long
        Dim tam As Long = 0
        Try
            'abrimos la conexión si no lo estuviera
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()

            'calculamos el tamaño dl fichero de la exportación
            gg_cm = gg_cnCatalogo.CreateCommand
            gg_cm.CommandText = Resources.SIN_TRADUCCION_selectSumTamExp
            tam = gg_cm.ExecuteScalar

            'calculamos el tamaño dl fichero de la exportación
            gg_cm = gg_cnCatalogo.CreateCommand
            gg_cm.CommandText = Resources.SIN_TRADUCCION_selectSumTamExp1
            tam = tam + gg_cm.ExecuteScalar

            'calculamos el tamaño dl fichero de la exportación
            gg_cm = gg_cnCatalogo.CreateCommand
            gg_cm.CommandText = Resources.SIN_TRADUCCION_selectSumTamExp2
            tam = tam + gg_cm.ExecuteScalar

            'calculamos el tamaño dl fichero de la exportación
            gg_cm = gg_cnCatalogo.CreateCommand
            gg_cm.CommandText = Resources.SIN_TRADUCCION_selectSumTamExp3
            tam = tam + gg_cm.ExecuteScalar

            Return tam
        Catch ex As Exception
            Return tam
        End Try
    End Function

    ''' <summary>
    ''' Realiza una espera de p_tiempo segundos
    ''' </summary>
    ''' <param name="p_tiempo"></param>
    ''' <remarks></remarks>
    Public Shared Sub espera(ByVal p_tiempo As Integer)
        Try
            Dim tinicio As DateTime = Now
            Dim tfin As DateTime
            Dim transcurrido As TimeSpan
            Do
                tfin = Now
                transcurrido = tfin.Subtract(tinicio)
            Loop Until (transcurrido.TotalSeconds > p_tiempo)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Devuelve la version del ejecutable de decoact
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function versionDecoAct() As String
        Dim version_decoact As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim info_exe As FileVersionInfo


        Try
            info_exe = FileVersionInfo.GetVersionInfo(Path.Combine(Application.StartupPath, gg_fichero_ejecutable))
            version_decoact = info_exe.FileVersion

            Dim version_descompuesta() As String = version_decoact.Split("."c)

            If version_descompuesta.Length >= 3 Then
                version_decoact = version_descompuesta(0) & Resources.SIN_TRADUCCION_punto & version_descompuesta(1) & Resources.SIN_TRADUCCION_punto & version_descompuesta(2)
            End If

            Return version_decoact
        Catch ex As Exception
            Return Resources.SIN_TRADUCCION_cadenaVacia
        End Try
    End Function

    ''' <summary>
    ''' Procesa la actualización de DecoActDC
    ''' </summary>
    ''' <param name="p_opcion">Indica si se va a actualizar o no</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function actualizarDecoActDC(ByVal p_opcion As Boolean) As Boolean
        Dim version_decoact As String = String.Empty
        Dim reader As StreamReader = Nothing
        Dim cadena_des As String = String.Empty
        Dim cad_versiones As String
        Dim datos_configuracion() As String = Nothing
        Dim servidor_ftp As String = String.Empty
        Dim ruta_interes As String = String.Empty
        Dim usuario_ftp As String = String.Empty
        Dim clave_ftp As String = String.Empty
        Dim ruta_web As String = String.Empty
        Dim cadena_respuesta As String = String.Empty
        Dim listacarpetas_ordenada As String() = Nothing
        Dim fic_versiones As String = String.Empty
        Dim cad_final As String = String.Empty
        Dim actualizacion_enviroment As Boolean
        Dim version_actual() As String
        Dim nueva_version As String
        Dim version_lista() As String
        Dim reader_versiones As StreamReader
        Dim tipo_msg As tipoMsg
        Dim conexion_realizada As Boolean
        Dim contador_conexiones As Integer = 0

        Try
            escribirFicheroLog(Resources.SIN_TRADUCCION_comprobarActualizacion)
            If Not (p_opcion) Then Return False

            'borramos el fichero final si cupiera la posibilidad que estuviera en el disco
            If System.IO.File.Exists(System.IO.Path.Combine(gg_rutaTmpDecoAct, gg_fichero_actualizacion)) Then
                System.IO.File.Delete(System.IO.Path.Combine(gg_rutaTmpDecoAct, gg_fichero_actualizacion))
            End If

            '--------------------------------------------------------------------
            '--Obtenemos la versión actual del ejecutable de decoact
            '--------------------------------------------------------------------
            version_decoact = FileVersionInfo.GetVersionInfo(Path.Combine(Application.StartupPath, gg_fichero_ejecutable)).FileVersion

            '**********************************
            ' CARGO EL CONTENIDO DEL FICHERO DONDE SE SUSTITUYEN LOS DATOS
            ' DE CONEXIÓN CON FTP
            '**********************************
            If Not (GlobalState.DesencriptaFichero(gg_clave_desencripta_indices, Path.Combine(Application.StartupPath, gg_fichero_ftp_decoact_enc), Path.Combine(Application.StartupPath, gg_fichero_ftp_decoact_des))) Then
                escribirFicheroLog(Resources.SIN_TRADUCCION_error_conectar_ftp_13)
                Return False
            End If

            '**********************************
            ' LECTURA DEL FICHERO DESENCRIPTADO
            '**********************************
            If Not (File.Exists(Path.Combine(Application.StartupPath, gg_fichero_ftp_decoact_des))) Then
                escribirFicheroLog(Resources.SIN_TRADUCCION_ficheroNoExiste & gg_fichero_ftp_decoact_des & Resources.SIN_TRADUCCION_existe)
                Return False
            End If

            reader = New StreamReader(Path.Combine(Application.StartupPath, gg_fichero_ftp_decoact_des))
            cadena_des = reader.ReadToEnd
            reader.Close()
            File.Delete(Path.Combine(Application.StartupPath, gg_fichero_ftp_decoact_des))

            '*************************************************************************
            '-- OBTENER LOS DATOS PARA CONECTAR POR INTERNET
            '*************************************************************************
            datos_configuracion = cadena_des.Split(ControlChars.Lf)
            For i As Integer = 0 To datos_configuracion.Length - 1
                If datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_servidor_ftp_1) Then
                    servidor_ftp = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_ruta_fichero_interes) Then
                    ruta_interes = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_usuario_ftp_3) Then
                    usuario_ftp = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                ElseIf datos_configuracion(i).StartsWith(Resources.SIN_TRADUCCION_clave_ftp_1) Then
                    clave_ftp = datos_configuracion(i).Substring(datos_configuracion(i).IndexOf(Resources.SIN_TRADUCCION_separador) + 1)
                End If
            Next

            '**********************************
            ' REALIZAMOS LA CONEXIÓN FTP
            '**********************************
            contador_conexiones = 0
            Do
                conexion_realizada = GlobalState.ConectarFtp(servidor_ftp, usuario_ftp, clave_ftp, gg_conexion_activa_ftp, 0, 0, 0, 0)
                contador_conexiones = contador_conexiones + 1
            Loop Until (contador_conexiones = 3) Or conexion_realizada = True

            'procesamos la descarga
            If Not conexion_realizada Then
                escribirFicheroLog(Resources.SIN_TRADUCCION_error_conectar_ftp_15)
                Return False
            End If

            GlobalState.SetCurrentDirectory(ruta_interes)

            '***********************************************************
            ' COMPROBAMOS QUE HAY CARPETAS DE ACTUALIZACIÓN DISPONIBLES
            ' EN LA CARPETA ACTUAL DEL SERVIDOR
            '***********************************************************
            ruta_web = Marshal.PtrToStringAnsi(GlobalState.GetCurrentDirectory())

            cadena_respuesta = Marshal.PtrToStringAnsi(GlobalState.GetFolders(ruta_web))

            '*********************************************************************
            '-- obtenemos las versiones disponibles ordenadas
            '*********************************************************************
            If cadena_respuesta.Trim.Length > 0 Then
                listacarpetas_ordenada = ordenarNumeroVersionActualizacion(cadena_respuesta.Split("?"c))
                ReDim Preserve listacarpetas_ordenada(listacarpetas_ordenada.Length - 2)
            Else
                Return False
            End If

            '*********************************************************************
            '-- obtenemos la versión disponible más moderna
            '*********************************************************************
            Dim j As Integer = 0
            actualizacion_enviroment = False
            nueva_version = String.Empty
            version_actual = version_decoact.Split("."c)
            For k As Integer = 0 To listacarpetas_ordenada.Length - 1
                If IsNumeric(listacarpetas_ordenada(k).Replace(Resources.SIN_TRADUCCION_punto, Resources.SIN_TRADUCCION_cadenaVacia)) Then
                    version_lista = listacarpetas_ordenada(k).Split("."c)
                    For l As Integer = 0 To version_lista.Length - 1
                        If CType(version_lista(l), Integer) < CType(version_actual(l), Integer) Then
                            actualizacion_enviroment = False
                            Exit For
                        ElseIf CType(version_lista(l), Integer) > CType(version_actual(l), Integer) Then
                            nueva_version = listacarpetas_ordenada(k)
                            actualizacion_enviroment = True
                            j = k
                            Exit For
                        End If
                    Next
                End If
            Next

            '*********************************************************************
            '-- Si hay versión más moderna leemos el nuevo fichero de versiones
            '*********************************************************************
            If actualizacion_enviroment Then
                fic_versiones = ruta_web & Resources.SIN_TRADUCCION_barraFtp & listacarpetas_ordenada(j)

                '*********************************************************************
                '-- LEEMOS EL NUEVO FICHER STE_VERSIONES_DECOACT.TXT
                '*********************************************************************
                contador_conexiones = 0
                Do
                    conexion_realizada = GlobalState.GetFile(fic_versiones, gg_fichero_info_actualizacion, gg_rutaTmpDecoAct & gg_fichero_info_actualizacion)
                    If conexion_realizada Then
                        Try
                            reader_versiones = New StreamReader(gg_rutaTmpDecoAct & gg_fichero_info_actualizacion, System.Text.Encoding.UTF7)
                            While reader_versiones.Peek >= 0
                                cad_final = cad_final & reader_versiones.ReadLine & Resources.SIN_TRADUCCION_fin_linea
                            End While
                            reader_versiones.Close()
                        Catch ex As Exception
                            cad_final = Resources.SIN_TRADUCCION_cadenaVacia
                        End Try

                    End If
                    contador_conexiones = contador_conexiones + 1
                Loop Until (contador_conexiones = 3) Or conexion_realizada

                cad_versiones = String.Empty
                If cad_final.Trim.Length > 0 Then
                    cad_versiones = Resources.SIN_TRADUCCION_nuevaActualizacion & nueva_version & Resources.SIN_TRADUCCION_desActualizacion
                    tipo_msg = tipoMsg.msgConCajaInfo
                Else
                    cad_versiones = Resources.SIN_TRADUCCION_nuevaActualizacion1 & nueva_version & Resources.SIN_TRADUCCION_desActualizacion1
                    tipo_msg = tipoMsg.msgGeneral
                End If

                '*********************************************************************
                '-- MUESTRO LA LISTA DE NUEVAS VERSIONES DISPONIBLES
                '*********************************************************************
                If (Msg(cad_versiones, Resources.LABEL_DECOACT, botones.ActualizarCancelar, iconos.Descarga, tipo_msg, cad_final, 0) = Mensaje.respuesta.actualizar) Then

                    'obtenemos el tamaño del fichero del servidor
                    Dim tamFicherosFTP As Long = GlobalState.GetLength(ruta_web & Resources.SIN_TRADUCCION_barraFtp & listacarpetas_ordenada(j), gg_fichero_actualizacion).ToString
                    'establecemos la ruta de descarga del fichero
                    gg_ruta_descarga = gg_rutaTmpDecoAct
                    'creamos el formulario de progreso
                    Dim frm As New frmProgreso(0, tamFicherosFTP, ruta_web & Resources.SIN_TRADUCCION_barraFtp & listacarpetas_ordenada(j), gg_ruta_descarga, gg_fichero_actualizacion, gg_fichero_exe_actualizacion)
                    frm.ShowDialog()

                    'si ha ido bien la descarga del fichero procedemos a realizar la actualización
                    If gg_fichero_descargado Then Return True
                    Return False
                Else
                    'no quieren actualizar
                    Return False
                End If
            Else
                'la versión del servidor no es más reciente por lo que no actualizamos
                Return False
            End If
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorActualizando19 & ex.ToString)
            Return False
        Finally
            escribirFicheroLog(Resources.SIN_TRADUCCION_finComprobarActualizacionWeb)
        End Try

    End Function

    ''' <summary>
    ''' Escribimos en fichero de logs la cadena pasada por parámetro
    ''' </summary>
    ''' <param name="p_texto"></param>
    ''' <remarks></remarks>
    Public Shared Sub escribirFicheroLog(ByVal p_texto As String)
        Try
            'abrimos el stream para la escritura de la línea en el fichero
            Dim writer As New StreamWriter(gg_ficheroLog, True)
            'añadimos al final la fecha y línea de error
            writer.WriteLine(Date.Now & Resources.SIN_TRADUCCION_espacioPVP & p_texto)
            writer.Flush()
            writer.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Descomprime un array de bytes pasados que se corresponden con un fichero zip
    ''' </summary>
    ''' <param name="array_libres"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function descomprimir(ByVal array_libres() As Byte) As Byte()
        Dim entry As ZipEntry
        Dim streamDescompreso As ZipInputStream
        Dim memoryFinal As MemoryStream
        Dim fileName As String
        Dim size As Integer
        Dim arrayDescomprimido() As Byte
        Dim count As Integer

        Try
            'creamos un stream de memoria para volcar el array de libres
            Dim memoryLibres As New MemoryStream(array_libres)
            'ahora cargamos ese stream en un stream de entrada del zip
            streamDescompreso = New ZipInputStream(memoryLibres)
            'cargamos la primera entrada del fichero
            entry = streamDescompreso.GetNextEntry
            'creamos el stream donde volcaremos el fichero descomprimido
            'de cada entrada
            memoryFinal = New MemoryStream
            fileName = Path.GetFileName(entry.Name)
            size = 0
            '------------------------------------------------------------------
            '--Cargamos el el stream final la entrada que nos interesa
            '------------------------------------------------------------------
            If Not (fileName = String.Empty) Then

                count = 2048
                Dim buffer(2048) As Byte
                Dim finproceso As Boolean = False

                While Not finproceso
                    count = streamDescompreso.Read(buffer, 0, buffer.Length)
                    If count > 0 Then
                        size = size + count
                        memoryFinal.Write(buffer, 0, count)
                    Else
                        finproceso = True
                    End If
                End While
                memoryFinal.Close()

            End If
            arrayDescomprimido = memoryFinal.GetBuffer
            memoryFinal.Close()

            'ajustamos el tamaño del array
            ReDim Preserve arrayDescomprimido(size - 1)

            'liberamos memoria y variables utilizadas
            liberaMemoria()

            Return arrayDescomprimido
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Busca en las unidades lógicas la que contiene la carpeta de catálogos
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function actualizarPor() As String
        Dim lista_unidades() As String
        Dim unidad As String
        Dim lista_carpetas() As String
        Dim carpeta As String

        Try
            escribirFicheroLog(Resources.SIN_TRADUCCION_buscarPenDrive)

            lista_unidades = System.IO.Directory.GetLogicalDrives()
            '---------------------------------------------------------
            '--Recorremos las unidades lógicas del equipo
            '---------------------------------------------------------
            For Each unidad In lista_unidades
                Try
                    'no entramos al disco con la raiz del sistema
                    If Not unidad = Resources.SIN_TRADUCCION_ruta_defecto Then
                        lista_carpetas = Directory.GetDirectories(unidad)
                        'recorremos cada carpeta del disco para ver si está la carpeta de catálogos dentro
                        For Each carpeta In lista_carpetas
                            If Directory.Exists(Path.Combine(unidad, gg_carpetaCatalogosCD)) Then
                                Return unidad
                            End If
                        Next
                    End If
                Catch ex As Exception
                End Try
            Next
            Return Resources.SIN_TRADUCCION_cadenaVacia
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorLotus & ex.ToString)
            Return Resources.SIN_TRADUCCION_cadenaVacia
        Finally
            escribirFicheroLog(Resources.SIN_TRADUCCION_finModificarPathPen)
        End Try
    End Function

    ''' <summary>
    ''' Separa la en un array de string formado por el carácter pasado por parámetro
    ''' </summary>
    ''' <param name="p_cadena"></param>
    ''' <param name="p_caracter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function separarCadena(ByVal p_cadena As String, ByVal p_caracter As String) As String()
        Dim cadena As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim salto As Boolean = False
        Dim cadena_divida(0) As String

        Try
            For i As Integer = 0 To p_cadena.Length - 1
                If p_cadena.Substring(i, 1) = p_caracter Then
                    salto = True
                Else
                    cadena = cadena & p_cadena.Substring(i, 1)
                End If

                If salto Then
                    cadena_divida(cadena_divida.Length - 1) = cadena
                    ReDim Preserve cadena_divida(cadena_divida.Length)
                    salto = False
                    cadena = Resources.SIN_TRADUCCION_cadenaVacia
                End If

            Next
            ReDim Preserve cadena_divida(cadena_divida.Length - 2)
            Return cadena_divida
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Muestra el mensaje en función de los datos
    ''' </summary>
    ''' <param name="p_texto">Texto que muestra el mensaje</param>
    ''' <param name="p_titulo">Titulo que muestra el mensaje</param>
    ''' <param name="p_boton">Indica el boton que debe de mostrars en el mensaje</param>
    ''' <param name="p_icono">Indica el icono que debe mostrarse en el mensaje</param>
    ''' <param name="p_cajaTexto">En el caso de que el mensaje tenga que mostrar información adicional</param>
    ''' <param name="p_textoInfo">Cadena a mostrar si se especifica como parámetro msgConCaja</param>
    ''' <remarks></remarks>
    Public Shared Function Msg(ByVal p_texto As String,
                               ByVal p_titulo As String,
                               ByVal p_boton As botones,
                               ByVal p_icono As iconos,
                               Optional ByVal p_cajaTexto As tipoMsg = tipoMsg.msgGeneral,
                               Optional ByVal p_textoInfo As String = "",
                               Optional ByVal p_altoForm As Integer = 0) As Mensaje.respuesta
        Dim mensajeForm As Mensaje = Nothing
        Try
            If (p_texto.Trim.Length > 0) Then
                mensajeForm = New Mensaje(p_titulo,
                                          p_texto,
                                          p_boton,
                                          p_icono,
                                          p_cajaTexto,
                                          p_textoInfo,
                                          p_altoForm)
                mensajeForm.ShowDialog()
            End If

            Return mensajeForm.g_respuesta

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Libera la memoria de los procesos al background
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub liberaMemoria()
        Try
            Dim proceso As Process = Process.GetCurrentProcess()
            SetProcessWorkingSetSize(proceso.Handle, -1, -1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Duplica las comillas simples de un valor que va dentro de un literal SQL
    ''' </summary>
    Private Shared Function escaparComillas(ByVal p_valor As String) As String
        If p_valor Is Nothing Then Return p_valor
        Return p_valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Borra un registro de la tabla de preferencias en función del nombre de preferencia pasado por parámetro
    ''' </summary>
    ''' <param name="p_nombre"></param>
    ''' <remarks></remarks>
    Public Shared Sub borrarRegistroTablaPreferencias(ByVal p_nombre As String)
        Try
            gg_cm = gg_cnDecoActDC.CreateCommand
            gg_cm.CommandText = Resources.SIN_TRADUCCION_deleteFromWhere & escaparComillas(p_nombre) & Resources.SIN_TRADUCCION_comillaSimple
            gg_cm.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorInterno & ex.TargetSite.Name & Resources.SIN_TRADUCCION_puntosCRLF & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inserta un registro en la tabla de preferencias
    ''' </summary>
    ''' <param name="p_nombre"></param>
    ''' <param name="p_valor"></param>
    ''' <remarks></remarks>
    Public Shared Sub insertraRegistroTablaPreferencias(ByVal p_nombre As String, ByVal p_valor As Object)
        Try
            gg_cm = gg_cnDecoActDC.CreateCommand
            gg_cm.CommandText = Resources.SIN_TRADUCCION_insertInto1 & escaparComillas(p_nombre) & Resources.SIN_TRADUCCION_insertInto2 + escaparComillas(Convert.ToString(p_valor)) + Resources.SIN_TRADUCCION_parentesis
            gg_cm.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorInterno & ex.TargetSite.Name & Resources.SIN_TRADUCCION_puntosCRLF & ex.ToString)
        End Try
    End Sub

    'O BJETIVO-        OBTIENE EL VALOR DE UNA FILA DE UNA
    '                  TABLA DE PREFERENCIAS A PARTIR DEL NOMBRE
    '                  DE LA PREFERENCIA
    'PARAMETROS-       P_NOMBRE--------NOMBRE DEL REGISTRO 
    '                                 DE LA TABLA DE 
    '                                 PREFERENCIAS
    'RETORNA-          RETORNA EL VALOR EN UN OBJETO
    'ULT. MODIF.-      18/02/2008
    '********************************************************
    Public Shared Function getRegistroTablaPreferencias(ByVal p_nombre As String) As Object
        Try
            gg_cm = gg_cnDecoActDC.CreateCommand
            gg_cm.CommandText = Resources.SIN_TRADUCCION_selectVAalor & escaparComillas(p_nombre) & Resources.SIN_TRADUCCION_comillaSimple
            Return gg_cm.ExecuteScalar
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorInterno & ex.TargetSite.Name & Resources.SIN_TRADUCCION_puntosCRLF & ex.ToString)
            Return Nothing
        End Try
    End Function

    '********************************************************
    'O BJETIVO-        COMPRUEBA SI EXISTEN TABLAS EN UNA 
    '                  BBDD BBDD ACCESS
    'PARAMETROS-       P_CN-------------CONEXION A UNA BBDD
    '                  P_NOMBRE_TABLA--NOMBRE DE LA TABLA
    'RETORNA-          BOOLEAN INDICANDO SI EXISTE O NO LA
    '                  TABLA
    'ULT. MODIF.-      11/02/2008
    '********************************************************
    Public Shared Function comprobarTablasBBDD(ByVal p_cn As OleDb.OleDbConnection, ByVal p_nombre_tabla As String) As Boolean
        Try
            'declaramos variables y objetos necesarios
            Dim ds As New DataSet()
            Dim ad As OleDb.OleDbDataAdapter
            '------------------------------------------
            '--
            'COMPROBAMOS QUE EXISTE LA TABLA DE PREFERENCIAS
            '--
            '-------------------------------------------
            Try
                ad = New OleDb.OleDbDataAdapter(Resources.SIN_TRADUCCION_comprobacion1 & p_nombre_tabla, p_cn)
                ad.Fill(ds, Resources.SIN_TRADUCCION_tablaComprobacion)
            Catch ex As Exception
                Return False
            End Try

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '********************************************************
    'O BJETIVO-        COMPRUEBA SI EXISTEN COLUMNAS EN UNA 
    '                  BBDD BBDD ACCESS
    'PARAMETROS-       P_CN-------------CONEXION A UNA BBDD
    '                  P_NOMBRE_tabla---NOMBRE DE LA TABLA
    '                  P_COLUMNA--------NOMBRE DE LA COLUMNA
    'RETORNA-          BOOLEAN INDICANDO SI EXISTE O NO LA
    '                  COLUMNA
    'ULT. MODIF.       16/02/2008
    '********************************************************
    Public Shared Function comprobarColumnasBBDD(ByVal p_cn As OleDb.OleDbConnection, ByVal p_nombre_tabla As String, ByVal p_columna As String) As Boolean
        Try
            'declaramos variables y objetos necesarios
            Dim ds As New DataSet()
            Dim ad As OleDb.OleDbDataAdapter

            'cargamos datos de la tabla
            Try
                ad = New OleDb.OleDbDataAdapter(Resources.SIN_TRADUCCION_selectFromWhere & p_columna & Resources.SIN_TRADUCCION_from & p_nombre_tabla, p_cn)
                ad.Fill(ds, Resources.SIN_TRADUCCION_tablaComprobacion)
            Catch ex As Exception
                Return False
            End Try

            Return True
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorInterno & ex.TargetSite.Name & Resources.SIN_TRADUCCION_puntosCRLF & ex.ToString)
            Return False
        End Try
    End Function

    Public Shared Sub cargarTextosIdioma()
        Dim rkDecoAct As Microsoft.Win32.RegistryKey
        Dim languageDeco As String = Resources.SIN_TRADUCCION_cadenaVacia

        Try

            If conexionIdiomas() Then
                'cargamos el idioma del Deco
                rkDecoAct = Registry.LocalMachine.OpenSubKey(Resources.SIN_TRADUCCION_catalogosDecoPath, Microsoft.Win32.RegistryKeyPermissionCheck.ReadSubTree, System.Security.AccessControl.RegistryRights.ExecuteKey)
                If rkDecoAct Is Nothing Then
                    'si no se obtienen los datos del registro saldran de forma predeterminada pero no es bloqueante
                    languageDeco = Resources.SIN_TRADUCCION_cadenaVacia
                Else
                    gg_LanguageDeco = rkDecoAct.GetValue(Resources.SIN_TRADUCCION_language, Resources.SIN_TRADUCCION_cadenaVacia)
                    If gg_LanguageDeco.Trim.Length = 0 Then
                        languageDeco = Resources.SIN_TRADUCCION_cadenaVacia
                    Else
                        languageDeco = gg_LanguageDeco
                    End If
                End If

                'si el gg_cnDecoActDC está cerrado lo abrimos
                If gg_cnDecoActDC.State = ConnectionState.Closed Then gg_cnDecoActDC.Open()

                'obtenemos si la tabla de preferencias existe y tieen los registros necesarios
                If languageDeco.Trim.Length = 0 Then
                    Dim valor As Object = getRegistroTablaPreferencias(Resources.SIN_TRADUCCION_idioma)

                    If valor Is Nothing Then
                        insertraRegistroTablaPreferencias(Resources.SIN_TRADUCCION_idioma, gg_idiomaPorDefecto)
                        languageDeco = gg_idiomaPorDefecto
                        gg_idiomaBBDDPreferencias = gg_idiomaPorDefecto
                    Else
                        languageDeco = valor
                        gg_idiomaBBDDPreferencias = valor
                    End If
                Else
                    borrarRegistroTablaPreferencias(Resources.SIN_TRADUCCION_idioma)
                    insertraRegistroTablaPreferencias(Resources.SIN_TRADUCCION_idioma, languageDeco)
                    gg_idiomaBBDDPreferencias = languageDeco
                End If

                'si existe la columna de preferencias definimos el dataAdatper a la columna
                'sino existe mostramos un mensaje informativo
                If comprobarColumnasBBDD(gg_cnIdiomas, Resources.SIN_TRADUCCION_idiomaTabla, languageDeco) Then
                    'obtenemos el dataview 
                    gg_ad = New OleDb.OleDbDataAdapter(Resources.SIN_TRADUCCION_select & languageDeco & Resources.SIN_TRADUCCION_fromIdioma, gg_cnIdiomas)
                    gg_ad.Fill(gg_dsIdiomas, Resources.SIN_TRADUCCION_resources)
                Else
                    Msg(Resources.SIN_TRADUCCION_errorLanguage, Resources.SIN_TRADUCCION_tituloIdioma, botones.OKOnly, iconos.Alerta, tipoMsg.msgGeneral, Resources.SIN_TRADUCCION_cadenaVacia)
                End If
            End If

        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorCargarIdioma & ex.ToString)
        End Try
    End Sub

    Public Shared Function traducir(ByRef texto As String) As String
        'variables para evaluar con la bbdd de idiomas
        Dim tabla() As DataRow

        Dim respuestaSinTrad As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim evaluar As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim textoTrad As String = Resources.SIN_TRADUCCION_cadenaVacia

        Dim palabra As String
        Dim palabras_sin_trad As ArrayList
        Dim contador_palabras As Integer

        Try
            textoTrad = texto

            '*********************************************************************************************
            '-- si no hay datos en la tabla no traducimos nada
            '*********************************************************************************************
            If gg_dsIdiomas.Tables(Resources.SIN_TRADUCCION_resources) Is Nothing Then
                Return textoTrad.Replace(Resources.SIN_TRADUCCION_oneDobleAlmohadilla, Resources.SIN_TRADUCCION_cadenaVacia)
            ElseIf gg_dsIdiomas.Tables(Resources.SIN_TRADUCCION_resources).Rows.Count = 0 Then
                Return textoTrad.Replace(Resources.SIN_TRADUCCION_oneDobleAlmohadilla, Resources.SIN_TRADUCCION_cadenaVacia)
            End If

            '*********************************************************************************************
            '-- obtenemenos los elementos sin traducir entre ##
            '*********************************************************************************************
            palabras_sin_trad = New ArrayList
            contador_palabras = 0
            palabra = Resources.SIN_TRADUCCION_cadenaVacia

            For i As Integer = 0 To texto.Length - 1
                palabra = texto(i)

                'si lo secciona dentro del sin traducir
                If contador_palabras = 1 Then
                    If palabra = Resources.SIN_TRADUCCION_nostenido Then
                        evaluar = evaluar & palabra
                        contador_palabras = 0
                        palabras_sin_trad.Add(respuestaSinTrad)
                        respuestaSinTrad = Resources.SIN_TRADUCCION_cadenaVacia
                    Else
                        respuestaSinTrad = respuestaSinTrad & palabra
                    End If
                Else
                    If palabra = Resources.SIN_TRADUCCION_tenido Then
                        contador_palabras = 1
                    End If
                    evaluar = evaluar & palabra
                End If
            Next

            evaluar = evaluar.Replace(Resources.SIN_TRADUCCION_oneDobleAlmohadilla, Resources.SIN_TRADUCCION_symbol)

            '*********************************************************************************************
            '-- buscamos el texto a traducir con la bbdd de idiomas en función del código de idioma y su traducción
            '*********************************************************************************************
            tabla = gg_dsIdiomas.Tables(Resources.SIN_TRADUCCION_resources).Select(Resources.SIN_TRADUCCION_selectWhere & escaparComillas(evaluar) & Resources.SIN_TRADUCCION_comillaSimple)

            If tabla.Length > 0 Then
                If tabla(0)(1) IsNot DBNull.Value Then
                    texto = tabla(0)(1)

                Else
                    texto = evaluar
                End If

                For i As Integer = 0 To palabras_sin_trad.Count - 1
                    If texto.Contains(Resources.SIN_TRADUCCION_symbol) Then
                        texto = texto.Substring(0, texto.IndexOf(Resources.SIN_TRADUCCION_symbol) + 2).Replace(Resources.SIN_TRADUCCION_symbol, palabras_sin_trad(i) & texto.Substring(texto.IndexOf(Resources.SIN_TRADUCCION_symbol) + 2))
                    Else
                        Exit For
                    End If
                Next
            End If

            Return texto

        Catch ex As Exception
            'se ha podido producir un error al traducir la cadena pasada por fallos en el idioma o algo similar, contemplamos esta posibilidad
            'y en caso de que se produzca y no esté traducida la cadena será porque no encuentra el string a comparar como un código de traducción,
            'por lo que llenaremos el textoTrad con el valor que le llega para que de esta forma se evite que se muestre un string en blanco.
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorInterno & ex.TargetSite.Name & Resources.SIN_TRADUCCION_puntosCRLF & ex.ToString)
            texto = textoTrad
            Return textoTrad
        End Try
    End Function


    Public Shared Sub traducir(ByVal control As Windows.Forms.Control)
        Dim tabla() As DataRow

        If gg_dsIdiomas.Tables(Resources.SIN_TRADUCCION_resources) IsNot Nothing Then
            'rellenamos la tabla con los datos del dataset a recorrer
            Procesar_Control(control)

            If Not (control.Text.Trim.Length > 0) Then Exit Sub

            tabla = gg_dsIdiomas.Tables(Resources.SIN_TRADUCCION_resources).Select(Resources.SIN_TRADUCCION_selectWhere & escaparComillas(control.Text) & Resources.SIN_TRADUCCION_comillaSimple)

            'evaluamos que esté en el array
            If tabla.Length > 0 Then
                If tabla(0)(1) IsNot DBNull.Value Then
                    control.Text = tabla(0)(1)
                End If
            End If
        End If
    End Sub

    '********************************************************
    'OBJETIVO-         A PARTIR DE UN CONTROL TRADUCE
    '                  RECURSIVAMENTE SUS CONTROLES HIJO SI 
    '                  LOS TUVIERA
    'PARAMETROS-       CONTROL-----EL CONTROL PADRE
    'ULT. MODIF        18/05/2009
    '********************************************************
    Private Shared Sub Procesar_Control(ByVal control As Windows.Forms.Control)
        Dim idioma() As DataRow
        'variables para evaluar con la bbdd de idiomas
        Dim tb_control As Windows.Forms.Control

        'en caso de tener más controles en su interior
        '--
        'llamada recursiva sobre sus controles hijos
        '--
        For Each tb_control In control.Controls
            If tb_control.HasChildren Then
                Procesar_Control(tb_control)
            End If

            'en el caso de ser un listvie traducimos las cabeceras
            If TypeOf tb_control Is Windows.Forms.ListView Then
                For i As Integer = 0 To CType(tb_control, Windows.Forms.ListView).Columns.Count - 1
                    Dim texto As String = CType(tb_control, Windows.Forms.ListView).Columns(i).Text

                    idioma = gg_dsIdiomas.Tables(Resources.SIN_TRADUCCION_resources).Select(Resources.SIN_TRADUCCION_selectWhere & escaparComillas(texto) & Resources.SIN_TRADUCCION_comillaSimple)

                    If idioma.Length > 0 Then
                        If idioma(0)(1) IsNot DBNull.Value Then
                            CType(tb_control, Windows.Forms.ListView).Columns(i).Text = idioma(0).Item(1)
                        End If
                    End If
                Next
            End If

            idioma = gg_dsIdiomas.Tables(Resources.SIN_TRADUCCION_resources).Select(Resources.SIN_TRADUCCION_selectWhere & escaparComillas(tb_control.Text) & Resources.SIN_TRADUCCION_comillaSimple)

            'evaluamos que esté en el array
            If idioma.Length > 0 Then
                If idioma(0)(1) IsNot DBNull.Value Then
                    tb_control.Text = idioma(0)(1)
                End If
            End If

            controlesTraducidos.Add(tb_control.Name)
        Next
    End Sub

    '-------------------------------------------------------------------------------------
    '-- FUNCION PARA ORDENAR EL ARRAY DE FICHEROS POR CODIGO DE CATALOGO
    '-------------------------------------------------------------------------------------
    Public Shared Function ordenarFicheros(ByVal p_ficheros() As String) As String()
        Dim i As Integer
        Dim temp As String
        Dim j As Integer

        Dim aux() As String
        Dim aux1() As String

        Try
            'ordenamos el array en orden alfabético
            For i = 0 To p_ficheros.Length - 2
                For j = i + 1 To p_ficheros.Length - 1
                    If p_ficheros(i).Trim.Length > 0 And p_ficheros(j).Trim.Length > 0 AndAlso p_ficheros(i) > p_ficheros(j) Then
                        temp = p_ficheros(i)
                        p_ficheros(i) = p_ficheros(j)
                        p_ficheros(j) = temp
                    End If
                Next
            Next

            For i = 0 To p_ficheros.Length - 2
                For j = i + 1 To p_ficheros.Length - 1
                    aux = p_ficheros(i).Split("_"c)
                    aux1 = p_ficheros(j).Split("_"c)

                    If aux.Length = 3 And aux1.Length = 3 Then
                        If aux(0) = aux1(0) And aux(1) = aux1(1) Then
                            If IsNumeric(aux(2).Substring(0, aux(2).IndexOf(Resources.SIN_TRADUCCION_punto))) And IsNumeric(aux1(2).Substring(0, aux1(2).IndexOf(Resources.SIN_TRADUCCION_punto))) Then
                                If CType(aux(2).Substring(0, aux(2).IndexOf(Resources.SIN_TRADUCCION_punto)), Integer) > CType(aux1(2).Substring(0, aux1(2).IndexOf(Resources.SIN_TRADUCCION_punto)), Integer) Then
                                    temp = p_ficheros(i)
                                    p_ficheros(i) = p_ficheros(j)
                                    p_ficheros(j) = temp
                                End If
                            End If
                        Else
                            Exit For
                        End If
                    End If
                Next
            Next
            Return p_ficheros

        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorInterno & ex.TargetSite.Name & Resources.SIN_TRADUCCION_puntosCRLF & ex.ToString)
            Return p_ficheros
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    '-- FUNCION PARA ORDENAR EL ARRAY DE FICHEROS POR CODIGO DE CATALOGO
    '-------------------------------------------------------------------------------------
    Public Shared Function ordenarFicheros(ByVal p_ficheros As FileInfo()) As FileInfo()
        Dim i As Integer
        Dim temp As FileInfo
        Dim j As Integer

        Dim aux() As String
        Dim aux1() As String

        Try
            'ordenamos el array en orden alfabético
            For i = 0 To p_ficheros.Length - 2
                For j = i + 1 To p_ficheros.Length - 1
                    If p_ficheros(i).Name > p_ficheros(j).Name Then
                        temp = p_ficheros(i)
                        p_ficheros(i) = p_ficheros(j)
                        p_ficheros(j) = temp
                    End If
                Next
            Next

            For i = 0 To p_ficheros.Length - 2
                For j = i + 1 To p_ficheros.Length - 1
                    aux = p_ficheros(i).Name.Replace(p_ficheros(i).Extension, Resources.SIN_TRADUCCION_cadenaVacia).Split("_"c)
                    aux1 = p_ficheros(j).Name.Replace(p_ficheros(j).Extension, Resources.SIN_TRADUCCION_cadenaVacia).Split("_"c)

                    If aux.Length = 3 And aux1.Length = 3 Then
                        If aux(0) = aux1(0) And aux(1) = aux1(1) Then
                            If IsNumeric(aux(2)) And IsNumeric(aux1(2)) Then
                                If CType(aux(2), Integer) > CType(aux1(2), Integer) Then
                                    temp = p_ficheros(i)
                                    p_ficheros(i) = p_ficheros(j)
                                    p_ficheros(j) = temp
                                End If
                            End If
                        Else
                            Exit For
                        End If
                    End If
                Next
            Next
            Return p_ficheros
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorInterno & ex.TargetSite.Name & Resources.SIN_TRADUCCION_puntosCRLF & ex.ToString)
            Return p_ficheros
        End Try
    End Function

    Public Shared Function ordenarNumeroVersionActualizacion(ByVal p_carpetas() As String) As String()
        Dim i As Integer
        Dim temp As String
        Dim j As Integer
        Dim carpeta_ant() As String
        Dim carpeta_act() As String

        Try
            'ordenamos el array por número de versión
            For i = 0 To p_carpetas.Length - 2
                For j = i + 1 To p_carpetas.Length - 1
                    If p_carpetas(i).Trim.Length > 0 And p_carpetas(j).Trim.Length > 0 Then

                        carpeta_ant = p_carpetas(i).Split("."c)
                        carpeta_act = p_carpetas(j).Split("."c)

                        If CType(carpeta_ant(0), Integer) > CType(carpeta_act(0), Integer) Then
                            'intercambiamos las versiones
                            temp = p_carpetas(i)
                            p_carpetas(i) = p_carpetas(j)
                            p_carpetas(j) = temp
                        ElseIf CType(carpeta_ant(0), Integer) = CType(carpeta_act(0), Integer) And CType(carpeta_ant(1), Integer) > CType(carpeta_act(1), Integer) Then
                            'intercambiamos las versiones
                            temp = p_carpetas(i)
                            p_carpetas(i) = p_carpetas(j)
                            p_carpetas(j) = temp
                        ElseIf CType(carpeta_ant(0), Integer) = CType(carpeta_act(0), Integer) And CType(carpeta_ant(1), Integer) = CType(carpeta_act(1), Integer) And CType(carpeta_ant(2), Integer) > CType(carpeta_act(2), Integer) Then
                            'intercambiamos las versiones
                            temp = p_carpetas(i)
                            p_carpetas(i) = p_carpetas(j)
                            p_carpetas(j) = temp
                        End If
                    End If
                Next
            Next
            Return p_carpetas
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorInterno & ex.TargetSite.Name & Resources.SIN_TRADUCCION_puntosCRLF & ex.ToString)
            Return p_carpetas
        End Try
    End Function

    '****************************************************************
    '--COMPROBAMOS QUE HAYA ESPACIO PARA ACTUALIZAR
    '****************************************************************
    Public Shared Function tieneTamanoParaActualizar(ByVal p_datosCatalogos As ArrayList, ByRef tamTotalDlsActualizacion As Long) As Boolean
        Dim unidad As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim nombre_catalogo As String
        Dim datos_catalogo() As String
        Dim tam_libre As Long = 0
        Dim dir_catalogos As DirectoryInfo

        Try
            dir_catalogos = New DirectoryInfo(gg_rutaCatalogos)
            'obtenemos el path del disco donde se alamcena el catalogo
            unidad = dir_catalogos.FullName.Substring(0, 1) & Resources.SIN_TRADUCCION_punto2

            tamTotalDlsActualizacion = 0
            tam_libre = GetDiskSpace(unidad)
            '*********************************************************************
            '-- obtenemos el tamaño de cada catalogo DLS
            '*********************************************************************
            For Each nombre_catalogo In p_datosCatalogos
                datos_catalogo = nombre_catalogo.Split("|"c)
                If CType(datos_catalogo(5), Integer) = 0 Then
                    tamTotalDlsActualizacion = tamTotalDlsActualizacion + (CType(datos_catalogo(3), Long) + CType(CType(datos_catalogo(3), Double) * 1.5, Long))
                Else
                    tamTotalDlsActualizacion = tamTotalDlsActualizacion + (CType(datos_catalogo(3), Long) + CType(datos_catalogo(5), Long) * 1.5)
                End If
            Next

            If tam_libre > tamTotalDlsActualizacion Then
                Return True
            Else
                ' A free space of -1 or 0 (drive not found or not read) can't be compared, so the
                ' update goes ahead, as frmExportarCatalogos does.
                Return tam_libre <= 0
            End If
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_calcularTamanoDispo & ex.ToString)
            Return True
        End Try
    End Function

    Public Shared Function GetDiskSpace(ByVal unidad As String) As Long
        Try
            Dim disco As Management.ManagementObject
            Dim discos As New System.Management.ManagementClass(Resources.SIN_TRADUCCION_win32_LogicalDisk)
            Dim discos_info As System.Management.ManagementObjectCollection = discos.GetInstances()
            For Each disco In discos_info
                If CType(disco(Resources.SIN_TRADUCCION_name), String) = unidad Then
                    Return CType(disco(Resources.SIN_TRADUCCION_freespace), ULong)
                End If
            Next

            Return -1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    '****************************************************************
    'OBJETIVO-      OBTIENE LOS FABRICANTES Y CATÁLOGOS QUE HAY
    '               DISPONIBLES CON SU LISTADO DE DLSS
    'RETORNA        RELLENA LAS HASHTABLES GLOBALES Y DEVUELVE
    '               SI SE HAN PODIDO OBTENER
    'ULT. MODIF.-   22/04/2010
    '****************************************************************
    Public Shared Function obtenerDescripcionFabricanteCatalogo(ByVal p_current_dir As String, Optional ByVal p_local As Boolean = False) As Boolean
        Dim cadena_fic_des As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim contador As Integer = 0
        Dim ruta_web As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim datos() As String = Nothing
        Dim respueta_buscar As Boolean = False
        Dim reader As StreamReader
        Dim fila As String
        Dim fila_dividida() As String
        Dim catalogo As String()
        Dim fabricante As String()

        '-- REGION HASTABLES ********************
        'INICIALIZAMOS LA HASHTABLE GLOBAL DE FABRICANTES
        gg_fabricantes = New Hashtable
        'INICIALIZAMOS LA HASHTABLE GLOBAL DE FABRICANTES-CATALOGOS
        gg_fabricantes_catalogos = New Hashtable
        'INICIALIZAMOS LA HASHTABLE GLOBAL DE CATÁLOGOS
        gg_catalogos = New Hashtable
        '-- FIN REGION HASTABLES ********************

        Try
            If p_local Then
                '-- BUSCAR EL FICHERO EN LOCAL *********
                If File.Exists(IO.Path.Combine(gg_rutaCatalogosCD, gg_fichero_descripcion)) Then
                    Try
                        File.Copy(IO.Path.Combine(gg_rutaCatalogosCD, gg_fichero_descripcion), IO.Path.Combine(gg_rutaTmpDecoAct, gg_fichero_descripcion))
                        GoTo procesar_local
                    Catch ex As Exception
                        escribirFicheroLog(Resources.SIN_TRADUCCION_error_descargas_item_62_1 & IO.Path.Combine(gg_carpetaCatalogosCD, gg_fichero_descripcion) & Resources.SIN_TRADUCCION_error_descargas_item_62_2 & gg_rutaTmpDecoAct & Resources.SIN_TRADUCCION_error_descargas_item_62_3)
                        Return False
                    End Try
                Else
                    escribirFicheroLog(Resources.SIN_TRADUCCION_error_descargas_item_62_4 & IO.Path.Combine(gg_carpetaCatalogosCD, gg_fichero_descripcion) & Resources.SIN_TRADUCCION_error_descargas_item_62_5)
                    Return False
                End If
            Else
                '-- BUSCAR EL FICHERO EN INTERNET *********
                Do
                    respueta_buscar = GlobalState.GetFile(p_current_dir, gg_fichero_descripcion, IO.Path.Combine(gg_rutaTmpDecoAct, gg_fichero_descripcion))
                    'si no está en la carpeta, lo borramos
                    If Not respueta_buscar Then
                        File.Delete(IO.Path.Combine(gg_rutaTmpDecoAct, gg_fichero_descripcion))
                        escribirFicheroLog(Resources.SIN_TRADUCCION_error_descargaDescripcion1 & CType(contador + 1, String))
                    End If
                    contador = contador + 1
                Loop Until (contador = 3 Or respueta_buscar = True)

                'si no obtiene ningún datos de la carpeta actual
                If respueta_buscar = False Then
                    escribirFicheroLog(Resources.SIN_TRADUCCION_error_descargaDescripcion2 & ruta_web & Resources.SIN_TRADUCCION_barraFtp & gg_fichero_descripcion & Resources.SIN_TRADUCCION_puntoDescripcion)
                    Return False
                End If
            End If

procesar_local:
            '-- PROCESAMOS EL FICHERO DE DESCRIPCION ******
            If Not (File.Exists(IO.Path.Combine(gg_rutaTmpDecoAct, gg_fichero_descripcion))) Then
                escribirFicheroLog(Resources.SIN_TRADUCCION_error_procesarFichDescrip2 & gg_rutaTmpDecoAct & gg_fichero_descripcion & Resources.SIN_TRADUCCION_error_descargas_item_62_5)
                Return False
            End If

            reader = New StreamReader(IO.Path.Combine(gg_rutaTmpDecoAct, gg_fichero_descripcion))
            cadena_fic_des = reader.ReadToEnd

            reader.Close()

            If File.Exists(IO.Path.Combine(gg_rutaTmpDecoAct, gg_fichero_descripcion)) Then
                'si esta borramos el fichero
                File.Delete(IO.Path.Combine(gg_rutaTmpDecoAct, gg_fichero_descripcion))
            End If

            '-- LO CARGAMOS PARA CADA FILA, SE DETECTA 
            'SI ES UN  FABRICANTE O CATÁLOGO
            If cadena_fic_des.Trim.Length > 0 Then
                '-- CARGAMOS EN DATOS LO RECUPERADO EN EL FICHERO DESCRIPCIÓN TXT
                datos = cadena_fic_des.Split("?"c)

                '-- INICIALIZAMOS LAS HASHTABLE *************
                'PASO 1 --> PARA LA CARGA DE FABRICANTES
                gg_fabricantes = New Hashtable
                'PASO 2 --> CREAMOS LA HASHTABLE DE CATÁLOGOS
                'PARA QUE VAYA COLGANDO INICIALIZAMOS LA HASHTABLE GLOBAL
                gg_catalogos = New Hashtable
                'PASO 3 --> PARA LA CARGA DE FABRICANTES-CATALOGOS
                gg_fabricantes_catalogos = New Hashtable
                '-- FIN REGION HASTABLES ********************

                For Each fila In datos
                    '-- PARSEAMOS LA FILA ***************
                    fila_dividida = fila.Split("|"c)

                    If fila_dividida.Length = 2 Then
                        catalogo = fila_dividida(0).Split("_"c)
                        fabricante = fila_dividida(1).Split("_"c)

                        '*********************************************************************************
                        '-- CREAMOS UNA HASTABLE DE CATÁLOGOS A PARTIR DE UN FABRICANTE
                        '*********************************************************************************
                        gg_catalogos = New Hashtable
                        'añadimos el fabricante
                        If Not (gg_fabricantes.ContainsKey(catalogo(0).Trim.ToUpper)) Then
                            gg_fabricantes.Add(catalogo(0).Trim.ToUpper, fabricante(0).Trim.ToUpper)
                        End If

                        '-- LO ENCAPSULAMOS EN UNA HASHTABLE MULTIDIMENSIONAL
                        If Not (gg_fabricantes_catalogos.ContainsKey(catalogo(0).Trim.ToUpper)) Then
                            gg_catalogos.Add(catalogo(1).Trim.ToUpper, fabricante(1).Trim.ToUpper)
                            gg_fabricantes_catalogos.Add(catalogo(0).Trim.ToUpper, gg_catalogos)
                        Else
                            '-- RECUPERAMOS LA HASHTABLE DE LOS CATALOGOS
                            gg_catalogos = gg_fabricantes_catalogos(catalogo(0).Trim.ToUpper)
                            If Not (gg_catalogos.ContainsKey(catalogo(1).Trim.ToUpper)) Then
                                'AÑADIMOS EL CATALOGO AL FABRICANTE
                                gg_catalogos.Add(catalogo(1).Trim.ToUpper, fabricante(1).Trim.ToUpper)
                                'SUSTITUIMOS EN LA HASHTABLE ORIGINAL LA HASHTABLE DE CATALOGOS
                                gg_fabricantes_catalogos(catalogo(0).Trim.ToUpper) = gg_catalogos
                            End If
                        End If
                        '*********************************************************************************
                        '-- FIN CREAR UNA HASTABLE DE CATÁLOGOS
                        '*********************************************************************************


                    End If
                Next
            Else
                escribirFicheroLog(Resources.SIN_TRADUCCION_error_procesarFichDescrip2 & Path.Combine(gg_rutaTmpDecoAct, gg_fichero_descripcion) & Resources.SIN_TRADUCCION_fich_vacio)
                Return False
            End If

            Return True
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorObtenerFichDecrip)
            Return False
        End Try
    End Function

    '******************************************************************************************************************************
    'OBJETIVO             : Crea la copia de seguridad de un catlogo DLS
    'PARAMETROS           : p_fabricante--catalogo--p_versionDEco---ruta
    'Retorna              : True o False
    Public Shared Function crearCopiaCatalogoDLS(p_fabricante As String, p_catalogo As String, p_versionDLS As String)
        Dim nombreFichero As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim nuevoNombreFichero As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim fichero As FileInfo

        Try
            'si hay algun fichero obsoleto lo borramos
            For Each fic As String In Directory.GetFiles(gg_rutaCatalogos, p_fabricante & Resources.SIN_TRADUCCION_barra_baja & p_catalogo & Resources.SIN_TRADUCCION_asteris_dlsx)
                File.Delete(fic)
            Next

            '-----------------------------------------------------------------
            '-- SI LA VERSION DEL FICHERO A COPIAR ES 0 SALIMOS
            '-----------------------------------------------------------------
            If (p_versionDLS = 0) Then Return True

            '-----------------------------------------------------------------
            '--Establecemos el nombre del fichero a copiar
            '-----------------------------------------------------------------
            nombreFichero = String.Concat(p_fabricante, Resources.SIN_TRADUCCION_barra_baja, p_catalogo, Resources.SIN_TRADUCCION_barra_baja, p_versionDLS, Resources.SIN_TRADUCCION_dls).ToLower
            '-----------------------------------------------------------------
            '--ESTABLECEMOS EL NOMBRE DE LA COPIA
            '-----------------------------------------------------------------
            nuevoNombreFichero = String.Concat(p_fabricante, Resources.SIN_TRADUCCION_barra_baja, p_catalogo, Resources.SIN_TRADUCCION_barra_baja, p_versionDLS, Resources.SIN_TRADUCCION_dlsi).ToLower
            '-----------------------------------------------------------------
            '--SI EXISTE EL FICHERO OBJETIVO DE COPIA LO COPIAMOS
            '-----------------------------------------------------------------
            If File.Exists(Path.Combine(gg_rutaCatalogos, nombreFichero)) Then
                '-----------------------------------------------------------------
                '--COPIAMOS EL FICHERO
                '-----------------------------------------------------------------
                File.Copy(Path.Combine(gg_rutaCatalogos, nombreFichero), Path.Combine(gg_rutaCatalogos, nuevoNombreFichero))

                '-----------------------------------------------------------------
                '--PONEMOS LOS ATRIBUTOS DEL FICHERO COMO OCULTO
                '-----------------------------------------------------------------
                fichero = New FileInfo(Path.Combine(gg_rutaCatalogos, nuevoNombreFichero))
                fichero.Attributes = FileAttributes.Hidden
            End If
            Return True

        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorCopiaDLS & ex.ToString)
            Return False
        End Try

    End Function

    '******************************************************************************************************************************
    'OBJETIVO             : Crea la copia de seguridad de un catlogo en la CF del Deco
    'PARAMETROS           : p_fabricante--catalogo--p_versionDEco---ruta
    'ult. modif           : 01/06/11
    'Retorna              : True o False
    Public Shared Function crearCopiaCatalogoDECO(p_fabricante As String, p_catalogo As String)
        Dim dirOrigen As DirectoryInfo
        Dim dirDestinoFab As DirectoryInfo
        Dim dirDestinoCat As DirectoryInfo

        Try
            'creamos las objetos que apuntan los directorios
            dirOrigen = New DirectoryInfo(gg_rutaCatalogosDeco & p_fabricante & Resources.SIN_TRADUCCION_barra & p_catalogo & Resources.SIN_TRADUCCION_barra)
            dirDestinoFab = New DirectoryInfo(gg_rutaCatalogosDeco & p_fabricante & Resources.SIN_TRADUCCION_fabRotos)
            dirDestinoCat = New DirectoryInfo(dirDestinoFab.FullName & p_catalogo & Resources.SIN_TRADUCCION_barra)

            If (Not Directory.Exists(dirOrigen.FullName)) Then Return True
            '-----------------------------------------------------------------
            '-- BORRAMOS EL ANTERIOR BACKUP
            '-----------------------------------------------------------------
            If Directory.Exists(dirDestinoCat.FullName) Then dirDestinoCat.Delete(True)
            '-- CREAMOS LA CARPETA DEL FABRICANTE SI NO LO ESTUVIERA
            If Not Directory.Exists(dirDestinoFab.FullName) Then dirDestinoFab.Create()
            '-- PONEMOS LOS ATRIBUTOS DE OCULTO
            dirDestinoFab.Attributes = FileAttributes.Hidden
            '-----------------------------------------------------------------
            '-- REALIZAMOS EL BACKUP DEL CATÁLOGO
            '-----------------------------------------------------------------
            Directory.Move(dirOrigen.FullName, dirDestinoFab.FullName & Resources.SIN_TRADUCCION_barra & p_catalogo & Resources.SIN_TRADUCCION_barra)
            Return True

        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorCopiaDLDECO & ex.ToString)
            Return False
        End Try

    End Function

    '******************************************************************************************************************************
    'OBJETIVO             : Restaura la copia de seguridad de un catlogo
    'PARAMETROS           : p_fabricante--p_catalogo--p_versionDEco---ruta
    'ult. modif           : 01/06/11
    'Retorna              : True o False
    Public Shared Function restaurarCopiaCatalogo(p_fabricante As String, p_catalogo As String, p_versionDeco As String)
        Dim dirOrigen As DirectoryInfo
        Dim dirDestinoFab As DirectoryInfo
        Dim dirDestinoCat As DirectoryInfo
        Try
            '-----------------------------------------------------------------
            '-- CERRAMOS LA CONEXIÓN DEL CATÁLOGO
            '-----------------------------------------------------------------
            If (Not gg_cnCatalogo Is Nothing) Then
                If (gg_cnCatalogo.State = ConnectionState.Open) Then gg_cnCatalogo.Close()
            End If
            '-----------------------------------------------------------------
            '-- RESTAURAMOS LA COPIA DEL FICHERO .DLSI
            '-----------------------------------------------------------------
            restaurarCopiaCatalogoDLS(p_fabricante, p_catalogo, p_versionDeco)
            '-----------------------------------------------------------------
            '-- CREAMOS LAS CARPETAS DEL CATALOGO
            '-----------------------------------------------------------------
            dirDestinoFab = New DirectoryInfo(gg_rutaCatalogosDeco & p_fabricante & Resources.SIN_TRADUCCION_fabRotos)
            dirDestinoCat = New DirectoryInfo(gg_rutaCatalogosDeco & p_fabricante & Resources.SIN_TRADUCCION_barra & p_catalogo & Resources.SIN_TRADUCCION_barra)
            dirOrigen = New DirectoryInfo(dirDestinoFab.FullName & Resources.SIN_TRADUCCION_barra & p_catalogo & Resources.SIN_TRADUCCION_barra)

            If (Directory.Exists(dirDestinoCat.FullName) And Directory.Exists(dirDestinoFab.FullName)) Then
                Directory.Delete(dirDestinoCat.FullName, True)
            End If

            If (Directory.Exists(dirDestinoFab.FullName) AndAlso Directory.Exists(dirOrigen.FullName)) Then
                Directory.Move(dirOrigen.FullName, dirDestinoCat.FullName)
                Directory.Delete(dirDestinoFab.FullName)
            End If
            Return True

        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorRestaurarDecoBack & ex.ToString)
            Return False
        End Try

    End Function

    '******************************************************************************************************************************
    'OBJETIVO             : Restaura la copia de seguridad de un catlogo DLS
    'PARAMETROS           : p_fabricante--catalogo--p_versionDEco---ruta
    'ult. modif           : 01/06/11
    'Retorna              : True o False
    Public Shared Function restaurarCopiaCatalogoDLS(p_fabricante As String, p_catalogo As String, p_versionDLS As String)
        Dim nombreFichero As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim nuevoNombreFichero As String = Resources.SIN_TRADUCCION_cadenaVacia
        Dim fichero As FileInfo
        Try
            '-----------------------------------------------------------------
            '--Establecemos el nombre del fichero a copiar
            '-----------------------------------------------------------------
            nombreFichero = String.Concat(p_fabricante, Resources.SIN_TRADUCCION_barra_baja, p_catalogo, Resources.SIN_TRADUCCION_barra_baja, p_versionDLS, Resources.SIN_TRADUCCION_dls).ToLower
            nuevoNombreFichero = String.Concat(p_fabricante, Resources.SIN_TRADUCCION_barra_baja, p_catalogo, Resources.SIN_TRADUCCION_barra_baja, p_versionDLS, Resources.SIN_TRADUCCION_dlsi).ToLower

            '-----------------------------------------------------------------
            '--borramos el fichero dls y dlsx, extensión por determinar
            '-----------------------------------------------------------------
            For Each fich As String In Directory.GetFiles(gg_rutaCatalogos, p_fabricante & Resources.SIN_TRADUCCION_barra_baja & p_catalogo & Resources.SIN_TRADUCCION_asteris_dls)
                File.Delete(fich)
            Next
            For Each fich As String In Directory.GetFiles(gg_rutaCatalogos, p_fabricante & Resources.SIN_TRADUCCION_barra_baja & p_catalogo & Resources.SIN_TRADUCCION_asteris_dlsx1)
                File.Delete(fich)
            Next

            '-----------------------------------------------------------------
            '--SI EXISTE EL FICHERO OBJETIVO DE COPIA LO COPIAMOS
            '-----------------------------------------------------------------
            If File.Exists(Path.Combine(gg_rutaCatalogos, nuevoNombreFichero)) Then
                '-----------------------------------------------------------------
                '--COPIAMOS EL FICHERO
                '-----------------------------------------------------------------
                File.Copy(Path.Combine(gg_rutaCatalogos, nuevoNombreFichero), Path.Combine(gg_rutaCatalogos, nombreFichero))

                '-----------------------------------------------------------------
                '--PONEMOS LOS ATRIBUTOS DEL FICHERO COMO NORMAL
                '-----------------------------------------------------------------
                fichero = New FileInfo(Path.Combine(gg_rutaCatalogos, nombreFichero))
                fichero.Attributes = FileAttributes.Normal

                '-----------------------------------------------------------------
                '--BORRAMOS LOS FICHEROS DLSX
                '-----------------------------------------------------------------
                For Each fich As String In Directory.GetFiles(gg_rutaCatalogos, p_fabricante & Resources.SIN_TRADUCCION_barra_baja & p_catalogo & Resources.SIN_TRADUCCION_asteris_dlsx)
                    File.Delete(fich)
                Next
            End If

            Return True

        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorCopiaDLS & ex.ToString)
            Return False
        End Try

    End Function

    '******************************************************************************************************************************
    'OBJETIVO           : guarda el catalogo en un Array que se envia al report result
    'ult. modif         : 29/09/11
    '******************************************************************************************************************************

    Public Shared Sub guardarArrayCatalogo(p_catalogo As Object)
        Try
            If gg_catalogos_error_actualizacion.IndexOf(p_catalogo) < 0 Then
                gg_catalogos_error_actualizacion.Add(p_catalogo)
                gg_error = True
            End If
        Catch ex As Exception
            escribirFicheroLog(Resources.SIN_TRADUCCION_errorGuardarCatalogo & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
