Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports AppGlobals.AppData

Namespace DataLayer
Partial Public Class DL_General
    Inherits AppGlobals.AppData

#Region "Variables"

    Public Shared m_ruta As String

#End Region

    <DllImport("kernel32.dll", EntryPoint:="SetProcessWorkingSetSize", CharSet:=CharSet.Auto, SetLastError:=True)> _
       Private Shared Function SetProcessWorkingSetSize(ByVal process As System.IntPtr, _
           ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Asks Windows to move this process's pages out of physical memory. It does not run the .NET
    ''' garbage collector or free managed objects, and any pages that are touched again are faulted
    ''' back in.
    ''' </summary>
    Public Shared Sub liberaMemoria()
        Try
            'Forzamos la liberación de la memoria
            Dim proceso As System.Diagnostics.Process = Process.GetCurrentProcess()
            ' Passing -1 for both sizes asks Windows to trim the process's working set. Any
            ' failure is ignored.
            SetProcessWorkingSetSize(proceso.Handle, -1, -1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Procedimiento para la escritura de datos en el fichero LOG
    ''' </summary>
    ''' <param name="p_texto">Cadena a incluir en el LOG</param>
    Public Shared Sub escribirFicheroLog(ByVal p_texto As String)

        ' Each call opens the log file, writes one line and closes it again, so no handle is held
        ' between calls. Every exception is swallowed, which means a logging failure never reaches
        ' the caller.
        Try

            ' The True argument opens the file in append mode, and StreamWriter creates the file
            ' if it does not exist yet.
            Dim Archivo As New System.IO.StreamWriter(gg_ficheroLog, True)
            ' CStr(Date.Now) formats the timestamp with the current culture, so the date layout in
            ' the log depends on the machine's regional settings.
            Archivo.WriteLine(CStr(Date.Now) & " - " & p_texto)
            Archivo.Flush()
            Archivo.Close()

        Catch ex As Exception

        End Try

    End Sub

#Region "Clases"

    ''' <summary>
    ''' Función para capturar las claves de acceso al regsitro de LanneRix
    ''' </summary>
    ''' <returns>Retornar si se han cargado correctamente las claves de acceso</returns>
    Public Shared Function getDatosClavesRegLanneRix() As Boolean

        ' The function opens the main HKLM key and reads three paths from it: installation, data
        ' and temporary. It then opens the Catalogos subkey and reads the catalog path. Each path
        ' must be non-blank and must exist on disk, or the user sees a message and the function
        ' exits with False. The gg_ globals are written as each path is read, so an early exit
        ' leaves the earlier ones updated and the later ones untouched.
        Dim regKey As RegistryKey = Nothing
        'Mensaje para el manejo de errores
        Dim msgErr As String = CStr(1000)
        Dim clave As String
        ' Assigning to the function name sets the return value, so every Exit Function before the
        ' assignment of True returns False.
        getDatosClavesRegLanneRix = False
        Try

            ' msgErr is assigned here and never changed afterwards. The catch message at the end
            ' therefore shows the same value wherever the exception was raised.
            msgErr = CStr(1065)
            clave = "Software\LorraTro\LanneRix"
            ' The one-argument OpenSubKey opens the key read-only and returns Nothing when the key
            ' is missing, so the check below is needed before any GetValue call.
            regKey = Registry.LocalMachine.OpenSubKey(clave)
            If regKey Is Nothing Then

                DL_General.Msg(CStr(1002), "AVISO", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1005), 0, True)
                Exit Function

            End If

            ''---------------------------------------------------
            ''OBTENER RUTA DE LANNERIX
            ''---------------------------------------------------
            gg_rutaLannerix = regKey.GetValue("installdir", CStr(1004))

            ' Trimming here also rejects paths made only of spaces. It also guarantees that the
            ' Substring check on the last character further down always has at least one character
            ' to read.
            If gg_rutaLannerix.Trim.Length = 0 Then

                DL_General.Msg(CStr(1006), "AVISO", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1001), 0, True)
                Exit Function

            End If

            ' DirectoryInfo.Exists returns False rather than throwing when the path names a file
            ' or cannot be accessed. A path with invalid characters makes the constructor throw,
            ' and the outer Catch handles that case.
            Dim dir As DirectoryInfo = New DirectoryInfo(gg_rutaLannerix)
            If Not dir.Exists Then

                DL_General.Msg("La ruta " & gg_rutaLannerix & " de LanneRix no existe en el disco.", "AVISO", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1003), 0, True)
                Exit Function

            Else

                ' The last character of the trimmed path is compared with a fixed string, and when
                ' they differ the trimmed path plus a suffix is stored. The value is only trimmed
                ' on this branch, so a path that already ends with the expected character keeps
                ' any surrounding spaces.
                If gg_rutaLannerix.Trim.Substring(gg_rutaLannerix.Trim.Length - 1, 1) <> CStr(1000) Then

                    gg_rutaLannerix = gg_rutaLannerix.Trim & CStr(1005)

                End If

            End If

            ''---------------------------------------------------
            ''OBTENER RUTA DE LOS DATOS DE LANNERIX
            ''---------------------------------------------------
            gg_rutaDatosLannerix = regKey.GetValue(CStr(1000), CStr(1007))

            ' The data path goes through the same sequence as the installation path: blank check,
            ' existence check, then normalising the last character.
            If gg_rutaDatosLannerix.Trim.Length = 0 Then

                DL_General.Msg(CStr(1025), CStr(1003), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1024), 0, True)
                Exit Function

            End If

            dir = New DirectoryInfo(gg_rutaDatosLannerix)
            If Not dir.Exists Then

                DL_General.Msg(CStr(1026) & gg_rutaDatosLannerix & CStr(1027), "AVISO", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1007), 0, True)
                Exit Function

            Else

                If gg_rutaDatosLannerix.Trim.Substring(gg_rutaDatosLannerix.Trim.Length - 1, 1) <> CStr(1025) Then

                    gg_rutaDatosLannerix = gg_rutaDatosLannerix.Trim & CStr(1026)

                End If

            End If

            ''---------------------------------------------------
            ''OBTENER RUTA DE TEMPORALES DE LANNERIX
            ''---------------------------------------------------
            gg_rutaTmpLanneRix = regKey.GetValue(CStr(1025), CStr(1009))

            ' The temporary-files path follows the same blank, existence and last-character
            ' sequence as the two paths before it.
            If gg_rutaTmpLanneRix.Trim.Length = 0 Then

                DL_General.Msg(CStr(1008), CStr(1028), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1019), 0, True)
                Exit Function

            End If

            dir = New DirectoryInfo(gg_rutaTmpLanneRix)
            If Not dir.Exists Then

                DL_General.Msg(CStr(1029) & gg_rutaTmpLanneRix & CStr(1030), "AVISO", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1005), 0, True)
                Exit Function

            Else

                If gg_rutaTmpLanneRix.Trim.Substring(gg_rutaTmpLanneRix.Trim.Length - 1, 1) <> CStr(1031) Then

                    gg_rutaTmpLanneRix = gg_rutaTmpLanneRix.Trim & CStr(1000)

                End If

            End If

            ''---------------------------------------------------
            ''OBTENER RUTA DE CATALOGOS DE LANNERIX
            ''---------------------------------------------------
            clave = "SOFTWARE\LorraTro\LanneRix\Catalogos"
            ' The first key is closed before the variable is reused for the Catalogos subkey.
            ' Finally only closes whatever regKey refers to last, so without this call the first
            ' handle would stay open.
            regKey.Close()
            ' Passing False requests read-only access explicitly.
            regKey = Registry.LocalMachine.OpenSubKey(clave, False)

            If regKey Is Nothing Then

                DL_General.Msg(CStr(1011), "AVISO", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1005), 0, True)
                Exit Function

            End If

            gg_rutaCatalogosLanneRix = regKey.GetValue(CStr(1004), CStr(1007))

            ' For the catalog path the blank test sits in the Else branch, and the last-character
            ' normalisation runs only after both checks have passed.
            If gg_rutaCatalogosLanneRix.Trim.Length > 0 Then

                Dim dirLanneRix As DirectoryInfo = New DirectoryInfo(gg_rutaCatalogosLanneRix)

                If Not dirLanneRix.Exists Then

                    DL_General.Msg(CStr(1012) & gg_rutaCatalogosLanneRix & CStr(1013), _
                                    CStr(1031), _
                                    DL_General.botones.OKOnly, _
                                    DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, _
                                    CStr(1020), 0, True)

                    Exit Function

                End If

            Else

                DL_General.Msg(CStr(1014), CStr(1032), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1007), 0, True)
                Exit Function
            End If

            If gg_rutaCatalogosLanneRix.Trim.Substring(gg_rutaCatalogosLanneRix.Trim.Length - 1, 1) <> CStr(1022) Then

                gg_rutaCatalogosLanneRix = gg_rutaCatalogosLanneRix.Trim & CStr(1032)

            End If

            ' This is the only place the function returns True, and it is reached only after all
            ' four paths have been read and validated.
            getDatosClavesRegLanneRix = True

        Catch ex As Exception

            ' The log entry receives the name of the failing method and the full exception text.
            ' After that the user sees a message that includes msgErr.
            escribirFicheroLog(CStr(1030) & ex.TargetSite.Name() & CStr(1034) & ex.ToString)
            DL_General.Msg(CStr(1015) & msgErr & CStr(1066), "AVISO", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1018), 0, True)
            getDatosClavesRegLanneRix = False

        Finally

            ' Finally runs on every exit path, including each Exit Function inside the Try, so the
            ' last opened key is always closed here.
            If regKey IsNot Nothing Then regKey.Close()

        End Try

    End Function

    ''' <summary>
    ''' Función para capturar las claves de acceso al regsitro de DECO
    ''' </summary>
    ''' <returns>Retornar si se han cargado correctamente las claves de acceso</returns>
    Public Shared Function getDatosClavesRegDeco() As Boolean

        ' The function reads everything from the Catalogos subkey: three paths, each checked for
        ' blank and existence and then normalised, plus the authorised-catalogs value. It returns
        ' True only when every step succeeds.
        Dim regKey As RegistryKey = Nothing
        Dim clave As String
        getDatosClavesRegDeco = False
        Try
            clave = "SOFTWARE\LorraTro\LanneRix\Catalogos"
            regKey = Registry.LocalMachine.OpenSubKey(clave, False)
            If regKey Is Nothing Then

                DL_General.Msg(CStr(1035), "AVISO", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1005), 0, True)
                Exit Function
            End If

            ''---------------------------------------------------
            ''OBTENER RUTA DE DECO
            ''---------------------------------------------------
            gg_rutaCatalogosDeco = regKey.GetValue(CStr(1004), CStr(1007))
            ' The catalog path is read using the same value name and default as the catalog path
            ' in getDatosClavesRegLanneRix, so both globals come from the same registry value.
            If gg_rutaCatalogosDeco.Trim.Length = 0 Then

                DL_General.Msg(CStr(1004), CStr(1026), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1001), 0, True)
                Exit Function

            End If

            Dim dir As DirectoryInfo = New DirectoryInfo(gg_rutaCatalogosDeco)
            If Not dir.Exists Then

                DL_General.Msg("La ruta " & gg_rutaCatalogosDeco & " de DECO no existe en el disco.", "AVISO", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1003), 0, True)
                Exit Function

            Else

                If gg_rutaCatalogosDeco.Trim.Substring(gg_rutaCatalogosDeco.Trim.Length - 1, 1) <> CStr(1000) Then

                    gg_rutaCatalogosDeco = gg_rutaCatalogosDeco.Trim & CStr(1005)

                End If

            End If

            ''---------------------------------------------------
            ''OBTENER RUTA DE ARCHIVOS DE USUARIO DE DECO
            ''---------------------------------------------------
            gg_rutaArcUserDeco = regKey.GetValue(CStr(1037), CStr(1007))
            ' The user-files path goes through the same blank, existence and last-character
            ' sequence.
            If gg_rutaArcUserDeco.Trim.Length = 0 Then

                DL_General.Msg(CStr(1023), CStr(1022), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1038), 0, True)
                Exit Function

            End If

            dir = New DirectoryInfo(gg_rutaArcUserDeco)
            If Not dir.Exists Then

                DL_General.Msg(CStr(1017) & gg_rutaArcUserDeco & CStr(1039), CStr(1016), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1040), 0, True)
                Exit Function

            Else

                If gg_rutaArcUserDeco.Trim.Substring(gg_rutaArcUserDeco.Trim.Length - 1, 1) <> CStr(1018) Then

                    gg_rutaArcUserDeco = gg_rutaArcUserDeco.Trim & CStr(1017)

                End If

            End If

            ''---------------------------------------------------
            ''OBTENER RUTA DE ARCHIVOS DE TRABAJO DE DECO
            ''---------------------------------------------------
            gg_rutaArcWorkDeco = regKey.GetValue(CStr(1038), CStr(1040))
            ' The work-files path goes through the same blank, existence and last-character
            ' sequence.
            If gg_rutaArcWorkDeco.Trim.Length = 0 Then

                DL_General.Msg(CStr(1026), CStr(1010), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1009), 0, True)
                Exit Function

            End If

            dir = New DirectoryInfo(gg_rutaArcWorkDeco)
            If Not dir.Exists Then

                DL_General.Msg(CStr(1024) & gg_rutaArcWorkDeco & CStr(1011), CStr(1024), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1040), 0, True)
                Exit Function

            Else

                If gg_rutaArcWorkDeco.Trim.Substring(gg_rutaArcWorkDeco.Trim.Length - 1, 1) <> CStr(1000) Then

                    gg_rutaArcWorkDeco = gg_rutaArcWorkDeco.Trim & CStr(1012)

                End If

            End If

            ' A failure while reading the authorised catalogs returns False directly, with no log
            ' entry and no message, unlike every other failure in this function. Finally still
            ' closes the key. A missing value simply leaves the global as Nothing, and the
            ' function still returns True.
            Try
                gg_catalogosAutorizados = regKey.GetValue(CStr(1020), Nothing)
            Catch ex As Exception
                Return False
            End Try

            getDatosClavesRegDeco = True

        Catch ex As Exception

            escribirFicheroLog(CStr(1039) & ex.TargetSite.Name() & CStr(1041) & ex.ToString)
            DL_General.Msg(CStr(1033), CStr(1028), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1036), 0, True)
            getDatosClavesRegDeco = False

        Finally

            If regKey IsNot Nothing Then regKey.Close()

        End Try

    End Function

    ''' <summary>
    ''' Procedimiento para borrar un registro en la tabla de preferencias
    ''' </summary>
    ''' <param name="p_nombre">Nombre del registro a borrar</param>
    Public Shared Sub borrarRegistroTablaPreferencias(ByVal p_nombre As String)

        ' The shared connection is opened only if it is Closed, and it is left open afterwards so
        ' that later calls reuse it. The SQL text is built by placing p_nombre between two fixed
        ' strings. Errors are only logged, so the caller cannot tell whether the delete ran.
        Try

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' The shared gg_cm is replaced on every call, so it always holds the most recent
            ' command built by any of these methods.
            gg_cm = gg_cnLanneRix.CreateCommand
            gg_cm.CommandText = CStr(1004) & p_nombre & CStr(1005)
            gg_cm.ExecuteNonQuery()

        Catch ex As Exception

            escribirFicheroLog(CStr(1042) & ex.TargetSite.Name() & CStr(1043) & ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Procedimiento para insertar un registro en la tabla de preferencias
    ''' </summary>
    ''' <param name="p_nombre">Nombre del registro</param>
    ''' <param name="p_valor">Valor del registro</param>
    Public Shared Sub insertarRegistroTablaPreferencias(ByVal p_nombre As String, ByVal p_valor As Object)

        Try

            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            gg_cm = gg_cnLanneRix.CreateCommand
            ' p_valor is joined to the text with the & operator. A value of Nothing therefore
            ' becomes an empty string, and any other object is turned into its string form.
            gg_cm.CommandText = CStr(1003) & p_nombre & CStr(1044) & p_valor & CStr(1045)
            gg_cm.ExecuteNonQuery()

        Catch ex As Exception

            escribirFicheroLog(CStr(1046) & ex.TargetSite.Name() & CStr(1041) & ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Función para obtener un registro de la tabla de preferencias
    ''' </summary>
    ''' <param name="p_nombre">Nombre del registro</param>
    ''' <returns>El valor del registro</returns>
    Public Shared Function getRegistroTablaPreferencias(ByVal p_nombre As String) As Object

        Try

            ' ExecuteScalar returns the first column of the first row. It returns Nothing when
            ' there are no rows and DBNull.Value when the stored value is null.
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            gg_cm = gg_cnLanneRix.CreateCommand
            gg_cm.CommandText = CStr(1046) & p_nombre & CStr(1047)
            Return gg_cm.ExecuteScalar

        Catch ex As Exception

            ' Returning Nothing here makes a failed query look the same to the caller as a missing
            ' row.
            escribirFicheroLog(CStr(1004) & ex.TargetSite.Name() & CStr(1010) & ex.ToString)
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' The procedure does nothing unless conexionIdiomas returns True. It picks the language from
    ''' the registry first, then from the preferences table, and finally from gg_idiomaPorDefecto.
    ''' It writes that choice back to the preferences table and then loads the translations into
    ''' gg_dsIdiomas, which traducir depends on.
    ''' </summary>
    Public Shared Sub cargarTextosIdioma()

        Dim regKey As RegistryKey = Nothing
        Dim clave As String
        Dim resul As String = CStr(1031)
        Try

            If conexionIdiomas() Then

                ''---------------------------------------------------
                ''OBTENER IDIOMA DE DECO
                ''---------------------------------------------------
                clave = "SOFTWARE\LorraTro\LanneRix\Catalogos"
                regKey = Registry.LocalMachine.OpenSubKey(clave, False)
                If regKey Is Nothing Then

                    ' A missing key or a blank registry value leaves resul set to a fixed string.
                    ' The preferences fallback below runs only if that string trims to empty.
                    resul = CStr(1028)

                Else

                    gg_LanguageDeco = regKey.GetValue(CStr(1048), CStr(1031))
                    If gg_LanguageDeco.Trim.Length = 0 Then

                        resul = CStr(1019)

                    Else

                        resul = gg_LanguageDeco

                    End If

                End If

                ''---------------------------------------------------
                ''SI NO TENEMOS IDIOMA DE DECO ECHAMOS MANO DEL IDIOMA
                ''BBDD DE PREFERENCIAS. SI NO TENEMOS NADA EN PREFERENCIAS
                ''EMPLEAREMOS EL IDIOMA POR DEFECTO (CASTELLANO)
                ''---------------------------------------------------
                If resul.Trim.Length = 0 Then

                    'Obtener el ditioma desde la BBDD de preferencias
                    Dim valor As Object = getRegistroTablaPreferencias(CStr(1049))
                    ' valor is Nothing both when no row exists and when the query failed. In
                    ' either case the default language is inserted and used.
                    If valor Is Nothing Then

                        'Sino está definido el idioma en la BBDD de preferencias, 
                        'se añadirá el idioma por defecto (Castellano-España).
                        insertarRegistroTablaPreferencias(CStr(1050), gg_idiomaPorDefecto)
                        'y se define el idioma pro defecto
                        resul = gg_idiomaPorDefecto
                        gg_idiomaBBDDPreferencias = gg_idiomaPorDefecto

                    Else

                        resul = valor
                        gg_idiomaBBDDPreferencias = valor

                    End If

                Else

                    'Actualizamos el idioma en la BBDD de preferencias
                    borrarRegistroTablaPreferencias(CStr(1051))
                    ' Deleting under the same name before inserting is what makes this behave as
                    ' an update, because no separate update statement is issued.
                    insertarRegistroTablaPreferencias(CStr(1051), resul)
                    gg_idiomaBBDDPreferencias = resul

                End If

                ' Translations are loaded only when DL_UtilBBDD.comprobarColumnasBBDD returns True
                ' for the language connection, a fixed string and the chosen language. Otherwise
                ' the user is only shown a message.
                If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnIdiomas, CStr(1052), resul) Then
                    'Ahora podemos recuperar los textos traducidos
                    gg_ad = New OleDbDataAdapter(CStr(1033) & resul & CStr(1053), gg_cnIdiomas)
                    ' Fill adds rows to the named table in gg_dsIdiomas. Calling this procedure
                    ' twice without clearing the dataset therefore adds the rows again.
                    gg_ad.Fill(gg_dsIdiomas, CStr(1054))

                Else

                    DL_General.Msg(CStr(1055), CStr(1049), DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgGeneral, CStr(1020), 0, True)

                End If

            End If
        Catch ex As Exception
            escribirFicheroLog(CStr(1022) & ex.TargetSite.Name() & CStr(1056) & ex.ToString)
        Finally
            ' This runs even when conexionIdiomas returned False, in which case regKey is still
            ' Nothing.
            If regKey IsNot Nothing Then regKey.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Función para traducir una cadena
    ''' </summary>
    ''' <param name="texto">Cadena a traducir</param>
    ''' <returns>Cadena traducida</returns>
    Public Shared Function traducir(ByRef texto As String) As String

        ' texto is passed ByRef, so the caller's variable is changed as well as returned. The text
        ' between an opening and a closing marker is pulled out as parameters, and the rest,
        ' markers included, forms the lookup key cadena. For example, with S as the opening marker
        ' and E as the closing one, the text abSxyzEcd adds ab, S, E and cd to cadena and adds xyz
        ' to matriz.
        Dim indice, inicio As Integer
        Dim txt, cadena, aux, filter, parametro As String
        Dim matriz As ArrayList
        Dim dtRows() As DataRow

        ' cadena and parametro start from these fixed strings, so the lookup key and the first
        ' parameter begin with them. Later parameters begin from the reset value assigned inside
        ' the loop.
        parametro = CStr(1014)
        cadena = CStr(1020)
        aux = CStr(1057)

        Try

            ' aux keeps the original input so it can be restored if any later step throws.
            aux = texto

            ' If the translations table has not been loaded, the input is returned unchanged and
            ' texto is left as it was.
            If gg_dsIdiomas.Tables(CStr(1027)) Is Nothing Then

                traducir = aux
                Exit Function

            End If

            matriz = New ArrayList
            inicio = 0

            txt = CStr(1031)

            ' An empty texto skips the loop entirely. An opening marker with no closing marker
            ' sends everything after it into parametro, which is never added to matriz.
            For indice = 0 To texto.Length - 1

                txt = texto.Substring(indice, 1)

                If inicio = 1 Then
                    'La cadena que buscamos comienza con el simbolo definido

                    If txt = CStr(1058) Then
                        'Si encontramos el símbolo de cierre quiere decir que ya tenemos un texto
                        cadena &= txt

                        'El simbolo de comienzo lo desactivamos hasta que vuelva a encontrarlo
                        inicio = 0

                        'Almacenamos el texto en la matriz
                        matriz.Add(parametro)
                        'Y lo limpiamos para el proximo texto
                        parametro = CStr(1057)

                    Else

                        parametro &= txt

                    End If


                Else

                    If txt = CStr(1059) Then
                        ''Si encontramos el símbolo de inicio lo activamos hasta que 
                        ''encuentre el Simbolo de cierre
                        inicio = 1

                    End If

                    'Almacenamos el texto en la cadena
                    cadena &= txt

                End If

            Next

            ' The replacement is applied to cadena itself, so the modified key is used both in the
            ' filter and in the insert when no translation is found.
            cadena = cadena.Replace(CStr(1060), CStr(1027))

            filter = CStr(1023) & cadena & CStr(1061)

            ' DataTable.Select returns an empty array when no row matches, and that case sends
            ' execution to the insert branch below.
            dtRows = gg_dsIdiomas.Tables(CStr(1027)).Select(filter)

            If dtRows.Length > 0 Then
                'La cadena se encuentra traduciada
                If Not dtRows(0)(1) Is System.DBNull.Value Then

                    ' Column index 1 of the first matching row is read by position as the
                    ' translated text.
                    texto = dtRows(0)(1)

                    ' A blank translation falls back to the lookup key, which keeps the markers
                    ' but has the parameter text removed.
                    If texto.Trim.Length = 0 Then texto = cadena

                Else

                    texto = cadena

                End If

                ' The parameters are applied one per pass in the order they were captured. The
                ' loop stops as soon as texto no longer contains the placeholder string, so any
                ' surplus parameters are dropped.
                For indice = 0 To matriz.Count - 1

                    If texto.Contains(CStr(1018)) Then

                        texto = texto.Substring(0, texto.IndexOf(CStr(1062)) + 2).Replace(CStr(1018), _
                                                                                          matriz(indice) & texto.Substring(texto.IndexOf(CStr(1063)) + 2))

                    Else
                        Exit For
                    End If

                Next

            Else
                'La cadena no está traducida. Si tenemos cadena (no cadena vacía), la 
                'escribiremos en la BBDD de idiomas para traducirla más adelante
                If cadena.Trim.Length > 0 Then

                    ' The language connection is opened only if it is Closed, and unlike the
                    ' preferences connection it is closed again after the insert.
                    If gg_cnIdiomas.State = ConnectionState.Closed Then gg_cnIdiomas.Open()

                    gg_cm = gg_cnIdiomas.CreateCommand
                    gg_cm.CommandText = CStr(1026) & cadena & CStr(1064)
                    ' The scalar result is converted to Integer, and Nothing converts to 0. An
                    ' empty result therefore also leads to the insert below.
                    Dim insertar As Integer = gg_cm.ExecuteScalar

                    If insertar = 0 Then

                        gg_cm.CommandText = CStr(1001) & cadena & CStr(1044)
                        gg_cm.ExecuteNonQuery()

                    End If

                    gg_cnIdiomas.Close()

                End If

            End If

            ' When no translation was found, texto still holds the original input and not cadena,
            ' so an untranslated string comes back unchanged.
            Return texto
        Catch ex As Exception
            escribirFicheroLog(CStr(1034) & ex.TargetSite.Name() & CStr(1021) & ex.ToString)
            ' On any error the caller's variable is restored to the original input before it is
            ' returned.
            texto = aux
            Return texto
        End Try
    End Function

#End Region

End Class
End Namespace
