Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Linq
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports System.Text
Imports CrystalDecisions.Windows.Forms

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

    'Construye un panel de tipo Grupo con todas sus propiedades.
    Function nuevoPanelGrupo(ByVal p_ds As DataSet, ByVal p_fila As DataRow, ByVal p_contIndices As Integer, ByVal p_cmd As OleDbCommand, ByVal p_panel_vacio As Boolean) As ucPanelInfoGrupo
        ' id_acab carries the entity id of the last PanelAcabadoSel in a piece's Tag into
        ' LoadCatalogData and obtenerPrecio for that piece. It is overwritten per piece and never
        ' reset between pieces.
        Dim id_acab As Integer = 0
        ' lst_imgs becomes the list given to BuildPriceHeaderPanel. The composite branch fills it
        ' with the single composition price; otherwise it is handed to the group-level
        ' obtenerPrecio call and may later be replaced by a piece's list.
        Dim lst_imgs As ArrayList = Nothing
        Dim bm_grupo As Bitmap = Nothing
        Dim cmponer As Boolean = False
        ' es_parametrico is declared as a String but later takes the ExecuteScalar result and is
        ' tested as a Boolean, relying on VB's implicit conversion between the two.
        Dim es_parametrico As String = "GR"
        Dim cod_ref_child As String
        Dim i As Integer
        ' precio holds either the composition price or the group-level obtenerPrecio result. In
        ' the accumulation path the sum of the per-piece prices is added to it.
        Dim precio As Double = 0
        Dim cd_anch, cd_alt, cd_fondo As String
        Dim res_orig, resumen, ant As String
        Dim lst_fotos_real As ArrayList = Nothing

        ' Any exception other than ThreadAbortException is shown in a message box and the function
        ' returns Nothing, so callers receive either a finished panel or none.
        Try
            'PANEL
            cod_ref_child = p_fila.Item("Codigo")
            ' Only the text after the last dot of Codigo is kept, trimmed on both sides; for
            ' example "A.B. C12 " gives "C12".
            Dim ar1 As String() = cod_ref_child.Split(".")
            cod_ref_child = LTrim(RTrim(ar1(ar1.Length - 1)))

            Dim panel As New ucPanelInfoGrupo

            'Recupera imagen.
            If Not p_panel_vacio Then
                ' The command text is the shared query prefix with the row's id_imagen appended.
                ' ExecuteScalar yields the first column of the first row, or Nothing when no row
                ' matches.
                p_cmd.CommandText = gc_sql_recupera_imagen_x_id & p_fila.Item("id_imagen")
                Dim o_imagen As Object = p_cmd.ExecuteScalar
                ' With no stored image, "Componible" groups get the second LargeImages entry and
                ' every other type the first.
                If o_imagen Is Nothing OrElse o_imagen Is DBNull.Value Then
                    If p_fila.Item("Tipo").ToString = "Componible" Then
                        bm_grupo = LargeImages.Images.Item(1)
                    Else
                        bm_grupo = LargeImages.Images.Item(0)
                    End If
                Else
                    ' A Nothing result from descomprimir marks raw bytes, so the stored array is
                    ' used unchanged. DirectCast throws if the value is not a Byte array, and the
                    ' outer Catch then drops the panel.
                    Dim vv_img As Byte() = descomprimir(DirectCast(o_imagen, Byte()))
                    If vv_img Is Nothing Then
                        vv_img = o_imagen
                    End If
                    ' The stream is left open because a Bitmap built from a stream needs it for as
                    ' long as the image is used.
                    Dim ms As New MemoryStream(vv_img)
                    bm_grupo = New Bitmap(ms)

                End If
            End If

            ' With a valid catalogue file the panel switches to edit layout: code and editable
            ' price shown, summary label and price list hidden, and the image clickable to choose
            ' or remove a picture.
            If _catalogFileValid Then
                panel.PanelCodioElemento.Visible = True
                panel.PanelPrecioEditable.Visible = True
                panel.LblPuntos.Visible = False
                panel.LblPanelInfo.Visible = False
                panel.FlowLayoutPanel1.Visible = False
                AddHandler panel.PboxImagen.Click, AddressOf ChooseGroupImage
                AddHandler panel.ImgQuitarImagen.Click, AddressOf OnGroupImageRemoveClick
                panel.PboxImagen.Cursor = Cursors.Hand
            End If
            panel.indicePanel = p_contIndices
            panel.id_entidad = p_fila.Item(gc_campo_panel_id_entidad)
            panel.codigo = p_fila.Item(gc_campo_panel_codigo)
            panel.codigo_orig = p_fila.Item(gc_campo_bbdd_codigo)
            panel.tipo = p_fila.Item(gc_campo_panel_tipo)
            ' The same translated text goes into both resumen and resumen_orig, so the two start
            ' equal.
            Dim traduc As String = DataLayer.DL_General.traducir(gc_t_grupo, p_fila.Item(gc_campo_panel_id_entidad), p_fila.Item(gc_campo_panel_atributo), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
            panel.resumen = traduc
            panel.resumen_orig = traduc

            ' A null description becomes gc_t_vacio, so later string handling of descripcion never
            ' sees DBNull.
            If p_fila.Item(gc_campo_panel_descripcion) Is DBNull.Value Then
                panel.descripcion = gc_t_vacio
            Else
                panel.descripcion = p_fila.Item(gc_campo_bbdd_descripcion)
            End If
            panel.Name = p_fila.Item(gc_campo_bbdd_codigo)

            panel.PboxImagen.Image = bm_grupo
            panel.imagen_entidad = bm_grupo
            panel.LblRef.Text = p_fila.Item(gc_campo_bbdd_codigo)
            panel.LblPanelInfo.Text = p_fila.Item(gc_campo_bbdd_codigo) & gc_s_guion & p_fila.Item(gc_campo_bbdd_descripcion)
            panel.TxtCodigo.Text = p_fila.Item(gc_campo_panel_codigo)
            panel.TxtResumen.Text = p_fila.Item(gc_campo_panel_descripcion).ToString

            ' An empty panel returns here with image and texts set but without the parametric
            ' flag, dimensions, price or event handlers.
            If p_panel_vacio Then
                panel.panel_vacio = True
                Return panel
            End If

            ' From here p_cmd points to a new command on gg_cnCatalogo, so the caller's command is
            ' left untouched for every later query in this method.
            p_cmd = gg_cnCatalogo.CreateCommand
            p_cmd.CommandText = gc_sql_comprobar_Existencia_Parametrico & p_fila.Item(gc_campo_panel_codigo)
            es_parametrico = p_cmd.ExecuteScalar
            panel.parametrico = es_parametrico

            ' These aux_ values are only seeds; both the parametric and non-parametric paths pass
            ' them to LoadCatalogData, with ant as its parameter argument.
            Dim aux_res_orig, aux_alto, aux_fondo, aux_ancho, aux_ref_aux As String
            aux_ancho = gc_t_alto
            aux_alto = "Resumen"
            aux_fondo = gc_t_fondo
            ant = gc_t_guion
            aux_res_orig = gc_t_res_orig
            aux_ref_aux = gc_t_ref_aux

            p_cmd.CommandText = gc_sql_comprobar_Existe_Acabados_Grupo & p_fila.Item(gc_campo_panel_codigo)
            ' When this query returns true, the group is priced as a composition by
            ' recuperarComposicion. Finishes, dimensions, per-piece pricing and all event handlers
            ' below are then skipped.
            cmponer = p_cmd.ExecuteScalar
            If cmponer Then
                precio = recuperarComposicion(p_fila.Item(gc_campo_bbdd_descripcion), 2, panel)
                ' soloEnteros is applied to the same price for the label, the stored precio and
                ' the editable text box.
                panel.LblPuntos.Text = gc_t_pvp & DataLayer.DL_General.soloEnteros(precio)
                panel.precio = DataLayer.DL_General.soloEnteros(precio)
                panel.TxtPuntos.Text = DataLayer.DL_General.soloEnteros(precio)

                panel.FlowLayoutPanel1.Controls.Clear()
                lst_imgs = New ArrayList
                ' The header list holds just the composition price.
                lst_imgs.Add(precio)
                panel.FlowLayoutPanel1.Controls.Add(BuildPriceHeaderPanel(precio, lst_imgs))
            Else
                ' This fills the panel's finish selectors and LstPiezas. The loops below rely on
                ' each item's Tag enumerating PanelAcabadoSel instances.
                recuperarAcabadosGrupo(p_ds, p_fila, panel) 'Recuperar acabados, opciones y subopciones del grupo.

                If es_parametrico Then 'Si el grupo es parametrico.
                    p_cmd = gg_cnCatalogo.CreateCommand 'Recuperar resumen del mueble y mostrarlo.
                    p_cmd.CommandText = gc_sql_recupero_descripcion_grupo & p_fila.Item(gc_campo_panel_id_entidad) & gc_sql_recupero_descripcion_grupo_pt2

                    Dim ress As Object = p_cmd.ExecuteScalar
                    ' CallByName reads two properties by name at run time from the scalar. A value
                    ' of 0 means the summary is rebuilt from LoadCatalogData output; otherwise the
                    ' scalar itself becomes aux_res_orig.
                    If CallByName(CallByName(ress, gc_campo_habituales_fot0, CallType.Get), gc_campo_habituales_fot1, CallType.Get) = 0 Then
                        LoadCatalogData(p_fila.Item(gc_campo_panel_id_entidad), ant, aux_ancho, aux_alto, aux_fondo)
                        aux_res_orig = gc_s_vacio & aux_ancho & gc_t_guion & aux_alto & gc_t_ruta_separar & aux_fondo & gc_s_punto_coma
                        aux_res_orig = aux_res_orig.Replace(gc_campo_bbdd_descripcion, gc_t_resumen)
                    Else
                        aux_res_orig = ress
                    End If
                    resumen = gc_t_vacio
                    Dim padre As String

                    ' ImportCatalogFile runs for the group's id and code, then for the first
                    ' selector of each piece. resumen is later combined with gg_rutaTmpLanneRix to
                    ' form the parent path read by GetSizeParam.
                    ImportCatalogFile(p_fila.Item(gc_campo_panel_id_entidad), gg_rutaTmpLanneRix, gc_t_resumen & gc_t_otro_separador, resumen)
                    ImportCatalogFile(p_fila.Item(gc_campo_panel_codigo), gg_rutaTmpLanneRix, gc_t_res_orig & gc_t_otro_separador, resumen)

                    For Each itm As ListViewItem In panel.LstPiezas.Items
                        For Each acabado_sel As PanelAcabadoSel In itm.Tag
                            ImportCatalogFile(acabado_sel.m_ide_enidad, gg_rutaTmpLanneRix, gc_t_resumen & gc_t_otro_separador, gc_t_vacio)
                            ImportCatalogFile(acabado_sel.m_ide_enidad, gg_rutaTmpLanneRix, gc_t_res_orig & gc_t_otro_separador, gc_campo_bbdd_descripcion)
                            ' Exit For limits each piece to its first selector.
                            Exit For
                        Next
                    Next
                    padre = Path.Combine(gg_rutaTmpLanneRix, resumen)
                    GetSizeParam(padre, aux_res_orig, aux_ref_aux)
                    Dim config() As String
                    ' The summary is split on semicolons so that each segment can be tested for
                    ' the width, height and depth markers.
                    config = aux_res_orig.Split(";"c)
                    For Each ite As String In config
                        ' The tests run in the order ancho, alto, fondo, so a segment holding more
                        ' than one marker counts only for the first. A later segment of the same
                        ' kind overwrites an earlier one.
                        If ite.Contains(gc_t_ancho) Then
                            Dim ancho As String = ite.Replace(gc_campo_bbdd_codigo, gc_campo_bbdd_descripcion)
                            ancho = ancho.Replace(gc_t_a_barra_ruta, gc_campo_bbdd_codigo)

                            panel.LblAncho.Text = ancho
                            panel.ancho = ancho
                        ElseIf ite.Contains(gc_t_alto) Then
                            Dim alto As String = ite.Replace(gc_campo_panel_codigo, gc_campo_bbdd_descripcion)
                            alto = alto.Replace(gc_t_a_barra_ruta, gc_campo_bbdd_codigo)
                            panel.LblAlto.Text = alto
                            panel.alto = alto
                        ElseIf ite.Contains(gc_t_fondo) Then
                            Dim fondo As String = ite.Replace(gc_t_res_orig, gc_t_resumen)
                            fondo = fondo.Replace(gc_t_guion, gc_s_guion)
                            panel.LblFondo.Text = fondo
                            panel.fondo = fondo
                        End If
                    Next

                    ' When the parametric file exists, every line mentioning a selector's m_ref is
                    ' split on spaces, and its tokens set that selector's width, height and depth.
                    If File.Exists(Path.Combine(gg_rutaTmpLanneRix, gg_archivo_parametrico)) Then
                        Dim lines1 As String()
                        lines1 = File.ReadAllLines(Path.Combine(gg_rutaTmpLanneRix, gg_archivo_parametrico), Encoding.UTF8)
                        For Each itm As ListViewItem In panel.LstPiezas.Items
                            For Each acabado_sel As PanelAcabadoSel In itm.Tag
                                For Each line As String In lines1
                                    ' Both sides are upper-cased, so the match ignores case. It is
                                    ' a substring test, so a reference contained inside a longer
                                    ' one also matches that line.
                                    If line.ToUpper.IndexOf(acabado_sel.m_ref.ToUpper) <> -1 Then
                                        Dim split() As String
                                        split = line.Split(" "c)
                                        For Each separ As String In split
                                            If separ.Contains(gc_t_ancho) Then
                                                cd_anch = separ.Replace(gc_t_ruta_ancho, gc_t_resumen)
                                                cd_anch = cd_anch.Replace(gc_t_otro_separador, gc_s_guion)
                                                cd_anch = cd_anch.Replace(gc_t_alto, gc_t_ruta_separar)
                                                cd_anch = cd_anch.Replace(gc_t_fondo, gc_t_guion)
                                                ' Only numeric results are rounded to three
                                                ' decimals, e.g. 12.34567 becomes 12.346; other
                                                ' strings are stored as they are.
                                                If IsNumeric(cd_anch) Then
                                                    cd_anch = Math.Round(CDbl(cd_anch), 3)
                                                End If
                                                acabado_sel.m_ancho = cd_anch
                                            ElseIf separ.Contains(gc_t_alto) Then
                                                cd_alt = separ.Replace(gc_t_fondo, gc_s_guion)
                                                cd_alt = cd_alt.Replace(gc_s_vacio, gc_t_vacio)
                                                cd_alt = cd_alt.Replace(gc_s_guion, gc_t_guion)
                                                cd_alt = cd_alt.Replace(gc_t_res_orig, gc_t_ruta_placas)
                                                If IsNumeric(cd_alt) Then
                                                    cd_alt = Math.Round(CDbl(cd_alt), 3)
                                                End If
                                                acabado_sel.m_alto = cd_alt
                                            ElseIf separ.Contains(gc_t_path) Then
                                                cd_fondo = separ.Replace(gc_t_resumen, gc_campo_bbdd_descripcion)
                                                cd_fondo = cd_fondo.Replace(gc_t_ruta_separar_min, gc_t_ruta_placas)
                                                cd_fondo = cd_fondo.Replace(gc_t_falso_guion, gc_t_guion)
                                                cd_fondo = cd_fondo.Replace(gc_t_otro_separador, gc_s_null)
                                                If IsNumeric(cd_fondo) Then
                                                    cd_fondo = Math.Round(CDbl(cd_fondo), 3)
                                                End If
                                                acabado_sel.m_fondo = cd_fondo
                                            End If
                                        Next
                                    End If
                                Next
                            Next
                        Next
                    End If
                    ' The temporary files for the group and for the first selector of each piece
                    ' are removed once read; File.Delete does not fail when a file is absent.
                    File.Delete(Path.Combine(gg_rutaTmpLanneRix, resumen) & gc_t_cero_puntos)
                    File.Delete(Path.Combine(gg_rutaTmpLanneRix, resumen) & gc_t_txt_ext)

                    For Each ite As ListViewItem In panel.LstPiezas.Items

                        For Each acabado_sel As PanelAcabadoSel In ite.Tag
                            File.Delete(Path.Combine(gg_rutaTmpLanneRix, acabado_sel.m_ref) & gc_t_cero_puntos)
                            File.Delete(Path.Combine(gg_rutaTmpLanneRix, acabado_sel.m_ref) & gc_t_falso_txt)
                            Exit For
                        Next
                    Next

                Else ' si el grupo no es parametrico.
                    ' For non-parametric groups the dimensions come straight from LoadCatalogData
                    ' and are rounded to three decimals only when numeric.
                    LoadCatalogData(p_fila.Item(gc_campo_panel_id_entidad), ant, aux_ancho, aux_alto, aux_fondo)
                    If IsNumeric(aux_ancho) Then
                        aux_ancho = Math.Round(CDbl(aux_ancho), 3)
                    End If
                    If IsNumeric(aux_alto) Then
                        aux_alto = Math.Round(CDbl(aux_alto), 3)
                    End If
                    If IsNumeric(aux_fondo) Then
                        aux_fondo = Math.Round(CDbl(aux_fondo), 3)
                    End If
                    panel.LblAncho.Text = aux_ancho
                    panel.LblAlto.Text = aux_alto
                    panel.LblFondo.Text = aux_fondo
                    panel.ancho = aux_ancho
                    panel.alto = aux_alto
                    panel.fondo = aux_fondo
                End If

                Dim lst_refcomp As New ArrayList
                Dim lst_refcomp_res As New ArrayList

                ' Only selectors with m_mostrar set contribute, in flPanelMueble order. Each adds
                ' an "index, separator, position" key and a "part, finish" label pair for
                ' obtenerPrecio.
                For Each ctrl_ref As Control In panel.flPanelMueble.Controls
                    If Not CType(ctrl_ref, PanelAcabadoSel).m_mostrar Then Continue For
                    Dim pos_pos_ref As String = CType(ctrl_ref, PanelAcabadoSel).m_indice
                    Dim pos_pos_op As String = CType(ctrl_ref, PanelAcabadoSel).m_posicion
                    lst_refcomp.Add(pos_pos_ref & gc_t_guion & pos_pos_op)
                    lst_refcomp_res.Add(CType(ctrl_ref, PanelAcabadoSel).lblParte.Text & gc_s_coma_espacio & CType(ctrl_ref, PanelAcabadoSel).lblAcabado.Text)
                Next

                lst_fotos_real = New ArrayList
                ' The group is priced in mode 3. lst_fotos_real collects the entries that later
                ' feed BuildInfoPanel.
                precio = DataLayer.DL_General.obtenerPrecio(panel.id_entidad, panel.codigo, panel.resumen, panel.descripcion, 3, lst_refcomp, lst_refcomp_res, panel.ancho, panel.fondo, panel.alto, p_cmd, lst_imgs, g_catalogoDLS, lst_fotos_real)
                ' With a zero group price, or when _accumulateGroupPrices is set, every piece is
                ' priced separately and the total is added. For example, a group price of 50 with
                ' pieces at 40 and 60 gives 150 when accumulating.
                If precio = 0 Or _accumulateGroupPrices Then
                    res_orig = gc_t_res_orig
                    resumen = gc_t_resumen
                    cd_anch = gc_campo_bbdd_codigo
                    cd_alt = gc_campo_bbdd_descripcion
                    cd_fondo = gc_t_path
                    Dim precio_parametrico As Double = 0
                    Dim precioRef As Double = 0

                    ' For each piece, every selector adds its key and labels, while the last
                    ' selector supplies the id, reference, summary and dimensions used for
                    ' pricing.
                    For Each ite As ListViewItem In panel.LstPiezas.Items
                        'Recogemos las refenrencias del item

                        cd_anch = gc_t_res_orig
                        cd_alt = gc_campo_bbdd_descripcion
                        cd_fondo = gc_t_path

                        lst_refcomp = New ArrayList
                        lst_refcomp_res = New ArrayList

                        For Each acabado_sel As PanelAcabadoSel In ite.Tag
                            id_acab = acabado_sel.m_ide_enidad
                            res_orig = acabado_sel.m_ref
                            resumen = acabado_sel.m_res_orig
                            cd_anch = acabado_sel.m_ancho
                            cd_alt = acabado_sel.m_alto
                            cd_fondo = acabado_sel.m_fondo

                            Dim indi As String = acabado_sel.m_indice
                            Dim post As String = acabado_sel.m_posicion
                            lst_refcomp.Add(indi & gc_t_guion & post)
                            lst_refcomp_res.Add(acabado_sel.lblParte.Text & gc_t_diagonal_espacios & acabado_sel.lblAcabado.Text)

                        Next

                        ant = gc_t_res_orig
                        ' Non-parametric groups reload the piece's dimensions from
                        ' LoadCatalogData, replacing the ones copied from the selectors.
                        ' Parametric groups keep the values parsed from the file.
                        If Not panel.parametrico Then LoadCatalogData(id_acab, ant, cd_anch, cd_alt, cd_fondo)
                        Dim lst_refcomp_ind_dep As New ArrayList

                        ' Each piece is priced in mode 2 on the same p_cmd. Its returned list goes
                        ' into lst_refcomp_ind_dep.
                        precioRef = DataLayer.DL_General.obtenerPrecio(id_acab, res_orig, resumen, gc_campo_bbdd_descripcion, 2, lst_refcomp, lst_refcomp_res, cd_anch, cd_fondo, cd_alt, p_cmd, lst_refcomp_ind_dep, g_catalogoDLS, Nothing)
                        ' The price and the values used are written back to every selector of the
                        ' piece. The item text shows m_ref_aux when it is not blank, otherwise
                        ' m_ref.
                        For Each acabado_sel As PanelAcabadoSel In ite.Tag
                            acabado_sel.m_precio = precioRef
                            acabado_sel.m_ref_aux = res_orig
                            acabado_sel.m_res = resumen
                            acabado_sel.m_alto = cd_alt
                            acabado_sel.m_ancho = cd_anch
                            acabado_sel.m_fondo = cd_fondo
                            If acabado_sel.m_ref_aux.Trim.Length > 0 Then
                                ite.Text = acabado_sel.m_res & gc_t_menos & acabado_sel.m_ref_aux & gc_s_ceroA
                            Else
                                ite.Text = acabado_sel.m_res & gc_t_menos_pt2 & acabado_sel.m_ref & gc_s_ceroA
                            End If
                        Next

                        ' A piece priced at zero has its returned list discarded, so it cannot
                        ' become the header list.
                        If precioRef = 0 Then
                            lst_refcomp_ind_dep = New ArrayList
                        End If

                        'PRECIO PARAMETRICO
                        precio_parametrico += precioRef

                        ' The header list is taken from the first piece that returns a non-empty
                        ' list, and only while lst_imgs is still empty.
                        If lst_refcomp_ind_dep.Count > 0 AndAlso lst_imgs.Count = 0 Then
                            lst_imgs = New ArrayList
                            For i = 0 To lst_refcomp_ind_dep.Count - 1
                                lst_imgs.Add(lst_refcomp_ind_dep.Item(i))
                            Next
                        End If
                    Next

                    ' Items in PendingPanels are priced exactly like the listed pieces and added
                    ' to the same parametric total.
                    For Each itm As ListViewItem In PendingPanels

                        cd_anch = gc_t_res_orig
                        cd_alt = gc_campo_bbdd_descripcion
                        cd_fondo = gc_t_path

                        lst_refcomp = New ArrayList
                        lst_refcomp_res = New ArrayList
                        For Each acabado_sel As PanelAcabadoSel In itm.Tag
                            id_acab = acabado_sel.m_ide_enidad
                            res_orig = acabado_sel.m_ref
                            resumen = acabado_sel.m_res_orig
                            cd_anch = acabado_sel.m_ancho
                            cd_alt = acabado_sel.m_alto
                            cd_fondo = acabado_sel.m_fondo
                            Dim indi As String = acabado_sel.m_indice
                            Dim post As String = acabado_sel.m_posicion
                            lst_refcomp.Add(indi & gc_t_guion & post)
                            lst_refcomp_res.Add(acabado_sel.lblParte.Text & gc_t_diagonal_espacios & acabado_sel.lblAcabado.Text)

                        Next
                        ant = gc_t_res_orig
                        If Not panel.parametrico Then LoadCatalogData(id_acab, ant, cd_anch, cd_alt, cd_fondo)
                        Dim lst_refcomp_ind_dep As New ArrayList
                        precioRef = DataLayer.DL_General.obtenerPrecio(id_acab, res_orig, resumen, gc_campo_bbdd_descripcion, 2, lst_refcomp, lst_refcomp_res, cd_anch, cd_fondo, cd_alt, p_cmd, lst_refcomp_ind_dep, g_catalogoDLS, Nothing)
                        For Each acabado_sel As PanelAcabadoSel In itm.Tag
                            acabado_sel.m_precio = precioRef
                            acabado_sel.m_ref_aux = res_orig
                            acabado_sel.m_res = resumen
                            acabado_sel.m_alto = cd_alt
                            acabado_sel.m_ancho = cd_anch
                            acabado_sel.m_fondo = cd_fondo
                            If acabado_sel.m_ref_aux.Trim.Length > 0 Then
                                itm.Text = acabado_sel.m_res & gc_t_menos & acabado_sel.m_ref_aux & gc_s_ceroA
                            Else
                                itm.Text = acabado_sel.m_res & gc_t_menos_pt2 & acabado_sel.m_ref & gc_s_ceroA
                            End If
                        Next

                        If precioRef = 0 Then
                            lst_refcomp_ind_dep = New ArrayList
                        End If

                        'PRECIO PARAMETRICO
                        precio_parametrico += precioRef

                        If lst_refcomp_ind_dep.Count > 0 AndAlso lst_imgs.Count = 0 Then
                            lst_imgs = New ArrayList
                            For i = 0 To lst_refcomp_ind_dep.Count - 1
                                lst_imgs.Add(lst_refcomp_ind_dep.Item(i))
                            Next
                        End If
                    Next

                    ' The piece total is added to the group price, which is zero in the
                    ' non-accumulating case.
                    precio = precio + precio_parametrico
                End If
                ' The integer-only form from soloEnteros is what the label, stored price and text
                ' box show.
                panel.LblPuntos.Text = gc_t_pvp & DataLayer.DL_General.soloEnteros(precio)
                panel.precio = DataLayer.DL_General.soloEnteros(precio)
                panel.TxtPuntos.Text = DataLayer.DL_General.soloEnteros(precio)

                panel.FlowLayoutPanel1.Controls.Clear()
                panel.FlowLayoutPanel1.Controls.Add(BuildPriceHeaderPanel(precio, lst_imgs))

                ' The panel grows by the height BuildInfoPanel reports through padd. padd starts
                ' at 0, so the height is unchanged if it is never set.
                If lst_fotos_real.Count > 0 Then
                    Dim padd As Integer = 0
                    panel.FlowLayoutPanel2.Controls.Clear()
                    panel.FlowLayoutPanel2.Controls.Add(BuildInfoPanel(lst_fotos_real, padd))
                    panel.Height += padd
                End If

                ' These handlers are attached only here, so composition-priced panels get none of
                ' them.
                AddHandler panel.BtnAnadirAlPresupuesto.Click, AddressOf OnActionButtonClick
                AddHandler panel.LstPiezas.SelectedIndexChanged, AddressOf OnItemSelectionChanged
                AddHandler panel.TxtCodigo.Enter, AddressOf OnNameTextChanged
                AddHandler panel.TxtResumen.Enter, AddressOf OnCodeTextChanged
                AddHandler panel.TxtPuntos.Enter, AddressOf OnValueTextChanged

                AddHandler panel.TxtCodigo.Leave, AddressOf OnNameValidating
                AddHandler panel.TxtResumen.Leave, AddressOf OnCodeValidating
                AddHandler panel.TxtPuntos.Leave, AddressOf OnValueValidating

                AddHandler panel.TabControlMuebleDespiece.SelectedIndexChanged, AddressOf OnTabSelectedIndexChanged
            End If

            Return panel
        Catch excT As Threading.ThreadAbortException
            'Se produce un error al cerrar/abrir GestorCatalogos varias veces. Capturamos así el error y continuamos....
            Return Nothing
        Catch ex As Exception
            ' Any other error is shown to the user, and Nothing tells the caller that no panel was
            ' built.
            MessageBox.Show(ex.ToString)
            Return Nothing
        End Try
    End Function

End Class

End Namespace
