Option Explicit On
Imports RichTextBoxLinks
Imports System.IO.Compression
Imports System.ComponentModel
Imports System
Imports System.IO
Imports System.Text
Imports DataLayer.DL_General
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports CrystalDecisions.Windows.Forms
Imports AppGlobals

Namespace nspaceLannerix.Lannerix

Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the detail-line panels from SharedState.gg_dsLineasDetalle. It adds a header, one
    ''' composition panel per distinct composition key with its elements and groups nested inside,
    ''' and standalone rows for lines without a key. A non-blank cambios, or existing orders for
    ''' g_id_presupuesto, makes every line control start with cambios_detectados True. With
    ''' seleccionar, controlActivo is highlighted afterwards (nothing happens when it is Nothing);
    ''' otherwise the first row is. mostrarEspecial only changes which description boxes a group row
    ''' fills. Exceptions are logged and not rethrown.
    ''' </summary>
    Friend Sub LoadDetailLines(ByVal cambios As String, Optional ByVal seleccionar As Boolean = False, Optional ByVal controlActivo As Object = Nothing, Optional ByVal mostrarEspecial As Boolean = True)
        ' Each of these locals is reassigned from the current row before any line is built, so
        ' these starting values never reach a line.
        Dim id_prod As String = Tables.GetString(741581146)
        ' id is read for each line and drives three separate steps in the row loop: the search
        ' pattern for catalog files whose path goes to Conexion, the ht cache key after trimming
        ' and upper-casing, and the split into manufacturer and catalog codes around a delimiter.
        ' Every builder stores id_prod as the line's Name and id, so the whole of id is never
        ' stored on a line; only its two halves are.
        Dim id As String = TextTables.GetString(741581123)
        ' suplem reaches the id_catalogo property of top-level element and group lines only. Child
        ' rows and tipo 2 rows are built without setting it, so a change to how id_catalogo is
        ' filled has to be made in those two builders alone.
        Dim suplem As String = ResourceStrings.Delimiters.GetString(741581135)
        ' nombre_catalogo starts each line as the row's value, but the catalog check in the row
        ' loop can replace it with one of two fixed strings before any control is built, so a line
        ' may show a different name from its row. Child rows store it trimmed, while elements,
        ' groups and tipo 2 rows store it as it stands. On tipo 2 rows it also decides whether id
        ' is split into codes.
        Dim nombre_catalogo As String = LookupTables2.GetString(741581151)
        Dim ref As String = LookupTables.GetString(741581147)
        Dim refDBF As String = ResourceStrings.DelimiterTable.GetString(741581131)
        Dim res As String = LookupTables3.GetString(741581135)
        ' res_original is copied to element, group and child lines. The tipo 2 builder sets res,
        ' res_especial and res_parametrico but not res_original, so on those rows it keeps the
        ' control's starting value.
        Dim res_original As String = SymbolTable.GetString(741581149)
        ' Child rows receive neither res_especial nor res_parametrico. Top-level elements fill
        ' both boxes trimmed, groups fill them according to mostrarEspecial and the special check
        ' box, and tipo 2 rows join res_parametrico to res in a single box and show res_especial
        ' in its own.
        Dim res_especial As String = Lexicon.GetString(741581126)
        Dim res_parametrico As String = ResourceStrings.LookupTables.GetString(741581125)
        Dim des As String = Tables.GetString(741581146)
        Dim obs As String = TextTables.GetString(741581123)
        Dim alto As String = ResourceStrings.Delimiters.GetString(741581135)
        Dim largo As String = LookupTables2.GetString(741581151)
        Dim fondo As String = LookupTables.GetString(741581147)
        Dim origalto As String = ResourceStrings.DelimiterTable.GetString(741581131)
        Dim origlargo As String = LookupTables3.GetString(741581135)
        Dim origfondo As String = SymbolTable.GetString(741581149)
        ' cantidad goes into the quantity box exactly as stored, on every kind of line, without
        ' passing through soloEnteros. The price, discount, point and amount boxes are all
        ' formatted by soloEnteros before display, so a change to number formatting has to treat
        ' the quantity separately.
        Dim cantidad As String = Lexicon.GetString(741581126)
        Dim id_presupuesto As String = ResourceStrings.LookupTables.GetString(741581125)
        Dim id_padre As String = Tables.GetString(741581146)
        Dim ubicacion As String = TextTables.GetString(741581123)
        Dim incremento_impuesto As String = ResourceStrings.LookupTables.GetString(741581125)
        Dim pliego As String = SymbolTable.GetString(741581149)
        ' decoentity is stored on all four kinds of line, besides being compared with id_padre and
        ' handed on to child rows through id_padre_grupo. A row without a value gets the fixed
        ' fallback string, and that string is then what the comparisons use.
        Dim decoentity As String = ResourceStrings.DelimiterTable.GetString(741581164)
        ' tipo is text compared with the numbers 0, 1 and 2 to pick a builder, and it is also
        ' copied onto every line. A value that converts to another number, such as 3, matches none
        ' of the four blocks, so that line is read and checked against its catalog but no control
        ' is built for it.
        Dim tipo As String = LookupTables3.GetString(741581135)
        ' especial stays a String, and each builder turns it into the special check box state with
        ' CType(especial, Boolean). That conversion accepts "True" and "False" as well as numeric
        ' text, where any non-zero number counts as True: "1" checks the box and "0" leaves it
        ' clear.
        Dim especial As String = SymbolTable.GetString(741581149)
        ' These four flags are typed Boolean, so the values the row loop reads for them are
        ' converted on assignment. They reach top-level element, group and tipo 2 lines, and the
        ' child-row builder sets none of them.
        Dim especialAncho As Boolean = False
        Dim especialAlto As Boolean = False
        Dim especialFondo As Boolean = False
        Dim ignora_incremento_especial As Boolean = False
        ' funcion_aux and funcion_calcula reach top-level element lines only. The group, child and
        ' tipo 2 builders do not set them, so those lines keep the control's starting values for
        ' both.
        Dim funcion_aux As String = LookupTables.GetString(741581147)
        Dim funcion_calcula As String = ResourceStrings.DelimiterTable.GetString(741581131)
        Dim style As String = LookupTables3.GetString(741581135)
        ' The money values are held as String here and converted only when a line is filled:
        ' precio, importe_especial, incremento_especial_moneda, importe and importe_neto through
        ' CType(..., Double), and punto through CDbl. Child rows are given precio, importe,
        ' importe_neto and punto as text with no conversion at all.
        Dim precio As String = SymbolTable.GetString(741581149)
        Dim dto As String = Lexicon.GetString(741581126)
        ' importe_punto and dto are handed to element, group and tipo 2 controls as text,
        ' unconverted, and shown through soloEnteros. plus is copied to those same three kinds of
        ' line but is not put into any box by this method.
        Dim importe_punto As String = ResourceStrings.LookupTables.GetString(741581125)
        Dim importe_especial As String = Tables.GetString(741581146)
        Dim incremento_especial_moneda As String = TextTables.GetString(741581123)
        Dim importe As String = ResourceStrings.Delimiters.GetString(741581135)
        Dim importe_neto As String = LookupTables2.GetString(741581151)
        Dim punto As String = LookupTables.GetString(741581147)
        Dim plus As String = ResourceStrings.DelimiterTable.GetString(741581164)
        Dim medicion As String = LookupTables3.GetString(741581135)
        Dim sim_x As String = SymbolTable.GetString(741581149)
        Dim sim_z As String = Lexicon.GetString(741581126)
        Dim unidad As String = ResourceStrings.LookupTables.GetString(741581125)
        Dim acabados As String = Tables.GetString(741581146)
        Dim parametros As String = Lexicon.GetString(741581126)
        Dim formula_medicion As String = ResourceStrings.LookupTables.GetString(741581125)
        ' precio_grupo, importe_grupo, importe_neto_grupo, precio_minimo and precio_maximo are
        ' copied unchanged onto every kind of line, child rows included. None of them is shown in
        ' a box by this method.
        Dim precio_grupo As String = Tables.GetString(741581146)
        Dim importe_grupo As String = TextTables.GetString(741581123)
        Dim importe_neto_grupo As String = ResourceStrings.Delimiters.GetString(741581135)
        Dim precio_minimo As String = LookupTables2.GetString(741581151)
        Dim precio_maximo As String = LookupTables.GetString(741581147)
        ' tabla_nombre_catalogo starts True and is only ever set to False in this method. Once one
        ' catalog clears it, every later line of this call is built with False.
        Dim tabla_nombre_catalogo As Boolean = True
        ' directorio_padre_grupo is declared outside both loops; each composition and line puts it
        ' back to this value before looking for its own catalog's file.
        Dim directorio_padre_grupo As String = LookupTables.GetString(741581147)
        ' controles always ends with one free slot. Each new line fills the last slot, and ReDim
        ' Preserve then adds a fresh one. The final composition is placed without growing the
        ' array, so a trailing Nothing remains only when no composition is pending at the end.
        Dim controles(0) As Control
        ' cont rises by one after each top-level element, group or tipo 2 line is built. Child
        ' rows and composition panels leave it unchanged, so it does not count everything placed
        ' on screen.
        Dim cont As Integer = 1
        ' numElemGrupoPadre counts element rows inside the current group, and numElemGrupo counts
        ' rows inside the current composition. Both are incremented before use, so table rows
        ' start at 1.
        Dim numElemGrupoPadre As Integer = 0
        Dim numElemGrupo As Integer = 0
        ' id_padre_grupo takes the decoentity of the last group line built. Each following child
        ' element receives it as its id_padre.
        Dim id_padre_grupo As String = LookupTables3.GetString(741581135)
        ' posiciones is copied unchanged onto every kind of line, child rows included. Like the
        ' other row values it is reassigned on every line, so a row with DBNull here gets the
        ' fixed fallback and never the previous line's value.
        Dim posiciones As String = SymbolTable.GetString(741581149)
        Dim cambios_detectados As Boolean = False
        Dim marcado As Boolean = False
        ' Child rows are built without no_actualizar, so only top-level elements, groups and tipo
        ' 2 rows carry this flag in their button's Tag.
        Dim no_actualizar As Boolean = False
        ' Top-level elements, groups and tipo 2 rows receive orden_linea. Child rows do not, and a
        ' composition panel takes its own from the first line of its key instead of from this
        ' variable.
        Dim orden_linea As Integer = 0
        Dim orden_linea_compo As Integer
        Dim mensaje_productos_no_existe As String = LookupTables.GetString(741581147)
        ' Everything up to the final reveal runs inside this one Try. A failure on any row stops
        ' the build there. Rows already queued in controles never reach LayoutGrid, because
        ' AddRange runs only after both loops, while the header added to HoverLayout earlier stays
        ' in place. Nested rows already added to a composition panel are lost along with that
        ' panel.
        Try
            ' Both panels stay hidden while they are cleared and refilled, and they are shown
            ' again at the end. An exception skips that step, since the Catch only logs, and
            ' leaves them hidden.
            HoverLayout.Visible = False
            LayoutGrid.Visible = False

            ' Refresh repaints HoverLayout at once, so the hidden state is drawn before the long
            ' rebuild starts instead of waiting for the message loop to get to it.
            HoverLayout.Refresh()
            ' lista_id_productos_existen is filled only where Conexion returns Nothing for a
            ' line's catalog, and it is read only after both loops, to build the warning text. It
            ' is created on each call, so ids from an earlier load are never repeated.
            Dim lista_id_productos_existen As New ArrayList
            ' Either condition is enough. The result is passed to every line constructor below.
            If cambios.Trim().Length > 0 Then
                cambios_detectados = True
            End If
            ' existenPedidos runs on every call, even when a non-blank cambios has already set the
            ' flag, because the two tests are separate If blocks rather than an OrElse. Whatever
            ' work it does is paid on each load.
            If existenPedidos(g_id_presupuesto) Then
                cambios_detectados = True
            End If

            ' g_idFilaMarcada goes back to 0 before the old rows are removed. The highlight calls
            ' at the end of the method run after this reset, against the newly built rows.
            g_idFilaMarcada = 0
            ' Controls.Clear detaches the old header and line controls but does not dispose them,
            ' and the handlers attached to them by earlier calls stay on those detached objects.
            ' Each call builds and wires a completely new set of controls.
            HoverLayout.Controls.Clear()
            LayoutGrid.Controls.Clear()

            ' The buttons are enabled again only when the quotation has lines.
            CancelButton.Enabled = False
            RefreshButton.Enabled = False
            ' Clearing gg_ldCompo here stops a composition left from an earlier call from being
            ' queued when the first key is met.
            SharedState.gg_ldCompo = Nothing

            ' With no lines, the Else branch blanks the customer fields instead of building rows.
            ' The closing command, selection and column settings below run on both paths.
            If SharedState.gg_dsLineasDetalle.Tables(0).Rows.Count > 0 Then
                ' A new header is created on each call with lines and stored in gg_ldCabecera,
                ' replacing whatever that shared field held. The previous header was already
                ' detached by HoverLayout.Controls.Clear above. With no lines, the field keeps its
                ' old reference.
                SharedState.gg_ldCabecera = New LineaDetalleCabecera

                ' Each label's own text goes through traducir. The price and amount labels then
                ' get gg_simbolo_moneda wrapped in fixed delimiters.
                SharedState.gg_ldCabecera.Name = Tables.GetString(741581277)
                SharedState.gg_ldCabecera.GetReferenceLabel.Text = traducir(SharedState.gg_ldCabecera.GetReferenceLabel.Text)
                SharedState.gg_ldCabecera.GetSummaryLabel.Text = traducir(SharedState.gg_ldCabecera.GetSummaryLabel.Text)
                SharedState.gg_ldCabecera.GetSummaryParamLabel.Text = traducir(SharedState.gg_ldCabecera.GetSummaryParamLabel.Text)
                SharedState.gg_ldCabecera.GetSummarySpecialLabel.Text = traducir(SharedState.gg_ldCabecera.GetSummarySpecialLabel.Text)
                SharedState.gg_ldCabecera.GetQuantityLabel.Text = traducir(SharedState.gg_ldCabecera.GetQuantityLabel.Text)
                SharedState.gg_ldCabecera.GetSpecialLabel.Text = traducir(SharedState.gg_ldCabecera.GetSpecialLabel.Text)
                SharedState.gg_ldCabecera.GetSpecialAmountLabel.Text = traducir(SharedState.gg_ldCabecera.GetSpecialAmountLabel.Text)
                ' The currency symbol is read from gg_simbolo_moneda at the moment of this call.
                ' If that value changes later, these labels keep the old symbol until the next
                ' load builds a new header.
                SharedState.gg_ldCabecera.GetSpecialPriceAmountLabel.Text = traducir(SharedState.gg_ldCabecera.GetSpecialPriceAmountLabel.Text) & LookupTables2.GetString(741581261) & SharedState.gg_simbolo_moneda & LookupTables2.GetString(741581079)
                SharedState.gg_ldCabecera.GetPointLabel.Text = traducir(SharedState.gg_ldCabecera.GetPointLabel.Text)
                SharedState.gg_ldCabecera.GetPriceLabel.Text = traducir(SharedState.gg_ldCabecera.GetPriceLabel.Text) & ResourceStrings.DelimiterTable.GetString(741581249) & SharedState.gg_simbolo_moneda & ResourceStrings.DelimiterTable.GetString(741581278)
                SharedState.gg_ldCabecera.GetDiscountLabel.Text = traducir(SharedState.gg_ldCabecera.GetDiscountLabel.Text)
                SharedState.gg_ldCabecera.GetAmountLabel.Text = traducir(SharedState.gg_ldCabecera.GetAmountLabel.Text) & SymbolTable.GetString(741581262) & SharedState.gg_simbolo_moneda & SymbolTable.GetString(741581263)
                SharedState.gg_ldCabecera.GetNetAmountLabel.Text = traducir(SharedState.gg_ldCabecera.GetNetAmountLabel.Text) & LookupTables2.GetString(741581261) & SharedState.gg_simbolo_moneda & LookupTables2.GetString(741581079)

                ' Four header labels get tooltips through the header's own GetHints ToolTip, each
                ' text passed through traducir. No other label gets a tooltip here.
                SharedState.gg_ldCabecera.GetHints.SetToolTip(SharedState.gg_ldCabecera.GetQuantityLabel, traducir(Lexicon.GetString(741581260)))
                SharedState.gg_ldCabecera.GetHints.SetToolTip(SharedState.gg_ldCabecera.GetSpecialLabel, traducir(ResourceStrings.DelimiterTable.GetString(741581132)))
                SharedState.gg_ldCabecera.GetHints.SetToolTip(SharedState.gg_ldCabecera.GetSpecialAmountLabel, traducir(ResourceStrings.Delimiters.GetString(741581251)))
                SharedState.gg_ldCabecera.GetHints.SetToolTip(SharedState.gg_ldCabecera.GetSpecialPriceAmountLabel, traducir(ResourceStrings.LookupTables.GetString(741581104)))

                ' The header goes into HoverLayout, apart from the line rows, which go into
                ' LayoutGrid in one call at the end.
                HoverLayout.Controls.Add(SharedState.gg_ldCabecera)

                CancelButton.Enabled = True
                RefreshButton.Enabled = True

                ' ht lives only for this call, so catalog checks cached in it never carry over
                ' between loads, and each load starts with no catalog cached.
                Dim ht As New Hashtable

                ' AcceptChanges right after the edit commits the filled-in default, so these rows
                ' do not count as modified in the data set.
                For Each fila As DataRow In SharedState.gg_dsLineasDetalle.Tables(ResourceStrings.Delimiters.GetString(741581182)).Rows
                    ' DBNull.ToString returns an empty string, so a DBNull in the tested column
                    ' counts as blank, just like a value made only of spaces. The default is
                    ' written into a column named by a separate lookup, and only rows that pass
                    ' this test are touched.
                    If fila(ResourceStrings.Delimiters.GetString(741581248)).ToString().Trim().Length = 0 Then
                        fila.BeginEdit()
                        fila(LookupTables2.GetString(741581258)) = Lexicon.GetString(741581126)
                        ' AcceptChanges also ends the edit opened by BeginEdit, so no separate
                        ' EndEdit is needed. It commits only this row and leaves pending changes
                        ' on other rows as they were.
                        fila.AcceptChanges()
                    End If
                Next

                ' ToTable(True, ...) keeps one row per distinct value of one column. The outer
                ' loop therefore runs once per composition key, plus once for a blank key if any
                ' lines have none.
                Dim dtcompo As DataTable = SharedState.gg_dsLineasDetalle.Tables(0).DefaultView.ToTable(True, SymbolTable.GetString(741581260))
                Dim lista_id_productos As New ArrayList

                ' The outer loop walks dtcompo in the order produced from DefaultView, so any sort
                ' or row filter set on that view decides which composition keys are visited and in
                ' what order their panels are queued.
                For Each columna As DataRow In dtcompo.Rows
                    ' A non-empty key starts a new composition panel. The previous one is finished
                    ' first, because its child count numElemGrupo is only final now.
                    If columna(Lexicon.GetString(741581261)).ToString().Trim().Length > 0 Then
                        ' On the first non-empty key gg_ldCompo is Nothing, so this block queues a
                        ' panel only from the second key on. Each time it runs, the panel it
                        ' queues is the one built for the previous key.
                        If Not IsNothing(SharedState.gg_ldCompo) Then
                            SharedState.gg_ldCompo.numElem = numElemGrupo
                            ' The same five highlight handlers are wired again after the outer
                            ' loop for the last composition. A change to how composition panels
                            ' are wired has to be made in both places, or the last panel will
                            ' behave differently from the others.
                            AddHandler SharedState.gg_ldCompo.PictureBox12.Click, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldCompo.TxtLineasRes.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldCompo.TxtLineasRef.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldCompo.TxtLineaImporteNeto.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldCompo.MouseUp, AddressOf HighlightSelectedRow

                            SharedState.gg_ldCompo.Margin = New Padding(0, 0, 0, 3)

                            ' Queues the finished composition in the free slot and grows the array
                            ' to keep one free slot.
                            controles(controles.Length - 1) = SharedState.gg_ldCompo
                            ' Worked example: controles starts with one slot. Two standalone lines
                            ' fill slots 0 and 1 and grow the array to 3 entries. Queuing a
                            ' composition then fills slot 2 and grows it to 4, which leaves slot 3
                            ' free for the next row.
                            ReDim Preserve controles(controles.Length)
                            SharedState.gg_ldCompo = Nothing
                        End If

                        ' The new panel becomes the current gg_ldCompo. Every keyed element and
                        ' group built from here until the next non-empty key is nested in its
                        ' TableLayoutPanel22.
                        SharedState.gg_ldCompo = New LineaDetalleComposicion

                        Dim importe_total As Double = 0
                        ' importe_total is the sum of one amount column over every row of this
                        ' composition. Rows of 10.5, 20 and 4.25 give 34.75, which is then passed
                        ' through soloEnteros for display. A DBNull in that column cannot convert
                        ' to Double and throws.
                        Dim filasCompo() As DataRow = SharedState.gg_dsLineasDetalle.Tables(0).Select(SymbolTable.GetString(741581261) & columna(Lexicon.GetString(741581261)) & LookupTables2.GetString(741581257))
                        ' filasCompo is used only to total the amount and to run the one-time
                        ' setup. The visible lines are built later from a second Select on the
                        ' same key, which also sorts them.
                        For Each rowComponentes As DataRow In filasCompo
                            ' Adding an Object to a Double compiles only with Option Strict Off,
                            ' so the value is converted at run time. Numeric text in that column
                            ' is accepted as well as numbers.
                            importe_total += rowComponentes(LookupTables2.GetString(741581254))
                            ' Only the first row of each composition key (trimmed, upper-cased)
                            ' runs the catalog lookups, image load and field setup. The test reads
                            ' columna, which is the same for every row in filasCompo, so later
                            ' rows only add to importe_total.
                            If Not lista_id_productos.Contains(columna(TextTables.GetString(741581278)).ToString().Trim().ToUpper()) Then
                                ' compo is the part of the composition key before
                                ' gg_separador_compo. With a separator of "|", a key "AB12|3"
                                ' gives "AB12". If the separator is missing, IndexOf returns -1
                                ' and Substring throws. The outer Catch then ends the load with
                                ' both panels still hidden.
                                Dim compo As String = columna(ResourceStrings.Delimiters.GetString(741581248)).ToString().Substring(0, columna(LookupTables3.GetString(741581111)).ToString().IndexOf(SharedState.gg_separador_compo))
                                ' GetFiles throws DirectoryNotFoundException when
                                ' gg_rutaCatalogosLanneRix does not exist, and that ends the load
                                ' through the outer Catch. The folder is read again for every
                                ' composition and, further down, for every line whose catalog is
                                ' not yet cached.
                                Dim dirCatalogos As New IO.DirectoryInfo(SharedState.gg_rutaCatalogosLanneRix)
                                ' The catalog name comes from the first line of the composition
                                ' only, because this setup runs once per key. Later lines of the
                                ' same key that name another catalog do not change which catalog
                                ' file is searched.
                                Dim nombre_catalogo_grupo As String = rowComponentes(LookupTables.GetString(741581259)).ToString().Trim()

                                ' Catalog connection files are found by name: the lower-cased
                                ' catalog name plus a fixed pattern. A file name is used only when
                                ' it splits on "_" into exactly three parts. Those parts are
                                ' rejoined with other delimiters into the path given to Conexion,
                                ' and the first two become the names used in the query below. If
                                ' several files match, the last one listed wins.
                                Dim files As System.IO.FileInfo() = dirCatalogos.GetFiles(nombre_catalogo_grupo.ToLower() & SymbolTable.GetString(741581254))
                                Dim bdfiles() As String = Nothing
                                Dim nombre_catalogo_padre As String = String.Empty
                                Dim nombre_bbdd_padre_grupo_hijo As String = String.Empty
                                directorio_padre_grupo = LookupTables.GetString(741581147)
                                For Each file As System.IO.FileInfo In files
                                    ' Split keeps everything after the second underscore,
                                    ' including any extension, in the third part. A file named
                                    ' "a_b_c.ext" gives "a", "b" and "c.ext", and "c.ext" goes
                                    ' unchanged into the end of the path.
                                    bdfiles = file.Name.Split("_"c)
                                    ' Length 3 means exactly two underscores in the file name. A
                                    ' name with one underscore or with three is passed over
                                    ' without comment.
                                    If bdfiles.Length = 3 Then
                                        directorio_padre_grupo = bdfiles(0).Trim() & ResourceStrings.LookupTables.GetString(741581263) & bdfiles(1).Trim() & ResourceStrings.DelimiterTable.GetString(741581274) & bdfiles(2).Trim()
                                        nombre_catalogo_padre = bdfiles(0).Trim()
                                        nombre_bbdd_padre_grupo_hijo = bdfiles(1).Trim()
                                    End If
                                Next
                                ' The catalog database is opened only when the path differs from
                                ' this sentinel value. Otherwise res falls back to the composition
                                ' code and no image is set. directorio_padre_grupo is reset above,
                                ' so when no file name had three parts it keeps its initial value,
                                ' as for the first composition.
                                If directorio_padre_grupo <> ResourceStrings.Delimiters.GetString(741581135) Then
                                    ' Replaces the shared gg_cnCatalogo connection. Later code
                                    ' reading gg_cnCatalogo sees this catalog until another one is
                                    ' opened.
                                    SharedState.gg_cnCatalogo = Conexion(directorio_padre_grupo, False)

                                    ' The connection from Conexion is used here without a Nothing
                                    ' test, unlike the per-line lookup further down. A command
                                    ' with no connection makes ExecuteScalar throw, and that ends
                                    ' the load through the outer Catch. compo is placed into the
                                    ' command text between two fixed strings.
                                    Dim comando As New OleDbCommand(ResourceStrings.Delimiters.GetString(741581278) & compo & LookupTables2.GetString(741581252), SharedState.gg_cnCatalogo)
                                    ' ExecuteScalar gives Nothing for an empty result and DBNull
                                    ' for a null first value. res and the text box take the result
                                    ' as it comes.
                                    SharedState.gg_ldCompo.res = comando.ExecuteScalar()
                                    SharedState.gg_ldCompo.TxtLineasRes.Text = SharedState.gg_ldCompo.res

                                    ' The stored image is compressed, so descomprimir must run
                                    ' before Image.FromStream. Image.FromStream needs its stream
                                    ' to stay open as long as the image is in use, so the
                                    ' MemoryStream is left undisposed.
                                    Dim buffer As Byte() = getImagenElementoGrupo(directorio_padre_grupo, compo, 0)
                                    buffer = descomprimir(buffer)
                                    Dim mstream As New System.IO.MemoryStream(buffer)
                                    ' Image.FromStream throws ArgumentException when the
                                    ' decompressed bytes are not a readable image, and that ends
                                    ' the whole load. imagen is set only after the decode has
                                    ' succeeded.
                                    Dim imagen As Image = Image.FromStream(mstream)
                                    SharedState.gg_ldCompo.imagen = imagen
                                Else
                                    SharedState.gg_ldCompo.res = compo
                                    SharedState.gg_ldCompo.TxtLineasRes.Text = compo
                                    SharedState.gg_ldCompo.imagen = Nothing
                                End If

                                Dim ds_cp As New DataSet

                                ' The catalog and database names come from the three-part file
                                ' name above. They stay String.Empty when no such file was found,
                                ' and an empty result leaves catalogo and fabricante unset.
                                Dim adaptador As New OleDbDataAdapter(Lexicon.GetString(741581259) & nombre_catalogo_padre & LookupTables2.GetString(741581253) & nombre_bbdd_padre_grupo_hijo & Lexicon.GetString(741581101), SharedState.gg_cnLanneRix)
                                ' This query runs on gg_cnLanneRix, not on the catalog connection
                                ' opened above. Fill opens that connection itself when it is
                                ' closed and closes it again afterwards, so the query works
                                ' whether or not the main connection is open at this point.
                                adaptador.Fill(ds_cp, ResourceStrings.DelimiterTable.GetString(741581273))
                                If ds_cp.Tables(ResourceStrings.LookupTables.GetString(741581261)).Rows.Count > 0 Then
                                    ' Because IIf evaluates both arguments, Rows(0) is read here
                                    ' even when the row's column is DBNull. Only the Count check
                                    ' above keeps that read from failing on an empty result.
                                    SharedState.gg_ldCompo.catalogo = IIf(rowComponentes(Lexicon.GetString(741581172)) Is DBNull.Value, ResourceStrings.LookupTables.GetString(741581125), ds_cp.Tables(ResourceStrings.DelimiterTable.GetString(741581273)).Rows(0).Item(Lexicon.GetString(741581257)))
                                    ' The DBNull tests on this line and the previous one read
                                    ' columns of the composition's first line, while the value
                                    ' stored comes from the query result. A line with a null in
                                    ' the tested column therefore gets the fixed fallback even
                                    ' when the query found a row.
                                    SharedState.gg_ldCompo.fabricante = IIf(rowComponentes(ResourceStrings.LookupTables.GetString(741581180)) Is DBNull.Value, Tables.GetString(741581146), ds_cp.Tables(LookupTables3.GetString(741581109)).Rows(0).Item(ResourceStrings.LookupTables.GetString(741581261)))
                                End If

                                ' id comes from the distinct-key row, while id_presupuesto and
                                ' orden_linea come from the line row.
                                SharedState.gg_ldCompo.id = columna.Item(Tables.GetString(741581269))
                                SharedState.gg_ldCompo.id_presupuesto = rowComponentes.Item(TextTables.GetString(741581270))

                                SharedState.gg_ldCompo.compo = compo
                                ' compo_dbf keeps the whole composition key, while compo, ref and
                                ' the reference box keep only the prefix. With the "|" separator
                                ' from the earlier example, the key "AB12|3" gives compo_dbf
                                ' "AB12|3" and compo "AB12".
                                SharedState.gg_ldCompo.compo_dbf = columna.Item(Lexicon.GetString(741581261))
                                SharedState.gg_ldCompo.orden_linea = IIf(rowComponentes.Item(ResourceStrings.LookupTables.GetString(741581096)) Is DBNull.Value, Tables.GetString(741581156), rowComponentes.Item(TextTables.GetString(741581271)))

                                ' Name is read from the distinct-key row rather than set from
                                ' compo, so it holds that column's stored value and not the prefix
                                ' used for ref.
                                SharedState.gg_ldCompo.Name = columna.Item(ResourceStrings.Delimiters.GetString(741581248))
                                SharedState.gg_ldCompo.ref = compo
                                SharedState.gg_ldCompo.TxtLineasRef.Text = compo

                                ' Records the key so the remaining rows of this composition skip
                                ' the setup above.
                                lista_id_productos.Add(columna(TextTables.GetString(741581278)).ToString().Trim().ToUpper())
                            End If
                        Next
                        ' Set after the loop so the total covers every row of the composition, not
                        ' only the first.
                        SharedState.gg_ldCompo.importe = soloEnteros(importe_total)
                        ' The importe property and the net-amount box receive the same
                        ' soloEnteros(importe_total) result, so after a load the two always show
                        ' the same value.
                        SharedState.gg_ldCompo.TxtLineaImporteNeto.Text = soloEnteros(importe_total)
                        ' ChkBorrar is wired here, as soon as the panel exists, while the
                        ' highlight handlers are added only when the panel is queued. Each
                        ' composition, the last one included, is therefore wired exactly once for
                        ' its delete check box.
                        AddHandler SharedState.gg_ldCompo.ChkBorrar.CheckStateChanged, AddressOf chkControl_CheckStateChanged

                        ' numElemGrupo now counts the children of the new composition. Its final
                        ' value goes into numElem when the composition is queued, either at the
                        ' next key or after the outer loop.
                        numElemGrupo = 0
                    End If

                    'recorremos los elementos del grupo de la tabla
                    Dim filasGrupos() As DataRow = SharedState.gg_dsLineasDetalle.Tables(0).Select(Lexicon.GetString(741581253) & columna(ResourceStrings.LookupTables.GetString(741581112)) & LookupTables.GetString(741581101), ResourceStrings.LookupTables.GetString(741581160)) 'Orden los elementos del catalogo
                    ' Lines matching the current key, sorted by catalog order. Each one is built
                    ' as an element, a group, a group child or a tipo 2 line according to id_padre
                    ' and tipo.
                    For Each rowGrupo As DataRow In filasGrupos
                        ' Skips the line whose code equals the composition's own prefix, since
                        ' that line is already shown as the composition panel. The same
                        ' gg_separador_compo rule as above applies: a key without it throws.
                        If columna(Lexicon.GetString(741581261)).ToString().Length > 0 Then
                            ' compo_ depends only on columna, so it has the same value for every
                            ' line of this key, though it is recomputed on each line. For the
                            ' blank key the Length test above skips it, so standalone lines are
                            ' never filtered out here.
                            Dim compo_ As String = columna(LookupTables2.GetString(741581258)).ToString().Substring(0, columna(SymbolTable.GetString(741581260)).ToString().IndexOf(SharedState.gg_separador_compo))
                            If rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581254)) = compo_ Then
                                Continue For
                            End If
                        End If

                        ' IIf always evaluates both of its arguments, so on this and the following
                        ' lines both column lookups run even when the value is DBNull. Every named
                        ' column must exist in the table, or the lookup throws and the outer Catch
                        ' abandons the whole load. The Object that IIf returns is converted
                        ' implicitly to the variable's type, so the stored value and the fallback
                        ' must both convert, including the Boolean flags and the Integer
                        ' orden_linea_compo and orden_linea below.
                        id_prod = IIf(rowGrupo.Item(Tables.GetString(741581110)) Is DBNull.Value, TextTables.GetString(741581123), rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581072)))
                        id = IIf(rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581180)) Is DBNull.Value, Tables.GetString(741581146), rowGrupo.Item(TextTables.GetString(741581268)))
                        suplem = IIf(rowGrupo.Item(Lexicon.GetString(741581249)) Is DBNull.Value, ResourceStrings.LookupTables.GetString(741581125), rowGrupo.Item(Tables.GetString(741581267)))
                        nombre_catalogo = IIf(rowGrupo.Item(SymbolTable.GetString(741581103)) Is DBNull.Value, Lexicon.GetString(741581126), rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581250)))
                        ref = IIf(rowGrupo.Item(LookupTables3.GetString(741581088)) Is DBNull.Value, SymbolTable.GetString(741581149), rowGrupo.Item(Lexicon.GetString(741581278)))
                        refDBF = IIf(rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581181)) Is DBNull.Value, LookupTables3.GetString(741581135), rowGrupo.Item(SymbolTable.GetString(741581156)))
                        res = IIf(rowGrupo.Item(LookupTables.GetString(741581104)) Is DBNull.Value, ResourceStrings.DelimiterTable.GetString(741581131), rowGrupo.Item(LookupTables3.GetString(741581153)))
                        res_original = IIf(rowGrupo.Item(LookupTables2.GetString(741581270)) Is DBNull.Value, LookupTables.GetString(741581147), rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581265)))
                        res_especial = IIf(rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581267)) Is DBNull.Value, LookupTables2.GetString(741581151), rowGrupo.Item(LookupTables.GetString(741581276)))
                        res_parametrico = IIf(rowGrupo.Item(TextTables.GetString(741581264)) Is DBNull.Value, ResourceStrings.Delimiters.GetString(741581135), rowGrupo.Item(LookupTables2.GetString(741581153)))
                        des = IIf(rowGrupo.Item(Tables.GetString(741581293)) Is DBNull.Value, TextTables.GetString(741581123), rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581265)))
                        obs = IIf(rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581249)) Is DBNull.Value, Tables.GetString(741581146), rowGrupo.Item(TextTables.GetString(741581168)))
                        alto = IIf(rowGrupo.Item(Lexicon.GetString(741581074)) Is DBNull.Value, ResourceStrings.LookupTables.GetString(741581142), rowGrupo.Item(Tables.GetString(741581290)))
                        largo = IIf(rowGrupo.Item(SymbolTable.GetString(741581275)) Is DBNull.Value, Lexicon.GetString(741581137), rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581279)))
                        fondo = IIf(rowGrupo.Item(LookupTables3.GetString(741581258)) Is DBNull.Value, SymbolTable.GetString(741581141), rowGrupo.Item(Lexicon.GetString(741581256)))
                        origalto = IIf(rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581293)) Is DBNull.Value, LookupTables3.GetString(741581146), rowGrupo.Item(SymbolTable.GetString(741581273)))
                        origlargo = IIf(rowGrupo.Item(LookupTables.GetString(741581271)) Is DBNull.Value, ResourceStrings.DelimiterTable.GetString(741581164), rowGrupo.Item(LookupTables3.GetString(741581256)))
                        origfondo = IIf(rowGrupo.Item(LookupTables2.GetString(741581266)) Is DBNull.Value, LookupTables.GetString(741581133), rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581290)))
                        cantidad = IIf(rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581254)) Is DBNull.Value, LookupTables2.GetString(741581166), rowGrupo.Item(LookupTables.GetString(741581113)))
                        id_presupuesto = IIf(rowGrupo.Item(TextTables.GetString(741581293)) Is DBNull.Value, ResourceStrings.Delimiters.GetString(741581135), rowGrupo.Item(LookupTables2.GetString(741581173)))
                        ' The four builder blocks below test disjoint conditions: group (id_padre
                        ' 0, tipo 0), element (id_padre 0, tipo 1), child (id_padre not 0, tipo 1,
                        ' not its own parent) and tipo 2. A line therefore builds at most one
                        ' control, and a tipo 1 line whose id_padre equals its decoentity builds
                        ' none.
                        id_padre = IIf(rowGrupo.Item(Tables.GetString(741581168)) Is DBNull.Value, TextTables.GetString(741581123), rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581290)))
                        ubicacion = IIf(rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581066)) Is DBNull.Value, Tables.GetString(741581146), rowGrupo.Item(TextTables.GetString(741581086)))
                        incremento_impuesto = IIf(rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581063)) Is DBNull.Value, LookupTables3.GetString(741581135), rowGrupo.Item(SymbolTable.GetString(741581070)))
                        pliego = IIf(rowGrupo.Item(TextTables.GetString(741581061)) Is DBNull.Value, ResourceStrings.Delimiters.GetString(741581135), rowGrupo.Item(LookupTables2.GetString(741581064)))
                        decoentity = IIf(rowGrupo.Item(SymbolTable.GetString(741581155)) Is DBNull.Value, Lexicon.GetString(741581126), rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581174)))
                        tipo = IIf(rowGrupo.Item(LookupTables3.GetString(741581165)) Is DBNull.Value, SymbolTable.GetString(741581149), rowGrupo.Item(Lexicon.GetString(741581110)))
                        especial = IIf(rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581057)) Is DBNull.Value, LookupTables3.GetString(741581253), rowGrupo.Item(SymbolTable.GetString(741581268)))
                        especialAncho = IIf(rowGrupo.Item(LookupTables.GetString(741581264)) Is DBNull.Value, ResourceStrings.DelimiterTable.GetString(741581286), rowGrupo.Item(LookupTables3.GetString(741581259)))
                        especialAlto = IIf(rowGrupo.Item(LookupTables2.GetString(741581058)) Is DBNull.Value, LookupTables.GetString(741581265), rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581070)))
                        especialFondo = IIf(rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581065)) Is DBNull.Value, LookupTables2.GetString(741581265), rowGrupo.Item(LookupTables.GetString(741581292)))
                        ignora_incremento_especial = IIf(rowGrupo.Item(TextTables.GetString(741581283)) Is DBNull.Value, ResourceStrings.Delimiters.GetString(741581286), rowGrupo.Item(LookupTables2.GetString(741581063)))
                        funcion_aux = IIf(rowGrupo.Item(Tables.GetString(741581061)) Is DBNull.Value, TextTables.GetString(741581123), rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581287)))
                        funcion_calcula = IIf(rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581119)) Is DBNull.Value, Tables.GetString(741581146), rowGrupo.Item(TextTables.GetString(741581280)))
                        style = IIf(rowGrupo.Item(Lexicon.GetString(741581105)) Is DBNull.Value, ResourceStrings.LookupTables.GetString(741581125), rowGrupo.Item(Tables.GetString(741581085)))
                        precio = IIf(rowGrupo.Item(SymbolTable.GetString(741581171)) Is DBNull.Value, Lexicon.GetString(741581137), rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581080)))
                        dto = IIf(rowGrupo.Item(LookupTables3.GetString(741581063)) Is DBNull.Value, SymbolTable.GetString(741581141), rowGrupo.Item(Lexicon.GetString(741581083)))
                        importe_punto = IIf(rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581086)) Is DBNull.Value, LookupTables3.GetString(741581146), rowGrupo.Item(SymbolTable.GetString(741581256)))
                        importe_especial = IIf(rowGrupo.Item(LookupTables.GetString(741581068)) Is DBNull.Value, ResourceStrings.DelimiterTable.GetString(741581164), rowGrupo.Item(LookupTables3.GetString(741581106)))
                        incremento_especial_moneda = IIf(rowGrupo.Item(LookupTables2.GetString(741581175)) Is DBNull.Value, LookupTables.GetString(741581133), rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581059)))
                        importe = IIf(rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581258)) Is DBNull.Value, LookupTables2.GetString(741581166), rowGrupo.Item(LookupTables.GetString(741581263)))
                        importe_neto = IIf(rowGrupo.Item(TextTables.GetString(741581272)) Is DBNull.Value, ResourceStrings.Delimiters.GetString(741581167), rowGrupo.Item(LookupTables2.GetString(741581082)))
                        punto = IIf(rowGrupo.Item(Tables.GetString(741581304)) Is DBNull.Value, TextTables.GetString(741581166), rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581310)))
                        plus = IIf(rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581060)) Is DBNull.Value, Tables.GetString(741581156), rowGrupo.Item(TextTables.GetString(741581076)))
                        medicion = IIf(rowGrupo.Item(Lexicon.GetString(741581085)) Is DBNull.Value, ResourceStrings.LookupTables.GetString(741581142), rowGrupo.Item(Tables.GetString(741581302)))
                        sim_x = IIf(rowGrupo.Item(SymbolTable.GetString(741581276)) Is DBNull.Value, Lexicon.GetString(741581137), rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581295)))
                        sim_z = IIf(rowGrupo.Item(LookupTables3.GetString(741581270)) Is DBNull.Value, SymbolTable.GetString(741581141), rowGrupo.Item(Lexicon.GetString(741581066)))
                        unidad = IIf(rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581096)) Is DBNull.Value, LookupTables3.GetString(741581135), rowGrupo.Item(SymbolTable.GetString(741581079)))
                        acabados = IIf(rowGrupo.Item(LookupTables.GetString(741581281)) Is DBNull.Value, ResourceStrings.DelimiterTable.GetString(741581131), rowGrupo.Item(LookupTables3.GetString(741581271)))
                        parametros = IIf(rowGrupo.Item(Tables.GetString(741581303)) Is DBNull.Value, TextTables.GetString(741581123), rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581083)))
                        formula_medicion = IIf(rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581058)) Is DBNull.Value, Tables.GetString(741581146), rowGrupo.Item(TextTables.GetString(741581093)))
                        precio_grupo = IIf(rowGrupo.Item(Lexicon.GetString(741581290)) Is DBNull.Value, ResourceStrings.LookupTables.GetString(741581142), rowGrupo.Item(Tables.GetString(741581300)))
                        importe_grupo = IIf(rowGrupo.Item(SymbolTable.GetString(741581288)) Is DBNull.Value, Lexicon.GetString(741581137), rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581290)))
                        importe_neto_grupo = IIf(rowGrupo.Item(LookupTables3.GetString(741581268)) Is DBNull.Value, SymbolTable.GetString(741581141), rowGrupo.Item(Lexicon.GetString(741581288)))
                        precio_minimo = IIf(rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581118)) Is DBNull.Value, LookupTables3.GetString(741581146), rowGrupo.Item(SymbolTable.GetString(741581286)))
                        precio_maximo = IIf(rowGrupo.Item(LookupTables.GetString(741581308)) Is DBNull.Value, ResourceStrings.DelimiterTable.GetString(741581164), rowGrupo.Item(LookupTables3.GetString(741581269)))
                        posiciones = IIf(rowGrupo.Item(LookupTables2.GetString(741581101)) Is DBNull.Value, LookupTables.GetString(741581147), rowGrupo.Item(ResourceStrings.DelimiterTable.GetString(741581119)))
                        orden_linea_compo = IIf(rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581252)) Is DBNull.Value, LookupTables2.GetString(741581166), rowGrupo.Item(LookupTables.GetString(741581309)))
                        marcado = IIf(rowGrupo.Item(TextTables.GetString(741581298)) Is DBNull.Value, ResourceStrings.Delimiters.GetString(741581286), rowGrupo.Item(LookupTables2.GetString(741581308)))
                        no_actualizar = IIf(rowGrupo.Item(Tables.GetString(741581199)) Is DBNull.Value, TextTables.GetString(741581296), rowGrupo.Item(ResourceStrings.Delimiters.GetString(741581302)))
                        orden_linea = IIf(rowGrupo.Item(ResourceStrings.LookupTables.GetString(741581096)) Is DBNull.Value, Tables.GetString(741581156), rowGrupo.Item(TextTables.GetString(741581271)))

                        ' Lines whose catalog name equals this marker skip the catalog check and
                        ' keep tabla_nombre_catalogo as it currently stands.
                        If nombre_catalogo.Trim() <> LookupTables2.GetString(741581291) Then
                            ' ht caches, per catalog id (trimmed, upper-cased), a count read from
                            ' that catalog. Ids are only ever added by the two branches below, and
                            ' both clear tabla_nombre_catalogo, so a cache hit clears it as well.
                            If Not ht.ContainsKey(id.Trim().ToUpper()) Then
                                'localizamos los ficheros de conexión del catalogo general del grupo que esta insertado
                                Dim dirCatalogos As New IO.DirectoryInfo(SharedState.gg_rutaCatalogosLanneRix)
                                ' Same file rule as for compositions: only three-part names build
                                ' a path. A catalog with no such file keeps the initial
                                ' directorio_padre_grupo, so Conexion gets no earlier catalog's path.
                                Dim files As System.IO.FileInfo() = dirCatalogos.GetFiles(id.Trim().ToLower() & LookupTables.GetString(741581275))
                                Dim bdfiles() As String = Nothing
                                directorio_padre_grupo = LookupTables.GetString(741581147)
                                For Each fich As System.IO.FileInfo In files
                                    bdfiles = fich.Name.Split("_"c)

                                    If bdfiles.Length = 3 Then
                                        directorio_padre_grupo = bdfiles(0).Trim() & ResourceStrings.DelimiterTable.GetString(741581274) & bdfiles(1).Trim() & TextTables.GetString(741581257) & bdfiles(2).Trim()
                                    End If
                                Next
                                ' When Conexion gives Nothing, the line is left off the screen and
                                ' its id is recorded once, lower-cased, for the warning at the
                                ' end. Nothing is cached in ht, so every further line of that
                                ' catalog tries to connect again.
                                SharedState.gg_cnCatalogo = Conexion(directorio_padre_grupo, False)

                                ' A line that gets a connection goes on to be built, whatever the
                                ' checks below find. Only a Nothing result leaves the line off the
                                ' screen.
                                If Not SharedState.gg_cnCatalogo Is Nothing Then
                                    ' When the catalog lacks the checked table, nombre_catalogo is
                                    ' replaced, the count is cached under the id, and
                                    ' tabla_nombre_catalogo is cleared.
                                    If Not DataLayer.DL_UtilBBDD.comprobarTablasBBDD(SharedState.gg_cnCatalogo, Tables.GetString(741581192)) Then
                                        nombre_catalogo = ResourceStrings.DelimiterTable.GetString(741581131)
                                        Try
                                            SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                                        Catch ex As Exception
                                            Dim mensaje As String = TextTables.GetString(741581123)
                                        End Try
                                        SharedState.CurrentCommand.CommandText = Lexicon.GetString(741581280)
                                        Dim numtablas As Object = SharedState.CurrentCommand.ExecuteScalar()
                                        ' Both empty outcomes are replaced, so ht stores a value
                                        ' either way.
                                        If numtablas Is DBNull.Value Then
                                            numtablas = LookupTables3.GetString(741581135)
                                        ElseIf numtablas Is Nothing Then
                                            numtablas = ResourceStrings.DelimiterTable.GetString(741581131)
                                        End If
                                        ' Hashtable.Add throws ArgumentException for a key already
                                        ' present. The ContainsKey test at the top of this block
                                        ' is what keeps a second line of the same catalog from
                                        ' reaching this Add after the first one has cached it.
                                        ht.Add(id.Trim().ToUpper(), numtablas)
                                        tabla_nombre_catalogo = False
                                    Else
                                        SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                                        SharedState.CurrentCommand.CommandText = Lexicon.GetString(741581310)
                                        ' This command text comes from a different lookup from the
                                        ' one on the missing-table path. Only its result decides
                                        ' the Select Case below, while the value that gets cached
                                        ' comes from the other command text.
                                        Dim numtablas As Object = SharedState.CurrentCommand.ExecuteScalar()
                                        ' Only a count of 0 caches the id and clears
                                        ' tabla_nombre_catalogo. Any other count caches nothing,
                                        ' so the next line of the same catalog runs both checks
                                        ' again, and nombre_catalogo keeps the line's own value.
                                        Select Case numtablas
                                            ' numtablas is an Object, so Case 0 is decided by a
                                            ' late-bound comparison. A boxed Integer, Long or
                                            ' Decimal holding 0 matches, and so does the numeric
                                            ' text "0".
                                            Case 0
                                                nombre_catalogo = SymbolTable.GetString(741581149)

                                                SharedState.CurrentCommand = SharedState.gg_cnCatalogo.CreateCommand()
                                                ' This runs the same command text as the
                                                ' missing-table path, so both paths cache the same
                                                ' kind of value under the id, with the same two
                                                ' replacements for DBNull and Nothing.
                                                SharedState.CurrentCommand.CommandText = Lexicon.GetString(741581280)
                                                Dim tablas As Object = SharedState.CurrentCommand.ExecuteScalar()
                                                If tablas Is DBNull.Value Then
                                                    tablas = LookupTables3.GetString(741581135)
                                                ElseIf tablas Is Nothing Then
                                                    tablas = ResourceStrings.DelimiterTable.GetString(741581131)
                                                End If
                                                ht.Add(id.Trim().ToUpper(), tablas)

                                                tabla_nombre_catalogo = False
                                        End Select
                                    End If
                                Else
                                    ' Failed ids are kept lower-cased, while ht keys are
                                    ' upper-cased. The two collections are never compared with
                                    ' each other, so the casing only affects the warning text at
                                    ' the end.
                                    If Not lista_id_productos_existen.Contains(id.Trim().ToLower()) Then
                                        lista_id_productos_existen.Add(id.Trim().ToLower())
                                    End If
                                    Continue For
                                End If
                            Else
                                tabla_nombre_catalogo = False
                            End If
                        End If

                        ' id_padre and tipo are strings compared as numbers, so a non-numeric
                        ' value throws. And evaluates both sides. This block builds a top-level
                        ' element: no parent and tipo 1.
                        If id_padre = 0 And tipo = 1 Then
                            ' A fresh control is made for each element line and stored in the
                            ' shared gg_ldElementos. The next element or tipo 2 line overwrites
                            ' that field, so after the loop it refers to the last such line built.
                            ' The earlier ones are reachable only through controles or through
                            ' their composition panel.
                            SharedState.gg_ldElementos = New LineaDetalleElementos(cambios_detectados)
                            ' Elements, groups and tipo 2 rows get a reference back to this form
                            ' through frm_lannerix. Child rows and composition panels are built
                            ' without one.
                            SharedState.gg_ldElementos.frm_lannerix = Me
                            ' Name and id take the same id_prod on all four kinds of line, so a
                            ' line's Name always equals its id.
                            SharedState.gg_ldElementos.Name = id_prod
                            SharedState.gg_ldElementos.id = id_prod
                            ' The part of id before the first delimiter becomes the manufacturer
                            ' code and the part after it the catalog code. With "-" as the
                            ' delimiter, "F01-C7" gives "F01" and "C7". A missing delimiter makes
                            ' Substring(0, -1) throw.
                            If id.Length > 0 Then
                                SharedState.gg_ldElementos.codigo_fabricante = id.Substring(0, id.IndexOf(ResourceStrings.Delimiters.GetString(741581292)))
                                SharedState.gg_ldElementos.codigo_catalogo = id.Substring(id.IndexOf(ResourceStrings.LookupTables.GetString(741581263)) + 1)
                            Else
                                SharedState.gg_ldElementos.codigo_fabricante = LookupTables3.GetString(741581135)
                                SharedState.gg_ldElementos.codigo_catalogo = TextTables.GetString(741581123)
                            End If

                            SharedState.gg_ldElementos.id_catalogo = suplem
                            SharedState.gg_ldElementos.nombre_catalogo = nombre_catalogo
                            SharedState.gg_ldElementos.ref = ref
                            SharedState.gg_ldElementos.refDBF = refDBF
                            SharedState.gg_ldElementos.res = res
                            SharedState.gg_ldElementos.res_original = res_original
                            SharedState.gg_ldElementos.res_especial = res_especial
                            SharedState.gg_ldElementos.res_parametrico = res_parametrico
                            SharedState.gg_ldElementos.des = des
                            SharedState.gg_ldElementos.obs = obs
                            SharedState.gg_ldElementos.alto = alto
                            SharedState.gg_ldElementos.largo = largo
                            SharedState.gg_ldElementos.fondo = fondo
                            SharedState.gg_ldElementos.origalto = origalto
                            SharedState.gg_ldElementos.origlargo = origlargo
                            SharedState.gg_ldElementos.origfondo = origfondo
                            SharedState.gg_ldElementos.cantidad = cantidad
                            SharedState.gg_ldElementos.id_presupuesto = id_presupuesto
                            SharedState.gg_ldElementos.id_padre = id_padre
                            SharedState.gg_ldElementos.decoentity = decoentity
                            SharedState.gg_ldElementos.tipo = tipo
                            SharedState.gg_ldElementos.especial = especial
                            SharedState.gg_ldElementos.especialAncho = especialAncho
                            SharedState.gg_ldElementos.especialAlto = especialAlto
                            SharedState.gg_ldElementos.especialFondo = especialFondo
                            SharedState.gg_ldElementos.ignora_incremento_especial = ignora_incremento_especial
                            SharedState.gg_ldElementos.funcion_aux = funcion_aux
                            SharedState.gg_ldElementos.funcion_calcula = funcion_calcula
                            SharedState.gg_ldElementos.style = style
                            ' These Double conversions need numeric text both in the row values
                            ' and in their DBNull fallbacks. Anything else throws.
                            SharedState.gg_ldElementos.precio = CType(precio, Double)
                            SharedState.gg_ldElementos.dto = dto
                            SharedState.gg_ldElementos.importe_punto = importe_punto
                            SharedState.gg_ldElementos.importe_especial = CType(importe_especial, Double)
                            SharedState.gg_ldElementos.incremento_especial_moneda = CType(incremento_especial_moneda, Double)
                            SharedState.gg_ldElementos.importe = CType(importe, Double)
                            SharedState.gg_ldElementos.importe_neto = CType(importe_neto, Double)
                            SharedState.gg_ldElementos.punto = CDbl(punto)
                            SharedState.gg_ldElementos.plus = plus
                            SharedState.gg_ldElementos.medicion = medicion
                            SharedState.gg_ldElementos.sim_x = sim_x
                            SharedState.gg_ldElementos.sim_z = sim_z
                            SharedState.gg_ldElementos.unidad = unidad
                            SharedState.gg_ldElementos.acabados = acabados
                            SharedState.gg_ldElementos.parametros = parametros
                            SharedState.gg_ldElementos.formula_medicion = formula_medicion
                            SharedState.gg_ldElementos.precio_grupo = precio_grupo
                            SharedState.gg_ldElementos.importe_grupo = importe_grupo
                            SharedState.gg_ldElementos.importe_neto_grupo = importe_neto_grupo
                            SharedState.gg_ldElementos.precio_minimo = precio_minimo
                            SharedState.gg_ldElementos.precio_maximo = precio_maximo
                            SharedState.gg_ldElementos.posiciones = posiciones
                            SharedState.gg_ldElementos.tabla_nombre_catalogo = tabla_nombre_catalogo
                            ' Each element records the composition key of the current outer
                            ' iteration as text. For the blank key it gets an empty or blank
                            ' string, because ToString of an empty value or of DBNull gives "".
                            SharedState.gg_ldElementos.compo = columna.Item(TextTables.GetString(741581278)).ToString()
                            SharedState.gg_ldElementos.orden_linea = orden_linea
                            ' especial must convert to Boolean. The special-increment boxes become
                            ' editable only on special lines.
                            SharedState.gg_ldElementos.ChkEspecial.Checked = CType(especial, Boolean)
                            ' Checked was set before chkControl_CheckStateChanged is attached to
                            ' ChkEspecial further down, so loading the stored value does not run
                            ' that handler. Moving those AddHandler calls above the assignment
                            ' would make every load fire the handler once for each checked line.
                            If SharedState.gg_ldElementos.ChkEspecial.Checked Then
                                SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.ReadOnly = False
                                SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.BackColor = Color.White
                                SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.ReadOnly = False
                                SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.BackColor = Color.White
                            End If

                            SharedState.gg_ldElementos.TxtLineaRef.Text = ref
                            ' no_actualizar is kept in the button's Tag. Flagged lines also get
                            ' the IconoNoActualizar image and a salmon background.
                            SharedState.gg_ldElementos.BtnNoActualizar.Tag = no_actualizar
                            If no_actualizar Then
                                SharedState.gg_ldElementos.BtnNoActualizar.Image = My.Resources.IconoNoActualizar
                                SharedState.gg_ldElementos.BtnNoActualizar.BackColor = Color.Salmon
                            End If
                            ' An element always trims res before showing it, whatever
                            ' mostrarEspecial says. A group shows res untrimmed unless it is
                            ' special and mostrarEspecial is True.
                            SharedState.gg_ldElementos.TxtLineaRes.Text = res.Trim()
                            SharedState.gg_ldElementos.TxtLineaResParam.Text = res_parametrico.Trim()
                            SharedState.gg_ldElementos.TxtLineaResEspecial.Text = res_especial.Trim()
                            SharedState.gg_ldElementos.TxtLineaCantidad.Text = cantidad
                            SharedState.gg_ldElementos.TxtLineaDto.Text = soloEnteros(dto)
                            SharedState.gg_ldElementos.TxtLineaPunto.Text = soloEnteros(punto)
                            SharedState.gg_ldElementos.TxtLineaPrecio.Text = soloEnteros(precio)
                            SharedState.gg_ldElementos.TxtLineaImportePunto.Text = soloEnteros(importe_punto)
                            SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.Text = soloEnteros(importe_especial)
                            SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = soloEnteros(incremento_especial_moneda)
                            SharedState.gg_ldElementos.TxtLineaImporte.Text = soloEnteros(importe)
                            SharedState.gg_ldElementos.TxtLineaImporteNeto.Text = soloEnteros(importe_neto)

                            ' Lines with a composition key are nested in the current composition's
                            ' TableLayoutPanel22 at row numElemGrupo. Lines without one are queued
                            ' as standalone rows. Nested lines get no KeyUp handler on the
                            ' point-amount and special-increment boxes; standalone ones do.
                            If columna.Item(LookupTables3.GetString(741581111)).ToString().Length > 0 Then
                                AddHandler SharedState.gg_ldElementos.TxtLineaRes.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaResParam.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaResEspecial.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaCantidad.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaDto.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaPrecio.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaRes.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaResParam.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaResEspecial.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaRef.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaCantidad.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaDto.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaPunto.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaImportePunto.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaPrecio.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaImporte.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaImporteNeto.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.MouseUp, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.BtnNoActualizar.Click, AddressOf OnNoActualizarClick

                                ' ChkEspecial is wired through CheckedChanged and ChkBorrar
                                ' through CheckStateChanged, both to chkControl_CheckStateChanged,
                                ' so that handler receives two different event types.
                                AddHandler SharedState.gg_ldElementos.ChkEspecial.CheckedChanged, AddressOf chkControl_CheckStateChanged
                                AddHandler SharedState.gg_ldElementos.ChkBorrar.CheckStateChanged, AddressOf chkControl_CheckStateChanged

                                ' KeyPress is wired on the line control itself, while its text
                                ' boxes get KeyUp instead.
                                AddHandler SharedState.gg_ldElementos.KeyPress, AddressOf OnElementLineKeyPress

                                ' Incremented before the Add, so the first nested line goes to row
                                ' 1.
                                numElemGrupo = numElemGrupo + 1
                                ' The silver background marks nested lines. Standalone lines keep
                                ' the colour the control was created with.
                                SharedState.gg_ldElementos.BackColor = Color.Silver
                                ' TableLayoutPanel.Controls.Add with column 0 and row numElemGrupo
                                ' places the line in that cell. When the row lies beyond RowCount,
                                ' the panel's GrowStyle decides whether rows are added or an
                                ' exception is thrown.
                                SharedState.gg_ldCompo.TableLayoutPanel22.Controls.Add(SharedState.gg_ldElementos, 0, numElemGrupo)
                            Else
                                AddHandler SharedState.gg_ldElementos.TxtLineaRes.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaResParam.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaResEspecial.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaCantidad.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaDto.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaPrecio.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaImportePunto.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.KeyUp, AddressOf OnTextBoxKeyUp

                                AddHandler SharedState.gg_ldElementos.TxtLineaRes.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaResParam.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaResEspecial.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaRef.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaCantidad.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaDto.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaPunto.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaImportePunto.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaPrecio.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaImporte.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.TxtLineaImporteNeto.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.MouseUp, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElementos.BtnNoActualizar.Click, AddressOf OnNoActualizarClick

                                AddHandler SharedState.gg_ldElementos.ChkEspecial.CheckedChanged, AddressOf chkControl_CheckStateChanged
                                AddHandler SharedState.gg_ldElementos.ChkBorrar.CheckStateChanged, AddressOf chkControl_CheckStateChanged

                                AddHandler SharedState.gg_ldElementos.KeyPress, AddressOf OnElementLineKeyPress
                                ' The 3-pixel bottom margin spaces consecutive rows in LayoutGrid.
                                ' Groups and compositions use the same margin.
                                SharedState.gg_ldElementos.Margin = New Padding(0, 0, 0, 3)
                                controles(controles.Length - 1) = SharedState.gg_ldElementos
                                ReDim Preserve controles(controles.Length)
                            End If
                            ' cont is raised once for each top-level element, whether it was
                            ' nested or queued standalone.
                            cont = cont + 1
                        End If

                        ' A group line has no parent and tipo 0. The child elements that follow
                        ' attach to it until the next group.
                        If id_padre = 0 And tipo = 0 Then
                            ' A fresh group control replaces gg_ldGrupos for every group line. The
                            ' child rows that follow are added to this object through gg_ldGrupos,
                            ' so the order of lines within filasGrupos decides which group each
                            ' child joins.
                            SharedState.gg_ldGrupos = New LineaDetalleGrupos(cambios_detectados)
                            SharedState.gg_ldGrupos.frm_lannerix = Me
                            SharedState.gg_ldGrupos.Name = id_prod
                            SharedState.gg_ldGrupos.id = id_prod
                            If id.Length > 0 Then
                                SharedState.gg_ldGrupos.codigo_fabricante = id.Substring(0, id.IndexOf(LookupTables3.GetString(741581261)))
                                SharedState.gg_ldGrupos.codigo_catalogo = id.Substring(id.IndexOf(LookupTables2.GetString(741581302)) + 1)
                            Else
                                SharedState.gg_ldGrupos.codigo_fabricante = Tables.GetString(741581146)
                                SharedState.gg_ldGrupos.codigo_catalogo = ResourceStrings.DelimiterTable.GetString(741581131)
                            End If

                            SharedState.gg_ldGrupos.nombre_catalogo = nombre_catalogo
                            SharedState.gg_ldGrupos.id_catalogo = suplem
                            SharedState.gg_ldGrupos.ref = ref
                            SharedState.gg_ldGrupos.refDBF = refDBF
                            SharedState.gg_ldGrupos.res = res
                            SharedState.gg_ldGrupos.res_original = res_original
                            SharedState.gg_ldGrupos.res_especial = res_especial
                            SharedState.gg_ldGrupos.res_parametrico = res_parametrico
                            SharedState.gg_ldGrupos.des = des
                            SharedState.gg_ldGrupos.obs = obs
                            SharedState.gg_ldGrupos.alto = alto
                            SharedState.gg_ldGrupos.largo = largo
                            SharedState.gg_ldGrupos.fondo = fondo
                            SharedState.gg_ldGrupos.origalto = origalto
                            SharedState.gg_ldGrupos.origlargo = origlargo
                            SharedState.gg_ldGrupos.origfondo = origfondo
                            SharedState.gg_ldGrupos.cantidad = cantidad
                            SharedState.gg_ldGrupos.id_presupuesto = id_presupuesto
                            SharedState.gg_ldGrupos.id_padre = id_padre
                            SharedState.gg_ldGrupos.decoentity = decoentity
                            SharedState.gg_ldGrupos.tipo = tipo
                            SharedState.gg_ldGrupos.especial = especial
                            SharedState.gg_ldGrupos.especialAncho = especialAncho
                            SharedState.gg_ldGrupos.especialAlto = especialAlto
                            SharedState.gg_ldGrupos.especialFondo = especialFondo
                            SharedState.gg_ldGrupos.ignora_incremento_especial = ignora_incremento_especial
                            SharedState.gg_ldGrupos.style = style
                            SharedState.gg_ldGrupos.precio = CType(precio, Double)
                            SharedState.gg_ldGrupos.dto = dto
                            SharedState.gg_ldGrupos.importe = CType(importe, Double)
                            SharedState.gg_ldGrupos.importe_punto = importe_punto
                            SharedState.gg_ldGrupos.importe_especial = CType(importe_especial, Double)
                            SharedState.gg_ldGrupos.incremento_especial_moneda = CType(incremento_especial_moneda, Double)
                            SharedState.gg_ldGrupos.importe_neto = CType(importe_neto, Double)
                            SharedState.gg_ldGrupos.punto = CDbl(punto)
                            SharedState.gg_ldGrupos.plus = plus
                            SharedState.gg_ldGrupos.medicion = medicion
                            SharedState.gg_ldGrupos.sim_x = sim_x
                            SharedState.gg_ldGrupos.sim_z = sim_z
                            SharedState.gg_ldGrupos.unidad = unidad
                            SharedState.gg_ldGrupos.acabados = acabados
                            SharedState.gg_ldGrupos.parametros = parametros
                            SharedState.gg_ldGrupos.formula_medicion = formula_medicion
                            SharedState.gg_ldGrupos.precio_grupo = precio_grupo
                            SharedState.gg_ldGrupos.importe_grupo = importe_grupo
                            SharedState.gg_ldGrupos.importe_neto_grupo = importe_neto_grupo
                            SharedState.gg_ldGrupos.precio_minimo = precio_minimo
                            SharedState.gg_ldGrupos.precio_maximo = precio_maximo
                            SharedState.gg_ldGrupos.posiciones = posiciones
                            SharedState.gg_ldGrupos.tabla_nombre_catalogo = tabla_nombre_catalogo
                            SharedState.gg_ldGrupos.compo = columna.Item(LookupTables2.GetString(741581258)).ToString()
                            SharedState.gg_ldGrupos.orden_linea = orden_linea

                            ' As with elements, Checked is set here before the CheckStateChanged
                            ' handler is attached further down, so loading the stored state does
                            ' not raise chkControl_CheckStateChanged for this group.
                            SharedState.gg_ldGrupos.GetEspecialCheckBox.Checked = CType(especial, Boolean)
                            If SharedState.gg_ldGrupos.GetEspecialCheckBox.Checked Then
                                SharedState.gg_ldGrupos.GetLineaIncrementoEspecialTextBox.ReadOnly = False
                                SharedState.gg_ldGrupos.GetLineaIncrementoEspecialTextBox.BackColor = Color.White
                                SharedState.gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.ReadOnly = False
                                SharedState.gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.BackColor = Color.White
                            End If

                            SharedState.gg_ldGrupos.GetLineaRefTextBox.Text = ref
                            SharedState.gg_ldGrupos.GetNoActualizarButton.Tag = no_actualizar
                            If no_actualizar Then
                                SharedState.gg_ldGrupos.GetNoActualizarButton.Image = My.Resources.IconoNoActualizar
                                SharedState.gg_ldGrupos.GetNoActualizarButton.BackColor = Color.Salmon
                            End If

                            ' When mostrarEspecial is True, special groups show trimmed res,
                            ' parametric and special texts, and other groups show res untrimmed
                            ' plus the trimmed parametric text. When it is False, only res is
                            ' filled, untrimmed.
                            If mostrarEspecial Then
                                If SharedState.gg_ldGrupos.GetEspecialCheckBox.Checked Then
                                    SharedState.gg_ldGrupos.GetLineaResTextBox.Text = res.Trim()
                                    SharedState.gg_ldGrupos.GetLineaResParamTextBox.Text = res_parametrico.Trim()
                                    SharedState.gg_ldGrupos.GetLineaResEspecialTextBox.Text = res_especial.Trim()

                                    SharedState.gg_ldGrupos.GetLineaIncrementoEspecialTextBox.ReadOnly = False
                                    SharedState.gg_ldGrupos.GetLineaIncrementoEspecialTextBox.BackColor = Color.White
                                    SharedState.gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.ReadOnly = False
                                    SharedState.gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.BackColor = Color.White
                                Else
                                    SharedState.gg_ldGrupos.GetLineaResTextBox.Text = res
                                    SharedState.gg_ldGrupos.GetLineaResParamTextBox.Text = res_parametrico.Trim()
                                End If
                            Else
                                SharedState.gg_ldGrupos.GetLineaResTextBox.Text = res
                            End If

                            SharedState.gg_ldGrupos.GetLineaCantidadTextBox.Text = cantidad
                            SharedState.gg_ldGrupos.GetLineaDtoTextBox.Text = soloEnteros(dto)
                            SharedState.gg_ldGrupos.GetLineaPrecioTextBox.Text = soloEnteros(precio)
                            SharedState.gg_ldGrupos.GetLineaPuntoTextBox.Text = soloEnteros(punto)
                            SharedState.gg_ldGrupos.GetLineaImporteTextBox.Text = soloEnteros(importe)
                            SharedState.gg_ldGrupos.GetLineaIncrementoEspecialTextBox.Text = soloEnteros(importe_especial)
                            SharedState.gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.Text = soloEnteros(incremento_especial_moneda)
                            SharedState.gg_ldGrupos.GetLineaImporteNetoTextBox.Text = soloEnteros(importe_neto)

                            SharedState.gg_ldGrupos.GetLineaImportePuntoTextBox.Text = soloEnteros(importe_punto)
                            ' Same split as for elements: keyed groups go inside the composition
                            ' panel and the others are queued standalone. Both branches wire the
                            ' same handlers.
                            If columna(TextTables.GetString(741581278)).ToString().Length > 0 Then
                                AddHandler SharedState.gg_ldGrupos.GetLineaResTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaResParamTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaResEspecialTextBox.KeyUp, AddressOf OnTextBoxKeyUp

                                AddHandler SharedState.gg_ldGrupos.GetLineaCantidadTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaDtoTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaPrecioTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaImportePuntoTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaIncrementoEspecialTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.KeyUp, AddressOf OnTextBoxKeyUp

                                AddHandler SharedState.gg_ldGrupos.GetPictureBox1.Click, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaResTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaResParamTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaResEspecialTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaRefTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaCantidadTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaDtoTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaPrecioTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaImporteTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaImporteNetoTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaPuntoTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaImportePuntoTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaIncrementoEspecialTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.MouseUp, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetEspecialCheckBox.CheckStateChanged, AddressOf chkControl_CheckStateChanged
                                AddHandler SharedState.gg_ldGrupos.GetBorrarCheckBox.CheckStateChanged, AddressOf chkControl_CheckStateChanged
                                AddHandler SharedState.gg_ldGrupos.GetNoActualizarButton.Click, AddressOf OnNoActualizarClick

                                ' Groups and elements share numElemGrupo, so in TableLayoutPanel22
                                ' they take consecutive rows in the order the sorted lines arrive.
                                ' An element, a group and another element land on rows 1, 2 and 3.
                                numElemGrupo = numElemGrupo + 1

                                SharedState.gg_ldGrupos.BackColor = Color.Silver
                                SharedState.gg_ldCompo.TableLayoutPanel22.Controls.Add(SharedState.gg_ldGrupos, 0, numElemGrupo)
                            Else
                                AddHandler SharedState.gg_ldGrupos.GetLineaResTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaResParamTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaResEspecialTextBox.KeyUp, AddressOf OnTextBoxKeyUp

                                AddHandler SharedState.gg_ldGrupos.GetLineaCantidadTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaDtoTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaPrecioTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaImportePuntoTextBox.KeyUp, AddressOf OnTextBoxKeyUp

                                AddHandler SharedState.gg_ldGrupos.GetLineaIncrementoEspecialTextBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.KeyUp, AddressOf OnTextBoxKeyUp

                                AddHandler SharedState.gg_ldGrupos.GetPictureBox1.Click, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaResTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaResParamTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaResEspecialTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaRefTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaCantidadTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaDtoTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaPrecioTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaImporteTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaImporteNetoTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaPuntoTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaImportePuntoTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaIncrementoEspecialTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetLineaIncrementoEspecialMonedaTextBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.MouseUp, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldGrupos.GetEspecialCheckBox.CheckStateChanged, AddressOf chkControl_CheckStateChanged
                                AddHandler SharedState.gg_ldGrupos.GetBorrarCheckBox.CheckStateChanged, AddressOf chkControl_CheckStateChanged
                                AddHandler SharedState.gg_ldGrupos.GetNoActualizarButton.Click, AddressOf OnNoActualizarClick

                                SharedState.gg_ldGrupos.Margin = New Padding(0, 0, 0, 3)
                                controles(controles.Length - 1) = SharedState.gg_ldGrupos
                                ReDim Preserve controles(controles.Length)
                            End If
                            cont = cont + 1
                            ' Resets the child counter and remembers this group's decoentity, so
                            ' the following child elements are numbered from 1 and point at this
                            ' group.
                            numElemGrupoPadre = 0
                            id_padre_grupo = decoentity
                        End If

                        ' AndAlso binds looser than And, so this reads (id_padre <> 0 And tipo =
                        ' 1) AndAlso id_padre <> decoentity. It matches an element under a group
                        ' and excludes a line that names itself as its parent.
                        If id_padre <> 0 And tipo = 1 AndAlso id_padre <> decoentity Then
                            ' gg_ldGrupos, id_padre_grupo and numElemGrupoPadre are not reset when
                            ' a new composition starts. A child line that comes before any group
                            ' of its own key is therefore added to the last group built, even one
                            ' inside an earlier composition, and numbered after that group's
                            ' existing children.
                            numElemGrupoPadre += 1
                            ' Each child line gets a new control, but the shared field holds only
                            ' the latest one. Earlier child rows remain reachable through their
                            ' group's table.
                            SharedState.gg_ldElemGrupos = New LineaDetalleElementosGrupos(cambios_detectados)
                            ' gg_ldGrupos is not cleared at the start of this method, so this
                            ' branch only runs when no group has been built before. A group
                            ' created here is not added to either panel.
                            If SharedState.gg_ldGrupos Is Nothing Then
                                SharedState.gg_ldGrupos = New LineaDetalleGrupos(cambios_detectados)
                            End If

                            ' The ref and res boxes share the strip from x = 51 to x = 644. With
                            ' the element code shown, ref starts at 51 and res at 150 with width
                            ' 494 (150 + 494 = 644). Without it, res takes ref's place at 51 with
                            ' width 593 (51 + 593 = 644).
                            If mostrar_cod_elem(id) Then
                                SharedState.gg_ldElemGrupos.GetLineResBox.Location = New Point(150, -1)
                                SharedState.gg_ldElemGrupos.GetLineRefBox.Location = New Point(51, -1)

                                SharedState.gg_ldElemGrupos.GetLineResBox.Size = New Size(494, 21)

                                ' Only this branch sets Visible on the res box. In the other
                                ' branch the res box keeps the visibility it was created with.
                                SharedState.gg_ldElemGrupos.GetLineResBox.Visible = True
                            Else
                                SharedState.gg_ldElemGrupos.GetLineResBox.Location = New Point(51, -1)
                                SharedState.gg_ldElemGrupos.GetLineResBox.Size = New Size(593, 21)
                            End If

                            SharedState.gg_ldElemGrupos.Name = id_prod
                            SharedState.gg_ldElemGrupos.id = id_prod

                            ' Child rows keep the two halves of id in fabricante and catalogo,
                            ' trimmed, while the other builders use codigo_fabricante and
                            ' codigo_catalogo untrimmed. With "-" as the delimiter, "F01 - C7"
                            ' gives "F01" and "C7" here.
                            If id.Length > 0 Then
                                SharedState.gg_ldElemGrupos.fabricante = id.Substring(0, id.IndexOf(ResourceStrings.Delimiters.GetString(741581292))).Trim()
                                SharedState.gg_ldElemGrupos.catalogo = id.Substring(id.IndexOf(LookupTables.GetString(741581105)) + 1).Trim()
                            Else
                                SharedState.gg_ldElemGrupos.fabricante = LookupTables3.GetString(741581135)
                                SharedState.gg_ldElemGrupos.catalogo = TextTables.GetString(741581123)
                            End If
                            SharedState.gg_ldElemGrupos.nombre_catalogo = nombre_catalogo.Trim()
                            SharedState.gg_ldElemGrupos.ref = ref
                            SharedState.gg_ldElemGrupos.refDBF = refDBF
                            SharedState.gg_ldElemGrupos.res = res
                            SharedState.gg_ldElemGrupos.res_original = res_original

                            SharedState.gg_ldElemGrupos.des = des
                            SharedState.gg_ldElemGrupos.obs = obs
                            SharedState.gg_ldElemGrupos.alto = alto
                            SharedState.gg_ldElemGrupos.largo = largo
                            SharedState.gg_ldElemGrupos.fondo = fondo
                            SharedState.gg_ldElemGrupos.origalto = origalto
                            SharedState.gg_ldElemGrupos.origlargo = origlargo
                            SharedState.gg_ldElemGrupos.origfondo = origfondo
                            SharedState.gg_ldElemGrupos.cantidad = cantidad
                            SharedState.gg_ldElemGrupos.id_presupuesto = id_presupuesto
                            ' The parent stored here is the last group's decoentity, not the
                            ' line's own id_padre.
                            SharedState.gg_ldElemGrupos.id_padre = id_padre_grupo
                            SharedState.gg_ldElemGrupos.decoentity = decoentity
                            SharedState.gg_ldElemGrupos.tipo = tipo
                            SharedState.gg_ldElemGrupos.especial = especial
                            SharedState.gg_ldElemGrupos.style = style
                            ' precio, importe, importe_neto and punto are passed to the child row
                            ' as text, without the CType or CDbl that the other builders apply.
                            SharedState.gg_ldElemGrupos.precio = precio
                            SharedState.gg_ldElemGrupos.dto = dto
                            SharedState.gg_ldElemGrupos.importe = importe
                            SharedState.gg_ldElemGrupos.importe_neto = importe_neto
                            SharedState.gg_ldElemGrupos.punto = punto
                            SharedState.gg_ldElemGrupos.medicion = medicion
                            SharedState.gg_ldElemGrupos.sim_x = sim_x
                            SharedState.gg_ldElemGrupos.sim_z = sim_z
                            SharedState.gg_ldElemGrupos.unidad = unidad
                            SharedState.gg_ldElemGrupos.acabados = acabados
                            SharedState.gg_ldElemGrupos.parametros = parametros
                            SharedState.gg_ldElemGrupos.formula_medicion = formula_medicion
                            SharedState.gg_ldElemGrupos.precio_grupo = precio_grupo
                            SharedState.gg_ldElemGrupos.importe_grupo = importe_grupo
                            SharedState.gg_ldElemGrupos.importe_neto_grupo = importe_neto_grupo
                            SharedState.gg_ldElemGrupos.precio_minimo = precio_minimo

                            SharedState.gg_ldElemGrupos.precio_maximo = precio_maximo
                            SharedState.gg_ldElemGrupos.posiciones = posiciones
                            ' The child row's special check box is set but not wired to any
                            ' handler in this method, and it does not change which boxes are
                            ' editable, as it does on the other kinds of line.
                            SharedState.gg_ldElemGrupos.GetSpecialCheckBox.Checked = CType(especial, Boolean)
                            SharedState.gg_ldElemGrupos.GetLineRefBox.Text = ref
                            SharedState.gg_ldElemGrupos.GetLineResBox.Text = res
                            SharedState.gg_ldElemGrupos.GetLineQuantityBox.Text = cantidad
                            SharedState.gg_ldElemGrupos.GetLineDiscountBox.Text = soloEnteros(dto)
                            ' The point value is filled only when medicion is numeric and above
                            ' zero. Otherwise the point box keeps its initial text.
                            If IsNumeric(medicion) AndAlso CType(medicion, Double) > 0 Then
                                SharedState.gg_ldElemGrupos.GetLinePointBox.Text = soloEnteros(punto)
                            End If
                            SharedState.gg_ldElemGrupos.GetLinePriceBox.Text = soloEnteros(precio)
                            SharedState.gg_ldElemGrupos.GetLineAmountBox.Text = soloEnteros(importe)
                            SharedState.gg_ldElemGrupos.GetLineNetAmountBox.Text = soloEnteros(importe_neto)

                            ' Exceptions from setting numElem are swallowed so that the element is
                            ' still added.
                            Try
                                ' numElem therefore always equals the number of children added so
                                ' far. It is set again on each child, so after a group with three
                                ' children it is 3.
                                SharedState.gg_ldGrupos.numElem = numElemGrupoPadre
                            Catch ex As Exception

                            End Try
                            ' numElemGrupoPadre is incremented first, so the first child lands on
                            ' row 1 of the group's table.
                            SharedState.gg_ldGrupos.GetTableLayoutPanel2.Controls.Add(SharedState.gg_ldElemGrupos, 0, numElemGrupoPadre)

                            ' Both branches wire the same handlers for child rows. Only the res
                            ' box gets a KeyUp handler, and none of the check boxes is wired.
                            If columna(LookupTables2.GetString(741581258)).ToString().Length > 0 Then
                                AddHandler SharedState.gg_ldElemGrupos.GetLineRefBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineResBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineQuantityBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLinePriceBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineAmountBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineNetAmountBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLinePointBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineAmountPointBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetSpecialIncrementBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetSpecialIncrementCurrencyBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineDiscountBox.Enter, AddressOf HighlightSelectedRow

                                AddHandler SharedState.gg_ldElemGrupos.GetLineResBox.KeyUp, AddressOf OnTextBoxKeyUp
                                AddHandler SharedState.gg_ldElemGrupos.GetLineResBox.Enter, AddressOf HighlightSelectedRow
                            Else
                                AddHandler SharedState.gg_ldElemGrupos.GetLineRefBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineResBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineQuantityBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLinePriceBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineAmountBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineNetAmountBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLinePointBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineAmountPointBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetSpecialIncrementBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetSpecialIncrementCurrencyBox.Enter, AddressOf HighlightSelectedRow
                                AddHandler SharedState.gg_ldElemGrupos.GetLineDiscountBox.Enter, AddressOf HighlightSelectedRow

                                AddHandler SharedState.gg_ldElemGrupos.GetLineResBox.KeyUp, AddressOf OnTextBoxKeyUp

                                AddHandler SharedState.gg_ldElemGrupos.GetLineResBox.Enter, AddressOf HighlightSelectedRow
                            End If
                        End If

                        ' tipo 2 lines are always standalone rows, whatever id_padre holds, and
                        ' their reference box is editable.
                        If tipo = 2 Then
                            SharedState.gg_ldElementos = New LineaDetalleElementos(cambios_detectados)
                            SharedState.gg_ldElementos.frm_lannerix = Me
                            SharedState.gg_ldElementos.Name = id_prod
                            SharedState.gg_ldElementos.id = id_prod
                            SharedState.gg_ldElementos.TxtLineaRef.ReadOnly = False
                            ' Lines whose catalog name equals this marker keep the default codes
                            ' even when id is set. And evaluates both sides.
                            If id.Length > 0 And nombre_catalogo <> Lexicon.GetString(741581307) Then
                                SharedState.gg_ldElementos.codigo_fabricante = id.Substring(0, id.IndexOf(Lexicon.GetString(741581127)))
                                SharedState.gg_ldElementos.codigo_catalogo = id.Substring(id.IndexOf(ResourceStrings.DelimiterTable.GetString(741581274)) + 1)
                            Else
                                SharedState.gg_ldElementos.codigo_fabricante = ResourceStrings.Delimiters.GetString(741581135)
                                SharedState.gg_ldElementos.codigo_catalogo = SymbolTable.GetString(741581149)
                            End If

                            ' Compared with top-level elements, tipo 2 rows are built without
                            ' id_catalogo, res_original, funcion_aux, funcion_calcula,
                            ' tabla_nombre_catalogo and compo, so those keep the control's
                            ' starting values. They never go into a composition panel.
                            SharedState.gg_ldElementos.nombre_catalogo = nombre_catalogo
                            SharedState.gg_ldElementos.ref = ref
                            SharedState.gg_ldElementos.refDBF = refDBF
                            SharedState.gg_ldElementos.res = res
                            SharedState.gg_ldElementos.res_especial = res_especial
                            SharedState.gg_ldElementos.res_parametrico = res_parametrico
                            SharedState.gg_ldElementos.des = des
                            SharedState.gg_ldElementos.obs = obs
                            SharedState.gg_ldElementos.alto = alto
                            SharedState.gg_ldElementos.largo = largo
                            SharedState.gg_ldElementos.fondo = fondo
                            SharedState.gg_ldElementos.origalto = origalto
                            SharedState.gg_ldElementos.origlargo = origlargo
                            SharedState.gg_ldElementos.origfondo = origfondo
                            SharedState.gg_ldElementos.cantidad = cantidad
                            SharedState.gg_ldElementos.id_presupuesto = id_presupuesto
                            SharedState.gg_ldElementos.id_padre = id_padre
                            SharedState.gg_ldElementos.decoentity = decoentity
                            SharedState.gg_ldElementos.tipo = tipo
                            SharedState.gg_ldElementos.especial = especial
                            SharedState.gg_ldElementos.especialAncho = especialAncho
                            SharedState.gg_ldElementos.especialAlto = especialAlto
                            SharedState.gg_ldElementos.especialFondo = especialFondo
                            SharedState.gg_ldElementos.ignora_incremento_especial = ignora_incremento_especial

                            SharedState.gg_ldElementos.style = style
                            SharedState.gg_ldElementos.precio = CType(precio, Double)
                            SharedState.gg_ldElementos.dto = dto
                            SharedState.gg_ldElementos.importe_punto = importe_punto
                            SharedState.gg_ldElementos.importe_especial = CType(importe_especial, Double)
                            SharedState.gg_ldElementos.incremento_especial_moneda = CType(incremento_especial_moneda, Double)
                            SharedState.gg_ldElementos.importe = CType(importe, Double)
                            SharedState.gg_ldElementos.importe_neto = CType(importe_neto, Double)
                            SharedState.gg_ldElementos.punto = CDbl(punto)
                            SharedState.gg_ldElementos.plus = plus
                            SharedState.gg_ldElementos.medicion = medicion
                            SharedState.gg_ldElementos.sim_x = sim_x
                            SharedState.gg_ldElementos.sim_z = sim_z
                            SharedState.gg_ldElementos.unidad = unidad
                            SharedState.gg_ldElementos.acabados = acabados
                            SharedState.gg_ldElementos.parametros = parametros
                            SharedState.gg_ldElementos.formula_medicion = formula_medicion
                            SharedState.gg_ldElementos.precio_grupo = precio_grupo
                            SharedState.gg_ldElementos.importe_grupo = importe_grupo
                            SharedState.gg_ldElementos.importe_neto_grupo = importe_neto_grupo
                            SharedState.gg_ldElementos.precio_minimo = precio_minimo
                            SharedState.gg_ldElementos.precio_maximo = precio_maximo
                            SharedState.gg_ldElementos.posiciones = posiciones
                            SharedState.gg_ldElementos.orden_linea = orden_linea
                            ' Here too Checked is set before ChkEspecial is wired, so the stored
                            ' state does not raise chkControl_CheckStateChanged during the load.
                            SharedState.gg_ldElementos.ChkEspecial.Checked = CType(especial, Boolean)
                            If SharedState.gg_ldElementos.ChkEspecial.Checked Then
                                SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.ReadOnly = False
                                SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.BackColor = Color.White
                                SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.ReadOnly = False
                                SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.BackColor = Color.White
                            End If
                            ' These settings come after the special-line block, so on tipo 2 lines
                            ' only the special-currency box can become editable. Point, point
                            ' amount and special increment always stay read-only.
                            SharedState.gg_ldElementos.TxtLineaPunto.ReadOnly = True
                            SharedState.gg_ldElementos.TxtLineaPunto.BackColor = Color.Gainsboro
                            SharedState.gg_ldElementos.TxtLineaImportePunto.ReadOnly = True
                            SharedState.gg_ldElementos.TxtLineaImportePunto.BackColor = Color.Gainsboro
                            SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.ReadOnly = True
                            SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.BackColor = Color.Gainsboro
                            SharedState.gg_ldElementos.BtnNoActualizar.Tag = no_actualizar
                            If no_actualizar Then
                                SharedState.gg_ldElementos.BtnNoActualizar.Image = My.Resources.IconoNoActualizar
                                SharedState.gg_ldElementos.BtnNoActualizar.BackColor = Color.Salmon
                            End If

                            ' A reference starting with gg_refLineaTexto plus the delimiter is
                            ' shown with that prefix removed. Any other reference leaves
                            ' TxtLineaRef as it was created.
                            If ref.Trim().StartsWith(SharedState.gg_refLineaTexto & LookupTables2.GetString(741581141)) Then
                                ' String.Replace removes every occurrence of the prefix text, not
                                ' only the leading one, and Trim runs afterwards. If the prefix
                                ' and delimiter together read "X-", a ref of "X- note" is shown as
                                ' "note".
                                SharedState.gg_ldElementos.TxtLineaRef.Text = ref.Replace(SharedState.gg_refLineaTexto & ResourceStrings.DelimiterTable.GetString(741581281), ResourceStrings.DelimiterTable.GetString(741581131)).Trim()
                            End If

                            ' res and res_parametrico share one box, joined by a fixed delimiter
                            ' and trimmed.
                            SharedState.gg_ldElementos.TxtLineaRes.Text = (res & TextTables.GetString(741581152) & res_parametrico).Trim()
                            SharedState.gg_ldElementos.TxtLineaResEspecial.Text = res_especial.Trim()
                            SharedState.gg_ldElementos.TxtLineaCantidad.Text = cantidad
                            SharedState.gg_ldElementos.TxtLineaDto.Text = soloEnteros(dto)
                            SharedState.gg_ldElementos.TxtLineaPunto.Text = soloEnteros(punto)
                            SharedState.gg_ldElementos.TxtLineaPrecio.Text = soloEnteros(precio)
                            SharedState.gg_ldElementos.TxtLineaImportePunto.Text = soloEnteros(importe_punto)
                            SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.Text = soloEnteros(importe_especial)
                            SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Text = soloEnteros(incremento_especial_moneda)
                            SharedState.gg_ldElementos.TxtLineaImporte.Text = soloEnteros(importe)
                            SharedState.gg_ldElementos.TxtLineaImporteNeto.Text = soloEnteros(importe_neto)

                            ' tipo 2 rows are the only kind whose reference box gets a KeyUp
                            ' handler, which goes with that box being editable on these rows.
                            AddHandler SharedState.gg_ldElementos.TxtLineaRes.KeyUp, AddressOf OnTextBoxKeyUp
                            AddHandler SharedState.gg_ldElementos.TxtLineaRef.KeyUp, AddressOf OnTextBoxKeyUp
                            AddHandler SharedState.gg_ldElementos.TxtLineaResParam.KeyUp, AddressOf OnTextBoxKeyUp
                            AddHandler SharedState.gg_ldElementos.TxtLineaResEspecial.KeyUp, AddressOf OnTextBoxKeyUp

                            AddHandler SharedState.gg_ldElementos.TxtLineaCantidad.KeyUp, AddressOf OnTextBoxKeyUp
                            AddHandler SharedState.gg_ldElementos.TxtLineaDto.KeyUp, AddressOf OnTextBoxKeyUp
                            AddHandler SharedState.gg_ldElementos.TxtLineaPrecio.KeyUp, AddressOf OnTextBoxKeyUp
                            ' Of the three increment boxes, only the special-currency one gets
                            ' KeyUp here, and it is also the only one of them that can become
                            ' editable on tipo 2 rows.
                            AddHandler SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.KeyUp, AddressOf OnTextBoxKeyUp
                            AddHandler SharedState.gg_ldElementos.TxtLineaRes.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaResParam.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaResEspecial.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaRef.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaCantidad.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaDto.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaPunto.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaImportePunto.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaPrecio.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaIncrementoEspecial.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaIncrementoEspecialMoneda.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaImporte.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.TxtLineaImporteNeto.Enter, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.MouseUp, AddressOf HighlightSelectedRow
                            AddHandler SharedState.gg_ldElementos.BtnNoActualizar.Click, AddressOf OnNoActualizarClick

                            AddHandler SharedState.gg_ldElementos.ChkEspecial.CheckedChanged, AddressOf chkControl_CheckStateChanged
                            AddHandler SharedState.gg_ldElementos.ChkBorrar.CheckStateChanged, AddressOf chkControl_CheckStateChanged

                            AddHandler SharedState.gg_ldElementos.KeyPress, AddressOf OnElementLineKeyPress
                            SharedState.gg_ldElementos.Margin = New Padding(0, 0, 0, 3)
                            controles(controles.Length - 1) = SharedState.gg_ldElementos
                            ReDim Preserve controles(controles.Length)
                            cont = cont + 1
                        End If

                    Next
                Next

                ' The last composition has no following key to queue it, so it is finished here.
                ' It fills the free slot without growing the array.
                If Not IsNothing(SharedState.gg_ldCompo) Then
                    ' This is the only place where the last composition's child count is stored.
                    ' numElemGrupo still holds the number of rows added since its key started.
                    SharedState.gg_ldCompo.numElem = numElemGrupo
                    AddHandler SharedState.gg_ldCompo.PictureBox12.Click, AddressOf HighlightSelectedRow
                    AddHandler SharedState.gg_ldCompo.TxtLineasRes.Enter, AddressOf HighlightSelectedRow
                    AddHandler SharedState.gg_ldCompo.TxtLineasRef.Enter, AddressOf HighlightSelectedRow
                    AddHandler SharedState.gg_ldCompo.TxtLineaImporteNeto.Enter, AddressOf HighlightSelectedRow
                    AddHandler SharedState.gg_ldCompo.MouseUp, AddressOf HighlightSelectedRow

                    SharedState.gg_ldCompo.Margin = New Padding(0, 0, 0, 3)
                    ' Worked example: with four slots and slot 3 free, the last composition fills
                    ' slot 3 and the array stays at four entries with no empty slot. In that case
                    ' AddRange receives only real controls.
                    controles(controles.Length - 1) = SharedState.gg_ldCompo
                End If
                ' Each catalog id that could not be opened appears once, in the order it was first
                ' met, after the starting text. The message shows only when the result is not
                ' blank.
                If lista_id_productos_existen.Count > 0 Then
                    For Each elem As String In lista_id_productos_existen
                        ' Ids are appended with no separator between them, so two ids "a1" and
                        ' "b2" appear as "a1b2" after the starting text.
                        mensaje_productos_no_existe &= elem
                    Next
                    If mensaje_productos_no_existe.Trim().Length > 0 Then
                        ' The collected text is passed as the message's info-box content, with an
                        ' OK-only button and an exclamation icon. The call comes after both loops,
                        ' so the warning shows once per load, not once per failed line.
                        DataLayer.DL_General.Msg(ResourceStrings.Delimiters.GetString(741581192), SymbolTable.GetString(741581305), DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Exclamacion, DataLayer.DL_General.tipoMsg.msgConCajaInfo, mensaje_productos_no_existe, 0, True)
                    End If
                End If
            Else
                ' No lines: customer and search fields are blanked, navigation buttons are
                ' disabled, the finishes panel is emptied, and deshabilitarControles(False) runs.
                LogoPictureBox.Image = Nothing
                CommentTextBox.Text = Tables.GetString(741581146)
                InputBox.Text = Lexicon.GetString(741581126)
                AddressTextBox.Text = LookupTables3.GetString(741581135)
                CountryTextBox.Text = LookupTables.GetString(741581147)
                StateTextBox.Text = ResourceStrings.Delimiters.GetString(741581135)
                ZipTextBox.Text = Tables.GetString(741581146)
                CityTextBox.Text = Lexicon.GetString(741581126)
                SearchTextBox.Text = LookupTables3.GetString(741581135)
                NameBox.Text = LookupTables.GetString(741581147)
                SearchBox.Text = ResourceStrings.Delimiters.GetString(741581135)
                CancelButton.Enabled = False
                RefreshButton.Enabled = False
                ' NextButton is disabled on this path, but nothing in this method enables it again
                ' on the path with lines.
                NextButton.Enabled = False
                ' The finishes panel is emptied the same way as the line panels: its controls are
                ' detached but not disposed.
                EntityFinishesPanel.Controls.Clear()
                deshabilitarControles(False)
                id_presupuesto = g_id_presupuesto
            End If
            ' All rows are added in one call, in the order they were built. The first of them is
            ' the one highlighted below when seleccionar is False.
            LayoutGrid.Controls.AddRange(controles)
            ' Runs on both paths with g_id_presupuesto appended to the command text.
            ' ExecuteNonQuery needs gg_cnLanneRix to be open.
            SharedState.CurrentCommand = SharedState.gg_cnLanneRix.CreateCommand()
            ' CurrentCommand is shared and, after the loop, may still hold a command on a catalog
            ' connection. It is replaced by one on gg_cnLanneRix before it runs, and the count
            ' that ExecuteNonQuery returns is discarded.
            SharedState.CurrentCommand.CommandText = ResourceStrings.LookupTables.GetString(741581305) & g_id_presupuesto
            SharedState.CurrentCommand.ExecuteNonQuery()

            If seleccionar Then
                If controlActivo IsNot Nothing Then
                    ' HighlightSelectedRow is called directly, with controlActivo as the sender
                    ' and an empty EventArgs. That is the same shape it receives from the Enter,
                    ' Click and MouseUp events wired above.
                    HighlightSelectedRow(controlActivo, New EventArgs)
                End If
            Else
                ' The header lives in HoverLayout, so LayoutGrid.Controls(0) is the first line or
                ' composition panel built, in controles order.
                If LayoutGrid.Controls.Count > 0 Then HighlightSelectedRow(LayoutGrid.Controls(0), New EventArgs)
            End If
            ' Column visibility is applied after the rows exist, so the settings reach every new
            ' line.
            SetColumnVisibility(LookupTables3.GetString(741581283), SharedState.gg_mostrar_columna_parametrico)
            SetColumnVisibility(LookupTables.GetString(741581254), SharedState.gg_mostrar_columna_especial)
            SetColumnVisibility(ResourceStrings.Delimiters.GetString(741581310), SharedState.gg_mostrar_columna_punto)
            SetColumnVisibility(Tables.GetString(741581211), SharedState.gg_mostrar_columna_importe_especial)
            SetColumnVisibility(Lexicon.GetString(741581298), SharedState.gg_mostrar_columna_importe_puntos)

            LayoutGrid.Visible = True
            HoverLayout.Visible = True
        Catch ex As Exception
            ' The user sees nothing on failure: the log receives the method name and the exception
            ' text.
            escribirFicheroLog(ResourceStrings.DelimiterTable.GetString(741581150) & ex.TargetSite.Name & LookupTables3.GetString(741581149) & ex.ToString())
        End Try
    End Sub

End Class
End Namespace
