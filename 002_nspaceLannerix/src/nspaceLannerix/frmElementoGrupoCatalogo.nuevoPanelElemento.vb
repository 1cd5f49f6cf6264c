' Builds the information panel for the catalog element or group being edited, and the list of
' finish options that opens from it. crearPanelInfo chooses a branch from PanelKind. For elements
' it asks nuevoPanelElemento for one ucPanelInfoElemento. For groups it loads the GRUPOS and
' IDIOMAS tables and calls nuevoPanelGrupo. Either way it adds the result to FlowLayoutPanel1.
' nuevoPanelElemento reads the element held in gg_ldElementos and its budget detail line, loads
' that line's finishes through recuperarAcabadosElemento, and writes the computed price back into
' gg_ldElementos. Clicking a finish image runs LoadAcabadoOptions, which opens the active catalog
' database and fills PanelAcabados with that finish's options; every method logs exceptions to the
' log file instead of raising them.
Imports System.IO
Imports System.Data.OleDb
Imports DataLayer.DL_General
Imports DataLayer.DL_UtilBBDD

Namespace nspaceLannerix
Partial Public Class frmElementoGrupoCatalogo
    Inherits Form

#Region "Paneles de Información del Elemento o el Grupo"
    ''' <summary>
    ''' Adds at most one panel per call. The control array starts with a single slot; when a panel
    ''' is built it goes into the last slot and the array is then grown by one with ReDim Preserve.
    ''' Any PanelKind other than 2 or 3 adds nothing.
    ''' </summary>
    Public Sub crearPanelInfo()

        Dim cmd As OleDbCommand
        Dim m_metodo As String = "crearPanelInfo"
        Dim m_cantidad_paneles, m_indice As Integer
        Dim m_aControl() As Control
        Dim m_ds As DataSet
        Dim m_id_entidad As Integer
        Dim desdeOrden As Boolean = False
        Dim m_texto_log As String = m_metodo

        ' m_id_entidad is never changed afterwards, so the group branch always builds its panel
        ' from the first row of the GRUPOS result.
        m_id_entidad = 0

        ReDim m_aControl(0)
        m_cantidad_paneles = 0
        m_indice = 0
        Dim m_imagen As Bitmap = Nothing

        Try
            ' This command on the catalog connection is handed to the panel builders; the element
            ' branch passes it on to obtenerPrecio.
            cmd = gg_cnCatalogo.CreateCommand()
            Select Case PanelKind
                Case 2 'Elementos
                    Dim m_ucPI As ucPanelInfoElemento = nuevoPanelElemento(cmd)
                    If Not m_ucPI Is Nothing Then
                        m_cantidad_paneles += 1
                        m_aControl(m_aControl.Length - 1) = m_ucPI
                        ReDim Preserve m_aControl(m_aControl.Length)
                    End If
                Case 3 'Grupos
                    ' OleDb parameters are bound by position, not by name, so the AddWithValue
                    ' calls must follow the order of the ? marks: CatalogFilter matches identidad
                    ' and PanelKind, which is 3 here, matches tipo_entidad.
                    Dim da As New OleDbDataAdapter("SELECT  * FROM [GRUPOS] WHERE " _
                                                           & "identidad = ? AND tipo_entidad = ?", _
                                                           gg_cnCatalogo)
                    da.SelectCommand.Parameters.AddWithValue("@identidad", CatalogFilter)
                    da.SelectCommand.Parameters.AddWithValue("@tipo_entidad", PanelKind)
                    m_ds = New DataSet
                    da.Fill(m_ds, "GRUPOS")

                    ' IDIOMAS is filled into the same DataSet so that nuevoPanelGrupo receives
                    ' both tables in one object.
                    da = New OleDbDataAdapter("SELECT * FROM [IDIOMAS] ", _
                                                       gg_cnCatalogo)
                    da.Fill(m_ds, "IDIOMAS")

                    Dim m_ucPI As ucPanelInfoGrupo
                    ' If the GRUPOS query returned no rows, Rows(0) throws; the catch below logs
                    ' it and no panel is added.
                    m_ucPI = nuevoPanelGrupo(m_ds, m_ds.Tables("GRUPOS").Rows(m_id_entidad), m_cantidad_paneles, cmd)

                    'Si el grupo no está vacío (existe)
                    If Not m_ucPI Is Nothing Then
                        m_cantidad_paneles += 1
                        m_aControl(m_aControl.Length - 1) = m_ucPI
                        ReDim Preserve m_aControl(m_aControl.Length)
                    End If
            End Select

            If Not m_aControl Is Nothing Then
                ' The flow panel is hidden while the controls are added and shown again once
                ' AddRange has finished.
                Me.FlowLayoutPanel1.Visible = False
                Me.FlowLayoutPanel1.Controls.AddRange(m_aControl)
                Me.FlowLayoutPanel1.Visible = True
            End If

        Catch ex As Exception
            ' The log entry joins this method's name, the name of the method that threw (from
            ' TargetSite) and the full exception text.
            escribirFicheroLog(m_texto_log & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns Nothing when gg_ldElementos is empty, when the catalog folder does not give exactly
    ''' one file after FicherosDelCatalogo, when no budget detail line has ide_elemento_grupo equal
    ''' to the element id, or when any step throws. On success it also overwrites res and the price
    ''' fields of gg_ldElementos.
    ''' </summary>
    Public Function nuevoPanelElemento(ByVal p_cmd As OleDbCommand) As ucPanelInfoElemento

        Dim m_imagen As Bitmap
        Dim m_ms As IO.MemoryStream
        Dim m_pi As ucPanelInfoElemento
        Dim m_elementos As ArrayList
        Dim m_elementos_prp As ArrayList
        Dim m_elementos_acabados As ArrayList = Nothing
        Dim m_acabados As ArrayList = Nothing

        Dim m_path As DirectoryInfo
        Dim m_files As IO.FileInfo()

        Dim m_resumen_original As String = String.Empty
        Dim m_precio As Double
        Dim m_filter() As DataRow
        Dim m_indice_panel As String
        Dim m_indice_acabado As String
        Dim m_indice_opcion As Integer
        Dim m_ind As Integer

        Try

            'Seleccionar los elementos que tengan el código de fabricante y el código de catálogo
            If Not gg_ldElementos Is Nothing Then

                'Recuperar el archivo del catálogo que está activo
                m_path = New DirectoryInfo(gg_rutaCatalogosLanneRix)
                ' The pattern is the manufacturer code, an underscore, the catalog code and a
                ' wildcard; for example, manufacturer AB and catalog C1 give AB_C1*.mdb.
                m_files = m_path.GetFiles(gg_ldElementos.codigo_fabricante & "_" & gg_ldElementos.codigo_catalogo & "*.mdb")
                m_files = FicherosDelCatalogo(m_files, gg_ldElementos.codigo_fabricante & "_" & gg_ldElementos.codigo_catalogo)

                'Si no existe el catalogo activo
                If m_files.Length = 0 Then
                    Return Nothing
                End If

                'Si existe más de un catalogo activo
                If m_files.Length > 1 Then
                    Return Nothing
                End If

                Dim m_cmd As OleDbCommand
                Dim m_id_elemento As Integer

                '
                'Comprobación de la existencia del elemento antes de ingresarlo
                'en un presupuesto de lannerix
                '
                m_cmd = gg_cnCatalogo.CreateCommand

                ' Looks up the catalog id for the element's REF. If no row matches, ExecuteScalar
                ' returns Nothing and the assignment to an Integer makes the id 0.
                m_cmd.CommandText = "SELECT ID FROM ELEMENTOS WHERE " _
                                          & "REF = ?"
                m_cmd.Parameters.AddWithValue("@ref", gg_ldElementos.ref)

                m_id_elemento = m_cmd.ExecuteScalar

                ' The filter is built by concatenating the numeric element id. Only the first
                ' matching detail line, m_filter(0), is used below.
                m_filter = gg_dsLineasDetalle.Tables("lineas_detalle").Select("ide_elemento_grupo = " & gg_ldElementos.id)

                If m_filter.Length = 0 Then
                    Return Nothing
                End If

                '
                'Definimos la matriz que guardará los componentes del
                'panel de información referente al elemento
                '
                m_pi = New ucPanelInfoElemento
                m_pi.Name = gg_ldElementos.ref
                m_pi.indicePanel = 0
                m_pi.id_entidad = m_id_elemento
                m_pi.codigo = gg_ldElementos.ref
                ' resumen and resumen_orig are both passed through traducir. After pricing,
                ' resumen is replaced by the value of m_resumen_original.
                m_pi.resumen = traducir("elementos", m_id_elemento, gg_ldElementos.res, gg_cnCatalogo, gg_idiomaBBDDPreferencias) ' Traduccion
                m_pi.resumen_orig = traducir("elementos", m_id_elemento, gg_ldElementos.res_original, gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                m_pi.descripcion = gg_ldElementos.des

                ' The element's largo is used as the panel's width (ancho). These three
                ' assignments are repeated unchanged further down.
                m_pi.ancho = gg_ldElementos.largo
                m_pi.alto = gg_ldElementos.alto
                m_pi.fondo = gg_ldElementos.fondo

                ' The image is read only when the imagen column is not null. The compressed
                ' imagen_comp column is tried first, and the raw imagen bytes are used whenever
                ' descomprimir gives back Nothing.
                If Not m_filter(0)("imagen") Is System.DBNull.Value Then

                    Dim bytesImg() As Byte = descomprimir(m_filter(0)("imagen_comp"))

                    If bytesImg Is Nothing Then
                        bytesImg = m_filter(0)("imagen")
                    End If

                    ' The stream is not closed, because a Bitmap built from a stream needs that
                    ' stream for as long as the Bitmap exists.
                    m_ms = New IO.MemoryStream(bytesImg)
                    m_imagen = New Bitmap(m_ms)
                    m_pi.GetPboxImagen().Image = m_imagen
                Else
                    m_pi.GetPboxImagen().Image = Nothing
                End If

                ' The header label shows the reference and the summary separated by a space.
                m_pi.GetLblPanelInfo().Text = gg_ldElementos.ref & " " & gg_ldElementos.res

                m_pi.GetTxtCodigo().Text = gg_ldElementos.ref

                m_pi.GetTxtResumen().Text = gg_ldElementos.res

                m_pi.GetLblAncho().Text = gg_ldElementos.largo

                m_pi.GetLblAlto().Text = gg_ldElementos.alto

                m_pi.GetLblFondo().Text = gg_ldElementos.fondo

                m_pi.ancho = gg_ldElementos.largo
                m_pi.alto = gg_ldElementos.alto
                m_pi.fondo = gg_ldElementos.fondo

                ' This must run before the loop below, because the loop reads the PanelAcabadoSel
                ' controls that it places in FlPanelAcabadosSel.
                recuperarAcabadosElemento(m_filter(0), m_pi)

                m_elementos = New ArrayList
                m_elementos_prp = New ArrayList
                m_precio = 0.0

                ' Builds two parallel lists with one entry per selected finish. The first holds
                ' index and position keys; panel index 0 at position 2 gives "0_2". The second
                ' holds the part code and finish name from the panel's labels.
                For Each m_ctrl As Control In m_pi.GetFlPanelAcabadosSel().Controls
                    m_indice_panel = CType(m_ctrl, PanelAcabadoSel).m_indice
                    m_indice_acabado = CType(m_ctrl, PanelAcabadoSel).m_posicion
                    m_indice_opcion = CType(m_ctrl, PanelAcabadoSel).m_posicion_opcion

                    m_elementos.Add(m_indice_panel & "_" & m_indice_acabado)
                    m_elementos_prp.Add(CType(m_ctrl, PanelAcabadoSel).lblParte.Text & "_" _
                                        & CType(m_ctrl, PanelAcabadoSel).lblAcabado.Text)
                Next


                m_elementos_acabados = New ArrayList
                m_acabados = New ArrayList

                m_resumen_original = m_pi.resumen_orig
                ' Pricing receives -1, the element code, the original summary, the description, 2,
                ' both finish lists, and the dimensions in the order width, depth, height. The two
                ' empty lists and m_resumen_original are read again after the call.
                m_precio = obtenerPrecio(-1, m_pi.codigo, m_resumen_original, m_pi.descripcion, 2, m_elementos, m_elementos_prp, _
                                         m_pi.ancho, m_pi.fondo, m_pi.alto, p_cmd, m_acabados, Me.g_catalogoDLS, m_elementos_acabados)

                m_pi.precio = m_precio
                m_pi.resumen = m_resumen_original
                ' The global element record takes the summary returned with the price, so the
                ' caller sees the same text as the panel.
                gg_ldElementos.res = m_resumen_original

                ' One computed price fills point, unit price, amount and net amount. The special
                ' amount and the special currency increment are reset to zero.
                gg_ldElementos.punto = m_precio
                gg_ldElementos.precio = m_precio
                gg_ldElementos.importe = m_precio
                gg_ldElementos.importe_neto = m_precio
                gg_ldElementos.importe_especial = 0.0
                gg_ldElementos.incremento_especial_moneda = 0.0

                ' The price header replaces whatever FlowLayoutPanel1 held, so calling this again
                ' does not stack headers.
                m_pi.GetFlowLayoutPanel1().Controls.Clear()
                m_pi.GetFlowLayoutPanel1().Controls.Add(BuildPriceHeaderPanel(m_precio, m_acabados))

                ' The parameter panel is built only when pricing returned finish entries. m_ind
                ' starts at 0, and its value after BuildParameterPanel is added to the panel's
                ' height.
                If m_elementos_acabados.Count > 0 Then
                    m_ind = 0
                    m_pi.GetFlowLayoutPanel2().Controls.Clear()
                    m_pi.GetFlowLayoutPanel2().Controls.Add(BuildParameterPanel(m_elementos_acabados, m_ind))
                    m_pi.Height = m_pi.Height + m_ind
                End If

                'Definir el icono del botón habilitado
                m_pi.GetButton3().Image = m_pi.GetImageList1().Images(1)

                m_pi.GetToolTip1().SetToolTip(m_pi.GetButton3(), traducir("Incorpora acabados adicionales al elemento"))
                AddHandler m_pi.GetButton3().Click, AddressOf OnAddToPresetClick

                Return m_pi

            Else
                Return Nothing
            End If

        Catch ex As Exception
            'Si el elemento no existe pasamos al siguiente
            escribirFicheroLog("nuevoPanelElemento" & ex.TargetSite.Name & vbCrLf & ex.ToString)
            ' Returning Nothing here makes crearPanelInfo skip the panel instead of failing.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reads the finishes saved for one budget detail line from the LanneRix database: the budget
    ''' is g_id_Presupuesto and the line is p_fila's ID. It adds one PanelAcabadoSel per row to the
    ''' given panel, with m_indice set to 0, 1, 2 and so on in row order. The query runs through the
    ''' shared field gg_ad, which is replaced on each call.
    ''' </summary>
    Public Sub recuperarAcabadosElemento(ByVal p_fila As DataRow, ByVal p_ucPanelInfoElemento As ucPanelInfoElemento)
        Dim m_ds_acabados As New DataSet
        Dim m_imagen As Bitmap

        Dim m_indice As Integer = 0
        Dim m_ms As IO.MemoryStream
        Dim m_panel As PanelAcabadoSel
        Dim m_nombre_acabado As String
        Dim m_codigo_acabado As String
        Dim m_fabricante_catalogo As String
        Dim m_opcion_bytes() As Byte

        Try

            ' The parameters are positional: the budget id first, then the detail line id.
            gg_ad = New OleDbDataAdapter("SELECT * FROM [lineas_detalle_acabados] WHERE ide_presupuesto = ?" _
                                            & " AND ide_linea_detalle = ?", gg_cnLanneRix)
            gg_ad.SelectCommand.Parameters.AddWithValue("@ide_presupuesto", g_id_Presupuesto)
            gg_ad.SelectCommand.Parameters.AddWithValue("@ide_linea_detalle", p_fila("ID"))

            gg_ad.Fill(m_ds_acabados, "lineas_detalle_acabados")

            ' The selected-finish panel is cleared first, so that repeated calls do not duplicate
            ' the finishes.
            p_ucPanelInfoElemento.GetFlPanelAcabadosSel().Controls.Clear()
            p_ucPanelInfoElemento.GetFlPanelAcabadosSel().Refresh()

            For Each m_fila_acabado As DataRow In m_ds_acabados.Tables("lineas_detalle_acabados").Rows

                ' Uses the same rule as the element image: decompressed imagen_comp when it is
                ' available, otherwise the raw imagen bytes.
                m_opcion_bytes = descomprimir(m_fila_acabado("imagen_comp"))

                If m_opcion_bytes Is Nothing Then
                    m_opcion_bytes = m_fila_acabado("imagen")
                End If

                m_ms = New IO.MemoryStream(m_opcion_bytes)
                m_imagen = New Bitmap(m_ms)
                m_nombre_acabado = m_fila_acabado("nombre_acabado_esp")
                m_codigo_acabado = m_fila_acabado("codigo_acabado")
                m_fabricante_catalogo = m_codigo_acabado.Trim & "-" & m_nombre_acabado.Trim

                m_panel = New PanelAcabadoSel

                ' The panel keeps the row's ids and positions. m_indice and m_posicion later form
                ' the "index_position" keys in nuevoPanelElemento, and lblParte and lblAcabado
                ' form the "code_name" labels.
                m_panel.m_id_linea_detalle_acabado = m_fila_acabado("ID")
                m_panel.m_indice = m_indice
                m_panel.picAcabado.Image = m_imagen
                m_panel.lblParte.Text = m_codigo_acabado
                m_panel.lblAcabado.Text = m_nombre_acabado
                m_panel.m_ide_acabado = m_fila_acabado("ide_acabado")
                m_panel.m_tipo_acabado = m_fila_acabado("tipo_acabado")
                m_panel.m_posicion = m_fila_acabado("indice_acabado")
                m_panel.m_ide_opcion = m_fila_acabado("ide_opcion")
                m_panel.m_posicion_opcion = m_fila_acabado("indice_opcion")
                m_panel.m_acabado_style = m_fila_acabado("acabado_style")
                m_panel.m_mostrar = m_fila_acabado("mostrar")
                ' LoadAcabadoOptions casts the clicked control's Parent to PanelAcabadoSel, so
                ' this handler only works while picAcabado sits directly inside the finish panel.
                AddHandler m_panel.picAcabado.Click, AddressOf LoadAcabadoOptions
                p_ucPanelInfoElemento.GetFlPanelAcabadosSel().Controls.Add(m_panel)
                m_indice += 1

            Next

        Catch ex As Exception
            escribirFicheroLog("recuperarAcabadosElemento" & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the active catalog for the current element or group and lists every option of the
    ''' clicked finish in PanelAcabados, ordered by INDICE. The option currently chosen on the
    ''' finish is highlighted. A single click selects an option and a double click closes the list.
    ''' </summary>
    Private Sub LoadAcabadoOptions(ByVal sender As Object, ByVal e As EventArgs)
        Dim m_aText() As String
        Dim m_catalogo As String = String.Empty
        Dim m_path As DirectoryInfo
        Dim m_files() As IO.FileInfo
        Dim m_catalogo_activo As String
        Dim m_catalogo_activo_file As IO.FileInfo

        Dim m_indice As Integer = 0
        Dim m_ok_ref_comercial As Boolean = False
        Dim m_ds As DataSet
        Dim m_datarow As DataRow
        Dim m_ide_acabado As Integer
        Dim m_imagen As Bitmap
        Dim m_ms As IO.MemoryStream
        Dim m_opcion_uc As PanelAcabado
        Dim m_panel_acabado As PanelAcabadoSel
        Dim m_opcion_bytes() As Byte


        Try
            ' The catalog prefix comes from the element when one is loaded, and otherwise from the
            ' group.
            If Not gg_ldElementos Is Nothing Then
                m_catalogo = gg_ldElementos.codigo_fabricante & "_" & gg_ldElementos.codigo_catalogo
            ElseIf Not gg_ldGrupos Is Nothing Then
                m_catalogo = gg_ldGrupos.codigo_fabricante & "_" & gg_ldGrupos.codigo_catalogo
            End If

            m_path = New DirectoryInfo(gg_rutaCatalogosLanneRix)
            m_files = m_path.GetFiles(m_catalogo.Trim.ToLower & "*.mdb")
            m_files = FicherosDelCatalogo(m_files, m_catalogo.Trim)

            m_aText = Nothing
            m_catalogo_activo = "NODEF"

            'Si no tiene ficheros de catalogos no hay nada que visualizar
            If m_files.Length = 0 Then
                Exit Sub
            End If

            'A partir de los ficheros de catálogo
            For Each m_catalogo_activo_file In m_files

                'Recuperar el codigo de fabricante de catalogo
                m_aText = m_catalogo_activo_file.Name.Split("_")

                'si tiene empresa fabricante y referencia sectorial
                If m_aText.Length = 3 Then

                    m_catalogo_activo = m_aText(0).Trim & "_" _
                                        & m_aText(1).Trim & "_" _
                                        & m_aText(2).Trim

                End If

            Next

            ' If no file qualified, the current gg_cnCatalogo connection is kept as it is.
            If m_catalogo_activo <> "NODEF" Then
                'abrir la conecion al catalogo activo
                gg_cnCatalogo = Conexion(m_catalogo_activo, False)
            End If

            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If

            'Comprobar columnas
            If comprobarColumnasBBDD(gg_cnCatalogo, "ACABADOS_OPCIONES", "COD_FABRICANTE") Then
                m_ok_ref_comercial = True
            Else
                m_ok_ref_comercial = False
            End If

            ' Disposing a control removes it from its parent's Controls collection, so the count
            ' drops on each pass and the loop ends once the panel is empty.
            While Me.PanelAcabados.Controls.Count > 0
                Me.PanelAcabados.Controls(0).Dispose()
            End While
            Me.PanelAcabados.Controls.Clear()
            Me.PanelAcabados.Refresh()

            'Se visualizan las opciones
            Me.PanelTodosAcabados.Visible = True

            'definir el objeto acabado seleccionado
            m_panel_acabado = CType(CType(sender, Control).Parent, PanelAcabadoSel)
            'Recuperamos el id_acabado pinchado
            m_ide_acabado = m_panel_acabado.m_ide_acabado

            'si hay algo que visualizar visualizarlo
            m_ds = New DataSet

            Dim m_da_opciones As New OleDbDataAdapter("SELECT * FROM ACABADOS_OPCIONES " _
                                                      & "WHERE ide_acabado = ?" _
                                                      & " ORDER BY INDICE", gg_cnCatalogo)
            m_da_opciones.SelectCommand.Parameters.AddWithValue("@ide_acabado", m_ide_acabado)

            m_da_opciones.Fill(m_ds, "ACABADOS_OPCIONES")


            For Each m_datarow In m_ds.Tables("ACABADOS_OPCIONES").Rows

                m_opcion_uc = New PanelAcabado

                ' The option's name is the finish panel index and the option's display position
                ' joined by an underscore; for example, the third option of finish panel 1 is
                ' named "1_2".
                m_opcion_uc.Name = m_panel_acabado.m_indice & "_" & m_indice

                ' Null compressed data and data that fails to decompress both fall back to the raw
                ' imagen column.
                If m_datarow("imagen_comp") Is System.DBNull.Value Then
                    m_opcion_bytes = Nothing
                Else
                    m_opcion_bytes = m_datarow("imagen_comp")

                    m_opcion_bytes = descomprimir(m_opcion_bytes)
                End If

                If m_opcion_bytes Is Nothing Then
                    m_opcion_bytes = m_datarow("imagen")
                End If

                m_ms = New IO.MemoryStream(m_opcion_bytes)
                m_imagen = New Bitmap(m_ms)
                m_opcion_uc.m_ide_opcion = m_datarow("ide_opcion")
                ' m_posicion is the option's place in this list, counted from 0, while
                ' m_posicion_opcion is the option's INDICE value from the catalog.
                m_opcion_uc.m_posicion = m_indice
                m_opcion_uc.m_posicion_opcion = m_datarow("indice")
                m_opcion_uc.PictureBox1.Image = m_imagen


                '
                'Si es formato ampliado
                '
                If m_ok_ref_comercial Then
                    If m_datarow("cod_fabricante").ToString.Trim.Length > 0 Then
                        m_opcion_uc.lblTextoAcabado.Text = m_datarow("nombre_fabricante").ToString()

                    Else
                        m_opcion_uc.lblTextoAcabado.Text = m_datarow("nombre_acabado").ToString()

                    End If
                Else
                    m_opcion_uc.lblTextoAcabado.Text = m_datarow("nombre_acabado_esp").ToString()
                End If

                ' The handlers are attached to the option control and to both of its children, so
                ' a click anywhere on the option is caught. Elements and groups use different
                ' selection handlers but share the double-click close.
                If Not gg_ldElementos Is Nothing Then
                    AddHandler m_opcion_uc.Click, AddressOf OnFinishPanelClick
                    AddHandler m_opcion_uc.PictureBox1.Click, AddressOf OnFinishPanelClick
                    AddHandler m_opcion_uc.lblTextoAcabado.Click, AddressOf OnFinishPanelClick
                    AddHandler m_opcion_uc.DoubleClick, AddressOf OnCloseClick
                    AddHandler m_opcion_uc.PictureBox1.DoubleClick, AddressOf OnCloseClick
                    AddHandler m_opcion_uc.lblTextoAcabado.DoubleClick, AddressOf OnCloseClick


                ElseIf Not gg_ldGrupos Is Nothing Then
                    AddHandler m_opcion_uc.Click, AddressOf SelectPanel
                    AddHandler m_opcion_uc.PictureBox1.Click, AddressOf SelectPanel
                    AddHandler m_opcion_uc.lblTextoAcabado.Click, AddressOf SelectPanel
                    AddHandler m_opcion_uc.DoubleClick, AddressOf OnCloseClick
                    AddHandler m_opcion_uc.PictureBox1.DoubleClick, AddressOf OnCloseClick
                    AddHandler m_opcion_uc.lblTextoAcabado.DoubleClick, AddressOf OnCloseClick

                End If


                ' The option whose id matches the one saved on the clicked finish is drawn with a
                ' dark background and a border.
                If m_opcion_uc.m_ide_opcion = m_panel_acabado.m_ide_opcion Then
                    m_opcion_uc.BackColor = Color.DarkGray
                    m_opcion_uc.BorderStyle = BorderStyle.FixedSingle
                    m_opcion_uc.Refresh()
                End If


                'Añadir al panel de Opciones (PanelAcabados)

                Me.PanelAcabados.Controls.Add(m_opcion_uc)

                'Incrementar el indice opcion
                m_indice += 1

            Next

            ' The clicked finish panel is stored in the options panel's Tag, so later code can
            ' tell which finish the listed options belong to.
            Me.PanelAcabados.Tag = m_panel_acabado


        Catch ex As Exception
            ' Log entries from this method begin with the text recuperarAcabadosElemento.
            escribirFicheroLog("recuperarAcabadosElemento" & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try

    End Sub

#End Region


End Class

End Namespace
