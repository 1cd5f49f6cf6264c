Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DataLayer
Imports App.Text
Imports System.Data.OleDb
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.IO
Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the detail area for a chapter code. Types 2 and 3 load one chapter row and read its
    ''' price, certificate and image data, plus the maintenance flag for type 3. They build
    ''' _currentEntity, fill the header controls, and then open either the catalogue view or the
    ''' rebuilt composition. Every other type lists the joined decomposition rows as PanelInfo
    ''' controls in ButtonFlowPanel. Errors are logged and leave the controls partly updated.
    ''' </summary>
    Public Sub crearPanelInfo(p_codigo As String, p_tipo As String)

        Dim l_comando As OleDbCommand
        Dim l_drCapParaSub As OleDbDataReader = Nothing

        Dim l_capitulo As String = csNO_CAPITULO
        Dim l_resumen_capitulo As String = ""
        Dim l_tieneCert As Boolean = False
        Dim l_agregar As Boolean = False
        Dim l_idx As Integer = 0
        Dim l_paneles(0 To 0) As Control
        Dim l_cont_paneles As Integer = 0
        Dim l_idx_descomp As Integer = 0
        Dim l_imagen As Bitmap = Nothing
        Dim l_idcapitulo As Integer
        Dim l_precio As Boolean = False
        Dim l_mantenimiento As Boolean = False
        Dim l_tieneImagen As String = "False"
        Dim l_unidad As String = ""

        Try


            ' p_tipo is text compared with numbers, so "2" and "3" take this branch. Text that is
            ' not a number throws, and the outer Catch logs it.
            If p_tipo = 2 Or p_tipo = 3 Then
                ButtonFlowPanel.Controls.Clear()

                If SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then
                    SharedState.gg_cnCatalogo.Open()
                End If
                l_comando = SharedState.gg_cnCatalogo.CreateCommand
                l_comando.CommandText = "SELECT Idcapitulo, Codigo, Unidad, Resumen, Texto, Precio FROM BDTCAPITULO WHERE " & _
                                        "Codigo = ? AND Tipo = ?"
                l_comando.Parameters.AddWithValue("@Codigo", p_codigo)
                l_comando.Parameters.AddWithValue("@Tipo", CInt(p_tipo))
                ' SingleRow reads at most one chapter, even when several match.
                Dim l_dr As OleDbDataReader = l_comando.ExecuteReader(CommandBehavior.SingleRow)

                ' With no matching chapter, only ButtonFlowPanel has been cleared, and every other
                ' control keeps its previous content.
                If Not l_dr.HasRows Then
                    l_dr.Close()
                    Exit Sub
                End If

                If l_dr.Read Then
                    'Paso el id del capítulo:
                    If l_dr.Item(csCOL_IDCAPITULO) IsNot DBNull.Value Then
                        l_idcapitulo = CInt(l_dr.Item(csCOL_IDCAPITULO))
                    Else
                        l_dr.Close()
                        Exit Sub
                    End If
                    If l_dr.Item(csCOL_RESUMEN) IsNot DBNull.Value Then
                        ' Only Resumen is translated. Texto and Unidad are used as stored, and
                        ' null values keep the defaults csNO_CAPITULO and "".
                        l_resumen_capitulo = DL_General.traducir(nspaceListaBDCampos, l_idcapitulo, CStr(l_dr.Item(csCOL_RESUMEN)), SharedState.gg_cnCatalogo, SharedState.gg_idiomaBBDDPreferencias)
                    End If
                    If l_dr.Item(csCOL_TEXTO) IsNot DBNull.Value Then
                        l_capitulo = CStr(l_dr.Item(csCOL_TEXTO))
                    End If
                    If l_dr.Item("Unidad") IsNot DBNull.Value Then
                        l_unidad = CStr(l_dr.Item("Unidad"))
                    End If
                End If
                l_dr.Close()


                If p_tipo = 3 Then

                    Try
                        ' The maintenance flag is read only when the column exists. Any error in
                        ' this block is swallowed, and the flag stays False.
                        If DL_UtilBBDD.comprobarColumnasBBDD(SharedState.gg_cnCatalogo, csTBL_SIMPLE_CAPITULOS, csCOL_MANTENIMIENTO) Then
                            If SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then
                                SharedState.gg_cnCatalogo.Open()
                            End If
                            SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                            SharedState.CurrentCommand.CommandText = "SELECT " & csCOL_MANTENIMIENTO & _
                                                " FROM " & csTBL_SIMPLE_CAPITULOS & " WHERE " & csCOL_IDCAPITULO & " = ?"
                            SharedState.CurrentCommand.Parameters.AddWithValue("@idcapitulo", l_idcapitulo)

                            Dim l_resultado As Object = SharedState.CurrentCommand.ExecuteScalar
                            If l_resultado IsNot DBNull.Value AndAlso l_resultado IsNot Nothing Then
                                l_mantenimiento = CBool(l_resultado)
                            End If

                        End If

                    Catch ex As Exception

                    End Try

                    l_comando = SharedState.gg_cnCatalogo.CreateCommand()
                    l_comando.CommandText = "SELECT " & csCOL_PRECIO & " FROM " & csSIMPLE_PRECIOS_SUB & " WHERE " & _
                                            csCOL_PADRE & " = " & l_idcapitulo

                    ' Without a matching row, ExecuteScalar returns Nothing, which converts to
                    ' False. This flag later chooses between the catalogue view and the
                    ' composition.
                    l_precio = l_comando.ExecuteScalar

                End If

                l_comando = SharedState.gg_cnCatalogo.CreateCommand()
                l_comando.CommandText = "SELECT " & csCOL_CERT & " FROM " & csSIMPLE_CERTIFICADO & " WHERE " & _
                                        csCOL_PADRE & " = " & l_idcapitulo

                ' Converted the same way as the price flag: no row gives False. The flag is passed
                ' on to LoadCatalogView.
                l_tieneCert = l_comando.ExecuteScalar


                l_comando = SharedState.gg_cnCatalogo.CreateCommand()
                l_comando.CommandText = "SELECT * FROM " & csSIMPLE_IMAGENES & " WHERE " & _
                                        csCOL_PADRE & " = " & l_idcapitulo & " ORDER BY " & csCOL_IDCAPITULO_IMG

                ' With ORDER BY and SingleRow, only the first image by csCOL_IDCAPITULO_IMG is
                ' used.
                l_drCapParaSub = l_comando.ExecuteReader(CommandBehavior.SingleRow)

                If l_drCapParaSub.HasRows Then

                    If l_drCapParaSub.Read Then
                        ' When descomprimir returns Nothing, the stored bytes are used as the
                        ' image unchanged, so both compressed and plain blobs load.
                        Dim l_imagen_capitulo() As Byte = descomprimir(l_drCapParaSub(csCOL_IMAGEN))
                        l_tieneImagen = l_drCapParaSub.Item(csCOL_TIENE_IMAGEN)
                        If l_imagen_capitulo Is Nothing Then
                            l_imagen_capitulo = l_drCapParaSub(csCOL_IMAGEN)
                        End If

                        Dim l_ms As New MemoryStream(l_imagen_capitulo)
                        l_imagen = New Bitmap(l_ms)

                        ' The image delete icon appears only when an image was found and
                        ' _canDelete is set.
                        If _canDelete = True Then
                            ExitPictureBox.Visible = True
                        Else
                            ExitPictureBox.Visible = False
                        End If
                    End If

                Else
                    ' Without a stored image, the default image 0 is shown, and the Tag records
                    ' "False" so the image is treated as absent.
                    l_imagen = Me.LargeImages.Images(0)

                    ExitPictureBox.Visible = False

                    l_tieneImagen = "False"

                End If
                l_drCapParaSub.Close()

                TopFlowPanel.Controls.Clear()
                FooterPanel.Refresh()



                ' The entity takes the values gathered above. Its hidden-price flag and unit are
                ' set just after construction.
                _currentEntity = New Entidad(l_idcapitulo, g_fabricante_catalogo, p_codigo, l_resumen_capitulo, l_capitulo, p_tipo, l_imagen, _
                                  l_tieneImagen, l_mantenimiento)
                _currentEntity.SetPrecioOculto(l_precio)

                _currentEntity.SetUnidad(l_unidad)

                If _isReadOnly = True Then
                    AcceptButton.Enabled = False
                Else
                    AcceptButton.Enabled = True
                End If

                SubtitleLabel.Text = p_codigo & " - " & l_resumen_capitulo
                ValueTextBox.Text = p_codigo
                DescriptionTextBox.Text = l_resumen_capitulo

                LogoPictureBox.Image = l_imagen
                LogoPictureBox.Tag = l_tieneImagen

                ' A price flag of False opens the catalogue view with the certificate flag. True
                ' rebuilds the composition from the exported files.
                If l_precio = False Then
                    Call LoadCatalogView(l_idcapitulo, p_codigo, l_resumen_capitulo, l_capitulo, p_tipo, l_tieneCert)

                Else
                    recuperarComposicion(p_codigo, p_tipo)

                End If

                FooterPanel.Visible = True

                ' Returning here keeps types 2 and 3 out of the panel-list code below.
                Exit Sub
            End If

            ' From here, every type other than 2 or 3 is handled. The progress bar's maximum is
            ' the number of joined rows.
            GridLayoutPanel.Controls.Clear()
            FooterPanel.Visible = False

            SecondaryTree.Nodes.Clear()
            Me.ProgressBar.Visible = True
            Me.ProgressBar.Minimum = 0

            ButtonFlowPanel.Controls.Clear()

            'Recupero los datos para el panel de composición
            Dim l_da As New OleDbDataAdapter( _
                "SELECT * FROM " & csTABLA_DEC & " dec INNER JOIN " & csTABLA_CAP & " cap ON dec." & csCOL_IDCAPITULO & " = cap." & csCOL_IDCAPITULO & _
                " WHERE " & csCOL_CODIGO & " = ? AND " & csCOL_TIPO & " = ? ORDER BY " & csCOL_ID_DEC, SharedState.gg_cnCatalogo)
            ' OLE DB parameters are positional, so they must be added in the order of the "?"
            ' marks: code, then type.
            l_da.SelectCommand.Parameters.AddWithValue("@Codigo", p_codigo)
            l_da.SelectCommand.Parameters.AddWithValue("@Tipo", CDbl(p_tipo))
            Dim l_ds As New DataSet
            l_da.Fill(l_ds, csTABLA_DEC)

            Me.ProgressBar.Maximum = l_ds.Tables(csTABLA_DEC).Rows.Count

            ' A row whose code equals the next row's element code is a parent and gets no panel. A
            ' row with a grandparent and the csRS_DESCOMPUESTO type gets no panel either. The last
            ' row has its own branch, so Rows(l_idx + 1) is never read past the end.
            While l_idx < l_ds.Tables(csTABLA_DEC).Rows.Count
                If l_idx + 1 <> l_ds.Tables(csTABLA_DEC).Rows.Count Then
                    If l_ds.Tables(csTABLA_DEC).Rows(l_idx)(csCOL_GRANDPARENT) IsNot DBNull.Value AndAlso l_ds.Tables(csTABLA_DEC).Rows(l_idx)(csCOL_TIPO) = csRS_DESCOMPUESTO Then
                        l_agregar = True

                    End If

                    ' l_agregar is not cleared on this path, so a flag set for the skipped row
                    ' still applies to the row after it.
                    If l_ds.Tables(csTABLA_DEC).Rows(l_idx)(csCOL_CODIGO) = l_ds.Tables(csTABLA_DEC).Rows(l_idx + 1)(csCOL_CODIGO_ELEMENTO) Then
                        l_idx = l_idx + 1
                    Else

                        If Not l_agregar Then
                            ' nuevoPanel may return Nothing. Only real panels advance
                            ' l_idx_descomp and take an array slot.
                            Dim l_p As PanelInfo = nuevoPanel(l_ds.Tables(csTABLA_DEC).Rows(l_idx), l_idx_descomp)
                            If l_p IsNot Nothing Then
                                l_idx_descomp = l_idx_descomp + 1
                                ' The array grows by one after each store, so its last slot stays
                                ' empty. Two panels give a length of 3 with slot 2 empty.
                                l_paneles(l_paneles.Length - 1) = l_p
                                ReDim Preserve l_paneles(l_paneles.Length)
                            End If

                            'Etico con la barra de progreso
                            Me.ProgressBar.ProgressBar.Refresh()
                            ' The value is set before the counter increments, so the first panel
                            ' shows 0 and the bar lags one step behind.
                            Me.ProgressBar.Value = l_cont_paneles
                            l_cont_paneles = l_cont_paneles + 1

                        End If

                        l_agregar = False

                        'Aumento el idx:
                        l_idx = l_idx + 1
                    End If
                Else
                    If l_ds.Tables(csTABLA_DEC).Rows(l_idx)(csCOL_GRANDPARENT) IsNot DBNull.Value AndAlso l_ds.Tables(csTABLA_DEC).Rows(l_idx)(csCOL_TIPO) = csRS_DESCOMPUESTO Then
                        l_agregar = True
                    End If
                    If Not l_agregar Then

                        Dim l_p As PanelInfo = nuevoPanel(l_ds.Tables(csTABLA_DEC).Rows(l_idx), l_idx_descomp)
                        If l_p IsNot Nothing Then
                            l_idx_descomp = l_idx_descomp + 1
                            l_paneles(l_paneles.Length - 1) = l_p
                            ReDim Preserve l_paneles(l_paneles.Length)
                        End If
                        'Etico con la barra de progreso

                        Me.ProgressBar.Value = l_cont_paneles
                        l_cont_paneles = l_cont_paneles + 1

                    End If

                    l_agregar = False
                    l_idx = l_idx + 1
                End If
            End While


            ' l_paneles is created with one slot and is only resized, so this test always holds.
            If l_paneles IsNot Nothing Then
                ButtonFlowPanel.Visible = False
                ButtonFlowPanel.Controls.AddRange(l_paneles)
                ButtonFlowPanel.Visible = True
            End If

            Me.ProgressBar.Visible = False

            liberaMemoria()

        Catch ex As Exception
            ' Only the image reader is closed here on failure, if it is still open.
            If l_drCapParaSub IsNot Nothing AndAlso Not l_drCapParaSub.IsClosed Then
                l_drCapParaSub.Close()
            End If
            DL_General.escribirFicheroLog(nspace_FORMS & g_NombreClase & csMCH_Separador & ex.TargetSite.Name & g_msgFinMetodo & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds a priced composition from exported files. exportarArchivo writes them to the temp
    ''' folder. When the decomposition and Excel files both exist, GetGroupsAndElements returns text
    ''' with "G" (group) and "C" (element) segments. Each entry is priced, the accepted entries and
    ''' prices are stored on _currentEntity, and TitleLabel shows the sum.
    ''' </summary>
    Sub recuperarComposicion(ByVal p_codigo As String, ByVal p_tipo As Integer)

        Try
            GridLayoutPanel.Visible = False
            GridLayoutPanel.Controls.Clear()

            SecondaryTree.Nodes.Clear()
            ' The form lists must be new and empty before pricing, because each precioElementoComp
            ' call appends one list to each of them.
            _elementCodes = New ArrayList()
            _elementKeys = New ArrayList()
            _elementLabels = New ArrayList()

            _currentEntity.SetTempComposicion(New ArrayList)

            'Rutas temporales del Excel y de la descomposición:
            Dim l_cmd As OleDbCommand = SharedState.gg_cnCatalogo.CreateCommand()

            Dim p_prec As Double = 0
            Dim l_idx As Integer

            Dim l_path_dec As String = ""
            Dim l_descomp As Object = Nothing

            Dim l_elementos() As String = Nothing
            Dim l_grupos() As String = Nothing
            Dim l_tipos() As String = Nothing

            Dim l_tempComposicion As ArrayList
            Dim l_tempPrecio As ArrayList
            Dim l_tempPrecio_e As ArrayList

            Dim l_precio As Double
            Dim r_medElem As String

            Dim l_tempComposicionG As ArrayList
            Dim l_tempPrecioG As ArrayList
            Dim l_tempCantidadG As ArrayList

            Dim l_precioG As Double
            Dim p_medElemG As String
            Dim l_idx_G As Integer

            If exportarArchivo(l_cmd, p_codigo, SharedState.gg_rutaTmpLanneRix, p_tipo) Then

                l_path_dec = Path.Combine(SharedState.gg_rutaTmpLanneRix, p_codigo)
                ' Without both files, nothing is parsed, and TitleLabel shows 0.
                If File.Exists(l_path_dec & ext_DECOMP) And File.Exists(l_path_dec & ext_EXCEL) Then
                    ' PtrToStringAnsi returns Nothing for a zero pointer, which the IsNothing
                    ' check below handles. The DEA and DBuild files are deleted whatever text
                    ' comes back.
                    l_descomp = Marshal.PtrToStringAnsi(SharedState.GetGroupsAndElements(l_path_dec))
                    'Borro el dea y el DBuild:
                    File.Delete(l_path_dec & ext_DEA)
                    File.Delete(l_path_dec & ext_DBUILD)

                    If Not IsNothing(l_descomp) AndAlso CStr(l_descomp).Trim.Length > 0 Then

                        ' With csMCH_DOBLE present, the text is split on "|" and each segment
                        ' sorted by its first letter. A later segment with the same letter
                        ' replaces an earlier one. Otherwise the whole text is a single segment.
                        If CStr(l_descomp).Contains(csMCH_DOBLE) Then

                            l_elementos = CStr(l_descomp).Split("|"c)

                            For Each grupo As String In l_elementos

                                If grupo.StartsWith("G") Then
                                    l_grupos = grupo.Split("?"c)
                                ElseIf grupo.StartsWith("C") Then
                                    l_tipos = grupo.Split("?"c)
                                End If

                            Next

                        Else


                            If CStr(l_descomp).StartsWith("G") Then
                                l_grupos = CStr(l_descomp).Split("?"c)
                            ElseIf CStr(l_descomp).StartsWith("C") Then
                                l_tipos = CStr(l_descomp).Split("?"c)
                            End If


                        End If

                        'Grupos de elementos:

                        If Not IsNothing(l_tipos) Then

                            l_tempComposicion = New ArrayList()
                            l_tempPrecio = New ArrayList
                            l_tempPrecio_e = New ArrayList

                            ' Index 0 holds the "C" marker and blank entries are skipped.
                            ' "C?e1??e2" prices e1 and e2.
                            For l_idx = 1 To l_tipos.Length - 1
                                If l_tipos(l_idx).Trim.Length > 0 Then
                                    ' "R5" is only the starting value. precioElementoComp rewrites
                                    ' it through ByRef once the element is found.
                                    r_medElem = "R5"

                                    l_precio = precioElementoComp(l_tipos(l_idx), 2, r_medElem)
                                    ' A price of -1 means the code was not found, and the entry is
                                    ' dropped. A failed lookup returns 0, which is kept as a zero
                                    ' price.
                                    If l_precio > -1 Then
                                        p_prec = p_prec + l_precio
                                        l_tempComposicion.Add(l_tipos(l_idx))
                                        l_tempPrecio.Add(l_precio)
                                        l_tempPrecio_e.Add(r_medElem)
                                    End If



                                End If

                            Next

                            ' The three form lists are handed over as references and hold one
                            ' entry for each element that precioElementoComp got past its early -1
                            ' exit.
                            _currentEntity.SetListaElementos(l_tempComposicion)
                            _currentEntity.SetListaPrecios(l_tempPrecio)
                            _currentEntity.SetListaPreciosElem(l_tempPrecio_e)
                            _currentEntity.SetListaMedElem(_elementLabels)

                            _currentEntity.SetListaAlternativas(_elementKeys)
                            _currentEntity.SetListaMedidas(_elementCodes)


                        End If

                        If Not IsNothing(l_grupos) Then

                            l_tempComposicionG = New ArrayList()
                            l_tempPrecioG = New ArrayList
                            l_tempCantidadG = New ArrayList

                            'Ahora recorremos los grupos

                            For l_idx_G = 1 To l_grupos.Length - 1
                                If l_grupos(l_idx_G).Trim.Length > 0 Then

                                    p_medElemG = "C"
                                    ' Groups are priced with type 3 and the seed "C", and accepted
                                    ' prices add to the same total as the elements.
                                    l_precioG = precioGrupoCompo(l_grupos(l_idx_G), 3, p_medElemG)

                                    If l_precioG > -1 Then
                                        p_prec = p_prec + l_precioG
                                        l_tempComposicionG.Add(l_grupos(l_idx_G))
                                        l_tempPrecioG.Add(l_precioG)
                                        l_tempCantidadG.Add(p_medElemG)
                                    End If

                                End If

                            Next

                            _currentEntity.SetListaElementosGrupo(l_tempComposicionG)
                            _currentEntity.SetListaPreciosGrupo(l_tempPrecioG)
                            _currentEntity.SetListaCantidadGrupo(l_tempCantidadG)

                        End If

                    End If
                End If

                ' The total is shown only after a successful export. Otherwise TitleLabel keeps
                ' its previous text.
                TitleLabel.Text = p_prec

            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog(nspace_FORMS & g_NombreClase & csMCH_Separador & ex.TargetSite.Name & g_msgFinMetodo & ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Prices one element code. The code must exist in precios or, failing that, in tarifas, or the
    ''' result is -1. Composition rows become numbered entries, and one list each is appended to
    ''' _elementCodes, _elementKeys and _elementLabels. p_medidas receives the measure text, and the
    ''' text from obtenerPrecio is returned as a Double. Any error returns 0.
    ''' </summary>
    Public Function precioElementoComp(p_codigo As String, p_tipo As Integer, ByRef p_medidas As String) As Double

        Dim l_codigo As String = csMCH_VACIO
        Dim l_adapter As OleDbDataAdapter

        Dim l_tempMedidas As ArrayList
        Dim l_tempCodCapitulo As ArrayList
        Dim l_tempResumenCapitulo As ArrayList
        Dim l_tieneMedicion As Boolean = False
        Dim l_idx_huerfanoCod As Integer = 0
        Dim l_idx_huerfanoRes As Integer = 0
        Dim l_comando As OleDbCommand
        Dim l_idcapitulo As Object
        Dim l_codElemComp As String
        Dim l_medElemComp As String

        Dim l_resumen As String = csNO_CAPITULO

        Dim l_medidasDE As ArrayList
        Dim l_medidasRE As ArrayList

        Dim l_aux As String
        Dim l_rs_Elem As String = csMCH_VACIO
        Dim l_cod_Elem As String


        Try

            l_comando = SharedState.gg_cnCatalogo.CreateCommand()
            l_comando.CommandText = "SELECT portada FROM precios WHERE codigo = ? and tipo = ?"
            l_comando.Parameters.AddWithValue("@codigo", p_codigo)
            l_comando.Parameters.AddWithValue("@tipo", p_tipo)
            ' ExecuteScalar gives Nothing only when no row matches, and in that case the tarifas
            ' table is tried next.
            l_idcapitulo = l_comando.ExecuteScalar

            If l_idcapitulo Is Nothing Then
                'No lo tiene en nuestra base de datos:

                l_comando.CommandText = "SELECT resumen FROM tarifas WHERE codigo = ? and tipo = ?"
                ' The code and type parameters are still attached, so the tarifas query uses the
                ' same values.
                l_idcapitulo = l_comando.ExecuteScalar

                If l_idcapitulo Is Nothing Then
                    precioElementoComp = -1
                    Exit Function
                Else
                    l_resumen = p_codigo

                End If
            Else
                l_resumen = p_codigo

            End If
            ' Cleared so the command carries no parameters when it is reused in obtenerPrecio.
            l_comando.Parameters.Clear()

            l_tempCodCapitulo = New ArrayList()
            l_tempResumenCapitulo = New ArrayList()
            l_tempMedidas = New ArrayList()

            Dim l_rs As New DataSet
            ' When the hidden-rows column exists, a different query tail is used, and hidden rows
            ' are skipped in the loop.
            If DL_UtilBBDD.comprobarColumnasBBDD(SharedState.gg_cnCatalogo, csTBL_TARIFAS, csCOL_OCULTO) Then
                l_tieneMedicion = True
                l_adapter = New OleDbDataAdapter(csSQL_COMP_ELEMENTOS & l_resumen & csSQL_TIP_DE & p_tipo & csSQL_ADD_TSTV, SharedState.gg_cnCatalogo)
            Else
                l_tieneMedicion = False
                l_adapter = New OleDbDataAdapter(csSQL_COMP_ELEMENTOS & l_resumen & csSQL_AND_TIPO_SIN_TSTV & p_tipo & csSQL_ORDER_BY_ORDEN, SharedState.gg_cnCatalogo)
            End If
            l_adapter.Fill(l_rs, csTABLA_DEC)

            For Each fila As DataRow In l_rs.Tables(csTABLA_DEC).Rows

                'No nos traemos los elementos ocultos
                If l_tieneMedicion AndAlso fila.Item(csCOL_OCULTO) Then
                    Continue For
                End If
                l_codElemComp = fila.Item(csCOL_CODIGO_ELEMENTO)
                ' Consecutive rows with the same element code collapse into one entry. For codes
                ' A, A, B, the result is two entries, numbered 1 and 2. A, B, A gives three
                ' entries. The first entry uses csPARENTESIS_DER and its label is the resumen plus
                ' text. Later entries use csSQL_PARENT_C and the code plus text.
                If l_rs_Elem.Trim.Length = 0 Then
                    l_rs_Elem = l_codElemComp
                    l_idx_huerfanoCod = l_idx_huerfanoCod + 1
                    l_idx_huerfanoRes = 0
                    l_tempCodCapitulo.Add(fila.Item(csCOL_IDCAPITULO_HIJO))
                    l_tempResumenCapitulo.Add((l_idx_huerfanoCod & csPARENTESIS_DER))
                    l_tempMedidas.Add(fila.Item(csCOL_RESUMEN) & csT_GUION & fila.Item(csCOL_TEXTO))

                ElseIf l_rs_Elem <> l_codElemComp Then
                    l_rs_Elem = fila.Item(csCOL_CODIGO_ELEMENTO)
                    l_idx_huerfanoCod = l_idx_huerfanoCod + 1
                    l_idx_huerfanoRes = 0
                    l_tempCodCapitulo.Add(fila.Item(csCOL_IDCAPITULO_HIJO))
                    l_tempResumenCapitulo.Add((l_idx_huerfanoCod & csSQL_PARENT_C))
                    l_tempMedidas.Add(l_rs_Elem & csMCH_GUION_PREDE & fila.Item(csCOL_TEXTO))
                End If
            Next

            ' Each found element appends exactly one list per field, so list positions follow the
            ' order of found elements.
            _elementCodes.Add(l_tempCodCapitulo)
            _elementKeys.Add(l_tempResumenCapitulo)
            _elementLabels.Add(l_tempMedidas)

            l_medElemComp = "D"
            l_codElemComp = "R5"
            l_cod_Elem = "D"
            Call LoadLanneRixData(CInt(l_idcapitulo), l_codigo, l_medElemComp, l_codElemComp, l_cod_Elem)
            ' Built from the values after LoadLanneRixData has run, and passed back to the caller
            ' through ByRef.
            p_medidas = l_medElemComp & csPARENTESIS_IZQ & ")*" & l_codElemComp & csT_GUION & l_cod_Elem

            l_medidasDE = New ArrayList
            l_medidasRE = Nothing

            l_aux = DL_General.obtenerPrecio(CInt(l_idcapitulo), p_codigo, "", csNO_CAPITULO, p_tipo, l_tempResumenCapitulo, l_tempMedidas, l_medElemComp, l_cod_Elem, l_codElemComp, l_comando, l_medidasRE, g_catalogoDLS, l_medidasDE)
            ' The String from obtenerPrecio is converted to Double on return, using the current
            ' culture.
            Return l_aux


        Catch ex As Exception
            DL_General.escribirFicheroLog(nspace_FORMS & g_NombreClase & csMCH_Separador & ex.TargetSite.Name & g_msgFinMetodo & ex.ToString)
            ' Callers accept 0 as a price because it is above -1.
            Return 0
        End Try

    End Function


End Class
End Namespace
