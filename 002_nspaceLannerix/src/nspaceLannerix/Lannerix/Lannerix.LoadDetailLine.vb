' LoadDetailLine fills the form's detail fields, picture and finish panels from one row of the
' "detalle_presupuesto" table, which it finds by its row id. A row with a "Personalizado" finish
' shows only its manufacturer and reference and clears everything else. For other rows it looks in
' the catalogs folder for a file named after the row's image, queries that catalog for the
' picture, fills the text boxes and then calls recuperarAcabados to rebuild the finish panels.
' recuperarNombreFabricante and recuperarNombreCatalogo turn ids into display names through the
' shared gg_cnLanneRix connection, falling back to the id itself.
Imports DataLayer.DL_General
Imports System.Data.OleDb
Imports System.IO

Namespace nspaceLannerix.Lannerix
    Partial Public Class Lannerix
        Inherits Form

        Friend Sub LoadDetailLine(ByVal fila As Integer)

            Dim drs() As DataRow

            Try

                ' The filter is built by string concatenation on the integer id. If no row
                ' matches, the method returns quietly and leaves the controls as they were.
                drs = gg_dsLineasDetalle.Tables("detalle_presupuesto").Select("id_fila_detallepres=" & fila)

                If drs.Length = 0 Then

                    Exit Sub

                End If

                ' A null tipo_acabado becomes "Normal", so such rows take the regular catalog path
                ' below rather than the custom branch.
                Dim acabado_ent As String = IIf(drs(0)("tipo_acabado") Is DBNull.Value, "Normal", drs(0)("tipo_acabado"))

                ' Custom finishes have no catalog entry, so every catalog-derived field and the
                ' finish panels are cleared instead of being left over from the previous line.
                If acabado_ent = "Personalizado" Then

                    LogoPictureBox.Image = Nothing
                    CommentTextBox.Text = "Personalizado"

                    Dim catalogo As String = IIf(drs(0)("catalogo") Is DBNull.Value, String.Empty, drs(0)("catalogo"))

                    Dim fabricante As String = IIf(drs(0)("fabricante") Is DBNull.Value, String.Empty, drs(0)("fabricante"))

                    InputBox.Text = fabricante

                    Dim referencia As String = IIf(drs(0)("referencia") Is DBNull.Value, String.Empty, drs(0)("referencia"))

                    AddressTextBox.Text = referencia

                    CountryTextBox.Text = String.Empty

                    StateTextBox.Text = String.Empty

                    ZipTextBox.Text = String.Empty

                    CityTextBox.Text = String.Empty

                    SearchTextBox.Text = String.Empty

                    NameBox.Text = String.Empty

                    SearchBox.Text = String.Empty

                    EntityFinishesPanel.Controls.Clear()

                    Exit Sub

                End If


                ' Without id_acabado there is nothing to look up, so the previous picture, text
                ' and panels stay on screen.
                If drs(0)("id_acabado") Is DBNull.Value Then

                    Exit Sub

                End If

                Dim bytes_imagen As Byte()

                Dim ima As Bitmap

                Dim archivo_imagen As String = drs(0)("archivo_imagen")

                Dim ref_gen As String = IIf(drs(0)("referencia_gen") Is DBNull.Value, "Normal", drs(0)("referencia_gen"))

                Dim fam As String = IIf(drs(0)("familia_producto") Is DBNull.Value, "Normal", drs(0)("familia_producto"))

                Dim ref_f As String = IIf(drs(0)("referencia") Is DBNull.Value, "Normal", drs(0)("referencia"))

                Dim cat_f As String = IIf(drs(0)("catalogo") Is DBNull.Value, "Normal", drs(0)("catalogo"))

                Dim fabricante_f As String = IIf(drs(0)("fabricante") Is DBNull.Value, "Normal", drs(0)("fabricante"))

                Dim unidades As String

                ' Each of the three price fields becomes 0 when null; otherwise it is rounded by
                ' redondeo with -1 as its second argument. The result is kept as text for the text
                ' boxes.
                If drs(0)("precio_normal") Is DBNull.Value Then
                    unidades = 0
                Else
                    unidades = redondeo(CDbl(drs(0)("precio_normal")), -1)
                End If

                Dim metros As String

                If drs(0)("precio_normal_metros") Is DBNull.Value Then
                    metros = 0
                Else
                    metros = redondeo(CDbl(drs(0)("precio_normal_metros")), -1)
                End If

                Dim rent_m2 As String

                If drs(0)("rent_m2") Is DBNull.Value Then
                    rent_m2 = 0
                Else
                    rent_m2 = redondeo(CDbl(drs(0)("rent_m2")), -1)
                End If

                Dim rel_suma As String = IIf(drs(0)("rel_suma_prod") Is DBNull.Value, "Normal", drs(0)("rel_suma_prod"))

                Dim tipo_tam As String = IIf(drs(0)("tipo_tamaño") Is DBNull.Value, "Normal", drs(0)("tipo_tamaño"))

                Dim nombre_fabricante As String = IIf(drs(0)("nombre_fabricante") Is DBNull.Value, "Normal", drs(0)("nombre_fabricante"))

                Dim nombre_catalogo As String = IIf(drs(0)("nombre_catalogo") Is DBNull.Value, "Normal", drs(0)("nombre_catalogo"))

                Dim ref_col As String = IIf(drs(0)("ref_col") Is DBNull.Value, "Normal", drs(0)("ref_col"))

                Dim referencia_gen_f As String = IIf(drs(0)("referencia_gen_pres") Is DBNull.Value, "Normal", drs(0)("referencia_gen_pres"))

                Dim ref_col_ren_col_coc_r_coc As String = IIf(drs(0)("ref_col_ren_col_coc_r_coc") Is DBNull.Value, String.Empty, (drs(0)("ref_col_ren_col_coc_r_coc")))

                Dim ref_col_ren_col_coc_r_baño As String = IIf(drs(0)("ref_col_ren_col_coc_r_baño") Is DBNull.Value, String.Empty, (drs(0)("ref_col_ren_col_coc_r_baño")))

                Dim ref_col_ren_col_coc_r_sal As String = IIf(drs(0)("ref_col_ren_col_coc_r_sal") Is DBNull.Value, String.Empty, (drs(0)("ref_col_ren_col_coc_r_sal")))

                Dim directorio As New DirectoryInfo(gg_rutaCatalogosLanneRix)

                Dim ruta_catalogo As String = String.Empty

                Try

                    ' The pattern is the trimmed, lower-cased image name plus "*"; for example "
                    ' AB_12 " gives "ab_12*". Of the matches, only the last one whose name splits
                    ' into exactly three underscore parts is kept, such as "ab_12_x.mdb", and
                    ' rejoining the parts gives back that same file name.
                    Dim ficheros As FileInfo() = directorio.GetFiles(archivo_imagen.Trim.ToLower & "*")

                    For Each fichero As FileInfo In ficheros

                        Dim partes As String() = fichero.Name.Split("_"c)

                        If partes.Length = 3 Then

                            ruta_catalogo = partes(0) & "_" & partes(1) & "_" & partes(2)

                        End If

                    Next

                Catch ioEx As IOException

                    ' An IO failure while listing the folder returns without logging, because this
                    ' inner Catch handles it before the outer one can.
                    Exit Sub

                End Try

                ' With no usable catalog file the method stops here, so the text boxes keep their
                ' old values.
                If ruta_catalogo = String.Empty Then

                    Exit Sub

                End If

                ' When Conexion returns Nothing, the picture is cleared but the text fields and
                ' finish panels are still filled below.
                If Conexion(ruta_catalogo, False) IsNot Nothing Then

                    Try

                    CurrentCommand = gg_cnCatalogo.CreateCommand()

                    ' acabado_ent is compared as a number: "1" selects image tipo 2 and "0"
                    ' selects tipo 3, both keyed by referencia_gen. Any other value leaves
                    ' CommandText empty, so no query runs and the picture is cleared.
                    If IsNumeric(acabado_ent) AndAlso acabado_ent = 1 Then

                        CurrentCommand.CommandText = "select imagen from imagenes where referencia=? and tipo=" & 2
                        CurrentCommand.Parameters.AddWithValue("@referencia", ref_gen)

                    ElseIf IsNumeric(acabado_ent) AndAlso acabado_ent = 0 Then

                        CurrentCommand.CommandText = "select imagen from imagenes where referencia=? and tipo=" & 3
                        CurrentCommand.Parameters.AddWithValue("@referencia", ref_gen)

                    End If

                    Dim resultado As Object = Nothing

                    If CurrentCommand.CommandText <> String.Empty Then resultado = CurrentCommand.ExecuteScalar()

                    If resultado IsNot Nothing AndAlso Not IsDBNull(resultado) Then

                        ' When descomprimir returns Nothing, the stored bytes are used as raw
                        ' image data. The MemoryStream is left open, as Bitmap needs its source
                        ' stream for the life of the image.
                        bytes_imagen = descomprimir(resultado)

                        If bytes_imagen Is Nothing Then

                            bytes_imagen = resultado

                        End If

                        Dim mstream As New MemoryStream(bytes_imagen)

                        ima = New Bitmap(mstream)

                        LogoPictureBox.Image = ima

                    Else

                        LogoPictureBox.Image = Nothing

                    End If

                    Finally

                    ' The catalog connection is closed whether the query succeeded or threw.
                    If gg_cnCatalogo.State = ConnectionState.Open Then

                        gg_cnCatalogo.Close()

                    End If

                    End Try

                Else

                    LogoPictureBox.Image = Nothing

                End If

                Dim grupo_lannerix As String

                Dim ref_catalogo As String

                ' The image name is split at its first underscore, so "ab_12" gives group "ab" and
                ' catalog reference "12". A name with no underscore makes Substring throw; the
                ' outer Catch logs it and the text boxes stay unfilled.
                If archivo_imagen.Length > 0 Then

                    grupo_lannerix = archivo_imagen.Substring(0, archivo_imagen.IndexOf("_"))

                    ref_catalogo = archivo_imagen.Substring(archivo_imagen.IndexOf("_") + 1)

                Else

                    grupo_lannerix = String.Empty

                    ref_catalogo = String.Empty

                End If

                CommentTextBox.Text = ref_gen

                InputBox.Text = fabricante_f

                AddressTextBox.Text = ref_f

                CountryTextBox.Text = unidades

                StateTextBox.Text = metros

                ZipTextBox.Text = rent_m2

                CityTextBox.Text = ref_col

                SearchTextBox.Text = referencia_gen_f

                ' These lookups return the ids unchanged when no name is found, so the boxes show
                ' the raw id.
                NameBox.Text = recuperarNombreFabricante(grupo_lannerix)

                SearchBox.Text = recuperarNombreCatalogo(grupo_lannerix, ref_catalogo)

                ' The all-finishes panel is hidden so that the entity finish panels rebuilt below
                ' are the ones on view.
                If AllFinishesPanel.Visible Then

                    AllFinishesPanel.Visible = False

                End If

                recuperarAcabados(drs(0))

            Catch ex As Exception

                escribirFicheroLog("Lannerix: " & ex.TargetSite.Name & " " & ex.ToString)

            End Try

        End Sub

        ''' <summary>
        ''' Reloads the shared gg_ad adapter with the finish lines for the current g_id_presupuesto
        ''' and this row's id_acabado. It then adds one panelAcabadoEntidad per line to
        ''' EntityFinishesPanel, in query order.
        ''' </summary>
        Public Sub recuperarAcabados(ByVal p_fila As DataRow)

            Dim bytes_imagen As Byte()

            Dim ima As Bitmap

            Try

                Dim DS As DataSet = New DataSet

                Dim I As Integer = 0

                ' OleDb binds "?" placeholders by position, so the parameter name has no effect.
                ' The budget id is concatenated into the text.
                gg_ad = New OleDbDataAdapter("select * from linea_detalle_acabado where linea_detalle_pres=" & g_id_presupuesto & " and entidad_acabado=?", gg_cnLanneRix)
                gg_ad.SelectCommand.Parameters.AddWithValue("@entidad_acabado", p_fila("id_acabado"))

                gg_ad.Fill(DS, "linea_detalle_acabado")

                ' Clearing first keeps panels from a previously shown line from piling up.
                EntityFinishesPanel.Controls.Clear()

                EntityFinishesPanel.Refresh()

                For Each dataR05 As DataRow In DS.Tables("linea_detalle_acabado").Rows

                    ' This uses the same decompress-or-raw fallback as the catalog picture in
                    ' LoadDetailLine.
                    bytes_imagen = descomprimir(dataR05("imagen"))

                    If bytes_imagen Is Nothing Then

                        bytes_imagen = dataR05("imagen")

                    End If

                    Dim mstream As New System.IO.MemoryStream(bytes_imagen)

                    ima = New Bitmap(mstream)

                    Dim nombre_acabado As String = dataR05("nombre_acabado")

                    Dim part_ref As String = dataR05("des_part_ref")
                    Dim txt_a_mostrar As String = part_ref.Trim & " " & nombre_acabado.Trim
                    Dim entidadAcabado As New panelAcabadoEntidad

                    ' Lines with an id_acabado get a panel that carries its ids, position and
                    ' style and may react to clicks. Lines without one get a display-only panel.
                    If dataR05("id_acabado").ToString.Trim.Length > 0 Then
                        entidadAcabado.m_id_linea_detalle_acabado = CInt(dataR05("id_linea_detalle_acabado"))
                        entidadAcabado.m_indice = I
                        entidadAcabado.picAcabado.Image = ima
                        entidadAcabado.lblParte.Text = part_ref
                        entidadAcabado.lblAcabado.Text = nombre_acabado
                        entidadAcabado.m_ide_acabado = CInt(dataR05("id_acabado"))
                        entidadAcabado.m_tipo_acabado = dataR05("des_tipo_acabado")
                        entidadAcabado.m_posicion = dataR05("posicion")
                        entidadAcabado.m_ide_opcion = dataR05("id_opcion")
                        entidadAcabado.m_posicion_opcion = dataR05("posicion_opcion")
                        entidadAcabado.m_acabado_style = dataR05("style")
                        ' m_primero_oculto is the inverse of vis_primera_entidad.
                        entidadAcabado.m_primero_oculto = Not dataR05("vis_primera_entidad")
                        ' The click target depends on the parent row. If ide_acabado_ent is 0 and
                        ' mod_presup is 1, a click opens LoadOptionPanels. Otherwise, if
                        ' ide_acabado is nonzero and mod_acabado is 1, it opens LoadPanels. In
                        ' every other case the picture has no handler.
                        If p_fila("ide_acabado_ent") = 0 And p_fila("mod_presup") = 1 Then
                            AddHandler entidadAcabado.picAcabado.Click, AddressOf LoadOptionPanels
                        ElseIf p_fila("ide_acabado") <> 0 And p_fila("mod_acabado") = 1 Then
                            AddHandler entidadAcabado.picAcabado.Click, AddressOf LoadPanels
                        End If
                        If Not dataR05("visible") Then
                            entidadAcabado.Visible = False
                        End If
                    Else
                        ' Display-only panels get the arrow cursor and no handler, so they do not
                        ' look clickable.
                        entidadAcabado.picAcabado.Image = ima
                        entidadAcabado.lblParte.Text = part_ref
                        entidadAcabado.lblAcabado.Text = nombre_acabado
                        entidadAcabado.picAcabado.Cursor = Cursors.Arrow
                    End If

                    ' With no des_matcom, the global gg_cambio_acabados_entidad flag decides
                    ' whether finishes can be changed; with one, the panel is always enabled.
                    If p_fila("des_matcom").ToString.Trim.Length = 0 Then
                        'Panel que contiene las imágenes de los acabados 
                        entidadAcabado.Enabled = gg_cambio_acabados_entidad
                    Else
                        entidadAcabado.Enabled = True
                    End If
                    EntityFinishesPanel.Controls.Add(entidadAcabado)

                    I += 1

                Next

            Catch ex As Exception

                escribirFicheroLog("Lannerix: " & ex.TargetSite.Name & " " & ex.ToString)

            End Try

        End Sub

        ''' <summary>
        ''' Opens the shared connection if it is closed and leaves it open afterwards. It returns
        ''' the trimmed manufacturer name, or p_fabricante itself when there is no row, the name is
        ''' blank or any error occurs. For example, an unknown "ab" returns "ab".
        ''' </summary>
        Public Function recuperarNombreFabricante(ByVal p_fabricante As String) As String

            Try

                If gg_cnLanneRix.State = ConnectionState.Closed Then

                    gg_cnLanneRix.Open()

                End If

                Dim cmd As OleDbCommand = gg_cnLanneRix.CreateCommand()

                cmd.CommandText = "select nombre_fabricante from fabricantes where id_fabricante=?"
                cmd.Parameters.AddWithValue("@fabricante", p_fabricante)

                Dim resultado As Object = cmd.ExecuteScalar()

                ' ExecuteScalar gives Nothing when no row matches; IsDBNull(Nothing) is False, so
                ' the IsNot Nothing test is what catches that case.
                If Not IsDBNull(resultado) AndAlso resultado IsNot Nothing AndAlso CStr(resultado).Trim.Length > 0 Then

                    Return CStr(resultado).Trim

                End If

                Return p_fabricante

            Catch ex As Exception

                Return p_fabricante

            End Try

        End Function

        ''' <summary>
        ''' Works like recuperarNombreFabricante, but the lookup uses both the manufacturer and
        ''' catalog ids and the fallback is p_catalogo. A catalog id shared by two manufacturers
        ''' therefore resolves only under the given manufacturer.
        ''' </summary>
        Public Function recuperarNombreCatalogo(ByVal p_fabricante As String, ByVal p_catalogo As String) As String

            Try

                If gg_cnLanneRix.State = ConnectionState.Closed Then

                    gg_cnLanneRix.Open()

                End If

                Dim cmd As OleDbCommand = gg_cnLanneRix.CreateCommand()

                cmd.CommandText = "select nombre_catalogo from catalogos where id_fabricante=? and id_catalogo=?"
                cmd.Parameters.AddWithValue("@fabricante", p_fabricante)
                cmd.Parameters.AddWithValue("@catalogo", p_catalogo)

                Dim resultado As Object = cmd.ExecuteScalar()

                If Not IsDBNull(resultado) AndAlso resultado IsNot Nothing AndAlso CStr(resultado).Trim.Length > 0 Then

                    Return CStr(resultado).Trim

                End If

                Return p_catalogo

            Catch ex As Exception

                Return p_catalogo

            End Try

        End Function

    End Class
End Namespace
