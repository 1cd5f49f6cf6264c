' Sets up the main form as it loads and provides the startup helpers it calls. The load handler
' localizes menu and tooltip texts and prepares files and registry values on the machine. It then
' restores layout and column choices from the preferences table and applies the user's
' restrictions. Next it either builds a budget from a DBF file or loads an existing one, and
' finally starts the background update thread. The order of these steps matters: restriction flags
' are set before the buttons that depend on them, and _decoFileName is set before the thread that
' reads it starts. mostrarFrmLogin is a shared helper that checks the database for a single
' matching user record.
Option Explicit On

Imports System.Threading
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports DataLayer.DL_General
Imports nspaceLannerix.AppGlobals
Imports nspaceLannerix.AppGlobals.AppData
Imports nspaceLannerix.AppStrings

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form

    ''' <summary>
    ''' Every step shares one Try, so an exception in any step skips all later steps, including
    ''' starting the worker thread, and only reaches the log.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strDescripcionCatalogo As String = String.Empty
        Dim oFichero As IO.FileInfo
        Dim strDecoFile As String
        Dim thGuardarPlanos As Thread
        Try
            ' Both splitters start fixed; the preference routines below unlock them briefly to
            ' move the splitter and then lock them again.
            MainSplitContainer.IsSplitterFixed = True
            MainSplitter.IsSplitterFixed = True

            ' Appends to the label's existing text, so the designer text stays as a prefix before
            ' the logged-in user name.
            UserLabel.Text = UserLabel.Text & PromptTexts.GetString(741581131) & gg_usuario_lannerix

            'Menú (Idioma depende del usuario logado)
            LogoPictureBox.Enabled = gg_cambio_acabados_catalogo
            ' Each text passes through traducir, so menu captions follow the language of the
            ' logged-in user.
            ExportMenuItem.Text = traducir(ErrorTexts.GetString(741581144))
            ItemMenu.Text = traducir(SqlTexts.GetString(741581135))
            ShowItem.Text = traducir(ErrorTexts.GetString(741581145))
            SortItem.Text = traducir(SqlTexts.GetString(741581132))

            'ToolTip de los botones (Idioma del usuario logado)
            Me.Tips.SetToolTip(Me.StepPanel, traducir(LabelTexts.GetString(741581124)))
            Me.Tips.SetToolTip(Me.DetailsPanel, traducir(CaptionTexts.GetString(741581132)))
            Me.Tips.SetToolTip(Me.VatInfoPictureBox, traducir(PromptTexts.GetString(741581129)))
            Me.Tips.SetToolTip(Me.cmdCatalogo, traducir(MessageTexts.GetString(741581133)))
            Me.Tips.SetToolTip(Me.cmdOpenPopupNav, traducir(ErrorTexts.GetString(741581142)))
            Me.Tips.SetToolTip(Me.SaveButton, traducir(TitleTexts.GetString(741581132)))
            Me.Tips.SetToolTip(Me.BrowseButton, traducir(QueryTexts.GetString(741581130)))
            Me.Tips.SetToolTip(Me.NextButton, traducir(MiscTexts.GetString(741581128)))
            Me.Tips.SetToolTip(Me.cmdHistorico, traducir(ConfigTexts.GetString(741581149)))
            Me.Tips.SetToolTip(Me.ResetButton, traducir(SqlTexts.GetString(741581133)))
            Me.Tips.SetToolTip(Me.PrimaryButton, traducir(LabelTexts.GetString(741581122)))
            Me.Tips.SetToolTip(Me.SearchButton, traducir(CaptionTexts.GetString(741581130)))
            Me.Tips.SetToolTip(Me.ResetButton2, traducir(PromptTexts.GetString(741581125)))
            Me.Tips.SetToolTip(Me.cmdGenerarClicks, traducir(MessageTexts.GetString(741581130)))
            Me.Tips.SetToolTip(Me.CancelButton, traducir(ErrorTexts.GetString(741581166)))
            Me.Tips.SetToolTip(Me.cmdTriar, traducir(TitleTexts.GetString(741581126)))

            ' File and registry preparation runs before any preference or budget is read.
            SyncFilesToInstallPath()
            SetEnvironmentDrive()

            ' Built from the year, month and day only, so the picker holds today at midnight.
            DatePicker.Value = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day)
            RestoreSidePanelState()
            ApplyPanelSplitterPreference()
            LoadColumnVisibilityPreferences()
            ' Must run before the check below, because gg_restriccion_borrar_pedidos_fabrica is
            ' reset and recomputed only inside cargarRestricciones.
            cargarRestricciones()
            Me.Refresh()

            ' A user holding this restriction gets ResetButton2 disabled; every other user gets it
            ' enabled.
            If gg_restriccion_borrar_pedidos_fabrica = True Then
                ResetButton2.Enabled = False
            Else
                ResetButton2.Enabled = True
            End If

            InitializeForm()

            ' A budget id of -1 together with a DBF path means a new budget is taken from the
            ' file. Any other combination goes to LoadBudget, including -1 with no path.
            If g_id_presupuesto = -1 And g_ficheroDBF IsNot Nothing Then

                oFichero = New IO.FileInfo(g_ficheroDBF)

                If oFichero.Exists Then

                    ' Takes the file name returned by Dir and drops its last four characters, for
                    ' example "CASA01.DBF" becomes "CASA01". A name shorter than four characters
                    ' throws and ends in the catch.
                    strDecoFile = Dir(g_ficheroDBF).Remove(Len(Dir(g_ficheroDBF)) - 4, 4)
                    strDescripcionCatalogo = catalogoDBF(g_ficheroDBF)

                    ' g_id_presupuesto is read again right after this call, so the plans thread
                    ' starts only if the id is no longer -1 at that point.
                    CheckDuplicateBudget(strDecoFile)

                    If g_id_presupuesto <> -1 Then
                        ' Set before Start because SavePlansInBackground reads this field instead
                        ' of receiving a parameter.
                        _decoFileName = strDecoFile
                        thGuardarPlanos = New Thread(AddressOf SavePlansInBackground)
                        thGuardarPlanos.Start()
                    End If
                Else
                    ' When the DBF file is missing, only an OK-only information message that
                    ' includes the path is shown, and no budget is created.
                    Msg(QueryTexts.GetString(741581127) & g_ficheroDBF & QueryTexts.GetString(741581125), QueryTexts.GetString(741581122), botones.OKOnly, iconos.Informacion, tipoMsg.msgGeneral, ErrorTexts.GetString(741581146), 0, True)
                End If
            Else
                LoadBudget(g_id_presupuesto, False, Nothing, False, True)
            End If

            ' Runs after both branches. If the budget already has orders, the global flag is set
            ' and controls are disabled, and SearchButton is then enabled again so it stays
            ' usable.
            If existenPedidos(g_id_presupuesto) Then
                g_presupuestoConPedido = True
                deshabilitarControles(True)
                SearchButton.Enabled = True
            End If

            ' Started last, after the budget is in place; the reference is kept in _workerThread.
            _workerThread = New Thread(AddressOf LanneRixUpdate)
            _workerThread.Start()

            liberaMemoria()
        Catch ex As Exception
            ' The log entry joins the failing method's name with the full exception text.
            escribirFicheroLog(CaptionTexts.GetString(741581135) & ex.TargetSite.Name & ConfigTexts.GetString(741581145) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared, so it can run without a form instance. It resets four global restriction flags and
    ''' then sets each one only if the user's restriction id array contains the matching id.
    ''' </summary>
    Public Shared Sub cargarRestricciones()
        Try

            'Inicializamos a false
            gg_restriccion_modificar_importes = False
            gg_restriccion_borrar_presupuestos = False
            gg_restriccion_borrar_entregas_cuenta = False
            gg_restriccion_borrar_pedidos_fabrica = False

            ' A missing array leaves all four flags False, so a user with no restriction list has
            ' no restrictions.
            If IsNothing(gg_array_id_restricciones_usuario) Then
                Exit Sub
            End If

            If gg_array_id_restricciones_usuario.Contains(gg_id_restriccion_modificar_importes) Then
                gg_restriccion_modificar_importes = True
            End If

            If gg_array_id_restricciones_usuario.Contains(gg_id_restriccion_borrar_presupuestos) Then
                gg_restriccion_borrar_presupuestos = True
            End If

            If gg_array_id_restricciones_usuario.Contains(gg_id_restriccion_borrar_entregas_cuenta) Then
                gg_restriccion_borrar_entregas_cuenta = True
            End If

            If gg_array_id_restricciones_usuario.Contains(gg_id_restriccion_borrar_pedidos_fabrica) Then
                gg_restriccion_borrar_pedidos_fabrica = True
            End If

        Catch ex As Exception
            escribirFicheroLog(ConfigTexts.GetString(741581151) & ex.TargetSite.Name & ErrorTexts.GetString(741581124) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only on one path: the scalar query yields 1, the administrator-type query
    ''' gives exactly one row, and the checked field of that row is blank after trimming. On that
    ''' path it also stores the trimmed user name and sets gg_login_ok. Every other outcome returns
    ''' True.
    ''' </summary>
    Public Shared Function mostrarFrmLogin() As Boolean
        Try
            ' The shared connection is opened only when its state is Closed; an already open
            ' connection is reused as is.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                'Se abre la conexión de BBDD
                gg_cnLanneRix.Open()
            End If

            Dim oCommand As OleDbCommand = gg_cnLanneRix.CreateCommand

            oCommand.CommandText = PromptTexts.GetString(741581128)

            ' Only a count of exactly 1 continues; 0 or more than 1 returns True straight away.
            Dim usuarios_validos_maquina As Integer = CInt(oCommand.ExecuteScalar())

            If usuarios_validos_maquina = 1 Then
                Dim dsDecorador As New DataSet
                Dim oadapterUsuario As OleDbDataAdapter

                ' The administrator type id is appended to the query text before the adapter runs
                ' it.
                oadapterUsuario = New OleDbDataAdapter(ConfigTexts.GetString(741581148) & gg_id_tipo_usuario_administrador, gg_cnLanneRix)
                oadapterUsuario.Fill(dsDecorador, PromptTexts.GetString(741581126))

                If dsDecorador.Tables(LabelTexts.GetString(741581125)).Rows.Count = 1 Then
                    ' A field that is blank after trimming is what selects the automatic path
                    ' below.
                    If dsDecorador.Tables(LabelTexts.GetString(741581125)).Rows(0)(CaptionTexts.GetString(741581133)).ToString.Trim.Length = 0 Then
                        gg_usuario_lannerix = CStr(dsDecorador.Tables(QueryTexts.GetString(741581131)).Rows(0)(MiscTexts.GetString(741581129))).Trim
                        gg_login_ok = True
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            escribirFicheroLog(PromptTexts.GetString(741581127) & ex.TargetSite.Name & SqlTexts.GetString(741581130) & ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Reads an install folder path from a value under a read-only HKLM key. If the key, the value
    ''' or the folder is missing, the method does nothing.
    ''' </summary>
    Private Sub SyncFilesToInstallPath()
        Dim rutaCatalogo As String = ConfigTexts.GetString(741581146)
        Dim decoDirPresu As String = ErrorTexts.GetString(741581143)
        Try
            Dim reg As RegistryKey
            reg = Registry.LocalMachine.OpenSubKey(TitleTexts.GetString(741581133), False)

            If Not reg Is Nothing Then
                Dim vop As String = CStr(reg.GetValue(ErrorTexts.GetString(741581140)))

                If (Not vop Is Nothing) AndAlso vop.Trim.Length > 0 AndAlso IO.Directory.Exists(vop.Trim) Then

                    ' An existing catalog file is renamed with a prefix, which frees its name for
                    ' the copy below. If the prefixed file already exists, the method exits and
                    ' copies nothing.
                    If IO.File.Exists(IO.Path.Combine(vop, rutaCatalogo)) Then
                        If Not IO.File.Exists(IO.Path.Combine(vop, ErrorTexts.GetString(741581141) & rutaCatalogo)) Then
                            IO.File.Move(IO.Path.Combine(vop, rutaCatalogo), IO.Path.Combine(vop, TitleTexts.GetString(741581130) & rutaCatalogo))
                        Else
                            Exit Sub
                        End If
                    End If

                    If IO.File.Exists(IO.Path.Combine(vop, decoDirPresu)) Then
                        ' File.Copy without the overwrite flag throws if the catalog name is still
                        ' taken, and that exception ends in the log.
                        IO.File.Copy(IO.Path.Combine(vop, decoDirPresu), IO.Path.Combine(vop, rutaCatalogo))
                    Else
                        ' Without a copy in the install folder, the file is taken from
                        ' gg_rutaTmpLanneRix and placed under both names.
                        IO.File.Copy(IO.Path.Combine(gg_rutaTmpLanneRix, decoDirPresu), IO.Path.Combine(vop, decoDirPresu))
                        IO.File.Copy(IO.Path.Combine(gg_rutaTmpLanneRix, decoDirPresu), IO.Path.Combine(vop, rutaCatalogo))
                    End If
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(ErrorTexts.GetString(741581138) & ex.TargetSite.Name & CaptionTexts.GetString(741581128) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a path from an environment variable and takes its drive root. If the drive letter
    ''' differs from the expected one, it writes that root into two values under an HKLM key opened
    ''' for writing.
    ''' </summary>
    Private Sub SetEnvironmentDrive()
        Dim oRegKey As RegistryKey
        Dim path_Decodir_equivocado As String = SqlTexts.GetString(741581131)
        Try
            path_Decodir_equivocado = Environ(TitleTexts.GetString(741581131))
            ' Environ returns an empty string when the variable is not defined, so an undefined
            ' variable leaves the registry untouched.
            If path_Decodir_equivocado.Trim.Length = 0 Then
                Return
            End If
            Dim oInfoLetraEquivocada As New IO.DirectoryInfo(path_Decodir_equivocado)

            ' For "D:\Data\Files" the root is "D:\", giving "D" after uppercasing. For a UNC path
            ' the root starts with a backslash, so the comparison also fails and the root is
            ' written.
            If oInfoLetraEquivocada.Root.FullName.Substring(0, 1).ToUpper <> TitleTexts.GetString(741581128) Then
                oRegKey = Registry.LocalMachine.OpenSubKey(ErrorTexts.GetString(741581139), True)

                If Not oRegKey Is Nothing Then
                    ' Both values receive the full root text, for example "D:\", not just the
                    ' letter. Without rights to write under HKLM, opening the key throws and the
                    ' error is logged.
                    oRegKey.SetValue(LabelTexts.GetString(741581123), oInfoLetraEquivocada.Root.FullName)
                    oRegKey.SetValue(PromptTexts.GetString(741581124), oInfoLetraEquivocada.Root.FullName)
                    oRegKey.Close()
                End If
            End If
        Catch ex As Exception
            escribirFicheroLog(ConfigTexts.GetString(741581151) & ex.TargetSite.Name & ErrorTexts.GetString(741581124) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the preference is missing, a default row is inserted and the layout keeps its designer
    ''' state. A stored value picks one of two splitter positions, and DetailsPanel.Tag records the
    ''' chosen state. Any error, such as a value CBool cannot convert, is ignored.
    ''' </summary>
    Private Sub ApplyPanelSplitterPreference()

        Try
            Dim valor_reg_pic_split_visible As Object = getRegistroTablaPreferencias(LabelTexts.GetString(741581120))

            If IsNothing(valor_reg_pic_split_visible) Then
                insertarRegistroTablaPreferencias(SqlTexts.GetString(741581128), ErrorTexts.GetString(741581136))
            Else
                If CBool(valor_reg_pic_split_visible) = True Then
                    MainSplitter.IsSplitterFixed = False
                    ' A splitter distance equal to Panel1's height gives the first panel all of
                    ' the space, so the hint label and path box are hidden.
                    MainSplitter.SplitterDistance = MainSplitter.Panel1.Height
                    MainSplitter.IsSplitterFixed = True
                    DetailsPanel.Tag = ErrorTexts.GetString(741581137)
                    HintLabel2.Visible = False
                    PathBox.Visible = False
                Else
                    MainSplitter.IsSplitterFixed = False
                    ' With a Panel1 height of 600 and a SidePanel height of 150 the distance
                    ' becomes 450, leaving room for the controls that are shown here.
                    MainSplitter.SplitterDistance = MainSplitter.Panel1.Height - SidePanel.Height
                    MainSplitter.IsSplitterFixed = True
                    DetailsPanel.Tag = SqlTexts.GetString(741581129)
                    HintLabel2.Visible = True
                    PathBox.Visible = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows or collapses Panel2 from the stored preference and records the state in StepPanel.Tag.
    ''' When the preference is missing, a default row is inserted and the panel keeps its designer
    ''' state. Errors are ignored.
    ''' </summary>
    Private Sub RestoreSidePanelState()

        Try
            Dim valor_reg_vertical_tree_visible As Object = getRegistroTablaPreferencias(CaptionTexts.GetString(741581129))

            If IsNothing(valor_reg_vertical_tree_visible) Then
                insertarRegistroTablaPreferencias(LabelTexts.GetString(741581121), TitleTexts.GetString(741581129))
            Else
                If CBool(valor_reg_vertical_tree_visible) = True Then
                    MainSplitContainer.Panel2Collapsed = False
                    StepPanel.Tag = QueryTexts.GetString(741581128)
                    ' The row is deleted before the insert, so the key is rewritten rather than
                    ' added again.
                    borrarRegistroTablaPreferencias(QueryTexts.GetString(741581129))
                    insertarRegistroTablaPreferencias(QueryTexts.GetString(741581129), CaptionTexts.GetString(741581126))
                Else
                    MainSplitContainer.Panel2Collapsed = True
                    StepPanel.Tag = CaptionTexts.GetString(741581127)
                    borrarRegistroTablaPreferencias(CaptionTexts.GetString(741581129))
                    insertarRegistroTablaPreferencias(CaptionTexts.GetString(741581129), QueryTexts.GetString(741581126))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    ' Cargar Parámetros de Preferencias (gg_mostrar_columna_parametrico + gg_mostrar_columna_especial + gg_mostrar_columna_punto + gg_mostrar_columna_importe_especial + gg_mostrar_columna_importe_puntos)
    Private Sub LoadColumnVisibilityPreferences()
        ' For each of the five preferences, a missing value inserts a default and leaves the
        ' global flag and menu check unchanged. A stored value sets both from CBool.
        Try
            ' gg_mostrar_columna_parametrico
            Dim valor_columna_parametrico As Object = getRegistroTablaPreferencias(PromptTexts.GetString(741581122))

            If valor_columna_parametrico Is Nothing Then
                insertarRegistroTablaPreferencias(CaptionTexts.GetString(741581124), QueryTexts.GetString(741581126))
            Else
                ' Se ha ejecutado una consulta y existe así que debe existir clave y carga información.
                ' VARIABLE GLOBAL
                gg_mostrar_columna_parametrico = CBool(valor_columna_parametrico)
                ShowItem.Checked = CBool(valor_columna_parametrico)
            End If

            ' gg_mostrar_columna_especial
            Dim valor_columna_especial As Object = getRegistroTablaPreferencias(QueryTexts.GetString(741581124))

            If valor_columna_especial Is Nothing Then
                insertarRegistroTablaPreferencias(TitleTexts.GetString(741581127), LabelTexts.GetString(741581150))
            Else
                ' VARIABLE GLOBAL
                gg_mostrar_columna_especial = CBool(valor_columna_especial)
                SortItem.Checked = CBool(valor_columna_especial)
            End If

            ' gg_mostrar_columna_punto
            Dim valor_columna_punto As Object = getRegistroTablaPreferencias(LabelTexts.GetString(741581148))

            If valor_columna_punto Is Nothing Then
                insertarRegistroTablaPreferencias(SqlTexts.GetString(741581126), ErrorTexts.GetString(741581136))
            Else
                ' VARIABLE GLOBAL
                gg_mostrar_columna_punto = CBool(valor_columna_punto)
                PointsMenuItem.Checked = CBool(valor_columna_punto)
            End If

            ' gg_mostrar_columna_importe_especial
            Dim valor_importe_especial As Object = getRegistroTablaPreferencias(ErrorTexts.GetString(741581167))

            If valor_importe_especial Is Nothing Then
                insertarRegistroTablaPreferencias(MessageTexts.GetString(741581131), ConfigTexts.GetString(741581147))
            Else
                ' VARIABLE GLOBAL
                gg_mostrar_columna_importe_especial = CBool(valor_importe_especial)
                SpecialAmountMenuItem.Checked = CBool(valor_importe_especial)
            End If

            ' gg_mostrar_columna_importe_puntos
            Dim valor_importe_puntos As Object = getRegistroTablaPreferencias(ConfigTexts.GetString(741581144))

            If valor_importe_puntos Is Nothing Then
                insertarRegistroTablaPreferencias(MiscTexts.GetString(741581127), PromptTexts.GetString(741581120))
            Else
                ' VARIABLE GLOBAL
                gg_mostrar_columna_importe_puntos = CBool(valor_importe_puntos)
                AmountInPointsMenuItem.Checked = CBool(valor_importe_puntos)
            End If

            ' Set even when every value was missing and only defaults were inserted.
            gg_cambio_mostrar_columnas = True
        Catch ex As Exception
            escribirFicheroLog(ConfigTexts.GetString(741581151) & ex.TargetSite.Name & TitleTexts.GetString(741581124) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A small state loop that runs at most once through each state. State 1 saves the plans with a
    ''' Graphics object that the Using block disposes. If gg_cargandoPlanos is True after the save,
    ''' the loop ends at once. Otherwise state 2 enables cmdCatalogo and refreshes the form, then
    ''' state 0 ends the loop.
    ''' </summary>
    Private Sub SavePlansInBackground()
        Dim guardaPlanos As Integer = 1
        Do
            Select Case guardaPlanos
                Case 0 : Exit Do
                Case 1
                    Using grPlanos As System.Drawing.Graphics = Me.CreateGraphics
                        guardarPlanos(_decoFileName, g_id_presupuesto, grPlanos)
                    End Using
                    If gg_cargandoPlanos Then
                        guardaPlanos = 0
                    Else
                        guardaPlanos = 2
                    End If
                Case 2
                    cmdCatalogo.Enabled = True
                    Me.Refresh()
                    guardaPlanos = 0
            End Select
        Loop
    End Sub

End Class
End Namespace
