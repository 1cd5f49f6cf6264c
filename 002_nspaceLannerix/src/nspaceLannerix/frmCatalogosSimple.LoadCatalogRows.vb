Imports System.Data.OleDb
Imports App.Text
Imports Lookup

Namespace nspaceLannerix
    Partial Public Class frmCatalogosSimple
        Inherits Form

        ''' <summary>
        ''' Builds budget lines from _currentEntity and renumbers them. It first adds one line per
        ''' section, then for each category a header line followed by one line per catalogue item.
        ''' It then sets the order values after the marked row, or after the last line, and reloads
        ''' the owner's lines and totals. Owner must be a Lannerix form, because every CType on
        ''' Owner below throws otherwise.
        ''' </summary>
        Private Sub LoadCatalogRows()
            ' These six values are the colour, material and size for both pairs of columns. They
            ' are declared once for the whole method, so each line keeps what the line before it
            ' left unless something replaces them. A section whose option entry is not three parts
            ' long stores the previous section's values. A category header without a three-part
            ' link stores whatever the previous section or item left.
            Dim color1 As String = Tables.GetString(741581156)
            Dim material1 As String = TextTables.GetString(741581166)
            Dim tamano1 As String = Delimiters.GetString(741581167)
            Dim color2 As String = LookupTables2.GetString(741581166)
            Dim material2 As String = App.Text.LookupTables.GetString(741581133)
            Dim tamano2 As String = DelimiterTable.GetString(741581164)
            ' Read once from the database and then raised by one for every line built in this
            ' call. For example, a maximum of 40 gives the first section 41, the next 42, and the
            ' categories carry on from there.
            Dim siguienteId As Integer = 0
            ' Price, amount, net amount and points are method-wide too. Section lines take price
            ' and points from Rows, headers from Attributes, and items from Finishes.Notes. When
            ' Rows is Nothing, a section keeps the price and points of the line built before it,
            ' which are 0 only for the first section.
            Dim precio As Double = 0
            Dim importe As Double = 0
            Dim importeNeto As Double = 0
            Dim puntos As Double = 0
            ' Default for plus. Each section and item sets it again before aplicaParametros. A
            ' category header does not set it, so it passes on whatever the previous line left.
            Dim plus As String = SymbolTable.GetString(741581149)
            ' Cleared only inside the item loop, after that item's aplicaParametros call. Between
            ' sections it is never cleared, so sections keep appending to the same text.
            Dim textoVariantes As String = Lexicon.GetString(741581126)
            ' Holds the image of the last catalogue lookup that found a row. A section or item
            ' whose lookup finds nothing stores the previous line's image. Category headers do no
            ' lookup of their own and store the image left by the previous section or item. DBNull
            ' is stored only while no lookup has produced an image yet.
            Dim imagen As Byte() = Nothing
            ' Both special values are set from table strings for every section and item, but not
            ' for category headers. A header therefore hands aplicaParametros, and then stores,
            ' the values left by the previous line.
            Dim importeEspecial As Double = 0
            Dim incrementoEspecialMoneda As Double = 0
            ' Never changed in this method, so every section, header and item row is stored with
            ' False.
            Dim bloqueada As Boolean = False
            ' Placeholder only. The lookup made just after the first fill replaces it with the
            ' reference computed from the entity's note, and that single value is written to every
            ' line built in this call.
            Dim refCompo As String = Tables.GetString(741581146)
            ' Each category header overwrites this with its own reference.
            Dim refBase As String = DelimiterTable.GetString(741581131)
            ' Never reset, so line references run 001, 002, ... across the sections and all
            ' category items of one call.
            Dim contador As Integer = 1
            ' Reset at the start of every category, so a header lists only the styles of its own
            ' items.
            Dim estilos As String = DelimiterTable.GetString(741581131)
            Dim posiciones As String = DelimiterTable.GetString(741581131)
            ' Reset per category like estilos, so positions from one category's finishes never
            ' reach the next header.
            Dim posicionesCategoria As String = LookupTables3.GetString(741581135)
            ' New rows are stored with this -1. The real order values are written later, after
            ' Agrupar, by one command per row.
            Dim orden As Integer = -1
            ' Set to True before each section and item row and never set to False, so all rows
            ' written here are active.
            Dim activa As Boolean = True

            ' Not assigned before the section loop, so section lines store the Integer default 0.
            ' Headers assign 0 explicitly.
            Dim idGrupo As Integer
            ' Assigned _budgetId inside each loop pass and read only by the final reload query.
            ' The row columns take _budgetId directly.
            Dim idPresupuesto As Integer
            ' Never set for section lines, so they are stored with 0.
            Dim valorA, valorB, valorC As Integer
            Dim idLinea, idCatalogo, idLineaCategoria, cantidad, indice As Integer
            Dim cantidadTexto, catalogo, descripcionLarga, descuento As String
            Dim observaciones, notas, textoRef As String
            Dim medicion, nombreCatalogo, prefijoCatalogo, textoExtra, refLinea As String
            Dim textoAux, puntosMinimo, puntosMaximo, refPieza, refCatalogo, descripcion As String
            Dim param1, param2, componentes, unidad, idFila, ordenTexto As String
            Dim opcion, textoFilas, enlace, refFila As String
            Dim especial, especialAlto, especialAncho, especialFondo, ignoraIncrementoEspecial, check6 As Boolean
            ' Staging set for this call. It is replaced by a fresh DataSet in whichever
            ' renumbering branch runs, so the rows built into it are handed only to Agrupar.
            Dim dcLineas As DataSet
            Dim adLineas As OleDbDataAdapter
            ' One command variable serves queries on both connections. Each use sets new
            ' CommandText, and the renumbering loops keep a single command and change only its
            ' text.
            Dim cmd As OleDbCommand
            Dim filaNueva As DataRow
            Dim dsPieza As DataSet
            Dim adPieza As OleDbDataAdapter
            ' An open OleDb reader keeps its connection busy, so each reader must be closed before
            ' the next query runs on the catalogue connection.
            Dim lector As OleDbDataReader
            Dim dsCategoria As DataSet
            Dim adCategoria As OleDbDataAdapter
            Dim lectorDetalle As OleDbDataReader
            Dim partesOpcion As String()
            Dim partes As String()
            Dim partesEnlace As String()
            Dim partesAcabado As String()

            ' Any exception below ends the whole method in the Catch. Order updates already
            ' executed stay in the database.
            Try
                dcLineas = New DataSet()
                ' Every column name assigned to filaNueva below must exist in the table this query
                ' fills. Assigning an unknown column throws ArgumentException.
                adLineas = New OleDbDataAdapter(LookupTables3.GetString(741581084) & _budgetId & App.Text.LookupTables.GetString(741581342), SharedState.gg_cnLanneRix)
                ' The fill also creates the schema that NewRow relies on below. The table is
                ' filled under one name and later reached through several other lookups, which
                ' must all give that same name. Otherwise Tables returns Nothing and the next
                ' member access throws.
                adLineas.Fill(dcLineas, Delimiters.GetString(741581178))
                ' Index into the lists read alongside Sections. It advances once per section and
                ' is reset before the categories.
                indice = 0
                ' This is the only read of the stored maximum. Every section, header and item then
                ' takes the next number from this in-memory counter, so numbering the new lines
                ' needs no further database reads.
                siguienteId = DataLayer.DL_General.getMaxID(App.Text.LookupTables.GetString(741581092), Lookup.LookupTables.GetString(741581174), SharedState.gg_cnLanneRix)
                ' Note is trimmed and upper-cased before the lookup. A Nothing note throws
                ' NullReferenceException here, before any line is built.
                refCompo = DataLayer.DL_General.getRefCompo(_currentEntity.Note.Trim().ToUpper(), _budgetId)

                ' Options, Rows, Components, Variants and Layers are read by the same indice as
                ' Sections. Each must hold at least as many entries as Sections, or the index
                ' throws.
                If Not IsNothing(_currentEntity.Sections) Then
                    ' One line per section string, in list order. An empty list builds no section
                    ' lines and leaves indice at 0.
                    For Each seccion As String In _currentEntity.Sections
                        ' NewRow returns a detached row with the filled table's schema. It joins
                        ' the table only at Rows.Add below.
                        filaNueva = dcLineas.Tables(SymbolTable.GetString(741581137)).NewRow()
                        ' Unlike siguienteId, this id is read from the database for every line
                        ' instead of being counted in memory.
                        idLinea = DataLayer.DL_General.getMaxID(Lexicon.GetString(741581180), LookupTables2.GetString(741581085), SharedState.gg_cnLanneRix)
                        textoRef = App.Text.LookupTables.GetString(741581147)
                        ' Catalog is read again for every line. A Nothing Catalog makes the Length
                        ' check throw.
                        catalogo = _currentEntity.Catalog
                        ' A non-empty Catalog must contain the separator. Without it IndexOf
                        ' returns -1 and Substring(0, -1) throws. For the name, a missing
                        ' separator gives IndexOf -1 + 1 = 0, which is the whole string.
                        If catalogo.Length > 0 Then
                            prefijoCatalogo = catalogo.Substring(0, catalogo.IndexOf(Tables.GetString(741581195)))
                            nombreCatalogo = catalogo.Substring(catalogo.IndexOf(LookupTables2.GetString(741581302)) + 1)
                        Else
                            prefijoCatalogo = LookupTables3.GetString(741581135)
                            nombreCatalogo = SymbolTable.GetString(741581149)
                        End If
                        ' The catalogue id is looked up by the name part alone.
                        idCatalogo = DataLayer.DL_General.getIdCatalogo(nombreCatalogo)
                        ' The section string is both the piece reference and the catalogue
                        ' reference, and it is the key of both catalogue queries below.
                        refPieza = seccion
                        refCatalogo = seccion
                        ' A new DataSet for each section, so rows from the previous section's
                        ' query never reach the loop that picks the description.
                        dsPieza = New DataSet()
                        ' Single quotes are doubled so the reference stays inside a quoted SQL
                        ' literal; O'Neil becomes O''Neil. Piece data comes from the catalogue
                        ' connection, while lines belong to gg_cnLanneRix.
                        adPieza = New OleDbDataAdapter(Delimiters.GetString(741581324) & Replace(refPieza, "'", "''") & LookupTables2.GetString(741581391), SharedState.gg_cnCatalogo)
                        ' Filled under one table name and read back through another lookup, which
                        ' must give the same name.
                        adPieza.Fill(dsPieza, TextTables.GetString(741581646))
                        ' Defaults that stay when the piece query returns no row.
                        descripcion = App.Text.LookupTables.GetString(741581147)
                        descripcionLarga = DelimiterTable.GetString(741581131)
                        textoExtra = LookupTables3.GetString(741581135)
                        ' If several rows match, the last one wins. If none match, the defaults
                        ' set just above stay.
                        For Each filaPieza As DataRow In dsPieza.Tables(Lexicon.GetString(741581705)).Rows
                            ' Both descriptions come from the same row, the last one returned.
                            descripcion = filaPieza(Lexicon.GetString(741581026)).ToString()
                            descripcionLarga = filaPieza(DelimiterTable.GetString(741581049)).ToString()
                        Next
                        ' When Options is Nothing, colour, material and size are left untouched
                        ' and keep their previous values.
                        If Not IsNothing(_currentEntity.Options) Then
                            ' CStr of a Nothing entry is Nothing, and the Split below then throws
                            ' NullReferenceException.
                            opcion = CStr(_currentEntity.Options()(indice))
                            ' Only an entry with exactly three parts replaces the colour, material
                            ' and size. Any other shape leaves the values the variables already
                            ' hold.
                            partesOpcion = opcion.Split("|"c)
                            ' For example, "A|B|C" sets colour A, material B and size C in both
                            ' column pairs, while "A|B" or "A|B|C|D" changes nothing.
                            If partesOpcion.Length = 3 Then
                                color1 = partesOpcion(0)
                                material1 = partesOpcion(1)
                                tamano1 = partesOpcion(2)
                                color2 = partesOpcion(0)
                                material2 = partesOpcion(1)
                                tamano2 = partesOpcion(2)
                            End If
                        End If
                        ' Initial quantity text. It is passed to aplicaParametros before it is
                        ' stored.
                        cantidadTexto = Lexicon.GetString(741581299)
                        idPresupuesto = _budgetId
                        valorA = 0
                        valorB = 0
                        valorC = 0
                        siguienteId += 1
                        ' Reset for each section before the Layers entries are appended, so layers
                        ' from different sections never mix.
                        posiciones = Lookup.LookupTables.GetString(741581125)
                        componentes = Tables.GetString(741581146)
                        ' Section and item lines store quantity 1. Headers store 0.
                        cantidad = 1
                        ' The counter is zero-padded to three digits, so 7 becomes "007". PadLeft
                        ' never truncates, so 1000 stays "1000".
                        refLinea = refBase & LookupTables3.GetString(741581010) & CStr(contador).PadLeft(3, "0"c)
                        contador += 1
                        cantidad = 1
                        ' Every special flag starts as False for each line. Any other value can
                        ' only come from the aplicaParametros call.
                        especial = False
                        especialAncho = False
                        especialAlto = False
                        especialFondo = False
                        ignoraIncrementoEspecial = False
                        check6 = False
                        observaciones = Lexicon.GetString(741581126)
                        notas = Lookup.LookupTables.GetString(741581125)
                        ' The component text restarts from this default for each section, and the
                        ' Components entries are appended to it.
                        componentes = Tables.GetString(741581146)
                        ' When Rows is Nothing, price and points keep the values from the previous
                        ' line.
                        If Not IsNothing(_currentEntity.Rows) Then
                            ' The entry is converted with CStr before the numeric conversion.
                            textoFilas = CStr(_currentEntity.Rows()(indice))
                            ' CDbl throws InvalidCastException on text that is not a number.
                            precio = CDbl(textoFilas)
                            puntos = precio
                        End If
                        descuento = Lookup.LookupTables.GetString(741581142)
                        ' CDbl parses with the current culture, so these table strings must be
                        ' valid numbers under it.
                        importeEspecial = CDbl(Tables.GetString(741581156))
                        incrementoEspecialMoneda = CDbl(LookupTables3.GetString(741581146))
                        ' Thumbnail must convert to Double or the section ends in the Catch.
                        importe = CDbl(_currentEntity.Thumbnail)
                        importeNeto = CDbl(LookupTables3.GetString(741581146))
                        plus = Delimiters.GetString(741581167)
                        medicion = LookupTables2.GetString(741581166)
                        param1 = App.Text.LookupTables.GetString(741581133)
                        param2 = DelimiterTable.GetString(741581164)
                        ' The image query runs on the catalogue connection, like the piece query.
                        cmd = SharedState.gg_cnCatalogo.CreateCommand()
                        ' The piece reference has its quotes doubled here too.
                        cmd.CommandText = Lexicon.GetString(741581426) & Replace(refPieza, "'", "''") & Lookup.LookupTables.GetString(741581438)
                        ' SingleRow lets the provider stop after the first row, so only that row
                        ' is read.
                        lector = cmd.ExecuteReader(CommandBehavior.SingleRow)
                        ' HasRows guards Read. When there is no row, imagen keeps the previous
                        ' line's value.
                        If lector.HasRows AndAlso lector.Read() Then
                            ' The column is cast to a byte array before decompression. A DBNull
                            ' there throws InvalidCastException, which ends the method in the
                            ' Catch.
                            imagen = descomprimir(CType(lector(SymbolTable.GetString(741581714)), Byte()))
                            ' When decompression yields Nothing, the value read from the same row
                            ' is stored as is.
                            If imagen Is Nothing Then
                                imagen = CType(lector(0)(Delimiters.GetString(741581438)), Byte())
                            End If
                        End If
                        ' Closing here frees the catalogue connection for the next section's piece
                        ' query.
                        lector.Close()
                        unidad = DelimiterTable.GetString(741581400)
                        textoAux = LookupTables3.GetString(741581135)
                        ' These strings are converted with CDbl only inside the call below, so
                        ' they must be numeric text or the call line throws.
                        puntosMinimo = TextTables.GetString(741581166)
                        puntosMaximo = Delimiters.GetString(741581167)
                        ' This section-based reference is the one stored in the row.
                        refLinea = seccion & Lookup.LookupTables.GetString(741581411)
                        ' Runs before the row is filled. Any values it hands back through ByRef
                        ' parameters are what get stored below.
                        DataLayer.DL_General.aplicaParametros(catalogo, refPieza, puntos, plus, CDbl(puntosMinimo), CDbl(puntosMaximo), precio, importe, importeNeto, especial, especialAncho, especialAlto, especialFondo, ignoraIncrementoEspecial, medicion, CStr(0), descuento, cantidadTexto, unidad, Delimiters.GetString(741581058), importeEspecial, incrementoEspecialMoneda, True, True)
                        ' Components, Variants and Layers have no Nothing check. A Nothing list,
                        ' or a Nothing entry at this index, throws and ends the method in the
                        ' Catch.
                        For Each componente As String In _currentEntity.Components()(indice)
                            ' Trim on the joined text removes only surrounding whitespace, not a
                            ' trailing separator.
                            componentes = componentes & componente & Lexicon.GetString(741581163)
                        Next
                        ' The text is not cleared between sections, so with variants "A" for the
                        ' first section and "B" for the second, the second section stores A and B,
                        ' each followed by the separator.
                        For Each variante As String In _currentEntity.Variants()(indice)
                            textoVariantes = textoVariantes & variante & Tables.GetString(741581186)
                        Next
                        ' Layers are appended to the text reset for this section, each followed by
                        ' the separator.
                        For Each capa As String In _currentEntity.Layers()(indice)
                            posiciones = posiciones & capa & Delimiters.GetString(741581088)
                        Next
                        activa = True
                        ' Each assignment converts the value to the column's type. A value that
                        ' cannot be stored throws ArgumentException and ends the method.
                        filaNueva(Delimiters.GetString(741581072)) = idLinea
                        filaNueva(Lookup.LookupTables.GetString(741581646)) = textoRef
                        filaNueva(TextTables.GetString(741581268)) = catalogo
                        ' g_nombre_catalogo is a field that this method reads but never sets.
                        filaNueva(LookupTables2.GetString(741581088)) = g_nombre_catalogo
                        filaNueva(SymbolTable.GetString(741581180)) = idCatalogo
                        filaNueva(App.Text.LookupTables.GetString(741581251)) = refPieza
                        filaNueva(LookupTables3.GetString(741581171)) = refCatalogo
                        filaNueva(Lexicon.GetString(741581086)) = descripcion
                        ' The same description fills two columns.
                        filaNueva(Tables.GetString(741581265)) = descripcion
                        filaNueva(Delimiters.GetString(741581267)) = SymbolTable.GetString(741581149)
                        filaNueva(LookupTables2.GetString(741581256)) = descripcionLarga
                        filaNueva(DelimiterTable.GetString(741581171)) = textoExtra
                        filaNueva(SymbolTable.GetString(741581152)) = color1
                        filaNueva(Lookup.LookupTables.GetString(741581279)) = material1
                        filaNueva(TextTables.GetString(741581070)) = tamano1
                        filaNueva(LookupTables2.GetString(741581186)) = color2
                        filaNueva(DelimiterTable.GetString(741581291)) = material2
                        filaNueva(SymbolTable.GetString(741581192)) = tamano2
                        filaNueva(Lookup.LookupTables.GetString(741581288)) = cantidadTexto
                        ' The budget column takes _budgetId directly, so it does not depend on
                        ' idPresupuesto.
                        filaNueva(TextTables.GetString(741581293)) = _budgetId
                        filaNueva(Tables.GetString(741581168)) = idGrupo
                        filaNueva(SymbolTable.GetString(741581209)) = valorA
                        filaNueva(TextTables.GetString(741581059)) = valorB
                        filaNueva(DelimiterTable.GetString(741581202)) = valorC
                        ' The in-memory counter value for this line.
                        filaNueva(Lookup.LookupTables.GetString(741581174)) = siguienteId
                        filaNueva(LookupTables3.GetString(741581165)) = cantidad
                        filaNueva(LookupTables2.GetString(741581171)) = especial
                        filaNueva(Tables.GetString(741580879)) = especialAlto
                        filaNueva(SymbolTable.GetString(741581065)) = especialAncho
                        filaNueva(App.Text.LookupTables.GetString(741581292)) = especialFondo
                        filaNueva(TextTables.GetString(741581283)) = ignoraIncrementoEspecial
                        filaNueva(Lexicon.GetString(741580981)) = check6
                        filaNueva(DelimiterTable.GetString(741581648)) = observaciones
                        filaNueva(SymbolTable.GetString(741581181)) = notas
                        filaNueva(Lookup.LookupTables.GetString(741581079)) = componentes.Trim()
                        ' Price, amounts and points are stored as they stand after the
                        ' aplicaParametros call.
                        filaNueva(LookupTables3.GetString(741581282)) = precio
                        filaNueva(LookupTables2.GetString(741581071)) = descuento
                        filaNueva(DelimiterTable.GetString(741581075)) = importeEspecial
                        filaNueva(Delimiters.GetString(741581059)) = incrementoEspecialMoneda
                        filaNueva(Lookup.LookupTables.GetString(741581072)) = importe
                        filaNueva(LookupTables3.GetString(741581091)) = importeNeto
                        filaNueva(LookupTables2.GetString(741581249)) = puntos
                        filaNueva(Tables.GetString(741581072)) = plus
                        filaNueva(Delimiters.GetString(741581077)) = medicion
                        filaNueva(App.Text.LookupTables.GetString(741581056)) = param1
                        filaNueva(LookupTables3.GetString(741581270)) = param2
                        ' IIf stores DBNull when there is no image, so the column is never set to
                        ' Nothing.
                        filaNueva(Lexicon.GetString(741581327)) = IIf(imagen Is Nothing, DBNull.Value, imagen)
                        filaNueva(Tables.GetString(741580915)) = unidad
                        ' Holds the variants of this section and of all sections before it.
                        filaNueva(Delimiters.GetString(741581306)) = textoVariantes.Trim()
                        filaNueva(LookupTables3.GetString(741581249)) = textoAux
                        filaNueva(Lexicon.GetString(741581075)) = LookupTables2.GetString(741581151)
                        filaNueva(Lookup.LookupTables.GetString(741581204)) = 0
                        filaNueva(LookupTables2.GetString(741581065)) = 0
                        filaNueva(SymbolTable.GetString(741581102)) = 0
                        filaNueva(TextTables.GetString(741581057)) = 0
                        filaNueva(DelimiterTable.GetString(741581209)) = 0
                        filaNueva(Lookup.LookupTables.GetString(741581110)) = refLinea
                        filaNueva(TextTables.GetString(741581083)) = 0
                        filaNueva(DelimiterTable.GetString(741581081)) = Tables.GetString(741581146)
                        filaNueva(LookupTables3.GetString(741581670)) = posiciones.Trim()
                        ' Still -1 at this point. orden changes only during renumbering, after all
                        ' rows are built.
                        filaNueva(LookupTables2.GetString(741581091)) = orden
                        filaNueva(Tables.GetString(741581106)) = activa
                        filaNueva(SymbolTable.GetString(741581732)) = activa
                        filaNueva(App.Text.LookupTables.GetString(741581289)) = bloqueada
                        filaNueva(TextTables.GetString(741580869)) = refCompo
                        ' Added through yet another table-name lookup, which must give the name
                        ' the table was filled under.
                        dcLineas.Tables(Lexicon.GetString(741581180)).Rows.Add(filaNueva)
                        ' AcceptChanges marks every pending row in the DataSet Unchanged, so these
                        ' rows reach Agrupar without an Added state.
                        dcLineas.AcceptChanges()
                        ' Advanced after the row is stored, so Options, Rows, Components, Variants
                        ' and Layers stay aligned with Sections.
                        indice += 1
                    Next
                End If

                ordenTexto = TextTables.GetString(741581123)
                ' Categories read their own lists from index 0, however many sections came before.
                indice = 0
                ' Details, Links and Attributes are read by the same indice as Categories and must
                ' have at least as many entries.
                If Not IsNothing(_currentEntity.Categories) Then
                    ' For each category: one header line, then one line per item of Details at the
                    ' same index.
                    For Each categoria As String In _currentEntity.Categories
                        ' Only a category ending in the marker loses a character. The resulting
                        ' text is the piece reference for the category query and for the header's
                        ' references.
                        If categoria.EndsWith(TextTables.GetString(741581021)) Then
                            ' Drops exactly one trailing character; "ABCX" becomes "ABC". The
                            ' suffix must be one character long to be removed entirely.
                            refPieza = categoria.Substring(0, categoria.Length - 1)
                        Else
                            refPieza = categoria
                        End If
                        posicionesCategoria = Delimiters.GetString(741581135)
                        estilos = LookupTables2.GetString(741581151)
                        ' This first pass over the items only builds the header's position and
                        ' style text. The second pass below emits one row per item.
                        For Each elemento As CatalogItem In _currentEntity.Details()(indice)
                            ' SelectedFinishes is enumerated here without a Nothing check, so
                            ' every item must have one, or the method ends in the Catch before the
                            ' header is built.
                            For Each entrada As DictionaryEntry In elemento.Finishes.SelectedFinishes
                                ' Keys are "row|column" with 1-based numbers, stored 0-based. For
                                ' example, "3|5" adds 2, the separator, 4 and the end marker.
                                ' Non-numeric parts make CDbl throw.
                                partes = CStr(entrada.Key).Split("|"c)
                                ' A key with any other number of parts adds no position, but the
                                ' style is still appended.
                                If partes.Length = 2 Then
                                    posicionesCategoria = posicionesCategoria & (CDbl(partes(0)) - 1) & DelimiterTable.GetString(741581281) & (CDbl(partes(1)) - 1) & LookupTables3.GetString(741581278)
                                End If
                                ' Runs once per selected finish, so an item with three finishes
                                ' adds its style three times. An item with none adds nothing.
                                estilos = estilos & SymbolTable.GetString(741581072) & elemento.Finishes.Style
                            Next
                        Next
                        ' Category header line. Quantity, amount, net amount and group are 0, and price
                        ' and points come from Attributes.
                        filaNueva = dcLineas.Tables(App.Text.LookupTables.GetString(741581139)).NewRow()
                        ' Like section and item ids, the header id is read from the database.
                        idLineaCategoria = DataLayer.DL_General.getMaxID(DelimiterTable.GetString(741581170), Tables.GetString(741581110), SharedState.gg_cnLanneRix)
                        textoRef = TextTables.GetString(741581123)
                        catalogo = _currentEntity.Catalog
                        If catalogo.Length > 0 Then
                            prefijoCatalogo = catalogo.Substring(0, catalogo.IndexOf(SymbolTable.GetString(741581108)))
                            nombreCatalogo = catalogo.Substring(catalogo.IndexOf(Tables.GetString(741581195)) + 1)
                        Else
                            prefijoCatalogo = LookupTables2.GetString(741581151)
                            nombreCatalogo = App.Text.LookupTables.GetString(741581147)
                        End If
                        idCatalogo = DataLayer.DL_General.getIdCatalogo(nombreCatalogo)
                        ' The header uses the possibly shortened category text as both piece and
                        ' catalogue reference.
                        refCatalogo = refPieza
                        ' New DataSet per category, so a previous category's rows never reach the
                        ' description loop.
                        dsCategoria = New DataSet()
                        adCategoria = New OleDbDataAdapter(SymbolTable.GetString(741581428) & Replace(refPieza, "'", "''") & Lexicon.GetString(741581343), SharedState.gg_cnCatalogo)
                        adCategoria.Fill(dsCategoria, LookupTables3.GetString(741581737))
                        descripcion = Lookup.LookupTables.GetString(741581125)
                        descripcionLarga = Tables.GetString(741581146)
                        textoExtra = TextTables.GetString(741581123)
                        ' The last matching row wins. If none match, the defaults just above stay.
                        For Each filaCategoria As DataRow In dsCategoria.Tables(LookupTables2.GetString(741581782)).Rows
                            descripcion = filaCategoria(LookupTables2.GetString(741581779)).ToString()
                            descripcionLarga = filaCategoria(Tables.GetString(741581724)).ToString()
                        Next
                        If Not IsNothing(_currentEntity.Options) Then
                            enlace = CStr(_currentEntity.Links()(indice))
                            partesEnlace = enlace.Split("|"c)
                            ' Same three-part rule as for section options. These values reach only
                            ' the header, because each item below sets its own colour, material
                            ' and size from its finishes.
                            If partesEnlace.Length = 3 Then
                                color1 = partesEnlace(0)
                                material1 = partesEnlace(1)
                                tamano1 = partesEnlace(2)
                                color2 = partesEnlace(0)
                                material2 = partesEnlace(1)
                                tamano2 = partesEnlace(2)
                            End If
                        End If
                        descuento = LookupTables2.GetString(741581166)
                        cantidadTexto = App.Text.LookupTables.GetString(741581307)
                        idPresupuesto = _budgetId
                        valorA = 0
                        valorB = 0
                        valorC = 0
                        ' The header takes the next counter value, and its items follow with
                        ' consecutive values.
                        siguienteId += 1
                        ' Headers store group 0.
                        idGrupo = 0
                        ordenTexto = CStr(DataLayer.DL_General.getMaxID(App.Text.LookupTables.GetString(741581092), Lookup.LookupTables.GetString(741581174), SharedState.gg_cnLanneRix))
                        cantidad = 0
                        ' This header reference also becomes refBase for the category's items.
                        refLinea = refPieza & Tables.GetString(741581413)
                        refBase = refLinea
                        ' The header keeps this number in ordenTexto, and every item row of the
                        ' category stores the same value.
                        ordenTexto = CStr(siguienteId)
                        especial = False
                        especialAncho = False
                        especialAlto = False
                        especialFondo = False
                        ignoraIncrementoEspecial = False
                        check6 = False
                        observaciones = Lookup.LookupTables.GetString(741581125)
                        notas = Tables.GetString(741581146)
                        ' Attributes entries must be numeric. Price and points both take the
                        ' same value.
                        precio = CDbl(_currentEntity.Attributes()(indice))
                        importe = 0
                        importeNeto = 0
                        puntos = CDbl(_currentEntity.Attributes()(indice))
                        medicion = SymbolTable.GetString(741581141)
                        param1 = Lexicon.GetString(741581137)
                        param2 = Lookup.LookupTables.GetString(741581142)
                        unidad = Tables.GetString(741580895)
                        textoAux = TextTables.GetString(741581123)
                        puntosMinimo = LookupTables3.GetString(741581146)
                        puntosMaximo = SymbolTable.GetString(741581141)
                        ' The header's call receives plus, importeEspecial and
                        ' incrementoEspecialMoneda as the previous line left them, because the
                        ' header path does not set them.
                        DataLayer.DL_General.aplicaParametros(catalogo, refPieza, puntos, plus, CDbl(puntosMinimo), CDbl(puntosMaximo), precio, importe, importeNeto, especial, especialAncho, especialAlto, especialFondo, ignoraIncrementoEspecial, medicion, CStr(0), descuento, cantidadTexto, unidad, DelimiterTable.GetString(741581067), importeEspecial, incrementoEspecialMoneda, True, True)
                        ' Set again after the call, so the header stores these table values for
                        ' auxiliary text and discount, whatever the call did with them.
                        textoAux = TextTables.GetString(741581123)
                        puntosMinimo = LookupTables3.GetString(741581146)
                        puntosMaximo = SymbolTable.GetString(741581141)
                        descuento = Lexicon.GetString(741581137)
                        filaNueva(LookupTables3.GetString(741581085)) = idLineaCategoria
                        filaNueva(LookupTables2.GetString(741581159)) = textoRef
                        filaNueva(DelimiterTable.GetString(741581239)) = catalogo
                        filaNueva(SymbolTable.GetString(741581103)) = g_nombre_catalogo
                        filaNueva(TextTables.GetString(741580835)) = idCatalogo
                        filaNueva(Lexicon.GetString(741581278)) = refPieza
                        filaNueva(Tables.GetString(741581200)) = refCatalogo
                        filaNueva(Delimiters.GetString(741581268)) = descripcion
                        filaNueva(App.Text.LookupTables.GetString(741581174)) = descripcion
                        filaNueva(LookupTables3.GetString(741580892)) = descripcionLarga
                        filaNueva(Lexicon.GetString(741581069)) = textoExtra
                        filaNueva(Tables.GetString(741581290)) = color1
                        filaNueva(Delimiters.GetString(741581067)) = material1
                        filaNueva(App.Text.LookupTables.GetString(741581269)) = tamano1
                        filaNueva(LookupTables3.GetString(741581170)) = color2
                        filaNueva(Lexicon.GetString(741581268)) = material2
                        filaNueva(Tables.GetString(741581086)) = tamano2
                        filaNueva(Delimiters.GetString(741581254)) = cantidadTexto
                        filaNueva(App.Text.LookupTables.GetString(741581229)) = _budgetId
                        filaNueva(LookupTables2.GetString(741581172)) = idGrupo
                        filaNueva(Tables.GetString(741580890)) = valorA
                        filaNueva(App.Text.LookupTables.GetString(741580875)) = valorB
                        filaNueva(Lexicon.GetString(741580878)) = valorC
                        ' The header's counter value, written here as text.
                        filaNueva(Delimiters.GetString(741581089)) = ordenTexto
                        filaNueva(App.Text.LookupTables.GetString(741581176)) = cantidad
                        filaNueva(TextTables.GetString(741581137)) = especial
                        filaNueva(Lexicon.GetString(741580817)) = especialAlto
                        filaNueva(DelimiterTable.GetString(741581056)) = especialAncho
                        filaNueva(Delimiters.GetString(741581065)) = especialFondo
                        filaNueva(Lookup.LookupTables.GetString(741581168)) = ignoraIncrementoEspecial
                        filaNueva(LookupTables3.GetString(741581172)) = check6
                        filaNueva(LookupTables2.GetString(741581116)) = observaciones
                        filaNueva(DelimiterTable.GetString(741581184)) = notas
                        ' Trim removes only outer whitespace, so the separators between styles
                        ' stay.
                        filaNueva(SymbolTable.GetString(741581058)) = estilos.Trim()
                        filaNueva(App.Text.LookupTables.GetString(741581257)) = precio
                        filaNueva(TextTables.GetString(741581058)) = descuento
                        filaNueva(LookupTables2.GetString(741581107)) = importe
                        filaNueva(Tables.GetString(741581272)) = importeNeto
                        filaNueva(SymbolTable.GetString(741581169)) = puntos
                        filaNueva(App.Text.LookupTables.GetString(741581058)) = medicion
                        filaNueva(LookupTables3.GetString(741581059)) = param1
                        filaNueva(Lexicon.GetString(741581066)) = param2
                        ' With no image lookup of its own, the header stores the image left by the
                        ' previous section or item, or DBNull.
                        filaNueva(Tables.GetString(741581080)) = IIf(imagen Is Nothing, DBNull.Value, imagen)
                        filaNueva(Delimiters.GetString(741581326)) = unidad
                        ' Stored without Trim, as the previous section or item left it.
                        filaNueva(App.Text.LookupTables.GetString(741581281)) = textoVariantes
                        filaNueva(LookupTables2.GetString(741581074)) = textoAux
                        filaNueva(DelimiterTable.GetString(741581377)) = Tables.GetString(741581146)
                        filaNueva(LookupTables3.GetString(741581066)) = 0
                        filaNueva(Tables.GetString(741581274)) = 0
                        filaNueva(App.Text.LookupTables.GetString(741580843)) = 0
                        filaNueva(Lexicon.GetString(741581201)) = 0
                        filaNueva(Delimiters.GetString(741581084)) = 0
                        filaNueva(LookupTables3.GetString(741581212)) = refLinea
                        filaNueva(Lexicon.GetString(741581229)) = 0
                        filaNueva(Delimiters.GetString(741581219)) = 0
                        ' The positions gathered in the first pass over this category's items.
                        filaNueva(LookupTables3.GetString(741581670)) = posicionesCategoria.Trim()
                        ' Headers always get -1 here, like other new lines, until renumbering
                        ' below.
                        filaNueva(LookupTables2.GetString(741581091)) = -1
                        filaNueva(SymbolTable.GetString(741581732)) = activa
                        filaNueva(App.Text.LookupTables.GetString(741581289)) = bloqueada
                        filaNueva(TextTables.GetString(741580869)) = refCompo
                        ' The header is added before its items, so it comes first in the table.
                        dcLineas.Tables(Lexicon.GetString(741581180)).Rows.Add(filaNueva)
                        dcLineas.AcceptChanges()

                        ' Each item gets its own siguienteId and reference counter value, in the
                        ' order of Details.
                        For Each detalle As CatalogItem In _currentEntity.Details()(indice)
                            filaNueva = dcLineas.Tables(Delimiters.GetString(741581178)).NewRow()
                            ' Like the header id, each item id is read from the database.
                            idLinea = DataLayer.DL_General.getMaxID(LookupTables2.GetString(741581191), Lexicon.GetString(741581087), SharedState.gg_cnLanneRix)
                            textoRef = Lookup.LookupTables.GetString(741581125)
                            catalogo = _currentEntity.Catalog
                            If catalogo.Length > 0 Then
                                prefijoCatalogo = catalogo.Substring(0, catalogo.IndexOf(DelimiterTable.GetString(741581274)))
                                nombreCatalogo = catalogo.Substring(catalogo.IndexOf(Lexicon.GetString(741581127)) + 1)
                            Else
                                prefijoCatalogo = TextTables.GetString(741581123)
                                nombreCatalogo = Delimiters.GetString(741581135)
                            End If
                            idCatalogo = DataLayer.DL_General.getIdCatalogo(nombreCatalogo)
                            ' The item name is the key of the image query and fills both reference
                            ' columns.
                            refPieza = detalle.Name
                            refCatalogo = detalle.Name
                            ' Finishes.Summary becomes the description. No description query runs
                            ' for items.
                            descripcion = detalle.Finishes.Summary
                            descripcionLarga = LookupTables2.GetString(741581151)
                            textoExtra = App.Text.LookupTables.GetString(741581147)
                            ' These replace any values set from the category's link entry.
                            color1 = detalle.Finishes.Color
                            material1 = detalle.Finishes.Material
                            tamano1 = detalle.Finishes.Size
                            color2 = detalle.Finishes.Color
                            material2 = detalle.Finishes.Material
                            tamano2 = detalle.Finishes.Size
                            cantidadTexto = SymbolTable.GetString(741581129)
                            idPresupuesto = _budgetId
                            valorA = 0
                            valorB = 0
                            valorC = 0
                            ' For example, a header that took 45 and has three items gives the
                            ' items 46, 47 and 48.
                            siguienteId += 1
                            posiciones = Lexicon.GetString(741581126)
                            componentes = Lookup.LookupTables.GetString(741581125)
                            cantidad = 1
                            refLinea = refBase & DelimiterTable.GetString(741581196) & CStr(contador).PadLeft(3, "0"c)
                            contador += 1
                            cantidad = 1
                            especial = False
                            especialAncho = False
                            especialAlto = False
                            especialFondo = False
                            ignoraIncrementoEspecial = False
                            check6 = False
                            observaciones = SymbolTable.GetString(741581149)
                            notas = Lexicon.GetString(741581126)
                            componentes = detalle.Finishes.Style
                            ' Finishes.Notes must convert to Double.
                            precio = CDbl(detalle.Finishes.Notes)
                            puntos = precio
                            descuento = Tables.GetString(741581156)
                            ' As for sections, these strings must parse as numbers under the
                            ' current culture.
                            importeEspecial = CDbl(TextTables.GetString(741581166))
                            incrementoEspecialMoneda = CDbl(SymbolTable.GetString(741581141))
                            importe = CDbl(LookupTables2.GetString(741581166))
                            importeNeto = CDbl(Lookup.LookupTables.GetString(741581142))
                            plus = DelimiterTable.GetString(741581164)
                            medicion = LookupTables3.GetString(741581146)
                            param1 = SymbolTable.GetString(741581141)
                            param2 = Lexicon.GetString(741581137)
                            ' Same image lookup as for sections, keyed by the item name with its
                            ' quotes doubled.
                            cmd = SharedState.gg_cnCatalogo.CreateCommand()
                            cmd.CommandText = TextTables.GetString(741581318) & Replace(refPieza, "'", "''") & Delimiters.GetString(741581345)
                            lectorDetalle = cmd.ExecuteReader(CommandBehavior.SingleRow)
                            If lectorDetalle.HasRows AndAlso lectorDetalle.Read() Then
                                imagen = descomprimir(CType(lectorDetalle(Tables.GetString(741581550)), Byte()))
                                If imagen Is Nothing Then
                                    imagen = CType(lectorDetalle(0)(DelimiterTable.GetString(741581797)), Byte())
                                End If
                            End If
                            ' Closed before the next item or category query uses the catalogue
                            ' connection.
                            lectorDetalle.Close()
                            unidad = Lexicon.GetString(741581598)
                            textoAux = Lookup.LookupTables.GetString(741581125)
                            puntosMinimo = App.Text.LookupTables.GetString(741581133)
                            puntosMaximo = DelimiterTable.GetString(741581164)
                            ' This name-based reference is the one stored for the item.
                            refLinea = detalle.Name & SymbolTable.GetString(741581315)
                            DataLayer.DL_General.aplicaParametros(catalogo, refPieza, puntos, plus, CDbl(puntosMinimo), CDbl(puntosMaximo), precio, importe, importeNeto, especial, especialAncho, especialAlto, especialFondo, ignoraIncrementoEspecial, medicion, CStr(0), descuento, cantidadTexto, unidad, Tables.GetString(741581084), importeEspecial, incrementoEspecialMoneda, True, True)
                            ' Reset after the call, so the finish loop below builds components,
                            ' positions and variants from scratch for each item.
                            componentes = LookupTables3.GetString(741581135)
                            posiciones = SymbolTable.GetString(741581149)
                            textoVariantes = Lexicon.GetString(741581126)
                            ' Without selected finishes, the components, positions and variants
                            ' keep the values reset just above.
                            If detalle.Finishes.SelectedFinishes IsNot Nothing Then
                                ' Each selected finish adds its value to the component text and
                                ' its key to the positions.
                                For Each entradaAcabado As DictionaryEntry In detalle.Finishes.SelectedFinishes
                                    ' Value is joined with &, so a value that is not a string is
                                    ' converted to text. Each one is followed by the separator.
                                    componentes &= entradaAcabado.Value & SymbolTable.GetString(741581072)
                                    partesAcabado = CStr(entradaAcabado.Key).Split("|"c)
                                    ' Same 1-based to 0-based conversion as for the header; "1|1"
                                    ' gives 0 and 0.
                                    If partesAcabado.Length = 2 Then
                                        posiciones = posiciones & (CDbl(partesAcabado(0)) - 1) & App.Text.LookupTables.GetString(741580909) & (CDbl(partesAcabado(1)) - 1) & DelimiterTable.GetString(741581287)
                                    End If
                                Next
                                ' Trim removes only outer whitespace, so a trailing separator
                                ' stays.
                                componentes = componentes.Trim()
                                ' LastIndexOf + 1 = Length holds when the marker starts at the
                                ' last position. One character is then removed and the rest
                                ' trimmed; a 5-character text ending in it keeps its first 4.
                                If textoVariantes.Trim().Length > 0 AndAlso textoVariantes.Trim().LastIndexOf(LookupTables2.GetString(741581130)) + 1 = textoVariantes.Trim().Length Then
                                    textoVariantes = textoVariantes.Trim().Substring(0, textoVariantes.Trim().Length - 1).Trim()
                                End If
                            End If
                            activa = True
                            filaNueva(LookupTables3.GetString(741581085)) = idLinea
                            filaNueva(LookupTables2.GetString(741581159)) = textoRef
                            filaNueva(DelimiterTable.GetString(741581239)) = catalogo
                            filaNueva(SymbolTable.GetString(741581103)) = g_nombre_catalogo
                            filaNueva(TextTables.GetString(741580835)) = idCatalogo
                            filaNueva(Lexicon.GetString(741581278)) = refPieza
                            filaNueva(Tables.GetString(741581200)) = refCatalogo
                            filaNueva(Delimiters.GetString(741581268)) = descripcion
                            filaNueva(App.Text.LookupTables.GetString(741581174)) = descripcion
                            filaNueva(LookupTables3.GetString(741581525)) = TextTables.GetString(741581123)
                            filaNueva(SymbolTable.GetString(741581161)) = descripcionLarga
                            filaNueva(Lookup.LookupTables.GetString(741581249)) = textoExtra
                            filaNueva(TextTables.GetString(741581181)) = color1
                            filaNueva(LookupTables2.GetString(741581285)) = material1
                            filaNueva(DelimiterTable.GetString(741581175)) = tamano1
                            filaNueva(SymbolTable.GetString(741581273)) = color2
                            filaNueva(Lookup.LookupTables.GetString(741581177)) = material2
                            filaNueva(TextTables.GetString(741581203)) = tamano2
                            filaNueva(LookupTables2.GetString(741581183)) = cantidadTexto
                            filaNueva(DelimiterTable.GetString(741581403)) = _budgetId
                            ' Links the item to its category header through the header's
                            ' siguienteId.
                            filaNueva(App.Text.LookupTables.GetString(741581070)) = ordenTexto
                            filaNueva(LookupTables3.GetString(741581405)) = valorA
                            filaNueva(Tables.GetString(741581424)) = valorB
                            filaNueva(App.Text.LookupTables.GetString(741581379)) = valorC
                            ' The item's own counter value, next after the header's or the
                            ' previous item's.
                            filaNueva(Lexicon.GetString(741581251)) = siguienteId
                            filaNueva(DelimiterTable.GetString(741581087)) = cantidad
                            filaNueva(Delimiters.GetString(741581213)) = especial
                            filaNueva(Lookup.LookupTables.GetString(741581436)) = especialAlto
                            filaNueva(LookupTables3.GetString(741581259)) = especialAncho
                            filaNueva(LookupTables2.GetString(741581062)) = especialFondo
                            filaNueva(Tables.GetString(741581223)) = ignoraIncrementoEspecial
                            filaNueva(SymbolTable.GetString(741581227)) = check6
                            filaNueva(App.Text.LookupTables.GetString(741581341)) = observaciones
                            filaNueva(LookupTables3.GetString(741581169)) = notas
                            filaNueva(Lexicon.GetString(741581105)) = componentes.Trim()
                            filaNueva(DelimiterTable.GetString(741581103)) = precio
                            filaNueva(Delimiters.GetString(741581057)) = descuento
                            filaNueva(App.Text.LookupTables.GetString(741581068)) = importeEspecial
                            filaNueva(TextTables.GetString(741581074)) = incrementoEspecialMoneda
                            filaNueva(Lexicon.GetString(741581112)) = importe
                            filaNueva(DelimiterTable.GetString(741581060)) = importeNeto
                            filaNueva(Delimiters.GetString(741581310)) = puntos
                            filaNueva(Lookup.LookupTables.GetString(741581060)) = plus
                            filaNueva(TextTables.GetString(741581102)) = medicion
                            filaNueva(LookupTables2.GetString(741581076)) = param1
                            filaNueva(DelimiterTable.GetString(741581072)) = param2
                            ' The image from this item's lookup, or from an earlier line if the
                            ' lookup found no row.
                            filaNueva(SymbolTable.GetString(741581073)) = IIf(imagen Is Nothing, DBNull.Value, imagen)
                            filaNueva(Lookup.LookupTables.GetString(741581259)) = unidad
                            filaNueva(TextTables.GetString(741581099)) = textoVariantes.Trim()
                            filaNueva(DelimiterTable.GetString(741581090)) = textoAux
                            filaNueva(SymbolTable.GetString(741581186)) = Delimiters.GetString(741581135)
                            filaNueva(Lexicon.GetString(741581290)) = 0
                            filaNueva(Delimiters.GetString(741581226)) = 0
                            filaNueva(LookupTables3.GetString(741581268)) = 0
                            filaNueva(Tables.GetString(741581219)) = 0
                            filaNueva(App.Text.LookupTables.GetString(741581308)) = 0
                            filaNueva(Lexicon.GetString(741581102)) = refLinea
                            filaNueva(Tables.GetString(741581579)) = 0
                            filaNueva(App.Text.LookupTables.GetString(741581291)) = Lookup.LookupTables.GetString(741581125)
                            filaNueva(DelimiterTable.GetString(741581119)) = posiciones.Trim()
                            ' Still -1, as for sections, until renumbering.
                            filaNueva(Delimiters.GetString(741581252)) = orden
                            filaNueva(Lookup.LookupTables.GetString(741581385)) = activa
                            filaNueva(LookupTables3.GetString(741581434)) = activa
                            filaNueva(LookupTables2.GetString(741581179)) = bloqueada
                            filaNueva(Tables.GetString(741581117)) = refCompo
                            ' Items are added after their header, in Details order.
                            dcLineas.Tables(SymbolTable.GetString(741581195)).Rows.Add(filaNueva)
                            dcLineas.AcceptChanges()
                        Next
                        ' Advanced once per category, after all its items, so Details, Links and
                        ' Attributes stay aligned with Categories.
                        indice += 1
                    Next
                End If

                ' The row lookups and the renumbering run on the lines connection.
                cmd = SharedState.gg_cnLanneRix.CreateCommand()
                idFila = Delimiters.GetString(741581135)
                ' A numeric marked row is concatenated without quotes. Unless Agrupar changes
                ' g_idFilaMarcada, exactly one of the two lookups runs, so idFila is always
                ' overwritten.
                If IsNumeric(CType(Owner, nspaceLannerix.Lannerix.Lannerix).g_idFilaMarcada) Then
                    ' The marked row id is appended without quotes, matching the numeric test
                    ' above.
                    cmd.CommandText = Lexicon.GetString(741581360) & _budgetId & LookupTables3.GetString(741581058) & CType(Owner, nspaceLannerix.Lannerix.Lannerix).g_idFilaMarcada
                    idFila = CStr(cmd.ExecuteScalar())
                End If
                ' Runs after every new row is in the table, and before the non-numeric lookup that
                ' may depend on its result.
                Agrupar(dcLineas.Tables(DelimiterTable.GetString(741581170)))
                If Not IsNumeric(CType(Owner, nspaceLannerix.Lannerix.Lannerix).g_idFilaMarcada) Then
                    ' For a non-numeric marked row, its quotes are doubled and the budget id
                    ' appears twice in the query.
                    cmd.CommandText = Lexicon.GetString(741581360) & _budgetId & Tables.GetString(741581555) & _budgetId & Delimiters.GetString(741581515) & Replace(CType(Owner, nspaceLannerix.Lannerix.Lannerix).g_idFilaMarcada, "'", "''") & Lookup.LookupTables.GetString(741580827)
                    idFila = CStr(cmd.ExecuteScalar())
                End If

                ' ExecuteScalar returns Nothing when the query yields no row, and CStr keeps it
                ' Nothing. That case falls through to numbering after the last line.
                If idFila IsNot Nothing Then
                    cmd = SharedState.gg_cnLanneRix.CreateCommand()
                    ' The marked row's reference is looked up by idFila, with its quotes doubled.
                    cmd.CommandText = Lexicon.GetString(741581516) & _budgetId & LookupTables3.GetString(741581057) & Replace(idFila, "'", "''")
                    refFila = CStr(cmd.ExecuteScalar())
                    ' Cleared only on this path. Numbering after the last line leaves it
                    ' unchanged.
                    SharedState.gg_ldCompo = Nothing
                    ' Starts at the order after the marked row, sized by the number of sections.
                    orden = CType(Owner, nspaceLannerix.Lannerix.Lannerix).recuperarOrdenacionSiguiente(_budgetId, refFila, _currentEntity.Sections.Count)
                    ' A new DataSet replaces the staging one. The loop below works on the rows as
                    ' this query returns them from the database, not on the rows built in memory.
                    dcLineas = New DataSet()
                    adLineas = New OleDbDataAdapter(App.Text.LookupTables.GetString(741581077) & _budgetId & Delimiters.GetString(741581510), SharedState.gg_cnLanneRix)
                    adLineas.Fill(dcLineas, Tables.GetString(741581152))
                    ' Reached through a different name lookup than the fill used, and both must
                    ' give the same name.
                    For Each filaOrden As DataRow In dcLineas.Tables(App.Text.LookupTables.GetString(741581092)).Rows
                        ' The same command is reused with new text per row. Rows get consecutive
                        ' values in the query's order, so a start of 5 with three rows gives 5, 6
                        ' and 7.
                        cmd.CommandText = App.Text.LookupTables.GetString(741581531) & orden & DelimiterTable.GetString(741580883) & _budgetId & LookupTables2.GetString(741581221) & filaOrden(Lookup.LookupTables.GetString(741581159))
                        ' Each update runs at once, one statement per row.
                        cmd.ExecuteNonQuery()
                        orden += 1
                    Next
                Else
                    ' Reached when no marked row was found: lines are numbered after the highest
                    ' stored order.
                    cmd = SharedState.gg_cnLanneRix.CreateCommand()
                    cmd.CommandText = TextTables.GetString(741581330) & _budgetId
                    ' CInt of Nothing is 0, so a query that returns no row also starts numbering
                    ' at 1. A DBNull result throws instead.
                    orden = CInt(cmd.ExecuteScalar())
                    ' A stored maximum of 0 starts at 1. Otherwise numbering continues after it,
                    ' so 12 gives 13, 14, and so on.
                    If orden = 0 Then
                        orden = 1
                    Else
                        orden += 1
                    End If
                    ' Fresh DataSet, as in the other branch.
                    dcLineas = New DataSet()
                    adLineas = New OleDbDataAdapter(Tables.GetString(741581252) & _budgetId & Lexicon.GetString(741581512), SharedState.gg_cnLanneRix)
                    adLineas.Fill(dcLineas, LookupTables3.GetString(741581143))
                    For Each filaOrden As DataRow In dcLineas.Tables(Tables.GetString(741581152)).Rows
                        ' One update per returned row, in query order, starting at the value set
                        ' above.
                        cmd.CommandText = Tables.GetString(741581455) & orden & TextTables.GetString(741581235) & _budgetId & Lookup.LookupTables.GetString(741581213) & filaOrden(DelimiterTable.GetString(741581154))
                        cmd.ExecuteNonQuery()
                        orden += 1
                    Next
                End If

                ' idPresupuesto is set only inside the loops. With no sections and no categories
                ' it stays 0 rather than _budgetId.
                SharedState.gg_dsLineasDetalle = New DataSet()
                ' Reloaded after renumbering so the shared detail set holds the final order.
                SharedState.gg_adLineasDetalle = New OleDbDataAdapter(TextTables.GetString(741581210) & idPresupuesto & SymbolTable.GetString(741581358), SharedState.gg_cnLanneRix)
                ' Fills the shared detail set under one table name, queried by idPresupuesto.
                SharedState.gg_adLineasDetalle.Fill(SharedState.gg_dsLineasDetalle, Delimiters.GetString(741581182))
                ' Lines are refreshed before the totals, which are recalculated last.
                CType(Owner, nspaceLannerix.Lannerix.Lannerix).LoadBudget(_budgetId, True, g_control, False, True)
                CType(Owner, nspaceLannerix.Lannerix.Lannerix).LoadBudgetTotals(False)
            Catch ex As Exception
                ' The exception is only logged. The caller gets no signal and the form stays as it
                ' is.
                DataLayer.DL_General.escribirFicheroLog(App.Text.LookupTables.GetString(741581127) & ex.TargetSite.Name & DelimiterTable.GetString(741581130) & ex.ToString())
            End Try
        End Sub

    End Class
End Namespace
