' Settings window that loads shared global preferences into its controls and writes each change
' back to the preferences table as a delete-then-insert pair. Each write also updates the matching
' global, so the rest of the program sees the new value at once. Checkboxes and the version label
' load on Load, and the language list loads each time its tab is entered; cargarConfiguracion
' detaches handlers while filling so loading writes nothing back. The chosen language lives in
' m_idiomaActualPreferencias and is committed through confirmarCambiosIdioma on Escape and on
' closing. Database compaction runs on a worker thread and drives the button and progress bar
' through the Invoke-based helpers at the end.
Imports System.IO
Imports System.Threading
Imports DataLayer.DL_General
Imports System.Data.OleDb

Namespace nspaceLannerix
''' <summary>
''' Each preference handler pairs borrarRegistroTablaPreferencias with
''' insertarRegistroTablaPreferencias under the same key, so a key holds a single current value
''' whether or not it existed before.
''' </summary>
Public Class frmConfiguracion

#Region "Declaraciones"
    ''' <summary>
    ''' Language picked in this window, compared with gg_idiomaBBDDPreferencias when closing. It
    ''' starts non-blank, so the first selection change already persists the language.
    ''' </summary>
    Dim m_idiomaActualPreferencias As String = "Español"

#End Region

#Region "Interfaz"
#Region "Events"

    ''' <summary>
    ''' Translation runs first, so the controls show translated text before the checkboxes are
    ''' filled from the globals.
    ''' </summary>
    Private Sub frmConfiguracion_Load(sender As Object, e As EventArgs) Handles Me.Load
        '*******TRADUCIR**********
        traducir(Me)

        ' Only the administrator user type keeps the Users button enabled; every other type gets
        ' it disabled.
        If gg_id_tipo_usuario = gg_id_tipo_usuario_administrador Then
        Else
            ButtonUsers.Enabled = False
        End If

        'Cargar chkBox opciones
        cargarConfiguracion()

        'Cargar label de versión
        cargarVersion()

    End Sub

    ''' <summary>
    ''' Runs on every entry to the language tab, so the list is cleared and rebuilt from the
    ''' language table each time.
    ''' </summary>
    Private Sub TabPage1_Enter(sender As Object, e As EventArgs) Handles TabPageLanguage.Enter
        cargarIdiomas()
    End Sub

    ''' <summary>
    ''' Makes the checked list behave like a single choice: every item is unchecked, then only the
    ''' selected one is checked. Setting SelectedIndex from code, as cargarIdiomas does, also raises
    ''' this event and rewrites the Language preference.
    ''' </summary>
    Private Sub clbIdiomas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListLanguages.SelectedIndexChanged
        Try
            'Quitar el check a todos
            For i As Integer = 0 To CheckedListLanguages.Items.Count - 1
                CheckedListLanguages.SetItemChecked(i, False)
            Next
            'Poner a chequeado el que estaba seleccionado
            Dim controlActual As CheckedListBox = sender
            ' A SelectedIndex of -1 makes SetItemChecked throw; the exception is only logged and
            ' the stored language is left unchanged.
            controlActual.SetItemChecked(controlActual.SelectedIndex, True)
            If m_idiomaActualPreferencias.Trim.Length > 0 Then
                'Guardar los cambios del idioma en el registro
                borrarRegistroTablaPreferencias("Language")
                insertarRegistroTablaPreferencias("Language", controlActual.SelectedItem)
            End If
            ' SelectedItem is the translated text added by cargarIdiomas, and that text is what is
            ' stored and later compared on close.
            m_idiomaActualPreferencias = controlActual.SelectedItem
        Catch ex As Exception
            escribirFicheroLog(gc_nombreFicheroLog & ex.TargetSite.Name & gc_separadorLogs & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The checkbox meaning is inverted: checked turns FTP off (gc_desactivado, global False) and
    ''' unchecked turns it on. cargarConfiguracion loads it with Not gg_conexion_activa_ftp to
    ''' match.
    ''' </summary>
    Private Sub chkTipoConexion_CheckedChanged(sender As Object, e As EventArgs) Handles CheckConnectionType.CheckedChanged
        Try
            If CheckConnectionType.Checked Then
                'Quitamos la marca de envio por ftp
                borrarRegistroTablaPreferencias("ConexionFTP")
                insertarRegistroTablaPreferencias("ConexionFTP", gc_desactivado)
                gg_conexion_activa_ftp = False
            Else
                'Ponemos la marca de envio por ftp
                borrarRegistroTablaPreferencias("ConexionFTP")
                insertarRegistroTablaPreferencias("ConexionFTP", gc_activado)
                gg_conexion_activa_ftp = True
            End If
        Catch ex As Exception
            escribirFicheroLog(gc_nombreFicheroLog & ex.TargetSite.Name & gc_separadorLogs & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checked stores 0 decimals for amounts and sets gg_soloEnteros; unchecked restores 2
    ''' decimals. The open budget is then reloaded so the grids pick up the new precision.
    ''' </summary>
    Private Sub chkSoloEnteros_CheckedChanged(sender As Object, e As EventArgs) Handles CheckIntegersOnly.CheckedChanged
        Try
            If CheckIntegersOnly.Checked = True Then
                borrarRegistroTablaPreferencias("DecimalesImportes")
                insertarRegistroTablaPreferencias("DecimalesImportes", "0")
                gg_decimales_importes = 0

                gg_soloEnteros = True
            Else
                borrarRegistroTablaPreferencias("DecimalesImportes")
                insertarRegistroTablaPreferencias("DecimalesImportes", "2")
                gg_decimales_importes = 2

                gg_soloEnteros = False
            End If

            ' Owner must be the Lannerix main window, or the cast fails. The preference and the
            ' globals are already saved by then, and the failure is only logged.
            CType(Owner, Lannerix.Lannerix).LoadBudget(Lannerix.Lannerix.g_id_presupuesto, "GridAlbaran")

            ' Second reload of the same budget through another LoadBudget overload, after the one
            ' aimed at "GridAlbaran".
            CType(Owner, Lannerix.Lannerix).LoadBudget(Lannerix.Lannerix.g_id_presupuesto, False, Nothing, True, True)
        Catch ex As Exception
            escribirFicheroLog(gc_nombreFicheroLog & ex.TargetSite.Name & gc_separadorLogs & ex.ToString)
        End Try

    End Sub

    'CheckedBox
    Private Sub chkFacturacion_CheckedChanged(sender As Object, e As EventArgs) Handles _
            CheckSurnames.CheckedChanged,
            CheckDni.CheckedChanged,
            CheckAddress.CheckedChanged,
            CheckPostalCode.CheckedChanged,
            CheckCity.CheckedChanged,
            CheckProvince.CheckedChanged,
            CheckPhone.CheckedChanged,
            CheckMobilePhone.CheckedChanged,
            CheckEmail.CheckedChanged,
            CheckShippingAddress.CheckedChanged,
            CheckShippingPostalCode.CheckedChanged,
            CheckShippingProvince.CheckedChanged,
            CheckShippingCity.CheckedChanged,
            CheckShippingMethod.CheckedChanged,
            CheckPaymentMethod.CheckedChanged,
            CheckNotes.CheckedChanged

        ' Shared handler for every billing-field checkbox. The control's Tag is both the
        ' preference key and the selector of the global to update.
        Dim valor As Boolean = False
        Try
            Dim controlActual As CheckBox = sender
            If controlActual.Checked Then
                borrarRegistroTablaPreferencias(controlActual.Tag)
                insertarRegistroTablaPreferencias(controlActual.Tag, gc_activado)
                valor = True
            Else
                borrarRegistroTablaPreferencias(controlActual.Tag)
                insertarRegistroTablaPreferencias(controlActual.Tag, gc_desactivado)
                valor = False
            End If

            ' A Tag that matches none of these cases still gets its preference row written, but no
            ' global changes until the preferences are read again.
            Select Case controlActual.Tag.ToString
                Case "Apellidos" : gg_Apellidos = valor
                Case "DNI" : gg_DNI = valor
                Case "Direccion" : gg_Direccion = valor
                Case "CP" : gg_CP = valor
                Case "Provincia" : gg_Provincia = valor
                Case "Localidad" : gg_Localidad = valor
                Case "LocalidadEnvio" : gg_LocalidadEnvio = valor
                Case "ProvinciaEnvio" : gg_ProvinciaEnvio = valor
                Case "CPEnvio" : gg_CPEnvio = valor
                Case "DireccionEnvio" : gg_DirEnvio = valor
                Case "Email" : gg_Email = valor
                Case "TelefonoMovil" : gg_TelefonoMovil = valor
                Case "Telefono" : gg_Telefono = valor
                Case "FormaEnvio" : gg_FormaEnvio = valor
                Case "FormaPago" : gg_FormaPago = valor
                Case "Observaciones" : gg_Observaciones = valor
            End Select
        Catch ex As Exception
            escribirFicheroLog(gc_nombreFicheroLog & ex.TargetSite.Name & gc_separadorLogs & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The link text itself is passed to Process.Start, so the shell opens whatever the label shows
    ''' with its default handler.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelWebsite.LinkClicked
        System.Diagnostics.Process.Start(LinkLabelWebsite.Text)
    End Sub

    Private Sub btnCompactarDatos_Click(sender As Object, e As EventArgs) Handles ButtonCompactData.Click
        ' Only a Yes answer starts the compaction. It runs on a new thread, so this click returns
        ' at once and the form stays responsive.
        If Msg("¿Desea compactar los datos ?", "Configuración", botones.YesNo, iconos.Pregunta, tipoMsg.msgGeneral, gc_Frm + ".btnCompactarDatos_Click", 0, True) = Mensaje.respuesta.si Then
            Dim thread1 As New Thread(AddressOf compactarBBDD_Lannerix)
            thread1.Start()
        End If
    End Sub

#End Region
#End Region

#Region "Metodos"

    ''' <summary>
    ''' Escape closes through cerrarFormulario. Returning False in every case leaves normal key
    ''' processing untouched, so F5, Delete and Enter fall through to the controls.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Escape
                cerrarFormulario()
            Case Keys.F5
            Case Keys.Delete
            Case Keys.Enter
            Case Else
        End Select

        Return False
    End Function

    ''' <summary>
    ''' The form closes only if the language commit reported success; if it threw, the window stays
    ''' open.
    ''' </summary>
    Private Sub cerrarFormulario()
        If confirmarCambiosIdioma() Then
            Close()
        End If
    End Sub

    'Lo primero comprobar que el idioma actual de la bbdd(preferencias) es el mismo que el de la app
    'Si no es así, almacenar el idioma actual en bbdd para que se cargue en el arranque de la aplicacion
    Private Function confirmarCambiosIdioma() As Boolean
        ' Stays False unless the Try block finishes, so any exception while saving the language
        ' makes the caller keep the form open.
        Dim result As Boolean

        Try
            'Recuperar idioma bbdd preferences
            If gg_idiomaBBDDPreferencias.Trim <> m_idiomaActualPreferencias.Trim Then
                'Borrar un registro si existe
                borrarRegistroTablaPreferencias("Language")
                'Añadir un registro si no existe
                insertarRegistroTablaPreferencias("Language", m_idiomaActualPreferencias)
                'Actualizar idioma en app
                gg_idiomaBBDDPreferencias = m_idiomaActualPreferencias
            End If

            ' Also True when nothing changed. When Escape closes the form this runs twice, once
            ' here and once in FormClosing, and the second run writes nothing because the globals
            ' already match.
            result = True

        Catch ex As Exception
            escribirFicheroLog(gc_nombreFicheroLog & ex.TargetSite.Name & gc_separadorLogs & ex.ToString)
        End Try

        Return result
    End Function

#Region "Idiomas"
    ''' <summary>
    ''' A non-blank gg_LanguageDeco locks the list by disabling it; it is still filled, so the
    ''' current language remains visible.
    ''' </summary>
    Private Sub cargarIdiomas()
        Try
            If gg_LanguageDeco.Trim.Length > 0 Then
                CheckedListLanguages.Enabled = False
            End If
            CheckedListLanguages.Items.Clear()

            'Mirar si la conexión está abierta
            If gg_cnIdiomas.State = ConnectionState.Closed Then gg_cnIdiomas.Open()

            'Recorrer la estructura de la bbdd para coger las tablas 
            Dim dt As DataTable = gg_cnIdiomas.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, gc_nombreTablaIdiomas, Nothing})
            ' Counts only the items actually added, so it stays equal to the list position. For
            ' example, with columns A, X (equal to gc_CatsCode) and B, X is skipped and B lands at
            ' index 1.
            Dim index As Integer = 0
            For Each row As DataRow In dt.Rows
                'Catalonia
                If row("COLUMN_NAME").ToString.Trim.ToUpper = gc_CatsCode Then
                    'Nada
                Else
                    ' Item text is the translated column name, but the match below compares the
                    ' raw upper-cased column name with gg_idiomaBBDDPreferencias.
                    CheckedListLanguages.Items.Add(traducir(row("COLUMN_NAME").ToString.Trim.ToUpper))
                    If row("COLUMN_NAME").ToString.Trim.ToUpper = gg_idiomaBBDDPreferencias.Trim.ToUpper Then
                        CheckedListLanguages.SetItemChecked(index, True)
                        CheckedListLanguages.SelectedIndex = index
                    End If
                    index += 1
                End If
            Next
        Catch ex As Exception
            escribirFicheroLog(gc_nombreFicheroLog & ex.TargetSite.Name & gc_separadorLogs & ex.ToString)
        Finally
            gg_cnIdiomas.Close()
        End Try

    End Sub
#End Region


#Region "Configuración"

    ''' <summary>
    ''' Each checkbox is filled with its event detached and then reattached. Otherwise assigning
    ''' Checked would fire the handler, rewrite the preference and, for the integers option, reload
    ''' the budget while the form is still loading.
    ''' </summary>
    Private Sub cargarConfiguracion()
        Try
            RemoveHandler CheckConnectionType.CheckedChanged, AddressOf chkTipoConexion_CheckedChanged
            ' Inverted on purpose to match chkTipoConexion_CheckedChanged, where checked means FTP
            ' is off.
            CheckConnectionType.Checked = Not (gg_conexion_activa_ftp)
            AddHandler CheckConnectionType.CheckedChanged, AddressOf chkTipoConexion_CheckedChanged

            RemoveHandler CheckIntegersOnly.CheckedChanged, AddressOf chkSoloEnteros_CheckedChanged
            CheckIntegersOnly.Checked = gg_soloEnteros
            AddHandler CheckIntegersOnly.CheckedChanged, AddressOf chkSoloEnteros_CheckedChanged

            'Campos que se facturan
            RemoveHandler CheckSurnames.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckSurnames.Checked = gg_Apellidos
            AddHandler CheckSurnames.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckDni.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckDni.Checked = gg_DNI
            AddHandler CheckDni.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckAddress.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckAddress.Checked = gg_Direccion
            AddHandler CheckAddress.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckPostalCode.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckPostalCode.Checked = gg_CP
            AddHandler CheckPostalCode.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckProvince.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckProvince.Checked = gg_Provincia
            AddHandler CheckProvince.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckCity.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckCity.Checked = gg_Localidad
            AddHandler CheckCity.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckShippingCity.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckShippingCity.Checked = gg_LocalidadEnvio
            AddHandler CheckShippingCity.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckShippingProvince.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckShippingProvince.Checked = gg_ProvinciaEnvio
            AddHandler CheckShippingProvince.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckShippingPostalCode.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckShippingPostalCode.Checked = gg_CPEnvio
            AddHandler CheckShippingPostalCode.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckShippingAddress.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckShippingAddress.Checked = gg_DirEnvio
            AddHandler CheckShippingAddress.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckEmail.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckEmail.Checked = gg_Email
            AddHandler CheckEmail.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckMobilePhone.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckMobilePhone.Checked = gg_TelefonoMovil
            AddHandler CheckMobilePhone.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckPhone.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckPhone.Checked = gg_Telefono
            AddHandler CheckPhone.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckShippingMethod.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckShippingMethod.Checked = gg_FormaEnvio
            AddHandler CheckShippingMethod.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckPaymentMethod.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckPaymentMethod.Checked = gg_FormaPago
            AddHandler CheckPaymentMethod.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

            RemoveHandler CheckNotes.CheckedChanged, AddressOf chkFacturacion_CheckedChanged
            CheckNotes.Checked = gg_Observaciones
            AddHandler CheckNotes.CheckedChanged, AddressOf chkFacturacion_CheckedChanged

        Catch ex As Exception
            escribirFicheroLog(gc_nombreFicheroLog & ex.TargetSite.Name & gc_separadorLogs & ex.ToString)
        End Try

    End Sub

#End Region

#Region "Versión"
    ''' <summary>
    ''' The company label joins a fixed site text, the current year and gc_copyright; the year comes
    ''' from the clock, not from the build.
    ''' </summary>
    Private Sub cargarVersion()
        Try
            LabelVersion.Text = "Versión: " & versionLannerix()
            LabelCompany.Text = "www.product-site.example" & " " & Date.Now.Year & gc_copyright
        Catch ex As Exception
            escribirFicheroLog(gc_nombreFicheroLog & ex.TargetSite.Name & gc_separadorLogs & ex.ToString)
        End Try
    End Sub
#End Region

#Region "Backup"
    ''' <summary>
    ''' Runs on a worker thread, so every control change goes through the Invoke helpers below. The
    ''' progress bar spans 0 to 3: backup done, compaction done, old file deleted. The Finally
    ''' re-enables the button and hides the bar on every path.
    ''' </summary>
    Public Function compactarBBDD_Lannerix() As Boolean
        Dim strDatosLannerix As String = String.Empty
        Dim strTmpLannerix As String = String.Empty
        Try
            controlEnabled(ButtonCompactData, False)
            controlVisible(ProgressBarTask, True)
            progressBarMinValue(ProgressBarTask, 0)
            progressBarMaxValue(ProgressBarTask, 3)
            progressBarValue(ProgressBarTask, 0)

            ' The compaction steps run only when the file gg_rutaDatosLannerix &
            ' gc_ficheroDatosLannerix is absent. When it exists, the function skips them and falls
            ' through to return False.
            Dim fichero As New FileInfo(gg_rutaDatosLannerix & gc_ficheroDatosLannerix)
            If Not fichero.Exists Then

                'Recuperar el fichero temporal
                Dim frmCopiar As New FileInfo(Path.Combine(gg_rutaDatosLannerix, "dec.tmp"))

                ' A backup is made only when a temporary folder is configured: a new folder
                ' "copia" plus a formatted timestamp, holding a copy of dec.tmp that overwrites
                ' any file with the same name.
                If gg_rutaTmpLanneRix.Trim.Length > 0 Then
                    Dim rutaDestino As String = Path.Combine(gg_rutaTmpLanneRix, "copia" & Format(Date.Now, gc_formatoNumerosOperativa_1))
                    Directory.CreateDirectory(rutaDestino)
                    frmCopiar.CopyTo(Path.Combine(rutaDestino, "DatosLannerix" & Format(Date.Now, gc_formatoNumerosOperativa) & gc_ExtDatosLannerix), True)
                End If
                progressBarValue(ProgressBarTask, 1)

                ' The Jet engine is created by COM class id rather than by a typed constructor;
                ' CompactDatabase reads the first connection string as the source and writes the
                ' second as the destination.
                Dim myTypeName As New Guid(gc_jetProviderCLSID)
                Dim myJetEngine As JRO.JetEngine = Activator.CreateInstance(Type.GetTypeFromCLSID(myTypeName))
                ' Destination: the database named gc_NombreTemplateMdb under gg_rutaLannerix,
                ' opened with the shared MDB password.
                strDatosLannerix = gc_queryProvider_1 & Path.Combine(gg_rutaLannerix, gc_NombreTemplateMdb) & gc_queryProvider_2 & gg_passwordMDBDatosLannerix & gc_queryProvider_4
                ' Source: the database named gc_NombreBBDD under gg_rutaLannerix, opened with the
                ' same password.
                strTmpLannerix = gc_queryProvider_3 & Path.Combine(gg_rutaLannerix, gc_NombreBBDD) & gc_queryProvider_5 & gg_passwordMDBDatosLannerix & gc_queryProvider_4
                myJetEngine.CompactDatabase(strTmpLannerix, strDatosLannerix)

                progressBarValue(ProgressBarTask, 2)

                'Borrar el antiguo
                frmCopiar.Delete()
                progressBarValue(ProgressBarTask, 3)

                'Renombrar el fichero temporal
                Dim fNew As New FileInfo(Path.Combine(gg_rutaDatosLannerix, "LannerixTmp.mdb"))
                ' LannerixTmp.mdb is copied over the name of the just-deleted dec.tmp and then
                ' removed, so the data folder ends with a single file under the old name.
                fNew.CopyTo(Path.Combine(gg_rutaDatosLannerix, frmCopiar.Name), True)
                fNew.Delete()

                Msg("Se ha terminado de compactar los datos", "Configuración", botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, gc_Frm & ".compactarBBDD_Lannerix", 0, True)

                Return True
            End If
        Catch ex As Exception
            ' Shows the full exception text in the message box as well as logging it, and returns
            ' False to a caller that, from the thread start, never reads it.
            Msg("Error al intentar realizar la compactación.", "Configuración", botones.OKOnly, iconos.Alerta, tipoMsg.msgConCajaInfo, ex.ToString(), 0, True)
            escribirFicheroLog(gc_nombreFicheroLog & ex.TargetSite.Name & gc_separadorLogs & ex.ToString)
            Return False
        Finally
            controlEnabled(ButtonCompactData, True)
            controlVisible(ProgressBarTask, False)
        End Try
    End Function

    'Funciones delegadas progressBar
    Private Delegate Sub ControlEnabledInvoker(ByVal control As Control, ByVal opcion As Boolean)
    ''' <summary>
    ''' Each helper below follows the same pattern: called off the UI thread, it re-invokes itself
    ''' on the form's thread through a delegate of matching signature; on the UI thread it sets the
    ''' property directly. Errors are swallowed.
    ''' </summary>
    Sub controlEnabled(ByVal control As Control, ByVal opcion As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim d As New ControlEnabledInvoker(AddressOf controlEnabled)
                Me.Invoke(d, New Object() {control, opcion})
            Else
                control.Enabled = opcion
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Delegate Sub ControlVisibleInvoker(ByVal control As Control, ByVal opcion As Boolean)
    Sub controlVisible(ByVal control1 As Control, ByVal opcion As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim d As New ControlVisibleInvoker(AddressOf controlVisible)
                Me.Invoke(d, New Object() {control1, opcion})
            Else
                control1.Visible = opcion
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Delegate Sub ProgressMaximumInvoker(ByVal progressBar As ProgressBar, ByVal valor As Integer)
    ''' <summary>
    ''' Maximum is set after Minimum in compactarBBDD_Lannerix, giving the range 0 to 3 before any
    ''' Value is assigned.
    ''' </summary>
    Sub progressBarMaxValue(ByVal progressBar As ProgressBar, ByVal valor As Integer)
        Try
            If Me.InvokeRequired Then
                Dim d As New ProgressMaximumInvoker(AddressOf progressBarMaxValue)
                Me.Invoke(d, New Object() {progressBar, valor})
            Else
                progressBar.Maximum = valor
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Delegate Sub ProgressMinimumInvoker(ByVal progressBar As ProgressBar, ByVal valor As Integer)
    Sub progressBarMinValue(ByVal progressBar As ProgressBar, ByVal valor As Integer)
        Try
            If Me.InvokeRequired Then
                Dim d As New ProgressMinimumInvoker(AddressOf progressBarMinValue)
                Me.Invoke(d, New Object() {progressBar, valor})
            Else
                progressBar.Minimum = valor
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Delegate Sub ProgressValueInvoker(ByVal barra As ProgressBar, ByVal valor As Integer)
    Sub progressBarValue(ByVal barra As ProgressBar, ByVal valor As Integer)
        ' This helper has no Try, so an Invoke failure reaches the catch in
        ' compactarBBDD_Lannerix.
        If Me.InvokeRequired Then
            Dim d As New ProgressValueInvoker(AddressOf progressBarValue)
            Me.Invoke(d, New Object() {barra, valor})
        Else
            ' A value above Maximum is ignored instead of assigned, so with Maximum 3 a value of 4
            ' leaves the bar as it was.
            If barra.Maximum < valor Then Exit Sub
            barra.Value = valor
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Opens the users window modally and ignores any exception it raises. It is reachable only
    ''' when Load left the button enabled for administrators.
    ''' </summary>
    Private Sub btnUsuarios_Click(sender As Object, e As EventArgs) Handles ButtonUsers.Click
        Try
            Dim frmUsuarios As New frmUsuarios()
            frmUsuarios.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any close, including the window's X button, commits a changed language. The return value is
    ''' ignored here, so a failure is logged but never cancels the close.
    ''' </summary>
    Private Sub frmConfiguracion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        confirmarCambiosIdioma()
    End Sub
End Class
End Namespace
