Imports DataLayer.DL_General
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Imports System.Drawing.Drawing2D
Imports System.Text
Imports RichTextBoxLinks
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports App.Text
Imports Lookup

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form

    ''' <summary>
    ''' Groups the budget lines in tablaOrig and saves every resulting detail line. With
    ''' p_solo_insertar False it runs the whole pipeline. First, top-level lines go into tablaOrig2,
    ''' with identical lines merged. Next, parent lines are merged when their children match. Then
    ''' tablaPadres is built with sequential codes, and tablaFinal folds catalogue group elements
    ''' into their group line. Last, each final row is inserted. With p_solo_insertar True every row
    ''' of tablaOrig is inserted as it stands. Rows of tablaOrig are written to and AcceptChanges is
    ''' called on them, so the caller's table is changed by this call.
    ''' </summary>
    Public Sub Agrupar(ByVal tablaOrig As DataTable, Optional ByVal p_solo_insertar As Boolean = False)
        ' pos_p, pos_e and pos_m are never assigned anywhere in this method. Every call to
        ' insertarLineasDetalle in both loops therefore passes the Integer default of 0 for all
        ' three. A maintainer who wants real values there must assign them before the insert
        ' calls.
        Dim pos_e, pos_m, pos_p As Integer
        Dim acabados As String
        Dim ancho As Double
        Dim unidades As Integer
        Dim referencia, id_st, posicion, id_padre, udmob, numero As String
        Dim exc_descripcion As Boolean
        Dim exc_color As Boolean = False
        Dim FLAG_KK As Boolean
        Dim FLAG_ZZZ As Boolean = False
        FLAG_KK = False
        Dim FLAG_ZZ As Boolean = False
        Dim fondo As Double
        Dim E12, lb, pre As String
        Dim cat, catpro_id As Integer
        Dim referencia_tabla As String
        Dim Nivel As Integer
        Dim exc_referencia As Boolean = False
        exc_descripcion = False
        Dim pMAT, pUFI, cper, puhor, ppter, ppma, puver, alto As Double
        Dim pvp_red, E1_coste, proveedor As String
        Dim exc_precio As Boolean = False
        ' Most locals get a starting value here from the lookup tables, and each loop then reads
        ' them again from its current row before use. A starting value can reach an insert only
        ' through a local that a loop sets conditionally. E4 further down is the clearest case of
        ' that.
        lb = Lookup.LookupTables.GetString(741581125)
        pre = Tables.GetString(741581146)
        Dim E1_precio_min, E1_descripcion, E2 As String
        Dim CU, coste, PORC_CU As Double
        Dim E11 As String
        Dim imagen() As Byte
        Dim PRECIO_P As Double
        Dim E3, E4 As String
        Dim cantidad, pm, ppm, pltr, coef_PPVMM As Double
        Dim descripcion, udalt, observaciones, udmat, E5, id_tabla, PRECIO2_P, PPV As String
        Dim codfab As String = TextTables.GetString(741581123)
        ' The numeric locals start at zero. Both insert loops assign each of them again from the
        ' current row before passing them on, so these zeros are not themselves saved.
        cantidad = 0
        ppm = 0
        pm = 0
        cper = 0
        coef_PPVMM = 0
        PRECIO_P = 0
        pvp_red = LookupTables2.GetString(741581166)
        pMAT = 0
        pUFI = 0
        puver = 0
        puhor = 0
        acabados = SymbolTable.GetString(741581149)
        posicion = DelimiterTable.GetString(741581131)
        E11 = LookupTables3.GetString(741581135)
        E12 = SymbolTable.GetString(741581149)
        pltr = 0
        ppter = 0
        ppma = 0
        E1_descripcion = SymbolTable.GetString(741581149)
        E1_coste = Lexicon.GetString(741581126)
        E1_precio_min = Lookup.LookupTables.GetString(741581142)
        E3 = Tables.GetString(741581156)
        ' In both insert loops, E4 is assigned only when its column is not DBNull. A DBNull row
        ' keeps the E4 left by the previous row, and for the first such row in a run it keeps this
        ' starting value. Resetting E4 inside the loops would change what those rows save.
        E4 = TextTables.GetString(741581123)
        E2 = Delimiters.GetString(741581135)
        ' es_linea_hija, id_st and referencia_tabla are read again from each row just before every
        ' insert, so these starting values are not themselves saved.
        Dim es_linea_hija As Boolean = False
        id_st = Delimiters.GetString(741581135)
        referencia_tabla = LookupTables2.GetString(741581151)

        Dim ica As Integer
        Dim E13 As String
        ' ArrInsertadas holds composite text keys for lines that catalogue grouping has already
        ' consumed. Membership is tested with ArrayList.Contains, which compares the strings by
        ' value, so a key matches only if it is built character for character the same.
        Dim ArrInsertadas As ArrayList
        Dim num_agrupadas As Integer
        Dim rows_cabecera(), rows_z() As DataRow
        Dim num_lineas_insertadas As Integer
        Dim posicion_z As String
        Dim aplicar_funcion As Boolean
        Dim dsGrupo As DataSet
        Dim rows_base(), rows_hijos(), row(), row_2_insertar() As DataRow
        ' FLAG_DIFERENTE holds the outcome of comparing one new parent's children with one
        ' existing candidate's children. True means at least one new child found no partner, so
        ' the parent must stay a separate group.
        Dim FLAG_DIFERENTE As Boolean
        ' arrCoincidencias has one entry per new child. Each entry holds either the index, as
        ' text, of the existing child it was paired with, or one of the marker strings written in
        ' the comparison loop. The marker for no partner is what the final scan looks for.
        Dim arrCoincidencias() As String
        Dim posicion_ultima, lista_posiciones, ref_z, codfab_z As String
        Dim tablaOrig2, tablaPadres, tablaFinal As DataTable
        Dim FLG_CON_, FLG_PP_, FLG_AP_, igc As Boolean
        Dim desc_temp, descripcion_temporal, descripcion_, fase_ As String
        Dim num_agrupado As Integer
        Dim pm_ant, pma, pv, ppv_ant As Double
        Dim rows_existentes() As DataRow
        Dim FLG_CON_2, FLG_PP_2, FLG_AP_2, igc2 As Boolean
        Dim desc_temp2, descripcion_temporal2, descripcion2_, fase2_ As String
        Dim id_existente As Integer
        Dim rows_hijos_existente() As DataRow
        Dim campo1_h, campo2_h, campo3_h, campo4_h, campo5_h, campo6_h, campo7_h, campo8_h As String
        Dim campo1_e, campo2_e, campo3_e, campo4_e, campo5_e, campo6_e, campo7_e, campo8_e As String
        Dim ya_usado As Boolean
        Dim rows_base_existente() As DataRow
        Dim idx_hijo As Integer
        Dim FLG_CON_3, FLG_PP_3, FLG_AP_3, igc3 As Boolean
        Dim desc_temp3, descripcion_temporal3, descripcion3_, fase3_ As String
        Dim rows_cab_final() As DataRow
        Dim num_hijo As Integer
        Dim codigo_cabecera As String
        Dim rows_lineas(), rows_posiciones(), rows_iguales(), rows_iguales_pos() As DataRow
        Dim suma_unidades, suma_unidades_pos As Integer
        Dim sufijo, sufijo_pos, pos_txt, sufijo_txt, num_final As String
        Dim nombre_fichero As String
        Dim dirCatalogos As DirectoryInfo
        Dim partes() As String
        Dim ficheros() As FileInfo
        Dim texto_extra As String
        Dim descripcion_catalogo As Object
        Dim rows_grupo(), rows_misma_desc(), rows_elementos() As DataRow
        Dim tol_ancho, filtro_ancho, tol_alto, filtro_alto, tol_fondo, filtro_fondo As String
        Dim suma_unidades_grupo As Integer
        Dim campos As String
        Dim row_nueva As DataRow
        Dim suma_1, suma_2, suma_3, suma_4 As Double
        Dim anadir_posiciones As Boolean
        Dim posiciones_grupo As String
        Dim rows_elem_encontradas() As DataRow
        Dim partes_pos(), posiciones_ordenadas() As String
        Dim posiciones_num, prefijo_pos, digitos As String
        Dim rows_func(), rows_func_linea(), rows_f() As DataRow
        Dim partes_final() As String
        Dim total_func As Integer
        Dim row_sin_elementos, row_sin_grupo, row_sin_ds As DataRow
        Dim rows_misma_desc2(), rows_misma_desc3() As DataRow

        ' Any exception anywhere ends the run and is only logged. Detail lines and finishes
        ' inserted before the failure stay in the database, and rows of tablaOrig may already be
        ' edited.
        Try
            ' p_solo_insertar chooses between the full merging and grouping pipeline here and the
            ' direct insert loop in the Else branch. The two paths share only the way each row is
            ' read and the calls to getMaxID, guardarAcabados and insertarLineasDetalle.
            If Not p_solo_insertar Then
                ' tablaOrig2 is a schema-only clone. Rows reach it only through ImportRow, so
                ' later edits to tablaOrig2 rows do not change tablaOrig.
                row = tablaOrig.Select(DelimiterTable.GetString(741581152))
                tablaOrig2 = tablaOrig.Clone
                ' Each selected row is first copied into locals. Those locals feed the duplicate
                ' filter built below and, for a first occurrence, are written back into the row
                ' before it is imported. Several of them are normalised on the way, such as the
                ' prices through cambioSeparadorDec and cantidad when ica is 0.
                For Each row_ As DataRow In row
                    referencia = row_(Lexicon.GetString(741581172)).ToString
                    ' CInt, CDbl and CBool convert from Object. A value stored as text is parsed
                    ' with the current culture, and text that does not parse throws, which ends
                    ' the whole run through the outer Catch.
                    catpro_id = CInt(row_(DelimiterTable.GetString(741581182)))
                    descripcion = row_(Delimiters.GetString(741581175)).ToString
                    udalt = row_(Lookup.LookupTables.GetString(741581182)).ToString
                    observaciones = row_(LookupTables3.GetString(741581153)).ToString
                    udmat = row_(LookupTables2.GetString(741581156)).ToString
                    id_tabla = row_(Tables.GetString(741581066)).ToString
                    udmob = row_(SymbolTable.GetString(741581161)).ToString
                    proveedor = row_(App.Text.LookupTables.GetString(741581182)).ToString
                    ' ancho, alto and fondo are three of the keys in the duplicate filter, and
                    ' they are written back into the row for a first occurrence or a suffixed
                    ' line. When they are joined into the filter text, the current culture's
                    ' number format is used.
                    ancho = CDbl(row_(TextTables.GetString(741581181)))
                    alto = CDbl(row_(Lexicon.GetString(741581070)))
                    fondo = CDbl(row_(DelimiterTable.GetString(741581175)))
                    CU = CDbl(row_(Delimiters.GetString(741581070)))
                    PORC_CU = CDbl(row_(Lookup.LookupTables.GetString(741581177)))
                    coste = CDbl(row_(LookupTables3.GetString(741581181)))
                    ' unidades and id_padre are written back into the row for a first occurrence
                    ' or a suffixed line. A duplicate instead contributes its id_padre to the
                    ' matched row's list and does not add its own unidades.
                    unidades = CInt(row_(LookupTables2.GetString(741581183)))
                    Nivel = CInt(row_(Tables.GetString(741581168)))
                    id_padre = CStr(row_(SymbolTable.GetString(741581155)))
                    ica = CInt(row_(App.Text.LookupTables.GetString(741581176)))
                    exc_color = CBool(row_(TextTables.GetString(741581137)))
                    FLAG_ZZZ = CBool(row_(Lexicon.GetString(741581135)))
                    FLAG_KK = CBool(row_(DelimiterTable.GetString(741581070)))
                    FLAG_ZZ = CBool(row_(Delimiters.GetString(741581065)))
                    exc_referencia = CBool(row_(Lookup.LookupTables.GetString(741581168)))
                    exc_descripcion = CBool(row_(LookupTables3.GetString(741581172)))
                    exc_precio = CBool(row_(LookupTables2.GetString(741581179)))
                    lb = CStr(row_(Tables.GetString(741581061)))
                    pre = CStr(row_(SymbolTable.GetString(741581181)))
                    codfab = CStr(row_(App.Text.LookupTables.GetString(741581175)))
                    ' PRECIO2_P and PPV go through cambioSeparadorDec and back to text because
                    ' they are spliced into the duplicate filter as text. pvp_red is rounded by
                    ' redondeo with a second argument of -1 and kept as text. It is parsed again
                    ' with CDbl when a duplicate adds it to the matched row's running total.
                    PRECIO2_P = CStr(cambioSeparadorDec(CStr(row_(TextTables.GetString(741581066)))))
                    PPV = CStr(cambioSeparadorDec(CStr(row_(Lexicon.GetString(741581066)))))
                    pvp_red = CStr(redondeo(CDbl(row_(DelimiterTable.GetString(741581066))), -1))
                    pMAT = cambioSeparadorDec(CStr(row_(Tables.GetString(741581057))))
                    ' Only the three values with an explicit DBNull branch get a default. The
                    ' other CDbl, CInt, CBool and CStr reads throw on DBNull and end the run
                    ' through the outer Catch.
                    If row_(Delimiters.GetString(741581060)) Is DBNull.Value Then
                        pUFI = CDbl(LookupTables2.GetString(741581166))
                    Else
                        pUFI = cambioSeparadorDec(CStr(row_(TextTables.GetString(741581065))))
                    End If
                    If row_(LookupTables2.GetString(741581175)) Is DBNull.Value Then
                        puver = CDbl(App.Text.LookupTables.GetString(741581133))
                    Else
                        puver = cambioSeparadorDec(CStr(row_(Delimiters.GetString(741581059))))
                    End If
                    If row_(App.Text.LookupTables.GetString(741581169)) Is DBNull.Value Then
                        puhor = CDbl(DelimiterTable.GetString(741581164))
                    Else
                        puhor = cambioSeparadorDec(CStr(row_(LookupTables2.GetString(741581168))))
                    End If
                    cper = cambioSeparadorDec(CStr(row_(DelimiterTable.GetString(741581060))))
                    cantidad = cambioSeparadorDec(CStr(row_(SymbolTable.GetString(741581171))))
                    ppm = cambioSeparadorDec(CStr(row_(Lookup.LookupTables.GetString(741581065))))
                    pm = cambioSeparadorDec(CStr(row_(TextTables.GetString(741581056))))
                    numero = CStr(cambioSeparadorDec(CStr(row_(LookupTables2.GetString(741581071)))))
                    ' DBNull becomes Nothing, so imagen is a null array and not an empty one for
                    ' lines without an image.
                    imagen = CType(IIf(row_(Tables.GetString(741581080)) Is DBNull.Value, Nothing, row_(Tables.GetString(741581080))), Byte())
                    coef_PPVMM = cambioSeparadorDec(CStr(row_(SymbolTable.GetString(741581169))))
                    PRECIO_P = cambioSeparadorDec(CStr(row_(Lookup.LookupTables.GetString(741581060))))
                    E13 = CStr(row_(TextTables.GetString(741581087)))
                    acabados = CStr(row_(Lexicon.GetString(741581060)))
                    E11 = CStr(row_(Delimiters.GetString(741581083)))
                    E12 = CStr(row_(Lookup.LookupTables.GetString(741581058)))
                    pltr = CDbl(row_(LookupTables3.GetString(741581066)))
                    ppter = CDbl(row_(LookupTables2.GetString(741581065)))
                    ppma = CDbl(row_(Tables.GetString(741581076)))
                    E1_descripcion = CStr(row_(SymbolTable.GetString(741581066)))
                    E1_coste = CStr(row_(App.Text.LookupTables.GetString(741581064)))
                    E1_precio_min = CStr(row_(TextTables.GetString(741581083)))
                    E3 = CStr(row_(Lexicon.GetString(741581058)))
                    posicion = CStr(row_(DelimiterTable.GetString(741581081)))
                    E4 = CStr(row_(Delimiters.GetString(741581078)))
                    E5 = CStr(row_(Lookup.LookupTables.GetString(741581082)))

                    ' When ica is 0, the quantity read from the row is replaced by a fixed value.
                    If ica = 0 Then
                        cantidad = CDbl(DelimiterTable.GetString(741581076))
                    End If

                    ' igc and descripcion_temporal are reset for every row. A parametric text
                    ' found on one row therefore cannot be written into a later row that has none.
                    igc = False
                    descripcion_temporal = Tables.GetString(741581146)
                    ' The property chain is read late-bound on the column value and compared with
                    ' 0, which needs Option Strict Off. AndAlso keeps it from running when the
                    ' first column is DBNull.
                    If row_(SymbolTable.GetString(741581056)) IsNot DBNull.Value AndAlso CallByName(CallByName(row_(App.Text.LookupTables.GetString(741581060)), SymbolTable.GetString(741581084), CallType.Get), SymbolTable.GetString(741581085), CallType.Get) > 0 Then
                        ' sacarParametricos receives the text of the looked-up column and this
                        ' row's own three flags. Its result is the candidate parametric
                        ' description that the trimming blocks below may cut down before it is
                        ' stored.
                        descripcion_temporal = sacarParametricos(CStr(row_(Delimiters.GetString(741581083))), FLAG_ZZZ, FLAG_KK, FLAG_ZZ)
                        igc = True
                    End If

                    If igc Then
                        ' The row stays in edit mode through the Catch, and AcceptChanges below
                        ' commits whichever description was written.
                        row_.BeginEdit()
                        Try
                            ' descripcion_ serves only as a test string. Each trimming block first
                            ' checks it, or udmat, for a marker, and only then looks for the cut
                            ' markers inside fase_.
                            descripcion_ = CStr(row_(LookupTables2.GetString(741581182)))
                            fase_ = descripcion_temporal
                            ' And binds tighter than Or, so this reads (A And B) Or (C And D). And
                            ' and Or do not short-circuit, so all four IndexOf calls always run.
                            If descripcion_.ToUpper.IndexOf(traducir(SymbolTable.GetString(741581080))) <> -1 And fase_.ToUpper.IndexOf(traducir(LookupTables2.GetString(741581083))) <> -1 Or udmat.ToUpper.IndexOf(traducir(App.Text.LookupTables.GetString(741581086))) <> -1 And fase_.ToUpper.IndexOf(traducir(Delimiters.GetString(741581102))) <> -1 Then
                                ' If a marker is missing from fase_, IndexOf gives -1 and
                                ' Substring throws. The Catch then stores the unedited parametric
                                ' text and logs the error, so one bad description does not stop
                                ' the row.
                                Dim desc_ini As String = fase_.Substring(0, fase_.ToUpper.IndexOf(traducir(Tables.GetString(741581096))))
                                Dim desc_fin As String = fase_.Substring(fase_.ToUpper.IndexOf(traducir(SymbolTable.GetString(741581077))))
                                ' desc_ini ends just before the first marker and desc_fin starts
                                ' at the second. The tail is cut again to start at a separator
                                ' when one is present, and is otherwise replaced by a fixed value.
                                ' The text from the first marker up to the second is dropped
                                ' either way before the halves are joined.
                                If desc_fin.IndexOf(LookupTables2.GetString(741581155)) <> -1 Then
                                    desc_fin = desc_fin.Substring(desc_fin.IndexOf(App.Text.LookupTables.GetString(741581131)))
                                Else
                                    desc_fin = TextTables.GetString(741581123)
                                End If
                                fase_ = desc_ini + desc_fin.Trim()
                            End If
                            ' The three trimming blocks run in sequence on the same fase_. Each
                            ' later block sees the text already cut by the one before, so their
                            ' order matters.
                            If descripcion_.ToUpper.IndexOf(traducir(TextTables.GetString(741581100))) <> -1 And fase_.ToUpper.IndexOf(traducir(Lookup.LookupTables.GetString(741581169))) <> -1 Or udmat.ToUpper.IndexOf(traducir(Tables.GetString(741581092))) <> -1 And fase_.ToUpper.IndexOf(traducir(Lexicon.GetString(741581074))) <> -1 Then
                                Dim desc_ini As String = fase_.Substring(0, fase_.ToUpper.IndexOf(traducir(LookupTables3.GetString(741581087))))
                                Dim desc_fin As String = fase_.Substring(fase_.ToUpper.IndexOf(traducir(TextTables.GetString(741581181))))
                                If desc_fin.IndexOf(SymbolTable.GetString(741581072)) <> -1 Then
                                    desc_fin = desc_fin.Substring(desc_fin.IndexOf(Lexicon.GetString(741581163)))
                                Else
                                    desc_fin = DelimiterTable.GetString(741581131)
                                End If
                                fase_ = desc_ini + desc_fin.Trim()
                            End If
                            If descripcion_.ToUpper.IndexOf(traducir(DelimiterTable.GetString(741581094))) <> -1 And fase_.ToUpper.IndexOf(traducir(LookupTables2.GetString(741581177))) <> -1 Or udmat.ToUpper.IndexOf(traducir(App.Text.LookupTables.GetString(741581079))) <> -1 And fase_.ToUpper.IndexOf(traducir(Delimiters.GetString(741581091))) <> -1 Then
                                Dim desc_ini As String = fase_.Substring(0, fase_.ToUpper.IndexOf(traducir(Tables.GetString(741581091))))
                                Dim desc_fin As String = fase_.Substring(fase_.ToUpper.IndexOf(traducir(DelimiterTable.GetString(741581175))))
                                If desc_fin.IndexOf(TextTables.GetString(741581152)) <> -1 Then
                                    desc_fin = desc_fin.Substring(desc_fin.IndexOf(Delimiters.GetString(741581088)))
                                Else
                                    desc_fin = Lookup.LookupTables.GetString(741581125)
                                End If
                                fase_ = desc_ini + desc_fin.Trim()
                            End If
                            ' fase_ is written only after all three blocks have run without an
                            ' exception, so a partly trimmed text never reaches the row.
                            row_(App.Text.LookupTables.GetString(741581072)) = fase_
                        Catch ex As Exception
                            row_(LookupTables3.GetString(741581081)) = descripcion_temporal
                            escribirFicheroLog(Delimiters.GetString(741581151) & ex.TargetSite.Name & LookupTables2.GetString(741581124) & ex.ToString & App.Text.LookupTables.GetString(741581102))
                        End Try

                        ' The text values are read again after the edit, so the duplicate lookup
                        ' below matches on the edited description.
                        row_.AcceptChanges()
                        observaciones = CStr(row_(Tables.GetString(741581102)))
                        udmat = CStr(row_(SymbolTable.GetString(741581159)))
                        id_tabla = CStr(row_(App.Text.LookupTables.GetString(741581072)))
                    End If

                    ' The three flags are reset for every row, so only the checks below can raise
                    ' them. A raised flag leads to a suffix, and a suffix keeps the row out of the
                    ' duplicate merge.
                    FLG_PP_ = False
                    FLG_CON_ = False
                    FLG_AP_ = False
                    ' And does not short-circuit, so both late-bound reads always run. The PP test
                    ' outranks CON through ElseIf, and AP is tested on its own.
                    If (CallByName(CallByName(row_(Lexicon.GetString(741581103)), TextTables.GetString(741581119), CallType.Get), TextTables.GetString(741581116), CallType.Get) > 0) And (CallByName(row_(Tables.GetString(741581113)), LookupTables2.GetString(741581094), CallType.Get) <> Tables.GetString(741581156)) Then
                        ' The row text is upper-cased before the search, but the marker is not.
                        ' These tests therefore succeed only when the looked-up marker is already
                        ' upper case.
                        If CStr(row_(DelimiterTable.GetString(741581081))).ToUpper.IndexOf(DelimiterTable.GetString(741581115)) >= 0 Then
                            FLG_PP_ = True
                        ElseIf CStr(row_(DelimiterTable.GetString(741581081))).ToUpper.IndexOf(DelimiterTable.GetString(741581113)) >= 0 Then
                            FLG_CON_ = True
                        End If
                        If CStr(row_(Lookup.LookupTables.GetString(741581095))).ToUpper.IndexOf(Lookup.LookupTables.GetString(741581088)) >= 0 Then
                            FLG_AP_ = True
                        End If
                    End If

                    ' desc_temp is reset to its starting value for every row. The branches below
                    ' test its trimmed length, not the flags themselves, so a flag whose suffix
                    ' text is blank behaves like no flag at all.
                    desc_temp = SymbolTable.GetString(741581149)
                    ' The suffix depends on the flags. PP or CON each have one form without AP and
                    ' one form with AP, and AP alone has its own form.
                    If FLG_PP_ Then
                        desc_temp = Tables.GetString(741581104)
                        If FLG_AP_ Then
                            desc_temp = LookupTables2.GetString(741581118)
                        End If
                    ElseIf FLG_CON_ Then
                        desc_temp = Delimiters.GetString(741581109)
                        If FLG_AP_ Then
                            desc_temp = DelimiterTable.GetString(741581106)
                        End If
                    ElseIf FLG_AP_ Then
                        desc_temp = App.Text.LookupTables.GetString(741581093)
                    End If

                    ' A line that gets a suffix is marked through the boolean column, and its
                    ' observations are read again with the suffix included.
                    If desc_temp.Trim.Length > 0 Then
                        row_(Tables.GetString(741581102)) &= desc_temp
                        row_(Tables.GetString(741581260)) = True
                        row_.AcceptChanges()
                        observaciones = CStr(row_(DelimiterTable.GetString(741581077)))
                    End If

                    ' Lines with a suffix never take part in the duplicate lookup. Each one is
                    ' imported on its own with a fixed count of 1.
                    If desc_temp.Trim.Length = 0 Then
                        ' The test is on Length, not on a trimmed value, so an E11 made only of
                        ' spaces still takes the longer filter. A row with an empty E11 uses the
                        ' shorter filter, which does not look at E11 at all, so it can match a
                        ' line in tablaOrig2 whose E11 is filled.
                        If E11.Length > 0 Then
                            ' Duplicates must agree on reference, description, observations, the
                            ' three measures, codfab and both prices. E11 is also compared only
                            ' when it is non-blank.
                            row_2_insertar = tablaOrig2.Select(LookupTables2.GetString(741581115) & referencia & Tables.GetString(741581259) & descripcion & SymbolTable.GetString(741581116) & observaciones & App.Text.LookupTables.GetString(741581088) & ancho & LookupTables3.GetString(741581099) & alto & App.Text.LookupTables.GetString(741581118) & fondo & Delimiters.GetString(741581104) & codfab & DelimiterTable.GetString(741581260) & PRECIO2_P & Lexicon.GetString(741581114) & PPV & TextTables.GetString(741581261) & E11 & App.Text.LookupTables.GetString(741581101))
                        Else
                            ' The filter text is rebuilt from this row's locals every time. A row
                            ' only merges with a line already imported into tablaOrig2 earlier in
                            ' this loop, so the first row of each set of equal rows is always the
                            ' one that is kept.
                            row_2_insertar = tablaOrig2.Select(Lookup.LookupTables.GetString(741581115) & referencia & LookupTables3.GetString(741581092) & descripcion & LookupTables2.GetString(741581106) & observaciones & Tables.GetString(741581251) & ancho & Delimiters.GetString(741581259) & alto & Tables.GetString(741581248) & fondo & Lexicon.GetString(741581108) & codfab & TextTables.GetString(741581256) & PRECIO2_P & App.Text.LookupTables.GetString(741581115) & PPV)
                        End If

                        ' For the first occurrence, the normalized values are written back into
                        ' the source row before it is copied, so tablaOrig also holds them.
                        If row_2_insertar.Length = 0 Then
                            row_(LookupTables2.GetString(741581178)) = ancho
                            row_(Tables.GetString(741581056)) = alto
                            row_(SymbolTable.GetString(741581182)) = fondo
                            row_(App.Text.LookupTables.GetString(741581113)) = unidades
                            row_(TextTables.GetString(741581060)) = cantidad
                            row_(Lexicon.GetString(741581112)) = pMAT
                            row_(DelimiterTable.GetString(741581075)) = pUFI
                            row_(Delimiters.GetString(741581059)) = puver
                            row_(Lookup.LookupTables.GetString(741581113)) = puhor
                            row_(LookupTables3.GetString(741581091)) = cper
                            row_(LookupTables2.GetString(741581075)) = pvp_red
                            row_(DelimiterTable.GetString(741581251)) = coef_PPVMM
                            row_(Delimiters.GetString(741581255)) = PRECIO_P
                            row_(Lookup.LookupTables.GetString(741581111)) = E11
                            row_(TextTables.GetString(741581093)) = E12
                            row_(LookupTables2.GetString(741581260)) = pltr
                            row_(Tables.GetString(741581274)) = ppter
                            row_(SymbolTable.GetString(741581102)) = ppma
                            row_(App.Text.LookupTables.GetString(741581262)) = id_padre
                            tablaOrig2.ImportRow(row_)
                        Else
                            ' BeginEdit holds the changes to the matched row until AcceptChanges
                            ' below. Only the first match is updated, even when the filter returns
                            ' more than one row.
                            row_2_insertar(0).BeginEdit()
                            ' The stored totals are read as text and passed through
                            ' cambioSeparadorDec, the same normalisation the new values received,
                            ' before they are summed.
                            num_agrupado = CInt(row_2_insertar(0)(TextTables.GetString(741581064)))
                            pma = cambioSeparadorDec(CStr(row_2_insertar(0)(App.Text.LookupTables.GetString(741581263))))
                            pm_ant = cambioSeparadorDec(CStr(row_2_insertar(0)(Delimiters.GetString(741581060))))
                            pv = cambioSeparadorDec(CStr(row_2_insertar(0)(Tables.GetString(741581272))))
                            ppv_ant = cambioSeparadorDec(CStr(row_2_insertar(0)(Lexicon.GetString(741581085))))
                            ' The first match accumulates: the counter rises by one and pma, pv
                            ' and the rounded price are summed. For example a counter of 2 and pma
                            ' 10.5 merged with pMAT 4 become 3 and 14.5. pUFI and puver are
                            ' overwritten, so the last merged line wins. id_padre is appended to
                            ' the list of merged parents.
                            row_2_insertar(0)(LookupTables3.GetString(741581119)) = num_agrupado + 1
                            row_2_insertar(0)(DelimiterTable.GetString(741581073)) = pma + pMAT
                            row_2_insertar(0)(SymbolTable.GetString(741581258)) = pUFI
                            row_2_insertar(0)(Tables.GetString(741581270)) = puver
                            ' puhor is overwritten the same way as pUFI and puver. After several
                            ' merges it holds the value of the last line merged, not a sum.
                            row_2_insertar(0)(SymbolTable.GetString(741581256)) = puhor
                            row_2_insertar(0)(Tables.GetString(741581272)) = pv + cper
                            ' pvp_red is text built from redondeo. CDbl parses it back with the
                            ' current culture before it is added to the running total. For
                            ' example, a stored 12 plus a pvp_red of "8" gives 20.
                            row_2_insertar(0)(Delimiters.GetString(741581077)) = ppv_ant + CDbl(pvp_red)
                            ' Each duplicate appends a separator and its id_padre, so the matched
                            ' row's list grows by one entry for every line merged into it.
                            row_2_insertar(0)(SymbolTable.GetString(741581101)) &= Tables.GetString(741581271) & id_padre
                            row_2_insertar(0).AcceptChanges()
                        End If
                    Else
                        ' This branch writes the same normalised values as a first occurrence. It
                        ' imports the row even when an identical line already sits in tablaOrig2,
                        ' so suffixed lines are never counted together.
                        row_(App.Text.LookupTables.GetString(741581256)) = ancho
                        row_(TextTables.GetString(741581274)) = alto
                        row_(Lexicon.GetString(741581256)) = fondo
                        row_(DelimiterTable.GetString(741581272)) = 1
                        row_(Lookup.LookupTables.GetString(741581080)) = cantidad
                        row_(LookupTables3.GetString(741581156)) = pMAT
                        row_(LookupTables2.GetString(741581066)) = pUFI
                        row_(Tables.GetString(741581270)) = puver
                        row_(SymbolTable.GetString(741581256)) = puhor
                        row_(App.Text.LookupTables.GetString(741581157)) = cper
                        row_(TextTables.GetString(741581102)) = pvp_red
                        row_(LookupTables2.GetString(741581249)) = coef_PPVMM
                        row_(Tables.GetString(741581072)) = PRECIO_P
                        row_(SymbolTable.GetString(741581056)) = E11
                        row_(Lookup.LookupTables.GetString(741581058)) = E12
                        row_(TextTables.GetString(741581098)) = pltr
                        row_(Lexicon.GetString(741581072)) = ppter
                        row_(DelimiterTable.GetString(741581269)) = ppma
                        row_(Delimiters.GetString(741581277)) = id_padre
                        tablaOrig2.ImportRow(row_)
                    End If
                Next

                ' Rows selected by this second filter are copied unchanged, with no duplicate
                ' check.
                row = tablaOrig.Select(Lookup.LookupTables.GetString(741581256))
                For Each row_ As DataRow In row
                    tablaOrig2.ImportRow(row_)
                Next

                ' ref_z, posicion_z and codfab_z get fixed starting values once, before the parent
                ' loop. ref_z and codfab_z are read again for every parent, but posicion_z changes
                ' only when the parent's position is not DBNull.
                FLAG_DIFERENTE = False
                ref_z = Lookup.LookupTables.GetString(741581125)
                posicion_z = Tables.GetString(741581146)
                codfab_z = TextTables.GetString(741581123)
                ' Each selected row is treated as a parent. Its children are the tablaOrig rows
                ' whose parent id equals its id.
                rows_z = tablaOrig.Select(DelimiterTable.GetString(741581266))
                For Each row_z As DataRow In rows_z
                    ' id_padre is the parent's own id at this point. It selects the parent's
                    ' children, is stored on the parent before import, and is appended to an
                    ' existing row's list when the parent merges.
                    id_padre = CStr(row_z(Lexicon.GetString(741581251)))
                    ref_z = CStr(row_z(DelimiterTable.GetString(741581177)))
                    codfab_z = CStr(row_z(Delimiters.GetString(741581270)))
                    ' posicion_z is not reset for each parent. When the position is DBNull, the
                    ' lookup for existing rows uses the value carried over from the previous
                    ' parent, while the row itself gets the default.
                    If row_z(Lookup.LookupTables.GetString(741581095)) IsNot DBNull.Value Then
                        posicion_z = CStr(row_z(LookupTables3.GetString(741581260)))
                    Else
                        row_z(Lookup.LookupTables.GetString(741581095)) = App.Text.LookupTables.GetString(741581147)
                    End If
                    exc_color = CBool(row_z(Tables.GetString(741581260)))
                    FLAG_ZZZ = CBool(row_z(SymbolTable.GetString(741581065)))
                    FLAG_KK = CBool(row_z(App.Text.LookupTables.GetString(741581249)))
                    FLAG_ZZ = CBool(row_z(TextTables.GetString(741581267)))
                    exc_referencia = CBool(row_z(Lexicon.GetString(741581276)))
                    ' rows_hijos comes from tablaOrig, not tablaOrig2. The children are the
                    ' caller's source rows themselves, so any write to them below changes
                    ' tablaOrig.
                    rows_hijos = tablaOrig.Select(Delimiters.GetString(741581269) & id_padre)
                    ' Candidates already in tablaOrig2 must match on reference, position and
                    ' codfab. Their children are then compared field by field.
                    rows_existentes = tablaOrig2.Select(Tables.GetString(741581294) & ref_z & SymbolTable.GetString(741581279) & posicion_z & App.Text.LookupTables.GetString(741581279) & codfab_z & TextTables.GetString(741581089))

                    ' First occurrence: all children are copied. The parametric description is
                    ' taken from the first child that qualifies, and a flag raised by any child
                    ' applies to the parent.
                    If rows_existentes.Length = 0 Then
                        ' The comparison with 0 is late-bound on an Object value. When it holds,
                        ' the column is filled from another column before the parent is imported;
                        ' otherwise the column keeps its value.
                        If row_z(LookupTables2.GetString(741581107)) = 0 Then
                            row_z(TextTables.GetString(741581163)) = row_z(Delimiters.GetString(741581264))
                        End If
                        ' This copy between columns runs for every first-occurrence parent,
                        ' whatever the result of the test above.
                        row_z(Lexicon.GetString(741581062)) = row_z(Lookup.LookupTables.GetString(741581072))
                        ' The flags and the parametric text are reset for each parent, so nothing
                        ' gathered from one parent's children carries over to the next.
                        igc2 = False
                        FLG_PP_2 = False
                        FLG_CON_2 = False
                        FLG_AP_2 = False
                        descripcion_temporal2 = DelimiterTable.GetString(741581131)
                        For Each row_hijo As DataRow In rows_hijos
                            ' ImportRow copies the child as it is now. The default written further
                            ' down when a value is DBNull reaches only the tablaOrig row, not this
                            ' copy.
                            tablaOrig2.ImportRow(row_hijo)
                            ' Not igc2 is tested first and AndAlso short-circuits. Once a child
                            ' has supplied the parametric text, the late-bound property chain is
                            ' not evaluated for the remaining children. sacarParametricos receives
                            ' the parent's three flags, not the child's.
                            If Not igc2 AndAlso row_hijo(TextTables.GetString(741581294)) IsNot DBNull.Value AndAlso CallByName(CallByName(row_hijo(SymbolTable.GetString(741581056)), Tables.GetString(741581289), CallType.Get), Tables.GetString(741581286), CallType.Get) > 0 Then
                                descripcion_temporal2 = sacarParametricos(CStr(row_hijo(DelimiterTable.GetString(741581090))), CBool(row_z(LookupTables3.GetString(741581259))), CBool(row_z(SymbolTable.GetString(741581068))), CBool(row_z(Lexicon.GetString(741581272))))
                                igc2 = True
                            End If
                            ' A child with DBNull in this column skips the flag tests entirely.
                            ' Its only effect is the default written into tablaOrig, so it cannot
                            ' raise any flag for the parent.
                            If row_hijo(Lookup.LookupTables.GetString(741581095)) IsNot DBNull.Value Then
                                ' The PP test outranks CON and AP is tested on its own, as in the
                                ' first pass. Here, however, the row text is trimmed before the
                                ' marker search, so surrounding spaces do not matter.
                                If (CallByName(CallByName(row_hijo(DelimiterTable.GetString(741581081)), Lexicon.GetString(741581273), CallType.Get), Lexicon.GetString(741581270), CallType.Get) > 0) And (CallByName(row_hijo(SymbolTable.GetString(741581270)), Tables.GetString(741581289), CallType.Get) <> SymbolTable.GetString(741581141)) Then
                                    If CStr(row_hijo(TextTables.GetString(741581110))).Trim.ToUpper.IndexOf(LookupTables3.GetString(741581257)) >= 0 Then
                                        FLG_PP_2 = True
                                    ElseIf CStr(row_hijo(LookupTables3.GetString(741581260))).Trim.ToUpper.IndexOf(TextTables.GetString(741581290)) >= 0 Then
                                        FLG_CON_2 = True
                                    End If
                                    If CStr(row_hijo(DelimiterTable.GetString(741581081))).Trim.ToUpper.IndexOf(Tables.GetString(741581285)) >= 0 Then
                                        FLG_AP_2 = True
                                    End If
                                End If
                            Else
                                row_hijo(Tables.GetString(741581113)) = DelimiterTable.GetString(741581131)
                            End If
                        Next

                        ' The trimming here has no udmat alternative. Only the parent's
                        ' description and the parametric text decide whether a cut is made.
                        If igc2 Then
                            Try
                                ' descripcion2_ comes from the parent, while the parametric text
                                ' came from a child. A cut is made only when the parent has one
                                ' marker and the child's text has the other.
                                descripcion2_ = CStr(row_z(SymbolTable.GetString(741581154)))
                                fase2_ = descripcion_temporal2
                                If descripcion2_.ToUpper.IndexOf(traducir(TextTables.GetString(741581289))) <> -1 And fase2_.ToUpper.IndexOf(traducir(Lookup.LookupTables.GetString(741581277))) <> -1 Then
                                    Dim desc_ini As String = fase2_.Substring(0, fase2_.ToUpper.IndexOf(traducir(App.Text.LookupTables.GetString(741581273))))
                                    Dim desc_fin As String = fase2_.Substring(fase2_.ToUpper.IndexOf(traducir(TextTables.GetString(741581284))))
                                    If desc_fin.IndexOf(SymbolTable.GetString(741581072)) <> -1 Then
                                        desc_fin = desc_fin.Substring(desc_fin.IndexOf(Lexicon.GetString(741581163)))
                                    Else
                                        desc_fin = DelimiterTable.GetString(741581131)
                                    End If
                                    fase2_ = desc_ini + desc_fin.Trim()
                                End If
                                If descripcion2_.ToUpper.IndexOf(traducir(DelimiterTable.GetString(741581289))) <> -1 And fase2_.ToUpper.IndexOf(traducir(LookupTables2.GetString(741581178))) <> -1 Then
                                    Dim desc_ini As String = fase2_.Substring(0, fase2_.ToUpper.IndexOf(traducir(Lexicon.GetString(741581074))))
                                    Dim desc_fin As String = fase2_.Substring(fase2_.ToUpper.IndexOf(traducir(DelimiterTable.GetString(741581068))))
                                    If desc_fin.IndexOf(TextTables.GetString(741581152)) <> -1 Then
                                        desc_fin = desc_fin.Substring(desc_fin.IndexOf(Delimiters.GetString(741581088)))
                                    Else
                                        desc_fin = Lookup.LookupTables.GetString(741581125)
                                    End If
                                    fase2_ = desc_ini + desc_fin.Trim()
                                End If
                                If descripcion2_.ToUpper.IndexOf(traducir(Lookup.LookupTables.GetString(741581271))) <> -1 And fase2_.ToUpper.IndexOf(traducir(SymbolTable.GetString(741581182))) <> -1 Then
                                    Dim desc_ini As String = fase2_.Substring(0, fase2_.ToUpper.IndexOf(traducir(Delimiters.GetString(741581091))))
                                    Dim desc_fin As String = fase2_.Substring(fase2_.ToUpper.IndexOf(traducir(Lookup.LookupTables.GetString(741581070))))
                                    If desc_fin.IndexOf(DelimiterTable.GetString(741581287)) <> -1 Then
                                        desc_fin = desc_fin.Substring(desc_fin.IndexOf(LookupTables3.GetString(741581278)))
                                    Else
                                        desc_fin = LookupTables2.GetString(741581151)
                                    End If
                                    fase2_ = desc_ini + desc_fin.Trim()
                                End If
                                ' fase2_ replaces the parent's description only after all three
                                ' blocks have run. On failure, the Catch stores the untrimmed
                                ' child text instead and logs the error.
                                row_z(Lexicon.GetString(741581269)) = fase2_
                            Catch ex As Exception
                                row_z(Tables.GetString(741581066)) = descripcion_temporal2
                                escribirFicheroLog(LookupTables3.GetString(741581151) & ex.TargetSite.Name & SymbolTable.GetString(741581157) & ex.ToString & Lexicon.GetString(741581264))
                            End Try
                        End If

                        ' The suffix ladder is the same as in the first pass, but it uses the
                        ' flags gathered across all of the parent's children.
                        desc_temp2 = SymbolTable.GetString(741581149)
                        If FLG_PP_2 Then
                            desc_temp2 = Tables.GetString(741581104)
                            If FLG_AP_2 Then
                                desc_temp2 = LookupTables2.GetString(741581118)
                            End If
                        ElseIf FLG_CON_2 Then
                            desc_temp2 = Delimiters.GetString(741581109)
                            If FLG_AP_2 Then
                                desc_temp2 = DelimiterTable.GetString(741581106)
                            End If
                        ElseIf FLG_AP_2 Then
                            desc_temp2 = App.Text.LookupTables.GetString(741581093)
                        End If

                        ' The parent gets the suffix in two places and is marked through the
                        ' boolean column. Its parent id is set before it is copied.
                        If FLG_PP_2 Or FLG_AP_2 Or FLG_CON_2 Then
                            row_z(DelimiterTable.GetString(741581077)) &= desc_temp2
                            row_z(DelimiterTable.GetString(741581081)) = desc_temp2
                            row_z(SymbolTable.GetString(741581268)) = True
                        End If
                        row_z(TextTables.GetString(741581088)) = id_padre
                        tablaOrig2.ImportRow(row_z)
                    Else
                        ' With no children the array has length zero and the comparison loops do
                        ' nothing. FLAG_DIFERENTE then stays False, so a childless parent merges
                        ' into the first existing candidate.
                        arrCoincidencias = New String(rows_hijos.Length - 1) {}
                        For idx_existente As Integer = 0 To rows_existentes.Length - 1
                            id_existente = CInt(rows_existentes(idx_existente)(LookupTables2.GetString(741581068)))
                            ' The candidate's children are taken from tablaOrig by the candidate's
                            ' id. The comparison is between source rows, not between the copies
                            ' already in tablaOrig2.
                            rows_hijos_existente = tablaOrig.Select(SymbolTable.GetString(741581294) & id_existente)
                            ' The match array is filled with a sentinel before each candidate, so
                            ' results from an earlier candidate never carry over.
                            For k_idx As Integer = 0 To arrCoincidencias.Length - 1
                                arrCoincidencias(k_idx) = LookupTables3.GetString(741581274)
                            Next
                            ' Each new child is compared with the existing children in order.
                            ' Example with new children A, A and existing children A, B: the first
                            ' A is paired with index 0. The second A reaches index 0, finds it
                            ' taken and moves on. It then fails against B and gets the no-partner
                            ' marker, so the parent counts as different.
                            For j_idx As Integer = 0 To rows_hijos.Length - 1
                                ' Every field is turned into text with ToString, so a DBNull
                                ' becomes an empty string. The comparison below is plain string
                                ' equality on these texts.
                                campo1_h = rows_hijos(j_idx)(DelimiterTable.GetString(741581177)).ToString
                                campo2_h = rows_hijos(j_idx)(TextTables.GetString(741581255)).ToString
                                campo3_h = rows_hijos(j_idx)(SymbolTable.GetString(741581152)).ToString
                                campo4_h = rows_hijos(j_idx)(LookupTables2.GetString(741581285)).ToString
                                campo5_h = rows_hijos(j_idx)(Lookup.LookupTables.GetString(741581070)).ToString
                                campo6_h = rows_hijos(j_idx)(DelimiterTable.GetString(741581092)).ToString
                                campo7_h = rows_hijos(j_idx)(TextTables.GetString(741581097)).ToString
                                campo8_h = rows_hijos(j_idx)(SymbolTable.GetString(741581270)).ToString
                                ' One specific value of the eighth field is normalized the same
                                ' way on both sides before the comparison, so the two spellings
                                ' count as equal.
                                If campo8_h.Trim = Lookup.LookupTables.GetString(741581142) Then
                                    campo8_h = TextTables.GetString(741581123)
                                End If
                                For m_idx As Integer = 0 To rows_hijos_existente.Length - 1
                                    campo1_e = rows_hijos_existente(m_idx)(TextTables.GetString(741581178)).ToString
                                    campo2_e = rows_hijos_existente(m_idx)(SymbolTable.GetString(741581058)).ToString
                                    campo3_e = rows_hijos_existente(m_idx)(LookupTables2.GetString(741581178)).ToString
                                    campo4_e = rows_hijos_existente(m_idx)(Lookup.LookupTables.GetString(741581279)).ToString
                                    campo5_e = rows_hijos_existente(m_idx)(DelimiterTable.GetString(741581175)).ToString
                                    campo6_e = rows_hijos_existente(m_idx)(TextTables.GetString(741581066)).ToString
                                    campo7_e = rows_hijos_existente(m_idx)(SymbolTable.GetString(741581290)).ToString
                                    campo8_e = rows_hijos_existente(m_idx)(LookupTables2.GetString(741581310)).ToString
                                    If campo8_e.Trim = DelimiterTable.GetString(741581164) Then
                                        campo8_e = SymbolTable.GetString(741581149)
                                    End If
                                    ' And does not short-circuit, so all eight equalities are
                                    ' evaluated every time. The result is the same as with
                                    ' AndAlso, and only the skipping is lost.
                                    If campo1_h = campo1_e And campo2_h = campo2_e And campo3_h = campo3_e And campo4_h = campo4_e And campo5_h = campo5_e And campo6_h = campo6_e And campo7_h = campo7_e And campo8_h = campo8_e Then
                                        ya_usado = False
                                        ' Each existing child can be matched to only one new
                                        ' child. An index already stored in arrCoincidencias is
                                        ' skipped, so two identical new children need two
                                        ' identical existing ones. Indices are stored as strings,
                                        ' so neither sentinel value may ever equal a stringified
                                        ' index.
                                        For n_idx As Integer = 0 To arrCoincidencias.Length - 1
                                            If arrCoincidencias(n_idx) = CStr(m_idx) Then
                                                ya_usado = True
                                            End If
                                        Next
                                        If Not ya_usado Then
                                            arrCoincidencias(j_idx) = CStr(m_idx)
                                            Exit For
                                        End If
                                    End If
                                    ' This test is reached on every pass that did not exit through
                                    ' a pairing. On the last existing child it records that the
                                    ' new child found no partner. A pairing made on the last index
                                    ' exits before this test, so that pairing is not overwritten.
                                    If m_idx = rows_hijos_existente.Length - 1 Then
                                        arrCoincidencias(j_idx) = TextTables.GetString(741581302)
                                    End If
                                Next
                            Next
                            ' A single unmatched child makes the whole parent different from this
                            ' candidate. FLAG_DIFERENTE after the loop reflects only the last
                            ' candidate that was checked.
                            For q_idx As Integer = 0 To arrCoincidencias.Length - 1
                                If arrCoincidencias(q_idx) = TextTables.GetString(741581302) Then
                                    FLAG_DIFERENTE = True
                                    Exit For
                                End If
                                ' Every entry that is not the no-partner marker resets the flag,
                                ' and the first marker found stops the scan. The flag therefore
                                ' ends True exactly when some entry holds that marker.
                                FLAG_DIFERENTE = False
                            Next
                            If Not FLAG_DIFERENTE Then
                                ' This adds the existing row's own per-unit value to its total.
                                ' The total grows by one unit's worth of that row, not by the
                                ' values carried in row_z.
                                rows_existentes(idx_existente)(DelimiterTable.GetString(741581272)) = rows_existentes(idx_existente)(DelimiterTable.GetString(741581272)) + 1
                                rows_existentes(idx_existente)(LookupTables3.GetString(741581156)) += CDbl(rows_existentes(idx_existente)(App.Text.LookupTables.GetString(741581257)))
                                ' One column of the existing row is set from another of its own
                                ' columns. None of row_z's values are used in this update.
                                rows_existentes(idx_existente)(Lookup.LookupTables.GetString(741581163)) = CDbl(rows_existentes(idx_existente)(Lookup.LookupTables.GetString(741581072)))
                                ' The base rows of the existing entry are found in tablaOrig2 by
                                ' one of that entry's values. Each of them is scaled in place
                                ' below, so these edits reach tablaPadres later.
                                rows_base_existente = tablaOrig2.Select(CStr(Tables.GetString(741581299) & rows_existentes(idx_existente)(Tables.GetString(741581118))))
                                rows_existentes(idx_existente)(App.Text.LookupTables.GetString(741581262)) &= SymbolTable.GetString(741581282) & id_padre
                                idx_hijo = 0
                                For Each row_base As DataRow In rows_base_existente
                                    ' Each base row is edited in place in tablaOrig2. One column
                                    ' rises by one, a product of two of its columns is recomputed
                                    ' after that increase, and one column is copied into another.
                                    row_base(Lookup.LookupTables.GetString(741581288)) = row_base(Tables.GetString(741581198)) + 1
                                    row_base(App.Text.LookupTables.GetString(741581263)) = row_base(DelimiterTable.GetString(741581103)) * row_base(TextTables.GetString(741581064))
                                    row_base(SymbolTable.GetString(741581063)) = row_base(Lexicon.GetString(741581112))
                                    ' The child ids are paired by position, rows_hijos(0) with the
                                    ' first base row, and so on. If rows_base_existente has more
                                    ' rows than rows_hijos, the extra base rows get no child id.
                                    If idx_hijo < rows_hijos.Length Then
                                        row_base(Lexicon.GetString(741581285)) &= LookupTables3.GetString(741581295) & rows_hijos(idx_hijo)(LookupTables3.GetString(741581113))
                                    End If
                                    idx_hijo += 1
                                Next
                                ' The loop stops at the first candidate whose children all match,
                                ' so a parent merges into at most one existing row.
                                Exit For
                            End If
                        Next

                        ' The parent is kept as a new group. Its count column is set to 1, and
                        ' each child is reset to one group with its product recomputed before it
                        ' is copied.
                        If FLAG_DIFERENTE Then
                            row_z(Lexicon.GetString(741581282)) = 1
                            ' The children are selected again from tablaOrig, and each is edited
                            ' there before ImportRow. tablaOrig therefore keeps the reset values
                            ' as well as the copies do.
                            rows_hijos = tablaOrig.Select(Lookup.LookupTables.GetString(741581274) & id_padre)
                            igc3 = False
                            FLG_PP_3 = False
                            FLG_CON_3 = False
                            FLG_AP_3 = False
                            descripcion_temporal3 = Delimiters.GetString(741581135)
                            For Each row_hijo2 As DataRow In rows_hijos
                                row_hijo2(Tables.GetString(741581198)) = 1
                                row_hijo2(App.Text.LookupTables.GetString(741581263)) = row_hijo2(DelimiterTable.GetString(741581103)) * row_hijo2(TextTables.GetString(741581064))
                                row_hijo2(SymbolTable.GetString(741581063)) = row_hijo2(Lexicon.GetString(741581112))
                                ' Each child takes one value from the parent before it is copied,
                                ' so the copy in tablaOrig2 carries the parent's value in that
                                ' column.
                                row_hijo2(App.Text.LookupTables.GetString(741581113)) = row_z(DelimiterTable.GetString(741581272))
                                tablaOrig2.ImportRow(row_hijo2)
                                If Not igc3 AndAlso row_hijo2(Lookup.LookupTables.GetString(741581111)) IsNot DBNull.Value AndAlso CallByName(CallByName(row_hijo2(DelimiterTable.GetString(741581090)), Lexicon.GetString(741581273), CallType.Get), Lexicon.GetString(741581270), CallType.Get) > 0 Then
                                    descripcion_temporal3 = sacarParametricos(CStr(row_hijo2(LookupTables2.GetString(741581074))), CBool(row_z(App.Text.LookupTables.GetString(741581264))), CBool(row_z(DelimiterTable.GetString(741581070))), CBool(row_z(LookupTables3.GetString(741581132))))
                                    igc3 = True
                                End If
                                If (CallByName(CallByName(row_hijo2(SymbolTable.GetString(741581270)), Tables.GetString(741581289), CallType.Get), Tables.GetString(741581286), CallType.Get) > 0) And (CallByName(row_hijo2(Lookup.LookupTables.GetString(741581095)), Delimiters.GetString(741581194), CallType.Get) <> Lookup.LookupTables.GetString(741581142)) Then
                                    If CStr(row_hijo2(LookupTables2.GetString(741581310))).Trim.ToUpper.IndexOf(Lexicon.GetString(741581305)) >= 0 Then
                                        FLG_PP_3 = True
                                    ElseIf CStr(row_hijo2(Lexicon.GetString(741581103))).Trim.ToUpper.IndexOf(LookupTables2.GetString(741581289)) >= 0 Then
                                        FLG_CON_3 = True
                                    End If
                                    If CStr(row_hijo2(SymbolTable.GetString(741581270))).Trim.ToUpper.IndexOf(Delimiters.GetString(741581309)) >= 0 Then
                                        FLG_AP_3 = True
                                    End If
                                End If
                            Next

                            If igc3 Then
                                Try
                                    descripcion3_ = CStr(row_z(Delimiters.GetString(741581268)))
                                    fase3_ = descripcion_temporal3
                                    ' These tests use IndexOf without ToUpper, so the matching is
                                    ' case-sensitive here, unlike the trimming in the two earlier
                                    ' passes.
                                    If descripcion3_.IndexOf(traducir(TextTables.GetString(741581289))) <> -1 And fase3_.IndexOf(traducir(App.Text.LookupTables.GetString(741581273))) <> -1 Then
                                        Dim desc_ini As String = fase3_.Substring(0, fase3_.IndexOf(traducir(App.Text.LookupTables.GetString(741581273))))
                                        Dim desc_fin As String = fase3_.Substring(fase3_.IndexOf(traducir(LookupTables3.GetString(741581286))))
                                        If desc_fin.IndexOf(Delimiters.GetString(741581088)) <> -1 Then
                                            desc_fin = desc_fin.Substring(desc_fin.IndexOf(LookupTables2.GetString(741581155)))
                                        Else
                                            desc_fin = Tables.GetString(741581146)
                                        End If
                                        fase3_ = desc_ini + desc_fin.Trim()
                                    End If
                                    If descripcion3_.IndexOf(traducir(DelimiterTable.GetString(741581289))) <> -1 And fase3_.IndexOf(traducir(Lexicon.GetString(741581074))) <> -1 Then
                                        Dim desc_ini As String = fase3_.Substring(0, fase3_.IndexOf(traducir(Lexicon.GetString(741581074))))
                                        Dim desc_fin As String = fase3_.Substring(fase3_.IndexOf(traducir(Tables.GetString(741581290))))
                                        If desc_fin.IndexOf(LookupTables3.GetString(741581278)) <> -1 Then
                                            desc_fin = desc_fin.Substring(desc_fin.IndexOf(SymbolTable.GetString(741581072)))
                                        Else
                                            desc_fin = App.Text.LookupTables.GetString(741581147)
                                        End If
                                        fase3_ = desc_ini + desc_fin.Trim()
                                    End If
                                    If descripcion3_.IndexOf(traducir(Lookup.LookupTables.GetString(741581271))) <> -1 And fase3_.IndexOf(traducir(Delimiters.GetString(741581091))) <> -1 Then
                                        Dim desc_ini As String = fase3_.Substring(0, fase3_.IndexOf(traducir(Delimiters.GetString(741581091))))
                                        Dim desc_fin As String = fase3_.Substring(fase3_.IndexOf(traducir(App.Text.LookupTables.GetString(741581269))))
                                        If desc_fin.IndexOf(Tables.GetString(741581186)) <> -1 Then
                                            desc_fin = desc_fin.Substring(desc_fin.IndexOf(TextTables.GetString(741581152)))
                                        Else
                                            desc_fin = Lexicon.GetString(741581126)
                                        End If
                                        fase3_ = desc_ini + desc_fin.Trim()
                                    End If
                                    row_z(LookupTables2.GetString(741581153)) = fase3_
                                Catch ex As Exception
                                    ' Unlike the earlier passes, a failure here appends the raw
                                    ' parametric text instead of replacing the description.
                                    row_z(Lexicon.GetString(741581086)) &= LookupTables3.GetString(741581278) & descripcion_temporal3
                                    escribirFicheroLog(Delimiters.GetString(741581151) & ex.TargetSite.Name & LookupTables2.GetString(741581124) & ex.ToString & App.Text.LookupTables.GetString(741581102))
                                End Try
                            End If

                            desc_temp3 = LookupTables2.GetString(741581151)
                            If FLG_PP_3 Then
                                desc_temp3 = LookupTables3.GetString(741581310)
                                If FLG_AP_3 Then
                                    desc_temp3 = Lookup.LookupTables.GetString(741581300)
                                End If
                            ElseIf FLG_CON_3 Then
                                desc_temp3 = Lexicon.GetString(741581296)
                                If FLG_AP_3 Then
                                    desc_temp3 = TextTables.GetString(741581191)
                                End If
                            ElseIf FLG_AP_3 Then
                                desc_temp3 = Tables.GetString(741581208)
                            End If

                            If FLG_PP_3 Or FLG_AP_3 Or FLG_CON_3 Then
                                row_z(TextTables.GetString(741581183)) &= desc_temp3
                                row_z(TextTables.GetString(741581110)) = desc_temp3
                            End If
                            ' Only a parent kept as a new group is imported here. A parent that
                            ' merged into a candidate adds no row of its own, only an entry in the
                            ' candidate's list and the scaled base rows.
                            tablaOrig2.ImportRow(row_z)
                        End If
                    End If
                    ' Reset for each parent, so a True left from the last candidate of one parent
                    ' cannot mark the next parent as different when it has no candidates or no
                    ' children.
                    FLAG_DIFERENTE = False
                Next

                ' tablaPadres is another schema-only clone. It receives the renumbered base rows
                ' first, then each header followed by its lines and positions, and that order
                ' becomes the order of the saved detail lines.
                tablaPadres = tablaOrig2.Clone
                rows_base = tablaOrig2.Select(TextTables.GetString(741581188))
                ' num_lineas_insertadas is a single sequence shared by base rows and headers,
                ' starting at 1.
                num_lineas_insertadas = 1
                For Each row_b As DataRow In rows_base
                    ' Base rows get their reference plus a three-digit sequence starting at 001.
                    ' PadLeft only pads, so the 1000th row gets "1000" and is not cut.
                    row_b(App.Text.LookupTables.GetString(741581078)) = row_b(DelimiterTable.GetString(741581177)) & DelimiterTable.GetString(741581196) & CStr(num_lineas_insertadas).PadLeft(3, "0"c)
                    num_lineas_insertadas += 1
                    tablaPadres.ImportRow(row_b)
                Next

                ' Headers come from tablaOrig2 in Select order. Each one gets the next sequence
                ' number, and its lines and positions are gathered right after it.
                rows_cabecera = tablaOrig2.Select(SymbolTable.GetString(741581300))
                lista_posiciones = LookupTables2.GetString(741581151)
                posicion_ultima = App.Text.LookupTables.GetString(741581147)
                For Each row_cab As DataRow In rows_cabecera
                    ' codigo_cabecera is read before the header is renumbered and imported. The
                    ' final lookup in tablaPadres uses it to find the header's copy and write the
                    ' position list.
                    codigo_cabecera = CStr(row_cab(Delimiters.GetString(741581089)))
                    lista_posiciones = LookupTables2.GetString(741581151)
                    ' num_agrupadas is the header's merged count. It divides the unit counts of
                    ' the header's lines and positions, and it is added to a target's units on
                    ' every merge below.
                    num_agrupadas = CInt(row_cab(Tables.GetString(741581198)))
                    ' The sequence continues from the base rows. With two base rows the first
                    ' header gets 003. The header and all of its child lines share that number.
                    row_cab(SymbolTable.GetString(741581066)) = row_cab(Lexicon.GetString(741581278)) & Lexicon.GetString(741581149) & CStr(num_lineas_insertadas).PadLeft(3, "0"c)
                    ' The header is imported before its lines, so it comes before them in
                    ' tablaPadres and therefore in the saved order.
                    tablaPadres.ImportRow(row_cab)
                    num_hijo = 1
                    ' The header's lines are selected with a sort expression. That order decides
                    ' which line gets which child suffix and which line a later duplicate merges
                    ' into.
                    rows_lineas = tablaOrig2.Select(CStr(DelimiterTable.GetString(741581296) & row_cab(LookupTables3.GetString(741581113)) & TextTables.GetString(741581184)), LookupTables3.GetString(741581307))
                    For Each row_linea As DataRow In rows_lineas
                        referencia = row_linea(Lookup.LookupTables.GetString(741581180)).ToString
                        catpro_id = CInt(row_linea(LookupTables3.GetString(741581304)))
                        descripcion = row_linea(LookupTables2.GetString(741581192)).ToString
                        udalt = row_linea(Tables.GetString(741581200)).ToString
                        observaciones = row_linea(SymbolTable.GetString(741581154)).ToString
                        udmat = row_linea(App.Text.LookupTables.GetString(741581276)).ToString
                        id_tabla = row_linea(TextTables.GetString(741581264)).ToString
                        udmob = row_linea(Lexicon.GetString(741581192)).ToString
                        proveedor = row_linea(DelimiterTable.GetString(741581171)).ToString
                        ancho = CDbl(row_linea(Delimiters.GetString(741581190)))
                        alto = CDbl(row_linea(Lookup.LookupTables.GetString(741581279)))
                        fondo = CDbl(row_linea(LookupTables3.GetString(741581258)))
                        CU = CDbl(row_linea(LookupTables2.GetString(741581186)))
                        PORC_CU = CDbl(row_linea(Tables.GetString(741581228)))
                        coste = CDbl(row_linea(SymbolTable.GetString(741581192)))
                        unidades = CInt(row_linea(App.Text.LookupTables.GetString(741581113)))
                        Nivel = CInt(row_linea(TextTables.GetString(741581259)))
                        id_padre = CStr(row_linea(Lexicon.GetString(741581251)))
                        ica = CInt(row_linea(DelimiterTable.GetString(741581087)))
                        exc_color = CBool(row_linea(Delimiters.GetString(741581213)))
                        codfab = CStr(row_linea(Lookup.LookupTables.GetString(741581079)))
                        posicion = CStr(row_linea(LookupTables3.GetString(741581260)))
                        ' posicion_ultima is not reset per header. It changes only for a numeric,
                        ' positive value, so otherwise it keeps the value from the previous line,
                        ' or from the previous header.
                        If IsNumeric(row_linea(LookupTables2.GetString(741581096))) AndAlso CInt(row_linea(DelimiterTable.GetString(741581108))) > 0 Then
                            posicion_ultima = CStr(row_linea(DelimiterTable.GetString(741581108)))
                        End If
                        If num_agrupadas > 1 And unidades > 1 Then
                            ' CInt rounds half to even. For example 6 / 4 = 1.5 gives 2, and 5 / 2
                            ' = 2.5 also gives 2. The per-group share is therefore not always
                            ' unidades / num_agrupadas exactly.
                            unidades = CInt(unidades / num_agrupadas)
                        End If
                        For u As Integer = 0 To unidades - 1
                            ' The position is appended once per unit, so a line with 3 units adds
                            ' its position three times to the header list.
                            lista_posiciones &= row_linea(TextTables.GetString(741581207)) & TextTables.GetString(741581152)
                        Next
                        ' The duplicate search runs over the whole of tablaPadres and has no
                        ' header key. A line can therefore merge with an earlier line of the same
                        ' level under another header, not only under its own.
                        rows_iguales = tablaPadres.Select(LookupTables2.GetString(741581212) & Nivel & DelimiterTable.GetString(741581186) & referencia & Delimiters.GetString(741581206) & descripcion & Lookup.LookupTables.GetString(741581184) & observaciones & LookupTables3.GetString(741581193) & ancho & App.Text.LookupTables.GetString(741581211) & alto & Delimiters.GetString(741581204) & fondo & Tables.GetString(741581216) & codfab & LookupTables2.GetString(741581209) & posicion & LookupTables3.GetString(741581112))
                        ' Only an unmatched line is renumbered and imported. A matched line adds
                        ' to the target's units and is then dropped.
                        If rows_iguales.Length = 0 Then
                            sufijo = CStr(num_hijo).PadLeft(3, "0"c)
                            ' The child code is the header code, the header sequence and a
                            ' three-digit child counter. num_hijo restarts at 1 for each header
                            ' and is shared by the line and position passes, so their suffixes
                            ' never collide.
                            row_linea(Lexicon.GetString(741581102)) = row_cab(Lookup.LookupTables.GetString(741581153)) & Lookup.LookupTables.GetString(741581196) & CStr(num_lineas_insertadas).PadLeft(3, "0"c) & Lookup.LookupTables.GetString(741581196) & sufijo
                            num_hijo += 1
                            tablaPadres.ImportRow(row_linea)
                        Else
                            ' A merged line gains num_agrupadas units, not this line's own
                            ' unidades. Both totals are then recomputed as the unit value times
                            ' the new count. Example: 2 existing units with num_agrupadas 3 gives
                            ' 5, and each total becomes the unit value × 5.
                            suma_unidades = CInt(rows_iguales(0)(SymbolTable.GetString(741581173)) + num_agrupadas)
                            rows_iguales(0)(LookupTables3.GetString(741581119)) = suma_unidades
                            rows_iguales(0)(Lookup.LookupTables.GetString(741581072)) = rows_iguales(0)(LookupTables3.GetString(741581156)) * suma_unidades
                            rows_iguales(0)(Lookup.LookupTables.GetString(741581163)) = rows_iguales(0)(LookupTables3.GetString(741581091)) * suma_unidades
                            ' AcceptChanges runs on the whole of tablaPadres, not only on the
                            ' merged row.
                            tablaPadres.AcceptChanges()
                        End If
                    Next

                    ' The global setting decides the sort order of the position rows, and with it
                    ' the order of the child suffixes and of posicion_ultima.
                    If SharedState.GG_PRIORIDAD_ORDEN_POSICION Then
                        rows_posiciones = tablaOrig2.Select(CStr(Tables.GetString(741581299) & row_cab(TextTables.GetString(741581305)) & LookupTables3.GetString(741581214)), TextTables.GetString(741581228))
                    Else
                        rows_posiciones = tablaOrig2.Select(CStr(Lookup.LookupTables.GetString(741581274) & row_cab(Tables.GetString(741581118)) & DelimiterTable.GetString(741581214)), Tables.GetString(741581245))
                    End If
                    ' Position rows go through the same merge as lines, with extra handling of the
                    ' position text when they merge.
                    For Each row_pos As DataRow In rows_posiciones
                        referencia = row_pos(LookupTables2.GetString(741581154)).ToString
                        catpro_id = CInt(row_pos(Tables.GetString(741581267)))
                        descripcion = row_pos(SymbolTable.GetString(741581248)).ToString
                        udalt = row_pos(App.Text.LookupTables.GetString(741581204)).ToString
                        observaciones = row_pos(TextTables.GetString(741581183)).ToString
                        udmat = row_pos(Lexicon.GetString(741581086)).ToString
                        id_tabla = row_pos(DelimiterTable.GetString(741581077)).ToString
                        udmob = row_pos(Delimiters.GetString(741581265)).ToString
                        proveedor = row_pos(Lookup.LookupTables.GetString(741581249)).ToString
                        ancho = CDbl(row_pos(LookupTables3.GetString(741581087)))
                        alto = CDbl(row_pos(LookupTables2.GetString(741581285)))
                        fondo = CDbl(row_pos(Tables.GetString(741581091)))
                        CU = CDbl(row_pos(SymbolTable.GetString(741581273)))
                        PORC_CU = CDbl(row_pos(App.Text.LookupTables.GetString(741581271)))
                        coste = CDbl(row_pos(TextTables.GetString(741581203)))
                        unidades = CInt(row_pos(Lexicon.GetString(741581282)))
                        Nivel = CInt(row_pos(DelimiterTable.GetString(741581167)))
                        id_padre = CStr(row_pos(Delimiters.GetString(741581089)))
                        ica = CInt(row_pos(Lookup.LookupTables.GetString(741581063)))
                        exc_color = CBool(row_pos(LookupTables3.GetString(741581157)))
                        codfab = CStr(row_pos(LookupTables2.GetString(741581057)))
                        ' A non-numeric value takes posicion_ultima from the other column. A
                        ' numeric value replaces it only when greater than 0.
                        If IsNumeric(row_pos(Tables.GetString(741581088))) Then
                            If CInt(row_pos(Delimiters.GetString(741581219))) > 0 Then
                                posicion_ultima = CStr(row_pos(Delimiters.GetString(741581219)))
                            End If
                        Else
                            posicion_ultima = CStr(row_pos(DelimiterTable.GetString(741581108)))
                        End If
                        If num_agrupadas > 1 And unidades > 1 Then
                            unidades = CInt(unidades / num_agrupadas)
                        End If
                        For v As Integer = 0 To unidades - 1
                            lista_posiciones &= row_pos(TextTables.GetString(741581207)) & TextTables.GetString(741581152)
                        Next
                        ' lista_posiciones is trimmed after every position row. During the line
                        ' pass, the trailing separator is kept until this point or the final Trim.
                        lista_posiciones = lista_posiciones.Trim
                        ' As with posicion_z, posicion keeps the previous line's value when this
                        ' one is DBNull. Only the row receives the default.
                        If row_pos(Delimiters.GetString(741581119)) IsNot DBNull.Value Then
                            posicion = CStr(row_pos(Lookup.LookupTables.GetString(741581095)))
                        Else
                            row_pos(Delimiters.GetString(741581119)) = SymbolTable.GetString(741581149)
                        End If
                        ' The merge lookup uses the same keys as the line pass, including the
                        ' position. Lines that differ only in position stay separate.
                        rows_iguales_pos = tablaPadres.Select(TextTables.GetString(741581175) & Nivel & LookupTables2.GetString(741581218) & referencia & Tables.GetString(741581259) & descripcion & SymbolTable.GetString(741581116) & observaciones & App.Text.LookupTables.GetString(741581088) & ancho & Delimiters.GetString(741581259) & alto & Tables.GetString(741581248) & fondo & Lexicon.GetString(741581108) & codfab & TextTables.GetString(741581223) & posicion & App.Text.LookupTables.GetString(741581101))
                        If rows_iguales_pos.Length = 0 Then
                            sufijo_pos = CStr(num_hijo).PadLeft(3, "0"c)
                            row_pos(LookupTables3.GetString(741581212)) = row_cab(SymbolTable.GetString(741581248)) & SymbolTable.GetString(741581205) & CStr(num_lineas_insertadas).PadLeft(3, "0"c) & SymbolTable.GetString(741581205) & sufijo_pos
                            num_hijo += 1
                            tablaPadres.ImportRow(row_pos)
                        Else
                            ' As with lines, the target gains num_agrupadas and not this row's
                            ' unidades. Example: a target with 4 units and num_agrupadas 2 becomes
                            ' 6, and both totals become the incoming unit value times 6.
                            suma_unidades_pos = CInt(rows_iguales_pos(0)(DelimiterTable.GetString(741581272)) + num_agrupadas)
                            rows_iguales_pos(0)(App.Text.LookupTables.GetString(741581113)) = suma_unidades_pos
                            ' A non-blank position on the target is extended: a numeric
                            ' posicion_ultima is appended whole, and anything else contributes
                            ' only its trailing digits. A blank position is replaced instead.
                            If rows_iguales_pos(0)(SymbolTable.GetString(741581203)).ToString.Trim.Length > 0 Then
                                If IsNumeric(posicion_ultima) Then
                                    rows_iguales_pos(0)(SymbolTable.GetString(741581203)) &= Tables.GetString(741581186) & posicion_ultima.Trim
                                Else
                                    pos_txt = posicion_ultima.Trim
                                    sufijo_txt = LookupTables2.GetString(741581151)
                                    num_final = App.Text.LookupTables.GetString(741581147)
                                    ' This scans from the end and keeps the longest suffix that is
                                    ' still numeric. For "A12" the suffix "2" is numeric, then
                                    ' "12" is numeric, and "A12" is not, so num_final is "12".
                                    For idx_car As Integer = pos_txt.Length - 1 To 0 Step -1
                                        sufijo_txt = pos_txt.Substring(idx_car, pos_txt.Length - idx_car)
                                        If Not IsNumeric(sufijo_txt) Then
                                            Exit For
                                        End If
                                        num_final = sufijo_txt
                                    Next
                                    rows_iguales_pos(0)(Lookup.LookupTables.GetString(741581252)) &= Delimiters.GetString(741581088) & num_final
                                End If
                            Else
                                rows_iguales_pos(0)(LookupTables3.GetString(741581082)) = posicion_ultima.Trim
                            End If
                            ' Totals use the unit values of the incoming row, not those of the
                            ' target, times the new unit count.
                            rows_iguales_pos(0)(Lookup.LookupTables.GetString(741581072)) = row_pos(Tables.GetString(741581057)) * suma_unidades_pos
                            rows_iguales_pos(0)(LookupTables2.GetString(741581082)) = row_pos(App.Text.LookupTables.GetString(741581157)) * suma_unidades_pos
                            rows_iguales_pos(0)(SymbolTable.GetString(741581203)) = rows_iguales_pos(0)(App.Text.LookupTables.GetString(741581247)).ToString.Trim
                            ' Each merge appends a separator and the incoming row's id to the
                            ' target, so the target records every position row it absorbed.
                            rows_iguales_pos(0)(Lookup.LookupTables.GetString(741581118)) &= Delimiters.GetString(741581173) & row_pos(LookupTables2.GetString(741581068))
                            tablaPadres.AcceptChanges()
                        End If
                    Next
                    num_agrupadas = 0
                    ' One sequence number is used per header, after all of its lines and
                    ' positions. num_agrupadas is cleared so it cannot divide the next header's
                    ' units.
                    num_lineas_insertadas += 1
                    ' lista_posiciones is written back only when the saved header code finds
                    ' exactly one row. Otherwise the collected list is dropped.
                    rows_cab_final = tablaPadres.Select(SymbolTable.GetString(741581228) & codigo_cabecera & Lexicon.GetString(741581101))
                    If rows_cab_final.Length = 1 Then
                        rows_cab_final(0)(Delimiters.GetString(741581078)) = lista_posiciones.Trim
                    End If
                Next

                ' tablaFinal is the last schema-only clone. Rows enter it only through the group
                ' pass below, and each import is followed by AcceptChanges.
                tablaFinal = tablaPadres.Clone
                ArrInsertadas = New ArrayList
                aplicar_funcion = False
                ' The loop changes values of tablaPadres rows while it iterates, but it adds and
                ' removes no rows there, so the enumeration stays valid. Because edits happen in
                ' place, later Selects in this loop see values changed by earlier lines.
                For Each row_det As DataRow In tablaPadres.Rows
                    descripcion = row_det(Delimiters.GetString(741581175)).ToString
                    udalt = row_det(Lookup.LookupTables.GetString(741581182)).ToString
                    ' Nivel goes through ToString before CInt, so a DBNull becomes an empty
                    ' string, CInt throws, and the outer Catch ends the run.
                    Nivel = CInt(row_det(LookupTables3.GetString(741581229)).ToString)
                    referencia = row_det(Lexicon.GetString(741581172)).ToString
                    codfab = row_det(DelimiterTable.GetString(741581264)).ToString
                    ancho = CDbl(row_det(Delimiters.GetString(741581190)))
                    alto = CDbl(row_det(Lookup.LookupTables.GetString(741581279)))
                    fondo = CDbl(row_det(LookupTables3.GetString(741581258)))
                    posicion = row_det(LookupTables2.GetString(741581310)).ToString
                    ' referencia is replaced with another column's value. The catalogue file
                    ' search and the group lookup below both use this second value.
                    referencia = row_det(Tables.GetString(741581060)).ToString

                    dirCatalogos = New DirectoryInfo(SharedState.gg_rutaCatalogosLanneRix)
                    ' The directory is scanned again for every line. A missing directory throws
                    ' and ends the run through the outer Catch.
                    ficheros = dirCatalogos.GetFiles(referencia.Trim.ToLower & Lookup.LookupTables.GetString(741581231))
                    partes = Nothing
                    nombre_fichero = TextTables.GetString(741581123)
                    ' Only names that split into exactly three parts on "_" count. The loop does
                    ' not stop, so the last such file wins.
                    For Each fichero As FileInfo In ficheros
                        partes = fichero.Name.Split("_"c)
                        If partes.Length = 3 Then
                            ' The connection name is rebuilt from the three trimmed parts with
                            ' fixed separators between them. getIdCatalogo receives only the
                            ' middle part.
                            nombre_fichero = partes(0).Trim & Delimiters.GetString(741581292) & partes(1).Trim & Tables.GetString(741581195) & partes(2).Trim
                            catpro_id = getIdCatalogo(partes(1).Trim)
                        End If
                    Next

                    ' descripcion_catalogo is reset for every line, so a line without a catalogue
                    ' file does not inherit the previous line's text.
                    descripcion_catalogo = DelimiterTable.GetString(741581131)
                    If nombre_fichero <> Delimiters.GetString(741581135) Then
                        ' The catalogue connection and command are stored in SharedState and
                        ' replace whatever those fields held before. Any code that reads them
                        ' afterwards sees the catalogue of the last line processed.
                        SharedState.gg_cnCatalogo = Conexion(nombre_fichero, False)
                        SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                        SharedState.CurrentCommand.CommandText = LookupTables2.GetString(741581228)
                        ' ExecuteScalar gives Nothing when the query returns no row, and
                        ' Convert.ToString turns that into an empty string.
                        descripcion_catalogo = Convert.ToString(SharedState.CurrentCommand.ExecuteScalar())
                    End If

                    texto_extra = App.Text.LookupTables.GetString(741581147)
                    ' texto_extra is kept only when the column differs from the fixed value. The
                    ' comparison is late-bound.
                    If row_det(TextTables.GetString(741581239)) <> TextTables.GetString(741581166) Then
                        texto_extra = CStr(row_det(LookupTables3.GetString(741581082)))
                    End If

                    ' A null dsGrupo sends the line straight to tablaFinal with texto_extra
                    ' appended.
                    dsGrupo = getdsEntidadGrupo(referencia)
                    aplicar_funcion = Aplicar_datos_funcion(referencia)
                    If dsGrupo IsNot Nothing Then
                        ' A line whose key is already in ArrInsertadas was absorbed as an element
                        ' of an earlier group. Only its description may change here. It is never
                        ' imported into tablaFinal, so it disappears from the saved detail.
                        If ArrInsertadas.Contains(Nivel & DelimiterTable.GetString(741581242) & udalt & Delimiters.GetString(741580877) & codfab & Lookup.LookupTables.GetString(741581223) & posicion & LookupTables3.GetString(741581246) & referencia) Then
                            If texto_extra.Trim.Length > 0 Then
                                rows_misma_desc = tablaPadres.Select(LookupTables3.GetString(741581245) & descripcion & SymbolTable.GetString(741581219) & Nivel)
                                ' The count includes the line itself, so more than one means
                                ' another line at the same level has the same description.
                                If rows_misma_desc.Count() > 1 Then
                                    row_det(Lookup.LookupTables.GetString(741581071)) &= SymbolTable.GetString(741581072) & texto_extra
                                End If
                            End If
                        Else
                            ' Group rows are matched on udalt only, inside the first table of the
                            ' line's group dataset.
                            rows_grupo = dsGrupo.Tables(Lookup.LookupTables.GetString(741581218)).Select(Lookup.LookupTables.GetString(741581219) & udalt & Tables.GetString(741581064))
                            ' Only exactly one group row continues. With none the line passes
                            ' through unchanged. With more than one, neither branch runs and the
                            ' line is not copied to tablaFinal.
                            If rows_grupo.Length = 1 Then
                                ' Elements are the rows of a second table in dsGrupo that are
                                ' linked to the single group row through one of its values.
                                rows_elementos = dsGrupo.Tables(Delimiters.GetString(741580875)).Select(CStr(Delimiters.GetString(741580872) & rows_grupo(0)(Lookup.LookupTables.GetString(741581246)) & App.Text.LookupTables.GetString(741581101)))
                                ' The group line's own key is added before its elements are
                                ' searched, so it counts as used even when no element is found.
                                ArrInsertadas.Add(Nivel & LookupTables2.GetString(741580873) & udalt & Tables.GetString(741580887) & codfab & SymbolTable.GetString(741581244) & posicion & App.Text.LookupTables.GetString(741580870) & referencia)
                                If rows_elementos.Length >= 1 Then
                                    ' The four sums, the unit total and the position list start
                                    ' fresh for every group line, so totals from one group never
                                    ' leak into the next.
                                    suma_1 = CDbl(TextTables.GetString(741581166))
                                    suma_2 = CDbl(SymbolTable.GetString(741581141))
                                    suma_3 = CDbl(LookupTables2.GetString(741581166))
                                    suma_4 = CDbl(Lookup.LookupTables.GetString(741581142))
                                    suma_unidades_grupo = 0
                                    posiciones_grupo = App.Text.LookupTables.GetString(741581147)
                                    campos = DelimiterTable.GetString(741581131)
                                    ' campos is taken from the first element only, so all elements
                                    ' of a group share one set of tolerances. It is handed to
                                    ' ParseFields together with the three tolerance strings, which
                                    ' start from fixed values, and the tests below read the
                                    ' tolerances afterwards.
                                    campos = rows_elementos(0)(Lexicon.GetString(741580890)).ToString
                                    filtro_ancho = Lookup.LookupTables.GetString(741581125)
                                    filtro_alto = Tables.GetString(741581146)
                                    filtro_fondo = TextTables.GetString(741581123)
                                    tol_ancho = Delimiters.GetString(741581135)
                                    tol_alto = LookupTables2.GetString(741581151)
                                    tol_fondo = App.Text.LookupTables.GetString(741581147)
                                    ParseFields(campos, tol_ancho, tol_alto, tol_fondo)

                                    If tol_ancho.Trim.Length > 0 Then
                                        ' The tolerance text gets one replacement before CDec
                                        ' parses it, and each finished filter gets another. Both
                                        ' happen before the filter reaches Select.
                                        tol_ancho = tol_ancho.Replace(SymbolTable.GetString(741580877), Delimiters.GetString(741580889))
                                        ' A non-blank tolerance gives a closed range around the
                                        ' measure. For example ancho 60 with tolerance 2 matches
                                        ' 58 to 62. A blank tolerance gives an exact-value filter.
                                        ' CDec parses with the current culture.
                                        filtro_ancho = LookupTables2.GetString(741580865) & CStr(CDec(ancho) - CDec(tol_ancho)) & LookupTables3.GetString(741580873) & CStr(CDec(ancho) + CDec(tol_ancho)) & Lookup.LookupTables.GetString(741581074)
                                        filtro_ancho = filtro_ancho.Replace(LookupTables3.GetString(741581185), TextTables.GetString(741580891))
                                    Else
                                        ' With no tolerance the filter compares against the
                                        ' measure itself. The measure is joined as text in the
                                        ' current culture's format, and the same replacement
                                        ' follows.
                                        filtro_ancho = LookupTables2.GetString(741580895) & ancho
                                        filtro_ancho = filtro_ancho.Replace(LookupTables3.GetString(741581185), TextTables.GetString(741580891))
                                    End If
                                    If tol_alto.Trim.Length > 0 Then
                                        tol_alto = tol_alto.Replace(SymbolTable.GetString(741580868), Delimiters.GetString(741581266))
                                        filtro_alto = LookupTables2.GetString(741580890) & CStr(CDec(alto) - CDec(tol_alto)) & LookupTables3.GetString(741580867) & CStr(CDec(alto) + CDec(tol_alto)) & Lookup.LookupTables.GetString(741581074)
                                        filtro_alto = filtro_alto.Replace(LookupTables3.GetString(741581185), TextTables.GetString(741580891))
                                    Else
                                        filtro_alto = LookupTables2.GetString(741580888) & alto
                                        filtro_alto = filtro_alto.Replace(LookupTables3.GetString(741581185), TextTables.GetString(741580891))
                                    End If
                                    If tol_fondo.Trim.Length > 0 Then
                                        tol_fondo = tol_fondo.Replace(SymbolTable.GetString(741580868), Delimiters.GetString(741581266))
                                        filtro_fondo = LookupTables2.GetString(741580884) & CStr(CDec(fondo) - CDec(tol_fondo)) & LookupTables3.GetString(741580891) & CStr(CDec(fondo) + CDec(tol_fondo)) & Lookup.LookupTables.GetString(741581074)
                                        filtro_fondo = filtro_fondo.Replace(LookupTables3.GetString(741581185), TextTables.GetString(741580891))
                                    Else
                                        filtro_fondo = LookupTables2.GetString(741581157) & fondo
                                        filtro_fondo = filtro_fondo.Replace(LookupTables3.GetString(741581185), TextTables.GetString(741580891))
                                    End If

                                    ' Every element is searched with the same Nivel, referencia,
                                    ' codfab, posicion and the three measure filters. Only the
                                    ' element's own value changes between searches.
                                    For Each row_elem As DataRow In rows_elementos
                                        ' Only the first tablaPadres row that matches each element
                                        ' is counted, even when several rows fall inside the
                                        ' tolerances.
                                        rows_elem_encontradas = tablaPadres.Select(CStr(App.Text.LookupTables.GetString(741580905) & Nivel & DelimiterTable.GetString(741581186) & referencia & LookupTables3.GetString(741580908) & row_elem(Delimiters.GetString(741580927)) & SymbolTable.GetString(741580881) & codfab & Lexicon.GetString(741580900) & filtro_ancho & Lookup.LookupTables.GetString(741580881) & filtro_alto & Tables.GetString(741580812) & filtro_fondo & TextTables.GetString(741580906) & posicion & Delimiters.GetString(741581155)))
                                        If rows_elem_encontradas.Length > 0 Then
                                            ' A found row whose key is already in ArrInsertadas is
                                            ' still summed below. This check only keeps its key
                                            ' from being added twice.
                                            If Not ArrInsertadas.Contains(rows_elem_encontradas(0)(LookupTables3.GetString(741581229)) & LookupTables3.GetString(741581246) & rows_elem_encontradas(0)(Lexicon.GetString(741581279)) & LookupTables2.GetString(741580873) & rows_elem_encontradas(0)(DelimiterTable.GetString(741581264)) & Tables.GetString(741580887) & Tables.GetString(741580887) & rows_elem_encontradas(0)(Delimiters.GetString(741581119)) & SymbolTable.GetString(741580903) & rows_elem_encontradas(0)(Lookup.LookupTables.GetString(741581180))) Then
                                                ' Each element row that is found is recorded, so
                                                ' when the loop later reaches that row it takes the
                                                ' absorbed branch above and is not imported again.
                                                ArrInsertadas.Add(rows_elem_encontradas(0)(Delimiters.GetString(741581290)) & Delimiters.GetString(741580877) & rows_elem_encontradas(0)(App.Text.LookupTables.GetString(741581204)) & Lookup.LookupTables.GetString(741580921) & rows_elem_encontradas(0)(TextTables.GetString(741581255)) & LookupTables3.GetString(741581246) & LookupTables3.GetString(741581246) & rows_elem_encontradas(0)(Lexicon.GetString(741581103)) & LookupTables2.GetString(741580873) & rows_elem_encontradas(0)(DelimiterTable.GetString(741581239)))
                                            End If
                                            ' The sums use late-bound += on Object values. A row
                                            ' found by two different elements is added twice.
                                            suma_1 += rows_elem_encontradas(0)(TextTables.GetString(741581163))
                                            suma_2 += rows_elem_encontradas(0)(Tables.GetString(741581272))
                                            suma_3 += rows_elem_encontradas(0)(Lookup.LookupTables.GetString(741581081))
                                            suma_4 += rows_elem_encontradas(0)(Lexicon.GetString(741581252))
                                            suma_unidades_grupo += rows_elem_encontradas(0)(SymbolTable.GetString(741581173))
                                            ' Each found row's position and a separator are
                                            ' appended, which gives the list that the block below
                                            ' splits and sorts.
                                            posiciones_grupo &= rows_elem_encontradas(0)(TextTables.GetString(741581239)) & TextTables.GetString(741581152)
                                        End If
                                    Next

                                    Try
                                        ' Positions are rebuilt only when there is more than one
                                        ' part. The prefix is the leading non-numeric text of the
                                        ' whole list. Each part is cut down to its digits, so
                                        ' "P12A" gives "12". The parts are then sorted with
                                        ' ParseLastInt and joined after the prefix.
                                        If posiciones_grupo.Trim.Length > 0 AndAlso posiciones_grupo.Trim.Contains(SymbolTable.GetString(741581072)) Then
                                            posiciones_num = Delimiters.GetString(741581135)
                                            prefijo_pos = LookupTables2.GetString(741581151)
                                            partes_pos = posiciones_grupo.Trim.Split(" "c)
                                            If partes_pos.Length > 1 Then
                                                ' The prefix scan reads posiciones_grupo one
                                                ' character at a time and stops at the first numeric
                                                ' one. For "P1 P2" the prefix is "P".
                                                For idx_c As Integer = 0 To posiciones_grupo.Length - 1
                                                    If IsNumeric(posiciones_grupo(idx_c)) Then
                                                        Exit For
                                                    End If
                                                    prefijo_pos &= posiciones_grupo(idx_c)
                                                Next
                                                ' Numeric parts are kept as they are. Any other part
                                                ' keeps only its digits, and a part with no digits
                                                ' is dropped.
                                                For idx_p As Integer = 0 To partes_pos.Length - 1
                                                    If IsNumeric(partes_pos(idx_p)) Then
                                                        ' The separator appended here must leave the parts
                                                        ' space-separated, because the Split below cuts only
                                                        ' on spaces.
                                                        posiciones_num = posiciones_num + partes_pos(idx_p).Trim + LookupTables3.GetString(741581278)
                                                    Else
                                                        digitos = Lexicon.GetString(741581126)
                                                        For idx_d As Integer = 0 To partes_pos(idx_p).Length - 1
                                                            If IsNumeric(partes_pos(idx_p)(idx_d)) Then
                                                                digitos &= partes_pos(idx_p)(idx_d)
                                                            End If
                                                        Next
                                                        If IsNumeric(digitos) Then
                                                            posiciones_num = posiciones_num + digitos + LookupTables2.GetString(741581155)
                                                        End If
                                                    End If
                                                Next
                                            End If
                                            If posiciones_num.Length > 0 Then
                                                posiciones_grupo = posiciones_num
                                            End If
                                            ' ParseLastInt supplies the sort key. OrderBy is a
                                            ' stable sort, so parts with equal keys keep their
                                            ' original order.
                                            posiciones_ordenadas = posiciones_grupo.Trim.Split(" "c)
                                            ' The order comes from ParseLastInt applied to each
                                            ' part, not from text comparison.
                                            posiciones_ordenadas = posiciones_ordenadas.OrderBy(New Func(Of String, Integer)(AddressOf ParseLastInt)).ToArray()
                                            posiciones_grupo = Lexicon.GetString(741581126)
                                            If prefijo_pos.Trim.Length > 0 Then
                                                posiciones_grupo = prefijo_pos
                                            End If
                                            ' Each part is followed by a separator, and the Trim
                                            ' afterwards removes surrounding whitespace.
                                            For idx_o As Integer = 0 To posiciones_ordenadas.Length - 1
                                                posiciones_grupo = posiciones_grupo + posiciones_ordenadas(idx_o) + Delimiters.GetString(741581088)
                                            Next
                                            posiciones_grupo = posiciones_grupo.Trim
                                        End If
                                    Catch ex As Exception
                                        ' On an error only a log entry is written.
                                        ' posiciones_grupo keeps whatever value the steps above
                                        ' had already assigned, which may be partly rebuilt.
                                        escribirFicheroLog(SymbolTable.GetString(741581121) & ex.TargetSite.Name & Lexicon.GetString(741581142) & ex.ToString)
                                    End Try

                                    ' row_nueva is the same DataRow object as row_det, not a copy.
                                    ' Every write below changes the row inside tablaPadres, so
                                    ' later Selects on tablaPadres in this loop see the group
                                    ' totals and the new description text.
                                    row_nueva = Nothing
                                    row_nueva = row_det
                                    ' Without the function rule the group row supplies the two
                                    ' values. With it, a single matching tablaPadres line supplies
                                    ' them. If no function row exists or the match is not unique,
                                    ' the group row is used instead.
                                    If Not aplicar_funcion Then
                                        row_nueva(App.Text.LookupTables.GetString(741581251)) = rows_grupo(0)(TextTables.GetString(741580820))
                                        row_nueva(SymbolTable.GetString(741581154)) = rows_grupo(0)(App.Text.LookupTables.GetString(741580858))
                                    Else
                                        rows_func = dsGrupo.Tables(Tables.GetString(741580848)).Select(CStr(Tables.GetString(741581007) & rows_grupo(0)(SymbolTable.GetString(741580838)) & Delimiters.GetString(741581155)))
                                        If rows_func.Length > 0 Then
                                            rows_func_linea = tablaPadres.Select(CStr(App.Text.LookupTables.GetString(741580905) & Nivel & DelimiterTable.GetString(741581186) & referencia & LookupTables3.GetString(741580908) & rows_func(0)(Lexicon.GetString(741580837)) & LookupTables2.GetString(741581257)))
                                            If rows_func_linea.Length = 1 Then
                                                row_nueva(LookupTables3.GetString(741581088)) = rows_func_linea(0)(LookupTables2.GetString(741580855))
                                                row_nueva(Lookup.LookupTables.GetString(741581071)) = rows_func_linea(0)(LookupTables3.GetString(741580861))
                                            Else
                                                row_nueva(Lexicon.GetString(741581278)) = rows_grupo(0)(DelimiterTable.GetString(741580851))
                                                row_nueva(TextTables.GetString(741581183)) = rows_grupo(0)(Lexicon.GetString(741581007))
                                            End If
                                        Else
                                            row_nueva(Tables.GetString(741581036)) = rows_grupo(0)(SymbolTable.GetString(741580838))
                                            row_nueva(LookupTables2.GetString(741581182)) = rows_grupo(0)(Tables.GetString(741581029))
                                        End If
                                    End If
                                    ' The group line takes the sums of its elements, replacing its
                                    ' own values. For example, elements with 2 and 1 units give 3
                                    ' units on the group line.
                                    row_nueva(LookupTables3.GetString(741581156)) = suma_1
                                    row_nueva(LookupTables2.GetString(741581082)) = suma_2
                                    row_nueva(Tables.GetString(741581211)) = suma_3
                                    row_nueva(SymbolTable.GetString(741581076)) = suma_4
                                    row_nueva(App.Text.LookupTables.GetString(741581113)) = suma_unidades_grupo
                                    ' The rebuilt, sorted positions replace the group line's own
                                    ' position text.
                                    row_nueva(TextTables.GetString(741581239)) = posiciones_grupo.Trim

                                    ' anadir_posiciones starts True. The empty Catch below leaves
                                    ' it True when counting fails, so the positions are then
                                    ' appended to the description.
                                    anadir_posiciones = True
                                    ' When the lines in tablaOrig that match the function rows
                                    ' equal the number of positions in number, the positions are
                                    ' not appended to the description. Example: two function rows
                                    ' each matching 2 lines give 4, and "1 2 3 4" has 4 parts.
                                    ' tablaOrig is counted here, not the merged tablaPadres.
                                    Try
                                        If posiciones_grupo.Trim.Length > 0 Then
                                            total_func = 0
                                            For Each row_func As DataRow In dsGrupo.Tables(DelimiterTable.GetString(741581035)).Rows
                                                ' Each function row counts matching source rows in
                                                ' tablaOrig at the group line's level. The total can
                                                ' therefore include lines that were merged away in
                                                ' tablaPadres.
                                                rows_f = tablaOrig.Select(CStr(App.Text.LookupTables.GetString(741580905) & row_nueva(DelimiterTable.GetString(741581167)) & Tables.GetString(741580943) & referencia & TextTables.GetString(741581033) & row_func(SymbolTable.GetString(741581033)) & Delimiters.GetString(741581155)))
                                                total_func += rows_f.Count()
                                            Next
                                            ' Split on a single space turns two adjacent spaces
                                            ' into an empty part, and that part counts toward the
                                            ' length compared here.
                                            partes_final = posiciones_grupo.Trim.Split(" "c)
                                            If total_func = partes_final.Length Then
                                                anadir_posiciones = False
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try

                                    If anadir_posiciones AndAlso posiciones_grupo.Trim.Length > 0 Then
                                        ' With a catalogue description, both that text and the
                                        ' positions are appended. Without one, only the positions
                                        ' are.
                                        If CStr(descripcion_catalogo).Trim.Length > 0 Then
                                            row_nueva(Lexicon.GetString(741581086)) &= LookupTables3.GetString(741581278) & descripcion_catalogo & Delimiters.GetString(741581088) & posiciones_grupo
                                        Else
                                            row_nueva(Lookup.LookupTables.GetString(741581071)) &= SymbolTable.GetString(741581072) & posiciones_grupo
                                        End If
                                    End If
                                    ' ImportRow copies the edited row into tablaFinal. The edited
                                    ' values stay in tablaPadres as well.
                                    tablaFinal.ImportRow(row_nueva)
                                    tablaFinal.AcceptChanges()
                                Else
                                    ' A group with no elements passes the line through.
                                    ' texto_extra is appended only when another line at the same
                                    ' level has the same description.
                                    row_sin_elementos = Nothing
                                    row_sin_elementos = row_det
                                    If texto_extra.Trim.Length > 0 Then
                                        rows_misma_desc2 = tablaPadres.Select(SymbolTable.GetString(741581049) & descripcion & Lexicon.GetString(741581049) & Nivel)
                                        If rows_misma_desc2.Count() > 1 Then
                                            row_sin_elementos(Tables.GetString(741581102)) &= Lexicon.GetString(741581163) & texto_extra
                                        End If
                                        row_sin_elementos(Tables.GetString(741581102)) = row_sin_elementos(TextTables.GetString(741581183)).ToString.Trim
                                    End If
                                    tablaFinal.ImportRow(row_sin_elementos)
                                    tablaFinal.AcceptChanges()
                                End If
                            ElseIf rows_grupo.Length = 0 Then
                                row_sin_grupo = Nothing
                                row_sin_grupo = row_det
                                If texto_extra.Trim.Length > 0 Then
                                    rows_misma_desc3 = tablaPadres.Select(Tables.GetString(741580975) & descripcion & TextTables.GetString(741580942) & Nivel)
                                    If rows_misma_desc3.Count() > 1 Then
                                        ' The catalogue description goes in before texto_extra
                                        ' only when one was read for this line.
                                        If CStr(descripcion_catalogo).Trim.Length > 0 Then
                                            row_sin_grupo(Delimiters.GetString(741581268)) &= Tables.GetString(741581186) & descripcion_catalogo & LookupTables3.GetString(741581278) & texto_extra
                                        Else
                                            row_sin_grupo(LookupTables2.GetString(741581182)) &= TextTables.GetString(741581152) & texto_extra
                                        End If
                                    End If
                                    row_sin_grupo(LookupTables2.GetString(741581182)) = row_sin_grupo(App.Text.LookupTables.GetString(741581104)).ToString.Trim
                                End If
                                tablaFinal.ImportRow(row_sin_grupo)
                                tablaFinal.AcceptChanges()
                            End If
                        End If
                    Else
                        ' With no group dataset, texto_extra is appended with no check for
                        ' repeated descriptions.
                        row_sin_ds = Nothing
                        row_sin_ds = row_det
                        If texto_extra.Trim.Length > 0 Then
                            row_sin_ds(Lexicon.GetString(741581086)) &= LookupTables3.GetString(741581278) & texto_extra
                        End If
                        row_sin_ds(Lexicon.GetString(741581086)) = row_sin_ds(Lookup.LookupTables.GetString(741581071)).ToString.Trim
                        tablaFinal.ImportRow(row_sin_ds)
                        tablaFinal.AcceptChanges()
                    End If
                Next

                ' Each row of tablaFinal becomes one detail line, in table order.
                For Each row_final As DataRow In tablaFinal.Rows
                    ' The insert pass reads every value back from the final row, so the values
                    ' changed by merging and grouping are the ones saved. Apart from E4 and the
                    ' three position integers, every local passed to the insert is set again here.
                    referencia = row_final(DelimiterTable.GetString(741581239)).ToString
                    catpro_id = CInt(row_final(Delimiters.GetString(741581247)))
                    descripcion = row_final(Lookup.LookupTables.GetString(741581153)).ToString
                    udalt = row_final(LookupTables3.GetString(741581171)).ToString
                    observaciones = row_final(LookupTables2.GetString(741581182)).ToString.Trim
                    udmat = row_final(DelimiterTable.GetString(741581228)).ToString
                    id_tabla = row_final(Delimiters.GetString(741581245)).ToString
                    udmob = row_final(Lookup.LookupTables.GetString(741581179)).ToString
                    proveedor = row_final(LookupTables3.GetString(741580990)).ToString
                    ancho = CDbl(row_final(LookupTables2.GetString(741581178)))
                    alto = CDbl(row_final(Tables.GetString(741581056)))
                    fondo = CDbl(row_final(SymbolTable.GetString(741581182)))
                    CU = CDbl(row_final(App.Text.LookupTables.GetString(741581171)))
                    PORC_CU = CDbl(row_final(TextTables.GetString(741581068)))
                    coste = CDbl(row_final(Lexicon.GetString(741581065)))
                    unidades = CInt(row_final(DelimiterTable.GetString(741581272)))
                    Nivel = CInt(row_final(Delimiters.GetString(741581290)))
                    id_padre = CStr(row_final(Lookup.LookupTables.GetString(741581174)))
                    ica = CInt(row_final(LookupTables3.GetString(741581165)))
                    exc_color = CBool(row_final(LookupTables2.GetString(741581171)))
                    FLAG_ZZZ = CBool(row_final(Tables.GetString(741580876)))
                    FLAG_KK = CBool(row_final(SymbolTable.GetString(741581068)))
                    FLAG_ZZ = CBool(row_final(App.Text.LookupTables.GetString(741581292)))
                    exc_referencia = CBool(row_final(TextTables.GetString(741581283)))
                    exc_descripcion = CBool(row_final(Lexicon.GetString(741580981)))
                    exc_precio = CBool(row_final(DelimiterTable.GetString(741581645)))
                    lb = CStr(row_final(Delimiters.GetString(741581287)))
                    pre = CStr(row_final(Lookup.LookupTables.GetString(741581119)))
                    codfab = CStr(row_final(LookupTables3.GetString(741581118)))
                    ' PRECIO2_P, PPV and pvp_red are passed as the text stored in the row, without
                    ' the cambioSeparadorDec step or the rounding applied in the first pass.
                    PRECIO2_P = CStr(row_final(LookupTables2.GetString(741581076)))
                    PPV = CStr(row_final(Tables.GetString(741581671)))
                    pMAT = cambioSeparadorDec(CStr(row_final(SymbolTable.GetString(741581064))))
                    If row_final(Lookup.LookupTables.GetString(741581081)) Is DBNull.Value Then
                        pUFI = CDbl(Tables.GetString(741581156))
                    Else
                        pUFI = cambioSeparadorDec(CStr(row_final(Lexicon.GetString(741580868))))
                    End If
                    If row_final(Tables.GetString(741581270)) Is DBNull.Value Then
                        puver = CDbl(TextTables.GetString(741581166))
                    Else
                        puver = cambioSeparadorDec(CStr(row_final(Lookup.LookupTables.GetString(741581224))))
                    End If
                    If row_final(TextTables.GetString(741581072)) Is DBNull.Value Then
                        puhor = CDbl(Delimiters.GetString(741581167))
                    Else
                        puhor = cambioSeparadorDec(CStr(row_final(Tables.GetString(741580892))))
                    End If
                    cper = cambioSeparadorDec(CStr(row_final(Delimiters.GetString(741581087))))
                    cantidad = cambioSeparadorDec(CStr(row_final(App.Text.LookupTables.GetString(741581257))))
                    pvp_red = CStr(row_final(LookupTables3.GetString(741581303)))
                    numero = CStr(cambioSeparadorDec(CStr(row_final(LookupTables2.GetString(741581071)))))
                    imagen = CType(IIf(row_final(Tables.GetString(741581080)) Is DBNull.Value, Nothing, row_final(Tables.GetString(741581080))), Byte())
                    coef_PPVMM = cambioSeparadorDec(CStr(row_final(SymbolTable.GetString(741581169))))
                    ' A DBNull or blank price is saved as 0 and not parsed.
                    If row_final(Lookup.LookupTables.GetString(741581060)) Is DBNull.Value Then
                        PRECIO_P = 0
                    ElseIf CStr(row_final(DelimiterTable.GetString(741581101))).Trim.Length = 0 Then
                        PRECIO_P = 0
                    Else
                        PRECIO_P = cambioSeparadorDec(CStr(row_final(App.Text.LookupTables.GetString(741581063))))
                    End If
                    E13 = CStr(row_final(LookupTables3.GetString(741581236)))
                    acabados = CStr(row_final(LookupTables2.GetString(741581102)))
                    E11 = CStr(row_final(SymbolTable.GetString(741581056)))
                    E12 = CStr(row_final(App.Text.LookupTables.GetString(741581085)))
                    pltr = CDbl(row_final(TextTables.GetString(741581098)))
                    ppter = CDbl(row_final(Lexicon.GetString(741581072)))
                    ppma = CDbl(row_final(DelimiterTable.GetString(741581269)))
                    ' ppm and pm are read with plain CDbl here, whereas the first pass ran them
                    ' through cambioSeparadorDec.
                    ppm = CDbl(row_final(Delimiters.GetString(741581086)))
                    pm = CDbl(row_final(Lookup.LookupTables.GetString(741581099)))
                    E1_descripcion = CStr(row_final(LookupTables3.GetString(741581212)))
                    E1_coste = CStr(row_final(LookupTables2.GetString(741581088)))
                    E1_precio_min = CStr(row_final(Tables.GetString(741581579)))
                    E3 = row_final(SymbolTable.GetString(741581203)).ToString.Trim
                    posicion = CStr(row_final(Lookup.LookupTables.GetString(741581095)))
                    ' E4 is not reset for each row. A DBNull value here sends the previous row's
                    ' E4 to insertarLineasDetalle, while the row gets the default.
                    If row_final(LookupTables3.GetString(741581670)) IsNot DBNull.Value Then
                        E4 = CStr(row_final(LookupTables2.GetString(741581101)))
                    Else
                        row_final(LookupTables3.GetString(741581670)) = TextTables.GetString(741581123)
                    End If
                    E2 = CStr(row_final(SymbolTable.GetString(741580871)))
                    ' es_linea_hija is read with CBool, so a DBNull here throws. The run then ends
                    ' with every earlier line already saved.
                    es_linea_hija = CBool(row_final(App.Text.LookupTables.GetString(741581648)))
                    E5 = row_final(TextTables.GetString(741581670)).ToString
                    id_st = row_final(Lexicon.GetString(741581656)).ToString
                    referencia_tabla = row_final(DelimiterTable.GetString(741581232)).ToString
                    ' getMaxID is called once per line, before the finishes and the detail line
                    ' are saved, so both calls use the same cat.
                    cat = getMaxID(LookupTables3.GetString(741581143), TextTables.GetString(741581155), SharedState.gg_cnLanneRix)
                    ' Finishes are saved only when ica is 1. The value they return replaces
                    ' acabados for this line's insert.
                    If ica = 1 Then
                        acabados = guardarAcabados(cat, g_id_presupuesto, referencia.Trim, udalt, codfab, PRECIO2_P, PPV, CStr(ancho), CStr(alto), CStr(fondo), CStr(CU), CStr(PORC_CU), CStr(coste), posicion, False)
                    End If
                    ' The insert receives the budget id from g_id_presupuesto, the cat from
                    ' getMaxID and every value read above. Numbers are passed as text through
                    ' CStr, so their format follows the current culture.
                    insertarLineasDetalle(g_id_presupuesto, cat, referencia, catpro_id, descripcion, udalt, observaciones, udmat, id_tabla, udmob, proveedor, CStr(ancho), CStr(alto), CStr(fondo), CStr(CU), CStr(PORC_CU), CStr(coste), CStr(unidades), Nivel, pos_p, pos_e, pos_m, id_padre, ica, exc_color, FLAG_ZZZ, FLAG_KK, FLAG_ZZ, exc_referencia, exc_descripcion, exc_precio, lb, pre, codfab, CStr(cantidad), CStr(pMAT), CStr(pUFI), CStr(puver), CStr(cper), CStr(coef_PPVMM), CStr(PRECIO_P), pvp_red, PRECIO2_P, PPV, numero, E13, acabados, imagen, E11, E12, CStr(pltr), CStr(ppter), CStr(ppma), CStr(ppm), CStr(pm), E1_descripcion, E1_coste, E1_precio_min, E3, posicion, E4, E2, es_linea_hija, E5, False, id_st, CStr(puhor), False, referencia_tabla)
                    ' acabados is reset after each insert so that a value returned by
                    ' guardarAcabados cannot follow the line it belongs to. The next row's own
                    ' value is also read before use.
                    acabados = LookupTables3.GetString(741581135)
                Next
            Else
                ' The direct-insert path does no merging, grouping or renumbering. Each tablaOrig
                ' row becomes one detail line, with the same null defaults as the grouped path.
                For Each row_orig As DataRow In tablaOrig.Rows
                    referencia = row_orig(Lexicon.GetString(741581172)).ToString
                    catpro_id = CInt(row_orig(DelimiterTable.GetString(741581182)))
                    descripcion = row_orig(Delimiters.GetString(741581175)).ToString
                    udalt = row_orig(Lookup.LookupTables.GetString(741581182)).ToString
                    ' Only observaciones is trimmed on this path, matching the insert pass of the
                    ' grouped path.
                    observaciones = row_orig(LookupTables3.GetString(741581153)).ToString.Trim
                    udmat = row_orig(Lexicon.GetString(741581655)).ToString
                    id_tabla = row_orig(DelimiterTable.GetString(741581169)).ToString
                    udmob = row_orig(Delimiters.GetString(741581265)).ToString
                    proveedor = row_orig(Lookup.LookupTables.GetString(741581249)).ToString
                    ancho = CDbl(row_orig(LookupTables3.GetString(741581087)))
                    alto = CDbl(row_orig(LookupTables2.GetString(741581285)))
                    fondo = CDbl(row_orig(Tables.GetString(741581091)))
                    CU = CDbl(row_orig(SymbolTable.GetString(741581273)))
                    PORC_CU = CDbl(row_orig(App.Text.LookupTables.GetString(741581271)))
                    coste = CDbl(row_orig(TextTables.GetString(741581203)))
                    unidades = CInt(row_orig(Lexicon.GetString(741581282)))
                    Nivel = CInt(row_orig(DelimiterTable.GetString(741581167)))
                    id_padre = CStr(row_orig(Delimiters.GetString(741581089)))
                    ica = CInt(row_orig(Lookup.LookupTables.GetString(741581063)))
                    exc_color = CBool(row_orig(LookupTables3.GetString(741581157)))
                    FLAG_ZZZ = CBool(row_orig(LookupTables2.GetString(741581245)))
                    FLAG_KK = CBool(row_orig(Tables.GetString(741580879)))
                    FLAG_ZZ = CBool(row_orig(SymbolTable.GetString(741581069)))
                    exc_referencia = CBool(row_orig(App.Text.LookupTables.GetString(741581244)))
                    exc_descripcion = CBool(row_orig(TextTables.GetString(741581104)))
                    exc_precio = CBool(row_orig(Lexicon.GetString(741581209)))
                    lb = CStr(row_orig(DelimiterTable.GetString(741581648)))
                    pre = CStr(row_orig(Delimiters.GetString(741581665)))
                    codfab = CStr(row_orig(Lookup.LookupTables.GetString(741581079)))
                    PRECIO2_P = CStr(row_orig(LookupTables3.GetString(741581059)))
                    PPV = CStr(row_orig(LookupTables2.GetString(741580909)))
                    pMAT = cambioSeparadorDec(CStr(row_orig(Tables.GetString(741581057))))
                    If row_orig(Delimiters.GetString(741581060)) Is DBNull.Value Then
                        pUFI = CDbl(LookupTables2.GetString(741581166))
                    Else
                        pUFI = cambioSeparadorDec(CStr(row_orig(TextTables.GetString(741581065))))
                    End If
                    If row_orig(LookupTables2.GetString(741581175)) Is DBNull.Value Then
                        puver = CDbl(App.Text.LookupTables.GetString(741581133))
                    Else
                        puver = cambioSeparadorDec(CStr(row_orig(Delimiters.GetString(741581059))))
                    End If
                    If row_orig(App.Text.LookupTables.GetString(741581169)) Is DBNull.Value Then
                        puhor = CDbl(DelimiterTable.GetString(741581164))
                    Else
                        puhor = cambioSeparadorDec(CStr(row_orig(LookupTables2.GetString(741581168))))
                    End If
                    cper = cambioSeparadorDec(CStr(row_orig(DelimiterTable.GetString(741581060))))
                    cantidad = cambioSeparadorDec(CStr(row_orig(SymbolTable.GetString(741581171))))
                    ' pvp_red is taken as stored, with none of the redondeo rounding the grouped
                    ' path applies in its first pass.
                    pvp_red = CStr(row_orig(Lookup.LookupTables.GetString(741581215)))
                    numero = CStr(cambioSeparadorDec(CStr(row_orig(LookupTables3.GetString(741581063)))))
                    imagen = CType(IIf(row_orig(LookupTables2.GetString(741581080)) Is DBNull.Value, Nothing, row_orig(LookupTables2.GetString(741581080))), Byte())
                    coef_PPVMM = cambioSeparadorDec(CStr(row_orig(Tables.GetString(741581304))))
                    If row_orig(Delimiters.GetString(741581255)) Is DBNull.Value Then
                        PRECIO_P = 0
                    ElseIf CStr(row_orig(Lexicon.GetString(741581692))).Trim.Length = 0 Then
                        PRECIO_P = 0
                    Else
                        PRECIO_P = cambioSeparadorDec(CStr(row_orig(SymbolTable.GetString(741581075))))
                    End If
                    E13 = CStr(row_orig(Lookup.LookupTables.GetString(741581259)))
                    acabados = CStr(row_orig(LookupTables3.GetString(741581271)))
                    E11 = CStr(row_orig(Tables.GetString(741581303)))
                    E12 = CStr(row_orig(SymbolTable.GetString(741581186)))
                    pltr = CDbl(row_orig(App.Text.LookupTables.GetString(741581210)))
                    ppter = CDbl(row_orig(TextTables.GetString(741581094)))
                    ppma = CDbl(row_orig(Lexicon.GetString(741581288)))
                    ppm = CDbl(row_orig(DelimiterTable.GetString(741581118)))
                    pm = CDbl(row_orig(Delimiters.GetString(741581084)))
                    E1_descripcion = CStr(row_orig(Lookup.LookupTables.GetString(741581110)))
                    E1_coste = CStr(row_orig(LookupTables3.GetString(741581205)))
                    E1_precio_min = CStr(row_orig(LookupTables2.GetString(741580875)))
                    E3 = CStr(row_orig(Tables.GetString(741581088)))
                    posicion = CStr(row_orig(SymbolTable.GetString(741581270)))
                    If row_orig(App.Text.LookupTables.GetString(741581222)) IsNot DBNull.Value Then
                        E4 = CStr(row_orig(TextTables.GetString(741581207)))
                    Else
                        ' The default is written into the caller's table. After a direct insert,
                        ' tablaOrig therefore holds it for every row that was DBNull in this
                        ' column.
                        row_orig(App.Text.LookupTables.GetString(741581222)) = Lookup.LookupTables.GetString(741581125)
                    End If
                    E2 = CStr(row_orig(DelimiterTable.GetString(741581105)))
                    es_linea_hija = CBool(row_orig(Delimiters.GetString(741581682)))
                    E5 = row_orig(Lookup.LookupTables.GetString(741581082)).ToString
                    id_st = row_orig(LookupTables3.GetString(741581078)).ToString
                    referencia_tabla = row_orig(LookupTables2.GetString(741581668)).ToString
                    ' As on the grouped path, getMaxID runs once per row before the finishes and
                    ' the detail line are saved, so both calls share the same cat.
                    cat = getMaxID(App.Text.LookupTables.GetString(741581092), Lookup.LookupTables.GetString(741581159), SharedState.gg_cnLanneRix)
                    If ica = 1 Then
                        acabados = guardarAcabados(cat, g_id_presupuesto, referencia.Trim, udalt, codfab, PRECIO2_P, PPV, CStr(ancho), CStr(alto), CStr(fondo), CStr(CU), CStr(PORC_CU), CStr(coste), posicion, False)
                    End If
                    insertarLineasDetalle(g_id_presupuesto, cat, referencia, catpro_id, descripcion, udalt, observaciones, udmat, id_tabla, udmob, proveedor, CStr(ancho), CStr(alto), CStr(fondo), CStr(CU), CStr(PORC_CU), CStr(coste), CStr(unidades), Nivel, pos_p, pos_e, pos_m, id_padre, ica, exc_color, FLAG_ZZZ, FLAG_KK, FLAG_ZZ, exc_referencia, exc_descripcion, exc_precio, lb, pre, codfab, CStr(cantidad), CStr(pMAT), CStr(pUFI), CStr(puver), CStr(cper), CStr(coef_PPVMM), CStr(PRECIO_P), pvp_red, PRECIO2_P, PPV, numero, E13, acabados, imagen, E11, E12, CStr(pltr), CStr(ppter), CStr(ppma), CStr(ppm), CStr(pm), E1_descripcion, E1_coste, E1_precio_min, E3, posicion, E4, E2, es_linea_hija, E5, False, id_st, CStr(puhor), False, referencia_tabla)
                    acabados = App.Text.LookupTables.GetString(741581147)
                Next
            End If

        Catch ex As Exception
            ' The log gets the failing method name and the full exception text. Nothing is
            ' rethrown, so the caller cannot tell whether the run finished.
            escribirFicheroLog(Lexicon.GetString(741581143) & ex.TargetSite.Name & Lookup.LookupTables.GetString(741581133) & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
