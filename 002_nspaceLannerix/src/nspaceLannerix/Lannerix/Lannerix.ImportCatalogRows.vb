Imports System.Data.OleDb
Imports System.IO

Namespace nspaceLannerix.Lannerix
    Partial Public Class Lannerix
        Inherits System.Windows.Forms.Form

#Region "Métodos"

        ''' <summary>
        ''' Imports the rows of the first table in Ds into the current budget g_id_presupuesto in
        ''' two passes. The first pass resolves each row against its catalog file, works out texts,
        ''' dimensions, points and amounts, and adds one row to DtImportacion. Group rows take their
        ''' totals from rows already added, so a group only sees members that come before it in Ds.
        ''' The second pass copies those rows into DtResultado by parent and child, lifting child
        ''' special data onto parents, before Agrupar and LoadBudget run. Returns True after the
        ''' summary message, or False when an exception reaches the outer handler.
        ''' </summary>
        Private Function ImportCatalogRows(ByVal Ds As DataSet) As Boolean
            Dim IdCatalogo As Integer
            Dim Indice1, Indice2, Indice3 As Integer
            Dim TextoFijo, Alto, AltoAplicado, AltoEspecial As String
            Dim Unidades As Integer
            Dim TextoAdicional, Catalogo As String
            Dim CatalogosNoEncontrados, CatalogosActualizados, CatalogosSinTarifas As ArrayList
            Dim NombresCatalogo As Hashtable
            ' ArchivoCatalogo also serves as the "no file" marker. It is reset to a table value at
            ' the top of every row and again before the directory search, and only a catalog file
            ' with a three-part name replaces it. The test that decides whether the catalog is
            ' opened compares it against a table value.
            Dim ArchivoCatalogo As String = App.Text.Tables.GetString(741581146)
            Dim TieneColumnaExtra As Boolean
            Dim TextoExtra, CadenaMedicion, CodigoAgrupacion, Descripcion As String
            Catalogo = String.Empty
            Dim TipoMedida As String
            Dim EsEspecial, EsAltoEspecial, EsLargoEspecial, EsFondoEspecial As Boolean
            Dim EsDecodata As Boolean
            Dim NombreAltoEspecial, NombreLargoEspecial, NombreFondoEspecial As String
            Dim Fondo, FondoAplicado, FondoEspecial As String
            Dim FuncionAuxiliar, FuncionCalculo As String
            Dim IdLinea As Integer = 0
            Dim Nivel As Integer
            Dim IgnoraIncremento As Boolean
            Dim ImporteA, ImporteEspecial, ImporteB, PuntosTotal, ImporteTotalA, ImporteTotalB, ImporteEspecialAux As Double
            Dim InsertarFila, Resultado As Boolean
            Dim Largo, LargoAplicado, LargoEspecial, Medicion, NombreCatalogo, TextoAux As String
            Dim Datos As DatosDLS
            Dim Marcado As Boolean
            Dim OrdenDls, Proveedor, CodigoAux, AltoOriginal, FondoOriginal, LargoOriginal, Formula, Parametros As String
            Dim Imagen As Byte()
            Dim Plus, Acabado, TextoPosiciones As String
            Dim Importe, PuntosMaximo, PuntosMinimo, ImporteTotal, Puntos As Double
            Dim Referencia As String = String.Empty
            Dim CodigoArticulo As String = String.Empty
            Dim Resumen As String = String.Empty
            Dim TextoEspecial As String = String.Empty
            Dim Nota As String
            ' Comentario here and TextoFijo further down are assigned only once, before the loop.
            ' Every imported row therefore receives the same two values, with Comentario trimmed.
            Dim Comentario As String = String.Empty
            TextoAdicional = String.Empty
            Descripcion = String.Empty
            TextoAux = String.Empty
            ' These are only starting values. Most variables are reset at the top of each loop
            ' pass and again after the tariff check. A change here only matters for variables the
            ' loop does not reset, such as MedidaA, MedidaB, Formula, AltoEspecial, LargoEspecial,
            ' FondoEspecial and CodigoAgrupacion. Those carry over from one source row to the next
            ' until a row supplies a non-null value for them.
            Alto = Lookup.LookupTables.GetString(741581142)
            Fondo = App.Text.Tables.GetString(741581156)
            Largo = App.Text.TextTables.GetString(741581166)
            AltoOriginal = Lookup.Delimiters.GetString(741581167)
            FondoOriginal = App.Text.LookupTables2.GetString(741581166)
            LargoOriginal = App.Text.LookupTables.GetString(741581133)
            Unidades = 0
            Nivel = 0
            Indice1 = 0
            Indice2 = 0
            Indice3 = 0
            CodigoAgrupacion = String.Empty
            Dim MedidaA, MedidaB, ListaPosiciones, ListaNombres As String
            Dim DtImportacion As DataTable
            Dim CatalogoCompleto, AplicarAlto, AplicarFondo, AplicarLargo, EsConjunto As Boolean
            Dim TipoElemento As Integer = 0
            EsEspecial = False
            EsLargoEspecial = False
            EsAltoEspecial = False
            EsFondoEspecial = False
            ListaPosiciones = String.Empty
            ListaNombres = String.Empty
            MedidaA = Lookup.LookupTables.GetString(741581142)
            MedidaB = App.Text.Tables.GetString(741581156)
            Importe = 0
            ImporteB = 0
            Puntos = 0
            Plus = App.Text.Tables.GetString(741581146)
            PuntosMinimo = 0
            PuntosMaximo = 0
            Medicion = App.Text.SymbolTable.GetString(741581141)
            Formula = String.Empty
            ImporteA = 0
            PuntosTotal = 0
            ImporteEspecial = 0
            Dim Unidad As String
            ImporteEspecialAux = 0
            TipoMedida = App.Text.SymbolTable.GetString(741581141)
            Imagen = Nothing
            Unidad = App.Text.SymbolTable.GetString(741581141)
            TextoFijo = App.Text.Lexicon.GetString(741581126)
            Parametros = Lookup.LookupTables.GetString(741581125)
            ImporteTotal = 0
            ImporteTotalA = 0
            ImporteTotalB = 0
            Proveedor = App.Text.Tables.GetString(741581146)
            OrdenDls = App.Text.TextTables.GetString(741581166)
            Acabado = Lookup.Delimiters.GetString(741581167)
            CadenaMedicion = App.Text.LookupTables2.GetString(741581151)
            TextoPosiciones = App.Text.LookupTables.GetString(741581147)
            CodigoAux = Lookup.DelimiterTable.GetString(741581164)
            NombreCatalogo = App.Text.LookupTables3.GetString(741581135)
            CatalogoCompleto = True
            Datos = Nothing
            ' DtImportacion exists only for this call. It receives one row per imported source row
            ' and is also the source for group totals, position codes and the final regrouping
            ' pass, all read through Select filters on g_id_presupuesto.
            DtImportacion = New DataTable(App.Text.LookupTables.GetString(741581139))
            ' AplicarAlto, AplicarLargo and AplicarFondo, together with AltoAplicado,
            ' LargoAplicado and FondoAplicado, are pending state shared between rows and are not
            ' reset per row. An element row with Nivel other than 0 and a changed dimension sets
            ' them. They stay set until a later row writes them into its TextoEspecial at the
            ' matching Nivel, or until a group's special-name result from Datos cancels that
            ' dimension.
            AplicarAlto = False
            AplicarLargo = False
            AplicarFondo = False
            AltoAplicado = App.Text.SymbolTable.GetString(741581141)
            LargoAplicado = App.Text.Lexicon.GetString(741581137)
            FondoAplicado = Lookup.LookupTables.GetString(741581142)
            AltoEspecial = App.Text.Tables.GetString(741581156)
            LargoEspecial = App.Text.TextTables.GetString(741581166)
            FondoEspecial = Lookup.Delimiters.GetString(741581167)
            NombreAltoEspecial = App.Text.LookupTables2.GetString(741581151)
            NombreLargoEspecial = App.Text.LookupTables.GetString(741581147)
            NombreFondoEspecial = Lookup.DelimiterTable.GetString(741581131)
            IgnoraIncremento = True
            FuncionAuxiliar = Lookup.DelimiterTable.GetString(741581131)
            FuncionCalculo = App.Text.LookupTables3.GetString(741581135)
            EsDecodata = False
            EsConjunto = False
            Marcado = False
            Nota = String.Empty
            TieneColumnaExtra = False
            TextoExtra = App.Text.LookupTables.GetString(741581147)

            'Estructura de la tabla temporal de importación
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581146), Type.GetType(Lookup.Delimiters.GetString(741581170))))
            ' Builds the schema of the working table. Each column is named and typed from the
            ' string tables through Type.GetType, which returns Nothing for a type name it cannot
            ' resolve, and the DataColumn constructor then throws. Because this runs before the
            ' Try, that error reaches the caller. Every later NewRow assignment, Select filter and
            ' Find uses these same names, so renaming a column here means changing each of those
            ' uses too.
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581159), Type.GetType(App.Text.Lexicon.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581180), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581182), Type.GetType(App.Text.Tables.GetString(741581169))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581178), Type.GetType(App.Text.LookupTables3.GetString(741581154))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581156), Type.GetType(Lookup.Delimiters.GetString(741581177))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581182), Type.GetType(App.Text.Lexicon.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581173), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581169), Type.GetType(App.Text.Tables.GetString(741581068))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581169), Type.GetType(App.Text.LookupTables3.GetString(741581154))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581153), Type.GetType(Lookup.Delimiters.GetString(741581177))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581178), Type.GetType(App.Text.Lexicon.GetString(741581068))))
            ' Columns(name) looks a column up by name and returns Nothing when there is none. Each
            ' AllowDBNull line therefore depends on a column with that name having already been
            ' added above.
            DtImportacion.Columns(Lookup.LookupTables.GetString(741581169)).AllowDBNull = True
            DtImportacion.Columns.Add(New DataColumn(App.Text.Lexicon.GetString(741581070), Type.GetType(App.Text.LookupTables2.GetString(741581176))))
            DtImportacion.Columns(App.Text.LookupTables.GetString(741581172)).AllowDBNull = True
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581177), Type.GetType(App.Text.Lexicon.GetString(741581068))))
            DtImportacion.Columns(Lookup.LookupTables.GetString(741581070)).AllowDBNull = True
            DtImportacion.Columns.Add(New DataColumn(App.Text.Lexicon.GetString(741581067), Type.GetType(App.Text.LookupTables2.GetString(741581176))))
            DtImportacion.Columns(App.Text.LookupTables.GetString(741581171)).AllowDBNull = True
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581174), Type.GetType(App.Text.Lexicon.GetString(741581068))))
            DtImportacion.Columns(Lookup.LookupTables.GetString(741581177)).AllowDBNull = True
            DtImportacion.Columns.Add(New DataColumn(App.Text.Lexicon.GetString(741581065), Type.GetType(App.Text.LookupTables2.GetString(741581176))))
            DtImportacion.Columns(App.Text.LookupTables.GetString(741581168)).AllowDBNull = True
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581183), Type.GetType(App.Text.Lexicon.GetString(741581173))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581064), Type.GetType(App.Text.LookupTables.GetString(741581180))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581167), Type.GetType(App.Text.Tables.GetString(741581169))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581086), Type.GetType(App.Text.LookupTables3.GetString(741581152))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581070), Type.GetType(Lookup.Delimiters.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581064), Type.GetType(App.Text.Lexicon.GetString(741581173))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581174), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581087), Type.GetType(App.Text.Tables.GetString(741581169))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581137), Type.GetType(App.Text.LookupTables3.GetString(741581069))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581065), Type.GetType(Lookup.Delimiters.GetString(741581080))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581058), Type.GetType(App.Text.Lexicon.GetString(741581061))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581085), Type.GetType(App.Text.LookupTables.GetString(741581069))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581079), Type.GetType(App.Text.Tables.GetString(741581078))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581077), Type.GetType(App.Text.LookupTables3.GetString(741581152))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581086), Type.GetType(Lookup.Delimiters.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581084), Type.GetType(App.Text.Lexicon.GetString(741581173))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581079), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581103), Type.GetType(App.Text.Tables.GetString(741581068))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581065), Type.GetType(App.Text.LookupTables3.GetString(741581154))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581076), Type.GetType(Lookup.Delimiters.GetString(741581177))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581168), Type.GetType(App.Text.Lexicon.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581072), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581060), Type.GetType(App.Text.Tables.GetString(741581068))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581101), Type.GetType(App.Text.LookupTables3.GetString(741581154))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581075), Type.GetType(Lookup.Delimiters.GetString(741581177))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581075), Type.GetType(App.Text.Lexicon.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581077), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581092), Type.GetType(App.Text.Tables.GetString(741581068))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581097), Type.GetType(App.Text.LookupTables3.GetString(741581154))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581079), Type.GetType(Lookup.Delimiters.GetString(741581177))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581102), Type.GetType(App.Text.Lexicon.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581098), Type.GetType(App.Text.LookupTables.GetString(741581073))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581090), Type.GetType(App.Text.Tables.GetString(741581068))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581093), Type.GetType(App.Text.LookupTables3.GetString(741581154))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581098), Type.GetType(Lookup.Delimiters.GetString(741581177))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581065), Type.GetType(App.Text.Lexicon.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581094), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581118), Type.GetType(App.Text.Tables.GetString(741581068))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581056), Type.GetType(App.Text.LookupTables3.GetString(741581154))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581066), Type.GetType(Lookup.Delimiters.GetString(741581177))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581088), Type.GetType(App.Text.Lexicon.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581103), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581108), Type.GetType(App.Text.Tables.GetString(741581068))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581110), Type.GetType(App.Text.LookupTables3.GetString(741581154))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581091), Type.GetType(Lookup.Delimiters.GetString(741581177))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581116), Type.GetType(App.Text.Lexicon.GetString(741581170))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581119), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581105), Type.GetType(App.Text.Tables.GetString(741581068))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581104), Type.GetType(App.Text.LookupTables3.GetString(741581069))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.SymbolTable.GetString(741581117), Type.GetType(Lookup.Delimiters.GetString(741581080))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.LookupTables2.GetString(741581179), Type.GetType(App.Text.Lexicon.GetString(741581061))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.LookupTables.GetString(741581082), Type.GetType(App.Text.LookupTables.GetString(741581155))))
            DtImportacion.Columns.Add(New DataColumn(Lookup.DelimiterTable.GetString(741581259), Type.GetType(App.Text.Tables.GetString(741581068))))
            DtImportacion.Columns.Add(New DataColumn(App.Text.TextTables.GetString(741581088), Type.GetType(App.Text.LookupTables3.GetString(741581154))))

            ' Claves holds the single primary-key column of DtResultado. Rows.Find relies on it
            ' when parent rows are replaced during the regrouping pass.
            Dim Claves() As DataColumn
            Dim Filas() As DataRow
            ' Contador counts every source row, including rows skipped for missing tariffs or a
            ' missing catalog, so the progress bar advances on every pass.
            Dim Contador As Integer
            Dim DtResultado As DataTable
            Dim Mensaje, LargoParametro, AltoParametro, CodigoCatalogo, Fabricante As String
            Dim Directorio As DirectoryInfo
            Dim PartesNombre() As String
            Dim Archivos() As FileInfo
            Dim Fila As DataRow
            Dim FondoParametro As String
            Dim IdGrupo As Integer
            Dim ListaParametros() As String
            Dim ParametrosNormalizados As String
            Dim I As Integer
            Dim ClaveValor() As String
            Dim Archivo As FileInfo
            Dim ValorNombre1, NumRegistros, ValorNombre2, ValorNombre3 As Object
            Dim SumarHijos As Boolean
            Dim EsPrimero As Boolean
            Dim PrimerCodigo As String
            Dim Filtro, ListaCodigos, CodigoSeleccionado As String
            Dim FilasGrupo() As DataRow
            Dim FiltroExcepciones As String
            ' The Suma accumulators are rebuilt for each group row. The Hijos and Conjunto totals
            ' feed the path where some group members got no position (Excepciones). The Agrupados
            ' totals, including the special amounts, feed the path where there are no exceptions.
            Dim SumaImporteAHijos, SumaImporteAAgrupados, SumaImporteAConjunto, SumaEspecialAgrupados, SumaEspecialAuxAgrupados, SumaImporteBHijos, SumaImporteBAgrupados, SumaImporteBConjunto As Double
            Dim NumFilas As Integer
            Dim NumPosiciones As Object
            Dim DescripcionGrupo, Posicion As String
            Dim SumaImporteHijos, SumaImporteAgrupados, SumaImporteConjunto, SumaPuntosHijos, SumaPuntosAgrupados, SumaPuntosConjunto As Double
            Dim Posiciones(), Nombres() As String
            Dim Excepciones As ArrayList
            Dim ValorSumar As Object
            Dim EsPrimerCodigo As Boolean
            Dim Codigos As ArrayList
            Dim FiltroCodigos As String
            Dim ValorCodigo As Object
            Dim FilaCodigo As DataRow
            Dim Codigo, CodigoLista As String
            Dim FilaGrupo As DataRow
            Dim IndicePosicion As Integer
            Dim Adaptador As OleDbDataAdapter
            Dim NumCaracteres As Integer
            Dim DsNombres As DataSet
            Dim IdPosicion As Integer
            Dim Relleno, NombresPosicion As String
            Dim J As Integer
            Dim FilaNombre As DataRow
            Dim TextoPosicion, TextoNombre, Excepcion As String
            Dim PartesExcepcion() As String
            Dim FilaHijo, FilaConjunto, FilaAgrupada As DataRow
            Dim ValorAcabado, PrefijoAcabado As Object
            Dim ResumenAnterior, ResumenAnterior2 As String
            Dim NuevaFila As DataRow
            Dim ValorNombre4 As Object
            Dim CatalogoNoEncontrado As String
            Dim FilaRaiz, FilaRaiz2 As DataRow
            Dim MaximoA As Double
            Dim EspecialB, EspecialA, HayEspeciales, EspecialC As Boolean
            Dim FilaPadre As DataRow
            Dim FilasHijas() As DataRow
            Dim MaximoC, MaximoB As Double
            Dim FilaHija As DataRow
            Dim FilaEncontrada, FilaEncontrada2 As Object
            Dim CatalogoPendiente, CatalogoSinTarifa As String

            ' Everything from here on is covered by one handler. An exception not caught by an
            ' inner Try stops the whole import, the rows gathered so far are dropped along with
            ' the local tables, the error is logged, and the method returns False without showing
            ' the summary message.
            Try
                ' The four collections live for one call. CatalogosNoEncontrados and
                ' CatalogosSinTarifas feed the final message. CatalogosActualizados makes
                ' actualizarDatosFabricante run once per catalog file. NombresCatalogo caches the
                ' catalog display name, keyed by the trimmed, upper-cased catalog code.
                CatalogosNoEncontrados = New ArrayList()
                CatalogosActualizados = New ArrayList()
                NombresCatalogo = New Hashtable()
                CatalogosSinTarifas = New ArrayList()
                Contador = 0
                ' Columns(name) returns Nothing for a missing column, so this detects whether the
                ' source table has the optional extra column. TextoExtra is only read from that
                ' column when this flag is set, which keeps tables without it from failing on the
                ' row indexer.
                If Ds.Tables(0).Columns(App.Text.LookupTables.GetString(741581114)) IsNot Nothing Then
                    TieneColumnaExtra = True
                End If
                ' The bar runs from 0 to 100. The row loop fills it up to 90, and the two 5-point
                ' steps around Agrupar complete it.
                ProgressIndicator.Value = 0
                ProgressIndicator.Minimum = 0
                ProgressIndicator.Maximum = 100

                ' Rows are processed strictly in source order. This matters because a group row
                ' sums values from the DtImportacion rows added earlier in this same loop.
                For Each Fila In Ds.Tables(0).Rows
                    Contador += 1
                    ' Progress is the share of rows done, scaled to 90. With 200 rows, row 45
                    ' gives CInt(45 * 90 / 200) = CInt(20.25) = 20, and the last row always gives
                    ' 90. The division only runs inside the loop, so an empty table never divides
                    ' by zero.
                    ProgressIndicator.Value = CInt(Contador * 90 / Ds.Tables(0).Rows.Count)
                    ' Resets the working values to table defaults so nothing from the previous row
                    ' leaks into this one. Many of them are set again after the tariff check, so
                    ' this first set only stands for rows that end up skipped.
                    ArchivoCatalogo = App.Text.Lexicon.GetString(741581126)
                    Referencia = Lookup.LookupTables.GetString(741581125)
                    CodigoArticulo = App.Text.Tables.GetString(741581146)
                    Resumen = App.Text.TextTables.GetString(741581123)
                    Nota = Lookup.Delimiters.GetString(741581135)
                    TextoAdicional = App.Text.LookupTables2.GetString(741581151)
                    Descripcion = App.Text.LookupTables.GetString(741581147)
                    TextoAux = Lookup.DelimiterTable.GetString(741581131)
                    Alto = App.Text.LookupTables3.GetString(741581146)
                    Fondo = App.Text.SymbolTable.GetString(741581141)
                    Largo = App.Text.Lexicon.GetString(741581137)
                    AltoOriginal = Lookup.LookupTables.GetString(741581142)
                    FondoOriginal = App.Text.Tables.GetString(741581156)
                    LargoOriginal = App.Text.TextTables.GetString(741581166)
                    Importe = 0
                    ImporteB = 0
                    Puntos = 0
                    Plus = App.Text.TextTables.GetString(741581123)
                    PuntosMinimo = 0
                    PuntosMaximo = 0
                    Medicion = App.Text.Lexicon.GetString(741581137)
                    ImporteA = 0
                    ImporteEspecial = 0
                    ImporteEspecialAux = 0
                    PuntosTotal = 0
                    TipoMedida = App.Text.TextTables.GetString(741581166)
                    EsLargoEspecial = False
                    EsAltoEspecial = False
                    EsFondoEspecial = False
                    EsEspecial = False
                    Parametros = App.Text.TextTables.GetString(741581123)
                    ' Proveedor, OrdenDls, Acabado, CodigoAux and Catalogo are read with CStr,
                    ' which throws on DBNull. A null in any of these columns aborts the whole
                    ' import through the outer handler instead of skipping the row.
                    Proveedor = CStr(Fila(Lookup.LookupTables.GetString(741581110)))
                    OrdenDls = CStr(Fila(App.Text.LookupTables3.GetString(741581114)))
                    Acabado = CStr(Fila(App.Text.LookupTables2.GetString(741581096)))
                    CadenaMedicion = App.Text.LookupTables.GetString(741581147)
                    TextoPosiciones = Lookup.DelimiterTable.GetString(741581131)
                    CodigoAux = CStr(Fila(Lookup.Delimiters.GetString(741581252)))
                    NombreCatalogo = App.Text.LookupTables2.GetString(741581151)
                    CatalogoCompleto = True
                    FuncionAuxiliar = App.Text.LookupTables2.GetString(741581151)
                    FuncionCalculo = App.Text.LookupTables.GetString(741581147)
                    EsDecodata = False
                    EsConjunto = False
                    Marcado = False
                    TextoExtra = Lookup.Delimiters.GetString(741581135)
                    Catalogo = CStr(Fila(Lookup.LookupTables.GetString(741581180)))

                    'Los catálogos sin tarifas no se importan
                    If App.Text.Tables.GetString(741581275) <> Catalogo Then
                        ' tieneTarifas is only consulted for catalogs not already known to lack
                        ' tariffs. A negative answer is cached in CatalogosSinTarifas; a positive
                        ' one is not, so a catalog that has tariffs is checked again for each of
                        ' its rows. Skipped rows are never imported, and each skipped catalog
                        ' appears once in the final message. One table-defined catalog value
                        ' bypasses the check entirely.
                        If CatalogosSinTarifas.Contains(Catalogo) Then
                            Continue For
                        End If
                        If Not tieneTarifas(Catalogo) Then
                            CatalogosSinTarifas.Add(Catalogo)
                            Continue For
                        End If
                    End If

                    ' Resets the file marker before the directory search, so a row whose catalog
                    ' has no matching file is treated as not found instead of reusing the previous
                    ' row's file.
                    ArchivoCatalogo = Lookup.DelimiterTable.GetString(741581131)
                    ' This is the second, fuller read of the row. CStr, CInt and CDbl all throw on
                    ' DBNull, so every column read here without a null test must be filled in each
                    ' source row; one null aborts the whole import.
                    Referencia = CStr(Fila(Lookup.Delimiters.GetString(741581175)))
                    CodigoArticulo = CStr(Fila(Lookup.LookupTables.GetString(741581182)))
                    Resumen = CStr(Fila(App.Text.LookupTables3.GetString(741581153)))
                    Descripcion = CStr(Fila(App.Text.LookupTables2.GetString(741581256)))
                    TextoAux = CStr(Fila(App.Text.Tables.GetString(741581087)))
                    ' TipoElemento holds the raw value from the row at this point. The
                    ' special-dimension checks below see that raw value, and it is only normalised
                    ' to 0 or 1 afterwards.
                    TipoElemento = CInt(Fila(App.Text.SymbolTable.GetString(741581259)))
                    Nivel = CInt(Fila(App.Text.LookupTables.GetString(741581070)))
                    Alto = Lookup.DelimiterTable.GetString(741581164)
                    Fondo = App.Text.LookupTables3.GetString(741581146)
                    Largo = App.Text.SymbolTable.GetString(741581141)
                    AltoOriginal = App.Text.Lexicon.GetString(741581137)
                    FondoOriginal = Lookup.LookupTables.GetString(741581142)
                    LargoOriginal = App.Text.Tables.GetString(741581156)
                    ' Unidades is later passed to aplicaParametros as text through CStr. Importe,
                    ' ImporteB, ImporteA and Puntos start from the row and, for rows whose catalog
                    ' is opened, are combined with the values from Datos and the amounts as they
                    ' stand after aplicaParametros.
                    Unidades = CInt(Fila(App.Text.SymbolTable.GetString(741581173)))
                    Importe = CDbl(Fila(App.Text.LookupTables.GetString(741581257)))
                    ImporteB = CDbl(Fila(App.Text.TextTables.GetString(741581272)))
                    ImporteA = CDbl(Fila(App.Text.Lexicon.GetString(741581112)))
                    Puntos = CDbl(Fila(Lookup.DelimiterTable.GetString(741581251)))
                    Plus = CStr(Fila(Lookup.Delimiters.GetString(741581255)))
                    ' PuntosMinimo and PuntosMaximo start from table text parsed with CDbl.
                    ' Whenever the catalog is opened, both groups and elements replace them with
                    ' the values from Datos.
                    PuntosMinimo = CDbl(App.Text.LookupTables2.GetString(741581166))
                    PuntosMaximo = CDbl(Lookup.LookupTables.GetString(741581142))
                    Medicion = Lookup.DelimiterTable.GetString(741581164)
                    TipoMedida = CStr(Fila(Lookup.Delimiters.GetString(741581057)))
                    Unidad = CStr(Fila(Lookup.LookupTables.GetString(741581259)))
                    ' ImporteEspecial and ImporteEspecialAux each handle three cases. DBNull gives
                    ' 0, a numeric value is converted with CDbl, and non-numeric text also gives 0
                    ' instead of failing. For example, a cell holding "n/a" yields 0.
                    If IsDBNull(Fila(App.Text.LookupTables3.GetString(741581106))) Then
                        ImporteEspecial = 0
                    ElseIf IsNumeric(Fila(App.Text.SymbolTable.GetString(741581258))) Then
                        ImporteEspecial = CDbl(Fila(Lookup.LookupTables.GetString(741581081)))
                    Else
                        ImporteEspecial = 0
                    End If
                    If IsDBNull(Fila(Lookup.DelimiterTable.GetString(741581059))) Then
                        ImporteEspecialAux = 0
                    ElseIf IsNumeric(Fila(App.Text.LookupTables3.GetString(741581107))) Then
                        ImporteEspecialAux = CDbl(Fila(App.Text.Lexicon.GetString(741581252)))
                    Else
                        ImporteEspecialAux = 0
                    End If
                    EsLargoEspecial = False
                    EsAltoEspecial = False
                    EsFondoEspecial = False
                    EsEspecial = False
                    Parametros = App.Text.SymbolTable.GetString(741581149)
                    Proveedor = CStr(Fila(Lookup.DelimiterTable.GetString(741581091)))
                    OrdenDls = CStr(Fila(Lookup.Delimiters.GetString(741581273)))
                    Acabado = CStr(Fila(Lookup.LookupTables.GetString(741581252)))
                    CadenaMedicion = App.Text.Tables.GetString(741581146)
                    TextoPosiciones = App.Text.TextTables.GetString(741581123)
                    CodigoAux = CStr(Fila(App.Text.Lexicon.GetString(741581248)))
                    NombreCatalogo = CStr(Fila(Lookup.DelimiterTable.GetString(741581267)))
                    CatalogoCompleto = True
                    FuncionAuxiliar = Lookup.DelimiterTable.GetString(741581131)
                    FuncionCalculo = App.Text.LookupTables3.GetString(741581135)
                    EsDecodata = False
                    EsConjunto = False
                    Marcado = False
                    Nota = CStr(Fila(App.Text.Tables.GetString(741581265)))
                    ' Referencia and CodigoArticulo take the row's text through ToString, and only
                    ' when the tested column is not DBNull.
                    If Fila(App.Text.SymbolTable.GetString(741581248)) IsNot DBNull.Value Then
                        Referencia = Fila(App.Text.LookupTables.GetString(741581251)).ToString()
                    End If
                    If Fila(App.Text.TextTables.GetString(741581179)) IsNot DBNull.Value Then
                        CodigoArticulo = Fila(App.Text.Lexicon.GetString(741581279)).ToString()
                    End If
                    ' Resumen and Nota get the same substring replacement. If Resumen then starts
                    ' with the table marker, exactly one leading character is removed and the rest
                    ' trimmed; likewise, one trailing character is removed when it ends with the
                    ' other marker. Nota gets the same trimming, but only when Resumen matched.
                    ' Example: with a one-character marker m, "m Abc" becomes "Abc".
                    If Fila(Lookup.DelimiterTable.GetString(741581077)) IsNot DBNull.Value Then
                        Resumen = Replace(Fila(App.Text.TextTables.GetString(741581183)).ToString(), App.Text.LookupTables3.GetString(741581112), App.Text.TextTables.GetString(741581250))
                        Nota = Replace(Fila(Lookup.Delimiters.GetString(741581268)).ToString(), App.Text.SymbolTable.GetString(741581127), Lookup.Delimiters.GetString(741581266))
                        If Resumen.StartsWith(App.Text.LookupTables2.GetString(741581090)) Then
                            Resumen = Resumen.Substring(1, Resumen.Length - 1).Trim()
                            If Nota.StartsWith(App.Text.LookupTables2.GetString(741581090)) Then Nota = Nota.Substring(1, Nota.Length - 1).Trim()
                        End If
                        If Resumen.EndsWith(Lookup.LookupTables.GetString(741581248)) Then
                            Resumen = Resumen.Substring(0, Resumen.Length - 1).Trim()
                            If Nota.EndsWith(Lookup.LookupTables.GetString(741581248)) Then Nota = Nota.Substring(0, Nota.Length - 1).Trim()
                        End If
                    End If
                    ' TextoExtra reads the optional column only when the source table has it and
                    ' the value is non-null; otherwise it keeps the per-row default.
                    If TieneColumnaExtra AndAlso Fila(App.Text.SymbolTable.GetString(741581274)) IsNot DBNull.Value Then
                        TextoExtra = CStr(Fila(App.Text.LookupTables.GetString(741581114)))
                    End If
                    ' Descripcion and TextoAux were read from the row above but are reset here to
                    ' table defaults. The values written to the new row are therefore these
                    ' defaults, or, for Descripcion, the text returned by Datos when it is not
                    ' blank.
                    Descripcion = Lookup.DelimiterTable.GetString(741581131)
                    TextoAux = App.Text.LookupTables3.GetString(741581135)
                    ' LargoParametro, AltoParametro and FondoParametro start from table defaults
                    ' on each row and are only changed by the parameter parsing below. The
                    ' Trim().Length tests further on choose between them and the row's own
                    ' columns.
                    Parametros = CStr(Fila(App.Text.LookupTables2.GetString(741581074)))
                    LargoParametro = App.Text.LookupTables.GetString(741581147)
                    AltoParametro = Lookup.DelimiterTable.GetString(741581131)
                    FondoParametro = App.Text.LookupTables3.GetString(741581135)

                    'Parámetros especiales del artículo (clave=valor separados por ;)
                    If Parametros.Trim().Length > 0 And Parametros.IndexOf(App.Text.Lexicon.GetString(741581274)) <> -1 And Parametros <> Lookup.DelimiterTable.GetString(741581164) Then
                        ' Parameters are processed only when the text is not blank, contains the
                        ' table marker, and differs from a table value. After one replacement, the
                        ' text is split on ';' and the loop starts at index 1, so the first
                        ' segment is never read as a key. Each later segment that contains the
                        ' second marker is split on '=', its key is upper-cased and matched
                        ' against three table keys, and the text between the first and second '='
                        ' becomes the override. Example: "x;K1=12;K2=30" gives segments "x",
                        ' "K1=12" and "K2=30", and only the last two are examined.
                        ParametrosNormalizados = Parametros.Replace(App.Text.Tables.GetString(741581288), Lookup.DelimiterTable.GetString(741581292))
                        ListaParametros = ParametrosNormalizados.Split(";"c)
                        For I = 1 To ListaParametros.Length - 1
                            If ListaParametros(I).Trim().Length > 0 And ListaParametros(I).IndexOf(App.Text.LookupTables.GetString(741581272)) <> -1 Then
                                ClaveValor = ListaParametros(I).Split("="c)
                                ' Only the key is upper-cased before matching; the Case values are
                                ' used as stored, so a table key only matches if it is itself
                                ' upper-case. A later segment with a repeated key overwrites the
                                ' earlier value.
                                Select Case ClaveValor(0).ToUpper()
                                    Case App.Text.LookupTables.GetString(741581273)
                                        LargoParametro = ClaveValor(1)
                                    Case App.Text.LookupTables3.GetString(741581087)
                                        AltoParametro = ClaveValor(1)
                                    Case App.Text.Lexicon.GetString(741581256)
                                        FondoParametro = ClaveValor(1)
                                End Select
                            End If
                        Next
                    End If

                    ' AltoEspecial, LargoEspecial and FondoEspecial only change when their row
                    ' column is non-null; otherwise they keep the previous row's value. With an
                    ' override from Parametros, the value they end up holding is that override
                    ' after cambioSeparadorDec. Without one, it is the row's value converted,
                    ' rounded by redondeo with -1, and turned back into text.
                    If Fila(Lookup.LookupTables.GetString(741581169)) IsNot DBNull.Value Then
                        If AltoParametro.Trim().Length > 0 Then
                            AltoEspecial = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(AltoParametro)), -1))
                            AltoEspecial = CStr(DataLayer.DL_General.cambioSeparadorDec(AltoParametro))
                        Else
                            AltoEspecial = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(Fila(App.Text.LookupTables.GetString(741581256))))), -1))
                        End If
                    End If
                    If Fila(App.Text.LookupTables3.GetString(741581177)) IsNot DBNull.Value Then
                        If LargoParametro.Trim().Length > 0 Then
                            LargoEspecial = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(LargoParametro)), -1))
                            LargoEspecial = CStr(DataLayer.DL_General.cambioSeparadorDec(LargoParametro))
                        Else
                            LargoEspecial = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(Fila(App.Text.TextTables.GetString(741581274))))), -1))
                        End If
                    End If
                    If Fila(App.Text.LookupTables2.GetString(741581177)) IsNot DBNull.Value Then
                        If FondoParametro.Trim().Length > 0 Then
                            FondoEspecial = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(FondoParametro)), -1))
                            FondoEspecial = CStr(DataLayer.DL_General.cambioSeparadorDec(FondoParametro))
                        Else
                            FondoEspecial = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(Fila(App.Text.Lexicon.GetString(741581256))))), -1))
                        End If
                    End If
                    ' Current and original dimensions are normalised the same way: decimal
                    ' separator converted, rounded by redondeo with -1, and turned back into text.
                    ' The special checks below compare these strings, so a dimension only counts
                    ' as changed when the two texts differ. A null column leaves the table default
                    ' set in the reset.
                    If Fila(App.Text.Tables.GetString(741581290)) IsNot DBNull.Value Then
                        Alto = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(Fila(App.Text.SymbolTable.GetString(741581152))))), -1))
                    End If
                    If Fila(App.Text.SymbolTable.GetString(741581275)) IsNot DBNull.Value Then
                        Largo = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(Fila(App.Text.LookupTables.GetString(741581172))))), -1))
                    End If
                    If Fila(App.Text.LookupTables.GetString(741581269)) IsNot DBNull.Value Then
                        Fondo = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(Fila(App.Text.TextTables.GetString(741581070))))), -1))
                    End If
                    If Fila(App.Text.TextTables.GetString(741581291)) IsNot DBNull.Value Then
                        AltoOriginal = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(Fila(App.Text.Lexicon.GetString(741581067))))), -1))
                    End If
                    If Fila(App.Text.Lexicon.GetString(741581268)) IsNot DBNull.Value Then
                        LargoOriginal = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(Fila(Lookup.DelimiterTable.GetString(741581291))))), -1))
                    End If
                    If Fila(Lookup.DelimiterTable.GetString(741581290)) IsNot DBNull.Value Then
                        FondoOriginal = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(Fila(Lookup.Delimiters.GetString(741581063))))), -1))
                    End If
                    ' This second Nivel read uses another column and replaces the value read above
                    ' only when that column is non-null.
                    If Fila(Lookup.Delimiters.GetString(741581290)) IsNot DBNull.Value Then
                        Nivel = CInt(Fila(Lookup.LookupTables.GetString(741581067)))
                    End If
                    ' CodigoAgrupacion is not reset per row. A row with a null grouping code
                    ' inherits the code of the last row that had one, and is filtered and written
                    ' under that code.
                    If Fila(App.Text.LookupTables3.GetString(741581113)) IsNot DBNull.Value Then
                        CodigoAgrupacion = CStr(Fila(App.Text.LookupTables2.GetString(741581068)))
                    End If

                    ' A dimension that differs from its original marks the row as special, with
                    ' one flag per dimension. When the raw row type is 1 and Nivel is not 0, the
                    ' override value (LargoEspecial, not Largo) is also queued in the pending
                    ' Aplicar state for a later row's TextoEspecial. Example: Largo "1200" against
                    ' LargoOriginal "1000" on a type-1 row at Nivel 2 sets EsEspecial,
                    ' EsLargoEspecial and AplicarLargo, with LargoAplicado = LargoEspecial.
                    If Largo <> LargoOriginal Then
                        EsEspecial = True
                        EsLargoEspecial = True
                        If TipoElemento = 1 And Nivel <> 0 Then
                            AplicarLargo = True
                            LargoAplicado = LargoEspecial
                        End If
                    End If
                    If Alto <> AltoOriginal Then
                        EsEspecial = True
                        EsAltoEspecial = True
                        If TipoElemento = 1 And Nivel <> 0 Then
                            AplicarAlto = True
                            AltoAplicado = AltoEspecial
                        End If
                    End If
                    If Fondo <> FondoOriginal Then
                        EsEspecial = True
                        EsFondoEspecial = True
                        If TipoElemento = 1 And Nivel <> 0 Then
                            AplicarFondo = True
                            FondoAplicado = FondoEspecial
                        End If
                    End If

                    ' Normalises the row type. A row whose type column is 0 becomes a group (0)
                    ' and re-reads its reference and article code as text. Any other row becomes
                    ' an element (1), unless its catalog is the table-defined one, which keeps the
                    ' raw value. Every row reaching this point is marked for insertion; rows are
                    ' only left out by the missing-file branch or when a group ends up with no
                    ' position slots.
                    InsertarFila = False
                    If Fila(App.Text.SymbolTable.GetString(741581259)) = 0 Then
                        TipoElemento = 0
                        Referencia = Fila(App.Text.LookupTables.GetString(741581251)).ToString()
                        CodigoArticulo = Fila(App.Text.TextTables.GetString(741581179)).ToString()
                    ElseIf Catalogo <> App.Text.Tables.GetString(741581275) Then
                        TipoElemento = 1
                    End If
                    InsertarFila = True
                    ' ListaPosiciones is reset per row, taken from the row or a default. MedidaA,
                    ' MedidaB and Formula only change on non-null values and otherwise carry over
                    ' from earlier rows. Marcado uses CBool, which throws on DBNull, so that
                    ' column must be filled.
                    If Fila(App.Text.LookupTables3.GetString(741581118)) IsNot DBNull.Value Then
                        ListaPosiciones = CStr(Fila(App.Text.LookupTables2.GetString(741581057)))
                    Else
                        ListaPosiciones = App.Text.Tables.GetString(741581146)
                    End If
                    ListaNombres = App.Text.TextTables.GetString(741581123)
                    If Fila(App.Text.Lexicon.GetString(741581082)) IsNot DBNull.Value Then
                        MedidaA = CStr(Fila(Lookup.DelimiterTable.GetString(741581092)))
                    End If
                    If Fila(Lookup.Delimiters.GetString(741581289)) IsNot DBNull.Value Then
                        MedidaB = CStr(Fila(Lookup.LookupTables.GetString(741581076)))
                    End If
                    If Fila(App.Text.LookupTables3.GetString(741581249)) IsNot DBNull.Value Then
                        Formula = CStr(Fila(App.Text.LookupTables2.GetString(741581074)))
                    End If
                    If Fila(App.Text.Tables.GetString(741581113)) IsNot DBNull.Value Then
                        CadenaMedicion = CStr(Fila(App.Text.SymbolTable.GetString(741581270)))
                    End If
                    Marcado = CBool(Fila(App.Text.LookupTables.GetString(741581289)))

                    'Buscamos el archivo del catálogo en el directorio de catálogos
                    Directorio = New DirectoryInfo(App.Text.SharedState.gg_rutaCatalogosLanneRix)
                    ' Searches the catalog directory using the lower-cased catalog code plus a
                    ' table suffix as the GetFiles pattern. Each match is split on '_', and only
                    ' names with exactly three parts are used: part 0 becomes Fabricante, part 1
                    ' becomes CodigoCatalogo and the key for getIdCatalogo, and the three trimmed
                    ' parts are joined into ArchivoCatalogo. With several usable matches, the last
                    ' one enumerated wins, and GetFiles does not guarantee an order. Example:
                    ' "a_b_c" gives Fabricante "a". A missing directory throws and aborts the
                    ' import.
                    Archivos = Directorio.GetFiles(Catalogo.Trim().ToLower() & App.Text.LookupTables2.GetString(741581290))
                    PartesNombre = Nothing
                    Fabricante = String.Empty
                    CodigoCatalogo = String.Empty
                    For Each Archivo In Archivos
                        PartesNombre = Archivo.Name.Split("_"c)
                        If PartesNombre.Length = 3 Then
                            ArchivoCatalogo = PartesNombre(0).Trim() & Lookup.DelimiterTable.GetString(741581274) & PartesNombre(1).Trim() & App.Text.TextTables.GetString(741581257) & PartesNombre(2).Trim()
                            ' IdCatalogo comes from getIdCatalogo using the middle part of the
                            ' file name. It is not reset per row, so a row with no usable file
                            ' keeps the previous row's id.
                            IdCatalogo = DataLayer.DL_General.getIdCatalogo(PartesNombre(1).Trim())
                            Fabricante = PartesNombre(0).Trim()
                            CodigoCatalogo = PartesNombre(1).Trim()
                        End If
                    Next

                    ' The row is processed when a file was found, or when the catalog equals a
                    ' table-defined value; any other row falls to the not-found branch and is not
                    ' imported. Inside, a second table value skips opening the catalog and calling
                    ' getDatosDLS, and such a row is inserted straight from its own values.
                    If ArchivoCatalogo <> App.Text.LookupTables3.GetString(741581135) Or Catalogo = App.Text.LookupTables2.GetString(741581291) Then
                        If Catalogo <> Lookup.LookupTables.GetString(741581268) Then
                            ' The connection returned by Conexion is stored in the shared
                            ' gg_cnCatalogo. Every catalog query below uses it, and the end of the
                            ' method closes and disposes it.
                            App.Text.SharedState.gg_cnCatalogo = DataLayer.DL_General.Conexion(ArchivoCatalogo, False)
                            ' actualizarDatosFabricante runs once per catalog file per import. The
                            ' file is added to CatalogosActualizados right after the call, so
                            ' later rows of the same file skip it.
                            If CatalogosActualizados.IndexOf(ArchivoCatalogo) = -1 Then
                                DataLayer.DL_General.actualizarDatosFabricante(ArchivoCatalogo, Fabricante)
                                CatalogosActualizados.Add(ArchivoCatalogo)
                            End If
                            ' Each catalog's display name is looked up once and cached in
                            ' NombresCatalogo. The first row of a catalog decides
                            ' CatalogoCompleto. If comprobarTablasBBDD returns False, or the count
                            ' query returns 0, the name comes from one scalar query and
                            ' CatalogoCompleto is False; otherwise another query supplies the name
                            ' and it is True. DBNull and Nothing results are replaced with table
                            ' defaults. Later rows of the same catalog take the Else branch and
                            ' pass True. Keys are trimmed and upper-cased, so " abc " and "ABC"
                            ' share one entry.
                            If Not NombresCatalogo.ContainsKey(Catalogo.Trim().ToUpper()) Then
                                If Not DataLayer.DL_UtilBBDD.comprobarTablasBBDD(App.Text.SharedState.gg_cnCatalogo, Lookup.LookupTables.GetString(741581269)) Then
                                    NombreCatalogo = Lookup.DelimiterTable.GetString(741581131)
                                    App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnCatalogo.CreateCommand()
                                    App.Text.SharedState.CurrentCommand.CommandText = App.Text.LookupTables3.GetString(741581279)
                                    ValorNombre1 = App.Text.SharedState.CurrentCommand.ExecuteScalar()
                                    If ValorNombre1 Is DBNull.Value Then
                                        ValorNombre1 = App.Text.LookupTables.GetString(741581147)
                                    ElseIf ValorNombre1 Is Nothing Then
                                        ValorNombre1 = App.Text.LookupTables2.GetString(741581151)
                                    End If
                                    NombresCatalogo.Add(Catalogo.Trim().ToUpper(), ValorNombre1)
                                    CatalogoCompleto = False
                                Else
                                    App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnCatalogo.CreateCommand()
                                    App.Text.SharedState.CurrentCommand.CommandText = App.Text.LookupTables3.GetString(741581277)
                                    NumRegistros = App.Text.SharedState.CurrentCommand.ExecuteScalar()
                                    If NumRegistros = 0 Then
                                        NombreCatalogo = Lookup.DelimiterTable.GetString(741581131)
                                        App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnCatalogo.CreateCommand()
                                        App.Text.SharedState.CurrentCommand.CommandText = App.Text.LookupTables3.GetString(741581279)
                                        ValorNombre2 = App.Text.SharedState.CurrentCommand.ExecuteScalar()
                                        If ValorNombre2 Is DBNull.Value Then
                                            ValorNombre2 = App.Text.LookupTables.GetString(741581147)
                                        ElseIf ValorNombre2 Is Nothing Then
                                            ValorNombre2 = App.Text.LookupTables2.GetString(741581151)
                                        End If
                                        NombresCatalogo.Add(Catalogo.Trim().ToUpper(), ValorNombre2)
                                        CatalogoCompleto = False
                                    Else
                                        NombreCatalogo = App.Text.SymbolTable.GetString(741581149)
                                        App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnCatalogo.CreateCommand()
                                        App.Text.SharedState.CurrentCommand.CommandText = App.Text.Lexicon.GetString(741581294)
                                        ValorNombre3 = App.Text.SharedState.CurrentCommand.ExecuteScalar()
                                        If ValorNombre3 Is DBNull.Value Then
                                            ValorNombre3 = App.Text.LookupTables3.GetString(741581135)
                                        ElseIf ValorNombre3 Is Nothing Then
                                            ValorNombre3 = Lookup.DelimiterTable.GetString(741581131)
                                        End If
                                        NombresCatalogo.Add(Catalogo.Trim().ToUpper(), ValorNombre3)
                                        CatalogoCompleto = True
                                    End If
                                End If
                            Else
                                CatalogoCompleto = True
                            End If

                            ' Type 0 rows are groups. Their positions, codes and totals are built
                            ' from the catalog and from element rows already in DtImportacion,
                            ' then passed through getDatosDLS and aplicaParametros.
                            If TipoElemento = 0 Then
                                'Grupo: se calculan las posiciones y los importes de sus elementos
                                ImporteTotal = 0
                                ImporteTotalA = 0
                                ImporteTotalB = 0
                                CodigoSeleccionado = App.Text.TextTables.GetString(741581123)
                                ListaCodigos = Lookup.Delimiters.GetString(741581135)
                                SumarHijos = False
                                DescripcionGrupo = Lookup.Delimiters.GetString(741581135)
                                Posiciones = Nothing
                                Nombres = Nothing
                                Posicion = Lookup.LookupTables.GetString(741581125)
                                Try
                                    ' SumarHijos decides whether child sums are added to a group
                                    ' that has points of its own. It is read only when
                                    ' comprobarColumnasBBDD returns True, opening the shared
                                    ' connection first if it is closed. Any error here is
                                    ' swallowed and leaves SumarHijos False.
                                    If DataLayer.DL_UtilBBDD.comprobarColumnasBBDD(App.Text.SharedState.gg_cnCatalogo, App.Text.LookupTables3.GetString(741581272), App.Text.TextTables.GetString(741581309)) Then
                                        If App.Text.SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then
                                            App.Text.SharedState.gg_cnCatalogo.Open()
                                        End If
                                        App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnCatalogo.CreateCommand()
                                        App.Text.SharedState.CurrentCommand.CommandText = App.Text.LookupTables3.GetString(741581273)
                                        ValorSumar = App.Text.SharedState.CurrentCommand.ExecuteScalar()
                                        If ValorSumar IsNot DBNull.Value AndAlso ValorSumar IsNot Nothing Then
                                            SumarHijos = CBool(ValorSumar)
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try
                                Try
                                    ' Codigos gathers the distinct, non-blank values of one column
                                    ' from already imported rows of this group and budget that
                                    ' contain at least one of three markers. CodigoSeleccionado is
                                    ' then chosen. The first code passing the combined test ends
                                    ' the search; otherwise, codes passing either of two other
                                    ' tests are appended with separators, and the search stops
                                    ' once the selection holds both required markers. The filter
                                    ' is built by concatenating CodigoAgrupacion and
                                    ' g_id_presupuesto into a Select expression.
                                    FiltroCodigos = App.Text.LookupTables.GetString(741581283) & CodigoAgrupacion & Lookup.DelimiterTable.GetString(741581285) & g_id_presupuesto
                                    Codigos = New ArrayList()
                                    For Each FilaCodigo In DtImportacion.Select(FiltroCodigos)
                                        ValorCodigo = FilaCodigo(App.Text.LookupTables3.GetString(741581260))
                                        ' ArrayList.IndexOf compares with Equals, so two equal
                                        ' strings count as the same code. Each distinct code is
                                        ' kept once, in the order it was first seen.
                                        If ValorCodigo IsNot DBNull.Value AndAlso ValorCodigo IsNot Nothing AndAlso CStr(ValorCodigo).Trim().Length > 0 AndAlso (CStr(ValorCodigo).IndexOf(App.Text.LookupTables3.GetString(741581251)) <> -1 Or (CStr(ValorCodigo).IndexOf(Lookup.DelimiterTable.GetString(741581115)) <> -1 Or CStr(ValorCodigo).IndexOf(App.Text.LookupTables.GetString(741581294)) <> -1)) AndAlso Codigos.IndexOf(ValorCodigo) = -1 Then
                                            Codigos.Add(ValorCodigo)
                                        End If
                                    Next
                                    For Each Codigo In Codigos
                                        If Codigo.IndexOf(App.Text.TextTables.GetString(741581285)) <> -1 And (Codigo.IndexOf(Lookup.DelimiterTable.GetString(741581115)) <> -1 Or Codigo.IndexOf(Lookup.LookupTables.GetString(741581275)) <> -1) Then
                                            CodigoSeleccionado = Codigo
                                            Exit For
                                        End If
                                        If Codigo.IndexOf(Lookup.Delimiters.GetString(741581309)) <> -1 And CodigoSeleccionado.IndexOf(App.Text.LookupTables3.GetString(741581251)) = -1 Then
                                            If CodigoSeleccionado.Trim().Length = 0 Then
                                                CodigoSeleccionado = Codigo
                                            Else
                                                CodigoSeleccionado = CodigoSeleccionado & App.Text.LookupTables2.GetString(741581090) & Codigo
                                            End If
                                        End If
                                        If (Codigo.IndexOf(App.Text.TextTables.GetString(741581306)) <> -1 Or Codigo.IndexOf(Lookup.DelimiterTable.GetString(741581113)) <> -1) And (CodigoSeleccionado.IndexOf(Lookup.Delimiters.GetString(741581307)) = -1 And CodigoSeleccionado.IndexOf(App.Text.SymbolTable.GetString(741581264)) = -1) Then
                                            If CodigoSeleccionado.Trim().Length = 0 Then
                                                CodigoSeleccionado = Codigo
                                            Else
                                                CodigoSeleccionado = CodigoSeleccionado & App.Text.SymbolTable.GetString(741581289) & Codigo
                                            End If
                                        End If
                                        If CodigoSeleccionado.IndexOf(Lookup.DelimiterTable.GetString(741581311)) <> -1 And (CodigoSeleccionado.IndexOf(Lookup.LookupTables.GetString(741581266)) <> -1 Or CodigoSeleccionado.IndexOf(App.Text.LookupTables2.GetString(741581289)) <> -1) Then
                                            Exit For
                                        End If
                                    Next
                                    ' ListaCodigos starts from its table default and receives
                                    ' every collected code: the first appended directly, the rest
                                    ' behind a table separator. This list does not depend on which
                                    ' code was selected.
                                    EsPrimerCodigo = True
                                    For Each CodigoLista In Codigos
                                        If EsPrimerCodigo Then
                                            ListaCodigos &= CodigoLista
                                            EsPrimerCodigo = False
                                        Else
                                            ListaCodigos = ListaCodigos & App.Text.TextTables.GetString(741581281) & CodigoLista
                                        End If
                                    Next
                                Catch ex As Exception
                                    ' Any failure while collecting codes, such as a filter
                                    ' expression Select cannot parse, is logged with the method
                                    ' name and resets CodigoSeleccionado and ListaCodigos. The
                                    ' group then continues with default codes instead of aborting
                                    ' the import.
                                    DataLayer.DL_General.escribirFicheroLog(Lookup.LookupTables.GetString(741581130) & ex.TargetSite.Name & App.Text.Tables.GetString(741581124) & ex.ToString())
                                    CodigoSeleccionado = App.Text.TextTables.GetString(741581123)
                                    ListaCodigos = Lookup.Delimiters.GetString(741581135)
                                End Try

                                ' FilasGrupo comes from the source table Ds, not from
                                ' DtImportacion. It therefore includes rows of this group that
                                ' appear later in the source or were skipped, and it is sorted by
                                ' a table-defined expression.
                                FilasGrupo = Ds.Tables(0).Select(Lookup.LookupTables.GetString(741581274) & CodigoAgrupacion, Lookup.DelimiterTable.GetString(741581177))
                                NumFilas = FilasGrupo.Length
                                App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnCatalogo.CreateCommand()
                                ' IdGrupo is read with the article code concatenated into the
                                ' query text. When no row matches, ExecuteScalar returns Nothing
                                ' and CInt turns it into 0; a DBNull result makes CInt throw.
                                App.Text.SharedState.CurrentCommand.CommandText = Lookup.LookupTables.GetString(741581291) & CodigoArticulo & App.Text.Tables.GetString(741581296)
                                IdGrupo = CInt(App.Text.SharedState.CurrentCommand.ExecuteScalar())
                                ' The same command object is reused with new text to count the
                                ' group's positions. NumPosiciones stays an Object and is compared
                                ' with NumFilas through late binding.
                                App.Text.SharedState.CurrentCommand.CommandText = App.Text.TextTables.GetString(741581301) & IdGrupo
                                NumPosiciones = App.Text.SharedState.CurrentCommand.ExecuteScalar()
                                ' NumFilas becomes the larger of the group's row count and the
                                ' catalog's position count. ReDim with that bound creates NumFilas
                                ' + 1 slots, indexed 0 through NumFilas. Example: 3 group rows and
                                ' 5 positions give arrays of 6 slots. When both counts are 0, the
                                ' arrays stay Nothing and the group row is skipped below without
                                ' being inserted.
                                If NumFilas < NumPosiciones Then
                                    NumFilas = CInt(NumPosiciones)
                                End If
                                If NumFilas > 0 Then
                                    ReDim Posiciones(NumFilas)
                                    ReDim Nombres(NumFilas)
                                End If
                                Excepciones = New ArrayList(0)
                                ' Places each member row of the group into the Posiciones and
                                ' Nombres arrays. The first member whose own grouping code equals
                                ' CodigoAgrupacion supplies DescripcionGrupo. Members whose tested
                                ' column is null are ignored; for the others, the catalog is asked
                                ' for the position of that member's article code.
                                For Each FilaGrupo In FilasGrupo
                                    If App.Text.SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then
                                        App.Text.SharedState.gg_cnCatalogo.Open()
                                    End If
                                    If DescripcionGrupo.Trim().Length = 0 AndAlso CStr(FilaGrupo(App.Text.Lexicon.GetString(741581287))) = CodigoAgrupacion Then
                                        DescripcionGrupo = CStr(FilaGrupo(Lookup.Delimiters.GetString(741581083)))
                                    End If
                                    If FilaGrupo(Lookup.LookupTables.GetString(741581153)) IsNot DBNull.Value Then
                                        App.Text.SharedState.CurrentCommand.CommandText = Lookup.LookupTables.GetString(741581286) & CodigoArticulo & Lookup.DelimiterTable.GetString(741581309) & Lookup.DelimiterTable.GetString(741581306) & Lookup.DelimiterTable.GetString(741581307) & FilaGrupo(App.Text.TextTables.GetString(741581178)) & App.Text.LookupTables3.GetString(741581294)
                                        ' When the catalog returns a position, the member goes
                                        ' into that slot, or into the next free one if it is
                                        ' taken: if slot 2 is filled and slot 3 is empty, the
                                        ' member lands in 3. The slot gets the member's values
                                        ' when its value column is non-null, and table defaults
                                        ' otherwise. A member with no position is added to
                                        ' Excepciones as its code and value joined by a table
                                        ' separator; unless Excepciones is cleared below, this
                                        ' later sets EsConjunto.
                                        Posicion = CStr(App.Text.SharedState.CurrentCommand.ExecuteScalar())
                                        If Posicion IsNot Nothing Then
                                            Do While Posiciones(CInt(Posicion)) IsNot Nothing
                                                Posicion = CStr(CDbl(Posicion) + 1)
                                            Loop
                                            If FilaGrupo(App.Text.Lexicon.GetString(741581105)) IsNot Nothing And FilaGrupo(Lookup.Delimiters.GetString(741581270)) IsNot DBNull.Value Then
                                                Posiciones(CInt(Posicion)) = CStr(FilaGrupo(App.Text.LookupTables.GetString(741581175)))
                                                Nombres(CInt(Posicion)) = CStr(FilaGrupo(Lookup.DelimiterTable.GetString(741581264)))
                                            Else
                                                Posiciones(CInt(Posicion)) = App.Text.LookupTables3.GetString(741581135)
                                                Nombres(CInt(Posicion)) = App.Text.TextTables.GetString(741581123)
                                            End If
                                        Else
                                            Excepciones.Add(FilaGrupo(App.Text.SymbolTable.GetString(741581310)) & App.Text.SymbolTable.GetString(741581282) & FilaGrupo(App.Text.LookupTables2.GetString(741581068)))
                                        End If
                                    End If
                                Next
                                ' No slots means the group had neither positions nor members. The
                                ' group row is then skipped entirely, including the insert, error
                                ' collection and the per-row liberaMemoria call.
                                If Posiciones Is Nothing Then
                                    Continue For
                                End If
                                ListaPosiciones = App.Text.LookupTables.GetString(741581147)
                                ListaNombres = Lookup.DelimiterTable.GetString(741581131)
                                ' Fills empty slots from the catalog. The position id for IdGrupo
                                ' and the slot index gives a character count, and the slot gets a
                                ' filler made of a table prefix followed by that many repeats of a
                                ' table string; a count of 3 gives the prefix plus three repeats.
                                ' The names for that position are loaded into DsNombres and
                                ' joined, each followed by a separator, and are only stored when
                                ' the result is not blank. Slot 0 is queried like any other.
                                For IndicePosicion = 0 To Posiciones.Length - 1
                                    If Posiciones(IndicePosicion) Is Nothing Then
                                        App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnCatalogo.CreateCommand()
                                        App.Text.SharedState.CurrentCommand.CommandText = App.Text.LookupTables.GetString(741581298) & IdGrupo & App.Text.Tables.GetString(741581188) & IndicePosicion
                                        IdPosicion = CInt(App.Text.SharedState.CurrentCommand.ExecuteScalar())
                                        App.Text.SharedState.CurrentCommand.CommandText = Lookup.Delimiters.GetString(741581296) & IdPosicion
                                        NumCaracteres = CInt(App.Text.SharedState.CurrentCommand.ExecuteScalar())
                                        Relleno = Lookup.LookupTables.GetString(741581125)
                                        For J = 0 To NumCaracteres - 1
                                            Relleno &= Lookup.LookupTables.GetString(741581280)
                                        Next
                                        Posiciones(IndicePosicion) = Relleno
                                        DsNombres = New DataSet()
                                        ' Each lookup builds its own OleDbDataAdapter on the
                                        ' shared catalog connection and disposes it and its select
                                        ' command right after Fill. DsNombres is recreated for
                                        ' every empty slot, so names from one slot never mix with
                                        ' another's.
                                        Adaptador = New OleDbDataAdapter(App.Text.LookupTables2.GetString(741581303) & IdPosicion & Lookup.LookupTables.GetString(741581310), App.Text.SharedState.gg_cnCatalogo)
                                        Adaptador.Fill(DsNombres, App.Text.SymbolTable.GetString(741581291))
                                        Adaptador.SelectCommand.Dispose()
                                        Adaptador.Dispose()
                                        NombresPosicion = App.Text.Tables.GetString(741581146)
                                        For Each FilaNombre In DsNombres.Tables(Lookup.Delimiters.GetString(741581306)).Rows
                                            NombresPosicion = NombresPosicion & FilaNombre(App.Text.Lexicon.GetString(741581058)) & App.Text.LookupTables2.GetString(741581155)
                                        Next
                                        If NombresPosicion.Trim().Length > 0 Then
                                            Nombres(IndicePosicion) = NombresPosicion
                                        End If
                                    End If
                                Next
                                ' Joins the slots in index order, each preceded by a separator,
                                ' trimming after every step. A Nothing entry in Nombres
                                ' contributes empty text.
                                For Each TextoPosicion In Posiciones
                                    ListaPosiciones = (ListaPosiciones & App.Text.Lexicon.GetString(741581163) & TextoPosicion).Trim()
                                Next
                                For Each TextoNombre In Nombres
                                    ListaNombres = (ListaNombres & App.Text.TextTables.GetString(741581152) & TextoNombre).Trim()
                                Next
                                ' getFuncion returns the calculation function for this group and
                                ' catalog. When it is blank, Excepciones is emptied, so the totals
                                ' come from the grouped path even if some members had no position.
                                FuncionCalculo = DataLayer.DL_General.getFuncion(CStr(IdGrupo), Fabricante & App.Text.SymbolTable.GetString(741581108) & CodigoCatalogo)
                                If FuncionCalculo.ToString().Trim().Length = 0 Then
                                    Excepciones = New ArrayList(0)
                                End If
                                Filtro = String.Empty
                                EsPrimero = True
                                PrimerCodigo = String.Empty
                                ' The Hijos and Conjunto accumulators start from table text parsed
                                ' with CDbl under the current culture; the Agrupados accumulators
                                ' start at 0.
                                SumaPuntosHijos = CDbl(App.Text.LookupTables2.GetString(741581166))
                                SumaImporteHijos = CDbl(Lookup.LookupTables.GetString(741581142))
                                SumaImporteAHijos = CDbl(Lookup.DelimiterTable.GetString(741581164))
                                SumaImporteBHijos = CDbl(App.Text.TextTables.GetString(741581166))
                                SumaImporteConjunto = CDbl(App.Text.SymbolTable.GetString(741581141))
                                SumaPuntosConjunto = CDbl(App.Text.LookupTables2.GetString(741581166))
                                SumaImporteAConjunto = CDbl(Lookup.LookupTables.GetString(741581142))
                                SumaImporteBConjunto = CDbl(Lookup.DelimiterTable.GetString(741581164))
                                SumaPuntosAgrupados = 0
                                SumaImporteAgrupados = 0
                                SumaImporteAAgrupados = 0
                                SumaImporteBAgrupados = 0
                                FiltroExcepciones = App.Text.LookupTables2.GetString(741581151)
                                SumaEspecialAgrupados = 0
                                SumaEspecialAuxAgrupados = 0
                                ' The set path. The first exception's code starts Filtro and
                                ' becomes PrimerCodigo, and each exception's value is appended to
                                ' both Filtro and FiltroExcepciones with separators from the
                                ' tables; FiltroExcepciones is then closed with a table suffix.
                                ' The first Select sums points and the three amounts of the
                                ' matching child rows. The second sums the set rows for
                                ' PrimerCodigo, narrowed by FiltroExcepciones. Both only see rows
                                ' added to DtImportacion before this group row.
                                If Excepciones.Count > 0 Then
                                    EsConjunto = True
                                    For Each Excepcion In Excepciones
                                        ' Each exception string is split on '|': part 0 is used as
                                        ' the code and part 1 as the value.
                                        PartesExcepcion = Excepcion.Split("|"c)
                                        If EsPrimero Then
                                            Filtro = Lookup.LookupTables.GetString(741581274) & PartesExcepcion(0)
                                            PrimerCodigo = PartesExcepcion(0)
                                            EsPrimero = False
                                        End If
                                        Filtro = Filtro & App.Text.Tables.GetString(741581215) & PartesExcepcion(1)
                                        If FiltroExcepciones.Length = 0 Then
                                            FiltroExcepciones = FiltroExcepciones & App.Text.LookupTables.GetString(741581197) & PartesExcepcion(1)
                                        Else
                                            FiltroExcepciones = FiltroExcepciones & App.Text.LookupTables.GetString(741581195) & PartesExcepcion(1)
                                        End If
                                    Next
                                    If FiltroExcepciones.Length > 0 Then
                                        FiltroExcepciones &= App.Text.LookupTables3.GetString(741581287)
                                    End If
                                    Filtro = Filtro & App.Text.Lexicon.GetString(741581300) & g_id_presupuesto
                                    For Each FilaHijo In DtImportacion.Select(Filtro)
                                        SumaPuntosHijos += FilaHijo(Lookup.LookupTables.GetString(741581087))
                                        SumaImporteHijos += FilaHijo(Lookup.Delimiters.GetString(741581264))
                                        SumaImporteAHijos += FilaHijo(Lookup.DelimiterTable.GetString(741581073))
                                        SumaImporteBHijos += FilaHijo(App.Text.Lexicon.GetString(741581062))
                                    Next
                                    ImporteTotal = 0
                                    Filtro = App.Text.TextTables.GetString(741581193) & PrimerCodigo & App.Text.LookupTables3.GetString(741581292) & g_id_presupuesto & FiltroExcepciones
                                    For Each FilaConjunto In DtImportacion.Select(Filtro)
                                        SumaImporteConjunto += FilaConjunto(App.Text.LookupTables3.GetString(741581282))
                                        SumaPuntosConjunto += FilaConjunto(Lookup.LookupTables.GetString(741581087))
                                        SumaImporteAConjunto += FilaConjunto(Lookup.Delimiters.GetString(741581258))
                                        SumaImporteBConjunto += FilaConjunto(Lookup.DelimiterTable.GetString(741581060))
                                    Next
                                Else
                                    ' Without exceptions, the group totals are the sums over
                                    ' already imported rows that carry this grouping code and
                                    ' budget. This includes the special amounts, which are only
                                    ' used when the group has no points of its own.
                                    Filtro = App.Text.SymbolTable.GetString(741581294) & CodigoAgrupacion & App.Text.Lexicon.GetString(741581300) & g_id_presupuesto
                                    For Each FilaAgrupada In DtImportacion.Select(Filtro)
                                        SumaImporteAgrupados += FilaAgrupada(Lookup.LookupTables.GetString(741581163))
                                        SumaPuntosAgrupados += FilaAgrupada(Lookup.Delimiters.GetString(741581310))
                                        SumaImporteAAgrupados += FilaAgrupada(Lookup.DelimiterTable.GetString(741581073))
                                        SumaImporteBAgrupados += FilaAgrupada(App.Text.Lexicon.GetString(741581062))
                                        SumaEspecialAgrupados += FilaAgrupada(App.Text.TextTables.GetString(741581065))
                                        SumaEspecialAuxAgrupados += FilaAgrupada(App.Text.LookupTables.GetString(741581066))
                                    Next
                                End If

                                Datos = Nothing
                                ' For a group, getDatosDLS receives ListaNombres,
                                ' DescripcionGrupo, CodigoSeleccionado and ListaCodigos in the
                                ' argument positions where the element call passes
                                ' ListaPosiciones, Formula and CadenaMedicion twice. The returned
                                ' Datos supplies the flags, special names, functions, point
                                ' values, plus, unit, measurement, positions text and special
                                ' amount used below.
                                Datos = DataLayer.DL_General.getDatosDLS(ArchivoCatalogo, Fabricante, CodigoCatalogo, CodigoArticulo, ListaNombres, MedidaA, MedidaB, Alto, Largo, Fondo, AltoOriginal, LargoOriginal, FondoOriginal, DescripcionGrupo, EsEspecial, App.Text.Tables.GetString(741581210), CatalogoCompleto, CodigoSeleccionado, ListaCodigos, EsAltoEspecial, EsLargoEspecial, EsFondoEspecial)
                                IgnoraIncremento = Datos.GetIgnoresSpecialIncrement()
                                NombreLargoEspecial = Datos.GetSpecialLengthName()
                                NombreAltoEspecial = Datos.GetSpecialHeightName()
                                NombreFondoEspecial = Datos.GetSpecialDepthName()
                                FuncionAuxiliar = Datos.GetAuxFunction()
                                FuncionCalculo = Datos.GetCalculateFunction()
                                EsDecodata = Datos.GetIsDecodata()
                                Puntos = Datos.GetPointValue()
                                Plus = Datos.GetPlus()
                                PuntosMinimo = Datos.GetMinimumPointValue()
                                PuntosMaximo = Datos.GetMaximumPointValue()
                                ' The unit and measurement from Datos replace the current values
                                ' only when they differ from table defaults. A unit equal to the
                                ' default is replaced by another table value.
                                If Datos.GetUnit() <> App.Text.Tables.GetString(741581146) Then
                                    Unidad = Datos.GetUnit()
                                Else
                                    Unidad = Lookup.DelimiterTable.GetString(741581131)
                                End If
                                If Datos.GetMeasurement() <> App.Text.SymbolTable.GetString(741581149) Then
                                    Medicion = Datos.GetMeasurement()
                                End If
                                TextoPosiciones = Datos.GetPositionsText()
                                ImporteEspecial = Datos.GetSpecialAmount()
                                ' aplicaParametros receives the article code for groups (elements
                                ' pass Referencia) plus CodeBox.Text. The group's Importe, Puntos
                                ' and ImporteEspecial as they stand after this call are what get
                                ' combined with the sums below.
                                DataLayer.DL_General.aplicaParametros(Catalogo, CodigoArticulo, Puntos, Plus, PuntosMinimo, PuntosMaximo, Importe, ImporteA, ImporteB, EsEspecial, EsLargoEspecial, EsAltoEspecial, EsFondoEspecial, IgnoraIncremento, Medicion, CodeBox.Text, TipoMedida, CStr(Unidades), Unidad, App.Text.LookupTables3.GetString(741581168), ImporteEspecial, ImporteEspecialAux, True, True)
                                ' PuntosTotal is taken from the group's own points before any
                                ' child sums are added. It is only recomputed in the branch where
                                ' the group has no points of its own. ImporteTotal starts as the
                                ' group's own Importe.
                                ImporteTotal = Importe
                                PuntosTotal = Puntos + ImporteEspecial
                                ' Combination rules with exceptions: with no own points, totals
                                ' are child plus set sums; with own points and SumarHijos, own
                                ' values plus child and set sums; otherwise, own values plus set
                                ' sums only. Example: 20 own points, children 10 and set 5 gives
                                ' 35 with SumarHijos and 25 without; with 0 own points it gives
                                ' 15. Without exceptions: no own points takes the grouped sums and
                                ' special amounts; SumarHijos adds them to the group's own;
                                ' otherwise the group's own values stand. The results are written
                                ' back to Importe, ImporteA and ImporteB.
                                If Excepciones.Count > 0 Then
                                    If Puntos = 0 Then
                                        Puntos = SumaPuntosHijos + SumaPuntosConjunto
                                        ImporteTotal = SumaImporteConjunto + SumaImporteHijos
                                        ImporteTotalA = SumaImporteAConjunto + SumaImporteAHijos
                                        ImporteTotalB = SumaImporteBConjunto + SumaImporteBHijos
                                    ElseIf SumarHijos Then
                                        Puntos += SumaPuntosHijos + SumaPuntosConjunto
                                        ImporteTotal += SumaImporteConjunto + SumaImporteHijos
                                        ImporteTotalA = ImporteA + SumaImporteAConjunto + SumaImporteAHijos
                                        ImporteTotalB = ImporteB + SumaImporteBConjunto + SumaImporteBHijos
                                    Else
                                        Puntos += SumaPuntosConjunto
                                        ImporteTotal += SumaImporteConjunto
                                        ImporteTotalA = ImporteA + SumaImporteAConjunto
                                        ImporteTotalB = ImporteB + SumaImporteBConjunto
                                    End If
                                    Importe = ImporteTotal
                                    ImporteA = ImporteTotalA
                                    ImporteB = ImporteTotalB
                                Else
                                    If Puntos = 0 Then
                                        Puntos = SumaPuntosAgrupados
                                        ImporteTotal = SumaImporteAgrupados
                                        ImporteTotalA = SumaImporteAAgrupados
                                        ImporteTotalB = SumaImporteBAgrupados
                                        PuntosTotal = Puntos + SumaEspecialAgrupados
                                        ImporteEspecial = SumaEspecialAgrupados
                                        ImporteEspecialAux = SumaEspecialAuxAgrupados
                                    ElseIf SumarHijos Then
                                        Puntos += SumaPuntosAgrupados
                                        ImporteTotal += SumaImporteAgrupados
                                        ImporteTotalA = ImporteA + SumaImporteAAgrupados
                                        ImporteTotalB = ImporteB + SumaImporteBAgrupados
                                    Else
                                        ImporteTotalA = ImporteA
                                        ImporteTotalB = ImporteB
                                    End If
                                    Importe = ImporteTotal
                                    ImporteA = ImporteTotalA
                                    ImporteB = ImporteTotalB
                                End If
                                ' Datos can force or cancel each special dimension through its
                                ' special name. One table value turns that dimension's flag and
                                ' EsEspecial on; another turns the flag off and drops the pending
                                ' Aplicar state for that dimension. EsEspecial is only cleared
                                ' when the cancelled dimension was the only special one. For
                                ' example, with Alto and Largo both special, cancelling Alto
                                ' leaves EsEspecial True.
                                If Datos.GetSpecialHeightName() = App.Text.Lexicon.GetString(741581299) Then
                                    EsAltoEspecial = True
                                    EsEspecial = True
                                ElseIf Datos.GetSpecialHeightName() = Lookup.DelimiterTable.GetString(741581199) Then
                                    If EsAltoEspecial And Not EsLargoEspecial And Not EsFondoEspecial Then
                                        EsEspecial = False
                                    End If
                                    EsAltoEspecial = False
                                    AplicarAlto = False
                                End If
                                If Datos.GetSpecialLengthName() = App.Text.LookupTables2.GetString(741581199) Then
                                    EsEspecial = True
                                    EsLargoEspecial = True
                                ElseIf Datos.GetSpecialLengthName() = App.Text.Tables.GetString(741581209) Then
                                    If Not EsAltoEspecial And EsLargoEspecial And Not EsFondoEspecial Then
                                        EsEspecial = False
                                    End If
                                    EsLargoEspecial = False
                                    AplicarLargo = False
                                End If
                                If Datos.GetSpecialDepthName() = App.Text.Lexicon.GetString(741581299) Then
                                    EsEspecial = True
                                    EsFondoEspecial = True
                                ElseIf Datos.GetSpecialDepthName() = Lookup.DelimiterTable.GetString(741581199) Then
                                    If Not EsAltoEspecial And Not EsLargoEspecial And EsFondoEspecial Then
                                        EsEspecial = False
                                    End If
                                    EsFondoEspecial = False
                                    AplicarFondo = False
                                End If
                                ' TextoEspecial is rebuilt only when Datos returns a non-blank
                                ' summary, which also replaces Resumen. For a special row at the
                                ' Nivel given by a table value, each special dimension adds a
                                ' translated label and its value times 100, using the Parametros
                                ' override when one was given and the row's own dimension
                                ' otherwise; a value CDbl reads as 1.2 is written as 120.
                                ' Otherwise, values queued by earlier element rows are written,
                                ' also times 100, at another table-defined Nivel. Each dimension
                                ' written clears its pending flag, so it is reported once.
                                If Datos.GetSummary().Trim().Length > 0 Then
                                    Resumen = Datos.GetSummary()
                                    TextoEspecial = App.Text.Lexicon.GetString(741581126)
                                    If EsEspecial Then
                                        If Nivel = CDbl(Lookup.LookupTables.GetString(741581142)) Then
                                            If EsAltoEspecial Then
                                                If AltoParametro.Trim().Length > 0 Then
                                                    TextoEspecial = TextoEspecial & App.Text.TextTables.GetString(741581152) & DataLayer.DL_General.traducir(App.Text.Lexicon.GetString(741581199)) & Lookup.Delimiters.GetString(741581088) & CStr(CDbl(AltoEspecial) * 100)
                                                Else
                                                    TextoEspecial = TextoEspecial & Lookup.Delimiters.GetString(741581088) & DataLayer.DL_General.traducir(Lookup.LookupTables.GetString(741581302)) & App.Text.LookupTables2.GetString(741581155) & CStr(CDbl(Alto) * 100)
                                                End If
                                                AplicarAlto = False
                                            End If
                                            If EsLargoEspecial Then
                                                If LargoParametro.Trim().Length > 0 Then
                                                    TextoEspecial = TextoEspecial & Lookup.Delimiters.GetString(741581088) & DataLayer.DL_General.traducir(Lookup.LookupTables.GetString(741581299)) & App.Text.LookupTables2.GetString(741581155) & CStr(CDbl(LargoEspecial) * 100)
                                                Else
                                                    TextoEspecial = TextoEspecial & App.Text.LookupTables2.GetString(741581155) & DataLayer.DL_General.traducir(App.Text.Tables.GetString(741581205)) & App.Text.LookupTables.GetString(741581131) & CStr(CDbl(Largo) * 100)
                                                End If
                                                AplicarLargo = False
                                            End If
                                            If EsFondoEspecial Then
                                                If FondoParametro.Trim().Length > 0 Then
                                                    TextoEspecial = TextoEspecial & App.Text.LookupTables2.GetString(741581155) & DataLayer.DL_General.traducir(App.Text.Tables.GetString(741581203)) & App.Text.LookupTables.GetString(741581131) & CStr(CDbl(FondoEspecial) * 100)
                                                Else
                                                    TextoEspecial = TextoEspecial & App.Text.LookupTables.GetString(741581131) & DataLayer.DL_General.traducir(App.Text.TextTables.GetString(741581190)) & Lookup.DelimiterTable.GetString(741581287) & CStr(CDbl(Fondo) * 100)
                                                End If
                                                AplicarFondo = False
                                            End If
                                        End If
                                    ElseIf (AplicarAlto Or AplicarFondo Or AplicarLargo) AndAlso Nivel = CDbl(App.Text.Tables.GetString(741581156)) Then
                                        If AplicarAlto Then
                                            TextoEspecial = TextoEspecial & App.Text.Lexicon.GetString(741581163) & DataLayer.DL_General.traducir(Lookup.DelimiterTable.GetString(741581289)) & Lookup.LookupTables.GetString(741581287) & CStr(CDbl(AltoAplicado) * 100)
                                            AplicarAlto = False
                                        End If
                                        If AplicarLargo Then
                                            TextoEspecial = TextoEspecial & App.Text.LookupTables.GetString(741581131) & DataLayer.DL_General.traducir(App.Text.TextTables.GetString(741581289)) & Lookup.DelimiterTable.GetString(741581287) & CStr(CDbl(LargoAplicado) * 100)
                                            AplicarLargo = False
                                        End If
                                        If AplicarFondo Then
                                            TextoEspecial = TextoEspecial & App.Text.Tables.GetString(741581186) & DataLayer.DL_General.traducir(App.Text.SymbolTable.GetString(741581306)) & App.Text.TextTables.GetString(741581152) & CStr(CDbl(FondoAplicado) * 100)
                                            AplicarFondo = False
                                        End If
                                    End If
                                End If
                            Else
                                'Elemento
                                Datos = DataLayer.DL_General.getDatosDLS(ArchivoCatalogo, Fabricante, CodigoCatalogo, CodigoArticulo, ListaPosiciones, MedidaA, MedidaB, Alto, Largo, Fondo, AltoOriginal, LargoOriginal, FondoOriginal, Formula, EsEspecial, App.Text.Lexicon.GetString(741581188), CatalogoCompleto, CadenaMedicion, CadenaMedicion, EsAltoEspecial, EsLargoEspecial, EsFondoEspecial)
                                ' For an element, the special flags returned by Datos replace
                                ' those found by comparing the row's dimensions. The formula and
                                ' special-name checks below act on these returned flags.
                                EsLargoEspecial = Datos.GetSpecialLength()
                                EsAltoEspecial = Datos.GetSpecialHeight()
                                EsFondoEspecial = Datos.GetSpecialDepth()
                                IgnoraIncremento = Datos.GetIgnoresSpecialIncrement()
                                NombreLargoEspecial = Datos.GetSpecialLengthName()
                                NombreAltoEspecial = Datos.GetSpecialHeightName()
                                NombreFondoEspecial = Datos.GetSpecialDepthName()
                                FuncionAuxiliar = Datos.GetAuxFunction()
                                FuncionCalculo = Datos.GetCalculateFunction()
                                EsDecodata = Datos.GetIsDecodata()
                                ' Applies the same text rules as for groups, with one difference:
                                ' element dimensions are appended as their text, not multiplied by
                                ' 100.
                                If Datos.GetSummary().Trim().Length > 0 Then
                                    Resumen = Datos.GetSummary()
                                    TextoEspecial = App.Text.LookupTables3.GetString(741581135)
                                    If EsEspecial Then
                                        If Nivel = CDbl(App.Text.SymbolTable.GetString(741581141)) Then
                                            If EsAltoEspecial Then
                                                If AltoParametro.Trim().Length > 0 Then
                                                    TextoEspecial = TextoEspecial & Lookup.LookupTables.GetString(741581287) & DataLayer.DL_General.traducir(App.Text.LookupTables3.GetString(741581284)) & App.Text.Tables.GetString(741581186) & AltoEspecial
                                                Else
                                                    TextoEspecial = TextoEspecial & App.Text.Tables.GetString(741581186) & DataLayer.DL_General.traducir(App.Text.SymbolTable.GetString(741581303)) & App.Text.TextTables.GetString(741581152) & Alto
                                                End If
                                                AplicarAlto = False
                                            End If
                                            If EsLargoEspecial Then
                                                If LargoParametro.Trim().Length > 0 Then
                                                    TextoEspecial = TextoEspecial & App.Text.Tables.GetString(741581186) & DataLayer.DL_General.traducir(App.Text.SymbolTable.GetString(741581080)) & App.Text.TextTables.GetString(741581152) & LargoEspecial
                                                Else
                                                    TextoEspecial = TextoEspecial & App.Text.TextTables.GetString(741581152) & DataLayer.DL_General.traducir(App.Text.Lexicon.GetString(741581301)) & Lookup.Delimiters.GetString(741581088) & Largo
                                                End If
                                                AplicarLargo = False
                                            End If
                                            If EsFondoEspecial Then
                                                If FondoParametro.Trim().Length > 0 Then
                                                    TextoEspecial = TextoEspecial & App.Text.TextTables.GetString(741581152) & DataLayer.DL_General.traducir(App.Text.Lexicon.GetString(741581297)) & Lookup.Delimiters.GetString(741581088) & FondoEspecial
                                                Else
                                                    TextoEspecial = TextoEspecial & Lookup.Delimiters.GetString(741581088) & DataLayer.DL_General.traducir(Lookup.LookupTables.GetString(741581271)) & App.Text.LookupTables2.GetString(741581155) & Fondo
                                                End If
                                                AplicarFondo = False
                                            End If
                                        End If
                                    ElseIf (AplicarAlto Or AplicarFondo Or AplicarLargo) AndAlso Nivel = CDbl(App.Text.Lexicon.GetString(741581137)) Then
                                        If AplicarAlto Then
                                            TextoEspecial = TextoEspecial & App.Text.LookupTables3.GetString(741581278) & DataLayer.DL_General.traducir(App.Text.LookupTables2.GetString(741581299)) & App.Text.SymbolTable.GetString(741581072) & AltoAplicado
                                            AplicarAlto = False
                                        End If
                                        If AplicarLargo Then
                                            TextoEspecial = TextoEspecial & Lookup.Delimiters.GetString(741581088) & DataLayer.DL_General.traducir(Lookup.LookupTables.GetString(741581299)) & App.Text.LookupTables2.GetString(741581155) & LargoAplicado
                                            AplicarLargo = False
                                        End If
                                        If AplicarFondo Then
                                            TextoEspecial = TextoEspecial & App.Text.Lexicon.GetString(741581163) & DataLayer.DL_General.traducir(Lookup.DelimiterTable.GetString(741581094)) & Lookup.LookupTables.GetString(741581287) & FondoAplicado
                                            AplicarFondo = False
                                        End If
                                    End If
                                End If
                                ' When both the row's Formula and the measurement formula from
                                ' Datos are set and differ from table defaults, any special
                                ' dimension whose table marker appears in the measurement formula
                                ' stops counting as special. If none remains, the row is no longer
                                ' special.
                                If (Formula.Trim().Length > 0 And Formula.Trim() <> App.Text.SymbolTable.GetString(741581141)) AndAlso (Datos.GetMeasurementFormula().Trim().Length > 0 And Datos.GetMeasurementFormula().Trim() <> Lookup.Delimiters.GetString(741581167)) Then
                                    If EsLargoEspecial AndAlso Datos.GetMeasurementFormula().IndexOf(Lookup.DelimiterTable.GetString(741581271)) > -1 Then
                                        EsLargoEspecial = False
                                    End If
                                    If EsAltoEspecial AndAlso Datos.GetMeasurementFormula().IndexOf(App.Text.LookupTables3.GetString(741581087)) > -1 Then
                                        EsAltoEspecial = False
                                    End If
                                    If EsFondoEspecial AndAlso Datos.GetMeasurementFormula().IndexOf(App.Text.SymbolTable.GetString(741581182)) > -1 Then
                                        EsFondoEspecial = False
                                    End If
                                    If Not EsLargoEspecial And Not EsAltoEspecial And Not EsFondoEspecial Then
                                        EsEspecial = False
                                    End If
                                End If
                                ' Special names from Datos override the flags as they do for
                                ' groups, but for elements the pending Aplicar state is left
                                ' untouched.
                                If Datos.GetSpecialHeightName() = Lookup.Delimiters.GetString(741581200) Then
                                    EsAltoEspecial = True
                                    EsEspecial = True
                                ElseIf Datos.GetSpecialHeightName() = Lookup.LookupTables.GetString(741581285) Then
                                    If EsAltoEspecial And Not EsLargoEspecial And Not EsFondoEspecial Then
                                        EsEspecial = False
                                    End If
                                    EsAltoEspecial = False
                                End If
                                If Datos.GetSpecialLengthName() = App.Text.Lexicon.GetString(741581299) Then
                                    EsEspecial = True
                                    EsLargoEspecial = True
                                ElseIf Datos.GetSpecialLengthName() = Lookup.DelimiterTable.GetString(741581199) Then
                                    If Not EsAltoEspecial And EsLargoEspecial And Not EsFondoEspecial Then
                                        EsEspecial = False
                                    End If
                                    EsLargoEspecial = False
                                End If
                                If Datos.GetSpecialDepthName() = App.Text.LookupTables.GetString(741581307) Then
                                    EsEspecial = True
                                    EsFondoEspecial = True
                                ElseIf Datos.GetSpecialDepthName() = App.Text.TextTables.GetString(741581198) Then
                                    If Not EsAltoEspecial And Not EsLargoEspecial And EsFondoEspecial Then
                                        EsEspecial = False
                                    End If
                                    EsFondoEspecial = False
                                End If
                                ' An element's points come from Datos, falling back to the row's
                                ' Importe when Datos reports 0; for example, Importe 45 with a
                                ' point value of 0 gives 45 points.
                                If Datos.GetPointValue() = 0 Then
                                    Puntos = Importe
                                Else
                                    Puntos = Datos.GetPointValue()
                                End If
                                Plus = Datos.GetPlus()
                                PuntosMinimo = Datos.GetMinimumPointValue()
                                PuntosMaximo = Datos.GetMaximumPointValue()
                                If Datos.GetUnit() <> App.Text.Tables.GetString(741581146) Then
                                    Unidad = Datos.GetUnit()
                                Else
                                    Unidad = Lookup.DelimiterTable.GetString(741581131)
                                End If
                                If Datos.GetMeasurement() <> App.Text.SymbolTable.GetString(741581149) Then
                                    Medicion = Datos.GetMeasurement()
                                End If
                                ImporteEspecial = Datos.GetSpecialAmount()
                                ' aplicaParametros receives Referencia here, not CodigoArticulo as
                                ' for groups. PuntosTotal is taken right after the call as the
                                ' element's points plus its special amount.
                                DataLayer.DL_General.aplicaParametros(Catalogo, Referencia, Puntos, Plus, PuntosMinimo, PuntosMaximo, Importe, ImporteA, ImporteB, EsEspecial, EsLargoEspecial, EsAltoEspecial, EsFondoEspecial, IgnoraIncremento, Medicion, CodeBox.Text, TipoMedida, CStr(Unidades), Unidad, Lookup.LookupTables.GetString(741581162), ImporteEspecial, ImporteEspecialAux, True, True)
                                TextoPosiciones = Datos.GetPositionsText()
                                PuntosTotal = Puntos + ImporteEspecial
                            End If

                            ' Values from Datos replace the row's text only when they are not
                            ' blank, so an empty answer keeps what the row already had.
                            ' TextoAdicional is appended to Resumen when it is set.
                            If Datos.GetReference().Trim().Length > 0 Then
                                Referencia = Datos.GetReference()
                            End If
                            If TextoAdicional.Trim().Length > 0 Then
                                Resumen = Resumen & App.Text.TextTables.GetString(741581128) & TextoAdicional
                            End If
                            If Datos.GetDescription().Trim().Length > 0 Then
                                Descripcion = Datos.GetDescription()
                            End If
                            If Datos.GetCatalogName().Trim().Length > 0 Then
                                NombreCatalogo = Datos.GetCatalogName()
                            End If
                            If Datos.GetDlsOrder().Trim().Length > 0 Then
                                OrdenDls = Datos.GetDlsOrder()
                            End If
                            TextoPosiciones = Datos.GetPositionsText()
                            ' The image comes from the catalog, using the final article code and
                            ' row type. A Nothing image is stored as DBNull in the new row.
                            Imagen = DataLayer.DL_General.getImagenElementoGrupo(ArchivoCatalogo, CodigoArticulo, TipoElemento)
                            If TipoElemento = 1 Then
                                ' Handles the finish for elements. When the row value is non-null
                                ' and differs from a table value, the catalog supplies a prefix.
                                ' If that prefix is not DBNull, prefix and finish are appended to
                                ' Resumen, upper-cased at Nivel 0 and lower-cased below, and the
                                ' old Resumen is replaced inside Descripcion so both show the same
                                ' text. Example: Resumen "R" with prefix "P" and finish "x" at
                                ' Nivel 0 becomes "R", a separator, then "PX".
                                ValorAcabado = Fila(Lookup.DelimiterTable.GetString(741581108))
                                If ValorAcabado IsNot DBNull.Value AndAlso ValorAcabado <> App.Text.Lexicon.GetString(741581208) Then
                                    Acabado = CStr(ValorAcabado)
                                    App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnCatalogo.CreateCommand()
                                    App.Text.SharedState.CurrentCommand.CommandText = App.Text.LookupTables2.GetString(741581228)
                                    PrefijoAcabado = App.Text.SharedState.CurrentCommand.ExecuteScalar()
                                    If PrefijoAcabado IsNot DBNull.Value Then
                                        If Nivel = 0 Then
                                            ResumenAnterior = Resumen
                                            Resumen = Resumen & App.Text.LookupTables.GetString(741581131) & CStr(PrefijoAcabado & ValorAcabado).ToUpper()
                                            Descripcion = Descripcion.Replace(ResumenAnterior, Resumen)
                                        Else
                                            ResumenAnterior2 = Resumen
                                            Resumen = Resumen & App.Text.Tables.GetString(741581186) & CStr(PrefijoAcabado & ValorAcabado).ToLower()
                                            Descripcion = Descripcion.Replace(ResumenAnterior2, Resumen)
                                        End If
                                    End If
                                End If
                            End If

                            'Acumulamos los errores del catálogo
                            If TipoElemento = 1 Then
                                If Nivel = 0 Then
                                    If Datos.GetHasError() Then
                                        g_texto_error = g_texto_error & Datos.GetErrorText() & App.Text.Tables.GetString(741581237)
                                    End If
                                ElseIf Datos.GetHasError() Then
                                    g_texto_error_aux = g_texto_error_aux & Datos.GetErrorText() & Lookup.LookupTables.GetString(741581092)
                                End If
                            Else
                                If Datos.GetHasError() Or g_texto_error_aux.Trim().Length > 0 Then
                                    g_texto_error = g_texto_error & App.Text.SymbolTable.GetString(741581208) & Referencia & App.Text.Lexicon.GetString(741581230)
                                End If
                                If Datos.GetHasError() Then
                                    g_texto_error = g_texto_error & Datos.GetErrorText() & Lookup.Delimiters.GetString(741581228)
                                End If
                                If g_texto_error_aux.Trim().Length > 0 Then
                                    g_texto_error = g_texto_error & g_texto_error_aux & App.Text.LookupTables2.GetString(741581225)
                                    g_texto_error_aux = App.Text.TextTables.GetString(741581123)
                                End If
                            End If
                        End If

                        ' The new row copies the working values into the schema built at the
                        ' start. IdLinea, Indice1, Indice2 and Indice3 are written with their
                        ' initial 0. g_id_presupuesto ties the row to the current budget for every
                        ' later Select filter.
                        If InsertarFila Then
                            NuevaFila = DtImportacion.NewRow()
                            NuevaFila(App.Text.LookupTables2.GetString(741581085)) = IdLinea
                            NuevaFila(App.Text.Tables.GetString(741581060)) = Catalogo
                            NuevaFila(Lookup.Delimiters.GetString(741581247)) = IdCatalogo
                            NuevaFila(Lookup.LookupTables.GetString(741581153)) = Referencia
                            NuevaFila(App.Text.TextTables.GetString(741581179)) = CodigoArticulo
                            NuevaFila(App.Text.LookupTables2.GetString(741581182)) = Resumen
                            ' TextoEspecial is not reset per row. A row that gets no non-blank
                            ' summary from Datos writes the last TextoEspecial built by an earlier
                            ' row.
                            NuevaFila(Lookup.DelimiterTable.GetString(741581228)) = TextoEspecial.Trim()
                            NuevaFila(Lookup.Delimiters.GetString(741581245)) = Comentario.Trim()
                            NuevaFila(Lookup.LookupTables.GetString(741581179)) = Descripcion
                            NuevaFila(App.Text.TextTables.GetString(741581168)) = TextoAux
                            NuevaFila(App.Text.LookupTables2.GetString(741581178)) = Alto
                            NuevaFila(Lookup.DelimiterTable.GetString(741581229)) = Largo
                            NuevaFila(App.Text.SymbolTable.GetString(741581182)) = Fondo
                            NuevaFila(Lookup.LookupTables.GetString(741581187)) = AltoOriginal
                            NuevaFila(App.Text.TextTables.GetString(741581068)) = LargoOriginal
                            NuevaFila(App.Text.LookupTables2.GetString(741581266)) = FondoOriginal
                            NuevaFila(Lookup.DelimiterTable.GetString(741581272)) = Unidades
                            NuevaFila(Lookup.Delimiters.GetString(741581240)) = g_id_presupuesto
                            NuevaFila(App.Text.Lexicon.GetString(741581287)) = Nivel
                            NuevaFila(Lookup.DelimiterTable.GetString(741581061)) = Indice1
                            NuevaFila(Lookup.LookupTables.GetString(741581202)) = Indice2
                            NuevaFila(App.Text.LookupTables2.GetString(741581064)) = Indice3
                            NuevaFila(App.Text.SymbolTable.GetString(741581155)) = CodigoAgrupacion
                            NuevaFila(Lookup.LookupTables.GetString(741581063)) = TipoElemento
                            NuevaFila(App.Text.LookupTables3.GetString(741581157)) = EsEspecial
                            NuevaFila(App.Text.LookupTables2.GetString(741581245)) = EsLargoEspecial
                            NuevaFila(App.Text.Tables.GetString(741580879)) = EsAltoEspecial
                            NuevaFila(App.Text.SymbolTable.GetString(741581069)) = EsFondoEspecial
                            NuevaFila(App.Text.LookupTables.GetString(741581244)) = IgnoraIncremento
                            NuevaFila(App.Text.TextTables.GetString(741581077)) = NombreLargoEspecial
                            NuevaFila(App.Text.LookupTables2.GetString(741581243)) = NombreAltoEspecial
                            NuevaFila(Lookup.DelimiterTable.GetString(741581187)) = NombreFondoEspecial
                            NuevaFila(App.Text.SymbolTable.GetString(741581227)) = EsDecodata
                            NuevaFila(App.Text.LookupTables.GetString(741581289)) = Marcado
                            NuevaFila(App.Text.TextTables.GetString(741581114)) = FuncionAuxiliar
                            NuevaFila(App.Text.LookupTables2.GetString(741581240)) = FuncionCalculo
                            NuevaFila(Lookup.DelimiterTable.GetString(741581264)) = ListaPosiciones
                            NuevaFila(App.Text.SymbolTable.GetString(741581064)) = ImporteA
                            NuevaFila(App.Text.LookupTables.GetString(741581157)) = ImporteB
                            NuevaFila(App.Text.TextTables.GetString(741581102)) = Medicion
                            NuevaFila(App.Text.LookupTables2.GetString(741581071)) = TipoMedida
                            NuevaFila(Lookup.DelimiterTable.GetString(741581092)) = MedidaA
                            NuevaFila(App.Text.SymbolTable.GetString(741581290)) = MedidaB
                            NuevaFila(Lookup.LookupTables.GetString(741581098)) = IIf(Imagen Is Nothing, DBNull.Value, Imagen)
                            NuevaFila(App.Text.TextTables.GetString(741581087)) = Unidad
                            NuevaFila(App.Text.LookupTables2.GetString(741581102)) = TextoFijo
                            NuevaFila(Lookup.Delimiters.GetString(741581083)) = Parametros
                            ' Datos is not reset per row, so it is Nothing only when no earlier
                            ' row has reached getDatosDLS. A row of the table-defined catalog that
                            ' skips the catalog work otherwise sees the previous row's Datos.
                            If Datos Is Nothing Then
                                NuevaFila(App.Text.LookupTables3.GetString(741581223)) = App.Text.TextTables.GetString(741581123)
                            ElseIf Datos.GetMeasurementFormula().Length > 0 Then
                                NuevaFila(App.Text.Lexicon.GetString(741581075)) = Datos.GetMeasurementFormula()
                            Else
                                NuevaFila(App.Text.TextTables.GetString(741581093)) = App.Text.LookupTables3.GetString(741581135)
                            End If
                            NuevaFila(Lookup.Delimiters.GetString(741580876)) = ImporteTotal
                            NuevaFila(Lookup.LookupTables.GetString(741581290)) = ImporteTotalA
                            NuevaFila(App.Text.LookupTables3.GetString(741581268)) = ImporteTotalB
                            ' A group with a positive combined total stores the three totals and
                            ' clears ImporteTotal; otherwise it stores its Importe. Elements store
                            ' Importe in their own column.
                            If TipoElemento = 0 Then
                                If ImporteTotal > 0 Then
                                    NuevaFila(App.Text.SymbolTable.GetString(741581171)) = ImporteTotal
                                    NuevaFila(App.Text.LookupTables.GetString(741581263)) = ImporteTotalA
                                    NuevaFila(App.Text.TextTables.GetString(741581272)) = ImporteTotalB
                                    ImporteTotal = 0
                                Else
                                    NuevaFila(App.Text.SymbolTable.GetString(741581171)) = Importe
                                End If
                            Else
                                NuevaFila(App.Text.Tables.GetString(741581083)) = Importe
                            End If
                            NuevaFila(App.Text.SymbolTable.GetString(741581169)) = Puntos
                            NuevaFila(App.Text.LookupTables.GetString(741581063)) = Plus
                            ' For groups and for Nivel 0 elements, a flag column and two
                            ' comparisons between values already written to the new row decide
                            ' which set of three columns receives the special amounts and
                            ' PuntosTotal; deeper elements always use a third set. Because the
                            ' comparisons read the row just filled, these assignments must stay
                            ' after the amount and point columns.
                            If TipoElemento = 0 Then
                                If NuevaFila(App.Text.Tables.GetString(741581260)) And CDbl(NuevaFila(App.Text.LookupTables3.GetString(741581213))) <> CDbl(NuevaFila(App.Text.SymbolTable.GetString(741581171))) And CDbl(NuevaFila(App.Text.LookupTables2.GetString(741581249))) < CDbl(NuevaFila(App.Text.LookupTables.GetString(741581257))) Then
                                    NuevaFila(Lookup.Delimiters.GetString(741581060)) = ImporteEspecial
                                    NuevaFila(Lookup.LookupTables.GetString(741581224)) = ImporteEspecialAux
                                    NuevaFila(App.Text.LookupTables3.GetString(741581068)) = PuntosTotal
                                Else
                                    NuevaFila(App.Text.Lexicon.GetString(741580868)) = ImporteEspecial
                                    NuevaFila(Lookup.DelimiterTable.GetString(741581059)) = ImporteEspecialAux
                                    NuevaFila(Lookup.Delimiters.GetString(741580865)) = PuntosTotal
                                End If
                            ElseIf TipoElemento = 1 And NuevaFila(App.Text.LookupTables.GetString(741581070)) = 0 Then
                                If NuevaFila(App.Text.TextTables.GetString(741581137)) And CDbl(NuevaFila(App.Text.SymbolTable.GetString(741581169))) <> CDbl(NuevaFila(App.Text.Lexicon.GetString(741580891))) And CDbl(NuevaFila(App.Text.LookupTables.GetString(741581208))) < CDbl(NuevaFila(Lookup.DelimiterTable.GetString(741581103))) Then
                                    NuevaFila(App.Text.LookupTables2.GetString(741581066)) = ImporteEspecial
                                    NuevaFila(App.Text.Tables.GetString(741581270)) = ImporteEspecialAux
                                    NuevaFila(App.Text.SymbolTable.GetString(741581256)) = PuntosTotal
                                Else
                                    NuevaFila(App.Text.Tables.GetString(741581211)) = ImporteEspecial
                                    NuevaFila(App.Text.SymbolTable.GetString(741581076)) = ImporteEspecialAux
                                    NuevaFila(App.Text.LookupTables.GetString(741581169)) = PuntosTotal
                                End If
                            Else
                                NuevaFila(App.Text.SymbolTable.GetString(741581258)) = ImporteEspecial
                                NuevaFila(App.Text.LookupTables.GetString(741581066)) = ImporteEspecialAux
                                NuevaFila(App.Text.TextTables.GetString(741581072)) = PuntosTotal
                            End If
                            NuevaFila(App.Text.Lexicon.GetString(741581201)) = PuntosMinimo
                            NuevaFila(Lookup.DelimiterTable.GetString(741581209)) = PuntosMaximo
                            NuevaFila(Lookup.Delimiters.GetString(741581216)) = App.Text.SymbolTable.GetString(741581149)
                            ' Chooses the catalog display name. The table-defined catalog writes
                            ' its own code; a cached name comes next; a blank NombreCatalogo
                            ' triggers one more scalar query, with DBNull and Nothing mapped to
                            ' defaults; otherwise NombreCatalogo is used.
                            If Catalogo = App.Text.LookupTables2.GetString(741581291) Then
                                NuevaFila(App.Text.TextTables.GetString(741581092)) = Catalogo
                            ElseIf NombresCatalogo.ContainsKey(Catalogo.Trim().ToUpper()) Then
                                NuevaFila(App.Text.TextTables.GetString(741581092)) = NombresCatalogo(Catalogo.Trim().ToUpper())
                            ElseIf NombreCatalogo.Trim().Length = 0 Then
                                NombreCatalogo = App.Text.LookupTables2.GetString(741581151)
                                App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnCatalogo.CreateCommand()
                                App.Text.SharedState.CurrentCommand.CommandText = App.Text.LookupTables.GetString(741581266)
                                ValorNombre4 = App.Text.SharedState.CurrentCommand.ExecuteScalar()
                                If ValorNombre4 Is DBNull.Value Then
                                    ValorNombre4 = Lookup.Delimiters.GetString(741581135)
                                ElseIf ValorNombre4 Is Nothing Then
                                    ValorNombre4 = App.Text.TextTables.GetString(741581123)
                                End If
                                NuevaFila(App.Text.Lexicon.GetString(741580881)) = ValorNombre4
                            Else
                                NuevaFila(App.Text.TextTables.GetString(741581092)) = NombreCatalogo
                            End If
                            NuevaFila(App.Text.LookupTables2.GetString(741580875)) = OrdenDls
                            NuevaFila(Lookup.DelimiterTable.GetString(741581108)) = Acabado
                            NuevaFila(App.Text.SymbolTable.GetString(741581270)) = CadenaMedicion
                            NuevaFila(Lookup.LookupTables.GetString(741581101)) = TextoPosiciones
                            NuevaFila(App.Text.TextTables.GetString(741581271)) = CodigoAux
                            NuevaFila(App.Text.LookupTables2.GetString(741580903)) = EsConjunto
                            NuevaFila(App.Text.Tables.GetString(741581265)) = Nota.Trim()
                            NuevaFila(App.Text.SymbolTable.GetString(741580893)) = TextoExtra.Trim()
                            NuevaFila(App.Text.LookupTables.GetString(741581262)) = CodigoAgrupacion.Trim()
                            ' Rows go into DtImportacion immediately, so later group rows in the
                            ' same loop can find them through Select.
                            DtImportacion.Rows.Add(NuevaFila)
                        End If
                    Else
                        'No se ha encontrado el archivo del catálogo
                        CatalogoNoEncontrado = String.Empty
                        ' A catalog with no usable file is recorded once, in lower case, for the
                        ' final message, and its row is not imported.
                        CatalogoNoEncontrado = Catalogo.Trim().ToLower()
                        If CatalogosNoEncontrados.IndexOf(CatalogoNoEncontrado) = -1 Then
                            CatalogosNoEncontrados.Add(CatalogoNoEncontrado)
                        End If
                    End If
                    ' liberaMemoria runs after every row that reaches the end of the loop,
                    ' including not-found rows. Rows that leave through Continue For skip it.
                    DataLayer.DL_General.liberaMemoria()
                Next

                'Ordenamos las filas por grupos y agregamos los especiales de los hijos a los padres
                DtResultado = DtImportacion.Clone()
                ' The second pass. DtResultado gets DtImportacion's schema through Clone plus a
                ' one-column primary key, so Rows.Find can locate a row that must be replaced.
                ' Rows are copied in three filtered batches, in this order, and before each
                ' ImportRow one column is copied into another on the source row.
                ReDim Claves(0)
                Claves(0) = DtResultado.Columns(Lookup.DelimiterTable.GetString(741581141))
                DtResultado.PrimaryKey = Claves
                Filas = DtImportacion.Select(App.Text.TextTables.GetString(741580907) & g_id_presupuesto)
                For Each FilaRaiz In Filas
                    FilaRaiz(App.Text.LookupTables3.GetString(741581212)) = FilaRaiz(App.Text.SymbolTable.GetString(741581248))
                    DtResultado.ImportRow(FilaRaiz)
                Next
                Filas = DtImportacion.Select(Lookup.Delimiters.GetString(741580916) & g_id_presupuesto)
                For Each FilaRaiz2 In Filas
                    FilaRaiz2(App.Text.SymbolTable.GetString(741581066)) = FilaRaiz2(App.Text.Lexicon.GetString(741581278))
                    DtResultado.ImportRow(FilaRaiz2)
                Next
                ' For each parent, the parent is imported first, then its children. A child with
                ' the tested flag looks up the DtResultado row whose key equals a value taken from
                ' the parent. If found, and none of three columns there equals 2, that row is
                ' removed and the parent imported again; removing first is required, because
                ' importing a second row with the same key would violate the primary key. Each
                ' re-import appends the parent after the rows imported so far.
                Filas = DtImportacion.Select(App.Text.LookupTables2.GetString(741580919) & g_id_presupuesto)
                For Each FilaPadre In Filas
                    FilaPadre(App.Text.SymbolTable.GetString(741581066)) = FilaPadre(App.Text.Lexicon.GetString(741581278))
                    DtResultado.ImportRow(FilaPadre)
                    MaximoA = 0
                    MaximoB = 0
                    MaximoC = 0
                    HayEspeciales = False
                    EspecialA = False
                    EspecialB = False
                    EspecialC = False
                    ' Children are selected by the parent's integer value in one column and by
                    ' budget. Each child receives one of the parent's values before it is
                    ' imported, so its copy in DtResultado carries that value too.
                    FilasHijas = DtImportacion.Select(App.Text.SymbolTable.GetString(741581294) & CInt(FilaPadre(App.Text.Lexicon.GetString(741581251))) & App.Text.Lexicon.GetString(741581300) & g_id_presupuesto)
                    For Each FilaHija In FilasHijas
                        FilaHija(Lookup.Delimiters.GetString(741581216)) = FilaPadre(App.Text.LookupTables2.GetString(741581192))
                        If CBool(FilaHija(Lookup.LookupTables.GetString(741581062))) Then
                            ' Rows.Find returns Nothing when no row has that key, in which case
                            ' the child is imported unchanged.
                            FilaEncontrada = DtResultado.Rows.Find(FilaPadre(App.Text.LookupTables3.GetString(741581113)))
                            If FilaEncontrada IsNot Nothing Then
                                If FilaEncontrada(Lookup.Delimiters.GetString(741580801)) <> 2 And FilaEncontrada(Lookup.LookupTables.GetString(741580914)) <> 2 And FilaEncontrada(App.Text.LookupTables2.GetString(741581084)) <> 2 Then
                                    DtResultado.Rows.Remove(FilaEncontrada)
                                    FilaPadre.BeginEdit()
                                    HayEspeciales = True
                                    ' The three flags are overwritten by every qualifying child,
                                    ' so the parent ends up with the flags of the last one found.
                                    EspecialA = CBool(FilaHija(Lookup.DelimiterTable.GetString(741581056)))
                                    EspecialB = CBool(FilaHija(Lookup.Delimiters.GetString(741581133)))
                                    EspecialC = CBool(FilaHija(Lookup.LookupTables.GetString(741581085)))
                                    ' Tracks the largest value of each child dimension after
                                    ' multiplying by 100 and rounding with redondeo; children
                                    ' whose rounded values are 80 and 120 leave a maximum of 120.
                                    ' MaximoA, MaximoB and MaximoC stay 0 unless a qualifying
                                    ' child is found.
                                    If MaximoA < DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(FilaHija(Lookup.Delimiters.GetString(741581190)))) * 100), -1) Then
                                        MaximoA = DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(FilaHija(App.Text.SymbolTable.GetString(741581152)))) * 100), -1)
                                    End If
                                    If MaximoB < DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(FilaHija(App.Text.Lexicon.GetString(741581070)))) * 100), -1) Then
                                        MaximoB = DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(FilaHija(App.Text.LookupTables2.GetString(741581285)))) * 100), -1)
                                    End If
                                    If MaximoC < DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(FilaHija(App.Text.LookupTables.GetString(741581269)))) * 100), -1) Then
                                        MaximoC = DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(FilaHija(Lookup.LookupTables.GetString(741581070)))) * 100), -1)
                                    End If
                                    ' AcceptChanges ends the edit opened by BeginEdit and marks
                                    ' the row Unchanged. ImportRow keeps the row state, so the
                                    ' copy added to DtResultado is Unchanged as well.
                                    FilaPadre.AcceptChanges()
                                    DtResultado.ImportRow(FilaPadre)
                                Else
                                    ' A child whose match has any of the three columns equal to 2
                                    ' gets its flag turned off, and the matched row stays in
                                    ' place.
                                    FilaHija(App.Text.Lexicon.GetString(741581231)) = False
                                End If
                            End If
                        End If
                        ' Every child is imported after any parent replacement, whether or not it
                        ' qualified.
                        DtResultado.ImportRow(FilaHija)
                    Next
                    ' When the parent has a non-blank value in the tested column and some child
                    ' maximum is above 0, the matching row is replaced once more. If special
                    ' children were found, the parent gets a flag of 1 and the last child's three
                    ' flags. One column receives MaximoB, MaximoA and MaximoC, in that order,
                    ' joined by a table separator.
                    If FilaPadre(App.Text.Tables.GetString(741581303)) IsNot DBNull.Value AndAlso FilaPadre(App.Text.LookupTables3.GetString(741581249)).ToString().Trim().Length > 0 AndAlso (MaximoB > 0 Or MaximoA > 0 Or MaximoC > 0) Then
                        FilaEncontrada2 = DtResultado.Rows.Find(FilaPadre(App.Text.LookupTables.GetString(741581246)))
                        If FilaEncontrada2 IsNot Nothing Then
                            DtResultado.Rows.Remove(FilaEncontrada2)
                            FilaPadre.BeginEdit()
                            If HayEspeciales Then
                                FilaPadre(App.Text.SymbolTable.GetString(741581268)) = 1
                                FilaPadre(App.Text.TextTables.GetString(741581082)) = EspecialA
                                FilaPadre(App.Text.Lexicon.GetString(741580817)) = EspecialB
                                FilaPadre(Lookup.DelimiterTable.GetString(741581192)) = EspecialC
                            End If
                            FilaPadre(Lookup.Delimiters.GetString(741581077)) = MaximoB & App.Text.LookupTables2.GetString(741580839) & MaximoA & App.Text.LookupTables2.GetString(741580839) & MaximoC
                            FilaPadre.AcceptChanges()
                            DtResultado.ImportRow(FilaPadre)
                        End If
                    End If
                Next

                ' Opens the main connection only when it is closed, then runs one command with
                ' g_id_presupuesto concatenated into it twice. This happens after all catalog work
                ' and before Agrupar.
                If App.Text.SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                    App.Text.SharedState.gg_cnLanneRix.Open()
                End If
                App.Text.SharedState.CurrentCommand = App.Text.SharedState.gg_cnLanneRix.CreateCommand()
                App.Text.SharedState.CurrentCommand.CommandText = App.Text.TextTables.GetString(741580817) & g_id_presupuesto & App.Text.Tables.GetString(741581001) & g_id_presupuesto & Lookup.LookupTables.GetString(741580839)
                App.Text.SharedState.CurrentCommand.ExecuteNonQuery()
                ' Each step adds 5, taking the bar from the 90 reached on the last row to 100.
                ' Agrupar processes DtResultado, and LoadBudget then reloads the current budget.
                ProgressIndicator.Value += 5
                Agrupar(DtResultado, True)
                ProgressIndicator.Value += 5
                LoadBudget(g_id_presupuesto, False, Nothing, True, True)

                'Mensaje final con los catálogos no encontrados, sin tarifas y los errores
                Mensaje = String.Empty
                ' Builds the summary message. Missing catalogs come first, with the catalog
                ' directory, in one form for a single catalog and as a list for several. Catalogs
                ' without tariffs follow in the same two forms, then the accumulated error text.
                ' With nothing in any of these, the message stays blank and no dialog is shown.
                Select Case CatalogosNoEncontrados.Count
                    Case 1
                        Mensaje = App.Text.SymbolTable.GetString(741580834) & CatalogosNoEncontrados(0) & App.Text.TextTables.GetString(741580841) & App.Text.SharedState.gg_rutaCatalogosLanneRix & ControlChars.Lf
                    Case Is > 1
                        Mensaje = Lookup.DelimiterTable.GetString(741580836) & App.Text.SharedState.gg_rutaCatalogosLanneRix & Lookup.DelimiterTable.GetString(741580834)
                        For Each CatalogoPendiente In CatalogosNoEncontrados
                            Mensaje = Mensaje & CatalogoPendiente & App.Text.Tables.GetString(741581021)
                        Next
                End Select
                Select Case CatalogosSinTarifas.Count
                    Case 1
                        Mensaje = Mensaje & App.Text.SymbolTable.GetString(741580834) & CatalogosSinTarifas(0) & App.Text.TextTables.GetString(741580861) & ControlChars.Lf
                    Case Is > 1
                        Mensaje = Mensaje & Lookup.DelimiterTable.GetString(741581007)
                        For Each CatalogoSinTarifa In CatalogosSinTarifas
                            Mensaje = Mensaje & CatalogoSinTarifa & Lookup.DelimiterTable.GetString(741581003)
                        Next
                        Mensaje &= App.Text.LookupTables.GetString(741581022)
                End Select
                ' The accumulated error text is appended last, behind a table separator;
                ' g_texto_error is not cleared here.
                If g_texto_error.Trim().Length > 0 Then
                    Mensaje = Mensaje & App.Text.LookupTables2.GetString(741581225) & g_texto_error
                End If
                DataLayer.DL_General.liberaMemoria()
                ' ContentPanel is hidden and the form refreshed before the message is shown, so
                ' the dialog appears over the updated screen.
                ContentPanel.Visible = False
                Me.Refresh()
                If Mensaje.Trim().Length > 0 Then
                    DataLayer.DL_General.Msg(App.Text.TextTables.GetString(741581000), App.Text.LookupTables3.GetString(741581023), DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgConCajaInfo, Mensaje, 0, True)
                End If
                ' The shared catalog connection is closed and disposed only when it is open. The
                ' handler below repeats the same check.
                If App.Text.SharedState.gg_cnCatalogo IsNot Nothing AndAlso App.Text.SharedState.gg_cnCatalogo.State = ConnectionState.Open Then
                    App.Text.SharedState.gg_cnCatalogo.Close()
                    App.Text.SharedState.gg_cnCatalogo.Dispose()
                End If
                ' Resultado becomes True only after the message and the connection cleanup have
                ' completed.
                Resultado = True
            Catch ex As Exception
                ' The log line names the failing method through ex.TargetSite and includes the
                ' full exception text. The result is False, and the summary message and any
                ' pending errors are not shown.
                DataLayer.DL_General.escribirFicheroLog(Lookup.LookupTables.GetString(741581130) & ex.TargetSite.Name & App.Text.Tables.GetString(741581124) & ex.ToString())
                If App.Text.SharedState.gg_cnCatalogo IsNot Nothing AndAlso App.Text.SharedState.gg_cnCatalogo.State = ConnectionState.Open Then
                    App.Text.SharedState.gg_cnCatalogo.Close()
                    App.Text.SharedState.gg_cnCatalogo.Dispose()
                End If
                Resultado = False
            End Try
            ' This single return point yields the flag set by whichever path ran: True at the end
            ' of the Try, False in the handler.
            Return Resultado
        End Function

#End Region

    End Class
End Namespace
