Imports System.Data.OleDb
Imports System.IO
Imports DataLayer

Namespace nspaceLannerix.Lannerix
    Partial Public Class Lannerix
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Builds the line table for the g_id_presupuesto value from the first table of source,
        ''' then reloads the detail lines. Each source row is turned into dimension strings and
        ''' matched to a catalog database file. It is enriched through DL_General.getDatosDLSSimple
        ''' and appended to the local tablaDeco. After the loop, the rows are copied into
        ''' tablaFinal: base rows first, then each parent with its children, with child dimensions
        ''' folded into the parent. tablaFinal goes to Agrupar and actualizarPosiciones, and
        ''' gg_dsLineasDetalle is refilled. The result is True when everything completes; any
        ''' exception inside the outer Try is logged and gives False.
        ''' </summary>
        Private Function BuildLanneRixTable(ByVal source As DataSet) As Boolean
            Dim resultado As Boolean
            ' Set only when a catalog file name splits into exactly three parts, and never reset
            ' inside the loop. A row whose file search yields no such name keeps the id of the
            ' last row that had one.
            Dim idCatalogo As Integer = 0
            Dim nivel1, nivel2, nivel3 As Integer
            Dim origenDatos, alto, altoCambiado, altoNuevo As String
            Dim partesRuta As String()
            Dim insertado As Integer
            Dim descripcionExtra, nombreCatalogo As String
            ' Cache of catalog versions keyed by the trimmed, upper-cased nombreCatalogo. The
            ' first row that opens a given catalog runs the version queries and stores the result
            ' here. Later rows for the same catalog skip those queries, are treated as
            ' catalogoValido = True, and read the stored version when their new row is filled.
            Dim versionesCatalogo As Hashtable
            ' Reset at the start of every row and rebuilt from the matching catalog file name. The
            ' comparison made before opening a catalog connection uses this value to decide
            ' whether a catalog file was found for the row at all.
            Dim archivoCatalogo As String = Global.AppGlobals.LookupTables2.GetText(741581151)
            Dim existeColDescripcionExtra, existeColAdicional As Boolean
            Dim valorAdicional, textoMedicion, grupo, descripcion As String
            Dim rutaOrigen As String = String.Empty
            Dim codigoAux As String
            Dim esDecodata, esEspecial, cambiaAlto As Boolean
            Dim cambiaLargo As Boolean
            Dim cambiaFondo As Boolean
            Dim fondoCambiado, fondoNuevo, fondo, funcionAux, funcionCalculo As String
            Dim numeroFila As Integer = 0
            nombreCatalogo = String.Empty
            Dim modoEspecial As Integer
            Dim ignoraIncrementoEspecial As Boolean
            Dim cantidad, incremento, precio, medicionAux1, medicionAux2 As Double
            Dim insertarFila As Boolean
            Dim largo, largoCambiado, largoNuevo, codigoPrecio, nombreCatalogoDls As String
            ' Result of the DLS lookup for the current row. It is assigned in both catalog paths
            ' before any of its getters are read while the new row is filled.
            Dim datosDls As DatosDLS
            Dim resumenCorto As String
            Dim marcado As Boolean
            Dim ordenDls, estadoLinea, altoOriginal, fondoOriginal, largoOriginal, formulaMedicion, parametros As String
            Dim imagen As Byte()
            Dim plus, valorReferencia, textoPosiciones As String
            Dim medicion, puntosMaximo, puntosMinimo, medicionActual, puntos As Double
            Dim referencia As String = String.Empty
            Dim codigoArticulo As String = String.Empty
            Dim resumen As String = String.Empty
            Dim notaMedidas As String = String.Empty
            Dim resumenOriginal As String
            Dim observaciones As String = String.Empty
            descripcionExtra = String.Empty
            descripcion = String.Empty
            resumenCorto = String.Empty
            alto = ResourceStrings.Delimiters.GetText(741581167)
            fondo = Global.AppGlobals.LookupTables2.GetText(741581166)
            largo = Global.AppGlobals.LookupTables.GetText(741581133)
            altoOriginal = ResourceStrings.DelimiterTable.GetText(741581164)
            fondoOriginal = Global.AppGlobals.LookupTables3.GetText(741581146)
            largoOriginal = Global.AppGlobals.SymbolTable.GetText(741581141)
            insertado = 0
            modoEspecial = 0
            nivel1 = 0
            nivel2 = 0
            nivel3 = 0
            grupo = String.Empty
            Dim simX, simZ, gruposTexto, elementosTexto As String
            Dim tablaDeco As DataTable
            ' aplicarAlto, aplicarLargo and aplicarFondo are armed only on tipoFila 1 rows with a
            ' nonzero modoEspecial. Unlike most per-row state, they are not reset at the top of
            ' the loop. They stay set until a note-building branch writes the changed value into
            ' notaMedidas and clears them, so a change armed on one row can be reported on a later
            ' row.
            Dim catalogoValido, aplicarAlto, aplicarFondo, aplicarLargo, esManual As Boolean
            Dim tipoFila As Integer = 0
            esEspecial = False
            cambiaLargo = False
            cambiaAlto = False
            cambiaFondo = False
            gruposTexto = String.Empty
            elementosTexto = String.Empty
            simX = ResourceStrings.Delimiters.GetText(741581167)
            simZ = Global.AppGlobals.LookupTables2.GetText(741581166)
            medicion = 0
            precio = 0
            puntos = 0
            plus = Global.AppGlobals.LookupTables2.GetText(741581151)
            puntosMinimo = 0
            puntosMaximo = 0
            codigoPrecio = Global.AppGlobals.Tables.GetText(741581156)
            formulaMedicion = String.Empty
            cantidad = 0
            incremento = 0
            codigoAux = Global.AppGlobals.TextTables.GetText(741581166)
            imagen = Nothing
            Dim unidad As String = Global.AppGlobals.TextTables.GetText(741581166)
            origenDatos = ResourceStrings.Delimiters.GetText(741581135)
            parametros = Global.AppGlobals.LookupTables.GetText(741581147)
            medicionActual = 0
            medicionAux1 = 0
            medicionAux2 = 0
            ordenDls = Global.AppGlobals.LookupTables3.GetText(741581146)
            valorReferencia = Global.AppGlobals.SymbolTable.GetText(741581141)
            textoMedicion = Global.AppGlobals.Lexicon.GetText(741581126)
            textoPosiciones = ResourceStrings.LookupTables.GetText(741581125)
            estadoLinea = Global.AppGlobals.Tables.GetText(741581156)
            nombreCatalogoDls = Global.AppGlobals.TextTables.GetText(741581123)
            catalogoValido = True
            existeColDescripcionExtra = False
            ' Working table for this call. One row is appended per source row that reaches
            ' insertion, and the loop reads this table back (the checked-flag search per grupo and
            ' the distinct code collection), so a row only sees rows added before it. It is never
            ' attached to a DataSet; its rows are copied into tablaFinal after the loop.
            tablaDeco = New DataTable(ResourceStrings.LookupTables.GetText(741581155))
            aplicarAlto = False
            aplicarLargo = False
            aplicarFondo = False
            altoCambiado = ResourceStrings.Delimiters.GetText(741581167)
            largoCambiado = Global.AppGlobals.LookupTables2.GetText(741581166)
            fondoCambiado = Global.AppGlobals.LookupTables.GetText(741581133)
            altoNuevo = ResourceStrings.DelimiterTable.GetText(741581164)
            largoNuevo = Global.AppGlobals.LookupTables3.GetText(741581146)
            fondoNuevo = Global.AppGlobals.SymbolTable.GetText(741581141)
            ignoraIncrementoEspecial = True
            funcionAux = Global.AppGlobals.Tables.GetText(741581146)
            funcionCalculo = Global.AppGlobals.TextTables.GetText(741581123)
            esDecodata = False
            esManual = False
            marcado = False
            resumenOriginal = String.Empty
            existeColAdicional = False
            valorAdicional = ResourceStrings.LookupTables.GetText(741581125)

            ' Columns are added in a fixed order, with their types resolved through Type.GetType
            ' from looked-up type names. The order matters beyond naming: after the loop, a parent
            ' row's second column is written by index (filaPadre(1)). These statements run before
            ' the Try, so an exception raised while building this schema propagates to the caller
            ' instead of being logged and returned as False.
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581155), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581152))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581163), Type.GetType(ResourceStrings.Delimiters.GetText(741581177))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581154), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581181), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581180))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581177), Type.GetType(Global.AppGlobals.Tables.GetText(741581068))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581179), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581154))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581154), Type.GetType(ResourceStrings.Delimiters.GetText(741581177))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581156), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581170), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581155))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581168), Type.GetType(Global.AppGlobals.Tables.GetText(741581068))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581168), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581154))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581152), Type.GetType(ResourceStrings.Delimiters.GetText(741581062))))
            ' Columns(name) returns Nothing for a name that is not present. Each of these
            ' AllowDBNull lines therefore relies on the looked-up name matching a column already
            ' added; otherwise the property access throws NullReferenceException outside the Try.
            tablaDeco.Columns(Global.AppGlobals.LookupTables2.GetText(741581178)).AllowDBNull = True
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.Delimiters.GetText(741581067), Type.GetType(Global.AppGlobals.SymbolTable.GetText(741581183))))
            tablaDeco.Columns(Global.AppGlobals.Lexicon.GetText(741581070)).AllowDBNull = True
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581182), Type.GetType(ResourceStrings.Delimiters.GetText(741581062))))
            tablaDeco.Columns(Global.AppGlobals.LookupTables2.GetText(741581177)).AllowDBNull = True
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.Delimiters.GetText(741581070), Type.GetType(Global.AppGlobals.SymbolTable.GetText(741581183))))
            tablaDeco.Columns(Global.AppGlobals.Lexicon.GetText(741581067)).AllowDBNull = True
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581179), Type.GetType(ResourceStrings.Delimiters.GetText(741581062))))
            tablaDeco.Columns(Global.AppGlobals.LookupTables2.GetText(741581174)).AllowDBNull = True
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.Delimiters.GetText(741581063), Type.GetType(Global.AppGlobals.SymbolTable.GetText(741581183))))
            tablaDeco.Columns(Global.AppGlobals.Lexicon.GetText(741581065)).AllowDBNull = True
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581173), Type.GetType(ResourceStrings.Delimiters.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581173), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581173))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581067), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581180))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581061), Type.GetType(Global.AppGlobals.Tables.GetText(741581169))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581059), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581152))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581168), Type.GetType(ResourceStrings.Delimiters.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581068), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581063), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581180))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581057), Type.GetType(Global.AppGlobals.Tables.GetText(741581078))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581082), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581069))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581068), Type.GetType(ResourceStrings.Delimiters.GetText(741581080))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581062), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581061))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581168), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581069))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581085), Type.GetType(Global.AppGlobals.Tables.GetText(741581169))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581080), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581152))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581060), Type.GetType(ResourceStrings.Delimiters.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581057), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581080), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581155))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581075), Type.GetType(Global.AppGlobals.Tables.GetText(741581068))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581074), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581154))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581064), Type.GetType(ResourceStrings.Delimiters.GetText(741581177))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581082), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581087), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581155))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581101), Type.GetType(Global.AppGlobals.Tables.GetText(741581068))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581102), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581154))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581083), Type.GetType(ResourceStrings.Delimiters.GetText(741581177))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581076), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581076), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581155))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581096), Type.GetType(Global.AppGlobals.Tables.GetText(741581068))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581099), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581154))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581073), Type.GetType(ResourceStrings.Delimiters.GetText(741581090))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581074), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581058), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581155))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581097), Type.GetType(Global.AppGlobals.Tables.GetText(741581068))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581094), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581154))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581102), Type.GetType(ResourceStrings.Delimiters.GetText(741581177))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581103), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581099), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581155))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581091), Type.GetType(Global.AppGlobals.Tables.GetText(741581068))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581092), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581154))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581099), Type.GetType(ResourceStrings.Delimiters.GetText(741581177))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581096), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581095), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581155))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581119), Type.GetType(Global.AppGlobals.Tables.GetText(741581068))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581114), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581154))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581181), Type.GetType(ResourceStrings.Delimiters.GetText(741581177))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581091), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581090), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581069))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.DelimiterTable.GetText(741581110), Type.GetType(Global.AppGlobals.Tables.GetText(741581078))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.TextTables.GetText(741581113), Type.GetType(Global.AppGlobals.LookupTables3.GetText(741581069))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.SymbolTable.GetText(741581093), Type.GetType(ResourceStrings.Delimiters.GetText(741581177))))
            tablaDeco.Columns.Add(New DataColumn(Global.AppGlobals.LookupTables2.GetText(741581119), Type.GetType(Global.AppGlobals.Lexicon.GetText(741581170))))
            tablaDeco.Columns.Add(New DataColumn(ResourceStrings.LookupTables.GetText(741581118), Type.GetType(Global.AppGlobals.LookupTables.GetText(741581155))))

            Dim clavePrimaria As DataColumn()
            Dim filasPresupuesto As DataRow()
            Dim contador As Integer
            Dim tablaFinal As DataTable
            Dim altoTexto, largoTexto, fondoTexto, codigoCatalogo, prefijoCatalogo As String
            Dim carpetaCatalogos As DirectoryInfo
            Dim partesArchivo As String()
            Dim archivos As FileInfo()
            Dim idArticulo As Integer
            Dim ultimaParte, penultimaParte As String
            Dim pares As String()
            Dim parametrosLimpios As String
            Dim claveValor As String()
            Dim filasGrupo As DataRow()
            Dim grupoMarcado As Boolean
            ' Typed as Object because ExecuteScalar returns Object. Each one is checked against
            ' DBNull.Value and Nothing before it is cached, so a missing or null version is stored
            ' as a looked-up text instead.
            Dim versionCatalogo, numeroRegistros, versionVacia, versionExistente As Object
            Dim tieneOpcion As Boolean
            Dim listaCodigos, codigosFuncion As String
            Dim filasDelGrupo As DataRow()
            ' Starts as the number of source rows in the group and is raised to the catalog's
            ' maximum when that is larger. It sizes grupos and elementos.
            Dim numeroPosiciones As Integer
            Dim maxPosiciones As Object
            Dim codigoGrupo, posicion As String
            Dim grupos, elementos As String()
            Dim valorOpcion As Object
            Dim primero As Boolean
            ' Distinct non-blank code values from earlier tablaDeco rows of the same group.
            ' ArrayList.IndexOf compares with Equals, so two identical strings are kept once.
            Dim valoresDistintos As ArrayList
            Dim filtro As String
            Dim valor As Object
            Dim adaptador As OleDbDataAdapter
            Dim numeroElementos As Integer
            Dim dsElementos As DataSet
            Dim idGrupo As Integer
            Dim textoGrupo, textoElementos As String
            Dim valorColor, prefijo As Object
            Dim resumenAnterior, resumenPrevio As String
            Dim nuevaFila As DataRow
            Dim versionLinea As Object
            Dim maxValor1 As Double
            Dim valorHija2, valorHija1, hijaCombinada, valorHija3 As Boolean
            Dim filasHijas As DataRow()
            Dim maxValor3, maxValor2 As Double
            Dim filaExistente, filaPadreExistente As Object

            ' The outer Try covers all row processing and the final reload. Any unhandled
            ' exception, including index and cast errors from malformed rows, is logged and turns
            ' the result into False. Changes already written into source rows are not undone.
            Try
                contador = 0
                versionesCatalogo = New Hashtable()
                ' Columns(name) returns Nothing when a column is absent. These two checks record
                ' once, before the loop, whether the optional columns exist, and the per-row reads
                ' are guarded by the flags so a source without those columns does not throw.
                If source.Tables(0).Columns(Global.AppGlobals.LookupTables3.GetText(741581100)) IsNot Nothing Then
                    existeColDescripcionExtra = True
                End If
                If source.Tables(0).Columns(ResourceStrings.Delimiters.GetText(741581106)) IsNot Nothing Then
                    existeColAdicional = True
                End If
                ' The bar runs from 0 to 100. The row loop fills it up to 90, and the
                ' post-processing adds 5 more before the detail reload.
                ProgressIndicator.Value = 0
                ProgressIndicator.Minimum = 0
                ProgressIndicator.Maximum = 100

                For Each fila As DataRow In source.Tables(0).Rows
                    contador = contador + 1
                    ' Scales progress to 90 by row position. With 10 rows, the third row sets
                    ' CInt(3 * 90 / 10) = 27 and the last row sets 90. Rows.Count cannot be zero
                    ' here, because the loop body only runs when there is a row.
                    ProgressIndicator.Value = CInt(contador * 90 / source.Tables(0).Rows.Count)
                    ' Per-row reset of text and numeric fields, so values read from one row do not
                    ' leak into the next. Not everything is reset: nombreCatalogo, grupo,
                    ' modoEspecial, simX, simZ, formulaMedicion, the aplicar flags, and the Nuevo
                    ' and Cambiado values of alto, largo and fondo keep their last assignment when
                    ' the current row does not supply one.
                    archivoCatalogo = Global.AppGlobals.LookupTables3.GetText(741581135)
                    referencia = Global.AppGlobals.SymbolTable.GetText(741581149)
                    codigoArticulo = Global.AppGlobals.Lexicon.GetText(741581126)
                    resumen = ResourceStrings.LookupTables.GetText(741581125)
                    resumenOriginal = Global.AppGlobals.Tables.GetText(741581146)
                    descripcionExtra = Global.AppGlobals.TextTables.GetText(741581123)
                    descripcion = ResourceStrings.Delimiters.GetText(741581135)
                    resumenCorto = Global.AppGlobals.LookupTables2.GetText(741581151)
                    alto = Global.AppGlobals.LookupTables.GetText(741581133)
                    fondo = ResourceStrings.DelimiterTable.GetText(741581164)
                    largo = Global.AppGlobals.LookupTables3.GetText(741581146)
                    altoOriginal = Global.AppGlobals.SymbolTable.GetText(741581141)
                    fondoOriginal = Global.AppGlobals.Lexicon.GetText(741581137)
                    largoOriginal = ResourceStrings.LookupTables.GetText(741581142)
                    medicion = 0
                    precio = 0
                    puntos = 0
                    plus = ResourceStrings.LookupTables.GetText(741581125)
                    puntosMinimo = 0
                    puntosMaximo = 0
                    codigoPrecio = Global.AppGlobals.LookupTables3.GetText(741581146)
                    cantidad = 0
                    incremento = 0
                    codigoAux = Global.AppGlobals.LookupTables3.GetText(741581146)
                    cambiaLargo = False
                    cambiaAlto = False
                    cambiaFondo = False
                    esEspecial = False
                    parametros = Global.AppGlobals.LookupTables3.GetText(741581135)
                    ordenDls = ResourceStrings.LookupTables.GetText(741581142)
                    valorReferencia = Global.AppGlobals.Tables.GetText(741581156)
                    textoMedicion = Global.AppGlobals.TextTables.GetText(741581123)
                    textoPosiciones = ResourceStrings.Delimiters.GetText(741581135)
                    estadoLinea = Global.AppGlobals.LookupTables2.GetText(741581166)
                    nombreCatalogoDls = Global.AppGlobals.LookupTables.GetText(741581147)
                    catalogoValido = True
                    funcionAux = Global.AppGlobals.LookupTables.GetText(741581147)
                    funcionCalculo = ResourceStrings.DelimiterTable.GetText(741581131)
                    esDecodata = False
                    esManual = False
                    marcado = False
                    valorAdicional = Global.AppGlobals.LookupTables2.GetText(741581151)

                    ' Derives nombreCatalogo from a path column. One trailing character is removed
                    ' when the looked-up text occurs last at the final position. The path is then
                    ' split on backslashes and the last two segments are joined with a looked-up
                    ' separator, so a value ending in \Dir1\Dir2 gives Dir1 + separator + Dir2. A
                    ' path without a backslash leaves one segment, so partesRuta(Length - 2)
                    ' raises IndexOutOfRangeException and the outer Catch returns False.
                    If fila(Global.AppGlobals.Tables.GetText(741581249)) IsNot DBNull.Value Then
                        rutaOrigen = fila(Global.AppGlobals.SymbolTable.GetText(741581106)).ToString()
                        If rutaOrigen.LastIndexOf(Global.AppGlobals.LookupTables.GetText(741581111)) = rutaOrigen.Length - 1 Then
                            rutaOrigen = rutaOrigen.Substring(0, rutaOrigen.Length - 1)
                        End If
                        partesRuta = rutaOrigen.Split("\"c)
                        penultimaParte = partesRuta(partesRuta.Length - 2)
                        ultimaParte = partesRuta(partesRuta.Length - 1)
                        nombreCatalogo = penultimaParte & Global.AppGlobals.TextTables.GetText(741581257) & ultimaParte
                    End If
                    If fila(Global.AppGlobals.LookupTables2.GetText(741581104)) IsNot DBNull.Value Then
                        referencia = fila(Global.AppGlobals.Tables.GetText(741581182)).ToString()
                        codigoArticulo = fila(Global.AppGlobals.SymbolTable.GetText(741581138)).ToString()
                    End If
                    If fila(Global.AppGlobals.LookupTables.GetText(741581104)) IsNot DBNull.Value Then
                        ' resumen and resumenOriginal are read with a looked-up substring
                        ' replaced. One character is removed from the start or end when the text
                        ' begins or ends with the looked-up marker, and the rest is trimmed.
                        ' resumenOriginal is only cut this way when resumen also carried the
                        ' marker, so the two can differ when only resumenOriginal has it.
                        resumen = Replace(fila(Global.AppGlobals.Tables.GetText(741581102)).ToString(), ResourceStrings.DelimiterTable.GetText(741581145), Global.AppGlobals.Tables.GetText(741581276))
                        resumenOriginal = Replace(fila(Global.AppGlobals.TextTables.GetText(741581183)).ToString(), Global.AppGlobals.LookupTables3.GetText(741581112), Global.AppGlobals.TextTables.GetText(741581250))
                        If resumen.StartsWith(ResourceStrings.Delimiters.GetText(741581253)) Then
                            resumen = resumen.Substring(1, resumen.Length - 1).Trim()
                            If resumenOriginal.StartsWith(ResourceStrings.Delimiters.GetText(741581253)) Then resumenOriginal = resumenOriginal.Substring(1, resumenOriginal.Length - 1).Trim()
                        End If
                        If resumen.EndsWith(Global.AppGlobals.Lexicon.GetText(741581263)) Then
                            resumen = resumen.Substring(0, resumen.Length - 1).Trim()
                            If resumenOriginal.EndsWith(Global.AppGlobals.Lexicon.GetText(741581263)) Then resumenOriginal = resumenOriginal.Substring(0, resumenOriginal.Length - 1).Trim()
                        End If
                    End If
                    ' tipoFila is 0 when the column holds 1, and 1 for any other value. The two
                    ' kinds take different paths below: 0 rows resolve their position groups from
                    ' the catalog, while 1 rows use the row's own group text, may arm the aplicar
                    ' flags and can receive a colour suffix.
                    If fila(Global.AppGlobals.LookupTables.GetText(741581260)) = 1 Then
                        tipoFila = 0
                    Else
                        tipoFila = 1
                    End If
                    If fila(Global.AppGlobals.LookupTables3.GetText(741581113)) IsNot DBNull.Value Then
                        grupo = CStr(fila(Global.AppGlobals.LookupTables2.GetText(741581068)))
                    End If
                    If existeColAdicional AndAlso fila(ResourceStrings.Delimiters.GetText(741581106)) IsNot DBNull.Value Then
                        valorAdicional = CStr(fila(ResourceStrings.LookupTables.GetText(741581105)))
                    End If
                    If existeColDescripcionExtra AndAlso fila(Global.AppGlobals.Lexicon.GetText(741581113)) IsNot DBNull.Value Then
                        descripcionExtra = CStr(fila(ResourceStrings.DelimiterTable.GetText(741581276)))
                    End If
                    descripcion = Global.AppGlobals.LookupTables3.GetText(741581135)
                    resumenCorto = Global.AppGlobals.SymbolTable.GetText(741581149)
                    ' parametros is only replaced when the column is non-null and its text differs
                    ' from a looked-up value. Otherwise the reset value from the top of the loop
                    ' stays.
                    If fila(Global.AppGlobals.LookupTables.GetText(741581258)) IsNot DBNull.Value AndAlso fila(Global.AppGlobals.TextTables.GetText(741581279)).ToString() <> Global.AppGlobals.LookupTables3.GetText(741581146) Then
                        parametros = CStr(fila(Global.AppGlobals.LookupTables.GetText(741581258)))
                    End If
                    largoTexto = ResourceStrings.DelimiterTable.GetText(741581131)
                    altoTexto = Global.AppGlobals.LookupTables3.GetText(741581135)
                    fondoTexto = Global.AppGlobals.SymbolTable.GetText(741581149)
                    ' Parses key=value settings out of parametros. After one looked-up text is
                    ' replaced, the string is split on ';' and element 0 is skipped, so for
                    ' head;k1=v1;k2=v2 only k1=v1 and k2=v2 are examined. Each piece containing
                    ' the looked-up marker is split on '=' and its key is upper-cased and matched
                    ' against three looked-up keys. A match stores element 1 in largoTexto,
                    ' altoTexto or fondoTexto, and a repeated key overwrites the earlier value.
                    If parametros.Trim().Length > 0 And parametros.IndexOf(ResourceStrings.LookupTables.GetText(741581260)) <> -1 And parametros <> Global.AppGlobals.LookupTables3.GetText(741581146) Then
                        parametrosLimpios = parametros.Replace(Global.AppGlobals.TextTables.GetText(741581275), Global.AppGlobals.LookupTables3.GetText(741581108))
                        pares = parametrosLimpios.Split(";"c)
                        For i As Integer = 1 To pares.Length - 1
                            If pares(i).Trim().Length > 0 And pares(i).IndexOf(ResourceStrings.DelimiterTable.GetText(741581270)) <> -1 Then
                                claveValor = pares(i).Split("="c)
                                Select Case claveValor(0).ToUpper()
                                    Case ResourceStrings.DelimiterTable.GetText(741581271)
                                        largoTexto = claveValor(1)
                                    Case Global.AppGlobals.SymbolTable.GetText(741581152)
                                        altoTexto = claveValor(1)
                                    Case ResourceStrings.LookupTables.GetText(741581070)
                                        fondoTexto = claveValor(1)
                                End Select
                            End If
                        Next
                    End If
                    ' For tipoFila 0 rows, looks for rows already in tablaDeco with the same
                    ' grupo. If none of them has the looked-up flag column set, three columns of
                    ' the source row are overwritten with the values of three other columns. This
                    ' writes into the caller's DataSet, and it runs before the dimension columns
                    ' are read below, so any column it copies into is read with the copied value.
                    If tipoFila = 0 Then
                        grupoMarcado = False
                        filasGrupo = tablaDeco.Select(Global.AppGlobals.LookupTables2.GetText(741581248) & grupo)
                        For Each filaGrupo As DataRow In filasGrupo
                            If CBool(filaGrupo(Global.AppGlobals.LookupTables.GetText(741581254))) Then
                                grupoMarcado = True
                                Exit For
                            End If
                        Next
                        If Not grupoMarcado Then
                            fila(Global.AppGlobals.Tables.GetText(741581268)) = fila(Global.AppGlobals.TextTables.GetText(741581273))
                            fila(Global.AppGlobals.SymbolTable.GetText(741581252)) = fila(Global.AppGlobals.Lexicon.GetText(741581254))
                            fila(Global.AppGlobals.LookupTables.GetText(741581255)) = fila(ResourceStrings.DelimiterTable.GetText(741581268))
                        End If
                    End If
                    ' altoNuevo, largoNuevo and fondoNuevo hold the new dimension used in notes.
                    ' When the matching key was found in parametros, the value is that text passed
                    ' through DL_General.cambioSeparadorDec. Otherwise it is the column value
                    ' rounded by DL_General.redondeo with -1 and then passed through
                    ' cambioSeparadorDec. Each is only assigned when its guard column is non-null;
                    ' otherwise the previous row's value remains.
                    If fila(Global.AppGlobals.TextTables.GetText(741581273)) IsNot DBNull.Value Then
                        If altoTexto.Trim().Length > 0 Then
                            altoNuevo = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(altoTexto)), -1))
                            altoNuevo = CStr(DL_General.cambioSeparadorDec(altoTexto))
                        Else
                            altoNuevo = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(fila(Global.AppGlobals.LookupTables3.GetText(741581104))))), -1))
                            altoNuevo = CStr(DL_General.cambioSeparadorDec(altoNuevo))
                        End If
                    End If
                    If fila(Global.AppGlobals.Lexicon.GetText(741581254)) IsNot DBNull.Value Then
                        If largoTexto.Trim().Length > 0 Then
                            largoNuevo = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(largoTexto)), -1))
                            largoNuevo = CStr(DL_General.cambioSeparadorDec(largoTexto))
                        Else
                            largoNuevo = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(fila(Global.AppGlobals.LookupTables2.GetText(741581277))))), -1))
                            largoNuevo = CStr(DL_General.cambioSeparadorDec(largoNuevo))
                        End If
                    End If
                    If fila(ResourceStrings.DelimiterTable.GetText(741581268)) IsNot DBNull.Value Then
                        If fondoTexto.Trim().Length > 0 Then
                            fondoNuevo = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(fondoTexto)), -1))
                            fondoNuevo = CStr(DL_General.cambioSeparadorDec(fondoTexto))
                        Else
                            fondoNuevo = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(fila(Global.AppGlobals.Tables.GetText(741581266))))), -1))
                            fondoNuevo = CStr(DL_General.cambioSeparadorDec(fondoNuevo))
                        End If
                    End If
                    ' Current values (alto, largo, fondo) and original values (altoOriginal,
                    ' largoOriginal, fondoOriginal) all go through the same conversion: separator
                    ' change, then redondeo with -1, then CStr. They are compared below as
                    ' strings, so two values only count as equal when this conversion yields
                    ' identical text.
                    If fila(ResourceStrings.Delimiters.GetText(741581272)) IsNot DBNull.Value Then
                        alto = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(fila(ResourceStrings.LookupTables.GetText(741581255))))), -1))
                    End If
                    If fila(ResourceStrings.LookupTables.GetText(741581253)) IsNot DBNull.Value Then
                        largo = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(fila(Global.AppGlobals.LookupTables3.GetText(741581262))))), -1))
                    End If
                    If fila(Global.AppGlobals.LookupTables3.GetText(741581263)) IsNot DBNull.Value Then
                        fondo = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(fila(Global.AppGlobals.LookupTables2.GetText(741581275))))), -1))
                    End If
                    If fila(Global.AppGlobals.LookupTables2.GetText(741581272)) IsNot DBNull.Value Then
                        altoOriginal = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(fila(Global.AppGlobals.Tables.GetText(741581268))))), -1))
                    End If
                    If fila(Global.AppGlobals.Tables.GetText(741581264)) IsNot DBNull.Value Then
                        largoOriginal = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(fila(Global.AppGlobals.SymbolTable.GetText(741581252))))), -1))
                    End If
                    If fila(Global.AppGlobals.SymbolTable.GetText(741581249)) IsNot DBNull.Value Then
                        fondoOriginal = CStr(DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(fila(Global.AppGlobals.LookupTables.GetText(741581255))))), -1))
                    End If
                    ' Read as an integer and not reset per row, so a row with a null value reuses
                    ' the last row's mode.
                    If fila(Global.AppGlobals.LookupTables.GetText(741581248)) IsNot DBNull.Value Then
                        modoEspecial = CInt(fila(Global.AppGlobals.TextTables.GetText(741581266)))
                    End If
                    ' Each dimension whose current text differs from its original marks the row as
                    ' special and sets its cambia flag. On tipoFila 1 rows with a nonzero
                    ' modoEspecial, it also arms the matching aplicar flag and records the new
                    ' value. Example: largo "120" against largoOriginal "100" on a tipoFila 1 row
                    ' with modoEspecial 2 sets esEspecial, cambiaLargo and aplicarLargo, and
                    ' copies largoNuevo into largoCambiado. The same difference with modoEspecial
                    ' 0 sets only esEspecial and cambiaLargo.
                    If largo <> largoOriginal Then
                        esEspecial = True
                        cambiaLargo = True
                        If tipoFila = 1 And modoEspecial <> 0 Then
                            aplicarLargo = True
                            largoCambiado = largoNuevo
                        End If
                    End If
                    If alto <> altoOriginal Then
                        esEspecial = True
                        cambiaAlto = True
                        If tipoFila = 1 And modoEspecial <> 0 Then
                            aplicarAlto = True
                            altoCambiado = altoNuevo
                        End If
                    End If
                    If fondo <> fondoOriginal Then
                        esEspecial = True
                        cambiaFondo = True
                        If tipoFila = 1 And modoEspecial <> 0 Then
                            aplicarFondo = True
                            fondoCambiado = fondoNuevo
                        End If
                    End If
                    ' insertarFila and insertado are set unconditionally, so every row that
                    ' reaches the insertion block below is appended to tablaDeco.
                    insertarFila = False
                    ' tipoFila 0 rows always take referencia and codigoArticulo from the columns,
                    ' even when the guarded read above found its column null. DBNull.ToString()
                    ' gives an empty string, so this does not throw.
                    If tipoFila = 0 Then
                        referencia = fila(Global.AppGlobals.Tables.GetText(741581182)).ToString()
                        codigoArticulo = fila(Global.AppGlobals.SymbolTable.GetText(741581138)).ToString()
                    End If
                    insertado = 1
                    insertarFila = True
                    ' The row's own gruposTexto is what tipoFila 1 rows pass to the DLS lookup.
                    ' tipoFila 0 rows rebuild it from the catalog positions further down.
                    If fila(Global.AppGlobals.Lexicon.GetText(741581105)) IsNot DBNull.Value Then
                        gruposTexto = CStr(fila(ResourceStrings.DelimiterTable.GetText(741581264)))
                    Else
                        gruposTexto = ResourceStrings.Delimiters.GetText(741581135)
                    End If
                    elementosTexto = Global.AppGlobals.LookupTables2.GetText(741581151)
                    If fila(Global.AppGlobals.Tables.GetText(741581295)) IsNot DBNull.Value Then
                        simX = CStr(fila(Global.AppGlobals.SymbolTable.GetText(741581276)))
                    End If
                    If fila(Global.AppGlobals.LookupTables.GetText(741581277)) IsNot DBNull.Value Then
                        simZ = CStr(fila(Global.AppGlobals.TextTables.GetText(741581097)))
                    End If
                    If fila(Global.AppGlobals.Lexicon.GetText(741581277)) IsNot DBNull.Value Then
                        formulaMedicion = CStr(fila(ResourceStrings.DelimiterTable.GetText(741581294)))
                    End If
                    If fila(ResourceStrings.Delimiters.GetText(741581294)) IsNot DBNull.Value Then
                        textoMedicion = CStr(fila(ResourceStrings.LookupTables.GetText(741581278)))
                    End If
                    ' The marked flag column is optional. Contains is checked first, so a source
                    ' without that column yields marcado = False instead of throwing.
                    If source.Tables(0).Columns.Contains(Global.AppGlobals.TextTables.GetText(741581265)) Then
                        If fila(Global.AppGlobals.LookupTables2.GetText(741581268)) IsNot DBNull.Value Then
                            marcado = CBool(fila(Global.AppGlobals.Tables.GetText(741581291)))
                        End If
                    Else
                        marcado = False
                    End If

                    ' Finds the catalog database for the row among files in
                    ' gg_rutaCatalogosLanneRix that match the lower-cased nombreCatalogo plus a
                    ' looked-up pattern. Each name is split on '_' and only names with exactly
                    ' three parts are used; a later match overwrites an earlier one. For a name
                    ' p_c_rest: prefijoCatalogo is p, codigoCatalogo is c, idCatalogo comes from
                    ' DL_General.getIdCatalogo(c), and archivoCatalogo is rebuilt from the three
                    ' parts with looked-up separators.
                    carpetaCatalogos = New DirectoryInfo(Global.AppGlobals.SharedState.gg_rutaCatalogosLanneRix)
                    archivos = carpetaCatalogos.GetFiles(nombreCatalogo.Trim().ToLower() & Global.AppGlobals.LookupTables.GetText(741581275))
                    prefijoCatalogo = String.Empty
                    codigoCatalogo = String.Empty
                    For Each archivo As FileInfo In archivos
                        partesArchivo = archivo.Name.Split("_"c)
                        If partesArchivo.Length = 3 Then
                            archivoCatalogo = partesArchivo(0).Trim() & Global.AppGlobals.LookupTables3.GetText(741581261) & partesArchivo(1).Trim() & ResourceStrings.Delimiters.GetText(741581292) & partesArchivo(2).Trim()
                            idCatalogo = DL_General.getIdCatalogo(partesArchivo(1).Trim())
                            prefijoCatalogo = partesArchivo(0).Trim()
                            codigoCatalogo = partesArchivo(1).Trim()
                        End If
                    Next

                    ' Only rows for which a catalog file was found are processed further. Other
                    ' rows add nothing to tablaDeco but still reach the connection close at the
                    ' end of the iteration.
                    If archivoCatalogo <> Global.AppGlobals.SymbolTable.GetText(741581149) Then
                        ' gg_cnCatalogo is shared global state and is replaced by a new connection
                        ' for every row. It is closed at the end of each iteration, and after the
                        ' loop or on an exception it is also disposed when still open.
                        Global.AppGlobals.SharedState.gg_cnCatalogo = DL_General.Conexion(archivoCatalogo, False)
                        ' The first sight of a catalog decides its version and validity. If the
                        ' looked-up table check fails or the count query returns 0, the version
                        ' comes from one query, nombreCatalogoDls is set to a looked-up value and
                        ' catalogoValido becomes False. Otherwise a different version query runs
                        ' and catalogoValido is True. DBNull and Nothing results are replaced with
                        ' looked-up texts, so the cache never holds a null. Later rows for the
                        ' same catalog skip all this and are treated as valid.
                        If Not versionesCatalogo.ContainsKey(nombreCatalogo.Trim().ToUpper()) Then
                            If Not DL_UtilBBDD.comprobarTablasBBDD(Global.AppGlobals.SharedState.gg_cnCatalogo, Global.AppGlobals.LookupTables.GetText(741581270)) Then
                                nombreCatalogoDls = Global.AppGlobals.Tables.GetText(741581146)
                                Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnCatalogo.CreateCommand()
                                Global.AppGlobals.SharedState.CurrentCommand.CommandText = Global.AppGlobals.TextTables.GetText(741581295)
                                versionCatalogo = Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar()
                                If versionCatalogo Is DBNull.Value Then
                                    versionCatalogo = ResourceStrings.LookupTables.GetText(741581125)
                                ElseIf versionCatalogo Is Nothing Then
                                    versionCatalogo = Global.AppGlobals.Lexicon.GetText(741581126)
                                End If
                                versionesCatalogo.Add(nombreCatalogo.Trim().ToUpper(), versionCatalogo)
                                catalogoValido = False
                            Else
                                Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnCatalogo.CreateCommand()
                                Global.AppGlobals.SharedState.CurrentCommand.CommandText = Global.AppGlobals.TextTables.GetText(741581292)
                                numeroRegistros = Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar()
                                If numeroRegistros = 0 Then
                                    nombreCatalogoDls = Global.AppGlobals.Tables.GetText(741581146)
                                    Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnCatalogo.CreateCommand()
                                    Global.AppGlobals.SharedState.CurrentCommand.CommandText = Global.AppGlobals.TextTables.GetText(741581295)
                                    versionVacia = Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar()
                                    If versionVacia Is DBNull.Value Then
                                        versionVacia = ResourceStrings.LookupTables.GetText(741581125)
                                    ElseIf versionVacia Is Nothing Then
                                        versionVacia = Global.AppGlobals.Lexicon.GetText(741581126)
                                    End If
                                    versionesCatalogo.Add(nombreCatalogo.Trim().ToUpper(), versionVacia)
                                    catalogoValido = False
                                Else
                                    nombreCatalogoDls = ResourceStrings.Delimiters.GetText(741581135)
                                    Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnCatalogo.CreateCommand()
                                    Global.AppGlobals.SharedState.CurrentCommand.CommandText = Global.AppGlobals.LookupTables2.GetText(741581267)
                                    versionExistente = Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar()
                                    If versionExistente Is DBNull.Value Then
                                        versionExistente = Global.AppGlobals.TextTables.GetText(741581123)
                                    ElseIf versionExistente Is Nothing Then
                                        versionExistente = Global.AppGlobals.Tables.GetText(741581146)
                                    End If
                                    versionesCatalogo.Add(nombreCatalogo.Trim().ToUpper(), versionExistente)
                                    catalogoValido = True
                                End If
                            End If
                        Else
                            catalogoValido = True
                        End If

                        ' tipoFila 0 rows build their group data from the catalog in this order:
                        ' an option flag, the function codes already used in the group, the
                        ' article's position slots and their element lists. Only then do they call
                        ' DL_General.getDatosDLSSimple for the row's data.
                        If tipoFila = 0 Then
                            medicionActual = 0
                            medicionAux1 = 0
                            medicionAux2 = 0
                            codigosFuncion = Global.AppGlobals.LookupTables3.GetText(741581135)
                            listaCodigos = Global.AppGlobals.SymbolTable.GetText(741581149)
                            tieneOpcion = False
                            codigoGrupo = Global.AppGlobals.SymbolTable.GetText(741581149)
                            grupos = Nothing
                            elementos = Nothing
                            posicion = Global.AppGlobals.LookupTables.GetText(741581147)
                            ' Reads the option flag only when the looked-up column exists in the
                            ' catalog, opening the connection if it is closed. Any error is
                            ' swallowed, which leaves tieneOpcion False.
                            Try
                                If DL_UtilBBDD.comprobarColumnasBBDD(Global.AppGlobals.SharedState.gg_cnCatalogo, Global.AppGlobals.TextTables.GetText(741581268), Global.AppGlobals.LookupTables3.GetText(741581254)) Then
                                    If Global.AppGlobals.SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then
                                        Global.AppGlobals.SharedState.gg_cnCatalogo.Open()
                                    End If
                                    Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnCatalogo.CreateCommand()
                                    Global.AppGlobals.SharedState.CurrentCommand.CommandText = Global.AppGlobals.TextTables.GetText(741581286)
                                    valorOpcion = Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar()
                                    If valorOpcion IsNot DBNull.Value AndAlso valorOpcion IsNot Nothing Then
                                        tieneOpcion = CBool(valorOpcion)
                                    End If
                                End If
                            Catch exOpcion As Exception
                            End Try
                            ' Collects codes from earlier tablaDeco rows with the same grupo and
                            ' g_id_presupuesto. A value is kept when it is non-blank, contains one
                            ' of three looked-up markers and is not already in the list. Because
                            ' only earlier rows are searched, the first row of a group finds none
                            ' and keeps the reset codigosFuncion and listaCodigos. Errors in this
                            ' block are swallowed, so whatever was built before the failure is
                            ' used.
                            Try
                                filtro = ResourceStrings.LookupTables.GetText(741581274) & grupo & Global.AppGlobals.Tables.GetText(741581280) & CStr(g_id_presupuesto)
                                valoresDistintos = New ArrayList()
                                For Each filaFiltrada As DataRow In tablaDeco.Select(filtro)
                                    valor = filaFiltrada(Global.AppGlobals.TextTables.GetText(741581110))
                                    If valor IsNot DBNull.Value AndAlso valor IsNot Nothing AndAlso CStr(valor).Trim().Length > 0 AndAlso (CStr(valor).IndexOf(Global.AppGlobals.TextTables.GetText(741581285)) <> -1 Or (CStr(valor).IndexOf(Global.AppGlobals.Tables.GetText(741581281)) <> -1 Or CStr(valor).IndexOf(ResourceStrings.LookupTables.GetText(741581275)) <> -1)) AndAlso valoresDistintos.IndexOf(valor) = -1 Then
                                        valoresDistintos.Add(valor)
                                    End If
                                Next
                                ' Chooses codigosFuncion from the distinct codes. A code that
                                ' contains one looked-up marker together with either of two others
                                ' is taken alone and ends the search. Otherwise, codes with
                                ' certain markers are appended with looked-up separators, each
                                ' only while codigosFuncion lacks the marker being tested. The
                                ' loop stops once codigosFuncion holds the marker pair checked at
                                ' its end, so the order in which rows were added to tablaDeco
                                ' decides which codes are picked.
                                For Each codigo As String In valoresDistintos
                                    If codigo.IndexOf(Global.AppGlobals.LookupTables3.GetText(741581251)) <> -1 And (codigo.IndexOf(Global.AppGlobals.Tables.GetText(741581281)) <> -1 Or codigo.IndexOf(Global.AppGlobals.LookupTables.GetText(741581294)) <> -1) Then
                                        codigosFuncion = codigo
                                        Exit For
                                    End If
                                    If codigo.IndexOf(Global.AppGlobals.SymbolTable.GetText(741581266)) <> -1 And codigosFuncion.IndexOf(Global.AppGlobals.TextTables.GetText(741581285)) = -1 Then
                                        If codigosFuncion.Trim().Length = 0 Then
                                            codigosFuncion = codigo
                                        Else
                                            codigosFuncion = codigosFuncion & Global.AppGlobals.Lexicon.GetText(741581263) & codigo
                                        End If
                                    End If
                                    If (codigo.IndexOf(Global.AppGlobals.LookupTables3.GetText(741581257)) <> -1 Or codigo.IndexOf(Global.AppGlobals.Tables.GetText(741581310)) <> -1) And (codigosFuncion.IndexOf(Global.AppGlobals.SymbolTable.GetText(741581267)) = -1 And codigosFuncion.IndexOf(ResourceStrings.Delimiters.GetText(741581285)) = -1) Then
                                        If codigosFuncion.Trim().Length = 0 Then
                                            codigosFuncion = codigo
                                        Else
                                            codigosFuncion = codigosFuncion & ResourceStrings.Delimiters.GetText(741581253) & codigo
                                        End If
                                    End If
                                    If codigosFuncion.IndexOf(Global.AppGlobals.Tables.GetText(741581285)) <> -1 And (codigosFuncion.IndexOf(Global.AppGlobals.LookupTables.GetText(741581286)) <> -1 Or codigosFuncion.IndexOf(Global.AppGlobals.Lexicon.GetText(741581266)) <> -1) Then
                                        Exit For
                                    End If
                                Next
                                ' listaCodigos lists every distinct code, appended to its reset
                                ' value and joined by a looked-up separator. Codes a, b and c give
                                ' the starting text followed by a + sep + b + sep + c.
                                primero = True
                                For Each codigoLista As String In valoresDistintos
                                    If primero Then
                                        listaCodigos &= codigoLista
                                        primero = False
                                    Else
                                        listaCodigos = listaCodigos & Global.AppGlobals.LookupTables3.GetText(741581108) & codigoLista
                                    End If
                                Next
                            Catch exCodigos As Exception
                            End Try
                            ' Selects the group rows of the source table, ordered by a looked-up
                            ' column. The article id is looked up by referencia with single quotes
                            ' doubled, which keeps a quote inside the reference from ending the
                            ' SQL literal. If that query returns no row, CInt(Nothing) gives 0 and
                            ' the following queries run with id 0. The slot count is the larger of
                            ' the group size and the catalog's maximum, so 3 group rows and a
                            ' maximum of 5 give 5.
                            filasDelGrupo = source.Tables(0).Select(Global.AppGlobals.LookupTables.GetText(741581287) & grupo, Global.AppGlobals.Tables.GetText(741581182))
                            numeroPosiciones = filasDelGrupo.Length
                            Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnCatalogo.CreateCommand()
                            Global.AppGlobals.SharedState.CurrentCommand.CommandText = Global.AppGlobals.LookupTables.GetText(741581284) & referencia.Replace("'", "''") & ResourceStrings.DelimiterTable.GetText(741581284)
                            idArticulo = CInt(Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar())
                            Global.AppGlobals.SharedState.CurrentCommand.CommandText = Global.AppGlobals.LookupTables3.GetText(741581276) & CStr(idArticulo)
                            maxPosiciones = Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar()
                            If numeroPosiciones < maxPosiciones Then
                                numeroPosiciones = CInt(maxPosiciones)
                            End If
                            ' ReDim with upper bound n gives n + 1 slots, numbered 0 to n, so 5
                            ' positions give indexes 0 to 5. With no positions, the arrays stay
                            ' Nothing and the row is skipped below.
                            If numeroPosiciones > 0 Then
                                ReDim grupos(numeroPosiciones)
                                ReDim elementos(numeroPosiciones)
                            End If
                            ' Places each group row into a slot. The connection is reopened when
                            ' closed, because the queries reuse CurrentCommand on it. codigoGrupo
                            ' comes from the first row whose group column equals grupo. If the
                            ' queried slot is taken, the index is advanced to the next free one,
                            ' so rows mapping to 2, 2 and 3 land in 2, 3 and 4. A position past
                            ' the last slot raises IndexOutOfRangeException, which the outer Try
                            ' treats as a failure of the whole call.
                            For Each filaPosicion As DataRow In filasDelGrupo
                                If Global.AppGlobals.SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then
                                    Global.AppGlobals.SharedState.gg_cnCatalogo.Open()
                                End If
                                If codigoGrupo.Trim().Length = 0 AndAlso CStr(filaPosicion(Global.AppGlobals.LookupTables2.GetText(741581286))) = grupo Then
                                    codigoGrupo = CStr(filaPosicion(Global.AppGlobals.SymbolTable.GetText(741581265)))
                                End If
                                If filaPosicion(Global.AppGlobals.LookupTables.GetText(741581285)) IsNot DBNull.Value Then
                                    Global.AppGlobals.SharedState.CurrentCommand.CommandText = CStr(Global.AppGlobals.LookupTables.GetText(741581282) & referencia.Replace("'", "''") & Global.AppGlobals.Tables.GetText(741581309) & Global.AppGlobals.Tables.GetText(741581306) & Global.AppGlobals.Tables.GetText(741581307) & filaPosicion(Global.AppGlobals.LookupTables3.GetText(741581062)) & Global.AppGlobals.TextTables.GetText(741581311))
                                    posicion = CStr(Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar())
                                    If posicion IsNot Nothing Then
                                        Do While grupos(CInt(posicion)) IsNot Nothing
                                            posicion = CStr(CDbl(posicion) + 1)
                                        Loop
                                        ' Uses the row's own group and element texts when the
                                        ' checked column is not DBNull, and looked-up defaults
                                        ' otherwise.
                                        If filaPosicion(Global.AppGlobals.LookupTables2.GetText(741581057)) IsNot Nothing And filaPosicion(Global.AppGlobals.SymbolTable.GetText(741581058)) IsNot DBNull.Value Then
                                            grupos(CInt(posicion)) = CStr(filaPosicion(ResourceStrings.LookupTables.GetText(741581079)))
                                            elementos(CInt(posicion)) = CStr(filaPosicion(Global.AppGlobals.Tables.GetText(741581085)))
                                        Else
                                            grupos(CInt(posicion)) = Global.AppGlobals.TextTables.GetText(741581123)
                                            elementos(CInt(posicion)) = Global.AppGlobals.LookupTables3.GetText(741581135)
                                        End If
                                    End If
                                End If
                            Next
                            ' Without slots there is nothing to describe. The connection is closed
                            ' and Continue For moves to the next source row, so no tablaDeco row
                            ' is added and liberaMemoria is not called for this row.
                            If grupos Is Nothing Then
                                If Global.AppGlobals.SharedState.gg_cnCatalogo IsNot Nothing AndAlso Global.AppGlobals.SharedState.gg_cnCatalogo.State = ConnectionState.Open Then
                                    Global.AppGlobals.SharedState.gg_cnCatalogo.Close()
                                End If
                                Continue For
                            End If
                            gruposTexto = ResourceStrings.LookupTables.GetText(741581125)
                            elementosTexto = Global.AppGlobals.Tables.GetText(741581146)
                            ' Fills every slot that is still empty from the catalog, using the
                            ' group id for the article and slot index. The group text is a
                            ' looked-up token repeated once per element, so 3 elements give the
                            ' token three times. The element texts are loaded through an
                            ' OleDbDataAdapter and joined with a looked-up separator. A slot's
                            ' element text is only stored when it is non-blank after Trim, so an
                            ' empty group keeps a Nothing element.
                            For indice As Integer = 0 To grupos.Length - 1
                                If grupos(indice) Is Nothing Then
                                    Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnCatalogo.CreateCommand()
                                    Global.AppGlobals.SharedState.CurrentCommand.CommandText = ResourceStrings.LookupTables.GetText(741581292) & CStr(idArticulo) & ResourceStrings.DelimiterTable.GetText(741581282) & CStr(indice)
                                    idGrupo = CInt(Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar())
                                    Global.AppGlobals.SharedState.CurrentCommand.CommandText = Global.AppGlobals.SymbolTable.GetText(741581293) & CStr(idGrupo)
                                    numeroElementos = CInt(Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar())
                                    textoGrupo = Global.AppGlobals.LookupTables.GetText(741581147)
                                    For j As Integer = 0 To numeroElementos - 1
                                        textoGrupo &= Global.AppGlobals.LookupTables.GetText(741581310)
                                    Next
                                    grupos(indice) = textoGrupo
                                    dsElementos = New DataSet()
                                    adaptador = New OleDbDataAdapter(Global.AppGlobals.Lexicon.GetText(741581293) & CStr(idGrupo) & Global.AppGlobals.LookupTables.GetText(741581311), Global.AppGlobals.SharedState.gg_cnCatalogo)
                                    adaptador.Fill(dsElementos, ResourceStrings.Delimiters.GetText(741581306))
                                    textoElementos = ResourceStrings.DelimiterTable.GetText(741581131)
                                    For Each filaElemento As DataRow In dsElementos.Tables(Global.AppGlobals.SymbolTable.GetText(741581291)).Rows
                                        textoElementos = CStr(textoElementos & filaElemento(Global.AppGlobals.LookupTables2.GetText(741581096)) & Global.AppGlobals.Lexicon.GetText(741581163))
                                    Next
                                    If textoElementos.Trim().Length > 0 Then
                                        elementos(indice) = textoElementos
                                    End If
                                End If
                            Next
                            ' Joins all slots into gruposTexto and elementosTexto. Concatenating a
                            ' Nothing slot adds nothing, and Trim after each step strips
                            ' whitespace at both ends of the running text.
                            For Each textoG As String In grupos
                                gruposTexto = (gruposTexto & Global.AppGlobals.LookupTables2.GetText(741581155) & textoG).Trim()
                            Next
                            For Each textoE As String In elementos
                                elementosTexto = (elementosTexto & Global.AppGlobals.LookupTables3.GetText(741581278) & textoE).Trim()
                            Next
                            funcionCalculo = DL_General.getFuncion(CStr(idArticulo), prefijoCatalogo & ResourceStrings.Delimiters.GetText(741581292) & codigoCatalogo)
                            ' DL_General.getDatosDLSSimple receives the catalog identity, the
                            ' joined element texts, the symmetry values, the current and original
                            ' dimensions, codigoGrupo, the change flags and the collected codes.
                            ' It returns a DatosDLS whose getters supply the function names, point
                            ' values, plus, unit, positions text, special-dimension names and
                            ' summary used below.
                            datosDls = DL_General.getDatosDLSSimple(archivoCatalogo, prefijoCatalogo, codigoCatalogo, codigoArticulo, elementosTexto, simX, simZ, alto, largo, fondo, altoOriginal, largoOriginal, fondoOriginal, codigoGrupo, esEspecial, Global.AppGlobals.Lexicon.GetText(741581284), catalogoValido, codigosFuncion, listaCodigos, cambiaAlto, cambiaLargo, cambiaFondo)
                            ignoraIncrementoEspecial = datosDls.GetIgnoresSpecialIncrement()
                            funcionAux = datosDls.GetAuxFunction()
                            funcionCalculo = datosDls.GetCalculateFunction()
                            esDecodata = datosDls.GetIsDecodata()
                            puntos = datosDls.GetPointValue()
                            plus = datosDls.GetPlus()
                            puntosMinimo = datosDls.GetMinimumPointValue()
                            puntosMaximo = datosDls.GetMaximumPointValue()
                            ' Keeps the DLS unit, unless it equals a looked-up value; in that case
                            ' another looked-up unit is stored.
                            If datosDls.GetUnit() <> Global.AppGlobals.Lexicon.GetText(741581126) Then
                                unidad = datosDls.GetUnit()
                            Else
                                unidad = Global.AppGlobals.LookupTables2.GetText(741581151)
                            End If
                            textoPosiciones = datosDls.GetPositionsText()
                            medicionActual = medicion
                            ' The DLS special names can override the dimension flags. One name
                            ' forces the dimension to count as changed. Another clears cambia and
                            ' aplicar for it, and clears esEspecial only when that was the only
                            ' changed dimension. With only cambiaAlto set, a clearing height name
                            ' makes the row non-special; with cambiaLargo also set, esEspecial
                            ' stays True. These overrides run before the note below is built, so
                            ' they decide which dimensions it mentions.
                            If datosDls.GetSpecialHeightName() = Global.AppGlobals.LookupTables.GetText(741581307) Then
                                cambiaAlto = True
                                esEspecial = True
                            ElseIf datosDls.GetSpecialHeightName() = Global.AppGlobals.TextTables.GetText(741581198) Then
                                If cambiaAlto And Not cambiaLargo And Not cambiaFondo Then
                                    esEspecial = False
                                End If
                                cambiaAlto = False
                                aplicarAlto = False
                            End If
                            If datosDls.GetSpecialLengthName() = ResourceStrings.LookupTables.GetText(741581284) Then
                                esEspecial = True
                                cambiaLargo = True
                            ElseIf datosDls.GetSpecialLengthName() = Global.AppGlobals.LookupTables3.GetText(741581265) Then
                                If Not cambiaAlto And cambiaLargo And Not cambiaFondo Then
                                    esEspecial = False
                                End If
                                cambiaLargo = False
                                aplicarLargo = False
                            End If
                            If datosDls.GetSpecialDepthName() = Global.AppGlobals.LookupTables.GetText(741581307) Then
                                esEspecial = True
                                cambiaFondo = True
                            ElseIf datosDls.GetSpecialDepthName() = Global.AppGlobals.TextTables.GetText(741581198) Then
                                If Not cambiaAlto And Not cambiaLargo And cambiaFondo Then
                                    esEspecial = False
                                End If
                                cambiaFondo = False
                                aplicarFondo = False
                            End If
                            ' A non-blank DLS summary replaces resumen and starts a fresh
                            ' notaMedidas. For special rows whose modoEspecial equals the numeric
                            ' value of a looked-up text, each changed dimension adds a translated
                            ' label and its value times 100, so alto 1.25 is written as 125. The
                            ' value is the one from parametros when given, otherwise the row's
                            ' current value. Writing a dimension clears its aplicar flag.
                            If datosDls.GetSummary().Trim().Length > 0 Then
                                resumen = datosDls.GetSummary()
                                notaMedidas = Global.AppGlobals.LookupTables.GetText(741581147)
                                If esEspecial Then
                                    If modoEspecial = CDbl(ResourceStrings.DelimiterTable.GetText(741581164)) Then
                                        If cambiaAlto Then
                                            If altoTexto.Trim().Length > 0 Then
                                                notaMedidas = notaMedidas & Global.AppGlobals.SymbolTable.GetText(741581072) & DL_General.traducir(Global.AppGlobals.LookupTables.GetText(741581300)) & Global.AppGlobals.Lexicon.GetText(741581163) & CStr(CDbl(altoNuevo) * 100)
                                            Else
                                                notaMedidas = notaMedidas & Global.AppGlobals.Lexicon.GetText(741581163) & DL_General.traducir(ResourceStrings.DelimiterTable.GetText(741581289)) & ResourceStrings.LookupTables.GetText(741581287) & CStr(CDbl(alto) * 100)
                                            End If
                                            aplicarAlto = False
                                        End If
                                        If cambiaLargo Then
                                            If largoTexto.Trim().Length > 0 Then
                                                notaMedidas = notaMedidas & Global.AppGlobals.Lexicon.GetText(741581163) & DL_General.traducir(ResourceStrings.DelimiterTable.GetText(741581303)) & ResourceStrings.LookupTables.GetText(741581287) & CStr(CDbl(largoNuevo) * 100)
                                            Else
                                                notaMedidas = notaMedidas & ResourceStrings.LookupTables.GetText(741581287) & DL_General.traducir(Global.AppGlobals.LookupTables3.GetText(741581293)) & Global.AppGlobals.Tables.GetText(741581186) & CStr(CDbl(largo) * 100)
                                            End If
                                            aplicarLargo = False
                                        End If
                                        If cambiaFondo Then
                                            If fondoTexto.Trim().Length > 0 Then
                                                notaMedidas = notaMedidas & ResourceStrings.LookupTables.GetText(741581287) & DL_General.traducir(Global.AppGlobals.LookupTables3.GetText(741581291)) & Global.AppGlobals.Tables.GetText(741581186) & CStr(CDbl(fondoNuevo) * 100)
                                            Else
                                                notaMedidas = notaMedidas & Global.AppGlobals.Tables.GetText(741581186) & DL_General.traducir(Global.AppGlobals.SymbolTable.GetText(741581306)) & Global.AppGlobals.TextTables.GetText(741581152) & CStr(CDbl(fondo) * 100)
                                            End If
                                            aplicarFondo = False
                                        End If
                                    End If
                                ElseIf (aplicarAlto Or aplicarFondo Or aplicarLargo) AndAlso modoEspecial = CDbl(Global.AppGlobals.LookupTables3.GetText(741581146)) Then
                                    ' Only non-special rows reach this branch, and arming an
                                    ' aplicar flag always makes a row special. Any flag seen here
                                    ' was therefore armed by an earlier tipoFila 1 row. When
                                    ' modoEspecial matches a second looked-up mode, the recorded
                                    ' Cambiado values are written times 100 and the flags are
                                    ' cleared.
                                    If aplicarAlto Then
                                        notaMedidas = notaMedidas & Global.AppGlobals.LookupTables.GetText(741581131) & DL_General.traducir(Global.AppGlobals.TextTables.GetText(741581100)) & ResourceStrings.DelimiterTable.GetText(741581287) & CStr(CDbl(altoCambiado) * 100)
                                        aplicarAlto = False
                                    End If
                                    If aplicarLargo Then
                                        notaMedidas = notaMedidas & Global.AppGlobals.Tables.GetText(741581186) & DL_General.traducir(Global.AppGlobals.SymbolTable.GetText(741581080)) & Global.AppGlobals.TextTables.GetText(741581152) & CStr(CDbl(largoCambiado) * 100)
                                        aplicarLargo = False
                                    End If
                                    If aplicarFondo Then
                                        notaMedidas = notaMedidas & Global.AppGlobals.LookupTables3.GetText(741581278) & DL_General.traducir(Global.AppGlobals.LookupTables2.GetText(741581300)) & Global.AppGlobals.SymbolTable.GetText(741581072) & CStr(CDbl(fondoCambiado) * 100)
                                        aplicarFondo = False
                                    End If
                                End If
                            End If
                        Else
                            ' tipoFila 1 rows pass the row's own gruposTexto and put
                            ' formulaMedicion where the tipoFila 0 path passes codigoGrupo. They
                            ' pass textoMedicion for both code lists and a different looked-up
                            ' text in the sixteenth argument.
                            datosDls = DL_General.getDatosDLSSimple(archivoCatalogo, prefijoCatalogo, codigoCatalogo, codigoArticulo, gruposTexto, simX, simZ, alto, largo, fondo, altoOriginal, largoOriginal, fondoOriginal, formulaMedicion, esEspecial, Global.AppGlobals.LookupTables.GetText(741581196), catalogoValido, textoMedicion, textoMedicion, cambiaAlto, cambiaLargo, cambiaFondo)
                            If datosDls.GetSummary().Trim().Length > 0 Then
                                resumen = datosDls.GetSummary()
                                notaMedidas = ResourceStrings.Delimiters.GetText(741581135)
                                ' Same note rules as the tipoFila 0 path, with its own looked-up
                                ' mode values and labels. The parametros value is preferred over
                                ' the row value, and each written dimension clears its aplicar
                                ' flag.
                                If esEspecial Then
                                    If modoEspecial = CDbl(Global.AppGlobals.LookupTables2.GetText(741581166)) Then
                                        If cambiaAlto Then
                                            If altoTexto.Trim().Length > 0 Then
                                                notaMedidas = notaMedidas & ResourceStrings.DelimiterTable.GetText(741581287) & DL_General.traducir(ResourceStrings.Delimiters.GetText(741581193)) & Global.AppGlobals.LookupTables3.GetText(741581278) & CStr(CDbl(altoNuevo) * 100)
                                            Else
                                                notaMedidas = notaMedidas & Global.AppGlobals.LookupTables3.GetText(741581278) & DL_General.traducir(Global.AppGlobals.LookupTables2.GetText(741581299)) & Global.AppGlobals.SymbolTable.GetText(741581072) & CStr(CDbl(alto) * 100)
                                            End If
                                            aplicarAlto = False
                                        End If
                                        If cambiaLargo Then
                                            If largoTexto.Trim().Length > 0 Then
                                                notaMedidas = notaMedidas & Global.AppGlobals.LookupTables3.GetText(741581278) & DL_General.traducir(Global.AppGlobals.LookupTables2.GetText(741581296)) & Global.AppGlobals.SymbolTable.GetText(741581072) & CStr(CDbl(largoNuevo) * 100)
                                            Else
                                                notaMedidas = notaMedidas & Global.AppGlobals.SymbolTable.GetText(741581072) & DL_General.traducir(Global.AppGlobals.LookupTables.GetText(741581086)) & Global.AppGlobals.Lexicon.GetText(741581163) & CStr(CDbl(largo) * 100)
                                            End If
                                            aplicarLargo = False
                                        End If
                                        If cambiaFondo Then
                                            If fondoTexto.Trim().Length > 0 Then
                                                notaMedidas = notaMedidas & Global.AppGlobals.SymbolTable.GetText(741581072) & DL_General.traducir(Global.AppGlobals.LookupTables.GetText(741581079)) & Global.AppGlobals.Lexicon.GetText(741581163) & CStr(CDbl(fondoNuevo) * 100)
                                            Else
                                                notaMedidas = notaMedidas & Global.AppGlobals.Lexicon.GetText(741581163) & DL_General.traducir(ResourceStrings.DelimiterTable.GetText(741581094)) & ResourceStrings.LookupTables.GetText(741581287) & CStr(CDbl(fondo) * 100)
                                            End If
                                            aplicarFondo = False
                                        End If
                                    End If
                                ElseIf (aplicarAlto Or aplicarFondo Or aplicarLargo) AndAlso modoEspecial = CDbl(Global.AppGlobals.LookupTables.GetText(741581133)) Then
                                    ' As on the tipoFila 0 path, the Cambiado values written here
                                    ' come from aplicar flags armed on an earlier tipoFila 1 row,
                                    ' because this branch only runs for non-special rows.
                                    If aplicarAlto Then
                                        notaMedidas = notaMedidas & ResourceStrings.Delimiters.GetText(741581088) & DL_General.traducir(ResourceStrings.LookupTables.GetText(741581302)) & Global.AppGlobals.LookupTables2.GetText(741581155) & CStr(CDbl(altoCambiado) * 100)
                                        aplicarAlto = False
                                    End If
                                    If aplicarLargo Then
                                        notaMedidas = notaMedidas & Global.AppGlobals.Lexicon.GetText(741581163) & DL_General.traducir(ResourceStrings.DelimiterTable.GetText(741581303)) & ResourceStrings.LookupTables.GetText(741581287) & CStr(CDbl(largoCambiado) * 100)
                                        aplicarLargo = False
                                    End If
                                    If aplicarFondo Then
                                        notaMedidas = notaMedidas & Global.AppGlobals.LookupTables.GetText(741581131) & DL_General.traducir(Global.AppGlobals.TextTables.GetText(741581190)) & ResourceStrings.DelimiterTable.GetText(741581287) & CStr(CDbl(fondoCambiado) * 100)
                                        aplicarFondo = False
                                    End If
                                End If
                            End If
                            ' Runs after the note is built. When both the row's formula and the
                            ' DLS formula are non-blank and not a looked-up placeholder, a
                            ' dimension whose marker occurs in the DLS formula stops counting as
                            ' changed. The row stops being special when none remain, so
                            ' notaMedidas may still mention a dimension whose flag is cleared
                            ' here.
                            If (formulaMedicion.Trim().Length > 0 And formulaMedicion.Trim() <> Global.AppGlobals.LookupTables2.GetText(741581166)) AndAlso (datosDls.GetMeasurementFormula().Trim().Length > 0 And datosDls.GetMeasurementFormula().Trim() <> Global.AppGlobals.Lexicon.GetText(741581137)) Then
                                If cambiaLargo AndAlso datosDls.GetMeasurementFormula().IndexOf(Global.AppGlobals.TextTables.GetText(741581284)) > -1 Then
                                    cambiaLargo = False
                                End If
                                If cambiaAlto AndAlso datosDls.GetMeasurementFormula().IndexOf(ResourceStrings.Delimiters.GetText(741581190)) > -1 Then
                                    cambiaAlto = False
                                End If
                                If cambiaFondo AndAlso datosDls.GetMeasurementFormula().IndexOf(Global.AppGlobals.LookupTables2.GetText(741581177)) > -1 Then
                                    cambiaFondo = False
                                End If
                                If Not cambiaLargo And Not cambiaAlto And Not cambiaFondo Then
                                    esEspecial = False
                                End If
                            End If
                            ' Special-name overrides as on the tipoFila 0 path, but applied after
                            ' the note and without touching the aplicar flags. They therefore only
                            ' change the flags stored on the new row.
                            If datosDls.GetSpecialHeightName() = Global.AppGlobals.Lexicon.GetText(741581299) Then
                                cambiaAlto = True
                                esEspecial = True
                            ElseIf datosDls.GetSpecialHeightName() = ResourceStrings.DelimiterTable.GetText(741581199) Then
                                If cambiaAlto And Not cambiaLargo And Not cambiaFondo Then
                                    esEspecial = False
                                End If
                                cambiaAlto = False
                            End If
                            If datosDls.GetSpecialLengthName() = Global.AppGlobals.LookupTables.GetText(741581307) Then
                                esEspecial = True
                                cambiaLargo = True
                            ElseIf datosDls.GetSpecialLengthName() = Global.AppGlobals.TextTables.GetText(741581198) Then
                                If Not cambiaAlto And cambiaLargo And Not cambiaFondo Then
                                    esEspecial = False
                                End If
                                cambiaLargo = False
                            End If
                            If datosDls.GetSpecialDepthName() = Global.AppGlobals.Tables.GetText(741581187) Then
                                esEspecial = True
                                cambiaFondo = True
                            ElseIf datosDls.GetSpecialDepthName() = Global.AppGlobals.SymbolTable.GetText(741581301) Then
                                If Not cambiaAlto And Not cambiaLargo And cambiaFondo Then
                                    esEspecial = False
                                End If
                                cambiaFondo = False
                            End If
                            If datosDls.GetUnit() <> Global.AppGlobals.LookupTables3.GetText(741581135) Then
                                unidad = datosDls.GetUnit()
                            Else
                                unidad = Global.AppGlobals.TextTables.GetText(741581123)
                            End If
                            textoPosiciones = datosDls.GetPositionsText()
                        End If

                        ' Shared by both paths: non-blank DLS values override referencia,
                        ' descripcion, nombreCatalogoDls and ordenDls. descripcionExtra is
                        ' appended to resumen after a looked-up separator.
                        If datosDls.GetReference().Trim().Length > 0 Then
                            referencia = datosDls.GetReference()
                        End If
                        If descripcionExtra.Trim().Length > 0 Then
                            resumen = resumen & Global.AppGlobals.SymbolTable.GetText(741581157) & descripcionExtra
                        End If
                        If datosDls.GetDescription().Trim().Length > 0 Then
                            descripcion = datosDls.GetDescription()
                        End If
                        If datosDls.GetCatalogName().Trim().Length > 0 Then
                            nombreCatalogoDls = datosDls.GetCatalogName()
                        End If
                        If datosDls.GetDlsOrder().Trim().Length > 0 Then
                            ordenDls = datosDls.GetDlsOrder()
                        End If
                        textoPosiciones = datosDls.GetPositionsText()
                        ' A tipoFila 1 row with a colour value other than a looked-up placeholder
                        ' gets that value, prefixed by a catalog query result, appended to
                        ' resumen. It is upper-cased when modoEspecial is 0 and lower-cased
                        ' otherwise. Every occurrence of the old resumen in descripcion is
                        ' replaced by the new one. With resumen R, prefix P and colour x in mode
                        ' 0, resumen becomes R + sep + PX.
                        If tipoFila = 1 Then
                            valorColor = fila(Global.AppGlobals.SymbolTable.GetText(741581298))
                            If valorColor IsNot DBNull.Value AndAlso valorColor <> Global.AppGlobals.Tables.GetText(741581283) Then
                                valorReferencia = CStr(valorColor)
                                Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnCatalogo.CreateCommand()
                                Global.AppGlobals.SharedState.CurrentCommand.CommandText = ResourceStrings.DelimiterTable.GetText(741581197)
                                prefijo = Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar()
                                If modoEspecial = 0 Then
                                    resumenAnterior = resumen
                                    resumen = resumen & ResourceStrings.LookupTables.GetText(741581287) & CStr(prefijo & valorColor).ToUpper()
                                    descripcion = descripcion.Replace(resumenAnterior, resumen)
                                Else
                                    resumenPrevio = resumen
                                    resumen = resumen & ResourceStrings.DelimiterTable.GetText(741581287) & CStr(prefijo & valorColor).ToLower()
                                    descripcion = descripcion.Replace(resumenPrevio, resumen)
                                End If
                            End If
                        End If
                        ' Copies the row state into a new tablaDeco row. Most values are the
                        ' per-row variables computed above. The three columns set to False and the
                        ' looked-up text column start the same way for every row.
                        If insertarFila Then
                            nuevaFila = tablaDeco.NewRow()
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581159)) = numeroFila
                            nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581272)) = nombreCatalogo
                            nuevaFila(Global.AppGlobals.Lexicon.GetText(741581249)) = idCatalogo
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581177)) = referencia
                            nuevaFila(Global.AppGlobals.SymbolTable.GetText(741581156)) = codigoArticulo
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581071)) = resumen
                            nuevaFila(Global.AppGlobals.TextTables.GetText(741581213)) = notaMedidas.Trim()
                            nuevaFila(Global.AppGlobals.Lexicon.GetText(741581269)) = observaciones.Trim()
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581168)) = descripcion
                            nuevaFila(Global.AppGlobals.SymbolTable.GetText(741581153)) = resumenCorto
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581169)) = alto
                            nuevaFila(Global.AppGlobals.TextTables.GetText(741581274)) = largo
                            nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581177)) = fondo
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581293)) = altoOriginal
                            nuevaFila(Global.AppGlobals.SymbolTable.GetText(741581179)) = largoOriginal
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581192)) = fondoOriginal
                            nuevaFila(Global.AppGlobals.TextTables.GetText(741581064)) = insertado
                            nuevaFila(Global.AppGlobals.Lexicon.GetText(741581193)) = g_id_presupuesto
                            nuevaFila(Global.AppGlobals.LookupTables.GetText(741581070)) = modoEspecial
                            nuevaFila(Global.AppGlobals.TextTables.GetText(741581086)) = nivel1
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581063)) = nivel2
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581191)) = nivel3
                            nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581068)) = grupo
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581087)) = tipoFila
                            nuevaFila(ResourceStrings.Delimiters.GetText(741581213)) = esEspecial
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581189)) = cambiaLargo
                            nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581194)) = cambiaAlto
                            nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581062)) = cambiaFondo
                            nuevaFila(Global.AppGlobals.Tables.GetText(741581223)) = ignoraIncrementoEspecial
                            nuevaFila(Global.AppGlobals.SymbolTable.GetText(741581189)) = False
                            nuevaFila(Global.AppGlobals.TextTables.GetText(741581080)) = False
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581187)) = False
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581090)) = esDecodata
                            nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581190)) = marcado
                            nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581116)) = funcionAux
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581184)) = funcionCalculo
                            nuevaFila(Global.AppGlobals.SymbolTable.GetText(741581058)) = gruposTexto
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581072)) = cantidad
                            nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581091)) = precio
                            nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581075)) = codigoPrecio
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581102)) = codigoAux
                            nuevaFila(Global.AppGlobals.SymbolTable.GetText(741581276)) = simX
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581076)) = simZ
                            ' IIf evaluates both arguments; when imagen is Nothing, the column
                            ' gets DBNull.Value.
                            nuevaFila(Global.AppGlobals.TextTables.GetText(741581230)) = IIf(imagen Is Nothing, DBNull.Value, imagen)
                            nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581206)) = unidad
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581308)) = origenDatos
                            nuevaFila(Global.AppGlobals.LookupTables.GetText(741581060)) = parametros
                            ' The formula column holds the DLS formula when it has any length, and
                            ' a looked-up default otherwise.
                            If datosDls.GetMeasurementFormula().Length > 0 Then
                                nuevaFila(Global.AppGlobals.TextTables.GetText(741581093)) = datosDls.GetMeasurementFormula()
                            Else
                                nuevaFila(Global.AppGlobals.LookupTables.GetText(741581085)) = ResourceStrings.LookupTables.GetText(741581125)
                            End If
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581097)) = medicionActual
                            nuevaFila(ResourceStrings.Delimiters.GetText(741581226)) = medicionAux1
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581094)) = medicionAux2
                            ' tipoFila 0 rows store medicionActual when it is positive and then
                            ' zero it. Otherwise, and for tipoFila 1 rows, medicion is stored.
                            If tipoFila = 0 Then
                                If medicionActual > 0 Then
                                    nuevaFila(Global.AppGlobals.Tables.GetText(741581083)) = medicionActual
                                    medicionActual = 0
                                Else
                                    nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581282)) = medicion
                                End If
                            Else
                                nuevaFila(ResourceStrings.LookupTables.GetText(741581080)) = medicion
                            End If
                            nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581213)) = puntos
                            nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581202)) = plus
                            ' The increment applies to tipoFila 0 rows, and to tipoFila 1 rows
                            ' whose tested column is 0. It is set when the flag column is true,
                            ' two numeric columns differ and one is below another; otherwise it is
                            ' 0. And does not short-circuit, so every CDbl runs, and a DBNull in
                            ' any of those columns throws to the outer Catch.
                            If tipoFila = 0 Then
                                If nuevaFila(ResourceStrings.LookupTables.GetText(741581062)) And CDbl(nuevaFila(ResourceStrings.DelimiterTable.GetText(741581251))) <> CDbl(nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581282))) And CDbl(nuevaFila(ResourceStrings.Delimiters.GetText(741581310))) < CDbl(nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581086))) Then
                                    nuevaFila(Global.AppGlobals.TextTables.GetText(741581065)) = incremento
                                Else
                                    nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581066)) = 0
                                End If
                            ElseIf tipoFila = 1 And nuevaFila(ResourceStrings.Delimiters.GetText(741581290)) = 0 Then
                                If nuevaFila(ResourceStrings.LookupTables.GetText(741581062)) And CDbl(nuevaFila(ResourceStrings.DelimiterTable.GetText(741581251))) <> CDbl(nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581282))) And CDbl(nuevaFila(ResourceStrings.Delimiters.GetText(741581310))) < CDbl(nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581086))) Then
                                    nuevaFila(Global.AppGlobals.TextTables.GetText(741581065)) = incremento
                                Else
                                    nuevaFila(Global.AppGlobals.LookupTables.GetText(741581068)) = 0
                                End If
                            Else
                                nuevaFila(Global.AppGlobals.LookupTables.GetText(741581068)) = 0
                            End If
                            nuevaFila(Global.AppGlobals.Lexicon.GetText(741581201)) = puntosMinimo
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581209)) = puntosMaximo
                            nuevaFila(ResourceStrings.Delimiters.GetText(741581216)) = Global.AppGlobals.SymbolTable.GetText(741581149)
                            ' Fills the version column with the first of these that applies: the
                            ' cached version when the catalog is in versionesCatalogo; a version
                            ' queried now, with DBNull and Nothing mapped to looked-up texts, when
                            ' nombreCatalogoDls is blank; or nombreCatalogoDls itself.
                            If versionesCatalogo.ContainsKey(nombreCatalogo.Trim().ToUpper()) Then
                                nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581205)) = versionesCatalogo(nombreCatalogo.Trim().ToUpper())
                            ElseIf nombreCatalogoDls.Trim().Length = 0 Then
                                nombreCatalogoDls = Global.AppGlobals.Lexicon.GetText(741581126)
                                Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnCatalogo.CreateCommand()
                                Global.AppGlobals.SharedState.CurrentCommand.CommandText = ResourceStrings.LookupTables.GetText(741581206)
                                versionLinea = Global.AppGlobals.SharedState.CurrentCommand.ExecuteScalar()
                                If versionLinea Is DBNull.Value Then
                                    versionLinea = Global.AppGlobals.SymbolTable.GetText(741581149)
                                ElseIf versionLinea Is Nothing Then
                                    versionLinea = Global.AppGlobals.LookupTables3.GetText(741581135)
                                End If
                                nuevaFila(Global.AppGlobals.LookupTables2.GetText(741581088)) = versionLinea
                            Else
                                nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581205)) = nombreCatalogoDls
                            End If
                            nuevaFila(Global.AppGlobals.Lexicon.GetText(741581229)) = ordenDls
                            nuevaFila(Global.AppGlobals.Tables.GetText(741581088)) = valorReferencia
                            nuevaFila(ResourceStrings.Delimiters.GetText(741581119)) = textoMedicion
                            nuevaFila(Global.AppGlobals.LookupTables.GetText(741581222)) = textoPosiciones
                            nuevaFila(Global.AppGlobals.LookupTables3.GetText(741581200)) = estadoLinea
                            nuevaFila(Global.AppGlobals.Lexicon.GetText(741581225)) = esManual
                            nuevaFila(ResourceStrings.DelimiterTable.GetText(741581265)) = resumenOriginal.Trim()
                            nuevaFila(ResourceStrings.Delimiters.GetText(741581242)) = valorAdicional.Trim()
                            nuevaFila(ResourceStrings.LookupTables.GetText(741581118)) = grupo.Trim()
                            tablaDeco.Rows.Add(nuevaFila)
                        End If
                    End If
                    ' Closing here, once per row, keeps at most one catalog connection open while
                    ' the next row opens its own.
                    If Global.AppGlobals.SharedState.gg_cnCatalogo IsNot Nothing AndAlso Global.AppGlobals.SharedState.gg_cnCatalogo.State = ConnectionState.Open Then
                        Global.AppGlobals.SharedState.gg_cnCatalogo.Close()
                    End If
                    DL_General.liberaMemoria()
                Next

                ' tablaFinal has tablaDeco's columns but no rows, plus a one-column primary key so
                ' that Rows.Find can locate a row already imported. ImportRow with a key already
                ' present raises ConstraintException, which is why a parent is removed before each
                ' re-import below.
                tablaFinal = tablaDeco.Clone()
                ReDim clavePrimaria(0)
                clavePrimaria(0) = tablaFinal.Columns(Global.AppGlobals.Tables.GetText(741581118))
                tablaFinal.PrimaryKey = clavePrimaria
                ' Base rows of g_id_presupuesto are imported first. Before each import, one column
                ' is copied into another on the tablaDeco row itself.
                filasPresupuesto = tablaDeco.Select(Global.AppGlobals.LookupTables3.GetText(741581201) & CStr(g_id_presupuesto))
                For Each filaBase As DataRow In filasPresupuesto
                    filaBase(Global.AppGlobals.TextTables.GetText(741581220)) = filaBase(ResourceStrings.Delimiters.GetText(741581175))
                    tablaFinal.ImportRow(filaBase)
                Next
                ' Each parent row, selected by a second filter, is imported and then its children.
                ' Before import, the parent's second column (by position) is overwritten with a
                ' looked-up value, and one column is copied into another.
                filasPresupuesto = tablaDeco.Select(Global.AppGlobals.SymbolTable.GetText(741581202) & CStr(g_id_presupuesto))
                For Each filaPadre As DataRow In filasPresupuesto
                    filaPadre(1) = Global.AppGlobals.LookupTables.GetText(741581221)
                    filaPadre(Global.AppGlobals.Tables.GetText(741581242)) = filaPadre(Global.AppGlobals.TextTables.GetText(741581178))
                    tablaFinal.ImportRow(filaPadre)
                    ' Per-parent accumulators: the largest child value times 100 for each
                    ' dimension, whether any child was folded in, and that child's three flags.
                    maxValor1 = 0
                    maxValor2 = 0
                    maxValor3 = 0
                    hijaCombinada = False
                    valorHija1 = False
                    valorHija2 = False
                    valorHija3 = False
                    ' Children are selected by the parent's value from a looked-up column,
                    ' converted to Integer, and by g_id_presupuesto. Each child first receives a
                    ' column value copied from the parent.
                    filasHijas = tablaDeco.Select(Global.AppGlobals.Tables.GetText(741581299) & CStr(CInt(filaPadre(Global.AppGlobals.TextTables.GetText(741581305)))) & Global.AppGlobals.TextTables.GetText(741581218) & CStr(g_id_presupuesto))
                    For Each filaHija As DataRow In filasHijas
                        filaHija(ResourceStrings.DelimiterTable.GetText(741581091)) = filaPadre(Global.AppGlobals.LookupTables3.GetText(741581088))
                        ' A child whose esEspecial column is True is folded into the parent when
                        ' the parent is already in tablaFinal and none of three of its columns
                        ' equals 2. The imported copy is removed, the child's three flags are kept
                        ' (a later child overwrites them), and each maximum tracks the child's
                        ' value times 100 rounded by redondeo. The parent is re-imported after
                        ' AcceptChanges ends its edit. Child values 1.2, 0.8 and 0.6 raise zero
                        ' maxima to 120, 80 and 60. Otherwise, the child's looked-up flag column
                        ' is set to False.
                        If CBool(filaHija(ResourceStrings.Delimiters.GetText(741581213))) Then
                            filaExistente = tablaFinal.Rows.Find(filaPadre(ResourceStrings.LookupTables.GetText(741581174)))
                            If filaExistente IsNot Nothing Then
                                If filaExistente(ResourceStrings.DelimiterTable.GetText(741581085)) <> 2 And filaExistente(ResourceStrings.Delimiters.GetText(741581238)) <> 2 And filaExistente(Global.AppGlobals.LookupTables.GetText(741581242)) <> 2 Then
                                    tablaFinal.Rows.Remove(CType(filaExistente, DataRow))
                                    filaPadre.BeginEdit()
                                    hijaCombinada = True
                                    valorHija1 = CBool(filaHija(Global.AppGlobals.Tables.GetText(741580876)))
                                    valorHija2 = CBool(filaHija(Global.AppGlobals.SymbolTable.GetText(741581068)))
                                    valorHija3 = CBool(filaHija(Global.AppGlobals.LookupTables.GetText(741581292)))
                                    If maxValor1 < DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(filaHija(Global.AppGlobals.SymbolTable.GetText(741581152)))) * 100), -1) Then
                                        maxValor1 = DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(filaHija(ResourceStrings.Delimiters.GetText(741581190)))) * 100), -1)
                                    End If
                                    If maxValor2 < DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(filaHija(Global.AppGlobals.LookupTables2.GetText(741581285)))) * 100), -1) Then
                                        maxValor2 = DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(filaHija(Global.AppGlobals.Lexicon.GetText(741581070)))) * 100), -1)
                                    End If
                                    If maxValor3 < DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(filaHija(ResourceStrings.LookupTables.GetText(741581070)))) * 100), -1) Then
                                        maxValor3 = DL_General.redondeo(CDec(DL_General.cambioSeparadorDec(CStr(filaHija(Global.AppGlobals.LookupTables.GetText(741581269)))) * 100), -1)
                                    End If
                                    filaPadre.AcceptChanges()
                                    tablaFinal.ImportRow(filaPadre)
                                Else
                                    filaHija(Global.AppGlobals.LookupTables2.GetText(741581171)) = False
                                End If
                            End If
                        End If
                        ' Every child is imported, whether or not it was folded into the parent.
                        tablaFinal.ImportRow(filaHija)
                    Next
                    ' When the parent has a non-blank value in the checked column and any child
                    ' maximum is positive, the parent is replaced once more. If a child was folded
                    ' in, the parent's esEspecial column is set to 1 and the last folded child's
                    ' flags are copied. One column receives maxValor2, maxValor1 and maxValor3
                    ' joined by a looked-up separator, for example 80, 120 and 60 in that order.
                    If filaPadre(ResourceStrings.DelimiterTable.GetText(741581090)) IsNot DBNull.Value AndAlso filaPadre(Global.AppGlobals.TextTables.GetText(741581294)).ToString().Trim().Length > 0 AndAlso (maxValor2 > 0 Or maxValor1 > 0 Or maxValor3 > 0) Then
                        filaPadreExistente = tablaFinal.Rows.Find(filaPadre(ResourceStrings.LookupTables.GetText(741581174)))
                        If filaPadreExistente IsNot Nothing Then
                            tablaFinal.Rows.Remove(CType(filaPadreExistente, DataRow))
                            filaPadre.BeginEdit()
                            If hijaCombinada Then
                                filaPadre(ResourceStrings.Delimiters.GetText(741581213)) = 1
                                filaPadre(Global.AppGlobals.LookupTables3.GetText(741581259)) = valorHija1
                                filaPadre(Global.AppGlobals.LookupTables2.GetText(741581058)) = valorHija2
                                filaPadre(Global.AppGlobals.Tables.GetText(741580873)) = valorHija3
                            End If
                            filaPadre(Global.AppGlobals.SymbolTable.GetText(741581087)) = CStr(maxValor2) & Global.AppGlobals.Lexicon.GetText(741581242) & CStr(maxValor1) & Global.AppGlobals.Lexicon.GetText(741581242) & CStr(maxValor3)
                            filaPadre.AcceptChanges()
                            tablaFinal.ImportRow(filaPadre)
                        End If
                    End If
                Next

                ' Runs a command on gg_cnLanneRix built with g_id_presupuesto twice, opening the
                ' connection first if it is closed. This happens before Agrupar receives
                ' tablaFinal and before actualizarPosiciones runs.
                If Global.AppGlobals.SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                    Global.AppGlobals.SharedState.gg_cnLanneRix.Open()
                End If
                Global.AppGlobals.SharedState.CurrentCommand = Global.AppGlobals.SharedState.gg_cnLanneRix.CreateCommand()
                Global.AppGlobals.SharedState.CurrentCommand.CommandText = Global.AppGlobals.LookupTables3.GetText(741581220) & CStr(g_id_presupuesto) & ResourceStrings.DelimiterTable.GetText(741581244) & CStr(g_id_presupuesto) & Global.AppGlobals.LookupTables.GetText(741581233)
                Global.AppGlobals.SharedState.CurrentCommand.ExecuteNonQuery()
                ProgressIndicator.Value = ProgressIndicator.Value + 5
                Agrupar(tablaFinal, False)
                actualizarPosiciones()
                ' UserIdMissing is True only while gg_dsLineasDetalle is reloaded. If the reload
                ' throws, the Catch does not reset it, so it stays True.
                UserIdMissing = True
                If Global.AppGlobals.SharedState.gg_dsLineasDetalle.Tables.Contains(ResourceStrings.LookupTables.GetText(741581155)) Then
                    Global.AppGlobals.SharedState.gg_dsLineasDetalle.Tables.Remove(ResourceStrings.DelimiterTable.GetText(741581159))
                End If
                ' The shared adapter's query is built from g_id_presupuesto. The
                ' OleDbCommandBuilder attached to it generates insert, update and delete commands
                ' when the adapter later saves changes. Fill then loads the detail lines into
                ' gg_dsLineasDetalle under a looked-up table name.
                Global.AppGlobals.SharedState.gg_adLineasDetalle = New OleDbDataAdapter(ResourceStrings.DelimiterTable.GetText(741581240) & CStr(g_id_presupuesto) & Global.AppGlobals.Tables.GetText(741580894), Global.AppGlobals.SharedState.gg_cnLanneRix)
                Global.AppGlobals.SharedState.gg_builderLineasDetalle = New OleDbCommandBuilder(Global.AppGlobals.SharedState.gg_adLineasDetalle)
                Global.AppGlobals.SharedState.gg_adLineasDetalle.Fill(Global.AppGlobals.SharedState.gg_dsLineasDetalle, Global.AppGlobals.Tables.GetText(741581089))
                UserIdMissing = False
                DL_General.liberaMemoria()
                ' Hides ContentPanel and repaints the form once the reload is done.
                ContentPanel.Visible = False
                Me.Refresh()
                If Global.AppGlobals.SharedState.gg_cnCatalogo IsNot Nothing AndAlso Global.AppGlobals.SharedState.gg_cnCatalogo.State = ConnectionState.Open Then
                    Global.AppGlobals.SharedState.gg_cnCatalogo.Close()
                    Global.AppGlobals.SharedState.gg_cnCatalogo.Dispose()
                End If
                resultado = True
            Catch ex As Exception
                ' The log entry holds the failing method's name and the full exception text. The
                ' catalog connection is closed and disposed if it is open, and False is returned.
                ' Work already applied, such as edits to source rows or the progress bar value, is
                ' left as it is.
                DL_General.escribirFicheroLog(ResourceStrings.LookupTables.GetText(741581130) & ex.TargetSite.Name & Global.AppGlobals.Tables.GetText(741581124) & ex.ToString())
                If Global.AppGlobals.SharedState.gg_cnCatalogo IsNot Nothing AndAlso Global.AppGlobals.SharedState.gg_cnCatalogo.State = ConnectionState.Open Then
                    Global.AppGlobals.SharedState.gg_cnCatalogo.Close()
                    Global.AppGlobals.SharedState.gg_cnCatalogo.Dispose()
                End If
                resultado = False
            End Try
            Return resultado
        End Function

    End Class
End Namespace
