' Resolves the finish parts of one budget detail line against its catalog database, stores each
' part through insertarLineasDetalleAcabados and returns a comma-separated summary of the chosen
' finishes. guardarAcabados finds the catalog file by name and opens it into the shared
' gg_cnCatalogo connection. It then probes optional columns to pick one of eight Acabados queries
' and builds parallel per-entry arrays: labels, style values carrying a True/False flag, and
' RefMat/NombreCopiar pairs. A second pass maps each entry back to its Acabados row, fetches the
' matching part, its order count and its default state code, and inserts it. The shared fields
' gg_ad, gg_cnCatalogo and CurrentCommand are reassigned throughout the call.
Imports System.Data.OleDb
Imports System.IO

Namespace DataLayer
    Partial Public Class DL_General

        ''' <summary>
        ''' Guarda los acabados de la línea de detalle y devuelve su traducción
        ''' </summary>
        ''' <param name="id_linea_detalle">id de la linea detalle</param>
        ''' <param name="id_presupuesto">id del presupuesto</param>
        ''' <param name="catalogo">catalogo</param>
        ''' <param name="refDBF">ref dbf</param>
        ''' <param name="style">style</param>
        ''' <param name="sim_x">simulacion x</param>
        ''' <param name="sim_z">simulacion z </param>
        ''' <param name="alto">plegado alto</param>
        ''' <param name="largo">plegado largo</param>
        ''' <param name="fondo">plegado fondo</param>
        ''' <param name="origalto">plegado origalto</param>
        ''' <param name="origlargo">plegado origlargo</param>
        ''' <param name="origfondo">plegado origfondo</param>
        ''' <param name="p_cortes">plegado cortes</param>
        ''' <param name="p_cambio_frm_catalogo">parámetro opcional</param>
        ''' <returns>traducción de los acabados: String</returns>
        ''' <remarks>cp_Cat_Acabados_Partes, cp_Cat_Acabados_Combinacion</remarks>
        Public Shared Function guardarAcabados(ByVal id_linea_detalle As Integer, ByVal id_presupuesto As Integer, ByVal catalogo As String, ByVal refDBF As String, _
                                               ByVal style As String, _
                                               ByVal sim_x As String, ByVal sim_z As String, ByVal alto As String, _
                                               ByVal largo As String, ByVal fondo As String, ByVal origalto As String, _
                                               ByVal origlargo As String, ByVal origfondo As String, _
                                               ByVal p_cortes As String, Optional ByVal p_cambio_frm_catalogo As Boolean = False) As String
            Dim id_acabado As String = String.Empty
            Dim ds_acabados As New DataSet
            Dim referencia As String = String.Empty
            Dim traduccion As String = String.Empty
            Dim descripcion As String = String.Empty
            Dim descripcion_cambio As String = "Estado"
            Dim descripcion_final As String = ""
            ' Each element ends up as "value|True" or "value|False": one piece of style plus a
            ' flag that decides whether the entry reaches the returned summary.
            Dim tallas() As String = Nothing
            Dim combinacion As Byte() = Nothing
            Dim listaEstilos_Partes() As String = Nothing
            ' True when the entry may be added to the summary. Slots added by ReDim Preserve start
            ' as False, so rows that never set it stay out of the summary.
            Dim listaRefCombi() As Boolean = Nothing
            Dim directoryinfo As System.IO.DirectoryInfo = Nothing
            Dim fichLannerix As System.IO.FileInfo() = Nothing
            Dim bPartesCondicionadas As Boolean = False
            Dim bCpCat_Formulas As Boolean = False
            Dim bCpCat_Formulas_TallasCondicionadas As Boolean = False
            Dim bCpCat_Acabados_bnormal_definido As Boolean = False
            Dim lista_estados_fila As ArrayList
            Dim lista_fila_partes_originales As ArrayList
            Dim lista_filas_calculadas As ArrayList
            Dim referenciaCopiar As String
            ' Holds the state code found for an A row so that later B rows can reuse it. It is
            ' never reset inside the loop, so the most recent A row that found one wins.
            Dim codigoEstadoDefault As String
            Dim bCpCat_Acabados_Partes_Fila As Boolean
            Dim bCpCat_Acabados_Partes_Cambio As Boolean
            Dim nombre_catalogo As String()
            Dim l As Integer
            Dim fila_parte_combi As String
            Dim cad As String
            Dim fila_parte As String
            Dim cad_parte As String
            Dim lista_encontrados_b As ArrayList
            Dim lista_encontrados As ArrayList
            Dim listaStyle As String()
            Dim contador As Integer
            Dim pos As Integer
            Dim bencontradofila As Boolean
            Dim campoEstadoA As String
            Dim campoAlternativoA As String
            Dim campoEstadoB As String
            Dim campoAlternativoB As String
            Dim s As Integer
            Dim cmdProceso As OleDbCommand
            Dim row As DataRow()
            Dim i As Integer
            Dim codigo_estado As String
            Dim resultadoProceso As Integer
            Dim cmdTalla As OleDbCommand
            Dim valorTalla As Object
            Dim listaStyleTallas As String()
            Dim descripcion_raw As Object
            Dim cambio_txt As Object
            Dim cambio_txt_parte As Object
            Dim existe As Object
            Dim ds_aux As DataSet
            Dim ds_aux2 As DataSet
            ' Maps a compacted entry index to its row in the Acabados table. It stays Nothing when
            ' gg_filas_A is empty, and index i is then used directly.
            Dim posOriginales As ArrayList = Nothing
            Try
                ' Looks for catalog files named "<catalogo>_*" and keeps only names with exactly
                ' three underscore-separated parts. For example, "cat_a_b" is rejoined unchanged,
                ' while "cat_a" is ignored. When several names match, the last one enumerated
                ' wins.
                directoryinfo = New DirectoryInfo(gg_rutaCatalogosLanneRix)
                fichLannerix = directoryinfo.GetFiles(catalogo.Trim.ToLower & "_" & "*")
                For Each fichero_catalogo_LanneRix As FileInfo In fichLannerix
                    nombre_catalogo = fichero_catalogo_LanneRix.Name.Split("_"c)
                    If nombre_catalogo.Length = 3 Then
                        referencia = nombre_catalogo(0) & "_" & nombre_catalogo(1) & "_" & nombre_catalogo(2)
                    End If
                Next
                ' When no three-part name matched, referencia is still empty, and the check falls
                ' on the folder path itself. In that case the caller gets this two-part message
                ' instead of a summary.
                If Not System.IO.File.Exists(gg_rutaCatalogosLanneRix & referencia) Then
                    Return "El catálogo ha sido modificado con un formato incorrecto~No se pueden mostrar los acabados"
                End If
                ' Every later query in this method runs on this shared connection. A Nothing
                ' result ends the call with an empty summary.
                gg_cnCatalogo = Conexion(referencia, False)
                If gg_cnCatalogo Is Nothing Then
                    Return ""
                End If

                ' Called before gg_filas_A is tested further down.
                guardarFilasStyle()
                lista_estados_fila = New ArrayList
                lista_fila_partes_originales = New ArrayList
                lista_filas_calculadas = New ArrayList
                ' These three column probes select the query text below. Each probe only changes
                ' which columns the query returns, never which rows it filters.
                If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "cp_Cat_Acabados", "TallaCondicionado") Then
                    bCpCat_Formulas = True
                Else
                    bCpCat_Formulas = False
                End If
                If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "cp_Cat_Acabados", "TallaCondicionadaSim") Then
                    bCpCat_Formulas_TallasCondicionadas = True
                Else
                    bCpCat_Formulas_TallasCondicionadas = False
                End If
                If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "cp_Cat_Acabados", "bnormal_definido") Then
                    bCpCat_Acabados_bnormal_definido = True
                Else
                    bCpCat_Acabados_bnormal_definido = False
                End If

                ' Every variant filters on IdLP = 2 and on RefMat. Only the variants with both
                ' TallaCondicionado and TallaCondicionadaSim absent read Acabados alone; all
                ' others join Formulas and filter on Formulas.RefMat. When bnormal_definido is
                ' absent, a constant 0 column with that name is added. This keeps the
                ' row("bnormal_definido") reads below working, and those reads then give 0 for
                ' every row.
                If bCpCat_Formulas = True Then
                    If bCpCat_Formulas_TallasCondicionadas = True Then
                        If bCpCat_Acabados_bnormal_definido = True Then
                            gg_ad = New OleDbDataAdapter("SELECT Acabados.*,Formulas.TallaCondicionadaSim,Formulas.TallaCondicionadaSimBorrada,Formulas.TallaCondicionadaSimFila,1 AS Expr1 FROM Acabados INNER JOIN Formulas ON (Acabados.IdForm = Formulas.IdForm) WHERE (Formulas.RefMat = ? AND Acabados.IdLP = 2)", gg_cnCatalogo)
                        Else
                            gg_ad = New OleDbDataAdapter("SELECT Acabados.*,Formulas.TallaCondicionadaSim,Formulas.TallaCondicionadaSimBorrada,Formulas.TallaCondicionadaSimFila,0 AS bnormal_definido FROM Acabados INNER JOIN Formulas ON (Acabados.IdForm = Formulas.IdForm) WHERE (Formulas.RefMat = ? AND Acabados.IdLP = 2)", gg_cnCatalogo)
                        End If
                    Else
                        If bCpCat_Acabados_bnormal_definido = True Then
                            gg_ad = New OleDbDataAdapter("SELECT Acabados.*,Formulas.TallaCondicionado,Formulas.TallaCondicionadoBorrado,Formulas.TallaCondicionadoFila,1 AS Expr1 FROM Acabados INNER JOIN Formulas ON (Acabados.IdForm = Formulas.IdForm) WHERE (Formulas.RefMat = ? AND Acabados.IdLP = 2)", gg_cnCatalogo)
                        Else
                            gg_ad = New OleDbDataAdapter("SELECT Acabados.*,Formulas.TallaCondicionado,Formulas.TallaCondicionadoBorrado,Formulas.TallaCondicionadoFila,0 AS bnormal_definido FROM Acabados INNER JOIN Formulas ON (Acabados.IdForm = Formulas.IdForm) WHERE (Formulas.RefMat = ? AND Acabados.IdLP = 2)", gg_cnCatalogo)
                        End If
                    End If
                Else
                    If bCpCat_Formulas_TallasCondicionadas = True Then
                        If bCpCat_Acabados_bnormal_definido = True Then
                            gg_ad = New OleDbDataAdapter("SELECT Acabados.*,Formulas.TallaCondicionadaSim,1 AS Expr1 FROM Acabados INNER JOIN Formulas ON (Acabados.IdForm = Formulas.IdForm) WHERE (Formulas.RefMat = ? AND Acabados.IdLP = 2)", gg_cnCatalogo)
                        Else
                            gg_ad = New OleDbDataAdapter("SELECT Acabados.*,Formulas.TallaCondicionadaSim,0 AS bnormal_definido FROM Acabados INNER JOIN Formulas ON (Acabados.IdForm = Formulas.IdForm) WHERE (Formulas.RefMat = ? AND Acabados.IdLP = 2)", gg_cnCatalogo)
                        End If
                    Else
                        If bCpCat_Acabados_bnormal_definido = True Then
                            gg_ad = New OleDbDataAdapter("SELECT Acabados.*,Acabados.Estado,Acabados.CodigoEstadoDefault,Acabados.Borrado,Acabados.CodigoEstadoDefaultB,Acabados.Filtro,Acabados.Fila,1 AS Expr1 FROM Acabados WHERE (Acabados.RefMat = ? AND Acabados.IdLP = 2)", gg_cnCatalogo)
                        Else
                            gg_ad = New OleDbDataAdapter("SELECT Acabados.*,Acabados.Estado,Acabados.CodigoEstadoDefault,Acabados.Borrado,Acabados.CodigoEstadoDefaultB,Acabados.Filtro,Acabados.Fila,0 AS bnormal_definido FROM Acabados WHERE (Acabados.RefMat = ? AND Acabados.IdLP = 2)", gg_cnCatalogo)
                        End If
                    End If
                End If
                ' OleDb binds "?" placeholders by position, so the name given here is only a
                ' label. The order in which parameters are added must follow the placeholders.
                gg_ad.SelectCommand.Parameters.AddWithValue("@RefMat", refDBF)

                gg_ad.Fill(ds_acabados, "Acabados")

                ' With no finish rows there is nothing to store, so the result is an empty
                ' summary.
                If ds_acabados.Tables("Acabados").Rows.Count = 0 Then
                    Return ""
                End If

                ' Loaded once in full and filtered in memory for each entry in the second loop.
                gg_ad = New OleDbDataAdapter("SELECT TallasCondicionadas.*,TallasCondicionadas.Fila AS Expr1 FROM TallasCondicionadas", gg_cnCatalogo)
                gg_ad.Fill(ds_acabados, "TallasCondicionadas")
                Dim listas(,) As String = Nothing
                Dim activos() As Boolean = Nothing
                Dim afectaTodo() As Boolean = Nothing

                ' Builds one slot per Acabados row in each parallel array. Index l here is the
                ' same row index that k refers to later.
                For l = 0 To ds_acabados.Tables("Acabados").Rows.Count - 1
                    ' ReDim Preserve can only resize the last dimension, which is why the entry
                    ' index is the second subscript of listas.
                    ReDim Preserve listas(1, l)
                    ReDim Preserve listaEstilos_Partes(l)
                    ReDim Preserve listaRefCombi(l)
                    ' listas(0, l) holds RefMat, used in the combination check. listas(1, l) holds
                    ' NombreCopiar, used in the part lookups.
                    listas(0, l) = ds_acabados.Tables("Acabados").Rows(l)("RefMat")
                    listas(1, l) = ds_acabados.Tables("Acabados").Rows(l)("NombreCopiar")
                    ' Both lists receive the same Fila value. One is passed as the state row and
                    ' the other as the original row when the part is inserted.
                    lista_estados_fila.Add(ds_acabados.Tables("Acabados").Rows(l)("Fila"))
                    lista_fila_partes_originales.Add(ds_acabados.Tables("Acabados").Rows(l)("Fila"))
                    lista_filas_calculadas.Add(ds_acabados.Tables("Acabados").Rows(l)("FilaCalculada"))

                    ' activos keeps bAcabado, and rows where it is True are skipped entirely in
                    ' the second loop.
                    If bCpCat_Formulas = True Then
                        ReDim Preserve activos(l)
                        activos(l) = ds_acabados.Tables("Acabados").Rows(l)("bAcabado")
                        ' Rows flagged bnormal_definido get an empty label and keep listaRefCombi
                        ' False, so they never appear in the summary.
                        If ds_acabados.Tables("Acabados").Rows(l)("bnormal_definido") = True Then
                            listaEstilos_Partes(l) = ""
                        Else
                            ' The state code defaults to "Estado" here, but to an empty string in
                            ' the no-formula branch below. A non-blank CodigoAlternativo replaces
                            ' it in either branch.
                            fila_parte_combi = IIf(ds_acabados.Tables("Acabados").Rows(l)("CodigoEstadoGenerico") Is DBNull.Value, "Estado", ds_acabados.Tables("Acabados").Rows(l)("CodigoEstadoGenerico"))
                            cad = ""
                            If bCpCat_Acabados_bnormal_definido = True Then
                                cad = IIf(ds_acabados.Tables("Acabados").Rows(l)("CodigoAlternativo") Is DBNull.Value, "", ds_acabados.Tables("Acabados").Rows(l)("CodigoAlternativo"))
                            End If
                            If cad.Trim.Length > 0 Then
                                fila_parte_combi = cad.Trim
                            End If
                            ' The translation column is built from the preferred language plus
                            ' "_Combinación", for example "<idioma>_Combinación".
                            listaEstilos_Partes(l) = traducir("cp_Cat_Acabados_combi", ds_acabados.Tables("Acabados").Rows(l)("MaterialCp_Cat_Acabados_Partes_combi"), fila_parte_combi, gg_cnCatalogo, gg_idiomaBBDDPreferencias & "_" & "Combinación")
                            listaRefCombi(l) = True
                        End If
                    Else
                        fila_parte = IIf(ds_acabados.Tables("Acabados").Rows(l)("CodigoEstadoGenerico") Is DBNull.Value, "", ds_acabados.Tables("Acabados").Rows(l)("CodigoEstadoGenerico"))
                        cad_parte = ""
                        If bCpCat_Acabados_bnormal_definido = True Then
                            cad_parte = IIf(ds_acabados.Tables("Acabados").Rows(l)("CodigoAlternativo") Is DBNull.Value, "", ds_acabados.Tables("Acabados").Rows(l)("CodigoAlternativo"))
                        End If
                        If cad_parte.Trim.Length > 0 Then
                            fila_parte = cad_parte.Trim
                        End If
                        listaEstilos_Partes(l) = traducir("cp_Cat_Acabados_combi", ds_acabados.Tables("Acabados").Rows(l)("MaterialCp_Cat_Acabados_Partes_combi"), fila_parte, gg_cnCatalogo, gg_idiomaBBDDPreferencias & "_" & "Combinación")
                        listaRefCombi(l) = True
                    End If
                    ' afectaTodo decides, per Acabados row, whether the TallaCondicionadaSim
                    ' comparison in the second loop is attempted.
                    If bCpCat_Formulas_TallasCondicionadas = True Then
                        ReDim Preserve afectaTodo(l)
                        afectaTodo(l) = ds_acabados.Tables("Acabados").Rows(l)("bnormal_definido")
                    End If
                Next

                ' When gg_filas_A has entries, the arrays are rebuilt so that only rows whose Fila
                ' starts with A or B remain. Otherwise every style piece is kept, each flagged
                ' False.
                If gg_filas_A.Count > 0 Then
                    lista_encontrados = New ArrayList
                    lista_encontrados_b = New ArrayList
                    ' Fills both ArrayLists in place, and they are read below by membership tests.
                    recuperarCondicionados(listas, lista_estados_fila, style, lista_encontrados, lista_encontrados_b)
                    If style.Trim.Length > 0 Then
                        ' Style pieces are taken in order, so piece n belongs to Acabados row n.
                        listaStyle = Split(style.Trim, "|")
                        tallas = Split(style.Trim, "~")
                        contador = 0
                        posOriginales = New ArrayList
                        ' Compacts the arrays to A/B rows only. For example, Fila values
                        ' {"A1","X","B2"} with style "10|20|30" give tallas {"10|…","30|…"} and
                        ' posOriginales {0,2}. Rows beyond the number of style pieces are dropped.
                        For pos = 0 To lista_estados_fila.Count - 1
                            If pos < listaStyle.Length Then
                                bencontradofila = False
                                ' An A row counts as found when its Fila is in
                                ' lista_encontrados_b. A B row is checked against
                                ' lista_encontrados instead.
                                If lista_estados_fila(pos).Substring(0, 1) = "A" Then
                                    If lista_encontrados_b.IndexOf(lista_estados_fila(pos)) <> -1 Then
                                        bencontradofila = True
                                    End If
                                    ReDim Preserve tallas(contador)
                                    ' Concatenating a Boolean yields "True" or "False", which
                                    ' CBool parses back before the summary step.
                                    tallas(contador) = listaStyle(pos) & "|" & bencontradofila
                                    ' In this branch RefMat is blanked and NombreCopiar becomes
                                    ' the literal kind, "A" or "B". That kind is then the
                                    ' NombreCopiar value used in the part queries.
                                    ReDim Preserve listas(1, contador)
                                    listas(0, contador) = ""
                                    listas(1, contador) = "A"
                                    ReDim Preserve listaEstilos_Partes(contador)
                                    ReDim Preserve listaRefCombi(contador)
                                    campoEstadoA = IIf(ds_acabados.Tables("Acabados").Rows(pos)("CodigoEstadoGenerico") Is DBNull.Value, "Estado", ds_acabados.Tables("Acabados").Rows(pos)("CodigoEstadoGenerico"))
                                    campoAlternativoA = ""
                                    If bCpCat_Acabados_bnormal_definido = True Then
                                        campoAlternativoA = IIf(ds_acabados.Tables("Acabados").Rows(pos)("CodigoAlternativo") Is DBNull.Value, "", ds_acabados.Tables("Acabados").Rows(pos)("CodigoAlternativo"))
                                    End If
                                    If campoAlternativoA.Trim.Length > 0 Then
                                        campoEstadoA = campoAlternativoA.Trim
                                    End If
                                    ' A rows translate against "cp_Cat_Acabados" with the default
                                    ' "Estado". B rows, below, use "cp_Cat_Acabados_combi" with an
                                    ' empty default.
                                    listaEstilos_Partes(contador) = traducir("cp_Cat_Acabados", ds_acabados.Tables("Acabados").Rows(pos)("MaterialCp_Cat_Acabados_Partes_combi"), campoEstadoA, gg_cnCatalogo, gg_idiomaBBDDPreferencias & "_" & "Combinación")
                                    listaRefCombi(contador) = bencontradofila
                                    ' Records which Acabados row this compacted entry came from,
                                    ' for lookups by k in the second loop.
                                    posOriginales.Add(pos)
                                    contador = contador + 1
                                ElseIf lista_estados_fila(pos).Substring(0, 1) = "B" Then
                                    If lista_encontrados.IndexOf(lista_estados_fila(pos)) <> -1 Then
                                        bencontradofila = True
                                    End If
                                    ReDim Preserve tallas(contador)
                                    tallas(contador) = listaStyle(pos) & "|" & bencontradofila
                                    ReDim Preserve listas(1, contador)
                                    listas(0, contador) = ""
                                    listas(1, contador) = "B"
                                    ReDim Preserve listaEstilos_Partes(contador)
                                    ReDim Preserve listaRefCombi(contador)
                                    campoEstadoB = IIf(ds_acabados.Tables("Acabados").Rows(pos)("CodigoEstadoGenerico") Is DBNull.Value, "", ds_acabados.Tables("Acabados").Rows(pos)("CodigoEstadoGenerico"))
                                    campoAlternativoB = ""
                                    If bCpCat_Acabados_bnormal_definido = True Then
                                        ' A non-blank CodigoAlternativo replaces
                                        ' CodigoEstadoGenerico in the next step.
                                        campoAlternativoB = IIf(ds_acabados.Tables("Acabados").Rows(pos)("CodigoAlternativo") Is DBNull.Value, "", ds_acabados.Tables("Acabados").Rows(pos)("CodigoAlternativo"))
                                    End If
                                    If campoAlternativoB.Trim.Length > 0 Then
                                        campoEstadoB = campoAlternativoB.Trim
                                    End If
                                    listaEstilos_Partes(contador) = traducir("cp_Cat_Acabados_combi", ds_acabados.Tables("Acabados").Rows(pos)("MaterialCp_Cat_Acabados_Partes_combi"), campoEstadoB, gg_cnCatalogo, gg_idiomaBBDDPreferencias & "_" & "Combinación")
                                    listaRefCombi(contador) = bencontradofila
                                    posOriginales.Add(pos)
                                    contador = contador + 1
                                End If
                            End If
                        Next
                    End If
                Else
                    ' bPartesCondicionadas is only evaluated in this branch, so the A/B
                    ' combination check below never runs after the compaction above.
                    bPartesCondicionadas = comprobarPartesPosibles(referencia)
                    If style.Trim.Length > 0 Then
                        tallas = Split(style.Trim, "|")
                        ' Each piece is flagged False. For example, "10|20" becomes
                        ' {"10|False","20|False"}, and a piece reaches the summary only if the
                        ' TallaCondicionadaSim match turns its flag True.
                        For s = 0 To tallas.Length - 1
                            tallas(s) = tallas(s) & "|False"
                        Next
                    End If
                End If

                referenciaCopiar = ""
                bCpCat_Acabados_Partes_Fila = False
                bCpCat_Acabados_Partes_Cambio = False
                ' These probes choose whether parts are matched by FilaCondicionada or by Talla,
                ' and whether a change text is read.
                If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "cp_Cat_Acabados_Partes", "FilaCondicionada") Then
                    bCpCat_Acabados_Partes_Fila = True
                End If
                If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "cp_Cat_Acabados_Partes", "Cambio_descripcion_txt") Then
                    bCpCat_Acabados_Partes_Cambio = True
                End If
                codigoEstadoDefault = ""
                ' Second pass. i indexes the compacted arrays (tallas, listas, labels), while k
                ' indexes rows of Acabados and the per-row lists.
                For i = 0 To tallas.Length - 1
                    Dim k As Integer = i
                    If posOriginales IsNot Nothing AndAlso i < posOriginales.Count Then
                        k = CInt(posOriginales(i))
                    End If
                    ' Rows marked bAcabado are not stored and add nothing to the summary.
                    If bCpCat_Formulas AndAlso Not IsNothing(activos) AndAlso activos(k) Then
                        Continue For
                    End If
                    ' Only materials with more than one TallasCondicionadas row are processed.
                    ' With zero or one matching row, the entry is neither inserted nor summarised.
                    row = ds_acabados.Tables("TallasCondicionadas").Select("MaterialCp_Cat_Acabados_Partes_combi = " & ds_acabados.Tables("Acabados").Rows(k)("MaterialCp_Cat_Acabados_Partes_combi"))
                    If row.Length > 1 Then
                        Try
                            ' The scalar is compared with style piece k. On a numeric match the
                            ' entry's flag becomes True. For example, style "10|20", k = 1 and a
                            ' value of 20 give "20|True".
                            If bCpCat_Formulas_TallasCondicionadas AndAlso afectaTodo(k) Then
                                cmdTalla = New OleDbCommand("SELECT TallaCondicionadaSim FROM TallasCondicionadas WHERE Fila = ? AND NombreCopiar = ? ORDER BY Fila", gg_cnCatalogo)
                                cmdTalla.Parameters.AddWithValue("@Fila", ds_acabados.Tables("Acabados").Rows(k)("FilaCondicionada"))
                                cmdTalla.Parameters.AddWithValue("@NombreCopiar", listas(1, i))
                                valorTalla = cmdTalla.ExecuteScalar()
                                If Not IsDBNull(valorTalla) AndAlso valorTalla IsNot Nothing AndAlso IsNumeric(valorTalla) Then
                                    listaStyleTallas = Split(style.Trim, "|")
                                    If IsNumeric(listaStyleTallas(k)) AndAlso CInt(valorTalla) = CInt(listaStyleTallas(k)) Then
                                        tallas(i) = listaStyleTallas(k) & "|True"
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' A failure here is logged and the entry is still processed with its
                            ' current flag.
                            escribirFicheroLog("~No se han calculado los acabados: " & ex.TargetSite.Name & "~" & ex.ToString)
                        End Try
                        ' With the FilaCondicionada column, the part is matched on
                        ' FilaCondicionada; without it, on Talla. The style value before the "|"
                        ' is used in both cases.
                        If bCpCat_Acabados_Partes_Fila Then
                            If bCpCat_Acabados_Partes_Cambio Then
                                gg_ad = New OleDbDataAdapter("SELECT IdAcabado, Descripcion, Descripcion_raw, Cambio_descripcion_txt, Imagen FROM cp_Cat_Acabados_Partes WHERE FilaCondicionada = ? AND NombreCopiar = ?", gg_cnCatalogo)
                            Else
                                gg_ad = New OleDbDataAdapter("SELECT IdAcabado, Descripcion, Descripcion_raw, Imagen FROM cp_Cat_Acabados_Partes WHERE FilaCondicionada = ? AND NombreCopiar = ?", gg_cnCatalogo)
                            End If
                            gg_ad.SelectCommand.Parameters.AddWithValue("@FilaCondicionada", tallas(i).Split("|"c)(0))
                            gg_ad.SelectCommand.Parameters.AddWithValue("@NombreCopiar", listas(1, i))
                            ' Fill appends to the same DataTable on every pass. That is why the
                            ' table is cleared after each entry: otherwise Rows(0) would still be
                            ' an earlier part.
                            gg_ad.Fill(ds_acabados, "cp_Cat_Acabados_Partes")
                            If ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows.Count = 0 Then
                                Continue For
                            End If
                            ' Only the first matching part row is used.
                            id_acabado = ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows(0)("IdAcabado")
                            descripcion = traducir("cp_Cat_Acabados_Partes", id_acabado, ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows(0)("Descripcion"), gg_cnCatalogo, gg_idiomaBBDDPreferencias & "_Descripcion")
                            descripcion_final = descripcion
                            descripcion_raw = ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows(0)("Descripcion_raw")
                            ' Precedence for the stored text is as follows. The translated
                            ' Descripcion comes first, then a non-blank Descripcion_raw replaces
                            ' it, and then a non-blank change text replaces both.
                            If descripcion_raw IsNot DBNull.Value AndAlso descripcion_raw IsNot Nothing AndAlso CStr(descripcion_raw).Trim.Length > 0 Then
                                descripcion = traducir("cp_Cat_Acabados_Partes", id_acabado, ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows(0)("Descripcion_raw"), gg_cnCatalogo, gg_idiomaBBDDPreferencias & "_Descripcion")
                                descripcion_final = descripcion
                            End If
                            If bCpCat_Acabados_Partes_Cambio Then
                                descripcion_final = descripcion
                                ' ToString turns a DBNull into an empty string, so the length test
                                ' is what filters out missing change texts.
                                cambio_txt = ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows(0)("Cambio_descripcion_txt").ToString
                                If cambio_txt IsNot DBNull.Value AndAlso cambio_txt IsNot Nothing AndAlso CStr(cambio_txt).Trim.Length > 0 Then
                                    descripcion_cambio = traducir("cp_Cat_Acabados_Partes", id_acabado, cambio_txt, gg_cnCatalogo, gg_idiomaBBDDPreferencias & "_Cambio")
                                    descripcion_final = descripcion_cambio
                                End If
                            End If
                        Else
                            If bCpCat_Acabados_Partes_Cambio Then
                                gg_ad = New OleDbDataAdapter("SELECT IdAcabado, Descripcion, Cambio_descripcion_txt, Imagen FROM cp_Cat_Acabados_Partes WHERE Talla = ? AND NombreCopiar = ?", gg_cnCatalogo)
                            Else
                                gg_ad = New OleDbDataAdapter("SELECT IdAcabado, Descripcion, Imagen FROM cp_Cat_Acabados_Partes WHERE Talla = ? AND NombreCopiar = ?", gg_cnCatalogo)
                            End If
                            gg_ad.SelectCommand.Parameters.AddWithValue("@Talla", tallas(i).Split("|"c)(0))
                            gg_ad.SelectCommand.Parameters.AddWithValue("@NombreCopiar", listas(1, i))
                            gg_ad.Fill(ds_acabados, "cp_Cat_Acabados_Partes")
                            If ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows.Count = 0 Then
                                Continue For
                            End If
                            id_acabado = ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows(0)("IdAcabado")
                            ' In the Talla branch, both the description and the change text are
                            ' stored untranslated.
                            descripcion = ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows(0)("Descripcion")
                            descripcion_final = descripcion
                            If bCpCat_Acabados_Partes_Cambio Then
                                cambio_txt_parte = ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows(0)("Cambio_descripcion_txt").ToString
                                If cambio_txt_parte IsNot DBNull.Value AndAlso cambio_txt_parte IsNot Nothing AndAlso CStr(cambio_txt_parte).Trim.Length > 0 Then
                                    descripcion_cambio = CStr(cambio_txt_parte)
                                    descripcion_final = descripcion_cambio
                                End If
                            End If
                        End If
                        ' For a first pass with no reference yet, the first entry with
                        ' NombreCopiar "A" supplies referenciaCopiar. Later B entries are kept
                        ' only if cp_Cat_Acabados_Combinacion pairs that reference with their
                        ' RefMat. B entries seen before any A entry pass unchecked.
                        If bPartesCondicionadas Then
                            If referenciaCopiar.Trim.Length = 0 Then
                                If listas(1, i) = "A" Then
                                    referenciaCopiar = id_acabado
                                End If
                            ElseIf listas(1, i) = "B" Then
                                CurrentCommand = gg_cnCatalogo.CreateCommand
                                CurrentCommand.CommandText = "SELECT COUNT(*) FROM cp_Cat_Acabados_Combinacion WHERE IdAcabado = ? AND RefMat = ?"
                                CurrentCommand.Parameters.AddWithValue("@IdAcabado", referenciaCopiar)
                                CurrentCommand.Parameters.AddWithValue("@RefMat", listas(0, i))
                                existe = CurrentCommand.ExecuteScalar
                                If existe IsNot DBNull.Value AndAlso existe = 0 Then
                                    ' Clearing before skipping keeps this rejected part from being
                                    ' read as Rows(0) for the next entry.
                                    ds_acabados.Tables("cp_Cat_Acabados_Partes").Clear()
                                    Continue For
                                End If
                            End If
                        End If
                        combinacion = ds_acabados.Tables("cp_Cat_Acabados_Partes").Rows(0)("Imagen")
                        cmdProceso = gg_cnCatalogo.CreateCommand
                        Try
                            ' The count of order rows for this Fila and part is passed to the
                            ' insert as resultadoProceso.
                            cmdProceso.CommandText = "SELECT COUNT(*) FROM cp_Cat_Acabados_Partes_Orden WHERE Fila = ? AND IdAcabado = ?"
                            cmdProceso.Parameters.AddWithValue("@Fila", lista_fila_partes_originales(k))
                            cmdProceso.Parameters.AddWithValue("@IdAcabado", id_acabado)
                        Catch ex As Exception
                        End Try
                        resultadoProceso = CInt(cmdProceso.ExecuteScalar)
                        codigo_estado = ""
                        ' Default state codes are looked up only when
                        ' cp_Cat_Acabados_Partes_Defecto exists; otherwise an empty code is
                        ' stored.
                        If DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, "cp_Cat_Acabados_Partes_Defecto") Then
                            ' A B row reuses the code remembered from an earlier A row. Only when
                            ' none is remembered does it read CodigoEstadoDefault for its own
                            ' part, taking the first of one or more rows.
                            If lista_filas_calculadas(k) = "B" Then
                                If codigoEstadoDefault.Trim.Length > 0 Then
                                    codigo_estado = codigoEstadoDefault
                                Else
                                    ds_aux = New DataSet
                                    gg_ad.SelectCommand = New OleDbCommand("SELECT CodigoEstadoDefault FROM cp_Cat_Acabados_Partes_Defecto WHERE IdAcabado = ?", gg_cnCatalogo)
                                    gg_ad.SelectCommand.Parameters.AddWithValue("@IdAcabado", id_acabado)
                                    gg_ad.Fill(ds_aux, "cp_Cat_Acabados_Partes_Defecto")
                                    If ds_aux.Tables("cp_Cat_Acabados_Partes_Defecto").Rows.Count >= 1 Then
                                        codigo_estado = ds_aux.Tables("cp_Cat_Acabados_Partes_Defecto").Rows(0)("CodigoEstadoDefault")
                                    End If
                                End If
                            ElseIf lista_filas_calculadas(k) = "A" Then
                                ' An A row takes CodigoEstado only when exactly one default row
                                ' exists. It then remembers that code for the B rows that follow
                                ' it in loop order.
                                ds_aux2 = New DataSet
                                gg_ad.SelectCommand = New OleDbCommand("SELECT CodigoEstado FROM cp_Cat_Acabados_Partes_Defecto WHERE IdAcabado = ?", gg_cnCatalogo)
                                gg_ad.SelectCommand.Parameters.AddWithValue("@IdAcabado", id_acabado)
                                gg_ad.Fill(ds_aux2, "cp_Cat_Acabados_Partes_Defecto")
                                If ds_aux2.Tables("cp_Cat_Acabados_Partes_Defecto").Rows.Count = 1 Then
                                    codigo_estado = ds_aux2.Tables("cp_Cat_Acabados_Partes_Defecto").Rows(0)("CodigoEstado")
                                    codigoEstadoDefault = codigo_estado
                                End If
                            End If
                        End If
                        ' Stores the entry using the compacted values at i and the per-row values
                        ' at k. The flag text after "|" is passed as "True" or "False".
                        insertarLineasDetalleAcabados(id_presupuesto, id_linea_detalle, listaEstilos_Partes(i).Trim, descripcion_final.Trim, combinacion, lista_fila_partes_originales(k), lista_filas_calculadas(k), id_acabado, resultadoProceso, tallas(i).Split("|"c)(0), tallas(i).Split("|"c)(1), lista_estados_fila(k), codigo_estado)
                        ' Only flagged entries allowed by listaRefCombi reach the summary. When
                        ' there are several labels, each is written as "label: description, ".
                        If CBool(tallas(i).Split("|"c)(1)) AndAlso listaRefCombi(i) Then
                            If listaEstilos_Partes.Length > 1 Then
                                traduccion = traduccion & listaEstilos_Partes(i).Trim & ": " & descripcion_final.Trim & ", "
                            Else
                                traduccion = traduccion & descripcion_final.Trim & ", "
                            End If
                        End If
                        ' Leaves the table empty for the next entry's Fill.
                        ds_acabados.Tables("cp_Cat_Acabados_Partes").Clear()
                    End If
                Next
                ' Drops the trailing separator. For example, "Frente: Roble, Tirador: Inox, " is
                ' trimmed to end in ",", and that last character is then removed.
                If traduccion.Trim.Length > 0 Then
                    traduccion = traduccion.Trim.Substring(0, traduccion.Trim.Length - 1).Trim
                End If
                Return traduccion
            Catch ex As Exception
                ' Any failure is logged and ends the call with an empty summary, which is the same
                ' result as having no data.
                escribirFicheroLog("~No se han calculado los acabados: " & ex.TargetSite.Name & "~" & ex.ToString)
                Return ""
            End Try
        End Function

    End Class
End Namespace
