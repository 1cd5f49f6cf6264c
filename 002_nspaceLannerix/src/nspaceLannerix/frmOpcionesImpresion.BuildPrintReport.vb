Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports nspaceLannerix.AppGlobals
Imports nspaceLannerix.AppGlobals.AppData
Imports nspaceLannerix.AppStrings
Imports DataLayer.DL_General

Namespace nspaceLannerix
    Partial Public Class frmOpcionesImpresion
        Inherits Form

        ''' <summary>
        ''' Runs the whole pipeline inside one Try block, so step order matters: the working table
        ''' must be complete before it is copied into Ds_Datos, Ds_Datos must hold every table
        ''' before SetDataSource, and the parameters must be collected before they are handed to the
        ''' viewer. The only early exit is when the header table has no rows. Any other failure,
        ''' such as an absent table name, a failed query or a bad cast, jumps to the Catch, which
        ''' logs it and shows nothing.
        ''' </summary>
        Private Sub BuildPrintReport()

            ' Defaults for texts and flags used below. Several are overwritten per detail row, so
            ' these initial values matter only when no row reaches the code that changes them.
            Dim str_importe_dto As String = MessageTexts.GetText(741581141)
            Dim str_dto As String = LabelTexts.GetText(741581126)
            Dim str_texto_acabado As String = CaptionTexts.GetText(741581123)
            ' str_texto_nota and str_idacabados start from the same text. Both are overwritten per
            ' row before being read into row values.
            Dim str_texto_nota As String = ConfigTexts.GetText(741581135)
            Dim str_idacabados As String = ConfigTexts.GetText(741581135)
            Dim str_idelemento As String = ErrorTexts.GetText(741581146)
            Dim str_iddescripcion As String = CaptionTexts.GetText(741581123)
            ' Starts True and is cleared once the unit amount changes away from a positive
            ' previous value in either detail loop. The final value is sent to the report as a
            ' parameter.
            Dim btn_imp_sup_transporte As Boolean = True
            ' Last unit amount seen while scanning detail rows in both loops, compared against
            ' each row to detect a change. It starts at 0, so the first amount seen never clears
            ' the flag above.
            Dim importe_unitario_Carac_sigcarac_tr As Double = 0
            ' Becomes True in the first loop whenever TwelfthCheckBox is checked for a row that
            ' passes the earlier column checks. It never goes back to False.
            Dim b_mostrar_cantidades As Boolean = False
            ' Keeps this text when the offer table yields no usable id. The later parameter then
            ' falls back to another fixed text if the value is blank after trimming.
            Dim str_idoferta As String = PromptTexts.GetText(741581147)
            ' Replaced by recuperarAcabadosResumen before it is sent as a parameter, so this
            ' initial value is never read.
            Dim str_acabados_resumen As String = SqlTexts.GetText(741581131)
            ' Set only in the delivery step, from a scalar count query. It chooses which pair of
            ' translated texts the delivery parameters receive.
            Dim b_existen_entregas As Boolean = False
            ' Stays True unless the discount amount is taken from the stored data rather than
            ' computed from gg_dto. In that case the report receives False.
            Dim b_mostrar_dto As Boolean = True
            ' Command object reused for whichever scalar count query the delivery step runs.
            Dim cp As OleDbCommand

            Try
                ' Opens the shared connection only if it is closed. This method never closes it,
                ' so it stays open for later callers.
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

                'añadido para crystal report
                Dim reporte As New listadoOfertaAceptada
                Dim subreport_1 As ReportDocument = reporte.OpenSubreport(QueryTexts.GetText(741582316))
                'fin añadido para crystal report

                Dim Ds_Datos As New DataSet 'creamos el dataset
                ' gg_ad is a shared adapter that is replaced before every query in this method,
                ' and each Fill uses the adapter just assigned. The document id is appended
                ' directly to the query text.
                gg_ad = New OleDbDataAdapter(TitleTexts.GetText(741581488) & _documentId, gg_cnLanneRix)
                gg_ad.Fill(Ds_Datos, ConfigTexts.GetText(741582146)) ' llenamos el dataset
                ' The row count decides whether there is anything to print. If Ds_Datos has no
                ' table with this name, the indexer yields Nothing, .Rows throws, and the Catch
                ' logs the error.
                If Ds_Datos.Tables(QueryTexts.GetText(741581574)).Rows.Count = 0 Then

                    ' Tells the user nothing can be printed and leaves before the report object is
                    ' used any further. Progress stays at its previous value.
                    Msg(SqlTexts.GetText(741582204), ErrorTexts.GetText(741581142), botones.OKOnly, _
                        iconos.Informacion, tipoMsg.msgGeneral, PromptTexts.GetText(741581147), 0, True)
                    ' Exit Sub inside the Try skips the Catch. The DataSet and report object
                    ' created so far are simply abandoned.
                    Exit Sub

                End If

                ' Progress values rise in fixed steps (10, 20, 30, 35, 40, 40, 50, 60, 70, 80,
                ' 100) at chosen points, not in proportion to the work done.
                PrintWorker.ReportProgress(10)

                Dim ds_presupuesto_detalle As New DataSet 'creamos el dataset
                ' Detail rows for the same document are loaded into their own DataSet, so they can
                ' be edited and filtered before being copied into the report data.
                gg_ad = New OleDbDataAdapter(LabelTexts.GetText(741582134) & _documentId & QueryTexts.GetText(741581305), gg_cnLanneRix)
                ' The loops below look up tables in ds_presupuesto_detalle by name, so the names
                ' they use must match the tables this Fill creates.
                gg_ad.Fill(ds_presupuesto_detalle, ConfigTexts.GetText(741582161))

                ' Holds keys whose rows have already been renumbered, so each group is renumbered
                ' once even when several of its rows appear in the loop.
                Dim arr_referencias As New ArrayList()

                ' Renumbers the rows of each group. A row with a nonempty value starts a group if
                ' its key is new, and every row matched by that group's filter gets a consecutive
                ' index after the starting row's own index.
                For Each dr_presup As DataRow In ds_presupuesto_detalle.Tables(QueryTexts.GetText(741582291)).Rows
                    If dr_presup(SqlTexts.GetText(741580839)).ToString.Trim.Length > 0 Then

                        ' Keys are compared after trimming, so values that differ only in
                        ' surrounding spaces count as one group.
                        If Not arr_referencias.Contains(dr_presup(ErrorTexts.GetText(741581269)).ToString.Trim) Then

                            ' The starting index comes from the group's first row. CInt throws on
                            ' DBNull or non-numeric text, which ends the whole build through the
                            ' Catch.
                            Dim indice As Integer = CInt(dr_presup(QueryTexts.GetText(741581141)))

                            Dim dr_refs As DataRow()
                            ' The filter is a prefix followed by the row value, with no quoting
                            ' added here. The same column is used as the sort, so matches are
                            ' renumbered in that column's order.
                            dr_refs = ds_presupuesto_detalle.Tables(LabelTexts.GetText(741582160)) _
                                .Select(LabelTexts.GetText(741582133) & dr_presup(MiscTexts.GetString(741581160)), MiscTexts.GetString(741581160))

                            For Each dr_referencia As DataRow In dr_refs
                                ' Example: a starting index of 3 with three matching rows gives
                                ' those rows 4, 5 and 6, in the Select's sort order.
                                indice = indice + 1
                                ' AcceptChanges ends the edit opened by BeginEdit and commits the
                                ' new value, so the row is left neither in an open edit nor marked
                                ' as modified.
                                dr_referencia.BeginEdit()
                                dr_referencia(ConfigTexts.GetText(741581154)) = indice
                                dr_referencia.AcceptChanges()
                            Next
                            ' Records the group key after renumbering. Later rows are compared
                            ' against this value with Contains, so it must equal the value read at
                            ' the Contains check for a group to be skipped.
                            arr_referencias.Add(dr_presup(ConfigTexts.GetText(741581248)).ToString.Trim())
                        End If
                    End If
                Next

                ' Adds an extra column to the detail table, with its type resolved at run time
                ' from a type name by Type.GetType. It exists before either loop reads a row.
                ds_presupuesto_detalle.Tables(MiscTexts.GetString(741581474)).Columns.Add(New DataColumn(PromptTexts.GetText(741582146), Type.GetType(MiscTexts.GetString(741581702))))

                ' Working table that receives both the heading rows and every imported detail row.
                ' It is later copied, sorted, into a clone that is added to Ds_Datos under this
                ' table name.
                Dim dt_presup_detalle_modif As New DataTable(MiscTexts.GetString(741581155))

                PrintWorker.ReportProgress(20)

                ' The 34 columns declared here form the schema the report sees. ImportRow copies
                ' values by column name, so a detail column reaches the report only if a column
                ' with the same name is declared here. Types come from names resolved by
                ' Type.GetType.
                dt_presup_detalle_modif.Columns.Add(New DataColumn(SqlTexts.GetText(741581154), Type.GetType(ErrorTexts.GetText(741581169))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(CaptionTexts.GetText(741581154), Type.GetType(QueryTexts.GetText(741581154))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MessageTexts.GetText(741581162), Type.GetType(ConfigTexts.GetText(741581177))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(TitleTexts.GetText(741581088), Type.GetType(LabelTexts.GetText(741581170))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MiscTexts.GetString(741581153), Type.GetType(PromptTexts.GetText(741581155))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(SqlTexts.GetText(741581077), Type.GetType(ErrorTexts.GetText(741581068))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(CaptionTexts.GetText(741581169), Type.GetType(QueryTexts.GetText(741581154))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MessageTexts.GetText(741581153), Type.GetType(ConfigTexts.GetText(741581177))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(TitleTexts.GetText(741581178), Type.GetType(LabelTexts.GetText(741581170))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MiscTexts.GetString(741581279), Type.GetType(PromptTexts.GetText(741581155))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(SqlTexts.GetText(741581175), Type.GetType(ErrorTexts.GetText(741581068))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(CaptionTexts.GetText(741581291), Type.GetType(QueryTexts.GetText(741581154))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MessageTexts.GetText(741581179), Type.GetType(ConfigTexts.GetText(741581177))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(TitleTexts.GetText(741581266), Type.GetType(LabelTexts.GetText(741581170))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MiscTexts.GetString(741581288), Type.GetType(PromptTexts.GetText(741581180))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(SqlTexts.GetText(741581403), Type.GetType(ErrorTexts.GetText(741581169))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(CaptionTexts.GetText(741581259), Type.GetType(QueryTexts.GetText(741581152))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MessageTexts.GetText(741581209), Type.GetType(ConfigTexts.GetText(741581170))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(TitleTexts.GetText(741581717), Type.GetType(LabelTexts.GetText(741581173))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MiscTexts.GetString(741581191), Type.GetType(PromptTexts.GetText(741581180))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(SqlTexts.GetText(741581141), Type.GetType(ErrorTexts.GetText(741581068))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(CaptionTexts.GetText(741581156), Type.GetType(QueryTexts.GetText(741581152))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MessageTexts.GetText(741581268), Type.GetType(ConfigTexts.GetText(741581080))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(TitleTexts.GetText(741581071), Type.GetType(LabelTexts.GetText(741581170))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MiscTexts.GetString(741581080), Type.GetType(PromptTexts.GetText(741581155))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(SqlTexts.GetText(741581073), Type.GetType(ErrorTexts.GetText(741581068))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(CaptionTexts.GetText(741581272), Type.GetType(QueryTexts.GetText(741581154))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MessageTexts.GetText(741581087), Type.GetType(ConfigTexts.GetText(741581177))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(TitleTexts.GetText(741581102), Type.GetType(LabelTexts.GetText(741581170))))
                ' The only column typed directly. It receives decompressed image bytes, both for
                ' heading rows and for imported detail rows.
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MiscTexts.GetString(741581098), GetType(Byte())))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(SqlTexts.GetText(741581091), Type.GetType(ErrorTexts.GetText(741581068))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(CaptionTexts.GetText(741582176), Type.GetType(QueryTexts.GetText(741581154))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(MessageTexts.GetText(741580871), Type.GetType(ConfigTexts.GetText(741581170))))
                dt_presup_detalle_modif.Columns.Add(New DataColumn(TitleTexts.GetText(741581119), Type.GetType(LabelTexts.GetText(741581170))))

                PrintWorker.ReportProgress(30)

                ' First set of detail rows, selected by a filter expression. The second loop later
                ' handles another filtered set from the same detail DataSet.
                Dim dr_datos_presup_detalle() As DataRow = ds_presupuesto_detalle.Tables(LabelTexts.GetText(741582160)).Select(LabelTexts.GetText(741582287))
                ' Accumulates the composed text for one row and is reset to a fixed text after
                ' each import.
                Dim str_Cod_arti_compo As String = PromptTexts.GetText(741581147)
                Dim str_compo_acabados As String
                ' Chooses the separator placed between successive finishes parts in the second
                ' loop. The first loop does not use it.
                If FinishesPositionCheck.Checked Then
                    str_compo_acabados = PromptTexts.GetText(741582285)
                Else
                    str_compo_acabados = CaptionTexts.GetText(741582202)
                End If

                PrintWorker.ReportProgress(35)

                ' Keys that already have a heading row. The list is shared by both loops, so a key
                ' that got a heading in the first loop does not get a second one in the second.
                Dim list_descripciones As New ArrayList()
                For Each dr_datos_det_presupuesto As DataRow In dr_datos_presup_detalle

                    ' Per-row resets, so a row that skips the element, notes or finishes blocks
                    ' below does not inherit the previous row's text in its composed value.
                    str_idacabados = ErrorTexts.GetText(741581146)
                    str_idelemento = LabelTexts.GetText(741581126)
                    str_iddescripcion = MiscTexts.GetString(741581125)
                    ' A heading row is created only for a row with a nonempty value whose key is
                    ' not yet in list_descripciones.
                    If dr_datos_det_presupuesto(QueryTexts.GetText(741581078)).ToString.Trim.Length > 0 Then
                        If Not list_descripciones.Contains(dr_datos_det_presupuesto(LabelTexts.GetText(741581656)).ToString.Trim) Then

                            ' Keeps this initial value unless a catalog file name below splits
                            ' into exactly three parts. The comparison before the catalog lookup
                            ' then decides whether any catalog query runs.
                            Dim BD_Cat As String = LabelTexts.GetText(741581126)
                            Dim dr_nw_datos_det_presupuesto As DataRow
                            ' The heading row copies three trimmed text columns from the detail
                            ' row. Its numeric columns are set to fixed values, zeros and a single
                            ' 1, instead of being copied.
                            dr_nw_datos_det_presupuesto = dt_presup_detalle_modif.NewRow()
                            dr_nw_datos_det_presupuesto(ConfigTexts.GetText(741581210)) = dr_datos_det_presupuesto(TitleTexts.GetText(741581154)).ToString.Trim
                            dr_nw_datos_det_presupuesto(PromptTexts.GetText(741581064)) = dr_datos_det_presupuesto(SqlTexts.GetText(741581267)).ToString.Trim
                            dr_nw_datos_det_presupuesto(QueryTexts.GetText(741581083)) = dr_datos_det_presupuesto(MessageTexts.GetText(741581174)).ToString.Trim
                            dr_nw_datos_det_presupuesto(LabelTexts.GetText(741581287)) = 0
                            dr_nw_datos_det_presupuesto(ConfigTexts.GetText(741581089)) = 0
                            dr_nw_datos_det_presupuesto(QueryTexts.GetText(741581165)) = 1
                            dr_nw_datos_det_presupuesto(ErrorTexts.GetText(741581260)) = 0
                            dr_nw_datos_det_presupuesto(PromptTexts.GetText(741580874)) = 0
                            dr_nw_datos_det_presupuesto(LabelTexts.GetText(741580891)) = 0
                            dr_nw_datos_det_presupuesto(ConfigTexts.GetText(741581258)) = 0
                            dr_nw_datos_det_presupuesto(QueryTexts.GetText(741581091)) = 0
                            dr_nw_datos_det_presupuesto(ErrorTexts.GetText(741581117)) = SqlTexts.GetText(741581131)
                            ' Compute evaluates an aggregate over the detail rows that match a
                            ' filter built from this row's value. If no row matches, Compute
                            ' returns DBNull and Convert.ToInt16 throws. A result above 32767
                            ' overflows Int16. Either case ends the build through the Catch.
                            Dim i_idx_maximo As Integer = Convert.ToInt16(ds_presupuesto_detalle.Tables(QueryTexts.GetText(741582291)) _
                                .Compute(QueryTexts.GetText(741582304), CaptionTexts.GetText(741582203) & dr_datos_det_presupuesto(ConfigTexts.GetText(741581242)).ToString() & MessageTexts.GetText(741581127)))
                            ' The heading row gets one less than the computed value; for example,
                            ' 7 becomes 6.
                            dr_nw_datos_det_presupuesto(PromptTexts.GetText(741581309)) = i_idx_maximo - 1

                            ' Cuts the text at the first gg_separador_compo; for example, "ABC"
                            ' followed by the separator and "X" gives "ABC". The position comes
                            ' from the value read in the IndexOf call. If the separator is absent
                            ' there, IndexOf returns -1, Substring throws, and the build ends
                            ' through the Catch.
                            Dim str_descripcion As String = dr_datos_det_presupuesto(MessageTexts.GetText(741580893)).ToString.Substring(0, dr_datos_det_presupuesto(CaptionTexts.GetText(741580869)).ToString.IndexOf(gg_separador_compo))
                            dr_nw_datos_det_presupuesto(TitleTexts.GetText(741581192)) = str_descripcion

                            'creamos un objeto tipo directoryInfo para tener acceso a los archivos del catálogo
                            Dim dir_directorio_imágenes_Catalogo As New IO.DirectoryInfo(gg_rutaCatalogosLanneRix)

                            Dim str_idcatalogo As String
                            str_idcatalogo = dr_datos_det_presupuesto(CaptionTexts.GetText(741581693)).ToString.Trim

                            ' Lists catalog files whose names match the lowercased catalog id
                            ' followed by a pattern text. GetFiles throws if the catalog folder
                            ' does not exist.
                            Dim Lista_De_Ficheros_Catalogo() As IO.FileInfo = dir_directorio_imágenes_Catalogo.GetFiles(str_idcatalogo.ToLower & PromptTexts.GetText(741581275))
                            Dim partes_nombre_fichero() As String
                            partes_nombre_fichero = Nothing

                            ' Each file name is split on underscores, and only names with exactly
                            ' three parts rebuild BD_Cat. When several files qualify, the last one
                            ' enumerated wins. For example, "a_b_c" splits into "a", "b" and "c",
                            ' which are trimmed and joined with two fixed texts.
                            For Each chequeo_de_foto_de_catalogo As IO.FileInfo In Lista_De_Ficheros_Catalogo 'recorremos los imagenes una a una obteniendo su nombre y su ruta
                                Dim str_cadena As String = chequeo_de_foto_de_catalogo.Name
                                Dim caracteres(0) As Char
                                caracteres(0) = "_"c
                                partes_nombre_fichero = str_cadena.Split(caracteres)
                                If partes_nombre_fichero.Length = 3 Then
                                    BD_Cat = partes_nombre_fichero(0).Trim & QueryTexts.GetText(741581261) & partes_nombre_fichero(1).Trim & PromptTexts.GetText(741581105) & partes_nombre_fichero(2).Trim
                                End If
                            Next
                            ' The catalog lookup runs only when BD_Cat differs from the compared
                            ' text. Otherwise one column of the heading row is set to Nothing and
                            ' no catalog connection is opened.
                            If BD_Cat <> CaptionTexts.GetText(741581123) Then
                                ' Replaces the shared global gg_cnCatalogo with a connection for
                                ' this catalog. The previous value is overwritten without being
                                ' closed here.
                                gg_cnCatalogo = Conexion(BD_Cat, False)
                                ' The description is passed as a command parameter rather than
                                ' spliced into the query text; CrearComandoDescripcion builds the
                                ' command.
                                Dim cmd_descripcion As OleDbCommand = CrearComandoDescripcion(CaptionTexts.GetText(741582192), str_descripcion, ConfigTexts.GetText(741582283), gg_cnCatalogo)

                                ' ExecuteScalar returns Nothing when there is no row, which gives
                                ' a Nothing description. A DBNull result cannot be converted to
                                ' String and would throw.
                                Dim str_desc_acortada As String = cmd_descripcion.ExecuteScalar
                                dr_nw_datos_det_presupuesto(QueryTexts.GetText(741581153)) = str_desc_acortada

                                ' Whenever the catalog lookup runs, this heading column receives a
                                ' fixed text.
                                dr_nw_datos_det_presupuesto(LabelTexts.GetText(741582138)) = TitleTexts.GetText(741581151)

                                Dim bytes_imgcatalogo As Byte()
                                ' The stored image is fetched and passed through descomprimir. The
                                ' column is set only when that returns bytes; otherwise it keeps
                                ' its default.
                                bytes_imgcatalogo = getImagenElementoGrupo(BD_Cat, str_descripcion, 0)
                                bytes_imgcatalogo = descomprimir(bytes_imgcatalogo)
                                If Not bytes_imgcatalogo Is Nothing Then
                                    dr_nw_datos_det_presupuesto(MiscTexts.GetString(741581098)) = bytes_imgcatalogo
                                End If
                            Else
                                ' With no catalog name, the catalog queries and image lookup are
                                ' skipped entirely and the row is added with this column set to
                                ' Nothing.
                                dr_nw_datos_det_presupuesto(MessageTexts.GetText(741581073)) = Nothing
                            End If
                            ' The heading is added before the detail row itself is imported below.
                            ' The key is then recorded so neither loop creates another heading for
                            ' it.
                            dt_presup_detalle_modif.Rows.Add(dr_nw_datos_det_presupuesto)
                            list_descripciones.Add(dr_datos_det_presupuesto(CaptionTexts.GetText(741580869)).ToString.Trim())
                        End If
                    End If

                    ' Late-bound check: CallByName reads a property, named by a text looked up at
                    ' run time, from the column value, then a property of that result. The block
                    ' continues only when the result exceeds 1.
                    If dr_datos_det_presupuesto(SqlTexts.GetText(741581177)) IsNot DBNull.Value Then
                        If CallByName(CallByName(dr_datos_det_presupuesto(CaptionTexts.GetText(741581178)), PromptTexts.GetText(741581011), CallType.Get), PromptTexts.GetText(741581008), CallType.Get) > 1 Then
                            ' For rows whose column equals the compared text, a value starting
                            ' with gg_refLineaTexto plus a suffix has that part replaced. A value
                            ' that equals gg_refLineaTexto after upper-casing and trimming is
                            ' replaced outright.
                            If dr_datos_det_presupuesto(LabelTexts.GetText(741581110)) = LabelTexts.GetText(741581303) Then

                                If CStr(dr_datos_det_presupuesto(ConfigTexts.GetText(741581175))).StartsWith(gg_refLineaTexto & ConfigTexts.GetText(741581173)) Then
                                    ' Replace acts on every occurrence of its search text, not
                                    ' only on the leading one tested by StartsWith.
                                    dr_datos_det_presupuesto(MiscTexts.GetString(741581153)) = CStr(dr_datos_det_presupuesto(ErrorTexts.GetText(741581036))).Replace(gg_refLineaTexto & ErrorTexts.GetText(741581271), ErrorTexts.GetText(741581146))
                                ElseIf CStr(dr_datos_det_presupuesto(MessageTexts.GetText(741581248))).ToUpper.Trim = gg_refLineaTexto Then
                                    dr_datos_det_presupuesto(ErrorTexts.GetText(741581036)) = SqlTexts.GetText(741581131)
                                End If
                            End If

                            ' For rows with a nonempty key, one column is rebuilt as a fixed
                            ' prefix followed by another column's value, and a second column
                            ' receives a fixed text.
                            If dr_datos_det_presupuesto(CaptionTexts.GetText(741580869)).ToString.Trim.Length > 0 Then
                                dr_datos_det_presupuesto(CaptionTexts.GetText(741581178)) = QueryTexts.GetText(741582325) & CStr(dr_datos_det_presupuesto(MessageTexts.GetText(741581248)))
                                dr_datos_det_presupuesto(LabelTexts.GetText(741580881)) = TitleTexts.GetText(741581151)
                            End If
                        End If
                    End If

                    ' Art_str collects the text written back at the end of this block. It starts
                    ' from a fixed text and is replaced only when the column checks below pass.
                    Dim Art_str As String = TitleTexts.GetText(741581151)
                    If dr_datos_det_presupuesto(ErrorTexts.GetText(741581102)) IsNot DBNull.Value Then
                        ' Chooses the base text. With ShowOriginalSummaryCheck checked, it reads
                        ' one column and falls back to another when the checked column is DBNull;
                        ' otherwise it reads a third column.
                        If CallByName(CallByName(dr_datos_det_presupuesto(QueryTexts.GetText(741581153)), MiscTexts.GetString(741581645), CallType.Get), MiscTexts.GetString(741581642), CallType.Get) > 0 Then
                            If ShowOriginalSummaryCheck.Checked Then
                                If dr_datos_det_presupuesto(ConfigTexts.GetText(741581391)) IsNot DBNull.Value Then
                                    Art_str = CStr(dr_datos_det_presupuesto(MiscTexts.GetString(741581082)))
                                Else
                                    Art_str = CStr(dr_datos_det_presupuesto(ConfigTexts.GetText(741581268)))
                                End If
                            Else
                                Art_str = CStr(dr_datos_det_presupuesto(SqlTexts.GetText(741581077)))
                            End If

                            ' TwelfthCheckBox appends a value wrapped in two fixed texts and sets
                            ' b_mostrar_cantidades, which later becomes a report parameter.
                            If TwelfthCheckBox.Checked Then
                                ' Set before the inner checks, so it becomes True even if this row
                                ' has nothing to append.
                                b_mostrar_cantidades = True
                                If dr_datos_det_presupuesto(MiscTexts.GetString(741581173)) IsNot DBNull.Value Then
                                    If CallByName(CallByName(dr_datos_det_presupuesto(SqlTexts.GetText(741581228)), LabelTexts.GetText(741581273), CallType.Get), LabelTexts.GetText(741581270), CallType.Get) > 0 Then
                                        Art_str &= TitleTexts.GetText(741582163) & CallByName(dr_datos_det_presupuesto(PromptTexts.GetText(741581276)), MessageTexts.GetText(741581084), CallType.Get) & MiscTexts.GetString(741582103)
                                    End If
                                End If
                            End If

                            ' ThirteenthCheckBox appends another value after a separator text.
                            ' Because it runs after TwelfthCheckBox here, its text comes second.
                            If ThirteenthCheckBox.Checked Then
                                If dr_datos_det_presupuesto(MiscTexts.GetString(741581170)) IsNot DBNull.Value Then
                                    If CallByName(CallByName(dr_datos_det_presupuesto(QueryTexts.GetText(741581081)), MiscTexts.GetString(741581645), CallType.Get), MiscTexts.GetString(741581642), CallType.Get) > 0 Then
                                        Art_str &= PromptTexts.GetText(741581131) & CallByName(dr_datos_det_presupuesto(SqlTexts.GetText(741581169)), LabelTexts.GetText(741581273), CallType.Get)
                                    End If
                                End If
                            End If

                            ' When ShowCutsCheck is unchecked, two independent ElseIf chains each
                            ' apply at most one Replace: the first Contains test that succeeds
                            ' picks the replacement and skips the rest of that chain. Test text
                            ' and search text come from separate lookups; if the search text is
                            ' absent, Replace leaves Art_str unchanged.
                            If ShowCutsCheck.CheckState = CheckState.Unchecked Then
                                If Art_str.Contains(TitleTexts.GetText(741582175)) Then
                                    Art_str = Art_str.Replace(SqlTexts.GetText(741582087), ErrorTexts.GetText(741581146))
                                ElseIf Art_str.Contains(MessageTexts.GetText(741582196)) Then
                                    Art_str = Art_str.Replace(MiscTexts.GetString(741582099), PromptTexts.GetText(741581147))
                                ElseIf Art_str.Contains(ConfigTexts.GetText(741582282)) Then
                                    Art_str = Art_str.Replace(PromptTexts.GetText(741582275), MiscTexts.GetString(741581125))
                                ElseIf Art_str.Contains(MessageTexts.GetText(741582197)) Then
                                    Art_str = Art_str.Replace(MiscTexts.GetString(741582087), PromptTexts.GetText(741581147))
                                ElseIf Art_str.Contains(ConfigTexts.GetText(741582280)) Then
                                    Art_str = Art_str.Replace(PromptTexts.GetText(741582272), MiscTexts.GetString(741581125))
                                End If

                                ' This chain runs independently of the one above, so one Replace
                                ' from each chain can apply to the same text.
                                If Art_str.Contains(CaptionTexts.GetText(741582193)) Then
                                    Art_str = Art_str.Replace(TitleTexts.GetText(741582183), LabelTexts.GetText(741581126))
                                ElseIf Art_str.Contains(SqlTexts.GetText(741582195)) Then
                                    Art_str = Art_str.Replace(MessageTexts.GetText(741582084), ConfigTexts.GetText(741581135))
                                ElseIf Art_str.Contains(MiscTexts.GetString(741582104)) Then
                                    Art_str = Art_str.Replace(CaptionTexts.GetText(741582109), QueryTexts.GetText(741581135))
                                ElseIf Art_str.Contains(TitleTexts.GetText(741582166)) Then
                                    Art_str = Art_str.Replace(SqlTexts.GetText(741582083), ErrorTexts.GetText(741581146))
                                ElseIf Art_str.Contains(MessageTexts.GetText(741582082)) Then
                                    Art_str = Art_str.Replace(LabelTexts.GetText(741582129), TitleTexts.GetText(741581151))
                                End If
                            ElseIf BoldTextCheck.Checked Then
                                ' Reached when ShowCutsCheck is checked or indeterminate and
                                ' BoldTextCheck is checked, which selects a second pair of chains.
                                ' With ShowCutsCheck unchecked, BoldTextCheck is never consulted.
                                ' With both options off, the text is left as built.
                                If Art_str.Contains(LabelTexts.GetText(741582279)) Then
                                    Art_str = Art_str.Replace(ErrorTexts.GetText(741582221), SqlTexts.GetText(741582111))
                                ElseIf Art_str.Contains(ConfigTexts.GetText(741582276)) Then
                                    Art_str = Art_str.Replace(PromptTexts.GetText(741582273), MiscTexts.GetString(741582116))
                                ElseIf Art_str.Contains(MessageTexts.GetText(741582094)) Then
                                    Art_str = Art_str.Replace(MiscTexts.GetString(741582124), PromptTexts.GetText(741582292))
                                ElseIf Art_str.Contains(ConfigTexts.GetText(741582272)) Then
                                    Art_str = Art_str.Replace(PromptTexts.GetText(741582303), MiscTexts.GetString(741582114))
                                ElseIf Art_str.Contains(MessageTexts.GetText(741582093)) Then
                                    Art_str = Art_str.Replace(MiscTexts.GetString(741582123), PromptTexts.GetText(741582293))
                                End If

                                ' Second bold chain, again independent of the first, applying at
                                ' most one Replace.
                                If Art_str.Contains(QueryTexts.GetText(741582321)) Then
                                    Art_str = Art_str.Replace(LabelTexts.GetText(741582294), TitleTexts.GetText(741582177))
                                ElseIf Art_str.Contains(ErrorTexts.GetText(741582327)) Then
                                    Art_str = Art_str.Replace(ConfigTexts.GetText(741582294), MessageTexts.GetText(741582111))
                                ElseIf Art_str.Contains(SqlTexts.GetText(741582089)) Then
                                    Art_str = Art_str.Replace(MessageTexts.GetText(741582192), ConfigTexts.GetText(741582291))
                                ElseIf Art_str.Contains(ErrorTexts.GetText(741582323)) Then
                                    Art_str = Art_str.Replace(ConfigTexts.GetText(741582288), MessageTexts.GetText(741582106))
                                ElseIf Art_str.Contains(SqlTexts.GetText(741582095)) Then
                                    Art_str = Art_str.Replace(MessageTexts.GetText(741582082), ConfigTexts.GetText(741582318))
                                End If
                            End If

                            ' Writes the final text back trimmed, which removes leading or
                            ' trailing spaces left by empty appended parts.
                            dr_datos_det_presupuesto(PromptTexts.GetText(741581104)) = Art_str.Trim()
                        End If
                    End If

                    ' Tracks changes in the unit amount across rows. For a numeric zero, another
                    ' column is compared with the last amount, stored as the new last amount, and
                    ' a column is then cleared to DBNull. A nonzero numeric value is compared and
                    ' stored directly. A non-numeric value is cleared to DBNull.
                    If dr_datos_det_presupuesto(CaptionTexts.GetText(741581058)) IsNot DBNull.Value Then
                        If dr_datos_det_presupuesto(MessageTexts.GetText(741581083)) IsNot Nothing Then
                            If CStr(dr_datos_det_presupuesto(LabelTexts.GetText(741581083))).Trim.Length >= 1 Then
                                ' IsNumeric also accepts numbers stored as text. Values it rejects
                                ' are cleared to DBNull in the else branch.
                                If IsNumeric(dr_datos_det_presupuesto(MessageTexts.GetText(741581083))) Then
                                    If dr_datos_det_presupuesto(LabelTexts.GetText(741581083)) = 0 Then
                                        If dr_datos_det_presupuesto(QueryTexts.GetText(741581063)) <> importe_unitario_Carac_sigcarac_tr Then
                                            ' The flag is cleared only when the amount changes
                                            ' away from a positive previous one. Example: starting
                                            ' from 0, amounts 5, 5, 8 give: at the first 5 the
                                            ' previous is 0, so the flag stays True and 5 is
                                            ' stored; the second 5 matches; at 8 the previous 5 is
                                            ' positive, so the flag becomes False.
                                            If importe_unitario_Carac_sigcarac_tr > 0 Then
                                                btn_imp_sup_transporte = False
                                            End If
                                            importe_unitario_Carac_sigcarac_tr = CDbl(dr_datos_det_presupuesto(SqlTexts.GetText(741581102)))
                                        End If
                                        ' After the zero-valued row's amount is recorded, this
                                        ' column is cleared to DBNull on this row only.
                                        dr_datos_det_presupuesto(ConfigTexts.GetText(741581057)) = DBNull.Value
                                    ElseIf dr_datos_det_presupuesto(MiscTexts.GetString(741581077)) <> importe_unitario_Carac_sigcarac_tr Then
                                        If importe_unitario_Carac_sigcarac_tr > 0 Then
                                            btn_imp_sup_transporte = False
                                        End If
                                        importe_unitario_Carac_sigcarac_tr = CDbl(dr_datos_det_presupuesto(LabelTexts.GetText(741581083)))
                                    End If
                                Else
                                    dr_datos_det_presupuesto(CaptionTexts.GetText(741581058)) = DBNull.Value
                                End If
                            End If
                        End If
                    End If

                    If dr_datos_det_presupuesto(ConfigTexts.GetText(741581306)) IsNot DBNull.Value Then
                        If CallByName(CallByName(dr_datos_det_presupuesto(LabelTexts.GetText(741581060)), CaptionTexts.GetText(741581119), CallType.Get), CaptionTexts.GetText(741581116), CallType.Get) > 0 Then
                            ' With GroupedFinishesCheck, the text comes from recuperarAcabados.
                            ' Otherwise the raw value is wrapped in fixed texts when
                            ' ShowFinishesCheck is checked, or replaced by a fixed text when it is
                            ' not. Either way the result is kept in str_idacabados for the
                            ' composed text.
                            If GroupedFinishesCheck.Checked Then
                                Dim rows_elem_des_ac_campana(0) As DataRow
                                rows_elem_des_ac_campana(0) = dr_datos_det_presupuesto 'obtenemos el elemento
                                ' recuperarAcabados receives a one-element array holding only this
                                ' row, with mode 1. The second loop calls it with all of a row's
                                ' finishes rows and mode 0.
                                str_idacabados = recuperarAcabados(rows_elem_des_ac_campana, 1) 'recupera los acabados del elemento
                                dr_datos_det_presupuesto(MessageTexts.GetText(741581291)) = str_idacabados
                            Else
                                str_idacabados = CStr(dr_datos_det_presupuesto(ConfigTexts.GetText(741581306)))
                                If ShowFinishesCheck.Checked Then
                                    str_idacabados = MiscTexts.GetString(741581222) & str_idacabados.Trim & ConfigTexts.GetText(741582317)
                                Else
                                    str_idacabados = CaptionTexts.GetText(741581123)
                                End If
                                dr_datos_det_presupuesto(SqlTexts.GetText(741581308)) = str_idacabados
                            End If
                        End If
                    End If

                    If dr_datos_det_presupuesto(PromptTexts.GetText(741580911)) IsNot DBNull.Value Then
                        If CallByName(CallByName(dr_datos_det_presupuesto(ErrorTexts.GetText(741581293)), TitleTexts.GetText(741581094), CallType.Get), TitleTexts.GetText(741582149), CallType.Get) > 1 Then
                            ' The element text is recased when ThirdCheckBox is checked: first
                            ' character upper, the rest lower, then a suffix; for example, "MESA"
                            ' gives "Mesa" before the suffix. An empty trimmed value would make
                            ' the character index throw. Unchecked, it becomes a fixed text.
                            str_idelemento = dr_datos_det_presupuesto(LabelTexts.GetText(741581192)).ToString.Trim
                            If ThirdCheckBox.Checked Then
                                str_idelemento = CStr(str_idelemento(0)).ToUpper & str_idelemento.Substring(1).ToLower.Trim & CaptionTexts.GetText(741582124)
                            Else
                                str_idelemento = TitleTexts.GetText(741581151)
                            End If
                            ' The element column is overwritten with the recased text, or with the
                            ' fixed text, followed by another suffix.
                            dr_datos_det_presupuesto(ErrorTexts.GetText(741581293)) = str_idelemento & CaptionTexts.GetText(741580891)
                        End If
                    End If

                    ' Same recasing for str_iddescripcion, controlled by ShowNotesCheck instead of
                    ' ThirdCheckBox and with its own suffixes.
                    If dr_datos_det_presupuesto(ConfigTexts.GetText(741581750)) IsNot DBNull.Value Then
                        If CallByName(CallByName(dr_datos_det_presupuesto(LabelTexts.GetText(741581069)), CaptionTexts.GetText(741581119), CallType.Get), CaptionTexts.GetText(741581116), CallType.Get) > 1 Then
                            str_iddescripcion = dr_datos_det_presupuesto(QueryTexts.GetText(741580990)).ToString.Trim
                            If ShowNotesCheck.Checked Then
                                str_iddescripcion = CStr(str_iddescripcion(0)).ToUpper & str_iddescripcion.Substring(1).ToLower.Trim & MiscTexts.GetString(741582080)
                            Else
                                str_iddescripcion = CaptionTexts.GetText(741581123)
                            End If
                            dr_datos_det_presupuesto(LabelTexts.GetText(741581069)) = str_iddescripcion & MiscTexts.GetString(741581014)
                        End If
                    End If

                    ' Concatenates element, description and str_idacabados for this row. Parts not
                    ' set for this row keep the defaults from the reset at the top of the loop.
                    str_Cod_arti_compo = str_Cod_arti_compo & str_idelemento & str_iddescripcion & str_idacabados
                    ' The destination follows a precedence: SixthCheckBox writes a fixed text
                    ' instead; otherwise GroupedFinishesCheck stores a lower-cased copy; otherwise
                    ' the text is stored as is.
                    If SixthCheckBox.Checked Then
                        dr_datos_det_presupuesto(CaptionTexts.GetText(741582176)) = QueryTexts.GetText(741581135)
                    ElseIf GroupedFinishesCheck.Checked Then
                        dr_datos_det_presupuesto(MessageTexts.GetText(741581485)) = str_Cod_arti_compo.Trim.ToLower
                    Else
                        dr_datos_det_presupuesto(SqlTexts.GetText(741582177)) = str_Cod_arti_compo.Trim
                    End If

                    ' Decompresses the stored image bytes. The column is overwritten only if
                    ' descomprimir returns something, so a failed decompression leaves the
                    ' original value.
                    If dr_datos_det_presupuesto(ConfigTexts.GetText(741581403)) IsNot DBNull.Value Then
                        Dim Byte_Conprimido As Byte() = descomprimir(dr_datos_det_presupuesto(MiscTexts.GetString(741581098)))
                        If Not Byte_Conprimido Is Nothing Then
                            dr_datos_det_presupuesto(TitleTexts.GetText(741581080)) = Byte_Conprimido
                        End If
                    End If

                    ' ImportRow copies the edited row into the working table. The edits above also
                    ' stay in the detail DataSet, which the second loop still reads.
                    dt_presup_detalle_modif.ImportRow(dr_datos_det_presupuesto) 'importamos la fila con el array de datos
                    ' Resets the accumulator to a fixed text before the next row.
                    str_Cod_arti_compo = QueryTexts.GetText(741581135)
                Next

                PrintWorker.ReportProgress(40)

                ' Second set of detail rows, selected with a different filter. It repeats the
                ' heading-row logic, then builds description, finish and note text for each row.
                Dim dr_datos_det_presupuesto_elem_des_acab() As DataRow = ds_presupuesto_detalle.Tables(ConfigTexts.GetText(741582161)).Select(ConfigTexts.GetText(741581465))

                For Each dr_datos_det_presupuesto_elem_des_acab_gr As DataRow In dr_datos_det_presupuesto_elem_des_acab
                    If dr_datos_det_presupuesto_elem_des_acab_gr(SqlTexts.GetText(741581259)).ToString.Trim.Length > 0 Then
                        ' Because list_descripciones is shared with the first loop, a key that
                        ' already got a heading there is skipped here.
                        If Not list_descripciones.Contains(dr_datos_det_presupuesto_elem_des_acab_gr(MessageTexts.GetText(741580893)).ToString.Trim) Then

                            ' Same heading-row construction as in the first loop, with its own
                            ' column names and its own initial BD_Cat text.
                            Dim BD_Cat As String = MessageTexts.GetText(741581149)
                            Dim dr_nw_datos_det_presupuesto As DataRow
                            dr_nw_datos_det_presupuesto = dt_presup_detalle_modif.NewRow()
                            dr_nw_datos_det_presupuesto(CaptionTexts.GetText(741581268)) = dr_datos_det_presupuesto_elem_des_acab_gr(ConfigTexts.GetText(741581210)).ToString.Trim
                            dr_nw_datos_det_presupuesto(TitleTexts.GetText(741581088)) = dr_datos_det_presupuesto_elem_des_acab_gr(PromptTexts.GetText(741581064)).ToString.Trim
                            dr_nw_datos_det_presupuesto(SqlTexts.GetText(741581403)) = dr_datos_det_presupuesto_elem_des_acab_gr(QueryTexts.GetText(741581083)).ToString.Trim

                            dr_nw_datos_det_presupuesto(MessageTexts.GetText(741581310)) = 0
                            dr_nw_datos_det_presupuesto(CaptionTexts.GetText(741581305)) = 0
                            dr_nw_datos_det_presupuesto(SqlTexts.GetText(741581087)) = 1
                            dr_nw_datos_det_presupuesto(MiscTexts.GetString(741581062)) = 0
                            dr_nw_datos_det_presupuesto(TitleTexts.GetText(741581071)) = 0
                            dr_nw_datos_det_presupuesto(MessageTexts.GetText(741581171)) = 0
                            dr_nw_datos_det_presupuesto(CaptionTexts.GetText(741581163)) = 0
                            dr_nw_datos_det_presupuesto(SqlTexts.GetText(741581060)) = 0
                            dr_nw_datos_det_presupuesto(MiscTexts.GetString(741581212)) = PromptTexts.GetText(741581147)
                            ' Same aggregate as in the first loop. No matching row, or a value
                            ' above the Int16 range, again ends the build through the Catch.
                            Dim i_idx_maximo As Integer = Convert.ToInt16(ds_presupuesto_detalle.Tables(SqlTexts.GetText(741581462)) _
                                .Compute(SqlTexts.GetText(741582126), ErrorTexts.GetText(741581213) & dr_datos_det_presupuesto_elem_des_acab_gr(CaptionTexts.GetText(741580869)).ToString() & QueryTexts.GetText(741581112)))
                            ' One less than the computed value; for example, 4 becomes 3.
                            dr_nw_datos_det_presupuesto(TitleTexts.GetText(741581091)) = i_idx_maximo - 1

                            ' Same cut at gg_separador_compo; a value without the separator makes
                            ' Substring throw.
                            Dim str_descripcion_importacion As String = dr_datos_det_presupuesto_elem_des_acab_gr(QueryTexts.GetText(741581078)).ToString.Substring(0, dr_datos_det_presupuesto_elem_des_acab_gr(ErrorTexts.GetText(741581117)).ToString.IndexOf(gg_separador_compo))
                            dr_nw_datos_det_presupuesto(ConfigTexts.GetText(741581175)) = str_descripcion_importacion

                            'creamos un objeto tipo directoryInfo para tener acceso a los archivos del catálogo
                            Dim dir_directorio_imágenes_Catalogo As New IO.DirectoryInfo(gg_rutaCatalogosLanneRix)

                            Dim str_idcatalogo As String
                            str_idcatalogo = dr_datos_det_presupuesto_elem_des_acab_gr(ErrorTexts.GetText(741582279)).ToString.Trim

                            ' Same catalog file search as in the first loop: only names splitting
                            ' into exactly three parts rebuild BD_Cat, and the last such file
                            ' wins.
                            Dim Lista_De_Ficheros_Catalogo() As IO.FileInfo = dir_directorio_imágenes_Catalogo.GetFiles(str_idcatalogo.ToLower & TitleTexts.GetText(741581290))
                            Dim partes_nombre_fichero() As String
                            partes_nombre_fichero = Nothing

                            For Each chequeo_de_foto_de_catalogo As IO.FileInfo In Lista_De_Ficheros_Catalogo 'recorremos los imagenes una a una obteniendo su nombre y su ruta
                                Dim str_cadena As String = chequeo_de_foto_de_catalogo.Name
                                Dim caracteres(0) As Char
                                caracteres(0) = "_"c
                                partes_nombre_fichero = str_cadena.Split(caracteres)
                                If partes_nombre_fichero.Length = 3 Then
                                    BD_Cat = partes_nombre_fichero(0).Trim & SqlTexts.GetText(741581274) & partes_nombre_fichero(1).Trim & TitleTexts.GetText(741581302) & partes_nombre_fichero(2).Trim
                                End If
                            Next
                            If BD_Cat <> ErrorTexts.GetText(741581146) Then

                                ' Again replaces the shared gg_cnCatalogo without closing the
                                ' previous connection here.
                                gg_cnCatalogo = Conexion(BD_Cat, False)
                                Dim cmd_descripcion As OleDbCommand = CrearComandoDescripcion(ErrorTexts.GetText(741582249), str_descripcion_importacion, CaptionTexts.GetText(741582115), gg_cnCatalogo)

                                ' As in the first loop, no row gives Nothing, while a DBNull
                                ' result would throw on conversion to String.
                                Dim str_desc_acortada As String = cmd_descripcion.ExecuteScalar
                                dr_nw_datos_det_presupuesto(SqlTexts.GetText(741581077)) = str_desc_acortada
                                dr_nw_datos_det_presupuesto(MessageTexts.GetText(741581485)) = ConfigTexts.GetText(741581135)
                                Dim bytes_imgcatalogo As Byte()
                                bytes_imgcatalogo = getImagenElementoGrupo(BD_Cat, str_descripcion_importacion, 0)
                                bytes_imgcatalogo = descomprimir(bytes_imgcatalogo)
                                If Not bytes_imgcatalogo Is Nothing Then
                                    dr_nw_datos_det_presupuesto(LabelTexts.GetText(741581327)) = bytes_imgcatalogo
                                End If
                            Else
                                dr_nw_datos_det_presupuesto(QueryTexts.GetText(741581210)) = Nothing
                            End If
                            ' The heading row is added before the detail row is imported further
                            ' down, and its key is recorded for both loops.
                            dt_presup_detalle_modif.Rows.Add(dr_nw_datos_det_presupuesto)
                            list_descripciones.Add(dr_datos_det_presupuesto_elem_des_acab_gr(ErrorTexts.GetText(741581117)).ToString.Trim())
                        End If
                    End If

                    ' Same key-prefixing rewrite as in the first loop, for rows whose late-bound
                    ' property check exceeds 1 and whose key is nonempty.
                    If dr_datos_det_presupuesto_elem_des_acab_gr(PromptTexts.GetText(741581251)) IsNot DBNull.Value Then
                        If CallByName(CallByName(dr_datos_det_presupuesto_elem_des_acab_gr(ErrorTexts.GetText(741581036)), TitleTexts.GetText(741581094), CallType.Get), TitleTexts.GetText(741582149), CallType.Get) > 1 Then
                            If dr_datos_det_presupuesto_elem_des_acab_gr(LabelTexts.GetText(741581656)).ToString.Trim.Length > 0 Then
                                dr_datos_det_presupuesto_elem_des_acab_gr(LabelTexts.GetText(741581278)) = TitleTexts.GetText(741581443) & CStr(dr_datos_det_presupuesto_elem_des_acab_gr(PromptTexts.GetText(741581251)))
                                dr_datos_det_presupuesto_elem_des_acab_gr(SqlTexts.GetText(741581267)) = ErrorTexts.GetText(741581146)
                            End If
                        End If
                    End If

                    ' Set unconditionally before the amount check, so every row of this set
                    ' carries the same text in that column.
                    dr_datos_det_presupuesto_elem_des_acab_gr(QueryTexts.GetText(741581271)) = CaptionTexts.GetText(741581123)
                    ' Amount tracking continues with the same shared variables. A change between
                    ' the last amount of the first loop and a row here therefore also clears
                    ' btn_imp_sup_transporte.
                    If dr_datos_det_presupuesto_elem_des_acab_gr(MessageTexts.GetText(741581083)) IsNot DBNull.Value Then
                        If dr_datos_det_presupuesto_elem_des_acab_gr(TitleTexts.GetText(741581071)) IsNot Nothing Then
                            If CStr(dr_datos_det_presupuesto_elem_des_acab_gr(PromptTexts.GetText(741580874))).Trim.Length >= 1 Then
                                If IsNumeric(dr_datos_det_presupuesto_elem_des_acab_gr(TitleTexts.GetText(741581071))) Then
                                    If dr_datos_det_presupuesto_elem_des_acab_gr(PromptTexts.GetText(741580874)) = 0 Then

                                        If dr_datos_det_presupuesto_elem_des_acab_gr(ConfigTexts.GetText(741581057)) <> importe_unitario_Carac_sigcarac_tr Then
                                            ' Same rule as in the first loop: the flag is cleared
                                            ' only if the previous amount was positive.
                                            If importe_unitario_Carac_sigcarac_tr > 0 Then btn_imp_sup_transporte = False
                                            importe_unitario_Carac_sigcarac_tr = CDbl(dr_datos_det_presupuesto_elem_des_acab_gr(CaptionTexts.GetText(741581058)))
                                        End If

                                        dr_datos_det_presupuesto_elem_des_acab_gr(LabelTexts.GetText(741581083)) = DBNull.Value
                                    ElseIf dr_datos_det_presupuesto_elem_des_acab_gr(SqlTexts.GetText(741581102)) <> importe_unitario_Carac_sigcarac_tr Then
                                        If importe_unitario_Carac_sigcarac_tr > 0 Then btn_imp_sup_transporte = False
                                        importe_unitario_Carac_sigcarac_tr = CDbl(dr_datos_det_presupuesto_elem_des_acab_gr(PromptTexts.GetText(741580874)))
                                    End If
                                Else
                                    dr_datos_det_presupuesto_elem_des_acab_gr(MessageTexts.GetText(741581083)) = DBNull.Value
                                End If
                            End If
                        End If
                    End If

                    'añadido para elementos_descrip_acabados (ELEMENTOS QUE COMPONEN EL PRODUCTO)
                    Dim str_Descripcion_imp As String = ConfigTexts.GetText(741581135)

                    ' The description is chosen the same way as Art_str in the first loop. The
                    ' appended pieces come in the opposite order: ThirteenthCheckBox's value
                    ' first, then TwelfthCheckBox's. b_mostrar_cantidades is not touched here.
                    If ShowOriginalSummaryCheck.CheckState = CheckState.Checked Then
                        If dr_datos_det_presupuesto_elem_des_acab_gr(CaptionTexts.GetText(741581670)) IsNot DBNull.Value Then
                            str_Descripcion_imp = CStr(dr_datos_det_presupuesto_elem_des_acab_gr(LabelTexts.GetText(741581753)))
                        Else
                            str_Descripcion_imp = CStr(dr_datos_det_presupuesto_elem_des_acab_gr(CaptionTexts.GetText(741581183)))
                        End If
                    Else
                        str_Descripcion_imp = CStr(dr_datos_det_presupuesto_elem_des_acab_gr(PromptTexts.GetText(741581104)))
                    End If

                    If ThirteenthCheckBox.CheckState = CheckState.Checked Then
                        If dr_datos_det_presupuesto_elem_des_acab_gr(TitleTexts.GetText(741581153)) IsNot DBNull.Value Then
                            str_Descripcion_imp &= ErrorTexts.GetText(741581186) & dr_datos_det_presupuesto_elem_des_acab_gr(CaptionTexts.GetText(741581264))
                        End If
                    End If

                    If TwelfthCheckBox.CheckState = CheckState.Checked Then
                        If dr_datos_det_presupuesto_elem_des_acab_gr(ErrorTexts.GetText(741581058)) IsNot DBNull.Value Then
                            str_Descripcion_imp &= MessageTexts.GetText(741582089) & dr_datos_det_presupuesto_elem_des_acab_gr(LabelTexts.GetText(741581655)) & TitleTexts.GetText(741582186)
                        End If
                    End If

                    ' Same chained replacements as in the first loop; each chain applies at most
                    ' the Replace of its first matching test.
                    If ShowCutsCheck.CheckState = CheckState.Unchecked Then
                        If str_Descripcion_imp.Contains(QueryTexts.GetText(741582326)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(LabelTexts.GetText(741582279), TitleTexts.GetText(741581151))
                        ElseIf str_Descripcion_imp.Contains(ErrorTexts.GetText(741582328)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(ConfigTexts.GetText(741582276), MessageTexts.GetText(741581149))
                        ElseIf str_Descripcion_imp.Contains(SqlTexts.GetText(741582203)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(MessageTexts.GetText(741582094), ConfigTexts.GetText(741581135))
                        ElseIf str_Descripcion_imp.Contains(ErrorTexts.GetText(741582329)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(ConfigTexts.GetText(741582272), MessageTexts.GetText(741581149))
                        ElseIf str_Descripcion_imp.Contains(SqlTexts.GetText(741582090)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(MessageTexts.GetText(741582093), ConfigTexts.GetText(741581135))
                        End If

                        If str_Descripcion_imp.Contains(PromptTexts.GetText(741582279)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(QueryTexts.GetText(741582321), CaptionTexts.GetText(741581123))
                        ElseIf str_Descripcion_imp.Contains(LabelTexts.GetText(741582272)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(ErrorTexts.GetText(741582327), SqlTexts.GetText(741581131))
                        ElseIf str_Descripcion_imp.Contains(ConfigTexts.GetText(741582290)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(PromptTexts.GetText(741582296), MiscTexts.GetString(741581125))
                        ElseIf str_Descripcion_imp.Contains(QueryTexts.GetText(741582235)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(LabelTexts.GetText(741582302), TitleTexts.GetText(741581151))
                        ElseIf str_Descripcion_imp.Contains(ErrorTexts.GetText(741582234)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(CaptionTexts.GetText(741582107), QueryTexts.GetText(741581135))
                        End If
                    ElseIf BoldTextCheck.Checked Then
                        ' Bold chains for this set, reached only when ShowCutsCheck is not
                        ' unchecked.
                        If str_Descripcion_imp.Contains(CaptionTexts.GetText(741582195)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(TitleTexts.GetText(741582175), LabelTexts.GetText(741582213))
                        ElseIf str_Descripcion_imp.Contains(SqlTexts.GetText(741582197)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(MessageTexts.GetText(741582196), ConfigTexts.GetText(741582221))
                        ElseIf str_Descripcion_imp.Contains(ErrorTexts.GetText(741582333)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(ConfigTexts.GetText(741582282), MessageTexts.GetText(741582285))
                        ElseIf str_Descripcion_imp.Contains(SqlTexts.GetText(741582194)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(MessageTexts.GetText(741582197), ConfigTexts.GetText(741582216))
                        ElseIf str_Descripcion_imp.Contains(ErrorTexts.GetText(741582331)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(ConfigTexts.GetText(741582280), MessageTexts.GetText(741582281))
                        End If

                        If str_Descripcion_imp.Contains(MiscTexts.GetString(741582107)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(CaptionTexts.GetText(741582193), QueryTexts.GetText(741581903))
                        ElseIf str_Descripcion_imp.Contains(TitleTexts.GetText(741582168)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(SqlTexts.GetText(741582195), ErrorTexts.GetText(741582257))
                        ElseIf str_Descripcion_imp.Contains(LabelTexts.GetText(741582317)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(ErrorTexts.GetText(741582316), SqlTexts.GetText(741582130))
                        ElseIf str_Descripcion_imp.Contains(TitleTexts.GetText(741582166)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(SqlTexts.GetText(741582083), ErrorTexts.GetText(741581902))
                        ElseIf str_Descripcion_imp.Contains(LabelTexts.GetText(741582129)) Then
                            str_Descripcion_imp = str_Descripcion_imp.Replace(ErrorTexts.GetText(741582234), SqlTexts.GetText(741582128))
                        End If
                    End If

                    ' Writes the description back trimmed.
                    dr_datos_det_presupuesto_elem_des_acab_gr(MessageTexts.GetText(741581154)) = str_Descripcion_imp.Trim()

                    ' The finish text is lower-cased and trimmed. When nonempty, it is prefixed if
                    ' ThirdCheckBox is checked or replaced by a fixed text if not. A DBNull column
                    ' appends the default set just above.
                    str_texto_acabado = LabelTexts.GetText(741581126)
                    If dr_datos_det_presupuesto_elem_des_acab_gr(SqlTexts.GetText(741581168)) IsNot DBNull.Value Then
                        str_texto_acabado = dr_datos_det_presupuesto_elem_des_acab_gr(ConfigTexts.GetText(741581265)).ToString.ToLower.Trim
                        If str_texto_acabado.Length > 0 Then
                            If ThirdCheckBox.Checked Then
                                str_texto_acabado = ConfigTexts.GetText(741582210) & str_texto_acabado
                            Else
                                str_texto_acabado = ErrorTexts.GetText(741581146)
                            End If
                        End If
                    End If
                    ' &= appends to the value already in the column. The row was freshly loaded
                    ' for this call, so the text is appended once.
                    dr_datos_det_presupuesto_elem_des_acab_gr(CaptionTexts.GetText(741581183)) &= str_texto_acabado

                    ' The note text follows the same pattern under ShowNotesCheck and is appended
                    ' to another column.
                    str_texto_nota = SqlTexts.GetText(741581131)
                    If dr_datos_det_presupuesto_elem_des_acab_gr(ConfigTexts.GetText(741581750)) IsNot DBNull.Value Then
                        str_texto_nota = dr_datos_det_presupuesto_elem_des_acab_gr(MiscTexts.GetString(741581249)).ToString.ToLower.Trim
                        If str_texto_nota.Length > 0 Then
                            If ShowNotesCheck.Checked Then
                                str_texto_nota = MiscTexts.GetString(741582106) & str_texto_nota
                            Else
                                str_texto_nota = MessageTexts.GetText(741581149)
                            End If
                        End If
                    End If
                    dr_datos_det_presupuesto_elem_des_acab_gr(LabelTexts.GetText(741581086)) &= str_texto_nota

                    ' Resets the accumulator. In the join below, the separator is added only when
                    ' the accumulated text is nonblank after trimming.
                    str_Cod_arti_compo = ConfigTexts.GetText(741581135)
                    ' Or evaluates both sides, converting the row value to Boolean late-bound. The
                    ' finishes rows are selected from another table by a filter ending with this
                    ' row's key.
                    If dr_datos_det_presupuesto_elem_des_acab_gr(MiscTexts.GetString(741582314)) Or ShowFinishesCheck.Checked Then
                        Dim dr_acabados() As DataRow = ds_presupuesto_detalle.Tables(TitleTexts.GetText(741581489)).Select(TitleTexts.GetText(741581212) & dr_datos_det_presupuesto_elem_des_acab_gr(PromptTexts.GetText(741581246)))
                        ' Without grouping, each finishes row contributes code, optional
                        ' reference, description, finish, element text and note. The parts of
                        ' later rows are preceded by str_compo_acabados, but only once something
                        ' nonblank has accumulated.
                        If Not GroupedFinishesCheck.Checked Then
                            For Each dr_acabado As DataRow In dr_acabados
                                ' Each part starts from a fixed text and is replaced only when its
                                ' column is not DBNull and the related check box, where there is
                                ' one, is checked.
                                Dim str_ref_acabado As String = PromptTexts.GetText(741581147)
                                Dim str_desc_acabado As String = SqlTexts.GetText(741581131)
                                Dim str_texto_elem As String = QueryTexts.GetText(741581135)
                                Dim str_acabado As String = MessageTexts.GetText(741581149)
                                Dim str_cod_acabado As String = LabelTexts.GetText(741581126)
                                Dim str_nota_acabado As String = MiscTexts.GetString(741581125)
                                ' The reference gets a suffix, and it is included only when
                                ' mostrar_cod_elem returns True for this finishes row.
                                If dr_acabado(QueryTexts.GetText(741581088)) IsNot DBNull.Value AndAlso ShowReferenceCheck.Checked AndAlso dr_acabado(ConfigTexts.GetText(741581175)).ToString.Trim.Length > 0 Then
                                    str_ref_acabado = dr_acabado(ConfigTexts.GetText(741581175)).ToString.Trim & ConfigTexts.GetText(741581145)
                                End If
                                ' ShowOriginalSummaryCheck selects which column supplies the
                                ' description. Values longer than one character are recased, first
                                ' character upper and the rest lower, then a suffix is added.
                                If ShowOriginalSummaryCheck.CheckState = CheckState.Checked Then
                                    If dr_acabado(QueryTexts.GetText(741581302)) IsNot DBNull.Value Then
                                        If dr_acabado(ConfigTexts.GetText(741581391)).ToString.Trim.Length > 1 Then
                                            str_desc_acabado = dr_acabado(ConfigTexts.GetText(741581391)).ToString.Trim
                                            str_desc_acabado = CStr(str_desc_acabado(0)).ToUpper & str_desc_acabado.Substring(1).ToLower.Trim & QueryTexts.GetText(741581278)
                                        End If
                                    End If
                                ElseIf dr_acabado(PromptTexts.GetText(741581104)) IsNot DBNull.Value Then
                                    If dr_acabado(CaptionTexts.GetText(741581183)).ToString.Trim.Length > 1 Then
                                        str_desc_acabado = dr_acabado(CaptionTexts.GetText(741581183)).ToString.Trim
                                        str_desc_acabado = CStr(str_desc_acabado(0)).ToUpper & str_desc_acabado.Substring(1).ToLower.Trim & SqlTexts.GetText(741581287)
                                    End If
                                End If
                                ' The finish text is wrapped in fixed texts only when it is longer
                                ' than one character and ShowFinishesCheck is checked.
                                If dr_acabado(MessageTexts.GetText(741581291)) IsNot DBNull.Value AndAlso ShowFinishesCheck.Checked AndAlso dr_acabado(TitleTexts.GetText(741581102)).ToString.Trim.Length > 1 Then
                                    str_acabado = MessageTexts.GetText(741581262) & dr_acabado(LabelTexts.GetText(741581060)).ToString.Trim & LabelTexts.GetText(741582226)
                                End If
                                If dr_acabado(ErrorTexts.GetText(741581293)) IsNot DBNull.Value AndAlso ThirdCheckBox.Checked AndAlso dr_acabado(QueryTexts.GetText(741580892)).ToString.Trim.Length > 0 Then
                                    str_texto_elem = dr_acabado(QueryTexts.GetText(741580892)).ToString.Trim
                                End If
                                If dr_acabado(LabelTexts.GetText(741581069)) IsNot DBNull.Value AndAlso ShowNotesCheck.Checked Then
                                    str_nota_acabado = dr_acabado(PromptTexts.GetText(741581182)).ToString.Trim
                                End If
                                ' The code gets a suffix whenever it is not DBNull, whatever the
                                ' check boxes say.
                                If dr_acabado(QueryTexts.GetText(741581119)) IsNot DBNull.Value Then
                                    str_cod_acabado = dr_acabado(TitleTexts.GetText(741581183)).ToString.Trim & TitleTexts.GetText(741581124)
                                End If
                                If str_Cod_arti_compo.Trim.Length > 0 Then
                                    str_Cod_arti_compo &= str_compo_acabados
                                End If
                                ' mostrar_cod_elem decides per finishes row whether
                                ' str_ref_acabado is included; the two joins are otherwise
                                ' identical.
                                If mostrar_cod_elem(CStr(dr_acabado(TitleTexts.GetText(741581154)))) Then
                                    str_Cod_arti_compo = str_Cod_arti_compo & str_cod_acabado & str_ref_acabado & str_desc_acabado & str_acabado & str_texto_elem & str_nota_acabado
                                Else
                                    str_Cod_arti_compo = str_Cod_arti_compo & str_cod_acabado & str_desc_acabado & str_acabado & str_texto_elem & str_nota_acabado
                                End If
                            Next
                        Else
                            ' With grouping, recuperarAcabados builds the whole text from all the
                            ' selected finishes rows at once, using mode 0.
                            str_Cod_arti_compo = recuperarAcabados(dr_acabados, 0)
                        End If
                    End If

                    ' Same decompression as in the first loop; the column is overwritten only when
                    ' bytes come back.
                    If dr_datos_det_presupuesto_elem_des_acab_gr(TitleTexts.GetText(741581080)) IsNot DBNull.Value Then
                        Dim Byte_Conprimido As Byte() = descomprimir(dr_datos_det_presupuesto_elem_des_acab_gr(ErrorTexts.GetText(741581080)))
                        If Not Byte_Conprimido Is Nothing Then
                            dr_datos_det_presupuesto_elem_des_acab_gr(PromptTexts.GetText(741580872)) = Byte_Conprimido
                        End If
                    End If

                    ' The composed text is stored only when the row flag or ShowFinishesCheck is
                    ' set. SixthCheckBox writes a fixed text instead; FinishesPositionCheck picks
                    ' one target column, and otherwise another column is used. If neither
                    ' condition holds, a column receives a fixed text.
                    If dr_datos_det_presupuesto_elem_des_acab_gr(QueryTexts.GetText(741581890)) Or ShowFinishesCheck.Checked Then
                        If SixthCheckBox.Checked Then
                            dr_datos_det_presupuesto_elem_des_acab_gr(SqlTexts.GetText(741582177)) = ErrorTexts.GetText(741581146)
                        ElseIf FinishesPositionCheck.Checked Then
                            dr_datos_det_presupuesto_elem_des_acab_gr(CaptionTexts.GetText(741582176)) = str_Cod_arti_compo
                        Else
                            dr_datos_det_presupuesto_elem_des_acab_gr(MiscTexts.GetString(741582128)) = str_Cod_arti_compo
                        End If
                    Else
                        dr_datos_det_presupuesto_elem_des_acab_gr(MessageTexts.GetText(741581485)) = ConfigTexts.GetText(741581135)
                    End If

                    ' Imports the finished row. The accumulator is reset afterwards for the next
                    ' row.
                    dt_presup_detalle_modif.ImportRow(dr_datos_det_presupuesto_elem_des_acab_gr)
                    str_Cod_arti_compo = MiscTexts.GetString(741581125)
                Next

                ' Clone copies the columns and the table name but no rows, so the ordered copy can
                ' be filled row by row.
                Dim dt_presup_detalle_agrup As DataTable = dt_presup_detalle_modif.Clone()

                ' Select with a sort returns the working rows in that column's order. Importing
                ' them in this order gives the report a sorted table without reordering the
                ' working table.
                Dim dr_articulos_agrupr() As DataRow = dt_presup_detalle_modif.Select(LabelTexts.GetText(741581126), TitleTexts.GetText(741581091))

                For Each dr_art_agrupr As DataRow In dr_articulos_agrupr
                    dt_presup_detalle_agrup.ImportRow(dr_art_agrupr)
                Next
                ' The copy is added under the working table's name. Ds_Datos must not already hold
                ' a table with that name, or Add throws.
                Ds_Datos.Tables.Add(dt_presup_detalle_agrup)

                'añadido para crystal report
                gg_ad = New OleDbDataAdapter(QueryTexts.GetText(741581891), gg_cnLanneRix)
                ' Fills more tables into Ds_Datos, each with its own query through the reassigned
                ' gg_ad. None of these queries has the document id appended.
                gg_ad.Fill(Ds_Datos, MessageTexts.GetText(741581004))
                gg_ad = New OleDbDataAdapter(ErrorTexts.GetText(741581893), gg_cnLanneRix)
                gg_ad.Fill(Ds_Datos, CaptionTexts.GetText(741581115))
                gg_ad = New OleDbDataAdapter(PromptTexts.GetText(741582228), gg_cnLanneRix)
                gg_ad.Fill(Ds_Datos, SqlTexts.GetText(741581633))
                gg_ad = New OleDbDataAdapter(LabelTexts.GetText(741582225), gg_cnLanneRix)
                gg_ad.Fill(Ds_Datos, MiscTexts.GetString(741582313))
                gg_ad = New OleDbDataAdapter(ConfigTexts.GetText(741582208), gg_cnLanneRix)
                gg_ad.Fill(Ds_Datos, TitleTexts.GetText(741581656))
                gg_ad = New OleDbDataAdapter(QueryTexts.GetText(741581888), gg_cnLanneRix)
                gg_ad.Fill(Ds_Datos, MessageTexts.GetText(741581678))

                ' The logo is processed only when the table has rows and the checked value is not
                ' DBNull. The bytes are then read from the first row.
                If Ds_Datos.Tables(CaptionTexts.GetText(741582297)).Rows.Count > 0 AndAlso Not IsDBNull(Ds_Datos.Tables(ErrorTexts.GetText(741581665)).Rows(0)(TitleTexts.GetText(741581431))) Then
                    ' The value is taken directly as Byte(); a value of another type would fail
                    ' the conversion and end the build.
                    Dim byte_logo As Byte() = Ds_Datos.Tables(MiscTexts.GetString(741582313)).Rows(0)(ConfigTexts.GetText(741582222))
                    If byte_logo IsNot Nothing Then
                        Dim img_logo As Image
                        ' Image.FromStream needs its stream open while the image is used, so the
                        ' resize and the save run inside this Using. The stream closes only after
                        ' img_origen is disposed.
                        Using stream_logo As New IO.MemoryStream(byte_logo)
                            Dim img_origen As Image = Image.FromStream(stream_logo)
                            Using g_logo As Graphics = Me.CreateGraphics()
                                ' redimensionarImagenContenedor receives the loaded image, the
                                ' sizes 250 and 135, and the horizontal DPI from a temporary form
                                ' Graphics that is disposed right away.
                                img_logo = redimensionarImagenContenedor(img_origen, 250, 135, CInt(g_logo.DpiX))
                            End Using
                            ' The resized image is drawn into a Bitmap of the same size and saved
                            ' as BMP, so the bytes stored back are BMP whatever format was loaded.
                            Using bm_logo As New Bitmap(img_logo, img_logo.Size), stream_bmp As New IO.MemoryStream()
                                bm_logo.Save(stream_bmp, Imaging.ImageFormat.Bmp)
                                byte_logo = stream_bmp.ToArray()
                            End Using
                            ' img_logo is disposed only when the resize returned a different
                            ' object. If it is img_origen, disposing it here would dispose that
                            ' object twice.
                            If img_logo IsNot img_origen Then img_logo.Dispose()
                            img_origen.Dispose()
                        End Using
                        ' Replaces the first row's logo bytes with the re-encoded ones, which the
                        ' report then reads.
                        Ds_Datos.Tables(ErrorTexts.GetText(741581665)).Rows(0)(TitleTexts.GetText(741581431)) = byte_logo
                    End If
                End If

                ' With ShowDeliveriesCheck, the document's delivery rows are filled and each gets
                ' a text from one of two lookup tables. Otherwise a table with the same name is
                ' built by hand and filled from another query.
                If ShowDeliveriesCheck.Checked Then
                    gg_ad = New OleDbDataAdapter(MessageTexts.GetText(741581241) & CStr(_documentId), gg_cnLanneRix)
                    gg_ad.Fill(Ds_Datos, QueryTexts.GetText(741582315))
                    Dim ds_entregas As New DataSet
                    gg_ad = New OleDbDataAdapter(ErrorTexts.GetText(741581889), gg_cnLanneRix)
                    ' Both lookup tables go into a separate DataSet, so they are not part of the
                    ' report's data source.
                    gg_ad.Fill(ds_entregas, CaptionTexts.GetText(741582293))
                    gg_ad = New OleDbDataAdapter(PromptTexts.GetText(741582254), gg_cnLanneRix)
                    gg_ad.Fill(ds_entregas, SqlTexts.GetText(741582278))
                    ' Adds the column that receives the looked-up text. It must exist before the
                    ' loop writes to it.
                    Ds_Datos.Tables(MiscTexts.GetString(741582091)).Columns.Add(PromptTexts.GetText(741582253), Type.GetType(MiscTexts.GetString(741581702)))
                    For Each dr_entrega As DataRow In Ds_Datos.Tables(LabelTexts.GetText(741582248)).Rows
                        ' A zero in one column selects the first lookup table; any other value
                        ' selects the second. A lookup is accepted only when exactly one row
                        ' matches.
                        If dr_entrega(MiscTexts.GetString(741580875)) = 0 Then
                            Dim dr_origen() As DataRow = ds_entregas.Tables(ConfigTexts.GetText(741581174)).Select(ConfigTexts.GetText(741580903) & dr_entrega(TitleTexts.GetText(741582120)))
                            ' Zero matches or several matches both write the fixed text, so an
                            ' ambiguous lookup is treated like no match.
                            If dr_origen.Length = 1 Then
                                dr_entrega(CaptionTexts.GetText(741582314)) = dr_origen(0)(LabelTexts.GetText(741581037))
                            Else
                                dr_entrega(ErrorTexts.GetText(741581908)) = SqlTexts.GetText(741581131)
                            End If
                        Else
                            Dim dr_destino() As DataRow = ds_entregas.Tables(ConfigTexts.GetText(741582233)).Select(ConfigTexts.GetText(741580903) & dr_entrega(TitleTexts.GetText(741582116)))
                            If dr_destino.Length = 1 Then
                                dr_entrega(CaptionTexts.GetText(741582314)) = dr_destino(0)(LabelTexts.GetText(741581086))
                            Else
                                dr_entrega(ErrorTexts.GetText(741581908)) = SqlTexts.GetText(741581131)
                            End If
                        End If
                    Next
                    ' Reopens the shared connection if it was closed, then runs a scalar count for
                    ' the document. A result above zero, compared late-bound, sets
                    ' b_existen_entregas.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    cp = gg_cnLanneRix.CreateCommand()
                    cp.CommandText = ConfigTexts.GetText(741582228) & CStr(_documentId) & ErrorTexts.GetText(741581907)
                    If cp.ExecuteScalar() > 0 Then
                        b_existen_entregas = True
                    Else
                        b_existen_entregas = False
                    End If
                Else
                    ' Builds the delivery table by hand with 7 columns, so the report finds a
                    ' table with this name even when deliveries are not shown.
                    Dim dt_entregas As New DataTable(QueryTexts.GetText(741582315))
                    dt_entregas.Columns.Add(New DataColumn(TitleTexts.GetText(741580993), Type.GetType(LabelTexts.GetText(741581173))))
                    dt_entregas.Columns.Add(New DataColumn(MiscTexts.GetString(741581672), Type.GetType(PromptTexts.GetText(741581180))))
                    dt_entregas.Columns.Add(New DataColumn(SqlTexts.GetText(741580875), Type.GetType(ErrorTexts.GetText(741581169))))
                    dt_entregas.Columns.Add(New DataColumn(CaptionTexts.GetText(741580870), Type.GetType(QueryTexts.GetText(741581935))))
                    dt_entregas.Columns.Add(New DataColumn(MessageTexts.GetText(741581774), Type.GetType(ConfigTexts.GetText(741581062))))
                    dt_entregas.Columns.Add(New DataColumn(TitleTexts.GetText(741582134), Type.GetType(LabelTexts.GetText(741581173))))
                    dt_entregas.Columns.Add(New DataColumn(MiscTexts.GetString(741582158), Type.GetType(PromptTexts.GetText(741581155))))
                    Ds_Datos.Tables.Add(dt_entregas)
                    Dim ds_entregas_pedido As New DataSet
                    gg_ad = New OleDbDataAdapter(MessageTexts.GetText(741582318) & CStr(_documentId) & SqlTexts.GetText(741582290), gg_cnLanneRix)
                    gg_ad.Fill(ds_entregas_pedido, CaptionTexts.GetText(741582333))
                    ' Each fetched row is copied column by column and inserted at position 0, so
                    ' the final order is the reverse of the query order: rows A, B, C end up as C,
                    ' B, A.
                    For Each dr_entrega_pedido As DataRow In ds_entregas_pedido.Tables(SqlTexts.GetText(741582278)).Rows
                        Dim dr_nueva_entrega As DataRow = Ds_Datos.Tables(CaptionTexts.GetText(741582308)).NewRow()
                        dr_nueva_entrega(LabelTexts.GetText(741581087)) = dr_entrega_pedido(MiscTexts.GetString(741581159))
                        dr_nueva_entrega(SqlTexts.GetText(741581403)) = dr_entrega_pedido(QueryTexts.GetText(741581179))
                        dr_nueva_entrega(ConfigTexts.GetText(741582231)) = dr_entrega_pedido(TitleTexts.GetText(741582128))
                        dr_nueva_entrega(MiscTexts.GetString(741581235)) = dr_entrega_pedido(ErrorTexts.GetText(741582281))
                        dr_nueva_entrega(QueryTexts.GetText(741581156)) = dr_entrega_pedido(MessageTexts.GetText(741581774))
                        dr_nueva_entrega(TitleTexts.GetText(741582120)) = dr_entrega_pedido(PromptTexts.GetText(741580866))
                        dr_nueva_entrega(ErrorTexts.GetText(741581908)) = dr_entrega_pedido(CaptionTexts.GetText(741582314))
                        ' InsertAt both adds the row and positions it; no separate Rows.Add is
                        ' needed.
                        Ds_Datos.Tables(ConfigTexts.GetText(741580847)).Rows.InsertAt(dr_nueva_entrega, 0)
                        ' AcceptChanges on the whole DataSet after each insert marks every row in
                        ' every table as unchanged, not only the new one.
                        Ds_Datos.AcceptChanges()
                    Next
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    cp = gg_cnLanneRix.CreateCommand()
                    ' Same count pattern as in the other branch, with its own query text around
                    ' the document id.
                    cp.CommandText = MiscTexts.GetString(741582086) & CStr(_documentId) & MessageTexts.GetText(741582206)
                    If cp.ExecuteScalar() > 0 Then
                        b_existen_entregas = True
                    Else
                        b_existen_entregas = False
                    End If
                End If

                ' Offer ids for the document. With one row, its id is used if not DBNull. With
                ' several rows, every non-DBNull id is joined with a separator; for example, 12,
                ' DBNull, 15 gives "12", the separator, then "15". With no rows, str_idoferta
                ' keeps its initial text.
                gg_ad = New OleDbDataAdapter(MiscTexts.GetString(741582217) & CStr(_documentId), gg_cnLanneRix)
                gg_ad.Fill(Ds_Datos, LabelTexts.GetText(741581637))
                If Ds_Datos.Tables(ConfigTexts.GetText(741581656)).Rows.Count = 1 Then
                    If Ds_Datos.Tables(ConfigTexts.GetText(741581656)).Rows(0)(SqlTexts.GetText(741581550)) IsNot DBNull.Value Then
                        str_idoferta = CStr(Ds_Datos.Tables(QueryTexts.GetText(741581923)).Rows(0)(MiscTexts.GetString(741582214)))
                    End If
                ElseIf Ds_Datos.Tables(QueryTexts.GetText(741581923)).Rows.Count > 1 Then
                    Dim prim_vez As Boolean = True

                    For Each dr_detalle As DataRow In Ds_Datos.Tables(PromptTexts.GetText(741582269)).Rows
                        If dr_detalle(QueryTexts.GetText(741582108)) IsNot DBNull.Value Then
                            ' prim_vez makes the first non-null id start the list without a
                            ' leading separator.
                            If prim_vez Then
                                str_idoferta = CStr(dr_detalle(SqlTexts.GetText(741581550)))
                                prim_vez = False
                            Else
                                str_idoferta &= MessageTexts.GetText(741581242) & dr_detalle(LabelTexts.GetText(741582265))
                            End If
                        End If
                    Next
                End If

                ' The returned text is sent to the report as one of the last parameters.
                str_acabados_resumen = recuperarAcabadosResumen(_documentId)

                PrintWorker.ReportProgress(40)

                ' And evaluates both check boxes. Each combination fills its own query into
                ' Ds_Datos, and with neither checked no plans table is filled.
                If NinthCheckBox.Checked And PlansCheck.Checked Then
                    gg_ad = New OleDbDataAdapter(ErrorTexts.GetText(741582087) & CStr(_documentId) & LabelTexts.GetText(741582300), gg_cnLanneRix)
                    gg_ad.Fill(Ds_Datos, PromptTexts.GetText(741581576))
                ElseIf PlansCheck.Checked Then
                    gg_ad = New OleDbDataAdapter(CaptionTexts.GetText(741582082) & CStr(_documentId) & MiscTexts.GetString(741582097), gg_cnLanneRix)
                    gg_ad.Fill(Ds_Datos, SqlTexts.GetText(741581661))
                ElseIf NinthCheckBox.Checked Then
                    gg_ad = New OleDbDataAdapter(TitleTexts.GetText(741582187) & CStr(_documentId) & CaptionTexts.GetText(741582083), gg_cnLanneRix)
                    gg_ad.Fill(Ds_Datos, MessageTexts.GetText(741581648))
                End If

                ' Plan images are processed only if a table with this name exists. Each row's
                ' bytes are decompressed, and rows where decompression yields Nothing are left
                ' untouched.
                If Ds_Datos.Tables.Contains(CaptionTexts.GetText(741582081)) Then
                    For Each mirow As DataRow In Ds_Datos.Tables(MessageTexts.GetText(741581648)).Rows
                        Dim byte_imagen_org As Byte() = descomprimir(mirow(LabelTexts.GetText(741581702)))
                        If Not byte_imagen_org Is Nothing Then
                            Dim imgFondo As Graphics = Me.CreateGraphics
                            Dim imgcatalogoc As Image
                            Using stream As New IO.MemoryStream(byte_imagen_org)
                                ' New Bitmap copies the pixels, so the memory stream can close at
                                ' the end of the Using without affecting imgcatalogoc.
                                imgcatalogoc = New Bitmap(Image.FromStream(stream))
                            End Using
                            Dim i_ancho As Integer
                            Dim i_alto As Integer
                            ' Computes the target size in pixels from the screen DPI and a scale
                            ' factor. At 96 DPI the base width is CInt(8.26771653543307 × 96) =
                            ' 794 and the base height 1123. Multiplying by 0.72 gives 572 by 809
                            ' when the header repeats on all pages; multiplying by 0.84 gives 667
                            ' by 943 otherwise.
                            If ShowHeaderOnAllPagesCheck.Checked Then
                                i_ancho = CInt(CInt(8.26771653543307 * imgFondo.DpiX) * 0.72)
                                i_alto = CInt(CInt(11.69291338582677 * imgFondo.DpiY) * 0.72)
                            Else
                                i_ancho = CInt(CInt(8.26771653543307 * imgFondo.DpiX) * 0.84)
                                i_alto = CInt(CInt(11.69291338582677 * imgFondo.DpiY) * 0.84)
                            End If
                            ' redimensionarImagen receives two text values from the row, the
                            ' bitmap, the target size and the Graphics, and its result is stored
                            ' back in the row.
                            mirow(ConfigTexts.GetText(741582298)) = redimensionarImagen(CStr(mirow(TitleTexts.GetText(741582286))), mirow(PromptTexts.GetText(741582264)).ToString, imgcatalogoc, i_ancho, i_alto, imgFondo)
                            ' AddTop then receives a row value and the target height. Which column
                            ' it reads and writes depends on ShowHeaderOnAllPagesCheck.
                            If ShowHeaderOnAllPagesCheck.Checked Then
                                mirow(LabelTexts.GetText(741581702)) = AddTop(mirow(MiscTexts.GetString(741581822)), i_alto)
                            Else
                                mirow(ConfigTexts.GetText(741582298)) = AddTop(mirow(TitleTexts.GetText(741582202)), i_alto)
                            End If
                            ' Both the bitmap and the Graphics are released for each row once they
                            ' are no longer used.
                            imgcatalogoc.Dispose()
                            imgFondo.Dispose()
                        End If
                    Next
                End If

                ' The viewer form is created with the document id as text and is shown only after
                ' the report and its parameters are ready.
                Dim frm_imprimir As New frmImprimir(CStr(_documentId))
                frm_imprimir.Text = ErrorTexts.GetText(741581928)

                PrintWorker.ReportProgress(50)

                ' Every parameter follows the same pattern: the field is named, one discrete value
                ' is added to its CurrentValues, and the field is added to ListadoDeParametros2,
                ' which is later handed to the viewer. 46 fields are built, parametroF2 plus
                ' parametroF2_1 to parametroF2_45.
                Dim ListadoDeParametros2 As New ParameterFields
                ' inicializar parámetros
                Dim parametroF2 As New ParameterField
                Dim valorFD2 As New ParameterDiscreteValue
                Dim parametroF2_1 As New ParameterField
                Dim valorFD2_1 As New ParameterDiscreteValue
                Dim parametroF2_2 As New ParameterField
                Dim valorFD2_2 As New ParameterDiscreteValue
                Dim parametroF2_3 As New ParameterField
                Dim valorFD2_3 As New ParameterDiscreteValue
                Dim parametroF2_4 As New ParameterField
                Dim valorFD2_4 As New ParameterDiscreteValue
                Dim parametroF2_5 As New ParameterField
                Dim valorFD2_5 As New ParameterDiscreteValue
                Dim parametroF2_6 As New ParameterField
                Dim valorFD2_6 As New ParameterDiscreteValue
                Dim parametroF2_7 As New ParameterField
                Dim valorFD2_7 As New ParameterDiscreteValue
                Dim parametroF2_8 As New ParameterField
                Dim valorFD2_8 As New ParameterDiscreteValue
                Dim parametroF2_9 As New ParameterField
                Dim valorFD2_9 As New ParameterDiscreteValue
                Dim parametroF2_10 As New ParameterField
                Dim valorFD2_10 As New ParameterDiscreteValue
                Dim parametroF2_11 As New ParameterField
                Dim valorFD2_11 As New ParameterDiscreteValue
                Dim parametroF2_12 As New ParameterField
                Dim valorFD2_12 As New ParameterDiscreteValue
                Dim parametroF2_13 As New ParameterField
                Dim valorFD2_13 As New ParameterDiscreteValue
                Dim parametroF2_14 As New ParameterField
                Dim valorFD2_14 As New ParameterDiscreteValue
                Dim parametroF2_15 As New ParameterField
                Dim valorFD2_15 As New ParameterDiscreteValue
                Dim parametroF2_16 As New ParameterField
                Dim valorFD2_16 As New ParameterDiscreteValue
                Dim parametroF2_17 As New ParameterField
                Dim valorFD2_17 As New ParameterDiscreteValue
                Dim parametroF2_18 As New ParameterField
                Dim valorFD2_18 As New ParameterDiscreteValue
                Dim parametroF2_19 As New ParameterField
                Dim valorFD2_19 As New ParameterDiscreteValue
                Dim parametroF2_20 As New ParameterField
                Dim valorFD2_20 As New ParameterDiscreteValue
                Dim parametroF2_21 As New ParameterField
                Dim valorFD2_21 As New ParameterDiscreteValue
                Dim parametroF2_22 As New ParameterField
                Dim valorFD2_22 As New ParameterDiscreteValue
                Dim parametroF2_23 As New ParameterField
                Dim valorFD2_23 As New ParameterDiscreteValue
                Dim parametroF2_24 As New ParameterField
                Dim valorFD2_24 As New ParameterDiscreteValue
                Dim parametroF2_25 As New ParameterField
                Dim valorFD2_25 As New ParameterDiscreteValue
                Dim parametroF2_26 As New ParameterField
                Dim valorFD2_26 As New ParameterDiscreteValue
                Dim parametroF2_27 As New ParameterField
                Dim valorFD2_27 As New ParameterDiscreteValue
                Dim parametroF2_28 As New ParameterField
                Dim valorFD2_28 As New ParameterDiscreteValue
                Dim parametroF2_29 As New ParameterField
                Dim valorFD2_29 As New ParameterDiscreteValue
                Dim parametroF2_30 As New ParameterField
                Dim valorFD2_30 As New ParameterDiscreteValue
                Dim parametroF2_31 As New ParameterField
                Dim valorFD2_31 As New ParameterDiscreteValue
                Dim parametroF2_32 As New ParameterField
                Dim valorFD2_32 As New ParameterDiscreteValue
                Dim parametroF2_33 As New ParameterField
                Dim valorFD2_33 As New ParameterDiscreteValue
                Dim parametroF2_34 As New ParameterField
                Dim valorFD2_34 As New ParameterDiscreteValue
                Dim parametroF2_35 As New ParameterField
                Dim valorFD2_35 As New ParameterDiscreteValue
                Dim parametroF2_36 As New ParameterField
                Dim valorFD2_36 As New ParameterDiscreteValue
                Dim parametroF2_37 As New ParameterField
                Dim valorFD2_37 As New ParameterDiscreteValue
                Dim parametroF2_38 As New ParameterField
                Dim valorFD2_38 As New ParameterDiscreteValue
                Dim parametroF2_39 As New ParameterField
                Dim valorFD2_39 As New ParameterDiscreteValue
                Dim parametroF2_40 As New ParameterField
                Dim valorFD2_40 As New ParameterDiscreteValue
                Dim parametroF2_41 As New ParameterField
                Dim valorFD2_41 As New ParameterDiscreteValue
                Dim parametroF2_42 As New ParameterField
                Dim valorFD2_42 As New ParameterDiscreteValue
                Dim parametroF2_43 As New ParameterField
                Dim valorFD2_43 As New ParameterDiscreteValue
                Dim parametroF2_44 As New ParameterField
                Dim valorFD2_44 As New ParameterDiscreteValue
                Dim parametroF2_45 As New ParameterField
                Dim valorFD2_45 As New ParameterDiscreteValue

                PrintWorker.ReportProgress(60)

                parametroF2.ParameterFieldName = MessageTexts.GetText(741581440)
                Dim b_mostrar_catalogo As Boolean = ShowCatalogCheck.Checked
                ' Each Boolean is copied from its check box once here, so later changes on the
                ' form do not affect the report.
                valorFD2.Value = b_mostrar_catalogo
                parametroF2.CurrentValues.Add(valorFD2)
                ListadoDeParametros2.Add(parametroF2)
                ' fin inicialización parámetros

                parametroF2_1.ParameterFieldName = MiscTexts.GetString(741581254)
                Dim b_mostrar_referencia As Boolean = ShowReferenceCheck.Checked
                valorFD2_1.Value = b_mostrar_referencia
                parametroF2_1.CurrentValues.Add(valorFD2_1)
                ListadoDeParametros2.Add(parametroF2_1)

                parametroF2_2.ParameterFieldName = CaptionTexts.GetText(741582326)
                ' True only when ShowMeasurementCheck, ShowSpecialCheck and ShowPriceCheck are all
                ' unchecked.
                Dim imprimir_condiciones_generales As Boolean = False
                If Not ShowMeasurementCheck.Checked And Not ShowSpecialCheck.Checked And Not ShowPriceCheck.Checked Then
                    imprimir_condiciones_generales = True
                End If
                valorFD2_2.Value = imprimir_condiciones_generales
                parametroF2_2.CurrentValues.Add(valorFD2_2)
                ListadoDeParametros2.Add(parametroF2_2)

                parametroF2_3.ParameterFieldName = ErrorTexts.GetText(741581722)
                Dim b_mostrar_elementos As Boolean = ThirdCheckBox.Checked
                valorFD2_3.Value = b_mostrar_elementos
                parametroF2_3.CurrentValues.Add(valorFD2_3)
                ListadoDeParametros2.Add(parametroF2_3)

                parametroF2_4.ParameterFieldName = ConfigTexts.GetText(741580844)
                Dim b_mostrar_notas As Boolean = ShowNotesCheck.Checked
                valorFD2_4.Value = b_mostrar_notas
                parametroF2_4.CurrentValues.Add(valorFD2_4)
                ListadoDeParametros2.Add(parametroF2_4)

                parametroF2_5.ParameterFieldName = PromptTexts.GetText(741581597)
                Dim b_mostrar_especiales As Boolean = ShowSpecialCheck.Checked
                valorFD2_5.Value = b_mostrar_especiales
                parametroF2_5.CurrentValues.Add(valorFD2_5)
                ListadoDeParametros2.Add(parametroF2_5)

                parametroF2_6.ParameterFieldName = QueryTexts.GetText(741581950)
                Dim b_solo_resumen As Boolean = SummaryOnlyCheck.Checked
                valorFD2_6.Value = b_solo_resumen
                parametroF2_6.CurrentValues.Add(valorFD2_6)
                ListadoDeParametros2.Add(parametroF2_6)

                parametroF2_7.ParameterFieldName = LabelTexts.GetText(741582210)
                Dim b_mostrar_medicion As Boolean = ShowMeasurementCheck.Checked
                valorFD2_7.Value = b_mostrar_medicion
                parametroF2_7.CurrentValues.Add(valorFD2_7)
                ListadoDeParametros2.Add(parametroF2_7)

                parametroF2_8.ParameterFieldName = ErrorTexts.GetText(741581926)
                Dim b_mostrar_imagenes As Boolean = ShowImageElementsCheck.Checked
                valorFD2_8.Value = b_mostrar_imagenes
                parametroF2_8.CurrentValues.Add(valorFD2_8)
                ListadoDeParametros2.Add(parametroF2_8)

                parametroF2_9.ParameterFieldName = ConfigTexts.GetText(741582148)
                Dim b_mostrar_precio As Boolean = ShowPriceCheck.Checked
                valorFD2_9.Value = b_mostrar_precio
                parametroF2_9.CurrentValues.Add(valorFD2_9)
                ListadoDeParametros2.Add(parametroF2_9)

                parametroF2_10.ParameterFieldName = PromptTexts.GetText(741581595)
                Dim b_mostrar_acabados As Boolean = ShowFinishesCheck.Checked
                valorFD2_10.Value = b_mostrar_acabados
                parametroF2_10.CurrentValues.Add(valorFD2_10)
                ListadoDeParametros2.Add(parametroF2_10)

                ' True only when a plans option is checked and the plans table has rows. The table
                ' is looked up only in that case, because with both options unchecked no plans
                ' query was filled.
                Dim b_mostrar_planos As Boolean = False
                If Not PlansCheck.Checked And Not NinthCheckBox.Checked Then
                    b_mostrar_planos = False
                Else
                    b_mostrar_planos = True
                    If Ds_Datos.Tables(MessageTexts.GetText(741581648)).Rows.Count = 0 Then
                        b_mostrar_planos = False
                    End If
                End If
                parametroF2_11.ParameterFieldName = CaptionTexts.GetText(741582325)
                valorFD2_11.Value = b_mostrar_planos
                parametroF2_11.CurrentValues.Add(valorFD2_11)
                ListadoDeParametros2.Add(parametroF2_11)

                ' Totals are read from the first row of three tables, passed through redondeo with
                ' -1 and then soloEnteros, and turned into strings. An empty table makes Rows(0)
                ' throw.
                Dim str_total_bruto As String = CStr(soloEnteros(redondeo(CDec(Ds_Datos.Tables(MiscTexts.GetString(741582174)).Rows(0)(ConfigTexts.GetText(741582247))), -1)))
                Dim str_porcentaje As String = CStr(soloEnteros(redondeo(CDec(Ds_Datos.Tables(MessageTexts.GetText(741581651)).Rows(0)(ErrorTexts.GetText(741581499))), -1)))
                Dim str_total_final As String = CStr(soloEnteros(redondeo(CDec(Ds_Datos.Tables(SqlTexts.GetText(741581678)).Rows(0)(LabelTexts.GetText(741581063))), -1)))
                ' The discount percentage comes from gg_dto. When it is blank or equals a fixed
                ' text, the amount is taken from the data only if that value is numeric and
                ' positive, which also sets b_mostrar_dto to False. Otherwise str_importe_dto
                ' keeps its initial text.
                str_dto = gg_dto
                ' Or evaluates both sides, so a Nothing gg_dto would make Trim throw.
                If str_dto = MiscTexts.GetString(741581142) Or str_dto.Trim.Length = 0 Then
                    If IsNumeric(Ds_Datos.Tables(SqlTexts.GetText(741581678)).Rows(0)(LabelTexts.GetText(741582263))) Then
                        If CDbl(Ds_Datos.Tables(PromptTexts.GetText(741581579)).Rows(0)(MessageTexts.GetText(741582308))) > 0 Then
                            ' This amount uses gg_decimales_importes for redondeo instead of -1.
                            str_importe_dto = CStr(soloEnteros(redondeo(CDec(Ds_Datos.Tables(QueryTexts.GetText(741581574)).Rows(0)(MiscTexts.GetString(741582212))), gg_decimales_importes)))
                            b_mostrar_dto = False
                        End If
                    End If
                Else
                    ' Otherwise the amount is the gross total times dto / 100; for example, "1000"
                    ' and "10" give 100 before redondeo with gg_decimales_importes. CStr and CDbl
                    ' both follow the current culture, so str_total_bruto converts back
                    ' consistently.
                    str_importe_dto = CStr(soloEnteros(redondeo(CDec(CDbl(str_total_bruto) * (CDbl(str_dto) / 100)), gg_decimales_importes)))
                End If
                Dim str_base As String = CStr(soloEnteros(redondeo(CDec(Ds_Datos.Tables(ConfigTexts.GetText(741582146)).Rows(0)(SqlTexts.GetText(741581060))), -1)))
                ' Same pattern for the percentage amount; for example, base 2000 with percentage
                ' 21 gives 420 before redondeo.
                Dim str_importe_porcentaje As String = CStr(soloEnteros(redondeo(CDec(CDbl(str_base) * (CDbl(str_porcentaje) / 100)), gg_decimales_importes)))

                ' A non-numeric gg_dto counts as 0 when choosing the total text below.
                Dim dbl_dto As Double = 0
                If IsNumeric(str_dto) Then dbl_dto = CDbl(str_dto)

                ' The checks run in order, and a later match overwrites an earlier one. Example:
                ' dto 5 and percentage 21 with ShowTotalWithTaxCheck, ShowTotalCheck and
                ' SecondaryCheckBox all checked. The dto > 0 check picks one text, the percentage
                ' > 0 check with SecondaryCheckBox overwrites it, and no later check matches. If
                ' no check matches, the text stays empty.
                Dim str_texto_total As String = String.Empty
                If dbl_dto = 0 And ShowTotalWithTaxCheck.CheckState = CheckState.Checked Then
                    str_texto_total = QueryTexts.GetText(741581946)
                End If
                If dbl_dto > 0 And ShowTotalWithTaxCheck.CheckState = CheckState.Checked Then
                    If SecondaryCheckBox.CheckState = CheckState.Checked Then
                        str_texto_total = PromptTexts.GetText(741582260)
                    Else
                        str_texto_total = CaptionTexts.GetText(741582322)
                    End If
                End If
                If CDbl(str_porcentaje) > 0 And ShowTotalCheck.CheckState = CheckState.Checked And SecondaryCheckBox.CheckState = CheckState.Checked Then
                    str_texto_total = ConfigTexts.GetText(741582244)
                End If
                If CDbl(str_porcentaje) = 0 And dbl_dto = 0 And ShowTotalCheck.CheckState = CheckState.Checked Then
                    If SecondaryCheckBox.CheckState = CheckState.Checked Then
                        str_texto_total = MessageTexts.GetText(741582309)
                    Else
                        str_texto_total = PromptTexts.GetText(741582261)
                    End If
                End If
                If CDbl(str_porcentaje) = 0 And dbl_dto > 0 And ShowTotalCheck.CheckState = CheckState.Checked Then
                    str_texto_total = MessageTexts.GetText(741582306)
                End If
                ' With SecondaryCheckBox unchecked and a positive percentage, this last check wins
                ' over every earlier one.
                If CDbl(str_porcentaje) > 0 And ShowTotalCheck.CheckState = CheckState.Checked And SecondaryCheckBox.CheckState = CheckState.Unchecked Then
                    str_texto_total = LabelTexts.GetText(741581045)
                End If

                parametroF2_12.ParameterFieldName = SqlTexts.GetText(741582313)
                valorFD2_12.Value = str_texto_total
                parametroF2_12.CurrentValues.Add(valorFD2_12)
                ListadoDeParametros2.Add(parametroF2_12)

                parametroF2_13.ParameterFieldName = TitleTexts.GetText(741582285)
                ' The discount, its amount, the base and the totals go to the report as strings,
                ' not numbers.
                valorFD2_13.Value = str_dto.ToString()
                parametroF2_13.CurrentValues.Add(valorFD2_13)
                ListadoDeParametros2.Add(parametroF2_13)

                parametroF2_14.ParameterFieldName = LabelTexts.GetText(741582239)
                Dim b_secundario As Boolean = SecondaryCheckBox.Checked
                valorFD2_14.Value = b_secundario
                parametroF2_14.CurrentValues.Add(valorFD2_14)
                ListadoDeParametros2.Add(parametroF2_14)

                parametroF2_15.ParameterFieldName = ErrorTexts.GetText(741581924)
                valorFD2_15.Value = str_importe_dto.ToString()
                parametroF2_15.CurrentValues.Add(valorFD2_15)
                ListadoDeParametros2.Add(parametroF2_15)

                parametroF2_16.ParameterFieldName = SqlTexts.GetText(741582310)
                valorFD2_16.Value = str_base.ToString()
                parametroF2_16.CurrentValues.Add(valorFD2_16)
                ListadoDeParametros2.Add(parametroF2_16)

                parametroF2_17.ParameterFieldName = ErrorTexts.GetText(741581925)
                valorFD2_17.Value = str_importe_porcentaje.ToString()
                parametroF2_17.CurrentValues.Add(valorFD2_17)
                ListadoDeParametros2.Add(parametroF2_17)

                parametroF2_18.ParameterFieldName = SqlTexts.GetText(741582311)
                ' Unlike most flags, this one and the offer-conditions flag below are passed as
                ' the strings "True" or "False" produced by CStr.
                valorFD2_18.Value = CStr(FifthCheckBox.Checked)
                parametroF2_18.CurrentValues.Add(valorFD2_18)
                ListadoDeParametros2.Add(parametroF2_18)

                ' False when the table has no rows or its first value is DBNull or Nothing;
                ' otherwise True.
                Dim btn_mostrar_cond_fin_oferta As Boolean = True
                If Ds_Datos.Tables(CaptionTexts.GetText(741580860)).Rows.Count = 0 Then
                    btn_mostrar_cond_fin_oferta = False
                ElseIf Ds_Datos.Tables(QueryTexts.GetText(741582201)).Rows(0)(MiscTexts.GetString(741581355)) Is DBNull.Value Then
                    btn_mostrar_cond_fin_oferta = False
                ElseIf Ds_Datos.Tables(QueryTexts.GetText(741582201)).Rows(0)(MiscTexts.GetString(741581355)) Is Nothing Then
                    btn_mostrar_cond_fin_oferta = False
                End If

                parametroF2_19.ParameterFieldName = ErrorTexts.GetText(741581922)
                valorFD2_19.Value = CStr(btn_mostrar_cond_fin_oferta)
                parametroF2_19.CurrentValues.Add(valorFD2_19)
                ListadoDeParametros2.Add(parametroF2_19)

                parametroF2_20.ParameterFieldName = SqlTexts.GetText(741582308)
                Dim b_sexta_opcion As Boolean = SixthCheckBox.Checked
                valorFD2_20.Value = b_sexta_opcion
                parametroF2_20.CurrentValues.Add(valorFD2_20)
                ListadoDeParametros2.Add(parametroF2_20)

                parametroF2_21.ParameterFieldName = MessageTexts.GetText(741582307)
                Dim str_comercial As String = MessageTexts.GetText(741581149)
                ' Reads the selected item of a combo on Owner, which must be a Lannerix.Lannerix
                ' form. A first column equal to 0 gives a fixed text; otherwise the second
                ' column's text is used. Any failure, such as another owner type or no selection,
                ' falls back to a fixed text instead of aborting the build.
                Try
                    If EleventhCheckBox.Checked Then
                        If CType(CType(Owner, Lannerix.Lannerix).cm_comercial.SelectedItem, DataRowView)(0) = 0 Then
                            str_comercial = SqlTexts.GetText(741581131)
                        Else
                            str_comercial = CType(CType(Owner, Lannerix.Lannerix).cm_comercial.SelectedItem, DataRowView)(1).ToString
                        End If
                    Else
                        str_comercial = SqlTexts.GetText(741581131)
                    End If
                Catch ex As Exception
                    str_comercial = QueryTexts.GetText(741581135)
                End Try
                valorFD2_21.Value = str_comercial
                parametroF2_21.CurrentValues.Add(valorFD2_21)
                ListadoDeParametros2.Add(parametroF2_21)

                parametroF2_22.ParameterFieldName = QueryTexts.GetText(741581942)
                Dim str_Jefe_Producto As String = QueryTexts.GetText(741581135)
                ' Same pattern for another combo on Owner, controlled by TenthCheckBox, with the
                ' same fallback on any exception.
                Try
                    If TenthCheckBox.Checked Then
                        If CType(CType(Owner, Lannerix.Lannerix).cm_jefeproducto.SelectedItem, DataRowView)(0) = 0 Then
                            str_Jefe_Producto = PromptTexts.GetText(741581147)
                        Else
                            str_Jefe_Producto = CType(CType(Owner, Lannerix.Lannerix).cm_jefeproducto.SelectedItem, DataRowView)(1).ToString
                        End If
                    Else
                        str_Jefe_Producto = PromptTexts.GetText(741581147)
                    End If
                Catch ex As Exception
                    str_Jefe_Producto = SqlTexts.GetText(741581131)
                End Try
                valorFD2_22.Value = str_Jefe_Producto
                parametroF2_22.CurrentValues.Add(valorFD2_22)
                ListadoDeParametros2.Add(parametroF2_22)

                parametroF2_23.ParameterFieldName = SqlTexts.GetText(741582307)
                valorFD2_23.Value = str_total_bruto.ToString()
                parametroF2_23.CurrentValues.Add(valorFD2_23)
                ListadoDeParametros2.Add(parametroF2_23)

                parametroF2_24.ParameterFieldName = ErrorTexts.GetText(741581921)
                valorFD2_24.Value = str_total_final.ToString()
                parametroF2_24.CurrentValues.Add(valorFD2_24)
                ListadoDeParametros2.Add(parametroF2_24)

                parametroF2_25.ParameterFieldName = SqlTexts.GetText(741582304)
                Dim soloEnterosGlobal As Boolean = gg_soloEnteros
                valorFD2_25.Value = soloEnterosGlobal
                parametroF2_25.CurrentValues.Add(valorFD2_25)
                ListadoDeParametros2.Add(parametroF2_25)

                parametroF2_26.ParameterFieldName = MiscTexts.GetString(741582210)
                Dim b_cantidades As Boolean = b_mostrar_cantidades
                valorFD2_26.Value = b_cantidades
                parametroF2_26.CurrentValues.Add(valorFD2_26)
                ListadoDeParametros2.Add(parametroF2_26)

                parametroF2_27.ParameterFieldName = PromptTexts.GetText(741582256)
                Dim str_ofertas As String
                If str_idoferta.Trim.Length > 0 Then
                    ' The trimmed ids are used, or a fixed text when they are blank.
                    str_ofertas = str_idoferta.Trim
                Else
                    str_ofertas = ConfigTexts.GetText(741581135)
                End If
                valorFD2_27.Value = str_ofertas
                parametroF2_27.CurrentValues.Add(valorFD2_27)
                ListadoDeParametros2.Add(parametroF2_27)

                parametroF2_28.ParameterFieldName = CaptionTexts.GetText(741582220)
                ' The file name goes to the report as typed, untrimmed; the viewer later receives
                ' the trimmed value.
                Dim str_nombre_fichero As String = FileNameTextBox.Text
                valorFD2_28.Value = str_nombre_fichero
                parametroF2_28.CurrentValues.Add(valorFD2_28)
                ListadoDeParametros2.Add(parametroF2_28)

                parametroF2_29.ParameterFieldName = LabelTexts.GetText(741581903)
                Dim b_hay_entregas As Boolean = False
                If Ds_Datos.Tables(LabelTexts.GetText(741582248)).Rows.Count > 0 Then
                    b_hay_entregas = True
                Else
                    b_hay_entregas = False
                End If
                valorFD2_29.Value = b_hay_entregas
                parametroF2_29.CurrentValues.Add(valorFD2_29)
                ListadoDeParametros2.Add(parametroF2_29)

                parametroF2_30.ParameterFieldName = PromptTexts.GetText(741582259)
                Dim str_iva As String
                ' Uses the VAT text box value if it is not blank, otherwise a fixed default. The
                ' same text is reused in a later parameter.
                If VatTextBox.Text.Trim.Length > 0 Then
                    str_iva = VatTextBox.Text.Trim
                Else
                    str_iva = QueryTexts.GetText(741581446)
                End If
                valorFD2_30.Value = str_iva
                parametroF2_30.CurrentValues.Add(valorFD2_30)
                ListadoDeParametros2.Add(parametroF2_30)

                parametroF2_31.ParameterFieldName = SqlTexts.GetText(741582305)
                ' btn_imp_sup_transporte is the flag computed from the unit amounts in both detail
                ' loops.
                valorFD2_31.Value = btn_imp_sup_transporte
                parametroF2_31.CurrentValues.Add(valorFD2_31)
                ListadoDeParametros2.Add(parametroF2_31)

                parametroF2_32.ParameterFieldName = MessageTexts.GetText(741582305)
                ' The same check box also chose the plan image sizes and the subreport field
                ' height.
                valorFD2_32.Value = ShowHeaderOnAllPagesCheck.Checked
                parametroF2_32.CurrentValues.Add(valorFD2_32)
                ListadoDeParametros2.Add(parametroF2_32)

                parametroF2_33.ParameterFieldName = QueryTexts.GetText(741581941)
                valorFD2_33.Value = PhoneTextBox.Text.Trim
                parametroF2_33.CurrentValues.Add(valorFD2_33)
                ListadoDeParametros2.Add(parametroF2_33)

                parametroF2_34.ParameterFieldName = QueryTexts.GetText(741581938)
                valorFD2_34.Value = ScheduleTextBox.Text.Trim
                parametroF2_34.CurrentValues.Add(valorFD2_34)
                ListadoDeParametros2.Add(parametroF2_34)

                ' Both names are set before the branch; b_existen_entregas only chooses which pair
                ' of texts traducir translates.
                parametroF2_35.ParameterFieldName = QueryTexts.GetText(741581939)
                parametroF2_36.ParameterFieldName = ConfigTexts.GetText(741582242)
                If b_existen_entregas Then
                    valorFD2_35.Value = traducir(ErrorTexts.GetText(741581950))
                    parametroF2_35.CurrentValues.Add(valorFD2_35)
                    ListadoDeParametros2.Add(parametroF2_35)
                    valorFD2_36.Value = traducir(ErrorTexts.GetText(741581951))
                    parametroF2_36.CurrentValues.Add(valorFD2_36)
                    ListadoDeParametros2.Add(parametroF2_36)
                Else
                    valorFD2_35.Value = traducir(QueryTexts.GetText(741581559))
                    parametroF2_35.CurrentValues.Add(valorFD2_35)
                    ListadoDeParametros2.Add(parametroF2_35)
                    valorFD2_36.Value = traducir(QueryTexts.GetText(741581936))
                    parametroF2_36.CurrentValues.Add(valorFD2_36)
                    ListadoDeParametros2.Add(parametroF2_36)
                End If

                parametroF2_37.ParameterFieldName = QueryTexts.GetText(741581937)
                ' Concatenates a fixed text with the selected item of TotalsSymbolComboBox.
                valorFD2_37.Value = CaptionTexts.GetText(741581152) & TotalsSymbolComboBox.SelectedItem
                parametroF2_37.CurrentValues.Add(valorFD2_37)
                ListadoDeParametros2.Add(parametroF2_37)

                parametroF2_38.ParameterFieldName = ErrorTexts.GetText(741581948)
                Dim str_separador_decimal As String = gg_separador_decimal
                valorFD2_38.Value = str_separador_decimal
                parametroF2_38.CurrentValues.Add(valorFD2_38)
                ListadoDeParametros2.Add(parametroF2_38)

                parametroF2_39.ParameterFieldName = MiscTexts.GetString(741582209)
                Dim str_separador_miles As String = gg_separador_miles
                valorFD2_39.Value = str_separador_miles
                parametroF2_39.CurrentValues.Add(valorFD2_39)
                ListadoDeParametros2.Add(parametroF2_39)

                parametroF2_40.ParameterFieldName = LabelTexts.GetText(741581900)
                valorFD2_40.Value = b_mostrar_dto
                parametroF2_40.CurrentValues.Add(valorFD2_40)
                ListadoDeParametros2.Add(parametroF2_40)

                parametroF2_41.ParameterFieldName = ErrorTexts.GetText(741581947)
                ' Combines the VAT text with a separator and a translated label.
                valorFD2_41.Value = str_iva & TitleTexts.GetText(741581155) & traducir(LabelTexts.GetText(741581898))
                parametroF2_41.CurrentValues.Add(valorFD2_41)
                ListadoDeParametros2.Add(parametroF2_41)

                parametroF2_42.ParameterFieldName = TitleTexts.GetText(741581666)
                ' Passed as the value returned by soloEnteros, not converted to a string like the
                ' other totals.
                valorFD2_42.Value = soloEnteros(redondeo(CDec(Ds_Datos.Tables(ErrorTexts.GetText(741582110)).Rows(0)(TitleTexts.GetText(741581069))), -1))
                parametroF2_42.CurrentValues.Add(valorFD2_42)
                ListadoDeParametros2.Add(parametroF2_42)

                parametroF2_43.ParameterFieldName = MessageTexts.GetText(741582276)
                valorFD2_43.Value = str_acabados_resumen
                parametroF2_43.CurrentValues.Add(valorFD2_43)
                ListadoDeParametros2.Add(parametroF2_43)

                parametroF2_44.ParameterFieldName = ConfigTexts.GetText(741582211)
                Dim b_negrita As Boolean = BoldTextCheck.Checked
                valorFD2_44.Value = b_negrita
                parametroF2_44.CurrentValues.Add(valorFD2_44)
                ListadoDeParametros2.Add(parametroF2_44)

                parametroF2_45.ParameterFieldName = PromptTexts.GetText(741582231)
                Dim b_resumen_acabados As Boolean = FinishesSummaryCheck.Checked
                valorFD2_45.Value = b_resumen_acabados
                parametroF2_45.CurrentValues.Add(valorFD2_45)
                ListadoDeParametros2.Add(parametroF2_45)

                PrintWorker.ReportProgress(70)
                ' Fonts are applied to the report object before the data source is bound and
                ' before the viewer receives it.
                ApplyReportFonts(reporte)

                ' The whole DataSet is bound at once, so every table the report reads must already
                ' be in Ds_Datos.
                reporte.SetDataSource(Ds_Datos)
                PrintWorker.ReportProgress(80)
                ' The parameters are set on the viewer, not on the report object, so they take
                ' effect when the viewer displays the report.
                frm_imprimir.ReportViewer.ParameterFieldInfo = ListadoDeParametros2

                frm_imprimir.ReportViewer.ReportSource = reporte
                frm_imprimir.ReportViewer.EnableToolTips = False
                Dim i_ALTURA_Linea As Integer
                ' The field height is chosen by ShowHeaderOnAllPagesCheck, in the report engine's
                ' units, and applied to two field objects inside a subreport.
                If ShowHeaderOnAllPagesCheck.Checked Then
                    i_ALTURA_Linea = 12797
                Else
                    i_ALTURA_Linea = 14817
                End If

                Dim Rpt_Report_Subreport As SubreportObject
                Dim Rpt_Report_Subreport_Rpt_Report_3 As ReportDocument
                Dim Rpt_Report_Subreport_Rpt_Report_3_Ob_des_ofe As FieldObject
                Dim Rpt_Report_Subreport_Rpt_Report_3_Ob_des_ofe_ES As FieldObject
                ' The subreport and its fields are looked up by name. An absent name makes the
                ' indexer or cast fail, which ends the build through the Catch.
                Rpt_Report_Subreport = CType(reporte.ReportDefinition.ReportObjects(TitleTexts.GetText(741582273)), SubreportObject)
                Rpt_Report_Subreport_Rpt_Report_3 = Rpt_Report_Subreport.OpenSubreport(Rpt_Report_Subreport.SubreportName)
                Rpt_Report_Subreport_Rpt_Report_3_Ob_des_ofe = CType(Rpt_Report_Subreport_Rpt_Report_3.ReportDefinition.ReportObjects(LabelTexts.GetText(741581896)), FieldObject)
                Rpt_Report_Subreport_Rpt_Report_3_Ob_des_ofe.Height = i_ALTURA_Linea
                Rpt_Report_Subreport_Rpt_Report_3_Ob_des_ofe_ES = CType(Rpt_Report_Subreport_Rpt_Report_3.ReportDefinition.ReportObjects(ConfigTexts.GetText(741582241)), FieldObject)
                Rpt_Report_Subreport_Rpt_Report_3_Ob_des_ofe_ES.Height = i_ALTURA_Linea
                ' 100 is reported before the dialog opens, while this method is still running.
                PrintWorker.ReportProgress(100)
                ' liberaMemoria runs here, before the dialog, and again after the report is
                ' disposed.
                liberaMemoria()

                ' The progress bar is hidden only on this success path; an earlier exception
                ' leaves it as it was.
                PrintProgressBar.Visible = False

                ' The viewer's texts are translated before it is shown.
                TranslateReportTexts(frm_imprimir, MiscTexts.GetString(741582206))

                ' frm_imprimir receives the list type, the trimmed file name and the report object
                ' itself, so it can use the report while the dialog is open.
                frm_imprimir.g_tipo_Listado = SqlTexts.GetText(741582330)
                frm_imprimir.g_num_Listado = FileNameTextBox.Text.Trim
                frm_imprimir.g_listadoOfertaAceptada = reporte
                ' ShowDialog blocks until the viewer closes. Only then are the form and the report
                ' disposed, in that order, so nothing may use reporte after this point.
                frm_imprimir.ShowDialog()
                frm_imprimir.Dispose()
                reporte.Dispose()
                liberaMemoria()

            Catch ex As Exception
                ' Logs a fixed text, the name of the method where the exception was raised and the
                ' full exception text. Nothing is shown to the user.
                escribirFicheroLog(ErrorTexts.GetText(741581138) & ex.TargetSite.Name & CaptionTexts.GetText(741581152) & ex.ToString)
            End Try

        End Sub

        ''' <summary>
        ''' Builds a command whose text is a query prefix, a single "?" placeholder and a suffix,
        ''' and binds str_valor as the placeholder's value.
        ''' </summary>
        Private Shared Function CrearComandoDescripcion(ByVal str_inicio As String, ByVal str_valor As String, ByVal str_fin As String, ByVal cn As OleDbConnection) As OleDbCommand
            ' If the prefix ends with a quote and the suffix starts with one, both quotes are
            ' removed so the placeholder does not sit inside a string literal. For example, "… =
            ' '" and "' …" become "… = " and " …", giving "… = ? …".
            If str_inicio.EndsWith("'") AndAlso str_fin.StartsWith("'") Then
                str_inicio = str_inicio.Substring(0, str_inicio.Length - 1)
                ' Substring(1) drops only the first character of the suffix, which is the quote
                ' just tested.
                str_fin = str_fin.Substring(1)
            End If
            ' The connection passed in is used as is; it must be open before the caller runs
            ' ExecuteScalar, and nothing here checks that.
            Dim cmd As New OleDbCommand(str_inicio & "?" & str_fin, cn)
            ' OleDb binds parameters by position, not by name, so "?" is only a label; the single
            ' parameter matches the single placeholder.
            cmd.Parameters.AddWithValue("?", str_valor)
            ' The caller owns the returned command; it is not disposed here.
            Return cmd
        End Function

    End Class
End Namespace
