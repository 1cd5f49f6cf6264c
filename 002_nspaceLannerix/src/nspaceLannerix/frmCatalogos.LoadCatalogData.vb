' Drives a catalogue browser form. Selecting or climbing nodes in CategoryTree sets _catalogFilter
' and _currentIndex, then crearPanelInfo rebuilds the info panel; AfterSelect is detached during
' programmatic moves so OnNodeSelected does not also run. LoadCatalogData reads an entity row over
' the shared SharedState.gg_cnCatalogo connection and writes its two stored files, unzipped by
' descomprimir when possible, into the temp folder. It then asks the native GetSize for a '|'
' separated text and turns that text, or the caller's own values, into three ByRef outputs.
' recuperarParametros builds a SELECT column list from the same table, and OnActionButtonClick
' passes the clicked panel's data to the add or save routines after a confirmation. Most methods
' log errors to the log file instead of raising them.
Imports App.Text

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form

#Region "Propiedades"

#End Region

    ''' <summary>
    ''' Moves the selection one level up. AfterSelect is detached first so the programmatic change
    ''' does not also run OnNodeSelected, and it is reattached on every exit path, including the
    ''' root case where Parent is Nothing and the selection is simply cleared.
    ''' </summary>
    Private Sub NavigateToParentNode(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim nodeTag As String = "g_tsmSubir_Click"
            Me.ConfirmButton.Enabled = False
            RemoveHandler Me.CategoryTree.AfterSelect, AddressOf Me.OnNodeSelected
            ' If nothing is selected, .Parent throws a NullReferenceException, and the catch
            ' reattaches the handler.
            Me.CategoryTree.SelectedNode = Me.CategoryTree.SelectedNode.Parent
            If Me.CategoryTree.SelectedNode Is Nothing Then
                AddHandler Me.CategoryTree.AfterSelect, AddressOf Me.OnNodeSelected
                Exit Sub
            End If
            AddHandler Me.CategoryTree.AfterSelect, AddressOf Me.OnNodeSelected
            nodeTag = CStr(Me.CategoryTree.SelectedNode.Tag)
            Me._catalogFilter = nodeTag
            Me._currentIndex = 1
            Me.crearPanelInfo()
            ' Reaching the node tagged g_frmCatalogos2 disables the add button; any other parent
            ' is collapsed so its children are hidden again.
            If (nodeTag = "g_frmCatalogos2") Then
                Me.AddToolButton.Enabled = False
            Else
                Me.CategoryTree.SelectedNode.Collapse()
            End If
        Catch exception As Exception
            ' Removing before adding leaves exactly one subscription whether or not the try block
            ' had already reattached the handler, because RemoveHandler on an absent handler does
            ' nothing.
            RemoveHandler Me.CategoryTree.AfterSelect, AddressOf Me.OnNodeSelected
            AddHandler Me.CategoryTree.AfterSelect, AddressOf Me.OnNodeSelected
            DataLayer.DL_General.escribirFicheroLog(("Error en " & exception.TargetSite.Name & Chr(13) & exception.ToString))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the reference search window without blocking this form; setting Owner keeps it in
    ''' front of this form and ties its minimising and closing to this form.
    ''' </summary>
    Private Sub OpenReferenceSearch(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim new_frmBuscarRefCatalogos As New frmBuscarRefCatalogos
            new_frmBuscarRefCatalogos.Owner = Me
            new_frmBuscarRefCatalogos.Show()
            new_frmBuscarRefCatalogos.Focus()
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(("Error en " & ex.TargetSite.Name & ControlChars.CrLf & ex.ToString))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the content of the first entry of a zip archive held in memory, or Nothing when any
    ''' step throws, for example when no entry is found. LoadCatalogData relies on that Nothing to
    ''' fall back to the uncompressed column.
    ''' </summary>
    Function descomprimir(ByVal array_libres As Byte()) As Byte()
        Try
            Dim ms As New System.IO.MemoryStream(array_libres)
            Dim s As New ICSharpCode.SharpZipLib.Zip.ZipInputStream(ms)
            Dim theEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry = s.GetNextEntry()
            Dim streamWriter As New System.IO.MemoryStream()

            Dim fileName As String = System.IO.Path.GetFileName(theEntry.Name)
            Dim size As Integer = 0

            ' An entry whose name has no file part, such as a directory entry, is not read, so
            ' size stays 0 and an empty array, not Nothing, is returned.
            If fileName <> String.Empty Then
                Dim count As Integer = 2048
                Dim data(2048) As Byte
                Dim fin As Boolean = False

                ' Reads in chunks until Read returns 0 at the end of the entry; size counts the
                ' decompressed bytes actually written.
                While (fin = False)
                    count = s.Read(data, 0, data.Length)
                    If (count > 0) Then
                        size = size + count
                        streamWriter.Write(data, 0, count)
                    Else
                        fin = True
                    End If
                End While

                streamWriter.Close()
            End If
            ' GetBuffer returns the stream's whole internal buffer, which is usually larger than
            ' the data, so ReDim Preserve trims it to size; for 5000 decompressed bytes the result
            ' has indices 0 to 4999.
            Dim FileByteArray As Byte() = streamWriter.GetBuffer()
            streamWriter.Close()
            ReDim Preserve FileByteArray(size - 1)

            descomprimir = FileByteArray
        Catch ex As Exception
            descomprimir = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Handles AfterSelect. The first root node switches to the sections view. Any other node
    ''' becomes the filter, with its ImageIndex as the current index, and image 7 also shows the
    ''' edit and delete items. In both cases a background thread is aborted before crearPanelInfo
    ''' rebuilds the panel.
    ''' </summary>
    Private Sub OnNodeSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Dim nodeTag As String = "g_tvwCatalogos_AfterSelect"
        Try
            Me._infoPanelWidth = 250
            If Me.ListPanel.Visible Then
                Me.ListPanel.Visible = False
                ' Disposing a control removes it from its parent's Controls, so disposing item 0
                ' repeatedly empties the flow panel and ends the loop.
                Do While Me.GetCatalogFlowPanel().Controls.Count > 0
                    Me.GetCatalogFlowPanel().Controls(0).Dispose()
                Loop
            End If

            ' Compared by reference with the first top-level node; an empty tree throws here and
            ' the error is logged.
            If (Me.CategoryTree.SelectedNode Is Me.CategoryTree.Nodes.Item(0)) Then
                Me._catalogFilter = "Secciones"
                Me._currentIndex = 1
                ' Only ThreadAbortException is caught around the Abort call; any other exception
                ' goes to the outer handler and is logged.
                Try
                    If (Not Me._workerThread Is Nothing) Then
                        If Me._workerThread.IsAlive Then
                            Me._workerThread.Abort()
                        End If
                    End If
                Catch exception As System.Threading.ThreadAbortException

                End Try
                Me.crearPanelInfo()
                Me.AddToolButton.Enabled = False
                Me.SubTabs.SelectedIndex = 0
                Me.ConfirmButton.Enabled = False
                Me.AddMenuItem.Visible = True
                Me.EditMenuItem.Visible = True
                Me.DeleteMenuItem.Visible = False
            Else
                Me.AddMenuItem.Visible = False
                nodeTag = CStr(Me.CategoryTree.SelectedNode.Tag)
                Dim imageIndex As Integer = Me.CategoryTree.SelectedNode.ImageIndex
                Me._filterText = "Estilos"
                Me._panelSubtitle = "Estilo"
                Me._panelFooter = "Elementos"
                Me.AddToolButton.Enabled = True
                Me.RemoveToolButton.Enabled = True

                If (imageIndex = 7) Then
                    Me.EditMenuItem.Visible = True
                    Me.DeleteMenuItem.Visible = True
                    Me.AddToolButton.Enabled = True
                    Me.SubTabs.SelectedIndex = 0
                    Me.ConfirmButton.Enabled = False

                Else
                    Me.EditMenuItem.Visible = False
                    Me.DeleteMenuItem.Visible = False
                End If

                ' The kept style survives only when the node's Tag matches g_ref ignoring case and
                ' surrounding spaces, so " ab12 " and "AB12" count as equal.
                If Not nodeTag.Trim.ToUpper = Me.g_ref.Trim.ToUpper Then
                    Me.g_style = Nothing
                End If

                Me._catalogFilter = nodeTag
                ' ImageIndex doubles as the current index here, while the root case and
                ' NavigateToParentNode use 1.
                Me._currentIndex = imageIndex
                Try
                    If (Not Me._workerThread Is Nothing) Then
                        Me._workerThread.Abort()
                    End If
                Catch exception2 As System.Threading.ThreadAbortException
                End Try
                Me.crearPanelInfo()
            End If
        Catch exception As Exception
            DataLayer.DL_General.escribirFicheroLog(("Error en " & exception.TargetSite.Name & ControlChars.CrLf & exception.ToString))
        End Try
    End Sub

    ''' <summary>
    ''' Builds a SELECT column list from the entity's cat_lista_para, a ';' separated list in which
    ''' blank entries and entries starting with an apostrophe are skipped. Through p_valor_para it
    ''' also returns a comma-joined summary of the last entries starting with ref, desc and campo.
    ''' </summary>
    Function recuperarParametros(ByVal p_ide_entidad As Integer, ByRef p_valor_para As String) As String
        Dim l_select As String = "SELECT "
        Dim l_from As String = " FROM "
        Dim l_where As String = " WHERE "
        Dim l_parametros As String = "PARAMETROS"

        Try
            ' p_valor_para stays "ref" when the list is null, missing or blank, or when an error
            ' occurs before the summary is built.
            p_valor_para = "ref"

            Dim oleDbCmd As OleDb.OleDbCommand = SharedState.gg_cnCatalogo.CreateCommand
            oleDbCmd.CommandText = "SELECT cat_lista_para FROM TABLA_ENTIDAD WHERE ide_entidad=" & p_ide_entidad
            Dim resultado As Object = oleDbCmd.ExecuteScalar
            ' ExecuteScalar gives DBNull for a null column and Nothing when no row matches; both
            ' cases keep the defaults.
            If resultado IsNot DBNull.Value Then
                If Not resultado Is Nothing Then
                    If resultado.ToString.Trim.Length > 0 Then
                        Dim arr_par As String() = resultado.ToString.Split(";"c)
                        Dim campo As String
                        For Each campo In arr_par
                            If campo.Trim.StartsWith("'") Then Continue For
                            If campo.Trim.Length = 0 Then Continue For
                            ' Kept fields are separated by ", ". For "a;'b;;c" this builds
                            ' "SELECT a , c ".
                            l_select = l_select & If(l_select = "SELECT ", "", ", ") & campo & " "

                            ' Only the summary uses the copy in which "ÝÝÝ" is turned into "!";
                            ' the SELECT list keeps the text as written. For example, "desc
                            ' nombre" gives l_from "desc.nombre", and with no ref or campo entry
                            ' p_valor_para becomes "PARAMETROS, desc.nombre,  WHERE ".
                            Dim cam2 As String = campo.Replace("ÝÝÝ", "!")
                            If cam2.StartsWith("ref") Then
                                l_parametros = cam2.Replace("ref ", "ref")
                            End If
                            If cam2.StartsWith("desc") Then
                                l_from = cam2.Replace("desc ", "desc.")
                            End If
                            If cam2.StartsWith("campo") Then
                                l_where = cam2.Replace("campo ", "campo.")
                            End If
                        Next
                        p_valor_para = l_parametros & ", " & l_from & ", " & l_where
                    End If
                End If
            End If

            ' With no kept columns, the bare "SELECT " text is returned.
            If l_select.Trim.Length > 0 Then
                Return l_select
            End If

            Return " SELECT * "
        Catch ex As Exception
            ' On error the partly built list is returned, and p_valor_para keeps whatever it held.
            Return l_select
        End Try
    End Function

    ''' <summary>
    ''' Fills the three ByRef outputs either from p_valores or from a '|' separated text. That text
    ''' comes from the native GetSize call when the entity's PRECIO_BASE_C1 and PRECIO_BASE_C2 are
    ''' both positive, after its two stored files are written to the temp folder. Otherwise it is a
    ''' fixed marker. Numeric outputs are rounded to three decimals.
    ''' </summary>
    Private Sub LoadCatalogData(ByVal p_ide_entidad As Integer _
                  , ByVal p_valores As String _
                  , ByRef p_valor1 As String _
                  , ByRef p_valor3 As String _
                  , ByRef p_valor2 As String _
                  )
        Try
            Dim PRECIO_BASE_C1 As Integer = 0
            Dim PRECIO_BASE_C2 As Integer = 0
            Dim PRECIO_BASE_C3 As String = ""
            Dim cmd As OleDb.OleDbCommand
            ' The shared connection is opened here if needed and is left open afterwards.
            If SharedState.gg_cnCatalogo.State <> ConnectionState.Open Then
                SharedState.gg_cnCatalogo.Open()
            End If

            cmd = New OleDb.OleDbCommand("SELECT PRECIO_BASE_C1 FROM TABLA_ENTIDAD WHERE ide_entidad = " & p_ide_entidad, SharedState.gg_cnCatalogo)
            ' CInt on a null column throws, which sends control to the catch before any output has
            ' been set.
            PRECIO_BASE_C1 = CInt(cmd.ExecuteScalar)

            cmd = New OleDb.OleDbCommand("SELECT PRECIO_BASE_C2 FROM TABLA_ENTIDAD WHERE ide_entidad = " & p_ide_entidad, SharedState.gg_cnCatalogo)
            PRECIO_BASE_C2 = CInt(cmd.ExecuteScalar)

            If PRECIO_BASE_C1 > 0 And PRECIO_BASE_C2 > 0 Then

                If Not IO.Directory.Exists(SharedState.gg_rutaTmpLanneRix) Then
                    IO.Directory.CreateDirectory(SharedState.gg_rutaTmpLanneRix)
                End If

                Dim nombreFich_DLS As String = Nothing

                Dim ds As New DataSet

                Dim da As New OleDb.OleDbDataAdapter("SELECT cat_dls_comp, cat_dls, cat_dls_nombre FROM TABLA_ENTIDAD WHERE ide_entidad = " & p_ide_entidad, SharedState.gg_cnCatalogo)
                da.Fill(ds, "TABLA_ENTIDAD")

                ' Only the first returned row is used. The compressed column is preferred; when
                ' descomprimir returns Nothing, the raw cat_dls bytes are written instead.
                Dim arr() As Byte = descomprimir(CType(ds.Tables("TABLA_ENTIDAD").Rows(0).Item("cat_dls_comp"), Byte()))
                If arr Is Nothing Then
                    arr = CType(ds.Tables("TABLA_ENTIDAD").Rows(0).Item("cat_dls"), Byte())
                End If
                nombreFich_DLS = CStr(ds.Tables("TABLA_ENTIDAD").Rows(0).Item("cat_dls_nombre"))
                ' The stored name is appended directly to gg_rutaTmpLanneRix, so that path must
                ' end with a directory separator; File.Create overwrites any existing file.
                Dim bin As IO.FileStream = IO.File.Create(SharedState.gg_rutaTmpLanneRix & nombreFich_DLS)
                bin.Write(arr, 0, arr.Length)
                bin.Close()

                Dim nombreFich_GARANTIA As String = Nothing

                da = New OleDb.OleDbDataAdapter("SELECT cat_garantia_comp, cat_garantia, cat_garantia_nombre, cat_dls_nombre, cat_pathCatalogo FROM TABLA_ENTIDAD WHERE ide_entidad = " & p_ide_entidad, SharedState.gg_cnCatalogo)
                Dim ds_garantia As New DataSet
                da.Fill(ds_garantia, "TABLA_ENTIDAD")

                arr = descomprimir(CType(ds_garantia.Tables("TABLA_ENTIDAD").Rows(0).Item("cat_garantia_comp"), Byte()))
                If arr Is Nothing Then
                    arr = CType(ds_garantia.Tables("TABLA_ENTIDAD").Rows(0).Item("cat_garantia"), Byte())
                End If
                nombreFich_GARANTIA = CStr(ds_garantia.Tables("TABLA_ENTIDAD").Rows(0).Item("cat_garantia_nombre"))
                Dim bin_garantia As IO.FileStream = IO.File.Create(SharedState.gg_rutaTmpLanneRix & nombreFich_GARANTIA)
                bin_garantia.Write(arr, 0, arr.Length)
                bin_garantia.Close()

                Dim pos As Integer = 0

                ' The native call gets the first Len(cat_pathCatalogo) - 7 characters of
                ' cat_dls_nombre, 7 being the length of "cat_dls". A cat_pathCatalogo of 20
                ' characters keeps 13 characters of the name, and one shorter than 7 makes Left
                ' throw.
                Dim path_cat_dls As String = SharedState.gg_rutaTmpLanneRix & Microsoft.VisualBasic.Left(CStr(ds_garantia.Tables("TABLA_ENTIDAD").Rows(0).Item("cat_dls_nombre")), Len(ds_garantia.Tables("TABLA_ENTIDAD").Rows(0).Item("cat_pathCatalogo")) - Len("cat_dls"))
                ' GetSize returns a pointer to an ANSI string; PtrToStringAnsi copies it into a
                ' managed String and gives Nothing for a null pointer.
                PRECIO_BASE_C3 = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(SharedState.GetSize(path_cat_dls, pos, 0))

                ' In Visual Basic an empty string also equals Nothing, so both a null pointer and
                ' an empty result become "nothing".
                If PRECIO_BASE_C3 = Nothing Then
                    PRECIO_BASE_C3 = "nothing"
                End If

                ' The temp files are deleted only on this success path; an exception before this
                ' point leaves them in the folder.
                IO.File.Delete(SharedState.gg_rutaTmpLanneRix & nombreFich_DLS)
                IO.File.Delete(SharedState.gg_rutaTmpLanneRix & nombreFich_GARANTIA)
            Else
                PRECIO_BASE_C3 = "no_/_contrato_antiguo"
            End If

            ' A non-empty p_valores takes priority over what GetSize returned. Each of its first
            ' three fields is used only when it is above zero, otherwise a fixed word is used.
            ' Fewer than three fields, or a non-numeric one, throws, and the catch logs it and leaves
            ' the ByRef outputs unchanged.
            If p_valores.Trim.Length > 0 Then
                Dim words() As String = p_valores.Split("|"c)
                Dim words_DB_PATH() As String = PRECIO_BASE_C3.Split("|"c)


                If CDbl(words(0)) > 0 Then
                    p_valor1 = words(0)
                    If IsNumeric(p_valor1) Then
                        p_valor1 = CStr(Math.Round(DataLayer.DL_General.cambioSeparadorDec(p_valor1), 3))
                    End If
                Else
                    p_valor1 = "ref"
                End If

                If CDbl(words(1)) > 0 Then
                    p_valor2 = words(1)
                    If IsNumeric(p_valor2) Then
                        p_valor2 = CStr(Math.Round(DataLayer.DL_General.cambioSeparadorDec(p_valor2), 3))
                    End If
                Else
                    p_valor2 = "instruccion"
                End If

                If CDbl(words(2)) > 0 Then
                    p_valor3 = words(2)
                    If IsNumeric(p_valor3) Then
                        p_valor3 = CStr(Math.Round(DataLayer.DL_General.cambioSeparadorDec(p_valor3), 3))
                    End If
                Else
                    p_valor3 = "Secciones"
                End If
            Else
                ' This branch needs at least three '|' fields. A marker such as "nothing" has one,
                ' so words(1) throws after p_valor1 is already set, and the catch logs it.
                Dim words() As String = PRECIO_BASE_C3.Split("|"c)
                p_valor1 = words(0)
                ' cambioSeparadorDec takes the numeric text and Math.Round keeps three decimals,
                ' so a value of 2.71828 comes back as "2.718", written by CStr in the current
                ' culture.
                If IsNumeric(p_valor1) Then
                    p_valor1 = CStr(Math.Round(DataLayer.DL_General.cambioSeparadorDec(p_valor1), 3))
                End If
                p_valor2 = words(1)
                If IsNumeric(p_valor2) Then
                    p_valor2 = CStr(Math.Round(DataLayer.DL_General.cambioSeparadorDec(p_valor2), 3))
                End If
                p_valor3 = words(2)
                If IsNumeric(p_valor3) Then
                    p_valor3 = CStr(Math.Round(DataLayer.DL_General.cambioSeparadorDec(p_valor3), 3))
                End If
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog(("Error en " & ex.TargetSite.Name & ControlChars.CrLf & ex.ToString))

        End Try
    End Sub

    ''' <summary>
    ''' Handles the action button of an element panel (Tag "ucPIE") or a group panel (Tag "ucPIG");
    ''' the panel is the button's grandparent. The panel's button is disabled while the dialogs run,
    ''' then re-enabled at the end or on the early exit.
    ''' </summary>
    Private Sub OnActionButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)


        Dim valor_orig As String = "valor_orig"

        Dim ide_entidad As Integer
        Dim codigo As String
        Dim tipo As String
        Dim valor As String
        Dim descripcion As String
        Dim ancho As String
        Dim alto As String
        Dim fondo As String
        Dim nombreTipo As String = ""

        Dim ucPIE As nspaceLannerix.ucPanelInfoElemento = Nothing
        Dim ucPIG As nspaceLannerix.ucPanelInfoGrupo = Nothing


        ' These placeholder values remain when the Tag matches neither panel type, and tipo "tip"
        ' then selects no action.
        ide_entidad = 0
        codigo = "cod"
        Dim v_codigo_orig As String = "cod"
        tipo = "tip"
        valor = "val"
        descripcion = "des"
        ancho = "anc"
        alto = "alt"
        fondo = "fon"
        Try
            If (CType(sender, Button).Tag = "ucPIE") Then
                nombreTipo = DataLayer.DL_General.traducir("elemento")
                ucPIE = CType(CType(sender, Button).Parent.Parent, ucPanelInfoElemento)
                ucPIE.g_tlpBotones.Enabled = False
                ide_entidad = ucPIE.id_entidad
                codigo = ucPIE.codigo
                tipo = ucPIE.tipo
                valor = ucPIE.resumen
                valor_orig = ucPIE.resumen_orig
                descripcion = ucPIE.descripcion
                ancho = ucPIE.ancho
                alto = ucPIE.alto
                fondo = ucPIE.fondo
            ElseIf CType(sender, Button).Tag = "ucPIG" Then
                nombreTipo = DataLayer.DL_General.traducir("grupo")
                ucPIG = CType(CType(sender, Button).Parent.Parent, ucPanelInfoGrupo)
                ucPIG.BtnAnadirAlPresupuesto.Enabled = False
                ide_entidad = ucPIG.id_entidad
                codigo = ucPIG.codigo
                v_codigo_orig = ucPIG.codigo_orig
                tipo = ucPIG.tipo
                valor = ucPIG.resumen
                valor_orig = ucPIG.resumen_orig
                descripcion = ucPIG.descripcion
                ancho = ucPIG.ancho
                alto = ucPIG.alto
                fondo = ucPIG.fondo
            End If

            ' nombreTipo is the translated word and is used only in message text; the branches
            ' below test the panel's own tipo against "elemento" and "grupo".
            nombreTipo = nombreTipo.ToLower

            ' Copy mode applies only when the panel's codigo equals g_ref ignoring case and
            ' spaces; otherwise the save path below is taken.
            If g_opcion = "copiar" And Me.g_ref.Trim.ToUpper = codigo.Trim.ToUpper Then
                If DataLayer.DL_General.Msg("Añadir el siguiente " & nombreTipo & " al pedido:?" _
                           , "PROCESO DE ADICIÓN A PEDIDO" _
             , DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.AñadirAlPre _
             , DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.si Then
                    If tipo = "elemento" Then
                        ApplyPanelSelection(ucPIE)
                    ElseIf tipo = "grupo" Then
                        RebuildPositionRows()
                    End If
                End If
            Else
                ' A _budgetId of -1 stops here after a notice, restoring the panel's button before
                ' leaving.
                If Me._budgetId = -1 Then
                    DataLayer.DL_General.Msg("El " & nombreTipo & " no puede ser modificado directamente." _
                    , "g_cbo_estilos_SelectedIndexChanged", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion _
                    , DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True)
                    If ucPIE IsNot Nothing Then ucPIE.g_tlpBotones.Enabled = True
                    If ucPIG IsNot Nothing Then ucPIG.BtnAnadirAlPresupuesto.Enabled = True
                    Exit Sub
                End If

                If DataLayer.DL_General.Msg("Va a modificar el " & codigo & Chr(13) _
                   & "El no cumple los requisitos para añadirlo directamente en pedido." & Chr(13) _
                   & "Por favor, revise las propiedades y añádalo si lo considera adecuado." _
                                   , "Desea incluir los siguientes datos en el pedido:?" _
                          , DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.AñadirAlPre _
                          , DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.si Then

                    If tipo = "elemento" Then
                        SaveItemDetails(ucPIE)

                    ElseIf tipo = "grupo" Then
                        SaveInfoGroup(ucPIG)
                    End If
                End If
            End If

            ' Conexion is called with g_catalogoDLS and False after either path, including when a
            ' dialog was answered no.
            DataLayer.DL_General.Conexion(Me.g_catalogoDLS, False)
            ' Only the button of the clicked panel type is re-enabled; the other panel variable is
            ' Nothing.
            If (CType(sender, Button).Tag = "ucPIE") Then
                ucPIE.g_tlpBotones.Enabled = True
                Exit Sub
            End If

            If (CType(sender, Button).Tag = "ucPIG") Then

                ucPIG.BtnAnadirAlPresupuesto.Enabled = True
            End If

        Catch exception As Exception
            DataLayer.DL_General.escribirFicheroLog(("Error en " & exception.TargetSite.Name & Chr(13) & exception.ToString))
        End Try

    End Sub

End Class
End Namespace
