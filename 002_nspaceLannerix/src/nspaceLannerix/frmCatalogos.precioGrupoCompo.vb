Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Excel ' Libreria Microsoft Excel 14.0 Object Library
Imports ICSharpCode
Imports System.Security.Cryptography
Imports DataLayer
Imports System.Math
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports App.Text.SharedState

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form


#Region "FUNCIONES_PARA_PRESUPUESTADOR_WEB"

    ''' <summary>
    ''' Calcula y actualiza los precios de un grupo de composición específico en base a su código y tipo.
    ''' </summary>
    ''' 
    ''' <param name="p_codigo">Código del grupo de composición a procesar.</param>
    ''' <param name="p_tipo">Tipo del grupo.</param>
    ''' <param name="p_medidas">Medidas procesadas y asignadas al grupo.</param>
    Public Function precioGrupoCompo(ByVal p_codigo As String, ByVal p_tipo As Integer, ByRef p_medidas As String) As Double

        Dim sel_deco As OleDbDataAdapter ' Se cargarán los datos de la tabla intermedia.
        Dim dts_deco As DataSet
        Dim cmd_tipos As OleDbCommand
        Dim r_rows As DataRow
        Dim v_idGrupo As Object
        Dim m_cont As Integer = 0
        Dim m_sel_csv As String = AppStrings.SqlTexts.GetString(741581131)
        Dim esTabla As Boolean = False
        Dim precio As Double = 0
        Dim precioComplGrupo As Double = 0
        Dim precioFinal As Double = 0

        ' precios de los tejidos de cada grupo de composición
        Dim ob_desplComponente As frmCatalogos.Acabados
        Dim ls_grupos As SortedList
        Dim al_elementos As ArrayList
        Dim al_textiles As ArrayList
        Dim al_posiciones As ArrayList
        Dim al_lista As ArrayList
        Dim ob_columnas As ArrayList
        Dim i_pos As Integer

        Try
            cmd_tipos = gg_cnCatalogo.CreateCommand()

            ' When the code ends with this resource suffix, exactly one trailing character is
            ' removed, whatever the suffix length. The shortened code is the one later passed to
            ' the main price lookup.
            If (p_codigo.EndsWith(AppGlobals.LabelTexts.GetString(741581014))) Then
                p_codigo = p_codigo.Substring(0, p_codigo.Length - 1)
            End If

            ' The group id is looked up by concatenating the code and the type into the query
            ' text. ExecuteScalar yields the first column of the first row, or Nothing when no row
            ' matches.
            cmd_tipos.CommandText = AppGlobals.LabelTexts.GetString(741581724) + p_codigo + AppGlobals.QueryTexts.GetString(741581013) + CStr(p_tipo)
            v_idGrupo = cmd_tipos.ExecuteScalar()

            ' If the code and type match no group, the method returns 0 at once, with p_medidas
            ' untouched and no position or price query run.
            If v_idGrupo Is Nothing Then
                Return 0.0
            End If

            ' Inicializar variables
            ob_desplComponente = Nothing
            i_pos = 0

            ' Carga de datos.
            If (DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, AppGlobals.MessageTexts.GetString(741580831), AppStrings.ConfigTexts.GetString(741581722))) Then
                sel_deco = New OleDbDataAdapter(CStr(AppGlobals.LabelTexts.GetString(741581725) & v_idGrupo & AppGlobals.PromptTexts.GetString(741581723) & AppGlobals.PromptTexts.GetString(741581720)), gg_cnCatalogo)
                esTabla = True
            Else
                sel_deco = New OleDbDataAdapter(CStr(AppGlobals.PromptTexts.GetString(741581721) & v_idGrupo & AppGlobals.ErrorTexts.GetString(741581385) & AppGlobals.ErrorTexts.GetString(741581382)), gg_cnCatalogo)
                esTabla = False
            End If

            dts_deco = New DataSet
            sel_deco.Fill(dts_deco, AppGlobals.PromptTexts.GetString(741581718))

            ' grupoComposiAnterior holds the key of the price group being built; -1 means no row
            ' has been processed yet. Group changes are detected only by comparing with the
            ' previous row, so rows of one group must arrive together. Otherwise a group is split
            ' into several catalog items.
            Dim grupoComposiAnterior As Integer

            ' Inicializar variables
            grupoComposiAnterior = -1
            al_lista = New ArrayList()
            ls_grupos = Nothing
            al_elementos = Nothing
            al_posiciones = New ArrayList
            al_textiles = New ArrayList

            ' k_gr numbers the position entries inside one group and is reset to 1 when a group
            ' starts. z_gr keeps counting across all groups and prefixes element tags.
            Dim k_gr As Integer = 1
            Dim z_gr As Integer = 0

            ob_columnas = New ArrayList
            ' g_posiciones is parsed as blocks separated by "$", each holding space-separated
            ' "a|b" pairs. Only tokens with exactly two parts are kept. Each index is shifted from
            ' 0-based to 1-based: "0|2" becomes "1", a separator text, then "3". A non-numeric
            ' part makes CDbl throw, and the method returns 0 through the Catch.
            Dim ob_columnas2() As String = g_posiciones.Split("$"c)

            For Each cc As String In ob_columnas2
                Dim ob_columnas3() As String = cc.Trim().Split(" "c)

                For Each ccc As String In ob_columnas3
                    Dim ob_columnas4() As String = ccc.Trim().Split("|"c)

                    If ob_columnas4.Length = 2 Then
                        ob_columnas.Add(CStr(CDbl(ob_columnas4(0)) + 1) + AppGlobals.QueryTexts.GetString(741581295) + CStr(CDbl(ob_columnas4(1)) + 1))
                    End If
                Next
            Next

            ' Each row that survives the filters is one finish option. m_cont and i_pos advance
            ' only for such rows, so the nth kept row pairs with the nth parsed position pair.
            For Each r_rows In dts_deco.Tables(AppGlobals.ErrorTexts.GetString(741581380)).Rows
                ' The empty Then branch skips rows whose flag column is true, but only when
                ' esTabla is set. The next check skips rows with the other flag set.
                If (esTabla AndAlso CBool(r_rows(AppGlobals.LabelTexts.GetString(741580880)))) Then
                Else
                    If (CBool(r_rows(AppGlobals.ErrorTexts.GetString(741581381)))) Then
                        Continue For
                    End If

                    ' The description in m_sel_csv is chosen by falling back across columns. A
                    ' null first column uses one source. A present but empty value uses a second
                    ' source, and a non-empty one a third. Each is translated through
                    ' DL_General.traducir with the preferred language plus a suffix.
                    If r_rows(AppStrings.ConfigTexts.GetString(741581024)) IsNot DBNull.Value Then
                        If r_rows(AppGlobals.LabelTexts.GetString(741581037)) IsNot Nothing Then
                            If r_rows(AppStrings.MiscTexts.GetText(741581051)).ToString.Length > 0 Then
                                m_sel_csv = DL_General.traducir(AppGlobals.LabelTexts.GetString(741581721), CInt(r_rows(AppStrings.MiscTexts.GetText(741581707))), CStr(r_rows(AppGlobals.ErrorTexts.GetString(741581724))), gg_cnCatalogo, gg_idiomaBBDDPreferencias + AppStrings.SqlTexts.GetString(741581822))
                            Else
                                m_sel_csv = DL_General.traducir(AppGlobals.CaptionTexts.GetString(741580881), CInt(r_rows(AppStrings.ConfigTexts.GetString(741581721))), CStr(r_rows(AppGlobals.TitleTexts.GetString(741581112))), gg_cnCatalogo, gg_idiomaBBDDPreferencias + AppGlobals.LabelTexts.GetString(741581718))
                            End If
                        Else
                            m_sel_csv = DL_General.traducir(AppGlobals.PromptTexts.GetString(741580907), CInt(r_rows(AppStrings.SqlTexts.GetString(741581802))), CStr(r_rows(AppGlobals.QueryTexts.GetString(741581583))), gg_cnCatalogo, gg_idiomaBBDDPreferencias + AppGlobals.CaptionTexts.GetString(741581711))
                        End If
                    Else
                        m_sel_csv = DL_General.traducir(AppGlobals.LabelTexts.GetString(741581721), CInt(r_rows(AppStrings.MiscTexts.GetText(741581707))), CStr(r_rows(AppGlobals.ErrorTexts.GetString(741581262))), gg_cnCatalogo, gg_idiomaBBDDPreferencias + AppStrings.SqlTexts.GetString(741581822))
                    End If
                    ' m_cont is 1-based after this increment. The positions branch below uses
                    ' m_cont - 1 to reach the matching entry in ob_columnas.
                    m_cont += 1

                    ' The first kept row opens the first group. It creates a new Acabados, whose
                    ' Sizes list starts with this row's key joined to the translated description.
                    If (grupoComposiAnterior = -1) Then
                        'Nuevo grupo de precios
                        Dim v_descGrupoPrecios As String = AppGlobals.MessageTexts.GetString(741581149)
                        grupoComposiAnterior = CInt(r_rows(AppGlobals.PromptTexts.GetString(741581719)))
                        Dim ob_grupos As ArrayList = New ArrayList
                        ob_grupos.Add(r_rows(AppGlobals.LabelTexts.GetString(741581717)) & AppGlobals.LabelTexts.GetString(741580932) & m_sel_csv)

                        ob_desplComponente = New frmCatalogos.Acabados(CInt(r_rows(AppGlobals.TitleTexts.GetString(741581797))))
                        ob_desplComponente.Sizes = ob_grupos
                        ob_desplComponente.[Alias] = CStr(r_rows(AppGlobals.LabelTexts.GetString(741581058)))
                        ob_desplComponente.Code = CStr(r_rows(AppGlobals.ErrorTexts.GetString(741580854)))

                        ' The Reference uses the same null / empty / non-empty fallback over
                        ' columns as the description above, reading a different column in each
                        ' case.
                        If (r_rows(AppGlobals.QueryTexts.GetString(741580971)) IsNot DBNull.Value) Then
                            If (r_rows(AppGlobals.TitleTexts.GetString(741580930)) IsNot Nothing) Then
                                If (r_rows(AppStrings.SqlTexts.GetString(741581049)).ToString.Length > 0) Then
                                    ob_desplComponente.Reference = CStr(r_rows(AppGlobals.QueryTexts.GetString(741580971)))
                                Else
                                    ob_desplComponente.Reference = CStr(r_rows(AppGlobals.PromptTexts.GetString(741580935)))
                                End If
                            Else
                                ob_desplComponente.Reference = CStr(r_rows(AppStrings.ConfigTexts.GetString(741581116)))
                            End If
                        Else
                            ob_desplComponente.Reference = CStr(r_rows(AppGlobals.ErrorTexts.GetString(741581262)))
                        End If

                        ' The translated group description serves as both Color and Material. Its
                        ' upper-case form is also given to the CatalogItem created below.
                        v_descGrupoPrecios = DL_General.traducir(AppGlobals.ErrorTexts.GetString(741580938), CInt(r_rows(AppGlobals.CaptionTexts.GetString(741581704))), CStr(r_rows(AppStrings.ConfigTexts.GetString(741581724))), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                        ob_desplComponente.Color = v_descGrupoPrecios
                        ob_desplComponente.Material = v_descGrupoPrecios

                        ' When explicit positions exist, the lookup key is the parsed pair at
                        ' i_pos. The value is the i_pos-th space-separated token built from
                        ' g_style. If there are fewer pairs or tokens than kept rows, indexing
                        ' throws and the method returns 0.
                        If (g_posiciones.Trim().Length > 0) Then
                            ls_grupos = New SortedList
                            Dim ob_aux2() As String = CStr(ob_columnas(m_cont - 1)).Split("|"c)

                            Dim v_cadAux_csv As String = AppGlobals.ErrorTexts.GetString(741581146)
                            For Each estilo As String In g_style
                                v_cadAux_csv = v_cadAux_csv + AppStrings.MiscTexts.GetText(741581287) + estilo
                            Next
                            Dim ob_csv_pos() As String = v_cadAux_csv.Trim().Split(" "c)

                            ls_grupos.Add(ob_columnas(i_pos), ob_csv_pos(i_pos))
                            ob_desplComponente.Lookup = ls_grupos
                        Else
                            ' Without explicit positions, the positions of this row's component
                            ' are read from the database. Label and Comment are overwritten on
                            ' each pass, so the last position row wins.
                            Dim ds_pos As DataSet = New DataSet()
                            Dim da_pos As OleDbDataAdapter = New OleDbDataAdapter(CStr(AppGlobals.CaptionTexts.GetString(741581705) & r_rows(AppStrings.ConfigTexts.GetString(741581721)) & AppGlobals.MessageTexts.GetString(741581705)), gg_cnCatalogo)
                            da_pos.Fill(ds_pos, AppGlobals.ErrorTexts.GetString(741581406))

                            For Each r_rows_pos As DataRow In ds_pos.Tables(AppGlobals.PromptTexts.GetString(741581595)).Rows
                                ob_desplComponente.Label = CStr(r_rows_pos(AppStrings.MiscTexts.GetText(741581696)))
                                ob_desplComponente.Comment = CStr(r_rows_pos(AppGlobals.CaptionTexts.GetString(741581700)))

                                ' ls_grupos and al_elementos are recreated on every pass, so
                                ' Lookup and Tags end holding only the last position's entry.
                                ' al_posiciones and al_textiles keep accumulating across all
                                ' passes and groups.
                                k_gr = 1
                                ls_grupos = New SortedList
                                ls_grupos.Add(CStr(k_gr) + AppGlobals.LabelTexts.GetString(741581713), CStr(r_rows_pos(AppGlobals.PromptTexts.GetString(741581714))))
                                al_posiciones.Add(CStr(k_gr) + AppGlobals.CaptionTexts.GetString(741581701))
                                ob_desplComponente.Lookup = ls_grupos

                                al_elementos = New ArrayList
                                al_elementos.Add(CStr(z_gr) + AppGlobals.PromptTexts.GetString(741580909) & r_rows_pos(AppGlobals.ErrorTexts.GetString(741581404)))
                                al_textiles.Add(CStr(z_gr) + AppGlobals.ErrorTexts.GetString(741581405))
                                ob_desplComponente.Tags = al_elementos
                                k_gr += 1
                                z_gr += 1
                            Next
                        End If

                        ' One CatalogItem is stored per price group. It holds the Acabados object,
                        ' which later rows of the same group keep extending through
                        ' ob_desplComponente.
                        al_lista.Add(New frmCatalogos.CatalogItem(CStr(r_rows(AppGlobals.CaptionTexts.GetString(741581704))), CStr(r_rows(AppStrings.ConfigTexts.GetString(741580834))), v_descGrupoPrecios.ToUpper(), ob_desplComponente, r_rows(AppStrings.ConfigTexts.GetString(741581713))))

                    ElseIf (grupoComposiAnterior <> r_rows(AppGlobals.PromptTexts.GetString(741581719))) Then
                        'añado grupo de precios
                        Dim v_descGrupoPrecios As String = AppGlobals.MessageTexts.GetString(741581149)
                        Dim ob_grupos As ArrayList = New ArrayList
                        ob_grupos.Add(r_rows(AppGlobals.CaptionTexts.GetString(741581699)) & AppGlobals.CaptionTexts.GetString(741580807) & m_sel_csv)

                        ob_desplComponente = New frmCatalogos.Acabados(CInt(r_rows(AppGlobals.QueryTexts.GetString(741581752))))
                        ob_desplComponente.Sizes = ob_grupos
                        ob_desplComponente.[Alias] = CStr(r_rows(AppGlobals.CaptionTexts.GetString(741581697)))
                        ob_desplComponente.Code = CStr(r_rows(AppGlobals.TitleTexts.GetString(741580847)))

                        v_descGrupoPrecios = DL_General.traducir(AppGlobals.TitleTexts.GetString(741581782), CInt(r_rows(AppGlobals.PromptTexts.GetString(741581741))), CStr(r_rows(AppStrings.SqlTexts.GetString(741580937))), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                        ob_desplComponente.Color = v_descGrupoPrecios
                        ob_desplComponente.Material = v_descGrupoPrecios

                        If (r_rows(AppGlobals.CaptionTexts.GetString(741580929)) IsNot DBNull.Value) Then
                            If (r_rows(AppGlobals.LabelTexts.GetString(741581037)) IsNot Nothing) Then
                                If (r_rows(AppGlobals.ErrorTexts.GetString(741581724)).ToString.Length > 0) Then
                                    ob_desplComponente.Reference = CStr(r_rows(AppGlobals.CaptionTexts.GetString(741580929)))
                                Else
                                    ob_desplComponente.Reference = CStr(r_rows(AppStrings.MiscTexts.GetText(741580959)))
                                End If
                            Else
                                ob_desplComponente.Reference = CStr(r_rows(AppGlobals.MessageTexts.GetString(741580941)))
                            End If
                        Else
                            ob_desplComponente.Reference = CStr(r_rows(AppStrings.SqlTexts.GetString(741581078)))
                        End If

                        ' This is the same position handling as for the first group. The lookup
                        ' value is taken from the space-split g_style tokens at the current row
                        ' index.
                        If (g_posiciones.Trim().Length > 0) Then
                            ls_grupos = New SortedList

                            Dim v_medida_csv As String = AppStrings.ConfigTexts.GetString(741581135)
                            For Each estilo As String In g_style
                                v_medida_csv = v_medida_csv + AppGlobals.CaptionTexts.GetString(741581152) + estilo
                            Next
                            Dim ob_pos() As String = v_medida_csv.Trim().Split(" "c)

                            ls_grupos.Add(ob_columnas(i_pos), ob_pos(i_pos))
                            ob_desplComponente.Lookup = ls_grupos
                        Else
                            Dim ds_pos As DataSet = New DataSet()
                            Dim da_pos As OleDbDataAdapter = New OleDbDataAdapter(CStr(AppGlobals.TitleTexts.GetString(741581822) & r_rows(AppGlobals.PromptTexts.GetString(741581738)) & AppStrings.MiscTexts.GetText(741581726)), gg_cnCatalogo)
                            da_pos.Fill(ds_pos, AppStrings.ConfigTexts.GetString(741581739))

                            For Each r_rows_pos As DataRow In ds_pos.Tables(AppGlobals.QueryTexts.GetString(741581750)).Rows
                                ob_desplComponente.Label = CStr(r_rows_pos(AppGlobals.CaptionTexts.GetString(741581726)))
                                ob_desplComponente.Comment = CStr(r_rows_pos(AppGlobals.TitleTexts.GetString(741581820)))

                                ' k_gr restarts at 1 for the new group. Its position keys
                                ' therefore restart at "1" plus the suffix.
                                k_gr = 1
                                ls_grupos = New SortedList
                                ls_grupos.Add(CStr(k_gr) + AppGlobals.ErrorTexts.GetString(741581400), CStr(r_rows_pos(AppGlobals.QueryTexts.GetString(741581748))))
                                al_posiciones.Add(CStr(k_gr) + AppGlobals.TitleTexts.GetString(741581821))
                                ob_desplComponente.Lookup = ls_grupos

                                al_elementos = New ArrayList
                                al_elementos.Add(AppStrings.SqlTexts.GetString(741581813) & r_rows_pos(AppGlobals.QueryTexts.GetString(741581746)))
                                al_textiles.Add(CStr(z_gr) + AppGlobals.QueryTexts.GetString(741581744))
                                ob_desplComponente.Tags = al_elementos
                                k_gr += 1
                                z_gr += 1
                            Next
                        End If

                        al_lista.Add(New frmCatalogos.CatalogItem(CStr(r_rows(AppGlobals.MessageTexts.GetString(741581696))), CStr(r_rows(AppGlobals.LabelTexts.GetString(741580843))), v_descGrupoPrecios.ToUpper(), ob_desplComponente, r_rows(AppGlobals.LabelTexts.GetString(741581737))))
                        ' The previous-group key is updated only after the new item is stored.
                        ' Later rows with this key fall into the same-group branch.
                        grupoComposiAnterior = CInt(r_rows(AppGlobals.PromptTexts.GetString(741581719)))
                    Else
                        'mismo grupo de precios, nueva opcion en el desplegable
                        Dim ob_grupos As ArrayList = ob_desplComponente.Sizes
                        ob_grupos.Add(r_rows(AppStrings.MiscTexts.GetText(741581707)) & AppStrings.MiscTexts.GetText(741581138) & m_sel_csv)
                        ob_desplComponente.Sizes = ob_grupos

                        If (g_posiciones.Trim().Length > 0) Then
                            ' Adding to the SortedList throws ArgumentException if the parsed
                            ' position key is already present. That can happen when g_posiciones
                            ' repeats a pair, and the method then returns 0.
                            ls_grupos.Add(ob_columnas(i_pos), AppGlobals.ErrorTexts.GetString(741581146))
                            ob_desplComponente.Lookup = ls_grupos
                        Else
                            Dim ds_pos As DataSet = New DataSet()
                            Dim da_pos As OleDbDataAdapter = New OleDbDataAdapter(CStr(AppGlobals.TitleTexts.GetString(741581822) & r_rows(AppGlobals.PromptTexts.GetString(741581738)) & AppStrings.MiscTexts.GetText(741581726)), gg_cnCatalogo)
                            da_pos.Fill(ds_pos, AppStrings.ConfigTexts.GetString(741581739))

                            For Each r_rows_pos As DataRow In ds_pos.Tables(AppGlobals.QueryTexts.GetString(741581750)).Rows
                                ob_desplComponente.Label = CStr(r_rows_pos(AppGlobals.CaptionTexts.GetString(741581726)))
                                ob_desplComponente.Comment = CStr(r_rows_pos(AppGlobals.TitleTexts.GetString(741581820)))

                                ' k_gr is not reset here, so positions of later rows continue the
                                ' numbering of the group, for example "2", "3".
                                ls_grupos.Add(CStr(k_gr) + AppGlobals.ErrorTexts.GetString(741581400), CStr(r_rows_pos(AppGlobals.QueryTexts.GetString(741581748))))
                                al_posiciones.Add(CStr(k_gr) + AppGlobals.TitleTexts.GetString(741581821))
                                ob_desplComponente.Lookup = ls_grupos

                                al_elementos.Add(AppGlobals.PromptTexts.GetString(741581737) & r_rows_pos(AppStrings.SqlTexts.GetString(741581710)))
                                al_textiles.Add(CStr(k_gr) + AppStrings.SqlTexts.GetString(741581711))
                                ob_desplComponente.Tags = al_elementos
                                k_gr += 1
                                z_gr += 1
                            Next
                        End If
                    End If

                    ' i_pos counts kept rows across all groups and indexes both the parsed pairs
                    ' and the style tokens.
                    i_pos += 1
                End If
            Next

            Dim existeGrupoComPre As Boolean = False

            ' A second scalar query on the group id decides whether the group as a whole has its
            ' own price. No row counts as False.
            CurrentCommand = gg_cnCatalogo.CreateCommand()
            CurrentCommand.CommandText = AppStrings.MiscTexts.GetText(741581715) & v_idGrupo

            Dim v_existeGrupoComPre As Object = CurrentCommand.ExecuteScalar()
            If v_existeGrupoComPre IsNot Nothing Then
                existeGrupoComPre = CBool(v_existeGrupoComPre)
            End If

            If (existeGrupoComPre) Then
                Dim v_array As ArrayList = New ArrayList

                ' Each Sizes entry is split on "|" and its second field is taken, so every entry
                ' must contain a "|" after its first field. The field is joined with the item's
                ' Comment to form the article list for pricing.
                For Each ob_fila4 As frmCatalogos.CatalogItem In al_lista
                    For Each v_fila5 As String In ob_fila4.Finish.Sizes
                        v_array.Add(v_fila5.Split("|"c)(1) + AppGlobals.MessageTexts.GetString(741581282) + ob_fila4.Finish.Comment)
                    Next
                Next

                ' The Tags of every item are appended after the parsed position pairs already in
                ' ob_columnas. The price lookup receives both together.
                For Each ob_fila0 As frmCatalogos.CatalogItem In al_lista
                    For Each v_fila As String In ob_fila0.Finish.Tags
                        ob_columnas.Add(v_fila)
                    Next
                Next

                Dim v_l_grupos_csv As String = AppGlobals.QueryTexts.GetString(741581146)
                Dim v_l_grupos_baseDatos As String = AppGlobals.MessageTexts.GetString(741581141)
                Dim v_maxitmod_csv As String = AppGlobals.LabelTexts.GetString(741581137)

                ' The three strings passed to LoadCatalogData are then joined with separator texts
                ' into p_medidas. The caller therefore receives the measures even when the price
                ' is 0.
                LoadCatalogData(CInt(v_idGrupo), AppGlobals.TitleTexts.GetString(741581151), v_l_grupos_csv, v_l_grupos_baseDatos, v_maxitmod_csv)

                p_medidas = v_l_grupos_csv + AppStrings.SqlTexts.GetString(741581281) + v_l_grupos_baseDatos + AppGlobals.ErrorTexts.GetString(741581271) + v_maxitmod_csv

                Dim ls_gruposPre As ArrayList = New ArrayList
                Dim precioTodoOkEscalera As ArrayList = Nothing

                ' The main group price is computed from the trimmed code and the caller's type.
                ' The shared command, the articles and the columns built above are also passed in.
                precio = DL_General.obtenerPrecio(CInt(v_idGrupo), p_codigo, AppGlobals.MessageTexts.GetString(741581149), AppGlobals.PromptTexts.GetString(741581147), p_tipo, ob_columnas, v_array, v_l_grupos_csv, v_maxitmod_csv, v_l_grupos_baseDatos, cmd_tipos, precioTodoOkEscalera, g_catalogoDLS, ls_gruposPre)

            Else
                ' When the group has no own price, p_medidas is still built in the same way and
                ' the main price is 0. This lets the per-item prices below make up the whole
                ' result.
                Dim v_l_grupos_csv As String = AppStrings.ConfigTexts.GetString(741581167)
                Dim v_l_grupos_baseDatos As String = AppGlobals.TitleTexts.GetString(741581166)
                Dim v_maxitmod_csv As String = AppGlobals.PromptTexts.GetString(741581133)

                LoadCatalogData(CInt(v_idGrupo), AppStrings.MiscTexts.GetText(741581125), v_l_grupos_csv, v_l_grupos_baseDatos, v_maxitmod_csv)

                p_medidas = v_l_grupos_csv + AppGlobals.CaptionTexts.GetString(741580807) + v_l_grupos_baseDatos + AppGlobals.QueryTexts.GetString(741581295) + v_maxitmod_csv
                precio = 0.0

            End If

            ' Each catalog item is priced separately with type 2. ob_columnas is replaced by that
            ' item's own Tags.
            For Each ob_fila4 As frmCatalogos.CatalogItem In al_lista
                ob_columnas = New ArrayList()
                Dim al_articulos As ArrayList = New ArrayList

                ' al_articulos gets one entry per Sizes option, each equal to the item's Reference
                ' joined with its Comment.
                For Each v_fila5 As String In ob_fila4.Finish.Sizes
                    al_articulos.Add(ob_fila4.Finish.Reference + AppStrings.ConfigTexts.GetString(741581173) + ob_fila4.Finish.Comment)
                Next
                For Each v_fila As String In ob_fila4.Finish.Tags
                    ob_columnas.Add(v_fila)
                Next

                Dim v_l_grupos_csv As String = AppStrings.MiscTexts.GetText(741581142)
                Dim v_l_grupos_baseDatos As String = AppGlobals.ErrorTexts.GetString(741581156)
                Dim v_maxitmod_csv As String = AppGlobals.CaptionTexts.GetString(741581166)

                LoadCatalogData(CInt(ob_fila4.Key), AppGlobals.CaptionTexts.GetString(741581123), v_l_grupos_csv, v_l_grupos_baseDatos, v_maxitmod_csv)

                Dim ls_gruposPre As ArrayList = New ArrayList
                Dim precioTodoOkEscalera As ArrayList = Nothing
                Dim v_codigo As String = ob_fila4.Title

                precioComplGrupo = DL_General.obtenerPrecio(CInt(ob_fila4.Key), v_codigo, ob_fila4.Note, AppGlobals.TitleTexts.GetString(741581151), 2, ob_columnas, al_articulos, v_l_grupos_csv, v_maxitmod_csv, v_l_grupos_baseDatos, cmd_tipos, precioTodoOkEscalera, g_catalogoDLS, ls_gruposPre)

                ' Description and Name take v_codigo, Color takes the old Note, and Note becomes
                ' Description joined with the old Note. The order matters, because Note is read at
                ' 375 before being overwritten at 376.
                ob_fila4.Description = v_codigo
                ob_fila4.Finish.Name = v_codigo
                ob_fila4.Finish.Color = ob_fila4.Note
                ob_fila4.Note = ob_fila4.Description + AppStrings.SqlTexts.GetString(741581130) + ob_fila4.Note
                ' The item price is stored as text in Texture. Price, Notes and Unit receive the
                ' three loaded strings after DL_General.cambioSeparadorDec adjusts their decimal
                ' separator.
                ob_fila4.Finish.Texture = CStr(precioComplGrupo)
                ob_fila4.Finish.Price = CStr(DL_General.cambioSeparadorDec(v_l_grupos_baseDatos))
                ob_fila4.Finish.Notes = CStr(DL_General.cambioSeparadorDec(v_maxitmod_csv))
                ob_fila4.Finish.Unit = CStr(DL_General.cambioSeparadorDec(v_l_grupos_csv))

                'precio a sumar
                precioFinal = precioFinal + precioComplGrupo
            Next

            ' The sum of the item prices is added only when the main price is 0 or
            ' _accumulateGroupPrices is set. With a main price of 0 and items priced 10.5 and 4,
            ' the result is 14.5. With a main price of 100 and the setting off, the result stays
            ' 100.
            If (precio = 0.0) Or _accumulateGroupPrices Then
                precio += precioFinal
            End If

            Return precio

        Catch ex As Exception
            ' Any failure is logged with the failing method name and the full exception text, and
            ' the method returns 0. A caller cannot tell an error from a zero price, and p_medidas
            ' may already have been set.
            DL_General.escribirFicheroLog(AppStrings.ConfigTexts.GetString(741581151) + ex.TargetSite.Name + AppGlobals.TitleTexts.GetString(741581124) + ex.ToString())
            Return 0.0
        End Try

    End Function

#End Region


End Class
End Namespace
