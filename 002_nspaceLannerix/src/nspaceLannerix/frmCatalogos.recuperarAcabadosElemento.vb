' Builds the finish panels for one catalogue element on an info panel. It queries the element's
' active finishes through the shared catalogue OleDb connection and narrows them to one row per
' position entry or per finish. It then adds a PanelAcabadoSel for each row to the panel's flow
' layout. A second pass over every control in that layout fills the ByRef lists and builds a key
' string and an id/type matrix for DataLayer.DL_General.recuperarCondicionados, whose two returned
' lists decide which BASICO and ESPECIAL panels are hidden. Visibility is set last, once every
' hide flag is known.
Imports System.Data.OleDb

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

    ''' <summary>
    ''' Panels are appended to flPanelAcabadosSel without clearing it, and the later passes walk
    ''' every control in it. Any control already there is therefore counted too, and it must be a
    ''' PanelAcabadoSel or the casts throw. Both ByRef lists are replaced with new instances, so the
    ''' caller gets fresh lists rather than additions to its own.
    ''' </summary>
    Public Sub recuperarAcabadosElemento(ByVal p_ds As DataSet, ByVal p_fila As DataRow, ByVal p_ucPanelInfoElemento As ucPanelInfoElemento, ByRef array_partes_acabados_sel As ArrayList, ByRef acabados_sel As ArrayList)
        Try
            Dim img As Bitmap = Nothing
            Dim datos As OleDbDataAdapter
            Dim st As System.IO.MemoryStream

            Dim ds_acabados As DataSet = New DataSet ' nuevo DataSet temporal
            ' ShowAllParts picks the adapted-finish tables, otherwise the plain ones; both queries
            ' keep only rows with bl_vigente=1, sorted by orden. OleDb binds ? markers by
            ' position, so the parameter names are ignored and the AddWithValue order must match
            ' the markers: element id first, catalogue id second.
            If ShowAllParts = True Then
                datos = New OleDbDataAdapter("SELECT ad.* FROM ade_elemento ae INNER JOIN ade_element_adap_acab a ON a.ide_ade_element=ae.ide_ade_element INNER JOIN ade_acabado_adap ad ON ad.idade_acabado_adap=a.idade_acabado_adap WHERE ae.ide_elemento_adap = ? AND ae.ide_catalogo = ? AND ad.bl_vigente=1 ORDER BY ad.orden", CType(AppGlobals.AppData.gg_cnCatalogo, OleDbConnection))
                datos.SelectCommand.Parameters.AddWithValue("@ide_elemento", p_fila.Item("ide_elemento"))
                datos.SelectCommand.Parameters.AddWithValue("@ide_catalogo", p_fila.Item("ide_catalogo"))
            Else
                datos = New OleDbDataAdapter("SELECT ad.* FROM ade_elemento ae INNER JOIN ade_elemento_acabado a ON a.ide_ade_element=ae.ide_ade_element INNER JOIN ade_acabado ad ON ad.ide_ade_acabado=a.ide_ade_acabado WHERE ae.ide_element = ? AND ae.ide_catalogo = ? AND ad.bl_vigente=1 ORDER BY ad.orden", CType(AppGlobals.AppData.gg_cnCatalogo, OleDbConnection))
                datos.SelectCommand.Parameters.AddWithValue("@idelement", p_fila.Item("idelement"))
                datos.SelectCommand.Parameters.AddWithValue("@ide_catalogo", p_fila.Item("ide_catalogo"))
            End If

            ' Both queries fill a table named ade_acabado_adap, so the code below reads the same
            ' table name whichever query ran.
            datos.Fill(ds_acabados, "ade_acabado_adap")

            Dim cont_acabados As Integer

            ' The info panel gets the full query result, while dt_acabados starts as an empty copy
            ' of its schema and receives only the selected rows.
            p_ucPanelInfoElemento.tabla_acabados = ds_acabados.Tables("ade_acabado_adap")

            Dim dt_acabados As DataTable = ds_acabados.Tables("ade_acabado_adap").Clone


            ' DATOS
            cont_acabados = 0
            ' g_posiciones holds space-separated entries of the form a|b. A blank string still
            ' splits into one empty entry, which is why each use of the array also checks
            ' g_posiciones.Trim.Length.
            Dim array_posiciones() As String = g_posiciones.Trim.Split(" ")

            For Each rs_datos As DataRow In ds_acabados.Tables("ade_acabado_adap").Rows
                Dim bl_No_Tiene_Opciones As Boolean = False
                ' comprobar si el acabado no tiene opciones
                Dim rowo_tmp() As DataRow = Me._catalogDataSet.Tables("ade_opcion").Select("ide_ade_acabado = " & rs_datos.Item("ide_ade_acabado"))
                ' A finish with zero or one matching option row in ade_opcion counts as having no
                ' options; the flag is only written back in the ShowAllParts branch below.
                If rowo_tmp.Length <= 1 Then bl_No_Tiene_Opciones = True

                ' While position entries remain, each one consumes one row: only the first finish
                ' of each indice_grupo_bloque is taken, and the entry's second field indexes the
                ' rows matched by idade_acabado_adap. Once cont_acabados reaches the entry count,
                ' the Else branch handles the remaining rows.
                If g_posiciones.Trim.Length > 0 And cont_acabados < array_posiciones.Length Then
                    ' primero compruebo si no lo he insertado ya, caso en el que no hace falta comprobar si hay que ponerlo, ya que esta el primero insertado 
                    Dim rows() As DataRow = dt_acabados.Select("indice_grupo_bloque = " & rs_datos.Item("indice_grupo_bloque") & "")
                    If rows.Length = 0 Then
                        Dim item() As String = array_posiciones(cont_acabados).Split("|")
                        Dim rowAcabadosPosicion() As DataRow = ds_acabados.Tables("ade_elemento_acabado").Select("idade_element_adap_acab = " & rs_datos.Item("idade_acabado_adap") & "")
                        ' Example: entry "2|1" imports the second matching row (index 1); an index
                        ' past the last match throws.
                        dt_acabados.ImportRow(rowAcabadosPosicion(CInt(item(1))))
                        cont_acabados = cont_acabados + 1
                    End If
                Else
                    ' primero compruebo si no lo he insertado ya, caso en el que no hace falta comprobar si hay que ponerlo, ya que esta el primero insertado 
                    Dim rows() As DataRow = dt_acabados.Select("idade_acabado_adap = " & rs_datos.Item("idade_acabado_adap") & "")
                    ' The Select above looks for an already imported row with the same
                    ' idade_acabado_adap, so a finish returned more than once by the join yields a
                    ' single panel.
                    If rows.Length = 0 Then
                        ' The flag is set on the source row before ImportRow so that the imported
                        ' copy carries it.
                        If ShowAllParts = True Then rs_datos.Item("bl_No_Tiene_Opciones") = bl_No_Tiene_Opciones
                        dt_acabados.ImportRow(rs_datos)
                        cont_acabados = cont_acabados + 1
                    End If
                End If

            Next

            Dim cont_load_acabados As Integer = 0
            ' cont_indice counts from 1 and is used only in the branch without position entries.
            ' cont_load_acabados counts from 0, indexes array_posiciones and names the panels
            ' paneloc1, paneloc2 and so on.
            Dim cont_indice As Integer = 1

            For Each r_acabados As DataRow In dt_acabados.Rows
                Dim panel As New PanelAcabadoSel()
                panel.Name = "paneloc" + CStr(cont_load_acabados + 1)

                'criterio general
                panel.m_oculto_un_solo_acabado = False

                panel.lblParte.Text = CStr(r_acabados.Item("orden"))
                panel.lblAcabado.Text = CStr(r_acabados.Item("nombre"))
                panel.m_ide_acabado = CInt(r_acabados.Item("ide_ade_acabado"))
                panel.m_ide_opcion = CInt(r_acabados.Item("idade_acabados_element_Asig"))

                If (array_posiciones.Length > 0) Then
                    If (g_posiciones.Trim.Length > 0 AndAlso cont_load_acabados < array_posiciones.Length) Then
                        ' Entry "3|2" gives m_indice 3 and m_posicion 2; these values are written
                        ' back into acabados_sel further down.
                        panel.m_indice = array_posiciones(cont_load_acabados).Split("|")(0)
                        panel.m_posicion = array_posiciones(cont_load_acabados).Split("|")(1)
                        panel.m_posicion_opcion = r_acabados.Item("posicion")
                        panel.m_tipo_acabado = r_acabados.Item("tipo")
                        ' The style key is bl_visible_boton followed directly by the option
                        ' position, with no separator. It is matched later against the lists
                        ' returned by recuperarCondicionados.
                        panel.m_acabado_style = r_acabados.Item("bl_visible_boton") & r_acabados.Item("posicion")
                    Else
                        ' Without a position entry, the 0-based load count serves as the index and
                        ' the option id replaces the position in the style key.
                        panel.m_indice = cont_load_acabados
                        panel.m_posicion = 0
                        panel.m_posicion_opcion = r_acabados.Item("ide_ade_opcion")

                        panel.m_tipo_acabado = r_acabados.Item("tipo_acabado")
                        panel.m_acabado_style = r_acabados.Item("bl_visible_boton") & r_acabados.Item("ide_ade_opcion")
                    End If
                Else
                    ' This branch uses the 1-based counter as the index and the adapted-finish id
                    ' as the finish type.
                    panel.m_indice = cont_indice
                    panel.m_posicion = 0
                    panel.m_posicion_opcion = r_acabados.Item("ide_ade_opcion")

                    panel.m_tipo_acabado = r_acabados.Item("idade_acabado_adap")
                    panel.m_acabado_style = r_acabados.Item("bl_visible_boton") & r_acabados.Item("ide_ade_opcion")

                End If


                ' TIPO ACABADO
                If IsDBNull(r_acabados.Item("tipo_acabado")) Then
                    ' Rows without tipo_acabado get a stock icon from LargeImages: index 1 for
                    ' elements of type AC, index 0 otherwise.
                    If p_fila.Item("tipo_elemento").ToString = "AC" Then
                        ' por defecto se pone el icono de sin imagen a false 
                        img = CType(LargeImages.Images.Item(1), Bitmap)
                    Else
                        ' por defecto se pone el icono de sin imagen a true , de elemento ACABADO BASICO
                        img = CType(LargeImages.Images.Item(0), Bitmap)
                    End If
                Else
                    Dim img_array As Byte() = Nothing
                    ' The compressed image is preferred; if it is null or descomprimir returns
                    ' Nothing, the raw imagen column is used instead.
                    If Not IsDBNull(r_acabados.Item("imagen_comprimida")) Then img_array = descomprimir(CType(r_acabados.Item("imagen_comprimida"), Byte()))
                    If img_array Is Nothing Then img_array = CType(r_acabados.Item("imagen"), Byte())
                    ' The MemoryStream is not disposed because a Bitmap built from a stream needs
                    ' that stream open for the image's lifetime.
                    st = New IO.MemoryStream(img_array)
                    img = New Bitmap(st)
                End If

                panel.picAcabado.Image = img

                AddHandler panel.picAcabado.Click, AddressOf LoadFinishOptions

                'si solo visualizar un acabado (o solo un acabado)
                If ShowAllParts AndAlso CBool(r_acabados.Item("bl_solo_visualizar")) Then
                    ' Only in ShowAllParts mode can bl_solo_visualizar hide a panel; the flag
                    ' takes effect in the visibility pass at the end.
                    panel.m_mostrar = False
                    panel.m_oculto_un_solo_acabado = True
                End If

                flowLayoutPanel_add(p_ucPanelInfoElemento.flPanelAcabadosSel, panel)

                cont_indice = cont_indice + 1
                cont_load_acabados = cont_load_acabados + 1
            Next

            acabados_sel = New ArrayList

            ' llevo a cabo el tema de los acabados condicionados

            Dim array_acabados(,) As String
            Dim style As String = "key"
            Dim array_acabados_style As New ArrayList

            Dim indice As Integer = 0
            array_partes_acabados_sel = New ArrayList
            For Each ctrl_acabado As Control In p_ucPanelInfoElemento.flPanelAcabadosSel.Controls


                ' ReDim Preserve can only grow the last dimension, so the matrix has two rows and
                ' one column per panel: row 0 holds the finish id, row 1 its type.
                ReDim Preserve array_acabados(1, indice)

                ' acabados_sel and array_partes_acabados_sel get one entry per panel in layout
                ' order, as "indice|posicion" and "orden|nombre".
                Dim st_indice As String = CType(CType(ctrl_acabado, PanelAcabadoSel).m_indice, String)
                Dim st_posicion As String = CType(CType(ctrl_acabado, PanelAcabadoSel).m_posicion, String)
                acabados_sel.Add(st_indice + "|" + st_posicion)
                array_partes_acabados_sel.Add(CType(ctrl_acabado, PanelAcabadoSel).lblParte.Text + "|" + CType(ctrl_acabado, PanelAcabadoSel).lblAcabado.Text)

                ' The style string starts with "key" and appends each option position followed by
                ' a bar; for example, positions 4 and 7 give "key4|7|".
                style = style + CType(CType(ctrl_acabado, PanelAcabadoSel).m_posicion_opcion, String) + "|"
                array_acabados_style.Add(CType(ctrl_acabado, PanelAcabadoSel).m_acabado_style)

                array_acabados(0, indice) = CType(CType(ctrl_acabado, PanelAcabadoSel).m_ide_acabado, String)
                array_acabados(1, indice) = CType(ctrl_acabado, PanelAcabadoSel).m_tipo_acabado

                indice = indice + 1
            Next

            Dim array_T_mostrar As ArrayList
            Dim array_L_mostrar As ArrayList

            ' With no panels, recuperarCondicionados is skipped and both lists stay empty; the
            ' marking pass then has no controls to test.
            array_T_mostrar = New ArrayList
            array_L_mostrar = New ArrayList

            ' funciona el tema de no mostrar boton
            If array_acabados_style.Count > 0 Then DataLayer.DL_General.recuperarCondicionados(array_acabados, array_acabados_style, style, array_T_mostrar, array_L_mostrar)


            ' This pass only records a hide flag; Visible is not changed until all flags have been
            ' evaluated below.
            For Each ctrl_acabado As Control In p_ucPanelInfoElemento.flPanelAcabadosSel.Controls

                ' BASICO panels stay shown only if their style key is in array_T_mostrar, and ESPECIAL
                ' panels only if it is in array_L_mostrar. Panels of any other type are not hidden by this
                ' rule.
                If CType(ctrl_acabado, PanelAcabadoSel).m_tipo_acabado = "BASICO" Then
                    If Not array_T_mostrar.Contains(CType(ctrl_acabado, PanelAcabadoSel).m_acabado_style) Then CType(ctrl_acabado, PanelAcabadoSel).m_oculto_condicionado = True
                ElseIf CType(ctrl_acabado, PanelAcabadoSel).m_tipo_acabado = "ESPECIAL" Then
                    If Not array_L_mostrar.Contains(CType(ctrl_acabado, PanelAcabadoSel).m_acabado_style) Then CType(ctrl_acabado, PanelAcabadoSel).m_oculto_condicionado = True
                End If

            Next

            Dim bl_no_visible As Boolean

            ' VISIBILIDAD 
            For Each ctrl_acabado As Control In p_ucPanelInfoElemento.flPanelAcabadosSel.Controls
                ' A panel stays visible only when none of the three hide flags is set.
                ' m_parte_no_muestra is not set in this method, so its value comes from the panel
                ' itself.
                bl_no_visible = True

                If CType(ctrl_acabado, PanelAcabadoSel).m_oculto_condicionado = True Then bl_no_visible = False
                If CType(ctrl_acabado, PanelAcabadoSel).m_oculto_un_solo_acabado = True Then bl_no_visible = False
                If CType(ctrl_acabado, PanelAcabadoSel).m_parte_no_muestra = True Then bl_no_visible = False

                If bl_no_visible = True Then
                    CType(ctrl_acabado, PanelAcabadoSel).Visible = True
                Else
                    CType(ctrl_acabado, PanelAcabadoSel).Visible = False
                End If

            Next

        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace, so callers see where the
            ' failure happened.
            Throw
        End Try
    End Sub


End Class
End Namespace
